' Describes, as Integer enum constants, the byte layouts of fixed-width binary messages handled by
' the download form, so parsing code can slice a buffer by named offset and length instead of raw
' numbers. Most reply layouts have a record count at offset 230. That count is two bytes wide,
' except in the market picture replies, where it is four. The first detail record starts at 232,
' and each field offset is built by adding the previous field's width to the previous offset. Each
' detail enum also has a _Len member per field and a TotalLen equal to one record's byte length.
' For records packed back to back, field X of record k sits at X + k * TotalLen. The three enums
' with a TotSize member instead count offsets from zero within their own record or header.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmDownload
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Offsets are relative to the start of one record. For example, BClientCode starts at 12 + 16
    ''' = 28 and runs 12 bytes to SClientCode at 40. BClientType is given 2 bytes (60 to 62), while
    ''' SClientType is given only 1.
    ''' </summary>
    Enum SubERTFldReplyDet As Integer
        SeriesId = 0
        Qty = SeriesId + 4
        Price = Qty + 4
        TradeId = Price + 4
        BClientCode = TradeId + 16
        SClientCode = BClientCode + 12
        TimeStamp = SClientCode + 12
        BClientType = TimeStamp + 8
        SClientType = BClientType + 2
        BStatus = SClientType + 1
        SStatus = BStatus + 1
        ''' <summary>
        ''' SStatus is treated as 4 bytes wide, so the record length is 64 + 4 = 68.
        ''' </summary>
        TotSize = SStatus + 4
    End Enum

    ''' <summary>
    ''' Record-relative offsets. TransactionId is 16 bytes wide, which is why TimeStamp lands at 20
    ''' + 16 = 36.
    ''' </summary>
    Enum TradeFldReplyDet As Integer
        SeriresId = 0
        TradeId = SeriresId + 4
        Quantity = TradeId + 4
        Price = Quantity + 4
        ReasonId = Price + 4
        TransactionId = ReasonId + 4
        TimeStamp = TransactionId + 16
        OrderTimeStamp = TimeStamp + 8
        ClientCode = OrderTimeStamp + 8
        ClientType = ClientCode + 12
        ByeSellFlag = ClientType + 1
        TransactType = ByeSellFlag + 1
        Status = TransactType + 1
        ''' <summary>
        ''' Status is treated as 5 bytes wide, giving 67 + 5 = 72 bytes per record.
        ''' </summary>
        TotSize = Status + 5
    End Enum

    ''' <summary>
    ''' Header offsets from byte 0. RepText takes 40 bytes (12 to 52), MemberCode takes 7 bytes and
    ''' TraderCode 9, so TradeCount sits at 68 and the header totals 72 bytes.
    ''' </summary>
    Enum TradeFldReply As Integer
        MsgType = 0
        MsgTag = MsgType + 4
        RepCode = MsgTag + 4
        RepText = RepCode + 4
        MemberCode = RepText + 40
        TraderCode = MemberCode + 7
        TradeCount = TraderCode + 9
        TotSize = TradeCount + 4
        ''' <summary>
        ''' Unlike the members above, this value is a plain count and not part of the offset chain.
        ''' </summary>
        PacketRepCount = 6
    End Enum

    ''' <summary>
    ''' Only the 2-byte count lives at 230, so TotalLen here is just the width of the count, not of
    ''' a record.
    ''' </summary>
    Enum eApplicableMarginReply
        ApplicableMarginDetCount = 230
        ApplicableMarginDetCount_Len = 2

        'Start Structure
        TotalLen = ApplicableMarginDetCount_Len
    End Enum

    ''' <summary>
    ''' Offsets are absolute within the message: the first record begins right after the 2-byte
    ''' count, at 230 + 2 = 232.
    ''' </summary>
    Enum eApplicableMarginReplyDet
        ContractId = 232
        IMPerc = ContractId + 4
        IMPerc_Spread = IMPerc + 4
        ELMPerc = IMPerc_Spread + 4
        ELMPerc_Spread = ELMPerc + 4
        AMPerc = ELMPerc_Spread + 4
        SMPerc = AMPerc + 4
        ''' <summary>
        ''' SMSIde is a single byte, so every later field in this record sits at an odd offset, such
        ''' as OMPerc at 261 and AppliedPrice at 265.
        ''' </summary>
        SMSIde = SMPerc + 4
        OMPerc = SMSIde + 1
        AppliedPrice = OMPerc + 4
        FracPartLen = AppliedPrice + 4

        'Start Structure
        ContractId_Len = 4
        IMPerc_Len = 4
        IMPerc_Spread_Len = 4
        ELMPerc_Len = 4
        ELMPerc_Spread_Len = 4
        AMPerc_Len = 4
        SMPerc_Len = 4
        SMSIde_Len = 1
        OMPerc_Len = 4
        AppliedPrice_Len = 4
        FracPartLen_Len = 4
        ''' <summary>
        ''' Subtracting the start offset turns an absolute end position into a record length: 269 +
        ''' 4 - 232 = 41. If a field is appended, this expression must end on the new last field.
        ''' </summary>
        TotalLen = FracPartLen + FracPartLen_Len - ContractId 'End ApplicableMargin Structure

    End Enum

    Enum eCOPReply
        COPDetCount = 230
        COPDetCount_Len = 2

        'Start Structure
        TotalLen = COPDetCount_Len
    End Enum

    ''' <summary>
    ''' Offsets are absolute, from 232. The 25-byte client code is followed by 4-byte quantities
    ''' alternating with 8-byte values, so TotBuyVal spans 278 to 286.
    ''' </summary>
    Enum eCOPReplyDet
        ClientCd = 232
        ClientType = ClientCd + 25
        ProductId = ClientType + 1
        ContractId = ProductId + 4
        ExpiryDtTime = ContractId + 4
        TotBuyQty = ExpiryDtTime + 8
        TotBuyVal = TotBuyQty + 4
        TodayBuyQty = TotBuyVal + 8
        TodayBuyVal = TodayBuyQty + 4
        TotSellQty = TodayBuyVal + 8
        TotSellVal = TotSellQty + 4
        TodaySellQty = TotSellVal + 8
        TodaySellVal = TodaySellQty + 4
        NetQty = TodaySellVal + 8
        NetVal = NetQty + 4
        DMAmt = NetVal + 8
        CMAmt = DMAmt + 4
        CryMTMAmt = CMAmt + 4

        'Start Structure
        ClientCd_Len = 25
        ClientType_Len = 1
        ProductId_Len = 4
        ContractId_Len = 4
        ExpiryDtTime_Len = 8
        TotBuyQty_Len = 4
        TotBuyVal_Len = 8
        TodayBuyQty_Len = 4
        TodayBuyVal_Len = 8
        TotSellQty_Len = 4
        TotSellVal_Len = 8
        TodaySellQty_Len = 4
        TodaySellVal_Len = 8
        NetQty_Len = 4
        NetVal_Len = 8
        DMAmt_Len = 4
        CMAmt_Len = 4
        CryMTMAmt_Len = 4
        ''' <summary>
        ''' Record length: 342 + 4 - 232 = 114 bytes.
        ''' </summary>
        TotalLen = CryMTMAmt + CryMTMAmt_Len - ClientCd 'End COP Structure

    End Enum

    Enum eClientLimitReply
        ClientLimitDetCount = 230
        ClientLimitDetCount_Len = 2

        'Start Structure
        TotalLen = ClientLimitDetCount_Len
    End Enum

    ''' <summary>
    ''' ClientCode ends at 257; the three 8-byte amounts then run from 258 to 282.
    ''' </summary>
    Enum eClientLimitReplyDet
        ClientCode = 232
        ClientType = ClientCode + 25
        CollateralAmt = ClientType + 1
        CollateralMult = CollateralAmt + 8
        TradingLimit = CollateralMult + 8
        AdHocMarginPerc_Ord = TradingLimit + 8
        AdHocMarginPerc_Trd = AdHocMarginPerc_Ord + 4

        'Start Structure
        ClientCode_Len = 25
        ClientType_Len = 1
        CollateralAmt_Len = 8
        CollateralMult_Len = 8
        TradingLimit_Len = 8
        AdHocMarginPerc_Ord_Len = 4
        AdHocMarginPerc_Trd_Len = 4
        ''' <summary>
        ''' Record length: 286 + 4 - 232 = 58 bytes.
        ''' </summary>
        TotalLen = AdHocMarginPerc_Trd + AdHocMarginPerc_Trd_Len - ClientCode
    End Enum

    Enum eClientListReply
        ClientDetCount = 230
        ClientDetCount_Len = 2

        'Start Structure
        TotalLen = ClientDetCount_Len
    End Enum

    Enum eClientListReplyDet
        ClientCode = 232
        ClientType = ClientCode + 25
        Status = ClientType + 1

        'Start Structure
        ClientCode_Len = 25
        ClientType_Len = 1
        Status_Len = 1
        ''' <summary>
        ''' Record length: 258 + 1 - 232 = 27 bytes.
        ''' </summary>
        TotalLen = Status + Status_Len - ClientCode
    End Enum

    Enum eClientTradingRestrictionReply
        CTRDetCount = 230
        CTRDetCount_Len = 2
        'Start Structure
        TotalLen = CTRDetCount_Len
    End Enum

    Enum eClientTradingRestrictionReplyDet

        ''' <summary>
        ''' Same 25-byte client code and 1-byte type prefix as the client list record, followed by
        ''' four 4-byte fields.
        ''' </summary>
        ClientCode = 232
        ClientType = ClientCode + 25
        ContractId = ClientType + 1
        SOQ = ContractId + 4
        SOV = SOQ + 4
        MaxOpenPos = SOV + 4

        'Start Structure
        ClientCode_Len = 25
        ClientType_Len = 1
        ContractId_Len = 4
        SOQ_Len = 4
        SOV_Len = 4
        MaxOpenPos_Len = 4
        ''' <summary>
        ''' Record length: 270 + 4 - 232 = 42 bytes.
        ''' </summary>
        TotalLen = MaxOpenPos + MaxOpenPos_Len - ClientCode

    End Enum

    Enum eContractDCReply
        ContDetCount = 230
        ContDetCount_Len = 2

        'Start Structure
        TotalLen = ContDetCount_Len
    End Enum

    ''' <summary>
    ''' Text fields are fixed width: ProdCode 20, ContractName 100, ContractCode 20, the two dates
    ''' 10 each and ContractMonth 6. Any short value therefore occupies its full slot.
    ''' </summary>
    Enum eContractDCReplyDet
        ProdId = 232 '  Results from Entry Point
        ProdType = ProdId + 4
        AssetId = ProdType + 2
        ProdCode = AssetId + 4
        ContractName = ProdCode + 20
        ContractCode = ContractName + 100
        ContractId = ContractCode + 20
        ContractType = ContractId + 4
        Multiplier = ContractType + 1

        PriceDenom = Multiplier + 4
        MktLot = PriceDenom + 4
        C_Depth = MktLot + 4
        Call_Put = C_Depth + 4
        OptionType = Call_Put + 1
        StrikePrice = OptionType + 2
        NearContractId = StrikePrice + 4
        FarContractId = NearContractId + 4
        StartDate = FarContractId + 4
        ''' <summary>
        ''' ExpDate starts at 418 + 10 = 428. ContractMonth follows at 438 and FPL_Mult at 444.
        ''' </summary>
        ExpDate = StartDate + 10

        ContractMonth = ExpDate + 10
        FPL_Mult = ContractMonth + 6
        DPRPerc_High = FPL_Mult + 4
        DPRPerc_Low = DPRPerc_High + 4

        BasePrice = DPRPerc_Low + 4
        TickSize = BasePrice + 4
        FractionalPartLen = TickSize + 4
        'Start Structure
        ProdId_Len = 4
        ProdType_Len = 2
        AssetId_Len = 4
        ProdCode_Len = 20
        ContractName_Len = 100
        ContractCode_Len = 20
        ContractId_Len = 4
        ContractType_Len = 1
        Multiplier_Len = 4
        PriceDenom_Len = 4
        MktLot_Len = 4
        C_Depth_Len = 4
        Call_Put_Len = 1
        OptionType_Len = 2
        StrikePrice_Len = 4
        NearContractId_Len = 4
        FarContractId_Len = 4
        StartDate_Len = 10
        ExpDate_Len = 10
        ContractMonth_Len = 6
        FPL_Mult_Len = 4
        DPRPerc_High_Len = 4
        DPRPerc_Low_Len = 4
        BasePrice_Len = 4
        TickSize_Len = 4
        FractionalPartLen_Len = 4
        ''' <summary>
        ''' Record length: 464 + 4 - 232 = 236 bytes.
        ''' </summary>
        TotalLen = FractionalPartLen + FractionalPartLen_Len - ProdId 'End Contract Structure
    End Enum

    Enum eContractReply
        ContDetCount = 230
        ContDetCount_Len = 2

        'Start Structure
        TotalLen = ContDetCount_Len
    End Enum

    ''' <summary>
    ''' Every offset and width here matches eContractDCReplyDet. If the two layouts are meant to
    ''' stay alike, a change to one must be mirrored in the other.
    ''' </summary>
    Enum eContractReplyDet
        ProdId = 232 '  Results from Entry Point
        ProdType = ProdId + 4
        AssetId = ProdType + 2
        ProdCode = AssetId + 4
        ContractName = ProdCode + 20
        ContractCode = ContractName + 100
        ContractId = ContractCode + 20
        ContractType = ContractId + 4
        Multiplier = ContractType + 1

        PriceDenom = Multiplier + 4
        MktLot = PriceDenom + 4
        C_Depth = MktLot + 4
        Call_Put = C_Depth + 4
        OptionType = Call_Put + 1
        StrikePrice = OptionType + 2
        NearContractId = StrikePrice + 4
        FarContractId = NearContractId + 4
        StartDate = FarContractId + 4
        ExpDate = StartDate + 10

        ContractMonth = ExpDate + 10
        FPL_Mult = ContractMonth + 6
        DPRPerc_High = FPL_Mult + 4
        DPRPerc_Low = DPRPerc_High + 4

        BasePrice = DPRPerc_Low + 4
        TickSize = BasePrice + 4
        FractionalPartLen = TickSize + 4

        'Start Structure
        ProdId_Len = 4
        ProdType_Len = 2
        AssetId_Len = 4
        ProdCode_Len = 20
        ContractName_Len = 100
        ContractCode_Len = 20
        ContractId_Len = 4
        ContractType_Len = 1
        Multiplier_Len = 4
        PriceDenom_Len = 4
        MktLot_Len = 4
        C_Depth_Len = 4
        Call_Put_Len = 1
        OptionType_Len = 2
        StrikePrice_Len = 4
        NearContractId_Len = 4
        FarContractId_Len = 4
        StartDate_Len = 10
        ExpDate_Len = 10
        ContractMonth_Len = 6
        FPL_Mult_Len = 4
        DPRPerc_High_Len = 4
        DPRPerc_Low_Len = 4
        BasePrice_Len = 4
        TickSize_Len = 4
        FractionalPartLen_Len = 4
        TotalLen = FractionalPartLen + FractionalPartLen_Len - ProdId 'End Contract Structure
    End Enum

    ''' <summary>
    ''' Here the contract count is 4 bytes wide, so ContractId sits at 234 rather than 232. All
    ''' offsets describe a single contract snapshot in absolute positions.
    ''' </summary>
    Enum eMktPicDCQryReply
        ContractCount = 230
        ContractId = ContractCount + 4
        LTP = ContractId + 4
        LTQ = LTP + 4
        DayHighPrice = LTQ + 4
        DayLowPrice = DayHighPrice + 4
        OpenPrice = DayLowPrice + 4
        ClosePrice = OpenPrice + 4
        BasePrice = ClosePrice + 4
        BuyPrice = BasePrice + 4
        BuyQty = BuyPrice + 4
        SellPrice = BuyQty + 4
        SellQty = SellPrice + 4
        NoOfTrades = SellQty + 4
        TotalVol = NoOfTrades + 4
        TotalVal = TotalVol + 4
        ''' <summary>
        ''' TotalVal is the only 8-byte numeric field before the timestamp, so Trend starts at 290 +
        ''' 8 = 298. The three 1-byte fields that follow put PrevOpenInt at 301.
        ''' </summary>
        Trend = TotalVal + 8
        MultipleOrd_B = Trend + 1
        MultipleOrd_S = MultipleOrd_B + 1
        PrevOpenInt = MultipleOrd_S + 1
        OpenInt = PrevOpenInt + 4
        NoOfBBO = OpenInt + 4
        NoOfBBO_B = NoOfBBO + 4
        NoOfBBO_S = NoOfBBO_B + 4
        BuyDepth = NoOfBBO_S + 4
        BuyAvgPrice = BuyDepth + 4
        SellDepth = BuyAvgPrice + 4
        SellAvgPrice = SellDepth + 4
        LTDtTime = SellAvgPrice + 4

        ' Counters
        ContractCount_Len = 4
        ContractId_Len = 4
        LTP_len = 4
        LTQ_Len = 4
        DayHighPrice_Len = 4
        DayLowPrice_Len = 4
        OpenPrice_Len = 4
        ClosePrice_Len = 4
        BasePrice_Len = 4
        BuyPrice_Len = 4
        BuyQty_Len = 4
        SellPrice_Len = 4
        SellQty_Len = 4
        NoOfTrades_Len = 4
        TotalVol_Len = 4
        TotalVal_Len = 8
        Trend_Len = 1
        MultipleOrd_B_Len = 1
        MultipleOrd_S_Len = 1
        PrevOpenInt_Len = 4
        OpenInt_Len = 4
        NoOfBBO_Len = 4
        NoOfBBO_B_Len = 4
        NoOfBBO_S_Len = 4
        BuyDepth_Len = 4
        BuyAvgPrice_Len = 4
        SellDepth_Len = 4
        SellAvgPrice_Len = 4
        LTDtTime_Len = 8

        ''' <summary>
        ''' The best-buy-and-offer block starts right after the 8-byte LTDtTime: 337 + 8 = 345.
        ''' </summary>
        BBODetStart = LTDtTime + 8
        BBODetRowLen = 16 '4+4+4+4
        BBORowCount = 5
        BBOStructLen = 80 '16*5
        ' Individual fields
        BBOBuyPrice = 0
        BBOBuyQty = BBOBuyPrice + 4
        BBOSellPrice = BBOBuyQty + 4
        BBOSellQty = BBOSellPrice + 4
        BBOBuyPrice_Len = 4
        BBOBuyQty_Len = 4
        BBOSellPrice_Len = 4
        BBOSellQty_Len = 4
    End Enum

    ''' <summary>
    ''' Request layout: the contract id is written at byte 70 of the outgoing message, 4 bytes wide.
    ''' </summary>
    Enum eMktPicDCQryReq
        ContractId = 70
        ContractId_Len = 4
    End Enum

    ''' <summary>
    ''' Same offsets as eMktPicDCQryReply, including the 4-byte count at 230 and the BBO block at
    ''' 345.
    ''' </summary>
    Enum eMktPicQryReply
        ContractCount = 230
        ContractId = ContractCount + 4
        LTP = ContractId + 4
        LTQ = LTP + 4
        DayHighPrice = LTQ + 4
        DayLowPrice = DayHighPrice + 4
        OpenPrice = DayLowPrice + 4
        ClosePrice = OpenPrice + 4
        BasePrice = ClosePrice + 4
        BuyPrice = BasePrice + 4
        BuyQty = BuyPrice + 4
        SellPrice = BuyQty + 4
        SellQty = SellPrice + 4
        NoOfTrades = SellQty + 4
        TotalVol = NoOfTrades + 4
        TotalVal = TotalVol + 4
        Trend = TotalVal + 8
        MultipleOrd_B = Trend + 1
        MultipleOrd_S = MultipleOrd_B + 1
        PrevOpenInt = MultipleOrd_S + 1
        OpenInt = PrevOpenInt + 4
        NoOfBBO = OpenInt + 4
        NoOfBBO_B = NoOfBBO + 4
        NoOfBBO_S = NoOfBBO_B + 4
        BuyDepth = NoOfBBO_S + 4
        BuyAvgPrice = BuyDepth + 4
        SellDepth = BuyAvgPrice + 4
        SellAvgPrice = SellDepth + 4
        LTDtTime = SellAvgPrice + 4

        ' Counters
        ContractCount_Len = 4
        ContractId_Len = 4
        LTP_len = 4
        LTQ_Len = 4
        DayHighPrice_Len = 4
        DayLowPrice_Len = 4
        OpenPrice_Len = 4
        ClosePrice_Len = 4
        BasePrice_Len = 4
        BuyPrice_Len = 4
        BuyQty_Len = 4
        SellPrice_Len = 4
        SellQty_Len = 4
        NoOfTrades_Len = 4
        TotalVol_Len = 4
        TotalVal_Len = 8
        Trend_Len = 1
        MultipleOrd_B_Len = 1
        MultipleOrd_S_Len = 1
        PrevOpenInt_Len = 4
        OpenInt_Len = 4
        NoOfBBO_Len = 4
        NoOfBBO_B_Len = 4
        NoOfBBO_S_Len = 4
        BuyDepth_Len = 4
        BuyAvgPrice_Len = 4
        SellDepth_Len = 4
        SellAvgPrice_Len = 4
        LTDtTime_Len = 8

        BBODetStart = LTDtTime + 8
        BBODetRowLen = 16 '4+4+4+4
        BBORowCount = 5
        BBOStructLen = 80 '16*5
        ' Individual fields
        BBOBuyPrice = 0
        BBOBuyQty = BBOBuyPrice + 4
        BBOSellPrice = BBOBuyQty + 4
        BBOSellQty = BBOSellPrice + 4
        BBOBuyPrice_Len = 4
        BBOBuyQty_Len = 4
        BBOSellPrice_Len = 4
        BBOSellQty_Len = 4
    End Enum

    ''' <summary>
    ''' Request layout matching eMktPicDCQryReq: the contract id goes at byte 70.
    ''' </summary>
    Enum eMktPicQryReq
        ContractId = 70
        ContractId_Len = 4
    End Enum

    Enum eNewsReply
        NewsDetCount = 230
        NewsDetCount_Len = 2
        'Start Structure
        TotalLen = NewsDetCount_Len
    End Enum

    ''' <summary>
    ''' The 100-byte headline moves StartTime to 238 + 100 = 338. Both times are 8 bytes wide.
    ''' </summary>
    Enum eNewsReplyDet
        NewsId = 232
        Priority = NewsId + 4
        NewsHeadLine = Priority + 2
        StartTime = NewsHeadLine + 100
        EndTime = StartTime + 8

        NewsId_Len = 4
        Priority_Len = 2
        NewsHeadLine_Len = 100
        StartTime_Len = 8
        EndTime_Len = 8

        'Start Structure
        TotalLen = EndTime + EndTime_Len - NewsId

    End Enum

    Enum eProdReply
        ProdDetCount = 230
        ProdDetCount_Len = 2
        'Start Structure
        TotalLen = ProdDetCount_Len
    End Enum

    ''' <summary>
    ''' Reserved1 still takes 4 bytes, which keeps Multiplier at 287. PQFact and TUFact are 10-byte
    ''' fields, so FPL_Mult lands at 318 + 10 = 328.
    ''' </summary>
    Enum eProdReplyDet
        ProdId = 232
        ProdType = ProdId + 4
        ProdCode = ProdType + 2
        AssetId = ProdCode + 20
        AssetCode = AssetId + 4
        AssetType = AssetCode + 20

        Reserved1 = AssetType + 1
        Multiplier = Reserved1 + 4
        MktLot = Multiplier + 4
        SettleType = MktLot + 4
        PQF_Qty = SettleType + 1

        TickSize = PQF_Qty + 4
        FPL_Price = TickSize + 4
        PQFact = FPL_Price + 4
        TUFact = PQFact + 10
        FPL_Mult = TUFact + 10

        ProdId_Len = 4
        ProdType_Len = 2
        ProdCode_Len = 20
        AssetId_Len = 4
        AssetCode_Len = 20
        AssetType_Len = 1

        Reserved1_Len = 4
        Multiplier_Len = 4
        MktLot_Len = 4
        SettleType_Len = 1
        PQF_Qty_Len = 4

        TickSize_Len = 4
        FPL_Price_Len = 4
        PQFact_Len = 10
        TUFact_Len = 10
        FPL_Mult_Len = 4

        ''' <summary>
        ''' Record length: 328 + 4 - 232 = 100 bytes.
        ''' </summary>
        TotalLen = FPL_Mult + FPL_Mult_Len - ProdId
    End Enum
End Class
