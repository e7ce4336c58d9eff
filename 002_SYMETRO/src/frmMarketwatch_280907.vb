''' <summary>
''' Shows the series held in the shared SeriesArr array in a FarPoint Spread grid bound to an
''' in-memory DataTable; this form leaves the price, quantity, spread and deviation columns empty
''' and sets the open-interest and traded counters to zero. On load the table schema is built,
''' FillGrid copies one row per series, the table is bound and sorted on its first column, and
''' ConfMainGrid then formats grid columns by position. Table column order, grid column index and
''' the cMainGrid enum must therefore stay in step. Keyboard handlers provide type-ahead search in
''' the active column, blank-row insert, row hiding and a find dialog, with LastCol and the
''' lblSearch text carrying search state between key presses. Menu handlers pass the table and a
''' list of column names to the column-selection and export forms, and small handlers drive zoom,
''' frozen columns and auto-filter.
''' </summary>
Public Class frmMarketwatch_280907
    ''' <summary>
    ''' Backing store for the grid: Load defines its 31 columns, FillGrid adds the rows, and the
    ''' grid is bound to it; the key handlers, the column-selection dialog and the export forms all
    ''' read this same instance.
    ''' </summary>
    Dim tmpTable As New DataTable
    ''' <summary>
    ''' Grid column index where the type-ahead search was last running; MainGrid_LeaveCell compares
    ''' it with the new column to decide whether to clear lblSearch.
    ''' </summary>
    Private LastCol As Integer
    Private tmpMastCode As String
    Private tmpAutoSortCl As Integer
    Private tmpChange As Boolean
    ''' <summary>
    ''' Passed to the export and column-selection forms as PassEntryName and also used in the XML
    ''' export label text.
    ''' </summary>
    Dim FormName As String = "Clientwise Margin"
    ''' <summary>
    ''' Members run from 0 to 30 in the same order as the DataTable columns created in Load and the
    ''' column indices formatted in ConfMainGrid; TotCols is therefore 31, the column count.
    ''' Reordering a member without moving the matching column breaks that alignment.
    ''' </summary>
    Enum cMainGrid
        SeriesType
        SeriesCode
        SeriesId
        ProductCode
        BuySpread
        BuyPrice
        BuyQty
        SellSpread
        SellPrice
        SellQty
        LastTrdPrice
        ClosePrice
        DeviationPerc
        HighPrice
        LowPrice
        CostOfCarry
        MarketLot
        ProductType
        Maturity
        AssetCode
        AssetValue
        SeriesName
        PrevOpenInt
        OpenInt
        ChangeInOpenInt
        PQF
        TradingUnit
        Multiplier
        VolTraded
        ValTraded
        AvgTrdPrice
        TotCols
    End Enum
    ''' <summary>
    ''' Closes the form; it carries no Handles clause, so it runs only if it is attached elsewhere.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Order matters here: the schema must exist before FillGrid adds rows, the table must be bound
    ''' before ConfMainGrid, which addresses grid columns by index, and those indices exist only
    ''' once binding has created one grid column per table column.
    ''' </summary>
    Private Sub frmMarketwatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tmpcol As New DataColumn

        ' Setting the index raises cmbFrozenColumns_SelectedIndexChanged when the value actually
        ' changes, which leaves no frozen columns and single-cell selection.
        cmbFrozenColumns.SelectedIndex = 0

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SeriesType"
        tmpcol.DataType = System.Type.GetType("System.String")
        ' DataColumn.MaxLength is enforced on assignment, so a value longer than the limit (for
        ' example a 14-character SeriesCode against 13) makes FillGrid throw instead of
        ' truncating.
        tmpcol.MaxLength = 1
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SeriesCode"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 13
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SeriesId"
        tmpcol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ProductCode"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 13
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "BuySpread"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "BuyPrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "BuyQty"
        tmpcol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SellSpread"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SellPrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SellQty"
        tmpcol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "LastTrdPrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ClosePrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "DeviationPerc"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "HighPrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "LowPrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "CostOfCarry"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "MarketLot"
        ' MarketLot is stored as Int16, so a lot value above 32767 coming from SeriesArr fails the
        ' assignment in FillGrid; the grid still displays it with two decimals through
        ' bigCellType.
        tmpcol.DataType = System.Type.GetType("System.Int16")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ProductType"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 4
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "Maturity"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 10
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "AssetCode"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 13
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "AssetValue"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "SeriesName"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 35
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "PrevOpenInt"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "OpenInt"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ChangeInOpenInt"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)


        tmpcol = New DataColumn
        tmpcol.ColumnName = "PQF"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 10
        tmpTable.Columns.Add(tmpcol)


        tmpcol = New DataColumn
        tmpcol.ColumnName = "TradingUnit"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 15
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "Multiplier"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "VolTraded"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ValTraded"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "AvgTrdPrice"
        tmpcol.DataType = System.Type.GetType("System.Decimal")
        tmpTable.Columns.Add(tmpcol)

        ' Rows are added before binding, so the grid receives the full set of rows at once when
        ' DataSource is assigned.
        FillGrid()
        MainGrid.Sheets(0).DataSource = tmpTable
        ' Passing -1 enables header-click sorting on every column, after which the view is sorted
        ' on column 0 (SeriesType); from then on view row and model row indices can differ, which
        ' the Insert key handler accounts for.
        MainGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        MainGrid.Sheets(0).AutoSortColumn(0)
        ConfMainGrid()
        ' Starts the search tracking at column 0 so the first LeaveCell into another column clears
        ' any search text.
        LastCol = 0
    End Sub
    ''' <summary>
    ''' Copies the static series attributes into new DataRows; product-level values (asset code,
    ''' PQF, trading unit) come from lookups keyed by the product id derived from each SeriesId,
    ''' computed once per lookup so three times per row. The function assigns no return value.
    ''' </summary>
    Function FillGrid()
        Dim Cnt As Integer
        Dim tmpRow As DataRow
        ' The upper bound is length minus 3, so the last two array entries are not loaded; with a
        ' 5-element array only indices 0 to 2 become rows, and with 2 or fewer elements the loop
        ' body never runs.
        For Cnt = 0 To SeriesArr.GetLength(0) - 3
            tmpRow = tmpTable.NewRow
            tmpRow("SeriesType") = SeriesArr(Cnt).SeriesType
            tmpRow("SeriesCode") = SeriesArr(Cnt).SeriesCode
            tmpRow("SeriesId") = SeriesArr(Cnt).SeriesId
            tmpRow("ProductCode") = SeriesArr(Cnt).ProdCode
            ' ClosePrice, the open-interest fields and the traded counters start at zero, while
            ' BuyPrice, SellPrice, spreads, quantities, LastTrdPrice, DeviationPerc, High/Low,
            ' CostOfCarry, AssetValue and AvgTrdPrice are never assigned and stay DBNull.
            tmpRow("ClosePrice") = 0.0
            tmpRow("MarketLot") = SeriesArr(Cnt).MarketLot
            tmpRow("ProductType") = SeriesArr(Cnt).ProdType
            tmpRow("Maturity") = SeriesArr(Cnt).SeriesExpDate
            ' Each lookup result must fit the column's MaxLength (13 here, 10 for PQF, 15 for
            ' TradingUnit) or Rows assignment throws.
            tmpRow("AssetCode") = GetAssetCode(GetProductIdfromSeriesId(SeriesArr(Cnt).SeriesId))
            tmpRow("SeriesName") = SeriesArr(Cnt).SeriesName
            tmpRow("PrevOpenInt") = 0
            tmpRow("OpenInt") = 0
            tmpRow("ChangeInOpenInt") = 0
            tmpRow("PQF") = GetProductPQF(GetProductIdfromSeriesId(SeriesArr(Cnt).SeriesId))
            tmpRow("TradingUnit") = GetProductTU(GetProductIdfromSeriesId(SeriesArr(Cnt).SeriesId))
            tmpRow("Multiplier") = SeriesArr(Cnt).Multiplier
            tmpRow("VolTraded") = 0
            tmpRow("ValTraded") = 0
            tmpTable.Rows.Add(tmpRow)
        Next Cnt
    End Function
    ''' <summary>
    ''' Sets header text, width, alignment and number format for grid columns 0 to 30 by hard-coded
    ''' index, then applies the shared row and skin settings. It assumes the sheet is already bound
    ''' to tmpTable so those 31 columns exist.
    ''' </summary>
    Function ConfMainGrid()
        With MainGrid.Sheets(0)
            ' Integer format with no decimals capped at 9,999,999, used for Series Id, Buy Qty and
            ' Sell Qty.
            Dim dblCellType As New FarPoint.Win.Spread.CellType.NumberCellType
            Dim bigCellType As New FarPoint.Win.Spread.CellType.NumberCellType
            dblCellType.DecimalPlaces = 0
            dblCellType.MaximumValue = 9999999
            ' Two-decimal format capped at 99,999,999, used for every price, spread,
            ' open-interest, volume and value column as well as Market Lot and Multiplier.
            bigCellType.DecimalPlaces = 2
            bigCellType.MaximumValue = 99999999

            ' A single header row; the text and alignment set per column below go into row 0 of
            ' that header.
            .ColumnHeader.RowCount = 1
            .ColumnHeader.Cells(0, 0).Text = ""
            .ColumnHeader.Cells(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .ColumnHeader.Cells(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            ' Column 0 holds the one-character SeriesType, so it gets a blank header and a
            ' 20-pixel width.
            .Columns(0).Width = 20
            .Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .Columns(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 1).Text = "Series Code"
            .ColumnHeader.Cells(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(1).Width = 100
            .Columns(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 2).Text = "Series Id"
            .ColumnHeader.Cells(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(2).Width = 70
            .Columns(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            ' Series Id is Int32 in the table but displayed through the capped integer format, so
            ' ids above 9,999,999 exceed the cell type's maximum.
            .Columns(2).CellType = dblCellType

            .ColumnHeader.Cells(0, 3).Text = "Product Code"
            .ColumnHeader.Cells(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(3).Width = 100
            .Columns(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 4).Text = "Buy Spread"
            .ColumnHeader.Cells(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(4).Width = 100
            .Columns(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(4).CellType = bigCellType

            .ColumnHeader.Cells(0, 5).Text = "Buy Price"
            .ColumnHeader.Cells(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(5).Width = 100
            .Columns(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(5).CellType = bigCellType

            .ColumnHeader.Cells(0, 6).Text = "Buy Qty"
            .ColumnHeader.Cells(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(6).Width = 50
            .Columns(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(6).CellType = dblCellType

            .ColumnHeader.Cells(0, 7).Text = "Sell Spread"
            .ColumnHeader.Cells(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(7).Width = 100
            .Columns(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(7).CellType = bigCellType

            .ColumnHeader.Cells(0, 8).Text = "Sell Price"
            .ColumnHeader.Cells(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(8).Width = 100
            .Columns(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(8).CellType = bigCellType

            .ColumnHeader.Cells(0, 9).Text = "Sell Qty"
            .ColumnHeader.Cells(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(9).Width = 50
            .Columns(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(9).CellType = dblCellType

            .ColumnHeader.Cells(0, 10).Text = "Last Trade Price"
            .ColumnHeader.Cells(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(10).Width = 100
            .Columns(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(10).CellType = bigCellType

            .ColumnHeader.Cells(0, 11).Text = "Close Price"
            .ColumnHeader.Cells(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(11).Width = 100
            .Columns(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(11).CellType = bigCellType

            .ColumnHeader.Cells(0, 12).Text = "Deviation %"
            .ColumnHeader.Cells(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(12).Width = 100
            .Columns(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(12).CellType = bigCellType

            .ColumnHeader.Cells(0, 13).Text = "High Price"
            .ColumnHeader.Cells(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(13).Width = 100
            .Columns(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(13).CellType = bigCellType

            .ColumnHeader.Cells(0, 14).Text = "Low Price"
            .ColumnHeader.Cells(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(14).Width = 100
            .Columns(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(14).CellType = bigCellType

            .ColumnHeader.Cells(0, 15).Text = "Cost Of Carry"
            .ColumnHeader.Cells(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(15).Width = 80
            .Columns(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(15).CellType = bigCellType

            .ColumnHeader.Cells(0, 16).Text = "Market Lot"
            .ColumnHeader.Cells(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(16).Width = 70
            .Columns(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            ' Market Lot shares the two-decimal format, so a lot of 50 is shown as 50.00.
            .Columns(16).CellType = bigCellType

            .ColumnHeader.Cells(0, 17).Text = "Prod. Type"
            .ColumnHeader.Cells(0, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(17).Width = 60
            .Columns(17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 18).Text = "Maturity"
            .ColumnHeader.Cells(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(18).Width = 75
            .Columns(18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 19).Text = "Asset Code"
            .ColumnHeader.Cells(0, 19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(19).Width = 100
            .Columns(19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 20).Text = "Asset Value"
            .ColumnHeader.Cells(0, 20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(20).Width = 100
            .Columns(20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(20).CellType = bigCellType

            .ColumnHeader.Cells(0, 21).Text = "Series Name"
            .ColumnHeader.Cells(0, 21).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 21).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(21).Width = 250
            .Columns(21).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(21).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 22).Text = "Prev. Open Int."
            .ColumnHeader.Cells(0, 22).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(22).Width = 90
            .Columns(22).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(22).CellType = bigCellType

            .ColumnHeader.Cells(0, 23).Text = "Open Int."
            .ColumnHeader.Cells(0, 23).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 23).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(23).Width = 75
            .Columns(23).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(23).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(23).CellType = bigCellType

            .ColumnHeader.Cells(0, 24).Text = "Change in Open Int."
            .ColumnHeader.Cells(0, 24).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 24).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(24).Width = 90
            .Columns(24).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(24).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(24).CellType = bigCellType

            .ColumnHeader.Cells(0, 25).Text = "PQF"
            .ColumnHeader.Cells(0, 25).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 25).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(25).Width = 75
            .Columns(25).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(25).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 26).Text = "Trading Unit"
            .ColumnHeader.Cells(0, 26).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, 26).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(26).Width = 90
            .Columns(26).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            .Columns(26).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, 27).Text = "Multiplier"
            .ColumnHeader.Cells(0, 27).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 27).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(27).Width = 80
            .Columns(27).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(27).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(27).CellType = bigCellType

            .ColumnHeader.Cells(0, 28).Text = "Vol. Traded"
            .ColumnHeader.Cells(0, 28).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 28).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(28).Width = 90
            .Columns(28).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(28).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(28).CellType = bigCellType

            .ColumnHeader.Cells(0, 29).Text = "Val. Traded"
            .ColumnHeader.Cells(0, 29).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 29).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(29).Width = 100
            .Columns(29).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(29).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(29).CellType = bigCellType

            .ColumnHeader.Cells(0, 30).Text = "Avg. Trade Price"
            .ColumnHeader.Cells(0, 30).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .ColumnHeader.Cells(0, 30).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(30).Width = 100
            .Columns(30).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(30).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            .Columns(30).CellType = bigCellType

        End With

        ' Called after the per-column settings so that the shared row height and skin are applied
        ' on top of them.
        SetGridRow(MainGrid, 0)
        SetGridSkin(MainGrid)
    End Function
    ''' <summary>
    ''' Handles three keys: Ctrl+F opens the find dialog, Insert adds a blank row above the current
    ''' one, and Delete hides the current row.
    ''' </summary>
    Private Sub MainGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MainGrid.KeyDown
        ' Comparison binds tighter than And, so this reads as Control pressed and the key being F.
        If e.Control And e.KeyCode = Keys.F Then
            MainGrid.SearchWithDialog(MainGrid.ActiveSheetIndex, "", False, False, False, False, 0, 0)
        End If
        Dim tmpRow As DataRow
        ' The new row is created from tmpTable, so it has every column empty and sits in the data
        ' model, not only in the view.
        If e.KeyCode = Keys.Insert Then
            tmpRow = tmpTable.NewRow

            Dim tmpIndex As Integer
            ' The active row is a view index; converting it to a model index places the new
            ' DataRow next to the row the user sees even when the grid is sorted or filtered
            ' differently from the table order.
            tmpIndex = MainGrid.ActiveSheet.GetModelRowFromViewRow(MainGrid.ActiveSheet.ActiveRowIndex)
            tmpTable.Rows.InsertAt(tmpRow, tmpIndex)
            ' After the insert, the active row is set to the grid row that shows the new blank
            ' row.
            MainGrid.ActiveSheet.ActiveRowIndex = MainGrid.ActiveSheet.GetViewRowFromModelRow(tmpIndex)

            ' Restricted merge policy is set on the row that is now active, which is the newly
            ' inserted blank row.
            MainGrid.ActiveSheet.ActiveRow.MergePolicy = FarPoint.Win.Spread.Model.MergePolicy.Restricted

        End If

        ' Delete only hides the grid row; the DataRow stays in tmpTable, so the column-selection
        ' and export forms, which receive tmpTable, still see it.
        If e.KeyCode = Keys.Delete Then
            MainGrid.ActiveSheet.ActiveRow.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Type-ahead search: each typed character is appended to lblSearch and the grid jumps to a
    ''' matching row in the active column; a key that yields no match is dropped from the text, so
    ''' lblSearch holds the longest prefix that found a row.
    ''' </summary>
    Private Sub MainGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainGrid.KeyPress
        ' The active grid column index is used directly as a tmpTable column index, relying on the
        ' grid columns matching the table columns one to one.
        Dim tmpCol As String = tmpTable.Columns(MainGrid.Sheets(0).ActiveColumnIndex).ColumnName
        Select Case e.KeyChar
            ' Backspace removes one character and searches again with the shorter text; on an
            ' empty lblSearch it does nothing.
            Case ChrW(8)
                If lblSearch.Text.Length > 0 Then
                    lblSearch.Text = Strings.Left(lblSearch.Text, lblSearch.Text.Length - 1)
                    Dim tmprow() As DataRow
                    If tmpTable.Columns(tmpCol).DataType.Name = "String" Then
                        ' Single quotes are doubled so the filter string stays valid; typing O'B
                        ' on SeriesName gives SeriesName LIKE 'O''B*' sorted ascending, and the
                        ' first result is the alphabetically lowest value starting with that
                        ' prefix.
                        tmprow = tmpTable.Select(tmpCol & " LIKE '" & lblSearch.Text.Replace("'", "''") & "*' ", tmpCol & " Asc")
                        If tmprow.Length > 0 Then
                            Dim xx, yy As Integer
                            ' The full value of that first DataRow, not the typed prefix, is then
                            ' looked up in the grid within the active column from row 0 to the
                            ' last row, and the first out value becomes the active row.
                            MainGrid.Search(0, tmprow(0).Item(tmpCol), False, True, False, False, 0, MainGrid.Sheets(0).ActiveColumnIndex, MainGrid.Sheets(0).Rows.Count, MainGrid.Sheets(0).ActiveColumnIndex, xx, yy)
                            MainGrid.Sheets(0).ActiveRowIndex = xx
                        End If
                    Else
                        Dim xx, yy As Integer
                        ' Non-string columns skip the DataTable step and search the grid directly
                        ' with the typed text and a different set of search flags; -1 means no row
                        ' was found and the active row is left unchanged.
                        MainGrid.Search(0, lblSearch.Text, False, False, False, True, 0, MainGrid.Sheets(0).ActiveColumnIndex, MainGrid.Sheets(0).Rows.Count, MainGrid.Sheets(0).ActiveColumnIndex, xx, yy)
                        If xx <> -1 Then
                            MainGrid.Sheets(0).ActiveRowIndex = xx
                        End If
                    End If
                End If
                ' Exiting here keeps the backspace character from being appended to lblSearch
                ' below.
                Exit Sub
        End Select

        lblSearch.Text = lblSearch.Text & e.KeyChar
        'Finding the first row with the col value starting with the search text
        If tmpTable.Columns(tmpCol).DataType.Name = "String" Then
            Dim tmprow() As DataRow
            ' DataTable.Select works on the table rows, so rows hidden with the Delete key or by a
            ' grid filter can still be matched here.
            tmprow = tmpTable.Select(tmpCol & " LIKE '" & lblSearch.Text.Replace("'", "''") & "*' ", tmpCol & " Asc")
            If tmprow.Length > 0 Then
                Dim xx, yy As Integer
                MainGrid.Search(0, tmprow(0).Item(tmpCol), False, True, False, False, 0, MainGrid.Sheets(0).ActiveColumnIndex, MainGrid.Sheets(0).Rows.Count, MainGrid.Sheets(0).ActiveColumnIndex, xx, yy)
                MainGrid.Sheets(0).ActiveRowIndex = xx
            Else
                ' With no table row starting with the extended text, the just-added character is
                ' removed again so the next key press continues from the last prefix that matched.
                lblSearch.Text = Strings.Left(lblSearch.Text, lblSearch.Text.Length - 1)
            End If
        Else
            ' Numeric and other non-string columns are matched through the grid's own search on
            ' the typed text in the active column.
            Dim xx, yy As Integer
            MainGrid.Search(0, lblSearch.Text, False, False, False, True, 0, MainGrid.Sheets(0).ActiveColumnIndex, MainGrid.Sheets(0).Rows.Count, MainGrid.Sheets(0).ActiveColumnIndex, xx, yy)
            If xx <> -1 Then
                MainGrid.Sheets(0).ActiveRowIndex = xx
            Else
                ' A failed grid search drops the last character, the same rule as for string
                ' columns.
                lblSearch.Text = Strings.Left(lblSearch.Text, lblSearch.Text.Length - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the type-ahead text only when the user moves to a different column, so moving up and
    ''' down within one column keeps extending the same prefix; for example going from column 1 to
    ''' column 1 on another row keeps the text, while going to column 3 clears it.
    ''' </summary>
    Private Sub MainGrid_LeaveCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles MainGrid.LeaveCell
        ' LastCol is updated only on a column change, so it always records the column the current
        ' lblSearch text belongs to.
        If LastCol = e.NewColumn Then Exit Sub
        lblSearch.Text = ""
        LastCol = e.NewColumn
    End Sub

    ''' <summary>
    ''' The link text doubles as the filter state: "Apply Filter" turns auto-filter on for every
    ''' column from 0 to the last and relabels the link, and any other text turns it off again.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If LinkLabel1.Text = "Apply Filter" Then
            LinkLabel1.Text = "Remove Filter"
            ' Columns(first, last) addresses the whole column range at once, so all columns gain
            ' or lose the filter drop-down together.
            MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = True
        Else
            LinkLabel1.Text = "Apply Filter"
            MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = False
        End If
    End Sub

   
    ''' <summary>
    ''' Builds a two-column list of 30 display names, a checkbox column titled with a single space
    ''' and a ColName column, for grid columns 1 to 30 in grid order (SeriesType at column 0 has no
    ''' entry), then gives it and the market data to the frmColumnSel default instance and shows it
    ''' modally.
    ''' </summary>
    Private Sub mnuColumnSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuColumnSel.Click
        Dim tmpExport As New frmExport
        Dim tmpcol As New DataColumn
        Dim tmpRow As DataRow
        ' VB names ignore case, so this local tmptable hides the form's tmpTable for the rest of
        ' the method. Every tmpTable below is this column-name list; the market data handed to
        ' NewExpGrid and tmpPassTbl is reached as Me.tmpTable.
        Dim tmptable As New DataTable
        Dim i As Integer

        ' The first column has no data type set, so it defaults to String; it receives True for
        ' every row in the loop further down.
        tmpcol = New DataColumn
        tmpcol.ColumnName = " "
        tmptable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ColName"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 50
        tmptable.Columns.Add(tmpcol)

        ' Each row names one grid column; adding, removing or reordering a column in Load needs a
        ' matching change to this list to keep the two in the same order.
        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Series Code"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Series Id"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Product Code"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Buy Spread"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Buy Price"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Buy Qty"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Sell Spread"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Sell Price"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Sell Qty"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Last Trade Price"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Close Price"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Deviation %"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "High Price"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Low Price"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Cost Of Carry"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Market Lot"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Product Type"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Maturity"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Asset Code"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Asset Value"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Series Name"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Previous Open Interest"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Open Interest"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Change in Open Interest"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "PQF"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Trading Unit"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Multiplier"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Volumn Traded"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Value Traded"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Average Trade Price"
        tmptable.Rows.Add(tmpRow)

        ' frmColumnSel is used through its VB default instance, so the values set here persist on
        ' that shared form object between openings.
        With frmColumnSel
            .ExpGrid.Sheets(0).DataSource = tmptable
            ' Every listed column starts out checked.
            For i = 0 To .ExpGrid.Sheets(0).Rows.Count - 1
                .ExpGrid.Sheets(0).Cells(i, 0).Value = True
            Next i
            .PassEntryName = FormName
            ' Me is needed because the local list shadows the field; with it the dialog's second
            ' grid is bound to the live market-data table, including rows hidden with Delete.
            .NewExpGrid.Sheets(0).DataSource = Me.tmpTable
            .tmpPassTbl = Me.tmpTable
        End With
        ' ShowDialog blocks until the dialog closes.
        frmColumnSel.ShowDialog()
    End Sub

    ''' <summary>
    ''' One handler serves six menu items, including the XML, CSV, HTML and PDF export items; sender
    ''' is passed on unchanged to SetExportFlagTrue together with the form name, a three-row column
    ''' list and the market data table.
    ''' </summary>
    Private Sub MnuMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, _
                                                                                                   ExportToHTMLToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, _
                                                                                                   MnuMark.Click, ToolStripMenuItem1.Click
        Dim tmpExport As New frmExport
        Dim tmpcol As New DataColumn
        Dim tmpRow As DataRow
        ' VB names ignore case, so this local tmptable hides the form's tmpTable here too. The
        ' column list passed to SetExportFlagTrue below is this three-row list; the data is Me.tmpTable.
        Dim tmptable As New DataTable
        Dim i As Integer

        tmpcol = New DataColumn
        tmpcol.ColumnName = " "
        tmptable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ColName"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 50
        tmptable.Columns.Add(tmpcol)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Client Type"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Client Code"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "CollateralUsed"
        tmptable.Rows.Add(tmpRow)

        ' The shared frmExport default instance is shown modally after SetExportFlagTrue has been
        ' given the values it needs.
        SetExportFlagTrue(sender, FormName, tmptable, Me.tmpTable)
        frmExport.ShowDialog()
    End Sub

    ''' <summary>
    ''' Carries no Handles clause; the ExportToXmlToolStripMenuItem click is wired to MnuMark_Click.
    ''' It fills the frmExport default instance directly with a three-row column list and XML mode
    ''' flags.
    ''' </summary>
    Private Sub ExportToXmlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpExport As New frmExport
        Dim tmpcol As New DataColumn
        Dim tmpRow As DataRow
        Dim tmptable As New DataTable
        Dim i As Integer

        frmExport.lblExpDet.Text = ""
        frmExport.lblExpDet.Text = "You have chosen  to export " & FormName & " in XML Format......."
        tmpcol = New DataColumn
        tmpcol.ColumnName = " "
        tmptable.Columns.Add(tmpcol)

        tmpcol = New DataColumn
        tmpcol.ColumnName = "ColName"
        tmpcol.DataType = System.Type.GetType("System.String")
        tmpcol.MaxLength = 50
        tmptable.Columns.Add(tmpcol)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Client Type"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "Client Code"
        tmptable.Rows.Add(tmpRow)

        tmpRow = tmptable.NewRow
        tmpRow("ColName") = "CollateralUsed"
        tmptable.Rows.Add(tmpRow)

        ' Every row of the column list is pre-checked before the export form is shown.
        With frmExport
            .ExpGrid.Sheets(0).DataSource = tmptable
            For i = 0 To .ExpGrid.Sheets(0).Rows.Count - 1
                .ExpGrid.Sheets(0).Cells(i, 0).Value = True
            Next i
            .PassEntryName = FormName
            .NewExpGrid.Sheets(0).DataSource = tmpTable
            ' Excel is switched off and XML on, so this export is set to XML.
            .ExcelFlag = False
            .XMLFlag = True
            .tmpPassTbl = tmpTable
        End With
        frmExport.ShowDialog()

    End Sub

    ''' <summary>
    ''' The spinner value is applied directly as the grid's zoom factor, so 1 means normal size.
    ''' </summary>
    Private Sub udZoomFactor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udZoomFactor.ValueChanged
        MainGrid.ZoomFactor = udZoomFactor.Value
    End Sub

    ''' <summary>
    ''' Setting the spinner to 1 raises its ValueChanged handler when the value differs, which in
    ''' turn resets the grid zoom.
    ''' </summary>
    Private Sub lblZoom_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblZoom.LinkClicked
        udZoomFactor.Value = 1
    End Sub

    ''' <summary>
    ''' The selected index is used as the number of frozen leading columns: index 2 keeps columns 0
    ''' and 1 (type and series code) fixed while scrolling.
    ''' </summary>
    Private Sub cmbFrozenColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFrozenColumns.SelectedIndexChanged
        ' With no frozen columns the grid uses single-cell selection; any frozen count switches it
        ' to whole-row selection.
        MainGrid.ActiveSheet.FrozenColumnCount = cmbFrozenColumns.SelectedIndex
        If cmbFrozenColumns.SelectedIndex = 0 Then
            MainGrid.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Else
            MainGrid.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        End If
    End Sub

    ''' <summary>
    ''' Gives the same result as choosing index 0 in cmbFrozenColumns, but the combo box selection
    ''' is left as it was.
    ''' </summary>
    Private Sub mnuUnfreezeCols_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUnfreezeCols.Click
        MainGrid.ActiveSheet.FrozenColumnCount = 0
        MainGrid.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
    End Sub

    ''' <summary>
    ''' Keeps the current selection block displayed after the grid loses focus, for example while a
    ''' menu or dialog is in use.
    ''' </summary>
    Private Sub MainGrid_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainGrid.Leave
        MainGrid.RetainSelectionBlock = True
    End Sub


End Class
