' Handles the square-off side of the client-wise position form: it appends pending-order records
' to delimited files, picks a depth price for a series, queries positions for the selected grid
' row, and routes grouping and colour settings to whichever grid is shown. The query sends a
' request through NIML_MsgBridge and then loops on DoEvents while reply chunks arrive in Tag. The
' loop ends only once ExitFlag is True. SocketRcvArr is then taken as the reply. The enums at the
' end hold byte positions and lengths for packet layouts, plus column indexes for the two grids.
Imports FarPoint.Win.Spread.CellType
Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one pipe-delimited line from request bytes (SenderArr, counted from cSendArrOffset)
    ''' and reply bytes (ReplyArr, at fixed positions). It appends the line under PathStr and then
    ''' has Start reread the pending-order file. ClientType "I" writes DL_PEND_INST_ORD.dat; any
    ''' other value writes DL_PEND_ORD.dat with a different field order.
    ''' </summary>
    Public Function SaveToFile(ByVal SenderArr() As Byte, ByRef ReplyArr() As Byte, ByVal ClientType As String, ByVal OrdType As String)

        Dim RptStr As String
        Dim BuySell As String
        Dim tmpStr As String
        Dim AssetId As Integer


        ' Both branches emit 13 fields with no trailing pipe after the last field, so each file's
        ' reader must expect that branch's own order.
        If ClientType = "I" Then

            Dim ParserStr As String
            Dim ParserCount As Integer
            AssetId = 0

            RptStr = Utility.GetNumber(SenderArr, cSendArrOffset + 0, 4).ToString & "|" ' AssetId
            RptStr = RptStr & Utility.GetNumber(SenderArr, cSendArrOffset + 4, 4).ToString & "|" 'Series Id
            RptStr = RptStr & Utility.GetNumberBoth(SenderArr, cSendArrOffset + 8, 4).ToString & "|" 'Symbol
            ' The fourth field of an instrument record is always the literal 0.
            RptStr = RptStr & "0" & "|"
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 48, 3)) & "|" ' ProductCd
            RptStr = RptStr & Utility.GetNumber(SenderArr, cSendArrOffset + 18, 2).ToString & "|" 'AssetCd
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 54, 1)) & "|" 'CustomerChoice
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 96, 1)) & "|" 'RefNo
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 72, 16)) & "|" 'ClientCd
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 36, 12)) & "|" 'Maturity
            RptStr = RptStr & Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 88, 8), False), 12, 8) & "|"
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 53, 1)) & "|" 'StrikePrice
            RptStr = RptStr & Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 88, 8), False), 1, 10)

            RptStr = RptStr & vbNewLine
            ' WriteAllText with append True creates the file when it is absent, and the vbNewLine
            ' above keeps one order per line.
            My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_INST_ORD.dat", RptStr, True)
        Else
            RptStr = ""
            Dim ParserStr As String
            Dim ParserCount As Integer

            RptStr = Utility.GetNumber(SenderArr, cSendArrOffset + 0, 4).ToString & "|"
            RptStr = RptStr & Utility.GetNumber(SenderArr, cSendArrOffset + 4, 4).ToString & "|"
            RptStr = RptStr & Utility.GetNumber(SenderArr, cSendArrOffset + 4, 4).ToString & "|"
            RptStr = RptStr & Utility.GetNumberBoth(SenderArr, cSendArrOffset + 8, 4).ToString & "|"
            RptStr = RptStr & Utility.GetNumber(SenderArr, cSendArrOffset + 18, 2).ToString & "|" 'AssetCd
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 54, 1)) & "|" 'CustomerChoice
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 53, 1)) & "|" 'StrikePrice
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 72, 16)) & "|" 'ClientCd
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 48, 3)) & "|"
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 36, 12)) & "|" 'Maturity
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(SenderArr, cSendArrOffset + 52, 1)) & "|" 'CallPut
            RptStr = RptStr & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 96, 1)) & "|" 'RefNo
            RptStr = RptStr & Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, 88, 8), False), 12, 8)
            RptStr = RptStr & vbNewLine
            My.Computer.FileSystem.WriteAllText(PathStr & "\DL_PEND_ORD.dat", RptStr, True)
        End If

        ' Runs after either branch, once the new line is already on disk.
        Start.ReReadPendOrdFile()
    End Function


    ''' <summary>
    ''' The sign of Qty picks the side: a positive Qty walks the five buy levels, while zero or a
    ''' negative Qty walks the sell levels against Math.Abs(Qty). Quantities are summed level by
    ''' level, and the walk stops once the sum covers the need. The result is the last nonzero price
    ''' passed. Example: Qty 150 with buy levels 100 at 50.25 and 80 at 50.20 gives sums of 100,
    ''' then 180; 180 is at least 150, so the result is 50.20. If the depth runs out first, the
    ''' deepest nonzero price is returned.
    ''' </summary>
    Public Function GetBestPrice(ByVal Qty As Integer, ByVal SeriesId As Integer) As Decimal
        Dim j As Integer
        Dim Idx As Integer
        Dim CumQty As Integer
        ' New Decimal is zero, so the result stays 0 when every level checked has a zero price.
        GetBestPrice = New Decimal
        CumQty = 0
        Idx = Utility.GetMWArrIdx(SeriesId)
        If Qty > 0 Then
            For j = 0 To 4
                CumQty = CumQty + MWArr(Idx).BBOArr(j).BuyQty
                ' A level with a zero price adds its quantity but does not replace the price
                ' already held.
                If MWArr(Idx).BBOArr(j).BuyPrice <> 0 Then GetBestPrice = MWArr(Idx).BBOArr(j).BuyPrice
                If CumQty >= Qty Then Exit For
            Next
        Else
            For j = 0 To 4
                CumQty = CumQty + MWArr(Idx).BBOArr(j).SellQty
                If MWArr(Idx).BBOArr(j).SellPrice <> 0 Then GetBestPrice = MWArr(Idx).BBOArr(j).SellPrice
                ' With Qty 0 this holds right after the first level, so the first sell price is
                ' returned, or 0 if that price is zero.
                If CumQty >= Math.Abs(Qty) Then Exit For
            Next
        End If
    End Function

    Private Sub btnSquareOff_Click(sender As Object, e As EventArgs) Handles btnSquareOff.Click
        ' Passes the menu item as sender, so the button and the menu entry share one square-off
        ' path.
        SquareOffOrderToolStripMenuItem_Click(SquareOffOrderToolStripMenuItem, New EventArgs)
    End Sub

    ''' <summary>
    ''' Queries positions for the client code and group in the active row, waits for the reply
    ''' chunks, and fills the main grid when the reply status is success.
    ''' </summary>
    Private Sub btnQrySel_Click(sender As Object, e As EventArgs) Handles btnQrySel.Click
        CurrReq = PacketReplyId

        Dim SendArr As Byte()
        Dim TokenArr As Byte()
        Dim ByteCnt As Integer
        Dim MainArr As Byte()
        Dim ArrFlag As Boolean
        Dim ClCode As String
        Dim ClCodeType As String
        Dim x As String = Nothing

        Dim idx As Integer = MainGrid.Sheets(0).ActiveRowIndex
        If MainGrid.Sheets(0).RowCount > 0 Then
            ClCode = MainGrid.Sheets(0).Cells(idx, cMainGrid.ClientCode).Text
            ClCodeType = MainGrid.Sheets(0).Cells(idx, cMainGrid.GroupId).Text
        Else
            ' An empty grid exits before any button is disabled, so there is nothing to re-enable.
            Exit Sub
        End If

        If ClCodeType.Trim.Length = 0 Then Exit Sub

        ' The wait loop below pumps DoEvents, so these buttons are disabled to keep a second query
        ' or a close from starting mid-wait. They are re-enabled at the end on both the sent and
        ' the error paths.
        btnQuery.Enabled = False
        btnQrySel.Enabled = False
        btnClose.Enabled = False

        SendArr = Utility.GetSendArr(PacketRequestId)

        ' For the "ALL" group, the four group bytes are each set to 255 instead of a group number.
        If ClCodeType = "ALL" Then
            TokenArr = Utility.GetInt2ByteArr(0)
            TokenArr(0) = 255
            TokenArr(1) = 255
            TokenArr(2) = 255
            TokenArr(3) = 255
            Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 0, 4)
        Else
            ' IndexOf is 0-based and Mid is 1-based, so +2 starts just past the "p". For "Group
            ' 5", "p" is at index 4, Mid from 6 gives " 5", and Val returns 5. With no "p",
            ' IndexOf gives -1, and the whole text goes to Val.
            TokenArr = Utility.GetInt2ByteArr(CInt(Val(Mid(ClCodeType, ClCodeType.IndexOf("p") + 2))))
            Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 0, 4)
        End If

        If Trim(x).Length > 0 Then SendArr(cSendArrOffset + 4) = Asc(Trim(x))

        TokenArr = System.Text.Encoding.UTF8.GetBytes(MemberCd)
        ' MemberCd.Length is used as the byte count at offset 5, and the client code field starts
        ' at 12, which leaves room for 7 bytes.
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 5, MemberCd.Length)


        ' The client code is right-padded with Chr(0) to exactly 12 characters, so "AB123" becomes
        ' 5 characters plus 7 NULs before the 12-byte copy.
        TokenArr = System.Text.Encoding.UTF8.GetBytes(Trim(ClCode) & Space(12 - Trim(ClCode).Length).Replace(" ", Chr(0)))
        Array.Copy(TokenArr, 0, SendArr, cSendArrOffset + 12, 12)

        ' A Button in Tag means no chunk is waiting; the loop treats any array placed in Tag as a
        ' newly arrived chunk.
        Tag = New Button

        ' Emptied before sending, so an empty SocketRcvArr after the loop means no reply data came
        ' back.
        SocketRcvArr = New Byte() {}

        ByteCnt = NIML_MsgBridge.DispatchMsg(SendArr, PacketRequestId, PacketReplyId, Me, False, True)
        ' The send counts as done only when DispatchMsg reports the full request length.
        If ByteCnt = SendArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Clientwise Position Query Sent, Waiting for Reply !")
            Timer1.Start()
            ExitFlag = False

            ArrFlag = False

            ' Each chunk is taken from Tag, and Tag is reset at once so the same chunk is not
            ' appended twice. Timer1 is stopped while a chunk is handled and restarted afterwards.
            While (ExitFlag = False)
                If Tag.GetType.IsArray Then
                    Timer1.Stop()
                    TokenArr = Tag
                    Tag = New Button

                    If ArrFlag = False Then
                        ReDim Preserve MainArr(TokenArr.GetLength(0) - 1)
                        Array.Copy(TokenArr, 0, MainArr, 0, TokenArr.GetLength(0))
                    Else
                        ' Later chunks grow MainArr and land at its tail. For example, 40 bytes
                        ' then 32 bytes give a length of 72, which matches FldReply.TotSize and
                        ' ends the loop.
                        ReDim Preserve MainArr(MainArr.GetLength(0) + TokenArr.GetLength(0) - 1)
                        Array.Copy(TokenArr, 0, MainArr, MainArr.GetLength(0) - TokenArr.GetLength(0), TokenArr.GetLength(0))
                    End If

                    ArrFlag = True
                    If MainArr.GetLength(0) = FldReply.TotSize Then ExitFlag = True
                    Timer1.Start()
                End If
                System.Windows.Forms.Application.DoEvents()
            End While

            Timer1.Stop()

            ' The assembled MainArr is replaced by SocketRcvArr, and that array alone decides what
            ' is parsed.
            MainArr = SocketRcvArr
            ArrFlag = IIf(MainArr.Length = 0, False, True)

            ' The reply id is unregistered whether or not any data arrived.
            NIML_MsgBridge.RemoveMsgNode(PacketReplyId)

            If ArrFlag = True Then
                ' The grid is filled and reconfigured only when the reply's status parses as
                ' success.
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, MainArr) = eFBStatus.eFBStatus_Success Then
                    FillGridData(MainArr)
                    ConfMainGrid()
                End If
            Else
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, "Get Clientwise Position Query Processed!")
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        btnQuery.Enabled = True
        btnQrySel.Enabled = True
        btnClose.Enabled = True
    End Sub

    Private Sub SquareOffMaxQuantityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SquareOffMaxQuantityToolStripMenuItem.Click
        Dim thisView As FarPoint.Win.Spread.SheetView = MainGrid.Sheets(0)
        Dim ActRow As Integer = thisView.ActiveRowIndex

        ' ActiveRowIndex is -1 when there is no active row.
        If ActRow = -1 Then Exit Sub    'No row available in Grid to process

        SquareOffOrder(ActRow, False)

        thisView = Nothing
    End Sub

    Private Sub llGrouping_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llGrouping.LinkClicked
        ' MainGrid is checked first, so if both grids are visible, only MainGrid is regrouped and
        ' reconfigured.
        If MainGrid.Visible = True Then
            Utility.SetGrouping(llGrouping, MainGrid, lblGroupingPolicy, cbGroupingPolicy)
            ConfMainGrid()
        ElseIf SpreadGrid.Visible = True Then
            Utility.SetGrouping(llGrouping, SpreadGrid, lblGroupingPolicy, cbGroupingPolicy)
            ConfSpreadGrid()
        End If
    End Sub

    ''' <summary>
    ''' Applies the selected policy to the visible grid, with MainGrid taking precedence as above.
    ''' No grid is reconfigured afterwards.
    ''' </summary>
    Private Sub cbGroupingPolicy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGroupingPolicy.SelectedIndexChanged
        If MainGrid.Visible = True Then
            Utility.ApplyGroupingPolicy(MainGrid, cbGroupingPolicy)
        ElseIf SpreadGrid.Visible = True Then
            Utility.ApplyGroupingPolicy(SpreadGrid, cbGroupingPolicy)
        End If
    End Sub

    ''' <summary>
    ''' Copies the clsCustColor palette onto the panels, labels, links, buttons and both grids, and
    ''' always returns True.
    ''' </summary>
    Public Function SetColor() As Boolean

        Panel2.BackColor = clsCustColor.ActionHeaderBar_BackColor
        FlowLayoutPanel1.ForeColor = clsCustColor.Label_ForeColor
        FlowLayoutPanel1.BackColor = clsCustColor.Label_BackColor

        Label5.ForeColor = clsCustColor.Label_ForeColor
        Label5.BackColor = clsCustColor.Label_BackColor

        lblSearch.ForeColor = clsCustColor.Label_ForeColor
        lblSearch.BackColor = clsCustColor.Label_BackColor

        lblGroupingPolicy.ForeColor = clsCustColor.Label_ForeColor
        lblGroupingPolicy.BackColor = clsCustColor.Label_BackColor

        cbGroupingPolicy.ForeColor = clsCustColor.cmbBox_foreColor
        cbGroupingPolicy.BackColor = clsCustColor.cmbBox_BackColor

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

        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        BtnPrint.ForeColor = clsCustColor.ActionButton_ForeColor
        BtnPrint.BackColor = clsCustColor.ActionButton_BackColor
        btnSquareOff.ForeColor = clsCustColor.ActionButton_ForeColor
        btnSquareOff.BackColor = clsCustColor.ActionButton_BackColor
        btnQrySel.ForeColor = clsCustColor.ActionButton_ForeColor
        btnQrySel.BackColor = clsCustColor.ActionButton_BackColor
        btnQuery.ForeColor = clsCustColor.ActionButton_ForeColor
        btnQuery.BackColor = clsCustColor.ActionButton_BackColor
        btnClose.ForeColor = clsCustColor.ActionButton_ForeColor
        btnClose.BackColor = clsCustColor.ActionButton_BackColor

        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor

        clsCustColor.SetGridSkin(MainGrid)
        clsCustColor.SetGridSkin(SpreadGrid)
        Return True
    End Function

    ''' <summary>
    ''' ClientCode occupies bytes 0 to 11, a 12-byte code that matches the field padded in
    ''' btnQrySel_Click.
    ''' </summary>
    Public Enum ClientListDet As Integer
        ClientCode = 0
        TotSize = 12
    End Enum

    Public Enum ClientListReply As Integer
        MsgId = 1587
        MsgType = 0
        MsgTag = 4
        RepCode = 8
        RepText = 12
        MemberCode = 52
        TraderCode = 59
        NoofRec = 70
        TotSize = 72
        PacketRepCount = 36
    End Enum

    ''' <summary>
    ''' MemCode at 16 runs until Filler at 23, which gives it 7 bytes. TotSize 24 ends the request
    ''' one byte after Filler.
    ''' </summary>
    Public Enum ClientListReqest As Integer
        MsgId = 1487
        MsgType = 4
        MsgTag = 8
        GroupId = 12
        MemCode = 16
        Filler = 23
        TotSize = 24
    End Enum

    ''' <summary>
    ''' TotSize 72 is the assembled length at which the receive loop in btnQrySel_Click stops.
    ''' </summary>
    Public Enum FldReply As Integer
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
    ''' Each detail is 28 bytes: four 4-byte fields at 0, 4, 8 and 12, then ClientCode from 16 to
    ''' 27.
    ''' </summary>
    Public Enum FldReplyDet As Integer
        SeriesId = 0
        SellQty = 4
        BuyQty = 8
        GroupId = 12
        ClientCode = 16
        TotSize = 28
    End Enum

    ''' <summary>
    ''' Column indexes run from 0 to 15, and TotCols 16 is the column count. The query reads GroupId
    ''' (0) and ClientCode (1) from the active row.
    ''' </summary>
    Public Enum cMainGrid As Integer
        GroupId = 0
        ClientCode = 1
        Symbol = 2
        ProductCode = 3
        AssetCode = 4
        Maturity = 5
        CallPut = 6
        StrikePrice = 7
        TotBuyQuantity = 8
        BuyQuantity = 9
        TotSellQuantity = 10
        SellQuantity = 11
        NetQuantity = 12
        BlockedQty = 13
        SeriesId = 14
        RemQty = 15
        TotCols = 16
    End Enum

    ''' <summary>
    ''' Uses the same 16-column scheme as cMainGrid, with the three series id columns last.
    ''' </summary>
    Public Enum cSpreadGrid As Integer
        GroupId = 0
        ClientCode = 1
        BadlaType = 2
        NrMthSeriesCode = 3
        FrMthSeriesCode = 4
        SpreadQty = 5
        SpreadPrice = 6
        AvaQty = 7
        AvaPrice = 8
        Profit = 9
        MaxQty = 10
        MaxPrice = 11
        MaxProfit = 12
        NrMthSeriesId = 13
        FrMthSeriesId = 14
        SpreadSeriesId = 15
        TotCols = 16
    End Enum

    ''' <summary>
    ''' The 2-byte detail count at 230 ends at 232, where eClientOpenPosReplyDet.ContractId begins.
    ''' </summary>
    Public Enum eClientOpenPosReply As Integer
        ClientOpenPosDetCount = 230
        ClientOpenPosDetCount_Len = 2
        TotalLen = 2
    End Enum

    ''' <summary>
    ''' Each position plus its _Len gives the next position: 232+4=236 and so on to 248+4=252, then
    ''' 252+25=277, 277+1=278 and 278+4=282. So 282-232 equals TotalLen, 50.
    ''' </summary>
    Public Enum eClientOpenPosReplyDet As Integer
        ContractId = 232
        TotSellQty = 236
        SellQty = 240
        TotBuyQty = 244
        BuyQty = 248
        ClientCd = 252
        ClientType = 277
        BlockedQty = 278
        ContractId_Len = 4
        TotSellQty_Len = 4
        SellQty_Len = 4
        TotBuyQty_Len = 4
        BuyQty_Len = 4
        ClientCd_Len = 25
        ClientType_Len = 1
        BlockedQty_Len = 4
        TotalLen = 50
    End Enum

    ''' <summary>
    ''' ClientCd spans 4 bytes, from 70 to 73, which puts ClientType at 74.
    ''' </summary>
    Public Enum eClientOpenPosReq As Integer
        ClientCd = 70
        ClientType = 74
        ClientCd_Len = 4
        ClientType_Len = 1
    End Enum

End Class
