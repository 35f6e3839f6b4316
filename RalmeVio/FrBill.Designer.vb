Partial Class FrBill
    Inherits bsFormRf

    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents ChRecordTransaction As BsCheckBox
    Friend WithEvents CmBillTo As bsComboBox
    Friend WithEvents CmType As bsComboBox
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChDebug As BsCheckBox
    Friend WithEvents RbClosed As System.Windows.Forms.RadioButton
    Friend WithEvents RbReporcess As System.Windows.Forms.RadioButton
    Friend WithEvents RbBill As System.Windows.Forms.RadioButton
    Friend WithEvents BtPrint As BtPrint
    Friend WithEvents BtCheckAll As BtReProcess
    Friend WithEvents BtElectronic As BtEB
    Friend WithEvents GridClaims As bsDataGrid
    Friend WithEvents BtSearch As bsBtFind
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CmMedicare As spCmbMedicare
    Friend WithEvents LbMedicare As BsLabel
    Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PbClaims As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents LbStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridTableStyle9 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle12 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ChNewANSIStructure As BsCheckBox
    Friend WithEvents DataGridTableStyle13 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ChIs5010Struct As BsCheckBox
    Friend WithEvents DataGridTableStyle14 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle15 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle16 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle17 As System.Windows.Forms.DataGridTableStyle

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrBill))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.ChRecordTransaction = New RalmeVio.BsCheckBox()
        Me.CmBillTo = New RalmeVio.bsComboBox()
        Me.CmType = New RalmeVio.bsComboBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmMedicare = New RalmeVio.spCmbMedicare()
        Me.LbMedicare = New RalmeVio.BsLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChIs5010Struct = New RalmeVio.BsCheckBox()
        Me.ChDebug = New RalmeVio.BsCheckBox()
        Me.ChNewANSIStructure = New RalmeVio.BsCheckBox()
        Me.RbClosed = New System.Windows.Forms.RadioButton()
        Me.RbReporcess = New System.Windows.Forms.RadioButton()
        Me.RbBill = New System.Windows.Forms.RadioButton()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.BtCheckAll = New RalmeVio.BtReProcess()
        Me.BtElectronic = New RalmeVio.BtEB()
        Me.BtSearch = New RalmeVio.bsBtFind()
        Me.GridClaims = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle17 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle16 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle15 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle14 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle13 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle12 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.PbClaims = New System.Windows.Forms.ToolStripProgressBar()
        Me.LbStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(609, 633)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(163, 36)
        Me.BtClose.TabIndex = 1
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(6, 21)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(44, 17)
        Me.BsLabel1.TabIndex = 4
        Me.BsLabel1.Text = "Bill to "
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel3.Location = New System.Drawing.Point(6, 71)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(35, 17)
        Me.BsLabel3.TabIndex = 8
        Me.BsLabel3.Text = "Type"
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel4.Location = New System.Drawing.Point(245, 21)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(121, 17)
        Me.BsLabel4.TabIndex = 10
        Me.BsLabel4.Text = "Rendering Provider"
        '
        'ChRecordTransaction
        '
        Me.ChRecordTransaction.AutoSize = True
        Me.ChRecordTransaction.Checked = True
        Me.ChRecordTransaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChRecordTransaction.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChRecordTransaction.Location = New System.Drawing.Point(113, 34)
        Me.ChRecordTransaction.Name = "ChRecordTransaction"
        Me.ChRecordTransaction.Size = New System.Drawing.Size(139, 21)
        Me.ChRecordTransaction.TabIndex = 12
        Me.ChRecordTransaction.Text = "Record Transaction"
        Me.ChRecordTransaction.UseVisualStyleBackColor = True
        '
        'CmBillTo
        '
        Me.CmBillTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBillTo.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmBillTo.FormattingEnabled = True
        Me.CmBillTo.IsGreenEmptyAlways = False
        Me.CmBillTo.IsMandatory = False
        Me.CmBillTo.ItemHeight = 20
        Me.CmBillTo.Location = New System.Drawing.Point(6, 42)
        Me.CmBillTo.Name = "CmBillTo"
        Me.CmBillTo.Size = New System.Drawing.Size(236, 28)
        Me.CmBillTo.TabIndex = 13
        '
        'CmType
        '
        Me.CmType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmType.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmType.FormattingEnabled = True
        Me.CmType.IsGreenEmptyAlways = False
        Me.CmType.IsMandatory = False
        Me.CmType.Location = New System.Drawing.Point(6, 91)
        Me.CmType.Name = "CmType"
        Me.CmType.Size = New System.Drawing.Size(236, 28)
        Me.CmType.TabIndex = 15
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(248, 41)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(236, 28)
        Me.CmProvider.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox1.Controls.Add(Me.CmMedicare)
        Me.GroupBox1.Controls.Add(Me.LbMedicare)
        Me.GroupBox1.Controls.Add(Me.CmProvider)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.BsLabel4)
        Me.GroupBox1.Controls.Add(Me.CmType)
        Me.GroupBox1.Controls.Add(Me.BsLabel3)
        Me.GroupBox1.Controls.Add(Me.CmBillTo)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(490, 138)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bill Criteria"
        '
        'CmMedicare
        '
        Me.CmMedicare.AllowAddItem = False
        Me.CmMedicare.AllowAllProviders = False
        Me.CmMedicare.AllowDrop = True
        Me.CmMedicare.AllowEditItem = False
        Me.CmMedicare.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmMedicare.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmMedicare.FormattingEnabled = True
        Me.CmMedicare.IntegralHeight = False
        Me.CmMedicare.IsGreenEmptyAlways = False
        Me.CmMedicare.IsMandatory = False
        Me.CmMedicare.Location = New System.Drawing.Point(248, 91)
        Me.CmMedicare.Name = "CmMedicare"
        Me.CmMedicare.Size = New System.Drawing.Size(236, 28)
        Me.CmMedicare.TabIndex = 13
        '
        'LbMedicare
        '
        Me.LbMedicare.AutoSize = True
        Me.LbMedicare.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbMedicare.Location = New System.Drawing.Point(245, 71)
        Me.LbMedicare.Name = "LbMedicare"
        Me.LbMedicare.Size = New System.Drawing.Size(91, 17)
        Me.LbMedicare.TabIndex = 12
        Me.LbMedicare.Text = "Clearinghouse"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox3.Controls.Add(Me.ChIs5010Struct)
        Me.GroupBox3.Controls.Add(Me.ChDebug)
        Me.GroupBox3.Controls.Add(Me.ChNewANSIStructure)
        Me.GroupBox3.Controls.Add(Me.RbClosed)
        Me.GroupBox3.Controls.Add(Me.RbReporcess)
        Me.GroupBox3.Controls.Add(Me.RbBill)
        Me.GroupBox3.Controls.Add(Me.ChRecordTransaction)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(508, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 137)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Operation"
        '
        'ChIs5010Struct
        '
        Me.ChIs5010Struct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChIs5010Struct.AutoSize = True
        Me.ChIs5010Struct.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChIs5010Struct.ForeColor = System.Drawing.Color.Black
        Me.ChIs5010Struct.Location = New System.Drawing.Point(113, 110)
        Me.ChIs5010Struct.Name = "ChIs5010Struct"
        Me.ChIs5010Struct.Size = New System.Drawing.Size(111, 21)
        Me.ChIs5010Struct.TabIndex = 100
        Me.ChIs5010Struct.Text = "5010 Structure"
        Me.ChIs5010Struct.UseVisualStyleBackColor = True
        '
        'ChDebug
        '
        Me.ChDebug.AutoSize = True
        Me.ChDebug.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChDebug.Location = New System.Drawing.Point(113, 58)
        Me.ChDebug.Name = "ChDebug"
        Me.ChDebug.Size = New System.Drawing.Size(66, 21)
        Me.ChDebug.TabIndex = 18
        Me.ChDebug.Text = "Debug"
        Me.ChDebug.UseVisualStyleBackColor = True
        '
        'ChNewANSIStructure
        '
        Me.ChNewANSIStructure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChNewANSIStructure.AutoSize = True
        Me.ChNewANSIStructure.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChNewANSIStructure.Location = New System.Drawing.Point(113, 85)
        Me.ChNewANSIStructure.Name = "ChNewANSIStructure"
        Me.ChNewANSIStructure.Size = New System.Drawing.Size(135, 21)
        Me.ChNewANSIStructure.TabIndex = 19
        Me.ChNewANSIStructure.Text = "Use New Structure"
        Me.ChNewANSIStructure.UseVisualStyleBackColor = True
        Me.ChNewANSIStructure.Visible = False
        '
        'RbClosed
        '
        Me.RbClosed.AutoSize = True
        Me.RbClosed.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbClosed.Location = New System.Drawing.Point(17, 85)
        Me.RbClosed.Name = "RbClosed"
        Me.RbClosed.Size = New System.Drawing.Size(66, 21)
        Me.RbClosed.TabIndex = 2
        Me.RbClosed.TabStop = True
        Me.RbClosed.Text = "Closed"
        Me.RbClosed.UseVisualStyleBackColor = True
        '
        'RbReporcess
        '
        Me.RbReporcess.AutoSize = True
        Me.RbReporcess.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbReporcess.Location = New System.Drawing.Point(17, 33)
        Me.RbReporcess.Name = "RbReporcess"
        Me.RbReporcess.Size = New System.Drawing.Size(87, 21)
        Me.RbReporcess.TabIndex = 1
        Me.RbReporcess.TabStop = True
        Me.RbReporcess.Text = "Reprocess"
        Me.RbReporcess.UseVisualStyleBackColor = True
        '
        'RbBill
        '
        Me.RbBill.AutoSize = True
        Me.RbBill.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbBill.Location = New System.Drawing.Point(17, 58)
        Me.RbBill.Name = "RbBill"
        Me.RbBill.Size = New System.Drawing.Size(42, 21)
        Me.RbBill.TabIndex = 0
        Me.RbBill.TabStop = True
        Me.RbBill.Text = "Bill"
        Me.RbBill.UseVisualStyleBackColor = True
        '
        'BtPrint
        '
        Me.BtPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(18, 633)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(163, 36)
        Me.BtPrint.TabIndex = 95
        Me.BtPrint.Text = "&Print Claims"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCheckAll
        '
        Me.BtCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCheckAll.Hint = ""
        Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheckAll.Location = New System.Drawing.Point(356, 633)
        Me.BtCheckAll.Name = "BtCheckAll"
        Me.BtCheckAll.Size = New System.Drawing.Size(163, 36)
        Me.BtCheckAll.TabIndex = 96
        Me.BtCheckAll.Text = "Check &All"
        Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtElectronic
        '
        Me.BtElectronic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtElectronic.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtElectronic.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtElectronic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtElectronic.Hint = ""
        Me.BtElectronic.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtElectronic.Location = New System.Drawing.Point(187, 633)
        Me.BtElectronic.Name = "BtElectronic"
        Me.BtElectronic.Size = New System.Drawing.Size(163, 36)
        Me.BtElectronic.TabIndex = 94
        Me.BtElectronic.Text = "&Electronic"
        Me.BtElectronic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSearch
        '
        Me.BtSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSearch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSearch.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtSearch.Hint = ""
        Me.BtSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSearch.Location = New System.Drawing.Point(609, 160)
        Me.BtSearch.Name = "BtSearch"
        Me.BtSearch.Size = New System.Drawing.Size(163, 36)
        Me.BtSearch.TabIndex = 97
        Me.BtSearch.Text = "Search"
        Me.BtSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GridClaims
        '
        Me.GridClaims.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridClaims.DataMember = ""
        Me.GridClaims.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GridClaims.Location = New System.Drawing.Point(12, 205)
        Me.GridClaims.Name = "GridClaims"
        Me.GridClaims.ReadOnly = True
        Me.GridClaims.Size = New System.Drawing.Size(760, 416)
        Me.GridClaims.TabIndex = 98
        Me.GridClaims.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle17, Me.DataGridTableStyle16, Me.DataGridTableStyle15, Me.DataGridTableStyle14, Me.DataGridTableStyle13, Me.DataGridTableStyle12, Me.DataGridTableStyle11, Me.DataGridTableStyle10, Me.DataGridTableStyle9, Me.DataGridTableStyle8, Me.DataGridTableStyle7, Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.GridClaims.TopRowIndex = -1
        '
        'DataGridTableStyle17
        '
        Me.DataGridTableStyle17.DataGrid = Me.GridClaims
        Me.DataGridTableStyle17.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle17.RowHeadersVisible = False
        '
        'DataGridTableStyle16
        '
        Me.DataGridTableStyle16.DataGrid = Me.GridClaims
        Me.DataGridTableStyle16.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle16.RowHeadersVisible = False
        '
        'DataGridTableStyle15
        '
        Me.DataGridTableStyle15.DataGrid = Me.GridClaims
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = False
        '
        'DataGridTableStyle14
        '
        Me.DataGridTableStyle14.DataGrid = Me.GridClaims
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = False
        '
        'DataGridTableStyle13
        '
        Me.DataGridTableStyle13.DataGrid = Me.GridClaims
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = False
        '
        'DataGridTableStyle12
        '
        Me.DataGridTableStyle12.DataGrid = Me.GridClaims
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = False
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Me.GridClaims
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.GridClaims
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        '
        'DataGridTableStyle9
        '
        Me.DataGridTableStyle9.DataGrid = Me.GridClaims
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = False
        '
        'DataGridTableStyle8
        '
        Me.DataGridTableStyle8.DataGrid = Me.GridClaims
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        '
        'DataGridTableStyle7
        '
        Me.DataGridTableStyle7.DataGrid = Me.GridClaims
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        '
        'DataGridTableStyle6
        '
        Me.DataGridTableStyle6.DataGrid = Me.GridClaims
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.GridClaims
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.GridClaims
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.GridClaims
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.GridClaims
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.GridClaims
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PbClaims, Me.LbStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 99
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'PbClaims
        '
        Me.PbClaims.Name = "PbClaims"
        Me.PbClaims.Size = New System.Drawing.Size(100, 16)
        '
        'LbStatus
        '
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(667, 17)
        Me.LbStatus.Spring = True
        Me.LbStatus.Text = "Ready"
        Me.LbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 700)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GridClaims)
        Me.Controls.Add(Me.BtSearch)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.BtCheckAll)
        Me.Controls.Add(Me.BtElectronic)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrBill"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
