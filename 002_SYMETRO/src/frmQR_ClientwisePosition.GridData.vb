Imports System.Math

Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the position grid from a 3561 reply: every packet carries its own record count at
    ''' 230, and 50-byte records (eClientOpenPosReplyDet) from 232. The client type goes into the
    ''' GroupId column, which groups and pairs the rows.
    ''' </summary>
    Public Function FillGridData(ByVal MainArr() As Byte)
        Dim PacketSize As Integer = Init.RepPacketSize_New
        Dim PtrVal, SeriesId, SIdx, TotBuy, TotSell As Integer
        Dim tDataRow As DataRow

        GridFillFlag = True
        tmpTable.Rows.Clear()
        For Packet As Integer = 0 To MainArr.Length \ PacketSize - 1
            For RecNo As Integer = 0 To GetNumber(MainArr, Packet * PacketSize + eClientOpenPosReply.ClientOpenPosDetCount, 2) - 1
                PtrVal = Packet * PacketSize + RecNo * eClientOpenPosReplyDet.TotalLen
                SeriesId = GetNumber(MainArr, PtrVal + eClientOpenPosReplyDet.ContractId, 4)
                SIdx = FindSeriesArrIndex(SeriesId)
                TotBuy = GetNumber(MainArr, PtrVal + eClientOpenPosReplyDet.TotBuyQty, 4)
                TotSell = GetNumber(MainArr, PtrVal + eClientOpenPosReplyDet.TotSellQty, 4)

                tDataRow = tmpTable.NewRow
                tDataRow("GroupId") = System.Text.Encoding.UTF8.GetString(MainArr, PtrVal + eClientOpenPosReplyDet.ClientType, 1).Trim
                tDataRow("ClientCode") = GetZTString(System.Text.Encoding.UTF8.GetString(MainArr, PtrVal + eClientOpenPosReplyDet.ClientCd, eClientOpenPosReplyDet.ClientCd_Len)).Trim
                tDataRow("TotBuyQuantity") = TotBuy
                tDataRow("BuyQuantity") = GetNumber(MainArr, PtrVal + eClientOpenPosReplyDet.BuyQty, 4)
                tDataRow("TotSellQuantity") = TotSell
                tDataRow("SellQuantity") = GetNumber(MainArr, PtrVal + eClientOpenPosReplyDet.SellQty, 4)
                tDataRow("NetQuantity") = TotBuy - TotSell
                tDataRow("BlockedQty") = GetNumber(MainArr, PtrVal + eClientOpenPosReplyDet.BlockedQty, 4)
                tDataRow("SeriesId") = SeriesId
                tDataRow("RemQty") = Abs(TotBuy - TotSell)
                If SIdx <> -1 Then
                    tDataRow("Symbol") = SeriesArr(SIdx).SeriesCode
                    tDataRow("ProductCode") = SeriesArr(SIdx).ProdCode
                    tDataRow("AssetCode") = GetAssetCode(SeriesArr(SIdx).ProdId)
                    If IsDate(SeriesArr(SIdx).SeriesExpDate) Then tDataRow("Maturity") = CDate(SeriesArr(SIdx).SeriesExpDate)
                    tDataRow("CallPut") = SeriesArr(SIdx).Call_Put
                    tDataRow("StrikePrice") = IIf(SeriesArr(SIdx).StrikePrice = 0, "", Format(SeriesArr(SIdx).StrikePrice, "0.00"))
                End If
                tmpTable.Rows.Add(tDataRow)
            Next
        Next
        GridFillFlag = False
    End Function

    ''' <summary>
    ''' Price at which a client holds a spread of two contracts: far leg less near leg. Carried
    ''' quantity counts at the close spread (SpreadPrice), the quantity paired by today's trades
    ''' (TradeBook; "S" buys the near leg and sells the far one, "U" the reverse) at the traded
    ''' prices. With DailyFlag only today's paired quantity counts, and SpreadQty becomes it.
    ''' </summary>
    Public Function CalcCurrSpreadPrice(ByVal BadlaType As String, ByVal NrMthSeriesId As Integer, ByVal FrMthSeriesId As Integer, ByVal ClientCode As String, ByRef SpreadQty As Integer, ByVal SpreadPrice As Decimal, ByVal DailyFlag As Boolean) As Decimal
        Dim NrQty, FrQty, TodayQty As Integer
        Dim NrVal, FrVal, TodayPrice As Decimal
        Dim NrSide As String = If(BadlaType = "S", "B", "S")

        For Each tRow As DataRow In dsCLRM.Tables("TradeBook").Rows
            If tRow("ClientCode").ToString.Trim <> ClientCode.Trim Then Continue For
            If tRow("ContractId") = NrMthSeriesId And tRow("BuySellFlag").ToString = NrSide Then
                NrQty += tRow("Quantity")
                NrVal += tRow("Quantity") * tRow("Price")
            ElseIf tRow("ContractId") = FrMthSeriesId And tRow("BuySellFlag").ToString <> NrSide Then
                FrQty += tRow("Quantity")
                FrVal += tRow("Quantity") * tRow("Price")
            End If
        Next

        TodayQty = Min(Min(NrQty, FrQty), If(DailyFlag, Integer.MaxValue, SpreadQty))
        If TodayQty > 0 Then TodayPrice = FrVal / FrQty - NrVal / NrQty
        If DailyFlag Then
            SpreadQty = TodayQty
            Return IIf(TodayQty > 0, TodayPrice, SpreadPrice)
        End If
        If SpreadQty = 0 Then Return SpreadPrice
        Return Math.Round((TodayQty * TodayPrice + (SpreadQty - TodayQty) * SpreadPrice) / SpreadQty, 2)
    End Function

    ''' <summary>
    ''' Squares off the position of a grid row with a limit order (1201) on the other side for its
    ''' net quantity: at the best opposite price (BestPriceFlag), or at the price deep enough in the
    ''' market picture to fill the whole quantity. An accepted order goes into the pending order
    ''' file.
    ''' </summary>
    Public Function SquareOffOrder(ByVal RowIdx As Integer, ByVal BestPriceFlag As Boolean) As Boolean
        Dim SendArr(), ReplyArr() As Byte
        Dim ClientCode, ClientType, BuySell As String
        Dim SeriesId, NetQty, Price, MWIdx As Integer

        With MainGrid.Sheets(0)
            ClientCode = .Cells(RowIdx, cMainGrid.ClientCode).Text.Trim
            ClientType = .Cells(RowIdx, cMainGrid.GroupId).Text.Trim
            SeriesId = Val(.Cells(RowIdx, cMainGrid.SeriesId).Value & "")
            NetQty = Val(.Cells(RowIdx, cMainGrid.NetQuantity).Value & "")
        End With
        MWIdx = GetMWArrIdx(SeriesId)
        If MWIdx = -1 Then Return False
        BuySell = If(NetQty > 0, "S", "B")
        If BestPriceFlag Then
            Price = IIf(NetQty > 0, MWArr(MWIdx).BBOArr(0).BuyPrice, MWArr(MWIdx).BBOArr(0).SellPrice)
        Else
            Price = GetBestPrice(NetQty, SeriesId)
        End If

        SendArr = GetSendArr(1201)
        Array.Copy(GetInt2ByteArr(SeriesId), 0, SendArr, cSendArrOffset + 0, 4)
        Array.Copy(GetInt2ByteArr(Abs(NetQty)), 0, SendArr, cSendArrOffset + 4, 4)
        Array.Copy(GetInt2ByteArr(Price), 0, SendArr, cSendArrOffset + 8, 4)
        Array.Copy(GetInt2ByteArr(Abs(NetQty)), 0, SendArr, cSendArrOffset + 12, 4)
        Array.Copy(GetShort2ByteArr(0), 0, SendArr, cSendArrOffset + 16, 2)
        Array.Copy(GetShort2ByteArr(1), 0, SendArr, cSendArrOffset + 18, 2)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Space(16)), 0, SendArr, cSendArrOffset + 20, 16)
        If ClientType = "O" Then ClientCode = "own"
        Array.Copy(System.Text.Encoding.UTF8.GetBytes(Strings.Left(ClientCode, 12).PadRight(12, Chr(0))), 0, SendArr, cSendArrOffset + 36, 12)
        Array.Copy(System.Text.Encoding.UTF8.GetBytes("GFD"), 0, SendArr, cSendArrOffset + 48, 3)
        SendArr(cSendArrOffset + 51) = 0
        SendArr(cSendArrOffset + 52) = Asc(If(ClientType = "", "N", ClientType))
        SendArr(cSendArrOffset + 53) = Asc("P")
        SendArr(cSendArrOffset + 54) = Asc(BuySell)
        SendArr(cSendArrOffset + 55) = Asc("N")
        SendArr(cSendArrOffset + 56) = Asc("N")

        Tag = New Button
        SocketRcvArr = New Byte() {}
        If NIML_MsgBridge.DispatchMsg(SendArr, 1201, 1301, Me, False, True) <> SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
            Return False
        End If
        ' The request was encrypted in place for sending; SaveToFile reads it in the clear.
        DecryptSendArr(SendArr)
        UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Square Off Order Sent, Waiting for Reply !")
        ExitFlag = False
        Timer1.Start()
        While Not ExitFlag And Not Tag.GetType.IsArray
            Application.DoEvents()
        End While
        Timer1.Stop()
        NIML_MsgBridge.RemoveMsgNode(1301)
        ReplyArr = SocketRcvArr
        If ReplyArr.Length = 0 Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "No reply to the Square Off Order !")
            Return False
        End If
        If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) <> eFBStatus.eFBStatus_Success Then Return False
        SaveToFile(SendArr, ReplyArr, ClientType, BuySell)
        Return True
    End Function

    ''' <summary>
    ''' Square off the active row at the best price.
    ''' </summary>
    Private Sub SquareOffOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SquareOffOrderToolStripMenuItem.Click
        Dim ActRow As Integer = MainGrid.Sheets(0).ActiveRowIndex
        If ActRow = -1 Then Exit Sub
        SquareOffOrder(ActRow, True)
    End Sub

End Class
