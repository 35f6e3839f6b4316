Partial Class FrPhysRefEdit
    Inherits RalmeVio.bsFormEdit

    Friend WithEvents TxTaxonomy As RalmeVio.bsTextbox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents BsGroupBox2 As RalmeVio.BsGroupBox
    Friend WithEvents ChIsPrintOrderingAddress As RalmeVio.BsCheckBox

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Call FormNew()
    End Sub

    Public Sub New(lcCurId As Integer)
        MyBase.New()
        Me.CurID = lcCurId
        If lcCurId = 0 Then Me.Mode = C_NEW Else Me.Mode = C_EDIT
        Me.InitializeComponent()
        Call Me.FormNew()
    End Sub

    'Форма переопределяет dispose для очистки списка компонентов.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmLicenseType As spCmbLicenseType
    Friend WithEvents TxProvNPI As bsTextbox
    Friend WithEvents LbNPI As BsLabel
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
    Friend WithEvents TxAddress1 As bsTextbox
    Friend WithEvents TxAddress2 As bsTextbox
    Friend WithEvents TxMiddleName As bsTextbox
    Friend WithEvents TxFirstName As bsTextbox
    Friend WithEvents TxLicense As bsTextbox
    Friend WithEvents TxCode As bsTextbox
    Friend WithEvents Label10 As BsLabel
    Friend WithEvents CmStates As spCmbStates
    Friend WithEvents TxPhone As RalmeVio.bsMask.bsTxPhoneExt
    Friend WithEvents TxFax As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents TxCell As RalmeVio.bsMask.bsTxPhone
    Friend WithEvents TxZip As spLookUpZipCodeControl
    Friend WithEvents LbTitle As BsLabel
    Friend WithEvents TxTitle As bsTextbox
    Friend WithEvents TxLastName As RalmeVio.bsTextbox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPhysRefEdit))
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
        Me.TxCode = New RalmeVio.bsTextbox()
        Me.Label13 = New RalmeVio.BsLabel()
        Me.CmStates = New RalmeVio.spCmbStates()
        Me.TxAddress2 = New RalmeVio.bsTextbox()
        Me.Label10 = New RalmeVio.BsLabel()
        Me.TxPhone = New RalmeVio.bsMask.bsTxPhoneExt()
        Me.TxFax = New RalmeVio.bsMask.bsTxPhone()
        Me.TxCell = New RalmeVio.bsMask.bsTxPhone()
        Me.TxZip = New RalmeVio.spLookUpZipCodeControl()
        Me.LbTitle = New RalmeVio.BsLabel()
        Me.TxTitle = New RalmeVio.bsTextbox()
        Me.TxProvNPI = New RalmeVio.bsTextbox()
        Me.LbNPI = New RalmeVio.BsLabel()
        Me.CmLicenseType = New RalmeVio.spCmbLicenseType()
        Me.TxTaxonomy = New RalmeVio.bsTextbox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.ChIsPrintOrderingAddress = New RalmeVio.BsCheckBox()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(386, 377)
        Me.BtCancel.TabIndex = 3
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(291, 377)
        Me.BtSave.TabIndex = 2
        '
        'TxLastName
        '
        Me.TxLastName.IsGreenEmptyAlways = False
        Me.TxLastName.IsMandatory = False
        Me.TxLastName.Location = New System.Drawing.Point(104, 41)
        Me.TxLastName.MaxLength = 30
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(180, 20)
        Me.TxLastName.TabIndex = 2
        '
        'Lb2
        '
        Me.Lb2.Location = New System.Drawing.Point(24, 41)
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
        Me.TxMiddleName.Location = New System.Drawing.Point(264, 66)
        Me.TxMiddleName.MaxLength = 30
        Me.TxMiddleName.Name = "TxMiddleName"
        Me.TxMiddleName.Size = New System.Drawing.Size(20, 20)
        Me.TxMiddleName.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(239, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "MI:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxFirstName
        '
        Me.TxFirstName.IsGreenEmptyAlways = False
        Me.TxFirstName.IsMandatory = False
        Me.TxFirstName.Location = New System.Drawing.Point(104, 66)
        Me.TxFirstName.MaxLength = 30
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(130, 20)
        Me.TxFirstName.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "First Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(250, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Cell:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(250, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Fax:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(250, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Phone:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 71)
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
        Me.TxAddress1.Location = New System.Drawing.Point(95, 16)
        Me.TxAddress1.MaxLength = 30
        Me.TxAddress1.Name = "TxAddress1"
        Me.TxAddress1.Size = New System.Drawing.Size(135, 20)
        Me.TxAddress1.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 96)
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
        Me.TxCity.Location = New System.Drawing.Point(95, 91)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(135, 20)
        Me.TxCity.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 16)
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
        Me.TxLicense.Location = New System.Drawing.Point(254, 116)
        Me.TxLicense.MaxLength = 37
        Me.TxLicense.Name = "TxLicense"
        Me.TxLicense.Size = New System.Drawing.Size(100, 20)
        Me.TxLicense.TabIndex = 7
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(104, 16)
        Me.TxCode.MaxLength = 30
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(60, 20)
        Me.TxCode.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(24, 16)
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
        Me.CmStates.Location = New System.Drawing.Point(95, 116)
        Me.CmStates.Name = "CmStates"
        Me.CmStates.Size = New System.Drawing.Size(50, 21)
        Me.CmStates.TabIndex = 25
        '
        'TxAddress2
        '
        Me.TxAddress2.IsGreenEmptyAlways = False
        Me.TxAddress2.IsMandatory = False
        Me.TxAddress2.Location = New System.Drawing.Point(95, 41)
        Me.TxAddress2.MaxLength = 30
        Me.TxAddress2.Name = "TxAddress2"
        Me.TxAddress2.Size = New System.Drawing.Size(135, 20)
        Me.TxAddress2.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(15, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "State:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPhone
        '
        Me.TxPhone.ExcludeMaskFromValue = False
        Me.TxPhone.Location = New System.Drawing.Point(310, 16)
        Me.TxPhone.Name = "TxPhone"
        Me.TxPhone.Size = New System.Drawing.Size(135, 20)
        Me.TxPhone.TabIndex = 26
        Me.TxPhone.Text = "(   )    -     ext      "
        Me.TxPhone.Value = ""
        '
        'TxFax
        '
        Me.TxFax.ExcludeMaskFromValue = False
        Me.TxFax.Location = New System.Drawing.Point(310, 41)
        Me.TxFax.Name = "TxFax"
        Me.TxFax.Size = New System.Drawing.Size(85, 20)
        Me.TxFax.TabIndex = 27
        Me.TxFax.Text = "(   )    -    "
        Me.TxFax.Value = ""
        '
        'TxCell
        '
        Me.TxCell.ExcludeMaskFromValue = False
        Me.TxCell.Location = New System.Drawing.Point(310, 66)
        Me.TxCell.Name = "TxCell"
        Me.TxCell.Size = New System.Drawing.Size(85, 20)
        Me.TxCell.TabIndex = 28
        Me.TxCell.Text = "(   )    -    "
        Me.TxCell.Value = ""
        '
        'TxZip
        '
        Me.TxZip.IsGreenEmptyAlways = False
        Me.TxZip.IsMandatory = False
        Me.TxZip.IsReadOnly = False
        Me.TxZip.Location = New System.Drawing.Point(95, 66)
        Me.TxZip.Name = "TxZip"
        Me.TxZip.Size = New System.Drawing.Size(135, 20)
        Me.TxZip.TabIndex = 23
        Me.TxZip.TextExt = ""
        Me.TxZip.Value = 0
        '
        'LbTitle
        '
        Me.LbTitle.Location = New System.Drawing.Point(24, 91)
        Me.LbTitle.Name = "LbTitle"
        Me.LbTitle.Size = New System.Drawing.Size(30, 20)
        Me.LbTitle.TabIndex = 0
        Me.LbTitle.Text = "Title:"
        Me.LbTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTitle
        '
        Me.TxTitle.IsGreenEmptyAlways = False
        Me.TxTitle.IsMandatory = False
        Me.TxTitle.Location = New System.Drawing.Point(104, 91)
        Me.TxTitle.MaxLength = 30
        Me.TxTitle.Name = "TxTitle"
        Me.TxTitle.Size = New System.Drawing.Size(60, 20)
        Me.TxTitle.TabIndex = 5
        '
        'TxProvNPI
        '
        Me.TxProvNPI.IsGreenEmptyAlways = False
        Me.TxProvNPI.IsMandatory = False
        Me.TxProvNPI.Location = New System.Drawing.Point(104, 146)
        Me.TxProvNPI.MaxLength = 20
        Me.TxProvNPI.Name = "TxProvNPI"
        Me.TxProvNPI.Size = New System.Drawing.Size(160, 20)
        Me.TxProvNPI.TabIndex = 9
        '
        'LbNPI
        '
        Me.LbNPI.Location = New System.Drawing.Point(24, 146)
        Me.LbNPI.Name = "LbNPI"
        Me.LbNPI.Size = New System.Drawing.Size(65, 20)
        Me.LbNPI.TabIndex = 0
        Me.LbNPI.Text = "NPI:"
        Me.LbNPI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmLicenseType
        '
        Me.CmLicenseType.AllowAddItem = False
        Me.CmLicenseType.AllowAllProviders = False
        Me.CmLicenseType.AllowDrop = True
        Me.CmLicenseType.AllowEditItem = False
        Me.CmLicenseType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmLicenseType.IntegralHeight = False
        Me.CmLicenseType.IsGreenEmptyAlways = False
        Me.CmLicenseType.IsMandatory = False
        Me.CmLicenseType.Location = New System.Drawing.Point(104, 116)
        Me.CmLicenseType.MaxDropDownItems = 50
        Me.CmLicenseType.Name = "CmLicenseType"
        Me.CmLicenseType.Size = New System.Drawing.Size(135, 21)
        Me.CmLicenseType.TabIndex = 6
        '
        'TxTaxonomy
        '
        Me.TxTaxonomy.IsGreenEmptyAlways = False
        Me.TxTaxonomy.IsMandatory = False
        Me.TxTaxonomy.Location = New System.Drawing.Point(104, 172)
        Me.TxTaxonomy.MaxLength = 20
        Me.TxTaxonomy.Name = "TxTaxonomy"
        Me.TxTaxonomy.Size = New System.Drawing.Size(160, 20)
        Me.TxTaxonomy.TabIndex = 94
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(24, 172)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(65, 20)
        Me.BsLabel1.TabIndex = 93
        Me.BsLabel1.Text = "Taxonomy:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.CmLicenseType)
        Me.BsGroupBox1.Controls.Add(Me.TxTaxonomy)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.Label13)
        Me.BsGroupBox1.Controls.Add(Me.TxCode)
        Me.BsGroupBox1.Controls.Add(Me.TxProvNPI)
        Me.BsGroupBox1.Controls.Add(Me.TxMiddleName)
        Me.BsGroupBox1.Controls.Add(Me.LbNPI)
        Me.BsGroupBox1.Controls.Add(Me.Lb2)
        Me.BsGroupBox1.Controls.Add(Me.LbTitle)
        Me.BsGroupBox1.Controls.Add(Me.TxLastName)
        Me.BsGroupBox1.Controls.Add(Me.TxTitle)
        Me.BsGroupBox1.Controls.Add(Me.TxLicense)
        Me.BsGroupBox1.Controls.Add(Me.Label2)
        Me.BsGroupBox1.Controls.Add(Me.TxFirstName)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(456, 200)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.ChIsPrintOrderingAddress)
        Me.BsGroupBox2.Controls.Add(Me.Label3)
        Me.BsGroupBox2.Controls.Add(Me.Label4)
        Me.BsGroupBox2.Controls.Add(Me.TxZip)
        Me.BsGroupBox2.Controls.Add(Me.Label6)
        Me.BsGroupBox2.Controls.Add(Me.Label7)
        Me.BsGroupBox2.Controls.Add(Me.Label8)
        Me.BsGroupBox2.Controls.Add(Me.Label9)
        Me.BsGroupBox2.Controls.Add(Me.TxCell)
        Me.BsGroupBox2.Controls.Add(Me.Label10)
        Me.BsGroupBox2.Controls.Add(Me.TxCity)
        Me.BsGroupBox2.Controls.Add(Me.CmStates)
        Me.BsGroupBox2.Controls.Add(Me.TxFax)
        Me.BsGroupBox2.Controls.Add(Me.TxPhone)
        Me.BsGroupBox2.Controls.Add(Me.TxAddress2)
        Me.BsGroupBox2.Controls.Add(Me.TxAddress1)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 218)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(456, 151)
        Me.BsGroupBox2.TabIndex = 1
        Me.BsGroupBox2.TabStop = False
        '
        'ChIsPrintOrderingAddress
        '
        Me.ChIsPrintOrderingAddress.AutoSize = True
        Me.ChIsPrintOrderingAddress.Location = New System.Drawing.Point(254, 119)
        Me.ChIsPrintOrderingAddress.Name = "ChIsPrintOrderingAddress"
        Me.ChIsPrintOrderingAddress.Size = New System.Drawing.Size(170, 17)
        Me.ChIsPrintOrderingAddress.TabIndex = 29
        Me.ChIsPrintOrderingAddress.Text = "Print Ordering Address in ANSI"
        Me.ChIsPrintOrderingAddress.UseVisualStyleBackColor = True
        '
        'FrPhysRefEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(481, 405)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrPhysRefEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox2, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
