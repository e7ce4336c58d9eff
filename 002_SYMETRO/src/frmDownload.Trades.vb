Imports FarPoint.Win.Spread
Imports System.Text

Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decodes the DC trade reply, adds each row to the MWDCArr totals and overwrites the DC trade
    ''' file. Totals are only ever added to here, so a second call with the same reply doubles them.
    ''' </summary>
    Private Sub saveTradesDC_New(ByRef ReplyArr() As Byte)
        ''--- message layouts to check that total length of message matches

        Dim i As Integer
        Dim RowIndex As Integer
        Dim NoOfRows As Integer
        Dim RepPtr As Integer
        Dim packetNo As Integer
        Dim tempstr As String
        Dim tempId As Integer
        Dim SeriesIndex As Integer

        ''--- one descriptor message will be received for all rows received in the reply
        NoOfRows = Utility.GetDLRows_New(ReplyArr, 230)

        RowIndex = 72     ''--- starting point of message + total desc size -e.g 54 + 18
        tempstr = ""
        RepPtr = 0

        For i = 1 To NoOfRows
            ''--- repRecord is embedded in the reply
            ''--- one record rep data length = 119 bytes
            ''--- for every row after 3, the RepPtr needs to be set at the beginning of a fresh reply
            packetNo = Int((i - 1) / 3)
            ' Record i sits in packet Int((i - 1) / 3), at slot i - 1 - 3 * packetNo. Each packet
            ' is RepPacketSize_New bytes and holds three 119-byte records. For i = 5: packetNo = 1
            ' and RepPtr = RepPacketSize_New + 119. Fields start 232 bytes past RepPtr.
            RepPtr = (packetNo * Init.RepPacketSize_New) + ((i - (packetNo * 3)) - 1) * 119
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232, 4).ToString & "|"
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4, 25) & "|"
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4).ToString & "|"
            ' This column reads the price with BitConverter.ToInt32 in machine byte order. The
            ' totals below read the same four bytes through GetNumberBoth.
            tempstr &= BitConverter.ToInt32(ReplyArr, RepPtr + 232 + 4 + 25 + 4).ToString & "|"
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4, 4).ToString & "|"
            tempstr &= (System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4, 25)) & "|"
            ' Only characters 12 to 19 of GetTimeStr's result are kept here. The last column keeps
            ' characters 1 to 10.
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25, 8), False), 12, 8) & "|" 'Transaction time 
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8, 8), False), 12, 8) & "|" 'Order time 
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8, 25) & "|" 'client code
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25, 1) & "|"
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1, 1) & "|"
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1, 1) & "|"
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1 + 1, 1) & "|"
            ' This date part comes from the order time stamp at record offset 74, not from the
            ' transaction time at 66.
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8, 8), False), 1, 10) & "|" 'Time of the day'
            ' The offsets add up to 115, so this four-byte field fills the record to exactly 119
            ' bytes.
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1 + 1 + 1 + 2 + 2, 4).ToString 'TradeInvestType
            tempstr &= vbCrLf
            tempId = Utility.GetNumber(ReplyArr, RepPtr + 232, 4)
            SeriesIndex = Utility.FindSeriesDCId(tempId)
            If (SeriesIndex >= 0) Then    'Update the BuyValue and SellValue for the tick
                ' Only "B" counts as a buy. Any other byte, including a blank, is added to the
                ' sell totals.
                If System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1, 1) = "B" Then
                    Init.MWDCArr(SeriesIndex).TotBuyQty += Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)
                    ' Quantity and price are widened to Long before multiplying. For example, 1000
                    ' × 250000 × 10 = 2,500,000,000, which is past Int32. The price here is the
                    ' raw wire value, not divided by PriceDenom.
                    Init.MWDCArr(SeriesIndex).TotBuyVal += (CLng(Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)) _
                                                            * CLng(Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 25 + 4, 4)) * Convert.ToInt64(Init.MWDCArr(SeriesIndex).Multiplier))

                Else
                    Init.MWDCArr(SeriesIndex).TotSellQty += Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)
                    Init.MWDCArr(SeriesIndex).TotSellVal += (CLng(Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)) _
                                                             * CLng(Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 25 + 4, 4)) * Convert.ToInt64(Init.MWDCArr(SeriesIndex).Multiplier))
                End If
            End If
        Next i
        ''' write tempstr to file Init.TradeFileDC
        My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + Init.TradeFileDCName, tempstr, False)

    End Sub

    Private Sub DL_Trades_New()
        Dim tempAr() As Byte
        Dim RetVal As Integer
        Dim ReplyArr() As Byte

        UMSRouteObj = New UMSRoute
        CurrReq = 3506
        ' The route is registered before sending, so type 1605 messages during the wait reach it.
        ' It is removed at the end on both the sent and the failed paths.
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON) ' MESSAGE TYPE TRADE
        Init.NIML_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        ' Colours mean: Gold while waiting, Gold and Yellow toggling for each chunk, GreenYellow
        ' on success or no records, and Red on failure.
        Label3.ForeColor = Color.Gold
        lblTrades.BackColor = Color.Gold
        lblTrades.Refresh()

        tempAr = Utility.GetSendArr_New(3006) ' new
        Dim MyLongArr_New As Byte() = Utility.GetInt2ByteArr(0)
        ' Bytes 70 to 73 of the request are overwritten with GetInt2ByteArr(0), so the request
        ' array must be at least 74 bytes long.
        Array.Copy(MyLongArr_New, 0, tempAr, 70, 4)

        ' Tag must hold a non-array object before dispatch. The wait loop calls Me.Tag.GetType(),
        ' which fails on Nothing, and a leftover array would be appended as reply data.
        Me.Tag = New Button
        ' This is emptied before dispatch, so an empty array after the wait means no reply came
        ' for this request rather than bytes from an earlier one.
        Init.SocketRcvArr = New Byte() {}
        RetVal = Init.NIML_MsgBridge.DispatchMsg(tempAr, 3006, 3506, Me, False, True)
        ' DispatchMsg must report the full request length. Any other count is treated as a send
        ' failure, and no reply is awaited.
        If RetVal = tempAr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Trades Query Sent, Waiting for Reply !")
            ''''''''''''''''''''''''''''''
            Dim TempRcvdArr() As Byte
            ExitFlag = False
            Dim ReplyReceived As Boolean = False
            ' The loop runs until ExitFlag becomes True. Nothing in this loop sets it, so it must
            ' change during DoEvents. There is no timeout.
            While (ExitFlag = False)
                ' The reply arrives when Me.Tag becomes a Byte array. Putting a new Button back
                ' marks the chunk as taken, so it is not appended twice.
                If Me.Tag.GetType().IsArray Then
                    TempRcvdArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If Not ReplyReceived Then
                        ' ReDim Preserve on a Nothing array just allocates it. Later chunks go to
                        ' the tail: 100 then 50 bytes give 150, with the second chunk copied from
                        ' index 100.
                        ReDim Preserve ReplyArr(TempRcvdArr.GetLength(0) - 1)
                        Array.Copy(TempRcvdArr, 0, ReplyArr, 0, TempRcvdArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + TempRcvdArr.GetLength(0) - 1)
                        Array.Copy(TempRcvdArr, 0, ReplyArr, ReplyArr.GetLength(0) - TempRcvdArr.GetLength(0), TempRcvdArr.GetLength(0))
                    End If
                    ReplyReceived = True
                    ''''''''''''''''''''''''''''''
                    If lblTrades.BackColor = Color.Gold Then
                        lblTrades.BackColor = Color.Yellow
                        lblTrades.Refresh()
                    Else
                        lblTrades.BackColor = Color.Gold
                        lblTrades.Refresh()
                    End If
                    ''''''''''''''''''''''''''''''

                End If
                System.Windows.Forms.Application.DoEvents()
            End While
            ' The rows decoded below come from Init.SocketRcvArr, not from the chunks gathered in
            ' the loop.
            ReplyArr = Init.SocketRcvArr
            ReplyReceived = IIf(ReplyArr.Length = 0, False, True)
            ' This must use the same reply code that was passed to DispatchMsg.
            Init.NIML_MsgBridge.RemoveMsgNode(3506)
            If ReplyReceived Then
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ReplyReceived Then saveTrades_New(ReplyArr)
                    lblTrades.BackColor = Color.GreenYellow
                    lblTrades.Text = TickSign
                    lblTrades.Refresh()
                Else
                    ' On a non-success status, a value of 1 at offset 59 means the server has no
                    ' records. The label then shows success, and the save still runs with no rows.
                    If Utility.GetNumber(ReplyArr, 59, 4) = 1 Then ''''''' to indicate that there are no records on BR side
                        lblTrades.BackColor = Color.GreenYellow
                        lblTrades.Text = TickSign
                    Else
                        lblTrades.BackColor = Color.Red
                    End If
                    lblTrades.Refresh()
                    ' A zero-length array is passed so the save routine still runs. TradeBook is
                    ' cleared before the row count is read.
                    ReDim ReplyArr(-1)
                    saveTrades_New(ReplyArr)
                End If
            Else
                lblTrades.BackColor = Color.GreenYellow
                lblTrades.Text = TickSign
                lblTrades.Refresh()
                ReDim ReplyArr(-1)
                saveTrades_New(ReplyArr)
            End If
        Else
            lblTrades.BackColor = Color.Red
            lblTrades.Refresh()

            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        ' The caption colour and the route removal run on both the sent and the failed paths.
        Label3.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' Clears TradeBook, then writes each row to the trade file and adds it to the MWArr totals.
    ''' Rows with an accepted client code also become a TradeBook row. The MWArr totals are never
    ''' reset here.
    ''' </summary>
    Private Sub saveTrades_New(ByRef ReplyArr() As Byte)
        ''--- message layouts to check that total length of message matches
        Dim i As Integer
        Dim RowIndex As Integer
        Dim NoOfRows As Integer
        Dim RepPtr As Integer
        Dim packetNo As Integer
        Dim tempstr As String
        Dim tempId As Integer
        Dim SeriesIndex As Integer

        Dim TradeDT As DataTable = dsCLRM.Tables("TradeBook")
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        TradeDT.Clear()
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        ''--- one descriptor message will be received for all rows received in the reply
        NoOfRows = Utility.GetDLRows_New(ReplyArr, 230)

        RowIndex = 72     ''--- starting point of message + total desc size -e.g 54 + 18
        tempstr = ""
        RepPtr = 0

        Dim newRow As DataRow
        For i = 1 To NoOfRows
            ''--- repRecord is embedded in the reply
            ''--- one record rep data length = 115 bytes
            ''--- for every row after 4, the RepPtr needs to be set at the beginning of a fresh reply
            packetNo = Int((i - 1) / 4)
            ' This uses the same paging with four 115-byte records per packet. For i = 6: packetNo
            ' = 1, slot 1, and RepPtr = RepPacketSize_New + 115. The fields read here end at
            ' record offset 110, so the last four bytes of each record are not read.
            RepPtr = (packetNo * Init.RepPacketSize_New) + ((i - (packetNo * 4)) - 1) * 115
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232, 4).ToString & "|" 'Contract Id
            tempstr &= (System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4, 25)) & "|" 'Transaction ID
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4).ToString & "|" 'Quantity
            tempstr &= Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 25 + 4, 4).ToString & "|" 'Trade Price
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4, 4).ToString & "|" 'Reason ID
            tempstr &= (System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4, 25)) & "|" 'Order ID
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25, 8), False), 12, 8) & "|" 'Transaction time 
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8, 8), False), 12, 8) & "|" 'Order time 
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8, 25) & "|" 'client code
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25, 1) & "|" 'client type
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1, 1) & "|" 'Buy-Sell indicator
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1, 1) & "|" 'order type : G =>good for day,  f=> partial on day
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1 + 1, 1) & "|" 'Order status : F => full filled , P=>partial 
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8, 8), False), 1, 10) 'Time of the day'
            tempstr &= vbCrLf
            tempId = Utility.GetNumber(ReplyArr, RepPtr + 232, 4)
            SeriesIndex = Utility.FindSeriesId(tempId)
            If (SeriesIndex >= 0) Then    'Update the BuyValue and SellValue for the tick
                If System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1, 1) = "B" Then
                    Init.MWArr(SeriesIndex).TotBuyQty += Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)
                    Init.MWArr(SeriesIndex).TotBuyVal += (CLng(Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)) _
                          * CLng(Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 25 + 4, 4)) * Convert.ToInt64(Init.MWArr(SeriesIndex).Multiplier))

                Else
                    Init.MWArr(SeriesIndex).TotSellQty += Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)
                    Init.MWArr(SeriesIndex).TotSellVal += (CLng(Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)) _
                          * CLng(Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 25 + 4, 4)) * Convert.ToInt64(Init.MWArr(SeriesIndex).Multiplier))
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''Add the BEset price to the dataset' tradesdatset 
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            ''''''''Add to the TradeBook dataset here
            SeriesIndex = Utility.FindSeriesArrIndex(tempId)
            ' Only rows with a known series that pass IsValidClientCode reach TradeBook. The file
            ' and the totals take every row.
            If SeriesIndex >= 0 AndAlso IsValidClientCode(CType(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8, 25), String).Trim, Chr(ReplyArr(RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25))) Then
                newRow = TradeDT.NewRow()
                newRow("ContractId") = Utility.GetNumber(ReplyArr, RepPtr + 232, 4)
                newRow("TradeId") = CType(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4, 25), String).Trim
                newRow("Quantity") = Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25, 4)
                ' The raw price is scaled by PriceDenom. For example, 12345 with PriceDenom 100
                ' gives 123.45.
                newRow("Price") = Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 25 + 4, 4) / Init.SeriesArr(SeriesIndex).PriceDenom
                ' For example, 10 × 123.45 × multiplier 5 = 6172.5, rounded to two decimals.
                newRow("TradeValue") = Math.Round(Convert.ToDouble(newRow("Quantity").ToString) * Convert.ToDouble(newRow("Price").ToString) * Init.SeriesArr(SeriesIndex).Multiplier, 2)
                newRow("ReasonId") = Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4, 4)
                newRow("OrderId") = CType(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4, 25), String).Trim
                newRow("TimeStamp") = Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25, 8), False)
                newRow("OrderTimeStamp") = Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8, 8), False)
                newRow("ClientCode") = CType(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8, 25), String).Trim
                newRow("ClientType") = Chr(ReplyArr(RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25))
                newRow("BuySellFlag") = Chr(ReplyArr(RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1))
                newRow("OrderType") = Chr(ReplyArr(RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1))
                newRow("Status") = Chr(ReplyArr(RepPtr + 232 + 4 + 25 + 4 + 4 + 4 + 25 + 8 + 8 + 25 + 1 + 1 + 1))
                TradeDT.Rows.Add(newRow)
            End If

        Next 'descriptor loop
        ''' write tempstr to file Init.TradeFileName
        My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + Init.TradeFileName, tempstr, False)

    End Sub

    'To prepare structures for saving the data for Trades.
    Private Sub DL_Trades()
        Dim tempAr() As Byte
        Dim RetVal As Integer
        Dim ReplyArr() As Byte

        UMSRouteObj = New UMSRoute
        CurrReq = 1506
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON) '' message type for trade
        Init.NIML_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        ''--- set the DL button caption to yellow on black 
        Label3.ForeColor = Color.Gold
        lblTrades.BackColor = Color.Yellow
        lblTrades.Refresh()

        ''--- send the request to server
        tempAr = Utility.GetSendArr(1406)

        Me.Tag = New Button
        Init.SocketRcvArr = New Byte() {}
        RetVal = Init.NIML_MsgBridge.DispatchMsg(tempAr, 1406, 1506, Me, False, True)
        If RetVal = tempAr.Length Then
            ''--- SEND SUCCESSFUL ==> WAIT FOR REPLY
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Trades Query Sent, Waiting for Reply !")
            Dim TempRcvdArr() As Byte

            ''--- ExitFlag is set to true in the DispatchMsg() when the reply is received
            ExitFlag = False

            Dim ReplyReceived As Boolean = False
            While (ExitFlag = False)
                If Me.Tag.GetType().IsArray Then
                    TempRcvdArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If Not ReplyReceived Then
                        ReDim Preserve ReplyArr(TempRcvdArr.GetLength(0) - 1)
                        Array.Copy(TempRcvdArr, 0, ReplyArr, 0, TempRcvdArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + TempRcvdArr.GetLength(0) - 1)
                        Array.Copy(TempRcvdArr, 0, ReplyArr, ReplyArr.GetLength(0) - TempRcvdArr.GetLength(0), TempRcvdArr.GetLength(0))
                    End If
                    ReplyReceived = True
                End If
                System.Windows.Forms.Application.DoEvents()
            End While
            ReplyArr = Init.SocketRcvArr
            ReplyReceived = IIf(ReplyArr.Length = 0, False, True)
            ''--- remove the msgnode from the bridge hash table
            Init.NIML_MsgBridge.RemoveMsgNode(1506)
            If ReplyReceived Then
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ReplyReceived Then saveTrades(ReplyArr)
                    lblTrades.BackColor = Color.GreenYellow
                    lblTrades.Text = TickSign
                    lblTrades.Refresh()
                Else
                    ' The old format keeps the no-records flag at offset 8, not 59. Unlike the new
                    ' path, the tick text is not set here.
                    If Utility.GetNumber(ReplyArr, 8, 4) = 1 Then ''''''' to indicate that there are no records on BR side
                        lblTrades.BackColor = Color.GreenYellow
                    Else
                        lblTrades.BackColor = Color.Red
                    End If
                    lblTrades.Refresh()
                    ReDim ReplyArr(-1)
                    saveTrades(ReplyArr)
                End If
            Else
                lblTrades.BackColor = Color.GreenYellow
                lblTrades.Text = TickSign
                lblTrades.Refresh()
                ReDim ReplyArr(-1)
                saveTrades(ReplyArr)
            End If
        Else
            lblTrades.BackColor = Color.Red
            lblTrades.Refresh()

            ''--- update the error message on screen
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label3.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' This decodes the old format: 72-byte records, six per packet, with the first record at
    ''' offset 72.
    ''' </summary>
    Private Sub saveTrades(ByRef ReplyArr() As Byte)
        ''--- message layouts to check that total length of message matches

        Dim i As Integer
        Dim RowIndex As Integer
        Dim NoOfRows As Integer
        Dim RepPtr As Integer
        Dim tempstr As String
        Dim tempId As Integer
        Dim SeriesIndex As Integer

        ''--- one descriptor message will be received for all rows received in the reply
        NoOfRows = Utility.GetDLRows(ReplyArr, 68)
        RowIndex = 72     ''--- starting point of message + total desc size -e.g 54 + 18
        tempstr = ""
        RepPtr = 0
        For i = 1 To NoOfRows
            ''--- repRecord is embedded in the reply
            ''--- one record rep data length = 72 bytes
            ''--- for every row after 6, the RowIndex needs to be set at the beginning of a fresh reply
            tempstr &= Utility.GetNumber(ReplyArr, RowIndex + 0, 4).ToString & "|" 'ContractId
            tempstr &= Utility.GetNumber(ReplyArr, RowIndex + 4, 4).ToString & "|" 'OrderID
            tempstr &= Utility.GetNumber(ReplyArr, RowIndex + 8, 4).ToString & "|" 'TradeQty
            tempstr &= Utility.GetNumberBoth(ReplyArr, RowIndex + 12, 4).ToString & "|" 'TradeRate
            tempstr &= Utility.GetNumber(ReplyArr, RowIndex + 16, 4).ToString & "|" 'AccountNo
            tempstr &= Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 20, 16)) & "|" 'ClientCode
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 36, 8), False), 12, 8) & "|" 'TradeTime 12 to 19: HHMMSSST => HH:MM:SS
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 44, 8), False), 12, 8) & "|" 'OrderTime 12 to 19: HHMMSSST
            tempstr &= Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 52, 12)) & "|" 'Code
            tempstr &= Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 64, 1)) & "|" 'ClientType
            tempstr &= Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 65, 1)) & "|" 'Buy Sell Flag
            tempstr &= Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 66, 1)) & "|" 'OrderType
            tempstr &= Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 67, 1)) & "|" 'OrderStatus
            ' As in the new format, the last column is the date part of the order time, not the
            ' trade time.
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 44, 8), False), 1, 10)
            tempstr &= vbCrLf
            tempId = Utility.GetNumber(ReplyArr, RowIndex + 0, 4) ' ContractId 
            SeriesIndex = Utility.FindSeriesId(tempId)
            If (SeriesIndex >= 0) Then    'Update the BuyValue and SellValue for the tick

                If System.Text.Encoding.UTF8.GetString(ReplyArr, RowIndex + 65, 1) = "B" Then
                    Init.MWArr(SeriesIndex).TotBuyQty += Utility.GetNumber(ReplyArr, RowIndex + 8, 4)
                    Init.MWArr(SeriesIndex).TotBuyVal += CLng(Utility.GetNumber(ReplyArr, RowIndex + 8, 4)) _
                                * CLng(Utility.GetNumberBoth(ReplyArr, RowIndex + 12, 4)) * Convert.ToInt64(Init.MWArr(SeriesIndex).Multiplier)
                Else
                    Init.MWArr(SeriesIndex).TotSellQty += Utility.GetNumber(ReplyArr, RowIndex + 8, 4)
                    Init.MWArr(SeriesIndex).TotSellVal += CLng(Utility.GetNumber(ReplyArr, RowIndex + 8, 4)) _
                                * CLng(Utility.GetNumberBoth(ReplyArr, RowIndex + 12, 4)) * Convert.ToInt64(Init.MWArr(SeriesIndex).Multiplier)
                End If
            End If
            RowIndex = RowIndex + 72 'Next Record Set Starting Point
            If (i Mod 6 = 0) Then ''''''' bcoz there are only 6 descriptors in each packet 
                ' After every sixth record the pointer jumps to the next packet instead of
                ' continuing at +72. For i = 6: RowIndex = RepPacketSize + 72. i / 6 is a Double,
                ' but it is exact here because this branch runs only when i is a multiple of 6.
                RowIndex = ((i / 6) * Init.RepPacketSize + 72)
            End If

        Next 'descriptor loop
        ''' write tempstr to file Init.TradeFileName
        My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + Init.TradeFileName, tempstr, False)

    End Sub

    'To prepare structures for saving the data for RetLimitSL Orders.

    Private Sub DL_RetSLOrd()
        Dim tempAr() As Byte
        Dim RetVal As Integer
        Dim ReplyArr() As Byte

        UMSRouteObj = New UMSRoute
        CurrReq = 3510
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON) '' 1605 and 1607 are type msg for trades 
        Init.NIML_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)

        ''--' set the DL button caption to black on gold 
        Label6.ForeColor = Color.Gold
        lblRetSLOrd.BackColor = Color.Yellow
        lblRetSLOrd.Refresh()

        ''--- send the DL request to CMS
        tempAr = Utility.GetSendArr_New(3010) ''' earlier constTransmitStart - then it was 1598 - request for openorderbook in old LR_Query market
        Me.Tag = New Button

        Init.SocketRcvArr = New Byte() {}
        RetVal = Init.NIML_MsgBridge.DispatchMsg(tempAr, 3010, 3510, Me, False, True)
        If RetVal = tempAr.Length Then
            ''--- SEND SUCCESSFUL ==> WAIT FOR REPLY
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Returned SL Order Query Sent, Waiting for Reply !")
            ''''''''''''''''''''''''''''''
            Dim TempRcvdArr() As Byte
            ''--- ExitFlag is set to true in the DispatchMsg() when the reply is received
            ExitFlag = False
            Dim ReplyReceived As Boolean = False
            While (ExitFlag = False)
                If Me.Tag.GetType().IsArray Then
                    TempRcvdArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If Not ReplyReceived Then
                        ReDim Preserve ReplyArr(TempRcvdArr.GetLength(0) - 1)
                        Array.Copy(TempRcvdArr, 0, ReplyArr, 0, TempRcvdArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + TempRcvdArr.GetLength(0) - 1)
                        Array.Copy(TempRcvdArr, 0, ReplyArr, ReplyArr.GetLength(0) - TempRcvdArr.GetLength(0), TempRcvdArr.GetLength(0))
                    End If
                    ReplyReceived = True
                    ' This loop also ends on its own once exactly 72 bytes have been gathered,
                    ' without waiting for ExitFlag.
                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                    ''''----> On Inet reply 
                End If
                System.Windows.Forms.Application.DoEvents()
            End While
            ReplyArr = Init.SocketRcvArr
            ReplyReceived = IIf(ReplyArr.Length = 0, False, True)
            ''--- remove the msgnode from the bridge hash table
            Init.NIML_MsgBridge.RemoveMsgNode(3510)
            If ReplyReceived Then
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ReplyReceived Then saveRetSLOrd(ReplyArr)
                    lblRetSLOrd.BackColor = Color.GreenYellow
                    lblRetSLOrd.Text = TickSign
                    lblRetSLOrd.Refresh()
                Else
                    If Utility.GetNumber(ReplyArr, 59, 4) = 1 Then  ''''''' this is just check for error on the BR side and success here
                        lblRetSLOrd.BackColor = Color.GreenYellow
                        lblRetSLOrd.Text = TickSign
                    Else
                        lblRetSLOrd.BackColor = Color.Red
                    End If
                    lblRetSLOrd.Refresh()
                    ReDim ReplyArr(-1)
                    saveRetSLOrd(ReplyArr)
                End If
            Else
                lblRetSLOrd.BackColor = Color.GreenYellow
                lblRetSLOrd.Text = TickSign
                lblRetSLOrd.Refresh()
                ReDim ReplyArr(-1)
                saveRetSLOrd(ReplyArr)
            End If

        Else
            lblRetSLOrd.BackColor = Color.Red
            lblRetSLOrd.Refresh()
            ''--- update the error message on screen
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label6.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

    ''' <summary>
    ''' Decodes returned stop-loss rows into the file only. No totals and no table are touched.
    ''' </summary>
    Private Sub saveRetSLOrd(ByRef ReplyArr() As Byte)
        ''--- message layouts to check that total length of message matches

        Dim i As Integer
        Dim RowIndex As Integer
        Dim NoOfRows As Integer
        Dim RepPtr As Integer
        Dim packetNo As Integer

        Dim tempstr As String
        Dim colname As New DataColumn



        i = 0

        ''--- one descriptor message will be received for all rows received in the reply
        NoOfRows = Utility.GetDLRows_New(ReplyArr, 230)

        RowIndex = 72    ''--- starting point of message + total desc size -e.g 54 + 18
        tempstr = ""
        RepPtr = 0

        For i = 1 To NoOfRows
            ''--- repRecord is embedded in the reply
            ''--- one record rep has data length = 121 bytes
            ''--- for every row after 3 the RepPtr needs to be set at the beginning of a fresh reply
            packetNo = Int((i - 1) / 3)
            ' There are three 121-byte records per packet. For i = 4: packetNo = 1, slot 0, and
            ' RepPtr = RepPacketSize_New. Int floors the Double quotient, so whole row numbers
            ' give the exact packet.
            RepPtr = (packetNo * Init.RepPacketSize_New) + ((i - (packetNo * 3)) - 1) * 121

            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232, 4).ToString & "|" 'Contract Id
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4, 4).ToString & "|" 'Order Id
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 4, 4).ToString & "|"  'Quantity
            tempstr &= Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 4 + 4, 4).ToString & "|" 'Price The price will be the market rate – the one you are buying at .
            tempstr &= Utility.GetNumberBoth(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4, 4).ToString & "|" 'Trigger Price first send the price to the current price , if there is no match on this price then range will come into the picture
            ' Record offsets are: order type 28, buy-sell 29, client code 30, validity type 55,
            ' validity date 58, DP account 62, trigger status 87, trigger time 89, reason 97.
            ' Columns are written in a different order from the bytes, so readers of this file
            ' depend on this column order.
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1 + 25 + 3 + 4 + 25 + 2 + 8, 4).ToString & "|" 'Reason Id G:
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1 + 25, 3).Trim & "|" 'Validity Type D:
            tempstr &= Utility.GetNumber(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1 + 25 + 3, 4).ToString & "|" 'Validity Date
            tempstr &= Chr(ReplyArr(RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1)) & "|" 'Buy-Sell indicator
            tempstr &= Chr(ReplyArr(RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8)) & "|" 'Order type
            tempstr &= Chr(ReplyArr(RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1 + 25 + 3 + 4 + 25)) & "|" 'SL Trigger Status
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1, 25).Trim & "|" 'Client Code
            tempstr &= System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1 + 25 + 3 + 4, 25).Trim & "|" 'DP Account
            tempstr &= Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, RepPtr + 232 + 4 + 4 + 4 + 4 + 4 + 8 + 1 + 1 + 25 + 3 + 4 + 25 + 2, 8), False), 12, 8) 'Trigger time
            tempstr &= vbCrLf
        Next i
        ''' write tempstr to file Init.RetStockLSFileName
        My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + Init.RetStockLSFileName, tempstr, False)
    End Sub

End Class
