''' <summary>
''' Spread order entry. A spread order is not sent to the server: it is stored in the SpreadOrders
''' table of the spread-order database (Init.Cn), where Utility.MatchSpreadOrder picks it up and
''' sends its two legs when the depth allows. Spread type "S" (sidha) buys the near month and sells
''' the far month, "U" (ulta) the reverse. The opener may set SeriesId (a spread series) and
''' frmMWW, the market watch the window sits under (Utility.setFormPosition).
''' </summary>
Public Class frmOrderSpread

    Public frmMWW As frmMarketwatch
    Public SeriesId As Integer

    Private Sub frmOrderSpread_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Utility.setFormPosition(Me)
        If SpreadSeriesArr IsNot Nothing Then
            For i = 0 To SpreadSeriesArr.Length - 1
                cmbSeries.Items.Add(SpreadSeriesArr(i).SeriesCode)
                If SpreadSeriesArr(i).SeriesId = SeriesId Then cmbSeries.SelectedIndex = i
            Next
        End If
        cmbSpreadType.SelectedIndex = 0
        cmbRetention.SelectedIndex = frmOrder.eRetentionType.GFD
        cmbClientType.SelectedIndex = 0
        ' A dealer bound to one client (log-on reply) trades for that client only.
        If Init.LPTM_ClientCode <> "" Then
            cmbClientType.Text = Init.LPTM_ClientType
            ipClientCode.Text = Init.LPTM_ClientCode
            cmbClientType.Enabled = False
            ipClientCode.Enabled = False
        End If
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "")
    End Sub

    Private Sub frmOrderSpread_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Utility.getFormPosition(Me)
    End Sub

    Private Sub cmbRetention_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRetention.SelectedIndexChanged
        ipNoDays.Enabled = (cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD)
    End Sub

    Private Sub btnLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLimit.Click
        Dim Idx, Qty As Integer
        Dim OrderId, InsStr As String
        Dim Cmd As OleDb.OleDbCommand

        Idx = cmbSeries.SelectedIndex
        Qty = CInt(ipOrdQty.Value)
        If Idx = -1 Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Select a Spread Contract !")
            Exit Sub
        End If

        OrderId = Utility.GetOrderId(SpreadSeriesArr(Idx).SeriesId)
        InsStr = "INSERT INTO SpreadOrders(BadlaType, SpreadSeriesId, NrMthSeriesId, NrMthSeriesPrice, FrMthSeriesId, FrMthSeriesPrice, Qty, RemQty, Price, ClientType, ClientCode, Retention, Days, OrdType, OrdDateTime, UnderProcessFlag, TraderCode, MemberCode, OrderId, LastGroupNo, DelFlag)"
        InsStr += " VALUES(@BadlaType, @SpreadSeriesId, @NrMthSeriesId, @NrMthSeriesPrice, @FrMthSeriesId, @FrMthSeriesPrice, @Qty, @RemQty, @Price, @ClientType, @ClientCode, @Retention, @Days, @OrdType, @OrdDateTime, @UnderProcessFlag, @TraderCode, @MemberCode, @OrderId, @LastGroupNo, @DelFlag)"
        Cmd = New OleDb.OleDbCommand(InsStr, Cn)
        ' OLE DB binds by position: the values follow the order of VALUES.
        Cmd.Parameters.AddWithValue("@BadlaType", IIf(cmbSpreadType.SelectedIndex = 1, "U", "S"))
        Cmd.Parameters.AddWithValue("@SpreadSeriesId", SpreadSeriesArr(Idx).SeriesId)
        Cmd.Parameters.AddWithValue("@NrMthSeriesId", SpreadSeriesArr(Idx).NrMthSeriesId)
        Cmd.Parameters.AddWithValue("@NrMthSeriesPrice", 0D)
        Cmd.Parameters.AddWithValue("@FrMthSeriesId", SpreadSeriesArr(Idx).FrMthSeriesId)
        Cmd.Parameters.AddWithValue("@FrMthSeriesPrice", 0D)
        Cmd.Parameters.AddWithValue("@Qty", Qty)
        Cmd.Parameters.AddWithValue("@RemQty", Qty)
        Cmd.Parameters.AddWithValue("@Price", CDec(ipOrdPrice.Value))
        Cmd.Parameters.AddWithValue("@ClientType", cmbClientType.Text.Trim)
        Cmd.Parameters.AddWithValue("@ClientCode", ipClientCode.Text.Trim)
        Cmd.Parameters.AddWithValue("@Retention", cmbRetention.Text.Trim)
        Cmd.Parameters.AddWithValue("@Days", IIf(cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD, CInt(ipNoDays.Value), 0))
        Cmd.Parameters.AddWithValue("@OrdType", "L")
        Cmd.Parameters.Add(New OleDb.OleDbParameter("@OrdDateTime", OleDb.OleDbType.Date))
        Cmd.Parameters("@OrdDateTime").Value = Now
        Cmd.Parameters.AddWithValue("@UnderProcessFlag", False)
        Cmd.Parameters.AddWithValue("@TraderCode", TraderCd)
        Cmd.Parameters.AddWithValue("@MemberCode", MemberCd)
        Cmd.Parameters.AddWithValue("@OrderId", OrderId)
        Cmd.Parameters.AddWithValue("@LastGroupNo", 0)
        Cmd.Parameters.AddWithValue("@DelFlag", False)
        Try
            Cmd.ExecuteNonQuery()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Spread Order Saved, Order Id : " & OrderId)
        Catch ex As Exception
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
