''' <summary>
''' Global enums, record layouts and session values shared by every form and module.
''' </summary>
Public Module Init

#Region "Enums"
    ''' <summary>
    ''' Outcome levels with fixed numeric values (0 success, 1 error, 2 warning), so code that
    ''' compares or stores the number keeps working only if these values stay as they are.
    ''' </summary>
    Public Enum eFBStatus
        eFBStatus_Success = 0
        eFBStatus_Error = 1
        eFBStatus_Warning = 2
    End Enum

    ''' <summary>
    ''' Kind of value held by a market watch column, stored in eMWColumn.ColType.
    ''' </summary>
    Public Enum eMWColType
        NUMERIC = 0
        CHARACTER = 1
    End Enum

    ''' <summary>
    ''' Whether a market watch column's value stays fixed or is refreshed, stored in
    ''' eMWColumn.ColSubType.
    ''' </summary>
    Public Enum eMWColSubType
        STATIC_VAL = 0
        DYNAMIC_VAL = 1
    End Enum

    ''' <summary>
    ''' Written as a number into the Environment attribute of DefSet.xml.
    ''' </summary>
    Public Enum eCurrEvnt
        ''' <summary>
        ''' ServerType is set from Val of the stored attribute, and Val returns 0 for empty or
        ''' non-numeric text, so an unreadable setting falls back to PRODUCTION_SERVER.
        ''' </summary>
        PRODUCTION_SERVER = 0
        TEST_SERVER = 1
    End Enum

    ''' <summary>
    ''' Requests and the replies they wait for; replies are request + 500.
    ''' </summary>
    Public Enum eMsgType
        ''' <summary>
        ''' Pairs are 1001→1501, 1004→1504 and 1002→1502; 1001 and 1501 are also the values of
        ''' eMessageId_New, so the two enums share these ids.
        ''' </summary>
        TCP_SELDAREX_LOGON_REQ = 1001
        TCP_NSE_LOGON_RESP = 1501
        TCP_SELDAREX_OTP_Authenticate_REQ = 1004
        TCP_NSE_OTP_Authenticate_Resp = 1504
        TCP_CHANGE_PW_REQ = 1002
        TCP_NSE_CHANGE_PW_RESP = 1502
    End Enum

    ''' <summary>
    ''' The common function request: byte 95 names the function ('L' log on, 'U' unlock).
    ''' </summary>
    Public Enum eMessageId_New
        ''' <summary>
        ''' Holds the same numbers as TCP_SELDAREX_LOGON_REQ and TCP_NSE_LOGON_RESP; what the
        ''' request does is chosen by the character at byte 95, not by this id.
        ''' </summary>
        NIML_ID_CLI_CMN_FID = 1001
        REQ_FID_RESP = 1501
    End Enum

    ''' <summary>
    ''' LOGGED_OUT is kept apart from NOT_LOGGED_ON, so a session that has ended can be told from
    ''' one that never started; BCastFetchTimer_Tick only runs the spot ticker while the value is
    ''' LOGGED_ON.
    ''' </summary>
    Public Enum eLogOnStatus
        NOT_LOGGED_ON = 0
        LOGGED_ON = 1
        LOGGED_OUT = 2
    End Enum

    ''' <summary>
    ''' ConnStatus starts at NO_STATUS and holds one of these four states.
    ''' </summary>
    Public Enum eConnStatus
        NO_STATUS = 0
        CONNECTING = 1
        CONNECTED = 2
        FAILED = 3
    End Enum

    ''' <summary>
    ''' Indexes into MWColArr.
    ''' </summary>
    Public Enum cMktWatchCol
        ''' <summary>
        ''' MWColArr is declared with bounds 0 to 30, so these values pick the entries at indexes 5,
        ''' 6, 8 and 9; indexes 7 and the rest are not named here.
        ''' </summary>
        BidPrice = 5
        BidQty = 6
        OfferPrice = 8
        OfferQty = 9
    End Enum

    ''' <summary>
    ''' Market session ids, as sent in the log-on reply and in broadcast 1705.
    ''' </summary>
    Public Enum eSessionCode
        ''' <summary>
        ''' CurrSess is an Integer set straight from the 1705 broadcast and passed to GetSession, so
        ''' a session id the server sends that is not listed here still gets stored.
        ''' </summary>
        NotAvailable = 0
        BOD = 1
        Login = 2
        Trading = 3
        CCM = 4
        PosXfer = 5
        PostTrading = 6
        EOD = 7
        Break = 8
    End Enum

    ''' <summary>
    ''' Selects which master list is meant: Series, Product or InstClient.
    ''' </summary>
    Public Enum eMastName
        Series = 0
        Product = 1
        InstClient = 2
    End Enum

    ''' <summary>
    ''' Broadcast ids of the collateral (margin view) messages.
    ''' </summary>
    Public Enum eResponseCode
        ''' <summary>
        ''' These values equal the broadcast ids handled in BCastFetchTimer_Tick, and that handler
        ''' passes them to UpdateAssetViewArr to say which collateral message is being applied.
        ''' </summary>
        Risk_MARGIN_VIEW = 1714
        Risk_SOD_MARGIN_VIEW = 1716
    End Enum

    ''' <summary>
    ''' Sub-types of the server message 1600: 1605 closes a query, with the reply id at 24.
    ''' </summary>
    Public Enum UMSType
        ''' <summary>
        ''' Same value as eUMSMessages.QN_CM_QUERY_RES_CLIENT_WISE_POSITION.
        ''' </summary>
        UDP_RCV_TYPE_MASTER_COMMON = 1605
    End Enum

    Public Enum eUMSMessages
        QN_CM_QUERY_RES_CLIENT_WISE_POSITION = 1605
    End Enum
#End Region

#Region "Structures"
    ''' <summary>
    ''' Describes one market watch column; MWColArr and MWDCColArr hold one entry per column.
    ''' </summary>
    Public Structure eMWColumn
        Dim ColId As Integer
        Dim ColName As String
        Dim ColDesc As String
        Dim ColType As eMWColType
        Dim ColSubType As eMWColSubType
        Dim ColWidth As Integer
        Dim ColCurrIdx As Integer
        Dim ColDataType As String
        Dim ColDataSize As Integer
        Dim ColScale As Integer
        Dim ColVisible As Boolean
        Dim ColAllowDBNull As Boolean
    End Structure

    ''' <summary>
    ''' Prices in broadcasts are integers that get divided by PriceDenom before display; with
    ''' PriceDenom 100, a raw 125000 is shown as 1250.0000. DPRPerc_High and DPRPerc_Low are
    ''' overwritten by broadcast 1720.
    ''' </summary>
    Public Structure tSeries
        Dim ProdId As Integer
        Dim ProdType As String
        Dim AssetId As Integer
        Dim ProdCode As String
        Dim SeriesName As String
        Dim SeriesCode As String
        Dim SeriesId As Integer
        Dim SeriesType As String
        Dim Multiplier As Double
        Dim PriceDenom As Integer
        Dim MarketLot As Integer
        Dim C_Depth As Integer
        Dim Call_Put As String
        Dim OptionType As String
        Dim StrikePrice As Double
        Dim NearSeriesId As Integer
        Dim FarSeriesId As Integer
        Dim SeriesStartDate As String
        Dim SeriesExpDate As String
        Dim DPRPerc_High As Decimal
        Dim DPRPerc_Low As Decimal
        Dim ContractMonth As String
    End Structure

    ''' <summary>
    ''' Prices are kept as raw integers, to be divided by the series' PriceDenom when displayed.
    ''' </summary>
    Public Structure tBBO
        Dim BuyPrice As Integer
        Dim BuyQty As Integer
        Dim SellPrice As Integer
        Dim SellQty As Integer
    End Structure

    ''' <summary>
    ''' The ticker compares ClosePrice with the incoming last trade price to pick the down, up or
    ''' unchanged marker. LastTrdTime is stored as local HH:mm:ss text when a 1709 broadcast
    ''' arrives, not as a Date.
    ''' </summary>
    Public Structure tMW
        Dim SeriesId As Integer
        Dim SeriesCode As String
        Dim SeriesName As String
        Dim SeriesType As String
        Dim ProdId As Integer
        Dim ProdCode As String
        Dim ProdType As String
        Dim AssetId As Integer
        Dim AssetCode As String
        Dim AssetValue As Integer
        Dim Maturity As String
        Dim MarketLot As Integer
        Dim PQF As String
        Dim TradingUnit As String
        Dim Multiplier As Double
        Dim TickSize As Integer
        Dim SeriesStartDate As String
        Dim SeriesExpDate As String
        Dim BuyPrice As Integer
        Dim BuyQty As Integer
        Dim SellPrice As Integer
        Dim SellQty As Integer
        Dim BuyInd As String
        Dim SellInd As String
        Dim BuyAvgPrice As Integer
        Dim SellAvgPrice As Integer
        Dim BuyDepth As Integer
        Dim SellDepth As Integer
        Dim NoBBO As Integer
        Dim LastTradePrice As Integer
        Dim LastTradeQty As Integer
        Dim LastTrdTime As String
        Dim OpenPrice As Integer
        Dim SeriesOpenPrice As Integer
        Dim HighPrice As Integer
        Dim LowPrice As Integer
        Dim ClosePrice As Integer
        Dim TotVol As Long
        Dim TotValue As Double
        Dim NoOfTrades As Integer
        Dim PrevOpenInt As Double
        Dim OpenInt As Double
        Dim TotBuyQty As Long
        Dim TotBuyVal As Double
        Dim TotSellQty As Long
        Dim TotSellVal As Double
        Dim BBOArr() As tBBO
    End Structure

    ''' <summary>
    ''' Spread prices are Doubles, unlike the integer prices in tMW and tBBO.
    ''' </summary>
    Public Structure tSpreadPrice
        Dim BPrice As Double
        Dim BQty As Integer
        Dim BAvgPrice As Double
        Dim SPrice As Double
        Dim SQty As Integer
        Dim SAvgPrice As Double
    End Structure

    Public Structure tSpreadLeg
        Dim BidQty As Integer
        Dim BidPrice As Double
        Dim OfferQty As Integer
        Dim OfferPrice As Double
    End Structure

    ''' <summary>
    ''' Combines a near-month leg and a far-month leg, each with its own id, index, tick size, price
    ''' band and per-level array, plus the derived spread prices.
    ''' </summary>
    Public Structure tSpreadSeries
        Dim SeriesId As Integer
        Dim SeriesCode As String
        Dim NrMthSeriesId As Integer
        Dim NrMthSeriesIdx As Integer
        Dim NrMthSeriesTickSize As Integer
        Dim NrMthSeriesPriceband As Decimal
        Dim NrMthSeriesArr() As tSpreadLeg
        Dim FrMthSeriesId As Integer
        Dim FrMthSeriesIdx As Integer
        Dim FrMthSeriesTickSize As Integer
        Dim FrMthSeriesPriceband As Decimal
        Dim FrMthSeriesArr() As tSpreadLeg
        Dim SpreadPriceArr() As tSpreadPrice
    End Structure

    Public Structure tProd
        Dim ProdId As Integer
        Dim ProdType As String
        Dim ProdCode As String
        Dim AssetId As Integer
        Dim AssetCode As String
        Dim AssetType As String
        Dim Reserved1 As String
        Dim Multiplier As Double
        Dim MarketLot As Integer
        Dim SettleType As String
        Dim PQFact As Double
        Dim TickSize As Integer
        Dim PriceDenom As Integer
        Dim PQFactStr As String
        Dim TreadingUnit As String
    End Structure

    ''' <summary>
    ''' DispStr and DispColor are what the spot ticker prints: BCastFetchTimer_Tick writes DispStr
    ''' in DispColor and shows nothing else from this record.
    ''' </summary>
    Public Structure tSpotPrice
        Dim AssetName As String
        Dim Location As String
        Dim Price As Double
        Dim Trend As String
        Dim DispStr As String
        Dim DispColor As Color
    End Structure

    Public Structure tAssetView
        Dim AssetId As Integer
        Dim AssetCode As String
        Dim AssetValue As Integer
        Dim CurrVaRPerc As Integer
        Dim DayHighVaRPerc As Integer
        Dim DayLowVaRPerc As Integer
        Dim DayVol As Integer
        Dim AnnVol As Integer
    End Structure

    Public Structure tInstClient
        Dim ClientName As String
        Dim ClientCode As String
        Dim ClientId As Integer
        Dim ClientType As String
        Dim ClrMemberName As String
        Dim ClrMemberCd As String
        Dim GroupId As Integer
    End Structure

    Public Structure tINIFileFld
        Dim FldName As String
    End Structure
#End Region

#Region "Arrays"
    ''' <summary>
    ''' These arrays stay Nothing until they are filled, except SpotPriceArr, which starts empty;
    ''' that lets BCastFetchTimer_Tick call GetLength(0) on it before any spot price has arrived.
    ''' </summary>
    Public SeriesArr() As tSeries
    ''' <summary>
    ''' The DC arrays are used for 1709 broadcasts marked with 'D' at byte 37; the plain arrays are
    ''' used for the rest.
    ''' </summary>
    Public SeriesDCArr() As tSeries
    Public MWArr() As tMW
    Public MWDCArr() As tMW
    Public SpreadSeriesArr() As tSpreadSeries
    Public ProdArr() As tProd
    Public SpotPriceArr() As tSpotPrice = New tSpotPrice() {}
    Public AssetViewArr() As tAssetView
    Public InstClientArr() As tInstClient
    ''' <summary>
    ''' Declared upper bounds: MWColArr has 31 elements (0 to 30) and MWDCColArr has 21 (0 to 20).
    ''' </summary>
    Public MWColArr(30) As eMWColumn
    Public MWDCColArr(20) As eMWColumn
    ' 13 fixed keys (1-12 used) followed by one per market watch column.
    Public INIFileFldArr(43) As tINIFileFld
#End Region

#Region "Protocol"
    ' Requests are 300 bytes; the old header carries its payload from 40, the new one from 70.
    Public ReqPacketSize As Integer = 300
    ''' <summary>
    ''' With 300-byte requests, the old layout leaves 260 payload bytes after offset 40 and the new
    ''' layout leaves 230 after offset 70.
    ''' </summary>
    Public cSendArrOffset As Integer = 40
    Public cSendArrOffset_New As Integer = 70
    ' Replies: 72-byte header + 432 bytes of records (old), 232-byte header + 468 (new).
    Public RepPacketSize As Integer = 504
    Public RepPacketSize_New As Integer = 700
    ''' <summary>
    ''' A single byte shared by every form and module.
    ''' </summary>
    Public TheKey As Byte
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length is 0 before anything is received.
    ''' </summary>
    Public SocketRcvArr As Byte() = New Byte() {}
    Public SMTPRetQty As Integer

    Public NIML_MsgBridge As MsgBridge
    Public MITAREN_MsgBridge As MsgBridge
    Public SpreadMon As compSpreadMon
#End Region

#Region "Files"
    ''' <summary>
    ''' Data files live in the program's startup folder; callers join PathStr and a file name with
    ''' "\", as the news write in BCastFetchTimer_Tick does.
    ''' </summary>
    Public PathStr As String = Application.StartupPath
    Public TradeFileName As String = "DL_TRADES.dat"
    Public TradeFileDCName As String = "DL_TRADES_DC.dat"
    Public RetOrdFileName As String = "DL_RET_ORD.dat"
    Public RetOrdFileDCName As String = "DL_RET_ORD_DC.dat"
    Public RetStockLSFileName As String = "DL_RET_SL_ORD.dat"
    Public PendStockLSFileName As String = "DL_PEND_SL_ORD.dat"
    Public PendInstOrdFileName As String = "DL_PEND_INST_ORD.dat"
    Public RetInstOrdFileName As String = "DL_RET_INST_ORD.dat"
    Public PendOrdDCFileName As String = "DL_PEND_ORD_DC.dat"
    Public GroupFileName As String = "DL_GROUPS.dat"
    Public NEWSHDLNFileName As String = "DL_NEWS.dat"
    Public AdminSettFileName As String = "DL_ADMIN_SETT.dat"
    Public ErrorRectFileName As String = "DL_ERR_RECT.dat"
#End Region

#Region "Session"
    ''' <summary>
    ''' VersionNo is VersionId with the dots removed (1.0.2 → 102), so both need changing together.
    ''' </summary>
    Public VersionId As String = "1.0.2"
    Public VersionNo As Integer = 102
    Public BetaStr As String = ""

    ' Servers and default codes come from DefSet.xml in PathStr.
    Public ServerType As eCurrEvnt = Val(DefSetEnv())
    ''' <summary>
    ''' The True and False arguments choose the production or test default for the same tag, so each
    ''' setting is read twice.
    ''' </summary>
    Public IXTAVEL_Central_Trading_Server_IP As String = DefSetVal("CTSIP", True)
    Public TNMCE_Central_Trading_Server_IP As String = DefSetVal("CTSIP", False)
    Public Def_Clr_Mem_Id As String = DefSetVal("CLMEMBERID", True)
    Public Def_Trad_Mem_Id As String = DefSetVal("TMID", True)
    Public Def_Trade_Id As String = DefSetVal("TRADERID", True)
    Public TDef_Clr_Mem_Id As String = DefSetVal("CLMEMBERID", False)
    Public TDef_Trad_Mem_Id As String = DefSetVal("TMID", False)
    Public TDef_Trade_Id As String = DefSetVal("TRADERID", False)

    Public ClrMemberCd As String = ""
    Public MemberCd As String = ""
    Public TraderCd As String = ""
    Public MemberName As String = ""
    Public TraderName As String = ""
    Public MemberType As String = ""
    ''' <summary>
    ''' Session values start as empty strings, so string work on them needs no Nothing check before
    ''' log-on.
    ''' </summary>
    Public PWStr As String = ""
    Public TraderStatus As String = "N"
    Public DealerType As Integer
    Public GroupId As Integer
    Public GrpAdminFlag As String = ""
    Public MaxGTDDays As Integer
    Public CustodianFlag As Boolean
    Public TradingRightsFlag As Boolean
    Public LPTM_ClientType As String = ""
    Public LPTM_ClientCode As String = ""
    Public MsgOftheDay As String = ""
    Public FTP_IP As String = ""
    Public FTP_UN As String = ""
    Public FTP_PW As String = ""

    ''' <summary>
    ''' BCastFetchTimer_Tick checks LogOnStatus on every tick, and any value other than LOGGED_ON
    ''' clears both tickers.
    ''' </summary>
    Public LogOnStatus As eLogOnStatus = eLogOnStatus.NOT_LOGGED_ON
    Public ConnStatus As eConnStatus = eConnStatus.NO_STATUS
    Public CurrSess As Integer
    ''' <summary>
    ''' Replaced by UpdateServerTime whenever a 1708 broadcast arrives.
    ''' </summary>
    Public ServerTime As String = "00:00:00"
    ''' <summary>
    ''' Today and Now are evaluated once, when the module initialises, and keep those values until
    ''' something assigns them.
    ''' </summary>
    Public ServerDate As Date = Today
    Public ServerDateAndTime As Date = Now
    Public ServerTimeDelta As Integer

    Public DLCompleteFlag As Boolean
    Public EnableSpreadFlag As Boolean
    Public EnableSpreadOrdFlag As Boolean
    Public CPCalcCompFlag As Boolean
    Public IsDCDayFlag As Boolean
    Public gSquareOffFlag As Boolean
#End Region

    ''' <summary>
    ''' ReadSettings has to run before tmpEnvType is read, so the environment value is loaded from
    ''' DefSet.xml.
    ''' </summary>
    Private Function DefSetEnv() As String
        Dim DS As New DefaultSettings
        DS.ReadSettings()
        Return DS.tmpEnvType
    End Function

    ''' <summary>
    ''' Returns "" when the tag is missing, so callers get an empty string rather than Nothing.
    ''' </summary>
    Private Function DefSetVal(ByVal Tag As String, ByVal ProdFlag As Boolean) As String
        Dim DS As Def_Setting = New DefaultSettings().GetElementByName(Tag)
        If DS Is Nothing Then Return ""
        ' IIf evaluates both arguments, so both defaults are read whichever one is returned; the
        ' Object result is converted to String on return.
        Return IIf(ProdFlag, DS.DefVal_ProdServer, DS.DefVal_TestServer)
    End Function

End Module
