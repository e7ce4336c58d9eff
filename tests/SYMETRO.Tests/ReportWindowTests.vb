Imports System.Windows.Forms

''' <summary>
''' Tests in one xUnit collection never run in parallel, and these share Init's and CLRM's static
''' state.
''' </summary>
<Collection("Init")>
Public Class ReportWindowTests

    ''' <summary>Shows the window (its Shown runs the query) and returns its grid's sheet.</summary>
    Private Shared Function ShownSheet(Frm As Form) As FarPoint.Win.Spread.SheetView
        Frm.Show()
        ' DoEvents runs the pending messages, so the Shown handler's query has filled the grid
        ' before it is read.
        Application.DoEvents()
        Return CType(Frm.Controls.Find("MainGrid", True)(0), FarPoint.Win.Spread.FpSpread).Sheets(0)
    End Function

    <Fact>
    Public Sub TMTradesListsTheTradeBook()
        ' A fresh DataSet and tables, so that TradeBook holds only the one trade added below.
        CLRM.dsCLRM = New DataSet
        CLRM.CreateCLRMTables()
        ' ReDim makes indexes 0 and 1. Entry 0 keeps its defaults, and contract 70 goes in entry
        ' 1.
        ReDim Init.SeriesArr(1)
        Init.SeriesArr(1).SeriesId = 70
        Init.SeriesArr(1).SeriesCode = "GOLDFEB"
        Dim Contract = CLRM.dsCLRM.Tables("Contracts").NewRow
        Contract("ContractId") = 70
        CLRM.dsCLRM.Tables("Contracts").Rows.Add(Contract)
        Dim Client = CLRM.dsCLRM.Tables("ClientLevelMargin").NewRow
        Client("ClientCode") = "C1"
        Client("ClientType") = "C"
        CLRM.dsCLRM.Tables("ClientLevelMargin").Rows.Add(Client)
        Dim Trade = CLRM.dsCLRM.Tables("TradeBook").NewRow
        Trade("ContractId") = 70
        Trade("TradeId") = "T1"
        Trade("ClientCode") = "C1"
        Trade("ClientType") = "C"
        Trade("Quantity") = 5
        CLRM.dsCLRM.Tables("TradeBook").Rows.Add(Trade)
        Using Frm As New frmQR_TMTrades
            Dim Sheet = ShownSheet(Frm)
            Assert.Equal(1, Sheet.RowCount)
            ' Column 0 is expected to hold GOLDFEB, the SeriesArr code of contract 70, and column
            ' 1 the trade id.
            Assert.Equal("GOLDFEB", Sheet.Cells(0, 0).Text)
            Assert.Equal("T1", Sheet.Cells(0, 1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AfterLogOnTheMastersAndTheCalendarShowTheStandInsData()
        ' The Finally below stops the bridge, resets ConnStatus and kills the server process even
        ' when an assertion fails.
        Dim Server = ServerStandInTests.StartServer()
        Try
            ' A fresh dataset: the download clears ClientLevelMargin before its child tables.
            CLRM.dsCLRM = New DataSet
            ServerStandInTests.LogOnAs("pass1")
            ' Using disposes all four windows when the block ends.
            Using Products As New frmQR_ProductMaster, Contracts As New frmQR_SeriesMaster, Insts As New frmQR_InstMaster, Calendar As New frmQR_ExchCalendar
                Assert.Equal("COTTON", ShownSheet(Products).Cells(1, 2).Text)
                Assert.Equal("GOLDFEB2027", ShownSheet(Contracts).Cells(1, 1).Text)
                Assert.Equal("INST02", ShownSheet(Insts).Cells(1, 0).Text)
                Assert.Equal("Custodial Clearing Ltd", ShownSheet(Insts).Cells(1, 5).Text)
                Dim Sheet = ShownSheet(Calendar)
                ' Day first, because LogOnAs set the thread culture to en-IN.
                Assert.Equal("26-01-2027", Sheet.Cells(1, 0).Text)
                Assert.Equal("Republic Day", Sheet.Cells(1, 1).Text)
            End Using
        Finally
            Init.NIML_MsgBridge.StopMsgBridge()
            Init.NIML_MsgBridge.DisConnectAll()
            Init.ConnStatus = Init.eConnStatus.NO_STATUS
            Server.Kill()
        End Try
    End Sub

    ''' <summary>A trade made at the stand-in (in this process) shows in the group trades (1469) and member turnover (1446) windows.</summary>
    <Fact>
    Public Sub GroupTradesAndTurnoverShowATradeMadeInTheTest()
        ' StandIn connects the bridge to an in-process session and fills PathStr and the series
        ' and market arrays.
        Dim Data = PositionTests.StandIn()
        PositionTests.StandInTrade(Data, "CL001", "B", 2, 650500)
        Using Trades As New frmQR_GroupTrades, Turnover As New frmMemberTurnOver
            Dim Sheet = ShownSheet(Trades)
            Assert.Equal(1, Sheet.RowCount)
            Assert.Equal("GOLDDEC2026", Sheet.Cells(0, 1).Text)
            Assert.Equal("CL001", Sheet.Cells(0, 9).Text)
            Sheet = ShownSheet(Turnover)
            Assert.Equal("GOLD", Sheet.Cells(0, 0).Text)
            Assert.Equal(2, CInt(Sheet.Cells(0, 1).Value))
            ' Worked example: the price 650500 over PriceDenom 100 is 6505.00, and 2 lots × 6505 ×
            ' Multiplier 1 gives 13010.
            Assert.Equal(13010, CInt(Sheet.Cells(0, 2).Value))
        End Using
        ' Drops the connection and clears the key, as PositionTests.Disconnect does.
        Init.NIML_MsgBridge.DisConnectAll()
        Init.TheKey = 0
    End Sub

End Class
