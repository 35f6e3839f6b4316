<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrPatient
    Inherits bsFormRf

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPatient))
        Me.BtCopy = New RalmeVio.bsBtCopy()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Grid1 = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle35 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle34 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle33 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle32 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle31 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle30 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle29 = New System.Windows.Forms.DataGridTableStyle()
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
        Me.ChIncludeRetire = New RalmeVio.BsCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxDOB = New RalmeVio.bsMask.bsDateTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxSSN = New RalmeVio.bsMask.bsSSNTextBox()
        Me.CmInsDependent = New RalmeVio.spCmbInsurance()
        Me.CmInsTertiary = New RalmeVio.spCmbInsurance()
        Me.CmInsSecondary = New RalmeVio.spCmbInsurance()
        Me.CmInsPrimary = New RalmeVio.spCmbInsurance()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxPAN = New System.Windows.Forms.TextBox()
        Me.TxFirstName = New System.Windows.Forms.TextBox()
        Me.TxLastName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtFind = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCopy
        '
        Me.BtCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCopy.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCopy.Hint = ""
        Me.BtCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCopy.Location = New System.Drawing.Point(303, 677)
        Me.BtCopy.Name = "BtCopy"
        Me.BtCopy.Size = New System.Drawing.Size(90, 25)
        Me.BtCopy.TabIndex = 5
        Me.BtCopy.Text = "Copy"
        Me.BtCopy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(561, 677)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 6
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(110, 677)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 3
        Me.BtAdd.Text = "&Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(207, 677)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 4
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEdit
        '
        Me.BtEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(15, 677)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 2
        Me.BtEdit.Text = "&Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Grid1.Size = New System.Drawing.Size(635, 385)
        Me.Grid1.TabIndex = 0
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle35, Me.DataGridTableStyle34, Me.DataGridTableStyle33, Me.DataGridTableStyle32, Me.DataGridTableStyle31, Me.DataGridTableStyle30, Me.DataGridTableStyle29, Me.DataGridTableStyle28, Me.DataGridTableStyle27, Me.DataGridTableStyle26, Me.DataGridTableStyle25, Me.DataGridTableStyle24, Me.DataGridTableStyle23, Me.DataGridTableStyle22, Me.DataGridTableStyle21, Me.DataGridTableStyle20, Me.DataGridTableStyle19, Me.DataGridTableStyle18, Me.DataGridTableStyle17, Me.DataGridTableStyle16, Me.DataGridTableStyle15, Me.DataGridTableStyle14, Me.DataGridTableStyle13, Me.DataGridTableStyle12, Me.DataGridTableStyle11, Me.DataGridTableStyle10, Me.DataGridTableStyle9, Me.DataGridTableStyle8, Me.DataGridTableStyle7, Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle35
        '
        Me.DataGridTableStyle35.DataGrid = Me.Grid1
        Me.DataGridTableStyle35.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle35.RowHeadersVisible = False
        '
        'DataGridTableStyle34
        '
        Me.DataGridTableStyle34.DataGrid = Me.Grid1
        Me.DataGridTableStyle34.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle34.RowHeadersVisible = False
        '
        'DataGridTableStyle33
        '
        Me.DataGridTableStyle33.DataGrid = Me.Grid1
        Me.DataGridTableStyle33.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle33.RowHeadersVisible = False
        '
        'DataGridTableStyle32
        '
        Me.DataGridTableStyle32.DataGrid = Me.Grid1
        Me.DataGridTableStyle32.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle32.RowHeadersVisible = False
        '
        'DataGridTableStyle31
        '
        Me.DataGridTableStyle31.DataGrid = Me.Grid1
        Me.DataGridTableStyle31.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle31.RowHeadersVisible = False
        '
        'DataGridTableStyle30
        '
        Me.DataGridTableStyle30.DataGrid = Me.Grid1
        Me.DataGridTableStyle30.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle30.RowHeadersVisible = False
        '
        'DataGridTableStyle29
        '
        Me.DataGridTableStyle29.DataGrid = Me.Grid1
        Me.DataGridTableStyle29.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle29.RowHeadersVisible = False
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
        'ChIncludeRetire
        '
        Me.ChIncludeRetire.AutoSize = True
        Me.ChIncludeRetire.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChIncludeRetire.Location = New System.Drawing.Point(17, 182)
        Me.ChIncludeRetire.Name = "ChIncludeRetire"
        Me.ChIncludeRetire.Size = New System.Drawing.Size(169, 20)
        Me.ChIncludeRetire.TabIndex = 10
        Me.ChIncludeRetire.Text = "Search Inactive Patients"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Grid1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 298)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(641, 364)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(320, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 17)
        Me.Label12.TabIndex = 110
        Me.Label12.Text = "Entry Date"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxDate.IsGreenEmptyAlways = False
        Me.TxDate.IsMandatory = False
        Me.TxDate.Location = New System.Drawing.Point(323, 187)
        Me.TxDate.MaxLength = 30
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New System.Drawing.Size(89, 29)
        Me.TxDate.TabIndex = 10
        Me.TxDate.Text = "  /  /    "
        Me.TxDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxDOB
        '
        Me.TxDOB.ExcludeMaskFromValue = False
        Me.TxDOB.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxDOB.IsGreenEmptyAlways = False
        Me.TxDOB.IsMandatory = False
        Me.TxDOB.Location = New System.Drawing.Point(228, 187)
        Me.TxDOB.MaxLength = 30
        Me.TxDOB.Name = "TxDOB"
        Me.TxDOB.Size = New System.Drawing.Size(89, 29)
        Me.TxDOB.TabIndex = 9
        Me.TxDOB.Text = "  /  /    "
        Me.TxDOB.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(222, 167)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 17)
        Me.Label11.TabIndex = 109
        Me.Label11.Text = "Date of Birth"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxSSN
        '
        Me.TxSSN.ExcludeMaskFromValue = True
        Me.TxSSN.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSSN.Location = New System.Drawing.Point(438, 135)
        Me.TxSSN.Name = "TxSSN"
        Me.TxSSN.Size = New System.Drawing.Size(187, 29)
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
        Me.CmInsDependent.Location = New System.Drawing.Point(225, 135)
        Me.CmInsDependent.Name = "CmInsDependent"
        Me.CmInsDependent.Size = New System.Drawing.Size(187, 30)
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
        Me.CmInsTertiary.Location = New System.Drawing.Point(434, 82)
        Me.CmInsTertiary.Name = "CmInsTertiary"
        Me.CmInsTertiary.Size = New System.Drawing.Size(191, 30)
        Me.CmInsTertiary.TabIndex = 5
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
        Me.CmInsSecondary.Location = New System.Drawing.Point(225, 82)
        Me.CmInsSecondary.Name = "CmInsSecondary"
        Me.CmInsSecondary.Size = New System.Drawing.Size(187, 30)
        Me.CmInsSecondary.TabIndex = 4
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
        Me.CmInsPrimary.Location = New System.Drawing.Point(17, 82)
        Me.CmInsPrimary.Name = "CmInsPrimary"
        Me.CmInsPrimary.Size = New System.Drawing.Size(187, 30)
        Me.CmInsPrimary.TabIndex = 3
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
        Me.CmProvider.Location = New System.Drawing.Point(17, 135)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(187, 30)
        Me.CmProvider.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(442, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 17)
        Me.Label10.TabIndex = 108
        Me.Label10.Text = "SSN"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPAN
        '
        Me.TxPAN.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPAN.Location = New System.Drawing.Point(17, 30)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(187, 29)
        Me.TxPAN.TabIndex = 0
        '
        'TxFirstName
        '
        Me.TxFirstName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFirstName.Location = New System.Drawing.Point(434, 30)
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(189, 29)
        Me.TxFirstName.TabIndex = 2
        '
        'TxLastName
        '
        Me.TxLastName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxLastName.Location = New System.Drawing.Point(225, 30)
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(187, 29)
        Me.TxLastName.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 17)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "PAN"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(222, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 17)
        Me.Label8.TabIndex = 102
        Me.Label8.Text = "Independent"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(435, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 17)
        Me.Label7.TabIndex = 101
        Me.Label7.Text = "Tertiary"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(222, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 17)
        Me.Label6.TabIndex = 100
        Me.Label6.Text = "Secondary"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 17)
        Me.Label5.TabIndex = 99
        Me.Label5.Text = "Primary"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 17)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Provider"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(435, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 17)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "First Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(222, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 17)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Last Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(670, 43)
        Me.Panel1.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(12, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(139, 25)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Patient Search"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel2.Controls.Add(Me.BtFind)
        Me.Panel2.Controls.Add(Me.ChIncludeRetire)
        Me.Panel2.Controls.Add(Me.CmInsDependent)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.TxDate)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.TxDOB)
        Me.Panel2.Controls.Add(Me.TxFirstName)
        Me.Panel2.Controls.Add(Me.TxLastName)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.TxSSN)
        Me.Panel2.Controls.Add(Me.TxPAN)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.CmInsPrimary)
        Me.Panel2.Controls.Add(Me.CmProvider)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.CmInsSecondary)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.CmInsTertiary)
        Me.Panel2.Location = New System.Drawing.Point(15, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(633, 234)
        Me.Panel2.TabIndex = 1
        '
        'BtFind
        '
        Me.BtFind.BackColor = System.Drawing.SystemColors.Highlight
        Me.BtFind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtFind.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtFind.ForeColor = System.Drawing.Color.White
        Me.BtFind.Location = New System.Drawing.Point(504, 181)
        Me.BtFind.Name = "BtFind"
        Me.BtFind.Size = New System.Drawing.Size(121, 35)
        Me.BtFind.TabIndex = 11
        Me.BtFind.Text = "Find"
        Me.BtFind.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FrPatient
        '
        Me.AcceptButton = Me.BtFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(667, 706)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtCopy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(842, 720)
        Me.Name = "FrPatient"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ChIncludeRetire As RalmeVio.BsCheckBox
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle9 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle12 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle13 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle14 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle15 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle16 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle17 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxLastName As System.Windows.Forms.TextBox
    Friend WithEvents TxFirstName As System.Windows.Forms.TextBox
    Friend WithEvents TxPAN As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxSSN As RalmeVio.bsMask.bsSSNTextBox
    Friend WithEvents CmInsDependent As RalmeVio.spCmbInsurance
    Friend WithEvents CmInsTertiary As RalmeVio.spCmbInsurance
    Friend WithEvents CmInsSecondary As RalmeVio.spCmbInsurance
    Friend WithEvents CmInsPrimary As RalmeVio.spCmbInsurance
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents DataGridTableStyle18 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle19 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle20 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle21 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle22 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxDOB As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents DataGridTableStyle23 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle24 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle25 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle26 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle27 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle28 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents TxDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents DataGridTableStyle29 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle30 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle31 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle32 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BtFind As System.Windows.Forms.Button
    Private WithEvents ChWorkersCompOnly As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridTableStyle33 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle34 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle35 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtCopy As RalmeVio.bsBtCopy
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents BtEdit As RalmeVio.bsBtEdit
    Friend WithEvents Grid1 As RalmeVio.bsDataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
End Class
