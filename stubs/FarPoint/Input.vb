' Stand-in for the FarPoint input editors, written for this project: FpInteger, FpDouble, FpText
' and FpMask are text boxes whose Value and Text are what the user typed, clamped, rounded,
' upper-cased or shaped by a mask as set. Borders, margins and buttons are kept with no effect.
Imports System.Globalization

Namespace FarPoint.Win.Input

    ''' <summary>
    ''' Editors here are Windows Forms text boxes: number editors parse the box text on each Value
    ''' read and write it back clamped and rounded when focus leaves, and FpMask stores its text
    ''' without prompts and lays the mask over it again on every Text read.
    ''' </summary>
    Public Enum AutoCase
        None
        Upper
        Lower
    End Enum

    Public Enum EditModeCursorPosition
        [Default]
        Beginning
        [End]
        SelectAll
    End Enum

    Public Enum HorizontalAlignment
        Left
        Center
        Right
    End Enum

    Public MustInherit Class Border
    End Class

    Public Class EmptyBorder
        Inherits Border
    End Class

    Public Class LineBorder
        Inherits Border
        Public ReadOnly Property Color As Color
        Public Sub New(color As Color)
            Me.Color = color
        End Sub
    End Class

    ''' <summary>What every editor here has: a text box and the kept look-only settings.</summary>
    Public MustInherit Class FpEditBase
        Inherits TextBox
        Public Property AllowClipboardKeys As Boolean = True
        Public Property AutoHeight As Boolean
        Public Property Border As Border
        Public Property ButtonMarginColor As Color
        Public Property EditModeCursorPosition As EditModeCursorPosition
        Public Property MarginLeft As Integer
        Public Property MarginTop As Integer
        Public Property MarginRight As Integer

        Public Property AlignHorz As HorizontalAlignment
            Get
                Return CType(TextAlign, HorizontalAlignment)
            End Get
            Set(value As HorizontalAlignment)
                TextAlign = CType(value, System.Windows.Forms.HorizontalAlignment)
            End Set
        End Property

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If EditModeCursorPosition = EditModeCursorPosition.SelectAll Then
                BeginInvoke(New MethodInvoker(AddressOf SelectAll))
            ElseIf EditModeCursorPosition = EditModeCursorPosition.Beginning Then
                SelectionStart = 0
            End If
        End Sub
    End Class

    ''' <summary>Number editor: Value is the typed number within MinValue..MaxValue, rounded to
    ''' DecimalPlaces; an empty box has no value.</summary>
    Public MustInherit Class FpNumberBase
        Inherits FpEditBase

        Protected MustOverride Function Shape(d As Double) As Object
        Protected MustOverride Function Display(v As Object) As String
        Protected Overridable Function Allowed(ch As Char) As Boolean
            Return Char.IsDigit(ch) OrElse ch = "-"c
        End Function

        Public Property Value As Object
            Get
                Dim d As Double
                If Not Double.TryParse(MyBase.Text.Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return Nothing
                Return Shape(d)
            End Get
            Set(v As Object)
                If v Is Nothing OrElse v Is DBNull.Value OrElse (TypeOf v Is String AndAlso Not IsNumeric(v)) Then
                    MyBase.Text = ""
                Else
                    MyBase.Text = Display(Shape(CDbl(v)))
                End If
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Allowed(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            If MyBase.Text.Trim() <> "" Then Value = Value
            MyBase.OnLeave(e)
        End Sub
    End Class

    Public Class FpInteger
        Inherits FpNumberBase
        Public Property MinValue As Integer = Integer.MinValue
        Public Property MaxValue As Integer = Integer.MaxValue
        Public Property ButtonWidth As Integer

        Protected Overrides Function Shape(d As Double) As Object
            Return CInt(Math.Max(MinValue, Math.Min(MaxValue, Math.Round(d))))
        End Function
        Protected Overrides Function Display(v As Object) As String
            Return CInt(v).ToString(CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Focuses the box; with True its text is selected too.</summary>
        Public Overloads Function Focus(selectAll As Boolean) As Boolean
            Dim ok = Focus()
            If selectAll Then Me.SelectAll()
            Return ok
        End Function
    End Class

    Public Class FpDouble
        Inherits FpNumberBase
        Public Property MinValue As Double = Double.MinValue
        Public Property MaxValue As Double = Double.MaxValue
        Public Property DecimalPlaces As Integer = -1
        Public Property DecimalSeparator As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Public Property NumberGroupSeparator As String = CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        Public Property FixedPoint As Boolean

        Protected Overrides Function Allowed(ch As Char) As Boolean
            Return MyBase.Allowed(ch) OrElse DecimalSeparator.Contains(ch)
        End Function
        Protected Overrides Function Shape(d As Double) As Object
            d = Math.Max(MinValue, Math.Min(MaxValue, d))
            Return If(DecimalPlaces >= 0, Math.Round(d, DecimalPlaces), d)
        End Function
        Protected Overrides Function Display(v As Object) As String
            Return CDbl(v).ToString(If(FixedPoint AndAlso DecimalPlaces >= 0, "F" & DecimalPlaces, "G"), CultureInfo.CurrentCulture)
        End Function
    End Class

    Public Class FpText
        Inherits FpEditBase
        Public Property AllowNull As Boolean
        Public Property AutoCase As AutoCase
            Get
                Return If(CharacterCasing = CharacterCasing.Upper, AutoCase.Upper, If(CharacterCasing = CharacterCasing.Lower, AutoCase.Lower, AutoCase.None))
            End Get
            Set(value As AutoCase)
                CharacterCasing = If(value = AutoCase.Upper, CharacterCasing.Upper, If(value = AutoCase.Lower, CharacterCasing.Lower, CharacterCasing.Normal))
            End Set
        End Property
    End Class

    ''' <summary>Masked editor: in MaskString '#' takes a digit and any other character stands
    ''' as itself. Text is the typed characters laid into the mask; a typed literal skips to the
    ''' next one, and the places left empty show PromptChar only with PromptInclude.</summary>
    Public Class FpMask
        Inherits FpEditBase
        Public Property MaskChar As Char
        Public Property PromptChar As Char = "_"c
        Public Property PromptInclude As Boolean = True
        Public Property RequireFill As Boolean
        Public Property InvalidColor As Color
        Private _mask As String = ""
        Public Property MaskString As String
            Get
                Return _mask
            End Get
            Set(value As String)
                _mask = If(value, "")
                MaxLength = If(_mask = "", 32767, _mask.Length)
                MyBase.Text = Lay(MyBase.Text, False)
            End Set
        End Property

        Private Shared Function IsSlot(m As Char) As Boolean
            Return m = "#"c
        End Function

        Private Function Lay(raw As String, withPrompts As Boolean) As String
            If _mask = "" Then Return raw
            Dim sb As New System.Text.StringBuilder()
            Dim mi = 0
            For Each ch In If(raw, "")
                If mi >= _mask.Length Then Exit For
                If IsSlot(_mask(mi)) Then
                    If Char.IsDigit(ch) Then
                        sb.Append(ch) : mi += 1
                    ElseIf _mask.IndexOf(ch, mi) >= 0 AndAlso Not IsSlot(ch) Then
                        While mi < _mask.Length AndAlso IsSlot(_mask(mi))
                            If withPrompts Then sb.Append(PromptChar)
                            mi += 1
                        End While
                        If mi < _mask.Length AndAlso _mask(mi) = ch Then sb.Append(ch) : mi += 1
                    End If
                ElseIf ch = _mask(mi) Then
                    sb.Append(ch) : mi += 1
                ElseIf Char.IsDigit(ch) Then
                    While mi < _mask.Length AndAlso Not IsSlot(_mask(mi))
                        sb.Append(_mask(mi)) : mi += 1
                    End While
                    If mi < _mask.Length Then sb.Append(ch) : mi += 1
                End If
            Next
            If withPrompts AndAlso sb.Length > 0 Then
                While mi < _mask.Length
                    sb.Append(If(IsSlot(_mask(mi)), PromptChar, _mask(mi))) : mi += 1
                End While
            End If
            Return sb.ToString()
        End Function

        Public Overrides Property Text As String
            Get
                Return Lay(MyBase.Text, PromptInclude)
            End Get
            Set(value As String)
                MyBase.Text = Lay(value, False)
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If _mask <> "" AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso _mask.IndexOf(e.KeyChar) < 0 Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.Text = Lay(MyBase.Text, False)
            MyBase.OnLeave(e)
        End Sub
    End Class

End Namespace
