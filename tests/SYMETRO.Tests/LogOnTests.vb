Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The Access menu of the main window against the trading server stand-in, as a user works it:
''' each dialog that opens is answered in turn.
''' </summary>
<Collection("Init")>
Public Class LogOnTests

    ''' <summary>
    ''' One expected dialog: Match says whether an open form is the one this step waits for, and Act
    ''' works it; Use takes the steps strictly in queue order.
    ''' </summary>
    Private Class UserStep
        Public Match As Func(Of Form, Boolean)
        Public Act As Action(Of Form)
    End Class

    ''' <summary>
    ''' Searches the form's whole control tree and takes the first hit, so a name that is not found
    ''' throws an index error instead of giving Nothing.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, Name As String) As T
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Function MainWindow() As Start
        ' My.MyProject.Forms is not public, so reflection fetches the default instance of Start,
        ' the same window that code using Start by its type name sees.
        Dim Forms = GetType(Start).Assembly.GetType("SYMETRO.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(Forms.GetType().GetProperty("Start").GetValue(Forms), Start)
    End Function

    Private Shared Function OnForm(Of T As Form)(Act As Action(Of T), Optional Ready As Func(Of T, Boolean) = Nothing) As UserStep
        ' A form matches only when it is a T and, if Ready is given, Ready holds for it; this lets
        ' a step wait for a change on a form already open, such as the OTP box becoming visible.
        Return New UserStep With {.Match = Function(f) TypeOf f Is T AndAlso (Ready Is Nothing OrElse Ready(CType(f, T))), .Act = Sub(f) Act(CType(f, T))}
    End Function

    ''' <summary>Types into a text box of the dialog and presses one of its buttons.</summary>
    Private Shared Function Answer(Of T As Form)(Box As String, Text As String, Button As String, Optional Ready As Func(Of T, Boolean) = Nothing) As UserStep
        Return OnForm(Of T)(Sub(f)
                                Ctl(Of TextBox)(f, Box).Text = Text
                                Ctl(Of Button)(f, Button).PerformClick()
                            End Sub, Ready)
    End Function

    Private Shared Function ContinueAfterDownload() As UserStep
        ' While btnContinue is disabled the step stays queued and the next tick looks again.
        Return OnForm(Of frmDownload)(Sub(f) Ctl(Of Button)(f, "btnContinue").PerformClick(), Function(f) Ctl(Of Button)(f, "btnContinue").Enabled)
    End Function

    ''' <summary>
    ''' Clicks a menu item of the main window; the steps answer the dialogs that open, in order. A
    ''' step not taken within 60 s cancels the open dialogs and fails the test.
    ''' </summary>
    Private Shared Sub Use(Item As ToolStripItem, ParamArray Steps() As UserStep)
        Dim Todo As New Queue(Of UserStep)(Steps)
        Dim Deadline = Now.AddSeconds(60)
        ' A WinForms timer ticks on the UI thread, so the handler reads Application.OpenForms and
        ' the forms directly; every 100 ms it checks them against the step at the head of the
        ' queue.
        Dim Watch As New Timer With {.Interval = 100}
        AddHandler Watch.Tick, Sub()
                                   If Todo.Count = 0 Then Watch.Stop() : Return
                                   For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                       ' Past the deadline, every form except the main window is
                                       ' cancelled or closed, so a modal dialog returns, the
                                       ' waiting loop ends and the assertion reports the steps not
                                       ' taken.
                                       If Now > Deadline And Not TypeOf f Is Start Then
                                           If f.Controls.Find("Cancel", True).Length > 0 Then Ctl(Of Button)(f, "Cancel").PerformClick() Else f.Close()
                                       ElseIf f.Visible AndAlso Todo.Count > 0 AndAlso Todo.Peek().Match(f) Then
                                           ' Acted on outside the tick: Mono's timer does not tick again while a tick runs.
                                           Dim S = Todo.Dequeue()
                                           ' The step is dequeued before it acts, so a dialog its
                                           ' act opens is matched against the next step, not this
                                           ' one again.
                                           f.BeginInvoke(New MethodInvoker(Sub() S.Act(f)))
                                           ' One step per tick at most, so two steps on the same
                                           ' form run on successive ticks.
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Watch.Start()
        ' If the click opens a modal dialog, PerformClick returns only when it closes; the timer
        ' still ticks inside that dialog's message loop, so the steps are taken during the wait.
        Item.PerformClick()
        ' Pumps messages for dialogs still open after the click returned, until all steps are
        ' taken or the minute is up.
        While Todo.Count > 0 And Now < Deadline
            Application.DoEvents()
        End While
        Watch.Stop()
        Assert.Empty(Todo)
    End Sub

    Private Shared Function LogOn(Trader As String, Password As String) As UserStep
        Return OnForm(Of frmLogon)(Sub(f)
                                       Ctl(Of TextBox)(f, "UsernameTextBox").Text = "MEM01"
                                       Ctl(Of TextBox)(f, "TextBox1").Text = Trader
                                       Ctl(Of TextBox)(f, "PasswordTextBox").Text = Password
                                       Ctl(Of Button)(f, "OK").PerformClick()
                                   End Sub, Function(f) Not Ctl(Of TextBox)(f, "txtOTP").Visible)
    End Function

    Private Shared Function Fresh() As Start
        ' en-IN fixes the number and time formats of the text the assertions read.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-IN")
        Dim Main = MainWindow()
        Main.Show()
        ' Other tests put bridges of their own in Init; the program's is Start's.
        Init.NIML_MsgBridge = Main.MsgBridge1
        Init.MITAREN_MsgBridge = Main.MsgBridge1
        ' As in a program just started: the download keeps entry 0 of the series it finds.
        Init.SeriesArr = New Init.tSeries() {}
        Return Main
    End Function

    ''' <summary>
    ''' Resets the connection and log-on state and stops the program's bridge, so that the next
    ''' test's Fresh starts from a program that is not logged on.
    ''' </summary>
    Private Shared Sub EndSession(Server As Process)
        Server.Kill()
        Init.ConnStatus = Init.eConnStatus.NO_STATUS
        Init.NIML_MsgBridge.StopMsgBridge()
        Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON
        Utility.ChangeLogOnStat(True)
    End Sub

    <Fact>
    Public Sub LogsOnFromTheMenuThenLocksUnlocksAndLogsOff()
        Dim Server = ServerStandInTests.StartServer()
        Try
            Dim Main = Fresh()
            ' Only two dialogs are expected, so TRD01's log-on must go straight to the download
            ' without asking for an OTP.
            Use(Main.LogOnToolStripMenuItem, LogOn("TRD01", "pass1"), ContinueAfterDownload())
            Assert.Equal(Init.eLogOnStatus.LOGGED_ON, Init.LogOnStatus)
            Assert.Equal("Connected", Main.tsslConnStat.Text)
            Assert.Matches("^\d\d:\d\d$", Main.tsslTime.Text)
            Assert.NotEqual("00:00", Main.tsslTime.Text)
            ' Clearing, member and trader codes, as the server's log-on reply fills them in.
            Assert.EndsWith("[CLR01-MEM01-TRD01]", Main.Text)
            Assert.True(Main.LogOffToolStripMenuItem.Enabled)
            Assert.False(Main.LogOnToolStripMenuItem.Enabled)
            Assert.True(File.Exists(Path.Combine(Init.PathStr, "product.mas")))

            Dim WrongReply As String = Nothing
            ' Both steps answer the same frmLockWS: the first types a wrong password and reads the
            ' reply, and the second waits until that reply has been read before typing the right
            ' one.
            Use(Main.LockWorkstatipnToolStripMenuItem,
                OnForm(Of frmLockWS)(Sub(f)
                                         Ctl(Of TextBox)(f, "PasswordTextBox").Text = "wrong"
                                         Ctl(Of Button)(f, "OK").PerformClick()
                                         ' The label is read straight after the click, so the
                                         ' reply text must be set by the time the click handler
                                         ' returns.
                                         WrongReply = Ctl(Of Label)(f, "lblReplyText").Text.Trim()
                                     End Sub),
                Answer(Of frmLockWS)("PasswordTextBox", "pass1", "OK", Function(f) WrongReply IsNot Nothing))
            Assert.Equal("Invalid Password", WrongReply)
            Assert.False(Application.OpenForms.OfType(Of frmLockWS)().Any(Function(f) f.Visible))

            Use(Main.LogOffToolStripMenuItem, OnForm(Of frmLogOff)(Sub(f) Ctl(Of Button)(f, "btnLogOff").PerformClick()))
            Assert.Equal(Init.eLogOnStatus.LOGGED_OUT, Init.LogOnStatus)
            Assert.Equal("IDLE", Main.tsslConnStat.Text)
            Assert.True(Main.LogOnToolStripMenuItem.Enabled)
        Finally
            EndSession(Server)
        End Try
    End Sub

    <Fact>
    Public Sub ATraderWithTheOtpStepLogsOnOnlyWithTheRightOtp()
        Dim Server = ServerStandInTests.StartServer()
        Try
            Dim Main = Fresh()
            Dim OtpAsked As Boolean, WrongOtpReply As String = Nothing
            Dim OtpShown As Func(Of frmLogon, Boolean) = Function(f) Ctl(Of TextBox)(f, "txtOTP").Visible
            ' The server clears its pending-OTP flag after any OTP attempt, so a second OTP would
            ' be refused as well; the third step logs on again to make the OTP pending before the
            ' right one is given.
            Use(Main.LogOnToolStripMenuItem,
                LogOn("TRD02", "pass2"),
                OnForm(Of frmLogon)(Sub(f)
                                        ' Taken while the OTP box is shown: the program must not
                                        ' count itself logged on before the OTP is accepted.
                                        OtpAsked = Init.LogOnStatus <> Init.eLogOnStatus.LOGGED_ON
                                        Ctl(Of TextBox)(f, "txtOTP").Text = "000000"
                                        Ctl(Of Button)(f, "OK").PerformClick()
                                        WrongOtpReply = Ctl(Of Label)(f, "lblReplyText").Text.Trim()
                                    End Sub, OtpShown),
                LogOn("TRD02", "pass2"),
                Answer(Of frmLogon)("txtOTP", "123456", "OK", OtpShown),
                ContinueAfterDownload())
            Assert.True(OtpAsked)
            Assert.Equal("Invalid OTP", WrongOtpReply)
            Assert.Equal(Init.eLogOnStatus.LOGGED_ON, Init.LogOnStatus)
            Assert.Equal("TRD02", Init.TraderCd)
        Finally
            EndSession(Server)
        End Try
    End Sub

    ''' <summary>
    ''' Writes ASCII bytes in place; the rest of the field keeps the spaces the request was filled
    ''' with.
    ''' </summary>
    Private Shared Sub PutText(Arr As Byte(), Offset As Integer, Text As String)
        System.Text.Encoding.ASCII.GetBytes(Text).CopyTo(Arr, Offset)
    End Sub

    ''' <summary>
    ''' One Read may return fewer bytes than asked for, so it loops until Size bytes are in.
    ''' </summary>
    Private Shared Function ReadReply(S As IO.Stream, Size As Integer) As Byte()
        Dim Arr(Size - 1) As Byte, n = 0
        While n < Size
            n += S.Read(Arr, n, Size - n)
        End While
        Return Arr
    End Function

    ''' <summary>
    ''' Another workstation (trader TRD21 of member MEM02) logs on to the stand-in and enters one
    ''' order for its client MM001, in the protocol's request layout.
    ''' </summary>
    Private Shared Sub OrderFromAnotherWorkstation(Contract As Integer, Side As Char, Qty As Integer, Price As Integer)
        Dim Port = CInt(New Utility.DefaultSettings().GetElementByName("TCPPORT").DefVal_ProdServer)
        Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port), S = Client.GetStream()
            Dim KeyPkt = ReadReply(S, Init.RepPacketSize)
            ' Undoes SendKey: the 2-byte number at offset 8 places the key byte after byte 12, so
            ' with 5 there the key is byte 17 XOR 1.
            Dim Key = KeyPkt(12 + Utility.GetNumber(KeyPkt, 8, 2)) Xor CByte(1)
            For Each MsgType In {1001, 2001}
                ' Requests start as all spaces, so text fields are space-padded.
                Dim Req = Enumerable.Repeat(CByte(32), Init.ReqPacketSize).ToArray()
                Utility.GetInt2ByteArr(MsgType).CopyTo(Req, 0)
                PutText(Req, 8, "CLR01") : PutText(Req, 18, "MEM02") : PutText(Req, 28, "TRD21")
                If MsgType = 1001 Then
                    PutText(Req, 70, "pass21") : PutText(Req, 85, Init.VersionId)
                    ' A log-on type with 'L' at byte 95 is what the server reads without XOR, so
                    ' this request goes out plain.
                    Req(95) = Asc("L")
                    Utility.GetInt2ByteArr(Init.VersionNo).CopyTo(Req, 96)
                Else
                    Utility.GetInt2ByteArr(Contract).CopyTo(Req, 70)
                    Utility.GetInt2ByteArr(Qty).CopyTo(Req, 74)
                    Utility.GetInt2ByteArr(Price).CopyTo(Req, 78)
                    Array.Clear(Req, 82, 4)
                    PutText(Req, 86, "MM001") : PutText(Req, 111, "GFD")
                    Req(114) = Asc("N") : Req(115) = Asc("L") : Req(116) = Asc(Side)
                    ' After the log-on, every byte is XORed with the session key, as the server
                    ' expects.
                    Req = Req.Select(Function(b) b Xor Key).ToArray()
                End If
                S.Write(Req, 0, Req.Length)
                ' Each request waits for its reply, so the order goes out only after the log-on
                ' has been answered with 0.
                Assert.Equal(0, Utility.GetNumber(ReadReply(S, Init.RepPacketSize_New), 59, 4))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The trader's order resting in the book (1000006: sell 2 COTTONJAN2027 for CL001) trades
    ''' with another workstation's buy: the server's trade message takes it out of the pending
    ''' order file and CLRM's pending orders, into the trade file and CLRM's trade book.
    ''' </summary>
    <Fact>
    Public Sub ATradeOfTheTradersOrderReachesTheFilesAndCLRM()
        Dim Server = ServerStandInTests.StartServer()
        Try
            Dim Main = Fresh()
            Use(Main.LogOnToolStripMenuItem, LogOn("TRD01", "pass1"), ContinueAfterDownload())
            ' Order 1000006 must already be pending in CLRM after the download, before the other
            ' workstation trades against it.
            Assert.NotNull(CLRM.dsCLRM.Tables("Orders").Rows.Find("1000006"))
            ' A buy of 2 in contract 201 at 2155000, against the resting sell of 2; the event log
            ' shows this price as 21550.00, one hundredth of it.
            OrderFromAnotherWorkstation(201, "B"c, 2, 2155000)
            Dim Trades = Path.Combine(Init.PathStr, Init.TradeFileName)
            Dim Deadline = Now.AddSeconds(20)
            ' Waits up to 20 s, pumping messages, until both the trade file and CLRM's trade book
            ' show the order.
            While Now < Deadline And Not (File.ReadAllText(Trades).Contains("|1000006|") And CLRM.dsCLRM.Tables("TradeBook").Select("OrderId='1000006'").Length > 0)
                Application.DoEvents()
            End While

            ' Contract 201, a trade id of T and digits, quantity 2, price 2155000, 0, then the
            ' order id; further on come client CL001 and S for the sell side.
            Assert.Matches("^201\|T\d+\|2\|2155000\|0\|1000006\|.*\|CL001\|N\|S\|L\|F\|", File.ReadAllLines(Trades).Single(Function(l) l.Contains("|1000006|")))
            Assert.DoesNotContain("|1000006|", File.ReadAllText(Path.Combine(Init.PathStr, "DL_PEND_ORD.dat")))
            Assert.Null(CLRM.dsCLRM.Tables("Orders").Rows.Find("1000006"))
            Assert.Equal(2, CInt(CLRM.dsCLRM.Tables("TradeBook").Select("OrderId='1000006'").Single()("Quantity")))
            Assert.Contains("Sold 2 COTTONJAN2027 @ 21550.00, Order 1000006", Main.txtEventLog.Text)
        Finally
            EndSession(Server)
        End Try
    End Sub

End Class
