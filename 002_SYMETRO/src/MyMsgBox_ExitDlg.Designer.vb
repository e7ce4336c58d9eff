<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyMsgBox_ExitDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyMsgBox_ExitDlg))
        Me.btnLogoffAndExit = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnExitAnyway = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnLogoffAndExit
        '
        Me.btnLogoffAndExit.Location = New System.Drawing.Point(15, 87)
        Me.btnLogoffAndExit.Name = "btnLogoffAndExit"
        Me.btnLogoffAndExit.Size = New System.Drawing.Size(88, 26)
        Me.btnLogoffAndExit.TabIndex = 0
        Me.btnLogoffAndExit.Text = "Logoff && Exit"
        Me.btnLogoffAndExit.UseVisualStyleBackColor = True
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.White
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Image = CType(resources.GetObject("lblText.Image"), System.Drawing.Image)
        Me.lblText.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblText.Location = New System.Drawing.Point(0, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(305, 74)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "You are currently logged in ."
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 4000
        '
        'btnExitAnyway
        '
        Me.btnExitAnyway.Location = New System.Drawing.Point(109, 86)
        Me.btnExitAnyway.Name = "btnExitAnyway"
        Me.btnExitAnyway.Size = New System.Drawing.Size(88, 26)
        Me.btnExitAnyway.TabIndex = 2
        Me.btnExitAnyway.Text = "Exit Anyway"
        Me.btnExitAnyway.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(203, 86)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'MyMsgBox_ExitDlg
        '
        Me.AcceptButton = Me.btnLogoffAndExit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(306, 120)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExitAnyway)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.btnLogoffAndExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MyMsgBox_ExitDlg"
        Me.Text = "SELDAREX"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLogoffAndExit As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnExitAnyway As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
