<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderMod
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim EmptyBorder1 As FarPoint.Win.Input.EmptyBorder = New FarPoint.Win.Input.EmptyBorder()
        Dim EmptyBorder2 As FarPoint.Win.Input.EmptyBorder = New FarPoint.Win.Input.EmptyBorder()
        Dim EmptyBorder3 As FarPoint.Win.Input.EmptyBorder = New FarPoint.Win.Input.EmptyBorder()
        Dim EmptyBorder4 As FarPoint.Win.Input.EmptyBorder = New FarPoint.Win.Input.EmptyBorder()
        Me.lblSeriesName = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ipOrdQty = New FarPoint.Win.Input.FpInteger()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ipOrdPrice = New FarPoint.Win.Input.FpDouble()
        Me.lblTriggerPrice = New System.Windows.Forms.Label()
        Me.ipProtPrice = New FarPoint.Win.Input.FpDouble()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbRetention = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ipNoDays = New FarPoint.Win.Input.FpInteger()
        Me.btnLimit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblReplyImage = New System.Windows.Forms.Label()
        Me.lblReplyText = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblSeriesName
        '
        Me.lblSeriesName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeriesName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSeriesName.Location = New System.Drawing.Point(5, 5)
        Me.lblSeriesName.Name = "lblSeriesName"
        Me.lblSeriesName.Size = New System.Drawing.Size(509, 20)
        Me.lblSeriesName.TabIndex = 0
        Me.lblSeriesName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(5, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Quantity"
        '
        'ipOrdQty
        '
        Me.ipOrdQty.AlignHorz = FarPoint.Win.Input.HorizontalAlignment.Center
        Me.ipOrdQty.AllowClipboardKeys = True
        Me.ipOrdQty.AutoHeight = False
        Me.ipOrdQty.Border = EmptyBorder1
        Me.ipOrdQty.ButtonMarginColor = System.Drawing.Color.Black
        Me.ipOrdQty.ButtonWidth = 15
        Me.ipOrdQty.EditModeCursorPosition = FarPoint.Win.Input.EditModeCursorPosition.SelectAll
        Me.ipOrdQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ipOrdQty.Location = New System.Drawing.Point(5, 46)
        Me.ipOrdQty.MarginRight = 2
        Me.ipOrdQty.MarginTop = 3
        Me.ipOrdQty.MaxValue = 99999
        Me.ipOrdQty.MinValue = 0
        Me.ipOrdQty.Name = "ipOrdQty"
        Me.ipOrdQty.Size = New System.Drawing.Size(65, 21)
        Me.ipOrdQty.TabIndex = 2
        Me.ipOrdQty.Text = "0"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(75, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Price ($)"
        '
        'ipOrdPrice
        '
        Me.ipOrdPrice.AlignHorz = FarPoint.Win.Input.HorizontalAlignment.Center
        Me.ipOrdPrice.AllowClipboardKeys = True
        Me.ipOrdPrice.AutoHeight = False
        Me.ipOrdPrice.Border = EmptyBorder2
        Me.ipOrdPrice.ButtonMarginColor = System.Drawing.SystemColors.Control
        Me.ipOrdPrice.DecimalPlaces = 4
        Me.ipOrdPrice.DecimalSeparator = "."
        Me.ipOrdPrice.EditModeCursorPosition = FarPoint.Win.Input.EditModeCursorPosition.SelectAll
        Me.ipOrdPrice.FixedPoint = True
        Me.ipOrdPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ipOrdPrice.Location = New System.Drawing.Point(75, 46)
        Me.ipOrdPrice.MarginRight = 2
        Me.ipOrdPrice.MarginTop = 3
        Me.ipOrdPrice.Name = "ipOrdPrice"
        Me.ipOrdPrice.NumberGroupSeparator = ","
        Me.ipOrdPrice.Size = New System.Drawing.Size(110, 21)
        Me.ipOrdPrice.TabIndex = 4
        Me.ipOrdPrice.Text = "0"
        '
        'lblTriggerPrice
        '
        Me.lblTriggerPrice.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTriggerPrice.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTriggerPrice.Location = New System.Drawing.Point(190, 30)
        Me.lblTriggerPrice.Name = "lblTriggerPrice"
        Me.lblTriggerPrice.Size = New System.Drawing.Size(101, 13)
        Me.lblTriggerPrice.TabIndex = 5
        Me.lblTriggerPrice.Text = "Trigger Price"
        '
        'ipProtPrice
        '
        Me.ipProtPrice.AlignHorz = FarPoint.Win.Input.HorizontalAlignment.Center
        Me.ipProtPrice.AllowClipboardKeys = True
        Me.ipProtPrice.AutoHeight = False
        Me.ipProtPrice.Border = EmptyBorder3
        Me.ipProtPrice.ButtonMarginColor = System.Drawing.SystemColors.Control
        Me.ipProtPrice.DecimalPlaces = 4
        Me.ipProtPrice.DecimalSeparator = "."
        Me.ipProtPrice.EditModeCursorPosition = FarPoint.Win.Input.EditModeCursorPosition.SelectAll
        Me.ipProtPrice.Enabled = False
        Me.ipProtPrice.FixedPoint = True
        Me.ipProtPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ipProtPrice.Location = New System.Drawing.Point(190, 46)
        Me.ipProtPrice.MarginRight = 2
        Me.ipProtPrice.MarginTop = 3
        Me.ipProtPrice.Name = "ipProtPrice"
        Me.ipProtPrice.NumberGroupSeparator = ","
        Me.ipProtPrice.Size = New System.Drawing.Size(105, 21)
        Me.ipProtPrice.TabIndex = 6
        Me.ipProtPrice.Text = "0"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(300, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Retention"
        '
        'cmbRetention
        '
        Me.cmbRetention.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRetention.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbRetention.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRetention.FormattingEnabled = True
        Me.cmbRetention.Items.AddRange(New Object() {"GFD", "GTC", "GTD", "IOC"})
        Me.cmbRetention.Location = New System.Drawing.Point(300, 46)
        Me.cmbRetention.Name = "cmbRetention"
        Me.cmbRetention.Size = New System.Drawing.Size(75, 23)
        Me.cmbRetention.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(380, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Days"
        '
        'ipNoDays
        '
        Me.ipNoDays.AlignHorz = FarPoint.Win.Input.HorizontalAlignment.Center
        Me.ipNoDays.AllowClipboardKeys = True
        Me.ipNoDays.AutoHeight = False
        Me.ipNoDays.Border = EmptyBorder4
        Me.ipNoDays.ButtonMarginColor = System.Drawing.Color.Black
        Me.ipNoDays.ButtonWidth = 15
        Me.ipNoDays.EditModeCursorPosition = FarPoint.Win.Input.EditModeCursorPosition.SelectAll
        Me.ipNoDays.Enabled = False
        Me.ipNoDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ipNoDays.Location = New System.Drawing.Point(380, 46)
        Me.ipNoDays.MarginRight = 2
        Me.ipNoDays.MarginTop = 3
        Me.ipNoDays.MaxValue = 999
        Me.ipNoDays.MinValue = 1
        Me.ipNoDays.Name = "ipNoDays"
        Me.ipNoDays.Size = New System.Drawing.Size(50, 21)
        Me.ipNoDays.TabIndex = 10
        Me.ipNoDays.Text = "1"
        '
        'btnLimit
        '
        Me.btnLimit.BackColor = System.Drawing.SystemColors.Control
        Me.btnLimit.FlatAppearance.BorderColor = System.Drawing.Color.Goldenrod
        Me.btnLimit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLimit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnLimit.Location = New System.Drawing.Point(438, 28)
        Me.btnLimit.Name = "btnLimit"
        Me.btnLimit.Size = New System.Drawing.Size(76, 23)
        Me.btnLimit.TabIndex = 11
        Me.btnLimit.Text = "&Modify"
        Me.btnLimit.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Goldenrod
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(438, 55)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 23)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblReplyImage
        '
        Me.lblReplyImage.BackColor = System.Drawing.Color.Ivory
        Me.lblReplyImage.Location = New System.Drawing.Point(5, 85)
        Me.lblReplyImage.Name = "lblReplyImage"
        Me.lblReplyImage.Size = New System.Drawing.Size(21, 19)
        Me.lblReplyImage.TabIndex = 13
        '
        'lblReplyText
        '
        Me.lblReplyText.BackColor = System.Drawing.Color.Ivory
        Me.lblReplyText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblReplyText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReplyText.ForeColor = System.Drawing.Color.Blue
        Me.lblReplyText.Location = New System.Drawing.Point(26, 85)
        Me.lblReplyText.Name = "lblReplyText"
        Me.lblReplyText.Size = New System.Drawing.Size(488, 19)
        Me.lblReplyText.TabIndex = 14
        Me.lblReplyText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOrderMod
        '
        Me.AcceptButton = Me.btnLimit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MediumBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(520, 112)
        Me.Controls.Add(Me.lblReplyText)
        Me.Controls.Add(Me.lblReplyImage)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnLimit)
        Me.Controls.Add(Me.ipNoDays)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbRetention)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ipProtPrice)
        Me.Controls.Add(Me.lblTriggerPrice)
        Me.Controls.Add(Me.ipOrdPrice)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ipOrdQty)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSeriesName)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrderMod"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Order Modification"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSeriesName As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ipOrdQty As FarPoint.Win.Input.FpInteger
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ipOrdPrice As FarPoint.Win.Input.FpDouble
    Friend WithEvents lblTriggerPrice As System.Windows.Forms.Label
    Friend WithEvents ipProtPrice As FarPoint.Win.Input.FpDouble
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbRetention As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ipNoDays As FarPoint.Win.Input.FpInteger
    Friend WithEvents btnLimit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblReplyImage As System.Windows.Forms.Label
    Friend WithEvents lblReplyText As System.Windows.Forms.Label

End Class
