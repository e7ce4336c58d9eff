' Partial form class that drives a market-watch grid from its menus, context menu and a polling
' timer. It restores saved column widths and zoom from the settings entry named in the title,
' prints the selected range, exports visible contract codes, and applies up to four sort keys that
' are saved back to settings. Grid columns are reached through MWDCColArr, indexed by the
' cMainGrid ordinal. The Shown handler registers broadcast message types 1704 and 1707 and then
' starts BCastFetchTimer. Each tick, the timer takes at most one framed message from
' PostBCastFetchArr and routes it to UpdtTmpTable or UpdtTmpTable_CP.
Partial Public Class frmMarketwatchDC
    Inherits System.Windows.Forms.Form

    'Variables

    Enum cMainGrid
        ''' <summary>
        ''' Ordinals start at 0 and act as indices into MWDCColArr, so ContractId is 0 and
        ''' AvgTrdPrice is 19; reordering entries changes which column every handler reads.
        ''' </summary>
        ContractId
        ContractCode
        FContractId
        FContractCode
        ProductCode
        BuyPrice
        BuyQty
        SellPrice
        SellQty
        LastTrdPrice
        HighPrice
        LowPrice
        MarketLot
        ContractName
        PQF
        TradingUnit
        Multiplier
        VolTraded
        ValTraded
        AvgTrdPrice
        ''' <summary>
        ''' Equals 20, the count of data entries above it.
        ''' </summary>
        TotCols
    End Enum

    ''' <summary>
    ''' Restores column widths and zoom from the settings entry whose name is carved out of the form
    ''' title; titles of 18 characters or fewer, or names with no stored entry, leave the grid
    ''' unchanged.
    ''' </summary>
    Private Sub RestoreDefToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreDefToolStripMenuItem.Click
        Dim TmpCtr As Integer
        Dim tmpObj As New MarketWatchDCSettings
        Dim TmpSplitStr As String()

        Dim varMarketWatchName As String = Me.Text

        If Len(varMarketWatchName) > 18 Then
            ' Keeps the characters after the eighteenth, trims them, then drops the final two
            ' characters to isolate the settings name.
            Dim TitleTail As String = Trim(Microsoft.VisualBasic.Right(varMarketWatchName, Len(varMarketWatchName) - 18))
            Dim MWName As String = Trim(Microsoft.VisualBasic.Left(TitleTail, Len(TitleTail) - 2)) 'To trim ': '
            Dim tmpMarketWatchObj As Utility.MWDCClass = tmpObj.GetElementByName(MWName)
            If tmpMarketWatchObj IsNot Nothing Then
                With MainGrid.Sheets(0)

                    ' Each stored column setting is a comma-separated string whose second-to-last
                    ' field is the width, e.g. "a,b,120,c" splits into four parts and index 2
                    ' gives 120. A string with fewer than two fields gives a negative index and
                    ' raises an exception.
                    TmpSplitStr = tmpMarketWatchObj.ContractId.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    ' Widths go to fixed positions 0 to 19 in cMainGrid order, not through
                    ' MWDCColArr's current indices.
                    .Columns(0).Width = TmpCtr
                    TmpSplitStr = tmpMarketWatchObj.ContractCode.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(1).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.FContractId.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(2).Width = TmpCtr
                    TmpSplitStr = tmpMarketWatchObj.FContractCode.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(3).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.ProductCode.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(4).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.BuyPrice.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(5).Width = TmpCtr


                    TmpSplitStr = tmpMarketWatchObj.BuyQty.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(6).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.SellPrice.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(7).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.SellQty.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(8).Width = TmpCtr


                    TmpSplitStr = tmpMarketWatchObj.LastTrdPrice.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(9).Width = TmpCtr


                    TmpSplitStr = tmpMarketWatchObj.HighPrice.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(10).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.LowPrice.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(11).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.MarketLot.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(12).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.ContractName.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(13).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.PQF.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(14).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.TradingUnit.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(15).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.Multiplier.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(16).Width = TmpCtr


                    TmpSplitStr = tmpMarketWatchObj.VolTraded.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(17).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.ValTraded.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(18).Width = TmpCtr

                    TmpSplitStr = tmpMarketWatchObj.AvgTrdPrice.Split(",")
                    TmpCtr = CType(TmpSplitStr(TmpSplitStr.Length - 2), Integer)
                    .Columns(19).Width = TmpCtr

                    ' Val keeps the leading numeric part of the stored zoom text for tmpZoomLevel,
                    ' while the next assignment relies on implicit conversion of the same text.
                    tmpZoomLevel = Val(tmpMarketWatchObj.ZOOMLEVEL)
                End With
                MainGrid.Sheets(0).ZoomFactor = tmpMarketWatchObj.ZOOMLEVEL
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the menu check mark and DefFlag in step; as a Function with no return statement it
    ''' returns Nothing.
    ''' </summary>
    Public Function SetMnuCheckSetDefMW(ByVal MnuSetDetFlag As Boolean)
        'Function that set the menu check
        SetAsDefToolStripMnuItem.Checked = MnuSetDetFlag
        DefFlag = MnuSetDetFlag
    End Function

    ''' <summary>
    ''' Copies the selection's anchor and lead cells into pi, so the print range starts where the
    ''' selection began and ends where it ended.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        pi.ColStart = MainGrid.ActiveSheet.Models.Selection.AnchorColumn
        pi.ColEnd = MainGrid.ActiveSheet.Models.Selection.LeadColumn
        pi.RowStart = MainGrid.ActiveSheet.Models.Selection.AnchorRow
        pi.RowEnd = MainGrid.ActiveSheet.Models.Selection.LeadRow
        ' The default printopts instance is recreated once disposed, because a closed form cannot
        ' be shown again.
        If printopts.IsDisposed Then
            My.Forms.printopts = New printopts
        End If
        printopts.printingfrm = Me
        printopts.StartPage(Me)
    End Sub

    Private Sub frmMarketwatch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown 'handles the shown event
        If tmpTable.Rows.Count <> 0 Then UpdtColorOnLoad() 'Update the forecolor for the data that is loaded from the file
        MainGrid.Focus() 'setting the maingrid into focus
        If MainGrid.ActiveSheet.RowCount > 0 Then
            MainGrid.ActiveSheet.ActiveRowIndex = 0
            ' Selects the whole first row: row 0, column 0, one row high, spanning every column.
            MainGrid.Sheets(0).AddSelection(0, 0, 1, MainGrid.Sheets(0).ColumnCount)
        End If
        ' Returns -1 when no column named ContractId is configured, in which case SelectedSeriesId
        ' keeps its previous value.
        Dim intCI As Integer = MWDCArrFindByColName("ContractId")
        'Need selected seriesid for prevclose
        If intCI <> -1 Then
            SelectedSeriesId = Val(MainGrid.ActiveSheet.Cells(0, MWDCColArr(intCI).ColCurrIdx).Value)
        End If
        ' These two types match the cases handled in BCastFetchTimer_Tick; registration and adding
        ' to the bridge list happen before the timer starts so queued data is only read once
        ' routing is in place.
        BCastRouteObj.RegisterUMSType(1704)
        BCastRouteObj.RegisterUMSType(1707)
        NIML_MsgBridge.BCastRouteRegister.Add(BCastRouteObj)
        Form1.ResetVar()
        'Start the Timers
        BCastFetchTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the ContractCode text of each visible row, one per line, to Series_Filter.txt under
    ''' PathStr, overwriting any existing file; hidden rows are skipped and an empty grid writes an
    ''' empty file.
    ''' </summary>
    Private Sub ApplySeriesSelectionToTickerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplySeriesSelectionToTickerToolStripMenuItem.Click
        Dim tmpStrBuilder As New System.Text.StringBuilder
        Dim TmpRowCtr As Integer
        Dim TmpStr As String
        With MainGrid.Sheets(0)
            For TmpRowCtr = 0 To .Rows.Count - 1
                If .Rows(TmpRowCtr).Visible Then
                    TmpStr = .Cells(TmpRowCtr, MWDCColArr(CType(cMainGrid.ContractCode, Integer)).ColCurrIdx).Text & ControlChars.NewLine
                    tmpStrBuilder.Append(TmpStr)
                End If
            Next
        End With
        My.Computer.FileSystem.WriteAllText(PathStr & "\Series_Filter.txt", tmpStrBuilder.ToString, False)
    End Sub

    ''' <summary>
    ''' Scans for the first row whose ContractId equals SeriesId and fills the ByRef outputs from
    ''' it. Outputs keep their incoming values when no row matches or when the matching quantity
    ''' cell is empty.
    ''' </summary>
    Public Function RequeryOrdPara(ByVal FormType As String, ByVal SeriesId As Integer, ByRef BQty As Integer, ByRef BPrice As Decimal, ByRef SQty As Integer, ByRef SPrice As Decimal)
        Dim intRowCtr As Integer
        With MainGrid.Sheets(0)
            For intRowCtr = 0 To .Rows.Count - 1
                If .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.ContractId, Integer)).ColCurrIdx).Value = SeriesId Then
                    If .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.SellQty, Integer)).ColCurrIdx).Text.Length > 0 Then
                        ' A quantity ending in "#" has the marker removed before conversion, e.g.
                        ' "250#" becomes Mid("250#", 1, 3) = "250" and Val gives 250; otherwise
                        ' the cell's Value is used directly.
                        SQty = IIf(Microsoft.VisualBasic.Right(.Cells(intRowCtr, MWDCColArr(CType(cMainGrid.SellQty, Integer)).ColCurrIdx).Text, 1) = "#", Val(Mid(.Cells(intRowCtr, MWDCColArr(CType(cMainGrid.SellQty, Integer)).ColCurrIdx).Text, 1, .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.SellQty, Integer)).ColCurrIdx).Text.Length - 1)), .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.SellQty, Integer)).ColCurrIdx).Value)
                        SPrice = .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.SellPrice, Integer)).ColCurrIdx).Value
                    End If
                    If .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.BuyQty, Integer)).ColCurrIdx).Text.Length > 0 Then
                        BQty = IIf(Microsoft.VisualBasic.Right(.Cells(intRowCtr, MWDCColArr(CType(cMainGrid.BuyQty, Integer)).ColCurrIdx).Text, 1) = "#", Val(Mid(.Cells(intRowCtr, MWDCColArr(CType(cMainGrid.BuyQty, Integer)).ColCurrIdx).Text, 1, .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.BuyQty, Integer)).ColCurrIdx).Text.Length - 1)), .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.BuyQty, Integer)).ColCurrIdx).Value)
                        BPrice = .Cells(intRowCtr, MWDCColArr(CType(cMainGrid.BuyPrice, Integer)).ColCurrIdx).Value
                    End If
                    Exit For
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Builds a comma-joined sort expression from the four combo boxes in order, skipping empty
    ''' ones, e.g. selections in boxes 1 and 3 of "BuyPrice" and "SellQty" give "BuyPrice,SellQty".
    ''' Each key is also saved to its SortStr slot, which is cleared to "" when nothing is chosen.
    ''' </summary>
    Private Sub ApplySortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplySortToolStripMenuItem.Click
        Dim SortStr As String = ""
        Dim tmpMarketWatchObj As Utility.MWDCClass
        Dim tmpObj As New MarketWatchDCSettings

        tmpMarketWatchObj = tmpObj.GetElementByName(MarketWatchName)
        tmpMarketWatchObj.SortStr1 = ""
        If ToolStripComboBox1.SelectedItem IsNot Nothing Then
            SortStr = ToolStripComboBox1.SelectedItem.ToString
            tmpMarketWatchObj.SortStr1 = (ToolStripComboBox1.SelectedItem.ToString)
        End If
        tmpMarketWatchObj.SortStr2 = ""
        If ToolStripComboBox2.SelectedItem IsNot Nothing Then
            If Trim(SortStr) <> "" Then SortStr = SortStr & ","
            SortStr = SortStr & ToolStripComboBox2.SelectedItem.ToString
            tmpMarketWatchObj.SortStr2 = (ToolStripComboBox2.SelectedItem.ToString)
        End If
        tmpMarketWatchObj.SortStr3 = ""
        If ToolStripComboBox3.SelectedItem IsNot Nothing Then
            If Trim(SortStr) <> "" Then SortStr = SortStr & ","
            SortStr = SortStr & ToolStripComboBox3.SelectedItem.ToString
            tmpMarketWatchObj.SortStr3 = (ToolStripComboBox3.SelectedItem.ToString)
        End If
        tmpMarketWatchObj.SortStr4 = ""
        If ToolStripComboBox4.SelectedItem IsNot Nothing Then
            If Trim(SortStr) <> "" Then SortStr = SortStr & ","
            SortStr = SortStr & ToolStripComboBox4.SelectedItem.ToString
            tmpMarketWatchObj.SortStr4 = (ToolStripComboBox4.SelectedItem.ToString)
        End If
        tmpObj.SetElement(tmpMarketWatchObj)

        ' Collects visible ContractIds as " 101 205 " so a later search for " 205 " matches whole
        ' ids only, not a longer id such as 2051.
        Dim TmpStr As String = " "
        Dim TmpRowCtr As Integer
        With MainGrid.Sheets(0)
            For TmpRowCtr = 0 To .RowCount - 1
                If .Rows(TmpRowCtr).Visible Then
                    TmpStr = TmpStr & (.Cells(TmpRowCtr, MWDCColArr(CType(cMainGrid.ContractId, Integer)).ColCurrIdx).Text & " ")
                End If
            Next
        End With

        ' Sorting reorders rows, so per-cell colours are cleared first and reapplied after the
        ' grid is reconfigured.
        ResetGridColor()
        tmpDataView.Sort = SortStr
        ConfMainGrid()
        UpdtColorOnLoad()

        With MainGrid.Sheets(0)
            For TmpRowCtr = 0 To .RowCount - 1
                ' Row positions change after the sort, so visibility is restored by ContractId;
                ' InStr returns 0 when absent, which hides the row.
                If InStr(TmpStr, " " & .Cells(TmpRowCtr, MWDCColArr(CType(cMainGrid.ContractId, Integer)).ColCurrIdx).Text & " ", CompareMethod.Text) Then
                    .Rows(TmpRowCtr).Visible = True
                Else
                    .Rows(TmpRowCtr).Visible = False
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Fills the combo boxes from the saved sort keys each time the menu opens, blanking each one
    ''' first so text from an earlier opening does not remain.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opened
        Dim tmpMarketWatchObj As Utility.MWDCClass
        Dim tmpObj As New MarketWatchDCSettings
        tmpMarketWatchObj = tmpObj.GetElementByName(MarketWatchName)
        ToolStripComboBox1.Text = ""
        If tmpMarketWatchObj.SortStr1 <> "" Then ToolStripComboBox1.Text = (tmpMarketWatchObj.SortStr1)
        ToolStripComboBox2.Text = ""
        If tmpMarketWatchObj.SortStr2 <> "" Then ToolStripComboBox2.Text = (tmpMarketWatchObj.SortStr2)
        ToolStripComboBox3.Text = ""
        If tmpMarketWatchObj.SortStr3 <> "" Then ToolStripComboBox3.Text = (tmpMarketWatchObj.SortStr3)
        ToolStripComboBox4.Text = ""
        If tmpMarketWatchObj.SortStr4 <> "" Then ToolStripComboBox4.Text = (tmpMarketWatchObj.SortStr4)
    End Sub

    ''' <summary>
    ''' With every combo box cleared, applying the sort yields an empty expression and blanks all
    ''' four saved keys.
    ''' </summary>
    Private Sub RemoveSortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSortToolStripMenuItem.Click
        ToolStripComboBox1.SelectedIndex = -1
        ToolStripComboBox2.SelectedIndex = -1
        ToolStripComboBox3.SelectedIndex = -1
        ToolStripComboBox4.SelectedIndex = -1
        ApplySortToolStripMenuItem_Click(ApplySortToolStripMenuItem, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Handles at most one queued message per tick. Each message is framed by a 4-byte
    ''' little-endian size prefix followed by that many bytes, with the type read from offset 4 of
    ''' the full frame.
    ''' </summary>
    Private Sub BCastFetchTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BCastFetchTimer.Tick
        Dim GrpHdrArr() As Byte
        Dim GrpHdrMsgType As Integer
        Dim GrpHdrMsgSize As Integer
        Dim tmpIdx As Integer
        Dim tmpValue As Integer
        Dim ModIntIdx As Integer = -1
        Dim tmpMWStr As String = ""
        Dim StrBuilder As New System.Text.StringBuilder
        Dim tmpCnt As Integer
        Dim TmpBackColor As System.Drawing.Color
        Dim tmpStr As String

        If PostBCastFetchArr.CQ_Length > 0 Then
            ' The timer is paused while a message is processed, and the Finally block restarts it
            ' even if parsing throws.
            BCastFetchTimer.Enabled = False
            Try
            GrpHdrArr = PostBCastFetchArr.CQ_Fetch(4, True)
            GrpHdrMsgSize = GetNumberLE(GrpHdrArr, 0, 4)

            ' Waits until the whole message is queued, e.g. a size of 244 needs at least 248 bytes
            ' available. The second fetch takes the size plus the four prefix bytes, so offsets
            ' below count from the start of the prefix.
            If GrpHdrMsgSize >= 4 AndAlso PostBCastFetchArr.CQ_Length - 4 >= GrpHdrMsgSize Then
                GrpHdrArr = PostBCastFetchArr.CQ_Fetch(GrpHdrMsgSize + 4, False)
                GrpHdrMsgType = GetNumberLE(GrpHdrArr, 4, 4)

                If MarketWatchName IsNot Nothing AndAlso MarketWatchName.Trim.Length > 0 Then
                    Dim tmpSeriesId As Integer
                    Dim tmpTotalRows As Integer
                    Select Case GrpHdrMsgType
                        Case 1707
                            ' A 1707 message is acted on only when it is longer than 240 bytes and
                            ' byte 240 equals 68; the series id is read from offset 16.
                            If GrpHdrArr.Length > 240 AndAlso GrpHdrArr(240) = 68 Then
                                tmpSeriesId = GetNumberLE(GrpHdrArr, 16, 4)
                                UpdtTmpTable(tmpSeriesId)

                                ' Looks up the series id's slot in SeriesIdArr. A new id takes the
                                ' next free slot while LastSeriesIdArr is below the upper bound,
                                ' and is otherwise left without a colour snapshot.
                                For tmpIdx = 0 To SeriesIdArr.GetLength(0) - 1
                                    If SeriesIdArr(tmpIdx, 0, 0) = tmpSeriesId Then
                                        ModIntIdx = tmpIdx
                                        Exit For
                                    End If
                                Next
                                If ModIntIdx = -1 AndAlso LastSeriesIdArr < SeriesIdArr.GetUpperBound(0) Then
                                    LastSeriesIdArr += 1
                                    ModIntIdx = LastSeriesIdArr
                                End If

                                If ModIntIdx >= 0 AndAlso ModIntIdx <= SeriesIdArr.GetUpperBound(0) Then
                                    SeriesIdArr(ModIntIdx, 0, 0) = tmpSeriesId
                                    tmpCnt = FindSeriesIdRow(tmpSeriesId)

                                    ' Slot column 0 holds the id, so cell colours are stored one
                                    ' column to the right: grid column c goes to index c + 1, with
                                    ' back colour in layer 0 and fore colour in layer 1.
                                    For tmpIdx = 1 To MainGrid.Sheets(0).ColumnCount
                                        SeriesIdArr(ModIntIdx, tmpIdx, 0) = MainGrid.Sheets(0).Cells(tmpCnt, tmpIdx - 1).BackColor
                                        SeriesIdArr(ModIntIdx, tmpIdx, 1) = MainGrid.Sheets(0).Cells(tmpCnt, tmpIdx - 1).ForeColor
                                    Next
                                End If
                            End If
                        Case 1704
                            ' A 1704 message carries its entry count at offset 12 and 12-byte
                            ' entries from offset 16, each starting with a series id.
                            tmpTotalRows = GetNumberLE(GrpHdrArr, 12, 4)
                            For tmpIdx = 1 To tmpTotalRows
                                ' Stops before reading past the buffer, e.g. a 44-byte message
                                ' gives (44 - 20) \ 12 = 2, allowing entries 1 to 3; the third
                                ' reads bytes 40 to 43.
                                If (GrpHdrArr.Length - 20) \ 12 < tmpIdx - 1 Then Exit For
                                tmpSeriesId = GetNumberLE(GrpHdrArr, 16 + ((tmpIdx - 1) * 12), 4)
                                UpdtTmpTable_CP(tmpSeriesId)
                            Next

                    End Select
                End If
            End If
            Finally
                BCastFetchTimer.Enabled = True
            End Try
        End If
        ' Cycles through 1 to 19 on every tick, whether or not a message was handled.
        MWRefreshTimer += 1
        If MWRefreshTimer >= 20 Then
            MWRefreshTimer = 1
        End If
    End Sub

    ''' <summary>
    ''' Repaints only, with no data reload.
    ''' </summary>
    Private Sub Level1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level1ToolStripMenuItem.Click
        MainGrid.Refresh()
    End Sub

    Public Sub Level2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level2ToolStripMenuItem.Click
        ' Commits pending row changes in the view's table before repainting and reconfiguring the
        ' grid.
        tmpDataView.Table.AcceptChanges()
        MainGrid.Refresh()
        ConfMainGrid()
    End Sub

    ''' <summary>
    ''' Re-pulls every row through UpdtTmpTable by ContractId, then commits and reconfigures the
    ''' grid, showing a wait cursor for the duration.
    ''' </summary>
    Private Sub Level3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level3ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim Tmp1Row As DataRow
        For Each Tmp1Row In tmpDataView.Table.Rows
            UpdtTmpTable(Tmp1Row.Item("ContractId"))
        Next
        tmpDataView.Table.AcceptChanges()
        MainGrid.Refresh()
        ConfMainGrid()
        Me.Cursor = Cursors.Default
    End Sub

#Region " Reset Grid Color "
    ''' <summary>
    ''' Clears per-cell colour overrides on every cell so cells fall back to their default colours;
    ''' always returns True.
    ''' </summary>
    Public Function ResetGridColor() As Boolean

        Dim tmpRow As Integer
        Dim tmpCol As Integer
        With MainGrid.Sheets(0)
            For tmpRow = 0 To .Rows.Count - 1
                For tmpCol = 0 To .ColumnCount - 1
                    .Cells(tmpRow, tmpCol).ResetBackColor()
                    .Cells(tmpRow, tmpCol).ResetForeColor()
                Next
            Next
        End With
        Return True
    End Function
#End Region

End Class
