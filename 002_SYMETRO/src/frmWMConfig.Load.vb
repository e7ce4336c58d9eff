' Sets up the Market Watch configuration form: it lays out the FarPoint Spread grids and, on load,
' copies the current settings into the form's controls. ConfExpGrid and ConfNewExpGrid give their
' grid one header row, an editable checkbox column and a read-only name column. ConfExpGrid also
' adds a hidden code column. The Load handler prepares the grids and combo boxes first, then sets
' the description label from the selected tab, then sets the checkboxes from the SetDef, Bline and
' TouchActSr flags.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmWMConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the form; this handler writes nothing back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Builds a single header row over three columns: a 30-wide checkbox column, a 300-wide name
    ''' column and a code column.
    ''' </summary>
    Function ConfExpGrid()
        ' One CheckBoxCellType instance is shared by the whole of column 0.
        Dim CHECK As New CheckBoxCellType
        With ExpGrid.Sheets(0)
            .ColumnHeader.RowCount = 1
            .ColumnHeader.Cells(0, 0).Text = " "
            .ColumnHeader.Cells(0, 0).HorizontalAlignment = CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 0).VerticalAlignment = CellVerticalAlignment.Center

            .Columns(0).Width = 30
            .Columns(0).VerticalAlignment = CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 1).Text = "Column Name"
            .ColumnHeader.Cells(0, 1).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 1).VerticalAlignment = CellVerticalAlignment.Center

            .Columns(1).Width = 300
            .Columns(1).VerticalAlignment = CellVerticalAlignment.Center


            .ColumnHeader.Cells(0, 2).Text = "ColCode"
            .ColumnHeader.Cells(0, 2).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 2).VerticalAlignment = CellVerticalAlignment.Center

            .Columns(2).Width = 300
            ' Hidden, but each row can still hold its code here while only the name is shown.
            .Columns(2).Visible = False
            .Columns(2).VerticalAlignment = CellVerticalAlignment.Center
        End With
        ' SetGridRow runs before the cell type and locks are set, so afterwards column 0 is an
        ' editable checkbox and column 1 is read-only.
        SetGridRow(ExpGrid, 0)
        With ExpGrid.Sheets(0)
            .Columns(0).Locked = False
            .Columns(0).CellType = CHECK
            .Columns(1).Locked = True
        End With
    End Function

    ''' <summary>
    ''' Same layout as ConfExpGrid but with only two columns and no hidden code column.
    ''' </summary>
    Function ConfNewExpGrid()
        Dim CHECK As New CheckBoxCellType
        With NewExpGrid.Sheets(0)
            .ColumnHeader.RowCount = 1
            .ColumnHeader.Cells(0, 0).Text = " "
            .ColumnHeader.Cells(0, 0).HorizontalAlignment = CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 0).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(0).Width = 30
            .Columns(0).VerticalAlignment = CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 1).Text = "Column Name"
            .ColumnHeader.Cells(0, 1).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 1).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(1).Width = 300
            .Columns(1).VerticalAlignment = CellVerticalAlignment.Center
        End With
        SetGridRow(NewExpGrid, 0)
        With NewExpGrid.Sheets(0)
            .Columns(0).Locked = False
            .Columns(0).CellType = CHECK
            .Columns(1).Locked = True
        End With
    End Function

    Private Sub frmWMConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' The grids are configured before the flags are read, so the later lock on SeriesGrid column 0
    ''' is the setting that stays.
    ''' </summary>
    Private Sub frmWMConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfExpGrid()
        ConfSeriesGrid()
        ConfColorGrid()
        SetColor()
        FillCmbCLUChange()
        FillCmbCLUComp()

        ' If the selected tab's caption matches none of these four, the label keeps its designer
        ' text.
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

        ' When TouchActSr is True, column 0 of the series grid is locked, so its checkboxes can't
        ' be changed while the box shows checked.
        If TouchActSr = True Then
            SeriesGrid.Sheets(0).Columns(0).Locked = True

            ChkTouchLine.Checked = True
        Else
            SeriesGrid.Sheets(0).Columns(0).Locked = False
            ChkTouchLine.Checked = False
        End If
        ' Clears the search label whenever the form opens.
        lblSearch.Text = ""
    End Sub


End Class
