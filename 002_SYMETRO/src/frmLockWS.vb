Imports System.Text
Imports FWB = FarPoint.Win.Input
Imports System.Runtime.InteropServices

''' <summary>
''' Lock dialog that unlocks the terminal with the trader's password via the message bridge.
''' </summary>
Public Class frmLockWS

    '''*******************************************************************************
    ''' Meth Name	: Private OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' Output	    : None
    '''********************************************************************************/
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim SendArr() As Byte
        Dim CliPwd() As Byte

        Dim retval As Integer

        Dim FBReply As Byte() = New Byte(7) {}
        Dim FBMsg As Byte()

        SendArr = Utility.GetSendArr_New(eMessageId_New.NIML_ID_CLI_CMN_FID)
        Array.Resize(CliPwd, 15)
        ' The password is padded to 15 characters before encoding; for example, "abc" becomes 15
        ' bytes with 12 trailing spaces. Only the first 15 bytes are copied.
        CliPwd = System.Text.Encoding.UTF8.GetBytes(Utility.PadR(PasswordTextBox.Text.Trim, 15))
        Array.Copy(CliPwd, 0, SendArr, Init.cSendArrOffset_New, 15) 'PASSWORD
        Array.Resize(CliPwd, 10)
        CliPwd = System.Text.Encoding.UTF8.GetBytes(Utility.PadR(Init.VersionId, 10))
        ' The version occupies the 10 bytes right after the password, at offsets +15 to +24.
        Array.Copy(CliPwd, 0, SendArr, Init.cSendArrOffset_New + 15, 10)
        ' Byte 95 is set at a fixed index, independent of cSendArrOffset_New.
        SendArr(95) = Asc("U")

        'For Async Message Send, Take system defined buttons out of the form and present a form specific button.
        Me.Tag = New Button

        'Default FBStatus Image and Color
        lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
        lblReplyText.ForeColor = Color.Blue


        'Send Message to NIML using MsgBridge
        retval = Init.NIML_MsgBridge.DispatchMsg(SendArr, eMessageId_New.NIML_ID_CLI_CMN_FID, eMessageId_New.REQ_FID_RESP, Me, True, True)

        'Update Feedback
        If retval = SendArr.Length Then
            ' Disabled so that a second click during DoEvents cannot dispatch again and overwrite
            ' Tag while the first request is pending.
            Me.OK.Enabled = False
            Me.lblReplyText.Text = "Log On Request Sent!, Waiting for Reply ...."

            ' Spins, pumping messages, until the reply replaces the Button placeholder in Tag with
            ' a byte array. Tag must be non-Nothing before this point, or GetType throws.
            While Not (Me.Tag.GetType.IsArray)
                Application.DoEvents()
            End While

            FBMsg = Me.Tag
            ' Cleared so that the next click starts from a fresh placeholder.
            Me.Tag = Nothing

            'Enable OK Button
            Me.OK.Enabled = True

            'Process Reply and view in Lable
            If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, FBMsg) = Init.eFBStatus.eFBStatus_Success Then
                'Start ALO Check
                Start.ALOFlag = True
                Start.ALOStartTime = Now
                'Close this Form
                Me.Close()
            Else
                Dim RejText As Boolean
                ' A forced lock is recognised only by this exact reply text, so any change to that
                ' wording disables the shutdown path.
                RejText = lblReplyText.Text.ToString.Trim.Equals("Terminal Locked, Pls. contact Help Desk")
                If RejText = True Then
                    MsgBox("Your Terminal has been locked due to 5 failed attempts." & vbCrLf & _
                        "WELLAFEN SELDAREX will close now !!" & vbCrLf & "Please press 'Log off from CYVOVEL' in LogOff Screen that will be displayed next.", MsgBoxStyle.Critical)
                    frmLogOff.StartPosition = FormStartPosition.CenterScreen
                    frmLogOff.ShowDialog()

                    ' The log-off screen may end with the user still logged on; the terminal shuts
                    ' down only when it does not.
                    If Not (Init.LogOnStatus = Init.eLogOnStatus.LOGGED_ON) Then
                        ' Fetch timers are stopped before the bridge and SpreadMon are stopped.
                        Start.UMSFetchTimer.Enabled = False
                        Start.UMSFetchTimer1.Enabled = False
                        Start.BCastFetchTimer.Enabled = False

                        'Stop message bridge and spreadmon if any.
                        Init.NIML_MsgBridge.StopMsgBridge()
                        If Init.SpreadMon IsNot Nothing Then
                            Init.SpreadMon.StopSpreadMon()
                        End If

                        Me.Close()

                        ' This dialog closes first, then the main Start form.
                        Start.BeginInvoke(New MethodInvoker(AddressOf Start.Close))
                    End If
                End If

            End If
        Else
            'False reply for SendMessage
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub


    Private Sub frmLockWS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window position that setFormPosition restores on load.
        Utility.getFormPosition(Me)

    End Sub

    '*******************************************************************************/
    'Meth Name: frmLogon_Load()
    'Inputs: object - sender,
    '        EventArgs - e
    'Return: None
    'Calling Methods : Utility.SetFormPosition()
    'Functionality: Calls Utility.SetFormPosition() for getting the last saved position of form.
    '*******************************************************************************/
    Private Sub frmLogon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Utility.setFormPosition(Me)

        '** Set the custom colors for the label and buttons on the form. **
        SetColor()
        'Default FBStatus Image and Color
        lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
        lblReplyText.ForeColor = Color.Blue
        lblReplyText.Text = ""

        txtMsg.Text = ("This workstation is in use and has been locked since ")
        ' The lock time is taken when the form loads, not when the lock began.
        txtMsg.Text &= Utility.GetCorrTime.Trim & (" on ") & Format(Today, "dd/MM/yyyy") & (". The Workstation can only be unlocked by an authorized person.")
        UsernameTextBox.Text = Init.MemberCd
        TextBox1.Text = Init.TraderCd
        PasswordTextBox.Text = ""
    End Sub


    '******************************************************************************
    ' Sets the colors ( for form and its components ) customized by the user.
    '******************************************************************************
    Public Function SetColor() As Boolean
        UsernameLabel.ForeColor = clsCustColor.Para_Label_ForeColor
        UsernameLabel.BackColor = clsCustColor.Para_Label_BackColor
        Label1.ForeColor = clsCustColor.Para_Label_ForeColor
        Label1.BackColor = clsCustColor.Para_Label_BackColor
        PasswordLabel.ForeColor = clsCustColor.Para_Label_ForeColor
        PasswordLabel.BackColor = clsCustColor.Para_Label_BackColor

        ' ** Set the custom color for the reply text **
        lblReplyText.ForeColor = clsCustColor.ReplyText_ForeColor
        lblReplyText.BackColor = clsCustColor.ReplyText_BackColor

        ' ** Set the custom colors for the OK and Cancel buttons **
        OK.ForeColor = clsCustColor.Reg_Button_ForeColor
        OK.BackColor = clsCustColor.Reg_Button_BackColor
        Cancel.ForeColor = clsCustColor.Reg_Button_ForeColor
        Cancel.BackColor = clsCustColor.Reg_Button_BackColor

        Return True
    End Function


    Private Sub frmLockWS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus is set in Shown because a control cannot take focus before the form is visible.
        Me.PasswordTextBox.Focus()
    End Sub
End Class
