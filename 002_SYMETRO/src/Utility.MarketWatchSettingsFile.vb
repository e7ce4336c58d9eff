' Saves the market-watch list MWDet to the XML file named by FileNameStr and loads it back. Each
' list entry becomes one child element of the root, and each field becomes a grandchild element
' holding text. WriteSettings walks MWDet in index order and writes a MarketWatch root holding
' MW0, MW1 and so on, each with the same fixed run of field elements. ReadSettings streams the
' file back: it starts a new MWClass at each element whose name begins with MW and copies each
' recognised field's text into the newest entry. Both methods match fields only by element name,
' so a field added to one must be added to the other under the identical name. MWDCClass is a
' separate holder of string fields, each starting empty.
Imports System.IO
Imports System.Xml

Partial Module Utility
    Partial Public Class MarketWatchSettings
        ''' <summary>
        ''' Rebuilds MWDet from the file. If the file does not exist, the method does nothing and
        ''' MWDet keeps whatever it already held. Each value arrives as the string from
        ''' ReadElementString and is assigned straight to the matching MWClass member.
        ''' </summary>
        Public Function ReadSettings()
            Dim lclXmlReadSettings As XmlReaderSettings = New XmlReaderSettings()
            ' The reader drops comment nodes, so they never reach the loop and can neither start
            ' an entry nor be taken as a field.
            lclXmlReadSettings.IgnoreComments = True
            Dim Key As String
            Dim lclMWClass As MWClass
            If File.Exists(FileNameStr) = True Then
                ' The reader is opened before the Try, so if opening fails the Finally is never
                ' reached and MWDet is not cleared.
                Dim XR As XmlReader = XmlReader.Create(FileNameStr, lclXmlReadSettings)
                Try
                ' The list is cleared only after the reader is open. If parsing throws part-way,
                ' MWDet holds only the entries read so far, not the old list.
                MWDet.Clear()
                ' Each pass handles one node. Whitespace, the XML declaration and any element not
                ' named in the Select Case fall through with no effect.
                While XR.Read
                    ' End tags never hold a value, so they are passed over before the node name is
                    ' examined.
                    If XR.NodeType = XmlNodeType.EndElement Then Continue While
                    ' Any start tag whose first two characters are MW marks a new entry, for
                    ' example MW0 or MW12. The root MarketWatch begins with Ma and does not match.
                    ' Because only the prefix is tested, no field element may ever have a name
                    ' starting with MW, or it would split the current entry in two.
                    If XR.NodeType = XmlNodeType.Element And Left(XR.LocalName, 2) = "MW" Then
                        lclMWClass = New MWClass
                        ' Entries are appended in file order, so the first MW element becomes
                        ' index 0 and the next becomes index 1. The numeric suffix itself is never
                        ' parsed.
                        MWDet.Add(lclMWClass)
                    End If
                    ' Until the first MW element appears there is no current entry, so the root
                    ' and anything before it are skipped instead of causing a null reference.
                    If lclMWClass Is Nothing Then Continue While
                    ' For field elements the local name is the key. For the entry element itself
                    ' the key is a name such as MW0, which matches no Case, so the reader simply
                    ' moves on to its children.
                    Key = XR.LocalName
                    ' Matching by name means field order inside an entry does not matter. A field
                    ' missing from an entry leaves that member at whatever value a new MWClass
                    ' starts with, and an unknown field name is ignored.
                    Select Case Key
                        Case "Name"
                            ' ReadElementString returns the element's text and moves the reader
                            ' past its end tag. An empty Name element yields an empty string.
                            lclMWClass.Name = XR.ReadElementString
                        Case "FROZENCOLS"
                            lclMWClass.FROZENCOLS = XR.ReadElementString
                        Case "ZOOMLEVEL"
                            lclMWClass.ZOOMLEVEL = XR.ReadElementString
                        Case "HEAD_ROW_FG_BG"
                            lclMWClass.HEAD_ROW_FG_BG = XR.ReadElementString
                        Case "NOR_ROW_FG_BG_ODD"
                            lclMWClass.NOR_ROW_FG_BG_ODD = XR.ReadElementString
                        Case "NOR_ROW_FG_BG_EVEN"
                            lclMWClass.NOR_ROW_FG_BG_EVEN = XR.ReadElementString
                        Case "SEL_ROW_FG_BG"
                            lclMWClass.SEL_ROW_FG_BG = XR.ReadElementString
                        Case "FONT"
                            lclMWClass.FONT = XR.ReadElementString
                        Case "IS_DEFAULT"
                            lclMWClass.IS_DEFAULT = XR.ReadElementString
                        Case "BLANK_LINE_PRODUCT"
                            lclMWClass.BLANK_LINE_PRODUCT = XR.ReadElementString
                        Case "SEL_SERIES"
                            lclMWClass.SEL_SERIES = XR.ReadElementString
                        Case "SEL_COLUMNS"
                            lclMWClass.SEL_COLUMNS = XR.ReadElementString
                        Case "ContractType"
                            lclMWClass.ContractType = XR.ReadElementString
                        Case "ContractCode"
                            lclMWClass.ContractCode = XR.ReadElementString
                        Case "ContractId"
                            lclMWClass.ContractId = XR.ReadElementString
                        Case "ProductCode"
                            lclMWClass.ProductCode = XR.ReadElementString
                        Case "BuySpread"
                            lclMWClass.BuySpread = XR.ReadElementString
                        Case "BuyPrice"
                            lclMWClass.BuyPrice = XR.ReadElementString
                        Case "BuyQty"
                            lclMWClass.BuyQty = XR.ReadElementString
                        Case "SellSpread"
                            lclMWClass.SellSpread = XR.ReadElementString
                        Case "SellPrice"
                            lclMWClass.SellPrice = XR.ReadElementString
                        Case "SellQty"
                            lclMWClass.SellQty = XR.ReadElementString
                        Case "LastTrdPrice"
                            lclMWClass.LastTrdPrice = XR.ReadElementString
                        Case "ClosePrice"
                            lclMWClass.ClosePrice = XR.ReadElementString
                        Case "DeviationPerc"
                            lclMWClass.DeviationPerc = XR.ReadElementString
                        Case "HighPrice"
                            lclMWClass.HighPrice = XR.ReadElementString
                        Case "LowPrice"
                            lclMWClass.LowPrice = XR.ReadElementString
                        Case "CostOfCarry"
                            lclMWClass.CostOfCarry = XR.ReadElementString
                        Case "MarketLot"
                            lclMWClass.MarketLot = XR.ReadElementString
                        Case "ProductType"
                            lclMWClass.ProductType = XR.ReadElementString
                        Case "Maturity"
                            lclMWClass.Maturity = XR.ReadElementString
                        Case "UnderlyingCode"
                            lclMWClass.UnderlyingCode = XR.ReadElementString
                        Case "UnderlyingValue"
                            lclMWClass.UnderlyingValue = XR.ReadElementString
                        Case "ContractName"
                            lclMWClass.ContractName = XR.ReadElementString
                        Case "PrevOpenInt"
                            lclMWClass.PrevOpenInt = XR.ReadElementString
                        Case "OpenInt"
                            lclMWClass.OpenInt = XR.ReadElementString
                        Case "ChangeInOpenInt"
                            lclMWClass.ChangeInOpenInt = XR.ReadElementString
                        Case "PQF"
                            lclMWClass.PQF = XR.ReadElementString
                        Case "TradingUnit"
                            lclMWClass.TradingUnit = XR.ReadElementString
                        Case "Multiplier"
                            lclMWClass.Multiplier = XR.ReadElementString
                        Case "VolTraded"
                            lclMWClass.VolTraded = XR.ReadElementString
                        Case "ValTraded"
                            lclMWClass.ValTraded = XR.ReadElementString
                        Case "AvgTrdPrice"
                            lclMWClass.AvgTrdPrice = XR.ReadElementString
                        Case "SortStr1"
                            lclMWClass.SortStr1 = XR.ReadElementString
                        Case "SortStr2"
                            lclMWClass.SortStr2 = XR.ReadElementString
                        Case "SortStr3"
                            lclMWClass.SortStr3 = XR.ReadElementString
                        Case "SortStr4"
                            lclMWClass.SortStr4 = XR.ReadElementString
                    End Select
                End While
                Finally
                ' Reached whether or not the whole file parsed without an exception.
                XR.Close()
                End Try
            End If

        End Function
        ''' <summary>
        ''' Overwrites the file at FileNameStr with the current contents of MWDet. An empty list
        ''' still produces a file holding just an empty MarketWatch root, which ReadSettings turns
        ''' back into an empty MWDet.
        ''' </summary>
        Public Function WriteSettings()
            Dim lclXmlWriteSettings As XmlWriterSettings = New XmlWriterSettings()
            ' Indented output puts each element on its own line. The whitespace between elements
            ' becomes separate nodes, which the Select Case in ReadSettings does not match.
            lclXmlWriteSettings.Indent = True
            lclXmlWriteSettings.NewLineOnAttributes = True
            ' Create opens the target before the Try, so a failure here, such as an unwritable
            ' path, propagates without reaching the Finally block.
            Dim XW As XmlWriter = XmlWriter.Create(FileNameStr, lclXmlWriteSettings)
            Try
            Dim i As Integer
            Dim lclMWClass As MWClass
            ' The root name begins with Ma, not MW, which is what keeps ReadSettings from treating
            ' the root as an entry.
            XW.WriteStartElement("MarketWatch")
            ' Walks entries in list order. With three entries, i runs 0, 1, 2 and the elements
            ' become MW0, MW1 and MW2. With zero entries the loop body never runs.
            For i = 0 To MWDet.Count() - 1
                lclMWClass = MWDet.Item(i)
                ' The index suffix only keeps sibling names distinct. ReadSettings checks nothing
                ' but the MW prefix, so the suffix format can change as long as the prefix stays.
                XW.WriteStartElement("MW" + i.ToString)
                ' Each field below is written as a start element, its value and its end element.
                ' Every element name must equal a Case label in ReadSettings, or that field will
                ' not be restored on the next load.
                XW.WriteStartElement("Name")
                XW.WriteValue(lclMWClass.Name)
                XW.WriteEndElement()
                XW.WriteStartElement("FROZENCOLS")
                XW.WriteValue(lclMWClass.FROZENCOLS)
                XW.WriteEndElement()
                XW.WriteStartElement("ZOOMLEVEL")
                XW.WriteValue(lclMWClass.ZOOMLEVEL)
                XW.WriteEndElement()
                XW.WriteStartElement("HEAD_ROW_FG_BG")
                XW.WriteValue(lclMWClass.HEAD_ROW_FG_BG)
                XW.WriteEndElement()
                XW.WriteStartElement("NOR_ROW_FG_BG_ODD")
                XW.WriteValue(lclMWClass.NOR_ROW_FG_BG_ODD)
                XW.WriteEndElement()
                XW.WriteStartElement("NOR_ROW_FG_BG_EVEN")
                XW.WriteValue(lclMWClass.NOR_ROW_FG_BG_EVEN)
                XW.WriteEndElement()
                XW.WriteStartElement("SEL_ROW_FG_BG")
                XW.WriteValue(lclMWClass.SEL_ROW_FG_BG)
                XW.WriteEndElement()
                XW.WriteStartElement("FONT")
                XW.WriteValue(lclMWClass.FONT)
                XW.WriteEndElement()
                XW.WriteStartElement("IS_DEFAULT")
                XW.WriteValue(lclMWClass.IS_DEFAULT)
                XW.WriteEndElement()
                XW.WriteStartElement("BLANK_LINE_PRODUCT")
                XW.WriteValue(lclMWClass.BLANK_LINE_PRODUCT)
                XW.WriteEndElement()
                XW.WriteStartElement("SEL_SERIES")
                XW.WriteValue(lclMWClass.SEL_SERIES)
                XW.WriteEndElement()
                XW.WriteStartElement("SEL_COLUMNS")
                XW.WriteValue(lclMWClass.SEL_COLUMNS)
                XW.WriteEndElement()
                XW.WriteStartElement("ContractType")
                XW.WriteValue(lclMWClass.ContractType)
                XW.WriteEndElement()
                XW.WriteStartElement("ContractCode")
                XW.WriteValue(lclMWClass.ContractCode)
                XW.WriteEndElement()
                XW.WriteStartElement("ContractId")
                XW.WriteValue(lclMWClass.ContractId)
                XW.WriteEndElement()
                XW.WriteStartElement("ProductCode")
                XW.WriteValue(lclMWClass.ProductCode)
                XW.WriteEndElement()
                XW.WriteStartElement("BuySpread")
                XW.WriteValue(lclMWClass.BuySpread)
                XW.WriteEndElement()
                XW.WriteStartElement("BuyPrice")
                XW.WriteValue(lclMWClass.BuyPrice)
                XW.WriteEndElement()
                XW.WriteStartElement("BuyQty")
                XW.WriteValue(lclMWClass.BuyQty)
                XW.WriteEndElement()
                XW.WriteStartElement("SellSpread")
                XW.WriteValue(lclMWClass.SellSpread)
                XW.WriteEndElement()
                XW.WriteStartElement("SellPrice")
                XW.WriteValue(lclMWClass.SellPrice)
                XW.WriteEndElement()
                XW.WriteStartElement("SellQty")
                XW.WriteValue(lclMWClass.SellQty)
                XW.WriteEndElement()
                XW.WriteStartElement("LastTrdPrice")
                XW.WriteValue(lclMWClass.LastTrdPrice)
                XW.WriteEndElement()
                XW.WriteStartElement("ClosePrice")
                XW.WriteValue(lclMWClass.ClosePrice)
                XW.WriteEndElement()
                XW.WriteStartElement("DeviationPerc")
                XW.WriteValue(lclMWClass.DeviationPerc)
                XW.WriteEndElement()
                XW.WriteStartElement("HighPrice")
                XW.WriteValue(lclMWClass.HighPrice)
                XW.WriteEndElement()
                XW.WriteStartElement("LowPrice")
                XW.WriteValue(lclMWClass.LowPrice)
                XW.WriteEndElement()
                XW.WriteStartElement("CostOfCarry")
                XW.WriteValue(lclMWClass.CostOfCarry)
                XW.WriteEndElement()
                XW.WriteStartElement("MarketLot")
                XW.WriteValue(lclMWClass.MarketLot)
                XW.WriteEndElement()
                XW.WriteStartElement("ProductType")
                XW.WriteValue(lclMWClass.ProductType)
                XW.WriteEndElement()
                XW.WriteStartElement("Maturity")
                XW.WriteValue(lclMWClass.Maturity)
                XW.WriteEndElement()
                XW.WriteStartElement("UnderlyingCode")
                XW.WriteValue(lclMWClass.UnderlyingCode)
                XW.WriteEndElement()
                XW.WriteStartElement("UnderlyingValue")
                XW.WriteValue(lclMWClass.UnderlyingValue)
                XW.WriteEndElement()
                XW.WriteStartElement("ContractName")
                XW.WriteValue(lclMWClass.ContractName)
                XW.WriteEndElement()
                XW.WriteStartElement("PrevOpenInt")
                XW.WriteValue(lclMWClass.PrevOpenInt)
                XW.WriteEndElement()
                XW.WriteStartElement("OpenInt")
                XW.WriteValue(lclMWClass.OpenInt)
                XW.WriteEndElement()
                XW.WriteStartElement("ChangeInOpenInt")
                XW.WriteValue(lclMWClass.ChangeInOpenInt)
                XW.WriteEndElement()
                XW.WriteStartElement("PQF")
                XW.WriteValue(lclMWClass.PQF)
                XW.WriteEndElement()
                XW.WriteStartElement("TradingUnit")
                XW.WriteValue(lclMWClass.TradingUnit)
                XW.WriteEndElement()
                XW.WriteStartElement("Multiplier")
                XW.WriteValue(lclMWClass.Multiplier)
                XW.WriteEndElement()
                XW.WriteStartElement("VolTraded")
                XW.WriteValue(lclMWClass.VolTraded)
                XW.WriteEndElement()
                XW.WriteStartElement("ValTraded")
                XW.WriteValue(lclMWClass.ValTraded)
                XW.WriteEndElement()
                XW.WriteStartElement("AvgTrdPrice")
                XW.WriteValue(lclMWClass.AvgTrdPrice)
                XW.WriteEndElement()
                XW.WriteStartElement("SortStr1")
                XW.WriteValue(lclMWClass.SortStr1)
                XW.WriteEndElement()
                XW.WriteStartElement("SortStr2")
                XW.WriteValue(lclMWClass.SortStr2)
                XW.WriteEndElement()
                XW.WriteStartElement("SortStr3")
                XW.WriteValue(lclMWClass.SortStr3)
                XW.WriteEndElement()
                XW.WriteStartElement("SortStr4")
                XW.WriteValue(lclMWClass.SortStr4)
                XW.WriteEndElement()
                ' Closes this entry's MW element. The end call just before it closed SortStr4, so
                ' the two must stay paired.
                XW.WriteEndElement()
            Next
            ' Closes the MarketWatch root opened before the loop, leaving the document with a
            ' single top-level element.
            XW.WriteEndElement()
            ' Flush pushes buffered output to the file while still inside the Try. Close in the
            ' Finally also runs when a write throws, so the file handle is released either way.
            XW.Flush()
            Finally
            XW.Close()
            XW = Nothing
            End Try

        End Function
    End Class
    Partial Public Class MWDCClass
        ''' <summary>
        ''' Every field starts as an empty string, so a new MWDCClass never exposes Nothing for any
        ''' of them until a caller assigns it.
        ''' </summary>
        Public Name As String = ""
        Public FROZENCOLS As String = ""
        Public ZOOMLEVEL As String = ""
        Public HEAD_ROW_FG_BG As String = ""
        Public NOR_ROW_FG_BG_ODD As String = ""
        Public NOR_ROW_FG_BG_EVEN As String = ""
        Public SEL_ROW_FG_BG As String = ""
        Public FONT As String = ""
        Public IS_DEFAULT As String = ""
        Public BLANK_LINE_PRODUCT As String = ""
        Public SEL_SERIES As String = ""
        Public SEL_COLUMNS As String = ""
        Public ContractId As String = ""
        Public ContractCode As String = ""
        ''' <summary>
        ''' FContractId, FContractCode and AlertSetFlag have no element of the same name in the
        ''' lists that ReadSettings and WriteSettings handle.
        ''' </summary>
        Public FContractId As String = ""
        Public FContractCode As String = ""
        Public ContractName As String = ""
        Public ProductCode As String = ""
        Public BuyPrice As String = ""
        Public BuyQty As String = ""
        Public SellPrice As String = ""
        Public SellQty As String = ""
        Public LastTrdPrice As String = ""
        Public HighPrice As String = ""
        Public LowPrice As String = ""
        Public VolTraded As String = ""
        Public ValTraded As String = ""
        Public AvgTrdPrice As String = ""
        Public MarketLot As String = ""
        Public PQF As String = ""
        Public TradingUnit As String = ""
        Public Multiplier As String = ""
        Public SortStr1 As String = ""
        Public SortStr2 As String = ""
        Public SortStr3 As String = ""
        Public SortStr4 As String = ""
        Public AlertSetFlag As String = ""
    End Class
End Module
