' Saves several kinds of settings lists to indented XML files and loads them back, and supplies a
' selection painter for a Spread grid. Each store class holds an ArrayList of plain records. Each
' record is written as a numbered wrapper element under one root, with one child element per
' field, so every write replaces the whole file. Reads clear the list and rebuild it by finding
' wrapper elements by name prefix and filling fields by element name, so reader and writer must
' agree on names and on the indented layout. Add, delete and set each re-read the file, change the
' list, then rewrite the file, so the file on disk, not the list, carries state between calls.
Imports System.IO
Imports System.Xml

Partial Module Utility
    Partial Public Class MarketWatchDCSettings

        ''' <summary>
        ''' Writes every entry of MWDCDet to the file at FileNameStr: a MarketWatch root holding one
        ''' MW&lt;index&gt; element per entry, each with the same child elements in the same fixed
        ''' order.
        ''' </summary>
        Public Function WriteSettings()
            Dim writersettings As New XmlWriterSettings
            ' Indentation keeps the file readable. NewLineOnAttributes has no effect in this
            ' method because it writes no attributes.
            writersettings.Indent = True
            writersettings.NewLineOnAttributes = True

            Dim i As Integer
            Dim StrCurMW As MWDCClass
            ' Creating a writer on a path creates or truncates the file at once, so the old
            ' content is gone before the first element is written.
            Dim writetoxml As System.Xml.XmlWriter = XmlWriter.Create(FileNameStr, writersettings)
            Try
            writetoxml.WriteStartElement("MarketWatch")
            ' With an empty list the file holds only an empty MarketWatch root.
            For i = 0 To MWDCDet.Count - 1
                ' CType throws InvalidCastException if an item in MWDCDet is not an MWDCClass,
                ' which ends the write part-way.
                StrCurMW = CType(MWDCDet(i), MWDCClass)
                ' The index is part of the element name, so entries become MW0, MW1 and so on, and
                ' they are renumbered whenever the list order changes. Element names are therefore
                ' not stable keys.
                writetoxml.WriteStartElement("MW" & i.ToString)
                writetoxml.WriteStartElement("Name")
                ' WriteValue formats each value by its runtime type using XML schema rules rather
                ' than the current culture; for example, a Boolean field is written as true or
                ' false, and a Double uses a period as the decimal separator.
                writetoxml.WriteValue(StrCurMW.Name)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("FROZENCOLS")
                writetoxml.WriteValue(StrCurMW.FROZENCOLS)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ZOOMLEVEL")
                writetoxml.WriteValue(StrCurMW.ZOOMLEVEL)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("HEAD_ROW_FG_BG")
                writetoxml.WriteValue(StrCurMW.HEAD_ROW_FG_BG)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("NOR_ROW_FG_BG_ODD")
                writetoxml.WriteValue(StrCurMW.NOR_ROW_FG_BG_ODD)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("NOR_ROW_FG_BG_EVEN")
                writetoxml.WriteValue(StrCurMW.NOR_ROW_FG_BG_EVEN)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SEL_ROW_FG_BG")
                writetoxml.WriteValue(StrCurMW.SEL_ROW_FG_BG)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("FONT")
                writetoxml.WriteValue(StrCurMW.FONT)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("IS_DEFAULT")
                writetoxml.WriteValue(StrCurMW.IS_DEFAULT)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("BLANK_LINE_PRODUCT")
                writetoxml.WriteValue(StrCurMW.BLANK_LINE_PRODUCT)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SEL_SERIES")
                writetoxml.WriteValue(StrCurMW.SEL_SERIES)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SEL_COLUMNS")
                writetoxml.WriteValue(StrCurMW.SEL_COLUMNS)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ContractId")
                writetoxml.WriteValue(StrCurMW.ContractId)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ContractCode")
                writetoxml.WriteValue(StrCurMW.ContractCode)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("FContractId")
                writetoxml.WriteValue(StrCurMW.FContractId)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("FContractCode")
                writetoxml.WriteValue(StrCurMW.FContractCode)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ContractName")
                writetoxml.WriteValue(StrCurMW.ContractName)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ProductCode")
                writetoxml.WriteValue(StrCurMW.ProductCode)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("BuyPrice")
                writetoxml.WriteValue(StrCurMW.BuyPrice)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("BuyQty")
                writetoxml.WriteValue(StrCurMW.BuyQty)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SellPrice")
                writetoxml.WriteValue(StrCurMW.SellPrice)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SellQty")
                writetoxml.WriteValue(StrCurMW.SellQty)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("LastTrdPrice")
                writetoxml.WriteValue(StrCurMW.LastTrdPrice)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("HighPrice")
                writetoxml.WriteValue(StrCurMW.HighPrice)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("LowPrice")
                writetoxml.WriteValue(StrCurMW.LowPrice)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("VolTraded")
                writetoxml.WriteValue(StrCurMW.VolTraded)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ValTraded")
                writetoxml.WriteValue(StrCurMW.ValTraded)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("AvgTrdPrice")
                writetoxml.WriteValue(StrCurMW.AvgTrdPrice)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("MarketLot")
                writetoxml.WriteValue(StrCurMW.MarketLot)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("PQF")
                writetoxml.WriteValue(StrCurMW.PQF)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("TradingUnit")
                writetoxml.WriteValue(StrCurMW.TradingUnit)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("Multiplier")
                writetoxml.WriteValue(StrCurMW.Multiplier)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SortStr1")
                writetoxml.WriteValue(StrCurMW.SortStr1)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SortStr2")
                writetoxml.WriteValue(StrCurMW.SortStr2)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SortStr3")
                writetoxml.WriteValue(StrCurMW.SortStr3)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SortStr4")
                writetoxml.WriteValue(StrCurMW.SortStr4)
                writetoxml.WriteEndElement()
                ' Closes the MW<index> wrapper. Every start element in the loop must be closed in
                ' this order, or later entries would nest inside earlier ones.
                writetoxml.WriteEndElement()
            Next

            ' Closes the MarketWatch root; Flush pushes buffered output to the file before Close.
            writetoxml.WriteEndElement()
            writetoxml.Flush()
            Finally
            ' Runs in Finally, so the file handle is released even when a write throws. In that
            ' case a truncated, unfinished document stays on disk.
            writetoxml.Close()
            writetoxml = Nothing
            End Try
        End Function

    End Class


    ''' <summary>
    ''' One default-setting record, matched by ParameterTag in DefaultSettings' lookup and delete
    ''' methods. Every field is stored as text and starts as an empty string.
    ''' </summary>
    Public Class Def_Setting
        Public ParameterTag As String = ""
        Public Category As String = ""
        Public Parameter_Name As String = ""
        Public DefVal_ProdServer As String = ""
        Public DefVal_TestServer As String = ""
    End Class

    ''' <summary>
    ''' Keeps a list of Def_Setting records backed by DefSet.xml in the PathStr folder, plus the
    ''' environment value read from the file's root.
    ''' </summary>
    Public Class DefaultSettings
        ' read/write default settings values
        Private FNameStr As String
        ''' <summary>
        ''' ReadSettings fills this from the root's Environment attribute. WriteSettings writes
        ''' ServerType there instead, so after a read followed by a write the file holds ServerType.
        ''' </summary>
        Public tmpEnvType As String
        ''' <summary>
        ''' Holds Def_Setting objects. ArrayList is untyped, so every access casts.
        ''' </summary>
        Public DefDet As ArrayList 'multiple strutures


        Public Sub New()
            ' The path is built once here, so a later change to PathStr does not move this
            ' object's file.
            FNameStr = PathStr & "\DefSet.xml"
            DefDet = New ArrayList
        End Sub

        ''' <summary>
        ''' Re-reads the file on every call and scans the whole list without stopping, so when
        ''' several records share a tag the last one wins. For example, tags A, B, A at indexes 0 to
        ''' 2 return index 2. With no match the function returns Nothing.
        ''' </summary>
        Public Function GetElementByName(ByVal tmpName As String) As Def_Setting
            ReadSettings()
            Dim i As Integer
            For i = 0 To DefDet.Count - 1
                If CType(DefDet(i), Def_Setting).ParameterTag = tmpName Then
                    GetElementByName = CType(DefDet(i), Def_Setting)
                End If
            Next
        End Function
        ''' <summary>
        ''' Reloads the list first when the file exists, so the new record is appended to what is
        ''' stored rather than to an old copy. When the file is missing, whatever DefDet already
        ''' holds is written together with the new record. There is no duplicate check.
        ''' </summary>
        Public Function AddElement(ByVal tmpMW As Utility.Def_Setting)
            If IO.File.Exists(FNameStr) Then
                ReadSettings()
            End If
            DefDet.Add(tmpMW)
            WriteSettings()
        End Function

        ''' <summary>
        ''' Removes only the first record whose ParameterTag equals the argument's. The file is
        ''' rewritten even when nothing matched, which also renumbers the wrapper elements.
        ''' </summary>
        Public Function DeleElement(ByVal tmpmw As Def_Setting)
            Dim tmpint As Integer = -1
            ReadSettings()
            Dim i As Integer
            For i = 0 To DefDet.Count - 1
                If CType(DefDet(i), Def_Setting).ParameterTag = tmpmw.ParameterTag Then
                    tmpint = i
                    Exit For
                End If
            Next
            ' -1 is the marker for no match, since list indexes start at 0.
            If Not tmpint = -1 Then DefDet.RemoveAt(tmpint)
            WriteSettings()
        End Function

        ''' <summary>
        ''' Rebuilds DefDet from the file. When the file is missing, DefDet and tmpEnvType keep
        ''' their current values.
        ''' </summary>
        Public Function ReadSettings()
            Dim readerSettings As New XmlReaderSettings
            readerSettings.IgnoreComments = True
            If File.Exists(FNameStr) Then
                Dim readfromXml As XmlReader = XmlReader.Create(FNameStr, readerSettings)
                Dim StrCurMW As Def_Setting
                ' These three Read calls step over the XML declaration and the line-break
                ' whitespace that WriteSettings writes, landing on the Default_Set root. This
                ' depends on that exact layout: if the third node has no Environment attribute,
                ' GetAttribute returns Nothing and ToString throws.
                readfromXml.Read()
                readfromXml.Read()
                readfromXml.Read()
                tmpEnvType = readfromXml.GetAttribute("Environment").ToString
                ' The list is cleared only after the root has been read, so an exception above
                ' leaves the old list in place.
                DefDet.Clear()
                Do While readfromXml.Read()
                    If Not readfromXml.NodeType = XmlNodeType.EndElement Then
                        ' Only the Def_Set<index> wrappers pass the seven-character prefix test;
                        ' the root Default_Set gives "Default" and fails it. Each match starts a
                        ' new record, which the following child elements fill.
                        If readfromXml.NodeType = XmlNodeType.Element And Left(readfromXml.LocalName, 7) = "Def_Set" Then
                            StrCurMW = New Def_Setting
                            DefDet.Add(StrCurMW)
                        End If
                        ' Child elements that appear before the first wrapper have no record to
                        ' fill and are ignored.
                        If Not StrCurMW Is Nothing Then
                            Select Case readfromXml.LocalName
                                ' ReadElementString returns the element's text and leaves the
                                ' reader on the node after the end tag; the loop's Read then moves
                                ' one node further. In the indented file that node is whitespace,
                                ' so no field element is skipped. Names not listed in the Select
                                ' Case are dropped.
                                Case "ParameterTag" : StrCurMW.ParameterTag = readfromXml.ReadElementString
                                Case "Category" : StrCurMW.Category = readfromXml.ReadElementString
                                Case "Parameter_Name" : StrCurMW.Parameter_Name = readfromXml.ReadElementString
                                Case "DefVal_ProdServer" : StrCurMW.DefVal_ProdServer = readfromXml.ReadElementString
                                Case "DefVal_TestServer" : StrCurMW.DefVal_TestServer = readfromXml.ReadElementString
                            End Select
                        End If
                    End If

                Loop
                readfromXml.Close()
            End If
        End Function
        ''' <summary>
        ''' Rewrites DefSet.xml in full from DefDet. Wrapper names must keep the Def_Set prefix, and
        ''' child names must match ReadSettings' Select Case, or values are lost on the next read.
        ''' </summary>
        Public Function WriteSettings()
            Dim writersettings As New XmlWriterSettings
            ' Indentation matters here: ReadSettings' three fixed Read calls and its skip after
            ' each ReadElementString both assume the whitespace nodes that indentation adds.
            ' NewLineOnAttributes puts Environment on its own line.
            writersettings.Indent = True
            writersettings.NewLineOnAttributes = True
            Dim i As Integer
            Dim StrCurMW As Def_Setting
            Dim writetoxml As System.Xml.XmlWriter = XmlWriter.Create(FNameStr, writersettings)
            writetoxml.WriteStartElement("Default_Set")
            ' ServerType is written here, not tmpEnvType, so the value read earlier is not carried
            ' forward.
            writetoxml.WriteAttributeString("Environment", ServerType)
            For i = 0 To DefDet.Count - 1
                StrCurMW = CType(DefDet(i), Def_Setting)
                writetoxml.WriteStartElement("Def_Set" & i.ToString)
                writetoxml.WriteStartElement("ParameterTag")
                writetoxml.WriteValue(StrCurMW.ParameterTag)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("Category")
                writetoxml.WriteValue(StrCurMW.Category)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("Parameter_Name")
                writetoxml.WriteValue(StrCurMW.Parameter_Name)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("DefVal_ProdServer")
                writetoxml.WriteValue(StrCurMW.DefVal_ProdServer)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("DefVal_TestServer")
                writetoxml.WriteValue(StrCurMW.DefVal_TestServer)
                writetoxml.WriteEndElement()
                writetoxml.WriteEndElement()
            Next

            writetoxml.WriteEndElement()
            writetoxml.Flush()
            writetoxml.Close()
            writetoxml = Nothing
        End Function
    End Class

    ''' <summary>
    ''' Per-product alert-grid record, looked up by ProductName. Each value field is stored after a
    ''' Chk field with the same suffix, and all fields are text that starts empty.
    ''' </summary>
    Public Class AlertGrid_Settings
        Public ProductName As String = ""
        Public DefAlertTicker As String = ""
        Public ChkLTPL As String = ""
        Public LTPL As String = ""
        Public ChkLTPM As String = ""
        Public LTPM As String = ""
        Public ChkQtyM As String = ""
        Public QtyM As String = ""
        Public ChkValM As String = ""
        Public ValM As String = ""
        Public ChkPriceM As String = ""
        Public PriceM As String = ""
    End Class

    ''' <summary>
    ''' Uses the same read, change and rewrite pattern as DefaultSettings, over AlertGridSet.xml,
    ''' keyed by ProductName, with no root attribute.
    ''' </summary>
    Public Class AlertSettingsGrid
        Private FNameStr As String
        Public DefDet As ArrayList
        Sub New()
            FNameStr = PathStr & "\AlertGridSet.xml"
            DefDet = New ArrayList
        End Sub

        ''' <summary>
        ''' Re-reads the file, then returns the last record with a matching ProductName, or Nothing
        ''' when none matches.
        ''' </summary>
        Public Function GetElementByName(ByVal tmpName As String) As AlertGrid_Settings
            ReadSettings()
            Dim i As Integer
            For i = 0 To DefDet.Count - 1
                If CType(DefDet(i), AlertGrid_Settings).ProductName = tmpName Then
                    GetElementByName = CType(DefDet(i), AlertGrid_Settings)
                End If
            Next
        End Function
        ''' <summary>
        ''' Reloads from disk when the file exists, appends the record without a duplicate check,
        ''' and rewrites the file.
        ''' </summary>
        Public Function AddElement(ByVal tmpMW As Utility.AlertGrid_Settings)
            If IO.File.Exists(FNameStr) Then
                ReadSettings()
            End If
            DefDet.Add(tmpMW)
            WriteSettings()
        End Function

        ''' <summary>
        ''' Replaces by product name: it removes the first record with the same ProductName, then
        ''' appends the argument. The replaced record moves to the end, and the file is written
        ''' twice. For example, A, B, C with a new B become A, C, B, stored as Alt_Grd0 to Alt_Grd2.
        ''' </summary>
        Public Function SetElement(ByVal tmpMW As Utility.AlertGrid_Settings)
            Me.DeleElement(tmpMW)
            Me.AddElement(tmpMW)
        End Function

        ''' <summary>
        ''' Removes the first record whose ProductName matches the argument, then rewrites the file
        ''' whether or not a record was removed.
        ''' </summary>
        Public Function DeleElement(ByVal tmpmw As AlertGrid_Settings)
            Dim tmpint As Integer = -1
            ReadSettings()
            Dim i As Integer
            For i = 0 To DefDet.Count - 1
                If DirectCast(DefDet(i), AlertGrid_Settings).ProductName = tmpmw.ProductName Then
                    tmpint = i
                    Exit For
                End If
            Next
            If Not tmpint = -1 Then DefDet.RemoveAt(tmpint)
            WriteSettings()
        End Function

        ''' <summary>
        ''' There is no root attribute to read here, so the loop starts at the first node without
        ''' the fixed Read calls that DefaultSettings uses.
        ''' </summary>
        Public Function ReadSettings()
            Dim readerSettings As New XmlReaderSettings
            readerSettings.IgnoreComments = True
            If File.Exists(FNameStr) Then
                Dim readfromXml As XmlReader = XmlReader.Create(FNameStr, readerSettings)
                Dim StrCurMW As AlertGrid_Settings
                DefDet.Clear()
                Do While readfromXml.Read()
                    If Not readfromXml.NodeType = XmlNodeType.EndElement Then
                        ' "Alt_Grd" matches the Alt_Grd<index> wrappers but not the root
                        ' Alert_Grd, whose first seven characters are "Alert_G".
                        If readfromXml.NodeType = XmlNodeType.Element And Left(readfromXml.LocalName, 7) = "Alt_Grd" Then
                            StrCurMW = New AlertGrid_Settings
                            DefDet.Add(StrCurMW)
                        End If
                        If Not StrCurMW Is Nothing Then
                            Select Case readfromXml.LocalName
                                ' Element names in this Select Case must match those written by
                                ' WriteSettings; any name not listed is silently dropped. Each
                                ' ReadElementString also relies on the indentation whitespace, as
                                ' in DefaultSettings.
                                Case "ProductName" : StrCurMW.ProductName = readfromXml.ReadElementString
                                Case "DefAlertTicker" : StrCurMW.DefAlertTicker = readfromXml.ReadElementString
                                Case "ChkLTPL" : StrCurMW.ChkLTPL = readfromXml.ReadElementString
                                Case "LTPL" : StrCurMW.LTPL = readfromXml.ReadElementString
                                Case "ChkLTPM" : StrCurMW.ChkLTPM = readfromXml.ReadElementString
                                Case "LTPM" : StrCurMW.LTPM = readfromXml.ReadElementString
                                Case "ChkQtyM" : StrCurMW.ChkQtyM = readfromXml.ReadElementString
                                Case "QtyM" : StrCurMW.QtyM = readfromXml.ReadElementString
                                Case "ChkValM" : StrCurMW.ChkValM = readfromXml.ReadElementString
                                Case "ValM" : StrCurMW.ValM = readfromXml.ReadElementString
                                Case "ChkPriceM" : StrCurMW.ChkPriceM = readfromXml.ReadElementString
                                Case "PriceM" : StrCurMW.PriceM = readfromXml.ReadElementString
                            End Select
                        End If
                    End If

                Loop
                readfromXml.Close()
            End If

        End Function
        ''' <summary>
        ''' Rewrites AlertGridSet.xml in full, with root Alert_Grd and one Alt_Grd&lt;index&gt;
        ''' wrapper per record in list order.
        ''' </summary>
        Public Function WriteSettings()
            Dim writersettings As New XmlWriterSettings
            writersettings.Indent = True
            writersettings.NewLineOnAttributes = True
            Dim i As Integer
            Dim StrCurMW As AlertGrid_Settings
            Dim writetoxml As System.Xml.XmlWriter = XmlWriter.Create(FNameStr, writersettings)
            writetoxml.WriteStartElement("Alert_Grd")
            For i = 0 To DefDet.Count - 1
                StrCurMW = CType(DefDet(i), AlertGrid_Settings)
                writetoxml.WriteStartElement("Alt_Grd" & i.ToString)
                writetoxml.WriteStartElement("ProductName")
                writetoxml.WriteValue(StrCurMW.ProductName)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("DefAlertTicker")
                writetoxml.WriteValue(StrCurMW.DefAlertTicker)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ChkLTPL")
                writetoxml.WriteValue(StrCurMW.ChkLTPL)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("LTPL")
                writetoxml.WriteValue(StrCurMW.LTPL)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ChkLTPM")
                writetoxml.WriteValue(StrCurMW.ChkLTPM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("LTPM")
                writetoxml.WriteValue(StrCurMW.LTPM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ChkQtyM")
                writetoxml.WriteValue(StrCurMW.ChkQtyM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("QtyM")
                writetoxml.WriteValue(StrCurMW.QtyM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ChkValM")
                writetoxml.WriteValue(StrCurMW.ChkValM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ValM")
                writetoxml.WriteValue(StrCurMW.ValM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("ChkPriceM")
                writetoxml.WriteValue(StrCurMW.ChkPriceM)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("PriceM")
                writetoxml.WriteValue(StrCurMW.PriceM)
                writetoxml.WriteEndElement()
                writetoxml.WriteEndElement()
            Next

            writetoxml.WriteEndElement()
            writetoxml.Flush()
            writetoxml.Close()
            writetoxml = Nothing
        End Function
    End Class

    ''' <summary>
    ''' A record of general alert options; every field is text and starts empty.
    ''' </summary>
    Public Class AlertMainClass
        Public Confirmation As String = ""
        Public DefaultValue As String = ""
        Public OrderSubmitKey As String = ""
        Public Quantity As String = ""
        Public FlatFileDelimiters As String = ""
        Public TrendRelatedTo As String = ""
        Public BuyColor As String = ""
        Public CurrencyFormat As String = ""
        Public AltSetFlag As String = ""
        Public FailoverAction As String = ""
        Public SpreadAttemptOnce As String = ""
    End Class

    ''' <summary>
    ''' Keeps a list of AlertMainClass records backed by AlertMainSet.xml in the PathStr folder,
    ''' using the same read, change and rewrite pattern as the classes above.
    ''' </summary>
    Public Class AlertMainSettingsClass
        Private FileNameStr As String
        Sub New()
            FileNameStr = PathStr & "\AlertMainSet.xml"
            AltDet = New ArrayList
        End Sub
        ''' <summary>
        ''' Declaring this after New changes nothing; New assigns it.
        ''' </summary>
        Public AltDet As ArrayList
        Public Function AddElement(ByVal tmpMW As Utility.AlertMainClass)
            If IO.File.Exists(FileNameStr) Then
                ReadSettings()
            End If
            AltDet.Add(tmpMW)
            WriteSettings()
        End Function

        ''' <summary>
        ''' Calls DeleElement and then AddElement, so the record removed is chosen by DeleElement's
        ''' own test, not by the argument, and the new record is appended at the end.
        ''' </summary>
        Public Function SetElement(ByVal tmpMW As Utility.AlertMainClass)
            Me.DeleElement(tmpMW)
            Me.AddElement(tmpMW)
        End Function
        ''' <summary>
        ''' The argument is not compared. The method removes the first record whose Confirmation is
        ''' not empty. For example, with records whose Confirmation values are "" and "Y", index 1
        ''' is removed. With all values empty nothing is removed, yet the file is still rewritten.
        ''' </summary>
        Public Function DeleElement(ByVal tmpmw As AlertMainClass)
            Dim tmpint As Integer = -1
            ReadSettings()
            Dim i As Integer
            For i = 0 To AltDet.Count - 1
                If DirectCast(AltDet(i), AlertMainClass).Confirmation <> "" Then
                    tmpint = i
                    Exit For
                End If
            Next
            If Not tmpint = -1 Then AltDet.RemoveAt(tmpint)
            WriteSettings()
        End Function
        Public Function ReadSettings()
            Dim readerSettings As New XmlReaderSettings
            readerSettings.IgnoreComments = True
            If File.Exists(FileNameStr) Then
                Dim readfromXml As XmlReader = Xml.XmlReader.Create(FileNameStr, readerSettings)
                Dim StrCurMW As AlertMainClass
                AltDet.Clear()
                Do While readfromXml.Read()
                    If Not readfromXml.NodeType = XmlNodeType.EndElement Then
                        ' The three-character "Ale" test matches the root AlertMain, but not the
                        ' wrappers Al0, Al1 and so on. A read therefore makes a single record.
                        ' When the file holds several wrappers, each field ends up with the value
                        ' from the last wrapper that contains it.
                        If readfromXml.NodeType = XmlNodeType.Element And Left(readfromXml.LocalName, 3) = "Ale" Then
                            StrCurMW = New AlertMainClass
                            AltDet.Add(StrCurMW)
                        End If
                        If Not StrCurMW Is Nothing Then
                            Select Case readfromXml.LocalName
                                Case "Confirmation" : StrCurMW.Confirmation = readfromXml.ReadElementString
                                Case "DefaultValue" : StrCurMW.DefaultValue = readfromXml.ReadElementString
                                Case "OrderSubmitKey" : StrCurMW.OrderSubmitKey = readfromXml.ReadElementString
                                Case "Quantity" : StrCurMW.Quantity = readfromXml.ReadElementString
                                Case "FlatFileDelimiters" : StrCurMW.FlatFileDelimiters = readfromXml.ReadElementString
                                Case "TrendRelatedTo" : StrCurMW.TrendRelatedTo = readfromXml.ReadElementString
                                Case "BuyColor" : StrCurMW.BuyColor = readfromXml.ReadElementString
                                Case "CurrencyFormat" : StrCurMW.CurrencyFormat = readfromXml.ReadElementString
                                Case "AltSetFlag" : StrCurMW.AltSetFlag = readfromXml.ReadElementString
                                Case "FailoverAction" : StrCurMW.FailoverAction = readfromXml.ReadElementString
                                Case "SpreadAttemptOnce" : StrCurMW.SpreadAttemptOnce = readfromXml.ReadElementString
                            End Select
                        End If
                    End If

                Loop
                readfromXml.Close()
            End If

        End Function
        ''' <summary>
        ''' Rewrites AlertMainSet.xml in full, with root AlertMain and one wrapper per record in
        ''' list order.
        ''' </summary>
        Public Function WriteSettings()
            Dim writersettings As New XmlWriterSettings
            writersettings.Indent = True
            writersettings.NewLineOnAttributes = True
            Dim i As Integer
            Dim StrCurMW As AlertMainClass
            Dim writetoxml As System.Xml.XmlWriter = XmlWriter.Create(FileNameStr, writersettings)
            writetoxml.WriteStartElement("AlertMain")
            For i = 0 To AltDet.Count - 1
                StrCurMW = CType(AltDet(i), AlertMainClass)
                ' Wrapper names are "Al" followed by a digit, so they fail ReadSettings' "Ale"
                ' prefix test and do not start records of their own.
                writetoxml.WriteStartElement("Al" & i.ToString)
                writetoxml.WriteStartElement("Confirmation")
                writetoxml.WriteValue(StrCurMW.Confirmation)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("DefaultValue")
                writetoxml.WriteValue(StrCurMW.DefaultValue)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("OrderSubmitKey")
                writetoxml.WriteValue(StrCurMW.OrderSubmitKey)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("Quantity")
                writetoxml.WriteValue(StrCurMW.Quantity)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("FlatFileDelimiters")
                writetoxml.WriteValue(StrCurMW.FlatFileDelimiters)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("TrendRelatedTo")
                writetoxml.WriteValue(StrCurMW.TrendRelatedTo)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("BuyColor")
                writetoxml.WriteValue(StrCurMW.BuyColor)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("CurrencyFormat")
                writetoxml.WriteValue(StrCurMW.CurrencyFormat)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("AltSetFlag")
                writetoxml.WriteValue(StrCurMW.AltSetFlag)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("FailoverAction")
                writetoxml.WriteValue(StrCurMW.FailoverAction)
                writetoxml.WriteEndElement()
                writetoxml.WriteStartElement("SpreadAttemptOnce")
                writetoxml.WriteValue(StrCurMW.SpreadAttemptOnce)
                writetoxml.WriteEndElement()
                writetoxml.WriteEndElement()
            Next

            writetoxml.WriteEndElement()
            writetoxml.Flush()
            writetoxml.Close()
            writetoxml = Nothing
        End Function
    End Class

End Module

''' <summary>
''' Paints the selected cell range of a FarPoint Spread grid as a see-through dark overlay with
''' white bars along its top and bottom edges.
''' </summary>
Public Class SelectionRenderer
    Implements FarPoint.Win.Spread.ISelectionRenderer

    Public Sub PaintSelection(ByVal g As System.Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements FarPoint.Win.Spread.ISelectionRenderer.PaintSelection
        ' An alpha of 100 out of 255 makes the overlay about 39 percent opaque, so cell text stays
        ' visible beneath it. The colour follows the system's ControlDark.
        Dim myBrush As New SolidBrush(Color.FromArgb(100, SystemColors.ControlDark))
        ' Create SolidBrush with transparency.
        ' Fill rectangle to screen.
        g.FillRectangle(myBrush, x, y, width, height)
        ' The brush holds a GDI+ handle, so it is disposed once the fill is done. Brushes.White
        ' below is a shared stock brush and is not disposed.
        myBrush.Dispose()
        ' Two 2-pixel white bars mark the top and bottom edges. With y = 20 and height = 18, the
        ' top bar covers rows 20 and 21, and the bottom bar starts at 20 + 18 − 2 = 36, covering
        ' rows 36 and 37. A height under 4 makes the bars overlap.
        g.FillRectangle(Brushes.White, x, y, width, 2)
        g.FillRectangle(Brushes.White, x, y + height - 2, width, 2)
    End Sub
End Class
