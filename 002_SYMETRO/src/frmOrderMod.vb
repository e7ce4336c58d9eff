''' <summary>
''' Modifies the pending order on the active row of ModiFormRef's grid: quantity, price, trigger
''' price (SL), retention and days. The caller sets ModiFormRef (or, for a delivery order, the
''' order's fields and DCFlag) and shows the default instance with ShowDialog; ConfFlag is True afterwards when the server accepted the change, and the
''' controls then hold the new values that frmPendingOrders.UpdateCLRM_Order_Update reads.
''' </summary>
Public Class frmOrderMod

    ''' <summary>
    ''' When this is Nothing (a delivery order), VisibleChanged reads no grid and the public order
    ''' fields keep the values the caller set.
    ''' </summary>
    Public ModiFormRef As frmPendingOrders
    ''' <summary>
    ''' Reset to False each time the form is shown. It becomes True only after a success reply.
    ''' </summary>
    Public ConfFlag As Boolean
    Public SeriesId As Integer
    Public OrderId As String
    ''' <summary>A delivery order (frmBook's DC pending book sets the fields above): 4002/4502.</summary>
    Public DCFlag As Boolean
    ''' <summary>
    ''' "L" or "S" selects the regular modification layout, and any other value selects the SL
    ''' layout. The first character is sent as one byte.
    ''' </summary>
    Public OrdType As String
    Public BSFlag As String
    Public ClientCd As String
    Public ClientType As String
    ''' <summary>
    ''' Set in VisibleChanged from OrdType. It chooses the request and reply ids and the field
    ''' offsets, and it enables the trigger price box.
    ''' </summary>
    Dim SLFlag As Boolean

    ''' <summary>
    ''' Same pairs as frmPendingOrders: L and S orders use 2002/2502, the others (SL) 2031/2531.
    ''' </summary>
    Dim PendOrdModiPackRqstId = 2002
    Dim PendOrdModiPackRplyId = 2502
    Dim PendOrdModiSLPackRqstId = 2031
    Dim PendOrdModiSLPackRplyId = 2531

    ''' <summary>
    ''' A modal default instance is hidden, not disposed, on Close, so the row is read each time
    ''' the form becomes visible rather than in Load.
    ''' </summary>
    Private Sub frmOrderMod_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires when Close hides the form, and the row must not be read again
        ' then.
        If Not Me.Visible Then Exit Sub
        ConfFlag = False
        If ModiFormRef IsNot Nothing Then
        With ModiFormRef.MainGrid.ActiveSheet
            Dim RowIdx As Integer = .ActiveRowIndex
            ' Val parses the leading number of the cell text and gives 0 for text that is not
            ' numeric.
            SeriesId = CInt(Val(.Cells(RowIdx, frmPendingOrders.cMainGrid.SeriesId).Text))
            OrderId = .Cells(RowIdx, frmPendingOrders.cMainGrid.OrderId).Text.Trim
            OrdType = .Cells(RowIdx, frmPendingOrders.cMainGrid.OrderTypeInit).Text.Trim
            ' The first letter of the "Buy" or "Sell" text that FillGrid writes gives "B" or "S".
            BSFlag = Mid(.Cells(RowIdx, frmPendingOrders.cMainGrid.BuySell).Text, 1, 1)
            ClientCd = .Cells(RowIdx, frmPendingOrders.cMainGrid.Client).Text.Trim
            ClientType = Mid(.Cells(RowIdx, frmPendingOrders.cMainGrid.ClientType).Text, 1, 1)
            ipOrdQty.Value = CInt(Val(.Cells(RowIdx, frmPendingOrders.cMainGrid.Quantity).Text))
            ' FillGrid already divided the cell price by PriceDenom, so the box shows the decimal
            ' price. btnLimit multiplies it back.
            ipOrdPrice.Value = Val(.Cells(RowIdx, frmPendingOrders.cMainGrid.Price).Text)
            ipProtPrice.Value = Val(.Cells(RowIdx, frmPendingOrders.cMainGrid.Protection).Text)
            ' FindStringExact returns -1 when no item matches, and that leaves the retention
            ' unselected, which is not GTD.
            cmbRetention.SelectedIndex = cmbRetention.FindStringExact(.Cells(RowIdx, frmPendingOrders.cMainGrid.Retention).Text.Trim)
            ' Rows that are not GTD hold 0 days. Math.Max shows 1 instead, and that value is sent
            ' only if GTD is then chosen.
            ipNoDays.Value = Math.Max(1, CInt(Val(.Cells(RowIdx, frmPendingOrders.cMainGrid.RetentionDays).Text)))
            lblSeriesName.Text = .Cells(RowIdx, frmPendingOrders.cMainGrid.BuySell).Text & "  " & .Cells(RowIdx, frmPendingOrders.cMainGrid.Symbol).Text & "  [" & OrderId & "]"
        End With
        End If
        SLFlag = Not (OrdType = "L" Or OrdType = "S")
        ipProtPrice.Enabled = SLFlag
        ' Uses the same colours as frmOrderDC: crimson for a sell order, blue otherwise.
        Me.BackColor = IIf(BSFlag = "S", Color.Crimson, Color.MediumBlue)
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "")
        ipOrdQty.Focus()
    End Sub

    Private Sub cmbRetention_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRetention.SelectedIndexChanged
        ipNoDays.Enabled = (cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD)
    End Sub

    ''' <summary>
    ''' Sends eOrderModReq (2002) or eSLOrderModReq (2031) of frmPendingOrders and waits for the
    ''' reply, as RemoveData does for a cancel.
    ''' </summary>
    Private Sub btnLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLimit.Click
        Dim SendArr() As Byte
        Dim ReplyArr() As Byte
        Dim TickArr() As Byte
        Dim ReqId, ReplyId, RetVal, PriceDenom, Days As Integer
        Dim oDays, oOrderId, oRet, oClient, oClType, oBS, oOrdType, oTick As Integer

        ' A delivery order takes its PriceDenom from SeriesDCArr, and any other order takes it
        ' from SeriesArr.
        PriceDenom = If(DCFlag, SeriesDCArr(Utility.FindSeriesDCArrIndex(SeriesId)).PriceDenom, SeriesArr(Utility.FindSeriesArrIndex(SeriesId)).PriceDenom)
        Days = IIf(cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD, CInt(ipNoDays.Value), 0)
        If SLFlag Then
            ReqId = PendOrdModiSLPackRqstId
            ReplyId = PendOrdModiSLPackRplyId
        Else
            ReqId = PendOrdModiPackRqstId
            ReplyId = PendOrdModiPackRplyId
        End If
        ' In a single-line If, both statements after the colon belong to Then. DCFlag replaces
        ' both ids but still uses the layout chosen by SLFlag.
        If DCFlag Then ReqId = 4002 : ReplyId = 4502

        SendArr = Utility.GetSendArr_New(ReqId)
        ' Contract, quantity and price sit at the eOrderModReq offsets in both layouts. For
        ' example, 250.50 with PriceDenom 100 is sent as 25050.
        Array.Copy(Utility.GetInt2ByteArr(SeriesId), 0, SendArr, frmPendingOrders.eOrderModReq.ContractId, frmPendingOrders.eOrderModReq.ContractId_Len)
        Array.Copy(Utility.GetInt2ByteArr(CInt(ipOrdQty.Value)), 0, SendArr, frmPendingOrders.eOrderModReq.OrdQty, frmPendingOrders.eOrderModReq.OrdQty_Len)
        Array.Copy(Utility.GetInt2ByteArr(CInt(Math.Round(CDec(ipOrdPrice.Value) * PriceDenom))), 0, SendArr, frmPendingOrders.eOrderModReq.OrdPrice, frmPendingOrders.eOrderModReq.OrdPrice_Len)
        If SLFlag Then
            ' Only the SL layout has a trigger price, scaled the same way as the order price.
            Array.Copy(Utility.GetInt2ByteArr(CInt(Math.Round(CDec(ipProtPrice.Value) * PriceDenom))), 0, SendArr, frmPendingOrders.eSLOrderModReq.ProtPrice, frmPendingOrders.eSLOrderModReq.ProtPrice_Len)
            ' The remaining fields sit at offsets that differ between the two layouts, so they are
            ' chosen here. The eOrderModReq lengths are used for both layouts.
            oDays = frmPendingOrders.eSLOrderModReq.OrdDays : oOrderId = frmPendingOrders.eSLOrderModReq.OrderId : oRet = frmPendingOrders.eSLOrderModReq.OrdRetention
            oClient = frmPendingOrders.eSLOrderModReq.ClientCd : oClType = frmPendingOrders.eSLOrderModReq.ClientType : oBS = frmPendingOrders.eSLOrderModReq.BSFlag
            oOrdType = frmPendingOrders.eSLOrderModReq.OrdType : oTick = frmPendingOrders.eSLOrderModReq.OrderTimeTick
        Else
            oDays = frmPendingOrders.eOrderModReq.OrdDays : oOrderId = frmPendingOrders.eOrderModReq.OrderId : oRet = frmPendingOrders.eOrderModReq.OrdRetention
            oClient = frmPendingOrders.eOrderModReq.ClientCd : oClType = frmPendingOrders.eOrderModReq.ClientType : oBS = frmPendingOrders.eOrderModReq.BSFlag
            oOrdType = frmPendingOrders.eOrderModReq.OrdType : oTick = frmPendingOrders.eOrderModReq.OrderTimeTick
        End If
        ' Days is written as a big-endian short, with 0 for any retention other than GTD.
        Array.Copy(Utility.GetShort2ByteArrBE(Days), 0, SendArr, oDays, frmPendingOrders.eOrderModReq.OrdDays_Len)
        ' PadR brings each text to its field length so the copied bytes fill the whole field.
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Utility.PadR(OrderId, frmPendingOrders.eOrderModReq.OrderId_Len)), 0, SendArr, oOrderId, frmPendingOrders.eOrderModReq.OrderId_Len)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Utility.PadR(cmbRetention.Text, frmPendingOrders.eOrderModReq.OrdRetention_Len)), 0, SendArr, oRet, frmPendingOrders.eOrderModReq.OrdRetention_Len)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Utility.PadR(ClientCd, frmPendingOrders.eOrderModReq.ClientCd_Len)), 0, SendArr, oClient, frmPendingOrders.eOrderModReq.ClientCd_Len)
        ' Single-character fields are stored as one byte holding the character code.
        SendArr(oClType) = Asc(ClientType)
        SendArr(oBS) = Asc(BSFlag)
        SendArr(oOrdType) = Asc(OrdType)
        ' BitConverter.GetBytes returns the platform's byte order, and the array passes through
        ' Utility.swaps before it is copied into the tick field.
        TickArr = BitConverter.GetBytes(Utility.GetTick())
        Utility.swaps(TickArr)
        Array.Copy(TickArr, 0, SendArr, oTick, frmPendingOrders.eOrderModReq.OrderTimeTick_Len)

        Start.PostUMSFetchArr.CQ_Append(SendArr, SendArr.GetLength(0))
        Me.Tag = New Button()
        RetVal = NIML_MsgBridge.DispatchMsg(SendArr, ReqId, ReplyId, Me, True, True)

        ' As in frmOrderDC, only a full-length send waits for the reply. The button is disabled
        ' until the reply comes.
        If RetVal = SendArr.Length Then
            btnLimit.Enabled = False
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Order Modification Sent, Waiting for Reply !")
            While Not Me.Tag.GetType.IsArray
                Application.DoEvents()
            End While
            ReplyArr = Me.Tag
            Me.Tag = Nothing
            btnLimit.Enabled = True
            Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
            ' Removes the reply id's registration once its reply has been taken from Tag.
            NIML_MsgBridge.RemoveMsgNode(ReplyId)
            ' On success, Close only hides the default instance, so btnChange can still read the
            ' new values from its controls. On failure the form stays open showing the reply
            ' status.
            If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                ConfFlag = True
                Me.Close()
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without a success leaves ConfFlag False, so the caller changes nothing.
        Me.Close()
    End Sub

End Class
