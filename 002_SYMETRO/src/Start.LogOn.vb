Imports System.IO
Imports System.Text

Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replies cut at RepPacketSize_New, as MsgBridge cuts them; other replies are RepPacketSize.
    ''' </summary>
    Private Shared ReadOnly NewReplyIds() As Integer = {1501, 1502, 1503, 1504, 2501, 2502, 2503, 2525, 2530, 2531, 2532, 2560, 3501, 3502, 3506, 3507, 3509, 3510, 3520, _
        3551, 3552, 3554, 3555, 3558, 3561, 3571, 3581, 3582, 3583, 3584, 3585, 3597, 3598, 3599, 4501, 4502, 4503, 5501, 5502, 5506, 5555, 5561, 5599}

    ''' <summary>
    ''' Log-on part of Start's Load: Log On is offered, the server's order messages (1600: 1602 a
    ''' trade, 1603 an order returned, 1604 a stop-loss order triggered) reach UMSRouteObj, and
    ''' the timers that read its queues run. ALOTIME in DefSet.xml gives the idle minutes before
    ''' the workstation locks itself (none or 0: never).
    ''' </summary>
    Private Sub Start_LogOnLoad()
        Dim ALOSet As Def_Setting = New DefaultSettings().GetElementByName("ALOTIME")

        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(1602)
        UMSRouteObj.RegisterUMSType(1603)
        UMSRouteObj.RegisterUMSType(1604)
        MsgBridge1.UMSRouteRegister.Add(UMSRouteObj)

        If ALOSet IsNot Nothing Then ALOTimer = CInt(Val(IIf(ServerType = eCurrEvnt.PRODUCTION_SERVER, ALOSet.DefVal_ProdServer, ALOSet.DefVal_TestServer)))
        ALOFlag_XML = ALOTimer > 0

        Utility.ChangeLogOnStat(True)
        UpdtConnStatus()
        UpdtTraderStatus()
        UMSFetchTimer.Start()
        UMSFetchTimer1.Start()
    End Sub

    Private Sub LogOnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogOnToolStripMenuItem.Click, tsbLogon.Click
        frmLogon.StartPosition = FormStartPosition.CenterScreen
        frmLogon.ShowDialog()
    End Sub

    Private Sub LogOffToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogOffToolStripMenuItem.Click, tsbLogOff.Click
        frmLogOff.StartPosition = FormStartPosition.CenterScreen
        frmLogOff.ShowDialog()
    End Sub

    Private Sub ChangePasswordToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangePasswordToolStripMenuItem.Click
        frmChangePW.MenuFlag = True
        frmChangePW.StartPosition = FormStartPosition.CenterScreen
        frmChangePW.ShowDialog()
    End Sub

    ''' <summary>
    ''' While logged on, MyMsgBox_ExitDlg asks first: log off and exit, exit anyway, or cancel.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        If LogOnStatus = eLogOnStatus.LOGGED_ON Then
            Dim ExitDlg As New MyMsgBox_ExitDlg
            ExitDlg.StartPosition = FormStartPosition.CenterScreen
            ExitDlg.ShowDialog()
            If ExitDlg.SelButton = 3 Then Exit Sub
            If ExitDlg.SelButton = 1 Then
                LogOnStatus = eLogOnStatus.LOGGED_OUT
                Utility.CloseNIML()
            End If
        End If
        UMSFetchTimer.Enabled = False
        UMSFetchTimer1.Enabled = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' The server clock in the status bar: the first tick comes at the next minute (set at log-on),
    ''' then one a minute. The idle auto-lock is checked with it.
    ''' </summary>
    Private Sub tmrServerTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrServerTime.Tick
        tmrServerTime.Interval = 60000
        tsslTime.Text = Mid(GetCorrTime, 1, 5)
        ChkALOTimeOut()
    End Sub

    ''' <summary>
    ''' PostUMSFetchArr: requests and replies echoed by the forms that send them, and the server's
    ''' order messages. Each goes to the event log; the order messages also update the order and
    ''' trade files, and the open books re-read them.
    ''' </summary>
    Private Sub UMSFetchTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UMSFetchTimer.Tick
        Dim MsgArr() As Byte = FetchUMSMsg(PostUMSFetchArr)
        Dim MsgType, ReqId As Integer

        UMSFetchTimer.Enabled = False
        Try
            Do While MsgArr IsNot Nothing
                MsgType = GetNumber(MsgArr, 0, 4)
                ReqId = IIf(MsgType Mod 1000 >= 500, MsgType - 500, MsgType)
                If MsgType = 1600 Then
                    UpdateOrdFiles(MsgArr)
                ElseIf MsgType = ReqId Then
                    AddEventLog("I", GetUMSMsgName(ReqId) & " Request Sent")
                ElseIf MsgArr.Length = RepPacketSize_New Then
                    AddEventLog(IIf(GetNumber(MsgArr, 59, 4) = 0, "I", "E"), GetUMSMsgName(ReqId) & ": " & Encoding.UTF8.GetString(MsgArr, 63, 150).Trim.Replace("Passwd", "Password"))
                Else
                    AddEventLog(IIf(GetNumber(MsgArr, 8, 4) = 0, "I", "E"), GetUMSMsgName(ReqId) & ": " & Encoding.UTF8.GetString(MsgArr, 12, 40).Trim)
                End If
                MsgArr = FetchUMSMsg(PostUMSFetchArr)
            Loop
        Finally
            UMSFetchTimer.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' PostUMSFetchArr1: the server's order messages, taken to the CLRM margin engine.
    ''' </summary>
    Private Sub UMSFetchTimer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UMSFetchTimer1.Tick
        Dim MsgArr() As Byte = FetchUMSMsg(PostUMSFetchArr1)
        Dim OrderId As String

        UMSFetchTimer1.Enabled = False
        Try
            Do While MsgArr IsNot Nothing
                Select Case GetNumber(MsgArr, 4, 4)
                    Case 1602
                        OrderId = Encoding.UTF8.GetString(MsgArr, 104, 25).Trim
                        If FindSeriesArrIndex(GetNumber(MsgArr, 24, 4)) >= 0 Then CLRM.TradeExecuted(MsgArr)
                        CLRM.DelPendOrdCLRM(OrderId, GetNumber(MsgArr, 32, 4))
                        For Each PosWnd As Form In Application.OpenForms
                            If TypeOf PosWnd Is frmQR_ClientwisePosition Then DirectCast(PosWnd, frmQR_ClientwisePosition).UpdateFlag = True
                            If TypeOf PosWnd Is frmQR_ClientwisePosition_DC Then DirectCast(PosWnd, frmQR_ClientwisePosition_DC).UpdateFlag = True
                        Next
                    Case 1603
                        OrderId = Encoding.UTF8.GetString(MsgArr, 36, 25).Trim
                        If Chr(MsgArr(62)) = "N" Then CLRM.RemoveOrder_SL(OrderId) Else CLRM.RemoveOrder(OrderId)
                    Case 1604
                        CLRM.StopLossConvertedToLimit(Encoding.UTF8.GetString(MsgArr, frmPendingOrders.ePendOrdReplyDet.OrderId, frmPendingOrders.ePendOrdReplyDet.OrderId_Len).Trim, _
                            GetNumber(MsgArr, frmPendingOrders.ePendOrdReplyDet.PendOrdQty, 4))
                End Select
                MsgArr = FetchUMSMsg(PostUMSFetchArr1)
            Loop
        Finally
            UMSFetchTimer1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The next whole message of a UMS queue, or Nothing. Echoed requests are ReqPacketSize long.
    ''' </summary>
    Private Function FetchUMSMsg(ByVal UMSQueue As CirQueue) As Byte()
        Dim HeadArr() As Byte
        Dim MsgType, MsgLen As Integer

        If UMSQueue Is Nothing Then Return Nothing
        HeadArr = UMSQueue.CQ_Fetch(8, True)
        If HeadArr Is Nothing Then Return Nothing
        MsgType = GetNumber(HeadArr, 0, 4)
        If MsgType = 1600 Then
            MsgLen = IIf(GetNumber(HeadArr, 4, 4) = 1604, RepPacketSize_New, RepPacketSize)
        ElseIf MsgType Mod 1000 < 500 Then
            MsgLen = ReqPacketSize
        Else
            MsgLen = IIf(Array.IndexOf(NewReplyIds, MsgType) >= 0, RepPacketSize_New, RepPacketSize)
        End If
        Return UMSQueue.CQ_Fetch(MsgLen, False)
    End Function

    Private Function GetUMSMsgName(ByVal ReqId As Integer) As String
        Select Case ReqId
            Case eMsgType.TCP_SELDAREX_LOGON_REQ
                Return "Log On"
            Case 2001, 2030, 4001
                Return "Order Entry"
            Case 2002, 2031, 4002
                Return "Order Modification"
            Case 2003, 2032, 4003
                Return "Order Cancellation"
        End Select
        Return "Message " & ReqId.ToString
    End Function

    Private Sub AddEventLog(ByVal Kind As String, ByVal LogStr As String)
        txtEventLog.Text = GetCorrTime() & "|" & Kind & "|" & LogStr & ControlChars.CrLf & txtEventLog.Text
        WriteToEvenLogFile(GetCorrTime() & "|" & Kind & "|" & LogStr)
    End Sub

    ''' <summary>
    ''' A server order message in the order files (Start.PendingOrderUpdates.vb) and the trade file.
    ''' Delivery contracts (not in SeriesArr) use the delivery pending and trade files.
    ''' </summary>
    Private Sub UpdateOrdFiles(ByVal MsgArr() As Byte)
        Dim ContractId, PendQty, ReasonId As Integer
        Dim OrderId, newText As String
        Dim DCFlag As Boolean

        Select Case GetNumber(MsgArr, 4, 4)
            Case 1602   'Trade
                ContractId = GetNumber(MsgArr, 24, 4)
                DCFlag = FindSeriesArrIndex(ContractId) = -1
                OrderId = Encoding.UTF8.GetString(MsgArr, 104, 25).Trim
                PendQty = GetNumber(MsgArr, 28, 4)
                UpdatePendOrdTrade(IIf(DCFlag, PendOrdDCFileName, "DL_PEND_ORD.dat"), OrderId, PendQty)
                ' The trade file line as the trade download writes it (frmDownload DL_Trades_New).
                newText = ContractId.ToString & "|" & Encoding.UTF8.GetString(MsgArr, 79, 25).Trim & "|" & GetNumber(MsgArr, 32, 4).ToString & "|" _
                    & BitConverter.ToInt32(MsgArr, 36).ToString & "|0|" & OrderId & "|" _
                    & Mid(GetTimeStr(Encoding.UTF8.GetString(MsgArr, 68, 8), False), 12, 8) & "|" & Mid(GetTimeStr(Encoding.UTF8.GetString(MsgArr, 68, 8), False), 12, 8) & "|" _
                    & IIf(Chr(MsgArr(78)) = "O", "OWN", GetZTString(Encoding.UTF8.GetString(MsgArr, 56, 12))) & "|" & Chr(MsgArr(78)) & "|" & Chr(MsgArr(76)) & "|" _
                    & Chr(MsgArr(77)) & "|" & IIf(PendQty = 0, "F", "P") & "|" & Mid(GetTimeStr(Encoding.UTF8.GetString(MsgArr, 68, 8), False), 1, 10) & vbCrLf
                My.Computer.FileSystem.WriteAllText(PathStr & "\" & IIf(DCFlag, TradeFileDCName, TradeFileName), newText, True)
                newText = "Trade " & Encoding.UTF8.GetString(MsgArr, 79, 25).Trim & ": " & IIf(Chr(MsgArr(76)) = "B", "Bought ", "Sold ") & GetNumber(MsgArr, 32, 4).ToString _
                    & " " & If(DCFlag, SeriesDCArr(FindSeriesDCArrIndex(ContractId)), SeriesArr(FindSeriesArrIndex(ContractId))).SeriesCode & " @ " _
                    & Format(BitConverter.ToInt32(MsgArr, 36) / If(DCFlag, SeriesDCArr(FindSeriesDCArrIndex(ContractId)), SeriesArr(FindSeriesArrIndex(ContractId))).PriceDenom, "#0.00##") & ", Order " & OrderId
            Case 1603   'Order returned
                ContractId = GetNumber(MsgArr, 24, 4)
                OrderId = Encoding.UTF8.GetString(MsgArr, 36, 25).Trim
                ReasonId = GetNumber(MsgArr, 32, 4)
                If Chr(MsgArr(62)) = "N" Then
                    UpdateSLRetOrder(OrderId, 0, ReasonId)
                ElseIf FindSeriesArrIndex(ContractId) = -1 Then
                    UpdatePendOrderDC_SMTP(OrderId, ReasonId)
                Else
                    UpdatePendOrder_SMTP(OrderId, ReasonId)
                End If
                ReReadRetPendOrdFile()
                newText = "Order " & OrderId & " returned: " & GetReasonForRetOrd(ReasonId)
            Case 1604   'Stop-loss order triggered
                OrderId = Encoding.UTF8.GetString(MsgArr, frmPendingOrders.ePendOrdReplyDet.OrderId, frmPendingOrders.ePendOrdReplyDet.OrderId_Len).Trim
                UpdateSLOrder(OrderId, GetNumberBoth(MsgArr, frmPendingOrders.ePendOrdReplyDet.OrdPrice, 4), GetNumber(MsgArr, frmPendingOrders.ePendOrdReplyDet.PendOrdQty, 4))
                newText = "Stop Loss Order " & OrderId & " triggered"
            Case Else
                Exit Sub
        End Select
        ReReadPendOrdFile()
        AddEventLog("I", newText)
    End Sub

    ''' <summary>
    ''' A trade of a pending order: its row (order id in field 7) keeps the quantity still pending
    ''' in field 2, or leaves the file once nothing is pending.
    ''' </summary>
    Public Function UpdatePendOrdTrade(ByVal FileName As String, ByVal OrderId As String, ByVal PendQty As Integer) As Boolean
        Dim SB As New StringBuilder
        Dim RecArr() As String

        If Not File.Exists(PathStr & "\" & FileName) Then Return False
        For Each Rec As String In File.ReadAllLines(PathStr & "\" & FileName)
            RecArr = Rec.Split("|"c)
            If RecArr.Length > 7 AndAlso RecArr(7) = OrderId Then
                If PendQty <= 0 Then Continue For
                RecArr(2) = PendQty.ToString
                Rec = String.Join("|", RecArr)
            End If
            SB.Append(Rec & vbNewLine)
        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & FileName, SB.ToString, False)
        Return True
    End Function

End Class
