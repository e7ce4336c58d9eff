' Keeps a set of named Market Watch DC layouts in an XML file and loads them back into a list;
' each layout is an MWDCClass whose string properties hold sheet appearance and column settings.
' MarketWatchDCSettings holds the loaded list in MWDCDet. Each lookup, add and delete method first
' refills MWDCDet from the file through ReadSettings, so the file, not earlier in-memory changes,
' decides what they see. The add and delete methods then call WriteSettings. SetElement is a
' delete by Name followed by an add. MWDCClass.SetVal lets a caller fill a record from a key
' string instead of naming the property.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Xml
Imports System.Reflection
Imports System.Drawing
Imports System.IO

Partial Module Utility
    Partial Public Class MWDCClass

        '****Attributes of Sheet in Market Watch DC xml ************
        '************************************************************

        '***MWDC Column header display tag************************************

        '***************************************************************************

        '****Private Columns not appearing to the user in Market watch Dc*****
        '*********************************************************************

        Public Function SetVal(ByVal KeyStr As String, ByVal Val As String)
            ' Each key is matched exactly against the case labels, and a key with no case leaves
            ' every property unchanged. The keys mostly match the XML element names that
            ' ReadSettings reads, but the font key here is "Font" while ReadSettings matches
            ' "FONT".
            Select Case KeyStr
                Case "Name" : Name = Val
                Case "FROZENCOLS" : FROZENCOLS = Val
                Case "ZOOMLEVEL" : ZOOMLEVEL = Val
                Case "HEAD_ROW_FG_BG" : HEAD_ROW_FG_BG = Val
                Case "NOR_ROW_FG_BG_ODD" : NOR_ROW_FG_BG_ODD = Val
                Case "NOR_ROW_FG_BG_EVEN" : NOR_ROW_FG_BG_EVEN = Val
                Case "SEL_ROW_FG_BG" : SEL_ROW_FG_BG = Val
                Case "Font" : FONT = Val
                Case "IS_DEFAULT" : IS_DEFAULT = Val
                Case "BLANK_LINE_PRODUCT" : BLANK_LINE_PRODUCT = Val

                Case "SEL_SERIES" : SEL_SERIES = Val
                Case "SEL_COLUMNS" : SEL_COLUMNS = Val
                Case "ContractId" : ContractId = Val
                Case "ContractCode" : ContractCode = Val
                Case "FContractId" : FContractId = Val
                Case "FContractCode" : FContractCode = Val
                Case "ContractName" : ContractName = Val
                Case "ProductCode" : ProductCode = Val

                Case "BuyPrice" : BuyPrice = Val
                Case "BuyQty" : BuyQty = Val
                Case "SellPrice" : SellPrice = Val
                Case "SellQty" : SellQty = Val

                Case "LastTrdPrice" : LastTrdPrice = Val
                Case "HighPrice" : HighPrice = Val
                Case "LowPrice" : LowPrice = Val
                Case "VolTraded" : VolTraded = Val
                Case "ValTraded" : ValTraded = Val

                Case "AvgTrdPrice" : AvgTrdPrice = Val
                Case "MarketLot" : MarketLot = Val
                Case "PQF" : PQF = Val
                Case "TradingUnit" : TradingUnit = Val
                Case "Multiplier" : Multiplier = Val

                Case "SortStr1" : SortStr1 = Val
                Case "SortStr2" : SortStr2 = Val
                Case "SortStr3" : SortStr3 = Val
                Case "SortStr4" : SortStr4 = Val
            End Select
        End Function

    End Class


    Partial Public Class MarketWatchDCSettings
        ''' <summary>
        ''' Path of the XML file that every read starts from. It is built once from Init.PathStr
        ''' when the object is created.
        ''' </summary>
        Private FileNameStr As String = Init.PathStr & "\MWDCConfig.xml"
        ''' <summary>
        ''' Holds MWDCClass items only, because every reader casts each item with CType.
        ''' ReadSettings clears and rebuilds it whenever the file exists.
        ''' </summary>
        Public MWDCDet As ArrayList = New ArrayList

        ''' <summary>
        ''' The loop does not stop at a match, so if two layouts share a Name the later one in the
        ''' file is returned. If none matches, the result is Nothing.
        ''' </summary>
        Public Function GetElementByName(ByVal tmpName As String) As MWDCClass
            ReadSettings()
            For loopi% = 0 To MWDCDet.Count - 1
                If CType(MWDCDet.Item(loopi%), MWDCClass).Name = tmpName Then
                    GetElementByName = CType(MWDCDet.Item(loopi%), MWDCClass)
                End If
            Next
        End Function

        ''' <summary>
        ''' Only the exact string "Y" marks a default, and the last "Y" record in the file wins.
        ''' Nothing is returned when there is no default.
        ''' </summary>
        Public Function GetDefElement() As MWDCClass
            ReadSettings()
            For loopi% = 0 To MWDCDet.Count - 1
                If CType(MWDCDet.Item(loopi%), MWDCClass).IS_DEFAULT = "Y" Then
                    GetDefElement = CType(MWDCDet.Item(loopi%), MWDCClass)
                End If
            Next
        End Function

        ''' <summary>
        ''' If the file is missing, the new item is appended to whatever MWDCDet already holds,
        ''' because ReadSettings does nothing in that case. WriteSettings then runs on the enlarged
        ''' list.
        ''' </summary>
        Public Function AddElement(ByVal tmpMW As MWDCClass)
            If File.Exists(FileNameStr) Then
                ReadSettings()
            End If
            MWDCDet.Add(tmpMW)
            WriteSettings()
        End Function

        ''' <summary>
        ''' Because the old entry is removed and the new one appended, a replaced layout moves to
        ''' the end of the list. It therefore also wins later duplicate-name lookups.
        ''' </summary>
        Public Function SetElement(ByVal tmpMW As MWDCClass)
            DeleElement(tmpMW)
            AddElement(tmpMW)
        End Function

        ''' <summary>
        ''' Only the first entry with a matching Name is removed, and WriteSettings runs even when
        ''' nothing matched.
        ''' </summary>
        Public Function DeleElement(ByVal tmpmw As MWDCClass)
            Dim index% = -1
            ReadSettings()
            For loopi% = 0 To MWDCDet.Count - 1
                If CType(MWDCDet.Item(loopi%), MWDCClass).Name = tmpmw.Name Then
                    index = loopi%
                    Exit For
                End If
            Next
            If Not index = -1 Then
                MWDCDet.RemoveAt(index)
            End If
            WriteSettings()
        End Function

        Public Function ReadSettings()
            Dim reader As XmlReader

            Dim settings As XmlReaderSettings = New XmlReaderSettings()
            settings.IgnoreComments = True

            Dim lclMWDCClass As MWDCClass

            ' With no file present, MWDCDet is left as it was rather than emptied.
            If File.Exists(FileNameStr) Then
                reader = XmlReader.Create(FileNameStr, settings)
                ' The Finally closes the file even if parsing throws. In that case the exception
                ' still propagates and MWDCDet keeps only the records read before the error.
                Try

                ' The list is emptied before parsing so that repeated reads do not duplicate
                ' entries.
                MWDCDet.Clear()
                While reader.Read
                    If Not reader.NodeType = XmlNodeType.EndElement Then
                        ' Any element whose local name begins with "MW" opens a new record, and
                        ' the child elements after it fill that record until the next "MW"
                        ' element. For example,
                        ' <MW1><Name>A</Name><IS_DEFAULT>Y</IS_DEFAULT></MW1><MW2><Name>B</Name></MW2>
                        ' gives two records: A marked default, and B.
                        If reader.NodeType = XmlNodeType.Element And Left(reader.LocalName, 2) = "MW" Then
                            lclMWDCClass = New MWDCClass()
                            MWDCDet.Add(lclMWDCClass)
                        End If
                        ' Elements that appear before the first "MW" element are ignored, because
                        ' no record exists yet. The "MW" element itself and text nodes fall
                        ' through the Select without a match.
                        If Not lclMWDCClass Is Nothing Then
                            Select Case reader.LocalName
                                ' ReadElementString returns the element's text and moves the
                                ' reader past its end tag, so each value is consumed in a single
                                ' step.
                                Case "Name" : lclMWDCClass.Name = reader.ReadElementString()
                                Case "FROZENCOLS" : lclMWDCClass.FROZENCOLS = reader.ReadElementString()
                                Case "ZOOMLEVEL" : lclMWDCClass.ZOOMLEVEL = reader.ReadElementString()
                                Case "HEAD_ROW_FG_BG" : lclMWDCClass.HEAD_ROW_FG_BG = reader.ReadElementString()
                                Case "NOR_ROW_FG_BG_ODD" : lclMWDCClass.NOR_ROW_FG_BG_ODD = reader.ReadElementString()
                                Case "NOR_ROW_FG_BG_EVEN" : lclMWDCClass.NOR_ROW_FG_BG_EVEN = reader.ReadElementString()
                                Case "SEL_ROW_FG_BG" : lclMWDCClass.SEL_ROW_FG_BG = reader.ReadElementString()
                                Case "FONT" : lclMWDCClass.FONT = reader.ReadElementString()
                                Case "IS_DEFAULT" : lclMWDCClass.IS_DEFAULT = reader.ReadElementString()
                                Case "BLANK_LINE_PRODUCT" : lclMWDCClass.BLANK_LINE_PRODUCT = reader.ReadElementString()
                                Case "SEL_SERIES" : lclMWDCClass.SEL_SERIES = reader.ReadElementString()
                                Case "SEL_COLUMNS" : lclMWDCClass.SEL_COLUMNS = reader.ReadElementString()

                                Case "ContractId" : lclMWDCClass.ContractId = reader.ReadElementString()
                                Case "ContractCode" : lclMWDCClass.ContractCode = reader.ReadElementString()
                                Case "FContractId" : lclMWDCClass.FContractId = reader.ReadElementString()
                                Case "FContractCode" : lclMWDCClass.FContractCode = reader.ReadElementString()
                                Case "ContractName" : lclMWDCClass.ContractName = reader.ReadElementString()
                                Case "ProductCode" : lclMWDCClass.ProductCode = reader.ReadElementString()

                                Case "BuyPrice" : lclMWDCClass.BuyPrice = reader.ReadElementString()
                                Case "BuyQty" : lclMWDCClass.BuyQty = reader.ReadElementString()
                                Case "SellPrice" : lclMWDCClass.SellPrice = reader.ReadElementString()
                                Case "SellQty" : lclMWDCClass.SellQty = reader.ReadElementString()

                                Case "LastTrdPrice" : lclMWDCClass.LastTrdPrice = reader.ReadElementString()
                                Case "HighPrice" : lclMWDCClass.HighPrice = reader.ReadElementString()
                                Case "LowPrice" : lclMWDCClass.LowPrice = reader.ReadElementString()
                                Case "VolTraded" : lclMWDCClass.VolTraded = reader.ReadElementString()
                                Case "ValTraded" : lclMWDCClass.ValTraded = reader.ReadElementString()

                                Case "AvgTrdPrice" : lclMWDCClass.AvgTrdPrice = reader.ReadElementString()
                                Case "MarketLot" : lclMWDCClass.MarketLot = reader.ReadElementString()
                                Case "PQF" : lclMWDCClass.PQF = reader.ReadElementString()
                                Case "TradingUnit" : lclMWDCClass.TradingUnit = reader.ReadElementString()
                                Case "Multiplier" : lclMWDCClass.Multiplier = reader.ReadElementString()

                                Case "SortStr1" : lclMWDCClass.SortStr1 = reader.ReadElementString()
                                Case "SortStr2" : lclMWDCClass.SortStr2 = reader.ReadElementString()
                                Case "SortStr3" : lclMWDCClass.SortStr3 = reader.ReadElementString()
                                Case "SortStr4" : lclMWDCClass.SortStr4 = reader.ReadElementString()
                            End Select
                        End If
                    End If
                End While
                Finally
                reader.Close()
                End Try
            End If
        End Function

    End Class

End Module
