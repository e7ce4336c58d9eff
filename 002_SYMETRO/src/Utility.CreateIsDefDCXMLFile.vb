Partial Module Utility

    ''' <summary>
    ''' Writes MWDCConfig.xml with the exchange's default delivery market watch, "IIBX Default"
    ''' (frmMWDCDel falls back on it), every delivery column shown, as CreateIsDefXMLFile does for
    ''' futures.
    ''' </summary>
    Public Function CreateIsDefDCXMLFile()
        Dim objMW As New MWDCClass
        Dim SelCols As New List(Of String)
        MakeMWDCColArr()
        objMW.Name = "IIBX Default"
        objMW.FROZENCOLS = "0"
        objMW.ZOOMLEVEL = "1"
        objMW.HEAD_ROW_FG_BG = "255,255,255,47,63,115"
        objMW.NOR_ROW_FG_BG_ODD = "255,255,255,0,0,0"
        objMW.NOR_ROW_FG_BG_EVEN = "255,255,255,32,32,32"
        objMW.SEL_ROW_FG_BG = "255,255,255,0,0,128"
        objMW.FONT = "Arial,8.25"
        objMW.IS_DEFAULT = "Y"
        objMW.BLANK_LINE_PRODUCT = "N"
        For I As Integer = 0 To UBound(MWDCColArr)
            If MWDCColArr(I).ColName = "" Then Continue For
            objMW.SetVal(MWDCColArr(I).ColName, frmMarketwatch.DefColorStr(MWDCColArr(I)))
            SelCols.Add(MWDCColArr(I).ColName & ":" & IIf(MWDCColArr(I).ColVisible, "1", "0"))
        Next
        objMW.SEL_COLUMNS = String.Join(",", SelCols)
        Call New MarketWatchDCSettings().AddElement(objMW)
    End Function

End Module
