Imports System.Reflection
Imports System.Windows.Forms
Imports FarPoint.Win.Spread

''' <summary>
''' The futures market watch: its layout created, opened and deleted through the program's forms,
''' a market picture broadcast reaching its grid, and the market watch query against the stand-in.
''' </summary>
<Collection("Init")>
Public Class MarketWatchTests

    Private Shared Function Ctl(Of T As Control)(f As Form, Name As String) As T
        ' Searches the form's whole control tree by name and casts the first match; indexing the
        ' result throws when no control has that name.
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>The program's own Start window (My.Forms.Start).</summary>
    Private Shared Function MainWindow() As Start
        ' My.MyProject.Forms is not public, so reflection reads it; its Start property gives the
        ' default instance, the same window every time it is asked for.
        Dim Forms = GetType(Start).Assembly.GetType("SYMETRO.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(Forms.GetType().GetProperty("Start").GetValue(Forms), Start)
    End Function

    Private Shared Function Contract(Id As Integer, Code As String) As Init.tSeries
        ' A futures series with PriceDenom 100, so a raw price of 650000 stands for 6500.00;
        ' ProdCode takes the first four characters of the code, e.g. "GOLD".
        Return New Init.tSeries With {.SeriesId = Id, .SeriesCode = Code, .SeriesName = Code, .SeriesType = "N", .ProdId = 1, .ProdCode = Left(Code, 4), .ProdType = "CF",
                                      .PriceDenom = 100, .Multiplier = 1, .MarketLot = 1, .SeriesExpDate = "2026-12-31"}
    End Function

    ''' <summary>Three futures contracts with a close price, in a fresh PathStr.</summary>
    Private Shared Sub SetUpMasters()
        ' Directory.CreateDirectory returns a DirectoryInfo, whose FullName becomes the folder
        ' every test file is written in.
        Init.PathStr = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "symetro-mw-" & Guid.NewGuid().ToString("N"))).FullName
        ' Entry 0 of each master array is an empty record and the real entries start at index 1.
        Init.ProdArr = {New Init.tProd, New Init.tProd With {.ProdId = 1, .ProdCode = "GOLD", .AssetCode = "GOLD", .PQFactStr = "10 GRAMS", .TreadingUnit = "1 KG"}}
        Init.SeriesArr = {New Init.tSeries, Contract(101, "GOLDDEC2026"), Contract(102, "GOLDFEB2027"), Contract(201, "COTTONJAN2027")}
        ' MWArr is built one to one from SeriesArr, so MWArr(1) belongs to contract 101; every
        ' real contract gets close 650000 and five BBO levels (indexes 0..4).
        Init.MWArr = Init.SeriesArr.Select(Function(S) New Init.tMW With {.SeriesId = S.SeriesId, .SeriesCode = S.SeriesCode, .Multiplier = 1,
                                                                          .ClosePrice = IIf(S.SeriesId = 0, 0, 650000), .BBOArr = New Init.tBBO(4) {}}).ToArray()
        ' A new bridge that nothing has connected, so this setup needs no server.
        Init.NIML_MsgBridge = New MsgBridge()
        MainWindow().Show()
    End Sub

    ''' <summary>Create Market Watch's form: a name, the COTTON contract unticked, Save.</summary>
    Private Shared Sub CreateLayout(Name As String)
        Using Cfg As New frmWMConfig With {.isNewMW = True}
            Cfg.Show()
            Ctl(Of TextBox)(Cfg, "txtMWName").Text = Name
            ' The series grid lists the three contracts in SeriesArr order, so row 2 is contract
            ' 201, the COTTON one.
            Ctl(Of FpSpread)(Cfg, "SeriesGrid").Sheets(0).Cells(2, 0).Value = False
            Ctl(Of Button)(Cfg, "btnConfirm").PerformClick()
        End Using
    End Sub

    Private Shared Function ColumnOf(Grid As FpSpread, ColName As String) As Integer
        ' Finds a column by its Tag rather than by position; First throws when no column has that
        ' tag.
        Return Enumerable.Range(0, Grid.Sheets(0).ColumnCount).First(Function(c) CStr(Grid.Sheets(0).Columns(c).Tag) = ColName)
    End Function

    <Fact>
    Public Sub CreatesOpensAndDeletesAMarketWatch()
        SetUpMasters()
        Dim XmlFile As String = Init.PathStr & "\MWConfig.xml"
        CreateLayout("Metals")
        Assert.Contains("<Name>Metals</Name>", File.ReadAllText(XmlFile))

        ' False opens a futures layout; the delivery test passes True and gets a frmMarketwatchDC.
        Dim MW = CType(MainWindow().OpenMarketWatch("Metals", False), frmMarketwatch)
        Dim Grid = Ctl(Of FpSpread)(MW, "MainGrid")
        Dim Code = ColumnOf(Grid, "ContractCode")
        ' Only visible rows count, so the COTTON contract left out of the layout must not appear.
        Dim Shown = Enumerable.Range(0, Grid.Sheets(0).RowCount).Where(Function(r) Grid.Sheets(0).Rows(r).Visible).Select(Function(r) Grid.Sheets(0).Cells(r, Code).Text)
        Assert.Equal({"GOLDDEC2026", "GOLDFEB2027"}, Shown.ToArray())

        ' Delete Market Watch's form; its question is answered Yes.
        Dim Yes As New Timer With {.Interval = 100}
        AddHandler Yes.Tick, Sub()
                                 For Each Frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                     For Each B In Frm.Controls.OfType(Of Button)().Where(Function(x) x.Text.Replace("&", "") = "Yes")
                                         B.PerformClick()
                                     Next
                                 Next
                             End Sub
        ' The menu click leaves frmMWDel open without blocking, so the next line can find it in
        ' OpenForms.
        MainWindow().DeleteMarketWatchToolStripMenuItem.PerformClick()
        Using Del = Application.OpenForms.OfType(Of frmMWDel)().Single()
            Ctl(Of ComboBox)(Del, "cmbMWName").SelectedItem = "Metals"
            ' The timer only runs around btnQuery's click, so it answers only the question this
            ' click raises.
            Yes.Start()
            Ctl(Of Button)(Del, "btnQuery").PerformClick()
            Yes.Stop()
        End Using
        Assert.DoesNotContain("<Name>Metals</Name>", File.ReadAllText(XmlFile))
        ' Deleting the layout also closes its open market watch window.
        Assert.DoesNotContain(MW, MainWindow().MdiChildren)
    End Sub

    <Fact>
    Public Sub APictureBroadcastChangesTheBestBid()
        SetUpMasters()
        CreateLayout("Bids")
        Dim MW = CType(MainWindow().OpenMarketWatch("Bids", False), frmMarketwatch)
        Dim Grid = Ctl(Of FpSpread)(MW, "MainGrid")

        ' 1707 for contract 101: close 6500.00, one bid level of 7 at 6510.00, a futures segment.
        Dim B(240) As Byte
        BitConverter.GetBytes(237).CopyTo(B, 0)
        BitConverter.GetBytes(1707).CopyTo(B, 4)
        ' The contract id is at 16, and the other fields are placed at fixed distances from it.
        BitConverter.GetBytes(101).CopyTo(B, 16)
        BitConverter.GetBytes(650000).CopyTo(B, 16 + 24)
        BitConverter.GetBytes(651000).CopyTo(B, 16 + 32)
        BitConverter.GetBytes(7).CopyTo(B, 16 + 36)
        BitConverter.GetBytes(1).CopyTo(B, 16 + 79)
        B(240) = Asc("N")
        ' The frame is added straight to the form's route object, with no network involved.
        MW.BCastRouteObj.Add(1707, B)

        Dim Cell = Grid.Sheets(0).Cells(0, ColumnOf(Grid, "BuyPrice"))
        Dim Deadline = Now.AddSeconds(10)
        ' Polls with DoEvents until the grid shows the new bid, or gives up after 10 seconds.
        While Cell.Text <> "6510" And Now < Deadline
            Application.DoEvents()
        End While
        Assert.Equal(6510.0, CDbl(Cell.Value))
        ' MWArr keeps the raw price 651000 while the grid shows it divided by PriceDenom 100.
        Assert.Equal(651000, Init.MWArr(1).BuyPrice)
        MW.Close()
    End Sub

    <Fact>
    Public Sub TheQueryShowsTheStandInsContract()
        Dim Server = ServerStandInTests.StartServer()
        Try
            ' An empty DataSet, so the log-on download fills the CLRM tables from the server.
            CLRM.dsCLRM = New DataSet
            ServerStandInTests.LogOnAs("pass1")
            ' MITAREN_MsgBridge is NIML_MsgBridge, as Start_Load makes them; other tests replace NIML_MsgBridge alone.
            Init.MITAREN_MsgBridge = Init.NIML_MsgBridge
            ' Looks only one level below the top-level menus for the query's menu item.
            MainWindow().MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)()).First(Function(m) m.Name = "TouchlineQueryToolStripMenuItem").PerformClick()
            Dim Query = Application.OpenForms.OfType(Of frmMarketWatchQuery)().First()
            Dim Close = Ctl(Of Label)(Query, "lblClosePrice")
            ' The close price label stays blank until the server answers, so this waits up to 20
            ' seconds.
            Dim Deadline = Now.AddSeconds(20)
            While Close.Text = "" And Now < Deadline
                Application.DoEvents()
            End While
            ' The contract of the active market watch, else the first product's first one; its close
            ' price as the stand-in's data file has it, and the low limit of its daily cap, which
            ' stays where it already lies on a tick.
            Dim Closes As New Dictionary(Of String, String) From {{"COTTONJAN2027", "21500.0000"}, {"GOLDDEC2026", "6500.0000"}, {"GOLDFEB2027", "6550.0000"}}
            Dim Lows As New Dictionary(Of String, String) From {{"COTTONJAN2027", "Low : 20640.0000"}, {"GOLDDEC2026", "Low : 6175.0000"}, {"GOLDFEB2027", "Low : 6223.0000"}}
            ' The series shown depends on which market watch is active, so each possible series
            ' has an expected close price and low limit.
            Dim Series = Ctl(Of ComboBox)(Query, "cmbSeries").Text
            Assert.Equal(Closes(Series), Close.Text)
            Assert.Equal(Lows(Series), Ctl(Of Label)(Query, "lblDailyCapLow").Text)
            Query.Close()
        Finally
            Server.Kill()
            Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON
            Init.ConnStatus = Init.eConnStatus.NO_STATUS
            Init.NIML_MsgBridge.StopMsgBridge()
        End Try
    End Sub

    <Fact>
    Public Sub TheDefaultDeliveryMarketWatchShowsTheStandInsDeliveryContract()
        Dim Server = ServerStandInTests.StartServer()
        Try
            CLRM.dsCLRM = New DataSet
            ' The download asks through MITAREN_MsgBridge, the log-on through NIML_MsgBridge: one bridge, as Start_Load makes them.
            Init.MITAREN_MsgBridge = Init.NIML_MsgBridge
            ServerStandInTests.LogOnAs("pass1")
            ' As at start-up: with no MWDCConfig.xml the default delivery layout is written and listed.
            Utility.AddMenuItemDC()
            ' The first item in the delivery drop-down names the layout that AddMenuItemDC listed;
            ' True asks for the delivery window.
            Dim MW = CType(MainWindow().OpenMarketWatch(MainWindow().ToolStripDropDownButtonDC.DropDownItems(0).Text, True), frmMarketwatchDC)
            Dim Sheet = Ctl(Of FpSpread)(MW, "MainGrid").Sheets(0)
            Assert.Equal("COTTONDEC2026", Sheet.Cells(0, ColumnOf(MW.MainGrid, "ContractCode")).Text)
            ' Each row pairs the delivery contract with a futures contract shown in the
            ' FContractCode column.
            Assert.Equal("COTTONJAN2027", Sheet.Cells(0, ColumnOf(MW.MainGrid, "FContractCode")).Text)
            Assert.Equal(21410.0, CDbl(Sheet.Cells(0, ColumnOf(MW.MainGrid, "SellPrice")).Value))
            MW.Close()
        Finally
            ' The cleanup runs even after a failed assert, so later tests start logged off with
            ' the bridge stopped.
            Server.Kill()
            Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON
            Init.ConnStatus = Init.eConnStatus.NO_STATUS
            Init.NIML_MsgBridge.StopMsgBridge()
        End Try
    End Sub

End Class
