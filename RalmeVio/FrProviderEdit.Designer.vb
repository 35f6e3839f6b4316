Partial Class FrProviderEdit

  Private components As System.ComponentModel.IContainer

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

#Region " Windows Form Designer generated code "

  'This call is required by the Windows Form Designer.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProviderEdit))
    Me.BtCancel = New RalmeVio.bsBtCancel()
    Me.BtSave = New RalmeVio.bsBtSave()
    Me.TxLastName = New RalmeVio.bsTextbox()
    Me.Lb2 = New RalmeVio.BsLabel()
    Me.TxMiddleName = New RalmeVio.bsTextbox()
    Me.Label2 = New RalmeVio.BsLabel()
    Me.TxFirstName = New RalmeVio.bsTextbox()
    Me.Label1 = New RalmeVio.BsLabel()
    Me.Label9 = New RalmeVio.BsLabel()
    Me.Label8 = New RalmeVio.BsLabel()
    Me.Label7 = New RalmeVio.BsLabel()
    Me.Label6 = New RalmeVio.BsLabel()
    Me.TxAddress1 = New RalmeVio.bsTextbox()
    Me.Label4 = New RalmeVio.BsLabel()
    Me.TxCity = New RalmeVio.bsTextbox()
    Me.Label3 = New RalmeVio.BsLabel()
    Me.TxLicense = New RalmeVio.bsTextbox()
    Me.Label16 = New RalmeVio.BsLabel()
    Me.TxTaxID = New RalmeVio.bsTextbox()
    Me.Label14 = New RalmeVio.BsLabel()
    Me.TxCode = New RalmeVio.bsTextbox()
    Me.Label13 = New RalmeVio.BsLabel()
    Me.CmStates = New RalmeVio.spCmbStates()
    Me.TxAddress2 = New RalmeVio.bsTextbox()
    Me.Label10 = New RalmeVio.BsLabel()
    Me.TxPhone = New RalmeVio.bsMask.bsTxPhoneExt()
    Me.TxFax = New RalmeVio.bsMask.bsTxPhone()
    Me.TxCell = New RalmeVio.bsMask.bsTxPhone()
    Me.RbSSN = New RalmeVio.BsRadioButton()
    Me.RbEIN = New RalmeVio.BsRadioButton()
    Me.TxZip = New RalmeVio.spLookUpZipCodeControl()
    Me.LbTitle = New RalmeVio.BsLabel()
    Me.TxTitle = New RalmeVio.bsTextbox()
    Me.TxRate = New RalmeVio.bsMask.bsDecimalTextBox()
    Me.BsLabel1 = New RalmeVio.BsLabel()
    Me.TxUPIN = New RalmeVio.bsTextbox()
    Me.Label5 = New RalmeVio.BsLabel()
    Me.CmServTp = New RalmeVio.spCmbServTp()
    Me.Label11 = New RalmeVio.BsLabel()
    Me.TxProvNPI = New RalmeVio.bsTextbox()
    Me.LbNPI = New RalmeVio.BsLabel()
    Me.BsLabel11 = New RalmeVio.BsLabel()
    Me.TxName33 = New RalmeVio.bsTextbox()
    Me.TxTaxonomy = New RalmeVio.bsTextbox()
    Me.LbTaxonomy = New RalmeVio.BsLabel()
    Me.CmEnity = New System.Windows.Forms.ComboBox()
    Me.BsLabel12 = New RalmeVio.BsLabel()
    Me.TxBillNPI = New RalmeVio.bsTextbox()
    Me.LbBillNPI = New RalmeVio.BsLabel()
    Me.Grid1 = New RalmeVio.bsDataGrid()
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
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
    Me.BtDelete = New RalmeVio.bsBtDelete()
    Me.BtAdd = New RalmeVio.bsBtAdd()
    Me.TxSiteId = New RalmeVio.bsTextbox()
    Me.BsLabel2 = New RalmeVio.BsLabel()
    Me.TxPercent = New RalmeVio.bsMask.bsDecimalTextBox()
    Me.BsLabel3 = New RalmeVio.BsLabel()
    Me.CmFacility = New RalmeVio.spCmbFacility()
    Me.BsLabel4 = New RalmeVio.BsLabel()
    Me.TxClaimProvCode = New RalmeVio.bsTextbox()
    Me.BsLabel5 = New RalmeVio.BsLabel()
    Me.ChCompany = New RalmeVio.BsCheckBox()
    Me.LbCommercial = New System.Windows.Forms.Label()
    Me.TxCommercial = New System.Windows.Forms.TextBox()
    Me.BsLabel6 = New RalmeVio.BsLabel()
    Me.CmPhysSpecialty = New RalmeVio.spCmbPhysSpecialty()
    Me.TxCliaId = New RalmeVio.bsTextbox()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.TxCompany = New RalmeVio.bsTextbox()
    Me.BsLabel7 = New RalmeVio.BsLabel()
    Me.TxBillTaxonomy = New RalmeVio.bsTextbox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.BsTabControl1 = New RalmeVio.bsTabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.ChIsAPI = New RalmeVio.BsCheckBox()
    Me.TabPage4 = New System.Windows.Forms.TabPage()
    Me.BsLabel15 = New RalmeVio.BsLabel()
    Me.BsLabel16 = New RalmeVio.BsLabel()
    Me.BsLabel17 = New RalmeVio.BsLabel()
    Me.CmP2States = New RalmeVio.spCmbStates()
    Me.TxP2ZipCode = New RalmeVio.spLookUpZipCodeControl()
    Me.TxP2Address = New RalmeVio.bsTextbox()
    Me.TxP2City = New RalmeVio.bsTextbox()
    Me.BsLabel18 = New RalmeVio.BsLabel()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.BsLabel8 = New RalmeVio.BsLabel()
    Me.BsLabel9 = New RalmeVio.BsLabel()
    Me.BsLabel10 = New RalmeVio.BsLabel()
    Me.BsLabel13 = New RalmeVio.BsLabel()
    Me.CmPStates = New RalmeVio.spCmbStates()
    Me.TxPZip = New RalmeVio.spLookUpZipCodeControl()
    Me.TxPAddress = New RalmeVio.bsTextbox()
    Me.TxPCity = New RalmeVio.bsTextbox()
    Me.BsLabel14 = New RalmeVio.BsLabel()
    Me.TabPage3 = New System.Windows.Forms.TabPage()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.BsTabControl1.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.TabPage4.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.TabPage3.SuspendLayout()
    Me.SuspendLayout()
    '
    'BtCancel
    '
    Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtCancel.Hint = ""
    Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtCancel.Location = New System.Drawing.Point(506, 419)
    Me.BtCancel.Name = "BtCancel"
    Me.BtCancel.Size = New System.Drawing.Size(90, 25)
    Me.BtCancel.TabIndex = 92
    Me.BtCancel.Text = "&Cancel"
    Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtSave
    '
    Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtSave.Hint = ""
    Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtSave.Location = New System.Drawing.Point(411, 419)
    Me.BtSave.Name = "BtSave"
    Me.BtSave.Size = New System.Drawing.Size(90, 25)
    Me.BtSave.TabIndex = 91
    Me.BtSave.Text = "&Save"
    Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxLastName
    '
    Me.TxLastName.IsGreenEmptyAlways = False
    Me.TxLastName.IsMandatory = False
    Me.TxLastName.Location = New System.Drawing.Point(71, 41)
    Me.TxLastName.MaxLength = 30
    Me.TxLastName.Name = "TxLastName"
    Me.TxLastName.Size = New System.Drawing.Size(130, 20)
    Me.TxLastName.TabIndex = 4
    '
    'Lb2
    '
    Me.Lb2.Location = New System.Drawing.Point(6, 41)
    Me.Lb2.Name = "Lb2"
    Me.Lb2.Size = New System.Drawing.Size(65, 20)
    Me.Lb2.TabIndex = 0
    Me.Lb2.Text = "Last Name:"
    Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxMiddleName
    '
    Me.TxMiddleName.IsGreenEmptyAlways = False
    Me.TxMiddleName.IsMandatory = False
    Me.TxMiddleName.Location = New System.Drawing.Point(484, 41)
    Me.TxMiddleName.MaxLength = 30
    Me.TxMiddleName.Name = "TxMiddleName"
    Me.TxMiddleName.Size = New System.Drawing.Size(20, 20)
    Me.TxMiddleName.TabIndex = 7
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(448, 42)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(30, 20)
    Me.Label2.TabIndex = 6
    Me.Label2.Text = "MI:"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxFirstName
    '
    Me.TxFirstName.IsGreenEmptyAlways = False
    Me.TxFirstName.IsMandatory = False
    Me.TxFirstName.Location = New System.Drawing.Point(312, 42)
    Me.TxFirstName.MaxLength = 30
    Me.TxFirstName.Name = "TxFirstName"
    Me.TxFirstName.Size = New System.Drawing.Size(130, 20)
    Me.TxFirstName.TabIndex = 5
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(241, 40)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(65, 20)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "First Name:"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label9
    '
    Me.Label9.Location = New System.Drawing.Point(357, 126)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(40, 20)
    Me.Label9.TabIndex = 0
    Me.Label9.Text = "Cell:"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(222, 126)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(30, 20)
    Me.Label8.TabIndex = 0
    Me.Label8.Text = "Fax:"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(7, 125)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(50, 20)
    Me.Label7.TabIndex = 0
    Me.Label7.Text = "Phone:"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(282, 66)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(30, 20)
    Me.Label6.TabIndex = 0
    Me.Label6.Text = "Zip:"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxAddress1
    '
    Me.TxAddress1.IsGreenEmptyAlways = False
    Me.TxAddress1.IsMandatory = False
    Me.TxAddress1.Location = New System.Drawing.Point(72, 66)
    Me.TxAddress1.MaxLength = 30
    Me.TxAddress1.Name = "TxAddress1"
    Me.TxAddress1.Size = New System.Drawing.Size(190, 20)
    Me.TxAddress1.TabIndex = 34
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(282, 91)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(30, 20)
    Me.Label4.TabIndex = 0
    Me.Label4.Text = "City:"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxCity
    '
    Me.TxCity.IsGreenEmptyAlways = False
    Me.TxCity.IsMandatory = False
    Me.TxCity.Location = New System.Drawing.Point(317, 91)
    Me.TxCity.MaxLength = 30
    Me.TxCity.Name = "TxCity"
    Me.TxCity.Size = New System.Drawing.Size(135, 20)
    Me.TxCity.TabIndex = 37
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(7, 66)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(55, 20)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Address:"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxLicense
    '
    Me.TxLicense.IsGreenEmptyAlways = False
    Me.TxLicense.IsMandatory = False
    Me.TxLicense.Location = New System.Drawing.Point(71, 141)
    Me.TxLicense.MaxLength = 30
    Me.TxLicense.Name = "TxLicense"
    Me.TxLicense.Size = New System.Drawing.Size(100, 20)
    Me.TxLicense.TabIndex = 19
    '
    'Label16
    '
    Me.Label16.Location = New System.Drawing.Point(6, 141)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(65, 20)
    Me.Label16.TabIndex = 0
    Me.Label16.Text = "License #:"
    Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxTaxID
    '
    Me.TxTaxID.IsGreenEmptyAlways = False
    Me.TxTaxID.IsMandatory = False
    Me.TxTaxID.Location = New System.Drawing.Point(312, 67)
    Me.TxTaxID.MaxLength = 30
    Me.TxTaxID.Name = "TxTaxID"
    Me.TxTaxID.Size = New System.Drawing.Size(100, 20)
    Me.TxTaxID.TabIndex = 9
    '
    'Label14
    '
    Me.Label14.Location = New System.Drawing.Point(241, 64)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(65, 20)
    Me.Label14.TabIndex = 0
    Me.Label14.Text = "Tax ID:"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TxCode
    '
    Me.TxCode.IsGreenEmptyAlways = False
    Me.TxCode.IsMandatory = False
    Me.TxCode.Location = New System.Drawing.Point(71, 16)
    Me.TxCode.MaxLength = 30
    Me.TxCode.Name = "TxCode"
    Me.TxCode.Size = New System.Drawing.Size(60, 20)
    Me.TxCode.TabIndex = 0
    '
    'Label13
    '
    Me.Label13.Location = New System.Drawing.Point(6, 16)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(65, 20)
    Me.Label13.TabIndex = 0
    Me.Label13.Text = "ID Code:"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmStates
    '
    Me.CmStates.AllowAddItem = False
    Me.CmStates.AllowAllProviders = False
    Me.CmStates.AllowDrop = True
    Me.CmStates.AllowEditItem = False
    Me.CmStates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmStates.IntegralHeight = False
    Me.CmStates.IsGreenEmptyAlways = False
    Me.CmStates.IsMandatory = False
    Me.CmStates.Location = New System.Drawing.Point(517, 91)
    Me.CmStates.Name = "CmStates"
    Me.CmStates.Size = New System.Drawing.Size(50, 21)
    Me.CmStates.TabIndex = 38
    '
    'TxAddress2
    '
    Me.TxAddress2.IsGreenEmptyAlways = False
    Me.TxAddress2.IsMandatory = False
    Me.TxAddress2.Location = New System.Drawing.Point(72, 91)
    Me.TxAddress2.MaxLength = 30
    Me.TxAddress2.Name = "TxAddress2"
    Me.TxAddress2.Size = New System.Drawing.Size(190, 20)
    Me.TxAddress2.TabIndex = 35
    '
    'Label10
    '
    Me.Label10.Location = New System.Drawing.Point(472, 91)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(40, 20)
    Me.Label10.TabIndex = 0
    Me.Label10.Text = "State:"
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxPhone
    '
    Me.TxPhone.ExcludeMaskFromValue = False
    Me.TxPhone.Location = New System.Drawing.Point(72, 126)
    Me.TxPhone.Name = "TxPhone"
    Me.TxPhone.Size = New System.Drawing.Size(135, 20)
    Me.TxPhone.TabIndex = 40
    Me.TxPhone.Text = "(   )    -     ext      "
    Me.TxPhone.Value = ""
    '
    'TxFax
    '
    Me.TxFax.ExcludeMaskFromValue = False
    Me.TxFax.Location = New System.Drawing.Point(257, 126)
    Me.TxFax.Name = "TxFax"
    Me.TxFax.Size = New System.Drawing.Size(85, 20)
    Me.TxFax.TabIndex = 42
    Me.TxFax.Text = "(   )    -    "
    Me.TxFax.Value = ""
    '
    'TxCell
    '
    Me.TxCell.ExcludeMaskFromValue = False
    Me.TxCell.Location = New System.Drawing.Point(403, 125)
    Me.TxCell.Name = "TxCell"
    Me.TxCell.Size = New System.Drawing.Size(85, 20)
    Me.TxCell.TabIndex = 44
    Me.TxCell.Text = "(   )    -    "
    Me.TxCell.Value = ""
    '
    'RbSSN
    '
    Me.RbSSN.Location = New System.Drawing.Point(442, 70)
    Me.RbSSN.Name = "RbSSN"
    Me.RbSSN.Size = New System.Drawing.Size(57, 15)
    Me.RbSSN.TabIndex = 10
    Me.RbSSN.Text = "SSN"
    '
    'RbEIN
    '
    Me.RbEIN.Location = New System.Drawing.Point(505, 70)
    Me.RbEIN.Name = "RbEIN"
    Me.RbEIN.Size = New System.Drawing.Size(45, 15)
    Me.RbEIN.TabIndex = 11
    Me.RbEIN.Text = "EIN"
    '
    'TxZip
    '
    Me.TxZip.IsGreenEmptyAlways = False
    Me.TxZip.IsMandatory = False
    Me.TxZip.IsReadOnly = False
    Me.TxZip.Location = New System.Drawing.Point(317, 66)
    Me.TxZip.Name = "TxZip"
    Me.TxZip.Size = New System.Drawing.Size(135, 20)
    Me.TxZip.TabIndex = 36
    Me.TxZip.TextExt = ""
    Me.TxZip.Value = 0
    '
    'LbTitle
    '
    Me.LbTitle.Location = New System.Drawing.Point(6, 66)
    Me.LbTitle.Name = "LbTitle"
    Me.LbTitle.Size = New System.Drawing.Size(60, 20)
    Me.LbTitle.TabIndex = 0
    Me.LbTitle.Text = "Title:"
    Me.LbTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxTitle
    '
    Me.TxTitle.IsGreenEmptyAlways = False
    Me.TxTitle.IsMandatory = False
    Me.TxTitle.Location = New System.Drawing.Point(71, 66)
    Me.TxTitle.MaxLength = 30
    Me.TxTitle.Name = "TxTitle"
    Me.TxTitle.Size = New System.Drawing.Size(60, 20)
    Me.TxTitle.TabIndex = 8
    '
    'TxRate
    '
    Me.TxRate.ExcludeMaskFromValue = False
    Me.TxRate.InputMask = "###0.00"
    Me.TxRate.Location = New System.Drawing.Point(312, 117)
    Me.TxRate.Name = "TxRate"
    Me.TxRate.Size = New System.Drawing.Size(60, 20)
    Me.TxRate.TabIndex = 16
    Me.TxRate.Text = "   0.00"
    Me.TxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'BsLabel1
    '
    Me.BsLabel1.Location = New System.Drawing.Point(207, 116)
    Me.BsLabel1.Name = "BsLabel1"
    Me.BsLabel1.Size = New System.Drawing.Size(99, 20)
    Me.BsLabel1.TabIndex = 0
    Me.BsLabel1.Text = "Anes. Cash Rate:"
    Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TxUPIN
    '
    Me.TxUPIN.IsGreenEmptyAlways = False
    Me.TxUPIN.IsMandatory = False
    Me.TxUPIN.Location = New System.Drawing.Point(71, 166)
    Me.TxUPIN.MaxLength = 30
    Me.TxUPIN.Name = "TxUPIN"
    Me.TxUPIN.Size = New System.Drawing.Size(100, 20)
    Me.TxUPIN.TabIndex = 22
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(6, 166)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(65, 20)
    Me.Label5.TabIndex = 0
    Me.Label5.Text = "UPIN:"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmServTp
    '
    Me.CmServTp.AllowAddItem = False
    Me.CmServTp.AllowAllProviders = False
    Me.CmServTp.AllowDrop = True
    Me.CmServTp.AllowEditItem = False
    Me.CmServTp.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmServTp.IntegralHeight = False
    Me.CmServTp.IsGreenEmptyAlways = False
    Me.CmServTp.IsMandatory = False
    Me.CmServTp.Location = New System.Drawing.Point(312, 142)
    Me.CmServTp.Name = "CmServTp"
    Me.CmServTp.Size = New System.Drawing.Size(50, 21)
    Me.CmServTp.TabIndex = 20
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(213, 140)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(90, 20)
    Me.Label11.TabIndex = 0
    Me.Label11.Text = "Type of Service:"
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TxProvNPI
    '
    Me.TxProvNPI.IsGreenEmptyAlways = False
    Me.TxProvNPI.IsMandatory = False
    Me.TxProvNPI.Location = New System.Drawing.Point(71, 116)
    Me.TxProvNPI.MaxLength = 20
    Me.TxProvNPI.Name = "TxProvNPI"
    Me.TxProvNPI.Size = New System.Drawing.Size(130, 20)
    Me.TxProvNPI.TabIndex = 15
    '
    'LbNPI
    '
    Me.LbNPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.LbNPI.Location = New System.Drawing.Point(6, 116)
    Me.LbNPI.Name = "LbNPI"
    Me.LbNPI.Size = New System.Drawing.Size(65, 20)
    Me.LbNPI.TabIndex = 0
    Me.LbNPI.Text = "NPI:"
    Me.LbNPI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel11
    '
    Me.BsLabel11.Location = New System.Drawing.Point(7, 16)
    Me.BsLabel11.Name = "BsLabel11"
    Me.BsLabel11.Size = New System.Drawing.Size(55, 20)
    Me.BsLabel11.TabIndex = 0
    Me.BsLabel11.Text = "Name:"
    Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxName33
    '
    Me.TxName33.IsGreenEmptyAlways = False
    Me.TxName33.IsMandatory = False
    Me.TxName33.Location = New System.Drawing.Point(72, 16)
    Me.TxName33.MaxLength = 40
    Me.TxName33.Name = "TxName33"
    Me.TxName33.Size = New System.Drawing.Size(260, 20)
    Me.TxName33.TabIndex = 31
    '
    'TxTaxonomy
    '
    Me.TxTaxonomy.IsGreenEmptyAlways = False
    Me.TxTaxonomy.IsMandatory = False
    Me.TxTaxonomy.Location = New System.Drawing.Point(71, 91)
    Me.TxTaxonomy.MaxLength = 30
    Me.TxTaxonomy.Name = "TxTaxonomy"
    Me.TxTaxonomy.Size = New System.Drawing.Size(100, 20)
    Me.TxTaxonomy.TabIndex = 12
    '
    'LbTaxonomy
    '
    Me.LbTaxonomy.Location = New System.Drawing.Point(6, 91)
    Me.LbTaxonomy.Name = "LbTaxonomy"
    Me.LbTaxonomy.Size = New System.Drawing.Size(65, 20)
    Me.LbTaxonomy.TabIndex = 0
    Me.LbTaxonomy.Text = "Taxonomy:"
    Me.LbTaxonomy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmEnity
    '
    Me.CmEnity.FormattingEnabled = True
    Me.CmEnity.Location = New System.Drawing.Point(383, 16)
    Me.CmEnity.Name = "CmEnity"
    Me.CmEnity.Size = New System.Drawing.Size(85, 21)
    Me.CmEnity.TabIndex = 32
    '
    'BsLabel12
    '
    Me.BsLabel12.Location = New System.Drawing.Point(338, 16)
    Me.BsLabel12.Name = "BsLabel12"
    Me.BsLabel12.Size = New System.Drawing.Size(40, 20)
    Me.BsLabel12.TabIndex = 0
    Me.BsLabel12.Text = "Entity:"
    Me.BsLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxBillNPI
    '
    Me.TxBillNPI.IsGreenEmptyAlways = False
    Me.TxBillNPI.IsMandatory = False
    Me.TxBillNPI.Location = New System.Drawing.Point(72, 41)
    Me.TxBillNPI.MaxLength = 20
    Me.TxBillNPI.Name = "TxBillNPI"
    Me.TxBillNPI.Size = New System.Drawing.Size(135, 20)
    Me.TxBillNPI.TabIndex = 33
    '
    'LbBillNPI
    '
    Me.LbBillNPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.LbBillNPI.Location = New System.Drawing.Point(7, 41)
    Me.LbBillNPI.Name = "LbBillNPI"
    Me.LbBillNPI.Size = New System.Drawing.Size(60, 20)
    Me.LbBillNPI.TabIndex = 0
    Me.LbBillNPI.Text = "NPI:"
    Me.LbBillNPI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Grid1
    '
    Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
    Me.Grid1.CaptionVisible = False
    Me.Grid1.DataMember = ""
    Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.Grid1.Location = New System.Drawing.Point(3, 6)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.ReadOnly = True
    Me.Grid1.Size = New System.Drawing.Size(572, 118)
    Me.Grid1.TabIndex = 51
    Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle32, Me.DataGridTableStyle31, Me.DataGridTableStyle30, Me.DataGridTableStyle29, Me.DataGridTableStyle28, Me.DataGridTableStyle27, Me.DataGridTableStyle26, Me.DataGridTableStyle25, Me.DataGridTableStyle24, Me.DataGridTableStyle23, Me.DataGridTableStyle22, Me.DataGridTableStyle21, Me.DataGridTableStyle20, Me.DataGridTableStyle19, Me.DataGridTableStyle18, Me.DataGridTableStyle17, Me.DataGridTableStyle16, Me.DataGridTableStyle15, Me.DataGridTableStyle14, Me.DataGridTableStyle13, Me.DataGridTableStyle12, Me.DataGridTableStyle11, Me.DataGridTableStyle10, Me.DataGridTableStyle9, Me.DataGridTableStyle8, Me.DataGridTableStyle7, Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
    Me.Grid1.TopRowIndex = -1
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
    'DataGridTableStyle1
    '
    Me.DataGridTableStyle1.DataGrid = Me.Grid1
    Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle1.RowHeadersVisible = False
    '
    'BtDelete
    '
    Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.BtDelete.Hint = ""
    Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtDelete.Location = New System.Drawing.Point(89, 127)
    Me.BtDelete.Name = "BtDelete"
    Me.BtDelete.Size = New System.Drawing.Size(75, 25)
    Me.BtDelete.TabIndex = 53
    Me.BtDelete.Text = "&Delete"
    Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtAdd
    '
    Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.BtAdd.Hint = ""
    Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtAdd.Location = New System.Drawing.Point(9, 127)
    Me.BtAdd.Name = "BtAdd"
    Me.BtAdd.Size = New System.Drawing.Size(75, 25)
    Me.BtAdd.TabIndex = 52
    Me.BtAdd.Text = "&Add"
    Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxSiteId
    '
    Me.TxSiteId.IsGreenEmptyAlways = False
    Me.TxSiteId.IsMandatory = False
    Me.TxSiteId.Location = New System.Drawing.Point(312, 92)
    Me.TxSiteId.MaxLength = 8
    Me.TxSiteId.Name = "TxSiteId"
    Me.TxSiteId.Size = New System.Drawing.Size(100, 20)
    Me.TxSiteId.TabIndex = 13
    '
    'BsLabel2
    '
    Me.BsLabel2.Location = New System.Drawing.Point(241, 91)
    Me.BsLabel2.Name = "BsLabel2"
    Me.BsLabel2.Size = New System.Drawing.Size(65, 20)
    Me.BsLabel2.TabIndex = 0
    Me.BsLabel2.Text = "Site ID#:"
    Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TxPercent
    '
    Me.TxPercent.ExcludeMaskFromValue = False
    Me.TxPercent.InputMask = "###0.00"
    Me.TxPercent.Location = New System.Drawing.Point(452, 117)
    Me.TxPercent.Name = "TxPercent"
    Me.TxPercent.Size = New System.Drawing.Size(60, 20)
    Me.TxPercent.TabIndex = 18
    Me.TxPercent.Text = "   0.00"
    Me.TxPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxPercent.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'BsLabel3
    '
    Me.BsLabel3.Location = New System.Drawing.Point(387, 117)
    Me.BsLabel3.Name = "BsLabel3"
    Me.BsLabel3.Size = New System.Drawing.Size(65, 20)
    Me.BsLabel3.TabIndex = 17
    Me.BsLabel3.Text = "% Percent:"
    Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmFacility
    '
    Me.CmFacility.AllowAddItem = True
    Me.CmFacility.AllowAllProviders = False
    Me.CmFacility.AllowDrop = True
    Me.CmFacility.AllowEditItem = False
    Me.CmFacility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmFacility.IntegralHeight = False
    Me.CmFacility.IsGreenEmptyAlways = False
    Me.CmFacility.IsMandatory = False
    Me.CmFacility.Location = New System.Drawing.Point(419, 142)
    Me.CmFacility.Name = "CmFacility"
    Me.CmFacility.Size = New System.Drawing.Size(140, 21)
    Me.CmFacility.TabIndex = 21
    '
    'BsLabel4
    '
    Me.BsLabel4.Location = New System.Drawing.Point(368, 142)
    Me.BsLabel4.Name = "BsLabel4"
    Me.BsLabel4.Size = New System.Drawing.Size(45, 20)
    Me.BsLabel4.TabIndex = 93
    Me.BsLabel4.Text = "Facility:"
    Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TxClaimProvCode
    '
    Me.TxClaimProvCode.IsGreenEmptyAlways = False
    Me.TxClaimProvCode.IsMandatory = False
    Me.TxClaimProvCode.Location = New System.Drawing.Point(251, 17)
    Me.TxClaimProvCode.MaxLength = 30
    Me.TxClaimProvCode.Name = "TxClaimProvCode"
    Me.TxClaimProvCode.Size = New System.Drawing.Size(60, 20)
    Me.TxClaimProvCode.TabIndex = 1
    '
    'BsLabel5
    '
    Me.BsLabel5.Location = New System.Drawing.Point(137, 16)
    Me.BsLabel5.Name = "BsLabel5"
    Me.BsLabel5.Size = New System.Drawing.Size(114, 20)
    Me.BsLabel5.TabIndex = 94
    Me.BsLabel5.Text = "Claim Provider Code:"
    Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ChCompany
    '
    Me.ChCompany.AutoSize = True
    Me.ChCompany.Location = New System.Drawing.Point(326, 18)
    Me.ChCompany.Name = "ChCompany"
    Me.ChCompany.Size = New System.Drawing.Size(70, 17)
    Me.ChCompany.TabIndex = 2
    Me.ChCompany.Text = "Company"
    Me.ChCompany.UseVisualStyleBackColor = True
    '
    'LbCommercial
    '
    Me.LbCommercial.Location = New System.Drawing.Point(268, 40)
    Me.LbCommercial.Name = "LbCommercial"
    Me.LbCommercial.Size = New System.Drawing.Size(89, 20)
    Me.LbCommercial.TabIndex = 110
    Me.LbCommercial.Text = "Commercial ID:"
    Me.LbCommercial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxCommercial
    '
    Me.TxCommercial.Location = New System.Drawing.Point(363, 40)
    Me.TxCommercial.MaxLength = 37
    Me.TxCommercial.Name = "TxCommercial"
    Me.TxCommercial.Size = New System.Drawing.Size(101, 20)
    Me.TxCommercial.TabIndex = 109
    '
    'BsLabel6
    '
    Me.BsLabel6.Location = New System.Drawing.Point(418, 92)
    Me.BsLabel6.Name = "BsLabel6"
    Me.BsLabel6.Size = New System.Drawing.Size(40, 20)
    Me.BsLabel6.TabIndex = 111
    Me.BsLabel6.Text = "Spec:"
    Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'CmPhysSpecialty
    '
    Me.CmPhysSpecialty.AllowAddItem = False
    Me.CmPhysSpecialty.AllowAllProviders = False
    Me.CmPhysSpecialty.AllowDrop = True
    Me.CmPhysSpecialty.AllowEditItem = False
    Me.CmPhysSpecialty.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmPhysSpecialty.FormattingEnabled = True
    Me.CmPhysSpecialty.IntegralHeight = False
    Me.CmPhysSpecialty.IsGreenEmptyAlways = False
    Me.CmPhysSpecialty.IsMandatory = False
    Me.CmPhysSpecialty.Location = New System.Drawing.Point(464, 91)
    Me.CmPhysSpecialty.Name = "CmPhysSpecialty"
    Me.CmPhysSpecialty.Size = New System.Drawing.Size(107, 21)
    Me.CmPhysSpecialty.TabIndex = 14
    '
    'TxCliaId
    '
    Me.TxCliaId.IsGreenEmptyAlways = False
    Me.TxCliaId.IsMandatory = False
    Me.TxCliaId.Location = New System.Drawing.Point(312, 169)
    Me.TxCliaId.MaxLength = 30
    Me.TxCliaId.Name = "TxCliaId"
    Me.TxCliaId.Size = New System.Drawing.Size(140, 20)
    Me.TxCliaId.TabIndex = 23
    '
    'Label12
    '
    Me.Label12.Location = New System.Drawing.Point(243, 166)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(60, 23)
    Me.Label12.TabIndex = 113
    Me.Label12.Text = "CLIA ID# :"
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TxCompany
    '
    Me.TxCompany.IsGreenEmptyAlways = False
    Me.TxCompany.IsMandatory = False
    Me.TxCompany.Location = New System.Drawing.Point(402, 16)
    Me.TxCompany.MaxLength = 30
    Me.TxCompany.Name = "TxCompany"
    Me.TxCompany.Size = New System.Drawing.Size(169, 20)
    Me.TxCompany.TabIndex = 3
    '
    'BsLabel7
    '
    Me.BsLabel7.Location = New System.Drawing.Point(468, 39)
    Me.BsLabel7.Name = "BsLabel7"
    Me.BsLabel7.Size = New System.Drawing.Size(37, 20)
    Me.BsLabel7.TabIndex = 114
    Me.BsLabel7.Text = "Tax:"
    Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxBillTaxonomy
    '
    Me.TxBillTaxonomy.IsGreenEmptyAlways = False
    Me.TxBillTaxonomy.IsMandatory = False
    Me.TxBillTaxonomy.Location = New System.Drawing.Point(505, 39)
    Me.TxBillTaxonomy.MaxLength = 30
    Me.TxBillTaxonomy.Name = "TxBillTaxonomy"
    Me.TxBillTaxonomy.Size = New System.Drawing.Size(67, 20)
    Me.TxBillTaxonomy.TabIndex = 115
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Label13)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.TxCode)
    Me.GroupBox1.Controls.Add(Me.TxCompany)
    Me.GroupBox1.Controls.Add(Me.TxMiddleName)
    Me.GroupBox1.Controls.Add(Me.TxCliaId)
    Me.GroupBox1.Controls.Add(Me.Lb2)
    Me.GroupBox1.Controls.Add(Me.Label12)
    Me.GroupBox1.Controls.Add(Me.TxTaxID)
    Me.GroupBox1.Controls.Add(Me.CmPhysSpecialty)
    Me.GroupBox1.Controls.Add(Me.Label14)
    Me.GroupBox1.Controls.Add(Me.BsLabel6)
    Me.GroupBox1.Controls.Add(Me.TxLastName)
    Me.GroupBox1.Controls.Add(Me.Label16)
    Me.GroupBox1.Controls.Add(Me.TxLicense)
    Me.GroupBox1.Controls.Add(Me.ChCompany)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.TxClaimProvCode)
    Me.GroupBox1.Controls.Add(Me.TxFirstName)
    Me.GroupBox1.Controls.Add(Me.BsLabel5)
    Me.GroupBox1.Controls.Add(Me.RbSSN)
    Me.GroupBox1.Controls.Add(Me.CmFacility)
    Me.GroupBox1.Controls.Add(Me.RbEIN)
    Me.GroupBox1.Controls.Add(Me.BsLabel4)
    Me.GroupBox1.Controls.Add(Me.TxTitle)
    Me.GroupBox1.Controls.Add(Me.BsLabel3)
    Me.GroupBox1.Controls.Add(Me.LbTitle)
    Me.GroupBox1.Controls.Add(Me.TxPercent)
    Me.GroupBox1.Controls.Add(Me.TxRate)
    Me.GroupBox1.Controls.Add(Me.TxSiteId)
    Me.GroupBox1.Controls.Add(Me.BsLabel1)
    Me.GroupBox1.Controls.Add(Me.BsLabel2)
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.TxUPIN)
    Me.GroupBox1.Controls.Add(Me.Label11)
    Me.GroupBox1.Controls.Add(Me.CmServTp)
    Me.GroupBox1.Controls.Add(Me.LbNPI)
    Me.GroupBox1.Controls.Add(Me.TxProvNPI)
    Me.GroupBox1.Controls.Add(Me.TxTaxonomy)
    Me.GroupBox1.Controls.Add(Me.LbTaxonomy)
    Me.GroupBox1.Location = New System.Drawing.Point(4, 9)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(595, 195)
    Me.GroupBox1.TabIndex = 116
    Me.GroupBox1.TabStop = False
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.BsTabControl1)
    Me.GroupBox2.Location = New System.Drawing.Point(4, 210)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(595, 203)
    Me.GroupBox2.TabIndex = 117
    Me.GroupBox2.TabStop = False
    '
    'BsTabControl1
    '
    Me.BsTabControl1.Controls.Add(Me.TabPage1)
    Me.BsTabControl1.Controls.Add(Me.TabPage4)
    Me.BsTabControl1.Controls.Add(Me.TabPage2)
    Me.BsTabControl1.Controls.Add(Me.TabPage3)
    Me.BsTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.BsTabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
    Me.BsTabControl1.ItemSize = New System.Drawing.Size(146, 18)
    Me.BsTabControl1.Location = New System.Drawing.Point(3, 16)
    Me.BsTabControl1.Name = "BsTabControl1"
    Me.BsTabControl1.SelectedIndex = 0
    Me.BsTabControl1.Size = New System.Drawing.Size(589, 184)
    Me.BsTabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
    Me.BsTabControl1.TabIndex = 0
    '
    'TabPage1
    '
    Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
    Me.TabPage1.Controls.Add(Me.ChIsAPI)
    Me.TabPage1.Controls.Add(Me.BsLabel11)
    Me.TabPage1.Controls.Add(Me.Label4)
    Me.TabPage1.Controls.Add(Me.BsLabel7)
    Me.TabPage1.Controls.Add(Me.Label6)
    Me.TabPage1.Controls.Add(Me.TxBillTaxonomy)
    Me.TabPage1.Controls.Add(Me.Label7)
    Me.TabPage1.Controls.Add(Me.LbCommercial)
    Me.TabPage1.Controls.Add(Me.Label8)
    Me.TabPage1.Controls.Add(Me.TxCommercial)
    Me.TabPage1.Controls.Add(Me.Label9)
    Me.TabPage1.Controls.Add(Me.Label10)
    Me.TabPage1.Controls.Add(Me.CmStates)
    Me.TabPage1.Controls.Add(Me.TxFax)
    Me.TabPage1.Controls.Add(Me.TxBillNPI)
    Me.TabPage1.Controls.Add(Me.TxAddress2)
    Me.TabPage1.Controls.Add(Me.LbBillNPI)
    Me.TabPage1.Controls.Add(Me.TxAddress1)
    Me.TabPage1.Controls.Add(Me.BsLabel12)
    Me.TabPage1.Controls.Add(Me.TxPhone)
    Me.TabPage1.Controls.Add(Me.CmEnity)
    Me.TabPage1.Controls.Add(Me.Label3)
    Me.TabPage1.Controls.Add(Me.TxCity)
    Me.TabPage1.Controls.Add(Me.TxName33)
    Me.TabPage1.Controls.Add(Me.TxCell)
    Me.TabPage1.Controls.Add(Me.TxZip)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(581, 158)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Billing Provider (Box 33) "
    '
    'ChIsAPI
    '
    Me.ChIsAPI.AutoSize = True
    Me.ChIsAPI.Location = New System.Drawing.Point(213, 44)
    Me.ChIsAPI.Name = "ChIsAPI"
    Me.ChIsAPI.Size = New System.Drawing.Size(43, 17)
    Me.ChIsAPI.TabIndex = 114
    Me.ChIsAPI.Text = "API"
    Me.ChIsAPI.UseVisualStyleBackColor = True
    '
    'TabPage4
    '
    Me.TabPage4.Controls.Add(Me.BsLabel15)
    Me.TabPage4.Controls.Add(Me.BsLabel16)
    Me.TabPage4.Controls.Add(Me.BsLabel17)
    Me.TabPage4.Controls.Add(Me.CmP2States)
    Me.TabPage4.Controls.Add(Me.TxP2ZipCode)
    Me.TabPage4.Controls.Add(Me.TxP2Address)
    Me.TabPage4.Controls.Add(Me.TxP2City)
    Me.TabPage4.Controls.Add(Me.BsLabel18)
    Me.TabPage4.Location = New System.Drawing.Point(4, 22)
    Me.TabPage4.Name = "TabPage4"
    Me.TabPage4.Size = New System.Drawing.Size(581, 158)
    Me.TabPage4.TabIndex = 3
    Me.TabPage4.Text = "Pay to Address"
    Me.TabPage4.UseVisualStyleBackColor = True
    '
    'BsLabel15
    '
    Me.BsLabel15.Location = New System.Drawing.Point(30, 90)
    Me.BsLabel15.Name = "BsLabel15"
    Me.BsLabel15.Size = New System.Drawing.Size(57, 20)
    Me.BsLabel15.TabIndex = 134
    Me.BsLabel15.Text = "City:"
    Me.BsLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel16
    '
    Me.BsLabel16.Location = New System.Drawing.Point(28, 65)
    Me.BsLabel16.Name = "BsLabel16"
    Me.BsLabel16.Size = New System.Drawing.Size(55, 20)
    Me.BsLabel16.TabIndex = 135
    Me.BsLabel16.Text = "Zip:"
    Me.BsLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel17
    '
    Me.BsLabel17.Location = New System.Drawing.Point(210, 91)
    Me.BsLabel17.Name = "BsLabel17"
    Me.BsLabel17.Size = New System.Drawing.Size(39, 20)
    Me.BsLabel17.TabIndex = 133
    Me.BsLabel17.Text = "State:"
    Me.BsLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmP2States
    '
    Me.CmP2States.AllowAddItem = False
    Me.CmP2States.AllowAllProviders = False
    Me.CmP2States.AllowDrop = True
    Me.CmP2States.AllowEditItem = False
    Me.CmP2States.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmP2States.IntegralHeight = False
    Me.CmP2States.IsGreenEmptyAlways = False
    Me.CmP2States.IsMandatory = False
    Me.CmP2States.Location = New System.Drawing.Point(255, 90)
    Me.CmP2States.Name = "CmP2State"
    Me.CmP2States.Size = New System.Drawing.Size(50, 21)
    Me.CmP2States.TabIndex = 132
    '
    'TxP2ZipCode
    '
    Me.TxP2ZipCode.IsGreenEmptyAlways = False
    Me.TxP2ZipCode.IsMandatory = False
    Me.TxP2ZipCode.IsReadOnly = False
    Me.TxP2ZipCode.Location = New System.Drawing.Point(93, 65)
    Me.TxP2ZipCode.Name = "TxP2ZipCode"
    Me.TxP2ZipCode.Size = New System.Drawing.Size(130, 20)
    Me.TxP2ZipCode.TabIndex = 130
    Me.TxP2ZipCode.TextExt = ""
    Me.TxP2ZipCode.Value = 0
    '
    'TxP2Address
    '
    Me.TxP2Address.IsGreenEmptyAlways = False
    Me.TxP2Address.IsMandatory = False
    Me.TxP2Address.Location = New System.Drawing.Point(93, 37)
    Me.TxP2Address.MaxLength = 30
    Me.TxP2Address.Name = "TxP2Address"
    Me.TxP2Address.Size = New System.Drawing.Size(190, 20)
    Me.TxP2Address.TabIndex = 129
    '
    'TxP2City
    '
    Me.TxP2City.IsGreenEmptyAlways = False
    Me.TxP2City.IsMandatory = False
    Me.TxP2City.Location = New System.Drawing.Point(93, 91)
    Me.TxP2City.MaxLength = 30
    Me.TxP2City.Name = "TxP2City"
    Me.TxP2City.Size = New System.Drawing.Size(105, 20)
    Me.TxP2City.TabIndex = 131
    '
    'BsLabel18
    '
    Me.BsLabel18.Location = New System.Drawing.Point(28, 40)
    Me.BsLabel18.Name = "BsLabel18"
    Me.BsLabel18.Size = New System.Drawing.Size(55, 20)
    Me.BsLabel18.TabIndex = 136
    Me.BsLabel18.Text = "Address:"
    Me.BsLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TabPage2
    '
    Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
    Me.TabPage2.Controls.Add(Me.BsLabel8)
    Me.TabPage2.Controls.Add(Me.BsLabel9)
    Me.TabPage2.Controls.Add(Me.BsLabel10)
    Me.TabPage2.Controls.Add(Me.BsLabel13)
    Me.TabPage2.Controls.Add(Me.CmPStates)
    Me.TabPage2.Controls.Add(Me.TxPZip)
    Me.TabPage2.Controls.Add(Me.TxPAddress)
    Me.TabPage2.Controls.Add(Me.TxPCity)
    Me.TabPage2.Controls.Add(Me.BsLabel14)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(581, 158)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "Pay To ""P.O. Box"""
    '
    'BsLabel8
    '
    Me.BsLabel8.Location = New System.Drawing.Point(285, 38)
    Me.BsLabel8.Name = "BsLabel8"
    Me.BsLabel8.Size = New System.Drawing.Size(220, 20)
    Me.BsLabel8.TabIndex = 129
    Me.BsLabel8.Text = "( Please fill in P.O. Box only )"
    Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel9
    '
    Me.BsLabel9.Location = New System.Drawing.Point(26, 92)
    Me.BsLabel9.Name = "BsLabel9"
    Me.BsLabel9.Size = New System.Drawing.Size(57, 20)
    Me.BsLabel9.TabIndex = 125
    Me.BsLabel9.Text = "City:"
    Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel10
    '
    Me.BsLabel10.Location = New System.Drawing.Point(24, 67)
    Me.BsLabel10.Name = "BsLabel10"
    Me.BsLabel10.Size = New System.Drawing.Size(55, 20)
    Me.BsLabel10.TabIndex = 126
    Me.BsLabel10.Text = "Zip:"
    Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel13
    '
    Me.BsLabel13.Location = New System.Drawing.Point(206, 93)
    Me.BsLabel13.Name = "BsLabel13"
    Me.BsLabel13.Size = New System.Drawing.Size(39, 20)
    Me.BsLabel13.TabIndex = 124
    Me.BsLabel13.Text = "State:"
    Me.BsLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmPStates
    '
    Me.CmPStates.AllowAddItem = False
    Me.CmPStates.AllowAllProviders = False
    Me.CmPStates.AllowDrop = True
    Me.CmPStates.AllowEditItem = False
    Me.CmPStates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmPStates.IntegralHeight = False
    Me.CmPStates.IsGreenEmptyAlways = False
    Me.CmPStates.IsMandatory = False
    Me.CmPStates.Location = New System.Drawing.Point(251, 92)
    Me.CmPStates.Name = "CmPStates"
    Me.CmPStates.Size = New System.Drawing.Size(50, 21)
    Me.CmPStates.TabIndex = 3
    '
    'TxPZip
    '
    Me.TxPZip.IsGreenEmptyAlways = False
    Me.TxPZip.IsMandatory = False
    Me.TxPZip.IsReadOnly = False
    Me.TxPZip.Location = New System.Drawing.Point(89, 67)
    Me.TxPZip.Name = "TxPZip"
    Me.TxPZip.Size = New System.Drawing.Size(130, 20)
    Me.TxPZip.TabIndex = 1
    Me.TxPZip.TextExt = ""
    Me.TxPZip.Value = 0
    '
    'TxPAddress
    '
    Me.TxPAddress.IsGreenEmptyAlways = False
    Me.TxPAddress.IsMandatory = False
    Me.TxPAddress.Location = New System.Drawing.Point(89, 39)
    Me.TxPAddress.MaxLength = 30
    Me.TxPAddress.Name = "TxPAddress"
    Me.TxPAddress.Size = New System.Drawing.Size(190, 20)
    Me.TxPAddress.TabIndex = 0
    '
    'TxPCity
    '
    Me.TxPCity.IsGreenEmptyAlways = False
    Me.TxPCity.IsMandatory = False
    Me.TxPCity.Location = New System.Drawing.Point(89, 93)
    Me.TxPCity.MaxLength = 30
    Me.TxPCity.Name = "TxPCity"
    Me.TxPCity.Size = New System.Drawing.Size(105, 20)
    Me.TxPCity.TabIndex = 2
    '
    'BsLabel14
    '
    Me.BsLabel14.Location = New System.Drawing.Point(24, 42)
    Me.BsLabel14.Name = "BsLabel14"
    Me.BsLabel14.Size = New System.Drawing.Size(55, 20)
    Me.BsLabel14.TabIndex = 128
    Me.BsLabel14.Text = "Address:"
    Me.BsLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TabPage3
    '
    Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
    Me.TabPage3.Controls.Add(Me.BtAdd)
    Me.TabPage3.Controls.Add(Me.Grid1)
    Me.TabPage3.Controls.Add(Me.BtDelete)
    Me.TabPage3.Location = New System.Drawing.Point(4, 22)
    Me.TabPage3.Name = "TabPage3"
    Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage3.Size = New System.Drawing.Size(581, 158)
    Me.TabPage3.TabIndex = 2
    Me.TabPage3.Text = " Insurance ID "
    '
    'FrProviderEdit
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(603, 456)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.BtSave)
    Me.Controls.Add(Me.BtCancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FrProviderEdit"
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.BsTabControl1.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage1.PerformLayout()
    Me.TabPage4.ResumeLayout(False)
    Me.TabPage4.PerformLayout()
    Me.TabPage2.ResumeLayout(False)
    Me.TabPage2.PerformLayout()
    Me.TabPage3.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
#End Region

  Friend WithEvents TxPercent As bsMask.bsDecimalTextBox
  Friend WithEvents BsLabel3 As BsLabel
  Friend WithEvents TxSiteId As bsTextbox
  Friend WithEvents BsLabel2 As BsLabel
  Friend WithEvents Grid1 As bsDataGrid
  Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BtDelete As bsBtDelete
  Friend WithEvents BtAdd As bsBtAdd
  Friend WithEvents TxBillNPI As bsTextbox
  Friend WithEvents LbBillNPI As BsLabel
  Friend WithEvents CmEnity As System.Windows.Forms.ComboBox
  Friend WithEvents BsLabel12 As BsLabel
  Friend WithEvents TxTaxonomy As bsTextbox
  Friend WithEvents LbTaxonomy As BsLabel
  Friend WithEvents BsLabel11 As BsLabel
  Friend WithEvents TxName33 As bsTextbox
  Friend WithEvents TxProvNPI As bsTextbox
  Friend WithEvents LbNPI As BsLabel
  Friend WithEvents BtCancel As bsBtCancel
  Friend WithEvents BtSave As bsBtSave
  Friend WithEvents Lb2 As BsLabel
  Friend WithEvents Label1 As BsLabel
  Friend WithEvents Label2 As BsLabel
  Friend WithEvents Label3 As BsLabel
  Friend WithEvents Label4 As BsLabel
  Friend WithEvents Label6 As BsLabel
  Friend WithEvents Label7 As BsLabel
  Friend WithEvents Label8 As BsLabel
  Friend WithEvents Label9 As BsLabel
  Friend WithEvents TxCity As bsTextbox
  Friend WithEvents Label13 As BsLabel
  Friend WithEvents Label14 As BsLabel
  Friend WithEvents Label16 As BsLabel
  Friend WithEvents TxAddress1 As bsTextbox
  Friend WithEvents TxAddress2 As bsTextbox
  Friend WithEvents TxMiddleName As bsTextbox
  Friend WithEvents TxFirstName As bsTextbox
  Friend WithEvents TxLicense As bsTextbox
  Friend WithEvents TxTaxID As bsTextbox
  Friend WithEvents TxCode As bsTextbox
  Friend WithEvents Label10 As BsLabel
  Friend WithEvents CmStates As spCmbStates
  Friend WithEvents TxPhone As bsMask.bsTxPhoneExt
  Friend WithEvents TxFax As bsMask.bsTxPhone
  Friend WithEvents TxCell As bsMask.bsTxPhone
  Friend WithEvents RbSSN As BsRadioButton
  Friend WithEvents RbEIN As BsRadioButton
  Friend WithEvents TxZip As spLookUpZipCodeControl
  Friend WithEvents LbTitle As BsLabel
  Friend WithEvents TxTitle As bsTextbox
  Friend WithEvents TxRate As bsMask.bsDecimalTextBox
  Friend WithEvents BsLabel1 As BsLabel
  Friend WithEvents TxUPIN As bsTextbox
  Friend WithEvents Label11 As BsLabel
  Friend WithEvents TxLastName As bsTextbox
  Friend WithEvents Label5 As BsLabel
  Friend WithEvents CmServTp As spCmbServTp
  Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents CmFacility As spCmbFacility
  Friend WithEvents BsLabel4 As BsLabel
  Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents TxClaimProvCode As bsTextbox
  Friend WithEvents BsLabel5 As BsLabel
  Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents ChCompany As BsCheckBox
  Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents LbCommercial As System.Windows.Forms.Label
  Friend WithEvents TxCommercial As System.Windows.Forms.TextBox
  Friend WithEvents DataGridTableStyle9 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BsLabel6 As BsLabel
  Friend WithEvents CmPhysSpecialty As spCmbPhysSpecialty
  Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents TxCliaId As bsTextbox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents DataGridTableStyle12 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents TxCompany As bsTextbox
  Friend WithEvents DataGridTableStyle13 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle14 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BsLabel7 As BsLabel
  Friend WithEvents TxBillTaxonomy As bsTextbox
  Friend WithEvents DataGridTableStyle15 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle16 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents BsTabControl1 As bsTabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents DataGridTableStyle17 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle18 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
  Friend WithEvents DataGridTableStyle19 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BsLabel9 As BsLabel
  Friend WithEvents BsLabel10 As BsLabel
  Friend WithEvents BsLabel13 As BsLabel
  Friend WithEvents CmPStates As spCmbStates
  Friend WithEvents TxPZip As spLookUpZipCodeControl
  Friend WithEvents TxPAddress As bsTextbox
  Friend WithEvents TxPCity As bsTextbox
  Friend WithEvents BsLabel14 As BsLabel
  Friend WithEvents DataGridTableStyle20 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle21 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle22 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BsLabel8 As BsLabel
  Friend WithEvents DataGridTableStyle23 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle24 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents ChIsAPI As BsCheckBox
  Friend WithEvents DataGridTableStyle25 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle26 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle27 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle28 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
  Friend WithEvents BsLabel15 As BsLabel
  Friend WithEvents BsLabel16 As BsLabel
  Friend WithEvents BsLabel17 As BsLabel
  Friend WithEvents CmP2States As spCmbStates
  Friend WithEvents TxP2ZipCode As spLookUpZipCodeControl
  Friend WithEvents TxP2Address As bsTextbox
  Friend WithEvents TxP2City As bsTextbox
  Friend WithEvents BsLabel18 As BsLabel
  Friend WithEvents DataGridTableStyle29 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle30 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle31 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle32 As System.Windows.Forms.DataGridTableStyle
End Class
