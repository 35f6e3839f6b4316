<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSysInfoEdit
    Inherits bsFormEdit

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxAddress2 As RalmeVio.bsTextbox
    Friend WithEvents LbAddress2 As RalmeVio.BsLabel
    Friend WithEvents TxAddress1 As RalmeVio.bsTextbox
    Friend WithEvents TxPhone As RalmeVio.bsMask.bsTxPhoneExt
    Friend WithEvents BsAddress As RalmeVio.BsLabel
    Friend WithEvents LbPhone As RalmeVio.BsLabel
    Friend WithEvents TxName As RalmeVio.bsTextbox
    Friend WithEvents TxCity As RalmeVio.bsTextbox
    Friend WithEvents LbCity As RalmeVio.BsLabel
    Friend WithEvents LbContact As RalmeVio.BsLabel
    Friend WithEvents CmState As spCmbStates
    Friend WithEvents LbName As RalmeVio.BsLabel
    Friend WithEvents LbState As RalmeVio.BsLabel
    Friend WithEvents LbZip As RalmeVio.BsLabel
    Friend WithEvents TxContact As RalmeVio.bsTextbox
    Friend WithEvents TxZip As RalmeVio.spLookUpZipCodeControl
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents TxFax As RalmeVio.bsMask.bsTxPhoneExt
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents TxEmail As RalmeVio.bsTextbox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents BxGrid2 As RalmeVio.spBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSysInfoEdit))
        Me.BxGrid2 = New RalmeVio.spBox()
        Me.TxAddress2 = New RalmeVio.bsTextbox()
        Me.LbAddress2 = New RalmeVio.BsLabel()
        Me.TxAddress1 = New RalmeVio.bsTextbox()
        Me.TxPhone = New RalmeVio.bsMask.bsTxPhoneExt()
        Me.BsAddress = New RalmeVio.BsLabel()
        Me.LbPhone = New RalmeVio.BsLabel()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.TxCity = New RalmeVio.bsTextbox()
        Me.LbCity = New RalmeVio.BsLabel()
        Me.LbContact = New RalmeVio.BsLabel()
        Me.CmState = New RalmeVio.spCmbStates()
        Me.LbName = New RalmeVio.BsLabel()
        Me.LbState = New RalmeVio.BsLabel()
        Me.LbZip = New RalmeVio.BsLabel()
        Me.TxContact = New RalmeVio.bsTextbox()
        Me.TxZip = New RalmeVio.spLookUpZipCodeControl()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.TxFax = New RalmeVio.bsMask.bsTxPhoneExt()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxEmail = New RalmeVio.bsTextbox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        'BtCancel
        Me.BtCancel.Location = New System.Drawing.Point(313, 316)
        Me.BtCancel.TabIndex = 3
        'BtSave
        Me.BtSave.Location = New System.Drawing.Point(218, 316)
        Me.BtSave.TabIndex = 2
        'BxGrid2
        Me.BxGrid2.Location = New System.Drawing.Point(10, 10)
        Me.BxGrid2.Name = "BxGrid2"
        Me.BxGrid2.Size = New System.Drawing.Size(385, 200)
        Me.BxGrid2.TabIndex = 0
        Me.BxGrid2.TabStop = False
        'TxAddress2
        Me.TxAddress2.IsGreenEmptyAlways = False
        Me.TxAddress2.IsMandatory = False
        Me.TxAddress2.Location = New System.Drawing.Point(101, 230)
        Me.TxAddress2.Name = "TxAddress2"
        Me.TxAddress2.Size = New System.Drawing.Size(265, 20)
        Me.TxAddress2.TabIndex = 9
        'LbAddress2
        Me.LbAddress2.Location = New System.Drawing.Point(6, 230)
        Me.LbAddress2.Name = "LbAddress2"
        Me.LbAddress2.Size = New System.Drawing.Size(60, 20)
        Me.LbAddress2.TabIndex = 14
        Me.LbAddress2.Text = "Address 2:"
        Me.LbAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxAddress1
        Me.TxAddress1.IsGreenEmptyAlways = False
        Me.TxAddress1.IsMandatory = False
        Me.TxAddress1.Location = New System.Drawing.Point(101, 205)
        Me.TxAddress1.Name = "TxAddress1"
        Me.TxAddress1.Size = New System.Drawing.Size(265, 20)
        Me.TxAddress1.TabIndex = 8
        'TxPhone
        Me.TxPhone.ExcludeMaskFromValue = False
        Me.TxPhone.Location = New System.Drawing.Point(101, 103)
        Me.TxPhone.Name = "TxPhone"
        Me.TxPhone.Size = New System.Drawing.Size(130, 20)
        Me.TxPhone.TabIndex = 3
        Me.TxPhone.Text = "(   )    -     ext      "
        Me.TxPhone.Value = ""
        'BsAddress
        Me.BsAddress.Location = New System.Drawing.Point(6, 205)
        Me.BsAddress.Name = "BsAddress"
        Me.BsAddress.Size = New System.Drawing.Size(60, 20)
        Me.BsAddress.TabIndex = 12
        Me.BsAddress.Text = "Address 1:"
        Me.BsAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbPhone
        Me.LbPhone.Location = New System.Drawing.Point(6, 103)
        Me.LbPhone.Name = "LbPhone"
        Me.LbPhone.Size = New System.Drawing.Size(90, 20)
        Me.LbPhone.TabIndex = 4
        Me.LbPhone.Text = "Phone Number:"
        Me.LbPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxName
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(101, 26)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(265, 20)
        Me.TxName.TabIndex = 0
        'TxCity
        Me.TxCity.IsGreenEmptyAlways = False
        Me.TxCity.IsMandatory = False
        Me.TxCity.Location = New System.Drawing.Point(101, 180)
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(165, 20)
        Me.TxCity.TabIndex = 6
        'LbCity
        Me.LbCity.Location = New System.Drawing.Point(6, 180)
        Me.LbCity.Name = "LbCity"
        Me.LbCity.Size = New System.Drawing.Size(30, 20)
        Me.LbCity.TabIndex = 8
        Me.LbCity.Text = "City:"
        Me.LbCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbContact
        Me.LbContact.Location = New System.Drawing.Point(6, 51)
        Me.LbContact.Name = "LbContact"
        Me.LbContact.Size = New System.Drawing.Size(90, 20)
        Me.LbContact.TabIndex = 2
        Me.LbContact.Text = "Contact Name:"
        Me.LbContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmState
        Me.CmState.AllowAddItem = False
        Me.CmState.AllowAllProviders = False
        Me.CmState.AllowDrop = True
        Me.CmState.AllowEditItem = False
        Me.CmState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmState.IntegralHeight = False
        Me.CmState.IsGreenEmptyAlways = False
        Me.CmState.IsMandatory = False
        Me.CmState.Location = New System.Drawing.Point(316, 180)
        Me.CmState.Name = "CmState"
        Me.CmState.Size = New System.Drawing.Size(50, 21)
        Me.CmState.TabIndex = 7
        Me.CmState.Text = "SpCmbStates1"
        'LbName
        Me.LbName.Location = New System.Drawing.Point(6, 26)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(90, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "Company Name:"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbState
        Me.LbState.Location = New System.Drawing.Point(276, 180)
        Me.LbState.Name = "LbState"
        Me.LbState.Size = New System.Drawing.Size(35, 20)
        Me.LbState.TabIndex = 10
        Me.LbState.Text = "State:"
        Me.LbState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbZip
        Me.LbZip.Location = New System.Drawing.Point(6, 155)
        Me.LbZip.Name = "LbZip"
        Me.LbZip.Size = New System.Drawing.Size(32, 20)
        Me.LbZip.TabIndex = 6
        Me.LbZip.Text = "Zip:"
        Me.LbZip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxContact
        Me.TxContact.IsGreenEmptyAlways = False
        Me.TxContact.IsMandatory = False
        Me.TxContact.Location = New System.Drawing.Point(101, 51)
        Me.TxContact.Name = "TxContact"
        Me.TxContact.Size = New System.Drawing.Size(265, 20)
        Me.TxContact.TabIndex = 1
        'TxZip
        Me.TxZip.IsGreenEmptyAlways = False
        Me.TxZip.IsMandatory = False
        Me.TxZip.IsReadOnly = False
        Me.TxZip.Location = New System.Drawing.Point(101, 155)
        Me.TxZip.Name = "TxZip"
        Me.TxZip.Size = New System.Drawing.Size(135, 20)
        Me.TxZip.TabIndex = 5
        Me.TxZip.TextExt = ""
        Me.TxZip.Value = 0
        'BsGroupBox1
        Me.BsGroupBox1.Controls.Add(Me.TxFax)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.TxEmail)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.TxAddress2)
        Me.BsGroupBox1.Controls.Add(Me.LbAddress2)
        Me.BsGroupBox1.Controls.Add(Me.TxZip)
        Me.BsGroupBox1.Controls.Add(Me.TxAddress1)
        Me.BsGroupBox1.Controls.Add(Me.TxContact)
        Me.BsGroupBox1.Controls.Add(Me.TxPhone)
        Me.BsGroupBox1.Controls.Add(Me.LbZip)
        Me.BsGroupBox1.Controls.Add(Me.BsAddress)
        Me.BsGroupBox1.Controls.Add(Me.LbState)
        Me.BsGroupBox1.Controls.Add(Me.LbPhone)
        Me.BsGroupBox1.Controls.Add(Me.LbName)
        Me.BsGroupBox1.Controls.Add(Me.TxName)
        Me.BsGroupBox1.Controls.Add(Me.CmState)
        Me.BsGroupBox1.Controls.Add(Me.TxCity)
        Me.BsGroupBox1.Controls.Add(Me.LbContact)
        Me.BsGroupBox1.Controls.Add(Me.LbCity)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 40)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(379, 264)
        Me.BsGroupBox1.TabIndex = 1
        Me.BsGroupBox1.TabStop = False
        'TxFax
        Me.TxFax.ExcludeMaskFromValue = False
        Me.TxFax.Location = New System.Drawing.Point(101, 129)
        Me.TxFax.Name = "TxFax"
        Me.TxFax.Size = New System.Drawing.Size(130, 20)
        Me.TxFax.TabIndex = 4
        Me.TxFax.Text = "(   )    -     ext      "
        Me.TxFax.Value = ""
        'BsLabel2
        Me.BsLabel2.Location = New System.Drawing.Point(6, 129)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(90, 20)
        Me.BsLabel2.TabIndex = 18
        Me.BsLabel2.Text = "Fax Number:"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxEmail
        Me.TxEmail.IsGreenEmptyAlways = False
        Me.TxEmail.IsMandatory = False
        Me.TxEmail.Location = New System.Drawing.Point(101, 77)
        Me.TxEmail.Name = "TxEmail"
        Me.TxEmail.Size = New System.Drawing.Size(265, 20)
        Me.TxEmail.TabIndex = 2
        'BsLabel1
        Me.BsLabel1.Location = New System.Drawing.Point(6, 77)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel1.TabIndex = 16
        Me.BsLabel1.Text = "E-Mail:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel3
        Me.BsLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel3.Location = New System.Drawing.Point(12, 12)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(379, 28)
        Me.BsLabel3.TabIndex = 0
        Me.BsLabel3.Text = "My Information :"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'FrSysInfoEdit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 344)
        Me.ControlBox = False
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrSysInfoEdit"
        Me.Text = "System Information"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsLabel3, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
