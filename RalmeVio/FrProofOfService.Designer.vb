<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrProofOfService
    Inherits RalmeVio.bsFormRf

    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProofOfService))
        Me.BtGenerate = New bsBtOk()
        Me.BtCancel = New bsBtCancel()
        Me.BsGroupBox3 = New BsGroupBox()
        Me.BtBrowse = New BtZentevel()
        Me.TxDestinationPath = New bsTextbox()
        Me.BsLabel6 = New BsLabel()
        Me.BsGroupBox2 = New BsGroupBox()
        Me.GridPatients = New bsGrid()
        Me.BsGroupBox1 = New BsGroupBox()
        Me.TxPR2Date = New bsMask.bsDateTextBox()
        Me.BsLabel7 = New BsLabel()
        Me.TxRFADate = New bsMask.bsDateTextBox()
        Me.LbDOB = New BsLabel()
        Me.TxFAX = New bsTextbox()
        Me.TxTel = New bsTextbox()
        Me.TxMailingAddress = New bsTextbox()
        Me.TxResident = New bsTextbox()
        Me.TxDeclarant = New bsTextbox()
        Me.BsLabel5 = New BsLabel()
        Me.ChEmail2 = New BsCheckBox()
        Me.ChFacsimile2 = New BsCheckBox()
        Me.ChRecipientAgreed = New BsCheckBox()
        Me.ChEmail1 = New BsCheckBox()
        Me.ChFacsimile1 = New BsCheckBox()
        Me.ChElectronicTrasmission = New BsCheckBox()
        Me.ChPersonalService = New BsCheckBox()
        Me.ChMail = New BsCheckBox()
        Me.BsLabel4 = New BsLabel()
        Me.BsLabel3 = New BsLabel()
        Me.BsLabel2 = New BsLabel()
        Me.BsLabel1 = New BsLabel()
        Me.BsGroupBox3.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        CType(Me.GridPatients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtGenerate
        '
        Me.BtGenerate.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtGenerate.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtGenerate.Hint = ""
        Me.BtGenerate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGenerate.Location = New System.Drawing.Point(428, 604)
        Me.BtGenerate.Name = "BtGenerate"
        Me.BtGenerate.Size = New System.Drawing.Size(148, 25)
        Me.BtGenerate.TabIndex = 2
        Me.BtGenerate.Text = "Generate"
        Me.BtGenerate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(582, 605)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 3
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.BtBrowse)
        Me.BsGroupBox3.Controls.Add(Me.TxDestinationPath)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel6)
        Me.BsGroupBox3.Location = New System.Drawing.Point(12, 528)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(660, 71)
        Me.BsGroupBox3.TabIndex = 2
        Me.BsGroupBox3.TabStop = False
        Me.BsGroupBox3.Text = "Output Settings"
        '
        'BtBrowse
        '
        Me.BtBrowse.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBrowse.Hint = ""
        Me.BtBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBrowse.Location = New System.Drawing.Point(564, 32)
        Me.BtBrowse.Name = "BtBrowse"
        Me.BtBrowse.Size = New System.Drawing.Size(60, 20)
        Me.BtBrowse.TabIndex = 1
        Me.BtBrowse.Text = "Browse"
        Me.BtBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxDestinationPath
        '
        Me.TxDestinationPath.IsGreenEmptyAlways = False
        Me.TxDestinationPath.IsMandatory = False
        Me.TxDestinationPath.Location = New System.Drawing.Point(186, 32)
        Me.TxDestinationPath.Name = "TxDestinationPath"
        Me.TxDestinationPath.Size = New System.Drawing.Size(375, 20)
        Me.TxDestinationPath.TabIndex = 0
        '
        'BsLabel6
        '
        Me.BsLabel6.AutoSize = True
        Me.BsLabel6.Location = New System.Drawing.Point(78, 35)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(101, 13)
        Me.BsLabel6.TabIndex = 16
        Me.BsLabel6.Text = "Destination Folder : "
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.GridPatients)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 317)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(660, 205)
        Me.BsGroupBox2.TabIndex = 1
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "Patients"
        '
        'GridPatients
        '
        Me.GridPatients.AllowUserToAddRows = False
        Me.GridPatients.AllowUserToDeleteRows = False
        Me.GridPatients.AllowUserToOrderColumns = True
        Me.GridPatients.AllowUserToResizeRows = False
        Me.GridPatients.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridPatients.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridPatients.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridPatients.DefaultCellStyle = DataGridViewCellStyle1
        Me.GridPatients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPatients.IsReadOnly = False
        Me.GridPatients.Location = New System.Drawing.Point(3, 16)
        Me.GridPatients.MultiSelect = False
        Me.GridPatients.Name = "GridPatients"
        Me.GridPatients.RowHeadersVisible = False
        Me.GridPatients.RowTemplate.Height = 18
        Me.GridPatients.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPatients.ShowCellToolTips = False
        Me.GridPatients.Size = New System.Drawing.Size(654, 186)
        Me.GridPatients.TabIndex = 0
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxPR2Date)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel7)
        Me.BsGroupBox1.Controls.Add(Me.TxRFADate)
        Me.BsGroupBox1.Controls.Add(Me.LbDOB)
        Me.BsGroupBox1.Controls.Add(Me.TxFAX)
        Me.BsGroupBox1.Controls.Add(Me.TxTel)
        Me.BsGroupBox1.Controls.Add(Me.TxMailingAddress)
        Me.BsGroupBox1.Controls.Add(Me.TxResident)
        Me.BsGroupBox1.Controls.Add(Me.TxDeclarant)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox1.Controls.Add(Me.ChEmail2)
        Me.BsGroupBox1.Controls.Add(Me.ChFacsimile2)
        Me.BsGroupBox1.Controls.Add(Me.ChRecipientAgreed)
        Me.BsGroupBox1.Controls.Add(Me.ChEmail1)
        Me.BsGroupBox1.Controls.Add(Me.ChFacsimile1)
        Me.BsGroupBox1.Controls.Add(Me.ChElectronicTrasmission)
        Me.BsGroupBox1.Controls.Add(Me.ChPersonalService)
        Me.BsGroupBox1.Controls.Add(Me.ChMail)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(660, 299)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Provider Info"
        '
        'TxPR2Date
        '
        Me.TxPR2Date.ExcludeMaskFromValue = False
        Me.TxPR2Date.IsGreenEmptyAlways = False
        Me.TxPR2Date.IsMandatory = False
        Me.TxPR2Date.Location = New System.Drawing.Point(81, 211)
        Me.TxPR2Date.MaxLength = 30
        Me.TxPR2Date.Name = "TxPR2Date"
        Me.TxPR2Date.Size = New System.Drawing.Size(70, 20)
        Me.TxPR2Date.TabIndex = 5
        Me.TxPR2Date.Tag = "Patient Date of Birth"
        Me.TxPR2Date.Text = "01/28/2004"
        Me.TxPR2Date.Value = New Date(2004, 1, 28, 16, 43, 38, 703)
        '
        'BsLabel7
        '
        Me.BsLabel7.Location = New System.Drawing.Point(7, 211)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(68, 20)
        Me.BsLabel7.TabIndex = 35
        Me.BsLabel7.Text = "PR2 :"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxRFADate
        '
        Me.TxRFADate.ExcludeMaskFromValue = False
        Me.TxRFADate.IsGreenEmptyAlways = False
        Me.TxRFADate.IsMandatory = False
        Me.TxRFADate.Location = New System.Drawing.Point(80, 168)
        Me.TxRFADate.MaxLength = 30
        Me.TxRFADate.Name = "TxRFADate"
        Me.TxRFADate.Size = New System.Drawing.Size(70, 20)
        Me.TxRFADate.TabIndex = 4
        Me.TxRFADate.Tag = "Patient Date of Birth"
        Me.TxRFADate.Text = "01/28/2004"
        Me.TxRFADate.Value = New Date(2004, 1, 28, 16, 43, 38, 703)
        '
        'LbDOB
        '
        Me.LbDOB.Location = New System.Drawing.Point(6, 168)
        Me.LbDOB.Name = "LbDOB"
        Me.LbDOB.Size = New System.Drawing.Size(68, 20)
        Me.LbDOB.TabIndex = 33
        Me.LbDOB.Text = "RFA :"
        Me.LbDOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxFAX
        '
        Me.TxFAX.IsGreenEmptyAlways = False
        Me.TxFAX.IsMandatory = False
        Me.TxFAX.Location = New System.Drawing.Point(186, 110)
        Me.TxFAX.Name = "TxFAX"
        Me.TxFAX.Size = New System.Drawing.Size(134, 20)
        Me.TxFAX.TabIndex = 3
        '
        'TxTel
        '
        Me.TxTel.IsGreenEmptyAlways = False
        Me.TxTel.IsMandatory = False
        Me.TxTel.Location = New System.Drawing.Point(186, 84)
        Me.TxTel.Name = "TxTel"
        Me.TxTel.Size = New System.Drawing.Size(134, 20)
        Me.TxTel.TabIndex = 2
        '
        'TxMailingAddress
        '
        Me.TxMailingAddress.IsGreenEmptyAlways = False
        Me.TxMailingAddress.IsMandatory = False
        Me.TxMailingAddress.Location = New System.Drawing.Point(186, 59)
        Me.TxMailingAddress.Name = "TxMailingAddress"
        Me.TxMailingAddress.Size = New System.Drawing.Size(264, 20)
        Me.TxMailingAddress.TabIndex = 1
        '
        'TxResident
        '
        Me.TxResident.IsGreenEmptyAlways = False
        Me.TxResident.IsMandatory = False
        Me.TxResident.Location = New System.Drawing.Point(186, 32)
        Me.TxResident.Name = "TxResident"
        Me.TxResident.Size = New System.Drawing.Size(299, 20)
        Me.TxResident.TabIndex = 0
        '
        'TxDeclarant
        '
        Me.TxDeclarant.IsGreenEmptyAlways = False
        Me.TxDeclarant.IsMandatory = False
        Me.TxDeclarant.Location = New System.Drawing.Point(520, 264)
        Me.TxDeclarant.Name = "TxDeclarant"
        Me.TxDeclarant.Size = New System.Drawing.Size(134, 20)
        Me.TxDeclarant.TabIndex = 15
        '
        'BsLabel5
        '
        Me.BsLabel5.AutoSize = True
        Me.BsLabel5.Location = New System.Drawing.Point(393, 267)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(121, 13)
        Me.BsLabel5.TabIndex = 14
        Me.BsLabel5.Text = "Full Name of Declarant :"
        '
        'ChEmail2
        '
        Me.ChEmail2.AutoSize = True
        Me.ChEmail2.Location = New System.Drawing.Point(416, 214)
        Me.ChEmail2.Name = "ChEmail2"
        Me.ChEmail2.Size = New System.Drawing.Size(55, 17)
        Me.ChEmail2.TabIndex = 13
        Me.ChEmail2.Text = "E-Mail"
        Me.ChEmail2.UseVisualStyleBackColor = True
        '
        'ChFacsimile2
        '
        Me.ChFacsimile2.AutoSize = True
        Me.ChFacsimile2.Location = New System.Drawing.Point(416, 191)
        Me.ChFacsimile2.Name = "ChFacsimile2"
        Me.ChFacsimile2.Size = New System.Drawing.Size(69, 17)
        Me.ChFacsimile2.TabIndex = 12
        Me.ChFacsimile2.Text = "Facsimile"
        Me.ChFacsimile2.UseVisualStyleBackColor = True
        '
        'ChRecipientAgreed
        '
        Me.ChRecipientAgreed.AutoSize = True
        Me.ChRecipientAgreed.Location = New System.Drawing.Point(396, 168)
        Me.ChRecipientAgreed.Name = "ChRecipientAgreed"
        Me.ChRecipientAgreed.Size = New System.Drawing.Size(215, 17)
        Me.ChRecipientAgreed.TabIndex = 11
        Me.ChRecipientAgreed.Text = "Recipient agreed to accept service via :"
        Me.ChRecipientAgreed.UseVisualStyleBackColor = True
        '
        'ChEmail1
        '
        Me.ChEmail1.AutoSize = True
        Me.ChEmail1.Location = New System.Drawing.Point(215, 263)
        Me.ChEmail1.Name = "ChEmail1"
        Me.ChEmail1.Size = New System.Drawing.Size(55, 17)
        Me.ChEmail1.TabIndex = 10
        Me.ChEmail1.Text = "E-Mail"
        Me.ChEmail1.UseVisualStyleBackColor = True
        '
        'ChFacsimile1
        '
        Me.ChFacsimile1.AutoSize = True
        Me.ChFacsimile1.Location = New System.Drawing.Point(215, 240)
        Me.ChFacsimile1.Name = "ChFacsimile1"
        Me.ChFacsimile1.Size = New System.Drawing.Size(69, 17)
        Me.ChFacsimile1.TabIndex = 9
        Me.ChFacsimile1.Text = "Facsimile"
        Me.ChFacsimile1.UseVisualStyleBackColor = True
        '
        'ChElectronicTrasmission
        '
        Me.ChElectronicTrasmission.AutoSize = True
        Me.ChElectronicTrasmission.Location = New System.Drawing.Point(195, 217)
        Me.ChElectronicTrasmission.Name = "ChElectronicTrasmission"
        Me.ChElectronicTrasmission.Size = New System.Drawing.Size(146, 17)
        Me.ChElectronicTrasmission.TabIndex = 8
        Me.ChElectronicTrasmission.Text = "By Electronic Trasmission"
        Me.ChElectronicTrasmission.UseVisualStyleBackColor = True
        '
        'ChPersonalService
        '
        Me.ChPersonalService.AutoSize = True
        Me.ChPersonalService.Location = New System.Drawing.Point(195, 191)
        Me.ChPersonalService.Name = "ChPersonalService"
        Me.ChPersonalService.Size = New System.Drawing.Size(121, 17)
        Me.ChPersonalService.TabIndex = 7
        Me.ChPersonalService.Text = "By Personal Service"
        Me.ChPersonalService.UseVisualStyleBackColor = True
        '
        'ChMail
        '
        Me.ChMail.AutoSize = True
        Me.ChMail.Location = New System.Drawing.Point(195, 168)
        Me.ChMail.Name = "ChMail"
        Me.ChMail.Size = New System.Drawing.Size(133, 17)
        Me.ChMail.TabIndex = 6
        Me.ChMail.Text = "By Placing in the MAIL"
        Me.ChMail.UseVisualStyleBackColor = True
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(150, 114)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(30, 13)
        Me.BsLabel4.TabIndex = 3
        Me.BsLabel4.Text = "Fax :"
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(155, 87)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(25, 13)
        Me.BsLabel3.TabIndex = 2
        Me.BsLabel3.Text = "Tel:"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(78, 62)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(102, 13)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "My mailing address :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(48, 35)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(132, 13)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Resident of/ Employed in :"
        '
        'FrProofOfService
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 641)
        Me.Controls.Add(Me.BtGenerate)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrProofOfService"
        Me.Text = "Proof of Service"
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        CType(Me.GridPatients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents ChMail As BsCheckBox
    Friend WithEvents ChPersonalService As BsCheckBox
    Friend WithEvents ChElectronicTrasmission As BsCheckBox
    Friend WithEvents ChFacsimile1 As BsCheckBox
    Friend WithEvents ChEmail1 As BsCheckBox
    Friend WithEvents ChRecipientAgreed As BsCheckBox
    Friend WithEvents ChFacsimile2 As BsCheckBox
    Friend WithEvents ChEmail2 As BsCheckBox
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents TxDeclarant As bsTextbox
    Friend WithEvents TxResident As bsTextbox
    Friend WithEvents TxTel As bsTextbox
    Friend WithEvents TxFAX As bsTextbox
    Friend WithEvents TxMailingAddress As bsTextbox
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents BtBrowse As BtZentevel
    Friend WithEvents TxDestinationPath As bsTextbox
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtGenerate As bsBtOk
    Friend WithEvents GridPatients As bsGrid
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxPR2Date As bsMask.bsDateTextBox
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents TxRFADate As bsMask.bsDateTextBox
    Friend WithEvents LbDOB As BsLabel
End Class
