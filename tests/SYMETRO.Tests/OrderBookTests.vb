Imports System.Windows.Forms
Imports Server
Imports cMainGrid = SYMETRO.frmPendingOrders.cMainGrid

''' <summary>
''' Orders through frmOrder, the pending order book and the trade book against the trading server
''' stand-in in this process, as trader TRD01 of member MEM01 (PositionTests.StandIn).
''' </summary>
<Collection("Init")>
Public Class OrderBookTests

    ''' <summary>
    ''' Shows the main window and clears the server's broadcast ports. It seeds series 101 at MWArr
    ''' index 1, with index 0 left empty and five BBO entries each. It also builds the CLRM tables
    ''' holding contract 101 (PriceDenom 100) and active client CL001.
    ''' </summary>
    Private Shared Function SetUp() As ServerData
        OrderFormsTests.MainWindow().Show()
        Broadcast.Ports = {0, 0, 0}
        Dim Data = PositionTests.StandIn()
        Init.MWArr = {New Init.tMW With {.BBOArr = New Init.tBBO(4) {}},
                      New Init.tMW With {.SeriesId = 101, .SeriesCode = "GOLDDEC2026", .AssetCode = "GOLD", .Maturity = "DEC 26", .Multiplier = 1, .BBOArr = New Init.tBBO(4) {}}}
        CLRM.dsCLRM = New DataSet
        CLRM.CreateCLRMTables()
        PositionTests.AddRow("Contracts", "ProdId", 1, "ContractId", 101, "Multiplier", 1, "PriceDenom", 100)
        PositionTests.AddRow("ClientLevelMargin", "ClientCode", "CL001", "ClientType", "N", "Status", "A", "TradingLimit", 1000000)
        Return Data
    End Function

    ''' <summary>
    ''' FormType takes the side as B or S, and btnLimit submits a limit order. The form stays open,
    ''' so the caller can read its reply label or close it.
    ''' </summary>
    Private Shared Function PlaceOrder(Side As Char, Client As String, Qty As Integer, Price As Decimal) As frmOrder
        Dim f As New frmOrder With {.FillSeriesId = 101, .FormType = Side}
        f.Show()
        f.cmbClientType.SelectedIndex = 1
        f.ipClientCode.Text = Client
        f.ipOrdQty.Value = Qty
        f.ipOrdPrice.Value = Price
        f.btnLimit.PerformClick()
        Return f
    End Function

    ''' <summary>A delivery buy of CL001 in COTTONDEC2026 (901) from the delivery order entry.</summary>
    Private Shared Sub PlaceDCBuy(Qty As Integer, Price As Decimal)
        ' Series 901 goes at index 1, with index 0 left empty as in MWArr.
        Init.SeriesDCArr = {New Init.tSeries, New Init.tSeries With {.SeriesId = 901, .SeriesCode = "COTTONDEC2026", .ProdId = 2, .PriceDenom = 100, .Multiplier = 1}}
        Dim f As New frmOrderDC With {.FillSeriesId = 901, .FormType = "B"c}
        f.Show()
        f.cmbClientType.SelectedIndex = 1
        f.ipClientCode.Text = "CL001"
        f.ipOrdQty.Value = Qty
        f.ipOrdPrice.Value = Price
        f.btnLimit.PerformClick()
        f.Close()
    End Sub

    Private Shared Function PendingFile() As String
        Return File.ReadAllText(Path.Combine(Init.PathStr, "DL_PEND_ORD.dat"))
    End Function

    <Fact>
    Public Sub BuyOrderShowsInThePendingBookAndIsModifiedThenCancelled()
        Dim Data = SetUp()
        ' The order form is closed at once; the order is read back from the server's data.
        PlaceOrder("B"c, "CL001", 3, 6400D).Close()
        Dim Placed = Data.Orders.Last()
        Assert.Equal("CL001", Placed.ClientCode)
        Assert.Equal(3, Placed.PendQty)
        ' The price 6400.00 with PriceDenom 100 is sent as 640000.
        Assert.Equal(640000, Placed.Price)

        Dim Book As New frmPendingOrders()
        Book.Show()
        Dim Sheet = Book.MainGrid.ActiveSheet
        Assert.Equal(1, Sheet.RowCount)
        Assert.Equal(Placed.OrderId, Sheet.Cells(0, cMainGrid.OrderId).Text)
        Assert.Equal(3, CInt(Sheet.Cells(0, cMainGrid.Quantity).Value))

        ' Change opens frmOrderMod modal; it takes quantity 5 and submits.
        Dim Drive As New Timer With {.Interval = 100}
        ' This is a Windows Forms timer, so it ticks inside the modal loop of frmOrderMod and can
        ' fill the dialog while PerformClick is still waiting for it to close.
        AddHandler Drive.Tick, Sub()
                                   Dim Md = Application.OpenForms.OfType(Of frmOrderMod)().FirstOrDefault()
                                   ' Ticks before the dialog is shown do nothing.
                                   If Md Is Nothing OrElse Not Md.Visible Then Exit Sub
                                   Drive.Stop()
                                   Md.ipOrdQty.Value = 5
                                   Md.btnLimit.PerformClick()
                               End Sub
        Drive.Start()
        Sheet.ActiveRowIndex = 0
        ' The call returns only after the dialog has submitted and closed.
        Book.btnChange.PerformClick()
        Assert.Equal(5, Placed.OrgQty)
        Assert.Equal(5, CInt(Sheet.Cells(0, cMainGrid.Quantity).Value))
        ' The pending file line carries the original and pending quantities, both 5, followed by
        ' the price.
        Assert.Contains("|5|5|640000|", PendingFile())
        Assert.Equal(5, CInt(CLRM.dsCLRM.Tables("Orders").Rows.Find(Placed.OrderId)("PendOrdQty")))

        ' A removal whose reply never comes (a server that reads and does not answer) ends when its
        ' window is closed.
        Dim Lost As New frmPendingOrders()
        Lost.Show()
        Dim Live = Init.NIML_MsgBridge
        ' The listener never accepts or answers. The connection still succeeds, but no reply ever
        ' arrives.
        Dim Silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Silent.Start()
        ' The live bridge is kept in Live and restored after this part of the test.
        Init.NIML_MsgBridge = New MsgBridge()
        Assert.True(Init.NIML_MsgBridge.ConnectTCP("127.0.0.1", CType(Silent.LocalEndpoint, Net.IPEndPoint).Port))
        Dim Closer As New Timer With {.Interval = 300}
        AddHandler Closer.Tick, Sub()
                                    Closer.Stop()
                                    Lost.Close()
                                End Sub
        ' Only the unmended wait is still running when this comes: it hands over a reply.
        Dim LateReply As New Timer With {.Interval = 5000}
        AddHandler LateReply.Tick, Sub()
                                       LateReply.Stop()
                                       ' A zeroed buffer the size of a reply, handed over through
                                       ' Tag.
                                       Lost.Tag = New Byte(Init.RepPacketSize_New - 1) {}
                                   End Sub
        Closer.Start()
        LateReply.Start()
        Lost.MainGrid.ActiveSheet.ActiveRowIndex = 0
        Lost.btnRemove.PerformClick()
        ' The removal returned within the 5 seconds before LateReply fires, so closing the window
        ' after 300 ms ended the wait.
        Assert.True(LateReply.Enabled)
        LateReply.Stop()
        Init.NIML_MsgBridge.DisConnectAll()
        Silent.Stop()
        Init.NIML_MsgBridge = Live

        ' This removal goes through the live bridge. The server answers, and the order leaves the
        ' sheet, the pending file and the CLRM Orders table.
        Book.btnRemove.PerformClick()
        Assert.Equal(-1, Placed.ReasonId)
        Assert.Equal(0, Sheet.RowCount)
        Assert.Equal("", PendingFile())
        Assert.Null(CLRM.dsCLRM.Tables("Orders").Rows.Find(Placed.OrderId))
        Book.Close()
        PositionTests.Disconnect()
    End Sub

    ''' <summary>A delivery buy of CL001 rests below the stand-in's offer in 901; the DC pending book changes and removes it.</summary>
    <Fact>
    Public Sub DeliveryOrderIsModifiedAndCancelledFromTheDeliveryPendingBook()
        Dim Data = SetUp()
        ' The price 21350.00 is sent as 2135000.
        PlaceDCBuy(2, 21350D)
        Dim Placed = Data.Orders.Last()
        Assert.Equal(901, Placed.Con.Id)

        Dim Book As New frmBook(frmBook.eBook.DCPending)
        Book.Show()
        Dim Sheet = Book.MainGrid.ActiveSheet
        Assert.Equal(1, Sheet.RowCount)
        Dim Drive As New Timer With {.Interval = 100}
        AddHandler Drive.Tick, Sub()
                                   Dim Md = Application.OpenForms.OfType(Of frmOrderMod)().FirstOrDefault()
                                   If Md Is Nothing OrElse Not Md.Visible Then Exit Sub
                                   Drive.Stop()
                                   Md.ipOrdQty.Value = 4
                                   Md.btnLimit.PerformClick()
                               End Sub
        Drive.Start()
        Sheet.ActiveRowIndex = 0
        Book.btnChange.PerformClick()
        Assert.Equal(4, Placed.OrgQty)
        ' Column 3 of the delivery pending sheet holds the quantity.
        Assert.Equal(4, CInt(Book.MainGrid.ActiveSheet.Cells(0, 3).Value))
        Assert.StartsWith("901|4|4|2135000|", File.ReadAllText(Path.Combine(Init.PathStr, Init.PendOrdDCFileName)))

        Book.MainGrid.ActiveSheet.ActiveRowIndex = 0
        Book.btnRemove.PerformClick()
        Assert.Equal(-1, Placed.ReasonId)
        Assert.Equal(0, Book.MainGrid.ActiveSheet.RowCount)
        Assert.Equal("", File.ReadAllText(Path.Combine(Init.PathStr, Init.PendOrdDCFileName)))
        Book.Close()
        PositionTests.Disconnect()
    End Sub

    ''' <summary>A delivery buy of CL001 at the stand-in's offer in 901 trades; its 1602 message reaches the delivery trade file.</summary>
    <Fact>
    Public Sub DeliveryTradeReachesTheDeliveryTradeFile()
        SetUp()
        ' Registering the main window's private UMSRouteObj lets the server's trade messages reach
        ' Start's queues.
        Init.NIML_MsgBridge.UMSRouteRegister.Add(GetType(Start).GetProperty("UMSRouteObj", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(OrderFormsTests.MainWindow()))
        PlaceDCBuy(4, 21410D)
        Dim TradeFile = Path.Combine(Init.PathStr, Init.TradeFileDCName)
        PositionTests.WaitUntil(Function() File.Exists(TradeFile))
        Assert.StartsWith("901|", File.ReadAllText(TradeFile))
        ' The trade line holds the quantity 4 and the price 2141000 (21410.00 × 100).
        Assert.Contains("|4|2141000|0|", File.ReadAllText(TradeFile))
        PositionTests.Disconnect()
    End Sub

    ''' <summary>
    ''' A sell of CL002 at 6500.00 rests between the stand-in's bid and offer; a buy of CL001 at the
    ''' same price trades with it. The server's 1602 messages reach Start's queues (as its own
    ''' route does), which write the trade file and take the trade to CLRM.
    ''' </summary>
    <Fact>
    Public Sub CrossingBuyAndSellMakeATradeInTheTradeBookAndTheCLRMPosition()
        Dim Data = SetUp()
        Dim Route = GetType(Start).GetProperty("UMSRouteObj", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(OrderFormsTests.MainWindow())
        Init.NIML_MsgBridge.UMSRouteRegister.Add(Route)
        ' The margin rows give CLRM a contract margin and an open position row for CL001, so the
        ' trade can update NetQty. The index key joins the client, the client type and the
        ' product.
        PositionTests.AddRow("ContractIM", "ContractId", 101, "IMPerc", 5, "ELMPerc", 1, "SMSide", "B", "AppliedPrice", 6500)
        PositionTests.AddRow("ClientOpenPosMargin", "ClientCode", "CL001", "ClientType", "N", "ProductId", 1, "ContractId", 101)
        PositionTests.AddRow("IdxCOPM", "idxKey", "CL001_N_1", "StartPos", 0, "EndPos", 0)

        PlaceOrder("S"c, "CL002", 3, 6500D).Close()
        PlaceOrder("B"c, "CL001", 3, 6500D).Close()
        Dim TradeFile = Path.Combine(Init.PathStr, Init.TradeFileName)
        ' One trade writes two lines, one per side, but only one TradeBook row in CLRM.
        PositionTests.WaitUntil(Function() File.Exists(TradeFile) AndAlso File.ReadAllLines(TradeFile).Length = 2 AndAlso CLRM.dsCLRM.Tables("TradeBook").Rows.Count = 1)

        Dim Book As New frmBook(frmBook.eBook.TradeBook)
        Book.Show()
        Dim Sheet = Book.MainGrid.ActiveSheet
        Assert.Equal(2, Sheet.RowCount)
        For Row = 0 To 1
            Assert.Equal("GOLDDEC2026", Sheet.Cells(Row, 0).Text)
            ' Column 2 holds the side and column 7 the client, so the buy must be CL001's and the
            ' sell CL002's.
            Assert.Equal(If(Sheet.Cells(Row, 2).Text = "B", "CL001", "CL002"), Sheet.Cells(Row, 7).Text)
            Assert.Equal(3, CInt(Sheet.Cells(Row, 3).Value))
            Assert.Equal(6500D, CDec(Sheet.Cells(Row, 4).Value))
        Next
        Assert.Equal(3, CInt(CLRM.dsCLRM.Tables("ClientOpenPosMargin").Rows(0)("NetQty")))
        ' Both orders filled completely, so nothing remains pending.
        Assert.Equal("", PendingFile())
        Book.Close()
        PositionTests.Disconnect()
    End Sub

    ''' <summary>A buy of CL001 that would cross CL001's own resting sell is returned (self match prevention), not traded.</summary>
    <Fact>
    Public Sub CrossingOrderOfTheSameClientIsReturnedWithTheSelfMatchReason()
        Dim Data = SetUp()
        Init.NIML_MsgBridge.UMSRouteRegister.Add(GetType(Start).GetProperty("UMSRouteObj", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(OrderFormsTests.MainWindow()))
        PlaceOrder("S"c, "CL001", 3, 6500D).Close()
        PlaceOrder("B"c, "CL001", 3, 6500D).Close()
        Dim Bought = Data.Orders.Last()
        ' Waits until the returned order file names the buy.
        PositionTests.WaitUntil(Function() File.Exists(Path.Combine(Init.PathStr, "DL_RET_ORD.dat")) AndAlso File.ReadAllText(Path.Combine(Init.PathStr, "DL_RET_ORD.dat")).Contains(Bought.OrderId))

        Dim Book As New frmBook(frmBook.eBook.Returned)
        Book.Show()
        Dim Sheet = Book.MainGrid.ActiveSheet
        Assert.Equal(1, Sheet.RowCount)
        Assert.Equal(Bought.OrderId, Sheet.Cells(0, 10).Text)
        ' Column 6 holds the return reason, 13 here.
        Assert.Equal(13, CInt(Sheet.Cells(0, 6).Value))
        Assert.Empty(Data.Trades)
        Assert.False(File.Exists(Path.Combine(Init.PathStr, Init.TradeFileName)))
        ' Only the resting sell is still pending.
        Assert.Equal(1, PendingFile().Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries).Length)
        Book.Close()
        PositionTests.Disconnect()
    End Sub

    <Fact>
    Public Sub OrderSubmittedToTheBatchIsSentFromBatchOrderEntry()
        Dim Data = SetUp()
        Dim Count = Data.Orders.Count
        Dim f As New frmOrder With {.FillSeriesId = 101, .FormType = "B"c}
        f.Show()
        ' With this box checked, the order is written to the batch file instead of being sent, so
        ' the server's order count stays the same.
        f.chkSubmit2Batch.Checked = True
        f.cmbClientType.SelectedIndex = 1
        f.ipClientCode.Text = "CL001"
        f.ipOrdQty.Value = 2
        f.ipOrdPrice.Value = 6400D
        f.btnLimit.PerformClick()
        f.Close()
        Dim BatchFile = Path.Combine(Init.PathStr, frmBook.BatchFileName())
        ' The batch line holds series, side, quantity, price × 100, retention, a 0 field, client
        ' type and client code.
        Assert.Equal("101|B|2|640000|GFD|0|N|CL001", File.ReadAllText(BatchFile).Trim())
        Assert.Equal(Count, Data.Orders.Count)

        Dim Book As New frmBook(frmBook.eBook.Batch)
        Book.Show()
        Assert.Equal(1, Book.MainGrid.ActiveSheet.RowCount)
        ' Submitting sends each batch row, then empties both the file and the sheet.
        Book.btnSubmit.PerformClick()
        Assert.Equal(Count + 1, Data.Orders.Count)
        Assert.Equal("CL001", Data.Orders.Last().ClientCode)
        Assert.Equal(2, Data.Orders.Last().PendQty)
        Assert.Equal("", File.ReadAllText(BatchFile))
        Assert.Equal(0, Book.MainGrid.ActiveSheet.RowCount)
        Assert.Contains("|2|2|640000|", PendingFile())
        Book.Close()
        PositionTests.Disconnect()
    End Sub

    <Fact>
    Public Sub OrderWithZeroQuantityOrBlankClientCodeIsRefused()
        Dim Data = SetUp()
        Dim Count = Data.Orders.Count
        ' Quantity 0 is refused with Invalid Quantity, and a blank client code is then refused
        ' with Invalid Client.
        Dim f = PlaceOrder("B"c, "CL001", 0, 6400D)
        Assert.Equal("Invalid Quantity", f.lblReplyText.Text.Trim())
        f.ipOrdQty.Value = 3
        f.ipClientCode.Text = ""
        f.btnLimit.PerformClick()
        Assert.Equal("Invalid Client", f.lblReplyText.Text.Trim())
        Assert.Equal(Count, Data.Orders.Count)
        ' A refused order never creates the pending file.
        Assert.False(File.Exists(Path.Combine(Init.PathStr, "DL_PEND_ORD.dat")))
        f.Close()
        PositionTests.Disconnect()
    End Sub

    ''' <summary>
    ''' A trade at the upper price band of GOLDDEC2026 (6500.00 + 5 %, where another member sells)
    ''' hits the circuit: the stand-in's broadcast puts the notice in the main window's event log.
    ''' </summary>
    <Fact>
    Public Sub ATradeAtTheBandLimitPutsTheCircuitNoticeInTheEventLog()
        Dim Data = SetUp()
        Dim Main = OrderFormsTests.MainWindow()
        File.WriteAllText(Path.Combine(Init.PathStr, "Series_Filter.txt"), "")
        Dim Port As Integer
        Using Probe As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, 0))
            Port = CType(Probe.Client.LocalEndPoint, Net.IPEndPoint).Port
        End Using
        ' The main window's bridge listens on the free port, and Broadcast.Ports points the
        ' server's broadcasts there.
        Assert.True(Main.MsgBridge1.ConnectUDP("127.0.0.1", Port, 0, 0))
        Main.MsgBridge1.ConnMITAREN_UDP.StartReceive()
        Broadcast.Ports = {Port, 0, 0}
        ' The server's market is entered under its lock, just as order threads enter it.
        SyncLock Market.Lock
            ' The sell of 1 from another member sits at 682500, which is 6500.00 + 5 % = 6825.00,
            ' the upper band.
            Market.Enter(Data, New Order With {.TraderCode = "TRD21", .MemberCode = "MEM02", .ClientCode = "MM001", .ClientType = "N", .Side = "S",
                                               .OrdType = "L", .Retention = "GFD", .Con = Data.FindContract(101), .OrgQty = 1, .Price = 682500}, Nothing)
        End SyncLock
        ' Ten trade with the resting sell at 6505.00, the eleventh at 6825.00.
        PlaceOrder("B"c, "CL001", 11, 6825D).Close()
        PositionTests.WaitUntil(Function() Main.txtEventLog.Text.Contains("Upper circuit hit in GOLDDEC2026."))
        ' The operator relaxes the band to 7.5 % up and 2.5 % down.
        Dim Gold = Data.FindContract(101)
        ' DPRHigh and DPRLow are in hundredths of a percent: 750 is 7.5 % and 250 is 2.5 %, which
        ' the asserts below read back from SeriesArr(1).
        Gold.DPRHigh = 750 : Gold.DPRLow = 250
        Broadcast.SendCircuitRelaxed(Gold)
        PositionTests.WaitUntil(Function() Main.txtEventLog.Text.Contains("Circuit relaxed in GOLDDEC2026."))
        Assert.Equal(7.5D, Init.SeriesArr(1).DPRPerc_High)
        Assert.Equal(2.5D, Init.SeriesArr(1).DPRPerc_Low)
        ' The listening connection is dropped and the broadcast ports are cleared, so later tests
        ' send no broadcasts.
        Main.MsgBridge1.ConnMITAREN_UDP.DisConnect()
        Broadcast.Ports = {0, 0, 0}
    End Sub

End Class
