<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrClaims
    Inherits RalmeVio.bsFormRf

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

    Public WithEvents BtEdit As bsBtEdit
    Public WithEvents BtDelete As bsBtDelete
    Public WithEvents BtAdd As bsBtAdd
    Public WithEvents BtClose As bsBtClose
    Friend WithEvents Grid1 As bsDataGrid


    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle

    Friend WithEvents BtRepeatProc As RalmeVio.bsBtRepProc
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents TxLastName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxPAN As System.Windows.Forms.TextBox
    Friend WithEvents CmInsDependent As RalmeVio.spCmbInsurance
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmInsTertiary As RalmeVio.spCmbInsurance
    Friend WithEvents CmInsSecondary As RalmeVio.spCmbInsurance
    Friend WithEvents TxFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmInsPrimary As RalmeVio.spCmbInsurance
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle9 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtFind As RalmeVio.bsBtFind
    Friend WithEvents TxClaimsTo As bsMask.bsDateTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxClaimsFrom As bsMask.bsDateTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle12 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle13 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle14 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle15 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle16 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle17 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle18 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtExcel As RalmeVio.BtZentevel
    Friend WithEvents DataGridTableStyle19 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle20 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ChIsClosedClaims As RalmeVio.BsCheckBox
    Friend WithEvents DataGridTableStyle21 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtRepeatMonth As RalmeVio.bsBtRepProc
    Friend WithEvents DataGridTableStyle22 As System.Windows.Forms.DataGridTableStyle

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClaims))
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Grid1 = New RalmeVio.bsDataGrid()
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
        Me.BtRepeatProc = New RalmeVio.bsBtRepProc()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChIsClosedClaims = New RalmeVio.BsCheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BtFind = New RalmeVio.bsBtFind()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.TxClaimsTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxLastName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxPAN = New System.Windows.Forms.TextBox()
        Me.CmInsDependent = New RalmeVio.spCmbInsurance()
        Me.TxClaimsFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmInsTertiary = New RalmeVio.spCmbInsurance()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmInsSecondary = New RalmeVio.spCmbInsurance()
        Me.TxFirstName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmInsPrimary = New RalmeVio.spCmbInsurance()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtExcel = New RalmeVio.BtZentevel()
        Me.BtRepeatMonth = New RalmeVio.bsBtRepProc()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtEdit
        '
        Me.BtEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(10, 451)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 5
        Me.BtEdit.Text = "&Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(200, 451)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 7
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(105, 451)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(96, 25)
        Me.BtAdd.TabIndex = 6
        Me.BtAdd.Text = "Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(675, 451)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(3, 16)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(749, 283)
        Me.Grid1.TabIndex = 1
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle22, Me.DataGridTableStyle21, Me.DataGridTableStyle20, Me.DataGridTableStyle19, Me.DataGridTableStyle18, Me.DataGridTableStyle17, Me.DataGridTableStyle16, Me.DataGridTableStyle15, Me.DataGridTableStyle14, Me.DataGridTableStyle13, Me.DataGridTableStyle12, Me.DataGridTableStyle11, Me.DataGridTableStyle10, Me.DataGridTableStyle9, Me.DataGridTableStyle8, Me.DataGridTableStyle7, Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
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
        'BtRepeatProc
        '
        Me.BtRepeatProc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtRepeatProc.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRepeatProc.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRepeatProc.Hint = ""
        Me.BtRepeatProc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRepeatProc.Location = New System.Drawing.Point(296, 451)
        Me.BtRepeatProc.Name = "BtRepeatProc"
        Me.BtRepeatProc.Size = New System.Drawing.Size(114, 25)
        Me.BtRepeatProc.TabIndex = 91
        Me.BtRepeatProc.Text = "Repeat Claim"
        Me.BtRepeatProc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Grid1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 143)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(755, 302)
        Me.GroupBox1.TabIndex = 92
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChIsClosedClaims)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.BtFind)
        Me.GroupBox2.Controls.Add(Me.CmProvider)
        Me.GroupBox2.Controls.Add(Me.TxClaimsTo)
        Me.GroupBox2.Controls.Add(Me.TxLastName)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TxPAN)
        Me.GroupBox2.Controls.Add(Me.CmInsDependent)
        Me.GroupBox2.Controls.Add(Me.TxClaimsFrom)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CmInsTertiary)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CmInsSecondary)
        Me.GroupBox2.Controls.Add(Me.TxFirstName)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.CmInsPrimary)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(750, 125)
        Me.GroupBox2.TabIndex = 93
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Claims Search"
        '
        'ChIsClosedClaims
        '
        Me.ChIsClosedClaims.AutoSize = True
        Me.ChIsClosedClaims.Location = New System.Drawing.Point(469, 71)
        Me.ChIsClosedClaims.Name = "ChIsClosedClaims"
        Me.ChIsClosedClaims.Size = New System.Drawing.Size(129, 17)
        Me.ChIsClosedClaims.TabIndex = 114
        Me.ChIsClosedClaims.Text = "Include Closed Claims"
        Me.ChIsClosedClaims.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(253, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 113
        Me.Label8.Text = "Indep.:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtFind
        '
        Me.BtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtFind.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind.Hint = ""
        Me.BtFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind.Location = New System.Drawing.Point(469, 92)
        Me.BtFind.Name = "BtFind"
        Me.BtFind.Size = New System.Drawing.Size(134, 25)
        Me.BtFind.TabIndex = 10
        Me.BtFind.Text = "&Find"
        Me.BtFind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.CmProvider.Location = New System.Drawing.Point(73, 96)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(151, 21)
        Me.CmProvider.TabIndex = 3
        '
        'TxClaimsTo
        '
        Me.TxClaimsTo.ExcludeMaskFromValue = False
        Me.TxClaimsTo.IsGreenEmptyAlways = False
        Me.TxClaimsTo.IsMandatory = False
        Me.TxClaimsTo.Location = New System.Drawing.Point(585, 42)
        Me.TxClaimsTo.Name = "TxClaimsTo"
        Me.TxClaimsTo.Size = New System.Drawing.Size(81, 20)
        Me.TxClaimsTo.TabIndex = 9
        Me.TxClaimsTo.Text = "  /  /    "
        Me.TxClaimsTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxLastName
        '
        Me.TxLastName.Location = New System.Drawing.Point(73, 44)
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(151, 20)
        Me.TxLastName.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(553, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.Label4.TabIndex = 110
        Me.Label4.Text = "To:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(35, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 13)
        Me.Label10.TabIndex = 111
        Me.Label10.Text = "PAN:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPAN
        '
        Me.TxPAN.Location = New System.Drawing.Point(73, 18)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(111, 20)
        Me.TxPAN.TabIndex = 0
        '
        'CmInsDependent
        '
        Me.CmInsDependent.AllowAddItem = False
        Me.CmInsDependent.AllowAllProviders = False
        Me.CmInsDependent.AllowDrop = True
        Me.CmInsDependent.AllowEditItem = False
        Me.CmInsDependent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsDependent.FormattingEnabled = True
        Me.CmInsDependent.IntegralHeight = False
        Me.CmInsDependent.IsGreenEmptyAlways = False
        Me.CmInsDependent.IsMandatory = False
        Me.CmInsDependent.Location = New System.Drawing.Point(297, 96)
        Me.CmInsDependent.Name = "CmInsDependent"
        Me.CmInsDependent.Size = New System.Drawing.Size(151, 21)
        Me.CmInsDependent.TabIndex = 7
        '
        'TxClaimsFrom
        '
        Me.TxClaimsFrom.ExcludeMaskFromValue = False
        Me.TxClaimsFrom.IsGreenEmptyAlways = False
        Me.TxClaimsFrom.IsMandatory = False
        Me.TxClaimsFrom.Location = New System.Drawing.Point(469, 42)
        Me.TxClaimsFrom.Name = "TxClaimsFrom"
        Me.TxClaimsFrom.Size = New System.Drawing.Size(81, 20)
        Me.TxClaimsFrom.TabIndex = 8
        Me.TxClaimsFrom.Text = "  /  /    "
        Me.TxClaimsFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "First Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmInsTertiary
        '
        Me.CmInsTertiary.AllowAddItem = False
        Me.CmInsTertiary.AllowAllProviders = False
        Me.CmInsTertiary.AllowDrop = True
        Me.CmInsTertiary.AllowEditItem = False
        Me.CmInsTertiary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsTertiary.FormattingEnabled = True
        Me.CmInsTertiary.IntegralHeight = False
        Me.CmInsTertiary.IsGreenEmptyAlways = False
        Me.CmInsTertiary.IsMandatory = False
        Me.CmInsTertiary.Location = New System.Drawing.Point(297, 70)
        Me.CmInsTertiary.Name = "CmInsTertiary"
        Me.CmInsTertiary.Size = New System.Drawing.Size(151, 21)
        Me.CmInsTertiary.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(466, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 108
        Me.Label9.Text = "Claims Date from:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Last Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmInsSecondary
        '
        Me.CmInsSecondary.AllowAddItem = False
        Me.CmInsSecondary.AllowAllProviders = False
        Me.CmInsSecondary.AllowDrop = True
        Me.CmInsSecondary.AllowEditItem = False
        Me.CmInsSecondary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsSecondary.FormattingEnabled = True
        Me.CmInsSecondary.IntegralHeight = False
        Me.CmInsSecondary.IsGreenEmptyAlways = False
        Me.CmInsSecondary.IsMandatory = False
        Me.CmInsSecondary.Location = New System.Drawing.Point(297, 43)
        Me.CmInsSecondary.Name = "CmInsSecondary"
        Me.CmInsSecondary.Size = New System.Drawing.Size(151, 21)
        Me.CmInsSecondary.TabIndex = 5
        '
        'TxFirstName
        '
        Me.TxFirstName.Location = New System.Drawing.Point(73, 71)
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(151, 20)
        Me.TxFirstName.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(246, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Tertiary:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmInsPrimary
        '
        Me.CmInsPrimary.AllowAddItem = False
        Me.CmInsPrimary.AllowAllProviders = False
        Me.CmInsPrimary.AllowDrop = True
        Me.CmInsPrimary.AllowEditItem = False
        Me.CmInsPrimary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsPrimary.FormattingEnabled = True
        Me.CmInsPrimary.IntegralHeight = False
        Me.CmInsPrimary.IsGreenEmptyAlways = False
        Me.CmInsPrimary.IsMandatory = False
        Me.CmInsPrimary.Location = New System.Drawing.Point(297, 17)
        Me.CmInsPrimary.Name = "CmInsPrimary"
        Me.CmInsPrimary.Size = New System.Drawing.Size(151, 21)
        Me.CmInsPrimary.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 97
        Me.Label3.Text = "Provider:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(230, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 101
        Me.Label6.Text = "Secondary:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(249, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 99
        Me.Label5.Text = "Primary:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtExcel
        '
        Me.BtExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtExcel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtExcel.Hint = ""
        Me.BtExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtExcel.Location = New System.Drawing.Point(537, 451)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(132, 25)
        Me.BtExcel.TabIndex = 94
        Me.BtExcel.Text = "Export to Excel"
        Me.BtExcel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRepeatMonth
        '
        Me.BtRepeatMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtRepeatMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRepeatMonth.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRepeatMonth.Hint = ""
        Me.BtRepeatMonth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRepeatMonth.Location = New System.Drawing.Point(416, 451)
        Me.BtRepeatMonth.Name = "BtRepeatMonth"
        Me.BtRepeatMonth.Size = New System.Drawing.Size(115, 25)
        Me.BtRepeatMonth.TabIndex = 95
        Me.BtRepeatMonth.Text = "Repeat Month"
        Me.BtRepeatMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrClaims
        '
        Me.AcceptButton = Me.BtFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(1010, 488)
        Me.Controls.Add(Me.BtRepeatMonth)
        Me.Controls.Add(Me.BtExcel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtRepeatProc)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrClaims"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
