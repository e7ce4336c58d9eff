' Stand-in for the trading server, written for this project: new orders (2001, stop-loss 2030,
' delivery 4001), modifications (2002, 2031, delivery 4002) and cancellations (2003, 2032, delivery
' 4003). The reply (request +
' 500) goes first; then each trader concerned gets server messages 1600:
'   1602 a trade of his order (CLRM.TradeExecuted layout: contract 24, pending quantity left 28,
'        quantity 32, price LE 36, order quantity 40, client 56, time 68, side 76, order type 77,
'        client type 78, trade id 79, order id 104);
'   1603 an order returned (contract 24, quantity 28, reason 32, order id 36, side 61, type 62);
'   1604 (700 bytes) a stop-loss order triggered: its pending-order record (ePendOrdReplyDet) at
'        232, count 1 at 230.
' Trades also go out as broadcasts 1709 and 1707, and 1721 when one reaches the price band. Orders of
' a suspended contract are refused.

Public Module Orders

    Public Sub Handle(ByVal S As Session, ByVal D As ServerData, ByVal ReqId As Integer, ByVal Req() As Byte)
        Dim ReplyId As Integer = ReqId + 500
        Dim SL As Boolean = (ReqId = 2030 Or ReqId = 2031 Or ReqId = 2032)
        Dim C As Contract = D.FindContract(GetBE(Req, 70, 4))
        Dim Status As Integer = 0, Text As String = ""
        Dim O As Order = Nothing
        Dim Trades As New List(Of Trade)
        Dim R() As Byte

        If ReqId = 2003 Or ReqId = 2032 Or ReqId = 4003 Then
            O = Market.FindOrder(D, GetStr(Req, 74, 25))
            If O Is Nothing OrElse O.MemberCode <> S.Trader.MemberCode Then
                Status = 1 : Text = "Order not found"
            Else
                Market.Cancel(O)
                Text = "Order Cancelled"
            End If
            R = NewReply(ReplyId, Req, Status, Text)
            PutBE(R, 230, GetBE(Req, 70, 4), 4)
            If O IsNot Nothing Then PutBE(R, 234, O.PendQty, 4)
            PutStr(R, 238, GetStr(Req, 74, 25), 25)
            S.Send(R)
            If Status = 0 Then Broadcast.SendPicture(O.Con)
            Return
        End If

        ' New orders: eOrderReq (eSLOrderReq from the trigger price on: 2 bytes later).
        ' Modifications: eOrderModReq (eSLOrderModReq: 4 bytes later from the days on).
        Dim Modify As Boolean = (ReqId = 2002 Or ReqId = 2031 Or ReqId = 4002)
        Dim Sh As Integer = If(SL, If(Modify, 4, 2), 0)
        Dim Qty As Integer = GetBE(Req, 74, 4), Price As Integer = GetBE(Req, 78, 4)
        Dim Trigger As Integer = If(SL, GetBE(Req, 82, 4), 0)
        Dim Days As Integer = GetBE(Req, If(Modify, 82, 84) + Sh, 2)
        Dim OrderId As String = If(Modify, GetStr(Req, 84 + Sh, 25), Nothing)
        Dim Pos As Integer = If(Modify, 109, 86) + Sh
        Dim ClientCd As String, Retention As String, ClientType As String, OrdType As String, Side As String
        If Modify Then
            Retention = GetStr(Req, Pos, 3) : ClientCd = GetStr(Req, Pos + 3, 25)
        Else
            ClientCd = GetStr(Req, Pos, 25) : Retention = GetStr(Req, Pos + 25, 3)
        End If
        ClientType = Chr(Req(Pos + 28)) : Side = Chr(Req(Pos + 29 + If(Modify, 0, 1)))
        OrdType = Chr(Req(Pos + If(Modify, 30, 29)))
        Dim Cl As Client = D.FindClient(ClientCd, ClientType)

        If Modify Then O = Market.FindOrder(D, OrderId)
        If C Is Nothing OrElse C.Delivery <> (ReqId = 4001 Or ReqId = 4002) Then
            Status = 1 : Text = "Invalid Contract"
        ElseIf C.Suspended Then
            Status = 8 : Text = "Contract Suspended"
        ElseIf Cl Is Nothing OrElse Cl.MemberCode <> S.Trader.MemberCode OrElse Cl.Status <> "A" Then
            Status = 2 : Text = "Invalid Client"
        ElseIf Qty <= 0 Then
            Status = 3 : Text = "Invalid Quantity"
        ElseIf Price <= 0 And OrdType <> "P" Then
            Status = 4 : Text = "Invalid Price"
        ElseIf SL And Trigger <= 0 Then
            Status = 5 : Text = "Invalid Trigger Price"
        ElseIf Modify AndAlso (O Is Nothing OrElse O.MemberCode <> S.Trader.MemberCode) Then
            Status = 6 : Text = "Order not found"
        ElseIf Modify AndAlso Qty <= O.OrgQty - O.PendQty Then
            Status = 7 : Text = "Quantity below the traded quantity"
        ElseIf Modify Then
            Trades = Market.Modify(D, O, Qty, Price, Trigger, Days, Retention)
            Text = "Order Modified"
        Else
            O = New Order With {.TraderCode = S.Trader.Code, .MemberCode = S.Trader.MemberCode, .ClientCode = ClientCd, .ClientType = ClientType, .Con = C, .Side = Side,
                .OrdType = If(Retention = "IOC", "P", OrdType), .Retention = Retention, .OrgQty = Qty, .Price = Price, .Trigger = Trigger, .Days = Days, .Stoploss = SL}
            Market.Enter(D, O, Trades)
            Text = "Order Accepted"
        End If

        R = NewReply(ReplyId, Req, Status, Text)
        PutBE(R, 230, GetBE(Req, 70, 4), 4)
        If Status = 0 Then
            PutStr(R, 234, O.OrderId, 25)
            PutTime(R, 259, O.EntryTime)
            If Modify Then
                PutBE(R, 267, O.PendQty, 4)
                PutBE(R, 271, O.OrgQty, 4)
                PutBE(R, 275, O.Price, 4)
                If SL Then PutBE(R, 279, O.Trigger, 4)
                Array.Copy(Req, Pos + 31, R, 279 + If(SL, 4, 0), 8)
            Else
                R(267) = Asc("N")
                If Not SL Then PutBE(R, 268, O.OrgQty, 4)
            End If
        End If
        Console.WriteLine("Order " & ReqId & " " & If(O Is Nothing, "", O.OrderId) & ": " & Text)
        S.Send(R)
        If Status = 0 Then AfterOrder(D, O, Trades)
    End Sub

    ''' <summary>
    ''' Triggers the stop-loss orders the new prices reach and tells their traders first, then the
    ''' traders of each trade; returns a returned order (not a cancelled or killed one) and broadcasts the changed
    ''' contracts.
    ''' </summary>
    Private Sub AfterOrder(ByVal D As ServerData, ByVal O As Order, ByVal Trades As List(Of Trade))
        Dim Fired As List(Of Order) = If(Trades.Count > 0, Market.TriggerStoploss(D, Trades), New List(Of Order))
        For Each F As Order In Fired
            Dim Msg(Init.RepPacketSize_New - 1) As Byte
            PutBE(Msg, 0, 1600, 4)
            PutBE(Msg, 4, 1604, 4)
            PutBE(Msg, 230, 1, 2)
            Dim Rec() As Byte = Download.OrderRec(F, F.Con.Delivery, False)
            Array.Copy(Rec, 0, Msg, 232, Rec.Length)
            Session.Notify(F.TraderCode, Msg)
        Next
        For Each T As Trade In Trades
            TradeMsg(T, T.Buy)
            TradeMsg(T, T.Sell)
            Broadcast.SendLastTrade(T)
            Broadcast.CheckCircuit(T)
        Next
        For Each X As Order In New List(Of Order)(Fired) From {O}
            If X.ReasonId > 0 Then
                Dim Msg(Init.RepPacketSize - 1) As Byte
                PutBE(Msg, 0, 1600, 4)
                PutBE(Msg, 4, 1603, 4)
                PutBE(Msg, 24, X.Con.Id, 4)
                PutBE(Msg, 28, X.PendQty, 4)
                PutBE(Msg, 32, X.ReasonId, 4)
                PutStr(Msg, 36, X.OrderId, 25)
                PutStr(Msg, 61, X.Side, 1)
                PutStr(Msg, 62, X.OrdType, 1)
                Session.Notify(X.TraderCode, Msg)
            End If
        Next
        For Each C As Contract In D.Contracts
            If C Is O.Con Or Trades.Exists(Function(T) T.Con Is C) Then Broadcast.SendPicture(C)
        Next
    End Sub

    Private Sub TradeMsg(ByVal T As Trade, ByVal O As Order)
        Dim Msg(Init.RepPacketSize - 1) As Byte
        PutBE(Msg, 0, 1600, 4)
        PutBE(Msg, 4, 1602, 4)
        PutBE(Msg, 24, T.Con.Id, 4)
        PutBE(Msg, 28, O.PendQty, 4)
        PutBE(Msg, 32, T.Qty, 4)
        PutLE(Msg, 36, T.Price, 4)
        PutBE(Msg, 40, O.OrgQty, 4)
        PutStr(Msg, 56, O.ClientCode, 12, 0)
        PutTime(Msg, 68, T.Time)
        PutStr(Msg, 76, O.Side, 1)
        PutStr(Msg, 77, O.OrdType, 1)
        PutStr(Msg, 78, O.ClientType, 1)
        PutStr(Msg, 79, T.TradeId, 25)
        PutStr(Msg, 104, O.OrderId, 25)
        Session.Notify(O.TraderCode, Msg)
    End Sub

End Module
