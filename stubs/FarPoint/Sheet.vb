' Stand-in for the FarPoint Spread grid, written for this project: the sheet with its cells, rows,
' columns, headers, binding, sorting, grouping, column filters and selection. Only what the SYMETRO
' files use; styles, skins and grid lines are kept and only colours and fonts reach the painting.
Imports System.ComponentModel
Imports FarPoint.Win.Spread.Model
Imports FPCT = FarPoint.Win.Spread.CellType

Namespace FarPoint.Win.Spread

    ''' <summary>
    ''' SheetView routes cell reads and writes through its data model, mapping view rows to model
    ''' rows while a sort column is set, and reports each change to its owning FpSpread through
    ''' Changed; headers keep their own labels and otherwise fall back to column letters, bound
    ''' column captions or row numbers.
    ''' </summary>
    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property Locked As Boolean
        Public Property CellType As FPCT.ICellType
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property NoteIndicatorColor As Color
        Public Property Parent As String
        Public Property VisualStyles As FarPoint.Win.VisualStyles
    End Class

    Public Class GroupInfo
        Public Property BackColor As Color
        Public Property IndentColor As Color
    End Class

    Public Class GroupBarInfo
        Public Property Visible As Boolean
        Public Property BackColor As Color
    End Class

    Public Class AlternatingRow
        Public Property BackColor As Color
        Public Property ForeColor As Color
    End Class

    Public Class AlternatingRows
        Private ReadOnly items As New List(Of AlternatingRow) From {New AlternatingRow(), New AlternatingRow()}
        Default Public ReadOnly Property Item(index As Integer) As AlternatingRow
            Get
                While items.Count <= index
                    items.Add(New AlternatingRow())
                End While
                Return items(index)
            End Get
        End Property
        Public Function [Get](index As Integer) As AlternatingRow
            Return Item(index)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
    End Class

    ''' <summary>Where a Cell reads and writes: the data area of a sheet or a header.</summary>
    Friend MustInherit Class CellArea
        Friend ReadOnly Styles As New Dictionary(Of Long, StyleInfo)
        Friend MustOverride Function GetValue(r As Integer, c As Integer) As Object
        Friend MustOverride Sub SetValue(r As Integer, c As Integer, v As Object)
        Friend Overridable Function GetText(r As Integer, c As Integer) As String
            Return Convert.ToString(GetValue(r, c))
        End Function
        Friend Overridable Sub SetText(r As Integer, c As Integer, s As String)
            SetValue(r, c, s)
        End Sub
        Friend Function Style(r As Integer, c As Integer, create As Boolean) As StyleInfo
            Dim s As StyleInfo = Nothing
            Dim k = (CLng(r) << 20) Or (c And &HFFFFF)
            If Not Styles.TryGetValue(k, s) AndAlso create Then
                s = New StyleInfo()
                Styles(k) = s
            End If
            Return s
        End Function
        Friend MustOverride Sub Changed()
    End Class

    Public Class Cell
        Private ReadOnly area As CellArea, r As Integer, c As Integer
        Friend Sub New(area As CellArea, row As Integer, column As Integer)
            Me.area = area : r = row : c = column
        End Sub
        Public Property Value As Object
            Get
                Return area.GetValue(r, c)
            End Get
            Set(v As Object)
                area.SetValue(r, c, v)
            End Set
        End Property
        Public Property Text As String
            Get
                Return area.GetText(r, c)
            End Get
            Set(v As String)
                area.SetText(r, c, v)
            End Set
        End Property
        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Dim s = area.Style(r, c, False)
                Return If(s Is Nothing, CellHorizontalAlignment.General, s.HorizontalAlignment)
            End Get
            Set(v As CellHorizontalAlignment)
                area.Style(r, c, True).HorizontalAlignment = v : area.Changed()
            End Set
        End Property
        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Dim s = area.Style(r, c, False)
                Return If(s Is Nothing, CellVerticalAlignment.General, s.VerticalAlignment)
            End Get
            Set(v As CellVerticalAlignment)
                area.Style(r, c, True).VerticalAlignment = v
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Dim s = area.Style(r, c, False)
                Return If(s Is Nothing, Color.Empty, s.BackColor)
            End Get
            Set(v As Color)
                area.Style(r, c, True).BackColor = v : area.Changed()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Dim s = area.Style(r, c, False)
                Return If(s Is Nothing, Color.Empty, s.ForeColor)
            End Get
            Set(v As Color)
                area.Style(r, c, True).ForeColor = v : area.Changed()
            End Set
        End Property
        Public Sub ResetBackColor()
            BackColor = Color.Empty
        End Sub
        Public Sub ResetForeColor()
            ForeColor = Color.Empty
        End Sub
        Public Property CanFocus As Boolean = True
    End Class

    Public Class Cells
        Friend ReadOnly Area As CellArea
        Friend Sub New(area As CellArea)
            Me.Area = area
        End Sub
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(Area, row, column)
            End Get
        End Property
        Public Function [Get](row As Integer, column As Integer) As Cell
            Return New Cell(Area, row, column)
        End Function
    End Class

    Public Class Row
        Private ReadOnly owner As SheetView
        Friend Sub New(owner As SheetView)
            Me.owner = owner
        End Sub
        Private _visible As Boolean = True, _height As Integer = -1, _fore As Color
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : owner?.Changed()
            End Set
        End Property
        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(value As Integer)
                _height = value : owner?.Changed()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value : owner?.Changed()
            End Set
        End Property
        Public Property BackColor As Color
        Public Property VisualStyles As FarPoint.Win.VisualStyles
        Public Property MergePolicy As MergePolicy
    End Class

    Public Class Rows
        Private ReadOnly owner As SheetView, map As Dictionary(Of Integer, Row)
        Private ReadOnly getCount As Func(Of Integer), setCount As Action(Of Integer)
        Friend Sub New(owner As SheetView, map As Dictionary(Of Integer, Row), getCount As Func(Of Integer), setCount As Action(Of Integer))
            Me.owner = owner : Me.map = map : Me.getCount = getCount : Me.setCount = setCount
            [Default] = New Row(owner)
        End Sub
        Public ReadOnly Property [Default] As Row
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Dim r As Row = Nothing
                If Not map.TryGetValue(index, r) Then
                    r = New Row(owner)
                    map(index) = r
                End If
                Return r
            End Get
        End Property
        Public Property Count As Integer
            Get
                Return getCount()
            End Get
            Set(value As Integer)
                setCount(value)
            End Set
        End Property
        Friend Function IsVisible(index As Integer) As Boolean
            Dim r As Row = Nothing
            Return Not map.TryGetValue(index, r) OrElse r.Visible
        End Function
        Friend Function Find(index As Integer) As Row
            Dim r As Row = Nothing
            map.TryGetValue(index, r)
            Return r
        End Function
    End Class

    Public Class Column
        Private ReadOnly owner As SheetView, index As Integer
        Private _width As Integer = -1, _visible As Boolean = True, _cellType As FPCT.ICellType
        Private _allowSort As Boolean?
        Friend Sub New(owner As SheetView, index As Integer)
            Me.owner = owner : Me.index = index
        End Sub
        Public Property Width As Integer
            Get
                If _width >= 0 Then Return _width
                Return If(owner Is Nothing OrElse index < 0, 60, owner.Columns.Default.Width)
            End Get
            Set(value As Integer)
                _width = value : owner?.Changed()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : owner?.Changed()
            End Set
        End Property
        Public Property CellType As FPCT.ICellType
            Get
                Return _cellType
            End Get
            Set(value As FPCT.ICellType)
                _cellType = value : owner?.Changed()
            End Set
        End Property
        Public Property Locked As Boolean
        Public Property Tag As Object
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property VisualStyles As FarPoint.Win.VisualStyles
        Friend Range As List(Of Column), FilterText As String
        Private _autoFilter As Boolean
        ''' <summary>Set through a range, it reaches each column of it; set at all, it drops the value
        ''' chosen in the column's header (FilterText).</summary>
        Public Property AllowAutoFilter As Boolean
            Get
                Return _autoFilter
            End Get
            Set(value As Boolean)
                _autoFilter = value : FilterText = Nothing
                Range?.ForEach(Sub(x) x.AllowAutoFilter = value)
                owner?.Changed()
            End Set
        End Property
        Public Property AllowAutoSort As Boolean
            Get
                Return If(_allowSort, owner IsNot Nothing AndAlso owner.AllSortable)
            End Get
            Set(value As Boolean)
                _allowSort = value
            End Set
        End Property

        ''' <summary>Width that fits the header caption and the widest cell text.</summary>
        Public Function GetPreferredWidth() As Integer
            If owner Is Nothing OrElse index < 0 Then Return Width
            Dim f = owner.CellFont()
            Dim w = 0
            For r = 0 To owner.ColumnHeader.RowCount - 1
                w = Math.Max(w, TextRenderer.MeasureText(owner.ColumnHeader.Cells(r, index).Text, owner.HeaderFont()).Width)
            Next
            For r = 0 To owner.RowCount - 1
                w = Math.Max(w, TextRenderer.MeasureText(owner.Cells(r, index).Text, f).Width)
            Next
            Return w
        End Function
    End Class

    Public Class Columns
        Implements IEnumerable(Of Column)
        Private ReadOnly owner As SheetView, list As New List(Of Column)
        Private ReadOnly getCount As Func(Of Integer), setCount As Action(Of Integer)
        Friend Sub New(owner As SheetView, getCount As Func(Of Integer), setCount As Action(Of Integer))
            Me.owner = owner : Me.getCount = getCount : Me.setCount = setCount
            [Default] = New Column(owner, -1)
        End Sub
        Public ReadOnly Property [Default] As Column
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                While list.Count <= index
                    list.Add(New Column(owner, list.Count))
                End While
                Return list(index)
            End Get
        End Property
        ''' <summary>A range of columns; of the settings made through it only AllowAutoFilter has an effect.</summary>
        Default Public ReadOnly Property Item(first As Integer, last As Integer) As Column
            Get
                Return New Column(Nothing, -1) With {.Range = Enumerable.Range(first, Math.Max(0, last - first + 1)).Select(Function(i) Item(i)).ToList()}
            End Get
        End Property
        Public Property Count As Integer
            Get
                Return getCount()
            End Get
            Set(value As Integer)
                setCount(value)
            End Set
        End Property
        Public Function GetEnumerator() As IEnumerator(Of Column) Implements IEnumerable(Of Column).GetEnumerator
            Return Enumerable.Range(0, Count).Select(Function(i) Item(i)).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Column header, row header or column footer of a sheet.</summary>
    Public Class Header
        Private Class HeaderArea
            Inherits CellArea
            Private ReadOnly h As Header
            Friend ReadOnly Labels As New Dictionary(Of Long, Object)
            Sub New(h As Header)
                Me.h = h
            End Sub
            Friend Overrides Function GetValue(r As Integer, c As Integer) As Object
                Dim v As Object = Nothing
                If Labels.TryGetValue((CLng(r) << 20) Or c, v) Then Return v
                Return h.AutoLabel(r, c)
            End Function
            Friend Overrides Sub SetValue(r As Integer, c As Integer, v As Object)
                Labels((CLng(r) << 20) Or c) = v
                Changed()
            End Sub
            Friend Overrides Sub Changed()
                h.sheet.Changed()
            End Sub
        End Class

        Private ReadOnly sheet As SheetView, kind As Integer ' 0 column header, 1 row header, 2 footer
        Private ReadOnly area As HeaderArea
        Private ReadOnly rowMap As New Dictionary(Of Integer, Row)
        Private _rowCount As Integer = 1, _columnCount As Integer = 1
        Friend Sub New(sheet As SheetView, kind As Integer)
            Me.sheet = sheet : Me.kind = kind
            area = New HeaderArea(Me)
            Cells = New Cells(area)
            Visible = kind <> 2
            If kind = 1 Then
                Rows = sheet.Rows
                Columns = New Columns(sheet, Function() _columnCount, Sub(n) ColumnCount = n)
            Else
                Rows = New Rows(sheet, rowMap, Function() _rowCount, Sub(n) RowCount = n)
                Columns = sheet.Columns
            End If
        End Sub

        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Rows As Rows
        Public ReadOnly Property Columns As Columns
        Public Property DefaultStyle As New StyleInfo()
        Public Property HorizontalGridLine As GridLine
        Public Property VerticalGridLine As GridLine
        Public Property AutoText As HeaderAutoText = HeaderAutoText.Numbers
        Public Property AutoTextIndex As Integer = -1
        Private _visible As Boolean
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : sheet.Changed()
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return If(kind = 1, sheet.RowCount, _rowCount)
            End Get
            Set(value As Integer)
                If kind = 1 Then sheet.RowCount = value Else _rowCount = Math.Max(0, value) : sheet.Changed()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return If(kind = 1, _columnCount, sheet.ColumnCount)
            End Get
            Set(value As Integer)
                If kind = 1 Then _columnCount = Math.Max(0, value) : sheet.Changed() Else sheet.ColumnCount = value
            End Set
        End Property

        Friend Sub ClearLabels()
            area.Labels.Clear()
        End Sub

        Friend Function HasSpan(r As Integer, c As Integer) As CellRange
            Return If(kind = 0, sheet.Models.ColumnHeaderSpan.Find(r, c), Nothing)
        End Function

        Private Function AutoLabel(r As Integer, c As Integer) As Object
            Select Case kind
                Case 0
                    If r <> _rowCount - 1 Then Return Nothing
                    Dim name = sheet.BoundColumnName(c)
                    If name IsNot Nothing Then Return name
                    Dim s = "", n = c + 1
                    While n > 0
                        s = Chr(65 + (n - 1) Mod 26) & s
                        n = (n - 1) \ 26
                    End While
                    Return s
                Case 1
                    Return If(AutoText = HeaderAutoText.Blank, Nothing, CStr(r + 1))
            End Select
            Return Nothing
        End Function
    End Class

    Public Class Models
        Private ReadOnly sheet As SheetView
        Private _data As ISheetDataModel
        Friend Sub New(sheet As SheetView)
            Me.sheet = sheet
        End Sub
        Public ReadOnly Property Selection As New SelectionModel()
        Public ReadOnly Property ColumnHeaderSpan As New SpanModel()
        Public Property Data As ISheetDataModel
            Get
                Return _data
            End Get
            Set(value As ISheetDataModel)
                If _data IsNot Nothing Then RemoveHandler _data.Changed, AddressOf sheet.DataChanged
                _data = value
                AddHandler _data.Changed, AddressOf sheet.DataChanged
                sheet.DataChanged(True)
            End Set
        End Property
    End Class

    Public Class SheetView
        Implements ISupportInitialize

        Private Class DataArea
            Inherits CellArea
            Private ReadOnly s As SheetView
            Sub New(s As SheetView)
                Me.s = s
            End Sub
            Friend Overrides Function GetValue(r As Integer, c As Integer) As Object
                Return s.Models.Data.GetValue(s.ModelRow(r), c)
            End Function
            Friend Overrides Sub SetValue(r As Integer, c As Integer, v As Object)
                s.Models.Data.SetValue(s.ModelRow(r), c, v)
            End Sub
            Friend Overrides Function GetText(r As Integer, c As Integer) As String
                Return FormatValue(s.CellTypeOf(c), GetValue(r, c))
            End Function
            Friend Overrides Sub SetText(r As Integer, c As Integer, t As String)
                Dim kind = s.CellTypeOf(c)
                Dim v As Object = t
                If TypeOf kind Is FPCT.NumberCellType Then
                    v = If(String.IsNullOrEmpty(t), Nothing, If(IsNumeric(t), CObj(CDbl(t)), t))
                ElseIf TypeOf kind Is FPCT.CheckBoxCellType AndAlso (t = "True" OrElse t = "False") Then
                    v = CBool(t)
                End If
                SetValue(r, c, v)
            End Sub
            Friend Overrides Sub Changed()
                s.Changed()
            End Sub
        End Class

        Friend Owner As FpSpread
        Private dataCells As DataArea
        Private rowMap As Dictionary(Of Integer, Row)
        Private sortMap As List(Of Integer)
        Private sortCol As Integer = -1, sortAsc As Boolean = True
        Friend AllSortable As Boolean
        Private _source As Object

        Public Sub New()
            Reset()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        Public Sub Reset()
            dataCells = New DataArea(Me)
            Cells = New Cells(dataCells)
            rowMap = New Dictionary(Of Integer, Row)
            Rows = New Rows(Me, rowMap, Function() RowCount, Sub(n) RowCount = n)
            Columns = New Columns(Me, Function() ColumnCount, Sub(n) ColumnCount = n)
            Models = New Models(Me)
            sortMap = Nothing : sortCol = -1 : AllSortable = False : _source = Nothing
            Models.Data = New DefaultSheetDataModel(0, 0)
            ColumnHeader = New Header(Me, 0)
            RowHeader = New Header(Me, 1)
            ColumnFooter = New Header(Me, 2)
            DefaultStyle = New StyleInfo() : SheetCornerStyle = New StyleInfo() : ColumnFooterSheetCornerStyle = New StyleInfo()
            AlternatingRows = New AlternatingRows()
            GroupInfos = New List(Of GroupInfo)() : GroupBarInfo = New GroupBarInfo()
            _ActiveRowIndex = 0 : _ActiveColumnIndex = 0
            OperationMode = OperationMode.Normal : SelectionUnit = SelectionUnit.Cell : SelectionPolicy = SelectionPolicy.MultiRange
            SelectionStyle = SelectionStyles.Both : GroupingPolicy = GroupingPolicy.ExpandAll
            AllowGroup = False : GroupBarVisible = False : FrozenColumnCount = 0 : ZoomFactor = 1.0F
            GrayAreaBackColor = Color.Empty : SelectionBackColor = Color.Empty
            SheetName = "Sheet1"
        End Sub

        Public Property SheetName As String
        Public Property Cells As Cells
        Public Property Rows As Rows
        Public Property Columns As Columns
        Public Property Models As Models
        Public Property ColumnHeader As Header
        Public Property RowHeader As Header
        Public Property ColumnFooter As Header
        Public Property AlternatingRows As AlternatingRows
        Public Property GroupInfos As List(Of GroupInfo)
        Public Property GroupBarInfo As GroupBarInfo
        Public Property DefaultStyle As StyleInfo
        Public Property SheetCornerStyle As StyleInfo
        Public Property ColumnFooterSheetCornerStyle As StyleInfo
        Public Property SheetCornerStyleName As String
        Public Property SheetCornerVerticalGridLine As GridLine
        Public Property ReferenceStyle As ReferenceStyle
        Public Property OperationMode As OperationMode
        Public Property SelectionUnit As SelectionUnit
        Public Property SelectionPolicy As SelectionPolicy
        Public Property SelectionStyle As SelectionStyles
        Public Property SelectionBackColor As Color
        Public Property GrayAreaBackColor As Color
        Public Property ZoomFactor As Single
        Public Property AllowGroup As Boolean
        Public Property GroupMaximumLevel As Integer
        Private _skin As SheetSkin
        Public Property ActiveSkin As SheetSkin
            Get
                If _skin Is Nothing Then _skin = New SheetSkin("Default")
                Return _skin
            End Get
            Set(value As SheetSkin)
                _skin = value
            End Set
        End Property

        Private _groupBar As Boolean, _frozen As Integer
        Public Property GroupBarVisible As Boolean
            Get
                Return _groupBar
            End Get
            Set(value As Boolean)
                _groupBar = value : Changed()
            End Set
        End Property
        Public Property FrozenColumnCount As Integer
            Get
                Return _frozen
            End Get
            Set(value As Integer)
                _frozen = Math.Max(0, value) : Changed()
            End Set
        End Property
        Public Property RowHeaderVisible As Boolean
            Get
                Return RowHeader.Visible
            End Get
            Set(value As Boolean)
                RowHeader.Visible = value
            End Set
        End Property
        Public Property RowHeaderColumnCount As Integer
            Get
                Return RowHeader.ColumnCount
            End Get
            Set(value As Integer)
                RowHeader.ColumnCount = value
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return Models.Data.RowCount
            End Get
            Set(value As Integer)
                Models.Data.RowCount = value
                For Each k In rowMap.Keys.Where(Function(i) i >= value).ToList()
                    rowMap.Remove(k)
                Next
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return Models.Data.ColumnCount
            End Get
            Set(value As Integer)
                Models.Data.ColumnCount = value
            End Set
        End Property

        ''' <summary>Binds a DataTable (through its default view), a DataView or the first table of a
        ''' DataSet; anything else leaves an empty unbound sheet.</summary>
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                Dim dv As DataView = TryCast(value, DataView)
                If TypeOf value Is DataTable Then dv = CType(value, DataTable).DefaultView
                If TypeOf value Is DataSet AndAlso CType(value, DataSet).Tables.Count > 0 Then dv = CType(value, DataSet).Tables(0).DefaultView
                rowMap.Clear() : sortMap = Nothing : sortCol = -1
                ColumnHeader.ClearLabels()
                Models.Selection.Clear()
                Models.Data = If(dv Is Nothing, New DefaultSheetDataModel(0, ColumnCount), New DefaultSheetDataModel(dv))
                _ActiveRowIndex = 0 : _ActiveColumnIndex = 0
            End Set
        End Property

        Friend Function BoundColumnName(c As Integer) As String
            Dim m = Models.Data
            If TypeOf m Is GroupDataModel Then m = CType(m, GroupDataModel).TargetModel
            Dim dm = TryCast(m, DefaultSheetDataModel)
            If dm Is Nothing OrElse dm.BoundView Is Nothing OrElse c < 0 OrElse c >= dm.BoundView.Table.Columns.Count Then Return Nothing
            Return dm.BoundView.Table.Columns(c).Caption
        End Function

        ' ---- changes, sorting, grouping

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.SheetChanged(Me)
        End Sub

        Friend Sub DataChanged(structural As Boolean)
            If structural Then sortMap = Nothing
            Changed()
        End Sub

        Friend Function ModelRow(r As Integer) As Integer
            If sortCol < 0 OrElse TypeOf Models.Data Is GroupDataModel Then Return r
            If sortMap Is Nothing OrElse sortMap.Count <> Models.Data.RowCount Then BuildSort()
            Return If(r >= 0 AndAlso r < sortMap.Count, sortMap(r), r)
        End Function

        Friend Shared ReadOnly ValueComparer As IComparer(Of Object) = Comparer(Of Object).Create(AddressOf CompareValues)

        Friend Shared Function CompareValues(a As Object, b As Object) As Integer
            If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, If(b Is Nothing, 0, -1), 1)
            If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return CType(a, IComparable).CompareTo(b)
            If Not TypeOf a Is String AndAlso Not TypeOf b Is String AndAlso IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase)
        End Function

        Private Sub BuildSort()
            Dim m = Models.Data, c = sortCol
            Dim keys = Enumerable.Range(0, m.RowCount).Select(Function(i) m.GetValue(i, c)).ToList()
            Dim order = Enumerable.Range(0, keys.Count)
            sortMap = If(sortAsc, order.OrderBy(Function(i) keys(i), ValueComparer), order.OrderByDescending(Function(i) keys(i), ValueComparer)).ToList()
        End Sub

        ''' <summary>Sorts the rows on a column, ascending first and the other way on a repeat.</summary>
        Public Sub AutoSortColumn(column As Integer)
            If column = sortCol Then sortAsc = Not sortAsc Else sortCol = column : sortAsc = True
            sortMap = Nothing
            Changed()
        End Sub

        Public Sub SetColumnAllowAutoSort(column As Integer, value As Boolean)
            If column = -1 Then
                AllSortable = value
            Else
                Columns(column).AllowAutoSort = value
            End If
        End Sub

        Private _groupingPolicy As GroupingPolicy
        Public Property GroupingPolicy As GroupingPolicy
            Get
                Return _groupingPolicy
            End Get
            Set(value As GroupingPolicy)
                _groupingPolicy = value
                Dim g = TryCast(Models.Data, GroupDataModel)
                If g IsNot Nothing Then g.ExpandAll(value = GroupingPolicy.ExpandAll)
            End Set
        End Property

        ''' <summary>Groups the rows by a column, as dropping its header on the group bar does.</summary>
        Friend Sub GroupBy(column As Integer)
            Dim m = Models.Data
            If TypeOf m Is GroupDataModel Then m = CType(m, GroupDataModel).TargetModel
            sortCol = -1 : sortMap = Nothing
            rowMap.Clear()
            Models.Data = New GroupDataModel(m, column, ColumnHeader.Cells(ColumnHeader.RowCount - 1, column).Text, _groupingPolicy = GroupingPolicy.ExpandAll)
        End Sub

        ' ---- active cell and selection

        Public Property ActiveRowIndex As Integer
            Get
                Return _ActiveRowIndex
            End Get
            Set(value As Integer)
                SetActiveCell(value, _ActiveColumnIndex)
            End Set
        End Property
        Private _ActiveRowIndex, _ActiveColumnIndex As Integer

        Public Property ActiveColumnIndex As Integer
            Get
                Return _ActiveColumnIndex
            End Get
            Set(value As Integer)
                SetActiveCell(_ActiveRowIndex, value)
            End Set
        End Property

        Public Sub SetActiveCell(row As Integer, column As Integer)
            _ActiveRowIndex = row : _ActiveColumnIndex = column
            Select Case OperationMode
                Case OperationMode.SingleSelect, OperationMode.RowMode, OperationMode.ExtendedSelect, OperationMode.MultiSelect
                    Models.Selection.Clear()
                    Models.Selection.Add(row, -1, 1, -1)
                Case OperationMode.Normal
                    Models.Selection.Clear()
                    If SelectionUnit = SelectionUnit.Row Then Models.Selection.Add(row, -1, 1, -1)
            End Select
            Changed()
        End Sub

        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            If SelectionPolicy = SelectionPolicy.Single Then Models.Selection.Clear()
            Models.Selection.Add(row, column, rowCount, columnCount)
            Changed()
        End Sub

        Public ReadOnly Property ActiveRow As Row
            Get
                Return Rows(_ActiveRowIndex)
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Cell
            Get
                Return Cells(_ActiveRowIndex, _ActiveColumnIndex)
            End Get
        End Property

        ' ---- helpers for painting and searching

        Friend Function CellTypeOf(c As Integer) As FPCT.ICellType
            If c < 0 OrElse c >= ColumnCount Then Return Nothing
            Return Columns(c).CellType
        End Function

        ''' <summary>False for a row whose text differs from the value chosen in a filtered column's header.</summary>
        Friend Function PassesFilter(r As Integer) As Boolean
            Return IsGroupRow(r) OrElse Enumerable.Range(0, ColumnCount).All(Function(c) Not Columns(c).AllowAutoFilter OrElse Columns(c).FilterText Is Nothing OrElse Cells(r, c).Text = Columns(c).FilterText)
        End Function

        Friend Function IsGroupRow(r As Integer) As Boolean
            Dim g = TryCast(Models.Data, GroupDataModel)
            Return g IsNot Nothing AndAlso g.IsGroupRow(r)
        End Function

        Friend Function CellStyle(r As Integer, c As Integer) As StyleInfo
            Return dataCells.Style(r, c, False)
        End Function

        Friend Function CellFont() As Font
            Return If(DefaultStyle.Font, Owner?.Font)
        End Function

        Friend Function HeaderFont() As Font
            Return If(ColumnHeader.DefaultStyle.Font, CellFont())
        End Function

        Friend Shared Function FormatValue(cellType As FPCT.ICellType, v As Object) As String
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Dim n = TryCast(cellType, FPCT.NumberCellType)
            If n IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumeric(v) Then
                Return CDbl(v).ToString(If(n.ShowSeparator, "N", "F") & Math.Max(0, n.DecimalPlaces))
            End If
            If TypeOf cellType Is FPCT.DateTimeCellType AndAlso TypeOf v Is Date Then
                Select Case CType(cellType, FPCT.DateTimeCellType).DateTimeFormat
                    Case FPCT.DateTimeFormat.ShortDate : Return CDate(v).ToShortDateString()
                    Case FPCT.DateTimeFormat.LongDate : Return CDate(v).ToLongDateString()
                    Case FPCT.DateTimeFormat.TimeOnly : Return CDate(v).ToLongTimeString()
                End Select
            End If
            Return Convert.ToString(v)
        End Function
    End Class

    Public Class SheetViewCollection
        Implements IEnumerable(Of SheetView)
        Private ReadOnly owner As FpSpread, list As New List(Of SheetView)
        Friend Sub New(owner As FpSpread)
            Me.owner = owner
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As SheetView
            Get
                Return list(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Public Sub Add(sheet As SheetView)
            sheet.Owner = owner
            list.Add(sheet)
            owner.Invalidate()
        End Sub
        Public Sub AddRange(sheets As SheetView())
            For Each s In sheets
                Add(s)
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of SheetView) Implements IEnumerable(Of SheetView).GetEnumerator
            Return list.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
