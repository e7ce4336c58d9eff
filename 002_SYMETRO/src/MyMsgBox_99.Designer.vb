<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyMsgBox_99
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyMsgBox_99))
        Me.btnUpgradeNow = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnExitSELDAREX = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnUpgradeNow
        '
        Me.btnUpgradeNow.Location = New System.Drawing.Point(79, 69)
        Me.btnUpgradeNow.Name = "btnUpgradeNow"
        Me.btnUpgradeNow.Size = New System.Drawing.Size(88, 22)
        Me.btnUpgradeNow.TabIndex = 0
        Me.btnUpgradeNow.Text = "Upgrade Now"
        Me.btnUpgradeNow.UseVisualStyleBackColor = True
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(12, 9)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(349, 57)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "You are using older version of WELLAFEN-SELDAREX." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please upgrade" &
    " to the latest version to continue!"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 4000
        '
        'btnExitSELDAREX
        '
        Me.btnExitSELDAREX.Location = New System.Drawing.Point(197, 69)
        Me.btnExitSELDAREX.Name = "btnExitSELDAREX"
        Me.btnExitSELDAREX.Size = New System.Drawing.Size(88, 22)
        Me.btnExitSELDAREX.TabIndex = 2
        Me.btnExitSELDAREX.Text = "Exit SELDAREX"
        Me.btnExitSELDAREX.UseVisualStyleBackColor = True
        '
        'MyMsgBox_99
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 104)
        Me.Controls.Add(Me.btnExitSELDAREX)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.btnUpgradeNow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MyMsgBox_99"
        Me.Text = "WELLAFEN-SELDAREX Version Conflict...."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUpgradeNow As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnExitSELDAREX As System.Windows.Forms.Button
End Class
