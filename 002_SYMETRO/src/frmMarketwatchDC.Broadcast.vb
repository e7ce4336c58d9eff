Imports FarPoint.Win.Spread

Partial Public Class frmMarketwatchDC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the broadcast thread: a market picture of a delivery contract (1707, "D" at byte
    ''' 240) or closing prices (1704) go into MWDCArr first, then the message to PostBCastFetchArr,
    ''' where BCastFetchTimer_Tick puts the new figures into the grid.
    ''' </summary>
    Private Sub BCastRouteObj_UMSArrived(ByVal UMSType As Integer) Handles BCastRouteObj.UMSArrived
        Dim ByteArr As Byte() = BCastRouteObj.Fetch()
        If ByteArr Is Nothing Then Exit Sub
        If UMSType = 1707 AndAlso ByteArr.Length > 240 AndAlso ByteArr(240) = Asc("D") Then
            Dim Idx As Integer = GetMWDCArrIdx(GetNumberLE(ByteArr, 16, 4))
            If Idx <> -1 Then frmMarketwatch.UpdtMWRec(MWDCArr(Idx), ByteArr)
        ElseIf UMSType = 1704 Then
            frmMarketwatch.UpdtClosePrice(MWDCArr, ByteArr)
        End If
        PostBCastFetchArr.CQ_Append(ByteArr, ByteArr.Length)
    End Sub

    ''' <summary>
    ''' The six export items: the visible columns of the grid, in its order, and its visible rows go
    ''' to frmExport, which writes the kind of file that the item names.
    ''' </summary>
    Private Sub MnuMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMark.Click, MnuExpToxlswithHD.Click, ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, ExportToHTMLToolStripMenuItem.Click
        SetExportFlagTrue(sender, FormName, frmMarketwatch.ExportCols(MainGrid), frmMarketwatch.ExportRows(MainGrid, tmpTable, MyMWDCColArr(cMainGrid.ContractId).ColCurrIdx))
        frmExport.ShowDialog()
    End Sub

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
        lblSearch.Text = frmMarketwatch.GridSearch(MainGrid, MainGrid.Sheets(0).ActiveColumnIndex, lblSearch.Text, e.KeyChar)
    End Sub

    Private Sub MainGrid_LeaveCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles MainGrid.LeaveCell
        ' The contract of the new row is the one Market Watch Query takes. The typed text belongs
        ' to one column, so it is cleared when the active column changes.
        If e.NewRow >= 0 Then SelectedSeriesId = Val(MainGrid.Sheets(0).Cells(e.NewRow, MyMWDCColArr(cMainGrid.ContractId).ColCurrIdx).Value & "")
        If LastCol = e.NewColumn Then Exit Sub
        lblSearch.Text = ""
        LastCol = e.NewColumn
    End Sub

    ''' <summary>
    ''' Save Configuration: the grid's column widths, zoom and frozen columns go into the layout.
    ''' </summary>
    Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSettingsToolStripMenuItem.Click
        If MarketWatchName = frmMarketwatch.ExchDefName Then
            MsgBox(NMCEDfltMsg, MsgBoxStyle.Exclamation, FormName)
            Exit Sub
        End If
        Dim mws As New MarketWatchDCSettings
        Dim MWRec As MWDCClass = mws.GetElementByName(MarketWatchName)
        If MWRec Is Nothing Then Exit Sub
        For c As Integer = 0 To MyMWDCColArr.Length - 1
            Dim a() As String = Split(DCColorArr(c), ",")
            a(a.Length - 2) = MainGrid.Sheets(0).Columns(MyMWDCColArr(c).ColCurrIdx).Width
            DCColorArr(c) = Join(a, ",")
            MWRec.SetVal(MyMWDCColArr(c).ColName, DCColorArr(c))
        Next
        MWRec.ZOOMLEVEL = udZoomFactor.Value
        MWRec.FROZENCOLS = cmbFrozenColumns.SelectedIndex
        mws.SetElement(MWRec)
    End Sub

    ''' <summary>
    ''' Set as Default: this layout becomes the default delivery market watch; unticking it leaves
    ''' none.
    ''' </summary>
    Private Sub SetAsDefToolStripMnuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAsDefToolStripMnuItem.Click
        Start.SetDefMWDC(IIf(SetAsDefToolStripMnuItem.Checked, "", MarketWatchName))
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
    ''' frmWMDCConfig on this window's layout, at the given tab; a saved layout opens anew.
    ''' </summary>
    Private Sub OpenConfig(ByVal TabIdx As Integer, ByVal SaveAs As Boolean)
        If MarketWatchName = frmMarketwatch.ExchDefName And Not SaveAs Then
            MsgBox(NMCEDfltMsg, MsgBoxStyle.Exclamation, FormName)
            Exit Sub
        End If
        Dim Cfg As New frmWMDCConfig
        Cfg.tmpfrmMW = Me
        Cfg.SaveAS = SaveAs
        Cfg.SetDef = SetAsDefToolStripMnuItem.Checked And Not SaveAs
        Cfg.Bline = BlankLineFlag
        Cfg.TouchActSr = TouchLineActFlag
        Cfg.TabControl1.SelectedIndex = TabIdx
        If Cfg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If Not SaveAs Then Me.Close()
        Start.OpenMarketWatch(Cfg.txtMWName.Text, True)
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
