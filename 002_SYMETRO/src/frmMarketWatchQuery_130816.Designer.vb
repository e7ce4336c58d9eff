<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarketWatchQuery_130816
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarketWatchQuery_130816))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblReplyText = New System.Windows.Forms.Label
        Me.lblReplyImage = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblClosePriceStr = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblClosePrice = New System.Windows.Forms.Label
        Me.lblDailyCapPer = New System.Windows.Forms.Label
        Me.lblPriceBandPer = New System.Windows.Forms.Label
        Me.lblLTLowCrLimit = New System.Windows.Forms.Label
        Me.lblLTUpCrLimit = New System.Windows.Forms.Label
        Me.lblLowCrLimit = New System.Windows.Forms.Label
        Me.lblUpCrLimit = New System.Windows.Forms.Label
        Me.lblLTLowDate = New System.Windows.Forms.Label
        Me.lblLTLowPrice = New System.Windows.Forms.Label
        Me.lblSeriesCode = New System.Windows.Forms.Label
        Me.lblLTHighDate = New System.Windows.Forms.Label
        Me.lblLTHighPrice = New System.Windows.Forms.Label
        Me.lblOpPrice = New System.Windows.Forms.Label
        Me.lblLastTradePrice = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SeriesGrid = New FarPoint.Win.Spread.FpSpread
        Me.SeriesGrid_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.SeriesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeriesGrid_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(547, 389)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.Panel1.Controls.Add(Me.lblReplyText)
        Me.Panel1.Controls.Add(Me.lblReplyImage)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 367)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 19)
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
        Me.lblReplyText.Size = New System.Drawing.Size(520, 19)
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
        Me.Panel3.BackColor = System.Drawing.Color.LightSlateGray
        Me.Panel3.Controls.Add(Me.btnClose)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 327)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(541, 34)
        Me.Panel3.TabIndex = 2
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.SlateGray
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnClose.Location = New System.Drawing.Point(463, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(70, 22)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Cl&ose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.FlatAppearance.BorderColor = System.Drawing.Color.SlateGray
        Me.btnRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnRefresh.Location = New System.Drawing.Point(387, 6)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(70, 22)
        Me.btnRefresh.TabIndex = 0
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel2.Controls.Add(Me.lblClosePriceStr)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.SeriesGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(541, 318)
        Me.Panel2.TabIndex = 5
        '
        'lblClosePriceStr
        '
        Me.lblClosePriceStr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClosePriceStr.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblClosePriceStr.Location = New System.Drawing.Point(3, 159)
        Me.lblClosePriceStr.Name = "lblClosePriceStr"
        Me.lblClosePriceStr.Size = New System.Drawing.Size(164, 16)
        Me.lblClosePriceStr.TabIndex = 17
        Me.lblClosePriceStr.Text = "Close Price"
        Me.lblClosePriceStr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Location = New System.Drawing.Point(3, 284)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(164, 16)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Daily Cap Percentage"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label14.Location = New System.Drawing.Point(3, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(164, 16)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Series"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel4.Controls.Add(Me.lblClosePrice)
        Me.Panel4.Controls.Add(Me.lblDailyCapPer)
        Me.Panel4.Controls.Add(Me.lblPriceBandPer)
        Me.Panel4.Controls.Add(Me.lblLTLowCrLimit)
        Me.Panel4.Controls.Add(Me.lblLTUpCrLimit)
        Me.Panel4.Controls.Add(Me.lblLowCrLimit)
        Me.Panel4.Controls.Add(Me.lblUpCrLimit)
        Me.Panel4.Controls.Add(Me.lblLTLowDate)
        Me.Panel4.Controls.Add(Me.lblLTLowPrice)
        Me.Panel4.Controls.Add(Me.lblSeriesCode)
        Me.Panel4.Controls.Add(Me.lblLTHighDate)
        Me.Panel4.Controls.Add(Me.lblLTHighPrice)
        Me.Panel4.Controls.Add(Me.lblOpPrice)
        Me.Panel4.Controls.Add(Me.lblLastTradePrice)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(175, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(193, 318)
        Me.Panel4.TabIndex = 14
        '
        'lblClosePrice
        '
        Me.lblClosePrice.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblClosePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClosePrice.ForeColor = System.Drawing.Color.Black
        Me.lblClosePrice.Location = New System.Drawing.Point(-1, 159)
        Me.lblClosePrice.Name = "lblClosePrice"
        Me.lblClosePrice.Size = New System.Drawing.Size(94, 16)
        Me.lblClosePrice.TabIndex = 27
        Me.lblClosePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDailyCapPer
        '
        Me.lblDailyCapPer.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblDailyCapPer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDailyCapPer.ForeColor = System.Drawing.Color.Black
        Me.lblDailyCapPer.Location = New System.Drawing.Point(-1, 284)
        Me.lblDailyCapPer.Name = "lblDailyCapPer"
        Me.lblDailyCapPer.Size = New System.Drawing.Size(94, 16)
        Me.lblDailyCapPer.TabIndex = 26
        Me.lblDailyCapPer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPriceBandPer
        '
        Me.lblPriceBandPer.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblPriceBandPer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceBandPer.ForeColor = System.Drawing.Color.Black
        Me.lblPriceBandPer.Location = New System.Drawing.Point(-1, 259)
        Me.lblPriceBandPer.Name = "lblPriceBandPer"
        Me.lblPriceBandPer.Size = New System.Drawing.Size(94, 16)
        Me.lblPriceBandPer.TabIndex = 25
        Me.lblPriceBandPer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLTLowCrLimit
        '
        Me.lblLTLowCrLimit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLTLowCrLimit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTLowCrLimit.ForeColor = System.Drawing.Color.Black
        Me.lblLTLowCrLimit.Location = New System.Drawing.Point(-1, 234)
        Me.lblLTLowCrLimit.Name = "lblLTLowCrLimit"
        Me.lblLTLowCrLimit.Size = New System.Drawing.Size(94, 16)
        Me.lblLTLowCrLimit.TabIndex = 24
        Me.lblLTLowCrLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLTUpCrLimit
        '
        Me.lblLTUpCrLimit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLTUpCrLimit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTUpCrLimit.ForeColor = System.Drawing.Color.Black
        Me.lblLTUpCrLimit.Location = New System.Drawing.Point(-1, 209)
        Me.lblLTUpCrLimit.Name = "lblLTUpCrLimit"
        Me.lblLTUpCrLimit.Size = New System.Drawing.Size(94, 16)
        Me.lblLTUpCrLimit.TabIndex = 23
        Me.lblLTUpCrLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLowCrLimit
        '
        Me.lblLowCrLimit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLowCrLimit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLowCrLimit.ForeColor = System.Drawing.Color.Black
        Me.lblLowCrLimit.Location = New System.Drawing.Point(-1, 184)
        Me.lblLowCrLimit.Name = "lblLowCrLimit"
        Me.lblLowCrLimit.Size = New System.Drawing.Size(94, 16)
        Me.lblLowCrLimit.TabIndex = 22
        Me.lblLowCrLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUpCrLimit
        '
        Me.lblUpCrLimit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblUpCrLimit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpCrLimit.ForeColor = System.Drawing.Color.Black
        Me.lblUpCrLimit.Location = New System.Drawing.Point(-1, 134)
        Me.lblUpCrLimit.Name = "lblUpCrLimit"
        Me.lblUpCrLimit.Size = New System.Drawing.Size(94, 16)
        Me.lblUpCrLimit.TabIndex = 21
        Me.lblUpCrLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLTLowDate
        '
        Me.lblLTLowDate.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLTLowDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTLowDate.ForeColor = System.Drawing.Color.Black
        Me.lblLTLowDate.Location = New System.Drawing.Point(99, 109)
        Me.lblLTLowDate.Name = "lblLTLowDate"
        Me.lblLTLowDate.Size = New System.Drawing.Size(94, 16)
        Me.lblLTLowDate.TabIndex = 20
        Me.lblLTLowDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLTLowPrice
        '
        Me.lblLTLowPrice.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLTLowPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTLowPrice.ForeColor = System.Drawing.Color.Black
        Me.lblLTLowPrice.Location = New System.Drawing.Point(-1, 109)
        Me.lblLTLowPrice.Name = "lblLTLowPrice"
        Me.lblLTLowPrice.Size = New System.Drawing.Size(94, 16)
        Me.lblLTLowPrice.TabIndex = 19
        Me.lblLTLowPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeriesCode
        '
        Me.lblSeriesCode.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblSeriesCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeriesCode.ForeColor = System.Drawing.Color.Black
        Me.lblSeriesCode.Location = New System.Drawing.Point(-1, 9)
        Me.lblSeriesCode.Name = "lblSeriesCode"
        Me.lblSeriesCode.Size = New System.Drawing.Size(127, 16)
        Me.lblSeriesCode.TabIndex = 18
        Me.lblSeriesCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLTHighDate
        '
        Me.lblLTHighDate.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLTHighDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTHighDate.ForeColor = System.Drawing.Color.Black
        Me.lblLTHighDate.Location = New System.Drawing.Point(99, 84)
        Me.lblLTHighDate.Name = "lblLTHighDate"
        Me.lblLTHighDate.Size = New System.Drawing.Size(94, 16)
        Me.lblLTHighDate.TabIndex = 17
        Me.lblLTHighDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLTHighPrice
        '
        Me.lblLTHighPrice.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLTHighPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLTHighPrice.ForeColor = System.Drawing.Color.Black
        Me.lblLTHighPrice.Location = New System.Drawing.Point(-1, 84)
        Me.lblLTHighPrice.Name = "lblLTHighPrice"
        Me.lblLTHighPrice.Size = New System.Drawing.Size(94, 16)
        Me.lblLTHighPrice.TabIndex = 16
        Me.lblLTHighPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpPrice
        '
        Me.lblOpPrice.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblOpPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpPrice.ForeColor = System.Drawing.Color.Black
        Me.lblOpPrice.Location = New System.Drawing.Point(-1, 59)
        Me.lblOpPrice.Name = "lblOpPrice"
        Me.lblOpPrice.Size = New System.Drawing.Size(94, 16)
        Me.lblOpPrice.TabIndex = 15
        Me.lblOpPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastTradePrice
        '
        Me.lblLastTradePrice.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblLastTradePrice.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblLastTradePrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTradePrice.ForeColor = System.Drawing.Color.Black
        Me.lblLastTradePrice.Location = New System.Drawing.Point(-1, 34)
        Me.lblLastTradePrice.Name = "lblLastTradePrice"
        Me.lblLastTradePrice.Size = New System.Drawing.Size(94, 16)
        Me.lblLastTradePrice.TabIndex = 14
        Me.lblLastTradePrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(3, 259)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(164, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Priceband Percentage"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(3, 234)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(164, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Lifetime Lower Circuit Limit"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(3, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(164, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Lifetime Upper Circuit Limit"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(3, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(164, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Day Lower Circuit Limit"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(3, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Day Upper Circuit Limit"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(3, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Lifetime Low Price / Date"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(3, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Lifetime High Price / Date"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(3, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Open Price"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(3, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Last Trade Price"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SeriesGrid
        '
        Me.SeriesGrid.AccessibleDescription = "SeriesGrid"
        Me.SeriesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SeriesGrid.Dock = System.Windows.Forms.DockStyle.Right
        Me.SeriesGrid.HorizontalScrollBarPolicy = CType(0, FarPoint.Win.Spread.ScrollBarPolicy)
        Me.SeriesGrid.Location = New System.Drawing.Point(368, 0)
        Me.SeriesGrid.Name = "SeriesGrid"
        Me.SeriesGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SeriesGrid_Sheet1})
        Me.SeriesGrid.Size = New System.Drawing.Size(173, 318)
        Me.SeriesGrid.TabIndex = 0
        '
        'SeriesGrid_Sheet1
        '
        Me.SeriesGrid_Sheet1.Reset()
        Me.SeriesGrid_Sheet1.SheetName = "Sheet1"
        Me.SeriesGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SeriesGrid_Sheet1.RowHeader.ColumnCount = 0
        Me.SeriesGrid_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("AlmevikGridSkin", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Silver, CType(2, FarPoint.Win.Spread.GridLines), System.Drawing.Color.Silver, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.CornflowerBlue, System.Drawing.Color.Empty, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), True, False, True, True, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.SeriesGrid_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.SeriesGrid_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        CType(Me.SeriesGrid_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SeriesGrid_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.Silver)
        CType(Me.SeriesGrid_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.Silver)
        Me.SeriesGrid_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SeriesGrid_Sheet1.DefaultStyle.Locked = False
        Me.SeriesGrid_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SeriesGrid_Sheet1.RowHeader.AutoTextIndex = 0
        CType(Me.SeriesGrid_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Silver
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SeriesGrid_Sheet1.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        CType(Me.SeriesGrid_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.SeriesGrid_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Silver
        Me.SeriesGrid_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SeriesGrid_Sheet1.SheetCornerStyle.Locked = False
        Me.SeriesGrid_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.SeriesGrid_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SeriesGrid_Sheet1.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.SeriesGrid_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.Silver)
        Me.SeriesGrid_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'frmMarketWatchQuery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(547, 389)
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
        Me.Panel4.ResumeLayout(False)
        CType(Me.SeriesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeriesGrid_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SeriesGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SeriesGrid_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblPriceBandPer As System.Windows.Forms.Label
    Friend WithEvents lblLTLowCrLimit As System.Windows.Forms.Label
    Friend WithEvents lblLTUpCrLimit As System.Windows.Forms.Label
    Friend WithEvents lblLowCrLimit As System.Windows.Forms.Label
    Friend WithEvents lblUpCrLimit As System.Windows.Forms.Label
    Friend WithEvents lblLTLowDate As System.Windows.Forms.Label
    Friend WithEvents lblLTLowPrice As System.Windows.Forms.Label
    Friend WithEvents lblSeriesCode As System.Windows.Forms.Label
    Friend WithEvents lblLTHighDate As System.Windows.Forms.Label
    Friend WithEvents lblLTHighPrice As System.Windows.Forms.Label
    Friend WithEvents lblOpPrice As System.Windows.Forms.Label
    Friend WithEvents lblLastTradePrice As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblDailyCapPer As System.Windows.Forms.Label
    Friend WithEvents lblClosePriceStr As System.Windows.Forms.Label
    Friend WithEvents lblClosePrice As System.Windows.Forms.Label
End Class
