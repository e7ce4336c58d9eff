''' <summary>
''' The main window's broadcasts, tickers, information window, layout, windows, alerts and help.
''' </summary>
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The trade book of CLRM: its new rows feed the self ticker and the online trade print.
    ''' </summary>
    Private WithEvents TradeBookTbl As DataTable

    ''' <summary>
    ''' The alert settings of AlertGridSet.xml, replaced whole when they are saved, so that the
    ''' broadcast thread reads a complete set.
    ''' </summary>
    Private AlertGridArr() As Utility.AlertGrid_Settings = New Utility.AlertGrid_Settings() {}

    ''' <summary>
    ''' Alerts fired by the traded prices, oldest first: time, contract, alert, price, quantity.
    ''' </summary>
    Public Shared FiredAlertList As New ArrayList

    Private Sub Start_Load_BCast()
        ' Colours 1, 2 and 3 of the tickers' \cf codes: price down, up and unchanged.
        RtfMain = "{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}{\colortbl ;\red255\green0\blue0;\red0\green128\blue0;\red0\green0\blue255;}\f0\fs20 "
        ' RtfFooter closes the group that RtfMain opens, so the ticker text goes between them.
        RtfFooter = "}"
        ' A missing filter file is created empty, which is the same content that
        ' RemoveSeriesFilter writes.
        If Not IO.File.Exists(PathStr & "\Series_Filter.txt") Then My.Computer.FileSystem.WriteAllText(PathStr & "\Series_Filter.txt", "", False)
        ' The tick comes only from Forms.xml being present; it is not stored anywhere else.
        SaveLayoutOnExitToolStripMenuItem.Checked = IO.File.Exists(PathStr & "\Forms.xml")
        ' The alerts are read before the broadcast route is registered, so ChkAlerts has the saved
        ' alerts from the first traded price.
        ReadAlertGrid()

        BCastRouteObj = New UMSRoute
        ' Only the codes in this list reach BCastRouteObj_UMSArrived. A new broadcast type must be
        ' added here first.
        For Each MsgCode As Integer In New Integer() {1703, 1705, 1707, 1708, 1709, 1714, 1716, 1718, 1720, 1721, 1722, 1723, 17091, 17092}
            BCastRouteObj.RegisterUMSType(MsgCode)
        Next
        MsgBridge1.BCastRouteRegister.Add(BCastRouteObj)
        ' The timer is enabled only after the route is registered with MsgBridge1, so the tick
        ' starts reading PostBCastFetchArr once messages can arrive.
        BCastFetchTimer.Enabled = True

        ' Pdoc exists before TradeBookTbl is set, because TradeBookTbl_RowChanged prints through
        ' it.
        Pdoc = New Drawing.Printing.PrintDocument
        ' The handler picks up a TradeBook table added later. The next line covers a table that is
        ' already there.
        AddHandler dsCLRM.Tables.CollectionChanged, AddressOf CLRMTables_CollectionChanged
        If dsCLRM.Tables.Contains("TradeBook") Then TradeBookTbl = dsCLRM.Tables("TradeBook")
    End Sub

    ''' <summary>
    ''' Runs on the broadcast thread: the message goes to PostBCastFetchArr, which
    ''' BCastFetchTimer_Tick reads. A message that names a contract is dropped until the download
    ''' has filled the market watch array that the tick looks it up in.
    ''' </summary>
    Private Sub BCastRouteObj_UMSArrived(ByVal UMSType As Integer) Handles BCastRouteObj.UMSArrived
        Dim BCastArr As Byte() = BCastRouteObj.Fetch()
        ' The length test keeps the read at byte 37 in range. A 1709 message of 37 bytes or fewer
        ' is treated as not delivery.
        Dim DCFlag As Boolean = UMSType = 1709 AndAlso BCastArr.Length > 37 AndAlso BCastArr(37) = Asc("D")
        ' Var1 counts every 1707 message, even those dropped just below.
        If UMSType = 1707 Then Var1 += 1
        Select Case UMSType
            Case 1707, 1709, 1720, 1721, 1722
                ' The delivery traded price waits for MWDCArr; every other listed code waits for
                ' MWArr.
                If IIf(DCFlag, MWDCArr, MWArr) Is Nothing Then Exit Sub
        End Select
        ' Alerts are checked here on the broadcast thread, before the message is queued, and only
        ' for non-delivery traded prices longer than 37 bytes.
        If UMSType = 1709 AndAlso BCastArr.Length > 37 AndAlso Not DCFlag Then ChkAlerts(BCastArr)
        PostBCastFetchArr.CQ_Append(BCastArr, BCastArr.GetLength(0))
    End Sub

#Region "Market View"

    Private Sub ExchangeMessagesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExchangeMessagesToolStripMenuItem.Click
        Dim NewsStr As String = ""
        If IO.File.Exists(PathStr & "\" & NEWSHDLNFileName) Then
            ' Each line is split on "|", and lines with fewer than four fields are skipped.
            ' "w|x|y|z" adds "z  y". A missing file shows an empty window.
            For Each NewsLine As String In IO.File.ReadAllLines(PathStr & "\" & NEWSHDLNFileName)
                Dim Fld() As String = NewsLine.Split("|"c)
                If Fld.Length >= 4 Then NewsStr &= Fld(3) & "  " & Fld(2) & vbCrLf
            Next
        End If
        Dim NewsFrm As New frmNewsDetails
        NewsFrm.NewsDetStr = NewsStr
        ' The text goes to both NewsDetStr and the text box before the modal dialog opens.
        NewsFrm.TxtNewsDet.Text = NewsStr
        NewsFrm.ShowDialog()
    End Sub

    Private Sub EventsLogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EventsLogToolStripMenuItem.Click
        ' The information panel shows exactly when the menu item is ticked.
        TableLayoutPanel1.Visible = EventsLogToolStripMenuItem.Checked
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Unticking the item keeps it in step with the hidden panel, so the next tick shows it
        ' again.
        EventsLogToolStripMenuItem.Checked = False
        TableLayoutPanel1.Visible = False
    End Sub

    ''' <summary>
    ''' Folds the information window to its title bar, or opens it again.
    ''' </summary>
    Private Sub btnDown_and_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown_and_Up.Click
        ' Folded, the panel is 25 high, with Tag "Up" and the up arrow. Unfolded, it is 125 high,
        ' with "Down" and the down arrow.
        tabresized = Not tabresized
        TabControl1.Visible = Not tabresized
        TableLayoutPanel1.Height = IIf(tabresized, 25, 125)
        btnDown_and_Up.Tag = IIf(tabresized, "Up", "Down")
        btnDown_and_Up.Image = IIf(tabresized, My.Resources.UpArrow, My.Resources.down_arrow1)
    End Sub

    Private Sub SpotPriceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpotPriceToolStripMenuItem.Click
        ShowChild(frmSpotPrice)
    End Sub

    Private Sub AssetViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssetViewToolStripMenuItem.Click
        ShowChild(frmAssetView)
    End Sub

    Private Sub MarginViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarginViewToolStripMenuItem.Click
        ShowChild(frmMarginView)
    End Sub

    ''' <summary>
    ''' Opens a window inside this one, as the query menus do.
    ''' </summary>
    Private Sub ShowChild(ByVal Frm As Form)
        ' The order is that of the query menu windows: parent first, background back, Show, then
        ' Normal state.
        Frm.MdiParent = Me
        PictureBox1.SendToBack()
        Frm.BringToFront()
        Frm.Dock = DockStyle.None
        Frm.StartPosition = FormStartPosition.CenterScreen
        Frm.Show()
        Frm.WindowState = FormWindowState.Normal
    End Sub

#End Region

#Region "Profile"

    Private Sub MarketTradesTickerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarketTradesTickerToolStripMenuItem.Click
        ShowTicker(MarketTradesTickerToolStripMenuItem, panTicker_F)
    End Sub

    Private Sub SelfTickerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelfTickerToolStripMenuItem.Click
        ShowTicker(SelfTickerToolStripMenuItem, panTicker_SE)
    End Sub

    Private Sub SpotTickerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpotTickerToolStripMenuItem.Click
        ShowTicker(SpotTickerToolStripMenuItem, panTicker_SP)
    End Sub

    ''' <summary>
    ''' The "Self" caption hides its ticker, as unticking Self Ticker does.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' The check means clicking the caption can only hide the ticker, never show it.
        If SelfTickerToolStripMenuItem.Checked Then ShowTicker(SelfTickerToolStripMenuItem, panTicker_SE)
    End Sub

    Private Sub ShowTicker(ByVal MenuItem As ToolStripMenuItem, ByVal TickerPanel As Panel)
        ' The item's tick is flipped here, and the panel's Enabled and Visible follow it, so a
        ' ticked item always has its ticker showing.
        MenuItem.Checked = Not MenuItem.Checked
        TickerPanel.Enabled = MenuItem.Checked
        TickerPanel.Visible = MenuItem.Checked
    End Sub

    ''' <summary>
    ''' Forms.xml holds the layout while the item is ticked, and its being there ticks the item
    ''' at the next start; unticking drops it.
    ''' </summary>
    Private Sub SaveLayoutOnExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveLayoutOnExitToolStripMenuItem.Click
        ' Ticked, the layout is written now. Unticked, Forms.xml is deleted, so the next start
        ' finds the item unticked.
        If SaveLayoutOnExitToolStripMenuItem.Checked Then
            getFormPosition(Me)
        ElseIf IO.File.Exists(PathStr & "\Forms.xml") Then
            IO.File.Delete(PathStr & "\Forms.xml")
        End If
    End Sub

    Private Sub RemoveSeriesFilterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveSeriesFilterToolStripMenuItem.Click
        My.Computer.FileSystem.WriteAllText(PathStr & "\Series_Filter.txt", "", False)
    End Sub

    ''' <summary>
    ''' DefSet.xml: the server environment and the values of each server. What is saved is also
    ''' what the next connection and log-on use.
    ''' </summary>
    Private Sub DefaultSToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultSToolStripMenuItem.Click
        Dim DefSet As New DefaultSettings
        DefSet.ReadSettings()
        Dim EnvTbl As New DataTable("Environment")
        EnvTbl.Columns.Add("Environment (Production/Test)")
        EnvTbl.Rows.Add(IIf(ServerType = eCurrEvnt.PRODUCTION_SERVER, "Production", "Test"))
        Dim SetTbl As New DataTable("Settings")
        For Each ColName As String In New String() {"ParameterTag", "Category", "Parameter_Name", "DefVal_ProdServer", "DefVal_TestServer"}
            SetTbl.Columns.Add(ColName)
        Next
        For Each DS As Def_Setting In DefSet.DefDet
            SetTbl.Rows.Add(DS.ParameterTag, DS.Category, DS.Parameter_Name, DS.DefVal_ProdServer, DS.DefVal_TestServer)
        Next

        Dim SetFrm As New frmSettings
        SetFrm.Text = "System Settings"
        SetFrm.AddPage(EnvTbl)
        SetFrm.AddPage(SetTbl)
        ' Any result other than OK changes nothing, including ServerType.
        If SetFrm.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Any text that starts with "T" after trimming, in any case, selects test: " test" gives
        ' test, while "Prod" or "" gives production.
        ServerType = IIf(Trim(EnvTbl.Rows(0)(0).ToString).ToUpper.StartsWith("T"), eCurrEvnt.TEST_SERVER, eCurrEvnt.PRODUCTION_SERVER)
        ' The list is rebuilt from the table, so rows deleted in the dialog are dropped from
        ' DefSet.xml.
        DefSet.DefDet.Clear()
        For Each SetRow As DataRow In SetTbl.Rows
            Dim DS As New Def_Setting
            DS.ParameterTag = SetRow(0).ToString
            DS.Category = SetRow(1).ToString
            DS.Parameter_Name = SetRow(2).ToString
            DS.DefVal_ProdServer = SetRow(3).ToString
            DS.DefVal_TestServer = SetRow(4).ToString
            DefSet.DefDet.Add(DS)
            ' Only these four tags, matched exactly, are copied into the running values. The other
            ' rows are only saved.
            Select Case DS.ParameterTag
                Case "CTSIP"
                    IXTAVEL_Central_Trading_Server_IP = DS.DefVal_ProdServer
                    TNMCE_Central_Trading_Server_IP = DS.DefVal_TestServer
                Case "CLMEMBERID"
                    Def_Clr_Mem_Id = DS.DefVal_ProdServer
                    TDef_Clr_Mem_Id = DS.DefVal_TestServer
                Case "TMID"
                    Def_Trad_Mem_Id = DS.DefVal_ProdServer
                    TDef_Trad_Mem_Id = DS.DefVal_TestServer
                Case "TRADERID"
                    Def_Trade_Id = DS.DefVal_ProdServer
                    TDef_Trade_Id = DS.DefVal_TestServer
            End Select
        Next
        DefSet.WriteSettings()
        tslEnv.Text = IIf(ServerType = eCurrEvnt.PRODUCTION_SERVER, "Production", "Test")
    End Sub

    Private Sub CLRMTables_CollectionChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Assigning the WithEvents variable moves the RowChanged handler to the table now named
        ' TradeBook.
        If dsCLRM.Tables.Contains("TradeBook") Then TradeBookTbl = dsCLRM.Tables("TradeBook")
    End Sub

    ''' <summary>
    ''' A trade of this trader: it runs on the self ticker, and is printed when Print
    ''' Trades-Online is ticked. The print starts after the trade is booked.
    ''' </summary>
    Private Sub TradeBookTbl_RowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles TradeBookTbl.RowChanged
        ' Only added rows are used; edits and deletions of existing trades reach neither the
        ' ticker nor the print.
        If e.Action <> DataRowAction.Add Then Exit Sub
        ' An example line is "<code> B 10 @101.5 C1", where the contract id goes through Val and
        ' GetSeriesCode.
        Dim TradeStr As String = GetSeriesCode(Val(e.Row("ContractId").ToString)) & " " & e.Row("BuySellFlag").ToString & " " & _
            e.Row("Quantity").ToString & " @" & e.Row("Price").ToString & " " & e.Row("ClientCode").ToString
        ' Four spaces separate the ticker entries. ScrollToCaret keeps the newest one in view.
        rtbTicker_SE.AppendText(TradeStr & "    ")
        rtbTicker_SE.ScrollToCaret()
        If PrintTradeOnlineToolStripMenuItem.Checked Then
            ' OutStr collects the trades until a print takes them. Several trades booked before
            ' the print runs go out together.
            OutStr &= e.Row("TimeStamp").ToString & "  " & e.Row("TradeId").ToString & "  " & TradeStr & vbCrLf
            BeginInvoke(New MethodInvoker(AddressOf Pdoc.Print))
        End If
    End Sub

    ''' <summary>
    ''' Prints the trades waiting in OutStr, a page at a time from intCurrentChar.
    ''' </summary>
    Private Sub Pdoc_PrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs) Handles Pdoc.PrintPage
        ' Nothing waiting means nothing is drawn.
        If OutStr Is Nothing OrElse OutStr.Length = 0 Then Exit Sub
        Dim PrintFont As New Font("Courier New", 9)
        Dim CharsFitted, LinesFilled As Integer
        ' MeasureString reports how many characters fit the margins. If OutStr has 5000 characters
        ' and 3000 fit, page one prints 0 to 2999 and intCurrentChar becomes 3000.
        e.Graphics.MeasureString(OutStr.Substring(intCurrentChar), PrintFont, New SizeF(e.MarginBounds.Width, e.MarginBounds.Height), _
            StringFormat.GenericTypographic, CharsFitted, LinesFilled)
        e.Graphics.DrawString(OutStr.Substring(intCurrentChar, CharsFitted), PrintFont, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
        intCurrentChar += CharsFitted
        ' Another page is asked for while characters remain. The next call starts from
        ' intCurrentChar.
        e.HasMorePages = intCurrentChar < OutStr.Length
        If Not e.HasMorePages Then
            ' After the last page the text and position are reset, so the next trade starts a new
            ' print from its first character.
            OutStr = ""
            intCurrentChar = 0
        End If
    End Sub

#End Region

#Region "Window"

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

#End Region

#Region "Alerts"

    Private Sub ReadAlertGrid()
        Dim AlertGrid As New AlertSettingsGrid
        AlertGrid.ReadSettings()
        ' A new array replaces AlertGridArr in one assignment. ChkAlerts takes the whole old set
        ' or the whole new one.
        AlertGridArr = CType(AlertGrid.DefDet.ToArray(GetType(AlertGrid_Settings)), AlertGrid_Settings())
    End Sub

    ''' <summary>
    ''' Checks a traded price (broadcast 1709) against the alerts ticked ("Y") for its product:
    ''' price below LTPL or above LTPM, quantity above QtyM, value above ValM, a move from the close
    ''' of more than PriceM percent.
    ''' </summary>
    Private Sub ChkAlerts(ByVal ByteArr() As Byte)
        ' The shared arrays are read once into locals, so the whole check uses one SeriesArr and
        ' one MWArr, even if they are replaced meanwhile.
        Dim Series() As tSeries = SeriesArr
        Dim SeriesIdx As Integer = -1
        For i As Integer = 0 To Series.Length - 1
            ' The loop does not stop at a match; the last series with the contract id read from
            ' offset 12 wins.
            If Series(i).SeriesId = GetNumberLE(ByteArr, 12, 4) Then SeriesIdx = i
        Next
        ' An unknown contract or a zero denominator fires no alert and avoids the division below.
        If SeriesIdx < 0 OrElse Series(SeriesIdx).PriceDenom = 0 Then Exit Sub
        ' A raw price of 10125 with PriceDenom 100 gives an LTP of 101.25.
        Dim LTP As Double = GetNumberLE(ByteArr, 16, 4) / Series(SeriesIdx).PriceDenom
        Dim Qty As Integer = GetNumberLE(ByteArr, 33, 1)
        Dim ClosePrice As Double = 0
        Dim MW() As tMW = MWArr
        For i As Integer = 0 To MW.Length - 1
            ' With no market watch row, ClosePrice stays 0, and the percent check below is
            ' skipped.
            If MW(i).SeriesId = Series(SeriesIdx).SeriesId Then ClosePrice = MW(i).ClosePrice / Series(SeriesIdx).PriceDenom
        Next
        For Each AG As AlertGrid_Settings In AlertGridArr
            ' Names are compared trimmed. Every matching row is checked, so two rows for one
            ' product can fire the same alert twice.
            If Trim(AG.ProductName) <> Trim(Series(SeriesIdx).ProdCode) Then Continue For
            ' Thresholds are text read with Val, so an empty threshold counts as 0.
            If AG.ChkLTPL = "Y" AndAlso LTP < Val(AG.LTPL) Then FireAlert(Series(SeriesIdx).SeriesCode, "Price below " & AG.LTPL, LTP, Qty)
            If AG.ChkLTPM = "Y" AndAlso LTP > Val(AG.LTPM) Then FireAlert(Series(SeriesIdx).SeriesCode, "Price above " & AG.LTPM, LTP, Qty)
            If AG.ChkQtyM = "Y" AndAlso Qty > Val(AG.QtyM) Then FireAlert(Series(SeriesIdx).SeriesCode, "Quantity above " & AG.QtyM, LTP, Qty)
            ' The value is Qty × LTP × Multiplier: 10 × 101.25 × 100 = 101250.
            If AG.ChkValM = "Y" AndAlso Qty * LTP * Series(SeriesIdx).Multiplier > Val(AG.ValM) Then FireAlert(Series(SeriesIdx).SeriesCode, "Value above " & AG.ValM, LTP, Qty)
            ' The move is taken either way from the close: a close of 100 and an LTP of 103 is 3%,
            ' which fires when PriceM is below 3.
            If AG.ChkPriceM = "Y" AndAlso ClosePrice > 0 AndAlso Math.Abs(LTP - ClosePrice) * 100 / ClosePrice > Val(AG.PriceM) Then
                FireAlert(Series(SeriesIdx).SeriesCode, "Price moved above " & AG.PriceM & "%", LTP, Qty)
            End If
        Next
    End Sub

    Private Sub FireAlert(ByVal SeriesCode As String, ByVal AlertStr As String, ByVal LTP As Double, ByVal Qty As Integer)
        ' The add is made under a lock on the list, because ChkAlerts calls this on the broadcast
        ' thread.
        SyncLock FiredAlertList
            FiredAlertList.Add(New Object() {GetCorrTime(), Trim(SeriesCode), AlertStr, LTP, Qty})
        End SyncLock
    End Sub

    ''' <summary>
    ''' AlertMainSet.xml (the general settings, one record) and AlertGridSet.xml (the alerts of each
    ''' product of ProdArr).
    ''' </summary>
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim MainSet As New AlertMainSettingsClass
        MainSet.ReadSettings()
        ' Only the first general record is edited. With none saved, a new AlertMainClass supplies
        ' the values.
        Dim MainCls As AlertMainClass = If(MainSet.AltDet.Count > 0, MainSet.AltDet(0), New AlertMainClass)
        Dim MainTbl As New DataTable("General")
        Dim MainFlds() As Reflection.FieldInfo = GetType(AlertMainClass).GetFields()
        For Each Fld As Reflection.FieldInfo In MainFlds
            MainTbl.Columns.Add(Fld.Name)
        Next
        MainTbl.Rows.Add(Array.ConvertAll(MainFlds, Function(Fld) Fld.GetValue(MainCls)))

        Dim GridSet As New AlertSettingsGrid
        GridSet.ReadSettings()
        Dim GridTbl As New DataTable("Products")
        Dim GridFlds() As Reflection.FieldInfo = GetType(AlertGrid_Settings).GetFields()
        For Each Fld As Reflection.FieldInfo In GridFlds
            GridTbl.Columns.Add(Fld.Name)
        Next
        For Each AG As AlertGrid_Settings In GridSet.DefDet
            GridTbl.Rows.Add(Array.ConvertAll(GridFlds, Function(Fld) Fld.GetValue(AG)))
        Next
        If ProdArr IsNot Nothing Then
            For Each Prod As tProd In ProdArr
                ' Products with no saved row get an empty one, and blank codes are skipped. A
                ' quote is doubled for the filter, so O'B is looked up as 'O''B'.
                If Trim(Prod.ProdCode) <> "" AndAlso GridTbl.Select("ProductName = '" & Prod.ProdCode.Trim.Replace("'", "''") & "'").Length = 0 Then
                    Dim NewRow As DataRow = GridTbl.Rows.Add()
                    For Each Col As DataColumn In GridTbl.Columns
                        ' New cells are "" rather than DBNull, so they are saved as empty text.
                        NewRow(Col) = ""
                    Next
                    NewRow("ProductName") = Prod.ProdCode.Trim
                End If
            Next
        End If

        Dim SetFrm As New frmSettings
        SetFrm.Text = "Alert Settings"
        SetFrm.AddPage(MainTbl)
        SetFrm.AddPage(GridTbl)
        ' On cancel nothing is written, and AlertGridArr keeps its current set.
        If SetFrm.ShowDialog() <> DialogResult.OK Then Exit Sub

        For i As Integer = 0 To MainFlds.Length - 1
            ' Every value goes back as text, so each public field of AlertMainClass and
            ' AlertGrid_Settings must be a String for SetValue to accept it.
            MainFlds(i).SetValue(MainCls, MainTbl.Rows(0)(i).ToString)
        Next
        MainSet.AltDet.Clear()
        MainSet.AltDet.Add(MainCls)
        MainSet.WriteSettings()
        GridSet.DefDet.Clear()
        For Each GridRow As DataRow In GridTbl.Rows
            Dim AG As New AlertGrid_Settings
            For i As Integer = 0 To GridFlds.Length - 1
                GridFlds(i).SetValue(AG, GridRow(i).ToString)
            Next
            GridSet.DefDet.Add(AG)
        Next
        GridSet.WriteSettings()
        ' The alerts are reloaded from the written file, so the broadcast thread checks exactly
        ' what was saved.
        ReadAlertGrid()
    End Sub

    Private Sub FiredAlertsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiredAlertsToolStripMenuItem.Click
        ShowChild(frmFiredAlerts)
    End Sub

#End Region

#Region "Help and Query"

    Private Sub KeyboardShortcutsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyboardShortcutsToolStripMenuItem.Click
        ShowChild(frmKeyboardShortcuts)
    End Sub

    Private Sub ImportantLinksToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportantLinksToolStripMenuItem.Click
        ShowChild(frmImportantLinks)
    End Sub

    Private Sub AboutIXTAVELTraderWrokstationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutIXTAVELTraderWrokstationToolStripMenuItem.Click
        OpenMyMsgBox(AboutIXTAVELTraderWrokstationToolStripMenuItem.Text, "Trader Workstation (CLRM) ver. " & Init.VersionId & Init.BetaStr)
    End Sub

    ''' <summary>
    ''' The broadcast counters; Form1's Refresh reads them.
    ''' </summary>
    Private Sub BroadcastTestingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BroadcastTestingToolStripMenuItem.Click
        Form1.Show()
        Form1.BringToFront()
    End Sub

    ''' <summary>
    ''' Items for which the workstation holds no data, form or request: the message says so.
    ''' </summary>
    Private Sub NotAvailable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click, _
        OrderGenratorToolStripMenuItem.Click, InstitutionalTradesConfirmationPendingToolStripMenuItem.Click, _
        InstitutionalTradesConfirmationApprovedToolStripMenuItem.Click, InstitutionalTradesConfirmationRejectedToolStripMenuItem.Click, _
        PrepareToolStripMenuItem.Click, PrepareToolStripMenuItem1.Click, SubmitToolStripMenuItem.Click, SubmitToolStripMenuItem1.Click, _
        PrepareSubmitToolStripMenuItem.Click, PrepareSubmitToolStripMenuItem1.Click, PositionTransferEntryToolStripMenuItem.Click, _
        SubmittedPositionTransferEntriesToolStripMenuItem.Click, NewToolStripMenuItem.Click, SubToolStripMenuItem.Click, _
        OptExeToolStripMenuItem.Click, AssOptToolStripMenuItem.Click
        ' "&&" becomes "&", so an item whose text holds a literal ampersand shows it once in the
        ' title.
        OpenMyMsgBox(CType(sender, ToolStripMenuItem).Text.Replace("&&", "&"), "Not available in this workstation.")
    End Sub

    ''' <summary>
    ''' The book of ErrorRectFileName, which DL_ErrRect writes.
    ''' </summary>
    Private Sub SubmittedErrorRectificationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubmittedErrorRectificationToolStripMenuItem.Click
        ' This is the same book as MnuRepSubErrorRect opens. OpenBook brings back its open window
        ' rather than opening a second one.
        OpenBook(frmBook.eBook.ErrorRect)
    End Sub

#End Region

    ''' <summary>
    ''' Shows the central trading server's address for the server now selected, and keeps the
    ''' one confirmed there as that server's address, which GetCTSIP and the connection use.
    ''' </summary>
    Public Sub ConfirmCTSIP()
        Dim ConnIPFrm As New frmCTSConnIP
        ' The address shown is that of the server ServerType selects; the other server's address
        ' is left untouched.
        ConnIPFrm.CTSIPAddress = IIf(ServerType = eCurrEvnt.PRODUCTION_SERVER, IXTAVEL_Central_Trading_Server_IP, TNMCE_Central_Trading_Server_IP)
        ConnIPFrm.ShowDialog()
        ' Whatever CTSIPAddress holds when the dialog closes is kept, since the dialog's result is
        ' not checked.
        If ServerType = eCurrEvnt.PRODUCTION_SERVER Then
            IXTAVEL_Central_Trading_Server_IP = ConnIPFrm.CTSIPAddress
        Else
            TNMCE_Central_Trading_Server_IP = ConnIPFrm.CTSIPAddress
        End If
    End Sub

End Class
