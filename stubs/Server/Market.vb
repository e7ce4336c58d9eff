' Stand-in for the trading server, written for this project: the order books. Orders of one
' contract that cross trade at the resting order's price (price, then time priority); stop-loss
' orders wait until the last traded price reaches their trigger. All state is changed under
' Market.Lock.

Public Module Market

    Public ReadOnly Lock As New Object

    ''' <summary>
    ''' Takes a new order: numbers it, books a stop-loss order aside, or matches it and rests what
    ''' is left (a "P" order, partial fill rest kill, closes its rest: ReasonId -1, not returned).
    ''' Returns the trades made.
    ''' </summary>
    Public Function Enter(ByVal D As ServerData, ByVal O As Order, ByVal Trades As List(Of Trade)) As List(Of Trade)
        If Trades Is Nothing Then Trades = New List(Of Trade)
        D.OrderSeq += 1
        O.SeqNo = D.OrderSeq
        If O.OrderId Is Nothing Then O.OrderId = O.SeqNo.ToString
        O.EntryTime = Now
        O.ExpTime = Today.AddDays(Math.Max(O.Days, 1) - 1).AddHours(23).AddMinutes(59)
        O.PendQty = O.OrgQty
        D.Orders.Add(O)
        If O.Stoploss Then Return Trades
        Match(D, O, Trades)
        Return Trades
    End Function

    Private Sub Match(ByVal D As ServerData, ByVal O As Order, ByVal Trades As List(Of Trade))
        Dim Opp As List(Of Order) = If(O.Side = "B", O.Con.Offers, O.Con.Bids)
        While O.PendQty > 0 And Opp.Count > 0
            Dim R As Order = Opp(0)
            ' A price of 0 (market order) crosses any price.
            If O.Price <> 0 AndAlso If(O.Side = "B", O.Price < R.Price, O.Price > R.Price) Then Exit While
            ' Self match trade prevention: an order that would trade with a resting order of the same
            ' member and client is returned (13 fully, 14 after part of it traded).
            If R.MemberCode = O.MemberCode And R.ClientCode = O.ClientCode And R.ClientType = O.ClientType Then
                O.ReasonId = If(O.PendQty = O.OrgQty, 13, 14)
                Return
            End If
            Dim Qty As Integer = Math.Min(O.PendQty, R.PendQty)
            Dim T As New Trade With {.TradeId = "T" & (D.Trades.Count + 1).ToString("0000000"), .Con = O.Con, .Qty = Qty, .Price = R.Price, .Time = Now,
                .Buy = If(O.Side = "B", O, R), .Sell = If(O.Side = "B", R, O)}
            O.PendQty -= Qty
            R.PendQty -= Qty
            If R.PendQty = 0 Then Opp.RemoveAt(0)
            D.Trades.Add(T)
            Trades.Add(T)
            With O.Con
                .LTP = T.Price
                .LTQ = Qty
                If .NoOfTrades = 0 Then .OpenPrice = T.Price : .High = T.Price : .Low = T.Price
                .High = Math.Max(.High, T.Price)
                .Low = Math.Min(.Low, T.Price)
                .NoOfTrades += 1
                .TotVol += Qty
                .TotVal += CLng(Qty) * T.Price * O.Con.Prod.Multiplier * 100 \ O.Con.Prod.PriceDenom
                .LastTradeTime = T.Time
            End With
        End While
        If O.PendQty > 0 Then
            If O.OrdType = "P" Then
                O.ReasonId = -1
            Else
                Rest(O)
            End If
        End If
    End Sub

    Private Sub Rest(ByVal O As Order)
        Dim Book As List(Of Order) = If(O.Side = "B", O.Con.Bids, O.Con.Offers)
        Dim i As Integer = 0
        ' Better price first; equal prices keep time order.
        While i < Book.Count AndAlso If(O.Side = "B", Book(i).Price >= O.Price, Book(i).Price <= O.Price)
            i += 1
        End While
        Book.Insert(i, O)
    End Sub

    ''' <summary>
    ''' Stop-loss orders whose trigger the last traded price has reached become "S" limit orders
    ''' and match; returns them, with any trades added to Trades.
    ''' </summary>
    Public Function TriggerStoploss(ByVal D As ServerData, ByVal Trades As List(Of Trade)) As List(Of Order)
        Dim Fired As New List(Of Order)
        Dim Found As Boolean = True
        While Found
            Found = False
            For Each O As Order In D.Orders
                If O.Stoploss And O.PendQty > 0 And O.ReasonId = 0 AndAlso O.Con.NoOfTrades > 0 AndAlso
                    If(O.Side = "B", O.Con.LTP >= O.Trigger, O.Con.LTP <= O.Trigger) Then
                    O.Stoploss = False
                    O.OrdType = "S"
                    Fired.Add(O)
                    Match(D, O, Trades)
                    Found = True
                    Exit For
                End If
            Next
        End While
        Return Fired
    End Function

    Public Function FindOrder(ByVal D As ServerData, ByVal OrderId As String) As Order
        Return D.Orders.Find(Function(O) O.OrderId = OrderId And O.PendQty > 0 And O.ReasonId = 0)
    End Function

    ''' <summary>
    ''' Cancels a pending order: it leaves the book, closed (-1) but not returned.
    ''' </summary>
    Public Sub Cancel(ByVal O As Order)
        O.Con.Bids.Remove(O)
        O.Con.Offers.Remove(O)
        O.ReasonId = -1
    End Sub

    ''' <summary>
    ''' Modifies a pending order. A new price or a larger quantity loses time priority; the order
    ''' may then trade.
    ''' </summary>
    Public Function Modify(ByVal D As ServerData, ByVal O As Order, ByVal Qty As Integer, ByVal Price As Integer, ByVal Trigger As Integer, ByVal Days As Integer, ByVal Retention As String) As List(Of Trade)
        Dim Trades As New List(Of Trade)
        Dim Traded As Integer = O.OrgQty - O.PendQty
        O.Days = Days
        O.Retention = Retention
        O.Trigger = Trigger
        O.ExpTime = Today.AddDays(Math.Max(Days, 1) - 1).AddHours(23).AddMinutes(59)
        If O.Stoploss Then
            O.OrgQty = Qty : O.PendQty = Qty - Traded : O.Price = Price
        ElseIf Price <> O.Price Or Qty > O.OrgQty Then
            O.Con.Bids.Remove(O)
            O.Con.Offers.Remove(O)
            O.OrgQty = Qty : O.PendQty = Qty - Traded : O.Price = Price
            O.EntryTime = Now
            Match(D, O, Trades)
        Else
            O.OrgQty = Qty : O.PendQty = Qty - Traded
        End If
        Return Trades
    End Function

    ''' <summary>
    ''' Buy (Side "B") or sell price levels of a contract, best first: {price, quantity, orders}.
    ''' </summary>
    Public Function Depth(ByVal C As Contract, ByVal Side As String) As List(Of Integer())
        Dim Levels As New List(Of Integer())
        For Each O As Order In If(Side = "B", C.Bids, C.Offers)
            If Levels.Count > 0 AndAlso Levels(Levels.Count - 1)(0) = O.Price Then
                Levels(Levels.Count - 1)(1) += O.PendQty
                Levels(Levels.Count - 1)(2) += 1
            Else
                Levels.Add(New Integer() {O.Price, O.PendQty, 1})
            End If
        Next
        Return Levels
    End Function

End Module
