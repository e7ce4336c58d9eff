' Decodes fixed-layout binary replies for the download form. UpdateMktBBO_DC copies one series'
' trade statistics and five-level depth from a packet into MWDCArr. Each DL_ method registers a
' UMSRoute, sends one query through MITAREN_MsgBridge and pumps the UI in a DoEvents loop while
' reply packets arrive as byte arrays in Me.Tag. It then checks the reply status and calls a
' matching save method, which flattens the records into pipe-delimited lines and overwrites a file
' under PathStr. The methods share UMSRouteObj, CurrReq, ExitFlag, Me.Tag and the socket buffer,
' so each download must finish before the next one starts.
Imports Microsoft.VisualBasic
Imports System.Net.Sockets
Imports System.Text

Partial Public Class frmDownload
    Inherits System.Windows.Forms.Form



#Region "Update MktByOrder DataBase"

    ''' <summary>
    ''' Finds the series by the sequence number at offset 234 and overwrites its MWDCArr entry in
    ''' place. If FindSeriesDCId returns a negative index, the whole packet is ignored. Because the
    ''' depth loop reads up to offset 425, the array must hold at least 425 bytes.
    ''' </summary>
    Private Sub UpdateMktBBO_DC(ByRef BBODCDetArr() As Byte)
        Dim i As Integer
        Dim lCnt2 As Integer
        Dim CurrSeq As Integer
        Dim CurrSeries As Integer
        CurrSeq = GetNumber(BBODCDetArr, 234, 4) 'Sequence No
        CurrSeries = FindSeriesDCId(CurrSeq) 'Search FOR Series id
        Dim TempNoBBO As Integer
        Dim TempNoOfBuy As Integer
        Dim TempNoOfSell As Integer

        If CurrSeries >= 0 Then


            ' Prices are read directly with BitConverter.ToInt32, which uses the machine's byte
            ' order. Quantities and counts go through GetNumber instead.
            MWDCArr(CurrSeries).LastTradePrice = BitConverter.ToInt32(BBODCDetArr, 238)
            MWDCArr(CurrSeries).LastTradeQty = GetNumber(BBODCDetArr, 242, 4)
            MWDCArr(CurrSeries).HighPrice = BitConverter.ToInt32(BBODCDetArr, 246)
            MWDCArr(CurrSeries).LowPrice = BitConverter.ToInt32(BBODCDetArr, 250)
            MWDCArr(CurrSeries).OpenPrice = BitConverter.ToInt32(BBODCDetArr, 254)
            MWDCArr(CurrSeries).ClosePrice = BitConverter.ToInt32(BBODCDetArr, 258)
            ' SeriesOpenPrice reads the same offset 254 as OpenPrice, so the two always match
            ' after an update.
            MWDCArr(CurrSeries).SeriesOpenPrice = BitConverter.ToInt32(BBODCDetArr, 254)

            MWDCArr(CurrSeries).NoOfTrades = GetNumber(BBODCDetArr, 282, 4)
            MWDCArr(CurrSeries).TotVol = GetNumber(BBODCDetArr, 286, 4)
            ' The 8-byte total value at offset 290 is kept as text rather than as a number.
            MWDCArr(CurrSeries).TotValue = BitConverter.ToInt64(BBODCDetArr, 290).ToString

            ' A 'Y' byte becomes the marker "#". Any other byte clears the indicator.
            MWDCArr(CurrSeries).BuyInd = IIf(Chr(BBODCDetArr(299)).Equals("Y"c), "#", "")
            MWDCArr(CurrSeries).SellInd = IIf(Chr(BBODCDetArr(300)).Equals("Y"c), "#", "")
            MWDCArr(CurrSeries).PrevOpenInt = GetNumber(BBODCDetArr, 301, 4)
            MWDCArr(CurrSeries).OpenInt = GetNumber(BBODCDetArr, 305, 4)

            ' Mid keeps 8 characters starting at the 12th character of the GetTimeStr result.
            MWDCArr(CurrSeries).LastTrdTime = Mid(GetTimeStr(Encoding.UTF8.GetString(BBODCDetArr, 337, 8), False), 12, 8)
            TempNoBBO = GetNumber(BBODCDetArr, 309, 4)
            MWDCArr(CurrSeries).NoBBO = TempNoBBO

            ' The buy and sell counts at 313 and 317 decide which price fields are copied. A side
            ' with no orders has its price fields zeroed, so values from an earlier packet cannot
            ' linger.
            TempNoOfBuy = GetNumber(BBODCDetArr, 313, 4)
            TempNoOfSell = GetNumber(BBODCDetArr, 317, 4)

            If TempNoOfBuy > 0 Then
                MWDCArr(CurrSeries).BuyPrice = BitConverter.ToInt32(BBODCDetArr, 266)
                MWDCArr(CurrSeries).BuyQty = GetNumber(BBODCDetArr, 270, 4)
            Else
                MWDCArr(CurrSeries).BuyPrice = 0
                MWDCArr(CurrSeries).BuyQty = 0
            End If

            If TempNoOfSell > 0 Then
                MWDCArr(CurrSeries).SellPrice = BitConverter.ToInt32(BBODCDetArr, 274)
                MWDCArr(CurrSeries).SellQty = GetNumber(BBODCDetArr, 278, 4)
            Else
                MWDCArr(CurrSeries).SellPrice = 0
                MWDCArr(CurrSeries).SellQty = 0
            End If

            lCnt2 = 345
            ' Each of the 5 levels takes 16 bytes from offset 345: buy price, buy qty, sell price,
            ' sell qty. For example, level i=2 reads offsets 377, 381, 385 and 389. With
            ' TempNoOfBuy=3, buy levels 0 to 2 are filled and levels 3 and 4 are zeroed.
            For i = 0 To 4
                If (i + 1) <= TempNoOfBuy Then
                    MWDCArr(CurrSeries).BBOArr(i).BuyPrice = BitConverter.ToInt32(BBODCDetArr, 345 + (i * 16) + 0)
                    MWDCArr(CurrSeries).BBOArr(i).BuyQty = GetNumber(BBODCDetArr, 345 + ((i * 16) + 4), 4)
                Else
                    MWDCArr(CurrSeries).BBOArr(i).BuyPrice = 0
                    MWDCArr(CurrSeries).BBOArr(i).BuyQty = 0
                End If
                If (i + 1) <= TempNoOfSell Then
                    MWDCArr(CurrSeries).BBOArr(i).SellPrice = BitConverter.ToInt32(BBODCDetArr, 345 + ((i * 16) + 8))
                    MWDCArr(CurrSeries).BBOArr(i).SellQty = GetNumber(BBODCDetArr, 345 + ((i * 16) + 12), 4)
                Else
                    MWDCArr(CurrSeries).BBOArr(i).SellPrice = 0
                    MWDCArr(CurrSeries).BBOArr(i).SellQty = 0
                End If
            Next
        End If
    End Sub
#End Region

#Region "DownLoad Groups"
    ''' <summary>
    ''' Requests the groups master with code 1214 and waits for replies tagged 1314. It saves the
    ''' result through saveGroups and colours lblGroups yellow while waiting, green with TickSign
    ''' when done, and red on failure.
    ''' </summary>
    Private Sub DL_Groups()
        UMSRouteObj = New UMSRoute
        CurrReq = 1314
        Label15.ForeColor = Color.Gold
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        ' The route is added here and removed at the end of the method on every path, so it lives
        ' only for this one request.
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        lblGroups.BackColor = Color.Yellow
        lblGroups.Refresh()

        Dim SendArr() As Byte = GetSendArr(1214)
        Dim LocalRcvArr() As Byte
        Dim ReplyArr() As Byte
        ' A Button serves as a non-array placeholder, so the IsArray test in the loop fails until
        ' Tag is replaced by a received byte array.
        Me.Tag = New Button
        SocketRcvArr = New Byte() {}

        'Actual Sending Mesg.
        Dim Temp As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 1214, 1314, Me, False, True)
        If Temp = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Group Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim IsFirst As Boolean = False
            Do While ExitFlag = False
                If Me.Tag.GetType.IsArray Then
                    ' BBOTimer is paused while a packet is merged and restarted afterwards.
                    BBOTimer.Stop()
                    LocalRcvArr = Me.Tag

                    ' Tag is reset to the placeholder at once, so the same packet is not merged
                    ' twice.
                    Me.Tag = New Button

                    If IsFirst = False Then
                        ' The first packet sizes ReplyArr. Later packets grow it and are copied
                        ' onto the end. For example, chunks of 72 and 500 bytes give a 572-byte
                        ' array, with the second chunk copied at index 72.
                        ReDim Preserve ReplyArr(LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, 0, LocalRcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - LocalRcvArr.GetLength(0), LocalRcvArr.GetLength(0))
                    End If
                    IsFirst = True
                    ' The accumulated length only grows, so this exit fires only when the first
                    ' packet is exactly 72 bytes. That is the header with no records, since
                    ' saveGroups starts records at offset 72.
                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                    BBOTimer.Start()
                End If
                ' DoEvents lets other handlers run, including whatever replaces Tag or sets
                ' ExitFlag. Without it the loop would block the UI thread for good.
                Application.DoEvents()
            Loop
            BBOTimer.Stop()

            ' The reply that is checked and saved is read from Init.SocketRcvArr, not from the
            ' ReplyArr built in the loop.
            ReplyArr = Init.SocketRcvArr
            Dim Temp1 As Boolean = IIf(ReplyArr.Length = 0, False, True)
            ' The 1314 node is unregistered before the reply is processed, whatever the outcome.
            MITAREN_MsgBridge.RemoveMsgNode(1314)
            If Temp1 Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If Temp1 Then saveGroups(ReplyArr)
                    lblGroups.BackColor = Color.GreenYellow
                    lblGroups.Text = TickSign
                    lblGroups.Refresh()
                Else
                    lblGroups.BackColor = Color.Red
                    lblGroups.Refresh()
                    ' On a non-success status, an empty array is passed to saveGroups. If
                    ' GetDLRows yields zero rows for it, the groups file is overwritten with an
                    ' empty string.
                    ReplyArr = New Byte() {}
                    saveGroups(ReplyArr)

                End If
            Else
                ' An empty reply buffer is shown as success and also saved as empty.
                lblGroups.BackColor = Color.GreenYellow
                lblGroups.Text = TickSign
                lblGroups.Refresh()
                ReplyArr = New Byte() {}
                saveGroups(ReplyArr)
            End If
        Else
            lblGroups.BackColor = Color.Red
            lblGroups.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label15.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Writes one line per group record. Each record is 20 bytes starting at 72: three 4-byte
    ''' numbers at +0, +4 and +8, a 1-character field at +12, and a 7-character field at +13. An
    ''' example line is "5|10|2|A|ABC".
    ''' </summary>
    Private Sub saveGroups(ByRef ReplyArr() As Byte)
        Dim i As Integer
        Dim CurrRow As DataRow
        Dim j As Integer
        Dim strPrimary As String
        Dim m_col As New DataColumn
        Dim NoofRows As Integer
        Dim lCnt As Integer
        Dim lCnt2 As Integer
        Dim DataStr As String

        ' The row count comes from GetDLRows at offset 70.
        NoofRows = GetDLRows(ReplyArr, 70)

        lCnt2 = 72

        DataStr = ""


        For i = 1 To NoofRows
            DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 0, 4).ToString & "|"
            DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 4, 4).ToString & "|"
            DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 8, 4).ToString & "|"
            DataStr = DataStr & GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, lCnt2 + 12, 1)) & "|"

            ' The 7-character field is read only if it lies wholly inside the array. Otherwise a
            ' single space is written, so a short final record does not throw.
            If ReplyArr.GetLength(0) >= lCnt2 + 13 + 7 Then
                DataStr = DataStr & GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, lCnt2 + 13, 7))
            Else
                DataStr = DataStr & " "
            End If

            DataStr = DataStr & vbCrLf
            lCnt2 = lCnt2 + 20
            ' A packet holds 21 records (420 bytes). After every 21st record, the offset jumps to
            ' the next packet's data area. For example, i=21 gives RepPacketSize+72 and i=42 gives
            ' 2*RepPacketSize+72.
            If i Mod 21 = 0 Then
                lCnt2 = ((i / 21) * Init.RepPacketSize) + 72
            End If

        Next
        ' Passing False overwrites the file rather than appending to it.
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & GroupFileName, DataStr, False)
        Exit Sub
    End Sub
#End Region

#Region "News"

    ''' <summary>
    ''' Same request and wait pattern as DL_Groups, for code 3007 with reply 3507. It uses
    ''' GetSendArr_New and does not touch BBOTimer.
    ''' </summary>
    Private Sub DL_News()
        UMSRouteObj = New UMSRoute
        CurrReq = 3507
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        Label9.ForeColor = Color.Gold
        lblNews.BackColor = Color.Yellow
        lblNews.Refresh()
        Dim SendArr() As Byte = GetSendArr_New(3007)
        Dim LocalRcvArr() As Byte
        Dim ReplyArr() As Byte
        Me.Tag = New Button
        SocketRcvArr = New Byte() {}

        Dim Temp As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 3007, 3507, Me, False, True)
        If Temp = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get News Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim IsFirst As Boolean = False
            ' Nothing inside this loop sets ExitFlag, so it ends only when another handler sets
            ' ExitFlag during DoEvents.
            Do While ExitFlag = False
                If (Me.Tag.GetType.IsArray) Then
                    LocalRcvArr = Me.Tag
                    Me.Tag = New Button
                    If IsFirst = False Then
                        ReDim Preserve ReplyArr(LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, 0, LocalRcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - LocalRcvArr.GetLength(0), LocalRcvArr.GetLength(0))
                    End If
                    IsFirst = True
                End If
                Application.DoEvents()
            Loop

            ReplyArr = Init.SocketRcvArr
            Dim Temp1 As Boolean = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(3507)
            If Temp1 Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If Temp1 Then saveNews(ReplyArr)
                    lblNews.BackColor = Color.GreenYellow
                    lblNews.Text = TickSign
                    lblNews.Refresh()
                Else
                    ' On a non-success status, a value of 1 at offset 59 is still shown as a green
                    ' tick. Either way, an empty reply is saved.
                    If GetNumber(ReplyArr, 59, 4) = 1 Then
                        lblNews.BackColor = Color.GreenYellow
                        lblNews.Text = TickSign
                    Else
                        lblNews.BackColor = Color.Red
                    End If
                    lblNews.Refresh()
                    ReplyArr = New Byte() {}
                    saveNews(ReplyArr)
                End If
            Else
                lblNews.BackColor = Color.GreenYellow
                lblNews.Text = TickSign
                lblNews.Refresh()
                ReplyArr = New Byte() {}
                saveNews(ReplyArr)
            End If
        Else
            lblNews.BackColor = Color.Red
            lblNews.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        Label9.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)

    End Sub
    ''' <summary>
    ''' Records are 122 bytes, three per packet of RepPacketSize_New bytes, starting at packet
    ''' offset 232. Each line holds a 4-byte number, a 2-byte number, 100 trimmed characters and two
    ''' 8-byte times formatted by GetTimeStr.
    ''' </summary>
    Private Sub saveNews(ByRef ReplyArr() As Byte)
        Dim i As Integer
        Dim CurrRow As DataRow
        Dim j As Integer
        Dim m_col As New DataColumn
        Dim NoofRows As Integer
        Dim lCnt2 As Integer
        Dim DataStr As String

        Dim Pos As Integer
        Dim First As Boolean = False
        NoofRows = GetDLRows_New(ReplyArr, 230)

        DataStr = ""
        For i = 1 To NoofRows
            ' Pos is the packet index, and the remainder picks the slot within it. For example,
            ' i=5 gives Pos=1 and lCnt2 = RepPacketSize_New + 122. The fields of that record are
            ' then read at lCnt2+232 and beyond.
            Pos = Int((i - 1) / 3)
            lCnt2 = (Pos * Init.RepPacketSize_New) + ((i) - (Pos * 3) - 1) * 122

            ' The text is compared as a number. A record whose first field is 99999 is not
            ' written; it only sets First.
            If GetNumber(ReplyArr, lCnt2 + 232, 4).ToString = 99999 Then
                First = True
            Else
                DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 232, 4).ToString & "|"
                DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 236, 2).ToString & "|"
                DataStr = DataStr & System.Text.Encoding.UTF8.GetString(ReplyArr, lCnt2 + 238, 100).Trim & "|"

                DataStr += GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, lCnt2 + 338, 8), False) + "|"
                DataStr += GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, lCnt2 + 346, 8), False)
                DataStr = DataStr & vbCrLf
            End If
        Next

        ' EnableSpreadFlag is always set here. EnableSpreadOrdFlag is True only if a 99999 record
        ' appeared.
        Init.EnableSpreadFlag = True
        Init.EnableSpreadOrdFlag = First
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & NEWSHDLNFileName, DataStr, False)
        Exit Sub
    End Sub

#End Region

#Region "Admin Settings Sent"
    ''' <summary>
    ''' Admin settings request, code 1480 with reply 1580. It follows the DL_Groups pattern, saves
    ''' through saveAdminSett and drives lblAdminSett.
    ''' </summary>
    Private Sub DL_AdminSett()
        UMSRouteObj = New UMSRoute
        CurrReq = 1580
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        Label11.ForeColor = Color.Gold
        lblAdminSett.BackColor = Color.Yellow
        lblAdminSett.Refresh()
        Dim SendArr() As Byte = GetSendArr(1480)
        Dim LocalRcvArr() As Byte
        Dim ReplyArr() As Byte
        Me.Tag = New Button
        SocketRcvArr = New Byte() {}

        Dim Temp As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 1480, 1580, Me, False, True)
        If Temp = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Admin Settings Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim IsFirst As Boolean = False
            ' As in DL_News, no exit is set inside the loop, so it relies on ExitFlag being set
            ' elsewhere while DoEvents runs.
            Do While ExitFlag = False
                If (Me.Tag.GetType.IsArray) Then
                    LocalRcvArr = Me.Tag
                    Me.Tag = New Button
                    If IsFirst = False Then
                        ReDim Preserve ReplyArr(LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, 0, LocalRcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - LocalRcvArr.GetLength(0), LocalRcvArr.GetLength(0))
                    End If
                    IsFirst = True
                End If
                Application.DoEvents()
            Loop

            ReplyArr = Init.SocketRcvArr
            Dim Temp1 As Boolean = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(1580)
            If Temp1 Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If Temp1 Then saveAdminSett(ReplyArr)
                    lblAdminSett.BackColor = Color.GreenYellow
                    lblAdminSett.Text = TickSign
                    lblAdminSett.Refresh()
                Else
                    lblAdminSett.BackColor = Color.Red
                    lblAdminSett.Refresh()
                    ReplyArr = New Byte() {}
                    saveAdminSett(ReplyArr)
                End If
            Else
                lblAdminSett.BackColor = Color.GreenYellow
                lblAdminSett.Text = TickSign
                lblAdminSett.Refresh()
                ReplyArr = New Byte() {}
                saveAdminSett(ReplyArr)
            End If
        Else
            lblAdminSett.BackColor = Color.Red
            lblAdminSett.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

        Label11.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)

    End Sub
    ''' <summary>
    ''' Each record is 12 bytes from offset 72, made of three 4-byte numbers. They are written as
    ''' "a|b|c" with no trailing pipe.
    ''' </summary>
    Private Sub saveAdminSett(ByRef ReplyArr() As Byte)
        Dim i As Integer
        Dim CurrRow As DataRow
        Dim j As Integer
        Dim m_col As New DataColumn
        Dim NoofRows As Integer
        Dim lCnt As Integer
        Dim lCnt2 As Integer
        Dim DataStr As String

        Dim AdminSettID As String
        Dim AdminSettValue As String
        Dim AdminSettName As String

        NoofRows = GetDLRows(ReplyArr, 70)
        lCnt2 = 72

        DataStr = ""
        For i = 1 To NoofRows
            ' When AreAll255 is true for a 4-byte field, "-1" is written in place of the GetNumber
            ' value.
            If AreAll255(ReplyArr, lCnt2 + 0, 4) Then
                DataStr += "-1|"
            Else
                DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 0, 4).ToString & "|"
            End If
            If AreAll255(ReplyArr, lCnt2 + 4, 4) Then
                DataStr += "-1|"
            Else
                DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 4, 4).ToString & "|"
            End If
            If AreAll255(ReplyArr, lCnt2 + 8, 4) Then
                DataStr += "-1"
            Else
                DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 8, 4).ToString
            End If
            DataStr = DataStr & vbCrLf

            lCnt2 = lCnt2 + 12

            ' A packet holds 36 records (432 bytes). For example, after i=36 the offset moves to
            ' RepPacketSize+72.
            If i Mod 36 = 0 Then 'Total data in packet
                lCnt2 = ((i / 36) * Init.RepPacketSize) + 72
            End If

        Next
        My.Computer.FileSystem.WriteAllText(PathStr & "\" & AdminSettFileName, DataStr, False)
        Exit Sub
    End Sub
#End Region

#Region "DL Error Rectification"
    ''' <summary>
    ''' Error rectification download, code 1420 with reply 1520. Like DL_Groups, it can end the wait
    ''' itself on a 72-byte first packet, but it does not use BBOTimer.
    ''' </summary>
    Private Sub DL_ErrRect()
        UMSRouteObj = New UMSRoute
        CurrReq = 1520
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        Label5.ForeColor = Color.Gold
        lblErrRect.BackColor = Color.Yellow
        lblErrRect.Refresh()
        Dim SendArr() As Byte = GetSendArr(1420)
        Dim LocalRcvArr() As Byte
        Dim ReplyArr() As Byte
        Me.Tag = New Button
        SocketRcvArr = New Byte() {}

        Dim Temp As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 1420, 1520, Me, False, True)
        If Temp = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get ErrRect Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim IsFirst As Boolean = False
            Do While ExitFlag = False
                If (Me.Tag.GetType.IsArray) Then
                    LocalRcvArr = Me.Tag
                    Me.Tag = New Button
                    If IsFirst = False Then
                        ReDim Preserve ReplyArr(LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, 0, LocalRcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - LocalRcvArr.GetLength(0), LocalRcvArr.GetLength(0))
                    End If
                    IsFirst = True
                    ' This only holds if the first packet is exactly 72 bytes, because later
                    ' packets only make ReplyArr longer.
                    If ReplyArr.GetLength(0) = 72 Then
                        ExitFlag = True
                    End If
                End If
                Application.DoEvents()
            Loop

            ReplyArr = Init.SocketRcvArr
            Dim Temp1 As Boolean = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(1520)
            If Temp1 Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If Temp1 Then saveErrRect(ReplyArr)
                    lblErrRect.BackColor = Color.GreenYellow
                    lblErrRect.Text = TickSign
                    lblErrRect.Refresh()
                Else
                    lblErrRect.BackColor = Color.Red
                    lblErrRect.Refresh()
                    ReplyArr = New Byte() {}
                    saveErrRect(ReplyArr)
                End If
            Else
                lblErrRect.BackColor = Color.GreenYellow
                lblErrRect.Text = TickSign
                lblErrRect.Refresh()
                ReplyArr = New Byte() {}
                saveErrRect(ReplyArr)
            End If
        Else
            lblErrRect.BackColor = Color.Red
            lblErrRect.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        Label5.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub
    ''' <summary>
    ''' Records are 68 bytes from offset 72, six per packet. The row count is read at offset 68
    ''' instead of 70 as in the other save methods.
    ''' </summary>
    Private Sub saveErrRect(ByRef ReplyArr() As Byte)
        Dim i As Integer
        Dim j As Integer
        Dim NoofRows As Integer
        Dim lCnt As Integer
        Dim lCnt2 As Integer
        Dim DataStr As String

        NoofRows = GetDLRows(ReplyArr, 68)
        lCnt2 = 72
        DataStr = ""
        Dim braktPos As Integer

        For i = 1 To NoofRows
            ' Output order differs from byte order. The number at +0 comes first, the 16-character
            ' text at +12 second, then the numbers at +4 and +8, then the 12-character texts at
            ' +28 and +40. Each line ends with a trailing pipe.
            DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 0, 4).ToString & "|"
            DataStr = DataStr & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, lCnt2 + 12, 16)) & "|"
            DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 4, 4).ToString & "|"
            DataStr = DataStr & GetNumber(ReplyArr, lCnt2 + 8, 4).ToString & "|"
            DataStr = DataStr & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, lCnt2 + 28, 12)) & "|"
            DataStr = DataStr & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, lCnt2 + 40, 12)) & "|"
            ' Mid keeps characters 12 to 19 of the GetTimeStr result for the 8 bytes at +52.
            DataStr = DataStr & Mid(GetTimeStr(Encoding.UTF8.GetString(ReplyArr, lCnt2 + 52, 8), False), 12, 8) & "|"
            DataStr = DataStr & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, lCnt2 + 60, 1)) & "|"
            DataStr = DataStr & GetTrimmedStr(Encoding.UTF8.GetString(ReplyArr, lCnt2 + 62, 1)) & "|"

            DataStr = DataStr & vbCrLf

            lCnt2 = lCnt2 + 68

            ' Six records take 408 bytes. For example, after i=6 the offset becomes
            ' RepPacketSize+72.
            If i Mod 6 = 0 Then 'Total data in packet
                lCnt2 = ((i / 6) * Init.RepPacketSize) + 72
            End If
        Next

        My.Computer.FileSystem.WriteAllText(PathStr & "\" & ErrorRectFileName, DataStr, False)
        Exit Sub

    End Sub
#End Region

#Region "Trades_DC"

    ''' <summary>
    ''' Trades download, code 5006 with reply 5506. It saves through saveTradesDC_New, uses the same
    ''' status handling as DL_News, and blinks lblTrades_DC while packets arrive.
    ''' </summary>
    Private Sub DL_TradesDC_New()
        UMSRouteObj = New UMSRoute
        CurrReq = 5506
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        lblTradesH_DC.ForeColor = Color.Gold
        lblTrades_DC.BackColor = Color.Gold
        lblTrades_DC.Refresh()
        Dim SendArr() As Byte
        Dim TempArr() As Byte

        SendArr = GetSendArr_New(5006)
        ' The 4-byte field at offset 70 of the request is overwritten with zero after
        ' GetSendArr_New has built it.
        TempArr = GetInt2ByteArr(0)
        System.Array.Copy(TempArr, 0, SendArr, 70, 4)

        Dim LocalRcvArr() As Byte
        Dim ReplyArr() As Byte
        Me.Tag = New Button
        SocketRcvArr = New Byte() {}

        Dim Temp As Integer = MITAREN_MsgBridge.DispatchMsg(SendArr, 5006, 5506, Me, False, True)
        If Temp = SendArr.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, "Get Trades (DC) Query Sent, Waiting for Reply !")
            ExitFlag = False
            Dim IsFirst As Boolean = False
            Do While ExitFlag = False
                If (Me.Tag.GetType.IsArray) Then
                    LocalRcvArr = Me.Tag
                    Me.Tag = New Button
                    If IsFirst = False Then
                        ReDim Preserve ReplyArr(LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, 0, LocalRcvArr.GetLength(0))
                    Else
                        ReDim Preserve ReplyArr(ReplyArr.GetLength(0) + LocalRcvArr.GetLength(0) - 1)
                        System.Array.Copy(LocalRcvArr, 0, ReplyArr, ReplyArr.GetLength(0) - LocalRcvArr.GetLength(0), LocalRcvArr.GetLength(0))
                    End If
                    IsFirst = True
                    ' Each packet received toggles the label between Gold and Yellow, which shows
                    ' progress during a long transfer.
                    If lblTrades_DC.BackColor = Color.Gold Then
                        lblTrades_DC.BackColor = Color.Yellow
                        lblTrades_DC.Refresh()
                    Else
                        lblTrades_DC.BackColor = Color.Gold
                        lblTrades_DC.Refresh()
                    End If
                End If
                Application.DoEvents()
            Loop


            ReplyArr = Init.SocketRcvArr
            Dim Temp1 As Boolean = IIf(ReplyArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(5506)
            If Temp1 Then
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    If Temp1 Then saveTradesDC_New(ReplyArr)
                    lblTrades_DC.BackColor = Color.GreenYellow
                    lblTrades_DC.Text = TickSign
                    lblTrades_DC.Refresh()
                Else
                    ' A value of 1 at offset 59 turns a non-success status into a green tick. An
                    ' empty reply is still saved.
                    If GetNumber(ReplyArr, 59, 4) = 1 Then
                        lblTrades_DC.BackColor = Color.GreenYellow
                        lblTrades_DC.Text = TickSign
                    Else
                        lblTrades_DC.BackColor = Color.Red
                    End If
                    lblTrades_DC.Refresh()
                    ReplyArr = New Byte() {}
                    saveTradesDC_New(ReplyArr)
                End If
            Else
                lblTrades_DC.BackColor = Color.GreenYellow
                lblTrades_DC.Text = TickSign
                lblTrades_DC.Refresh()
                ReplyArr = New Byte() {}
                saveTradesDC_New(ReplyArr)
            End If
        Else
            lblTrades_DC.BackColor = Color.Red
            lblTrades_DC.Refresh()
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        ' The header label is restored and the route removed on every path, so the next download
        ' starts with a clean route register.
        lblTradesH_DC.ForeColor = Color.WhiteSmoke
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
    End Sub

#End Region
End Class
