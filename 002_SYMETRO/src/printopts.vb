Imports System.Drawing.Printing
Imports FarPoint.Win.Spread

''' <summary>
''' Print options of a form's grid (its MainGrid): all rows or the selection the caller put into
''' Module1.pi, portrait or landscape. The chosen range goes into pi, and the grid is printed or
''' previewed through a PrintDocument.
''' </summary>
Public Class printopts
    Public printingfrm As Form
    Private PrintGrid As FpSpread
    Private PrintRows, PrintCols As List(Of Integer)
    Private NextRow As Integer
    Private WithEvents PDoc As New PrintDocument

    Public Sub StartPage(ByVal frm As Form)
        printingfrm = frm
        PrintGrid = frm.Controls.Find("MainGrid", True).OfType(Of FpSpread).FirstOrDefault
        If PrintGrid Is Nothing Then Exit Sub
        rbSelection.Enabled = Module1.pi.RowStart >= 0
        rbSelection.Checked = rbSelection.Enabled
        rbAll.Checked = Not rbSelection.Enabled
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints frm's grid, offering its current selection (from the anchor to the lead cell) as the
    ''' range. A closed options form is disposed, so a fresh one is made.
    ''' </summary>
    Public Shared Sub PrintSelection(ByVal frm As Form, ByVal Grid As FpSpread)
        With Module1.pi
            .ColStart = Grid.ActiveSheet.Models.Selection.AnchorColumn
            .ColEnd = Grid.ActiveSheet.Models.Selection.LeadColumn
            .RowStart = Grid.ActiveSheet.Models.Selection.AnchorRow
            .RowEnd = Grid.ActiveSheet.Models.Selection.LeadRow
        End With
        If My.Forms.printopts.IsDisposed Then My.Forms.printopts = New printopts()
        My.Forms.printopts.StartPage(frm)
    End Sub

    ''' <summary>
    ''' Puts the chosen range into pi (a start of -1 means the whole width or length), then lists the
    ''' visible rows and columns in it.
    ''' </summary>
    Public Sub SetRange()
        With PrintGrid.Sheets(0)
            If rbAll.Checked Then
                Module1.pi.RowStart = 0
                Module1.pi.RowEnd = .RowCount - 1
                Module1.pi.ColStart = 0
                Module1.pi.ColEnd = .ColumnCount - 1
            End If
            Dim r0 As Integer = Math.Min(Module1.pi.RowStart, Module1.pi.RowEnd), r1 As Integer = Math.Max(Module1.pi.RowStart, Module1.pi.RowEnd)
            Dim c0 As Integer = Math.Min(Module1.pi.ColStart, Module1.pi.ColEnd), c1 As Integer = Math.Max(Module1.pi.ColStart, Module1.pi.ColEnd)
            If r0 < 0 Then r0 = 0 : r1 = .RowCount - 1
            If c0 < 0 Then c0 = 0 : c1 = .ColumnCount - 1
            PrintRows = Enumerable.Range(r0, Math.Max(0, Math.Min(r1, .RowCount - 1) - r0 + 1)).Where(Function(r) .Rows(r).Visible).ToList
            PrintCols = Enumerable.Range(c0, Math.Max(0, Math.Min(c1, .ColumnCount - 1) - c0 + 1)).Where(Function(c) .Columns(c).Visible).ToList
        End With
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click, btnPreview.Click
        SetRange()
        PDoc.DocumentName = printingfrm.Text
        PDoc.DefaultPageSettings.Landscape = rbLandscape.Checked
        Try
            If sender Is btnPreview Then
                Using Dlg As New PrintPreviewDialog
                    Dlg.Document = PDoc
                    Dlg.ShowDialog(Me)
                End Using
            Else
                Using Dlg As New PrintDialog
                    Dlg.Document = PDoc
                    If Dlg.ShowDialog(Me) = DialogResult.OK Then PDoc.Print()
                End Using
            End If
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub PDoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PDoc.BeginPrint
        NextRow = 0
    End Sub

    ''' <summary>
    ''' One page: the form's title, the column headings, then as many rows as fit; the column widths
    ''' are the grid's, scaled to the page width.
    ''' </summary>
    Private Sub PDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PDoc.PrintPage
        Dim Sheet As SheetView = PrintGrid.Sheets(0)
        Dim Bounds As Rectangle = e.MarginBounds
        Dim TitleFont As New Font("Arial", 10, FontStyle.Bold), HeadFont As New Font("Arial", 8, FontStyle.Bold), CellFont As New Font("Arial", 8)
        Dim LineH As Single = CellFont.GetHeight(e.Graphics) + 4
        Dim Total As Single = Math.Max(1, PrintCols.Sum(Function(c) Sheet.Columns(c).Width))
        Dim Widths() As Single = PrintCols.Select(Function(c) CSng(Sheet.Columns(c).Width * Bounds.Width / Total)).ToArray
        Dim Fmt As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
        Dim y As Single = Bounds.Top

        e.Graphics.DrawString(printingfrm.Text, TitleFont, Brushes.Black, Bounds.Left, y)
        y += TitleFont.GetHeight(e.Graphics) + 4
        Dim x As Single = Bounds.Left
        For i As Integer = 0 To PrintCols.Count - 1
            Dim Head As String = Sheet.ColumnHeader.Cells(Sheet.ColumnHeader.RowCount - 1, PrintCols(i)).Text
            If Head = "" Then Head = Sheet.ColumnHeader.Cells(0, PrintCols(i)).Text
            e.Graphics.DrawString(Head, HeadFont, Brushes.Black, New RectangleF(x, y, Widths(i), LineH), Fmt)
            x += Widths(i)
        Next
        y += LineH
        e.Graphics.DrawLine(Pens.Black, Bounds.Left, y - 2, Bounds.Right, y - 2)

        While NextRow < PrintRows.Count AndAlso y + LineH <= Bounds.Bottom
            x = Bounds.Left
            For i As Integer = 0 To PrintCols.Count - 1
                e.Graphics.DrawString(Sheet.Cells(PrintRows(NextRow), PrintCols(i)).Text, CellFont, Brushes.Black, New RectangleF(x, y, Widths(i), LineH), Fmt)
                x += Widths(i)
            Next
            y += LineH
            NextRow += 1
        End While
        e.HasMorePages = NextRow < PrintRows.Count
    End Sub

End Class
