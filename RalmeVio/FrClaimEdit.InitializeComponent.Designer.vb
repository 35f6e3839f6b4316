Partial Class FrClaimEdit
    Inherits RalmeVio.bsFormRf


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClaimEdit))
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtSave = New RalmeVio.bsBtSave
        Me.LbIsNotBill = New System.Windows.Forms.Label
        Me.TxTotalCharge = New RalmeVio.bsTextbox
        Me.LbTotalCharge = New RalmeVio.BsLabel
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.BtAdd = New RalmeVio.bsBtAdd
        Me.CmState = New RalmeVio.spCmbStates
        Me.BsLabel3 = New RalmeVio.BsLabel
        Me.CmFacility = New RalmeVio.spCmbFacility
        Me.CmClaimsCondition = New RalmeVio.spCmbClaimsConditions
        Me.TxFirstDate = New RalmeVio.bsMask.bsDateTextBox
        Me.TxCurIllnes = New RalmeVio.bsMask.bsDateTextBox
        Me.TxHospTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxHospFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.TxUnableFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.Label9 = New RalmeVio.BsLabel
        Me.TxUnableTo = New RalmeVio.bsMask.bsDateTextBox
        Me.Label20 = New RalmeVio.BsLabel
        Me.Label19 = New RalmeVio.BsLabel
        Me.Label17 = New RalmeVio.BsLabel
        Me.Label16 = New RalmeVio.BsLabel
        Me.Label15 = New RalmeVio.BsLabel
        Me.Label4 = New RalmeVio.BsLabel
        Me.Label3 = New RalmeVio.BsLabel
        Me.LbName = New RalmeVio.BsLabel
        Me.LbLastSeen = New RalmeVio.BsLabel
        Me.TxLastSeen = New RalmeVio.bsMask.bsDateTextBox
        Me.TxPANValue = New RalmeVio.bsTextbox
        Me.TxMinutesDlr = New RalmeVio.bsMask.bsDecimalTextBox
        Me.TxMinutesIntoUnits = New RalmeVio.bsMask.bsDecimalTextBox
        Me.BsLabel6 = New RalmeVio.BsLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxAnesFrom = New RalmeVio.bsMask.bsTimeTextBox
        Me.TxAnesTo = New RalmeVio.bsMask.bsTimeTextBox
        Me.BsLabel5 = New RalmeVio.BsLabel
        Me.TxTotalMinutes = New RalmeVio.bsMask.bsDecimalTextBox
        Me.BtSmPatient = New RalmeVio.BtSmPatient
        Me.TxFileDate = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel4 = New RalmeVio.BsLabel
        Me.BtPaynAdj = New RalmeVio.bsBtPaynAdj
        Me.BsLabel7 = New RalmeVio.BsLabel
        Me.TxLocDate = New RalmeVio.bsMask.bsDateTextBox
        Me.CmOrdProv = New RalmeVio.spCmbReferring
        Me.LbInsurance = New RalmeVio.BsLabel
        Me.BsLabel8 = New RalmeVio.BsLabel
        Me.CmProvider = New RalmeVio.spCmbProvider2
        Me.TxAcuteMan = New RalmeVio.bsMask.bsDateTextBox
        Me.LbAcuteMan = New RalmeVio.BsLabel
        Me.ChNotBill = New System.Windows.Forms.CheckBox
        Me.CmReferring = New RalmeVio.spCmbReferring
        Me.BsLabel9 = New RalmeVio.BsLabel
        Me.BsLabel10 = New RalmeVio.BsLabel
        Me.CmSupervising = New RalmeVio.spCmbReferring
        Me.BsLabel11 = New RalmeVio.BsLabel
        Me.BtMedicaid = New RalmeVio.BtZentevel
        Me.Tx10d = New RalmeVio.bsTextbox
        Me.BsLabel12 = New RalmeVio.BsLabel
        Me.BsLabel13 = New RalmeVio.BsLabel
        Me.TxBox19 = New RalmeVio.bsTextbox
        Me.BsLabel14 = New RalmeVio.BsLabel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BtPrint = New RalmeVio.BtPrint
        Me.CmInsurance = New RalmeVio.spCmbClaimInsurances
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.BsLabel15 = New RalmeVio.BsLabel
        Me.BsLabel16 = New RalmeVio.BsLabel
        Me.CmInsurancePri = New RalmeVio.spCmbClaimInsurancesPri
        Me.CmInsuranceSec = New RalmeVio.spCmbClaimInsurancesSec
        Me.CmInsuranceTer = New RalmeVio.spCmbClaimInsurancesTer
        Me.BtAmbulance = New RalmeVio.bsBtAmbulance
        Me.BsLabel17 = New RalmeVio.BsLabel
        Me.BsLabel18 = New RalmeVio.BsLabel
        Me.CmClaimFreqCodes = New RalmeVio.spCmbClaimFrequencyCodes
        Me.BsLabel26 = New RalmeVio.BsLabel
        Me.BsLabel29 = New RalmeVio.BsLabel
        Me.BsLabel30 = New RalmeVio.BsLabel
        Me.TxClaimStatusRef = New RalmeVio.bsTextbox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxPatientName = New RalmeVio.bsTextbox
        Me.CmAutoCodes = New RalmeVio.spCmbAutoCodes
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmPriorAut = New RalmeVio.spCmbPriorAut
        Me.BsLabel31 = New RalmeVio.BsLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmOtherDateQualifier = New RalmeVio.spCmbOtherDateQualifier
        Me.BsLabel19 = New RalmeVio.BsLabel
        Me.CmCurrentIllnessQualifier = New RalmeVio.spCmbCurrentIllnessQualifier
        Me.BsLabel40 = New RalmeVio.BsLabel
        Me.TxXRayDate = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel25 = New RalmeVio.BsLabel
        Me.CmSpinalManipulationInfo = New RalmeVio.spCmbSpinalManipulationInfo
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.BtSuppInfo = New RalmeVio.BtZentevel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.BxAnesthesia = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.TabControlICD = New RalmeVio.spWizardPages
        Me.TabICD09 = New System.Windows.Forms.TabPage
        Me.BsLabel47 = New RalmeVio.BsLabel
        Me.BsLabel48 = New RalmeVio.BsLabel
        Me.CmDiagnos4 = New RalmeVio.vsCmDiagnos
        Me.BsLabel49 = New RalmeVio.BsLabel
        Me.CmDiagnos3 = New RalmeVio.vsCmDiagnos
        Me.CmDiagnos2 = New RalmeVio.vsCmDiagnos
        Me.CmDiagnos1 = New RalmeVio.vsCmDiagnos
        Me.BsLabel50 = New RalmeVio.BsLabel
        Me.CmDiagnos5 = New RalmeVio.vsCmDiagnos
        Me.BsLabel51 = New RalmeVio.BsLabel
        Me.CmDiagnos6 = New RalmeVio.vsCmDiagnos
        Me.BsLabel52 = New RalmeVio.BsLabel
        Me.TabICD10 = New System.Windows.Forms.TabPage
        Me.CmDiagnosL = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosK = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosJ = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosI = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosH = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosG = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosF = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosE = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosD = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosC = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosB = New RalmeVio.vsCmDiagnosV10
        Me.CmDiagnosA = New RalmeVio.vsCmDiagnosV10
        Me.BsLabel41 = New RalmeVio.BsLabel
        Me.BsLabel42 = New RalmeVio.BsLabel
        Me.BsLabel43 = New RalmeVio.BsLabel
        Me.BsLabel44 = New RalmeVio.BsLabel
        Me.BsLabel45 = New RalmeVio.BsLabel
        Me.BsLabel46 = New RalmeVio.BsLabel
        Me.BsLabel53 = New RalmeVio.BsLabel
        Me.BsLabel54 = New RalmeVio.BsLabel
        Me.BsLabel55 = New RalmeVio.BsLabel
        Me.BsLabel56 = New RalmeVio.BsLabel
        Me.BsLabel57 = New RalmeVio.BsLabel
        Me.BsLabel58 = New RalmeVio.BsLabel
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TxCasualityNumber = New RalmeVio.bsTextbox
        Me.BxProcedures = New System.Windows.Forms.GroupBox
        Me.BtCMN = New RalmeVio.bsBtBatch
        Me.GbAutoCodes = New RalmeVio.BsGroupBox
        Me.GbReceivedCoPay = New System.Windows.Forms.GroupBox
        Me.CmCoPay = New RalmeVio.spCmbCoPay
        Me.BsLabel20 = New RalmeVio.BsLabel
        Me.TxCopay = New RalmeVio.bsMask.bsDecimalTextBox
        Me.BtRepeatProc = New RalmeVio.bsBtRepProc
        Me.FlowLayoutPanelServices = New System.Windows.Forms.FlowLayoutPanel
        Me.Label2 = New RalmeVio.BsLabel
        Me.Label12 = New RalmeVio.BsLabel
        Me.BsLabel32 = New RalmeVio.BsLabel
        Me.BsLabel33 = New RalmeVio.BsLabel
        Me.BsLabel34 = New RalmeVio.BsLabel
        Me.BsLabel35 = New RalmeVio.BsLabel
        Me.Label7 = New RalmeVio.BsLabel
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.BxAnesthesia.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabControlICD.SuspendLayout()
        Me.TabICD09.SuspendLayout()
        Me.TabICD10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.BxProcedures.SuspendLayout()
        Me.GbAutoCodes.SuspendLayout()
        Me.GbReceivedCoPay.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        'BtCancel
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(774, 216)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 8
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtSave
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(679, 216)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 7
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LbIsNotBill
        Me.LbIsNotBill.AutoSize = True
        Me.LbIsNotBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbIsNotBill.ForeColor = System.Drawing.Color.Red
        Me.LbIsNotBill.Location = New System.Drawing.Point(353, 22)
        Me.LbIsNotBill.Name = "LbIsNotBill"
        Me.LbIsNotBill.Size = New System.Drawing.Size(167, 13)
        Me.LbIsNotBill.TabIndex = 0
        Me.LbIsNotBill.Text = "Insurance will NOT be billed"
        Me.LbIsNotBill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbIsNotBill.Visible = False
        'TxTotalCharge
        Me.TxTotalCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxTotalCharge.IsGreenEmptyAlways = False
        Me.TxTotalCharge.IsMandatory = False
        Me.TxTotalCharge.Location = New System.Drawing.Point(778, 177)
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.ReadOnly = True
        Me.TxTotalCharge.Size = New System.Drawing.Size(86, 23)
        Me.TxTotalCharge.TabIndex = 0
        Me.TxTotalCharge.TabStop = False
        Me.TxTotalCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'LbTotalCharge
        Me.LbTotalCharge.AutoSize = True
        Me.LbTotalCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbTotalCharge.Location = New System.Drawing.Point(698, 183)
        Me.LbTotalCharge.Name = "LbTotalCharge"
        Me.LbTotalCharge.Size = New System.Drawing.Size(74, 13)
        Me.LbTotalCharge.TabIndex = 0
        Me.LbTotalCharge.Text = "Total Charge :"
        Me.LbTotalCharge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'DataGridTableStyle9
        Me.DataGridTableStyle9.DataGrid = Nothing
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = False
        'DataGridTableStyle8
        Me.DataGridTableStyle8.DataGrid = Nothing
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        'DataGridTableStyle7
        Me.DataGridTableStyle7.DataGrid = Nothing
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        'DataGridTableStyle6
        Me.DataGridTableStyle6.DataGrid = Nothing
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        'DataGridTableStyle5
        Me.DataGridTableStyle5.DataGrid = Nothing
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        'DataGridTableStyle4
        Me.DataGridTableStyle4.DataGrid = Nothing
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        'DataGridTableStyle3
        Me.DataGridTableStyle3.DataGrid = Nothing
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        'DataGridTableStyle2
        Me.DataGridTableStyle2.DataGrid = Nothing
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        'BtAdd
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(10, 178)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(128, 25)
        Me.BtAdd.TabIndex = 1
        Me.BtAdd.Text = "&Add New Line"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'CmState
        Me.CmState.AllowAddItem = False
        Me.CmState.AllowAllProviders = False
        Me.CmState.AllowDrop = True
        Me.CmState.AllowEditItem = False
        Me.CmState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmState.IntegralHeight = False
        Me.CmState.IsGreenEmptyAlways = False
        Me.CmState.IsMandatory = False
        Me.CmState.Location = New System.Drawing.Point(66, 69)
        Me.CmState.Name = "CmState"
        Me.CmState.Size = New System.Drawing.Size(78, 21)
        Me.CmState.TabIndex = 2
        Me.CmState.Text = "SpCmbStates1"
        'BsLabel3
        Me.BsLabel3.Location = New System.Drawing.Point(6, 67)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel3.TabIndex = 0
        Me.BsLabel3.Text = "Facility"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmFacility
        Me.CmFacility.AllowAddItem = True
        Me.CmFacility.AllowAllProviders = False
        Me.CmFacility.AllowDrop = True
        Me.CmFacility.AllowEditItem = False
        Me.CmFacility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFacility.IntegralHeight = False
        Me.CmFacility.IsGreenEmptyAlways = False
        Me.CmFacility.IsMandatory = False
        Me.CmFacility.Location = New System.Drawing.Point(77, 69)
        Me.CmFacility.Name = "CmFacility"
        Me.CmFacility.Size = New System.Drawing.Size(156, 21)
        Me.CmFacility.TabIndex = 2
        'CmClaimsCondition
        Me.CmClaimsCondition.AllowAddItem = False
        Me.CmClaimsCondition.AllowAllProviders = False
        Me.CmClaimsCondition.AllowDrop = True
        Me.CmClaimsCondition.AllowEditItem = False
        Me.CmClaimsCondition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmClaimsCondition.IntegralHeight = False
        Me.CmClaimsCondition.IsGreenEmptyAlways = False
        Me.CmClaimsCondition.IsMandatory = False
        Me.CmClaimsCondition.Location = New System.Drawing.Point(66, 42)
        Me.CmClaimsCondition.Name = "CmClaimsCondition"
        Me.CmClaimsCondition.Size = New System.Drawing.Size(95, 21)
        Me.CmClaimsCondition.TabIndex = 1
        'TxFirstDate
        Me.TxFirstDate.ExcludeMaskFromValue = False
        Me.TxFirstDate.IsGreenEmptyAlways = False
        Me.TxFirstDate.IsMandatory = False
        Me.TxFirstDate.Location = New System.Drawing.Point(106, 64)
        Me.TxFirstDate.Name = "TxFirstDate"
        Me.TxFirstDate.Size = New System.Drawing.Size(70, 20)
        Me.TxFirstDate.TabIndex = 2
        Me.TxFirstDate.Text = "12-30-1899"
        Me.TxFirstDate.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'TxCurIllnes
        Me.TxCurIllnes.ExcludeMaskFromValue = False
        Me.TxCurIllnes.IsGreenEmptyAlways = False
        Me.TxCurIllnes.IsMandatory = False
        Me.TxCurIllnes.Location = New System.Drawing.Point(106, 15)
        Me.TxCurIllnes.Name = "TxCurIllnes"
        Me.TxCurIllnes.Size = New System.Drawing.Size(70, 20)
        Me.TxCurIllnes.TabIndex = 0
        Me.TxCurIllnes.Text = "12-30-1899"
        Me.TxCurIllnes.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'TxHospTo
        Me.TxHospTo.ExcludeMaskFromValue = False
        Me.TxHospTo.IsGreenEmptyAlways = False
        Me.TxHospTo.IsMandatory = False
        Me.TxHospTo.Location = New System.Drawing.Point(163, 16)
        Me.TxHospTo.Name = "TxHospTo"
        Me.TxHospTo.Size = New System.Drawing.Size(70, 20)
        Me.TxHospTo.TabIndex = 1
        Me.TxHospTo.Text = "12-30-1899"
        Me.TxHospTo.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'TxHospFrom
        Me.TxHospFrom.ExcludeMaskFromValue = False
        Me.TxHospFrom.IsGreenEmptyAlways = False
        Me.TxHospFrom.IsMandatory = False
        Me.TxHospFrom.Location = New System.Drawing.Point(71, 17)
        Me.TxHospFrom.Name = "TxHospFrom"
        Me.TxHospFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxHospFrom.TabIndex = 0
        Me.TxHospFrom.Text = "12-30-1899"
        Me.TxHospFrom.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'TxUnableFrom
        Me.TxUnableFrom.ExcludeMaskFromValue = False
        Me.TxUnableFrom.IsGreenEmptyAlways = False
        Me.TxUnableFrom.IsMandatory = False
        Me.TxUnableFrom.Location = New System.Drawing.Point(71, 44)
        Me.TxUnableFrom.Name = "TxUnableFrom"
        Me.TxUnableFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxUnableFrom.TabIndex = 2
        Me.TxUnableFrom.Text = "12-30-1899"
        Me.TxUnableFrom.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'Label9
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Current Illness"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxUnableTo
        Me.TxUnableTo.ExcludeMaskFromValue = False
        Me.TxUnableTo.IsGreenEmptyAlways = False
        Me.TxUnableTo.IsMandatory = False
        Me.TxUnableTo.Location = New System.Drawing.Point(163, 44)
        Me.TxUnableTo.Name = "TxUnableTo"
        Me.TxUnableTo.Size = New System.Drawing.Size(70, 20)
        Me.TxUnableTo.TabIndex = 3
        Me.TxUnableTo.Text = "12-30-1899"
        Me.TxUnableTo.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(143, 47)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "To"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(143, 19)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "To"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label17
        Me.Label17.Location = New System.Drawing.Point(6, 66)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 20)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Same or Similar"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Hospitalized"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label15
        Me.Label15.Location = New System.Drawing.Point(7, 45)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Unable"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label4
        Me.Label4.Location = New System.Drawing.Point(6, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "State"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label3
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Condition"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbName
        Me.LbName.Location = New System.Drawing.Point(6, 18)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(40, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "Patient"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbLastSeen
        Me.LbLastSeen.Location = New System.Drawing.Point(6, 110)
        Me.LbLastSeen.Name = "LbLastSeen"
        Me.LbLastSeen.Size = New System.Drawing.Size(80, 20)
        Me.LbLastSeen.TabIndex = 0
        Me.LbLastSeen.Text = "Date Last Seen"
        Me.LbLastSeen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxLastSeen
        Me.TxLastSeen.ExcludeMaskFromValue = False
        Me.TxLastSeen.IsGreenEmptyAlways = False
        Me.TxLastSeen.IsMandatory = False
        Me.TxLastSeen.Location = New System.Drawing.Point(106, 113)
        Me.TxLastSeen.Name = "TxLastSeen"
        Me.TxLastSeen.Size = New System.Drawing.Size(70, 20)
        Me.TxLastSeen.TabIndex = 4
        Me.TxLastSeen.Text = "12-30-1899"
        Me.TxLastSeen.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'TxPANValue
        Me.TxPANValue.IsGreenEmptyAlways = False
        Me.TxPANValue.IsMandatory = False
        Me.TxPANValue.Location = New System.Drawing.Point(52, 18)
        Me.TxPANValue.Name = "TxPANValue"
        Me.TxPANValue.ReadOnly = True
        Me.TxPANValue.Size = New System.Drawing.Size(65, 20)
        Me.TxPANValue.TabIndex = 2
        Me.TxPANValue.TabStop = False
        Me.TxPANValue.WordWrap = False
        'TxMinutesDlr
        Me.TxMinutesDlr.ExcludeMaskFromValue = False
        Me.TxMinutesDlr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxMinutesDlr.InputMask = "#####0.00"
        Me.TxMinutesDlr.Location = New System.Drawing.Point(625, 16)
        Me.TxMinutesDlr.Name = "TxMinutesDlr"
        Me.TxMinutesDlr.Size = New System.Drawing.Size(60, 20)
        Me.TxMinutesDlr.TabIndex = 54
        Me.TxMinutesDlr.Text = "     0.00"
        Me.TxMinutesDlr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxMinutesDlr.Value = New Decimal(New Integer() {0, 0, 0, 0})
        'TxMinutesIntoUnits
        Me.TxMinutesIntoUnits.ExcludeMaskFromValue = False
        Me.TxMinutesIntoUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxMinutesIntoUnits.InputMask = "######0.00"
        Me.TxMinutesIntoUnits.Location = New System.Drawing.Point(472, 16)
        Me.TxMinutesIntoUnits.Name = "TxMinutesIntoUnits"
        Me.TxMinutesIntoUnits.Size = New System.Drawing.Size(60, 20)
        Me.TxMinutesIntoUnits.TabIndex = 53
        Me.TxMinutesIntoUnits.Text = "      0.00"
        Me.TxMinutesIntoUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxMinutesIntoUnits.Value = New Decimal(New Integer() {0, 0, 0, 0})
        'BsLabel6
        Me.BsLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel6.Location = New System.Drawing.Point(371, 16)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel6.TabIndex = 0
        Me.BsLabel6.Text = "Minutes into &Units"
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label1
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(559, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Minutes $"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxAnesFrom
        Me.TxAnesFrom.ExcludeMaskFromValue = False
        Me.TxAnesFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxAnesFrom.Location = New System.Drawing.Point(34, 16)
        Me.TxAnesFrom.MaxLength = 4
        Me.TxAnesFrom.Name = "TxAnesFrom"
        Me.TxAnesFrom.Size = New System.Drawing.Size(55, 20)
        Me.TxAnesFrom.TabIndex = 50
        Me.TxAnesFrom.Text = "0158"
        Me.TxAnesFrom.Value = New Date(2004, 3, 31, 1, 58, 32, 906)
        'TxAnesTo
        Me.TxAnesTo.ExcludeMaskFromValue = False
        Me.TxAnesTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxAnesTo.Location = New System.Drawing.Point(118, 16)
        Me.TxAnesTo.MaxLength = 4
        Me.TxAnesTo.Name = "TxAnesTo"
        Me.TxAnesTo.Size = New System.Drawing.Size(55, 20)
        Me.TxAnesTo.TabIndex = 51
        Me.TxAnesTo.Text = "0158"
        Me.TxAnesTo.Value = New Date(2004, 3, 31, 1, 58, 32, 906)
        'BsLabel5
        Me.BsLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel5.Location = New System.Drawing.Point(197, 17)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(75, 19)
        Me.BsLabel5.TabIndex = 0
        Me.BsLabel5.Text = "Total Minutes"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxTotalMinutes
        Me.TxTotalMinutes.ExcludeMaskFromValue = False
        Me.TxTotalMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxTotalMinutes.InputMask = "###0"
        Me.TxTotalMinutes.Location = New System.Drawing.Point(276, 16)
        Me.TxTotalMinutes.Name = "TxTotalMinutes"
        Me.TxTotalMinutes.Size = New System.Drawing.Size(55, 20)
        Me.TxTotalMinutes.TabIndex = 52
        Me.TxTotalMinutes.Text = "   0"
        Me.TxTotalMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxTotalMinutes.Value = New Decimal(New Integer() {0, 0, 0, 0})
        'BtSmPatient
        Me.BtSmPatient.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmPatient.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmPatient.Hint = ""
        Me.BtSmPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtSmPatient.Location = New System.Drawing.Point(327, 18)
        Me.BtSmPatient.Name = "BtSmPatient"
        Me.BtSmPatient.Size = New System.Drawing.Size(20, 20)
        Me.BtSmPatient.TabIndex = 4
        Me.BtSmPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TxFileDate
        Me.TxFileDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxFileDate.ExcludeMaskFromValue = False
        Me.TxFileDate.IsGreenEmptyAlways = False
        Me.TxFileDate.IsMandatory = False
        Me.TxFileDate.Location = New System.Drawing.Point(788, 18)
        Me.TxFileDate.Name = "TxFileDate"
        Me.TxFileDate.Size = New System.Drawing.Size(70, 20)
        Me.TxFileDate.TabIndex = 6
        Me.TxFileDate.Text = "12-30-1899"
        Me.TxFileDate.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'BsLabel4
        Me.BsLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsLabel4.Location = New System.Drawing.Point(728, 18)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel4.TabIndex = 0
        Me.BsLabel4.Text = "File Date"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'BtPaynAdj
        Me.BtPaynAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPaynAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPaynAdj.Hint = ""
        Me.BtPaynAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPaynAdj.Location = New System.Drawing.Point(464, 216)
        Me.BtPaynAdj.Name = "BtPaynAdj"
        Me.BtPaynAdj.Size = New System.Drawing.Size(90, 25)
        Me.BtPaynAdj.TabIndex = 5
        Me.BtPaynAdj.Text = "Pay && Ad&j"
        Me.BtPaynAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BsLabel7
        Me.BsLabel7.Location = New System.Drawing.Point(6, 94)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(40, 20)
        Me.BsLabel7.TabIndex = 0
        Me.BsLabel7.Text = "Date"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxLocDate
        Me.TxLocDate.ExcludeMaskFromValue = False
        Me.TxLocDate.IsGreenEmptyAlways = False
        Me.TxLocDate.IsMandatory = False
        Me.TxLocDate.Location = New System.Drawing.Point(66, 95)
        Me.TxLocDate.Name = "TxLocDate"
        Me.TxLocDate.Size = New System.Drawing.Size(70, 20)
        Me.TxLocDate.TabIndex = 3
        Me.TxLocDate.Text = "12-30-1899"
        Me.TxLocDate.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'CmOrdProv
        Me.CmOrdProv.AllowAddItem = True
        Me.CmOrdProv.AllowAllProviders = False
        Me.CmOrdProv.AllowDrop = True
        Me.CmOrdProv.AllowEditItem = False
        Me.CmOrdProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOrdProv.IntegralHeight = False
        Me.CmOrdProv.IsGreenEmptyAlways = False
        Me.CmOrdProv.IsMandatory = False
        Me.CmOrdProv.ItemHeight = 15
        Me.CmOrdProv.Location = New System.Drawing.Point(77, 150)
        Me.CmOrdProv.Name = "CmOrdProv"
        Me.CmOrdProv.Size = New System.Drawing.Size(156, 21)
        Me.CmOrdProv.TabIndex = 5
        'LbInsurance
        Me.LbInsurance.Location = New System.Drawing.Point(6, 41)
        Me.LbInsurance.Name = "LbInsurance"
        Me.LbInsurance.Size = New System.Drawing.Size(60, 20)
        Me.LbInsurance.TabIndex = 93
        Me.LbInsurance.Text = "Independent"
        Me.LbInsurance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel8
        Me.BsLabel8.Location = New System.Drawing.Point(6, 14)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(65, 20)
        Me.BsLabel8.TabIndex = 95
        Me.BsLabel8.Text = "Rendering"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmProvider
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = False
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(77, 14)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(156, 21)
        Me.CmProvider.TabIndex = 0
        'TxAcuteMan
        Me.TxAcuteMan.ExcludeMaskFromValue = False
        Me.TxAcuteMan.IsGreenEmptyAlways = False
        Me.TxAcuteMan.IsMandatory = False
        Me.TxAcuteMan.Location = New System.Drawing.Point(106, 137)
        Me.TxAcuteMan.Name = "TxAcuteMan"
        Me.TxAcuteMan.Size = New System.Drawing.Size(70, 20)
        Me.TxAcuteMan.TabIndex = 5
        Me.TxAcuteMan.Text = "12-30-1899"
        Me.TxAcuteMan.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'LbAcuteMan
        Me.LbAcuteMan.Location = New System.Drawing.Point(6, 135)
        Me.LbAcuteMan.Name = "LbAcuteMan"
        Me.LbAcuteMan.Size = New System.Drawing.Size(76, 20)
        Me.LbAcuteMan.TabIndex = 4
        Me.LbAcuteMan.Text = "Acute Manif."
        Me.LbAcuteMan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ChNotBill
        Me.ChNotBill.AutoSize = True
        Me.ChNotBill.Location = New System.Drawing.Point(12, 221)
        Me.ChNotBill.Name = "ChNotBill"
        Me.ChNotBill.Size = New System.Drawing.Size(109, 17)
        Me.ChNotBill.TabIndex = 2
        Me.ChNotBill.Text = "Do not bill Patient"
        'CmReferring
        Me.CmReferring.AllowAddItem = True
        Me.CmReferring.AllowAllProviders = False
        Me.CmReferring.AllowDrop = True
        Me.CmReferring.AllowEditItem = False
        Me.CmReferring.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmReferring.IntegralHeight = False
        Me.CmReferring.IsGreenEmptyAlways = False
        Me.CmReferring.IsMandatory = False
        Me.CmReferring.ItemHeight = 15
        Me.CmReferring.Location = New System.Drawing.Point(77, 96)
        Me.CmReferring.Name = "CmReferring"
        Me.CmReferring.Size = New System.Drawing.Size(156, 21)
        Me.CmReferring.TabIndex = 3
        'BsLabel9
        Me.BsLabel9.Location = New System.Drawing.Point(6, 94)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(54, 20)
        Me.BsLabel9.TabIndex = 102
        Me.BsLabel9.Text = "Referring"
        Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel10
        Me.BsLabel10.Location = New System.Drawing.Point(6, 121)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(71, 20)
        Me.BsLabel10.TabIndex = 104
        Me.BsLabel10.Text = "Supervising"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmSupervising
        Me.CmSupervising.AllowAddItem = True
        Me.CmSupervising.AllowAllProviders = False
        Me.CmSupervising.AllowDrop = True
        Me.CmSupervising.AllowEditItem = False
        Me.CmSupervising.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmSupervising.IntegralHeight = False
        Me.CmSupervising.IsGreenEmptyAlways = False
        Me.CmSupervising.IsMandatory = False
        Me.CmSupervising.ItemHeight = 15
        Me.CmSupervising.Location = New System.Drawing.Point(77, 123)
        Me.CmSupervising.Name = "CmSupervising"
        Me.CmSupervising.Size = New System.Drawing.Size(156, 21)
        Me.CmSupervising.TabIndex = 4
        'BsLabel11
        Me.BsLabel11.Location = New System.Drawing.Point(6, 151)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(71, 20)
        Me.BsLabel11.TabIndex = 105
        Me.BsLabel11.Text = "Ordering"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BtMedicaid
        Me.BtMedicaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtMedicaid.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtMedicaid.Hint = ""
        Me.BtMedicaid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtMedicaid.Location = New System.Drawing.Point(6, 66)
        Me.BtMedicaid.Name = "BtMedicaid"
        Me.BtMedicaid.Size = New System.Drawing.Size(88, 25)
        Me.BtMedicaid.TabIndex = 4
        Me.BtMedicaid.Text = "Medicaid/Lab"
        Me.BtMedicaid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Tx10d
        Me.Tx10d.IsGreenEmptyAlways = False
        Me.Tx10d.IsMandatory = False
        Me.Tx10d.Location = New System.Drawing.Point(104, 26)
        Me.Tx10d.MaxLength = 21
        Me.Tx10d.Name = "Tx10d"
        Me.Tx10d.Size = New System.Drawing.Size(133, 20)
        Me.Tx10d.TabIndex = 0
        'BsLabel12
        Me.BsLabel12.AutoSize = True
        Me.BsLabel12.Location = New System.Drawing.Point(12, 30)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(86, 13)
        Me.BsLabel12.TabIndex = 108
        Me.BsLabel12.Text = "10d Claim Codes"
        Me.BsLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel13
        Me.BsLabel13.Location = New System.Drawing.Point(12, 50)
        Me.BsLabel13.Name = "BsLabel13"
        Me.BsLabel13.Size = New System.Drawing.Size(74, 20)
        Me.BsLabel13.TabIndex = 1
        Me.BsLabel13.Text = "Box 19"
        Me.BsLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxBox19
        Me.TxBox19.IsGreenEmptyAlways = False
        Me.TxBox19.IsMandatory = False
        Me.TxBox19.Location = New System.Drawing.Point(92, 50)
        Me.TxBox19.MaxLength = 3000
        Me.TxBox19.Name = "TxBox19"
        Me.TxBox19.Size = New System.Drawing.Size(145, 20)
        Me.TxBox19.TabIndex = 2
        'BsLabel14
        Me.BsLabel14.Location = New System.Drawing.Point(91, 16)
        Me.BsLabel14.Name = "BsLabel14"
        Me.BsLabel14.Size = New System.Drawing.Size(25, 20)
        Me.BsLabel14.TabIndex = 111
        Me.BsLabel14.Text = "To"
        Me.BsLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel1
        Me.BsLabel1.Location = New System.Drawing.Point(6, 160)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel1.TabIndex = 6
        Me.BsLabel1.Text = "Condition"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BtPrint
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(560, 216)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 6
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'CmInsurance
        Me.CmInsurance.AllowDrop = True
        Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurance.DropDownWidth = 350
        Me.CmInsurance.FormattingEnabled = True
        Me.CmInsurance.IntegralHeight = False
        Me.CmInsurance.Location = New System.Drawing.Point(77, 42)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(156, 21)
        Me.CmInsurance.TabIndex = 1
        'BsLabel2
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(6, 18)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(19, 13)
        Me.BsLabel2.TabIndex = 118
        Me.BsLabel2.Text = "Pri"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel15
        Me.BsLabel15.AutoSize = True
        Me.BsLabel15.Location = New System.Drawing.Point(6, 45)
        Me.BsLabel15.Name = "BsLabel15"
        Me.BsLabel15.Size = New System.Drawing.Size(26, 13)
        Me.BsLabel15.TabIndex = 119
        Me.BsLabel15.Text = "Sec"
        Me.BsLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel16
        Me.BsLabel16.AutoSize = True
        Me.BsLabel16.Location = New System.Drawing.Point(6, 69)
        Me.BsLabel16.Name = "BsLabel16"
        Me.BsLabel16.Size = New System.Drawing.Size(23, 13)
        Me.BsLabel16.TabIndex = 120
        Me.BsLabel16.Text = "Ter"
        Me.BsLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmInsurancePri
        Me.CmInsurancePri.AllowDrop = True
        Me.CmInsurancePri.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurancePri.DropDownWidth = 200
        Me.CmInsurancePri.FormattingEnabled = True
        Me.CmInsurancePri.IntegralHeight = False
        Me.CmInsurancePri.Location = New System.Drawing.Point(38, 17)
        Me.CmInsurancePri.Name = "CmInsurancePri"
        Me.CmInsurancePri.Size = New System.Drawing.Size(124, 21)
        Me.CmInsurancePri.TabIndex = 0
        'CmInsuranceSec
        Me.CmInsuranceSec.AllowDrop = True
        Me.CmInsuranceSec.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsuranceSec.DropDownWidth = 200
        Me.CmInsuranceSec.FormattingEnabled = True
        Me.CmInsuranceSec.IntegralHeight = False
        Me.CmInsuranceSec.Location = New System.Drawing.Point(38, 42)
        Me.CmInsuranceSec.Name = "CmInsuranceSec"
        Me.CmInsuranceSec.Size = New System.Drawing.Size(124, 21)
        Me.CmInsuranceSec.TabIndex = 1
        'CmInsuranceTer
        Me.CmInsuranceTer.AllowDrop = True
        Me.CmInsuranceTer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsuranceTer.DropDownWidth = 200
        Me.CmInsuranceTer.FormattingEnabled = True
        Me.CmInsuranceTer.IntegralHeight = False
        Me.CmInsuranceTer.Location = New System.Drawing.Point(38, 66)
        Me.CmInsuranceTer.Name = "CmInsuranceTer"
        Me.CmInsuranceTer.Size = New System.Drawing.Size(124, 21)
        Me.CmInsuranceTer.TabIndex = 2
        'BtAmbulance
        Me.BtAmbulance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAmbulance.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAmbulance.Hint = ""
        Me.BtAmbulance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAmbulance.Location = New System.Drawing.Point(242, 216)
        Me.BtAmbulance.Name = "BtAmbulance"
        Me.BtAmbulance.Size = New System.Drawing.Size(90, 25)
        Me.BtAmbulance.TabIndex = 3
        Me.BtAmbulance.Text = "Ambu&lance"
        Me.BtAmbulance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BsLabel17
        Me.BsLabel17.AutoSize = True
        Me.BsLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel17.Location = New System.Drawing.Point(10, 19)
        Me.BsLabel17.Name = "BsLabel17"
        Me.BsLabel17.Size = New System.Drawing.Size(49, 13)
        Me.BsLabel17.TabIndex = 126
        Me.BsLabel17.Text = "Amount :"
        Me.BsLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel18
        Me.BsLabel18.Location = New System.Drawing.Point(12, 74)
        Me.BsLabel18.Name = "BsLabel18"
        Me.BsLabel18.Size = New System.Drawing.Size(74, 20)
        Me.BsLabel18.TabIndex = 3
        Me.BsLabel18.Text = "Claim Status"
        Me.BsLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmClaimFreqCodes
        Me.CmClaimFreqCodes.AllowAddItem = False
        Me.CmClaimFreqCodes.AllowAllProviders = False
        Me.CmClaimFreqCodes.AllowDrop = True
        Me.CmClaimFreqCodes.AllowEditItem = False
        Me.CmClaimFreqCodes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmClaimFreqCodes.FormattingEnabled = True
        Me.CmClaimFreqCodes.IntegralHeight = False
        Me.CmClaimFreqCodes.IsGreenEmptyAlways = False
        Me.CmClaimFreqCodes.IsMandatory = False
        Me.CmClaimFreqCodes.Location = New System.Drawing.Point(92, 74)
        Me.CmClaimFreqCodes.Name = "CmClaimFreqCodes"
        Me.CmClaimFreqCodes.Size = New System.Drawing.Size(68, 21)
        Me.CmClaimFreqCodes.TabIndex = 4
        'BsLabel26
        Me.BsLabel26.AutoSize = True
        Me.BsLabel26.Location = New System.Drawing.Point(6, 22)
        Me.BsLabel26.Name = "BsLabel26"
        Me.BsLabel26.Size = New System.Drawing.Size(56, 13)
        Me.BsLabel26.TabIndex = 151
        Me.BsLabel26.Text = "Casuality#"
        Me.BsLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel29
        Me.BsLabel29.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel29.Name = "BsLabel29"
        Me.BsLabel29.Size = New System.Drawing.Size(25, 20)
        Me.BsLabel29.TabIndex = 155
        Me.BsLabel29.Text = "Hr"
        Me.BsLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel30
        Me.BsLabel30.AutoSize = True
        Me.BsLabel30.Location = New System.Drawing.Point(164, 78)
        Me.BsLabel30.Name = "BsLabel30"
        Me.BsLabel30.Size = New System.Drawing.Size(24, 13)
        Me.BsLabel30.TabIndex = 5
        Me.BsLabel30.Text = "Ref"
        Me.BsLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxClaimStatusRef
        Me.TxClaimStatusRef.IsGreenEmptyAlways = False
        Me.TxClaimStatusRef.IsMandatory = False
        Me.TxClaimStatusRef.Location = New System.Drawing.Point(194, 74)
        Me.TxClaimStatusRef.MaxLength = 3000
        Me.TxClaimStatusRef.Name = "TxClaimStatusRef"
        Me.TxClaimStatusRef.Size = New System.Drawing.Size(43, 20)
        Me.TxClaimStatusRef.TabIndex = 6
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.TxPatientName)
        Me.GroupBox1.Controls.Add(Me.TxFileDate)
        Me.GroupBox1.Controls.Add(Me.LbName)
        Me.GroupBox1.Controls.Add(Me.LbIsNotBill)
        Me.GroupBox1.Controls.Add(Me.TxPANValue)
        Me.GroupBox1.Controls.Add(Me.BtSmPatient)
        Me.GroupBox1.Controls.Add(Me.BsLabel4)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(870, 49)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        'TxPatientName
        Me.TxPatientName.IsGreenEmptyAlways = False
        Me.TxPatientName.IsMandatory = False
        Me.TxPatientName.Location = New System.Drawing.Point(123, 18)
        Me.TxPatientName.Name = "TxPatientName"
        Me.TxPatientName.ReadOnly = True
        Me.TxPatientName.Size = New System.Drawing.Size(198, 20)
        Me.TxPatientName.TabIndex = 7
        Me.TxPatientName.TabStop = False
        Me.TxPatientName.WordWrap = False
        'CmAutoCodes
        Me.CmAutoCodes.AllowAddItem = False
        Me.CmAutoCodes.AllowAllProviders = False
        Me.CmAutoCodes.AllowDrop = True
        Me.CmAutoCodes.AllowEditItem = False
        Me.CmAutoCodes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAutoCodes.FormattingEnabled = True
        Me.CmAutoCodes.IntegralHeight = False
        Me.CmAutoCodes.IsGreenEmptyAlways = False
        Me.CmAutoCodes.IsMandatory = False
        Me.CmAutoCodes.Location = New System.Drawing.Point(18, 15)
        Me.CmAutoCodes.Name = "CmAutoCodes"
        Me.CmAutoCodes.Size = New System.Drawing.Size(139, 21)
        Me.CmAutoCodes.TabIndex = 0
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.CmPriorAut)
        Me.GroupBox2.Controls.Add(Me.BsLabel31)
        Me.GroupBox2.Controls.Add(Me.BsLabel8)
        Me.GroupBox2.Controls.Add(Me.BsLabel3)
        Me.GroupBox2.Controls.Add(Me.CmFacility)
        Me.GroupBox2.Controls.Add(Me.CmOrdProv)
        Me.GroupBox2.Controls.Add(Me.LbInsurance)
        Me.GroupBox2.Controls.Add(Me.CmProvider)
        Me.GroupBox2.Controls.Add(Me.CmReferring)
        Me.GroupBox2.Controls.Add(Me.BsLabel9)
        Me.GroupBox2.Controls.Add(Me.CmSupervising)
        Me.GroupBox2.Controls.Add(Me.BsLabel10)
        Me.GroupBox2.Controls.Add(Me.BsLabel11)
        Me.GroupBox2.Controls.Add(Me.CmInsurance)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 67)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(246, 214)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Providers"
        'CmPriorAut
        Me.CmPriorAut.AllowAddItem = False
        Me.CmPriorAut.AllowAllProviders = False
        Me.CmPriorAut.AllowDrop = True
        Me.CmPriorAut.AllowEditItem = True
        Me.CmPriorAut.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPriorAut.FormattingEnabled = True
        Me.CmPriorAut.IntegralHeight = False
        Me.CmPriorAut.Location = New System.Drawing.Point(77, 181)
        Me.CmPriorAut.Name = "CmPriorAut"
        Me.CmPriorAut.Size = New System.Drawing.Size(155, 21)
        Me.CmPriorAut.TabIndex = 6
        'BsLabel31
        Me.BsLabel31.Location = New System.Drawing.Point(6, 181)
        Me.BsLabel31.Name = "BsLabel31"
        Me.BsLabel31.Size = New System.Drawing.Size(71, 20)
        Me.BsLabel31.TabIndex = 114
        Me.BsLabel31.Text = "Prior Auth #"
        Me.BsLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.CmOtherDateQualifier)
        Me.GroupBox3.Controls.Add(Me.BsLabel19)
        Me.GroupBox3.Controls.Add(Me.CmCurrentIllnessQualifier)
        Me.GroupBox3.Controls.Add(Me.BsLabel40)
        Me.GroupBox3.Controls.Add(Me.TxXRayDate)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.BsLabel25)
        Me.GroupBox3.Controls.Add(Me.TxCurIllnes)
        Me.GroupBox3.Controls.Add(Me.CmSpinalManipulationInfo)
        Me.GroupBox3.Controls.Add(Me.TxFirstDate)
        Me.GroupBox3.Controls.Add(Me.TxAcuteMan)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.BsLabel1)
        Me.GroupBox3.Controls.Add(Me.LbLastSeen)
        Me.GroupBox3.Controls.Add(Me.TxLastSeen)
        Me.GroupBox3.Controls.Add(Me.LbAcuteMan)
        Me.GroupBox3.Location = New System.Drawing.Point(438, 67)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(187, 214)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Illness"
        'CmOtherDateQualifier
        Me.CmOtherDateQualifier.AllowAddItem = False
        Me.CmOtherDateQualifier.AllowAllProviders = False
        Me.CmOtherDateQualifier.AllowDrop = True
        Me.CmOtherDateQualifier.AllowEditItem = False
        Me.CmOtherDateQualifier.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOtherDateQualifier.FormattingEnabled = True
        Me.CmOtherDateQualifier.IntegralHeight = False
        Me.CmOtherDateQualifier.IsGreenEmptyAlways = False
        Me.CmOtherDateQualifier.IsMandatory = False
        Me.CmOtherDateQualifier.Location = New System.Drawing.Point(59, 88)
        Me.CmOtherDateQualifier.Name = "CmOtherDateQualifier"
        Me.CmOtherDateQualifier.Size = New System.Drawing.Size(117, 21)
        Me.CmOtherDateQualifier.TabIndex = 3
        'BsLabel19
        Me.BsLabel19.Location = New System.Drawing.Point(6, 90)
        Me.BsLabel19.Name = "BsLabel19"
        Me.BsLabel19.Size = New System.Drawing.Size(47, 20)
        Me.BsLabel19.TabIndex = 117
        Me.BsLabel19.Text = "Qualifier"
        Me.BsLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmCurrentIllnessQualifier
        Me.CmCurrentIllnessQualifier.AllowAddItem = False
        Me.CmCurrentIllnessQualifier.AllowAllProviders = False
        Me.CmCurrentIllnessQualifier.AllowDrop = True
        Me.CmCurrentIllnessQualifier.AllowEditItem = False
        Me.CmCurrentIllnessQualifier.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCurrentIllnessQualifier.FormattingEnabled = True
        Me.CmCurrentIllnessQualifier.IntegralHeight = False
        Me.CmCurrentIllnessQualifier.IsGreenEmptyAlways = False
        Me.CmCurrentIllnessQualifier.IsMandatory = False
        Me.CmCurrentIllnessQualifier.Location = New System.Drawing.Point(59, 39)
        Me.CmCurrentIllnessQualifier.Name = "CmCurrentIllnessQualifier"
        Me.CmCurrentIllnessQualifier.Size = New System.Drawing.Size(117, 21)
        Me.CmCurrentIllnessQualifier.TabIndex = 1
        'BsLabel40
        Me.BsLabel40.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel40.Name = "BsLabel40"
        Me.BsLabel40.Size = New System.Drawing.Size(47, 20)
        Me.BsLabel40.TabIndex = 116
        Me.BsLabel40.Text = "Qualifier"
        Me.BsLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxXRayDate
        Me.TxXRayDate.ExcludeMaskFromValue = False
        Me.TxXRayDate.IsGreenEmptyAlways = False
        Me.TxXRayDate.IsMandatory = False
        Me.TxXRayDate.Location = New System.Drawing.Point(106, 186)
        Me.TxXRayDate.Name = "TxXRayDate"
        Me.TxXRayDate.Size = New System.Drawing.Size(70, 20)
        Me.TxXRayDate.TabIndex = 7
        Me.TxXRayDate.Text = "12-30-1899"
        Me.TxXRayDate.Value = New Date(1899, 12, 30, 21, 3, 0, 0)
        'BsLabel25
        Me.BsLabel25.Location = New System.Drawing.Point(6, 188)
        Me.BsLabel25.Name = "BsLabel25"
        Me.BsLabel25.Size = New System.Drawing.Size(94, 20)
        Me.BsLabel25.TabIndex = 114
        Me.BsLabel25.Text = "X-Ray Date"
        Me.BsLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmSpinalManipulationInfo
        Me.CmSpinalManipulationInfo.AllowAddItem = False
        Me.CmSpinalManipulationInfo.AllowAllProviders = False
        Me.CmSpinalManipulationInfo.AllowDrop = True
        Me.CmSpinalManipulationInfo.AllowEditItem = False
        Me.CmSpinalManipulationInfo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmSpinalManipulationInfo.FormattingEnabled = True
        Me.CmSpinalManipulationInfo.IntegralHeight = False
        Me.CmSpinalManipulationInfo.IsGreenEmptyAlways = False
        Me.CmSpinalManipulationInfo.IsMandatory = False
        Me.CmSpinalManipulationInfo.Location = New System.Drawing.Point(64, 161)
        Me.CmSpinalManipulationInfo.Name = "CmSpinalManipulationInfo"
        Me.CmSpinalManipulationInfo.Size = New System.Drawing.Size(112, 21)
        Me.CmSpinalManipulationInfo.TabIndex = 6
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.BtSuppInfo)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.TxUnableTo)
        Me.GroupBox4.Controls.Add(Me.BtMedicaid)
        Me.GroupBox4.Controls.Add(Me.TxUnableFrom)
        Me.GroupBox4.Controls.Add(Me.TxHospFrom)
        Me.GroupBox4.Controls.Add(Me.TxHospTo)
        Me.GroupBox4.Location = New System.Drawing.Point(631, 67)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(245, 96)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        'BtSuppInfo
        Me.BtSuppInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSuppInfo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSuppInfo.Hint = ""
        Me.BtSuppInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSuppInfo.Location = New System.Drawing.Point(100, 66)
        Me.BtSuppInfo.Name = "BtSuppInfo"
        Me.BtSuppInfo.Size = New System.Drawing.Size(139, 25)
        Me.BtSuppInfo.TabIndex = 5
        Me.BtSuppInfo.Text = "Supplemental Info"
        Me.BtSuppInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.BsLabel2)
        Me.GroupBox5.Controls.Add(Me.BsLabel15)
        Me.GroupBox5.Controls.Add(Me.BsLabel16)
        Me.GroupBox5.Controls.Add(Me.CmInsurancePri)
        Me.GroupBox5.Controls.Add(Me.CmInsuranceSec)
        Me.GroupBox5.Controls.Add(Me.CmInsuranceTer)
        Me.GroupBox5.Location = New System.Drawing.Point(258, 67)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(173, 96)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Insurances"
        'BxAnesthesia
        Me.BxAnesthesia.Controls.Add(Me.BsLabel29)
        Me.BxAnesthesia.Controls.Add(Me.TxTotalMinutes)
        Me.BxAnesthesia.Controls.Add(Me.BsLabel5)
        Me.BxAnesthesia.Controls.Add(Me.TxAnesTo)
        Me.BxAnesthesia.Controls.Add(Me.TxAnesFrom)
        Me.BxAnesthesia.Controls.Add(Me.Label1)
        Me.BxAnesthesia.Controls.Add(Me.BsLabel6)
        Me.BxAnesthesia.Controls.Add(Me.TxMinutesIntoUnits)
        Me.BxAnesthesia.Controls.Add(Me.TxMinutesDlr)
        Me.BxAnesthesia.Controls.Add(Me.BsLabel14)
        Me.BxAnesthesia.Location = New System.Drawing.Point(6, 378)
        Me.BxAnesthesia.Name = "BxAnesthesia"
        Me.BxAnesthesia.Size = New System.Drawing.Size(870, 44)
        Me.BxAnesthesia.TabIndex = 8
        Me.BxAnesthesia.TabStop = False
        Me.BxAnesthesia.Text = "Anesthesia"
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.TabControlICD)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 287)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(870, 86)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Diagnosis"
        'TabControlICD
        Me.TabControlICD.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.TabControlICD.Controls.Add(Me.TabICD09)
        Me.TabControlICD.Controls.Add(Me.TabICD10)
        Me.TabControlICD.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControlICD.Location = New System.Drawing.Point(3, 16)
        Me.TabControlICD.Multiline = True
        Me.TabControlICD.Name = "TabControlICD"
        Me.TabControlICD.SelectedIndex = 0
        Me.TabControlICD.Size = New System.Drawing.Size(864, 63)
        Me.TabControlICD.TabIndex = 0
        'TabICD09
        Me.TabICD09.BackColor = System.Drawing.SystemColors.Control
        Me.TabICD09.Controls.Add(Me.BsLabel47)
        Me.TabICD09.Controls.Add(Me.BsLabel48)
        Me.TabICD09.Controls.Add(Me.CmDiagnos4)
        Me.TabICD09.Controls.Add(Me.BsLabel49)
        Me.TabICD09.Controls.Add(Me.CmDiagnos3)
        Me.TabICD09.Controls.Add(Me.CmDiagnos2)
        Me.TabICD09.Controls.Add(Me.CmDiagnos1)
        Me.TabICD09.Controls.Add(Me.BsLabel50)
        Me.TabICD09.Controls.Add(Me.CmDiagnos5)
        Me.TabICD09.Controls.Add(Me.BsLabel51)
        Me.TabICD09.Controls.Add(Me.CmDiagnos6)
        Me.TabICD09.Controls.Add(Me.BsLabel52)
        Me.TabICD09.Location = New System.Drawing.Point(4, 4)
        Me.TabICD09.Name = "TabICD09"
        Me.TabICD09.Padding = New System.Windows.Forms.Padding(3)
        Me.TabICD09.Size = New System.Drawing.Size(818, 55)
        Me.TabICD09.TabIndex = 0
        Me.TabICD09.Text = "TabPage1"
        'BsLabel47
        Me.BsLabel47.AutoSize = True
        Me.BsLabel47.Location = New System.Drawing.Point(11, 20)
        Me.BsLabel47.Name = "BsLabel47"
        Me.BsLabel47.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel47.TabIndex = 154
        Me.BsLabel47.Text = "A"
        Me.BsLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel48
        Me.BsLabel48.AutoSize = True
        Me.BsLabel48.Location = New System.Drawing.Point(260, 20)
        Me.BsLabel48.Name = "BsLabel48"
        Me.BsLabel48.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel48.TabIndex = 156
        Me.BsLabel48.Text = "C"
        Me.BsLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnos4
        Me.CmDiagnos4.AllowDrop = True
        Me.CmDiagnos4.Location = New System.Drawing.Point(401, 16)
        Me.CmDiagnos4.Name = "CmDiagnos4"
        Me.CmDiagnos4.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos4.TabIndex = 9
        Me.CmDiagnos4.Value = 0
        'BsLabel49
        Me.BsLabel49.AutoSize = True
        Me.BsLabel49.Location = New System.Drawing.Point(386, 20)
        Me.BsLabel49.Name = "BsLabel49"
        Me.BsLabel49.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel49.TabIndex = 157
        Me.BsLabel49.Text = "D"
        Me.BsLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnos3
        Me.CmDiagnos3.AllowDrop = True
        Me.CmDiagnos3.Location = New System.Drawing.Point(275, 16)
        Me.CmDiagnos3.Name = "CmDiagnos3"
        Me.CmDiagnos3.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos3.TabIndex = 8
        Me.CmDiagnos3.Value = 0
        'CmDiagnos2
        Me.CmDiagnos2.AllowDrop = True
        Me.CmDiagnos2.Location = New System.Drawing.Point(151, 16)
        Me.CmDiagnos2.Name = "CmDiagnos2"
        Me.CmDiagnos2.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos2.TabIndex = 7
        Me.CmDiagnos2.Value = 0
        'CmDiagnos1
        Me.CmDiagnos1.AllowDrop = True
        Me.CmDiagnos1.Location = New System.Drawing.Point(26, 16)
        Me.CmDiagnos1.Name = "CmDiagnos1"
        Me.CmDiagnos1.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos1.TabIndex = 6
        Me.CmDiagnos1.Value = 0
        'BsLabel50
        Me.BsLabel50.AutoSize = True
        Me.BsLabel50.Location = New System.Drawing.Point(134, 20)
        Me.BsLabel50.Name = "BsLabel50"
        Me.BsLabel50.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel50.TabIndex = 155
        Me.BsLabel50.Text = "B"
        Me.BsLabel50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnos5
        Me.CmDiagnos5.AllowDrop = True
        Me.CmDiagnos5.Location = New System.Drawing.Point(526, 16)
        Me.CmDiagnos5.Name = "CmDiagnos5"
        Me.CmDiagnos5.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos5.TabIndex = 10
        Me.CmDiagnos5.Value = 0
        'BsLabel51
        Me.BsLabel51.AutoSize = True
        Me.BsLabel51.Location = New System.Drawing.Point(509, 20)
        Me.BsLabel51.Name = "BsLabel51"
        Me.BsLabel51.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel51.TabIndex = 162
        Me.BsLabel51.Text = "E"
        Me.BsLabel51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnos6
        Me.CmDiagnos6.AllowDrop = True
        Me.CmDiagnos6.Location = New System.Drawing.Point(650, 16)
        Me.CmDiagnos6.Name = "CmDiagnos6"
        Me.CmDiagnos6.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos6.TabIndex = 11
        Me.CmDiagnos6.Value = 0
        'BsLabel52
        Me.BsLabel52.AutoSize = True
        Me.BsLabel52.Location = New System.Drawing.Point(635, 20)
        Me.BsLabel52.Name = "BsLabel52"
        Me.BsLabel52.Size = New System.Drawing.Size(13, 13)
        Me.BsLabel52.TabIndex = 163
        Me.BsLabel52.Text = "F"
        Me.BsLabel52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabICD10
        Me.TabICD10.BackColor = System.Drawing.SystemColors.Control
        Me.TabICD10.Controls.Add(Me.CmDiagnosL)
        Me.TabICD10.Controls.Add(Me.CmDiagnosK)
        Me.TabICD10.Controls.Add(Me.CmDiagnosJ)
        Me.TabICD10.Controls.Add(Me.CmDiagnosI)
        Me.TabICD10.Controls.Add(Me.CmDiagnosH)
        Me.TabICD10.Controls.Add(Me.CmDiagnosG)
        Me.TabICD10.Controls.Add(Me.CmDiagnosF)
        Me.TabICD10.Controls.Add(Me.CmDiagnosE)
        Me.TabICD10.Controls.Add(Me.CmDiagnosD)
        Me.TabICD10.Controls.Add(Me.CmDiagnosC)
        Me.TabICD10.Controls.Add(Me.CmDiagnosB)
        Me.TabICD10.Controls.Add(Me.CmDiagnosA)
        Me.TabICD10.Controls.Add(Me.BsLabel41)
        Me.TabICD10.Controls.Add(Me.BsLabel42)
        Me.TabICD10.Controls.Add(Me.BsLabel43)
        Me.TabICD10.Controls.Add(Me.BsLabel44)
        Me.TabICD10.Controls.Add(Me.BsLabel45)
        Me.TabICD10.Controls.Add(Me.BsLabel46)
        Me.TabICD10.Controls.Add(Me.BsLabel53)
        Me.TabICD10.Controls.Add(Me.BsLabel54)
        Me.TabICD10.Controls.Add(Me.BsLabel55)
        Me.TabICD10.Controls.Add(Me.BsLabel56)
        Me.TabICD10.Controls.Add(Me.BsLabel57)
        Me.TabICD10.Controls.Add(Me.BsLabel58)
        Me.TabICD10.Location = New System.Drawing.Point(4, 4)
        Me.TabICD10.Name = "TabICD10"
        Me.TabICD10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabICD10.Size = New System.Drawing.Size(818, 55)
        Me.TabICD10.TabIndex = 1
        Me.TabICD10.Text = "TabPage2"
        'CmDiagnosL
        Me.CmDiagnosL.Location = New System.Drawing.Point(652, 32)
        Me.CmDiagnosL.Name = "CmDiagnosL"
        Me.CmDiagnosL.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosL.TabIndex = 188
        Me.CmDiagnosL.Value = 0
        'CmDiagnosK
        Me.CmDiagnosK.Location = New System.Drawing.Point(529, 32)
        Me.CmDiagnosK.Name = "CmDiagnosK"
        Me.CmDiagnosK.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosK.TabIndex = 187
        Me.CmDiagnosK.Value = 0
        'CmDiagnosJ
        Me.CmDiagnosJ.Location = New System.Drawing.Point(401, 32)
        Me.CmDiagnosJ.Name = "CmDiagnosJ"
        Me.CmDiagnosJ.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosJ.TabIndex = 186
        Me.CmDiagnosJ.Value = 0
        'CmDiagnosI
        Me.CmDiagnosI.Location = New System.Drawing.Point(278, 32)
        Me.CmDiagnosI.Name = "CmDiagnosI"
        Me.CmDiagnosI.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosI.TabIndex = 185
        Me.CmDiagnosI.Value = 0
        'CmDiagnosH
        Me.CmDiagnosH.Location = New System.Drawing.Point(152, 32)
        Me.CmDiagnosH.Name = "CmDiagnosH"
        Me.CmDiagnosH.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosH.TabIndex = 184
        Me.CmDiagnosH.Value = 0
        'CmDiagnosG
        Me.CmDiagnosG.Location = New System.Drawing.Point(26, 32)
        Me.CmDiagnosG.Name = "CmDiagnosG"
        Me.CmDiagnosG.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosG.TabIndex = 183
        Me.CmDiagnosG.Value = 0
        'CmDiagnosF
        Me.CmDiagnosF.Location = New System.Drawing.Point(652, 5)
        Me.CmDiagnosF.Name = "CmDiagnosF"
        Me.CmDiagnosF.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosF.TabIndex = 182
        Me.CmDiagnosF.Value = 0
        'CmDiagnosE
        Me.CmDiagnosE.Location = New System.Drawing.Point(527, 5)
        Me.CmDiagnosE.Name = "CmDiagnosE"
        Me.CmDiagnosE.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosE.TabIndex = 181
        Me.CmDiagnosE.Value = 0
        'CmDiagnosD
        Me.CmDiagnosD.Location = New System.Drawing.Point(401, 5)
        Me.CmDiagnosD.Name = "CmDiagnosD"
        Me.CmDiagnosD.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosD.TabIndex = 180
        Me.CmDiagnosD.Value = 0
        'CmDiagnosC
        Me.CmDiagnosC.Location = New System.Drawing.Point(278, 5)
        Me.CmDiagnosC.Name = "CmDiagnosC"
        Me.CmDiagnosC.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosC.TabIndex = 179
        Me.CmDiagnosC.Value = 0
        'CmDiagnosB
        Me.CmDiagnosB.Location = New System.Drawing.Point(152, 5)
        Me.CmDiagnosB.Name = "CmDiagnosB"
        Me.CmDiagnosB.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosB.TabIndex = 178
        Me.CmDiagnosB.Value = 0
        'CmDiagnosA
        Me.CmDiagnosA.Location = New System.Drawing.Point(26, 5)
        Me.CmDiagnosA.Name = "CmDiagnosA"
        Me.CmDiagnosA.Size = New System.Drawing.Size(100, 21)
        Me.CmDiagnosA.TabIndex = 177
        Me.CmDiagnosA.Value = 0
        'BsLabel41
        Me.BsLabel41.AutoSize = True
        Me.BsLabel41.Location = New System.Drawing.Point(633, 35)
        Me.BsLabel41.Name = "BsLabel41"
        Me.BsLabel41.Size = New System.Drawing.Size(13, 13)
        Me.BsLabel41.TabIndex = 176
        Me.BsLabel41.Text = "L"
        Me.BsLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel42
        Me.BsLabel42.AutoSize = True
        Me.BsLabel42.Location = New System.Drawing.Point(509, 35)
        Me.BsLabel42.Name = "BsLabel42"
        Me.BsLabel42.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel42.TabIndex = 174
        Me.BsLabel42.Text = "K"
        Me.BsLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel43
        Me.BsLabel43.AutoSize = True
        Me.BsLabel43.Location = New System.Drawing.Point(384, 35)
        Me.BsLabel43.Name = "BsLabel43"
        Me.BsLabel43.Size = New System.Drawing.Size(12, 13)
        Me.BsLabel43.TabIndex = 172
        Me.BsLabel43.Text = "J"
        Me.BsLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel44
        Me.BsLabel44.AutoSize = True
        Me.BsLabel44.Location = New System.Drawing.Point(258, 35)
        Me.BsLabel44.Name = "BsLabel44"
        Me.BsLabel44.Size = New System.Drawing.Size(10, 13)
        Me.BsLabel44.TabIndex = 170
        Me.BsLabel44.Text = "I"
        Me.BsLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel45
        Me.BsLabel45.AutoSize = True
        Me.BsLabel45.Location = New System.Drawing.Point(133, 35)
        Me.BsLabel45.Name = "BsLabel45"
        Me.BsLabel45.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel45.TabIndex = 168
        Me.BsLabel45.Text = "H"
        Me.BsLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel46
        Me.BsLabel46.AutoSize = True
        Me.BsLabel46.Location = New System.Drawing.Point(9, 35)
        Me.BsLabel46.Name = "BsLabel46"
        Me.BsLabel46.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel46.TabIndex = 166
        Me.BsLabel46.Text = "G"
        Me.BsLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BsLabel53
        Me.BsLabel53.AutoSize = True
        Me.BsLabel53.Location = New System.Drawing.Point(9, 8)
        Me.BsLabel53.Name = "BsLabel53"
        Me.BsLabel53.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel53.TabIndex = 154
        Me.BsLabel53.Text = "A"
        Me.BsLabel53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel54
        Me.BsLabel54.AutoSize = True
        Me.BsLabel54.Location = New System.Drawing.Point(258, 8)
        Me.BsLabel54.Name = "BsLabel54"
        Me.BsLabel54.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel54.TabIndex = 156
        Me.BsLabel54.Text = "C"
        Me.BsLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel55
        Me.BsLabel55.AutoSize = True
        Me.BsLabel55.Location = New System.Drawing.Point(384, 8)
        Me.BsLabel55.Name = "BsLabel55"
        Me.BsLabel55.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel55.TabIndex = 157
        Me.BsLabel55.Text = "D"
        Me.BsLabel55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel56
        Me.BsLabel56.AutoSize = True
        Me.BsLabel56.Location = New System.Drawing.Point(132, 8)
        Me.BsLabel56.Name = "BsLabel56"
        Me.BsLabel56.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel56.TabIndex = 155
        Me.BsLabel56.Text = "B"
        Me.BsLabel56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel57
        Me.BsLabel57.AutoSize = True
        Me.BsLabel57.Location = New System.Drawing.Point(507, 8)
        Me.BsLabel57.Name = "BsLabel57"
        Me.BsLabel57.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel57.TabIndex = 162
        Me.BsLabel57.Text = "E"
        Me.BsLabel57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel58
        Me.BsLabel58.AutoSize = True
        Me.BsLabel58.Location = New System.Drawing.Point(633, 8)
        Me.BsLabel58.Name = "BsLabel58"
        Me.BsLabel58.Size = New System.Drawing.Size(13, 13)
        Me.BsLabel58.TabIndex = 163
        Me.BsLabel58.Text = "F"
        Me.BsLabel58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.TxCasualityNumber)
        Me.GroupBox8.Controls.Add(Me.Label4)
        Me.GroupBox8.Controls.Add(Me.Label3)
        Me.GroupBox8.Controls.Add(Me.BsLabel26)
        Me.GroupBox8.Controls.Add(Me.CmClaimsCondition)
        Me.GroupBox8.Controls.Add(Me.CmState)
        Me.GroupBox8.Controls.Add(Me.BsLabel7)
        Me.GroupBox8.Controls.Add(Me.TxLocDate)
        Me.GroupBox8.Location = New System.Drawing.Point(258, 164)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(173, 117)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Accident"
        'TxCasualityNumber
        Me.TxCasualityNumber.IsGreenEmptyAlways = False
        Me.TxCasualityNumber.IsMandatory = False
        Me.TxCasualityNumber.Location = New System.Drawing.Point(67, 16)
        Me.TxCasualityNumber.MaxLength = 25
        Me.TxCasualityNumber.Name = "TxCasualityNumber"
        Me.TxCasualityNumber.Size = New System.Drawing.Size(95, 20)
        Me.TxCasualityNumber.TabIndex = 0
        'BxProcedures
        Me.BxProcedures.Controls.Add(Me.BtCMN)
        Me.BxProcedures.Controls.Add(Me.GbAutoCodes)
        Me.BxProcedures.Controls.Add(Me.GbReceivedCoPay)
        Me.BxProcedures.Controls.Add(Me.BtRepeatProc)
        Me.BxProcedures.Controls.Add(Me.FlowLayoutPanelServices)
        Me.BxProcedures.Controls.Add(Me.Label2)
        Me.BxProcedures.Controls.Add(Me.BtPaynAdj)
        Me.BxProcedures.Controls.Add(Me.BtAdd)
        Me.BxProcedures.Controls.Add(Me.Label12)
        Me.BxProcedures.Controls.Add(Me.BtCancel)
        Me.BxProcedures.Controls.Add(Me.BsLabel32)
        Me.BxProcedures.Controls.Add(Me.BsLabel33)
        Me.BxProcedures.Controls.Add(Me.BtSave)
        Me.BxProcedures.Controls.Add(Me.BsLabel34)
        Me.BxProcedures.Controls.Add(Me.LbTotalCharge)
        Me.BxProcedures.Controls.Add(Me.BsLabel35)
        Me.BxProcedures.Controls.Add(Me.TxTotalCharge)
        Me.BxProcedures.Controls.Add(Me.Label7)
        Me.BxProcedures.Controls.Add(Me.BtPrint)
        Me.BxProcedures.Controls.Add(Me.BtAmbulance)
        Me.BxProcedures.Controls.Add(Me.ChNotBill)
        Me.BxProcedures.Location = New System.Drawing.Point(6, 434)
        Me.BxProcedures.Name = "BxProcedures"
        Me.BxProcedures.Size = New System.Drawing.Size(870, 253)
        Me.BxProcedures.TabIndex = 9
        Me.BxProcedures.TabStop = False
        Me.BxProcedures.Text = "Service Lines"
        'BtCMN
        Me.BtCMN.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCMN.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCMN.Hint = ""
        Me.BtCMN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCMN.Location = New System.Drawing.Point(146, 216)
        Me.BtCMN.Name = "BtCMN"
        Me.BtCMN.Size = New System.Drawing.Size(90, 25)
        Me.BtCMN.TabIndex = 198
        Me.BtCMN.Text = "CMN"
        Me.BtCMN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GbAutoCodes
        Me.GbAutoCodes.Controls.Add(Me.CmAutoCodes)
        Me.GbAutoCodes.Location = New System.Drawing.Point(190, 167)
        Me.GbAutoCodes.Name = "GbAutoCodes"
        Me.GbAutoCodes.Size = New System.Drawing.Size(185, 43)
        Me.GbAutoCodes.TabIndex = 197
        Me.GbAutoCodes.TabStop = False
        Me.GbAutoCodes.Text = "Visit Template"
        'GbReceivedCoPay
        Me.GbReceivedCoPay.Controls.Add(Me.CmCoPay)
        Me.GbReceivedCoPay.Controls.Add(Me.BsLabel20)
        Me.GbReceivedCoPay.Controls.Add(Me.TxCopay)
        Me.GbReceivedCoPay.Controls.Add(Me.BsLabel17)
        Me.GbReceivedCoPay.Location = New System.Drawing.Point(381, 167)
        Me.GbReceivedCoPay.Name = "GbReceivedCoPay"
        Me.GbReceivedCoPay.Size = New System.Drawing.Size(314, 43)
        Me.GbReceivedCoPay.TabIndex = 196
        Me.GbReceivedCoPay.TabStop = False
        Me.GbReceivedCoPay.Text = "Received Co-Pay"
        'CmCoPay
        Me.CmCoPay.AllowAddItem = False
        Me.CmCoPay.AllowAllProviders = False
        Me.CmCoPay.AllowDrop = True
        Me.CmCoPay.AllowEditItem = False
        Me.CmCoPay.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCoPay.IntegralHeight = False
        Me.CmCoPay.IsGreenEmptyAlways = False
        Me.CmCoPay.IsMandatory = False
        Me.CmCoPay.Location = New System.Drawing.Point(201, 15)
        Me.CmCoPay.Name = "CmCoPay"
        Me.CmCoPay.Size = New System.Drawing.Size(107, 21)
        Me.CmCoPay.TabIndex = 1
        'BsLabel20
        Me.BsLabel20.AutoSize = True
        Me.BsLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel20.Location = New System.Drawing.Point(143, 19)
        Me.BsLabel20.Name = "BsLabel20"
        Me.BsLabel20.Size = New System.Drawing.Size(52, 13)
        Me.BsLabel20.TabIndex = 127
        Me.BsLabel20.Text = "of Credit :"
        Me.BsLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxCopay
        Me.TxCopay.ExcludeMaskFromValue = False
        Me.TxCopay.InputMask = "###0.00"
        Me.TxCopay.Location = New System.Drawing.Point(63, 15)
        Me.TxCopay.Name = "TxCopay"
        Me.TxCopay.Size = New System.Drawing.Size(72, 20)
        Me.TxCopay.TabIndex = 0
        Me.TxCopay.Text = "   0.00"
        Me.TxCopay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxCopay.Value = New Decimal(New Integer() {0, 0, 0, 0})
        'BtRepeatProc
        Me.BtRepeatProc.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRepeatProc.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRepeatProc.Hint = ""
        Me.BtRepeatProc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRepeatProc.Location = New System.Drawing.Point(338, 216)
        Me.BtRepeatProc.Name = "BtRepeatProc"
        Me.BtRepeatProc.Size = New System.Drawing.Size(120, 25)
        Me.BtRepeatProc.TabIndex = 4
        Me.BtRepeatProc.Text = "&Repeat Claim"
        Me.BtRepeatProc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'FlowLayoutPanelServices
        Me.FlowLayoutPanelServices.AutoScroll = True
        Me.FlowLayoutPanelServices.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.FlowLayoutPanelServices.Location = New System.Drawing.Point(9, 31)
        Me.FlowLayoutPanelServices.Name = "FlowLayoutPanelServices"
        Me.FlowLayoutPanelServices.Size = New System.Drawing.Size(849, 130)
        Me.FlowLayoutPanelServices.TabIndex = 0
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(641, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 193
        Me.Label2.Text = "Units / Days"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(723, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 194
        Me.Label12.Text = "Units $"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'BsLabel32
        Me.BsLabel32.AutoSize = True
        Me.BsLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel32.Location = New System.Drawing.Point(34, 15)
        Me.BsLabel32.Name = "BsLabel32"
        Me.BsLabel32.Size = New System.Drawing.Size(34, 13)
        Me.BsLabel32.TabIndex = 192
        Me.BsLabel32.Text = "From"
        Me.BsLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'BsLabel33
        Me.BsLabel33.AutoSize = True
        Me.BsLabel33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel33.Location = New System.Drawing.Point(488, 15)
        Me.BsLabel33.Name = "BsLabel33"
        Me.BsLabel33.Size = New System.Drawing.Size(58, 13)
        Me.BsLabel33.TabIndex = 190
        Me.BsLabel33.Text = "Modifiers"
        Me.BsLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel34
        Me.BsLabel34.AutoSize = True
        Me.BsLabel34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel34.Location = New System.Drawing.Point(115, 15)
        Me.BsLabel34.Name = "BsLabel34"
        Me.BsLabel34.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel34.TabIndex = 191
        Me.BsLabel34.Text = "To"
        Me.BsLabel34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'BsLabel35
        Me.BsLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel35.Location = New System.Drawing.Point(302, 11)
        Me.BsLabel35.Name = "BsLabel35"
        Me.BsLabel35.Size = New System.Drawing.Size(58, 20)
        Me.BsLabel35.TabIndex = 195
        Me.BsLabel35.Text = "Pointers"
        Me.BsLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(187, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 189
        Me.Label7.Text = "Procedure"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.BsLabel12)
        Me.GroupBox6.Controls.Add(Me.BsLabel13)
        Me.GroupBox6.Controls.Add(Me.TxBox19)
        Me.GroupBox6.Controls.Add(Me.TxClaimStatusRef)
        Me.GroupBox6.Controls.Add(Me.BsLabel18)
        Me.GroupBox6.Controls.Add(Me.CmClaimFreqCodes)
        Me.GroupBox6.Controls.Add(Me.Tx10d)
        Me.GroupBox6.Controls.Add(Me.BsLabel30)
        Me.GroupBox6.Location = New System.Drawing.Point(631, 163)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(245, 118)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        'FrClaimEdit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 696)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.BxProcedures)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.BxAnesthesia)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrClaimEdit"
        Me.Text = "FrClaimEdit"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.BxAnesthesia.ResumeLayout(False)
        Me.BxAnesthesia.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.TabControlICD.ResumeLayout(False)
        Me.TabICD09.ResumeLayout(False)
        Me.TabICD09.PerformLayout()
        Me.TabICD10.ResumeLayout(False)
        Me.TabICD10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.BxProcedures.ResumeLayout(False)
        Me.BxProcedures.PerformLayout()
        Me.GbAutoCodes.ResumeLayout(False)
        Me.GbReceivedCoPay.ResumeLayout(False)
        Me.GbReceivedCoPay.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
