' Downloads pending order lists, the client list and client limits over MITAREN_MsgBridge, and
' writes them to pipe-delimited text files and to tables in dsCLRM. Each DL_ routine registers a
' UMSRoute, sends a request code, and polls the form's Tag for reply bytes while pumping the
' message loop. It then reads the final reply from SocketRcvArr and passes it to the matching save
' routine. The save routines walk fixed-size records, packed a set number per reply packet, and
' pick out fields by byte offset. DL_ClientList must run before DL_ClientLimit, because
' saveClientLimit only updates rows that saveClientList added to ClientLevelMargin.
Imports FarPoint.Win.Spread
Imports System.Text

Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

#Region "Local variable declaration"


#End Region

    ''' <summary>
    ''' Rebuilds the Orders_SL table and the pending-order file from a paged reply. Each record is
    ''' 121 bytes, three records share one packet of RepPacketSize_New bytes, and field offsets are
    ''' counted from 232 within that layout. Every record goes to the file, but only records whose
    ''' client code and type pass IsValidClientCode are added to the table.
    ''' </summary>
    Private Sub savePendSLOrd(ByRef ReplyArr() As Byte)

        Dim iRowInd As Integer, iRowCnt As Integer
        Dim iBlock As Integer, iBlockRowInd As Integer
        Dim iSeriesInd As Integer
        Dim iStart As Integer

        Dim dtPendSLOrd As DataTable

        Dim drHoldings As DataRow
        Dim StrBuffer As String

        dtPendSLOrd = dsCLRM.Tables("Orders_SL")

        iRowCnt = GetDLRows_New(ReplyArr, 230)

        ' The table is cleared first so it holds only this reply's rows, and it stays empty when
        ' the row count is zero.
        dtPendSLOrd.Clear()

        StrBuffer = ""

        For iRowInd = 1 To iRowCnt

            ' Maps a 1-based row number to its packet and its slot in that packet. For row 5:
            ' iBlock = Int(4/3) = 1, iBlockRowInd = 5 - 3 - 1 = 1, so iStart = RepPacketSize_New +
            ' 121.
            iBlock = Int((iRowInd - 1) / 3)
            iBlockRowInd = iRowInd - (iBlock * 3) - 1

            iStart = (iBlock * RepPacketSize_New) + (iBlockRowInd * 121)

            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 232, 4).ToString & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 236, 4).ToString & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 240, 4).ToString & "|"
            ' Prices are written to the file unscaled; only the table divides them by the series
            ' PriceDenom.
            StrBuffer = StrBuffer & GetNumberBoth(ReplyArr, iStart + 244, 4).ToString & "|"
            StrBuffer = StrBuffer & GetNumberBoth(ReplyArr, iStart + 248, 4).ToString & "|"
            StrBuffer = StrBuffer & Encoding.UTF8.GetString(ReplyArr, iStart + 287, 3).Trim & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 290, 4).ToString & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 261)) & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 260)) & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 319)) & "|"
            StrBuffer = StrBuffer & Encoding.UTF8.GetString(ReplyArr, iStart + 262, 25).Trim & "|"
            StrBuffer = StrBuffer & Encoding.UTF8.GetString(ReplyArr, iStart + 294, 25).Trim & "|"
            ' Only characters 12 to 19 of the formatted entry time go to the file, while the table
            ' keeps the whole string.
            StrBuffer = StrBuffer & Mid(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + 321, 8), False), 12, 8)

            StrBuffer = StrBuffer & vbCrLf

            ' The series index is looked up from the contract id so that both prices can be
            ' scaled. For example, a raw 10050 with a PriceDenom of 100 is stored as 100.5.
            iSeriesInd = FindSeriesArrIndex(GetNumber(ReplyArr, iStart + 232, 4))
            If IsValidClientCode(Encoding.UTF8.GetString(ReplyArr, iStart + 294, 25).Trim, Chr(ReplyArr(iStart + 319))) Then
                drHoldings = dtPendSLOrd.NewRow()
                drHoldings.Item("ContractId") = GetNumber(ReplyArr, iStart + 232, 4)
                drHoldings.Item("OrgOrdQty") = GetNumber(ReplyArr, iStart + 236, 4)
                drHoldings.Item("PendOrdQty") = GetNumber(ReplyArr, iStart + 240, 4)
                drHoldings.Item("OrdPrice") = GetNumberBoth(ReplyArr, iStart + 244, 4) / SeriesArr(iSeriesInd).PriceDenom
                drHoldings.Item("TriggerPrice") = GetNumberBoth(ReplyArr, iStart + 248, 4) / SeriesArr(iSeriesInd).PriceDenom
                ' The expiry time at offset 252 is stored only in the table, never in the file
                ' line.
                drHoldings.Item("TimeStamp_Exp") = GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + 252, 8), False)
                drHoldings.Item("BSFlag") = Chr(ReplyArr(iStart + 260))
                drHoldings.Item("OrdType") = Chr(ReplyArr(iStart + 261))
                drHoldings.Item("OrderId") = Encoding.UTF8.GetString(ReplyArr, iStart + 262, 25).Trim
                drHoldings.Item("OrdRetention") = Encoding.UTF8.GetString(ReplyArr, iStart + 287, 3).Trim
                drHoldings.Item("NoofDays") = GetNumber(ReplyArr, iStart + 290, 4)
                drHoldings.Item("ClientCd") = Encoding.UTF8.GetString(ReplyArr, iStart + 294, 25).Trim
                drHoldings.Item("ClientType") = Chr(ReplyArr(iStart + 319))
                drHoldings.Item("RRFlag") = Chr(ReplyArr(iStart + 320))
                drHoldings.Item("TimeStamp_Ent") = GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + 321, 8), False)
                dtPendSLOrd.Rows.Add(drHoldings)
            End If

        Next

        ' Overwrites the file (append False) with all lines at once, so a zero row count leaves an
        ' empty file.
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & PendStockLSFileName, StrBuffer, False)

    End Sub

    ''' <summary>
    ''' Requests pending institutional orders with code 1414 and waits for reply 1514. Unlike the
    ''' other downloads, it builds the request with GetSendArr, and its wait loop also ends by
    ''' itself once exactly 72 bytes have been gathered.
    ''' </summary>
    Private Sub DL_PendInstOrd()
        UMSRouteObj = New UMSRoute
        ' CurrReq holds the reply code this download waits for, matching the 1514 passed to
        ' DispatchMsg.
        CurrReq = 1514

        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        ' The route stays registered for the whole exchange and is removed at the end of the
        ' method on every path.
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        Label1.ForeColor = Color.Gold

        lblPendInstOrd.BackColor = Color.Yellow
        lblPendInstOrd.Refresh()

        Dim SendArr() As Byte
        SendArr = GetSendArr(1414)

        ' A Button in Tag serves as a non-array marker, and the wait loop treats Tag holding a
        ' byte array as newly arrived data. SocketRcvArr is emptied so that a zero length after
        ' the wait means no reply was stored.
        Tag = New Button
        SocketRcvArr = New Byte(-1) {}

        Dim RcvArr() As Byte
        Dim RetVal As Integer
        Dim CurrReplyArr() As Byte
        RetVal = MITAREN_MsgBridge.DispatchMsg(SendArr, 1414, 1514, Me, False, True)

        ' The send counts as successful only when DispatchMsg reports every byte of the request as
        ' sent; otherwise the label turns red and nothing is saved.
        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Pending Institutional Order Query Sent, Waiting for Reply !")

            ExitFlag = False

            Dim MsgStarted As Boolean = False
            While ExitFlag = False
                ' Each arrival is appended by growing CurrReplyArr with ReDim Preserve and copying
                ' into the tail. For example, chunks of 72 and 50 bytes give a 122-byte array with
                ' the second chunk starting at index 72.
                If Tag.GetType.IsArray = True Then
                    RcvArr = CType(Tag, Byte())
                    Tag = New Button

                    If MsgStarted = False Then
                        ReDim Preserve CurrReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve CurrReplyArr(CurrReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, CurrReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If

                    MsgStarted = True
                    ' Apart from this length check, only a change to ExitFlag made while DoEvents
                    ' runs ends the loop.
                    If CurrReplyArr.GetLength(0) = 72 Then ExitFlag = True
                End If
                ' DoEvents lets the form handle pending messages, so the labels keep repainting
                ' during the wait.
                Application.DoEvents()
            End While

            ' The bytes gathered from Tag are replaced by SocketRcvArr, and that array is what
            ' gets checked and saved.
            CurrReplyArr = SocketRcvArr

            MsgStarted = IIf(CurrReplyArr.Length = 0, False, True)

            MITAREN_MsgBridge.RemoveMsgNode(1514)
            If MsgStarted = True Then
                ' UpdateFBStatus shows the reply's status, and only a success saves the real
                ' reply. A non-success reply marks the label red and saves an empty array, which
                ' still rewrites the file.
                If UpdateFBStatus(lblReplyImage, lblReplyText, CurrReplyArr) = eFBStatus.eFBStatus_Success Then
                    If MsgStarted = True Then savePendInstOrd(CurrReplyArr)
                    lblPendInstOrd.BackColor = Color.GreenYellow
                    lblPendInstOrd.Text = TickSign
                    lblPendInstOrd.Refresh()
                Else
                    lblPendInstOrd.BackColor = Color.Red
                    lblPendInstOrd.Refresh()
                    CurrReplyArr = New Byte(-1) {}
                    savePendInstOrd(CurrReplyArr)
                End If
            Else
                ' Getting no reply at all counts as done: the tick is shown and an empty array is
                ' saved.
                lblPendInstOrd.BackColor = Color.GreenYellow
                lblPendInstOrd.Text = TickSign
                lblPendInstOrd.Refresh()
                CurrReplyArr = New Byte(-1) {}
                savePendInstOrd(CurrReplyArr)
            End If
        Else
            lblPendInstOrd.BackColor = Color.Red
            lblPendInstOrd.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        Label1.ForeColor = Color.WhiteSmoke

        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' Writes pending institutional orders to a pipe-delimited file. Records are 68 bytes, the
    ''' first starts at offset 72, and six fit in each packet of RepPacketSize bytes. The row count
    ''' comes from GetDLRows given 68.
    ''' </summary>
    Private Sub savePendInstOrd(ByRef ReplyArr() As Byte)
        Dim iRowInd As Integer, iRowCnt As Integer
        Dim StrBuffer As String
        Dim iStart As Integer
        StrBuffer = ""


        iRowCnt = GetDLRows(ReplyArr, 68)

        iStart = 72

        For iRowInd = 1 To iRowCnt


            ' Fields are written in a different order from their byte positions; for example, the
            ' four bytes at 42 come before the two-byte value at 20. Reordering these lines
            ' changes the file's columns.
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 0, 4).ToString & "|"

            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 4, 4).ToString & "|"

            StrBuffer = StrBuffer & GetNumberBoth(ReplyArr, iStart + 12, 4).ToString & "|"

            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 16, 4).ToString & "|"

            StrBuffer = StrBuffer & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, iStart + 42, 4)) & "|"

            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 20, 2).ToString & "|"

            StrBuffer = StrBuffer & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, iStart + 23, 1)) & "|"

            StrBuffer = StrBuffer & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, iStart + 25, 1)) & "|"

            StrBuffer = StrBuffer & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, iStart + 26, 16)) & "|"

            StrBuffer = StrBuffer & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, iStart + 46, 12)) & "|"

            ' The timestamp at offset 58 is written twice: characters 12 to 19 here, and
            ' characters 1 to 10 as the last column.
            StrBuffer = StrBuffer & Mid(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + 58, 8), False), 12, 8) & "|"

            StrBuffer = StrBuffer & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, iStart + 22, 1)) & "|"

            StrBuffer = StrBuffer & Mid(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + 58, 8), False), 1, 10)

            StrBuffer = StrBuffer & vbCrLf

            ' Moves to the next 68-byte record within the same packet.
            iStart = iStart + 68

            ' After every sixth record the cursor jumps to the first record of the next packet,
            ' skipping that packet's header. After row 6, iStart = RepPacketSize + 72. The
            ' division is exact because the row number is a multiple of 6.
            If (iRowInd Mod 6) = 0 Then
                iStart = ((iRowInd / 6) * RepPacketSize) + 70 + 2
            End If

        Next

        My.Computer.FileSystem.WriteAllText(PathStr & "\" & PendInstOrdFileName, StrBuffer, False)

    End Sub

    ''' <summary>
    ''' Requests pending orders (DC) with code 5001 and waits for reply 5501, using the request
    ''' format from GetSendArr_New, then saves the result through savePendOrdDC_New.
    ''' </summary>
    Private Sub DL_PendOrdDC_New()
        CurrReq = 5501

        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblPendOrdH_DC.ForeColor = Color.Gold

        lblPendOrd_DC.BackColor = Color.Gold
        lblPendOrd_DC.Refresh()

        Dim SendArr() As Byte
        SendArr = GetSendArr_New(5001)
        ' Writes the four-byte encoding of 0 at offset 70 of the request before it is sent.
        Array.Copy(GetInt2ByteArr(0), 0, SendArr, 70, 4)

        Tag = New Button
        SocketRcvArr = New Byte(-1) {}

        Dim RcvArr() As Byte
        Dim RetVal As Integer, CurrReplyArr() As Byte
        RetVal = MITAREN_MsgBridge.DispatchMsg(SendArr, 5001, 5501, Me, False, True)

        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Pending Order (DC) Query Sent, Waiting for Reply !")

            ExitFlag = False

            Dim MsgStarted As Boolean = False
            While ExitFlag = False
                If Tag.GetType.IsArray = True Then
                    RcvArr = CType(Tag, Byte())
                    Tag = New Button

                    If MsgStarted = False Then
                        ReDim Preserve CurrReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve CurrReplyArr(CurrReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, CurrReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If

                    MsgStarted = True
                    ' Each received chunk toggles the label between gold and yellow, so it changes
                    ' every time data arrives.
                    If lblPendOrd_DC.BackColor = Color.Gold Then
                        lblPendOrd_DC.BackColor = Color.Yellow
                        lblPendOrd_DC.Refresh()
                    Else
                        lblPendOrd_DC.BackColor = Color.Gold
                        lblPendOrd_DC.Refresh()
                    End If

                End If
                Application.DoEvents()
            End While

            CurrReplyArr = SocketRcvArr

            MsgStarted = IIf(CurrReplyArr.Length = 0, False, True)

            MITAREN_MsgBridge.RemoveMsgNode(5501)
            If MsgStarted = True Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, CurrReplyArr) = eFBStatus.eFBStatus_Success Then
                    If MsgStarted = True Then savePendOrdDC_New(CurrReplyArr)
                    lblPendOrd_DC.BackColor = Color.GreenYellow
                    lblPendOrd_DC.Text = TickSign

                    lblPendOrd_DC.Refresh()
                Else
                    ' On a non-success status, a value of 1 in the four bytes at offset 59 is
                    ' still shown as a completed download, and any other value shows red. In both
                    ' cases an empty array is saved.
                    If GetNumber(CurrReplyArr, 59, 4) = 1 Then
                        lblPendOrd_DC.BackColor = Color.GreenYellow
                        lblPendOrd_DC.Text = TickSign
                    Else
                        lblPendOrd_DC.BackColor = Color.Red
                    End If
                    lblPendOrd_DC.Refresh()
                    CurrReplyArr = New Byte(-1) {}
                    savePendOrdDC_New(CurrReplyArr)
                End If

            Else
                lblPendOrd_DC.BackColor = Color.GreenYellow
                lblPendOrd_DC.Text = TickSign
                lblPendOrd_DC.Refresh()
                CurrReplyArr = New Byte(-1) {}
                savePendOrdDC_New(CurrReplyArr)
            End If

        Else
            lblPendOrd_DC.BackColor = Color.Red
            lblPendOrd_DC.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        lblPendOrdH_DC.ForeColor = Color.WhiteSmoke

        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' Writes pending orders to a file only, with no table. The paging matches savePendSLOrd (three
    ''' 121-byte records per packet, fields from 232), but the field offsets differ. The last field
    ''' at 349 ends on the record's 121st byte.
    ''' </summary>
    Private Sub savePendOrdDC_New(ByRef ReplyArr() As Byte)

        Dim iRowInd As Integer, iRowCnt As Integer
        Dim iBlock As Integer, iBlockRowInd As Integer
        Dim iStart As Integer

        Dim StrBuffer As String

        iRowCnt = GetDLRows_New(ReplyArr, 230)

        StrBuffer = ""

        For iRowInd = 1 To iRowCnt

            iBlock = Int((iRowInd - 1) / 3)
            iBlockRowInd = iRowInd - (iBlock * 3) - 1

            iStart = (iBlock * RepPacketSize_New) + (iBlockRowInd * 121)

            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 232, 4).ToString & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 236, 4).ToString & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 240, 4).ToString & "|"
            ' This field is read with BitConverter.ToInt32, which uses the machine's byte order,
            ' instead of GetNumber like the fields around it.
            StrBuffer = StrBuffer & BitConverter.ToInt32(ReplyArr, iStart + 244).ToString & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 286, 4).ToString & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 256)) & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 257)) & "|"
            StrBuffer = StrBuffer & Encoding.UTF8.GetString(ReplyArr, iStart + 258, 25).Trim & "|"
            StrBuffer = StrBuffer & Encoding.UTF8.GetString(ReplyArr, iStart + 283, 3).Trim & "|"
            StrBuffer = StrBuffer & Encoding.UTF8.GetString(ReplyArr, iStart + 290, 25).Trim & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 315)) & "|"
            StrBuffer = StrBuffer & Chr(ReplyArr(iStart + 316)) & "|"
            ' Only characters 12 to 19 of the formatted time at offset 317 are written.
            StrBuffer = StrBuffer & Mid(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + 317, 8), False), 12, 8) & "|"
            StrBuffer = StrBuffer & GetNumber(ReplyArr, iStart + 349, 4).ToString

            StrBuffer = StrBuffer & vbCrLf

        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & PendOrdDCFileName, StrBuffer, False)
    End Sub

    ''' <summary>
    ''' Requests the client list with code 3081 and waits for reply 3581, then loads the result into
    ''' ClientLevelMargin through saveClientList. The send, wait and status handling match
    ''' DL_PendOrdDC_New.
    ''' </summary>
    Private Sub DL_ClientList()

        CurrReq = 3581

        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblClientListH.ForeColor = Color.Gold

        lblClientList.BackColor = Color.Gold
        lblClientList.Refresh()

        Dim SendArr() As Byte
        SendArr = GetSendArr_New(3081)
        Dim RecPos() As Byte = GetInt2ByteArr(0)

        Tag = New Button
        SocketRcvArr = New Byte(-1) {}

        Dim RcvArr() As Byte
        Dim RetVal As Integer, CurrReplyArr() As Byte
        RetVal = MITAREN_MsgBridge.DispatchMsg(SendArr, 3081, 3581, Me, False, True)

        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Client List Query Sent, Waiting for Reply !")

            ExitFlag = False

            Dim MsgStarted As Boolean = False
            While ExitFlag = False
                If Tag.GetType.IsArray = True Then
                    RcvArr = CType(Tag, Byte())
                    Tag = New Button

                    If MsgStarted = False Then
                        ReDim Preserve CurrReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve CurrReplyArr(CurrReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, CurrReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If

                    MsgStarted = True
                    If lblClientList.BackColor = Color.Gold Then
                        lblClientList.BackColor = Color.Yellow
                        lblClientList.Refresh()
                    Else
                        lblClientList.BackColor = Color.Gold
                        lblClientList.Refresh()
                    End If
                End If
                Application.DoEvents()
            End While

            CurrReplyArr = SocketRcvArr

            MsgStarted = IIf(CurrReplyArr.Length = 0, False, True)

            MITAREN_MsgBridge.RemoveMsgNode(3581)
            If MsgStarted = True Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, CurrReplyArr) = eFBStatus.eFBStatus_Success Then
                    If MsgStarted = True Then saveClientList(CurrReplyArr)
                    lblClientList.BackColor = Color.GreenYellow
                    lblClientList.Text = TickSign
                    lblClientList.Refresh()
                Else
                    ' A non-success reply whose four bytes at offset 59 hold 1 is still shown as
                    ' done, and the table is then cleared by saving an empty array.
                    If GetNumber(CurrReplyArr, 59, 4) = 1 Then
                        lblClientList.BackColor = Color.GreenYellow
                        lblClientList.Text = TickSign
                    Else
                        lblClientList.BackColor = Color.Red
                    End If
                    lblClientList.Refresh()
                    CurrReplyArr = New Byte(-1) {}
                    saveClientList(CurrReplyArr)
                End If

            Else
                lblClientList.BackColor = Color.GreenYellow
                lblClientList.Text = TickSign
                lblClientList.Refresh()
                CurrReplyArr = New Byte(-1) {}
                saveClientList(CurrReplyArr)
            End If

        Else
            lblClientList.BackColor = Color.Red
            lblClientList.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        lblClientListH.ForeColor = Color.WhiteSmoke

        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)

    End Sub

    ''' <summary>
    ''' Refills ClientLevelMargin with client code, type and status. Records are 27 bytes, 17 per
    ''' packet; for row 18, iBlock = 1 and iBlockRowInd = 0, so iStart = RepPacketSize_New. Always
    ''' returns True.
    ''' </summary>
    Private Function saveClientList(ByRef ReplyArr() As Byte) As Boolean
        Dim drClientLevelMargin As DataRow
        Dim iRowInd As Integer, iRowCnt As Integer
        Dim iBlock As Integer, iBlockRowInd As Integer
        Dim iStart As Integer

        Dim dtClientLevelMargin As DataTable
        dtClientLevelMargin = dsCLRM.Tables("ClientLevelMargin")
        ' The table is cleared first, so an empty or failed reply leaves it empty, and a later
        ' limit download then finds no rows to update.
        dtClientLevelMargin.Clear()

        iRowCnt = GetDLRows_New(ReplyArr, 230)

        For iRowInd = 1 To iRowCnt

            iBlock = Int((iRowInd - 1) / 17)
            iBlockRowInd = iRowInd - (iBlock * 17) - 1

            iStart = (iBlock * RepPacketSize_New) + (iBlockRowInd * 27)

            drClientLevelMargin = dtClientLevelMargin.NewRow()
            drClientLevelMargin.Item("ClientCode") = Encoding.UTF8.GetString(ReplyArr, iStart + 232, 25).Trim
            drClientLevelMargin.Item("ClientType") = Chr(ReplyArr(iStart + 257))
            drClientLevelMargin.Item("Status") = Chr(ReplyArr(iStart + 258))
            dtClientLevelMargin.Rows.Add(drClientLevelMargin)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Requests client limits with code 3082 and waits for reply 3582. The reply only adds figures
    ''' to rows already in ClientLevelMargin, so DL_ClientList has to have run first.
    ''' </summary>
    Private Sub DL_ClientLimit()

        CurrReq = 3582

        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblClientLimitH.ForeColor = Color.Gold

        lblClientLimit.BackColor = Color.Gold
        lblClientLimit.Refresh()

        Dim SendArr() As Byte
        SendArr = GetSendArr_New(3082)
        Dim RecPos() As Byte = GetInt2ByteArr(0)

        Tag = New Button
        SocketRcvArr = New Byte(-1) {}

        Dim RcvArr() As Byte
        Dim RetVal As Integer, CurrReplyArr() As Byte
        RetVal = MITAREN_MsgBridge.DispatchMsg(SendArr, 3082, 3582, Me, False, True)

        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Client Limit Query Sent, Waiting for Reply !")

            ExitFlag = False

            Dim MsgStarted As Boolean = False
            While ExitFlag = False
                If Tag.GetType.IsArray = True Then
                    RcvArr = CType(Tag, Byte())
                    Tag = New Button

                    If MsgStarted = False Then
                        ReDim Preserve CurrReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve CurrReplyArr(CurrReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, CurrReplyArr, CurrReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If

                    MsgStarted = True
                    If lblClientLimit.BackColor = Color.Gold Then
                        lblClientLimit.BackColor = Color.Yellow
                        lblClientLimit.Refresh()
                    Else
                        lblClientLimit.BackColor = Color.Gold
                        lblClientLimit.Refresh()
                    End If
                End If
                Application.DoEvents()
            End While

            CurrReplyArr = SocketRcvArr

            MsgStarted = IIf(CurrReplyArr.Length = 0, False, True)

            MITAREN_MsgBridge.RemoveMsgNode(3582)
            If MsgStarted = True Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, CurrReplyArr) = eFBStatus.eFBStatus_Success Then
                    If MsgStarted = True Then saveClientLimit(CurrReplyArr)
                    lblClientLimit.BackColor = Color.GreenYellow
                    lblClientLimit.Text = TickSign
                    lblClientLimit.Refresh()
                Else
                    If GetNumber(CurrReplyArr, 59, 4) = 1 Then
                        lblClientLimit.BackColor = Color.GreenYellow
                        lblClientLimit.Text = TickSign
                    Else
                        lblClientLimit.BackColor = Color.Red
                    End If
                    lblClientLimit.Refresh()
                    CurrReplyArr = New Byte(-1) {}
                    saveClientLimit(CurrReplyArr)
                End If
            Else
                lblClientLimit.BackColor = Color.GreenYellow
                lblClientLimit.Text = TickSign
                lblClientLimit.Refresh()
                CurrReplyArr = New Byte(-1) {}
                saveClientLimit(CurrReplyArr)
            End If

        Else
            lblClientLimit.BackColor = Color.Red
            lblClientLimit.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        lblClientLimitH.ForeColor = Color.WhiteSmoke

        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' Merges limit figures into existing ClientLevelMargin rows without clearing the table.
    ''' Records are 58 bytes, eight per packet; row 9 gives iBlock = 1 and iBlockRowInd = 0. Always
    ''' returns True.
    ''' </summary>
    Private Function saveClientLimit(ByRef ReplyArr() As Byte) As Boolean
        Dim iRowInd As Integer, iRowCnt As Integer
        Dim iBlock As Integer, iBlockRowInd As Integer
        Dim iStart As Integer

        Dim drClientLevelMargin As DataRow
        Dim dtClientLevelMargin As DataTable
        Dim sCC As String, sCT As String

        dtClientLevelMargin = dsCLRM.Tables("ClientLevelMargin")

        iRowCnt = GetDLRows_New(ReplyArr, 230)

        For iRowInd = 1 To iRowCnt

            iBlock = Int((iRowInd - 1) / 8)
            iBlockRowInd = iRowInd - (iBlock * 8) - 1

            iStart = (iBlock * RepPacketSize_New) + (iBlockRowInd * 58)

            sCC = Encoding.UTF8.GetString(ReplyArr, iStart + 232, 25).Trim
            sCT = Chr(ReplyArr(iStart + 257))

            ' Searches the rows linearly for one with the same client code and type. A record with
            ' no match is skipped, and only the first match is updated.
            For Each drClientLevelMargin In dtClientLevelMargin.Rows
                If (drClientLevelMargin.Item("ClientCode") = sCC) And (drClientLevelMargin.Item("ClientType") = sCT) Then
                    ' Amounts arrive as whole hundredths, so a raw 12345 becomes 123.45.
                    ' Converting to Decimal first keeps the division exact.
                    drClientLevelMargin.Item("CollateralAmt") = Convert.ToDecimal(GetNumberLongBoth(ReplyArr, iStart + 258, 8)) / 100
                    drClientLevelMargin.Item("CollateralMult") = Convert.ToDecimal(GetNumberLongBoth(ReplyArr, iStart + 266, 8)) / 100
                    drClientLevelMargin.Item("TradingLimit") = Convert.ToDecimal(GetNumberLongBoth(ReplyArr, iStart + 274, 8)) / 100
                    ' The two percentages use the four-byte reader with the same divide-by-100
                    ' scale.
                    drClientLevelMargin.Item("AdHocMarginPerc_Ord") = Convert.ToDecimal(GetNumber(ReplyArr, iStart + 282, 4)) / 100
                    drClientLevelMargin.Item("AdHocMarginPerc_Trd") = Convert.ToDecimal(GetNumber(ReplyArr, iStart + 286, 4)) / 100
                    Exit For
                End If
            Next
        Next

        Return True
    End Function

End Class
