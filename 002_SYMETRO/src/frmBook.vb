Imports System.IO

''' <summary>
''' The order and trade books that no form of the program shows: the returned orders, the trade
''' book, the institutional, delivery and spread books and the error rectifications. One window
''' lists the lines of the book's files, as the download, Start.PendingOrderUpdates.vb and
''' Start.LogOn.vb keep them, a column per field (Maps: the field of each column in each file, -1
''' for none); the spread books list their tables of the spread-order database. Refresh reads them
''' again.
''' </summary>
Public Class frmBook
    Inherits frmQR_Base

    ''' <summary>
    ''' BookCaption indexes its array by this enum's value, so a new member needs its caption at the
    ''' same position.
    ''' </summary>
    Public Enum eBook
        Returned
        TradeBook
        InstPending
        InstReturned
        DCPending
        DCReturned
        DCTradeBook
        ErrorRect
        SpreadPending
        SpreadTrades
        Batch
    End Enum

    Const RetCols As String = "Contract|C,Buy/Sell|S,Order Quantity|I,Pending Quantity|I,Price|R,Trigger Price|R,Reason|I,Retention|S,Days|I,Order Type|S,Order Id|S,Client Type|S,Client Code|S,Time|S"
    Const TradeCols As String = "Contract|C,Trade Id|S,Buy/Sell|S,Quantity|I,Price|R,Order Id|S,Client Type|S,Client Code|S,Order Type|S,Status|S,Trade Time|S,Order Time|S,Date|S"
    ''' <summary>
    ''' Entry c is the file field shown in grid column c, -1 leaving it empty: column 1 (Buy/Sell)
    ''' comes from field 8, column 5 (Trigger Price) stays empty.
    ''' </summary>
    Shared ReadOnly RetMap() As Integer = {0, 8, 1, 2, 3, -1, 4, 5, 6, 9, 10, 7, 11, 12}
    ''' <summary>
    ''' Thirteen entries for the thirteen trade columns; the trade and DC trade books both use it.
    ''' </summary>
    Shared ReadOnly TradeMap() As Integer = {0, 1, 10, 2, 3, 5, 9, 8, 11, 12, 6, 7, 13}

    Public Book As eBook
    Dim Files() As String
    Dim Maps()() As Integer
    Dim SelStr As String = ""
    Dim DCFlag As Boolean
    Friend WithEvents btnSubmit As Button

    Public Sub New(ByVal PassBook As eBook)
        MyBase.New(BookCaption(PassBook), BookCols(PassBook).Split(","c))
        Book = PassBook
        ' Makes PriceDenom and ContractCode look series up in SeriesDCArr instead of SeriesArr.
        DCFlag = (Book = eBook.DCPending Or Book = eBook.DCReturned Or Book = eBook.DCTradeBook)
        Select Case Book
            Case eBook.Returned
                Files = {RetOrdFileName, RetStockLSFileName}
                ' Files and Maps pair by index: RetStockLSFileName's lines take their own map,
                ' with Buy/Sell from field 9.
                Maps = {RetMap, New Integer() {0, 9, 1, 2, 3, 4, 5, 6, 7, 8, 11, 10, 12, 13}}
            Case eBook.TradeBook, eBook.DCTradeBook
                Files = {If(DCFlag, TradeFileDCName, TradeFileName)}
                Maps = {TradeMap}
            Case eBook.InstPending
                Files = {PendInstOrdFileName}
                Maps = {New Integer() {0, 6, 1, 2, 3, 5, 11, 8, 7, 9, 10, 12}}
            Case eBook.InstReturned
                Files = {RetInstOrdFileName}
                Maps = {New Integer() {0, 9, 1, 2, 3, 4, 6, 8, 7, 10, 11}}
            Case eBook.DCPending
                Files = {PendOrdDCFileName}
                Maps = {New Integer() {0, 5, 1, 2, 3, 4, 6, 7, 8, 9, 10, 12}}
                ' Change and Remove appear only on the pending DC book; their handlers are in
                ' frmBook.Delivery.vb.
                btnChange = New Button With {.Text = "&Change", .Location = New Point(79, 6), .Size = BtnPrint.Size}
                btnRemove = New Button With {.Text = "&Remove", .Location = New Point(149, 6), .Size = BtnPrint.Size}
                Panel3.Controls.AddRange({btnChange, btnRemove})
            Case eBook.DCReturned
                Files = {RetOrdFileDCName}
                Maps = {RetMap}
            Case eBook.ErrorRect
                Files = {ErrorRectFileName}
                Maps = {New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8}}
            Case eBook.SpreadPending
                ' The spread books set SelStr and leave Files and Maps Nothing; FillData tests
                ' SelStr first, so the file loop never sees them.
                SelStr = "SELECT * FROM SpreadOrders WHERE RemQty > 0 AND NOT DelFlag"
            Case eBook.SpreadTrades
                SelStr = "SELECT * FROM OrderLog WHERE TradeQty > 0"
            Case eBook.Batch
                ' The name is taken from the current date when the window is built.
                Files = {BatchFileName()}
                Maps = {New Integer() {0, 1, 2, 3, 4, 5, 6, 7}}
                btnSubmit = New Button With {.Text = "Su&bmit", .Location = New Point(79, 6), .Size = BtnPrint.Size}
                Panel3.Controls.Add(btnSubmit)
        End Select
        ' Start.ReReadRetPendOrdFile refreshes the open book through its btnRefresh.
        btnQuery.Name = "btnRefresh"
        btnQuery.Text = "Refre&sh"
    End Sub

    Private Shared Function BookCaption(ByVal PassBook As eBook) As String
        ' Indexed by the enum value, so the order of captions must follow eBook's.
        Return New String() {"Returned Orders", "Trade Book", "Inst. Orders (Pending)", "Inst. Orders (Returned)", "Order Book (Pending) (DC)", _
            "Order Book (Returned) (DC)", "Trade Book (DC)", "Submitted Error Rectifications", "Spread Order Book (Pending)", "Spread Trade Book", "Batch Order Entry"}(PassBook)
    End Function

    Private Shared Function BookCols(ByVal PassBook As eBook) As String
        Select Case PassBook
            ' Both returned books share one column set, and so RetMap.
            Case eBook.Returned, eBook.DCReturned : Return RetCols
            Case eBook.TradeBook, eBook.DCTradeBook : Return TradeCols
            Case eBook.InstPending : Return "Contract|C,Buy/Sell|S,Quantity|I,Price|R,Trigger Price|R,Days|I,Order Type|S,Order Id|S,Client Type|S,Client Code|S,Time|S,Date|S"
            Case eBook.InstReturned : Return "Contract|C,Buy/Sell|S,Quantity|I,Price|R,Trigger Price|R,Reason|I,Days|I,Order Type|S,Order Id|S,Client Code|S,Time|S"
            Case eBook.DCPending : Return "Contract|C,Buy/Sell|S,Order Quantity|I,Pending Quantity|I,Price|R,Days|I,Order Type|S,Order Id|S,Retention|S,Client Code|S,Client Type|S,Time|S"
            Case eBook.Batch : Return "Contract|C,Buy/Sell|S,Quantity|I,Price|R,Retention|S,Days|I,Client Type|S,Client Code|S"
            Case eBook.ErrorRect : Return "Contract|C,Trade Id|S,Quantity|I,Price|R,Client Code|S,New Client Code|S,Time|S,Client Type|S,Status|S"
        End Select
        ' The spread books get one placeholder column, which FillFromDatabase clears and replaces
        ' with the table's own columns.
        Return "Order Id|S"
    End Function

    Protected Overrides Sub FillData()
        If SelStr <> "" Then
            ' Database books read no files.
            FillFromDatabase()
            Exit Sub
        End If
        For FIdx As Integer = 0 To Files.Length - 1
            ' A missing file adds nothing, so a book with no files shows empty.
            If Not File.Exists(PathStr & "\" & Files(FIdx)) Then Continue For
            For Each Line As String In File.ReadAllLines(PathStr & "\" & Files(FIdx))
                Dim F() As String = Line.Split("|"c)
                ' Blank lines and lines of a single field are skipped.
                If F.Length < 2 Then Continue For
                Dim NewRow As DataRow = tmpTable.NewRow
                For c As Integer = 0 To Maps(FIdx).Length - 1
                    Dim Fld As Integer = Maps(FIdx)(c)
                    ' A field a short line lacks leaves its cell empty instead of throwing.
                    If Fld = -1 OrElse Fld >= F.Length Then Continue For
                    Select Case tmpTable.Columns(c).DataType.Name
                        ' Prices are divided by the series' PriceDenom, the series id always
                        ' coming from field 0: 12550 with 100 gives 125.5.
                        Case "Decimal" : NewRow(c) = Val(F(Fld)) / PriceDenom(Val(F(0)))
                        Case "Int32" : NewRow(c) = Val(F(Fld))
                        ' Column 0 always shows the contract code of field 0 (the bare number when
                        ' the series is unknown); other text fields are trimmed.
                        Case Else : NewRow(c) = If(c = 0, ContractCode(Val(F(0))), Trim(F(Fld)))
                    End Select
                Next
                tmpTable.Rows.Add(NewRow)
            Next
        Next
    End Sub

    ''' <summary>The day's batch of orders (frmOrder's Submit to Batch); log-on empties it.</summary>
    Public Shared Function BatchFileName() As String
        ' Day and month are unpadded numbers, so each calendar day has its own batch file.
        Return "BatchERT_Daily_" & Now.Day & "_" & Now.Month & "_" & Now.Year & ".txt"
    End Function

    ''' <summary>
    ''' Each order of the batch goes out through an order entry filled with it; the orders the
    ''' server refuses stay in the batch.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim Kept As String = ""
        ' Without the day's file there is nothing to submit.
        If Not File.Exists(PathStr & "\" & Files(0)) Then Exit Sub
        For Each Line As String In File.ReadAllLines(PathStr & "\" & Files(0))
            Dim F() As String = Line.Split("|"c)
            ' Fields follow the Batch columns: series, buy/sell form type, quantity, scaled price,
            ' retention, days, client type, client code.
            Dim Ord As New frmOrder With {.FillSeriesId = Val(F(0)), .FormType = F(1), .FillQty = Val(F(2)), .FillPrice = Val(F(3)) / PriceDenom(Val(F(0))), .MdiParent = MdiParent}
            Ord.Show()
            Ord.cmbRetention.Text = F(4)
            If Val(F(5)) > 0 Then Ord.ipNoDays.Value = Val(F(5))
            Ord.cmbClientType.Text = F(6)
            Ord.ipClientCode.Text = F(7)
            ' The order goes out through the form's Limit button; a green reply label counts as
            ' accepted.
            Ord.btnLimit.PerformClick()
            ' Only lines without a green reply are kept for the rewrite.
            If Ord.lblReplyText.ForeColor <> Color.Green Then Kept &= Line & vbNewLine
            Ord.Close()
        Next
        ' Rewriting with the kept lines drops the accepted orders; the refresh then shows what is
        ' left.
        File.WriteAllText(PathStr & "\" & Files(0), Kept)
        btnQuery.PerformClick()
    End Sub

    Private Function PriceDenom(ByVal SeriesId As Integer) As Integer
        Dim Idx As Integer = If(DCFlag, FindSeriesDCArrIndex(SeriesId), FindSeriesArrIndex(SeriesId))
        ' An unknown series gives a denominator of 1, so its prices show unscaled.
        If Idx = -1 Then Return 1
        Return If(DCFlag, SeriesDCArr(Idx).PriceDenom, SeriesArr(Idx).PriceDenom)
    End Function

    Private Function ContractCode(ByVal SeriesId As Integer) As String
        Dim Idx As Integer = If(DCFlag, FindSeriesDCArrIndex(SeriesId), FindSeriesArrIndex(SeriesId))
        ' An unknown series shows its id as text.
        If Idx = -1 Then Return SeriesId.ToString
        Return If(DCFlag, SeriesDCArr(Idx).SeriesCode, SeriesArr(Idx).SeriesCode)
    End Function

    ''' <summary>
    ''' The spread books: the rows of their table in the spread-order database (Init.Cn), as
    ''' frmOrderSpread and Utility.MatchSpreadOrder keep them.
    ''' </summary>
    Private Sub FillFromDatabase()
        Dim DBTable As New DataTable
        Try
            ' Reads through the spread-order connection Cn; on any error a message box appears and
            ' the grid keeps its earlier contents.
            Dim Adapter As New OleDb.OleDbDataAdapter(SelStr, Cn)
            Adapter.Fill(DBTable)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, FormName)
            Exit Sub
        End Try
        ' The base form's columns are dropped so that Merge brings in the database table's columns
        ' as well as its rows.
        tmpTable.Columns.Clear()
        tmpTable.Merge(DBTable)
        ' The grid is bound again and set up anew, since its columns have changed.
        MainGrid.Sheets(0).DataSource = tmpTable
        ConfMainGrid()
    End Sub

End Class
