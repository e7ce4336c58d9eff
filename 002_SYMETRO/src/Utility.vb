Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text

Partial Module Utility
    ''' <summary>
    ''' Resolves a host name or address string through DNS and returns the first address in text
    ''' form. When DNS gives no addresses, or the lookup throws, the result stays an empty string,
    ''' so callers get "" in both cases.
    ''' </summary>
    Public Function GetIPAddress(ByVal URLstr As String) As String
        GetIPAddress = String.Empty
        Dim sKey As String = String.Empty
        '--- Copy TCP Log Path String to Key String ---
        sKey = URLstr
        ' Holds every address DNS returns, in the order Dns.GetHostAddresses gives them, so
        ' element 0 may be an IPv4 or an IPv6 address.
        Dim hostEntry As IPAddress()
        Dim hostConverted As String = String.Empty
        ' Any exception from the lookup (bad name, network failure) is caught here and turned into
        ' an empty result, so this function never throws to its caller.
        Try
            ' Call Dns.GetHostAddresses, using Key as first parameter
            hostEntry = Dns.GetHostAddresses(sKey)

            '--- Checking IP Address List Count ---
            If hostEntry.Length > 0 Then
                ' Take the first IP Address from the list
                GetIPAddress = hostEntry(0).ToString
            End If
        Catch ex As Exception
            ' An error has occured
            GetIPAddress = ""
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the Update folder under the startup path, downloads update_CLRM.zip over FTP from
    ''' FTP_IP with the FTP_UN/FTP_PW credentials, and extracts it into Update\Unzip. Returns True
    ''' on success. On any exception it shows the message in a box and returns False, leaving behind
    ''' whatever was already deleted or written.
    ''' </summary>
    Public Function DownloadUpdateFiles() As Boolean
        Dim reqFTP As FtpWebRequest
        Dim response As FtpWebResponse
        Dim responseStream As IO.Stream
        Dim reader As IO.StreamReader
        Dim bits As String
        ' An empty WebProxy with no address is assigned to the request, so the download goes
        ' direct instead of picking up the system default proxy.
        Dim proxy As New WebProxy
        DownloadUpdateFiles = True
        Try

            ' Removing the folder recursively first lets the final extraction start from an empty
            ' Update\Unzip; ExtractToDirectory throws when a target file already exists, so a
            ' repeated run would fail without this.
            If (IO.Directory.Exists(Application.StartupPath + "\Update")) Then
                IO.Directory.Delete(Application.StartupPath + "\Update", True)
            End If
            IO.Directory.CreateDirectory(Application.StartupPath + "\Update")

            '--- Get Update Files from FTP server ---
            bits = "ftp://" + FTP_IP + "/update_CLRM.zip"
            reqFTP = FtpWebRequest.Create(bits)
            ' Passive mode has the client open the data connection, and binary mode keeps the zip
            ' bytes unaltered in transfer.
            reqFTP.UsePassive = True
            bits = ""
            reqFTP.UseBinary = True
            reqFTP.Proxy = proxy
            reqFTP.Credentials = New NetworkCredential(FTP_UN, FTP_PW)
            reqFTP.Method = WebRequestMethods.Ftp.DownloadFile
            ' The request is sent here; login failures or a missing file surface as an exception
            ' and end in the Catch, which returns False.
            response = CType(reqFTP.GetResponse(), FtpWebResponse)
            Using response
                responseStream = response.GetResponseStream()
                Using responseStream
                    Using fs As New IO.FileStream(Application.StartupPath + "\Update\update_CLRM.zip", IO.FileMode.Create)
                        ' VB array bounds are inclusive, so this is a 2049-byte buffer; only the
                        ' count returned by each Read is written, so short reads copy just what
                        ' arrived.
                        Dim buffer(2048) As Byte
                        Dim read As Integer
                        Do
                            read = responseStream.Read(buffer, 0, buffer.Length)
                            ' A zero-byte read means the server has finished sending the file.
                            If read = 0 Then Exit Do
                            fs.Write(buffer, 0, read)
                        Loop
                        fs.Close()
                    End Using
                End Using
            End Using
            ' Extraction runs only after the Using blocks have disposed the response and file
            ' streams, so the zip on disk is complete and no longer held open.
            System.IO.Compression.ZipFile.ExtractToDirectory(Application.StartupPath + "\Update\update_CLRM.zip", Application.StartupPath + "\Update\Unzip")
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            DownloadUpdateFiles = False
        End Try

    End Function

    ''' <summary>
    ''' Adds up a 2-byte big-endian row count read from each packet in a buffer of back-to-back
    ''' packets of RepPacketSize_New bytes. CountPos is the count's offset inside one packet. The
    ''' packet count comes from floating division assigned to an Integer, which rounds to nearest
    ''' with ties to even; GetNumber returns 0 for a count field that lies past the end of the
    ''' buffer.
    ''' </summary>
    Public Function GetDLRows_New(ByRef ByteArr() As Byte, ByVal CountPos As Integer) As Integer
        Dim C1 As Integer
        Dim PacketCount As Integer
        Dim RowCnt As Integer

        '--- Get Number of Packets in the byte array ---
        PacketCount = ByteArr.Length / RepPacketSize_New

        '--- Loop thru each packet to get Row Count ---
        For C1 = 1 To PacketCount
            ' Packet C1 starts at (C1 - 1) * size. With a size of 100 and CountPos 10, packet 2
            ' reads bytes 110 and 111, high byte first.
            RowCnt = RowCnt + GetNumber(ByteArr, ((C1 - 1) * RepPacketSize_New) + CountPos, 2)
        Next
        Return RowCnt

    End Function
    '################################################################################
    '#  Get current time in ticks                                                   #
    '#  Day of the year is removed; valid range is 00:00:00.0 - 23:59:59.9          #
    '################################################################################
    Public Function GetTick() As Long

        ' Get the Local Time with DATE Value
        Dim DomainTime As DateTime = DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Local)
        ' Get the DATE Part Only Value
        Dim dt1 As DateTime = DateTime.Today
        ' Get the DATE Part Ticks in to "dt" variable
        Dim dt As Long = dt1.Ticks
        ' Remove the DATE Part Ticks from Local Time with DATE Value  Ticks so that only time is sent in ticks
        GetTick = DomainTime.Ticks - dt

    End Function
    '################################################################################
    '#  Local decryption routine for Bcast (using DLL bcdecrypt)                    #
    '################################################################################
    Public Function DecryptBCast(ByVal MsgArr() As Byte) As Byte()

        ' The native routine writes its output into this 512-byte array (indexes 0 to 511), and
        ' the whole array is returned whatever length was actually produced.
        Dim RetArr(511) As Byte
        ' A 201-byte array passed to the native call, with its first byte set to zero before the
        ' call.
        Dim SignArr(200) As Byte

        Dim Signature As IntPtr = IntPtr.Zero
        ' Starts at zero and is passed by reference into the native call's position argument.
        Dim Position As Integer
        Position = 0
        SignArr(0) = 0

        ' Call the decrypt routine
        Call BCDecrypt(MsgArr, MsgArr.Length, RetArr, Position, SignArr)

        Return RetArr

    End Function
    '################################################################################
    '#  Routine to left-pad a string                                                #
    '################################################################################
    Public Function PadL(ByVal PadStr As String, ByVal PadLen As Integer) As String

        ' Shorter strings get leading spaces up to PadLen, and longer ones are cut to their first
        ' PadLen characters, so the result has exactly PadLen characters. Examples: "42" with 5
        ' gives "   42"; "ABCDEFG" with 3 gives "ABC". Len of Nothing is 0, so Nothing becomes
        ' PadLen spaces.
        If Len(PadStr) < PadLen Then
            PadL = Space(PadLen - Len(PadStr)) + PadStr
        Else
            PadL = Mid(PadStr, 1, PadLen)
        End If

    End Function
    Public Function PadR(ByVal PadStr As String, ByVal PadLen As Integer) As String

        ' Same length rule as PadL, but the spaces go after the text: "42" with 5 gives "42   ".
        ' Over-long text is cut from the right, keeping its first PadLen characters.
        If Len(PadStr) < PadLen Then
            PadR = PadStr + Space(PadLen - Len(PadStr))
        Else
            PadR = Mid(PadStr, 1, PadLen)
        End If

    End Function
    Public Function PadC(ByVal PadVal As String, ByVal PadLen As Integer) As String
        Dim LPadLen As Integer
        Dim RPadLen As Integer

        ' The text is trimmed first and then centred. The smaller half of the spare width (Int
        ' rounds down) goes in front, even though it is held in RPadLen. Example: "AB" with 7
        ' gives a spare of 5, split 2 before and 3 after: "  AB   ".
        LPadLen = PadLen - Len(Trim(PadVal))
        If LPadLen > 0 Then
            RPadLen = Int(LPadLen / 2)
            LPadLen = LPadLen - RPadLen
            PadC = Space(RPadLen) + Trim(PadVal) + Space(LPadLen)
        Else
            ' Text already as long as PadLen or longer comes back trimmed but not truncated,
            ' unlike PadL and PadR.
            PadC = Trim(PadVal)
        End If

    End Function
    ''' <summary>Quotes a typed value for a LIKE filter, so that brackets, * and % match as themselves.</summary>
    Public Function EscapeLikeValue(ByVal Value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In Value
            Select Case ch
                ' Each special character is wrapped in brackets on its own, so "50%" becomes
                ' "50[%]" and "[a]" becomes "[[]a[]]".
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                ' Single quotes are doubled so the result can sit inside a quoted literal:
                ' "O'Neil" becomes "O''Neil". Value must not be Nothing, since For Each over it
                ' would throw.
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Removes the CR from each CR LF pair in place, keeping the LF, then shrinks the array to the
    ''' bytes kept. Bytes are read from a copy so that earlier writes into ByteArr cannot change
    ''' what is read later. Example: 41 0D 0A 42 becomes 41 0A 42.
    ''' </summary>
    Public Sub ProcessArr4CRLF(ByRef ByteArr() As Byte)
        Dim C1 As Integer
        Dim TmpArr(0 To ByteArr.Length - 1) As Byte
        Dim IntCount As Integer
        Array.Copy(ByteArr, 0, TmpArr, 0, ByteArr.Length)

        IntCount = 0
        For C1 = 0 To TmpArr.Length - 2
            ' Decoding the two bytes as UTF-8 and comparing them with CrLf matches only the byte
            ' pair 0D 0A.
            If (System.Text.UTF8Encoding.UTF8.GetString(TmpArr, C1, 2).Equals(ControlChars.CrLf)) Then
                ByteArr(IntCount) = TmpArr(C1 + 1)
                ' Moving the loop counter forward inside the For skips the LF that was just
                ' written, so it is not copied a second time.
                C1 = C1 + 1
            Else
                ByteArr(IntCount) = TmpArr(C1)
            End If
            IntCount = IntCount + 1
        Next
        ' The loop stops one byte before the end. The last byte is copied here only when the loop
        ' ended with C1 on it, meaning it was not already consumed as the LF of a pair. In the
        ' example, C1 ends at 3 and byte 42 is written to index 2.
        If C1 = TmpArr.Length - 1 Then ByteArr(IntCount) = TmpArr(C1)
        ReDim Preserve ByteArr(IntCount)


    End Sub
    ''' <summary>
    ''' Reads sysparam.mas from PathStr as NAME=VALUE lines. TCORRECTION sets TCorrection, ILURL
    ''' sets gURL, and other names are ignored. Returns False when the TWSVER value is numerically
    ''' greater than VersionId. Returns True when the file is missing, in which case nothing is
    ''' changed.
    ''' </summary>
    Public Function ProcessSysParam() As Boolean
        '------Popluate SysParam-----
        Dim ParamList As New ArrayList
        Dim IntParamLineCount As Integer
        Dim TxtSysParamFileName As String
        Dim SR As System.IO.StreamReader
        Dim StrInputParam As String
        Dim RetVal As Boolean
        Dim StrParamCheck() As String
        Dim StrParamName As String
        Dim ParamCounter As Integer
        Dim StrToken As String


        RetVal = True

        TxtSysParamFileName = PathStr & "\sysparam.mas"
        If System.IO.File.Exists(TxtSysParamFileName) Then
            SR = New System.IO.StreamReader(TxtSysParamFileName)
            ' Every line is read into ParamList before any of them is parsed; IntParamLineCount
            ' counts them.
            StrInputParam = SR.ReadLine
            Do Until StrInputParam Is Nothing
                IntParamLineCount = IntParamLineCount + 1
                ParamList.Add(StrInputParam)
                StrInputParam = SR.ReadLine
            Loop

            For ParamCounter = 0 To ParamList.Count - 1
                StrToken = ParamList(ParamCounter)
                ' The line is split at each "=", so any part of a value after a second "=" is
                ' dropped. A recognised name on a line with no "=" would throw when element 1 is
                ' read.
                StrParamCheck = StrToken.Split("=")
                StrParamName = StrParamCheck(0)

                Select Case StrParamName
                    Case "TCORRECTION"
                        TCorrection = StrParamCheck(1)
                    Case "TWSVER"
                        ' Val reads only the leading number, so versions compare as decimals.
                        ' VersionId "3.2" against a file value "3.10" compares 3.2 < 3.1, which is
                        ' false, so the result stays True.
                        If (Val(VersionId) < Val(StrParamCheck(1))) Then
                            RetVal = False
                        End If
                    Case "ILURL"
                        gURL = StrParamCheck(1)
                End Select
            Next

            SR.Close()
            Console.ReadLine()
        End If
        Return RetVal

    End Function

    ''' <summary>
    ''' Shifts the local clock by ServerTimeDelta milliseconds and returns a 24-hour HH:mm:ss string
    ''' with the date dropped. For example, 23:59:58 plus 3000 ms gives "00:00:01".
    ''' </summary>
    Public Function GetCorrTime() As String
        Dim CorrTime As DateTime
        CorrTime = Now.AddMilliseconds(ServerTimeDelta)
        GetCorrTime = Format(CorrTime.Hour, "00") + ":" + Format(CorrTime.Minute, "00") + ":" + Format(CorrTime.Second, "00")

    End Function
    ' ====================================================================================================================================================================================================
    Public Function GetNumberLE(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Integer
        ' GetNumberLE reads NoBytes bytes least significant first: 34 12 gives 0x1234 = 4660. If
        ' the range runs past the array, it returns 0. Because 2 ^ yields a Double, the sum is
        ' converted back to Integer; a 4-byte value whose last byte is 128 or more overflows, and
        ' the caught exception also returns 0.
        Dim C1 As Integer
        Dim RetNum As Integer

        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumberLE = 0
        Else
            Try
                RetNum = 0
                For C1 = ByteArrIndex To (ByteArrIndex + NoBytes - 1)
                    RetNum = RetNum + (ByteArr(C1) * (2 ^ ((C1 - ByteArrIndex) * 8)))
                Next
                GetNumberLE = RetNum
            Catch ex As Exception
                GetNumberLE = 0
            End Try
        End If


    End Function
    Public Function GetNumber(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Integer
        ' GetNumber reads big-endian. It returns 0 when the range runs past the array or when the
        ' sum overflows Integer, which happens for 4 bytes whose first byte is 128 or more.
        Dim C1 As Integer
        Dim RetNum As Integer

        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumber = 0
        Else
            Try
                RetNum = 0
                For C1 = ByteArrIndex To (ByteArrIndex + NoBytes - 1)
                    ' The byte index is mirrored against the weight. For 12 34 at index 0, step 0
                    ' takes byte 1 (0x34 times 1) and step 1 takes byte 0 (0x12 times 256), giving
                    ' 4660.
                    RetNum = RetNum + (ByteArr(ByteArrIndex + NoBytes - 1 - (C1 - ByteArrIndex)) * (2 ^ ((C1 - ByteArrIndex) * 8)))
                Next
                GetNumber = RetNum
            Catch ex As Exception
                GetNumber = 0
            End Try
        End If

    End Function
    Public Function GetNumberLongBoth(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Long
        ' GetNumberLongBoth right-aligns NoBytes big-endian bytes in a zeroed 8-byte buffer,
        ' reverses the buffer on little-endian hosts, and reads it as Int64. Fewer than 8 bytes
        ' are never sign-extended (FF FF gives 65535), while eight FF bytes give -1. There is no
        ' bounds check: a range past the array, or NoBytes above 8, makes Array.Copy throw.
        Dim RetNum As Int64 = 0
        Dim ByteTmp(7) As Byte
        Array.Copy(ByteArr, ByteArrIndex, ByteTmp, 8 - NoBytes, NoBytes)
        If BitConverter.IsLittleEndian Then Array.Reverse(ByteTmp)
        RetNum = BitConverter.ToInt64(ByteTmp, 0)
        Return RetNum
    End Function

    Public Function GetNumberLong(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Long
        ' GetNumberLong is the Long form of GetNumber for up to 8 big-endian bytes. It returns 0
        ' on a short array, and also when CLng overflows, as it does for 8 bytes whose first byte
        ' is 128 or more.
        Dim C1 As Long
        Dim RetNum As Long

        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumberLong = 0
        Else
            Try
                RetNum = 0
                For C1 = ByteArrIndex To (ByteArrIndex + NoBytes - 1)
                    RetNum = RetNum + CLng(ByteArr(ByteArrIndex + NoBytes - 1 - (C1 - ByteArrIndex)) * (2 ^ ((C1 - ByteArrIndex) * 8)))
                Next
                GetNumberLong = RetNum
            Catch ex As Exception
                GetNumberLong = 0
            End Try
        End If

    End Function
    Public Function GetNumberNeg(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Integer
        ' GetNumberNeg decodes a big-endian two's-complement negative value by inverting each byte
        ' (255 - b), summing, adding 1 and negating. For example, FF FE inverts to 00 01 = 1, then
        ' 2, then -2. Positive input gives wrong results, so GetNumberBoth chooses when to call
        ' it.
        Dim C1 As Integer
        Dim RetNum As Integer

        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumberNeg = 0
        Else
            Try
                RetNum = 0
                For C1 = ByteArrIndex To (ByteArrIndex + NoBytes - 1)
                    RetNum = RetNum + ((255 - ByteArr(ByteArrIndex + NoBytes - 1 - (C1 - ByteArrIndex))) * (2 ^ ((C1 - ByteArrIndex) * 8)))
                Next
                RetNum = RetNum + 1
                RetNum = RetNum * (-1)
                GetNumberNeg = RetNum
            Catch ex As Exception
                GetNumberNeg = 0
            End Try
        End If

    End Function
    Public Function GetNumberBoth(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Integer
        Dim TmpNum As Integer
        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumberBoth = 0
            Exit Function
        Else
            ' A value is treated as negative when its leading byte is 255, or, for 4-byte values
            ' only, when the leading byte's top bit is set. So 2-byte FF 38 gives -200, while
            ' 2-byte 80 00 takes the positive path and gives 32768.
            If ByteArr(ByteArrIndex) = 255 OrElse (NoBytes = 4 AndAlso ByteArr(ByteArrIndex) >= 128) Then
                TmpNum = CInt(GetNumberNeg(ByteArr, ByteArrIndex, NoBytes))
                GetNumberBoth = TmpNum
            Else
                TmpNum = CInt(GetNumber(ByteArr, ByteArrIndex, NoBytes))
                GetNumberBoth = TmpNum
                Exit Function
            End If
        End If

    End Function
    Public Function GetNumberNegLE(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Integer
        ' GetNumberNegLE is the little-endian form of GetNumberNeg: 38 FF inverts to C7 00 = 199,
        ' then 200, then -200.
        Dim C1 As Integer
        Dim RetNum As Integer

        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumberNegLE = 0
        Else
            Try
                RetNum = 0
                For C1 = ByteArrIndex To (ByteArrIndex + NoBytes - 1)
                    RetNum = RetNum + ((255 - ByteArr(C1)) * (2 ^ ((C1 - ByteArrIndex) * 8)))
                Next
                RetNum = RetNum + 1
                RetNum = RetNum * (-1)
                GetNumberNegLE = RetNum
            Catch ex As Exception
                GetNumberNegLE = 0
            End Try
        End If

    End Function
    Public Function GetNumberBothLE(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Integer
        Dim TmpNum As Integer
        '--- Check that the array will not fall short ---
        If ByteArr.Length < ByteArrIndex + NoBytes Then
            GetNumberBothLE = 0
            Exit Function
        Else
            ' In little-endian order the sign byte is the last one, so the test reads ByteArrIndex
            ' + NoBytes - 1 instead of the first byte.
            If ByteArr(ByteArrIndex + NoBytes - 1) = 255 OrElse (NoBytes = 4 AndAlso ByteArr(ByteArrIndex + NoBytes - 1) >= 128) Then
                TmpNum = CInt(GetNumberNegLE(ByteArr, ByteArrIndex, NoBytes))
                GetNumberBothLE = TmpNum
            Else
                TmpNum = CInt(GetNumberLE(ByteArr, ByteArrIndex, NoBytes))
                GetNumberBothLE = TmpNum
                Exit Function
            End If
        End If

    End Function
    ' ====================================================================================================================================================================================================
    Public Function SetAll255(ByVal NoBytes As Integer) As Byte()
        Dim C1 As Integer
        ' Holds NoBytes bytes, each set to 255 below; a NoBytes of 0 gives an empty array.
        Dim RetArr(0 To NoBytes - 1) As Byte

        For C1 = 0 To NoBytes - 1
            RetArr(C1) = 255
        Next

        SetAll255 = RetArr

    End Function
    ' ====================================================================================================================================================================================================
    Public Function AreAll255(ByVal ByteArr() As Byte, ByVal ByteArrIndex As Integer, ByVal NoBytes As Integer) As Boolean
        Dim C1 As Integer
        Dim RetVal As Boolean

        ' AreAll255 starts as True, so a NoBytes of 0 returns True. Every byte in the range is
        ' checked even after a mismatch, and there is no bounds check, so a range past the end
        ' throws IndexOutOfRangeException.
        RetVal = True
        For C1 = ByteArrIndex To ByteArrIndex + NoBytes - 1
            If Not ByteArr(C1) = 255 Then
                RetVal = False
            End If
        Next

        AreAll255 = RetVal

    End Function
    ' ====================================================================================================================================================================================================

    '################################################################################
    '#  Routine to update Front-Office messages                                     #
    '################################################################################
    Public Function UpdateFBStatus(ByVal lblReplyImage As Label, ByVal lblReplyText As Label, ByVal ByteArr() As Byte) As eFBStatus
        Dim RetStatus As eFBStatus
        Dim MsgType As Integer
        Dim StatusCode As Integer
        Dim StatusReason As String

        ' The 4-byte big-endian code at offset 0 selects the reply layout. Listed codes carry the
        ' status at offset 59 and a 150-byte reason at 63, so the array needs at least 213 bytes.
        ' All other codes use the status at offset 8 and 40 bytes of text at 12.
        MsgType = GetNumber(ByteArr, 0, 4)
        If MsgType = 1501 Or MsgType = 1502 Or MsgType = 1503 Or MsgType = 1504 Or MsgType = 2501 Or MsgType = 2502 Or MsgType = 2503 Or MsgType = 2530 Or MsgType = 2531 Or MsgType = 2532 _
            Or MsgType = 2525 Or MsgType = 2560 Or MsgType = 3501 Or MsgType = 3502 Or MsgType = 3506 Or MsgType = 3507 Or MsgType = 3509 Or MsgType = 3510 Or MsgType = 3520 Or MsgType = 3551 _
            Or MsgType = 3552 Or MsgType = 3554 Or MsgType = 3555 Or MsgType = 3558 Or MsgType = 3561 Or MsgType = 3571 Or MsgType = 3581 Or MsgType = 3582 Or MsgType = 3583 Or MsgType = 3584 _
            Or MsgType = 3585 Or MsgType = 3597 Or MsgType = 3598 Or MsgType = 3599 Or MsgType = 4501 Or MsgType = 4502 Or MsgType = 4503 Or MsgType = 5501 Or MsgType = 5502 Or MsgType = 5506 _
             Or MsgType = 5555 Or MsgType = 5561 Or MsgType = 5599 Then
            StatusCode = GetNumber(ByteArr, 59, 4)
            StatusReason = System.Text.UTF8Encoding.UTF8.GetString(ByteArr, 63, 150)
        Else
            StatusCode = GetNumber(ByteArr, 8, 4)
            StatusReason = System.Text.UTF8Encoding.UTF8.GetString(ByteArr, 12, 40)
        End If
        ' A status of 0 shows the success icon in green, and any other value shows the error icon
        ' in red; the returned enum follows the same split.
        If StatusCode = 0 Then
            lblReplyImage.Image = My.Resources.FBSuccess.ToBitmap
            lblReplyText.ForeColor = Color.Green
            RetStatus = eFBStatus.eFBStatus_Success
        Else
            lblReplyImage.Image = My.Resources.FBError.ToBitmap
            lblReplyText.ForeColor = Color.Red
            RetStatus = eFBStatus.eFBStatus_Error
        End If
        ' Every byte of the fixed-width field is decoded, so trailing filler bytes stay in the
        ' text.
        lblReplyText.Text = StatusReason.Replace("Passwd", "Password")
        ' Refresh repaints both labels at once, so the reply shows even if the caller keeps the UI
        ' thread busy right after this call.
        lblReplyImage.Refresh()
        lblReplyText.Refresh()
        UpdateFBStatus = RetStatus

    End Function
    ''' <summary>
    ''' Shows a caller-supplied status and text. Any status other than Success or Error gets the
    ''' warning icon in blue. The Object result is never assigned, so it returns Nothing.
    ''' </summary>
    Public Function UpdateFBStatus(ByVal lblReplyImage As Label, ByVal lblReplyText As Label, ByVal PassStatus As eFBStatus, ByVal PassStr As String) As Object
        If PassStatus = eFBStatus.eFBStatus_Success Then
            lblReplyImage.Image = My.Resources.FBSuccess.ToBitmap
            lblReplyText.ForeColor = Color.Green
        ElseIf PassStatus = eFBStatus.eFBStatus_Error Then
            lblReplyImage.Image = My.Resources.FBError.ToBitmap
            lblReplyText.ForeColor = Color.Red
        Else
            lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
            lblReplyText.ForeColor = Color.Blue
        End If
        lblReplyText.Text = PassStr
        lblReplyImage.Refresh()
        lblReplyText.Refresh()

    End Function

    ''' <summary>
    ''' Declaration only: calls go to the native export through the Cdecl convention. The byte
    ''' arrays are pinned and passed as pointers, so the routine writes into DestArr and SignArr
    ''' directly.
    ''' </summary>
    <DllImport("dtss_bcast.dll", EntryPoint:="?Bcast_Decrypt@@YAXPAEH0PAHPAD@Z", CharSet:=CharSet.Auto, CallingConvention:=CallingConvention.Cdecl)>
    Public Sub BCDecrypt(ByVal SrcArr() As Byte, ByVal NoBytes As Integer, ByVal DestArr() As Byte, ByRef NoName As IntPtr, ByVal SignArr() As Byte)
    End Sub
    ''' <summary>
    ''' Loads product.mas from PathStr and adds one ProdArr row for each line whose first field is a
    ''' number above zero. Scanning starts at character 5, and SOL becomes True only after a line
    ''' feed, so the first line is never parsed. Rows start at index 1, and index 0 keeps its
    ''' default value. The Boolean result is never assigned, so it returns False.
    ''' </summary>
    Public Function FillProdArr() As Boolean
        Dim C1 As Integer
        Dim ProdBuf As String
        Dim SOL As Boolean
        Dim TmpStr As String
        Dim iIndex As Integer
        '-- Load the Product Master File ---
        ProdBuf = My.Computer.FileSystem.ReadAllText(PathStr + "\product.mas")
        '--- Write each product to the array ---
        For C1 = 5 To ProdBuf.Length
            ' Keys.LineFeed is 10, so this tests each character for LF. Once SOL is set, the next
            ' character that is not LF, which is the first character of the next line, triggers
            ' parsing of that line.
            If Asc(Mid(ProdBuf, C1, 1)) = CInt(Keys.LineFeed) Then
                SOL = True
            Else
                If SOL Then
                    ' GetToken is called with the position of the line's first character and a
                    ' field number. Lines whose first field does not parse as a number above zero
                    ' are skipped without adding a row.
                    If Val(GetToken(C1, 1, ProdBuf)) > 0 Then
                        iIndex = iIndex + 1
                        ' iIndex restarts at 0 on each call, so reloading overwrites rows from
                        ' index 1 and trims the array to the new count; if no line qualifies,
                        ' ProdArr keeps its earlier contents.
                        ReDim Preserve ProdArr(iIndex)

                        TmpStr = GetToken(C1, 1, ProdBuf)
                        ProdArr(iIndex).ProdId = Val(TmpStr)
                        TmpStr = GetToken(C1, 2, ProdBuf)
                        ProdArr(iIndex).ProdType = TmpStr
                        TmpStr = GetToken(C1, 3, ProdBuf)
                        ProdArr(iIndex).ProdCode = TmpStr
                        TmpStr = GetToken(C1, 4, ProdBuf)
                        ProdArr(iIndex).AssetId = Val(TmpStr)
                        TmpStr = GetToken(C1, 5, ProdBuf)
                        ProdArr(iIndex).AssetCode = TmpStr
                        TmpStr = GetToken(C1, 6, ProdBuf)
                        ProdArr(iIndex).AssetType = TmpStr
                        TmpStr = GetToken(C1, 7, ProdBuf)
                        ProdArr(iIndex).Reserved1 = TmpStr
                        TmpStr = GetToken(C1, 8, ProdBuf)
                        ProdArr(iIndex).Multiplier = Val(TmpStr)
                        TmpStr = GetToken(C1, 9, ProdBuf)
                        ProdArr(iIndex).MarketLot = Val(TmpStr)
                        TmpStr = GetToken(C1, 10, ProdBuf)
                        ProdArr(iIndex).SettleType = TmpStr
                        TmpStr = GetToken(C1, 11, ProdBuf)
                        ProdArr(iIndex).PQFact = Val(TmpStr)
                        TmpStr = GetToken(C1, 12, ProdBuf)
                        ProdArr(iIndex).TickSize = Val(TmpStr)
                        TmpStr = GetToken(C1, 13, ProdBuf)
                        ProdArr(iIndex).PriceDenom = Val(TmpStr)
                        TmpStr = GetToken(C1, 14, ProdBuf)
                        ProdArr(iIndex).PQFactStr = TmpStr

                        TmpStr = GetToken13(C1, 15, ProdBuf)
                        If Not String.IsNullOrEmpty(TmpStr) Then
                            ' The last field is cut at the first CR so CR LF files leave no CR in
                            ' TreadingUnit. IndexOf must be above 0, so a CR as the very first
                            ' character is kept.
                            If TmpStr.IndexOf(ControlChars.Cr) > 0 Then
                                TmpStr = TmpStr.Substring(0, TmpStr.IndexOf(ControlChars.Cr))
                            End If
                        Else
                        End If
                        ProdArr(iIndex).TreadingUnit = TmpStr
                    End If
                    SOL = False
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Loads inst.mas into InstClientArr using the same line scan as FillProdArr, but with no
    ''' numeric filter. Every line whose first character is not LF adds a row, including a line that
    ''' starts with CR. The Boolean result is never assigned.
    ''' </summary>
    Public Function FillInstClientArr() As Boolean
        Dim C1 As Integer
        Dim ICBuf As String
        Dim SOL As Boolean
        Dim TmpStr As String
        Dim iIndex As Integer
        '-- Load the Inst-Client Master File ---
        ICBuf = My.Computer.FileSystem.ReadAllText(PathStr + "\inst.mas")
        '--- Write each client to the array ---
        For C1 = 5 To ICBuf.Length
            If Asc(Mid(ICBuf, C1, 1)) = CInt(Keys.LineFeed) Then
                SOL = True
            Else
                If SOL Then
                    iIndex = iIndex + 1
                    ReDim Preserve InstClientArr(iIndex)
                    TmpStr = GetToken(C1, 1, ICBuf)
                    InstClientArr(iIndex).ClientName = TmpStr
                    TmpStr = GetToken(C1, 2, ICBuf)
                    InstClientArr(iIndex).ClientCode = TmpStr
                    TmpStr = GetToken(C1, 3, ICBuf)
                    InstClientArr(iIndex).ClientId = Val(TmpStr)
                    TmpStr = GetToken(C1, 4, ICBuf)
                    InstClientArr(iIndex).ClientType = TmpStr
                    TmpStr = GetToken(C1, 5, ICBuf)
                    InstClientArr(iIndex).ClrMemberName = TmpStr
                    TmpStr = GetToken(C1, 6, ICBuf)
                    InstClientArr(iIndex).ClrMemberCd = TmpStr

                    ' GroupId goes through Val, which stops at the first non-numeric character, so
                    ' a trailing CR does not affect it.
                    TmpStr = GetToken13(C1, 7, ICBuf)
                    InstClientArr(iIndex).GroupId = Val(TmpStr)

                    SOL = False
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Loads series.mas into SeriesArr, one row per line whose first field is a number above zero.
    ''' Each row has 22 fields, and the first line is skipped, as in FillProdArr. The Boolean result
    ''' is never assigned.
    ''' </summary>
    Public Function FillSeriesArr() As Boolean
        Dim C1 As Integer
        Dim SeriesBuf As String
        Dim SOL As Boolean
        Dim TmpStr As String
        Dim iIndex As Integer
        '-- Load the Series Master File ---
        SeriesBuf = My.Computer.FileSystem.ReadAllText(PathStr + "\series.mas")
        '--- Write each series to the array ---
        For C1 = 5 To SeriesBuf.Length
            If Asc(Mid(SeriesBuf, C1, 1)) = CInt(Keys.LineFeed) Then
                SOL = True
            Else
                If SOL Then
                    If Val(GetToken(C1, 1, SeriesBuf)) > 0 Then
                        iIndex = iIndex + 1
                        ReDim Preserve SeriesArr(iIndex)

                        TmpStr = GetToken(C1, 1, SeriesBuf)
                        SeriesArr(iIndex).ProdId = Val(TmpStr)
                        TmpStr = GetToken(C1, 2, SeriesBuf)
                        SeriesArr(iIndex).ProdType = TmpStr
                        TmpStr = GetToken(C1, 3, SeriesBuf)
                        SeriesArr(iIndex).AssetId = Val(TmpStr)
                        TmpStr = GetToken(C1, 4, SeriesBuf)
                        SeriesArr(iIndex).ProdCode = TmpStr
                        TmpStr = GetToken(C1, 5, SeriesBuf)
                        SeriesArr(iIndex).SeriesName = TmpStr
                        TmpStr = GetToken(C1, 6, SeriesBuf)
                        SeriesArr(iIndex).SeriesCode = TmpStr
                        TmpStr = GetToken(C1, 7, SeriesBuf)
                        SeriesArr(iIndex).SeriesId = Val(TmpStr)
                        TmpStr = GetToken(C1, 8, SeriesBuf)
                        SeriesArr(iIndex).SeriesType = TmpStr
                        TmpStr = GetToken(C1, 9, SeriesBuf)
                        SeriesArr(iIndex).Multiplier = Val(TmpStr)
                        TmpStr = GetToken(C1, 10, SeriesBuf)
                        SeriesArr(iIndex).PriceDenom = Val(TmpStr)
                        TmpStr = GetToken(C1, 11, SeriesBuf)
                        SeriesArr(iIndex).MarketLot = Val(TmpStr)
                        TmpStr = GetToken(C1, 12, SeriesBuf)
                        SeriesArr(iIndex).C_Depth = Val(TmpStr)
                        TmpStr = GetToken(C1, 13, SeriesBuf)


                        SeriesArr(iIndex).Call_Put = TmpStr
                        TmpStr = GetToken(C1, 14, SeriesBuf)
                        SeriesArr(iIndex).OptionType = TmpStr
                        TmpStr = GetToken(C1, 15, SeriesBuf)
                        SeriesArr(iIndex).StrikePrice = Val(TmpStr)
                        TmpStr = GetToken(C1, 16, SeriesBuf)
                        SeriesArr(iIndex).NearSeriesId = Val(TmpStr)
                        TmpStr = GetToken(C1, 17, SeriesBuf)
                        SeriesArr(iIndex).FarSeriesId = Val(TmpStr)
                        TmpStr = GetToken(C1, 18, SeriesBuf)
                        SeriesArr(iIndex).SeriesStartDate = TmpStr
                        TmpStr = GetToken(C1, 19, SeriesBuf)
                        SeriesArr(iIndex).SeriesExpDate = TmpStr
                        TmpStr = GetToken(C1, 20, SeriesBuf)
                        ' Unlike the Val fields, Convert.ToDecimal parses with the current culture
                        ' and throws a FormatException on empty or non-numeric text. There is no
                        ' Try here, so the exception leaves this function.
                        SeriesArr(iIndex).DPRPerc_High = Convert.ToDecimal(TmpStr)
                        TmpStr = GetToken(C1, 21, SeriesBuf)
                        SeriesArr(iIndex).DPRPerc_Low = Convert.ToDecimal(TmpStr)
                        TmpStr = GetToken13(C1, 22, SeriesBuf)
                        ' The contract month is cut at the first CR so CR LF files do not leave a
                        ' CR in the value.
                        If TmpStr.IndexOf(ControlChars.Cr) > 0 Then
                            TmpStr = TmpStr.Substring(0, TmpStr.IndexOf(ControlChars.Cr))
                        End If

                        SeriesArr(iIndex).ContractMonth = TmpStr

                    End If
                    SOL = False
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Loads seriesDC.mas into SeriesDCArr with the same 22-field layout, filtering and skipped
    ''' first line as FillSeriesArr. The Boolean result is never assigned.
    ''' </summary>
    Public Function FillSeriesDCArr() As Boolean
        Dim C1 As Integer
        Dim SeriesDCBuf As String
        Dim SOL As Boolean
        Dim TmpStr As String
        Dim iIndex As Integer
        '-- Load the Inst-seriesDC Master File ---
        SeriesDCBuf = My.Computer.FileSystem.ReadAllText(PathStr + "\seriesDC.mas")
        '--- Write each series to the array ---
        For C1 = 5 To SeriesDCBuf.Length
            If Asc(Mid(SeriesDCBuf, C1, 1)) = CInt(Keys.LineFeed) Then
                SOL = True
            Else
                If SOL Then
                    If Val(GetToken(C1, 1, SeriesDCBuf)) > 0 Then
                        iIndex = iIndex + 1
                        ReDim Preserve SeriesDCArr(iIndex)

                        TmpStr = GetToken(C1, 1, SeriesDCBuf)
                        SeriesDCArr(iIndex).ProdId = Val(TmpStr)
                        TmpStr = GetToken(C1, 2, SeriesDCBuf)
                        SeriesDCArr(iIndex).ProdType = TmpStr
                        TmpStr = GetToken(C1, 3, SeriesDCBuf)
                        SeriesDCArr(iIndex).AssetId = Val(TmpStr)
                        TmpStr = GetToken(C1, 4, SeriesDCBuf)
                        SeriesDCArr(iIndex).ProdCode = TmpStr
                        TmpStr = GetToken(C1, 5, SeriesDCBuf)
                        SeriesDCArr(iIndex).SeriesName = TmpStr
                        TmpStr = GetToken(C1, 6, SeriesDCBuf)
                        SeriesDCArr(iIndex).SeriesCode = TmpStr
                        TmpStr = GetToken(C1, 7, SeriesDCBuf)
                        SeriesDCArr(iIndex).SeriesId = Val(TmpStr)
                        TmpStr = GetToken(C1, 8, SeriesDCBuf)
                        SeriesDCArr(iIndex).SeriesType = TmpStr
                        TmpStr = GetToken(C1, 9, SeriesDCBuf)
                        SeriesDCArr(iIndex).Multiplier = Val(TmpStr)
                        TmpStr = GetToken(C1, 10, SeriesDCBuf)
                        SeriesDCArr(iIndex).PriceDenom = Val(TmpStr)
                        TmpStr = GetToken(C1, 11, SeriesDCBuf)
                        SeriesDCArr(iIndex).MarketLot = Val(TmpStr)
                        TmpStr = GetToken(C1, 12, SeriesDCBuf)
                        SeriesDCArr(iIndex).C_Depth = Val(TmpStr)
                        TmpStr = GetToken(C1, 13, SeriesDCBuf)


                        SeriesDCArr(iIndex).Call_Put = TmpStr
                        TmpStr = GetToken(C1, 14, SeriesDCBuf)
                        SeriesDCArr(iIndex).OptionType = TmpStr
                        TmpStr = GetToken(C1, 15, SeriesDCBuf)
                        SeriesDCArr(iIndex).StrikePrice = Val(TmpStr)
                        TmpStr = GetToken(C1, 16, SeriesDCBuf)
                        SeriesDCArr(iIndex).NearSeriesId = Val(TmpStr)
                        TmpStr = GetToken(C1, 17, SeriesDCBuf)
                        SeriesDCArr(iIndex).FarSeriesId = Val(TmpStr)
                        TmpStr = GetToken(C1, 18, SeriesDCBuf)
                        SeriesDCArr(iIndex).SeriesStartDate = TmpStr
                        TmpStr = GetToken(C1, 19, SeriesDCBuf)
                        SeriesDCArr(iIndex).SeriesExpDate = TmpStr
                        TmpStr = GetToken(C1, 20, SeriesDCBuf)
                        ' The DPR percentages use Convert.ToDecimal with the current culture, so
                        ' text that does not parse throws out of this function.
                        SeriesDCArr(iIndex).DPRPerc_High = Convert.ToDecimal(TmpStr)
                        TmpStr = GetToken(C1, 21, SeriesDCBuf)
                        SeriesDCArr(iIndex).DPRPerc_Low = Convert.ToDecimal(TmpStr)
                        TmpStr = GetToken13(C1, 22, SeriesDCBuf)
                        ' The contract month is cut at the first CR so CR LF files do not leave a
                        ' CR in the value.
                        If TmpStr.IndexOf(ControlChars.Cr) > 0 Then
                            TmpStr = TmpStr.Substring(0, TmpStr.IndexOf(ControlChars.Cr))
                        End If

                        SeriesDCArr(iIndex).ContractMonth = TmpStr

                    End If
                    SOL = False

                End If
            End If
        Next

    End Function
End Module
