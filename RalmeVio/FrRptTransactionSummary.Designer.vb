Partial Class FrRptTransactionSummary
#Region " Windows Form Designer generated code "

    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtOK As bsBtOk
    Friend WithEvents RbPatientType As BsRadioButton
    Friend WithEvents RbSpecialty As BsRadioButton
    Friend WithEvents RbProvider As BsRadioButton
    Friend WithEvents RbInsurance As BsRadioButton
    Friend WithEvents LbFrom As BsLabel
    Friend WithEvents LbTo As BsLabel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents TxTo As bsMask.bsDateTextBox
    Friend WithEvents TxFrom As bsMask.bsDateTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private Sub InitializeComponent()
        Me.BtOK = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LbTo = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbFrom = New RalmeVio.BsLabel()
        Me.RbPatientType = New RalmeVio.BsRadioButton()
        Me.RbSpecialty = New RalmeVio.BsRadioButton()
        Me.RbProvider = New RalmeVio.BsRadioButton()
        Me.RbInsurance = New RalmeVio.BsRadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOK
        '
        Me.BtOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(178, 233)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 93
        Me.BtOK.Text = "&OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(273, 233)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 94
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LbTo)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.TxTo)
        Me.GroupBox1.Controls.Add(Me.TxFrom)
        Me.GroupBox1.Controls.Add(Me.LbFrom)
        Me.GroupBox1.Controls.Add(Me.RbPatientType)
        Me.GroupBox1.Controls.Add(Me.RbSpecialty)
        Me.GroupBox1.Controls.Add(Me.RbProvider)
        Me.GroupBox1.Controls.Add(Me.RbInsurance)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(351, 213)
        Me.GroupBox1.TabIndex = 95
        Me.GroupBox1.TabStop = False
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(212, 170)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 7
        Me.LbTo.Text = "To:"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(66, 170)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel1.TabIndex = 6
        Me.BsLabel1.Text = "From:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(237, 170)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 9
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(127, 170)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 8
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(6, 16)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(250, 20)
        Me.LbFrom.TabIndex = 4
        Me.LbFrom.Text = "Select grouping option:"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RbPatientType
        '
        Me.RbPatientType.AutoSize = True
        Me.RbPatientType.Location = New System.Drawing.Point(125, 126)
        Me.RbPatientType.Name = "RbPatientType"
        Me.RbPatientType.Size = New System.Drawing.Size(85, 17)
        Me.RbPatientType.TabIndex = 3
        Me.RbPatientType.TabStop = True
        Me.RbPatientType.Text = "Patient Type"
        Me.RbPatientType.UseVisualStyleBackColor = True
        '
        'RbSpecialty
        '
        Me.RbSpecialty.AutoSize = True
        Me.RbSpecialty.Location = New System.Drawing.Point(125, 100)
        Me.RbSpecialty.Name = "RbSpecialty"
        Me.RbSpecialty.Size = New System.Drawing.Size(68, 17)
        Me.RbSpecialty.TabIndex = 2
        Me.RbSpecialty.TabStop = True
        Me.RbSpecialty.Text = "Specialty"
        Me.RbSpecialty.UseVisualStyleBackColor = True
        '
        'RbProvider
        '
        Me.RbProvider.AutoSize = True
        Me.RbProvider.Location = New System.Drawing.Point(125, 74)
        Me.RbProvider.Name = "RbProvider"
        Me.RbProvider.Size = New System.Drawing.Size(116, 17)
        Me.RbProvider.TabIndex = 1
        Me.RbProvider.TabStop = True
        Me.RbProvider.Text = "Rendering Provider"
        Me.RbProvider.UseVisualStyleBackColor = True
        '
        'RbInsurance
        '
        Me.RbInsurance.AutoSize = True
        Me.RbInsurance.Location = New System.Drawing.Point(125, 48)
        Me.RbInsurance.Name = "RbInsurance"
        Me.RbInsurance.Size = New System.Drawing.Size(72, 17)
        Me.RbInsurance.TabIndex = 0
        Me.RbInsurance.TabStop = True
        Me.RbInsurance.Text = "Insurance"
        Me.RbInsurance.UseVisualStyleBackColor = True
        '
        'FrRptTransactionSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(375, 270)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRptTransactionSummary"
        Me.Text = "Transaction Summary Report Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
