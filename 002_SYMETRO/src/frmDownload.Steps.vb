Imports System.Text

Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts every download label back to its designer look before the steps start.
    ''' </summary>
    Private Sub Resetlbls()
        ' Each label loses the colour and tick an earlier run left on it, so every step starts
        ' from WhiteSmoke with empty text.
        For Each lbl As Label In New Label() {lblProdList, lblContractList, lblClientList, lblPendOrd, lblPendSLOrd, lblPendInstOrd, lblTrades, lblBBO, lblRetOrd, lblRetOrd1, _
                                              lblRetSLOrd, lblRetInstOrd, lblNews, lblGroups, lblAdminSett, lblErrRect, lblSSD, lblSpot, lblAsset, lblContractList_DC, _
                                              lblPendOrd_DC, lblTrades_DC, lblBBO_DC, lblRetOrd_DC, lblClientLimit, lblCTR, lblAppMargin, lblClientPos}
            lbl.BackColor = Color.WhiteSmoke
            lbl.Text = ""
        Next
        ' Continue stays off here; btnContinue_Click is the only handler shown that closes the
        ' form.
        btnContinue.Enabled = False
    End Sub

    ''' <summary>
    ''' The server's 1605 naming the reply a step waits for ends that step's wait.
    ''' </summary>
    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        ' Fetch runs for every arrival, whatever its type, so each queued message is taken off the
        ' route even when it is not the awaited reply.
        Dim ReceivedArr() As Byte = UMSRouteObj.Fetch()
        ' The 4-byte number at offset 24 is compared with CurrReq, which DL_MasterList sets to its
        ' ReplyId. For example, during DL_ProductList only a master-common message carrying 3597
        ' there ends the wait. Because this is And, not AndAlso, GetNumber also reads messages of
        ' other types.
        If UMSType = Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON And GetNumber(ReceivedArr, 24, 4) = CurrReq Then ExitFlag = True
    End Sub

    ''' <summary>
    ''' No BBO packet for a whole interval ends the BBO wait (DL_BBO restarts it on each packet).
    ''' </summary>
    Private Sub BBOTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BBOTimer.Tick
        ' Stopping the timer first keeps one silent interval from setting ExitFlag again on later
        ' ticks.
        BBOTimer.Stop()
        ExitFlag = True
    End Sub

    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends one master-list query (new header, no payload) and gathers its packets until the 1605
    ''' end message; returns the reply, or an empty array when it failed or held no data.
    ''' </summary>
    Private Function DL_MasterList(ByVal ReqId As Integer, ByVal ReplyId As Integer, ByVal lblStat As Label, ByVal lblHead As Label, ByVal QueryName As String) As Byte()
        Dim ReplyArr() As Byte = New Byte() {}

        ' CurrReq must hold the reply id before the query goes out, since UMSArrived compares
        ' every arriving message against it.
        CurrReq = ReplyId
        ' Each call builds and registers its own route, and removes it from the register at the
        ' end, so routes do not pile up across steps.
        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        ' Gold marks the running step. Refresh repaints at once, because the wait loop below only
        ' pumps messages through DoEvents.
        lblHead.ForeColor = Color.Gold
        lblStat.BackColor = Color.Gold
        lblStat.Refresh()

        ' The request is the new-style header built for ReqId alone; no payload is appended.
        Dim SendArr() As Byte = GetSendArr_New(ReqId)
        ' A Button is a non-array marker: the loop treats Tag turning into an array as a packet
        ' having arrived, and Me is the object handed to DispatchMsg.
        Tag = New Button
        ' Emptying SocketRcvArr keeps an earlier query's data out of this reply; whatever it holds
        ' when the wait ends is what gets returned.
        SocketRcvArr = New Byte(-1) {}

        ' Only a send of the full array counts. A shorter count goes straight to the error branch,
        ' with no wait.
        If MITAREN_MsgBridge.DispatchMsg(SendArr, ReqId, ReplyId, Me, False, True) = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, QueryName & " Query Sent, Waiting for Reply !")
            ' Only UMSArrived or BBOTimer_Tick sets ExitFlag back to True.
            ExitFlag = False
            ' There is no timeout here: the loop ends only when ExitFlag turns True.
            While ExitFlag = False
                ' Each packet resets Tag to the marker and flips the label between Gold and
                ' Yellow, so the blinking shows packets arriving.
                If Tag.GetType.IsArray = True Then
                    Tag = New Button
                    lblStat.BackColor = IIf(lblStat.BackColor = Color.Gold, Color.Yellow, Color.Gold)
                    lblStat.Refresh()
                End If
                ' DoEvents keeps the form painting and lets queued events run while this method
                ' spins.
                Application.DoEvents()
            End While

            ReplyArr = SocketRcvArr
            ' The message node for ReplyId is dropped on both outcomes of the wait.
            MITAREN_MsgBridge.RemoveMsgNode(ReplyId)
            ' An empty reply means the server had no rows, so the step still gets the tick and
            ' returns the empty array.
            If ReplyArr.Length = 0 Then
                lblStat.BackColor = Color.GreenYellow
                lblStat.Text = TickSign
            ElseIf UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                lblStat.BackColor = Color.GreenYellow
                lblStat.Text = TickSign
            Else
                ' A non-success reply whose 4-byte number at offset 59 equals 1 still gets the
                ' tick; any other value turns the label red.
                If GetNumber(ReplyArr, 59, 4) = 1 Then
                    lblStat.BackColor = Color.GreenYellow
                    lblStat.Text = TickSign
                Else
                    lblStat.BackColor = Color.Red
                End If
                ' On both failure-status paths the caller receives an empty array, the same as
                ' when no data came back.
                ReplyArr = New Byte() {}
            End If
        Else
            lblStat.BackColor = Color.Red
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        ' These last steps run on every path, including a failed send, so the route is always
        ' unregistered.
        lblStat.Refresh()
        lblHead.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
        Return ReplyArr
    End Function

    '3097-3597
    Private Sub DL_ProductList()
        ' Request 3097 is answered by reply 3597.
        Dim ReplyArr() As Byte = DL_MasterList(3097, 3597, lblProdList, lblProdListH, "Product List")
        Dim iRowCnt As Integer = GetDLRows_New(ReplyArr, eProdReply.ProdDetCount)
        ' The first line of product.mas is today's date as yyyyMMdd. Rows follow as "|"-separated
        ' fields.
        Dim SB As New StringBuilder(Format(Now, "yyyyMMdd") & vbCrLf)

        ' Four 100-byte records fit in each packet after its 232-byte header.
        For iRowInd As Integer = 1 To iRowCnt
            ' Int of a real division gives the packet number. For example, row 6: Int(5/4) = 1, so
            ' iStart = RepPacketSize_New + (6 - 4 - 1) * TotalLen, which is one record into the
            ' second packet. The header is not added here; eProdReplyDet offsets sit on top of
            ' iStart.
            Dim iBlock As Integer = Int((iRowInd - 1) / 4)
            Dim iStart As Integer = (iBlock * RepPacketSize_New) + ((iRowInd - (iBlock * 4) - 1) * eProdReplyDet.TotalLen)
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.ProdId, 4).ToString & "|")
            SB.Append(Encoding.UTF8.GetString(ReplyArr, iStart + eProdReplyDet.ProdType, eProdReplyDet.ProdType_Len).Trim & "|")
            SB.Append(Encoding.UTF8.GetString(ReplyArr, iStart + eProdReplyDet.ProdCode, eProdReplyDet.ProdCode_Len).Trim & "|")
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.AssetId, 4).ToString & "|")
            SB.Append(Encoding.UTF8.GetString(ReplyArr, iStart + eProdReplyDet.AssetCode, eProdReplyDet.AssetCode_Len).Trim & "|")
            ' AssetType and SettleType are single bytes written as one character.
            SB.Append(Chr(ReplyArr(iStart + eProdReplyDet.AssetType)) & "|")
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.Reserved1, 4).ToString & "|")
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.Multiplier, 4).ToString & "|")
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.MktLot, 4).ToString & "|")
            SB.Append(Chr(ReplyArr(iStart + eProdReplyDet.SettleType)) & "|")
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.PQF_Qty, 4).ToString & "|")
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.TickSize, 4).ToString & "|")
            ' FPL_Price carries the price denominator itself (100 for two decimals), like the
            ' FracPartLen divisor of the applicable-margin reply.
            SB.Append(GetNumber(ReplyArr, iStart + eProdReplyDet.FPL_Price, 4).ToString & "|")
            SB.Append(Encoding.UTF8.GetString(ReplyArr, iStart + eProdReplyDet.PQFact, eProdReplyDet.PQFact_Len).Trim & "|")
            ' The last field ends the line with CrLf instead of "|".
            SB.Append(Encoding.UTF8.GetString(ReplyArr, iStart + eProdReplyDet.TUFact, eProdReplyDet.TUFact_Len).Trim & vbCrLf)
        Next
        ' The file is overwritten, not appended. With zero rows it holds only the date line.
        My.Computer.FileSystem.WriteAllText(PathStr & "\product.mas", SB.ToString, False)
    End Sub

    '3099-3599
    Private Sub DL_ContractList()
        Dim ReplyArr() As Byte = DL_MasterList(3099, 3599, lblContractList, lblContractListH, "Contract List")
        ' True also refreshes the CLRM Contracts table from this reply.
        My.Computer.FileSystem.WriteAllText(PathStr & "\series.mas", GetContractMaster(ReplyArr, True), False)
    End Sub

    '5099-5599: a delivery day is one on which the server lists contracts in delivery.
    Private Sub DL_DCContractList()
        Dim ReplyArr() As Byte = DL_MasterList(5099, 5599, lblContractList_DC, lblContractListH_DC, "Contract List (DC)")
        IsDCDayFlag = GetDLRows_New(ReplyArr, eContractDCReply.ContDetCount) > 0
        ' False leaves the Contracts table untouched; only seriesDC.mas is rewritten.
        My.Computer.FileSystem.WriteAllText(PathStr & "\seriesDC.mas", GetContractMaster(ReplyArr, False), False)
    End Sub

    ''' <summary>
    ''' Builds the series master text (version line, then one "|" line per contract, one 236-byte
    ''' record per packet); with UpdtContracts the CLRM Contracts table is refreshed as well.
    ''' </summary>
    Private Function GetContractMaster(ByRef ReplyArr() As Byte, ByVal UpdtContracts As Boolean) As String
        Dim SB As New StringBuilder(Format(Now, "yyyyMMdd") & vbCrLf)
        Dim dtContracts As DataTable = dsCLRM.Tables("Contracts")
        Dim iRowCnt As Integer = GetDLRows_New(ReplyArr, eContractReply.ContDetCount)

        For iRowInd As Integer = 1 To iRowCnt
            ' Each contract fills its own packet, so row n starts at (n - 1) * RepPacketSize_New.
            ' For example, row 3 starts at 2 * RepPacketSize_New.
            Dim iStart As Integer = (iRowInd - 1) * RepPacketSize_New
            ' PriceDenom is read once and used both as text field 9 and as the BasePrice divisor
            ' below.
            Dim PriceDenom As Integer = GetNumber(ReplyArr, iStart + eContractReplyDet.PriceDenom, 4)
            ' The positions in Fld matter: the table update reads them by index (6 ContractId, 17
            ' and 18 dates, 19 and 20 DPR, 21 month). Call_Put, OptionType and StrikePrice go to
            ' the file only. DPR values are raw hundredths, so a raw 1050 is written as 10.5.
            Dim Fld() As String = { _
                GetNumber(ReplyArr, iStart + eContractReplyDet.ProdId, 4).ToString, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.ProdType, eContractReplyDet.ProdType_Len).Trim, _
                GetNumber(ReplyArr, iStart + eContractReplyDet.AssetId, 4).ToString, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.ProdCode, eContractReplyDet.ProdCode_Len).Trim, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.ContractName, eContractReplyDet.ContractName_Len).Trim, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.ContractCode, eContractReplyDet.ContractCode_Len).Trim, _
                GetNumber(ReplyArr, iStart + eContractReplyDet.ContractId, 4).ToString, _
                Chr(ReplyArr(iStart + eContractReplyDet.ContractType)), _
                GetNumber(ReplyArr, iStart + eContractReplyDet.Multiplier, 4).ToString, _
                PriceDenom.ToString, _
                GetNumber(ReplyArr, iStart + eContractReplyDet.MktLot, 4).ToString, _
                GetNumber(ReplyArr, iStart + eContractReplyDet.C_Depth, 4).ToString, _
                Chr(ReplyArr(iStart + eContractReplyDet.Call_Put)).ToString.Trim, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.OptionType, eContractReplyDet.OptionType_Len).Trim, _
                GetNumberBoth(ReplyArr, iStart + eContractReplyDet.StrikePrice, 4).ToString, _
                GetNumber(ReplyArr, iStart + eContractReplyDet.NearContractId, 4).ToString, _
                GetNumber(ReplyArr, iStart + eContractReplyDet.FarContractId, 4).ToString, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.StartDate, eContractReplyDet.StartDate_Len).Trim, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.ExpDate, eContractReplyDet.ExpDate_Len).Trim, _
                (Convert.ToDecimal(GetNumber(ReplyArr, iStart + eContractReplyDet.DPRPerc_High, 4)) / 100).ToString, _
                (Convert.ToDecimal(GetNumber(ReplyArr, iStart + eContractReplyDet.DPRPerc_Low, 4)) / 100).ToString, _
                Encoding.UTF8.GetString(ReplyArr, iStart + eContractReplyDet.ContractMonth, eContractReplyDet.ContractMonth_Len).Trim}
            SB.Append(String.Join("|", Fld) & vbCrLf)

            If UpdtContracts Then
                ' Rows are updated in place: TradeBook rows of an earlier log-on may still point
                ' at them.
                Dim drContract As DataRow = dtContracts.Rows.Find(CInt(Fld(6)))
                ' A new row stays detached until the RowState check below adds it.
                If drContract Is Nothing Then drContract = dtContracts.NewRow
                drContract("ProdId") = CInt(Fld(0))
                drContract("ProdType") = Fld(1)
                drContract("AssetId") = CInt(Fld(2))
                drContract("ProdCode") = Fld(3)
                drContract("ContractName") = Fld(4)
                drContract("ContractCode") = Fld(5)
                drContract("ContractId") = CInt(Fld(6))
                drContract("ContractType") = CChar(Fld(7))
                drContract("Multiplier") = CDec(Fld(8))
                drContract("PriceDenom") = PriceDenom
                drContract("MktLot") = CInt(Fld(10))
                drContract("C_Depth") = CInt(Fld(11))
                drContract("NearContractId") = CInt(Fld(15))
                drContract("FarContractId") = CInt(Fld(16))
                ' ParseExact throws on any date not in dd-MM-yyyy form. Nothing catches that here,
                ' so the loop stops and the master file is not written.
                drContract("StartDate") = Date.ParseExact(Fld(17), "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture)
                drContract("ExpDate") = Date.ParseExact(Fld(18), "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture)
                drContract("ContractMonth") = Fld(21)
                drContract("DPRPerc_High") = CDec(Fld(19))
                drContract("DPRPerc_Low") = CDec(Fld(20))
                ' BasePrice is the raw value over PriceDenom: a raw 12345 with denominator 100
                ' gives 123.45. A zero denominator throws DivideByZeroException.
                drContract("BasePrice") = Convert.ToDecimal(GetNumber(ReplyArr, iStart + eContractReplyDet.BasePrice, 4)) / PriceDenom
                ' TickSize is stored raw, not divided by PriceDenom.
                drContract("TickSize") = GetNumber(ReplyArr, iStart + eContractReplyDet.TickSize, 4)
                ' LTP starts out equal to BasePrice.
                drContract("LTP") = drContract("BasePrice")
                If drContract.RowState = DataRowState.Detached Then dtContracts.Rows.Add(drContract)
                ' AcceptChanges leaves both new and updated rows Unchanged, so this refresh does
                ' not show up as pending edits.
                drContract.AcceptChanges()
            End If
        Next
        Return SB.ToString
    End Function

    ''' <summary>
    ''' Loads SPOTPRICE.TXT (AssetName|Location|date|time|price in hundredths|trend per line) into
    ''' SpotPriceArr with the ticker text and colour that UpdateSpotPriceArr gives each entry.
    ''' </summary>
    Private Sub FillSpotPriceArr()
        Dim Lines() As String = New String() {}
        ' A missing file leaves Lines empty, so SpotPriceArr ends up empty rather than failing.
        If IO.File.Exists(PathStr & "\SPOTPRICE.TXT") Then Lines = IO.File.ReadAllLines(PathStr & "\SPOTPRICE.TXT")
        SpotPriceArr = New tSpotPrice() {}
        For Each Line As String In Lines
            Dim Fld() As String = Line.Split("|"c)
            ' Lines with fewer than six fields are skipped, and extra fields are ignored. The date
            ' and time fields are never read.
            If Fld.Length < 6 Then Continue For
            Dim Idx As Integer = SpotPriceArr.Length
            ' The array grows by one entry per accepted line.
            ReDim Preserve SpotPriceArr(Idx)
            SpotPriceArr(Idx).AssetName = Fld(0).Trim
            SpotPriceArr(Idx).Location = Fld(1).Trim
            ' Val reads the leading number and gives 0 for text that is not numeric. For example,
            ' "12345" becomes 123.45.
            SpotPriceArr(Idx).Price = Val(Fld(4)) / 100
            SpotPriceArr(Idx).Trend = Fld(5).Trim
            SpotPriceArr(Idx).DispStr = SpotPriceArr(Idx).AssetName & " "
            ' Trend D gives a red down arrow and U a green up arrow. Any other value, empty
            ' included, gives a blue ◄►.
            If SpotPriceArr(Idx).Trend = "D" Then
                SpotPriceArr(Idx).DispStr &= "▼ "
                SpotPriceArr(Idx).DispColor = Color.Red
            ElseIf SpotPriceArr(Idx).Trend = "U" Then
                SpotPriceArr(Idx).DispStr &= "▲ "
                SpotPriceArr(Idx).DispColor = Color.Green
            Else
                SpotPriceArr(Idx).DispStr &= "◄► "
                SpotPriceArr(Idx).DispColor = Color.Blue
            End If
            ' For example, asset X at location Y with price 123.45 and trend U shows "X ▲ Y
            ' 123.45", and a price of 5 shows as 5.00.
            SpotPriceArr(Idx).DispStr &= SpotPriceArr(Idx).Location & " " & Format(SpotPriceArr(Idx).Price, "####0.00")
        Next
    End Sub

    ''' <summary>
    ''' Four 117-byte ePendOrdReplyDet records per packet go into the Orders table (valid clients
    ''' only) and into DL_PEND_ORD.dat in the column order that frmPendingOrders and Start read.
    ''' </summary>
    Private Sub savePendOrd_New(ByRef ReplyArr() As Byte)
        Dim dtPendOrd As DataTable = dsCLRM.Tables("Orders")
        Dim drOrd As DataRow
        Dim StrBuffer As New StringBuilder
        Dim iRowCnt As Integer = GetDLRows_New(ReplyArr, frmPendingOrders.ePendOrdReply.OrdDetCount)

        ' Clearing first means the Orders table holds only this download's orders.
        dtPendOrd.Clear()
        For iRowInd As Integer = 1 To iRowCnt
            Dim iBlock As Integer = Int((iRowInd - 1) / 4)
            ' This uses the same four-per-packet arithmetic as DL_ProductList, with
            ' ePendOrdReplyDet.TotalLen. Row 5 gives block 1, so iStart = RepPacketSize_New, the
            ' first record of the second packet.
            Dim iStart As Integer = (iBlock * RepPacketSize_New) + ((iRowInd - (iBlock * 4) - 1) * frmPendingOrders.ePendOrdReplyDet.TotalLen)
            Dim sClient As String = Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.ClientCd, 25).Trim
            Dim sClientType As String = Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.ClientType))

            ' Every record goes into DL_PEND_ORD.dat, even when IsValidClientCode later rejects it
            ' for the table.
            StrBuffer.Append(GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.ContractId, 4).ToString & "|")
            StrBuffer.Append(GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrgOrdQty, 4).ToString & "|")
            StrBuffer.Append(GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.PendOrdQty, 4).ToString & "|")
            ' The file keeps the raw price; only the table value is divided by PriceDenom.
            StrBuffer.Append(GetNumberBoth(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrdPrice, 4).ToString & "|")
            StrBuffer.Append(GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrdRetentionDays, 4).ToString & "|")
            StrBuffer.Append(Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.BSFlag)) & "|")
            StrBuffer.Append(Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.OrdType)) & "|")
            StrBuffer.Append(Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrderId, 25).Trim & "|")
            StrBuffer.Append(Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrdRetention, 3).Trim & "|")
            StrBuffer.Append(sClient & "|")
            StrBuffer.Append(sClientType & "|")
            StrBuffer.Append(Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.RRFlag)) & "|")
            ' GetTimeStr text is parsed below as "dd-MM-yyyy HH:mm:ss". Mid from position 12 for 8
            ' characters therefore keeps HH:mm:ss.
            StrBuffer.Append(Mid(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.TimeStamp_Ent, 8), False), 12, 8) & vbCrLf)

            If IsValidClientCode(sClient, sClientType) Then
                drOrd = dtPendOrd.NewRow()
                drOrd.Item("ContractId") = GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.ContractId, 4)
                drOrd.Item("OrgOrdQty") = GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrgOrdQty, 4)
                drOrd.Item("PendOrdQty") = GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.PendOrdQty, 4)
                ' The raw price is divided by the contract's PriceDenom found in SeriesArr. A raw
                ' 12345 with denominator 100 gives 123.45.
                drOrd.Item("OrdPrice") = GetNumberBoth(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrdPrice, 4) / SeriesArr(FindSeriesArrIndex(drOrd.Item("ContractId"))).PriceDenom
                ' As with the contract dates, a timestamp not in this exact format throws out of
                ' the loop, and then no .dat file is written.
                drOrd.Item("TimeStamp_Exp") = Date.ParseExact(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.TimeStamp_Exp, 8), False), "dd-MM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                drOrd.Item("BSFlag") = Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.BSFlag))
                drOrd.Item("OrdType") = Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.OrdType))
                drOrd.Item("OrderId") = Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrderId, 25).Trim
                drOrd.Item("OrdRetention") = Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrdRetention, 3).Trim
                drOrd.Item("OrdRetentionDays") = GetNumber(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.OrdRetentionDays, 4)
                drOrd.Item("ClientCd") = sClient
                drOrd.Item("ClientType") = sClientType
                drOrd.Item("RRFlag") = Chr(ReplyArr(iStart + frmPendingOrders.ePendOrdReplyDet.RRFlag))
                drOrd.Item("TimeStamp") = Date.ParseExact(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, iStart + frmPendingOrders.ePendOrdReplyDet.TimeStamp_Ent, 8), False), "dd-MM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                dtPendOrd.Rows.Add(drOrd)
            End If
        Next
        ' DL_PEND_ORD.dat is overwritten on each download; with no rows it is written empty.
        My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_ORD.dat", StrBuffer.ToString, False)
    End Sub

End Class
