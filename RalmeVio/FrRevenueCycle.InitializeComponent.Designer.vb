Partial Class FrRevenueCycle
    Inherits bsFormRf

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRevenueCycle))
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BtReset = New RalmeVio.BtZentevel()
        Me.CmOwes = New RalmeVio.bsComboBox()
        Me.BsLabel14 = New RalmeVio.BsLabel()
        Me.CmStatus = New RalmeVio.bsComboBox()
        Me.CmFacility = New RalmeVio.spCmbFacility()
        Me.CmInsur = New RalmeVio.spCmbInsurance()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.BsLabel9 = New RalmeVio.BsLabel()
        Me.BsLabel8 = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.CmTypeOfClaim = New RalmeVio.bsComboBox()
        Me.ChPatientPay = New RalmeVio.BsCheckBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.BsLabel22 = New RalmeVio.BsLabel()
        Me.TxCountTotal = New RalmeVio.bsTextbox()
        Me.TxSumTotal = New RalmeVio.bsTextbox()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.Tx90Count = New RalmeVio.bsTextbox()
        Me.Tx90Sum = New RalmeVio.bsTextbox()
        Me.Tx60Count = New RalmeVio.bsTextbox()
        Me.Tx60Sum = New RalmeVio.bsTextbox()
        Me.Tx30Count = New RalmeVio.bsTextbox()
        Me.Tx30Sum = New RalmeVio.bsTextbox()
        Me.Tx1Count = New RalmeVio.bsTextbox()
        Me.Tx1Sum = New RalmeVio.bsTextbox()
        Me.GridClaims = New RalmeVio.bsGrid()
        Me.BsGroupBox4 = New RalmeVio.BsGroupBox()
        Me.GridPaynadj = New RalmeVio.bsGrid()
        Me.BsGroupBox5 = New RalmeVio.BsGroupBox()
        Me.TxCountSubTotal = New RalmeVio.bsTextbox()
        Me.TxSumSubTotal = New RalmeVio.bsTextbox()
        Me.BsLabel15 = New RalmeVio.BsLabel()
        Me.BsLabel6 = New RalmeVio.BsLabel()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.BsLabel12 = New RalmeVio.BsLabel()
        Me.BsLabel13 = New RalmeVio.BsLabel()
        Me.Tx90CountSub = New RalmeVio.bsTextbox()
        Me.Tx90SumSub = New RalmeVio.bsTextbox()
        Me.Tx60CountSub = New RalmeVio.bsTextbox()
        Me.Tx60SumSub = New RalmeVio.bsTextbox()
        Me.Tx30CountSub = New RalmeVio.bsTextbox()
        Me.Tx30SumSub = New RalmeVio.bsTextbox()
        Me.Tx1CountSub = New RalmeVio.bsTextbox()
        Me.Tx1SumSub = New RalmeVio.bsTextbox()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtOpenClaim = New RalmeVio.bsBtClaims()
        Me.BtPaynAdj = New RalmeVio.bsBtPaynAdj()
        Me.BtPatient = New RalmeVio.BtZentevel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.LbStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BtBill = New RalmeVio.BtZentevel()
        Me.BtAdjust = New RalmeVio.BtZentevel()
        Me.BsGroupBox3 = New RalmeVio.BsGroupBox()
        Me.TxPatientDoB = New RalmeVio.bsTextbox()
        Me.BsLabel16 = New RalmeVio.BsLabel()
        Me.TxPatientPhone = New RalmeVio.bsTextbox()
        Me.TxPatient = New RalmeVio.bsTextbox()
        Me.BsLabel21 = New RalmeVio.BsLabel()
        Me.BsLabel24 = New RalmeVio.BsLabel()
        Me.TxInsurPhone = New RalmeVio.bsTextbox()
        Me.TxInsurId = New RalmeVio.bsTextbox()
        Me.TxInsur = New RalmeVio.bsTextbox()
        Me.BsLabel20 = New RalmeVio.BsLabel()
        Me.BsLabel19 = New RalmeVio.BsLabel()
        Me.BsLabel17 = New RalmeVio.BsLabel()
        Me.BtRefresh = New RalmeVio.BtZentevel()
        Me.CmType = New RalmeVio.spCmbPayNBillType3()
        Me.BsGroupBox6 = New RalmeVio.BsGroupBox()
        Me.BtReassign = New RalmeVio.BtZentevel()
        Me.ChRecordTransaction = New RalmeVio.BsCheckBox()
        Me.BsGroupBox7 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox8 = New RalmeVio.BsGroupBox()
        Me.LnkSetupAlerts = New System.Windows.Forms.LinkLabel()
        Me.TxPatAlert = New System.Windows.Forms.Button()
        Me.TxTerAlert = New System.Windows.Forms.Button()
        Me.TxSecAlert = New System.Windows.Forms.Button()
        Me.TxPriAlert = New System.Windows.Forms.Button()
        Me.BsLabel26 = New RalmeVio.BsLabel()
        Me.BsLabel25 = New RalmeVio.BsLabel()
        Me.BsLabel23 = New RalmeVio.BsLabel()
        Me.BsLabel18 = New RalmeVio.BsLabel()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox4.SuspendLayout()
        CType(Me.GridPaynadj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox5.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.BsGroupBox6.SuspendLayout()
        Me.BsGroupBox7.SuspendLayout()
        Me.BsGroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox1.Controls.Add(Me.BtReset)
        Me.BsGroupBox1.Controls.Add(Me.CmOwes)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel14)
        Me.BsGroupBox1.Controls.Add(Me.CmStatus)
        Me.BsGroupBox1.Controls.Add(Me.CmFacility)
        Me.BsGroupBox1.Controls.Add(Me.CmInsur)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel10)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel9)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel8)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel7)
        Me.BsGroupBox1.Controls.Add(Me.CmTypeOfClaim)
        Me.BsGroupBox1.Controls.Add(Me.ChPatientPay)
        Me.BsGroupBox1.Controls.Add(Me.CmProvider)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(384, RCM_METRICS_HEIGHT)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Filters"
        '
        'BtReset
        '
        Me.BtReset.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtReset.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtReset.Hint = ""
        Me.BtReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtReset.Location = New System.Drawing.Point(282, 127)
        Me.BtReset.Name = "BtReset"
        Me.BtReset.Size = New System.Drawing.Size(96, 25)
        Me.BtReset.TabIndex = 15
        Me.BtReset.Text = "Reset"
        Me.BtReset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmOwes
        '
        Me.CmOwes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmOwes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmOwes.FormattingEnabled = True
        Me.CmOwes.IsGreenEmptyAlways = False
        Me.CmOwes.IsMandatory = False
        Me.CmOwes.Items.AddRange(New Object() {"", "Primary", "Secondary", "Tertiary", "Patient", "UnBilled"})
        Me.CmOwes.Location = New System.Drawing.Point(282, 94)
        Me.CmOwes.Name = "CmOwes"
        Me.CmOwes.Size = New System.Drawing.Size(96, 21)
        Me.CmOwes.TabIndex = 14
        '
        'BsLabel14
        '
        Me.BsLabel14.AutoSize = True
        Me.BsLabel14.Location = New System.Drawing.Point(236, 99)
        Me.BsLabel14.Name = "BsLabel14"
        Me.BsLabel14.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel14.TabIndex = 13
        Me.BsLabel14.Text = "Owes :"
        '
        'CmStatus
        '
        Me.CmStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmStatus.FormattingEnabled = True
        Me.CmStatus.IsGreenEmptyAlways = False
        Me.CmStatus.IsMandatory = False
        Me.CmStatus.Items.AddRange(New Object() {"", "– 30", "31 – 60", "61 – 90", "90 +"})
        Me.CmStatus.Location = New System.Drawing.Point(94, 121)
        Me.CmStatus.Name = "CmStatus"
        Me.CmStatus.Size = New System.Drawing.Size(113, 21)
        Me.CmStatus.TabIndex = 10
        '
        'CmFacility
        '
        Me.CmFacility.AllowAddItem = False
        Me.CmFacility.AllowAllProviders = False
        Me.CmFacility.AllowDrop = True
        Me.CmFacility.AllowEditItem = False
        Me.CmFacility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFacility.FormattingEnabled = True
        Me.CmFacility.IntegralHeight = False
        Me.CmFacility.IsGreenEmptyAlways = False
        Me.CmFacility.IsMandatory = False
        Me.CmFacility.Location = New System.Drawing.Point(94, 68)
        Me.CmFacility.Name = "CmFacility"
        Me.CmFacility.Size = New System.Drawing.Size(152, 21)
        Me.CmFacility.TabIndex = 9
        '
        'CmInsur
        '
        Me.CmInsur.AllowAddItem = False
        Me.CmInsur.AllowAllProviders = False
        Me.CmInsur.AllowDrop = True
        Me.CmInsur.AllowEditItem = False
        Me.CmInsur.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsur.FormattingEnabled = True
        Me.CmInsur.IntegralHeight = False
        Me.CmInsur.IsGreenEmptyAlways = False
        Me.CmInsur.IsMandatory = False
        Me.CmInsur.Location = New System.Drawing.Point(94, 41)
        Me.CmInsur.Name = "CmInsur"
        Me.CmInsur.Size = New System.Drawing.Size(152, 21)
        Me.CmInsur.TabIndex = 8
        '
        'BsLabel10
        '
        Me.BsLabel10.AutoSize = True
        Me.BsLabel10.Location = New System.Drawing.Point(45, 124)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(43, 13)
        Me.BsLabel10.TabIndex = 7
        Me.BsLabel10.Text = "Status :"
        '
        'BsLabel9
        '
        Me.BsLabel9.AutoSize = True
        Me.BsLabel9.Location = New System.Drawing.Point(43, 71)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(45, 13)
        Me.BsLabel9.TabIndex = 6
        Me.BsLabel9.Text = "Facility :"
        '
        'BsLabel8
        '
        Me.BsLabel8.AutoSize = True
        Me.BsLabel8.Location = New System.Drawing.Point(48, 44)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel8.TabIndex = 5
        Me.BsLabel8.Text = "Payer :"
        '
        'BsLabel7
        '
        Me.BsLabel7.AutoSize = True
        Me.BsLabel7.Location = New System.Drawing.Point(6, 97)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(82, 13)
        Me.BsLabel7.TabIndex = 4
        Me.BsLabel7.Text = "Type of Claims :"
        '
        'CmTypeOfClaim
        '
        Me.CmTypeOfClaim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmTypeOfClaim.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmTypeOfClaim.FormattingEnabled = True
        Me.CmTypeOfClaim.IsGreenEmptyAlways = False
        Me.CmTypeOfClaim.IsMandatory = False
        Me.CmTypeOfClaim.Items.AddRange(New Object() {"", "CMS-1500", "UB-04"})
        Me.CmTypeOfClaim.Location = New System.Drawing.Point(94, 94)
        Me.CmTypeOfClaim.Name = "CmTypeOfClaim"
        Me.CmTypeOfClaim.Size = New System.Drawing.Size(139, 21)
        Me.CmTypeOfClaim.TabIndex = 3
        '
        'ChPatientPay
        '
        Me.ChPatientPay.AutoSize = True
        Me.ChPatientPay.Location = New System.Drawing.Point(239, 16)
        Me.ChPatientPay.Name = "ChPatientPay"
        Me.ChPatientPay.Size = New System.Drawing.Size(113, 17)
        Me.ChPatientPay.TabIndex = 2
        Me.ChPatientPay.Text = "Patient Pay Claims"
        Me.ChPatientPay.UseVisualStyleBackColor = True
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
        Me.CmProvider.Location = New System.Drawing.Point(94, 14)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(139, 21)
        Me.CmProvider.TabIndex = 1
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(36, 18)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(RCM_CONTENT_TOP, 13)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Provider :"
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel22)
        Me.BsGroupBox2.Controls.Add(Me.TxCountTotal)
        Me.BsGroupBox2.Controls.Add(Me.TxSumTotal)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox2.Controls.Add(Me.Tx90Count)
        Me.BsGroupBox2.Controls.Add(Me.Tx90Sum)
        Me.BsGroupBox2.Controls.Add(Me.Tx60Count)
        Me.BsGroupBox2.Controls.Add(Me.Tx60Sum)
        Me.BsGroupBox2.Controls.Add(Me.Tx30Count)
        Me.BsGroupBox2.Controls.Add(Me.Tx30Sum)
        Me.BsGroupBox2.Controls.Add(Me.Tx1Count)
        Me.BsGroupBox2.Controls.Add(Me.Tx1Sum)
        Me.BsGroupBox2.Location = New System.Drawing.Point(803, 442)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(281, 160)
        Me.BsGroupBox2.TabIndex = 1
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "Grand Totals"
        '
        'BsLabel22
        '
        Me.BsLabel22.AutoSize = True
        Me.BsLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel22.Location = New System.Drawing.Point(45, 131)
        Me.BsLabel22.Name = "BsLabel22"
        Me.BsLabel22.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel22.TabIndex = 19
        Me.BsLabel22.Text = "Totals :"
        '
        'TxCountTotal
        '
        Me.TxCountTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxCountTotal.IsGreenEmptyAlways = False
        Me.TxCountTotal.IsMandatory = False
        Me.TxCountTotal.Location = New System.Drawing.Point(101, 126)
        Me.TxCountTotal.Name = "TxCountTotal"
        Me.TxCountTotal.ReadOnly = True
        Me.TxCountTotal.Size = New System.Drawing.Size(56, 23)
        Me.TxCountTotal.TabIndex = 18
        Me.TxCountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxSumTotal
        '
        Me.TxSumTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSumTotal.ForeColor = System.Drawing.Color.Blue
        Me.TxSumTotal.IsGreenEmptyAlways = False
        Me.TxSumTotal.IsMandatory = False
        Me.TxSumTotal.Location = New System.Drawing.Point(163, 126)
        Me.TxSumTotal.Name = "TxSumTotal"
        Me.TxSumTotal.ReadOnly = True
        Me.TxSumTotal.Size = New System.Drawing.Size(112, 23)
        Me.TxSumTotal.TabIndex = 17
        Me.TxSumTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BsLabel5
        '
        Me.BsLabel5.AutoSize = True
        Me.BsLabel5.Location = New System.Drawing.Point(37, 100)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(58, 13)
        Me.BsLabel5.TabIndex = 13
        Me.BsLabel5.Text = "90+ Days :"
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(22, 74)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(76, 13)
        Me.BsLabel4.TabIndex = 12
        Me.BsLabel4.Text = "61 - 90 Days : "
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(22, 48)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(73, 13)
        Me.BsLabel3.TabIndex = 11
        Me.BsLabel3.Text = "31 - 60 Days :"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(37, 23)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(58, 13)
        Me.BsLabel2.TabIndex = 10
        Me.BsLabel2.Text = "- 30 Days :"
        '
        'Tx90Count
        '
        Me.Tx90Count.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx90Count.IsGreenEmptyAlways = False
        Me.Tx90Count.IsMandatory = False
        Me.Tx90Count.Location = New System.Drawing.Point(101, 97)
        Me.Tx90Count.Name = "Tx90Count"
        Me.Tx90Count.ReadOnly = True
        Me.Tx90Count.Size = New System.Drawing.Size(56, 23)
        Me.Tx90Count.TabIndex = 7
        Me.Tx90Count.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx90Sum
        '
        Me.Tx90Sum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx90Sum.ForeColor = System.Drawing.Color.Blue
        Me.Tx90Sum.IsGreenEmptyAlways = False
        Me.Tx90Sum.IsMandatory = False
        Me.Tx90Sum.Location = New System.Drawing.Point(163, 97)
        Me.Tx90Sum.Name = "Tx90Sum"
        Me.Tx90Sum.ReadOnly = True
        Me.Tx90Sum.Size = New System.Drawing.Size(112, 23)
        Me.Tx90Sum.TabIndex = 6
        Me.Tx90Sum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx60Count
        '
        Me.Tx60Count.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx60Count.IsGreenEmptyAlways = False
        Me.Tx60Count.IsMandatory = False
        Me.Tx60Count.Location = New System.Drawing.Point(101, 71)
        Me.Tx60Count.Name = "Tx60Count"
        Me.Tx60Count.ReadOnly = True
        Me.Tx60Count.Size = New System.Drawing.Size(56, 23)
        Me.Tx60Count.TabIndex = 5
        Me.Tx60Count.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx60Sum
        '
        Me.Tx60Sum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx60Sum.ForeColor = System.Drawing.Color.Blue
        Me.Tx60Sum.IsGreenEmptyAlways = False
        Me.Tx60Sum.IsMandatory = False
        Me.Tx60Sum.Location = New System.Drawing.Point(163, 71)
        Me.Tx60Sum.Name = "Tx60Sum"
        Me.Tx60Sum.ReadOnly = True
        Me.Tx60Sum.Size = New System.Drawing.Size(112, 23)
        Me.Tx60Sum.TabIndex = 4
        Me.Tx60Sum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx30Count
        '
        Me.Tx30Count.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx30Count.IsGreenEmptyAlways = False
        Me.Tx30Count.IsMandatory = False
        Me.Tx30Count.Location = New System.Drawing.Point(101, 45)
        Me.Tx30Count.Name = "Tx30Count"
        Me.Tx30Count.ReadOnly = True
        Me.Tx30Count.Size = New System.Drawing.Size(56, 23)
        Me.Tx30Count.TabIndex = 3
        Me.Tx30Count.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx30Sum
        '
        Me.Tx30Sum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx30Sum.ForeColor = System.Drawing.Color.Blue
        Me.Tx30Sum.IsGreenEmptyAlways = False
        Me.Tx30Sum.IsMandatory = False
        Me.Tx30Sum.Location = New System.Drawing.Point(163, 45)
        Me.Tx30Sum.Name = "Tx30Sum"
        Me.Tx30Sum.ReadOnly = True
        Me.Tx30Sum.Size = New System.Drawing.Size(112, 23)
        Me.Tx30Sum.TabIndex = 2
        Me.Tx30Sum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx1Count
        '
        Me.Tx1Count.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Count.IsGreenEmptyAlways = False
        Me.Tx1Count.IsMandatory = False
        Me.Tx1Count.Location = New System.Drawing.Point(101, 19)
        Me.Tx1Count.Name = "Tx1Count"
        Me.Tx1Count.ReadOnly = True
        Me.Tx1Count.Size = New System.Drawing.Size(56, 23)
        Me.Tx1Count.TabIndex = 1
        Me.Tx1Count.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx1Sum
        '
        Me.Tx1Sum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Sum.ForeColor = System.Drawing.Color.Blue
        Me.Tx1Sum.IsGreenEmptyAlways = False
        Me.Tx1Sum.IsMandatory = False
        Me.Tx1Sum.Location = New System.Drawing.Point(163, 19)
        Me.Tx1Sum.Name = "Tx1Sum"
        Me.Tx1Sum.ReadOnly = True
        Me.Tx1Sum.Size = New System.Drawing.Size(112, 23)
        Me.Tx1Sum.TabIndex = 0
        Me.Tx1Sum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GridClaims
        '
        Me.GridClaims.AllowUserToAddRows = False
        Me.GridClaims.AllowUserToDeleteRows = False
        Me.GridClaims.AllowUserToOrderColumns = True
        Me.GridClaims.AllowUserToResizeRows = False
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Window
        Me.GridClaims.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle28
        Me.GridClaims.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridClaims.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridClaims.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridClaims.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridClaims.IsReadOnly = False
        Me.GridClaims.Location = New System.Drawing.Point(12, 176)
        Me.GridClaims.MultiSelect = False
        Me.GridClaims.Name = "GridClaims"
        Me.GridClaims.ReadOnly = True
        Me.GridClaims.RowHeadersVisible = False
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.White
        Me.GridClaims.RowsDefaultCellStyle = DataGridViewCellStyle29
        Me.GridClaims.RowTemplate.Height = 18
        Me.GridClaims.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridClaims.ShowCellToolTips = False
        Me.GridClaims.Size = New System.Drawing.Size(1072, RCM_DETAIL_WIDTH)
        Me.GridClaims.TabIndex = 0
        '
        'BsGroupBox4
        '
        Me.BsGroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox4.Controls.Add(Me.GridPaynadj)
        Me.BsGroupBox4.Location = New System.Drawing.Point(12, 442)
        Me.BsGroupBox4.Name = "BsGroupBox4"
        Me.BsGroupBox4.Size = New System.Drawing.Size(533, 160)
        Me.BsGroupBox4.TabIndex = 3
        Me.BsGroupBox4.TabStop = False
        Me.BsGroupBox4.Text = "Details"
        '
        'GridPaynadj
        '
        Me.GridPaynadj.AllowUserToAddRows = False
        Me.GridPaynadj.AllowUserToDeleteRows = False
        Me.GridPaynadj.AllowUserToOrderColumns = True
        Me.GridPaynadj.AllowUserToResizeRows = False
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GridPaynadj.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle30
        Me.GridPaynadj.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridPaynadj.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridPaynadj.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridPaynadj.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridPaynadj.IsReadOnly = False
        Me.GridPaynadj.Location = New System.Drawing.Point(9, 19)
        Me.GridPaynadj.MultiSelect = False
        Me.GridPaynadj.Name = "GridPaynadj"
        Me.GridPaynadj.ReadOnly = True
        Me.GridPaynadj.RowHeadersVisible = False
        Me.GridPaynadj.RowTemplate.Height = 18
        Me.GridPaynadj.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPaynadj.ShowCellToolTips = False
        Me.GridPaynadj.Size = New System.Drawing.Size(518, 135)
        Me.GridPaynadj.TabIndex = 0
        '
        'BsGroupBox5
        '
        Me.BsGroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox5.Controls.Add(Me.TxCountSubTotal)
        Me.BsGroupBox5.Controls.Add(Me.TxSumSubTotal)
        Me.BsGroupBox5.Controls.Add(Me.BsLabel15)
        Me.BsGroupBox5.Controls.Add(Me.BsLabel6)
        Me.BsGroupBox5.Controls.Add(Me.BsLabel11)
        Me.BsGroupBox5.Controls.Add(Me.BsLabel12)
        Me.BsGroupBox5.Controls.Add(Me.BsLabel13)
        Me.BsGroupBox5.Controls.Add(Me.Tx90CountSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx90SumSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx60CountSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx60SumSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx30CountSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx30SumSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx1CountSub)
        Me.BsGroupBox5.Controls.Add(Me.Tx1SumSub)
        Me.BsGroupBox5.Location = New System.Drawing.Point(803, 12)
        Me.BsGroupBox5.Name = "BsGroupBox5"
        Me.BsGroupBox5.Size = New System.Drawing.Size(281, RCM_METRICS_HEIGHT)
        Me.BsGroupBox5.TabIndex = 4
        Me.BsGroupBox5.TabStop = False
        Me.BsGroupBox5.Text = "Lookup Totals"
        '
        'TxCountSubTotal
        '
        Me.TxCountSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxCountSubTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxCountSubTotal.IsGreenEmptyAlways = False
        Me.TxCountSubTotal.IsMandatory = False
        Me.TxCountSubTotal.Location = New System.Drawing.Point(101, 125)
        Me.TxCountSubTotal.Name = "TxCountSubTotal"
        Me.TxCountSubTotal.ReadOnly = True
        Me.TxCountSubTotal.Size = New System.Drawing.Size(56, 23)
        Me.TxCountSubTotal.TabIndex = 16
        Me.TxCountSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxSumSubTotal
        '
        Me.TxSumSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSumSubTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxSumSubTotal.IsGreenEmptyAlways = False
        Me.TxSumSubTotal.IsMandatory = False
        Me.TxSumSubTotal.Location = New System.Drawing.Point(163, 125)
        Me.TxSumSubTotal.Name = "TxSumSubTotal"
        Me.TxSumSubTotal.ReadOnly = True
        Me.TxSumSubTotal.Size = New System.Drawing.Size(112, 23)
        Me.TxSumSubTotal.TabIndex = 15
        Me.TxSumSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BsLabel15
        '
        Me.BsLabel15.AutoSize = True
        Me.BsLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel15.Location = New System.Drawing.Point(45, 130)
        Me.BsLabel15.Name = "BsLabel15"
        Me.BsLabel15.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel15.TabIndex = 14
        Me.BsLabel15.Text = "Totals :"
        '
        'BsLabel6
        '
        Me.BsLabel6.AutoSize = True
        Me.BsLabel6.Location = New System.Drawing.Point(37, 99)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(58, 13)
        Me.BsLabel6.TabIndex = 13
        Me.BsLabel6.Text = "90+ Days :"
        '
        'BsLabel11
        '
        Me.BsLabel11.AutoSize = True
        Me.BsLabel11.Location = New System.Drawing.Point(22, 73)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(76, 13)
        Me.BsLabel11.TabIndex = 12
        Me.BsLabel11.Text = "61 - 90 Days : "
        '
        'BsLabel12
        '
        Me.BsLabel12.AutoSize = True
        Me.BsLabel12.Location = New System.Drawing.Point(22, 47)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(73, 13)
        Me.BsLabel12.TabIndex = 11
        Me.BsLabel12.Text = "31 - 60 Days :"
        '
        'BsLabel13
        '
        Me.BsLabel13.AutoSize = True
        Me.BsLabel13.Location = New System.Drawing.Point(37, 22)
        Me.BsLabel13.Name = "BsLabel13"
        Me.BsLabel13.Size = New System.Drawing.Size(58, 13)
        Me.BsLabel13.TabIndex = 10
        Me.BsLabel13.Text = "- 30 Days :"
        '
        'Tx90CountSub
        '
        Me.Tx90CountSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx90CountSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx90CountSub.IsGreenEmptyAlways = False
        Me.Tx90CountSub.IsMandatory = False
        Me.Tx90CountSub.Location = New System.Drawing.Point(101, 96)
        Me.Tx90CountSub.Name = "Tx90CountSub"
        Me.Tx90CountSub.ReadOnly = True
        Me.Tx90CountSub.Size = New System.Drawing.Size(56, 23)
        Me.Tx90CountSub.TabIndex = 7
        Me.Tx90CountSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx90SumSub
        '
        Me.Tx90SumSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx90SumSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx90SumSub.IsGreenEmptyAlways = False
        Me.Tx90SumSub.IsMandatory = False
        Me.Tx90SumSub.Location = New System.Drawing.Point(163, 96)
        Me.Tx90SumSub.Name = "Tx90SumSub"
        Me.Tx90SumSub.ReadOnly = True
        Me.Tx90SumSub.Size = New System.Drawing.Size(112, 23)
        Me.Tx90SumSub.TabIndex = 6
        Me.Tx90SumSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx60CountSub
        '
        Me.Tx60CountSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx60CountSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx60CountSub.IsGreenEmptyAlways = False
        Me.Tx60CountSub.IsMandatory = False
        Me.Tx60CountSub.Location = New System.Drawing.Point(101, 70)
        Me.Tx60CountSub.Name = "Tx60CountSub"
        Me.Tx60CountSub.ReadOnly = True
        Me.Tx60CountSub.Size = New System.Drawing.Size(56, 23)
        Me.Tx60CountSub.TabIndex = 5
        Me.Tx60CountSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx60SumSub
        '
        Me.Tx60SumSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx60SumSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx60SumSub.IsGreenEmptyAlways = False
        Me.Tx60SumSub.IsMandatory = False
        Me.Tx60SumSub.Location = New System.Drawing.Point(163, 70)
        Me.Tx60SumSub.Name = "Tx60SumSub"
        Me.Tx60SumSub.ReadOnly = True
        Me.Tx60SumSub.Size = New System.Drawing.Size(112, 23)
        Me.Tx60SumSub.TabIndex = 4
        Me.Tx60SumSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx30CountSub
        '
        Me.Tx30CountSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx30CountSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx30CountSub.IsGreenEmptyAlways = False
        Me.Tx30CountSub.IsMandatory = False
        Me.Tx30CountSub.Location = New System.Drawing.Point(101, 44)
        Me.Tx30CountSub.Name = "Tx30CountSub"
        Me.Tx30CountSub.ReadOnly = True
        Me.Tx30CountSub.Size = New System.Drawing.Size(56, 23)
        Me.Tx30CountSub.TabIndex = 3
        Me.Tx30CountSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx30SumSub
        '
        Me.Tx30SumSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx30SumSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx30SumSub.IsGreenEmptyAlways = False
        Me.Tx30SumSub.IsMandatory = False
        Me.Tx30SumSub.Location = New System.Drawing.Point(163, 44)
        Me.Tx30SumSub.Name = "Tx30SumSub"
        Me.Tx30SumSub.ReadOnly = True
        Me.Tx30SumSub.Size = New System.Drawing.Size(112, 23)
        Me.Tx30SumSub.TabIndex = 2
        Me.Tx30SumSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx1CountSub
        '
        Me.Tx1CountSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1CountSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx1CountSub.IsGreenEmptyAlways = False
        Me.Tx1CountSub.IsMandatory = False
        Me.Tx1CountSub.Location = New System.Drawing.Point(101, 18)
        Me.Tx1CountSub.Name = "Tx1CountSub"
        Me.Tx1CountSub.ReadOnly = True
        Me.Tx1CountSub.Size = New System.Drawing.Size(56, 23)
        Me.Tx1CountSub.TabIndex = 1
        Me.Tx1CountSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx1SumSub
        '
        Me.Tx1SumSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1SumSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tx1SumSub.IsGreenEmptyAlways = False
        Me.Tx1SumSub.IsMandatory = False
        Me.Tx1SumSub.Location = New System.Drawing.Point(163, 18)
        Me.Tx1SumSub.Name = "Tx1SumSub"
        Me.Tx1SumSub.ReadOnly = True
        Me.Tx1SumSub.Size = New System.Drawing.Size(112, 23)
        Me.Tx1SumSub.TabIndex = 0
        Me.Tx1SumSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(994, 608)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 5
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOpenClaim
        '
        Me.BtOpenClaim.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtOpenClaim.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtOpenClaim.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOpenClaim.Hint = ""
        Me.BtOpenClaim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOpenClaim.Location = New System.Drawing.Point(12, 608)
        Me.BtOpenClaim.Name = "BtOpenClaim"
        Me.BtOpenClaim.Size = New System.Drawing.Size(142, 25)
        Me.BtOpenClaim.TabIndex = 6
        Me.BtOpenClaim.Text = "Open Claim"
        Me.BtOpenClaim.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPaynAdj
        '
        Me.BtPaynAdj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtPaynAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtPaynAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPaynAdj.Hint = ""
        Me.BtPaynAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPaynAdj.Location = New System.Drawing.Point(154, 608)
        Me.BtPaynAdj.Name = "BtPaynAdj"
        Me.BtPaynAdj.Size = New System.Drawing.Size(142, 25)
        Me.BtPaynAdj.TabIndex = 7
        Me.BtPaynAdj.Text = "Pay && Adj"
        Me.BtPaynAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPatient
        '
        Me.BtPatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtPatient.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtPatient.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPatient.Hint = ""
        Me.BtPatient.Image = My.Resources.Resources.Patient_16
        Me.BtPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPatient.Location = New System.Drawing.Point(296, 608)
        Me.BtPatient.Name = "BtPatient"
        Me.BtPatient.Size = New System.Drawing.Size(142, 25)
        Me.BtPatient.TabIndex = 8
        Me.BtPatient.Text = "View Patient"
        Me.BtPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgressBar1, Me.LbStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 636)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1096, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'LbStatus
        '
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(0, 17)
        '
        'BtBill
        '
        Me.BtBill.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtBill.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBill.Enabled = False
        Me.BtBill.Hint = ""
        Me.BtBill.Image = My.Resources.Resources.Bill16
        Me.BtBill.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBill.Location = New System.Drawing.Point(6, 23)
        Me.BtBill.Name = "BtBill"
        Me.BtBill.Size = New System.Drawing.Size(109, 29)
        Me.BtBill.TabIndex = 10
        Me.BtBill.Text = "Bill"
        Me.BtBill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdjust
        '
        Me.BtAdjust.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdjust.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdjust.Hint = ""
        Me.BtAdjust.Image = My.Resources.Resources.Adjust_16
        Me.BtAdjust.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdjust.Location = New System.Drawing.Point(144, 17)
        Me.BtAdjust.Name = "BtAdjust"
        Me.BtAdjust.Size = New System.Drawing.Size(90, 25)
        Me.BtAdjust.TabIndex = 11
        Me.BtAdjust.Text = "Adjust"
        Me.BtAdjust.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox3.Controls.Add(Me.TxPatientDoB)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel16)
        Me.BsGroupBox3.Controls.Add(Me.TxPatientPhone)
        Me.BsGroupBox3.Controls.Add(Me.TxPatient)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel21)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel24)
        Me.BsGroupBox3.Controls.Add(Me.TxInsurPhone)
        Me.BsGroupBox3.Controls.Add(Me.TxInsurId)
        Me.BsGroupBox3.Controls.Add(Me.TxInsur)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel20)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel19)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel17)
        Me.BsGroupBox3.Location = New System.Drawing.Point(402, 12)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(185, RCM_METRICS_HEIGHT)
        Me.BsGroupBox3.TabIndex = 12
        Me.BsGroupBox3.TabStop = False
        Me.BsGroupBox3.Text = "Claim Contact Info"
        '
        'TxPatientDoB
        '
        Me.TxPatientDoB.IsGreenEmptyAlways = False
        Me.TxPatientDoB.IsMandatory = False
        Me.TxPatientDoB.Location = New System.Drawing.Point(76, 88)
        Me.TxPatientDoB.Name = "TxPatientDoB"
        Me.TxPatientDoB.Size = New System.Drawing.Size(100, 20)
        Me.TxPatientDoB.TabIndex = 3
        '
        'BsLabel16
        '
        Me.BsLabel16.AutoSize = True
        Me.BsLabel16.Location = New System.Drawing.Point(39, 91)
        Me.BsLabel16.Name = "BsLabel16"
        Me.BsLabel16.Size = New System.Drawing.Size(31, 13)
        Me.BsLabel16.TabIndex = 33
        Me.BsLabel16.Text = "DoB:"
        '
        'TxPatientPhone
        '
        Me.TxPatientPhone.IsGreenEmptyAlways = False
        Me.TxPatientPhone.IsMandatory = False
        Me.TxPatientPhone.Location = New System.Drawing.Point(76, 110)
        Me.TxPatientPhone.Name = "TxPatientPhone"
        Me.TxPatientPhone.Size = New System.Drawing.Size(100, 20)
        Me.TxPatientPhone.TabIndex = 4
        '
        'TxPatient
        '
        Me.TxPatient.IsGreenEmptyAlways = False
        Me.TxPatient.IsMandatory = False
        Me.TxPatient.Location = New System.Drawing.Point(76, 64)
        Me.TxPatient.Name = "TxPatient"
        Me.TxPatient.Size = New System.Drawing.Size(100, 20)
        Me.TxPatient.TabIndex = 2
        '
        'BsLabel21
        '
        Me.BsLabel21.AutoSize = True
        Me.BsLabel21.Location = New System.Drawing.Point(4, 113)
        Me.BsLabel21.Name = "BsLabel21"
        Me.BsLabel21.Size = New System.Drawing.Size(66, 13)
        Me.BsLabel21.TabIndex = 28
        Me.BsLabel21.Text = "Patient Ph#:"
        '
        'BsLabel24
        '
        Me.BsLabel24.AutoSize = True
        Me.BsLabel24.Location = New System.Drawing.Point(27, 67)
        Me.BsLabel24.Name = "BsLabel24"
        Me.BsLabel24.Size = New System.Drawing.Size(43, 13)
        Me.BsLabel24.TabIndex = 25
        Me.BsLabel24.Text = "Patient:"
        '
        'TxInsurPhone
        '
        Me.TxInsurPhone.IsGreenEmptyAlways = False
        Me.TxInsurPhone.IsMandatory = False
        Me.TxInsurPhone.Location = New System.Drawing.Point(76, 40)
        Me.TxInsurPhone.Name = "TxInsurPhone"
        Me.TxInsurPhone.Size = New System.Drawing.Size(100, 20)
        Me.TxInsurPhone.TabIndex = 1
        '
        'TxInsurId
        '
        Me.TxInsurId.IsGreenEmptyAlways = False
        Me.TxInsurId.IsMandatory = False
        Me.TxInsurId.Location = New System.Drawing.Point(76, 133)
        Me.TxInsurId.Name = "TxInsurId"
        Me.TxInsurId.Size = New System.Drawing.Size(100, 20)
        Me.TxInsurId.TabIndex = 5
        '
        'TxInsur
        '
        Me.TxInsur.IsGreenEmptyAlways = False
        Me.TxInsur.IsMandatory = False
        Me.TxInsur.Location = New System.Drawing.Point(76, 16)
        Me.TxInsur.Name = "TxInsur"
        Me.TxInsur.Size = New System.Drawing.Size(100, 20)
        Me.TxInsur.TabIndex = 0
        '
        'BsLabel20
        '
        Me.BsLabel20.AutoSize = True
        Me.BsLabel20.Location = New System.Drawing.Point(29, 43)
        Me.BsLabel20.Name = "BsLabel20"
        Me.BsLabel20.Size = New System.Drawing.Size(41, 13)
        Me.BsLabel20.TabIndex = 20
        Me.BsLabel20.Text = "Phone:"
        '
        'BsLabel19
        '
        Me.BsLabel19.AutoSize = True
        Me.BsLabel19.Location = New System.Drawing.Point(25, 137)
        Me.BsLabel19.Name = "BsLabel19"
        Me.BsLabel19.Size = New System.Drawing.Size(45, 13)
        Me.BsLabel19.TabIndex = 19
        Me.BsLabel19.Text = "Insur Id:"
        '
        'BsLabel17
        '
        Me.BsLabel17.AutoSize = True
        Me.BsLabel17.Location = New System.Drawing.Point(33, 19)
        Me.BsLabel17.Name = "BsLabel17"
        Me.BsLabel17.Size = New System.Drawing.Size(37, 13)
        Me.BsLabel17.TabIndex = 17
        Me.BsLabel17.Text = "Payer:"
        '
        'BtRefresh
        '
        Me.BtRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtRefresh.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRefresh.Hint = ""
        Me.BtRefresh.Image = My.Resources.Resources.Refresh_16
        Me.BtRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRefresh.Location = New System.Drawing.Point(803, 608)
        Me.BtRefresh.Name = "BtRefresh"
        Me.BtRefresh.Size = New System.Drawing.Size(142, 25)
        Me.BtRefresh.TabIndex = 13
        Me.BtRefresh.Text = "Refresh"
        Me.BtRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.CmType.Location = New System.Drawing.Point(16, 19)
        Me.CmType.Name = "CmType"
        Me.CmType.Size = New System.Drawing.Size(122, 21)
        Me.CmType.TabIndex = 14
        '
        'BsGroupBox6
        '
        Me.BsGroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox6.Controls.Add(Me.BtReassign)
        Me.BsGroupBox6.Controls.Add(Me.ChRecordTransaction)
        Me.BsGroupBox6.Controls.Add(Me.BtBill)
        Me.BsGroupBox6.Location = New System.Drawing.Point(551, 442)
        Me.BsGroupBox6.Name = "BsGroupBox6"
        Me.BsGroupBox6.Size = New System.Drawing.Size(246, 94)
        Me.BsGroupBox6.TabIndex = 15
        Me.BsGroupBox6.TabStop = False
        Me.BsGroupBox6.Text = "Financial Operations"
        '
        'BtReassign
        '
        Me.BtReassign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtReassign.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtReassign.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtReassign.Enabled = False
        Me.BtReassign.Hint = ""
        Me.BtReassign.Image = My.Resources.Resources.Bill16
        Me.BtReassign.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtReassign.Location = New System.Drawing.Point(131, 23)
        Me.BtReassign.Name = "BtReassign"
        Me.BtReassign.Size = New System.Drawing.Size(109, 29)
        Me.BtReassign.TabIndex = 14
        Me.BtReassign.Text = "Reassign"
        Me.BtReassign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChRecordTransaction
        '
        Me.ChRecordTransaction.AutoSize = True
        Me.ChRecordTransaction.Checked = True
        Me.ChRecordTransaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChRecordTransaction.Location = New System.Drawing.Point(6, 70)
        Me.ChRecordTransaction.Name = "ChRecordTransaction"
        Me.ChRecordTransaction.Size = New System.Drawing.Size(125, 17)
        Me.ChRecordTransaction.TabIndex = 13
        Me.ChRecordTransaction.Text = "Record Transactions"
        Me.ChRecordTransaction.UseVisualStyleBackColor = True
        '
        'BsGroupBox7
        '
        Me.BsGroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox7.Controls.Add(Me.BtAdjust)
        Me.BsGroupBox7.Controls.Add(Me.CmType)
        Me.BsGroupBox7.Location = New System.Drawing.Point(551, 542)
        Me.BsGroupBox7.Name = "BsGroupBox7"
        Me.BsGroupBox7.Size = New System.Drawing.Size(246, 60)
        Me.BsGroupBox7.TabIndex = 16
        Me.BsGroupBox7.TabStop = False
        Me.BsGroupBox7.Text = "Adjustment"
        '
        'BsGroupBox8
        '
        Me.BsGroupBox8.Controls.Add(Me.LnkSetupAlerts)
        Me.BsGroupBox8.Controls.Add(Me.TxPatAlert)
        Me.BsGroupBox8.Controls.Add(Me.TxTerAlert)
        Me.BsGroupBox8.Controls.Add(Me.TxSecAlert)
        Me.BsGroupBox8.Controls.Add(Me.TxPriAlert)
        Me.BsGroupBox8.Controls.Add(Me.BsLabel26)
        Me.BsGroupBox8.Controls.Add(Me.BsLabel25)
        Me.BsGroupBox8.Controls.Add(Me.BsLabel23)
        Me.BsGroupBox8.Controls.Add(Me.BsLabel18)
        Me.BsGroupBox8.Location = New System.Drawing.Point(593, 12)
        Me.BsGroupBox8.Name = "BsGroupBox8"
        Me.BsGroupBox8.Size = New System.Drawing.Size(204, RCM_METRICS_HEIGHT)
        Me.BsGroupBox8.TabIndex = 17
        Me.BsGroupBox8.TabStop = False
        Me.BsGroupBox8.Text = "Non-Payment Alerts"
        '
        'LnkSetupAlerts
        '
        Me.LnkSetupAlerts.AutoSize = True
        Me.LnkSetupAlerts.Font = New System.Drawing.Font("Trebuchet MS", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnkSetupAlerts.Location = New System.Drawing.Point(107, 130)
        Me.LnkSetupAlerts.Name = "LnkSetupAlerts"
        Me.LnkSetupAlerts.Size = New System.Drawing.Size(85, 18)
        Me.LnkSetupAlerts.TabIndex = 29
        Me.LnkSetupAlerts.TabStop = True
        Me.LnkSetupAlerts.Text = "Setup Alerts"
        '
        'TxPatAlert
        '
        Me.TxPatAlert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxPatAlert.Location = New System.Drawing.Point(102, 99)
        Me.TxPatAlert.Name = "TxPatAlert"
        Me.TxPatAlert.Size = New System.Drawing.Size(90, 23)
        Me.TxPatAlert.TabIndex = 28
        Me.TxPatAlert.UseVisualStyleBackColor = True
        '
        'TxTerAlert
        '
        Me.TxTerAlert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxTerAlert.Location = New System.Drawing.Point(102, 73)
        Me.TxTerAlert.Name = "TxTerAlert"
        Me.TxTerAlert.Size = New System.Drawing.Size(90, 23)
        Me.TxTerAlert.TabIndex = 27
        Me.TxTerAlert.UseVisualStyleBackColor = True
        '
        'TxSecAlert
        '
        Me.TxSecAlert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxSecAlert.Location = New System.Drawing.Point(102, 44)
        Me.TxSecAlert.Name = "TxSecAlert"
        Me.TxSecAlert.Size = New System.Drawing.Size(90, 23)
        Me.TxSecAlert.TabIndex = 26
        Me.TxSecAlert.UseVisualStyleBackColor = True
        '
        'TxPriAlert
        '
        Me.TxPriAlert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxPriAlert.Location = New System.Drawing.Point(102, 18)
        Me.TxPriAlert.Name = "TxPriAlert"
        Me.TxPriAlert.Size = New System.Drawing.Size(90, 23)
        Me.TxPriAlert.TabIndex = 25
        Me.TxPriAlert.UseVisualStyleBackColor = True
        '
        'BsLabel26
        '
        Me.BsLabel26.AutoSize = True
        Me.BsLabel26.Location = New System.Drawing.Point(45, 104)
        Me.BsLabel26.Name = "BsLabel26"
        Me.BsLabel26.Size = New System.Drawing.Size(51, 13)
        Me.BsLabel26.TabIndex = 24
        Me.BsLabel26.Text = "Patients :"
        '
        'BsLabel25
        '
        Me.BsLabel25.AutoSize = True
        Me.BsLabel25.Location = New System.Drawing.Point(48, 78)
        Me.BsLabel25.Name = "BsLabel25"
        Me.BsLabel25.Size = New System.Drawing.Size(48, 13)
        Me.BsLabel25.TabIndex = 22
        Me.BsLabel25.Text = "Tertiary :"
        '
        'BsLabel23
        '
        Me.BsLabel23.AutoSize = True
        Me.BsLabel23.Location = New System.Drawing.Point(32, 49)
        Me.BsLabel23.Name = "BsLabel23"
        Me.BsLabel23.Size = New System.Drawing.Size(64, 13)
        Me.BsLabel23.TabIndex = 20
        Me.BsLabel23.Text = "Secondary :"
        '
        'BsLabel18
        '
        Me.BsLabel18.AutoSize = True
        Me.BsLabel18.Location = New System.Drawing.Point(49, 22)
        Me.BsLabel18.Name = "BsLabel18"
        Me.BsLabel18.Size = New System.Drawing.Size(47, 13)
        Me.BsLabel18.TabIndex = 18
        Me.BsLabel18.Text = "Primary :"
        '
        'FrRevenueCycle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(1320, 720)
        Me.Controls.Add(Me.BsGroupBox8)
        Me.Controls.Add(Me.BsGroupBox7)
        Me.Controls.Add(Me.BsGroupBox6)
        Me.Controls.Add(Me.BtRefresh)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GridClaims)
        Me.Controls.Add(Me.BtPatient)
        Me.Controls.Add(Me.BtPaynAdj)
        Me.Controls.Add(Me.BtOpenClaim)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BsGroupBox5)
        Me.Controls.Add(Me.BsGroupBox4)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrRevenueCycle"
        Me.Text = "Action Center"
        Me.TopMost = True
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox4.ResumeLayout(False)
        CType(Me.GridPaynadj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox5.ResumeLayout(False)
        Me.BsGroupBox5.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.BsGroupBox6.ResumeLayout(False)
        Me.BsGroupBox6.PerformLayout()
        Me.BsGroupBox7.ResumeLayout(False)
        Me.BsGroupBox8.ResumeLayout(False)
        Me.BsGroupBox8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
