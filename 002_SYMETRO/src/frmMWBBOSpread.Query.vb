Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' Market picture of a spread contract, from MWArr: the near and the far month's five best levels
''' paired for selling the far month (Sidha Badla: far bids against near offers) and for buying it
''' (Ulta Badla: far offers against near bids), the spreads of those pairs, and close, last trade,
''' change and trend of each leg and of the spread.
''' </summary>
Partial Public Class frmMWBBOSpread
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The trend symbols must be set before SetLeg runs. Then three 5 x 4 grids are built.
    ''' </summary>
    Private Sub frmMWBBOSpread_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Utility.setFormPosition(Me)
        EqualSym = "◄►"
        DownSym = "▼"
        UpSym = "▲"
        ' SellGrid pairs far bids with near offers, and BuyGrid pairs near bids with far offers.
        ' SpreadGrid shows the spread of each pair.
        ConfGrid(SellGrid, {"Bid Qty", "Bid Price", "Offer Price", "Offer Qty"})
        ConfGrid(BuyGrid, {"Bid Qty", "Bid Price", "Offer Price", "Offer Qty"})
        ConfGrid(SpreadGrid, {"Qty", "Spread", "Spread", "Qty"})
    End Sub

    ''' <summary>
    ''' Column widths split the grid evenly by integer division. For example, a Width of 404 with 4
    ''' headings gives (404-4)\4 = 100 each, and any remainder is dropped.
    ''' </summary>
    Private Sub ConfGrid(ByVal Grid As FpSpread, ByVal Heads() As String)
        With Grid.Sheets(0)
            .ColumnHeader.RowCount = 1
            .ColumnCount = Heads.Length
            .RowCount = 5
            For c As Integer = 0 To Heads.Length - 1
                .ColumnHeader.Cells(0, c).Text = Heads(c)
                .ColumnHeader.Cells(0, c).HorizontalAlignment = CellHorizontalAlignment.Right
                .Columns(c).HorizontalAlignment = CellHorizontalAlignment.Right
                .Columns(c).Width = (Grid.Width - 4) \ Heads.Length
            Next
        End With
        Utility.SetGridRow(Grid, 0)
    End Sub

    Private Sub frmMWBBOSpread_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call QueryMWBBO_New()
        Me.Refresh()
        SpreadGrid.Focus()
    End Sub

    ''' <summary>
    ''' Fills the window from MWArr for the spread contract SeriesId and its two legs.
    ''' </summary>
    Public Sub QueryMWBBO_New()
        ' The spread contract must be in SeriesArr, and both of its legs in MWArr. Otherwise
        ' nothing on the window changes.
        Dim SIdx As Integer = FindSeriesArrIndex(SeriesId)
        If SIdx = -1 Then Exit Sub
        Dim Near As Integer = GetMWArrIdx(SeriesArr(SIdx).NearSeriesId)
        Dim Far As Integer = GetMWArrIdx(SeriesArr(SIdx).FarSeriesId)
        If Near = -1 Or Far = -1 Then Exit Sub
        ' The spread contract's denominator scales both legs and the spread alike.
        Dim PD As Double = SeriesArr(SIdx).PriceDenom
        Dim NearCode As String = MWArr(Near).SeriesCode, FarCode As String = MWArr(Far).SeriesCode
        SpreadSeriesName = SeriesArr(SIdx).SeriesCode
        ' Both the buy side and the sell side point at the far leg, so the spread is dealt as the
        ' far month.
        BuySeiresName = FarCode
        SellSeriesName = FarCode
        BuySeriesId = MWArr(Far).SeriesId
        SellSeriesId = MWArr(Far).SeriesId
        lblSpreadSeries.Text = SpreadSeriesName
        lblNearMonthSeries.Text = NearCode
        lblFarMonthSeries.Text = FarCode
        lblSellSeriesCode.Text = "Sell " & FarCode
        lblBuySeriesCode.Text = "Buy " & FarCode
        lblSellBids.Text = FarCode & " Bids"
        lblSellOffers.Text = NearCode & " Offers"
        lblBuyBids.Text = NearCode & " Bids"
        lblBuyOffers.Text = FarCode & " Offers"

        ' Column 1 is far bid minus near offer, and column 2 is far offer minus near bid, each
        ' with the smaller of the two quantities. They are filled only when both prices are above
        ' zero. Example with PD 10000: far bid 1050000 against near offer 1000000 gives 5.0000,
        ' and quantities 30 and 20 give 20.
        For i As Integer = 0 To 4
            Dim N As Init.tBBO = MWArr(Near).BBOArr(i), F As Init.tBBO = MWArr(Far).BBOArr(i)
            SetLevel(SellGrid, i, F.BuyQty, F.BuyPrice, N.SellPrice, N.SellQty, PD)
            SetLevel(BuyGrid, i, N.BuyQty, N.BuyPrice, F.SellPrice, F.SellQty, PD)
            With SpreadGrid.Sheets(0)
                .Cells(i, 0).Text = IIf(F.BuyPrice > 0 And N.SellPrice > 0, Math.Min(F.BuyQty, N.SellQty), "")
                .Cells(i, 1).Text = IIf(F.BuyPrice > 0 And N.SellPrice > 0, Format((F.BuyPrice - N.SellPrice) / PD, "##,##,##0.0000"), "")
                .Cells(i, 2).Text = IIf(F.SellPrice > 0 And N.BuyPrice > 0, Format((F.SellPrice - N.BuyPrice) / PD, "##,##,##0.0000"), "")
                .Cells(i, 3).Text = IIf(F.SellPrice > 0 And N.BuyPrice > 0, Math.Min(F.SellQty, N.BuyQty), "")
            End With
        Next

        ' A leg that has not traded gets 0, and 0 is what SetLeg's Traded flag tests below.
        Dim NearLTP As Integer = IIf(MWArr(Near).NoOfTrades > 0, MWArr(Near).LastTradePrice, 0)
        Dim FarLTP As Integer = IIf(MWArr(Far).NoOfTrades > 0, MWArr(Far).LastTradePrice, 0)
        SetLeg(lblNClosePrice, lblNLTP, lblNChangeOver, lblNTrend, MWArr(Near).ClosePrice, NearLTP, NearLTP <> 0, PD)
        SetLeg(lblFClosePrice, lblFLTP, lblFChangeOver, lblFTrend, MWArr(Far).ClosePrice, FarLTP, FarLTP <> 0, PD)
        ' For the spread, close is far close minus near close and last is FarLTP minus NearLTP. It
        ' counts as traded only when both legs have traded. With PD 10000: closes 1020000 and
        ' 1000000 give 2.0000, and LTPs 1030000 and 1005000 give 2.5000, a change of 0.5000, and
        ' ▲.
        SetLeg(lblClosePrice, lblLTP, lblChangeOver, lblTrend, MWArr(Far).ClosePrice - MWArr(Near).ClosePrice, FarLTP - NearLTP, NearLTP <> 0 And FarLTP <> 0, PD)
    End Sub

    ''' <summary>
    ''' A zero in any argument leaves its cell blank.
    ''' </summary>
    Private Sub SetLevel(ByVal Grid As FpSpread, ByVal Row As Integer, ByVal BidQty As Integer, ByVal BidPrice As Integer, ByVal OfferPrice As Integer, ByVal OfferQty As Integer, ByVal PD As Double)
        With Grid.Sheets(0)
            .Cells(Row, 0).Text = IIf(BidQty = 0, "", BidQty)
            .Cells(Row, 1).Text = IIf(BidPrice = 0, "", Format(BidPrice / PD, "##,##,##0.0000"))
            .Cells(Row, 2).Text = IIf(OfferPrice = 0, "", Format(OfferPrice / PD, "##,##,##0.0000"))
            .Cells(Row, 3).Text = IIf(OfferQty = 0, "", OfferQty)
        End With
    End Sub

    ''' <summary>
    ''' Close, last trade, change from the close and its trend; no last trade leaves those blank.
    ''' </summary>
    Private Sub SetLeg(ByVal lblClose As Label, ByVal lblLast As Label, ByVal lblChange As Label, ByVal lblTrd As Label, ByVal Close As Integer, ByVal Last As Integer, ByVal Traded As Boolean, ByVal PD As Double)
        ' The close is shown even when there is no trade.
        lblClose.Text = Format(Close / PD, "##,##,##0.0000")
        lblLast.Text = IIf(Traded, Format(Last / PD, "##,##,##0.0000"), "")
        lblChange.Text = IIf(Traded, Format((Last - Close) / PD, "##,##,##0.0000"), "")
        ' ▲ when last is above close, ▼ when below, ◄► when equal, and blank when untraded.
        lblTrd.Text = IIf(Not Traded, "", IIf(Last > Close, UpSym, IIf(Last < Close, DownSym, EqualSym)))
        ' The colour is set even when untraded. Last 0 against a positive close gives red on a
        ' blank label.
        lblTrd.ForeColor = IIf(Last < Close, Color.Red, Color.Lime)
    End Sub

    Private Sub frmMWBBOSpread_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And Not QueryFlag Then Me.Close()
    End Sub

    ''' <summary>
    ''' Clears MWBBOSpreadFormOpenFlag on the owner and saves the window position.
    ''' </summary>
    Private Sub frmMWBBOSpread_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MWFormRef IsNot Nothing Then MWFormRef.MWBBOSpreadFormOpenFlag = False
        Call Utility.getFormPosition(Me)
    End Sub

End Class
