Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmWMConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saved layout of the market watch being edited (tmpfrmMW), Nothing for a new one.
    ''' </summary>
    Private Function EditedMW() As MWClass
        If tmpfrmMW Is Nothing Then Return Nothing
        Return (New MarketWatchSettings).GetElementByName(tmpfrmMW.MarketWatchName)
    End Function

    ''' <summary>
    ''' Lists every contract with a tick, ticked unless the layout's SEL_SERIES hides it. Columns:
    ''' tick, contract code, contract name, hidden contract id.
    ''' </summary>
    Function ConfSeriesGrid()
        Dim MWRec As MWClass = EditedMW()
        FillSeriesGrid(SeriesGrid, SeriesArr, If(MWRec Is Nothing, "", MWRec.SEL_SERIES))
    End Function

    ''' <summary>
    ''' The contract list of either configuration form, from its contract array (entry 0 is empty).
    ''' </summary>
    Friend Shared Sub FillSeriesGrid(ByVal SeriesGrid As FpSpread, ByVal Series() As Init.tSeries, ByVal SelSeries As String)
        Dim Hidden() As String = Split(SelSeries, ",")
        Dim tbl As New DataTable
        tbl.Columns.Add(" ", GetType(Boolean))
        tbl.Columns.Add("ContractCode", GetType(String))
        tbl.Columns.Add("ContractName", GetType(String))
        tbl.Columns.Add("ContractId", GetType(Integer))
        For i As Integer = 1 To Series.Length - 1
            tbl.Rows.Add(Array.IndexOf(Hidden, Series(i).SeriesCode) = -1, Series(i).SeriesCode, Series(i).SeriesName, Series(i).SeriesId)
        Next
        With SeriesGrid.Sheets(0)
            .DataSource = tbl
            .ColumnHeader.RowCount = 1
            Dim Heads() As String = {" ", "Contract Code", "Contract Name", "Contract Id"}
            Dim Widths() As Integer = {30, 150, 250, 70}
            For c As Integer = 0 To Heads.Length - 1
                .ColumnHeader.Cells(0, c).Text = Heads(c)
                .ColumnHeader.Cells(0, c).HorizontalAlignment = IIf(c = 0, CellHorizontalAlignment.Center, CellHorizontalAlignment.Left)
                .ColumnHeader.Cells(0, c).VerticalAlignment = CellVerticalAlignment.Center
                .Columns(c).Width = Widths(c)
                .Columns(c).VerticalAlignment = CellVerticalAlignment.Center
            Next
            .Columns(3).Visible = False
        End With
        SetGridRow(SeriesGrid, 0)
        With SeriesGrid.Sheets(0)
            .Columns(0).Locked = False
            .Columns(0).CellType = New CheckBoxCellType
        End With
    End Sub

    ''' <summary>
    ''' One row per market watch column (in MWColArr order, as ColorArr), showing its colour setting:
    ''' colour mode, compare base, same, up and down F/G and B/G as cell colours, and hidden the
    ''' column name, width and visible flag.
    ''' </summary>
    Function ConfColorGrid()
        If MWColArr(0).ColName Is Nothing Then MakeMWColArr()
        FillColorGrid(ColorGrid, MWColArr, If(tmpfrmMW Is Nothing, Nothing, tmpfrmMW.ColorArr))
    End Function

    ''' <summary>
    ''' The colour grid of either configuration form: ColArr is its column array, Saved the open
    ''' market watch's colour settings in that order (Nothing for a new layout).
    ''' </summary>
    Friend Shared Sub FillColorGrid(ByVal ColorGrid As FpSpread, ByVal ColArr() As Init.eMWColumn, ByVal Saved() As String)
        Dim Heads() As String = {"Column", "Color On", "Compare With", "Same F/G", "Same B/G", "Up F/G", "Up B/G", "Down F/G", "Down B/G", "ColName", "Width", "Visible"}
        With ColorGrid.Sheets(0)
            .ColumnCount = Heads.Length
            .RowCount = ColArr.Length
            .ColumnHeader.RowCount = 1
            For c As Integer = 0 To Heads.Length - 1
                .ColumnHeader.Cells(0, c).Text = Heads(c)
                .ColumnHeader.Cells(0, c).VerticalAlignment = CellVerticalAlignment.Center
                .Columns(c).Width = IIf(c = 0, 120, IIf(c < 3, 110, 60))
                .Columns(c).Visible = c < 9
            Next
            For r As Integer = 0 To ColArr.Length - 1
                Dim Sett As String = frmMarketwatch.DefColorStr(ColArr(r))
                If Saved IsNot Nothing AndAlso Saved(r) <> "" Then Sett = Saved(r)
                Dim a() As String = Split(Sett, ",")
                Dim cc As frmMarketwatch.tColColor = frmMarketwatch.GetColColor(Sett)
                Dim Colors() As Color = {cc.SameFG, cc.SameBG, cc.UpFG, cc.UpBG, cc.DownFG, cc.DownBG}
                .Cells(r, 0).Text = ColArr(r).ColDesc
                .Cells(r, 1).Text = cc.Mode
                .Cells(r, 2).Text = cc.Base
                For k As Integer = 0 To 5
                    .Cells(r, 3 + k).BackColor = Colors(k)
                Next
                .Cells(r, 9).Text = ColArr(r).ColName
                .Cells(r, 10).Text = a(a.Length - 2)
                .Cells(r, 11).Text = a(a.Length - 1)
            Next
        End With
        SetGridRow(ColorGrid, 0)
    End Sub

    ''' <summary>
    ''' Colours of the form, and the swatches of the General tab from the edited layout (header,
    ''' odd rows, even rows, selected row, font), or the market watch defaults for a new one.
    ''' </summary>
    Function SetColor() As Boolean
        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        btnConfirm.ForeColor = clsCustColor.ActionButton_ForeColor
        btnConfirm.BackColor = clsCustColor.ActionButton_BackColor
        btnCancel.ForeColor = clsCustColor.ActionButton_ForeColor
        btnCancel.BackColor = clsCustColor.ActionButton_BackColor

        Dim MWRec As MWClass = EditedMW()
        If MWRec Is Nothing Then MWRec = New MWClass
        SetSwatch(lblHDFG, lblHBG, MWRec.HEAD_ROW_FG_BG, mwHeaderRowFG, mwHeaderRowBG)
        SetSwatch(lblForeColor, lblBackColor, MWRec.NOR_ROW_FG_BG_ODD, mwNormalOddFG, mwNormalOddBG)
        SetSwatch(lblERowFG, lblERBG, MWRec.NOR_ROW_FG_BG_EVEN, mwNormalEvenFG, mwNormalEvenBG)
        SetSwatch(lblSRowFG, lblSRowBG, MWRec.SEL_ROW_FG_BG, mwSelectedRFG, mwSelectedRBG)
        Dim f() As String = Split(MWRec.FONT, ",")
        TmpFont = If(f.Length >= 2, New Font(f(0), CSng(Val(f(f.Length - 1)))), mwDefaultFont)
        lblFont.Font = TmpFont
        lblFont.Text = TmpFont.Name & ", " & TmpFont.SizeInPoints
        Return True
    End Function

    ''' <summary>
    ''' A swatch pair from "R,G,B,R,G,B" (F/G then B/G), the defaults when the string has fewer parts.
    ''' </summary>
    Friend Shared Sub SetSwatch(ByVal FG As Label, ByVal BG As Label, ByVal Sett As String, ByVal DefFG As Color, ByVal DefBG As Color)
        Dim a() As String = Split(Sett & "", ",")
        FG.BackColor = If(a.Length >= 6, frmMarketwatch.RGBColor(a, 0), DefFG)
        BG.BackColor = If(a.Length >= 6, frmMarketwatch.RGBColor(a, 3), DefBG)
    End Sub

    ''' <summary>
    ''' Choices of the colour mode column of ColorGrid.
    ''' </summary>
    Function FillCmbCLUChange()
        cmbClUChange.Items.Clear()
        cmbClUChange.Items.AddRange(frmMarketwatch.CLUModes)
    End Function

    ''' <summary>
    ''' Choices of the compare base column of ColorGrid.
    ''' </summary>
    Function FillCmbCLUComp()
        CmbCLUComp.Items.Clear()
        CmbCLUComp.Items.AddRange(frmMarketwatch.CLUBases)
    End Function

End Class
