' Stand-in for the trading server, written for this project: byte helpers and the reply headers
' (new: 700 bytes, status at 59, text at 63, count at 230; old: 504 bytes, status at 8, text at
' 12, count at 68 and 70). Sizes and offsets come from the client's Init module.

Public Module Packet

    Public Sub PutBE(ByVal Arr() As Byte, ByVal Offset As Integer, ByVal Value As Long, ByVal Len As Integer)
        For i As Integer = Len - 1 To 0 Step -1
            Arr(Offset + i) = CByte(Value And &HFF)
            Value >>= 8
        Next
    End Sub

    Public Sub PutLE(ByVal Arr() As Byte, ByVal Offset As Integer, ByVal Value As Long, ByVal Len As Integer)
        For i As Integer = 0 To Len - 1
            Arr(Offset + i) = CByte(Value And &HFF)
            Value >>= 8
        Next
    End Sub

    ''' <summary>
    ''' Text padded to Len with spaces (or with Pad, e.g. 0 for the NUL-padded client codes).
    ''' </summary>
    Public Sub PutStr(ByVal Arr() As Byte, ByVal Offset As Integer, ByVal Text As String, ByVal Len As Integer, Optional ByVal Pad As Byte = 32)
        Dim Bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(If(Text, ""))
        For i As Integer = 0 To Len - 1
            Arr(Offset + i) = If(i < Bytes.Length, Bytes(i), Pad)
        Next
    End Sub

    ''' <summary>
    ''' The 8-byte time stamp the client's GetTimeStr reads: hour, minute, second, century, year,
    ''' month, day, 0.
    ''' </summary>
    Public Sub PutTime(ByVal Arr() As Byte, ByVal Offset As Integer, ByVal Stamp As Date)
        Dim Parts() As Integer = {Stamp.Hour, Stamp.Minute, Stamp.Second, Stamp.Year \ 100, Stamp.Year Mod 100, Stamp.Month, Stamp.Day, 0}
        For i As Integer = 0 To 7
            Arr(Offset + i) = CByte(Parts(i))
        Next
    End Sub

    Public Function GetBE(ByVal Arr() As Byte, ByVal Offset As Integer, ByVal Len As Integer) As Integer
        Dim Value As Long = 0
        For i As Integer = 0 To Len - 1
            Value = (Value << 8) Or Arr(Offset + i)
        Next
        If Len = 4 Then Return CInt(If(Value > Integer.MaxValue, Value - 4294967296L, Value))
        Return CInt(Value)
    End Function

    Public Function GetStr(ByVal Arr() As Byte, ByVal Offset As Integer, ByVal Len As Integer) As String
        Return System.Text.Encoding.UTF8.GetString(Arr, Offset, Len).Trim(" "c, ChrW(0))
    End Function

    ''' <summary>
    ''' A reply with the new header, echoing the request's tag and codes.
    ''' </summary>
    Public Function NewReply(ByVal MsgType As Integer, ByVal Req() As Byte, ByVal Status As Integer, ByVal Text As String) As Byte()
        Dim Arr(Init.RepPacketSize_New - 1) As Byte
        PutBE(Arr, 0, MsgType, 4)
        Array.Copy(Req, 4, Arr, 4, 34)
        PutStr(Arr, 38, "", 21)
        PutBE(Arr, 59, Status, 4)
        PutStr(Arr, 63, Text, 150)
        Return Arr
    End Function

    ''' <summary>
    ''' A reply with the old header: member at 52, trader at 63 (before the counts), and the record
    ''' count both at 68 and at 70, where the client's readers look for it.
    ''' </summary>
    Public Function OldReply(ByVal MsgType As Integer, ByVal Req() As Byte, ByVal Status As Integer, ByVal Text As String, ByVal Member As String, ByVal Trader As String) As Byte()
        Dim Arr(Init.RepPacketSize - 1) As Byte
        PutBE(Arr, 0, MsgType, 4)
        Array.Copy(Req, 4, Arr, 4, 4)
        PutBE(Arr, 8, Status, 4)
        PutStr(Arr, 12, Text, 40)
        PutStr(Arr, 52, Member, 7)
        PutStr(Arr, 63, Trader, 5)
        Return Arr
    End Function

    ''' <summary>
    ''' Packs fixed-size records, PerPacket to a packet, each packet a copy of the header with its
    ''' own count (2 bytes at CountPos, also at CountPos2 when given) and its records from
    ''' RecStart. No records still give one packet, with a count of 0.
    ''' </summary>
    Public Function Pack(ByVal Header() As Byte, ByVal Records As List(Of Byte()), ByVal PerPacket As Integer, ByVal CountPos As Integer, ByVal RecStart As Integer, Optional ByVal CountPos2 As Integer = -1) As List(Of Byte())
        Dim Packets As New List(Of Byte())
        Dim i As Integer = 0
        Do
            Dim Pkt() As Byte = CType(Header.Clone, Byte())
            Dim n As Integer = Math.Min(PerPacket, Records.Count - i)
            For j As Integer = 0 To n - 1
                Array.Copy(Records(i + j), 0, Pkt, RecStart + j * Records(i + j).Length, Records(i + j).Length)
            Next
            PutBE(Pkt, CountPos, n, 2)
            If CountPos2 >= 0 Then PutBE(Pkt, CountPos2, n, 2)
            Packets.Add(Pkt)
            i += n
        Loop While i < Records.Count
        Return Packets
    End Function

    ''' <summary>
    ''' The server message 1600 that ends a multi-packet query: sub-type 1605 with the awaited
    ''' reply id at 24.
    ''' </summary>
    Public Function EndOfQuery(ByVal ReplyId As Integer) As Byte()
        Dim Arr(Init.RepPacketSize - 1) As Byte
        PutBE(Arr, 0, 1600, 4)
        PutBE(Arr, 4, CInt(Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON), 4)
        PutBE(Arr, 24, ReplyId, 4)
        Return Arr
    End Function

End Module
