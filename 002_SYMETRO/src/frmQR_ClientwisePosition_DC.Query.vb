Imports FarPoint.Win.Spread
Imports cMainGrid = SYMETRO.frmQR_ClientwisePosition.cMainGrid
Imports cSpreadGrid = SYMETRO.frmQR_ClientwisePosition.cSpreadGrid
Imports eRepDet = SYMETRO.frmQR_ClientwisePosition.eClientOpenPosReplyDet

''' <summary>
''' The delivery twin of frmQR_ClientwisePosition: the same grid of client positions, asked for
''' with 5061 (reply 5561, the layout of 3561) in the delivery contracts (SeriesDCArr, MWDCArr);
''' square-off opens the delivery order entry for the closing order.
''' </summary>
Partial Public Class frmQR_ClientwisePosition_DC
    Inherits System.Windows.Forms.Form

    Private Sub frmQR_ClientwisePosition_DC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Utility.setFormPosition(Me)
        SetColor()
        ' Registering here, before any query, lets UMSRouteObj_UMSArrived see the end-of-query
        ' message and release the wait loop in QueryPositions.
        UMSRouteObj.RegisterUMSType(eUMSMessages.QN_CM_QUERY_RES_CLIENT_WISE_POSITION)
        Init.MITAREN_MsgBridge.UMSRouteRegister.Add(Me.UMSRouteObj)

        ' One DataTable column is made per cMainGrid name, in enum order, so an index such as
        ' cMainGrid.SeriesId addresses the matching sheet column; TotCols is skipped because it is
        ' a count rather than a column.
        For Each ColName As String In [Enum].GetNames(GetType(cMainGrid))
            If ColName = "TotCols" Then Continue For
            ' Maturity is typed Date so it sorts by date. Names found by InStr in the
            ' space-separated list become String, and all others become Integer. For example,
            ' "NetQuantity" is not in the list, so its column is Integer and accepts TotBuy -
            ' TotSell.
            tmpTable.Columns.Add(ColName, IIf(ColName = "Maturity", GetType(Date), IIf(InStr("GroupId ClientCode Symbol ProductCode AssetCode CallPut StrikePrice", ColName) > 0, GetType(String), GetType(Integer))))
        Next
        MainGrid.Sheets(0).DataSource = tmpTable
        MainGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        ' The bound sheet starts sorted on column 0, the GroupId column.
        MainGrid.Sheets(0).AutoSortColumn(0)
        ' ConfMainGrid runs after binding and again after each fill and grouping change, so the
        ' headings and widths are reapplied to the bound columns.
        ConfMainGrid()
        ' LastCol records the current column so that MainGrid_LeaveCell clears the typed search
        ' text only when the column changes.
        LastCol = 0
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Press Query Button !")
    End Sub

    Public Function ConfMainGrid()
        ' The 16 headings, 16 widths and 16 letters of the type string pair up by position with
        ' the table columns. Adding or reordering a cMainGrid column means changing all three in
        ' step.
        Utility.ConfGridCols(MainGrid,
            {"Group Id", "Client Code", "Symbol", "Product Code", "Underlying Code", "Maturity", "Call/Put", "Strike Price", "Total Buy Quantity",
             "Today's Buy Quantity", "Total Sell Quantity", "Today's Sell Quantity", "Net Quantity", "Blocked Quantity", "SeriesId", "RemQty"},
            {100, 100, 100, 100, 90, 80, 50, 110, 120, 120, 120, 120, 120, 120, 50, 50},
            "HTTTTTTTQQQQQQHH")
    End Function

    Public Function SetColor() As Boolean
        Panel2.BackColor = clsCustColor.ActionHeaderBar_BackColor
        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        ' Every action button gets the same fore and back colours from clsCustColor.
        For Each Btn As Button In New Button() {BtnPrint, btnSquareOff, btnQrySel, btnQuery, btnClose}
            Btn.ForeColor = clsCustColor.ActionButton_ForeColor
            Btn.BackColor = clsCustColor.ActionButton_BackColor
        Next
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor
        clsCustColor.SetGridSkin(MainGrid)
        clsCustColor.SetGridSkin(SpreadGrid)
        Return True
    End Function

    Private Sub btnQuery_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuery.Click
        ' ServerType chooses the test or live pair of ids. When the trade id equals the trading
        ' member id, -1 asks for every group; otherwise only this user's GroupId is asked for.
        ' Both calls send a blank client type and an empty client code.
        If IIf(ServerType = eCurrEvnt.TEST_SERVER, TDef_Trade_Id, Def_Trade_Id) = IIf(ServerType = eCurrEvnt.TEST_SERVER, TDef_Trad_Mem_Id, Def_Trad_Mem_Id) Then
            QueryPositions(-1, " ", "")
        Else
            QueryPositions(GroupId, " ", "")
        End If
        ' RefreshTimer starts only after a manual query, so later ticks can re-run the query
        ' whenever UpdateFlag is set.
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' The position of the selected row's client only.
    ''' </summary>
    Private Sub btnQrySel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQrySel.Click
        Dim Row As Integer = MainGrid.Sheets(0).ActiveRowIndex
        If Row = -1 Then Exit Sub
        ' The GroupId cell is sent as the client type. FillGridData fills that column from the
        ' reply's ClientType byte, so the value goes back to the server unchanged.
        QueryPositions(-1, MainGrid.Sheets(0).Cells(Row, cMainGrid.GroupId).Text, MainGrid.Sheets(0).Cells(Row, cMainGrid.ClientCode).Text)
    End Sub

    ''' <summary>
    ''' Group (-1 for all) at +0, client type at +4, member at +5, client code NUL-padded at +12;
    ''' the wait ends on the 1605 end of the query or a quiet Timer1 interval.
    ''' </summary>
    Private Sub QueryPositions(ByVal QryGroupId As Integer, ByVal ClientType As String, ByVal ClientCode As String)
        Dim SendArr(), TokenArr(), MainArr() As Byte

        SendArr = Utility.GetSendArr(PacketRequestId)
        If QryGroupId = -1 Then
            ' Four 0xFF bytes are -1 as a two's-complement integer, the "all groups" value.
            TokenArr = New Byte() {255, 255, 255, 255}
        Else
            TokenArr = Utility.GetInt2ByteArr(QryGroupId)
        End If
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 0, 4)
        ' Appending a space guarantees at least one character for Asc, which reads only the first
        ' one. For example, "C" sends Asc("C ") = 67, and "" sends a space.
        SendArr(cSendArrOffset + 4) = Asc(ClientType & " ")
        TokenArr = System.Text.Encoding.UTF8.GetBytes(MemberCd)
        ' The member code is written from +5 and must end before the client code at +12.
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 5, MemberCd.Length)
        ' The code is trimmed, cut to 12 characters and NUL-padded to exactly 12, so the 12-byte
        ' copy below always has enough source bytes for single-byte characters.
        TokenArr = System.Text.Encoding.UTF8.GetBytes(Strings.Left(ClientCode.Trim, 12).PadRight(12, Chr(0)))
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 12, 12)

        ' The loop below pumps events with DoEvents, so these buttons stay disabled to stop a
        ' second query or a close during the wait. Every path re-enables them at the end.
        btnQuery.Enabled = False
        btnQrySel.Enabled = False
        btnClose.Enabled = False
        ' CurrReq holds the reply id that UMSRouteObj_UMSArrived compares against to end the wait.
        CurrReq = PacketReplyId
        ' Tag works as a flag: when an array is found in it, the loop treats that as fresh reply
        ' data, resets Tag to a Button and restarts Timer1.
        Tag = New Button
        ' SocketRcvArr starts empty, so no reply data shows up below as a length of 0.
        SocketRcvArr = New Byte() {}
        ' The send counts as successful only when DispatchMsg reports the whole packet length.
        If NIML_MsgBridge.DispatchMsg(SendArr, PacketRequestId, PacketReplyId, Me, False, True) = SendArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Clientwise Position Query Sent, Waiting for Reply !")
            ExitFlag = False
            ' Timer1 is an inactivity timeout. Restarting it on each arrival ends the wait one
            ' quiet interval after the last data, unless the end message sets ExitFlag first.
            Timer1.Start()
            While Not ExitFlag
                If Tag.GetType.IsArray Then
                    Tag = New Button
                    Timer1.Stop()
                    Timer1.Start()
                End If
                Application.DoEvents()
            End While
            Timer1.Stop()
            NIML_MsgBridge.RemoveMsgNode(PacketReplyId)
            MainArr = SocketRcvArr
            ' With no data, FillGridData is not called, so the rows from any earlier query stay in
            ' the grid.
            If MainArr.Length = 0 Then
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Get Clientwise Position Query Processed!")
            ElseIf Utility.UpdateFBStatus(lblReplyImage, lblReplyText, MainArr) = eFBStatus.eFBStatus_Success Then
                FillGridData(MainArr)
                ConfMainGrid()
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        btnQuery.Enabled = True
        btnQrySel.Enabled = True
        btnClose.Enabled = True
    End Sub

    ''' <summary>
    ''' Every reply packet carries its record count at 230 and 50-byte records from 232.
    ''' </summary>
    Public Function FillGridData(ByVal MainArr() As Byte)
        Dim PtrVal, SeriesId, SIdx, TotBuy, TotSell As Integer
        Dim tDataRow As DataRow

        ' GridFillFlag stops RefreshTimer_Tick from starting a query while rows are being rebuilt.
        GridFillFlag = True
        tmpTable.Rows.Clear()
        ' The packet count uses integer division, so a trailing partial packet is ignored. A
        ' buffer of 2.5 packet sizes reads packets 0 and 1 only.
        For Packet As Integer = 0 To MainArr.Length \ RepPacketSize_New - 1
            ' The count is read from each packet, so a packet may carry fewer records than it has
            ' room for.
            For RecNo As Integer = 0 To GetNumber(MainArr, Packet * RepPacketSize_New + frmQR_ClientwisePosition.eClientOpenPosReply.ClientOpenPosDetCount, 2) - 1
                ' Record n of packet p starts at p * RepPacketSize_New + n * eRepDet.TotalLen, and
                ' each eRepDet field offset is added to that start.
                PtrVal = Packet * RepPacketSize_New + RecNo * eRepDet.TotalLen
                SeriesId = GetNumber(MainArr, PtrVal + eRepDet.ContractId, 4)
                TotBuy = GetNumber(MainArr, PtrVal + eRepDet.TotBuyQty, 4)
                TotSell = GetNumber(MainArr, PtrVal + eRepDet.TotSellQty, 4)
                tDataRow = tmpTable.NewRow
                ' The GroupId column receives the one-character client type, not a numeric group.
                tDataRow("GroupId") = System.Text.Encoding.UTF8.GetString(MainArr, PtrVal + eRepDet.ClientType, 1).Trim
                tDataRow("ClientCode") = GetZTString(System.Text.Encoding.UTF8.GetString(MainArr, PtrVal + eRepDet.ClientCd, eRepDet.ClientCd_Len)).Trim
                tDataRow("TotBuyQuantity") = TotBuy
                tDataRow("BuyQuantity") = GetNumber(MainArr, PtrVal + eRepDet.BuyQty, 4)
                tDataRow("TotSellQuantity") = TotSell
                tDataRow("SellQuantity") = GetNumber(MainArr, PtrVal + eRepDet.SellQty, 4)
                ' Buying 500 and selling 200 gives NetQuantity 300; buying 200 and selling 500
                ' gives -300. RemQty is 300 in both cases.
                tDataRow("NetQuantity") = TotBuy - TotSell
                tDataRow("BlockedQty") = GetNumber(MainArr, PtrVal + eRepDet.BlockedQty, 4)
                tDataRow("SeriesId") = SeriesId
                tDataRow("RemQty") = Math.Abs(TotBuy - TotSell)
                ' If SeriesId is missing from SeriesDCArr, the row is still added, with its
                ' descriptive columns left empty.
                SIdx = FindSeriesDCArrIndex(SeriesId)
                If SIdx <> -1 Then
                    tDataRow("Symbol") = SeriesDCArr(SIdx).SeriesCode
                    tDataRow("ProductCode") = SeriesDCArr(SIdx).ProdCode
                    tDataRow("AssetCode") = GetAssetCode(SeriesDCArr(SIdx).ProdId)
                    If IsDate(SeriesDCArr(SIdx).SeriesExpDate) Then tDataRow("Maturity") = CDate(SeriesDCArr(SIdx).SeriesExpDate)
                    tDataRow("CallPut") = SeriesDCArr(SIdx).Call_Put
                    ' A zero strike shows blank; any other strike gets two decimals, so 1250 shows
                    ' "1250.00".
                    tDataRow("StrikePrice") = IIf(SeriesDCArr(SIdx).StrikePrice = 0, "", Format(SeriesDCArr(SIdx).StrikePrice, "0.00"))
                End If
                tmpTable.Rows.Add(tDataRow)
            Next
        Next
        GridFillFlag = False
    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' A full quiet Timer1 interval with no new data ends the wait in QueryPositions.
        ExitFlag = True
    End Sub

    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        Dim RecArr() As Byte = UMSRouteObj.Fetch
        ' Only a common master message whose four bytes at offset 24 equal CurrReq ends the
        ' current wait.
        If UMSType = Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON And GetNumber(RecArr, 24, 4) = CurrReq Then ExitFlag = True
    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        ' btnQuery is enabled only outside a query, so a refresh fires only when flagged, idle and
        ' not filling.
        If UpdateFlag And btnQuery.Enabled And Not GridFillFlag Then
            UpdateFlag = False
            btnQuery.PerformClick()
        End If
    End Sub

    Private Sub SquareOffOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SquareOffOrderToolStripMenuItem.Click, btnSquareOff.Click, SquareOffMaxQuantityToolStripMenuItem.Click
        If MainGrid.Sheets(0).ActiveRowIndex = -1 Then Exit Sub
        ' The square-off button and menu item pass True, for best price only; the max-quantity
        ' item passes False, to walk the depth.
        SquareOffOrder(MainGrid.Sheets(0).ActiveRowIndex, sender IsNot SquareOffMaxQuantityToolStripMenuItem)
    End Sub

    ''' <summary>
    ''' Opens the delivery order entry for the other side of the row's net quantity: at the best
    ''' opposite price, or at the depth price that fills the whole quantity.
    ''' </summary>
    Public Function SquareOffOrder(ByVal RowIdx As Integer, ByVal BestPriceFlag As Boolean) As Boolean
        Dim SeriesId, NetQty, MWIdx, CumQty As Integer
        Dim Price As Decimal
        Dim tmpOrder As New frmOrderDC

        ' Appending "" makes an empty cell give Val("") = 0 instead of failing.
        SeriesId = Val(MainGrid.Sheets(0).Cells(RowIdx, cMainGrid.SeriesId).Value & "")
        NetQty = Val(MainGrid.Sheets(0).Cells(RowIdx, cMainGrid.NetQuantity).Value & "")
        MWIdx = GetMWDCArrIdx(SeriesId)
        ' Both the market-watch entry and the series entry are needed; without either, no order
        ' window opens and False is returned.
        If MWIdx = -1 Or FindSeriesDCArrIndex(SeriesId) = -1 Then Return False
        ' Best price reads level 0 only; otherwise up to five levels are read, stopping once the
        ' cumulative quantity covers the whole position. For example, a long 300 with bids of 100,
        ' 150 and 200 accumulates 100, 250, then 450, and stops at level 2 with that level's
        ' price.
        For Level As Integer = 0 To IIf(BestPriceFlag, 0, 4)
            With MWDCArr(MWIdx).BBOArr(Level)
                ' A long position uses the buy side and a short one the sell side. A zero price
                ' leaves the last real price in place, so Price stays 0 only if every level read
                ' is empty.
                If IIf(NetQty > 0, .BuyPrice, .SellPrice) <> 0 Then Price = IIf(NetQty > 0, .BuyPrice, .SellPrice)
                CumQty += IIf(NetQty > 0, .BuyQty, .SellQty)
            End With
            If CumQty >= Math.Abs(NetQty) Then Exit For
        Next

        ' A positive net opens a sell; a negative or zero net opens a buy.
        tmpOrder.FormType = IIf(NetQty > 0, "S"c, "B"c)
        tmpOrder.FillSeriesId = SeriesId
        tmpOrder.StartPosition = FormStartPosition.CenterScreen
        tmpOrder.Show()
        tmpOrder.cmbClientType.Text = MainGrid.Sheets(0).Cells(RowIdx, cMainGrid.GroupId).Text
        tmpOrder.ipClientCode.Text = MainGrid.Sheets(0).Cells(RowIdx, cMainGrid.ClientCode).Text
        tmpOrder.ipOrdQty.Value = Math.Abs(NetQty)
        ' Depth prices are in raw units, so a raw 4990 with PriceDenom 100 fills 49.90.
        tmpOrder.ipOrdPrice.Value = Price / SeriesDCArr(FindSeriesDCArrIndex(SeriesId)).PriceDenom
        Return True
    End Function

    ''' <summary>
    ''' A spread is squared off leg by leg: the client's near and far month rows.
    ''' </summary>
    Private Sub tsmiCmsSFBestPrice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiCmsSFBestPrice.Click, tsmiCmsSFMaxQty.Click
        Dim SprRow As Integer = SpreadGrid.Sheets(0).ActiveRowIndex
        If SprRow = -1 Then Exit Sub
        ' Every main row is checked, so a client holding both legs gets one order window per
        ' matching row. Rows match by client code text and either leg's series id.
        For Row As Integer = 0 To MainGrid.Sheets(0).RowCount - 1
            With MainGrid.Sheets(0)
                If .Cells(Row, cMainGrid.ClientCode).Text = SpreadGrid.Sheets(0).Cells(SprRow, cSpreadGrid.ClientCode).Text And _
                   (.Cells(Row, cMainGrid.SeriesId).Text = SpreadGrid.Sheets(0).Cells(SprRow, cSpreadGrid.NrMthSeriesId).Text Or _
                    .Cells(Row, cMainGrid.SeriesId).Text = SpreadGrid.Sheets(0).Cells(SprRow, cSpreadGrid.FrMthSeriesId).Text) Then
                    SquareOffOrder(Row, sender Is tsmiCmsSFBestPrice)
                End If
            End With
        Next
    End Sub

    Private Sub SpreadGrid_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SpreadGrid.ButtonClicked

    End Sub

    Private Sub llGrouping_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llGrouping.LinkClicked
        Utility.SetGrouping(llGrouping, MainGrid, lblGroupingPolicy, cbGroupingPolicy)
        ' Headings and widths are reapplied after the grouping change.
        ConfMainGrid()
    End Sub

    Private Sub cbGroupingPolicy_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGroupingPolicy.SelectedIndexChanged
        Utility.ApplyGroupingPolicy(MainGrid, cbGroupingPolicy)
    End Sub

    Private Sub MnuMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMark.Click, MnuExpToxlswithHD.Click, ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, ExportToHTMLToolStripMenuItem.Click
        ' Main-grid exports take their data from tmpTable, the sheet's bound table.
        frmQR_ClientwisePosition.ExportGrid(sender, FormName, MainGrid, tmpTable)
    End Sub

    Private Sub ExportToMSExcelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToMSExcelToolStripMenuItem.Click, ExportToMSExcelWithHeadersToolStripMenuItem.Click, ExportToXmlToolStripMenuItem1.Click, ToolStripMenuItem3.Click, ToolStripMenuItem4.Click, ToolStripMenuItem5.Click
        ' The duplicate spread-grid items are mapped to the main-grid items, so ExportGrid
        ' receives a sender it compares against.
        If sender Is ToolStripMenuItem3 Then sender = ExportToCSVToolStripMenuItem
        If sender Is ToolStripMenuItem4 Then sender = ExportToPDFToolStripMenuItem
        If sender Is ToolStripMenuItem5 Then sender = ExportToHTMLToolStripMenuItem
        ' The spread grid has no bound table, so one is built from the sheet on every export.
        tmpTableSpread = frmQR_ClientwisePosition.SheetTable(SpreadGrid)
        frmQR_ClientwisePosition.ExportGrid(sender, FormName, SpreadGrid, tmpTableSpread)
    End Sub

    Private Sub MainGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MainGrid.KeyDown
        If e.Control And e.KeyCode = Keys.F Then
            ' Ctrl+F opens the grid's own search dialog on the active sheet.
            MainGrid.SearchWithDialog(MainGrid.ActiveSheetIndex, "", False, False, False, False, 0, 0)
        End If
    End Sub

    Private Sub MainGrid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MainGrid.KeyPress
        ' Each typed character is passed to SearchKey, which keeps the typed text in lblSearch.
        frmQR_ClientwisePosition.SearchKey(MainGrid, tmpTable, lblSearch, e.KeyChar)
    End Sub

    Private Sub MainGrid_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles MainGrid.LeaveCell
        ' Staying in the same column keeps the accumulated search text.
        If LastCol = e.NewColumn Then Exit Sub
        lblSearch.Text = ""
        LastCol = e.NewColumn
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.Text = IIf(LinkLabel1.Text = "Apply Filter", "Remove Filter", "Apply Filter")
        ' Auto-filter is switched on for every column exactly when the label now reads "Remove
        ' Filter".
        MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = (LinkLabel1.Text = "Remove Filter")
    End Sub

End Class
