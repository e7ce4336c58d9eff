''' <summary>
''' Orders and their books: buy and sell order entry on the selected market watch row (F1/+ and
''' F2/-), the pending book (frmPendingOrders) and the books frmBook lists.
''' </summary>
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Buy entries, including the toolbar split button's main part, all pass "B"; OpenOrder
    ''' compares the side against "B" to choose which side's figures fill the order.
    ''' </summary>
    Private Sub PlaceBuyOrdersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlaceBuyOrdersToolStripMenuItem.Click, BuyOrderToolStripMenuItem.Click, ToolStripSplitButton1.ButtonClick
        OpenOrder("B"c)
    End Sub

    ''' <summary>
    ''' Sell has only menu entries here. "S", like any side other than "B", makes OpenOrder take the
    ''' buy side's quantity and price.
    ''' </summary>
    Private Sub PlaceSellOrdersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlaceSellOrdersToolStripMenuItem.Click, SellOrderToolStripMenuItem.Click
        OpenOrder("S"c)
    End Sub

    ''' <summary>
    ''' F1 and F2 anywhere; the keypad + and - on a market watch, where they type nothing.
    ''' </summary>
    Private Sub Start_OrderKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' OnMW counts both the ordinary and the delivery market watch, but not the delivery market
        ' picture (frmMWDCBBO). So only F1 and F2 open an order from that window; keypad + and -
        ' do not.
        Dim OnMW As Boolean = TypeOf ActiveMdiChild Is frmMarketwatch Or TypeOf ActiveMdiChild Is frmMarketwatchDC
        If e.KeyCode = Keys.F1 Or (e.KeyCode = Keys.Add And OnMW) Then
            OpenOrder("B"c)
        ElseIf e.KeyCode = Keys.F2 Or (e.KeyCode = Keys.Subtract And OnMW) Then
            OpenOrder("S"c)
        Else
            ' Other keys leave e.Handled unchanged and reach the active control as usual.
            Exit Sub
        End If
        ' Marking the key handled stops + or - from also being typed into the active market watch.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Order entry for the contract of the active market watch's selected row, filled with the
    ''' best opposite quantity and price (RequeryOrdPara); the delivery market watch opens the
    ''' delivery order entry. The contracts come with the log-on download; before it nothing opens.
    ''' </summary>
    Public Sub OpenOrder(ByVal Side As Char)
        ' The quantities and prices start at zero. The order is filled with whatever they hold
        ' after RequeryOrdPara.
        Dim SeriesId, BQty, SQty As Integer
        Dim BPrice, SPrice As Decimal

        ' MWArr is checked even for the delivery windows, so before the download no order window
        ' of either kind opens.
        If MWArr Is Nothing Then Exit Sub
        If TypeOf ActiveMdiChild Is frmMarketwatchDC Then
            Dim MWDC As frmMarketwatchDC = ActiveMdiChild
            ' Without a selected row the delivery watch opens nothing, unlike the ordinary watch
            ' below, which opens an unfilled order.
            If MWDC.MainGrid.ActiveSheet.ActiveRowIndex = -1 Then Exit Sub
            ' The column is found through MWDCColArr's current index, so the contract id is still
            ' read after the columns are reordered. Appending "" turns an empty cell into "",
            ' which Val makes 0.
            SeriesId = Val(MWDC.MainGrid.ActiveSheet.Cells(MWDC.MainGrid.ActiveSheet.ActiveRowIndex, MWDCColArr(frmMarketwatchDC.cMainGrid.ContractId).ColCurrIdx).Value & "")
            MWDC.RequeryOrdPara(Side, SeriesId, BQty, BPrice, SQty, SPrice)
            Dim OrdDC As New frmOrderDC
            OrdDC.FormType = Side
            OrdDC.FillSeriesId = SeriesId
            OrdDC.MdiParent = Me
            OrdDC.Show()
            ' The input controls are set after Show. A buy takes the sell side's figures and a
            ' sell the buy side's: with Side "B", SQty 50 and SPrice 101.25, the order shows 50 at
            ' 101.25.
            OrdDC.ipOrdQty.Value = IIf(Side = "B", SQty, BQty)
            OrdDC.ipOrdPrice.Value = IIf(Side = "B", SPrice, BPrice)
            Exit Sub
        End If
        ' The delivery market picture fills the order from its active depth row.
        If TypeOf ActiveMdiChild Is frmMWDCBBO Then
            Dim BBO As frmMWDCBBO = ActiveMdiChild
            ' Unlike the delivery watch, this window supplies the contract itself, and
            ' setOrderProp fills the already shown form from the active depth row.
            Dim OrdDC As New frmOrderDC With {.FormType = Side, .FillSeriesId = BBO.SeriesId, .MdiParent = Me}
            OrdDC.Show()
            BBO.setOrderProp(OrdDC)
            Exit Sub
        End If

        ' Any other active child, or none, still opens an order of the chosen side, with no
        ' contract filled.
        Dim Ord As New frmOrder
        Ord.FormType = Side
        If TypeOf ActiveMdiChild Is frmMarketwatch Then
            Dim MW As frmMarketwatch = ActiveMdiChild
            ' The order keeps its market watch even when no row is selected.
            Ord.frmMWW = MW
            If MW.MainGrid.ActiveSheet.ActiveRowIndex <> -1 Then
                SeriesId = Val(MW.MainGrid.ActiveSheet.Cells(MW.MainGrid.ActiveSheet.ActiveRowIndex, MWColArr(frmMarketwatch.cMainGrid.ContractId).ColCurrIdx).Value & "")
                MW.RequeryOrdPara(Side, SeriesId, BQty, BPrice, SQty, SPrice)
                Ord.FillSeriesId = SeriesId
                ' Here the fill values are set before Show, through the Fill properties rather
                ' than the input controls.
                Ord.FillQty = IIf(Side = "B", SQty, BQty)
                Ord.FillPrice = IIf(Side = "B", SPrice, BPrice)
            End If
        End If
        Ord.MdiParent = Me
        ' The background picture is sent back before the order shows, so that it does not cover
        ' the new window.
        PictureBox1.SendToBack()
        Ord.Show()
        Ord.BringToFront()
    End Sub

    ''' <summary>
    ''' The books read their contracts from SeriesArr (SeriesDCArr), which the log-on download fills.
    ''' </summary>
    Private Sub PendingOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PendingOrderToolStripMenuItem.Click, OrdersToolStripMenuItem.Click, ToolStripButton3.ButtonClick, MnuRepPendOrd.Click
        ' Only SeriesArr is checked, so the pending book opens even when MWArr is empty.
        If SeriesArr Is Nothing Then Exit Sub
        frmPendingOrders.MdiParent = Me
        PictureBox1.SendToBack()
        frmPendingOrders.BringToFront()
        frmPendingOrders.Dock = DockStyle.None
        frmPendingOrders.StartPosition = FormStartPosition.CenterScreen
        frmPendingOrders.Show()
        frmPendingOrders.WindowState = FormWindowState.Normal
    End Sub

    Private Sub RetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RetToolStripMenuItem.Click, ReturnedOrdersToolStripMenuItem.Click, ToolStripButton2.ButtonClick, MnuRepRetOrd.Click
        OpenBook(frmBook.eBook.Returned)
    End Sub

    Private Sub TradeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TradeToolStripMenuItem.Click, TradeBookToolStripMenuItem.Click, ToolStripButton4.ButtonClick, MnuRepTradeBook.Click
        OpenBook(frmBook.eBook.TradeBook)
    End Sub

    Private Sub tsPendInstOrd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPendInstOrd.Click, StopLossOrdersToolStripMenuItem.Click, MnuRepPendInstOrd.Click
        OpenBook(frmBook.eBook.InstPending)
    End Sub

    Private Sub tsRetInstOrd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsRetInstOrd.Click, ReturnedInstOrdersToolStripMenuItem.Click, MnuRepRetInstOrd.Click
        OpenBook(frmBook.eBook.InstReturned)
    End Sub

    Private Sub DCOrderBookPendingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DCOrderBookPendingToolStripMenuItem.Click
        OpenBook(frmBook.eBook.DCPending)
    End Sub

    Private Sub DCOrderBookReturnedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DCOrderBookReturnedToolStripMenuItem.Click
        OpenBook(frmBook.eBook.DCReturned)
    End Sub

    Private Sub DCTradeBookToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DCTradeBookToolStripMenuItem1.Click
        OpenBook(frmBook.eBook.DCTradeBook)
    End Sub

    Private Sub SpreadOrderBookPendingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpreadOrderBookPendingToolStripMenuItem.Click, SpreadOrderBookPendingToolStripMenuItem1.Click
        OpenBook(frmBook.eBook.SpreadPending)
    End Sub

    Private Sub SpreadTradeBookToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpreadTradeBookToolStripMenuItem.Click, SpreadTradeBookToolStripMenuItem1.Click
        OpenBook(frmBook.eBook.SpreadTrades)
    End Sub

    Private Sub MnuRepSubErrorRect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepSubErrorRect.Click
        OpenBook(frmBook.eBook.ErrorRect)
    End Sub

    ''' <summary>
    ''' Position transfers, like their entries in the Futures menu, are kept by nothing here.
    ''' </summary>
    Private Sub MnuRepPositionTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRepPositionTransfer.Click
        ' Every "&" is removed, so mnemonic markers do not appear in the message title.
        OpenMyMsgBox(CType(sender, ToolStripMenuItem).Text.Replace("&", ""), "Not available in this workstation.")
    End Sub

    Private Sub BatchEntryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BatchEntryToolStripMenuItem.Click
        OpenBook(frmBook.eBook.Batch)
    End Sub

    ''' <summary>
    ''' An open window of the book comes to the front; otherwise a new one opens.
    ''' </summary>
    Public Sub OpenBook(ByVal Book As frmBook.eBook)
        Dim BookForm As frmBook = Nothing
        ' The delivery books need SeriesDCArr as well. The range test covers every eBook value
        ' from DCPending to DCTradeBook, so any book declared between them is also refused until
        ' SeriesDCArr is filled.
        If SeriesArr Is Nothing Or (SeriesDCArr Is Nothing And Book >= frmBook.eBook.DCPending And Book <= frmBook.eBook.DCTradeBook) Then Exit Sub
        For Each Child As Form In Me.MdiChildren
            ' The loop does not stop at the first match. If two windows of one book are open, the
            ' last in MdiChildren is the one brought forward.
            If TypeOf Child Is frmBook AndAlso CType(Child, frmBook).Book = Book Then BookForm = Child
        Next
        ' Only a book with no open window gets a new frmBook, so repeated clicks reuse one window.
        If BookForm Is Nothing Then BookForm = New frmBook(Book)
        BookForm.MdiParent = Me
        PictureBox1.SendToBack()
        BookForm.BringToFront()
        BookForm.Dock = DockStyle.None
        BookForm.StartPosition = FormStartPosition.CenterScreen
        BookForm.Show()
        BookForm.WindowState = FormWindowState.Normal
    End Sub

End Class
