<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCLRM
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainGrid = New FarPoint.Win.Spread.FpSpread()
        Me.MainGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet3 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet4 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet5 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet6 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet7 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet8 = New FarPoint.Win.Spread.SheetView()
        Me.MainGrid_Sheet9 = New FarPoint.Win.Spread.SheetView()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid_Sheet9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainGrid
        '
        Me.MainGrid.AccessibleDescription = "MainGrid"
        Me.MainGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainGrid.EditModeReplace = True
        Me.MainGrid.Location = New System.Drawing.Point(0, 0)
        Me.MainGrid.Name = "MainGrid"
        Me.MainGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.MainGrid_Sheet1, Me.MainGrid_Sheet2, Me.MainGrid_Sheet3, Me.MainGrid_Sheet4, Me.MainGrid_Sheet5, Me.MainGrid_Sheet6, Me.MainGrid_Sheet7, Me.MainGrid_Sheet8, Me.MainGrid_Sheet9})
        Me.MainGrid.Size = New System.Drawing.Size(1584, 453)
        Me.MainGrid.TabIndex = 1
        Me.MainGrid.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.MainGrid.ActiveSheetIndex = 8
        '
        'MainGrid_Sheet1
        '
        Me.MainGrid_Sheet1.Reset()
        Me.MainGrid_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.MainGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.MainGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikGridSkin", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.MainGrid_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.MainGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.MainGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.MainGrid_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.MainGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.MainGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.MainGrid_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.MainGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MainGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.MainGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.MainGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.MainGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.MainGrid_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.MainGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.MainGrid_Sheet1.DefaultStyle.Locked = False
        Me.MainGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.MainGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.MainGrid_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.MainGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MainGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.MainGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.MainGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.MainGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.RowHeader.Visible = False
        Me.MainGrid_Sheet1.SelectionBackColor = System.Drawing.Color.MidnightBlue
        Me.MainGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.MainGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Silver
        Me.MainGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MainGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.MainGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.MainGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.MainGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.MainGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.MainGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'MainGrid_Sheet2
        '
        Me.MainGrid_Sheet2.Reset()
        Me.MainGrid_Sheet2.SheetName = "Sheet2"
        '
        'MainGrid_Sheet3
        '
        Me.MainGrid_Sheet3.Reset()
        Me.MainGrid_Sheet3.SheetName = "Sheet3"
        '
        'MainGrid_Sheet4
        '
        Me.MainGrid_Sheet4.Reset()
        Me.MainGrid_Sheet4.SheetName = "Sheet4"
        '
        'MainGrid_Sheet5
        '
        Me.MainGrid_Sheet5.Reset()
        Me.MainGrid_Sheet5.SheetName = "Sheet5"
        '
        'MainGrid_Sheet6
        '
        Me.MainGrid_Sheet6.Reset()
        Me.MainGrid_Sheet6.SheetName = "Sheet6"
        '
        'MainGrid_Sheet7
        '
        Me.MainGrid_Sheet7.Reset()
        Me.MainGrid_Sheet7.SheetName = "Sheet7"
        '
        'MainGrid_Sheet8
        '
        Me.MainGrid_Sheet8.Reset()
        Me.MainGrid_Sheet8.SheetName = "Sheet8"
        '
        'MainGrid_Sheet9
        '
        Me.MainGrid_Sheet9.Reset()
        Me.MainGrid_Sheet9.SheetName = "Sheet9"
        '
        'frmCLRM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1584, 453)
        Me.Controls.Add(Me.MainGrid)
        Me.Name = "frmCLRM"
        Me.Text = "frmCLRM"
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid_Sheet9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents MainGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet4 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet5 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet6 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet7 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet8 As FarPoint.Win.Spread.SheetView
    Friend WithEvents MainGrid_Sheet9 As FarPoint.Win.Spread.SheetView
End Class
