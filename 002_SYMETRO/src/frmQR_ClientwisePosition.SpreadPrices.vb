' Backs a client-wise position form with three jobs: type-ahead search in combo boxes, a
' client-list query over the message bridge, and a spread view built from the positions in
' MainGrid. The query sends message 1487 and then pumps the UI until ExitFlag is set, which
' Timer1_Tick does, before reading the reply from SocketRcvArr. FillSpreadGrid pairs
' opposite-signed quantities in adjacent MainGrid rows that share exchange, underlying and trade
' type, and writes each pair as a SpreadGrid row. It fills columns 5 and 6 first, then calls the
' four-argument GetAvaQty_AvaPrice and GetMaxQty_MaxPrice overloads, which read those columns and
' add quote and P&L columns from SpreadSeriesArr. The DataRow overloads do a similar per-series
' valuation from MWArr for a row carrying NetQuantity.
Imports FarPoint.Win.Spread
Imports System.Math
Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Type-ahead for a combo box's KeyPress: typed characters build up in the shared FindStr, and
    ''' the first item starting with that text is selected. FindHelp_Enter clears FindStr when the
    ''' box is entered, so each visit starts a fresh search.
    ''' </summary>
    Private Sub FindItemHelpString(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Idx As Integer
        Dim FBComboBox As ComboBox
        FBComboBox = sender
        ' A printable key is appended and looked up with FindString, which matches items by
        ' prefix; typing "AB" selects the first item beginning with "AB".
        If Char.IsLetterOrDigit(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
            FindStr += e.KeyChar
            Idx = FBComboBox.FindString(FindStr)
            If Idx <> -1 Then
                FBComboBox.SelectedIndex = Idx
            Else
                ' When nothing matches, the character just added is dropped again, so FindStr
                ' always stays a prefix that matched.
                If Len(FindStr) > 0 Then
                    FindStr = Mid(FindStr, 1, Len(FindStr) - 1)
                End If
            End If
            ' Marking the key handled stops the combo box from also applying it as ordinary text
            ' input.
            e.Handled = True
        End If
        ' Backspace (code 8) is not caught by the checks above, so it is handled here by
        ' shortening the search text by one character.
        If Asc(e.KeyChar) = 8 Then
            If Len(FindStr) > 0 Then
                FindStr = Mid(FindStr, 1, Len(FindStr) - 1)
            End If
            ' Erasing the whole search text resets the selection to the first item instead of
            ' searching for an empty prefix.
            If FindStr.Length = 0 Then
                FBComboBox.SelectedIndex = 0

                e.Handled = True
            Else
                Idx = FBComboBox.FindString(FindStr)
                If Idx <> -1 Then
                    FBComboBox.SelectedIndex = Idx
                End If
                e.Handled = True
            End If
        End If
        ' Highlights as many leading characters of the selected item as have been typed so far.
        FBComboBox.SelectionLength = FindStr.Length
    End Sub

    Private Sub FindHelp_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        FindStr = ""
    End Sub


    ''' <summary>
    ''' Setting ExitFlag ends the wait loop in GetClientList, so this tick acts as the reply
    ''' timeout.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ExitFlag = True
    End Sub

    ''' <summary>
    ''' Queries the client list with request 1487 and a reply id of 1587, waits for the answer, and
    ''' passes it to FillClientCodeList, or passes an empty array when there is no usable reply. It
    ''' does nothing unless FillClientAccounts is "N" and ALLForceUserId is not "ALL".
    ''' </summary>
    Private Sub GetClientList()
        Dim SendArr(), ByteArr(), OrgReplyArr(), ReplyArr() As Byte
        Dim SendStatus As Integer
        Dim ClientsCount As Integer
        Dim PacketRcvd As Boolean
        Dim ALLForceUserId As String
        Dim FillClientAccounts As String
        If ALLForceUserId = "ALL" Then
            Exit Sub
        End If
        If FillClientAccounts = "N" Then
            ' IndexOf is zero-based and Mid is one-based, so adding 2 starts the substring at the
            ' character just after the first "p". If "p" is at index 3, Mid starts at position 5,
            ' and Val then reads the leading digits there. If there is no "p", IndexOf returns -1
            ' and the whole string is parsed.
            ClientsCount = Val(Mid(ALLForceUserId, ALLForceUserId.IndexOf("p") + 2))
            CurrReq = 1587
            ' The route is added to UMSRouteRegister for the duration of the query and removed
            ' again at the end of this branch, whether or not the send succeeded.
            UMSRouteObj = New UMSRoute
            UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
            MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
            SendArr = GetSendArr(1487)
            ByteArr = GetInt2ByteArr(ClientsCount)
            ' Payload layout after cSendArrOffset: 4 bytes of client count, then 7 bytes of member
            ' code.
            Array.Copy(ByteArr, 0, SendArr, cSendArrOffset + 0, 4)
            ' The member code is padded with spaces to exactly 7 characters. A longer code still
            ' copies only its first 7 bytes.
            If MemberCd.Length < 7 Then
                ByteArr = System.Text.Encoding.UTF8.GetBytes(MemberCd & Space(7 - MemberCd.Length))
            Else
                ByteArr = System.Text.Encoding.UTF8.GetBytes(MemberCd)
            End If
            Array.Copy(ByteArr, 0, SendArr, cSendArrOffset + 4, 7)
            ' A Button in Tag serves as a non-array marker. The loop below treats Tag becoming an
            ' array as a packet arriving, and puts the marker back after taking it.
            Me.Tag = New Button
            SocketRcvArr = New Byte() {}
            ' DispatchMsg's return value is compared with the packet length, and only a
            ' full-length send counts as success.
            SendStatus = MITAREN_MsgBridge.DispatchMsg(SendArr, 1487, 1587, Me, False, True)
            If SendStatus = SendArr.Length Then
                UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Client List Query Sent, Waiting for Reply !")
                ExitFlag = False
                PacketRcvd = False
                ' Busy-waits until ExitFlag turns True, appending each array found in Tag to
                ' OrgReplyArr.
                While ExitFlag = False
                    If Me.Tag.GetType.IsArray Then
                        ByteArr = Me.Tag
                        Me.Tag = New Button
                        If PacketRcvd = False Then
                            ReDim Preserve OrgReplyArr(ByteArr.GetLength(0) - 1)
                            Array.Copy(ByteArr, 0, OrgReplyArr, 0, ByteArr.GetLength(0))
                        Else
                            ReDim Preserve OrgReplyArr(OrgReplyArr.GetLength(0) + ByteArr.GetLength(0) - 1)
                            Array.Copy(ByteArr, 0, OrgReplyArr, OrgReplyArr.GetLength(0) - ByteArr.GetLength(0), ByteArr.GetLength(0))
                        End If
                        PacketRcvd = True
                    End If
                    ' DoEvents keeps the form and its timer processing events, which is the only
                    ' way ExitFlag can change while this loop runs.
                    System.Windows.Forms.Application.DoEvents()
                End While
                ' After the wait, the reply that is used is whatever SocketRcvArr holds, and an
                ' empty array counts as no packet received.
                OrgReplyArr = SocketRcvArr
                PacketRcvd = IIf(OrgReplyArr.Length = 0, False, True)
                MITAREN_MsgBridge.RemoveMsgNode(1587)
                If PacketRcvd = True Then
                    ' UpdateFBStatus reads the reply's status and shows it. Only a success status
                    ' lets the reply data through to FillClientCodeList.
                    If UpdateFBStatus(lblReplyImage, lblReplyText, OrgReplyArr) = eFBStatus.eFBStatus_Success Then
                        If PacketRcvd = True Then

                            FillClientCodeList(OrgReplyArr)

                        End If
                    Else
                        ' ReDim to -1 gives a zero-length array, so a failed or missing reply
                        ' still goes through FillClientCodeList, with no records.
                        ReDim OrgReplyArr(-1)
                        FillClientCodeList(OrgReplyArr)
                    End If
                Else
                    ReDim OrgReplyArr(-1)
                    FillClientCodeList(OrgReplyArr)
                End If
            Else
                UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
            End If
            MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
        End If
    End Sub

    ''' <summary>
    ''' Walks the record offsets of a client-list reply: the record count comes from GetDLRows at
    ''' offset 70, data starts at byte 72, and each record is 12 bytes. It always returns True.
    ''' </summary>
    Public Function FillClientCodeList(ByVal ReplyArr() As Byte) As Boolean
        Dim ClientCount As New DataColumn
        Dim ChkCount, CurrPos, RecCnt As Integer
        RecCnt = GetDLRows(ReplyArr, 70)
        CurrPos = 72
        For ChkCount = 1 To RecCnt
            CurrPos = CurrPos + 12
            ' A packet holds 36 records, so after every 36th record the offset jumps to the next
            ' packet's data start. After record 36, CurrPos becomes RepPacketSize + 72, and after
            ' record 72 it becomes 2 × RepPacketSize + 72.
            If ChkCount Mod 36 = 0 Then
                CurrPos = (ChkCount / 36 * RepPacketSize) + 72
            End If

        Next
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds SpreadGrid from MainGrid, whose column 12 is a signed quantity, column 14 a series
    ''' id, and columns 0, 1 and 3 the grouping keys. Column 15 is used as scratch to hold each
    ''' row's quantity that is not yet paired.
    ''' </summary>
    Public Function FillSpreadGrid() As Integer
        Dim FillCnt, NrMthRow, FrMthRow, TotRows As Integer
        Dim ExchCd, Underlying, ExpiryMonth, TradeType As String
        Dim BuySellFlag, FillSpreadPrice As Integer
        Dim SpreadPrice, CurrSpreadPrice As Decimal
        FillCnt = 0
        SpreadGrid.Sheets(0).RowCount = 0

        ' Every row starts with its full absolute quantity unpaired. Pairing only ever lowers
        ' column 15, so a row's quantity can never be used twice.
        For FillCnt = 0 To MainGrid.Sheets(0).RowCount - 1
            MainGrid.Sheets(0).Cells(FillCnt, 15).Value = System.Math.Abs(MainGrid.Sheets(0).Cells(FillCnt, 12).Value)
        Next
        If MainGrid.Sheets(0).RowCount > 0 Then
            FillCnt = 0
            ' The last row is never the first row of a pair, because no row follows it to pair
            ' with.
            While FillCnt < MainGrid.Sheets(0).RowCount - 1
                ExchCd = MainGrid.Sheets(0).Cells(FillCnt, 0).Text
                Underlying = MainGrid.Sheets(0).Cells(FillCnt, 1).Text
                TradeType = MainGrid.Sheets(0).Cells(FillCnt, 3).Text
                ' The partner row must have the opposite sign, which is tested below as
                ' BuySellFlag times the partner's quantity being greater than 0.
                If MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0 Then
                    BuySellFlag = -1
                Else
                    BuySellFlag = 1
                End If
                If MainGrid.Sheets(0).Cells(FillCnt, 15).Value = 0 Then
                    FillCnt += 1
                Else
                    NrMthRow = FillCnt + 1
                    ' Scans only the rows directly below that share exchange, underlying and trade
                    ' type, and stops at the first row that does not, so rows must already be
                    ' grouped together. It also stops once the current row has nothing left to
                    ' pair.
                    While NrMthRow < MainGrid.Sheets(0).RowCount
                        If ((MainGrid.Sheets(0).Cells(NrMthRow, 0).Text = ExchCd And MainGrid.Sheets(0).Cells(NrMthRow, 1).Text = Underlying And MainGrid.Sheets(0).Cells(NrMthRow, 3).Text = TradeType) And MainGrid.Sheets(0).Cells(FillCnt, 15).Value > 0) Then
                            ' Example: the current row is +5 and a later row is -3. BuySellFlag is
                            ' -1, and -1 × -3 = 3 > 0, so they pair for min(5, 3) = 3. The current
                            ' row keeps 2 unpaired and the later row keeps 0.
                            If MainGrid.Sheets(0).Cells(NrMthRow, 15).Value > 0 And BuySellFlag * MainGrid.Sheets(0).Cells(NrMthRow, 12).Value > 0 Then
                                TotRows = Min(Abs(MainGrid.Sheets(0).Cells(FillCnt, 15).Value), Abs(MainGrid.Sheets(0).Cells(NrMthRow, 15).Value))
                                MainGrid.Sheets(0).Cells(FillCnt, 15).Value = MainGrid.Sheets(0).Cells(FillCnt, 15).Value - TotRows
                                MainGrid.Sheets(0).Cells(NrMthRow, 15).Value = MainGrid.Sheets(0).Cells(NrMthRow, 15).Value - TotRows
                                SpreadGrid.Sheets(0).RowCount += 1
                                FrMthRow = SpreadGrid.Sheets(0).RowCount - 1
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 0).Text = MainGrid.Sheets(0).Cells(FillCnt, 0).Text
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 1).Text = MainGrid.Sheets(0).Cells(FillCnt, 1).Text
                                ' The upper row's sign sets the kind of spread. If it is long, the
                                ' row is "Sidha": buy the upper series, sell the lower one, and
                                ' the row is drawn red. Otherwise it is "Ulta", with the legs
                                ' reversed, drawn blue.
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 2).Text = IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, "Sidha", "Ulta")
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 3).Text = IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, "BUY ", "SELL ") + GetSeriesCode(MainGrid.Sheets(0).Cells(FillCnt, 14).Value)
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 4).Text = IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, "SELL ", "BUY ") + GetSeriesCode(MainGrid.Sheets(0).Cells(NrMthRow, 14).Value)
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 5).Text = TotRows
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 13).Text = MainGrid.Sheets(0).Cells(FillCnt, 14).Text
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 14).Text = MainGrid.Sheets(0).Cells(NrMthRow, 14).Text
                                ' Reference spread from close prices: the lower row's series minus
                                ' the upper row's series.
                                SpreadPrice = GetSpreadPrice(MainGrid.Sheets(0).Cells(FillCnt, 14).Value, MainGrid.Sheets(0).Cells(NrMthRow, 14).Value, IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, True, False))
                                FillSpreadPrice = TotRows
                                CurrSpreadPrice = CalcCurrSpreadPrice(IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, "S", "U"), SpreadGrid.Sheets(0).Cells(FrMthRow, 13).Value, SpreadGrid.Sheets(0).Cells(FrMthRow, 14).Value, SpreadGrid.Sheets(0).Cells(FrMthRow, 1).Text, FillSpreadPrice, SpreadPrice, DailyFlag)
                                ' In daily mode, column 5 shows the value FillSpreadPrice holds
                                ' after CalcCurrSpreadPrice instead of the paired quantity.
                                If DailyFlag = True Then
                                    SpreadGrid.Sheets(0).Cells(FrMthRow, 5).Text = FillSpreadPrice
                                End If
                                SpreadGrid.Sheets(0).Cells(FrMthRow, 6).Text = CurrSpreadPrice
                                SpreadGrid.Sheets(0).Rows(FrMthRow).ForeColor = IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, Color.Red, Color.Blue)

                                ' These calls must come after columns 5 and 6 are written, because
                                ' they read column 5 as the quantity to price and column 6 as the
                                ' current spread.
                                GetAvaQty_AvaPrice(MainGrid.Sheets(0).Cells(FillCnt, 14).Value, MainGrid.Sheets(0).Cells(NrMthRow, 14).Value, FrMthRow, IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, True, False))
                                GetMaxQty_MaxPrice(MainGrid.Sheets(0).Cells(FillCnt, 14).Value, MainGrid.Sheets(0).Cells(NrMthRow, 14).Value, FrMthRow, IIf(MainGrid.Sheets(0).Cells(FillCnt, 12).Value > 0, True, False))

                            End If
                            ' The next row is tried whether or not this one paired, so one upper
                            ' row can pair with several later rows in its group.
                            NrMthRow += 1
                        Else
                            Exit While
                        End If
                    End While
                    FillCnt += 1
                End If
            End While
        End If

    End Function
    ''' <summary>
    ''' Finds the first MWArr entry for each series id and returns the difference of their close
    ''' prices, converted from hundredths. It returns 0 if either series is missing.
    ''' </summary>
    Public Function GetSpreadPrice(ByVal NrMonthSeriesId As Integer, ByVal FrMonthSeriesId As Integer, ByVal SidhaBadlaFlag As Boolean) As Decimal
        Dim SpreadPrice As Decimal
        Dim FrMonthIdx, NrMonthIdx, IDX As Integer
        SpreadPrice = 0
        FrMonthIdx = -1
        NrMonthIdx = -1
        For IDX = 0 To MWArr.Length - 1
            If MWArr(IDX).SeriesId = NrMonthSeriesId Then
                NrMonthIdx = IDX
                Exit For
            End If
        Next
        For IDX = 0 To MWArr.Length - 1
            If MWArr(IDX).SeriesId = FrMonthSeriesId Then
                FrMonthIdx = IDX
                Exit For
            End If
        Next
        If FrMonthIdx = -1 Or NrMonthIdx = -1 Then
            Return SpreadPrice
        End If
        ' Example: a far close of 250050 and a near close of 249000 give 1050, which returns as
        ' 10.50.
        SpreadPrice = MWArr(FrMonthIdx).ClosePrice - MWArr(NrMonthIdx).ClosePrice
        Return SpreadPrice / 100
    End Function
    ''' <summary>
    ''' Values a position at the best quote against the close price. A long NetQuantity uses the buy
    ''' side, a short one uses the sell side. It writes BQty and BPrice to the row and returns the
    ''' per-unit difference times Multiplier. It returns 0 and leaves the row unchanged when the
    ''' series is not found or NetQuantity is 0.
    ''' </summary>
    Public Function GetAvaQty_AvaPrice(ByVal SeriesId As Integer, ByRef tDataRow As DataRow) As Decimal
        Dim SeriesIdx, Qty, BuySell, QtyForAvg As Integer
        Dim OpValuePosition, Multiplier As Decimal
        Dim CurrPrice As Decimal
        Dim MarketPrice As Decimal = 0
        SeriesIdx = -1
        SeriesIdx = GetMWArrIdx(SeriesId)
        If SeriesIdx <> -1 Then
            Multiplier = MWArr(SeriesIdx).Multiplier
            CurrPrice = MWArr(SeriesIdx).ClosePrice / 100
        End If
        BuySell = tDataRow("NetQuantity")

        If SeriesIdx <> -1 And BuySell <> 0 Then
            If BuySell > 0 Then
                QtyForAvg = MWArr(SeriesIdx).BuyQty
                MarketPrice = MWArr(SeriesIdx).BuyPrice / 100
            Else
                QtyForAvg = MWArr(SeriesIdx).SellQty
                MarketPrice = MWArr(SeriesIdx).SellPrice / 100
            End If
            ' The quantity shown is capped at the position size, so a quote of 500 against a net
            ' of 120 shows 120. A zero quote quantity shows as blank.
            If QtyForAvg <> 0 Then
                QtyForAvg = Min(QtyForAvg, Abs(BuySell))
                tDataRow("BQty") = Format(QtyForAvg, "####0")
            Else
                tDataRow("BQty") = ""
            End If
            If MarketPrice <> 0 Then
                tDataRow("BPrice") = Format(MarketPrice, "########0.00")
            Else
                tDataRow("BPrice") = ""
            End If
            ' Example: long, BuyPrice 10050 and ClosePrice 10000 give 100.50 - 100.00 = 0.50. With
            ' Multiplier 50 this returns 25. For a short position the sign is reversed, so a quote
            ' above the close gives a loss.
            If QtyForAvg <> 0 Then
                If BuySell > 0 Then
                    OpValuePosition = MarketPrice - CurrPrice
                Else
                    OpValuePosition = CurrPrice - MarketPrice
                End If
                OpValuePosition *= Multiplier
            End If
        End If
        Return OpValuePosition
    End Function

    ''' <summary>
    ''' Like the DataRow GetAvaQty_AvaPrice, but prices the whole position against up to five depth
    ''' levels. MQty is how much those levels can absorb, and MPrice is the quantity-weighted
    ''' average price.
    ''' </summary>
    Public Function GetMaxQty_MaxPrice(ByVal SeriesId As Integer, ByRef tDataRow As DataRow) As Decimal
        Dim SeriesIdx, Qty, BuySell, QtyForAvg, SlotsCount As Integer
        Dim OpValuePosition, Multiplier As Decimal
        Dim CurrPrice As Decimal
        Dim AvgPrice As Decimal = 0
        Dim TotValue As Decimal = 0
        Dim BuySellInd As Integer
        Dim MqtyCount As Integer
        SeriesIdx = -1
        SeriesIdx = GetMWArrIdx(SeriesId)
        If SeriesIdx <> -1 Then
            Multiplier = MWArr(SeriesIdx).Multiplier
            CurrPrice = MWArr(SeriesIdx).ClosePrice / 100
        End If
        BuySell = tDataRow("NetQuantity")
        MqtyCount = 0

        If SeriesIdx <> -1 And BuySell <> 0 Then
            If BuySell > 0 Then

                ' Levels are used in order until the net quantity is covered, and the last level
                ' supplies only the remainder. With net 10 and levels 6 @ 100.00 and 8 @ 99.50,
                ' the walk takes 6 @ 100.00, then 4 @ 99.50, for a total of 998 and an average of
                ' 99.80. If the depth is too thin, Qty ends as the sum of all levels.
                For BuySellInd = 0 To 4
                    If MWArr(SeriesIdx).BBOArr(BuySellInd).BuyQty > 0 Then
                        MqtyCount += 1
                        If Qty + MWArr(SeriesIdx).BBOArr(BuySellInd).BuyQty >= BuySell Then
                            TotValue += (BuySell - Qty) * (MWArr(SeriesIdx).BBOArr(BuySellInd).BuyPrice / 100)
                            Qty = BuySell
                            Exit For
                        Else
                            Qty += MWArr(SeriesIdx).BBOArr(BuySellInd).BuyQty
                            TotValue += MWArr(SeriesIdx).BBOArr(BuySellInd).BuyQty * (MWArr(SeriesIdx).BBOArr(BuySellInd).BuyPrice / 100)
                        End If
                    End If
                Next
                ' Only levels that were actually taken count toward the average, so a position
                ' with no depth keeps AvgPrice at 0 and shows a blank MPrice.
                If Qty <> 0 Then
                    AvgPrice = TotValue / Qty
                End If
            Else
                For BuySellInd = 0 To 4
                    If MWArr(SeriesIdx).BBOArr(BuySellInd).SellQty > 0 Then
                        MqtyCount += 1
                        If Qty + MWArr(SeriesIdx).BBOArr(BuySellInd).SellQty >= Abs(BuySell) Then
                            TotValue += (Abs(BuySell) - Qty) * (MWArr(SeriesIdx).BBOArr(BuySellInd).SellPrice / 100)
                            Qty = Abs(BuySell)
                            Exit For
                        Else
                            Qty += MWArr(SeriesIdx).BBOArr(BuySellInd).SellQty
                            TotValue += MWArr(SeriesIdx).BBOArr(BuySellInd).SellQty * (MWArr(SeriesIdx).BBOArr(BuySellInd).SellPrice / 100)
                        End If
                    End If
                Next
                If Qty <> 0 Then
                    AvgPrice = TotValue / Qty
                End If
            End If

            If Qty <> 0 Then
                tDataRow("MQty") = Format(Qty, "####0")
            Else
                tDataRow("MQty") = ""
            End If

            If AvgPrice <> 0 Then
                tDataRow("MPrice") = Format(AvgPrice, "########0.00")
            Else
                tDataRow("MPrice") = ""
            End If

            ' Same rule as the best-quote version, but using the depth average price instead of a
            ' single quote.
            If Qty <> 0 Then
                If BuySell > 0 Then
                    OpValuePosition = AvgPrice - CurrPrice
                Else
                    OpValuePosition = CurrPrice - AvgPrice
                End If
                OpValuePosition *= Multiplier
            End If
        End If

        Return OpValuePosition
    End Function

    ''' <summary>
    ''' Fills the best spread quote for a SpreadGrid row: column 7 is the quantity, 8 the price, 15
    ''' the spread series id, and 9 the P&amp;L. GetSpreadSeriesIndex finds the spread series for
    ''' the near/far pair, and its Multiplier comes from SeriesArr.
    ''' </summary>
    Public Function GetAvaQty_AvaPrice(ByVal NrMthSeriesId As Integer, ByVal FrMthSeriesId As Integer, ByVal CurrRow As Integer, ByVal SidhaFlag As Boolean) As Boolean
        Dim NrMthIdx As Integer = -1
        Dim Multiplier, SPrice As Decimal
        Dim SQty As Integer
        NrMthIdx = GetSpreadSeriesIndex(NrMthSeriesId, FrMthSeriesId)
        If NrMthIdx <> -1 Then
            Multiplier = SeriesArr(FindSeriesArrIndex(SpreadSeriesArr(NrMthIdx).SeriesId)).Multiplier
        End If
        If NrMthIdx <> -1 Then
            ' Only level 0 of SpreadPriceArr is used here. Sidha rows read its B side and Ulta
            ' rows its S side.
            If SidhaFlag = True Then
                SQty = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(0).BQty
                SPrice = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(0).BPrice
            Else
                SQty = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(0).SQty
                SPrice = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(0).SPrice
            End If

        End If
        If NrMthIdx <> -1 Then
            SpreadGrid.Sheets(0).Cells(CurrRow, 7).Value = SQty
            SpreadGrid.Sheets(0).Cells(CurrRow, 8).Value = SPrice
            SpreadGrid.Sheets(0).Cells(CurrRow, 15).Value = SpreadSeriesArr(NrMthIdx).SeriesId
            ' Example: Sidha, column 6 = 12.00, column 8 = 10.50, Multiplier 100, giving (12.00 -
            ' 10.50) × 100 = 150, shown white on dark green. Ulta reverses the subtraction. A
            ' result of 0 leaves the cell colours as they were.
            If SQty > 0 Then
                If SidhaFlag = True Then
                    SpreadGrid.Sheets(0).Cells(CurrRow, 9).Value = SpreadGrid.Sheets(0).Cells(CurrRow, 6).Value - SpreadGrid.Sheets(0).Cells(CurrRow, 8).Value
                Else
                    SpreadGrid.Sheets(0).Cells(CurrRow, 9).Value = SpreadGrid.Sheets(0).Cells(CurrRow, 8).Value - SpreadGrid.Sheets(0).Cells(CurrRow, 6).Value
                End If

                SpreadGrid.Sheets(0).Cells(CurrRow, 9).Value *= Multiplier
                If SpreadGrid.Sheets(0).Cells(CurrRow, 9).Value > 0 Then
                    SpreadGrid.Sheets(0).Cells(CurrRow, 9).BackColor = Color.DarkGreen
                    SpreadGrid.Sheets(0).Cells(CurrRow, 9).ForeColor = Color.White
                ElseIf SpreadGrid.Sheets(0).Cells(CurrRow, 9).Value < 0 Then
                    SpreadGrid.Sheets(0).Cells(CurrRow, 9).BackColor = Color.Red
                    SpreadGrid.Sheets(0).Cells(CurrRow, 9).ForeColor = Color.White
                End If
            End If
        Else
            ' If no spread series exists for the pair, the quote cells show "N.A." and the P&L
            ' cell is left untouched.
            SpreadGrid.Sheets(0).Cells(CurrRow, 7).Text = "N.A."
            SpreadGrid.Sheets(0).Cells(CurrRow, 8).Text = "N.A."
        End If
        Return True
    End Function

    ''' <summary>
    ''' Depth counterpart of the method above, writing columns 10 to 12. It reads the paired
    ''' quantity from column 5, so it relies on FillSpreadGrid having written that cell first.
    ''' </summary>
    Public Function GetMaxQty_MaxPrice(ByVal NrMthSeriesId As Integer, ByVal FrMthSeriesId As Integer, ByVal CurrRow As Integer, ByVal SidhaFlag As Boolean) As Boolean
        Dim NrMthIdx As Integer = -1
        Dim Multiplier, SPrice As Decimal
        Dim SQty As Integer
        Dim QtyForAvg As Integer = SpreadGrid.Sheets(0).Cells(CurrRow, 5).Value

        NrMthIdx = GetSpreadSeriesIndex(NrMthSeriesId, FrMthSeriesId)
        If NrMthIdx <> -1 Then
            Multiplier = SeriesArr(FindSeriesArrIndex(SpreadSeriesArr(NrMthIdx).SeriesId)).Multiplier
        End If
        If NrMthIdx <> -1 Then
            If SidhaFlag = True Then
                Dim BuySellInd As Integer
                ' Each level with quantity overwrites SQty and SPrice. The level's own quantity,
                ' not a running total, is compared with the target. Example: target 10, levels of
                ' 4 and then 12. Level 0 gives 4, which is less than 10, so the walk continues.
                ' Level 1 gives 12, so SQty becomes 10 and SPrice is level 1's average. If no
                ' level reaches the target, the last non-empty level's values remain.
                For BuySellInd = 0 To 4
                    If SpreadSeriesArr(NrMthIdx).SpreadPriceArr(BuySellInd).BQty > 0 Then
                        SQty = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(BuySellInd).BQty
                        SPrice = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(BuySellInd).BAvgPrice

                        If SQty >= QtyForAvg Then
                            SQty = QtyForAvg
                            Exit For
                        End If
                    End If
                Next
            Else
                Dim BuySellInd As Integer
                For BuySellInd = 0 To 4
                    If SpreadSeriesArr(NrMthIdx).SpreadPriceArr(BuySellInd).SQty > 0 Then
                        SQty = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(BuySellInd).SQty
                        SPrice = SpreadSeriesArr(NrMthIdx).SpreadPriceArr(BuySellInd).SAvgPrice

                        If SQty >= QtyForAvg Then
                            SQty = QtyForAvg
                            Exit For
                        End If
                    End If
                Next
            End If

        End If

        If NrMthIdx <> -1 Then
            SpreadGrid.Sheets(0).Cells(CurrRow, 10).Value = SQty
            SpreadGrid.Sheets(0).Cells(CurrRow, 11).Value = SPrice

            ' Same P&L and colouring rule as column 9, using the depth price from column 11.
            If SQty > 0 Then
                If SidhaFlag = True Then
                    SpreadGrid.Sheets(0).Cells(CurrRow, 12).Value = SpreadGrid.Sheets(0).Cells(CurrRow, 6).Value - SpreadGrid.Sheets(0).Cells(CurrRow, 11).Value
                Else
                    SpreadGrid.Sheets(0).Cells(CurrRow, 12).Value = SpreadGrid.Sheets(0).Cells(CurrRow, 11).Value - SpreadGrid.Sheets(0).Cells(CurrRow, 6).Value
                End If

                SpreadGrid.Sheets(0).Cells(CurrRow, 12).Value *= Multiplier
                If SpreadGrid.Sheets(0).Cells(CurrRow, 12).Value > 0 Then
                    SpreadGrid.Sheets(0).Cells(CurrRow, 12).BackColor = Color.DarkGreen
                    SpreadGrid.Sheets(0).Cells(CurrRow, 12).ForeColor = Color.White
                ElseIf SpreadGrid.Sheets(0).Cells(CurrRow, 12).Value < 0 Then
                    SpreadGrid.Sheets(0).Cells(CurrRow, 12).BackColor = Color.Red
                    SpreadGrid.Sheets(0).Cells(CurrRow, 12).ForeColor = Color.White
                End If
            End If
        Else
            SpreadGrid.Sheets(0).Cells(CurrRow, 10).Text = "N.A."
            SpreadGrid.Sheets(0).Cells(CurrRow, 11).Text = "N.A."
        End If
        Return True
    End Function


    ''' <summary>
    ''' Leaves the spread view: it runs the grouping link's handler, then shows MainGrid in place of
    ''' SpreadGrid.
    ''' </summary>
    Private Sub lnkChgView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' The label text is set before the handler is called directly, so that the handler sees
        ' "Remove Grouping" when it runs.
        llGrouping.Text = "Remove Grouping"

        llGrouping_LinkClicked(llGrouping, Nothing)

        SpreadGrid.Visible = False
        MainGrid.Visible = True
    End Sub

    Private Sub SpreadGrid_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SpreadGrid.ButtonClicked

    End Sub


End Class
