Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

''' <summary>
''' Exports a grid's table (tmpPassTbl) to a file: MS Excel (xlsx) with or without a header row,
''' CSV, HTML, PDF or XML, as Utility.SetExportFlagTrue sets the flags. ExpGrid lists the columns
''' with a tick (" "), the shown name (ColName) and, when the caller has one, the table column
''' (ColCode).
''' </summary>
Public Class frmExport
    ''' <summary>
    ''' The first True flag among CSVFlag, HTMLFlag, XMLFlag and PDFFlag picks the format. With none
    ''' set, an xlsx is written, with a bold heading row only if ExcelWithHDFlag is set.
    ''' </summary>
    Public ExcelFlag, XMLFlag, ExcelWithHDFlag, CSVFlag, PDFFlag, HTMLFlag As Boolean
    ''' <summary>
    ''' Starts the suggested file name and titles the HTML, PDF and XML output; Nothing gives the
    ''' title "Export".
    ''' </summary>
    Public PassEntryName As String
    ''' <summary>
    ''' Read through DefaultView, whose sort and filter decide which rows are written and in what
    ''' order.
    ''' </summary>
    Public tmpPassTbl As DataTable

    ''' <summary>
    ''' VisibleChanged also fires on hiding, and only the showing rebuilds the column list.
    ''' </summary>
    Private Sub frmExport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The default instance is shown again for every export, with a new column list.
        If Visible Then ConfExpGrid()
    End Sub

    Function ConfExpGrid()
        With ExpGrid.Sheets(0)
            .ColumnHeader.RowCount = 1
            .ColumnHeader.Cells(0, 0).Text = " "
            .Columns(0).Width = 30
            If .ColumnCount > 1 Then
                .ColumnHeader.Cells(0, 1).Text = "Column Name"
                .Columns(1).Width = 300
            End If
            ' Columns from index 2 on, such as ColCode, stay in the sheet for ExportCols to read
            ' but are hidden.
            For c As Integer = 2 To .ColumnCount - 1
                .Columns(c).Visible = False
            Next
        End With
        SetGridRow(ExpGrid, 0)
        With ExpGrid.Sheets(0)
            ' Only the tick column is editable, and its True or False values are what ExportCols
            ' reads.
            .Columns(0).Locked = False
            .Columns(0).CellType = New CheckBoxCellType
        End With
    End Function

    Private Sub btnMarkAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMarkAll.Click, btnUnMarkAll.Click
        For i As Integer = 0 To ExpGrid.Sheets(0).RowCount - 1
            ' Ticks become True only when btnMarkAll raised the click.
            ExpGrid.Sheets(0).Cells(i, 0).Value = sender Is btnMarkAll
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim Ext As String = FileExt()
        SaveFileDialog1.FileName = PassEntryName & Ext
        SaveFileDialog1.DefaultExt = Ext
        ' For ".csv" this gives "CSV files (*.csv)|*.csv|All files (*.*)|*.*".
        SaveFileDialog1.Filter = Mid(Ext, 2).ToUpper & " files (*" & Ext & ")|*" & Ext & "|All files (*.*)|*.*"
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' A failure is shown as a message and the form stays open for a retry; it closes only
        ' after a success.
        Try
            ExportTo(SaveFileDialog1.FileName)
            MsgBox(PassEntryName & " exported to " & SaveFileDialog1.FileName, MsgBoxStyle.Information, Me.Text)
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Checked in the same order as ExportTo's branches, so with CSVFlag and PDFFlag both set the
    ''' file gets ".csv" and is written as CSV.
    ''' </summary>
    Private Function FileExt() As String
        If CSVFlag Then Return ".csv"
        If HTMLFlag Then Return ".html"
        If XMLFlag Then Return ".xml"
        If PDFFlag Then Return ".pdf"
        Return ".xlsx"
    End Function

    ''' <summary>
    ''' Ticked columns as table column and heading: the ColCode cell names the table column, else
    ''' the shown name does, else the row's position.
    ''' </summary>
    Private Function ExportCols() As List(Of KeyValuePair(Of DataColumn, String))
        Dim Cols As New List(Of KeyValuePair(Of DataColumn, String))
        With ExpGrid.Sheets(0)
            For i As Integer = 0 To .RowCount - 1
                If Not (.Cells(i, 0).Value IsNot Nothing AndAlso CBool(.Cells(i, 0).Value)) Then Continue For
                Dim Head As String = IIf(.ColumnCount > 1, .Cells(i, 1).Text, "")
                ' Without a ColCode column, the shown name is the key tried against the table's
                ' column names.
                Dim Key As String = IIf(.ColumnCount > 2, .Cells(i, 2).Text, Head)
                Dim Col As DataColumn = Nothing
                For Each tCol As DataColumn In tmpPassTbl.Columns
                    ' Both comparisons ignore case, and captions are compared with spaces removed,
                    ' so "Buy Qty" finds "BuyQty". The loop never stops early, so the last match
                    ' wins.
                    If String.Compare(tCol.ColumnName, Key, True) = 0 Or String.Compare(tCol.Caption.Replace(" ", ""), Head.Replace(" ", ""), True) = 0 Then Col = tCol
                Next
                ' An unmatched row falls back to the table column at the same position; a row
                ' beyond the last table column is left out.
                If Col Is Nothing And i < tmpPassTbl.Columns.Count Then Col = tmpPassTbl.Columns(i)
                If Col IsNot Nothing Then Cols.Add(New KeyValuePair(Of DataColumn, String)(Col, IIf(Head = "", Col.Caption, Head)))
            Next
        End With
        Return Cols
    End Function

    ''' <summary>
    ''' Writes the ticked columns of every row of tmpPassTbl (in its view's order) to FileName in the
    ''' format the flags choose.
    ''' </summary>
    Public Function ExportTo(ByVal FileName As String) As Boolean
        Dim Cols As List(Of KeyValuePair(Of DataColumn, String)) = ExportCols()
        Dim Rows As New List(Of String())
        For Each rView As DataRowView In tmpPassTbl.DefaultView
            ' Convert.ToString gives an empty string for DBNull, so each array holds one string
            ' per ticked column.
            Rows.Add(Cols.Select(Function(kv) Convert.ToString(rView.Row(kv.Key))).ToArray)
        Next
        Dim Heads() As String = Cols.Select(Function(kv) kv.Value).ToArray
        Dim Title As String = If(PassEntryName, "Export")

        If CSVFlag Then
            Dim SB As New System.Text.StringBuilder
            For Each Line() As String In {Heads}.Concat(Rows)
                ' A value with a comma, quote, CR or LF is quoted with its inner quotes doubled,
                ' so say "hi" becomes "say ""hi"""; the heading row is written first.
                SB.AppendLine(String.Join(",", Line.Select(Function(v) If(v.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0, """" & v.Replace("""", """""") & """", v))))
            Next
            File.WriteAllText(FileName, SB.ToString)
        ElseIf HTMLFlag Then
            Dim SB As New System.Text.StringBuilder
            ' Encoding makes "<" or "&" in any title, heading or cell show as text, not markup.
            SB.AppendLine("<html><head><meta charset=""utf-8""><title>" & Net.WebUtility.HtmlEncode(Title) & "</title></head><body>")
            SB.AppendLine("<h3>" & Net.WebUtility.HtmlEncode(Title) & "</h3><table border=""1"" cellspacing=""0"" cellpadding=""2"">")
            SB.AppendLine("<tr>" & String.Concat(Heads.Select(Function(v) "<th>" & Net.WebUtility.HtmlEncode(v) & "</th>")) & "</tr>")
            For Each Line() As String In Rows
                SB.AppendLine("<tr>" & String.Concat(Line.Select(Function(v) "<td>" & Net.WebUtility.HtmlEncode(v) & "</td>")) & "</tr>")
            Next
            SB.AppendLine("</table></body></html>")
            File.WriteAllText(FileName, SB.ToString)
        ElseIf XMLFlag Then
            ' Keeps only the ticked columns and the view's rows in its order, under a table named
            ' after the title; the written schema keeps the column types.
            tmpPassTbl.DefaultView.ToTable(Title, False, Cols.Select(Function(kv) kv.Key.ColumnName).ToArray).WriteXml(FileName, XmlWriteMode.WriteSchema)
        ElseIf PDFFlag Then
            WritePdf(FileName, Title, Heads, Rows)
        Else
            Using wb As New ClosedXML.Excel.XLWorkbook
                Dim ws As ClosedXML.Excel.IXLWorksheet = wb.Worksheets.Add("Sheet1")
                Dim r As Integer = 1
                If ExcelWithHDFlag Then
                    For c As Integer = 0 To Heads.Length - 1
                        ws.Cell(1, c + 1).Value = Heads(c)
                    Next
                    ws.Row(1).Style.Font.Bold = True
                    r = 2
                End If
                ' Cells take the table's typed values rather than the strings in Rows, and DBNull
                ' leaves a cell empty; r is 1, or 2 after a heading row.
                For Each rView As DataRowView In tmpPassTbl.DefaultView
                    For c As Integer = 0 To Cols.Count - 1
                        If Not IsDBNull(rView.Row(Cols(c).Key)) Then ws.Cell(r, c + 1).Value = rView.Row(Cols(c).Key)
                    Next
                    r += 1
                Next
                wb.SaveAs(FileName)
            End Using
        End If
        Return True
    End Function

    ''' <summary>
    ''' A landscape A4 table: the title, then the heading row on every page and the rows under it.
    ''' </summary>
    Private Sub WritePdf(ByVal FileName As String, ByVal Title As String, ByVal Heads() As String, ByVal Rows As List(Of String()))
        ' Set once per process, and a resolver that is already set is kept.
        If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New ExportFontResolver
        Dim Doc As New PdfDocument
        ' Pages written with compressed streams did not render in Ghostscript here; uncompressed ones do.
        Doc.Options.NoCompression = True
        Dim TitleFont As New XFont("Arial", 10, XFontStyleEx.Bold)
        Dim HeadFont As New XFont("Arial", 7, XFontStyleEx.Bold)
        Dim CellFont As New XFont("Arial", 7, XFontStyleEx.Regular)
        Dim Gfx As XGraphics = Nothing
        Dim Page As PdfPage
        Dim Margin As Double = 30, LineH As Double = 11, y As Double = 0, ColW As Double = 0
        ' i starts at -1 because each pass adds one before reading a row. A page break is handled
        ' before that, so every page opens with the title and heading.
        Dim i As Integer = -1
        Do
            ' OrElse avoids reading Page before the first page exists. After that, a new page
            ' starts when the next line would cross the bottom margin.
            If Gfx Is Nothing OrElse y + LineH > Page.Height.Point - Margin Then
                Page = Doc.AddPage()
                Page.Orientation = PdfSharp.PageOrientation.Landscape
                Gfx = XGraphics.FromPdfPage(Page)
                ' The printable width is split evenly among the headings; Math.Max avoids dividing
                ' by zero when nothing is ticked.
                ColW = (Page.Width.Point - 2 * Margin) / Math.Max(1, Heads.Length)
                Gfx.DrawString(Title, TitleFont, XBrushes.Black, Margin, Margin)
                y = Margin + 8
                PdfLine(Gfx, Heads, HeadFont, Margin, y, ColW)
                y += LineH
            End If
            i += 1
            ' With no rows, one page holding just the title and headings is saved.
            If i >= Rows.Count Then Exit Do
            PdfLine(Gfx, Rows(i), CellFont, Margin, y, ColW)
            y += LineH
        Loop
        Doc.Save(FileName)
    End Sub

    Private Sub PdfLine(ByVal Gfx As XGraphics, ByVal Cells() As String, ByVal F As XFont, ByVal x As Double, ByVal y As Double, ByVal ColW As Double)
        For c As Integer = 0 To Cells.Length - 1
            Dim s As String = Cells(c)
            ' Trims characters from the end until the text fits its column less a 2-point gap; an
            ' empty string ends the loop.
            While s.Length > 0 AndAlso Gfx.MeasureString(s, F).Width > ColW - 2
                s = s.Substring(0, s.Length - 1)
            End While
            ' DrawString places the baseline at this point, so adding the font height puts the
            ' text just below y.
            Gfx.DrawString(s, F, XBrushes.Black, x + c * ColW, y + F.Height)
        Next
    End Sub

    ''' <summary>
    ''' PDFsharp embeds a TrueType font: Arial where Windows has it, otherwise DejaVu Sans.
    ''' </summary>
    Private Class ExportFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            ' Only the bold flag chooses the face, "Bold" or "Regular", whatever family was asked
            ' for.
            Return New FontResolverInfo(If(bold, "Bold", "Regular"))
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Dim Win As String = Environment.GetFolderPath(Environment.SpecialFolder.Fonts)
            Dim Files() As String = If(faceName = "Bold",
                {Path.Combine(Win, "arialbd.ttf"), "/usr/share/fonts/truetype/dejavu/DejaVuSans-Bold.ttf"},
                {Path.Combine(Win, "arial.ttf"), "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf"})
            ' The Arial file in the Windows fonts folder is tried first, then DejaVu. With neither
            ' present, First throws and btnExport_Click shows the error.
            Return File.ReadAllBytes(Files.First(Function(f) File.Exists(f)))
        End Function
    End Class

End Class
