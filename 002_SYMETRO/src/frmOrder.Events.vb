''' <summary>
''' frmOrder's events. The contract is chosen by asset code and maturity (MWArr) and kept in
''' FillSeriesId; Buy/Sell keeps FormType; the opener may set FillSeriesId, FillQty and FillPrice.
''' Enter moves to the next field, Escape closes; the combo boxes find an item as it is typed.
''' </summary>
Partial Public Class frmOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The form is filled in a fixed order: the asset codes, then the opener's contract, then the
    ''' default choices, then any client lock and the prefilled quantity and price.
    ''' </summary>
    Private Sub frmOrder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim MWIdx As Integer
        Utility.setFormPosition(Me)
        For i As Integer = 0 To MWArr.Length - 1
            ' Only series whose SeriesType is not "S" and whose asset code is non-blank are
            ' offered, and each asset code is listed once however many maturities it has.
            If MWArr(i).SeriesType <> "S" And MWArr(i).AssetCode <> "" AndAlso Not cmbAssetCode.Items.Contains(MWArr(i).AssetCode) Then
                cmbAssetCode.Items.Add(MWArr(i).AssetCode)
            End If
        Next
        ' GetMWArrIdx gives -1 when the id is not in MWArr, so a stale or unknown FillSeriesId
        ' leaves the contract fields empty.
        MWIdx = GetMWArrIdx(FillSeriesId)
        If FillSeriesId <> 0 And MWIdx <> -1 Then
            ' The asset text must be set before FillMaturity, which filters on cmbAssetCode.Text,
            ' and the maturity must be set before SetSeries so both combos show the opener's
            ' contract.
            cmbAssetCode.Text = MWArr(MWIdx).AssetCode
            FillMaturity()
            cmbMaturity.Text = MWArr(MWIdx).Maturity
            SetSeries(FillSeriesId)
        End If
        ' A FormType of "S" selects index 1 (Sell), and anything else selects index 0 (Buy); when
        ' the index changes, cmbOrdType_SelectedIndexChanged derives FormType from it again and
        ' calls SetTitle.
        cmbOrdType.SelectedIndex = IIf(FormType = "S", 1, 0)
        ' Setting the index in code raises SelectedIndexChanged, so price and protection-price
        ' enabling follow Limit, but not SelectionChangeCommitted, so Submit to Batch is left as
        ' it is.
        cmbTranType.SelectedIndex = eOrderType.Limit
        cmbRetention.SelectedIndex = eRetentionType.GFD
        cmbClientType.SelectedIndex = 0
        ' A dealer bound to one client (log-on reply) trades for that client only.
        If Init.LPTM_ClientCode <> "" Then
            ' The client type is set before the code is locked; its change handler exits at once
            ' while LPTM_ClientCode is set, so it cannot overwrite the bound code with OWN.
            cmbClientType.Text = Init.LPTM_ClientType
            ipClientCode.Text = Init.LPTM_ClientCode
            cmbClientType.Enabled = False
            ipClientCode.Enabled = False
        End If
        ' A zero or negative prefill leaves the control's own value.
        If FillQty > 0 Then ipOrdQty.Value = FillQty
        If FillPrice > 0 Then ipOrdPrice.Value = FillPrice
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "")
    End Sub

    Private Sub frmOrder_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' With a contract already chosen the cursor starts at the quantity, and otherwise it
        ' starts at the asset code.
        If FillSeriesId = 0 Then
            cmbAssetCode.Focus()
        Else
            ipOrdQty.Focus()
        End If
    End Sub

    Private Sub frmOrder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Utility.getFormPosition(Me)
    End Sub

    Private Sub frmOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' The maturities of the chosen asset code; the one shown stays if the asset has it.
    ''' </summary>
    Private Sub FillMaturity()
        ' The shown text is saved before Clear, so a maturity that the new asset also has survives
        ' a change of asset; if no row matches, neither branch runs and no item is selected.
        Dim OldText As String = cmbMaturity.Text
        cmbMaturity.Items.Clear()
        For i As Integer = 0 To MWArr.Length - 1
            If MWArr(i).SeriesType <> "S" And MWArr(i).AssetCode = cmbAssetCode.Text And MWArr(i).Maturity <> "" Then cmbMaturity.Items.Add(MWArr(i).Maturity)
        Next
        If cmbMaturity.Items.Contains(OldText) Then
            cmbMaturity.Text = OldText
        ElseIf cmbMaturity.Items.Count > 0 Then
            cmbMaturity.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The contract of the asset code and maturity shown becomes FillSeriesId; its snap quote and
    ''' product type are shown.
    ''' </summary>
    Private Sub SetSeries(ByVal SeriesId As Integer)
        Dim MWIdx As Integer = GetMWArrIdx(SeriesId)
        ' An id that is not in MWArr leaves FillSeriesId and every display unchanged.
        If MWIdx = -1 Then Exit Sub
        FillSeriesId = SeriesId
        ' IdxSeriesArr and TickSize are cached here for other code of the form.
        IdxSeriesArr = Utility.FindSeriesArrIndex(SeriesId)
        TickSize = MWArr(MWIdx).TickSize
        lblSeriesName.Text = MWArr(MWIdx).SeriesCode
        cmbProdType.Text = MWArr(MWIdx).ProdType
        SetTitle()
        SetSnapQuote(SeriesId)
    End Sub

    Private Sub SetTitle()
        ' For example, FormType "S" with series name X gives the caption "Sell Order Entry - X";
        ' with no series name the suffix is dropped.
        Me.Text = IIf(FormType = "S", "Sell", "Buy") & " Order Entry" & IIf(lblSeriesName.Text = "", "", " - " & lblSeriesName.Text)
        Me.BackColor = IIf(FormType = "S", Color.Crimson, Color.MediumBlue)
    End Sub

    Private Sub cmbAssetCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAssetCode.LostFocus
        FillMaturity()
        ' The maturity handler is called directly because focus may leave the asset combo without
        ' passing through the maturity combo.
        cmbMaturity_LostFocus(cmbMaturity, e)
    End Sub

    Private Sub cmbMaturity_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMaturity.LostFocus
        ' The first matching row wins; if none matches, FillSeriesId keeps the previous contract.
        For i As Integer = 0 To MWArr.Length - 1
            If MWArr(i).SeriesType <> "S" And MWArr(i).AssetCode = cmbAssetCode.Text And MWArr(i).Maturity = cmbMaturity.Text Then
                ' When the same contract is picked again, SetSeries is skipped.
                If MWArr(i).SeriesId <> FillSeriesId Then SetSeries(MWArr(i).SeriesId)
                Exit For
            End If
        Next
    End Sub

    Private Sub cmbProdType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProdType.LostFocus
        ' Only product type "CO" enables strike price and option type.
        cmbStrikePrice.Enabled = (cmbProdType.Text = "CO")
        cmbOptionType.Enabled = (cmbProdType.Text = "CO")
    End Sub

    Private Sub cmbOrdType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrdType.SelectedIndexChanged, cmbOrdType.LostFocus
        ' An index of -1 leaves FormType as it was; index 1 means sell, and any other index means
        ' buy.
        If cmbOrdType.SelectedIndex = -1 Then Exit Sub
        FormType = IIf(cmbOrdType.SelectedIndex = 1, "S"c, "B"c)
        SetTitle()
    End Sub

    ''' <summary>
    ''' Own account ("O") trades under the client code OWN, as CLRM books it; a client ("N") needs
    ''' its code typed.
    ''' </summary>
    Private Sub cmbClientType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClientType.SelectedIndexChanged, cmbClientType.LostFocus
        If Init.LPTM_ClientCode <> "" Then Exit Sub
        If cmbClientType.Text = "O" Then
            ipClientCode.Text = "OWN"
            ipClientCode.Enabled = False
        Else
            ' Only the OWN placeholder is cleared, so a code the user typed is kept.
            If ipClientCode.Text = "OWN" Then ipClientCode.Text = ""
            ipClientCode.Enabled = True
        End If
    End Sub

    Private Sub cmbRetention_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRetention.SelectedIndexChanged, cmbRetention.LostFocus
        ' Only GTD enables the number of days; Submit sends 0 days for every other retention.
        ipNoDays.Enabled = (cmbRetention.SelectedIndex = eRetentionType.GTD)
    End Sub

    ''' <summary>
    ''' Shows or hides the snap quote and the client's position in the contract (CLRM).
    ''' </summary>
    Private Sub btnInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Panel4.Visible = Not Panel4.Visible
        btnInfo.Text = IIf(Panel4.Visible, "Hide &Information", "Show &Information")
        ' Hiding the panel, or having no contract, stops here, so the position labels are
        ' refreshed only while they are shown.
        If Not Panel4.Visible Or GetMWArrIdx(FillSeriesId) = -1 Then Exit Sub
        SetSnapQuote(FillSeriesId)
        For Each PosRow As DataRow In CLRM.dsCLRM.Tables("ClientOpenPosMargin").Rows
            ' A row must match the trimmed client code, the client type and the contract; if none
            ' matches, the labels keep their earlier values, and if several match, the last one
            ' wins.
            If PosRow("ClientCode").ToString = ipClientCode.Text.Trim And PosRow("ClientType").ToString = cmbClientType.Text And Val(PosRow("ContractId").ToString) = FillSeriesId Then
                lblTotBuy.Text = PosRow("TotBuyQty").ToString
                lblTotSell.Text = PosRow("TotSellQty").ToString
                ' The average is value divided by quantity, e.g. TotBuyVal 2500 over TotBuyQty 200
                ' gives 12.5000; a zero quantity shows 0.0000 instead of dividing.
                lblBuyAvg.Text = Format(If(Val(PosRow("TotBuyQty").ToString) = 0, 0, Val(PosRow("TotBuyVal").ToString) / Val(PosRow("TotBuyQty").ToString)), "0.0000")
                lblSellAvg.Text = Format(If(Val(PosRow("TotSellQty").ToString) = 0, 0, Val(PosRow("TotSellVal").ToString) / Val(PosRow("TotSellQty").ToString)), "0.0000")
                lblNetPos.Text = PosRow("NetQty").ToString
            End If
        Next
    End Sub

    Private Sub FindHelp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAssetCode.Enter, cmbClientCode.Enter, cmbMaturity.Enter
        ' Each visit to a combo starts a new type-ahead prefix.
        FindStr = ""
    End Sub

    ''' <summary>
    ''' Type-ahead: the typed characters pick the first item that starts with them; Backspace
    ''' takes one back.
    ''' </summary>
    Private Sub FindItemHelpString(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAssetCode.KeyPress, cmbClientCode.KeyPress, cmbMaturity.KeyPress
        Dim FBComboBox As ComboBox = sender
        Dim Idx As Integer
        If Char.IsLetterOrDigit(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
            ' A character is kept only if the longer prefix still matches an item (FindString
            ' ignores case), e.g. with items ABC and ABD, typing A, B, D moves from ABC to ABD,
            ' while a following X is dropped.
            Idx = FBComboBox.FindString(FindStr & e.KeyChar)
            If Idx <> -1 Then
                FindStr &= e.KeyChar
                FBComboBox.SelectedIndex = Idx
            End If
            ' Marking the key handled stops the combo from editing its text itself, so the text is
            ' always a whole item.
            e.Handled = True
        ElseIf e.KeyChar = ChrW(8) Then
            If FindStr.Length > 0 Then FindStr = Mid(FindStr, 1, FindStr.Length - 1)
            Idx = FBComboBox.FindString(FindStr)
            If Idx <> -1 Then FBComboBox.SelectedIndex = Idx
            e.Handled = True
        ElseIf e.KeyChar = ChrW(13) Then
            ' Enter is swallowed here and handled as a move to the next field by Field_KeyDown.
            e.Handled = True
        End If
        ' The highlighted length is set to the length of the matched prefix.
        FBComboBox.SelectionLength = FindStr.Length
    End Sub

    ''' <summary>
    ''' Enter goes on to the next field, as Tab does.
    ''' </summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAssetCode.KeyDown, cmbClientCode.KeyDown, cmbMaturity.KeyDown, ipClientCode.KeyDown, ipNoDays.KeyDown, ipOrdPrice.KeyDown, ipOrdQty.KeyDown, ipProtPrice.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress stops the Enter character from reaching the control's KeyPress.
            e.SuppressKeyPress = True
            ' The arguments are: forward, tab-stop controls only, nested controls included, and
            ' wrap around at the end.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub ipClientCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ipClientCode.KeyPress
        If e.KeyChar = ChrW(13) Then e.Handled = True
    End Sub

End Class
