Imports FarPoint.Win.Spread

Partial Module Utility

    ''' <summary>
    ''' Column set-up of a report grid: one header row and, per column, its header, width and kind
    ''' (T text, Q quantity, P amount with 2 decimals, R price with 4 decimals, H hidden). Tab and
    ''' Escape do nothing in the grid and every column is locked.
    ''' </summary>
    Public Sub ConfGridCols(ByVal Grid As FpSpread, ByVal Heads() As String, ByVal Widths() As Integer, ByVal Kinds As String)
        Dim QtyType As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim AmtType As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim RateType As New FarPoint.Win.Spread.CellType.NumberCellType
        QtyType.DecimalPlaces = 0
        QtyType.MaximumValue = 999999999
        AmtType.DecimalPlaces = 2
        AmtType.MaximumValue = 999999999999.99
        RateType.DecimalPlaces = 4
        RateType.MaximumValue = 9999999999.9999

        Dim tInputMap As InputMap = Grid.GetInputMap(InputMapMode.WhenFocused)
        tInputMap.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        tInputMap.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)

        With Grid.Sheets(0)
            .Columns.Count = Heads.Length
            .ColumnHeader.RowCount = 1
            For c As Integer = 0 To Heads.Length - 1
                Dim Numeric As Boolean = InStr("QPR", Kinds.Chars(c)) > 0
                .ColumnHeader.Cells.Get(0, c).Text = Heads(c)
                .ColumnHeader.Cells.Get(0, c).HorizontalAlignment = IIf(Numeric, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left)
                .ColumnHeader.Cells.Get(0, c).VerticalAlignment = CellVerticalAlignment.Center
                .Columns(c).Width = Widths(c)
                .Columns(c).HorizontalAlignment = IIf(Numeric, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left)
                .Columns(c).VerticalAlignment = CellVerticalAlignment.Center
                .Columns(c).Visible = Kinds.Chars(c) <> "H"c
                .Columns(c).Locked = True
                Select Case Kinds.Chars(c)
                    Case "Q"c : .Columns(c).CellType = QtyType
                    Case "P"c : .Columns(c).CellType = AmtType
                    Case "R"c : .Columns(c).CellType = RateType
                End Select
            Next
        End With
    End Sub

End Module
