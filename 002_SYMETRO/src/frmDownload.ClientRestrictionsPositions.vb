' Downloads four data sets over the message bridge and loads them into tables of the dsCLRM
' dataset: client trading restrictions, applicable contract margins, client-wise open positions
' and pending orders. Each DL_ method registers a UMSRoute and dispatches a fixed request code. It
' then loops on DoEvents until ExitFlag is set elsewhere, blinking its status label whenever a
' reply chunk appears in Me.Tag. The reply is then taken from SocketRcvArr, checked with
' Utility.UpdateFBStatus and passed to a matching save method, which decodes fixed-size records
' found 232 bytes into each packet. All methods share CurrReq, UMSRouteObj, ExitFlag, SocketRcvArr
' and Me.Tag, so downloads must run one after another.
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Environment
Imports System.Text
Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requests client trading restrictions with code 3083, waits for reply 3583 and refreshes the
    ''' TradingRestriction table; lblCTR blinks gold and yellow while waiting, turns GreenYellow
    ''' with a tick when done or empty, and turns red on failure.
    ''' </summary>
    Private Sub DL_ClientTradingRestrictions()
        ' CurrReq holds the reply code this download waits for, the same value later passed to
        ' DispatchMsg and RemoveMsgNode.
        CurrReq = 3583
        ' A new route for the common master UDP type is added to the bridge's register so the
        ' reply can be routed back; it is removed again as the last step of the method.
        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblCTRH.ForeColor = Color.Gold
        lblCTR.BackColor = Color.Gold
        lblCTR.Refresh()

        Dim SendArr() As Byte = Utility.GetSendArr_New(3083)
        ' TempArr only needs some initial value here; inside the loop it is replaced by each reply
        ' chunk taken from Me.Tag.
        Dim TempArr() As Byte = Utility.GetInt2ByteArr(0)
        ' Me.Tag serves as the reply mailbox: any non-array object means nothing new has arrived,
        ' and a Byte() placed there from outside is the next chunk.
        Me.Tag = New Button 'will set by caller
        ' SocketRcvArr is emptied before sending so bytes left from an earlier download cannot be
        ' mistaken for this reply; after the loop it is the array that gets parsed.
        SocketRcvArr = [Array].CreateInstance(GetType(Byte), 0)
        ' DispatchMsg returns the number of bytes sent, and only a count equal to the full request
        ' length counts as a successful send.
        Dim SendLen As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 3083, 3583, Me, False, True) 'UMSRoute will track the message starting from send
        Dim ReplyArr() As Byte
        If SendLen = SendArr.Length Then 'send success
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Client Trading Restrictions Query Sent, Waiting for Reply !")
            ' Nothing inside the loop sets ExitFlag, so the loop ends only when code running
            ' during DoEvents sets it.
            ExitFlag = False
            Dim HasData As Boolean = False
            While ExitFlag = False
                ' Each chunk is appended to ReplyArr, Tag is reset to a placeholder so the same
                ' chunk is not read twice, and the label toggles between gold and yellow to show
                ' activity.
                If Me.Tag.GetType.IsArray Then
                    TempArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button 'reset reply holder
                    If HasData Then
                        'concatenate in reply array
                        ReDim Preserve ReplyArr(0 To (ReplyArr.GetLength(0) + TempArr.GetLength(0) - 1))
                        ' Example: ReplyArr holds 100 bytes and a 40-byte chunk arrives; ReDim
                        ' grows it to 140 and the chunk is copied starting at index 140 - 40 =
                        ' 100.
                        Array.Copy(TempArr, 0, ReplyArr, (ReplyArr.GetLength(0) - TempArr.GetLength(0)), TempArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(0 To TempArr.GetLength(0) - 1)
                        Array.Copy(TempArr, 0, ReplyArr, 0, TempArr.GetLength(0))
                    End If
                    HasData = True
                    If lblCTR.BackColor = Color.Gold Then
                        lblCTR.BackColor = Color.Yellow
                        lblCTR.Refresh()
                    Else
                        lblCTR.BackColor = Color.Gold
                        lblCTR.Refresh()
                    End If
                End If
                ' DoEvents pumps the UI message queue so the label repaints and the handlers that
                ' fill Me.Tag or set ExitFlag get to run; without it the loop would never see a
                ' change.
                Application.DoEvents()
            End While
            ' The bytes used from here on come from SocketRcvArr, not from the chunks gathered in
            ' the loop.
            ReplyArr = SocketRcvArr
            ' An empty SocketRcvArr selects the no-data branch below, which still counts as a
            ' finished download.
            HasData = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3583)
            If HasData Then 'remove must be done after use
                ' UpdateFBStatus reads the status carried in the reply and shows it; only a
                ' success result leads to parsing the records.
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If HasData Then
                        'message would only have socket header if transmission error, while reject will have 60 bytes header
                        saveClientTradingRestrictions(ReplyArr)
                    End If
                    lblCTR.BackColor = Color.GreenYellow
                    lblCTR.Text = TickSign
                    lblCTR.Refresh()
                Else 'mitaren return msg cant be saved
                    ' On a non-success status, the four-byte number at offset 59 decides: 1 still
                    ' marks the download as done with a tick, while any other value turns the
                    ' label red. In both cases the table is emptied by saving an empty reply.
                    If Utility.GetNumber(ReplyArr, 59, 4) = 1 Then
                        lblCTR.BackColor = Color.GreenYellow
                        lblCTR.Text = TickSign
                    Else
                        lblCTR.BackColor = Color.Red
                    End If
                    lblCTR.Refresh()
                    ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                    saveClientTradingRestrictions(ReplyArr)
                End If
            Else 'db0 - no data
                lblCTR.BackColor = Color.GreenYellow
                lblCTR.Text = TickSign
                lblCTR.Refresh()
                ' The save method clears its table before reading any rows, so passing an empty
                ' array leaves TradingRestriction empty instead of keeping stale rows.
                ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                saveClientTradingRestrictions(ReplyArr)
            End If
        Else
            ' A short or failed send skips the save call, so the existing TradingRestriction rows
            ' stay as they were.
            lblCTR.BackColor = Color.Red
            lblCTR.Refresh()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        ' The header label is restored and the route unregistered whatever the outcome of the send
        ' or reply.
        lblCTRH.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Rebuilds TradingRestriction from a reply. GetDLRows_New supplies the record count, and
    ''' records are packed eleven per packet of RepPacketSize_New bytes, each 42 bytes long and
    ''' starting 232 bytes into its packet. Always returns True.
    ''' </summary>
    Private Function saveClientTradingRestrictions(ByRef ReplyArr() As Byte) As Boolean
        Dim i, NoOfRows, ItemNo, PacketNo, block_start_offset As Integer
        Dim tblClientTradingRestrictions As DataTable
        Dim drIncomingRcvItem As DataRow

        tblClientTradingRestrictions = dsCLRM.Tables("TradingRestriction")
        tblClientTradingRestrictions.Clear()
        NoOfRows = Utility.GetDLRows_New(ReplyArr, 230)

        For i = 1 To NoOfRows
            ' Int truncates the floating division, giving the packet index. Example: i = 13 gives
            ' ItemNo = Int(12/11) = 1, PacketNo = 12 - 11 = 1, offset = RepPacketSize_New + 42; i
            ' = 1 gives offset 0.
            ItemNo = Int((i - 1) / 11)
            PacketNo = ((i - 1) - (ItemNo * 11))
            block_start_offset = (ItemNo * RepPacketSize_New) + (PacketNo * 42)

            drIncomingRcvItem = tblClientTradingRestrictions.NewRow
            ' Record layout: 25-byte UTF-8 client code (trimmed), 1-byte client type read as a
            ' character, then four-byte ContractId, SOQ, SOV and MaxOpenPos, ending at byte 273
            ' for a total of 42 bytes.
            drIncomingRcvItem("ClientCode") = Encoding.UTF8.GetString(ReplyArr, block_start_offset + 232, 25).Trim
            drIncomingRcvItem("ClientType") = Chr(ReplyArr(block_start_offset + 257))
            drIncomingRcvItem("ContractId") = Utility.GetNumber(ReplyArr, block_start_offset + 258, 4)
            drIncomingRcvItem("SOQ") = Utility.GetNumber(ReplyArr, block_start_offset + 262, 4)
            drIncomingRcvItem("SOV") = Utility.GetNumber(ReplyArr, block_start_offset + 266, 4)
            drIncomingRcvItem("MaxOpenPos") = Utility.GetNumber(ReplyArr, block_start_offset + 270, 4)

            tblClientTradingRestrictions.Rows.Add(drIncomingRcvItem)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same request, wait and status flow as the trading restrictions download, using codes
    ''' 3084/3584 and lblAppMargin; the reply is saved into the ContractIM table.
    ''' </summary>
    Private Sub DL_ApplicableMargin()
        CurrReq = 3584
        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        ' The Finally block below removes the route from the register even if sending, parsing or
        ' a label update throws.
        Try

        lblAppMarginH.ForeColor = Color.Gold
        lblAppMargin.BackColor = Color.Gold
        lblAppMargin.Refresh()
        Dim SendArr() As Byte = Utility.GetSendArr_New(3084)
        Dim TempArr() As Byte = Utility.GetInt2ByteArr(0)
        Me.Tag = New Button 'will set by caller
        SocketRcvArr = [Array].CreateInstance(GetType(Byte), 0)
        Dim SendLen As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 3084, 3584, Me, False, True) 'UMSRoute will track the message starting from send
        Dim ReplyArr() As Byte
        If SendLen = SendArr.Length Then 'send success
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Applicable Margin Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim HasData As Boolean = False
            While ExitFlag = False
                If Me.Tag.GetType.IsArray Then
                    TempArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button 'reset reply holder
                    If HasData Then
                        'concatenate in reply array
                        ReDim Preserve ReplyArr(0 To (ReplyArr.GetLength(0) + TempArr.GetLength(0) - 1))
                        Array.Copy(TempArr, 0, ReplyArr, (ReplyArr.GetLength(0) - TempArr.GetLength(0)), TempArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(0 To TempArr.GetLength(0) - 1)
                        Array.Copy(TempArr, 0, ReplyArr, 0, TempArr.GetLength(0))
                    End If
                    HasData = True
                    If lblAppMargin.BackColor = Color.Gold Then
                        lblAppMargin.BackColor = Color.Yellow
                        lblAppMargin.Refresh()
                    Else
                        lblAppMargin.BackColor = Color.Gold
                        lblAppMargin.Refresh()
                    End If
                End If
                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            HasData = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3584)
            If HasData Then 'remove must be done after use
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If HasData Then
                        'message would only have socket header if transmission error, while reject will have 60 bytes header
                        saveApplicableMargin(ReplyArr)
                    End If
                    lblAppMargin.BackColor = Color.GreenYellow
                    lblAppMargin.Text = TickSign
                    lblAppMargin.Refresh()
                Else 'mitaren return msg cant be saved
                    ' Uses the same offset-59 check as the other downloads: a value of 1 means
                    ' done with a tick, anything else means red, and the table is emptied either
                    ' way.
                    If Utility.GetNumber(ReplyArr, 59, 4) = 1 Then
                        lblAppMargin.BackColor = Color.GreenYellow
                        lblAppMargin.Text = TickSign
                    Else
                        lblAppMargin.BackColor = Color.Red
                    End If
                    lblAppMargin.Refresh()
                    ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                    saveApplicableMargin(ReplyArr)
                End If
            Else 'db0 - no data
                lblAppMargin.BackColor = Color.GreenYellow
                lblAppMargin.Text = TickSign
                lblAppMargin.Refresh()
                ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                saveApplicableMargin(ReplyArr)
            End If
        Else
            lblAppMargin.BackColor = Color.Red
            lblAppMargin.Refresh()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        lblAppMarginH.ForeColor = Color.WhiteSmoke
        Finally
        ' Runs on every exit path, so a failed download never leaves its route registered.
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds ContractIM from a reply. Records are packed eleven per packet, each 41 bytes long
    ''' and starting 232 bytes into its packet; GetDLRows_New supplies the count. Always returns
    ''' True.
    ''' </summary>
    Private Function saveApplicableMargin(ByRef ReplyArr() As Byte) As Boolean
        Dim i, NoOfRows, ItemNo, PacketNo, block_start_offset As Integer
        Dim tblApplicableMargin As DataTable
        Dim drIncomingRcvItem As DataRow

        tblApplicableMargin = dsCLRM.Tables("ContractIM")
        tblApplicableMargin.Clear()
        NoOfRows = Utility.GetDLRows_New(ReplyArr, 230)

        For i = 1 To NoOfRows
            ItemNo = Int((i - 1) / 11)
            PacketNo = ((i - 1) - (ItemNo * 11))
            ' Example: i = 12 gives ItemNo = Int(11/11) = 1, PacketNo = 0, so the record starts at
            ' offset RepPacketSize_New, the first record of the second packet.
            block_start_offset = (ItemNo * RepPacketSize_New) + (PacketNo * 41)

            drIncomingRcvItem = tblApplicableMargin.NewRow
            drIncomingRcvItem("ContractId") = Utility.GetNumber(ReplyArr, block_start_offset + 232, 4)
            ' Percentages arrive as whole hundredths: a raw value of 1250 is stored as 12.50.
            ' Convert.ToDecimal keeps the division exact.
            drIncomingRcvItem("IMPerc") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 236, 4)) / 100
            drIncomingRcvItem("IMPerc_Spread") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 240, 4)) / 100
            drIncomingRcvItem("ELMPerc") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 244, 4)) / 100
            drIncomingRcvItem("ELMPerc_Spread") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 248, 4)) / 100
            drIncomingRcvItem("AMPerc") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 252, 4)) / 100
            drIncomingRcvItem("SMPerc") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 256, 4)) / 100
            ' SMSide is a single byte between four-byte fields, which makes the record 41 bytes
            ' long and shifts OMPerc and the price fields to odd offsets.
            drIncomingRcvItem("SMSide") = Chr(ReplyArr(block_start_offset + 260))
            drIncomingRcvItem("OMPerc") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 261, 4)) / 100
            ' AppliedPrice is the raw price divided by the four-byte divisor that follows it.
            ' Example: 12345 with divisor 100 gives 123.45.
            drIncomingRcvItem("AppliedPrice") = Convert.ToDecimal(Utility.GetNumber(ReplyArr, block_start_offset + 265, 4)) / Utility.GetNumber(ReplyArr, block_start_offset + 269, 4)
            tblApplicableMargin.Rows.Add(drIncomingRcvItem)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same request, wait and status flow using codes 3085/3585 and lblClientPos; the reply goes to
    ''' saveClientwisePosition, which also needs ClientLevelMargin and Contracts already loaded.
    ''' </summary>
    Private Sub DL_ClientwisePosition()
        CurrReq = 3585
        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblClientPosH.ForeColor = Color.Gold
        lblClientPos.BackColor = Color.Gold
        lblClientPos.Refresh()

        Dim SendArr() As Byte = Utility.GetSendArr_New(3085)
        Dim TempArr() As Byte = Utility.GetInt2ByteArr(0)
        Me.Tag = New Button 'will set by caller
        SocketRcvArr = [Array].CreateInstance(GetType(Byte), 0)
        Dim SendLen As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 3085, 3585, Me, False, True) 'UMSRoute will track the message starting from send
        Dim ReplyArr() As Byte
        If SendLen = SendArr.Length Then 'send success
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Client wise Open Position Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim HasData As Boolean = False
            While ExitFlag = False
                If Me.Tag.GetType.IsArray Then
                    TempArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button 'reset reply holder
                    If HasData Then
                        'concatenate in reply array
                        ReDim Preserve ReplyArr(0 To (ReplyArr.GetLength(0) + TempArr.GetLength(0) - 1))
                        Array.Copy(TempArr, 0, ReplyArr, (ReplyArr.GetLength(0) - TempArr.GetLength(0)), TempArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(0 To TempArr.GetLength(0) - 1)
                        Array.Copy(TempArr, 0, ReplyArr, 0, TempArr.GetLength(0))
                    End If
                    HasData = True
                    If lblClientPos.BackColor = Color.Gold Then
                        lblClientPos.BackColor = Color.Yellow
                        lblClientPos.Refresh()
                    Else
                        lblClientPos.BackColor = Color.Gold
                        lblClientPos.Refresh()
                    End If
                End If
                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            HasData = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3585)
            If HasData Then 'remove must be done after use
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If HasData Then
                        'message would only have socket header if transmission error, while reject will have 60 bytes header
                        saveClientwisePosition(ReplyArr)
                    End If
                    lblClientPos.BackColor = Color.GreenYellow
                    lblClientPos.Text = TickSign
                    lblClientPos.Refresh()
                Else 'mitaren return msg cant be saved
                    If Utility.GetNumber(ReplyArr, 59, 4) = 1 Then
                        lblClientPos.BackColor = Color.GreenYellow
                        lblClientPos.Text = TickSign
                    Else
                        lblClientPos.BackColor = Color.Red
                    End If
                    lblClientPos.Refresh()
                    ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                    saveClientwisePosition(ReplyArr)
                End If
            Else 'db0 - no data
                lblClientPos.BackColor = Color.GreenYellow
                lblClientPos.Text = TickSign
                lblClientPos.Refresh()
                ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                saveClientwisePosition(ReplyArr)
            End If
        Else
            lblClientPos.BackColor = Color.Red
            lblClientPos.Refresh()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        lblClientPosH.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Builds ClientOpenPosMargin as a grid of zeroed rows, one for each client in
    ''' ClientLevelMargin crossed with each contract in Contracts. It then fills the matching rows
    ''' from the reply's position records and rebuilds IdxCOPM as row ranges per client, type and
    ''' product. Always returns True.
    ''' </summary>
    Private Function saveClientwisePosition(ByRef ReplyArr() As Byte) As Boolean
        Dim i, NoOfRows, ItemNo, PacketNo, block_start_offset As Integer
        Dim tblClientLevelMargin, tblClientOpenPosMargin As DataTable
        Dim drExisting() As DataRow
        Dim tblContracts As DataTable = dsCLRM.Tables("Contracts")
        ' Sorting by ProdId and then ExpDate places each product's contracts next to each other
        ' inside every client's block, and the IdxCOPM ranges built at the end depend on that
        ' adjacency.
        Dim drContracts() As DataRow = tblContracts.Select("", "ProdId ASC,ExpDate ASC")

        Dim tblIdxCOPM As DataTable
        Dim PreviousTagVal, CurrentTagVal, s_ClientCode, s_ClientType As String, r_ContractId As Integer

        tblClientLevelMargin = dsCLRM.Tables("ClientLevelMargin")
        tblClientOpenPosMargin = dsCLRM.Tables("ClientOpenPosMargin")
        PreviousTagVal = ""
        CurrentTagVal = ""

        tblIdxCOPM = dsCLRM.Tables("IdxCOPM")

        ' Only the output table is cleared; ClientLevelMargin is read as the client list and left
        ' unchanged.
        tblClientOpenPosMargin.Clear()

        Dim drClientOpenPosMargin As DataRow
        ' Rows are added client by client. Example: 2 clients and 3 contracts give 6 rows, rows 0
        ' to 2 for the first client and rows 3 to 5 for the second.
        For Each drItem As DataRow In tblClientLevelMargin.Rows
            'Client Multiplied By Total No of Contracts Launched(Live)
            For i = 0 To drContracts.Length - 1
                drClientOpenPosMargin = tblClientOpenPosMargin.NewRow
                drClientOpenPosMargin.Item("ClientCode") = drItem.Item("ClientCode")
                drClientOpenPosMargin.Item("ClientType") = drItem.Item("ClientType")
                drClientOpenPosMargin.Item("ProductId") = drContracts(i).Item("ProdId")
                drClientOpenPosMargin.Item("ContractId") = drContracts(i).Item("ContractId")
                drClientOpenPosMargin.Item("ExpiryDtTime") = drContracts(i).Item("ExpDate")
                ' Every quantity and amount starts at zero, so a client and contract with no reply
                ' record still shows a zero position and zero margin.
                drClientOpenPosMargin.Item("TotBuyQty") = 0
                drClientOpenPosMargin.Item("TotBuyVal") = 0
                drClientOpenPosMargin.Item("TodayBuyQty") = 0
                drClientOpenPosMargin.Item("TodayBuyVal") = 0
                drClientOpenPosMargin.Item("TotSellQty") = 0
                drClientOpenPosMargin.Item("TotSellVal") = 0
                drClientOpenPosMargin.Item("TodaySellQty") = 0
                drClientOpenPosMargin.Item("TodaySellVal") = 0
                drClientOpenPosMargin.Item("NetQty") = 0
                drClientOpenPosMargin.Item("NetVal") = 0
                drClientOpenPosMargin.Item("TmpQty") = 0
                drClientOpenPosMargin.Item("NakedQty") = 0
                drClientOpenPosMargin.Item("SpreadQty") = 0

                drClientOpenPosMargin.Item("IMAmt") = 0
                drClientOpenPosMargin.Item("ELMAmt") = 0
                drClientOpenPosMargin.Item("AMAmt") = 0
                drClientOpenPosMargin.Item("SMAmt") = 0
                drClientOpenPosMargin.Item("DMAmt") = 0
                drClientOpenPosMargin.Item("CMAmt") = 0
                drClientOpenPosMargin.Item("OMAmt") = 0
                drClientOpenPosMargin.Item("CryMTMAmt") = 0
                drClientOpenPosMargin.Item("NotionalAmt") = 0
                drClientOpenPosMargin.Item("AdHocMarginAmt") = 0
                drClientOpenPosMargin.Item("TotalMargin") = 0
                drClientOpenPosMargin.Item("PendOrdQty") = 0
                drClientOpenPosMargin.Item("PendOrdMargin") = 0
                drClientOpenPosMargin.Item("PendOrd_SLQty") = 0
                drClientOpenPosMargin.Item("PendOrd_SLMargin") = 0
                tblClientOpenPosMargin.Rows.Add(drClientOpenPosMargin)
            Next
        Next

        NoOfRows = Utility.GetDLRows_New(ReplyArr, 230)

        For i = 1 To NoOfRows
            ' Four records per packet, 114 bytes each. Example: i = 6 gives ItemNo = Int(5/4) = 1,
            ' PacketNo = 1, offset = RepPacketSize_New + 114.
            ItemNo = Int((i - 1) / 4)
            PacketNo = ((i - 1) - (ItemNo * 4))
            block_start_offset = (ItemNo * RepPacketSize_New) + (PacketNo * 114)

            ' Only records that pass IsValidClientCode are applied; the code and type are decoded
            ' again below for the lookup.
            If IsValidClientCode(Encoding.UTF8.GetString(ReplyArr, block_start_offset + 232, 25).Trim(), Chr(ReplyArr(block_start_offset + 257))) Then
                s_ClientCode = Encoding.UTF8.GetString(ReplyArr, block_start_offset + 232, 25).Trim
                s_ClientType = Chr(ReplyArr(block_start_offset + 257))
                r_ContractId = Utility.GetNumber(ReplyArr, block_start_offset + 262, 4)

                ' Single quotes in the code or type are doubled so they cannot break the Select
                ' filter expression.
                drExisting = tblClientOpenPosMargin.Select("ClientCode = '" & s_ClientCode.Replace("'", "''") & "' AND ClientType = '" & s_ClientType.Replace("'", "''") & "' AND ContractId = " & r_ContractId.ToString)
                ' Only an exact single match is updated, so a record for a client or contract that
                ' is not in the grid is dropped.
                If drExisting.Length = 1 Then
                    drExisting(0).Item("TotBuyQty") = Utility.GetNumber(ReplyArr, block_start_offset + 274, 4)
                    ' Value fields are eight-byte numbers in hundredths, divided by 100;
                    ' quantities are four-byte numbers stored unscaled.
                    drExisting(0).Item("TotBuyVal") = Utility.GetNumberLong(ReplyArr, block_start_offset + 278, 8) / 100
                    drExisting(0).Item("TodayBuyQty") = Utility.GetNumber(ReplyArr, block_start_offset + 286, 4)
                    drExisting(0).Item("TodayBuyVal") = Utility.GetNumberLong(ReplyArr, block_start_offset + 290, 8) / 100
                    drExisting(0).Item("TotSellQty") = Utility.GetNumber(ReplyArr, block_start_offset + 298, 4)
                    drExisting(0).Item("TotSellVal") = Utility.GetNumberLong(ReplyArr, block_start_offset + 302, 8) / 100
                    drExisting(0).Item("TodaySellQty") = Utility.GetNumber(ReplyArr, block_start_offset + 310, 4)
                    drExisting(0).Item("TodaySellVal") = Utility.GetNumberLong(ReplyArr, block_start_offset + 314, 8) / 100
                    ' NetQty and NetVal are read with BitConverter, not Utility, so they are
                    ' signed values in the machine's byte order.
                    drExisting(0).Item("NetQty") = BitConverter.ToInt32(ReplyArr, block_start_offset + 322)
                    drExisting(0).Item("NetVal") = BitConverter.ToInt64(ReplyArr, block_start_offset + 326) / 100
                    ' The margin fields end at byte 345, which completes the 114-byte record that
                    ' starts at byte 232.
                    drExisting(0).Item("DMAmt") = Utility.GetNumber(ReplyArr, block_start_offset + 334, 4) / 100
                    drExisting(0).Item("CMAmt") = Utility.GetNumber(ReplyArr, block_start_offset + 338, 4) / 100
                    drExisting(0).Item("CryMTMAmt") = Utility.GetNumber(ReplyArr, block_start_offset + 342, 4) / 100

                    ' TotalMargin covers only DMAmt plus CMAmt; the other margin columns stay zero
                    ' here. Example: 150.25 + 20.00 = 170.25.
                    drExisting(0).Item("TotalMargin") = Convert.ToDecimal(drExisting(0).Item("DMAmt").ToString()) + Convert.ToDecimal(drExisting(0).Item("CMAmt").ToString())
                End If
            End If

        Next

        ' IdxCOPM is rebuilt to map each client/type/product key to the inclusive range of
        ' ClientOpenPosMargin rows that share it.
        tblIdxCOPM.Clear()
        Dim drIdxCOPM As DataRow = tblIdxCOPM.NewRow

        For i = 0 To tblClientOpenPosMargin.Rows.Count - 1

            ' Example key: client "C1", type "X", product 7 gives "C1_X_7".
            CurrentTagVal = tblClientOpenPosMargin.Rows(i).Item("ClientCode").ToString.Trim + "_" + tblClientOpenPosMargin.Rows(i).Item("ClientType").ToString.Trim + "_" + tblClientOpenPosMargin.Rows(i).Item("ProductId").ToString.Trim

            ' When the key changes, the previous range is closed at row i - 1 and a new one opens
            ' at row i. Example: keys A_X_1, A_X_1, A_X_2 give ranges (A_X_1, 0, 1) and (A_X_2, 2,
            ' 2).
            If PreviousTagVal <> CurrentTagVal Then
                If PreviousTagVal <> "" Then
                    drIdxCOPM.Item("EndPos") = i - 1
                    tblIdxCOPM.Rows.Add(drIdxCOPM)
                End If
                drIdxCOPM = tblIdxCOPM.NewRow
                drIdxCOPM.Item("idxKey") = CurrentTagVal
                drIdxCOPM.Item("StartPos") = i
                PreviousTagVal = CurrentTagVal
            End If

        Next
        ' After the For loop, i equals Rows.Count, so the last range ends at the final row. If the
        ' grid is empty, PreviousTagVal is still empty and no index row is added.
        If PreviousTagVal <> "" Then
            drIdxCOPM.Item("EndPos") = i - 1
            tblIdxCOPM.Rows.Add(drIdxCOPM)
        End If

        Return True
    End Function
    '3001-3501
    Private Sub DL_PendOrd_New()
        ' Downloads pending orders with request 3001 and reply 3501, using the same route, wait
        ' and status steps, marking lblPendOrd and passing the reply to savePendOrd_New.
        CurrReq = 3501
        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        lblHDFG.ForeColor = Color.Gold
        lblPendOrd.BackColor = Color.Gold
        lblPendOrd.Refresh()

        Dim SendArr() As Byte = Utility.GetSendArr_New(3001)
        Dim TempArr() As Byte = Utility.GetInt2ByteArr(0)
        ' TempArr holds four zero bytes at this point; they overwrite that field of the request
        ' before it is sent, and only later does TempArr receive reply chunks.
        Array.Copy(TempArr, 0, SendArr, 70, 4) 'reset last order no to get all data

        Me.Tag = New Button 'will set by caller
        SocketRcvArr = [Array].CreateInstance(GetType(Byte), 0)
        Dim SendLen As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 3001, 3501, Me, False, True) 'UMSRoute will track the message starting from send
        Dim ReplyArr() As Byte
        If SendLen = SendArr.Length Then 'send success
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Pending Order Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim HasData As Boolean = False
            While ExitFlag = False
                If Me.Tag.GetType.IsArray Then
                    TempArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button 'reset reply holder
                    If HasData Then
                        'concatenate in reply array
                        ReDim Preserve ReplyArr(0 To (ReplyArr.GetLength(0) + TempArr.GetLength(0) - 1))
                        Array.Copy(TempArr, 0, ReplyArr, (ReplyArr.GetLength(0) - TempArr.GetLength(0)), TempArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(0 To TempArr.GetLength(0) - 1)
                        Array.Copy(TempArr, 0, ReplyArr, 0, TempArr.GetLength(0))
                    End If
                    HasData = True
                    If lblPendOrd.BackColor = Color.Gold Then
                        lblPendOrd.BackColor = Color.Yellow
                        lblPendOrd.Refresh()
                    Else
                        lblPendOrd.BackColor = Color.Gold
                        lblPendOrd.Refresh()
                    End If
                End If
                Application.DoEvents()
            End While
            ReplyArr = SocketRcvArr
            HasData = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3501)
            If HasData Then 'remove must be done after use
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                    If HasData Then
                        'message would only have socket header if transmission error, while reject will have 60 bytes header
                        savePendOrd_New(ReplyArr)
                    End If
                    lblPendOrd.BackColor = Color.GreenYellow
                    lblPendOrd.Text = TickSign
                    lblPendOrd.Refresh()
                Else 'mitaren return msg cant be saved
                    ' Uses the same offset-59 check as the other downloads: a value of 1 still
                    ' gives a tick, and any other value turns lblPendOrd red.
                    If Utility.GetNumber(ReplyArr, 59, 4) = 1 Then
                        lblPendOrd.BackColor = Color.GreenYellow
                        lblPendOrd.Text = TickSign
                    Else
                        lblPendOrd.BackColor = Color.Red
                    End If
                    lblPendOrd.Refresh()
                    ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                    savePendOrd_New(ReplyArr)
                End If
            Else 'db0 - no data
                lblPendOrd.BackColor = Color.GreenYellow
                lblPendOrd.Text = TickSign
                lblPendOrd.Refresh()
                ReplyArr = Array.CreateInstance(GetType(Byte), 0)
                ' An empty reply is still passed to savePendOrd_New, so the pending-order data is
                ' rebuilt even when the server returns nothing.
                savePendOrd_New(ReplyArr)
            End If
        Else
            lblPendOrd.BackColor = Color.Red
            lblPendOrd.Refresh()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        ' The header label is restored before the route is unregistered, whatever the outcome of
        ' the send or reply.
        lblHDFG.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

End Class
