' Stand-in for the FarPoint Spread grid control, written for this project: FpSpread paints the
' active sheet plainly (group bar, column headers, visible cells, sheet tabs), scrolls, and turns
' mouse and keys into the active cell, selection, sorting, grouping, column filters and the grid's
' events.
' Also the enums, skins, input maps, print range and the namespaces the files only import.
Imports System.ComponentModel
Imports FarPoint.Win.Spread.Model
Imports FPCT = FarPoint.Win.Spread.CellType

Namespace FarPoint.Win
    Public Enum VisualStyles
        Auto
        [On]
        Off
        [False]
    End Enum
End Namespace

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    Public Enum GridLineType
        None
        Flat
        Raised
        Lowered
        BothFlat
    End Enum

    Public Enum GridLines
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum ScrollBarPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum SplitBoxPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum HeaderAutoText
        Blank
        Numbers
        Letters
    End Enum

    Public Enum SelectionStyles
        None
        SelectionColors
        SelectionRenderer
        Both
    End Enum

    <Flags>
    Public Enum SelectionBlockOptions
        None = 0
        Cells = 1
        Rows = 2
        Columns = 4
        Sheet = 8
    End Enum

    Public Enum OperationMode
        Normal
        [ReadOnly]
        RowMode
        SingleSelect
        MultiSelect
        ExtendedSelect
    End Enum

    Public Enum InputMapMode
        WhenFocused
        WhenAncestorOfFocused
    End Enum

    Public Enum SpreadActions
        None
    End Enum

    Public Enum VerticalPosition
        Top
        Center
        Bottom
        Nearest
    End Enum

    Public Enum HorizontalPosition
        Left
        Center
        Right
        Nearest
    End Enum

    Public Class GridLine
        Public ReadOnly Property Type As GridLineType
        Public ReadOnly Property Color As Color
        Public Sub New(type As GridLineType, color As Color)
            Me.Type = type : Me.Color = color
        End Sub
    End Class

    ''' <summary>A named set of sheet colours; kept on the sheet, with no other effect here.</summary>
    Public Class SheetSkin
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub New(name As String, backColor As Color, cellBackColor As Color, cellForeColor As Color,
                       gridLineColor As Color, gridLines As GridLines, headerBackColor As Color,
                       headerForeColor As Color, selectionBackColor As Color, selectionForeColor As Color,
                       oddRowBackColor As Color, evenRowBackColor As Color, showColumnHeader As Boolean,
                       showRowHeader As Boolean, flatColumnHeader As Boolean, flatRowHeader As Boolean,
                       showGridLines As Boolean)
            Me.Name = name
        End Sub
        Public Sub New(name As String, backColor As Color, cellBackColor As Color, cellForeColor As Color,
                       gridLineColor As Color, gridLines As GridLines, headerBackColor As Color,
                       headerForeColor As Color, selectionBackColor As Color, selectionForeColor As Color,
                       oddRowBackColor As Color, evenRowBackColor As Color, cornerBackColor As Color,
                       cornerForeColor As Color, showColumnHeader As Boolean, showRowHeader As Boolean,
                       flatColumnHeader As Boolean, flatRowHeader As Boolean, flatCorner As Boolean,
                       showGridLines As Boolean, cornerOffBorder As Boolean, showColumnFooter As Boolean,
                       headerStyle As String, rowHeaderStyle As String, cornerStyle As String,
                       dataAreaStyle As String, footerStyle As String)
            Me.Name = name
        End Sub
        Public Sub Apply(sheet As SheetView)
            sheet.ActiveSkin = Me
        End Sub
        Public Sub Apply(spread As FpSpread)
            For Each s In spread.Sheets
                s.ActiveSkin = Me
            Next
        End Sub
    End Class

    ''' <summary>A skin for the whole control; kept, with no other effect here.</summary>
    Public Class SpreadSkin
        Public Sub Apply(spread As FpSpread)
            spread.Skin = Me
        End Sub
    End Class

    Public Interface ISelectionRenderer
        Sub PaintSelection(g As Graphics, x As Integer, y As Integer, width As Integer, height As Integer)
    End Interface

    Public Class DefaultFocusIndicatorRenderer
        Public ReadOnly Property Thickness As Integer
        Public Sub New(thickness As Integer)
            Me.Thickness = thickness
        End Sub
    End Class

    Public Class Keystroke
        Public ReadOnly Property KeyCode As Keys
        Public ReadOnly Property Modifiers As Keys
        Public Sub New(keyCode As Keys, modifiers As Keys)
            Me.KeyCode = keyCode : Me.Modifiers = modifiers
        End Sub
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim k = TryCast(obj, Keystroke)
            Return k IsNot Nothing AndAlso k.KeyCode = KeyCode AndAlso k.Modifiers = Modifiers
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return KeyCode Or Modifiers
        End Function
    End Class

    ''' <summary>Key to grid action; a key mapped to SpreadActions.None makes the grid do nothing.</summary>
    Public Class InputMap
        Private ReadOnly map As New Dictionary(Of Keystroke, Object)
        Public Sub Put(keystroke As Keystroke, action As Object)
            map(keystroke) = action
        End Sub
        Public Function [Get](keystroke As Keystroke) As Object
            Dim a As Object = Nothing
            map.TryGetValue(keystroke, a)
            Return a
        End Function
    End Class

    ''' <summary>Range to print; -1 means all.</summary>
    Public Class PrintInfo
        Public Property ColStart As Integer = -1
        Public Property ColEnd As Integer = -1
        Public Property RowStart As Integer = -1
        Public Property RowEnd As Integer = -1
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public ReadOnly Property ColumnHeader As Boolean
        Public ReadOnly Property RowHeader As Boolean
        Public Property Cancel As Boolean
        Public Sub New(button As MouseButtons, row As Integer, column As Integer, x As Integer, y As Integer, columnHeader As Boolean, rowHeader As Boolean)
            Me.Button = button : Me.Row = row : Me.Column = column : Me.X = x : Me.Y = y
            Me.ColumnHeader = columnHeader : Me.RowHeader = rowHeader
        End Sub
    End Class
    Public Delegate Sub CellClickEventHandler(sender As Object, e As CellClickEventArgs)

    Public Class EditorNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub
    End Class
    Public Delegate Sub EditorNotifyEventHandler(sender As Object, e As EditorNotifyEventArgs)

    Public Class LeaveCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property NewRow As Integer
        Public ReadOnly Property NewColumn As Integer
        Public Property Cancel As Boolean
        Public Sub New(row As Integer, column As Integer, newRow As Integer, newColumn As Integer)
            Me.Row = row : Me.Column = column : Me.NewRow = newRow : Me.NewColumn = newColumn
        End Sub
    End Class
    Public Delegate Sub LeaveCellEventHandler(sender As Object, e As LeaveCellEventArgs)

    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        Private Const GroupBarHeight As Integer = 28, TabHeight As Integer = 22, RowHeaderWidth As Integer = 40
        Private ReadOnly vBar As New VScrollBar(), hBar As New HScrollBar()
        Private ReadOnly maps As New Dictionary(Of InputMapMode, InputMap)
        Private _activeSheet As Integer
        Private dragCol As Integer = -1
        Private tabRects As New List(Of Rectangle)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Sheets = New SheetViewCollection(Me)
            vBar.Dock = DockStyle.Right : hBar.Dock = DockStyle.Bottom
            vBar.Visible = False : hBar.Visible = False
            AddHandler vBar.ValueChanged, Sub() Invalidate()
            AddHandler hBar.ValueChanged, Sub() Invalidate()
            Controls.Add(vBar) : Controls.Add(hBar)
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Public Event CellClick As CellClickEventHandler
        Public Event CellDoubleClick As CellClickEventHandler
        Public Event ButtonClicked As EditorNotifyEventHandler
        Public Event LeaveCell As LeaveCellEventHandler

        Public ReadOnly Property Sheets As SheetViewCollection
        Public Property SelectionBlockOptions As SelectionBlockOptions
        Public Property RetainSelectionBlock As Boolean
        Public Property MoveActiveOnFocus As Boolean = True
        ''' <summary>
        ''' AllowColumnMove and AllowRowMove are only stored. A header drag here can only group,
        ''' filter or sort (see OnMouseUp), while FarPoint Spread lets the user drag columns or rows
        ''' to new places when these are set.
        ''' </summary>
        Public Property AllowColumnMove As Boolean
        Public Property AllowRowMove As Boolean
        ''' <summary>
        ''' EditModeReplace is only stored because this stub has no cell editor. FarPoint Spread
        ''' uses it to choose whether typing into a cell replaces its text or adds to it.
        ''' </summary>
        Public Property EditModeReplace As Boolean
        ''' <summary>
        ''' ZoomFactor is only stored. Nothing in this stub reads it, so rows, columns and text
        ''' paint at their plain size, whereas FarPoint Spread scales its display by this factor.
        ''' </summary>
        Public Property ZoomFactor As Single = 1.0F
        ''' <summary>
        ''' Both split box policies are only stored. This stub draws no split boxes and cannot split
        ''' the view, which FarPoint Spread does according to these policies.
        ''' </summary>
        Public Property RowSplitBoxPolicy As SplitBoxPolicy
        Public Property ColumnSplitBoxPolicy As SplitBoxPolicy
        Public Property SelectionRenderer As ISelectionRenderer
        Public Property FocusRenderer As Object
        Private _skin As SpreadSkin, _border As BorderStyle = BorderStyle.Fixed3D
        Private _vPolicy As ScrollBarPolicy, _hPolicy As ScrollBarPolicy
        Public Property Skin As SpreadSkin
            Get
                If _skin Is Nothing Then _skin = New SpreadSkin()
                Return _skin
            End Get
            Set(value As SpreadSkin)
                _skin = value
            End Set
        End Property
        Public Property BorderStyle As BorderStyle
            Get
                Return _border
            End Get
            Set(value As BorderStyle)
                _border = value : Invalidate()
            End Set
        End Property
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
            Get
                Return _vPolicy
            End Get
            Set(value As ScrollBarPolicy)
                _vPolicy = value : Invalidate()
            End Set
        End Property
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
            Get
                Return _hPolicy
            End Get
            Set(value As ScrollBarPolicy)
                _hPolicy = value : Invalidate()
            End Set
        End Property

        Public Property ActiveSheetIndex As Integer
            Get
                Return _activeSheet
            End Get
            Set(value As Integer)
                _activeSheet = value
                vBar.Value = 0 : hBar.Value = 0
                Invalidate()
            End Set
        End Property

        Public Property ActiveSheet As SheetView
            Get
                Return If(_activeSheet >= 0 AndAlso _activeSheet < Sheets.Count, Sheets(_activeSheet), Nothing)
            End Get
            Set(value As SheetView)
                For i = 0 To Sheets.Count - 1
                    If Sheets(i) Is value Then ActiveSheetIndex = i
                Next
            End Set
        End Property

        Public Function GetInputMap(mode As InputMapMode) As InputMap
            If Not maps.ContainsKey(mode) Then maps(mode) = New InputMap()
            Return maps(mode)
        End Function

        Friend Sub SheetChanged(sheet As SheetView)
            If sheet IsNot ActiveSheet OrElse Not IsHandleCreated OrElse IsDisposed Then Return
            If InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf Invalidate)) Else Invalidate()
        End Sub

        ' ---- search

        ''' <summary>Looks for text in the cells of a range, row by row; the first hit's row and
        ''' column come back in foundRow/foundColumn (-1 when none) and its text is returned.</summary>
        Public Function Search(sheet As Integer, searchString As String, matchCase As Boolean, exactMatch As Boolean,
                               useRegularExpression As Boolean, useWildcards As Boolean, startRow As Integer, startColumn As Integer,
                               endRow As Integer, endColumn As Integer, ByRef foundRow As Integer, ByRef foundColumn As Integer) As String
            foundRow = -1 : foundColumn = -1
            Dim s = Sheets(sheet)
            Dim find = If(searchString, "")
            Dim cmp = If(matchCase, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            For r = Math.Max(0, startRow) To Math.Min(endRow, s.RowCount - 1)
                For c = Math.Max(0, startColumn) To Math.Min(endColumn, s.ColumnCount - 1)
                    Dim t = s.Cells(r, c).Text
                    Dim hit As Boolean
                    If useRegularExpression Then
                        hit = System.Text.RegularExpressions.Regex.IsMatch(t, find, If(matchCase, System.Text.RegularExpressions.RegexOptions.None, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                    ElseIf useWildcards AndAlso (find.Contains("*") OrElse find.Contains("?")) Then
                        hit = If(matchCase, t Like find, t.ToUpper() Like find.ToUpper()) OrElse (Not exactMatch AndAlso If(matchCase, t Like "*" & find & "*", t.ToUpper() Like "*" & find.ToUpper() & "*"))
                    ElseIf exactMatch Then
                        hit = String.Equals(t, find, cmp)
                    Else
                        hit = t.IndexOf(find, cmp) >= 0
                    End If
                    If hit Then
                        foundRow = r : foundColumn = c
                        Return t
                    End If
                Next
            Next
            Return Nothing
        End Function

        ''' <summary>Asks for the text and makes the first cell holding it active.</summary>
        Public Sub SearchWithDialog(sheet As Integer, searchString As String, matchCase As Boolean, exactMatch As Boolean,
                                    useRegularExpression As Boolean, useWildcards As Boolean, startRow As Integer, startColumn As Integer)
            Dim find = InputBox("Find what:", "Find", searchString)
            If find = "" Then Return
            Dim r, c As Integer
            Dim s = Sheets(sheet)
            Search(sheet, find, matchCase, exactMatch, useRegularExpression, useWildcards, startRow, startColumn, s.RowCount - 1, s.ColumnCount - 1, r, c)
            If r >= 0 Then
                s.SetActiveCell(r, c)
                ShowRow(sheet, r, VerticalPosition.Nearest)
            End If
        End Sub

        ' ---- layout

        Private Class Geometry
            Public Top, HeaderTop, DataTop, DataLeft, Width, Height, RowHeight As Integer
            Public HeaderRows As New List(Of Integer())  ' {index, y, height}
            Public Cols As New List(Of Integer())        ' {index, x, width}
            Public Rows As New List(Of Integer())        ' {index, y, height}
            Public VisibleRows As New List(Of Integer)
            Public ScrollCols As New List(Of Integer)
            Public PageRows, PageCols As Integer
        End Class

        Private Function RowHeightOf(s As SheetView, r As Integer, def As Integer) As Integer
            Dim row = s.Rows.Find(r)
            Return If(row IsNot Nothing AndAlso row.Height > 0, row.Height, def)
        End Function

        Private Function Measure(s As SheetView) As Geometry
            Dim g As New Geometry()
            Dim cellFont = If(s.CellFont(), Font), headFont = If(s.HeaderFont(), Font)
            g.RowHeight = If(s.Rows.Default.Height > 0, s.Rows.Default.Height, cellFont.Height + 6)
            g.Width = ClientSize.Width - If(vBar.Visible, vBar.Width, 0)
            g.Height = ClientSize.Height - If(hBar.Visible, hBar.Height, 0) - If(Sheets.Count > 1, TabHeight, 0)
            g.Top = If(s.GroupBarVisible, GroupBarHeight, 0)
            Dim y = g.Top
            g.HeaderTop = y
            If s.ColumnHeader.Visible Then
                For r = 0 To s.ColumnHeader.RowCount - 1
                    Dim hr = s.ColumnHeader.Rows.Find(r)
                    Dim h = If(hr IsNot Nothing AndAlso hr.Height > 0, hr.Height, headFont.Height + 6)
                    g.HeaderRows.Add(New Integer() {r, y, h})
                    y += h
                Next
            End If
            g.DataTop = y
            g.DataLeft = If(s.RowHeader.Visible, RowHeaderWidth * s.RowHeader.ColumnCount, 0)
            For r = 0 To s.RowCount - 1
                If s.Rows.IsVisible(r) AndAlso s.PassesFilter(r) Then g.VisibleRows.Add(r)
            Next
            Dim x = g.DataLeft
            For c = 0 To s.ColumnCount - 1
                If Not s.Columns(c).Visible Then Continue For
                If c < s.FrozenColumnCount Then
                    g.Cols.Add(New Integer() {c, x, s.Columns(c).Width})
                    x += s.Columns(c).Width
                Else
                    g.ScrollCols.Add(c)
                End If
            Next
            Dim frozenRight = x
            For i = Math.Min(hBar.Value, Math.Max(0, g.ScrollCols.Count - 1)) To g.ScrollCols.Count - 1
                If x >= g.Width Then Exit For
                Dim c = g.ScrollCols(i)
                g.Cols.Add(New Integer() {c, x, s.Columns(c).Width})
                x += s.Columns(c).Width
            Next
            ' how many scrolling columns fit from the right end, for the scroll range
            Dim room = g.Width - frozenRight
            For i = g.ScrollCols.Count - 1 To 0 Step -1
                room -= s.Columns(g.ScrollCols(i)).Width
                If room < 0 Then Exit For
                g.PageCols += 1
            Next
            y = g.DataTop
            For i = Math.Min(vBar.Value, Math.Max(0, g.VisibleRows.Count - 1)) To g.VisibleRows.Count - 1
                If y >= g.Height Then Exit For
                Dim r = g.VisibleRows(i)
                Dim h = RowHeightOf(s, r, g.RowHeight)
                g.Rows.Add(New Integer() {r, y, h})
                y += h
            Next
            g.PageRows = Math.Max(1, (g.Height - g.DataTop) \ g.RowHeight)
            Return g
        End Function

        Private Sub UpdateScrollBars(s As SheetView)
            For pass = 1 To 2
                Dim g = Measure(s)
                Dim needV = g.VisibleRows.Count > g.PageRows, needH = g.ScrollCols.Count > g.PageCols
                Dim showV = _vPolicy = ScrollBarPolicy.Always OrElse (_vPolicy = ScrollBarPolicy.AsNeeded AndAlso needV)
                Dim showH = _hPolicy = ScrollBarPolicy.Always OrElse (_hPolicy = ScrollBarPolicy.AsNeeded AndAlso needH)
                SetBar(vBar, showV, g.VisibleRows.Count, g.PageRows)
                SetBar(hBar, showH, g.ScrollCols.Count, Math.Max(1, g.PageCols))
            Next
        End Sub

        Private Shared Sub SetBar(bar As ScrollBar, show As Boolean, total As Integer, page As Integer)
            If bar.Visible <> show Then bar.Visible = show
            Dim max = Math.Max(0, total - 1)
            If bar.Maximum <> max Then bar.Maximum = max
            If bar.LargeChange <> page Then bar.LargeChange = page
            Dim top = Math.Max(0, total - page)
            If bar.Value > top Then bar.Value = top
        End Sub

        ''' <summary>Scrolls so that a row is shown (at the top for VerticalPosition.Top).</summary>
        Public Sub ShowRow(sheet As Integer, row As Integer, verticalPosition As VerticalPosition)
            If sheet <> _activeSheet Then Return
            Dim s = ActiveSheet
            UpdateScrollBars(s)
            Dim g = Measure(s)
            Dim i = g.VisibleRows.IndexOf(row)
            If i < 0 Then Return
            Dim top = vBar.Value
            Select Case verticalPosition
                Case VerticalPosition.Top : top = i
                Case VerticalPosition.Center : top = i - g.PageRows \ 2
                Case VerticalPosition.Bottom : top = i - g.PageRows + 1
                Case Else
                    If i < top Then top = i
                    If i >= top + g.PageRows Then top = i - g.PageRows + 1
            End Select
            vBar.Value = Math.Max(0, Math.Min(top, Math.Max(0, g.VisibleRows.Count - g.PageRows)))
            Invalidate()
        End Sub

        Public Sub ShowActiveCell(verticalPosition As VerticalPosition, horizontalPosition As HorizontalPosition)
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            ShowRow(_activeSheet, s.ActiveRowIndex, verticalPosition)
            Dim g = Measure(s)
            Dim i = g.ScrollCols.IndexOf(s.ActiveColumnIndex)
            If i < 0 Then Return
            If horizontalPosition = HorizontalPosition.Left OrElse i < hBar.Value Then
                hBar.Value = Math.Min(i, hBar.Maximum)
            ElseIf i >= hBar.Value + g.PageCols Then
                hBar.Value = Math.Min(i - g.PageCols + 1, hBar.Maximum)
            End If
        End Sub

        ' ---- painting

        Private Shared Function Brightness(c As Color) As Single
            Return (c.R * 0.299F + c.G * 0.587F + c.B * 0.114F) / 255.0F
        End Function

        Private Shared Function Readable(fore As Color, back As Color) As Color
            If Math.Abs(Brightness(fore) - Brightness(back)) >= 0.3F Then Return fore
            Return If(Brightness(back) > 0.5F, Color.Black, Color.White)
        End Function

        Private Shared Function First(ParamArray colors As Color()) As Color
            For Each c In colors
                If Not c.IsEmpty AndAlso c.A > 0 Then Return c
            Next
            Return Color.Empty
        End Function

        Private Shared Function Flags(h As CellHorizontalAlignment, numeric As Boolean) As TextFormatFlags
            Dim f = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            Select Case h
                Case CellHorizontalAlignment.Right : Return f Or TextFormatFlags.Right
                Case CellHorizontalAlignment.Center : Return f Or TextFormatFlags.HorizontalCenter
                Case CellHorizontalAlignment.General : Return f Or If(numeric, TextFormatFlags.Right, TextFormatFlags.Left)
            End Select
            Return f Or TextFormatFlags.Left
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim gr = e.Graphics
            Dim s = ActiveSheet
            gr.Clear(If(s Is Nothing, BackColor, First(s.GrayAreaBackColor, BackColor)))
            If s IsNot Nothing Then
                UpdateScrollBars(s)
                PaintSheet(gr, s, Measure(s))
            End If
            PaintTabs(gr)
            If _border <> BorderStyle.None Then ControlPaint.DrawBorder(gr, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintSheet(gr As Graphics, s As SheetView, g As Geometry)
            Dim cellFont = If(s.CellFont(), Font), headFont = If(s.HeaderFont(), Font)
            Dim headBack = First(s.ColumnHeader.DefaultStyle.BackColor, SystemColors.Control)
            Dim headFore = Readable(First(s.ColumnHeader.DefaultStyle.ForeColor, SystemColors.ControlText), headBack)
            Using linePen As New Pen(Color.Silver), headPen As New Pen(SystemColors.ControlDark)
                If s.GroupBarVisible Then
                    Dim bar As New Rectangle(0, 0, g.Width, GroupBarHeight)
                    Using b As New SolidBrush(First(s.GroupBarInfo.BackColor, SystemColors.ControlDark))
                        gr.FillRectangle(b, bar)
                    End Using
                    Dim grp = TryCast(s.Models.Data, GroupDataModel)
                    Dim msg = If(grp Is Nothing, "Drag a column header here to group by that column.", "Grouped by: " & grp.Caption)
                    TextRenderer.DrawText(gr, msg, Font, Rectangle.Inflate(bar, -6, 0), Readable(SystemColors.ControlText, First(s.GroupBarInfo.BackColor, SystemColors.ControlDark)), Flags(CellHorizontalAlignment.Left, False))
                End If
                ' column header
                For Each hr In g.HeaderRows
                    For Each col In g.Cols
                        Dim span = s.ColumnHeader.HasSpan(hr(0), col(0))
                        Dim rect As New Rectangle(col(1), hr(1), col(2), hr(2))
                        If span IsNot Nothing Then
                            If span.Row <> hr(0) OrElse (span.Column <> col(0) AndAlso col(0) <> g.Cols(0)(0) AndAlso g.Cols.Exists(Function(x) x(0) = span.Column)) Then Continue For
                            rect.Height = g.HeaderRows.Where(Function(x) x(0) >= span.Row AndAlso x(0) < span.Row + span.RowCount).Sum(Function(x) x(2))
                            rect.Width = g.Cols.Where(Function(x) x(0) >= col(0) AndAlso x(0) < span.Column + span.ColumnCount).Sum(Function(x) x(2))
                        End If
                        Using b As New SolidBrush(headBack)
                            gr.FillRectangle(b, rect)
                        End Using
                        gr.DrawRectangle(headPen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                        Dim hc = s.ColumnHeader.Cells(hr(0), If(span Is Nothing, col(0), span.Column))
                        Dim h = hc.HorizontalAlignment
                        If h = CellHorizontalAlignment.General Then h = CellHorizontalAlignment.Center
                        TextRenderer.DrawText(gr, hc.Text, headFont, Rectangle.Inflate(rect, -3, 0), headFore, Flags(h, False))
                    Next
                Next
                ' sheet corner and row header
                If g.DataLeft > 0 Then
                    Using b As New SolidBrush(headBack)
                        gr.FillRectangle(b, 0, g.HeaderTop, g.DataLeft, g.DataTop - g.HeaderTop)
                        For Each row In g.Rows
                            Dim rect As New Rectangle(0, row(1), g.DataLeft, row(2))
                            gr.FillRectangle(b, rect)
                            gr.DrawRectangle(headPen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                            TextRenderer.DrawText(gr, s.RowHeader.Cells(row(0), 0).Text, headFont, rect, headFore, Flags(CellHorizontalAlignment.Center, False))
                        Next
                    End Using
                End If
                ' cells
                Dim defBack = First(s.DefaultStyle.BackColor, SystemColors.Window)
                Dim defFore = First(s.DefaultStyle.ForeColor, SystemColors.WindowText)
                For Each row In g.Rows
                    Dim r = row(0), rowObj = s.Rows.Find(r)
                    Dim alt = s.AlternatingRows(g.VisibleRows.IndexOf(r) Mod s.AlternatingRows.Count)
                    If s.IsGroupRow(r) Then
                        Dim right = If(g.Cols.Count = 0, g.Width, g.Cols.Last()(1) + g.Cols.Last()(2))
                        Dim rect As New Rectangle(g.DataLeft, row(1), right - g.DataLeft, row(2))
                        Dim back = First(If(s.GroupInfos.Count > 0, s.GroupInfos(0).BackColor, Color.Empty), SystemColors.Control)
                        Using b As New SolidBrush(back)
                            gr.FillRectangle(b, rect)
                        End Using
                        gr.DrawRectangle(linePen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                        TextRenderer.DrawText(gr, Convert.ToString(s.Cells(r, 0).Value), headFont, Rectangle.Inflate(rect, -4, 0), Readable(SystemColors.ControlText, back), Flags(CellHorizontalAlignment.Left, False))
                        Continue For
                    End If
                    For Each col In g.Cols
                        Dim c = col(0)
                        Dim rect As New Rectangle(col(1), row(1), col(2), row(2))
                        Dim st = s.CellStyle(r, c)
                        Dim selected = s.OperationMode <> OperationMode.ReadOnly AndAlso s.SelectionStyle <> SelectionStyles.None AndAlso
                            (s.Models.Selection.IsSelected(r, c) OrElse
                             ((s.OperationMode = OperationMode.SingleSelect OrElse s.OperationMode = OperationMode.RowMode) AndAlso r = s.ActiveRowIndex))
                        Dim useColors = selected AndAlso (s.SelectionStyle <> SelectionStyles.SelectionRenderer OrElse SelectionRenderer Is Nothing)
                        Dim back = First(If(st Is Nothing, Color.Empty, st.BackColor), If(rowObj Is Nothing, Color.Empty, rowObj.BackColor), alt.BackColor, defBack)
                        Dim fore = First(If(st Is Nothing, Color.Empty, st.ForeColor), If(rowObj Is Nothing, Color.Empty, rowObj.ForeColor), alt.ForeColor, defFore)
                        If useColors Then back = First(s.SelectionBackColor, SystemColors.Highlight) : fore = SystemColors.HighlightText
                        Using b As New SolidBrush(back)
                            gr.FillRectangle(b, rect)
                        End Using
                        If selected AndAlso s.SelectionStyle <> SelectionStyles.SelectionColors AndAlso SelectionRenderer IsNot Nothing Then SelectionRenderer.PaintSelection(gr, rect.X, rect.Y, rect.Width, rect.Height)
                        gr.DrawRectangle(linePen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                        Dim kind = s.CellTypeOf(c)
                        Dim v = s.Cells(r, c).Value
                        If TypeOf kind Is FPCT.CheckBoxCellType Then
                            Dim box As New Rectangle(rect.X + (rect.Width - 13) \ 2, rect.Y + (rect.Height - 13) \ 2, 13, 13)
                            Dim ticked = v IsNot Nothing AndAlso (TypeOf v Is Boolean OrElse IsNumeric(v) OrElse TypeOf v Is String AndAlso (CStr(v) = "True" OrElse CStr(v) = "False")) AndAlso CBool(v)
                            ControlPaint.DrawCheckBox(gr, box, If(ticked, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                        Else
                            Dim h = If(st IsNot Nothing AndAlso st.HorizontalAlignment <> CellHorizontalAlignment.General, st.HorizontalAlignment, s.Columns(c).HorizontalAlignment)
                            Dim numeric = v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumeric(v)
                            TextRenderer.DrawText(gr, s.Cells(r, c).Text, cellFont, Rectangle.Inflate(rect, -3, 0), Readable(fore, back), Flags(h, numeric))
                        End If
                        If Focused AndAlso r = s.ActiveRowIndex AndAlso c = s.ActiveColumnIndex AndAlso s.OperationMode = OperationMode.Normal Then
                            ControlPaint.DrawFocusRectangle(gr, rect)
                        End If
                    Next
                Next
            End Using
        End Sub

        Private Sub PaintTabs(gr As Graphics)
            tabRects.Clear()
            If Sheets.Count < 2 Then Return
            Dim y = ClientSize.Height - If(hBar.Visible, hBar.Height, 0) - TabHeight
            Dim x = 2
            For i = 0 To Sheets.Count - 1
                Dim name = If(Sheets(i).SheetName, "Sheet" & (i + 1))
                Dim w = TextRenderer.MeasureText(name, Font).Width + 16
                Dim rect As New Rectangle(x, y, w, TabHeight - 2)
                tabRects.Add(rect)
                gr.FillRectangle(If(i = _activeSheet, SystemBrushes.Window, SystemBrushes.Control), rect)
                gr.DrawRectangle(SystemPens.ControlDark, rect)
                TextRenderer.DrawText(gr, name, Font, rect, SystemColors.ControlText, Flags(CellHorizontalAlignment.Center, False))
                x += w + 2
            Next
        End Sub

        ' ---- mouse and keys

        Private Enum Part
            None
            GroupBar
            Header
            Cell
            Tab
        End Enum

        Private Function HitTest(p As Point, ByRef row As Integer, ByRef col As Integer) As Part
            row = -1 : col = -1
            For i = 0 To tabRects.Count - 1
                If tabRects(i).Contains(p) Then row = i : Return Part.Tab
            Next
            Dim s = ActiveSheet
            If s Is Nothing Then Return Part.None
            Dim g = Measure(s)
            If s.GroupBarVisible AndAlso p.Y < GroupBarHeight Then Return Part.GroupBar
            For Each c In g.Cols
                If p.X >= c(1) AndAlso p.X < c(1) + c(2) Then col = c(0)
            Next
            If p.Y >= g.HeaderTop AndAlso p.Y < g.DataTop Then Return If(col >= 0, Part.Header, Part.None)
            For Each r In g.Rows
                If p.Y >= r(1) AndAlso p.Y < r(1) + r(2) Then row = r(0)
            Next
            Return If(row >= 0 AndAlso (col >= 0 OrElse s.IsGroupRow(row)), Part.Cell, Part.None)
        End Function

        Private Sub MoveActive(s As SheetView, row As Integer, col As Integer)
            If row = s.ActiveRowIndex AndAlso col = s.ActiveColumnIndex Then
                s.SetActiveCell(row, col)
                Return
            End If
            Dim e As New LeaveCellEventArgs(s.ActiveRowIndex, s.ActiveColumnIndex, row, col)
            RaiseEvent LeaveCell(Me, e)
            If Not e.Cancel Then s.SetActiveCell(row, col)
        End Sub

        ''' <summary>
        ''' A left click only moves the active cell, ticks a checkbox cell, or raises ButtonClicked
        ''' for a button cell. Unlike FarPoint Spread, dragging or Shift-clicking here never builds
        ''' a selection block. The mouse therefore never sets the anchor and lead that
        ''' printopts.PrintSelection reads from Models.Selection.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus Then Focus()
            Dim r, c As Integer
            Dim s = ActiveSheet
            Select Case HitTest(e.Location, r, c)
                Case Part.Tab
                    ActiveSheetIndex = r
                Case Part.Header
                    dragCol = c
                Case Part.Cell
                    If s.IsGroupRow(r) Then
                        CType(s.Models.Data, GroupDataModel).Toggle(r)
                        Return
                    End If
                    MoveActive(s, r, c)
                    RaiseEvent CellClick(Me, New CellClickEventArgs(e.Button, r, c, e.X, e.Y, False, False))
                    If e.Button = MouseButtons.Left AndAlso TypeOf s.CellTypeOf(c) Is FPCT.CheckBoxCellType AndAlso
                       Not s.Columns(c).Locked AndAlso s.OperationMode <> OperationMode.ReadOnly Then
                        Dim v = s.Cells(r, c).Value
                        s.Cells(r, c).Value = Not (v IsNot Nothing AndAlso CBool(v))
                        RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(r, c))
                    ElseIf e.Button = MouseButtons.Left AndAlso TypeOf s.CellTypeOf(c) Is FPCT.ButtonCellType Then
                        RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(r, c))
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If dragCol < 0 Then Return
            Dim col = dragCol
            dragCol = -1
            Dim s = ActiveSheet
            Dim r, c As Integer
            Select Case HitTest(e.Location, r, c)
                Case Part.GroupBar
                    If s.AllowGroup Then s.GroupBy(col)
                Case Part.Header
                    If c <> col Then Return
                    If s.Columns(c).AllowAutoFilter Then
                        ShowFilterMenu(s, c, e.Location)
                    ElseIf s.Columns(c).AllowAutoSort Then
                        s.AutoSortColumn(c)
                    End If
            End Select
        End Sub

        ''' <summary>Offers (All) and the column's values; the rows shown are those holding the one chosen.</summary>
        Private Sub ShowFilterMenu(s As SheetView, c As Integer, p As Point)
            Dim menu As New ContextMenuStrip()
            menu.Items.Add("(All)")
            For Each t In Enumerable.Range(0, s.RowCount).Where(Function(r) Not s.IsGroupRow(r)).Select(Function(r) s.Cells(r, c).Text).Distinct().OrderBy(Function(x) x)
                menu.Items.Add(t).Tag = t
            Next
            AddHandler menu.ItemClicked, Sub(o, ev)
                                             s.Columns(c).FilterText = DirectCast(ev.ClickedItem.Tag, String)
                                             vBar.Value = 0
                                             s.Changed()
                                         End Sub
            menu.Show(Me, p)
        End Sub

        ''' <summary>
        ''' A double-click only raises CellDoubleClick. In FarPoint Spread a double-click on an
        ''' editable cell also starts editing it, but this stub has no editing to start.
        ''' </summary>
        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim r, c As Integer
            If HitTest(e.Location, r, c) = Part.Cell AndAlso Not ActiveSheet.IsGroupRow(r) Then
                RaiseEvent CellDoubleClick(Me, New CellClickEventArgs(e.Button, r, c, e.X, e.Y, False, False))
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not vBar.Visible Then Return
            Dim top = Math.Max(0, vBar.Maximum - vBar.LargeChange + 1)
            vBar.Value = Math.Max(0, Math.Min(top, vBar.Value - Math.Sign(e.Delta) * 3))
        End Sub

        Private Function Disabled(key As Keys) As Boolean
            Dim ks As New Keystroke(key And Keys.KeyCode, key And Keys.Modifiers)
            For Each m In maps.Values
                Dim a = m.Get(ks)
                If a IsNot Nothing AndAlso a.Equals(SpreadActions.None) Then Return True
            Next
            Return False
        End Function

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
                Case Keys.Tab
                    Return Not Disabled(keyData)
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Typed characters belong to the grid, not to the form's mnemonics.</summary>
        Protected Overrides Function IsInputChar(charCode As Char) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Only navigation keys act here, and none of them extends a selection. Shift reverses
        ''' Right as well as Tab, so Shift+Right moves one column left, whereas in FarPoint Spread
        ''' Shift with an arrow extends the selection. Typed characters never start editing a cell
        ''' as they do in FarPoint Spread; they reach only the control's KeyPress handlers, such as
        ''' the series search in frmWMDCConfig.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim s = ActiveSheet
            If e.Handled OrElse s Is Nothing OrElse Disabled(e.KeyData) Then Return
            Dim g = Measure(s)
            Dim i = g.VisibleRows.IndexOf(s.ActiveRowIndex)
            Dim cols = Enumerable.Range(0, s.ColumnCount).Where(Function(x) s.Columns(x).Visible).ToList()
            Dim j = cols.IndexOf(s.ActiveColumnIndex)
            Select Case e.KeyCode
                Case Keys.Up : i -= 1
                Case Keys.Down : i += 1
                Case Keys.PageUp : i -= g.PageRows
                Case Keys.PageDown : i += g.PageRows
                Case Keys.Home : If e.Control Then i = 0 Else j = 0
                Case Keys.End : If e.Control Then i = g.VisibleRows.Count - 1 Else j = cols.Count - 1
                Case Keys.Left : j -= 1
                Case Keys.Right, Keys.Tab : j += If(e.Shift, -1, 1)
                Case Else : Return
            End Select
            If g.VisibleRows.Count = 0 OrElse cols.Count = 0 Then Return
            i = Math.Max(0, Math.Min(i, g.VisibleRows.Count - 1))
            j = Math.Max(0, Math.Min(j, cols.Count - 1))
            MoveActive(s, g.VisibleRows(i), cols(j))
            ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
    End Class

End Namespace

' Namespaces that the files only import; one declaration each so the imports resolve.
Namespace FarPoint.Excel
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace FarPoint.CalcEngine
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace FarPoint.Win.Spread.UpgradeHelpers.Spread
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace FarPoint.Win.Spread.UpgradeHelpers.DataBinding
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace FarPoint.Win.Spread.Layout
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
Namespace FarPoint.Win.Spread.CellTypes
    Public NotInheritable Class NamespaceMarker
    End Class
End Namespace
