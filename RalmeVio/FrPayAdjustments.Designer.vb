<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrPayAdjustments
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PcUgol As PictureBox
    Public WithEvents BtClose As bsBtClose
    Friend WithEvents BtOpen As BsBtOpen
    Friend WithEvents BtCheck As BsBtCheck
    Friend WithEvents BtCreditCard As BsBtCreditCard
    Friend WithEvents BtRapidBulkPosting As Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPayAdjustments))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.BtOpen = New RalmeVio.bsBtOpen()
        Me.BtCheck = New RalmeVio.bsBtCheck()
        Me.BtCreditCard = New RalmeVio.bsBtCreditCard(Me.components)
        Me.BtRapidBulkPosting = New System.Windows.Forms.Button()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BtFind = New RalmeVio.bsBtFind()
        Me.TxPAN = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.TxFirstName = New System.Windows.Forms.TextBox()
        Me.TxLastName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxSSN = New RalmeVio.bsMask.bsSSNTextBox()
        Me.CmInsDependent = New RalmeVio.spCmbInsurance()
        Me.CmInsTertiary = New RalmeVio.spCmbInsurance()
        Me.CmInsSecondary = New RalmeVio.spCmbInsurance()
        Me.CmInsPrimary = New RalmeVio.spCmbInsurance()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtEPayment = New RalmeVio.bsBtEdit()
        Me.BxGrid = New RalmeVio.spBox()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Grid1 = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle28 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle27 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle26 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle25 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle24 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle23 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle22 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle21 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle20 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle19 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle18 = New System.Windows.Forms.DataGridTableStyle()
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
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(439, 614)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 29)
        Me.BtClose.TabIndex = 4
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PcUgol
        '
        Me.PcUgol.Location = New System.Drawing.Point(845, 525)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(16, 16)
        Me.PcUgol.TabIndex = 2
        Me.PcUgol.TabStop = False
        '
        'BtOpen
        '
        Me.BtOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.BtOpen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOpen.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOpen.Hint = ""
        Me.BtOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOpen.Location = New System.Drawing.Point(535, 614)
        Me.BtOpen.Name = "BtOpen"
        Me.BtOpen.Size = New System.Drawing.Size(90, 29)
        Me.BtOpen.TabIndex = 0
        Me.BtOpen.Text = "&Open"
        Me.BtOpen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCheck
        '
        Me.BtCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.BtCheck.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheck.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCheck.Hint = ""
        Me.BtCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheck.Location = New System.Drawing.Point(205, 614)
        Me.BtCheck.Name = "BtCheck"
        Me.BtCheck.Size = New System.Drawing.Size(90, 29)
        Me.BtCheck.TabIndex = 1
        Me.BtCheck.Text = "Chec&k"
        Me.BtCheck.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCreditCard
        '
        Me.BtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.BtCreditCard.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCreditCard.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCreditCard.Hint = ""
        Me.BtCreditCard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCreditCard.Location = New System.Drawing.Point(301, 614)
        Me.BtCreditCard.Name = "BtCreditCard"
        Me.BtCreditCard.Size = New System.Drawing.Size(123, 29)
        Me.BtCreditCard.TabIndex = 3
        Me.BtCreditCard.Text = "Credit Card"
        Me.BtCreditCard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRapidBulkPosting
        '
        Me.BtRapidBulkPosting.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.BtRapidBulkPosting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtRapidBulkPosting.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRapidBulkPosting.ForeColor = System.Drawing.Color.White
        Me.BtRapidBulkPosting.Location = New System.Drawing.Point(535, 614)
        Me.BtRapidBulkPosting.Name = "BtRapidBulkPosting"
        Me.BtRapidBulkPosting.Size = New System.Drawing.Size(170, 29)
        Me.BtRapidBulkPosting.TabIndex = 5
        Me.BtRapidBulkPosting.Text = "Rapid Bulk Posting"
        Me.BtRapidBulkPosting.UseVisualStyleBackColor = False
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.BsGroupBox1.Controls.Add(Me.BtFind)
        Me.BsGroupBox1.Controls.Add(Me.TxPAN)
        Me.BsGroupBox1.Controls.Add(Me.Label4)
        Me.BsGroupBox1.Controls.Add(Me.CmProvider)
        Me.BsGroupBox1.Controls.Add(Me.TxFirstName)
        Me.BsGroupBox1.Controls.Add(Me.TxLastName)
        Me.BsGroupBox1.Controls.Add(Me.Label3)
        Me.BsGroupBox1.Controls.Add(Me.Label2)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.TxSSN)
        Me.BsGroupBox1.Controls.Add(Me.CmInsDependent)
        Me.BsGroupBox1.Controls.Add(Me.CmInsTertiary)
        Me.BsGroupBox1.Controls.Add(Me.CmInsSecondary)
        Me.BsGroupBox1.Controls.Add(Me.CmInsPrimary)
        Me.BsGroupBox1.Controls.Add(Me.Label9)
        Me.BsGroupBox1.Controls.Add(Me.Label8)
        Me.BsGroupBox1.Controls.Add(Me.Label7)
        Me.BsGroupBox1.Controls.Add(Me.Label6)
        Me.BsGroupBox1.Controls.Add(Me.Label5)
        Me.BsGroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsGroupBox1.Location = New System.Drawing.Point(9, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(622, 204)
        Me.BsGroupBox1.TabIndex = 103
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Search Options"
        '
        'BtFind
        '
        Me.BtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtFind.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtFind.Hint = ""
        Me.BtFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind.Location = New System.Drawing.Point(478, 151)
        Me.BtFind.Name = "BtFind"
        Me.BtFind.Size = New System.Drawing.Size(138, 30)
        Me.BtFind.TabIndex = 9
        Me.BtFind.Text = "Find"
        Me.BtFind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxPAN
        '
        Me.TxPAN.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPAN.Location = New System.Drawing.Point(24, 46)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(87, 29)
        Me.TxPAN.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label4.Location = New System.Drawing.Point(3, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 23)
        Me.Label4.TabIndex = 138
        Me.Label4.Text = "PAN:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(257, 151)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(129, 30)
        Me.CmProvider.TabIndex = 3
        '
        'TxFirstName
        '
        Me.TxFirstName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFirstName.Location = New System.Drawing.Point(24, 152)
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(227, 29)
        Me.TxFirstName.TabIndex = 2
        '
        'TxLastName
        '
        Me.TxLastName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxLastName.Location = New System.Drawing.Point(24, 99)
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(227, 29)
        Me.TxLastName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label3.Location = New System.Drawing.Point(241, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 17)
        Me.Label3.TabIndex = 136
        Me.Label3.Text = "Provider:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label2.Location = New System.Drawing.Point(21, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 23)
        Me.Label2.TabIndex = 134
        Me.Label2.Text = "First Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label1.Location = New System.Drawing.Point(21, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 23)
        Me.Label1.TabIndex = 132
        Me.Label1.Text = "Last Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxSSN
        '
        Me.TxSSN.ExcludeMaskFromValue = True
        Me.TxSSN.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSSN.Location = New System.Drawing.Point(120, 48)
        Me.TxSSN.Name = "TxSSN"
        Me.TxSSN.Size = New System.Drawing.Size(131, 29)
        Me.TxSSN.TabIndex = 8
        Me.TxSSN.Text = "000-00-0000"
        Me.TxSSN.Value = ""
        '
        'CmInsDependent
        '
        Me.CmInsDependent.AllowAddItem = False
        Me.CmInsDependent.AllowAllProviders = False
        Me.CmInsDependent.AllowDrop = True
        Me.CmInsDependent.AllowEditItem = False
        Me.CmInsDependent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsDependent.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmInsDependent.FormattingEnabled = True
        Me.CmInsDependent.IntegralHeight = False
        Me.CmInsDependent.IsGreenEmptyAlways = False
        Me.CmInsDependent.IsMandatory = False
        Me.CmInsDependent.Location = New System.Drawing.Point(445, 48)
        Me.CmInsDependent.Name = "CmInsDependent"
        Me.CmInsDependent.Size = New System.Drawing.Size(171, 30)
        Me.CmInsDependent.TabIndex = 7
        '
        'CmInsTertiary
        '
        Me.CmInsTertiary.AllowAddItem = False
        Me.CmInsTertiary.AllowAllProviders = False
        Me.CmInsTertiary.AllowDrop = True
        Me.CmInsTertiary.AllowEditItem = False
        Me.CmInsTertiary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsTertiary.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmInsTertiary.FormattingEnabled = True
        Me.CmInsTertiary.IntegralHeight = False
        Me.CmInsTertiary.IsGreenEmptyAlways = False
        Me.CmInsTertiary.IsMandatory = False
        Me.CmInsTertiary.Location = New System.Drawing.Point(445, 98)
        Me.CmInsTertiary.Name = "CmInsTertiary"
        Me.CmInsTertiary.Size = New System.Drawing.Size(171, 30)
        Me.CmInsTertiary.TabIndex = 6
        '
        'CmInsSecondary
        '
        Me.CmInsSecondary.AllowAddItem = False
        Me.CmInsSecondary.AllowAllProviders = False
        Me.CmInsSecondary.AllowDrop = True
        Me.CmInsSecondary.AllowEditItem = False
        Me.CmInsSecondary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsSecondary.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmInsSecondary.FormattingEnabled = True
        Me.CmInsSecondary.IntegralHeight = False
        Me.CmInsSecondary.IsGreenEmptyAlways = False
        Me.CmInsSecondary.IsMandatory = False
        Me.CmInsSecondary.Location = New System.Drawing.Point(257, 98)
        Me.CmInsSecondary.Name = "CmInsSecondary"
        Me.CmInsSecondary.Size = New System.Drawing.Size(182, 30)
        Me.CmInsSecondary.TabIndex = 5
        '
        'CmInsPrimary
        '
        Me.CmInsPrimary.AllowAddItem = False
        Me.CmInsPrimary.AllowAllProviders = False
        Me.CmInsPrimary.AllowDrop = True
        Me.CmInsPrimary.AllowEditItem = False
        Me.CmInsPrimary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsPrimary.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmInsPrimary.FormattingEnabled = True
        Me.CmInsPrimary.IntegralHeight = False
        Me.CmInsPrimary.IsGreenEmptyAlways = False
        Me.CmInsPrimary.IsMandatory = False
        Me.CmInsPrimary.Location = New System.Drawing.Point(257, 48)
        Me.CmInsPrimary.Name = "CmInsPrimary"
        Me.CmInsPrimary.Size = New System.Drawing.Size(182, 30)
        Me.CmInsPrimary.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label9.Location = New System.Drawing.Point(117, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 23)
        Me.Label9.TabIndex = 130
        Me.Label9.Text = "SSN:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label8.Location = New System.Drawing.Point(442, 78)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 17)
        Me.Label8.TabIndex = 128
        Me.Label8.Text = "Independent:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label7.Location = New System.Drawing.Point(432, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 22)
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "Tertiary:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label6.Location = New System.Drawing.Point(244, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 16)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "Secondary:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!)
        Me.Label5.Location = New System.Drawing.Point(241, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 22)
        Me.Label5.TabIndex = 122
        Me.Label5.Text = "Primary:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtEPayment
        '
        Me.BtEPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.BtEPayment.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEPayment.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEPayment.Hint = ""
        Me.BtEPayment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEPayment.Location = New System.Drawing.Point(18, 614)
        Me.BtEPayment.Name = "BtEPayment"
        Me.BtEPayment.Size = New System.Drawing.Size(171, 29)
        Me.BtEPayment.TabIndex = 2
        Me.BtEPayment.Text = "&Electronic Payment"
        Me.BtEPayment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BxGrid
        '
        Me.BxGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BxGrid.Location = New System.Drawing.Point(2, 222)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(629, 254)
        Me.BxGrid.TabIndex = 0
        Me.BxGrid.TabStop = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.Grid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(2, 222)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Grid1.Size = New System.Drawing.Size(629, 375)
        Me.Grid1.TabIndex = 0
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle28, Me.DataGridTableStyle27, Me.DataGridTableStyle26, Me.DataGridTableStyle25, Me.DataGridTableStyle24, Me.DataGridTableStyle23, Me.DataGridTableStyle22, Me.DataGridTableStyle21, Me.DataGridTableStyle20, Me.DataGridTableStyle19, Me.DataGridTableStyle18, Me.DataGridTableStyle17, Me.DataGridTableStyle16, Me.DataGridTableStyle15, Me.DataGridTableStyle14, Me.DataGridTableStyle13, Me.DataGridTableStyle12, Me.DataGridTableStyle11})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle28
        '
        Me.DataGridTableStyle28.DataGrid = Me.Grid1
        Me.DataGridTableStyle28.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle28.RowHeadersVisible = False
        '
        'DataGridTableStyle27
        '
        Me.DataGridTableStyle27.DataGrid = Me.Grid1
        Me.DataGridTableStyle27.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle27.RowHeadersVisible = False
        '
        'DataGridTableStyle26
        '
        Me.DataGridTableStyle26.DataGrid = Me.Grid1
        Me.DataGridTableStyle26.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle26.RowHeadersVisible = False
        '
        'DataGridTableStyle25
        '
        Me.DataGridTableStyle25.DataGrid = Me.Grid1
        Me.DataGridTableStyle25.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle25.RowHeadersVisible = False
        '
        'DataGridTableStyle24
        '
        Me.DataGridTableStyle24.DataGrid = Me.Grid1
        Me.DataGridTableStyle24.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle24.RowHeadersVisible = False
        '
        'DataGridTableStyle23
        '
        Me.DataGridTableStyle23.DataGrid = Me.Grid1
        Me.DataGridTableStyle23.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle23.RowHeadersVisible = False
        '
        'DataGridTableStyle22
        '
        Me.DataGridTableStyle22.DataGrid = Me.Grid1
        Me.DataGridTableStyle22.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle22.RowHeadersVisible = False
        '
        'DataGridTableStyle21
        '
        Me.DataGridTableStyle21.DataGrid = Me.Grid1
        Me.DataGridTableStyle21.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle21.RowHeadersVisible = False
        '
        'DataGridTableStyle20
        '
        Me.DataGridTableStyle20.DataGrid = Me.Grid1
        Me.DataGridTableStyle20.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle20.RowHeadersVisible = False
        '
        'DataGridTableStyle19
        '
        Me.DataGridTableStyle19.DataGrid = Me.Grid1
        Me.DataGridTableStyle19.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle19.RowHeadersVisible = False
        '
        'DataGridTableStyle18
        '
        Me.DataGridTableStyle18.DataGrid = Me.Grid1
        Me.DataGridTableStyle18.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle18.RowHeadersVisible = False
        '
        'DataGridTableStyle17
        '
        Me.DataGridTableStyle17.DataGrid = Me.Grid1
        Me.DataGridTableStyle17.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle17.RowHeadersVisible = False
        '
        'DataGridTableStyle16
        '
        Me.DataGridTableStyle16.DataGrid = Me.Grid1
        Me.DataGridTableStyle16.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle16.RowHeadersVisible = False
        '
        'DataGridTableStyle15
        '
        Me.DataGridTableStyle15.DataGrid = Me.Grid1
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = False
        '
        'DataGridTableStyle14
        '
        Me.DataGridTableStyle14.DataGrid = Me.Grid1
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = False
        '
        'DataGridTableStyle13
        '
        Me.DataGridTableStyle13.DataGrid = Me.Grid1
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = False
        '
        'DataGridTableStyle12
        '
        Me.DataGridTableStyle12.DataGrid = Me.Grid1
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = False
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Me.Grid1
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.Grid1
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        '
        'DataGridTableStyle9
        '
        Me.DataGridTableStyle9.DataGrid = Me.Grid1
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = False
        '
        'DataGridTableStyle8
        '
        Me.DataGridTableStyle8.DataGrid = Me.Grid1
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        '
        'DataGridTableStyle7
        '
        Me.DataGridTableStyle7.DataGrid = Me.Grid1
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        '
        'DataGridTableStyle6
        '
        Me.DataGridTableStyle6.DataGrid = Me.Grid1
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.Grid1
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.Grid1
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.Grid1
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.Grid1
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'FrPayAdjustments
        '
        Me.AcceptButton = Me.BtFind
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(620, 600)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.BtEPayment)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtRapidBulkPosting)
        Me.Controls.Add(Me.BtCheck)
        Me.Controls.Add(Me.BtOpen)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BxGrid)
        Me.Controls.Add(Me.PcUgol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(620, 500)
        Me.Name = "FrPayAdjustments"
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxPAN As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents TxFirstName As TextBox
    Friend WithEvents TxLastName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxSSN As bsMask.bsSSNTextBox
    Friend WithEvents CmInsDependent As spCmbInsurance
    Friend WithEvents CmInsTertiary As spCmbInsurance
    Friend WithEvents CmInsSecondary As spCmbInsurance
    Friend WithEvents CmInsPrimary As spCmbInsurance
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents BtFind As bsBtFind
    Friend WithEvents BtEPayment As bsBtEdit
    Public WithEvents BxGrid As spBox
    Friend WithEvents DataGridTableStyle1 As DataGridTableStyle
    Friend WithEvents Grid1 As bsDataGrid
    Friend WithEvents DataGridTableStyle3 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle4 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle6 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle9 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle10 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle12 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle13 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle14 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle15 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle16 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle17 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle18 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle19 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle20 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle21 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle22 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle23 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle24 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle25 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle26 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle27 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle28 As DataGridTableStyle
End Class
