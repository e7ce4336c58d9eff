Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The CLRM tables exist from the start, empty until the download fills them, so the windows
    ''' that show them open before log-on as well.
    ''' </summary>
    Private Sub Start_CLRMLoad()
        ' Tables are created only when dsCLRM holds none, so a repeated call keeps the existing
        ' tables and any rows already downloaded into them.
        If CLRM.dsCLRM.Tables.Count = 0 Then CLRM.CreateCLRMTables()
    End Sub

    ''' <summary>
    ''' Both the current and the old menu item open the same window.
    ''' </summary>
    Private Sub DailyMTMToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DailyMTMToolStripMenuItem.Click, DailyMTMToolStripMenuItem_old.Click
        frmMTM.MdiParent = Me
        ' The background picture goes behind the other controls so that it does not cover the
        ' child window.
        PictureBox1.SendToBack()
        frmMTM.BringToFront()
        ' Undocking lets the window keep its own size and the centred start position.
        frmMTM.Dock = DockStyle.None
        frmMTM.StartPosition = FormStartPosition.CenterScreen
        frmMTM.Show()
        ' Set after Show, so a window left minimised or maximised comes back at its normal size.
        frmMTM.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ClientwisePositionToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClientwisePositionToolStripMenuItem1.Click
        frmQR_ClientwisePosition_DC.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_ClientwisePosition_DC.BringToFront()
        frmQR_ClientwisePosition_DC.Dock = DockStyle.None
        frmQR_ClientwisePosition_DC.StartPosition = FormStartPosition.CenterScreen
        frmQR_ClientwisePosition_DC.Show()
        frmQR_ClientwisePosition_DC.WindowState = FormWindowState.Normal
    End Sub

    Private Sub RepClientwisePositionToolStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepClientwisePositionToolStrip.Click
        ' The toolbar button reuses the handler of ClientwisePositionToolStripMenuItem, not that
        ' of the ...1 item above.
        ClientwisePositionToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub TraderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TraderToolStripMenuItem.Click
        frmTraderGroupNew.MdiParent = Me
        PictureBox1.SendToBack()
        frmTraderGroupNew.BringToFront()
        frmTraderGroupNew.Dock = DockStyle.None
        frmTraderGroupNew.StartPosition = FormStartPosition.CenterScreen
        frmTraderGroupNew.Show()
        frmTraderGroupNew.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' CLRM and the client-level risk items open frmCLRM, which copies dsCLRM when it is shown;
    ''' each item shows the sheet of its own table.
    ''' </summary>
    Private Sub CLRMToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLRMToolStripMenuItem.Click, ClientLImitsToolStripMenuItem.Click, ClientTradingRestrictionsToolStripMenuItem.Click, ClientMarginPositionToolStripMenuItem.Click, ApplicableMarginToolStripMenuItem.Click
        ' Each click makes a new frmCLRM, so several risk windows can be open at once.
        Dim tmpForm As New frmCLRM
        Dim TableName As String = ""

        ' The CLRM item itself matches no branch, so TableName stays empty and the grid keeps its
        ' default sheet.
        If sender Is ClientLImitsToolStripMenuItem Then
            TableName = "ClientLevelMargin"
        ElseIf sender Is ClientTradingRestrictionsToolStripMenuItem Then
            TableName = "TradingRestriction"
        ElseIf sender Is ClientMarginPositionToolStripMenuItem Then
            TableName = "ClientOpenPosMargin"
        ElseIf sender Is ApplicableMarginToolStripMenuItem Then
            TableName = "ContractIM"
        End If

        tmpForm.MdiParent = Me
        PictureBox1.SendToBack()
        ' The caption is the item's text without its mnemonic marker, e.g. "Client &Limits"
        ' becomes "Client Limits".
        tmpForm.Text = CType(sender, ToolStripMenuItem).Text.Replace("&", "")
        tmpForm.StartPosition = FormStartPosition.CenterScreen
        tmpForm.Show()
        ' This runs after Show. It relies on the grid's sheet index matching the table's position
        ' in dsCLRM.
        If TableName <> "" Then tmpForm.MainGrid.ActiveSheetIndex = CLRM.dsCLRM.Tables.IndexOf(TableName)
        tmpForm.WindowState = FormWindowState.Normal
    End Sub

End Class
