' Decodes a binary trade reply into positions per trader, client, client type and series, each
' with mark-to-market figures, and handles search, grouping and colouring for the form's two
' position grids. DGT_FillGridData walks the reply packet by packet and record by record, using
' the byte offsets in FldReply and FldReplyDet. It merges trades that share a key into one row of
' tmpTable_DGT, then derives averages, net and MTM columns in a second pass. The key handler finds
' rows in MainGrid_Expiry by looking them up in tmpTable_Exp. The grouping handlers choose
' MainGrid or MainGrid_Expiry from the caption of btnDaily.
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Math
Partial Public Class frmMTM
    Inherits System.Windows.Forms.Form

#Region "Diclare variables"

#End Region

#Region "Enums"
    ''' <summary>
    ''' Byte offsets of header fields in a CLPOS reply, with TotSize as the header length in bytes
    ''' and PacketRepCount as a record count per packet.
    ''' </summary>
    Public Enum CLPOS_FldReply As Integer
        MsgId = 1561
        MsgType = 0
        MsgTag = 4
        RepCode = 8
        RepText = 12
        MemberCode = 52
        TraderCode = 59
        PrCount = 68
        TotSize = 72
        PacketRepCount = 15
    End Enum

    ''' <summary>
    ''' Offsets inside one CLPOS detail record, whose length is TotSize, 28 bytes.
    ''' </summary>
    Public Enum CLPOS_FldReplyDet As Integer
        SeriesId = 0
        SellQty = 4
        BuyQty = 8
        GroupId = 12
        ClientCode = 16
        TotSize = 28
    End Enum

    ''' <summary>
    ''' Offsets of the CLPOS request fields, TotSize 29 being the request length.
    ''' </summary>
    Public Enum CLPOS_Reqest As Integer
        MsgId = 1461
        MsgType = 4
        MsgTag = 8
        GroupId = 12
        ClientType = 16
        ClientCode = 17
        TotSize = 29
    End Enum

    ''' <summary>
    ''' Header offsets of the trade reply read by DGT_FillGridData: TradeCount holds the record
    ''' count, TotSize 72 is added to every record offset to step past the header, and
    ''' PacketRepCount 5 is the number of records in one packet.
    ''' </summary>
    Public Enum FldReply As Integer
        MsgType = 0
        MsgTag = 4
        RepCode = 8
        RepText = 12
        MemberCode = 52
        TraderCode = 59
        TradeCount = 68
        TotSize = 72
        PacketRepCount = 5
    End Enum

    ''' <summary>
    ''' Offsets within one 76-byte trade record, counted from the end of the header. Numbers are
    ''' read as 4 bytes, TradeCode as 7 bytes, ClientCode as 12, and ClientType and ByeSellFlag as 1
    ''' byte each.
    ''' </summary>
    Public Enum FldReplyDet As Integer
        GroupId = 0
        SeriresId = 4
        TradeId = 8
        Quantity = 12
        Price = 16
        Orderid = 20
        TradeCode = 36
        TradeTimeStamp = 43
        OrderTimeStamp = 51
        ClientCode = 59
        ByeSellFlag = 71
        ClientType = 72
        TransactType = 73
        TotSize = 76
    End Enum

    ''' <summary>
    ''' Column positions of MainGrid, with TotCols as the column count.
    ''' </summary>
    Public Enum cMainGrid As Integer
        TraderCode = 0
        ClientCode = 1
        Product = 2
        Series = 3
        BuyQty = 4
        BuyValue = 5
        AvgBuyPrice = 6
        SellQty = 7
        SellValue = 8
        AvgSellPrice = 9
        NetQty = 10
        NetValue = 11
        NetPrice = 12
        MktPrice = 13
        MTMVPos = 14
        MTMGL = 15
        ClientType = 16
        GroupId = 17
        SeriesId = 18
        TotCols = 19
    End Enum

    ''' <summary>
    ''' Column positions of MainGrid_Expiry: GroupId moves to position 1, five more columns sit at
    ''' 17 to 21, and TotCols is 24.
    ''' </summary>
    Public Enum cMainGrid_Expiry As Integer
        TraderCode = 0
        GroupId = 1
        ClientCode = 2
        Product = 3
        Series = 4
        BuyQty = 5
        BuyValue = 6
        AvgBuyPrice = 7
        SellQty = 8
        SellValue = 9
        AvgSellPrice = 10
        NetQty = 11
        NetValue = 12
        NetPrice = 13
        MktPrice = 14
        MTMVPos = 15
        MTMGL = 16
        PBuyQty = 17
        PSellQty = 18
        PCP = 19
        TDBuyQty = 20
        TDSellQty = 21
        ClientType = 22
        SeriesId = 23
        TotCols = 24
    End Enum
#End Region

#Region "Fill Data From Reply"
    ''' <summary>
    ''' Rebuilds tmpTable_DGT from one reply in two passes: first it sums quantities and values per
    ''' key, then it derives every ratio and MTM column from those totals.
    ''' </summary>
    Private Sub DGT_FillGridData(ByRef ReplyArr() As Byte)
        Dim iCnt As Int32
        Dim jCnt As Int32
        Dim NewRow As DataRow
        Dim ClientType As String
        Dim ClientCode As String
        Dim TraderCode As String
        Dim DrCol As New DataColumn
        Dim RepCount As Int32
        Dim SeriesId As Int32
        Dim SeriesCode As String
        Dim GroupId As String
        Dim bIsUpdate As Boolean
        Dim RepIdx As Int32
        Dim CurPacket As Int32
        Dim SessionStr As String
        Dim mwIdx As Integer

        ' Number of trade records in the reply, which may span several packets.
        RepCount = GetDLRows(ReplyArr, FldReply.TradeCount)

        ' Clearing first means the table reflects only this reply and sums never carry over from
        ' an earlier call.
        tmpTable_DGT.Rows.Clear()
        For iCnt = 1 To RepCount
            ' Replies arrive in RepPacketSize-byte (504) packets, each holding a 72-byte header and then up to
            ' FldReply.PacketRepCount detail records. For record 7, CurPacket = Int(6 / 5) = 1, so
            ' RepIdx = 504 + (7 - 5 - 1) * 76 = 580. Each field is then read at RepIdx + 72 + its
            ' offset.
            CurPacket = Int((iCnt - 1) / FldReply.PacketRepCount)
            RepIdx = CurPacket * RepPacketSize + (iCnt - CurPacket * FldReply.PacketRepCount - 1) * FldReplyDet.TotSize

            SessionStr = System.Text.Encoding.UTF8.GetString(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.TradeCode), 7)
            TraderCode = GetTrimmedStr(SessionStr)

            SessionStr = System.Text.Encoding.UTF8.GetString(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.ClientCode), 12)
            ClientCode = GetZTString(SessionStr)

            SessionStr = System.Text.Encoding.UTF8.GetString(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.ClientType), 1)
            ClientType = GetTrimmedStr(SessionStr)

            SeriesId = GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.SeriresId), 4)
            SeriesCode = GetSeriesCode(SeriesId)

            ' Group number 3 becomes "Group03", and 12 becomes "Group12".
            GroupId = "Group" & Format(GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.GroupId), 4), "00")

            bIsUpdate = False
            With tmpTable_DGT
                ' A trade merges into a row when trader, client, client type and series all match.
                ' GroupId is not part of the key, so a merged row keeps the group of its first
                ' trade. Rows are only added when nothing matches, so at most one row is updated.
                For jCnt = 0 To .Rows.Count - 1
                    If (.Rows(jCnt).Item("TraderCode") = TraderCode) And (.Rows(jCnt).Item("ClientCode") = ClientCode) And (.Rows(jCnt).Item("ClientType") = ClientType) And .Rows(jCnt).Item("SeriesId") = SeriesId Then
                        bIsUpdate = True
                        mwIdx = GetMWArrIdx(SeriesId)
                        SessionStr = System.Text.Encoding.UTF8.GetString(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.ByeSellFlag), 1)
                        ' Any flag other than "B" is counted as a sell.
                        If GetTrimmedStr(SessionStr) = "B" Then
                            .Rows(jCnt).Item("BuyQty") += GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4)
                            ' Value is quantity times price / 100 times the series multiplier: 10
                            ' lots at 12345 with multiplier 2 gives 10 * 12345 / 100 * 2 = 2469.
                            .Rows(jCnt).Item("BuyValue") += (((GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4) * GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Price), 4)) / 100) * Convert.ToDouble(MWArr(mwIdx).Multiplier))
                        Else
                            .Rows(jCnt).Item("SellQty") += GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4)
                            .Rows(jCnt).Item("SellValue") += (((GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4) * GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Price), 4)) / 100) * Convert.ToDouble(MWArr(mwIdx).Multiplier))
                        End If
                    End If
                Next

            End With
            ' New key: the row starts with zeroed derived columns, which the second pass fills,
            ' and one side of the trade holds the amounts.
            If bIsUpdate = False Then
                mwIdx = GetMWArrIdx(SeriesId)
                NewRow = tmpTable_DGT.NewRow
                NewRow("TraderCode") = TraderCode
                NewRow("MTMGL") = 0
                NewRow("ClientCode") = ClientCode
                NewRow("ClientType") = ClientType
                NewRow("GroupId") = GroupId
                NewRow("Product") = GetProductName(GetProductIdfromSeriesId(SeriesId))
                NewRow("Series") = SeriesCode
                NewRow("SeriesId") = SeriesId
                NewRow("NetQty") = 0
                NewRow("AvgBuyPrice") = 0
                NewRow("AvgSellPrice") = 0
                NewRow("NetValue") = 0
                NewRow("NetPrice") = 0
                ' Last traded price is stored scaled by 100, so 12500 shows as 125.
                NewRow("MktPrice") = Init.MWArr(mwIdx).LastTradePrice / 100
                NewRow("MTMVPOS") = 0

                SessionStr = System.Text.Encoding.UTF8.GetString(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.ByeSellFlag), 1)
                If GetTrimmedStr(SessionStr) = "B" Then
                    NewRow("BuyQty") = GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4)
                    NewRow("BuyValue") = ((GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4) * GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Price), 4)) / 100) * Convert.ToDouble(MWArr(mwIdx).Multiplier)
                    NewRow("SellQty") = 0
                    NewRow("SellValue") = 0
                Else
                    NewRow("BuyQty") = 0
                    NewRow("BuyValue") = 0
                    NewRow("SellQty") = GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4)
                    NewRow("SellValue") = ((GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Quantity), 4) * GetNumber(ReplyArr, RepIdx + (FldReply.TotSize + FldReplyDet.Price), 4)) / 100) * Convert.ToDouble(MWArr(mwIdx).Multiplier)
                End If


                tmpTable_DGT.Rows.Add(NewRow)
            End If

        Next

        ' Runs only after all trades are merged, so averages and MTM come from full totals. The
        ' zero-quantity checks keep averages at the 0 set on creation and avoid dividing by zero.
        With tmpTable_DGT
            For iCnt = 0 To .Rows.Count - 1
                mwIdx = GetMWArrIdx(.Rows(iCnt).Item("SeriesId"))
                If .Rows(iCnt).Item("BuyQty") <> 0 Then
                    ' Dividing out the multiplier gives the price back: 2469 / (10 * 2) = 123.45.
                    .Rows(iCnt).Item("AvgBuyPrice") = .Rows(iCnt).Item("BuyValue") / (.Rows(iCnt).Item("BuyQty") * Init.MWArr(mwIdx).Multiplier)
                End If
                If .Rows(iCnt).Item("SellQty") <> 0 Then
                    .Rows(iCnt).Item("AvgSellPrice") = .Rows(iCnt).Item("SellValue") / (.Rows(iCnt).Item("SellQty") * Init.MWArr(mwIdx).Multiplier)
                End If

                .Rows(iCnt).Item("NetQty") = .Rows(iCnt).Item("BuyQty") - .Rows(iCnt).Item("SellQty")
                ' Sell value minus buy value, so a net buyer gets a negative NetValue, for example
                ' -2469 for the trade above.
                .Rows(iCnt).Item("NetValue") = .Rows(iCnt).Item("SellValue") - .Rows(iCnt).Item("BuyValue")
                If .Rows(iCnt).Item("NetQty") <> 0 Then
                    ' Abs keeps NetPrice positive for both long and short positions.
                    .Rows(iCnt).Item("NetPrice") = System.Math.Abs(.Rows(iCnt).Item("NetValue") / (.Rows(iCnt).Item("NetQty") * Init.MWArr(mwIdx).Multiplier))
                End If
                ' Open position valued at market: 10 * 125 * 2 = 2500. MTMGL then adds NetValue,
                ' giving -2469 + 2500 = 31.
                .Rows(iCnt).Item("MTMVPOS") = (.Rows(iCnt).Item("NetQty") * .Rows(iCnt).Item("MktPrice")) * Init.MWArr(mwIdx).Multiplier
                .Rows(iCnt).Item("MTMGL") = .Rows(iCnt).Item("NetValue") + .Rows(iCnt).Item("MTMVPOS")
            Next
        End With
    End Sub

    ''' <summary>
    ''' Incremental search on the active column of MainGrid_Expiry. lblSearch holds the typed text,
    ''' and each key moves the active row to the first match.
    ''' </summary>
    Private Sub MainGrid_Expiry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MainGrid_Expiry.KeyPress
        Dim RowIdx As Int32
        Dim ColIdx As Int32
        Dim FindRow() As DataRow
        Dim ColName As String
        ' The column name is taken by the grid's active column index, so this relies on grid
        ' columns and tmpTable_Exp columns lining up by position.
        ColName = tmpTable_Exp.Columns(MainGrid_Expiry.Sheets(0).ActiveColumnIndex).ColumnName

        Select Case e.KeyChar
            ' Backspace drops the last character and searches again with the shorter text. With
            ' nothing typed it does nothing.
            Case Chr(Keys.Back)
                If lblSearch.Text.Length > 0 Then
                    lblSearch.Text = Microsoft.VisualBasic.Left(lblSearch.Text, lblSearch.Text.Length - 1)
                    If tmpTable_Exp.Columns(ColName).DataType.Name = "String" Then
                        ' Once the text is empty the pattern is just '*', which matches every row,
                        ' so the smallest value in ascending order is selected.
                        FindRow = tmpTable_Exp.Select(ColName & " LIKE '" & EscapeLikeValue(lblSearch.Text) & "*' ", ColName & " Asc")
                        If FindRow.Length > 0 Then
                            ' The grid is searched in the active column, from row 0 to the last
                            ' row, for the value found in the table. The row found becomes active.
                            MainGrid_Expiry.Search(0, FindRow(0).Item(ColName), False, True, False, False, 0, MainGrid_Expiry.Sheets(0).ActiveColumnIndex, MainGrid_Expiry.Sheets(0).Rows.Count, MainGrid_Expiry.Sheets(0).ActiveColumnIndex,
                                                   RowIdx, ColIdx)
                            MainGrid_Expiry.Sheets(0).ActiveRowIndex = RowIdx
                        End If
                    Else
                        ' Columns that are not strings are searched in the grid directly with the
                        ' typed text, with no table lookup.
                        MainGrid_Expiry.Search(0, lblSearch.Text, False, False, False, True, 0, MainGrid_Expiry.Sheets(0).ActiveColumnIndex, MainGrid_Expiry.Sheets(0).Rows.Count, MainGrid_Expiry.Sheets(0).ActiveColumnIndex, RowIdx,
                                               ColIdx)

                        ' RowIdx of -1 means nothing matched, and the active row is left where it
                        ' was.
                        If RowIdx <> -1 Then
                            MainGrid_Expiry.Sheets(0).ActiveRowIndex = RowIdx
                        End If
                    End If

                End If
            Case Else
                ' The typed character is appended before searching. It is removed again below if
                ' nothing matches.
                lblSearch.Text = lblSearch.Text & e.KeyChar
                If tmpTable_Exp.Columns(ColName).DataType.Name = "String" Then
                    ' Typed text is matched as a prefix. EscapeLikeValue quotes it so the filter
                    ' expression stays valid. The smallest matching value is then located in the
                    ' grid.
                    FindRow = tmpTable_Exp.Select(ColName & " LIKE '" & EscapeLikeValue(lblSearch.Text) & "*' ", ColName & " Asc")
                    If FindRow.Length > 0 Then
                        MainGrid_Expiry.Search(0, FindRow(0).Item(ColName), False, True, False, False, 0, MainGrid_Expiry.Sheets(0).ActiveColumnIndex, MainGrid_Expiry.Sheets(0).Rows.Count, MainGrid_Expiry.Sheets(0).ActiveColumnIndex,
                                               RowIdx, ColIdx)
                        MainGrid_Expiry.Sheets(0).ActiveRowIndex = RowIdx
                    Else
                        ' No row starts with the new text, so the character is dropped and
                        ' lblSearch only ever holds a prefix that matched.
                        lblSearch.Text = Microsoft.VisualBasic.Left(lblSearch.Text, lblSearch.Text.Length - 1)
                    End If
                Else
                    MainGrid_Expiry.Search(0, lblSearch.Text, False, False, False, True, 0, MainGrid_Expiry.Sheets(0).ActiveColumnIndex, MainGrid_Expiry.Sheets(0).Rows.Count, MainGrid_Expiry.Sheets(0).ActiveColumnIndex, RowIdx,
                                           ColIdx)
                    If RowIdx <> -1 Then
                        MainGrid_Expiry.Sheets(0).ActiveRowIndex = RowIdx
                    Else
                        ' The same rollback for columns that are not strings, so a failed key
                        ' leaves the search text unchanged.
                        lblSearch.Text = Microsoft.VisualBasic.Left(lblSearch.Text, lblSearch.Text.Length - 1)
                    End If
                End If
        End Select

    End Sub

#End Region

#Region "Grid_Menu"

    Private Sub llGrouping_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llGrouping.LinkClicked
        ' When the toggle button reads "&Expiry", MainGrid is the grid on show and gets the
        ' grouping. Otherwise MainGrid_Expiry does.
        If btnDaily.Text = "&Expiry" Then
            SetGrouping(llGrouping, MainGrid, lblGroupingPolicy, cbGroupingPolicy)
            ' The grid is configured again after SetGrouping so its layout follows the new
            ' grouping state.
            ConfMainGrid()
        Else
            SetGrouping(llGrouping, MainGrid_Expiry, lblGroupingPolicy, cbGroupingPolicy)
            ConfMainGrid_Expiry()
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen policy to whichever grid the btnDaily caption marks as active, using the
    ''' same test as the grouping link.
    ''' </summary>
    Private Sub cbGroupingPolicy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGroupingPolicy.SelectedIndexChanged
        If btnDaily.Text = "&Expiry" Then
            ApplyGroupingPolicy(MainGrid, cbGroupingPolicy)
        Else
            ApplyGroupingPolicy(MainGrid_Expiry, cbGroupingPolicy)
        End If
    End Sub
#End Region

#Region "SetColor"
    ''' <summary>
    ''' Copies the colour scheme from clsCustColor onto the header labels, links, action buttons and
    ''' both grids.
    ''' </summary>
    Public Function SetColor() As Boolean

        'Action Header Bar
        Panel2.BackColor = clsCustColor.ActionHeaderBar_BackColor
        lblSearch.ForeColor = clsCustColor.Label_ForeColor
        lblSearch.BackColor = clsCustColor.Label_BackColor
        lblGroupingPolicy.ForeColor = clsCustColor.Label_ForeColor
        lblGroupingPolicy.BackColor = clsCustColor.Label_BackColor
        llGrouping.ForeColor = clsCustColor.Link_ForeColor
        llGrouping.BackColor = clsCustColor.Link_BackColor
        llGrouping.DisabledLinkColor = clsCustColor.Link_DisableLinkColor
        llGrouping.ActiveLinkColor = clsCustColor.Link_ActiveColor
        llGrouping.LinkColor = clsCustColor.Link_LinkColor
        llGrouping.VisitedLinkColor = clsCustColor.Link_VisitedLinkColor
        LinkLabel1.ForeColor = clsCustColor.Link_ForeColor
        LinkLabel1.BackColor = clsCustColor.Link_BackColor
        LinkLabel1.DisabledLinkColor = clsCustColor.Link_DisableLinkColor
        LinkLabel1.ActiveLinkColor = clsCustColor.Link_ActiveColor
        LinkLabel1.LinkColor = clsCustColor.Link_LinkColor
        LinkLabel1.VisitedLinkColor = clsCustColor.Link_VisitedLinkColor
        Label5.ForeColor = clsCustColor.Label_ForeColor
        Label5.BackColor = clsCustColor.Label_BackColor
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor


        FlowLayoutPanel1.ForeColor = clsCustColor.Label_ForeColor
        FlowLayoutPanel1.BackColor = clsCustColor.Label_BackColor

        'Action Bar

        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        BtnPrint.ForeColor = clsCustColor.ActionButton_ForeColor
        BtnPrint.BackColor = clsCustColor.ActionButton_BackColor
        btnDaily.ForeColor = clsCustColor.ActionButton_ForeColor
        btnDaily.BackColor = clsCustColor.ActionButton_BackColor
        btnCancel.ForeColor = clsCustColor.ActionButton_ForeColor
        btnCancel.BackColor = clsCustColor.ActionButton_BackColor

        'Main Grid
        clsCustColor.SetGridSkin(MainGrid)
        ' Both grids get the skin, so the one hidden at the moment matches when it is shown.
        clsCustColor.SetGridSkin(MainGrid_Expiry)


        ' Always returns True. No step here reports a failure.
        Return True
    End Function
#End Region

End Class
