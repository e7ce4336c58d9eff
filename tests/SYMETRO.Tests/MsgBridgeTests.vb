Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

<Collection("Init")>
Public Class MsgBridgeTests

    ''' <summary>
    ''' Only the message type is written: bytes 0-3 in network (big-endian) order. For example, 1201
    ''' = &amp;H4B1 gives 0, 0, 4, &amp;HB1, and the rest of the packet stays zero.
    ''' </summary>
    Private Shared Function Packet(MsgType As Integer, Size As Integer) As Byte()
        Dim Arr(Size - 1) As Byte
        Array.Copy(BitConverter.GetBytes(IPAddress.HostToNetworkOrder(MsgType)), Arr, 4)
        Return Arr
    End Function

    Private Shared Sub WaitFor(Cond As Func(Of Boolean))
        Dim Deadline = Now.AddSeconds(10)
        While Not Cond() And Now < Deadline
            Thread.Sleep(20)
        End While
        Assert.True(Cond())
    End Sub

    <Fact>
    Public Sub CutsWholeRepliesOfBothLengthsAndTakesTheKeyFromTheFirstPacket()
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Bridge As New MsgBridge()
        Init.SpreadMon = New compSpreadMon()
        ' With the flag cleared, the bridge reads the first incoming packet as the key packet and
        ' sets the flag once it has taken the key.
        Bridge.FirstPacketFlag = False
        Assert.True(Bridge.ConnectTCP("127.0.0.1", CType(Listener.LocalEndpoint, IPEndPoint).Port))
        Using Server = Listener.AcceptTcpClient(), Stream = Server.GetStream()
            ' Key packet: BE16 at 8 gives the offset (12 + 5); the key is that byte XOR 1.
            Dim KeyPkt = Packet(1, Init.RepPacketSize)
            ' Bytes 8-9 read 5 as a big-endian value, so the key byte sits at 12 + 5 = 17. There
            ' &H5A XOR 1 gives the key &H5B.
            KeyPkt(9) = 5
            KeyPkt(17) = &H5A
            Stream.Write(KeyPkt, 0, KeyPkt.Length)
            WaitFor(Function() Bridge.FirstPacketFlag)
            Assert.Equal(CByte(&H5B), Init.TheKey)

            ' Replies without a form go to SpreadMon; the request goes out XORed with the key.
            Dim Req = Packet(1201, Init.ReqPacketSize)
            ' The third argument is the reply type the request waits for: 3501 here and 1301 in
            ' the next request.
            Assert.Equal(Init.ReqPacketSize, Bridge.DispatchMsg(Req, 1201, 3501, Nothing, True, True))
            Bridge.DispatchMsg(Packet(1201, Init.ReqPacketSize), 1201, 1301, Nothing, True, True)
            Dim Got(599) As Byte
            Dim n = 0
            ' Reads until 600 bytes, the two requests' worth, have arrived, because a single Read
            ' may return less.
            While n < 600
                n += Stream.Read(Got, n, 600 - n)
            End While
            ' The request went out XORed with the key: byte 2 is 1201 \ 256 = 4, and 4 XOR &H5B =
            ' &H5F.
            Assert.Equal(CByte(1201 \ 256 Xor &H5B), Got(2))

            Stream.Write(Packet(3501, Init.RepPacketSize_New), 0, Init.RepPacketSize_New)
            ' The queue grows by one whole reply at a time. The two waits show that replies of
            ' both sizes are cut at their own length.
            WaitFor(Function() Init.SpreadMon.OrdReplyArr.CQ_Length = Init.RepPacketSize_New)
            Stream.Write(Packet(1301, Init.RepPacketSize), 0, Init.RepPacketSize)
            WaitFor(Function() Init.SpreadMon.OrdReplyArr.CQ_Length = Init.RepPacketSize_New + Init.RepPacketSize)

            ' A reply whose first bytes come with the one before it is cut by its own header.
            Bridge.DispatchMsg(Packet(1201, Init.ReqPacketSize), 1201, 1301, Nothing, True, True)
            Bridge.DispatchMsg(Packet(1201, Init.ReqPacketSize), 1201, 3501, Nothing, True, True)
            Dim Both = Packet(1301, Init.RepPacketSize).Concat(Packet(3501, Init.RepPacketSize_New)).ToArray()
            ' This write holds the 1301 reply and only the first 3 bytes of the 3501 header. Only
            ' the 1301 reply may be queued before the rest arrives.
            Stream.Write(Both, 0, Init.RepPacketSize + 3)
            WaitFor(Function() Init.SpreadMon.OrdReplyArr.CQ_Length = Init.RepPacketSize_New + 2 * Init.RepPacketSize)
            Stream.Write(Both, Init.RepPacketSize + 3, Init.RepPacketSize_New - 3)
            WaitFor(Function() Init.SpreadMon.OrdReplyArr.CQ_Length = 2 * (Init.RepPacketSize_New + Init.RepPacketSize))
        End Using
        Dim Replies = Init.SpreadMon.OrdReplyArr.CQ_Fetch(Init.SpreadMon.OrdReplyArr.CQ_Length, False)
        ' The queue holds 3501, 1301, 1301, 3501 in that order. The headers at 0, 700 and 1708
        ' show that RepPacketSize_New is 700 and RepPacketSize is 504.
        Assert.Equal(New Byte() {0, 0, &HD, &HAD}, Replies.Take(4).ToArray())
        Assert.Equal(New Byte() {0, 0, 5, &H15}, Replies.Skip(700).Take(4).ToArray())
        Assert.Equal(New Byte() {0, 0, &HD, &HAD}, Replies.Skip(1708).Take(4).ToArray())
        Bridge.DisConnectAll()
        Listener.Stop()
        ' The key and SpreadMon are shared through Init, so they are reset for later tests.
        Init.TheKey = 0
        Init.SpreadMon = Nothing
    End Sub

End Class
