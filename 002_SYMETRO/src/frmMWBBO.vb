Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' Market picture of one futures contract: the five best levels and the day's figures, taken from
''' MWArr. The delivery twin is frmMWDCBBO.
''' </summary>
Public Class frmMWBBO
    ''' <summary>
    ''' The contract on show. QueryMWBBO_New looks it up twice: in MWArr through GetMWArrIdx for the
    ''' live figures, and in SeriesArr through FindSeriesArrIndex for the code, price denominator
    ''' and DPR limits.
    ''' </summary>
    Public SeriesId As Integer
    Public Multiplier As Integer
    ''' <summary>
    ''' When set, FormClosing clears this window's MWBBOFormOpenFlag on it.
    ''' </summary>
    Public MWFormRef As frmMarketwatch
    ''' <summary>
    ''' While True, neither Escape nor Cancel closes the window.
    ''' </summary>
    Public QueryFlag As Boolean = False
    Public MWActiveIdx As Integer
    Public TimerStatus As String = ""
    ''' <summary>
    ''' Rewritten on every refresh, so it always points at the SeriesArr entry of the current
    ''' SeriesId.
    ''' </summary>
    Public IdxSeriesArr As Integer

    ''' <summary>
    ''' Column indexes of the depth grid. TotCols is the column count, and ConfBBOGrid uses it as
    ''' ColumnCount and as its loop bound.
    ''' </summary>
    Enum cBBOGrid
        BidQty = 0
        BidPrice = 1
        OfferPrice = 2
        OfferQty = 3
        TotCols = 4
    End Enum

    ''' <summary>
    ''' Saves the window position through Utility.getFormPosition, which Load reads back with
    ''' setFormPosition.
    ''' </summary>
    Private Sub frmMWBBO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If MWFormRef IsNot Nothing Then MWFormRef.MWBBOFormOpenFlag = False
        Call Utility.getFormPosition(Me)
    End Sub

    Private Sub frmMWBBO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown, MyBase.KeyDown
        If e.KeyCode = Keys.Escape And Not QueryFlag Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Position first, then the 5 x 4 layout, then blank cells. The figures arrive only in Shown.
    ''' </summary>
    Private Sub frmMWBBO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Utility.setFormPosition(Me)
        Call ConfBBOGrid()
        Call EmptyGrid()
    End Sub

    ''' <summary>
    ''' Fills the figures once the window is visible, and Refresh paints them before the grid takes
    ''' focus.
    ''' </summary>
    Private Sub frmMWBBO_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call QueryMWBBO_New()
        Me.Refresh()
        BBOGrid.Focus()
    End Sub

    ''' <summary>
    ''' Fills the labels and the depth grid from MWArr; Start.UpdateBBOWnd calls it on every 1707.
    ''' </summary>
    Public Sub QueryMWBBO_New()
        ' A result of -1 means the contract is not in MWArr. The labels and grid then keep what
        ' they showed before.
        Dim Idx As Integer = GetMWArrIdx(Me.SeriesId)
        If Idx = -1 Then Exit Sub

        ' Blanks every label whose name starts with "lbl", so a field skipped below, such as day
        ' high or low, shows empty instead of an older value.
        For Each objctrl As Control In Me.Controls
            If TypeOf objctrl Is Label And Mid(objctrl.Name, 1, 3) = "lbl" Then objctrl.Text = ""
        Next
        IdxSeriesArr = Utility.FindSeriesArrIndex(Me.SeriesId)
        ' Prices are held as integers scaled by PriceDenom. For example, an LTP of 1234500 with PD
        ' 10000 shows as 123.4500.
        Dim PD As Double = SeriesArr(IdxSeriesArr).PriceDenom
        lblSeriesCode.Text = SeriesArr(IdxSeriesArr).SeriesCode
        lblLTP.Text = Format(MWArr(Idx).LastTradePrice / PD, "##,##,##0.0000")
        lblLTQ.Text = MWArr(Idx).LastTradeQty
        ' A time of "00:00:00" or an empty time shows as "N/A".
        LastTrdTime.Text = IIf(MWArr(Idx).LastTrdTime = "00:00:00" Or MWArr(Idx).LastTrdTime = "", "N/A", MWArr(Idx).LastTrdTime)
        ' -9999999 and 9999999 are treated as no high or low yet. The label then stays blank from
        ' the clearing loop.
        If MWArr(Idx).HighPrice > -9999999 Then lblDayHigh.Text = Format(MWArr(Idx).HighPrice / PD, "##,##,##0.0000")
        If MWArr(Idx).LowPrice < 9999999 Then lblDayLow.Text = Format(MWArr(Idx).LowPrice / PD, "##,##,##0.0000")
        lblNoTrades.Text = MWArr(Idx).NoOfTrades
        lblTradeVol.Text = MWArr(Idx).TotVol
        lblBuyDepth.Text = MWArr(Idx).BuyDepth
        lblSellDepth.Text = MWArr(Idx).SellDepth

        ' Rows 0 to 4 match the RowCount of 5 set by ConfBBOGrid. A zero price or quantity leaves
        ' its cell blank, so levels without orders show nothing.
        For I As Integer = 0 To 4
            With BBOGrid.Sheets(0)
                .Cells.Item(I, cBBOGrid.BidQty).Text = IIf(MWArr(Idx).BBOArr(I).BuyQty = 0, "", MWArr(Idx).BBOArr(I).BuyQty)
                .Cells.Item(I, cBBOGrid.BidPrice).Text = IIf(MWArr(Idx).BBOArr(I).BuyPrice = 0, "", Format(MWArr(Idx).BBOArr(I).BuyPrice / PD, "##,##,##0.0000"))
                .Cells.Item(I, cBBOGrid.OfferPrice).Text = IIf(MWArr(Idx).BBOArr(I).SellPrice = 0, "", Format(MWArr(Idx).BBOArr(I).SellPrice / PD, "##,##,##0.0000"))
                .Cells.Item(I, cBBOGrid.OfferQty).Text = IIf(MWArr(Idx).BBOArr(I).SellQty = 0, "", MWArr(Idx).BBOArr(I).SellQty)
            End With
        Next I
        ' DPR percentages are shown with two decimals and are not divided by PD.
        lblDPRHighVal.Text = Format(SeriesArr(IdxSeriesArr).DPRPerc_High, "######0.00")
        lblDPRLowVal.Text = Format(SeriesArr(IdxSeriesArr).DPRPerc_Low, "######0.00")
    End Sub

    ''' <summary>
    ''' Tab, Escape and F2 are given no grid action while the grid or one of its children has focus.
    ''' Tab therefore does not move cells, and F2 does not start editing.
    ''' </summary>
    Public Function ConfBBOGrid()
        Dim QtyType As New NumberCellType, PriceType As New NumberCellType
        Dim imap As InputMap = Me.BBOGrid.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        imap.Put(New Keystroke(Keys.Tab, Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        imap.Put(New Keystroke(Keys.Escape, Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        imap.Put(New Keystroke(Keys.F2, Keys.None), FarPoint.Win.Spread.SpreadActions.None)

        ' Quantity cells are whole numbers up to 999999. Price cells show four decimals with
        ' separators.
        QtyType.DecimalPlaces = 0
        QtyType.MaximumValue = 999999
        PriceType.DecimalPlaces = 4
        PriceType.ShowSeparator = True
        PriceType.MaximumValue = 9999999999.9999

        With BBOGrid.Sheets(0)
            .ColumnHeader.RowCount = 1
            .ColumnCount = cBBOGrid.TotCols
            .RowCount = 5
            Dim Heads() As String = {"Bid Qty", "Bid Price", "Offer Price", "Offer Qty"}
            Dim Widths() As Integer = {85, 110, 110, 85}
            For c As Integer = 0 To cBBOGrid.TotCols - 1
                .ColumnHeader.Cells(0, c).Text = Heads(c)
                .ColumnHeader.Cells(0, c).HorizontalAlignment = CellHorizontalAlignment.Right
                .ColumnHeader.Cells(0, c).VerticalAlignment = CellVerticalAlignment.Center
                .Columns(c).Width = Widths(c)
                .Columns(c).VerticalAlignment = CellVerticalAlignment.Center
                ' Columns 0 and 3 (BidQty and OfferQty) get the quantity type, and columns 1 and 2
                ' the price type.
                .Columns(c).CellType = IIf(c = cBBOGrid.BidQty Or c = cBBOGrid.OfferQty, QtyType, PriceType)
            Next
        End With

        Me.BBOGrid.FocusRenderer = New DefaultFocusIndicatorRenderer(1)
        Call Utility.SetGridRow(Me.BBOGrid, cBBOGrid.BidQty)
    End Function

    ''' <summary>
    ''' Blanks cells over the current RowCount and ColumnCount, so it needs ConfBBOGrid to have run
    ''' first to cover the full 5 x 4 grid.
    ''' </summary>
    Public Function EmptyGrid()
        With BBOGrid.Sheets(0)
            For I As Integer = 0 To .RowCount - 1
                For J As Integer = 0 To .ColumnCount - 1
                    .Cells(I, J).Text = ""
                Next
            Next
        End With
    End Function

    ''' <summary>
    ''' Follows the same rule as Escape: no close while QueryFlag is set.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not QueryFlag Then
            Me.Close()
        End If
    End Sub
End Class
