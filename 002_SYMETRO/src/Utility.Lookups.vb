' Lookup and conversion helpers used by the rest of the program. They search the SeriesArr,
' SeriesDCArr and ProdArr tables by id, map exchange codes to display text and back, and pack
' integers into byte arrays with a fixed byte order. They also convert between packed date/time
' strings and readable text; GetTimeStr and GetDateTimeArr share one byte layout, and GetTimeStr
' passes its time through GetNewTime, which applies the TCorrection offset. SetGridRow formats a
' FarPoint spread sheet, while CheckClientDir and CheckFileExist choose the client folder and an
' "MW" ini file name inside it. The only order the code needs is that the folder given to
' CheckFileExist must already exist.
Imports SYMETRO.Init
Imports FarPoint.Win.Spread
Imports System.IO
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType

Partial Module Utility

    ''' <summary>
    ''' Returns the text between the (TokenNo-1)th and the TokenNo-th "|", scanning from 1-based
    ''' position i. A token counts only once its closing "|" is reached, so for "A|B|C" token 2 is
    ''' "B" but token 3 is "" unless the string ends with "|". If the text holds no "|" at all and
    ''' TokenNo is 0, the whole text from i is returned.
    ''' </summary>
    Private Function GetToken(ByVal i As Integer, ByVal TokenNo As Integer, ByVal SearchStr As String) As String
        Dim CharCnt As Integer
        Dim ReturnStr As String = ""
        Dim TempTokenNo As Integer
        For CharCnt = i To Len(SearchStr)
            If (Mid(SearchStr, CharCnt, 1) = "|") Then
                TempTokenNo = TempTokenNo + 1
                If (TempTokenNo = TokenNo) Then
                    Exit For
                Else
                    ' Characters before a delimiter that is not the wanted one belong to an
                    ' earlier token, so they are dropped here.
                    ReturnStr = ""
                End If
            Else
                ReturnStr &= Mid(SearchStr, CharCnt, 1)
            End If
        Next
        ' If the loop ends without reaching the TokenNo-th delimiter, the token was never closed,
        ' so "" is returned instead of the partial text.
        If (TempTokenNo = TokenNo) Then
            Return ReturnStr
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Same scan as GetToken, except that a carriage return also ends a token. For "A" &amp; vbCr
    ''' &amp; "B|", token 2 is "B".
    ''' </summary>
    Private Function GetToken13(ByVal i As Integer, ByVal TokenNo As Integer, ByVal SearchStr As String) As String
        Dim CharCnt As Integer
        Dim ReturnStr As String = ""
        Dim TempTokenNo As Integer
        For CharCnt = i To Len(SearchStr)
            If ((Mid(SearchStr, CharCnt, 1) = "|") Or (Mid(SearchStr, CharCnt, 1) = vbCr)) Then
                TempTokenNo = TempTokenNo + 1
                If (TempTokenNo = TokenNo) Then
                    Exit For
                Else
                    ReturnStr = ""
                End If
            Else
                ReturnStr &= Mid(SearchStr, CharCnt, 1)
            End If
        Next
        If (TempTokenNo = TokenNo) Then
            Return ReturnStr
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Linear search of SeriesArr starting at index 1, so slot 0 is never matched. The first entry
    ''' with a matching SeriesId wins, and an unknown id yields "". The lookups below use the same
    ''' pattern over other fields and tables.
    ''' </summary>
    Function GetSeriesName(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).SeriesName
                Exit For
            End If
        Next
        Return TempStr
    End Function

    Function GetSeriesCode(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).SeriesCode
                Exit For
            End If
        Next
        Return TempStr
    End Function

    ''' <summary>
    ''' Searches SeriesDCArr instead of SeriesArr, still matching on that table's SeriesId field.
    ''' </summary>
    Function GetSeriesDCCode(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesDCArr.GetLength(0) - 1
            If (SeriesDCArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesDCArr(i).SeriesCode
                Exit For
            End If
        Next
        Return TempStr
    End Function

    Function GetSeriesType(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).SeriesType
                Exit For
            End If
        Next
        Return TempStr
    End Function

    ''' <summary>
    ''' Returns the SeriesExpDate field as text, or "" when the id is absent.
    ''' </summary>
    Function GetSeriesMaturity(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).SeriesExpDate
                Exit For
            End If
        Next
        Return TempStr
    End Function
    Function GetSeriesContractMonth(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).ContractMonth
                Exit For
            End If
        Next
        Return TempStr
    End Function

    Function GetProductType(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).ProdType
                Exit For
            End If
        Next
        Return TempStr
    End Function

    ''' <summary>
    ''' TempStr is a String seeded with 0, so a missing id returns 0 after the implicit conversion
    ''' back to Integer. A found ProdId makes the same round trip through text.
    ''' </summary>
    Function GetProductIdfromSeriesId(ByVal SeriesId As Integer) As Integer
        Dim i As Integer
        Dim TempStr As String = 0
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).ProdId
                Exit For
            End If
        Next
        Return (TempStr)
    End Function

    ''' <summary>
    ''' The given id is compared with SeriesDCArr's SeriesId field. As in GetProductIdfromSeriesId,
    ''' no match gives 0.
    ''' </summary>
    Function GetProductIdfromSeriesDCId(ByVal SeriesDCId As Integer) As Integer
        Dim i As Integer
        Dim TempStr As String = 0
        For i = 1 To SeriesDCArr.GetLength(0) - 1
            If (SeriesDCArr(i).SeriesId = SeriesDCId) Then
                TempStr = SeriesDCArr(i).ProdId
                Exit For
            End If
        Next
        Return (TempStr)
    End Function

    Function GetSeriesCallPut(ByVal SeriesId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).Call_Put
                Exit For
            End If
        Next
        Return TempStr
    End Function
    ''' <summary>
    ''' Unlike the text lookups, a missing series returns a strike price of 0 rather than "".
    ''' </summary>
    Function GetSeriesStrikePrice(ByVal SeriesId As Integer) As Integer
        Dim i As Integer
        Dim TempStr As Integer = 0
        For i = 1 To SeriesArr.GetLength(0) - 1
            If (SeriesArr(i).SeriesId = SeriesId) Then
                TempStr = SeriesArr(i).StrikePrice
                Exit For
            End If
        Next
        Return TempStr
    End Function
    ''' <summary>
    ''' Scans ProdArr from index 1 and returns the ProdCode field of the first matching ProdId, or
    ''' "" if there is none.
    ''' </summary>
    Function GetProductName(ByVal ProductId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To ProdArr.GetLength(0) - 1
            If (ProdArr(i).ProdId = ProductId) Then
                TempStr = ProdArr(i).ProdCode
                Exit For
            End If
        Next
        Return TempStr
    End Function
    ''' <summary>
    ''' Only "A" and "U" are tested. Every other value, including "" and lower-case letters, is
    ''' reported as "Delete".
    ''' </summary>
    Function GetAUDCode(ByVal PassAUD As String) As String
        If (PassAUD = "A") Then
            Return "Add"
        ElseIf (PassAUD = "U") Then
            Return "Update"
        Else
            Return "Delete"
        End If

    End Function
    Function GetProductPQF(ByVal ProductId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To ProdArr.GetLength(0) - 1
            If (ProdArr(i).ProdId = ProductId) Then
                TempStr = ProdArr(i).PQFactStr
                Exit For
            End If
        Next
        Return TempStr
    End Function
    Function GetProductTU(ByVal ProductId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To ProdArr.GetLength(0) - 1
            If (ProdArr(i).ProdId = ProductId) Then
                TempStr = ProdArr(i).TreadingUnit
                Exit For
            End If
        Next
        Return TempStr
    End Function
    ''' <summary>
    ''' A missing product yields a TickSize of 0.
    ''' </summary>
    Function GetProductTS(ByVal ProductId As Integer) As Integer
        Dim i As Integer
        Dim TempStr As Integer = 0
        For i = 1 To ProdArr.GetLength(0) - 1
            If (ProdArr(i).ProdId = ProductId) Then
                TempStr = ProdArr(i).TickSize
                Exit For
            End If
        Next
        Return TempStr
    End Function
    Function GetAssetCode(ByVal ProductId As Integer) As String
        Dim i As Integer
        Dim TempStr As String = ""
        For i = 1 To ProdArr.GetLength(0) - 1
            If (ProdArr(i).ProdId = ProductId) Then
                TempStr = ProdArr(i).AssetCode
                Exit For
            End If
        Next
        Return TempStr
    End Function
    ''' <summary>
    ''' Splits NumVal into four bytes, least significant first. Each mask keeps one byte, and
    ''' dividing by that byte's place value shifts it down. Because the mask clears the lower bits,
    ''' the division is exact and the Byte conversion never rounds. For example, 0x01020304 gives
    ''' {4, 3, 2, 1}.
    ''' </summary>
    Function GetInt2ByteArrLE(ByVal NumVal As Integer) As Byte()
        Dim intval(3) As Byte
        Dim TempValue As Integer
        TempValue = NumVal And &HFF
        intval(0) = TempValue
        TempValue = NumVal And &HFF00
        intval(1) = TempValue / &H100
        TempValue = NumVal And &HFF0000
        intval(2) = TempValue / &H10000
        TempValue = NumVal And &HFF000000L
        intval(3) = TempValue / &H1000000
        Return intval
    End Function
    ''' <summary>
    ''' Uses the same masks as GetInt2ByteArrLE but stores the most significant byte first, so
    ''' 0x01020304 gives {1, 2, 3, 4}.
    ''' </summary>
    Function GetInt2ByteArr(ByVal NumVal As Integer) As Byte()
        Dim intval(3) As Byte
        Dim TempValue As Integer
        TempValue = NumVal And &HFF
        intval(3) = TempValue
        TempValue = NumVal And &HFF00
        intval(2) = TempValue / &H100
        TempValue = NumVal And &HFF0000
        intval(1) = TempValue / &H10000
        TempValue = NumVal And &HFF000000L
        intval(0) = TempValue / &H1000000
        Return intval
    End Function

    ''' <summary>
    ''' Math.Abs drops the sign, so 5 and -5 give the same bytes. Each byte is stored inverted,
    ''' least significant first, and bytes 0, 2 and 3 get 1 added when their source byte is nonzero.
    ''' For 5, byte 0 is (Not 5) + 1 = 251 and the three zero bytes become 255, giving {251, 255,
    ''' 255, 255}.
    ''' </summary>
    Function GetSignInt2ByteArr(ByVal NumVal As Integer) As Byte()
        Dim intval(3) As Byte
        Dim TempValue As Integer
        NumVal = Math.Abs(NumVal)
        TempValue = NumVal And &HFF
        If (TempValue <> 0) Then
            intval(0) = (Not CByte(TempValue)) + 1
        Else
            intval(0) = Not CByte(TempValue)
        End If

        TempValue = NumVal And &HFF00
        If (TempValue <> 0) Then
            ' For byte 1, both branches store only the inverted value, with no 1 added.
            intval(1) = Not CByte(TempValue / &H100)
        Else
            intval(1) = Not CByte(TempValue / &H100)
        End If


        TempValue = NumVal And &HFF0000
        If (TempValue <> 0) Then
            intval(2) = (Not CByte(TempValue / &H10000)) + 1
        Else
            intval(2) = Not CByte(TempValue / &H10000)

        End If

        TempValue = NumVal And &HFF000000L
        If (TempValue <> 0) Then
            intval(3) = (Not CByte(TempValue / &H1000000)) + 1
        Else
            intval(3) = Not CByte(TempValue / &H1000000)
        End If

        Return intval
    End Function
    ''' <summary>
    ''' Returns a four-element array with the low byte first and the high byte second; elements 2
    ''' and 3 stay 0. For example, 0x1234 gives {0x34, 0x12, 0, 0}.
    ''' </summary>
    Function GetShort2ByteArr(ByVal NumVal As UInt16) As Byte()
        Dim shortval(3) As Byte
        Dim TempValue As UInt16
        TempValue = NumVal And &HFF
        shortval(0) = TempValue
        TempValue = NumVal And &HFF00
        shortval(1) = TempValue / &H100
        Return shortval
    End Function
    ''' <summary>
    ''' Returns the same four-element array but with the high byte first, so 0x1234 gives {0x12,
    ''' 0x34, 0, 0}.
    ''' </summary>
    Function GetShort2ByteArrBE(ByVal NumVal As UInt16) As Byte()
        Dim shortval(3) As Byte
        Dim TempValue As UInt16
        TempValue = NumVal And &HFF
        shortval(1) = TempValue
        TempValue = NumVal And &HFF00
        shortval(0) = TempValue / &H100
        Return shortval
    End Function


    ''' <summary>
    ''' Formats a FarPoint spread. If the sheet SheetIndex exists, its columns are locked and each
    ''' one is aligned like its first header cell. With a second header row, the first row is
    ''' blanked and takes its alignment from the second. The function has no return type, so it
    ''' returns Nothing.
    ''' </summary>
    Function SetGridRow(ByRef PassGrid As FpSpread, ByVal SheetIndex As Integer)
        ' This height is set on sheet 0 before SheetIndex is range-checked, so it applies even
        ' when SheetIndex is past the last sheet.
        PassGrid.Sheets(0).ColumnHeader.Rows(0).Height = 30

        Dim Row As Integer

        If (SheetIndex <= PassGrid.Sheets.Count - 1) Then
            With PassGrid.Sheets(SheetIndex)
                ' Copying the alignment up from header row 1 lets the column loop below always
                ' read alignment from header row 0.
                If (.ColumnHeader.Rows.Count >= 2) Then
                    For Row = 0 To .ColumnHeader.Columns.Count - 1
                        .ColumnHeader.Cells(0, Row).Text = ""
                        .ColumnHeader.Cells(0, Row).HorizontalAlignment = .ColumnHeader.Cells(1, Row).HorizontalAlignment
                    Next
                End If
                ' Row indexes columns here. Locking makes every cell of the column read-only for
                ' the user.
                For Row = 0 To .Columns.Count - 1
                    .Columns(Row).Locked = True
                    .Columns(Row).HorizontalAlignment = .ColumnHeader.Cells(0, Row).HorizontalAlignment
                Next
            End With
        End If
    End Function

    ''' <summary>
    ''' Removes every character whose Asc code is 32 or below (spaces and control characters) from
    ''' anywhere in the string, not only the ends. For example, " A B" &amp; vbCr gives "AB". Null
    ''' or empty input returns "", and PassStr itself is left unchanged despite ByRef.
    ''' </summary>
    Function GetTrimmedStr(ByRef PassStr As String) As String
        Dim TempStr As String = ""
        If Not String.IsNullOrEmpty(PassStr) Then
            For d As Integer = 0 To PassStr.Length - 1
                If (Asc(PassStr(d)) > 32) Then
                    TempStr = TempStr & PassStr.Substring(d, 1)
                End If
            Next
        End If
        Return TempStr
    End Function
    ''' <summary>
    ''' Applies the same filter as GetTrimmedStr, dropping codes 32 and below.
    ''' </summary>
    Function GetTrimmedStrWO32(ByRef PassStr As String) As String
        Dim TempStr As String = ""
        If Not String.IsNullOrEmpty(PassStr) Then
            For d As Integer = 0 To PassStr.Length - 1
                If (Asc(PassStr(d)) > 32) Then
                    TempStr = TempStr & PassStr.Substring(d, 1)
                End If
            Next
        End If
        Return TempStr
    End Function
    ''' <summary>
    ''' Keeps spaces (code 32) and drops only codes below 32, so " A B" &amp; vbCr gives " A B".
    ''' </summary>
    Function GetTrimmedStr32(ByRef PassStr As String) As String
        Dim TempStr As String = ""
        If Not String.IsNullOrEmpty(PassStr) Then
            For d As Integer = 0 To PassStr.Length - 1
                If (Asc(PassStr(d)) >= 32) Then
                    TempStr = TempStr & PassStr.Substring(d, 1)
                End If
            Next
        End If
        Return TempStr
    End Function
    ''' <summary>
    ''' Shifts a time of day by TCorrection, which is read as a sign followed by "HH:MM", such as
    ''' "+05:30"; the sign applies to both hours and minutes. Only hour, minute and second are
    ''' returned, so a day rollover is lost: "20:00:00" with "+05:30" gives "01:30:00". Text that
    ''' CDate cannot parse throws to the caller.
    ''' </summary>
    Function GetNewTime(ByVal PassTime As String) As String
        Dim PassDateTime As Date = CDate(PassTime)
        Dim TempHour, TempMin As Double
        ' Both "+00:00" and "-00:00" skip the shift.
        If (Mid(TCorrection, 2) <> "00:00") Then
            ' Characters 2-3 are the hour digits and characters 5-6 the minute digits, after the
            ' colon. They are converted to numbers implicitly by the multiplication.
            TempHour = (Mid(TCorrection, 2, 2) * IIf(Mid(TCorrection, 1, 1) = "+", 1, -1))
            TempMin = (Mid(TCorrection, 5, 2) * IIf(Mid(TCorrection, 1, 1) = "+", 1, -1))
            PassDateTime = PassDateTime.AddHours(TempHour)
            PassDateTime = PassDateTime.AddMinutes(TempMin)
        End If
        Return Format(PassDateTime.Hour, "00") & ":" & Format(PassDateTime.Minute, "00") & ":" & Format(PassDateTime.Second, "00")

    End Function
    ''' <summary>
    ''' Decodes a packed value in which each character's code is one field. Characters 1-3 become
    ''' hour, minute and second. Characters 4 and 5 form the year as code4*100+code5, written after
    ''' characters 7 and 6, with "-" between the fields. Codes 9, 5 and 30 in the first three
    ''' positions give a time of "09:05:30". Input under seven characters returns "", and any
    ''' exception returns "00-00-0000 00:00:00".
    ''' </summary>
    Function GetTimeStr(ByVal TimeStr As String, Optional ByVal WithoutCorrection As Boolean = False)
        Dim eTime As String = ""
        Try
            If (Len(TimeStr) >= 7) Then
                eTime = eTime & Format(Asc(Mid(TimeStr, 7, 1)), "00") & "-"
                eTime = eTime & Format(Asc(Mid(TimeStr, 6, 1)), "00") & "-"
                eTime = eTime & Format((Asc(Mid(TimeStr, 4, 1)) * 100) + (Asc(Mid(TimeStr, 5, 1))), "0000") & " "
                Dim tTime As String = Format((Asc(Mid(TimeStr, 1, 1))), "00") & ":"
                tTime = tTime & Format((Asc(Mid(TimeStr, 2, 1))), "00") & ":"
                tTime = tTime & Format((Asc(Mid(TimeStr, 3, 1))), "00")
                ' The correction is applied to the time part only. A shift past midnight does not
                ' change the date fields already written.
                If Not WithoutCorrection Then
                    tTime = GetNewTime(tTime)
                End If
                eTime = eTime & tTime
            End If
            Return eTime

        Catch ex As Exception
            GetTimeStr = "00-00-0000 00:00:00"
            Exit Try
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the byte layout that GetTimeStr reads, from text laid out as "nn-nn-nnnn hh:mm:ss".
    ''' Hour, minute and second go to bytes 0-2. Byte 3 is fixed at 20 and byte 4 takes the year's
    ''' last two digits, so the year decodes as 20 followed by those digits. The first two fields go
    ''' to bytes 6 and 5, and byte 7 stays 0.
    ''' </summary>
    Function GetDateTimeArr(ByVal TimeStr As String) As Byte()
        Dim DateTime(7) As Byte
        Try
            ' The check needs only seven characters, but reading the seconds needs nineteen. A
            ' shorter string throws inside the Try, and the catch returns the bytes filled so far;
            ' Val turns non-numeric fields into 0.
            If (Len(TimeStr) >= 7) Then
                DateTime(6) = Val(TimeStr.Substring(0, 2))
                DateTime(5) = Val(TimeStr.Substring(3, 2))
                DateTime(4) = Val(TimeStr.Substring(8, 2))
                DateTime(3) = 20
                DateTime(0) = Val(TimeStr.Substring(11, 2))
                DateTime(1) = Val(TimeStr.Substring(14, 2))
                DateTime(2) = Val(TimeStr.Substring(17, 2))
            End If
            Return DateTime
        Catch ex As Exception
            GetDateTimeArr = DateTime
            Exit Try
        End Try
    End Function
    ''' <summary>
    ''' Decodes a packed date in which characters 1 and 2 give the year as code1*100+code2.
    ''' Characters 4 and 3 are written before the year, joined by "-", and the result ends with a
    ''' trailing space. Input shorter than five characters returns "".
    ''' </summary>
    Function GetDateStr(ByVal TimeStr As String)
        Dim eDate As String = ""
        Dim eHour As String
        If (Len(TimeStr) >= 5) Then
            eDate = eDate & Format(Asc(Mid(TimeStr, 4, 1)), "00") & "-"
            eDate = eDate & Format(Asc(Mid(TimeStr, 3, 1)), "00") & "-"
            eDate = eDate & Format((Asc(Mid(TimeStr, 1, 1)) * 100) + (Asc(Mid(TimeStr, 2, 1))), "0000") & " "
            eDate = eDate & eHour
        End If
        Return eDate
    End Function
    ''' <summary>
    ''' Maps an order-type display name to its one-letter code. Matching is case-sensitive, and any
    ''' unlisted name gives "". GetOrderTypeName with FullFlag False maps each code back to the name
    ''' accepted here.
    ''' </summary>
    Function GetOrderType(ByVal OrdType As String) As String
        Dim TempOrdType As String = ""

        Select Case OrdType
            Case "Limit"
                TempOrdType = "L"
            Case "PFRC"
                TempOrdType = "C"
            Case "PFRK"
                TempOrdType = "P"
            Case "SL-C"
                TempOrdType = "S"
            Case "SL-N"
                TempOrdType = "N"
            Case "ERT"
                TempOrdType = "E"
        End Select
        Return TempOrdType
    End Function
    ''' <summary>
    ''' FullFlag True gives the long description and False gives the short name that GetOrderType
    ''' accepts. "Limit" is the same both ways, and an unknown code returns "".
    ''' </summary>
    Function GetOrderTypeName(ByVal OrdType As String, ByVal FullFlag As Boolean) As String
        Dim TempOrdType As String = ""
        If (OrdType = "L") Then
            TempOrdType = IIf(FullFlag, "Limit", "Limit")
        ElseIf (OrdType = "C") Then
            TempOrdType = IIf(FullFlag, "Partial Fill Rest Convert", "PFRC")
        ElseIf (OrdType = "P") Then
            TempOrdType = IIf(FullFlag, "Partial Fill Rest Kill", "PFRK")
        ElseIf (OrdType = "S") Then
            TempOrdType = IIf(FullFlag, "Stoploss (Converted)", "SL-C")
        ElseIf (OrdType = "N") Then
            TempOrdType = IIf(FullFlag, "Stoploss (Non Converted)", "SL-N")
        ElseIf (OrdType = "E") Then
            TempOrdType = IIf(FullFlag, "Error Rectification", "ERT")
        End If
        Return TempOrdType
    End Function

    ''' <summary>
    ''' Reads the TraderStatus value rather than a parameter. For a code outside the eight listed,
    ''' TempTraderStatus is never assigned, so Nothing is returned.
    ''' </summary>
    Function GetTraderStatusName() As String
        Dim TempTraderStatus As String
        If (TraderStatus = "A") Then
            TempTraderStatus = "ACTIVE"
        ElseIf (TraderStatus = "S") Then
            TempTraderStatus = "SUSPENDED"
        ElseIf (TraderStatus = "I") Then
            TempTraderStatus = "INACTIVE"
        ElseIf (TraderStatus = "E") Then
            TempTraderStatus = "EXPELLED"
        ElseIf (TraderStatus = "D") Then
            TempTraderStatus = "DEFAULTER"
        ElseIf (TraderStatus = "C") Then
            TempTraderStatus = "CLOSE-OUT"
        ElseIf (TraderStatus = "N") Then
            TempTraderStatus = "NO STATUS"
        ElseIf (TraderStatus = "Q") Then
            TempTraderStatus = "SQUARE OFF"
        End If
        Return TempTraderStatus
    End Function

    ''' <summary>
    ''' Any eConnStatus value other than the four tested returns "".
    ''' </summary>
    Function GetConnStatusName(ByVal PassConnStat As eConnStatus) As String
        Dim TempConnStat As String = ""
        If (PassConnStat = eConnStatus.NO_STATUS) Then
            TempConnStat = "IDLE"
        ElseIf (PassConnStat = eConnStatus.CONNECTING) Then
            TempConnStat = "Connecting"
        ElseIf (PassConnStat = eConnStatus.CONNECTED) Then
            TempConnStat = "Connected"
        ElseIf (PassConnStat = eConnStatus.FAILED) Then
            TempConnStat = "Failed"
        End If
        Return TempConnStat
    End Function

    ''' <summary>
    ''' An unlisted eLogOnStatus value leaves TempConnStat unassigned, so this returns Nothing
    ''' rather than "".
    ''' </summary>
    Function GetLogOnStatusName(ByVal PassLOStat As eLogOnStatus) As String
        Dim TempConnStat As String
        If (PassLOStat = eLogOnStatus.NOT_LOGGED_ON) Then
            TempConnStat = "Not Logged On"
        ElseIf (PassLOStat = eLogOnStatus.LOGGED_ON) Then
            TempConnStat = "Logged On"
        ElseIf (PassLOStat = eLogOnStatus.LOGGED_OUT) Then
            TempConnStat = "Logged Out"
        End If
        Return TempConnStat
    End Function

    ''' <summary>
    ''' Reason codes 1-20 map to fixed text. Zero, negative values and anything above 20 give "".
    ''' </summary>
    Function GetReasonForRetOrd(ByVal ReasonId As Integer) As String
        Dim TempReason As String = ""
        Select Case ReasonId
            Case 1
                TempReason = "Contract Suspension"
            Case 2
                TempReason = "Trading Member Suspension"
            Case 3
                TempReason = "Clearing Member Suspension"
            Case 4
                TempReason = "Trading Member Limit Violation"
            Case 5
                TempReason = "Clearing Member Limit Violation"
            Case 6
                TempReason = "Client Limit Violation"
            Case 7
                TempReason = "Trading Member put under Risk Reduction"
            Case 8
                TempReason = "Clearing Member put under Risk Reduction"
            Case 9
                TempReason = "Client Suspension"
            Case 10
                TempReason = "Order outside Daily Price Range"
            Case 11
                TempReason = "Dealer's trading right removed"
            Case 12
                TempReason = "Order Price is out of Daily Price Range"
            Case 13
                TempReason = "Order Fully rejected due to Self Match Trade Prevention"
            Case 14
                TempReason = "Order Partial rejected due to Self Match Trade Prevention"
            Case 15
                TempReason = "Order returned due to Blocked Qty Violation"
            Case 16
                TempReason = "Order returned due to Square Off Check Failure"
            Case 17
                TempReason = "Trading Member under Square Off Mode"
            Case 18
                TempReason = "Client under Square Off Mode"
            Case 19
                TempReason = "UniqueId Blocking"
            Case 20
                TempReason = "Order returned on Market Resumed from Halt"
        End Select
        Return TempReason
    End Function
    ''' <summary>
    ''' A separate table covering codes 1-25, whose meanings differ from GetReasonForRetOrd for the
    ''' same numbers. Any other code returns Nothing.
    ''' </summary>
    Function GetReasonForRetOrd_old(ByVal ReasonId As Integer) As String
        Dim TempStr As String
        If (ReasonId = 1) Then
            TempStr = "Member Trader suspension"
        ElseIf (ReasonId = 2) Then
            TempStr = "Limit reduced"
        ElseIf (ReasonId = 3) Then
            TempStr = "System failure"
        ElseIf (ReasonId = 4) Then
            TempStr = "Series suspension"
        ElseIf (ReasonId = 5) Then
            TempStr = "Opposite Member Trader suspension"
        ElseIf (ReasonId = 6) Then
            TempStr = "Stop-Loss convert failed"
        ElseIf (ReasonId = 7) Then
            TempStr = "Custodian suspended"
        ElseIf (ReasonId = 8) Then
            TempStr = "Member Trader expelled"
        ElseIf (ReasonId = 9) Then
            TempStr = "Member Trader inactive"
        ElseIf (ReasonId = 10) Then
            TempStr = "Member Trader default"
        ElseIf (ReasonId = 11) Then
            TempStr = "One side suspension"
        ElseIf (ReasonId = 12) Then
            TempStr = "Circuit Filter violation"
        ElseIf (ReasonId = 13) Then
            TempStr = "Opposite Member Trader expelled"
        ElseIf (ReasonId = 14) Then
            TempStr = "Opposite Member Trader inactive"
        ElseIf (ReasonId = 15) Then
            TempStr = "Opposite Member Trader default"
        ElseIf (ReasonId = 16) Then
            TempStr = "Custodian expelled"
        ElseIf (ReasonId = 17) Then
            TempStr = "Custodian inactive"
        ElseIf (ReasonId = 18) Then
            TempStr = "Custodian default"
        ElseIf (ReasonId = 19) Then
            TempStr = "Custodian Limit reduced"
        ElseIf (ReasonId = 20) Then
            TempStr = "Limit Violated"
        ElseIf (ReasonId = 21) Then
            TempStr = "Custodian Limit violated"
        ElseIf (ReasonId = 22) Then
            TempStr = "Trading rights removed"
        ElseIf (ReasonId = 23) Then
            TempStr = "Opposite Member Trading rights removed"
        ElseIf (ReasonId = 24) Then
            TempStr = "Trader Group changed"
        ElseIf (ReasonId = 25) Then
            TempStr = "Member Blocked"
        End If
        Return TempStr
    End Function
    ''' <summary>
    ''' Returns the status word when FullFlag is True and echoes the letter when it is False. Only
    ''' A, S, I, E, D and C are known here, so "N" and "Q", which GetTraderStatusName handles,
    ''' return Nothing.
    ''' </summary>
    Function GetStatus(ByVal OrdType As String, ByVal FullFlag As Boolean) As String
        Dim TempStr As String
        If (OrdType = "A") Then
            TempStr = IIf(FullFlag, "Active", "A")
        ElseIf (OrdType = "S") Then
            TempStr = IIf(FullFlag, "Suspended", "S")
        ElseIf (OrdType = "I") Then
            TempStr = IIf(FullFlag, "Inactive", "I")
        ElseIf (OrdType = "E") Then
            TempStr = IIf(FullFlag, "Expelled", "E")
        ElseIf (OrdType = "D") Then
            TempStr = IIf(FullFlag, "Defaulter", "D")
        ElseIf (OrdType = "C") Then
            TempStr = IIf(FullFlag, "Close Out", "C")
        End If
        Return TempStr
    End Function
    ''' <summary>
    ''' Returns the "Client" folder under the application's startup path, creating it first if it is
    ''' missing. The result is therefore an existing folder, which is what CheckFileExist requires.
    ''' </summary>
    Public Function CheckClientDir() As String

        Dim tFileName, tFolderName As String
        tFolderName = Application.StartupPath.ToString + "\Client"
        If Not Directory.Exists(tFolderName) Then

            Directory.CreateDirectory(tFolderName)
            tFileName = tFolderName
        End If

        Return tFolderName

    End Function
    ''' <summary>
    ''' tFileName is a folder path and must exist, because Directory.GetFileSystemEntries throws for
    ''' a missing path. The returned name is built from how many files and subfolders the folder
    ''' holds.
    ''' </summary>
    Public Function CheckFileExist(ByVal tFileName As String) As String

        Dim tFile As Array
        tFile = Directory.GetFileSystemEntries(tFileName)
        Dim J As Integer
        Dim FileInt As Integer
        ' FileInt ends as the last index, one less than the entry count, and stays 0 for an empty
        ' folder. So an empty folder and a one-entry folder both start at "MW1.Ini", while three
        ' entries give "MW3.Ini".
        For J = 0 To UBound(tFile)
            FileInt = J

        Next
        Dim FileName As String = tFileName & "\MW" & FileInt + 1 & ".Ini"
        ' Only one fallback is tried. If the first name exists, the next number is returned
        ' without checking whether that file exists too.
        If File.Exists(FileName) Then
            FileName = tFileName & "\MW" & FileInt + 2 & ".Ini"
        End If

        Return FileName

    End Function
End Module
