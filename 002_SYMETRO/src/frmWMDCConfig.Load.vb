' Lays out the form's Spread grids and, when the form loads, fills its controls from the current
' settings. The load handler runs the grid and combo setup routines first, then sets a prompt
' label from the selected tab's caption. It then copies the SetDef, Bline and TouchActSr flags
' onto check boxes. Each grid routine builds headers and widths, calls Utility.SetGridRow with 0,
' and only then makes column 0 an editable check box and column 1 read-only.
Imports System.Data.odbc
Imports FarPoint.Win.Spread.CellType
Partial Public Class frmWMDCConfig
    Inherits System.Windows.Forms.Form

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Column 0 is the tick box, column 1 shows the read-only name, and column 2 keeps a code value
    ''' out of sight. The function has no As clause and assigns no value, so callers get Nothing.
    ''' </summary>
    Public Function ConfExpGrid()
        Dim Ch As FarPoint.Win.Spread.CellType.CheckBoxCellType
        Ch = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        With ExpGrid.Sheets(0)
            .ColumnHeader.RowCount = 1

            .ColumnHeader.Cells(0, 0).Text = " "
            .ColumnHeader.Cells(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(0).Width = 30
            .Columns(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 1).Text = "Column Name"
            .ColumnHeader.Cells(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(1).Width = 300
            .Columns(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 2).Text = "ColCode"
            .ColumnHeader.Cells(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(2).Width = 300
            ' The column is hidden but still keeps its value in each row, so a code can travel
            ' with each name.
            .Columns(2).Visible = False
            .Columns(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center


        End With
        ' The cell type and lock flags are set after this call, so whatever SetGridRow does to the
        ' sheet happens before they apply.
        Utility.SetGridRow(ExpGrid, 0)
        With ExpGrid.Sheets(0)
            .Columns(0).Locked = False
            ' A single CheckBoxCellType instance is assigned to the whole column, so every row in
            ' column 0 renders as a check box.
            .Columns(0).CellType = Ch
            .Columns(1).Locked = True
        End With

    End Function

    ''' <summary>
    ''' Same layout as ConfExpGrid but with only the tick and name columns and no hidden code
    ''' column. The load handler does not call it.
    ''' </summary>
    Public Function ConfNewExpGrid()
        Dim Ch As FarPoint.Win.Spread.CellType.CheckBoxCellType
        Ch = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        With NewExpGrid.Sheets(0)
            .ColumnHeader.RowCount = 1

            .ColumnHeader.Cells(0, 0).Text = " "
            .ColumnHeader.Cells(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(0).Width = 30
            .Columns(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 1).Text = "Column Name"
            .ColumnHeader.Cells(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(1).Width = 300
            .Columns(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

        End With
        Utility.SetGridRow(NewExpGrid, 0)
        With NewExpGrid.Sheets(0)
            .Columns(0).Locked = False
            .Columns(0).CellType = Ch
            .Columns(1).Locked = True
        End With

    End Function

    Private Sub frmWMConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmWMConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfExpGrid()
        ' The grids are configured here, before the flags below are applied, so the later lock on
        ' SeriesGrid overrides whatever ConfSeriesGrid set.
        ConfSeriesGrid()
        ConfColorGrid()
        SetColor()
        FillCmbCLUChange()
        FillCmbCLUComp()
        ' The prompt is picked by exact caption match. For example, a tab captioned "Series" gives
        ' the series prompt, while any caption outside the four listed leaves the label as
        ' designed.
        If TabControl1.SelectedTab.Text = "General" Then
            lblExpDet.Text = "General Configuration of Market Watch......."
        ElseIf TabControl1.SelectedTab.Text = "Series" Then
            lblExpDet.Text = "Select Series You wish to see in Market Watch Window......."
        ElseIf TabControl1.SelectedTab.Text = "Color" Then
            lblExpDet.Text = "Select Color You wish to see in Market Watch Window......."
        ElseIf TabControl1.SelectedTab.Text = "Column" Then
            lblExpDet.Text = "Select Column You wish to see in Market Watch Window......."
        End If
        If SetDef = True Then
            ChkSetDef.Checked = True
        Else
            ChkSetDef.Checked = False
        End If
        If Bline = True Then
            ChkBlnkLine.Checked = True
        Else
            ChkBlnkLine.Checked = False
        End If
        ' While TouchActSr is True, column 0 of SeriesGrid is locked, so its cells cannot be
        ' edited. When it is False, the column is unlocked again.
        If TouchActSr = True Then
            Me.SeriesGrid.Sheets(0).Columns(0).Locked = True
            ChkTouchLine.Checked = True
        Else
            Me.SeriesGrid.Sheets(0).Columns(0).Locked = False
            ChkTouchLine.Checked = False

        End If
        Me.lblSearch.Text = ""

    End Sub

End Class
