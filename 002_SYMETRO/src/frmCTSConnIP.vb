' Dialog for editing a server IP address in a masked text box. The caller sets CTSIPAddress before
' showing the form. On load the form copies that value into the box. The box text is written back
' to the field only when Connect is clicked, so after closing the field holds either the edited
' address or the original one.
Imports FarPoint.Win.Spread

Public Class frmCTSConnIP
    Public CTSIPAddress As String

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub frmCTSConnIP_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        getFormPosition(Me)
    End Sub

    Private Sub frmCTSConnIP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        setFormPosition(Me)
        SetColor()
        lblEnv.Text = IIf(Init.ServerType = Init.eCurrEvnt.PRODUCTION_SERVER, "Production", "Test")
        txtCTSIP.MaskChar = " "c
        txtCTSIP.MaskString = "###.###.###.###"
        txtCTSIP.PromptChar = "."c
        txtCTSIP.PromptInclude = False
        txtCTSIP.RequireFill = True
        txtCTSIP.Text = CTSIPAddress
        btnConnect.Focus()
    End Sub

    Private Sub btnConfirm_Click(sender As System.Object, e As System.EventArgs) Handles btnConnect.Click
        CTSIPAddress = txtCTSIP.Text
        Me.Close()
    End Sub

    Private Sub txtCTSIP_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCTSIP.Validating
        If txtCTSIP.Text = "" Then
            MsgBox("Enter IIBX Central Trading Server IP.")
            ' Cancelling keeps focus in the box, so an empty address stops the user from leaving
            ' the field.
            e.Cancel = True
        End If
    End Sub

    Function SetColor() As Boolean
        Panel3.BackColor = clsCustColor.ActionBar_BackColor
        btnConnect.ForeColor = clsCustColor.ActionButton_ForeColor
        btnConnect.BackColor = clsCustColor.ActionButton_BackColor
        Return True
    End Function

End Class
