Partial Public Class frmMarketwatch
    Inherits System.Windows.Forms.Form

    '*****SeriesIdArr Declaration  First Layer - Array of SeriesId, 2nd Layer - Array of Cell Color, 3rd Layer - Back or Fore
    Enum cMainGrid
        ''' <summary>
        ''' The members are positions into MWColArr: code reads a column's current grid index as
        ''' MWColArr(cMainGrid.X).ColCurrIdx, so a moved column is still found. The order, 0 to 30,
        ''' is also the fixed column order used when widths are restored from the saved setting.
        ''' </summary>
        ContractType
        ContractCode
        ContractId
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
        UnderlyingCode
        UnderlyingValue
        ContractName
        PrevOpenInt
        OpenInt
        ChangeInOpenInt
        PQF
        TradingUnit
        Multiplier
        VolTraded
        ValTraded
        AvgTrdPrice
        ''' <summary>
        ''' TotCols follows the 31 column members, so its value, 31, is their count. It is not a
        ''' column of its own.
        ''' </summary>
        TotCols
    End Enum


    ''' <summary>
    ''' Restores the saved column widths and zoom of this market watch. The name is cut out of the
    ''' window title: drop the first 14 characters and trim, then drop the last 2 and trim. For a
    ''' 20-character title, Right keeps the last 6 characters and Left then keeps all but their
    ''' final 2. A title of 14 characters or fewer does nothing, and so does a name with no saved
    ''' settings.
    ''' </summary>
    Private Sub RestoreDefToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreDefToolStripMenuItem.Click
        Dim MWObj As MWClass

        Dim mwset As New MarketWatchSettings
        Dim FormName_WNo As String = Me.Text
        If Len(FormName_WNo) > 14 Then
            Dim tstr As String = Trim$(Microsoft.VisualBasic.Right(FormName_WNo, Len(FormName_WNo) - 14))
            Dim mwname As String = Trim$(Microsoft.VisualBasic.Left(tstr, Len(tstr) - 2))
            MWObj = mwset.GetElementByName(mwname)
            If MWObj IsNot Nothing Then
                With MainGrid.Sheets(0)
                    Dim tstr1 As String() 'Spl
                    Dim width As Integer
                    tstr1 = MWObj.ContractType.Split(","c)
                    ' The width is the second-to-last comma field of the column setting, the last
                    ' being the visible flag. A setting ending in ",80,1" gives width 80.
                    width = CInt(tstr1(tstr1.Length - 2))
                    ' Columns are addressed here by fixed positions 0 to 30 in cMainGrid order,
                    ' not through ColCurrIdx. Each block below repeats this pattern for the next
                    ' column.
                    .Columns(0).Width = width

                    Dim tstr2 As String()
                    tstr2 = MWObj.ContractCode.Split(","c)
                    width = CInt(tstr2(tstr2.Length - 2))
                    .Columns(1).Width = width

                    Dim tstr3 As String()
                    tstr3 = MWObj.ContractId.Split(","c)
                    width = CInt(tstr3(tstr3.Length - 2))
                    .Columns(2).Width = width

                    Dim tstr4 As String()
                    tstr4 = MWObj.ProductCode.Split(","c)
                    width = CInt(tstr4(tstr4.Length - 2))
                    .Columns(3).Width = width

                    Dim tstr5 As String()
                    tstr5 = MWObj.BuySpread.Split(","c)
                    width = CInt(tstr5(tstr5.Length - 2))
                    .Columns(4).Width = width

                    Dim tstr6 As String()
                    tstr6 = MWObj.BuyPrice.Split(","c)
                    width = CInt(tstr6(tstr6.Length - 2))
                    .Columns(5).Width = width

                    Dim tstr7 As String()
                    tstr7 = MWObj.BuyQty.Split(","c)
                    width = CInt(tstr7(tstr7.Length - 2))
                    .Columns(6).Width = width

                    Dim tstr8 As String()
                    tstr8 = MWObj.SellSpread.Split(","c)
                    width = CInt(tstr8(tstr8.Length - 2))
                    .Columns(7).Width = width

                    Dim tstr9 As String()
                    tstr9 = MWObj.SellPrice.Split(","c)
                    width = CInt(tstr9(tstr9.Length - 2))
                    .Columns(8).Width = width

                    Dim tstr10 As String()
                    tstr10 = MWObj.SellQty.Split(","c)
                    width = CInt(tstr10(tstr10.Length - 2))
                    .Columns(9).Width = width

                    Dim tstr11 As String()
                    tstr11 = MWObj.LastTrdPrice.Split(","c)
                    width = CInt(tstr11(tstr11.Length - 2))
                    .Columns(10).Width = width

                    Dim tstr12 As String()
                    tstr12 = MWObj.ClosePrice.Split(","c)
                    width = CInt(tstr12(tstr12.Length - 2))
                    .Columns(11).Width = width

                    Dim tstr13 As String()
                    tstr13 = MWObj.DeviationPerc.Split(","c)
                    width = CInt(tstr13(tstr13.Length - 2))
                    .Columns(12).Width = width

                    Dim tstr14 As String()
                    tstr14 = MWObj.HighPrice.Split(","c)
                    width = CInt(tstr14(tstr14.Length - 2))
                    .Columns(13).Width = width

                    Dim tstr15 As String()
                    tstr15 = MWObj.LowPrice.Split(","c)
                    width = CInt(tstr15(tstr15.Length - 2))
                    .Columns(14).Width = width

                    Dim tstr16 As String()
                    tstr16 = MWObj.CostOfCarry.Split(","c)
                    width = CInt(tstr16(tstr16.Length - 2))
                    .Columns(15).Width = width

                    Dim tstr17 As String()
                    tstr17 = MWObj.MarketLot.Split(","c)
                    width = CInt(tstr17(tstr17.Length - 2))
                    .Columns(16).Width = width

                    Dim tstr18 As String()
                    tstr18 = MWObj.ProductType.Split(","c)
                    width = CInt(tstr18(tstr18.Length - 2))
                    .Columns(17).Width = width

                    Dim tstr19 As String()
                    tstr19 = MWObj.Maturity.Split(","c)
                    width = CInt(tstr19(tstr19.Length - 2))
                    .Columns(18).Width = width

                    Dim tstr20 As String()
                    tstr20 = MWObj.UnderlyingCode.Split(","c)
                    width = CInt(tstr20(tstr20.Length - 2))
                    .Columns(19).Width = width

                    Dim tstr21 As String()
                    tstr21 = MWObj.UnderlyingValue.Split(","c)
                    width = CInt(tstr21(tstr21.Length - 2))
                    .Columns(20).Width = width

                    Dim tstr22 As String()
                    tstr22 = MWObj.ContractName.Split(","c)
                    width = CInt(tstr22(tstr22.Length - 2))
                    .Columns(21).Width = width

                    Dim tstr23 As String()
                    tstr23 = MWObj.PrevOpenInt.Split(","c)
                    width = CInt(tstr23(tstr23.Length - 2))
                    .Columns(22).Width = width

                    Dim tstr24 As String()
                    tstr24 = MWObj.OpenInt.Split(","c)
                    width = CInt(tstr24(tstr24.Length - 2))
                    .Columns(23).Width = width

                    Dim tstr25 As String()
                    tstr25 = MWObj.ChangeInOpenInt.Split(","c)
                    width = CInt(tstr25(tstr25.Length - 2))
                    .Columns(24).Width = width

                    Dim tstr26 As String()
                    tstr26 = MWObj.PQF.Split(","c)
                    width = CInt(tstr26(tstr26.Length - 2))
                    .Columns(25).Width = width

                    Dim tstr27 As String()
                    tstr27 = MWObj.TradingUnit.Split(","c)
                    width = CInt(tstr27(tstr27.Length - 2))
                    .Columns(26).Width = width

                    Dim tstr28 As String()
                    tstr28 = MWObj.Multiplier.Split(","c)
                    width = CInt(tstr28(tstr28.Length - 2))
                    .Columns(27).Width = width

                    Dim tstr29 As String()
                    tstr29 = MWObj.VolTraded.Split(","c)
                    width = CInt(tstr29(tstr29.Length - 2))
                    .Columns(28).Width = width

                    Dim tstr30 As String()
                    tstr30 = MWObj.ValTraded.Split(","c)
                    width = CInt(tstr30(tstr30.Length - 2))
                    .Columns(29).Width = width

                    Dim tstr31 As String()
                    tstr31 = MWObj.AvgTrdPrice.Split(","c)
                    width = CInt(tstr31(tstr31.Length - 2))
                    .Columns(30).Width = width

                    ' tmpZoomLevel keeps the numeric zoom, while the sheet's ZoomFactor below
                    ' takes the saved value directly.
                    tmpZoomLevel = Val(MWObj.ZOOMLEVEL)

                End With
                MainGrid.Sheets(0).ZoomFactor = MWObj.ZOOMLEVEL
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the "set as default" menu check and DefFlag in step, so both always hold the same
    ''' value after a call.
    ''' </summary>
    Public Function SetMnuCheckSetDefMW(MnuSetDetFlag As Boolean)
        SetAsDefToolStripMnuItem.Checked = MnuSetDetFlag
        DefFlag = MnuSetDetFlag
    End Function
    ''' <summary>
    ''' Passes the selected cell range to the print options via pi, as anchor and lead row and
    ''' column. A print options form that was closed is disposed and cannot be shown again, so a new
    ''' one is made before StartPage.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        With pi
            .ColStart = MainGrid.ActiveSheet.Models.Selection.AnchorColumn
            .ColEnd = MainGrid.ActiveSheet.Models.Selection.LeadColumn
            .RowStart = MainGrid.ActiveSheet.Models.Selection.AnchorRow
            .RowEnd = MainGrid.ActiveSheet.Models.Selection.LeadRow
        End With
        If printopts.IsDisposed Then
            printopts = New printopts
        End If
        printopts.printingfrm = Me
        printopts.StartPage(Me)
    End Sub
    ''' <summary>
    ''' Order matters on first display. Cell colours are applied only if there are rows, then the
    ''' first row is selected and its contract becomes SelectedSeriesId. Only after that are
    ''' broadcasts routed here and the fetch timer started, so the timer never works on a grid that
    ''' is not yet set up.
    ''' </summary>
    Private Sub frmMarketwatch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If tmpTable.Rows.Count <> 0 Then
            UpdtColorOnLoad()
        End If
        MainGrid.Focus()
        If MainGrid.ActiveSheet.RowCount > 0 Then
            MainGrid.ActiveSheet.ActiveRowIndex = 0
            ' Selects row 0 across every column: start row 0, start column 0, one row, ColumnCount
            ' columns.
            MainGrid.Sheets(0).AddSelection(0, 0, 1, MainGrid.Sheets(0).ColumnCount)
        End If
        Dim ContIdCol As Integer
        ContIdCol = MWArrFindByColName("ContractId")
        If ContIdCol <> -1 Then
            ' Reads the contract id from row 0 through the column's current index. Val turns an
            ' empty cell into 0.
            SelectedSeriesId = Val(MainGrid.ActiveSheet.Cells(0, MWColArr(ContIdCol).ColCurrIdx).Value)
        End If
        ' Message types 1704 and 1707 are the two that BCastFetchTimer_Tick handles. BCastRouteObj
        ' must be in the bridge's register for their data to reach this form.
        BCastRouteObj.RegisterUMSType(1704)
        BCastRouteObj.RegisterUMSType(1707)
        NIML_MsgBridge.BCastRouteRegister.Add(BCastRouteObj)
        Form1.ResetVar()
        BCastFetchTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the contract code of each visible row, one per line, to Series_Filter.txt under
    ''' PathStr. The last argument, False, overwrites the file, so no visible rows leaves it empty.
    ''' </summary>
    Private Sub ApplySeriesSelectionToTickerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApplySeriesSelectionToTickerToolStripMenuItem.Click
        Dim FilterStr As String
        Dim SB As New System.Text.StringBuilder

        With MainGrid.Sheets(0)
            For i As Integer = 0 To .Rows.Count - 1
                If .Rows(i).Visible = True Then
                    FilterStr = .Cells(i, MWColArr(cMainGrid.ContractCode).ColCurrIdx).Text & vbCrLf
                    SB.Append(FilterStr)
                End If
            Next
        End With
        My.Computer.FileSystem.WriteAllText(PathStr & "\Series_Filter.txt", SB.ToString, False)
    End Sub
    ''' <summary>
    ''' Finds the first row whose ContractId equals SeriesId and returns its best buy and sell
    ''' quantity and price through the ByRef arguments. A side whose quantity cell is empty leaves
    ''' its two arguments unchanged, and so does a SeriesId with no row.
    ''' </summary>
    Public Function RequeryOrdPara(FormType As String, SeriesId As Integer, ByRef BQty As Integer, ByRef BPrice As Decimal, ByRef SQty As Integer, ByRef SPrice As Decimal)
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .Rows.Count - 1
                If .Cells(i, MWColArr(cMainGrid.ContractId).ColCurrIdx).Value = SeriesId Then
                    If .Cells(i, MWColArr(cMainGrid.SellQty).ColCurrIdx).Text.Length > 0 Then
                        ' A quantity ending in "#" has that mark cut off before Val, so "500#"
                        ' gives 500. Otherwise the cell value is used as it is. IIf evaluates both
                        ' branches either way.
                        SQty = IIf(Microsoft.VisualBasic.Right(.Cells(i, MWColArr(cMainGrid.SellQty).ColCurrIdx).Text, 1) = "#", Val(Mid(.Cells(i, MWColArr(cMainGrid.SellQty).ColCurrIdx).Text, 1, .Cells(i, MWColArr(cMainGrid.SellQty).ColCurrIdx).Text.Length - 1)), .Cells(i, MWColArr(cMainGrid.SellQty).ColCurrIdx).Value)
                        SPrice = .Cells(i, MWColArr(cMainGrid.SellPrice).ColCurrIdx).Value
                    End If
                    If .Cells(i, MWColArr(cMainGrid.BuyQty).ColCurrIdx).Text.Length > 0 Then
                        BQty = IIf(Microsoft.VisualBasic.Right(.Cells(i, MWColArr(cMainGrid.BuyQty).ColCurrIdx).Text, 1) = "#", Val(Mid(.Cells(i, MWColArr(cMainGrid.BuyQty).ColCurrIdx).Text, 1, .Cells(i, MWColArr(cMainGrid.BuyQty).ColCurrIdx).Text.Length - 1)), .Cells(i, MWColArr(cMainGrid.BuyQty).ColCurrIdx).Value)
                        BPrice = .Cells(i, MWColArr(cMainGrid.BuyPrice).ColCurrIdx).Value
                    End If
                    Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' Builds a DataView sort from up to four combo boxes, skipping empty ones. With boxes 1 and 3
    ''' set to "BuyPrice" and "SellQty", SortStr is "BuyPrice,SellQty". Each choice is saved, empty
    ''' or not, as SortStr1 to SortStr4, and SetElement stores them before the grid changes.
    ''' </summary>
    Private Sub ApplySortToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApplySortToolStripMenuItem.Click
        Dim SortStr As String = ""
        Dim mwset As New MarketWatchSettings
        Dim MWObj As MWClass = mwset.GetElementByName(Me.MarketWatchName)
        MWObj.SortStr1 = ""
        If ToolStripComboBox1.SelectedItem IsNot Nothing Then
            SortStr = ToolStripComboBox1.SelectedItem.ToString
            MWObj.SortStr1 = ToolStripComboBox1.SelectedItem.ToString
        End If
        MWObj.SortStr2 = ""
        If ToolStripComboBox2.SelectedItem IsNot Nothing Then
            If Trim(SortStr) <> "" Then SortStr = SortStr & ","
            SortStr = SortStr & ToolStripComboBox2.SelectedItem.ToString
            MWObj.SortStr2 = ToolStripComboBox2.SelectedItem.ToString
        End If
        MWObj.SortStr3 = ""
        If ToolStripComboBox3.SelectedItem IsNot Nothing Then
            If Trim(SortStr) <> "" Then SortStr = SortStr & ","
            SortStr = SortStr & ToolStripComboBox3.SelectedItem.ToString
            MWObj.SortStr3 = ToolStripComboBox3.SelectedItem.ToString
        End If
        MWObj.SortStr4 = ""
        If ToolStripComboBox4.SelectedItem IsNot Nothing Then
            If Trim(SortStr) <> "" Then SortStr = SortStr & ","
            SortStr = SortStr & ToolStripComboBox4.SelectedItem.ToString
            MWObj.SortStr4 = ToolStripComboBox4.SelectedItem.ToString
        End If
        mwset.SetElement(MWObj)
        ' Records which contracts are visible, because the sort and ConfMainGrid rebuild the rows.
        ' The string starts with a space and each id is followed by one, so a search for " 12 "
        ' cannot match inside " 112 ".
        Dim FilterStr As String = " "
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                If .Rows(i).Visible Then
                    FilterStr = FilterStr & .Cells(i, MWColArr(cMainGrid.ContractId).ColCurrIdx).Text & " "
                End If
            Next
        End With
        ' Cell colours stay with grid positions, not contracts. They are cleared before the rows
        ' move, and UpdtColorOnLoad then puts back each contract's colours at its new row.
        ResetGridColor()
        tmpDataView.Sort = SortStr
        ConfMainGrid()
        UpdtColorOnLoad()
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                ' Restores the earlier filter: a row stays visible only if its ContractId was in
                ' the list. A contract that was hidden before stays hidden.
                If InStr(FilterStr, " " & .Cells(i, MWColArr(cMainGrid.ContractId).ColCurrIdx).Text & " ", CompareMethod.Text) <> 0 Then
                    .Rows(i).Visible = True
                Else
                    .Rows(i).Visible = False
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Shows the saved sort keys in the four boxes each time the context menu opens. An empty saved
    ''' key leaves its box blank.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Opened
        Dim mwset As New MarketWatchSettings
        Dim MWObj As MWClass = mwset.GetElementByName(Me.MarketWatchName)
        ToolStripComboBox1.Text = ""
        If MWObj.SortStr1 <> "" Then
            ToolStripComboBox1.Text = MWObj.SortStr1
        End If
        ToolStripComboBox2.Text = ""
        If MWObj.SortStr2 <> "" Then
            ToolStripComboBox2.Text = MWObj.SortStr2
        End If
        ToolStripComboBox3.Text = ""
        If MWObj.SortStr3 <> "" Then
            ToolStripComboBox3.Text = MWObj.SortStr3
        End If
        ToolStripComboBox4.Text = ""
        If MWObj.SortStr4 <> "" Then
            ToolStripComboBox4.Text = MWObj.SortStr4
        End If
    End Sub
    ''' <summary>
    ''' Clearing all four selections makes ApplySort build an empty sort string, which removes the
    ''' DataView sort and saves four empty keys.
    ''' </summary>
    Private Sub RemoveSortToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSortToolStripMenuItem.Click
        ToolStripComboBox1.SelectedIndex = -1
        ToolStripComboBox2.SelectedIndex = -1
        ToolStripComboBox3.SelectedIndex = -1
        ToolStripComboBox4.SelectedIndex = -1
        ApplySortToolStripMenuItem_Click(ApplySortToolStripMenuItem, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Each tick handles at most one message from the PostBCastFetchArr queue. A message is a
    ''' 4-byte little-endian size followed by that many bytes, with the message type in the 4 bytes
    ''' after the size.
    ''' </summary>
    Private Sub BCastFetchTimer_Tick(sender As Object, e As EventArgs) Handles BCastFetchTimer.Tick
        Dim Cnt As Integer = -1
        Dim SeriesIdStr As String = ""
        Dim SB As New System.Text.StringBuilder
        If PostBCastFetchArr.CQ_Length > 0 Then
            ' The timer is stopped while a message is handled and started again in Finally, even
            ' after an exception, so a slow message never overlaps the next tick.
            BCastFetchTimer.Enabled = False
            Try
            Dim MsgSize As Integer
            Dim MsgType As Integer
            Dim RowNo As Integer
            Dim ByteArr() As Byte
            ByteArr = PostBCastFetchArr.CQ_Fetch(4, True)   'Peek First 4 Bytes
            MsgSize = GetNumberLE(ByteArr, 0, 4)
            ' A size below 4, or one so large that MsgSize + 4 would overflow, means the queue
            ' cannot be framed, so everything queued is discarded.
            If MsgSize < 4 OrElse MsgSize > Integer.MaxValue - 4 Then
                PostBCastFetchArr.CQ_Fetch(PostBCastFetchArr.CQ_Length, False)
            ElseIf PostBCastFetchArr.CQ_Length >= MsgSize + 4 Then
                ByteArr = PostBCastFetchArr.CQ_Fetch(MsgSize + 4, False)   'Get Whole Message
                MsgType = GetNumberLE(ByteArr, 4, 4)
                ' Without a market watch name the message is still taken from the queue but
                ' ignored.
                If MarketWatchName IsNot Nothing AndAlso MarketWatchName.Trim.Length > 0 Then    'ID-01
                    Select Case MsgType
                        Case 1707
                            ' The length check keeps the read of byte 240 inside the array.
                            ' Messages with "D" there change nothing.
                            If ByteArr.Length > 240 AndAlso ByteArr(240) <> Asc("D") Then
                                Dim tid As Integer = GetNumberLE(ByteArr, 16, 4)

                                Start.Var3 += 1
                                UpdtTmpTable(tid)
                                Start.Var4 += 1
                                'Red & Green Signal
                                For i As Integer = 0 To SeriesIdArr.GetLength(0) - 1
                                    If SeriesIdArr(i, 0, 0) = tid Then
                                        Cnt = i
                                        Exit For
                                    End If
                                Next
                                If Cnt = -1 Then
                                    LastSeriesIdArr += 1
                                    Cnt = LastSeriesIdArr
                                End If

                                SeriesIdArr(Cnt, 0, 0) = tid

                                Dim ridx As Integer
                                ridx = FindSeriesIdRow(tid)
                                ' Takes a snapshot of the colours UpdtTmpTable just set on the
                                ' contract's row. UpdtColorOnLoad replays these snapshots after a
                                ' sort or load.
                                For j As Integer = 1 To MainGrid.Sheets(0).ColumnCount
                                    SeriesIdArr(Cnt, j, 0) = MainGrid.Sheets(0).Cells(ridx, j - 1).BackColor
                                    SeriesIdArr(Cnt, j, 1) = MainGrid.Sheets(0).Cells(ridx, j - 1).ForeColor
                                Next

                            End If
                        Case 1704
                            ' The number of records is at offset 12. The records are 12 bytes each
                            ' from offset 16, and each starts with a contract id. With TotSeries
                            ' 3, the ids are read at 16, 28 and 40.
                            Dim TotSeries As Integer = GetNumberLE(ByteArr, 12, 4)
                            For i As Integer = 1 To TotSeries
                                ' The loop stops at the first record whose id would run past the
                                ' end of the message.
                                If 16 + (i - 1) * 12 + 4 > ByteArr.Length Then Exit For
                                Dim tid As Integer = GetNumberLE(ByteArr, 16 + (i - 1) * 12, 4)
                                UpdtTmpTable_CP(tid)        'Update Temp Table when Closing Price Arrives
                            Next
                    End Select
                End If
            End If
            Finally
                BCastFetchTimer.Enabled = True
            End Try
        End If
        ' MWRefreshTimer advances on every tick, even with an empty queue, and cycles through 1 to
        ' 19: 19 becomes 20 and is set back to 1.
        MWRefreshTimer += 1
        If MWRefreshTimer >= 20 Then
            MWRefreshTimer = 1
        End If
    End Sub

    ''' <summary>
    ''' Repaints only, without touching the data.
    ''' </summary>
    Private Sub Level1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level1ToolStripMenuItem.Click
        MainGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Commits pending row edits in the table, then repaints and reconfigures the grid.
    ''' </summary>
    Public Sub Level2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level2ToolStripMenuItem.Click
        tmpDataView.Table.AcceptChanges()
        MainGrid.Refresh()
        ConfMainGrid()
    End Sub

    ''' <summary>
    ''' Recomputes every row from MWArr before doing what Level 2 does. UpdtTmpTable also refreshes
    ''' spreads built on each contract, so a spread row can be recomputed more than once.
    ''' </summary>
    Private Sub Level3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level3ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        For Each dRow As DataRow In tmpDataView.Table.Rows
            UpdtTmpTable(CInt(dRow.Item("ContractId")))
        Next
        tmpDataView.Table.AcceptChanges()
        MainGrid.Refresh()
        ConfMainGrid()

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Clears the colour of every cell so the row colours show through. The return value is always
    ''' True.
    ''' </summary>
    Public Function ResetGridColor() As Boolean
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .Rows.Count - 1
                For j As Integer = 0 To .ColumnCount - 1
                    .Cells(i, j).ResetBackColor()
                    .Cells(i, j).ResetForeColor()
                Next
            Next
        End With
        Return True
    End Function

End Class
