Imports FarPoint.Win.Spread

Partial Public Class frmMarketwatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A column's setting in MWConfig.xml / MWDCConfig.xml (ColorArr, DCColorArr) is a comma list:
    ''' same F/G R,G,B, same B/G R,G,B, then optionally colour mode, compare base, up F/G R,G,B,
    ''' up B/G R,G,B, down F/G R,G,B, down B/G R,G,B, and last width and visible. The modes and
    ''' bases are the items of frmWMConfig's cmbClUChange and CmbCLUComp.
    ''' </summary>
    Friend Shared CLUModes() As String = {"No Color", "Color on Change"}
    Friend Shared CLUBases() As String = {"Last Value", "Close Price"}

    Friend Structure tColColor
        Dim Mode As String
        Dim Base As String
        Dim SameFG, SameBG, UpFG, UpBG, DownFG, DownBG As Color
    End Structure

    Friend Shared Function GetColColor(ByVal SettStr As String) As tColColor
        Dim a() As String = Split(SettStr & "", ",")
        Dim cc As New tColColor
        cc.Mode = CLUModes(0)
        cc.Base = CLUBases(0)
        If a.Length >= 8 Then
            cc.SameFG = RGBColor(a, 0)
            cc.SameBG = RGBColor(a, 3)
        End If
        If a.Length >= 22 Then
            cc.Mode = a(6)
            cc.Base = a(7)
            cc.UpFG = RGBColor(a, 8)
            cc.UpBG = RGBColor(a, 11)
            cc.DownFG = RGBColor(a, 14)
            cc.DownBG = RGBColor(a, 17)
        End If
        Return cc
    End Function

    ''' <summary>
    ''' Setting of a column that has none yet: white on black, and the bid, offer and last price
    ''' coloured green or red on a rise or fall from their last value.
    ''' </summary>
    Friend Shared Function DefColorStr(ByVal Col As Init.eMWColumn) As String
        Dim Same As String = "255,255,255,0,0,0"
        If Col.ColName = "BuyPrice" Or Col.ColName = "SellPrice" Or Col.ColName = "LastTrdPrice" Then
            Same &= "," & CLUModes(1) & "," & CLUBases(0) & ",255,255,255,0,128,0,255,255,255,192,0,0"
        Else
            Same &= "," & CLUModes(0) & "," & CLUBases(0) & "," & Same & "," & Same
        End If
        Return Same & "," & Col.ColWidth & "," & IIf(Col.ColVisible, "1", "0")
    End Function

    Friend Shared Function RGBColor(ByVal a() As String, ByVal i As Integer) As Color
        Return Color.FromArgb(CInt(Val(a(i))), CInt(Val(a(i + 1))), CInt(Val(a(i + 2))))
    End Function

    ''' <summary>
    ''' Colours one grid cell by its value against the value last seen for it or against the close
    ''' price: up, down or same colours, as the column's setting says.
    ''' </summary>
    Friend Shared Sub ColorCell(ByVal Sheet As SheetView, ByVal Row As Integer, ByVal Col As Integer, ByVal cc As tColColor, ByVal Key As String, ByVal LastVals As Hashtable, ByVal NewVal As Object, ByVal ClosePrice As Double)
        If cc.Mode <> CLUModes(1) Or Row < 0 Or IsDBNull(NewVal) Or NewVal Is Nothing Then Exit Sub
        Dim NowVal As Double = Val(CStr(NewVal).Replace("#", "").Replace("[", "").Replace("]", ""))
        Dim BaseVal As Double
        If cc.Base = CLUBases(1) Then
            BaseVal = ClosePrice
        ElseIf LastVals.ContainsKey(Key) Then
            BaseVal = LastVals(Key)
            LastVals(Key) = NowVal
            If NowVal = BaseVal Then Exit Sub
        Else
            LastVals(Key) = NowVal
            Exit Sub
        End If
        With Sheet.Cells(Row, Col)
            If NowVal > BaseVal Then
                .ForeColor = cc.UpFG : .BackColor = cc.UpBG
            ElseIf NowVal < BaseVal Then
                .ForeColor = cc.DownFG : .BackColor = cc.DownBG
            Else
                .ForeColor = cc.SameFG : .BackColor = cc.SameBG
            End If
        End With
    End Sub

    ''' <summary>
    ''' Grid row showing the contract, -1 when it is not in the grid.
    ''' </summary>
    Public Function FindSeriesIdRow(ByVal SeriesId As Integer) As Integer
        Dim Col As Integer = MyMWColArr(cMainGrid.ContractId).ColCurrIdx
        With MainGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                If Val(.Cells(i, Col).Value & "") = SeriesId Then Return i
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' Puts MWArr's figures for one contract into its row, as FillGrid does, and colours the
    ''' changed cells. Spread contracts built on it are refreshed with it.
    ''' </summary>
    Public Function UpdtTmpTable(ByVal SeriesId As Integer)
        Dim SIdx As Integer = FindSeriesArrIndex(SeriesId)
        Dim r As Integer = GetMWArrIdx(SeriesId)
        If SIdx = -1 Or r = -1 Then Exit Function
        Dim Rows() As DataRow = tmpTable.Select("ContractId=" & SeriesId)
        If Rows.Length > 0 Then
            Dim NewRow As DataRow = Rows(0)
            Dim PD As Double = SeriesArr(SIdx).PriceDenom
            If MWArr(r).AssetValue > 0 Then NewRow("UnderlyingValue") = MWArr(r).AssetValue / PD
            If MWArr(r).ClosePrice <> 0 And SeriesArr(SIdx).SeriesType <> "S" Then
                NewRow("BuyPrice") = IIf(MWArr(r).BuyPrice <> 0, MWArr(r).BuyPrice / PD, DBNull.Value)
                NewRow("BuyQty") = IIf(MWArr(r).BuyPrice <> 0, MWArr(r).BuyQty & MWArr(r).BuyInd, DBNull.Value)
                NewRow("SellPrice") = IIf(MWArr(r).SellPrice <> 0, MWArr(r).SellPrice / PD, DBNull.Value)
                NewRow("SellQty") = IIf(MWArr(r).SellPrice <> 0, MWArr(r).SellQty & MWArr(r).SellInd, DBNull.Value)
                If MWArr(r).LastTradePrice <> 0 Then
                    If MWArr(r).NoOfTrades > 0 Then
                        NewRow("LastTrdPrice") = MWArr(r).LastTradePrice / PD
                        NewRow("DeviationPerc") = ((MWArr(r).LastTradePrice - MWArr(r).ClosePrice) * 100) / MWArr(r).ClosePrice
                        NewRow("HighPrice") = MWArr(r).HighPrice / PD
                        NewRow("LowPrice") = MWArr(r).LowPrice / PD
                    End If
                    NewRow("VolTraded") = MWArr(r).TotVol
                    NewRow("ValTraded") = MWArr(r).TotValue / 100
                    If MWArr(r).TotVol <> 0 Then NewRow("AvgTrdPrice") = Math.Round(CDec(MWArr(r).TotValue / (MWArr(r).TotVol * 100 * MWArr(r).Multiplier)), 2)
                End If
            End If
            If MWArr(r).ClosePrice <> 0 Then NewRow("ClosePrice") = MWArr(r).ClosePrice / PD
            NewRow("PrevOpenInt") = MWArr(r).PrevOpenInt
            NewRow("OpenInt") = MWArr(r).OpenInt
            NewRow("ChangeInOpenInt") = MWArr(r).OpenInt - MWArr(r).PrevOpenInt
            If SeriesArr(SIdx).SeriesType = "S" Then UpdtSpreadRow(NewRow, SIdx)
            ColorRow(NewRow, SIdx, r, True)
        End If
        For i As Integer = 1 To SeriesArr.Length - 1
            If SeriesArr(i).SeriesType = "S" And SeriesArr(i).SeriesId <> SeriesId And (SeriesArr(i).NearSeriesId = SeriesId Or SeriesArr(i).FarSeriesId = SeriesId) Then UpdtTmpTable(SeriesArr(i).SeriesId)
        Next
    End Function

    ''' <summary>
    ''' A spread row is priced from its near and far legs, the same way as in FillGrid.
    ''' </summary>
    Private Sub UpdtSpreadRow(ByVal NewRow As DataRow, ByVal SIdx As Integer)
        Dim n As Integer = GetMWArrIdx(SeriesArr(SIdx).NearSeriesId)
        Dim f As Integer = GetMWArrIdx(SeriesArr(SIdx).FarSeriesId)
        If n = -1 Or f = -1 Then Exit Sub
        Dim PD As Double = SeriesArr(SIdx).PriceDenom
        Dim NearLTP As Integer = IIf(MWArr(n).NoOfTrades > 0, MWArr(n).LastTradePrice, 0)
        Dim FarLTP As Integer = IIf(MWArr(f).NoOfTrades > 0, MWArr(f).LastTradePrice, 0)
        If MWArr(f).SellPrice > 0 And MWArr(n).BuyPrice > 0 Then
            NewRow("SellSpread") = "[" & Format((MWArr(f).SellPrice - MWArr(n).BuyPrice) / PD, "####0.0000") & "]"
            If EnableSpreadFlag Then
                NewRow("SellPrice") = Format((MWArr(f).SellPrice - MWArr(n).BuyPrice) / PD, "####0.0000")
                NewRow("SellQty") = Math.Min(MWArr(f).SellQty, MWArr(n).BuyQty)
            End If
        Else
            NewRow("SellSpread") = ""
            If EnableSpreadFlag Then
                NewRow("SellPrice") = DBNull.Value
                NewRow("SellQty") = DBNull.Value
            End If
        End If
        If MWArr(f).BuyPrice > 0 And MWArr(n).SellPrice > 0 Then
            NewRow("BuySpread") = "[" & Format((MWArr(f).BuyPrice - MWArr(n).SellPrice) / PD, "####0.0000") & "]"
            If EnableSpreadFlag Then
                NewRow("BuyPrice") = Format((MWArr(f).BuyPrice - MWArr(n).SellPrice) / PD, "####0.0000")
                NewRow("BuyQty") = Math.Min(MWArr(f).BuyQty, MWArr(n).SellQty)
            End If
        Else
            NewRow("BuySpread") = ""
            If EnableSpreadFlag Then
                NewRow("BuyPrice") = DBNull.Value
                NewRow("BuyQty") = DBNull.Value
            End If
        End If
        If EnableSpreadFlag And FarLTP > 0 And NearLTP > 0 Then
            NewRow("LastTrdPrice") = Format((FarLTP - NearLTP) / PD, "####0.0000")
        Else
            NewRow("LastTrdPrice") = DBNull.Value
        End If
    End Sub

    ''' <summary>
    ''' Colours the cells of the dynamic columns of one row, by each column's setting in ColorArr.
    ''' OnChange False (at load) leaves the values seen so far alone.
    ''' </summary>
    Private Sub ColorRow(ByVal NewRow As DataRow, ByVal SIdx As Integer, ByVal r As Integer, ByVal OnChange As Boolean)
        Dim GridRow As Integer = FindSeriesIdRow(SeriesArr(SIdx).SeriesId)
        Dim LastVals As Hashtable = IIf(SeriesArr(SIdx).SeriesType = "S", LastSprValArr, LastValArr)
        For c As Integer = 0 To MyMWColArr.Length - 1
            If MyMWColArr(c).ColSubType <> Init.eMWColSubType.DYNAMIC_VAL Then Continue For
            Dim cc As tColColor = GetColColor(ColorArr(c))
            If Not OnChange And cc.Base <> CLUBases(1) Then Continue For
            ColorCell(MainGrid.Sheets(0), GridRow, MyMWColArr(c).ColCurrIdx, cc, SeriesArr(SIdx).SeriesId & "|" & MyMWColArr(c).ColName, LastVals, NewRow(MyMWColArr(c).ColName), MWArr(r).ClosePrice / SeriesArr(SIdx).PriceDenom)
        Next
    End Sub

    ''' <summary>
    ''' A closing price arrived (1704): the close and the deviation from it are shown again.
    ''' </summary>
    Public Function UpdtTmpTable_CP(ByVal SeriesId As Integer)
        Dim SIdx As Integer = FindSeriesArrIndex(SeriesId)
        Dim r As Integer = GetMWArrIdx(SeriesId)
        If SIdx = -1 Or r = -1 Then Exit Function
        Dim Rows() As DataRow = tmpTable.Select("ContractId=" & SeriesId)
        If Rows.Length = 0 Or MWArr(r).ClosePrice = 0 Then Exit Function
        Rows(0)("ClosePrice") = MWArr(r).ClosePrice / SeriesArr(SIdx).PriceDenom
        If MWArr(r).NoOfTrades > 0 And SeriesArr(SIdx).SeriesType <> "S" Then Rows(0)("DeviationPerc") = ((MWArr(r).LastTradePrice - MWArr(r).ClosePrice) * 100) / MWArr(r).ClosePrice
        ColorRow(Rows(0), SIdx, r, False)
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
                Dim SIdx As Integer = FindSeriesArrIndex(CInt(dRow("ContractId")))
                Dim r As Integer = GetMWArrIdx(CInt(dRow("ContractId")))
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

    ''' <summary>
    ''' Double-click on a row: the market picture of its contract, frmMWBBOSpread for a spread.
    ''' An open picture is closed first, so it always shows the active row.
    ''' </summary>
    Private Sub OpenBBO()
        Dim RowIdx As Integer = MainGrid.ActiveSheet.ActiveRowIndex
        If RowIdx < 0 Then Exit Sub
        Dim SeriesId As Integer = Val(MainGrid.ActiveSheet.Cells(RowIdx, MWColArr(cMainGrid.ContractId).ColCurrIdx).Value & "")
        Dim Mult As Integer = Val(MainGrid.ActiveSheet.Cells(RowIdx, MWColArr(cMainGrid.Multiplier).ColCurrIdx).Value & "")

        If MainGrid.ActiveSheet.Cells(RowIdx, MWColArr(cMainGrid.ContractType).ColCurrIdx).Text = "S" Then
            If MWBBOSpreadFormRef IsNot Nothing Then MWBBOSpreadFormRef.Close()
            MWBBOSpreadFormRef = New frmMWBBOSpread
            MWBBOSpreadFormRef.MWFormRef = Me
            MWBBOSpreadFormRef.SeriesId = SeriesId
            MWBBOSpreadFormRef.Multiplier = Mult
            MWBBOSpreadFormRef.MdiParent = Start
            MWBBOSpreadFormOpenFlag = True
            MWBBOSpreadFormRef.Show()
            MWBBOSpreadFormRef.BringToFront()
            Exit Sub
        End If

        If MWBBOFormRef IsNot Nothing Then
            MWBBOFormRef.Close()
            MWBBOFormOpenFlag = False
        End If
        MWBBOFormOpenFlag = True
        MWBBOFormRef = New frmMWBBO
        MWBBOFormRef.MWFormRef = Me
        MWBBOFormRef.SeriesId = SeriesId
        MWBBOFormRef.Multiplier = Mult
        MWBBOFormRef.MWActiveIdx = RowIdx
        MWBBOFormRef.TimerStatus = IIf(BCastFetchTimer.Enabled, "Timer On", "Timer Off")
        MWBBOFormRef.MdiParent = Start
        MWBBOFormRef.Dock = DockStyle.None
        MWBBOFormRef.QueryFlag = False
        MWBBOFormRef.Show()
        MWBBOFormRef.BringToFront()
        MWBBOFormRef.WindowState = FormWindowState.Normal
    End Sub

End Class
