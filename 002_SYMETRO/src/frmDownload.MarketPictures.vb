' Downloads market snapshots (spot prices, BBO and market-depth BBO) by sending a request through
' Init.NIML_MsgBridge and pumping the UI message loop until the reply arrives. Each DL_ method
' registers a UMSRoute, sets CurrReq to the reply code, clears Init.SocketRcvArr, dispatches the
' request with the form as target and then polls Me.Tag for byte arrays until ExitFlag becomes
' true. The reply taken from Init.SocketRcvArr is checked by UpdateFBStatus and handed to a save
' routine. Spot records are written to SPOTPRICE.TXT, while BBO records are unpacked field by
' field into MWArr entries located through FindSeriesId, and market BBO also refreshes the LTP
' column of the Contracts table. Status labels turn yellow while waiting, green with TickSign on
' success or on an empty reply, and red on a failed send or a failing status.
Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form

#Region "Spot Price DownLoad"

    ''' **************************************************************************************************************
    ''' *** Function Name  : DL_Spot()
    ''' *** Description    : This is used to send the Get Spot Price query to UMS Server and Get reply
    ''' **************************************************************************************************************
    Private Sub DL_Spot()
        Dim SendArr() As Byte
        Dim RcvArr() As Byte
        Dim ReplyArr() As Byte

        Dim RetVal As Integer
        Dim ByteComp As Boolean

        ' A fresh UMSRoute is registered with the bridge for the length of the download and
        ' removed again at the end. CurrReq holds the reply code (1525) that pairs with the 1425
        ' request sent below.
        Me.UMSRouteObj = New UMSRoute
        Me.CurrReq = 1525
        Me.UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        Init.NIML_MsgBridge.UMSRouteRegister.Add(Me.UMSRouteObj)

        ' Label12 and lblSpot turn gold and yellow while the download is in progress. Once the
        ' reply is handled they are reset to WhiteSmoke and to green or red.
        Me.Label12.ForeColor = Color.Gold
        Me.lblSpot.BackColor = Color.Yellow
        Me.lblSpot.Refresh()

        SendArr = GetSendArr(1425)
        ' Me.Tag gets a non-array placeholder so the wait loop sees nothing until a byte array is
        ' stored there. Init.SocketRcvArr is emptied so that an earlier reply is not parsed if
        ' nothing arrives.
        Me.Tag = New Button
        Init.SocketRcvArr = New Byte() {}

        ' DispatchMsg is given the form as target. Only a return value equal to SendArr.Length
        ' counts as a sent request; any other value takes the transmission-error branch at the
        ' end.
        RetVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, 1425, 1525, Me, False, True)
        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Spot Price Query Sent, Waiting for Reply !")
            Me.ExitFlag = False
            ByteComp = False
            ' Busy-wait loop: Application.DoEvents lets the form process messages, so incoming
            ' chunks can be stored in Me.Tag and ExitFlag can be set. The loop itself sets
            ' ExitFlag only when the accumulated reply is exactly 72 bytes long.
            While Not Me.ExitFlag
                If Me.Tag.GetType.IsArray Then
                    RcvArr = CType(Me.Tag, Byte())
                    ' Resetting Tag right after taking the array keeps the same chunk from being
                    ' appended twice on the next pass.
                    Me.Tag = New Button
                    If ByteComp = False Then
                        ' The first chunk sizes ReplyArr to its own length. Later chunks grow it
                        ' and are copied at the old end: a 72-byte chunk followed by a 500-byte
                        ' chunk gives 572 bytes, with the second chunk copied at offset 72.
                        ReDim Preserve ReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If
                    ByteComp = True
                    ' A total of exactly 72 bytes ends the wait. A total that passes 72 without
                    ' ever equalling it does not stop the loop here.
                    If ReplyArr.GetLength(0) = 72 Then
                        Me.ExitFlag = True
                    End If
                End If

                Application.DoEvents()
            End While

            ' The parsed reply is Init.SocketRcvArr, not the bytes accumulated above. An empty
            ' array there means no reply data and sets ByteComp to False.
            ReplyArr = Init.SocketRcvArr
            ByteComp = (IIf(ReplyArr.Length = 0, False, True))
            ' The message node for reply code 1525 is removed once waiting is over, before the
            ' reply is inspected.
            Init.NIML_MsgBridge.RemoveMsgNode(1525)
            If ByteComp = True Then
                ' UpdateFBStatus takes the status from the reply itself. Only a success status
                ' gets the records saved; any other status marks the label red and still calls
                ' saveSpot with an empty array.
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ByteComp = True Then
                        saveSpot(ReplyArr)
                    End If
                    lblSpot.BackColor = Color.GreenYellow
                    lblSpot.Text = TickSign
                    lblSpot.Refresh()
                Else
                    lblSpot.BackColor = Color.Red
                    lblSpot.Refresh()
                    ReplyArr = New Byte() {}
                    saveSpot(ReplyArr)
                End If

            Else
                ' An empty reply is shown as a successful download (green tick), and saveSpot is
                ' called with an empty array.
                lblSpot.BackColor = Color.GreenYellow
                lblSpot.Text = TickSign
                lblSpot.Refresh()
                ReplyArr = New Byte() {}
                saveSpot(ReplyArr)
            End If
        Else
            ' On a failed send saveSpot is not called, so SPOTPRICE.TXT keeps its previous
            ' contents.
            lblSpot.BackColor = Color.Red
            lblSpot.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        ' Every path reaches this cleanup: the header label is dimmed, the route is unregistered
        ' and FillSpotPriceArr runs whatever the download outcome.
        Me.Label12.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(Me.UMSRouteObj)

        FillSpotPriceArr()
    End Sub

    ''' **************************************************************************************************************
    ''' *** Function Name  : saveSpot(ByRef ReplyArr() As Byte)
    ''' *** Description    : This is used to write the spot price response into a text file
    ''' **************************************************************************************************************
    Private Sub saveSpot(ByRef ReplyArr() As Byte)
        Dim StrDepth As String = ""
        Dim BcastCount As Integer
        Dim i, j, PtrVal As Integer
        Dim BuyPrice, SellPrice As Integer

        ' GetDLRows reads the record count from the reply at offset 68. Records start at offset
        ' 72, just after that header.
        BcastCount = Utility.GetDLRows(ReplyArr, 68)
        PtrVal = 72
        For i = 1 To BcastCount
            ' Stops before reading past the buffer, because a record needs PtrVal + 56 bytes. With
            ' an empty reply the loop exits at once and the file is written empty.
            If PtrVal < 0 OrElse PtrVal + 56 > ReplyArr.Length Then
                Exit For
            End If
            BuyPrice = 0
            SellPrice = 0

            ' Each record becomes one pipe-delimited line: symbol (8 bytes at +17), series (31
            ' bytes at +25), expiry (5 bytes at +12, decoded by GetDateStr and cut to 10
            ' characters), a blank 8-space strike column, a 4-byte number at +4 and one character
            ' at +8.
            StrDepth = StrDepth & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, PtrVal + 17, 8)) & "|" 'Symbol
            StrDepth = StrDepth & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, PtrVal + 25, 31)) & "|" 'Series
            StrDepth = StrDepth & Mid(Utility.GetDateStr(System.Text.Encoding.UTF8.GetString(ReplyArr, PtrVal + 12, 5)), 1, 10) & "|" 'Expiry Date
            StrDepth = StrDepth & Space(8) & "|" 'Strike Price
            StrDepth = StrDepth & Utility.GetNumber(ReplyArr, PtrVal + 4, 4).ToString & "|"
            StrDepth = StrDepth & Utility.GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, PtrVal + 8, 1)) & vbNewLine

            ' Records are 56 bytes and seven fit in one packet. After every seventh the pointer
            ' jumps past the next packet's 72-byte header: record 7 starts at 72 + 6*56 = 408 and
            ' record 8 at Init.RepPacketSize + 72. i / 7 is exact here because i is a multiple of
            ' 7.
            PtrVal = PtrVal + 56
            If i Mod 7 = 0 Then
                PtrVal = ((i / 7) * Init.RepPacketSize) + 72
            End If
        Next

        ' The False argument overwrites the file, so each download replaces SPOTPRICE.TXT in
        ' Init.PathStr rather than appending to it.
        My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "SPOTPRICE.TXT", StrDepth, False)
    End Sub

#End Region

#Region "BBO Data DownLoad"

    ''' **************************************************************************************************************
    ''' *** Function Name  : DL_BBO()
    ''' *** Description    : This is used to send the Get BBO Query to UMS Server and Get Reply
    ''' **************************************************************************************************************
    Private Sub DL_BBO()
        Dim SendArr() As Byte
        Dim RcvArr() As Byte
        Dim ReplyArr() As Byte

        Dim RetVal As Integer
        Dim ByteComp As Boolean

        Me.UMSRouteObj = New UMSRoute
        ' Follows the same request pattern as DL_Spot, with request 1460 and reply code 1560, plus
        ' BBOTimer running while the reply is awaited.
        Me.CurrReq = 1560
        Me.UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        Init.NIML_MsgBridge.UMSRouteRegister.Add(Me.UMSRouteObj)

        Me.Label16.ForeColor = Color.Gold
        Me.lblBBO.BackColor = Color.Yellow
        Me.lblBBO.Refresh()

        SendArr = GetSendArr(1460)
        Me.Tag = New Button
        Init.SocketRcvArr = New Byte() {}
        RetVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, 1460, 1560, Me, False, True)
        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get BBO Query Sent, Waiting for Reply !")

            Me.ExitFlag = False
            ByteComp = False
            ' BBOTimer runs while waiting. It is stopped when a chunk arrives and started again
            ' after the chunk is stored, which restarts its interval so it measures the time since
            ' the last chunk.
            Me.BBOTimer.Start()
            While Not Me.ExitFlag
                If Me.Tag.GetType.IsArray Then
                    Me.BBOTimer.Stop()
                    RcvArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If ByteComp = False Then
                        ReDim Preserve ReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If
                    ByteComp = True
                    ' As in DL_Spot, the loop ends itself only when the accumulated length is
                    ' exactly 72 bytes.
                    If ReplyArr.GetLength(0) = 72 Then
                        Me.ExitFlag = True
                    End If
                    Me.BBOTimer.Start()
                End If

                Application.DoEvents()
            End While
            ' The timer is stopped once the loop has ended, so it is not left running after the
            ' download.
            Me.BBOTimer.Stop()
            ' As in DL_Spot, the data parsed is Init.SocketRcvArr, and an empty array leads to a
            ' green tick and an empty save.
            ReplyArr = Init.SocketRcvArr
            ByteComp = (IIf(ReplyArr.Length = 0, False, True))
            Init.NIML_MsgBridge.RemoveMsgNode(1560)
            If ByteComp = True Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ByteComp = True Then
                        saveBBO(ReplyArr)
                    End If
                    lblBBO.BackColor = Color.GreenYellow
                    lblBBO.Text = TickSign
                    lblBBO.Refresh()
                Else
                    lblBBO.BackColor = Color.Red
                    lblBBO.Refresh()
                    ReplyArr = New Byte() {}
                    saveBBO(ReplyArr)
                End If

            Else
                lblBBO.BackColor = Color.GreenYellow
                lblBBO.Text = TickSign
                lblBBO.Refresh()
                ReplyArr = New Byte() {}
                saveBBO(ReplyArr)
            End If
        Else
            ' A failed send calls no save routine, so MWArr keeps its earlier BBO values.
            lblBBO.BackColor = Color.Red
            lblBBO.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Me.Label16.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(Me.UMSRouteObj)
    End Sub

    ''' **************************************************************************************************************
    ''' *** Function Name  : saveBBO(ByRef ReplyArr() As Byte)
    ''' *** Description    : This is used to populate BBO Data in BBO Array
    ''' **************************************************************************************************************
    Private Sub saveBBO(ByRef ReplyArr() As Byte)
        Dim i, RowNo, RecCount1, RecCount2 As Integer
        Dim Seg As String

        Dim BBODetArr(99) As Byte
        Dim BcastCount As Integer
        Dim PtrVal As Integer
        Dim strDepth As String = ""

        Dim Dataclm As System.Data.DataColumn = New System.Data.DataColumn
        Dim DataRow As System.Data.DataRow


        ' The row count comes from offset 68 of the reply, and 100-byte BBO records begin at
        ' offset 72.
        BcastCount = Utility.GetDLRows(ReplyArr, 68)

        PtrVal = 72
        For i = 1 To BcastCount
            ' A record is copied only if all 100 of its bytes lie inside the reply, so an empty or
            ' short reply simply ends the loop.
            If PtrVal < 0 OrElse PtrVal + 100 > ReplyArr.Length Then
                Exit For
            End If
            ' BBODetArr (indices 0..99) is reused for every record; each copy overwrites all 100
            ' bytes before UpdateDynamicBBO reads them.
            Array.Copy(ReplyArr, PtrVal, BBODetArr, 0, 100)
            UpdateDynamicBBO(BBODetArr)
            PtrVal = PtrVal + 100
            ' Four 100-byte records fit in a packet: records 1-4 start at 72, 172, 272 and 372,
            ' and record 5 at Init.RepPacketSize + 72. i / 4 is exact here because i is a multiple
            ' of 4.
            If i Mod 4 = 0 Then
                PtrVal = ((i / 4) * Init.RepPacketSize) + 72
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies one 100-byte BBO record into the MWArr entry for its series. The series id at offset
    ''' 0 is looked up with FindSeriesId, and a negative index means the record is ignored.
    ''' </summary>
    Private Sub UpdateDynamicBBO(ByRef BBODetArr() As Byte)
        Dim i As Integer
        Dim SeriesId As Integer
        Dim CurrentSeriesId As Integer
        Dim tv As Integer

        SeriesId = GetNumber(BBODetArr, 0, 4)
        CurrentSeriesId = FindSeriesId(SeriesId)

        If CurrentSeriesId >= 0 Then
            ' Offsets 4 to 55 hold thirteen consecutive 4-byte values in this order. Of these,
            ' only BuyPrice is read with GetNumberBoth.
            MWArr(CurrentSeriesId).LastTradePrice = GetNumber(BBODetArr, 4, 4)
            MWArr(CurrentSeriesId).LastTradeQty = GetNumber(BBODetArr, 8, 4)
            MWArr(CurrentSeriesId).HighPrice = GetNumber(BBODetArr, 12, 4)
            MWArr(CurrentSeriesId).LowPrice = GetNumber(BBODetArr, 16, 4)
            MWArr(CurrentSeriesId).OpenPrice = GetNumber(BBODetArr, 20, 4)
            MWArr(CurrentSeriesId).ClosePrice = GetNumber(BBODetArr, 24, 4)
            MWArr(CurrentSeriesId).SeriesOpenPrice = GetNumber(BBODetArr, 28, 4)
            MWArr(CurrentSeriesId).BuyPrice = GetNumberBoth(BBODetArr, 32, 4)
            MWArr(CurrentSeriesId).BuyQty = GetNumber(BBODetArr, 36, 4)
            MWArr(CurrentSeriesId).SellPrice = GetNumber(BBODetArr, 40, 4)
            MWArr(CurrentSeriesId).SellQty = GetNumber(BBODetArr, 44, 4)
            MWArr(CurrentSeriesId).NoOfTrades = GetNumber(BBODetArr, 48, 4)
            MWArr(CurrentSeriesId).TotVol = GetNumber(BBODetArr, 52, 4)
            ' Total value is split into two 4-byte parts, with the part at 60 counting units of
            ' 10,000,000. A low part of 1,234,567 and a high part of 3 give 31,234,567. The L
            ' suffix makes the product a Long.
            MWArr(CurrentSeriesId).TotValue = GetNumber(BBODetArr, 56, 4) + GetNumber(BBODetArr, 60, 4) * 10000000L
            ' A 'Y' byte at 65 (buy) or 66 (sell) is shown as '#'; anything else becomes an empty
            ' string.
            MWArr(CurrentSeriesId).BuyInd = IIf(GetTrimmedStr(System.Text.Encoding.UTF8.GetString(BBODetArr, 65, 1)) = "Y", "#", "")
            MWArr(CurrentSeriesId).SellInd = IIf(GetTrimmedStr(System.Text.Encoding.UTF8.GetString(BBODetArr, 66, 1)) = "Y", "#", "")
            ' Open interest values are 10-byte text fields at 80 and 90. They are cut by
            ' GetZTString and converted with Val, which yields 0 for non-numeric text.
            MWArr(CurrentSeriesId).PrevOpenInt = Val(GetZTString(System.Text.Encoding.UTF8.GetString(BBODetArr, 80, 10)))
            MWArr(CurrentSeriesId).OpenInt = Val(GetZTString(System.Text.Encoding.UTF8.GetString(BBODetArr, 90, 10)))
        End If
    End Sub

    ''' **************************************************************************************************************
    ''' *** Function Name  : DL_MktBBO()
    ''' *** Description    : This is used to send the Get Market BBO Query to UMS Server and Get Reply
    ''' **************************************************************************************************************
    Private Sub DL_MktBBO()
        Dim SendArr() As Byte
        Dim RcvArr() As Byte
        Dim ReplyArr() As Byte

        Dim RetVal As Integer
        Dim ByteComp As Boolean

        Me.UMSRouteObj = New UMSRoute
        ' Uses request 3055 and reply code 3555 and builds the request with GetSendArr_New. It
        ' shares Label16 and lblBBO with DL_BBO.
        Me.CurrReq = 3555
        Me.UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        Init.NIML_MsgBridge.UMSRouteRegister.Add(Me.UMSRouteObj)

        Me.Label16.ForeColor = Color.Gold
        Me.lblBBO.BackColor = Color.Yellow
        Me.lblBBO.Refresh()

        SendArr = GetSendArr_New(3055)
        Me.Tag = New Button
        Init.SocketRcvArr = New Byte() {}
        RetVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, 3055, 3555, Me, False, True)
        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Market BBO Query Sent, Waiting for Reply !")

            Me.ExitFlag = False
            ByteComp = False
            ' Unlike DL_Spot and DL_BBO, nothing inside this loop sets ExitFlag, so the wait ends
            ' only when other code of the form sets it.
            While Not Me.ExitFlag
                If Me.Tag.GetType.IsArray Then
                    RcvArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If ByteComp = False Then
                        ReDim Preserve ReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If
                    ByteComp = True

                    ' The label alternates between gold and yellow for each chunk received, as a
                    ' visible progress indicator.
                    If lblBBO.BackColor = Color.Gold Then
                        lblBBO.BackColor = Color.Yellow
                        lblBBO.Refresh()
                    Else
                        lblBBO.BackColor = Color.Gold
                        lblBBO.Refresh()
                    End If

                End If

                Application.DoEvents()
            End While
            ' As in the other downloads, the data parsed is Init.SocketRcvArr, not the chunks
            ' gathered in the loop.
            ReplyArr = Init.SocketRcvArr
            ByteComp = (IIf(ReplyArr.Length = 0, False, True))
            Init.NIML_MsgBridge.RemoveMsgNode(3555)
            If ByteComp = True Then

                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ByteComp = True Then
                        saveMktBBO(ReplyArr)
                    End If

                    lblBBO.BackColor = Color.GreenYellow
                    lblBBO.Text = TickSign
                    lblBBO.Refresh()
                Else
                    lblBBO.BackColor = Color.Red
                    lblBBO.Refresh()
                    ReplyArr = New Byte() {}
                    saveMktBBO(ReplyArr)
                End If
            Else
                lblBBO.BackColor = Color.GreenYellow
                lblBBO.Text = TickSign
                lblBBO.Refresh()
                ReplyArr = New Byte() {}
                saveMktBBO(ReplyArr)
            End If
        Else
            lblBBO.BackColor = Color.Red
            lblBBO.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Me.Label16.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(Me.UMSRouteObj)
    End Sub

    ''' **************************************************************************************************************
    ''' *** Function Name  : saveMktBBO(ByRef ReplyArr() As Byte)
    ''' *** Description    : This is used to populate BBO Data in BBO Array
    ''' **************************************************************************************************************
    Private Sub saveMktBBO(ByRef ReplyArr() As Byte)
        Dim i, RowNo, RecCount1, RecCount2 As Integer
        Dim Seg As String

        Dim BBODetArr(700) As Byte
        Dim BcastCount As Integer
        Dim PtrVal As Integer
        Dim strDepth As String = ""

        Dim Dataclm As System.Data.DataColumn = New System.Data.DataColumn
        Dim DataRow As System.Data.DataRow

        ' Records here are fixed blocks of Init.RepPacketSize_New bytes with no header, counted by
        ' integer division. Trailing bytes that don't fill a whole block are ignored, and an empty
        ' reply gives zero iterations.
        BcastCount = ReplyArr.Length \ Init.RepPacketSize_New

        For i = 0 To BcastCount - 1
            ' Each block is copied into the 701-byte BBODetArr, so Init.RepPacketSize_New must be
            ' at most 701.
            Array.Copy(ReplyArr, i * Init.RepPacketSize_New, BBODetArr, 0, Init.RepPacketSize_New)
            UpdateMktBBO(BBODetArr)
        Next
    End Sub

    ''' <summary>
    ''' Unpacks one market BBO block, including a five-level depth ladder, into the MWArr entry for
    ''' the series id at offset 234. Blocks whose series FindSeriesId can't place (negative index)
    ''' are skipped.
    ''' </summary>
    Private Sub UpdateMktBBO(ByRef BBODetArr() As Byte)
        Dim i, BuyPartCount, SellPartCount, PtrVal As Integer
        Dim SeriesId As Integer
        Dim CurrentSeriesId As Integer

        SeriesId = GetNumber(BBODetArr, 234, 4)
        CurrentSeriesId = FindSeriesId(SeriesId)

        If CurrentSeriesId >= 0 Then
            MWArr(CurrentSeriesId).LastTradePrice = GetNumber(BBODetArr, 238, 4)
            MWArr(CurrentSeriesId).LastTradeQty = GetNumber(BBODetArr, 242, 4)
            MWArr(CurrentSeriesId).HighPrice = GetNumber(BBODetArr, 246, 4)
            MWArr(CurrentSeriesId).LowPrice = GetNumber(BBODetArr, 250, 4)
            MWArr(CurrentSeriesId).OpenPrice = GetNumber(BBODetArr, 254, 4)
            MWArr(CurrentSeriesId).ClosePrice = GetNumber(BBODetArr, 258, 4)
            ' SeriesOpenPrice is taken from offset 254, the same bytes as OpenPrice.
            MWArr(CurrentSeriesId).SeriesOpenPrice = GetNumber(BBODetArr, 254, 4)
            MWArr(CurrentSeriesId).NoOfTrades = GetNumber(BBODetArr, 282, 4)

            ' The Contracts row whose ContractId equals the series id gets its LTP column
            ' refreshed; if no row matches, the table is left alone.
            Dim drCurrArr As DataRow() = dsCLRM.Tables("Contracts").Select("ContractId=" & SeriesId.ToString())
            If (drCurrArr.Length > 0) Then
                ' LTP is the last trade price divided by the row's PriceDenom, falling back to the
                ' close price when the last trade price is zero. For example, 245050 with a
                ' PriceDenom of 100 gives 2450.50.
                If MWArr(CurrentSeriesId).LastTradePrice <> 0 Then
                    drCurrArr(0)("LTP") = (CDec(MWArr(CurrentSeriesId).LastTradePrice / Convert.ToDecimal(drCurrArr(0)("PriceDenom").ToString())))
                Else
                    drCurrArr(0)("LTP") = (CDec(MWArr(CurrentSeriesId).ClosePrice / Convert.ToDecimal(drCurrArr(0)("PriceDenom").ToString())))
                End If
                ' AcceptChanges marks the row as unchanged, so the edit does not appear as a
                ' pending change in the DataSet.
                drCurrArr(0).AcceptChanges()
            End If

            MWArr(CurrentSeriesId).TotVol = GetNumber(BBODetArr, 286, 4)
            ' Unlike the 100-byte record, total value here is a single 8-byte number read with
            ' GetNumberLong.
            MWArr(CurrentSeriesId).TotValue = GetNumberLong(BBODetArr, 290, 8)
            ' Bytes 299 and 300 are compared with 'Y' directly as characters, and a match shows
            ' '#'.
            MWArr(CurrentSeriesId).BuyInd = IIf(Chr(BBODetArr(299)).Equals("Y"c), "#", "")
            MWArr(CurrentSeriesId).SellInd = IIf(Chr(BBODetArr(300)).Equals("Y"c), "#", "")
            MWArr(CurrentSeriesId).PrevOpenInt = GetNumber(BBODetArr, 301, 4)
            MWArr(CurrentSeriesId).OpenInt = GetNumber(BBODetArr, 305, 4)
            ' The 8-byte time text at 337 goes through GetTimeStr, and characters 12 to 19 of the
            ' result are kept as the last trade time.
            MWArr(CurrentSeriesId).LastTrdTime = Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(BBODetArr, 337, 8), False), 12, 8)

            MWArr(CurrentSeriesId).NoBBO = GetNumber(BBODetArr, 309, 4)

            ' The buy and sell part counts at 313 and 317 decide which price levels are valid.
            ' With a count of zero, the top-of-book price and quantity for that side are set to 0
            ' instead of being read.
            BuyPartCount = GetNumber(BBODetArr, 313, 4)
            SellPartCount = GetNumber(BBODetArr, 317, 4)


            If (BuyPartCount > 0) Then
                MWArr(CurrentSeriesId).BuyPrice = GetNumber(BBODetArr, 266, 4)
                MWArr(CurrentSeriesId).BuyQty = GetNumber(BBODetArr, 270, 4)
            Else
                MWArr(CurrentSeriesId).BuyPrice = 0
                MWArr(CurrentSeriesId).BuyQty = 0
            End If

            If (SellPartCount > 0) Then
                MWArr(CurrentSeriesId).SellPrice = GetNumber(BBODetArr, 274, 4)
                MWArr(CurrentSeriesId).SellQty = GetNumber(BBODetArr, 278, 4)
            Else
                MWArr(CurrentSeriesId).SellPrice = 0
                MWArr(CurrentSeriesId).SellQty = 0
            End If

            ' Five depth levels of 16 bytes start at offset 345, each holding buy price, buy qty,
            ' sell price and sell qty; level i=2 reads its buy price at 345 + 32 = 377. Levels at
            ' or beyond the part count are zeroed so that values from an earlier update don't
            ' linger: a buy count of 2 fills levels 0 and 1 and zeroes levels 2 to 4.
            PtrVal = 345
            For i = 0 To 4
                If i + 1 <= BuyPartCount Then
                    MWArr(CurrentSeriesId).BBOArr(i).BuyPrice = GetNumber(BBODetArr, PtrVal + (i * 16 + 0), 4)
                    MWArr(CurrentSeriesId).BBOArr(i).BuyQty = GetNumber(BBODetArr, PtrVal + (i * 16 + 4), 4)
                Else
                    MWArr(CurrentSeriesId).BBOArr(i).BuyPrice = 0
                    MWArr(CurrentSeriesId).BBOArr(i).BuyQty = 0
                End If
                If i + 1 <= SellPartCount Then
                    MWArr(CurrentSeriesId).BBOArr(i).SellPrice = GetNumber(BBODetArr, PtrVal + (i * 16 + 8), 4)
                    MWArr(CurrentSeriesId).BBOArr(i).SellQty = GetNumber(BBODetArr, PtrVal + (i * 16 + 12), 4)
                Else
                    MWArr(CurrentSeriesId).BBOArr(i).SellPrice = 0
                    MWArr(CurrentSeriesId).BBOArr(i).SellQty = 0
                End If
            Next
        End If
    End Sub


    ''' **************************************************************************************************************
    ''' *** Function Name  : DL_MktBBO_DC()
    ''' *** Description    : This is used to send the Get Market BBO (DC) Query to UMS Server and Get Reply
    ''' **************************************************************************************************************
    Private Sub DL_MktBBO_DC()
        Dim SendArr() As Byte
        Dim RcvArr() As Byte
        Dim ReplyArr() As Byte

        Dim RetVal As Integer
        Dim ByteComp As Boolean

        Me.UMSRouteObj = New UMSRoute
        ' Follows the same flow as DL_MktBBO, with request 5055, reply code 5555 and the DC labels
        ' lblBBOH_DC and lblBBO_DC. As there, ExitFlag is not set inside the wait loop.
        Me.CurrReq = 5555
        Me.UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        Init.NIML_MsgBridge.UMSRouteRegister.Add(Me.UMSRouteObj)

        Me.lblBBOH_DC.ForeColor = Color.Gold
        Me.lblBBO_DC.BackColor = Color.Yellow
        Me.lblBBO_DC.Refresh()

        SendArr = GetSendArr_New(5055)
        Me.Tag = New Button
        Init.SocketRcvArr = New Byte() {}
        RetVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, 5055, 5555, Me, False, True)
        If RetVal = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Market BBO (DC) Query Sent, Waiting for Reply !")

            Me.ExitFlag = False
            ByteComp = False
            While Not Me.ExitFlag
                If Me.Tag.GetType.IsArray Then
                    RcvArr = CType(Me.Tag, Byte())
                    Me.Tag = New Button
                    If ByteComp = False Then
                        ReDim Preserve ReplyArr(RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, 0, RcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + RcvArr.GetLength(0) - 1)
                        Array.Copy(RcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - RcvArr.GetLength(0), RcvArr.GetLength(0))
                    End If
                    ByteComp = True

                    ' Flashes lblBBO_DC between gold and yellow for each chunk received.
                    If lblBBO_DC.BackColor = Color.Gold Then
                        lblBBO_DC.BackColor = Color.Yellow
                        lblBBO_DC.Refresh()
                    Else
                        lblBBO_DC.BackColor = Color.Gold
                        lblBBO_DC.Refresh()
                    End If

                End If

                Application.DoEvents()
            End While
            ' Parsed data again comes from Init.SocketRcvArr. An empty array is treated as a
            ' successful download with nothing to store.
            ReplyArr = Init.SocketRcvArr
            ByteComp = (IIf(ReplyArr.Length = 0, False, True))
            Init.NIML_MsgBridge.RemoveMsgNode(5555)
            If ByteComp = True Then

                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If ByteComp = True Then
                        saveMktBBO_DC(ReplyArr)
                    End If

                    lblBBO_DC.BackColor = Color.GreenYellow
                    lblBBO_DC.Text = TickSign
                    lblBBO_DC.Refresh()
                Else
                    lblBBO_DC.BackColor = Color.Red
                    lblBBO_DC.Refresh()
                    ReplyArr = New Byte() {}
                    saveMktBBO_DC(ReplyArr)
                End If
            Else
                lblBBO_DC.BackColor = Color.GreenYellow
                lblBBO_DC.Text = TickSign
                lblBBO_DC.Refresh()
                ReplyArr = New Byte() {}
                saveMktBBO_DC(ReplyArr)
            End If
        Else
            lblBBO_DC.BackColor = Color.Red
            lblBBO_DC.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        ' The header label is dimmed and the route unregistered whatever the outcome.
        Me.lblBBOH_DC.ForeColor = Color.WhiteSmoke
        Init.NIML_MsgBridge.UMSRouteRegister.Remove(Me.UMSRouteObj)
    End Sub

    ''' **************************************************************************************************************
    ''' *** Function Name  : saveMktBBO_DC(ByRef ReplyArr() As Byte)
    ''' *** Description    : This is used to populate BBO Data in BBO Array
    ''' **************************************************************************************************************
    Private Sub saveMktBBO_DC(ByRef ReplyArr() As Byte)
        Dim i, RowNo, RecCount1, RecCount2 As Integer
        Dim Seg As String

        Dim BBODetArr(700) As Byte
        Dim BcastCount As Integer
        Dim PtrVal As Integer
        Dim strDepth As String = ""

        Dim Dataclm As System.Data.DataColumn = New System.Data.DataColumn
        Dim DataRow As System.Data.DataRow

        ' Splits the reply into blocks exactly as saveMktBBO does, but passes each block to
        ' UpdateMktBBO_DC.
        BcastCount = ReplyArr.Length \ Init.RepPacketSize_New

        For i = 0 To BcastCount - 1
            Array.Copy(ReplyArr, i * Init.RepPacketSize_New, BBODetArr, 0, Init.RepPacketSize_New)
            UpdateMktBBO_DC(BBODetArr)
        Next
    End Sub

#End Region
End Class
