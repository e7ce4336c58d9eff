' Builds and configures this form's market watch grid from saved settings. On load, the saved
' entry for the current market watch name supplies the row colours, column order and visibility,
' column widths, zoom, sort keys and hidden series. These values are written into the shared
' column array MWDCColArr, whose ColCurrIdx values then set the order of DataTable columns, the
' grid formatting and every cell lookup. FillGrid adds one row per series to tmpTable, the table
' is bound through a sorted DataView, and ConfMainGrid formats the columns, so the table's columns
' must exist before FillGrid runs. A double click opens a frmMWDCBBO window for the active row.
Option Explicit On

Imports System.Math
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmMarketwatchDC
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Load order matters: column positions from SEL_COLUMNS are set before DataColumns are
    ''' created, the columns exist before FillGrid writes rows by name, and the DataView is bound
    ''' before ConfMainGrid and the row-visibility passes read grid cells. When no saved entry
    ''' exists for MarketWatchName, the With block is skipped, so no columns, rows or binding are
    ''' created.
    ''' </summary>
    Private Sub frmMarketwatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim workColumn As System.Data.DataColumn = New System.Data.DataColumn()
        Dim tempColumn As System.Data.DataColumn

        Dim MWTInfo As MWDCClass
        Dim mws As New MarketWatchDCSettings
        Dim sort As String = ""

        ' Cleared so that the first double click takes the create branch of OpenBBO.
        MWBBOFormOpenFlag = False

        cmbFrozenColumns.SelectedIndex = 0

        ' Rebuilds MWDCColArr before the saved layout is applied to it; later code addresses
        ' entries 0 to 19 by fixed index, in the same order as the per-column fields read below.
        MakeMWDCColArr()
        LastCol = 0

        Dim MDCIdx As Integer, MSIId As Integer
        Dim QIdx As Integer, I As Integer, K As Integer
        Dim RemField As Integer
        Dim BuyPriceMWIdx As Integer, BuyQtyMWIdx As Integer, SellQtyMWIdx As Integer


        Dim MWArr As String()
        Dim sarr() As String
        Dim CArr1() As String, CArr2() As String, CArr3() As String, CArr4() As String
        Dim CArr5() As String, CArr6() As String, CArr7() As String, CArr8() As String
        Dim CArr9() As String, CArr10() As String, CArr11() As String, CArr12() As String
        Dim CArr13() As String, CArr14() As String, CArr15() As String, CArr16() As String
        Dim CArr17() As String, CArr18() As String, CArr19() As String, CArr20() As String
        Dim TilWidth As String, TFont As String, tmpColArrSize As Integer


        MWTInfo = mws.GetElementByName(MarketWatchName)

        If Not MWTInfo Is Nothing Then

            With MWTInfo


                ' A SEL_SERIES value of exactly -1 turns on the mode, applied at the end of Load,
                ' that hides rows with no last trade price and no buy or sell quantity.
                TouchLineActFlag = IIf(.SEL_SERIES = "-1", True, False)

                If .IS_DEFAULT = "Y" Then SetAsDefToolStripMnuItem.Checked = True Else SetAsDefToolStripMnuItem.Checked = False

                ' Each colour string holds six comma-separated numbers: foreground red, green and
                ' blue, then background red, green and blue. Val turns non-numeric parts into 0,
                ' and fewer than six parts raise an index error.
                sarr = .NOR_ROW_FG_BG_ODD.Split(",")
                GridDefFG_ODD = System.Drawing.Color.FromArgb(CInt(Val(sarr(0))), CInt(Val(sarr(1))), CInt(Val(sarr(2))))
                GridDefBG_ODD = System.Drawing.Color.FromArgb(CInt(Val(sarr(3))), CInt(Val(sarr(4))), CInt(Val(sarr(5))))
                sarr = .NOR_ROW_FG_BG_EVEN.Split(",")
                GridDefFG_EVEN = System.Drawing.Color.FromArgb(CInt(Val(sarr(0))), CInt(Val(sarr(1))), CInt(Val(sarr(2))))
                GridDefBG_EVEN = System.Drawing.Color.FromArgb(CInt(Val(sarr(3))), CInt(Val(sarr(4))), CInt(Val(sarr(5))))

                ' Each entry is a column name followed by two more characters, the last being 1
                ' for a visible column; the entry's position in the list becomes the column's
                ' display position.
                MWArr = .SEL_COLUMNS.Split(",")

                For QIdx = 0 To UBound(MWArr)

                    ' A name not found in MWDCColArr returns -1 and is ignored, so that column
                    ' keeps the position it had before this loop.
                    MDCIdx = MWDCArrFindByColName(Strings.Left(MWArr(QIdx), MWArr(QIdx).Length - 2))

                    If MDCIdx <> -1 Then

                        MWDCColArr(MDCIdx).ColCurrIdx = QIdx

                        ' Any final character other than 1 hides the column.
                        MWDCColArr(MDCIdx).ColVisible = IIf(Val(Strings.Right(MWArr(QIdx), 1)) = 1, True, False)

                    End If

                Next

                Dim MainSheet As FarPoint.Win.Spread.SheetView
                MainSheet = MainGrid.Sheets(0)

                ' Each per-column setting string is stored whole in DCColorArr, and its
                ' second-to-last comma field becomes the column width; for example, a string
                ' ending in ,80,X gives width 80. The string needs at least two fields, or the
                ' index falls below zero.
                CArr1 = .ContractId.Split(",")
                RemField = CArr1(CArr1.Length - 2)
                DCColorArr(0) = .ContractId
                MWDCColArr(0).ColWidth = RemField

                CArr2 = .ContractCode.Split(",")
                RemField = CArr2(CArr2.Length - 2)
                DCColorArr(1) = .ContractCode
                MWDCColArr(1).ColWidth = RemField

                CArr3 = .FContractId.Split(",")
                RemField = CArr3(CArr3.Length - 2)
                DCColorArr(2) = .FContractId
                MWDCColArr(2).ColWidth = RemField

                CArr4 = .FContractCode.Split(",")
                RemField = CArr4(CArr4.Length - 2)
                DCColorArr(3) = .FContractCode
                MWDCColArr(3).ColWidth = RemField

                CArr5 = .ProductCode.Split(",")
                RemField = CArr5(CArr5.Length - 2)
                DCColorArr(4) = .ProductCode
                MWDCColArr(4).ColWidth = RemField

                CArr6 = .BuyPrice.Split(",")
                RemField = CArr6(CArr6.Length - 2)
                DCColorArr(5) = .BuyPrice
                MWDCColArr(5).ColWidth = RemField

                CArr7 = .BuyQty.Split(",")
                RemField = CArr7(CArr7.Length - 2)
                DCColorArr(6) = .BuyQty
                MWDCColArr(6).ColWidth = RemField


                CArr8 = .SellPrice.Split(",")
                RemField = CArr8(CArr8.Length - 2)
                DCColorArr(7) = .SellPrice
                MWDCColArr(7).ColWidth = RemField

                CArr9 = .SellQty.Split(",")
                RemField = CArr9(CArr9.Length - 2)
                DCColorArr(8) = .SellQty
                MWDCColArr(8).ColWidth = RemField

                CArr10 = .LastTrdPrice.Split(",")
                RemField = CArr10(CArr10.Length - 2)
                DCColorArr(9) = .LastTrdPrice
                MWDCColArr(9).ColWidth = RemField

                CArr11 = .HighPrice.Split(",")
                RemField = CArr11(CArr11.Length - 2)
                DCColorArr(10) = .HighPrice
                MWDCColArr(10).ColWidth = RemField

                CArr12 = .LowPrice.Split(",")
                RemField = CArr12(CArr12.Length - 2)
                DCColorArr(11) = .LowPrice
                MWDCColArr(11).ColWidth = RemField

                CArr13 = .MarketLot.Split(",")
                RemField = CArr13(CArr13.Length - 2)
                DCColorArr(12) = .MarketLot
                MWDCColArr(12).ColWidth = RemField

                CArr14 = .ContractName.Split(",")
                RemField = CArr14(CArr14.Length - 2)
                DCColorArr(13) = .ContractName
                MWDCColArr(13).ColWidth = RemField

                CArr15 = .PQF.Split(",")
                RemField = CArr15(CArr15.Length - 2)
                DCColorArr(14) = .PQF
                MWDCColArr(14).ColWidth = RemField

                CArr16 = .TradingUnit.Split(",")
                RemField = CArr16(CArr16.Length - 2)
                DCColorArr(15) = .TradingUnit
                MWDCColArr(15).ColWidth = RemField

                CArr17 = .Multiplier.Split(",")
                RemField = CArr17(CArr17.Length - 2)
                DCColorArr(16) = .Multiplier
                MWDCColArr(16).ColWidth = RemField

                CArr18 = .VolTraded.Split(",")
                RemField = CArr18(CArr18.Length - 2)
                DCColorArr(17) = .VolTraded
                MWDCColArr(17).ColWidth = RemField

                CArr19 = .ValTraded.Split(",")
                RemField = CArr19(CArr19.Length - 2)
                DCColorArr(18) = .ValTraded
                MWDCColArr(18).ColWidth = RemField

                CArr20 = .AvgTrdPrice.Split(",")
                RemField = CArr20(CArr20.Length - 2)
                DCColorArr(19) = .AvgTrdPrice
                MWDCColArr(19).ColWidth = RemField

                ' Kept in tmpZoomLevel; the zoom control itself is set only after the grid is
                ' filled.
                tmpZoomLevel = Val(.ZOOMLEVEL)

                MainSheet = Nothing
                ' Walks display positions rather than array entries, so tmpTable's columns are
                ' created in the same order as the grid positions that ConfMainGrid later formats;
                ' a position held by no column adds nothing.
                For I = 0 To MWDCColArr.Length - 1

                    K = MWDCArrFindByCurrIdx(I)

                    If K <> -1 Then

                        workColumn = New DataColumn()

                        workColumn.ColumnName = MWDCColArr(K).ColName

                        ' The type name comes from the column array; System.String columns also
                        ' get a maximum length.
                        workColumn.DataType = System.Type.GetType(MWDCColArr(K).ColDataType)

                        If MWDCColArr(K).ColDataType = "System.String" Then

                            workColumn.MaxLength = MWDCColArr(K).ColDataSize

                        End If

                        workColumn.AllowDBNull = MWDCColArr(K).ColAllowDBNull

                        tmpTable.Columns.Add(workColumn)

                    End If

                Next

                UpdateAssetCloseInMWArr()

                FillGrid()

                tmpDataView = New DataView(tmpTable)

                ' Up to four saved sort keys are joined with commas in slot order, skipping
                ' blanks; keys BuyPrice and SellQty in slots 1 and 3 give the sort string
                ' BuyPrice,SellQty. Each key is also shown in its own combo box.
                If .SortStr1 <> "" Then
                    sort = .SortStr1
                    ToolStripComboBox1.Text = .SortStr1
                End If
                If .SortStr2 <> "" Then
                    If sort <> "" Then sort = sort & ","

                    sort = sort & .SortStr2
                    ToolStripComboBox2.Text = .SortStr2

                End If
                If .SortStr3 <> "" Then
                    If sort <> "" Then sort = sort & ","

                    sort = sort & .SortStr3
                    ToolStripComboBox3.Text = .SortStr3

                End If
                If .SortStr4 <> "" Then
                    If sort <> "" Then sort = sort & ","

                    sort = sort & .SortStr4
                    ToolStripComboBox4.Text = .SortStr4

                End If

                tmpDataView.Sort = sort

                ' The grid is bound to the sorted view, so the row loops below read the grid's
                ' cells rather than tmpTable's rows.
                MainGrid.Sheets(0).DataSource = tmpDataView

                ConfMainGrid()

                ' Every row is made visible first, so the hiding passes below start from a known
                ' state.
                For QIdx = MainGrid.Sheets(0).Rows.Count - 1 To 0 Step -1

                    MainGrid.Sheets(0).Rows(QIdx).Visible = 1

                Next

                sarr = .SEL_SERIES.Split(",")
                ' MSIId first holds the array entry of ContractCode, then that column's grid
                ' position.
                MSIId = MWDCArrFindByColName("ContractCode")
                If MSIId <> -1 Then

                    MSIId = MWDCColArr(MSIId).ColCurrIdx

                    For QIdx = MainGrid.Sheets(0).Rows.Count - 1 To 0 Step -1

                        ' A row is hidden when its contract code matches any code in SEL_SERIES.
                        For I = 0 To sarr.Length - 1
                            If MainGrid.Sheets(0).Cells(QIdx, MSIId).Text = sarr(I) Then MainGrid.Sheets(0).Rows(QIdx).Visible = 0
                        Next
                    Next
                End If

                ' Filled after tmpTable has all its columns, so each combo lists exactly the
                ' table's column names in display order.
                For Each tempColumn In tmpTable.Columns

                    ToolStripComboBox1.Items.Add(tempColumn.ColumnName)
                    ToolStripComboBox2.Items.Add(tempColumn.ColumnName)
                    ToolStripComboBox3.Items.Add(tempColumn.ColumnName)
                    ToolStripComboBox4.Items.Add(tempColumn.ColumnName)
                Next

                udZoomFactor.Value = Val(MWTInfo.ZOOMLEVEL)

                If MWTInfo.IS_DEFAULT = "Y" Then SetAsDefToolStripMnuItem.Checked = True Else SetAsDefToolStripMnuItem.Checked = False

            End With
        End If

        ' FillGrid leaves LastTrdPrice, BuyQty and SellQty empty when a series has no trades or no
        ' buy or sell price, so a row with all three empty carries no quote. The three lookups are
        ' used directly as MWDCColArr indexes, so these columns must be in the array.
        If TouchLineActFlag = True Then

            BuyPriceMWIdx = MWDCArrFindByColName("LastTrdPrice")
            BuyQtyMWIdx = MWDCArrFindByColName("BuyQty")
            SellQtyMWIdx = MWDCArrFindByColName("SellQty")

            For QIdx = 0 To MainGrid.Sheets(0).Rows.Count - 1

                If String.IsNullOrEmpty(MainGrid.Sheets(0).Cells(QIdx, MWDCColArr(BuyPriceMWIdx).ColCurrIdx).Text) And String.IsNullOrEmpty(MainGrid.Sheets(0).Cells(QIdx, MWDCColArr(BuyQtyMWIdx).ColCurrIdx).Text) And String.IsNullOrEmpty(MainGrid.Sheets(0).Cells(QIdx, MWDCColArr(SellQtyMWIdx).ColCurrIdx).Text) Then
                    MainGrid.Sheets(0).Rows(QIdx).Visible = 0
                End If
            Next

        End If

        ' Copies the loaded column layout into MyMWDCColArr starting at index 0; the target must
        ' have room for every entry.
        MWDCColArr.CopyTo(MyMWDCColArr, 0)

        SetMarketWatchGridSkin(MainGrid)

    End Sub

    ''' <summary>
    ''' Adds one tmpTable row per SeriesDCArr entry starting at index 1, so entry 0 is never shown.
    ''' Static series data is copied as is, live values come from the MWDCArr entry found by series
    ''' id, and the near-series fields come from SeriesArr via NearSeriesId. Columns are written by
    ''' name, so tmpTable must already hold every column named here. Returns no value.
    ''' </summary>
    Public Function FillGrid()

        Dim Idx As Integer
        Dim workRow As System.Data.DataRow
        Dim MDCrIdx As Integer, MaxIScrIdx As Integer
        Dim McastIdx As Integer, M01MDCrowIdx As Integer
        Dim MWDCIndex As Integer

        For Idx = 1 To SeriesDCArr.GetLength(0) - 1

            MDCrIdx = FindSeriesDCId(SeriesDCArr(Idx).SeriesId)
            McastIdx = FindSeriesArrIndex(SeriesDCArr(Idx).NearSeriesId)


            workRow = tmpTable.NewRow

            workRow("ContractId") = SeriesDCArr(Idx).SeriesId
            workRow("ContractCode") = SeriesDCArr(Idx).SeriesCode
            workRow("FContractId") = SeriesDCArr(Idx).NearSeriesId
            workRow("FContractCode") = SeriesArr(McastIdx).SeriesCode
            workRow("ProductCode") = SeriesDCArr(Idx).ProdCode

            ' A zero price means no quote on that side, so price and quantity stay DBNull and show
            ' as empty. Prices are stored scaled by PriceDenom: a stored 250000 with PriceDenom
            ' 100 shows as 2500.
            If MWDCArr(MDCrIdx).BuyPrice <> 0 Then
                workRow("BuyPrice") = MWDCArr(MDCrIdx).BuyPrice / SeriesDCArr(Idx).PriceDenom
                workRow("BuyQty") = MWDCArr(MDCrIdx).BuyQty
            End If

            If MWDCArr(MDCrIdx).SellPrice <> 0 Then
                workRow("SellPrice") = MWDCArr(MDCrIdx).SellPrice / SeriesDCArr(Idx).PriceDenom
                workRow("SellQty") = MWDCArr(MDCrIdx).SellQty
            End If

            workRow("MarketLot") = SeriesDCArr(Idx).MarketLot
            workRow("ContractName") = SeriesDCArr(Idx).SeriesName
            workRow("PQF") = GetProductPQF(SeriesArr(McastIdx).ProdId)
            workRow("TradingUnit") = GetProductTU(SeriesArr(McastIdx).ProdId)
            workRow("Multiplier") = SeriesDCArr(Idx).Multiplier

            ' Volume and value default to 0 and are overwritten only when a last trade price
            ' exists.
            workRow("VolTraded") = 0
            workRow("ValTraded") = 0

            'Last Traded Price,High Price,Low Price,Avg Traded Price 
            'wont be shown if Number of Trades = 0 for a day.
            If MWDCArr(MDCrIdx).LastTradePrice <> 0 Then

                ' When there is a last price but no trades, only volume, value and average are
                ' filled.
                If (MWDCArr(MDCrIdx).NoOfTrades > 0) Then
                    workRow("LastTrdPrice") = MWDCArr(MDCrIdx).LastTradePrice / SeriesDCArr(Idx).PriceDenom
                    workRow("HighPrice") = MWDCArr(MDCrIdx).HighPrice / SeriesDCArr(Idx).PriceDenom
                    workRow("LowPrice") = MWDCArr(MDCrIdx).LowPrice / SeriesDCArr(Idx).PriceDenom
                End If

                workRow("VolTraded") = MWDCArr(MDCrIdx).TotVol
                ' The stored total value is divided by 100 for display.
                workRow("ValTraded") = MWDCArr(MDCrIdx).TotValue / 100
                ' The average divides total value by volume times 100 times the multiplier and
                ' rounds to 2 places; TotValue 1500000, TotVol 100 and Multiplier 1 give 150. It
                ' is set only when TotVol is nonzero, which also avoids division by zero.
                If MWDCArr(MDCrIdx).TotVol Then workRow("AvgTrdPrice") = System.Math.Round(MWDCArr(MDCrIdx).TotValue / (MWDCArr(MDCrIdx).TotVol * 100 * MWDCArr(MDCrIdx).Multiplier), 2)

            End If

            tmpTable.Rows.Add(workRow)

        Next Idx

    End Function
    ''' <summary>
    ''' Formats grid columns by display position: for each position j, it finds the array entry
    ''' whose ColCurrIdx is j and applies that entry's header text, alignment, saved width,
    ''' visibility and scale. Numeric columns align right and others left, in both the header and
    ''' the cells. Tag stores the column name so that code can find a column by name whatever its
    ''' position. Returns no value.
    ''' </summary>
    Public Function ConfMainGrid()
        Dim DeciNoTypeWOSep As New NumberCellType
        Dim Deci_2_NoTypeWOSep As New NumberCellType
        Dim Deci_4_NoTypeWOSep As New NumberCellType
        DeciNoTypeWOSep.DecimalPlaces = 0
        DeciNoTypeWOSep.MaximumValue = 9999999
        Deci_2_NoTypeWOSep.DecimalPlaces = 2
        Deci_2_NoTypeWOSep.MaximumValue = 99999999
        Deci_4_NoTypeWOSep.DecimalPlaces = 4
        ' Applied below to every column whose ColScale is 4: four decimals and values up to
        ' 9999999999.9999.
        Deci_4_NoTypeWOSep.MaximumValue = 9999999999.9999

        Dim Idx As Integer, j As Integer

        Dim MWIdx As Integer
        Dim OnIdx As Integer
        Dim MainSheet As FarPoint.Win.Spread.SheetView
        Dim MDCrIdx As Integer, MaxIScrIdx As Integer
        Dim McastIdx As Integer, M01MDCrowIdx As Integer

        Dim iMWIdx As Int32

        MainSheet = MainGrid.Sheets(0)
        MainSheet.ColumnHeader.RowCount = 1
        For j = 0 To MWDCColArr.Length - 1
            iMWIdx = MWDCArrFindByCurrIdx(j)
            If iMWIdx <> -1 Then

                MainSheet.ColumnHeader.Cells(0, j).Text = MWDCColArr(iMWIdx).ColDesc

                MainSheet.ColumnHeader.Cells(0, j).HorizontalAlignment =
                    IIf(MWDCColArr(iMWIdx).ColType = Init.eMWColType.NUMERIC,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Left)

                MainSheet.ColumnHeader.Cells(0, j).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

                MainSheet.Columns(j).Width = MWDCColArr(iMWIdx).ColWidth

                MainSheet.Columns(j).HorizontalAlignment =
                    IIf(MWDCColArr(iMWIdx).ColType = Init.eMWColType.NUMERIC,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Left)

                MainSheet.Columns(j).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center

                MainSheet.Columns(j).Visible = MWDCColArr(iMWIdx).ColVisible

                MainSheet.Columns(j).Tag = MWDCColArr(iMWIdx).ColName

                Select Case MWDCColArr(iMWIdx).ColScale
                    Case 4 : MainSheet.Columns(j).CellType = Deci_4_NoTypeWOSep

                End Select

            End If
        Next
        MainSheet = Nothing

        SetGridRow(MainGrid, 0)
        SetGridSkin(MainGrid)

        SetMarketWatchGridSkin(MainGrid)
    End Function
    Private Sub MainGrid_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles MainGrid.CellClick
        ' Records the time of the latest grid interaction in Start.ALOStartTime; a double click
        ' does the same.
        Start.ALOStartTime = Now
    End Sub
    Private Sub MainGrid_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles MainGrid.CellDoubleClick

        Start.ALOStartTime = Now
        OpenBBO()
    End Sub
    ''' <summary>
    ''' Opens a frmMWDCBBO window for the grid's active row. It passes ContractId, FContractId and
    ''' Multiplier, read from the grid cells at the positions of array entries 0, 2 and 16, along
    ''' with the row index and the broadcast timer state.
    ''' </summary>
    Private Sub OpenBBO()

        ' Any window already referenced is closed and the flag cleared, so the create branch below
        ' runs again with a new window.
        If Not MWBBOFormRef Is Nothing Then
            MWBBOFormRef.Close()
            MWBBOFormOpenFlag = False
        End If

        If MWBBOFormOpenFlag = True Then

            MWBBOFormRef.SeriesId = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(0).ColCurrIdx).Value
            MWBBOFormRef.FContractId = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(2).ColCurrIdx).Value
            MWBBOFormRef.Multiplier = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(16).ColCurrIdx).Value
            MWBBOFormRef.MWActiveIdx = MainGrid.ActiveSheet.ActiveRowIndex
            MWBBOFormRef.TimerStatus = IIf(BCastFetchTimer.Enabled, "Timer On", "Timer Off")
            ' When QueryFlag is False, the window reloads its data with QueryMWBBO_New and is
            ' redrawn before being shown.
            If MWBBOFormRef.QueryFlag = False Then
                MWBBOFormRef.QueryMWBBO_New()
                MWBBOFormRef.Refresh()
                MWBBOFormRef.QueryFlag = False
                MWBBOFormRef.Show()
            End If
            MWBBOFormRef.BringToFront()
            MWBBOFormRef.Show()

        Else

            MWBBOFormOpenFlag = True
            MWBBOFormRef = New frmMWDCBBO
            MWBBOFormRef.MWFormRef = Me
            MWBBOFormRef.SeriesId = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(0).ColCurrIdx).Value
            MWBBOFormRef.FContractId = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(2).ColCurrIdx).Value
            MWBBOFormRef.Multiplier = MainGrid.ActiveSheet.Cells(MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(16).ColCurrIdx).Value
            MWBBOFormRef.MWActiveIdx = MainGrid.ActiveSheet.ActiveRowIndex
            MWBBOFormRef.TimerStatus = IIf(BCastFetchTimer.Enabled, "Timer On", "Timer Off")

            ' Hosted as an MDI child of Start, undocked, and restored to normal size after it is
            ' shown.
            MWBBOFormRef.MdiParent = Start
            MWBBOFormRef.BringToFront()
            MWBBOFormRef.Dock = DockStyle.None
            MWBBOFormRef.QueryFlag = False
            MWBBOFormRef.Show()


            MWBBOFormRef.WindowState = FormWindowState.Normal
        End If
    End Sub
End Class
