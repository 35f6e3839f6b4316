Partial Class FrDiagnosReportSetup
	Inherits bsFormRf

    Friend WithEvents BtPrint As BtPrint
	Friend WithEvents BsLabel4 As BsLabel
	Friend WithEvents BsLabel3 As BsLabel
	Friend WithEvents BsLabel2 As BsLabel
	Friend WithEvents BsLabel1 As BsLabel
	Friend WithEvents BTCancel As bsBtCancel
	Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
	Friend WithEvents CmInsurances As spCmbInsurance
	Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
	Friend WithEvents BsGroupBox1 As BsGroupBox
	Friend WithEvents CmDiagnos9 As RalmeVio.vsCmDiagnosV3
	Friend WithEvents BsLabel5 As BsLabel
	Friend WithEvents RbICD10 As BsRadioButton
	Friend WithEvents RbICD9 As BsRadioButton
	Friend WithEvents CmDiagnos10 As RalmeVio.vsCmDiagnosV10

	Private Sub InitializeComponent()
		Me.CmInsurances = New RalmeVio.spCmbInsurance()
		Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
		Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
		Me.BsLabel4 = New RalmeVio.BsLabel()
		Me.BsLabel3 = New RalmeVio.BsLabel()
		Me.BsLabel2 = New RalmeVio.BsLabel()
		Me.BsLabel1 = New RalmeVio.BsLabel()
		Me.BTCancel = New RalmeVio.bsBtCancel()
		Me.BtPrint = New RalmeVio.BtPrint()
		Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
		Me.RbICD10 = New RalmeVio.BsRadioButton()
		Me.RbICD9 = New RalmeVio.BsRadioButton()
		Me.BsLabel5 = New RalmeVio.BsLabel()
		Me.CmDiagnos10 = New RalmeVio.vsCmDiagnosV10()
		Me.CmDiagnos9 = New RalmeVio.vsCmDiagnosV3()
		Me.BsGroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'CmInsurances
		'
		Me.CmInsurances.AllowAddItem = True
		Me.CmInsurances.AllowAllProviders = False
		Me.CmInsurances.AllowDrop = True
		Me.CmInsurances.AllowEditItem = False
		Me.CmInsurances.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.CmInsurances.FormattingEnabled = True
		Me.CmInsurances.IntegralHeight = False
		Me.CmInsurances.IsGreenEmptyAlways = False
		Me.CmInsurances.IsMandatory = False
		Me.CmInsurances.Location = New System.Drawing.Point(87, 115)
		Me.CmInsurances.Name = "CmInsurances"
		Me.CmInsurances.Size = New System.Drawing.Size(138, 21)
		Me.CmInsurances.TabIndex = 7
		'
		'TxTo
		'
		Me.TxTo.ExcludeMaskFromValue = False
		Me.TxTo.IsGreenEmptyAlways = False
		Me.TxTo.IsMandatory = False
		Me.TxTo.Location = New System.Drawing.Point(194, 79)
		Me.TxTo.Name = "TxTo"
		Me.TxTo.Size = New System.Drawing.Size(76, 20)
		Me.TxTo.TabIndex = 6
		Me.TxTo.Text = "  /  /    "
		Me.TxTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
		'
		'TxFrom
		'
		Me.TxFrom.ExcludeMaskFromValue = False
		Me.TxFrom.IsGreenEmptyAlways = False
		Me.TxFrom.IsMandatory = False
		Me.TxFrom.Location = New System.Drawing.Point(76, 79)
		Me.TxFrom.Name = "TxFrom"
		Me.TxFrom.Size = New System.Drawing.Size(76, 20)
		Me.TxFrom.TabIndex = 5
		Me.TxFrom.Text = "  /  /    "
		Me.TxFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
		'
		'BsLabel4
		'
		Me.BsLabel4.Location = New System.Drawing.Point(5, 113)
		Me.BsLabel4.Name = "BsLabel4"
		Me.BsLabel4.Size = New System.Drawing.Size(76, 23)
		Me.BsLabel4.TabIndex = 3
		Me.BsLabel4.Text = "Insurance :"
		Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'BsLabel3
		'
		Me.BsLabel3.Location = New System.Drawing.Point(160, 77)
		Me.BsLabel3.Name = "BsLabel3"
		Me.BsLabel3.Size = New System.Drawing.Size(28, 23)
		Me.BsLabel3.TabIndex = 2
		Me.BsLabel3.Text = "To"
		Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'BsLabel2
		'
		Me.BsLabel2.Location = New System.Drawing.Point(6, 77)
		Me.BsLabel2.Name = "BsLabel2"
		Me.BsLabel2.Size = New System.Drawing.Size(89, 23)
		Me.BsLabel2.TabIndex = 1
		Me.BsLabel2.Text = "From DoS :"
		Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'BsLabel1
		'
		Me.BsLabel1.Location = New System.Drawing.Point(29, 20)
		Me.BsLabel1.Name = "BsLabel1"
		Me.BsLabel1.Size = New System.Drawing.Size(129, 23)
		Me.BsLabel1.TabIndex = 0
		Me.BsLabel1.Text = "ICD-9 Diagnosis Code :"
		Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'BTCancel
		'
		Me.BTCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.BTCancel.DialogResult = System.Windows.Forms.DialogResult.None
		Me.BTCancel.Hint = ""
		Me.BTCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTCancel.Location = New System.Drawing.Point(237, 175)
		Me.BTCancel.Name = "BTCancel"
		Me.BTCancel.Size = New System.Drawing.Size(90, 25)
		Me.BTCancel.TabIndex = 1
		Me.BTCancel.Text = "&Cancel"
		Me.BTCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'BtPrint
		'
		Me.BtPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
		Me.BtPrint.Hint = ""
		Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtPrint.Location = New System.Drawing.Point(141, 175)
		Me.BtPrint.Name = "BtPrint"
		Me.BtPrint.Size = New System.Drawing.Size(90, 25)
		Me.BtPrint.TabIndex = 0
		Me.BtPrint.Text = "&Print"
		Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'BsGroupBox1
		'
		Me.BsGroupBox1.Controls.Add(Me.RbICD10)
		Me.BsGroupBox1.Controls.Add(Me.RbICD9)
		Me.BsGroupBox1.Controls.Add(Me.CmInsurances)
		Me.BsGroupBox1.Controls.Add(Me.BsLabel5)
		Me.BsGroupBox1.Controls.Add(Me.BsLabel4)
		Me.BsGroupBox1.Controls.Add(Me.TxTo)
		Me.BsGroupBox1.Controls.Add(Me.CmDiagnos10)
		Me.BsGroupBox1.Controls.Add(Me.TxFrom)
		Me.BsGroupBox1.Controls.Add(Me.CmDiagnos9)
		Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
		Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
		Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
		Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
		Me.BsGroupBox1.Name = "BsGroupBox1"
		Me.BsGroupBox1.Size = New System.Drawing.Size(314, 153)
		Me.BsGroupBox1.TabIndex = 2
		Me.BsGroupBox1.TabStop = False
		Me.BsGroupBox1.Text = "Select Report Parameters"
		'
		'RbICD10
		'
		Me.RbICD10.AutoSize = True
		Me.RbICD10.Location = New System.Drawing.Point(9, 52)
		Me.RbICD10.Name = "RbICD10"
		Me.RbICD10.Size = New System.Drawing.Size(14, 13)
		Me.RbICD10.TabIndex = 9
		Me.RbICD10.TabStop = True
		Me.RbICD10.UseVisualStyleBackColor = True
		'
		'RbICD9
		'
		Me.RbICD9.AutoSize = True
		Me.RbICD9.Checked = True
		Me.RbICD9.Location = New System.Drawing.Point(9, 25)
		Me.RbICD9.Name = "RbICD9"
		Me.RbICD9.Size = New System.Drawing.Size(14, 13)
		Me.RbICD9.TabIndex = 8
		Me.RbICD9.TabStop = True
		Me.RbICD9.UseVisualStyleBackColor = True
		'
		'BsLabel5
		'
		Me.BsLabel5.Location = New System.Drawing.Point(29, 47)
		Me.BsLabel5.Name = "BsLabel5"
		Me.BsLabel5.Size = New System.Drawing.Size(129, 23)
		Me.BsLabel5.TabIndex = 2
		Me.BsLabel5.Text = "ICD-10 Diagnosis Code :"
		Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'CmDiagnos10
		'
		Me.CmDiagnos10.Location = New System.Drawing.Point(173, 49)
		Me.CmDiagnos10.Name = "CmDiagnos10"
		Me.CmDiagnos10.Size = New System.Drawing.Size(120, 21)
		Me.CmDiagnos10.TabIndex = 1
		Me.CmDiagnos10.Value = 0
		'
		'CmDiagnos9
		'
		Me.CmDiagnos9.Location = New System.Drawing.Point(173, 20)
		Me.CmDiagnos9.Name = "CmDiagnos9"
		Me.CmDiagnos9.Size = New System.Drawing.Size(120, 21)
		Me.CmDiagnos9.TabIndex = 0
		Me.CmDiagnos9.Value = 0
		'
		'FrDiagnosReportSetup
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(339, 212)
		Me.Controls.Add(Me.BsGroupBox1)
		Me.Controls.Add(Me.BtPrint)
		Me.Controls.Add(Me.BTCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrDiagnosReportSetup"
		Me.Text = "Diagnosis Report Setup"
		Me.BsGroupBox1.ResumeLayout(False)
		Me.BsGroupBox1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
End Class
