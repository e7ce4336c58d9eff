Imports System.IO

''' <summary>
''' The pending order book: the orders of DL_PEND_ORD.dat and DL_PEND_SL_ORD.dat (the download's,
''' and those placed since), one row each in cMainGrid order. Change modifies the active row's
''' order (frmOrderMod), Remove cancels it, Remove All cancels every order (RemoveData); the files
''' are then written again from the grid (SaveToFile).
''' </summary>
Partial Public Class frmPendingOrders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one table column per cMainGrid name except TotCols. Enum.GetNames lists names in value
    ''' order, so cMainGrid values also index the grid columns. Quantity and RetentionDays are
    ''' Integer, Price and Protection are Decimal, and every other column is String.
    ''' </summary>
    Private Sub frmPendingOrders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Utility.setFormPosition(Me)
        SetColor()
        For Each ColName As String In [Enum].GetNames(GetType(cMainGrid))
            If ColName = "TotCols" Then Continue For
            tmpTable.Columns.Add(ColName, IIf(ColName = "Quantity" Or ColName = "RetentionDays", GetType(Integer), IIf(ColName = "Price" Or ColName = "Protection", GetType(Decimal), GetType(String))))
        Next
        MainGrid.Sheets(0).DataSource = tmpTable
        MainGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        ConfMainGrid()
        ' Resets the column memory used by the type-ahead search.
        LastCol = 0
        FillGrid()
    End Sub

    Private Sub frmPendingOrders_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        MainGrid.Focus()
    End Sub

    Private Sub frmPendingOrders_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Utility.getFormPosition(Me)
    End Sub

    Private Sub frmPendingOrders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Reads both pending files into the grid. The regular line is SeriesId|OrgQty|PendQty|Price|
    ''' Days|B/S|OrdType|OrderId|Retention|Client|ClientType|RRFlag|Time, the stop-loss line
    ''' SeriesId|OrgQty|PendQty|Price|Trigger|Retention|Days|OrdType|B/S|ClientType|OrderId|Client|
    ''' Time (the layouts SaveToFile writes); prices are scaled by the series' PriceDenom.
    ''' </summary>
    Public Sub FillGrid()
        ' The table is rebuilt from scratch on every call. Missing files and lines with fewer than
        ' 13 fields are skipped.
        tmpTable.Rows.Clear()
        For Each FileName As String In New String() {"DL_PEND_ORD.dat", "DL_PEND_SL_ORD.dat"}
            If Not File.Exists(PathStr & "\" & FileName) Then Continue For
            For Each Line As String In File.ReadAllLines(PathStr & "\" & FileName)
                Dim F() As String = Line.Split("|"c)
                If F.Length < 13 Then Continue For
                Dim SL As Boolean = (FileName = "DL_PEND_SL_ORD.dat")
                Dim SeriesId As Integer = Val(F(0))
                Dim SIdx As Integer = Utility.FindSeriesArrIndex(SeriesId)
                ' A series missing from SeriesArr gets a denominator of 1 and leaves its
                ' descriptive columns empty.
                Dim Denom As Integer = If(SIdx = -1, 1, SeriesArr(SIdx).PriceDenom)
                Dim NewRow As DataRow = tmpTable.NewRow
                NewRow("BuySell") = IIf(F(IIf(SL, 8, 5)) = "B", "Buy", "Sell")
                If SIdx <> -1 Then
                    NewRow("Symbol") = SeriesArr(SIdx).SeriesCode
                    NewRow("ProductCode") = SeriesArr(SIdx).ProdCode
                    NewRow("AssetCode") = Utility.GetAssetCode(SeriesArr(SIdx).ProdId)
                    NewRow("Maturity") = SeriesArr(SIdx).ContractMonth
                    NewRow("CallPut") = SeriesArr(SIdx).Call_Put
                    NewRow("StrikePrice") = IIf(SeriesArr(SIdx).StrikePrice = 0, "", Format(SeriesArr(SIdx).StrikePrice, "0.00"))
                End If
                NewRow("Quantity") = Val(F(2))
                NewRow("Price") = Val(F(3)) / Denom
                ' Protection holds the trigger price for stop-loss orders and 0 for regular
                ' orders. RRFlag exists only in the regular layout.
                NewRow("Protection") = IIf(SL, Val(F(4)) / Denom, 0)
                NewRow("Retention") = F(IIf(SL, 5, 8))
                NewRow("RetentionDays") = Val(F(IIf(SL, 6, 4)))
                NewRow("OrderId") = F(IIf(SL, 10, 7))
                NewRow("OrderType") = Utility.GetOrderTypeName(F(IIf(SL, 7, 6)), False)
                NewRow("ClientType") = F(IIf(SL, 9, 10))
                NewRow("Client") = F(IIf(SL, 11, 9))
                NewRow("RRFlag") = IIf(SL, "", F(11))
                NewRow("Time") = F(12)
                NewRow("SeriesId") = SeriesId.ToString
                NewRow("OrderTypeInit") = F(IIf(SL, 7, 6))
                tmpTable.Rows.Add(NewRow)
            Next
        Next
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, tmpTable.Rows.Count & " Pending Order(s)")
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        FillGrid()
    End Sub

    ''' <summary>
    ''' frmOrderMod modifies the active row's order; once the server accepts, the row, CLRM and the
    ''' files take the new values.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click
        If MainGrid.ActiveSheet.RowCount = 0 Or MainGrid.ActiveSheet.ActiveRowIndex = -1 Then Exit Sub
        ' The grid allows sorting, so the active row's position may not match its place in
        ' tmpTable. The row is therefore found again by OrderId after the dialog closes.
        CurrRow = MainGrid.ActiveSheet.ActiveRowIndex
        frmOrderMod.ModiFormRef = Me
        frmOrderMod.ShowDialog()
        If frmOrderMod.ConfFlag Then
            For Each tmpRow As DataRow In tmpTable.Rows
                If tmpRow("OrderId").ToString = MainGrid.ActiveSheet.Cells(CurrRow, cMainGrid.OrderId).Text Then
                    tmpRow("Quantity") = CInt(frmOrderMod.ipOrdQty.Value)
                    tmpRow("Price") = CDec(frmOrderMod.ipOrdPrice.Value)
                    tmpRow("Protection") = CDec(frmOrderMod.ipProtPrice.Value)
                    tmpRow("Retention") = frmOrderMod.cmbRetention.Text.Trim
                    ' The number of days is kept only for GTD and is 0 otherwise.
                    tmpRow("RetentionDays") = IIf(frmOrderMod.cmbRetention.SelectedIndex = frmOrder.eRetentionType.GTD, CInt(frmOrderMod.ipNoDays.Value), 0)
                    Exit For
                End If
            Next
            ' CLRM is updated before the files are written from the table.
            UpdateCLRM_Order_Update()
            SaveToFile()
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, eFBStatus.eFBStatus_Success, frmOrderMod.lblReplyText.Text)
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If MainGrid.ActiveSheet.RowCount = 0 Or MainGrid.ActiveSheet.ActiveRowIndex = -1 Then Exit Sub
        RemoveData()
        SaveToFile()
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        ' Runs from the last row up, so a removed row does not shift the indices still to be
        ' visited. The files are written once, after the loop.
        For Row As Integer = MainGrid.ActiveSheet.RowCount - 1 To 0 Step -1
            ' A window closed while waiting for a reply sends no further requests.
            If Me.IsDisposed Then Exit For
            MainGrid.ActiveSheet.ActiveRowIndex = Row
            RemoveData()
        Next
        SaveToFile()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        printopts.PrintSelection(Me, MainGrid)
    End Sub

    Private Sub MnuMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMark.Click, MnuExpToxlswithHD.Click, ExportToXmlToolStripMenuItem.Click, ExportToCSVToolStripMenuItem.Click, ExportToPDFToolStripMenuItem.Click, ExportToHTMLToolStripMenuItem.Click
        frmQR_ClientwisePosition.ExportGrid(sender, FormName, MainGrid, tmpTable)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The link text toggles, and auto-filter is on exactly while the link reads "Remove
        ' Filter".
        LinkLabel1.Text = IIf(LinkLabel1.Text = "Apply Filter", "Remove Filter", "Apply Filter")
        MainGrid.ActiveSheet.Columns(0, MainGrid.ActiveSheet.Columns.Count - 1).AllowAutoFilter = (LinkLabel1.Text = "Remove Filter")
    End Sub

    Private Sub MainGrid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MainGrid.KeyPress
        frmQR_ClientwisePosition.SearchKey(MainGrid, tmpTable, lblSearch, e.KeyChar)
    End Sub

    Private Sub MainGrid_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles MainGrid.LeaveCell
        ' The search text is cleared only on moving to another column, so typed characters keep
        ' building one search within a column.
        If LastCol = e.NewColumn Then Exit Sub
        lblSearch.Text = ""
        LastCol = e.NewColumn
    End Sub

End Class
