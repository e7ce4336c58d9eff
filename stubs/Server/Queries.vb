' Stand-in for the trading server, written for this project: the queries of the workstation's
' windows (market watch query 2402, DC best prices 1452, positions 1461, 3061 and 5061, group trades
' 1469, client list 1487, trader groups 1214 and 1215, exchange calendar 1441, pending session
' timings 1442, group and member limits 1443 and 1444, collateral status 1445, member turnover
' 1446) and the download's spot prices 1425 and error rectifications 1420, answered from the data
' and today's trades.

Public Module Queries

    Public Sub Send(ByVal S As Session, ByVal D As ServerData, ByVal ReqId As Integer, ByVal Req() As Byte)
        Dim Off As Integer = Init.cSendArrOffset
        Dim Member As String = S.Trader.MemberCode
        Dim Trader As String = S.Trader.Code
        Dim ReplyId As Integer = If(ReqId = 3061 Or ReqId = 5061, ReqId + 500, ReqId + 100)
        Dim Recs As New List(Of Byte())
        Dim Packets As List(Of Byte())
        Select Case ReqId
            Case 2402
                Dim C As Contract = D.FindContract(GetBE(Req, Off, 4))
                Dim R() As Byte = NewReply(ReplyId, Req, If(C Is Nothing, 1, 0), If(C Is Nothing, "Invalid Contract", ""))
                If C IsNot Nothing Then
                    PutBE(R, 68, C.LTP, 4)
                    PutBE(R, 72, C.LTQ, 4)
                    PutBE(R, 76, If(C.NoOfTrades > 0, C.High, C.BasePrice), 4)
                    PutTime(R, 80, If(C.NoOfTrades > 0, C.LastTradeTime, Today))
                    PutBE(R, 88, If(C.NoOfTrades > 0, C.Low, C.BasePrice), 4)
                    PutTime(R, 92, If(C.NoOfTrades > 0, C.LastTradeTime, Today))
                    PutBE(R, 100, If(C.LTP <> 0, C.LTP, C.ClosePrice), 4)
                    PutBE(R, 104, C.ClosePrice, 4)
                    PutBE(R, 108, C.BasePrice, 4)
                    PutBE(R, 112, C.Depth, 4)
                    PutBE(R, 116, C.DPRHigh, 4)
                    PutBE(R, 120, C.DPRLow, 4)
                    PutBE(R, 124, C.Prod.TickSize, 4)
                    PutStr(R, 128, C.Prod.PQFact, 11)
                    PutStr(R, 139, C.Prod.TradingUnit, 11)
                End If
                Packets = New List(Of Byte()) From {R}
            Case 1452
                Dim C As Contract = D.FindContract(GetBE(Req, Off, 4))
                Dim R() As Byte = OldReply(ReplyId, Req, If(C Is Nothing, 1, 0), If(C Is Nothing, "Invalid Contract", ""), Member, Trader)
                If C IsNot Nothing Then
                    Dim Bids As List(Of Integer()) = Market.Depth(C, "B"), Offers As List(Of Integer()) = Market.Depth(C, "S")
                    Dim Fld() As Long = {C.Id, C.LTP, C.LTQ, C.High, If(C.NoOfTrades > 0, C.Low, 99999999), C.OpenPrice, C.ClosePrice}
                    For i As Integer = 0 To Fld.Length - 1
                        PutBE(R, 68 + i * 4, Fld(i), 4)
                    Next
                    If Bids.Count > 0 Then PutBE(R, 100, Bids(0)(0), 4) : PutBE(R, 104, Bids(0)(1), 4)
                    If Offers.Count > 0 Then PutBE(R, 108, Offers(0)(0), 4) : PutBE(R, 112, Offers(0)(1), 4)
                    PutBE(R, 116, C.NoOfTrades, 4)
                    PutBE(R, 120, C.TotVol, 4)
                    PutBE(R, 124, C.TotVal Mod 10000000L, 4)
                    PutBE(R, 128, C.TotVal \ 10000000L, 4)
                    For i As Integer = 0 To 4
                        If i < Bids.Count Then PutBE(R, 188 + i * 20, Bids(i)(0), 4) : PutBE(R, 192 + i * 20, Bids(i)(1), 4)
                        If i < Offers.Count Then PutBE(R, 196 + i * 20, Offers(i)(0), 4) : PutBE(R, 200 + i * 20, Offers(i)(1), 4)
                    Next
                    PutBE(R, 288, Bids.Sum(Function(L) L(1)), 4)
                    PutBE(R, 296, Offers.Sum(Function(L) L(1)), 4)
                End If
                S.Send(R)
                Return
            Case 1461, 3061, 5061
                ' Group at +0 (FF FF FF FF for all), client type at +4 (blank for all), member at +5, client
                ' (NUL-padded) at +12: blank, "ALL" and "OWN" (the own account) ask for every client of the type.
                Dim Group As Integer = GetBE(Req, Off, 4)
                Dim ClType As String = Chr(Req(Off + 4)).ToString.Trim
                Dim ClCode As String = GetStr(Req, Off + 12, 12)
                If ClCode = "ALL" Or ClCode = "OWN" Then ClCode = ""
                Dim Pos As List(Of Byte()) = Download.Positions(D, Member, ClType, ClCode, ReqId = 5061, Group)
                If ReqId <> 1461 Then
                    ' eClientOpenPosReplyDet, 50 bytes: contract, total and today's sell, total and
                    ' today's buy, client, client type, blocked quantity.
                    For Each P As Byte() In Pos
                        Dim R(49) As Byte
                        Array.Copy(P, 30, R, 0, 4)
                        Array.Copy(P, 66, R, 4, 4)
                        Array.Copy(P, 78, R, 8, 4)
                        Array.Copy(P, 42, R, 12, 4)
                        Array.Copy(P, 54, R, 16, 4)
                        Array.Copy(P, 0, R, 20, 26)
                        Recs.Add(R)
                    Next
                    Packets = Pack(NewReply(ReplyId, Req, 0, "Client wise Position"), Recs, 9, 230, 232)
                Else
                    ' A record for each group, client and contract.
                    For Each G As Integer In D.Traders.Values.Where(Function(T) T.MemberCode = Member And (Group = -1 Or T.Group = Group)).Select(Function(T) T.Group).Distinct
                        For Each P As Byte() In Download.Positions(D, Member, ClType, ClCode, False, G)
                            Dim R(27) As Byte
                            Array.Copy(P, 30, R, 0, 4)
                            Array.Copy(P, 66, R, 4, 4)
                            Array.Copy(P, 42, R, 8, 4)
                            PutBE(R, 12, G, 4)
                            PutStr(R, 16, GetStr(P, 0, 25), 12, 0)
                            Recs.Add(R)
                        Next
                    Next
                    Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 15, 68, 72, 70)
                End If
            Case 1469
                ' The futures trades of the traders of the header's group (at 12; FF FF FF FF for all).
                Dim Group As Integer = GetBE(Req, 12, 4)
                For Each T As Trade In D.Trades.FindAll(Function(X) Not X.Con.Delivery)
                    For Each O As Order In New Order() {T.Buy, T.Sell}
                        If O.MemberCode <> Member OrElse (Group <> -1 And D.Traders(O.TraderCode).Group <> Group) Then Continue For
                        Dim R(75) As Byte
                        PutBE(R, 0, D.Traders(O.TraderCode).Group, 4)
                        PutBE(R, 4, T.Con.Id, 4)
                        PutBE(R, 8, D.Trades.IndexOf(T) + 1, 4)
                        PutBE(R, 12, T.Qty, 4)
                        PutBE(R, 16, T.Price, 4)
                        PutStr(R, 20, O.OrderId, 16)
                        PutStr(R, 36, O.TraderCode, 7)
                        PutTime(R, 43, T.Time)
                        PutTime(R, 51, O.EntryTime)
                        PutStr(R, 59, O.ClientCode, 12, 0)
                        PutStr(R, 71, O.Side, 1)
                        PutStr(R, 72, O.ClientType, 1)
                        PutStr(R, 73, O.OrdType, 1)
                        Recs.Add(R)
                    Next
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 5, 68, 72, 70)
            Case 1487
                For Each C As Client In Download.MemberClients(D, Member)
                    Dim R(11) As Byte
                    PutStr(R, 0, C.Code, 12, 0)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 36, 68, 72, 70)
            Case 1441
                For Each H As String() In D.Holidays
                    Dim R(47) As Byte
                    PutTime(R, 0, Date.ParseExact(H(0), "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture))
                    PutStr(R, 8, H(1), 40)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 9, 68, 72, 70)
            Case 1442
                ' The sessions of today that have not ended yet.
                For Each Ses As String() In D.SessionTimes
                    Dim EndTime As Date = Today.Add(TimeSpan.Parse(Ses(2)))
                    If EndTime < Now Then Continue For
                    Dim R(19) As Byte
                    PutBE(R, 0, CInt(Ses(0)), 4)
                    PutTime(R, 4, Today.Add(TimeSpan.Parse(Ses(1))))
                    PutTime(R, 12, EndTime)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 21, 68, 72, 70)
            Case 1443
                ' Limits and what the group's (member's, 1444) trades of today used, in whole currency units.
                For Each G As KeyValuePair(Of Integer, Long) In D.Members(Member).GroupLimits
                    Dim R(11) As Byte
                    PutBE(R, 0, G.Key, 4)
                    PutBE(R, 4, G.Value \ 100, 4)
                    PutBE(R, 8, Traded(D, Member, Function(O, T) D.Traders(O.TraderCode).Group = G.Key)(1), 4)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 36, 68, 72, 70)
            Case 1444
                Dim R(15) As Byte
                PutStr(R, 0, Member, 7)
                PutBE(R, 8, D.Members(Member).TradingLimit \ 100, 4)
                PutBE(R, 12, Traded(D, Member, Function(O, T) True)(1), 4)
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), New List(Of Byte()) From {R}, 27, 68, 72, 70)
            Case 1445
                ' What the member's clients hold as collateral is taken from the deposits in order.
                Dim Left As Long = D.Clients.Where(Function(C) C.MemberCode = Member).Sum(Function(C) C.Collateral)
                For Each Col As String() In D.Members(Member).Collaterals
                    Dim R(19) As Byte
                    Dim Used As Long = Math.Min(Left, CLng(Col(1)))
                    Left -= Used
                    PutStr(R, 0, Col(0), 10)
                    PutBE(R, 12, CLng(Col(1)) \ 100, 4)
                    PutBE(R, 16, Used \ 100, 4)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 21, 68, 72, 70)
            Case 1425
                ' saveSpot's 56 bytes: price 4, trend 8, date 12 (century, year, month, day), asset 17, location 25.
                For Each Sp As SpotPrice In D.Spots
                    Dim R(55) As Byte
                    PutBE(R, 4, Sp.Price, 4)
                    PutStr(R, 8, Sp.Trend, 1)
                    Array.Copy(New Byte() {Today.Year \ 100, Today.Year Mod 100, Today.Month, Today.Day}, 0, R, 12, 4)
                    PutStr(R, 17, Sp.Asset, 8)
                    PutStr(R, 25, Sp.Location, 31)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 7, 68, 72, 70)
            Case 1420
                ' saveErrRect's 68 bytes: contract, quantity, price, trade id 12, client 28, new client 40,
                ' time 52, client type 60, status 62.
                For Each E As String() In D.ErrorRects.FindAll(Function(X) X(0) = Member)
                    Dim R(67) As Byte
                    PutBE(R, 0, CInt(E(1)), 4)
                    PutBE(R, 4, CInt(E(3)), 4)
                    PutBE(R, 8, CInt(E(4)), 4)
                    PutStr(R, 12, E(2), 16)
                    PutStr(R, 28, E(5), 12)
                    PutStr(R, 40, E(6), 12)
                    PutTime(R, 52, Today.Add(TimeSpan.Parse(E(8))))
                    PutStr(R, 60, E(7), 1)
                    PutStr(R, 62, E(9), 1)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 6, 68, 72, 70)
            Case 1446
                For Each P As Product In D.Products
                    Dim Sum() As Long = Traded(D, Member, Function(O, T) T.Con.Prod Is P)
                    If Sum(0) = 0 Then Continue For
                    Dim R(11) As Byte
                    PutBE(R, 0, P.Id, 4)
                    PutBE(R, 4, Sum(0), 4)
                    PutBE(R, 8, Sum(1), 4)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 36, 68, 72, 70)
            Case 1214
                For Each T As Trader In D.Traders.Values
                    If T.MemberCode <> Member Then Continue For
                    Dim R(19) As Byte
                    PutBE(R, 0, T.Group, 4)
                    PutStr(R, 12, If(T.Admin, "Y", "N"), 1)
                    PutStr(R, 13, T.Code, 7)
                    Recs.Add(R)
                Next
                Packets = Pack(OldReply(ReplyId, Req, 0, "", Member, Trader), Recs, 21, 68, 72, 70)
            Case Else
                ' 1215: count at +0, then 12-byte entries {group 4, admin flag 1, trader 7}.
                Dim Status As Integer = If(S.Trader.Admin, 0, 1)
                If S.Trader.Admin Then
                    For i As Integer = 0 To GetBE(Req, Off, 4) - 1
                        Dim T As Trader = Nothing
                        If D.Traders.TryGetValue(GetStr(Req, Off + 4 + i * 12 + 5, 7), T) AndAlso T.MemberCode = Member Then
                            T.Group = GetBE(Req, Off + 4 + i * 12, 4)
                            T.Admin = Req(Off + 4 + i * 12 + 4) = Asc("Y")
                        End If
                    Next
                End If
                S.Send(OldReply(ReplyId, Req, Status, If(Status = 0, "Trader Groups Updated", "Not a group administrator"), Member, Trader))
                Return
        End Select
        For Each Pkt As Byte() In Packets
            S.Send(Pkt)
        Next
        S.Send(EndOfQuery(ReplyId))
    End Sub

    ''' <summary>Quantity and value (whole currency units) of today's trades of the member's orders that Take picks.</summary>
    Private Function Traded(ByVal D As ServerData, ByVal Member As String, ByVal Take As Func(Of Order, Trade, Boolean)) As Long()
        Dim Sum() As Long = {0, 0}
        For Each T As Trade In D.Trades
            For Each O As Order In New Order() {T.Buy, T.Sell}
                If O.MemberCode <> Member OrElse Not Take(O, T) Then Continue For
                Sum(0) += T.Qty
                Sum(1) += CLng(T.Qty) * T.Price * T.Con.Prod.Multiplier \ T.Con.Prod.PriceDenom
            Next
        Next
        Return Sum
    End Function

End Module
