Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmWMConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The General tab and the Column tab from the layout being edited (tmpfrmMW), or the defaults
    ''' for a new one; Save As starts with no name.
    ''' </summary>
    Private Sub frmWMConfig_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim MWRec As MWClass = EditedMW()
        If MWRec IsNot Nothing Then
            If Not SaveAS Then txtMWName.Text = MWRec.Name
            SetUpDown(udZoomFactor, MWRec.ZOOMLEVEL)
            SetUpDown(udFrozenCl, MWRec.FROZENCOLS)
        End If
        If MWColArr(0).ColName Is Nothing Then MakeMWColArr()
        FillColGrid(ExpGrid, MWColArr, If(MWRec Is Nothing, "", MWRec.SEL_COLUMNS))
        ConfExpGrid()
        SetColorGridTypes(ColorGrid)
        TabControl1_SelectedIndexChanged(TabControl1, e)
    End Sub

    Friend Shared Sub SetUpDown(ByVal ud As NumericUpDown, ByVal Sett As String)
        If Sett <> "" Then ud.Value = Math.Min(ud.Maximum, Math.Max(ud.Minimum, CDec(Val(Sett))))
    End Sub

    ''' <summary>
    ''' The Column tab: one row per market watch column (tick = shown, name, hidden column name), in
    ''' the layout's SEL_COLUMNS order ("name:1" a column), the columns it leaves out after them
    ''' (slots with no column are left out).
    ''' </summary>
    Friend Shared Sub FillColGrid(ByVal Grid As FpSpread, ByVal ColArr() As Init.eMWColumn, ByVal SelCols As String)
        Dim Order As New List(Of Integer), Shown As New List(Of Boolean)
        For Each Ent As String In Split(SelCols, ",")
            If Ent.Length < 3 Then Continue For
            For c As Integer = 0 To ColArr.Length - 1
                If UCase(ColArr(c).ColName) = UCase(Strings.Left(Ent, Ent.Length - 2)) And Not Order.Contains(c) Then
                    Order.Add(c) : Shown.Add(Strings.Right(Ent, 1) = "1")
                End If
            Next
        Next
        For c As Integer = 0 To ColArr.Length - 1
            If Not Order.Contains(c) And ColArr(c).ColName <> "" Then Order.Add(c) : Shown.Add(True)
        Next
        With Grid.Sheets(0)
            .ColumnCount = 3
            .RowCount = Order.Count
            For r As Integer = 0 To Order.Count - 1
                .Cells(r, 0).Value = Shown(r)
                .Cells(r, 1).Text = ColArr(Order(r)).ColDesc
                .Cells(r, 2).Text = ColArr(Order(r)).ColName
            Next
        End With
    End Sub

    ''' <summary>
    ''' The colour mode, compare base and the six colours of ColorGrid are edited by a click.
    ''' </summary>
    Friend Shared Sub SetColorGridTypes(ByVal Grid As FpSpread)
        For c As Integer = 1 To 8
            Grid.Sheets(0).Columns(c).CellType = New ButtonCellType
        Next
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        lblExpDet.Text = TabText(TabControl1.SelectedIndex)
    End Sub

    Friend Shared Function TabText(ByVal TabIdx As Integer) As String
        Return {"General Configuration of Market Watch.......", "Select Series You wish to see in Market Watch Window.......",
                "Select Color You wish to see in Market Watch Window.......", "Select Column You wish to see in Market Watch Window......."}(TabIdx)
    End Function

    ''' <summary>
    ''' A new name must not be empty nor the name of another saved layout.
    ''' </summary>
    Private Function NameError() As String
        Dim NewName As String = Trim(txtMWName.Text)
        If NewName = "" Then Return "Enter the name of the Market Watch"
        If (New MarketWatchSettings).GetElementByName(NewName) IsNot Nothing And (tmpfrmMW Is Nothing OrElse SaveAS OrElse tmpfrmMW.MarketWatchName <> NewName) Then Return "Market Watch " & NewName & " exists already"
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
    ''' Save: writes the layout to MWConfig.xml in the form that frmMarketwatch_Load and
    ''' ConfColorGrid read and lists it in the futures drop-down; the caller opens it (again).
    ''' </summary>
    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        If NameError() <> "" Then
            MsgBox(NameError(), MsgBoxStyle.Exclamation, Me.Text)
            TabControl1.SelectedIndex = 0
            txtMWName.Focus()
            Exit Sub
        End If
        Dim mws As New MarketWatchSettings
        Dim MWRec As MWClass = EditedMW()
        If MWRec Is Nothing Then
            MWRec = New MWClass
        ElseIf Not SaveAS Then
            mws.DeleElement(MWRec)
        End If
        MWRec.Name = Trim(txtMWName.Text)
        MWRec.FROZENCOLS = udFrozenCl.Value
        MWRec.ZOOMLEVEL = udZoomFactor.Value
        MWRec.HEAD_ROW_FG_BG = RGBStr(lblHDFG.BackColor, lblHBG.BackColor)
        MWRec.NOR_ROW_FG_BG_ODD = RGBStr(lblForeColor.BackColor, lblBackColor.BackColor)
        MWRec.NOR_ROW_FG_BG_EVEN = RGBStr(lblERowFG.BackColor, lblERBG.BackColor)
        MWRec.SEL_ROW_FG_BG = RGBStr(lblSRowFG.BackColor, lblSRowBG.BackColor)
        MWRec.FONT = TmpFont.Name & "," & TmpFont.SizeInPoints
        MWRec.IS_DEFAULT = IIf(ChkSetDef.Checked, "Y", "N")
        MWRec.BLANK_LINE_PRODUCT = IIf(ChkBlnkLine.Checked, "Y", "N")
        MWRec.SEL_SERIES = IIf(ChkTouchLine.Checked, "-1", HiddenSeries(SeriesGrid))
        MWRec.SEL_COLUMNS = SelColumns(ExpGrid)
        For r As Integer = 0 To ColorGrid.Sheets(0).RowCount - 1
            MWRec.SetVal(ColorGrid.Sheets(0).Cells(r, 9).Text, ColorStr(ColorGrid.Sheets(0), r, ExpGrid))
        Next
        mws.AddElement(MWRec)
        If ChkSetDef.Checked Then
            Start.SetDefMW(MWRec.Name)
        ElseIf mws.GetDefElement Is Nothing Then
            Start.SetDefMW(frmMarketwatch.ExchDefName)
        Else
            Start.FillMWMenu(False)
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' "R,G,B,R,G,B" of a fore and a back colour.
    ''' </summary>
    Friend Shared Function RGBStr(ByVal FG As Color, ByVal BG As Color) As String
        Return FG.R & "," & FG.G & "," & FG.B & "," & BG.R & "," & BG.G & "," & BG.B
    End Function

    ''' <summary>
    ''' SEL_SERIES: the codes of the contracts left unticked.
    ''' </summary>
    Friend Shared Function HiddenSeries(ByVal Grid As FpSpread) As String
        Dim Codes As New List(Of String)
        With Grid.Sheets(0)
            For r As Integer = 0 To .RowCount - 1
                If Not IsTicked(.Cells(r, 0).Value) Then Codes.Add(.Cells(r, 1).Text)
            Next
        End With
        Return String.Join(",", Codes)
    End Function

    ''' <summary>
    ''' SEL_COLUMNS: "name:1" for a shown column, "name:0" for a hidden one, in the Column tab's
    ''' order.
    ''' </summary>
    Friend Shared Function SelColumns(ByVal Grid As FpSpread) As String
        Dim Ents As New List(Of String)
        With Grid.Sheets(0)
            For r As Integer = 0 To .RowCount - 1
                Ents.Add(.Cells(r, 2).Text & ":" & IIf(IsTicked(.Cells(r, 0).Value), "1", "0"))
            Next
        End With
        Return String.Join(",", Ents)
    End Function

    Friend Shared Function IsTicked(ByVal Value As Object) As Boolean
        Return Value IsNot Nothing AndAlso Not IsDBNull(Value) AndAlso CBool(Value)
    End Function

    ''' <summary>
    ''' A column's setting from its ColorGrid row, as frmMarketwatch.GetColColor reads it, with the
    ''' shown flag of the Column tab.
    ''' </summary>
    Friend Shared Function ColorStr(ByVal Sheet As SheetView, ByVal r As Integer, ByVal ColGrid As FpSpread) As String
        Dim Shown As String = Sheet.Cells(r, 11).Text
        With ColGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                If .Cells(i, 2).Text = Sheet.Cells(r, 9).Text Then Shown = IIf(IsTicked(.Cells(i, 0).Value), "1", "0")
            Next
        End With
        Return RGBStr(Sheet.Cells(r, 3).BackColor, Sheet.Cells(r, 4).BackColor) & "," & Sheet.Cells(r, 1).Text & "," & Sheet.Cells(r, 2).Text & "," &
            RGBStr(Sheet.Cells(r, 5).BackColor, Sheet.Cells(r, 6).BackColor) & "," & RGBStr(Sheet.Cells(r, 7).BackColor, Sheet.Cells(r, 8).BackColor) & "," &
            Sheet.Cells(r, 10).Text & "," & Shown
    End Function

    ''' <summary>
    ''' The colour buttons of the General tab: each sets the swatch beside it.
    ''' </summary>
    Private Sub btnFG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFG.Click, btnBG.Click, btnERFG.Click, btnERBG.Click, btnHFG.Click, btnHBG.Click, btnSRFG.Click, btnSRBG.Click
        Dim Swatch As Label = {lblForeColor, lblBackColor, lblERowFG, lblERBG, lblHDFG, lblHBG, lblSRowFG, lblSRowBG}(Array.IndexOf({btnFG, btnBG, btnERFG, btnERBG, btnHFG, btnHBG, btnSRFG, btnSRBG}, sender))
        PickColor(ColorDialog, Swatch)
    End Sub

    Friend Shared Sub PickColor(ByVal Dlg As ColorDialog, ByVal Swatch As Label)
        Dlg.Color = Swatch.BackColor
        If Dlg.ShowDialog() = DialogResult.OK Then Swatch.BackColor = Dlg.Color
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
        If Not SeriesGrid.Sheets(0).Columns(0).Locked Then MarkAll(SeriesGrid, sender Is MnuSrMarkAll Or sender Is btnSrMarkAll)
    End Sub

    Private Sub MnuClMarkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClMarkAll.Click, MnuClUnMarkAll.Click, btnclmMarkAll.Click, btnclmUnMarkAll.Click
        MarkAll(ExpGrid, sender Is MnuClMarkAll Or sender Is btnclmMarkAll)
    End Sub

    Friend Shared Sub MarkAll(ByVal Grid As FpSpread, ByVal Value As Boolean)
        For r As Integer = 0 To Grid.Sheets(0).RowCount - 1
            Grid.Sheets(0).Cells(r, 0).Value = Value
        Next
    End Sub

    ''' <summary>
    ''' Up and Down move the active column of the Column tab one place.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click, btnMoveDown.Click
        MoveRow(ExpGrid, IIf(sender Is btnMoveUp, -1, 1))
    End Sub

    Friend Shared Sub MoveRow(ByVal Grid As FpSpread, ByVal Delta As Integer)
        With Grid.Sheets(0)
            Dim r As Integer = .ActiveRowIndex
            If r < 0 Or r + Delta < 0 Or r + Delta >= .RowCount Then Exit Sub
            For c As Integer = 0 To .ColumnCount - 1
                Dim v As Object = .Cells(r, c).Value
                .Cells(r, c).Value = .Cells(r + Delta, c).Value
                .Cells(r + Delta, c).Value = v
            Next
            .ActiveRowIndex = r + Delta
        End With
    End Sub

    ''' <summary>
    ''' Reset: every column shown, in the market watch's own order.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        FillColGrid(ExpGrid, MWColArr, "")
    End Sub

    ''' <summary>
    ''' A click on a colour of ColorGrid picks it; on the colour mode or compare base it brings up
    ''' the list to choose from over the grid.
    ''' </summary>
    Private Sub ColorGrid_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles ColorGrid.ButtonClicked
        ColorCellClicked(ColorGrid, e.Row, e.Column, ClDColor, cmbClUChange, CmbCLUComp)
    End Sub

    Friend Shared Sub ColorCellClicked(ByVal Grid As FpSpread, ByVal Row As Integer, ByVal Col As Integer, ByVal Dlg As ColorDialog, ByVal CmbChange As ComboBox, ByVal CmbComp As ComboBox)
        If Col >= 3 And Col <= 8 Then
            Dlg.Color = Grid.Sheets(0).Cells(Row, Col).BackColor
            If Dlg.ShowDialog() = DialogResult.OK Then Grid.Sheets(0).Cells(Row, Col).BackColor = Dlg.Color
        ElseIf Col = 1 Or Col = 2 Then
            Dim Cmb As ComboBox = IIf(Col = 1, CmbChange, CmbComp)
            Cmb.Tag = Row
            Cmb.Text = Grid.Sheets(0).Cells(Row, Col).Text
            Cmb.Visible = True
            Cmb.BringToFront()
            Cmb.Focus()
        End If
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
        ComboDone(ColorGrid, sender, IIf(sender Is cmbClUChange, 1, 2))
    End Sub

    Friend Shared Sub ComboDone(ByVal Grid As FpSpread, ByVal Cmb As ComboBox, ByVal Col As Integer)
        If Cmb.Items.Contains(Cmb.Text) And Cmb.Tag IsNot Nothing Then Grid.Sheets(0).Cells(CInt(Cmb.Tag), Col).Text = Cmb.Text
        Cmb.Visible = False
    End Sub

    ''' <summary>
    ''' Copy takes the colour setting of the active row; Paste puts it on the selected rows.
    ''' </summary>
    Private Sub Mnucopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnucopy.Click
        tmpCopy = ColorGrid.Sheets(0).ActiveRowIndex
    End Sub

    Private Sub MnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPaste.Click
        cr = SelectedRows(ColorGrid)
        For tmpPaste = cr.Row To cr.Row + cr.RowCount - 1
            CopyColorRow(ColorGrid.Sheets(0), tmpCopy, tmpPaste)
        Next
    End Sub

    ''' <summary>
    ''' Clear gives the selected rows the default setting of their columns.
    ''' </summary>
    Private Sub MnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClear.Click
        cr = SelectedRows(ColorGrid)
        For r As Integer = cr.Row To cr.Row + cr.RowCount - 1
            SetColorRow(ColorGrid.Sheets(0), r, frmMarketwatch.DefColorStr(MWColArr(r)))
        Next
    End Sub

    Friend Shared Function SelectedRows(ByVal Grid As FpSpread) As Model.CellRange
        With Grid.Sheets(0).Models.Selection
            If .AnchorRow < 0 Then Return New Model.CellRange(Grid.Sheets(0).ActiveRowIndex, 0, 1, Grid.Sheets(0).ColumnCount)
            Return New Model.CellRange(Math.Min(.AnchorRow, .LeadRow), 0, Math.Abs(.LeadRow - .AnchorRow) + 1, Grid.Sheets(0).ColumnCount)
        End With
    End Function

    Friend Shared Sub CopyColorRow(ByVal Sheet As SheetView, ByVal FromRow As Integer, ByVal ToRow As Integer)
        If FromRow < 0 Or ToRow < 0 Or FromRow = ToRow Then Exit Sub
        Sheet.Cells(ToRow, 1).Text = Sheet.Cells(FromRow, 1).Text
        Sheet.Cells(ToRow, 2).Text = Sheet.Cells(FromRow, 2).Text
        For c As Integer = 3 To 8
            Sheet.Cells(ToRow, c).BackColor = Sheet.Cells(FromRow, c).BackColor
        Next
    End Sub

    Friend Shared Sub SetColorRow(ByVal Sheet As SheetView, ByVal r As Integer, ByVal Sett As String)
        Dim cc As frmMarketwatch.tColColor = frmMarketwatch.GetColColor(Sett)
        Dim Colors() As Color = {cc.SameFG, cc.SameBG, cc.UpFG, cc.UpBG, cc.DownFG, cc.DownBG}
        Sheet.Cells(r, 1).Text = cc.Mode
        Sheet.Cells(r, 2).Text = cc.Base
        For k As Integer = 0 To 5
            Sheet.Cells(r, 3 + k).BackColor = Colors(k)
        Next
    End Sub

End Class
