''' <summary>
''' The market watch items of Market View and of the futures and delivery market watch drop-downs,
''' whose entries above the last four fixed ones are the saved layouts (Utility.AddMenuItem).
''' </summary>
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    Private Sub MarketViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarketViewToolStripMenuItem.Click, ToolStripDropDownButton1.Click
        CType(sender, ToolStripDropDownItem).ShowDropDown()
    End Sub

    Private Sub ToolStripDropDownButton1_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked
        If ToolStripDropDownButton1.DropDownItems.IndexOf(e.ClickedItem) <= ToolStripDropDownButton1.DropDownItems.Count - 5 Then OpenMarketWatch(e.ClickedItem.Text, False)
    End Sub

    Private Sub ToolStripDropDownButtonDC_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButtonDC.DropDownItemClicked
        If ToolStripDropDownButtonDC.DropDownItems.IndexOf(e.ClickedItem) <= ToolStripDropDownButtonDC.DropDownItems.Count - 5 Then OpenMarketWatch(e.ClickedItem.Text, True)
    End Sub

    ''' <summary>
    ''' Brings up the saved market watch of that name, "Market Watch [ name ]" (delivery: "Market
    ''' Watch DC [ name ]"), focusing it when it is open already, and ticks its drop-down entry.
    ''' Before the log-on download has filled the contracts nothing opens, and Nothing is returned.
    ''' </summary>
    Public Function OpenMarketWatch(ByVal MWName As String, ByVal DC As Boolean) As Form
        If IIf(DC, SeriesDCArr, SeriesArr) Is Nothing Then Return Nothing
        Dim Caption As String = IIf(DC, "Market Watch DC [ ", "Market Watch [ ") & Trim(MWName) & " ]"
        For Each Child As Form In Me.MdiChildren
            If Child.Text = Caption Then
                Child.Focus()
                Return Child
            End If
        Next
        Dim MW As Form
        If DC Then
            MW = New frmMarketwatchDC With {.MarketWatchName = Trim(MWName)}
        Else
            MW = New frmMarketwatch With {.MarketWatchName = Trim(MWName)}
        End If
        MW.Text = Caption
        MW.MdiParent = Me
        PictureBox1.SendToBack()
        MW.Show()
        Dim Btn As ToolStripDropDownButton = IIf(DC, ToolStripDropDownButtonDC, ToolStripDropDownButton1)
        For i As Integer = 0 To Btn.DropDownItems.Count - 5
            If Btn.DropDownItems(i).Text = Trim(MWName) Then CType(Btn.DropDownItems(i), ToolStripMenuItem).Checked = True
        Next
        Return MW
    End Function

    ''' <summary>
    ''' Lists the saved layouts again above the four fixed entries of the drop-down, the default in
    ''' bold and the open ones ticked.
    ''' </summary>
    Public Sub FillMWMenu(ByVal DC As Boolean)
        Dim Btn As ToolStripDropDownButton = IIf(DC, ToolStripDropDownButtonDC, ToolStripDropDownButton1)
        For i As Integer = Btn.DropDownItems.Count - 5 To 0 Step -1
            Btn.DropDownItems(i).Dispose()
        Next
        Dim Names As New List(Of String), Defs As New List(Of Boolean)
        If DC Then
            Dim mws As New Utility.MarketWatchDCSettings
            mws.ReadSettings()
            For Each Rec As Utility.MWDCClass In mws.MWDCDet
                Names.Add(Trim(Rec.Name)) : Defs.Add(Rec.IS_DEFAULT = "Y")
            Next
        Else
            Dim mws As New Utility.MarketWatchSettings
            mws.ReadSettings()
            For Each Rec As Utility.MWClass In mws.MWDet
                Names.Add(Trim(Rec.Name)) : Defs.Add(Rec.IS_DEFAULT = "Y")
            Next
        End If
        For i As Integer = 0 To Names.Count - 1
            Dim mi As New ToolStripMenuItem(Names(i))
            If Defs(i) Then mi.Font = New Font(mi.Font.FontFamily, mi.Font.Size, FontStyle.Bold, GraphicsUnit.Point)
            For Each Child As Form In Me.MdiChildren
                If Child.Text = IIf(DC, "Market Watch DC [ ", "Market Watch [ ") & Names(i) & " ]" Then mi.Checked = True
            Next
            Btn.DropDownItems.Insert(i, mi)
        Next
    End Sub

    ''' <summary>
    ''' Makes the futures layout of that name the default (IS_DEFAULT "Y", the others "N").
    ''' </summary>
    Public Sub SetDefMW(ByVal MWName As String)
        Dim mws As New Utility.MarketWatchSettings
        mws.ReadSettings()
        For Each Rec As Utility.MWClass In mws.MWDet
            Rec.IS_DEFAULT = IIf(Rec.Name = MWName, "Y", "N")
        Next
        mws.WriteSettings()
        For Each Child As Form In Me.MdiChildren
            If TypeOf Child Is frmMarketwatch Then CType(Child, frmMarketwatch).SetMnuCheckSetDefMW(CType(Child, frmMarketwatch).MarketWatchName = MWName)
        Next
        FillMWMenu(False)
    End Sub

    Public Sub SetDefMWDC(ByVal MWName As String)
        Dim mws As New Utility.MarketWatchDCSettings
        mws.ReadSettings()
        For Each Rec As Utility.MWDCClass In mws.MWDCDet
            Rec.IS_DEFAULT = IIf(Rec.Name = MWName, "Y", "N")
        Next
        mws.WriteSettings()
        For Each Child As Form In Me.MdiChildren
            If TypeOf Child Is frmMarketwatchDC Then CType(Child, frmMarketwatchDC).SetMnuCheckSetDefMW(CType(Child, frmMarketwatchDC).MarketWatchName = MWName)
        Next
        FillMWMenu(True)
    End Sub

    Private Sub CreateTouchlineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateTouchlineToolStripMenuItem.Click
        If SeriesArr Is Nothing Then Exit Sub
        Dim Cfg As New frmWMConfig With {.isNewMW = True}
        If Cfg.ShowDialog(Me) = DialogResult.OK Then OpenMarketWatch(Cfg.txtMWName.Text, False)
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim Cfg As New frmWMDCConfig With {.isNewMW = True}
        If Cfg.ShowDialog(Me) = DialogResult.OK Then OpenMarketWatch(Cfg.txtMWName.Text, True)
    End Sub

    ''' <summary>
    ''' The delete forms are shown modeless: they close the deleted layout's window, and Mono closes
    ''' no window while a modal one is up.
    ''' </summary>
    Private Sub DeleteMarketWatchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteMarketWatchToolStripMenuItem.Click
        Dim Del As New frmMWDel
        Del.Show(Me)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim Del As New frmMWDCDel
        Del.Show(Me)
    End Sub

    ''' <summary>
    ''' Close All of the futures drop-down (the delivery one for ToolStripMenuItem1).
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click, ToolStripMenuItem1.Click
        For Each Child As Form In Me.MdiChildren
            If (sender Is CloseAllToolStripMenuItem And TypeOf Child Is frmMarketwatch) Or (sender Is ToolStripMenuItem1 And TypeOf Child Is frmMarketwatchDC) Then Child.Close()
        Next
    End Sub

    ''' <summary>
    ''' Market Watch Query (and its hidden old item): one contract's details, for the contract of
    ''' the active market watch or market picture when there is one. The contracts come with the
    ''' log-on download; before it nothing opens.
    ''' </summary>
    Private Sub TouchlineQueryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TouchlineQueryToolStripMenuItem.Click, MarketWatchQueryToolStripMenuItem.Click
        If SeriesArr Is Nothing Then Exit Sub
        If frmMarketWatchQuery.Visible Then
            frmMarketWatchQuery.BringToFront()
            Exit Sub
        End If
        frmMarketWatchQuery.ActiveWinName = If(Me.ActiveMdiChild?.Text, "")
        frmMarketWatchQuery.MdiParent = Me
        PictureBox1.SendToBack()
        frmMarketWatchQuery.BringToFront()
        frmMarketWatchQuery.Dock = DockStyle.None
        frmMarketWatchQuery.StartPosition = FormStartPosition.CenterScreen
        frmMarketWatchQuery.Show()
        frmMarketWatchQuery.WindowState = FormWindowState.Normal
    End Sub

End Class
