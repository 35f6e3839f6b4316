<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInsurEdit
    Inherits RalmeVio.bsFormEdit

    Friend WithEvents TxPhone2 As bsMask.bsTxPhone
    Friend WithEvents BtOptions As RalmeVio.BtZentevel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxCountry As System.Windows.Forms.TextBox
    Friend WithEvents ChMedical As RalmeVio.BsCheckBox
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents TxClearinghouseID As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxContact As System.Windows.Forms.TextBox
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents BsGroupBox4 As BsGroupBox
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents TxPayorIdUB04 As System.Windows.Forms.TextBox
    Friend WithEvents ChIsMedicareCrossover As BsCheckBox
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TxClmOffice As System.Windows.Forms.TextBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents CmMedicare As RalmeVio.spCmbMedicare
    Friend WithEvents LbMedicare As System.Windows.Forms.Label
    Friend WithEvents Lb2 As System.Windows.Forms.Label 'code
    Friend WithEvents Label1 As System.Windows.Forms.Label 'type
    Friend WithEvents Label3 As System.Windows.Forms.Label 'addr
    Friend WithEvents Label4 As System.Windows.Forms.Label 'city
    Friend WithEvents Label5 As System.Windows.Forms.Label 'state
    Friend WithEvents Label6 As System.Windows.Forms.Label 'zip
    Friend WithEvents Label7 As System.Windows.Forms.Label 'phone
    Friend WithEvents Label8 As System.Windows.Forms.Label 'fax
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label 'bill type
    Friend WithEvents Label13 As System.Windows.Forms.Label 'assign
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents TxAddress As System.Windows.Forms.TextBox
    Friend WithEvents TxCity As System.Windows.Forms.TextBox
    Friend WithEvents CmAssignment As System.Windows.Forms.ComboBox
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CmBillType As System.Windows.Forms.ComboBox
    Friend WithEvents TxPhone As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents CmStates As RalmeVio.spCmbStates
    Friend WithEvents CmInsType As RalmeVio.spCmbInsType
    Friend WithEvents TxFax As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents TxZip As RalmeVio.spLookUpZipCodeControl
    Friend WithEvents TxAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents LbFeeRate As System.Windows.Forms.Label
    Friend WithEvents CmFeeRate As RalmeVio.spCmbFeeRates
    Friend WithEvents LbIdentification As RalmeVio.BsLabel
    Friend WithEvents LbIDType As RalmeVio.BsLabel
    Friend WithEvents CmPB33 As RalmeVio.spCmbInsurance33Ref
    Friend WithEvents BtAnesthesia As RalmeVio.bsBtAnesthesia
    Friend WithEvents TxIdentification As System.Windows.Forms.TextBox
    Friend WithEvents LbAnesthesiaConversionFactor As System.Windows.Forms.Label
    Friend WithEvents TxAnesthesiaConversionFactor As System.Windows.Forms.TextBox
    Friend WithEvents BtAnesthesiaConversionFactor As System.Windows.Forms.Button
    Friend WithEvents CmAnesthesiaConversionFactor As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrInsurEdit))
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.Lb2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxAddress = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxCity = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmAssignment = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CmBillType = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.TxPhone = New RalmeVio.bsMask.bsTxPhone()
        Me.CmStates = New RalmeVio.spCmbStates()
        Me.CmInsType = New RalmeVio.spCmbInsType()
        Me.TxFax = New RalmeVio.bsMask.bsTxPhone()
        Me.TxZip = New RalmeVio.spLookUpZipCodeControl()
        Me.TxAddress2 = New System.Windows.Forms.TextBox()
        Me.LbFeeRate = New System.Windows.Forms.Label()
        Me.CmFeeRate = New RalmeVio.spCmbFeeRates()
        Me.LbIdentification = New RalmeVio.BsLabel()
        Me.CmPB33 = New RalmeVio.spCmbInsurance33Ref()
        Me.LbIDType = New RalmeVio.BsLabel()
        Me.BtAnesthesia = New RalmeVio.bsBtAnesthesia()
        Me.TxIdentification = New System.Windows.Forms.TextBox()
        Me.LbAnesthesiaConversionFactor = New System.Windows.Forms.Label()
        Me.TxAnesthesiaConversionFactor = New System.Windows.Forms.TextBox()
        Me.BtAnesthesiaConversionFactor = New System.Windows.Forms.Button()
        Me.CmAnesthesiaConversionFactor = New System.Windows.Forms.ComboBox()
        Me.CmMedicare = New RalmeVio.spCmbMedicare()
        Me.LbMedicare = New System.Windows.Forms.Label()
        Me.TxClmOffice = New System.Windows.Forms.TextBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxPhone2 = New RalmeVio.bsMask.bsTxPhone()
        Me.BtOptions = New RalmeVio.BtZentevel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxCountry = New System.Windows.Forms.TextBox()
        Me.ChMedical = New RalmeVio.BsCheckBox()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxClearinghouseID = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxContact = New System.Windows.Forms.TextBox()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.TxPayorIdUB04 = New System.Windows.Forms.TextBox()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox3 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox4 = New RalmeVio.BsGroupBox()
        Me.ChIsMedicareCrossover = New RalmeVio.BsCheckBox()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.BsGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(425, 481)
        Me.BtCancel.TabIndex = 5
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(330, 481)
        Me.BtSave.TabIndex = 4
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(123, 16)
        Me.TxCode.MaxLength = 30
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(60, 20)
        Me.TxCode.TabIndex = 0
        '
        'Lb2
        '
        Me.Lb2.Location = New System.Drawing.Point(17, 16)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(100, 20)
        Me.Lb2.TabIndex = 0
        Me.Lb2.Text = "Insurance Code:"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Type:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(270, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Cell:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(270, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Fax:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(270, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Phone:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(17, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Zip:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(17, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "State:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAddress
        '
        Me.TxAddress.Location = New System.Drawing.Point(72, 16)
        Me.TxAddress.MaxLength = 30
        Me.TxAddress.Name = "TxAddress"
        Me.TxAddress.Size = New System.Drawing.Size(170, 20)
        Me.TxAddress.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(17, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "City:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCity
        '
        Me.TxCity.Location = New System.Drawing.Point(72, 91)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(135, 20)
        Me.TxCity.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(17, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Address:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Accept Assignment:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmAssignment
        '
        Me.CmAssignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmAssignment.Location = New System.Drawing.Point(111, 66)
        Me.CmAssignment.Name = "CmAssignment"
        Me.CmAssignment.Size = New System.Drawing.Size(50, 21)
        Me.CmAssignment.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Type of Billing:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmBillType
        '
        Me.CmBillType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBillType.Location = New System.Drawing.Point(111, 16)
        Me.CmBillType.Name = "CmBillType"
        Me.CmBillType.Size = New System.Drawing.Size(115, 21)
        Me.CmBillType.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(17, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Name:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(102, 41)
        Me.TxName.MaxLength = 30
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(355, 20)
        Me.TxName.TabIndex = 1
        '
        'TxPhone
        '
        Me.TxPhone.ExcludeMaskFromValue = False
        Me.TxPhone.Location = New System.Drawing.Point(323, 41)
        Me.TxPhone.Name = "TxPhone"
        Me.TxPhone.Size = New System.Drawing.Size(85, 20)
        Me.TxPhone.TabIndex = 3
        Me.TxPhone.Text = "(   )    -    "
        Me.TxPhone.Value = ""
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
        Me.CmStates.Location = New System.Drawing.Point(72, 116)
        Me.CmStates.Name = "CmStates"
        Me.CmStates.Size = New System.Drawing.Size(50, 21)
        Me.CmStates.TabIndex = 5
        '
        'CmInsType
        '
        Me.CmInsType.AllowAddItem = False
        Me.CmInsType.AllowAllProviders = False
        Me.CmInsType.AllowDrop = True
        Me.CmInsType.AllowEditItem = False
        Me.CmInsType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsType.IntegralHeight = False
        Me.CmInsType.IsGreenEmptyAlways = False
        Me.CmInsType.IsMandatory = False
        Me.CmInsType.Location = New System.Drawing.Point(102, 66)
        Me.CmInsType.Name = "CmInsType"
        Me.CmInsType.Size = New System.Drawing.Size(165, 21)
        Me.CmInsType.TabIndex = 3
        '
        'TxFax
        '
        Me.TxFax.ExcludeMaskFromValue = False
        Me.TxFax.Location = New System.Drawing.Point(323, 66)
        Me.TxFax.Name = "TxFax"
        Me.TxFax.Size = New System.Drawing.Size(85, 20)
        Me.TxFax.TabIndex = 6
        Me.TxFax.Text = "(   )    -    "
        Me.TxFax.Value = ""
        '
        'TxZip
        '
        Me.TxZip.IsGreenEmptyAlways = False
        Me.TxZip.IsMandatory = False
        Me.TxZip.IsReadOnly = False
        Me.TxZip.Location = New System.Drawing.Point(72, 66)
        Me.TxZip.Name = "TxZip"
        Me.TxZip.Size = New System.Drawing.Size(135, 20)
        Me.TxZip.TabIndex = 7
        Me.TxZip.TextExt = "TxTextExt"
        Me.TxZip.Value = 0
        '
        'TxAddress2
        '
        Me.TxAddress2.Location = New System.Drawing.Point(72, 41)
        Me.TxAddress2.MaxLength = 30
        Me.TxAddress2.Name = "TxAddress2"
        Me.TxAddress2.Size = New System.Drawing.Size(170, 20)
        Me.TxAddress2.TabIndex = 2
        '
        'LbFeeRate
        '
        Me.LbFeeRate.Location = New System.Drawing.Point(297, 16)
        Me.LbFeeRate.Name = "LbFeeRate"
        Me.LbFeeRate.Size = New System.Drawing.Size(85, 20)
        Me.LbFeeRate.TabIndex = 0
        Me.LbFeeRate.Text = "Fee Schedule:"
        Me.LbFeeRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmFeeRate
        '
        Me.CmFeeRate.AllowAddItem = False
        Me.CmFeeRate.AllowAllProviders = False
        Me.CmFeeRate.AllowDrop = True
        Me.CmFeeRate.AllowEditItem = False
        Me.CmFeeRate.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFeeRate.IntegralHeight = False
        Me.CmFeeRate.IsGreenEmptyAlways = False
        Me.CmFeeRate.IsMandatory = False
        Me.CmFeeRate.Location = New System.Drawing.Point(389, 15)
        Me.CmFeeRate.Name = "CmFeeRate"
        Me.CmFeeRate.Size = New System.Drawing.Size(80, 21)
        Me.CmFeeRate.TabIndex = 2
        '
        'LbIdentification
        '
        Me.LbIdentification.Location = New System.Drawing.Point(15, 91)
        Me.LbIdentification.Name = "LbIdentification"
        Me.LbIdentification.Size = New System.Drawing.Size(84, 20)
        Me.LbIdentification.TabIndex = 0
        Me.LbIdentification.Text = "Payor ID 1500:"
        Me.LbIdentification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmPB33
        '
        Me.CmPB33.AllowAddItem = False
        Me.CmPB33.AllowAllProviders = False
        Me.CmPB33.AllowDrop = True
        Me.CmPB33.AllowEditItem = False
        Me.CmPB33.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPB33.IntegralHeight = False
        Me.CmPB33.IsGreenEmptyAlways = False
        Me.CmPB33.IsMandatory = False
        Me.CmPB33.Location = New System.Drawing.Point(111, 91)
        Me.CmPB33.MaxDropDownItems = 50
        Me.CmPB33.Name = "CmPB33"
        Me.CmPB33.Size = New System.Drawing.Size(135, 21)
        Me.CmPB33.TabIndex = 4
        '
        'LbIDType
        '
        Me.LbIDType.Location = New System.Drawing.Point(6, 91)
        Me.LbIDType.Name = "LbIDType"
        Me.LbIDType.Size = New System.Drawing.Size(95, 20)
        Me.LbIDType.TabIndex = 0
        Me.LbIDType.Text = "ID Type:"
        Me.LbIDType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtAnesthesia
        '
        Me.BtAnesthesia.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAnesthesia.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAnesthesia.Hint = ""
        Me.BtAnesthesia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAnesthesia.Location = New System.Drawing.Point(109, 19)
        Me.BtAnesthesia.Name = "BtAnesthesia"
        Me.BtAnesthesia.Size = New System.Drawing.Size(95, 25)
        Me.BtAnesthesia.TabIndex = 1
        Me.BtAnesthesia.Text = "  &Anesthesia"
        Me.BtAnesthesia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxIdentification
        '
        Me.TxIdentification.Location = New System.Drawing.Point(102, 91)
        Me.TxIdentification.Name = "TxIdentification"
        Me.TxIdentification.Size = New System.Drawing.Size(155, 20)
        Me.TxIdentification.TabIndex = 5
        '
        'LbAnesthesiaConversionFactor
        '
        Me.LbAnesthesiaConversionFactor.Location = New System.Drawing.Point(300, 41)
        Me.LbAnesthesiaConversionFactor.Name = "LbAnesthesiaConversionFactor"
        Me.LbAnesthesiaConversionFactor.Size = New System.Drawing.Size(170, 20)
        Me.LbAnesthesiaConversionFactor.TabIndex = 0
        Me.LbAnesthesiaConversionFactor.Text = "Anesthesia Conversion Factor"
        Me.LbAnesthesiaConversionFactor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAnesthesiaConversionFactor
        '
        Me.TxAnesthesiaConversionFactor.Location = New System.Drawing.Point(300, 66)
        Me.TxAnesthesiaConversionFactor.Name = "TxAnesthesiaConversionFactor"
        Me.TxAnesthesiaConversionFactor.ReadOnly = True
        Me.TxAnesthesiaConversionFactor.Size = New System.Drawing.Size(130, 20)
        Me.TxAnesthesiaConversionFactor.TabIndex = 8
        '
        'BtAnesthesiaConversionFactor
        '
        Me.BtAnesthesiaConversionFactor.Location = New System.Drawing.Point(435, 65)
        Me.BtAnesthesiaConversionFactor.Name = "BtAnesthesiaConversionFactor"
        Me.BtAnesthesiaConversionFactor.Size = New System.Drawing.Size(35, 22)
        Me.BtAnesthesiaConversionFactor.TabIndex = 9
        Me.BtAnesthesiaConversionFactor.Text = "..."
        Me.BtAnesthesiaConversionFactor.UseVisualStyleBackColor = True
        Me.BtAnesthesiaConversionFactor.Visible = False
        '
        'CmAnesthesiaConversionFactor
        '
        Me.CmAnesthesiaConversionFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmAnesthesiaConversionFactor.DropDownWidth = 620
        Me.CmAnesthesiaConversionFactor.FormattingEnabled = True
        Me.CmAnesthesiaConversionFactor.IntegralHeight = False
        Me.CmAnesthesiaConversionFactor.MaxDropDownItems = 24
        Me.CmAnesthesiaConversionFactor.Location = New System.Drawing.Point(300, 66)
        Me.CmAnesthesiaConversionFactor.Name = "CmAnesthesiaConversionFactor"
        Me.CmAnesthesiaConversionFactor.Size = New System.Drawing.Size(170, 21)
        Me.CmAnesthesiaConversionFactor.TabIndex = 8
        '
        'CmMedicare
        '
        Me.CmMedicare.AllowAddItem = False
        Me.CmMedicare.AllowAllProviders = False
        Me.CmMedicare.AllowDrop = True
        Me.CmMedicare.AllowEditItem = False
        Me.CmMedicare.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmMedicare.FormattingEnabled = True
        Me.CmMedicare.IntegralHeight = False
        Me.CmMedicare.IsGreenEmptyAlways = False
        Me.CmMedicare.IsMandatory = False
        Me.CmMedicare.Location = New System.Drawing.Point(111, 41)
        Me.CmMedicare.Name = "CmMedicare"
        Me.CmMedicare.Size = New System.Drawing.Size(115, 21)
        Me.CmMedicare.TabIndex = 1
        '
        'LbMedicare
        '
        Me.LbMedicare.Location = New System.Drawing.Point(6, 41)
        Me.LbMedicare.Name = "LbMedicare"
        Me.LbMedicare.Size = New System.Drawing.Size(100, 20)
        Me.LbMedicare.TabIndex = 0
        Me.LbMedicare.Text = "Medicare:"
        Me.LbMedicare.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxClmOffice
        '
        Me.TxClmOffice.Location = New System.Drawing.Point(362, 67)
        Me.TxClmOffice.MaxLength = 4
        Me.TxClmOffice.Name = "TxClmOffice"
        Me.TxClmOffice.Size = New System.Drawing.Size(68, 20)
        Me.TxClmOffice.TabIndex = 4
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(277, 67)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Claim Office #:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPhone2
        '
        Me.TxPhone2.ExcludeMaskFromValue = False
        Me.TxPhone2.Location = New System.Drawing.Point(323, 91)
        Me.TxPhone2.Name = "TxPhone2"
        Me.TxPhone2.Size = New System.Drawing.Size(85, 20)
        Me.TxPhone2.TabIndex = 9
        Me.TxPhone2.Text = "(   )    -    "
        Me.TxPhone2.Value = ""
        '
        'BtOptions
        '
        Me.BtOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOptions.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOptions.Hint = ""
        Me.BtOptions.Image = My.Resources.Resources.CHECK_A
        Me.BtOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOptions.Location = New System.Drawing.Point(7, 19)
        Me.BtOptions.Name = "BtOptions"
        Me.BtOptions.Size = New System.Drawing.Size(95, 25)
        Me.BtOptions.TabIndex = 0
        Me.BtOptions.Text = "Options"
        Me.BtOptions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(128, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Country:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCountry
        '
        Me.TxCountry.Location = New System.Drawing.Point(187, 116)
        Me.TxCountry.MaxLength = 30
        Me.TxCountry.Name = "TxCountry"
        Me.TxCountry.Size = New System.Drawing.Size(80, 20)
        Me.TxCountry.TabIndex = 8
        '
        'ChMedical
        '
        Me.ChMedical.AutoSize = True
        Me.ChMedical.Location = New System.Drawing.Point(111, 118)
        Me.ChMedical.Name = "ChMedical"
        Me.ChMedical.Size = New System.Drawing.Size(67, 17)
        Me.ChMedical.TabIndex = 2
        Me.ChMedical.Text = "Medi-Cal"
        Me.ChMedical.UseVisualStyleBackColor = True
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(263, 90)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel2.TabIndex = 103
        Me.BsLabel2.Text = "ERA ID:"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxClearinghouseID
        '
        Me.TxClearinghouseID.Location = New System.Drawing.Point(323, 90)
        Me.TxClearinghouseID.MaxLength = 4
        Me.TxClearinghouseID.Name = "TxClearinghouseID"
        Me.TxClearinghouseID.Size = New System.Drawing.Size(154, 20)
        Me.TxClearinghouseID.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(270, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 104
        Me.Label9.Text = "Contact:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxContact
        '
        Me.TxContact.Location = New System.Drawing.Point(323, 16)
        Me.TxContact.MaxLength = 30
        Me.TxContact.Name = "TxContact"
        Me.TxContact.Size = New System.Drawing.Size(135, 20)
        Me.TxContact.TabIndex = 1
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.TxPayorIdUB04)
        Me.BsGroupBox1.Controls.Add(Me.Lb2)
        Me.BsGroupBox1.Controls.Add(Me.Label15)
        Me.BsGroupBox1.Controls.Add(Me.TxName)
        Me.BsGroupBox1.Controls.Add(Me.TxCode)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.CmInsType)
        Me.BsGroupBox1.Controls.Add(Me.TxClearinghouseID)
        Me.BsGroupBox1.Controls.Add(Me.LbFeeRate)
        Me.BsGroupBox1.Controls.Add(Me.CmFeeRate)
        Me.BsGroupBox1.Controls.Add(Me.LbIdentification)
        Me.BsGroupBox1.Controls.Add(Me.TxIdentification)
        Me.BsGroupBox1.Controls.Add(Me.TxClmOffice)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(497, 144)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(23, 117)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel3.TabIndex = 104
        Me.BsLabel3.Text = "UB-04:"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPayorIdUB04
        '
        Me.TxPayorIdUB04.Location = New System.Drawing.Point(102, 117)
        Me.TxPayorIdUB04.Name = "TxPayorIdUB04"
        Me.TxPayorIdUB04.Size = New System.Drawing.Size(155, 20)
        Me.TxPayorIdUB04.TabIndex = 7
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.Label3)
        Me.BsGroupBox2.Controls.Add(Me.Label8)
        Me.BsGroupBox2.Controls.Add(Me.TxCity)
        Me.BsGroupBox2.Controls.Add(Me.Label9)
        Me.BsGroupBox2.Controls.Add(Me.Label4)
        Me.BsGroupBox2.Controls.Add(Me.TxContact)
        Me.BsGroupBox2.Controls.Add(Me.TxAddress)
        Me.BsGroupBox2.Controls.Add(Me.Label5)
        Me.BsGroupBox2.Controls.Add(Me.TxCountry)
        Me.BsGroupBox2.Controls.Add(Me.Label6)
        Me.BsGroupBox2.Controls.Add(Me.Label2)
        Me.BsGroupBox2.Controls.Add(Me.Label7)
        Me.BsGroupBox2.Controls.Add(Me.Label10)
        Me.BsGroupBox2.Controls.Add(Me.TxPhone2)
        Me.BsGroupBox2.Controls.Add(Me.TxPhone)
        Me.BsGroupBox2.Controls.Add(Me.CmStates)
        Me.BsGroupBox2.Controls.Add(Me.TxFax)
        Me.BsGroupBox2.Controls.Add(Me.TxZip)
        Me.BsGroupBox2.Controls.Add(Me.TxAddress2)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 162)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(497, 140)
        Me.BsGroupBox2.TabIndex = 1
        Me.BsGroupBox2.TabStop = False
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.ChIsMedicareCrossover)
        Me.BsGroupBox3.Controls.Add(Me.CmAnesthesiaConversionFactor)
        Me.BsGroupBox3.Controls.Add(Me.BtAnesthesiaConversionFactor)
        Me.BsGroupBox3.Controls.Add(Me.TxAnesthesiaConversionFactor)
        Me.BsGroupBox3.Controls.Add(Me.LbAnesthesiaConversionFactor)
        Me.BsGroupBox3.Controls.Add(Me.Label12)
        Me.BsGroupBox3.Controls.Add(Me.CmBillType)
        Me.BsGroupBox3.Controls.Add(Me.CmAssignment)
        Me.BsGroupBox3.Controls.Add(Me.Label13)
        Me.BsGroupBox3.Controls.Add(Me.ChMedical)
        Me.BsGroupBox3.Controls.Add(Me.CmPB33)
        Me.BsGroupBox3.Controls.Add(Me.LbIDType)
        Me.BsGroupBox3.Controls.Add(Me.LbMedicare)
        Me.BsGroupBox3.Controls.Add(Me.CmMedicare)
        Me.BsGroupBox3.Location = New System.Drawing.Point(12, 308)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(267, 166)
        Me.BsGroupBox3.TabIndex = 2
        Me.BsGroupBox3.TabStop = False
        '
        'BsGroupBox4
        '
        Me.BsGroupBox4.Controls.Add(Me.BtOptions)
        Me.BsGroupBox4.Controls.Add(Me.BtAnesthesia)
        Me.BsGroupBox4.Location = New System.Drawing.Point(292, 308)
        Me.BsGroupBox4.Name = "BsGroupBox4"
        Me.BsGroupBox4.Size = New System.Drawing.Size(217, 166)
        Me.BsGroupBox4.TabIndex = 3
        Me.BsGroupBox4.TabStop = False
        '
        'ChIsMedicareCrossover
        '
        Me.ChIsMedicareCrossover.AutoSize = True
        Me.ChIsMedicareCrossover.Location = New System.Drawing.Point(111, 141)
        Me.ChIsMedicareCrossover.Name = "ChIsMedicareCrossover"
        Me.ChIsMedicareCrossover.Size = New System.Drawing.Size(120, 17)
        Me.ChIsMedicareCrossover.TabIndex = 5
        Me.ChIsMedicareCrossover.Text = "Medicare Crossover"
        Me.ChIsMedicareCrossover.UseVisualStyleBackColor = True
        '
        'FrInsurEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 509)
        Me.Controls.Add(Me.BsGroupBox4)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrInsurEdit"
        Me.Text = "FrInsurEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox2, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox3, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox4, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.BsGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
