Imports FarPoint.Win.Spread

Partial Public Class frmMarketwatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The exchange's own layout, which frmMWDel never offers and which no menu of a window changes.
    ''' </summary>
    Friend Const ExchDefName As String = "IIBX Default"

    ''' <summary>
    ''' Runs on the broadcast thread: a market picture (1707, not of a delivery contract) or closing
    ''' prices (1704) go into MWArr first, then the message to PostBCastFetchArr, where
    ''' BCastFetchTimer_Tick puts the new figures into the grid.
    ''' </summary>
    Private Sub BCastRouteObj_UMSArrived(ByVal UMSType As Integer) Handles BCastRouteObj.UMSArrived
        Dim ByteArr As Byte() = BCastRouteObj.Fetch()
        If ByteArr Is Nothing Then Exit Sub
        If UMSType = 1707 AndAlso ByteArr.Length > 240 AndAlso ByteArr(240) <> Asc("D") Then
            Dim Idx As Integer = GetMWArrIdx(GetNumberLE(ByteArr, 16, 4))
            If Idx <> -1 Then UpdtMWRec(MWArr(Idx), ByteArr) : Start.Var2 += 1
        ElseIf UMSType = 1704 Then
            UpdtClosePrice(MWArr, ByteArr)
        End If
        PostBCastFetchArr.CQ_Append(ByteArr, ByteArr.Length)
    End Sub

    ''' <summary>
    ''' Puts a market picture broadcast (1707) into a market watch record. The picture is laid out
    ''' as frmDownload.eMktPicQryReply from ContractId on, with the contract id at byte 16 and
    ''' every number little-endian; the download's UpdateMktBBO reads the same fields.
    ''' </summary>
    Friend Shared Sub UpdtMWRec(ByRef R As Init.tMW, ByVal A() As Byte)
        Const B As Integer = 16 - frmDownload.eMktPicQryReply.ContractId
        R.LastTradePrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.LTP, 4)
        R.LastTradeQty = GetNumberLE(A, B + frmDownload.eMktPicQryReply.LTQ, 4)
        R.HighPrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.DayHighPrice, 4)
        R.LowPrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.DayLowPrice, 4)
        R.OpenPrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.OpenPrice, 4)
        R.SeriesOpenPrice = R.OpenPrice
        R.ClosePrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.ClosePrice, 4)
        R.NoOfTrades = GetNumberLE(A, B + frmDownload.eMktPicQryReply.NoOfTrades, 4)
        R.TotVol = GetNumberLE(A, B + frmDownload.eMktPicQryReply.TotalVol, 4)
        R.TotValue = BitConverter.ToInt64(A, B + frmDownload.eMktPicQryReply.TotalVal)
        R.BuyInd = IIf(A(B + frmDownload.eMktPicQryReply.MultipleOrd_B) = Asc("Y"), "#", "")
        R.SellInd = IIf(A(B + frmDownload.eMktPicQryReply.MultipleOrd_S) = Asc("Y"), "#", "")
        R.PrevOpenInt = GetNumberLE(A, B + frmDownload.eMktPicQryReply.PrevOpenInt, 4)
        R.OpenInt = GetNumberLE(A, B + frmDownload.eMktPicQryReply.OpenInt, 4)
        R.NoBBO = GetNumberLE(A, B + frmDownload.eMktPicQryReply.NoOfBBO, 4)
        R.BuyDepth = GetNumberLE(A, B + frmDownload.eMktPicQryReply.BuyDepth, 4)
        R.BuyAvgPrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.BuyAvgPrice, 4)
        R.SellDepth = GetNumberLE(A, B + frmDownload.eMktPicQryReply.SellDepth, 4)
        R.SellAvgPrice = GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.SellAvgPrice, 4)
        If R.NoOfTrades > 0 Then R.LastTrdTime = Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(A, B + frmDownload.eMktPicQryReply.LTDtTime, 8), False), 12, 8)

        Dim BuyParts As Integer = GetNumberLE(A, B + frmDownload.eMktPicQryReply.NoOfBBO_B, 4)
        Dim SellParts As Integer = GetNumberLE(A, B + frmDownload.eMktPicQryReply.NoOfBBO_S, 4)
        R.BuyPrice = IIf(BuyParts > 0, GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.BuyPrice, 4), 0)
        R.BuyQty = IIf(BuyParts > 0, GetNumberLE(A, B + frmDownload.eMktPicQryReply.BuyQty, 4), 0)
        R.SellPrice = IIf(SellParts > 0, GetNumberBothLE(A, B + frmDownload.eMktPicQryReply.SellPrice, 4), 0)
        R.SellQty = IIf(SellParts > 0, GetNumberLE(A, B + frmDownload.eMktPicQryReply.SellQty, 4), 0)
        If R.BBOArr Is Nothing Then ReDim R.BBOArr(4)
        For i As Integer = 0 To 4
            Dim P As Integer = B + frmDownload.eMktPicQryReply.BBODetStart + i * frmDownload.eMktPicQryReply.BBODetRowLen
            R.BBOArr(i).BuyPrice = IIf(i < BuyParts, GetNumberBothLE(A, P + frmDownload.eMktPicQryReply.BBOBuyPrice, 4), 0)
            R.BBOArr(i).BuyQty = IIf(i < BuyParts, GetNumberLE(A, P + frmDownload.eMktPicQryReply.BBOBuyQty, 4), 0)
            R.BBOArr(i).SellPrice = IIf(i < SellParts, GetNumberBothLE(A, P + frmDownload.eMktPicQryReply.BBOSellPrice, 4), 0)
            R.BBOArr(i).SellQty = IIf(i < SellParts, GetNumberLE(A, P + frmDownload.eMktPicQryReply.BBOSellQty, 4), 0)
        Next
    End Sub

    ''' <summary>
    ''' Closing prices (1704): the count at byte 12, then 12 bytes a contract from byte 16, its id
    ''' and its closing price first, as BCastFetchTimer_Tick reads them.
    ''' </summary>
    Friend Shared Sub UpdtClosePrice(ByVal Arr() As Init.tMW, ByVal A() As Byte)
        For i As Integer = 0 To GetNumberLE(A, 12, 4) - 1
            If 16 + i * 12 + 8 > A.Length Then Exit For
            Dim Idx As Integer = -1
            Dim Id As Integer = GetNumberLE(A, 16 + i * 12, 4)
            For j As Integer = 0 To Arr.Length - 1
                If Arr(j).SeriesId = Id Then Idx = j : Exit For
            Next
            If Idx <> -1 Then Arr(Idx).ClosePrice = GetNumberBothLE(A, 16 + i * 12 + 4, 4)
        Next
    End Sub

    ''' <summary>
    ''' Type-ahead search in one column of a grid: the typed text grows by the key (Backspace takes
    ''' the last character off) and the first row whose cell starts with it becomes active. Text
    ''' that finds nothing is not kept. Returns the text to show.
    ''' </summary>
    Friend Shared Function GridSearch(ByVal Grid As FpSpread, ByVal Col As Integer, ByVal Text As String, ByVal KeyChar As Char) As String
        Dim NewText As String
        If KeyChar = ChrW(8) Then
            If Text.Length = 0 Then Return Text
            NewText = Strings.Left(Text, Text.Length - 1)
        ElseIf Char.IsControl(KeyChar) Then
            Return Text
        Else
            NewText = Text & KeyChar
        End If
        If NewText = "" Or Col < 0 Then Return NewText
        Dim xx, yy As Integer
        Grid.Search(0, NewText & "*", False, True, False, True, 0, Col, Grid.Sheets(0).RowCount - 1, Col, xx, yy)
        If xx = -1 Then Return IIf(KeyChar = ChrW(8), NewText, Text)
        Grid.Sheets(0).ActiveRowIndex = xx
        Grid.ShowRow(0, xx, VerticalPosition.Nearest)
        Return NewText
    End Function

    ''' <summary>
    ''' The six export items: the visible columns of the grid, in its order, and its visible rows go
    ''' to frmExport, which writes the kind of file that the item names.
    ''' </summary>
    Private Sub MnuMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMark.Click, MnuExpToxlswithHD.Click, ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, ExportToHTMLToolStripMenuItem.Click
        SetExportFlagTrue(sender, FormName, ExportCols(MainGrid), ExportRows(MainGrid, tmpTable, MyMWColArr(cMainGrid.ContractId).ColCurrIdx))
        frmExport.ShowDialog()
    End Sub

    ''' <summary>
    ''' The export column list: tick, shown name and table column (the grid column's Tag).
    ''' </summary>
    Friend Shared Function ExportCols(ByVal Grid As FpSpread) As DataTable
        Dim ColTbl As New DataTable
        ColTbl.Columns.Add(" ", GetType(Boolean))
        ColTbl.Columns.Add("ColName", GetType(String))
        ColTbl.Columns.Add("ColCode", GetType(String))
        With Grid.Sheets(0)
            For c As Integer = 0 To .ColumnCount - 1
                If .Columns(c).Visible Then ColTbl.Rows.Add(True, .ColumnHeader.Cells(0, c).Text, .Columns(c).Tag)
            Next
        End With
        Return ColTbl
    End Function

    ''' <summary>
    ''' The rows of the table that the grid shows, in the grid's order, found by contract id.
    ''' </summary>
    Friend Shared Function ExportRows(ByVal Grid As FpSpread, ByVal Tbl As DataTable, ByVal IdCol As Integer) As DataTable
        Dim ExpTbl As DataTable = Tbl.Clone
        With Grid.Sheets(0)
            For r As Integer = 0 To .RowCount - 1
                If Not .Rows(r).Visible Then Continue For
                For Each dRow As DataRow In Tbl.Select("ContractId=" & Val(.Cells(r, IdCol).Value & ""))
                    ExpTbl.ImportRow(dRow)
                Next
            Next
        End With
        Return ExpTbl
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The link text tells whether the column filters are on.
        If LinkLabel1.Text = "Apply Filter" Then
            LinkLabel1.Text = "Remove Filter"
            MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = True
        Else
            LinkLabel1.Text = "Apply Filter"
            MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = False
        End If
    End Sub

    Private Sub MainGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MainGrid.KeyDown
        ' Ctrl+F asks for a text to find; Delete hides the active row (the contract stays in the
        ' table and comes back with the layout).
        If e.Control And e.KeyCode = Keys.F Then
            MainGrid.SearchWithDialog(MainGrid.ActiveSheetIndex, "", False, False, False, False, 0, 0)
        ElseIf e.KeyCode = Keys.Delete And MainGrid.ActiveSheet.ActiveRowIndex >= 0 Then
            MainGrid.ActiveSheet.ActiveRow.Visible = False
        End If
    End Sub

    Private Sub MainGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainGrid.KeyPress
        lblSearch.Text = GridSearch(MainGrid, MainGrid.Sheets(0).ActiveColumnIndex, lblSearch.Text, e.KeyChar)
    End Sub

    Private Sub MainGrid_LeaveCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles MainGrid.LeaveCell
        ' The contract of the new row is the one Market Watch Query takes. The typed text belongs
        ' to one column, so it is cleared when the active column changes.
        If e.NewRow >= 0 Then SelectedSeriesId = Val(MainGrid.Sheets(0).Cells(e.NewRow, MyMWColArr(cMainGrid.ContractId).ColCurrIdx).Value & "")
        If LastCol = e.NewColumn Then Exit Sub
        lblSearch.Text = ""
        LastCol = e.NewColumn
    End Sub

    ''' <summary>
    ''' Save Configuration: the grid's column widths, zoom and frozen columns go into the layout.
    ''' </summary>
    Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSettingsToolStripMenuItem.Click
        If MarketWatchName = ExchDefName Then
            MsgBox(NMCEDfltMsg, MsgBoxStyle.Exclamation, FormName)
            Exit Sub
        End If
        Dim mws As New MarketWatchSettings
        Dim MWRec As MWClass = mws.GetElementByName(MarketWatchName)
        If MWRec Is Nothing Then Exit Sub
        For c As Integer = 0 To MyMWColArr.Length - 1
            Dim a() As String = Split(ColorArr(c), ",")
            a(a.Length - 2) = MainGrid.Sheets(0).Columns(MyMWColArr(c).ColCurrIdx).Width
            ColorArr(c) = Join(a, ",")
            MWRec.SetVal(MyMWColArr(c).ColName, ColorArr(c))
        Next
        MWRec.ZOOMLEVEL = udZoomFactor.Value
        MWRec.FROZENCOLS = cmbFrozenColumns.SelectedIndex
        mws.SetElement(MWRec)
    End Sub

    ''' <summary>
    ''' Set as Default: this layout becomes the one F4 opens; unticking it gives that back to the
    ''' exchange's layout.
    ''' </summary>
    Private Sub SetAsDefToolStripMnuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAsDefToolStripMnuItem.Click
        Start.SetDefMW(IIf(SetAsDefToolStripMnuItem.Checked, ExchDefName, MarketWatchName))
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        OpenConfig(0, False)
    End Sub

    Private Sub mnuSeriesSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSeriesSel.Click
        OpenConfig(1, False)
    End Sub

    Private Sub mnuColorSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColorSel.Click
        OpenConfig(2, False)
    End Sub

    Private Sub mnuColumnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnSel.Click
        OpenConfig(3, False)
    End Sub

    ''' <summary>
    ''' Save Configuration As: the same layout under a new name.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        OpenConfig(0, True)
    End Sub

    ''' <summary>
    ''' frmWMConfig on this window's layout, at the given tab; a saved layout opens anew.
    ''' </summary>
    Private Sub OpenConfig(ByVal TabIdx As Integer, ByVal SaveAs As Boolean)
        If MarketWatchName = ExchDefName And Not SaveAs Then
            MsgBox(NMCEDfltMsg, MsgBoxStyle.Exclamation, FormName)
            Exit Sub
        End If
        Dim Cfg As New frmWMConfig
        Cfg.tmpfrmMW = Me
        Cfg.SaveAS = SaveAs
        Cfg.SetDef = SetAsDefToolStripMnuItem.Checked And Not SaveAs
        Cfg.Bline = BlankLineFlag
        Cfg.TouchActSr = TouchLineActFlag
        Cfg.TabControl1.SelectedIndex = TabIdx
        If Cfg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If Not SaveAs Then Me.Close()
        Start.OpenMarketWatch(Cfg.txtMWName.Text, False)
    End Sub

    Private Sub cmbFrozenColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFrozenColumns.SelectedIndexChanged
        ' The item's index is the number of frozen columns ("Unfreeze" 0 to "Four" 4).
        MainGrid.ActiveSheet.FrozenColumnCount = cmbFrozenColumns.SelectedIndex
        MainGrid.ActiveSheet.OperationMode = IIf(cmbFrozenColumns.SelectedIndex = 0, OperationMode.SingleSelect, OperationMode.RowMode)
    End Sub

    Private Sub mnuUnfreezeCols_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUnfreezeCols.Click
        MainGrid.ActiveSheet.FrozenColumnCount = 0
        MainGrid.ActiveSheet.OperationMode = OperationMode.SingleSelect
    End Sub

    Private Sub udZoomFactor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udZoomFactor.ValueChanged
        MainGrid.ZoomFactor = udZoomFactor.Value
    End Sub

    Private Sub lblZoom_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblZoom.LinkClicked
        udZoomFactor.Value = 1
    End Sub

End Class
