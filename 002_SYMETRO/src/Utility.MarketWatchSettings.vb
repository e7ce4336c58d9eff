' Keeps named market watch layouts as MWClass objects in the MWDet list, which is saved to
' MWConfig.xml under Init.PathStr. Lookups and deletes call ReadSettings before they search. Adds
' and deletes call WriteSettings after changing the list, so every change goes back to the file.
' SetVal lets a caller fill one MWClass field from a key string. Layouts are told apart only by
' Name, and an update is a delete followed by an add.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Xml

Partial Module Utility

#Region "MarketWatch Functionality"

    Partial Public Class MWClass

        ''' <summary>
        ''' Copies Val into the field named by KeyStr. A key that matches no case changes nothing.
        ''' No return value is ever assigned, so callers get Nothing.
        ''' </summary>
        Public Function SetVal(ByVal KeyStr As String, ByVal Val As String)
            Select Case KeyStr
                Case "Name"
                    Name = Val
                Case "FROZENCOLS"
                    FROZENCOLS = Val
                Case "ZOOMLEVEL"
                    ZOOMLEVEL = Val
                Case "HEAD_ROW_FG_BG"
                    HEAD_ROW_FG_BG = Val
                Case "NOR_ROW_FG_BG_ODD"
                    NOR_ROW_FG_BG_ODD = Val
                Case "NOR_ROW_FG_BG_EVEN"
                    NOR_ROW_FG_BG_EVEN = Val
                Case "SEL_ROW_FG_BG"
                    SEL_ROW_FG_BG = Val
                ' The key is "Font" in mixed case, but it fills the field FONT.
                Case "Font"
                    FONT = Val
                Case "IS_DEFAULT"
                    IS_DEFAULT = Val
                Case "BLANK_LINE_PRODUCT"
                    BLANK_LINE_PRODUCT = Val
                Case "SEL_SERIES"
                    SEL_SERIES = Val
                Case "SEL_COLUMNS"
                    SEL_COLUMNS = Val
                Case "ContractType"
                    ContractType = Val
                Case "ContractCode"
                    ContractCode = Val
                Case "ContractId"
                    ContractId = Val
                Case "ProductCode"
                    ProductCode = Val
                Case "BuySpread"
                    BuySpread = Val
                Case "BuyPrice"
                    BuyPrice = Val
                Case "BuyQty"
                    BuyQty = Val
                Case "SellSpread"
                    SellSpread = Val
                Case "SellPrice"
                    SellPrice = Val
                Case "SellQty"
                    SellQty = Val
                Case "LastTrdPrice"
                    LastTrdPrice = Val
                Case "ClosePrice"
                    ClosePrice = Val
                Case "DeviationPerc"
                    DeviationPerc = Val
                Case "HighPrice"
                    HighPrice = Val
                Case "LowPrice"
                    LowPrice = Val
                Case "CostOfCarry"
                    CostOfCarry = Val
                Case "MarketLot"
                    MarketLot = Val
                Case "ProductType"
                    ProductType = Val
                Case "Maturity"
                    Maturity = Val
                Case "UnderlyingCode"
                    UnderlyingCode = Val
                Case "UnderlyingValue"
                    UnderlyingValue = Val
                Case "ContractName"
                    ContractName = Val
                Case "PrevOpenInt"
                    PrevOpenInt = Val
                Case "OpenInt"
                    OpenInt = Val
                Case "ChangeInOpenInt"
                    ChangeInOpenInt = Val
                Case "PQF"
                    PQF = Val
                Case "TradingUnit"
                    TradingUnit = Val
                Case "Multiplier"
                    Multiplier = Val
                Case "VolTraded"
                    VolTraded = Val
                Case "ValTraded"
                    ValTraded = Val
                Case "AvgTrdPrice"
                    AvgTrdPrice = Val


                Case "SortStr1"
                    SortStr1 = Val
                Case "SortStr2"
                    SortStr2 = Val
                Case "SortStr3"
                    SortStr3 = Val
                Case "SortStr4"
                    SortStr4 = Val

            End Select

        End Function

    End Class

    Partial Public Class MarketWatchSettings
        ''' <summary>
        ''' Built once, when the instance is created, so a later change to Init.PathStr does not
        ''' move this instance's file.
        ''' </summary>
        Private FileNameStr As String = Init.PathStr + "\MWConfig.xml"
        ''' <summary>
        ''' An untyped ArrayList, so every read casts each item back to MWClass.
        ''' </summary>
        Public MWDet As New ArrayList

        ''' <summary>
        ''' Reloads the settings, then scans the whole list without stopping early. If several
        ''' layouts share a name, the last one wins: for names A, B, A, asking for A returns the
        ''' item at index 2. With no match it returns Nothing.
        ''' </summary>
        Public Function GetElementByName(ByVal tmpName As String) As MWClass
            Dim count As Integer
            ReadSettings()

            For count = 0 To MWDet.Count - 1
                If DirectCast(MWDet(count), MWClass).Name = tmpName Then
                    GetElementByName = DirectCast(MWDet(count), MWClass)
                End If
            Next count

        End Function

        ''' <summary>
        ''' Matches only the exact string "Y". As with the name lookup, the last flagged layout
        ''' wins, and Nothing comes back if none is flagged.
        ''' </summary>
        Public Function GetDefElement() As MWClass
            Dim count As Integer
            ReadSettings()

            For count = 0 To MWDet.Count - 1
                If DirectCast(MWDet(count), MWClass).IS_DEFAULT = "Y" Then
                    GetDefElement = DirectCast(MWDet(count), MWClass)
                End If
            Next count

        End Function

        Public Function AddElement(ByVal tmpMW As MWClass)
            ' Reads the file only if it exists, so the first add on a new install starts from
            ' whatever MWDet already holds.
            If File.Exists(FileNameStr) Then
                ReadSettings()
            End If
            ' Appends with no duplicate-name check, so adding a name that already exists creates a
            ' second entry.
            MWDet.Add(tmpMW)

            WriteSettings()

        End Function

        Public Function SetElement(ByVal tmpMW As MWClass)
            ' Deleting first removes the old copy, so no duplicate is left behind. The updated
            ' layout is re-added at the end of the list. Each of the two calls reads and writes
            ' the file.
            DeleElement(tmpMW)
            AddElement(tmpMW)
        End Function

        Public Function DeleElement(ByVal tmpmw As MWClass)
            Dim index As Integer = -1
            Dim count As Integer

            ReadSettings()
            ' Stops at the first matching Name, so only one of any duplicates is removed.
            For count = 0 To MWDet.Count - 1
                If DirectCast(MWDet(count), MWClass).Name = tmpmw.Name Then
                    index = count
                    Exit For
                End If
            Next count

            If index <> -1 Then
                MWDet.RemoveAt(index)
            End If
            ' Writes the file even when no match was found.
            WriteSettings()
        End Function

    End Class

#End Region
End Module
