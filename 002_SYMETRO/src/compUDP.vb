''' <summary>
''' Receives the server's UDP broadcasts: each datagram is queued whole, in arrival order.
''' </summary>
Public Class compUDP
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Each datagram read is appended here back to back; FetchData drains it, and both it and the
    ''' poll touch it only inside RecLock.
    ''' </summary>
    Private RecQueue As New CirQueue(40000)
    ''' <summary>
    ''' One bound socket for each nonzero port given to Connect; DisConnect closes and removes them
    ''' all.
    ''' </summary>
    Private UdpSocks As New List(Of System.Net.Sockets.Socket)
    ''' <summary>
    ''' Polls every 50 ms once started; only a successful Connect starts it.
    ''' </summary>
    Private WithEvents sockTimer As New System.Timers.Timer(50)
    ''' <summary>
    ''' Gates only the OnDataArrival event: while False, polls still read and queue data, and
    ''' FetchData still hands it over.
    ''' </summary>
    Private RecvFlag As Boolean = True
    ''' <summary>
    ''' Serialises the poll, DisConnect and FetchData, so sockets are not closed mid-read and the
    ''' queue is not fetched while being appended.
    ''' </summary>
    Private RecLock As New Object

    ''' <summary>
    ''' Raised from the poll timer's thread while received bytes wait.
    ''' </summary>
    Public Event OnDataArrival(ByVal NoBytes As Integer, ByVal QLen As Integer)

    ''' <summary>
    ''' Listens on ConnIP at each of the three ports (a port of 0 is skipped).
    ''' </summary>
    Public Function Connect(ByVal ConnIP As String, ByVal ConnPort As Integer, ByVal ConnPort_S As Integer, ByVal ConnPort_T As Integer) As Boolean
        ' Sockets from an earlier Connect are closed first, so a second call starts from an empty
        ' socket list.
        DisConnect()
        Try
            ' With ports 9000, 0 and 9002, two sockets are bound and the 0 is skipped.
            For Each Port As Integer In New Integer() {ConnPort, ConnPort_S, ConnPort_T}
                If Port > 0 Then
                    Dim Sock As New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Dgram, System.Net.Sockets.ProtocolType.Udp)
                    Sock.Bind(New System.Net.IPEndPoint(System.Net.IPAddress.Parse(ConnIP), Port))
                    UdpSocks.Add(Sock)
                End If
            Next
        Catch ex As System.Net.Sockets.SocketException
            ' A failed bind closes the sockets this call already bound, so either every requested
            ' port listens or none does.
            DisConnect()
            Return False
        End Try
        ' The timer also starts when all three ports are 0; its polls then find no sockets.
        sockTimer.Start()
        Return True
    End Function

    Public Sub DisConnect()
        sockTimer.Stop()
        SyncLock RecLock
            For Each Sock As System.Net.Sockets.Socket In UdpSocks
                Sock.Close()
            Next
            UdpSocks.Clear()
        End SyncLock
    End Sub

    Private Sub sockTimer_Elapsed(ByVal sender As Object, ByVal e As EventArgs) Handles sockTimer.Elapsed
        Dim NoBytes As Integer
        SyncLock RecLock
            For Each Sock As System.Net.Sockets.Socket In UdpSocks
                ' Reading until nothing waits empties every socket on each poll; each datagram
                ' received is appended whole.
                Do While Sock.Available > 0
                    Dim Buf(Sock.Available - 1) As Byte
                    Dim nRead As Integer = Sock.Receive(Buf)
                    RecQueue.CQ_Append(Buf, nRead)
                    ' Sums the bytes of this poll over all sockets: datagrams of 120 and 80 bytes
                    ' give 200.
                    NoBytes += nRead
                Loop
            Next
        End SyncLock
        ' Raised outside the lock so a handler can call FetchData; raised on every tick while
        ' bytes remain queued, even when this poll read none.
        If RecvFlag And RecQueue.CQ_Length > 0 Then RaiseEvent OnDataArrival(NoBytes, RecQueue.CQ_Length)
    End Sub

    ''' <summary>
    ''' Hands over the queued bytes (all when MaxBytes is 0); returns 0 when none wait.
    ''' </summary>
    Public Function FetchData(ByRef RetArr() As Byte, ByVal MaxBytes As Integer) As Integer
        SyncLock RecLock
            Dim QLen As Integer = RecQueue.CQ_Length
            ' With 500 bytes queued, MaxBytes 200 takes 200, and MaxBytes 0 or 800 takes all 500.
            If MaxBytes > 0 And MaxBytes < QLen Then QLen = MaxBytes
            If QLen = 0 Then Return 0
            ' The queue keeps no datagram boundaries, so a limit can end inside a datagram; the
            ' rest waits for the next call.
            RetArr = RecQueue.CQ_Fetch(QLen, False)
            Return QLen
        End SyncLock
    End Function

    Public Sub StartReceive()
        RecvFlag = True
    End Sub

    Public Sub StopReceive()
        RecvFlag = False
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Closes the sockets and stops polling before the timer is disposed.
            DisConnect()
            sockTimer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
