<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrAmbulance
    Inherits RalmeVio.bsFormRf

    Friend WithEvents LbWeight As BsLabel
    Friend WithEvents LbMiles As BsLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel11 As BsLabel
    Friend WithEvents BsLabel10 As BsLabel
    Friend WithEvents BsLabel9 As BsLabel
    Friend WithEvents BsLabel8 As BsLabel
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents TxRoundTripDesc As bsTextbox
    Friend WithEvents TxStretcherDesc As bsTextbox
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents CmTrnsRsnCodes As spCmbTrnsReCodes
    Friend WithEvents CmAmbCond1 As spCmbAmbCondCodes
    Friend WithEvents CmAmbCond5 As spCmbAmbCondCodes
    Friend WithEvents CmAmbCond4 As spCmbAmbCondCodes
    Friend WithEvents CmAmbCond3 As spCmbAmbCondCodes
    Friend WithEvents CmAmbCond2 As spCmbAmbCondCodes
    Friend WithEvents TxMiles As bsMask.bsDecimalTextBox
    Friend WithEvents TxWeight As bsMask.bsDecimalTextBox
    Dim billType As Integer
    Friend WithEvents CmDropOffAddress As RalmeVio.spCmbAmbAddress
    Friend WithEvents CmPickupAddress As RalmeVio.spCmbAmbAddress
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents ChDropOffUsePatAddr As BsCheckBox
    Friend WithEvents ChPickUpUsePatAddr As BsCheckBox
    Friend WithEvents LnkRemoveAmbulanceData As System.Windows.Forms.LinkLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAmbulance))
        Me.LbWeight = New RalmeVio.BsLabel()
        Me.LbMiles = New RalmeVio.BsLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChDropOffUsePatAddr = New RalmeVio.BsCheckBox()
        Me.ChPickUpUsePatAddr = New RalmeVio.BsCheckBox()
        Me.CmDropOffAddress = New RalmeVio.spCmbAmbAddress()
        Me.CmPickupAddress = New RalmeVio.spCmbAmbAddress()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxMiles = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxWeight = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.CmAmbCond5 = New RalmeVio.spCmbAmbCondCodes()
        Me.CmAmbCond4 = New RalmeVio.spCmbAmbCondCodes()
        Me.CmAmbCond3 = New RalmeVio.spCmbAmbCondCodes()
        Me.CmAmbCond2 = New RalmeVio.spCmbAmbCondCodes()
        Me.CmAmbCond1 = New RalmeVio.spCmbAmbCondCodes()
        Me.CmTrnsRsnCodes = New RalmeVio.spCmbTrnsReCodes()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.BsLabel9 = New RalmeVio.BsLabel()
        Me.BsLabel8 = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.TxRoundTripDesc = New RalmeVio.bsTextbox()
        Me.TxStretcherDesc = New RalmeVio.bsTextbox()
        Me.BsLabel6 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.LnkRemoveAmbulanceData = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LbWeight
        '
        Me.LbWeight.AutoSize = True
        Me.LbWeight.Location = New System.Drawing.Point(49, 33)
        Me.LbWeight.Name = "LbWeight"
        Me.LbWeight.Size = New System.Drawing.Size(47, 13)
        Me.LbWeight.TabIndex = 4
        Me.LbWeight.Text = "Weight :"
        '
        'LbMiles
        '
        Me.LbMiles.AutoSize = True
        Me.LbMiles.Location = New System.Drawing.Point(200, 32)
        Me.LbMiles.Name = "LbMiles"
        Me.LbMiles.Size = New System.Drawing.Size(37, 13)
        Me.LbMiles.TabIndex = 8
        Me.LbMiles.Text = "Miles :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChDropOffUsePatAddr)
        Me.GroupBox1.Controls.Add(Me.ChPickUpUsePatAddr)
        Me.GroupBox1.Controls.Add(Me.CmDropOffAddress)
        Me.GroupBox1.Controls.Add(Me.CmPickupAddress)
        Me.GroupBox1.Controls.Add(Me.BsLabel3)
        Me.GroupBox1.Controls.Add(Me.BsLabel2)
        Me.GroupBox1.Controls.Add(Me.TxMiles)
        Me.GroupBox1.Controls.Add(Me.TxWeight)
        Me.GroupBox1.Controls.Add(Me.CmAmbCond5)
        Me.GroupBox1.Controls.Add(Me.CmAmbCond4)
        Me.GroupBox1.Controls.Add(Me.CmAmbCond3)
        Me.GroupBox1.Controls.Add(Me.CmAmbCond2)
        Me.GroupBox1.Controls.Add(Me.CmAmbCond1)
        Me.GroupBox1.Controls.Add(Me.CmTrnsRsnCodes)
        Me.GroupBox1.Controls.Add(Me.BsLabel11)
        Me.GroupBox1.Controls.Add(Me.BsLabel10)
        Me.GroupBox1.Controls.Add(Me.BsLabel9)
        Me.GroupBox1.Controls.Add(Me.BsLabel8)
        Me.GroupBox1.Controls.Add(Me.BsLabel7)
        Me.GroupBox1.Controls.Add(Me.TxRoundTripDesc)
        Me.GroupBox1.Controls.Add(Me.TxStretcherDesc)
        Me.GroupBox1.Controls.Add(Me.BsLabel6)
        Me.GroupBox1.Controls.Add(Me.BsLabel4)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.LbWeight)
        Me.GroupBox1.Controls.Add(Me.LbMiles)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(609, 226)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ambulance Information"
        '
        'ChDropOffUsePatAddr
        '
        Me.ChDropOffUsePatAddr.AutoSize = True
        Me.ChDropOffUsePatAddr.Location = New System.Drawing.Point(285, 183)
        Me.ChDropOffUsePatAddr.Name = "ChDropOffUsePatAddr"
        Me.ChDropOffUsePatAddr.Size = New System.Drawing.Size(120, 17)
        Me.ChDropOffUsePatAddr.TabIndex = 13
        Me.ChDropOffUsePatAddr.Text = "Use patient address"
        Me.ChDropOffUsePatAddr.UseVisualStyleBackColor = True
        '
        'ChPickUpUsePatAddr
        '
        Me.ChPickUpUsePatAddr.AutoSize = True
        Me.ChPickUpUsePatAddr.Location = New System.Drawing.Point(102, 183)
        Me.ChPickUpUsePatAddr.Name = "ChPickUpUsePatAddr"
        Me.ChPickUpUsePatAddr.Size = New System.Drawing.Size(120, 17)
        Me.ChPickUpUsePatAddr.TabIndex = 12
        Me.ChPickUpUsePatAddr.Text = "Use patient address"
        Me.ChPickUpUsePatAddr.UseVisualStyleBackColor = True
        '
        'CmDropOffAddress
        '
        Me.CmDropOffAddress.AllowAddItem = True
        Me.CmDropOffAddress.AllowAllProviders = False
        Me.CmDropOffAddress.AllowDrop = True
        Me.CmDropOffAddress.AllowEditItem = False
        Me.CmDropOffAddress.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmDropOffAddress.FormattingEnabled = True
        Me.CmDropOffAddress.IntegralHeight = False
        Me.CmDropOffAddress.IsGreenEmptyAlways = False
        Me.CmDropOffAddress.IsMandatory = False
        Me.CmDropOffAddress.Location = New System.Drawing.Point(285, 158)
        Me.CmDropOffAddress.Name = "CmDropOffAddress"
        Me.CmDropOffAddress.Size = New System.Drawing.Size(112, 21)
        Me.CmDropOffAddress.TabIndex = 11
        '
        'CmPickupAddress
        '
        Me.CmPickupAddress.AllowAddItem = True
        Me.CmPickupAddress.AllowAllProviders = False
        Me.CmPickupAddress.AllowDrop = True
        Me.CmPickupAddress.AllowEditItem = False
        Me.CmPickupAddress.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPickupAddress.FormattingEnabled = True
        Me.CmPickupAddress.IntegralHeight = False
        Me.CmPickupAddress.IsGreenEmptyAlways = False
        Me.CmPickupAddress.IsMandatory = False
        Me.CmPickupAddress.Location = New System.Drawing.Point(102, 158)
        Me.CmPickupAddress.Name = "CmPickupAddress"
        Me.CmPickupAddress.Size = New System.Drawing.Size(112, 21)
        Me.CmPickupAddress.TabIndex = 10
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(228, 161)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(51, 13)
        Me.BsLabel3.TabIndex = 42
        Me.BsLabel3.Text = "Drop-off :"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(47, 161)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(49, 13)
        Me.BsLabel2.TabIndex = 41
        Me.BsLabel2.Text = "Pick-up :"
        '
        'TxMiles
        '
        Me.TxMiles.ExcludeMaskFromValue = False
        Me.TxMiles.InputMask = "######0.00"
        Me.TxMiles.Location = New System.Drawing.Point(243, 28)
        Me.TxMiles.Name = "TxMiles"
        Me.TxMiles.Size = New System.Drawing.Size(64, 20)
        Me.TxMiles.TabIndex = 1
        Me.TxMiles.Text = "      0.00"
        Me.TxMiles.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxMiles.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxWeight
        '
        Me.TxWeight.ExcludeMaskFromValue = False
        Me.TxWeight.InputMask = "#####0.00"
        Me.TxWeight.Location = New System.Drawing.Point(102, 29)
        Me.TxWeight.Name = "TxWeight"
        Me.TxWeight.Size = New System.Drawing.Size(64, 20)
        Me.TxWeight.TabIndex = 0
        Me.TxWeight.Text = "     0.00"
        Me.TxWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxWeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'CmAmbCond5
        '
        Me.CmAmbCond5.AllowAddItem = False
        Me.CmAmbCond5.AllowAllProviders = False
        Me.CmAmbCond5.AllowDrop = True
        Me.CmAmbCond5.AllowEditItem = False
        Me.CmAmbCond5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAmbCond5.FormattingEnabled = True
        Me.CmAmbCond5.IntegralHeight = False
        Me.CmAmbCond5.IsGreenEmptyAlways = False
        Me.CmAmbCond5.IsMandatory = False
        Me.CmAmbCond5.Location = New System.Drawing.Point(285, 131)
        Me.CmAmbCond5.Name = "CmAmbCond5"
        Me.CmAmbCond5.Size = New System.Drawing.Size(121, 21)
        Me.CmAmbCond5.TabIndex = 9
        '
        'CmAmbCond4
        '
        Me.CmAmbCond4.AllowAddItem = False
        Me.CmAmbCond4.AllowAllProviders = False
        Me.CmAmbCond4.AllowDrop = True
        Me.CmAmbCond4.AllowEditItem = False
        Me.CmAmbCond4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAmbCond4.FormattingEnabled = True
        Me.CmAmbCond4.IntegralHeight = False
        Me.CmAmbCond4.IsGreenEmptyAlways = False
        Me.CmAmbCond4.IsMandatory = False
        Me.CmAmbCond4.Location = New System.Drawing.Point(102, 131)
        Me.CmAmbCond4.Name = "CmAmbCond4"
        Me.CmAmbCond4.Size = New System.Drawing.Size(121, 21)
        Me.CmAmbCond4.TabIndex = 8
        '
        'CmAmbCond3
        '
        Me.CmAmbCond3.AllowAddItem = False
        Me.CmAmbCond3.AllowAllProviders = False
        Me.CmAmbCond3.AllowDrop = True
        Me.CmAmbCond3.AllowEditItem = False
        Me.CmAmbCond3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAmbCond3.FormattingEnabled = True
        Me.CmAmbCond3.IntegralHeight = False
        Me.CmAmbCond3.IsGreenEmptyAlways = False
        Me.CmAmbCond3.IsMandatory = False
        Me.CmAmbCond3.Location = New System.Drawing.Point(472, 107)
        Me.CmAmbCond3.Name = "CmAmbCond3"
        Me.CmAmbCond3.Size = New System.Drawing.Size(121, 21)
        Me.CmAmbCond3.TabIndex = 7
        '
        'CmAmbCond2
        '
        Me.CmAmbCond2.AllowAddItem = False
        Me.CmAmbCond2.AllowAllProviders = False
        Me.CmAmbCond2.AllowDrop = True
        Me.CmAmbCond2.AllowEditItem = False
        Me.CmAmbCond2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAmbCond2.FormattingEnabled = True
        Me.CmAmbCond2.IntegralHeight = False
        Me.CmAmbCond2.IsGreenEmptyAlways = False
        Me.CmAmbCond2.IsMandatory = False
        Me.CmAmbCond2.Location = New System.Drawing.Point(285, 107)
        Me.CmAmbCond2.Name = "CmAmbCond2"
        Me.CmAmbCond2.Size = New System.Drawing.Size(121, 21)
        Me.CmAmbCond2.TabIndex = 6
        '
        'CmAmbCond1
        '
        Me.CmAmbCond1.AllowAddItem = False
        Me.CmAmbCond1.AllowAllProviders = False
        Me.CmAmbCond1.AllowDrop = True
        Me.CmAmbCond1.AllowEditItem = False
        Me.CmAmbCond1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAmbCond1.FormattingEnabled = True
        Me.CmAmbCond1.IntegralHeight = False
        Me.CmAmbCond1.IsGreenEmptyAlways = False
        Me.CmAmbCond1.IsMandatory = False
        Me.CmAmbCond1.Location = New System.Drawing.Point(102, 107)
        Me.CmAmbCond1.Name = "CmAmbCond1"
        Me.CmAmbCond1.Size = New System.Drawing.Size(121, 21)
        Me.CmAmbCond1.TabIndex = 5
        '
        'CmTrnsRsnCodes
        '
        Me.CmTrnsRsnCodes.AllowAddItem = False
        Me.CmTrnsRsnCodes.AllowAllProviders = False
        Me.CmTrnsRsnCodes.AllowDrop = True
        Me.CmTrnsRsnCodes.AllowEditItem = False
        Me.CmTrnsRsnCodes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmTrnsRsnCodes.FormattingEnabled = True
        Me.CmTrnsRsnCodes.IntegralHeight = False
        Me.CmTrnsRsnCodes.IsGreenEmptyAlways = False
        Me.CmTrnsRsnCodes.IsMandatory = False
        Me.CmTrnsRsnCodes.Location = New System.Drawing.Point(455, 28)
        Me.CmTrnsRsnCodes.Name = "CmTrnsRsnCodes"
        Me.CmTrnsRsnCodes.Size = New System.Drawing.Size(121, 21)
        Me.CmTrnsRsnCodes.TabIndex = 2
        '
        'BsLabel11
        '
        Me.BsLabel11.AutoSize = True
        Me.BsLabel11.Location = New System.Drawing.Point(416, 110)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel11.TabIndex = 40
        Me.BsLabel11.Text = "Cond. 3 :"
        '
        'BsLabel10
        '
        Me.BsLabel10.AutoSize = True
        Me.BsLabel10.Location = New System.Drawing.Point(229, 131)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel10.TabIndex = 39
        Me.BsLabel10.Text = "Cond. 5 :"
        '
        'BsLabel9
        '
        Me.BsLabel9.AutoSize = True
        Me.BsLabel9.Location = New System.Drawing.Point(229, 110)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel9.TabIndex = 38
        Me.BsLabel9.Text = "Cond. 2 :"
        '
        'BsLabel8
        '
        Me.BsLabel8.AutoSize = True
        Me.BsLabel8.Location = New System.Drawing.Point(46, 136)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel8.TabIndex = 37
        Me.BsLabel8.Text = "Cond. 4 :"
        '
        'BsLabel7
        '
        Me.BsLabel7.AutoSize = True
        Me.BsLabel7.Location = New System.Drawing.Point(46, 110)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(50, 13)
        Me.BsLabel7.TabIndex = 34
        Me.BsLabel7.Text = "Cond. 1 :"
        '
        'TxRoundTripDesc
        '
        Me.TxRoundTripDesc.IsGreenEmptyAlways = False
        Me.TxRoundTripDesc.IsMandatory = False
        Me.TxRoundTripDesc.Location = New System.Drawing.Point(102, 81)
        Me.TxRoundTripDesc.MaxLength = 80
        Me.TxRoundTripDesc.Name = "TxRoundTripDesc"
        Me.TxRoundTripDesc.Size = New System.Drawing.Size(456, 20)
        Me.TxRoundTripDesc.TabIndex = 4
        '
        'TxStretcherDesc
        '
        Me.TxStretcherDesc.IsGreenEmptyAlways = False
        Me.TxStretcherDesc.IsMandatory = False
        Me.TxStretcherDesc.Location = New System.Drawing.Point(102, 55)
        Me.TxStretcherDesc.MaxLength = 80
        Me.TxStretcherDesc.Name = "TxStretcherDesc"
        Me.TxStretcherDesc.Size = New System.Drawing.Size(456, 20)
        Me.TxStretcherDesc.TabIndex = 3
        '
        'BsLabel6
        '
        Me.BsLabel6.AutoSize = True
        Me.BsLabel6.Location = New System.Drawing.Point(2, 85)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(94, 13)
        Me.BsLabel6.TabIndex = 30
        Me.BsLabel6.Text = "Round Trip Desc :"
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(9, 59)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(87, 13)
        Me.BsLabel4.TabIndex = 28
        Me.BsLabel4.Text = "Stretcher Desc. :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(339, 32)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(114, 13)
        Me.BsLabel1.TabIndex = 22
        Me.BsLabel1.Text = "Trnspt. Reason Code :"
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(436, 243)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 1
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(531, 243)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 2
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LnkRemoveAmbulanceData
        '
        Me.LnkRemoveAmbulanceData.AutoSize = True
        Me.LnkRemoveAmbulanceData.Location = New System.Drawing.Point(14, 255)
        Me.LnkRemoveAmbulanceData.Name = "LnkRemoveAmbulanceData"
        Me.LnkRemoveAmbulanceData.Size = New System.Drawing.Size(195, 13)
        Me.LnkRemoveAmbulanceData.TabIndex = 3
        Me.LnkRemoveAmbulanceData.TabStop = True
        Me.LnkRemoveAmbulanceData.Text = "Remove ambulance data from this claim"
        '
        'FrAmbulance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(633, 280)
        Me.Controls.Add(Me.LnkRemoveAmbulanceData)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrAmbulance"
        Me.Text = "Edit Claim Ambulance Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
