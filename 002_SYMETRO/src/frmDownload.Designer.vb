Partial Class frmDownload
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownload))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblClientPos = New System.Windows.Forms.Label()
        Me.lblClientPosH = New System.Windows.Forms.Label()
        Me.lblAppMargin = New System.Windows.Forms.Label()
        Me.lblAppMarginH = New System.Windows.Forms.Label()
        Me.lblCTR = New System.Windows.Forms.Label()
        Me.lblCTRH = New System.Windows.Forms.Label()
        Me.lblClientLimit = New System.Windows.Forms.Label()
        Me.lblClientLimitH = New System.Windows.Forms.Label()
        Me.lblClientList = New System.Windows.Forms.Label()
        Me.lblClientListH = New System.Windows.Forms.Label()
        Me.lblRetOrd_DC = New System.Windows.Forms.Label()
        Me.lblRetOrdH_DC = New System.Windows.Forms.Label()
        Me.lblBBO_DC = New System.Windows.Forms.Label()
        Me.lblBBOH_DC = New System.Windows.Forms.Label()
        Me.lblTrades_DC = New System.Windows.Forms.Label()
        Me.lblTradesH_DC = New System.Windows.Forms.Label()
        Me.lblPendOrd_DC = New System.Windows.Forms.Label()
        Me.lblPendOrdH_DC = New System.Windows.Forms.Label()
        Me.lblContractList_DC = New System.Windows.Forms.Label()
        Me.lblContractListH_DC = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblRetSLOrd = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPendSLOrd = New System.Windows.Forms.Label()
        Me.lblRetOrd = New System.Windows.Forms.Label()
        Me.lblRetOrderH = New System.Windows.Forms.Label()
        Me.lblContractList = New System.Windows.Forms.Label()
        Me.lblContractListH = New System.Windows.Forms.Label()
        Me.lblProdList = New System.Windows.Forms.Label()
        Me.lblProdListH = New System.Windows.Forms.Label()
        Me.lblAsset = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSpot = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.lblMOD = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblBBO = New System.Windows.Forms.Label()
        Me.lblGroups = New System.Windows.Forms.Label()
        Me.lblNews = New System.Windows.Forms.Label()
        Me.lblAdminSett = New System.Windows.Forms.Label()
        Me.lblErrRect = New System.Windows.Forms.Label()
        Me.lblSSD = New System.Windows.Forms.Label()
        Me.lblTrades = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblPendOrd = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblHDFG = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblReplyText = New System.Windows.Forms.Label()
        Me.lblReplyImage = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblPendInstOrd = New System.Windows.Forms.Label()
        Me.lblRetOrd1 = New System.Windows.Forms.Label()
        Me.lblRetInstOrd = New System.Windows.Forms.Label()
        Me.BBOTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(311, 639)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.lblClientPos)
        Me.Panel1.Controls.Add(Me.lblClientPosH)
        Me.Panel1.Controls.Add(Me.lblAppMargin)
        Me.Panel1.Controls.Add(Me.lblAppMarginH)
        Me.Panel1.Controls.Add(Me.lblCTR)
        Me.Panel1.Controls.Add(Me.lblCTRH)
        Me.Panel1.Controls.Add(Me.lblClientLimit)
        Me.Panel1.Controls.Add(Me.lblClientLimitH)
        Me.Panel1.Controls.Add(Me.lblClientList)
        Me.Panel1.Controls.Add(Me.lblClientListH)
        Me.Panel1.Controls.Add(Me.lblRetOrd_DC)
        Me.Panel1.Controls.Add(Me.lblRetOrdH_DC)
        Me.Panel1.Controls.Add(Me.lblBBO_DC)
        Me.Panel1.Controls.Add(Me.lblBBOH_DC)
        Me.Panel1.Controls.Add(Me.lblTrades_DC)
        Me.Panel1.Controls.Add(Me.lblTradesH_DC)
        Me.Panel1.Controls.Add(Me.lblPendOrd_DC)
        Me.Panel1.Controls.Add(Me.lblPendOrdH_DC)
        Me.Panel1.Controls.Add(Me.lblContractList_DC)
        Me.Panel1.Controls.Add(Me.lblContractListH_DC)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lblRetSLOrd)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblPendSLOrd)
        Me.Panel1.Controls.Add(Me.lblRetOrd)
        Me.Panel1.Controls.Add(Me.lblRetOrderH)
        Me.Panel1.Controls.Add(Me.lblContractList)
        Me.Panel1.Controls.Add(Me.lblContractListH)
        Me.Panel1.Controls.Add(Me.lblProdList)
        Me.Panel1.Controls.Add(Me.lblProdListH)
        Me.Panel1.Controls.Add(Me.lblAsset)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lblSpot)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.btnContinue)
        Me.Panel1.Controls.Add(Me.lblMOD)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.lblBBO)
        Me.Panel1.Controls.Add(Me.lblGroups)
        Me.Panel1.Controls.Add(Me.lblNews)
        Me.Panel1.Controls.Add(Me.lblAdminSett)
        Me.Panel1.Controls.Add(Me.lblErrRect)
        Me.Panel1.Controls.Add(Me.lblSSD)
        Me.Panel1.Controls.Add(Me.lblTrades)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblPendOrd)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblHDFG)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(305, 608)
        Me.Panel1.TabIndex = 0
        '
        'lblClientPos
        '
        Me.lblClientPos.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblClientPos.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblClientPos.Location = New System.Drawing.Point(277, 545)
        Me.lblClientPos.Name = "lblClientPos"
        Me.lblClientPos.Size = New System.Drawing.Size(13, 13)
        Me.lblClientPos.TabIndex = 90
        '
        'lblClientPosH
        '
        Me.lblClientPosH.BackColor = System.Drawing.Color.Transparent
        Me.lblClientPosH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblClientPosH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientPosH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblClientPosH.Location = New System.Drawing.Point(9, 545)
        Me.lblClientPosH.Name = "lblClientPosH"
        Me.lblClientPosH.Size = New System.Drawing.Size(135, 17)
        Me.lblClientPosH.TabIndex = 89
        Me.lblClientPosH.Text = "Client wise Position"
        Me.lblClientPosH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAppMargin
        '
        Me.lblAppMargin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAppMargin.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblAppMargin.Location = New System.Drawing.Point(277, 524)
        Me.lblAppMargin.Name = "lblAppMargin"
        Me.lblAppMargin.Size = New System.Drawing.Size(13, 13)
        Me.lblAppMargin.TabIndex = 88
        '
        'lblAppMarginH
        '
        Me.lblAppMarginH.BackColor = System.Drawing.Color.Transparent
        Me.lblAppMarginH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblAppMarginH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppMarginH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblAppMarginH.Location = New System.Drawing.Point(9, 524)
        Me.lblAppMarginH.Name = "lblAppMarginH"
        Me.lblAppMarginH.Size = New System.Drawing.Size(135, 17)
        Me.lblAppMarginH.TabIndex = 87
        Me.lblAppMarginH.Text = "Applicable Margin"
        Me.lblAppMarginH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCTR
        '
        Me.lblCTR.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCTR.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblCTR.Location = New System.Drawing.Point(277, 503)
        Me.lblCTR.Name = "lblCTR"
        Me.lblCTR.Size = New System.Drawing.Size(13, 13)
        Me.lblCTR.TabIndex = 86
        '
        'lblCTRH
        '
        Me.lblCTRH.BackColor = System.Drawing.Color.Transparent
        Me.lblCTRH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCTRH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCTRH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCTRH.Location = New System.Drawing.Point(9, 503)
        Me.lblCTRH.Name = "lblCTRH"
        Me.lblCTRH.Size = New System.Drawing.Size(176, 17)
        Me.lblCTRH.TabIndex = 85
        Me.lblCTRH.Text = "Client Trading Restrictions"
        Me.lblCTRH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClientLimit
        '
        Me.lblClientLimit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblClientLimit.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblClientLimit.Location = New System.Drawing.Point(277, 482)
        Me.lblClientLimit.Name = "lblClientLimit"
        Me.lblClientLimit.Size = New System.Drawing.Size(13, 13)
        Me.lblClientLimit.TabIndex = 84
        '
        'lblClientLimitH
        '
        Me.lblClientLimitH.BackColor = System.Drawing.Color.Transparent
        Me.lblClientLimitH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblClientLimitH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientLimitH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblClientLimitH.Location = New System.Drawing.Point(9, 482)
        Me.lblClientLimitH.Name = "lblClientLimitH"
        Me.lblClientLimitH.Size = New System.Drawing.Size(135, 17)
        Me.lblClientLimitH.TabIndex = 83
        Me.lblClientLimitH.Text = "Client Limit"
        Me.lblClientLimitH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClientList
        '
        Me.lblClientList.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblClientList.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblClientList.Location = New System.Drawing.Point(277, 209)
        Me.lblClientList.Name = "lblClientList"
        Me.lblClientList.Size = New System.Drawing.Size(13, 13)
        Me.lblClientList.TabIndex = 82
        '
        'lblClientListH
        '
        Me.lblClientListH.BackColor = System.Drawing.Color.Transparent
        Me.lblClientListH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblClientListH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientListH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblClientListH.Location = New System.Drawing.Point(9, 209)
        Me.lblClientListH.Name = "lblClientListH"
        Me.lblClientListH.Size = New System.Drawing.Size(135, 17)
        Me.lblClientListH.TabIndex = 81
        Me.lblClientListH.Text = "Client List"
        Me.lblClientListH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRetOrd_DC
        '
        Me.lblRetOrd_DC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetOrd_DC.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblRetOrd_DC.Location = New System.Drawing.Point(277, 461)
        Me.lblRetOrd_DC.Name = "lblRetOrd_DC"
        Me.lblRetOrd_DC.Size = New System.Drawing.Size(13, 13)
        Me.lblRetOrd_DC.TabIndex = 80
        '
        'lblRetOrdH_DC
        '
        Me.lblRetOrdH_DC.BackColor = System.Drawing.Color.Transparent
        Me.lblRetOrdH_DC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRetOrdH_DC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetOrdH_DC.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetOrdH_DC.Location = New System.Drawing.Point(9, 461)
        Me.lblRetOrdH_DC.Name = "lblRetOrdH_DC"
        Me.lblRetOrdH_DC.Size = New System.Drawing.Size(135, 17)
        Me.lblRetOrdH_DC.TabIndex = 79
        Me.lblRetOrdH_DC.Text = "Return Order (DC)"
        Me.lblRetOrdH_DC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBBO_DC
        '
        Me.lblBBO_DC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblBBO_DC.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblBBO_DC.Location = New System.Drawing.Point(277, 440)
        Me.lblBBO_DC.Name = "lblBBO_DC"
        Me.lblBBO_DC.Size = New System.Drawing.Size(13, 13)
        Me.lblBBO_DC.TabIndex = 78
        '
        'lblBBOH_DC
        '
        Me.lblBBOH_DC.BackColor = System.Drawing.Color.Transparent
        Me.lblBBOH_DC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBBOH_DC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBBOH_DC.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblBBOH_DC.Location = New System.Drawing.Point(9, 440)
        Me.lblBBOH_DC.Name = "lblBBOH_DC"
        Me.lblBBOH_DC.Size = New System.Drawing.Size(144, 17)
        Me.lblBBOH_DC.TabIndex = 77
        Me.lblBBOH_DC.Text = "Market Picture/BBO (DC)"
        Me.lblBBOH_DC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTrades_DC
        '
        Me.lblTrades_DC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTrades_DC.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblTrades_DC.Location = New System.Drawing.Point(277, 419)
        Me.lblTrades_DC.Name = "lblTrades_DC"
        Me.lblTrades_DC.Size = New System.Drawing.Size(13, 13)
        Me.lblTrades_DC.TabIndex = 76
        '
        'lblTradesH_DC
        '
        Me.lblTradesH_DC.BackColor = System.Drawing.Color.Transparent
        Me.lblTradesH_DC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTradesH_DC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradesH_DC.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTradesH_DC.Location = New System.Drawing.Point(9, 419)
        Me.lblTradesH_DC.Name = "lblTradesH_DC"
        Me.lblTradesH_DC.Size = New System.Drawing.Size(135, 17)
        Me.lblTradesH_DC.TabIndex = 75
        Me.lblTradesH_DC.Text = "Trade (DC)"
        Me.lblTradesH_DC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPendOrd_DC
        '
        Me.lblPendOrd_DC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPendOrd_DC.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblPendOrd_DC.Location = New System.Drawing.Point(277, 398)
        Me.lblPendOrd_DC.Name = "lblPendOrd_DC"
        Me.lblPendOrd_DC.Size = New System.Drawing.Size(13, 13)
        Me.lblPendOrd_DC.TabIndex = 74
        '
        'lblPendOrdH_DC
        '
        Me.lblPendOrdH_DC.BackColor = System.Drawing.Color.Transparent
        Me.lblPendOrdH_DC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPendOrdH_DC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPendOrdH_DC.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPendOrdH_DC.Location = New System.Drawing.Point(9, 398)
        Me.lblPendOrdH_DC.Name = "lblPendOrdH_DC"
        Me.lblPendOrdH_DC.Size = New System.Drawing.Size(135, 17)
        Me.lblPendOrdH_DC.TabIndex = 73
        Me.lblPendOrdH_DC.Text = "Pending Order (DC)"
        Me.lblPendOrdH_DC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblContractList_DC
        '
        Me.lblContractList_DC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblContractList_DC.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblContractList_DC.Location = New System.Drawing.Point(277, 377)
        Me.lblContractList_DC.Name = "lblContractList_DC"
        Me.lblContractList_DC.Size = New System.Drawing.Size(13, 13)
        Me.lblContractList_DC.TabIndex = 72
        '
        'lblContractListH_DC
        '
        Me.lblContractListH_DC.BackColor = System.Drawing.Color.Transparent
        Me.lblContractListH_DC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblContractListH_DC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContractListH_DC.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblContractListH_DC.Location = New System.Drawing.Point(9, 377)
        Me.lblContractListH_DC.Name = "lblContractListH_DC"
        Me.lblContractListH_DC.Size = New System.Drawing.Size(135, 17)
        Me.lblContractListH_DC.TabIndex = 71
        Me.lblContractListH_DC.Text = "Contract List (DC)"
        Me.lblContractListH_DC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(9, 335)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(176, 17)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Returned Stop Loss Order"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRetSLOrd
        '
        Me.lblRetSLOrd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetSLOrd.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblRetSLOrd.Location = New System.Drawing.Point(277, 335)
        Me.lblRetSLOrd.Name = "lblRetSLOrd"
        Me.lblRetSLOrd.Size = New System.Drawing.Size(13, 13)
        Me.lblRetSLOrd.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(9, 251)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Pending Stop Loss Order"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPendSLOrd
        '
        Me.lblPendSLOrd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPendSLOrd.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblPendSLOrd.Location = New System.Drawing.Point(277, 251)
        Me.lblPendSLOrd.Name = "lblPendSLOrd"
        Me.lblPendSLOrd.Size = New System.Drawing.Size(13, 13)
        Me.lblPendSLOrd.TabIndex = 42
        '
        'lblRetOrd
        '
        Me.lblRetOrd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetOrd.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblRetOrd.Location = New System.Drawing.Point(277, 314)
        Me.lblRetOrd.Name = "lblRetOrd"
        Me.lblRetOrd.Size = New System.Drawing.Size(13, 13)
        Me.lblRetOrd.TabIndex = 70
        '
        'lblRetOrderH
        '
        Me.lblRetOrderH.BackColor = System.Drawing.Color.Transparent
        Me.lblRetOrderH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRetOrderH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetOrderH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetOrderH.Location = New System.Drawing.Point(9, 314)
        Me.lblRetOrderH.Name = "lblRetOrderH"
        Me.lblRetOrderH.Size = New System.Drawing.Size(135, 17)
        Me.lblRetOrderH.TabIndex = 69
        Me.lblRetOrderH.Text = "Return Order"
        Me.lblRetOrderH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblContractList
        '
        Me.lblContractList.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblContractList.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblContractList.Location = New System.Drawing.Point(277, 188)
        Me.lblContractList.Name = "lblContractList"
        Me.lblContractList.Size = New System.Drawing.Size(13, 13)
        Me.lblContractList.TabIndex = 68
        '
        'lblContractListH
        '
        Me.lblContractListH.BackColor = System.Drawing.Color.Transparent
        Me.lblContractListH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblContractListH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContractListH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblContractListH.Location = New System.Drawing.Point(9, 188)
        Me.lblContractListH.Name = "lblContractListH"
        Me.lblContractListH.Size = New System.Drawing.Size(135, 17)
        Me.lblContractListH.TabIndex = 67
        Me.lblContractListH.Text = "Contract List"
        Me.lblContractListH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProdList
        '
        Me.lblProdList.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblProdList.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblProdList.Location = New System.Drawing.Point(277, 167)
        Me.lblProdList.Name = "lblProdList"
        Me.lblProdList.Size = New System.Drawing.Size(13, 13)
        Me.lblProdList.TabIndex = 66
        '
        'lblProdListH
        '
        Me.lblProdListH.BackColor = System.Drawing.Color.Transparent
        Me.lblProdListH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProdListH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdListH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblProdListH.Location = New System.Drawing.Point(9, 167)
        Me.lblProdListH.Name = "lblProdListH"
        Me.lblProdListH.Size = New System.Drawing.Size(135, 17)
        Me.lblProdListH.TabIndex = 65
        Me.lblProdListH.Text = "Product List"
        Me.lblProdListH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAsset
        '
        Me.lblAsset.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAsset.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblAsset.Location = New System.Drawing.Point(277, 744)
        Me.lblAsset.Name = "lblAsset"
        Me.lblAsset.Size = New System.Drawing.Size(13, 13)
        Me.lblAsset.TabIndex = 62
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Location = New System.Drawing.Point(9, 777)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(135, 17)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "Asset Details"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpot
        '
        Me.lblSpot.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSpot.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSpot.Location = New System.Drawing.Point(277, 727)
        Me.lblSpot.Name = "lblSpot"
        Me.lblSpot.Size = New System.Drawing.Size(13, 13)
        Me.lblSpot.TabIndex = 60
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(9, 703)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 17)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "Spot Price Details"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnContinue
        '
        Me.btnContinue.BackColor = System.Drawing.Color.Gold
        Me.btnContinue.Enabled = False
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinue.Location = New System.Drawing.Point(209, 572)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(81, 24)
        Me.btnContinue.TabIndex = 58
        Me.btnContinue.Text = "Continue..."
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'lblMOD
        '
        Me.lblMOD.BackColor = System.Drawing.Color.Transparent
        Me.lblMOD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMOD.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMOD.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMOD.Location = New System.Drawing.Point(12, 37)
        Me.lblMOD.Name = "lblMOD"
        Me.lblMOD.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblMOD.Size = New System.Drawing.Size(279, 44)
        Me.lblMOD.TabIndex = 57
        Me.lblMOD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label28.Location = New System.Drawing.Point(9, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(281, 17)
        Me.Label28.TabIndex = 56
        Me.Label28.Text = "!! MESSAGE OF THE DAY !!"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBBO
        '
        Me.lblBBO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblBBO.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblBBO.Location = New System.Drawing.Point(277, 293)
        Me.lblBBO.Name = "lblBBO"
        Me.lblBBO.Size = New System.Drawing.Size(13, 13)
        Me.lblBBO.TabIndex = 55
        '
        'lblGroups
        '
        Me.lblGroups.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblGroups.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblGroups.Location = New System.Drawing.Point(277, 719)
        Me.lblGroups.Name = "lblGroups"
        Me.lblGroups.Size = New System.Drawing.Size(13, 13)
        Me.lblGroups.TabIndex = 54
        '
        'lblNews
        '
        Me.lblNews.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNews.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblNews.Location = New System.Drawing.Point(277, 356)
        Me.lblNews.Name = "lblNews"
        Me.lblNews.Size = New System.Drawing.Size(13, 13)
        Me.lblNews.TabIndex = 53
        '
        'lblAdminSett
        '
        Me.lblAdminSett.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAdminSett.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblAdminSett.Location = New System.Drawing.Point(277, 685)
        Me.lblAdminSett.Name = "lblAdminSett"
        Me.lblAdminSett.Size = New System.Drawing.Size(13, 13)
        Me.lblAdminSett.TabIndex = 51
        '
        'lblErrRect
        '
        Me.lblErrRect.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblErrRect.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblErrRect.Location = New System.Drawing.Point(277, 668)
        Me.lblErrRect.Name = "lblErrRect"
        Me.lblErrRect.Size = New System.Drawing.Size(13, 13)
        Me.lblErrRect.TabIndex = 50
        '
        'lblSSD
        '
        Me.lblSSD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSSD.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSSD.Location = New System.Drawing.Point(277, 754)
        Me.lblSSD.Name = "lblSSD"
        Me.lblSSD.Size = New System.Drawing.Size(13, 13)
        Me.lblSSD.TabIndex = 49
        '
        'lblTrades
        '
        Me.lblTrades.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTrades.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblTrades.Location = New System.Drawing.Point(277, 272)
        Me.lblTrades.Name = "lblTrades"
        Me.lblTrades.Size = New System.Drawing.Size(13, 13)
        Me.lblTrades.TabIndex = 48
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label16.Location = New System.Drawing.Point(9, 293)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(135, 17)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "Market Picture/BBO"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(9, 717)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(135, 17)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Groups"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPendOrd
        '
        Me.lblPendOrd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPendOrd.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblPendOrd.Location = New System.Drawing.Point(277, 230)
        Me.lblPendOrd.Name = "lblPendOrd"
        Me.lblPendOrd.Size = New System.Drawing.Size(13, 13)
        Me.lblPendOrd.TabIndex = 40
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Gold
        Me.PictureBox1.Image = My.Resources.Resources.SQFFdownload1
        Me.PictureBox1.Location = New System.Drawing.Point(12, 95)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(278, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 39
        Me.PictureBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(9, 356)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(135, 17)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "News Head Line"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(9, 683)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 17)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Admin Settings"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(9, 666)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 17)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Error Rectification"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(9, 752)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 17)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Series Status Details"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(9, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Trade"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHDFG
        '
        Me.lblHDFG.BackColor = System.Drawing.Color.Transparent
        Me.lblHDFG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblHDFG.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHDFG.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblHDFG.Location = New System.Drawing.Point(9, 230)
        Me.lblHDFG.Name = "lblHDFG"
        Me.lblHDFG.Size = New System.Drawing.Size(135, 17)
        Me.lblHDFG.TabIndex = 10
        Me.lblHDFG.Text = "Pending Order"
        Me.lblHDFG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Gold
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(278, 64)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "Download Complete"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblReplyText)
        Me.Panel2.Controls.Add(Me.lblReplyImage)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.lblPendInstOrd)
        Me.Panel2.Controls.Add(Me.lblRetOrd1)
        Me.Panel2.Controls.Add(Me.lblRetInstOrd)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 617)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(305, 19)
        Me.Panel2.TabIndex = 1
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
        Me.lblReplyText.Size = New System.Drawing.Size(284, 19)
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(9, -4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 17)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Pending Institutional Order"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(9, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(135, 17)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Returned Order"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(9, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(165, 17)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Returned Institutional Order"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Visible = False
        '
        'lblPendInstOrd
        '
        Me.lblPendInstOrd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPendInstOrd.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblPendInstOrd.Location = New System.Drawing.Point(277, -2)
        Me.lblPendInstOrd.Name = "lblPendInstOrd"
        Me.lblPendInstOrd.Size = New System.Drawing.Size(13, 13)
        Me.lblPendInstOrd.TabIndex = 41
        Me.lblPendInstOrd.Visible = False
        '
        'lblRetOrd1
        '
        Me.lblRetOrd1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetOrd1.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblRetOrd1.Location = New System.Drawing.Point(277, 33)
        Me.lblRetOrd1.Name = "lblRetOrd1"
        Me.lblRetOrd1.Size = New System.Drawing.Size(13, 13)
        Me.lblRetOrd1.TabIndex = 45
        Me.lblRetOrd1.Visible = False
        '
        'lblRetInstOrd
        '
        Me.lblRetInstOrd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRetInstOrd.Font = New System.Drawing.Font("Wingdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblRetInstOrd.Location = New System.Drawing.Point(277, 50)
        Me.lblRetInstOrd.Name = "lblRetInstOrd"
        Me.lblRetInstOrd.Size = New System.Drawing.Size(13, 13)
        Me.lblRetInstOrd.TabIndex = 46
        Me.lblRetInstOrd.Visible = False
        '
        'BBOTimer
        '
        Me.BBOTimer.Interval = 3000
        '
        'frmDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(311, 639)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDownload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download Status"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
