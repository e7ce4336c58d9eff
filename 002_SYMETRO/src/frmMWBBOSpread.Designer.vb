Imports System
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing
Partial Public Class frmMWBBOSpread
    Inherits System.Windows.Forms.Form
#Region "Designer's Generated Code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMWBBOSpread))
        Me.lblSellSeriesCode = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SellGrid = New FarPoint.Win.Spread.FpSpread
        Me.SellGrid_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.lblNClosePrice = New System.Windows.Forms.Label
        Me.lblNChangeOver = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblNTrend = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblNLTP = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblLTP = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTrend = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblChangeOver = New System.Windows.Forms.Label
        Me.lblClosePrice = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.SpreadGrid = New FarPoint.Win.Spread.FpSpread
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewAROIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewAbsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpreadGrid_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Label38 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.BuyGrid = New FarPoint.Win.Spread.FpSpread
        Me.BuyGrid_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.lblBuySeriesCode = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblFLTP = New System.Windows.Forms.Label
        Me.lblFChangeOver = New System.Windows.Forms.Label
        Me.lblFClosePrice = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblFTrend = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.lblFarMonthSeries = New System.Windows.Forms.Label
        Me.lblSpreadSeries = New System.Windows.Forms.Label
        Me.lblNearMonthSeries = New System.Windows.Forms.Label
        Me.lblSellBids = New System.Windows.Forms.Label
        Me.lblSellOffers = New System.Windows.Forms.Label
        Me.lblBuyOffers = New System.Windows.Forms.Label
        Me.lblBuyBids = New System.Windows.Forms.Label
        Me.lblSellFarSidhaBadla = New System.Windows.Forms.Label
        Me.lblBuyFarUltaBadl = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.SellGrid1 = New FarPoint.Win.Spread.FpSpread
        Me.SellGrid1_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.SpreadGrid1 = New FarPoint.Win.Spread.FpSpread
        Me.SpreadGrid1_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.BuyGrid1 = New FarPoint.Win.Spread.FpSpread
        Me.BuyGrid1_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Panel1.SuspendLayout()
        CType(Me.SellGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SellGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.SpreadGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SpreadGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.BuyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuyGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.SellGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SellGrid1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.SpreadGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpreadGrid1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.BuyGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuyGrid1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSellSeriesCode
        '
        Me.lblSellSeriesCode.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSellSeriesCode.ForeColor = System.Drawing.Color.White
        Me.lblSellSeriesCode.Location = New System.Drawing.Point(5, 6)
        Me.lblSellSeriesCode.Name = "lblSellSeriesCode"
        Me.lblSellSeriesCode.Size = New System.Drawing.Size(243, 16)
        Me.lblSellSeriesCode.TabIndex = 0
        Me.lblSellSeriesCode.Text = "Sell RBRJAN2009"
        Me.lblSellSeriesCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSellSeriesCode.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.SellGrid)
        Me.Panel1.Location = New System.Drawing.Point(5, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(243, 120)
        Me.Panel1.TabIndex = 0
        Me.Panel1.TabStop = True
        '
        'SellGrid
        '
        Me.SellGrid.AccessibleDescription = "SellGrid"
        Me.SellGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SellGrid.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SellGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SellGrid.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SellGrid.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SellGrid.Location = New System.Drawing.Point(0, 0)
        Me.SellGrid.MoveActiveOnFocus = False
        Me.SellGrid.Name = "SellGrid"
        Me.SellGrid.RetainSelectionBlock = False
        Me.SellGrid.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SellGrid.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.SellGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SellGrid_Sheet1})
        Me.SellGrid.Size = New System.Drawing.Size(243, 120)
        Me.SellGrid.TabIndex = 20
        Me.SellGrid.TabStop = False
        Me.SellGrid.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'SellGrid_Sheet1
        '
        Me.SellGrid_Sheet1.Reset()
        Me.SellGrid_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.SellGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SellGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikSpreadGridSkin", System.Drawing.Color.Transparent, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.SellGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SellGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.SellGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SellGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.SellGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SellGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        CType(Me.SellGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        Me.SellGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SellGrid_Sheet1.DefaultStyle.Locked = False
        Me.SellGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SellGrid_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        CType(Me.SellGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SellGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.SellGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid_Sheet1.RowHeader.Visible = False
        Me.SellGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.SellGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SellGrid_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.SellGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.SellGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SellGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.SellGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(4, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(81, 24)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Close Price"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(4, 56)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(81, 24)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Change Over"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNClosePrice
        '
        Me.lblNClosePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblNClosePrice.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNClosePrice.ForeColor = System.Drawing.Color.White
        Me.lblNClosePrice.Location = New System.Drawing.Point(84, 6)
        Me.lblNClosePrice.Name = "lblNClosePrice"
        Me.lblNClosePrice.Size = New System.Drawing.Size(91, 24)
        Me.lblNClosePrice.TabIndex = 2
        Me.lblNClosePrice.Text = "0.00"
        Me.lblNClosePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNChangeOver
        '
        Me.lblNChangeOver.BackColor = System.Drawing.Color.Transparent
        Me.lblNChangeOver.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNChangeOver.ForeColor = System.Drawing.Color.White
        Me.lblNChangeOver.Location = New System.Drawing.Point(84, 56)
        Me.lblNChangeOver.Name = "lblNChangeOver"
        Me.lblNChangeOver.Size = New System.Drawing.Size(91, 24)
        Me.lblNChangeOver.TabIndex = 3
        Me.lblNChangeOver.Text = "0.00"
        Me.lblNChangeOver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(170, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(64, 24)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Trend"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNTrend
        '
        Me.lblNTrend.BackColor = System.Drawing.Color.Transparent
        Me.lblNTrend.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNTrend.ForeColor = System.Drawing.Color.Lime
        Me.lblNTrend.Location = New System.Drawing.Point(170, 30)
        Me.lblNTrend.Name = "lblNTrend"
        Me.lblNTrend.Size = New System.Drawing.Size(64, 24)
        Me.lblNTrend.TabIndex = 5
        Me.lblNTrend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.SlateGray
        Me.Panel2.Controls.Add(Me.lblNLTP)
        Me.Panel2.Controls.Add(Me.lblNChangeOver)
        Me.Panel2.Controls.Add(Me.lblNClosePrice)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblNTrend)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Location = New System.Drawing.Point(7, 194)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(243, 82)
        Me.Panel2.TabIndex = 6
        Me.Panel2.TabStop = True
        '
        'lblNLTP
        '
        Me.lblNLTP.BackColor = System.Drawing.Color.Transparent
        Me.lblNLTP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNLTP.ForeColor = System.Drawing.Color.White
        Me.lblNLTP.Location = New System.Drawing.Point(84, 31)
        Me.lblNLTP.Name = "lblNLTP"
        Me.lblNLTP.Size = New System.Drawing.Size(91, 24)
        Me.lblNLTP.TabIndex = 7
        Me.lblNLTP.Text = "0.00"
        Me.lblNLTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(4, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 24)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "LTP"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Tan
        Me.TextBox1.ForeColor = System.Drawing.Color.Tan
        Me.TextBox1.Location = New System.Drawing.Point(602, 1)
        Me.TextBox1.MaxLength = 1
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(0, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.SlateGray
        Me.Panel3.Controls.Add(Me.lblLTP)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.lblTrend)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.lblChangeOver)
        Me.Panel3.Controls.Add(Me.lblClosePrice)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(258, 194)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(346, 82)
        Me.Panel3.TabIndex = 7
        Me.Panel3.TabStop = True
        '
        'lblLTP
        '
        Me.lblLTP.BackColor = System.Drawing.Color.Transparent
        Me.lblLTP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTP.ForeColor = System.Drawing.Color.White
        Me.lblLTP.Location = New System.Drawing.Point(112, 31)
        Me.lblLTP.Name = "lblLTP"
        Me.lblLTP.Size = New System.Drawing.Size(111, 24)
        Me.lblLTP.TabIndex = 9
        Me.lblLTP.Text = "0.00"
        Me.lblLTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(29, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 24)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "LTP"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTrend
        '
        Me.lblTrend.BackColor = System.Drawing.Color.Transparent
        Me.lblTrend.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrend.ForeColor = System.Drawing.Color.Lime
        Me.lblTrend.Location = New System.Drawing.Point(249, 30)
        Me.lblTrend.Name = "lblTrend"
        Me.lblTrend.Size = New System.Drawing.Size(79, 24)
        Me.lblTrend.TabIndex = 5
        Me.lblTrend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(249, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 24)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Trend"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChangeOver
        '
        Me.lblChangeOver.BackColor = System.Drawing.Color.Transparent
        Me.lblChangeOver.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChangeOver.ForeColor = System.Drawing.Color.White
        Me.lblChangeOver.Location = New System.Drawing.Point(112, 56)
        Me.lblChangeOver.Name = "lblChangeOver"
        Me.lblChangeOver.Size = New System.Drawing.Size(111, 24)
        Me.lblChangeOver.TabIndex = 3
        Me.lblChangeOver.Text = "0.00"
        Me.lblChangeOver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClosePrice
        '
        Me.lblClosePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblClosePrice.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClosePrice.ForeColor = System.Drawing.Color.White
        Me.lblClosePrice.Location = New System.Drawing.Point(112, 6)
        Me.lblClosePrice.Name = "lblClosePrice"
        Me.lblClosePrice.Size = New System.Drawing.Size(111, 24)
        Me.lblClosePrice.TabIndex = 2
        Me.lblClosePrice.Text = "0.00"
        Me.lblClosePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(29, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 24)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Change Over"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(29, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Close Price"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.SpreadGrid)
        Me.Panel4.Location = New System.Drawing.Point(256, 51)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(346, 120)
        Me.Panel4.TabIndex = 8
        Me.Panel4.TabStop = True
        '
        'SpreadGrid
        '
        Me.SpreadGrid.AccessibleDescription = "SpreadGrid, Sheet1, Row 0, Column 0, "
        Me.SpreadGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SpreadGrid.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SpreadGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.SpreadGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadGrid.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpreadGrid.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SpreadGrid.Location = New System.Drawing.Point(0, 0)
        Me.SpreadGrid.Name = "SpreadGrid"
        Me.SpreadGrid.RetainSelectionBlock = False
        Me.SpreadGrid.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SpreadGrid.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.SpreadGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SpreadGrid_Sheet1})
        Me.SpreadGrid.Size = New System.Drawing.Size(346, 120)
        Me.SpreadGrid.TabIndex = 22
        Me.SpreadGrid.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewAROIToolStripMenuItem, Me.ViewAbsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 48)
        '
        'ViewAROIToolStripMenuItem
        '
        Me.ViewAROIToolStripMenuItem.Name = "ViewAROIToolStripMenuItem"
        Me.ViewAROIToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ViewAROIToolStripMenuItem.Text = "View AROI"
        '
        'ViewAbsToolStripMenuItem
        '
        Me.ViewAbsToolStripMenuItem.Checked = True
        Me.ViewAbsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ViewAbsToolStripMenuItem.Name = "ViewAbsToolStripMenuItem"
        Me.ViewAbsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ViewAbsToolStripMenuItem.Text = "View Absolute"
        '
        'SpreadGrid_Sheet1
        '
        Me.SpreadGrid_Sheet1.Reset()
        Me.SpreadGrid_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.SpreadGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SpreadGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikSpreadGridSkin", System.Drawing.Color.Transparent, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.SpreadGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SpreadGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.SpreadGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SpreadGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.SpreadGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SpreadGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SpreadGrid_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SpreadGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SpreadGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        CType(Me.SpreadGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        Me.SpreadGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SpreadGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SpreadGrid_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        CType(Me.SpreadGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SpreadGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SpreadGrid_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SpreadGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SpreadGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        CType(Me.SpreadGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        Me.SpreadGrid_Sheet1.RowHeader.Visible = False
        Me.SpreadGrid_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.SpreadGrid_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.SpreadGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.SpreadGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.SpreadGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SpreadGrid_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.SpreadGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SpreadGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.SpreadGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.Location = New System.Drawing.Point(256, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(346, 16)
        Me.Label38.TabIndex = 9
        Me.Label38.Text = "Spread Analysis"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.BuyGrid)
        Me.Panel5.Location = New System.Drawing.Point(608, 51)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(243, 120)
        Me.Panel5.TabIndex = 14
        Me.Panel5.TabStop = True
        '
        'BuyGrid
        '
        Me.BuyGrid.AccessibleDescription = "BuyGrid, Sheet1, Row 0, Column 0, "
        Me.BuyGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BuyGrid.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.BuyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BuyGrid.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyGrid.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.BuyGrid.Location = New System.Drawing.Point(0, 0)
        Me.BuyGrid.MoveActiveOnFocus = False
        Me.BuyGrid.Name = "BuyGrid"
        Me.BuyGrid.RetainSelectionBlock = False
        Me.BuyGrid.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.BuyGrid.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.BuyGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.BuyGrid_Sheet1})
        Me.BuyGrid.Size = New System.Drawing.Size(243, 120)
        Me.BuyGrid.TabIndex = 21
        Me.BuyGrid.TabStop = False
        Me.BuyGrid.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'BuyGrid_Sheet1
        '
        Me.BuyGrid_Sheet1.Reset()
        Me.BuyGrid_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.BuyGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.BuyGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikSpreadGridSkin", System.Drawing.Color.Transparent, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.BuyGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BuyGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.BuyGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BuyGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.BuyGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.BuyGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        CType(Me.BuyGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Transparent)
        Me.BuyGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.BuyGrid_Sheet1.DefaultStyle.Locked = False
        Me.BuyGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.BuyGrid_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        CType(Me.BuyGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.BuyGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.BuyGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid_Sheet1.RowHeader.Visible = False
        Me.BuyGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.BuyGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BuyGrid_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.BuyGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.BuyGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.BuyGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.BuyGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblBuySeriesCode
        '
        Me.lblBuySeriesCode.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuySeriesCode.ForeColor = System.Drawing.Color.White
        Me.lblBuySeriesCode.Location = New System.Drawing.Point(608, 6)
        Me.lblBuySeriesCode.Name = "lblBuySeriesCode"
        Me.lblBuySeriesCode.Size = New System.Drawing.Size(243, 16)
        Me.lblBuySeriesCode.TabIndex = 15
        Me.lblBuySeriesCode.Text = "Buy RBRJAN2009"
        Me.lblBuySeriesCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBuySeriesCode.Visible = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.SlateGray
        Me.Panel6.Controls.Add(Me.lblFLTP)
        Me.Panel6.Controls.Add(Me.lblFChangeOver)
        Me.Panel6.Controls.Add(Me.lblFClosePrice)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.lblFTrend)
        Me.Panel6.Controls.Add(Me.Label65)
        Me.Panel6.Controls.Add(Me.Label68)
        Me.Panel6.Controls.Add(Me.Label69)
        Me.Panel6.Location = New System.Drawing.Point(610, 194)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(243, 82)
        Me.Panel6.TabIndex = 20
        Me.Panel6.TabStop = True
        '
        'lblFLTP
        '
        Me.lblFLTP.BackColor = System.Drawing.Color.Transparent
        Me.lblFLTP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFLTP.ForeColor = System.Drawing.Color.White
        Me.lblFLTP.Location = New System.Drawing.Point(84, 31)
        Me.lblFLTP.Name = "lblFLTP"
        Me.lblFLTP.Size = New System.Drawing.Size(91, 24)
        Me.lblFLTP.TabIndex = 9
        Me.lblFLTP.Text = "0.00"
        Me.lblFLTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFChangeOver
        '
        Me.lblFChangeOver.BackColor = System.Drawing.Color.Transparent
        Me.lblFChangeOver.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFChangeOver.ForeColor = System.Drawing.Color.White
        Me.lblFChangeOver.Location = New System.Drawing.Point(84, 56)
        Me.lblFChangeOver.Name = "lblFChangeOver"
        Me.lblFChangeOver.Size = New System.Drawing.Size(91, 24)
        Me.lblFChangeOver.TabIndex = 3
        Me.lblFChangeOver.Text = "0.00"
        Me.lblFChangeOver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFClosePrice
        '
        Me.lblFClosePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblFClosePrice.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFClosePrice.ForeColor = System.Drawing.Color.White
        Me.lblFClosePrice.Location = New System.Drawing.Point(84, 6)
        Me.lblFClosePrice.Name = "lblFClosePrice"
        Me.lblFClosePrice.Size = New System.Drawing.Size(91, 24)
        Me.lblFClosePrice.TabIndex = 2
        Me.lblFClosePrice.Text = "0.00"
        Me.lblFClosePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(4, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 24)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "LTP"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFTrend
        '
        Me.lblFTrend.BackColor = System.Drawing.Color.Transparent
        Me.lblFTrend.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTrend.ForeColor = System.Drawing.Color.Lime
        Me.lblFTrend.Location = New System.Drawing.Point(170, 30)
        Me.lblFTrend.Name = "lblFTrend"
        Me.lblFTrend.Size = New System.Drawing.Size(64, 24)
        Me.lblFTrend.TabIndex = 5
        Me.lblFTrend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.White
        Me.Label65.Location = New System.Drawing.Point(170, 6)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(64, 24)
        Me.Label65.TabIndex = 4
        Me.Label65.Text = "Trend"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.White
        Me.Label68.Location = New System.Drawing.Point(4, 56)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(81, 24)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "Change Over"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.White
        Me.Label69.Location = New System.Drawing.Point(4, 6)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(81, 24)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "Close Price"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFarMonthSeries
        '
        Me.lblFarMonthSeries.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFarMonthSeries.ForeColor = System.Drawing.Color.White
        Me.lblFarMonthSeries.Location = New System.Drawing.Point(610, 174)
        Me.lblFarMonthSeries.Name = "lblFarMonthSeries"
        Me.lblFarMonthSeries.Size = New System.Drawing.Size(243, 16)
        Me.lblFarMonthSeries.TabIndex = 23
        Me.lblFarMonthSeries.Text = "RBRJAN2009"
        Me.lblFarMonthSeries.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSpreadSeries
        '
        Me.lblSpreadSeries.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpreadSeries.ForeColor = System.Drawing.Color.White
        Me.lblSpreadSeries.Location = New System.Drawing.Point(258, 174)
        Me.lblSpreadSeries.Name = "lblSpreadSeries"
        Me.lblSpreadSeries.Size = New System.Drawing.Size(346, 16)
        Me.lblSpreadSeries.TabIndex = 22
        Me.lblSpreadSeries.Text = "RBRDECJAN2009"
        Me.lblSpreadSeries.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNearMonthSeries
        '
        Me.lblNearMonthSeries.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNearMonthSeries.ForeColor = System.Drawing.Color.White
        Me.lblNearMonthSeries.Location = New System.Drawing.Point(2, 174)
        Me.lblNearMonthSeries.Name = "lblNearMonthSeries"
        Me.lblNearMonthSeries.Size = New System.Drawing.Size(243, 16)
        Me.lblNearMonthSeries.TabIndex = 21
        Me.lblNearMonthSeries.Text = "RBRDEC2009"
        Me.lblNearMonthSeries.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSellBids
        '
        Me.lblSellBids.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSellBids.ForeColor = System.Drawing.Color.White
        Me.lblSellBids.Location = New System.Drawing.Point(5, 32)
        Me.lblSellBids.Name = "lblSellBids"
        Me.lblSellBids.Size = New System.Drawing.Size(114, 16)
        Me.lblSellBids.TabIndex = 24
        Me.lblSellBids.Text = "RBRJAN2009 Bids"
        Me.lblSellBids.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSellOffers
        '
        Me.lblSellOffers.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSellOffers.ForeColor = System.Drawing.Color.White
        Me.lblSellOffers.Location = New System.Drawing.Point(125, 32)
        Me.lblSellOffers.Name = "lblSellOffers"
        Me.lblSellOffers.Size = New System.Drawing.Size(123, 16)
        Me.lblSellOffers.TabIndex = 25
        Me.lblSellOffers.Text = "RBRDEC2009 Offers"
        Me.lblSellOffers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBuyOffers
        '
        Me.lblBuyOffers.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuyOffers.ForeColor = System.Drawing.Color.White
        Me.lblBuyOffers.Location = New System.Drawing.Point(728, 32)
        Me.lblBuyOffers.Name = "lblBuyOffers"
        Me.lblBuyOffers.Size = New System.Drawing.Size(123, 16)
        Me.lblBuyOffers.TabIndex = 27
        Me.lblBuyOffers.Text = "RBRJAN2009 Offers"
        Me.lblBuyOffers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBuyBids
        '
        Me.lblBuyBids.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuyBids.ForeColor = System.Drawing.Color.White
        Me.lblBuyBids.Location = New System.Drawing.Point(608, 32)
        Me.lblBuyBids.Name = "lblBuyBids"
        Me.lblBuyBids.Size = New System.Drawing.Size(114, 16)
        Me.lblBuyBids.TabIndex = 26
        Me.lblBuyBids.Text = "RBRDEC2009 Bids"
        Me.lblBuyBids.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSellFarSidhaBadla
        '
        Me.lblSellFarSidhaBadla.BackColor = System.Drawing.Color.Transparent
        Me.lblSellFarSidhaBadla.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSellFarSidhaBadla.ForeColor = System.Drawing.Color.White
        Me.lblSellFarSidhaBadla.Location = New System.Drawing.Point(256, 32)
        Me.lblSellFarSidhaBadla.Name = "lblSellFarSidhaBadla"
        Me.lblSellFarSidhaBadla.Size = New System.Drawing.Size(172, 16)
        Me.lblSellFarSidhaBadla.TabIndex = 28
        Me.lblSellFarSidhaBadla.Text = "Sell Far (Sidha Badla)"
        Me.lblSellFarSidhaBadla.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuyFarUltaBadl
        '
        Me.lblBuyFarUltaBadl.BackColor = System.Drawing.Color.Transparent
        Me.lblBuyFarUltaBadl.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuyFarUltaBadl.ForeColor = System.Drawing.Color.White
        Me.lblBuyFarUltaBadl.Location = New System.Drawing.Point(430, 32)
        Me.lblBuyFarUltaBadl.Name = "lblBuyFarUltaBadl"
        Me.lblBuyFarUltaBadl.Size = New System.Drawing.Size(172, 16)
        Me.lblBuyFarUltaBadl.TabIndex = 29
        Me.lblBuyFarUltaBadl.Text = "Buy Far (Ulta Badla)"
        Me.lblBuyFarUltaBadl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.Controls.Add(Me.SellGrid1)
        Me.Panel7.Location = New System.Drawing.Point(8, 298)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(243, 75)
        Me.Panel7.TabIndex = 30
        Me.Panel7.TabStop = True
        '
        'SellGrid1
        '
        Me.SellGrid1.AccessibleDescription = "SellGrid"
        Me.SellGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SellGrid1.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SellGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SellGrid1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SellGrid1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SellGrid1.Location = New System.Drawing.Point(0, 0)
        Me.SellGrid1.MoveActiveOnFocus = False
        Me.SellGrid1.Name = "SellGrid1"
        Me.SellGrid1.RetainSelectionBlock = False
        Me.SellGrid1.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SellGrid1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.SellGrid1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SellGrid1_Sheet1})
        Me.SellGrid1.Size = New System.Drawing.Size(243, 75)
        Me.SellGrid1.TabIndex = 20
        Me.SellGrid1.TabStop = False
        Me.SellGrid1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'SellGrid1_Sheet1
        '
        Me.SellGrid1_Sheet1.Reset()
        Me.SellGrid1_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.SellGrid1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SellGrid1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikSpreadGridSkin", System.Drawing.Color.Transparent, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.SellGrid1_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SellGrid1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.SellGrid1_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SellGrid1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.SellGrid1_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SellGrid1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        CType(Me.SellGrid1_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.SellGrid1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SellGrid1_Sheet1.DefaultStyle.Locked = False
        Me.SellGrid1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SellGrid1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        CType(Me.SellGrid1_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SellGrid1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.SellGrid1_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid1_Sheet1.RowHeader.Visible = False
        Me.SellGrid1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.SellGrid1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SellGrid1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.SellGrid1_Sheet1.SheetCornerStyle.Locked = False
        Me.SellGrid1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SellGrid1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SellGrid1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SellGrid1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.SellGrid1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.Controls.Add(Me.SpreadGrid1)
        Me.Panel8.Location = New System.Drawing.Point(258, 298)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(346, 75)
        Me.Panel8.TabIndex = 31
        Me.Panel8.TabStop = True
        '
        'SpreadGrid1
        '
        Me.SpreadGrid1.AccessibleDescription = "SpreadGrid"
        Me.SpreadGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SpreadGrid1.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SpreadGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadGrid1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpreadGrid1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.SpreadGrid1.Location = New System.Drawing.Point(0, 0)
        Me.SpreadGrid1.Name = "SpreadGrid1"
        Me.SpreadGrid1.RetainSelectionBlock = False
        Me.SpreadGrid1.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.SpreadGrid1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.SpreadGrid1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SpreadGrid1_Sheet1})
        Me.SpreadGrid1.Size = New System.Drawing.Size(346, 75)
        Me.SpreadGrid1.TabIndex = 22
        Me.SpreadGrid1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'SpreadGrid1_Sheet1
        '
        Me.SpreadGrid1_Sheet1.Reset()
        Me.SpreadGrid1_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.SpreadGrid1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SpreadGrid1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikSpreadGridSkin", System.Drawing.Color.Transparent, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.SpreadGrid1_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SpreadGrid1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.SpreadGrid1_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SpreadGrid1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.SpreadGrid1_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SpreadGrid1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        CType(Me.SpreadGrid1_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.SpreadGrid1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SpreadGrid1_Sheet1.DefaultStyle.Locked = False
        Me.SpreadGrid1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SpreadGrid1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        CType(Me.SpreadGrid1_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SpreadGrid1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.SpreadGrid1_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid1_Sheet1.RowHeader.Visible = False
        Me.SpreadGrid1_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.SpreadGrid1_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.None
        Me.SpreadGrid1_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.Locked = False
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SpreadGrid1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadGrid1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.SpreadGrid1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.Controls.Add(Me.BuyGrid1)
        Me.Panel9.Location = New System.Drawing.Point(608, 298)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(243, 75)
        Me.Panel9.TabIndex = 32
        Me.Panel9.TabStop = True
        '
        'BuyGrid1
        '
        Me.BuyGrid1.AccessibleDescription = "BuyGrid"
        Me.BuyGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BuyGrid1.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.BuyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BuyGrid1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyGrid1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.BuyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.BuyGrid1.MoveActiveOnFocus = False
        Me.BuyGrid1.Name = "BuyGrid1"
        Me.BuyGrid1.RetainSelectionBlock = False
        Me.BuyGrid1.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.BuyGrid1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.BuyGrid1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.BuyGrid1_Sheet1})
        Me.BuyGrid1.Size = New System.Drawing.Size(243, 75)
        Me.BuyGrid1.TabIndex = 21
        Me.BuyGrid1.TabStop = False
        Me.BuyGrid1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'BuyGrid1_Sheet1
        '
        Me.BuyGrid1_Sheet1.Reset()
        Me.BuyGrid1_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.BuyGrid1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.BuyGrid1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikSpreadGridSkin", System.Drawing.Color.Transparent, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.BuyGrid1_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BuyGrid1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.BuyGrid1_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BuyGrid1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.BuyGrid1_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.BuyGrid1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        CType(Me.BuyGrid1_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.BuyGrid1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.BuyGrid1_Sheet1.DefaultStyle.Locked = False
        Me.BuyGrid1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.BuyGrid1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        CType(Me.BuyGrid1_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.BuyGrid1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.BuyGrid1_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid1_Sheet1.RowHeader.Visible = False
        Me.BuyGrid1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.BuyGrid1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BuyGrid1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.BuyGrid1_Sheet1.SheetCornerStyle.Locked = False
        Me.BuyGrid1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BuyGrid1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.BuyGrid1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.BuyGrid1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.BuyGrid1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'frmMWBBOSpread
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(859, 286)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.lblBuyFarUltaBadl)
        Me.Controls.Add(Me.lblSellFarSidhaBadla)
        Me.Controls.Add(Me.lblBuyOffers)
        Me.Controls.Add(Me.lblBuyBids)
        Me.Controls.Add(Me.lblSellOffers)
        Me.Controls.Add(Me.lblSellBids)
        Me.Controls.Add(Me.lblFarMonthSeries)
        Me.Controls.Add(Me.lblSpreadSeries)
        Me.Controls.Add(Me.lblNearMonthSeries)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.lblBuySeriesCode)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblSellSeriesCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMWBBOSpread"
        Me.Opacity = 0.9
        Me.ShowInTaskbar = False
        Me.Text = "Market Picture"
        Me.Panel1.ResumeLayout(False)
        CType(Me.SellGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SellGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.SpreadGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.SpreadGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.BuyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuyGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        CType(Me.SellGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SellGrid1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        CType(Me.SpreadGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpreadGrid1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        CType(Me.BuyGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuyGrid1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
