''' <summary>
''' Delivery (DC) order entry: a limit order in a contract of SeriesDCArr, sent as 4001 (reply
''' 4501) in frmOrder's eOrderReq layout. The opener sets FormType ("B" or "S") and FillSeriesId
''' and may fill ipOrdQty and ipOrdPrice (frmMWDCBBO.setOrderProp).
''' </summary>
Public Class frmOrderDC

    ''' <summary>
    ''' FormType "B" gives the buy caption and blue back colour, and any other value gives sell and
    ''' crimson. The same character goes out as the order side and is written to the pending DC
    ''' line.
    ''' </summary>
    Public FormType As Char
    ''' <summary>
    ''' FillSeriesId is looked up in SeriesDCArr for the label and the PriceDenom. It is sent as the
    ''' contract id and becomes the first field of the pending DC line.
    ''' </summary>
    Public FillSeriesId As Integer

    Private Sub frmOrderDC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Idx As Integer
        Utility.setFormPosition(Me)
        ' FindSeriesDCArrIndex gives -1 for an unknown id, and the series label then keeps its
        ' designer text.
        Idx = Utility.FindSeriesDCArrIndex(FillSeriesId)
        If Idx <> -1 Then lblSeriesName.Text = SeriesDCArr(Idx).SeriesCode
        Me.Text = IIf(FormType = "B", "Buy", "Sell") & " Order Entry (DC)"
        Me.BackColor = IIf(FormType = "B", Color.MediumBlue, Color.Crimson)
        ' The combo's item order matches frmOrder.eRetentionType, so this index preselects GFD.
        ' Setting it runs cmbRetention_SelectedIndexChanged, which leaves the days box disabled.
        cmbRetention.SelectedIndex = frmOrder.eRetentionType.GFD
        ' Selecting the first client type runs cmbClientType_SelectedIndexChanged, which sets up
        ' the client code box unless a bound client code exists.
        cmbClientType.SelectedIndex = 0
        ' A dealer bound to one client (log-on reply) trades for that client only.
        If Init.LPTM_ClientCode <> "" Then
            cmbClientType.Text = Init.LPTM_ClientType
            ipClientCode.Text = Init.LPTM_ClientCode
            cmbClientType.Enabled = False
            ipClientCode.Enabled = False
        End If
        ' A warning status with empty text clears the reply area before the first send.
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "")
    End Sub

    Private Sub frmOrderDC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window position that Utility.setFormPosition restores on the next Load.
        Utility.getFormPosition(Me)
    End Sub

    ''' <summary>As frmOrder: own account ("O") trades under the client code OWN; a client ("N") needs its code typed.</summary>
    Private Sub cmbClientType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClientType.SelectedIndexChanged
        ' A bound client code is never replaced or unlocked here.
        If Init.LPTM_ClientCode <> "" Then Exit Sub
        ipClientCode.Enabled = (cmbClientType.Text <> "O")
        ' Example: moving from "O" to "N" enables the box and turns "OWN" into an empty code, and
        ' moving back to "O" writes "OWN" again. A typed code other than OWN survives a change
        ' between non-"O" types.
        ipClientCode.Text = IIf(ipClientCode.Enabled, IIf(ipClientCode.Text = "OWN", "", ipClientCode.Text), "OWN")
    End Sub

    Private Sub cmbRetention_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRetention.SelectedIndexChanged
        ' The days box is enabled only for GTD. btnLimit sends 0 days for any other retention.
        ipNoDays.Enabled = (cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD)
    End Sub

    Private Sub btnLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLimit.Click
        Dim SendArr() As Byte
        Dim ReplyArr() As Byte
        Dim RetVal, PriceDenom, Days, Qty, Price As Integer
        Dim ClientCd, ClientType, OrderId, FinLine As String

        ClientCd = ipClientCode.Text.Trim
        ClientType = cmbClientType.Text.Trim
        Qty = CInt(ipOrdQty.Value)

        PriceDenom = SeriesDCArr(Utility.FindSeriesDCArrIndex(FillSeriesId)).PriceDenom
        ' Converts the decimal price to the integer the message carries. For example, 123.45 with
        ' PriceDenom 100 gives 12345. Math.Round on a Decimal rounds exact halves to even, so 12.5
        ' becomes 12.
        Price = CInt(Math.Round(CDec(ipOrdPrice.Value) * PriceDenom))
        Days = IIf(cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD, CInt(ipNoDays.Value), 0)
        ' Builds the 4001 request in frmOrder's eOrderReq layout as a limit ("L") order on the
        ' side given by FormType.
        SendArr = frmOrder.GetOrderReqArr(4001, False, FillSeriesId, Qty, Price, 0, Days, ClientCd, cmbRetention.Text, ClientType, "L", FormType)

        Start.PostUMSFetchArr.CQ_Append(SendArr, SendArr.GetLength(0))
        ' Tag holds a non-array object, so the wait loop below runs until an array, the reply, is
        ' stored in Tag. DispatchMsg receives this form together with reply id 4501.
        Me.Tag = New Button()
        ' Only a return equal to the request length counts as sent. Any other value takes the
        ' transmission-error branch.
        RetVal = NIML_MsgBridge.DispatchMsg(SendArr, 4001, 4501, Me, True, True)

        If RetVal = SendArr.Length Then
            ' The button stays disabled while DoEvents pumps messages, so a second click cannot
            ' send another order during the wait.
            btnLimit.Enabled = False
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Order Sent, Waiting for Reply !")
            ' The loop ends only when Tag holds an array. DoEvents keeps the form and the message
            ' handling running in the meantime.
            While Not Me.Tag.GetType.IsArray
                Application.DoEvents()
            End While
            ReplyArr = Me.Tag
            ' Clearing Tag lets the next click start again from a fresh placeholder.
            Me.Tag = Nothing
            btnLimit.Enabled = True
            Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
            NIML_MsgBridge.RemoveMsgNode(4501)
            ' An order is recorded as pending only when the reply reports success and the
            ' retention is not IOC.
            If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success _
                And cmbRetention.SelectedIndex <> frmOrder.eRetentionType.IOC Then
                ' The pending DC file keeps the line layout of frmDownload.savePendOrdDC_New; its
                ' last field is not part of the order entry and goes out as 0.
                OrderId = System.Text.Encoding.UTF8.GetString(ReplyArr, frmOrder.eOrderReply.OrderId, frmOrder.eOrderReply.OrderId_Len).Trim
                ' Both quantity fields get Qty because nothing of a new order has filled yet. The
                ' price is the integer sent, not the decimal typed. The time is the 8 characters
                ' from position 12 of Utility.GetTimeStr's result.
                FinLine = FillSeriesId & "|" & Qty & "|" & Qty & "|" & Price & "|" & Days & "|" & FormType & "|L|" & OrderId & "|" _
                    & cmbRetention.Text.Trim & "|" & ClientCd & "|" & ClientType & "|" & Chr(ReplyArr(frmOrder.eOrderReply.RRFlag)) & "|" _
                    & Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, frmOrder.eOrderReply.TimeStamp, frmOrder.eOrderReply.TimeStamp_Len), False), 12, 8) & "|0" & vbCrLf
                ' Append mode adds the line at the end of the file and creates the file if it does
                ' not exist.
                My.Computer.FileSystem.WriteAllText(PathStr & "\" & PendOrdDCFileName, FinLine, True)
            End If
        Else
            ' A failed send changes nothing else, and the button stays enabled for another try.
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
