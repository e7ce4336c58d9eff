Imports System.Text
Imports System.Net.Sockets
Imports System.Threading
Imports System.Security.AccessControl
Imports System.Data.SqlClient


Partial Public Class Start
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Number of minutes allowed after ALOStartTime before ChkALOTimeOut locks the workstation; for
    ''' example, with ALOStartTime 10:00 and a value of 15, the first check at or after 10:15:00
    ''' triggers the lock.
    ''' </summary>
    Public Shared ALOTimer As Integer
    ''' <summary>
    ''' First of the two gates for the idle lock: ChkALOTimeOut acts only while this and ALOFlag_XML
    ''' are both True. It clears this flag itself when the lock fires, so the lock runs once until
    ''' something sets the flag again.
    ''' </summary>
    Public Shared ALOFlag As Boolean
    ''' <summary>
    ''' Second gate for the idle lock. ChkALOTimeOut only reads it and never changes it, so it can
    ''' keep the timeout off regardless of ALOFlag.
    ''' </summary>
    Public Shared ALOFlag_XML As Boolean


#Region "Menu strip tools Click"

    ''' <summary>
    ''' Each menu handler below takes the same steps. It makes the shared form instance an MDI child
    ''' of Start, sends PictureBox1 back so it cannot cover the child, and shows the form centred.
    ''' Setting WindowState after Show returns a form left minimised or maximised to its normal
    ''' size.
    ''' </summary>
    Private Sub QuerySetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleQueryForAllFlatFilesToolStripMenuItem.Click
        frmQuerySet.MdiParent = Me
        PictureBox1.SendToBack()
        frmQuerySet.BringToFront()
        frmQuerySet.Dock = DockStyle.None
        frmQuerySet.StartPosition = FormStartPosition.CenterScreen
        frmQuerySet.Show()
        frmQuerySet.WindowState = FormWindowState.Normal
    End Sub


    Private Sub GroupToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupToolStripMenuItem1.Click
        frmGroupLimit.MdiParent = Me
        PictureBox1.SendToBack()
        frmGroupLimit.BringToFront()
        frmGroupLimit.Dock = DockStyle.None
        frmGroupLimit.StartPosition = FormStartPosition.CenterScreen
        frmGroupLimit.Show()
        frmGroupLimit.WindowState = FormWindowState.Normal
    End Sub


    Private Sub TMLimitsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMLimitsToolStripMenuItem.Click
        frmTMLimit.MdiParent = Me
        PictureBox1.SendToBack()
        frmTMLimit.BringToFront()
        frmTMLimit.Dock = DockStyle.None
        frmTMLimit.StartPosition = FormStartPosition.CenterScreen
        frmTMLimit.Show()
        frmTMLimit.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Three separate menu items lead to this one handler, so all of them open the same margin
    ''' report form.
    ''' </summary>
    Private Sub MarginCollectingReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MarginCollectingReportToolStripMenuItem.Click, MarginUtilizationMTMToolStripMenuItem.Click, MnuRepMarginColreporting.Click
        frmMarginCollRep_New.MdiParent = Me
        PictureBox1.SendToBack()
        frmMarginCollRep_New.BringToFront()
        frmMarginCollRep_New.Dock = DockStyle.None
        frmMarginCollRep_New.StartPosition = FormStartPosition.CenterScreen
        frmMarginCollRep_New.Show()
        frmMarginCollRep_New.WindowState = FormWindowState.Normal
    End Sub


    Private Sub MemberTurnoverToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemberTurnoverToolStripMenuItem.Click
        frmMemberTurnOver.MdiParent = Me
        PictureBox1.SendToBack()
        frmMemberTurnOver.BringToFront()
        frmMemberTurnOver.Dock = DockStyle.None
        frmMemberTurnOver.StartPosition = FormStartPosition.CenterScreen
        frmMemberTurnOver.Show()
        frmMemberTurnOver.WindowState = FormWindowState.Normal
    End Sub
#End Region
    ''' <summary>
    ''' Handles at most one framed broadcast packet per tick from the PostBCastFetchArr queue, then
    ''' advances the spot price ticker. A frame is a 4-byte little-endian payload length followed by
    ''' the payload, and the message code sits at bytes 4 to 7. A frame that has not fully arrived
    ''' stays queued until a later tick.
    ''' </summary>
    Private Sub BCastFetchTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCastFetchTimer.Tick
        Dim PacketSize As Integer
        Dim ByteArr() As Byte
        Dim newText As String
        Dim TempText As String
        Dim Dispstr As String
        Dim Builder As New System.Text.StringBuilder
        Dim MatchIndex As Integer
        Dim SeriesCode As String
        Dim PColor As Color
        Dim DI As Boolean = False
        Dim seriesMatchStr As String
        Dim SeriesArrIndex As Integer
        Dim msgStr As String = ""
        Dim ColorRtf As String = ""
        Dim SeriesMatchStr1 As String

        newText = ""


        ' The timer is switched off while a packet is handled, so a nested message loop (a message
        ' box or a repaint) cannot run this handler again in the middle of a packet. The Finally
        ' block turns it back on even when a step throws, and the exception still propagates.
        If PostBCastFetchArr.CQ_Length > 0 Then
            BCastFetchTimer.Enabled = False
            Try
            ' Reads the 4-byte length prefix. The later fetch takes PacketSize + 4 bytes and reads
            ' the code at offset 4, which shows that this read leaves the prefix in the queue.
            ByteArr = PostBCastFetchArr.CQ_Fetch(4, True)
            ' The length counts only the bytes after the prefix. For example, a prefix of 20 means
            ' the whole frame is 24 bytes.
            PacketSize = GetNumberLE(ByteArr, 0, 4)


            ' A length below 4 cannot hold a message code, so only the four prefix bytes are taken
            ' off the queue and discarded. The next tick then reads the following bytes as a new
            ' prefix.
            If PacketSize < 4 Then
                PostBCastFetchArr.CQ_Fetch(4, False)
            ElseIf PostBCastFetchArr.CQ_Length - 4 >= PacketSize Then
                ' The frame is taken only once it is complete. With 20 bytes queued and PacketSize
                ' 18, 20 - 4 = 16 < 18, so nothing is fetched and the bytes wait for a later tick.
                ByteArr = PostBCastFetchArr.CQ_Fetch(PacketSize + 4, False)


                ' Every handler reads fixed offsets, so a frame shorter than GetMinPacketLength
                ' for its code is consumed and ignored rather than read past its end.
                If ByteArr IsNot Nothing AndAlso ByteArr.Length >= 8 AndAlso ByteArr.Length >= GetMinPacketLength(GetNumberLE(ByteArr, 4, 4)) Then
                Select Case GetNumberLE(ByteArr, 4, 4)
                    Case 1703   'Exchange Message
                        Dim ARDate As Integer
                        Dim Chksum As Short
                        Dim ExchMsg As String
                        ' Layout of message 1703: ARDate at byte 12, a 2-byte field at 16, two
                        ' 8-byte time strings at 18 and 26, and 100 bytes of message text at 34.
                        ARDate = GetNumberLE(ByteArr, 12, 4)
                        Chksum = GetNumberLE(ByteArr, 16, 2)
                        ExchMsg = Encoding.UTF8.GetString(ByteArr, 18 + 16, 100).Trim

                        ' New entries go on top, so txtExchMsg always lists the newest message
                        ' first.
                        txtExchMsg.Text = GetCorrTime() & "|I|" & ExchMsg & ControlChars.CrLf & txtExchMsg.Text

                        newText = ARDate.ToString & "|"
                        newText &= Chksum.ToString & "|"
                        newText &= ExchMsg & "|"
                        newText += GetTimeStr(Encoding.UTF8.GetString(ByteArr, 18, 8), False) + "|"
                        newText += GetTimeStr(Encoding.UTF8.GetString(ByteArr, 18 + 8, 8), False)

                        newText &= ControlChars.CrLf

                        ' The line is appended to the news headline file only when IsNewsExist
                        ' finds no entry for this ARDate, so a repeated broadcast does not write a
                        ' second line.
                        If Not IsNewsExist(ARDate) Then My.Computer.FileSystem.WriteAllText(PathStr + "\" + NEWSHDLNFileName, newText, True)
                        ' A value of 1 in the field at byte 16 also pops the message up to the
                        ' user.
                        If Chksum = 1 Then OpenMyMsgBox("Exchange News", ExchMsg)

                    Case 1705   'Session Changed
                        Dim SessStr1 As String = ""

                        ' The session number and the byte that follows it together form the key
                        ' for detecting a change. A repeated broadcast of the same key updates the
                        ' status bar but adds no new log entry.
                        SessStr1 = GetNumberLE(ByteArr, 12, 4).ToString + Encoding.UTF8.GetString(ByteArr, 12 + 4, 1)
                        newText = "Session Changed to " + GetSession(GetNumberLE(ByteArr, 12, 4))

                        ' CurrSess and the status bar are refreshed on every 1705 message. Only
                        ' the event log depends on the change test below.
                        CurrSess = GetNumberLE(ByteArr, 12, 4)
                        tsslSession.Text = GetSession(CurrSess)

                        If SessStr1 <> LastSessionStr Then
                            LastSessionStr = SessStr1

                            txtEventLog.Text = GetCorrTime() & "|I|" + newText & ControlChars.CrLf & txtEventLog.Text
                            WriteToEvenLogFile(GetCorrTime() & "|I|" + newText)

                        End If


                    Case 1707   'Exchange Level BBO
                        ' Passes the 4-byte value at offset 16 to UpdateBBOWnd.
                        UpdateBBOWnd(GetNumberLE(ByteArr, 16, 4))

                    Case 1708   'Server Time
                        ' The periodic server-time, collateral and spot messages are what drive
                        ' ChkALOTimeOut. The idle lock is therefore checked only as often as these
                        ' broadcasts arrive.
                        UpdateServerTime(ByteArr)
                        ChkALOTimeOut()

                    Case 1714   'Asset Collateral
                        UpdateAssetViewArr(ByteArr, eResponseCode.Risk_MARGIN_VIEW)
                        ChkALOTimeOut()


                    Case 1716   'Deposit Collateral
                        UpdateAssetViewArr(ByteArr, eResponseCode.Risk_SOD_MARGIN_VIEW)
                        ChkALOTimeOut()


                    Case 1718   'Spot Price
                        UpdateSpotPriceArr(ByteArr)
                        ChkALOTimeOut()

                    Case 1723   'Market Resumed from HALT
                        newText = "Order returned on Market Resumed from Halt"
                        ' Every pending order is updated first. The pending files are then read
                        ' again so the in-memory lists follow the change.
                        UpdateAllPendOrders(20)


                        ReReadPendOrdFile()
                        ReReadRetPendOrdFile()

                        ' Line breaks are turned into spaces so that each event log entry and each
                        ' log file record stays on one line.
                        txtEventLog.Text = GetCorrTime() & "|I|" + newText.Replace(ControlChars.CrLf, " ") & ControlChars.CrLf & txtEventLog.Text
                        WriteToEvenLogFile(GetCorrTime() & "|I|" + newText.Replace(ControlChars.CrLf, " "))

                        OpenMyMsgBox("Market Resumed from Halt", newText)

                    Case 1722 'Suspend/ Activate Contrct

                        Dim ContractId As Integer, CAOI As String, SeriesArrIndx As Integer

                        ' In this message the contract id is at byte 8, not 12. The byte at 12 is
                        ' "A" for activation, and any other value is handled as a suspension.
                        ContractId = GetNumberLE(ByteArr, 8, 4)
                        CAOI = Chr(ByteArr(12))


                        SeriesArrIndx = FindSeriesArrIndex(ContractId)
                        If CAOI = "A" Then
                            newText = SeriesArr(SeriesArrIndx).SeriesCode + " is revoked to Active Status."
                        Else
                            newText = SeriesArr(SeriesArrIndx).SeriesCode + " Suspended. All Pending Orders for this contract, if any, are returned."

                            ' Only a suspension touches the contract's pending orders, and the
                            ' pending files are read again afterwards.
                            UpdatePendOrder(ContractId)

                            ReReadPendOrdFile()
                            ReReadRetPendOrdFile()
                        End If

                        txtEventLog.Text = GetCorrTime() & "|I|" + newText.Replace(ControlChars.CrLf, " ") & ControlChars.CrLf & txtEventLog.Text
                        WriteToEvenLogFile(GetCorrTime() & "|I|" + newText.Replace(ControlChars.CrLf, " "))

                        OpenMyMsgBox("Contract Suspension/ Activation", newText)

                    Case 1721   'Circuit Hit
                        Dim ContractId As Integer, UpperLowerLimit As String, YorN As String, SeriesArrIndx As Integer
                        Dim CircitRelxTime As Integer

                        ' Layout of message 1721: contract id at 8, limit side at 12, relax flag
                        ' at 13, and relax time in minutes at 14 to 17.
                        ContractId = GetNumberLE(ByteArr, 8, 4)
                        UpperLowerLimit = Chr(ByteArr(12))
                        YorN = Chr(ByteArr(13))
                        CircitRelxTime = GetNumberLE(ByteArr, 14, 4)

                        SeriesArrIndx = FindSeriesArrIndex(ContractId)

                        ' "H" names the upper circuit and any other value the lower one. The line
                        ' break is kept for the message box but replaced by a space in the log.
                        newText = IIf(UpperLowerLimit = "H", "Upper ", "Lower ") + "circuit hit in " + SeriesArr(SeriesArrIndx).SeriesCode + "." + ControlChars.CrLf
                        If YorN = "Y" Then
                            ' When the flag is "Y", a positive time gives "in N minutes" and zero
                            ' or less gives "immediatly". Any other flag adds nothing.
                            newText += "It will be relaxed " + IIf(CircitRelxTime > 0, " in " & CircitRelxTime.ToString + " minutes.", " immediatly.")
                        Else

                        End If

                        txtEventLog.Text = GetCorrTime() & "|I|" + newText.Replace(ControlChars.CrLf, " ") & ControlChars.CrLf & txtEventLog.Text
                        WriteToEvenLogFile(GetCorrTime() & "|I|" + newText.Replace(ControlChars.CrLf, " "))

                        OpenMyMsgBox("Circuit hit", newText)

                    Case 1720   'Circuit Relaxed
                        Dim ContractId As Integer, ULLimit As Decimal, LLimit As Decimal, SeriesArrIndx As Integer

                        ContractId = GetNumberLE(ByteArr, 12, 4)
                        ' The new limits arrive as hundredths: 1050 becomes 10.5. They overwrite
                        ' the series' DPRPerc_High and DPRPerc_Low.
                        ULLimit = GetNumberLE(ByteArr, 16, 4) / 100
                        LLimit = GetNumberLE(ByteArr, 20, 4) / 100

                        SeriesArrIndx = FindSeriesArrIndex(ContractId)

                        SeriesArr(SeriesArrIndx).DPRPerc_High = ULLimit
                        SeriesArr(SeriesArrIndx).DPRPerc_Low = LLimit

                        newText = "Circuit relaxed in " & SeriesArr(SeriesArrIndx).SeriesCode & "."


                        txtEventLog.Text = GetCorrTime() & "|I|" + newText & ControlChars.CrLf & txtEventLog.Text
                        WriteToEvenLogFile(GetCorrTime() & "|I|" + newText)

                        OpenMyMsgBox("Circuit relaxed", newText)


                    Case 1709   'LTP Single message
                        Dim ContractId As Integer, SeriesArrIndx As Integer, MWIndx As Integer
                        Dim ByteStr As String
                        Dim ClosePrice As Integer, LastTrdPrice As Integer

                        ' A "D" at byte 37 sends the trade to the DataInfo ticker, using
                        ' SeriesDCArr, MWDCArr, RtfDetail_DI and rtbTicker_SP. Every other value
                        ' goes to the futures ticker, using SeriesArr, MWArr, RtfDetail and
                        ' rtbTicker_F. The minimum length of 38 covers byte 37.
                        If ByteArr(37) = Asc("D") Then  'DataInfo Message
                            ContractId = GetNumberLE(ByteArr, 12, 4)
                            SeriesArrIndx = FindSeriesDCArrIndex(ContractId)

                            MWIndx = FindSeriesDCId(GetNumberLE(ByteArr, 12, 4))

                            ClosePrice = MWDCArr(MWIndx).ClosePrice
                            ' The raw integer price is compared with the stored close price before
                            ' any scaling.
                            LastTrdPrice = BitConverter.ToInt32(ByteArr, 16)

                            ' The last trade time is stamped from the local clock, not from the
                            ' packet.
                            MWDCArr(MWIndx).LastTrdTime = Format$(Now.Hour, "00") + ":" + Format$(Now.Minute, "00") + ":" + Format$(Now.Second, "00")

                            SeriesCode = MWDCArr(MWIndx).SeriesCode.Trim
                            SeriesMatchStr1 = SeriesCode + "     " + Now.TimeOfDay.ToString & ControlChars.CrLf

                            ColorRtf = "\cf0 "
                            Dispstr = Encoding.UTF8.GetString(ByteArr, 12 + 8, 11).Trim

                            Dispstr = MWDCArr(MWIndx).SeriesCode.Trim

                            ' The direction is relative to the close price. With close 10000 and
                            ' last 9950, the entry gets the first marker and \cf1. When the two
                            ' are equal, it gets the third style.
                            If LastTrdPrice < ClosePrice Then
                                Dispstr += " \u9660? "
                                PColor = Color.Red
                                ColorRtf = "\cf1 "
                            ElseIf LastTrdPrice > ClosePrice Then
                                Dispstr += "\u9650? "
                                PColor = Color.Green
                                ColorRtf = "\cf2 "
                            Else
                                Dispstr += "\u9668?\u9658? "
                                PColor = Color.Blue
                                ColorRtf = "\cf3 "
                            End If


                            ' The one-byte quantity at byte 33 comes next, then "@". Each entry
                            ' contains exactly one "@", which the trimming below relies on.
                            Dispstr = Dispstr + GetNumberLE(ByteArr, 33, 1).ToString.Trim & " @"

                            ' The price is divided by the series' PriceDenom and shown to four
                            ' decimals. For example, 123450 with a denominator of 10000 shows as
                            ' 12.3450.
                            Dispstr += Format$(CDbl(BitConverter.ToInt32(ByteArr, 16)) / SeriesDCArr(SeriesArrIndx).PriceDenom, "#0.0000")

                            ' RtfDetail_DI keeps its entries across ticks, each one ended by four
                            ' spaces.
                            RtfDetail_DI += ColorRtf & Dispstr & "    "
                            Dim TickerEntries() As String
                            Dim LastIndx As Integer

                            ' Splitting on "@" gives one more piece than there are entries. Once
                            ' there are more than 30 pieces (30 or more entries), the loop walks
                            ' back over the last ten four-space separators and keeps only the text
                            ' after the tenth. For example, 30 entries are cut to the last 9.
                            TickerEntries = RtfDetail_DI.Split("@".ToCharArray)

                            If TickerEntries.Length > 30 Then
                                LastIndx = RtfDetail_DI.Length
                                For I = 1 To 10
                                    LastIndx = InStrRev(RtfDetail_DI, "    ", LastIndx) - 1
                                Next
                                RtfDetail_DI = RtfDetail_DI.Substring(LastIndx + 4)
                            End If

                            ' The control's RTF is rebuilt in full from header, entries and footer
                            ' on every message, then scrolled to show the newest entry.
                            rtbTicker_SP.Rtf = RtfMain + RtfDetail_DI + RtfFooter

                            rtbTicker_SP.ScrollToCaret()
                            rtbTicker_SP.Refresh()


                        Else
                            ContractId = GetNumberLE(ByteArr, 12, 4)
                            SeriesArrIndx = FindSeriesArrIndex(ContractId)

                            ' MWIndx indexes the market watch array and is found separately from
                            ' SeriesArrIndx.
                            MWIndx = FindSeriesId(GetNumberLE(ByteArr, 12, 4))

                            ClosePrice = MWArr(MWIndx).ClosePrice
                            LastTrdPrice = GetNumberLE(ByteArr, 16, 4)

                            MWArr(MWIndx).LastTrdTime = Format$(Now.Hour, "00") + ":" + Format$(Now.Minute, "00") + ":" + Format$(Now.Second, "00")

                            SeriesCode = MWArr(MWIndx).SeriesCode.Trim
                            SeriesMatchStr1 = SeriesCode + "     " + Now.TimeOfDay.ToString & ControlChars.CrLf

                            ' Series_Filter.txt is read again for every trade, so the file must
                            ' exist. When it is non-empty it acts as a whitelist by substring
                            ' match: a series is shown only if its code appears anywhere in the
                            ' file. An empty file shows every series. A filtered-out series skips
                            ' the display and UpdateLTP, but its LastTrdTime is already set.
                            Builder.Append(My.Computer.FileSystem.ReadAllText(PathStr & "\Series_Filter.txt"))
                            If Builder.Length <> 0 Then
                                If Not (Builder.ToString.IndexOf(SeriesCode) <> -1) Then
                                    Exit Select
                                End If
                            End If

                            ColorRtf = "\cf0 "
                            Dispstr = Encoding.UTF8.GetString(ByteArr, 12 + 8, 11).Trim

                            Dispstr = MWArr(MWIndx).SeriesCode.Trim

                            If LastTrdPrice < ClosePrice Then
                                Dispstr += " \u9660? "
                                PColor = Color.Red
                                ColorRtf = "\cf1 "
                            ElseIf LastTrdPrice > ClosePrice Then
                                Dispstr += "\u9650? "
                                PColor = Color.Green
                                ColorRtf = "\cf2 "
                            Else
                                Dispstr += "\u9668?\u9658? "
                                PColor = Color.Blue
                                ColorRtf = "\cf3 "
                            End If


                            Dispstr = Dispstr + GetNumberLE(ByteArr, 33, 1).ToString.Trim & " @"

                            Dispstr += Format$(CDbl(GetNumberLE(ByteArr, 16, 4)) / SeriesArr(SeriesArrIndx).PriceDenom, "#0.0000")


                            RtfDetail += ColorRtf & Dispstr & "    "
                            Dim TickerEntries() As String
                            Dim LastIndx As Integer

                            TickerEntries = RtfDetail.Split("@".ToCharArray)

                            If TickerEntries.Length > 30 Then
                                LastIndx = RtfDetail.Length
                                For I = 1 To 10
                                    LastIndx = InStrRev(RtfDetail, "    ", LastIndx) - 1
                                Next
                                RtfDetail = RtfDetail.Substring(LastIndx + 4)
                            End If

                            rtbTicker_F.Rtf = RtfMain + RtfDetail + RtfFooter

                            rtbTicker_F.ScrollToCaret()
                            rtbTicker_F.Refresh()


                            ' Only the futures path passes the scaled last traded price to
                            ' UpdateLTP, after the display.
                            Call UpdateLTP(ContractId, CDbl(LastTrdPrice) / SeriesArr(SeriesArrIndx).PriceDenom)

                        End If



                    ' Layout of message 17092: a 13-byte series code at 8, a direction byte at 21
                    ' ("D" or "U"), a 3-byte price in hundredths at 22 and a 3-byte quantity at
                    ' 26. A price field of 12345 shows as 123.45. Entries share the RtfDetail
                    ' buffer with 1709 futures trades.
                    Case 17092 'Market By Price Spread msg LTP
                        SeriesCode = Encoding.UTF8.GetString(ByteArr, 8, 13).Trim
                        SeriesMatchStr1 = SeriesCode + "     " + Now.TimeOfDay.ToString & ControlChars.CrLf

                        Builder.Append(My.Computer.FileSystem.ReadAllText(PathStr & "\Series_Filter.txt"))
                        If Builder.Length <> 0 Then
                            If Not (Builder.ToString.IndexOf(SeriesCode) <> -1) Then
                                Exit Select
                            End If
                        End If

                        ColorRtf = "\cf0 "
                        Dispstr = Encoding.UTF8.GetString(ByteArr, 8, 13).Trim


                        If Encoding.UTF8.GetString(ByteArr, 21, 1).Trim = "D" Then
                            Dispstr += " \u9660? "
                            PColor = Color.Red
                            ColorRtf = "\cf1 "
                        ElseIf Encoding.UTF8.GetString(ByteArr, 21, 1).Trim = "U" Then
                            Dispstr += "\u9650? "
                            PColor = Color.Green
                            ColorRtf = "\cf2 "
                        Else
                            Dispstr += "\u9668?\u9658? "
                            PColor = Color.Blue
                            ColorRtf = "\cf3 "
                        End If

                        Dispstr = Dispstr + GetNumberLE(ByteArr, 26, 3).ToString.Trim & " @"

                        Dispstr += Format$(CDbl(GetNumberLE(ByteArr, 22, 3)) / 100, "#0.00")

                        RtfDetail += ColorRtf & Dispstr & "    "

                        Dim TickerEntries() As String
                        Dim LastIndx As Integer

                        TickerEntries = RtfDetail.Split("@".ToCharArray)

                        If TickerEntries.Length > 30 Then
                            LastIndx = RtfDetail.Length
                            For I = 1 To 10
                                LastIndx = InStrRev(RtfDetail, "    ", LastIndx) - 1
                            Next
                            RtfDetail = RtfDetail.Substring(LastIndx + 4)
                        End If

                        rtbTicker_F.Rtf = RtfMain + RtfDetail + RtfFooter

                        rtbTicker_F.ScrollToCaret()
                        rtbTicker_F.Refresh()

                    ' Uses the same layout as 17092. Instead of rebuilding from RtfDetail, it
                    ' appends text straight into rtbTicker_F, with SelectionColor set before
                    ' AppendText so that only the new text takes the colour.
                    Case 17091  'MarketByPrice LTP Message
                        SeriesCode = Encoding.UTF8.GetString(ByteArr, 8, 13).Trim
                        SeriesMatchStr1 = SeriesCode + "     " + Now.TimeOfDay.ToString & ControlChars.CrLf

                        Builder.Append(My.Computer.FileSystem.ReadAllText(PathStr & "\Series_Filter.txt"))
                        If Builder.Length <> 0 Then
                            If Not (Builder.ToString.IndexOf(SeriesCode) <> -1) Then
                                Exit Select
                            End If
                        End If

                        Dispstr = Encoding.UTF8.GetString(ByteArr, 8, 13).Trim

                        If Encoding.UTF8.GetString(ByteArr, 21, 1).Trim = "D" Then
                            Dispstr += " ▼ "
                            rtbTicker_F.SelectionColor = Color.Red
                        ElseIf Encoding.UTF8.GetString(ByteArr, 21, 1).Trim = "U" Then
                            Dispstr += " ▲ "
                            rtbTicker_F.SelectionColor = Color.Green

                        Else
                            Dispstr += " ◄► "
                            rtbTicker_F.SelectionColor = Color.Blue
                        End If

                        Dispstr = Dispstr + GetNumberLE(ByteArr, 26, 3).ToString.Trim & " @"


                        Dispstr += Format$(CDbl(GetNumberLE(ByteArr, 22, 3)) / 100, "#0.00")

                        rtbTicker_F.ScrollToCaret()
                        rtbTicker_F.Refresh()

                        rtbTicker_F.AppendText(Dispstr)
                        ' Selecting everything right-aligns the whole ticker, so the newest text
                        ' appears at the right edge.
                        rtbTicker_F.SelectAll()
                        rtbTicker_F.SelectionAlignment = HorizontalAlignment.Right
                        rtbTicker_F.ForeColor = Color.Black
                        rtbTicker_F.AppendText("    ")

                        rtbTicker_F.ScrollToCaret()
                        rtbTicker_F.Refresh()


                    ' These codes, and any code not listed, are consumed with no further action.
                    Case 1704   'Exchange Open
                    Case 1706   'Market Status Message
                    Case 1710   'Theoritical OpenPrice
                    Case 1711   'Market By Price IR
                    Case 1712   'Market By Price FI
                    Case 1713   'Market By Price Option
                    Case 1715   'Spread End Indicator
                    Case 1717   'Market By Price Pricing Parameters
                    Case 1719  'Market By Price Equilibrium Message
                End Select
                End If
            End If
            Finally
                BCastFetchTimer.Enabled = True
            End Try
        End If


        ' This part runs on every tick, whether or not a packet arrived. While logged off, both
        ' tickers are kept empty.
        If LogOnStatus = eLogOnStatus.LOGGED_ON Then
            SpotUpdtFlag = Not SpotUpdtFlag

            SpotUpdtCount += 1

            ' SpotUpdtCount adds a new spot entry only on every fourth tick: ticks 1 to 3 count up
            ' and tick 4 shows an entry and resets. The count keeps rising while the ticker is
            ' hidden, so an entry appears on the first tick after it becomes visible.
            If rtbTicker_SP.Visible And SpotPriceArr.GetLength(0) > 0 And SpotUpdtCount >= 4 Then
                ' Index 0 starts each pass through SpotPriceArr with an empty ticker.
                If CurrSpotIndx = 0 Then rtbTicker_SP.Text = ""
                rtbTicker_SP.SelectionColor = SpotPriceArr(CurrSpotIndx).DispColor
                rtbTicker_SP.ScrollToCaret()
                rtbTicker_SP.Refresh()

                rtbTicker_SP.AppendText(SpotPriceArr(CurrSpotIndx).DispStr)
                rtbTicker_SP.SelectAll()
                rtbTicker_SP.SelectionAlignment = HorizontalAlignment.Right
                rtbTicker_SP.AppendText("    ")

                rtbTicker_SP.ScrollToCaret()
                rtbTicker_SP.Refresh()

                ' The index wraps to 0 after the last entry, so the spot prices cycle without end.
                If CurrSpotIndx = SpotPriceArr.GetLength(0) - 1 Then
                    CurrSpotIndx = 0
                Else
                    CurrSpotIndx += 1
                End If
                SpotUpdtCount = 0
            End If
        Else
            rtbTicker_SP.Text = ""
            rtbTicker_F.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Locks once when the deadline ALOStartTime + ALOTimer minutes is no longer in the future.
    ''' Clearing ALOFlag first stops later checks from locking again.
    ''' </summary>
    Private Sub ChkALOTimeOut()


        If ALOFlag And ALOFlag_XML Then
            If Not (ALOStartTime.AddMinutes(ALOTimer) > Now) Then
                ALOFlag = False
                Call LockWorkstatipnToolStripMenuItem_Click(LockWorkstatipnToolStripMenuItem, New System.EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the shortest frame, including the 4-byte prefix, that covers the furthest byte each
    ''' handler reads. For example, for 1703 the text starts at 34 and is 100 bytes long, giving
    ''' 134. For 1709 the byte at 37 gives 38, and for 17091 and 17092 the quantity at 26 to 28
    ''' gives 29. Codes not listed need only the 8 bytes that hold prefix and code.
    ''' </summary>
    Private Shared Function GetMinPacketLength(ByVal MsgCode As Integer) As Integer
        Select Case MsgCode
            Case 1703
                Return 18 + 16 + 100
            Case 1705
                Return 12 + 4 + 1
            Case 1707, 1708
                Return 20
            Case 1720
                Return 24
            Case 1721
                Return 18
            Case 1722
                Return 13
            Case 1709
                Return 38
            Case 17091, 17092
                Return 29
            Case Else
                Return 8
        End Select
    End Function

    Private Sub UpdateServerTime(ByRef ByteArr() As Byte)
        ' The 8 bytes at offset 12 are formatted by GetTimeStr, and characters 12 to 19 (1-based)
        ' are kept. The status bar shows this value without its last three characters, so a value
        ' such as 10:15:30 appears as 10:15.
        ServerTime = Mid$(GetTimeStr(Encoding.UTF8.GetString(ByteArr, 8 + 4, 8), True), 12, 8)
        tsslTime.Text = ServerTime
        tsslTime.Text = ServerTime.Substring(0, ServerTime.Length - 3)

    End Sub

End Class
