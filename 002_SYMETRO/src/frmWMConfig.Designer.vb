Partial Class frmWMConfig
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWMConfig))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnHBG = New System.Windows.Forms.Button()
        Me.btnHFG = New System.Windows.Forms.Button()
        Me.lblHBG = New System.Windows.Forms.Label()
        Me.lblHDFG = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtMWName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnERBG = New System.Windows.Forms.Button()
        Me.btnERFG = New System.Windows.Forms.Button()
        Me.lblERBG = New System.Windows.Forms.Label()
        Me.lblERowFG = New System.Windows.Forms.Label()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnSRBG = New System.Windows.Forms.Button()
        Me.btnSRFG = New System.Windows.Forms.Button()
        Me.btnBG = New System.Windows.Forms.Button()
        Me.btnFG = New System.Windows.Forms.Button()
        Me.ChkBlnkLine = New System.Windows.Forms.CheckBox()
        Me.ChkSetDef = New System.Windows.Forms.CheckBox()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSRowBG = New System.Windows.Forms.Label()
        Me.lblSRowFG = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblBackColor = New System.Windows.Forms.Label()
        Me.lblForeColor = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.udFrozenCl = New System.Windows.Forms.NumericUpDown()
        Me.udZoomFactor = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnSrUnmarkAll = New System.Windows.Forms.Button()
        Me.btnSrMarkAll = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ChkTouchLine = New System.Windows.Forms.CheckBox()
        Me.SeriesGrid = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuSrMarkAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSrUnMarkAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.NewSeriesGrid = New FarPoint.Win.Spread.FpSpread()
        Me.NewSeriesGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.BtnCCLsBG = New System.Windows.Forms.Button()
        Me.BtnCCLsFG = New System.Windows.Forms.Button()
        Me.BtnCCGrBG = New System.Windows.Forms.Button()
        Me.BtnCCGrFG = New System.Windows.Forms.Button()
        Me.BtnCCSBG = New System.Windows.Forms.Button()
        Me.BtnCCSFG = New System.Windows.Forms.Button()
        Me.CmbCLUComp = New System.Windows.Forms.ComboBox()
        Me.cmbClUChange = New System.Windows.Forms.ComboBox()
        Me.ColorGrid = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnucopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnclmUnMarkAll = New System.Windows.Forms.Button()
        Me.btnclmMarkAll = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.ExpGrid = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuClMarkAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuClUnMarkAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.NewExpGrid = New FarPoint.Win.Spread.FpSpread()
        Me.NewExpGrid_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RViewer = New System.Windows.Forms.RichTextBox()
        Me.btnConfirm = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblExpDet = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.ClDColor = New System.Windows.Forms.ColorDialog()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.udFrozenCl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udZoomFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.SeriesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.SeriesGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewSeriesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewSeriesGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.ColorGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.ColorGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.ExpGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip3.SuspendLayout()
        CType(Me.ExpGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewExpGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewExpGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 314)
        Me.Panel1.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(578, 314)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage1.Size = New System.Drawing.Size(570, 284)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.btnHBG)
        Me.Panel4.Controls.Add(Me.btnHFG)
        Me.Panel4.Controls.Add(Me.lblHBG)
        Me.Panel4.Controls.Add(Me.lblHDFG)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.txtMWName)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.btnERBG)
        Me.Panel4.Controls.Add(Me.btnERFG)
        Me.Panel4.Controls.Add(Me.lblERBG)
        Me.Panel4.Controls.Add(Me.lblERowFG)
        Me.Panel4.Controls.Add(Me.btnFont)
        Me.Panel4.Controls.Add(Me.btnSRBG)
        Me.Panel4.Controls.Add(Me.btnSRFG)
        Me.Panel4.Controls.Add(Me.btnBG)
        Me.Panel4.Controls.Add(Me.btnFG)
        Me.Panel4.Controls.Add(Me.ChkBlnkLine)
        Me.Panel4.Controls.Add(Me.ChkSetDef)
        Me.Panel4.Controls.Add(Me.lblFont)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.lblSRowBG)
        Me.Panel4.Controls.Add(Me.lblSRowFG)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.lblBackColor)
        Me.Panel4.Controls.Add(Me.lblForeColor)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.udFrozenCl)
        Me.Panel4.Controls.Add(Me.udZoomFactor)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(564, 278)
        Me.Panel4.TabIndex = 14
        '
        'btnHBG
        '
        Me.btnHBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHBG.ForeColor = System.Drawing.Color.Black
        Me.btnHBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHBG.Location = New System.Drawing.Point(276, 111)
        Me.btnHBG.Name = "btnHBG"
        Me.btnHBG.Size = New System.Drawing.Size(20, 17)
        Me.btnHBG.TabIndex = 12
        Me.btnHBG.Text = "..."
        Me.btnHBG.UseVisualStyleBackColor = True
        '
        'btnHFG
        '
        Me.btnHFG.FlatAppearance.BorderSize = 2
        Me.btnHFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHFG.ForeColor = System.Drawing.Color.Black
        Me.btnHFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHFG.Location = New System.Drawing.Point(276, 89)
        Me.btnHFG.Name = "btnHFG"
        Me.btnHFG.Size = New System.Drawing.Size(20, 17)
        Me.btnHFG.TabIndex = 9
        Me.btnHFG.Text = "..."
        Me.btnHFG.UseVisualStyleBackColor = True
        '
        'lblHBG
        '
        Me.lblHBG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblHBG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHBG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHBG.Location = New System.Drawing.Point(141, 111)
        Me.lblHBG.Name = "lblHBG"
        Me.lblHBG.Size = New System.Drawing.Size(135, 17)
        Me.lblHBG.TabIndex = 11
        Me.lblHBG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHDFG
        '
        Me.lblHDFG.BackColor = System.Drawing.SystemColors.Control
        Me.lblHDFG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblHDFG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHDFG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHDFG.Location = New System.Drawing.Point(141, 89)
        Me.lblHDFG.Name = "lblHDFG"
        Me.lblHDFG.Size = New System.Drawing.Size(135, 17)
        Me.lblHDFG.TabIndex = 8
        Me.lblHDFG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(5, 112)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 16)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Header Background"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(5, 89)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(135, 16)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Header Foreground"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMWName
        '
        Me.txtMWName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMWName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtMWName.Location = New System.Drawing.Point(141, 14)
        Me.txtMWName.MaxLength = 20
        Me.txtMWName.Name = "txtMWName"
        Me.txtMWName.Size = New System.Drawing.Size(185, 20)
        Me.txtMWName.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.Location = New System.Drawing.Point(357, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 14)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "&Even Rows"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label13.Location = New System.Drawing.Point(185, 132)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 14)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "&Odd Rows"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnERBG
        '
        Me.btnERBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnERBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnERBG.ForeColor = System.Drawing.Color.Black
        Me.btnERBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnERBG.Location = New System.Drawing.Point(458, 175)
        Me.btnERBG.Name = "btnERBG"
        Me.btnERBG.Size = New System.Drawing.Size(20, 17)
        Me.btnERBG.TabIndex = 24
        Me.btnERBG.Text = "..."
        Me.btnERBG.UseVisualStyleBackColor = True
        '
        'btnERFG
        '
        Me.btnERFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnERFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnERFG.ForeColor = System.Drawing.Color.Black
        Me.btnERFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnERFG.Location = New System.Drawing.Point(458, 152)
        Me.btnERFG.Name = "btnERFG"
        Me.btnERFG.Size = New System.Drawing.Size(20, 17)
        Me.btnERFG.TabIndex = 19
        Me.btnERFG.Text = "..."
        Me.btnERFG.UseVisualStyleBackColor = True
        '
        'lblERBG
        '
        Me.lblERBG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblERBG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblERBG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblERBG.Location = New System.Drawing.Point(323, 175)
        Me.lblERBG.Name = "lblERBG"
        Me.lblERBG.Size = New System.Drawing.Size(135, 17)
        Me.lblERBG.TabIndex = 23
        Me.lblERBG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblERowFG
        '
        Me.lblERowFG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblERowFG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblERowFG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblERowFG.Location = New System.Drawing.Point(323, 152)
        Me.lblERowFG.Name = "lblERowFG"
        Me.lblERowFG.Size = New System.Drawing.Size(135, 17)
        Me.lblERowFG.TabIndex = 18
        Me.lblERowFG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFont
        '
        Me.btnFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFont.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFont.ForeColor = System.Drawing.Color.Black
        Me.btnFont.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFont.Location = New System.Drawing.Point(458, 201)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(20, 17)
        Me.btnFont.TabIndex = 35
        Me.btnFont.Text = "..."
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'btnSRBG
        '
        Me.btnSRBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSRBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSRBG.ForeColor = System.Drawing.Color.Black
        Me.btnSRBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSRBG.Location = New System.Drawing.Point(544, 63)
        Me.btnSRBG.Name = "btnSRBG"
        Me.btnSRBG.Size = New System.Drawing.Size(20, 17)
        Me.btnSRBG.TabIndex = 31
        Me.btnSRBG.Text = "..."
        Me.btnSRBG.UseVisualStyleBackColor = True
        Me.btnSRBG.Visible = False
        '
        'btnSRFG
        '
        Me.btnSRFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSRFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSRFG.ForeColor = System.Drawing.Color.Black
        Me.btnSRFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSRFG.Location = New System.Drawing.Point(544, 40)
        Me.btnSRFG.Name = "btnSRFG"
        Me.btnSRFG.Size = New System.Drawing.Size(20, 17)
        Me.btnSRFG.TabIndex = 27
        Me.btnSRFG.Text = "..."
        Me.btnSRFG.UseVisualStyleBackColor = True
        Me.btnSRFG.Visible = False
        '
        'btnBG
        '
        Me.btnBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBG.ForeColor = System.Drawing.Color.Black
        Me.btnBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBG.Location = New System.Drawing.Point(276, 175)
        Me.btnBG.Name = "btnBG"
        Me.btnBG.Size = New System.Drawing.Size(20, 17)
        Me.btnBG.TabIndex = 22
        Me.btnBG.Text = "..."
        Me.btnBG.UseVisualStyleBackColor = True
        '
        'btnFG
        '
        Me.btnFG.FlatAppearance.BorderSize = 2
        Me.btnFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFG.ForeColor = System.Drawing.Color.Black
        Me.btnFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFG.Location = New System.Drawing.Point(276, 152)
        Me.btnFG.Name = "btnFG"
        Me.btnFG.Size = New System.Drawing.Size(20, 17)
        Me.btnFG.TabIndex = 17
        Me.btnFG.Text = "..."
        Me.btnFG.UseVisualStyleBackColor = True
        '
        'ChkBlnkLine
        '
        Me.ChkBlnkLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkBlnkLine.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBlnkLine.Location = New System.Drawing.Point(326, 241)
        Me.ChkBlnkLine.Name = "ChkBlnkLine"
        Me.ChkBlnkLine.Size = New System.Drawing.Size(235, 17)
        Me.ChkBlnkLine.TabIndex = 32
        Me.ChkBlnkLine.Text = "Insert Blank Line After Each Product"
        Me.ChkBlnkLine.UseVisualStyleBackColor = True
        Me.ChkBlnkLine.Visible = False
        '
        'ChkSetDef
        '
        Me.ChkSetDef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSetDef.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSetDef.Location = New System.Drawing.Point(8, 221)
        Me.ChkSetDef.Name = "ChkSetDef"
        Me.ChkSetDef.Size = New System.Drawing.Size(108, 17)
        Me.ChkSetDef.TabIndex = 28
        Me.ChkSetDef.Text = "Set As Default"
        Me.ChkSetDef.UseVisualStyleBackColor = True
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.Color.White
        Me.lblFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFont.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFont.Location = New System.Drawing.Point(138, 201)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(316, 17)
        Me.lblFont.TabIndex = 34
        Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(5, 199)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 16)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Font"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSRowBG
        '
        Me.lblSRowBG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSRowBG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSRowBG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSRowBG.Location = New System.Drawing.Point(409, 63)
        Me.lblSRowBG.Name = "lblSRowBG"
        Me.lblSRowBG.Size = New System.Drawing.Size(135, 17)
        Me.lblSRowBG.TabIndex = 30
        Me.lblSRowBG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSRowBG.Visible = False
        '
        'lblSRowFG
        '
        Me.lblSRowFG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSRowFG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSRowFG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSRowFG.Location = New System.Drawing.Point(409, 40)
        Me.lblSRowFG.Name = "lblSRowFG"
        Me.lblSRowFG.Size = New System.Drawing.Size(135, 17)
        Me.lblSRowFG.TabIndex = 26
        Me.lblSRowFG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSRowFG.Visible = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(273, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(135, 16)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Selected Row B/G"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(273, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(135, 16)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Selected Row F/G"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Visible = False
        '
        'lblBackColor
        '
        Me.lblBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBackColor.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBackColor.Location = New System.Drawing.Point(141, 175)
        Me.lblBackColor.Name = "lblBackColor"
        Me.lblBackColor.Size = New System.Drawing.Size(135, 17)
        Me.lblBackColor.TabIndex = 21
        Me.lblBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblForeColor
        '
        Me.lblForeColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblForeColor.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForeColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForeColor.Location = New System.Drawing.Point(141, 152)
        Me.lblForeColor.Name = "lblForeColor"
        Me.lblForeColor.Size = New System.Drawing.Size(135, 17)
        Me.lblForeColor.TabIndex = 16
        Me.lblForeColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(5, 175)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Normal Background"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(5, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Normal Foreground"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(5, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Zoom Level"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(5, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Frozen Colums"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udFrozenCl
        '
        Me.udFrozenCl.BackColor = System.Drawing.Color.White
        Me.udFrozenCl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.udFrozenCl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udFrozenCl.ForeColor = System.Drawing.Color.Black
        Me.udFrozenCl.Location = New System.Drawing.Point(141, 42)
        Me.udFrozenCl.Maximum = New Decimal(New Integer() {40, 0, 0, 65536})
        Me.udFrozenCl.Name = "udFrozenCl"
        Me.udFrozenCl.Size = New System.Drawing.Size(49, 16)
        Me.udFrozenCl.TabIndex = 4
        Me.udFrozenCl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udFrozenCl.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'udZoomFactor
        '
        Me.udZoomFactor.BackColor = System.Drawing.Color.White
        Me.udZoomFactor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.udZoomFactor.DecimalPlaces = 1
        Me.udZoomFactor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udZoomFactor.ForeColor = System.Drawing.Color.Black
        Me.udZoomFactor.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udZoomFactor.Location = New System.Drawing.Point(141, 66)
        Me.udZoomFactor.Maximum = New Decimal(New Integer() {40, 0, 0, 65536})
        Me.udZoomFactor.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.udZoomFactor.Name = "udZoomFactor"
        Me.udZoomFactor.Size = New System.Drawing.Size(49, 16)
        Me.udZoomFactor.TabIndex = 6
        Me.udZoomFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udZoomFactor.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Market Watch Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblSearch)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.btnSrUnmarkAll)
        Me.TabPage2.Controls.Add(Me.btnSrMarkAll)
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.SeriesGrid)
        Me.TabPage2.Controls.Add(Me.NewSeriesGrid)
        Me.TabPage2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage2.Size = New System.Drawing.Size(570, 284)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Contracts"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblSearch
        '
        Me.lblSearch.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblSearch.Location = New System.Drawing.Point(57, 7)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(411, 15)
        Me.lblSearch.TabIndex = 46
        Me.lblSearch.Text = "Search"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label10.Location = New System.Drawing.Point(3, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 15)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "Search"
        '
        'btnSrUnmarkAll
        '
        Me.btnSrUnmarkAll.Location = New System.Drawing.Point(474, 229)
        Me.btnSrUnmarkAll.Name = "btnSrUnmarkAll"
        Me.btnSrUnmarkAll.Size = New System.Drawing.Size(75, 23)
        Me.btnSrUnmarkAll.TabIndex = 44
        Me.btnSrUnmarkAll.Text = "Unmark All"
        Me.btnSrUnmarkAll.UseVisualStyleBackColor = True
        '
        'btnSrMarkAll
        '
        Me.btnSrMarkAll.Location = New System.Drawing.Point(474, 200)
        Me.btnSrMarkAll.Name = "btnSrMarkAll"
        Me.btnSrMarkAll.Size = New System.Drawing.Size(75, 23)
        Me.btnSrMarkAll.TabIndex = 43
        Me.btnSrMarkAll.Text = "Mark All"
        Me.btnSrMarkAll.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ChkTouchLine)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(3, 254)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(554, 27)
        Me.Panel6.TabIndex = 37
        '
        'ChkTouchLine
        '
        Me.ChkTouchLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkTouchLine.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTouchLine.Location = New System.Drawing.Point(8, 5)
        Me.ChkTouchLine.Name = "ChkTouchLine"
        Me.ChkTouchLine.Size = New System.Drawing.Size(213, 17)
        Me.ChkTouchLine.TabIndex = 33
        Me.ChkTouchLine.Text = "Touch Line Active Contract"
        Me.ChkTouchLine.UseVisualStyleBackColor = True
        '
        'SeriesGrid
        '
        Me.SeriesGrid.AccessibleDescription = "SeriesGrid"
        Me.SeriesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SeriesGrid.ContextMenuStrip = Me.ContextMenuStrip2
        Me.SeriesGrid.Location = New System.Drawing.Point(3, 25)
        Me.SeriesGrid.Name = "SeriesGrid"
        Me.SeriesGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SeriesGrid_Sheet1})
        Me.SeriesGrid.Size = New System.Drawing.Size(465, 225)
        Me.SeriesGrid.TabIndex = 36
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSrMarkAll, Me.MnuSrUnMarkAll})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(134, 48)
        '
        'MnuSrMarkAll
        '
        Me.MnuSrMarkAll.Name = "MnuSrMarkAll"
        Me.MnuSrMarkAll.Size = New System.Drawing.Size(133, 22)
        Me.MnuSrMarkAll.Text = "Mark All"
        '
        'MnuSrUnMarkAll
        '
        Me.MnuSrUnMarkAll.Name = "MnuSrUnMarkAll"
        Me.MnuSrUnMarkAll.Size = New System.Drawing.Size(133, 22)
        Me.MnuSrUnMarkAll.Text = "UnMark All"
        '
        'SeriesGrid_Sheet1
        '
        Me.SeriesGrid_Sheet1.Reset()
        Me.SeriesGrid_Sheet1.SheetName = "Sheet1"
        Me.SeriesGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SeriesGrid_Sheet1.RowHeader.ColumnCount = 0
        Me.SeriesGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikGridSkin", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, True, True, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.SeriesGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SeriesGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.SeriesGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SeriesGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.SeriesGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SeriesGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        CType(Me.SeriesGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SeriesGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.SeriesGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SeriesGrid_Sheet1.DefaultStyle.Locked = False
        Me.SeriesGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SeriesGrid_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        CType(Me.SeriesGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.SeriesGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SeriesGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.SeriesGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Silver
        Me.SeriesGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SeriesGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.SeriesGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SeriesGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.SeriesGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.SeriesGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'NewSeriesGrid
        '
        Me.NewSeriesGrid.AccessibleDescription = "NewSeriesGrid"
        Me.NewSeriesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NewSeriesGrid.Dock = System.Windows.Forms.DockStyle.Right
        Me.NewSeriesGrid.Location = New System.Drawing.Point(557, 3)
        Me.NewSeriesGrid.Name = "NewSeriesGrid"
        Me.NewSeriesGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.NewSeriesGrid_Sheet1})
        Me.NewSeriesGrid.Size = New System.Drawing.Size(10, 278)
        Me.NewSeriesGrid.TabIndex = 31
        Me.NewSeriesGrid.Visible = False
        '
        'NewSeriesGrid_Sheet1
        '
        Me.NewSeriesGrid_Sheet1.Reset()
        Me.NewSeriesGrid_Sheet1.SheetName = "Sheet1"
        Me.NewSeriesGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.NewSeriesGrid_Sheet1.RowHeader.ColumnCount = 0
        Me.NewSeriesGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikGridSkin", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, True, True, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.NewSeriesGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.NewSeriesGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewSeriesGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.NewSeriesGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.NewSeriesGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewSeriesGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.NewSeriesGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewSeriesGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.NewSeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NewSeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.NewSeriesGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewSeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.NewSeriesGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewSeriesGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        CType(Me.NewSeriesGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewSeriesGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.NewSeriesGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.NewSeriesGrid_Sheet1.DefaultStyle.Locked = False
        Me.NewSeriesGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewSeriesGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.NewSeriesGrid_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        CType(Me.NewSeriesGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewSeriesGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.NewSeriesGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NewSeriesGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.NewSeriesGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewSeriesGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.NewSeriesGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.NewSeriesGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewSeriesGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.NewSeriesGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Silver
        Me.NewSeriesGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.NewSeriesGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.NewSeriesGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewSeriesGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.NewSeriesGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewSeriesGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.NewSeriesGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(570, 284)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Color"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.BtnCCLsBG)
        Me.Panel5.Controls.Add(Me.BtnCCLsFG)
        Me.Panel5.Controls.Add(Me.BtnCCGrBG)
        Me.Panel5.Controls.Add(Me.BtnCCGrFG)
        Me.Panel5.Controls.Add(Me.BtnCCSBG)
        Me.Panel5.Controls.Add(Me.BtnCCSFG)
        Me.Panel5.Controls.Add(Me.CmbCLUComp)
        Me.Panel5.Controls.Add(Me.cmbClUChange)
        Me.Panel5.Controls.Add(Me.ColorGrid)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(570, 284)
        Me.Panel5.TabIndex = 0
        '
        'BtnCCLsBG
        '
        Me.BtnCCLsBG.FlatAppearance.BorderSize = 2
        Me.BtnCCLsBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCCLsBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCCLsBG.ForeColor = System.Drawing.Color.Black
        Me.BtnCCLsBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCCLsBG.Location = New System.Drawing.Point(518, 43)
        Me.BtnCCLsBG.Name = "BtnCCLsBG"
        Me.BtnCCLsBG.Size = New System.Drawing.Size(20, 17)
        Me.BtnCCLsBG.TabIndex = 67
        Me.BtnCCLsBG.Text = "..."
        Me.BtnCCLsBG.UseVisualStyleBackColor = True
        Me.BtnCCLsBG.Visible = False
        '
        'BtnCCLsFG
        '
        Me.BtnCCLsFG.FlatAppearance.BorderSize = 2
        Me.BtnCCLsFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCCLsFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCCLsFG.ForeColor = System.Drawing.Color.Black
        Me.BtnCCLsFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCCLsFG.Location = New System.Drawing.Point(458, 43)
        Me.BtnCCLsFG.Name = "BtnCCLsFG"
        Me.BtnCCLsFG.Size = New System.Drawing.Size(20, 17)
        Me.BtnCCLsFG.TabIndex = 66
        Me.BtnCCLsFG.Text = "..."
        Me.BtnCCLsFG.UseVisualStyleBackColor = True
        Me.BtnCCLsFG.Visible = False
        '
        'BtnCCGrBG
        '
        Me.BtnCCGrBG.FlatAppearance.BorderSize = 2
        Me.BtnCCGrBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCCGrBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCCGrBG.ForeColor = System.Drawing.Color.Black
        Me.BtnCCGrBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCCGrBG.Location = New System.Drawing.Point(399, 43)
        Me.BtnCCGrBG.Name = "BtnCCGrBG"
        Me.BtnCCGrBG.Size = New System.Drawing.Size(20, 17)
        Me.BtnCCGrBG.TabIndex = 65
        Me.BtnCCGrBG.Text = "..."
        Me.BtnCCGrBG.UseVisualStyleBackColor = True
        Me.BtnCCGrBG.Visible = False
        '
        'BtnCCGrFG
        '
        Me.BtnCCGrFG.FlatAppearance.BorderSize = 2
        Me.BtnCCGrFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCCGrFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCCGrFG.ForeColor = System.Drawing.Color.Black
        Me.BtnCCGrFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCCGrFG.Location = New System.Drawing.Point(341, 43)
        Me.BtnCCGrFG.Name = "BtnCCGrFG"
        Me.BtnCCGrFG.Size = New System.Drawing.Size(20, 17)
        Me.BtnCCGrFG.TabIndex = 64
        Me.BtnCCGrFG.Text = "..."
        Me.BtnCCGrFG.UseVisualStyleBackColor = True
        Me.BtnCCGrFG.Visible = False
        '
        'BtnCCSBG
        '
        Me.BtnCCSBG.FlatAppearance.BorderSize = 2
        Me.BtnCCSBG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCCSBG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCCSBG.ForeColor = System.Drawing.Color.Black
        Me.BtnCCSBG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCCSBG.Location = New System.Drawing.Point(280, 43)
        Me.BtnCCSBG.Name = "BtnCCSBG"
        Me.BtnCCSBG.Size = New System.Drawing.Size(20, 17)
        Me.BtnCCSBG.TabIndex = 63
        Me.BtnCCSBG.Text = "..."
        Me.BtnCCSBG.UseVisualStyleBackColor = True
        Me.BtnCCSBG.Visible = False
        '
        'BtnCCSFG
        '
        Me.BtnCCSFG.FlatAppearance.BorderSize = 2
        Me.BtnCCSFG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCCSFG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCCSFG.ForeColor = System.Drawing.Color.Black
        Me.BtnCCSFG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCCSFG.Location = New System.Drawing.Point(219, 43)
        Me.BtnCCSFG.Name = "BtnCCSFG"
        Me.BtnCCSFG.Size = New System.Drawing.Size(20, 17)
        Me.BtnCCSFG.TabIndex = 62
        Me.BtnCCSFG.Text = "..."
        Me.BtnCCSFG.UseVisualStyleBackColor = True
        Me.BtnCCSFG.Visible = False
        '
        'CmbCLUComp
        '
        Me.CmbCLUComp.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCLUComp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbCLUComp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCLUComp.ForeColor = System.Drawing.Color.RoyalBlue
        Me.CmbCLUComp.FormattingEnabled = True
        Me.CmbCLUComp.Items.AddRange(New Object() {"Customer", "Supplier", "Bank A/c", "Cash A/c", "Income", "Expense", "Sales A/c", "Purchase A/c", "Tax & Duty A/c", "Others"})
        Me.CmbCLUComp.Location = New System.Drawing.Point(242, 21)
        Me.CmbCLUComp.MaxLength = 40
        Me.CmbCLUComp.Name = "CmbCLUComp"
        Me.CmbCLUComp.Size = New System.Drawing.Size(181, 21)
        Me.CmbCLUComp.TabIndex = 61
        Me.CmbCLUComp.Visible = False
        '
        'cmbClUChange
        '
        Me.cmbClUChange.BackColor = System.Drawing.SystemColors.Window
        Me.cmbClUChange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbClUChange.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbClUChange.ForeColor = System.Drawing.Color.RoyalBlue
        Me.cmbClUChange.FormattingEnabled = True
        Me.cmbClUChange.Items.AddRange(New Object() {"Customer", "Supplier", "Bank A/c", "Cash A/c", "Income", "Expense", "Sales A/c", "Purchase A/c", "Tax & Duty A/c", "Others"})
        Me.cmbClUChange.Location = New System.Drawing.Point(60, 21)
        Me.cmbClUChange.MaxLength = 40
        Me.cmbClUChange.Name = "cmbClUChange"
        Me.cmbClUChange.Size = New System.Drawing.Size(181, 21)
        Me.cmbClUChange.TabIndex = 60
        Me.cmbClUChange.Visible = False
        '
        'ColorGrid
        '
        Me.ColorGrid.AccessibleDescription = "ColorGrid"
        Me.ColorGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ColorGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColorGrid.Location = New System.Drawing.Point(0, 0)
        Me.ColorGrid.Name = "ColorGrid"
        Me.ColorGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.ColorGrid_Sheet1})
        Me.ColorGrid.Size = New System.Drawing.Size(570, 284)
        Me.ColorGrid.TabIndex = 68
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuClear, Me.Mnucopy, Me.MnuPaste})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(103, 70)
        '
        'MnuClear
        '
        Me.MnuClear.Name = "MnuClear"
        Me.MnuClear.Size = New System.Drawing.Size(102, 22)
        Me.MnuClear.Text = "Clear"
        '
        'Mnucopy
        '
        Me.Mnucopy.Name = "Mnucopy"
        Me.Mnucopy.Size = New System.Drawing.Size(102, 22)
        Me.Mnucopy.Text = "Copy"
        '
        'MnuPaste
        '
        Me.MnuPaste.Name = "MnuPaste"
        Me.MnuPaste.Size = New System.Drawing.Size(102, 22)
        Me.MnuPaste.Text = "Paste"
        '
        'ColorGrid_Sheet1
        '
        Me.ColorGrid_Sheet1.Reset()
        Me.ColorGrid_Sheet1.SheetName = "Sheet1"
        Me.ColorGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.ColorGrid_Sheet1.RowHeader.ColumnCount = 0
        Me.ColorGrid_Sheet1.Cells.Get(0, 0).BackColor = System.Drawing.Color.White
        Me.ColorGrid_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.ColorGrid_Sheet1.SheetCornerStyleName = "Column Header"
        Me.ColorGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnclmUnMarkAll)
        Me.TabPage4.Controls.Add(Me.btnclmMarkAll)
        Me.TabPage4.Controls.Add(Me.btnReset)
        Me.TabPage4.Controls.Add(Me.btnMoveDown)
        Me.TabPage4.Controls.Add(Me.btnMoveUp)
        Me.TabPage4.Controls.Add(Me.ExpGrid)
        Me.TabPage4.Controls.Add(Me.NewExpGrid)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(570, 284)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Column"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnclmUnMarkAll
        '
        Me.btnclmUnMarkAll.Location = New System.Drawing.Point(469, 258)
        Me.btnclmUnMarkAll.Name = "btnclmUnMarkAll"
        Me.btnclmUnMarkAll.Size = New System.Drawing.Size(75, 23)
        Me.btnclmUnMarkAll.TabIndex = 46
        Me.btnclmUnMarkAll.Text = "Unmark All"
        Me.btnclmUnMarkAll.UseVisualStyleBackColor = True
        '
        'btnclmMarkAll
        '
        Me.btnclmMarkAll.Location = New System.Drawing.Point(469, 229)
        Me.btnclmMarkAll.Name = "btnclmMarkAll"
        Me.btnclmMarkAll.Size = New System.Drawing.Size(75, 23)
        Me.btnclmMarkAll.TabIndex = 45
        Me.btnclmMarkAll.Text = "Mark All"
        Me.btnclmMarkAll.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(471, 200)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 42
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Location = New System.Drawing.Point(471, 171)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveDown.TabIndex = 41
        Me.btnMoveDown.Text = "Down"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Location = New System.Drawing.Point(471, 142)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveUp.TabIndex = 40
        Me.btnMoveUp.Text = "Up"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'ExpGrid
        '
        Me.ExpGrid.AccessibleDescription = "ExpGrid"
        Me.ExpGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExpGrid.ContextMenuStrip = Me.ContextMenuStrip3
        Me.ExpGrid.Location = New System.Drawing.Point(0, 0)
        Me.ExpGrid.Name = "ExpGrid"
        Me.ExpGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.ExpGrid_Sheet1})
        Me.ExpGrid.Size = New System.Drawing.Size(465, 284)
        Me.ExpGrid.TabIndex = 37
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuClMarkAll, Me.MnuClUnMarkAll})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(134, 48)
        '
        'MnuClMarkAll
        '
        Me.MnuClMarkAll.Name = "MnuClMarkAll"
        Me.MnuClMarkAll.Size = New System.Drawing.Size(133, 22)
        Me.MnuClMarkAll.Text = "Mark All"
        '
        'MnuClUnMarkAll
        '
        Me.MnuClUnMarkAll.Name = "MnuClUnMarkAll"
        Me.MnuClUnMarkAll.Size = New System.Drawing.Size(133, 22)
        Me.MnuClUnMarkAll.Text = "UnMark All"
        '
        'ExpGrid_Sheet1
        '
        Me.ExpGrid_Sheet1.Reset()
        Me.ExpGrid_Sheet1.SheetName = "Sheet1"
        Me.ExpGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.ExpGrid_Sheet1.RowHeader.ColumnCount = 0
        Me.ExpGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikGridSkin", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, True, True, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.ExpGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.ExpGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.ExpGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.ExpGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.ExpGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.ExpGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.ExpGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ExpGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.ExpGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ExpGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.ExpGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.ExpGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.ExpGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ExpGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        CType(Me.ExpGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ExpGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.ExpGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.ExpGrid_Sheet1.DefaultStyle.Locked = False
        Me.ExpGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.ExpGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.ExpGrid_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        CType(Me.ExpGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ExpGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.ExpGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ExpGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.ExpGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.ExpGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.ExpGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.ExpGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ExpGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.ExpGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Silver
        Me.ExpGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ExpGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.ExpGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.ExpGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.ExpGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ExpGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.ExpGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'NewExpGrid
        '
        Me.NewExpGrid.AccessibleDescription = "NewExpGrid"
        Me.NewExpGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NewExpGrid.Dock = System.Windows.Forms.DockStyle.Right
        Me.NewExpGrid.Location = New System.Drawing.Point(550, 0)
        Me.NewExpGrid.Name = "NewExpGrid"
        Me.NewExpGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.NewExpGrid_Sheet1})
        Me.NewExpGrid.Size = New System.Drawing.Size(20, 284)
        Me.NewExpGrid.TabIndex = 34
        Me.NewExpGrid.Visible = False
        '
        'NewExpGrid_Sheet1
        '
        Me.NewExpGrid_Sheet1.Reset()
        Me.NewExpGrid_Sheet1.SheetName = "Sheet1"
        Me.NewExpGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.NewExpGrid_Sheet1.RowHeader.ColumnCount = 0
        Me.NewExpGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikGridSkin", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, True, True, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.NewExpGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.NewExpGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewExpGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.NewExpGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.NewExpGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewExpGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.NewExpGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewExpGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.NewExpGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NewExpGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.NewExpGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewExpGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.NewExpGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewExpGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        CType(Me.NewExpGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewExpGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.NewExpGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.NewExpGrid_Sheet1.DefaultStyle.Locked = False
        Me.NewExpGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewExpGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.NewExpGrid_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        CType(Me.NewExpGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewExpGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.NewExpGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NewExpGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.NewExpGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewExpGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.NewExpGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.NewExpGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewExpGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.NewExpGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Silver
        Me.NewExpGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.NewExpGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.NewExpGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.NewExpGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.NewExpGrid_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.NewExpGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Silver)
        Me.NewExpGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel3.Controls.Add(Me.RViewer)
        Me.Panel3.Controls.Add(Me.btnConfirm)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 359)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(578, 38)
        Me.Panel3.TabIndex = 2
        '
        'RViewer
        '
        Me.RViewer.BackColor = System.Drawing.Color.LightSlateGray
        Me.RViewer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RViewer.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RViewer.ForeColor = System.Drawing.SystemColors.InfoText
        Me.RViewer.Location = New System.Drawing.Point(8, 8)
        Me.RViewer.Name = "RViewer"
        Me.RViewer.Size = New System.Drawing.Size(405, 21)
        Me.RViewer.TabIndex = 2
        Me.RViewer.Text = ""
        Me.RViewer.Visible = False
        Me.RViewer.WordWrap = False
        '
        'btnConfirm
        '
        Me.btnConfirm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfirm.FlatAppearance.BorderColor = System.Drawing.Color.SlateGray
        Me.btnConfirm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnConfirm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirm.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnConfirm.Image = CType(resources.GetObject("btnConfirm.Image"), System.Drawing.Image)
        Me.btnConfirm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirm.Location = New System.Drawing.Point(418, 6)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(70, 26)
        Me.btnConfirm.TabIndex = 1
        Me.btnConfirm.Text = "&Save"
        Me.btnConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.SlateGray
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(494, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 26)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel2.Controls.Add(Me.lblExpDet)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(578, 30)
        Me.Panel2.TabIndex = 1
        '
        'lblExpDet
        '
        Me.lblExpDet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblExpDet.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpDet.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblExpDet.Location = New System.Drawing.Point(0, 0)
        Me.lblExpDet.Name = "lblExpDet"
        Me.lblExpDet.Size = New System.Drawing.Size(578, 30)
        Me.lblExpDet.TabIndex = 17
        Me.lblExpDet.Text = " Select Columns You wish to see in Market Watch Window......."
        Me.lblExpDet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(584, 400)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ColorDialog
        '
        Me.ColorDialog.ShowHelp = True
        '
        'frmWMConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(584, 400)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmWMConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Market Watch Configuration"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.udFrozenCl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udZoomFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.SeriesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.SeriesGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewSeriesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewSeriesGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.ColorGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.ColorGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.ExpGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip3.ResumeLayout(False)
        CType(Me.ExpGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewExpGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewExpGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
