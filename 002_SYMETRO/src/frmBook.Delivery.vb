Imports System.IO

''' <summary>
''' The delivery pending book changes (frmOrderMod, 4002) and removes (4003, eOrderDelReq) the
''' order of the active row, as frmPendingOrders does; DL_PEND_ORD_DC.dat then takes the new line
''' or loses it.
''' </summary>
Partial Class frmBook

    Friend WithEvents btnChange As Button
    Friend WithEvents btnRemove As Button

    ''' <summary>The pending DC file's line of the active row's order (column 7, Order Id).</summary>
    Private Function DCLine() As String()
        ' Returns Nothing when the grid is empty or has no active row.
        If MainGrid.ActiveSheet.RowCount = 0 Or MainGrid.ActiveSheet.ActiveRowIndex = -1 Then Return Nothing
        Dim OrderId As String = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, 7).Text.Trim
        ' Lines with fewer than 8 fields are skipped. FirstOrDefault gives Nothing when no Order
        ' Id matches, and both callers test for that.
        Return (From Line In File.ReadAllLines(PathStr & "\" & PendOrdDCFileName) Select F = Line.Split("|"c) Where F.Length > 7 AndAlso F(7) = OrderId).FirstOrDefault()
    End Function

    Private Sub SaveDCLine(ByVal OrderId As String, ByVal NewLine As String)
        Dim Lines As New List(Of String)
        For Each Line As String In File.ReadAllLines(PathStr & "\" & PendOrdDCFileName)
            ' Every line whose eighth field matches is replaced. Passing "" as NewLine removes the
            ' line, and blank lines already in the file are dropped too.
            If Line.Split("|"c).Length > 7 AndAlso Line.Split("|"c)(7) = OrderId Then Line = NewLine
            If Line <> "" Then Lines.Add(Line & vbCrLf)
        Next
        File.WriteAllText(PathStr & "\" & PendOrdDCFileName, String.Concat(Lines))
        ' Rewrites the whole file with CrLf after each line, then clicks Query so the grid reloads
        ' from it.
        btnQuery.PerformClick()
    End Sub

    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim F() As String = DCLine()
        If F Is Nothing Then Exit Sub
        With frmOrderMod
            .ModiFormRef = Nothing : .DCFlag = True
            .SeriesId = Val(F(0)) : .OrderId = F(7) : .OrdType = F(6) : .BSFlag = F(5) : .ClientCd = F(9) : .ClientType = F(10)
            ' The file stores the price in integer units. Dividing by the series' PriceDenom gives
            ' the value shown in the dialog, and the number of days is never less than 1.
            .ipOrdQty.Value = Val(F(2)) : .ipOrdPrice.Value = Val(F(3)) / PriceDenom(Val(F(0))) : .ipProtPrice.Value = 0
            .cmbRetention.SelectedIndex = .cmbRetention.FindStringExact(F(8)) : .ipNoDays.Value = Math.Max(1, CInt(Val(F(4))))
            .lblSeriesName.Text = IIf(F(5) = "B", "Buy", "Sell") & "  " & ContractCode(Val(F(0))) & "  [" & F(7) & "]"
            .ShowDialog()
            .DCFlag = False
        End With
        If Not frmOrderMod.ConfFlag Then Exit Sub
        ' Original and pending quantity both take the new quantity.
        F(1) = frmOrderMod.ipOrdQty.Value
        F(2) = F(1)
        ' The price is converted back to integer units: 12.34 with a denominator of 100 becomes
        ' 1234. The number of days is kept only for GTD and is 0 otherwise.
        F(3) = CInt(Math.Round(CDec(frmOrderMod.ipOrdPrice.Value) * PriceDenom(Val(F(0)))))
        F(4) = IIf(frmOrderMod.cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD, CInt(frmOrderMod.ipNoDays.Value), 0)
        F(8) = frmOrderMod.cmbRetention.Text.Trim
        SaveDCLine(F(7), String.Join("|", F))
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, frmOrderMod.lblReplyText.Text)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim F() As String = DCLine()
        If F Is Nothing Then Exit Sub
        Dim MsgReq() As Byte = Utility.GetSendArr_New(4003)
        Array.Copy(Utility.GetInt2ByteArr(Val(F(0))), 0, MsgReq, frmPendingOrders.eOrderDelReq.ContractId, frmPendingOrders.eOrderDelReq.ContractId_Len)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(F(7)), 0, MsgReq, frmPendingOrders.eOrderDelReq.OrderId, F(7).Length)
        MsgReq(frmPendingOrders.eOrderDelReq.BSFlag) = Asc(F(5))
        MsgReq(frmPendingOrders.eOrderDelReq.OrdType) = Asc(F(6))
        Start.PostUMSFetchArr.CQ_Append(MsgReq, MsgReq.GetLength(0))
        ' Tag holds a Button as a placeholder. The loop below waits until the 4503 reply,
        ' dispatched to this form, replaces it with a byte array.
        Me.Tag = New Button()
        If NIML_MsgBridge.DispatchMsg(MsgReq, 4003, 4503, Me, True, True) <> MsgReq.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
            Exit Sub
        End If
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Pending Order Delete Query Sent, Waiting for Reply !")
        ' Application.DoEvents keeps the window responsive while waiting. If the form is closed,
        ' the reply registration is removed and nothing is changed.
        While Not Me.Tag.GetType.IsArray And Not Me.IsDisposed
            Application.DoEvents()
        End While
        If Me.IsDisposed Then
            NIML_MsgBridge.RemoveMsgNode(4503)
            Exit Sub
        End If
        Dim Reply() As Byte = Me.Tag
        Me.Tag = Nothing
        Start.PostUMSFetchArr.CQ_Append(Reply, Reply.GetLength(0))
        NIML_MsgBridge.RemoveMsgNode(4503)
        ' Only a reply reported as success removes the order's line from the file.
        If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Reply) = eFBStatus.eFBStatus_Success Then SaveDCLine(F(7), "")
    End Sub

End Class
