<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePW
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOldPW = New System.Windows.Forms.Label
        Me.txtOldPW = New System.Windows.Forms.TextBox
        Me.lblNewPW = New System.Windows.Forms.Label
        Me.txtNewPW = New System.Windows.Forms.TextBox
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.lblReplyText = New System.Windows.Forms.Label
        Me.lblReplyImage = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblOldPW
        '
        Me.lblOldPW.Font = New System.Drawing.Font("Arial", 10.8!)
        Me.lblOldPW.Location = New System.Drawing.Point(12, 20)
        Me.lblOldPW.Name = "lblOldPW"
        Me.lblOldPW.Size = New System.Drawing.Size(150, 26)
        Me.lblOldPW.TabIndex = 0
        Me.lblOldPW.Text = "&Old Password"
        Me.lblOldPW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOldPW
        '
        Me.txtOldPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOldPW.Font = New System.Drawing.Font("Arial", 10.8!)
        Me.txtOldPW.Location = New System.Drawing.Point(166, 22)
        Me.txtOldPW.MaxLength = 15
        Me.txtOldPW.Name = "txtOldPW"
        Me.txtOldPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPW.Size = New System.Drawing.Size(151, 24)
        Me.txtOldPW.TabIndex = 1
        '
        'lblNewPW
        '
        Me.lblNewPW.Font = New System.Drawing.Font("Arial", 10.8!)
        Me.lblNewPW.Location = New System.Drawing.Point(12, 56)
        Me.lblNewPW.Name = "lblNewPW"
        Me.lblNewPW.Size = New System.Drawing.Size(150, 26)
        Me.lblNewPW.TabIndex = 2
        Me.lblNewPW.Text = "&New Password"
        Me.lblNewPW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNewPW
        '
        Me.txtNewPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewPW.Font = New System.Drawing.Font("Arial", 10.8!)
        Me.txtNewPW.Location = New System.Drawing.Point(166, 58)
        Me.txtNewPW.MaxLength = 15
        Me.txtNewPW.Name = "txtNewPW"
        Me.txtNewPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPW.Size = New System.Drawing.Size(151, 24)
        Me.txtNewPW.TabIndex = 3
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.Black
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Arial", 10.8!)
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Location = New System.Drawing.Point(193, 98)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(124, 27)
        Me.OK.TabIndex = 4
        Me.OK.Text = "&Change Password"
        Me.OK.UseVisualStyleBackColor = False
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel.Font = New System.Drawing.Font("Arial", 10.8!)
        Me.Cancel.ForeColor = System.Drawing.Color.Black
        Me.Cancel.Location = New System.Drawing.Point(65, 98)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(124, 27)
        Me.Cancel.TabIndex = 5
        Me.Cancel.Text = "&Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'lblReplyText
        '
        Me.lblReplyText.BackColor = System.Drawing.Color.Ivory
        Me.lblReplyText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblReplyText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReplyText.ForeColor = System.Drawing.Color.Blue
        Me.lblReplyText.Location = New System.Drawing.Point(20, 140)
        Me.lblReplyText.Name = "lblReplyText"
        Me.lblReplyText.Size = New System.Drawing.Size(380, 19)
        Me.lblReplyText.TabIndex = 6
        Me.lblReplyText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReplyImage
        '
        Me.lblReplyImage.BackColor = System.Drawing.Color.Ivory
        Me.lblReplyImage.Location = New System.Drawing.Point(-1, 140)
        Me.lblReplyImage.Name = "lblReplyImage"
        Me.lblReplyImage.Size = New System.Drawing.Size(21, 19)
        Me.lblReplyImage.TabIndex = 7
        '
        'frmChangePW
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(401, 164)
        Me.Controls.Add(Me.lblReplyImage)
        Me.Controls.Add(Me.lblReplyText)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.txtNewPW)
        Me.Controls.Add(Me.lblNewPW)
        Me.Controls.Add(Me.txtOldPW)
        Me.Controls.Add(Me.lblOldPW)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePW"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOldPW As System.Windows.Forms.Label
    Friend WithEvents txtOldPW As System.Windows.Forms.TextBox
    Friend WithEvents lblNewPW As System.Windows.Forms.Label
    Friend WithEvents txtNewPW As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents lblReplyText As System.Windows.Forms.Label
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label

End Class
