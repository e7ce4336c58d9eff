' Stand-in for the FarPoint Spread grid, written for this project: the data, selection and span
' models behind a sheet, and the cell types. Only what the SYMETRO files use.
Imports System.ComponentModel
Imports System.Globalization

Namespace FarPoint.Win.Spread.Model

    ''' <summary>
    ''' A sheet reads cells through ISheetDataModel: DefaultSheetDataModel holds sparse unbound
    ''' values or a bound DataView, GroupDataModel wraps another model and rebuilds its groups after
    ''' structural changes, and the selection and span models keep CellRange lists in which -1
    ''' covers a whole row or column.
    ''' </summary>
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

    Public Enum SelectionUnit
        Cell
        Row
        Column
    End Enum

    Public Enum SelectionPolicy
        [Single]
        Range
        MultiRange
    End Enum

    Public Enum GroupingPolicy
        ExpandAll
        CollapseAll
        ExpandParents
    End Enum

    Public Enum MergePolicy
        None
        Always
        Restricted
    End Enum

    Public Class CellRange
        Public ReadOnly Row, Column, RowCount, ColumnCount As Integer
        Public Sub New(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Me.Row = row : Me.Column = column : Me.RowCount = rowCount : Me.ColumnCount = columnCount
        End Sub
        Public Function Contains(r As Integer, c As Integer) As Boolean
            Return (Row = -1 OrElse (r >= Row AndAlso r < Row + RowCount)) AndAlso
                   (Column = -1 OrElse (c >= Column AndAlso c < Column + ColumnCount))
        End Function
    End Class

    ''' <summary>Cell values of a sheet, in model rows and columns.</summary>
    Public Interface ISheetDataModel
        Property RowCount As Integer
        Property ColumnCount As Integer
        Function GetValue(row As Integer, column As Integer) As Object
        Sub SetValue(row As Integer, column As Integer, value As Object)
        ''' <summary>Raised on every change; structural when rows came, went or moved.</summary>
        Event Changed(structural As Boolean)
    End Interface

    ''' <summary>Unbound cells (sparse) or the rows of a bound DataView.</summary>
    Public Class DefaultSheetDataModel
        Implements ISheetDataModel

        Private ReadOnly store As New Dictionary(Of Long, Object)
        Private rows, cols As Integer
        Private WithEvents view As DataView
        Public Event Changed(structural As Boolean) Implements ISheetDataModel.Changed

        Public Sub New(rowCount As Integer, columnCount As Integer)
            rows = rowCount : cols = columnCount
        End Sub

        Public Sub New(source As DataView)
            view = source : cols = source.Table.Columns.Count
        End Sub

        Friend ReadOnly Property BoundView As DataView
            Get
                Return view
            End Get
        End Property

        Private Shared Function Key(r As Integer, c As Integer) As Long
            Return (CLng(r) << 20) Or c
        End Function

        Public Property RowCount As Integer Implements ISheetDataModel.RowCount
            Get
                Return If(view Is Nothing, rows, view.Count)
            End Get
            Set(value As Integer)
                If view IsNot Nothing OrElse value = rows Then Return
                rows = Math.Max(0, value)
                Trim()
                RaiseEvent Changed(True)
            End Set
        End Property

        Public Property ColumnCount As Integer Implements ISheetDataModel.ColumnCount
            Get
                Return cols
            End Get
            Set(value As Integer)
                If value = cols Then Return
                cols = Math.Max(0, value)
                Trim()
                RaiseEvent Changed(True)
            End Set
        End Property

        Private Sub Trim()
            Dim gone As New List(Of Long)
            For Each k In store.Keys
                If (k >> 20) >= rows OrElse (k And &HFFFFF) >= cols Then gone.Add(k)
            Next
            For Each k In gone
                store.Remove(k)
            Next
        End Sub

        Public Function GetValue(row As Integer, column As Integer) As Object Implements ISheetDataModel.GetValue
            Dim v As Object = Nothing
            If view IsNot Nothing Then
                If row < 0 OrElse row >= view.Count OrElse column < 0 OrElse column >= view.Table.Columns.Count Then Return Nothing
                v = view(row)(column)
                Return If(v Is DBNull.Value, Nothing, v)
            End If
            If row >= 0 AndAlso column >= 0 Then store.TryGetValue(Key(row, column), v)
            Return v
        End Function

        Public Sub SetValue(row As Integer, column As Integer, value As Object) Implements ISheetDataModel.SetValue
            If row < 0 OrElse column < 0 Then Return
            If view IsNot Nothing Then
                If row >= view.Count OrElse column >= view.Table.Columns.Count Then Return
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso
                                            view.Table.Columns(column).DataType IsNot GetType(String)) Then value = DBNull.Value
                view(row).Row(column) = value
                Return
            End If
            If value Is Nothing Then store.Remove(Key(row, column)) Else store(Key(row, column)) = value
            RaiseEvent Changed(False)
        End Sub

        Private Sub view_ListChanged(sender As Object, e As ListChangedEventArgs) Handles view.ListChanged
            RaiseEvent Changed(e.ListChangedType <> ListChangedType.ItemChanged)
        End Sub
    End Class

    ''' <summary>Rows of a target model grouped by the values of one column: a header row per
    ''' group, followed by its rows while the group is expanded.</summary>
    Public Class GroupDataModel
        Implements ISheetDataModel

        Friend Class Group
            Public Value As Object
            Public Rows As New List(Of Integer)
            Public Expanded As Boolean
        End Class

        Private WithEvents target As ISheetDataModel
        Friend ReadOnly GroupColumn As Integer
        Friend ReadOnly Caption As String
        Friend Groups As New List(Of Group)
        Private ReadOnly entries As New List(Of Integer()) ' {group index, target row or -1}
        Private ReadOnly expandNew As Boolean
        Public Event Changed(structural As Boolean) Implements ISheetDataModel.Changed

        Public Sub New(targetModel As ISheetDataModel, column As Integer, caption As String, expanded As Boolean)
            target = targetModel : GroupColumn = column : Me.Caption = caption : expandNew = expanded
            Build()
        End Sub

        Public ReadOnly Property TargetModel As ISheetDataModel
            Get
                Return target
            End Get
        End Property

        Private Sub Build()
            Dim wasOpen As New Dictionary(Of String, Boolean)
            For Each g In Groups
                wasOpen(Convert.ToString(g.Value)) = g.Expanded
            Next
            Groups = New List(Of Group)
            Dim byKey As New Dictionary(Of String, Group)
            For r = 0 To target.RowCount - 1
                Dim v = target.GetValue(r, GroupColumn)
                Dim k = Convert.ToString(v)
                Dim g As Group = Nothing
                If Not byKey.TryGetValue(k, g) Then
                    Dim open As Boolean
                    If Not wasOpen.TryGetValue(k, open) Then open = expandNew
                    g = New Group With {.Value = v, .Expanded = open}
                    byKey(k) = g
                    Groups.Add(g)
                End If
                g.Rows.Add(r)
            Next
            Groups = Groups.OrderBy(Function(g) g.Value, SheetView.ValueComparer).ToList()
            Layout()
        End Sub

        Friend Sub Layout()
            entries.Clear()
            For gi = 0 To Groups.Count - 1
                entries.Add(New Integer() {gi, -1})
                If Groups(gi).Expanded Then
                    For Each r In Groups(gi).Rows
                        entries.Add(New Integer() {gi, r})
                    Next
                End If
            Next
            RaiseEvent Changed(True)
        End Sub

        Friend Sub ExpandAll(open As Boolean)
            For Each g In Groups
                g.Expanded = open
            Next
            Layout()
        End Sub

        Friend Function IsGroupRow(row As Integer) As Boolean
            Return row >= 0 AndAlso row < entries.Count AndAlso entries(row)(1) = -1
        End Function

        Friend Sub Toggle(row As Integer)
            If Not IsGroupRow(row) Then Return
            Dim g = Groups(entries(row)(0))
            g.Expanded = Not g.Expanded
            Layout()
        End Sub

        Public Property RowCount As Integer Implements ISheetDataModel.RowCount
            Get
                Return entries.Count
            End Get
            Set(value As Integer)
            End Set
        End Property

        Public Property ColumnCount As Integer Implements ISheetDataModel.ColumnCount
            Get
                Return target.ColumnCount
            End Get
            Set(value As Integer)
                target.ColumnCount = value
            End Set
        End Property

        Public Function GetValue(row As Integer, column As Integer) As Object Implements ISheetDataModel.GetValue
            If row < 0 OrElse row >= entries.Count Then Return Nothing
            Dim e = entries(row)
            If e(1) >= 0 Then Return target.GetValue(e(1), column)
            Dim g = Groups(e(0))
            Return If(column = 0, Caption & ": " & Convert.ToString(g.Value) & " (" & g.Rows.Count & ")", Nothing)
        End Function

        Public Sub SetValue(row As Integer, column As Integer, value As Object) Implements ISheetDataModel.SetValue
            If row >= 0 AndAlso row < entries.Count AndAlso entries(row)(1) >= 0 Then target.SetValue(entries(row)(1), column, value)
        End Sub

        Private Sub target_Changed(structural As Boolean) Handles target.Changed
            If structural Then Build() Else RaiseEvent Changed(False)
        End Sub
    End Class

    Public Class SelectionModel
        Friend ReadOnly Ranges As New List(Of CellRange)
        Public ReadOnly Property AnchorRow As Integer = -1
        Public ReadOnly Property AnchorColumn As Integer = -1
        Public ReadOnly Property LeadRow As Integer = -1
        Public ReadOnly Property LeadColumn As Integer = -1

        Friend Sub Clear()
            Ranges.Clear()
            _AnchorRow = -1 : _AnchorColumn = -1 : _LeadRow = -1 : _LeadColumn = -1
        End Sub

        Friend Sub Add(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Ranges.Add(New CellRange(row, column, rowCount, columnCount))
            _AnchorRow = row : _AnchorColumn = column
            _LeadRow = If(row = -1, -1, row + rowCount - 1)
            _LeadColumn = If(column = -1, -1, column + columnCount - 1)
        End Sub

        Friend Function IsSelected(r As Integer, c As Integer) As Boolean
            For Each rg In Ranges
                If rg.Contains(r, c) Then Return True
            Next
            Return False
        End Function
    End Class

    ''' <summary>Header cells joined across rows and columns.</summary>
    Public Class SpanModel
        Friend ReadOnly Spans As New List(Of CellRange)
        Public Sub Add(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Spans.RemoveAll(Function(s) s.Row = row AndAlso s.Column = column)
            Spans.Add(New CellRange(row, column, rowCount, columnCount))
        End Sub
        Friend Function Find(r As Integer, c As Integer) As CellRange
            For Each s In Spans
                If s.Contains(r, c) Then Return s
            Next
            Return Nothing
        End Function
    End Class

End Namespace

Namespace FarPoint.Win.Spread.CellType

    Public Interface ICellType
    End Interface

    Public Enum DateTimeFormat
        ShortDate
        LongDate
        TimeOnly
        ShortDateWithTime
        UserDefined
    End Enum

    Public Class GeneralCellType
        Implements ICellType
        Public Property WordWrap As Boolean
    End Class

    Public Class NumberCellType
        Implements ICellType
        Public Property DecimalPlaces As Integer = 2
        Public Property MaximumValue As Double = 99999999999999.0
        Public Property MinimumValue As Double = -99999999999999.0
        Public Property ShowSeparator As Boolean
    End Class

    Public Class CheckBoxCellType
        Implements ICellType
    End Class

    Public Class ButtonCellType
        Implements ICellType
        Public Property Text As String
    End Class

    Public Class DateTimeCellType
        Implements ICellType
        Public Property DateTimeFormat As DateTimeFormat = DateTimeFormat.ShortDate
    End Class

End Namespace
