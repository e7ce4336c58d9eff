' Menu handlers on the main MDI form open query and report windows as child windows inside it.
' Most handlers are wired through Handles clauses to one or two menu items, so a top menu entry
' and a report toolbar entry open the same window. Every window opener runs the same steps in the
' same order: attach to this form, push PictureBox1 back, raise the child, undock it, center it,
' show it, and reset its window state. The remaining handlers copy each arriving UMS byte array
' into two circular queues, open or refocus the default market watch, and show the lock dialog
' modally.
Imports System.Runtime.InteropServices
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MdiParent is assigned before Show so the window opens inside this form's MDI area and not as
    ''' a separate top-level window. StartPosition only takes effect the first time a form is shown,
    ''' so a form that is opened again keeps its last position.
    ''' </summary>
    Private Sub ClientwisePositionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClientwisePositionToolStripMenuItem.Click
        frmQR_ClientwisePosition.MdiParent = Me
        ' PictureBox1 is sent behind the other controls so it does not cover the MDI area where
        ' the child window appears.
        PictureBox1.SendToBack()
        frmQR_ClientwisePosition.BringToFront()
        frmQR_ClientwisePosition.Dock = DockStyle.None
        frmQR_ClientwisePosition.StartPosition = FormStartPosition.CenterScreen
        frmQR_ClientwisePosition.Show()
        ' WindowState is set after Show so a window left minimized or maximized from an earlier
        ' opening comes back at normal size.
        frmQR_ClientwisePosition.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Uses the same open sequence as the handler above. It has no Handles clause, so it only runs
    ''' if it is attached to an event somewhere else.
    ''' </summary>
    Private Sub ClientwiseMarginToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        frmQR_ClientwiseMargin.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_ClientwiseMargin.BringToFront()
        frmQR_ClientwiseMargin.Dock = DockStyle.None
        frmQR_ClientwiseMargin.StartPosition = FormStartPosition.CenterScreen
        frmQR_ClientwiseMargin.Show()
        frmQR_ClientwiseMargin.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Two menu items share this handler, so either one brings up the same window.
    ''' </summary>
    Private Sub MembersOrdersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MembersOrdersToolStripMenuItem.Click, RepMemberOrderToolStrip.Click
        frmQR_MemberOrders.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_MemberOrders.BringToFront()
        frmQR_MemberOrders.Dock = DockStyle.None
        frmQR_MemberOrders.StartPosition = FormStartPosition.CenterScreen
        frmQR_MemberOrders.Show()
        frmQR_MemberOrders.WindowState = FormWindowState.Normal
    End Sub

    Private Sub TMsTradesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TMsTradesToolStripMenuItem.Click, RepTMTradesToolStrip.Click
        frmQR_TMTrades.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_TMTrades.BringToFront()
        frmQR_TMTrades.Dock = DockStyle.None
        frmQR_TMTrades.StartPosition = FormStartPosition.CenterScreen
        frmQR_TMTrades.Show()
        frmQR_TMTrades.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MembersTradesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MembersTradesToolStripMenuItem.Click, RepMemberTradesToolStrip.Click
        frmQR_MemberTrades.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_MemberTrades.BringToFront()
        frmQR_MemberTrades.Dock = DockStyle.None
        frmQR_MemberTrades.StartPosition = FormStartPosition.CenterScreen
        frmQR_MemberTrades.Show()
        frmQR_MemberTrades.WindowState = FormWindowState.Normal
    End Sub

    Private Sub GroupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupToolStripMenuItem.Click, RepGroupTradesToolStrip.Click
        frmQR_GroupTrades.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_GroupTrades.BringToFront()
        frmQR_GroupTrades.Dock = DockStyle.None
        frmQR_GroupTrades.StartPosition = FormStartPosition.CenterScreen
        frmQR_GroupTrades.Show()
        frmQR_GroupTrades.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ProductMasterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProductMasterToolStripMenuItem.Click, MnuProdMasterToolStrip.Click
        frmQR_ProductMaster.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_ProductMaster.BringToFront()
        frmQR_ProductMaster.Dock = DockStyle.None
        frmQR_ProductMaster.StartPosition = FormStartPosition.CenterScreen
        frmQR_ProductMaster.Show()
        frmQR_ProductMaster.WindowState = FormWindowState.Normal
    End Sub

    Private Sub SeriesMasterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeriesMasterToolStripMenuItem.Click, RepSeriesMasterToolStrip.Click
        frmQR_SeriesMaster.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_SeriesMaster.BringToFront()
        frmQR_SeriesMaster.Dock = DockStyle.None
        frmQR_SeriesMaster.StartPosition = FormStartPosition.CenterScreen
        frmQR_SeriesMaster.Show()
        frmQR_SeriesMaster.WindowState = FormWindowState.Normal
    End Sub

    Private Sub InstMasterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstMasterToolStripMenuItem.Click, RepInstMasterToolStrip.Click
        frmQR_InstMaster.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_InstMaster.BringToFront()
        frmQR_InstMaster.Dock = DockStyle.None
        frmQR_InstMaster.StartPosition = FormStartPosition.CenterScreen
        frmQR_InstMaster.Show()
        frmQR_InstMaster.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MarketSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarketSummaryToolStripMenuItem.Click, RepMarketSummaryToolStrip.Click
        frmQR_MarketSummary.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_MarketSummary.BringToFront()
        frmQR_MarketSummary.Dock = DockStyle.None
        frmQR_MarketSummary.StartPosition = FormStartPosition.CenterScreen
        frmQR_MarketSummary.Show()
        frmQR_MarketSummary.WindowState = FormWindowState.Normal
    End Sub

    Private Sub PendingSessionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PendingSessionToolStripMenuItem.Click, RepPendSessionTMToolStrip.Click
        frmQR_PendingSession.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_PendingSession.BringToFront()
        frmQR_PendingSession.Dock = DockStyle.None
        frmQR_PendingSession.StartPosition = FormStartPosition.CenterScreen
        frmQR_PendingSession.Show()
        frmQR_PendingSession.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ExchangeCalendarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExchangeCalendarToolStripMenuItem.Click, RepExchangeCalToolStrip.Click
        frmQR_ExchCalendar.MdiParent = Me
        PictureBox1.SendToBack()
        frmQR_ExchCalendar.BringToFront()
        frmQR_ExchCalendar.Dock = DockStyle.None
        frmQR_ExchCalendar.StartPosition = FormStartPosition.CenterScreen
        frmQR_ExchCalendar.Show()
        frmQR_ExchCalendar.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Uses the same sequence as the query windows for the collateral status form, which is
    ''' reachable from two menu entries.
    ''' </summary>
    Private Sub CollateralToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CollateralToolStripMenuItem.Click, MnuRepCollStatus.Click
        frmCollStatus.MdiParent = Me
        PictureBox1.SendToBack()
        frmCollStatus.BringToFront()
        frmCollStatus.Dock = DockStyle.None
        frmCollStatus.StartPosition = FormStartPosition.CenterScreen
        frmCollStatus.Show()
        frmCollStatus.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Runs whenever the router raises UMSArrived. It pulls the pending bytes with Fetch and passes
    ''' the whole array, with its length from dimension 0, to each queue.
    ''' </summary>
    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        Dim UMSArr As Byte()
        Dim str As String = ""
        UMSArr = UMSRouteObj.Fetch()
        ' The same array and length go into both queues, so each queue gets every arrived message.
        ' Fetch must return an array, because GetLength is called on it directly.
        PostUMSFetchArr.CQ_Append(UMSArr, UMSArr.GetLength(0))
        PostUMSFetchArr1.CQ_Append(UMSArr, UMSArr.GetLength(0))

    End Sub

    Private Sub TouchlineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TouchlineToolStripMenuItem.Click
        ' Nothing happens until SeriesArr has been loaded, so the market watch cannot open without
        ' series data.
        If SeriesArr Is Nothing Then Exit Sub
        Dim mws As New Utility.MarketWatchSettings()
        Dim dname As Utility.MWClass = mws.GetDefElement
        ' The title is rebuilt in the form "Market Watch [ name ]" with the trimmed name, so it
        ' matches the Text of an already open market watch child exactly.
        Dim mName As String = "Market Watch [ " & Trim(dname.Name) & " ]"
        Dim Child As Form
        ' If an open child has that exact title, it gets focus and the method returns, so a second
        ' copy of the same watch is never opened.
        For Each Child In Me.MdiChildren
            If mName = Child.Text Then
                Child.Focus()
                Exit Sub
            End If
        Next
        ' Only reached when no open child matched the default watch's title.
        Call ReadIsDefaultTrue()
        Dim iCnt As Integer
        Dim MWFormName As String = Trim(dname.Name)
        ' The loop stops at Count - 5, so the last four drop-down items are never checked. For
        ' example, with 10 items only indices 0 to 5 are compared. Each compared item is cast to
        ' ToolStripMenuItem, so those positions must hold menu items.
        For iCnt = 0 To ToolStripDropDownButton1.DropDownItems.Count - 5
            Dim CurrPanel As ToolStripMenuItem = CType(Me.ToolStripDropDownButton1.DropDownItems.Item(iCnt), ToolStripMenuItem)
            Dim gg As String = CStr(CurrPanel.Text)
            ' Only the first item whose text equals the trimmed default name is checked. Items
            ' that were already checked are left as they are.
            If MWFormName = gg Then
                CurrPanel.Checked = True
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' ShowDialog blocks input to the rest of the application until the lock form is closed.
    ''' </summary>
    Private Sub LockWorkstatipnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LockWorkstatipnToolStripMenuItem.Click
        frmLockWS.StartPosition = FormStartPosition.CenterScreen
        frmLockWS.ShowDialog()
    End Sub

End Class
