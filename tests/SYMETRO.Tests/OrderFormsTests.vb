Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Windows.Forms

''' <summary>
''' Change password and log off, each through its form against a socket that plays the server.
''' </summary>
<Collection("Init")>
Public Class OrderFormsTests

    ''' <summary>
    ''' The single byte that Serve XORs every request byte with. Connect hands it to the bridge as
    ''' Key Xor 1 in byte 17 of the first packet.
    ''' </summary>
    Private Const Key As Byte = &H5B

    ''' <summary>The program's own Start window (My.Forms.Start), whose Load makes its queues.</summary>
    Friend Shared Function MainWindow() As Start
        ' MyProject and its Forms property are not public, so reflection reaches them. This
        ' returns the default Start instance the program itself uses, not a new window.
        Dim Forms = GetType(Start).Assembly.GetType("SYMETRO.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(Forms.GetType().GetProperty("Start").GetValue(Forms), Start)
    End Function

    ''' <summary>
    ''' Shows Start, then connects NIML_MsgBridge to a local listener and hands over the session key.
    ''' </summary>
    Private Shared Function Connect(ByRef Listener As TcpListener) As NetworkStream
        ' Start is shown first so its Load makes its queues before the bridge starts taking
        ' packets.
        MainWindow().Show()
        ' Port 0 lets the system pick a free port, which the next lines read back from
        ' LocalEndpoint.
        Listener = New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Init.NIML_MsgBridge = New MsgBridge()
        ' Cleared so the wait below ends only once the bridge sets it after reading the key
        ' packet.
        Init.NIML_MsgBridge.FirstPacketFlag = False
        Assert.True(Init.NIML_MsgBridge.ConnectTCP("127.0.0.1", CType(Listener.LocalEndpoint, IPEndPoint).Port))
        ' ConnectTCP has already connected, so this accepts the bridge's own connection.
        Dim Stream = Listener.AcceptTcpClient().GetStream()
        Dim KeyPkt(Init.RepPacketSize - 1) As Byte
        KeyPkt(3) = 1
        KeyPkt(9) = 5
        KeyPkt(17) = Key Xor CByte(1)
        Stream.Write(KeyPkt, 0, KeyPkt.Length)
        ' Polls every 20 ms for up to 10 seconds. The loop itself never fails, so a key that never
        ' arrives shows up later as a failed assertion.
        Dim Deadline = Now.AddSeconds(10)
        While Not Init.NIML_MsgBridge.FirstPacketFlag And Now < Deadline
            Thread.Sleep(20)
        End While
        Return Stream
    End Function

    ''' <summary>Reads one request, answers it with Reply and returns the request decrypted.</summary>
    Private Shared Function Serve(Stream As NetworkStream, Reply As Byte()) As Task(Of Byte())
        ' The read runs on a pool thread so the test thread stays free to click the form's button,
        ' which sends the request.
        Return Task.Run(Function()
                            Dim Req(Init.ReqPacketSize - 1) As Byte, n = 0
                            ' Read can return fewer bytes than asked for, so the loop keeps going
                            ' until a whole ReqPacketSize request is in.
                            While n < Init.ReqPacketSize
                                n += Stream.Read(Req, n, Init.ReqPacketSize - n)
                            End While
                            ' XOR with the same key undoes the encryption in place, so the
                            ' assertions see plain fields.
                            For i = 0 To Init.ReqPacketSize - 1
                                Req(i) = Req(i) Xor Key
                            Next
                            ' The reply goes back as built, without XOR.
                            Stream.Write(Reply, 0, Reply.Length)
                            Return Req
                        End Function)
    End Function

    ''' <summary>
    ''' Offset 0 holds the message type from GetInt2ByteArr, and offset 63 holds Text padded to 150
    ''' ASCII characters. Every other byte stays zero.
    ''' </summary>
    Private Shared Function Reply(MsgType As Integer, Text As String) As Byte()
        Dim R(Init.RepPacketSize_New - 1) As Byte
        Utility.GetInt2ByteArr(MsgType).CopyTo(R, 0)
        PutText(R, 63, Text.PadRight(150))
        Return R
    End Function

    ''' <summary>
    ''' If Text runs past the end of Arr, CopyTo throws rather than truncating.
    ''' </summary>
    Private Shared Sub PutText(Arr As Byte(), Offset As Integer, Text As String)
        System.Text.Encoding.ASCII.GetBytes(Text).CopyTo(Arr, Offset)
    End Sub

    ''' <summary>
    ''' Trim strips surrounding white space, so a space-padded field reads back as its bare text.
    ''' </summary>
    Private Shared Function Str(Arr As Byte(), Offset As Integer, Len As Integer) As String
        Return System.Text.Encoding.ASCII.GetString(Arr, Offset, Len).Trim()
    End Function

    ''' <summary>
    ''' Find also searches nested containers. An unknown name gives an empty array, and index 0 then
    ''' throws.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, Name As String) As T
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub SetUpSeries()
        ' The GUID gives each call its own temp folder, so files of separate runs never mix.
        Init.PathStr = IO.Path.Combine(IO.Path.GetTempPath(), "symetro-orders-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Init.PathStr)
        Init.SeriesArr = {New Init.tSeries With {.SeriesId = 101, .SeriesCode = "GOLD-FUT", .PriceDenom = 100}}
        Init.MWArr = {New Init.tMW With {.SeriesId = 101, .SeriesCode = "GOLD-FUT", .BBOArr = New Init.tBBO(4) {}}}
        ' A new DataSet so that no rows from an earlier test remain. CreateCLRMTables then adds
        ' the tables the rows below go into.
        CLRM.dsCLRM = New DataSet
        CLRM.CreateCLRMTables()
        ' The contract and the client as the download leaves them in CLRM.
        Dim Contract = CLRM.dsCLRM.Tables("Contracts").NewRow()
        Contract("ContractId") = 101
        CLRM.dsCLRM.Tables("Contracts").Rows.Add(Contract)
        Dim Client = CLRM.dsCLRM.Tables("ClientLevelMargin").NewRow()
        Client("ClientCode") = "C1"
        Client("ClientType") = "N"
        CLRM.dsCLRM.Tables("ClientLevelMargin").Rows.Add(Client)
    End Sub

    <Fact>
    Public Sub ChangePasswordSendsOldAndNewAndKeepsTheNewOnSuccess()
        SetUpSeries()
        Dim Listener As TcpListener = Nothing
        Dim Stream = Connect(Listener)
        Dim f As New frmChangePW()
        f.MenuFlag = True
        f.Show()
        Ctl(Of TextBox)(f, "txtOldPW").Text = "old1"
        Ctl(Of TextBox)(f, "txtNewPW").Text = "new2"
        ' Serve starts before the click, so a reader is already waiting when the form sends.
        Dim Srv = Serve(Stream, Reply(Init.eMsgType.TCP_NSE_CHANGE_PW_RESP, "Password Changed"))

        Ctl(Of Button)(f, "OK").PerformClick()

        ' Result blocks until Serve has read, decrypted and answered the request. The type sits in
        ' bytes 0 to 3, and the passwords in 15-byte fields at 70 and 85.
        Dim Req = Srv.Result
        Assert.Equal(CInt(Init.eMsgType.TCP_CHANGE_PW_REQ), Utility.GetNumber(Req, 0, 4))
        Assert.Equal("old1", Str(Req, 70, 15))
        Assert.Equal("new2", Str(Req, 85, 15))
        Assert.Equal("new2", Init.PWStr)
        Assert.False(f.Visible)
        Init.NIML_MsgBridge.DisConnectAll()
        Listener.Stop()
        ' Clears the shared key so later tests in the collection start without one.
        Init.TheKey = 0
    End Sub

    <Fact>
    Public Sub LogOffClosesTheConnectionAndLeavesTheTraderLoggedOut()
        SetUpSeries()
        Dim Listener As TcpListener = Nothing
        Dim Stream = Connect(Listener)
        ' Connect does not log on, so the status is set by hand before the log-off changes it.
        Init.LogOnStatus = Init.eLogOnStatus.LOGGED_ON
        Dim f As New frmLogOff()
        f.Show()

        Ctl(Of Button)(f, "btnLogOff").PerformClick()

        Assert.Equal(Init.eLogOnStatus.LOGGED_OUT, Init.LogOnStatus)
        Assert.Equal(Init.eConnStatus.NO_STATUS, Init.ConnStatus)
        Assert.Equal(0, CInt(Init.TheKey))
        ' Read returns 0 only once the peer has closed the connection. The 5-second timeout makes
        ' an open connection throw instead of hanging.
        Stream.ReadTimeout = 5000
        Assert.Equal(0, Stream.Read(New Byte(0) {}, 0, 1))
        Listener.Stop()
    End Sub

End Class
