' Downloads returned instructed orders, returned orders (an older layout, a newer layout and a DC
' variant) and pending stop-loss orders through a message bridge, and writes each result to a
' pipe-separated text file under PathStr. Each DL_ method registers a UMSRoute and turns its
' status label yellow. It then builds a request with GetSendArr or GetSendArr_New and sends it
' with MITAREN_MsgBridge.DispatchMsg, passing the form as the target. It then loops on
' Application.DoEvents until a byte array appears in Me.Tag or ExitFlag is set. The reply is then
' read from the shared SocketRcvArr, its status is checked with UpdateFBStatus, and a save method
' turns its fixed-offset records into lines. UMSRouteObj, CurrReq, SocketRcvArr, ExitFlag and
' Me.Tag are form-level state shared by every download, so downloads must run one after another.
Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    'Download Returned Instructed Order
    Private Sub DL_RetInstOrd()
        ' Sends request 1419 and waits for reply 1519. A success reply is written by
        ' saveRetInstOrd. An empty reply still gets a tick and an emptied file. A send failure
        ' leaves the existing file untouched.
        Dim ReplyArr() As Byte

        ' A fresh route is registered on the bridge for this download only and is removed at the
        ' end; CurrReq is set to the reply code that DispatchMsg is told to expect.
        UMSRouteObj = New UMSRoute()
        CurrReq = 1519
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)

        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        Label7.ForeColor = Color.Gold
        lblRetInstOrd.BackColor = Color.Yellow
        lblRetInstOrd.Refresh()

        Dim SendBuffer As Byte() = GetSendArr(1419)


        ' Me.Tag holds a non-array placeholder so the wait loop can tell when a byte array has
        ' been placed there. SocketRcvArr is cleared so a reply left from an earlier download is
        ' not read as this one.
        Dim returnBtn As Object = New Button()
        Me.Tag = returnBtn
        SocketRcvArr = {}
        Dim retValue As Integer
        ' The count returned by DispatchMsg is compared with the buffer length; anything short of
        ' the full length is handled as a transmission error.
        retValue = MITAREN_MsgBridge.DispatchMsg(SendBuffer, 1419, 1519, Me, False, True)
        If retValue = SendBuffer.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Returned Inst. Order Query Sent, Waiting for Reply !")
            Dim tmpArr() As Byte
            ExitFlag = False
            Dim startCopy As Boolean
            startCopy = False
            While Not ExitFlag
                ' Each time Tag holds a byte array, that array is one reply chunk. Tag is then
                ' reset to a Button so the same chunk is not appended twice.
                If CType(Me.Tag, Object).GetType().IsArray Then
                    tmpArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If startCopy = False Then
                        ' The first chunk sizes ReplyArr to itself. Later chunks grow ReplyArr and
                        ' are copied to its end; for example, 40 bytes and then 32 bytes gives 72
                        ' bytes, with the second chunk at offset 40.
                        ReDim Preserve ReplyArr(tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, 0, tmpArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, ReplyArr.GetLength(0) - tmpArr.GetLength(0), tmpArr.GetLength(0))
                    End If
                    startCopy = True
                    ' The loop ends here only when the collected total is exactly 72 bytes;
                    ' otherwise it keeps waiting until ExitFlag is set elsewhere.
                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                End If
                ' Pumps window messages so the form keeps repainting and the code that fills
                ' Me.Tag and SocketRcvArr can run while this method loops.
                Application.DoEvents()
            End While
            ' The bytes that are decoded come from SocketRcvArr; the chunks collected above are
            ' dropped here and only served to end the wait.
            ReplyArr = SocketRcvArr
            Dim retStat As Boolean
            retStat = IIf(ReplyArr.Length = 0, False, True)
            ' The message node for reply 1519 is removed before the reply is read, on every path
            ' that got past the send.
            MITAREN_MsgBridge.RemoveMsgNode(1519)
            If retStat Then
                ' UpdateFBStatus both shows the reply status and returns it; only
                ' eFBStatus_Success leads to decoding records.
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If retStat Then
                        saveRetInstOrd(ReplyArr)

                    End If
                    lblRetInstOrd.BackColor = Color.GreenYellow
                    lblRetInstOrd.Text = TickSign
                    lblRetInstOrd.Refresh()
                Else
                    ' A non-success status marks the label red and overwrites the output file with
                    ' empty text.
                    lblRetInstOrd.BackColor = Color.Red
                    lblRetInstOrd.Refresh()
                    ReplyArr = {}
                    saveRetInstOrd(ReplyArr)
                End If
            Else
                ' An empty reply is shown as a tick, not an error, and still clears the output
                ' file.
                lblRetInstOrd.BackColor = Color.GreenYellow
                lblRetInstOrd.Text = TickSign
                lblRetInstOrd.Refresh()
                ReplyArr = {}
                saveRetInstOrd(ReplyArr)
            End If
        Else
            ' When the request did not go out in full, no file is written and the previous file
            ' stays.
            lblRetInstOrd.BackColor = Color.Red
            lblRetInstOrd.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label7.ForeColor = Color.WhiteSmoke
        ' The route added at the start is unregistered on every path, including send failure.
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Decodes the older reply layout. Records start after a 72-byte header and take 72 bytes each
    ''' (68 plus 4). Six records fill one RepPacketSize block, and each block's records again start
    ''' 72 bytes in. Each record becomes one pipe-separated line, and the whole text overwrites
    ''' RetInstOrdFileName.
    ''' </summary>
    Private Sub saveRetInstOrd(ByRef ReplyArr() As Byte)
        Dim dbRows As Integer
        Dim i As Integer
        Dim iSeq As Integer
        Dim dt As New DataColumn
        ' GetDLRows is given 68 and returns how many records to read; if it gives zero, the loop
        ' is skipped and the file is written empty.
        dbRows = GetDLRows(ReplyArr, 68)
        iSeq = 72
        Dim responseBuf As String = ""
        For i = 1 To dbRows
            Dim length As Integer = 0
            Dim pos As Integer = 0
            ' Offsets are relative to iSeq. Bytes 8 to 11 are not read, and line order differs
            ' from byte order: the 3-byte field at +45 is written before the 2-byte field at +24.
            responseBuf += GetNumber(ReplyArr, iSeq + 0, 4).ToString() & "|" 'LocalOrderID
            responseBuf += GetNumber(ReplyArr, iSeq + 4, 4).ToString() & "|" 'GroupID
            responseBuf += GetNumberBoth(ReplyArr, iSeq + 12, 4).ToString() & "|" 'ProdID
            responseBuf += GetNumber(ReplyArr, iSeq + 16, 4).ToString() & "|" 'CalcQty
            responseBuf += GetNumber(ReplyArr, iSeq + 20, 4).ToString() & "|" 'SLPrice
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 45, 3)) & "|" 'LongParty
            responseBuf += GetNumber(ReplyArr, iSeq + 24, 2).ToString() & "|" 'UnderlyingCode
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 26, 16)) & "|" 'UnderlyingExch
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 42, 1)) & "|" 'UnderlyingExch2
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 43, 1)) & "|" 'UnderlyingCCY
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 48, 12)) & "|" 'ColletralISIN
            ' GetTimeStr converts the 8 bytes at +60, and Mid keeps the 8 characters starting at
            ' position 12; this last field has no trailing pipe.
            responseBuf += Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 60, 8), False), 12, 8) 'Time Modified
            responseBuf += vbNewLine 'GT End


            ' Steps to the next record, 72 bytes on.
            iSeq = iSeq + 68 + 4
            ' After every sixth record, jumps to the next packet's first record: i=6 gives iSeq =
            ' RepPacketSize + 72, and i=12 gives 2 * RepPacketSize + 72. The i / 6 division is
            ' exact because i is a multiple of 6.
            If i Mod 6 = 0 Then
                iSeq = i / 6 * RepPacketSize + 72
            End If
        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & RetInstOrdFileName, responseBuf, False)

    End Sub
    'Dwonload Returned Order (DC)
    Private Sub DL_RetOrd_DC_New()
        ' Same flow as DL_RetInstOrd, but with request 5002, reply 5502 and a GetSendArr_New
        ' request. It differs by blinking its label on each chunk and by ticking some non-success
        ' replies.
        Dim ReplyArr() As Byte

        UMSRouteObj = New UMSRoute()
        CurrReq = 5502
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)

        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblRetOrdH_DC.ForeColor = Color.Gold
        lblRetOrd_DC.BackColor = Color.Yellow
        lblRetOrd_DC.Refresh()

        ' GetSendArr_New builds the newer-layout request, which pairs with the GetDLRows_New based
        ' decoding in saveRetOrd_DC_New.
        Dim SendBuffer As Byte() = GetSendArr_New(5002)


        Dim returnBtn As Object = New Button()
        Me.Tag = returnBtn
        SocketRcvArr = {}
        Dim retValue As Integer
        retValue = MITAREN_MsgBridge.DispatchMsg(SendBuffer, 5002, 5502, Me, False, True)
        If retValue = SendBuffer.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Returned Order (DC) Query Sent, Waiting for Reply !")
            Dim tmpArr() As Byte
            ExitFlag = False
            Dim startCopy As Boolean
            startCopy = False
            While Not ExitFlag
                If CType(Me.Tag, Object).GetType().IsArray Then
                    tmpArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If startCopy = False Then
                        ReDim Preserve ReplyArr(tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, 0, tmpArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, ReplyArr.GetLength(0) - tmpArr.GetLength(0), tmpArr.GetLength(0))
                    End If
                    startCopy = True
                    ' Switches the label between gold and yellow on each received chunk, as a sign
                    ' that data is still arriving.
                    If lblRetOrd_DC.BackColor = Color.Gold Then
                        lblRetOrd_DC.BackColor = Color.Yellow
                        lblRetOrd_DC.Refresh()
                    Else
                        lblRetOrd_DC.BackColor = Color.Gold
                        lblRetOrd_DC.Refresh()
                    End If

                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                End If
                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            Dim retStat As Boolean
            retStat = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(5502)
            If retStat Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If retStat Then
                        saveRetOrd_DC_New(ReplyArr)
                    End If
                    lblRetOrd_DC.BackColor = Color.GreenYellow
                    lblRetOrd_DC.Text = TickSign
                    lblRetOrd_DC.Refresh()
                Else
                    ' A non-success reply whose 4-byte value at offset 59 reads as 1 is still
                    ' shown as a green tick; in both cases the output file is emptied.
                    If (GetNumber(ReplyArr, 59, 4) = 1) Then
                        lblRetOrd_DC.BackColor = Color.GreenYellow
                        lblRetOrd_DC.Text = TickSign
                    Else
                        lblRetOrd_DC.BackColor = Color.Red
                    End If
                    lblRetOrd_DC.Refresh()
                    ReplyArr = {}
                    saveRetOrd_DC_New(ReplyArr)
                End If
            Else
                lblRetOrd_DC.BackColor = Color.GreenYellow
                lblRetOrd_DC.Text = TickSign
                lblRetOrd_DC.Refresh()
                ReplyArr = {}
                saveRetOrd_DC_New(ReplyArr)
            End If
        Else
            lblRetOrd_DC.BackColor = Color.Red
            lblRetOrd_DC.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        lblRetOrdH_DC.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Decodes the newer layout: three 121-byte records per RepPacketSize_New block, with every
    ''' field offset adding 232 to the record base. Each record becomes one pipe-separated line
    ''' written to RetOrdFileDCName.
    ''' </summary>
    Private Sub saveRetOrd_DC_New(ByRef ReplyArr() As Byte)
        Dim dbRows As Integer
        Dim i As Integer
        Dim iSeq As Integer
        ' GetDLRows_New is given 230 and returns the record count; zero leaves the file empty.
        dbRows = GetDLRows_New(ReplyArr, 230)
        iSeq = 72

        Dim responseBuf As String = ""
        For i = 1 To dbRows
            ' realOrder is the packet index (Int floors the division), and i - realOrder*3 - 1 is
            ' the slot within that packet. For example, i=1 gives iSeq 0, i=3 gives 242, i=4 gives
            ' RepPacketSize_New, and i=5 gives RepPacketSize_New + 121.
            Dim realOrder As Integer = Int((i - 1) / 3)
            iSeq = realOrder * RepPacketSize_New + (i - realOrder * 3 - 1) * 121
            Dim length As Integer = 0
            Dim pos As Integer = 0
            responseBuf += GetNumber(ReplyArr, iSeq + 232, 4).ToString() & "|" 'Order ID
            responseBuf += GetNumber(ReplyArr, iSeq + 236, 4).ToString() & "|" 'Group ID
            responseBuf += GetNumber(ReplyArr, iSeq + 240, 4).ToString() & "|" 'Calc Qty(Int2)
            ' Deal Price is read with BitConverter.ToInt32 in the machine's byte order, not with
            ' GetNumber like the fields around it.
            responseBuf += BitConverter.ToInt32(ReplyArr, iSeq + 244).ToString() & "|" 'Deal Price(Int4)
            responseBuf += GetNumber(ReplyArr, iSeq + 325, 4).ToString() & "|" 'Fund ID
            responseBuf += System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 283, 3).Trim() & "|" 'Long Party
            responseBuf += GetNumber(ReplyArr, iSeq + 286, 4).ToString() & "|" 'Deal Date (of the order)
            ' Single-byte fields are written as one character each using Chr.
            responseBuf += Chr(ReplyArr(iSeq + 315)) & "|" 'Book Type (of the order)
            responseBuf += Chr(ReplyArr(iSeq + 256)) & "|" 'Order (New ADD)
            responseBuf += Chr(ReplyArr(iSeq + 257)) & "|" ' (New Modify)
            responseBuf += System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 258, 25).Trim() & "|" 'Local Order No
            responseBuf += System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 290, 25).Trim() & "|" 'CLR Order No
            responseBuf += Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 317, 8), False), 12, 8) & "|" 'Last Modify Time
            ' Last field, with no trailing pipe; this layout writes a user field at +349 that
            ' saveRetOrd_New does not.
            responseBuf += GetNumber(ReplyArr, iSeq + 349, 4).ToString() 'Last Modify User
            responseBuf += vbNewLine 'GT End
        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & RetOrdFileDCName, responseBuf, False)

    End Sub
    'Download Returned Order
    Private Sub DL_RetOrd_New()
        ' Sends request 3002 and waits for reply 3502, with the same blinking and offset-59
        ' handling as the DC download. Its output goes to RetOrdFileName, the same file saveRetOrd
        ' writes, so whichever of DL_RetOrd_New and DL_RetOrd finishes last decides that file's
        ' contents.
        Dim ReplyArr() As Byte

        UMSRouteObj = New UMSRoute()
        CurrReq = 3502
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)

        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        Label8.ForeColor = Color.Gold
        lblRetOrd.BackColor = Color.Yellow
        lblRetOrd.Refresh()

        Dim SendBuffer As Byte() = GetSendArr_New(3002)


        Dim returnBtn As Object = New Button()
        Me.Tag = returnBtn
        SocketRcvArr = {}
        Dim retValue As Integer
        retValue = MITAREN_MsgBridge.DispatchMsg(SendBuffer, 3002, 3502, Me, False, True)
        If retValue = SendBuffer.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Returned Order Query Sent, Waiting for Reply !")
            Dim tmpArr() As Byte
            ExitFlag = False
            Dim startCopy As Boolean
            startCopy = False
            While Not ExitFlag
                If CType(Me.Tag, Object).GetType().IsArray Then
                    tmpArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If startCopy = False Then
                        ReDim Preserve ReplyArr(tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, 0, tmpArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, ReplyArr.GetLength(0) - tmpArr.GetLength(0), tmpArr.GetLength(0))
                    End If
                    startCopy = True
                    ' Blinks lblRetOrd once per received chunk.
                    If lblRetOrd.BackColor = Color.Gold Then
                        lblRetOrd.BackColor = Color.Yellow
                        lblRetOrd.Refresh()
                    Else
                        lblRetOrd.BackColor = Color.Gold
                        lblRetOrd.Refresh()
                    End If

                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                End If

                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            Dim retStat As Boolean
            retStat = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3502)
            If retStat Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If retStat Then
                        saveRetOrd_New(ReplyArr)

                    End If
                    lblRetOrd.BackColor = Color.GreenYellow
                    lblRetOrd.Text = TickSign
                    lblRetOrd.Refresh()
                Else
                    ' As in the DC download, a value of 1 at offset 59 turns a non-success reply
                    ' into a tick, and the file is still emptied.
                    If (GetNumber(ReplyArr, 59, 4) = 1) Then
                        lblRetOrd.BackColor = Color.GreenYellow
                        lblRetOrd.Text = TickSign
                    Else
                        lblRetOrd.BackColor = Color.Red
                    End If
                    lblRetOrd.Refresh()
                    ReplyArr = {}
                    saveRetOrd_New(ReplyArr)
                End If
            Else
                lblRetOrd.BackColor = Color.GreenYellow
                lblRetOrd.Text = TickSign
                lblRetOrd.Refresh()
                ReplyArr = {}
                saveRetOrd_New(ReplyArr)
            End If
        Else
            lblRetOrd.BackColor = Color.Red
            lblRetOrd.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label8.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Uses four 117-byte records per RepPacketSize_New block, with the same field offsets as
    ''' saveRetOrd_DC_New. Unlike it, Deal Price is read with GetNumberBoth and no user field is
    ''' written.
    ''' </summary>
    Private Sub saveRetOrd_New(ByRef ReplyArr() As Byte)
        Dim dbRows As Integer
        Dim i As Integer
        Dim iSeq As Integer
        dbRows = GetDLRows_New(ReplyArr, 230)
        iSeq = 72

        Dim responseBuf As String = ""
        For i = 1 To dbRows
            ' Slot arithmetic for four per packet: i=4 gives 3 * 117 = 351, i=5 gives
            ' RepPacketSize_New, and i=6 gives RepPacketSize_New + 117.
            Dim realOrder As Integer = Int((i - 1) / 4)
            iSeq = realOrder * RepPacketSize_New + (i - realOrder * 4 - 1) * 117
            Dim length As Integer = 0
            Dim pos As Integer = 0
            responseBuf += GetNumber(ReplyArr, iSeq + 232, 4).ToString() & "|" 'Order ID
            responseBuf += GetNumber(ReplyArr, iSeq + 236, 4).ToString() & "|" 'Group ID
            responseBuf += GetNumber(ReplyArr, iSeq + 240, 4).ToString() & "|" 'Calc Qty(Int2)
            responseBuf += GetNumberBoth(ReplyArr, iSeq + 244, 4).ToString() & "|" 'Deal Price(Int4)
            responseBuf += GetNumber(ReplyArr, iSeq + 325, 4).ToString() & "|" 'Fund ID
            responseBuf += System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 283, 3).Trim() & "|" 'Long Party
            responseBuf += GetNumber(ReplyArr, iSeq + 286, 4).ToString() & "|" 'Deal Date (of the order)
            responseBuf += Chr(ReplyArr(iSeq + 315)) & "|" 'Book Type (of the order)
            responseBuf += Chr(ReplyArr(iSeq + 256)) & "|" 'Order (New ADD)
            responseBuf += Chr(ReplyArr(iSeq + 257)) & "|" ' (New Modify)
            responseBuf += System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 258, 25).Trim() & "|" 'Local Order No
            responseBuf += System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 290, 25).Trim() & "|" 'CLR Order No
            responseBuf += Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 317, 8), False), 12, 8) 'Last Modify Time
            responseBuf += vbNewLine 'GT End
        Next
        ' Overwrites RetOrdFileName; this is the same file that saveRetOrd writes.
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & RetOrdFileName, responseBuf, False)

    End Sub
    ''' <summary>
    ''' Older-layout returned-order download: request 1402 from GetSendArr, reply 1502, decoded by
    ''' saveRetOrd. It lights lblRetOrd1 rather than lblRetOrd and, unlike DL_RetOrd_New, shows
    ''' every non-success reply in red.
    ''' </summary>
    Private Sub DL_RetOrd()
        Dim ReplyArr() As Byte

        UMSRouteObj = New UMSRoute()
        CurrReq = 1502
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)

        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        Label8.ForeColor = Color.Gold
        lblRetOrd1.BackColor = Color.Yellow
        lblRetOrd1.Refresh()

        Dim SendBuffer As Byte() = GetSendArr(1402)


        Dim returnBtn As Object = New Button()
        Me.Tag = returnBtn
        SocketRcvArr = {}
        Dim retValue As Integer
        retValue = MITAREN_MsgBridge.DispatchMsg(SendBuffer, 1402, 1502, Me, False, True)
        If retValue = SendBuffer.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Returned Order Query Sent, Waiting for Reply !")
            Dim tmpArr() As Byte
            ExitFlag = False
            Dim startCopy As Boolean
            startCopy = False
            While Not ExitFlag
                If CType(Me.Tag, Object).GetType().IsArray Then
                    tmpArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If startCopy = False Then
                        ReDim Preserve ReplyArr(tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, 0, tmpArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, ReplyArr.GetLength(0) - tmpArr.GetLength(0), tmpArr.GetLength(0))
                    End If
                    startCopy = True
                    ' The wait ends here only on an exact 72-byte total.
                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                End If
                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            Dim retStat As Boolean
            retStat = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(1502)
            If retStat Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If retStat Then
                        saveRetOrd(ReplyArr)

                    End If
                    lblRetOrd1.BackColor = Color.GreenYellow
                    lblRetOrd1.Text = TickSign
                    lblRetOrd1.Refresh()
                Else
                    lblRetOrd1.BackColor = Color.Red
                    lblRetOrd1.Refresh()
                    ReplyArr = {}
                    saveRetOrd(ReplyArr)
                End If
            Else
                lblRetOrd1.BackColor = Color.GreenYellow
                lblRetOrd1.Text = TickSign
                lblRetOrd1.Refresh()
                ReplyArr = {}
                saveRetOrd(ReplyArr)
            End If
        Else
            lblRetOrd1.BackColor = Color.Red
            lblRetOrd1.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label8.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Older layout like saveRetInstOrd, but each record steps 68 bytes (65 plus 3), while packets
    ''' still begin every six records at RepPacketSize + 72. For example, records 1 to 6 start at
    ''' 72, 140, 208, 276, 344 and 412, and record 7 at RepPacketSize + 72.
    ''' </summary>
    Private Sub saveRetOrd(ByRef ReplyArr() As Byte)
        Dim dbRows As Integer
        Dim i As Integer
        Dim iSeq As Integer

        dbRows = GetDLRows(ReplyArr, 68)
        iSeq = 72

        Dim responseBuf As String = ""
        For i = 1 To dbRows
            Dim length As Integer = 0
            Dim pos As Integer = 0
            responseBuf += GetNumber(ReplyArr, iSeq + 0, 4).ToString() & "|" 'Order ID
            responseBuf += GetNumber(ReplyArr, iSeq + 4, 4).ToString() & "|" 'Group ID
            responseBuf += GetNumber(ReplyArr, iSeq + 8, 4).ToString() & "|" 'Calc Qty(Int2)
            responseBuf += GetNumberBoth(ReplyArr, iSeq + 12, 4).ToString() & "|" 'Deal Price(Int4)
            responseBuf += GetNumber(ReplyArr, iSeq + 16, 4).ToString() & "|" 'Fund ID
            ' Line order differs from byte order: Long Party is read at +41, but the 2-byte field
            ' at +20 and the single bytes at +22 to +24 come after it.
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 41, 4)) & "|" 'Long Party
            responseBuf += GetNumber(ReplyArr, iSeq + 20, 2).ToString() & "|" 'Deal Date (of the order)
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 22, 1)) & "|" 'Book Type (of the order)
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 23, 1)) & "|" 'Order (New ADD)
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 24, 1)) & "|" ' (New Modify)
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 25, 16)) & "|" 'Local Order No
            responseBuf += GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 45, 12)) & "|" 'CLR Order No
            ' Mid keeps the 8 characters from position 12 of the converted 8-byte time.
            responseBuf += Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, iSeq + 57, 8), False), 12, 8) 'Last Modify Time
            responseBuf += vbNewLine 'GT End
            iSeq = iSeq + 65 + 3
            If i Mod 6 = 0 Then
                iSeq = i / 6 * RepPacketSize + 72
            End If
        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & RetOrdFileName, responseBuf, False)

    End Sub
    'Download Pending Stop-Loss Order
    Private Sub DL_PendSLOrd()
        ' Sends request 3009 with four extra bytes set in it, waits for reply 3509, and hands the
        ' result to savePendSLOrd.
        Dim ReplyArr() As Byte
        UMSRouteObj = New UMSRoute()
        CurrReq = 3509
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)

        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        Label2.ForeColor = Color.Gold
        lblPendSLOrd.BackColor = Color.Yellow
        lblPendSLOrd.Refresh()

        Dim SendBuffer As Byte() = GetSendArr_New(3009)
        ' The 4 bytes from GetInt2ByteArr(0) overwrite request bytes 70 to 73; the buffer from
        ' GetSendArr_New must be at least 74 bytes long, or Array.Copy throws.
        Dim SendBuffer_Add As Byte() = GetInt2ByteArr(0)

        Array.Copy(SendBuffer_Add, 0, SendBuffer, 70, 4)

        Dim returnBtn As Object = New Button()
        Me.Tag = returnBtn
        SocketRcvArr = {}
        Dim retValue As Integer
        retValue = MITAREN_MsgBridge.DispatchMsg(SendBuffer, 3009, 3509, Me, False, True)
        If retValue = SendBuffer.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Pending StopLoss Order Query Sent, Waiting for Reply !")
            Dim tmpArr() As Byte
            ExitFlag = False
            Dim startCopy As Boolean
            startCopy = False
            ' This loop never sets ExitFlag itself, so it ends only when ExitFlag is set outside
            ' this method. Chunks still collect in ReplyArr but are replaced by SocketRcvArr
            ' afterwards.
            While Not ExitFlag
                If CType(Me.Tag, Object).GetType().IsArray Then
                    tmpArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If startCopy = False Then
                        ReDim Preserve ReplyArr(tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, 0, tmpArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + tmpArr.GetLength(0) - 1)
                        Array.Copy(tmpArr, 0, ReplyArr, ReplyArr.GetLength(0) - tmpArr.GetLength(0), tmpArr.GetLength(0))
                    End If
                    startCopy = True
                End If
                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            Dim retStat As Boolean
            retStat = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3509)
            If retStat Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If retStat Then
                        savePendSLOrd(ReplyArr)
                    End If
                    lblPendSLOrd.BackColor = Color.GreenYellow
                    lblPendSLOrd.Text = TickSign
                    lblPendSLOrd.Refresh()
                Else
                    ' A value of 1 at offset 59 turns a non-success reply into a tick; either way
                    ' savePendSLOrd gets an empty array.
                    If (GetNumber(ReplyArr, 59, 4) = 1) Then
                        lblPendSLOrd.BackColor = Color.GreenYellow
                        lblPendSLOrd.Text = TickSign
                    Else
                        lblPendSLOrd.BackColor = Color.Red
                    End If
                    lblPendSLOrd.Refresh()
                    ReplyArr = {}
                    savePendSLOrd(ReplyArr)
                End If
            Else
                ' An empty reply counts as success and passes an empty array to savePendSLOrd.
                lblPendSLOrd.BackColor = Color.GreenYellow
                lblPendSLOrd.Text = TickSign
                lblPendSLOrd.Refresh()
                ReplyArr = {}
                savePendSLOrd(ReplyArr)
            End If
        Else
            lblPendSLOrd.BackColor = Color.Red
            lblPendSLOrd.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label2.ForeColor = Color.WhiteSmoke
        ' The route is unregistered here on every path.
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

End Class
