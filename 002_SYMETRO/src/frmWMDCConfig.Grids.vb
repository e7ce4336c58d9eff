Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmWMDCConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saved layout of the market watch being edited (tmpfrmMW), Nothing for a new one.
    ''' </summary>
    Private Function EditedMW() As MWDCClass
        If tmpfrmMW Is Nothing Then Return Nothing
        Return (New MarketWatchDCSettings).GetElementByName(tmpfrmMW.MarketWatchName)
    End Function

    ''' <summary>
    ''' The delivery contracts, through frmWMConfig's contract list.
    ''' </summary>
    Function ConfSeriesGrid()
        Dim MWRec As MWDCClass = EditedMW()
        frmWMConfig.FillSeriesGrid(SeriesGrid, SeriesDCArr, If(MWRec Is Nothing, "", MWRec.SEL_SERIES))
    End Function

    ''' <summary>
    ''' The delivery columns' colour settings (MWDCColArr order, as DCColorArr), through
    ''' frmWMConfig's colour grid.
    ''' </summary>
    Function ConfColorGrid()
        If MWDCColArr(0).ColName Is Nothing Then MakeMWDCColArr()
        frmWMConfig.FillColorGrid(ColorGrid, MWDCColArr, If(tmpfrmMW Is Nothing, Nothing, tmpfrmMW.DCColorArr))
    End Function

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

        Dim MWRec As MWDCClass = EditedMW()
        If MWRec Is Nothing Then MWRec = New MWDCClass
        frmWMConfig.SetSwatch(lblHDFG, lblHBG, MWRec.HEAD_ROW_FG_BG, mwHeaderRowFG, mwHeaderRowBG)
        frmWMConfig.SetSwatch(lblForeColor, lblBackColor, MWRec.NOR_ROW_FG_BG_ODD, mwNormalOddFG, mwNormalOddBG)
        frmWMConfig.SetSwatch(lblERowFG, lblERBG, MWRec.NOR_ROW_FG_BG_EVEN, mwNormalEvenFG, mwNormalEvenBG)
        frmWMConfig.SetSwatch(lblSRowFG, lblSRowBG, MWRec.SEL_ROW_FG_BG, mwSelectedRFG, mwSelectedRBG)
        Dim f() As String = Split(MWRec.FONT, ",")
        TmpFont = If(f.Length >= 2, New Font(f(0), CSng(Val(f(f.Length - 1)))), mwDefaultFont)
        lblFont.Font = TmpFont
        lblFont.Text = TmpFont.Name & ", " & TmpFont.SizeInPoints
        Return True
    End Function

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
