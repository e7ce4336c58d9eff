<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarketWatchQuery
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarketWatchQuery))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblReplyText = New System.Windows.Forms.Label()
        Me.lblReplyImage = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblDailyCapLow = New System.Windows.Forms.Label()
        Me.lblDailyCapHigh = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTradingUnit = New System.Windows.Forms.Label()
        Me.lblPriceBandPer = New System.Windows.Forms.Label()
        Me.lblCeilingDepth = New System.Windows.Forms.Label()
        Me.lblPreClosePrice = New System.Windows.Forms.Label()
        Me.lblLifeTimeLowDate = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblLifeTimeHighDate = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblLastTradePrice = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblTickSize = New System.Windows.Forms.Label()
        Me.lblPriceQuoFactor = New System.Windows.Forms.Label()
        Me.lblDailyCapPer = New System.Windows.Forms.Label()
        Me.lblBasePrice = New System.Windows.Forms.Label()
        Me.lblClosePrice = New System.Windows.Forms.Label()
        Me.lblLifeTimeLowPrice = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblLifeTimeHighPrice = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLastTrdQty = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cmbSeries = New System.Windows.Forms.ComboBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbProduct = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(634, 334)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.Panel1.Controls.Add(Me.lblReplyText)
        Me.Panel1.Controls.Add(Me.lblReplyImage)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 312)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(628, 19)
        Me.Panel1.TabIndex = 0
        '
        'lblReplyText
        '
        Me.lblReplyText.BackColor = System.Drawing.Color.Ivory
        Me.lblReplyText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblReplyText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblReplyText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReplyText.ForeColor = System.Drawing.Color.Blue
        Me.lblReplyText.Location = New System.Drawing.Point(21, 0)
        Me.lblReplyText.Name = "lblReplyText"
        Me.lblReplyText.Size = New System.Drawing.Size(607, 19)
        Me.lblReplyText.TabIndex = 16
        Me.lblReplyText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReplyImage
        '
        Me.lblReplyImage.BackColor = System.Drawing.Color.Ivory
        Me.lblReplyImage.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblReplyImage.Image = CType(resources.GetObject("lblReplyImage.Image"), System.Drawing.Image)
        Me.lblReplyImage.Location = New System.Drawing.Point(0, 0)
        Me.lblReplyImage.Name = "lblReplyImage"
        Me.lblReplyImage.Size = New System.Drawing.Size(21, 19)
        Me.lblReplyImage.TabIndex = 15
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.Panel3.Controls.Add(Me.btnClose)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 272)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(628, 34)
        Me.Panel3.TabIndex = 2
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.SlateGray
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnClose.Location = New System.Drawing.Point(550, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(70, 22)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Cl&ose"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel2.Controls.Add(Me.lblDailyCapLow)
        Me.Panel2.Controls.Add(Me.lblDailyCapHigh)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lblTradingUnit)
        Me.Panel2.Controls.Add(Me.lblPriceBandPer)
        Me.Panel2.Controls.Add(Me.lblCeilingDepth)
        Me.Panel2.Controls.Add(Me.lblPreClosePrice)
        Me.Panel2.Controls.Add(Me.lblLifeTimeLowDate)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.lblLifeTimeHighDate)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.lblLastTradePrice)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.lblTickSize)
        Me.Panel2.Controls.Add(Me.lblPriceQuoFactor)
        Me.Panel2.Controls.Add(Me.lblDailyCapPer)
        Me.Panel2.Controls.Add(Me.lblBasePrice)
        Me.Panel2.Controls.Add(Me.lblClosePrice)
        Me.Panel2.Controls.Add(Me.lblLifeTimeLowPrice)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblLifeTimeHighPrice)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.lblLastTrdQty)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 43)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(628, 223)
        Me.Panel2.TabIndex = 1
        '
        'lblDailyCapLow
        '
        Me.lblDailyCapLow.BackColor = System.Drawing.Color.Transparent
        Me.lblDailyCapLow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDailyCapLow.ForeColor = System.Drawing.Color.Black
        Me.lblDailyCapLow.Location = New System.Drawing.Point(504, 142)
        Me.lblDailyCapLow.Name = "lblDailyCapLow"
        Me.lblDailyCapLow.Size = New System.Drawing.Size(101, 20)
        Me.lblDailyCapLow.TabIndex = 50
        Me.lblDailyCapLow.Text = "lblDailyCapLow"
        Me.lblDailyCapLow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDailyCapHigh
        '
        Me.lblDailyCapHigh.BackColor = System.Drawing.Color.Transparent
        Me.lblDailyCapHigh.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDailyCapHigh.ForeColor = System.Drawing.Color.Black
        Me.lblDailyCapHigh.Location = New System.Drawing.Point(397, 142)
        Me.lblDailyCapHigh.Name = "lblDailyCapHigh"
        Me.lblDailyCapHigh.Size = New System.Drawing.Size(101, 20)
        Me.lblDailyCapHigh.TabIndex = 49
        Me.lblDailyCapHigh.Text = "lblDailyCapHigh"
        Me.lblDailyCapHigh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(273, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 20)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Daily Cap Price"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTradingUnit
        '
        Me.lblTradingUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblTradingUnit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradingUnit.ForeColor = System.Drawing.Color.Black
        Me.lblTradingUnit.Location = New System.Drawing.Point(397, 168)
        Me.lblTradingUnit.Name = "lblTradingUnit"
        Me.lblTradingUnit.Size = New System.Drawing.Size(101, 20)
        Me.lblTradingUnit.TabIndex = 47
        Me.lblTradingUnit.Text = "lblTradingUnit"
        Me.lblTradingUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPriceBandPer
        '
        Me.lblPriceBandPer.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceBandPer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceBandPer.ForeColor = System.Drawing.Color.Black
        Me.lblPriceBandPer.Location = New System.Drawing.Point(397, 194)
        Me.lblPriceBandPer.Name = "lblPriceBandPer"
        Me.lblPriceBandPer.Size = New System.Drawing.Size(101, 20)
        Me.lblPriceBandPer.TabIndex = 46
        Me.lblPriceBandPer.Text = "lblPriceBandPer"
        Me.lblPriceBandPer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCeilingDepth
        '
        Me.lblCeilingDepth.BackColor = System.Drawing.Color.Transparent
        Me.lblCeilingDepth.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCeilingDepth.ForeColor = System.Drawing.Color.Black
        Me.lblCeilingDepth.Location = New System.Drawing.Point(397, 116)
        Me.lblCeilingDepth.Name = "lblCeilingDepth"
        Me.lblCeilingDepth.Size = New System.Drawing.Size(101, 20)
        Me.lblCeilingDepth.TabIndex = 45
        Me.lblCeilingDepth.Text = "lblCeilingDepth"
        Me.lblCeilingDepth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPreClosePrice
        '
        Me.lblPreClosePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPreClosePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreClosePrice.ForeColor = System.Drawing.Color.Black
        Me.lblPreClosePrice.Location = New System.Drawing.Point(397, 90)
        Me.lblPreClosePrice.Name = "lblPreClosePrice"
        Me.lblPreClosePrice.Size = New System.Drawing.Size(101, 20)
        Me.lblPreClosePrice.TabIndex = 44
        Me.lblPreClosePrice.Text = "lblPreClosePrice"
        Me.lblPreClosePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLifeTimeLowDate
        '
        Me.lblLifeTimeLowDate.BackColor = System.Drawing.Color.Transparent
        Me.lblLifeTimeLowDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLifeTimeLowDate.ForeColor = System.Drawing.Color.Black
        Me.lblLifeTimeLowDate.Location = New System.Drawing.Point(397, 64)
        Me.lblLifeTimeLowDate.Name = "lblLifeTimeLowDate"
        Me.lblLifeTimeLowDate.Size = New System.Drawing.Size(101, 20)
        Me.lblLifeTimeLowDate.TabIndex = 43
        Me.lblLifeTimeLowDate.Text = "lblLifeTimeLowDate"
        Me.lblLifeTimeLowDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(273, 168)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(128, 20)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Trading Unit"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(273, 194)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 20)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "Price Band %"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label18.Location = New System.Drawing.Point(273, 116)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(128, 20)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = "Max. Order Qty."
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Location = New System.Drawing.Point(273, 90)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(128, 20)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Previous Close Price"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label20.Location = New System.Drawing.Point(273, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(128, 20)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Life Time Low Date"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLifeTimeHighDate
        '
        Me.lblLifeTimeHighDate.BackColor = System.Drawing.Color.Transparent
        Me.lblLifeTimeHighDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLifeTimeHighDate.ForeColor = System.Drawing.Color.Black
        Me.lblLifeTimeHighDate.Location = New System.Drawing.Point(397, 38)
        Me.lblLifeTimeHighDate.Name = "lblLifeTimeHighDate"
        Me.lblLifeTimeHighDate.Size = New System.Drawing.Size(101, 20)
        Me.lblLifeTimeHighDate.TabIndex = 37
        Me.lblLifeTimeHighDate.Text = "lblLifeTimeHighDate"
        Me.lblLifeTimeHighDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label22.Location = New System.Drawing.Point(273, 38)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(128, 20)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = "Life Time High Date"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastTradePrice
        '
        Me.lblLastTradePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblLastTradePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTradePrice.ForeColor = System.Drawing.Color.Black
        Me.lblLastTradePrice.Location = New System.Drawing.Point(397, 12)
        Me.lblLastTradePrice.Name = "lblLastTradePrice"
        Me.lblLastTradePrice.Size = New System.Drawing.Size(101, 20)
        Me.lblLastTradePrice.TabIndex = 35
        Me.lblLastTradePrice.Text = "lblLastTradePrice"
        Me.lblLastTradePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label24.Location = New System.Drawing.Point(273, 12)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(128, 20)
        Me.Label24.TabIndex = 34
        Me.Label24.Text = "Last Trade Price"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTickSize
        '
        Me.lblTickSize.BackColor = System.Drawing.Color.Transparent
        Me.lblTickSize.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTickSize.ForeColor = System.Drawing.Color.Black
        Me.lblTickSize.Location = New System.Drawing.Point(136, 194)
        Me.lblTickSize.Name = "lblTickSize"
        Me.lblTickSize.Size = New System.Drawing.Size(101, 20)
        Me.lblTickSize.TabIndex = 33
        Me.lblTickSize.Text = "lblTickSize"
        Me.lblTickSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPriceQuoFactor
        '
        Me.lblPriceQuoFactor.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceQuoFactor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceQuoFactor.ForeColor = System.Drawing.Color.Black
        Me.lblPriceQuoFactor.Location = New System.Drawing.Point(136, 168)
        Me.lblPriceQuoFactor.Name = "lblPriceQuoFactor"
        Me.lblPriceQuoFactor.Size = New System.Drawing.Size(101, 20)
        Me.lblPriceQuoFactor.TabIndex = 32
        Me.lblPriceQuoFactor.Text = "lblPriceQuoFactor"
        Me.lblPriceQuoFactor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDailyCapPer
        '
        Me.lblDailyCapPer.BackColor = System.Drawing.Color.Transparent
        Me.lblDailyCapPer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDailyCapPer.ForeColor = System.Drawing.Color.Black
        Me.lblDailyCapPer.Location = New System.Drawing.Point(136, 142)
        Me.lblDailyCapPer.Name = "lblDailyCapPer"
        Me.lblDailyCapPer.Size = New System.Drawing.Size(101, 20)
        Me.lblDailyCapPer.TabIndex = 31
        Me.lblDailyCapPer.Text = "lblDailyCapPer"
        Me.lblDailyCapPer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBasePrice
        '
        Me.lblBasePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblBasePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBasePrice.ForeColor = System.Drawing.Color.Black
        Me.lblBasePrice.Location = New System.Drawing.Point(136, 116)
        Me.lblBasePrice.Name = "lblBasePrice"
        Me.lblBasePrice.Size = New System.Drawing.Size(101, 20)
        Me.lblBasePrice.TabIndex = 30
        Me.lblBasePrice.Text = "lblBasePrice"
        Me.lblBasePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClosePrice
        '
        Me.lblClosePrice.BackColor = System.Drawing.Color.Transparent
        Me.lblClosePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClosePrice.ForeColor = System.Drawing.Color.Black
        Me.lblClosePrice.Location = New System.Drawing.Point(136, 90)
        Me.lblClosePrice.Name = "lblClosePrice"
        Me.lblClosePrice.Size = New System.Drawing.Size(101, 20)
        Me.lblClosePrice.TabIndex = 29
        Me.lblClosePrice.Text = "lblClosePrice"
        Me.lblClosePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLifeTimeLowPrice
        '
        Me.lblLifeTimeLowPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblLifeTimeLowPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLifeTimeLowPrice.ForeColor = System.Drawing.Color.Black
        Me.lblLifeTimeLowPrice.Location = New System.Drawing.Point(136, 64)
        Me.lblLifeTimeLowPrice.Name = "lblLifeTimeLowPrice"
        Me.lblLifeTimeLowPrice.Size = New System.Drawing.Size(101, 20)
        Me.lblLifeTimeLowPrice.TabIndex = 28
        Me.lblLifeTimeLowPrice.Text = "lblLifeTimeLowPrice"
        Me.lblLifeTimeLowPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(12, 194)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 20)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Tick Size ( Paise )"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(12, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 20)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Price Quotation Factor"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(12, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 20)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Daily Cap %"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(12, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 20)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Base Price"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(12, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 20)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Close Price"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(12, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 20)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Life Time Low Price"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLifeTimeHighPrice
        '
        Me.lblLifeTimeHighPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblLifeTimeHighPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLifeTimeHighPrice.ForeColor = System.Drawing.Color.Black
        Me.lblLifeTimeHighPrice.Location = New System.Drawing.Point(136, 38)
        Me.lblLifeTimeHighPrice.Name = "lblLifeTimeHighPrice"
        Me.lblLifeTimeHighPrice.Size = New System.Drawing.Size(101, 20)
        Me.lblLifeTimeHighPrice.TabIndex = 21
        Me.lblLifeTimeHighPrice.Text = "lblLifeTimeHighPrice"
        Me.lblLifeTimeHighPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 20)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Life Time High Price"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastTrdQty
        '
        Me.lblLastTrdQty.BackColor = System.Drawing.Color.Transparent
        Me.lblLastTrdQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTrdQty.ForeColor = System.Drawing.Color.Black
        Me.lblLastTrdQty.Location = New System.Drawing.Point(136, 12)
        Me.lblLastTrdQty.Name = "lblLastTrdQty"
        Me.lblLastTrdQty.Size = New System.Drawing.Size(101, 20)
        Me.lblLastTrdQty.TabIndex = 19
        Me.lblLastTrdQty.Text = "lblLastTrdQty"
        Me.lblLastTrdQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label14.Location = New System.Drawing.Point(12, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 20)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Last Trade Quantity"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Panel5.Controls.Add(Me.cmbSeries)
        Me.Panel5.Controls.Add(Me.btnRefresh)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.cmbProduct)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(628, 34)
        Me.Panel5.TabIndex = 0
        '
        'cmbSeries
        '
        Me.cmbSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeries.FormattingEnabled = True
        Me.cmbSeries.Items.AddRange(New Object() {"Collapse All", "Expand All", "Expand Parents"})
        Me.cmbSeries.Location = New System.Drawing.Point(346, 7)
        Me.cmbSeries.Name = "cmbSeries"
        Me.cmbSeries.Size = New System.Drawing.Size(155, 21)
        Me.cmbSeries.TabIndex = 3
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnRefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnRefresh.FlatAppearance.BorderColor = System.Drawing.Color.SlateGray
        Me.btnRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnRefresh.Location = New System.Drawing.Point(507, 7)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(107, 22)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(254, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 21)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Select Contract"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbProduct
        '
        Me.cmbProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProduct.FormattingEnabled = True
        Me.cmbProduct.Items.AddRange(New Object() {"Collapse All", "Expand All", "Expand Parents"})
        Me.cmbProduct.Location = New System.Drawing.Point(104, 7)
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(140, 21)
        Me.cmbProduct.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(12, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 21)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Select Product"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMarketWatchQuery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(634, 334)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMarketWatchQuery"
        Me.ShowInTaskbar = False
        Me.Text = "Marketwatch Query"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmbSeries As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblLastTrdQty As System.Windows.Forms.Label
    Friend WithEvents lblLifeTimeHighPrice As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblLifeTimeLowPrice As System.Windows.Forms.Label
    Friend WithEvents lblClosePrice As System.Windows.Forms.Label
    Friend WithEvents lblBasePrice As System.Windows.Forms.Label
    Friend WithEvents lblDailyCapPer As System.Windows.Forms.Label
    Friend WithEvents lblPriceQuoFactor As System.Windows.Forms.Label
    Friend WithEvents lblTickSize As System.Windows.Forms.Label
    Friend WithEvents lblTradingUnit As System.Windows.Forms.Label
    Friend WithEvents lblPriceBandPer As System.Windows.Forms.Label
    Friend WithEvents lblCeilingDepth As System.Windows.Forms.Label
    Friend WithEvents lblPreClosePrice As System.Windows.Forms.Label
    Friend WithEvents lblLifeTimeLowDate As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblLifeTimeHighDate As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblLastTradePrice As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDailyCapLow As System.Windows.Forms.Label
    Friend WithEvents lblDailyCapHigh As System.Windows.Forms.Label
End Class
