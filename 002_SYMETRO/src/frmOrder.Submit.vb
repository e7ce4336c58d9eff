Partial Public Class frmOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Submit. Limit and Market go out as a new order (2001, reply 2501) in the eOrderReq layout,
    ''' SL as a stop-loss order (2030, reply 2530) in the eSLOrderReq layout. Order types: Limit "L",
    ''' Market "P" (partial fill rest kill, IOC), SL "N" (stop-loss not converted, the type the SL
    ''' book keeps). Prices go out scaled by the series' PriceDenom.
    ''' </summary>
    Private Sub btnLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLimit.Click
        Dim SendArr() As Byte
        Dim ReplyArr() As Byte
        Dim ReqId, ReplyId, RetVal, PriceDenom, Days As Integer
        Dim SLFlag As Boolean
        Dim OrdType, ClientCd, ClientType, ErrMsg As String

        ' SL is index 1 of eOrderType; this flag picks the request id, the byte layout, the dsCLRM
        ' table and the pending-order file.
        SLFlag = (cmbTranType.SelectedIndex = eOrderType.SL)
        ClientCd = ipClientCode.Text.Trim
        ClientType = cmbClientType.Text.Trim

        ' The restriction check runs first, so a refused order is neither sent nor added to the
        ' batch.
        ErrMsg = CLRM.CheckTradingRestriction(ClientCd, ClientType, FillSeriesId, FormType, CInt(ipOrdQty.Value), CDec(ipOrdPrice.Value))
        If ErrMsg <> "" Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, ErrMsg)
            Exit Sub
        End If

        ' Prices become integers by multiplying by PriceDenom and rounding, e.g. 12.34567 × 10000
        ' = 123456.7, which rounds to 123457.
        PriceDenom = SeriesArr(Utility.FindSeriesArrIndex(FillSeriesId)).PriceDenom
        If SLFlag Then
            OrdType = "N"
            ReqId = 2030
            ReplyId = 2530
        Else
            OrdType = IIf(cmbTranType.SelectedIndex = eOrderType.Market, "P", "L")
            ReqId = 2001
            ReplyId = 2501
        End If
        ' Only GTD carries a number of days; every other retention sends 0.
        Days = IIf(cmbRetention.SelectedIndex = eRetentionType.GTD, CInt(ipNoDays.Value), 0)

        ' Submit to Batch (limit orders only) keeps the order in the day's batch file for Batch Order Entry.
        If chkSubmit2Batch.Checked Then
            ' The line is appended as ContractId|B or S|Qty|scaled price|retention
            ' text|Days|ClientType|ClientCd, e.g. 1234|B|100|125000|GFD|0|O|OWN; the order is not
            ' sent.
            My.Computer.FileSystem.WriteAllText(PathStr & "\" & frmBook.BatchFileName(), FillSeriesId & "|" & FormType & "|" & CInt(ipOrdQty.Value) & "|" _
                & CInt(Math.Round(CDec(ipOrdPrice.Value) * PriceDenom)) & "|" & cmbRetention.Text & "|" & Days & "|" & ClientType & "|" & ClientCd & vbNewLine, True)
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Order Added to Batch !")
            Exit Sub
        End If

        SendArr = GetOrderReqArr(ReqId, SLFlag, FillSeriesId, CInt(ipOrdQty.Value), CInt(Math.Round(CDec(ipOrdPrice.Value) * PriceDenom)), _
            CInt(Math.Round(CDec(ipProtPrice.Value) * PriceDenom)), Days, ClientCd, cmbRetention.Text, ClientType, OrdType, FormType)

        Start.PostUMSFetchArr.CQ_Append(SendArr, SendArr.GetLength(0))
        ' Tag holds a non-array placeholder so the wait below can tell when a reply, a byte array,
        ' has been put in Tag.
        Me.Tag = New Button()
        RetVal = NIML_MsgBridge.DispatchMsg(SendArr, ReqId, ReplyId, Me, True, True)

        ' Only a byte count equal to the request length counts as sent.
        If RetVal = SendArr.Length Then
            ' The button stays disabled while the DoEvents loop runs, so a second click cannot
            ' start another submit inside it.
            btnLimit.Enabled = False
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Order Sent, Waiting for Reply !")
            ' The loop ends only once Tag holds an array, and it keeps the form responsive
            ' meanwhile.
            While Not Me.Tag.GetType.IsArray
                Application.DoEvents()
            End While
            ReplyArr = Me.Tag
            Me.Tag = Nothing
            btnLimit.Enabled = True
            Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
            ' The reply id's node is removed once its reply has been taken.
            NIML_MsgBridge.RemoveMsgNode(ReplyId)
            ' Only a reply that UpdateFBStatus judges successful is recorded as a pending order.
            If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                ' An IOC order never rests in the book.
                If cmbRetention.SelectedIndex <> eRetentionType.IOC Then
                    AddToPendOrd(ReplyArr, SLFlag, OrdType, ClientCd, ClientType, Days, PriceDenom)
                End If
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
    End Sub

    ''' <summary>
    ''' Builds a new-order request in the eOrderReq layout, or eSLOrderReq when SLFlag is set.
    ''' Prices come already scaled by PriceDenom. The layouts part at ProtPrice (2 bytes, 4 in the
    ''' SL layout), so every later SL field sits 2 bytes further on.
    ''' </summary>
    Friend Shared Function GetOrderReqArr(ByVal ReqId As Integer, ByVal SLFlag As Boolean, ByVal ContractId As Integer, ByVal Qty As Integer, ByVal Price As Integer, ByVal ProtPrice As Integer, _
        ByVal Days As Integer, ByVal ClientCd As String, ByVal Retention As String, ByVal ClientType As String, ByVal OrdType As String, ByVal BSFlag As String) As Byte()
        Dim SendArr() As Byte
        Dim TickArr() As Byte
        Dim oDays, oClient, oRet, oClType, oOrdType, oBS, oTick As Integer

        ' Offsets up to OrderTimeTick plus 8 (125 plain, 127 SL) are written, so the buffer must
        ' reach that far.
        SendArr = Utility.GetSendArr_New(ReqId)
        ' The first three fields sit at 70, 74 and 78 in both layouts, so they are written before
        ' the layouts part.
        Array.Copy(Utility.GetInt2ByteArr(ContractId), 0, SendArr, eOrderReq.ContractId, eOrderReq.ContractId_Len)
        Array.Copy(Utility.GetInt2ByteArr(Qty), 0, SendArr, eOrderReq.OrdQty, eOrderReq.OrdQty_Len)
        Array.Copy(Utility.GetInt2ByteArr(Price), 0, SendArr, eOrderReq.OrdPrice, eOrderReq.OrdPrice_Len)
        If SLFlag Then
            Array.Copy(Utility.GetInt2ByteArr(ProtPrice), 0, SendArr, eSLOrderReq.ProtPrice, eSLOrderReq.ProtPrice_Len)
            oDays = eSLOrderReq.OrdDays : oClient = eSLOrderReq.ClientCd : oRet = eSLOrderReq.OrdRetention
            oClType = eSLOrderReq.ClientType : oOrdType = eSLOrderReq.OrdType : oBS = eSLOrderReq.BSFlag : oTick = eSLOrderReq.OrderTimeTick
        Else
            ' In the plain layout the ProtPrice argument is ignored, and two zero bytes are
            ' written instead.
            Array.Copy(Utility.GetShort2ByteArrBE(0), 0, SendArr, eOrderReq.ProtPrice, eOrderReq.ProtPrice_Len)
            oDays = eOrderReq.OrdDays : oClient = eOrderReq.ClientCd : oRet = eOrderReq.OrdRetention
            oClType = eOrderReq.ClientType : oOrdType = eOrderReq.OrdType : oBS = eOrderReq.BSFlag : oTick = eOrderReq.OrderTimeTick
        End If
        ' The eOrderReq lengths serve both layouts, since every field after ProtPrice has the same
        ' size in each.
        Array.Copy(Utility.GetShort2ByteArrBE(Days), 0, SendArr, oDays, eOrderReq.OrdDays_Len)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Utility.PadR(ClientCd, eOrderReq.ClientCd_Len)), 0, SendArr, oClient, eOrderReq.ClientCd_Len)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Utility.PadR(Retention, eOrderReq.OrdRetention_Len)), 0, SendArr, oRet, eOrderReq.OrdRetention_Len)
        ' Asc takes the first character, and an empty string raises an error, so client type,
        ' order type and buy/sell flag each need at least one character.
        SendArr(oClType) = Asc(ClientType)
        SendArr(oOrdType) = Asc(OrdType)
        SendArr(oBS) = Asc(BSFlag)
        ' Time of day in ticks (Utility.GetTick), 8 bytes big-endian.
        TickArr = BitConverter.GetBytes(Utility.GetTick())
        ' BitConverter yields machine byte order, and swaps reverses it.
        Utility.swaps(TickArr)
        Array.Copy(TickArr, 0, SendArr, oTick, eOrderReq.OrderTimeTick_Len)
        Return SendArr
    End Function

    ''' <summary>
    ''' Enters an accepted order into dsCLRM (Orders or Orders_SL) with its pending exposure, as
    ''' RemoveOrderfromCLRM of frmPendingOrders takes it out, and appends it to DL_PEND_ORD.dat or
    ''' DL_PEND_SL_ORD.dat in the line layout of frmPendingOrders.SaveToFile.
    ''' </summary>
    Private Function AddToPendOrd(ByVal ReplyArr() As Byte, ByVal SLFlag As Boolean, ByVal OrdType As String, ByVal ClientCd As String, ByVal ClientType As String, ByVal Days As Integer, ByVal PriceDenom As Integer) As Boolean
        Dim tmpRow As DataRow
        Dim OrderId, OrdTime, RRFlag, FinLine As String
        Dim Qty As Integer = CInt(ipOrdQty.Value)

        ' SL replies are read with the eOrderReply offsets as well; for OrderId, TimeStamp and
        ' RRFlag they equal those of eSLOrderReply.
        OrderId = System.Text.Encoding.UTF8.GetString(ReplyArr, eOrderReply.OrderId, eOrderReply.OrderId_Len).Trim
        ' In "dd-MM-yyyy HH:mm:ss" the time begins at character 12 and is 8 long, so only HH:mm:ss
        ' is kept.
        OrdTime = Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eOrderReply.TimeStamp, eOrderReply.TimeStamp_Len), False), 12, 8)
        RRFlag = Chr(ReplyArr(eOrderReply.RRFlag))

        ' As in the download, only orders of clients that CLRM knows go into its tables.
        If CLRM.IsValidClientCode(ClientCd, ClientType) Then
            tmpRow = dsCLRM.Tables(IIf(SLFlag, "Orders_SL", "Orders")).NewRow()
            ' SL rows carry TriggerPrice and NoofDays, while plain rows carry OrdRetentionDays.
            If SLFlag Then
                tmpRow.Item("TriggerPrice") = CDec(ipProtPrice.Value)
                tmpRow.Item("NoofDays") = Days
            Else
                tmpRow.Item("OrdRetentionDays") = Days
            End If
            tmpRow.Item("ContractId") = FillSeriesId
            tmpRow.Item("OrgOrdQty") = Qty
            ' The pending quantity starts equal to the original one.
            tmpRow.Item("PendOrdQty") = Qty
            tmpRow.Item("OrdPrice") = CDec(ipOrdPrice.Value)
            tmpRow.Item("BSFlag") = FormType
            tmpRow.Item("OrdType") = OrdType
            tmpRow.Item("OrderId") = OrderId
            tmpRow.Item("OrdRetention") = cmbRetention.Text.Trim
            tmpRow.Item("ClientCd") = ClientCd
            tmpRow.Item("ClientType") = ClientType
            tmpRow.Item("RRFlag") = RRFlag
            ' ParseExact raises FormatException if GetTimeStr does not return exactly this
            ' pattern.
            tmpRow.Item(IIf(SLFlag, "TimeStamp_Ent", "TimeStamp")) = Date.ParseExact(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eOrderReply.TimeStamp, eOrderReply.TimeStamp_Len), False), "dd-MM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            tmpRow.Table.Rows.Add(tmpRow)
            ' AcceptChanges marks the new row unchanged.
            tmpRow.Table.AcceptChanges()
            If SLFlag Then
                CLRM.UpdateOrder_SLQty(ClientCd, ClientType, FillSeriesId, Qty)
            Else
                CLRM.UpdateOrderQty(ClientCd, ClientType, FillSeriesId, Qty)
            End If
        End If

        ' The file line is written whether or not CLRM knows the client; prices are scaled and
        ' rounded as in the request.
        If SLFlag Then
            ' SL field order:
            ' ContractId|Qty|Qty|Price|Trigger|Retention|Days|OrdType|BS|ClientType|OrderId|ClientCd|Time.
            FinLine = FillSeriesId & "|" & Qty & "|" & Qty & "|" & CInt(Math.Round(CDec(ipOrdPrice.Value) * PriceDenom)) & "|" _
                & CInt(Math.Round(CDec(ipProtPrice.Value) * PriceDenom)) & "|" & cmbRetention.Text.Trim & "|" & Days & "|" & OrdType & "|" _
                & FormType & "|" & ClientType & "|" & OrderId & "|" & ClientCd & "|" & OrdTime & vbNewLine
            My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_SL_ORD.dat", FinLine, True)
        Else
            ' Plain field order:
            ' ContractId|Qty|Qty|Price|Days|BS|OrdType|OrderId|Retention|ClientCd|ClientType|RRFlag|Time.
            FinLine = FillSeriesId & "|" & Qty & "|" & Qty & "|" & CInt(Math.Round(CDec(ipOrdPrice.Value) * PriceDenom)) & "|" _
                & Days & "|" & FormType & "|" & OrdType & "|" & OrderId & "|" & cmbRetention.Text.Trim & "|" & ClientCd & "|" _
                & ClientType & "|" & RRFlag & "|" & OrdTime & vbNewLine
            My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_ORD.dat", FinLine, True)
        End If
        ' Every path returns True.
        Return True
    End Function

End Class
