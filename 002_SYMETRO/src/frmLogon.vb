''' <summary>
''' Runs the trader logon dialog. It takes the member code, trader code and password, builds a logon
''' request byte array and hands it to the message bridge, then waits for the reply by polling the
''' form's Tag while pumping the message loop. A successful reply is unpacked at the fixed offsets
''' in eLogOnReply into the shared Init settings and the main Start form's status bar. When the
''' reply's two-factor flag is 'Y', the form stays open in an OTP stage and a second OK click must
''' verify the OTP before PostLogOnProcess finishes the logon; otherwise PostLogOnProcess runs
''' straight away. PostLogOnProcess reads the reply kept in the ReplyArr field, starts the server
''' clock timer, loads system parameters, saves the returned codes as defaults and opens the
''' download dialog, while a rejected reply tears down the bridge connection and resets the main
''' form's status.
''' </summary>
Public Class frmLogon

    ''' <summary>
    ''' Snapshot of the member and trader codes the form showed when it loaded; PostLogOnProcess
    ''' compares the typed codes against these before blanking the daily batch file.
    ''' </summary>
    Dim tmpMemberCode As String
    Dim tmpTraderCode As String
    ''' <summary>
    ''' Set by the reply wait loops once Tag holds an array, and by Cancel_Click so a loop that is
    ''' pumping DoEvents stops on its next pass.
    ''' </summary>
    Dim ExitFlag As Boolean

    ''' <summary>
    ''' False means OK sends the password logon; True means the server asked for a second factor and
    ''' OK sends the OTP instead. Cancel, form closing and an ignored connection failure reset it
    ''' together with S_OTP and E_OTP.
    ''' </summary>
    Dim OTPFlag As Boolean = False
    Dim S_OTP As Integer = 0
    Dim E_OTP As Integer = 0


    ''' <summary>
    ''' Logon reply kept after LogOnProcess returns, because PostLogOnProcess may run on a later OK
    ''' click after OTP verification and still reads the exchange name and password-expiry flag from
    ''' it and reposts it; isOTPVerified declares its own local array so this one survives.
    ''' </summary>
    Dim ReplyArr As Byte()
    ''' <summary>
    ''' Central server address picked from Init for the current server type at the start of
    ''' LogOnProcess.
    ''' </summary>
    Dim TempIP As String
    ''' <summary>
    ''' Byte offsets into the logon reply array, with matching _Len members giving each field's
    ''' width. The fields sit back to back: ClrMemberCd at 242 plus 10 bytes reaches MemberName at
    ''' 252, ClientCode at 618 plus 25 reaches FTP_IP at 643, and FTP_PW at 669 plus 15 reaches
    ''' LeftLoginAttempt at 684, so widening one field shifts every later offset. Offsets are all
    ''' 230 or more and widths at most 100, so the two groups never share a value.
    ''' </summary>
    Public Enum eLogOnReply
        ContractMastVerId = 230 'Len(2) - offset in the receiving byte array
        CPMastVerId = 232 'Len(2)
        ProdMastVerId = 234 'Len(2)
        CurrMktSessId = 236 'Len(2)
        PWExpiryFlag = 238 'Len(2)
        MaxGTDDays = 240 'Len(2)
        ClrMemberCd = 242 'Len(10)
        MemberName = 252 'Len(100)
        TraderName = 352 'Len(100)
        MsgOftheDay = 452 'Len(100)
        ''' <summary>
        ''' Eight bytes that the code passes through GetTimeStr and expects back as a 10-character
        ''' date, one separator character and an 8-character time.
        ''' </summary>
        TimeStamp = 552
        TraderType = 560
        CustFlag = 561
        ExchName = 562
        MemTrdStatus = 612
        AlertFlag = 613
        TradingRights = 614
        DealerType = 615
        ClientType = 617
        ClientCode = 618
        FTP_IP = 643
        FTP_UN = 659
        FTP_PW = 669

        ''' <summary>
        ''' Read as a 4-byte number only when the reply's error code is 1.
        ''' </summary>
        LeftLoginAttempt = 684

        ''' <summary>
        ''' Single byte; only the character 'Y' turns on the OTP stage, any other value skips it.
        ''' </summary>
        TFAFlag = 688

        ContractMastVerId_Len = 2 'Len(2)
        CPMastVerId_Len = 2 'Len(2)
        ProdMastVerId_Len = 2 'Len(2)
        CurrMktSessId_Len = 2 'Len(2)
        PWExpiryFlag_Len = 2 'Len(2)
        MaxGTDDays_Len = 2 'Len(2)
        ClrMemberCd_Len = 10
        MemberName_Len = 100
        TraderName_Len = 100
        MsgOftheDay_Len = 100 'Len(100)
        TimeStamp_Len = 8
        TraderType_Len = 1
        CustFlag_Len = 1
        ExchName_Len = 50
        MemTrdStatus_Len = 1
        AlertFlag_Len = 1
        TradingRights_Len = 1
        DealerType_Len = 2
        ClientType_Len = 1
        ClientCode_Len = 25

        FTP_IP_Len = 16
        FTP_UN_Len = 10
        FTP_PW_Len = 15

        LeftLoginAttempt_Len = 4

        TFAFlag_Len = 1
    End Enum


    ''' <summary>
    ''' The first click, with OTPFlag False, runs the password logon. LogOnProcess can set OTPFlag
    ''' from the reply, so the flag is checked again before PostLogOnProcess; when it is now set,
    ''' the logon is finished by a later click that goes down the OTP branch instead.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click


        If OTPFlag = False Then ' LoginId/Password flow

            If LogOnProcess() = True Then

                If OTPFlag = False Then
                    PostLogOnProcess()

                End If

            End If

        Else
            If OTPFlag = True Then   ' OTP flow

                ' Only the length of the trimmed entry is checked: any six characters pass, not
                ' only digits, and anything shorter or longer is rejected without contacting the
                ' server.
                If txtOTP.Text.Trim.Length = 6 Then

                    If isOTPVerified() = True Then
                        PostLogOnProcess()
                    Else
                        ' A failed verification drops back to the password stage with the password
                        ' and OTP cleared, so the user has to start the whole logon again.
                        ResetLogon()
                        Exit Sub
                    End If

                Else
                    MsgBox("Please enter valid OTP", MsgBoxStyle.Critical, "Warning")
                    Exit Sub
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the server accepted the logon. Every early exit, a cancelled wait, a
    ''' rejected reply and a transmission error leave ConnectFlag False. The steps run in a fixed
    ''' order: store the typed codes in Init for the current server type, make sure a port is
    ''' allocated and the bridge is connected, send the request, wait for the reply, then unpack it.
    ''' </summary>
    Function LogOnProcess() As Boolean

        Dim ConnectFlag As Boolean
        Dim SendArr As Byte()
        Dim tmpArr As Byte()
        Dim ReturnVal As Integer
        Dim Response As Net.FtpWebResponse
        Dim Request As Net.FtpWebRequest
        Dim reader As IO.StreamReader
        Dim responseStream As IO.Stream
        Dim InFileStr As String

        Dim tmpdownloadStr As Byte()
        Dim DwnLoadArr(7) As Byte
        Dim ErrorCode As Integer
        Dim ReplyText As String
        Dim CurrLockCount As Integer = 0

        Dim ALO_Flag As Integer
        ConnectFlag = False
        lblLockMsg.Text = ""

        Init.DLCompleteFlag = True

        ' The typed codes go into the production or the test defaults depending on Init.ServerType
        ' and become the current member and trader codes before the request is sent; the clearing
        ' member code comes from the stored default until the reply overwrites it.
        If Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER Then
            TempIP = Init.IXTAVEL_Central_Trading_Server_IP

            Init.Def_Trad_Mem_Id = UsernameTextBox.Text.Trim
            Init.Def_Trade_Id = TextBox1.Text.Trim
            Init.ClrMemberCd = Init.Def_Clr_Mem_Id
            Init.MemberCd = Init.Def_Trad_Mem_Id
            Init.TraderCd = Init.Def_Trade_Id

            My.Forms.Start.tslEnv.Text = "Production"
        Else
            TempIP = Init.TNMCE_Central_Trading_Server_IP

            Init.TDef_Trad_Mem_Id = UsernameTextBox.Text.Trim
            Init.TDef_Trade_Id = TextBox1.Text.Trim
            Init.ClrMemberCd = Init.TDef_Clr_Mem_Id
            Init.MemberCd = Init.TDef_Trad_Mem_Id
            Init.TraderCd = Init.TDef_Trade_Id
            My.Forms.Start.tslEnv.Text = "Test"
        End If

        ' When no port is allocated yet, the PMB connection is opened and the loop keeps pumping
        ' messages until PortAllocationFlag turns True; a failed open closes the form and returns
        ' the default False.
        If My.Forms.Start.PortAllocationFlag = False Then
            If My.Forms.Start.OpenPMBConnection() = False Then
                MsgBox("Connection to CTS Failed....", MsgBoxStyle.Critical)
                Me.Close()
                Exit Function
            Else
                While My.Forms.Start.PortAllocationFlag = False
                    System.Windows.Forms.Application.DoEvents()
                End While

            End If
        End If

        ' ConnectNIML returns False only when the user chose Ignore; that case falls to the final
        ' Else, which clears the OTP state and closes the form.
        If ConnectNIML() = True Then
            ' Request layout, counted from Init.cSendArrOffset_New: password in bytes 0 to 14,
            ' version id in 15 to 24 and version number in 26 to 29, while byte 95 is an absolute
            ' index set to 'L'. Array.Copy takes exactly 15 and 10 bytes, so a character that
            ' encodes to several UTF-8 bytes pushes the tail of the padded text out of the
            ' request.
            SendArr = GetSendArr_New(CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ))
            ReDim Preserve tmpArr(14)
            tmpArr = System.Text.Encoding.UTF8.GetBytes(PadR(PasswordTextBox.Text.Trim, 15))
            Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 0, 15)

            ReDim Preserve tmpArr(9)
            tmpArr = System.Text.Encoding.UTF8.GetBytes(PadR(Init.VersionId, 10))
            Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 15, 10)

            SendArr(95) = Asc("L")

            tmpArr = GetInt2ByteArr(Init.VersionNo)
            Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 26, 4)

            ' The outgoing request is appended to PostUMSFetchArr before it is dispatched; the
            ' reply is appended too, on both the success and the failure path.
            My.Forms.Start.PostUMSFetchArr.CQ_Append(SendArr, SendArr.GetLength(0))

            ' Tag is given a non-array placeholder so the wait loop below can treat Tag turning
            ' into an array as the reply arriving.
            Me.Tag = New Button
            ExitFlag = False

            lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
            lblReplyText.ForeColor = Color.Blue
            ' DispatchMsg gets the request type, the expected reply type and this form. Its return
            ' value is compared with the request length, so a short or failed send goes to the
            ' transmission-error branch.
            ReturnVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ), CInt(Init.eMsgType.TCP_NSE_LOGON_RESP), Me, True, False)

            If ReturnVal = SendArr.Length Then
                OK.Enabled = False
                lblReplyText.Text = "Log On Request Sent!, Waiting for Reply ...."

                ' Ends when Tag holds an array or when Cancel_Click sets ExitFlag during DoEvents.
                ' After a cancel Tag is still the placeholder Button, so the check below leaves
                ' the function returning False.
                While ExitFlag = False
                    ExitFlag = Me.Tag.GetType().IsArray
                    System.Windows.Forms.Application.DoEvents()
                End While

                If Me.Tag.GetType().IsArray = False Then
                    Exit Function
                Else
                    ReplyArr = CType(Me.Tag, Byte())
                End If

                Me.Tag = Nothing
                ' UpdateFBStatus both shows the outcome on the two labels and returns the status
                ' that chooses between the success and failure handling.
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    Init.ClrMemberCd = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.ClrMemberCd, eLogOnReply.ClrMemberCd_Len).Trim
                    ' Member and trader codes come from fixed offsets 18 and 28, 10 bytes each,
                    ' outside eLogOnReply, and replace the values the user typed.
                    Init.MemberCd = System.Text.Encoding.UTF8.GetString(ReplyArr, 18, 10).Trim
                    Init.TraderCd = System.Text.Encoding.UTF8.GetString(ReplyArr, 28, 10).Trim
                    Init.MemberName = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.MemberName, eLogOnReply.MemberName_Len))
                    Init.TraderName = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TraderName, eLogOnReply.TraderName_Len))
                    Init.MsgOftheDay = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.MsgOftheDay, eLogOnReply.MsgOftheDay_Len)
                    Init.GroupId = 1
                    Init.GrpAdminFlag = "Y"
                    Init.MaxGTDDays = GetNumber(ReplyArr, eLogOnReply.MaxGTDDays, eLogOnReply.MaxGTDDays_Len)
                    Init.TraderStatus = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.MemTrdStatus, eLogOnReply.MemTrdStatus_Len))
                    Init.MemberType = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TraderType, eLogOnReply.TraderType_Len))

                    ' Any byte other than 'N', including a space or a zero byte, makes
                    ' CustodianFlag and TradingRightsFlag True.
                    Init.CustodianFlag = IIf(Chr(ReplyArr(eLogOnReply.CustFlag)) = "N", False, True)
                    Init.PWStr = PasswordTextBox.Text
                    Init.CurrSess = GetNumber(ReplyArr, eLogOnReply.CurrMktSessId, eLogOnReply.CurrMktSessId_Len)
                    Init.TradingRightsFlag = IIf(Chr(ReplyArr(eLogOnReply.TradingRights)) = "N", False, True)

                    My.Forms.Start.tsslSession.Text = GetSession(GetNumber(ReplyArr, eLogOnReply.CurrMktSessId, eLogOnReply.CurrMktSessId_Len))

                    ' The first 10 characters of GetTimeStr's result are the date; an all-zero
                    ' date leaves Init.ServerDate at its previous value. The time is taken from
                    ' characters 12 to 19, just after one separator.
                    If GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TimeStamp, eLogOnReply.TimeStamp_Len), True).ToString.Substring(0, 10) <> "00-00-0000" Then
                        Init.ServerDate = Convert.ToDateTime(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TimeStamp, eLogOnReply.TimeStamp_Len), True).ToString.Substring(0, 10))
                    End If

                    Init.ServerTime = Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TimeStamp, eLogOnReply.TimeStamp_Len), True), 12, 8)

                    ' Date and time are joined with no separator and parsed with the matching
                    ' format. Both ToString and ParseExact, with a Nothing provider, use the
                    ' current culture, so the '/' date separator written is the same one expected.
                    Init.ServerDateAndTime = DateTime.ParseExact(Init.ServerDate.ToString("dd/MM/yyyy") & Init.ServerTime, "dd/MM/yyyyHH:mm:ss", Nothing)
                    ' Positive when the server clock is ahead: server 09:15:30 against local
                    ' 09:15:27 gives 3000, and a server clock behind the local one gives a
                    ' negative value. CInt throws if the gap exceeds about 24.8 days of
                    ' milliseconds.
                    Init.ServerTimeDelta = CInt(Init.ServerDateAndTime.Subtract(Now).TotalMilliseconds)
                    Init.DealerType = GetNumber(ReplyArr, eLogOnReply.DealerType, eLogOnReply.DealerType_Len)

                    ' For DealerType 5, 7, 8 or 9 the client type and code are read from the
                    ' reply; every other type clears them to empty strings.
                    If Init.DealerType = 5 Or Init.DealerType = 7 Or Init.DealerType = 8 Or Init.DealerType = 9 Then
                        Init.LPTM_ClientType = Chr(ReplyArr(eLogOnReply.ClientType))
                        Init.LPTM_ClientCode = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.ClientCode, eLogOnReply.ClientCode_Len).Trim
                    Else
                        Init.LPTM_ClientType = ""
                        Init.LPTM_ClientCode = ""
                    End If

                    ' The FTP address, user and password are read on both the success and the
                    ' failure path.
                    Init.FTP_IP = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_IP, eLogOnReply.FTP_IP_Len).Trim
                    Init.FTP_UN = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_UN, eLogOnReply.FTP_UN_Len).Trim
                    Init.FTP_PW = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_PW, eLogOnReply.FTP_PW_Len).Trim

                    ' The OTPFlag set here is what makes OK_Click hold back PostLogOnProcess.
                    OTPFlag = IIf(Chr(ReplyArr(eLogOnReply.TFAFlag)) = "Y", True, False)
                    Dim RT As String
                    ' The text field at offset 63, 150 bytes wide, is the same one the failure
                    ' path reads. An exact match after trimming shows MyMsgBox_98 modally, and the
                    ' logon carries on once that box closes.
                    RT = System.Text.Encoding.UTF8.GetString(ReplyArr, 63, 150).Trim

                    If RT = "SELDAREX Version Conflict" Then
                        Dim f1 As New MyMsgBox_98
                        f1.StartPosition = FormStartPosition.CenterScreen
                        f1.ShowDialog()
                        f1.WindowState = FormWindowState.Normal

                    End If

                    ' For a two-factor account OK is re-enabled and the OTP box is shown, so the
                    ' form stays open and the next click goes down the OTP branch of OK_Click.
                    If OTPFlag = True Then
                        OK.Enabled = True
                        lblOTP.Visible = True
                        txtOTP.Visible = True
                        txtOTP.Focus()
                    End If

                    ConnectFlag = True

                Else
                    My.Forms.Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
                    ' Error code at offset 59, 4 bytes wide, chooses the handling below.
                    ErrorCode = GetNumber(ReplyArr, 59, 4)
                    ReplyText = System.Text.Encoding.UTF8.GetString(ReplyArr, 63, 150)
                    Init.FTP_IP = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_IP, eLogOnReply.FTP_IP_Len).Trim
                    Init.FTP_UN = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_UN, eLogOnReply.FTP_UN_Len).Trim
                    Init.FTP_PW = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_PW, eLogOnReply.FTP_PW_Len).Trim

                    ' Code 99 closes this form first and then shows MyMsgBox_99, skipping the
                    ' teardown that the Else branch performs.
                    If ErrorCode = 99 Then
                        Me.Close()
                        Dim f1 As New MyMsgBox_99
                        f1.StartPosition = FormStartPosition.CenterScreen
                        f1.ShowDialog()
                        f1.WindowState = FormWindowState.Normal

                    Else

                        If ErrorCode = 1 Then

                            ' Worked cases: 3 shows "3 remaining attempts until your workstation
                            ' is locked.", 0 shows the locked message, and 99999 or more, or a
                            ' negative count, clears the label.
                            CurrLockCount = GetNumber(ReplyArr, eLogOnReply.LeftLoginAttempt, eLogOnReply.LeftLoginAttempt_Len)

                            If CurrLockCount > 0 And CurrLockCount < 99999 Then
                                lblLockMsg.Text = CurrLockCount.ToString & " remaining attempts until your workstation is locked."
                            ElseIf CurrLockCount = 0 Then
                                lblLockMsg.Text = "Your workstation is Locked."
                            Else
                                lblLockMsg.Text = ""
                            End If
                        End If

                        ' Every other failure resets logon status, trader status and TheKey, stops
                        ' and disconnects the bridge, and returns the main form's session, clock
                        ' and connection display to idle. With ConnStatus at NO_STATUS, the next
                        ' OK click reconnects through ConnectNIML.
                        OK.Enabled = True
                        Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON

                        Init.TraderStatus = "N"
                        My.Forms.Start.UpdtTraderStatus()
                        Init.TheKey = 0

                        Init.NIML_MsgBridge.StopMsgBridge()
                        Init.NIML_MsgBridge.DisConnectAll()

                        Init.ConnStatus = Init.eConnStatus.NO_STATUS
                        My.Forms.Start.UpdtConnStatus()
                        My.Forms.Start.tsslSession.Text = "N/A"
                        My.Forms.Start.tsslTime.Text = "00:00"
                        My.Forms.Start.DefaultSToolStripMenuItem.Enabled = True
                        My.Forms.Start.tmrServerTime.Stop()

                    End If

                End If

            Else
                ' A failed send only marks the trader as not logged on; the bridge connection is
                ' left open for another try.
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
                Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON
                Init.TraderStatus = "N"
                My.Forms.Start.UpdtTraderStatus()
            End If
        Else
            lblOTP.Visible = False
            txtOTP.Visible = False
            OTPFlag = False
            S_OTP = 0
            E_OTP = 0
            Me.Close()
        End If

        ' ConnectFlag stays False on every path except an accepted logon reply.
        LogOnProcess = ConnectFlag

    End Function

    ''' <summary>
    ''' Finishes a logon accepted by LogOnProcess, and by isOTPVerified when OTP is on. It depends
    ''' on state set there: the ReplyArr field and Init.ServerDateAndTime. It assigns no return
    ''' value, so it returns the default False, which OK_Click ignores.
    ''' </summary>
    Function PostLogOnProcess() As Boolean

        Dim chkproxy As New System.Net.WebProxy

        ' Aligns the first clock tick to the next whole server minute: at second 45 the interval
        ' is (60 - 45) * 1000 = 15000 ms, and at second 0 it is a full 60000 ms.
        My.Forms.Start.tmrServerTime.Interval = (60 - Init.ServerDateAndTime.Second) * 1000

        My.Forms.Start.tmrServerTime.Start()
        My.Forms.Start.tsslTime.Text = Mid(GetCorrTime, 1, 5)
        My.Forms.Start.Text = "Trader Workstation (CLRM) ver. " & Init.VersionId & Init.BetaStr & " [" & GetTrimmedStr32(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.ExchName, eLogOnReply.ExchName_Len)).Trim & "] [" & Init.ClrMemberCd & "-" & Init.MemberCd & "-" & Init.TraderCd & "]"
        Init.LogOnStatus = Init.eLogOnStatus.LOGGED_ON
        My.Forms.Start.UpdtTraderStatus()

        chkproxy.BypassArrayList.Add(TempIP)

        Try
            UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Downloading System Parameters Completed !")

            ' A False result from ProcessSysParam shows the version message, closes the bridge and
            ' ends the whole process with End. Only WebException is caught, so a download failure
            ' shows its message and the logon continues, while other exceptions propagate up to
            ' OK_Click.
            If ProcessSysParam() = False Then
                MsgBox("You are using an older version of SELDAREX. Kindly download New Version !", MsgBoxStyle.Critical, "SELDAREX Version Conflict....")
                Utility.CloseNIML()
                End
            Else
                My.Forms.Start.tsslTime.Text = Mid(GetCorrTime, 1, 5)
            End If
        Catch ex As Net.WebException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Downloading System Parameters...")
        End Try

        ' The TMID and TRADERID defaults are set for both production and test to the codes the
        ' server returned, before WriteSettings is called.
        Dim DefSettings As New DefaultSettings
        Dim DefSetting As Def_Setting
        DefSettings.ReadSettings()

        For Each DefSetting In DefSettings.DefDet
            If DefSetting.ParameterTag = "TMID" Then
                DefSetting.DefVal_ProdServer = Init.MemberCd
                DefSetting.DefVal_TestServer = Init.MemberCd
            End If

            If DefSetting.ParameterTag = "TRADERID" Then
                DefSetting.DefVal_ProdServer = Init.TraderCd
                DefSetting.DefVal_TestServer = Init.TraderCd
            End If
        Next

        DefSettings.WriteSettings()
        My.Forms.Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
        OK.Enabled = True

        Start.ALOFlag = True
        Start.ALOStartTime = Now

        ' A PWExpiryFlag of 1 opens the change-password dialog modally, with MenuFlag False,
        ' before this form closes.
        If GetNumber(ReplyArr, eLogOnReply.PWExpiryFlag, eLogOnReply.PWExpiryFlag_Len) = 1 Then
            My.Forms.frmChangePW.MenuFlag = False
            My.Forms.frmChangePW.StartPosition = FormStartPosition.CenterScreen
            My.Forms.frmChangePW.ShowDialog()

        End If

        OTPFlag = False
        lblOTP.Visible = False
        txtOTP.Visible = False

        ' Close raises FormClosing, which clears the OTP state and saves the form position, before
        ' the download dialog is shown; this method keeps running afterwards and still reads the
        ' text boxes below.
        Me.Close()

        Utility.ChangeLogOnStat(False)

        My.Forms.frmDownload.StartPosition = FormStartPosition.CenterScreen
        My.Forms.frmDownload.ShowDialog()

        My.Forms.Start.DefaultSToolStripMenuItem.Enabled = False
        Init.DLCompleteFlag = True

        ' The batch file is blanked only when both the member code and the trader code differ from
        ' the load-time values; changing just one leaves it alone. The name uses unpadded numbers,
        ' so day 5 of month 3 gives "BatchERT_Daily_5_3_" followed by the year. An existing file
        ' is emptied rather than deleted, and a missing one is not created.
        If UsernameTextBox.Text.Trim <> tmpMemberCode.Trim And TextBox1.Text.Trim <> tmpTraderCode.Trim Then
            If My.Computer.FileSystem.FileExists(Init.PathStr & "\BatchERT_Daily_" & Now.Day & "_" & Now.Month & "_" & Now.Year & ".txt") Then
                My.Computer.FileSystem.WriteAllText(Init.PathStr & "\BatchERT_Daily_" & Now.Day & "_" & Now.Month & "_" & Now.Year & ".txt", "", False)
            End If
        End If
    End Function


    ''' <summary>
    ''' Reads a status reply and updates the feedback labels from it, returning the raw code.
    ''' </summary>
    Function UpdateOTPStatus(ByVal ByteArr As Byte()) As Integer

        Dim ErrCode As Integer
        Dim ErrText As String

        ' Error code at offset 8, 4 bytes wide, and message text at offset 12, 40 bytes wide.
        ErrCode = GetNumber(ByteArr, 8, 4)
        ErrText = System.Text.Encoding.UTF8.GetString(ByteArr, 12, 40)

        ' Codes above 1 show the error text with "Passwd" spelled out and 0 shows the OTP prompt.
        ' A code of 1 or a negative code leaves the labels as they were but still refreshes them.
        If ErrCode > 1 Then
            lblReplyImage.Image = My.Resources.FBError.ToBitmap
            lblReplyText.ForeColor = Color.Red
            lblReplyText.Text = ErrText.Replace("Passwd", "Password")
        ElseIf ErrCode = 0 Then
            lblReplyImage.Image = My.Resources.FBSuccess.ToBitmap
            lblReplyText.ForeColor = Color.Green
            lblReplyText.Text = "Please enter OTP received on SMS/Email"
        End If

        lblReplyImage.Refresh()
        lblReplyText.Refresh()

        Return ErrCode

    End Function


    ''' <summary>
    ''' Returns True only when UpdateFBStatus reports success for the OTP reply; a cancelled wait or
    ''' a short send returns False. The OTP is padded to six characters and copied as six bytes at
    ''' the start of the payload.
    ''' </summary>
    Function isOTPVerified() As Boolean
        Dim SendArr As Byte()
        Dim tmpArr As Byte()
        Dim ReturnVal As Integer

        isOTPVerified = False

        SendArr = GetSendArr_New(CInt(Init.eMsgType.TCP_SELDAREX_OTP_Authenticate_REQ))
        ReDim Preserve tmpArr(5)
        tmpArr = System.Text.Encoding.UTF8.GetBytes(PadR(txtOTP.Text.Trim, 6))
        Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 0, 6)

        Me.Tag = New Button

        lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
        lblReplyText.ForeColor = Color.Blue
        ' Same send-and-wait handshake as the logon request, but with the OTP message and reply
        ' types. The send is counted as successful only when the returned byte count equals the
        ' request length.
        ReturnVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, CInt(Init.eMsgType.TCP_SELDAREX_OTP_Authenticate_REQ), CInt(Init.eMsgType.TCP_NSE_OTP_Authenticate_Resp), Me, True, True)

        If ReturnVal = SendArr.Length Then
            OK.Enabled = False
            lblReplyText.Text = "OTP Verification Request Sent!, Waiting for Reply ...."
            ExitFlag = False
            ' Like the logon wait, this loop ends when Tag becomes an array or when Cancel_Click
            ' sets ExitFlag during DoEvents.
            While ExitFlag = False
                ExitFlag = Me.Tag.GetType().IsArray
                System.Windows.Forms.Application.DoEvents()
            End While
            If Me.Tag.GetType().IsArray = False Then
                Exit Function
            End If
            ' This local array hides the ReplyArr field, so the logon reply kept for
            ' PostLogOnProcess is not replaced by the OTP reply.
            Dim ReplyArr As Byte() = CType(Me.Tag, Byte())
            Me.Tag = Nothing
            OK.Enabled = True

            If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                isOTPVerified = True
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If


    End Function

    ''' <summary>
    ''' Setting ExitFlag lets a LogOnProcess or isOTPVerified wait loop stop on its next pass; that
    ''' method then returns False because Tag never became an array.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        OK.Enabled = True
        ExitFlag = True
        lblOTP.Visible = False
        txtOTP.Visible = False
        OTPFlag = False
        S_OTP = 0
        E_OTP = 0
        Me.Close()

    End Sub

    ''' <summary>
    ''' Repeats the OTP reset, so every way of closing, including the Close calls inside
    ''' LogOnProcess and PostLogOnProcess, leaves the next showing in the password stage.
    ''' getFormPosition is paired with setFormPosition in frmLogon_Load.
    ''' </summary>
    Private Sub frmLogon_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        lblOTP.Visible = False
        txtOTP.Visible = False
        OTPFlag = False
        S_OTP = 0
        E_OTP = 0

        getFormPosition(Me)
    End Sub

    Private Sub frmLogon_Invalidated(sender As System.Object, e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated

    End Sub

    ''' <summary>
    ''' Restores the form position, then fills the code boxes from the production or test defaults
    ''' for the current server type.
    ''' </summary>
    Private Sub frmLogon_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        setFormPosition(Me)

        lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
        lblReplyText.ForeColor = Color.Blue
        lblReplyText.Text = ""

        UsernameTextBox.Text = IIf(Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER, Init.Def_Trad_Mem_Id, Init.TDef_Trad_Mem_Id)
        TextBox1.Text = IIf(Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER, Init.Def_Trade_Id, Init.TDef_Trade_Id)
        PasswordTextBox.Text = ""

        ' Snapshot of the same defaults, taken before the user can edit the boxes, for the
        ' comparison in PostLogOnProcess.
        tmpMemberCode = IIf(Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER, Init.Def_Trad_Mem_Id, Init.TDef_Trad_Mem_Id)
        tmpTraderCode = IIf(Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER, Init.Def_Trade_Id, Init.TDef_Trade_Id)
    End Sub

    ''' <summary>
    ''' Returns True at once when already CONNECTED. Otherwise it retries ConnectTCP until it
    ''' succeeds or the user picks Abort or Ignore; Retry is the default button and simply loops
    ''' again.
    ''' </summary>
    Private Function ConnectNIML() As Boolean

        If Not (Init.ConnStatus = Init.eConnStatus.CONNECTED) Then
            Dim ConnFlag As Boolean = False
            ConnectNIML = False

            While ConnFlag = False
                If My.Forms.Start.ConnectTCP() = False Then
                    Dim Resp As MsgBoxResult = MsgBox("Connection to Server Failed !!!", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "Trying to Connect Server....")

                    ' Abort stops the three fetch timers and the bridge, then ends the whole
                    ' process with End.
                    If Resp = MsgBoxResult.Abort Then
                        ConnectNIML = False
                        My.Forms.Start.UMSFetchTimer.Enabled = False
                        My.Forms.Start.UMSFetchTimer1.Enabled = False
                        My.Forms.Start.BCastFetchTimer.Enabled = False
                        Init.NIML_MsgBridge.StopMsgBridge()
                        End
                    ElseIf Resp = MsgBoxResult.Ignore Then
                        ' Ignore gives up without connecting, and the caller closes the logon
                        ' form.
                        ConnFlag = True
                        ConnectNIML = False
                    End If
                Else
                    ' After a successful ConnectTCP the method waits, pumping messages, until the
                    ' bridge reports FirstPacketFlag before it returns True.
                    While Init.NIML_MsgBridge.FirstPacketFlag = False
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    ConnFlag = True
                    ConnectNIML = True
                End If
            End While
        Else
            ConnectNIML = True
        End If

    End Function

    ''' <summary>
    ''' Each time the form is displayed it starts in the password stage with the password box
    ''' focused.
    ''' </summary>
    Private Sub frmLogon_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ResetLogon()

    End Sub

    ''' <summary>
    ''' Also called after a failed OTP check. It clears the OTP entry and the password but keeps
    ''' both codes, and it always returns True.
    ''' </summary>
    Function ResetLogon() As Boolean

        OTPFlag = False
        lblOTP.Visible = False
        txtOTP.Visible = False
        txtOTP.Text = ""
        PasswordTextBox.Text = ""
        PasswordTextBox.Focus()

        Return True

    End Function

    ''' <summary>
    ''' Rewrites IML.ini through tmp.seldarex and then copies it back. Lines are matched on their first
    ''' four characters only, so any line starting with TRAD becomes TRADERID. Unmatched lines are
    ''' copied unchanged.
    ''' </summary>
    Function UpdateIML()

        Dim InIMLFile As String
        Dim TmpFile As String
        Dim InStr As String
        Dim OutStr As String
        Dim CodeName As String

        InIMLFile = Init.PathStr & "\IML.ini"
        TmpFile = Init.PathStr & "\tmp.seldarex"

        Dim SR As New IO.StreamReader(InIMLFile)
        Dim SW As New IO.StreamWriter(TmpFile, False)

        InStr = SR.ReadLine()

        Do While InStr IsNot Nothing
            OutStr = Replace(InStr, vbCrLf, "")
            CodeName = Strings.Left(OutStr, 4)

            ' The GROUPNO value comes from Init.GroupId, which LogOnProcess sets to 1 on every
            ' accepted logon.
            Select Case CodeName
                Case "CLME"
                    OutStr = "CLMEMBERID=" & Init.ClrMemberCd
                Case "TMID"
                    OutStr = "TMID=" & Init.MemberCd
                Case "GROU"
                    OutStr = "GROUPNO=" & Init.GroupId
                Case "TRAD"
                    OutStr = "TRADERID=" & Init.TraderCd
            End Select

            SW.WriteLine(OutStr)

            InStr = SR.ReadLine
        Loop

        ' Both streams are closed before the copy, so the copy can overwrite IML.ini without the
        ' file still being held open for reading.
        SR.Close()
        SW.Close()

        System.IO.File.Copy(TmpFile, InIMLFile, True)

    End Function

    Private Sub PasswordTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles PasswordTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the whole logon in one pass and has no Handles clause, so it runs only when called. It
    ''' unpacks the reply into a local ReplyArr the same way LogOnProcess does, then goes straight
    ''' into the post-logon steps inline; OTPFlag is set from the reply, but no OTP stage follows,
    ''' and ServerTimeDelta is not computed.
    ''' </summary>
    Private Sub OK_Click_old(sender As System.Object, e As System.EventArgs)

        Dim SendArr As Byte()
        Dim tmpArr As Byte()
        Dim ReturnVal As Integer
        Dim ReplyArr As Byte()
        Dim TempIP As String
        Dim Response As Net.FtpWebResponse
        Dim Request As Net.FtpWebRequest
        Dim reader As IO.StreamReader
        Dim responseStream As IO.Stream
        Dim InFileStr As String

        Dim chkproxy As New System.Net.WebProxy
        Dim tmpdownloadStr As Byte()
        Dim DwnLoadArr(7) As Byte

        Dim ErrorCode As Integer
        Dim ReplyText As String
        Dim CurrLockCount As Integer = 0

        Dim ALO_Flag As Integer
        lblLockMsg.Text = ""

        Init.DLCompleteFlag = True

        If Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER Then
            TempIP = Init.IXTAVEL_Central_Trading_Server_IP

            Init.Def_Trad_Mem_Id = UsernameTextBox.Text.Trim
            Init.Def_Trade_Id = TextBox1.Text.Trim
            Init.ClrMemberCd = Init.Def_Clr_Mem_Id
            Init.MemberCd = Init.Def_Trad_Mem_Id
            Init.TraderCd = Init.Def_Trade_Id

            My.Forms.Start.tslEnv.Text = "Production"
        Else
            TempIP = Init.TNMCE_Central_Trading_Server_IP

            Init.TDef_Trad_Mem_Id = UsernameTextBox.Text.Trim
            Init.TDef_Trade_Id = TextBox1.Text.Trim
            Init.ClrMemberCd = Init.TDef_Clr_Mem_Id
            Init.MemberCd = Init.TDef_Trad_Mem_Id
            Init.TraderCd = Init.TDef_Trade_Id
            My.Forms.Start.tslEnv.Text = "Test"
        End If

        If My.Forms.Start.PortAllocationFlag = False Then
            If My.Forms.Start.OpenPMBConnection() = False Then
                MsgBox("Connection to CTS Failed....", MsgBoxStyle.Critical)
                Me.Close()
                Exit Sub
            Else
                While My.Forms.Start.PortAllocationFlag = False
                    System.Windows.Forms.Application.DoEvents()
                End While

            End If
        End If

        If ConnectNIML() = True Then
            SendArr = GetSendArr_New(CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ))
            ReDim Preserve tmpArr(14)
            tmpArr = System.Text.Encoding.UTF8.GetBytes(PadR(PasswordTextBox.Text.Trim, 15))
            Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 0, 15)

            ReDim Preserve tmpArr(9)
            tmpArr = System.Text.Encoding.UTF8.GetBytes(PadR(Init.VersionId, 10))
            Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 15, 10)

            SendArr(95) = Asc("L")

            tmpArr = GetInt2ByteArr(Init.VersionNo)
            Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 26, 4)

            My.Forms.Start.PostUMSFetchArr.CQ_Append(SendArr, SendArr.GetLength(0))

            Me.Tag = New Button
            ExitFlag = False

            lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
            lblReplyText.ForeColor = Color.Blue
            ReturnVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, CInt(Init.eMsgType.TCP_SELDAREX_LOGON_REQ), CInt(Init.eMsgType.TCP_NSE_LOGON_RESP), Me, True, False)

            If ReturnVal = SendArr.Length Then
                OK.Enabled = False
                lblReplyText.Text = "Log On Request Sent!, Waiting for Reply ...."

                While ExitFlag = False
                    ExitFlag = Me.Tag.GetType().IsArray
                    System.Windows.Forms.Application.DoEvents()
                End While

                If Me.Tag.GetType().IsArray = False Then
                    Exit Sub
                Else
                    ReplyArr = CType(Me.Tag, Byte())
                End If

                Me.Tag = Nothing
                If UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                    Init.ClrMemberCd = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.ClrMemberCd, eLogOnReply.ClrMemberCd_Len).Trim
                    Init.MemberCd = System.Text.Encoding.UTF8.GetString(ReplyArr, 18, 10).Trim
                    Init.TraderCd = System.Text.Encoding.UTF8.GetString(ReplyArr, 28, 10).Trim
                    Init.MemberName = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.MemberName, eLogOnReply.MemberName_Len))
                    Init.TraderName = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TraderName, eLogOnReply.TraderName_Len))
                    Init.MsgOftheDay = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.MsgOftheDay, eLogOnReply.MsgOftheDay_Len)
                    Init.GroupId = 1
                    Init.GrpAdminFlag = "Y"
                    Init.MaxGTDDays = GetNumber(ReplyArr, eLogOnReply.MaxGTDDays, eLogOnReply.MaxGTDDays_Len)
                    Init.TraderStatus = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.MemTrdStatus, eLogOnReply.MemTrdStatus_Len))
                    Init.MemberType = GetTrimmedStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TraderType, eLogOnReply.TraderType_Len))

                    Init.CustodianFlag = IIf(Chr(ReplyArr(eLogOnReply.CustFlag)) = "N", False, True)
                    Init.PWStr = PasswordTextBox.Text
                    Init.CurrSess = GetNumber(ReplyArr, eLogOnReply.CurrMktSessId, eLogOnReply.CurrMktSessId_Len)
                    Init.TradingRightsFlag = IIf(Chr(ReplyArr(eLogOnReply.TradingRights)) = "N", False, True)

                    My.Forms.Start.tsslSession.Text = GetSession(GetNumber(ReplyArr, eLogOnReply.CurrMktSessId, eLogOnReply.CurrMktSessId_Len))

                    If GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TimeStamp, eLogOnReply.TimeStamp_Len), True).ToString.Substring(0, 10) <> "00-00-0000" Then
                        Init.ServerDate = Convert.ToDateTime(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TimeStamp, eLogOnReply.TimeStamp_Len), True).ToString.Substring(0, 10))
                    End If

                    Init.ServerTime = Mid(GetTimeStr(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.TimeStamp, eLogOnReply.TimeStamp_Len), True), 12, 8)

                    Init.ServerDateAndTime = DateTime.ParseExact(Init.ServerDate.ToString("dd/MM/yyyy") & Init.ServerTime, "dd/MM/yyyyHH:mm:ss", Nothing)

                    Init.DealerType = GetNumber(ReplyArr, eLogOnReply.DealerType, eLogOnReply.DealerType_Len)

                    If Init.DealerType = 5 Or Init.DealerType = 7 Or Init.DealerType = 8 Or Init.DealerType = 9 Then
                        Init.LPTM_ClientType = Chr(ReplyArr(eLogOnReply.ClientType))
                        Init.LPTM_ClientCode = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.ClientCode, eLogOnReply.ClientCode_Len).Trim
                    Else
                        Init.LPTM_ClientType = ""
                        Init.LPTM_ClientCode = ""
                    End If

                    Init.FTP_IP = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_IP, eLogOnReply.FTP_IP_Len).Trim
                    Init.FTP_UN = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_UN, eLogOnReply.FTP_UN_Len).Trim
                    Init.FTP_PW = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_PW, eLogOnReply.FTP_PW_Len).Trim

                    OTPFlag = IIf(Chr(ReplyArr(eLogOnReply.TFAFlag)) = "Y", True, False)

                    Dim RT As String

                    RT = System.Text.Encoding.UTF8.GetString(ReplyArr, 63, 150).Trim

                    If RT = "SELDAREX Version Conflict" Then
                        Dim f1 As New MyMsgBox_98
                        f1.StartPosition = FormStartPosition.CenterScreen
                        f1.ShowDialog()
                        f1.WindowState = FormWindowState.Normal

                    End If


                    ' Same minute-boundary alignment of the server clock timer as in
                    ' PostLogOnProcess, taken from the ServerDateAndTime parsed a few lines above.
                    My.Forms.Start.tmrServerTime.Interval = (60 - Init.ServerDateAndTime.Second) * 1000
                    My.Forms.Start.tmrServerTime.Start()
                    My.Forms.Start.tsslTime.Text = Mid(GetCorrTime, 1, 5)
                    My.Forms.Start.Text = "Trader Workstation (CLRM) ver. " & Init.VersionId & Init.BetaStr & " [" & GetTrimmedStr32(System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.ExchName, eLogOnReply.ExchName_Len)).Trim & "] [" & Init.ClrMemberCd & "-" & Init.MemberCd & "-" & Init.TraderCd & "]"
                    Init.LogOnStatus = Init.eLogOnStatus.LOGGED_ON
                    My.Forms.Start.UpdtTraderStatus()

                    chkproxy.BypassArrayList.Add(TempIP)

                    Try
                        UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Success, "Downloading System Parameters Completed !")

                        If ProcessSysParam() = False Then
                            MsgBox("You are using an older version of SELDAREX. Kindly download New Version !", MsgBoxStyle.Critical, "SELDAREX Version Conflict....")
                            Utility.CloseNIML()
                            End
                        Else
                            My.Forms.Start.tsslTime.Text = Mid(GetCorrTime, 1, 5)
                        End If
                    Catch ex As Net.WebException
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Downloading System Parameters...")
                    End Try

                    Dim DefSettings As New DefaultSettings
                    Dim DefSetting As Def_Setting
                    DefSettings.ReadSettings()

                    For Each DefSetting In DefSettings.DefDet
                        If DefSetting.ParameterTag = "TMID" Then
                            DefSetting.DefVal_ProdServer = Init.MemberCd
                            DefSetting.DefVal_TestServer = Init.MemberCd
                        End If

                        If DefSetting.ParameterTag = "TRADERID" Then
                            DefSetting.DefVal_ProdServer = Init.TraderCd
                            DefSetting.DefVal_TestServer = Init.TraderCd
                        End If
                    Next

                    DefSettings.WriteSettings()
                    My.Forms.Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
                    OK.Enabled = True

                    Start.ALOFlag = True
                    Start.ALOStartTime = Now

                    If GetNumber(ReplyArr, eLogOnReply.PWExpiryFlag, eLogOnReply.PWExpiryFlag_Len) = 1 Then
                        My.Forms.frmChangePW.MenuFlag = False
                        My.Forms.frmChangePW.StartPosition = FormStartPosition.CenterScreen
                        My.Forms.frmChangePW.ShowDialog()

                    End If

                    Me.Close()

                    Utility.ChangeLogOnStat(False)

                    My.Forms.frmDownload.StartPosition = FormStartPosition.CenterScreen
                    My.Forms.frmDownload.ShowDialog()

                    My.Forms.Start.DefaultSToolStripMenuItem.Enabled = False
                    Init.DLCompleteFlag = True

                    If UsernameTextBox.Text.Trim <> tmpMemberCode.Trim And TextBox1.Text.Trim <> tmpTraderCode.Trim Then

                        If My.Computer.FileSystem.FileExists(Init.PathStr & "\BatchERT_Daily_" & Now.Day & "_" & Now.Month & "_" & Now.Year & ".txt") Then
                            My.Computer.FileSystem.WriteAllText(Init.PathStr & "\BatchERT_Daily_" & Now.Day & "_" & Now.Month & "_" & Now.Year & ".txt", "", False)
                        End If
                    End If

                Else
                    ' Failure handling matches LogOnProcess, except that every failure path ends
                    ' the Sub at once instead of returning a flag.
                    My.Forms.Start.PostUMSFetchArr.CQ_Append(ReplyArr, ReplyArr.GetLength(0))
                    ErrorCode = GetNumber(ReplyArr, 59, 4)
                    ReplyText = System.Text.Encoding.UTF8.GetString(ReplyArr, 63, 150)
                    Init.FTP_IP = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_IP, eLogOnReply.FTP_IP_Len).Trim
                    Init.FTP_UN = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_UN, eLogOnReply.FTP_UN_Len).Trim
                    Init.FTP_PW = System.Text.Encoding.UTF8.GetString(ReplyArr, eLogOnReply.FTP_PW, eLogOnReply.FTP_PW_Len).Trim

                    If ErrorCode = 99 Then
                        Me.Close()
                        Dim f1 As New MyMsgBox_99
                        f1.StartPosition = FormStartPosition.CenterScreen
                        f1.ShowDialog()
                        f1.WindowState = FormWindowState.Normal
                        Exit Sub

                    Else

                        If ErrorCode = 1 Then

                            CurrLockCount = GetNumber(ReplyArr, eLogOnReply.LeftLoginAttempt, eLogOnReply.LeftLoginAttempt_Len)

                            If CurrLockCount > 0 And CurrLockCount < 99999 Then
                                lblLockMsg.Text = CurrLockCount.ToString & " remaining attempts until your workstation is locked."
                            ElseIf CurrLockCount = 0 Then
                                lblLockMsg.Text = "Your workstation is Locked."
                            Else
                                lblLockMsg.Text = ""
                            End If
                        End If

                        OK.Enabled = True
                        Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON

                        Init.TraderStatus = "N"
                        My.Forms.Start.UpdtTraderStatus()
                        Init.TheKey = 0

                        Init.NIML_MsgBridge.StopMsgBridge()
                        Init.NIML_MsgBridge.DisConnectAll()

                        Init.ConnStatus = Init.eConnStatus.NO_STATUS
                        My.Forms.Start.UpdtConnStatus()
                        My.Forms.Start.tsslSession.Text = "N/A"
                        My.Forms.Start.tsslTime.Text = "00:00"
                        My.Forms.Start.DefaultSToolStripMenuItem.Enabled = True
                        My.Forms.Start.tmrServerTime.Stop()

                    End If


                    Exit Sub
                End If

            Else
                Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
                Init.LogOnStatus = Init.eLogOnStatus.NOT_LOGGED_ON
                Init.TraderStatus = "N"
                My.Forms.Start.UpdtTraderStatus()
            End If
        Else
            lblOTP.Visible = False
            txtOTP.Visible = False
            OTPFlag = False
            S_OTP = 0
            E_OTP = 0
            Me.Close()
            Exit Sub
        End If

    End Sub
End Class
