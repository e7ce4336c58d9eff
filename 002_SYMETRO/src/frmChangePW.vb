''' <summary>
''' Change password through the server: old and new password (15 bytes each) in the log-on request
''' pattern (TCP_CHANGE_PW_REQ, reply TCP_NSE_CHANGE_PW_RESP). MenuFlag is True when the
''' Access menu opens it; frmLogon sets it False when the log-on reply says the password has
''' expired, and then the dialog cannot be left before the password is changed.
''' </summary>
Public Class frmChangePW

    Public MenuFlag As Boolean
    Dim ChangedFlag As Boolean

    ''' <summary>
    ''' My.Forms keeps the instance after Close, so the form is reset each time it is shown.
    ''' </summary>
    Private Sub frmChangePW_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        ChangedFlag = False
        Cancel.Enabled = MenuFlag
        Me.ControlBox = MenuFlag
        txtOldPW.Text = ""
        txtNewPW.Text = ""
        Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Warning, IIf(MenuFlag, "", "Your password has expired, please change it."))
        txtOldPW.Focus()
    End Sub

    Private Sub frmChangePW_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not MenuFlag And Not ChangedFlag And e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim SendArr() As Byte
        Dim ReplyArr() As Byte
        Dim tmpArr() As Byte
        Dim ReturnVal As Integer

        SendArr = Utility.GetSendArr_New(CInt(Init.eMsgType.TCP_CHANGE_PW_REQ))
        tmpArr = System.Text.Encoding.UTF8.GetBytes(Utility.PadR(txtOldPW.Text.Trim, 15))
        Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 0, 15)
        tmpArr = System.Text.Encoding.UTF8.GetBytes(Utility.PadR(txtNewPW.Text.Trim, 15))
        Array.Copy(tmpArr, 0, SendArr, Init.cSendArrOffset_New + 15, 15)

        Me.Tag = New Button
        lblReplyImage.Image = My.Resources.FBWarning.ToBitmap
        lblReplyText.ForeColor = Color.Blue
        ReturnVal = Init.NIML_MsgBridge.DispatchMsg(SendArr, CInt(Init.eMsgType.TCP_CHANGE_PW_REQ), CInt(Init.eMsgType.TCP_NSE_CHANGE_PW_RESP), Me, True, True)

        If ReturnVal = SendArr.Length Then
            OK.Enabled = False
            lblReplyText.Text = "Change Password Request Sent!, Waiting for Reply ...."
            While Not Me.Tag.GetType().IsArray
                System.Windows.Forms.Application.DoEvents()
            End While
            ReplyArr = CType(Me.Tag, Byte())
            Me.Tag = Nothing
            OK.Enabled = True

            If Utility.UpdateFBStatus(lblReplyImage, lblReplyText, ReplyArr) = Init.eFBStatus.eFBStatus_Success Then
                Init.PWStr = txtNewPW.Text
                ChangedFlag = True
                Me.Close()
            End If
        Else
            Utility.UpdateFBStatus(lblReplyImage, lblReplyText, Init.eFBStatus.eFBStatus_Error, "Transmission Error, Try Again !")
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
