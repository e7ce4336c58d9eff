' Fills and refreshes the module's shared arrays (MWArr, MWDCArr, SpotPriceArr, AssetViewArr,
' SpreadSeriesArr) from the master arrays, binary reply buffers and text files under PathStr. It
' also builds two drop-down menus on Start from saved XML settings. Binary replies are decoded
' with GetNumberLE at fixed offsets, and text fields are cut at their first NUL by GetZTString.
' The lookup helpers return an index, or -1 when nothing matches, and callers then skip the record
' or append a new slot. FillMktWatchArr must run before FillClosePrice, and before start-of-day
' values can be pushed into MWArr, because both read MWArr. Several arrays leave index 0 unused
' and hold data from index 1.
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Imports System.Text
Imports FarPoint.Win.Spread.CellTypes
Imports System.DirectoryServices
Imports System.Security.Principal
Imports System.Drawing.Printing
Imports System.Drawing
Imports FarPoint.Win
Imports FarPoint.Excel
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data
Imports System.Data.OleDb
Imports SYMETRO.Common
Imports SYMETRO.Init

Partial Module Utility

    ''' <summary>
    ''' Loads MWConfig.xml through MarketWatchSettings and puts one item per saved entry at the top
    ''' of ToolStripDropDownButton1, in file order, then bolds the entry flagged as default.
    ''' </summary>
    Public Function AddMenuItem()
        Dim objMW As New MWClass
        Dim objMWSetting As New MarketWatchSettings
        Dim XMLFileNameStr As String = PathStr & "\MWConfig.xml"
        Dim MenuItemName As String
        Dim NoOfMW As Integer
        Dim MWCnt As Integer
        If File.Exists(XMLFileNameStr) Then
            objMWSetting.ReadSettings()
            For MWCnt = 0 To objMWSetting.MWDet.Count - 1
                With Start
                    ' Inserting at MWCnt keeps the saved order and places every saved entry ahead
                    ' of any items the button already holds.
                    .ToolStripDropDownButton1.DropDownItems.Insert(MWCnt, New ToolStripMenuItem(Trim(DirectCast(objMWSetting.MWDet(MWCnt), SYMETRO.Utility.MWClass).Name)))
                    If DirectCast(objMWSetting.MWDet(MWCnt), SYMETRO.Utility.MWClass).IS_DEFAULT = "Y" Then
                        ' The scan stops four items short of the end. If the button starts with
                        ' four items, then after the first insert Count is 5 and only index 0 is
                        ' checked, so the last four items are never bolded.
                        For I As Integer = 0 To .ToolStripDropDownButton1.DropDownItems.Count - 5
                            Dim TSMI As ToolStripMenuItem = .ToolStripDropDownButton1.DropDownItems(I)
                            ' Matching is by trimmed text, so every earlier item with the same
                            ' name is bolded too.
                            If Trim(DirectCast(objMWSetting.MWDet(MWCnt), SYMETRO.Utility.MWClass).Name) = TSMI.Text Then
                                ' The new font keeps the item's family and size; only the style
                                ' becomes bold.
                                Dim objFnt As New Font(TSMI.Font.FontFamily, TSMI.Font.Size, FontStyle.Bold, GraphicsUnit.Point)
                                .ToolStripDropDownButton1.DropDownItems(I).Font = objFnt
                            End If
                        Next
                    End If
                End With
            Next
        Else
            ' With no saved settings, the default layout is written and then listed.
            CreateIsDefXMLFile()
            ' The method calls itself only when CreateIsDefXMLFile actually produced the file. If
            ' the file still does not exist, it returns with no items instead of recursing again.
            If File.Exists(PathStr & "\MWConfig.xml") Then AddMenuItem()
        End If
    End Function

    ''' <summary>
    ''' Does the same as AddMenuItem for MWDCConfig.xml, MarketWatchDCSettings and
    ''' ToolStripDropDownButtonDC.
    ''' </summary>
    Public Function AddMenuItemDC()
        Dim objMwdc As New MWDCClass
        Dim objMWDCSetting As New MarketWatchDCSettings
        Dim XMLFileNameStr As String = PathStr & "\MWDCConfig.xml"
        Dim MenuItemName As String
        Dim NoOfMW As Integer
        Dim MWCnt As Integer
        If File.Exists(XMLFileNameStr) Then
            objMWDCSetting.ReadSettings()
            For MWCnt = 0 To objMWDCSetting.MWDCDet.Count - 1
                With Start
                    .ToolStripDropDownButtonDC.DropDownItems.Insert(MWCnt, New ToolStripMenuItem(Trim(DirectCast(objMWDCSetting.MWDCDet(MWCnt), SYMETRO.Utility.MWDCClass).Name)))
                    If DirectCast(objMWDCSetting.MWDCDet(MWCnt), SYMETRO.Utility.MWDCClass).IS_DEFAULT = "Y" Then
                        ' As in AddMenuItem, the last four items on the button are left out of the
                        ' bold scan.
                        For I As Integer = 0 To .ToolStripDropDownButtonDC.DropDownItems.Count - 5
                            Dim TSMI As ToolStripMenuItem = .ToolStripDropDownButtonDC.DropDownItems(I)
                            If Trim(DirectCast(objMWDCSetting.MWDCDet(MWCnt), SYMETRO.Utility.MWDCClass).Name) = TSMI.Text Then
                                Dim objFnt As New Font(TSMI.Font.FontFamily, TSMI.Font.Size, FontStyle.Bold, GraphicsUnit.Point)
                                .ToolStripDropDownButtonDC.DropDownItems(I).Font = objFnt
                            End If
                        Next
                    End If
                End With
            Next
        Else
            CreateIsDefDCXMLFile()
            ' Calls itself again only after the default DC file exists, which prevents repeated
            ' recursion.
            If File.Exists(PathStr & "\MWDCConfig.xml") Then AddMenuItemDC()
        End If
    End Function

    ''' <summary>
    ''' Sets the expected key names: thirteen fixed keys at indexes 0 to 12, then one key per
    ''' MWColArr column. INIFileFldArr must therefore hold at least 13 plus the number of columns.
    ''' The INI lines are then echoed to the console and are not stored in the array.
    ''' </summary>
    Public Function ReadIniFile()
        INIFileFldArr(0).FldName = "[MW3]"
        INIFileFldArr(1).FldName = "NAME"
        INIFileFldArr(2).FldName = "FROZENCOLS"
        INIFileFldArr(3).FldName = "ZOOMLEVEL"
        INIFileFldArr(4).FldName = "HEAD_ROW_FG_BG"
        INIFileFldArr(5).FldName = "NOR_ROW_FG_BG_ODD"
        INIFileFldArr(6).FldName = "NOR_ROW_FG_BG_EVEN"
        INIFileFldArr(7).FldName = "SEL_ROW_FG_BG"
        INIFileFldArr(8).FldName = "FONT"
        INIFileFldArr(9).FldName = "IS_DEFAULT"
        INIFileFldArr(10).FldName = "BLANK_LINE_PRODUCT"
        INIFileFldArr(11).FldName = "SEL_SERIES"
        INIFileFldArr(12).FldName = "SEL_COLUMNS"
        ' Column keys follow the fixed keys. With five columns in MWColArr, indexes 13 to 17
        ' receive the column names.
        Dim FldStartInx As Integer = 13
        For I As Integer = 0 To UBound(MWColArr)
            INIFileFldArr(FldStartInx + I).FldName = MWColArr(I).ColName
        Next
        ' The INI path is built from the application startup folder, not PathStr. StreamReader
        ' throws if the file is missing.
        Dim objReader As New System.IO.StreamReader(System.Windows.Forms.Application.StartupPath.ToString & "\Client\MW3.Ini")
        Dim strLine As String = objReader.ReadLine
        While Not strLine Is Nothing
            Console.WriteLine(strLine)
            strLine = objReader.ReadLine()
        End While
        objReader.Close()
        Console.ReadLine()
    End Function

    ''' <summary>
    ''' Maps an eSessionCode value to its display label. Any code not listed returns an empty
    ''' string.
    ''' </summary>
    Public Function GetSession(ByVal PassSessionId As Integer) As String
        Dim RetVal As String = ""
        Select Case PassSessionId
            Case eSessionCode.NotAvailable
                RetVal = "N/A"
            Case eSessionCode.BOD
                RetVal = "BoD"
            Case eSessionCode.Login
                RetVal = "Login"
            Case eSessionCode.Trading
                RetVal = "Trading"
            Case eSessionCode.CCM
                RetVal = "CCM"
            Case eSessionCode.PosXfer
                RetVal = "Pos. Xfer"
            Case eSessionCode.PostTrading
                RetVal = "Post Trading"
            Case eSessionCode.EOD
                RetVal = "EoD"
            Case eSessionCode.Break
                RetVal = "Break"
        End Select
        Return RetVal
    End Function

    ''' <summary>
    ''' Returns the number at the start of the chosen master file, read up to the first carriage
    ''' return. It returns -1 when the file is missing and 0 when the file has no carriage return.
    ''' </summary>
    Public Function GetMasterVersion(ByVal MasterName As eMastName) As Integer
        Dim RetVal As Integer = 0
        Dim MasterFileName As String
        If MasterName = eMastName.Series Then
            MasterFileName = "series.mas"
        ElseIf MasterName = eMastName.Product Then
            MasterFileName = "product.mas"
        ElseIf MasterName = eMastName.InstClient Then
            MasterFileName = "inst.mas"
        End If
        If Not File.Exists(PathStr & "\" & MasterFileName) Then
            RetVal = -1
        Else
            Dim objReader As String = My.Computer.FileSystem.ReadAllText(PathStr & "\" & MasterFileName)
            ' Mid is 1-based. For contents "42" followed by CR LF, the CR is at position 3, so
            ' Mid(…, 1, 2) gives "42". Val also stops at the first non-numeric character.
            For I As Integer = 1 To objReader.Length
                If Asc(Mid(objReader, I, 1)) = 13 Then
                    RetVal = Val(Mid(objReader, 1, I - 1))
                    Exit For
                End If
            Next
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Decodes a spot-price reply. The record count is a 4-byte little-endian value at offset 12,
    ''' and records start at offset 20, each 44 bytes long. Within a record: price in hundredths at
    ''' +0, trend character at +4, 31-byte location at +5, 8-byte asset code at +36.
    ''' </summary>
    Public Sub UpdateSpotPriceArr(ByVal ReplyArr)
        Dim RecCnt As Integer
        Dim NoOfRec As Integer
        Dim Idx As Integer
        Dim PosInReplyArr As Integer
        Dim TempStr As String
        Dim TempAssetName As String
        Dim TempLocationCode As String
        Dim AssetInx As Integer
        Dim ELELen As Integer = 460
        NoOfRec = GetNumberLE(ReplyArr, 12, 4)
        PosInReplyArr = 20
        For RecCnt = 1 To NoOfRec
            ' Stops at the first record that would run past the buffer, so a truncated reply
            ' updates only its whole records.
            If PosInReplyArr + 44 > ReplyArr.Length Then
                Exit For
            End If
            TempStr = System.Text.Encoding.UTF8.GetString(ReplyArr, PosInReplyArr + 36, 8) 'AssetCode
            TempAssetName = GetZTString(TempStr)
            TempStr = System.Text.Encoding.UTF8.GetString(ReplyArr, PosInReplyArr + 5, 31) 'LocationName
            TempLocationCode = GetZTString(TempStr)
            ' Records with no matching SpotPriceArr entry are skipped; the array is never grown
            ' here.
            AssetInx = FindAssetInSpotArr(TempAssetName, TempLocationCode)
            If AssetInx >= 0 Then
                ' The raw value is in hundredths, so 12345 becomes 123.45.
                SpotPriceArr(AssetInx).Price = GetNumberLE(ReplyArr, PosInReplyArr + 0, 4) / 100
                SpotPriceArr(AssetInx).Trend = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, PosInReplyArr + 4, 1))
                SpotPriceArr(AssetInx).DispStr = SpotPriceArr(AssetInx).AssetName.Trim & " "
                ' Trend "D" gives a red down arrow, "U" a green up arrow, and anything else a blue
                ' double arrow.
                If SpotPriceArr(AssetInx).Trend.Trim = "D" Then
                    SpotPriceArr(AssetInx).DispStr &= "▼ "
                    SpotPriceArr(AssetInx).DispColor = Color.Red
                ElseIf SpotPriceArr(AssetInx).Trend.Trim = "U" Then
                    SpotPriceArr(AssetInx).DispStr &= "▲ "
                    SpotPriceArr(AssetInx).DispColor = Color.Green
                Else
                    SpotPriceArr(AssetInx).DispStr &= "◄► "
                    SpotPriceArr(AssetInx).DispColor = Color.Blue
                End If
                SpotPriceArr(AssetInx).DispStr &= SpotPriceArr(AssetInx).Location.Trim & " "
                ' For example, asset "ABC", trend "U", location "XY" and price 123.45 give "ABC ▲
                ' XY 123.45".
                SpotPriceArr(AssetInx).DispStr &= Format(SpotPriceArr(AssetInx).Price, "####0.00")
            End If
            ' Every tenth record is followed by a 20-byte gap. Record 10 ends at 20 + 440 = 460,
            ' so record 11 starts at 480.
            PosInReplyArr += 44
            If RecCnt Mod 10 = 0 Then
                PosInReplyArr += 20
            End If
        Next
        ' The whole SpotPriceArr, not only the rows updated here, replaces the contents of
        ' SPOTPRICE.TXT. Each row is written as asset|location|today
        ' dd/MM/yyyy|GetCorrTime|price×100|trend.
        Dim OutputStr As String = ""
        For I As Integer = 0 To SpotPriceArr.GetLength(0) - 1
            OutputStr &= SpotPriceArr(I).AssetName & "|"
            OutputStr &= SpotPriceArr(I).Location & "|"
            OutputStr &= Format(Now.Date, "dd/MM/yyyy") & "|"
            OutputStr &= GetCorrTime() & "|"
            ' Multiplying back restores hundredths, so 123.45 is written as 12345.
            OutputStr &= CType(SpotPriceArr(I).Price * 100, String).Trim & "|"
            OutputStr &= SpotPriceArr(I).Trend & vbCrLf
        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\SPOTPRICE.TXT", OutputStr, False)
    End Sub

    ''' <summary>
    ''' Returns the first index whose trimmed asset name equals the given name and whose trimmed
    ''' stored location is a prefix of the given location. Stored "AB" matches a passed "ABCD".
    ''' Returns -1 if nothing matches.
    ''' </summary>
    Public Function FindAssetInSpotArr(ByVal AssetName As String, ByVal Location As String) As Integer
        Dim RetAssetInx As Integer = -1
        For I As Integer = 0 To SpotPriceArr.GetLength(0) - 1
            ' The location is cut to the stored length because the reply field is up to 31 bytes
            ' and may carry trailing text.
            If SpotPriceArr(I).AssetName.Trim.Equals(AssetName.Trim) And SpotPriceArr(I).Location.Trim.Equals(Mid(Location, 1, SpotPriceArr(I).Location.Trim.Length)) Then
                RetAssetInx = I
                Exit For
            End If
        Next
        Return RetAssetInx
    End Function

    ''' <summary>
    ''' Returns the asset code of the first ProdArr entry, scanning from index 0, whose AssetId
    ''' matches. Returns an empty string if none does.
    ''' </summary>
    Public Function GetAssetCdInProdArr(ByVal AssetId As Integer) As String

        Dim RetAsetCd As String = ""
        For I As Integer = 0 To ProdArr.GetLength(0) - 1
            If ProdArr(I).AssetId = AssetId Then
                RetAsetCd = ProdArr(I).AssetCode
                Exit For
            End If
        Next
        Return RetAsetCd

    End Function


    ''' <summary>
    ''' Keeps only characters above code 32 and stops at the first NUL. Spaces and other control
    ''' characters are dropped, so "AB C", then NUL, then "XY" gives "ABC".
    ''' </summary>
    Public Function GetZTString(ByRef PassStr As String) As String
        Dim RetStr As String = ""
        Dim TempStr As String
        If Not String.IsNullOrEmpty(PassStr) Then
            For I As Integer = 0 To PassStr.Length - 1
                If Asc(PassStr.Chars(I)) > 32 Then
                    RetStr &= PassStr.Substring(I, 1)
                ElseIf Asc(PassStr.Chars(I)) = 0 Then
                    Exit For
                End If
            Next
        End If
        Return RetStr

    End Function

    ''' <summary>
    ''' Like GetZTString, but code 32 is kept, so the same input gives "AB C".
    ''' </summary>
    Public Function GetZTString32(ByRef PassStr As String) As String
        Dim RetStr As String = ""
        Dim TempStr As String
        If Not String.IsNullOrEmpty(PassStr) Then
            For I As Integer = 0 To PassStr.Length - 1
                If Asc(PassStr.Chars(I)) >= 32 Then
                    RetStr &= PassStr.Substring(I, 1)
                ElseIf Asc(PassStr.Chars(I)) = 0 Then
                    Exit For
                End If
            Next
        End If
        Return RetStr

    End Function


    ''' <summary>
    ''' Merges a binary risk reply into AssetViewArr, matching or appending rows by asset id. The
    ''' two message ids use different block and record layouts, described below.
    ''' </summary>
    Public Sub UpdateAssetViewArr(ByRef ByteArr() As Byte, ByVal MsgId As Integer)
        Dim AssetId As Integer
        Dim AssetInx As Integer
        Dim SubInx As Integer
        Dim NoOfRec As Integer
        Dim StartPos As Integer
        Dim UBoundAssetView As Integer
        Dim Temp As String
        Dim I1 As Integer
        Dim I2 As Integer
        If MsgId = eResponseCode.Risk_MARGIN_VIEW Then
            Try
                UBoundAssetView = AssetViewArr.GetLength(0)
            Catch ex As NullReferenceException
                UBoundAssetView = 0
            End Try
            ' Margin view replies are laid out in 504-byte blocks of up to 15 records of 32 bytes
            ' each. A 1008-byte reply has 2 blocks, so (1008 - 48) / 32 gives 30 records.
            NoOfRec = Int(ByteArr.GetLength(0) / 504)
            NoOfRec = (ByteArr.GetLength(0) - (NoOfRec * 24)) / 32
            ' When the length suggests 15 or fewer records, the 2-byte count at offset 12 is used
            ' instead.
            If NoOfRec > 15 Then
            Else
                NoOfRec = GetNumberLE(ByteArr, 12, 2)
            End If
            For I As Integer = 1 To NoOfRec
                SubInx = Int((I - 1) / 15)
                ' For record 16, SubInx is 1 and StartPos is 504. For record 15, SubInx is 0 and
                ' StartPos is 14 × 32 = 448.
                StartPos = (SubInx * 504) + ((I - (SubInx * 15) - 1) * 32)
                ' Fields run from +16 to +47, so a record is read only if all 48 bytes fit in the
                ' buffer.
                If StartPos + 48 > ByteArr.Length Then
                    Exit For
                End If
                AssetId = GetNumberLE(ByteArr, StartPos + 16, 4)
                ' UBoundAssetView holds the array length, or 0 when AssetViewArr is Nothing. In
                ' that case the array is created with slots 0 and 1 and the first record goes to
                ' index 1, leaving 0 unused.
                If UBoundAssetView > 0 Then
                    AssetInx = FindAssetId(AssetId)
                Else
                    ReDim Preserve AssetViewArr(1)
                    AssetInx = 1
                End If

                ' An unknown asset id gets one new slot at the end. A length of 3 grows to 4 and
                ' the record goes to index 3.
                If AssetInx < 0 Then
                    ReDim Preserve AssetViewArr(AssetViewArr.GetLength(0))
                    AssetInx = AssetViewArr.GetLength(0) - 1
                End If
                AssetViewArr(AssetInx).AssetId = AssetId
                ' Values are stored as received, with no scaling applied.
                AssetViewArr(AssetInx).CurrVaRPerc = GetNumberLE(ByteArr, StartPos + 20, 4)
                AssetViewArr(AssetInx).DayHighVaRPerc = GetNumberLE(ByteArr, StartPos + 24, 4)
                AssetViewArr(AssetInx).DayLowVaRPerc = GetNumberLE(ByteArr, StartPos + 28, 4)
                AssetViewArr(AssetInx).DayVol = GetNumberLE(ByteArr, StartPos + 32, 4)
                AssetViewArr(AssetInx).AnnVol = GetNumberLE(ByteArr, StartPos + 36, 4)
                AssetViewArr(AssetInx).AssetCode = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ByteArr, StartPos + 40, 8))
                ' Refreshed after each record so that later records search the grown array.
                UBoundAssetView = AssetViewArr.GetLength(0)
            Next

        ElseIf MsgId = eResponseCode.Risk_SOD_MARGIN_VIEW Then
            Try
                UBoundAssetView = AssetViewArr.GetLength(0)
            Catch ex As NullReferenceException
                UBoundAssetView = 0
            End Try
            ' Start-of-day replies use 512-byte blocks of up to 31 records of 16 bytes each. A
            ' 1024-byte reply gives (1024 - 32) / 16 = 62 records.
            NoOfRec = Int(ByteArr.GetLength(0) / 512)
            NoOfRec = (ByteArr.GetLength(0) - (NoOfRec * 16)) / 16
            ' For 31 or fewer records, the 4-byte count at offset 12 is used instead.
            If NoOfRec > 31 Then
            Else
                NoOfRec = GetNumberLE(ByteArr, 12, 4)
            End If
            For I As Integer = 1 To NoOfRec
                SubInx = Int((I - 1) / 31)
                ' For record 32, SubInx is 1 and StartPos is 512.
                StartPos = (SubInx * 512) + ((I - (SubInx * 31) - 1) * 16)
                If StartPos + 32 > ByteArr.Length Then
                    Exit For
                End If
                AssetId = GetNumberLE(ByteArr, StartPos + 16, 4)
                If UBoundAssetView > 0 Then
                    AssetInx = FindAssetId(AssetId)
                Else
                    ReDim Preserve AssetViewArr(1)
                    AssetInx = 1
                End If
                If AssetInx < 0 Then
                    ReDim Preserve AssetViewArr(AssetViewArr.GetLength(0))
                    AssetInx = AssetViewArr.GetLength(0) - 1
                End If
                AssetViewArr(AssetInx).AssetId = AssetId
                AssetViewArr(AssetInx).AssetValue = GetNumberLE(ByteArr, StartPos + 20, 4)
                AssetViewArr(AssetInx).AssetCode = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ByteArr, StartPos + 24, 8))
                ' Once DLCompleteFlag is set, the value is also copied to every MWArr row with the
                ' same AssetId. Before that, only AssetViewArr holds it.
                If DLCompleteFlag = True Then
                    If MWArr IsNot Nothing Then
                        For J As Integer = 0 To MWArr.Length - 1
                            If MWArr(J).AssetId = AssetViewArr(AssetInx).AssetId Then
                                MWArr(J).AssetValue = AssetViewArr(AssetInx).AssetValue
                            End If
                        Next
                    End If
                End If
                UBoundAssetView = AssetViewArr.GetLength(0)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scans from index 1 because slot 0 of AssetViewArr is never filled. Returns -1 if the id is
    ''' not found.
    ''' </summary>
    Public Function FindAssetId(ByVal PassAssetId As Integer) As Integer
        Dim RetInx As Integer = -1
        For I As Integer = 1 To AssetViewArr.GetLength(0) - 1
            If AssetViewArr(I).AssetId = PassAssetId Then
                RetInx = I
                Exit For
            End If
        Next
        Return RetInx
    End Function


    Public Function UpdateAssetCloseInMWArr()
    End Function

    ''' <summary>
    ''' Copies each SeriesArr row from index 1 into the same index of MWArr, growing MWArr one row
    ''' at a time. MWArr(i) therefore matches SeriesArr(i), and index 0 keeps default values.
    ''' </summary>
    Public Sub FillMktWatchArr()
        Dim ArrCnt As Integer
        Dim SprdSrCnt As Integer = 0
        For ArrCnt = 1 To SeriesArr.GetLength(0) - 1
            ReDim Preserve MWArr(ArrCnt)
            MWArr(ArrCnt).SeriesType = SeriesArr(ArrCnt).SeriesType
            MWArr(ArrCnt).SeriesCode = SeriesArr(ArrCnt).SeriesCode
            MWArr(ArrCnt).SeriesId = SeriesArr(ArrCnt).SeriesId
            MWArr(ArrCnt).ProdCode = SeriesArr(ArrCnt).ProdCode
            MWArr(ArrCnt).ProdId = SeriesArr(ArrCnt).ProdId
            MWArr(ArrCnt).MarketLot = SeriesArr(ArrCnt).MarketLot
            MWArr(ArrCnt).ProdType = SeriesArr(ArrCnt).ProdType
            MWArr(ArrCnt).Maturity = SeriesArr(ArrCnt).ContractMonth
            ' Product-level fields are looked up through the product id derived from the series
            ' id. TickSize, below, uses SeriesArr's own ProdId instead.
            MWArr(ArrCnt).AssetCode = GetAssetCode(GetProductIdfromSeriesId(SeriesArr(ArrCnt).SeriesId))
            MWArr(ArrCnt).AssetId = SeriesArr(ArrCnt).AssetId
            MWArr(ArrCnt).SeriesName = SeriesArr(ArrCnt).SeriesName
            MWArr(ArrCnt).PQF = GetProductPQF(GetProductIdfromSeriesId(SeriesArr(ArrCnt).SeriesId))
            MWArr(ArrCnt).TradingUnit = GetProductTU(GetProductIdfromSeriesId(SeriesArr(ArrCnt).SeriesId))
            MWArr(ArrCnt).Multiplier = SeriesArr(ArrCnt).Multiplier
            MWArr(ArrCnt).TickSize = GetProductTS(SeriesArr(ArrCnt).ProdId)
            MWArr(ArrCnt).SeriesStartDate = SeriesArr(ArrCnt).SeriesStartDate
            MWArr(ArrCnt).SeriesExpDate = SeriesArr(ArrCnt).SeriesExpDate
            MWArr(ArrCnt).LastTrdTime = "00:00:00"
            ' Each row gets a BBOArr with five slots, indexes 0 to 4.
            ReDim MWArr(ArrCnt).BBOArr(4)
        Next
        ' When spreads are enabled, each series of type "S" gets a SpreadSeriesArr entry, numbered
        ' from 0. Each entry links its near and far legs to their MWArr rows by series id and
        ' copies each leg's tick size.
        If EnableSpreadFlag = True Then
            For ArrCnt = 1 To SeriesArr.GetLength(0) - 1
                If SeriesArr(ArrCnt).SeriesType = "S" Then
                    ReDim Preserve SpreadSeriesArr(SprdSrCnt)
                    SpreadSeriesArr(SprdSrCnt).SeriesId = SeriesArr(ArrCnt).SeriesId
                    SpreadSeriesArr(SprdSrCnt).SeriesCode = SeriesArr(ArrCnt).SeriesCode
                    SpreadSeriesArr(SprdSrCnt).NrMthSeriesId = SeriesArr(ArrCnt).NearSeriesId
                    Dim NrMthIdx As Integer = -1
                    ' The scan starts at index 0, which holds default values, before the first
                    ' filled row.
                    For CtrlCnt As Integer = 0 To MWArr.Length - 1
                        If MWArr(CtrlCnt).SeriesId = SpreadSeriesArr(SprdSrCnt).NrMthSeriesId Then
                            NrMthIdx = CtrlCnt
                            Exit For
                        End If
                    Next
                    SpreadSeriesArr(SprdSrCnt).NrMthSeriesIdx = NrMthIdx
                    SpreadSeriesArr(SprdSrCnt).NrMthSeriesTickSize = MWArr(NrMthIdx).TickSize
                    ReDim SpreadSeriesArr(SprdSrCnt).NrMthSeriesArr(4)
                    SpreadSeriesArr(SprdSrCnt).FrMthSeriesId = SeriesArr(ArrCnt).FarSeriesId
                    Dim FarMthIdx As Integer = -1
                    For CtrlCnt As Integer = 0 To MWArr.Length - 1
                        If MWArr(CtrlCnt).SeriesId = SpreadSeriesArr(SprdSrCnt).FrMthSeriesId Then
                            FarMthIdx = CtrlCnt
                            Exit For
                        End If
                    Next
                    SpreadSeriesArr(SprdSrCnt).FrMthSeriesIdx = FarMthIdx
                    SpreadSeriesArr(SprdSrCnt).FrMthSeriesTickSize = MWArr(FarMthIdx).TickSize
                    ReDim SpreadSeriesArr(SprdSrCnt).FrMthSeriesArr(4)
                    ' The near leg, far leg and spread price arrays each get five slots.
                    ReDim SpreadSeriesArr(SprdSrCnt).SpreadPriceArr(4)
                    SprdSrCnt += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirrors FillMktWatchArr for SeriesDCArr into MWDCArr. Here product fields come through
    ''' FindProductArrIndex on the series' ProdId, and there is no spread pass.
    ''' </summary>
    Public Sub FillMktWatchDCArr()
        Dim ArrCnt As Integer
        Dim SprdSrCnt As Integer = 0
        For ArrCnt = 1 To SeriesDCArr.GetLength(0) - 1
            ReDim Preserve MWDCArr(ArrCnt)
            Dim SId As Integer = SeriesDCArr(ArrCnt).SeriesId
            Dim PId As Integer = SeriesDCArr(ArrCnt).ProdId
            Dim ProdArrIdx As Integer = FindProductArrIndex(PId)
            MWDCArr(ArrCnt).SeriesType = SeriesDCArr(ArrCnt).SeriesType
            MWDCArr(ArrCnt).SeriesCode = SeriesDCArr(ArrCnt).SeriesCode
            MWDCArr(ArrCnt).SeriesId = SeriesDCArr(ArrCnt).SeriesId
            MWDCArr(ArrCnt).ProdCode = SeriesDCArr(ArrCnt).ProdCode
            MWDCArr(ArrCnt).ProdId = SeriesDCArr(ArrCnt).ProdId
            MWDCArr(ArrCnt).MarketLot = SeriesDCArr(ArrCnt).MarketLot
            MWDCArr(ArrCnt).ProdType = SeriesDCArr(ArrCnt).ProdType
            MWDCArr(ArrCnt).Maturity = SeriesDCArr(ArrCnt).ContractMonth
            MWDCArr(ArrCnt).AssetCode = GetAssetCode(ProdArr(ProdArrIdx).ProdId)
            MWDCArr(ArrCnt).AssetId = SeriesDCArr(ArrCnt).AssetId
            MWDCArr(ArrCnt).SeriesName = SeriesDCArr(ArrCnt).SeriesName
            MWDCArr(ArrCnt).PQF = GetProductPQF(ProdArr(ProdArrIdx).ProdId)
            MWDCArr(ArrCnt).TradingUnit = GetProductTU(ProdArr(ProdArrIdx).ProdId)
            MWDCArr(ArrCnt).Multiplier = SeriesDCArr(ArrCnt).Multiplier
            MWDCArr(ArrCnt).TickSize = GetProductTS(ProdArr(ProdArrIdx).ProdId)
            MWDCArr(ArrCnt).SeriesStartDate = SeriesDCArr(ArrCnt).SeriesStartDate
            MWDCArr(ArrCnt).SeriesExpDate = SeriesDCArr(ArrCnt).SeriesExpDate
            MWDCArr(ArrCnt).LastTrdTime = "00:00:00"
            ReDim MWDCArr(ArrCnt).BBOArr(4)
        Next
    End Sub

    ''' <summary>
    ''' Reads every line of CLOSEPRICE.TXT, then splits each line on "|". Field 0 is a series id and
    ''' field 2 is a close price, which is stored ×100 in the MWArr row that FindSeriesId returns.
    ''' </summary>
    Public Sub FillClosePrice()
        Dim FilePath As String
        Dim objReader As StreamReader
        Dim ReadLn As String

        Dim Arr As New ArrayList
        Dim FldArr() As String
        Dim SeriesInx As Integer
        Dim SeriesId As Integer
        Dim TString As String
        FilePath = PathStr & "\CLOSEPRICE.TXT"
        If File.Exists(FilePath) Then
            Dim LineCnt As Integer
            objReader = New StreamReader(FilePath)
            ReadLn = objReader.ReadLine()
            Dim time As DateTime
            While Not ReadLn Is Nothing
                LineCnt += 1
                Arr.Add(ReadLn)
                ReadLn = objReader.ReadLine
            End While

            For I As Integer = 0 To Arr.Count - 1
                TString = CType(Arr(I), String)
                FldArr = TString.Split("|"c)
                ' A non-numeric first field makes the Integer conversion throw. Lines whose series
                ' is not found are skipped.
                SeriesInx = FindSeriesId(CType(FldArr(0), Integer))
                If SeriesInx >= 0 Then
                    ' A line such as "101|x|12.50" stores 1250. Field 1 is never read.
                    MWArr(SeriesInx).ClosePrice = Val(FldArr(2) * 100)
                End If
            Next
            objReader.Close()
            Console.ReadLine()
        End If
    End Sub
End Module
