' Moves pending-order rows out of pipe-delimited files under Init.PathStr and into matching
' retained-order files, and edits stop-loss and instrument pending rows. Most routines follow the
' same pass: read a pending file line by line and split each row on "|". Rows that stay are
' written to tmp.seldarex. Rows that leave are reshaped into the retained layout, with a reason
' id, and collected in a StringBuilder. The pending file is then overwritten with tmp.seldarex and
' the collected rows are appended to the matching DL_RET_* file. The regular, DC, SL and
' instrument pending files each use their own column order, so every block remaps fields
' differently. Two toolbar handlers keep a button and a menu item checked in step.
Imports System.Text
Imports System.IO
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the single regular pending order whose field 7 equals OrderId out of DL_PEND_ORD.dat
    ''' and appends it to DL_RET_ORD.dat with OrderRetReasonId as its reason. It returns True
    ''' whether or not the file exists or any row matched.
    ''' </summary>
    Public Function UpdatePendOrder_SMTP(ByVal OrderId As String, ByVal OrderRetReasonId As Integer) As Boolean
        Dim mypendordpath As String
        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder

        ' Every file name in this class is joined to Init.PathStr with a backslash, so
        ' Init.PathStr is expected to have no trailing separator.
        mypendordpath = Init.PathStr + "\DL_PEND_ORD.dat"

        ' start pend retain
        If File.Exists(mypendordpath) Then
            ' tmp.seldarex is one scratch file shared by every block and method here. It is truncated
            ' first so rows from a previous pass cannot survive, which also means two of these
            ' methods must not run at the same time.
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            ' The reader and the writer point at different files, so the pending file is never
            ' written while it is being read. Its replacement happens only through the copy after
            ' both streams are closed.
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                ' Each row must have at least 13 fields, because indexes up to 12 are read. A
                ' shorter row throws IndexOutOfRangeException and stops the pass before the copy
                ' and append steps.
                RecArr = rec.Split("|")
                ' The comparison is an exact, case-sensitive string match. If several rows share
                ' the same id, all of them are retained.
                If RecArr(7) = OrderId Then
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    ' The reason is inserted at position 4 and the columns are reordered. For a
                    ' row f0|f1|…|f12 and reason 3 the retained row becomes
                    ' f0|f1|f2|f3|3|f8|f4|f10|f5|f6|f7|f9|f12. Field 11 of the pending row is not
                    ' carried over.
                    sb.Append(OrderRetReasonId.ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine) 'authorise
                Else
                    ' ReadLine has already stripped the line terminator. WriteLine adds one back,
                    ' so kept rows stay one per line in the rebuilt file.
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop

            ' Closing the writer flushes its buffer, and closing the reader releases the pending
            ' file. Both must happen before File.Copy overwrites that file.
            SReader.Close()
            SWriter.Close()

            ' Overwrites the pending file with only the rows that did not match. If nothing
            ' matched, the file is rewritten with the same rows.
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)

            ' Appends rather than overwrites, so earlier retained rows are kept. When nothing
            ' matched, the builder is empty and nothing is added, although the file is created if
            ' it is missing.
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same flow as UpdatePendOrder_SMTP, but for DL_PEND_ORD_DC.dat and DL_RET_ORD_DC.dat. DC rows
    ''' carry one more field, so every row needs at least 14 fields.
    ''' </summary>
    Public Function UpdatePendOrderDC_SMTP(ByVal OrderId As String, ByVal OrderRetReasonId As Integer) As Boolean
        Dim mypendordpath As String
        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder

        mypendordpath = Init.PathStr + "\DL_PEND_ORD_DC.dat"

        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                If RecArr(7) = OrderId Then
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    sb.Append(OrderRetReasonId.ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + "|")
                    ' Field 13 is appended after field 12, so a DC retained row has 14 fields
                    ' against 13 for the regular layout.
                    sb.Append(RecArr(13).ToString + vbNewLine) 'authorise
                Else
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop

            SReader.Close()
            SWriter.Close()

            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)

            ' The DC retained rows go to their own file and are never mixed into DL_RET_ORD.dat.
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_ORD_DC.dat", sb.ToString, True) 'ADD To Share Folder
        End If
        Return True
    End Function

    ''' <summary>
    ''' Retains every row whose numeric first field equals tmpSeriesId, across three pending files
    ''' in turn: regular, SL and instrument. Each file has its own reshaping, and the reason is
    ''' fixed at 1.
    ''' </summary>
    Public Function UpdatePendOrder(ByVal tmpSeriesId As Integer)
        Dim mypendordpath As String
        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder


        mypendordpath = Init.PathStr + "\DL_PEND_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' Val reads only the leading number, so "12|…" and "12abc|…" both match series 12.
                ' An empty or non-numeric first field gives 0 and therefore matches tmpSeriesId 0.
                If Val(RecArr(0)) <> tmpSeriesId Then
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                Else
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    ' The reason here is always the literal 1; no reason parameter is taken.
                    sb.Append("1|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine) 'authorise
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)

            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If


        ' A fresh builder is needed for each file so that rows from one family are never appended
        ' to another family's retained file.
        sb = New System.Text.StringBuilder
        ' SL rows are matched on the same first-field series test as the regular block.
        mypendordpath = Init.PathStr + "\DL_PEND_SL_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                If Val(RecArr(0)) <> tmpSeriesId Then
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                Else
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    ' For SL rows the original columns keep their order and the reason 1 is
                    ' inserted after field 4. A 13-field SL row therefore becomes a 14-field
                    ' retained row: f0|f1|f2|f3|f4|1|f5|…|f12.
                    sb.Append("1|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(11).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine)
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_SL_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
        sb = New System.Text.StringBuilder
        ' Instrument rows use a third layout and are appended to DL_RET_INST_ORD.dat.
        mypendordpath = Init.PathStr + "\DL_PEND_INST_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                If Val(RecArr(0)) <> tmpSeriesId Then
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                Else
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    ' Instrument retained rows take the order
                    ' f0|f1|f2|f3|1|f4|f5|f8|f11|f6|f9|f12. That is 12 fields, and fields 7 and 10
                    ' of the pending row are not carried over.
                    sb.Append("1|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(11).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine)
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            ' The pending instrument file is replaced only after both streams close, as in the
            ' blocks above.
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_INST_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
    End Function


    ''' <summary>
    ''' Retains every row of all three pending files. Nothing is written to tmp.seldarex, so each pending
    ''' file that exists is left empty afterwards.
    ''' </summary>
    Public Function UpdateAllPendOrders(Optional ByVal RetReasonId As Integer = 2)
        Dim mypendordpath As String
        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder


        mypendordpath = Init.PathStr + "\DL_PEND_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' Only rows with 13 or more fields are retained. Shorter rows are skipped instead
                ' of throwing, unlike the matching tests in the other methods.
                If RecArr.Length > 12 Then

                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    ' The default reason is 2 when the caller passes none. Trim has no effect on
                    ' an Integer's string, so the value is written as is.
                    sb.Append(RetReasonId.ToString.Trim + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine) 'authorise

                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)

            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If


        ' The SL block applies the same length guard and writes the caller's reason after field 4.
        sb = New System.Text.StringBuilder
        mypendordpath = Init.PathStr + "\DL_PEND_SL_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing 'read line by line
                RecArr = rec.Split("|")
                If RecArr.Length > 12 Then
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RetReasonId.ToString.Trim + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(11).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine)
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_SL_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
        sb = New System.Text.StringBuilder
        mypendordpath = Init.PathStr + "\DL_PEND_INST_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' Only rows with 13 or more fields are retained here too.
                If RecArr.Length > 12 Then
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    ' In this instrument block the reason is the literal 1, not RetReasonId, so
                    ' instrument rows are always retained with reason 1.
                    sb.Append("1|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(11).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine)
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_INST_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
    End Function

    ''' <summary>
    ''' Retains every regular and SL pending row that belongs to ClientCode and leaves the
    ''' instrument file untouched. It returns True whether or not anything matched.
    ''' </summary>
    Public Function UpdateAllPendOrders(ByVal ClientCode As String, ByVal RetReasonId As Integer) As Boolean
        Dim mypendordpath As String
        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder

        'UPDATING PEND RETAIN
        mypendordpath = Init.PathStr + "\DL_PEND_ORD.dat"

        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' In the regular layout the client code sits at field 9. That same field 9 is
                ' placed at position 11 of the retained row.
                If RecArr(9) = ClientCode Then
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    sb.Append(RetReasonId.ToString.Trim + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine) 'authorise
                Else
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)

            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
        ' UPDATING PEND SL RETAIN
        sb = New System.Text.StringBuilder
        mypendordpath = Init.PathStr + "\DL_PEND_SL_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' In the SL layout the client code sits at field 11. Because the column indexes
                ' differ between families, each block has its own match test.
                If RecArr(11) = ClientCode Then
                    sb.Append(RecArr(0).ToString + "|")
                    sb.Append(RecArr(1).ToString + "|")
                    sb.Append(RecArr(2).ToString + "|")
                    sb.Append(RecArr(3).ToString + "|")
                    sb.Append(RecArr(4).ToString + "|")
                    sb.Append(RetReasonId.ToString.Trim + "|")
                    sb.Append(RecArr(5).ToString + "|")
                    sb.Append(RecArr(6).ToString + "|")
                    sb.Append(RecArr(7).ToString + "|")
                    sb.Append(RecArr(8).ToString + "|")
                    sb.Append(RecArr(9).ToString + "|")
                    sb.Append(RecArr(10).ToString + "|")
                    sb.Append(RecArr(11).ToString + "|")
                    sb.Append(RecArr(12).ToString + vbNewLine)
                Else
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_SL_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
        ' True is returned even when neither pending file exists.
        Return True
    End Function

    ''' <summary>
    ''' Applies a new quantity and price to the order whose id is tmpOrderId. An SL pending row is
    ''' converted into a regular pending row and appended to DL_PEND_ORD.dat. An instrument pending
    ''' row is rewritten in place with the new price.
    ''' </summary>
    Public Function UpdateSLOrder(ByVal tmpOrderId As String, ByVal NewPrice As Decimal, ByVal OrdQty As Integer)
        Dim myPendInstPath As String = Init.PathStr + "\DL_PEND_INST_ORD.dat"
        Dim myPendSLPath As String = Init.PathStr + "\DL_PEND_SL_ORD.dat"
        Dim myPendOrdPath As String = Init.PathStr + "\DL_PEND_ORD.dat"
        Dim mySlNewPath As String = Init.PathStr + "\tmp.seldarex"

        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder

        mypendordpath = myPendSLPath
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            ' A StreamWriter opened with only a path overwrites the file, which matches the
            ' truncation just before it.
            SWriter = New StreamWriter(mySlNewPath)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' SL rows carry the order id at field 10.
                If RecArr(10).ToString = tmpOrderId Then
                    Dim tmpStr As String = ""
                    tmpStr = RecArr(0).ToString + "|"
                    tmpStr = tmpStr + RecArr(1).ToString + "|"
                    ' The new row is built in the regular pending layout: quantity at field 2 and
                    ' price at field 3. The order id (SL field 10) goes to field 7, where
                    ' UpdatePendOrder_SMTP looks for it. SL field 11 goes to field 9, the field
                    ' the client-code retain matches in DL_PEND_ORD.dat.
                    tmpStr = tmpStr + OrdQty.ToString + "|"
                    ' Decimal.ToString uses the current culture, so 12.5 may be written as "12,5"
                    ' on machines whose decimal separator is a comma.
                    tmpStr = tmpStr + NewPrice.ToString + "|"
                    tmpStr = tmpStr + RecArr(6).ToString + "|" 'OrdType
                    tmpStr = tmpStr + RecArr(8).ToString + "|" ' sts
                    ' Field 6 is forced to "S" and field 11 to "N" instead of being copied from
                    ' the source row.
                    tmpStr = tmpStr + "S" + "|" 'ordcategory
                    tmpStr = tmpStr + RecArr(10).ToString + "|" 'orderid
                    tmpStr = tmpStr + RecArr(5).ToString + "|" 'buysell
                    tmpStr = tmpStr + RecArr(11).ToString + "|" 'validity
                    tmpStr = tmpStr + RecArr(9).ToString + "|"
                    tmpStr = tmpStr + "N" + "|" 'retention

                    tmpStr = tmpStr + RecArr(12).ToString + vbNewLine

                    ' The converted row is held in the builder, not written to tmp.seldarex, so it
                    ' is removed from the SL file.
                    sb.Append(tmpStr)
                Else
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop

            SReader.Close()
            SWriter.Close()

            ' The SL file now holds only the orders that did not match.
            My.Computer.FileSystem.CopyFile(mySlNewPath, myPendSLPath, True)

            ' The converted rows are appended to the regular pending file, so the order moves from
            ' the SL family to the regular family.
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_PEND_ORD.dat", sb.ToString, True)
        End If

        'now for  inst
        sb = New Text.StringBuilder

        ' The instrument file is processed after the SL block and reuses the same scratch path,
        ' which was truncated again just before.
        mypendordpath = myPendInstPath
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(mySlNewPath)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' Instrument rows carry the order id at field 8.
                If RecArr(8).ToString = tmpOrderId Then
                    Dim tmpStr As String = ""
                    tmpStr = RecArr(0).ToString + "|"
                    tmpStr = tmpStr + RecArr(1).ToString + "|"
                    ' The new price replaces field 2 and field 3 is set to "0". The OrdQty
                    ' argument is not used for instrument rows.
                    tmpStr = tmpStr + NewPrice.ToString + "|"
                    tmpStr = tmpStr + "0" + "|"
                    tmpStr = tmpStr + RecArr(4).ToString + "|"
                    tmpStr = tmpStr + RecArr(5).ToString + "|"
                    tmpStr = tmpStr + RecArr(6).ToString + "|"
                    tmpStr = tmpStr + RecArr(7).ToString + "|"
                    tmpStr = tmpStr + RecArr(8).ToString + "|"
                    tmpStr = tmpStr + RecArr(9).ToString + "|"
                    tmpStr = tmpStr + RecArr(10).ToString + "|"
                    ' Field 11 is overwritten with "S", and the other fields keep their positions.
                    ' The rewritten row still has 13 fields.
                    tmpStr = tmpStr + "S" + "|"
                    tmpStr = tmpStr + RecArr(12).ToString
                    ' Unlike the SL block, the matched row is written back into the same file, so
                    ' the instrument order stays pending with new values.
                    SWriter.WriteLine(tmpStr)
                Else
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop

            SReader.Close()
            SWriter.Close()

            ' Replaces the instrument file with its edited copy. No retained file is touched in
            ' this block.
            My.Computer.FileSystem.CopyFile(mySlNewPath, myPendInstPath, True)

        End If

    End Function

    ''' <summary>
    ''' Retains the SL pending order whose field 10 equals tmpOrderId and appends it to
    ''' DL_RET_SL_ORD.dat with RetReasonId. The NewPrice argument does not appear in the row that is
    ''' written.
    ''' </summary>
    Public Function UpdateSLRetOrder(ByVal tmpOrderId As String, ByVal NewPrice As Decimal, ByVal RetReasonId As Integer) As Boolean
        Dim mypendordpath As String
        Dim myPendSLPath As String = Init.PathStr + "\DL_PEND_SL_ORD.dat"
        Dim myPendOrdRetPath As String = Init.PathStr + "\DL_RET_SL_ORD.dat"
        Dim mySlNewPath As String = Init.PathStr + "\tmp.seldarex"

        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder

        mypendordpath = myPendSLPath
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(mySlNewPath)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                ' Exact string match on the SL order id, the same field that UpdateSLOrder tests.
                If RecArr(10).ToString = tmpOrderId Then
                    Dim tmpStr As String = ""
                    tmpStr = RecArr(0).ToString + "|"
                    tmpStr = tmpStr + RecArr(1).ToString + "|"
                    tmpStr = tmpStr + RecArr(2).ToString + "|" 'Ordt
                    tmpStr = tmpStr + RecArr(3).ToString + "|" 'OrdP
                    tmpStr = tmpStr + RecArr(4).ToString + "|" 'OrdType
                    ' The layout is the same as the other SL retain blocks, with the reason after
                    ' field 4. The difference is that field 7 of the pending row is replaced by
                    ' "N" instead of being copied.
                    tmpStr = tmpStr + RetReasonId.ToString + "|" ' Retain Reason
                    tmpStr = tmpStr + RecArr(5).ToString + "|" 'Orignal Qty
                    tmpStr = tmpStr + RecArr(6).ToString + "|" 'Orignal price
                    tmpStr = tmpStr + "N" + "|"
                    tmpStr = tmpStr + RecArr(8).ToString + "|" ' sts
                    tmpStr = tmpStr + RecArr(9).ToString + "|" 'Clent Code
                    tmpStr = tmpStr + RecArr(10).ToString + "|" 'orderid
                    tmpStr = tmpStr + RecArr(11).ToString + "|" 'validity
                    tmpStr = tmpStr + RecArr(12).ToString + vbNewLine
                    ' The matched row goes only into the builder, so it drops out of the rewritten
                    ' SL file.
                    sb.Append(tmpStr)
                Else
                    rec = Replace(rec, vbNewLine, "")
                    SWriter.WriteLine(rec)
                End If
                rec = SReader.ReadLine()
            Loop

            SReader.Close()
            SWriter.Close()

            My.Computer.FileSystem.CopyFile(mySlNewPath, myPendSLPath, True)


            ' The path variable names the SL retained file, so these rows join the SL retained
            ' rows written by the other methods.
            My.Computer.FileSystem.WriteAllText(myPendOrdRetPath, sb.ToString, True)

        End If
        Return True
    End Function

    ''' <summary>
    ''' Mirrors the toolbar button's checked state onto the menu item.
    ''' </summary>
    Private Sub ToolStripButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.CheckedChanged
        PrintTradeOnlineToolStripMenuItem.Checked = ToolStripButton1.Checked
    End Sub

    ''' <summary>
    ''' The click toggles the menu item and copies the result to the button. The button's
    ''' CheckedChanged handler then sets the menu item to the value it already has, so the two stay
    ''' equal without flipping back.
    ''' </summary>
    Private Sub PrintTradeOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintTradeOnlineToolStripMenuItem.Click
        PrintTradeOnlineToolStripMenuItem.Checked = Not PrintTradeOnlineToolStripMenuItem.Checked
        ToolStripButton1.Checked = PrintTradeOnlineToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Retains every row of all three pending files with the given reason. Nothing is written to
    ''' tmp.seldarex, so each pending file that exists ends up empty.
    ''' </summary>
    Public Function UpdatePendOrder1631(ByVal ReasonId As String)
        Dim mypendordpath As String
        Dim rec As String
        Dim RecArr() As String
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim sb As New System.Text.StringBuilder
        mypendordpath = Init.PathStr + "\DL_PEND_ORD.dat"
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            While Not rec Is Nothing
                ' There is no match test or length guard here, so every row must have at least 13
                ' fields or an IndexOutOfRangeException is thrown.
                RecArr = rec.Split("|")
                sb.Append(RecArr(0).ToString + "|")
                sb.Append(RecArr(1).ToString + "|")
                sb.Append(RecArr(2).ToString + "|")
                sb.Append(RecArr(3).ToString + "|")
                ' ReasonId is a String and is inserted verbatim, with no trimming or numeric
                ' check. An embedded "|" would shift the columns that follow it.
                sb.Append(ReasonId + "|")
                sb.Append(RecArr(8).ToString + "|")
                sb.Append(RecArr(4).ToString + "|")
                sb.Append(RecArr(10).ToString + "|")
                sb.Append(RecArr(5).ToString + "|")
                sb.Append(RecArr(6).ToString + "|")
                sb.Append(RecArr(7).ToString + "|")
                sb.Append(RecArr(9).ToString + "|")
                sb.Append(RecArr(12).ToString + vbNewLine) 'authorise
                rec = SReader.ReadLine()
            End While
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If


        sb = New System.Text.StringBuilder
        mypendordpath = Init.PathStr + "\DL_PEND_SL_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                sb.Append(RecArr(0).ToString + "|")
                sb.Append(RecArr(1).ToString + "|")
                sb.Append(RecArr(2).ToString + "|")
                sb.Append(RecArr(3).ToString + "|")
                sb.Append(RecArr(4).ToString + "|")
                ' The SL layout matches the other SL retain blocks, with ReasonId after field 4.
                sb.Append(ReasonId + "|")
                sb.Append(RecArr(5).ToString + "|")
                sb.Append(RecArr(6).ToString + "|")
                sb.Append(RecArr(7).ToString + "|")
                sb.Append(RecArr(8).ToString + "|")
                sb.Append(RecArr(9).ToString + "|")
                sb.Append(RecArr(10).ToString + "|")
                sb.Append(RecArr(11).ToString + "|")
                sb.Append(RecArr(12).ToString + vbNewLine)
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_SL_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If


        sb = New System.Text.StringBuilder
        mypendordpath = Init.PathStr + "\DL_PEND_INST_ORD.dat"
        ' start pend retain
        If File.Exists(mypendordpath) Then
            My.Computer.FileSystem.WriteAllText(Init.PathStr + "\" + "tmp.seldarex", (""), False)
            SReader = New StreamReader(mypendordpath)
            SWriter = New StreamWriter(Init.PathStr + "\tmp.seldarex", False)
            rec = ""
            rec = SReader.ReadLine()
            Do While Not rec Is Nothing
                RecArr = rec.Split("|")
                sb.Append(RecArr(0).ToString + "|")
                sb.Append(RecArr(1).ToString + "|")
                sb.Append(RecArr(2).ToString + "|")
                sb.Append(RecArr(3).ToString + "|")
                ' Unlike UpdateAllPendOrders, the instrument block here writes the caller's reason
                ' instead of the literal 1.
                sb.Append(ReasonId + "|")
                sb.Append(RecArr(4).ToString + "|")
                sb.Append(RecArr(5).ToString + "|")
                sb.Append(RecArr(8).ToString + "|")
                sb.Append(RecArr(11).ToString + "|")
                sb.Append(RecArr(6).ToString + "|")
                sb.Append(RecArr(9).ToString + "|")
                sb.Append(RecArr(12).ToString + vbNewLine)
                rec = SReader.ReadLine()
            Loop
            SReader.Close()
            SWriter.Close()
            File.Copy(Init.PathStr + "\tmp.seldarex", mypendordpath, True)
            ' Rows are appended to DL_RET_INST_ORD.dat only after the instrument pending file has
            ' been replaced.
            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\" & "DL_RET_INST_ORD.dat", sb.ToString, True) 'ADD To Share Folder
        End If
    End Function
End Class
