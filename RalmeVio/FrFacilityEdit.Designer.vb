<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrFacilityEdit
    Inherits RalmeVio.bsFormEdit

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrFacilityEdit))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxFacility = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.TxFacNPI = New RalmeVio.bsTextbox()
        Me.LbNPI = New RalmeVio.BsLabel()
        Me.LbCommercial = New System.Windows.Forms.Label()
        Me.TxCommercial = New System.Windows.Forms.TextBox()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.TxPName = New RalmeVio.bsTextbox()
        Me.TxPZip = New RalmeVio.spLookUpZipCodeControl()
        Me.TxPCity = New RalmeVio.bsTextbox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxPPhone = New RalmeVio.bsMask.bsTxPhoneExt()
        Me.TxPAddress = New RalmeVio.bsTextbox()
        Me.TxPFax = New RalmeVio.bsMask.bsTxPhone()
        Me.CmPStates = New RalmeVio.spCmbStates()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.BsLabel6 = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxAddress = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxFax = New RalmeVio.bsMask.bsTxPhone()
        Me.TxZip = New RalmeVio.spLookUpZipCodeControl()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxPhone = New RalmeVio.bsMask.bsTxPhone()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CmServPl = New RalmeVio.spCmbServPl()
        Me.CmStates = New RalmeVio.spCmbStates()
        Me.TxCity = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxStateNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxLocationNo = New System.Windows.Forms.TextBox()
        Me.lbLocation = New System.Windows.Forms.Label()
        Me.ChIsInstitutional = New RalmeVio.BsCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BsLabel8 = New RalmeVio.BsLabel()
        Me.TxPNPI = New RalmeVio.bsTextbox()
        Me.RbEIN = New RalmeVio.BsRadioButton()
        Me.RbSSN = New RalmeVio.BsRadioButton()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.TxTaxIDPayTo = New RalmeVio.bsTextbox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCancel.Location = New System.Drawing.Point(341, 701)
        Me.BtCancel.Size = New System.Drawing.Size(164, 42)
        Me.BtCancel.TabIndex = 21
        '
        'BtSave
        '
        Me.BtSave.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtSave.Location = New System.Drawing.Point(172, 701)
        Me.BtSave.Size = New System.Drawing.Size(164, 42)
        Me.BtSave.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(127, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name of Facility"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxFacility
        '
        Me.TxFacility.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFacility.Location = New System.Drawing.Point(130, 50)
        Me.TxFacility.MaxLength = 30
        Me.TxFacility.Name = "TxFacility"
        Me.TxFacility.Size = New System.Drawing.Size(344, 25)
        Me.TxFacility.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Quick Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxCode
        '
        Me.TxCode.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxCode.Location = New System.Drawing.Point(13, 50)
        Me.TxCode.MaxLength = 30
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(108, 25)
        Me.TxCode.TabIndex = 0
        '
        'TxFacNPI
        '
        Me.TxFacNPI.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFacNPI.IsGreenEmptyAlways = False
        Me.TxFacNPI.IsMandatory = False
        Me.TxFacNPI.Location = New System.Drawing.Point(15, 44)
        Me.TxFacNPI.MaxLength = 20
        Me.TxFacNPI.Name = "TxFacNPI"
        Me.TxFacNPI.Size = New System.Drawing.Size(160, 25)
        Me.TxFacNPI.TabIndex = 0
        '
        'LbNPI
        '
        Me.LbNPI.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbNPI.Location = New System.Drawing.Point(13, 21)
        Me.LbNPI.Name = "LbNPI"
        Me.LbNPI.Size = New System.Drawing.Size(89, 20)
        Me.LbNPI.TabIndex = 107
        Me.LbNPI.Text = "NPI"
        Me.LbNPI.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LbCommercial
        '
        Me.LbCommercial.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCommercial.Location = New System.Drawing.Point(181, 21)
        Me.LbCommercial.Name = "LbCommercial"
        Me.LbCommercial.Size = New System.Drawing.Size(80, 20)
        Me.LbCommercial.TabIndex = 108
        Me.LbCommercial.Text = "Commercial No:"
        Me.LbCommercial.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxCommercial
        '
        Me.TxCommercial.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxCommercial.Location = New System.Drawing.Point(184, 44)
        Me.TxCommercial.MaxLength = 37
        Me.TxCommercial.Name = "TxCommercial"
        Me.TxCommercial.Size = New System.Drawing.Size(155, 25)
        Me.TxCommercial.TabIndex = 1
        '
        'BsLabel11
        '
        Me.BsLabel11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel11.Location = New System.Drawing.Point(6, 29)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel11.TabIndex = 117
        Me.BsLabel11.Text = "Name"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPName
        '
        Me.TxPName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPName.IsGreenEmptyAlways = False
        Me.TxPName.IsMandatory = False
        Me.TxPName.Location = New System.Drawing.Point(9, 52)
        Me.TxPName.MaxLength = 40
        Me.TxPName.Name = "TxPName"
        Me.TxPName.Size = New System.Drawing.Size(465, 25)
        Me.TxPName.TabIndex = 0
        '
        'TxPZip
        '
        Me.TxPZip.IsGreenEmptyAlways = False
        Me.TxPZip.IsMandatory = False
        Me.TxPZip.IsReadOnly = False
        Me.TxPZip.Location = New System.Drawing.Point(300, 161)
        Me.TxPZip.Name = "TxPZip"
        Me.TxPZip.Size = New System.Drawing.Size(175, 20)
        Me.TxPZip.TabIndex = 4
        Me.TxPZip.TextExt = ""
        Me.TxPZip.Value = 0
        '
        'TxPCity
        '
        Me.TxPCity.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPCity.IsGreenEmptyAlways = False
        Me.TxPCity.IsMandatory = False
        Me.TxPCity.Location = New System.Drawing.Point(10, 158)
        Me.TxPCity.MaxLength = 30
        Me.TxPCity.Name = "TxPCity"
        Me.TxPCity.Size = New System.Drawing.Size(165, 25)
        Me.TxPCity.TabIndex = 2
        '
        'BsLabel1
        '
        Me.BsLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(8, 84)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(66, 20)
        Me.BsLabel1.TabIndex = 118
        Me.BsLabel1.Text = "Address"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPPhone
        '
        Me.TxPPhone.ExcludeMaskFromValue = False
        Me.TxPPhone.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPPhone.Location = New System.Drawing.Point(179, 214)
        Me.TxPPhone.Name = "TxPPhone"
        Me.TxPPhone.Size = New System.Drawing.Size(145, 25)
        Me.TxPPhone.TabIndex = 6
        Me.TxPPhone.Text = "(   )    -     ext      "
        Me.TxPPhone.Value = ""
        '
        'TxPAddress
        '
        Me.TxPAddress.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPAddress.IsGreenEmptyAlways = False
        Me.TxPAddress.IsMandatory = False
        Me.TxPAddress.Location = New System.Drawing.Point(10, 107)
        Me.TxPAddress.MaxLength = 30
        Me.TxPAddress.Name = "TxPAddress"
        Me.TxPAddress.Size = New System.Drawing.Size(464, 25)
        Me.TxPAddress.TabIndex = 1
        '
        'TxPFax
        '
        Me.TxPFax.ExcludeMaskFromValue = False
        Me.TxPFax.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPFax.Location = New System.Drawing.Point(330, 214)
        Me.TxPFax.Name = "TxPFax"
        Me.TxPFax.Size = New System.Drawing.Size(144, 25)
        Me.TxPFax.TabIndex = 7
        Me.TxPFax.Text = "(   )    -    "
        Me.TxPFax.Value = ""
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
        Me.CmPStates.Location = New System.Drawing.Point(181, 161)
        Me.CmPStates.Name = "CmPStates"
        Me.CmPStates.Size = New System.Drawing.Size(111, 26)
        Me.CmPStates.TabIndex = 3
        '
        'BsLabel2
        '
        Me.BsLabel2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel2.Location = New System.Drawing.Point(181, 139)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(47, 20)
        Me.BsLabel2.TabIndex = 112
        Me.BsLabel2.Text = "State"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel4
        '
        Me.BsLabel4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel4.Location = New System.Drawing.Point(327, 190)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(30, 20)
        Me.BsLabel4.TabIndex = 116
        Me.BsLabel4.Text = "Fax"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel5
        '
        Me.BsLabel5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel5.Location = New System.Drawing.Point(181, 191)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel5.TabIndex = 115
        Me.BsLabel5.Text = "Phone"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel6
        '
        Me.BsLabel6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel6.Location = New System.Drawing.Point(305, 139)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(30, 20)
        Me.BsLabel6.TabIndex = 114
        Me.BsLabel6.Text = "Zip"
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel7
        '
        Me.BsLabel7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel7.Location = New System.Drawing.Point(8, 139)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(57, 20)
        Me.BsLabel7.TabIndex = 113
        Me.BsLabel7.Text = "City"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TxAddress)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TxFax)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxZip)
        Me.GroupBox1.Controls.Add(Me.TxCode)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TxPhone)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxFacility)
        Me.GroupBox1.Controls.Add(Me.CmServPl)
        Me.GroupBox1.Controls.Add(Me.CmStates)
        Me.GroupBox1.Controls.Add(Me.TxCity)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(487, 254)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Facility Data"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(14, 82)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(107, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Place of Service"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAddress
        '
        Me.TxAddress.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxAddress.Location = New System.Drawing.Point(130, 106)
        Me.TxAddress.MaxLength = 55
        Me.TxAddress.Name = "TxAddress"
        Me.TxAddress.Size = New System.Drawing.Size(344, 25)
        Me.TxAddress.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(297, 135)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 20)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Zip"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(127, 82)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 20)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Address"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxFax
        '
        Me.TxFax.ExcludeMaskFromValue = False
        Me.TxFax.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFax.Location = New System.Drawing.Point(181, 211)
        Me.TxFax.MaxLength = 30
        Me.TxFax.Name = "TxFax"
        Me.TxFax.Size = New System.Drawing.Size(158, 25)
        Me.TxFax.TabIndex = 8
        Me.TxFax.Text = "(   )    -    "
        Me.TxFax.Value = ""
        '
        'TxZip
        '
        Me.TxZip.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxZip.IsGreenEmptyAlways = False
        Me.TxZip.IsMandatory = False
        Me.TxZip.IsReadOnly = False
        Me.TxZip.Location = New System.Drawing.Point(296, 156)
        Me.TxZip.Name = "TxZip"
        Me.TxZip.Size = New System.Drawing.Size(178, 20)
        Me.TxZip.TabIndex = 6
        Me.TxZip.TextExt = ""
        Me.TxZip.Value = 0
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 188)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Phone"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPhone
        '
        Me.TxPhone.ExcludeMaskFromValue = False
        Me.TxPhone.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPhone.Location = New System.Drawing.Point(13, 211)
        Me.TxPhone.MaxLength = 30
        Me.TxPhone.Name = "TxPhone"
        Me.TxPhone.Size = New System.Drawing.Size(160, 25)
        Me.TxPhone.TabIndex = 7
        Me.TxPhone.Text = "(   )    -    "
        Me.TxPhone.Value = ""
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(181, 133)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 20)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "State"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(181, 188)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 20)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Fax"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmServPl
        '
        Me.CmServPl.AllowAddItem = False
        Me.CmServPl.AllowAllProviders = False
        Me.CmServPl.AllowDrop = True
        Me.CmServPl.AllowEditItem = False
        Me.CmServPl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmServPl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmServPl.IntegralHeight = False
        Me.CmServPl.IsGreenEmptyAlways = False
        Me.CmServPl.IsMandatory = False
        Me.CmServPl.Location = New System.Drawing.Point(13, 105)
        Me.CmServPl.Name = "CmServPl"
        Me.CmServPl.Size = New System.Drawing.Size(108, 26)
        Me.CmServPl.TabIndex = 2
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
        Me.CmStates.Location = New System.Drawing.Point(181, 156)
        Me.CmStates.Name = "CmStates"
        Me.CmStates.Size = New System.Drawing.Size(109, 26)
        Me.CmStates.TabIndex = 5
        '
        'TxCity
        '
        Me.TxCity.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxCity.Location = New System.Drawing.Point(13, 156)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(160, 25)
        Me.TxCity.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(10, 133)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 20)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "City"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxStateNo
        '
        Me.TxStateNo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxStateNo.Location = New System.Drawing.Point(184, 95)
        Me.TxStateNo.MaxLength = 37
        Me.TxStateNo.Name = "TxStateNo"
        Me.TxStateNo.Size = New System.Drawing.Size(127, 25)
        Me.TxStateNo.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(181, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 20)
        Me.Label4.TabIndex = 113
        Me.Label4.Text = "State Lic. No:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxLocationNo
        '
        Me.TxLocationNo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxLocationNo.Location = New System.Drawing.Point(16, 95)
        Me.TxLocationNo.MaxLength = 37
        Me.TxLocationNo.Name = "TxLocationNo"
        Me.TxLocationNo.Size = New System.Drawing.Size(159, 25)
        Me.TxLocationNo.TabIndex = 3
        '
        'lbLocation
        '
        Me.lbLocation.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLocation.Location = New System.Drawing.Point(14, 75)
        Me.lbLocation.Name = "lbLocation"
        Me.lbLocation.Size = New System.Drawing.Size(63, 20)
        Me.lbLocation.TabIndex = 111
        Me.lbLocation.Text = "Location No:"
        Me.lbLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChIsInstitutional
        '
        Me.ChIsInstitutional.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChIsInstitutional.Location = New System.Drawing.Point(348, 96)
        Me.ChIsInstitutional.Name = "ChIsInstitutional"
        Me.ChIsInstitutional.Size = New System.Drawing.Size(125, 24)
        Me.ChIsInstitutional.TabIndex = 7
        Me.ChIsInstitutional.Text = "Institutional Facility"
        Me.ChIsInstitutional.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.GroupBox2.Controls.Add(Me.BsLabel8)
        Me.GroupBox2.Controls.Add(Me.TxPNPI)
        Me.GroupBox2.Controls.Add(Me.BsLabel11)
        Me.GroupBox2.Controls.Add(Me.BsLabel7)
        Me.GroupBox2.Controls.Add(Me.BsLabel6)
        Me.GroupBox2.Controls.Add(Me.BsLabel5)
        Me.GroupBox2.Controls.Add(Me.BsLabel4)
        Me.GroupBox2.Controls.Add(Me.BsLabel2)
        Me.GroupBox2.Controls.Add(Me.CmPStates)
        Me.GroupBox2.Controls.Add(Me.TxPName)
        Me.GroupBox2.Controls.Add(Me.TxPFax)
        Me.GroupBox2.Controls.Add(Me.TxPZip)
        Me.GroupBox2.Controls.Add(Me.TxPAddress)
        Me.GroupBox2.Controls.Add(Me.TxPCity)
        Me.GroupBox2.Controls.Add(Me.TxPPhone)
        Me.GroupBox2.Controls.Add(Me.BsLabel1)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 424)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(487, 257)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pay to address"
        '
        'BsLabel8
        '
        Me.BsLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel8.Location = New System.Drawing.Point(9, 190)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(44, 20)
        Me.BsLabel8.TabIndex = 110
        Me.BsLabel8.Text = "NPI"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxPNPI
        '
        Me.TxPNPI.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPNPI.IsGreenEmptyAlways = False
        Me.TxPNPI.IsMandatory = False
        Me.TxPNPI.Location = New System.Drawing.Point(9, 213)
        Me.TxPNPI.MaxLength = 20
        Me.TxPNPI.Name = "TxPNPI"
        Me.TxPNPI.Size = New System.Drawing.Size(164, 25)
        Me.TxPNPI.TabIndex = 5
        '
        'RbEIN
        '
        Me.RbEIN.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbEIN.Location = New System.Drawing.Point(411, 75)
        Me.RbEIN.Name = "RbEIN"
        Me.RbEIN.Size = New System.Drawing.Size(64, 21)
        Me.RbEIN.TabIndex = 6
        Me.RbEIN.Text = "EIN"
        '
        'RbSSN
        '
        Me.RbSSN.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbSSN.Location = New System.Drawing.Point(348, 75)
        Me.RbSSN.Name = "RbSSN"
        Me.RbSSN.Size = New System.Drawing.Size(57, 21)
        Me.RbSSN.TabIndex = 5
        Me.RbSSN.Text = "SSN"
        '
        'BsLabel3
        '
        Me.BsLabel3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel3.Location = New System.Drawing.Point(345, 26)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(42, 20)
        Me.BsLabel3.TabIndex = 120
        Me.BsLabel3.Text = "Tax ID:"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTaxIDPayTo
        '
        Me.TxTaxIDPayTo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxTaxIDPayTo.IsGreenEmptyAlways = False
        Me.TxTaxIDPayTo.IsMandatory = False
        Me.TxTaxIDPayTo.Location = New System.Drawing.Point(348, 44)
        Me.TxTaxIDPayTo.MaxLength = 30
        Me.TxTaxIDPayTo.Name = "TxTaxIDPayTo"
        Me.TxTaxIDPayTo.Size = New System.Drawing.Size(126, 25)
        Me.TxTaxIDPayTo.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.GroupBox4.Controls.Add(Me.LbCommercial)
        Me.GroupBox4.Controls.Add(Me.TxLocationNo)
        Me.GroupBox4.Controls.Add(Me.ChIsInstitutional)
        Me.GroupBox4.Controls.Add(Me.BsLabel3)
        Me.GroupBox4.Controls.Add(Me.RbEIN)
        Me.GroupBox4.Controls.Add(Me.TxStateNo)
        Me.GroupBox4.Controls.Add(Me.RbSSN)
        Me.GroupBox4.Controls.Add(Me.lbLocation)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.TxTaxIDPayTo)
        Me.GroupBox4.Controls.Add(Me.TxCommercial)
        Me.GroupBox4.Controls.Add(Me.LbNPI)
        Me.GroupBox4.Controls.Add(Me.TxFacNPI)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 278)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(487, 133)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Credentials"
        '
        'FrFacilityEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(510, 746)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrFacilityEdit"
        Me.Text = "FrFacilityEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LbCommercial As Label
    Friend WithEvents TxCommercial As TextBox
    Friend WithEvents BsLabel11 As BsLabel
    Friend WithEvents TxPName As bsTextbox
    Friend WithEvents TxPZip As spLookUpZipCodeControl
    Friend WithEvents TxPCity As bsTextbox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents TxPPhone As bsMask.bsTxPhoneExt
    Friend WithEvents TxPAddress As bsTextbox
    Friend WithEvents TxPFax As bsMask.bsTxPhone
    Friend WithEvents CmPStates As spCmbStates
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TxFax As bsMask.bsTxPhone
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents TxZip As spLookUpZipCodeControl
    Friend WithEvents TxAddress As TextBox
    Friend WithEvents CmStates As spCmbStates
    Friend WithEvents Label17 As Label
    Friend WithEvents CmServPl As spCmbServPl
    Friend WithEvents TxCity As TextBox
    Friend WithEvents TxPhone As bsMask.bsTxPhone
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents TxTaxIDPayTo As bsTextbox
    Friend WithEvents RbEIN As BsRadioButton
    Friend WithEvents RbSSN As BsRadioButton
    Friend WithEvents BsLabel8 As BsLabel
    Friend WithEvents TxPNPI As bsTextbox
    Friend WithEvents ChIsInstitutional As BsCheckBox
    Friend WithEvents TxStateNo As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TxLocationNo As TextBox
    Friend WithEvents lbLocation As Label
    Friend WithEvents TxFacNPI As bsTextbox
    Friend WithEvents LbNPI As BsLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxFacility As TextBox
    Friend WithEvents TxCode As TextBox
End Class
