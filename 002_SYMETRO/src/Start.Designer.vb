Partial Class Start
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Start))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuAccess = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LockWorkstatipnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarketViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TouchlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TouchlineQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarketWatchQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssetViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarginViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpotPriceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CostOfCarryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExchangeMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventsLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlaceBuyOrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlaceSellOrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.PendingOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TradeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpreadOrderBookPendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpreadTradeBookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsPendInstOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsRetInstOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.PositionTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PositionTransferEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmittedPositionTransferEntriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorRectificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuErrTradeBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrepareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrepareSubmitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuErrClientwisePosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrepareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrepareSubmitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmittedErrorRectificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstitutionalTradesConfirmationPendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstitutionalTradesConfirmationApprovedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstitutionalTradesConfirmationRejectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientCodeModificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeliveryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DCOrderBookPendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DCOrderBookReturnedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DCTradeBookToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientwisePositionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.QueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientwisePositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarginUtilizationMTMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarketSummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DailyMTMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MembersOrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TMsTradesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MembersTradesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProductMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.PendingSessionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExchangeCalendarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingleQueryForAllFlatFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BroadcastTestingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CLRMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientLevelRiskMgmtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientLImitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientTradingRestrictionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientMarginPositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ApplicableMarginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TMLimitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptExeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssOptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarginCollectingReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DailyMTMToolStripMenuItem_old = New System.Windows.Forms.ToolStripMenuItem()
        Me.MemberTurnoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollateralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepPendOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepPendInstOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepRetOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepRetInstOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepTradeBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuRepSubmittedOrd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepSubErrorRect = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepPositionTransfer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuRepMarginColreporting = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRepCollStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.RepClientwisePositionToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.RepMemberOrderToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepTMTradesToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepMemberTradesToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepGroupTradesToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuProdMasterToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepSeriesMasterToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepInstMasterToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.RepMarketSummaryToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepPendSessionTMToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepExchangeCalToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepSingleQueryToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.FiredAlertsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveLayoutOnExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarketTradesTickerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelfTickerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpotTickerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSeriesFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefaultSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintTradeOnlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyboardShortcutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportantLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutIXTAVELTraderWrokstationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrderGenratorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssStart = New System.Windows.Forms.StatusStrip()
        Me.tsslLastMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTraderStat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslConnStat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslSession = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbLogon = New System.Windows.Forms.ToolStripButton()
        Me.tsbLogOff = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateTouchlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMarketWatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButtonDC = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.BuyOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SellOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripSplitButton()
        Me.OrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopLossOrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpreadOrderBookPendingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ReturnedOrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReturnedInstOrdersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripSplitButton()
        Me.TradeBookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpreadTradeBookToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tslEnv = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtEventLog = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtExchMsg = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelInfoWindow = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btnDown_and_Up = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.panTicker_F = New System.Windows.Forms.Panel()
        Me.rtbTicker_F = New System.Windows.Forms.RichTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.panTicker_SP = New System.Windows.Forms.Panel()
        Me.rtbTicker_SP = New System.Windows.Forms.RichTextBox()
        Me.lblSpot = New System.Windows.Forms.Label()
        Me.panTicker_SE = New System.Windows.Forms.Panel()
        Me.rtbTicker_SE = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UMSFetchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BCastFetchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Process1 = New System.Diagnostics.Process()
        Me.UMSFetchTimer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrServerTime = New System.Windows.Forms.Timer(Me.components)
        Me.MsgBridge1 = New SYMETRO.MsgBridge(Me.components)
        Me.MsgBridge2 = New SYMETRO.MsgBridge(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ssStart.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.panelInfoWindow.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTicker_F.SuspendLayout()
        Me.panTicker_SP.SuspendLayout()
        Me.panTicker_SE.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAccess, Me.MarketViewToolStripMenuItem, Me.WindowsToolStripMenuItem, Me.DeliveryToolStripMenuItem, Me.QueryToolStripMenuItem, Me.ClientLevelRiskMgmtToolStripMenuItem, Me.AdminToolStripMenuItem, Me.ReportToolStripMenuItem, Me.AlertToolStripMenuItem, Me.ProfileToolStripMenuItem, Me.WindowToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1145, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuAccess
        '
        Me.mnuAccess.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogOnToolStripMenuItem, Me.LogOffToolStripMenuItem, Me.ToolStripSeparator1, Me.ChangePasswordToolStripMenuItem, Me.LockWorkstatipnToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.mnuAccess.Name = "mnuAccess"
        Me.mnuAccess.Size = New System.Drawing.Size(55, 20)
        Me.mnuAccess.Text = "Access"
        '
        'LogOnToolStripMenuItem
        '
        Me.LogOnToolStripMenuItem.Image = CType(resources.GetObject("LogOnToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LogOnToolStripMenuItem.Name = "LogOnToolStripMenuItem"
        Me.LogOnToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.LogOnToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.LogOnToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.LogOnToolStripMenuItem.Text = "Log On"
        '
        'LogOffToolStripMenuItem
        '
        Me.LogOffToolStripMenuItem.Image = CType(resources.GetObject("LogOffToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LogOffToolStripMenuItem.Name = "LogOffToolStripMenuItem"
        Me.LogOffToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.LogOffToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.LogOffToolStripMenuItem.Text = "L&og Off"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(165, 6)
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Image = CType(resources.GetObject("ChangePasswordToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "&Change Password"
        '
        'LockWorkstatipnToolStripMenuItem
        '
        Me.LockWorkstatipnToolStripMenuItem.Image = CType(resources.GetObject("LockWorkstatipnToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LockWorkstatipnToolStripMenuItem.Name = "LockWorkstatipnToolStripMenuItem"
        Me.LockWorkstatipnToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.LockWorkstatipnToolStripMenuItem.Text = "Loc&k Workstation"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(165, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'MarketViewToolStripMenuItem
        '
        Me.MarketViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TouchlineToolStripMenuItem, Me.TouchlineQueryToolStripMenuItem, Me.MarketWatchQueryToolStripMenuItem, Me.ToolStripSeparator7, Me.AssetViewToolStripMenuItem, Me.MarginViewToolStripMenuItem, Me.SpotPriceToolStripMenuItem, Me.CostOfCarryToolStripMenuItem, Me.ToolStripSeparator8, Me.ExchangeMessagesToolStripMenuItem, Me.EventsLogToolStripMenuItem})
        Me.MarketViewToolStripMenuItem.Name = "MarketViewToolStripMenuItem"
        Me.MarketViewToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.MarketViewToolStripMenuItem.Text = "Market View"
        '
        'TouchlineToolStripMenuItem
        '
        Me.TouchlineToolStripMenuItem.Image = CType(resources.GetObject("TouchlineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TouchlineToolStripMenuItem.Name = "TouchlineToolStripMenuItem"
        Me.TouchlineToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.TouchlineToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.TouchlineToolStripMenuItem.Text = "Market &Watch"
        '
        'TouchlineQueryToolStripMenuItem
        '
        Me.TouchlineQueryToolStripMenuItem.Name = "TouchlineQueryToolStripMenuItem"
        Me.TouchlineQueryToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.TouchlineQueryToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.TouchlineQueryToolStripMenuItem.Text = "Market Watch Q&uery"
        '
        'MarketWatchQueryToolStripMenuItem
        '
        Me.MarketWatchQueryToolStripMenuItem.Name = "MarketWatchQueryToolStripMenuItem"
        Me.MarketWatchQueryToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.MarketWatchQueryToolStripMenuItem.Text = "Market Watch Q&uery OLD"
        Me.MarketWatchQueryToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(233, 6)
        '
        'AssetViewToolStripMenuItem
        '
        Me.AssetViewToolStripMenuItem.Name = "AssetViewToolStripMenuItem"
        Me.AssetViewToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AssetViewToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AssetViewToolStripMenuItem.Text = "Ass&et View"
        '
        'MarginViewToolStripMenuItem
        '
        Me.MarginViewToolStripMenuItem.Name = "MarginViewToolStripMenuItem"
        Me.MarginViewToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.MarginViewToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.MarginViewToolStripMenuItem.Text = "Margin View"
        '
        'SpotPriceToolStripMenuItem
        '
        Me.SpotPriceToolStripMenuItem.Name = "SpotPriceToolStripMenuItem"
        Me.SpotPriceToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SpotPriceToolStripMenuItem.Text = "&Spot Price Window"
        '
        'CostOfCarryToolStripMenuItem
        '
        Me.CostOfCarryToolStripMenuItem.Name = "CostOfCarryToolStripMenuItem"
        Me.CostOfCarryToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.CostOfCarryToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CostOfCarryToolStripMenuItem.Text = "&Cost of Carry"
        Me.CostOfCarryToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(233, 6)
        '
        'ExchangeMessagesToolStripMenuItem
        '
        Me.ExchangeMessagesToolStripMenuItem.Image = CType(resources.GetObject("ExchangeMessagesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExchangeMessagesToolStripMenuItem.Name = "ExchangeMessagesToolStripMenuItem"
        Me.ExchangeMessagesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ExchangeMessagesToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ExchangeMessagesToolStripMenuItem.Text = "Exchange &Messages Details"
        '
        'EventsLogToolStripMenuItem
        '
        Me.EventsLogToolStripMenuItem.Checked = True
        Me.EventsLogToolStripMenuItem.CheckOnClick = True
        Me.EventsLogToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EventsLogToolStripMenuItem.Image = CType(resources.GetObject("EventsLogToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EventsLogToolStripMenuItem.Name = "EventsLogToolStripMenuItem"
        Me.EventsLogToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.EventsLogToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.EventsLogToolStripMenuItem.Text = "Information Window"
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlaceBuyOrdersToolStripMenuItem, Me.PlaceSellOrdersToolStripMenuItem, Me.BatchEntryToolStripMenuItem, Me.ToolStripSeparator11, Me.PendingOrderToolStripMenuItem, Me.RetToolStripMenuItem, Me.TradeToolStripMenuItem, Me.ToolStripSeparator12, Me.SpreadOrderBookPendingToolStripMenuItem, Me.SpreadTradeBookToolStripMenuItem, Me.ToolStripSeparator26, Me.tsPendInstOrd, Me.tsRetInstOrd, Me.ToolStripSeparator17, Me.PositionTransferToolStripMenuItem, Me.ErrorRectificationToolStripMenuItem, Me.InstitutionalTradesConfirmationPendingToolStripMenuItem, Me.InstitutionalTradesConfirmationApprovedToolStripMenuItem, Me.InstitutionalTradesConfirmationRejectedToolStripMenuItem, Me.ClientCodeModificationToolStripMenuItem})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.WindowsToolStripMenuItem.Text = "Futures"
        '
        'PlaceBuyOrdersToolStripMenuItem
        '
        Me.PlaceBuyOrdersToolStripMenuItem.Image = CType(resources.GetObject("PlaceBuyOrdersToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PlaceBuyOrdersToolStripMenuItem.Name = "PlaceBuyOrdersToolStripMenuItem"
        Me.PlaceBuyOrdersToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.PlaceBuyOrdersToolStripMenuItem.Text = "Place Buy Or&ders (F1/+)"
        '
        'PlaceSellOrdersToolStripMenuItem
        '
        Me.PlaceSellOrdersToolStripMenuItem.Image = CType(resources.GetObject("PlaceSellOrdersToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PlaceSellOrdersToolStripMenuItem.Name = "PlaceSellOrdersToolStripMenuItem"
        Me.PlaceSellOrdersToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.PlaceSellOrdersToolStripMenuItem.Text = "Place &Sell Orders (F2/-)"
        '
        'BatchEntryToolStripMenuItem
        '
        Me.BatchEntryToolStripMenuItem.Image = CType(resources.GetObject("BatchEntryToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BatchEntryToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.BatchEntryToolStripMenuItem.Name = "BatchEntryToolStripMenuItem"
        Me.BatchEntryToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.BatchEntryToolStripMenuItem.Text = "&Batch Order Entry"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(307, 6)
        '
        'PendingOrderToolStripMenuItem
        '
        Me.PendingOrderToolStripMenuItem.Image = CType(resources.GetObject("PendingOrderToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PendingOrderToolStripMenuItem.Name = "PendingOrderToolStripMenuItem"
        Me.PendingOrderToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.PendingOrderToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.PendingOrderToolStripMenuItem.Text = "Order Book (&Pending)"
        '
        'RetToolStripMenuItem
        '
        Me.RetToolStripMenuItem.Image = CType(resources.GetObject("RetToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RetToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.RetToolStripMenuItem.Name = "RetToolStripMenuItem"
        Me.RetToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.RetToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.RetToolStripMenuItem.Text = "Order Book (&Returned)"
        '
        'TradeToolStripMenuItem
        '
        Me.TradeToolStripMenuItem.Image = CType(resources.GetObject("TradeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TradeToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.TradeToolStripMenuItem.Name = "TradeToolStripMenuItem"
        Me.TradeToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.TradeToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.TradeToolStripMenuItem.Text = "&Trade Book"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(307, 6)
        '
        'SpreadOrderBookPendingToolStripMenuItem
        '
        Me.SpreadOrderBookPendingToolStripMenuItem.Image = CType(resources.GetObject("SpreadOrderBookPendingToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SpreadOrderBookPendingToolStripMenuItem.Name = "SpreadOrderBookPendingToolStripMenuItem"
        Me.SpreadOrderBookPendingToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.SpreadOrderBookPendingToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.SpreadOrderBookPendingToolStripMenuItem.Text = "Spread Order Book (Pending)"
        Me.SpreadOrderBookPendingToolStripMenuItem.Visible = False
        '
        'SpreadTradeBookToolStripMenuItem
        '
        Me.SpreadTradeBookToolStripMenuItem.Image = CType(resources.GetObject("SpreadTradeBookToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SpreadTradeBookToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SpreadTradeBookToolStripMenuItem.Name = "SpreadTradeBookToolStripMenuItem"
        Me.SpreadTradeBookToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.SpreadTradeBookToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.SpreadTradeBookToolStripMenuItem.Text = "Spread Trade Book"
        Me.SpreadTradeBookToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(307, 6)
        Me.ToolStripSeparator26.Visible = False
        '
        'tsPendInstOrd
        '
        Me.tsPendInstOrd.Image = CType(resources.GetObject("tsPendInstOrd.Image"), System.Drawing.Image)
        Me.tsPendInstOrd.Name = "tsPendInstOrd"
        Me.tsPendInstOrd.Size = New System.Drawing.Size(310, 22)
        Me.tsPendInstOrd.Text = "Inst. Orders (Pending)"
        '
        'tsRetInstOrd
        '
        Me.tsRetInstOrd.Image = CType(resources.GetObject("tsRetInstOrd.Image"), System.Drawing.Image)
        Me.tsRetInstOrd.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsRetInstOrd.Name = "tsRetInstOrd"
        Me.tsRetInstOrd.Size = New System.Drawing.Size(310, 22)
        Me.tsRetInstOrd.Text = "Inst. Orders (Returned)"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(307, 6)
        '
        'PositionTransferToolStripMenuItem
        '
        Me.PositionTransferToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PositionTransferEntryToolStripMenuItem, Me.SubmittedPositionTransferEntriesToolStripMenuItem})
        Me.PositionTransferToolStripMenuItem.Image = CType(resources.GetObject("PositionTransferToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PositionTransferToolStripMenuItem.Name = "PositionTransferToolStripMenuItem"
        Me.PositionTransferToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.PositionTransferToolStripMenuItem.Text = "P&osition Transfer"
        Me.PositionTransferToolStripMenuItem.Visible = False
        '
        'PositionTransferEntryToolStripMenuItem
        '
        Me.PositionTransferEntryToolStripMenuItem.Image = CType(resources.GetObject("PositionTransferEntryToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PositionTransferEntryToolStripMenuItem.Name = "PositionTransferEntryToolStripMenuItem"
        Me.PositionTransferEntryToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.PositionTransferEntryToolStripMenuItem.Text = "Position Transfer Entry"
        '
        'SubmittedPositionTransferEntriesToolStripMenuItem
        '
        Me.SubmittedPositionTransferEntriesToolStripMenuItem.Image = CType(resources.GetObject("SubmittedPositionTransferEntriesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SubmittedPositionTransferEntriesToolStripMenuItem.Name = "SubmittedPositionTransferEntriesToolStripMenuItem"
        Me.SubmittedPositionTransferEntriesToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.SubmittedPositionTransferEntriesToolStripMenuItem.Text = "Submitted Position Transfer "
        '
        'ErrorRectificationToolStripMenuItem
        '
        Me.ErrorRectificationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuErrTradeBook, Me.MnuErrClientwisePosition, Me.SubmittedErrorRectificationToolStripMenuItem})
        Me.ErrorRectificationToolStripMenuItem.Image = CType(resources.GetObject("ErrorRectificationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ErrorRectificationToolStripMenuItem.Name = "ErrorRectificationToolStripMenuItem"
        Me.ErrorRectificationToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.ErrorRectificationToolStripMenuItem.Text = "&Error Rectification"
        '
        'MnuErrTradeBook
        '
        Me.MnuErrTradeBook.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrepareToolStripMenuItem, Me.SubmitToolStripMenuItem, Me.PrepareSubmitToolStripMenuItem})
        Me.MnuErrTradeBook.Name = "MnuErrTradeBook"
        Me.MnuErrTradeBook.Size = New System.Drawing.Size(226, 22)
        Me.MnuErrTradeBook.Text = "Daily"
        '
        'PrepareToolStripMenuItem
        '
        Me.PrepareToolStripMenuItem.Name = "PrepareToolStripMenuItem"
        Me.PrepareToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PrepareToolStripMenuItem.Text = "Prepare"
        Me.PrepareToolStripMenuItem.Visible = False
        '
        'SubmitToolStripMenuItem
        '
        Me.SubmitToolStripMenuItem.Name = "SubmitToolStripMenuItem"
        Me.SubmitToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.SubmitToolStripMenuItem.Text = "Submit"
        Me.SubmitToolStripMenuItem.Visible = False
        '
        'PrepareSubmitToolStripMenuItem
        '
        Me.PrepareSubmitToolStripMenuItem.Name = "PrepareSubmitToolStripMenuItem"
        Me.PrepareSubmitToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PrepareSubmitToolStripMenuItem.Text = "Prepare && Submit"
        '
        'MnuErrClientwisePosition
        '
        Me.MnuErrClientwisePosition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrepareToolStripMenuItem1, Me.SubmitToolStripMenuItem1, Me.PrepareSubmitToolStripMenuItem1})
        Me.MnuErrClientwisePosition.Name = "MnuErrClientwisePosition"
        Me.MnuErrClientwisePosition.Size = New System.Drawing.Size(226, 22)
        Me.MnuErrClientwisePosition.Text = "Institutional Client Transfer"
        '
        'PrepareToolStripMenuItem1
        '
        Me.PrepareToolStripMenuItem1.Name = "PrepareToolStripMenuItem1"
        Me.PrepareToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.PrepareToolStripMenuItem1.Text = "Prepare"
        '
        'SubmitToolStripMenuItem1
        '
        Me.SubmitToolStripMenuItem1.Name = "SubmitToolStripMenuItem1"
        Me.SubmitToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.SubmitToolStripMenuItem1.Text = "Submit"
        '
        'PrepareSubmitToolStripMenuItem1
        '
        Me.PrepareSubmitToolStripMenuItem1.Name = "PrepareSubmitToolStripMenuItem1"
        Me.PrepareSubmitToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.PrepareSubmitToolStripMenuItem1.Text = "Prepare && Submit"
        Me.PrepareSubmitToolStripMenuItem1.Visible = False
        '
        'SubmittedErrorRectificationToolStripMenuItem
        '
        Me.SubmittedErrorRectificationToolStripMenuItem.Image = CType(resources.GetObject("SubmittedErrorRectificationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SubmittedErrorRectificationToolStripMenuItem.Name = "SubmittedErrorRectificationToolStripMenuItem"
        Me.SubmittedErrorRectificationToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.SubmittedErrorRectificationToolStripMenuItem.Text = "Submitted Error Rectification"
        '
        'InstitutionalTradesConfirmationPendingToolStripMenuItem
        '
        Me.InstitutionalTradesConfirmationPendingToolStripMenuItem.Name = "InstitutionalTradesConfirmationPendingToolStripMenuItem"
        Me.InstitutionalTradesConfirmationPendingToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.InstitutionalTradesConfirmationPendingToolStripMenuItem.Text = "Institutional Trades Confirmation (Pending)"
        '
        'InstitutionalTradesConfirmationApprovedToolStripMenuItem
        '
        Me.InstitutionalTradesConfirmationApprovedToolStripMenuItem.Name = "InstitutionalTradesConfirmationApprovedToolStripMenuItem"
        Me.InstitutionalTradesConfirmationApprovedToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.InstitutionalTradesConfirmationApprovedToolStripMenuItem.Text = "Institutional Trades Confirmation (Approved)"
        '
        'InstitutionalTradesConfirmationRejectedToolStripMenuItem
        '
        Me.InstitutionalTradesConfirmationRejectedToolStripMenuItem.Name = "InstitutionalTradesConfirmationRejectedToolStripMenuItem"
        Me.InstitutionalTradesConfirmationRejectedToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.InstitutionalTradesConfirmationRejectedToolStripMenuItem.Text = "Institutional Trades Confirmation (Rejected)"
        '
        'ClientCodeModificationToolStripMenuItem
        '
        Me.ClientCodeModificationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.SubToolStripMenuItem})
        Me.ClientCodeModificationToolStripMenuItem.Image = CType(resources.GetObject("ClientCodeModificationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClientCodeModificationToolStripMenuItem.Name = "ClientCodeModificationToolStripMenuItem"
        Me.ClientCodeModificationToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.ClientCodeModificationToolStripMenuItem.Text = "Client Code Modification"
        Me.ClientCodeModificationToolStripMenuItem.Visible = False
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'SubToolStripMenuItem
        '
        Me.SubToolStripMenuItem.Name = "SubToolStripMenuItem"
        Me.SubToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.SubToolStripMenuItem.Text = "Submitted"
        '
        'DeliveryToolStripMenuItem
        '
        Me.DeliveryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DCOrderBookPendingToolStripMenuItem, Me.DCOrderBookReturnedToolStripMenuItem, Me.DCTradeBookToolStripMenuItem1, Me.ClientwisePositionToolStripMenuItem1})
        Me.DeliveryToolStripMenuItem.Name = "DeliveryToolStripMenuItem"
        Me.DeliveryToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.DeliveryToolStripMenuItem.Text = "Delivery"
        '
        'DCOrderBookPendingToolStripMenuItem
        '
        Me.DCOrderBookPendingToolStripMenuItem.Name = "DCOrderBookPendingToolStripMenuItem"
        Me.DCOrderBookPendingToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.DCOrderBookPendingToolStripMenuItem.Text = "Order Book (Pending)"
        '
        'DCOrderBookReturnedToolStripMenuItem
        '
        Me.DCOrderBookReturnedToolStripMenuItem.Name = "DCOrderBookReturnedToolStripMenuItem"
        Me.DCOrderBookReturnedToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.DCOrderBookReturnedToolStripMenuItem.Text = "Order Book (Returned)"
        '
        'DCTradeBookToolStripMenuItem1
        '
        Me.DCTradeBookToolStripMenuItem1.Image = My.Resources.Resources.trade
        Me.DCTradeBookToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Black
        Me.DCTradeBookToolStripMenuItem1.Name = "DCTradeBookToolStripMenuItem1"
        Me.DCTradeBookToolStripMenuItem1.Size = New System.Drawing.Size(193, 22)
        Me.DCTradeBookToolStripMenuItem1.Text = "Trade Book"
        '
        'ClientwisePositionToolStripMenuItem1
        '
        Me.ClientwisePositionToolStripMenuItem1.Name = "ClientwisePositionToolStripMenuItem1"
        Me.ClientwisePositionToolStripMenuItem1.Size = New System.Drawing.Size(193, 22)
        Me.ClientwisePositionToolStripMenuItem1.Text = "Clientwise Position"
        '
        'QueryToolStripMenuItem
        '
        Me.QueryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientwisePositionToolStripMenuItem, Me.MarginUtilizationMTMToolStripMenuItem, Me.ToolStripSeparator13, Me.MarketSummaryToolStripMenuItem, Me.DailyMTMToolStripMenuItem, Me.MembersOrdersToolStripMenuItem, Me.TMsTradesToolStripMenuItem, Me.MembersTradesToolStripMenuItem, Me.GroupToolStripMenuItem, Me.ToolStripSeparator14, Me.ProductMasterToolStripMenuItem, Me.SeriesMasterToolStripMenuItem, Me.InstMasterToolStripMenuItem, Me.ToolStripSeparator15, Me.PendingSessionToolStripMenuItem, Me.ExchangeCalendarToolStripMenuItem, Me.SingleQueryForAllFlatFilesToolStripMenuItem, Me.BroadcastTestingToolStripMenuItem, Me.CLRMToolStripMenuItem})
        Me.QueryToolStripMenuItem.Name = "QueryToolStripMenuItem"
        Me.QueryToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.QueryToolStripMenuItem.Text = "Query"
        '
        'ClientwisePositionToolStripMenuItem
        '
        Me.ClientwisePositionToolStripMenuItem.Name = "ClientwisePositionToolStripMenuItem"
        Me.ClientwisePositionToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ClientwisePositionToolStripMenuItem.Text = "Clientwise &Position"
        '
        'MarginUtilizationMTMToolStripMenuItem
        '
        Me.MarginUtilizationMTMToolStripMenuItem.Name = "MarginUtilizationMTMToolStripMenuItem"
        Me.MarginUtilizationMTMToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.MarginUtilizationMTMToolStripMenuItem.Text = "Margin Utilizati&on / MTM"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(239, 6)
        '
        'MarketSummaryToolStripMenuItem
        '
        Me.MarketSummaryToolStripMenuItem.Name = "MarketSummaryToolStripMenuItem"
        Me.MarketSummaryToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.MarketSummaryToolStripMenuItem.Text = "Mar&ket Summary"
        '
        'DailyMTMToolStripMenuItem
        '
        Me.DailyMTMToolStripMenuItem.Name = "DailyMTMToolStripMenuItem"
        Me.DailyMTMToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.DailyMTMToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.DailyMTMToolStripMenuItem.Text = "Integrated Net Position"
        '
        'MembersOrdersToolStripMenuItem
        '
        Me.MembersOrdersToolStripMenuItem.Name = "MembersOrdersToolStripMenuItem"
        Me.MembersOrdersToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.MembersOrdersToolStripMenuItem.Text = "TM's Pending &Orders"
        '
        'TMsTradesToolStripMenuItem
        '
        Me.TMsTradesToolStripMenuItem.Name = "TMsTradesToolStripMenuItem"
        Me.TMsTradesToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.TMsTradesToolStripMenuItem.Text = "TM's Tra&des"
        '
        'MembersTradesToolStripMenuItem
        '
        Me.MembersTradesToolStripMenuItem.Name = "MembersTradesToolStripMenuItem"
        Me.MembersTradesToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.MembersTradesToolStripMenuItem.Text = "&Member's Trades"
        '
        'GroupToolStripMenuItem
        '
        Me.GroupToolStripMenuItem.Name = "GroupToolStripMenuItem"
        Me.GroupToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.GroupToolStripMenuItem.Text = "&Group Trades"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(239, 6)
        '
        'ProductMasterToolStripMenuItem
        '
        Me.ProductMasterToolStripMenuItem.Name = "ProductMasterToolStripMenuItem"
        Me.ProductMasterToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ProductMasterToolStripMenuItem.Text = "P&roduct Master"
        '
        'SeriesMasterToolStripMenuItem
        '
        Me.SeriesMasterToolStripMenuItem.Name = "SeriesMasterToolStripMenuItem"
        Me.SeriesMasterToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SeriesMasterToolStripMenuItem.Text = "&Contract Master"
        '
        'InstMasterToolStripMenuItem
        '
        Me.InstMasterToolStripMenuItem.Name = "InstMasterToolStripMenuItem"
        Me.InstMasterToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.InstMasterToolStripMenuItem.Text = "&Inst. Master"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(239, 6)
        '
        'PendingSessionToolStripMenuItem
        '
        Me.PendingSessionToolStripMenuItem.Name = "PendingSessionToolStripMenuItem"
        Me.PendingSessionToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.PendingSessionToolStripMenuItem.Text = "Pending Sessio&n Timing"
        '
        'ExchangeCalendarToolStripMenuItem
        '
        Me.ExchangeCalendarToolStripMenuItem.Name = "ExchangeCalendarToolStripMenuItem"
        Me.ExchangeCalendarToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ExchangeCalendarToolStripMenuItem.Text = "&Exchange Calendar"
        '
        'SingleQueryForAllFlatFilesToolStripMenuItem
        '
        Me.SingleQueryForAllFlatFilesToolStripMenuItem.Name = "SingleQueryForAllFlatFilesToolStripMenuItem"
        Me.SingleQueryForAllFlatFilesToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SingleQueryForAllFlatFilesToolStripMenuItem.Text = "Single &Query for All Flat Files"
        '
        'BroadcastTestingToolStripMenuItem
        '
        Me.BroadcastTestingToolStripMenuItem.Name = "BroadcastTestingToolStripMenuItem"
        Me.BroadcastTestingToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.BroadcastTestingToolStripMenuItem.Text = "Broadcast Testing"
        '
        'CLRMToolStripMenuItem
        '
        Me.CLRMToolStripMenuItem.Name = "CLRMToolStripMenuItem"
        Me.CLRMToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.CLRMToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.CLRMToolStripMenuItem.Text = "CLRM"
        Me.CLRMToolStripMenuItem.Visible = False
        '
        'ClientLevelRiskMgmtToolStripMenuItem
        '
        Me.ClientLevelRiskMgmtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientLImitsToolStripMenuItem, Me.ClientTradingRestrictionsToolStripMenuItem, Me.ClientMarginPositionToolStripMenuItem, Me.ToolStripMenuItem4, Me.ApplicableMarginToolStripMenuItem})
        Me.ClientLevelRiskMgmtToolStripMenuItem.Name = "ClientLevelRiskMgmtToolStripMenuItem"
        Me.ClientLevelRiskMgmtToolStripMenuItem.Size = New System.Drawing.Size(143, 20)
        Me.ClientLevelRiskMgmtToolStripMenuItem.Text = "Client Level Risk Mgmt."
        '
        'ClientLImitsToolStripMenuItem
        '
        Me.ClientLImitsToolStripMenuItem.Name = "ClientLImitsToolStripMenuItem"
        Me.ClientLImitsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ClientLImitsToolStripMenuItem.Text = "Client Limits"
        '
        'ClientTradingRestrictionsToolStripMenuItem
        '
        Me.ClientTradingRestrictionsToolStripMenuItem.Name = "ClientTradingRestrictionsToolStripMenuItem"
        Me.ClientTradingRestrictionsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ClientTradingRestrictionsToolStripMenuItem.Text = "Client Trading Restrictions"
        '
        'ClientMarginPositionToolStripMenuItem
        '
        Me.ClientMarginPositionToolStripMenuItem.Name = "ClientMarginPositionToolStripMenuItem"
        Me.ClientMarginPositionToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ClientMarginPositionToolStripMenuItem.Text = "Client Margin/Position"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(208, 6)
        '
        'ApplicableMarginToolStripMenuItem
        '
        Me.ApplicableMarginToolStripMenuItem.Name = "ApplicableMarginToolStripMenuItem"
        Me.ApplicableMarginToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ApplicableMarginToolStripMenuItem.Text = "Applicable Margin"
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupToolStripMenuItem1, Me.TMLimitsToolStripMenuItem, Me.ToolStripSeparator16, Me.OptExeToolStripMenuItem, Me.AssOptToolStripMenuItem, Me.ToolStripSeparator27, Me.MarginCollectingReportToolStripMenuItem, Me.DailyMTMToolStripMenuItem_old, Me.MemberTurnoverToolStripMenuItem, Me.CollateralToolStripMenuItem, Me.TraderToolStripMenuItem})
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.AdminToolStripMenuItem.Text = "Admin"
        '
        'GroupToolStripMenuItem1
        '
        Me.GroupToolStripMenuItem1.Name = "GroupToolStripMenuItem1"
        Me.GroupToolStripMenuItem1.Size = New System.Drawing.Size(207, 22)
        Me.GroupToolStripMenuItem1.Text = "Group &Limits"
        '
        'TMLimitsToolStripMenuItem
        '
        Me.TMLimitsToolStripMenuItem.Name = "TMLimitsToolStripMenuItem"
        Me.TMLimitsToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.TMLimitsToolStripMenuItem.Text = "&TM Limits"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(204, 6)
        '
        'OptExeToolStripMenuItem
        '
        Me.OptExeToolStripMenuItem.Name = "OptExeToolStripMenuItem"
        Me.OptExeToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.OptExeToolStripMenuItem.Text = "Options Exercise"
        '
        'AssOptToolStripMenuItem
        '
        Me.AssOptToolStripMenuItem.Name = "AssOptToolStripMenuItem"
        Me.AssOptToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.AssOptToolStripMenuItem.Text = "Assigned Options"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(204, 6)
        '
        'MarginCollectingReportToolStripMenuItem
        '
        Me.MarginCollectingReportToolStripMenuItem.Name = "MarginCollectingReportToolStripMenuItem"
        Me.MarginCollectingReportToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.MarginCollectingReportToolStripMenuItem.Tag = "Margin C&ollecting Report"
        Me.MarginCollectingReportToolStripMenuItem.Text = "Margin Utilizati&on / MTM"
        '
        'DailyMTMToolStripMenuItem_old
        '
        Me.DailyMTMToolStripMenuItem_old.Name = "DailyMTMToolStripMenuItem_old"
        Me.DailyMTMToolStripMenuItem_old.Size = New System.Drawing.Size(207, 22)
        Me.DailyMTMToolStripMenuItem_old.Text = "Integrated Net Position"
        '
        'MemberTurnoverToolStripMenuItem
        '
        Me.MemberTurnoverToolStripMenuItem.Name = "MemberTurnoverToolStripMenuItem"
        Me.MemberTurnoverToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.MemberTurnoverToolStripMenuItem.Text = "Member Turno&ver"
        '
        'CollateralToolStripMenuItem
        '
        Me.CollateralToolStripMenuItem.Name = "CollateralToolStripMenuItem"
        Me.CollateralToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.CollateralToolStripMenuItem.Text = "Collateral &Status"
        '
        'TraderToolStripMenuItem
        '
        Me.TraderToolStripMenuItem.Name = "TraderToolStripMenuItem"
        Me.TraderToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.TraderToolStripMenuItem.Text = "Trader Gro&up"
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuRepPendOrd, Me.MnuRepPendInstOrd, Me.MnuRepRetOrd, Me.MnuRepRetInstOrd, Me.MnuRepTradeBook, Me.ToolStripSeparator21, Me.MnuRepSubmittedOrd, Me.MnuRepSubErrorRect, Me.MnuRepPositionTransfer, Me.ToolStripSeparator22, Me.MnuRepMarginColreporting, Me.MnuRepCollStatus, Me.ToolStripSeparator23, Me.RepClientwisePositionToolStrip, Me.ToolStripSeparator18, Me.RepMemberOrderToolStrip, Me.RepTMTradesToolStrip, Me.RepMemberTradesToolStrip, Me.RepGroupTradesToolStrip, Me.ToolStripSeparator19, Me.MnuProdMasterToolStrip, Me.RepSeriesMasterToolStrip, Me.RepInstMasterToolStrip, Me.ToolStripSeparator10, Me.RepMarketSummaryToolStrip, Me.RepPendSessionTMToolStrip, Me.RepExchangeCalToolStrip, Me.RepSingleQueryToolStrip})
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.ReportToolStripMenuItem.Text = "Report"
        '
        'MnuRepPendOrd
        '
        Me.MnuRepPendOrd.Name = "MnuRepPendOrd"
        Me.MnuRepPendOrd.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepPendOrd.Text = "Pending Orders"
        '
        'MnuRepPendInstOrd
        '
        Me.MnuRepPendInstOrd.Name = "MnuRepPendInstOrd"
        Me.MnuRepPendInstOrd.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepPendInstOrd.Text = "Pending Inst. Orders"
        '
        'MnuRepRetOrd
        '
        Me.MnuRepRetOrd.Name = "MnuRepRetOrd"
        Me.MnuRepRetOrd.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepRetOrd.Text = "Returned Orders"
        '
        'MnuRepRetInstOrd
        '
        Me.MnuRepRetInstOrd.Name = "MnuRepRetInstOrd"
        Me.MnuRepRetInstOrd.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepRetInstOrd.Text = "Returned Inst. Orders"
        '
        'MnuRepTradeBook
        '
        Me.MnuRepTradeBook.Name = "MnuRepTradeBook"
        Me.MnuRepTradeBook.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepTradeBook.Text = "Trade Book"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(228, 6)
        '
        'MnuRepSubmittedOrd
        '
        Me.MnuRepSubmittedOrd.Name = "MnuRepSubmittedOrd"
        Me.MnuRepSubmittedOrd.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepSubmittedOrd.Text = "Submitted Orders"
        Me.MnuRepSubmittedOrd.Visible = False
        '
        'MnuRepSubErrorRect
        '
        Me.MnuRepSubErrorRect.Name = "MnuRepSubErrorRect"
        Me.MnuRepSubErrorRect.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepSubErrorRect.Text = "Submitted Error Rectifications"
        '
        'MnuRepPositionTransfer
        '
        Me.MnuRepPositionTransfer.Name = "MnuRepPositionTransfer"
        Me.MnuRepPositionTransfer.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepPositionTransfer.Text = "Position Transfer Report"
        Me.MnuRepPositionTransfer.Visible = False
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(228, 6)
        '
        'MnuRepMarginColreporting
        '
        Me.MnuRepMarginColreporting.Name = "MnuRepMarginColreporting"
        Me.MnuRepMarginColreporting.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepMarginColreporting.Text = "Margin Utilizati&on / MTM"
        '
        'MnuRepCollStatus
        '
        Me.MnuRepCollStatus.Name = "MnuRepCollStatus"
        Me.MnuRepCollStatus.Size = New System.Drawing.Size(231, 22)
        Me.MnuRepCollStatus.Text = "Collateral Status"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(228, 6)
        '
        'RepClientwisePositionToolStrip
        '
        Me.RepClientwisePositionToolStrip.Name = "RepClientwisePositionToolStrip"
        Me.RepClientwisePositionToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepClientwisePositionToolStrip.Text = "Clientwise &Position"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(228, 6)
        '
        'RepMemberOrderToolStrip
        '
        Me.RepMemberOrderToolStrip.Name = "RepMemberOrderToolStrip"
        Me.RepMemberOrderToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepMemberOrderToolStrip.Text = "Mem&ber's Orders"
        '
        'RepTMTradesToolStrip
        '
        Me.RepTMTradesToolStrip.Name = "RepTMTradesToolStrip"
        Me.RepTMTradesToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepTMTradesToolStrip.Text = "TM's Tra&des"
        '
        'RepMemberTradesToolStrip
        '
        Me.RepMemberTradesToolStrip.Name = "RepMemberTradesToolStrip"
        Me.RepMemberTradesToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepMemberTradesToolStrip.Text = "&Member's Trades"
        '
        'RepGroupTradesToolStrip
        '
        Me.RepGroupTradesToolStrip.Name = "RepGroupTradesToolStrip"
        Me.RepGroupTradesToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepGroupTradesToolStrip.Text = "&Group Trades"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(228, 6)
        '
        'MnuProdMasterToolStrip
        '
        Me.MnuProdMasterToolStrip.Name = "MnuProdMasterToolStrip"
        Me.MnuProdMasterToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.MnuProdMasterToolStrip.Text = "P&roduct Master"
        '
        'RepSeriesMasterToolStrip
        '
        Me.RepSeriesMasterToolStrip.Name = "RepSeriesMasterToolStrip"
        Me.RepSeriesMasterToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepSeriesMasterToolStrip.Text = "&Series Master"
        '
        'RepInstMasterToolStrip
        '
        Me.RepInstMasterToolStrip.Name = "RepInstMasterToolStrip"
        Me.RepInstMasterToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepInstMasterToolStrip.Text = "&Inst. Master"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(228, 6)
        '
        'RepMarketSummaryToolStrip
        '
        Me.RepMarketSummaryToolStrip.Name = "RepMarketSummaryToolStrip"
        Me.RepMarketSummaryToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepMarketSummaryToolStrip.Text = "Mar&ket Summary"
        '
        'RepPendSessionTMToolStrip
        '
        Me.RepPendSessionTMToolStrip.Name = "RepPendSessionTMToolStrip"
        Me.RepPendSessionTMToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepPendSessionTMToolStrip.Text = "Pending Sessio&n Timing"
        '
        'RepExchangeCalToolStrip
        '
        Me.RepExchangeCalToolStrip.Name = "RepExchangeCalToolStrip"
        Me.RepExchangeCalToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepExchangeCalToolStrip.Text = "&Exchange Calendar"
        '
        'RepSingleQueryToolStrip
        '
        Me.RepSingleQueryToolStrip.Name = "RepSingleQueryToolStrip"
        Me.RepSingleQueryToolStrip.Size = New System.Drawing.Size(231, 22)
        Me.RepSingleQueryToolStrip.Text = "Single &Query for All Flat Files"
        Me.RepSingleQueryToolStrip.Visible = False
        '
        'AlertToolStripMenuItem
        '
        Me.AlertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.ToolStripSeparator24, Me.FiredAlertsToolStripMenuItem})
        Me.AlertToolStripMenuItem.Name = "AlertToolStripMenuItem"
        Me.AlertToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.AlertToolStripMenuItem.Text = "Alerts"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings..."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(130, 6)
        '
        'FiredAlertsToolStripMenuItem
        '
        Me.FiredAlertsToolStripMenuItem.Name = "FiredAlertsToolStripMenuItem"
        Me.FiredAlertsToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.FiredAlertsToolStripMenuItem.Text = "Fired Alerts"
        '
        'ProfileToolStripMenuItem
        '
        Me.ProfileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveLayoutOnExitToolStripMenuItem, Me.ToolStripSeparator9, Me.MarketTradesTickerToolStripMenuItem, Me.SelfTickerToolStripMenuItem, Me.SpotTickerToolStripMenuItem, Me.RemoveSeriesFilterToolStripMenuItem, Me.ToolStripSeparator20, Me.DefaultSToolStripMenuItem, Me.PrintTradeOnlineToolStripMenuItem})
        Me.ProfileToolStripMenuItem.Name = "ProfileToolStripMenuItem"
        Me.ProfileToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.ProfileToolStripMenuItem.Text = "Profile"
        '
        'SaveLayoutOnExitToolStripMenuItem
        '
        Me.SaveLayoutOnExitToolStripMenuItem.CheckOnClick = True
        Me.SaveLayoutOnExitToolStripMenuItem.Name = "SaveLayoutOnExitToolStripMenuItem"
        Me.SaveLayoutOnExitToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.SaveLayoutOnExitToolStripMenuItem.Text = "Save Layout on Exit"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(178, 6)
        '
        'MarketTradesTickerToolStripMenuItem
        '
        Me.MarketTradesTickerToolStripMenuItem.Name = "MarketTradesTickerToolStripMenuItem"
        Me.MarketTradesTickerToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.MarketTradesTickerToolStripMenuItem.Text = "Market Trades Ticker"
        '
        'SelfTickerToolStripMenuItem
        '
        Me.SelfTickerToolStripMenuItem.Name = "SelfTickerToolStripMenuItem"
        Me.SelfTickerToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.SelfTickerToolStripMenuItem.Text = "Self Ticker"
        '
        'SpotTickerToolStripMenuItem
        '
        Me.SpotTickerToolStripMenuItem.Name = "SpotTickerToolStripMenuItem"
        Me.SpotTickerToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.SpotTickerToolStripMenuItem.Text = "Spot Ticker"
        Me.SpotTickerToolStripMenuItem.Visible = False
        '
        'RemoveSeriesFilterToolStripMenuItem
        '
        Me.RemoveSeriesFilterToolStripMenuItem.Name = "RemoveSeriesFilterToolStripMenuItem"
        Me.RemoveSeriesFilterToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.RemoveSeriesFilterToolStripMenuItem.Text = "Remove Series Filter"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(178, 6)
        '
        'DefaultSToolStripMenuItem
        '
        Me.DefaultSToolStripMenuItem.Name = "DefaultSToolStripMenuItem"
        Me.DefaultSToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.DefaultSToolStripMenuItem.Text = "System Settings"
        '
        'PrintTradeOnlineToolStripMenuItem
        '
        Me.PrintTradeOnlineToolStripMenuItem.Name = "PrintTradeOnlineToolStripMenuItem"
        Me.PrintTradeOnlineToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.PrintTradeOnlineToolStripMenuItem.Text = "Print Trades-Online"
        '
        'WindowToolStripMenuItem
        '
        Me.WindowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem})
        Me.WindowToolStripMenuItem.Name = "WindowToolStripMenuItem"
        Me.WindowToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.WindowToolStripMenuItem.Text = "Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.KeyboardShortcutsToolStripMenuItem, Me.ImportantLinksToolStripMenuItem, Me.ToolStripSeparator25, Me.AboutIXTAVELTraderWrokstationToolStripMenuItem, Me.OrderGenratorToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ContentsToolStripMenuItem.Text = "Contents"
        Me.ContentsToolStripMenuItem.Visible = False
        '
        'KeyboardShortcutsToolStripMenuItem
        '
        Me.KeyboardShortcutsToolStripMenuItem.Name = "KeyboardShortcutsToolStripMenuItem"
        Me.KeyboardShortcutsToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.KeyboardShortcutsToolStripMenuItem.Text = "Keyboard Shortcuts"
        '
        'ImportantLinksToolStripMenuItem
        '
        Me.ImportantLinksToolStripMenuItem.Name = "ImportantLinksToolStripMenuItem"
        Me.ImportantLinksToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ImportantLinksToolStripMenuItem.Text = "Important Links"
        Me.ImportantLinksToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(206, 6)
        Me.ToolStripSeparator25.Visible = False
        '
        'AboutIXTAVELTraderWrokstationToolStripMenuItem
        '
        Me.AboutIXTAVELTraderWrokstationToolStripMenuItem.Name = "AboutIXTAVELTraderWrokstationToolStripMenuItem"
        Me.AboutIXTAVELTraderWrokstationToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.AboutIXTAVELTraderWrokstationToolStripMenuItem.Text = "About Trader Workstation"
        '
        'OrderGenratorToolStripMenuItem
        '
        Me.OrderGenratorToolStripMenuItem.Name = "OrderGenratorToolStripMenuItem"
        Me.OrderGenratorToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.OrderGenratorToolStripMenuItem.Text = "Order Generator"
        Me.OrderGenratorToolStripMenuItem.Visible = False
        '
        'ssStart
        '
        Me.ssStart.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ssStart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslLastMsg, Me.tsslTraderStat, Me.tsslConnStat, Me.tsslTime, Me.tsslSession})
        Me.ssStart.Location = New System.Drawing.Point(0, 713)
        Me.ssStart.Name = "ssStart"
        Me.ssStart.Size = New System.Drawing.Size(1145, 28)
        Me.ssStart.TabIndex = 2
        '
        'tsslLastMsg
        '
        Me.tsslLastMsg.AutoSize = False
        Me.tsslLastMsg.BackColor = System.Drawing.Color.Transparent
        Me.tsslLastMsg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslLastMsg.Name = "tsslLastMsg"
        Me.tsslLastMsg.Size = New System.Drawing.Size(750, 23)
        Me.tsslLastMsg.Spring = True
        Me.tsslLastMsg.Text = "© 2023 Contoso Markets Co."
        Me.tsslLastMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsslTraderStat
        '
        Me.tsslTraderStat.AutoSize = False
        Me.tsslTraderStat.BackColor = System.Drawing.Color.Black
        Me.tsslTraderStat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslTraderStat.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsslTraderStat.Image = CType(resources.GetObject("tsslTraderStat.Image"), System.Drawing.Image)
        Me.tsslTraderStat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslTraderStat.Name = "tsslTraderStat"
        Me.tsslTraderStat.Size = New System.Drawing.Size(100, 23)
        Me.tsslTraderStat.Text = "NO STATUS"
        '
        'tsslConnStat
        '
        Me.tsslConnStat.ActiveLinkColor = System.Drawing.Color.Lime
        Me.tsslConnStat.AutoSize = False
        Me.tsslConnStat.BackColor = System.Drawing.Color.Black
        Me.tsslConnStat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslConnStat.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsslConnStat.Image = CType(resources.GetObject("tsslConnStat.Image"), System.Drawing.Image)
        Me.tsslConnStat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslConnStat.Name = "tsslConnStat"
        Me.tsslConnStat.Size = New System.Drawing.Size(100, 23)
        Me.tsslConnStat.Text = "IDLE"
        '
        'tsslTime
        '
        Me.tsslTime.AutoSize = False
        Me.tsslTime.BackColor = System.Drawing.Color.Black
        Me.tsslTime.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslTime.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tsslTime.Image = CType(resources.GetObject("tsslTime.Image"), System.Drawing.Image)
        Me.tsslTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslTime.Name = "tsslTime"
        Me.tsslTime.Size = New System.Drawing.Size(70, 23)
        Me.tsslTime.Text = "00:00"
        '
        'tsslSession
        '
        Me.tsslSession.AutoSize = False
        Me.tsslSession.BackColor = System.Drawing.Color.Black
        Me.tsslSession.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslSession.ForeColor = System.Drawing.Color.White
        Me.tsslSession.Name = "tsslSession"
        Me.tsslSession.Size = New System.Drawing.Size(110, 23)
        Me.tsslSession.Text = "N/A"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbLogon, Me.tsbLogOff, Me.ToolStripSeparator3, Me.ToolStripDropDownButton1, Me.ToolStripSeparator4, Me.ToolStripDropDownButtonDC, Me.ToolStripSplitButton1, Me.ToolStripButton3, Me.ToolStripButton2, Me.ToolStripButton4, Me.ToolStripSeparator6, Me.ToolStripButton1, Me.tslEnv, Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1145, 31)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbLogon
        '
        Me.tsbLogon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLogon.Image = CType(resources.GetObject("tsbLogon.Image"), System.Drawing.Image)
        Me.tsbLogon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogon.Name = "tsbLogon"
        Me.tsbLogon.Size = New System.Drawing.Size(28, 28)
        Me.tsbLogon.Text = "ToolStripButton1"
        Me.tsbLogon.ToolTipText = "Log On (Ctrl+L)"
        '
        'tsbLogOff
        '
        Me.tsbLogOff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLogOff.Image = CType(resources.GetObject("tsbLogOff.Image"), System.Drawing.Image)
        Me.tsbLogOff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogOff.Name = "tsbLogOff"
        Me.tsbLogOff.Size = New System.Drawing.Size(28, 28)
        Me.tsbLogOff.Text = "ToolStripButton1"
        Me.tsbLogOff.ToolTipText = "Log Off (Ctrl+O)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.CloseAllToolStripMenuItem, Me.CreateTouchlineToolStripMenuItem, Me.DeleteMarketWatchToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(152, 28)
        Me.ToolStripDropDownButton1.Text = "Mkt Watch (Futures)"
        Me.ToolStripDropDownButton1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripDropDownButton1.ToolTipText = "Market Watch Futures (F4 - Default)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(182, 6)
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CloseAllToolStripMenuItem.Text = "Close All"
        '
        'CreateTouchlineToolStripMenuItem
        '
        Me.CreateTouchlineToolStripMenuItem.Name = "CreateTouchlineToolStripMenuItem"
        Me.CreateTouchlineToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CreateTouchlineToolStripMenuItem.Text = "Create Market Watch"
        '
        'DeleteMarketWatchToolStripMenuItem
        '
        Me.DeleteMarketWatchToolStripMenuItem.Name = "DeleteMarketWatchToolStripMenuItem"
        Me.DeleteMarketWatchToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DeleteMarketWatchToolStripMenuItem.Text = "Delete Market Watch"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripDropDownButtonDC
        '
        Me.ToolStripDropDownButtonDC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ToolStripDropDownButtonDC.Image = CType(resources.GetObject("ToolStripDropDownButtonDC.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButtonDC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripDropDownButtonDC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonDC.Name = "ToolStripDropDownButtonDC"
        Me.ToolStripDropDownButtonDC.Size = New System.Drawing.Size(155, 28)
        Me.ToolStripDropDownButtonDC.Text = "Mkt Watch (Delivery)"
        Me.ToolStripDropDownButtonDC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripDropDownButtonDC.ToolTipText = "Market Watch Delivery (F6 - Default)"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(182, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem1.Text = "Close All"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem2.Text = "Create Market Watch"
        Me.ToolStripMenuItem2.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem3.Text = "Delete Market Watch"
        Me.ToolStripMenuItem3.Visible = False
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuyOrderToolStripMenuItem, Me.SellOrderToolStripMenuItem})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(40, 28)
        Me.ToolStripSplitButton1.Text = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.ToolTipText = "Place Orders (F1-Buy, F2-Sell)"
        '
        'BuyOrderToolStripMenuItem
        '
        Me.BuyOrderToolStripMenuItem.Name = "BuyOrderToolStripMenuItem"
        Me.BuyOrderToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.BuyOrderToolStripMenuItem.Text = "Place Buy Orders"
        '
        'SellOrderToolStripMenuItem
        '
        Me.SellOrderToolStripMenuItem.Name = "SellOrderToolStripMenuItem"
        Me.SellOrderToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.SellOrderToolStripMenuItem.Text = "Place Sell Orders"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrdersToolStripMenuItem, Me.StopLossOrdersToolStripMenuItem, Me.SpreadOrderBookPendingToolStripMenuItem1})
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(40, 28)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "View Pendiing Orders"
        '
        'OrdersToolStripMenuItem
        '
        Me.OrdersToolStripMenuItem.Name = "OrdersToolStripMenuItem"
        Me.OrdersToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.OrdersToolStripMenuItem.Text = "Order Book (Pending)"
        '
        'StopLossOrdersToolStripMenuItem
        '
        Me.StopLossOrdersToolStripMenuItem.Name = "StopLossOrdersToolStripMenuItem"
        Me.StopLossOrdersToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.StopLossOrdersToolStripMenuItem.Text = "Inst. Orders (Pending)"
        Me.StopLossOrdersToolStripMenuItem.Visible = False
        '
        'SpreadOrderBookPendingToolStripMenuItem1
        '
        Me.SpreadOrderBookPendingToolStripMenuItem1.Name = "SpreadOrderBookPendingToolStripMenuItem1"
        Me.SpreadOrderBookPendingToolStripMenuItem1.Size = New System.Drawing.Size(228, 22)
        Me.SpreadOrderBookPendingToolStripMenuItem1.Text = "Spread Order Book (Pending)"
        Me.SpreadOrderBookPendingToolStripMenuItem1.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReturnedOrdersToolStripMenuItem, Me.ReturnedInstOrdersToolStripMenuItem})
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(40, 28)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "View Returned Orders"
        '
        'ReturnedOrdersToolStripMenuItem
        '
        Me.ReturnedOrdersToolStripMenuItem.Name = "ReturnedOrdersToolStripMenuItem"
        Me.ReturnedOrdersToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ReturnedOrdersToolStripMenuItem.Text = "Order Book (Returned)"
        '
        'ReturnedInstOrdersToolStripMenuItem
        '
        Me.ReturnedInstOrdersToolStripMenuItem.Name = "ReturnedInstOrdersToolStripMenuItem"
        Me.ReturnedInstOrdersToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ReturnedInstOrdersToolStripMenuItem.Text = "Inst. Orders (Returned)"
        Me.ReturnedInstOrdersToolStripMenuItem.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TradeBookToolStripMenuItem, Me.SpreadTradeBookToolStripMenuItem1})
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(40, 28)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "View Trade Book (F8)"
        '
        'TradeBookToolStripMenuItem
        '
        Me.TradeBookToolStripMenuItem.Name = "TradeBookToolStripMenuItem"
        Me.TradeBookToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.TradeBookToolStripMenuItem.Text = "Trade Book"
        '
        'SpreadTradeBookToolStripMenuItem1
        '
        Me.SpreadTradeBookToolStripMenuItem1.Name = "SpreadTradeBookToolStripMenuItem1"
        Me.SpreadTradeBookToolStripMenuItem1.Size = New System.Drawing.Size(171, 22)
        Me.SpreadTradeBookToolStripMenuItem1.Text = "Spread Trade Book"
        Me.SpreadTradeBookToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.CheckOnClick = True
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Print Trades Online"
        Me.ToolStripButton1.Visible = False
        '
        'tslEnv
        '
        Me.tslEnv.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslEnv.AutoSize = False
        Me.tslEnv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslEnv.ForeColor = System.Drawing.Color.SteelBlue
        Me.tslEnv.Name = "tslEnv"
        Me.tslEnv.Size = New System.Drawing.Size(68, 22)
        Me.tslEnv.Text = "N/A"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(85, 28)
        Me.ToolStripLabel1.Text = "Environment :"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.panelInfoWindow, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 588)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1145, 125)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Location = New System.Drawing.Point(3, 28)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1139, 94)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.txtEventLog)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1131, 67)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Event Log"
        '
        'txtEventLog
        '
        Me.txtEventLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.txtEventLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEventLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEventLog.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtEventLog.Location = New System.Drawing.Point(3, 3)
        Me.txtEventLog.Multiline = True
        Me.txtEventLog.Name = "txtEventLog"
        Me.txtEventLog.ReadOnly = True
        Me.txtEventLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEventLog.Size = New System.Drawing.Size(1125, 61)
        Me.txtEventLog.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.SteelBlue
        Me.TabPage2.Controls.Add(Me.txtExchMsg)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1131, 67)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Exchange Messages"
        '
        'txtExchMsg
        '
        Me.txtExchMsg.BackColor = System.Drawing.Color.SteelBlue
        Me.txtExchMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExchMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExchMsg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExchMsg.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtExchMsg.Location = New System.Drawing.Point(3, 3)
        Me.txtExchMsg.Multiline = True
        Me.txtExchMsg.Name = "txtExchMsg"
        Me.txtExchMsg.ReadOnly = True
        Me.txtExchMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtExchMsg.Size = New System.Drawing.Size(1125, 61)
        Me.txtExchMsg.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'panelInfoWindow
        '
        Me.panelInfoWindow.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.panelInfoWindow.Controls.Add(Me.PictureBox2)
        Me.panelInfoWindow.Controls.Add(Me.btnDown_and_Up)
        Me.panelInfoWindow.Controls.Add(Me.btnClose)
        Me.panelInfoWindow.Controls.Add(Me.Label1)
        Me.panelInfoWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelInfoWindow.Location = New System.Drawing.Point(3, 3)
        Me.panelInfoWindow.Name = "panelInfoWindow"
        Me.panelInfoWindow.Size = New System.Drawing.Size(1139, 19)
        Me.panelInfoWindow.TabIndex = 8
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(2, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(21, 16)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'btnDown_and_Up
        '
        Me.btnDown_and_Up.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown_and_Up.BackColor = System.Drawing.Color.Transparent
        Me.btnDown_and_Up.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.btnDown_and_Up.FlatAppearance.BorderSize = 0
        Me.btnDown_and_Up.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnDown_and_Up.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnDown_and_Up.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown_and_Up.Image = My.Resources.Resources.down_arrow1
        Me.btnDown_and_Up.Location = New System.Drawing.Point(1100, 4)
        Me.btnDown_and_Up.Name = "btnDown_and_Up"
        Me.btnDown_and_Up.Size = New System.Drawing.Size(14, 13)
        Me.btnDown_and_Up.TabIndex = 2
        Me.btnDown_and_Up.Tag = "Down"
        Me.btnDown_and_Up.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.LightSlateGray
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.Cross
        Me.btnClose.Location = New System.Drawing.Point(1120, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(14, 13)
        Me.btnClose.TabIndex = 1
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(20, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Information Window"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 55)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1145, 533)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'panTicker_F
        '
        Me.panTicker_F.BackColor = System.Drawing.Color.LightSteelBlue
        Me.panTicker_F.Controls.Add(Me.rtbTicker_F)
        Me.panTicker_F.Controls.Add(Me.Label2)
        Me.panTicker_F.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTicker_F.Enabled = False
        Me.panTicker_F.Location = New System.Drawing.Point(0, 55)
        Me.panTicker_F.Name = "panTicker_F"
        Me.panTicker_F.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.panTicker_F.Size = New System.Drawing.Size(1145, 21)
        Me.panTicker_F.TabIndex = 11
        Me.panTicker_F.Visible = False
        '
        'rtbTicker_F
        '
        Me.rtbTicker_F.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.rtbTicker_F.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbTicker_F.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtbTicker_F.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbTicker_F.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbTicker_F.ForeColor = System.Drawing.Color.Black
        Me.rtbTicker_F.Location = New System.Drawing.Point(64, 0)
        Me.rtbTicker_F.Multiline = False
        Me.rtbTicker_F.Name = "rtbTicker_F"
        Me.rtbTicker_F.ReadOnly = True
        Me.rtbTicker_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rtbTicker_F.Size = New System.Drawing.Size(1081, 21)
        Me.rtbTicker_F.TabIndex = 1
        Me.rtbTicker_F.TabStop = False
        Me.rtbTicker_F.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SlateGray
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(64, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Futures"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panTicker_SP
        '
        Me.panTicker_SP.BackColor = System.Drawing.Color.LightSteelBlue
        Me.panTicker_SP.Controls.Add(Me.rtbTicker_SP)
        Me.panTicker_SP.Controls.Add(Me.lblSpot)
        Me.panTicker_SP.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTicker_SP.Enabled = False
        Me.panTicker_SP.Location = New System.Drawing.Point(0, 76)
        Me.panTicker_SP.Name = "panTicker_SP"
        Me.panTicker_SP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.panTicker_SP.Size = New System.Drawing.Size(1145, 21)
        Me.panTicker_SP.TabIndex = 12
        Me.panTicker_SP.Visible = False
        '
        'rtbTicker_SP
        '
        Me.rtbTicker_SP.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.rtbTicker_SP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbTicker_SP.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtbTicker_SP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbTicker_SP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbTicker_SP.ForeColor = System.Drawing.Color.Black
        Me.rtbTicker_SP.Location = New System.Drawing.Point(64, 0)
        Me.rtbTicker_SP.Multiline = False
        Me.rtbTicker_SP.Name = "rtbTicker_SP"
        Me.rtbTicker_SP.ReadOnly = True
        Me.rtbTicker_SP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rtbTicker_SP.Size = New System.Drawing.Size(1081, 21)
        Me.rtbTicker_SP.TabIndex = 1
        Me.rtbTicker_SP.TabStop = False
        Me.rtbTicker_SP.Text = ""
        '
        'lblSpot
        '
        Me.lblSpot.BackColor = System.Drawing.Color.SteelBlue
        Me.lblSpot.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSpot.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpot.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSpot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSpot.Location = New System.Drawing.Point(0, 0)
        Me.lblSpot.Name = "lblSpot"
        Me.lblSpot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpot.Size = New System.Drawing.Size(64, 21)
        Me.lblSpot.TabIndex = 0
        Me.lblSpot.Text = "Delivery"
        Me.lblSpot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panTicker_SE
        '
        Me.panTicker_SE.BackColor = System.Drawing.Color.LightSteelBlue
        Me.panTicker_SE.Controls.Add(Me.rtbTicker_SE)
        Me.panTicker_SE.Controls.Add(Me.Label4)
        Me.panTicker_SE.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTicker_SE.Enabled = False
        Me.panTicker_SE.Location = New System.Drawing.Point(0, 97)
        Me.panTicker_SE.Name = "panTicker_SE"
        Me.panTicker_SE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.panTicker_SE.Size = New System.Drawing.Size(1145, 21)
        Me.panTicker_SE.TabIndex = 13
        Me.panTicker_SE.Visible = False
        '
        'rtbTicker_SE
        '
        Me.rtbTicker_SE.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.rtbTicker_SE.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbTicker_SE.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rtbTicker_SE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbTicker_SE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbTicker_SE.Location = New System.Drawing.Point(64, 0)
        Me.rtbTicker_SE.Multiline = False
        Me.rtbTicker_SE.Name = "rtbTicker_SE"
        Me.rtbTicker_SE.ReadOnly = True
        Me.rtbTicker_SE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rtbTicker_SE.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtbTicker_SE.Size = New System.Drawing.Size(1081, 21)
        Me.rtbTicker_SE.TabIndex = 1
        Me.rtbTicker_SE.TabStop = False
        Me.rtbTicker_SE.Text = ""
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Gainsboro
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(64, 21)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Self"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UMSFetchTimer
        '
        Me.UMSFetchTimer.Interval = 1000
        '
        'BCastFetchTimer
        '
        Me.BCastFetchTimer.Interval = 500
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.FileName = "C:\SELDAREX2008\NIML.exe"
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Minimized
        Me.Process1.StartInfo.WorkingDirectory = "C:\SELDAREX2008"
        Me.Process1.SynchronizingObject = Me
        '
        'UMSFetchTimer1
        '
        Me.UMSFetchTimer1.Interval = 200
        '
        'tmrServerTime
        '
        Me.tmrServerTime.Interval = 60000
        '
        'Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(1145, 741)
        Me.Controls.Add(Me.panTicker_SE)
        Me.Controls.Add(Me.panTicker_SP)
        Me.Controls.Add(Me.panTicker_F)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ssStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Start"
        Me.Text = "Trader Workstation ver 1.1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ssStart.ResumeLayout(False)
        Me.ssStart.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.panelInfoWindow.ResumeLayout(False)
        Me.panelInfoWindow.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTicker_F.ResumeLayout(False)
        Me.panTicker_SP.ResumeLayout(False)
        Me.panTicker_SE.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
