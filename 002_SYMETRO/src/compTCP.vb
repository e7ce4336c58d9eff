Imports System.Net.Sockets
Imports System.Text.Encoding
Imports System.Convert

''' <summary>
''' Manages TCP connection and data transfer.
''' </summary>
Public Class compTCP
    Inherits System.ComponentModel.Component
    ''' <summary>
    ''' Holds the last error that occurred with the network socket.
    ''' </summary>
    Public LastSockErr As SocketException
    ''' <summary>
    ''' Incoming bytes from each timer poll are appended here in arrival order.
    ''' </summary>
    Private WithEvents RecQueue As New CirQueue(5000)
    Private tcpSock As Socket
    Private WithEvents sockTimer As System.Timers.Timer

    Public Sub New()
        ' create default tcp streaming socket
        tcpSock = New Socket(AddressFamily.InterNetwork, _
                            SocketType.Stream, _
                            ProtocolType.Tcp)

        ' configure and bind
        tcpSock.ExclusiveAddressUse = False
        tcpSock.Blocking = True  ' Danger = can hang app
        ' On a blocking socket, Receive waits at most 500 ms before throwing a SocketException.
        tcpSock.ReceiveTimeout = 500
        ' Allows binding to an address that is still held by an earlier connection.
        tcpSock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        sockTimer = New System.Timers.Timer()
        ' Polling stays off until Connect succeeds.
        sockTimer.Stop()
        sockTimer.Interval = 50

    End Sub

    ''' <summary>
    ''' Connects to a specified address and port.
    ''' </summary>
    ''' <param name="ConnIP">Remote IP address.</param>
    ''' <param name="ConnPort">Remote port number.</param>
    ''' <returns>Boolean value indicating connection status.</returns>
    Public Function Connect(ByVal ConnIP As String, ByVal ConnPort As Integer) As Boolean
        Try
            ' already connected, disconnect
            If tcpSock.Connected Then DisConnect()

            ' try creating new connection
            tcpSock.Connect(ConnIP, ConnPort)
            Connect = True
            ' The timer starts only after a successful connect.
            sockTimer.Start()
        Catch errSock As SocketException
            ' A failure is reported only through the False return and LastSockErr, and other
            ' exception types still propagate.
            LastSockErr = errSock   ' preserve exception
            Connect = False
        End Try
    End Function

    ''' <summary>
    ''' Disconnects the socket and stops receive timer.
    ''' </summary>
    ''' <returns>Boolean value indicating disconnected status.</returns>
    Public Function DisConnect() As Boolean
        ' stop processing incoming data
        sockTimer.Stop()
        Try
            tcpSock.Shutdown(SocketShutdown.Both)
            ' Passing True keeps the socket reusable, so Connect can be called again on this instance.
            tcpSock.Disconnect(True)
        Catch errSock As SocketException
            LastSockErr = errSock   ' preserve exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns number of data bytes available.
    ''' </summary>
    Public ReadOnly Property BytesAvaliable() As Integer
        Get
            ' -1 means the check failed, and 0 means nothing is pending.
            BytesAvaliable = -1

            ' peek to see if pending .Recieve data
            Try
                BytesAvaliable = tcpSock.Available
            Catch errSock As SocketException
                LastSockErr = errSock   ' preserve exception
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Indicates if socket connection is active.
    ''' </summary>
    Public ReadOnly Property ConnStatus() As Boolean
        Get
            Return tcpSock.Connected
        End Get
    End Property

    ''' <summary>
    ''' Sends data on connected socket.
    ''' </summary>
    ''' <param name="SendArr">Array of Byte values representing data to send.</param>
    ''' <returns>Number of bytes sent.</returns>
    Public Function SendData(ByVal SendArr() As Byte) As Integer
        ' halt processing incoming data
        sockTimer.Stop()

        ' try sending data
        Try
            SendData = tcpSock.Send(SendArr)
        Catch errSock As SocketException
            SendData = 0
            LastSockErr = errSock   ' preserve exception
        End Try

        ' restart processing incoming data
        sockTimer.Start()
    End Function

    ''' <summary>
    ''' Receives data frames from open socket.
    ''' </summary>
    ''' <param name="RetArr">Array of Byte values representing received data.</param>
    ''' <returns>Integer value indicating number of bytes received.</returns>
    Public Function ReceiveData(ByRef RetArr() As Byte) As Integer
        ' The buffer holds at least 1001 bytes, more when more wait, so one poll reads them all.
        Dim bByteArray(Math.Max(BytesAvaliable, 1000)) As Byte

        ' halt processing incoming data
        sockTimer.Stop()

        ReceiveData = 0
        Try
            ' A -1 from the check is treated as no data, so this returns 0 rather than -1.
            If BytesAvaliable > 0 Then ' data is waiting

                ' data available, pull received data
                Dim nRecAmt As Integer
                nRecAmt = tcpSock.Receive(bByteArray)

                ' save data to return array
                ReDim RetArr(nRecAmt - 1)
                Array.Copy(bByteArray, 0, RetArr, 0, nRecAmt)

                ' save received amount
                ReceiveData = nRecAmt
            End If
        Catch errSock As SocketException
            ReceiveData = -1
            LastSockErr = errSock   ' preserve exception
        End Try

        ' restart processing incoming data
        sockTimer.Start()
    End Function

    Private Sub sockTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim nRead As Integer
        Dim bRead() As Byte = Nothing
        nRead = ReceiveData(bRead)
        ' Zero and negative results are dropped, so poll errors never reach the queue.
        If nRead > 0 Then
            RecQueue.CQ_Append(bRead, nRead)
        End If
    End Sub

    Private Sub RecQueue_Err_CQ_Full() Handles RecQueue.Err_CQ_Full
    End Sub

    Public SocketName As String = "NoName"
    Private RecvFlag As Boolean = True
    Private RecLock As New Object

    ''' <summary>
    ''' Raised from the poll timer's thread while received bytes wait: NoBytes is what this poll
    ''' read, QLen what the queue holds.
    ''' </summary>
    Public Event OnDataArrival(ByVal NoBytes As Integer, ByVal QLen As Integer)

    ''' <summary>
    ''' The timer runs on pool threads: one poll at a time, then the event, raised on every tick
    ''' while bytes wait so that a busy reader is called again.
    ''' </summary>
    Private Sub sockTimer_Elapsed(ByVal sender As Object, ByVal e As EventArgs) Handles sockTimer.Elapsed
        Dim QLen As Integer
        SyncLock RecLock
            QLen = RecQueue.CQ_Length
            sockTimer_Tick(sender, e)
            QLen = RecQueue.CQ_Length - QLen
        End SyncLock
        If RecvFlag And RecQueue.CQ_Length > 0 Then RaiseEvent OnDataArrival(QLen, RecQueue.CQ_Length)
    End Sub

    ''' <summary>
    ''' Hands over the queued bytes (all when MaxBytes is 0) in an array of their exact size;
    ''' returns 0 and leaves RetArr as it was when none wait.
    ''' </summary>
    Public Function FetchData(ByRef RetArr() As Byte, ByVal MaxBytes As Integer) As Integer
        SyncLock RecLock
            Dim QLen As Integer = RecQueue.CQ_Length
            If MaxBytes > 0 And MaxBytes < QLen Then QLen = MaxBytes
            If QLen = 0 Then Return 0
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
            sockTimer.Stop()
            sockTimer.Dispose()
            tcpSock.Close()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
