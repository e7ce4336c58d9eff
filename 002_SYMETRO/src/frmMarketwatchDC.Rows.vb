Partial Public Class frmMarketwatchDC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid row showing the contract, -1 when it is not in the grid.
    ''' </summary>
    Public Function FindSeriesIdRow(ByVal SeriesId As Integer) As Integer
        Dim Col As Integer = MyMWDCColArr(cMainGrid.ContractId).ColCurrIdx
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                If Val(.Cells(i, Col).Value & "") = SeriesId Then Return i
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' Puts MWDCArr's figures for one contract into its row, as FillGrid does, and colours the
    ''' changed cells.
    ''' </summary>
    Public Function UpdtTmpTable(ByVal SeriesId As Integer)
        Dim SIdx As Integer = FindSeriesDCArrIndex(SeriesId)
        Dim r As Integer = GetMWDCArrIdx(SeriesId)
        If SIdx = -1 Or r = -1 Then Exit Function
        Dim Rows() As DataRow = tmpTable.Select("ContractId=" & SeriesId)
        If Rows.Length = 0 Then Exit Function
        Dim workRow As DataRow = Rows(0)
        Dim PD As Double = SeriesDCArr(SIdx).PriceDenom
        workRow("BuyPrice") = IIf(MWDCArr(r).BuyPrice <> 0, MWDCArr(r).BuyPrice / PD, DBNull.Value)
        workRow("BuyQty") = IIf(MWDCArr(r).BuyPrice <> 0, MWDCArr(r).BuyQty & MWDCArr(r).BuyInd, DBNull.Value)
        workRow("SellPrice") = IIf(MWDCArr(r).SellPrice <> 0, MWDCArr(r).SellPrice / PD, DBNull.Value)
        workRow("SellQty") = IIf(MWDCArr(r).SellPrice <> 0, MWDCArr(r).SellQty & MWDCArr(r).SellInd, DBNull.Value)
        If MWDCArr(r).LastTradePrice <> 0 Then
            If MWDCArr(r).NoOfTrades > 0 Then
                workRow("LastTrdPrice") = MWDCArr(r).LastTradePrice / PD
                workRow("HighPrice") = MWDCArr(r).HighPrice / PD
                workRow("LowPrice") = MWDCArr(r).LowPrice / PD
            End If
            workRow("VolTraded") = MWDCArr(r).TotVol
            workRow("ValTraded") = MWDCArr(r).TotValue / 100
            If MWDCArr(r).TotVol <> 0 Then workRow("AvgTrdPrice") = Math.Round(MWDCArr(r).TotValue / (MWDCArr(r).TotVol * 100 * MWDCArr(r).Multiplier), 2)
        End If
        ColorRow(workRow, SIdx, r, True)
    End Function

    ''' <summary>
    ''' Colours the cells of the dynamic columns of one row, by each column's setting in
    ''' DCColorArr. OnChange False (at load) leaves the values seen so far alone.
    ''' </summary>
    Private Sub ColorRow(ByVal workRow As DataRow, ByVal SIdx As Integer, ByVal r As Integer, ByVal OnChange As Boolean)
        Dim GridRow As Integer = FindSeriesIdRow(SeriesDCArr(SIdx).SeriesId)
        For c As Integer = 0 To MyMWDCColArr.Length - 1
            If MyMWDCColArr(c).ColSubType <> Init.eMWColSubType.DYNAMIC_VAL Then Continue For
            Dim cc As frmMarketwatch.tColColor = frmMarketwatch.GetColColor(DCColorArr(c))
            If Not OnChange And cc.Base <> frmMarketwatch.CLUBases(1) Then Continue For
            frmMarketwatch.ColorCell(MainGrid.Sheets(0), GridRow, MyMWDCColArr(c).ColCurrIdx, cc, SeriesDCArr(SIdx).SeriesId & "|" & MyMWDCColArr(c).ColName, LastValArr, workRow(MyMWDCColArr(c).ColName), MWDCArr(r).ClosePrice / SeriesDCArr(SIdx).PriceDenom)
        Next
    End Sub

    ''' <summary>
    ''' A closing price arrived (1704): the cells compared with it are coloured again.
    ''' </summary>
    Public Function UpdtTmpTable_CP(ByVal SeriesId As Integer)
        Dim SIdx As Integer = FindSeriesDCArrIndex(SeriesId)
        Dim r As Integer = GetMWDCArrIdx(SeriesId)
        If SIdx = -1 Or r = -1 Then Exit Function
        Dim Rows() As DataRow = tmpTable.Select("ContractId=" & SeriesId)
        If Rows.Length > 0 Then ColorRow(Rows(0), SIdx, r, False)
    End Function

    ''' <summary>
    ''' Gives the rows their odd and even colours from the saved layout, colours the cells that are
    ''' compared with the close price, then puts back the colours that broadcasts gave (SeriesIdArr),
    ''' as rows move on a sort.
    ''' </summary>
    Public Function UpdtColorOnLoad()
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                .Rows(i).ForeColor = IIf(i Mod 2 = 0, GridDefFG_ODD, GridDefFG_EVEN)
                .Rows(i).BackColor = IIf(i Mod 2 = 0, GridDefBG_ODD, GridDefBG_EVEN)
            Next
            For Each dRow As DataRow In tmpTable.Rows
                Dim SIdx As Integer = FindSeriesDCArrIndex(CInt(dRow("ContractId")))
                Dim r As Integer = GetMWDCArrIdx(CInt(dRow("ContractId")))
                If SIdx <> -1 And r <> -1 Then ColorRow(dRow, SIdx, r, False)
            Next
            For i As Integer = 0 To LastSeriesIdArr
                Dim RowNo As Integer = FindSeriesIdRow(SeriesIdArr(i, 0, 0))
                If RowNo = -1 Then Continue For
                For j As Integer = 1 To Math.Min(.ColumnCount, SeriesIdArr.GetUpperBound(1))
                    If SeriesIdArr(i, j, 0) IsNot Nothing Then .Cells(RowNo, j - 1).BackColor = SeriesIdArr(i, j, 0)
                    If SeriesIdArr(i, j, 1) IsNot Nothing Then .Cells(RowNo, j - 1).ForeColor = SeriesIdArr(i, j, 1)
                Next
            Next
        End With
    End Function

End Class
