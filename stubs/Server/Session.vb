' Stand-in for the trading server, written for this project: one connected workstation. It sends
' the session key packet, reads 300-byte requests (XORed with the key, except the log-on), and
' answers each from ServerData: log-on, OTP, password change, unlock, the download steps, queries
' and orders. Messages go out one whole message per write; a short pause keeps a 504-byte message
' apart from a 700-byte one, since the client cuts each message by the length of its newest read.

Imports System.Net.Sockets

''' <summary>
''' Run registers the session in the shared Sessions list, sends the key packet, then loops reading
''' fixed-size requests until the peer closes the connection. Each request is decoded and dispatched
''' while holding Market.Lock, so handlers and any other code that takes that lock run one at a
''' time. A failed handler is logged and the loop goes on. Send serializes this session's writes
''' through SendLock and drops socket errors. Notify copies the matching logged-on sessions under
''' the Sessions lock and sends to them after releasing it.
''' </summary>
Public Class Session

    Private ReadOnly Sock As Socket
    Private ReadOnly D As ServerData
    Private ReadOnly SendLock As New Object
    Private LastLen As Integer
    Private TheKey As Byte
    Public Trader As Trader
    Public LoggedOn As Boolean
    Private OtpPending As Boolean

    Public Shared ReadOnly Sessions As New List(Of Session)

    Public Sub New(ByVal S As Socket, ByVal Data As ServerData)
        Sock = S
        D = Data
    End Sub

    Public Sub Run()
        SyncLock Sessions
            Sessions.Add(Me)
        End SyncLock
        Try
            SendKey()
            Dim Req(Init.ReqPacketSize - 1) As Byte
            While ReadAll(Req)
                ' The log-on goes out plain; everything else is XORed with the session key.
                Dim MsgType As Integer = GetBE(Req, 0, 4)
                If Not (MsgType = CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ) And Req(95) = Asc("L")) Then
                    For i As Integer = 0 To Req.Length - 1
                        Req(i) = Req(i) Xor TheKey
                    Next
                    MsgType = GetBE(Req, 0, 4)
                End If
                SyncLock Market.Lock
                    Try
                        Handle(MsgType, Req)
                    Catch ex As Exception When Not TypeOf ex Is SocketException
                        Console.WriteLine("Request " & MsgType & " failed: " & ex.Message)
                    End Try
                End SyncLock
            End While
        Catch ex As Exception When TypeOf ex Is SocketException Or TypeOf ex Is ObjectDisposedException
        Finally
            SyncLock Sessions
                Sessions.Remove(Me)
            End SyncLock
            Console.WriteLine("Session closed" & If(Trader Is Nothing, "", ": " & Trader.Code))
            Sock.Close()
        End Try
    End Sub

    Private Function ReadAll(ByVal Buf() As Byte) As Boolean
        Dim n As Integer = 0
        While n < Buf.Length
            Dim Got As Integer = Sock.Receive(Buf, n, Buf.Length - n, SocketFlags.None)
            If Got = 0 Then Return False
            n += Got
        End While
        Return True
    End Function

    Public Sub Send(ByVal Msg() As Byte)
        SyncLock SendLock
            Threading.Thread.Sleep(If(Msg.Length <> LastLen, 150, 20))
            LastLen = Msg.Length
            Try
                Sock.Send(Msg)
            Catch ex As Exception When TypeOf ex Is SocketException Or TypeOf ex Is ObjectDisposedException
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' The first packet: the key byte sits at 12 + the 2-byte offset at 8, XORed with 1.
    ''' </summary>
    Private Sub SendKey()
        Dim Rnd As New Random
        Dim Pkt(Init.RepPacketSize - 1) As Byte
        Rnd.NextBytes(Pkt)
        TheKey = CByte(Rnd.Next(1, 256))
        Dim Pos As Integer = Rnd.Next(0, 200)
        PutBE(Pkt, 0, 1000, 4)
        PutBE(Pkt, 8, Pos, 2)
        Pkt(12 + Pos) = TheKey Xor CByte(1)
        Send(Pkt)
    End Sub

    Private Sub Handle(ByVal MsgType As Integer, ByVal Req() As Byte)
        If Not LoggedOn And MsgType <> CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ) And MsgType <> CInt(Init.eMsgType.TCP_SELDAREX_OTP_Authenticate_REQ) Then
            Console.WriteLine("Request " & MsgType & " before log-on: ignored")
            Return
        End If
        Select Case MsgType
            Case CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ)
                If Req(95) = Asc("U") Then Unlock(Req) Else LogOn(Req)
            Case CInt(Init.eMsgType.TCP_SELDAREX_OTP_Authenticate_REQ)
                Dim Ok As Boolean = OtpPending And GetStr(Req, Init.cSendArrOffset_New, 6) = Trader.Otp
                LoggedOn = Ok
                OtpPending = False
                Send(NewReply(CInt(Init.eMsgType.TCP_NSE_OTP_Authenticate_Resp), Req, If(Ok, 0, 1), If(Ok, "OTP Verified", "Invalid OTP")))
            Case CInt(Init.eMsgType.TCP_CHANGE_PW_REQ)
                ChangePassword(Req)
            Case 3097, 3098, 3099, 5099, 3081, 3082, 3083, 3084, 3085, 3001, 3009, 3006, 3055, 3002, 3010, 3007, 5001, 5006, 5055, 5002
                Download.Send(Me, D, MsgType, Req)
            Case 2402, 1452, 1461, 1469, 3061, 5061, 1487, 1214, 1215, 1441, 1442, 1443, 1444, 1445, 1446, 1425, 1420
                Queries.Send(Me, D, MsgType, Req)
            Case 2001, 2030, 4001, 2002, 2031, 2003, 2032, 4002, 4003
                Orders.Handle(Me, D, MsgType, Req)
            Case Else
                Console.WriteLine("Request " & MsgType & " not served by the stand-in")
        End Select
    End Sub

    ''' <summary>
    ''' Log-on: a known trader and password get the eLogOnReply fields; a wrong password gets error
    ''' 1 with the attempts left; a version below the minimum gets error 99; one below the latest
    ''' is let in with the conflict text.
    ''' </summary>
    Private Sub LogOn(ByVal Req() As Byte)
        Dim Off As Integer = Init.cSendArrOffset_New
        Dim Code As String = GetStr(Req, 28, 10)
        Dim T As Trader = Nothing
        D.Traders.TryGetValue(Code, T)
        Dim VersionNo As Integer = GetBE(Req, Off + 26, 4)
        Dim Status As Integer = 0, Text As String = "Log On Successful"
        If T Is Nothing OrElse T.MemberCode <> GetStr(Req, 18, 10) Then
            Status = 16 : Text = "Invalid Member / Trader Code"
        ElseIf VersionNo < D.MinVersionNo Then
            Status = 99 : Text = "Version not supported, upgrade required"
        ElseIf T.FailedLogons >= D.MaxAttempts Then
            Status = 1 : Text = "Workstation Locked"
        ElseIf GetStr(Req, Off, 15) <> T.Password Then
            T.FailedLogons += 1
            Status = 1 : Text = "Invalid Passwd"
        ElseIf VersionNo < D.LatestVersionNo And D.ConflictText <> "" Then
            Text = D.ConflictText
        End If
        Dim R() As Byte = NewReply(CInt(Init.eMsgType.TCP_NSE_LOGON_RESP), Req, Status, Text)
        PutStr(R, 643, D.FtpIp, 16)
        PutStr(R, 659, D.FtpUser, 10)
        PutStr(R, 669, D.FtpPassword, 15)
        If Status = 1 Then PutBE(R, 684, D.MaxAttempts - T.FailedLogons, 4)
        If Status = 0 Then
            Dim M As Member = D.Members(T.MemberCode)
            T.FailedLogons = 0
            Trader = T
            OtpPending = T.Otp <> ""
            LoggedOn = Not OtpPending
            PutStr(R, 8, M.ClrCode, 10)
            PutStr(R, 18, M.Code, 10)
            PutStr(R, 28, T.Code, 10)
            PutBE(R, 230, 1, 2)
            PutBE(R, 232, 1, 2)
            PutBE(R, 234, 1, 2)
            PutBE(R, 236, D.Session, 2)
            PutBE(R, 238, If(T.PasswordExpired, 1, 0), 2)
            PutBE(R, 240, D.MaxGTDDays, 2)
            PutStr(R, 242, M.ClrCode, 10)
            PutStr(R, 252, M.Name, 100)
            PutStr(R, 352, T.Name, 100)
            PutStr(R, 452, D.MessageOfTheDay, 100)
            PutTime(R, 552, Now)
            R(560) = AscW(If(M.MemberType, "T")(0))
            R(561) = Asc("N")
            PutStr(R, 562, D.ExchangeName, 50)
            R(612) = AscW(If(M.Status, "A")(0))
            R(613) = Asc("N")
            R(614) = Asc("Y")
            PutBE(R, 615, T.DealerType, 2)
            R(617) = Asc(" ")
            PutStr(R, 618, "", 25)
            PutBE(R, 684, D.MaxAttempts, 4)
            R(688) = Asc(If(OtpPending, "Y", "N"))
            Broadcast.SendNews(D)
        End If
        Console.WriteLine("Log-on " & Code & ": " & Text)
        Send(R)
    End Sub

    ''' <summary>
    ''' Workstation unlock ('U' at 95): the password again; after MaxAttempts failures the
    ''' terminal is locked.
    ''' </summary>
    Private Sub Unlock(ByVal Req() As Byte)
        Dim Status As Integer = 0, Text As String = "Workstation Unlocked"
        If GetStr(Req, Init.cSendArrOffset_New, 15) = Trader.Password And Trader.FailedUnlocks < D.MaxAttempts Then
            Trader.FailedUnlocks = 0
        Else
            Trader.FailedUnlocks += 1
            Status = 1
            Text = If(Trader.FailedUnlocks >= D.MaxAttempts, "Terminal Locked, Pls. contact Help Desk", "Invalid Passwd")
        End If
        Send(NewReply(CInt(Init.eMessageId_New.REQ_FID_RESP), Req, Status, Text))
    End Sub

    Private Sub ChangePassword(ByVal Req() As Byte)
        Dim OldPw As String = GetStr(Req, Init.cSendArrOffset_New, 15)
        Dim NewPw As String = GetStr(Req, Init.cSendArrOffset_New + 15, 15)
        Dim Status As Integer = 0, Text As String = "Password Changed"
        If OldPw <> Trader.Password Then
            Status = 1 : Text = "Invalid Old Passwd"
        ElseIf NewPw = "" Or NewPw = OldPw Then
            Status = 2 : Text = "New Passwd must differ from the old one"
        Else
            Trader.Password = NewPw
            Trader.PasswordExpired = False
        End If
        Send(NewReply(CInt(Init.eMsgType.TCP_NSE_CHANGE_PW_RESP), Req, Status, Text))
    End Sub

    ''' <summary>
    ''' Sends Msg to every logged-on session of the trader.
    ''' </summary>
    Public Shared Sub Notify(ByVal TraderCode As String, ByVal Msg() As Byte)
        Dim Targets As List(Of Session)
        SyncLock Sessions
            Targets = Sessions.FindAll(Function(S) S.LoggedOn AndAlso S.Trader.Code = TraderCode)
        End SyncLock
        For Each S As Session In Targets
            S.Send(Msg)
        Next
    End Sub

End Class
