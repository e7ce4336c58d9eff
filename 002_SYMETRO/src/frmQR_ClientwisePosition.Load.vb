' Sets up a client-wise position query form. On load it registers one message type with the
' message bridge, builds an in-memory table of 16 position fields, binds that table to MainGrid
' and styles the grid. ConfMainGrid addresses grid columns by index, so its layout only lines up
' when it runs after the binding and the table keeps its column order. FillCmbGroupId reads a
' pipe-delimited groups file, but only when the current trade id equals the default member id.
' ConfSpreadGrid gives SpreadGrid a separate layout with grouped two-row headers. Both grid
' layouts lock every column, so the grids display data but do not accept edits.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.IO

Partial Public Class frmQR_ClientwisePosition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: position and colours, then message routing, then table schema,
    ''' binding and grid layout, then the group file. The status prompt is written last, after
    ''' everything else is set up.
    ''' </summary>
    Private Sub frmQR_ClientwisePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Utility.setFormPosition(Me)
        SetColor()
        Dim tmpCol As New DataColumn()
        btnQrySel.Visible = False
        ' The client-wise position response type is registered on the form's route object before
        ' that object is added to the bridge's route register, so the object already carries the
        ' type when it joins the register.
        UMSRouteObj.RegisterUMSType(eUMSMessages.QN_CM_QUERY_RES_CLIENT_WISE_POSITION)
        Init.MITAREN_MsgBridge.UMSRouteRegister.Add(Me.UMSRouteObj)
        ' A fresh DataColumn is created before each field because a column object that already
        ' belongs to tmpTable cannot be added to it a second time.
        tmpCol = New DataColumn()

        ' The order in which columns are added fixes their grid indices: GroupId 0, ClientCode 1,
        ' Symbol 2, ProductCode 3, AssetCode 4, Maturity 5, CallPut 6, StrikePrice 7,
        ' TotBuyQuantity 8, BuyQuantity 9, TotSellQuantity 10, SellQuantity 11, NetQuantity 12,
        ' BlockedQty 13, SeriesId 14, RemQty 15. Inserting or reordering a column here shifts
        ' every header, width and cell type that ConfMainGrid assigns by index.
        tmpCol.ColumnName = "GroupId"
        tmpCol.DataType = System.Type.GetType("System.String")
        tmpCol.MaxLength = 10
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "ClientCode"
        tmpCol.DataType = System.Type.GetType("System.String")
        ' MaxLength applies to string columns, and storing a longer value in a row raises an
        ' exception. For example, a 26-character client code is rejected under this limit of 25.
        tmpCol.MaxLength = 25
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "Symbol"
        tmpCol.DataType = System.Type.GetType("System.String")
        tmpCol.MaxLength = 40
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "ProductCode"
        tmpCol.DataType = System.Type.GetType("System.String")
        tmpCol.MaxLength = 20
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "AssetCode"
        tmpCol.DataType = System.Type.GetType("System.String")
        tmpCol.MaxLength = 20
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "Maturity"
        ' Maturity is the only DateTime field, so it gets no MaxLength. It is bound to grid column
        ' 5, which ConfMainGrid labels but gives no date cell type.
        tmpCol.DataType = System.Type.GetType("System.DateTime")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "CallPut"
        tmpCol.DataType = System.Type.GetType("System.String")
        tmpCol.MaxLength = 10
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "StrikePrice"
        ' Strike price is stored as text of up to 12 characters. Grid column 7 therefore shows it
        ' as text, with only a right-aligned header and no numeric format.
        tmpCol.DataType = System.Type.GetType("System.String")
        tmpCol.MaxLength = 12
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "TotBuyQuantity"
        ' The quantity fields from here through BlockedQty are Int32. Their grid columns 8 to 13
        ' use number cell types with 0 decimals and a maximum of 999999.
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "BuyQuantity"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "TotSellQuantity"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "SellQuantity"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "NetQuantity"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "BlockedQty"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        ' SeriesId and RemQty stay in the table and travel with each row, but ConfMainGrid hides
        ' grid columns 14 and 15.
        tmpCol.ColumnName = "SeriesId"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        tmpCol = New DataColumn()
        tmpCol.ColumnName = "RemQty"
        tmpCol.DataType = System.Type.GetType("System.Int32")
        tmpTable.Columns.Add(tmpCol)

        '-- Data source assigned to the MainGrid
        MainGrid.Sheets(0).DataSource = tmpTable
        ' A column index of -1 applies the auto-sort setting to every column. AutoSortColumn(0)
        ' then sorts by GroupId, which is hidden, so rows come out ordered by group id.
        MainGrid.Sheets(0).SetColumnAllowAutoSort(-1, True)
        MainGrid.Sheets(0).AutoSortColumn(0)

        ' Runs after the DataSource assignment, so its header texts, widths and cell types land on
        ' the columns the binding created. Its Columns.Count of 16 equals the number of columns in
        ' tmpTable.
        ConfMainGrid()

        LastCol = 0

        If Not Init.MemberCd Is Nothing Then
        End If

        ' Whether the group file is read at all depends on the member-id check inside
        ' FillCmbGroupId.
        FillCmbGroupId()

        Dim tmpRow As DataRow
        ' No query is sent on load. The labels only show a success status that asks the user to
        ' press the query button.
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Press Query Button !")
    End Sub


    ''' <summary>
    ''' Reads DL_GROUPS.dat under Init.PathStr line by line, splitting each line on '|' and tracking
    ''' the first field in strBrokerId. It does nothing when the current trade id differs from the
    ''' default member id or when the file is absent.
    ''' </summary>
    Public Function FillCmbGroupId()

        Dim objStreamReader As StreamReader
        Dim lAllDatFilepath As String
        Dim lineIn As String

        Dim alFileList As New ArrayList

        lAllDatFilepath = Init.PathStr + "\DL_GROUPS.dat"

        Dim strBrokerId As String
        Dim tBLWrkArr() As String

        Dim strCurrTradeMemId As String
        ' IIf picks the test-server trade id when ServerType is TEST_SERVER and the production one
        ' otherwise. Both arguments are plain field reads, so evaluating both has no side effect,
        ' and the Object result is converted to String.
        strCurrTradeMemId = IIf(Init.ServerType = Init.eCurrEvnt.TEST_SERVER, Init.TDef_Trade_Id, Init.Def_Trade_Id)

        Dim strDefaultMemberId As String
        ' The default member id is chosen with the same server-type test, so both ids always come
        ' from the same environment before they are compared.
        strDefaultMemberId = IIf(Init.ServerType = Init.eCurrEvnt.TEST_SERVER, Init.TDef_Trad_Mem_Id, Init.Def_Trad_Mem_Id)

        ' The file is read only when both ids match. The Else branch is empty, so for any other
        ' member the function returns without touching the file.
        If strCurrTradeMemId = strDefaultMemberId Then
            ' A missing file is skipped without a message or exception.
            If File.Exists(lAllDatFilepath) Then
                objStreamReader = New StreamReader(lAllDatFilepath)

                lineIn = objStreamReader.ReadLine
                Do Until lineIn Is Nothing
                    ' Split always returns at least one element, even for an empty line, so index
                    ' 0 is always present. For example, "G01|X|Y" gives "G01" as tBLWrkArr(0).
                    tBLWrkArr = lineIn.Split("|"c)
                    ' VB string comparison treats the initial Nothing as an empty string.
                    ' strBrokerId changes only when the first field changes, so after the loop it
                    ' holds the first field of the last line. For lines "A|..", "A|..", "B|..", it
                    ' becomes A, stays A, then becomes B.
                    If strBrokerId <> tBLWrkArr(0) Then
                        strBrokerId = tBLWrkArr(0)
                    End If

                    lineIn = objStreamReader.ReadLine()
                Loop
                ' The reader is closed only after the loop reaches end of file, when ReadLine
                ' returns Nothing.
                objStreamReader.Close()
                Console.ReadLine()
            End If
        Else

        End If

    End Function

    Private Sub cmbClientType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim x As Integer
    End Sub

    ''' <summary>
    ''' Lays out MainGrid's 16 bound columns by index to match tmpTable's order. It sets header
    ''' texts, widths, alignments and number formats, then locks every column.
    ''' </summary>
    Public Function ConfMainGrid()

        Dim tCellType1 As New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim tCellType2 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType3 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType4 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType5 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType6 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType7 As New FarPoint.Win.Spread.CellType.NumberCellType

        Dim ColCount As Integer
        Dim tInputMap As New FarPoint.Win.Spread.InputMap

        tInputMap = MainGrid.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
        ' While the grid has focus, Tab and Escape are mapped to SpreadActions.None, so the grid
        ' performs no action for either key.
        tInputMap.Put(New Keystroke(System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        tInputMap = MainGrid.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)

        tInputMap.Put(New Keystroke(System.Windows.Forms.Keys.Escape, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)

        tCellType1.DateTimeFormat = CellType.DateTimeFormat.ShortDate

        tCellType2.DecimalPlaces = 2
        tCellType2.MaximumValue = 999999999999.99

        tCellType7.DecimalPlaces = 2
        tCellType7.MaximumValue = 999999999999.99

        ' Four identical integer formats (0 decimals, maximum 999999) are built as separate
        ' instances. Each one is assigned to its own column or pair of columns below.
        tCellType3.DecimalPlaces = 0
        tCellType3.MaximumValue = 999999


        tCellType4.DecimalPlaces = 0
        tCellType4.MaximumValue = 999999

        tCellType5.DecimalPlaces = 0
        tCellType5.MaximumValue = 999999

        tCellType6.DecimalPlaces = 0
        tCellType6.MaximumValue = 999999

        With MainGrid.Sheets(0)

            ' Sixteen columns match the 16 DataColumns bound from tmpTable. A smaller count would
            ' drop bound fields from the end, such as RemQty at index 15.
            .Columns.Count = 16

            '------------Headers -- 
            .ColumnHeader.RowCount = 2

            ' Span (row 0, column 0, 2 rows, 1 column) merges both header rows, so each label
            ' fills the full header height. Every visible column from 0 to 13 is spanned the same
            ' way.
            .Models.ColumnHeaderSpan.Add(0, 0, 2, 1)
            .ColumnHeader.Cells.Get(0, 0).Text = "Group Id"
            .ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 0).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(0).Width = 100
            .Columns(0).VerticalAlignment = CellVerticalAlignment.Center
            ' GroupId is hidden but remains the auto-sort key set during load.
            .Columns(0).Visible = False

            .Models.ColumnHeaderSpan.Add(0, 1, 2, 1)
            .ColumnHeader.Cells.Get(0, 1).Text = "Client Code"
            .ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 1).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(1).Width = 100
            .Columns(1).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 2, 2, 1)
            .ColumnHeader.Cells.Get(0, 2).Text = "Symbol"
            .ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 2).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(2).Width = 100
            .Columns(2).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 3, 2, 1)
            .ColumnHeader.Cells.Get(0, 3).Text = "Product Code"
            .ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 3).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(3).Width = 100
            .Columns(3).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 4, 2, 1)
            .ColumnHeader.Cells.Get(0, 4).Text = "Underlying Code"
            .ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 4).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(4).Width = 90
            .Columns(4).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 5, 2, 1)
            .ColumnHeader.Cells.Get(0, 5).Text = "Maturity"
            .ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 5).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(5).Width = 80
            .Columns(5).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 6, 2, 1)
            .ColumnHeader.Cells.Get(0, 6).Text = "Call/Put"
            .ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 6).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(6).Width = 50
            .Columns(6).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 7, 2, 1)
            .ColumnHeader.Cells.Get(0, 7).Text = "Strike Price"
            .ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 7).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(7).Width = 110
            .Columns(7).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 8, 2, 1)
            .ColumnHeader.Cells.Get(0, 8).Text = "Total Buy Quantity"
            .ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 8).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(8).Width = 120
            .Columns(8).VerticalAlignment = CellVerticalAlignment.Center
            ' Columns 8 and 9 (total and today's buy) share tCellType3. Columns 10 and 11 share
            ' tCellType4, while net and blocked quantities each get their own.
            .Columns(8).CellType = tCellType3

            .Models.ColumnHeaderSpan.Add(0, 9, 2, 1)
            .ColumnHeader.Cells.Get(0, 9).Text = "Today's Buy Quantity"
            .ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 9).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(9).Width = 120
            .Columns(9).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(9).CellType = tCellType3

            .Models.ColumnHeaderSpan.Add(0, 10, 2, 1)
            .ColumnHeader.Cells.Get(0, 10).Text = "Total Sell Quantity"
            .ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 10).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(10).Width = 120
            .Columns(10).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(10).CellType = tCellType4

            .Models.ColumnHeaderSpan.Add(0, 11, 2, 1)
            .ColumnHeader.Cells.Get(0, 11).Text = "Today's Sell Quantity"
            .ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 11).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(11).Width = 120
            .Columns(11).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(11).CellType = tCellType4

            .Models.ColumnHeaderSpan.Add(0, 12, 2, 1)
            .ColumnHeader.Cells.Get(0, 12).Text = "Net Quantity"
            .ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 12).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(12).Width = 120
            .Columns(12).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(12).CellType = tCellType5

            .Models.ColumnHeaderSpan.Add(0, 13, 2, 1)
            .ColumnHeader.Cells.Get(0, 13).Text = "Blocked Quantity"
            .ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(0, 13).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(13).Width = 120
            .Columns(13).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(13).CellType = tCellType6

            ' Columns 14 and 15 get header text only, with no span, because they are hidden and
            ' carry SeriesId and RemQty for row-level use.
            .ColumnHeader.Cells.Get(0, 14).Text = "SeriesId"
            .Columns(14).Visible = False

            .ColumnHeader.Cells.Get(0, 15).Text = "RemQty"
            .Columns(15).Visible = False

            ' Locks every column, so no cell in MainGrid can be edited. Each column's data
            ' alignment is copied from that column's header cell in row 1, the row that sits under
            ' the two-row spans.
            For ColCount = 0 To .Columns.Count - 1
                .Columns(ColCount).Locked = True
                .Columns(ColCount).HorizontalAlignment = .ColumnHeader.Cells.Get(1, ColCount).HorizontalAlignment
            Next
        End With

        With MainGrid.Sheets(0)

            .Columns(0).Locked = True
            .Columns(2).Locked = True
            .Columns(3).Locked = True
            .Columns(4).Locked = True
            .Columns(5).Locked = True
            .Columns(6).Locked = True
            .Columns(7).Locked = True
            .Columns(9).Locked = True
            .Columns(11).Locked = True
            .Columns(12).Locked = True
            .Columns(13).Locked = True
        End With

    End Function

    ''' <summary>
    ''' Lays out SpreadGrid with 16 columns and no data source in this code. Columns 0 to 4 have
    ''' spanned single labels, and columns 5 to 12 sit under three group headings with Quantity,
    ''' Price and Profit/Unit sub-headers.
    ''' </summary>
    Public Function ConfSpreadGrid()
        Dim tCellType1 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType2 As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim tCellType3 As New FarPoint.Win.Spread.CellType.NumberCellType

        Dim tInputMap1 As New FarPoint.Win.Spread.InputMap

        Dim i As Integer

        tInputMap1 = SpreadGrid.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
        ' As in ConfMainGrid, Tab and Escape do nothing while this grid has focus.
        tInputMap1.Put(New Keystroke(System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        tInputMap1 = SpreadGrid.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)

        tInputMap1.Put(New Keystroke(System.Windows.Forms.Keys.Escape, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)

        ' tCellType1 (integer, maximum 999999) formats the quantity columns 5, 7 and 10.
        ' tCellType2 formats the price in column 6, and tCellType3 formats columns 8, 9, 11 and
        ' 12, both with 2 decimals.
        tCellType1.DecimalPlaces = 0
        tCellType1.MaximumValue = 999999
        tCellType2.DecimalPlaces = 2
        tCellType2.MaximumValue = 999999999999.99
        tCellType3.DecimalPlaces = 2
        tCellType3.MaximumValue = 999999999999.99

        With SpreadGrid.Sheets(0)
            .Columns.Count = 16

            '------------Headers - 2 Span 
            .ColumnHeader.RowCount = 2
            ' Columns 0 to 4 span both header rows, like the columns in MainGrid.
            .Models.ColumnHeaderSpan.Add(0, 0, 2, 1)
            .ColumnHeader.Cells.Get(0, 0).Text = "Group Id"
            .ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 0).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(0).Width = 65
            .Columns(0).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(0).Visible = False

            .Models.ColumnHeaderSpan.Add(0, 1, 2, 1)
            .ColumnHeader.Cells.Get(0, 1).Text = "Client Code"
            .ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 1).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(1).Width = 60
            .Columns(1).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 2, 2, 1)
            .ColumnHeader.Cells.Get(0, 2).Text = "Badla Type"
            .ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 2).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(2).Width = 42
            .Columns(2).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 3, 2, 1)
            .ColumnHeader.Cells.Get(0, 3).Text = "Near Month Series"
            .ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 3).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(3).Width = 120
            .Columns(3).VerticalAlignment = CellVerticalAlignment.Center

            .Models.ColumnHeaderSpan.Add(0, 4, 2, 1)
            .ColumnHeader.Cells.Get(0, 4).Text = "Far Month Series"
            .ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = CellHorizontalAlignment.Left
            .ColumnHeader.Cells.Get(0, 4).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(4).Width = 120
            .Columns(4).VerticalAlignment = CellVerticalAlignment.Center


            ' Span (row 0, column 5, 1 row, 2 columns) puts "Current Spread" over columns 5 and 6
            ' in the top row only. This leaves row 1 free for the Quantity and Price sub-headers.
            .Models.ColumnHeaderSpan.Add(0, 5, 1, 2)
            .ColumnHeader.Cells.Get(0, 5).Text = "Current Spread"
            .ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = CellHorizontalAlignment.Center

            .ColumnHeader.Cells.Get(1, 5).Text = "Quantity"
            .ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 5).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(5).Width = 62
            .Columns(5).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(5).CellType = tCellType1

            .ColumnHeader.Cells.Get(1, 6).Text = "Price"
            .ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 6).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(6).Width = 80
            .Columns(6).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(6).CellType = tCellType2


            ' "Best Price" spans three columns, 7 to 9, whose row 1 cells read Quantity, Price and
            ' Profit/Unit.
            .Models.ColumnHeaderSpan.Add(0, 7, 1, 3)
            .ColumnHeader.Cells.Get(0, 7).Text = "Best Price"
            .ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = CellHorizontalAlignment.Center

            .ColumnHeader.Cells.Get(1, 7).Text = "Quantity"
            .ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 7).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(7).Width = 60
            .Columns(7).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(7).CellType = tCellType1

            .ColumnHeader.Cells.Get(1, 8).Text = "Price"
            .ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 8).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(8).Width = 62
            .Columns(8).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(8).CellType = tCellType3

            .ColumnHeader.Cells.Get(1, 9).Text = "Profit/Unit"
            .ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 9).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(9).Width = 70
            .Columns(9).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(9).CellType = tCellType3


            ' "Max Quantity" spans columns 10 to 12, with the same three sub-headers as the Best
            ' Price group.
            .Models.ColumnHeaderSpan.Add(0, 10, 1, 3)
            .ColumnHeader.Cells.Get(0, 10).Text = "Max Quantity"
            .ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = CellHorizontalAlignment.Center

            .ColumnHeader.Cells.Get(1, 10).Text = "Quantity"
            .ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 10).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(10).Width = 60
            .Columns(10).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(10).CellType = tCellType1

            .ColumnHeader.Cells.Get(1, 11).Text = "Price"
            .ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 11).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(11).Width = 62
            .Columns(11).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(11).CellType = tCellType3

            .ColumnHeader.Cells.Get(1, 12).Text = "Profit/Unit"
            .ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = CellHorizontalAlignment.Right
            .ColumnHeader.Cells.Get(1, 12).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(12).Width = 70
            .Columns(12).VerticalAlignment = CellVerticalAlignment.Center
            .Columns(12).CellType = tCellType3

            ' Columns 13 to 15 get no header text and are hidden.
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Visible = False

            ' Locks every column and copies each header row 1 alignment down to the data cells.
            ' Columns 5 to 12 therefore become right-aligned from their sub-headers, while columns
            ' 0 to 4 take whatever alignment their row 1 cells hold under the span.
            For i = 0 To .Columns.Count - 1
                .Columns(i).Locked = True
                .Columns(i).HorizontalAlignment = .ColumnHeader.Cells.Get(1, i).HorizontalAlignment
            Next
        End With

    End Function
End Class
