Partial Module Utility

    ''' <summary>
    ''' Reverses the whole array in place, so only a 2-byte array gets the same effect as the Short
    ''' overload of swaps; the overload is picked by the argument's type, not its length.
    ''' </summary>
    Public Function swaps(ByRef lptr() As Byte) As Boolean
        Array.Reverse(lptr)
        swaps = True
    End Function

    ''' <summary>
    ''' Builds a request header of ReqPacketSize bytes padded with spaces (&amp;H20). It holds the
    ''' message type at 0-3, a time tag at 4-7, the clearing member, member and trader codes at 8,
    ''' 18 and 28, twenty spaces at 38, and single letters at 58 and 63. ReqPacketSize must
    ''' therefore be at least 64.
    ''' </summary>
    Public Function GetSendArr_New(Optional ByVal MsgType As Integer = 0) As Byte()

        Dim SendArr(ReqPacketSize - 1) As Byte
        Dim ByteArr() As Byte
        Dim cntr As Integer

        For cntr = 0 To ReqPacketSize - 1
            SendArr(cntr) = &H20
        Next cntr

        ' GetInt2ByteArr must return at least four bytes, because exactly four are copied; the
        ' same holds for every use below.
        ByteArr = GetInt2ByteArr(MsgType)
        Array.Copy(ByteArr, 0, SendArr, 0, 4)

        'MSGTAG / ORDID ************************************
        Dim tNow As DateTime = Now
        ' The tag is milliseconds since local midnight: 09:30:15.250 gives (32400 + 1800 + 15) *
        ' 1000 + 250 = 34215250, well inside Integer range. Two calls within the same millisecond
        ' get the same tag. The value is also left in cMsgTag and gOrdMsgTag, which the next call
        ' overwrites.
        cMsgTag = ((tNow.Hour * 3600) + (tNow.Minute * 60) + tNow.Second) * 1000 + tNow.Millisecond
        gOrdMsgTag = cMsgTag
        ByteArr = GetInt2ByteArr(cMsgTag)
        Array.Copy(ByteArr, 0, SendArr, 4, 4) 'OrderId
        'MSGTAG / ORDID ************************************

        ByteArr = System.Text.Encoding.UTF8.GetBytes(ClrMemberCd)
        ' Length counts characters, not encoded bytes, so each code is expected to be single-byte
        ' text that fits the 10 bytes before the next field's offset.
        Array.Copy(ByteArr, 0, SendArr, 8, ClrMemberCd.Length)

        ByteArr = System.Text.Encoding.UTF8.GetBytes(MemberCd)
        Array.Copy(ByteArr, 0, SendArr, 18, MemberCd.Length)

        ByteArr = System.Text.Encoding.UTF8.GetBytes(TraderCd)
        Array.Copy(ByteArr, 0, SendArr, 28, TraderCd.Length)

        ByteArr = System.Text.Encoding.UTF8.GetBytes(Space(20))
        Array.Copy(ByteArr, 0, SendArr, 38, 20)

        SendArr(58) = Asc("T")
        SendArr(63) = Asc("R")

        Return SendArr

    End Function

    ''' <summary>
    ''' Builds the other header layout: the same type and tag at 0-7, then a running serial at 8,
    ''' GroupId at 12, and the codes at 16, 23 and 30, which leaves 7 bytes each for the first two
    ''' codes.
    ''' </summary>
    Public Function GetSendArr(Optional ByVal MsgType As Integer = 0) As Byte()

        Dim SendArr(ReqPacketSize - 1) As Byte
        Dim ByteArr() As Byte
        Dim cntr As Integer

        ' Byte 0 is left out of the fill, but the message type copied just below overwrites it
        ' anyway.
        For cntr = 1 To ReqPacketSize - 1
            SendArr(cntr) = &H20
        Next

        ByteArr = GetInt2ByteArr(MsgType)
        Array.Copy(ByteArr, 0, SendArr, 0, 4)

        Dim tNow As DateTime = Now
        cMsgTag = ((tNow.Hour * 3600) + (tNow.Minute * 60) + tNow.Second) * 1000 + tNow.Millisecond
        gOrdMsgTag = cMsgTag
        ByteArr = GetInt2ByteArr(cMsgTag)
        Array.Copy(ByteArr, 0, SendArr, 4, 4) 'OrderId

        ' cSrNo is advanced after it is written, so each GetSendArr call uses up one serial;
        ' GetSendArr_New leaves cSrNo alone.
        ByteArr = GetInt2ByteArr(cSrNo)
        Array.Copy(ByteArr, 0, SendArr, 8, 4)
        cSrNo = cSrNo + 1

        ' GroupId here is the module-level value, not a parameter, so it must be set before this
        ' call.
        ByteArr = GetInt2ByteArr(GroupId)
        Array.Copy(ByteArr, 0, SendArr, 12, 4)

        ByteArr = System.Text.Encoding.UTF8.GetBytes(ClrMemberCd)
        Array.Copy(ByteArr, 0, SendArr, 16, ClrMemberCd.Length)

        ByteArr = System.Text.Encoding.UTF8.GetBytes(MemberCd)
        Array.Copy(ByteArr, 0, SendArr, 23, MemberCd.Length)

        ByteArr = System.Text.Encoding.UTF8.GetBytes(TraderCd)
        Array.Copy(ByteArr, 0, SendArr, 30, TraderCd.Length)

        Return SendArr

    End Function

    ''' <summary>
    ''' Encodes up to 8 characters into a fixed 8-byte result. Positions past the end of the input
    ''' stay 0, and input longer than 8 characters fails on tmpByteArr(l - 1).
    ''' </summary>
    Public Function PWDEnc(ByVal tmpStr1() As Byte) As Byte()
        Dim tmpByteArr(7) As Byte
        Dim tmpChar As Char
        Dim tmpStr As String
        Dim tmpByte1 As Byte
        Dim tmpByteArr1() As Byte
        Dim i, j, k, l As Integer
        Dim Func_name As String = "Function : PWDEnc" & vbCrLf

        tmpStr = System.Text.Encoding.UTF8.GetString(tmpStr1)

        Dim tmpEncArr() As Byte = {0, 1, 1, 1, 1, 1, 1, 1}

        For l = 1 To tmpStr.Length
            tmpChar = Mid(tmpStr, l, 1)
            tmpByte1 = Asc(tmpChar)
            ' A character with code 0 becomes a space and skips the bit work.
            If tmpByte1 = 0 Then
                tmpByteArr(l - 1) = Asc(" ")
            Else
                ReDim tmpByteArr1(7)
                ' The bits are stored least significant first and then shifted up one slot, so bit
                ' 7 is dropped and slot 0 becomes 0.
                For i = 7 To 0 Step -1
                    tmpByteArr1(i) = IIf((tmpByte1 And CLng(2 ^ i)) > 0, 1, 0)
                Next i
                For i = 6 To 0 Step -1
                    tmpByteArr1(i + 1) = tmpByteArr1(i)
                Next i
                tmpByteArr1(0) = 0
                j = 0
                k = 0
                ' Reading the slots back with weights 128 down to 1 gives the low seven bits
                ' reversed: "B" (66, 1000010) becomes 33 (0100001).
                For i = 7 To 0 Step -1
                    j = j + CInt(tmpByteArr1(k) * 2 ^ i)
                    k = k + 1
                Next i
                ' Adding the zero-based position makes the same character encode differently at
                ' each position.
                j = j + l - 1
                k = 0
                ReDim tmpByteArr1(7)
                For i = 7 To 0 Step -1
                    tmpByteArr1(k) = IIf((j And CLng(2 ^ i)) > 0, 1, 0)
                    k = k + 1
                Next
                ' j is split most significant bit first, and each bit is XORed with the matching
                ' entry of tmpEncArr before being put back together.
                For i = 0 To 7
                    tmpByteArr1(i) = tmpByteArr1(i) Xor tmpEncArr(i)
                Next
                j = 0
                k = 0
                For i = 7 To 0 Step -1
                    j = j + CInt(tmpByteArr1(k) * 2 ^ i)
                    k = k + 1
                Next i
                ' A sum above 255 keeps only its low byte and gets &H80 added; any other sum is
                ' stored as j + 33.
                If j + 33 > 255 Then
                    tmpByteArr(l - 1) = CByte(((j + 33) And &HFF) + &H80)
                Else
                    tmpByteArr(l - 1) = CByte(j + 33)
                End If
            End If
        Next
        Return tmpByteArr
    End Function

    ''' <summary>
    ''' Sums the 2-byte counts that GetNumber reads at offset CountPos inside each RepPacketSize
    ''' packet of ByteArr. Example: three packets with counts 5, 0 and 7 give 12.
    ''' </summary>
    Public Function GetDLRows(ByRef ByteArr() As Byte, ByVal CountPos As Integer) As Integer

        Dim i As Integer
        ' The division is floating point and is converted back to Integer, so ByteArr is expected
        ' to hold a whole number of packets.
        Dim RowCnt As Integer = (ByteArr.Length / RepPacketSize)
        Dim DLRows As Integer

        For i = 1 To RowCnt
            DLRows += GetNumber(ByteArr, ((i - 1) * RepPacketSize) + CountPos, 2)
        Next

        Return DLRows

    End Function

    ''' <summary>
    ''' XORs the first ReqPacketSize bytes with TheKey in place. The array object is shared even
    ''' though it is passed ByVal, so the caller's bytes change. Running it twice restores them, and
    ''' ByteArr must be at least ReqPacketSize long.
    ''' </summary>
    Public Sub DecryptSendArr(ByVal ByteArr() As Byte)

        Dim i As Integer

        For i = 0 To ReqPacketSize - 1
            ByteArr(i) = ByteArr(i) Xor TheKey
        Next

    End Sub

    ''' <summary>
    ''' Depth-aware variant: walks five BBOArr levels on the requested side and returns the price of
    ''' the level where the running quantity first reaches Qty. If Qty is never reached, it returns
    ''' the last level with a nonzero price; if all are zero, -1. Example: buy levels 100 x 3 and 99
    ''' x 4 with Qty 5 give 99, since 3 &lt; 5 and 3 + 4 &gt;= 5.
    ''' </summary>
    Public Function GetBestPrice(ByVal SeriesId As Integer, ByVal tType As String, ByVal Qty As Integer) As Integer

        Dim MWArrIdx, i As Integer
        Dim Summation As Integer = 0
        GetBestPrice = -1

        MWArrIdx = GetMWArrIdx(SeriesId)

        ' Levels priced 0 are skipped without ending the walk. BBOArr needs at least five entries,
        ' and SeriesId must be in MWArr.
        For i = 0 To 4
            If tType = "B" Then
                If MWArr(MWArrIdx).BBOArr(i).BuyPrice <> 0 Then
                    GetBestPrice = MWArr(MWArrIdx).BBOArr(i).BuyPrice
                    Summation += MWArr(MWArrIdx).BBOArr(i).BuyQty
                    If Summation >= Qty Then
                        Exit For
                    End If
                End If
            Else
                If MWArr(MWArrIdx).BBOArr(i).SellPrice <> 0 Then
                    GetBestPrice = MWArr(MWArrIdx).BBOArr(i).SellPrice
                    Summation += MWArr(MWArrIdx).BBOArr(i).SellQty
                    If Summation >= Qty Then
                        Exit For
                    End If
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Copies the skins of frmQR_ExchCalendar's grid onto MainGrid, so that form's grid must exist.
    ''' Column widths are fitted first.
    ''' </summary>
    Public Sub SetGridSkin(ByVal MainGrid As FarPoint.Win.Spread.FpSpread)

        SetAutoFitColumnWidth(MainGrid)

        Dim DefaultShtSkin As FarPoint.Win.Spread.SheetSkin
        Dim skin As FarPoint.Win.Spread.SpreadSkin
        Dim FixedHdrBackColor As Color = Color.FromArgb(240, 240, 240, 240)

        Dim grpInfo As FarPoint.Win.Spread.GroupInfo = New FarPoint.Win.Spread.GroupInfo()
        '**Rows & Column Format.
        skin = frmQR_ExchCalendar.MainGrid.Skin
        DefaultShtSkin = frmQR_ExchCalendar.MainGrid_Sheet1.ActiveSkin
        DefaultShtSkin.Apply(MainGrid.Sheets(0))

        skin.Apply(MainGrid)
        ' The group header and indent share the light grey also used for alternate rows, the gray
        ' area and the group bar below.
        grpInfo.BackColor = FixedHdrBackColor
        grpInfo.IndentColor = FixedHdrBackColor

        MainGrid.AllowColumnMove = True

        With MainGrid.Sheets(0)

            .RowHeaderVisible = False
            .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
            .AlternatingRows(1).BackColor = FixedHdrBackColor
            .GrayAreaBackColor = FixedHdrBackColor
            .GroupBarInfo.BackColor = FixedHdrBackColor
            .GroupInfos.Add(grpInfo)

        End With

    End Sub

    ''' <summary>
    ''' Clears all six format flags, so that SetExportFlagTrue leaves at most one of them set.
    ''' </summary>
    Public Sub SetExportFlagFalse()

        With frmExport

            .ExcelFlag = False
            .XMLFlag = False
            .ExcelWithHDFlag = False
            .CSVFlag = False
            .PDFFlag = False
            .HTMLFlag = False
        End With

    End Sub

    ''' <summary>
    ''' Binds both export grids and ticks column 0 in each row of the first, then picks the format
    ''' from sender.Name, read late-bound on an Object. A name that matches no branch leaves every
    ''' flag False and lblExpDet unchanged.
    ''' </summary>
    Public Sub SetExportFlagTrue(ByVal sender As System.Object, ByVal FormName As String, ByVal tmpExpTbl As DataTable, ByVal tmpTable As DataTable)
        Dim i As Integer

        SetExportFlagFalse()

        With frmExport

            .ExpGrid.Sheets(0).DataSource = tmpExpTbl

            ' The row count is read after DataSource is bound, so it follows the rows of
            ' tmpExpTbl.
            For i = 0 To .ExpGrid.Sheets(0).Rows.Count - 1
                .ExpGrid.Sheets(0).Cells(i, 0).Value = True
            Next

            .PassEntryName = FormName
            .NewExpGrid.Sheets(0).DataSource = tmpTable
            .tmpPassTbl = tmpTable
        End With

        If sender.Name = "ExportToCSVToolStripMenuItem" Or sender.Name = "ExportToCSVToolStripMenuItem1" Then
            frmExport.CSVFlag = True

            frmExport.lblExpDet.Text = "You have chosen " & " to export " & FormName & " in CSV Format"

        ElseIf sender.Name = "ExportToPDFToolStripMenuItem" Or sender.Name = "ExportToPDFToolStripMenuItem1" Then
            frmExport.PDFFlag = True

            frmExport.lblExpDet.Text = "You have chosen " & " to export " & FormName & " in PDF Format"
        ElseIf sender.Name = "ExportToHTMLToolStripMenuItem" Or sender.Name = "ExportToHTMLToolStripMenuItem1" Then
            frmExport.HTMLFlag = True

            frmExport.lblExpDet.Text = "You have chosen " & " to export " & FormName & " in HTML Format"
        ElseIf sender.Name = "ExportToXmlToolStripMenuItem" Or sender.Name = "ExportToXmlToolStripMenuItem1" Then
            frmExport.XMLFlag = True

            frmExport.lblExpDet.Text = "You have chosen " & " to export " & FormName & " in XML Format"
        ElseIf sender.Name = "MnuExpToxlswithHD" Or sender.Name = "ExportToMSExcelWithHeadersToolStripMenuItem" Or sender.Name = "EMnuExpToxlswithHD" Then
            frmExport.ExcelWithHDFlag = True

            frmExport.lblExpDet.Text = "You have chosen " & " to export " & FormName & " in MS Excel with Headers Format"
        ElseIf sender.Name = "MnuMark" Or sender.Name = "ExportToMSExcelToolStripMenuItem" Then

            frmExport.ExcelFlag = True
            frmExport.lblExpDet.Text = "You have chosen " & " to export " & FormName & " in MS Excel Format"

        End If

    End Sub

    ''' <summary>
    ''' The link text doubles as the toggle state: "Apply Grouping" turns grouping on, and any other
    ''' text turns it off.
    ''' </summary>
    Public Sub SetGrouping(ByVal llGrouping As LinkLabel, ByVal MainGrid As FarPoint.Win.Spread.FpSpread, _
                          ByVal lblGroupingPolicy As Label, ByVal cbGroupingPolicy As ComboBox)

        Dim sheet As FarPoint.Win.Spread.SheetView = MainGrid.Sheets(0)

        If llGrouping.Text = "Apply Grouping" Then

            llGrouping.Text = "Remove Grouping"
            sheet.AllowGroup = True
            sheet.GroupBarInfo.Visible = True
            sheet.GroupBarVisible = True
            lblGroupingPolicy.Visible = True
            cbGroupingPolicy.Visible = True
            ' Allows as many group levels as the sheet has columns.
            sheet.GroupMaximumLevel = MainGrid.Sheets(0).ColumnCount

        Else

            llGrouping.Text = "Apply Grouping"
            sheet.AllowGroup = False
            sheet.GroupBarVisible = False
            sheet.GroupBarInfo.Visible = False
            lblGroupingPolicy.Visible = False
            cbGroupingPolicy.Visible = False

            Try
                ' Puts back the ungrouped data model. When the data is not grouped, the cast
                ' throws and the exception is ignored.
                MainGrid.Sheets(0).Models.Data = CType(MainGrid.Sheets(0).Models.Data, FarPoint.Win.Spread.Model.GroupDataModel).TargetModel
            Catch ex As Exception

            End Try
        End If

        ' This runs on both branches, so cbGroupingPolicy needs at least two items. The active
        ' cell is then reset to the top-left and scrolled into view.
        cbGroupingPolicy.SelectedIndex = 1
        sheet.SetActiveCell(0, 0)
        MainGrid.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
        sheet = Nothing

    End Sub

    ''' <summary>
    ''' Only these three captions change the policy; any other selection leaves it as it was.
    ''' SelectedItem must not be Nothing.
    ''' </summary>
    Public Sub ApplyGroupingPolicy(ByVal MainGrid As FarPoint.Win.Spread.FpSpread, ByVal cbGroupingPolicy As ComboBox)

        Dim Str As String = cbGroupingPolicy.SelectedItem.ToString().Trim()

        Select Case Str

            Case "Collapse All"

                MainGrid.Sheets(0).GroupingPolicy = FarPoint.Win.Spread.Model.GroupingPolicy.CollapseAll

            Case "Expand All"

                MainGrid.Sheets(0).GroupingPolicy = FarPoint.Win.Spread.Model.GroupingPolicy.ExpandAll

            Case "Expand Parents"

                MainGrid.Sheets(0).GroupingPolicy = FarPoint.Win.Spread.Model.GroupingPolicy.ExpandParents

        End Select

    End Sub

    Public Sub SetAutoFitColumnWidth(ByVal MainGrid As FarPoint.Win.Spread.FpSpread)

        Dim ct As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()

        ct.WordWrap = False
        ' Header word wrap is turned off before measuring, so GetPreferredWidth works from
        ' single-line headers, and 10 is added to each width as padding.
        MainGrid.Sheets(0).ColumnHeader.DefaultStyle.CellType = ct

        For Each item As FarPoint.Win.Spread.Column In MainGrid.Sheets(0).Columns
            item.Width = item.GetPreferredWidth() + 10
        Next

    End Sub

    ''' <summary>
    ''' Styles a market watch grid from the module-level mw settings. It sets single-row selection,
    ''' frozen columns, zoom and odd/even text colours, then builds a SheetSkin from the same
    ''' settings and applies it last.
    ''' </summary>
    Public Sub SetMarketWatchGridSkin(ByVal MainGrid As FarPoint.Win.Spread.FpSpread)

        Dim mwDefaultShtSkin As FarPoint.Win.Spread.SheetSkin

        With MainGrid
            .BorderStyle = BorderStyle.FixedSingle
            .Font = mwDefaultFont
            .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows Or FarPoint.Win.Spread.SelectionBlockOptions.Sheet
            .RetainSelectionBlock = True
            .SelectionRenderer = New SelectionRenderer
            .FocusRenderer = New FarPoint.Win.Spread.DefaultFocusIndicatorRenderer(1)
        End With

        With MainGrid.ActiveSheet
            .GrayAreaBackColor = Color.Black
            .RowHeaderVisible = False
            .RowHeaderColumnCount = 0
            .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
            .OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
            .SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionRenderer
            .FrozenColumnCount = mwFrozenColumnCount
            .ZoomFactor = mwZoomFactor
            .AlternatingRows(0).ForeColor = mwNormalOddFG
            .AlternatingRows(1).ForeColor = mwNormalEvenFG
        End With

        mwDefaultShtSkin = New FarPoint.Win.Spread.SheetSkin(mwSource, Color.Black, Color.Black, Color.WhiteSmoke, _
                             Color.FromArgb(64, 64, 64), FarPoint.Win.Spread.GridLines.Horizontal, _
                             mwHeaderRowBG, mwHeaderRowFG, mwSelectedRBG, mwSelectedRFG, mwNormalOddBG, _
                             mwNormalEvenBG, False, True, True, True, False)

        mwDefaultShtSkin.Apply(MainGrid)

    End Sub

    Partial Public Class MWClass
        ''' <summary>
        ''' Every field is a String that starts as "", so an unset value reads as empty rather than
        ''' Nothing, and any number or colour kept here has to be parsed by its reader.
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
        Public ContractType As String = ""
        Public ContractCode As String = ""
        Public ContractId As String = ""
        Public ProductCode As String = ""
        Public BuySpread As String = ""
        Public BuyPrice As String = ""
        Public BuyQty As String = ""
        Public SellSpread As String = ""
        Public SellPrice As String = ""
        Public SellQty As String = ""
        Public LastTrdPrice As String = ""
        Public ClosePrice As String = ""
        Public DeviationPerc As String = ""
        Public HighPrice As String = ""
        Public LowPrice As String = ""
        Public CostOfCarry As String = ""
        Public MarketLot As String = ""
        Public ProductType As String = ""
        Public Maturity As String = ""
        Public UnderlyingCode As String = ""
        Public UnderlyingValue As String = ""
        Public ContractName As String = ""
        Public PrevOpenInt As String = ""
        Public OpenInt As String = ""
        Public ChangeInOpenInt As String = ""
        Public PQF As String = ""
        Public TradingUnit As String = ""
        Public Multiplier As String = ""
        Public VolTraded As String = ""
        Public ValTraded As String = ""
        Public AvgTrdPrice As String = ""
        Public SortStr1 As String = ""
        Public SortStr2 As String = ""
        Public SortStr3 As String = ""
        Public SortStr4 As String = ""
        Public AlertSetFlag As String = ""
    End Class
End Module
