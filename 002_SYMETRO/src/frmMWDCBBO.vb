' Shows one series' trade summary and a five-level best bid/offer depth grid. Load positions the
' window, then builds and blanks the grid. Shown fills the labels and grid from the cached MWDCArr
' and SeriesDCArr entries for SeriesId. QueryMWBBO is a second path: it sends a request, waits for
' the reply bytes to arrive in Me.Tag, decodes them into the same controls, and then writes
' changed values into MWArr and the owning market-watch form. QueryFlag is shared state that stops
' Escape and Cancel from closing the form while a query is waiting.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Imports FOAdmin
Public Class frmMWDCBBO
    ''' <summary>
    ''' SeriesId keys the MWDCArr and SeriesDCArr lookups and is sent in the request, while
    ''' FContractId locates the SeriesArr entry whose code forms the second half of the series
    ''' label.
    ''' </summary>
    Public SeriesId, FContractId As Integer
    Public Multiplier As Integer
    ''' <summary>
    ''' Owning market-watch form. Closing clears its MWBBOFormOpenFlag, and UpdateMWArr reads row
    ''' MWActiveIdx of its MainGrid.
    ''' </summary>
    Public MWFormRef As frmMarketwatchDC
    ''' <summary>
    ''' True only while QueryMWBBO runs. DoEvents keeps key and click events firing during the wait,
    ''' so the close handlers check this flag first.
    ''' </summary>
    Public QueryFlag As Boolean = False
    Public MWActiveIdx As Integer
    Public TimerStatus As String = ""
    ''' <summary>
    ''' Array positions cached by QueryMWBBO_New. ProcessMPReply and UpdateMWArr overwrite
    ''' IdxSeriesArr with lookups by other ids.
    ''' </summary>
    Public IdxSeriesDCArr As Integer
    Public IdxSeriesArr As Integer
    Dim EqualSym, UpSym, DownSym As String
    Dim tmpfrmOrd As frmOrderDC

    ''' <summary>
    ''' Column positions in BBOGrid. ConfBBOGrid sets ColumnCount to 4 to match TotCols.
    ''' </summary>
    Enum cBBOGrid
        BidQty = 0
        BidPrice = 1
        OfferPrice = 2
        OfferQty = 3
        TotCols = 4
    End Enum

    Private Sub frmMWDCBBO_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
    End Sub

    Private Sub frmMWDCBBO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Tells the owner the BBO window is gone. getFormPosition pairs with the setFormPosition
        ' call in Load.
        MWFormRef.MWBBOFormOpenFlag = False
        Call Utility.getFormPosition(Me)
    End Sub

    Private Sub frmMWDCBBO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown, MyBase.KeyDown
        ' Escape closes the form only when no query is waiting for its reply.
        If e.KeyCode = Keys.Escape And Not QueryFlag Then
            Me.Close()
        End If
    End Sub

    Private Sub frmMWDCBBO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call Utility.setFormPosition(Me)

        EqualSym = "◄►"
        DownSym = "▼"
        UpSym = "▲"

        ' ConfBBOGrid must run first, because EmptyGrid loops over the RowCount and ColumnCount it
        ' sets: 5 rows by 4 columns, so 20 cells are blanked.
        Call ConfBBOGrid()
        Call EmptyGrid()
    End Sub

    Private Sub frmMWDCBBO_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Fills the form from cached data only; no message is sent on this path.
        Call QueryMWBBO_New()
        Me.Refresh()
        BBOGrid.Focus()
    End Sub

    Public Sub QueryMWBBO_New()
        Dim objctrl As Control
        Dim lblinvisible As New Label
        Dim Idx As Integer
        'empty labels first 
        Idx = GetMWDCArrIdx(Me.SeriesId)
        If Idx = -1 Then Exit Sub

        For Each objctrl In Me.Controls    ' Loop through all of the form's controls.
            ' Only the form's top-level controls are visited. The type-code comparison holds for
            ' any class-typed control, so the "lbl" name prefix is what picks the labels.
            ' LastTrdTime has no such prefix, but it is always overwritten below.
            If (Type.GetTypeCode(objctrl.GetType()) = Type.GetTypeCode(lblinvisible.GetType())) And Mid(objctrl.Name, 1, 3) = "lbl" Then
                Dim labelcontrol As Label = DirectCast(objctrl, Label)
                labelcontrol.Text = ""
            End If
        Next
        Dim Val As Double
        Dim ClosePrice As Decimal
        ' The two halves of the series label come from two arrays, SeriesDCArr by SeriesId and
        ' SeriesArr by FContractId, joined as "first - second".
        IdxSeriesDCArr = Utility.FindSeriesDCArrIndex(Me.SeriesId)
        IdxSeriesArr = Utility.FindSeriesArrIndex(Me.FContractId)
        lblSeriesCode.Text = SeriesDCArr(IdxSeriesDCArr).SeriesCode & " - " & SeriesArr(IdxSeriesArr).SeriesCode
        ' Prices are stored as integers scaled by PriceDenom. For example, 1234500 with a
        ' PriceDenom of 10000 displays as 123.4500.
        lblLTP.Text = Format(MWDCArr(Idx).LastTradePrice / SeriesDCArr(IdxSeriesDCArr).PriceDenom, "##,##,##0.0000")
        lblLTQ.Text = MWDCArr(Idx).LastTradeQty
        ' A time of "00:00:00" means no trade yet, and it is shown as N/A.
        LastTrdTime.Text = IIf(MWDCArr(Idx).LastTrdTime.Equals("00:00:00"), "N/A", MWDCArr(Idx).LastTrdTime)

        ' -9999999 and 9999999 act as "no high" and "no low" markers. When a marker is present the
        ' label stays blank from the clearing loop above.
        If MWDCArr(Idx).HighPrice > -9999999 Then lblDayHigh.Text = Format(MWDCArr(Idx).HighPrice / SeriesDCArr(IdxSeriesDCArr).PriceDenom, "##,##,##0.0000")
        If MWDCArr(Idx).LowPrice < 9999999 Then lblDayLow.Text = Format(MWDCArr(Idx).LowPrice / SeriesDCArr(IdxSeriesDCArr).PriceDenom, "##,##,##0.0000")
        lblNoTrades.Text = MWDCArr(Idx).NoOfTrades
        lblTradeVol.Text = MWDCArr(Idx).TotVol
        If MWDCArr(Idx).TotVol > 0 Then
        Else
        End If
        lblBuyDepth.Text = MWDCArr(Idx).BuyDepth
        lblSellDepth.Text = MWDCArr(Idx).SellDepth

        'BBO Grid 
        Dim LTPChng As Double = MWDCArr(Idx).LastTradePrice - MWDCArr(Idx).ClosePrice

        ' Rows 0 to 4 are the five depth levels. A zero quantity or price shows as an empty cell
        ' rather than 0.
        For I As Integer = 0 To 4
            With BBOGrid.Sheets(0)
                .Cells.Item(I, cBBOGrid.BidQty).Text = IIf(MWDCArr(Idx).BBOArr(I).BuyQty = 0, "", MWDCArr(Idx).BBOArr(I).BuyQty)
                .Cells.Item(I, cBBOGrid.BidPrice).Text = IIf(MWDCArr(Idx).BBOArr(I).BuyPrice = 0, "", Format(MWDCArr(Idx).BBOArr(I).BuyPrice / SeriesDCArr(IdxSeriesDCArr).PriceDenom, "##,##,##0.0000"))
                .Cells.Item(I, cBBOGrid.OfferPrice).Text = IIf(MWDCArr(Idx).BBOArr(I).SellPrice = 0, "", Format(MWDCArr(Idx).BBOArr(I).SellPrice / SeriesDCArr(IdxSeriesDCArr).PriceDenom, "##,##,##0.0000"))
                .Cells.Item(I, cBBOGrid.OfferQty).Text = IIf(MWDCArr(Idx).BBOArr(I).SellQty = 0, "", MWDCArr(Idx).BBOArr(I).SellQty)
            End With

        Next I
        ' Here the DPR fields are shown as stored. ProcessMPReply instead turns its DPR
        ' percentages into price bands around the close.
        lblDPRHighVal.Text = Format((SeriesDCArr(IdxSeriesDCArr).DPRPerc_High), "######0.00")
        lblDPRLowVal.Text = Format((SeriesDCArr(IdxSeriesDCArr).DPRPerc_Low), "######0.00")



    End Sub
    ''' <summary>
    ''' Sends message 1452 with SeriesId in the four bytes at cSendArrOffset, and expects reply
    ''' 1552. Me is passed to DispatchMsg, and Me.Tag holds a non-array placeholder until the reply
    ''' byte array replaces it. The wait loop tests exactly that array-or-not condition. The reply
    ''' is processed only when DispatchMsg returns the full send length. Any exception is swallowed,
    ''' and QueryFlag is reset afterwards in either case.
    ''' </summary>
    Public Sub QueryMWBBO()
        Dim ByteSend() As Byte
        Dim ArrTempor() As Byte
        Dim ReplyResult As Integer
        Dim ReplyArr() As Byte

        QueryFlag = True
        Try

            ByteSend = Utility.GetSendArr(1452)

            'SeriesId
            ArrTempor = Utility.GetInt2ByteArr(SeriesId)
            System.Array.Copy(ArrTempor, 0, ByteSend, Init.cSendArrOffset + 0, 4)

            ' The placeholder must be set before dispatching, or the wait loop's test on Me.Tag
            ' would have nothing to check.
            Me.Tag = New Button

            ReplyResult = Init.NIML_MsgBridge.DispatchMsg(ByteSend, 1452, 1552, Me, True, True)

            If ReplyResult = ByteSend.Length Then
                Do Until (Me.Tag.GetType.IsArray)
                    Application.DoEvents()
                Loop
                ReplyArr = Me.Tag
                Me.Tag = Nothing
                ProcessMPReply(ReplyArr)
            Else
            End If

        Catch ex As Exception

        End Try
        QueryFlag = False
    End Sub

    ''' <summary>
    ''' Decodes a reply with fixed 4-byte fields: status at 8, last price at 72, last quantity at
    ''' 76, high at 80, low at 84, close at 92, trade count at 116, volume at 120, and buy and sell
    ''' depth at 288 and 296. Labels are blanked first, so a non-zero status leaves them empty.
    ''' </summary>
    Private Sub ProcessMPReply(ByRef ReplyArr() As Byte)
        Dim objctrl As Control
        Dim lblinvisible As New Label
        For Each objctrl In Me.Controls    ' Loop through all of the form's controls.
            If (Type.GetTypeCode(objctrl.GetType()) = Type.GetTypeCode(lblinvisible.GetType())) And Mid(objctrl.Name, 1, 3) = "lbl" Then
                Dim labelcontrol As Label = DirectCast(objctrl, Label)
                labelcontrol.Text = ""
            End If
        Next

        ' A status of zero at offset 8 means success; otherwise the labels stay blank and the
        ' market watch is left as it was.
        If utility.GetNumber(ReplyArr, 8, 4) = 0 Then
            Dim I As Integer
            Dim Ofst As Integer
            IdxSeriesArr = FindSeriesArrIndex(Me.SeriesId)

            lblSeriesCode.Text = SeriesArr(IdxSeriesArr).SeriesCode
            ' The last price is shown only when the last quantity at 76 is non-zero, even though
            ' the price itself is read from 72.
            If utility.GetNumberBoth(ReplyArr, 76, 4) <> 0 Then lblLTP.Text = Format(utility.GetNumberBoth(ReplyArr, 72, 4) / (SeriesArr(IdxSeriesArr).PriceDenom), "##,##,##0.0000")
            lblLTQ.Text = utility.GetNumber(ReplyArr, 76, 4)

            ' The close is descaled once here and reused for the DPR bands at the end.
            Dim ClosePrice As Decimal = utility.GetNumberBoth(ReplyArr, 92, 4) / (SeriesArr(IdxSeriesArr).PriceDenom)
            If utility.GetNumberBoth(ReplyArr, 80, 4) <> 0 Then lblDayHigh.Text = Format(utility.GetNumberBoth(ReplyArr, 80, 4) / (SeriesArr(IdxSeriesArr).PriceDenom), "##,##,##0.0000")
            If utility.GetNumberBoth(ReplyArr, 84, 4) < 9999999 Then lblDayLow.Text = Format(utility.GetNumberBoth(ReplyArr, 84, 4) / (SeriesArr(IdxSeriesArr).PriceDenom), "##,##,##0.0000")

            lblNoTrades.Text = utility.GetNumber(ReplyArr, 116, 4)
            lblTradeVol.Text = utility.GetNumber(ReplyArr, 120, 4)

            If utility.GetNumber(ReplyArr, 120, 4) > 0 Then
            Else
            End If
            lblBuyDepth.Text = utility.GetNumber(ReplyArr, 288, 4)
            lblSellDepth.Text = utility.GetNumber(ReplyArr, 296, 4)

            Dim LTPChng As Double = utility.GetNumberBoth(ReplyArr, 72, 4) - utility.GetNumberBoth(ReplyArr, 92, 4)

            ' Five 20-byte depth levels start at 188, at offsets 188, 208, 228, 248 and 268.
            ' Within each level, bid price is at +0, bid quantity at +4, offer price at +8 and
            ' offer quantity at +12.
            Ofst = 188
            For I = 0 To 4
                With BBOGrid.Sheets(0)
                    .Cells.Item(I, cBBOGrid.BidPrice).Text = IIf(utility.GetNumberBoth(ReplyArr, Ofst + 0, 4) = 0, "", Format(utility.GetNumberBoth(ReplyArr, Ofst + 0, 4) / (SeriesArr(IdxSeriesArr).PriceDenom), "##,##,##0.0000"))
                    .Cells.Item(I, cBBOGrid.BidQty).Text = IIf(utility.GetNumber(ReplyArr, Ofst + 4, 4) = 0, "", utility.GetNumber(ReplyArr, Ofst + 4, 4))
                    .Cells.Item(I, cBBOGrid.OfferPrice).Text = IIf(utility.GetNumberBoth(ReplyArr, Ofst + 8, 4) = 0, "", Format(utility.GetNumberBoth(ReplyArr, Ofst + 8, 4) / (SeriesArr(IdxSeriesArr).PriceDenom), "##,##,##0.0000"))
                    .Cells.Item(I, cBBOGrid.OfferQty).Text = IIf(utility.GetNumber(ReplyArr, Ofst + 12, 4) = 0, "", utility.GetNumber(ReplyArr, Ofst + 12, 4))
                End With

                Ofst += 20
            Next I
            ' The bands are the close moved by a percentage. For example, a close of 200 with 10
            ' and 10 gives 220.00 high and 180.00 low.
            lblDPRHighVal.Text = Format(ClosePrice * (1 + SeriesArr(IdxSeriesArr).DPRPerc_High / 100), "######0.00")
            lblDPRLowVal.Text = Format(ClosePrice * (1 - SeriesArr(IdxSeriesArr).DPRPerc_Low / 100), "######0.00")

            'Update MWarr only if changed
            UpdateMWArr(ReplyArr)
        End If
    End Sub

    ''' <summary>
    ''' Finds the series by the id at offset 68. It compares the reply's best bid and offer (price
    ''' 100, quantity 104, price 108, quantity 112) against row MWActiveIdx of the owner's grid. If
    ''' all four match, it returns True and leaves MWArr untouched. Otherwise it copies the whole
    ''' reply into MWArr and refreshes the owner. It returns True on both paths.
    ''' </summary>
    Public Function UpdateMWArr(ByRef ReplyArr() As Byte) As Boolean
        Dim TID As Integer = Utility.GetNumber(ReplyArr, 68, 4)
        IdxSeriesArr = FindSeriesArrIndex(TID)
        Dim I As Integer
        Dim Offset As Integer

        Dim LTBuyPrice As Integer
        Dim LTBuyQty As Integer
        Dim LTSellPrice As Integer
        Dim LTSellQty As Integer

        LTBuyQty = utility.GetNumber(ReplyArr, 104, 4)
        LTBuyPrice = utility.GetNumber(ReplyArr, 100, 4)

        LTSellQty = utility.GetNumber(ReplyArr, 112, 4)
        LTSellPrice = utility.GetNumber(ReplyArr, 108, 4)

        Dim TempVal As String
        Dim GridBuyQty As Integer
        Dim GridBuyPrice As Integer
        Dim GridSellQty As Integer
        Dim GridSellPrice As Integer
        TempVal = MWFormRef.MainGrid.Sheets(0).Cells(MWActiveIdx, MWColArr(Init.cMktWatchCol.BidQty).ColCurrIdx).Text.Trim()
        ' "#" characters are stripped before Val. Val of an empty cell yields 0, so a blank cell
        ' compares equal to a zero quantity.
        GridBuyQty = CInt(Val(Replace(TempVal, "#", "")))
        ' The displayed price is scaled back to integer units before comparing. For example,
        ' 123.45 × 100 becomes 12345.
        GridBuyPrice = MWFormRef.MainGrid.Sheets(0).Cells(MWActiveIdx, MWColArr(Init.cMktWatchCol.BidPrice).ColCurrIdx).Value * SeriesArr(IdxSeriesArr).PriceDenom

        TempVal = MWFormRef.MainGrid.Sheets(0).Cells(MWActiveIdx, MWColArr(Init.cMktWatchCol.OfferQty).ColCurrIdx).Text.Trim()
        GridSellQty = CInt(Val(Replace(TempVal, "#", "")))
        GridSellPrice = MWFormRef.MainGrid.Sheets(0).Cells(MWActiveIdx, MWColArr(Init.cMktWatchCol.OfferPrice).ColCurrIdx).Value * SeriesArr(IdxSeriesArr).PriceDenom


        If LTBuyQty = GridBuyQty And LTBuyPrice = GridBuyPrice And LTSellQty = GridSellQty And LTSellPrice = GridSellPrice Then
            Return True
        End If

        'Update MWarr only if changed
        Dim SeriesIdx As Integer
        SeriesIdx = Utility.FindSeriesArrIndex(TID)

        MWArr(SeriesIdx).LastTradePrice = utility.GetNumber(ReplyArr, 72, 4)
        MWArr(SeriesIdx).LastTradeQty = utility.GetNumber(ReplyArr, 76, 4)

        MWArr(SeriesIdx).HighPrice = utility.GetNumber(ReplyArr, 80, 4)
        MWArr(SeriesIdx).LowPrice = utility.GetNumber(ReplyArr, 84, 4)
        MWArr(SeriesIdx).OpenPrice = utility.GetNumber(ReplyArr, 88, 4)
        MWArr(SeriesIdx).ClosePrice = utility.GetNumber(ReplyArr, 92, 4)
        MWArr(SeriesIdx).NoOfTrades = utility.GetNumber(ReplyArr, 116, 4)
        MWArr(SeriesIdx).TotVol = utility.GetNumber(ReplyArr, 120, 4)
        ' Total value arrives in two 4-byte parts, combined as low + high × 10000000. For example,
        ' low 5 and high 3 give 30000005.
        MWArr(SeriesIdx).TotValue = utility.GetNumber(ReplyArr, 124, 4) + (utility.GetNumber(ReplyArr, 128, 4) * 10000000L)

        MWArr(SeriesIdx).BuyQty = utility.GetNumber(ReplyArr, 104, 4)
        MWArr(SeriesIdx).BuyPrice = utility.GetNumber(ReplyArr, 100, 4)
        MWArr(SeriesIdx).BuyDepth = utility.GetNumber(ReplyArr, 288, 4)
        MWArr(SeriesIdx).BuyAvgPrice = utility.GetNumberBoth(ReplyArr, 292, 4)
        MWArr(SeriesIdx).SellQty = utility.GetNumber(ReplyArr, 112, 4)
        MWArr(SeriesIdx).SellPrice = utility.GetNumber(ReplyArr, 108, 4)
        MWArr(SeriesIdx).SellDepth = utility.GetNumber(ReplyArr, 296, 4)
        MWArr(SeriesIdx).SellAvgPrice = utility.GetNumberBoth(ReplyArr, 300, 4)

        ' Buy and sell indicators are cleared on every copy.
        MWArr(SeriesIdx).BuyInd = ""
        MWArr(SeriesIdx).SellInd = ""

        ' Uses the same five 20-byte levels from 188 as ProcessMPReply, stored raw without
        ' PriceDenom scaling.
        Offset = 188
        For I = 0 To 4
            MWArr(SeriesIdx).BBOArr(I).BuyPrice = utility.GetNumberBoth(ReplyArr, Offset, 4)
            MWArr(SeriesIdx).BBOArr(I).BuyQty = utility.GetNumber(ReplyArr, Offset + 4, 4)
            MWArr(SeriesIdx).BBOArr(I).SellPrice = utility.GetNumberBoth(ReplyArr, Offset + 8, 4)
            MWArr(SeriesIdx).BBOArr(I).SellQty = utility.GetNumber(ReplyArr, Offset + 12, 4)
            Offset += 20
        Next I
        UpdateMWDataTable(TID)
        Return True
    End Function

    ''' <summary>
    ''' Delegates to the owner's UpdtTmpTable and always returns True.
    ''' </summary>
    Public Function UpdateMWDataTable(ByVal SeriesId As Integer) As Boolean
        MWFormRef.UpdtTmpTable(SeriesId)
        Return True
    End Function
    ''' <summary>
    ''' Builds the 4-column, 5-row grid. Tab, Escape and F2 are mapped to no grid action. Quantity
    ''' columns get 0 decimals with a maximum of 999999. Price columns get 4 decimals with
    ''' separators.
    ''' </summary>
    Public Function ConfBBOGrid()
        Dim ctype0, ctype1, ctype2, ctype3 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim imap As New InputMap
        imap = Me.BBOGrid.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        imap.Put(New Keystroke(Keys.Tab, Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        imap = Me.BBOGrid.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        imap.Put(New Keystroke(Keys.Escape, Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        imap = Me.BBOGrid.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        imap.Put(New Keystroke(Keys.F2, Keys.None), FarPoint.Win.Spread.SpreadActions.None)

        ctype1.DecimalPlaces = 4
        ctype1.ShowSeparator = True
        ctype1.MaximumValue = 9999999999.9999

        ctype3.DecimalPlaces = 4
        ctype3.ShowSeparator = True
        ctype3.MaximumValue = 9999999999.9999


        ctype0.DecimalPlaces = 0
        ctype0.MaximumValue = 999999
        ctype2.DecimalPlaces = 0
        ctype2.MaximumValue = 999999

        With BBOGrid.Sheets(0)
            .ColumnHeader.RowCount = 1
            .ColumnCount = 4
            .RowCount = 5

            .ColumnHeader.Cells(0, cBBOGrid.BidQty).Text = "Bid Qty"
            .ColumnHeader.Cells(0, cBBOGrid.BidQty).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, cBBOGrid.BidQty).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.BidQty).Width = 85
            .Columns(cBBOGrid.BidQty).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.BidQty).CellType = ctype0

            .ColumnHeader.Cells(0, cBBOGrid.BidPrice).Text = "Bid Price"
            .ColumnHeader.Cells(0, cBBOGrid.BidPrice).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, cBBOGrid.BidPrice).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.BidPrice).Width = 110
            .Columns(cBBOGrid.BidPrice).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.BidPrice).CellType = ctype1

            .ColumnHeader.Cells(0, cBBOGrid.OfferPrice).Text = "Offer Price"
            .ColumnHeader.Cells(0, cBBOGrid.OfferPrice).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, cBBOGrid.OfferPrice).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.OfferPrice).Width = 110
            .Columns(cBBOGrid.OfferPrice).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.OfferPrice).CellType = ctype3

            .ColumnHeader.Cells(0, cBBOGrid.OfferQty).Text = "Offer Qty"
            .ColumnHeader.Cells(0, cBBOGrid.OfferQty).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, cBBOGrid.OfferQty).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.OfferQty).Width = 85
            .Columns(cBBOGrid.OfferQty).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cBBOGrid.OfferQty).CellType = ctype2
        End With

        Me.BBOGrid.FocusRenderer = New DefaultFocusIndicatorRenderer(1)
        Call Utility.SetGridRow(Me.BBOGrid, cBBOGrid.BidQty)
    End Function

    ''' <summary>
    ''' Blanks every cell text but leaves the grid layout in place.
    ''' </summary>
    Public Function EmptyGrid()
        Dim I, J As Integer
        With BBOGrid.Sheets(0)
            For I = 0 To .RowCount - 1
                For J = 0 To .ColumnCount - 1
                    .Cells(I, J).Text = ""
                Next
            Next
        End With
    End Function

    Private Sub BBOGrid_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles BBOGrid.CellClick

    End Sub

    Private Sub BBOGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BBOGrid.KeyDown
        Dim u As Integer
        'do nothing
    End Sub
    ''' <summary>
    ''' Pre-fills an order form from the selected grid row, taking the opposite side: a "B" form
    ''' takes the offer quantity and price, and any other type takes the bid. Both inputs are zeroed
    ''' first. The method returns a message when the resulting quantity is 0, and an empty string
    ''' otherwise.
    ''' </summary>
    Public Function setOrderProp(ByVal frmOrd As frmOrderDC) As String
        Dim u As Integer
        Dim Retval As String = ""
        Dim RowIdx As Integer
        RowIdx = BBOGrid.Sheets(0).ActiveRowIndex
        With BBOGrid.Sheets(0)
            frmOrd.ipOrdQty.Value = 0
            frmOrd.ipOrdPrice.Value = 0
            If frmOrd.FormType = "B" Then
                frmOrd.ipOrdQty.Value = .Cells(RowIdx, cBBOGrid.OfferQty).Value
                frmOrd.ipOrdPrice.Value = .Cells(RowIdx, cBBOGrid.OfferPrice).Value
            Else
                frmOrd.ipOrdQty.Value = .Cells(RowIdx, cBBOGrid.BidQty).Value
                frmOrd.ipOrdPrice.Value = .Cells(RowIdx, cBBOGrid.BidPrice).Value
            End If
        End With
        If frmOrd.ipOrdQty.Value = 0 Then
            Retval = "No opposit order on BBO Window."
        End If
        Return (Retval)
    End Function
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel follows the same rule as Escape and is ignored while a query is waiting.
        If Not QueryFlag Then
            Me.Close()
        End If
    End Sub
End Class
