<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMWBBO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSeriesCode = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblTradeVol = New System.Windows.Forms.Label()
        Me.lblNoTrades = New System.Windows.Forms.Label()
        Me.lblBuyDepth = New System.Windows.Forms.Label()
        Me.lblLTQ = New System.Windows.Forms.Label()
        Me.lblDayLow = New System.Windows.Forms.Label()
        Me.lblSellDepth = New System.Windows.Forms.Label()
        Me.lblLTP = New System.Windows.Forms.Label()
        Me.lblDayHigh = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BBOGrid = New FarPoint.Win.Spread.FpSpread()
        Me.BBOGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LastTrdTime = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDPRHighVal = New System.Windows.Forms.Label()
        Me.lblDPRLowVal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.BBOGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BBOGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSeriesCode
        '
        Me.lblSeriesCode.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeriesCode.Location = New System.Drawing.Point(12, 5)
        Me.lblSeriesCode.Name = "lblSeriesCode"
        Me.lblSeriesCode.Size = New System.Drawing.Size(330, 16)
        Me.lblSeriesCode.TabIndex = 1
        Me.lblSeriesCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(330, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 16)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Bid Qty"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.Visible = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(382, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 16)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Bid Price"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label21.Visible = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(549, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 16)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Offer Qty"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label22.Visible = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(471, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(78, 16)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Offer Price"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label23.Visible = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(353, 95)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(94, 16)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "Trade Volume"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(453, 95)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(85, 16)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "No. of Trade"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(353, 133)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(85, 16)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = "Day Low"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(8, 173)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(85, 16)
        Me.Label33.TabIndex = 13
        Me.Label33.Text = "Last Trd. Qty"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(353, 57)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(95, 16)
        Me.Label35.TabIndex = 11
        Me.Label35.Text = "Buy Depth"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(453, 133)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(85, 16)
        Me.Label36.TabIndex = 18
        Me.Label36.Text = "Day High"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(131, 173)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(98, 16)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "Last Trd. Price"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(453, 57)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(95, 16)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "Sell Depth"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTradeVol
        '
        Me.lblTradeVol.BackColor = System.Drawing.Color.Transparent
        Me.lblTradeVol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTradeVol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeVol.Location = New System.Drawing.Point(353, 114)
        Me.lblTradeVol.Name = "lblTradeVol"
        Me.lblTradeVol.Size = New System.Drawing.Size(85, 16)
        Me.lblTradeVol.TabIndex = 20
        Me.lblTradeVol.Text = "0.00"
        Me.lblTradeVol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNoTrades
        '
        Me.lblNoTrades.BackColor = System.Drawing.Color.Transparent
        Me.lblNoTrades.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNoTrades.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoTrades.Location = New System.Drawing.Point(453, 114)
        Me.lblNoTrades.Name = "lblNoTrades"
        Me.lblNoTrades.Size = New System.Drawing.Size(85, 16)
        Me.lblNoTrades.TabIndex = 21
        Me.lblNoTrades.Text = "0.00"
        Me.lblNoTrades.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBuyDepth
        '
        Me.lblBuyDepth.BackColor = System.Drawing.Color.Transparent
        Me.lblBuyDepth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBuyDepth.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuyDepth.Location = New System.Drawing.Point(353, 76)
        Me.lblBuyDepth.Name = "lblBuyDepth"
        Me.lblBuyDepth.Size = New System.Drawing.Size(85, 16)
        Me.lblBuyDepth.TabIndex = 23
        Me.lblBuyDepth.Text = "0.00"
        Me.lblBuyDepth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLTQ
        '
        Me.lblLTQ.BackColor = System.Drawing.Color.Transparent
        Me.lblLTQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLTQ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTQ.Location = New System.Drawing.Point(8, 192)
        Me.lblLTQ.Name = "lblLTQ"
        Me.lblLTQ.Size = New System.Drawing.Size(85, 16)
        Me.lblLTQ.TabIndex = 25
        Me.lblLTQ.Text = "0.00"
        Me.lblLTQ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDayLow
        '
        Me.lblDayLow.BackColor = System.Drawing.Color.Transparent
        Me.lblDayLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDayLow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDayLow.Location = New System.Drawing.Point(353, 152)
        Me.lblDayLow.Name = "lblDayLow"
        Me.lblDayLow.Size = New System.Drawing.Size(85, 16)
        Me.lblDayLow.TabIndex = 26
        Me.lblDayLow.Text = "0.0000"
        Me.lblDayLow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSellDepth
        '
        Me.lblSellDepth.BackColor = System.Drawing.Color.Transparent
        Me.lblSellDepth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSellDepth.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSellDepth.Location = New System.Drawing.Point(453, 76)
        Me.lblSellDepth.Name = "lblSellDepth"
        Me.lblSellDepth.Size = New System.Drawing.Size(85, 16)
        Me.lblSellDepth.TabIndex = 27
        Me.lblSellDepth.Text = "0.00"
        Me.lblSellDepth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLTP
        '
        Me.lblLTP.BackColor = System.Drawing.Color.Transparent
        Me.lblLTP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLTP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTP.Location = New System.Drawing.Point(131, 192)
        Me.lblLTP.Name = "lblLTP"
        Me.lblLTP.Size = New System.Drawing.Size(85, 16)
        Me.lblLTP.TabIndex = 29
        Me.lblLTP.Text = "0.0000"
        Me.lblLTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDayHigh
        '
        Me.lblDayHigh.BackColor = System.Drawing.Color.Transparent
        Me.lblDayHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDayHigh.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDayHigh.Location = New System.Drawing.Point(453, 152)
        Me.lblDayHigh.Name = "lblDayHigh"
        Me.lblDayHigh.Size = New System.Drawing.Size(85, 16)
        Me.lblDayHigh.TabIndex = 30
        Me.lblDayHigh.Text = "0.0000"
        Me.lblDayHigh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Tan
        Me.TextBox1.ForeColor = System.Drawing.Color.Tan
        Me.TextBox1.Location = New System.Drawing.Point(625, 1)
        Me.TextBox1.MaxLength = 1
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(0, 20)
        Me.TextBox1.TabIndex = 2
        '
        'BBOGrid
        '
        Me.BBOGrid.AccessibleDescription = "BBOGrid"
        Me.BBOGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BBOGrid.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.BBOGrid.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BBOGrid.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.BBOGrid.Location = New System.Drawing.Point(8, 24)
        Me.BBOGrid.MoveActiveOnFocus = False
        Me.BBOGrid.Name = "BBOGrid"
        Me.BBOGrid.RetainSelectionBlock = False
        Me.BBOGrid.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.BBOGrid.SelectionBlockOptions = CType((FarPoint.Win.Spread.SelectionBlockOptions.Rows Or FarPoint.Win.Spread.SelectionBlockOptions.Sheet), FarPoint.Win.Spread.SelectionBlockOptions)
        Me.BBOGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.BBOGrid_Sheet1})
        Me.BBOGrid.Size = New System.Drawing.Size(334, 143)
        Me.BBOGrid.TabIndex = 0
        Me.BBOGrid.TabStop = False
        Me.BBOGrid.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'BBOGrid_Sheet1
        '
        Me.BBOGrid_Sheet1.Reset()
        Me.BBOGrid_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.BBOGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.BBOGrid_Sheet1.ColumnCount = 4
        Me.BBOGrid_Sheet1.ColumnHeader.RowCount = 0
        Me.BBOGrid_Sheet1.RowCount = 5
        Me.BBOGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikBBoGridSkin", System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.White, System.Drawing.Color.Transparent, FarPoint.Win.Spread.GridLines.None, System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Black, True, False, False, True, False, True, False, False, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.BBOGrid_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.BBOGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BBOGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.BBOGrid_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[False]
        Me.BBOGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BBOGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.BBOGrid_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.BBOGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.BBOGrid_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.Transparent)
        Me.BBOGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.BBOGrid_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.BBOGrid_Sheet1.DefaultStyle.Locked = False
        Me.BBOGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BBOGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.BBOGrid_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.BBOGrid_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.BBOGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.RowHeader.Visible = False
        Me.BBOGrid_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.BBOGrid_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.Both
        Me.BBOGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.BBOGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Transparent
        Me.BBOGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BBOGrid_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.BBOGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.BBOGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.BBOGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.BBOGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.BBOGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.Transparent)
        Me.BBOGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(243, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 16)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Last Trd. Time"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LastTrdTime
        '
        Me.LastTrdTime.BackColor = System.Drawing.Color.Transparent
        Me.LastTrdTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LastTrdTime.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastTrdTime.Location = New System.Drawing.Point(257, 192)
        Me.LastTrdTime.Name = "LastTrdTime"
        Me.LastTrdTime.Size = New System.Drawing.Size(85, 16)
        Me.LastTrdTime.TabIndex = 32
        Me.LastTrdTime.Text = "00:00:00"
        Me.LastTrdTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(353, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Upper Cap."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDPRHighVal
        '
        Me.lblDPRHighVal.BackColor = System.Drawing.Color.Transparent
        Me.lblDPRHighVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDPRHighVal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDPRHighVal.Location = New System.Drawing.Point(353, 190)
        Me.lblDPRHighVal.Name = "lblDPRHighVal"
        Me.lblDPRHighVal.Size = New System.Drawing.Size(85, 16)
        Me.lblDPRHighVal.TabIndex = 35
        Me.lblDPRHighVal.Text = "0.00"
        Me.lblDPRHighVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDPRLowVal
        '
        Me.lblDPRLowVal.BackColor = System.Drawing.Color.Transparent
        Me.lblDPRLowVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDPRLowVal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDPRLowVal.Location = New System.Drawing.Point(453, 190)
        Me.lblDPRLowVal.Name = "lblDPRLowVal"
        Me.lblDPRLowVal.Size = New System.Drawing.Size(85, 16)
        Me.lblDPRLowVal.TabIndex = 38
        Me.lblDPRLowVal.Text = "0.0000"
        Me.lblDPRLowVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(453, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 16)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Lower Cap."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(830, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "Button1"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmMWBBO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(553, 219)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblDPRLowVal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblDPRHighVal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LastTrdTime)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BBOGrid)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblDayHigh)
        Me.Controls.Add(Me.lblLTP)
        Me.Controls.Add(Me.lblSellDepth)
        Me.Controls.Add(Me.lblDayLow)
        Me.Controls.Add(Me.lblLTQ)
        Me.Controls.Add(Me.lblBuyDepth)
        Me.Controls.Add(Me.lblNoTrades)
        Me.Controls.Add(Me.lblTradeVol)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.lblSeriesCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMWBBO"
        Me.Opacity = 0.9R
        Me.ShowInTaskbar = False
        Me.Text = "Market Picture"
        CType(Me.BBOGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BBOGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSeriesCode As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents lblTradeVol As System.Windows.Forms.Label
    Friend WithEvents lblNoTrades As System.Windows.Forms.Label
    Friend WithEvents lblBuyDepth As System.Windows.Forms.Label
    Friend WithEvents lblLTQ As System.Windows.Forms.Label
    Friend WithEvents lblDayLow As System.Windows.Forms.Label
    Friend WithEvents lblSellDepth As System.Windows.Forms.Label
    Friend WithEvents lblLTP As System.Windows.Forms.Label
    Friend WithEvents lblDayHigh As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BBOGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents BBOGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LastTrdTime As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDPRHighVal As System.Windows.Forms.Label
    Friend WithEvents lblDPRLowVal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
