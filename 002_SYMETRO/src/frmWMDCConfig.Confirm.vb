Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmWMDCConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The General tab and the Column tab from the layout being edited (tmpfrmMW), or the defaults
    ''' for a new one; Save As starts with no name.
    ''' </summary>
    Private Sub frmWMDCConfig_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim MWRec As MWDCClass = EditedMW()
        If MWRec IsNot Nothing Then
            If Not SaveAS Then txtMWName.Text = MWRec.Name
            frmWMConfig.SetUpDown(udZoomFactor, MWRec.ZOOMLEVEL)
            frmWMConfig.SetUpDown(udFrozenCl, MWRec.FROZENCOLS)
        End If
        If MWDCColArr(0).ColName Is Nothing Then MakeMWDCColArr()
        frmWMConfig.FillColGrid(ExpGrid, MWDCColArr, If(MWRec Is Nothing, "", MWRec.SEL_COLUMNS))
        ConfExpGrid()
        frmWMConfig.SetColorGridTypes(ColorGrid)
        TabControl1_SelectedIndexChanged(TabControl1, e)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        lblExpDet.Text = frmWMConfig.TabText(TabControl1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' A new name must not be empty nor the name of another saved layout.
    ''' </summary>
    Private Function NameError() As String
        Dim NewName As String = Trim(txtMWName.Text)
        If NewName = "" Then Return "Enter the name of the Market Watch"
        If (New MarketWatchDCSettings).GetElementByName(NewName) IsNot Nothing And (tmpfrmMW Is Nothing OrElse SaveAS OrElse tmpfrmMW.MarketWatchName <> NewName) Then Return "Market Watch " & NewName & " exists already"
        Return ""
    End Function

    ''' <summary>
    ''' Mono checks the name on the way to Cancel and on its Close (Escape too): Cancel closes whatever it holds.
    ''' </summary>
    Private Sub txtMWName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMWName.Validating
        If NameError() <> "" And ActiveControl IsNot btnCancel And DialogResult <> DialogResult.Cancel Then
            MsgBox(NameError(), MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Save: writes the layout to MWDCConfig.xml in the form that frmMarketwatchDC_Load and
    ''' ConfColorGrid read and lists it in the delivery drop-down; the caller opens it (again).
    ''' </summary>
    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        If NameError() <> "" Then
            MsgBox(NameError(), MsgBoxStyle.Exclamation, Me.Text)
            TabControl1.SelectedIndex = 0
            txtMWName.Focus()
            Exit Sub
        End If
        Dim mws As New MarketWatchDCSettings
        Dim MWRec As MWDCClass = EditedMW()
        If MWRec Is Nothing Then
            MWRec = New MWDCClass
        ElseIf Not SaveAS Then
            mws.DeleElement(MWRec)
        End If
        MWRec.Name = Trim(txtMWName.Text)
        MWRec.FROZENCOLS = udFrozenCl.Value
        MWRec.ZOOMLEVEL = udZoomFactor.Value
        MWRec.HEAD_ROW_FG_BG = frmWMConfig.RGBStr(lblHDFG.BackColor, lblHBG.BackColor)
        MWRec.NOR_ROW_FG_BG_ODD = frmWMConfig.RGBStr(lblForeColor.BackColor, lblBackColor.BackColor)
        MWRec.NOR_ROW_FG_BG_EVEN = frmWMConfig.RGBStr(lblERowFG.BackColor, lblERBG.BackColor)
        MWRec.SEL_ROW_FG_BG = frmWMConfig.RGBStr(lblSRowFG.BackColor, lblSRowBG.BackColor)
        MWRec.FONT = TmpFont.Name & "," & TmpFont.SizeInPoints
        MWRec.IS_DEFAULT = IIf(ChkSetDef.Checked, "Y", "N")
        MWRec.BLANK_LINE_PRODUCT = IIf(ChkBlnkLine.Checked, "Y", "N")
        MWRec.SEL_SERIES = IIf(ChkTouchLine.Checked, "-1", frmWMConfig.HiddenSeries(SeriesGrid))
        MWRec.SEL_COLUMNS = frmWMConfig.SelColumns(ExpGrid)
        For r As Integer = 0 To ColorGrid.Sheets(0).RowCount - 1
            MWRec.SetVal(ColorGrid.Sheets(0).Cells(r, 9).Text, frmWMConfig.ColorStr(ColorGrid.Sheets(0), r, ExpGrid))
        Next
        mws.AddElement(MWRec)
        If ChkSetDef.Checked Then
            Start.SetDefMWDC(MWRec.Name)
        Else
            Start.FillMWMenu(True)
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' The colour buttons of the General tab: each sets the swatch beside it.
    ''' </summary>
    Private Sub btnFG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFG.Click, btnBG.Click, btnERFG.Click, btnERBG.Click, btnHFG.Click, btnHBG.Click, btnSRFG.Click, btnSRBG.Click
        Dim Swatch As Label = {lblForeColor, lblBackColor, lblERowFG, lblERBG, lblHDFG, lblHBG, lblSRowFG, lblSRowBG}(Array.IndexOf({btnFG, btnBG, btnERFG, btnERBG, btnHFG, btnHBG, btnSRFG, btnSRBG}, sender))
        frmWMConfig.PickColor(ColorDialog, Swatch)
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        FontDialog.Font = TmpFont
        If FontDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        TmpFont = FontDialog.Font
        lblFont.Font = TmpFont
        lblFont.Text = TmpFont.Name & ", " & TmpFont.SizeInPoints
    End Sub

    ''' <summary>
    ''' Touch Line: only the contracts that trade are shown, so the contract ticks are locked.
    ''' </summary>
    Private Sub ChkTouchLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTouchLine.CheckedChanged
        SeriesGrid.Sheets(0).Columns(0).Locked = ChkTouchLine.Checked
    End Sub

    Private Sub SeriesGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SeriesGrid.KeyPress
        FindStr = frmMarketwatch.GridSearch(SeriesGrid, 1, FindStr, e.KeyChar)
        lblSearch.Text = FindStr
    End Sub

    Private Sub MnuSrMarkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSrMarkAll.Click, MnuSrUnMarkAll.Click, btnSrMarkAll.Click, btnSrUnmarkAll.Click
        If Not SeriesGrid.Sheets(0).Columns(0).Locked Then frmWMConfig.MarkAll(SeriesGrid, sender Is MnuSrMarkAll Or sender Is btnSrMarkAll)
    End Sub

    Private Sub MnuClMarkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClMarkAll.Click, MnuClUnMarkAll.Click, btnclmMarkAll.Click, btnclmUnMarkAll.Click
        frmWMConfig.MarkAll(ExpGrid, sender Is MnuClMarkAll Or sender Is btnclmMarkAll)
    End Sub

    ''' <summary>
    ''' Up and Down move the active column of the Column tab one place.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click, btnMoveDown.Click
        frmWMConfig.MoveRow(ExpGrid, IIf(sender Is btnMoveUp, -1, 1))
    End Sub

    ''' <summary>
    ''' Reset: every column shown, in the market watch's own order.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        frmWMConfig.FillColGrid(ExpGrid, MWDCColArr, "")
    End Sub

    ''' <summary>
    ''' A click on a colour of ColorGrid picks it; on the colour mode or compare base it brings up
    ''' the list to choose from over the grid.
    ''' </summary>
    Private Sub ColorGrid_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles ColorGrid.ButtonClicked
        frmWMConfig.ColorCellClicked(ColorGrid, e.Row, e.Column, ClDColor, cmbClUChange, CmbCLUComp)
    End Sub

    Private Sub cmbClUChange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClUChange.Enter, CmbCLUComp.Enter
        CType(sender, ComboBox).DroppedDown = True
    End Sub

    ''' <summary>
    ''' Only the listed choices are taken: typing is ignored, Enter takes the choice.
    ''' </summary>
    Private Sub cmbClUChange_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbClUChange.KeyPress, CmbCLUComp.KeyPress
        e.Handled = True
        If e.KeyChar = ChrW(13) Then ColorGrid.Focus()
    End Sub

    Private Sub cmbClUChange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClUChange.Leave, CmbCLUComp.Leave
        frmWMConfig.ComboDone(ColorGrid, sender, IIf(sender Is cmbClUChange, 1, 2))
    End Sub

    ''' <summary>
    ''' Copy takes the colour setting of the active row; Paste puts it on the selected rows.
    ''' </summary>
    Private Sub Mnucopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnucopy.Click
        tmpCopy = ColorGrid.Sheets(0).ActiveRowIndex
    End Sub

    Private Sub MnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPaste.Click
        cr = frmWMConfig.SelectedRows(ColorGrid)
        For tmpPaste = cr.Row To cr.Row + cr.RowCount - 1
            frmWMConfig.CopyColorRow(ColorGrid.Sheets(0), tmpCopy, tmpPaste)
        Next
    End Sub

    ''' <summary>
    ''' Clear gives the selected rows the default setting of their columns.
    ''' </summary>
    Private Sub MnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClear.Click
        cr = frmWMConfig.SelectedRows(ColorGrid)
        For r As Integer = cr.Row To cr.Row + cr.RowCount - 1
            frmWMConfig.SetColorRow(ColorGrid.Sheets(0), r, frmMarketwatch.DefColorStr(MWDCColArr(r)))
        Next
    End Sub

End Class
