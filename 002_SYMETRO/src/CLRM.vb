''' <summary>
''' Keeps an in-memory DataSet of contracts, margin rates, trading limits, pending orders, positions
''' and trades, and keeps per-position and per-client margin figures current as orders and trades
''' arrive. CreateCLRMTables must run once before any other method, because every other method finds
''' its tables and parent/child links by name in dsCLRM. Order changes pass through UpdateOrderQty
''' or UpdateOrder_SLQty, which reprice one position's pending margin and push the difference to the
''' client row. Trades pass through TradeExecuted, which updates the position, calls CalcMargin for
''' the client's whole product group and then re-sums the client with UpdateClientLevelMargin.
''' CheckTradingRestriction reads those client totals to accept or reject a new order, and
''' ReCalculateMargin rebuilds everything by replaying the trade book.
''' </summary>
Module CLRM
    ''' <summary>
    ''' Shared state for every method in the module. It starts empty and gets its tables and
    ''' relations only from CreateCLRMTables. A second call to CreateCLRMTables on the same DataSet
    ''' would try to add tables with names that already exist, which DataSet rejects.
    ''' </summary>
    Public dsCLRM As New DataSet
    ''' <summary>
    ''' Builds nine tables, their primary keys and twelve named relations, and adds them to dsCLRM.
    ''' Tables are added before relations because a DataRelation can only join tables that already
    ''' belong to the DataSet. No return value is assigned, so the Boolean result is False.
    ''' </summary>
    Public Function CreateCLRMTables() As Boolean

        ' The table names given here are the keys every other method uses in dsCLRM.Tables("..."),
        ' and the relation names below are the keys for GetParentRow and GetChildRows. Renaming
        ' one means changing each of those lookups.
        Dim dtContracts As New DataTable("Contracts")
        Dim dtContractIM As New DataTable("ContractIM")
        Dim dtTradingRestriction As New DataTable("TradingRestriction")
        Dim dtOrders As New DataTable("Orders")
        Dim dtOrders_SL As New DataTable("Orders_SL")
        Dim dtCOPM As New DataTable("ClientOpenPosMargin")
        Dim dtCLM As New DataTable("ClientLevelMargin")
        Dim dtTradeBook As New DataTable("TradeBook")
        Dim dtIdxCOPM As New DataTable("IdxCOPM")

        '' Table Contracts
        dtContracts.Columns.Add("ProdId", GetType(Integer))
        ' ProdId groups contracts into products: CalcMargin looks it up to build the IdxCOPM key,
        ' so all contracts that should offset each other in spread matching need the same ProdId.
        dtContracts.Columns.Add("ProdType", GetType(String))
        dtContracts.Columns.Add("AssetId", GetType(Integer))
        dtContracts.Columns.Add("ProdCode", GetType(String))
        dtContracts.Columns.Add("ContractName", GetType(String))
        dtContracts.Columns.Add("ContractCode", GetType(String))
        dtContracts.Columns.Add("ContractId", GetType(Integer))
        dtContracts.Columns.Add("ContractType", GetType(Char))
        ' Multiplier scales quantity times price into value in every margin, order-value and
        ' notional formula. In TradeExecuted the price divisor and multiplier come from
        ' Init.SeriesArr instead of this table.
        dtContracts.Columns.Add("Multiplier", GetType(Decimal))
        dtContracts.Columns.Add("PriceDenom", GetType(Integer))
        dtContracts.Columns.Add("MktLot", GetType(Integer))
        dtContracts.Columns.Add("C_Depth", GetType(Integer))
        dtContracts.Columns.Add("NearContractId", GetType(Integer))
        dtContracts.Columns.Add("FarContractId", GetType(Integer))
        dtContracts.Columns.Add("StartDate", GetType(Date))
        dtContracts.Columns.Add("ExpDate", GetType(Date))
        dtContracts.Columns.Add("ContractMonth", GetType(String))
        dtContracts.Columns.Add("DPRPerc_High", GetType(Decimal))
        dtContracts.Columns.Add("DPRPerc_Low", GetType(Decimal))
        dtContracts.Columns.Add("BasePrice", GetType(Decimal))
        dtContracts.Columns.Add("TickSize", GetType(Integer))
        ' LTP is written by TradeExecuted and UpdateLTP and read when NotionalAmt is computed in
        ' UpdateLTP, CalcMargin and ReCalculateMargin.
        dtContracts.Columns.Add("LTP", GetType(Decimal))
        ' ContractId as key makes this table the unique parent in six relations. With default
        ' constraints, a row in ContractIM, TradingRestriction, Orders, Orders_SL,
        ' ClientOpenPosMargin or TradeBook cannot be added with a ContractId that is missing here.
        dtContracts.PrimaryKey = New DataColumn() _
                    {dtContracts.Columns("ContractId")}
        dsCLRM.Tables.Add(dtContracts)

        '' Table ContractIM
        dtContractIM.Columns.Add("ContractId", GetType(Integer))
        ' Rate columns hold percentages and are divided by 100 wherever they are used. The _Spread
        ' rates apply only to the spread-matched part of a position in CalcMargin; the plain rates
        ' apply to the unmatched (naked) part and to pending orders.
        dtContractIM.Columns.Add("IMPerc", GetType(Decimal))
        dtContractIM.Columns.Add("IMPerc_Spread", GetType(Decimal))
        dtContractIM.Columns.Add("ELMPerc", GetType(Decimal))
        dtContractIM.Columns.Add("ELMPerc_Spread", GetType(Decimal))
        dtContractIM.Columns.Add("AMPerc", GetType(Decimal))
        dtContractIM.Columns.Add("SMPerc", GetType(Decimal))
        ' SMSide is compared with "B" or "S" to pick the one side that pays the SM component: for
        ' positions it is the sign of NetQty, and for orders it is the order side or the buy or
        ' sell pending total.
        dtContractIM.Columns.Add("SMSide", GetType(Char))
        dtContractIM.Columns.Add("OMPerc", GetType(Decimal))
        ' AppliedPrice, not LTP or the order price, is the price base for every margin amount,
        ' both for open positions and for pending or new orders.
        dtContractIM.Columns.Add("AppliedPrice", GetType(Decimal))
        ' One rate row per contract. The ContractIM to ClientOpenPosMargin relation gives every
        ' position row a ContractIM parent, which CalcMargin and UpdateOrderQty dereference
        ' without a Nothing check.
        dtContractIM.PrimaryKey = New DataColumn() _
                    {dtContractIM.Columns("ContractId")}
        dsCLRM.Tables.Add(dtContractIM)

        '' Table TradingRestriction 
        dtTradingRestriction.Columns.Add("ClientCode", GetType(String))
        ' SOQ, SOV and MaxOpenPos are limits checked by CheckTradingRestriction; a zero in one of
        ' them turns that check off, while all three at zero block ordering in the contract.
        dtTradingRestriction.Columns.Add("ClientType", GetType(Char))
        dtTradingRestriction.Columns.Add("ContractId", GetType(Integer))
        dtTradingRestriction.Columns.Add("SOQ", GetType(Integer))
        dtTradingRestriction.Columns.Add("SOV", GetType(Integer))
        dtTradingRestriction.Columns.Add("MaxOpenPos", GetType(Integer))
        ' The three-part key allows at most one restriction per client, client type and contract,
        ' which is why CheckTradingRestriction treats a Select result of length 1 as the only
        ' match.
        dtTradingRestriction.PrimaryKey = New DataColumn() _
            {dtTradingRestriction.Columns("ClientCode"), dtTradingRestriction.Columns("ClientType"), dtTradingRestriction.Columns("ContractId")}
        dsCLRM.Tables.Add(dtTradingRestriction)

        '' Table Orders
        dtOrders.Columns.Add("ContractId", GetType(Integer))
        ' PendOrdQty is the still-unfilled part of the order, and it is what every pending total
        ' and pending margin is built from. OrgOrdQty keeps the size at entry. BSFlag values "B"
        ' and "S" decide which side total GetPendingOrderQty adds to.
        dtOrders.Columns.Add("OrgOrdQty", GetType(Integer))
        dtOrders.Columns.Add("PendOrdQty", GetType(Integer))
        dtOrders.Columns.Add("OrdPrice", GetType(Decimal))
        dtOrders.Columns.Add("TimeStamp_Exp", GetType(Date))
        dtOrders.Columns.Add("BSFlag", GetType(Char))
        dtOrders.Columns.Add("OrdType", GetType(Char))
        dtOrders.Columns.Add("OrderId", GetType(String))
        dtOrders.Columns.Add("OrdRetention", GetType(String))
        dtOrders.Columns.Add("OrdRetentionDays", GetType(Integer))
        dtOrders.Columns.Add("ClientCd", GetType(String))
        dtOrders.Columns.Add("ClientType", GetType(Char))
        dtOrders.Columns.Add("RRFlag", GetType(Char))
        dtOrders.Columns.Add("TimeStamp", GetType(Date))
        ' OrderId is the key, so StopLossConvertedToLimit, which copies a stop-loss OrderId into
        ' this table, raises a constraint error if an order with that id is already here.
        dtOrders.PrimaryKey = New DataColumn() _
            {dtOrders.Columns("OrderId")}
        dsCLRM.Tables.Add(dtOrders)

        '' Table Orders_SL
        dtOrders_SL.Columns.Add("ContractId", GetType(Integer))
        ' Same shape as Orders plus TriggerPrice. When a stop-loss becomes a limit order, NoofDays
        ' is copied to OrdRetentionDays and TimeStamp_Ent to TimeStamp.
        dtOrders_SL.Columns.Add("OrgOrdQty", GetType(Integer))
        dtOrders_SL.Columns.Add("PendOrdQty", GetType(Integer))
        dtOrders_SL.Columns.Add("OrdPrice", GetType(Decimal))
        dtOrders_SL.Columns.Add("TriggerPrice", GetType(Decimal))
        dtOrders_SL.Columns.Add("TimeStamp_Exp", GetType(Date))
        dtOrders_SL.Columns.Add("BSFlag", GetType(Char))
        dtOrders_SL.Columns.Add("OrdType", GetType(Char))
        dtOrders_SL.Columns.Add("OrderId", GetType(String))
        dtOrders_SL.Columns.Add("OrdRetention", GetType(String))
        dtOrders_SL.Columns.Add("NoofDays", GetType(Integer))
        dtOrders_SL.Columns.Add("ClientCd", GetType(String))
        dtOrders_SL.Columns.Add("ClientType", GetType(Char))
        dtOrders_SL.Columns.Add("RRFlag", GetType(Char))
        dtOrders_SL.Columns.Add("TimeStamp_Ent", GetType(Date))
        dtOrders_SL.PrimaryKey = New DataColumn() _
            {dtOrders_SL.Columns("OrderId")}
        dsCLRM.Tables.Add(dtOrders_SL)

        '' Table ClientOpenPosMargin
        dtCOPM.Columns.Add("ClientCode", GetType(String))
        ' One position per client, client type and contract. Tot* columns hold carried plus
        ' today's trades, and Today* hold only today's part, so ReCalculateMargin can subtract
        ' Today* to recover the carried position before replaying the trade book.
        dtCOPM.Columns.Add("ClientType", GetType(Char))
        dtCOPM.Columns.Add("ProductId", GetType(Integer))
        dtCOPM.Columns.Add("ContractId", GetType(Integer))
        dtCOPM.Columns.Add("ExpiryDtTime", GetType(Date))
        dtCOPM.Columns.Add("TotBuyQty", GetType(Integer))
        dtCOPM.Columns.Add("TotBuyVal", GetType(Decimal))
        dtCOPM.Columns.Add("TodayBuyQty", GetType(Integer))
        dtCOPM.Columns.Add("TodayBuyVal", GetType(Decimal))
        dtCOPM.Columns.Add("TotSellQty", GetType(Integer))
        dtCOPM.Columns.Add("TotSellVal", GetType(Decimal))
        dtCOPM.Columns.Add("TodaySellQty", GetType(Integer))
        dtCOPM.Columns.Add("TodaySellVal", GetType(Decimal))

        ' NetQty is TotBuyQty minus TotSellQty and NetVal is TotBuyVal minus TotSellVal. TmpQty is
        ' scratch space for CalcMargin's spread matching, which leaves the split in SpreadQty and
        ' NakedQty.
        dtCOPM.Columns.Add("NetQty", GetType(Integer))
        dtCOPM.Columns.Add("NetVal", GetType(Decimal))
        dtCOPM.Columns.Add("TmpQty", GetType(Integer))
        dtCOPM.Columns.Add("NakedQty", GetType(Integer))
        dtCOPM.Columns.Add("SpreadQty", GetType(Integer))
        ' Margin components per position. This module only reads DMAmt and CMAmt, and keeps them
        ' in TotalMargin even when CalcMargin resets the other components to zero.
        dtCOPM.Columns.Add("IMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("ELMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("AMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("SMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("DMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("CMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("OMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("NotionalAmt", GetType(Decimal))
        ' CryMTMAmt holds the amount CalcMargin works out from closed-out quantity at average
        ' prices. NotionalAmt compares NetVal less CryMTMAmt with NetQty valued at LTP.
        dtCOPM.Columns.Add("CryMTMAmt", GetType(Decimal))
        dtCOPM.Columns.Add("AdHocMarginAmt", GetType(Decimal))
        dtCOPM.Columns.Add("TotalMargin", GetType(Decimal))

        ' PendOrdQty and PendOrd_SLQty mirror the pending totals of Orders and Orders_SL for this
        ' client and contract. They are changed by deltas in UpdateOrderQty and UpdateOrder_SLQty
        ' and recomputed from the order tables in CalcMargin and ReCalculateMargin.
        dtCOPM.Columns.Add("PendOrdQty", GetType(Integer))
        dtCOPM.Columns.Add("PendOrdMargin", GetType(Decimal))
        dtCOPM.Columns.Add("PendOrd_SLQty", GetType(Integer))
        dtCOPM.Columns.Add("PendOrd_SLMargin", GetType(Decimal))

        ' As a child of Contracts, ContractIM and ClientLevelMargin, each position row needs a
        ' matching contract, rate row and client row before it can be added.
        dtCOPM.PrimaryKey = New DataColumn() _
            {dtCOPM.Columns("ClientCode"), dtCOPM.Columns("ClientType"), dtCOPM.Columns("ContractId")}
        dsCLRM.Tables.Add(dtCOPM)

        ' Maps a "ClientCode_ClientType_ProdId" key to StartPos and EndPos, which are row indexes
        ' into ClientOpenPosMargin.Rows, inclusive at both ends. CalcMargin walks those indexes
        ' directly, so one group's rows must be contiguous in the table and the table's row order
        ' must not change after the index is built.
        dtIdxCOPM.Columns.Add("idxKey", GetType(String))
        dtIdxCOPM.Columns.Add("StartPos", GetType(Integer))
        dtIdxCOPM.Columns.Add("EndPos", GetType(Integer))
        dtIdxCOPM.PrimaryKey = New DataColumn() _
                {dtIdxCOPM.Columns("idxKey")}
        dsCLRM.Tables.Add(dtIdxCOPM)

        '' Table ClientLevelMargin
        dtCLM.Columns.Add("ClientCode", GetType(String))
        ' One row per client and client type. TradingLimit is the funds figure in
        ' CheckTradingRestriction. AdHocMarginPerc_Ord is charged on pending and new orders, and
        ' AdHocMarginPerc_Trd on open positions.
        dtCLM.Columns.Add("ClientType", GetType(Char))
        dtCLM.Columns.Add("CollateralAmt", GetType(Decimal))
        dtCLM.Columns.Add("CollateralMult", GetType(Decimal))
        dtCLM.Columns.Add("TradingLimit", GetType(Decimal))
        dtCLM.Columns.Add("AdHocMarginPerc_Ord", GetType(Decimal))
        dtCLM.Columns.Add("AdHocMarginPerc_Trd", GetType(Decimal))

        ' These totals are the sums of the client's position rows, written by
        ' UpdateClientLevelMargin. UpdateLTP and the order-quantity methods also move NotionalAmt,
        ' PendOrdMargin and PendOrd_SLMargin by deltas between full re-sums.
        dtCLM.Columns.Add("IMAmt", GetType(Decimal))
        dtCLM.Columns.Add("ELMAmt", GetType(Decimal))
        dtCLM.Columns.Add("AMAmt", GetType(Decimal))
        dtCLM.Columns.Add("SMAmt", GetType(Decimal))
        dtCLM.Columns.Add("DMAmt", GetType(Decimal))
        dtCLM.Columns.Add("CMAmt", GetType(Decimal))
        dtCLM.Columns.Add("OMAmt", GetType(Decimal))
        dtCLM.Columns.Add("NotionalAmt", GetType(Decimal))
        dtCLM.Columns.Add("CryMTMAmt", GetType(Decimal))
        dtCLM.Columns.Add("AdHocMarginAmt", GetType(Decimal))
        dtCLM.Columns.Add("TotalMargin", GetType(Decimal))

        dtCLM.Columns.Add("PendOrdMargin", GetType(Decimal))
        dtCLM.Columns.Add("PendOrd_SLMargin", GetType(Decimal))

        dtCLM.Columns.Add("Status", GetType(Char))
        ' The key guarantees IsValidClientCode sees at most one row. This table is the parent in
        ' five relations, so restriction, order, position and trade rows each need a client row
        ' with the same code and type.
        dtCLM.PrimaryKey = New DataColumn() _
            {dtCLM.Columns("ClientCode"), dtCLM.Columns("ClientType")}
        dsCLRM.Tables.Add(dtCLM)

        '' Table TradeBook
        dtTradeBook.Columns.Add("ContractId", GetType(Integer))
        ' TradeValue is Quantity times Price times the multiplier, rounded to 2 places. ReasonId
        ' is 0 and Status is "A" for every row TradeExecuted adds.
        dtTradeBook.Columns.Add("TradeId", GetType(String))
        dtTradeBook.Columns.Add("Quantity", GetType(Integer))
        dtTradeBook.Columns.Add("Price", GetType(Decimal))
        dtTradeBook.Columns.Add("TradeValue", GetType(Decimal))
        dtTradeBook.Columns.Add("ReasonId", GetType(Integer))
        dtTradeBook.Columns.Add("OrderId", GetType(String))
        dtTradeBook.Columns.Add("TimeStamp", GetType(Date))
        dtTradeBook.Columns.Add("OrderTimeStamp", GetType(Date))
        dtTradeBook.Columns.Add("ClientCode", GetType(String))
        dtTradeBook.Columns.Add("ClientType", GetType(Char))
        dtTradeBook.Columns.Add("BuySellFlag", GetType(Char))
        dtTradeBook.Columns.Add("OrderType", GetType(Char))
        dtTradeBook.Columns.Add("Status", GetType(Char))
        ' The key joins TradeId with the client pair, so TradeExecuted raises a constraint error
        ' if the same trade id arrives twice for the same client.
        dtTradeBook.PrimaryKey = New DataColumn() _
            {dtTradeBook.Columns("TradeId"), dtTradeBook.Columns("ClientCode"), dtTradeBook.Columns("ClientType")}
        dsCLRM.Tables.Add(dtTradeBook)

        ' Relations added to a DataSet create a unique constraint on the parent columns and a
        ' foreign-key constraint on the child columns by default. Every child insert in the module
        ' therefore depends on the parent rows already being present.
        dsCLRM.Relations.Add(New DataRelation("Contracts_ContractIM_ContractId",
                                            dtContracts.Columns("ContractId"),
                                            dtContractIM.Columns("ContractId")))

        dsCLRM.Relations.Add(New DataRelation("Contracts_TradingRestriction_ContractId",
                                            dtContracts.Columns("ContractId"),
                                            dtTradingRestriction.Columns("ContractId")))

        dsCLRM.Relations.Add(New DataRelation("Contracts_Orders_ContractId",
                                            dtContracts.Columns("ContractId"),
                                            dtOrders.Columns("ContractId")))

        dsCLRM.Relations.Add(New DataRelation("Contracts_Orders_SL_ContractId",
                                            dtContracts.Columns("ContractId"),
                                            dtOrders_SL.Columns("ContractId")))

        dsCLRM.Relations.Add(New DataRelation("Contracts_ClientOpenPosMargin_ContractId",
                                            dtContracts.Columns("ContractId"),
                                            dtCOPM.Columns("ContractId")))

        dsCLRM.Relations.Add(New DataRelation("Contracts_TradeBook_ContractId",
                                            dtContracts.Columns("ContractId"),
                                            dtTradeBook.Columns("ContractId")))

        ' Gives each position row a direct path to its contract's margin rates. CalcMargin then
        ' reaches the contract through this rate row rather than through the position.
        dsCLRM.Relations.Add(New DataRelation("ContractIM_ClientOpenPosMargin_ContractId",
                                            dtContractIM.Columns("ContractId"),
                                            dtCOPM.Columns("ContractId")))

        ' Composite relation on ClientCode and ClientType. Both columns must match, so the same
        ' client code under two client types counts as two clients everywhere in the module.
        dsCLRM.Relations.Add(New DataRelation("ClientLevelMargin_TradingRestriction_ClientCode",
                                            New DataColumn() {dtCLM.Columns("ClientCode"), dtCLM.Columns("ClientType")},
                                            New DataColumn() {dtTradingRestriction.Columns("ClientCode"), dtTradingRestriction.Columns("ClientType")}))

        dsCLRM.Relations.Add(New DataRelation("ClientLevelMargin_Orders_ClientCode",
                                            New DataColumn() {dtCLM.Columns("ClientCode"), dtCLM.Columns("ClientType")},
                                            New DataColumn() {dtOrders.Columns("ClientCd"), dtOrders.Columns("ClientType")}))

        dsCLRM.Relations.Add(New DataRelation("ClientLevelMargin_Orders_SL_ClientCode",
                                            New DataColumn() {dtCLM.Columns("ClientCode"), dtCLM.Columns("ClientType")},
                                            New DataColumn() {dtOrders_SL.Columns("ClientCd"), dtOrders_SL.Columns("ClientType")}))

        dsCLRM.Relations.Add(New DataRelation("ClientLevelMargin_ClientOpenPosMargin_ClientCode",
                                            New DataColumn() {dtCLM.Columns("ClientCode"), dtCLM.Columns("ClientType")},
                                            New DataColumn() {dtCOPM.Columns("ClientCode"), dtCOPM.Columns("ClientType")}))

        dsCLRM.Relations.Add(New DataRelation("ClientLevelMargin_TradeBook_ClientCode",
                                            New DataColumn() {dtCLM.Columns("ClientCode"), dtCLM.Columns("ClientType")},
                                            New DataColumn() {dtTradeBook.Columns("ClientCode"), dtTradeBook.Columns("ClientType")}))

    End Function

    ''' <summary>
    ''' Reduces a pending order by a filled or passed quantity. Orders is searched before Orders_SL,
    ''' and only the first table that holds the OrderId is changed. The pending margin is cut by at
    ''' most what the order still had, and the row goes when nothing remains. It returns True
    ''' whether or not the id is found.
    ''' </summary>
    Public Function DelPendOrdCLRM(ByVal OrdId As String, ByVal PassQty As Integer) As Boolean
        Dim i As Integer
        Dim dtOrders As DataTable = dsCLRM.Tables("Orders")
        Dim dtOrders_SL As DataTable = dsCLRM.Tables("Orders_SL")
        Dim RowIndex As Integer = -1
        For i = 0 To dtOrders.Rows.Count - 1
            If dtOrders.Rows(i).Item("OrderId") = OrdId Then
                RowIndex = i
                Exit For
            End If
        Next
        If RowIndex <> -1 Then
            ' UpdateOrderQty runs before the row changes, so the side totals it reads from Orders
            ' still include this order's old quantity. Example: pending 10, PassQty 4 passes -4
            ' and the row keeps 6; PassQty 15 passes -10 and the row is deleted.
            UpdateOrderQty(dtOrders.Rows(RowIndex).Item("ClientCd").ToString, _
                           dtOrders.Rows(RowIndex).Item("ClientType").ToString, _
                           CInt(dtOrders.Rows(RowIndex).Item("ContractId").ToString), Math.Min(PassQty, CInt(dtOrders.Rows(RowIndex).Item("PendOrdQty").ToString)) * -1)

            If CInt(dtOrders.Rows(RowIndex).Item("PendOrdQty").ToString) - PassQty > 0 Then
                dtOrders.Rows(RowIndex).Item("PendOrdQty") = CInt(dtOrders.Rows(RowIndex).Item("PendOrdQty").ToString) - PassQty
            Else
                dtOrders.Rows(RowIndex).Delete()
            End If
            ' AcceptChanges removes the deleted row from Rows. A row left in the Deleted state
            ' would make the next linear scan fail when it reads the row's Item values.
            dtOrders.AcceptChanges()
        Else
            ' This branch runs only when the id was not in Orders, so RowIndex is still -1 at this
            ' point.
            For i = 0 To dtOrders_SL.Rows.Count - 1
                If dtOrders_SL.Rows(i).Item("OrderId") = OrdId Then
                    RowIndex = i
                    Exit For
                End If
            Next
            If RowIndex <> -1 Then
                UpdateOrder_SLQty(dtOrders_SL.Rows(RowIndex).Item("ClientCd").ToString, _
                               dtOrders_SL.Rows(RowIndex).Item("ClientType").ToString, _
                               CInt(dtOrders_SL.Rows(RowIndex).Item("ContractId").ToString), Math.Min(PassQty, CInt(dtOrders_SL.Rows(RowIndex).Item("PendOrdQty").ToString)) * -1)

                If CInt(dtOrders_SL.Rows(RowIndex).Item("PendOrdQty").ToString) - PassQty > 0 Then
                    dtOrders_SL.Rows(RowIndex).Item("PendOrdQty") = CInt(dtOrders_SL.Rows(RowIndex).Item("PendOrdQty").ToString) - PassQty
                Else
                    dtOrders_SL.Rows(RowIndex).Delete()
                End If
                dtOrders_SL.AcceptChanges()
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Decodes a trade message laid out at fixed byte offsets. If the client is known, it appends
    ''' the trade to TradeBook, sets the contract's LTP, adds the trade to the position, recomputes
    ''' the client's product group with CalcMargin and re-sums the client. Unknown clients are
    ''' skipped silently, and the result is True either way.
    ''' </summary>
    Public Function TradeExecuted(ByVal ByteArr() As Byte) As Boolean

        Dim dtTradeBook As DataTable = dsCLRM.Tables("TradeBook")
        Dim nRowTradeBook As DataRow
        ' The contract id read as 4 bytes at offset 24 selects an Init.SeriesArr entry. That
        ' entry's PriceDenom and Multiplier, not the Contracts row, scale Price and TradeValue
        ' below.
        Dim idx As Integer = FindSeriesArrIndex(GetNumber(ByteArr, 24, 4))
        Dim flgNoVal As Boolean
        Dim NoVal As String

        ' The byte at offset 78 is the client type. When it is "O" the client code is the literal
        ' "OWN"; otherwise it is the zero-terminated text in the 12 bytes from offset 56.
        flgNoVal = (Chr(ByteArr(78)) = "O")
        NoVal = "OWN"

        If IsValidClientCode(CStr(IIf(flgNoVal, NoVal, GetZTString(System.Text.Encoding.UTF8.GetString(ByteArr, 56, 12)))), Chr(ByteArr(78))) Then
            nRowTradeBook = dtTradeBook.NewRow
            nRowTradeBook("ContractId") = GetNumber(ByteArr, 24, 4)
            nRowTradeBook("TradeId") = System.Text.Encoding.UTF8.GetString(ByteArr, 79, 25).ToString.Trim
            nRowTradeBook("Quantity") = GetNumber(ByteArr, 32, 4)
            ' The raw price is a 32-bit integer at offset 36 divided by PriceDenom: raw 123450
            ' with PriceDenom 100 gives 1234.5. With quantity 5 and multiplier 10, TradeValue is 5
            ' * 1234.5 * 10 = 61725.00.
            nRowTradeBook("Price") = BitConverter.ToInt32(ByteArr, 36) / Init.SeriesArr(idx).PriceDenom
            nRowTradeBook("TradeValue") = Math.Round(CDbl(nRowTradeBook("Quantity").ToString) * CDbl(nRowTradeBook("Price").ToString) * Init.SeriesArr(idx).Multiplier, 2)
            nRowTradeBook("ReasonId") = 0
            nRowTradeBook("OrderId") = System.Text.Encoding.UTF8.GetString(ByteArr, 104, 25).ToString.Trim
            ' Both timestamps come from the same 8 bytes at offset 68, so OrderTimeStamp always
            ' equals TimeStamp for trades added here.
            nRowTradeBook("TimeStamp") = GetTimeStr(System.Text.Encoding.UTF8.GetString(ByteArr, 68, 8), False)
            nRowTradeBook("OrderTimeStamp") = GetTimeStr(System.Text.Encoding.UTF8.GetString(ByteArr, 68, 8), False)

            nRowTradeBook("ClientCode") = IIf(Chr(ByteArr(78)) = "O", "OWN", GetZTString(System.Text.Encoding.UTF8.GetString(ByteArr, 56, 12)))
            nRowTradeBook("ClientType") = Chr(ByteArr(78))
            nRowTradeBook("BuySellFlag") = Chr(ByteArr(76))
            nRowTradeBook("OrderType") = Chr(ByteArr(77))
            nRowTradeBook("Status") = "A"
            ' Adding the row checks the foreign keys: an unknown ContractId raises here, before
            ' LTP, the position or the margins change.
            dtTradeBook.Rows.Add(nRowTradeBook)

            ' The trade row is attached by now, so its Contracts parent can be resolved; the price
            ' just stored becomes the contract's LTP.
            Dim nRowContracts As DataRow = nRowTradeBook.GetParentRow("Contracts_TradeBook_ContractId")
            nRowContracts("LTP") = CDec(nRowTradeBook("Price").ToString)
            nRowContracts.AcceptChanges()

            Dim nRowClientOpenPosMargin() As DataRow = dsCLRM.Tables("ClientOpenPosMargin").Select("ClientCode='" & nRowTradeBook("ClientCode").ToString _
             & "' AND " & "ClientType ='" & nRowTradeBook("ClientType").ToString _
             & "' AND " & "ContractId=" & nRowTradeBook("ContractId").ToString)

            ' With no position row for this client and contract, the trade stays in TradeBook but
            ' no position is created, and CalcMargin later finds no row for the contract to
            ' update.
            If nRowClientOpenPosMargin.Length = 1 Then
                If nRowTradeBook("BuySellFlag").ToString = "B" Then
                    nRowClientOpenPosMargin(0)("TotBuyQty") = CInt(nRowClientOpenPosMargin(0)("TotBuyQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowClientOpenPosMargin(0)("TotBuyVal") = CDec(nRowClientOpenPosMargin(0)("TotBuyVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                    nRowClientOpenPosMargin(0)("TodayBuyQty") = CInt(nRowClientOpenPosMargin(0)("TodayBuyQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowClientOpenPosMargin(0)("TodayBuyVal") = CDec(nRowClientOpenPosMargin(0)("TodayBuyVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                ElseIf nRowTradeBook("BuySellFlag").ToString = "S" Then
                    nRowClientOpenPosMargin(0)("TotSellQty") = CInt(nRowClientOpenPosMargin(0)("TotSellQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowClientOpenPosMargin(0)("TotSellVal") = CDec(nRowClientOpenPosMargin(0)("TotSellVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                    nRowClientOpenPosMargin(0)("TodaySellQty") = CInt(nRowClientOpenPosMargin(0)("TodaySellQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowClientOpenPosMargin(0)("TodaySellVal") = CDec(nRowClientOpenPosMargin(0)("TodaySellVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                End If
                ' Net figures are rebuilt from the totals rather than adjusted: after buys of 10
                ' and sells of 4, NetQty is 6.
                nRowClientOpenPosMargin(0)("NetQty") = CInt(nRowClientOpenPosMargin(0)("TotBuyQty").ToString) - CInt(nRowClientOpenPosMargin(0)("TotSellQty").ToString)
                nRowClientOpenPosMargin(0)("NetVal") = CDec(nRowClientOpenPosMargin(0)("TotBuyVal").ToString) - CDec(nRowClientOpenPosMargin(0)("TotSellVal").ToString)
                nRowClientOpenPosMargin(0).AcceptChanges()
            End If

            ' The signed quantity (+ for a buy, - for a sell) goes to CalcMargin as TradeQty,
            ' where it is compared with the new NetQty to decide whether the trade closed
            ' quantity. ProductId -1 makes CalcMargin look up the product.
            CalcMargin(nRowTradeBook("ClientCode").ToString, _
                   nRowTradeBook("ClientType").ToString, _
                   CInt(nRowTradeBook("ContractId").ToString), _
                   -1, nRowTradeBook("BuySellFlag").ToString, _
                   CInt(CInt(nRowTradeBook("Quantity").ToString) * IIf(nRowTradeBook("BuySellFlag").ToString = "B", 1, -1)))
            ' This must come after CalcMargin, because it sums the position rows CalcMargin has
            ' just rewritten for the whole product group.
            UpdateClientLevelMargin(nRowTradeBook("ClientCode").ToString, nRowTradeBook("ClientType").ToString)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cancels a regular order. The full remaining quantity is taken out of the position's pending
    ''' margin before the row is deleted. It returns True only if the id was found, and it does not
    ''' look in Orders_SL.
    ''' </summary>
    Public Function RemoveOrder(ByVal OrderId As String) As Boolean
        Dim flgResult As Boolean = False
        Dim i As Integer
        Dim dtOrders As DataTable = dsCLRM.Tables("Orders")
        Dim RowIndex As Integer = -1
        For i = 0 To dtOrders.Rows.Count - 1
            If dtOrders.Rows(i).Item("OrderId") = OrderId Then
                RowIndex = i
                Exit For
            End If
        Next

        If Not RowIndex = -1 Then
            UpdateOrderQty(dtOrders.Rows(RowIndex).Item("ClientCd").ToString,
                           dtOrders.Rows(RowIndex).Item("ClientType").ToString,
                           CInt(dtOrders.Rows(RowIndex).Item("ContractId").ToString), CInt(dtOrders.Rows(RowIndex).Item("PendOrdQty").ToString) * -1)
            dtOrders.Rows(RowIndex).Delete()
            dtOrders.AcceptChanges()
            flgResult = True
        End If

        Return flgResult
    End Function

    ''' <summary>
    ''' Stop-loss counterpart of RemoveOrder. It searches only Orders_SL and releases the pending
    ''' stop-loss margin through UpdateOrder_SLQty.
    ''' </summary>
    Public Function RemoveOrder_SL(ByVal OrderId As String) As Boolean
        Dim flgResult As Boolean = False
        Dim i As Integer
        Dim dtOrders_SL As DataTable = dsCLRM.Tables("Orders_SL")
        Dim RowIndex As Integer = -1
        For i = 0 To dtOrders_SL.Rows.Count - 1
            If dtOrders_SL.Rows(i).Item("OrderId") = OrderId Then
                RowIndex = i
                Exit For
            End If
        Next

        If Not RowIndex = -1 Then
            UpdateOrder_SLQty(dtOrders_SL.Rows(RowIndex).Item("ClientCd").ToString,
                           dtOrders_SL.Rows(RowIndex).Item("ClientType").ToString,
                           CInt(dtOrders_SL.Rows(RowIndex).Item("ContractId").ToString), CInt(dtOrders_SL.Rows(RowIndex).Item("PendOrdQty").ToString) * -1)
            dtOrders_SL.Rows(RowIndex).Delete()
            dtOrders_SL.AcceptChanges()
            flgResult = True
        End If

        Return flgResult
    End Function

    ''' <summary>
    ''' Drops every pending order at once by zeroing the pending quantity and margin fields on
    ''' positions and clients and clearing both order tables. TotalMargin is left as it is, because
    ''' pending margin is kept in separate columns from position margin.
    ''' </summary>
    Public Function RemoveAllOrders() As Boolean
        Dim flgResult As Boolean = True
        Dim dtClientLevelMargin As DataTable = dsCLRM.Tables("ClientLevelMargin")
        Dim nRowClientLevelMargin As DataRow
        Dim dtCOPM As DataTable = dsCLRM.Tables("ClientOpenPosMargin")
        Dim nRowCOPM As DataRow
        For Each nRowCOPM In dtCOPM.Rows
            nRowCOPM("PendOrdQty") = 0
            nRowCOPM("PendOrdMargin") = 0
            nRowCOPM("PendOrd_SLQty") = 0
            nRowCOPM("PendOrd_SLMargin") = 0
        Next
        dtCOPM.AcceptChanges()

        For Each nRowClientLevelMargin In dtClientLevelMargin.Rows
            nRowClientLevelMargin("PendOrdMargin") = 0
            nRowClientLevelMargin("PendOrd_SLMargin") = 0
        Next
        dtClientLevelMargin.AcceptChanges()

        ' Clear removes the rows outright instead of marking them Deleted. The AcceptChanges calls
        ' after it leave both tables with no pending change state.
        dsCLRM.Tables("Orders").Clear()
        dsCLRM.Tables("Orders_SL").Clear()

        dsCLRM.Tables("Orders").AcceptChanges()
        dsCLRM.Tables("Orders_SL").AcceptChanges()
        Return flgResult

    End Function

    ''' <summary>
    ''' Cancels every regular and stop-loss order in one contract, releasing each order's pending
    ''' margin before deleting it. The loops run over the arrays Select returned, so Delete inside
    ''' the loop does not change what is iterated.
    ''' </summary>
    Public Function RemoveOrdersbyContractId(ByVal ContractId As Integer) As Boolean
        Dim flgResult As Boolean = True

        Dim nRowOrders() As DataRow = dsCLRM.Tables("Orders").Select("ContractId = " & ContractId.ToString)
        Dim nRowOrders_SL() As DataRow = dsCLRM.Tables("Orders_SL").Select("ContractId = " & ContractId.ToString)
        Dim nRowOrder As DataRow
        Dim nRowOrder_SL As DataRow

        For Each nRowOrder In nRowOrders
            ' Select skips rows already marked Deleted, so each UpdateOrderQty call sees side
            ' totals without the orders deleted on earlier passes of this loop.
            UpdateOrderQty(nRowOrder("ClientCd").ToString, nRowOrder("ClientType").ToString,
                           CInt(nRowOrder("ContractId").ToString), CInt(nRowOrder("PendOrdQty").ToString) * -1)
            nRowOrder.Delete()
        Next

        For Each nRowOrder_SL In nRowOrders_SL
            UpdateOrder_SLQty(nRowOrder_SL("ClientCd").ToString, nRowOrder_SL("ClientType").ToString,
                              CInt(nRowOrder_SL("ContractId").ToString), CInt(nRowOrder_SL("PendOrdQty").ToString) * -1)
            nRowOrder_SL.Delete()
        Next

        dsCLRM.Tables("Orders").AcceptChanges()
        dsCLRM.Tables("Orders_SL").AcceptChanges()
        Return flgResult
    End Function

    ''' <summary>
    ''' Matches on ClientCd only, so the client's orders under every ClientType are removed. Each
    ''' call to UpdateOrderQty still uses the row's own ClientType.
    ''' </summary>
    Public Function RemoveOrdersbyClientCode(ByVal ClientCode As String) As Boolean
        Dim flgResult As Boolean = True

        Dim nRowOrders() As DataRow = dsCLRM.Tables("Orders").Select("ClientCd = '" & ClientCode & "'")
        Dim nRowOrders_SL() As DataRow = dsCLRM.Tables("Orders_SL").Select("ClientCd = '" & ClientCode & "'")
        Dim nRowOrder As DataRow
        Dim nRowOrder_SL As DataRow

        For Each nRowOrder In nRowOrders
            UpdateOrderQty(nRowOrder("ClientCd").ToString, nRowOrder("ClientType").ToString,
                           CInt(nRowOrder("ContractId").ToString), CInt(nRowOrder("PendOrdQty").ToString) * -1)
            nRowOrder.Delete()
        Next

        For Each nRowOrder_SL In nRowOrders_SL
            UpdateOrder_SLQty(nRowOrder_SL("ClientCd").ToString, nRowOrder_SL("ClientType").ToString,
                              CInt(nRowOrder_SL("ContractId").ToString), CInt(nRowOrder_SL("PendOrdQty").ToString) * -1)
            nRowOrder_SL.Delete()
        Next

        dsCLRM.Tables("Orders").AcceptChanges()
        dsCLRM.Tables("Orders_SL").AcceptChanges()
        Return flgResult
    End Function

    ''' <summary>
    ''' Moves a triggered stop-loss order into Orders with the converted quantity and OrdType "S",
    ''' and then removes it from Orders_SL. If COrdQty is zero or less, no regular order is created
    ''' but the stop-loss is still removed.
    ''' </summary>
    Public Function StopLossConvertedToLimit(ByVal OrderId As String, ByVal COrdQty As Integer) As Boolean

        Dim flgResult As Boolean = True
        Dim nRowOrder_SL() As DataRow = dsCLRM.Tables("Orders_SL").Select("OrderId = '" & OrderId & "'")
        Dim dtOrders As DataTable = dsCLRM.Tables("Orders")
        Dim nRowOrders As DataRow

        If nRowOrder_SL.Length > 0 Then
            If COrdQty > 0 Then
                nRowOrders = dtOrders.NewRow
                nRowOrders("ContractId") = nRowOrder_SL(0)("ContractId")
                nRowOrders("OrgOrdQty") = COrdQty
                nRowOrders("PendOrdQty") = COrdQty
                nRowOrders("OrdPrice") = nRowOrder_SL(0)("OrdPrice")
                nRowOrders("TimeStamp_Exp") = nRowOrder_SL(0)("TimeStamp_Exp")
                nRowOrders("BSFlag") = nRowOrder_SL(0)("BSFlag")
                nRowOrders("OrdType") = "S"
                ' The regular order keeps the stop-loss OrderId, so later fills and cancellations
                ' by that id find it in Orders.
                nRowOrders("OrderId") = nRowOrder_SL(0)("OrderId")
                nRowOrders("OrdRetention") = nRowOrder_SL(0)("OrdRetention")
                nRowOrders("OrdRetentionDays") = nRowOrder_SL(0)("NoofDays")
                nRowOrders("ClientCd") = nRowOrder_SL(0)("ClientCd")
                nRowOrders("ClientType") = nRowOrder_SL(0)("ClientType")
                nRowOrders("RRFlag") = nRowOrder_SL(0)("RRFlag")
                nRowOrders("TimeStamp") = nRowOrder_SL(0)("TimeStamp_Ent")
                dtOrders.Rows.Add(nRowOrders)
            End If

            ' The new Orders row is added first, so UpdateOrderQty's side totals already include
            ' it. The stop-loss is released while its row still exists, so UpdateOrder_SLQty's
            ' side totals still count it.
            UpdateOrderQty(nRowOrder_SL(0)("ClientCd"), nRowOrder_SL(0)("ClientType"), CInt(nRowOrder_SL(0)("ContractId")), COrdQty)
            UpdateOrder_SLQty(nRowOrder_SL(0)("ClientCd"), nRowOrder_SL(0)("ClientType"), CInt(nRowOrder_SL(0)("ContractId")), CInt(nRowOrder_SL(0)("PendOrdQty").ToString) * -1)
            nRowOrder_SL(0).Delete()
            dsCLRM.Tables("Orders_SL").AcceptChanges()
        End If

        Return flgResult
    End Function

    ''' <summary>
    ''' True only when exactly one ClientLevelMargin row matches the code and type. Because of the
    ''' table's key, this means the client row exists.
    ''' </summary>
    Public Function IsValidClientCode(ByVal ClientCode As String, ByVal ClientType As String) As Boolean
        Dim flgIsValidClientCode As Boolean = False

        Dim nRowClientLevelMargin() As DataRow = dsCLRM.Tables("ClientLevelMargin").Select("ClientCode = '" & ClientCode & "' AND ClientType='" & ClientType & "'")
        If nRowClientLevelMargin.Length = 1 Then
            flgIsValidClientCode = True
        End If
        Return flgIsValidClientCode
    End Function

    ''' <summary>
    ''' Returns an empty string when the order may be placed, or the message from the first check
    ''' that fails. Checks run in this order: contract blocked, single-order quantity, single-order
    ''' value, open-position limit, then margin. A non-positive OrdQty returns "" without any check.
    ''' </summary>
    Public Function CheckTradingRestriction(ByVal ClientCode As String, ByVal ClientType As String,
                                            ByVal ContractId As Integer, ByVal B_S As String,
                                            ByVal OrdQty As Integer, ByVal OrdPrice As Decimal) As String
        Dim ErrorMsg As String = ""

        Dim nRowTradingRestriction() As DataRow = dsCLRM.Tables("TradingRestriction").Select("ClientCode='" & ClientCode & "' AND " &
                                                                                             "ClientType ='" & ClientType & "' AND " &
                                                                                             "ContractId=" & ContractId.ToString)

        Dim nRowClientOpenPosMargin() As DataRow = dsCLRM.Tables("ClientOpenPosMargin").Select("ClientCode='" & ClientCode & "' AND " &
                                                                                             "ClientType ='" & ClientType & "' AND " &
                                                                                             "ContractId=" & ContractId.ToString)

        Dim nRowContracts As DataRow
        Dim nRowClientLevelMargin As DataRow
        Dim nRowContractIM As DataRow

        Dim MaxAllowedQty As Integer = 0

        Dim CurntOpenPos As Integer
        Dim MaxAllowedOpenPos As Integer
        Dim OrdVal As Decimal

        ' These arrays are replaced by the three-element results of the pending-quantity
        ' functions: index 0 is the total, 1 the buys and 2 the sells.
        Dim PendingOrderQty() As Integer = New Integer(2) {}
        Dim PendingOrder_SLQty() As Integer = New Integer(2) {}

        If OrdQty > 0 Then
            If nRowTradingRestriction.Length = 1 Then

                nRowContracts = nRowTradingRestriction(0).GetParentRow("Contracts_TradingRestriction_ContractId")

                Dim nSOQ As Integer = CInt(nRowTradingRestriction(0)("SOQ").ToString)
                Dim nSOV As Integer = CInt(nRowTradingRestriction(0)("SOV").ToString)
                MaxAllowedOpenPos = CInt(nRowTradingRestriction(0)("MaxOpenPos").ToString)

                ' All three limits at zero means the client may not order in this contract. Any
                ' nonzero limit lets the individual checks below decide.
                If nSOQ + nSOV + MaxAllowedOpenPos = 0 Then
                    ErrorMsg = "Order not allowed in " & nRowContracts("ContractCode").ToString & " contract."
                End If

                If ErrorMsg.Length = 0 Then
                    ' SOQ 0 turns the quantity check off. Otherwise an order larger than SOQ is
                    ' rejected, and an order equal to SOQ passes.
                    If CInt(nRowTradingRestriction(0)("SOQ").ToString) <> 0 Then
                        If OrdQty > CInt(nRowTradingRestriction(0)("SOQ").ToString) Then
                            ErrorMsg = "Maximum " & nRowTradingRestriction(0)("SOQ").ToString & " Single Order Quantity is allowed."
                        End If
                    End If
                End If

                If ErrorMsg.Length = 0 Then
                    If CDec(nRowTradingRestriction(0)("SOV").ToString) <> 0 Then
                        ' Example: qty 10 at 250.5 with multiplier 2 gives 5010.00, which fails
                        ' against an SOV of 5000. The order price is used here, unlike the margin
                        ' check below, which uses AppliedPrice.
                        OrdVal = Math.Round(OrdQty * OrdPrice * CDec(nRowContracts("Multiplier").ToString), 2)
                        If OrdVal > CDec(nRowTradingRestriction(0)("SOV").ToString) Then
                            ErrorMsg = "Maximum " & nRowTradingRestriction(0)("SOV").ToString & " Single Order value is allowed."
                        End If
                    End If
                End If

                If ErrorMsg.Length = 0 Then
                    MaxAllowedOpenPos = CInt(nRowTradingRestriction(0)("MaxOpenPos").ToString)
                    ' This check takes the open position from the ClientOpenPosMargin row, and 0 when
                    ' the client has none for the contract. Pending orders on the same side count against
                    ' the limit. With MaxOpenPos 100 and NetQty +30, buys of up to 70 and sells of
                    ' up to 130 are allowed in total; the sells could take the position from +30
                    ' to -100.
                    If MaxAllowedOpenPos > 0 Then
                        PendingOrderQty = GetPendingOrderQty(ClientCode, ClientType, ContractId)
                        PendingOrder_SLQty = GetPendingOrderSLQty(ClientCode, ClientType, ContractId)
                        If nRowClientOpenPosMargin.Length > 0 Then CurntOpenPos = CInt(nRowClientOpenPosMargin(0)("NetQty").ToString)
                        If B_S = "B" Then
                            MaxAllowedQty = MaxAllowedOpenPos - CurntOpenPos
                            If PendingOrderQty(1) + PendingOrder_SLQty(1) + OrdQty > MaxAllowedQty Then
                                ErrorMsg = "Maximum " & MaxAllowedOpenPos.ToString & " Open Position is allowed ."
                            End If
                        ElseIf B_S = "S" Then
                            MaxAllowedQty = MaxAllowedOpenPos + CurntOpenPos
                            If PendingOrderQty(2) + PendingOrder_SLQty(2) + OrdQty > MaxAllowedQty Then
                                ErrorMsg = "Maximum " & MaxAllowedOpenPos.ToString & " Open Position is allowed ."
                            End If
                        End If
                    End If
                End If
            End If

            ' The margin check runs even when the client has no restriction row, but only when a
            ' position row exists. Without a position row, the order passes unchecked.
            If ErrorMsg.Length = 0 Then
                If nRowClientOpenPosMargin.Length > 0 Then
                    nRowClientLevelMargin = nRowClientOpenPosMargin(0).GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
                    nRowContractIM = nRowClientOpenPosMargin(0).GetParentRow("ContractIM_ClientOpenPosMargin_ContractId")
                    nRowContracts = nRowClientOpenPosMargin(0).GetParentRow("Contracts_ClientOpenPosMargin_ContractId")

                    Dim nAvailableMargin As Decimal
                    Dim nOrdValue As Decimal
                    Dim nRequiredMargin As Decimal
                    Dim nCryMTMAmt As Decimal

                    nCryMTMAmt = 0
                    ' A positive sum of CryMTMAmt and NotionalAmt reduces the available margin. A
                    ' negative sum is clamped to 0, so it never raises the available amount above
                    ' what the limit allows.
                    nCryMTMAmt = CDec(nRowClientLevelMargin("CryMTMAmt").ToString) + CDec(nRowClientLevelMargin("NotionalAmt").ToString)
                    If nCryMTMAmt < 0 Then
                        nCryMTMAmt = 0
                    End If

                    ' Example: TradingLimit 100000, TotalMargin 40000, pending 10000, stop-loss
                    ' pending 5000 and a clamped MTM of 0 leave 45000 available.
                    nAvailableMargin = CDec(nRowClientLevelMargin("TradingLimit").ToString) - CDec(nRowClientLevelMargin("TotalMargin").ToString) - CDec(nRowClientLevelMargin("PendOrdMargin").ToString) - CDec(nRowClientLevelMargin("PendOrd_SLMargin").ToString) - nCryMTMAmt
                    ' Example: qty 10, multiplier 100 and AppliedPrice 50 give 50000. With IM 10%,
                    ' ELM 3%, AM 0, OM 0 and ad-hoc 2%, the margin is 5000 + 1500 + 1000 = 7500.
                    ' Each part is rounded to 2 places before being added.
                    nOrdValue = CDec(OrdQty) * CDec(nRowContracts("Multiplier").ToString) * CDec(nRowContractIM("AppliedPrice").ToString)

                    nRequiredMargin = Math.Round(CDec(nOrdValue * CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString)) / 100, 2)
                    nRequiredMargin = nRequiredMargin + Math.Round(CDec(nOrdValue * CDec(nRowContractIM("IMPerc").ToString)) / 100, 2)
                    nRequiredMargin = nRequiredMargin + Math.Round(CDec(nOrdValue * CDec(nRowContractIM("ELMPerc").ToString)) / 100, 2)
                    nRequiredMargin = nRequiredMargin + Math.Round(CDec(nOrdValue * CDec(nRowContractIM("AMPerc").ToString)) / 100, 2)

                    ' SM is charged only when the order's side equals the contract's SMSide.
                    If nRowContractIM("SMSide").ToString = B_S Then
                        nRequiredMargin = nRequiredMargin + Math.Round(CDec(nOrdValue * CDec(nRowContractIM("SMPerc").ToString)) / 100, 2)
                    End If

                    nRequiredMargin = nRequiredMargin + Math.Round(CDec(nOrdValue * CDec(nRowContractIM("OMPerc").ToString)) / 100, 2)

                    ' The test is strictly greater than, so an order needing exactly the available
                    ' margin is accepted.
                    If nRequiredMargin > nAvailableMargin Then
                        ErrorMsg = "Insufficient margin."
                    End If
                End If
            End If
        End If

        Return ErrorMsg
    End Function

    ''' <summary>
    ''' Stores a new last price and reprices NotionalAmt for every position in the contract. The
    ''' change in each position's value is added to its client's NotionalAmt instead of re-summing
    ''' the client. It returns True even when the contract is not found.
    ''' </summary>
    Public Function UpdateLTP(ByVal ContractId As Integer, ByVal LTP As Decimal) As Boolean
        Dim flgResult As Boolean = True
        Dim nRowContracts() As DataRow = dsCLRM.Tables("Contracts").Select("ContractId = " & ContractId.ToString)
        Dim nRowClientOpenPosMargin() As DataRow

        Dim OldNotionalVal As Decimal = 0
        Dim NewNotionalVal As Decimal = 0
        Dim DeltaNotionalVal As Decimal = 0

        Dim nRowClientOpenPosMargin_1 As DataRow
        Dim nRowClientLevelMargin As DataRow
        Dim NetQty As Integer

        Dim BuyVal As Decimal
        Dim SellVal As Decimal

        If nRowContracts.Length = 1 Then
            nRowContracts(0)("LTP") = LTP
            nRowContracts(0).AcceptChanges()
            nRowClientOpenPosMargin = nRowContracts(0).GetChildRows("Contracts_ClientOpenPosMargin_ContractId")

            For Each nRowClientOpenPosMargin_1 In nRowClientOpenPosMargin
                NetQty = CInt(nRowClientOpenPosMargin_1("NetQty").ToString)
                If NetQty <> 0 Then
                    ' BuyVal is NetVal less CryMTMAmt, and SellVal is NetQty valued at the new
                    ' LTP. Example long: NetQty 10, NetVal 10000, CryMTMAmt 0, multiplier 1, LTP
                    ' 1100 gives 10000 - 11000 = -1000. For a short the subtraction is reversed.
                    BuyVal = CDec(nRowClientOpenPosMargin_1("NetVal").ToString) - CDec(nRowClientOpenPosMargin_1("CryMTMAmt").ToString)
                    SellVal = Math.Round(CDec(NetQty * CDec(nRowContracts(0)("Multiplier").ToString) * CDec(nRowContracts(0)("LTP").ToString)), 2)
                    If NetQty > 0 Then
                        NewNotionalVal = BuyVal - SellVal
                    ElseIf NetQty < 0 Then
                        NewNotionalVal = SellVal - BuyVal
                    End If
                    OldNotionalVal = CDec(nRowClientOpenPosMargin_1("NotionalAmt").ToString)

                    nRowClientOpenPosMargin_1("NotionalAmt") = NewNotionalVal
                    ' Only the change is applied to the client, so the client's NotionalAmt stays
                    ' equal to the sum of its positions only if it was equal before.
                    ' UpdateClientLevelMargin restores that by re-summing.
                    DeltaNotionalVal = NewNotionalVal - OldNotionalVal

                    nRowClientLevelMargin = nRowClientOpenPosMargin_1.GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
                    nRowClientLevelMargin("NotionalAmt") = CDec(nRowClientLevelMargin("NotionalAmt").ToString) + DeltaNotionalVal
                    nRowClientOpenPosMargin_1.AcceptChanges()
                    nRowClientLevelMargin.AcceptChanges()
                Else
                    ' A flat position's notional returns to 0, and its old value is taken off the
                    ' client total.
                    NewNotionalVal = 0
                    OldNotionalVal = CDec(nRowClientOpenPosMargin_1("NotionalAmt").ToString)

                    nRowClientOpenPosMargin_1("NotionalAmt") = NewNotionalVal
                    DeltaNotionalVal = NewNotionalVal - OldNotionalVal

                    nRowClientLevelMargin = nRowClientOpenPosMargin_1.GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
                    nRowClientLevelMargin("NotionalAmt") = CDec(nRowClientLevelMargin("NotionalAmt").ToString) + DeltaNotionalVal
                    nRowClientOpenPosMargin_1.AcceptChanges()
                    nRowClientLevelMargin.AcceptChanges()
                End If
            Next
        End If

        Return flgResult
    End Function

    ''' <summary>
    ''' Rebuilds every position and client figure from the carried positions and the trade book.
    ''' Step one strips today's trades, resets CryMTMAmt and reprices pending orders. Step two
    ''' replays each trade as TradeExecuted does. Step three margins untouched open positions. Step
    ''' four recomputes notional and re-sums each client. Each step relies on the one before it.
    ''' </summary>
    Public Function ReCalculateMargin() As Boolean

        Dim flgResult As Boolean = True
        Dim dtIdxCOPM As DataTable = dsCLRM.Tables("IdxCOPM")

        Dim dtClientLevelMargin As DataTable = dsCLRM.Tables("ClientLevelMargin")
        Dim nRowClientLevelMargin As DataRow

        Dim dtCOPM As DataTable = dsCLRM.Tables("ClientOpenPosMargin")
        Dim nRowCOPM As DataRow
        Dim nRowCOPM_1() As DataRow
        Dim dtTradeBook As DataTable = dsCLRM.Tables("TradeBook")

        Dim nRowTradeBook As DataRow
        Dim nRowContractIM As DataRow
        Dim nRowContracts As DataRow

        Dim CurntLongVal As Decimal
        Dim CurntShortVal As Decimal
        Dim NewNotionalAmt As Decimal

        Dim sngNetQty As Integer
        Dim PendinOrderQty() As Integer = New Integer(2) {}
        Dim PendinOrder_SLQty() As Integer = New Integer(2) {}

        For Each nRowCOPM In dtCOPM.Rows
            ' Example: TotBuyQty 50 with TodayBuyQty 20 leaves 30 carried, and the replay below
            ' adds the 20 back.
            nRowCOPM("TotBuyQty") = CInt(nRowCOPM("TotBuyQty").ToString) - CInt(nRowCOPM("TodayBuyQty").ToString)
            nRowCOPM("TotBuyVal") = CDec(nRowCOPM("TotBuyVal").ToString) - CDec(nRowCOPM("TodayBuyVal").ToString)
            nRowCOPM("TodayBuyQty") = 0
            nRowCOPM("TodayBuyVal") = 0

            nRowCOPM("TotSellQty") = CInt(nRowCOPM("TotSellQty").ToString) - CInt(nRowCOPM("TodaySellQty").ToString)
            nRowCOPM("TotSellVal") = CDec(nRowCOPM("TotSellVal").ToString) - CDec(nRowCOPM("TodaySellVal").ToString)
            nRowCOPM("TodaySellQty") = 0
            nRowCOPM("TodaySellVal") = 0

            nRowCOPM("NetQty") = CInt(nRowCOPM("TotBuyQty").ToString) - CInt(nRowCOPM("TotSellQty").ToString)
            nRowCOPM("NetVal") = CDec(nRowCOPM("TotBuyVal").ToString) - CDec(nRowCOPM("TotSellVal").ToString)
            ' CryMTMAmt restarts at 0 so the trade replay can rebuild it, one trade at a time and
            ' in trade-book row order.
            nRowCOPM("CryMTMAmt") = 0

            ' Pending quantities are taken from the order tables, replacing whatever the
            ' incremental updates had left in the row.
            PendinOrderQty = GetPendingOrderQty(nRowCOPM("ClientCode").ToString, nRowCOPM("ClientType").ToString, CInt(nRowCOPM("ContractId").ToString))
            nRowCOPM("PendOrdQty") = PendinOrderQty(0)
            nRowCOPM("PendOrdMargin") = 0

            PendinOrder_SLQty = GetPendingOrderSLQty(nRowCOPM("ClientCode").ToString, nRowCOPM("ClientType").ToString, CInt(nRowCOPM("ContractId").ToString))
            nRowCOPM("PendOrd_SLQty") = PendinOrder_SLQty(0)
            nRowCOPM("PendOrd_SLMargin") = 0

            If CInt(nRowCOPM("PendOrdQty").ToString) > 0 Or CInt(nRowCOPM("PendOrd_SLQty").ToString) > 0 Then

                nRowContractIM = nRowCOPM.GetParentRow("ContractIM_ClientOpenPosMargin_ContractId")
                nRowContracts = nRowContractIM.GetParentRow("Contracts_ContractIM_ContractId")

                nRowClientLevelMargin = nRowCOPM.GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
                Dim nOrdVal As Decimal
                Dim nReqMargin As Decimal
                nReqMargin = 0

                If CInt(nRowCOPM("PendOrdQty").ToString) > 0 Then
                    nOrdVal = CDec(nRowCOPM("PendOrdQty").ToString) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)

                    nReqMargin = Math.Round(nOrdVal * (CDec(nRowContractIM("IMPerc").ToString) / 100), 2)
                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("ELMPerc").ToString) / 100), 2)
                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("AMPerc").ToString) / 100), 2)

                    ' SM on pending orders is priced on the buy or sell pending total that matches
                    ' SMSide, not on the combined quantity used for the other parts.
                    If nRowContractIM("SMSide") = "B" And PendinOrderQty(1) > 0 Then
                        nReqMargin = nReqMargin + Math.Round(CDec(PendinOrderQty(1) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100), 2)
                    ElseIf nRowContractIM("SMSide") = "S" And PendinOrderQty(2) > 0 Then
                        nReqMargin = nReqMargin + Math.Round(CDec(PendinOrderQty(2) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100), 2)
                    End If

                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("OMPerc").ToString) / 100), 2)
                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString) / 100), 2)
                    nRowCOPM("PendOrdMargin") = nReqMargin
                End If

                If CInt(nRowCOPM("PendOrd_SLQty").ToString) > 0 Then
                    nOrdVal = CDec(nRowCOPM("PendOrd_SLQty").ToString) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)

                    nReqMargin = Math.Round(nOrdVal * (CDec(nRowContractIM("IMPerc").ToString) / 100), 2)
                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("ELMPerc").ToString) / 100), 2)
                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("AMPerc").ToString) / 100), 2)

                    If nRowContractIM("SMSide") = "B" And PendinOrder_SLQty(1) > 0 Then
                        nReqMargin = nReqMargin + Math.Round(CDec(PendinOrder_SLQty(1) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100), 2)
                    ElseIf nRowContractIM("SMSide") = "S" And PendinOrder_SLQty(2) > 0 Then
                        nReqMargin = nReqMargin + Math.Round(CDec(PendinOrder_SLQty(2) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100), 2)
                    End If

                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("OMPerc").ToString) / 100), 2)
                    nReqMargin = nReqMargin + Math.Round(nOrdVal * (CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString) / 100), 2)
                    nRowCOPM("PendOrd_SLMargin") = nReqMargin
                End If
            End If
        Next
        dtCOPM.AcceptChanges()

        ' Replaying each trade adds its quantity and value back to both the Tot* and Today*
        ' columns. After the loop, each position's Today* equals the sum of its TradeBook rows.
        For Each nRowTradeBook In dtTradeBook.Rows
            nRowCOPM_1 = dsCLRM.Tables("ClientOpenPosMargin").Select("ClientCode='" & nRowTradeBook("ClientCode").ToString _
             & "' AND " & "ClientType ='" & nRowTradeBook("ClientType").ToString _
             & "' AND " & "ContractId=" & nRowTradeBook("ContractId").ToString)

            If nRowCOPM_1.Length = 1 Then
                If nRowTradeBook("BuySellFlag").ToString = "B" Then
                    nRowCOPM_1(0)("TotBuyQty") = CInt(nRowCOPM_1(0)("TotBuyQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowCOPM_1(0)("TotBuyVal") = CDec(nRowCOPM_1(0)("TotBuyVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                    nRowCOPM_1(0)("TodayBuyQty") = CInt(nRowCOPM_1(0)("TodayBuyQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowCOPM_1(0)("TodayBuyVal") = CDec(nRowCOPM_1(0)("TodayBuyVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                ElseIf nRowTradeBook("BuySellFlag").ToString = "S" Then
                    nRowCOPM_1(0)("TotSellQty") = CInt(nRowCOPM_1(0)("TotSellQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowCOPM_1(0)("TotSellVal") = CDec(nRowCOPM_1(0)("TotSellVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                    nRowCOPM_1(0)("TodaySellQty") = CInt(nRowCOPM_1(0)("TodaySellQty").ToString) + CInt(nRowTradeBook("Quantity").ToString)
                    nRowCOPM_1(0)("TodaySellVal") = CDec(nRowCOPM_1(0)("TodaySellVal").ToString) + CDec(nRowTradeBook("TradeValue").ToString)
                End If
                nRowCOPM_1(0)("NetQty") = CInt(nRowCOPM_1(0)("TotBuyQty").ToString) - CInt(nRowCOPM_1(0)("TotSellQty").ToString)
                nRowCOPM_1(0)("NetVal") = CDec(nRowCOPM_1(0)("TotBuyVal").ToString) - CDec(nRowCOPM_1(0)("TotSellVal").ToString)
                nRowCOPM_1(0).AcceptChanges()
            End If

            ' CalcMargin runs after every replayed trade, so CryMTMAmt develops in the same order
            ' as when the trades first arrived.
            CalcMargin(nRowTradeBook("ClientCode").ToString, _
                       nRowTradeBook("ClientType").ToString, _
                       CInt(nRowTradeBook("ContractId").ToString), _
                       -1, nRowTradeBook("BuySellFlag").ToString, _
                       CInt(CInt(nRowTradeBook("Quantity").ToString) * IIf(nRowTradeBook("BuySellFlag").ToString = "B", 1, -1)))
        Next

        ' Calculate margin for open positions that have no margin yet
        For Each nRowCOPM In dtCOPM.Rows
            ' With side "Z", CalcMargin keeps the stored CryMTMAmt and NotionalAmt and rebuilds
            ' only the margin components for the whole product group of this position.
            If CInt(nRowCOPM("NetQty").ToString) <> 0 And CDec(nRowCOPM("TotalMargin").ToString) = 0 Then
                CalcMargin(nRowCOPM("ClientCode").ToString, _
                           nRowCOPM("ClientType").ToString, _
                           CInt(nRowCOPM("ContractId").ToString), _
                           -1, "Z", CInt(nRowCOPM("NetQty").ToString))
            End If
        Next

        ' For each client, the notional is recomputed at the current LTP for every nonzero
        ' position; flat positions keep their stored NotionalAmt. The client row is then
        ' re-summed.
        For Each nRowClientLevelMargin In dtClientLevelMargin.Rows
            nRowCOPM_1 = nRowClientLevelMargin.GetChildRows("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
            For Each nRowCOPM In nRowCOPM_1
                If CInt(nRowCOPM("NetQty").ToString) <> 0 Then
                    nRowContracts = nRowCOPM.GetParentRow("Contracts_ClientOpenPosMargin_ContractId")
                    sngNetQty = CInt(nRowCOPM("NetQty").ToString)

                    CurntLongVal = CDec(nRowCOPM("NetVal").ToString) - CDec(nRowCOPM("CryMTMAmt").ToString)
                    CurntShortVal = Math.Round(sngNetQty * CDec(nRowContracts("Multiplier").ToString) * CDec(nRowContracts("LTP").ToString), 2)
                    NewNotionalAmt = 0
                    If sngNetQty > 0 Then
                        NewNotionalAmt = CurntLongVal - CurntShortVal

                    ElseIf sngNetQty < 0 Then
                        NewNotionalAmt = CurntShortVal - CurntLongVal
                    End If
                    nRowCOPM("NotionalAmt") = NewNotionalAmt
                    nRowCOPM.AcceptChanges()
                End If
            Next

            UpdateClientLevelMargin(nRowClientLevelMargin("ClientCode"), nRowClientLevelMargin("ClientType"))
        Next

        Return flgResult
    End Function

    ''' <summary>
    ''' Recomputes every position row of one client, client type and product, located through
    ''' IdxCOPM. The first pass resets the rows and, for a real trade side, updates CryMTMAmt and
    ''' NotionalAmt. The second pass matches longs against shorts across contracts into spread
    ''' quantity. The third prices naked, spread and pending margin. Client totals are not touched.
    ''' </summary>
    Public Function CalcMargin(ByVal ClientCode As String, ByVal ClientType As String,
                           ByVal ContractId As Integer, Optional ByVal ProductId As Integer = -1,
                           Optional ByVal B_S As String = "Z",
                           Optional ByVal TradeQty As Integer = 0) As Boolean

        Dim flgResult As Boolean = True
        Dim nRowContracts() As DataRow
        Dim FilterKey As String = ""
        Dim rowIdx_s As Integer
        Dim rowIdx_e As Integer = -1
        Dim i As Integer
        Dim j As Integer

        Dim nDataTableClientOpenPosMargin As DataTable = dsCLRM.Tables("ClientOpenPosMargin")
        Dim currtLongPrice As Decimal = 0
        Dim currtShortPrice As Decimal = 0
        Dim NewCryMTMAmt As Decimal = 0
        Dim currtLongQty As Integer
        Dim currtShortQty As Integer
        Dim tmpSpreadQty As Integer

        Dim nRowContractIM As DataRow
        Dim nRowContracts_1 As DataRow
        Dim nRowClientLevelMargin As DataRow
        Dim Multiplier As Decimal
        Dim AppliedPrice As Decimal
        Dim NakedQty As Integer
        Dim SpreadQty As Integer
        Dim NetQty As Integer
        Dim NewNotionalAmt As Decimal
        Dim nOrdVal As Decimal
        Dim ReqMargin As Decimal
        Dim CurntLongVal As Decimal
        Dim CurntShortVal As Decimal

        Dim PendinOrderQty As Integer() = New Integer(2) {}
        Dim PendinOrder_SLQty As Integer() = New Integer(2) {}

        ' Without a ProductId the product is taken from the contract. When ContractId is 0 as
        ' well, the method changes nothing.
        If ProductId = -1 And Not ContractId = 0 Then
            nRowContracts = dsCLRM.Tables("Contracts").Select("ContractId = " & ContractId.ToString)
            If nRowContracts.Length = 1 Then
                ProductId = CInt(nRowContracts(0)("ProdId").ToString)
            End If
        End If

        ' An empty code or type, or a product that could not be found, skips all work; only
        ' AcceptChanges runs.
        If Not ClientCode = "" And Not ClientType = "" And Not ProductId = -1 Then
            FilterKey = ClientCode & "_" & ClientType & "_" & ProductId.ToString

            nRowContracts = dsCLRM.Tables("IdxCOPM").Select("idxKey = '" & FilterKey.ToString & "'")
            ' When no index row exists, rowIdx_s stays 0 and rowIdx_e stays -1, so all three
            ' passes run zero times.
            If nRowContracts.Length > 0 Then
                rowIdx_s = CInt(nRowContracts("0")("StartPos").ToString)
                rowIdx_e = CInt(nRowContracts("0")("EndPos").ToString)
            End If

            ' i is a position in ClientOpenPosMargin.Rows, not a key, so the range reads whatever
            ' rows currently sit at those indexes.
            For i = rowIdx_s To rowIdx_e
                NewCryMTMAmt = CDec(nDataTableClientOpenPosMargin.Rows(i)("CryMTMAmt").ToString)
                currtLongQty = CInt(nDataTableClientOpenPosMargin.Rows(i)("TotBuyQty").ToString)
                currtShortQty = CInt(nDataTableClientOpenPosMargin.Rows(i)("TotSellQty").ToString)
                nRowContracts_1 = nDataTableClientOpenPosMargin.Rows(i).GetParentRow("Contracts_ClientOpenPosMargin_ContractId")
                tmpSpreadQty = 0
                NewNotionalAmt = CDec(nDataTableClientOpenPosMargin.Rows(i)("NotionalAmt").ToString)
                'Update CryMTMAmt and NotionalAmt with LTP
                If Not B_S = "Z" Then
                    ' Runs only for the traded contract when the signed buy quantity exceeds the
                    ' new NetQty, meaning some short was closed. Example: a buy of 5 taking NetQty
                    ' from -8 to -3 runs (5 > -3), while a buy of 5 from 0 to 5 does not. Because
                    ' the trade is already in TotBuyQty, this condition also makes TotSellQty
                    ' above zero, so neither average-price division is by zero.
                    If B_S = "B" And ContractId = CInt(nDataTableClientOpenPosMargin.Rows(i)("ContractId").ToString) And TradeQty > CInt(nDataTableClientOpenPosMargin.Rows(i)("NetQty").ToString) Then
                        currtLongPrice = CDec(nDataTableClientOpenPosMargin.Rows(i)("TotBuyVal").ToString) / CDec(currtLongQty)
                        currtShortPrice = CDec(nDataTableClientOpenPosMargin.Rows(i)("TotSellVal").ToString) / CDec(currtShortQty)
                        If currtLongQty > currtShortQty Then
                            ' The closed quantity is valued at the average price of the larger
                            ' side. Example: bought 10 for 10000 (average 1000) and sold 4 for
                            ' 4400 gives 4 * 1000 - 4400 = -400.
                            NewCryMTMAmt = ((currtShortQty * currtLongPrice) - CDec(nDataTableClientOpenPosMargin.Rows(i)("TotSellVal").ToString))

                        ElseIf currtLongQty < currtShortQty Then
                            ' Example: bought 4 for 4400 and sold 10 for 10000 (average 1000)
                            ' gives 4400 - 4 * 1000 = 400.
                            NewCryMTMAmt = (CDec(nDataTableClientOpenPosMargin.Rows(i)("TotBuyVal").ToString) - (currtLongQty * currtShortPrice))

                        ElseIf currtLongQty = currtShortQty Then
                            ' With equal quantities everything is closed, and the amount is simply
                            ' TotBuyVal less TotSellVal.
                            NewCryMTMAmt = CDec(nDataTableClientOpenPosMargin.Rows(i)("TotBuyVal").ToString) - CDec(nDataTableClientOpenPosMargin.Rows(i)("TotSellVal").ToString)
                        End If
                    End If

                    ' Sell mirror of the buy case. TradeQty is negative here, so a sell of 5
                    ' taking NetQty from 8 to 3 runs (-5 < 3), while one opening or adding to a
                    ' short does not.
                    If B_S = "S" And ContractId = CInt(nDataTableClientOpenPosMargin.Rows(i)("ContractId").ToString) And TradeQty < CInt(nDataTableClientOpenPosMargin.Rows(i)("NetQty").ToString) Then
                        currtLongPrice = CDec(nDataTableClientOpenPosMargin.Rows(i)("TotBuyVal").ToString) / CDec(currtLongQty)
                        currtShortPrice = CDec(nDataTableClientOpenPosMargin.Rows(i)("TotSellVal").ToString) / CDec(currtShortQty)
                        If currtLongQty > currtShortQty Then
                            NewCryMTMAmt = ((currtShortQty * currtLongPrice) - CDec(nDataTableClientOpenPosMargin.Rows(i)("TotSellVal").ToString))

                        ElseIf currtLongQty < currtShortQty Then
                            NewCryMTMAmt = (CDec(nDataTableClientOpenPosMargin.Rows(i)("TotBuyVal").ToString) - (currtLongQty * currtShortPrice))

                        ElseIf currtLongQty = currtShortQty Then
                            NewCryMTMAmt = CDec(nDataTableClientOpenPosMargin.Rows(i)("TotBuyVal").ToString) - CDec(nDataTableClientOpenPosMargin.Rows(i)("TotSellVal").ToString)
                        End If
                    End If

                    ' Every row of the group gets its notional recomputed, each at its own
                    ' contract's LTP. For the non-traded contracts NewCryMTMAmt is simply the
                    ' stored value read at the top of the loop.
                    NetQty = CInt(nDataTableClientOpenPosMargin.Rows(i)("NetQty").ToString)
                    CurntLongVal = CDec(nDataTableClientOpenPosMargin.Rows(i)("NetVal").ToString) - NewCryMTMAmt
                    CurntShortVal = Math.Round(NetQty * CDec(nRowContracts_1("Multiplier").ToString) * CDec(nRowContracts_1("LTP").ToString), 2)
                    NewNotionalAmt = 0
                    If NetQty > 0 Then
                        NewNotionalAmt = CurntLongVal - CurntShortVal

                    ElseIf NetQty < 0 Then
                        NewNotionalAmt = CurntShortVal - CurntLongVal
                    End If

                End If

                ' TmpQty starts as the signed NetQty and is consumed by the spread matching.
                ' Whatever is left becomes NakedQty in the third pass.
                nDataTableClientOpenPosMargin.Rows(i)("TmpQty") = nDataTableClientOpenPosMargin.Rows(i)("NetQty")
                nDataTableClientOpenPosMargin.Rows(i)("NakedQty") = 0
                nDataTableClientOpenPosMargin.Rows(i)("SpreadQty") = 0

                nDataTableClientOpenPosMargin.Rows(i)("IMAmt") = 0
                nDataTableClientOpenPosMargin.Rows(i)("ELMAmt") = 0
                nDataTableClientOpenPosMargin.Rows(i)("AMAmt") = 0
                nDataTableClientOpenPosMargin.Rows(i)("SMAmt") = 0
                nDataTableClientOpenPosMargin.Rows(i)("OMAmt") = 0

                If Not B_S = "Z" Then
                    nDataTableClientOpenPosMargin.Rows(i)("CryMTMAmt") = NewCryMTMAmt
                End If
                nDataTableClientOpenPosMargin.Rows(i)("NotionalAmt") = NewNotionalAmt

                nDataTableClientOpenPosMargin.Rows(i)("AdHocMarginAmt") = 0
                ' TotalMargin is reset to DM plus CM only, so a row whose NetQty is 0 keeps just
                ' those two amounts after the third pass.
                nDataTableClientOpenPosMargin.Rows(i)("TotalMargin") = CDec(nDataTableClientOpenPosMargin.Rows(i)("DMAmt").ToString) + CDec(nDataTableClientOpenPosMargin.Rows(i)("CMAmt").ToString)

                ' Pending figures are zeroed here and recomputed in the third pass for every row
                ' of the group.
                nDataTableClientOpenPosMargin.Rows(i)("PendOrdQty") = 0
                nDataTableClientOpenPosMargin.Rows(i)("PendOrdMargin") = 0
                nDataTableClientOpenPosMargin.Rows(i)("PendOrd_SLQty") = 0
                nDataTableClientOpenPosMargin.Rows(i)("PendOrd_SLMargin") = 0
            Next

            ' Each row is paired with every later row of opposite sign, in row order, and the
            ' smaller remaining quantity is moved into SpreadQty on both. Example: A +10, B -4, C
            ' -8 gives A/B 4 and then A/C 6, so SpreadQty is A 10, B 4, C 6, and TmpQty ends at A
            ' 0, B 0, C -2.
            For i = rowIdx_s To rowIdx_e - 1
                If Not CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty").ToString) = 0 Then
                    For j = i + 1 To rowIdx_e
                        If Not CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty").ToString) = 0 Then
                            If CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty").ToString) > 0 And CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty").ToString) < 0 Then
                                tmpSpreadQty = Math.Min(CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty").ToString), Math.Abs(CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty").ToString)))
                                nDataTableClientOpenPosMargin.Rows(i)("SpreadQty") = CInt(nDataTableClientOpenPosMargin.Rows(i)("SpreadQty")) + tmpSpreadQty
                                nDataTableClientOpenPosMargin.Rows(j)("SpreadQty") = CInt(nDataTableClientOpenPosMargin.Rows(j)("SpreadQty")) + tmpSpreadQty

                                nDataTableClientOpenPosMargin.Rows(i)("TmpQty") = CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty")) - tmpSpreadQty
                                nDataTableClientOpenPosMargin.Rows(j)("TmpQty") = CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty")) + tmpSpreadQty

                            ElseIf CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty").ToString) < 0 And CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty").ToString) > 0 Then
                                tmpSpreadQty = Math.Min(Math.Abs(CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty").ToString)), CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty").ToString))
                                nDataTableClientOpenPosMargin.Rows(i)("SpreadQty") = CInt(nDataTableClientOpenPosMargin.Rows(i)("SpreadQty")) + tmpSpreadQty
                                nDataTableClientOpenPosMargin.Rows(j)("SpreadQty") = CInt(nDataTableClientOpenPosMargin.Rows(j)("SpreadQty")) + tmpSpreadQty

                                nDataTableClientOpenPosMargin.Rows(i)("TmpQty") = CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty")) + tmpSpreadQty
                                nDataTableClientOpenPosMargin.Rows(j)("TmpQty") = CInt(nDataTableClientOpenPosMargin.Rows(j)("TmpQty")) - tmpSpreadQty
                            End If
                        End If
                    Next
                End If
            Next

            For i = rowIdx_s To rowIdx_e
                ' The foreign-key constraints guarantee that a position row has a ContractIM
                ' parent, and through it a Contracts row, so both lookups return rows.
                nRowContractIM = nDataTableClientOpenPosMargin.Rows(i).GetParentRow("ContractIM_ClientOpenPosMargin_ContractId")
                nRowContracts_1 = nRowContractIM.GetParentRow("Contracts_ContractIM_ContractId")
                nRowClientLevelMargin = nDataTableClientOpenPosMargin.Rows(i).GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")

                If Not CInt(nDataTableClientOpenPosMargin.Rows(i)("NetQty").ToString) = 0 Then
                    ' The unmatched remainder becomes NakedQty; in the example above C ends with
                    ' NakedQty 2.
                    nDataTableClientOpenPosMargin.Rows(i)("NakedQty") = Math.Abs(CInt(nDataTableClientOpenPosMargin.Rows(i)("TmpQty").ToString))
                    nDataTableClientOpenPosMargin.Rows(i)("TmpQty") = 0

                    Multiplier = CDec(nRowContracts_1("Multiplier").ToString)
                    AppliedPrice = CDec(nRowContractIM("AppliedPrice").ToString)
                    NakedQty = CInt(nDataTableClientOpenPosMargin.Rows(i)("NakedQty").ToString)
                    SpreadQty = CInt(nDataTableClientOpenPosMargin.Rows(i)("SpreadQty").ToString)
                    NetQty = CInt(nDataTableClientOpenPosMargin.Rows(i)("NetQty").ToString)

                    ' IM and ELM split into a naked part at the normal rate and a spread part at
                    ' the spread rate. Example: IMPerc 10, IMPerc_Spread 5, naked 2, spread 6,
                    ' multiplier 1 and AppliedPrice 100 give 10 * 200 / 100 + 5 * 600 / 100 = 20 +
                    ' 30 = 50.
                    nDataTableClientOpenPosMargin.Rows(i)("IMAmt") = Math.Round(CDec(CDec(nRowContractIM("IMPerc").ToString) * CDec(CDec(NakedQty * Multiplier) * AppliedPrice) / 100) + CDec(CDec(nRowContractIM("IMPerc_Spread").ToString) * CDec(CDec(SpreadQty * Multiplier) * AppliedPrice)) / 100, 2)
                    nDataTableClientOpenPosMargin.Rows(i)("ELMAmt") = Math.Round(CDec(CDec(nRowContractIM("ELMPerc").ToString) * CDec(CDec(NakedQty * Multiplier) * AppliedPrice)) / 100 + CDec(CDec(nRowContractIM("ELMPerc_Spread").ToString) * CDec(CDec(SpreadQty * Multiplier) * AppliedPrice)) / 100, 2)
                    ' AM, SM, OM and the trade ad-hoc margin are charged on the full absolute
                    ' NetQty, not on the naked part.
                    nDataTableClientOpenPosMargin.Rows(i)("AMAmt") = Math.Round(CDec(CDec(nRowContractIM("AMPerc").ToString) * CDec(CDec(Math.Abs(NetQty) * Multiplier) * AppliedPrice)) / 100, 2)
                    ' SM applies only when the direction of the net position matches SMSide.
                    If (nRowContractIM("SMSide") = "B") And NetQty > 0 Then
                        nDataTableClientOpenPosMargin.Rows(i)("SMAmt") = Math.Round(CDec(CDec(nRowContractIM("SMPerc").ToString) * CDec(CDec(Math.Abs(NetQty) * Multiplier) * AppliedPrice)) / 100, 2)
                    ElseIf (nRowContractIM("SMSide") = "S") And NetQty < 0 Then
                        nDataTableClientOpenPosMargin.Rows(i)("SMAmt") = Math.Round(CDec(CDec(nRowContractIM("SMPerc").ToString) * CDec(CDec(Math.Abs(NetQty) * Multiplier) * AppliedPrice)) / 100, 2)
                    End If
                    nDataTableClientOpenPosMargin.Rows(i)("OMAmt") = Math.Round(CDec(CDec(nRowContractIM("OMPerc").ToString) * CDec(CDec(Math.Abs(NetQty) * Multiplier) * AppliedPrice)) / 100, 2)
                    nDataTableClientOpenPosMargin.Rows(i)("AdHocMarginAmt") = Math.Round(CDec(CDec(nRowClientLevelMargin("AdHocMarginPerc_Trd").ToString) * CDec(CDec(Math.Abs(NetQty) * Multiplier) * AppliedPrice)) / 100, 2)
                    ' TotalMargin is the sum of the eight components, including DMAmt and CMAmt
                    ' carried over from the row.
                    nDataTableClientOpenPosMargin.Rows(i)("TotalMargin") = CDec(nDataTableClientOpenPosMargin.Rows(i)("IMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("ELMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("AMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("SMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("DMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("CMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("OMAmt")) + CDec(nDataTableClientOpenPosMargin.Rows(i)("AdHocMarginAmt"))
                End If

                ' Pending orders are repriced for each row of the group, including flat ones, so a
                ' contract with only pending orders still gets PendOrdMargin.
                PendinOrderQty = GetPendingOrderQty(nDataTableClientOpenPosMargin.Rows(i)("ClientCode").ToString, nDataTableClientOpenPosMargin.Rows(i)("ClientType").ToString, CInt(nDataTableClientOpenPosMargin.Rows(i)("ContractId").ToString))
                nDataTableClientOpenPosMargin.Rows(i)("PendOrdQty") = PendinOrderQty(0)
                If CDec(nDataTableClientOpenPosMargin.Rows(i)("PendOrdQty").ToString) > 0 Then
                    nOrdVal = CDec(nDataTableClientOpenPosMargin.Rows(i)("PendOrdQty").ToString) * _
                            CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts_1("Multiplier").ToString)

                    ReqMargin = Math.Round(nOrdVal * (CDec(nRowContractIM("IMPerc").ToString) / 100.0), 2)
                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("ELMPerc").ToString) / 100.0), 2)
                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("AMPerc").ToString) / 100.0), 2)

                    If nRowContractIM("SMSide") = "B" And PendinOrderQty(1) > 0 Then
                        ReqMargin = ReqMargin + Math.Round(CDec(PendinOrderQty(1) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts_1("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
                    ElseIf nRowContractIM("SMSide") = "S" And PendinOrderQty(2) > 0 Then
                        ReqMargin = ReqMargin + Math.Round(CDec(PendinOrderQty(2) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts_1("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
                    End If

                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("OMPerc").ToString) / 100.0), 2)
                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString) / 100.0), 2)

                    nDataTableClientOpenPosMargin.Rows(i)("PendOrdMargin") = ReqMargin
                End If


                PendinOrder_SLQty = GetPendingOrderSLQty(nDataTableClientOpenPosMargin.Rows(i)("ClientCode").ToString,
                                                         nDataTableClientOpenPosMargin.Rows(i)("ClientType").ToString,
                                                         CInt(nDataTableClientOpenPosMargin.Rows(i)("ContractId").ToString))

                nDataTableClientOpenPosMargin.Rows(i)("PendOrd_SLQty") = PendinOrder_SLQty(0)
                If CDec(nDataTableClientOpenPosMargin.Rows(i)("PendOrd_SLQty").ToString) > 0 Then
                    nOrdVal = CDec(nDataTableClientOpenPosMargin.Rows(i)("PendOrd_SLQty").ToString) * _
                            CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts_1("Multiplier").ToString)

                    ReqMargin = Math.Round(nOrdVal * (CDec(nRowContractIM("IMPerc").ToString) / 100.0), 2)
                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("ELMPerc").ToString) / 100.0), 2)
                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("AMPerc").ToString) / 100.0), 2)

                    If nRowContractIM("SMSide") = "B" And PendinOrder_SLQty(1) > 0 Then
                        ReqMargin = ReqMargin + Math.Round(CDec(PendinOrder_SLQty(1) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts_1("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
                    ElseIf nRowContractIM("SMSide") = "S" And PendinOrder_SLQty(2) > 0 Then
                        ReqMargin = ReqMargin + Math.Round(CDec(PendinOrder_SLQty(2) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts_1("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
                    End If

                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("OMPerc").ToString) / 100.0), 2)
                    ReqMargin = ReqMargin + Math.Round(nOrdVal * (CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString) / 100.0), 2)

                    nDataTableClientOpenPosMargin.Rows(i)("PendOrd_SLMargin") = ReqMargin
                End If
            Next
        End If

        ' One AcceptChanges on the whole table commits every row touched by the three passes.
        nDataTableClientOpenPosMargin.AcceptChanges()
        Return flgResult

    End Function

    ''' <summary>
    ''' Recomputes the client's totals by summing all of its position rows across every contract and
    ''' product, replacing any drift left by the delta updates. The accumulators start at the
    ''' Decimal default of 0. If no client row matches, only AcceptChanges runs.
    ''' </summary>
    Public Function UpdateClientLevelMargin(ByVal ClientCode As String, ByVal ClientType As String) As Boolean
        Dim flgResult As Boolean = True
        Dim nRowClientLevelMargin() As DataRow = dsCLRM.Tables("ClientLevelMargin").Select("ClientCode = '" & ClientCode & "' AND ClientType ='" & ClientType & "'")
        Dim nRowClientOpenPosMargin() As DataRow
        Dim IMAmt As Decimal
        Dim ELMAmt As Decimal
        Dim AMAmt As Decimal
        Dim SMAmt As Decimal
        Dim DMAmt As Decimal
        Dim CMAmt As Decimal
        Dim OMAmt As Decimal
        Dim CryMTMAmt As Decimal
        Dim NotionalAmt As Decimal
        Dim AdHocMarginAmt As Decimal
        Dim TotalMargin As Decimal

        Dim PendOrdMargin As Decimal
        Dim PendOrd_SLMargin As Decimal

        If nRowClientLevelMargin.Length = 1 Then
            nRowClientOpenPosMargin = nRowClientLevelMargin(0).GetChildRows("ClientLevelMargin_ClientOpenPosMargin_ClientCode")

            For Each nRowClientOpenPosMargin_1 As DataRow In nRowClientOpenPosMargin
                IMAmt = IMAmt + CDec(nRowClientOpenPosMargin_1("IMAmt").ToString)
                ELMAmt = ELMAmt + CDec(nRowClientOpenPosMargin_1("ELMAmt").ToString)
                AMAmt = AMAmt + CDec(nRowClientOpenPosMargin_1("AMAmt").ToString)
                SMAmt = SMAmt + CDec(nRowClientOpenPosMargin_1("SMAmt").ToString)
                DMAmt = DMAmt + CDec(nRowClientOpenPosMargin_1("DMAmt").ToString)
                CMAmt = CMAmt + CDec(nRowClientOpenPosMargin_1("CMAmt").ToString)
                OMAmt = OMAmt + CDec(nRowClientOpenPosMargin_1("OMAmt").ToString)
                CryMTMAmt = CryMTMAmt + CDec(nRowClientOpenPosMargin_1("CryMTMAmt").ToString)
                NotionalAmt = NotionalAmt + CDec(nRowClientOpenPosMargin_1("NotionalAmt").ToString)
                AdHocMarginAmt = AdHocMarginAmt + CDec(nRowClientOpenPosMargin_1("AdHocMarginAmt").ToString)
                TotalMargin = TotalMargin + CDec(nRowClientOpenPosMargin_1("TotalMargin").ToString)

                PendOrdMargin = PendOrdMargin + CDec(nRowClientOpenPosMargin_1("PendOrdMargin").ToString)
                PendOrd_SLMargin = PendOrd_SLMargin + CDec(nRowClientOpenPosMargin_1("PendOrd_SLMargin").ToString)
            Next
            nRowClientLevelMargin(0)("IMAmt") = IMAmt
            nRowClientLevelMargin(0)("ELMAmt") = ELMAmt
            nRowClientLevelMargin(0)("AMAmt") = AMAmt
            nRowClientLevelMargin(0)("SMAmt") = SMAmt
            nRowClientLevelMargin(0)("DMAmt") = DMAmt
            nRowClientLevelMargin(0)("CMAmt") = CMAmt
            nRowClientLevelMargin(0)("OMAmt") = OMAmt
            nRowClientLevelMargin(0)("CryMTMAmt") = CryMTMAmt
            nRowClientLevelMargin(0)("NotionalAmt") = NotionalAmt
            nRowClientLevelMargin(0)("AdHocMarginAmt") = AdHocMarginAmt
            nRowClientLevelMargin(0)("TotalMargin") = TotalMargin

            nRowClientLevelMargin(0)("PendOrdMargin") = PendOrdMargin
            nRowClientLevelMargin(0)("PendOrd_SLMargin") = PendOrd_SLMargin

        End If
        dsCLRM.Tables("ClientLevelMargin").AcceptChanges()
        Return flgResult
    End Function

    ''' <summary>
    ''' Returns {total, buys, sells} of PendOrdQty over the client's regular orders in one contract.
    ''' Example: buys of 5 and 3 and a sell of 4 give {12, 8, 4}. Rows whose BSFlag is neither "B"
    ''' nor "S" count only in the total. Select leaves out rows marked Deleted.
    ''' </summary>
    Public Function GetPendingOrderQty(ByVal ClientCode As String, ByVal ClientType As String, ByVal ContractId As Integer) As Integer()

        Dim PendinOrderQty As Integer() = New Integer(2) {}
        'First element for total any buy and sell
        ' Second buy
        ' Third sell 
        Dim nRowOrder() As DataRow = dsCLRM.Tables("Orders").Select("ClientCd = '" & ClientCode & "' AND " &
                                                                    "ClientType='" & ClientType & "' AND " &
                                                                    "ContractId=" & ContractId.ToString)
        PendinOrderQty(0) = 0
        PendinOrderQty(1) = 0
        PendinOrderQty(2) = 0
        If nRowOrder.Length > 0 Then
            For Each nRowOrder_1 As DataRow In nRowOrder
                PendinOrderQty(0) = PendinOrderQty(0) + CInt(nRowOrder_1("PendOrdQty").ToString)
                If nRowOrder_1("BSFlag").ToString = "B" Then
                    PendinOrderQty(1) = PendinOrderQty(1) + CInt(nRowOrder_1("PendOrdQty").ToString)
                ElseIf nRowOrder_1("BSFlag").ToString = "S" Then
                    PendinOrderQty(2) = PendinOrderQty(2) + CInt(nRowOrder_1("PendOrdQty").ToString)
                End If
            Next
        End If
        Return PendinOrderQty
    End Function

    ''' <summary>
    ''' Same totals as GetPendingOrderQty, read from Orders_SL instead of Orders.
    ''' </summary>
    Public Function GetPendingOrderSLQty(ByVal ClientCode As String, ByVal ClientType As String, ByVal ContractId As Integer) As Integer()

        Dim PendinOrderQty As Integer() = New Integer(2) {}
        'First element for total any buy and sell
        ' Second buy
        ' Third sell 
        Dim nRowOrder() As DataRow = dsCLRM.Tables("Orders_SL").Select("ClientCd = '" & ClientCode & "' AND " &
                                                                    "ClientType='" & ClientType & "' AND " &
                                                                    "ContractId=" & ContractId.ToString)
        PendinOrderQty(0) = 0
        PendinOrderQty(1) = 0
        PendinOrderQty(2) = 0
        If nRowOrder.Length > 0 Then
            For Each nRowOrder_1 As DataRow In nRowOrder
                PendinOrderQty(0) = PendinOrderQty(0) + CInt(nRowOrder_1("PendOrdQty").ToString)
                If nRowOrder_1("BSFlag").ToString = "B" Then
                    PendinOrderQty(1) = PendinOrderQty(1) + CInt(nRowOrder_1("PendOrdQty").ToString)
                ElseIf nRowOrder_1("BSFlag").ToString = "S" Then
                    PendinOrderQty(2) = PendinOrderQty(2) + CInt(nRowOrder_1("PendOrdQty").ToString)
                End If
            Next
        End If
        Return PendinOrderQty
    End Function

    ''' <summary>
    ''' Applies a signed change to one position's pending quantity, reprices the whole pending
    ''' margin for the new quantity, and adds the difference to the client's PendOrdMargin. With no
    ''' position row nothing changes, though the result is still True.
    ''' </summary>
    Public Function UpdateOrderQty(ByVal ClientCode As String, ByVal ClientType As String, ByVal ContractId As Integer, ByVal OrdQty As Integer) As Boolean
        Dim flgResult As Boolean = True

        Dim nRowClientOpenPosMargin() As DataRow = dsCLRM.Tables("ClientOpenPosMargin").Select("ClientCode = '" & ClientCode & "' AND " &
                                                                                                "ClientType='" & ClientType & "' AND " &
                                                                                                                    "ContractId=" & ContractId.ToString)

        Dim OldPendOrdMargin As Decimal
        Dim NewPendOrdMargin As Decimal
        Dim DeltaPendOrdMargin As Decimal
        Dim NewPendOrdQty As Integer
        Dim nRowContractIM As DataRow
        Dim nRowClientLevelMargin As DataRow
        Dim nRowContracts As DataRow

        Dim PendinOrderQty As Integer() = New Integer(2) {}

        If nRowClientOpenPosMargin.Length = 1 Then
            ' The SM part uses side totals read from Orders at call time. Callers therefore
            ' decide, by when they change the order row, whether the order being changed is
            ' included.
            PendinOrderQty = GetPendingOrderQty(nRowClientOpenPosMargin(0)("ClientCode").ToString, nRowClientOpenPosMargin(0)("ClientType").ToString, CInt(nRowClientOpenPosMargin(0)("ContractId").ToString))
            OldPendOrdMargin = CDec(nRowClientOpenPosMargin(0)("PendOrdMargin").ToString)
            NewPendOrdQty = CInt(nRowClientOpenPosMargin(0)("PendOrdQty").ToString) + OrdQty
            nRowContractIM = nRowClientOpenPosMargin(0).GetParentRow("ContractIM_ClientOpenPosMargin_ContractId")
            nRowClientLevelMargin = nRowClientOpenPosMargin(0).GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
            nRowContracts = nRowContractIM.GetParentRow("Contracts_ContractIM_ContractId")
            Dim nOrdVal As Decimal
            ' Example: PendOrdQty 10 with OrdQty -4 gives 6; with AppliedPrice 50 and multiplier
            ' 100 that is 30000, and at IM 10% the IM part is 3000.00.
            nOrdVal = CDec(NewPendOrdQty) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)

            NewPendOrdMargin = Math.Round(nOrdVal * (CDec(nRowContractIM("IMPerc").ToString) / 100.0), 2)

            NewPendOrdMargin = NewPendOrdMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("ELMPerc").ToString) / 100.0), 2)
            NewPendOrdMargin = NewPendOrdMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("AMPerc").ToString) / 100.0), 2)

            If nRowContractIM("SMSide") = "B" And PendinOrderQty(1) > 0 Then
                NewPendOrdMargin = NewPendOrdMargin + Math.Round(CDec(CDec(PendinOrderQty(1)) * _
                                    CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
            ElseIf nRowContractIM("SMSide") = "S" And PendinOrderQty(2) > 0 Then
                NewPendOrdMargin = NewPendOrdMargin + Math.Round(CDec(CDec(PendinOrderQty(2)) * _
                                    CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
            End If

            NewPendOrdMargin = NewPendOrdMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("OMPerc").ToString) / 100.0), 2)
            NewPendOrdMargin = NewPendOrdMargin + Math.Round(nOrdVal * (CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString) / 100.0), 2)

            nRowClientOpenPosMargin(0)("PendOrdQty") = NewPendOrdQty
            nRowClientOpenPosMargin(0)("PendOrdMargin") = NewPendOrdMargin

            ' Update Client level margin

            DeltaPendOrdMargin = NewPendOrdMargin - OldPendOrdMargin
            ' Example: old 7500 and new 4500 give a delta of -3000, which is taken off the
            ' client's PendOrdMargin without re-summing its other positions.
            nRowClientLevelMargin("PendOrdMargin") = CDec(nRowClientLevelMargin("PendOrdMargin").ToString) + DeltaPendOrdMargin
            nRowClientOpenPosMargin(0).AcceptChanges()
            nRowClientLevelMargin.AcceptChanges()

        End If

        Return flgResult

    End Function

    ''' <summary>
    ''' Stop-loss counterpart of UpdateOrderQty. It prices PendOrd_SLQty from Orders_SL side totals
    ''' and moves the client's PendOrd_SLMargin by the difference.
    ''' </summary>
    Public Function UpdateOrder_SLQty(ByVal ClientCode As String, ByVal ClientType As String, ByVal ContractId As Integer, ByVal OrdQty As Integer) As Boolean
        Dim flgResult As Boolean = True

        Dim nRowClientOpenPosMargin() As DataRow = dsCLRM.Tables("ClientOpenPosMargin").Select("ClientCode = '" & ClientCode & "' AND " &
                                                                                                "ClientType='" & ClientType & "' AND " &
                                                                                                                    "ContractId=" & ContractId.ToString)

        Dim OldPendOrd_SLMargin As Decimal
        Dim NewPendOrd_SLMargin As Decimal
        Dim DeltaPendOrd_SLMargin As Decimal
        Dim NewOrd_SLQty As Integer
        Dim nRowContractIM As DataRow
        Dim nRowClientLevelMargin As DataRow
        Dim nRowContracts As DataRow

        Dim PendinOrder_SLQty As Integer() = New Integer(2) {}

        If nRowClientOpenPosMargin.Length = 1 Then
            PendinOrder_SLQty = GetPendingOrderSLQty(nRowClientOpenPosMargin(0)("ClientCode").ToString, nRowClientOpenPosMargin(0)("ClientType").ToString, CInt(nRowClientOpenPosMargin(0)("ContractId").ToString))
            OldPendOrd_SLMargin = CDec(nRowClientOpenPosMargin(0)("PendOrd_SLMargin").ToString)
            NewOrd_SLQty = CInt(nRowClientOpenPosMargin(0)("PendOrd_SLQty").ToString) + OrdQty
            nRowContractIM = nRowClientOpenPosMargin(0).GetParentRow("ContractIM_ClientOpenPosMargin_ContractId")
            nRowClientLevelMargin = nRowClientOpenPosMargin(0).GetParentRow("ClientLevelMargin_ClientOpenPosMargin_ClientCode")
            nRowContracts = nRowContractIM.GetParentRow("Contracts_ContractIM_ContractId")

            Dim nOrdVal As Decimal
            nOrdVal = CDec(NewOrd_SLQty) * CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)

            NewPendOrd_SLMargin = Math.Round(nOrdVal * (CDec(nRowContractIM("IMPerc").ToString) / 100.0), 2)

            NewPendOrd_SLMargin = NewPendOrd_SLMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("ELMPerc").ToString) / 100.0), 2)
            NewPendOrd_SLMargin = NewPendOrd_SLMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("AMPerc").ToString) / 100.0), 2)

            If nRowContractIM("SMSide") = "B" And PendinOrder_SLQty(1) > 0 Then
                NewPendOrd_SLMargin = NewPendOrd_SLMargin + Math.Round(CDec(CDec(PendinOrder_SLQty(1)) * _
                                    CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
            ElseIf nRowContractIM("SMSide") = "S" And PendinOrder_SLQty(2) > 0 Then
                NewPendOrd_SLMargin = NewPendOrd_SLMargin + Math.Round(CDec(CDec(PendinOrder_SLQty(2)) * _
                                    CDec(nRowContractIM("AppliedPrice").ToString) * CDec(nRowContracts("Multiplier").ToString)) * (CDec(nRowContractIM("SMPerc").ToString) / 100.0), 2)
            End If
            NewPendOrd_SLMargin = NewPendOrd_SLMargin + Math.Round(nOrdVal * (CDec(nRowContractIM("OMPerc").ToString) / 100.0), 2)
            NewPendOrd_SLMargin = NewPendOrd_SLMargin + Math.Round(nOrdVal * (CDec(nRowClientLevelMargin("AdHocMarginPerc_Ord").ToString) / 100.0), 2)

            nRowClientOpenPosMargin(0)("PendOrd_SLQty") = NewOrd_SLQty
            nRowClientOpenPosMargin(0)("PendOrd_SLMargin") = NewPendOrd_SLMargin

            ' Update Client level margin

            DeltaPendOrd_SLMargin = NewPendOrd_SLMargin - OldPendOrd_SLMargin
            nRowClientLevelMargin("PendOrd_SLMargin") = CDec(nRowClientLevelMargin("PendOrd_SLMargin").ToString) + DeltaPendOrd_SLMargin
            nRowClientOpenPosMargin(0).AcceptChanges()
            nRowClientLevelMargin.AcceptChanges()
        End If

        Return flgResult
    End Function

End Module
