' Stand-in for the trading server, written for this project: the download steps that frmDownload
' sends after log-on. Each reply (request id + 500) has the new header, its records packed as the
' client's save routines read them, and is followed by the 1605 end message.

Public Module Download

    Public Sub Send(ByVal S As Session, ByVal D As ServerData, ByVal ReqId As Integer, ByVal Req() As Byte)
        Dim ReplyId As Integer = ReqId + 500
        Dim Member As String = S.Trader.MemberCode
        Dim Recs As New List(Of Byte())
        Dim PerPacket As Integer = 1
        Select Case ReqId
            Case 3097
                For Each P As Product In D.Products
                    Recs.Add(ProductRec(P))
                Next
                PerPacket = 4
            Case 3099, 5099
                For Each C As Contract In D.Contracts.FindAll(Function(X) X.Delivery = (ReqId = 5099))
                    Recs.Add(ContractRec(C))
                Next
            Case 3098
                ' The institutional client master, one record per packet: name 100, code 25, id 4,
                ' type 1, clearing member name 100 and code 10, group 4.
                For Each I As String() In D.InstClients
                    Dim R(243) As Byte
                    PutStr(R, 0, I(0), 100)
                    PutStr(R, 100, I(1), 25)
                    PutBE(R, 125, CInt(I(2)), 4)
                    PutStr(R, 129, I(3), 1)
                    PutStr(R, 130, I(4), 100)
                    PutStr(R, 230, I(5), 10)
                    PutBE(R, 240, CInt(I(6)), 4)
                    Recs.Add(R)
                Next
            Case 3081
                For Each C As Client In MemberClients(D, Member)
                    Dim R(26) As Byte
                    PutStr(R, 0, C.Code, 25)
                    R(25) = Asc(C.ClientType)
                    R(26) = Asc(C.Status)
                    Recs.Add(R)
                Next
                PerPacket = 17
            Case 3082
                For Each C As Client In MemberClients(D, Member)
                    Dim R(57) As Byte
                    PutStr(R, 0, C.Code, 25)
                    R(25) = Asc(C.ClientType)
                    PutBE(R, 26, C.Collateral, 8)
                    PutBE(R, 34, C.CollateralMult, 8)
                    PutBE(R, 42, C.TradingLimit, 8)
                    PutBE(R, 50, C.AdHocOrd, 4)
                    PutBE(R, 54, C.AdHocTrd, 4)
                    Recs.Add(R)
                Next
                PerPacket = 8
            Case 3083
                For Each C As Client In MemberClients(D, Member)
                    For Each Rs As Integer() In C.Restrictions
                        Dim R(41) As Byte
                        PutStr(R, 0, C.Code, 25)
                        R(25) = Asc(C.ClientType)
                        For i As Integer = 0 To 3
                            PutBE(R, 26 + i * 4, Rs(i), 4)
                        Next
                        Recs.Add(R)
                    Next
                Next
                PerPacket = 11
            Case 3084
                For Each C As Contract In D.Contracts.FindAll(Function(X) Not X.Delivery)
                    Dim R(40) As Byte
                    Dim Perc() As Integer = {C.Id, C.IM, C.IMSpread, C.ELM, C.ELMSpread, C.AM, C.SM}
                    For i As Integer = 0 To 6
                        PutBE(R, i * 4, Perc(i), 4)
                    Next
                    R(28) = Asc(C.SMSide)
                    PutBE(R, 29, C.OM, 4)
                    PutBE(R, 33, If(C.LTP <> 0, C.LTP, C.ClosePrice), 4)
                    PutBE(R, 37, C.Prod.PriceDenom, 4)
                    Recs.Add(R)
                Next
                PerPacket = 11
            Case 3085
                Recs = Positions(D, Member, "", "", False)
                PerPacket = 4
            Case 3001, 3009, 5001
                For Each O As Order In D.Orders.FindAll(Function(X) X.MemberCode = Member And X.PendQty > 0 And X.ReasonId = 0 And X.Con.Delivery = (ReqId = 5001) And X.Stoploss = (ReqId = 3009))
                    Recs.Add(If(ReqId = 3009, StoplossRec(O), OrderRec(O, ReqId = 5001, False)))
                Next
                PerPacket = If(ReqId = 3001, 4, 3)
            Case 3002, 5002
                For Each O As Order In D.Orders.FindAll(Function(X) X.MemberCode = Member And X.ReasonId > 0 And Not X.Stoploss And X.Con.Delivery = (ReqId = 5002))
                    Recs.Add(OrderRec(O, ReqId = 5002, True))
                Next
                PerPacket = If(ReqId = 3002, 4, 3)
            Case 3010
                For Each O As Order In D.Orders.FindAll(Function(X) X.MemberCode = Member And X.ReasonId > 0 And X.Stoploss)
                    Recs.Add(ReturnedStoplossRec(O))
                Next
                PerPacket = 3
            Case 3006, 5006
                For Each T As Trade In D.Trades.FindAll(Function(X) X.Con.Delivery = (ReqId = 5006))
                    For Each O As Order In New Order() {T.Buy, T.Sell}
                        If O.MemberCode = Member Then Recs.Add(TradeRec(T, O, ReqId = 5006))
                    Next
                Next
                PerPacket = If(ReqId = 3006, 4, 3)
            Case 3007
                For Each N As NewsItem In D.News
                    Dim R(121) As Byte
                    PutBE(R, 0, N.Id, 4)
                    PutBE(R, 4, N.Priority, 2)
                    PutStr(R, 6, N.Text, 100)
                    PutTime(R, 106, Today)
                    PutTime(R, 114, Today.AddHours(23).AddMinutes(59))
                    Recs.Add(R)
                Next
                PerPacket = 3
            Case 3055, 5055
                ' One market picture per packet, its 4-byte count at 230; no records, no packets.
                For Each C As Contract In D.Contracts.FindAll(Function(X) X.Delivery = (ReqId = 5055))
                    Dim Pkt() As Byte = NewReply(ReplyId, Req, 0, "Market Picture")
                    PutBE(Pkt, 230, 1, 4)
                    Broadcast.PutPicture(Pkt, 234, C, ReqId = 5055, False)
                    S.Send(Pkt)
                Next
                S.Send(EndOfQuery(ReplyId))
                Return
        End Select
        For Each Pkt As Byte() In Pack(NewReply(ReplyId, Req, 0, "Download Successful"), Recs, PerPacket, 230, 232)
            S.Send(Pkt)
        Next
        S.Send(EndOfQuery(ReplyId))
    End Sub

    Public Function MemberClients(ByVal D As ServerData, ByVal Member As String) As List(Of Client)
        Return D.Clients.FindAll(Function(C) C.MemberCode = Member)
    End Function

    ''' <summary>
    ''' eProdReplyDet, 100 bytes.
    ''' </summary>
    Private Function ProductRec(ByVal P As Product) As Byte()
        Dim R(99) As Byte
        PutBE(R, 0, P.Id, 4)
        PutStr(R, 4, P.ProdType, 2)
        PutStr(R, 6, P.Code, 20)
        PutBE(R, 26, P.AssetId, 4)
        PutStr(R, 30, P.AssetCode, 20)
        PutStr(R, 50, P.AssetType, 1)
        PutBE(R, 55, P.Multiplier, 4)
        PutBE(R, 59, P.MarketLot, 4)
        PutStr(R, 63, P.SettleType, 1)
        PutBE(R, 64, P.PQFQty, 4)
        PutBE(R, 68, P.TickSize, 4)
        PutBE(R, 72, P.PriceDenom, 4)
        PutStr(R, 76, P.PQFact, 10)
        PutStr(R, 86, P.TradingUnit, 10)
        PutBE(R, 96, P.PriceDenom, 4)
        Return R
    End Function

    ''' <summary>
    ''' eContractReplyDet (and its DC twin), 236 bytes.
    ''' </summary>
    Private Function ContractRec(ByVal C As Contract) As Byte()
        Dim R(235) As Byte
        PutBE(R, 0, C.Prod.Id, 4)
        PutStr(R, 4, C.Prod.ProdType, 2)
        PutBE(R, 6, C.Prod.AssetId, 4)
        PutStr(R, 10, C.Prod.Code, 20)
        PutStr(R, 30, C.Name, 100)
        PutStr(R, 130, C.Code, 20)
        PutBE(R, 150, C.Id, 4)
        PutStr(R, 154, C.ContractType, 1)
        PutBE(R, 155, C.Prod.Multiplier, 4)
        PutBE(R, 159, C.Prod.PriceDenom, 4)
        PutBE(R, 163, C.Prod.MarketLot, 4)
        PutBE(R, 167, C.Depth, 4)
        PutStr(R, 171, "", 1)
        PutStr(R, 172, "", 2)
        PutBE(R, 178, C.NearId, 4)
        PutStr(R, 186, C.StartDate, 10)
        PutStr(R, 196, C.ExpDate, 10)
        PutStr(R, 206, C.Month, 6)
        PutBE(R, 212, 1, 4)
        PutBE(R, 216, C.DPRHigh, 4)
        PutBE(R, 220, C.DPRLow, 4)
        PutBE(R, 224, C.BasePrice, 4)
        PutBE(R, 228, C.Prod.TickSize, 4)
        PutBE(R, 232, C.Prod.PriceDenom, 4)
        Return R
    End Function

    ''' <summary>
    ''' A pending (or, with Returned, a returned) order: ePendOrdReplyDet, 117 bytes; the DC layout
    ''' has the price little-endian and 4 more bytes. A returned order carries its reason at 93.
    ''' </summary>
    Public Function OrderRec(ByVal O As Order, ByVal DC As Boolean, ByVal Returned As Boolean) As Byte()
        Dim R(If(DC, 120, 116)) As Byte
        PutBE(R, 0, O.Con.Id, 4)
        PutBE(R, 4, O.OrgQty, 4)
        PutBE(R, 8, O.PendQty, 4)
        If DC Then PutLE(R, 12, O.Price, 4) Else PutBE(R, 12, O.Price, 4)
        PutTime(R, 16, O.ExpTime)
        PutStr(R, 24, O.Side, 1)
        PutStr(R, 25, O.OrdType, 1)
        PutStr(R, 26, O.OrderId, 25)
        PutStr(R, 51, O.Retention, 3)
        PutBE(R, 54, O.Days, 4)
        PutStr(R, 58, O.ClientCode, 25)
        PutStr(R, 83, O.ClientType, 1)
        PutStr(R, 84, "N", 1)
        PutTime(R, 85, O.EntryTime)
        PutBE(R, 93, If(Returned, O.ReasonId, O.SeqNo), 4)
        PutStr(R, 97, "", 20)
        Return R
    End Function

    ''' <summary>
    ''' A pending stop-loss order as savePendSLOrd reads it, 121 bytes.
    ''' </summary>
    Private Function StoplossRec(ByVal O As Order) As Byte()
        Dim R(120) As Byte
        PutBE(R, 0, O.Con.Id, 4)
        PutBE(R, 4, O.OrgQty, 4)
        PutBE(R, 8, O.PendQty, 4)
        PutBE(R, 12, O.Price, 4)
        PutBE(R, 16, O.Trigger, 4)
        PutTime(R, 20, O.ExpTime)
        PutStr(R, 28, O.Side, 1)
        PutStr(R, 29, O.OrdType, 1)
        PutStr(R, 30, O.OrderId, 25)
        PutStr(R, 55, O.Retention, 3)
        PutBE(R, 58, O.Days, 4)
        PutStr(R, 62, O.ClientCode, 25)
        PutStr(R, 87, O.ClientType, 1)
        PutStr(R, 88, "N", 1)
        PutTime(R, 89, O.EntryTime)
        Return R
    End Function

    ''' <summary>
    ''' A returned stop-loss order as saveRetSLOrd reads it, 121 bytes.
    ''' </summary>
    Private Function ReturnedStoplossRec(ByVal O As Order) As Byte()
        Dim R(120) As Byte
        PutBE(R, 0, O.Con.Id, 4)
        PutBE(R, 4, O.OrgQty, 4)
        PutBE(R, 8, O.PendQty, 4)
        PutBE(R, 12, O.Price, 4)
        PutBE(R, 16, O.Trigger, 4)
        PutTime(R, 20, O.ExpTime)
        PutStr(R, 28, O.OrdType, 1)
        PutStr(R, 29, O.Side, 1)
        PutStr(R, 30, O.ClientCode, 25)
        PutStr(R, 55, O.Retention, 3)
        PutBE(R, 58, O.Days, 4)
        PutStr(R, 62, O.OrderId, 25)
        PutStr(R, 87, "N", 2)
        PutTime(R, 89, O.EntryTime)
        PutBE(R, 97, O.ReasonId, 4)
        Return R
    End Function

    ''' <summary>
    ''' One side of a trade as saveTrades_New reads it (115 bytes); the DC layout has the price
    ''' little-endian and 4 more bytes.
    ''' </summary>
    Private Function TradeRec(ByVal T As Trade, ByVal O As Order, ByVal DC As Boolean) As Byte()
        Dim R(If(DC, 118, 114)) As Byte
        PutBE(R, 0, T.Con.Id, 4)
        PutStr(R, 4, T.TradeId, 25)
        PutBE(R, 29, T.Qty, 4)
        If DC Then PutLE(R, 33, T.Price, 4) Else PutBE(R, 33, T.Price, 4)
        PutBE(R, 37, 0, 4)
        PutStr(R, 41, O.OrderId, 25)
        PutTime(R, 66, T.Time)
        PutTime(R, 74, O.EntryTime)
        PutStr(R, 82, O.ClientCode, 25)
        PutStr(R, 107, O.ClientType, 1)
        PutStr(R, 108, O.Side, 1)
        PutStr(R, 109, O.OrdType, 1)
        PutStr(R, 110, If(O.PendQty = 0, "F", "P"), 1)
        Return R
    End Function

    ''' <summary>
    ''' Client-wise positions of the member's clients in the delivery (or the other) contracts from
    ''' today's trades, as eCOPReplyDet (114 bytes); values are in hundredths.
    ''' </summary>
    Public Function Positions(ByVal D As ServerData, ByVal Member As String, ByVal ClientType As String, ByVal ClientCode As String, ByVal Delivery As Boolean, Optional ByVal Group As Integer = -1) As List(Of Byte())
        Dim Recs As New List(Of Byte())
        ' Only the orders of the group's traders count, unless Group is -1 (every group).
        Dim InGroup As Func(Of Order, Boolean) = Function(O) O.MemberCode = Member And (Group = -1 OrElse D.Traders(O.TraderCode).Group = Group)
        For Each Cl As Client In MemberClients(D, Member)
            If (ClientType <> "" And Cl.ClientType <> ClientType) Or (ClientCode <> "" And Cl.Code <> ClientCode) Then Continue For
            For Each C As Contract In D.Contracts.FindAll(Function(X) X.Delivery = Delivery)
                Dim BQ As Integer = 0, SQ As Integer = 0, BV As Long = 0, SV As Long = 0
                For Each T As Trade In D.Trades.FindAll(Function(X) X.Con Is C)
                    Dim Val As Long = CLng(T.Qty) * T.Price * C.Prod.Multiplier * 100 \ C.Prod.PriceDenom
                    If T.Buy.ClientCode = Cl.Code And T.Buy.ClientType = Cl.ClientType And InGroup(T.Buy) Then BQ += T.Qty : BV += Val
                    If T.Sell.ClientCode = Cl.Code And T.Sell.ClientType = Cl.ClientType And InGroup(T.Sell) Then SQ += T.Qty : SV += Val
                Next
                If BQ = 0 And SQ = 0 Then Continue For
                Dim R(113) As Byte
                PutStr(R, 0, Cl.Code, 25)
                R(25) = Asc(Cl.ClientType)
                PutBE(R, 26, C.Prod.Id, 4)
                PutBE(R, 30, C.Id, 4)
                PutTime(R, 34, Date.ParseExact(C.ExpDate, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture))
                PutBE(R, 42, BQ, 4) : PutBE(R, 46, BV, 8)
                PutBE(R, 54, BQ, 4) : PutBE(R, 58, BV, 8)
                PutBE(R, 66, SQ, 4) : PutBE(R, 70, SV, 8)
                PutBE(R, 78, SQ, 4) : PutBE(R, 82, SV, 8)
                ' The net fields are read with BitConverter: little-endian and signed.
                PutLE(R, 90, BQ - SQ, 4)
                PutLE(R, 94, BV - SV, 8)
                Recs.Add(R)
            Next
        Next
        Return Recs
    End Function

End Module
