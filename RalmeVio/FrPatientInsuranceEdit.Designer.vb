Partial Class FrPatientInsuranceEdit
    Inherits bsFormRf

    Friend WithEvents Gb1 As BsGroupBox
    Friend WithEvents Gb2 As BsGroupBox
    Friend WithEvents Gb3 As BsGroupBox
    Friend WithEvents CmLabel As System.Windows.Forms.ComboBox
    Friend WithEvents LbLabel As BsLabel
    Friend WithEvents ChActive As BsCheckBox
    Friend WithEvents CmInsurance As RalmeVio.spCmbInsurance
    Friend WithEvents LbInsurance As BsLabel
    Friend WithEvents TxIdNo As bsTextbox
    Friend WithEvents LbIdNo As BsLabel
    Friend WithEvents BtSSN As System.Windows.Forms.Button
    Friend WithEvents TxGroupNo As bsTextbox
    Friend WithEvents LbGroupNo As BsLabel
    Friend WithEvents TxPlanName As bsTextbox
    Friend WithEvents LbPlanName As BsLabel
    Friend WithEvents TxEmployer As bsTextbox
    Friend WithEvents LbEmployer As BsLabel
    Friend WithEvents TxStDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbStDate As BsLabel
    Friend WithEvents TxExpDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbExpDate As BsLabel
    Friend WithEvents ChCoPayInd As BsCheckBox
    Friend WithEvents TxCoPayDol As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxCoPayPer As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents LbCoPayPer As BsLabel
    Friend WithEvents TxDeductible As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents LbDeductible As BsLabel
    Friend WithEvents ChSign As BsCheckBox
    Friend WithEvents ChAsSame As BsCheckBox
    Friend WithEvents BtPatAddress As System.Windows.Forms.Button
    Friend WithEvents TxLastName As bsTextbox
    Friend WithEvents LbLastName As BsLabel
    Friend WithEvents TxFirstName As bsTextbox
    Friend WithEvents LbFirstName As BsLabel
    Friend WithEvents TxAddress As bsTextbox
    Friend WithEvents LbAddress As BsLabel
    Friend WithEvents TxCity As bsTextbox
    Friend WithEvents LbCity As BsLabel
    Friend WithEvents CmState As RalmeVio.spCmbStates
    Friend WithEvents LbState As BsLabel
    Friend WithEvents TxZipCode As bsTextbox
    Friend WithEvents LbZipCode As BsLabel
    Friend WithEvents TxZipExt As bsTextbox
    Friend WithEvents TxDob As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbDob As BsLabel
    Friend WithEvents CmSex As System.Windows.Forms.ComboBox
    Friend WithEvents LbSex As BsLabel
    Friend WithEvents TxWcClaimNo As bsTextbox
    Friend WithEvents LbWcClaimNo As BsLabel
    Friend WithEvents TxWcEmployer As bsTextbox
    Friend WithEvents LbWcEmployer As BsLabel
    Friend WithEvents TxWcAdjuster As bsTextbox
    Friend WithEvents LbWcAdjuster As BsLabel
    Friend WithEvents TxWcDateInjury As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbWcDateInjury As BsLabel
    Friend WithEvents TxWcState As bsTextbox
    Friend WithEvents LbWcState As BsLabel
    Friend WithEvents BtSave As bsBtOk
    Friend WithEvents btCancel As bsBtCancel

    Private Sub InitializeComponent()
        Me.Gb1 = New BsGroupBox()
        Me.Gb2 = New BsGroupBox()
        Me.Gb3 = New BsGroupBox()
        Me.CmLabel = New System.Windows.Forms.ComboBox()
        Me.LbLabel = New BsLabel()
        Me.ChActive = New BsCheckBox()
        Me.CmInsurance = New RalmeVio.spCmbInsurance()
        Me.LbInsurance = New BsLabel()
        Me.TxIdNo = New bsTextbox()
        Me.LbIdNo = New BsLabel()
        Me.BtSSN = New System.Windows.Forms.Button()
        Me.TxGroupNo = New bsTextbox()
        Me.LbGroupNo = New BsLabel()
        Me.TxPlanName = New bsTextbox()
        Me.LbPlanName = New BsLabel()
        Me.TxEmployer = New bsTextbox()
        Me.LbEmployer = New BsLabel()
        Me.TxStDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbStDate = New BsLabel()
        Me.TxExpDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbExpDate = New BsLabel()
        Me.ChCoPayInd = New BsCheckBox()
        Me.TxCoPayDol = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxCoPayPer = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.LbCoPayPer = New BsLabel()
        Me.TxDeductible = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.LbDeductible = New BsLabel()
        Me.ChSign = New BsCheckBox()
        Me.ChAsSame = New BsCheckBox()
        Me.BtPatAddress = New System.Windows.Forms.Button()
        Me.TxLastName = New bsTextbox()
        Me.LbLastName = New BsLabel()
        Me.TxFirstName = New bsTextbox()
        Me.LbFirstName = New BsLabel()
        Me.TxAddress = New bsTextbox()
        Me.LbAddress = New BsLabel()
        Me.TxCity = New bsTextbox()
        Me.LbCity = New BsLabel()
        Me.CmState = New RalmeVio.spCmbStates()
        Me.LbState = New BsLabel()
        Me.TxZipCode = New bsTextbox()
        Me.LbZipCode = New BsLabel()
        Me.TxZipExt = New bsTextbox()
        Me.TxDob = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbDob = New BsLabel()
        Me.CmSex = New System.Windows.Forms.ComboBox()
        Me.LbSex = New BsLabel()
        Me.TxWcClaimNo = New bsTextbox()
        Me.LbWcClaimNo = New BsLabel()
        Me.TxWcEmployer = New bsTextbox()
        Me.LbWcEmployer = New BsLabel()
        Me.TxWcAdjuster = New bsTextbox()
        Me.LbWcAdjuster = New BsLabel()
        Me.TxWcDateInjury = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbWcDateInjury = New BsLabel()
        Me.TxWcState = New bsTextbox()
        Me.LbWcState = New BsLabel()
        Me.BtSave = New bsBtOk()
        Me.btCancel = New bsBtCancel()
        Me.Gb1.SuspendLayout()
        Me.Gb2.SuspendLayout()
        Me.Gb3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmLabel
        '
        Me.CmLabel.Location = New System.Drawing.Point(110, 20)
        Me.CmLabel.Name = "CmLabel"
        Me.CmLabel.Size = New System.Drawing.Size(120, 20)
        Me.CmLabel.TabIndex = 1
        Me.CmLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'LbLabel
        '
        Me.LbLabel.AutoSize = True
        Me.LbLabel.Location = New System.Drawing.Point(10, 23)
        Me.LbLabel.Name = "LbLabel"
        Me.LbLabel.Text = "Insurance Type"
        '
        'ChActive
        '
        Me.ChActive.Location = New System.Drawing.Point(260, 20)
        Me.ChActive.Name = "ChActive"
        Me.ChActive.Size = New System.Drawing.Size(80, 20)
        Me.ChActive.TabIndex = 2
        Me.ChActive.Text = "Active"
        '
        'CmInsurance
        '
        Me.CmInsurance.Location = New System.Drawing.Point(110, 47)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(230, 20)
        Me.CmInsurance.TabIndex = 3
        '
        'LbInsurance
        '
        Me.LbInsurance.AutoSize = True
        Me.LbInsurance.Location = New System.Drawing.Point(10, 50)
        Me.LbInsurance.Name = "LbInsurance"
        Me.LbInsurance.Text = "Insurance"
        '
        'TxIdNo
        '
        Me.TxIdNo.Location = New System.Drawing.Point(110, 74)
        Me.TxIdNo.Name = "TxIdNo"
        Me.TxIdNo.Size = New System.Drawing.Size(150, 20)
        Me.TxIdNo.TabIndex = 4
        '
        'LbIdNo
        '
        Me.LbIdNo.AutoSize = True
        Me.LbIdNo.Location = New System.Drawing.Point(10, 77)
        Me.LbIdNo.Name = "LbIdNo"
        Me.LbIdNo.Text = "Insured ID"
        '
        'BtSSN
        '
        Me.BtSSN.Location = New System.Drawing.Point(265, 73)
        Me.BtSSN.Name = "BtSSN"
        Me.BtSSN.Size = New System.Drawing.Size(75, 23)
        Me.BtSSN.TabIndex = 5
        Me.BtSSN.Text = "SSN"
        '
        'TxGroupNo
        '
        Me.TxGroupNo.Location = New System.Drawing.Point(110, 101)
        Me.TxGroupNo.Name = "TxGroupNo"
        Me.TxGroupNo.Size = New System.Drawing.Size(230, 20)
        Me.TxGroupNo.TabIndex = 6
        '
        'LbGroupNo
        '
        Me.LbGroupNo.AutoSize = True
        Me.LbGroupNo.Location = New System.Drawing.Point(10, 104)
        Me.LbGroupNo.Name = "LbGroupNo"
        Me.LbGroupNo.Text = "Group #"
        '
        'TxPlanName
        '
        Me.TxPlanName.Location = New System.Drawing.Point(110, 128)
        Me.TxPlanName.Name = "TxPlanName"
        Me.TxPlanName.Size = New System.Drawing.Size(230, 20)
        Me.TxPlanName.TabIndex = 7
        '
        'LbPlanName
        '
        Me.LbPlanName.AutoSize = True
        Me.LbPlanName.Location = New System.Drawing.Point(10, 131)
        Me.LbPlanName.Name = "LbPlanName"
        Me.LbPlanName.Text = "Plan Name"
        '
        'TxEmployer
        '
        Me.TxEmployer.Location = New System.Drawing.Point(110, 155)
        Me.TxEmployer.Name = "TxEmployer"
        Me.TxEmployer.Size = New System.Drawing.Size(230, 20)
        Me.TxEmployer.TabIndex = 8
        '
        'LbEmployer
        '
        Me.LbEmployer.AutoSize = True
        Me.LbEmployer.Location = New System.Drawing.Point(10, 158)
        Me.LbEmployer.Name = "LbEmployer"
        Me.LbEmployer.Text = "Employer"
        '
        'TxStDate
        '
        Me.TxStDate.Location = New System.Drawing.Point(110, 182)
        Me.TxStDate.Name = "TxStDate"
        Me.TxStDate.Size = New System.Drawing.Size(80, 20)
        Me.TxStDate.TabIndex = 9
        Me.TxStDate.ExcludeMaskFromValue = False
        '
        'LbStDate
        '
        Me.LbStDate.AutoSize = True
        Me.LbStDate.Location = New System.Drawing.Point(10, 185)
        Me.LbStDate.Name = "LbStDate"
        Me.LbStDate.Text = "Start Date"
        '
        'TxExpDate
        '
        Me.TxExpDate.Location = New System.Drawing.Point(260, 182)
        Me.TxExpDate.Name = "TxExpDate"
        Me.TxExpDate.Size = New System.Drawing.Size(80, 20)
        Me.TxExpDate.TabIndex = 10
        Me.TxExpDate.ExcludeMaskFromValue = False
        '
        'LbExpDate
        '
        Me.LbExpDate.AutoSize = True
        Me.LbExpDate.Location = New System.Drawing.Point(198, 185)
        Me.LbExpDate.Name = "LbExpDate"
        Me.LbExpDate.Text = "Exp. Date"
        '
        'ChCoPayInd
        '
        Me.ChCoPayInd.Location = New System.Drawing.Point(10, 209)
        Me.ChCoPayInd.Name = "ChCoPayInd"
        Me.ChCoPayInd.Size = New System.Drawing.Size(90, 20)
        Me.ChCoPayInd.TabIndex = 11
        Me.ChCoPayInd.Text = "Co-Pay"
        '
        'TxCoPayDol
        '
        Me.TxCoPayDol.Location = New System.Drawing.Point(110, 209)
        Me.TxCoPayDol.Name = "TxCoPayDol"
        Me.TxCoPayDol.Size = New System.Drawing.Size(70, 20)
        Me.TxCoPayDol.TabIndex = 12
        Me.TxCoPayDol.ExcludeMaskFromValue = False
        Me.TxCoPayDol.InputMask = "######0.00"
        Me.TxCoPayDol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxCoPayPer
        '
        Me.TxCoPayPer.Location = New System.Drawing.Point(260, 209)
        Me.TxCoPayPer.Name = "TxCoPayPer"
        Me.TxCoPayPer.Size = New System.Drawing.Size(50, 20)
        Me.TxCoPayPer.TabIndex = 13
        Me.TxCoPayPer.ExcludeMaskFromValue = False
        Me.TxCoPayPer.InputMask = "##0"
        Me.TxCoPayPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LbCoPayPer
        '
        Me.LbCoPayPer.AutoSize = True
        Me.LbCoPayPer.Location = New System.Drawing.Point(205, 212)
        Me.LbCoPayPer.Name = "LbCoPayPer"
        Me.LbCoPayPer.Text = "Co-Pay %"
        '
        'TxDeductible
        '
        Me.TxDeductible.Location = New System.Drawing.Point(110, 236)
        Me.TxDeductible.Name = "TxDeductible"
        Me.TxDeductible.Size = New System.Drawing.Size(70, 20)
        Me.TxDeductible.TabIndex = 14
        Me.TxDeductible.ExcludeMaskFromValue = False
        Me.TxDeductible.InputMask = "######0.00"
        Me.TxDeductible.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LbDeductible
        '
        Me.LbDeductible.AutoSize = True
        Me.LbDeductible.Location = New System.Drawing.Point(10, 239)
        Me.LbDeductible.Name = "LbDeductible"
        Me.LbDeductible.Text = "Deductible"
        '
        'ChSign
        '
        Me.ChSign.Location = New System.Drawing.Point(200, 236)
        Me.ChSign.Name = "ChSign"
        Me.ChSign.Size = New System.Drawing.Size(140, 20)
        Me.ChSign.TabIndex = 15
        Me.ChSign.Text = "Signature on File"
        '
        'ChAsSame
        '
        Me.ChAsSame.Location = New System.Drawing.Point(10, 20)
        Me.ChAsSame.Name = "ChAsSame"
        Me.ChAsSame.Size = New System.Drawing.Size(200, 20)
        Me.ChAsSame.TabIndex = 16
        Me.ChAsSame.Text = "Insured Same as Patient"
        '
        'BtPatAddress
        '
        Me.BtPatAddress.Location = New System.Drawing.Point(220, 17)
        Me.BtPatAddress.Name = "BtPatAddress"
        Me.BtPatAddress.Size = New System.Drawing.Size(120, 23)
        Me.BtPatAddress.TabIndex = 17
        Me.BtPatAddress.Text = "Patient Address"
        '
        'TxLastName
        '
        Me.TxLastName.Location = New System.Drawing.Point(110, 47)
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(230, 20)
        Me.TxLastName.TabIndex = 18
        '
        'LbLastName
        '
        Me.LbLastName.AutoSize = True
        Me.LbLastName.Location = New System.Drawing.Point(10, 50)
        Me.LbLastName.Name = "LbLastName"
        Me.LbLastName.Text = "Last Name"
        '
        'TxFirstName
        '
        Me.TxFirstName.Location = New System.Drawing.Point(110, 74)
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(230, 20)
        Me.TxFirstName.TabIndex = 19
        '
        'LbFirstName
        '
        Me.LbFirstName.AutoSize = True
        Me.LbFirstName.Location = New System.Drawing.Point(10, 77)
        Me.LbFirstName.Name = "LbFirstName"
        Me.LbFirstName.Text = "First Name"
        '
        'TxAddress
        '
        Me.TxAddress.Location = New System.Drawing.Point(110, 101)
        Me.TxAddress.Name = "TxAddress"
        Me.TxAddress.Size = New System.Drawing.Size(230, 20)
        Me.TxAddress.TabIndex = 20
        '
        'LbAddress
        '
        Me.LbAddress.AutoSize = True
        Me.LbAddress.Location = New System.Drawing.Point(10, 104)
        Me.LbAddress.Name = "LbAddress"
        Me.LbAddress.Text = "Address"
        '
        'TxCity
        '
        Me.TxCity.Location = New System.Drawing.Point(110, 128)
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(230, 20)
        Me.TxCity.TabIndex = 21
        '
        'LbCity
        '
        Me.LbCity.AutoSize = True
        Me.LbCity.Location = New System.Drawing.Point(10, 131)
        Me.LbCity.Name = "LbCity"
        Me.LbCity.Text = "City"
        '
        'CmState
        '
        Me.CmState.Location = New System.Drawing.Point(110, 155)
        Me.CmState.Name = "CmState"
        Me.CmState.Size = New System.Drawing.Size(60, 20)
        Me.CmState.TabIndex = 22
        '
        'LbState
        '
        Me.LbState.AutoSize = True
        Me.LbState.Location = New System.Drawing.Point(10, 158)
        Me.LbState.Name = "LbState"
        Me.LbState.Text = "State"
        '
        'TxZipCode
        '
        Me.TxZipCode.Location = New System.Drawing.Point(210, 155)
        Me.TxZipCode.Name = "TxZipCode"
        Me.TxZipCode.Size = New System.Drawing.Size(70, 20)
        Me.TxZipCode.TabIndex = 23
        '
        'LbZipCode
        '
        Me.LbZipCode.AutoSize = True
        Me.LbZipCode.Location = New System.Drawing.Point(155, 158)
        Me.LbZipCode.Name = "LbZipCode"
        Me.LbZipCode.Text = "Zip"
        '
        'TxZipExt
        '
        Me.TxZipExt.Location = New System.Drawing.Point(290, 155)
        Me.TxZipExt.Name = "TxZipExt"
        Me.TxZipExt.Size = New System.Drawing.Size(50, 20)
        Me.TxZipExt.TabIndex = 24
        '
        'TxDob
        '
        Me.TxDob.Location = New System.Drawing.Point(110, 182)
        Me.TxDob.Name = "TxDob"
        Me.TxDob.Size = New System.Drawing.Size(80, 20)
        Me.TxDob.TabIndex = 25
        Me.TxDob.ExcludeMaskFromValue = False
        '
        'LbDob
        '
        Me.LbDob.AutoSize = True
        Me.LbDob.Location = New System.Drawing.Point(10, 185)
        Me.LbDob.Name = "LbDob"
        Me.LbDob.Text = "Date of Birth"
        '
        'CmSex
        '
        Me.CmSex.Location = New System.Drawing.Point(260, 182)
        Me.CmSex.Name = "CmSex"
        Me.CmSex.Size = New System.Drawing.Size(50, 20)
        Me.CmSex.TabIndex = 26
        Me.CmSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'LbSex
        '
        Me.LbSex.AutoSize = True
        Me.LbSex.Location = New System.Drawing.Point(205, 185)
        Me.LbSex.Name = "LbSex"
        Me.LbSex.Text = "Sex"
        '
        'TxWcClaimNo
        '
        Me.TxWcClaimNo.Location = New System.Drawing.Point(110, 20)
        Me.TxWcClaimNo.Name = "TxWcClaimNo"
        Me.TxWcClaimNo.Size = New System.Drawing.Size(230, 20)
        Me.TxWcClaimNo.TabIndex = 27
        '
        'LbWcClaimNo
        '
        Me.LbWcClaimNo.AutoSize = True
        Me.LbWcClaimNo.Location = New System.Drawing.Point(10, 23)
        Me.LbWcClaimNo.Name = "LbWcClaimNo"
        Me.LbWcClaimNo.Text = "Claim #"
        '
        'TxWcEmployer
        '
        Me.TxWcEmployer.Location = New System.Drawing.Point(110, 47)
        Me.TxWcEmployer.Name = "TxWcEmployer"
        Me.TxWcEmployer.Size = New System.Drawing.Size(230, 20)
        Me.TxWcEmployer.TabIndex = 28
        '
        'LbWcEmployer
        '
        Me.LbWcEmployer.AutoSize = True
        Me.LbWcEmployer.Location = New System.Drawing.Point(10, 50)
        Me.LbWcEmployer.Name = "LbWcEmployer"
        Me.LbWcEmployer.Text = "Employer"
        '
        'TxWcAdjuster
        '
        Me.TxWcAdjuster.Location = New System.Drawing.Point(110, 74)
        Me.TxWcAdjuster.Name = "TxWcAdjuster"
        Me.TxWcAdjuster.Size = New System.Drawing.Size(230, 20)
        Me.TxWcAdjuster.TabIndex = 29
        '
        'LbWcAdjuster
        '
        Me.LbWcAdjuster.AutoSize = True
        Me.LbWcAdjuster.Location = New System.Drawing.Point(10, 77)
        Me.LbWcAdjuster.Name = "LbWcAdjuster"
        Me.LbWcAdjuster.Text = "Adjuster"
        '
        'TxWcDateInjury
        '
        Me.TxWcDateInjury.Location = New System.Drawing.Point(110, 101)
        Me.TxWcDateInjury.Name = "TxWcDateInjury"
        Me.TxWcDateInjury.Size = New System.Drawing.Size(80, 20)
        Me.TxWcDateInjury.TabIndex = 30
        Me.TxWcDateInjury.ExcludeMaskFromValue = False
        '
        'LbWcDateInjury
        '
        Me.LbWcDateInjury.AutoSize = True
        Me.LbWcDateInjury.Location = New System.Drawing.Point(10, 104)
        Me.LbWcDateInjury.Name = "LbWcDateInjury"
        Me.LbWcDateInjury.Text = "Date of Injury"
        '
        'TxWcState
        '
        Me.TxWcState.Location = New System.Drawing.Point(290, 101)
        Me.TxWcState.Name = "TxWcState"
        Me.TxWcState.Size = New System.Drawing.Size(50, 20)
        Me.TxWcState.TabIndex = 31
        '
        'LbWcState
        '
        Me.LbWcState.AutoSize = True
        Me.LbWcState.Location = New System.Drawing.Point(235, 104)
        Me.LbWcState.Name = "LbWcState"
        Me.LbWcState.Text = "State"
        '
        'Gb1
        '
        Me.Gb1.Controls.Add(Me.CmLabel)
        Me.Gb1.Controls.Add(Me.LbLabel)
        Me.Gb1.Controls.Add(Me.ChActive)
        Me.Gb1.Controls.Add(Me.CmInsurance)
        Me.Gb1.Controls.Add(Me.LbInsurance)
        Me.Gb1.Controls.Add(Me.TxIdNo)
        Me.Gb1.Controls.Add(Me.LbIdNo)
        Me.Gb1.Controls.Add(Me.BtSSN)
        Me.Gb1.Controls.Add(Me.TxGroupNo)
        Me.Gb1.Controls.Add(Me.LbGroupNo)
        Me.Gb1.Controls.Add(Me.TxPlanName)
        Me.Gb1.Controls.Add(Me.LbPlanName)
        Me.Gb1.Controls.Add(Me.TxEmployer)
        Me.Gb1.Controls.Add(Me.LbEmployer)
        Me.Gb1.Controls.Add(Me.TxStDate)
        Me.Gb1.Controls.Add(Me.LbStDate)
        Me.Gb1.Controls.Add(Me.TxExpDate)
        Me.Gb1.Controls.Add(Me.LbExpDate)
        Me.Gb1.Controls.Add(Me.ChCoPayInd)
        Me.Gb1.Controls.Add(Me.TxCoPayDol)
        Me.Gb1.Controls.Add(Me.TxCoPayPer)
        Me.Gb1.Controls.Add(Me.LbCoPayPer)
        Me.Gb1.Controls.Add(Me.TxDeductible)
        Me.Gb1.Controls.Add(Me.LbDeductible)
        Me.Gb1.Controls.Add(Me.ChSign)
        Me.Gb1.Location = New System.Drawing.Point(12, 5)
        Me.Gb1.Name = "Gb1"
        Me.Gb1.Size = New System.Drawing.Size(355, 268)
        Me.Gb1.TabStop = False
        Me.Gb1.Text = "Insurance"
        '
        'Gb2
        '
        Me.Gb2.Controls.Add(Me.ChAsSame)
        Me.Gb2.Controls.Add(Me.BtPatAddress)
        Me.Gb2.Controls.Add(Me.TxLastName)
        Me.Gb2.Controls.Add(Me.LbLastName)
        Me.Gb2.Controls.Add(Me.TxFirstName)
        Me.Gb2.Controls.Add(Me.LbFirstName)
        Me.Gb2.Controls.Add(Me.TxAddress)
        Me.Gb2.Controls.Add(Me.LbAddress)
        Me.Gb2.Controls.Add(Me.TxCity)
        Me.Gb2.Controls.Add(Me.LbCity)
        Me.Gb2.Controls.Add(Me.CmState)
        Me.Gb2.Controls.Add(Me.LbState)
        Me.Gb2.Controls.Add(Me.TxZipCode)
        Me.Gb2.Controls.Add(Me.LbZipCode)
        Me.Gb2.Controls.Add(Me.TxZipExt)
        Me.Gb2.Controls.Add(Me.TxDob)
        Me.Gb2.Controls.Add(Me.LbDob)
        Me.Gb2.Controls.Add(Me.CmSex)
        Me.Gb2.Controls.Add(Me.LbSex)
        Me.Gb2.Location = New System.Drawing.Point(375, 5)
        Me.Gb2.Name = "Gb2"
        Me.Gb2.Size = New System.Drawing.Size(355, 268)
        Me.Gb2.TabStop = False
        Me.Gb2.Text = "Insured"
        '
        'Gb3
        '
        Me.Gb3.Controls.Add(Me.TxWcClaimNo)
        Me.Gb3.Controls.Add(Me.LbWcClaimNo)
        Me.Gb3.Controls.Add(Me.TxWcEmployer)
        Me.Gb3.Controls.Add(Me.LbWcEmployer)
        Me.Gb3.Controls.Add(Me.TxWcAdjuster)
        Me.Gb3.Controls.Add(Me.LbWcAdjuster)
        Me.Gb3.Controls.Add(Me.TxWcDateInjury)
        Me.Gb3.Controls.Add(Me.LbWcDateInjury)
        Me.Gb3.Controls.Add(Me.TxWcState)
        Me.Gb3.Controls.Add(Me.LbWcState)
        Me.Gb3.Location = New System.Drawing.Point(12, 280)
        Me.Gb3.Name = "Gb3"
        Me.Gb3.Size = New System.Drawing.Size(355, 130)
        Me.Gb3.TabStop = False
        Me.Gb3.Text = "Workers' Comp"
        '
        'BtSave
        '
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Location = New System.Drawing.Point(534, 385)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 100
        Me.BtSave.Text = "Save"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(640, 385)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 25)
        Me.btCancel.TabIndex = 101
        Me.btCancel.Text = "Cancel"
        '
        'FrPatientInsuranceEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(742, 420)
        Me.Controls.Add(Me.Gb1)
        Me.Controls.Add(Me.Gb2)
        Me.Controls.Add(Me.Gb3)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.btCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrPatientInsuranceEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Gb1.ResumeLayout(False)
        Me.Gb1.PerformLayout()
        Me.Gb2.ResumeLayout(False)
        Me.Gb2.PerformLayout()
        Me.Gb3.ResumeLayout(False)
        Me.Gb3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
