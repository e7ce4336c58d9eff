' Builds and fills the market-watch grid when the form loads. The saved settings record for
' MarketWatchName supplies the row colours, column order, visibility and widths, the sort keys,
' the zoom level and the list of series to hide. Table columns are created in display order,
' FillGrid adds one row per series from SeriesArr and the live MWArr values, and the table is
' wrapped in a sorted DataView bound to the Spread sheet. ConfMainGrid then formats the headers
' and columns, and rows are hidden by the series list and by the touchline rule. Grid clicks
' record the time in Start.ALOStartTime, and a double-click also opens the BBO view.
Option Explicit On

Imports SYMETRO.LogHandler
Imports SYMETRO.Utility
Imports SYMETRO.Init
Imports FarPoint.Win.Spread


Partial Public Class frmMarketwatch
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' All column, row and sort setup runs only when a settings record is found for
    ''' MarketWatchName. Without one, only the touchline filter, the copy into MyMWColArr and the
    ''' skin run, and the touchline filter uses whatever TouchLineActFlag already holds.
    ''' </summary>
    Private Sub frmMarketwatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmpColumn As New DataColumn
        Dim tmpDataCol As DataColumn
        Dim MWRec As MWClass
        Dim MWSettObj As New MarketWatchSettings
        Dim sSortCol As String = ""

        MWBBOFormOpenFlag = False
        Me.cmbFrozenColumns.SelectedIndex = 0
        ' MakeMWColArr must run before any MWArrFindByColName or MWArrFindByCurrIdx lookup below,
        ' because those lookups search MWColArr.
        MakeMWColArr()
        LastCol = 0

        Dim i As Integer
        Dim LastContrCol As Integer, LastSpreadCol As Integer, LastTrdCol As Integer
        Dim Loopj As Integer, LCol As Integer, idx As Integer
        Dim PosVal As Integer

        Dim tmparr() As String

        Dim TempStr As String

        TempStr = MarketWatchName
        MWRec = MWSettObj.GetElementByName(TempStr)

        If MWRec Is Nothing = False Then
            ' A SEL_SERIES value of exactly "-1" turns on the touchline filter at the end of this
            ' handler.
            TouchLineActFlag = IIf(MWRec.SEL_SERIES = "-1", True, False)
            If MWRec.IS_DEFAULT = "Y" Then
                SetAsDefToolStripMnuItem.Checked = True
            Else
                SetAsDefToolStripMnuItem.Checked = False
            End If
            ' Each colour string holds six comma-separated numbers: foreground R,G,B, then
            ' background R,G,B. For example, "0,0,0,255,255,255" gives black text on white. A
            ' string with fewer than six fields raises an index error.
            tmparr = MWRec.NOR_ROW_FG_BG_ODD.Split(CChar(","))
            GridDefFG_ODD = Color.FromArgb(Val(tmparr(0)), Val(tmparr(1)), Val(tmparr(2)))
            GridDefBG_ODD = Color.FromArgb(Val(tmparr(3)), Val(tmparr(4)), Val(tmparr(5)))

            tmparr = MWRec.NOR_ROW_FG_BG_EVEN.Split(CChar(","))
            GridDefFG_EVEN = Color.FromArgb(Val(tmparr(0)), Val(tmparr(1)), Val(tmparr(2)))
            GridDefBG_EVEN = Color.FromArgb(Val(tmparr(3)), Val(tmparr(4)), Val(tmparr(5)))

            ' Each entry's position j becomes that column's display index. The entry is a column
            ' name followed by two characters, and the last of these is 1 for visible. For
            ' example, "BuyQty 1" at position 3 gives "BuyQty", shown at position 3. Unknown names
            ' are skipped and keep the ColCurrIdx they already had. An entry shorter than two
            ' characters makes Strings.Left throw.
            tmparr = MWRec.SEL_COLUMNS.Split(CChar(","))
            For j As Integer = 0 To UBound(tmparr)
                Dim x As String = CStr(Strings.Left(tmparr(j), tmparr(j).Length - 2))
                idx = Utility.MWArrFindByColName(x)
                If idx <> -1 Then
                    MWColArr(idx).ColCurrIdx = j
                    MWColArr(idx).ColVisible = IIf(Val(Strings.Right(tmparr(j), 1)) = 1, True, False)
                End If
            Next

            Dim objColumn As SheetView = Me.MainGrid.Sheets(0)
            Dim arrSplit() As String
            Dim ColWidth As Integer
            ' Each per-column setting string is comma-separated, and its second-to-last field is
            ' the width. For example, "a,b,80,1" gives width 80. The whole string goes into
            ' ColorArr and the width into MWColArr, both at the same fixed slot, so slots 0 to 30
            ' follow this fixed list and not the display order. A non-numeric width makes CInt
            ' throw.
            arrSplit = MWRec.ContractType.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(0) = MWRec.ContractType
            MWColArr(0).ColWidth = ColWidth


            arrSplit = MWRec.ContractCode.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(1) = MWRec.ContractCode
            MWColArr(1).ColWidth = ColWidth

            arrSplit = MWRec.ContractId.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(2) = MWRec.ContractId
            MWColArr(2).ColWidth = ColWidth

            arrSplit = MWRec.ProductCode.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(3) = MWRec.ProductCode
            MWColArr(3).ColWidth = ColWidth

            arrSplit = MWRec.BuySpread.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(4) = MWRec.BuySpread
            MWColArr(4).ColWidth = CInt(ColWidth)

            arrSplit = MWRec.BuyPrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(5) = MWRec.BuyPrice
            MWColArr(5).ColWidth = ColWidth

            arrSplit = MWRec.BuyQty.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(6) = MWRec.BuyQty
            MWColArr(6).ColWidth = ColWidth

            arrSplit = MWRec.SellSpread.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(7) = MWRec.SellSpread
            MWColArr(7).ColWidth = CInt(ColWidth)

            arrSplit = MWRec.SellPrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(8) = MWRec.SellPrice
            MWColArr(8).ColWidth = ColWidth

            arrSplit = MWRec.SellQty.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(9) = MWRec.SellQty
            MWColArr(9).ColWidth = ColWidth

            arrSplit = MWRec.LastTrdPrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(10) = MWRec.LastTrdPrice
            MWColArr(10).ColWidth = ColWidth

            arrSplit = MWRec.ClosePrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(11) = MWRec.ClosePrice
            MWColArr(11).ColWidth = ColWidth

            arrSplit = MWRec.DeviationPerc.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(12) = MWRec.DeviationPerc
            MWColArr(12).ColWidth = ColWidth

            arrSplit = MWRec.HighPrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(13) = MWRec.HighPrice
            MWColArr(13).ColWidth = ColWidth

            arrSplit = MWRec.LowPrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(14) = MWRec.LowPrice
            MWColArr(14).ColWidth = ColWidth

            arrSplit = MWRec.CostOfCarry.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(15) = MWRec.CostOfCarry
            MWColArr(15).ColWidth = ColWidth

            arrSplit = MWRec.MarketLot.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(16) = MWRec.MarketLot
            MWColArr(16).ColWidth = ColWidth

            arrSplit = MWRec.ProductType.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(17) = MWRec.ProductType
            MWColArr(17).ColWidth = ColWidth

            arrSplit = MWRec.Maturity.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(18) = MWRec.Maturity
            MWColArr(18).ColWidth = ColWidth

            arrSplit = MWRec.UnderlyingCode.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(19) = MWRec.UnderlyingCode
            MWColArr(19).ColWidth = ColWidth

            arrSplit = MWRec.UnderlyingValue.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(20) = MWRec.UnderlyingValue
            MWColArr(20).ColWidth = ColWidth


            arrSplit = MWRec.ContractName.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(21) = MWRec.ContractName
            MWColArr(21).ColWidth = ColWidth

            arrSplit = MWRec.PrevOpenInt.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(22) = MWRec.PrevOpenInt
            MWColArr(22).ColWidth = ColWidth


            arrSplit = MWRec.OpenInt.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(23) = MWRec.OpenInt
            MWColArr(23).ColWidth = ColWidth


            arrSplit = MWRec.ChangeInOpenInt.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(24) = MWRec.ChangeInOpenInt
            MWColArr(24).ColWidth = ColWidth

            arrSplit = MWRec.PQF.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(25) = MWRec.PQF
            MWColArr(25).ColWidth = ColWidth

            arrSplit = MWRec.TradingUnit.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(26) = MWRec.TradingUnit
            MWColArr(26).ColWidth = ColWidth

            arrSplit = MWRec.Multiplier.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(27) = MWRec.Multiplier
            MWColArr(27).ColWidth = ColWidth

            arrSplit = MWRec.VolTraded.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(28) = MWRec.VolTraded
            MWColArr(28).ColWidth = ColWidth

            arrSplit = MWRec.ValTraded.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(29) = MWRec.ValTraded
            MWColArr(29).ColWidth = ColWidth

            arrSplit = MWRec.AvgTrdPrice.Split(CChar(","))
            ColWidth = CInt(arrSplit(arrSplit.Length - 2))
            Me.ColorArr(30) = MWRec.AvgTrdPrice
            MWColArr(30).ColWidth = ColWidth

            'Zoom Factor
            tmpZoomLevel = CInt(Val(MWRec.ZOOMLEVEL))

            objColumn = Nothing
            ' Walks the display positions in order and maps each one to its MWColArr slot.
            ' Positions that no column claims are skipped, so table column k always matches grid
            ' column k as ConfMainGrid lays them out. Type.GetType reads the type name string, and
            ' only String columns get a MaxLength.
            For i = 0 To MWColArr.Length - 1
                PosVal = Utility.MWArrFindByCurrIdx(i)
                If PosVal = -1 Then Continue For
                tmpColumn = New DataColumn
                tmpColumn.ColumnName = MWColArr(PosVal).ColName
                tmpColumn.DataType() = Type.GetType(MWColArr(PosVal).ColDataType)
                If MWColArr(PosVal).ColDataType = "System.String" Then tmpColumn.MaxLength = MWColArr(PosVal).ColDataSize
                tmpColumn.AllowDBNull() = MWColArr(PosVal).ColAllowDBNull
                tmpTable.Columns.Add(tmpColumn)
            Next

            'Update Asset Close price in MWColArr array.
            UpdateAssetCloseInMWArr()

            ' Needs the columns above to exist already, because FillGrid writes to rows by column
            ' name and a name missing from tmpTable throws.
            Call FillGrid()
            tmpDataView = New DataView(tmpTable)


            ' Up to four sort keys are joined with commas in priority order, and empty ones are
            ' skipped. For example, SortStr1 "ContractCode", SortStr2 "" and SortStr3 "BuyPrice"
            ' give "ContractCode,BuyPrice". Each key is also shown in its combo box.
            If MWRec.SortStr1 <> "" Then
                sSortCol = MWRec.SortStr1
                Me.ToolStripComboBox1.Text = MWRec.SortStr1
            End If
            If MWRec.SortStr2 <> "" Then
                If sSortCol <> "" Then sSortCol = sSortCol & ","
                sSortCol = sSortCol & MWRec.SortStr2
                Me.ToolStripComboBox2.Text = MWRec.SortStr2
            End If
            If MWRec.SortStr3 <> "" Then
                If sSortCol <> "" Then sSortCol = sSortCol & ","
                sSortCol = sSortCol & MWRec.SortStr3
                Me.ToolStripComboBox3.Text = MWRec.SortStr3
            End If
            If MWRec.SortStr4 <> "" Then
                If sSortCol <> "" Then sSortCol = sSortCol & ","
                sSortCol = sSortCol & MWRec.SortStr4
                Me.ToolStripComboBox4.Text = MWRec.SortStr4
            End If

            tmpDataView.Sort = sSortCol

            ' Binds the view first so that ConfMainGrid formats columns that already exist on the
            ' sheet.
            Me.MainGrid.Sheets(0).DataSource = tmpDataView
            ConfMainGrid()

            ' Makes every row visible before the two filters below hide rows.
            For i = Me.MainGrid.Sheets(0).Rows.Count - 1 To 0 Step -1
                Me.MainGrid.Sheets(0).Rows(i).Visible = True
            Next

            ' Populate Pick list before it gets modified
            ' Pick list is in MWRec.SEL_SERIES
            Dim sSeriesArray() As String
            ' Each field is compared to the ContractCode cell text by exact, case-sensitive match,
            ' and matching rows are hidden. When SEL_SERIES is "-1", only rows whose code reads
            ' "-1" would match.
            sSeriesArray = MWRec.SEL_SERIES.Split(CChar(","))

            ' Apply Contract Code Filter
            LCol = Utility.MWArrFindByColName("ContractCode")
            If LCol <> -1 Then
                ' Converts the MWColArr slot into the grid column index, because grid columns
                ' follow display order.
                LCol = MWColArr(LCol).ColCurrIdx
                For i = Me.MainGrid.Sheets(0).Rows.Count - 1 To 0 Step -1
                    For Loopj = 0 To sSeriesArray.Length - 1
                        If Me.MainGrid.Sheets(0).Cells(i, LCol).Text() = sSeriesArray(Loopj) Then
                            Me.MainGrid.Sheets(0).Rows(i).Visible = False
                        End If
                    Next
                Next
            End If
            ' Every table column name is offered in all four sort combo boxes, in display order.
            For Each tmpDataCol In tmpTable.Columns
                Me.ToolStripComboBox1.Items.Add(tmpDataCol.ColumnName)
                Me.ToolStripComboBox2.Items.Add(tmpDataCol.ColumnName)
                Me.ToolStripComboBox3.Items.Add(tmpDataCol.ColumnName)
                Me.ToolStripComboBox4.Items.Add(tmpDataCol.ColumnName)
            Next

            ' Val turns a non-numeric zoom level into 0. A value outside the NumericUpDown's
            ' Minimum and Maximum raises an exception.
            udZoomFactor.Value = Val(MWRec.ZOOMLEVEL)
            If MWRec.IS_DEFAULT = "Y" Then
                SetAsDefToolStripMnuItem.Checked = True
            Else
                SetAsDefToolStripMnuItem.Checked = False
            End If
        End If
        ' Hides rows whose last trade price, buy quantity and sell quantity cells are all empty
        ' and whose open interest reads as zero. Slot 23 is the OpenInt slot, as filled above. If
        ' any of the three name lookups returns -1, indexing MWColArr with it throws.
        If TouchLineActFlag = True Then
            LastTrdCol = MWArrFindByColName("LastTrdPrice")
            LastContrCol = MWArrFindByColName("BuyQty")
            LastSpreadCol = MWArrFindByColName("SellQty")

            For i = 0 To (Me.MainGrid.Sheets(0).Rows.Count - 1)
                ' If Last Trade Price, Buy Qty and Sell Qty is Null and OI is Zero (that is to filter Expired series + Diabled Series)
                If String.IsNullOrEmpty(Me.MainGrid.Sheets(0).Cells(i, MWColArr(LastTrdCol).ColCurrIdx).Text) And String.IsNullOrEmpty(Me.MainGrid.Sheets(0).Cells(i, MWColArr(LastContrCol).ColCurrIdx).Text) And String.IsNullOrEmpty(Me.MainGrid.Sheets(0).Cells(i, MWColArr(LastSpreadCol).ColCurrIdx).Text) And Val(Me.MainGrid.Sheets(0).Cells(i, MWColArr(23).ColCurrIdx).Text) = 0 Then
                    Me.MainGrid.Sheets(0).Rows(i).Visible = False
                End If
            Next
        End If

        ' MyMWColArr must be at least as long as MWColArr, or CopyTo throws.
        MWColArr.CopyTo(MyMWColArr, 0)

        SetMarketWatchGridSkin(MainGrid)
    End Sub

    ''' <summary>
    ''' Adds one table row per series, starting at index 1, so SeriesArr(0) never gets a row. r_ind
    ''' is the matching MWArr index for the series' live values. Prices there are integers scaled by
    ''' PriceDenom. For example, a BuyPrice of 123450 with a PriceDenom of 100 shows as 1234.5.
    ''' Fields left unset stay DBNull and show as empty cells.
    ''' </summary>
    Function FillGrid()
        Dim i As Integer

        For i = 1 To SeriesArr.GetLength(0) - 1
            Dim r_ind As Integer = FindSeriesId(SeriesArr(i).SeriesId)

            Dim NewRow As DataRow = tmpTable.NewRow
            NewRow("ContractType") = SeriesArr(i).SeriesType
            NewRow("ContractCode") = SeriesArr(i).SeriesCode
            NewRow("ContractId") = SeriesArr(i).SeriesId
            NewRow("ProductCode") = SeriesArr(i).ProdCode
            NewRow("MarketLot") = SeriesArr(i).MarketLot
            NewRow("ProductType") = SeriesArr(i).ProdType
            NewRow("Maturity") = SeriesArr(i).SeriesExpDate
            NewRow("UnderlyingCode") = GetAssetCode(GetProductIdfromSeriesId(SeriesArr(i).SeriesId))
            ' "Underlying value" code put elsewhere.
            NewRow("ContractName") = SeriesArr(i).SeriesName
            NewRow("PQF") = GetProductPQF(GetProductIdfromSeriesId(SeriesArr(i).SeriesId))
            NewRow("TradingUnit") = GetProductTU(GetProductIdfromSeriesId(SeriesArr(i).SeriesId))
            NewRow("Multiplier") = SeriesArr(i).Multiplier
            NewRow("VolTraded") = 0
            NewRow("ValTraded") = 0

            ' The underlying value is set only when positive, so zero or negative values leave the
            ' cell empty.
            If MWArr(r_ind).AssetValue > 0 Then
                NewRow("UnderlyingValue") = CDbl(MWArr(r_ind).AssetValue / CDbl(SeriesArr(i).PriceDenom))
            End If

            ' Bid, ask and trade figures are set only for non-spread series that have a nonzero
            ' close price. Spread series get theirs from their legs further down. A zero bid or
            ' ask is treated as no quote, and its price and quantity cells stay empty.
            If MWArr(r_ind).ClosePrice <> 0 And SeriesArr(i).SeriesType <> "S" Then
                If MWArr(r_ind).BuyPrice <> 0 Then
                    NewRow("BuyPrice") = CDbl(MWArr(r_ind).BuyPrice / CDbl(SeriesArr(i).PriceDenom))
                    NewRow("BuyQty") = MWArr(r_ind).BuyQty
                End If
                If MWArr(r_ind).SellPrice <> 0 Then
                    NewRow("SellPrice") = CDbl(MWArr(r_ind).SellPrice / CDbl(SeriesArr(i).PriceDenom))
                    NewRow("SellQty") = MWArr(r_ind).SellQty
                End If
                If MWArr(r_ind).LastTradePrice <> 0 Then
                    ' Last price, deviation, high and low need at least one trade, but the traded
                    ' volume and value are set whenever the last price is nonzero. The deviation
                    ' uses raw prices on both sides, so PriceDenom cancels out. For example, a
                    ' last price of 10500 against a close of 10000 gives 5.
                    If MWArr(r_ind).NoOfTrades > 0 Then
                        NewRow("LastTrdPrice") = CDbl(MWArr(r_ind).LastTradePrice / CDbl(SeriesArr(i).PriceDenom))
                        NewRow("DeviationPerc") = CDbl(((MWArr(r_ind).LastTradePrice - MWArr(r_ind).ClosePrice) * 100) / CDbl(MWArr(r_ind).ClosePrice))
                        NewRow("HighPrice") = CDbl(MWArr(r_ind).HighPrice / CDbl(SeriesArr(i).PriceDenom))
                        NewRow("LowPrice") = CDbl(MWArr(r_ind).LowPrice / CDbl(SeriesArr(i).PriceDenom))
                    End If
                    NewRow("VolTraded") = MWArr(r_ind).TotVol
                    NewRow("ValTraded") = CDbl(MWArr(r_ind).TotValue / 100)

                    ' The average is TotValue / (TotVol × 100 × Multiplier), rounded to two
                    ' places. For example, 1,000,000 / (50 × 100 × 2) = 100. A zero volume leaves
                    ' the cell empty.
                    If MWArr(r_ind).TotVol <> 0 Then NewRow("AvgTrdPrice") = Math.Round(CDec(MWArr(r_ind).TotValue / (MWArr(r_ind).TotVol * 100 * MWArr(r_ind).Multiplier)), 2)

                End If
            End If
            ' The close price is filled for every series type, including spreads.
            If MWArr(r_ind).ClosePrice <> 0 Then
                NewRow("ClosePrice") = CDbl(MWArr(r_ind).ClosePrice / CDbl(SeriesArr(i).PriceDenom))
            End If
            NewRow("PrevOpenInt") = MWArr(r_ind).PrevOpenInt
            NewRow("OpenInt") = MWArr(r_ind).OpenInt
            NewRow("ChangeInOpenInt") = MWArr(r_ind).OpenInt - MWArr(r_ind).PrevOpenInt

            ' A spread series ("S") takes its quotes from its near and far leg series, which are
            ' found through FindSeriesId, and r_ind is restored afterwards. CInt rounds the leg
            ' prices to whole raw units.
            If SeriesArr(i).SeriesType = "S" Then
                Dim tmpr_ind As Integer = r_ind
                Dim NearHighBid As Integer
                Dim NearLowOffer As Integer
                Dim NearHighBidQty As Integer
                Dim NearLowOfferQty As Integer
                Dim NearSeriesLTP As Integer
                ' If LTP 0, "" will be displayed in Grid
                Dim FarHighBid As Integer
                Dim FarLowOffer As Integer
                Dim FarHighBidQty As Integer
                Dim FarLowOfferQty As Integer
                Dim FarSeriesLTP As Integer
                ' If LTP 0, "" will be displayed in Grid

                r_ind = FindSeriesId(SeriesArr(i).NearSeriesId)
                NearLowOffer = CInt(MWArr(r_ind).SellPrice)
                NearHighBid = CInt(MWArr(r_ind).BuyPrice)
                NearLowOfferQty = MWArr(r_ind).BuyQty
                NearHighBidQty = MWArr(r_ind).SellQty
                ' A leg's last price counts only if that leg has traded; otherwise it is 0 and
                ' fails the greater-than-zero test below.
                NearSeriesLTP = CInt(IIf(MWArr(r_ind).NoOfTrades > 0, MWArr(r_ind).LastTradePrice, 0))

                r_ind = FindSeriesId(SeriesArr(i).FarSeriesId)
                FarLowOffer = CInt(MWArr(r_ind).SellPrice)
                FarHighBid = CInt(MWArr(r_ind).BuyPrice)
                FarLowOfferQty = MWArr(r_ind).BuyQty
                FarHighBidQty = MWArr(r_ind).SellQty
                FarSeriesLTP = CInt(IIf(MWArr(r_ind).NoOfTrades > 0, MWArr(r_ind).LastTradePrice, 0))

                ' Reset variables
                r_ind = tmpr_ind
                ' Also thing we can do is getting both rates in decimals and performing division in decimal.
                ' So, that there is no rate loss because of integer operation

                If FarLowOffer > 0 And NearHighBid > 0 Then
                    NewRow("SellSpread") = "[" & Format((FarLowOffer - NearHighBid) / SeriesArr(i).PriceDenom, "####0.0000") & "]"
                    If EnableSpreadFlag Then
                        NewRow("SellPrice") = Format((FarLowOffer - NearHighBid) / SeriesArr(i).PriceDenom, "####0.0000")
                        NewRow("SellQty") = Math.Min(FarHighBidQty, NearLowOfferQty)
                    End If
                Else
                    ' With no two-sided quote, the spread text is blanked, and when the flag is
                    ' set the price and quantity are forced to DBNull.
                    NewRow("SellSpread") = ""
                    If EnableSpreadFlag Then
                        NewRow("SellPrice") = DBNull.Value
                        NewRow("SellQty") = DBNull.Value
                    End If
                End If

                ' Mirrors the sell side: the buy spread is the far bid minus the near offer, with
                ' the same bracketed text, flag handling and quantity minimum.
                If FarHighBid > 0 And NearLowOffer > 0 Then
                    NewRow("BuySpread") = "[" & Format((FarHighBid - NearLowOffer) / SeriesArr(i).PriceDenom, "####0.0000") & "]"
                    If EnableSpreadFlag Then
                        NewRow("BuyPrice") = Format((FarHighBid - NearLowOffer) / SeriesArr(i).PriceDenom, "####0.0000")
                        NewRow("BuyQty") = Math.Min(FarLowOfferQty, NearHighBidQty)
                    End If
                Else
                    NewRow("BuySpread") = ""
                    If EnableSpreadFlag Then
                        NewRow("BuyPrice") = DBNull.Value
                        NewRow("BuyQty") = DBNull.Value
                    End If
                End If

                ' The spread's last price is the far leg's last price minus the near leg's, and is
                ' shown only with the flag set and both legs traded; otherwise it is cleared.
                If EnableSpreadFlag And FarSeriesLTP > 0 And NearSeriesLTP > 0 Then
                    NewRow("LastTrdPrice") = Format((FarSeriesLTP - NearSeriesLTP) / SeriesArr(i).PriceDenom, "####0.0000")
                Else
                    NewRow("LastTrdPrice") = DBNull.Value    'So that Nothing will be displayed in grid
                End If
            End If

            tmpTable.Rows.Add(NewRow)
        Next    ' array iteration
    End Function

    ''' <summary>
    ''' Formats the bound sheet. Each grid column i is matched to its MWColArr slot by display
    ''' position and gets its header text, alignment, width, visibility and column name as the Tag.
    ''' Only columns with ColScale 4 get a numeric cell type, with four decimals and a cap of
    ''' 9999999999.9999; all other columns keep the sheet's default cell type.
    ''' </summary>
    Function ConfMainGrid()
        'Table creation code are eliminated From Here and 
        'It is shifted to frmMarketwatch_Load() 
        dim ObjNumCellTypeQty as new FarPoint.Win.Spread.CellType.NumberCellType()
        dim ObjNumCellTypePrice as new FarPoint.Win.Spread.CellType.NumberCellType()
        dim ObjNumCellTypeVal as new FarPoint.Win.Spread.CellType.NumberCellType()
        ObjNumCellTypeQty.DecimalPlaces=0
        ObjNumCellTypeQty.MaximumValue=9999999
        ObjNumCellTypePrice.DecimalPlaces=2
        ObjNumCellTypePrice.MaximumValue=99999999
        ObjNumCellTypeVal.DecimalPlaces=4
        ObjNumCellTypeVal.MaximumValue=9999999999.9999
        dim i,j AS integer
        With Me.MainGrid.Sheets(0)
            .ColumnHeader.RowCount = 1
            For i = 0 To MWColArr.Length - 1
                j = Utility.MWArrFindByCurrIdx(i)
                If j = -1 Then Continue For
                .ColumnHeader.Cells(0, i).Text() = MWColArr(j).ColDesc
                ' Numeric columns are right-aligned in both the header and the cells; all other
                ' columns are left-aligned.
                .ColumnHeader.Cells(0, i).HorizontalAlignment() = CInt(IIf(MWColArr(j).ColType = eMWColType.NUMERIC, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left))
                .ColumnHeader.Cells(0, i).VerticalAlignment() = CellVerticalAlignment.Center
                .Columns(i).Width = MWColArr(j).ColWidth
                .Columns(i).HorizontalAlignment() = CInt(IIf(MWColArr(j).ColType = eMWColType.NUMERIC, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left))
                .Columns(i).VerticalAlignment() = CellVerticalAlignment.Center
                .Columns(i).Visible = MWColArr(j).ColVisible
                .Columns(i).Tag = MWColArr(j).ColName
                If MWColArr(j).ColScale = 4 Then
                    .Columns(i).CellType = ObjNumCellTypeVal
                End If
            Next
        End With


        ' The market-watch skin is applied after the generic skin, and the Load handler applies it
        ' once more at the end.
        Call SetGridRow(Me.MainGrid, 0)
        Call SetGridSkin(Me.MainGrid)
        SetMarketWatchGridSkin(MainGrid)
    End Function

    ''' <summary>
    ''' Any cell click stores the current time in Start.ALOStartTime.
    ''' </summary>
    Private Sub MainGrid_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles MainGrid.CellClick
        Start.ALOStartTime = Now
    End Sub

    ''' <summary>
    ''' A double-click stamps the same time as a single click and then calls OpenBBO.
    ''' </summary>
    Private Sub MainGrid_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles MainGrid.CellDoubleClick
        Start.ALOStartTime = Now
        Call OpenBBO()
    End Sub

End Class
