''' <summary>
''' Queries the server for the market data of one series and shows the reply as text in labels. On
''' load the product list is built from the type "N" entries of Init.SeriesArr, and a product's
''' series list is rebuilt whenever the product combo loses focus. When the form is shown it can
''' take its series from the market watch or BBO window whose title matches ActiveWinName and
''' refresh at once. A refresh sends request 2402 with the series id through MITAREN_MsgBridge, then
''' pumps window messages until UMSRouteObj_UMSArrived sees reply id 2502 and sets ExitFlag. The
''' reply bytes are then read from SocketRcvArr and decoded at fixed offsets by FillData. FillData
''' finishes by deriving the daily cap limits in CalcDailyCapPrice, which reads the label text it
''' has just written. TempSrId links the request to the PriceDenom used for decoding.
''' </summary>
Public Class frmMarketWatchQuery
    ''' <summary>
    ''' Gets its columns from MaketmpTable and its rows from FillSeriesGrid.
    ''' </summary>
    Private tmpGridTable As New DataTable
    Private tmpTable As New DataTable
    ''' <summary>
    ''' Because this is WithEvents, assigning a new UMSRoute in btnRefresh_Click moves the
    ''' UMSArrived handler onto the new instance.
    ''' </summary>
    Public WithEvents UMSRouteObj As New UMSRoute
    Private LastCol As Integer
    Private tmpMastCode As String
    Private TempSrId As Integer
    Private SrCount As Integer
    Private ActRow As Integer
    ''' <summary>
    ''' Set by whoever opens this form; Shown compares it with each MDI child's Text to find the
    ''' window to copy the series from.
    ''' </summary>
    Public ActiveWinName As String
    Private FormName As String = "Market Watch Query"
    Private tmpChange As Boolean
    ''' <summary>
    ''' Set only by UMSRouteObj_UMSArrived and cleared before each request; it ends the wait loop in
    ''' btnRefresh_Click.
    ''' </summary>
    Private ExitFlag As Boolean
    Private PacketRequestId As Integer = 2402
    ''' <summary>
    ''' UMSRouteObj_UMSArrived compares this with the 4-byte value at offset 24 of each fetched
    ''' message.
    ''' </summary>
    Private PacketReplyId As Integer = 2502
    Private MarketWatchSeriesId As Integer
    ''' <summary>
    ''' Index into Init.SeriesArr for the requested series, found again by FindSeriesId on every
    ''' FillData call.
    ''' </summary>
    Private IdxSeriesArr As Integer

    ''' <summary>
    ''' Byte positions in the reply header. Only TotSize is read here: the 68-byte header ends where
    ''' the detail block begins.
    ''' </summary>
    Public Enum FldReply As Integer
        MsgType = 4
        MsgTag = 8
        RepCode = 12
        RepText = 16
        MemberCode = 56
        TraderCode = 63
        SeriesCount = 2
        TotSize = 68
        PacketRepCount = 1
    End Enum

    ''' <summary>
    ''' Each member is the previous offset plus that field's width: 4 for integers, 8 for timestamps
    ''' and 11 for text. This gives LTQ 4, LifeTimeHighPrice 8, LifeTimeLowPrice 20, ClosePrice 32,
    ''' TickSize 56, PriceQuotationFactor 60, TradingUnit 71 and TotSize 82.
    ''' </summary>
    Public Enum FldReplyDet As Integer
        LTP = 0
        LTQ = LTP + 4
        LifeTimeHighPrice = LTQ + 4
        LifeTimeHighTimeStamp = LifeTimeHighPrice + 4
        LifeTimeLowPrice = LifeTimeHighTimeStamp + 8
        LifeTimeLowTimeStamp = LifeTimeLowPrice + 4
        ClosePrice = LifeTimeLowTimeStamp + 8
        PreviousClosePrice = ClosePrice + 4
        BasePrice = PreviousClosePrice + 4
        CeilingDepth = BasePrice + 4
        DailyCap = CeilingDepth + 4
        PriceBand = DailyCap + 4
        TickSize = PriceBand + 4
        PriceQuotationFactor = TickSize + 4
        TradingUnit = PriceQuotationFactor + 11
        TotSize = TradingUnit + 11
    End Enum

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The message pump below lets clicks through, so disabling the button stops a second
        ' request from starting while one is waiting.
        btnRefresh.Enabled = False
        ' Keeping the requested id lets FillData use the PriceDenom of the series actually asked
        ' for, even if the combo changes during the wait.
        TempSrId = cmbSeries.SelectedValue
        SrCount = 1
        ' Clears old values first, so a failed request leaves the labels blank instead of showing
        ' the previous series.
        Empty()
        Dim SendData() As Byte = Nothing
        SendData = Utility.GetSendArr(PacketRequestId)
        Dim SrByteArr() As Byte = Utility.GetInt2ByteArr(TempSrId)
        ' The series id goes as 4 bytes at Init.cSendArrOffset + FldMaster.SeriesId inside the
        ' buffer that GetSendArr prepared for request 2402.
        Array.Copy(SrByteArr, 0, SendData, Init.cSendArrOffset + FldMaster.SeriesId, 4)

        ' Tag starts as a non-array object so the wait loop below does not end at once; it runs
        ' until Tag holds an array or the server's 1605 end message sets ExitFlag.
        Me.Tag = New Button
        ExitFlag = False
        ' A fresh route is registered for the master-common type before dispatch, so the reply
        ' notice can reach UMSRouteObj_UMSArrived. It is unregistered again on both exit paths.
        UMSRouteObj = New UMSRoute
        UMSRouteObj.RegisterUMSType(UMSType.UDP_RCV_TYPE_MASTER_COMMON)
        MITAREN_MsgBridge.UMSRouteRegister.Add(UMSRouteObj)
        ' Resetting the shared receive buffer to empty means a reply left from an earlier request
        ' cannot be decoded. If nothing new arrives, the zero-length check below reports a
        ' transmission error.
        SocketRcvArr = New Byte() {}
        Dim rc As Integer = MITAREN_MsgBridge.DispatchMsg(SendData, PacketRequestId, PacketReplyId, Me, False, True)
        ' DispatchMsg returns a count; only a count equal to the full packet length counts as
        ' sent.
        If rc = SendData.Length Then
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Warning, "Get Market Watch Query Sent, Waiting for Reply !")
            ' DoEvents keeps the window responsive while waiting, which is why the Refresh button
            ' is disabled first. Closing the window ends the wait for a reply that does not come.
            While Me.Tag.GetType.IsArray = False And ExitFlag = False And Not Me.IsDisposed
                Application.DoEvents()
            End While
            ' The form was closed during the wait, so the code only unregisters and leaves without
            ' touching disposed controls.
            If Me.IsDisposed Then
                MITAREN_MsgBridge.RemoveMsgNode(PacketReplyId)
                MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
                Exit Sub
            End If
            Dim ReplyArr() As Byte = TryCast(Me.Tag, Byte())
            Me.Tag = Nothing
            ReplyArr = SocketRcvArr
            Dim tempFlag As Boolean
            tempFlag = IIf(ReplyArr.Length = 0, False, True)
            ' The reply node is removed before decoding, whether the reply is empty or not.
            MITAREN_MsgBridge.RemoveMsgNode(PacketReplyId)
            If ReplyArr.Length = 0 Then
                UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
            ElseIf UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = eFBStatus.eFBStatus_Success Then
                FillData(ReplyArr)
            End If
        Else
            UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
        MITAREN_MsgBridge.UMSRouteRegister.Remove(UMSRouteObj)
        btnRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds the twelve display columns to tmpGridTable. DataColumnCollection rejects a duplicate
    ''' name, so a second call on the same table would throw.
    ''' </summary>
    Function MaketmpTable()
        Dim tmpColumn As DataColumn = New DataColumn()
        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "SeriesCode"
        tmpColumn.DataType = System.Type.GetType("System.String")
        tmpColumn.MaxLength = 20
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LastTradePrice"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "OpenPrice"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LifeHighPrice"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LifeHighPriceDt"
        tmpColumn.DataType = System.Type.GetType("System.DateTime")
        tmpColumn.MaxLength = 10
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LifeLowPrice"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LifeLowPriceDt"
        tmpColumn.DataType = System.Type.GetType("System.DateTime")
        tmpColumn.MaxLength = 10
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "DayUpCrLimit"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "DayLowCrLimit"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LTUpCrLimit"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "LTLowCrLimit"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "PriceBandPer"
        tmpColumn.DataType = System.Type.GetType("System.Decimal")
        tmpGridTable.Columns.Add(tmpColumn)

    End Function

    ''' <summary>
    ''' All reads use offsets into the reply. With a 68-byte header, LTQ is at 72, ClosePrice at 100
    ''' and TradingUnit at 139, so the array must hold at least 68 + 82 = 150 bytes.
    ''' </summary>
    Private Sub FillData(ByRef ReplyArr() As Byte)
        Dim tmpColumn As DataColumn = New DataColumn()
        Dim offset As Integer
        Dim CurArrOffset As Integer

        offset = FldReply.TotSize

        ' Base of the detail block: 0 + 68 = 68.
        CurArrOffset = FldReplyDet.LTP + offset

        ' PriceDenom is taken from the series that was requested.
        IdxSeriesArr = FindSeriesId(TempSrId)

        ' Prices arrive as integers scaled by the series PriceDenom. For example, a raw 1005000
        ' with PriceDenom 10000 shows as 100.5000.
        lblLastTradePrice.Text = Format((GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.LTP, 4)) / Init.SeriesArr(IdxSeriesArr).PriceDenom, "#0.0000")
        lblLastTrdQty.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.LTQ, 4), "#0")

        ' A zero last-traded quantity replaces both the price and the quantity with "Not Traded".
        If Val(lblLastTrdQty.Text) = 0 Then
            lblLastTradePrice.Text = "Not Traded"
            lblLastTrdQty.Text = lblLastTradePrice.Text
        End If

        lblLifeTimeHighPrice.Text = Format((GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.LifeTimeHighPrice, 4)) / Init.SeriesArr(IdxSeriesArr).PriceDenom, "#0.0000")
        ' The 8 timestamp bytes are turned into text, formatted by GetTimeStr, and cut to their
        ' first 10 characters.
        lblLifeTimeHighDate.Text = Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, CurArrOffset + FldReplyDet.LifeTimeHighTimeStamp, 8), False), 1, 10)

        lblLifeTimeLowPrice.Text = Format((GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.LifeTimeLowPrice, 4)) / Init.SeriesArr(IdxSeriesArr).PriceDenom, "#0.0000")
        lblLifeTimeLowDate.Text = Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, CurArrOffset + FldReplyDet.LifeTimeLowTimeStamp, 8), False), 1, 10)
        ' The check compares the formatted label text through Val. A lifetime low above the
        ' lifetime high is read as no lifetime trade, so all four lifetime labels are overwritten.
        If Val(lblLifeTimeLowPrice.Text) > Val(lblLifeTimeHighPrice.Text) Then
            lblLifeTimeHighPrice.Text = "Never Traded"
            lblLifeTimeHighDate.Text = lblLifeTimeHighPrice.Text
            lblLifeTimeLowPrice.Text = lblLifeTimeHighPrice.Text
            lblLifeTimeLowDate.Text = lblLifeTimeHighPrice.Text
        End If

        lblClosePrice.Text = Format((GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.ClosePrice, 4) / Init.SeriesArr(IdxSeriesArr).PriceDenom), "#0.0000")
        lblPreClosePrice.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.PreviousClosePrice, 4) / Init.SeriesArr(IdxSeriesArr).PriceDenom, "#0.0000")
        lblBasePrice.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.BasePrice, 4) / Init.SeriesArr(IdxSeriesArr).PriceDenom, "#0.0000")
        ' Ceiling depth and tick size are shown unscaled.
        lblCeilingDepth.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.CeilingDepth, 4), "#0")
        ' Daily cap and price band arrive in hundredths of a percent. A raw 500 becomes 5.00.
        lblDailyCapPer.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.DailyCap, 4) / 100, "#0.00")
        lblPriceBandPer.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.PriceBand, 4) / 100, "#0.00")
        lblTickSize.Text = Format(GetNumberBoth(ReplyArr, CurArrOffset + FldReplyDet.TickSize, 4), "#0")

        ' Both text fields are 11 bytes, decoded as UTF-8 and passed through GetTrimmedStr32.
        lblPriceQuoFactor.Text = GetTrimmedStr32(System.Text.Encoding.UTF8.GetString(ReplyArr, CurArrOffset + FldReplyDet.PriceQuotationFactor, 11))
        lblTradingUnit.Text = GetTrimmedStr32(System.Text.Encoding.UTF8.GetString(ReplyArr, CurArrOffset + FldReplyDet.TradingUnit, 11))

        ' A zero daily cap shows dashes for the cap, its limits and the price band.
        ' CalcDailyCapPrice must run only after the close, previous close, cap and tick labels are
        ' filled, because it reads them back.
        If Val(lblDailyCapPer.Text) = 0 Then
            lblDailyCapPer.Text = "--"
            lblDailyCapHigh.Text = "High : --"
            lblDailyCapLow.Text = "Low : --"
            lblPriceBandPer.Text = "--"
        Else
            CalcDailyCapPrice()
        End If


    End Sub

    ''' <summary>
    ''' Works only from label text, not reply bytes; the result goes to lblDailyCapHigh and
    ''' lblDailyCapLow, and the returned value stays 0.
    ''' </summary>
    Public Function CalcDailyCapPrice() As Decimal
        Dim MidPrice As Decimal
        Dim DCUL, DCLL, DCPer As Decimal
        Dim TickSize As Decimal
        CalcDailyCapPrice = 0

        ' Init.CPCalcCompFlag picks the previous close as the centre of the band; otherwise the
        ' close price is used.
        If Init.CPCalcCompFlag Then
            MidPrice = Val(lblPreClosePrice.Text)
        Else
            MidPrice = Val(lblClosePrice.Text)
        End If

        DCPer = Val(lblDailyCapPer.Text)

        TickSize = Val(lblTickSize.Text)
        ' The tick label holds hundredths, so 5 becomes 0.05.
        TickSize = TickSize / 100

        ' A cap of 5 gives factors of 1.05 and 0.95 on the centre price.
        DCUL = MidPrice * (1 + (DCPer / 100))
        DCLL = MidPrice * (1 - (DCPer / 100))

        ' The upper limit is rounded down to a tick and the lower limit moved up to the next tick,
        ' so both stay inside the band. Example: mid 100.10 at 5% gives 105.105 and 95.095; with
        ' tick 5 (0.05) they become 105.10 and 95.10. A lower limit already on a tick stays, e.g.
        ' 95.00.
        If TickSize <> 0 Then
            ' For a remainder r, (tick - r) Mod tick is the distance up to the next tick, and it
            ' is 0 when r is 0. For 95.095, r = 0.045 and the step is 0.005.
            DCLL = DCLL + ((TickSize - (DCLL Mod TickSize)) Mod TickSize)
            DCUL = DCUL - (DCUL Mod TickSize)
        End If

        ' Both limits are formatted to four decimals, after a fixed prefix.
        lblDailyCapHigh.Text = "High : " & Format(DCUL, "#0.0000")
        lblDailyCapLow.Text = "Low : " & Format(DCLL, "#0.0000")

    End Function

    Private Sub frmMarketWatchQuery_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window position; the Load handler restores it with setFormPosition.
        Utility.getFormPosition(Me)
    End Sub

    Private Sub frmMarketWatchQuery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Utility.setFormPosition(Me)

        cmbProduct.DataSource = GetProdTable()
        cmbProduct.DisplayMember = "ProductCode"
        cmbProduct.ValueMember = "ProductId"
        ' Selects the first product in code order; the series list is then built only for a
        ' positive product id.
        cmbProduct.SelectedIndex = 0
        If cmbProduct.SelectedValue > 0 Then
            cmbSeries.DataSource = GetSeiresTable(cmbProduct.SelectedValue)
            cmbSeries.DisplayMember = "SeriesCode"
            cmbSeries.ValueMember = "SeriesId"
        End If
    End Sub

    ''' <summary>
    ''' Builds rows of SeriesCode and SeriesId for every Init.SeriesArr entry whose SeriesId is not
    ''' its default value.
    ''' </summary>
    Function FillSeriesGrid()
        Dim tmpDataRow As DataRow
        Dim i As Integer

        tmpGridTable.Rows.Clear()
        For i = 0 To Init.SeriesArr.GetLength(0) - 1
            If Init.SeriesArr(i).SeriesId <> Nothing Then
                tmpDataRow = tmpGridTable.NewRow
                tmpDataRow.Item("SeriesCode") = Init.SeriesArr(i).SeriesCode
                tmpDataRow.Item("SeriesId") = Init.SeriesArr(i).SeriesId
                tmpGridTable.Rows.Add(tmpDataRow)
            End If
        Next i

    End Function
    ''' <summary>
    ''' Blanks every result label and reports True.
    ''' </summary>
    Public Function Empty() As Boolean
        lblLastTrdQty.Text = ""
        lblLifeTimeHighPrice.Text = ""
        lblLifeTimeLowPrice.Text = ""
        lblClosePrice.Text = ""
        lblBasePrice.Text = ""
        lblDailyCapPer.Text = ""
        lblPriceQuoFactor.Text = ""
        lblTickSize.Text = ""
        lblLastTradePrice.Text = ""
        lblLifeTimeHighDate.Text = ""
        lblLifeTimeLowDate.Text = ""
        lblPreClosePrice.Text = ""
        lblCeilingDepth.Text = ""
        lblDailyCapHigh.Text = ""
        lblDailyCapLow.Text = ""
        lblPriceBandPer.Text = ""
        lblTradingUnit.Text = ""
        Return True
    End Function

    ''' <summary>
    ''' Each notice takes its message with Fetch. Only a master-common message whose 4 bytes at
    ''' offset 24 equal the reply id ends the wait in btnRefresh_Click. Other messages are fetched
    ''' and dropped.
    ''' </summary>
    Private Sub UMSRouteObj_UMSArrived(ByVal UMSType As Integer) Handles UMSRouteObj.UMSArrived
        Dim tmpReply As String = ""
        Dim RecArr() As Byte
        RecArr = UMSRouteObj.Fetch

        If UMSType = Init.UMSType.UDP_RCV_TYPE_MASTER_COMMON And GetNumber(RecArr, 24, 4) = PacketReplyId Then
            ExitFlag = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once the form is visible. It looks through the main window's MDI children for the
    ''' window titled ActiveWinName and copies its series into the combos before refreshing.
    ''' </summary>
    Private Sub frmMarketWatchQuery_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim tmpIdx As System.Data.DataColumn = New System.Data.DataColumn()
        Dim tmpForm As Form
        Dim tmpfrmMarketwatch As New frmMarketwatch
        Dim tmpfrmBBO As New frmMWBBO
        Dim FrmFlag As Boolean = False
        tmpfrmMarketwatch.Tag = "MW"

        For Each tmpForm In Start.MdiChildren
            If tmpForm.Name = "frmMarketwatch" Then
                tmpfrmMarketwatch = DirectCast(tmpForm, frmMarketwatch)
                If tmpfrmMarketwatch.Text = ActiveWinName Then
                    MarketWatchSeriesId = tmpfrmMarketwatch.SelectedSeriesId
                    ' The order matters: the product is set first, then the series list is rebuilt
                    ' for it, and only then is the series id selected. That id must exist in the
                    ' new list to be selected.
                    cmbProduct.SelectedValue = GetProductIdfromSeriesId(MarketWatchSeriesId)
                    cmbProduct_LostFocus(cmbProduct, New System.EventArgs)
                    cmbSeries.SelectedValue = MarketWatchSeriesId
                    FrmFlag = True
                    btnRefresh_Click(btnRefresh, New System.EventArgs)
                    Exit For
                End If
            ElseIf tmpForm.Name = "frmMWBBO" Then
                ' A BBO window offers its SeriesId in the same way that a market watch window
                ' offers SelectedSeriesId.
                tmpfrmBBO = DirectCast(tmpForm, frmMWBBO)
                If tmpfrmBBO.Text = ActiveWinName Then
                    MarketWatchSeriesId = tmpfrmBBO.SeriesId
                    cmbProduct.SelectedValue = GetProductIdfromSeriesId(MarketWatchSeriesId)
                    cmbProduct_LostFocus(cmbProduct, New System.EventArgs)
                    cmbSeries.SelectedValue = MarketWatchSeriesId
                    FrmFlag = True
                    btnRefresh_Click(btnRefresh, New System.EventArgs)
                    Exit For
                End If
            End If
        Next

        ' With no matching window, a refresh runs only if both combos already hold positive ids.
        If FrmFlag = False Then
            If cmbProduct.SelectedValue > 0 And cmbSeries.SelectedValue > 0 Then
                btnRefresh_Click(btnRefresh, New System.EventArgs)
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Applies the clsCustColor palette panel by panel. All result and caption labels in the status
    ''' panel share the heading colours. Returns True.
    ''' </summary>
    Public Function SetColor() As Boolean

        'Color For Current Panel
        Panel5.BackColor = clsCustColor.ActionHeaderBar_BackColor
        Label11.ForeColor = clsCustColor.Label_ForeColor
        Label11.BackColor = clsCustColor.Label_BackColor
        cmbProduct.ForeColor = clsCustColor.cmbBox_foreColor
        cmbProduct.BackColor = clsCustColor.cmbBox_BackColor
        Label12.ForeColor = clsCustColor.Label_ForeColor
        Label12.BackColor = clsCustColor.Label_BackColor
        cmbSeries.ForeColor = clsCustColor.cmbBox_foreColor
        cmbSeries.BackColor = clsCustColor.cmbBox_BackColor
        btnRefresh.ForeColor = clsCustColor.ActionButton_ForeColor
        btnRefresh.BackColor = clsCustColor.ActionButton_BackColor

        'Color for series Status Panel
        Panel2.BackColor = clsCustColor.MarketWatchQueryResult_BackColor
        Label14.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label14.BackColor = clsCustColor.Label_Heading_BackColor
        lblLastTrdQty.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblLastTrdQty.BackColor = clsCustColor.Label_Heading_BackColor
        Label24.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label24.BackColor = clsCustColor.Label_Heading_BackColor
        lblLastTradePrice.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblLastTradePrice.BackColor = clsCustColor.Label_Heading_BackColor
        Label2.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label2.BackColor = clsCustColor.Label_Heading_BackColor
        lblLifeTimeHighPrice.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblLifeTimeHighPrice.BackColor = clsCustColor.Label_Heading_BackColor
        Label22.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label22.BackColor = clsCustColor.Label_Heading_BackColor
        lblLifeTimeHighDate.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblLifeTimeHighDate.BackColor = clsCustColor.Label_Heading_BackColor
        Label3.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label3.BackColor = clsCustColor.Label_Heading_BackColor
        lblLifeTimeLowPrice.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblLifeTimeLowPrice.BackColor = clsCustColor.Label_Heading_BackColor
        Label20.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label20.BackColor = clsCustColor.Label_Heading_BackColor
        lblLifeTimeLowDate.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblLifeTimeLowDate.BackColor = clsCustColor.Label_Heading_BackColor
        Label4.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label4.BackColor = clsCustColor.Label_Heading_BackColor
        lblClosePrice.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblClosePrice.BackColor = clsCustColor.Label_Heading_BackColor
        Label19.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label19.BackColor = clsCustColor.Label_Heading_BackColor
        lblPreClosePrice.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblPreClosePrice.BackColor = clsCustColor.Label_Heading_BackColor
        Label5.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label5.BackColor = clsCustColor.Label_Heading_BackColor
        lblBasePrice.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblBasePrice.BackColor = clsCustColor.Label_Heading_BackColor
        Label18.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label18.BackColor = clsCustColor.Label_Heading_BackColor
        lblCeilingDepth.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblCeilingDepth.BackColor = clsCustColor.Label_Heading_BackColor
        lblDailyCapHigh.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblDailyCapHigh.BackColor = clsCustColor.Label_Heading_BackColor
        lblDailyCapLow.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblDailyCapLow.BackColor = clsCustColor.Label_Heading_BackColor
        Label6.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label6.BackColor = clsCustColor.Label_Heading_BackColor
        lblDailyCapPer.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblDailyCapPer.BackColor = clsCustColor.Label_Heading_BackColor
        Label17.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label17.BackColor = clsCustColor.Label_Heading_BackColor
        lblPriceBandPer.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblPriceBandPer.BackColor = clsCustColor.Label_Heading_BackColor
        Label7.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label7.BackColor = clsCustColor.Label_Heading_BackColor
        lblPriceQuoFactor.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblPriceQuoFactor.BackColor = clsCustColor.Label_Heading_BackColor
        Label16.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label16.BackColor = clsCustColor.Label_Heading_BackColor
        lblTradingUnit.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblTradingUnit.BackColor = clsCustColor.Label_Heading_BackColor
        Label8.ForeColor = clsCustColor.Label_Heading_ForeColor
        Label8.BackColor = clsCustColor.Label_Heading_BackColor
        lblTickSize.ForeColor = clsCustColor.Label_Heading_ForeColor
        lblTickSize.BackColor = clsCustColor.Label_Heading_BackColor

        'Color For Action Panel
        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        btnClose.ForeColor = clsCustColor.ActionButton_ForeColor
        btnClose.BackColor = clsCustColor.ActionButton_BackColor

        'Color For Response Panel
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor

        Return True
    End Function

    ''' <summary>
    ''' Builds a list of distinct products from the type "N" series, sorted by ProductCode. For
    ''' example, series with product ids 7, 7 and 3 give two rows.
    ''' </summary>
    Function GetProdTable() As DataTable
        Dim tmpProdTable As DataTable = New DataTable
        Dim tmpColumn As DataColumn = New DataColumn()
        Dim i As Integer
        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "ProductCode"
        tmpColumn.DataType = System.Type.GetType("System.String")
        tmpColumn.MaxLength = 20
        tmpProdTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn

        tmpColumn.ColumnName = "ProductId"
        tmpColumn.DataType = System.Type.GetType("System.Int32")
        tmpProdTable.Columns.Add(tmpColumn)

        '--------------------------------------------------
        Dim tmpDataRow As DataRow
        Dim dv As DataView
        Dim BoolFlag As Boolean
        For i = 0 To Init.SeriesArr.GetLength(0) - 1
            If Init.SeriesArr(i).SeriesType = "N" Then
                BoolFlag = False
                Dim tmpProdId As Integer = Init.SeriesArr(i).ProdId
                ' A linear scan of the rows already added skips a product id that is already
                ' listed.
                For Each tmpDataRow In tmpProdTable.Rows
                    If tmpDataRow.Item("ProductId") = tmpProdId Then
                        BoolFlag = True
                        Exit For
                    End If
                Next
                ' Products with an empty code are left out even when new.
                If BoolFlag = False And Init.SeriesArr(i).ProdCode <> "" Then
                    tmpDataRow = tmpProdTable.NewRow
                    tmpDataRow.Item("ProductCode") = Init.SeriesArr(i).ProdCode
                    tmpDataRow.Item("ProductId") = Init.SeriesArr(i).ProdId
                    tmpProdTable.Rows.Add(tmpDataRow)
                End If
            End If
        Next
        ' DataView.ToTable returns a copy in ProductCode order; an empty table is returned
        ' unsorted.
        If tmpProdTable.Rows.Count > 0 Then
            dv = New DataView(tmpProdTable, "", "ProductCode", DataViewRowState.CurrentRows)
            tmpProdTable = dv.ToTable
        End If
        Return tmpProdTable
    End Function


    ''' <summary>
    ''' Returns the type "N" series of one product in their Init.SeriesArr order, without sorting.
    ''' </summary>
    Function GetSeiresTable(ByVal ProdId As Integer) As DataTable
        Dim tmpTable As DataTable = New DataTable
        Dim tmpColumn As DataColumn = New DataColumn
        Dim i As Integer
        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "SeriesCode"
        tmpColumn.DataType = System.Type.GetType("System.String")
        tmpColumn.MaxLength = 20
        tmpTable.Columns.Add(tmpColumn)

        tmpColumn = New DataColumn
        tmpColumn.ColumnName = "SeriesId"
        tmpColumn.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpColumn)

        Dim tmpDataRow As DataRow
        For i = 0 To Init.SeriesArr.GetLength(0) - 1
            If Init.SeriesArr(i).ProdId = ProdId And Init.SeriesArr(i).SeriesType = "N" Then
                tmpDataRow = tmpTable.NewRow
                tmpDataRow.Item("SeriesCode") = Init.SeriesArr(i).SeriesCode
                tmpDataRow.Item("SeriesId") = Init.SeriesArr(i).SeriesId
                tmpTable.Rows.Add(tmpDataRow)
            End If
        Next i
        Return tmpTable
    End Function

    ''' <summary>
    ''' The series list is rebuilt when the product combo loses focus, not when its selection
    ''' changes. Shown calls this directly after setting the product. The new DataSource replaces
    ''' the previous series selection.
    ''' </summary>
    Private Sub cmbProduct_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.LostFocus
        If cmbProduct.SelectedValue > 0 Then
            cmbSeries.DataSource = GetSeiresTable(cmbProduct.SelectedValue)
            cmbSeries.DisplayMember = "SeriesCode"
            cmbSeries.ValueMember = "SeriesId"
        End If
    End Sub
End Class
