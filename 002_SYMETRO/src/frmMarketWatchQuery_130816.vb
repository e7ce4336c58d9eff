' Shows a market watch query for one series: the grid lists known series, and a refresh sends a
' request packet for the selected series and fills the result labels from the reply. On first show
' the form builds and binds the grid table, then looks among the MDI children for a frmMarketwatch
' or frmMWBBO window whose caption equals ActiveWinName, selects that window's series in the grid
' and runs a refresh. The refresh sends through MITAREN_MsgBridge, pumps messages until the form's
' Tag holds a byte array, and reads the reply from Init.SocketRcvArr. FillData then decodes the
' reply at the fixed offsets given by the two offset enums.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Drawing.Color
Imports System.Text
Imports System.Data.SqlClient

Public Class frmMarketWatchQuery_130816

#Region "Class Variables"
    ''' <summary>
    ''' Raises UMSArrived for incoming messages; the handler below only sets ExitFlag for one
    ''' matching message.
    ''' </summary>
    Public WithEvents UMSRouteObj As New UMSRoute
    Dim tmpGridTable As New DataTable
    Dim tmpTable As New DataTable
    Dim LastCol As Integer
    Dim tmpMastCode As String
    Dim TempSrId As Integer
    Dim SrCount As Integer
    ''' <summary>
    ''' Grid row highlighted on first show; CellClick turns that row's first cell back to white.
    ''' </summary>
    Dim ActRow As Integer

    ''' <summary>
    ''' Caption of the calling window; the Shown handler matches MDI children against it, so it must
    ''' be set before the form is shown for a series to be picked.
    ''' </summary>
    Public ActiveWinName As String
    Dim FormName As String = "Market Watch Query"
    Dim tmpChange As Boolean
    Private ExitFlag As Boolean


    ''' <summary>
    ''' Byte offsets of reply header fields; TotSize, 72, is the header length and is where FillData
    ''' starts reading the series record.
    ''' </summary>
    Enum FldReply
        PacketRepCount = 1
        MsgType = 4
        MsgTag = 8
        RepCode = 12
        RepText = 16
        MemberCode = 56
        TraderCode = 63
        SeriesCount = 70
        TotSize = 72
    End Enum

    ''' <summary>
    ''' Byte offsets inside one series record, relative to its start; prices and counts are 4-byte
    ''' numbers, the two time stamps are 8 bytes of text, and a record is 96 bytes long.
    ''' </summary>
    Enum FldReplyDet
        SeriresId = 0
        LastTradePrice = 4
        LastTradeQty = 8
        HighPrice = 12
        LowPrice = 16
        OpenPrice = 20
        ClosePrice = 24
        RefPrice = 28
        BuyPrice = 32
        BuyQty = 36
        SellPrice = 40
        SellQty = 44
        TotNoOfTrades = 48
        YearSeriesHigh = 52
        YearSeriesLow = 56
        MaxAllowPrice = 60
        MinAllowPrice = 64
        LifeTimeMaxAllowPrice = 68
        LifeTimeMinAllowPrice = 72
        PriceBandPer = 76
        LifeHighTimeStamp = 80
        LifeLowTimeStamp = 88
        TotSize = 96
    End Enum

    ''' <summary>
    ''' Grid column indexes; the code reads the series id from column 1, the hidden SeriesId column.
    ''' </summary>
    Enum cMainGrid
        SeriesCode
        SeriesId
        TotCols
    End Enum

    ''' <summary>
    ''' Message type of the outgoing request; the reply type identifies the answer for DispatchMsg,
    ''' for RemoveMsgNode after the wait and for the UMS check.
    ''' </summary>
    Dim PacketRequestId As Integer = 1453
    Dim PacketReplyId As Integer = 1553
    Dim MarketWatchSeriesId As Integer

#End Region

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        btnRefresh.Enabled = False

        ' Takes the series id from hidden column 1 of the active row, so the grid must already be
        ' bound and a row active.
        TempSrId = SeriesGrid.Sheets(0).Cells(SeriesGrid.Sheets(0).ActiveRowIndex, 1).Value
        SrCount = 1

        Call Empty()

        Dim MessageArr() As Byte = Utility.GetSendArr(PacketRequestId)

        Dim TempArr() As Byte
        ' GetInt2ByteArr yields at least four bytes; the count and cSrNo each use only the last
        ' two of them as 2-byte fields.
        TempArr = Utility.GetInt2ByteArr(SrCount)
        Array.Copy(TempArr, 2, MessageArr, cSendArrOffset + 0, 2)

        TempArr = Utility.GetInt2ByteArr(cSrNo)
        Array.Copy(TempArr, 2, MessageArr, cSendArrOffset + 2, 2)

        ' The same series id fills six consecutive 4-byte slots, offsets 4 through 27 past
        ' cSendArrOffset.
        TempArr = Utility.GetInt2ByteArr(TempSrId)
        Array.Copy(TempArr, 0, MessageArr, cSendArrOffset + 4, 4)

        TempArr = Utility.GetInt2ByteArr(TempSrId)
        Array.Copy(TempArr, 0, MessageArr, cSendArrOffset + 8, 4)

        TempArr = Utility.GetInt2ByteArr(TempSrId)
        Array.Copy(TempArr, 0, MessageArr, cSendArrOffset + 12, 4)

        TempArr = Utility.GetInt2ByteArr(TempSrId)
        Array.Copy(TempArr, 0, MessageArr, cSendArrOffset + 16, 4)

        TempArr = Utility.GetInt2ByteArr(TempSrId)
        Array.Copy(TempArr, 0, MessageArr, cSendArrOffset + 20, 4)

        TempArr = Utility.GetInt2ByteArr(TempSrId)
        Array.Copy(TempArr, 0, MessageArr, cSendArrOffset + 24, 4)

        ' Tag gets a non-array placeholder and the receive buffer is emptied, so the wait loop
        ' below ends only once a reply array has been stored in Tag.
        Me.Tag = New Button
        Init.SocketRcvArr = New Byte(-1) {}
        ' The dispatch counts as sent only when the returned value equals the message length; any
        ' other value shows the transmission error.
        Dim ErrorCode As Integer = MITAREN_MsgBridge.DispatchMsg(MessageArr, PacketRequestId, PacketReplyId, Me, False, True)
        If ErrorCode = MessageArr.Length Then
            Call UpdateFBStatus(Me.lblReplyImage, Me.lblReplyText, eFBStatus.eFBStatus_Warning, "Get Market Watch Query Sent, Waiting for Reply !")
            ' DoEvents pumps messages while waiting, so other handlers of this form can run here.
            ' The Refresh button is disabled above to stop a second request from starting inside
            ' this loop. Closing the window ends the wait for a reply that does not come.
            Do Until Me.Tag.GetType().IsArray Or Me.IsDisposed
                Application.DoEvents()
            Loop
            ' If the form closed during the wait, the pending reply registration is removed and
            ' the disposed controls are not touched.
            If Me.IsDisposed Then
                MITAREN_MsgBridge.RemoveMsgNode(PacketReplyId)
                Exit Sub
            End If
            Dim ReturnArr() As Byte = Me.Tag
            Me.Tag = Nothing

            ' The reply bytes come from Init.SocketRcvArr, emptied before dispatch; the array in
            ' Tag only signals that the reply arrived.
            ReturnArr = Init.SocketRcvArr


            Dim ReplyStatus As Boolean = IIf(ReturnArr.Length = 0, False, True)
            MITAREN_MsgBridge.RemoveMsgNode(PacketReplyId)
            ' UpdateFBStatus takes the status from the reply itself; only a success result lets
            ' FillData decode it.
            If (Utility.UpdateFBStatus(Me.lblReplyImage, Me.lblReplyText, ReturnArr) = eFBStatus.eFBStatus_Success) Then
                Call FillData(ReturnArr)
            End If
        Else
            Call UpdateFBStatus(Me.lblReplyImage, Me.lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")

        End If
        ' Re-enabled after both the sent and failed paths, but not when the form was closed during
        ' the wait.
        btnRefresh.Enabled = True
    End Sub
    ''' <summary>
    ''' Sets header text, widths and alignment of the two grid columns; the Shown handler calls it
    ''' after binding the table.
    ''' </summary>
    Function ConfMainGrid()
        With SeriesGrid.Sheets(0)
            .ColumnHeader.RowCount = 1

            .ColumnHeader.Cells(0, cMainGrid.SeriesCode).Text = "Series Code"
            .ColumnHeader.Cells(0, cMainGrid.SeriesCode).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, cMainGrid.SeriesCode).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cMainGrid.SeriesCode).Width = 100
            .Columns(cMainGrid.SeriesCode).HorizontalAlignment = CellHorizontalAlignment.Left
            .Columns(cMainGrid.SeriesCode).VerticalAlignment = CellVerticalAlignment.Center

            .ColumnHeader.Cells(0, cMainGrid.SeriesId).Text = "Series Id"
            .ColumnHeader.Cells(0, cMainGrid.SeriesId).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells(0, cMainGrid.SeriesId).VerticalAlignment = CellVerticalAlignment.Center
            ' Width zero and hidden, yet the column still holds the id that the refresh and the
            ' Shown handler read.
            .Columns(cMainGrid.SeriesId).Width = 0
            .Columns(cMainGrid.SeriesId).HorizontalAlignment = CellHorizontalAlignment.Left
            .Columns(cMainGrid.SeriesId).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(cMainGrid.SeriesId).Visible = False

        End With

        Call SetGridRow(Me.SeriesGrid, 0)
    End Function
    ''' <summary>
    ''' Adds twelve typed columns to tmpGridTable; a DataTable rejects a second column with an
    ''' existing name, so this and the column setup in the Shown handler cannot both run on the same
    ''' table.
    ''' </summary>
    Function MaketmpTable()
        ' Format new table
        Dim LColDef As New DataColumn
        LColDef = New DataColumn
        LColDef.ColumnName = "SeriesCode"
        LColDef.DataType = System.Type.GetType("System.String")
        LColDef.MaxLength = 13
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LastTradePrice"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "OpenPrice"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LifeHighPrice"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LifeHighPriceDt"
        LColDef.DataType = System.Type.GetType("System.DateTime")
        LColDef.MaxLength = 10
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LifeLowPrice"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LifeLowPriceDt"
        LColDef.DataType = System.Type.GetType("System.DateTime")
        LColDef.MaxLength = 10
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "DayUpCrLimit"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "DayLowCrLimit"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LTUpCrLimit"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "LTLowCrLimit"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "PriceBandPer"
        LColDef.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(LColDef)

    End Function
    ''' <summary>
    ''' Decodes the first series record of a successful reply into the result labels. Prices arrive
    ''' as integers in hundredths, so each is divided by 100 and formatted with two decimals: a raw
    ''' 12345 shows as 123.45. The last step works out the daily upper limit as a percentage above
    ''' the close price.
    ''' </summary>
    Private Sub FillData(ByRef ReplyArr() As Byte)

        Dim PrevOpenPrice As Double
        Dim CurrPointer As Int32

        ' The series record starts right after the 72-byte header, FldReply.TotSize.
        CurrPointer = 72

        lblSeriesCode.Text = Utility.GetSeriesCode(Utility.GetNumber(ReplyArr, CurrPointer + FldReplyDet.SeriresId, 4)) & " [" & _
           Utility.GetSeriesMaturity(Utility.GetNumber(ReplyArr, CurrPointer + FldReplyDet.SeriresId, 4)) & "]"

        Dim tmpSeriesType As String = Utility.GetSeriesType(Utility.GetNumber(ReplyArr, CurrPointer + FldReplyDet.SeriresId, 4))
        ' With no trades the last trade price field is not shown; N/A appears instead.
        If Utility.GetNumber(ReplyArr, CurrPointer + FldReplyDet.TotNoOfTrades, 4) > 0 Then
            lblLastTradePrice.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.LastTradePrice, 4) / 100, "#0.00")
        Else
            lblLastTradePrice.Text = "N/A"
        End If


        ' The label captioned as the opening price shows the RefPrice field.
        lblOpPrice.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.RefPrice, 4) / 100, "#0.00")

        ' A high of zero, and below a low of 9999999, are shown as N/A, and the matching date is
        ' then not decoded.
        If Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.YearSeriesHigh, 4) = 0 Then
            lblLTHighPrice.Text = "N/A"
            lblLTHighDate.Text = "N/A"
        Else
            lblLTHighPrice.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.YearSeriesHigh, 4) / 100, "#0.00")
            ' The 8-byte time stamp is read as UTF-8 text, formatted by GetTimeStr and cut to its
            ' first 11 characters.
            lblLTHighDate.Text = "on " & Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, CurrPointer + FldReplyDet.LifeHighTimeStamp, 8), False), 1, 11)
        End If

        If Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.YearSeriesLow, 4) = 9999999 Then
            lblLTLowPrice.Text = "N/A"
            lblLTLowDate.Text = "N/A"
        Else
            lblLTLowPrice.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.YearSeriesLow, 4) / 100, "#0.00")
            lblLTLowDate.Text = "on " & Mid(Utility.GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, CurrPointer + FldReplyDet.LifeLowTimeStamp, 8), False), 1, 11)
        End If

        ' Equal lifetime max and min limits show N/A for both.
        If (Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.LifeTimeMaxAllowPrice, 4) = Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.LifeTimeMinAllowPrice, 4)) Then
            lblLTUpCrLimit.Text = "N/A"
            lblLTLowCrLimit.Text = "N/A"
        Else
            lblLTUpCrLimit.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.LifeTimeMaxAllowPrice, 4) / 100, "#0.00")
            lblLTLowCrLimit.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.LifeTimeMinAllowPrice, 4) / 100, "#0.00")
        End If

        ' From session 7 on, the close field is captioned as the previous close; the value is
        ' decoded the same way in both branches.
        If CurrSess >= 7 Then
            lblClosePriceStr.Text = "Previous Close Price"
            lblClosePrice.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.ClosePrice, 4) / 100, "#0.00")
        Else
            lblClosePriceStr.Text = "Close Price"
            lblClosePrice.Text = Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.ClosePrice, 4) / 100, "#0.00")
        End If

        ' Day limits are shown only for series type N; other types show N/A.
        lblUpCrLimit.Text = CStr(IIf(tmpSeriesType = "N", Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.MaxAllowPrice, 4) / 100, "#0.00"), "N/A"))
        lblLowCrLimit.Text = CStr(IIf(tmpSeriesType = "N", Format(Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.MinAllowPrice, 4) / 100, "#0.00"), "N/A"))
        ' The band percentage is also in hundredths: a raw 500 shows as 5.00 %, and zero shows
        ' N/A.
        lblPriceBandPer.Text = CStr(IIf(Utility.GetNumber(ReplyArr, CurrPointer + FldReplyDet.PriceBandPer, 4) = 0, "N/A", Format(Utility.GetNumber(ReplyArr, CurrPointer + FldReplyDet.PriceBandPer, 4) / 100, "#0.00") & " %"))
        Dim perdaily As Double
        Dim perdailytick As Integer
        ' A zero close price would divide by zero below, so the daily cap shows N/A and the method
        ' ends here.
        If Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.ClosePrice, 4) = 0 Then
            lblDailyCapPer.Text = "N/A"
            Exit Sub
        End If
        ' Percentage of the max allowed price above the close: close 10000 and max 11000 give 100
        ' * 1000 / 10000 = 10.
        perdaily = (100 * (Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.MaxAllowPrice, 4) - Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.ClosePrice, 4))) / Utility.GetNumberBoth(ReplyArr, CurrPointer + FldReplyDet.ClosePrice, 4)
        ' Difference between the 2- and 1-decimal roundings, in hundredths; for 9.83 it is 3, for
        ' 9.87 it is -3.
        perdailytick = ((Math.Round(perdaily, 2)) - (Math.Round(perdaily, 1))) * 100


        ' Snaps the percentage to a 0.05 step: 9.81 gives tick 1 and 9.8; 9.83 gives tick 3 and
        ' 9.8 + 0.05 = 9.85; 9.87 gives tick -3, which falls to Case Else, where its absolute
        ' value 3 gives 9.9 - 0.05 = 9.85.
        Select Case perdailytick
            Case 1, 2, 6, 7
                PrevOpenPrice = Math.Round(perdaily, 1)
            Case 3, 4, 8, 9
                PrevOpenPrice = Math.Round(perdaily, 1) + 0.05
            Case 0, 5
                PrevOpenPrice = Math.Round(perdaily, 2)
            Case Else
                Select Case Math.Abs(perdailytick)
                    Case 1, 2, 6, 7
                        PrevOpenPrice = Math.Round(perdaily, 1)
                    Case 3, 4, 8, 9
                        PrevOpenPrice = Math.Round(perdaily, 1) - 0.05
                    Case 0, 5
                        PrevOpenPrice = Math.Round(perdaily, 2)


                End Select

        End Select

        ' The cap is shown only for series type N, though it is computed for every type.
        lblDailyCapPer.Text = CStr(IIf(tmpSeriesType = "N", Format(Math.Round(PrevOpenPrice, 2), "##0.00") & " %", "N/A"))

    End Sub
    ''' <summary>
    ''' Saves the window position on close; Load restores it through setFormPosition.
    ''' </summary>
    Private Sub frmMarketWatchQuery_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call getFormPosition(Me)
    End Sub
    Private Sub frmMarketWatchQuery_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call setFormPosition(Me)
        Call SetColor()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid rows from SeriesArr, skipping entries whose SeriesId is zero; the
    ''' SeriesCode and SeriesId columns must already exist, which the Shown handler ensures before
    ''' calling it.
    ''' </summary>
    Function FillSeriesGrid()
        tmpGridTable.Rows.Clear()
        Dim ctr As Integer
        Dim newRow As DataRow

        For ctr = 0 To SeriesArr.GetLength(0) - 1
            If SeriesArr(ctr).SeriesId <> 0 Then
                newRow = tmpGridTable.NewRow()
                newRow("SeriesCode") = SeriesArr(ctr).SeriesCode
                newRow("SeriesId") = SeriesArr(ctr).SeriesId
                tmpGridTable.Rows.Add(newRow)
            End If
        Next ctr
    End Function
    ''' <summary>
    ''' Clears most result labels before a new request; lblClosePrice, lblClosePriceStr and
    ''' lblDailyCapPer keep their text until FillData rewrites them.
    ''' </summary>
    Function Empty()


        lblSeriesCode.Text = ""
        lblLastTradePrice.Text = ""
        lblOpPrice.Text = ""
        lblLTHighPrice.Text = ""
        lblLTHighDate.Text = ""
        lblLTLowPrice.Text = ""
        lblLTLowDate.Text = ""
        lblUpCrLimit.Text = ""
        lblLowCrLimit.Text = ""
        lblLTUpCrLimit.Text = ""
        lblLTLowCrLimit.Text = ""
        lblPriceBandPer.Text = ""


    End Function
    ''' <summary>
    ''' Fetches each routed message; ExitFlag is set only for type 1605 whose 4-byte number at
    ''' offset 24 equals this form's reply id.
    ''' </summary>
    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        Dim UMSMsgArr() As Byte

        UMSMsgArr = UMSRouteObj.Fetch

        If (UMSType = 1605) And (Utility.GetNumber(UMSMsgArr, 24, 4)) = PacketReplyId Then
            ExitFlag = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the row highlighted on first show to white, then sets single-cell selection with the
    ''' highlight color as the sheet's default style.
    ''' </summary>
    Private Sub SeriesGrid_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles SeriesGrid.CellClick
        SeriesGrid.Sheets(0).Cells(ActRow, 0).BackColor = Color.White
        SeriesGrid.SelectionRenderer = New PathGradientSelectionRenderer
        SeriesGrid.Sheets(0).DefaultStyle.BackColor = Color.FromArgb(170, 170, 213)

        SeriesGrid.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        SeriesGrid.Sheets(0).SelectionUnit = Model.SelectionUnit.Cell
    End Sub
    ''' <summary>
    ''' Sets up the series grid on first show, then looks for the calling window and queries its
    ''' series.
    ''' </summary>
    Private Sub frmMarketWatchQuery_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim LColDef As New DataColumn
        LColDef = New DataColumn
        LColDef.ColumnName = "SeriesCode"
        LColDef.DataType = System.Type.GetType("System.String")
        LColDef.MaxLength = 13
        tmpGridTable.Columns.Add(LColDef)

        LColDef = New DataColumn
        LColDef.ColumnName = "SeriesId"
        LColDef.DataType = System.Type.GetType("System.Int32")
        tmpGridTable.Columns.Add(LColDef)

        Call FillSeriesGrid()
        ' Bound, then sorted on the series code column, so row indexes used below refer to the
        ' sorted order.
        SeriesGrid.Sheets(0).DataSource = tmpGridTable
        SeriesGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        SeriesGrid.Sheets(0).AutoSortColumn(0)

        Call ConfMainGrid()
        Dim ctr As Integer
        ' The two new forms are disposed at once; the variables are reused to hold the matching
        ' MDI children in the loop.
        Dim actvForm As Form
        Dim actvmdiform As New frmMarketwatch
        Dim actmwbbo As New frmMWBBO
        actvmdiform.Tag = "MW"
        actvmdiform.Dispose()
        actmwbbo.Dispose()
        ' Only the first child of either kind whose caption equals ActiveWinName is used, since
        ' Exit For stops after its refresh; with no match no query is sent.
        For Each actvForm In Start.MdiChildren
            If actvForm.Name = "frmMarketwatch" Then
                actvmdiform = actvForm
                If actvmdiform.Text = ActiveWinName Then
                    MarketWatchSeriesId = actvmdiform.SelectedSeriesId
                    For ctr = 0 To SeriesGrid.Sheets(0).Rows.Count - 1
                        ' Finds the row whose hidden id matches the caller's series, makes it
                        ' active so the refresh reads it, and keeps its index in ActRow for
                        ' CellClick.
                        If SeriesGrid.Sheets(0).Cells(ctr, 1).Value = MarketWatchSeriesId Then
                            SeriesGrid.Sheets(0).SetActiveCell(ctr, 0)
                            ActRow = ctr
                            SeriesGrid.Sheets(0).Cells(ctr, 0).BackColor = Color.FromArgb(170, 170, 213)
                            SeriesGrid.ShowRow(0, ctr, CType(3, VerticalPosition))
                            Exit For
                        End If
                    Next ctr
                    ' Runs the refresh directly; if no row matched, it queries whatever row is
                    ' active.
                    btnRefresh_Click(btnRefresh, New System.EventArgs())
                    Exit For
                End If
            ElseIf actvForm.Name = "frmMWBBO" Then
                actmwbbo = actvForm
                If actmwbbo.Text = ActiveWinName Then
                    ' frmMWBBO exposes the series as SeriesId rather than SelectedSeriesId; the
                    ' rest mirrors the branch above.
                    MarketWatchSeriesId = actmwbbo.SeriesId
                    For ctr = 0 To SeriesGrid.Sheets(0).Rows.Count - 1
                        If SeriesGrid.Sheets(0).Cells(ctr, 1).Value = MarketWatchSeriesId Then
                            SeriesGrid.Sheets(0).SetActiveCell(ctr, 0)
                            ActRow = ctr
                            SeriesGrid.Sheets(0).Cells(ctr, 0).BackColor = Color.FromArgb(170, 170, 213)
                            SeriesGrid.ShowRow(0, ctr, CType(3, VerticalPosition))
                            Exit For
                        End If
                    Next ctr
                    btnRefresh_Click(btnRefresh, New System.EventArgs())
                    Exit For
                End If
            End If

        Next
        SeriesGrid.Sheets(0).ActiveCell.CanFocus = True
    End Sub
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub
    Private Sub lblUpCrLimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpCrLimit.Click

    End Sub
    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClosePrice.Click

    End Sub
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClosePriceStr.Click

    End Sub

#Region "Form Color Setup"
    ''' <summary>
    ''' Applies the shared color settings to the labels, panels, buttons and reply area, then the
    ''' grid skin, and returns True.
    ''' </summary>
    Public Function SetColor() As Boolean
        'Action Bar
        Panel2.BackColor = ActionHeaderBar_BackColor

        'Market Watch Labels
        Label14.ForeColor = Label_ForeColor
        Label14.BackColor = Label_BackColor
        Label1.ForeColor = Label_ForeColor
        Label1.BackColor = Label_BackColor
        Label2.ForeColor = Label_ForeColor
        Label2.BackColor = Label_BackColor
        Label3.ForeColor = Label_ForeColor
        Label3.BackColor = Label_BackColor
        Label4.ForeColor = Label_ForeColor
        Label4.BackColor = Label_BackColor
        Label5.ForeColor = Label_ForeColor
        Label5.BackColor = Label_BackColor
        Label6.ForeColor = Label_ForeColor
        Label6.BackColor = Label_BackColor
        Label7.ForeColor = Label_ForeColor
        Label7.BackColor = Label_BackColor
        Label8.ForeColor = Label_ForeColor
        Label8.BackColor = Label_BackColor
        Label9.ForeColor = Label_ForeColor
        Label9.BackColor = Label_BackColor
        Label10.ForeColor = Label_ForeColor
        Label10.BackColor = Label_BackColor
        lblClosePriceStr.ForeColor = Label_ForeColor
        lblClosePriceStr.BackColor = Label_BackColor
        'Market Watch Details
        Panel4.BackColor = MarketWatchQueryResult_BackColor
        lblSeriesCode.ForeColor = Label_MWATCH_RES_ForeColor
        lblSeriesCode.BackColor = Label_MWATCH_RES_BackColor
        lblLastTradePrice.ForeColor = Label_MWATCH_RES_ForeColor
        lblLastTradePrice.BackColor = Label_MWATCH_RES_BackColor
        lblOpPrice.ForeColor = Label_MWATCH_RES_ForeColor
        lblOpPrice.BackColor = Label_MWATCH_RES_BackColor
        lblLTHighPrice.ForeColor = Label_MWATCH_RES_ForeColor
        lblLTHighPrice.BackColor = Label_MWATCH_RES_BackColor
        lblLTHighDate.ForeColor = Label_MWATCH_RES_ForeColor
        lblLTHighDate.BackColor = Label_MWATCH_RES_BackColor
        lblLTLowPrice.ForeColor = Label_MWATCH_RES_ForeColor
        lblLTLowPrice.BackColor = Label_MWATCH_RES_BackColor
        lblLTLowDate.ForeColor = Label_MWATCH_RES_ForeColor
        lblLTLowDate.BackColor = Label_MWATCH_RES_BackColor
        lblUpCrLimit.ForeColor = Label_MWATCH_RES_ForeColor
        lblUpCrLimit.BackColor = Label_MWATCH_RES_BackColor
        lblClosePrice.ForeColor = Label_MWATCH_RES_ForeColor
        lblClosePrice.BackColor = Label_MWATCH_RES_BackColor
        lblLowCrLimit.ForeColor = Label_MWATCH_RES_ForeColor
        lblLowCrLimit.BackColor = Label_MWATCH_RES_BackColor
        lblLTUpCrLimit.ForeColor = Label_MWATCH_RES_ForeColor
        lblLTUpCrLimit.BackColor = Label_MWATCH_RES_BackColor
        lblLTLowCrLimit.ForeColor = Label_MWATCH_RES_ForeColor
        lblLTLowCrLimit.BackColor = Label_MWATCH_RES_BackColor
        lblPriceBandPer.ForeColor = Label_MWATCH_RES_ForeColor
        lblPriceBandPer.BackColor = Label_MWATCH_RES_BackColor
        lblDailyCapPer.ForeColor = Label_MWATCH_RES_ForeColor
        lblDailyCapPer.BackColor = Label_MWATCH_RES_BackColor

        'Button Action
        Panel3.BackColor = ActionBar_BackColor
        btnRefresh.ForeColor = ActionButton_ForeColor
        btnRefresh.BackColor = ActionButton_BackColor
        btnClose.ForeColor = ActionButton_ForeColor
        btnClose.BackColor = ActionButton_BackColor

        'FB Image and Text Setup
        lblReplyText.ForeColor = ReplyText_ForeColor
        lblReplyText.BackColor = ReplyText_BackColor


        Call clsCustColor.SetGridSkin(Me.SeriesGrid)

        Return True
    End Function

#End Region

End Class
