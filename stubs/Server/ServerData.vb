' Stand-in for the trading server, written for this project: its data (members, traders,
' products, contracts, clients, institutional clients, news, calendar, session timings, resting orders,
' spot prices, error rectifications), read from ServerData.xml, and the
' market state that orders and trades change.

Imports System.Xml.Linq

Public Class Trader
    Public Code, Name, Password, Otp, MemberCode As String
    Public Group As Integer, DealerType As Integer
    Public Admin, PasswordExpired As Boolean
    Public FailedLogons, FailedUnlocks As Integer
End Class

Public Class Member
    Public Code, ClrCode, Name, MemberType, Status As String
    ' Trading limits (hundredths): the member's and each trader group's; collateral deposited {type, hundredths}.
    Public TradingLimit As Long
    Public GroupLimits As New Dictionary(Of Integer, Long)
    Public Collaterals As New List(Of String())
End Class

Public Class Product
    Public Id, AssetId, Multiplier, MarketLot, PQFQty, TickSize, PriceDenom As Integer
    Public ProdType, Code, AssetCode, AssetType, SettleType, PQFact, TradingUnit As String
End Class

Public Class Contract
    Public Id, Depth, DPRHigh, DPRLow, BasePrice, ClosePrice, OpenInterest As Integer
    ' A delivery contract's near futures contract.
    Public NearId As Integer
    Public IM, IMSpread, ELM, ELMSpread, AM, SM, OM As Integer
    Public Prod As Product
    Public Code, Name, ContractType, StartDate, ExpDate, Month, SMSide As String
    Public Delivery As Boolean
    ' Suspended by the operator; the side of the price band a trade has reached ("H", "L"), until relaxed.
    Public Suspended As Boolean, Circuit As String = ""
    ' Market state: prices in price units, values in hundredths, set by trades.
    Public LTP, LTQ, High, Low, OpenPrice, NoOfTrades As Integer
    Public TotVol As Long, TotVal As Long
    Public LastTradeTime As Date
    Public Bids As New List(Of Order)
    Public Offers As New List(Of Order)
End Class

Public Class Client
    Public Code, ClientType, MemberCode, Status As String
    Public Collateral, CollateralMult, TradingLimit As Long
    Public AdHocOrd, AdHocTrd As Integer
    Public Restrictions As New List(Of Integer())
End Class

Public Class Order
    Public OrderId, TraderCode, MemberCode, ClientCode, ClientType, Side, OrdType, Retention As String
    Public Con As Contract
    Public OrgQty, PendQty, Price, Trigger, Days, SeqNo, ReasonId As Integer
    Public EntryTime, ExpTime As Date
    Public Stoploss As Boolean
End Class

Public Class Trade
    Public TradeId As String
    Public Con As Contract
    Public Qty, Price As Integer
    Public Time As Date
    Public Buy, Sell As Order
End Class

Public Class SpotPrice
    Public Asset, Location As String, Trend As String = " "
    Public Price As Integer
End Class

Public Class NewsItem
    Public Id, Priority As Integer
    Public Text As String
End Class

Public Class ServerData
    Public ExchangeName, MessageOfTheDay, ConflictText, FtpIp, FtpUser, FtpPassword As String
    Public Session, MaxAttempts, MinVersionNo, LatestVersionNo, MaxGTDDays As Integer
    Public Members As New Dictionary(Of String, Member)
    Public Traders As New Dictionary(Of String, Trader)
    Public Products As New List(Of Product)
    Public Contracts As New List(Of Contract)
    Public Clients As New List(Of Client)
    Public News As New List(Of NewsItem)
    ' Exchange calendar {date dd-MM-yyyy, description} and today's sessions {id, HH:mm, HH:mm}.
    Public Holidays As New List(Of String())
    Public SessionTimes As New List(Of String())
    ' Institutional clients {name, code, id, type, clearing member name, clearing member code, group}.
    Public InstClients As New List(Of String())
    ' Spot prices (hundredths) and submitted error rectifications {member, contract, trade id, quantity,
    ' price, client, new client, client type, time HH:mm:ss, status}.
    Public Spots As New List(Of SpotPrice)
    Public ErrorRects As New List(Of String())
    ' Every order the server has taken today: pending, stop-loss and returned.
    Public Orders As New List(Of Order)
    Public Trades As New List(Of Trade)
    Public OrderSeq As Integer = 1000000

    Public Shared Function Load(ByVal FileName As String) As ServerData
        Dim Root As XElement = XDocument.Load(FileName).Root
        Dim D As New ServerData
        D.ExchangeName = Att(Root, "ExchangeName")
        D.MessageOfTheDay = Att(Root, "MessageOfTheDay")
        D.ConflictText = Att(Root, "ConflictText")
        D.FtpIp = Att(Root, "FtpIp")
        D.FtpUser = Att(Root, "FtpUser")
        D.FtpPassword = Att(Root, "FtpPassword")
        D.Session = Num(Root, "Session")
        D.MaxAttempts = Num(Root, "MaxAttempts")
        D.MinVersionNo = Num(Root, "MinVersionNo")
        D.LatestVersionNo = Num(Root, "LatestVersionNo")
        D.MaxGTDDays = Num(Root, "MaxGTDDays")
        For Each E As XElement In Root.Elements("Member")
            Dim M As New Member With {.Code = Att(E, "Code"), .ClrCode = Att(E, "ClrCode"), .Name = Att(E, "Name"), .MemberType = Att(E, "Type"), .Status = Att(E, "Status"), .TradingLimit = Num(E, "TradingLimit")}
            D.Members(M.Code) = M
            For Each G As XElement In E.Elements("Group")
                M.GroupLimits(Num(G, "Id")) = Num(G, "TradingLimit")
            Next
            For Each C As XElement In E.Elements("Collateral")
                M.Collaterals.Add(New String() {Att(C, "Type"), Att(C, "Deposited")})
            Next
            For Each T As XElement In E.Elements("Trader")
                D.Traders(Att(T, "Code")) = New Trader With {.Code = Att(T, "Code"), .Name = Att(T, "Name"), .Password = Att(T, "Password"), .Otp = Att(T, "Otp"),
                    .MemberCode = M.Code, .Group = Num(T, "Group"), .DealerType = Num(T, "DealerType"), .Admin = Att(T, "Admin") = "Y", .PasswordExpired = Att(T, "PasswordExpired") = "Y"}
            Next
        Next
        For Each E As XElement In Root.Elements("Product")
            D.Products.Add(New Product With {.Id = Num(E, "Id"), .ProdType = Att(E, "Type"), .Code = Att(E, "Code"), .AssetId = Num(E, "AssetId"), .AssetCode = Att(E, "AssetCode"),
                .AssetType = Att(E, "AssetType"), .Multiplier = Num(E, "Multiplier"), .MarketLot = Num(E, "MarketLot"), .SettleType = Att(E, "SettleType"), .PQFQty = Num(E, "PQFQty"),
                .TickSize = Num(E, "TickSize"), .PriceDenom = Num(E, "PriceDenom"), .PQFact = Att(E, "PQFact"), .TradingUnit = Att(E, "TradingUnit")})
        Next
        For Each E As XElement In Root.Elements("Contract")
            Dim ProdId As Integer = Num(E, "Product")
            D.Contracts.Add(New Contract With {.Id = Num(E, "Id"), .Prod = D.Products.Find(Function(P) P.Id = ProdId), .Code = Att(E, "Code"), .Name = Att(E, "Name"),
                .ContractType = Att(E, "Type"), .StartDate = Att(E, "Start"), .ExpDate = Att(E, "Expiry"), .Month = Att(E, "Month"), .Depth = Num(E, "Depth"),
                .DPRHigh = Num(E, "DPRHigh"), .DPRLow = Num(E, "DPRLow"), .BasePrice = Num(E, "BasePrice"), .ClosePrice = Num(E, "ClosePrice"), .OpenInterest = Num(E, "OpenInterest"),
                .IM = Num(E, "IM"), .IMSpread = Num(E, "IMSpread"), .ELM = Num(E, "ELM"), .ELMSpread = Num(E, "ELMSpread"), .AM = Num(E, "AM"), .SM = Num(E, "SM"),
                .SMSide = Att(E, "SMSide"), .OM = Num(E, "OM"), .Delivery = Att(E, "Delivery") = "Y", .NearId = Num(E, "Near")})
        Next
        For Each E As XElement In Root.Elements("Client")
            Dim C As New Client With {.Code = Att(E, "Code"), .ClientType = Att(E, "Type"), .MemberCode = Att(E, "Member"), .Status = Att(E, "Status"),
                .Collateral = Num(E, "Collateral"), .CollateralMult = Num(E, "CollateralMult"), .TradingLimit = Num(E, "TradingLimit"), .AdHocOrd = Num(E, "AdHocOrd"), .AdHocTrd = Num(E, "AdHocTrd")}
            For Each R As XElement In E.Elements("Restriction")
                C.Restrictions.Add(New Integer() {Num(R, "Contract"), Num(R, "SOQ"), Num(R, "SOV"), Num(R, "MaxOpenPos")})
            Next
            D.Clients.Add(C)
        Next
        For Each E As XElement In Root.Elements("News")
            D.News.Add(New NewsItem With {.Id = Num(E, "Id"), .Priority = Num(E, "Priority"), .Text = Att(E, "Text")})
        Next
        For Each E As XElement In Root.Elements("Holiday")
            D.Holidays.Add(New String() {Att(E, "Date"), Att(E, "Description")})
        Next
        For Each E As XElement In Root.Elements("InstClient")
            D.InstClients.Add(New String() {Att(E, "Name"), Att(E, "Code"), Att(E, "Id"), Att(E, "Type"), Att(E, "ClrMemberName"), Att(E, "ClrMemberCode"), Att(E, "Group")})
        Next
        For Each E As XElement In Root.Elements("Spot")
            D.Spots.Add(New SpotPrice With {.Asset = Att(E, "Asset"), .Location = Att(E, "Location"), .Price = Num(E, "Price")})
        Next
        For Each E As XElement In Root.Elements("ErrorRectification")
            D.ErrorRects.Add(Array.ConvertAll({"Member", "Contract", "TradeId", "Qty", "Price", "Client", "NewClient", "ClientType", "Time", "Status"}, Function(A) Att(E, A)))
        Next
        For Each E As XElement In Root.Elements("SessionTiming")
            D.SessionTimes.Add(New String() {Att(E, "Session"), Att(E, "Start"), Att(E, "End")})
        Next
        For Each E As XElement In Root.Elements("Order")
            Dim T As Trader = D.Traders(Att(E, "Trader"))
            Dim ConId As Integer = Num(E, "Contract")
            Market.Enter(D, New Order With {.TraderCode = T.Code, .MemberCode = T.MemberCode, .ClientCode = Att(E, "Client"), .ClientType = Att(E, "ClientType"),
                .Con = D.Contracts.Find(Function(C) C.Id = ConId), .Side = Att(E, "Side"), .OrdType = "L", .Retention = "GFD", .OrgQty = Num(E, "Qty"), .Price = Num(E, "Price")}, Nothing)
        Next
        Return D
    End Function

    Public Function FindContract(ByVal Id As Integer) As Contract
        Return Contracts.Find(Function(C) C.Id = Id)
    End Function

    Public Function FindClient(ByVal Code As String, ByVal ClientType As String) As Client
        Return Clients.Find(Function(C) C.Code = Code And C.ClientType = ClientType)
    End Function

    Private Shared Function Att(ByVal E As XElement, ByVal Name As String) As String
        Return If(E.Attribute(Name) Is Nothing, "", E.Attribute(Name).Value)
    End Function

    Private Shared Function Num(ByVal E As XElement, ByVal Name As String) As Integer
        Return CInt(Val(Att(E, Name)))
    End Function

End Class
