Imports FarPoint.Win.Spread

Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for the positions of every client the trader may see: all groups (FF FF FF FF) for the
    ''' member's own trader, its own group for any other; a blank client type and client code.
    ''' </summary>
    Private Sub btnQuery_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuery.Click
        Dim SendArr(), TokenArr() As Byte

        ' GetSendArr gives the request with its header; the query fields are written from
        ' cSendArrOffset.
        SendArr = Utility.GetSendArr(PacketRequestId)
        If IIf(ServerType = eCurrEvnt.TEST_SERVER, TDef_Trade_Id, Def_Trade_Id) = IIf(ServerType = eCurrEvnt.TEST_SERVER, TDef_Trad_Mem_Id, Def_Trad_Mem_Id) Then
            TokenArr = New Byte() {255, 255, 255, 255}
        Else
            TokenArr = Utility.GetInt2ByteArr(GroupId)
        End If
        ' Request layout: a 4-byte group token at 0, a blank client type at 4, the member code
        ' from 5, and a client code from 12.
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 0, 4)
        SendArr(cSendArrOffset + 4) = Asc(" ")
        TokenArr = System.Text.Encoding.UTF8.GetBytes(MemberCd)
        ' As many bytes are copied as MemberCd has characters.
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 5, MemberCd.Length)
        ' Bytes 12 to 23 are zeroed after the member code is copied, so the client code stays
        ' blank even where a long member code ran into them.
        Array.Clear(SendArr, cSendArrOffset + 12, 12)

        ' The buttons stay disabled while QueryPositions pumps messages with DoEvents, so no
        ' second query, refresh tick or close can start inside the wait; RefreshTimer_Tick checks
        ' btnQuery.Enabled for this.
        btnQuery.Enabled = False
        btnQrySel.Enabled = False
        btnClose.Enabled = False
        QueryPositions(SendArr, PacketRequestId, PacketReplyId)
        btnQuery.Enabled = True
        btnQrySel.Enabled = True
        btnClose.Enabled = True
        ' The refresh timer starts only after the first query, and its ticks query again only when
        ' UpdateFlag is set.
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Sends a position query and fills the grid from its reply. Every reply packet restarts
    ''' Timer1; the 1605 end of the query or a quiet Timer1 interval ends the wait.
    ''' </summary>
    Private Sub QueryPositions(ByVal SendArr() As Byte, ByVal ReqId As Integer, ByVal ReplyId As Integer)
        Dim MainArr() As Byte

        ' CurrReq lets UMSRouteObj_UMSArrived spot the end notice for this reply id.
        CurrReq = ReplyId
        ' The wait loop treats Tag turning into an array as a reply packet arriving, so it starts
        ' as a Button; SocketRcvArr is emptied so that a length of 0 afterwards means nothing came
        ' back.
        Tag = New Button
        SocketRcvArr = New Byte() {}
        ' DispatchMsg returns the bytes sent; anything short of the whole request counts as a
        ' failed send.
        If NIML_MsgBridge.DispatchMsg(SendArr, ReqId, ReplyId, Me, False, True) <> SendArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
            Exit Sub
        End If
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Clientwise Position Query Sent, Waiting for Reply !")
        ExitFlag = False
        Timer1.Start()
        While Not ExitFlag
            ' Each packet puts Tag back to a Button and restarts Timer1, so the timeout is counted
            ' from the last packet, not from the send.
            If Tag.GetType.IsArray Then
                Tag = New Button
                Timer1.Stop()
                Timer1.Start()
            End If
            ' DoEvents keeps the form and the message events that set Tag and ExitFlag running on
            ' this thread while it waits.
            Application.DoEvents()
        End While
        Timer1.Stop()
        ' Removing the node after the wait stops later packets for this reply id from being routed
        ' here.
        NIML_MsgBridge.RemoveMsgNode(ReplyId)

        MainArr = SocketRcvArr
        ' An empty buffer, such as after a timeout with no packet, is shown as processed with the
        ' old rows left in place.
        If MainArr.Length = 0 Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Get Clientwise Position Query Processed!")
        ElseIf Utility.UpdateFBStatus(lblReplyImage, lblReplyText, MainArr) = eFBStatus.eFBStatus_Success Then
            FillGridData(MainArr)
            ConfMainGrid()
        End If
    End Sub

    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        Dim RecArr() As Byte = UMSRouteObj.Fetch
        ' Fetch is taken for every message, and with And both tests run; only a common master
        ' message whose 4-byte id at 24 equals CurrReq ends the wait.
        If UMSType = Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON And GetNumber(RecArr, 24, 4) = CurrReq Then ExitFlag = True
    End Sub

    ''' <summary>
    ''' A trade sets UpdateFlag; the positions are then asked for again.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        ' While a query runs (btnQuery disabled) or FillGridData is refilling, the tick does
        ' nothing and leaves UpdateFlag set, so a later tick does the query.
        If UpdateFlag And btnQuery.Enabled And Not GridFillFlag Then
            ' Clearing the flag before the query lets a trade that arrives during it set the flag
            ' again and cause one more refresh.
            UpdateFlag = False
            btnQuery.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' A spread is squared off leg by leg: the client's near and far month rows.
    ''' </summary>
    Private Sub tsmiCmsSFBestPrice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiCmsSFBestPrice.Click, tsmiCmsSFMaxQty.Click
        Dim SprRow As Integer = SpreadGrid.Sheets(0).ActiveRowIndex
        If SprRow = -1 Then Exit Sub
        For Row As Integer = 0 To MainGrid.Sheets(0).RowCount - 1
            With MainGrid.Sheets(0)
                ' Rows match by the client code and either leg's series id, compared as cell text,
                ' so a spread normally gives two calls, each sending its own order and waiting for
                ' its reply.
                If .Cells(Row, cMainGrid.ClientCode).Text = SpreadGrid.Sheets(0).Cells(SprRow, cSpreadGrid.ClientCode).Text And _
                   (.Cells(Row, cMainGrid.SeriesId).Text = SpreadGrid.Sheets(0).Cells(SprRow, cSpreadGrid.NrMthSeriesId).Text Or _
                    .Cells(Row, cMainGrid.SeriesId).Text = SpreadGrid.Sheets(0).Cells(SprRow, cSpreadGrid.FrMthSeriesId).Text) Then
                    ' Only the best-price item passes True; the other item prices each leg deep
                    ' enough to fill its whole quantity.
                    SquareOffOrder(Row, sender Is tsmiCmsSFBestPrice)
                End If
            End With
        Next
    End Sub

    Private Sub MnuMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMark.Click, MnuExpToxlswithHD.Click, ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, ExportToHTMLToolStripMenuItem.Click
        ExportGrid(sender, FormName, MainGrid, tmpTable)
    End Sub

    ''' <summary>
    ''' The spread grid's export items; its CSV, PDF and HTML items go as their main grid twins.
    ''' </summary>
    Private Sub ExportToMSExcelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToMSExcelToolStripMenuItem.Click, ExportToMSExcelWithHeadersToolStripMenuItem.Click, ExportToXmlToolStripMenuItem1.Click, ToolStripMenuItem3.Click, ToolStripMenuItem4.Click, ToolStripMenuItem5.Click
        If sender Is ToolStripMenuItem3 Then sender = ExportToCSVToolStripMenuItem
        If sender Is ToolStripMenuItem4 Then sender = ExportToPDFToolStripMenuItem
        If sender Is ToolStripMenuItem5 Then sender = ExportToHTMLToolStripMenuItem
        ' The spread grid is unbound, so its cell text is first copied into a table with columns
        ' Col0, Col1 and so on.
        tmpTableSpread = SheetTable(SpreadGrid)
        ExportGrid(sender, FormName, SpreadGrid, tmpTableSpread)
    End Sub

    ''' <summary>
    ''' Hands the grid's visible columns (heading and table column) and its table to frmExport.
    ''' </summary>
    Friend Shared Sub ExportGrid(ByVal sender As Object, ByVal FormName As String, ByVal Grid As FpSpread, ByVal Tbl As DataTable)
        Dim ColTbl As New DataTable
        ' Each export row is a ticked box, the grid heading and the table column name.
        ColTbl.Columns.Add(" ", GetType(Boolean))
        ColTbl.Columns.Add("ColName", GetType(String))
        ColTbl.Columns.Add("ColCode", GetType(String))
        With Grid.Sheets(0)
            ' Grid and table columns are paired by position, up to the smaller of the two counts,
            ' so neither is indexed past its end.
            For Col As Integer = 0 To Math.Min(.Columns.Count, Tbl.Columns.Count) - 1
                If .Columns(Col).Visible Then ColTbl.Rows.Add(True, HeaderText(Grid, Col), Tbl.Columns(Col).ColumnName)
            Next
        End With
        SetExportFlagTrue(sender, FormName, ColTbl, Tbl)
        ' The export dialog is modal, so this returns only once the export window is closed.
        frmExport.ShowDialog()
    End Sub

    Friend Shared Function HeaderText(ByVal Grid As FpSpread, ByVal Col As Integer) As String
        With Grid.Sheets(0).ColumnHeader
            ' A two-row header joins its rows with a space; for "Net" over "Qty" this gives "Net
            ' Qty", and for a blank top row just "Qty".
            If .RowCount > 1 Then Return Trim(.Cells.Get(0, Col).Text & " " & .Cells.Get(1, Col).Text)
            Return .Cells.Get(0, Col).Text
        End With
    End Function

    ''' <summary>
    ''' The text of an unbound grid's cells as a table, one column per grid column.
    ''' </summary>
    Friend Shared Function SheetTable(ByVal Grid As FpSpread) As DataTable
        Dim Tbl As New DataTable
        With Grid.Sheets(0)
            For Col As Integer = 0 To .Columns.Count - 1
                ' Every column is text, so SearchKey on such a table would always take the prefix
                ' path.
                Tbl.Columns.Add("Col" & Col, GetType(String))
            Next
            For Row As Integer = 0 To .RowCount - 1
                Dim tDataRow As DataRow = Tbl.NewRow
                For Col As Integer = 0 To .Columns.Count - 1
                    ' Text keeps the grid's displayed formatting, not the raw value.
                    tDataRow(Col) = .Cells(Row, Col).Text
                Next
                Tbl.Rows.Add(tDataRow)
            Next
        End With
        Return Tbl
    End Function

    Private Sub MainGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MainGrid.KeyDown
        If e.Control And e.KeyCode = Keys.F Then
            MainGrid.SearchWithDialog(MainGrid.ActiveSheetIndex, "", False, False, False, False, 0, 0)
        End If
    End Sub

    Private Sub MainGrid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MainGrid.KeyPress
        SearchKey(MainGrid, tmpTable, lblSearch, e.KeyChar)
    End Sub

    ''' <summary>
    ''' Typing looks up the active column of a grid bound to Tbl: text columns by prefix, others by
    ''' their text; a key that finds nothing is dropped from lblSearch.
    ''' </summary>
    Friend Shared Sub SearchKey(ByVal Grid As FpSpread, ByVal Tbl As DataTable, ByVal lblSearch As Label, ByVal KeyChar As Char)
        Dim RowIdx, ColIdx As Integer
        Dim FindRow() As DataRow
        Dim Col As Integer = Grid.Sheets(0).ActiveColumnIndex
        ' The active grid column index is used as the table column index, so grid and table
        ' columns must line up.
        Dim ColName As String = Tbl.Columns(Col).ColumnName
        Dim LastText As String = lblSearch.Text

        If KeyChar = ChrW(8) Then
            ' A backspace on empty search text does nothing.
            If lblSearch.Text.Length = 0 Then Exit Sub
            lblSearch.Text = Strings.Left(lblSearch.Text, lblSearch.Text.Length - 1)
        Else
            lblSearch.Text &= KeyChar
        End If

        RowIdx = -1
        If Tbl.Columns(ColName).DataType Is GetType(String) Then
            ' For "AB" with values "ABD" and "ABC", the ascending sort gives "ABC" first, and the
            ' grid row holding "ABC" becomes active.
            FindRow = Tbl.Select(ColName & " LIKE '" & EscapeLikeValue(lblSearch.Text) & "*' ", ColName & " Asc")
            If FindRow.Length > 0 Then Grid.Search(0, FindRow(0).Item(ColName), False, True, False, False, 0, Col, Grid.Sheets(0).RowCount, Col, RowIdx, ColIdx)
        Else
            Grid.Search(0, lblSearch.Text, False, False, False, True, 0, Col, Grid.Sheets(0).RowCount, Col, RowIdx, ColIdx)
        End If
        ' A key that finds no row restores the previous text; a backspace keeps its shorter text
        ' even without a match.
        If RowIdx <> -1 Then
            Grid.Sheets(0).ActiveRowIndex = RowIdx
        ElseIf KeyChar <> ChrW(8) Then
            lblSearch.Text = LastText
        End If
    End Sub

    Private Sub MainGrid_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles MainGrid.LeaveCell
        ' The search text is cleared only when the cursor moves to another column; moving within a
        ' column keeps it.
        If LastCol = e.NewColumn Then Exit Sub
        lblSearch.Text = ""
        LastCol = e.NewColumn
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.Text = IIf(LinkLabel1.Text = "Apply Filter", "Remove Filter", "Apply Filter")
        ' Auto-filter is allowed on every column while the link reads "Remove Filter", that is,
        ' after it has been applied.
        MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = (LinkLabel1.Text = "Remove Filter")
    End Sub

End Class
