Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Log-on through frmLogon's own code against the trading server stand-in (stubs/Server): the
''' download that follows fills the masters from the stand-in's data file.
''' </summary>
<Collection("Init")>
Public Class ServerStandInTests

    Private Shared Function Ctl(Of T As Control)(f As Form, Name As String) As T
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' Starts the stand-in on a free port and points DefSet.xml of a fresh PathStr at it (broadcasts
    ''' to the UDP port Udp only, none when 0); its console is the process's standard input.
    ''' </summary>
    Friend Shared Function StartServer(Optional Udp As Integer = 0) As Process
        Dim Bin = AppDomain.CurrentDomain.BaseDirectory
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start()
        Dim Port = CType(L.LocalEndpoint, Net.IPEndPoint).Port
        L.Stop()
        Init.PathStr = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "symetro-server-" & Guid.NewGuid().ToString("N"))).FullName
        For Each FileName In {"sysparam.mas", "inst.mas", "AlertMainSet.xml"}
            File.Copy(Path.Combine(Bin, FileName), Path.Combine(Init.PathStr, FileName))
        Next
        File.WriteAllText(Path.Combine(Init.PathStr, "DefSet.xml"),
            File.ReadAllText(Path.Combine(Bin, "DefSet.xml")).Replace(">15000<", ">" & Port & "<").Replace(">15001<", ">" & Udp & "<").Replace(">15002<", ">0<").Replace(">15003<", ">0<"))
        Init.IXTAVEL_Central_Trading_Server_IP = "127.0.0.1"
        Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER
        Dim Server = Process.Start(New ProcessStartInfo("mono", "Server.exe --port=" & Port & " --udp=" & Udp & ",0,0") With {.WorkingDirectory = Bin, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardInput = True})
        Server.StandardOutput.ReadLine()
        Return Server
    End Function

    ''' <summary>The program's own Start window (My.Forms.Start), which frmLogon works with.</summary>
    Private Shared Function MainWindow() As Start
        Dim Forms = GetType(Start).Assembly.GetType("SYMETRO.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(Forms.GetType().GetProperty("Start").GetValue(Forms), Start)
    End Function

    Friend Shared Function LogOnAs(Password As String) As frmLogon
        ' The program reads its dates day first (dd-MM-yyyy), as in the culture it was made for.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-IN")
        Dim Main = MainWindow()
        Main.Show()
        Dim Logon As New frmLogon()
        Logon.Show()
        Ctl(Of TextBox)(Logon, "UsernameTextBox").Text = "MEM01"
        Ctl(Of TextBox)(Logon, "TextBox1").Text = "TRD01"
        Ctl(Of TextBox)(Logon, "PasswordTextBox").Text = Password
        ' Continue closes the download dialog once it is enabled; a stuck step fails the test.
        Dim Deadline = Now.AddSeconds(90)
        Dim Watch As New Timer With {.Interval = 200}
        AddHandler Watch.Tick, Sub()
                                   If Now > Deadline Then Watch.Stop() : Throw New TimeoutException("log-on or download did not finish")
                                   Dim Dl = Application.OpenForms.OfType(Of frmDownload)().FirstOrDefault()
                                   If Dl IsNot Nothing AndAlso Ctl(Of Button)(Dl, "btnContinue").Enabled Then Ctl(Of Button)(Dl, "btnContinue").PerformClick()
                               End Sub
        Watch.Start()
        Ctl(Of Button)(Logon, "OK").PerformClick()
        Watch.Stop()
        Return Logon
    End Function

    <Fact>
    Public Sub LogsOnAndDownloadsTheStandInsMastersAndMarket()
        Dim Server = StartServer()
        Try
            LogOnAs("pass1")
            Assert.Equal(Init.eLogOnStatus.LOGGED_ON, Init.LogOnStatus)
            Assert.Equal("TRD01", Init.TraderCd)
            Dim Gold = Array.FindIndex(Init.SeriesArr, Function(S) S.SeriesId = 101)
            Assert.Equal("GOLDDEC2026", Init.SeriesArr(Gold).SeriesCode)
            Assert.Equal(100, Init.SeriesArr(Gold).PriceDenom)
            ' The resting orders of the data file make the market picture.
            Assert.Equal(649500, Init.MWArr(Gold).BuyPrice)
            Assert.Equal(650500, Init.MWArr(Gold).SellPrice)
            ' The member's order resting in the book comes down into the pending order file.
            Assert.StartsWith("201|2|2|2155000|0|S|L|1000006|GFD|CL001|N|N|", File.ReadAllLines(Path.Combine(Init.PathStr, "DL_PEND_ORD.dat"))(0))
            Assert.True(Init.IsDCDayFlag)
            Assert.Equal(901, Init.SeriesDCArr(1).SeriesId)
            ' Each download step drops the reply node that it put in the bridge's queue.
            Assert.DoesNotContain(Init.MITAREN_MsgBridge.MsgQueue.Cast(Of MsgBridge.tMsgNode)(), Function(n) TypeOf n.MsgFormObj Is frmDownload)
        Finally
            Server.Kill()
            Init.ConnStatus = Init.eConnStatus.NO_STATUS
            Init.NIML_MsgBridge.StopMsgBridge()
        End Try
    End Sub

    <Fact>
    Public Sub RefusesAWrongPasswordWithTheAttemptsLeft()
        Dim Server = StartServer()
        Try
            Dim Logon = LogOnAs("wrong")
            Assert.Equal("4 remaining attempts until your workstation is locked.", Ctl(Of Label)(Logon, "lblLockMsg").Text)
            Assert.NotEqual(Init.eLogOnStatus.LOGGED_ON, Init.LogOnStatus)
            Logon.Close()
        Finally
            Server.Kill()
        End Try
    End Sub

End Class
