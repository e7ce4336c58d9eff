' Turns a trader's resting spread orders into a pair of exchange leg orders when the market for
' one of their series changes, and later releases them once fills are known. MatchSpreadOrder
' reads the open, unflagged spread orders oldest first. For each one it measures how much the
' spread depth in SpreadSeriesArr can fill at the order's limit and prices both legs from the near
' and far month depth. If both prices pass the price band check, it sends a buy leg and a sell leg
' as 1201 messages, logs them and describes them in OrdDet. The order stays flagged as under
' process until UpdateOrderData subtracts the filled quantity and clears the flag, which makes it
' selectable again.
Imports FarPoint.CalcEngine
Imports System.Text
Imports FarPoint.Win.Spread.UpgradeHelpers.Spread
Imports FarPoint.Win.Spread.UpgradeHelpers.DataBinding

Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports System.Data.OleDb

Partial Module Utility

    ''' <summary>
    ''' Returns False only when an exception is raised. True also covers the case where no order
    ''' qualified, and then OrdDet keeps whatever the caller passed in. At most one spread order is
    ''' sent per call, because the row loop exits right after filling OrdDet.
    ''' </summary>
    Public Function MatchSpreadOrder(ByVal BaseSeriesId As Integer, ByRef OrdDet As compSpreadMon.structSpreadOrd) As Boolean
        MatchSpreadOrder = True
        Dim Crore As Integer
        Dim SpreadOrdDt As New DataTable
        ' This buffer is only a placeholder: each leg replaces it with the array returned by
        ' GetSendArr(1201) before writing its fields at cSendArrOffset.
        Dim SendArr(68) As Byte
        Try

            Dim SelStr As String
            Dim SpreadSeriesIndex As Integer
            Dim OrderPrice As Decimal
            Dim OrderQty As Integer
            Dim OrderType As String
            Dim J As Integer
            Dim AvlQty As Integer
            Dim CumQty As Integer
            Dim AvlPrice As Decimal
            Dim I As Integer
            Dim NrmthId As Integer
            Dim FrmthId As Integer
            Dim NrMthPrice As Decimal
            Dim FrMthPrice As Decimal
            Dim StrClientCode As String
            Dim RecsAffected As Integer
            Dim Pb1 As Boolean
            Dim Pb2 As Boolean
            ' BaseSeriesId is matched against either leg, so a change on the near or the far month
            ' series can trigger the same spread order.
            SelStr = "SELECT * FROM SpreadOrders WHERE ( NrMthSeriesId=" & BaseSeriesId.ToString
            SelStr = SelStr & " OR FrMthSeriesId=" & BaseSeriesId.ToString & " ) AND RemQty > 0 AND (NOT UnderProcessFlag) "
            SelStr = SelStr & " AND TraderCode=? AND MemberCode=?"
            SelStr = SelStr & " AND NOT DelFlag "
            ' Oldest first gives time priority, because the first order that gets sent ends the
            ' scan.
            SelStr = SelStr & " ORDER BY OrdDateTime"

            Dim Cmd As New OleDbCommand(SelStr, Cn)
            ' OleDb binds ? markers by position, not by name, so these two parameters must stay in
            ' the order TraderCode then MemberCode.
            Cmd.Parameters.AddWithValue("@TraderCode", TraderCd)
            Cmd.Parameters.AddWithValue("@MemberCode", MemberCd)

            SpreadOrdDt.Clear()
            Dim Adp As New OleDbDataAdapter(Cmd)
            Adp.Fill(SpreadOrdDt)
            With SpreadOrdDt
                If .Rows.Count > 0 Then
                    For I = 0 To .Rows.Count - 1
                        SpreadSeriesIndex = GetSpreadSeriesIndex(Convert.ToInt32(.Rows(I).Item("SpreadSeriesId")))
                        OrderPrice = CDec(.Rows(I).Item("Price"))
                        OrderQty = CInt(.Rows(I).Item("RemQty"))
                        OrderType = CStr(.Rows(I).Item("BadlaType"))
                        AvlPrice = 0
                        AvlQty = 0
                        ' Type "S" reads the S side of the spread depth and needs a price at or
                        ' above the limit. Other types read the B side and need a price at or
                        ' below it. A limit of 0 skips the price test. Prices are compared after
                        ' rounding to two decimals.
                        If OrderType = "S" Then
                            For J = 0 To 4
                                If (Math.Round(SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).SAvgPrice, 2) >= OrderPrice Or OrderPrice = 0) And SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).SQty > 0 Then
                                    AvlPrice = Math.Round(SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).SAvgPrice, 2)
                                    AvlQty = SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).SQty
                                    ' AvlQty holds the quantity of the last qualifying level,
                                    ' capped at OrderQty. Example: limit 2.50, order 5, S levels
                                    ' 2.60 x3 then 2.50 x8. Level 0 sets 3 and the scan continues;
                                    ' level 1 sets 8, which is capped to 5. If level 1 were 2.40,
                                    ' the scan would stop with AvlQty 3.
                                    If AvlQty >= OrderQty Then
                                        AvlQty = OrderQty
                                        Exit For
                                    End If
                                Else
                                    ' The first level that fails ends the scan. If that is level
                                    ' 0, AvlQty stays 0 and the order is skipped.
                                    Exit For
                                End If
                            Next
                        Else
                            For J = 0 To 4
                                If (Math.Round(SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).BAvgPrice, 2) <= OrderPrice Or OrderPrice = 0) And SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).BQty > 0 Then
                                    AvlPrice = Math.Round(SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).BAvgPrice, 2)
                                    AvlQty = SpreadSeriesArr(SpreadSeriesIndex).SpreadPriceArr(J).BQty
                                    If AvlQty >= OrderQty Then
                                        AvlQty = OrderQty
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                        End If
                        If AvlQty > 0 Then
                            If OrderType = "S" Then
                                ' In both branches, NrmthId and NrMthPrice describe the leg to
                                ' buy, and FrmthId and FrMthPrice the leg to sell. For "S" the
                                ' near month is bought at its offer and the far month sold at its
                                ' bid; otherwise the ids are swapped so the far month is bought
                                ' and the near month sold.
                                NrmthId = SpreadSeriesArr(SpreadSeriesIndex).NrMthSeriesId
                                FrmthId = SpreadSeriesArr(SpreadSeriesIndex).FrMthSeriesId
                                CumQty = 0
                                ' This walks the depth, adding up quantity until the total covers
                                ' AvlQty, and keeps the price of the level where that happens.
                                ' Example: offers 100.00 x2 and 100.05 x4 with AvlQty 5 give a
                                ' total of 6 at level 1, so the price is 100.05. If the depth
                                ' never covers AvlQty, the last level read sets the price. This
                                ' branch reads six levels, while the other branch reads five.
                                For J = 0 To 5
                                    CumQty = CumQty + SpreadSeriesArr(SpreadSeriesIndex).NrMthSeriesArr(J).OfferQty
                                    NrMthPrice = SpreadSeriesArr(SpreadSeriesIndex).NrMthSeriesArr(J).OfferPrice
                                    If CumQty >= AvlQty Then
                                        Exit For
                                    End If
                                Next
                                CumQty = 0
                                For J = 0 To 5
                                    CumQty = CumQty + SpreadSeriesArr(SpreadSeriesIndex).FrMthSeriesArr(J).BidQty
                                    FrMthPrice = SpreadSeriesArr(SpreadSeriesIndex).FrMthSeriesArr(J).BidPrice
                                    If CumQty >= AvlQty Then
                                        Exit For
                                    End If
                                Next
                            Else
                                ' The ids are swapped here so that NrmthId is the far month series
                                ' being bought and FrmthId the near month series being sold.
                                FrmthId = SpreadSeriesArr(SpreadSeriesIndex).NrMthSeriesId
                                NrmthId = SpreadSeriesArr(SpreadSeriesIndex).FrMthSeriesId
                                CumQty = 0
                                For J = 0 To 4
                                    CumQty = CumQty + SpreadSeriesArr(SpreadSeriesIndex).NrMthSeriesArr(J).BidQty
                                    FrMthPrice = SpreadSeriesArr(SpreadSeriesIndex).NrMthSeriesArr(J).BidPrice
                                    If CumQty >= AvlQty Then
                                        Exit For
                                    End If
                                Next
                                CumQty = 0
                                For J = 0 To 4
                                    CumQty = CumQty + SpreadSeriesArr(SpreadSeriesIndex).FrMthSeriesArr(J).OfferQty
                                    NrMthPrice = SpreadSeriesArr(SpreadSeriesIndex).FrMthSeriesArr(J).OfferPrice
                                    If CumQty >= AvlQty Then
                                        Exit For
                                    End If
                                Next
                            End If
                            ' In both branches the True flag goes with the near month series price
                            ' and False with the far month series price.
                            If OrderType = "S" Then
                                Pb1 = IsPrice_Within_Pricebend(SpreadSeriesIndex, NrMthPrice, True)
                                Pb2 = IsPrice_Within_Pricebend(SpreadSeriesIndex, FrMthPrice, False)
                            Else
                                Pb1 = IsPrice_Within_Pricebend(SpreadSeriesIndex, FrMthPrice, True)
                                Pb2 = IsPrice_Within_Pricebend(SpreadSeriesIndex, NrMthPrice, False)
                            End If
                            ' If either leg price fails the band check, nothing is sent and the
                            ' loop moves on to the next order.
                            If Pb1 And Pb2 Then
                                SendArr = GetSendArr(1201)
                                OrdDet.SQFInfo.MsgTag = cMsgTag
                                ' Field layout after cSendArrOffset: 0 series id, 4 quantity, 8
                                ' price times 100, 12 quantity again, 16 and 18 the shorts 0 and
                                ' 1, 20 sixteen spaces, 36 a twelve-byte client code, 48 "GFD", 51
                                ' a zero byte, 52 the client type character, 53 'P', 54 the side
                                ' 'B' or 'S', and 55 and 56 'N'.
                                Array.Copy(GetInt2ByteArr(NrmthId), 0, SendArr, cSendArrOffset + 0, 4)
                                Array.Copy(GetInt2ByteArr(AvlQty), 0, SendArr, cSendArrOffset + 4, 4)
                                ' Crore is an Integer, so the Decimal product is converted to a
                                ' whole number: 123.45 becomes 12345. The same integer is stored
                                ' later as the leg's Price in OrdDet.
                                Crore = NrMthPrice * 100
                                Array.Copy(GetInt2ByteArr(CInt(Crore)), 0, SendArr, cSendArrOffset + 8, 4)
                                Array.Copy(GetInt2ByteArr(AvlQty), 0, SendArr, cSendArrOffset + 12, 4)
                                Array.Copy(GetShort2ByteArr(0), 0, SendArr, cSendArrOffset + 16, 2)
                                Array.Copy(GetShort2ByteArr(1), 0, SendArr, cSendArrOffset + 18, 2)
                                Array.Copy(Encoding.UTF8.GetBytes(Space(16)), 0, SendArr, cSendArrOffset + 20, 16)

                                ' Own-account orders send "own" plus nine null characters. Other
                                ' orders send the trimmed client code padded with nulls to 12. A
                                ' code longer than 12 characters gives Space a negative count,
                                ' which throws and ends in the Catch before any message is sent.
                                If Trim(CStr(.Rows(I).Item("ClientType"))) = "O" Then
                                    StrClientCode = "own" & (Space(9).Replace(" ", vbNullChar))
                                Else
                                    StrClientCode = Trim(CStr(.Rows(I).Item("ClientCode"))) & Space(12 - (Trim(CStr(.Rows(I).Item("ClientCode"))).Length)).Replace(" ", vbNullChar)
                                End If

                                Array.Copy(Encoding.UTF8.GetBytes(StrClientCode), 0, SendArr, cSendArrOffset + 36, 12)
                                Array.Copy(Encoding.UTF8.GetBytes("GFD"), 0, SendArr, cSendArrOffset + 48, 3)
                                SendArr(cSendArrOffset + 51) = 0
                                SendArr(cSendArrOffset + 52) = Asc(Trim(CStr(.Rows(I).Item("ClientType"))))
                                SendArr(cSendArrOffset + 53) = Asc("P")
                                SendArr(cSendArrOffset + 54) = Asc("B")
                                SendArr(cSendArrOffset + 55) = Asc("N")
                                SendArr(cSendArrOffset + 56) = Asc("N")

                                ' The buy leg is dispatched first, and the value of gOrdMsgTag
                                ' read right after this call is stored as that leg's tag.
                                RecsAffected = NIML_MsgBridge.DispatchMsg(SendArr, 1201, 1301, Nothing, True, True)
                                ' Keeps this order out of the selection above until
                                ' UpdateOrderData clears the flag, also when a later step fails.
                                UpdateUnderProcessFlag(CLng(.Rows(I).Item("TranId")), True)

                                ' One group id is fetched and shared by the log entries of both
                                ' legs.
                                OrdDet.GroupId = GetLastGroup(CInt(.Rows(I).Item("TranId")))
                                Debug.Print("Buy Leg: " & gOrdMsgTag.ToString)
                                ' The buy leg fills the NrMth slot for "S" and the FrMth slot
                                ' otherwise, following the id swap so each slot describes its own
                                ' month. AddtoOrderLog receives the Decimal price, while the slot
                                ' keeps the integer times 100.
                                If OrderType = "S" Then
                                    OrdDet.NrMth.MsgTag = gOrdMsgTag
                                    OrdDet.NrMth.Price = Crore
                                    OrdDet.NrMth.OrdType = "B"
                                    OrdDet.NrMth.TranId = AddtoOrderLog(CInt(.Rows(I).Item("TranId")), 1, NrmthId, True, AvlQty, NrMthPrice, OrdDet.GroupId)
                                Else
                                    OrdDet.FrMth.MsgTag = gOrdMsgTag
                                    OrdDet.FrMth.Price = Crore
                                    OrdDet.FrMth.OrdType = "B"
                                    OrdDet.FrMth.TranId = AddtoOrderLog(CInt(.Rows(I).Item("TranId")), 1, NrmthId, True, AvlQty, NrMthPrice, OrdDet.GroupId)
                                End If
                                System.Threading.Thread.Sleep(10)
                                ' Crore is reset before it is recomputed from the sell leg price.
                                Crore = 0
                                ' The sell leg uses the same layout, with series FrmthId, price
                                ' FrMthPrice and side byte 'S'.
                                SendArr = GetSendArr(1201)
                                OrdDet.SQFInfo.MsgTag = cMsgTag
                                Array.Copy(GetInt2ByteArr(FrmthId), 0, SendArr, cSendArrOffset + 0, 4)
                                Array.Copy(GetInt2ByteArr(AvlQty), 0, SendArr, cSendArrOffset + 4, 4)
                                Crore = FrMthPrice * 100
                                Array.Copy(GetInt2ByteArr(CInt(Crore)), 0, SendArr, cSendArrOffset + 8, 4)
                                Array.Copy(GetInt2ByteArr(AvlQty), 0, SendArr, cSendArrOffset + 12, 4)
                                Array.Copy(GetShort2ByteArr(0), 0, SendArr, cSendArrOffset + 16, 2)
                                Array.Copy(GetShort2ByteArr(1), 0, SendArr, cSendArrOffset + 18, 2)
                                Array.Copy(Encoding.UTF8.GetBytes(Space(16)), 0, SendArr, cSendArrOffset + 20, 16)

                                If Trim(CStr(.Rows(I).Item("ClientType"))) = "O" Then
                                    StrClientCode = "own" & (Space(9).Replace(" ", vbNullChar))
                                Else
                                    StrClientCode = Trim(CStr(.Rows(I).Item("ClientCode"))) & Space(12 - (Trim(CStr(.Rows(I).Item("ClientCode"))).Length)).Replace(" ", vbNullChar)
                                End If

                                Array.Copy(Encoding.UTF8.GetBytes(StrClientCode), 0, SendArr, cSendArrOffset + 36, 12)
                                Array.Copy(Encoding.UTF8.GetBytes("GFD"), 0, SendArr, cSendArrOffset + 48, 3)
                                SendArr(cSendArrOffset + 51) = 0
                                SendArr(cSendArrOffset + 52) = Asc(Trim(CStr(.Rows(I).Item("ClientType"))))
                                SendArr(cSendArrOffset + 53) = Asc("P")
                                SendArr(cSendArrOffset + 54) = Asc("S")
                                SendArr(cSendArrOffset + 55) = Asc("N")
                                SendArr(cSendArrOffset + 56) = Asc("N")

                                RecsAffected = NIML_MsgBridge.DispatchMsg(SendArr, 1201, 1301, Nothing, True, True)
                                Debug.Print("Sell Leg: " & gOrdMsgTag.ToString)
                                ' The sell leg fills the FrMth slot for "S" and the NrMth slot
                                ' otherwise, the mirror of the buy leg above.
                                If OrderType = "S" Then
                                    OrdDet.FrMth.MsgTag = gOrdMsgTag
                                    OrdDet.FrMth.Price = Crore
                                    OrdDet.FrMth.OrdType = "S"
                                    OrdDet.FrMth.TranId = AddtoOrderLog(CInt(.Rows(I).Item("TranId")), 1, FrmthId, False, AvlQty, FrMthPrice, OrdDet.GroupId)
                                Else
                                    OrdDet.NrMth.MsgTag = gOrdMsgTag
                                    OrdDet.NrMth.Price = Crore
                                    OrdDet.NrMth.OrdType = "S"
                                    OrdDet.NrMth.TranId = AddtoOrderLog(CInt(.Rows(I).Item("TranId")), 1, FrmthId, False, AvlQty, FrMthPrice, OrdDet.GroupId)
                                End If

                                ' These order-level fields come from the row, not from the matched
                                ' values. Qty is the whole RemQty rather than AvlQty. Each leg's
                                ' SeriesId is taken from the row's near and far columns, whichever
                                ' leg was bought. Each leg starts with an empty OrderId, RepCode
                                ' -1 and TradQty 0.
                                OrdDet.TranId = CLng(.Rows(I).Item("TranId"))
                                OrdDet.OrdType = CStr(.Rows(I).Item("OrdType"))
                                OrdDet.SpreadSeriesId = CInt(.Rows(I).Item("SpreadSeriesId"))
                                OrdDet.SpreadType = CStr(.Rows(I).Item("BadlaType"))
                                OrdDet.Qty = CInt(.Rows(I).Item("RemQty"))
                                OrdDet.ProcessedFlag = False
                                OrdDet.NrMth.SeriesId = CInt(.Rows(I).Item("NrMthSeriesId"))
                                OrdDet.NrMth.OrderId = ""
                                OrdDet.NrMth.RepCode = -1
                                OrdDet.NrMth.TradQty = 0
                                OrdDet.FrMth.SeriesId = CInt(.Rows(I).Item("FrMthSeriesId"))
                                OrdDet.FrMth.OrderId = ""
                                OrdDet.FrMth.RepCode = -1
                                OrdDet.FrMth.TradQty = 0
                                OrdDet.ClientType = Trim(CStr(.Rows(I).Item("ClientType")))
                                If Trim(CStr(.Rows(I).Item("ClientType"))) = "O" Then
                                    OrdDet.ClientCode = "own" & (Space(9).Replace(" ", vbNullChar))
                                Else
                                    ' For clients other than "own", OrdDet.ClientCode is padded to
                                    ' 12 with spaces, while the messages used null characters.
                                    OrdDet.ClientCode = Trim(CStr(.Rows(I).Item("ClientCode"))) & Space(12 - (Trim(CStr(.Rows(I).Item("ClientCode"))).Length))
                                End If
                                OrdDet.SQFFlag = False
                                ' This ends the row loop, so later orders wait for another call.
                                Exit For
                            End If
                        End If
                    Next

                End If
            End With
        Catch ex As Exception
            ' Any exception returns False, including one raised after a leg was dispatched. In
            ' that case OrdDet may already hold values written before the failure.
            MatchSpreadOrder = False
        End Try
    End Function

    ''' <summary>
    ''' Subtracts a filled quantity and clears UnderProcessFlag, so an order with quantity left
    ''' can be matched again. Example: RemQty 10 with Qty 4 leaves 6. Returns False if the update fails.
    ''' </summary>
    Public Function UpdateOrderData(ByVal TranId As Long, ByVal Qty As Integer) As Boolean
        Dim SelStr As String
        ' A Qty of 0 only clears the flag. Nothing here stops RemQty from going below zero, and
        ' the RemQty > 0 filter in MatchSpreadOrder then leaves such an order out.
        SelStr = "UPDATE SpreadOrders SET RemQty = RemQty - " & Qty & ", UnderProcessFlag=False WHERE TranId=" & TranId
        Dim Cmd As New OleDbCommand(SelStr, Cn)
        Try
            ' The affected row count is not checked, so an unknown TranId still returns True.
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Module
