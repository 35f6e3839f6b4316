Partial Class FrElectronicRemittance
    Inherits bsFormRf

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrElectronicRemittance))
        Me.BtCancel = New BtZentevel()
        Me.BtNext = New BtZentevel()
        Me.BtBack = New BtZentevel()
        Me.tabStripERA = New spWizardPages()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmType = New spCmbPayNBillType3()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RbImportOnly = New System.Windows.Forms.RadioButton()
        Me.RbCopay = New System.Windows.Forms.RadioButton()
        Me.rbWriteOff = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxFileName = New System.Windows.Forms.TextBox()
        Me.BtSelectFolder = New BtZentevel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmProvider = New spCmbProvider()
        Me.CmInsurance = New spCmbInsurance()
        Me.LbDate = New BsLabel()
        Me.TxDate = New bsMask.bsDateTextBox()
        Me.TxCheck = New bsTextbox()
        Me.TxTotalPayment = New bsTextbox()
        Me.BsLabel4 = New BsLabel()
        Me.BsLabel3 = New BsLabel()
        Me.BsLabel2 = New BsLabel()
        Me.BsLabel1 = New BsLabel()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LbNoErrors = New BsLabel()
        Me.btErrorReport = New BtZentevel()
        Me.LboxErrors = New System.Windows.Forms.ListBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChIsViewClaims = New BsCheckBox()
        Me.lbPaymentsFailed = New BsLabel()
        Me.lbPaymentsPassed = New BsLabel()
        Me.lbClaimsCount = New BsLabel()
        Me.BsLabel7 = New BsLabel()
        Me.BsLabel6 = New BsLabel()
        Me.BsLabel5 = New BsLabel()
        Me.BtGenerateReport = New BtZentevel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BtDebug = New BtZentevel()
        Me.tabStripERA.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(334, 329)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 3
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtNext
        '
        Me.BtNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtNext.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtNext.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNext.Hint = ""
        Me.BtNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNext.Location = New System.Drawing.Point(215, 329)
        Me.BtNext.Name = "BtNext"
        Me.BtNext.Size = New System.Drawing.Size(90, 25)
        Me.BtNext.TabIndex = 1
        Me.BtNext.Text = "Next >"
        Me.BtNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtBack
        '
        Me.BtBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtBack.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtBack.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBack.Enabled = False
        Me.BtBack.Hint = ""
        Me.BtBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBack.Location = New System.Drawing.Point(119, 329)
        Me.BtBack.Name = "BtBack"
        Me.BtBack.Size = New System.Drawing.Size(90, 25)
        Me.BtBack.TabIndex = 2
        Me.BtBack.Text = "< Back"
        Me.BtBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabStripERA
        '
        Me.tabStripERA.Controls.Add(Me.TabPage1)
        Me.tabStripERA.Controls.Add(Me.TabPage2)
        Me.tabStripERA.Controls.Add(Me.TabPage3)
        Me.tabStripERA.Controls.Add(Me.TabPage4)
        Me.tabStripERA.Location = New System.Drawing.Point(0, 0)
        Me.tabStripERA.Name = "tabStripERA"
        Me.tabStripERA.SelectedIndex = 0
        Me.tabStripERA.Size = New System.Drawing.Size(429, 315)
        Me.tabStripERA.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(421, 289)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.CmType)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.RbImportOnly)
        Me.GroupBox4.Controls.Add(Me.RbCopay)
        Me.GroupBox4.Controls.Add(Me.rbWriteOff)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 107)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(415, 179)
        Me.GroupBox4.TabIndex = 102
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Options"
        '
        'CmType
        '
        Me.CmType.AllowAddItem = False
        Me.CmType.AllowAllProviders = False
        Me.CmType.AllowDrop = True
        Me.CmType.AllowEditItem = False
        Me.CmType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmType.IntegralHeight = False
        Me.CmType.IsGreenEmptyAlways = False
        Me.CmType.IsMandatory = False
        Me.CmType.Location = New System.Drawing.Point(244, 25)
        Me.CmType.Name = "CmType"
        Me.CmType.Size = New System.Drawing.Size(112, 21)
        Me.CmType.TabIndex = 103
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(196, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 20)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "Type"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RbImportOnly
        '
        Me.RbImportOnly.Checked = True
        Me.RbImportOnly.Location = New System.Drawing.Point(9, 93)
        Me.RbImportOnly.Name = "RbImportOnly"
        Me.RbImportOnly.Size = New System.Drawing.Size(398, 31)
        Me.RbImportOnly.TabIndex = 3
        Me.RbImportOnly.TabStop = True
        Me.RbImportOnly.Text = "Just import my file ( no other changes will be made)."
        Me.RbImportOnly.UseVisualStyleBackColor = True
        '
        'RbCopay
        '
        Me.RbCopay.Enabled = False
        Me.RbCopay.Location = New System.Drawing.Point(9, 56)
        Me.RbCopay.Name = "RbCopay"
        Me.RbCopay.Size = New System.Drawing.Size(398, 31)
        Me.RbCopay.TabIndex = 1
        Me.RbCopay.Text = "Co-Pay overrides recommended patient balance if Co-Pay is greater."
        Me.RbCopay.UseVisualStyleBackColor = True
        '
        'rbWriteOff
        '
        Me.rbWriteOff.Location = New System.Drawing.Point(9, 19)
        Me.rbWriteOff.Name = "rbWriteOff"
        Me.rbWriteOff.Size = New System.Drawing.Size(181, 31)
        Me.rbWriteOff.TabIndex = 0
        Me.rbWriteOff.Text = "Write off remaining balances"
        Me.rbWriteOff.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxFileName)
        Me.GroupBox1.Controls.Add(Me.BtSelectFolder)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(415, 98)
        Me.GroupBox1.TabIndex = 102
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select ERA File"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(6, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(401, 35)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Note : The import process is irreversal, it is highly recommended that you backup your database before importing your file."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 20)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Please select your Electronic Remittance File"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxFileName
        '
        Me.TxFileName.Location = New System.Drawing.Point(6, 37)
        Me.TxFileName.MaxLength = 200
        Me.TxFileName.Name = "TxFileName"
        Me.TxFileName.Size = New System.Drawing.Size(302, 20)
        Me.TxFileName.TabIndex = 101
        '
        'BtSelectFolder
        '
        Me.BtSelectFolder.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtSelectFolder.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSelectFolder.Hint = ""
        Me.BtSelectFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSelectFolder.Location = New System.Drawing.Point(317, 35)
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.BtSelectFolder.Size = New System.Drawing.Size(90, 25)
        Me.BtSelectFolder.TabIndex = 100
        Me.BtSelectFolder.Text = "Browse"
        Me.BtSelectFolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(421, 289)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmProvider)
        Me.GroupBox2.Controls.Add(Me.CmInsurance)
        Me.GroupBox2.Controls.Add(Me.LbDate)
        Me.GroupBox2.Controls.Add(Me.TxDate)
        Me.GroupBox2.Controls.Add(Me.TxCheck)
        Me.GroupBox2.Controls.Add(Me.TxTotalPayment)
        Me.GroupBox2.Controls.Add(Me.BsLabel4)
        Me.GroupBox2.Controls.Add(Me.BsLabel3)
        Me.GroupBox2.Controls.Add(Me.BsLabel2)
        Me.GroupBox2.Controls.Add(Me.BsLabel1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(415, 283)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "File Summary"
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
        Me.CmProvider.Location = New System.Drawing.Point(113, 69)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(209, 21)
        Me.CmProvider.TabIndex = 123
        '
        'CmInsurance
        '
        Me.CmInsurance.AllowAddItem = False
        Me.CmInsurance.AllowAllProviders = False
        Me.CmInsurance.AllowDrop = True
        Me.CmInsurance.AllowEditItem = False
        Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurance.FormattingEnabled = True
        Me.CmInsurance.IntegralHeight = False
        Me.CmInsurance.IsGreenEmptyAlways = False
        Me.CmInsurance.IsMandatory = False
        Me.CmInsurance.Location = New System.Drawing.Point(112, 42)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(210, 21)
        Me.CmInsurance.TabIndex = 121
        '
        'LbDate
        '
        Me.LbDate.Location = New System.Drawing.Point(6, 16)
        Me.LbDate.Name = "LbDate"
        Me.LbDate.Size = New System.Drawing.Size(100, 20)
        Me.LbDate.TabIndex = 119
        Me.LbDate.Text = "Date of payment :"
        Me.LbDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.IsGreenEmptyAlways = False
        Me.TxDate.IsMandatory = False
        Me.TxDate.Location = New System.Drawing.Point(112, 16)
        Me.TxDate.Name = "TxDate"
        Me.TxDate.ReadOnly = True
        Me.TxDate.Size = New System.Drawing.Size(75, 20)
        Me.TxDate.TabIndex = 120
        Me.TxDate.Text = "04/17/2004"
        Me.TxDate.Value = New Date(2004, 4, 17, 0, 6, 26, 625)
        '
        'TxCheck
        '
        Me.TxCheck.IsGreenEmptyAlways = False
        Me.TxCheck.IsMandatory = False
        Me.TxCheck.Location = New System.Drawing.Point(112, 96)
        Me.TxCheck.Name = "TxCheck"
        Me.TxCheck.ReadOnly = True
        Me.TxCheck.Size = New System.Drawing.Size(188, 20)
        Me.TxCheck.TabIndex = 118
        Me.TxCheck.TabStop = False
        Me.TxCheck.WordWrap = False
        '
        'TxTotalPayment
        '
        Me.TxTotalPayment.IsGreenEmptyAlways = False
        Me.TxTotalPayment.IsMandatory = False
        Me.TxTotalPayment.Location = New System.Drawing.Point(112, 122)
        Me.TxTotalPayment.Name = "TxTotalPayment"
        Me.TxTotalPayment.ReadOnly = True
        Me.TxTotalPayment.Size = New System.Drawing.Size(108, 20)
        Me.TxTotalPayment.TabIndex = 117
        Me.TxTotalPayment.TabStop = False
        Me.TxTotalPayment.WordWrap = False
        '
        'BsLabel4
        '
        Me.BsLabel4.Location = New System.Drawing.Point(6, 99)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel4.TabIndex = 114
        Me.BsLabel4.Text = "Check# / EFT :"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(6, 125)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel3.TabIndex = 113
        Me.BsLabel3.Text = "Total Payment :"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(6, 73)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel2.TabIndex = 112
        Me.BsLabel2.Text = "Provider :"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(6, 45)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel1.TabIndex = 111
        Me.BsLabel1.Text = "Payor Name :"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(421, 289)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LbNoErrors)
        Me.GroupBox3.Controls.Add(Me.btErrorReport)
        Me.GroupBox3.Controls.Add(Me.LboxErrors)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(415, 283)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Issues found"
        '
        'LbNoErrors
        '
        Me.LbNoErrors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LbNoErrors.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.LbNoErrors.Location = New System.Drawing.Point(6, 252)
        Me.LbNoErrors.Name = "LbNoErrors"
        Me.LbNoErrors.Size = New System.Drawing.Size(255, 23)
        Me.LbNoErrors.TabIndex = 6
        Me.LbNoErrors.Text = "No Errors detected, click next to proceed."
        Me.LbNoErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbNoErrors.Visible = False
        '
        'btErrorReport
        '
        Me.btErrorReport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btErrorReport.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.btErrorReport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btErrorReport.Hint = ""
        Me.btErrorReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btErrorReport.Location = New System.Drawing.Point(267, 252)
        Me.btErrorReport.Name = "btErrorReport"
        Me.btErrorReport.Size = New System.Drawing.Size(142, 25)
        Me.btErrorReport.TabIndex = 5
        Me.btErrorReport.Text = "Generate Report"
        Me.btErrorReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LboxErrors
        '
        Me.LboxErrors.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LboxErrors.FormattingEnabled = True
        Me.LboxErrors.HorizontalScrollbar = True
        Me.LboxErrors.Location = New System.Drawing.Point(6, 19)
        Me.LboxErrors.Name = "LboxErrors"
        Me.LboxErrors.ScrollAlwaysVisible = True
        Me.LboxErrors.Size = New System.Drawing.Size(403, 225)
        Me.LboxErrors.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(421, 289)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChIsViewClaims)
        Me.GroupBox5.Controls.Add(Me.lbPaymentsFailed)
        Me.GroupBox5.Controls.Add(Me.lbPaymentsPassed)
        Me.GroupBox5.Controls.Add(Me.lbClaimsCount)
        Me.GroupBox5.Controls.Add(Me.BsLabel7)
        Me.GroupBox5.Controls.Add(Me.BsLabel6)
        Me.GroupBox5.Controls.Add(Me.BsLabel5)
        Me.GroupBox5.Controls.Add(Me.BtGenerateReport)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(415, 283)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Summary && Report"
        '
        'ChIsViewClaims
        '
        Me.ChIsViewClaims.AutoSize = True
        Me.ChIsViewClaims.Enabled = False
        Me.ChIsViewClaims.Location = New System.Drawing.Point(150, 156)
        Me.ChIsViewClaims.Name = "ChIsViewClaims"
        Me.ChIsViewClaims.Size = New System.Drawing.Size(139, 17)
        Me.ChIsViewClaims.TabIndex = 126
        Me.ChIsViewClaims.Text = "View imported claims list"
        Me.ChIsViewClaims.UseVisualStyleBackColor = True
        '
        'lbPaymentsFailed
        '
        Me.lbPaymentsFailed.BackColor = System.Drawing.Color.Gainsboro
        Me.lbPaymentsFailed.Location = New System.Drawing.Point(147, 111)
        Me.lbPaymentsFailed.Name = "lbPaymentsFailed"
        Me.lbPaymentsFailed.Size = New System.Drawing.Size(100, 20)
        Me.lbPaymentsFailed.TabIndex = 125
        Me.lbPaymentsFailed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbPaymentsPassed
        '
        Me.lbPaymentsPassed.BackColor = System.Drawing.Color.Gainsboro
        Me.lbPaymentsPassed.Location = New System.Drawing.Point(147, 81)
        Me.lbPaymentsPassed.Name = "lbPaymentsPassed"
        Me.lbPaymentsPassed.Size = New System.Drawing.Size(100, 20)
        Me.lbPaymentsPassed.TabIndex = 124
        Me.lbPaymentsPassed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbClaimsCount
        '
        Me.lbClaimsCount.BackColor = System.Drawing.Color.Gainsboro
        Me.lbClaimsCount.Location = New System.Drawing.Point(147, 51)
        Me.lbClaimsCount.Name = "lbClaimsCount"
        Me.lbClaimsCount.Size = New System.Drawing.Size(100, 20)
        Me.lbClaimsCount.TabIndex = 123
        Me.lbClaimsCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel7
        '
        Me.BsLabel7.Location = New System.Drawing.Point(6, 111)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(124, 20)
        Me.BsLabel7.TabIndex = 122
        Me.BsLabel7.Text = "Payments Failed :"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel6
        '
        Me.BsLabel6.Location = New System.Drawing.Point(6, 81)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(124, 20)
        Me.BsLabel6.TabIndex = 121
        Me.BsLabel6.Text = "Payments Passed :"
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel5
        '
        Me.BsLabel5.Location = New System.Drawing.Point(6, 51)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(124, 20)
        Me.BsLabel5.TabIndex = 120
        Me.BsLabel5.Text = "Number of Claims :"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtGenerateReport
        '
        Me.BtGenerateReport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtGenerateReport.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtGenerateReport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtGenerateReport.Hint = ""
        Me.BtGenerateReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGenerateReport.Location = New System.Drawing.Point(126, 208)
        Me.BtGenerateReport.Name = "BtGenerateReport"
        Me.BtGenerateReport.Size = New System.Drawing.Size(142, 25)
        Me.BtGenerateReport.TabIndex = 4
        Me.BtGenerateReport.Text = "Generate Report"
        Me.BtGenerateReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(-156, 321)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(584, 1)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'BtDebug
        '
        Me.BtDebug.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtDebug.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDebug.Hint = ""
        Me.BtDebug.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDebug.Location = New System.Drawing.Point(4, 328)
        Me.BtDebug.Name = "BtDebug"
        Me.BtDebug.Size = New System.Drawing.Size(90, 25)
        Me.BtDebug.TabIndex = 5
        Me.BtDebug.Text = "Debug"
        Me.BtDebug.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrElectronicRemittance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(428, 360)
        Me.Controls.Add(Me.BtDebug)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtNext)
        Me.Controls.Add(Me.BtBack)
        Me.Controls.Add(Me.tabStripERA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrElectronicRemittance"
        Me.tabStripERA.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents BtNext As BtZentevel
    Friend WithEvents BtBack As BtZentevel
    Friend WithEvents BtCancel As BtZentevel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxFileName As System.Windows.Forms.TextBox
    Friend WithEvents BtSelectFolder As BtZentevel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LbDate As BsLabel
    Friend WithEvents TxDate As bsMask.bsDateTextBox
    Friend WithEvents TxCheck As bsTextbox
    Friend WithEvents TxTotalPayment As bsTextbox
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents BtGenerateReport As BtZentevel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RbImportOnly As System.Windows.Forms.RadioButton
    Friend WithEvents RbCopay As System.Windows.Forms.RadioButton
    Friend WithEvents rbWriteOff As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmInsurance As spCmbInsurance
    Friend WithEvents tabStripERA As spWizardPages

    Friend WithEvents LboxErrors As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btErrorReport As BtZentevel
    Friend WithEvents lbPaymentsFailed As BsLabel
    Friend WithEvents lbPaymentsPassed As BsLabel
    Friend WithEvents lbClaimsCount As BsLabel
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents LbNoErrors As BsLabel
    Friend WithEvents CmType As spCmbPayNBillType3
    Friend WithEvents ChIsViewClaims As BsCheckBox
    Friend WithEvents BtDebug As BtZentevel
    Friend WithEvents CmProvider As spCmbProvider
End Class
