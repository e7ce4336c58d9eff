Imports System.Threading

''' <summary>
''' Bridges a TCP and a UDP connection component to the rest of the program. Their data-arrival
''' events start background receive loops. These loops cut buffered bytes into messages and hand
''' each message to waiting forms, to the order-reply queue or to registered UMSRoute handlers.
''' </summary>
Public Class MsgBridge
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' The parameterless constructor runs first, so both connection components exist before
        ' this instance joins the designer container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit disposal releases the designer container, and the two connection fields
        ' are never added to it.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ConnMITAREN_TCP = New compTCP
        With Me.ConnMITAREN_TCP
            .SocketName = If(.SocketName.Equals("NoName"), "MsgBridge", "NoName")
        End With
        Me.ConnMITAREN_UDP = New compUDP

    End Sub
    ''' <summary>
    ''' TCP link: its OnDataArrival event starts MsgReceiveLoop, and DispatchMsg sends every request
    ''' through it.
    ''' </summary>
    Public WithEvents ConnMITAREN_TCP As compTCP

    ''' <summary>
    ''' UDP link: its arrivals feed UDP_MsgReceiveLoop, which routes only to BCastRouteRegister.
    ''' </summary>
    Public WithEvents ConnMITAREN_UDP As compUDP

    ''' <summary>
    ''' Set while a receive thread runs, so later arrival events start no second loop; the loop
    ''' clears it as it ends, and StartMsgBridge clears it too.
    ''' </summary>
    Public TCP_MsgRecBusyFlag As Boolean
    Public UDP_MsgRecBusyFlag As Boolean

    Public MsgRecThread, UDP_MsgRecThread As Thread

    ''' <summary>
    ''' Holds the reply waits (tMsgNode) that DispatchMsg adds and MsgReceiveLoop matches; every
    ''' access is made under SyncLock on this list.
    ''' </summary>
    Public MsgQueue As New ArrayList
    ''' <summary>
    ''' Holds UMSRoute handlers for TCP messages whose header type is 1600, selected by the second
    ''' header word.
    ''' </summary>
    Public UMSRouteRegister As New ArrayList
    ''' <summary>
    ''' Holds UMSRoute handlers for messages received over UDP.
    ''' </summary>
    Public BCastRouteRegister As New ArrayList

    ''' <summary>
    ''' Describes one outstanding request: the reply type to wait for, the form that gets the reply
    ''' in its Tag, and whether the wait ends after its first match.
    ''' </summary>
    Structure tMsgNode
        Dim MsgId As Integer
        Dim MsgReplyId As Integer
        Dim MsgFormObj As Windows.Forms.Form
        Dim AutoRemoveFlag As Boolean
    End Structure

    ''' <summary>
    ''' Scratch node reused by DispatchMsg; because tMsgNode is a structure, MsgQueue.Add stores a
    ''' copy of it.
    ''' </summary>
    Public MsgNode As tMsgNode
    ''' <summary>
    ''' Carries TCP bytes across fetches, so a message split over several reads is joined before it
    ''' is cut out.
    ''' </summary>
    Public PostFetchArr As New CirQueue(20000)
    Public UDP_PostFetchArr As New CirQueue(20000)
    ''' <summary>
    ''' When False, the next complete TCP message is read as a key packet instead of being routed.
    ''' </summary>
    Public FirstPacketFlag As Boolean = True

    Private MsgThrdCnt As Integer


    Private Sub ConnMITAREN_TCP_OnDataArrival(ByVal NoBytes As Integer, ByVal QLen As Integer) Handles ConnMITAREN_TCP.OnDataArrival
        ' A full 8-byte header must be queued, and the busy flag turns later events into no-ops
        ' while a loop is still draining.
        If QLen >= 8 And TCP_MsgRecBusyFlag = False Then
            TCP_MsgRecBusyFlag = True
            MsgRecThread = New Thread(AddressOf MsgReceiveLoop)
            Debug.Print("OnDataArrival: Time: " & Convert.ToInt64(Utility.GetTick()).ToString & " NoBytes: " & NoBytes.ToString)
            MsgRecThread.Start()
        End If
    End Sub
    Private Sub ConnMITAREN_UDP_OnDataArrival(ByVal NoBytes As Integer, ByVal QLen As Integer) Handles ConnMITAREN_UDP.OnDataArrival
        If QLen >= 8 And UDP_MsgRecBusyFlag = False Then
            UDP_MsgRecBusyFlag = True
            UDP_MsgRecThread = New Thread(AddressOf UDP_MsgReceiveLoop)
            UDP_MsgRecThread.Start()
        End If
    End Sub

    Public Function ConnectTCP(ByVal ConnIP As String, ByVal ConnPort As Integer) As Boolean
        ' Returns the TCP component's connect result unchanged.
        If ConnMITAREN_TCP.Connect(ConnIP, ConnPort) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ConnectUDP(ByVal ConnIP As String, ByVal ConnPort As Integer, ByVal ConnPort_S As Integer, ByVal ConnPort_T As Integer) As Boolean
        ' The two extra ports go straight to compUDP.Connect, which decides how they are used.
        If ConnMITAREN_UDP.Connect(ConnIP, ConnPort, ConnPort_S, ConnPort_T) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Replaces both components with fresh instances; because the fields are WithEvents, the
    ''' OnDataArrival handlers are wired to the new instances on assignment.
    ''' </summary>
    Public Function DisConnectAll()
        ConnMITAREN_TCP.DisConnect()
        ConnMITAREN_UDP.DisConnect()
        ConnMITAREN_TCP.Dispose()
        ConnMITAREN_UDP.Dispose()
        ConnMITAREN_TCP = New compTCP
        ConnMITAREN_UDP = New compUDP
    End Function

    Private Sub MsgReceiveLoop()
        Dim RcvArr() As Byte
        Dim MsgLen As Integer
        Dim RcvMsg(), CcArr() As Byte
        Dim RcvMsgType, ExistUMSType As Integer
        Dim TblInd As Integer
        Dim TmpMsgNode As tMsgNode
        Dim Route As Integer
        Dim RcvQty As Integer = 0
        Dim ContFlag As Boolean = False

        ' The loop keeps going while a fetch returns data or a full header is still buffered, so
        ' queued bytes are handled even when the socket is briefly empty.
        RcvQty = ConnMITAREN_TCP.FetchData(RcvArr, 0)
        Do While RcvQty > 0 Or PostFetchArr.CQ_Length >= 8
            If Not RcvQty = 0 Then
                PostFetchArr.CQ_Append(RcvArr, RcvArr.GetLength(0))
            End If

            Start.ALOStartTime = Now
            ' The header is read at the head of the queue; while fewer than 8 bytes wait it reads as
            ' type 0, and the length check below waits for more.
            CcArr = PostFetchArr.CQ_Fetch(Math.Min(8, PostFetchArr.CQ_Length), True)
            ' The type is the first four header bytes read big-endian. The listed types use
            ' RepPacketSize_New as their fixed length. Type 1600 uses it only when the second word
            ' is 1604, and all other types use RepPacketSize.
            RcvMsgType = GetNumber(CcArr, 0, 4)
            If RcvMsgType = 1501 Or RcvMsgType = 1502 Or RcvMsgType = 1503 Or RcvMsgType = 1504 Or RcvMsgType = 2501 Or RcvMsgType = 2502 Or RcvMsgType = 2503 Or RcvMsgType = 2530 Or RcvMsgType = 2531 Or RcvMsgType = 2532 Or RcvMsgType = 2560 Or RcvMsgType = 3501 Or RcvMsgType = 3502 Or RcvMsgType = 3506 Or RcvMsgType = 3507 Or RcvMsgType = 3509 Or RcvMsgType = 3510 Or RcvMsgType = 3520 Or RcvMsgType = 3551 Or RcvMsgType = 3552 Or RcvMsgType = 3554 Or RcvMsgType = 3555 Or RcvMsgType = 3558 Or RcvMsgType = 3561 Or RcvMsgType = 3571 Or RcvMsgType = 3581 Or RcvMsgType = 3582 Or RcvMsgType = 3583 Or RcvMsgType = 3584 Or RcvMsgType = 3585 Or RcvMsgType = 3597 Or RcvMsgType = 3598 Or RcvMsgType = 3599 Or RcvMsgType = 4501 Or RcvMsgType = 4502 Or RcvMsgType = 4503 Or _
                RcvMsgType = 5501 Or RcvMsgType = 5502 Or RcvMsgType = 5506 Or RcvMsgType = 5555 Or RcvMsgType = 5561 Or RcvMsgType = 5599 Then
                MsgLen = RepPacketSize_New
            ElseIf RcvMsgType = 1600 And GetNumber(CcArr, 4, 4) = 1604 Then
                MsgLen = RepPacketSize_New
            Else
                MsgLen = RepPacketSize
            End If

            ' Nothing is consumed until a whole fixed-size message is queued; otherwise the loop
            ' fetches more bytes and tests again.
            If PostFetchArr.CQ_Length >= MsgLen Then
                RcvMsg = PostFetchArr.CQ_Fetch(MsgLen, False)
                '' First get the key and reset message
                '' if not first packet

                '' 11/10/05
                Dim tLOB As Integer

                If FirstPacketFlag = False Then
                    ' In the key packet, a two-byte length at offset 8 counts the bytes after
                    ' offset 12 that come before the key byte. For example, a length of 5 puts the
                    ' key at offset 17. The key is that byte XORed with 1, and the loop then
                    ' exits.
                    tLOB = GetNumber(RcvMsg, 8, 2)

                    TheKey = GetNumberLE(RcvMsg, 12 + tLOB, 1)
                    TheKey = TheKey Xor 1
                    FirstPacketFlag = True
                    Exit Do
                Else

                    RcvMsgType = GetNumber(RcvMsg, 0, 4)
                    '' Interactive Data SMTP extension
                    If RcvMsgType = 1600 Then
                        If GetNumber(RcvMsg, 4, 4) = 1640 Then
                            SMTPRetQty = GetNumber(RcvMsg, 24, 4)
                        End If

                        ' Each registered route whose ExistsUMSType is positive for the subtype
                        ' gets the message, so one message can reach several routes.
                        For TblInd = 0 To UMSRouteRegister.Count - 1
                            Dim Route1 As UMSRoute = UMSRouteRegister(TblInd)
                            ExistUMSType = Route1.ExistsUMSType(GetNumber(RcvMsg, 4, 4))

                            If ExistUMSType > 0 Then
                                Route1.Add(GetNumber(RcvMsg, 4, 4), RcvMsg)
                            End If
                        Next
                    Else
                        SyncLock MsgQueue
                            ' Walks the list backwards, so RemoveAt does not shift entries that
                            ' are still to be visited.
                            For Route = MsgQueue.Count - 1 To 0 Step -1
                                TmpMsgNode = MsgQueue(Route)
                                ' A waiter with a form gets the message in its Tag, and the
                                ' message is also appended to SocketRcvArr. The scan goes on, so
                                ' every matching form waiter is served.
                                If TmpMsgNode.MsgFormObj Is Nothing = False Then
                                    If TmpMsgNode.MsgReplyId = RcvMsgType Then
                                        If TmpMsgNode.AutoRemoveFlag = True Then MsgQueue.RemoveAt(Route)
                                        TmpMsgNode.MsgFormObj.Tag = RcvMsg

                                        ReDim Preserve SocketRcvArr(SocketRcvArr.Length + RcvMsg.Length - 1)
                                        Array.Copy(RcvMsg, 0, SocketRcvArr, SocketRcvArr.Length - RcvMsg.Length, RcvMsg.Length)
                                    End If

                                Else
                                    ' A waiter without a form passes the reply to
                                    ' SpreadMon.OrdReplyArr, and the scan stops at this first
                                    ' match. ContFlag then allows one extra fetch if the next read
                                    ' comes back empty.
                                    If TmpMsgNode.MsgReplyId = RcvMsgType Then
                                        ContFlag = True

                                        If TmpMsgNode.AutoRemoveFlag = True Then MsgQueue.RemoveAt(Route)
                                        SpreadMon.OrdReplyArr.CQ_Append(RcvMsg, RcvMsg.GetLength(0))
                                        ' to empty the buffer before waiting for the ack
                                        Exit For
                                    End If
                                End If
                            Next
                        End SyncLock
                    End If
                End If
            End If
            RcvQty = ConnMITAREN_TCP.FetchData(RcvArr, 0)
            If RcvQty = 0 Then
                If ContFlag Then
                    ContFlag = False
                    RcvQty = ConnMITAREN_TCP.FetchData(RcvArr, 0)
                End If
            End If
        Loop

        ' Clearing the flag lets the next OnDataArrival start a new loop.
        TCP_MsgRecBusyFlag = False
    End Sub

    Private Sub UDP_MsgReceiveLoop()
        Dim RcvArr() As Byte
        Dim MsgLen As Integer
        Dim RcvMsg As Byte()
        Dim TmpHLBytes As Byte()
        Dim RcvMsgType As Integer
        Dim TblInd As Integer
        Dim Route As Integer
        Dim RcvQty As Integer = 0
        Dim FixedOutLenFlag As Boolean
        Dim FixedOutFlag As Boolean
        Dim HLRFlag As Integer
        Dim iHLFRemainLen As Integer

        RcvQty = ConnMITAREN_UDP.FetchData(RcvArr, 0)
        ' This loop runs while any byte at all is buffered, not only a full header.
        Do While RcvQty <> 0 Or UDP_PostFetchArr.CQ_Length > 0
            If RcvQty <> 0 Then
                UDP_PostFetchArr.CQ_Append(RcvArr, RcvArr.GetLength(0))
            End If

            RcvMsg = UDP_PostFetchArr.CQ_Fetch(Math.Min(4, UDP_PostFetchArr.CQ_Length), True)
            ' The length prefix is four little-endian bytes and does not count itself. For
            ' example, prefix bytes 10 00 00 00 mean 16 bytes of body, 20 bytes in all.
            MsgLen = GetNumberLE(RcvMsg, 0, 4)
            ' A message split over datagrams waits until all of it is queued.
            iHLFRemainLen = MsgLen + 4

            If UDP_PostFetchArr.CQ_Length >= iHLFRemainLen Then
                If FixedOutLenFlag Then
                    TmpHLBytes = UDP_PostFetchArr.CQ_Fetch(MsgLen, False)
                    ReDim RcvMsg(TmpHLBytes.Length + 3)
                    Array.Copy(Utility.GetInt2ByteArr(TmpHLBytes.Length), 0, RcvMsg, 0, 4)
                    Array.Copy(TmpHLBytes, 0, RcvMsg, 4, TmpHLBytes.Length)
                ElseIf FixedOutFlag Then
                    TmpHLBytes = UDP_PostFetchArr.CQ_Fetch(MsgLen + 8, False)
                    ReDim RcvMsg(TmpHLBytes.Length - 5)
                    Array.Copy(TmpHLBytes, 4, RcvMsg, 0, TmpHLBytes.Length - 4)
                Else
                    ' The whole message is fetched with its prefix, so the type sits at offset 4.
                    RcvMsg = UDP_PostFetchArr.CQ_Fetch(MsgLen + 4, False)
                End If
                ' The type is read little-endian, unlike the big-endian TCP header.
                RcvMsgType = GetNumberLE(RcvMsg, 4, 4)
                ' Every broadcast route that reports the type gets the same array.
                For TblInd = 0 To BCastRouteRegister.Count - 1
                    Dim Route1 As UMSRoute = BCastRouteRegister(TblInd)
                    Dim ExistUMSType As Integer = Route1.ExistsUMSType(RcvMsgType)

                    If ExistUMSType > 0 Then
                        Route1.Add(RcvMsgType, RcvMsg)
                    End If
                Next
            End If


            RcvQty = ConnMITAREN_UDP.FetchData(RcvArr, 0)
            FixedOutLenFlag = False
            FixedOutFlag = False
            HLRFlag = 0
        Loop
        UDP_MsgRecBusyFlag = False
    End Sub

    Public Function GetNumberLE(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, _
    ByVal NoBytes As Integer) As Integer
        Dim Res As Integer

        ' Returns 0 when the range passes the array end, so that result cannot be told apart from
        ' a real zero. For example, bytes 10 27 with NoBytes 2 give 0x2710, which is 10000.
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            Return 0
        End If
        Try
            Res = 0
            Dim i As Integer
            For i = ByteArrIndex To ByteArrIndex + NoBytes - 1
                Res = Res + ByteArr(i) * (2 ^ ((i - ByteArrIndex) * 8))
            Next
            GetNumberLE = Res

        Catch ex As Exception
            GetNumberLE = 0
        End Try
    End Function

    Public Function GetNumber(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, _
    ByVal NoBytes As Integer) As Integer
        Dim Res As Integer

        ' Big-endian counterpart: the last byte weighs least, so 00 00 05 DD gives 1501.
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            Return 0
        End If
        Try
            Res = 0
            Dim i As Integer
            Dim LastInd As Integer = ByteArrIndex + NoBytes - 1
            For i = ByteArrIndex To ByteArrIndex + NoBytes - 1
                Res = Res + ByteArr(LastInd - (i - ByteArrIndex)) * (2 ^ ((i - ByteArrIndex) * 8))
            Next
            GetNumber = Res

        Catch ex As Exception
            GetNumber = 0
        End Try
    End Function

    Public Function DispatchMsg(ByVal SendArr() As Byte, ByVal MsgId As Integer, _
    ByVal MsgReplyId As Integer, ByVal MsgFormObj As Windows.Forms.Form, Optional ByVal ARFlag As Boolean = True, Optional ByVal EncryptFlag As Boolean = True) As Integer

        ' A MsgId of 1 sends without registering any reply wait.
        If MsgId <> 1 Then

            ' Resetting the node keeps fields of an earlier node from carrying over.
            MsgNode = Nothing
            MsgNode.MsgId = MsgId
            MsgNode.MsgReplyId = MsgReplyId
            MsgNode.MsgFormObj = MsgFormObj
            MsgNode.AutoRemoveFlag = ARFlag
            SyncLock MsgQueue
                MsgQueue.Add(MsgNode)
            End SyncLock
        End If

        ' XORs only the first ReqPacketSize bytes with TheKey, in place, so the caller's array is
        ' changed and must hold at least that many bytes.
        If EncryptFlag Then
            Dim Cnt As Integer
            For Cnt = 0 To ReqPacketSize - 1
                SendArr(Cnt) = SendArr(Cnt) Xor TheKey
            Next
        End If

        ' Returns the TCP component's SendData result.
        Return ConnMITAREN_TCP.SendData(SendArr)

    End Function

    ''' <summary>
    ''' Removes every node whose MsgReplyId equals the argument, and reports whether any node was
    ''' removed.
    ''' </summary>
    Public Function RemoveMsgNode(ByVal MsgId As Integer) As Boolean
        Dim TblInd As Integer
        Dim TmpMsgNode As tMsgNode
        Dim RmvFlag As Boolean = False

        SyncLock MsgQueue
            For TblInd = MsgQueue.Count - 1 To 0 Step -1
                TmpMsgNode = MsgQueue(TblInd)
                If TmpMsgNode.MsgReplyId = MsgId Then
                    MsgQueue.RemoveAt(TblInd)
                    RmvFlag = True
                End If
            Next
        End SyncLock
        Return RmvFlag

    End Function

    ''' <summary>
    ''' Clearing both flags lets the first arrival after a start open a receive loop.
    ''' </summary>
    Public Sub StartMsgBridge()
        TCP_MsgRecBusyFlag = False
        UDP_MsgRecBusyFlag = False
        ConnMITAREN_TCP.StartReceive()
        ConnMITAREN_UDP.StartReceive()
    End Sub

    Public Sub StopMsgBridge()
        ConnMITAREN_TCP.StopReceive()
        ConnMITAREN_UDP.StopReceive()
        ' Only the TCP receive thread is aborted here.
        If MsgRecThread Is Nothing = False Then MsgRecThread.Abort()
    End Sub

End Class
