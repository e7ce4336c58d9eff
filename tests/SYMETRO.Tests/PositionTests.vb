Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports Server

''' <summary>
''' Net position, client-wise position, CLRM margin and trader groups, through the program's own
''' windows and code; the trading server stand-in (stubs/Server) answers in this process, as a
''' session of trader TRD01 of member MEM01 that is logged on.
''' </summary>
<Collection("Init")>
Public Class PositionTests

    Friend Shared Function StandIn() As ServerData
        Dim Data = ServerData.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerData.xml"))
        Dim L As New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        Init.NIML_MsgBridge = New MsgBridge()
        Init.MITAREN_MsgBridge = Init.NIML_MsgBridge
        Init.NIML_MsgBridge.FirstPacketFlag = False
        Assert.True(Init.NIML_MsgBridge.ConnectTCP("127.0.0.1", CType(L.LocalEndpoint, IPEndPoint).Port))
        Dim S As New Session(L.AcceptSocket(), Data) With {.Trader = Data.Traders("TRD01"), .LoggedOn = True}
        L.Stop()
        Call New Thread(AddressOf S.Run) With {.IsBackground = True}.Start()
        WaitUntil(Function() Init.NIML_MsgBridge.FirstPacketFlag)

        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-IN")
        Init.PathStr = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "symetro-pos-" & Guid.NewGuid().ToString("N"))).FullName
        Init.MemberCd = "MEM01"
        Init.TraderCd = "TRD01"
        Init.GroupId = 1
        Init.ProdArr = {New Init.tProd, New Init.tProd With {.ProdId = 1, .ProdCode = "GOLD", .AssetCode = "GOLD"}}
        Init.SeriesArr = {New Init.tSeries, New Init.tSeries With {.SeriesId = 101, .SeriesCode = "GOLDDEC2026", .ProdId = 1, .PriceDenom = 100, .Multiplier = 1}}
        Init.MWArr = {New Init.tMW With {.SeriesId = 101, .SeriesCode = "GOLDDEC2026", .Multiplier = 1, .ClosePrice = 650000, .LastTradePrice = 650000, .BBOArr = New Init.tBBO(4) {}}}
        Return Data
    End Function

    Friend Shared Sub WaitUntil(Done As Func(Of Boolean))
        Dim Deadline = Now.AddSeconds(20)
        While Not Done() And Now < Deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(Done())
    End Sub

    Friend Shared Sub StandInTrade(Data As ServerData, Client As String, Side As String, Qty As Integer, Price As Integer, Optional Contract As Integer = 101)
        SyncLock Market.Lock
            Market.Enter(Data, New Order With {.TraderCode = "TRD01", .MemberCode = "MEM01", .ClientCode = Client, .ClientType = "N",
                                               .Side = Side, .OrdType = "L", .Retention = "GFD", .Con = Data.FindContract(Contract), .OrgQty = Qty, .Price = Price}, Nothing)
        End SyncLock
    End Sub

    Private Shared Function FindRow(Sheet As FarPoint.Win.Spread.SheetView, Col As Integer, Text As String) As Integer
        For Row = 0 To Sheet.RowCount - 1
            If Sheet.Cells(Row, Col).Text = Text Then Return Row
        Next
        Return -1
    End Function

    Friend Shared Sub Disconnect()
        Init.NIML_MsgBridge.DisConnectAll()
        Init.TheKey = 0
    End Sub

    ''' <summary>A delivery trade of the day (contract 901) stays out of the futures net positions and group trades.</summary>
    <Fact>
    Public Sub NetPositionOfAClientAfterTwoTrades()
        Dim Data = StandIn()
        StandInTrade(Data, "CL002", "B", 3, 650500)
        StandInTrade(Data, "CL002", "S", 1, 649500)
        StandInTrade(Data, "CL002", "B", 1, 2141000, 901)
        Assert.Equal(3, Data.Trades.Count)
        Dim f As New frmMTM()
        f.Show()
        WaitUntil(Function() Not f.SplitContainer1.Panel2Collapsed)

        Dim Sheet = f.MainGrid.Sheets(0)
        Dim Row = FindRow(Sheet, frmMTM.cMainGrid.ClientCode, "CL002")
        Assert.Equal(3, CInt(Sheet.Cells(Row, frmMTM.cMainGrid.BuyQty).Value))
        Assert.Equal(1, CInt(Sheet.Cells(Row, frmMTM.cMainGrid.SellQty).Value))
        Assert.Equal(2, CInt(Sheet.Cells(Row, frmMTM.cMainGrid.NetQty).Value))
        ' The integrated grid: the server's position of all clients (1461 "ALL") with the day's trades.
        Sheet = f.MainGrid_Expiry.Sheets(0)
        Row = FindRow(Sheet, frmMTM.cMainGrid_Expiry.ClientCode, "CL002")
        Assert.Equal(2, CInt(Sheet.Cells(Row, frmMTM.cMainGrid_Expiry.NetQty).Value))
        f.Close()
        Disconnect()
    End Sub

    <Fact>
    Public Sub ClientwisePositionQueryFillsTheGrid()
        Dim Data = StandIn()
        StandInTrade(Data, "CL001", "B", 2, 650500)
        Dim f As New frmQR_ClientwisePosition()
        f.Show()
        f.btnQuery.PerformClick()

        Dim Sheet = f.MainGrid.Sheets(0)
        Dim Row = FindRow(Sheet, frmQR_ClientwisePosition.cMainGrid.ClientCode, "CL001")
        Assert.Equal("GOLDDEC2026", Sheet.Cells(Row, frmQR_ClientwisePosition.cMainGrid.Symbol).Text)
        Assert.Equal(2, CInt(Sheet.Cells(Row, frmQR_ClientwisePosition.cMainGrid.NetQuantity).Value))
        f.Close()
        Disconnect()
    End Sub

    ''' <summary>
    ''' Client CL001 buys 5 GOLD at 6505.00 (a 1602 trade message): IM 5 % and ELM 1 % of 5 x 6500
    ''' (the applied price) make a margin of 1950.
    ''' </summary>
    <Fact>
    Public Sub ClientMarginAfterATradeFromCLRM()
        Init.SeriesArr = {New Init.tSeries, New Init.tSeries With {.SeriesId = 101, .ProdId = 1, .PriceDenom = 100, .Multiplier = 1}}
        MarginTablesOfCL001()
        AddRow("ClientOpenPosMargin", "ClientCode", "CL001", "ClientType", "C", "ProductId", 1, "ContractId", 101)
        AddRow("IdxCOPM", "idxKey", "CL001_C_1", "StartPos", 0, "EndPos", 0)

        Dim Msg(Init.RepPacketSize - 1) As Byte
        Packet.PutBE(Msg, 0, 1600, 4)
        Packet.PutBE(Msg, 4, 1602, 4)
        Packet.PutBE(Msg, 24, 101, 4)
        Packet.PutBE(Msg, 32, 5, 4)
        Packet.PutLE(Msg, 36, 650500, 4)
        Packet.PutStr(Msg, 56, "CL001", 12, 0)
        Packet.PutTime(Msg, 68, New Date(2026, 12, 15, 11, 30, 0))
        Packet.PutStr(Msg, 76, "BLC", 3)
        Packet.PutStr(Msg, 79, "T0000001", 25)
        Packet.PutStr(Msg, 104, "1000001", 25)
        CLRM.TradeExecuted(Msg)

        Dim Client = CLRM.dsCLRM.Tables("ClientLevelMargin").Rows.Find(New Object() {"CL001", "C"})
        Assert.Equal(5, CInt(CLRM.dsCLRM.Tables("ClientOpenPosMargin").Rows(0)("NetQty")))
        Assert.Equal(1950D, CDec(Client("TotalMargin")))
        CLRM.dsCLRM.Clear()
    End Sub

    ''' <summary>Contract 101 at an applied price of 6500 (IM 5 %, ELM 1 %: 390 a lot) and client CL001, with no position yet.</summary>
    Private Shared Sub MarginTablesOfCL001()
        If CLRM.dsCLRM.Tables.Count = 0 Then CLRM.CreateCLRMTables()
        CLRM.dsCLRM.Clear()
        ' The trade's time goes in as text day first, as in the culture the program was made for.
        CLRM.dsCLRM.Locale = New Globalization.CultureInfo("en-IN")
        AddRow("Contracts", "ProdId", 1, "ContractId", 101, "Multiplier", 1, "PriceDenom", 100, "LTP", 6500)
        AddRow("ContractIM", "ContractId", 101, "IMPerc", 5, "IMPerc_Spread", 2.5, "ELMPerc", 1, "ELMPerc_Spread", 0.5, "SMSide", "B", "AppliedPrice", 6500)
        AddRow("ClientLevelMargin", "ClientCode", "CL001", "ClientType", "C", "Status", "A")
    End Sub

    ''' <summary>
    ''' A fill of 15 on a pending buy of 10, and a stop-loss order of 10 triggered as a limit order of
    ''' 4, release all of their pending quantity and margin; the stop-loss table can be searched after.
    ''' </summary>
    <Fact>
    Public Sub PendingMarginIsReleasedWholeOnAnOverfillAndAStopLossTrigger()
        MarginTablesOfCL001()
        AddRow("ClientOpenPosMargin", "ClientCode", "CL001", "ClientType", "C", "ProductId", 1, "ContractId", 101)
        AddRow("Orders", "OrderId", "O1", "ClientCd", "CL001", "ClientType", "C", "ContractId", 101, "BSFlag", "B", "PendOrdQty", 10)
        CLRM.UpdateOrderQty("CL001", "C", 101, 10)
        AddRow("Orders_SL", "OrderId", "S1", "ClientCd", "CL001", "ClientType", "C", "ContractId", 101, "BSFlag", "B", "PendOrdQty", 10)
        CLRM.dsCLRM.Tables("Orders_SL").AcceptChanges()
        CLRM.UpdateOrder_SLQty("CL001", "C", 101, 10)
        Dim Position = CLRM.dsCLRM.Tables("ClientOpenPosMargin").Rows(0)
        Assert.Equal(3900D, CDec(Position("PendOrdMargin")))

        CLRM.DelPendOrdCLRM("O1", 15)
        Assert.Equal(0, CInt(Position("PendOrdQty")))
        Assert.Equal(0D, CDec(Position("PendOrdMargin")))
        CLRM.StopLossConvertedToLimit("S1", 4)
        Assert.Equal(0, CInt(Position("PendOrd_SLQty")))
        Assert.Equal(0D, CDec(CLRM.dsCLRM.Tables("ClientLevelMargin").Rows(0)("PendOrd_SLMargin")))
        CLRM.DelPendOrdCLRM("S2", 1)
        Assert.Equal(0, CLRM.dsCLRM.Tables("Orders_SL").Rows.Count)
        CLRM.dsCLRM.Clear()
    End Sub

    ''' <summary>An open position limit of 100 refuses a buy of 500 also before the client holds any position in the contract.</summary>
    <Fact>
    Public Sub TheOpenPositionLimitHoldsWithoutAPosition()
        MarginTablesOfCL001()
        AddRow("TradingRestriction", "ClientCode", "CL001", "ClientType", "C", "ContractId", 101, "MaxOpenPos", 100)
        Assert.Equal("Maximum 100 Open Position is allowed .", CLRM.CheckTradingRestriction("CL001", "C", 101, "B", 500, 6500))
        Assert.Equal("", CLRM.CheckTradingRestriction("CL001", "C", 101, "B", 100, 6500))
        CLRM.dsCLRM.Clear()
    End Sub

    ''' <summary>
    ''' The trade download goes on past a trade in a contract that the program does not list (201):
    ''' the trade file takes all three trades of the member (both sides of the one in 201), TradeBook
    ''' the one in contract 101.
    ''' </summary>
    <Fact>
    Public Sub TheTradeDownloadGoesOnPastAnUnlistedContract()
        Dim Data = StandIn()
        ' MWArr shares SeriesArr's indexes here, as the download makes them.
        Init.MWArr = {New Init.tMW, New Init.tMW With {.SeriesId = 101, .Multiplier = 1}}
        MarginTablesOfCL001()
        AddRow("ClientLevelMargin", "ClientCode", "CL002", "ClientType", "N", "Status", "A")
        StandInTrade(Data, "CL002", "B", 2, 2155000, 201)
        StandInTrade(Data, "CL002", "B", 1, 650500)
        Dim Dl As New frmDownload()
        GetType(frmDownload).GetMethod("DL_Trades_New", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Dl, Nothing)

        Assert.Equal(3, File.ReadAllLines(Path.Combine(Init.PathStr, Init.TradeFileName)).Length)
        Assert.Equal({101}, CLRM.dsCLRM.Tables("TradeBook").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ContractId"))))
        Dl.Dispose()
        CLRM.dsCLRM.Clear()
        Disconnect()
    End Sub

    ''' <summary>A row whose numbers are 0 but for the given column values.</summary>
    Friend Shared Sub AddRow(Table As String, ParamArray Values() As Object)
        Dim Tbl = CLRM.dsCLRM.Tables(Table)
        Dim R = Tbl.NewRow()
        For Each Col As DataColumn In Tbl.Columns
            If Col.DataType Is GetType(Integer) Or Col.DataType Is GetType(Decimal) Then R(Col) = 0
        Next
        For i = 0 To Values.Length - 1 Step 2
            R(CStr(Values(i))) = Values(i + 1)
        Next
        Tbl.Rows.Add(R)
    End Sub

    ''' <summary>Log off and on again in one process: the download refills the client tables (CL001 has restrictions, child rows).</summary>
    <Fact>
    Public Sub SecondLogOnDownloadsTheClientsAgain()
        Dim Server = ServerStandInTests.StartServer()
        Try
            ServerStandInTests.LogOnAs("pass1")
            Dim f As New frmLogOff()
            f.Show()
            f.btnLogOff.PerformClick()
            ServerStandInTests.LogOnAs("pass1")
            Assert.Equal(Init.eLogOnStatus.LOGGED_ON, Init.LogOnStatus)
            Assert.Equal(1, CLRM.dsCLRM.Tables("TradingRestriction").Select("ClientCode = 'CL001'").Length)
        Finally
            Init.NIML_MsgBridge.StopMsgBridge()
            Init.NIML_MsgBridge.DisConnectAll()
            Init.ConnStatus = Init.eConnStatus.NO_STATUS
            Server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub TraderMovedToAnotherGroupAndSaved()
        Dim Data = StandIn()
        Dim f As New frmTraderGroupNew()
        f.Show()
        Assert.Equal("TRD03", f.tvGroup.Nodes("Group002").Nodes(0).Text)

        f.tvGroup.SelectedNode = f.tvGroup.Nodes("Group002").Nodes(0)
        f.btnRemove.PerformClick()
        f.lbTraders.SelectedIndex = f.lbTraders.FindStringExact("TRD03")
        f.tvGroup.SelectedNode = f.tvGroup.Nodes("Group001")
        f.btnAdd.PerformClick()
        f.BtnSet.PerformClick()

        Assert.Equal(1, Data.Traders("TRD03").Group)
        f.Close()
        Dim Again As New frmTraderGroupNew()
        Again.Show()
        Assert.True(Again.tvGroup.Nodes("Group001").Nodes.ContainsKey("TRD03"))
        Again.Close()
        Disconnect()
    End Sub

    ''' <summary>Ticking a trader's admin flag and pressing Set saves the flag; ticking it off again before Set leaves it as it was.</summary>
    <Fact>
    Public Sub TheAdminFlagOfATraderIsSaved()
        Dim Data = StandIn()
        Dim f As New frmTraderGroupNew()
        f.Show()
        f.lbTraders.SelectedIndex = f.lbTraders.FindStringExact("TRD02")
        f.ChkAdminFlag.Checked = True
        f.ValidateChildren()
        f.ChkAdminFlag.Checked = False
        f.ValidateChildren()
        f.lbTraders.SelectedIndex = f.lbTraders.FindStringExact("TRD03")
        f.ChkAdminFlag.Checked = True
        f.ValidateChildren()
        f.BtnSet.PerformClick()

        Assert.True(Data.Traders("TRD03").Admin)
        Assert.False(Data.Traders("TRD02").Admin)
        f.Close()
        Disconnect()
    End Sub

End Class
