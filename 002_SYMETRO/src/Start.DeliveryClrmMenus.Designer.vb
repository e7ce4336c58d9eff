Partial Class Start
    Inherits System.Windows.Forms.Form

    Friend WithEvents MarginViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MarketWatchQueryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tmrServerTime As Timer
    Friend WithEvents MsgBridge1 As MsgBridge
    Friend WithEvents MsgBridge2 As MsgBridge
    Friend WithEvents ClientCodeModificationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BroadcastTestingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderGenratorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarginUtilizationMTMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeliveryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButtonDC As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DCOrderBookPendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DCOrderBookReturnedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DCTradeBookToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientwisePositionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyMTMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CLRMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientLevelRiskMgmtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientLImitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientTradingRestrictionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientMarginPositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ApplicableMarginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
