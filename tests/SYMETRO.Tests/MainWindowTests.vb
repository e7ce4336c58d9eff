Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Joins the Init collection, so these tests, which overwrite shared fields such as Init.PathStr
''' and Init.NIML_MsgBridge, do not run alongside other tests of that collection.
''' </summary>
<Collection("Init")>
Public Class MainWindowTests

    ''' <summary>A main window whose bridge listens for broadcasts on a free port of this machine.</summary>
    Private Shared Function ListeningStart(ByRef Port As Integer) As Start
        ' Each window gets a fresh temporary folder, so a news file written by one test is never
        ' read by another.
        Init.PathStr = IO.Path.Combine(IO.Path.GetTempPath(), "symetro-main-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Init.PathStr)
        Dim Main As New Start
        ' Showing the window runs its Load handler before the bridge is connected.
        Main.Show()
        ' Binding to port 0 lets the system pick a free loopback port. The probe is released at
        ' End Using, so the bridge can take that port next.
        Using Probe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Port = CType(Probe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
        ' From here on, datagrams sent to Port reach the bridge that Init holds at this point.
        Assert.True(Init.NIML_MsgBridge.ConnectUDP("127.0.0.1", Port, 0, 0))
        Return Main
    End Function

    ''' <summary>A broadcast frame: length after the first 4 bytes, then the type, both little-endian.</summary>
    Private Shared Function Frame(MsgType As Integer, Size As Integer) As Byte()
        ' Arr(Size - 1) holds Size bytes. For Frame(1705, 17), bytes 0-3 hold 13 and bytes 4-7
        ' hold 1705; the rest stay zero for the caller to fill.
        Dim Arr(Size - 1) As Byte
        BitConverter.GetBytes(Size - 4).CopyTo(Arr, 0)
        BitConverter.GetBytes(MsgType).CopyTo(Arr, 4)
        Return Arr
    End Function

    Private Shared Sub Broadcast(Port As Integer, Msg As Byte())
        ' An unbound client sends one datagram per call, so each Broadcast is a separate packet to
        ' the listening port.
        Using Sender As New UdpClient()
            Sender.Send(Msg, Msg.Length, New IPEndPoint(IPAddress.Loopback, Port))
        End Using
    End Sub

    ''' <summary>
    ''' Polls for up to 10 seconds. Application.DoEvents keeps pumping window messages so the
    ''' window's timers run on this test thread. If the condition never holds, the final assert
    ''' fails the test.
    ''' </summary>
    Private Shared Sub WaitFor(Cond As Func(Of Boolean))
        Dim Deadline = Now.AddSeconds(10)
        While Not Cond() And Now < Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(Cond())
    End Sub

    ''' <summary>
    ''' Breadth-first search over the menu tree: each menu item's drop-down children are appended to
    ''' Items while the loop walks the list. If no item has the name, the index runs past the end of
    ''' Items and throws before Return Nothing is reached.
    ''' </summary>
    Private Shared Function MenuItem(Main As Start, ItemName As String) As ToolStripMenuItem
        Dim Items As New List(Of ToolStripItem)(Main.MainMenuStrip.Items.Cast(Of ToolStripItem)())
        For i As Integer = 0 To Integer.MaxValue
            If Items(i).Name = ItemName Then Return Items(i)
            If TypeOf Items(i) Is ToolStripMenuItem Then Items.AddRange(CType(Items(i), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem)())
        Next
        Return Nothing
    End Function

    Private Shared Sub Finish(Main As Start)
        ' The bridge's UDP connection is dropped before the window closes, so the next test can
        ' connect the shared bridge again.
        Init.NIML_MsgBridge.ConnMITAREN_UDP.DisConnect()
        Main.Close()
    End Sub

    <Fact>
    Public Sub NewsBroadcastReachesTheExchangeMessagesTabAndTheNewsFile()
        Dim Port As Integer
        Dim Main = ListeningStart(Port)
        ' A 134-byte frame whose length field holds 130.
        Dim Msg = Frame(1703, 134)
        ' The value at offset 12 is what the news file line must start with.
        BitConverter.GetBytes(20260126).CopyTo(Msg, 12)
        ' Times: hour, minute, second, century, year, month, day.
        Dim Opens() As Byte = {10, 15, 0, 20, 26, 1, 26, 0}
        Dim Closes() As Byte = {18, 0, 0, 20, 26, 1, 26, 0}
        ' Each time takes 8 bytes: opens at 18-25, closes at 26-33.
        Opens.CopyTo(Msg, 18)
        Closes.CopyTo(Msg, 26)
        ' The headline is padded to 100 ASCII bytes at offset 34, which fills the frame exactly to
        ' its last byte (34 + 100 = 134).
        Text.Encoding.ASCII.GetBytes("Trading hours extended".PadRight(100)).CopyTo(Msg, 34)
        Broadcast(Port, Msg)

        ' The search with True looks through nested controls, since the text box sits inside a
        ' tab.
        Dim ExchMsg = Main.Controls.Find("txtExchMsg", True)(0)
        WaitFor(Function() ExchMsg.Text.Contains("|I|Trading hours extended"))
        ' The file line must carry the value from offset 12, then 0, then the headline text.
        Assert.StartsWith("20260126|0|Trading hours extended|", IO.File.ReadAllText(Init.PathStr & "\" & Init.NEWSHDLNFileName))
        Finish(Main)
    End Sub

    <Fact>
    Public Sub SessionBroadcastChangesTheStatusBar()
        Dim Port As Integer
        Dim Main = ListeningStart(Port)
        Dim Session = CType(Main.Controls.Find("ssStart", True)(0), StatusStrip).Items("tsslSession")
        ' The label reads N/A until a session broadcast has been handled.
        Assert.Equal("N/A", Session.Text)
        ' 17 bytes: the length field is 13, the session code sits in bytes 12-15, and byte 16
        ' stays zero.
        Dim Msg = Frame(1705, 17)
        BitConverter.GetBytes(CInt(Init.eSessionCode.Trading)).CopyTo(Msg, 12)
        Broadcast(Port, Msg)

        WaitFor(Function() Session.Text = "Trading")
        Assert.Equal(CInt(Init.eSessionCode.Trading), Init.CurrSess)

        ' A message split over two datagrams is read once both are in.
        BitConverter.GetBytes(CInt(Init.eSessionCode.Break)).CopyTo(Msg, 12)
        ' The first datagram carries only the length and type fields (bytes 0-9). The 300 ms pause
        ' lets it be received alone before the remaining 7 bytes arrive.
        Broadcast(Port, Msg.Take(10).ToArray())
        Threading.Thread.Sleep(300)
        Broadcast(Port, Msg.Skip(10).ToArray())
        WaitFor(Function() Init.CurrSess = Init.eSessionCode.Break)
        Finish(Main)
    End Sub

    ''' <summary>A suspension of a contract that the program does not know throws, and the broadcast timer runs on.</summary>
    <Fact>
    Public Sub TheBroadcastTimerRunsOnAfterAMessageThatFails()
        Dim Port As Integer
        Dim Main = ListeningStart(Port)
        ' The only series is an empty one, so contract 999 cannot be found when the message is
        ' handled.
        Init.SeriesArr = {New Init.tSeries}
        ' Bytes 8-11 hold the contract 999 and byte 12 holds the letter S.
        Dim Msg = Frame(1722, 13)
        BitConverter.GetBytes(999).CopyTo(Msg, 8)
        Msg(12) = Asc("S")
        ' The frame goes straight into the queue the timer drains, without passing through UDP.
        Main.PostBCastFetchArr.CQ_Append(Msg, Msg.Length)
        Dim Tick = GetType(Start).GetMethod("BCastFetchTimer_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The tick handler is private, so it is called by reflection. Invoke wraps the handler's
        ' exception in a TargetInvocationException.
        Assert.Throws(Of TargetInvocationException)(Sub() Tick.Invoke(Main, {Main, EventArgs.Empty}))
        ' The timer must still be enabled after the handler has thrown.
        Assert.True(Main.BCastFetchTimer.Enabled)
        Finish(Main)
    End Sub

    ''' <summary>
    ''' The download brings the stand-in's spot prices into the spot price window; the operator's new
    ''' price comes as broadcast 1718.
    ''' </summary>
    <Fact>
    Public Sub AfterLogOnTheSpotPriceWindowListsTheStandInsSpotPricesAndA1718ChangesOne()
        Dim Port As Integer
        ' Picks a free loopback port for the server process, as ListeningStart does for the
        ' bridge.
        Using Probe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Port = CType(Probe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
        Dim Server = ServerStandInTests.StartServer(Port)
        Try
            ' Other tests put bridges of their own in Init; the program's is the main window's.
            Dim Main = OrderFormsTests.MainWindow()
            Init.NIML_MsgBridge = Main.MsgBridge1
            Init.MITAREN_MsgBridge = Main.MsgBridge1
            ServerStandInTests.LogOnAs("pass1")
            MenuItem(Main, "SpotPriceToolStripMenuItem").PerformClick()
            ' Single also checks that the menu click opened exactly one spot price window.
            Dim SpotFrm = Main.MdiChildren.Single(Function(Child) TypeOf Child Is frmSpotPrice)
            Dim Sheet = CType(SpotFrm.Controls.Find("MainGrid", True)(0), FarPoint.Win.Spread.FpSpread).Sheets(0)
            ' The download has finished once the sheet shows three rows.
            WaitFor(Function() Sheet.RowCount = 3)
            Assert.Equal("GOLD|MUMBAI|6490", Sheet.Cells(0, 0).Text & "|" & Sheet.Cells(0, 1).Text & "|" & CDec(Sheet.Cells(0, 2).Value))

            ' The command goes to the server process's standard input. The price 651000 is shown
            ' as 6510, a hundredth of the value sent.
            Server.StandardInput.WriteLine("spot GOLD MUMBAI 651000")
            WaitFor(Function() CDec(Sheet.Cells(0, 2).Value) = 6510D)
            ' Column 3 shows U once the price has gone from 6490 to 6510.
            Assert.Equal("U", Sheet.Cells(0, 3).Text)
            SpotFrm.Close()
        Finally
            ' Runs even when an assert fails: it kills the server, stops and disconnects the
            ' bridge, and puts the connection and logon state back to logged off for the tests
            ' that follow.
            Server.Kill()
            Init.ConnStatus = Init.eConnStatus.NO_STATUS
            Init.NIML_MsgBridge.StopMsgBridge()
            Init.NIML_MsgBridge.ConnMITAREN_UDP.DisConnect()
            Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON
            Utility.ChangeLogOnStat(True)
        End Try
    End Sub

    <Fact>
    Public Sub SaveLayoutOnExitRestoresAWindowsPositionFromFormsXml()
        Init.PathStr = IO.Path.Combine(IO.Path.GetTempPath(), "symetro-layout-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Init.PathStr)
        ' Utility's setFormPosition and getFormPosition read the item of the program's main window.
        Dim MyForms = GetType(Start).Assembly.GetType("SYMETRO.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing, Nothing)
        ' This is the default Start instance, so no New Start is created here.
        Dim Main As Start = MyForms.GetType().GetProperty("Start").GetValue(MyForms, Nothing)
        Main.Show()
        Dim SaveLayout = MenuItem(Main, "SaveLayoutOnExitToolStripMenuItem")
        ' Unchecking first ensures the next click is the one that turns saving on, whatever state
        ' an earlier test left behind.
        If SaveLayout.Checked Then SaveLayout.PerformClick()
        SaveLayout.PerformClick()
        Assert.True(SaveLayout.Checked)

        Using Frm As New frmSettings
            Frm.Show()
            ' The position is set after Show, so it is the one saved when the form closes.
            Frm.Left = 123
            Frm.Top = 77
            Frm.Close()
        End Using
        ' Forms.xml stores Top before Left, which gives 77,123 for this form.
        Assert.Contains("<frmSettings>77,123,", IO.File.ReadAllText(Init.PathStr & "\Forms.xml"))
        Using Frm As New frmSettings
            ' Mono centres a CenterScreen window after its Load has placed it.
            Frm.StartPosition = FormStartPosition.Manual
            ' Load restores the saved position, so Left and Top must come back as 123 and 77.
            Frm.Show()
            Assert.Equal(123, Frm.Left)
            Assert.Equal(77, Frm.Top)
            Frm.Close()
        End Using

        ' Turning the option off deletes Forms.xml.
        SaveLayout.PerformClick()
        Assert.False(IO.File.Exists(Init.PathStr & "\Forms.xml"))
    End Sub

End Class
