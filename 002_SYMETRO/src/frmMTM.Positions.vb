' Builds the expiry position grid by merging carried positions downloaded from the server with the
' day's traded quantities, then computing averages, net position and mark-to-market per group,
' client type, client and series. FillMainGrid_Expiry drives the flow: it clears tmpTable_Exp,
' calls DownloadClntPos twice (its replies are parsed by FillGridData), then merges in MainGrid
' rows or tmpTable_DGT rows loaded after DownloadGroupTrade. Both downloads dispatch through
' Init.NIML_MsgBridge and wait in a DoEvents loop that watches Me.Tag for reply arrays until
' Timer1_Tick sets ExitFlag. Init.SocketRcvArr is emptied before each request and read as the
' whole reply afterwards.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Drawing.Font
Imports System.Threading
Imports System.Text
Imports NTAL_NIMLWrap
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices


Partial Public Class frmMTM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True on every path; the outcome is the bound and configured MainGrid_Expiry sheet.
    ''' </summary>
    Function FillMainGrid_Expiry() As Boolean
        Dim idx, idx1 As Integer
        Dim tDataRow, RowCollection As DataRow
        Dim fnd As Boolean = False
        Dim tmpTradeCode As String
        Dim tmpMemberCode As String

        ' The test or live id pair is chosen by Init.ServerType. When trade id equals member id,
        ' positions are asked for all groups and traded quantities come from MainGrid; otherwise
        ' they come from the group trade download.
        tmpTradeCode = IIf(Init.ServerType = Init.eCurrEvnt.TEST_SERVER, Init.TDef_Trade_Id, Init.Def_Trade_Id)
        tmpMemberCode = IIf(Init.ServerType = Init.eCurrEvnt.TEST_SERVER, Init.TDef_Trad_Mem_Id, Init.Def_Trad_Mem_Id)

        ' Cleared first because both position downloads append rows to this table and the merge
        ' below adds to those rows.
        tmpTable_Exp.Rows.Clear()

        ' Download Pending Requests from the Server
        DownloadClntPos("OWN", "O")
        ' Each call tags its rows with the client type passed ("O" or "N"), which is part of the
        ' merge key below.
        DownloadClntPos("ALL", "N")

        If tmpTradeCode = tmpMemberCode Then
            With MainGrid.Sheets(0)
                ' A MainGrid row matches an existing row on group (col 17), client type (col 16),
                ' client code (col 1) and series id (col 18). A match adds buy/sell quantity and
                ' value (cols 4, 5, 7, 8), so repeated keys collapse into one row.
                For idx = 0 To .RowCount - 1
                    fnd = False
                    For Each RowCollection In tmpTable_Exp.Rows
                        If (.Cells(idx, 17).Text = RowCollection("GroupId") And .Cells(idx, 16).Text = RowCollection("ClientType") And .Cells(idx, 1).Text = RowCollection("ClientCode") And .Cells(idx, 18).Text = RowCollection("SeriesId")) Then
                            fnd = True
                            RowCollection("BuyQty") += .Cells(idx, 4).Value
                            RowCollection("BuyValue") += .Cells(idx, 5).Value
                            RowCollection("SellQty") += .Cells(idx, 7).Value
                            RowCollection("SellValue") += .Cells(idx, 8).Value
                            Exit For
                        End If
                    Next RowCollection
                    ' An unmatched grid row becomes a new row with zero carried quantities and
                    ' zero PCP.
                    If fnd = False Then
                        tDataRow = tmpTable_Exp.NewRow()
                        tDataRow("TraderCode") = .Cells(idx, 0).Text
                        tDataRow("GroupId") = .Cells(idx, 17).Text
                        tDataRow("ClientCode") = .Cells(idx, 1).Text
                        tDataRow("ClientType") = .Cells(idx, 16).Text
                        tDataRow("Product") = .Cells(idx, 2).Text
                        tDataRow("Series") = .Cells(idx, 3).Text
                        tDataRow("SeriesId") = .Cells(idx, 18).Text
                        tDataRow("BuyQty") = .Cells(idx, 4).Value
                        tDataRow("BuyValue") = .Cells(idx, 5).Value
                        tDataRow("SellQty") = .Cells(idx, 7).Value
                        tDataRow("SellValue") = .Cells(idx, 8).Value
                        tDataRow("PBuyQty") = 0
                        tDataRow("PSellQty") = 0
                        tDataRow("PCP") = 0
                        tmpTable_Exp.Rows.Add(tDataRow)
                    End If
                Next idx
            End With
        Else
            ' Non-member logins merge tmpTable_DGT rows instead of MainGrid, using the same
            ' four-field key and the same accumulation.
            DownloadGroupTrade()

            With tmpTable_DGT
                For idx = 0 To .Rows.Count - 1
                    fnd = False
                    For Each RowCollection In tmpTable_Exp.Rows
                        If (.Rows(idx).Item("GroupId") = RowCollection("GroupId") And .Rows(idx).Item("ClientType") = RowCollection("ClientType") And .Rows(idx).Item("ClientCode") = RowCollection("ClientCode") And .Rows(idx).Item("SeriesId") = RowCollection("SeriesId")) Then
                            fnd = True
                            RowCollection("BuyQty") += .Rows(idx).Item("BuyQty")
                            RowCollection("BuyValue") += .Rows(idx).Item("BuyValue")
                            RowCollection("SellQty") += .Rows(idx).Item("SellQty")
                            RowCollection("SellValue") += .Rows(idx).Item("SellValue")
                            Exit For
                        End If
                    Next RowCollection
                    If fnd = False Then
                        tDataRow = tmpTable_Exp.NewRow()
                        tDataRow("TraderCode") = .Rows(idx).Item("TraderCode")
                        tDataRow("GroupId") = .Rows(idx).Item("GroupId")
                        tDataRow("ClientCode") = .Rows(idx).Item("ClientCode")
                        tDataRow("ClientType") = .Rows(idx).Item("ClientType")
                        tDataRow("Product") = .Rows(idx).Item("Product")
                        tDataRow("Series") = .Rows(idx).Item("Series")
                        tDataRow("SeriesId") = .Rows(idx).Item("SeriesId")
                        tDataRow("BuyQty") = .Rows(idx).Item("BuyQty")
                        tDataRow("BuyValue") = .Rows(idx).Item("BuyValue")
                        tDataRow("SellQty") = .Rows(idx).Item("SellQty")
                        tDataRow("SellValue") = .Rows(idx).Item("SellValue")
                        tDataRow("PBuyQty") = 0
                        tDataRow("PSellQty") = 0
                        tDataRow("PCP") = 0
                        tmpTable_Exp.Rows.Add(tDataRow)
                    End If
                Next idx
            End With
        End If

        ' Derived fields are filled only for rows whose NetQty is still unset and whose series is
        ' found in Init.MWArr; other rows keep empty price and P&L columns. MWArr prices are
        ' divided by 100 here and in FillGridData.
        For Each RowCollection In tmpTable_Exp.Rows
            If DBNull.Value.Equals(RowCollection("NetQty")) Then
                idx1 = Utility.GetMWArrIdx(Val(RowCollection("SeriesId")))
                If idx1 <> -1 Then
                    RowCollection("MktPrice") = Init.MWArr(idx1).LastTradePrice / 100
                    'Buy Side
                    idx = RowCollection("BuyQty")
                    ' The traded quantity saved in idx is replaced by the carried quantity, and
                    ' the value shifts by the difference priced at PCP times the multiplier.
                    ' Example: BuyQty 10, BuyValue 1000, PBuyQty 30, PCP 50, Multiplier 2 gives
                    ' BuyValue 1000 + 20*50*2 = 3000, BuyQty 30, AvgBuyPrice 3000/(30*2) = 50.
                    RowCollection("BuyQty") = RowCollection("PBuyQty")
                    RowCollection("BuyValue") += (RowCollection("PBuyQty") - idx) * RowCollection("PCP") * Init.MWArr(idx1).Multiplier

                    ' A zero quantity or zero multiplier gives an average of 0 instead of dividing
                    ' by zero.
                    If RowCollection("BuyQty") <> 0 And Init.MWArr(idx1).Multiplier <> 0 Then
                        RowCollection("AvgBuyPrice") = RowCollection("BuyValue") / (RowCollection("BuyQty") * Init.MWArr(idx1).Multiplier)
                    Else
                        RowCollection("AvgBuyPrice") = 0
                    End If

                    'Sell Side
                    idx = RowCollection("SellQty")
                    ' Same adjustment as the buy side, using PSellQty and SellValue.
                    RowCollection("SellQty") = RowCollection("PSellQty")
                    RowCollection("SellValue") += (RowCollection("PSellQty") - idx) * RowCollection("PCP") * Init.MWArr(idx1).Multiplier

                    If RowCollection("SellQty") <> 0 And Init.MWArr(idx1).Multiplier <> 0 Then
                        RowCollection("AvgSellPrice") = RowCollection("SellValue") / (RowCollection("SellQty") * Init.MWArr(idx1).Multiplier)
                    Else
                        RowCollection("AvgSellPrice") = 0
                    End If


                    ' Netqty Calculation
                    RowCollection("NetQty") = RowCollection("BuyQty") - RowCollection("SellQty")

                    ' Wap Calculation
                    RowCollection("NetValue") = RowCollection("SellValue") - RowCollection("BuyValue")

                    ' Example: BuyQty 30/BuyValue 3000 and SellQty 10/SellValue 1200 with
                    ' Multiplier 2 give NetQty 20, NetValue -1800, NetPrice |-1800/40| = 45.
                    If RowCollection("NetQty") <> 0 And Init.MWArr(idx1).Multiplier <> 0 Then
                        RowCollection("NetPrice") = Math.Abs(RowCollection("NetValue") / (RowCollection("NetQty") * Init.MWArr(idx1).Multiplier))
                    Else
                        RowCollection("NetPrice") = 0
                    End If

                    ' Values the open quantity at market. With MktPrice 55 in the example above,
                    ' MTMVPOS is 55*20*2 = 2200 and MTMGL is -1800 + 2200 = 400. A short position
                    ' has negative NetQty and so a negative MTMVPOS.
                    RowCollection("MTMVPOS") = (RowCollection("MktPrice") * RowCollection("NetQty")) * Init.MWArr(idx1).Multiplier

                    RowCollection("MTMGL") = RowCollection("NetValue") + RowCollection("MTMVPOS")
                End If
            End If
        Next

        ' Binding a sorted view keeps rows grouped by the merge key plus product;
        ' SetColumnAllowAutoSort with -1 lets the user re-sort any column.
        tmpDataView_Exp = New DataView(tmpTable_Exp)
        tmpDataView_Exp.Sort = "GroupId,ClientType,ClientCode,Product,SeriesId"
        MainGrid_Expiry.Sheets(0).DataSource = tmpDataView_Exp
        MainGrid_Expiry.Sheets(0).SetColumnAllowAutoSort(-1, True)

        ConfMainGrid_Expiry()

        Return True
    End Function

    ''' <summary>
    ''' Sends request 1461 for carried client positions and waits for reply 1561. A successful reply
    ''' is parsed into tmpTable_Exp. Returns True on every path, so the result is shown only through
    ''' lblReplyImage and lblReplyText.
    ''' </summary>
    Public Function DownloadClntPos(ByVal tClientCode As String, ByVal tClientType As String) As Boolean
        Dim SendByteArr(-1), RecByteArr(-1), RecByteArr_Act(-1), RecByteArr_Stage_3(-1) As Byte
        Dim ByteArr_FourByte(-1), ByteArr_TwelveByte(-1) As Byte
        Dim ret_code As Integer
        Dim CliCode As String
        Dim CliGr As String
        Dim CliType As String
        Dim tmpTradeCode As String
        Dim tmpMemberCode As String

        tmpTradeCode = IIf(Init.ServerType = Init.eCurrEvnt.TEST_SERVER, Init.TDef_Trade_Id, Init.Def_Trade_Id)
        tmpMemberCode = IIf(Init.ServerType = Init.eCurrEvnt.TEST_SERVER, Init.TDef_Trad_Mem_Id, Init.Def_Trad_Mem_Id)

        ' The value from PacketReplyId is overwritten with 1561 before dispatch.
        CurrReq = Me.PacketReplyId

        CliCode = tClientCode

        If tmpTradeCode = tmpMemberCode Then
            CliGr = "ALL"
        Else
            CliGr = ""
        End If

        CliType = tClientType

        Me.CurrReq = 1561
        SendByteArr = Utility.GetSendArr(1461)

        ' Layout after cSendArrOffset: bytes 0-3 group (all 0xFF when the member asks for every
        ' group, else Init.GroupId), byte 4 client type, bytes 5 onward MemberCd, bytes 12-23
        ' client code.
        If CliGr = "ALL" Then
            ByteArr_FourByte = Utility.GetInt2ByteArr(0)
            ByteArr_FourByte(0) = &HFF
            ByteArr_FourByte(1) = &HFF
            ByteArr_FourByte(2) = &HFF
            ByteArr_FourByte(3) = &HFF
            Array.Copy(ByteArr_FourByte, 0, SendByteArr, Init.cSendArrOffset + 0, 4)
        Else
            ByteArr_FourByte = Utility.GetInt2ByteArr(Init.GroupId)
            Array.Copy(ByteArr_FourByte, 0, SendByteArr, Init.cSendArrOffset + 0, 4)
        End If

        ' Asc takes the first character of the trimmed type, filling exactly one byte.
        SendByteArr(Init.cSendArrOffset + 4) = Asc(Trim(CliType))

        ByteArr_FourByte = System.Text.Encoding.UTF8.GetBytes(Init.MemberCd)
        ' The copy count is the character count, which equals the UTF-8 byte count only for ASCII
        ' codes.
        Array.Copy(ByteArr_FourByte, 0, SendByteArr, Init.cSendArrOffset + 5, Init.MemberCd.Length())

        ' Right-pads the client code with NUL bytes to 12; "ALL" becomes three letters and nine
        ' zero bytes. A code longer than 12 characters would give Space a negative count.
        ByteArr_TwelveByte = System.Text.Encoding.UTF8.GetBytes(Trim(CliCode) + Space(12 - (Trim(CliCode).Length)).Replace(" ", Chr(0)))
        Array.Copy(ByteArr_TwelveByte, 0, SendByteArr, Init.cSendArrOffset + 12, 12)

        ' A non-array placeholder, so the wait loop can tell when a reply byte array has been
        ' stored in Tag.
        Me.Tag = New Button

        ' Emptied so the buffer read after the loop holds only this request's reply.
        ReDim Init.SocketRcvArr(-1)

        ret_code = Init.NIML_MsgBridge.DispatchMsg(SendByteArr, 1461, 1561, Me, False, True)

        ' The return equals the request length only when the whole request was sent; anything else
        ' is reported as a transmission error.
        If ret_code = SendByteArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Clientwise Position Query Sent, Waiting for Reply !")
            Timer1.Start()
            ExitFlag = False
            Dim FirstPacket As Boolean = False
            ' Each arriving array stops Timer1, is appended to RecByteArr_Act, resets Tag and
            ' restarts the timer, so the timeout counts silence since the last packet. The loop
            ' ends when exactly 72 bytes have accumulated or Timer1_Tick sets ExitFlag.
            While Not ExitFlag
                If Me.Tag.GetType.IsArray Then
                    Timer1.Stop()

                    RecByteArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button


                    If Not FirstPacket Then
                        ReDim Preserve RecByteArr_Act(RecByteArr.GetLength(0) - 1)
                        Array.Copy(RecByteArr, 0, RecByteArr_Act, 0, RecByteArr.GetLength(0))
                    Else
                        ReDim Preserve RecByteArr_Act(RecByteArr_Act.GetLength(0) + RecByteArr.GetLength(0) - 1)
                        Array.Copy(RecByteArr, 0, RecByteArr_Act, RecByteArr_Act.GetLength(0) - RecByteArr.GetLength(0), RecByteArr.GetLength(0))
                    End If
                    FirstPacket = True

                    If RecByteArr_Act.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                    Timer1.Start()
                End If
                ' Pumps the message queue so Timer1's Tick handler can run while this loop spins.
                Application.DoEvents()
            End While
            Timer1.Stop()
            ' The reply parsed comes from Init.SocketRcvArr, not the packets gathered above;
            ' FirstPacket now just means that buffer is non-empty.
            RecByteArr_Stage_3 = Init.SocketRcvArr
            FirstPacket = IIf(RecByteArr_Stage_3.Length = 0, False, True)

            ' Reply 1561 is unregistered from the bridge before parsing, whatever the outcome.
            Init.NIML_MsgBridge.RemoveMsgNode(1561)
            If FirstPacket = True Then
                ' Only a reply whose status UpdateFBStatus reports as success is parsed; an empty
                ' buffer is shown as processed and adds no rows.
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, RecByteArr_Stage_3) = Init.eFBStatus.eFBStatus_Success Then
                    FillGridData(RecByteArr_Stage_3, tClientType)
                    Return True
                End If
            Else
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Get Clientwise Position Query Processed!")
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Records start at byte 72, 28 bytes each: series id at +0, sell quantity at +4, buy quantity
    ''' at +8, group number at +12 and a NUL-terminated 12-byte client code at +16.
    ''' </summary>
    Private Sub FillGridData(ByRef ReplyArr() As Byte, ByVal tClientType As String)
        Dim RowCnt As Integer
        Dim BlkCnt As Integer
        Dim Idx As Integer
        Dim Col As Integer

        Dim DataColumn As New DataColumn
        Dim DataRow As DataRow
        Dim fno As Integer
        Dim Quantity, aQty, pQty As Integer
        Dim TraderCode As String

        ' The record count is read by GetDLRows at reply offset 68.
        BlkCnt = GetDLRows(ReplyArr, 68)

        Idx = 72

        For RowCnt = 1 To BlkCnt
            Col = 0

            Quantity = CInt(GetNumber(ReplyArr, Idx + 0, 4))

            DataRow = tmpTable_Exp.NewRow()

            ' Reads 7 bytes starting nine before Idx only when Idx is a multiple of 72, as for the
            ' first record at 72; other records reuse the last code read.
            If Idx Mod 72 = 0 Then
                TraderCode = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, Idx - 9, 7))
            End If

            DataRow("TraderCode") = TraderCode
            ' Group number 5 becomes "Group05".
            DataRow("GroupId") = "Group" & Format(GetNumber(ReplyArr, Idx + 12, 4), "00")
            DataRow("ClientCode") = GetZTString(System.Text.Encoding.UTF8.GetString(ReplyArr, Idx + 16, 12))
            DataRow("ClientType") = tClientType
            DataRow("Product") = GetProductName(GetProductIdfromSeriesId(GetNumber(ReplyArr, Idx + 0, 4)))
            DataRow("PBuyQty") = GetNumber(ReplyArr, Idx + 8, 4)
            DataRow("PSellQty") = GetNumber(ReplyArr, Idx + 4, 4)
            DataRow("Series") = GetSeriesCode(GetNumber(ReplyArr, Idx + 0, 4))
            DataRow("SeriesId") = GetNumber(ReplyArr, Idx + 0, 4)

            ' Close and last prices come from the market-watch entry in hundredths; an unknown
            ' series leaves PCP and MktPrice unset.
            fno = GetMWArrIdx(GetNumber(ReplyArr, Idx + 0, 4))
            If fno <> -1 Then
                DataRow("PCP") = Init.MWArr(fno).ClosePrice / 100
                DataRow("MktPrice") = Init.MWArr(fno).LastTradePrice / 100
            End If

            ' Traded fields start at zero so FillMainGrid_Expiry's merge can add to them.
            DataRow("BuyQty") = 0
            DataRow("SellQty") = 0
            DataRow("BuyValue") = 0
            DataRow("SellValue") = 0

            ' Rows with neither carried buy nor sell quantity are dropped.
            If DataRow("PBuyQty") <> 0 Or DataRow("PSellQty") <> 0 Then
                tmpTable_Exp.Rows.Add(DataRow)
            End If

            Idx += 28

            ' Records come 15 per packet. After each 15th record Idx jumps to the next packet's
            ' records: RepPacketSize + 72 after record 15, 2*RepPacketSize + 72 after record 30.
            If RowCnt Mod 15 = 0 Then
                Idx = ((RowCnt / 15) * Init.RepPacketSize) + 72
            End If
        Next RowCnt

    End Sub


    ''' <summary>
    ''' Ends whichever wait loop is running; that loop stops the timer afterwards.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ExitFlag = True
    End Sub


#Region "Group Trade API"

    ''' <summary>
    ''' Clears tmpTable_DGT, sends the GetSendArr(1469) array with no payload filled in and waits
    ''' for reply 1569. A successful reply goes to DGT_FillGridData. Returns True on every path.
    ''' </summary>
    Public Function DownloadGroupTrade() As Boolean
        Dim SendByteArr(-1), RecByteArr(-1), RecByteArr_Act(-1), RecByteArr_Stage_3(-1) As Byte
        Dim ret_code As Integer

        tmpTable_DGT.Clear()

        CurrReq = 1569
        SendByteArr = Utility.GetSendArr(1469)

        Me.Tag = New Button

        ReDim Init.SocketRcvArr(-1)

        ret_code = Init.NIML_MsgBridge.DispatchMsg(SendByteArr, 1469, 1569, Me, False, True)

        If ret_code = SendByteArr.Length Then
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Group Trades Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim FirstPacket As Boolean = False
            ' The loop does not check the reply length; it ends when Timer1 ticks and sets ExitFlag.
            Timer1.Start()
            ' Timer1 is neither stopped nor restarted when a packet arrives, so the wait lasts one
            ' timer interval from dispatch however many packets come in.
            While Not ExitFlag
                If Me.Tag.GetType.IsArray Then
                    RecByteArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If Not FirstPacket Then
                        ReDim Preserve RecByteArr_Act(RecByteArr.GetLength(0) - 1)
                        Array.Copy(RecByteArr, 0, RecByteArr_Act, 0, RecByteArr.GetLength(0))
                    Else
                        ReDim Preserve RecByteArr_Act(RecByteArr_Act.GetLength(0) + RecByteArr.GetLength(0) - 1)
                        Array.Copy(RecByteArr, 0, RecByteArr_Act, RecByteArr_Act.GetLength(0) - RecByteArr.GetLength(0), RecByteArr.GetLength(0))
                    End If
                    FirstPacket = True

                End If
                Application.DoEvents()
            End While
            Timer1.Stop()

            ' As in DownloadClntPos, the reply handled is the whole of Init.SocketRcvArr.
            RecByteArr_Stage_3 = Init.SocketRcvArr
            FirstPacket = IIf(RecByteArr_Stage_3.Length = 0, False, True)

            Init.NIML_MsgBridge.RemoveMsgNode(1569)
            If FirstPacket = True Then
                If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, RecByteArr_Stage_3) = Init.eFBStatus.eFBStatus_Success Then
                    DGT_FillGridData(RecByteArr_Stage_3)
                    Return True
                End If
            Else
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Get Group Trades Query Processed!")
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Return True
    End Function

#End Region
End Class
