Partial Class FrRFA
    Inherits bsFormCloseOnly

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRFA))
        Me.BsGroupBox1 = New BsGroupBox()
        Me.Ch4 = New BsCheckBox()
        Me.Ch3 = New BsCheckBox()
        Me.Ch2 = New BsCheckBox()
        Me.Ch1 = New BsCheckBox()
        Me.BsGroupBox3 = New BsGroupBox()
        Me.BtPatients = New bsBtFind()
        Me.TxDoB = New bsMask.bsDateTextBox()
        Me.TxEmployer = New bsTextbox()
        Me.TxMI = New bsTextbox()
        Me.TxFirstName = New bsTextbox()
        Me.TxLastName = New bsTextbox()
        Me.BsLabel6 = New BsLabel()
        Me.BsLabel5 = New BsLabel()
        Me.BsLabel4 = New BsLabel()
        Me.BsLabel3 = New BsLabel()
        Me.BsLabel2 = New BsLabel()
        Me.BsLabel1 = New BsLabel()
        Me.CmProvider = New spCmbProvider()
        Me.BsGroupBox4 = New BsGroupBox()
        Me.CmDiagnos5 = New vsCmDiagnosV10()
        Me.CmDiagnos4 = New vsCmDiagnosV10()
        Me.CmDiagnos3 = New vsCmDiagnosV10()
        Me.CmDiagnos2 = New vsCmDiagnosV10()
        Me.CmDiagnos1 = New vsCmDiagnosV10()
        Me.TxService5 = New bsTextbox()
        Me.TxService4 = New bsTextbox()
        Me.TxService3 = New bsTextbox()
        Me.TxService2 = New bsTextbox()
        Me.TxService1 = New bsTextbox()
        Me.CmCPT5 = New vsCmProcCode()
        Me.CmCPT4 = New vsCmProcCode()
        Me.CmCPT3 = New vsCmProcCode()
        Me.CmCPT2 = New vsCmProcCode()
        Me.CmCPT1 = New vsCmProcCode()
        Me.BsLabel9 = New BsLabel()
        Me.BsLabel7 = New BsLabel()
        Me.BsLabel8 = New BsLabel()
        Me.BtOK = New bsBtOk()
        Me.BtClear = New bsBtCopy()
        Me.BtListFields = New bsBtCopy()
        Me.CbFields = New System.Windows.Forms.ComboBox()
        Me.TxOther1 = New bsTextbox()
        Me.TxOther2 = New bsTextbox()
        Me.TxOther3 = New bsTextbox()
        Me.TxOther4 = New bsTextbox()
        Me.TxOther5 = New bsTextbox()
        Me.BsLabel10 = New BsLabel()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.BsGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Location = New System.Drawing.Point(545, 482)
        Me.BtClose.TabIndex = 4
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Ch4)
        Me.BsGroupBox1.Controls.Add(Me.Ch3)
        Me.BsGroupBox1.Controls.Add(Me.Ch2)
        Me.BsGroupBox1.Controls.Add(Me.Ch1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(616, 72)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Type of Request"
        '
        'Ch4
        '
        Me.Ch4.AutoSize = True
        Me.Ch4.Location = New System.Drawing.Point(322, 32)
        Me.Ch4.Name = "Ch4"
        Me.Ch4.Size = New System.Drawing.Size(272, 17)
        Me.Ch4.TabIndex = 3
        Me.Ch4.Text = "Request is a written confirmation or prior oral request"
        Me.Ch4.UseVisualStyleBackColor = True
        '
        'Ch3
        '
        Me.Ch3.AutoSize = True
        Me.Ch3.Location = New System.Drawing.Point(225, 32)
        Me.Ch3.Name = "Ch3"
        Me.Ch3.Size = New System.Drawing.Size(91, 17)
        Me.Ch3.TabIndex = 2
        Me.Ch3.Text = "Resubmission"
        Me.Ch3.UseVisualStyleBackColor = True
        '
        'Ch2
        '
        Me.Ch2.AutoSize = True
        Me.Ch2.Location = New System.Drawing.Point(107, 32)
        Me.Ch2.Name = "Ch2"
        Me.Ch2.Size = New System.Drawing.Size(112, 17)
        Me.Ch2.TabIndex = 1
        Me.Ch2.Text = "Expedited Review"
        Me.Ch2.UseVisualStyleBackColor = True
        '
        'Ch1
        '
        Me.Ch1.AutoSize = True
        Me.Ch1.Location = New System.Drawing.Point(10, 32)
        Me.Ch1.Name = "Ch1"
        Me.Ch1.Size = New System.Drawing.Size(91, 17)
        Me.Ch1.TabIndex = 0
        Me.Ch1.Text = "New Request"
        Me.Ch1.UseVisualStyleBackColor = True
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.BtPatients)
        Me.BsGroupBox3.Controls.Add(Me.TxDoB)
        Me.BsGroupBox3.Controls.Add(Me.TxEmployer)
        Me.BsGroupBox3.Controls.Add(Me.TxMI)
        Me.BsGroupBox3.Controls.Add(Me.TxFirstName)
        Me.BsGroupBox3.Controls.Add(Me.TxLastName)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel6)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox3.Controls.Add(Me.CmProvider)
        Me.BsGroupBox3.Location = New System.Drawing.Point(12, 90)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(616, 165)
        Me.BsGroupBox3.TabIndex = 1
        Me.BsGroupBox3.TabStop = False
        Me.BsGroupBox3.Text = "Employee Information"
        '
        'BtPatients
        '
        Me.BtPatients.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtPatients.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPatients.Hint = ""
        Me.BtPatients.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPatients.Location = New System.Drawing.Point(86, 22)
        Me.BtPatients.Name = "BtPatients"
        Me.BtPatients.Size = New System.Drawing.Size(158, 25)
        Me.BtPatients.TabIndex = 0
        Me.BtPatients.Text = "Patients"
        Me.BtPatients.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxDoB
        '
        Me.TxDoB.ExcludeMaskFromValue = False
        Me.TxDoB.IsGreenEmptyAlways = False
        Me.TxDoB.IsMandatory = False
        Me.TxDoB.Location = New System.Drawing.Point(353, 57)
        Me.TxDoB.Name = "TxDoB"
        Me.TxDoB.Size = New System.Drawing.Size(86, 20)
        Me.TxDoB.TabIndex = 5
        Me.TxDoB.Text = "  /  /    "
        Me.TxDoB.Value = #12/30/1899#
        '
        'TxEmployer
        '
        Me.TxEmployer.IsGreenEmptyAlways = False
        Me.TxEmployer.IsMandatory = False
        Me.TxEmployer.Location = New System.Drawing.Point(353, 89)
        Me.TxEmployer.Name = "TxEmployer"
        Me.TxEmployer.Size = New System.Drawing.Size(212, 20)
        Me.TxEmployer.TabIndex = 6
        '
        'TxMI
        '
        Me.TxMI.IsGreenEmptyAlways = False
        Me.TxMI.IsMandatory = False
        Me.TxMI.Location = New System.Drawing.Point(86, 124)
        Me.TxMI.Name = "TxMI"
        Me.TxMI.Size = New System.Drawing.Size(35, 20)
        Me.TxMI.TabIndex = 4
        '
        'TxFirstName
        '
        Me.TxFirstName.IsGreenEmptyAlways = False
        Me.TxFirstName.IsMandatory = False
        Me.TxFirstName.Location = New System.Drawing.Point(86, 89)
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(158, 20)
        Me.TxFirstName.TabIndex = 3
        '
        'TxLastName
        '
        Me.TxLastName.IsGreenEmptyAlways = False
        Me.TxLastName.IsMandatory = False
        Me.TxLastName.Location = New System.Drawing.Point(86, 57)
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(158, 20)
        Me.TxLastName.TabIndex = 2
        '
        'BsLabel6
        '
        Me.BsLabel6.AutoSize = True
        Me.BsLabel6.Location = New System.Drawing.Point(291, 92)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(56, 13)
        Me.BsLabel6.TabIndex = 6
        Me.BsLabel6.Text = "Employer :"
        '
        'BsLabel5
        '
        Me.BsLabel5.AutoSize = True
        Me.BsLabel5.Location = New System.Drawing.Point(296, 60)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(51, 13)
        Me.BsLabel5.TabIndex = 5
        Me.BsLabel5.Text = "Birthday :"
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(55, 127)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(25, 13)
        Me.BsLabel4.TabIndex = 4
        Me.BsLabel4.Text = "MI :"
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(15, 92)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(66, 13)
        Me.BsLabel3.TabIndex = 3
        Me.BsLabel3.Text = "First Name : "
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(17, 60)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(64, 13)
        Me.BsLabel2.TabIndex = 2
        Me.BsLabel2.Text = "Last Name :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(295, 25)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(52, 13)
        Me.BsLabel1.TabIndex = 1
        Me.BsLabel1.Text = "Provider :"
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(353, 22)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(141, 21)
        Me.CmProvider.TabIndex = 1
        '
        'BsGroupBox4
        '
        Me.BsGroupBox4.Controls.Add(Me.BsLabel10)
        Me.BsGroupBox4.Controls.Add(Me.TxOther5)
        Me.BsGroupBox4.Controls.Add(Me.TxOther4)
        Me.BsGroupBox4.Controls.Add(Me.TxOther3)
        Me.BsGroupBox4.Controls.Add(Me.TxOther2)
        Me.BsGroupBox4.Controls.Add(Me.TxOther1)
        Me.BsGroupBox4.Controls.Add(Me.CmDiagnos5)
        Me.BsGroupBox4.Controls.Add(Me.CmDiagnos4)
        Me.BsGroupBox4.Controls.Add(Me.CmDiagnos3)
        Me.BsGroupBox4.Controls.Add(Me.CmDiagnos2)
        Me.BsGroupBox4.Controls.Add(Me.CmDiagnos1)
        Me.BsGroupBox4.Controls.Add(Me.TxService5)
        Me.BsGroupBox4.Controls.Add(Me.TxService4)
        Me.BsGroupBox4.Controls.Add(Me.TxService3)
        Me.BsGroupBox4.Controls.Add(Me.TxService2)
        Me.BsGroupBox4.Controls.Add(Me.TxService1)
        Me.BsGroupBox4.Controls.Add(Me.CmCPT5)
        Me.BsGroupBox4.Controls.Add(Me.CmCPT4)
        Me.BsGroupBox4.Controls.Add(Me.CmCPT3)
        Me.BsGroupBox4.Controls.Add(Me.CmCPT2)
        Me.BsGroupBox4.Controls.Add(Me.CmCPT1)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel9)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel7)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel8)
        Me.BsGroupBox4.Location = New System.Drawing.Point(12, 261)
        Me.BsGroupBox4.Name = "BsGroupBox4"
        Me.BsGroupBox4.Size = New System.Drawing.Size(616, 212)
        Me.BsGroupBox4.TabIndex = 2
        Me.BsGroupBox4.TabStop = False
        Me.BsGroupBox4.Text = "Request"
        '
        'CmDiagnos5
        '
        Me.CmDiagnos5.Location = New System.Drawing.Point(10, 169)
        Me.CmDiagnos5.Name = "CmDiagnos5"
        Me.CmDiagnos5.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnos5.TabIndex = 18
        Me.CmDiagnos5.Value = 0
        '
        'CmDiagnos4
        '
        Me.CmDiagnos4.Location = New System.Drawing.Point(10, 141)
        Me.CmDiagnos4.Name = "CmDiagnos4"
        Me.CmDiagnos4.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnos4.TabIndex = 17
        Me.CmDiagnos4.Value = 0
        '
        'CmDiagnos3
        '
        Me.CmDiagnos3.Location = New System.Drawing.Point(10, 113)
        Me.CmDiagnos3.Name = "CmDiagnos3"
        Me.CmDiagnos3.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnos3.TabIndex = 16
        Me.CmDiagnos3.Value = 0
        '
        'CmDiagnos2
        '
        Me.CmDiagnos2.Location = New System.Drawing.Point(10, 85)
        Me.CmDiagnos2.Name = "CmDiagnos2"
        Me.CmDiagnos2.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnos2.TabIndex = 15
        Me.CmDiagnos2.Value = 0
        '
        'CmDiagnos1
        '
        Me.CmDiagnos1.Location = New System.Drawing.Point(10, 58)
        Me.CmDiagnos1.Name = "CmDiagnos1"
        Me.CmDiagnos1.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnos1.TabIndex = 7
        Me.CmDiagnos1.Value = 0
        '
        'TxService5
        '
        Me.TxService5.IsGreenEmptyAlways = False
        Me.TxService5.IsMandatory = False
        Me.TxService5.Location = New System.Drawing.Point(125, 169)
        Me.TxService5.Name = "TxService5"
        Me.TxService5.Size = New System.Drawing.Size(237, 20)
        Me.TxService5.TabIndex = 9
        '
        'TxService4
        '
        Me.TxService4.IsGreenEmptyAlways = False
        Me.TxService4.IsMandatory = False
        Me.TxService4.Location = New System.Drawing.Point(125, 141)
        Me.TxService4.Name = "TxService4"
        Me.TxService4.Size = New System.Drawing.Size(237, 20)
        Me.TxService4.TabIndex = 8
        '
        'TxService3
        '
        Me.TxService3.IsGreenEmptyAlways = False
        Me.TxService3.IsMandatory = False
        Me.TxService3.Location = New System.Drawing.Point(125, 113)
        Me.TxService3.Name = "TxService3"
        Me.TxService3.Size = New System.Drawing.Size(237, 20)
        Me.TxService3.TabIndex = 7
        '
        'TxService2
        '
        Me.TxService2.IsGreenEmptyAlways = False
        Me.TxService2.IsMandatory = False
        Me.TxService2.Location = New System.Drawing.Point(125, 85)
        Me.TxService2.Name = "TxService2"
        Me.TxService2.Size = New System.Drawing.Size(237, 20)
        Me.TxService2.TabIndex = 6
        '
        'TxService1
        '
        Me.TxService1.IsGreenEmptyAlways = False
        Me.TxService1.IsMandatory = False
        Me.TxService1.Location = New System.Drawing.Point(125, 58)
        Me.TxService1.Name = "TxService1"
        Me.TxService1.Size = New System.Drawing.Size(237, 20)
        Me.TxService1.TabIndex = 5
        '
        'CmCPT5
        '
        Me.CmCPT5.Location = New System.Drawing.Point(367, 169)
        Me.CmCPT5.Name = "CmCPT5"
        Me.CmCPT5.Size = New System.Drawing.Size(112, 21)
        Me.CmCPT5.TabIndex = 14
        Me.CmCPT5.Value = 0
        '
        'CmCPT4
        '
        Me.CmCPT4.Location = New System.Drawing.Point(368, 141)
        Me.CmCPT4.Name = "CmCPT4"
        Me.CmCPT4.Size = New System.Drawing.Size(112, 21)
        Me.CmCPT4.TabIndex = 13
        Me.CmCPT4.Value = 0
        '
        'CmCPT3
        '
        Me.CmCPT3.Location = New System.Drawing.Point(368, 113)
        Me.CmCPT3.Name = "CmCPT3"
        Me.CmCPT3.Size = New System.Drawing.Size(112, 21)
        Me.CmCPT3.TabIndex = 12
        Me.CmCPT3.Value = 0
        '
        'CmCPT2
        '
        Me.CmCPT2.Location = New System.Drawing.Point(368, 85)
        Me.CmCPT2.Name = "CmCPT2"
        Me.CmCPT2.Size = New System.Drawing.Size(112, 21)
        Me.CmCPT2.TabIndex = 11
        Me.CmCPT2.Value = 0
        '
        'CmCPT1
        '
        Me.CmCPT1.Location = New System.Drawing.Point(368, 57)
        Me.CmCPT1.Name = "CmCPT1"
        Me.CmCPT1.Size = New System.Drawing.Size(112, 21)
        Me.CmCPT1.TabIndex = 10
        Me.CmCPT1.Value = 0
        '
        'BsLabel9
        '
        Me.BsLabel9.Location = New System.Drawing.Point(368, 36)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(112, 13)
        Me.BsLabel9.TabIndex = 8
        Me.BsLabel9.Text = "CPT / HCPCS"
        Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel7
        '
        Me.BsLabel7.Location = New System.Drawing.Point(125, 37)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(237, 13)
        Me.BsLabel7.TabIndex = 7
        Me.BsLabel7.Text = "Service / Good Requested"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel8
        '
        Me.BsLabel8.Location = New System.Drawing.Point(7, 36)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(112, 13)
        Me.BsLabel8.TabIndex = 6
        Me.BsLabel8.Text = "ICD-CODE"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(449, 482)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 3
        Me.BtOK.Text = "Generate"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClear
        '
        Me.BtClear.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtClear.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClear.Hint = ""
        Me.BtClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClear.Location = New System.Drawing.Point(12, 482)
        Me.BtClear.Name = "BtClear"
        Me.BtClear.Size = New System.Drawing.Size(90, 25)
        Me.BtClear.TabIndex = 5
        Me.BtClear.Text = "New RFA"
        Me.BtClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtListFields
        '
        Me.BtListFields.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtListFields.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtListFields.Hint = ""
        Me.BtListFields.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtListFields.Location = New System.Drawing.Point(131, 482)
        Me.BtListFields.Name = "BtListFields"
        Me.BtListFields.Size = New System.Drawing.Size(90, 25)
        Me.BtListFields.TabIndex = 6
        Me.BtListFields.Text = "ListFields"
        Me.BtListFields.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtListFields.Visible = False
        '
        'CbFields
        '
        Me.CbFields.FormattingEnabled = True
        Me.CbFields.Location = New System.Drawing.Point(227, 482)
        Me.CbFields.Name = "CbFields"
        Me.CbFields.Size = New System.Drawing.Size(216, 21)
        Me.CbFields.TabIndex = 7
        Me.CbFields.Visible = False
        '
        'TxOther1
        '
        Me.TxOther1.IsGreenEmptyAlways = False
        Me.TxOther1.IsMandatory = False
        Me.TxOther1.Location = New System.Drawing.Point(486, 57)
        Me.TxOther1.Name = "TxOther1"
        Me.TxOther1.Size = New System.Drawing.Size(124, 20)
        Me.TxOther1.TabIndex = 19
        '
        'TxOther2
        '
        Me.TxOther2.IsGreenEmptyAlways = False
        Me.TxOther2.IsMandatory = False
        Me.TxOther2.Location = New System.Drawing.Point(486, 86)
        Me.TxOther2.Name = "TxOther2"
        Me.TxOther2.Size = New System.Drawing.Size(124, 20)
        Me.TxOther2.TabIndex = 20
        '
        'TxOther3
        '
        Me.TxOther3.IsGreenEmptyAlways = False
        Me.TxOther3.IsMandatory = False
        Me.TxOther3.Location = New System.Drawing.Point(486, 114)
        Me.TxOther3.Name = "TxOther3"
        Me.TxOther3.Size = New System.Drawing.Size(124, 20)
        Me.TxOther3.TabIndex = 21
        '
        'TxOther4
        '
        Me.TxOther4.IsGreenEmptyAlways = False
        Me.TxOther4.IsMandatory = False
        Me.TxOther4.Location = New System.Drawing.Point(486, 142)
        Me.TxOther4.Name = "TxOther4"
        Me.TxOther4.Size = New System.Drawing.Size(124, 20)
        Me.TxOther4.TabIndex = 22
        '
        'TxOther5
        '
        Me.TxOther5.IsGreenEmptyAlways = False
        Me.TxOther5.IsMandatory = False
        Me.TxOther5.Location = New System.Drawing.Point(486, 170)
        Me.TxOther5.Name = "TxOther5"
        Me.TxOther5.Size = New System.Drawing.Size(124, 20)
        Me.TxOther5.TabIndex = 23
        '
        'BsLabel10
        '
        Me.BsLabel10.Location = New System.Drawing.Point(492, 36)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(112, 13)
        Me.BsLabel10.TabIndex = 24
        Me.BsLabel10.Text = "Other Info"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrRFA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(640, 510)
        Me.Controls.Add(Me.CbFields)
        Me.Controls.Add(Me.BtListFields)
        Me.Controls.Add(Me.BtClear)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BsGroupBox4)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRFA"
        Me.Text = "REQUEST FOR AUTHORIZATION Form"
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox3, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox4, 0)
        Me.Controls.SetChildIndex(Me.BtClose, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BtClear, 0)
        Me.Controls.SetChildIndex(Me.BtListFields, 0)
        Me.Controls.SetChildIndex(Me.CbFields, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.BsGroupBox4.ResumeLayout(False)
        Me.BsGroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsGroupBox4 As BsGroupBox
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents Ch4 As BsCheckBox
    Friend WithEvents Ch3 As BsCheckBox
    Friend WithEvents Ch2 As BsCheckBox
    Friend WithEvents Ch1 As BsCheckBox
    Friend WithEvents TxDoB As bsMask.bsDateTextBox
    Friend WithEvents TxEmployer As bsTextbox
    Friend WithEvents TxMI As bsTextbox
    Friend WithEvents TxFirstName As bsTextbox
    Friend WithEvents TxLastName As bsTextbox
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents BsLabel9 As BsLabel
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents BsLabel8 As BsLabel
    Friend WithEvents CmCPT5 As vsCmProcCode
    Friend WithEvents CmCPT4 As vsCmProcCode
    Friend WithEvents CmCPT3 As vsCmProcCode
    Friend WithEvents CmCPT2 As vsCmProcCode
    Friend WithEvents CmCPT1 As vsCmProcCode
    Friend WithEvents BtPatients As bsBtFind
    Friend WithEvents BtOK As bsBtOk
    Friend WithEvents BtClear As bsBtCopy
    Friend WithEvents BtListFields As bsBtCopy
    Friend WithEvents CbFields As System.Windows.Forms.ComboBox
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxService5 As bsTextbox
    Friend WithEvents TxService4 As bsTextbox
    Friend WithEvents TxService3 As bsTextbox
    Friend WithEvents TxService2 As bsTextbox
    Friend WithEvents TxService1 As bsTextbox
    Friend WithEvents CmDiagnos5 As vsCmDiagnosV10
    Friend WithEvents CmDiagnos4 As vsCmDiagnosV10
    Friend WithEvents CmDiagnos3 As vsCmDiagnosV10
    Friend WithEvents CmDiagnos2 As vsCmDiagnosV10
    Friend WithEvents CmDiagnos1 As vsCmDiagnosV10
    Friend WithEvents BsLabel10 As BsLabel
    Friend WithEvents TxOther5 As bsTextbox
    Friend WithEvents TxOther4 As bsTextbox
    Friend WithEvents TxOther3 As bsTextbox
    Friend WithEvents TxOther2 As bsTextbox
    Friend WithEvents TxOther1 As bsTextbox
End Class
