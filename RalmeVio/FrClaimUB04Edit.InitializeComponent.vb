Partial Public Class FrClaimUB04Edit
    Inherits RalmeVio.bsFormRf

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.TabUB04 = New RalmeVio.bsTabControl
        Me.TbDiagnos = New System.Windows.Forms.TabPage
        Me.tbOtherICD9DX = New System.Windows.Forms.TabPage
        Me.TbProcedures = New System.Windows.Forms.TabPage
        Me.TbOtherProcedures = New System.Windows.Forms.TabPage
        Me.Occurrence = New System.Windows.Forms.TabPage
        Me.TbCondCodes = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.CmBillType = New RalmeVio.spCmbBillType
        Me.CmAdmissionHR = New RalmeVio.spCmbAdmissionHR
        Me.CmAdmissionTypes = New RalmeVio.spCmbAdmissionTypes
        Me.BsLabel8 = New RalmeVio.BsLabel
        Me.CmRenderingProv = New RalmeVio.spCmbProvider2
        Me.BsLabel9 = New RalmeVio.BsLabel
        Me.LbInsurance = New RalmeVio.BsLabel
        Me.BsLabel10 = New RalmeVio.BsLabel
        Me.CmInsurance = New RalmeVio.spCmbClaimInsurances
        Me.BsLabel45 = New RalmeVio.BsLabel
        Me.TxRemarks = New RalmeVio.bsTextbox
        Me.BsLabel47 = New RalmeVio.BsLabel
        Me.CmPatStat = New RalmeVio.spCmbPatientStats
        Me.BtPrint = New RalmeVio.BtPrint
        Me.CmInsuranceTer = New RalmeVio.spCmbClaimInsurancesTer
        Me.CmInsuranceSec = New RalmeVio.spCmbClaimInsurancesSec
        Me.CmInsurancePri = New RalmeVio.spCmbClaimInsurancesPri
        Me.BsLabel48 = New RalmeVio.BsLabel
        Me.BsLabel49 = New RalmeVio.BsLabel
        Me.BsLabel50 = New RalmeVio.BsLabel
        Me.BsLabel41 = New RalmeVio.BsLabel
        Me.TxOtherProc5 = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel40 = New RalmeVio.BsLabel
        Me.TxOtherProc3 = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel39 = New RalmeVio.BsLabel
        Me.TxOtherProc2 = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel37 = New RalmeVio.BsLabel
        Me.BsLabel38 = New RalmeVio.BsLabel
        Me.BsLabel36 = New RalmeVio.BsLabel
        Me.BsLabel35 = New RalmeVio.BsLabel
        Me.TxOtherProc4 = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel32 = New RalmeVio.BsLabel
        Me.TxOtherProc1 = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel33 = New RalmeVio.BsLabel
        Me.BsLabel53 = New RalmeVio.BsLabel
        Me.BsLabel52 = New RalmeVio.BsLabel
        Me.BsLabel51 = New RalmeVio.BsLabel
        Me.BsLabel3 = New RalmeVio.BsLabel
        Me.CmDischargeHR = New RalmeVio.spCmbAdmissionHR
        Me.BsLabel54 = New RalmeVio.BsLabel
        Me.BsLabel60 = New RalmeVio.BsLabel
        Me.CmOccurCode4 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurCode1 = New RalmeVio.spCmbOccurCodes
        Me.CmPatCondCode18 = New RalmeVio.spCmbPatCondCodes
        Me.CmOtherProv = New RalmeVio.spCmbReferring
        Me.CmSupervisingProv = New RalmeVio.spCmbReferring
        Me.CmReferringProv = New RalmeVio.spCmbReferring
        Me.CmOperatingProv = New RalmeVio.spCmbReferring
        Me.CmOccurCode2 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurCode3 = New RalmeVio.spCmbOccurCodes
        Me.TxOccurCode8Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurCode7Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurCode6Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurCode5Date = New RalmeVio.bsMask.bsDateTextBox
        Me.CmOccurCode5 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurCode6 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurCode8 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurCode7 = New RalmeVio.spCmbOccurCodes
        Me.TxOccurCode4Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurCode3Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurCode2Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurCode1Date = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode4DateTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode1DateTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode3DateTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode2DateTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode4DateFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode1DateFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.TxOccurSpanCode3DateFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.CmOccurSpanCode3 = New RalmeVio.spCmbOccurCodes
        Me.TxOccurSpanCode2DateFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.CmOccurSpanCode4 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurSpanCode2 = New RalmeVio.spCmbOccurCodes
        Me.CmOccurSpanCode1 = New RalmeVio.spCmbOccurCodes
        Me.BsLabel63 = New RalmeVio.BsLabel
        Me.BsLabel29 = New RalmeVio.BsLabel
        Me.BsLabel18 = New RalmeVio.BsLabel
        Me.BsLabel64 = New RalmeVio.BsLabel
        Me.BsLabel66 = New RalmeVio.BsLabel
        Me.BsLabel65 = New RalmeVio.BsLabel
        Me.BsLabel72 = New RalmeVio.BsLabel
        Me.CmPatCondCode27 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel71 = New RalmeVio.BsLabel
        Me.CmPatCondCode21 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel70 = New RalmeVio.BsLabel
        Me.CmPatCondCode24 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel67 = New RalmeVio.BsLabel
        Me.BsLabel76 = New RalmeVio.BsLabel
        Me.CmPatCondCode23 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel77 = New RalmeVio.BsLabel
        Me.CmPatCondCode26 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel78 = New RalmeVio.BsLabel
        Me.CmPatCondCode20 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel68 = New RalmeVio.BsLabel
        Me.CmPatCondCode28 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel69 = New RalmeVio.BsLabel
        Me.CmPatCondCode22 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel73 = New RalmeVio.BsLabel
        Me.CmPatCondCode25 = New RalmeVio.spCmbPatCondCodes
        Me.BsLabel74 = New RalmeVio.BsLabel
        Me.CmPatCondCode19 = New RalmeVio.spCmbPatCondCodes
        Me.CmState = New RalmeVio.spCmbStates
        Me.BtDeleteProcLine = New RalmeVio.bsBtDelete
        Me.BtEditProcLine = New RalmeVio.bsBtEdit
        Me.BtAddProcLine = New RalmeVio.bsBtAdd
        Me.GridTransact = New RalmeVio.bsDataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.CmPriorAuth = New RalmeVio.spCmbPriorAut
        Me.BsLabel75 = New RalmeVio.BsLabel
        Me.BsLabel30 = New RalmeVio.BsLabel
        Me.TxPrincipalProcDate = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel31 = New RalmeVio.BsLabel
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle
        Me.CmPrincProcDiagnosV3 = New RalmeVio.vsCmDiagnosV3
        Me.CmOtherProcDiagnosV3C = New RalmeVio.vsCmDiagnosV3
        Me.CmOtherProcDiagnosV3A = New RalmeVio.vsCmDiagnosV3
        Me.CmOtherProcDiagnosV3D = New RalmeVio.vsCmDiagnosV3
        Me.CmOtherProcDiagnosV3B = New RalmeVio.vsCmDiagnosV3
        Me.CmOtherProcDiagnosV3E = New RalmeVio.vsCmDiagnosV3
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle
        Me.TxPPS = New RalmeVio.bsTextbox
        Me.BsLabel20 = New RalmeVio.BsLabel
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle
        Me.BsLabel25 = New RalmeVio.BsLabel
        Me.BsLabel24 = New RalmeVio.BsLabel
        Me.BsLabel23 = New RalmeVio.BsLabel
        Me.BsLabel22 = New RalmeVio.BsLabel
        Me.BsLabel21 = New RalmeVio.BsLabel
        Me.BsLabel26 = New RalmeVio.BsLabel
        Me.BsLabel27 = New RalmeVio.BsLabel
        Me.BsLabel28 = New RalmeVio.BsLabel
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle
        Me.BsLabel34 = New RalmeVio.BsLabel
        Me.CmFacility = New RalmeVio.spCmbFacility
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle
        Me.CmDiagnosL = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosK = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosJ = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosI = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosH = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosG = New RalmeVio.vsCmDiagnos
        Me.BsLabel13 = New RalmeVio.BsLabel
        Me.BsLabel17 = New RalmeVio.BsLabel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.BsLabel12 = New RalmeVio.BsLabel
        Me.BsLabel55 = New RalmeVio.BsLabel
        Me.CmDiagnosF = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosE = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosD = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosC = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosB = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosA = New RalmeVio.vsCmDiagnos
        Me.BsLabel15 = New RalmeVio.BsLabel
        Me.BsLabel59 = New RalmeVio.BsLabel
        Me.BsLabel58 = New RalmeVio.BsLabel
        Me.BsLabel57 = New RalmeVio.BsLabel
        Me.BsLabel56 = New RalmeVio.BsLabel
        Me.BsLabel16 = New RalmeVio.BsLabel
        Me.CmPrincipalDiagnos = New RalmeVio.vsCmDiagnos
        Me.CmECodeDiagnosC = New RalmeVio.vsCmDiagnosECode
        Me.CmECodeDiagnosB = New RalmeVio.vsCmDiagnosECode
        Me.CmECodeDiagnosA = New RalmeVio.vsCmDiagnosECode
        Me.BsLabel61 = New RalmeVio.BsLabel
        Me.BsLabel79 = New RalmeVio.BsLabel
        Me.BsLabel80 = New RalmeVio.BsLabel
        Me.CmAdmitDXDiagnos = New RalmeVio.vsCmDiagnos
        Me.BsLabel19 = New RalmeVio.BsLabel
        Me.BsLabel46 = New RalmeVio.BsLabel
        Me.CmAdmCodes = New RalmeVio.spCmbAdmissionCodes
        Me.BtEditValueCodes = New RalmeVio.BtZentevel
        Me.CmPatReasonDiagnos3 = New RalmeVio.vsCmDiagnos
        Me.CmPatReasonDiagnos2 = New RalmeVio.vsCmDiagnos
        Me.CmPatReasonDiagnos1 = New RalmeVio.vsCmDiagnos
        Me.BsLabel44 = New RalmeVio.BsLabel
        Me.BsLabel43 = New RalmeVio.BsLabel
        Me.BsLabel42 = New RalmeVio.BsLabel
        Me.CmDiagnosQ = New RalmeVio.vsCmDiagnos
        Me.BsLabel62 = New RalmeVio.BsLabel
        Me.CmDiagnosP = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosO = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosN = New RalmeVio.vsCmDiagnos
        Me.CmDiagnosM = New RalmeVio.vsCmDiagnos
        Me.BsLabel14 = New RalmeVio.BsLabel
        Me.BsLabel5 = New RalmeVio.BsLabel
        Me.BsLabel7 = New RalmeVio.BsLabel
        Me.BsLabel11 = New RalmeVio.BsLabel
        Me.BsLabel85 = New RalmeVio.BsLabel
        Me.BsLabel86 = New RalmeVio.BsLabel
        Me.BsLabel83 = New RalmeVio.BsLabel
        Me.BsLabel84 = New RalmeVio.BsLabel
        Me.BsLabel82 = New RalmeVio.BsLabel
        Me.BsLabel81 = New RalmeVio.BsLabel
        Me.CmPOACodeQ = New RalmeVio.spCmbPOACode
        Me.CmPOACodeP = New RalmeVio.spCmbPOACode
        Me.CmPOACodeO = New RalmeVio.spCmbPOACode
        Me.CmPOACodeN = New RalmeVio.spCmbPOACode
        Me.CmPOACodeM = New RalmeVio.spCmbPOACode
        Me.CmPOACodeL = New RalmeVio.spCmbPOACode
        Me.CmPOACodeK = New RalmeVio.spCmbPOACode
        Me.CmPOACodeJ = New RalmeVio.spCmbPOACode
        Me.CmPOACodeI = New RalmeVio.spCmbPOACode
        Me.CmPOACodeH = New RalmeVio.spCmbPOACode
        Me.CmPOACodeG = New RalmeVio.spCmbPOACode
        Me.CmPOACodeF = New RalmeVio.spCmbPOACode
        Me.CmPOACodeE = New RalmeVio.spCmbPOACode
        Me.CmPOACodeD = New RalmeVio.spCmbPOACode
        Me.CmPOACodeC = New RalmeVio.spCmbPOACode
        Me.CmPOACodeB = New RalmeVio.spCmbPOACode
        Me.CmPOACodeA = New RalmeVio.spCmbPOACode
        Me.CmPOACodePrincipalDiagnos = New RalmeVio.spCmbPOACode
        Me.BsLabel87 = New RalmeVio.BsLabel
        Me.BsLabel88 = New RalmeVio.BsLabel
        Me.CmPOAECodeC = New RalmeVio.spCmbPOACode
        Me.CmPOAECodeB = New RalmeVio.spCmbPOACode
        Me.CmPOAECodeA = New RalmeVio.spCmbPOACode
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle12 = New System.Windows.Forms.DataGridTableStyle
        Me.CmInfoRelease = New RalmeVio.spCmbInformationRelease
        Me.CmBenefitsAssign = New RalmeVio.spCmbBenefitsAssign
        Me.BsLabel90 = New RalmeVio.BsLabel
        Me.BsLabel91 = New RalmeVio.BsLabel
        Me.DataGridTableStyle13 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle14 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle15 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle16 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle17 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle18 = New System.Windows.Forms.DataGridTableStyle
        Me.TxDCNTer = New RalmeVio.bsTextbox
        Me.TxDCNPri = New RalmeVio.bsTextbox
        Me.TxDCNSec = New RalmeVio.bsTextbox
        Me.DataGridTableStyle19 = New System.Windows.Forms.DataGridTableStyle
        Me.BsLabel92 = New RalmeVio.BsLabel
        Me.BsLabel93 = New RalmeVio.BsLabel
        Me.BsLabel94 = New RalmeVio.BsLabel
        Me.DataGridTableStyle20 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle21 = New System.Windows.Forms.DataGridTableStyle
        Me.CmUBCodesQualifierD = New RalmeVio.spCmbUBCodesQualifiers
        Me.CmUBCodesQualifierC = New RalmeVio.spCmbUBCodesQualifiers
        Me.CmUBCodesQualifierB = New RalmeVio.spCmbUBCodesQualifiers
        Me.CmUBCodesQualifierA = New RalmeVio.spCmbUBCodesQualifiers
        Me.BsLabel98 = New RalmeVio.BsLabel
        Me.BsLabel95 = New RalmeVio.BsLabel
        Me.BsLabel96 = New RalmeVio.BsLabel
        Me.BsLabel97 = New RalmeVio.BsLabel
        Me.DataGridTableStyle22 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle23 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle24 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle25 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle26 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle27 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle28 = New System.Windows.Forms.DataGridTableStyle
        Me.CmAttendingProv = New RalmeVio.spCmbReferring
        Me.BsLabel99 = New RalmeVio.BsLabel
        Me.DataGridTableStyle29 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle30 = New System.Windows.Forms.DataGridTableStyle
        Me.TxPCCNRef = New RalmeVio.bsTextbox
        Me.BsLabel89 = New RalmeVio.BsLabel
        Me.DataGridTableStyle31 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle32 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle33 = New System.Windows.Forms.DataGridTableStyle
        Me.TxUBCodeQD1 = New RalmeVio.bsTextbox
        Me.TxUBCodeQC1 = New RalmeVio.bsTextbox
        Me.TxUBCodeQB1 = New RalmeVio.bsTextbox
        Me.TxUBCodeQA1 = New RalmeVio.bsTextbox
        Me.DataGridTableStyle34 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle35 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle36 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle37 = New System.Windows.Forms.DataGridTableStyle
        Me.CmAutoCodes = New RalmeVio.spCmbAutoCodes
        Me.BsLabel100 = New RalmeVio.BsLabel
        Me.DataGridTableStyle38 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle39 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle40 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle41 = New System.Windows.Forms.DataGridTableStyle
        Me.BtChangeMonth = New RalmeVio.bsBtRepProc
        Me.DataGridTableStyle42 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle43 = New System.Windows.Forms.DataGridTableStyle
        Me.CmbMonths = New System.Windows.Forms.ComboBox
        Me.DataGridTableStyle44 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle45 = New System.Windows.Forms.DataGridTableStyle
        Me.LbFloatCoPay = New RalmeVio.BsLabel
        Me.BtRepClaim = New RalmeVio.bsBtRepProc
        Me.TxFileDate = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel4 = New RalmeVio.BsLabel
        Me.BtPaynAdj = New RalmeVio.bsBtPaynAdj
        Me.BtSaveAdd = New RalmeVio.bsBtSaveAdj
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtSave = New RalmeVio.bsBtSave
        Me.TxDischargeDate = New RalmeVio.bsMask.bsDateTextBox
        Me.TxAdmissionDate = New RalmeVio.bsMask.bsDateTextBox
        Me.TxPAN = New RalmeVio.spLookUpPatientControl
        Me.Label19 = New RalmeVio.BsLabel
        Me.Label15 = New RalmeVio.BsLabel
        Me.LbName = New RalmeVio.BsLabel
        Me.LbTotalCharge = New RalmeVio.BsLabel
        Me.TxPANValue = New RalmeVio.bsTextbox
        Me.BsLabel6 = New RalmeVio.BsLabel
        Me.TxTotalCharge = New RalmeVio.bsTextbox
        Me.BtSmPatient = New RalmeVio.BtSmPatient
        Me.LbIsNotBill = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabUB04.SuspendLayout()
        Me.TbDiagnos.SuspendLayout()
        Me.tbOtherICD9DX.SuspendLayout()
        Me.TbProcedures.SuspendLayout()
        Me.TbOtherProcedures.SuspendLayout()
        Me.Occurrence.SuspendLayout()
        Me.TbCondCodes.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.GridTransact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.LbName)
        Me.GroupBox1.Controls.Add(Me.TxPAN)
        Me.GroupBox1.Controls.Add(Me.BtSmPatient)
        Me.GroupBox1.Controls.Add(Me.BsLabel6)
        Me.GroupBox1.Controls.Add(Me.TxPANValue)
        Me.GroupBox1.Controls.Add(Me.LbFloatCoPay)
        Me.GroupBox1.Controls.Add(Me.LbIsNotBill)
        Me.GroupBox1.Controls.Add(Me.BsLabel4)
        Me.GroupBox1.Controls.Add(Me.TxFileDate)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(968, 46)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Patient"
        'LbName
        Me.LbName.Location = New System.Drawing.Point(8, 16)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(45, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "Patient"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxPAN
        Me.TxPAN.FullName = ""
        Me.TxPAN.ID = 0
        Me.TxPAN.IsReadOnly = False
        Me.TxPAN.Location = New System.Drawing.Point(56, 16)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(250, 20)
        Me.TxPAN.TabIndex = 1
        'BtSmPatient
        Me.BtSmPatient.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmPatient.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmPatient.Hint = ""
        Me.BtSmPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtSmPatient.Location = New System.Drawing.Point(312, 15)
        Me.BtSmPatient.Name = "BtSmPatient"
        Me.BtSmPatient.Size = New System.Drawing.Size(20, 20)
        Me.BtSmPatient.TabIndex = 2
        Me.BtSmPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BsLabel6
        Me.BsLabel6.Location = New System.Drawing.Point(340, 16)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel6.TabIndex = 0
        Me.BsLabel6.Text = "3a PAN"
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxPANValue
        Me.TxPANValue.IsGreenEmptyAlways = False
        Me.TxPANValue.IsMandatory = False
        Me.TxPANValue.Location = New System.Drawing.Point(388, 16)
        Me.TxPANValue.Name = "TxPANValue"
        Me.TxPANValue.Size = New System.Drawing.Size(80, 20)
        Me.TxPANValue.TabIndex = 4
        Me.TxPANValue.ReadOnly = True
        Me.TxPANValue.TabStop = False
        Me.TxPANValue.WordWrap = False
        'LbFloatCoPay
        Me.LbFloatCoPay.Location = New System.Drawing.Point(478, 16)
        Me.LbFloatCoPay.Name = "LbFloatCoPay"
        Me.LbFloatCoPay.Size = New System.Drawing.Size(150, 20)
        Me.LbFloatCoPay.TabIndex = 0
        Me.LbFloatCoPay.Text = "Credit = $0.00"
        Me.LbFloatCoPay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LbIsNotBill
        Me.LbIsNotBill.AutoSize = True
        Me.LbIsNotBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbIsNotBill.ForeColor = System.Drawing.Color.Red
        Me.LbIsNotBill.Location = New System.Drawing.Point(634, 19)
        Me.LbIsNotBill.Name = "LbIsNotBill"
        Me.LbIsNotBill.Size = New System.Drawing.Size(167, 13)
        Me.LbIsNotBill.TabIndex = 0
        Me.LbIsNotBill.Text = "Insurance will NOT be billed"
        Me.LbIsNotBill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbIsNotBill.Visible = False
        'BsLabel4
        Me.BsLabel4.Location = New System.Drawing.Point(812, 16)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel4.TabIndex = 0
        Me.BsLabel4.Text = "File Date"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxFileDate
        Me.TxFileDate.ExcludeMaskFromValue = False
        Me.TxFileDate.IsGreenEmptyAlways = False
        Me.TxFileDate.IsMandatory = False
        Me.TxFileDate.Location = New System.Drawing.Point(870, 16)
        Me.TxFileDate.Name = "TxFileDate"
        Me.TxFileDate.Size = New System.Drawing.Size(70, 20)
        Me.TxFileDate.TabIndex = 8
        Me.TxFileDate.Text = "12-30-1899"
        Me.TxFileDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.BsLabel8)
        Me.GroupBox2.Controls.Add(Me.CmRenderingProv)
        Me.GroupBox2.Controls.Add(Me.BsLabel99)
        Me.GroupBox2.Controls.Add(Me.CmAttendingProv)
        Me.GroupBox2.Controls.Add(Me.BsLabel3)
        Me.GroupBox2.Controls.Add(Me.CmOperatingProv)
        Me.GroupBox2.Controls.Add(Me.BsLabel18)
        Me.GroupBox2.Controls.Add(Me.CmOtherProv)
        Me.GroupBox2.Controls.Add(Me.BsLabel9)
        Me.GroupBox2.Controls.Add(Me.CmReferringProv)
        Me.GroupBox2.Controls.Add(Me.BsLabel10)
        Me.GroupBox2.Controls.Add(Me.CmSupervisingProv)
        Me.GroupBox2.Controls.Add(Me.BsLabel34)
        Me.GroupBox2.Controls.Add(Me.CmFacility)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 54)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 200)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Providers"
        'BsLabel8
        Me.BsLabel8.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel8.TabIndex = 0
        Me.BsLabel8.Text = "Rendering"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmRenderingProv
        Me.CmRenderingProv.AllowAddItem = False
        Me.CmRenderingProv.AllowAllProviders = False
        Me.CmRenderingProv.AllowDrop = True
        Me.CmRenderingProv.AllowEditItem = False
        Me.CmRenderingProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmRenderingProv.FormattingEnabled = True
        Me.CmRenderingProv.IntegralHeight = False
        Me.CmRenderingProv.IsGreenEmptyAlways = False
        Me.CmRenderingProv.IsMandatory = False
        Me.CmRenderingProv.Location = New System.Drawing.Point(104, 16)
        Me.CmRenderingProv.Name = "CmRenderingProv"
        Me.CmRenderingProv.Size = New System.Drawing.Size(186, 21)
        Me.CmRenderingProv.TabIndex = 1
        'BsLabel99
        Me.BsLabel99.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel99.Name = "BsLabel99"
        Me.BsLabel99.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel99.TabIndex = 0
        Me.BsLabel99.Text = "76 Attending"
        Me.BsLabel99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmAttendingProv
        Me.CmAttendingProv.AllowAddItem = True
        Me.CmAttendingProv.AllowAllProviders = False
        Me.CmAttendingProv.AllowDrop = True
        Me.CmAttendingProv.AllowEditItem = False
        Me.CmAttendingProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAttendingProv.FormattingEnabled = True
        Me.CmAttendingProv.IntegralHeight = False
        Me.CmAttendingProv.IsGreenEmptyAlways = False
        Me.CmAttendingProv.IsMandatory = False
        Me.CmAttendingProv.Location = New System.Drawing.Point(104, 41)
        Me.CmAttendingProv.Name = "CmAttendingProv"
        Me.CmAttendingProv.Size = New System.Drawing.Size(186, 21)
        Me.CmAttendingProv.TabIndex = 3
        'BsLabel3
        Me.BsLabel3.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel3.TabIndex = 0
        Me.BsLabel3.Text = "77 Operating"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOperatingProv
        Me.CmOperatingProv.AllowAddItem = True
        Me.CmOperatingProv.AllowAllProviders = False
        Me.CmOperatingProv.AllowDrop = True
        Me.CmOperatingProv.AllowEditItem = False
        Me.CmOperatingProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOperatingProv.FormattingEnabled = True
        Me.CmOperatingProv.IntegralHeight = False
        Me.CmOperatingProv.IsGreenEmptyAlways = False
        Me.CmOperatingProv.IsMandatory = False
        Me.CmOperatingProv.Location = New System.Drawing.Point(104, 66)
        Me.CmOperatingProv.Name = "CmOperatingProv"
        Me.CmOperatingProv.Size = New System.Drawing.Size(186, 21)
        Me.CmOperatingProv.TabIndex = 5
        'BsLabel18
        Me.BsLabel18.Location = New System.Drawing.Point(6, 91)
        Me.BsLabel18.Name = "BsLabel18"
        Me.BsLabel18.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel18.TabIndex = 0
        Me.BsLabel18.Text = "78-79 Other"
        Me.BsLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOtherProv
        Me.CmOtherProv.AllowAddItem = True
        Me.CmOtherProv.AllowAllProviders = False
        Me.CmOtherProv.AllowDrop = True
        Me.CmOtherProv.AllowEditItem = False
        Me.CmOtherProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOtherProv.FormattingEnabled = True
        Me.CmOtherProv.IntegralHeight = False
        Me.CmOtherProv.IsGreenEmptyAlways = False
        Me.CmOtherProv.IsMandatory = False
        Me.CmOtherProv.Location = New System.Drawing.Point(104, 91)
        Me.CmOtherProv.Name = "CmOtherProv"
        Me.CmOtherProv.Size = New System.Drawing.Size(186, 21)
        Me.CmOtherProv.TabIndex = 7
        'BsLabel9
        Me.BsLabel9.Location = New System.Drawing.Point(6, 116)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel9.TabIndex = 0
        Me.BsLabel9.Text = "Referring"
        Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmReferringProv
        Me.CmReferringProv.AllowAddItem = True
        Me.CmReferringProv.AllowAllProviders = False
        Me.CmReferringProv.AllowDrop = True
        Me.CmReferringProv.AllowEditItem = False
        Me.CmReferringProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmReferringProv.FormattingEnabled = True
        Me.CmReferringProv.IntegralHeight = False
        Me.CmReferringProv.IsGreenEmptyAlways = False
        Me.CmReferringProv.IsMandatory = False
        Me.CmReferringProv.Location = New System.Drawing.Point(104, 116)
        Me.CmReferringProv.Name = "CmReferringProv"
        Me.CmReferringProv.Size = New System.Drawing.Size(186, 21)
        Me.CmReferringProv.TabIndex = 9
        'BsLabel10
        Me.BsLabel10.Location = New System.Drawing.Point(6, 141)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel10.TabIndex = 0
        Me.BsLabel10.Text = "Supervising"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmSupervisingProv
        Me.CmSupervisingProv.AllowAddItem = True
        Me.CmSupervisingProv.AllowAllProviders = False
        Me.CmSupervisingProv.AllowDrop = True
        Me.CmSupervisingProv.AllowEditItem = False
        Me.CmSupervisingProv.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmSupervisingProv.FormattingEnabled = True
        Me.CmSupervisingProv.IntegralHeight = False
        Me.CmSupervisingProv.IsGreenEmptyAlways = False
        Me.CmSupervisingProv.IsMandatory = False
        Me.CmSupervisingProv.Location = New System.Drawing.Point(104, 141)
        Me.CmSupervisingProv.Name = "CmSupervisingProv"
        Me.CmSupervisingProv.Size = New System.Drawing.Size(186, 21)
        Me.CmSupervisingProv.TabIndex = 11
        'BsLabel34
        Me.BsLabel34.Location = New System.Drawing.Point(6, 166)
        Me.BsLabel34.Name = "BsLabel34"
        Me.BsLabel34.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel34.TabIndex = 0
        Me.BsLabel34.Text = "1 Facility"
        Me.BsLabel34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmFacility
        Me.CmFacility.AllowAddItem = True
        Me.CmFacility.AllowAllProviders = False
        Me.CmFacility.AllowDrop = True
        Me.CmFacility.AllowEditItem = False
        Me.CmFacility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFacility.FormattingEnabled = True
        Me.CmFacility.IntegralHeight = False
        Me.CmFacility.IsGreenEmptyAlways = False
        Me.CmFacility.IsMandatory = False
        Me.CmFacility.Location = New System.Drawing.Point(104, 166)
        Me.CmFacility.Name = "CmFacility"
        Me.CmFacility.Size = New System.Drawing.Size(186, 21)
        Me.CmFacility.TabIndex = 13
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.LbInsurance)
        Me.GroupBox4.Controls.Add(Me.CmInsurance)
        Me.GroupBox4.Controls.Add(Me.BsLabel48)
        Me.GroupBox4.Controls.Add(Me.CmInsurancePri)
        Me.GroupBox4.Controls.Add(Me.BsLabel49)
        Me.GroupBox4.Controls.Add(Me.CmInsuranceSec)
        Me.GroupBox4.Controls.Add(Me.BsLabel50)
        Me.GroupBox4.Controls.Add(Me.CmInsuranceTer)
        Me.GroupBox4.Location = New System.Drawing.Point(312, 54)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(260, 120)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "50 Payers"
        'LbInsurance
        Me.LbInsurance.Location = New System.Drawing.Point(6, 16)
        Me.LbInsurance.Name = "LbInsurance"
        Me.LbInsurance.Size = New System.Drawing.Size(75, 20)
        Me.LbInsurance.TabIndex = 0
        Me.LbInsurance.Text = "Independent"
        Me.LbInsurance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmInsurance
        Me.CmInsurance.AllowDrop = True
        Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurance.DropDownWidth = 350
        Me.CmInsurance.FormattingEnabled = True
        Me.CmInsurance.IntegralHeight = False
        Me.CmInsurance.Location = New System.Drawing.Point(84, 16)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(166, 21)
        Me.CmInsurance.TabIndex = 1
        'BsLabel48
        Me.BsLabel48.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel48.Name = "BsLabel48"
        Me.BsLabel48.Size = New System.Drawing.Size(75, 20)
        Me.BsLabel48.TabIndex = 0
        Me.BsLabel48.Text = "A  Primary"
        Me.BsLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmInsurancePri
        Me.CmInsurancePri.AllowDrop = True
        Me.CmInsurancePri.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurancePri.DropDownWidth = 200
        Me.CmInsurancePri.FormattingEnabled = True
        Me.CmInsurancePri.IntegralHeight = False
        Me.CmInsurancePri.Location = New System.Drawing.Point(84, 41)
        Me.CmInsurancePri.Name = "CmInsurancePri"
        Me.CmInsurancePri.Size = New System.Drawing.Size(166, 21)
        Me.CmInsurancePri.TabIndex = 3
        'BsLabel49
        Me.BsLabel49.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel49.Name = "BsLabel49"
        Me.BsLabel49.Size = New System.Drawing.Size(75, 20)
        Me.BsLabel49.TabIndex = 0
        Me.BsLabel49.Text = "B  Secondary"
        Me.BsLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmInsuranceSec
        Me.CmInsuranceSec.AllowDrop = True
        Me.CmInsuranceSec.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsuranceSec.DropDownWidth = 200
        Me.CmInsuranceSec.FormattingEnabled = True
        Me.CmInsuranceSec.IntegralHeight = False
        Me.CmInsuranceSec.Location = New System.Drawing.Point(84, 66)
        Me.CmInsuranceSec.Name = "CmInsuranceSec"
        Me.CmInsuranceSec.Size = New System.Drawing.Size(166, 21)
        Me.CmInsuranceSec.TabIndex = 5
        'BsLabel50
        Me.BsLabel50.Location = New System.Drawing.Point(6, 91)
        Me.BsLabel50.Name = "BsLabel50"
        Me.BsLabel50.Size = New System.Drawing.Size(75, 20)
        Me.BsLabel50.TabIndex = 0
        Me.BsLabel50.Text = "C  Tertiary"
        Me.BsLabel50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmInsuranceTer
        Me.CmInsuranceTer.AllowDrop = True
        Me.CmInsuranceTer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsuranceTer.DropDownWidth = 200
        Me.CmInsuranceTer.FormattingEnabled = True
        Me.CmInsuranceTer.IntegralHeight = False
        Me.CmInsuranceTer.Location = New System.Drawing.Point(84, 91)
        Me.CmInsuranceTer.Name = "CmInsuranceTer"
        Me.CmInsuranceTer.Size = New System.Drawing.Size(166, 21)
        Me.CmInsuranceTer.TabIndex = 7
        'GroupBox14
        Me.GroupBox14.Controls.Add(Me.BsLabel90)
        Me.GroupBox14.Controls.Add(Me.CmInfoRelease)
        Me.GroupBox14.Controls.Add(Me.BsLabel91)
        Me.GroupBox14.Controls.Add(Me.CmBenefitsAssign)
        Me.GroupBox14.Location = New System.Drawing.Point(312, 178)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(260, 76)
        Me.GroupBox14.TabIndex = 3
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Release / Assignment"
        'BsLabel90
        Me.BsLabel90.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel90.Name = "BsLabel90"
        Me.BsLabel90.Size = New System.Drawing.Size(105, 20)
        Me.BsLabel90.TabIndex = 0
        Me.BsLabel90.Text = "52 Release of Info"
        Me.BsLabel90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmInfoRelease
        Me.CmInfoRelease.AllowAddItem = False
        Me.CmInfoRelease.AllowAllProviders = False
        Me.CmInfoRelease.AllowDrop = True
        Me.CmInfoRelease.AllowEditItem = False
        Me.CmInfoRelease.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInfoRelease.FormattingEnabled = True
        Me.CmInfoRelease.IntegralHeight = False
        Me.CmInfoRelease.IsGreenEmptyAlways = False
        Me.CmInfoRelease.IsMandatory = False
        Me.CmInfoRelease.Location = New System.Drawing.Point(114, 16)
        Me.CmInfoRelease.Name = "CmInfoRelease"
        Me.CmInfoRelease.Size = New System.Drawing.Size(136, 21)
        Me.CmInfoRelease.TabIndex = 1
        'BsLabel91
        Me.BsLabel91.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel91.Name = "BsLabel91"
        Me.BsLabel91.Size = New System.Drawing.Size(105, 20)
        Me.BsLabel91.TabIndex = 0
        Me.BsLabel91.Text = "53 Assign. Benefits"
        Me.BsLabel91.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmBenefitsAssign
        Me.CmBenefitsAssign.AllowAddItem = False
        Me.CmBenefitsAssign.AllowAllProviders = False
        Me.CmBenefitsAssign.AllowDrop = True
        Me.CmBenefitsAssign.AllowEditItem = False
        Me.CmBenefitsAssign.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmBenefitsAssign.FormattingEnabled = True
        Me.CmBenefitsAssign.IntegralHeight = False
        Me.CmBenefitsAssign.IsGreenEmptyAlways = False
        Me.CmBenefitsAssign.IsMandatory = False
        Me.CmBenefitsAssign.Location = New System.Drawing.Point(114, 41)
        Me.CmBenefitsAssign.Name = "CmBenefitsAssign"
        Me.CmBenefitsAssign.Size = New System.Drawing.Size(136, 21)
        Me.CmBenefitsAssign.TabIndex = 3
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TxAdmissionDate)
        Me.GroupBox3.Controls.Add(Me.BsLabel29)
        Me.GroupBox3.Controls.Add(Me.CmAdmissionHR)
        Me.GroupBox3.Controls.Add(Me.BsLabel66)
        Me.GroupBox3.Controls.Add(Me.CmAdmissionTypes)
        Me.GroupBox3.Controls.Add(Me.BsLabel46)
        Me.GroupBox3.Controls.Add(Me.CmAdmCodes)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.TxDischargeDate)
        Me.GroupBox3.Controls.Add(Me.BsLabel54)
        Me.GroupBox3.Controls.Add(Me.CmDischargeHR)
        Me.GroupBox3.Controls.Add(Me.BsLabel47)
        Me.GroupBox3.Controls.Add(Me.CmPatStat)
        Me.GroupBox3.Location = New System.Drawing.Point(578, 54)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(210, 200)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Admission / Discharge"
        'Label15
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "12 Admission Date"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxAdmissionDate
        Me.TxAdmissionDate.ExcludeMaskFromValue = False
        Me.TxAdmissionDate.IsGreenEmptyAlways = False
        Me.TxAdmissionDate.IsMandatory = False
        Me.TxAdmissionDate.Location = New System.Drawing.Point(108, 16)
        Me.TxAdmissionDate.Name = "TxAdmissionDate"
        Me.TxAdmissionDate.Size = New System.Drawing.Size(70, 20)
        Me.TxAdmissionDate.TabIndex = 1
        Me.TxAdmissionDate.Text = "12-30-1899"
        Me.TxAdmissionDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel29
        Me.BsLabel29.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel29.Name = "BsLabel29"
        Me.BsLabel29.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel29.TabIndex = 0
        Me.BsLabel29.Text = "13 Admission Hour"
        Me.BsLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmAdmissionHR
        Me.CmAdmissionHR.AllowAddItem = False
        Me.CmAdmissionHR.AllowAllProviders = False
        Me.CmAdmissionHR.AllowDrop = True
        Me.CmAdmissionHR.AllowEditItem = False
        Me.CmAdmissionHR.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAdmissionHR.FormattingEnabled = True
        Me.CmAdmissionHR.IntegralHeight = False
        Me.CmAdmissionHR.IsGreenEmptyAlways = False
        Me.CmAdmissionHR.IsMandatory = False
        Me.CmAdmissionHR.Location = New System.Drawing.Point(108, 41)
        Me.CmAdmissionHR.Name = "CmAdmissionHR"
        Me.CmAdmissionHR.Size = New System.Drawing.Size(94, 21)
        Me.CmAdmissionHR.TabIndex = 3
        'BsLabel66
        Me.BsLabel66.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel66.Name = "BsLabel66"
        Me.BsLabel66.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel66.TabIndex = 0
        Me.BsLabel66.Text = "14 Admission Type"
        Me.BsLabel66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmAdmissionTypes
        Me.CmAdmissionTypes.AllowAddItem = False
        Me.CmAdmissionTypes.AllowAllProviders = False
        Me.CmAdmissionTypes.AllowDrop = True
        Me.CmAdmissionTypes.AllowEditItem = False
        Me.CmAdmissionTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAdmissionTypes.FormattingEnabled = True
        Me.CmAdmissionTypes.IntegralHeight = False
        Me.CmAdmissionTypes.IsGreenEmptyAlways = False
        Me.CmAdmissionTypes.IsMandatory = False
        Me.CmAdmissionTypes.Location = New System.Drawing.Point(108, 66)
        Me.CmAdmissionTypes.Name = "CmAdmissionTypes"
        Me.CmAdmissionTypes.Size = New System.Drawing.Size(94, 21)
        Me.CmAdmissionTypes.TabIndex = 5
        'BsLabel46
        Me.BsLabel46.Location = New System.Drawing.Point(6, 91)
        Me.BsLabel46.Name = "BsLabel46"
        Me.BsLabel46.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel46.TabIndex = 0
        Me.BsLabel46.Text = "15 Admit Source"
        Me.BsLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmAdmCodes
        Me.CmAdmCodes.AllowAddItem = False
        Me.CmAdmCodes.AllowAllProviders = False
        Me.CmAdmCodes.AllowDrop = True
        Me.CmAdmCodes.AllowEditItem = False
        Me.CmAdmCodes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAdmCodes.FormattingEnabled = True
        Me.CmAdmCodes.IntegralHeight = False
        Me.CmAdmCodes.IsGreenEmptyAlways = False
        Me.CmAdmCodes.IsMandatory = False
        Me.CmAdmCodes.Location = New System.Drawing.Point(108, 91)
        Me.CmAdmCodes.Name = "CmAdmCodes"
        Me.CmAdmCodes.Size = New System.Drawing.Size(94, 21)
        Me.CmAdmCodes.TabIndex = 7
        'Label19
        Me.Label19.Location = New System.Drawing.Point(6, 116)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 20)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Discharge Date"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxDischargeDate
        Me.TxDischargeDate.ExcludeMaskFromValue = False
        Me.TxDischargeDate.IsGreenEmptyAlways = False
        Me.TxDischargeDate.IsMandatory = False
        Me.TxDischargeDate.Location = New System.Drawing.Point(108, 116)
        Me.TxDischargeDate.Name = "TxDischargeDate"
        Me.TxDischargeDate.Size = New System.Drawing.Size(70, 20)
        Me.TxDischargeDate.TabIndex = 9
        Me.TxDischargeDate.Text = "12-30-1899"
        Me.TxDischargeDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel54
        Me.BsLabel54.Location = New System.Drawing.Point(6, 141)
        Me.BsLabel54.Name = "BsLabel54"
        Me.BsLabel54.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel54.TabIndex = 0
        Me.BsLabel54.Text = "16 Discharge Hour"
        Me.BsLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDischargeHR
        Me.CmDischargeHR.AllowAddItem = False
        Me.CmDischargeHR.AllowAllProviders = False
        Me.CmDischargeHR.AllowDrop = True
        Me.CmDischargeHR.AllowEditItem = False
        Me.CmDischargeHR.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmDischargeHR.FormattingEnabled = True
        Me.CmDischargeHR.IntegralHeight = False
        Me.CmDischargeHR.IsGreenEmptyAlways = False
        Me.CmDischargeHR.IsMandatory = False
        Me.CmDischargeHR.Location = New System.Drawing.Point(108, 141)
        Me.CmDischargeHR.Name = "CmDischargeHR"
        Me.CmDischargeHR.Size = New System.Drawing.Size(94, 21)
        Me.CmDischargeHR.TabIndex = 11
        'BsLabel47
        Me.BsLabel47.Location = New System.Drawing.Point(6, 166)
        Me.BsLabel47.Name = "BsLabel47"
        Me.BsLabel47.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel47.TabIndex = 0
        Me.BsLabel47.Text = "17 Patient Status"
        Me.BsLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatStat
        Me.CmPatStat.AllowAddItem = False
        Me.CmPatStat.AllowAllProviders = False
        Me.CmPatStat.AllowDrop = True
        Me.CmPatStat.AllowEditItem = False
        Me.CmPatStat.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatStat.FormattingEnabled = True
        Me.CmPatStat.IntegralHeight = False
        Me.CmPatStat.IsGreenEmptyAlways = False
        Me.CmPatStat.IsMandatory = False
        Me.CmPatStat.Location = New System.Drawing.Point(108, 166)
        Me.CmPatStat.Name = "CmPatStat"
        Me.CmPatStat.Size = New System.Drawing.Size(94, 21)
        Me.CmPatStat.TabIndex = 13
        'GroupBox9
        Me.GroupBox9.Controls.Add(Me.BsLabel25)
        Me.GroupBox9.Controls.Add(Me.CmBillType)
        Me.GroupBox9.Controls.Add(Me.BsLabel20)
        Me.GroupBox9.Controls.Add(Me.TxPPS)
        Me.GroupBox9.Controls.Add(Me.BsLabel75)
        Me.GroupBox9.Controls.Add(Me.CmPriorAuth)
        Me.GroupBox9.Controls.Add(Me.BsLabel24)
        Me.GroupBox9.Controls.Add(Me.CmState)
        Me.GroupBox9.Controls.Add(Me.BtEditValueCodes)
        Me.GroupBox9.Location = New System.Drawing.Point(794, 54)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(180, 200)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Claim"
        'BsLabel25
        Me.BsLabel25.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel25.Name = "BsLabel25"
        Me.BsLabel25.Size = New System.Drawing.Size(78, 20)
        Me.BsLabel25.TabIndex = 0
        Me.BsLabel25.Text = "4 Bill Type"
        Me.BsLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmBillType
        Me.CmBillType.AllowAddItem = False
        Me.CmBillType.AllowAllProviders = False
        Me.CmBillType.AllowDrop = True
        Me.CmBillType.AllowEditItem = False
        Me.CmBillType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmBillType.FormattingEnabled = True
        Me.CmBillType.IntegralHeight = False
        Me.CmBillType.IsGreenEmptyAlways = False
        Me.CmBillType.IsMandatory = False
        Me.CmBillType.Location = New System.Drawing.Point(86, 16)
        Me.CmBillType.Name = "CmBillType"
        Me.CmBillType.Size = New System.Drawing.Size(86, 21)
        Me.CmBillType.TabIndex = 1
        'BsLabel20
        Me.BsLabel20.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel20.Name = "BsLabel20"
        Me.BsLabel20.Size = New System.Drawing.Size(78, 20)
        Me.BsLabel20.TabIndex = 0
        Me.BsLabel20.Text = "71 PPS Code"
        Me.BsLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxPPS
        Me.TxPPS.IsGreenEmptyAlways = False
        Me.TxPPS.IsMandatory = False
        Me.TxPPS.Location = New System.Drawing.Point(86, 41)
        Me.TxPPS.MaxLength = 20
        Me.TxPPS.Name = "TxPPS"
        Me.TxPPS.Size = New System.Drawing.Size(86, 20)
        Me.TxPPS.TabIndex = 3
        'BsLabel75
        Me.BsLabel75.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel75.Name = "BsLabel75"
        Me.BsLabel75.Size = New System.Drawing.Size(78, 20)
        Me.BsLabel75.TabIndex = 0
        Me.BsLabel75.Text = "63 Prior Auth"
        Me.BsLabel75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPriorAuth
        Me.CmPriorAuth.AllowAddItem = False
        Me.CmPriorAuth.AllowAllProviders = False
        Me.CmPriorAuth.AllowDrop = True
        Me.CmPriorAuth.AllowEditItem = True
        Me.CmPriorAuth.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPriorAuth.FormattingEnabled = True
        Me.CmPriorAuth.IntegralHeight = False
        Me.CmPriorAuth.Location = New System.Drawing.Point(86, 66)
        Me.CmPriorAuth.Name = "CmPriorAuth"
        Me.CmPriorAuth.Size = New System.Drawing.Size(86, 21)
        Me.CmPriorAuth.TabIndex = 5
        'BsLabel24
        Me.BsLabel24.Location = New System.Drawing.Point(6, 91)
        Me.BsLabel24.Name = "BsLabel24"
        Me.BsLabel24.Size = New System.Drawing.Size(78, 20)
        Me.BsLabel24.TabIndex = 0
        Me.BsLabel24.Text = "29 Acc. State"
        Me.BsLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmState
        Me.CmState.AllowAddItem = False
        Me.CmState.AllowAllProviders = False
        Me.CmState.AllowDrop = True
        Me.CmState.AllowEditItem = False
        Me.CmState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmState.FormattingEnabled = True
        Me.CmState.IntegralHeight = False
        Me.CmState.IsGreenEmptyAlways = False
        Me.CmState.IsMandatory = False
        Me.CmState.Location = New System.Drawing.Point(86, 91)
        Me.CmState.Name = "CmState"
        Me.CmState.Size = New System.Drawing.Size(86, 21)
        Me.CmState.TabIndex = 7
        'BtEditValueCodes
        Me.BtEditValueCodes.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEditValueCodes.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEditValueCodes.Hint = ""
        Me.BtEditValueCodes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEditValueCodes.Location = New System.Drawing.Point(6, 116)
        Me.BtEditValueCodes.Name = "BtEditValueCodes"
        Me.BtEditValueCodes.Size = New System.Drawing.Size(166, 25)
        Me.BtEditValueCodes.TabIndex = 8
        Me.BtEditValueCodes.Text = "39-41 Value Codes"
        Me.BtEditValueCodes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TabUB04
        Me.TabUB04.Controls.Add(Me.TbDiagnos)
        Me.TabUB04.Controls.Add(Me.tbOtherICD9DX)
        Me.TabUB04.Controls.Add(Me.TbProcedures)
        Me.TabUB04.Controls.Add(Me.TbOtherProcedures)
        Me.TabUB04.Controls.Add(Me.Occurrence)
        Me.TabUB04.Controls.Add(Me.TbCondCodes)
        Me.TabUB04.Location = New System.Drawing.Point(6, 258)
        Me.TabUB04.Name = "TabUB04"
        Me.TabUB04.SelectedIndex = 0
        Me.TabUB04.Size = New System.Drawing.Size(968, 302)
        Me.TabUB04.TabIndex = 6
        'TbDiagnos
        Me.TbDiagnos.BackColor = System.Drawing.SystemColors.Control
        Me.TbDiagnos.Controls.Add(Me.GroupBox13)
        Me.TbDiagnos.Controls.Add(Me.GroupBox6)
        Me.TbDiagnos.Controls.Add(Me.GroupBox5)
        Me.TbDiagnos.Controls.Add(Me.GroupBox7)
        Me.TbDiagnos.Controls.Add(Me.BsLabel82)
        Me.TbDiagnos.Controls.Add(Me.BsLabel83)
        Me.TbDiagnos.Controls.Add(Me.BsLabel16)
        Me.TbDiagnos.Controls.Add(Me.CmDiagnosA)
        Me.TbDiagnos.Controls.Add(Me.CmPOACodeA)
        Me.TbDiagnos.Controls.Add(Me.BsLabel56)
        Me.TbDiagnos.Controls.Add(Me.CmDiagnosB)
        Me.TbDiagnos.Controls.Add(Me.CmPOACodeB)
        Me.TbDiagnos.Controls.Add(Me.BsLabel57)
        Me.TbDiagnos.Controls.Add(Me.CmDiagnosC)
        Me.TbDiagnos.Controls.Add(Me.CmPOACodeC)
        Me.TbDiagnos.Controls.Add(Me.BsLabel58)
        Me.TbDiagnos.Controls.Add(Me.CmDiagnosD)
        Me.TbDiagnos.Controls.Add(Me.CmPOACodeD)
        Me.TbDiagnos.Controls.Add(Me.BsLabel59)
        Me.TbDiagnos.Controls.Add(Me.CmDiagnosE)
        Me.TbDiagnos.Controls.Add(Me.CmPOACodeE)
        Me.TbDiagnos.Controls.Add(Me.BsLabel15)
        Me.TbDiagnos.Controls.Add(Me.CmDiagnosF)
        Me.TbDiagnos.Controls.Add(Me.CmPOACodeF)
        Me.TbDiagnos.Location = New System.Drawing.Point(4, 22)
        Me.TbDiagnos.Name = "TbDiagnos"
        Me.TbDiagnos.Padding = New System.Windows.Forms.Padding(3)
        Me.TbDiagnos.Size = New System.Drawing.Size(960, 276)
        Me.TbDiagnos.TabIndex = 0
        Me.TbDiagnos.Text = "Diagnosis"
        'BsLabel82
        Me.BsLabel82.Location = New System.Drawing.Point(640, 6)
        Me.BsLabel82.Name = "BsLabel82"
        Me.BsLabel82.Size = New System.Drawing.Size(130, 20)
        Me.BsLabel82.TabIndex = 0
        Me.BsLabel82.Text = "67 Other ICD9 DX"
        Me.BsLabel82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel83
        Me.BsLabel83.Location = New System.Drawing.Point(776, 6)
        Me.BsLabel83.Name = "BsLabel83"
        Me.BsLabel83.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel83.TabIndex = 0
        Me.BsLabel83.Text = "POA"
        Me.BsLabel83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel16
        Me.BsLabel16.Location = New System.Drawing.Point(640, 28)
        Me.BsLabel16.Name = "BsLabel16"
        Me.BsLabel16.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel16.TabIndex = 0
        Me.BsLabel16.Text = "A"
        Me.BsLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosA
        Me.CmDiagnosA.Location = New System.Drawing.Point(662, 28)
        Me.CmDiagnosA.Name = "CmDiagnosA"
        Me.CmDiagnosA.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosA.TabIndex = 7
        Me.CmDiagnosA.Value = 0
        'CmPOACodeA
        Me.CmPOACodeA.AllowAddItem = False
        Me.CmPOACodeA.AllowAllProviders = False
        Me.CmPOACodeA.AllowDrop = True
        Me.CmPOACodeA.AllowEditItem = False
        Me.CmPOACodeA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeA.FormattingEnabled = True
        Me.CmPOACodeA.IntegralHeight = False
        Me.CmPOACodeA.IsGreenEmptyAlways = False
        Me.CmPOACodeA.IsMandatory = False
        Me.CmPOACodeA.Location = New System.Drawing.Point(776, 28)
        Me.CmPOACodeA.Name = "CmPOACodeA"
        Me.CmPOACodeA.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeA.TabIndex = 8
        'BsLabel56
        Me.BsLabel56.Location = New System.Drawing.Point(640, 53)
        Me.BsLabel56.Name = "BsLabel56"
        Me.BsLabel56.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel56.TabIndex = 0
        Me.BsLabel56.Text = "B"
        Me.BsLabel56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosB
        Me.CmDiagnosB.Location = New System.Drawing.Point(662, 53)
        Me.CmDiagnosB.Name = "CmDiagnosB"
        Me.CmDiagnosB.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosB.TabIndex = 10
        Me.CmDiagnosB.Value = 0
        'CmPOACodeB
        Me.CmPOACodeB.AllowAddItem = False
        Me.CmPOACodeB.AllowAllProviders = False
        Me.CmPOACodeB.AllowDrop = True
        Me.CmPOACodeB.AllowEditItem = False
        Me.CmPOACodeB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeB.FormattingEnabled = True
        Me.CmPOACodeB.IntegralHeight = False
        Me.CmPOACodeB.IsGreenEmptyAlways = False
        Me.CmPOACodeB.IsMandatory = False
        Me.CmPOACodeB.Location = New System.Drawing.Point(776, 53)
        Me.CmPOACodeB.Name = "CmPOACodeB"
        Me.CmPOACodeB.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeB.TabIndex = 11
        'BsLabel57
        Me.BsLabel57.Location = New System.Drawing.Point(640, 78)
        Me.BsLabel57.Name = "BsLabel57"
        Me.BsLabel57.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel57.TabIndex = 0
        Me.BsLabel57.Text = "C"
        Me.BsLabel57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosC
        Me.CmDiagnosC.Location = New System.Drawing.Point(662, 78)
        Me.CmDiagnosC.Name = "CmDiagnosC"
        Me.CmDiagnosC.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosC.TabIndex = 13
        Me.CmDiagnosC.Value = 0
        'CmPOACodeC
        Me.CmPOACodeC.AllowAddItem = False
        Me.CmPOACodeC.AllowAllProviders = False
        Me.CmPOACodeC.AllowDrop = True
        Me.CmPOACodeC.AllowEditItem = False
        Me.CmPOACodeC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeC.FormattingEnabled = True
        Me.CmPOACodeC.IntegralHeight = False
        Me.CmPOACodeC.IsGreenEmptyAlways = False
        Me.CmPOACodeC.IsMandatory = False
        Me.CmPOACodeC.Location = New System.Drawing.Point(776, 78)
        Me.CmPOACodeC.Name = "CmPOACodeC"
        Me.CmPOACodeC.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeC.TabIndex = 14
        'BsLabel58
        Me.BsLabel58.Location = New System.Drawing.Point(640, 103)
        Me.BsLabel58.Name = "BsLabel58"
        Me.BsLabel58.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel58.TabIndex = 0
        Me.BsLabel58.Text = "D"
        Me.BsLabel58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosD
        Me.CmDiagnosD.Location = New System.Drawing.Point(662, 103)
        Me.CmDiagnosD.Name = "CmDiagnosD"
        Me.CmDiagnosD.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosD.TabIndex = 16
        Me.CmDiagnosD.Value = 0
        'CmPOACodeD
        Me.CmPOACodeD.AllowAddItem = False
        Me.CmPOACodeD.AllowAllProviders = False
        Me.CmPOACodeD.AllowDrop = True
        Me.CmPOACodeD.AllowEditItem = False
        Me.CmPOACodeD.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeD.FormattingEnabled = True
        Me.CmPOACodeD.IntegralHeight = False
        Me.CmPOACodeD.IsGreenEmptyAlways = False
        Me.CmPOACodeD.IsMandatory = False
        Me.CmPOACodeD.Location = New System.Drawing.Point(776, 103)
        Me.CmPOACodeD.Name = "CmPOACodeD"
        Me.CmPOACodeD.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeD.TabIndex = 17
        'BsLabel59
        Me.BsLabel59.Location = New System.Drawing.Point(640, 128)
        Me.BsLabel59.Name = "BsLabel59"
        Me.BsLabel59.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel59.TabIndex = 0
        Me.BsLabel59.Text = "E"
        Me.BsLabel59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosE
        Me.CmDiagnosE.Location = New System.Drawing.Point(662, 128)
        Me.CmDiagnosE.Name = "CmDiagnosE"
        Me.CmDiagnosE.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosE.TabIndex = 19
        Me.CmDiagnosE.Value = 0
        'CmPOACodeE
        Me.CmPOACodeE.AllowAddItem = False
        Me.CmPOACodeE.AllowAllProviders = False
        Me.CmPOACodeE.AllowDrop = True
        Me.CmPOACodeE.AllowEditItem = False
        Me.CmPOACodeE.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeE.FormattingEnabled = True
        Me.CmPOACodeE.IntegralHeight = False
        Me.CmPOACodeE.IsGreenEmptyAlways = False
        Me.CmPOACodeE.IsMandatory = False
        Me.CmPOACodeE.Location = New System.Drawing.Point(776, 128)
        Me.CmPOACodeE.Name = "CmPOACodeE"
        Me.CmPOACodeE.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeE.TabIndex = 20
        'BsLabel15
        Me.BsLabel15.Location = New System.Drawing.Point(640, 153)
        Me.BsLabel15.Name = "BsLabel15"
        Me.BsLabel15.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel15.TabIndex = 0
        Me.BsLabel15.Text = "F"
        Me.BsLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosF
        Me.CmDiagnosF.Location = New System.Drawing.Point(662, 153)
        Me.CmDiagnosF.Name = "CmDiagnosF"
        Me.CmDiagnosF.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosF.TabIndex = 22
        Me.CmDiagnosF.Value = 0
        'CmPOACodeF
        Me.CmPOACodeF.AllowAddItem = False
        Me.CmPOACodeF.AllowAllProviders = False
        Me.CmPOACodeF.AllowDrop = True
        Me.CmPOACodeF.AllowEditItem = False
        Me.CmPOACodeF.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeF.FormattingEnabled = True
        Me.CmPOACodeF.IntegralHeight = False
        Me.CmPOACodeF.IsGreenEmptyAlways = False
        Me.CmPOACodeF.IsMandatory = False
        Me.CmPOACodeF.Location = New System.Drawing.Point(776, 153)
        Me.CmPOACodeF.Name = "CmPOACodeF"
        Me.CmPOACodeF.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeF.TabIndex = 23
        'tbOtherICD9DX
        Me.tbOtherICD9DX.BackColor = System.Drawing.SystemColors.Control
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel84)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel85)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel55)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosG)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeG)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel12)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosH)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeH)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel2)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosI)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeI)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel1)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosJ)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeJ)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel17)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosK)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeK)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel13)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosL)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeL)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel22)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel86)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel62)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosM)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeM)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel14)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosN)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeN)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel5)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosO)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeO)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel7)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosP)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeP)
        Me.tbOtherICD9DX.Controls.Add(Me.BsLabel11)
        Me.tbOtherICD9DX.Controls.Add(Me.CmDiagnosQ)
        Me.tbOtherICD9DX.Controls.Add(Me.CmPOACodeQ)
        Me.tbOtherICD9DX.Location = New System.Drawing.Point(4, 22)
        Me.tbOtherICD9DX.Name = "tbOtherICD9DX"
        Me.tbOtherICD9DX.Padding = New System.Windows.Forms.Padding(3)
        Me.tbOtherICD9DX.Size = New System.Drawing.Size(960, 276)
        Me.tbOtherICD9DX.TabIndex = 1
        Me.tbOtherICD9DX.Text = "Other ICD9 DX"
        'BsLabel84
        Me.BsLabel84.Location = New System.Drawing.Point(6, 6)
        Me.BsLabel84.Name = "BsLabel84"
        Me.BsLabel84.Size = New System.Drawing.Size(130, 20)
        Me.BsLabel84.TabIndex = 0
        Me.BsLabel84.Text = "67 Other ICD9 DX"
        Me.BsLabel84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel85
        Me.BsLabel85.Location = New System.Drawing.Point(142, 6)
        Me.BsLabel85.Name = "BsLabel85"
        Me.BsLabel85.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel85.TabIndex = 0
        Me.BsLabel85.Text = "POA"
        Me.BsLabel85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel55
        Me.BsLabel55.Location = New System.Drawing.Point(6, 28)
        Me.BsLabel55.Name = "BsLabel55"
        Me.BsLabel55.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel55.TabIndex = 0
        Me.BsLabel55.Text = "G"
        Me.BsLabel55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosG
        Me.CmDiagnosG.Location = New System.Drawing.Point(28, 28)
        Me.CmDiagnosG.Name = "CmDiagnosG"
        Me.CmDiagnosG.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosG.TabIndex = 3
        Me.CmDiagnosG.Value = 0
        'CmPOACodeG
        Me.CmPOACodeG.AllowAddItem = False
        Me.CmPOACodeG.AllowAllProviders = False
        Me.CmPOACodeG.AllowDrop = True
        Me.CmPOACodeG.AllowEditItem = False
        Me.CmPOACodeG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeG.FormattingEnabled = True
        Me.CmPOACodeG.IntegralHeight = False
        Me.CmPOACodeG.IsGreenEmptyAlways = False
        Me.CmPOACodeG.IsMandatory = False
        Me.CmPOACodeG.Location = New System.Drawing.Point(142, 28)
        Me.CmPOACodeG.Name = "CmPOACodeG"
        Me.CmPOACodeG.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeG.TabIndex = 4
        'BsLabel12
        Me.BsLabel12.Location = New System.Drawing.Point(6, 53)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel12.TabIndex = 0
        Me.BsLabel12.Text = "H"
        Me.BsLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosH
        Me.CmDiagnosH.Location = New System.Drawing.Point(28, 53)
        Me.CmDiagnosH.Name = "CmDiagnosH"
        Me.CmDiagnosH.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosH.TabIndex = 6
        Me.CmDiagnosH.Value = 0
        'CmPOACodeH
        Me.CmPOACodeH.AllowAddItem = False
        Me.CmPOACodeH.AllowAllProviders = False
        Me.CmPOACodeH.AllowDrop = True
        Me.CmPOACodeH.AllowEditItem = False
        Me.CmPOACodeH.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeH.FormattingEnabled = True
        Me.CmPOACodeH.IntegralHeight = False
        Me.CmPOACodeH.IsGreenEmptyAlways = False
        Me.CmPOACodeH.IsMandatory = False
        Me.CmPOACodeH.Location = New System.Drawing.Point(142, 53)
        Me.CmPOACodeH.Name = "CmPOACodeH"
        Me.CmPOACodeH.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeH.TabIndex = 7
        'BsLabel2
        Me.BsLabel2.Location = New System.Drawing.Point(6, 78)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel2.TabIndex = 0
        Me.BsLabel2.Text = "I"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosI
        Me.CmDiagnosI.Location = New System.Drawing.Point(28, 78)
        Me.CmDiagnosI.Name = "CmDiagnosI"
        Me.CmDiagnosI.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosI.TabIndex = 9
        Me.CmDiagnosI.Value = 0
        'CmPOACodeI
        Me.CmPOACodeI.AllowAddItem = False
        Me.CmPOACodeI.AllowAllProviders = False
        Me.CmPOACodeI.AllowDrop = True
        Me.CmPOACodeI.AllowEditItem = False
        Me.CmPOACodeI.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeI.FormattingEnabled = True
        Me.CmPOACodeI.IntegralHeight = False
        Me.CmPOACodeI.IsGreenEmptyAlways = False
        Me.CmPOACodeI.IsMandatory = False
        Me.CmPOACodeI.Location = New System.Drawing.Point(142, 78)
        Me.CmPOACodeI.Name = "CmPOACodeI"
        Me.CmPOACodeI.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeI.TabIndex = 10
        'BsLabel1
        Me.BsLabel1.Location = New System.Drawing.Point(6, 103)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "J"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosJ
        Me.CmDiagnosJ.Location = New System.Drawing.Point(28, 103)
        Me.CmDiagnosJ.Name = "CmDiagnosJ"
        Me.CmDiagnosJ.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosJ.TabIndex = 12
        Me.CmDiagnosJ.Value = 0
        'CmPOACodeJ
        Me.CmPOACodeJ.AllowAddItem = False
        Me.CmPOACodeJ.AllowAllProviders = False
        Me.CmPOACodeJ.AllowDrop = True
        Me.CmPOACodeJ.AllowEditItem = False
        Me.CmPOACodeJ.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeJ.FormattingEnabled = True
        Me.CmPOACodeJ.IntegralHeight = False
        Me.CmPOACodeJ.IsGreenEmptyAlways = False
        Me.CmPOACodeJ.IsMandatory = False
        Me.CmPOACodeJ.Location = New System.Drawing.Point(142, 103)
        Me.CmPOACodeJ.Name = "CmPOACodeJ"
        Me.CmPOACodeJ.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeJ.TabIndex = 13
        'BsLabel17
        Me.BsLabel17.Location = New System.Drawing.Point(6, 128)
        Me.BsLabel17.Name = "BsLabel17"
        Me.BsLabel17.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel17.TabIndex = 0
        Me.BsLabel17.Text = "K"
        Me.BsLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosK
        Me.CmDiagnosK.Location = New System.Drawing.Point(28, 128)
        Me.CmDiagnosK.Name = "CmDiagnosK"
        Me.CmDiagnosK.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosK.TabIndex = 15
        Me.CmDiagnosK.Value = 0
        'CmPOACodeK
        Me.CmPOACodeK.AllowAddItem = False
        Me.CmPOACodeK.AllowAllProviders = False
        Me.CmPOACodeK.AllowDrop = True
        Me.CmPOACodeK.AllowEditItem = False
        Me.CmPOACodeK.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeK.FormattingEnabled = True
        Me.CmPOACodeK.IntegralHeight = False
        Me.CmPOACodeK.IsGreenEmptyAlways = False
        Me.CmPOACodeK.IsMandatory = False
        Me.CmPOACodeK.Location = New System.Drawing.Point(142, 128)
        Me.CmPOACodeK.Name = "CmPOACodeK"
        Me.CmPOACodeK.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeK.TabIndex = 16
        'BsLabel13
        Me.BsLabel13.Location = New System.Drawing.Point(6, 153)
        Me.BsLabel13.Name = "BsLabel13"
        Me.BsLabel13.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel13.TabIndex = 0
        Me.BsLabel13.Text = "L"
        Me.BsLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosL
        Me.CmDiagnosL.Location = New System.Drawing.Point(28, 153)
        Me.CmDiagnosL.Name = "CmDiagnosL"
        Me.CmDiagnosL.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosL.TabIndex = 18
        Me.CmDiagnosL.Value = 0
        'CmPOACodeL
        Me.CmPOACodeL.AllowAddItem = False
        Me.CmPOACodeL.AllowAllProviders = False
        Me.CmPOACodeL.AllowDrop = True
        Me.CmPOACodeL.AllowEditItem = False
        Me.CmPOACodeL.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeL.FormattingEnabled = True
        Me.CmPOACodeL.IntegralHeight = False
        Me.CmPOACodeL.IsGreenEmptyAlways = False
        Me.CmPOACodeL.IsMandatory = False
        Me.CmPOACodeL.Location = New System.Drawing.Point(142, 153)
        Me.CmPOACodeL.Name = "CmPOACodeL"
        Me.CmPOACodeL.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeL.TabIndex = 19
        'BsLabel22
        Me.BsLabel22.Location = New System.Drawing.Point(220, 6)
        Me.BsLabel22.Name = "BsLabel22"
        Me.BsLabel22.Size = New System.Drawing.Size(130, 20)
        Me.BsLabel22.TabIndex = 0
        Me.BsLabel22.Text = "67 Other ICD9 DX"
        Me.BsLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel86
        Me.BsLabel86.Location = New System.Drawing.Point(356, 6)
        Me.BsLabel86.Name = "BsLabel86"
        Me.BsLabel86.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel86.TabIndex = 0
        Me.BsLabel86.Text = "POA"
        Me.BsLabel86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel62
        Me.BsLabel62.Location = New System.Drawing.Point(220, 28)
        Me.BsLabel62.Name = "BsLabel62"
        Me.BsLabel62.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel62.TabIndex = 0
        Me.BsLabel62.Text = "M"
        Me.BsLabel62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosM
        Me.CmDiagnosM.Location = New System.Drawing.Point(242, 28)
        Me.CmDiagnosM.Name = "CmDiagnosM"
        Me.CmDiagnosM.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosM.TabIndex = 23
        Me.CmDiagnosM.Value = 0
        'CmPOACodeM
        Me.CmPOACodeM.AllowAddItem = False
        Me.CmPOACodeM.AllowAllProviders = False
        Me.CmPOACodeM.AllowDrop = True
        Me.CmPOACodeM.AllowEditItem = False
        Me.CmPOACodeM.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeM.FormattingEnabled = True
        Me.CmPOACodeM.IntegralHeight = False
        Me.CmPOACodeM.IsGreenEmptyAlways = False
        Me.CmPOACodeM.IsMandatory = False
        Me.CmPOACodeM.Location = New System.Drawing.Point(356, 28)
        Me.CmPOACodeM.Name = "CmPOACodeM"
        Me.CmPOACodeM.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeM.TabIndex = 24
        'BsLabel14
        Me.BsLabel14.Location = New System.Drawing.Point(220, 53)
        Me.BsLabel14.Name = "BsLabel14"
        Me.BsLabel14.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel14.TabIndex = 0
        Me.BsLabel14.Text = "N"
        Me.BsLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosN
        Me.CmDiagnosN.Location = New System.Drawing.Point(242, 53)
        Me.CmDiagnosN.Name = "CmDiagnosN"
        Me.CmDiagnosN.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosN.TabIndex = 26
        Me.CmDiagnosN.Value = 0
        'CmPOACodeN
        Me.CmPOACodeN.AllowAddItem = False
        Me.CmPOACodeN.AllowAllProviders = False
        Me.CmPOACodeN.AllowDrop = True
        Me.CmPOACodeN.AllowEditItem = False
        Me.CmPOACodeN.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeN.FormattingEnabled = True
        Me.CmPOACodeN.IntegralHeight = False
        Me.CmPOACodeN.IsGreenEmptyAlways = False
        Me.CmPOACodeN.IsMandatory = False
        Me.CmPOACodeN.Location = New System.Drawing.Point(356, 53)
        Me.CmPOACodeN.Name = "CmPOACodeN"
        Me.CmPOACodeN.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeN.TabIndex = 27
        'BsLabel5
        Me.BsLabel5.Location = New System.Drawing.Point(220, 78)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel5.TabIndex = 0
        Me.BsLabel5.Text = "O"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosO
        Me.CmDiagnosO.Location = New System.Drawing.Point(242, 78)
        Me.CmDiagnosO.Name = "CmDiagnosO"
        Me.CmDiagnosO.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosO.TabIndex = 29
        Me.CmDiagnosO.Value = 0
        'CmPOACodeO
        Me.CmPOACodeO.AllowAddItem = False
        Me.CmPOACodeO.AllowAllProviders = False
        Me.CmPOACodeO.AllowDrop = True
        Me.CmPOACodeO.AllowEditItem = False
        Me.CmPOACodeO.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeO.FormattingEnabled = True
        Me.CmPOACodeO.IntegralHeight = False
        Me.CmPOACodeO.IsGreenEmptyAlways = False
        Me.CmPOACodeO.IsMandatory = False
        Me.CmPOACodeO.Location = New System.Drawing.Point(356, 78)
        Me.CmPOACodeO.Name = "CmPOACodeO"
        Me.CmPOACodeO.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeO.TabIndex = 30
        'BsLabel7
        Me.BsLabel7.Location = New System.Drawing.Point(220, 103)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel7.TabIndex = 0
        Me.BsLabel7.Text = "P"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosP
        Me.CmDiagnosP.Location = New System.Drawing.Point(242, 103)
        Me.CmDiagnosP.Name = "CmDiagnosP"
        Me.CmDiagnosP.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosP.TabIndex = 32
        Me.CmDiagnosP.Value = 0
        'CmPOACodeP
        Me.CmPOACodeP.AllowAddItem = False
        Me.CmPOACodeP.AllowAllProviders = False
        Me.CmPOACodeP.AllowDrop = True
        Me.CmPOACodeP.AllowEditItem = False
        Me.CmPOACodeP.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeP.FormattingEnabled = True
        Me.CmPOACodeP.IntegralHeight = False
        Me.CmPOACodeP.IsGreenEmptyAlways = False
        Me.CmPOACodeP.IsMandatory = False
        Me.CmPOACodeP.Location = New System.Drawing.Point(356, 103)
        Me.CmPOACodeP.Name = "CmPOACodeP"
        Me.CmPOACodeP.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeP.TabIndex = 33
        'BsLabel11
        Me.BsLabel11.Location = New System.Drawing.Point(220, 128)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel11.TabIndex = 0
        Me.BsLabel11.Text = "Q"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmDiagnosQ
        Me.CmDiagnosQ.Location = New System.Drawing.Point(242, 128)
        Me.CmDiagnosQ.Name = "CmDiagnosQ"
        Me.CmDiagnosQ.Size = New System.Drawing.Size(110, 21)
        Me.CmDiagnosQ.TabIndex = 35
        Me.CmDiagnosQ.Value = 0
        'CmPOACodeQ
        Me.CmPOACodeQ.AllowAddItem = False
        Me.CmPOACodeQ.AllowAllProviders = False
        Me.CmPOACodeQ.AllowDrop = True
        Me.CmPOACodeQ.AllowEditItem = False
        Me.CmPOACodeQ.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodeQ.FormattingEnabled = True
        Me.CmPOACodeQ.IntegralHeight = False
        Me.CmPOACodeQ.IsGreenEmptyAlways = False
        Me.CmPOACodeQ.IsMandatory = False
        Me.CmPOACodeQ.Location = New System.Drawing.Point(356, 128)
        Me.CmPOACodeQ.Name = "CmPOACodeQ"
        Me.CmPOACodeQ.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodeQ.TabIndex = 36
        'TbProcedures
        Me.TbProcedures.BackColor = System.Drawing.SystemColors.Control
        Me.TbProcedures.Controls.Add(Me.GridTransact)
        Me.TbProcedures.Controls.Add(Me.BtAddProcLine)
        Me.TbProcedures.Controls.Add(Me.BtEditProcLine)
        Me.TbProcedures.Controls.Add(Me.BtDeleteProcLine)
        Me.TbProcedures.Controls.Add(Me.BsLabel100)
        Me.TbProcedures.Controls.Add(Me.CmAutoCodes)
        Me.TbProcedures.Controls.Add(Me.CmbMonths)
        Me.TbProcedures.Controls.Add(Me.BtChangeMonth)
        Me.TbProcedures.Location = New System.Drawing.Point(4, 22)
        Me.TbProcedures.Name = "TbProcedures"
        Me.TbProcedures.Padding = New System.Windows.Forms.Padding(3)
        Me.TbProcedures.Size = New System.Drawing.Size(960, 276)
        Me.TbProcedures.TabIndex = 2
        Me.TbProcedures.Text = "Service Lines"
        'GridTransact
        Me.GridTransact.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridTransact.CaptionVisible = False
        Me.GridTransact.DataMember = ""
        Me.GridTransact.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GridTransact.Location = New System.Drawing.Point(6, 6)
        Me.GridTransact.Name = "GridTransact"
        Me.GridTransact.ReadOnly = True
        Me.GridTransact.Size = New System.Drawing.Size(948, 228)
        Me.GridTransact.TabIndex = 0
        Me.GridTransact.TopRowIndex = -1
        Me.DataGridTableStyle45.DataGrid = Nothing
        Me.DataGridTableStyle45.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle45.RowHeadersVisible = False
        Me.DataGridTableStyle44.DataGrid = Nothing
        Me.DataGridTableStyle44.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle44.RowHeadersVisible = False
        Me.DataGridTableStyle43.DataGrid = Nothing
        Me.DataGridTableStyle43.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle43.RowHeadersVisible = False
        Me.DataGridTableStyle42.DataGrid = Nothing
        Me.DataGridTableStyle42.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle42.RowHeadersVisible = False
        Me.DataGridTableStyle41.DataGrid = Nothing
        Me.DataGridTableStyle41.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle41.RowHeadersVisible = False
        Me.DataGridTableStyle40.DataGrid = Nothing
        Me.DataGridTableStyle40.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle40.RowHeadersVisible = False
        Me.DataGridTableStyle39.DataGrid = Nothing
        Me.DataGridTableStyle39.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle39.RowHeadersVisible = False
        Me.DataGridTableStyle38.DataGrid = Nothing
        Me.DataGridTableStyle38.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle38.RowHeadersVisible = False
        Me.DataGridTableStyle37.DataGrid = Nothing
        Me.DataGridTableStyle37.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle37.RowHeadersVisible = False
        Me.DataGridTableStyle36.DataGrid = Nothing
        Me.DataGridTableStyle36.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle36.RowHeadersVisible = False
        Me.DataGridTableStyle35.DataGrid = Nothing
        Me.DataGridTableStyle35.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle35.RowHeadersVisible = False
        Me.DataGridTableStyle34.DataGrid = Nothing
        Me.DataGridTableStyle34.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle34.RowHeadersVisible = False
        Me.DataGridTableStyle33.DataGrid = Nothing
        Me.DataGridTableStyle33.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle33.RowHeadersVisible = False
        Me.DataGridTableStyle32.DataGrid = Nothing
        Me.DataGridTableStyle32.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle32.RowHeadersVisible = False
        Me.DataGridTableStyle31.DataGrid = Nothing
        Me.DataGridTableStyle31.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle31.RowHeadersVisible = False
        Me.DataGridTableStyle30.DataGrid = Nothing
        Me.DataGridTableStyle30.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle30.RowHeadersVisible = False
        Me.DataGridTableStyle29.DataGrid = Nothing
        Me.DataGridTableStyle29.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle29.RowHeadersVisible = False
        Me.DataGridTableStyle28.DataGrid = Nothing
        Me.DataGridTableStyle28.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle28.RowHeadersVisible = False
        Me.DataGridTableStyle27.DataGrid = Nothing
        Me.DataGridTableStyle27.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle27.RowHeadersVisible = False
        Me.DataGridTableStyle26.DataGrid = Nothing
        Me.DataGridTableStyle26.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle26.RowHeadersVisible = False
        Me.DataGridTableStyle25.DataGrid = Nothing
        Me.DataGridTableStyle25.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle25.RowHeadersVisible = False
        Me.DataGridTableStyle24.DataGrid = Nothing
        Me.DataGridTableStyle24.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle24.RowHeadersVisible = False
        Me.DataGridTableStyle23.DataGrid = Nothing
        Me.DataGridTableStyle23.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle23.RowHeadersVisible = False
        Me.DataGridTableStyle22.DataGrid = Nothing
        Me.DataGridTableStyle22.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle22.RowHeadersVisible = False
        Me.DataGridTableStyle21.DataGrid = Nothing
        Me.DataGridTableStyle21.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle21.RowHeadersVisible = False
        Me.DataGridTableStyle20.DataGrid = Nothing
        Me.DataGridTableStyle20.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle20.RowHeadersVisible = False
        Me.DataGridTableStyle19.DataGrid = Nothing
        Me.DataGridTableStyle19.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle19.RowHeadersVisible = False
        Me.DataGridTableStyle18.DataGrid = Nothing
        Me.DataGridTableStyle18.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle18.RowHeadersVisible = False
        Me.DataGridTableStyle17.DataGrid = Nothing
        Me.DataGridTableStyle17.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle17.RowHeadersVisible = False
        Me.DataGridTableStyle16.DataGrid = Nothing
        Me.DataGridTableStyle16.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle16.RowHeadersVisible = False
        Me.DataGridTableStyle15.DataGrid = Nothing
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = False
        Me.DataGridTableStyle14.DataGrid = Nothing
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = False
        Me.DataGridTableStyle13.DataGrid = Nothing
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = False
        Me.DataGridTableStyle12.DataGrid = Nothing
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = False
        Me.DataGridTableStyle11.DataGrid = Nothing
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        Me.DataGridTableStyle10.DataGrid = Nothing
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        Me.DataGridTableStyle9.DataGrid = Nothing
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = False
        Me.DataGridTableStyle8.DataGrid = Nothing
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        Me.DataGridTableStyle7.DataGrid = Nothing
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        Me.DataGridTableStyle6.DataGrid = Nothing
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        Me.DataGridTableStyle5.DataGrid = Nothing
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        Me.DataGridTableStyle4.DataGrid = Nothing
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        Me.DataGridTableStyle3.DataGrid = Nothing
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        Me.DataGridTableStyle2.DataGrid = Nothing
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        Me.DataGridTableStyle1.DataGrid = Nothing
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        'BtAddProcLine
        Me.BtAddProcLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAddProcLine.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAddProcLine.Hint = ""
        Me.BtAddProcLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAddProcLine.Location = New System.Drawing.Point(6, 242)
        Me.BtAddProcLine.Name = "BtAddProcLine"
        Me.BtAddProcLine.Size = New System.Drawing.Size(90, 25)
        Me.BtAddProcLine.TabIndex = 0
        Me.BtAddProcLine.Text = "&Add Line"
        Me.BtAddProcLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtEditProcLine
        Me.BtEditProcLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEditProcLine.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEditProcLine.Hint = ""
        Me.BtEditProcLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEditProcLine.Location = New System.Drawing.Point(102, 242)
        Me.BtEditProcLine.Name = "BtEditProcLine"
        Me.BtEditProcLine.Size = New System.Drawing.Size(90, 25)
        Me.BtEditProcLine.TabIndex = 1
        Me.BtEditProcLine.Text = "&Edit Line"
        Me.BtEditProcLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtDeleteProcLine
        Me.BtDeleteProcLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDeleteProcLine.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDeleteProcLine.Hint = ""
        Me.BtDeleteProcLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDeleteProcLine.Location = New System.Drawing.Point(198, 242)
        Me.BtDeleteProcLine.Name = "BtDeleteProcLine"
        Me.BtDeleteProcLine.Size = New System.Drawing.Size(90, 25)
        Me.BtDeleteProcLine.TabIndex = 2
        Me.BtDeleteProcLine.Text = "&Delete Line"
        Me.BtDeleteProcLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BsLabel100
        Me.BsLabel100.Location = New System.Drawing.Point(300, 244)
        Me.BsLabel100.Name = "BsLabel100"
        Me.BsLabel100.Size = New System.Drawing.Size(85, 20)
        Me.BsLabel100.TabIndex = 0
        Me.BsLabel100.Text = "Visit Template"
        Me.BsLabel100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmAutoCodes.Location = New System.Drawing.Point(388, 244)
        Me.CmAutoCodes.Name = "CmAutoCodes"
        Me.CmAutoCodes.Size = New System.Drawing.Size(180, 21)
        Me.CmAutoCodes.TabIndex = 4
        'CmbMonths
        Me.CmbMonths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMonths.FormattingEnabled = True
        Me.CmbMonths.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.CmbMonths.Location = New System.Drawing.Point(590, 244)
        Me.CmbMonths.Name = "CmbMonths"
        Me.CmbMonths.Size = New System.Drawing.Size(50, 21)
        Me.CmbMonths.TabIndex = 5
        Me.CmbMonths.Visible = False
        'BtChangeMonth
        Me.BtChangeMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtChangeMonth.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtChangeMonth.Hint = ""
        Me.BtChangeMonth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtChangeMonth.Location = New System.Drawing.Point(646, 242)
        Me.BtChangeMonth.Name = "BtChangeMonth"
        Me.BtChangeMonth.Size = New System.Drawing.Size(110, 25)
        Me.BtChangeMonth.TabIndex = 6
        Me.BtChangeMonth.Text = "C&hange Month"
        Me.BtChangeMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtChangeMonth.Visible = False
        'TbOtherProcedures
        Me.TbOtherProcedures.BackColor = System.Drawing.SystemColors.Control
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel28)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel30)
        Me.TbOtherProcedures.Controls.Add(Me.CmPrincProcDiagnosV3)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel31)
        Me.TbOtherProcedures.Controls.Add(Me.TxPrincipalProcDate)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel32)
        Me.TbOtherProcedures.Controls.Add(Me.CmOtherProcDiagnosV3A)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel33)
        Me.TbOtherProcedures.Controls.Add(Me.TxOtherProc1)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel35)
        Me.TbOtherProcedures.Controls.Add(Me.CmOtherProcDiagnosV3B)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel36)
        Me.TbOtherProcedures.Controls.Add(Me.TxOtherProc2)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel37)
        Me.TbOtherProcedures.Controls.Add(Me.CmOtherProcDiagnosV3C)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel38)
        Me.TbOtherProcedures.Controls.Add(Me.TxOtherProc3)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel39)
        Me.TbOtherProcedures.Controls.Add(Me.CmOtherProcDiagnosV3D)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel40)
        Me.TbOtherProcedures.Controls.Add(Me.TxOtherProc4)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel41)
        Me.TbOtherProcedures.Controls.Add(Me.CmOtherProcDiagnosV3E)
        Me.TbOtherProcedures.Controls.Add(Me.BsLabel21)
        Me.TbOtherProcedures.Controls.Add(Me.TxOtherProc5)
        Me.TbOtherProcedures.Location = New System.Drawing.Point(4, 22)
        Me.TbOtherProcedures.Name = "TbOtherProcedures"
        Me.TbOtherProcedures.Padding = New System.Windows.Forms.Padding(3)
        Me.TbOtherProcedures.Size = New System.Drawing.Size(960, 276)
        Me.TbOtherProcedures.TabIndex = 3
        Me.TbOtherProcedures.Text = "ICD9 Procedures"
        'BsLabel28
        Me.BsLabel28.Location = New System.Drawing.Point(6, 6)
        Me.BsLabel28.Name = "BsLabel28"
        Me.BsLabel28.Size = New System.Drawing.Size(200, 20)
        Me.BsLabel28.TabIndex = 0
        Me.BsLabel28.Text = "74 ICD9 Procedure Codes"
        Me.BsLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel30
        Me.BsLabel30.Location = New System.Drawing.Point(6, 30)
        Me.BsLabel30.Name = "BsLabel30"
        Me.BsLabel30.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel30.TabIndex = 0
        Me.BsLabel30.Text = "74 Principal"
        Me.BsLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPrincProcDiagnosV3
        Me.CmPrincProcDiagnosV3.Location = New System.Drawing.Point(90, 30)
        Me.CmPrincProcDiagnosV3.Name = "CmPrincProcDiagnosV3"
        Me.CmPrincProcDiagnosV3.Size = New System.Drawing.Size(110, 21)
        Me.CmPrincProcDiagnosV3.TabIndex = 2
        Me.CmPrincProcDiagnosV3.Value = 0
        'BsLabel31
        Me.BsLabel31.Location = New System.Drawing.Point(210, 30)
        Me.BsLabel31.Name = "BsLabel31"
        Me.BsLabel31.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel31.TabIndex = 0
        Me.BsLabel31.Text = "Date"
        Me.BsLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxPrincipalProcDate
        Me.TxPrincipalProcDate.ExcludeMaskFromValue = False
        Me.TxPrincipalProcDate.IsGreenEmptyAlways = False
        Me.TxPrincipalProcDate.IsMandatory = False
        Me.TxPrincipalProcDate.Location = New System.Drawing.Point(248, 30)
        Me.TxPrincipalProcDate.Name = "TxPrincipalProcDate"
        Me.TxPrincipalProcDate.Size = New System.Drawing.Size(70, 20)
        Me.TxPrincipalProcDate.TabIndex = 4
        Me.TxPrincipalProcDate.Text = "12-30-1899"
        Me.TxPrincipalProcDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel32
        Me.BsLabel32.Location = New System.Drawing.Point(6, 55)
        Me.BsLabel32.Name = "BsLabel32"
        Me.BsLabel32.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel32.TabIndex = 0
        Me.BsLabel32.Text = "74a Other"
        Me.BsLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOtherProcDiagnosV3A
        Me.CmOtherProcDiagnosV3A.Location = New System.Drawing.Point(90, 55)
        Me.CmOtherProcDiagnosV3A.Name = "CmOtherProcDiagnosV3A"
        Me.CmOtherProcDiagnosV3A.Size = New System.Drawing.Size(110, 21)
        Me.CmOtherProcDiagnosV3A.TabIndex = 6
        Me.CmOtherProcDiagnosV3A.Value = 0
        'BsLabel33
        Me.BsLabel33.Location = New System.Drawing.Point(210, 55)
        Me.BsLabel33.Name = "BsLabel33"
        Me.BsLabel33.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel33.TabIndex = 0
        Me.BsLabel33.Text = "Date"
        Me.BsLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxOtherProc1
        Me.TxOtherProc1.ExcludeMaskFromValue = False
        Me.TxOtherProc1.IsGreenEmptyAlways = False
        Me.TxOtherProc1.IsMandatory = False
        Me.TxOtherProc1.Location = New System.Drawing.Point(248, 55)
        Me.TxOtherProc1.Name = "TxOtherProc1"
        Me.TxOtherProc1.Size = New System.Drawing.Size(70, 20)
        Me.TxOtherProc1.TabIndex = 8
        Me.TxOtherProc1.Text = "12-30-1899"
        Me.TxOtherProc1.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel35
        Me.BsLabel35.Location = New System.Drawing.Point(6, 80)
        Me.BsLabel35.Name = "BsLabel35"
        Me.BsLabel35.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel35.TabIndex = 0
        Me.BsLabel35.Text = "74b Other"
        Me.BsLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOtherProcDiagnosV3B
        Me.CmOtherProcDiagnosV3B.Location = New System.Drawing.Point(90, 80)
        Me.CmOtherProcDiagnosV3B.Name = "CmOtherProcDiagnosV3B"
        Me.CmOtherProcDiagnosV3B.Size = New System.Drawing.Size(110, 21)
        Me.CmOtherProcDiagnosV3B.TabIndex = 10
        Me.CmOtherProcDiagnosV3B.Value = 0
        'BsLabel36
        Me.BsLabel36.Location = New System.Drawing.Point(210, 80)
        Me.BsLabel36.Name = "BsLabel36"
        Me.BsLabel36.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel36.TabIndex = 0
        Me.BsLabel36.Text = "Date"
        Me.BsLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxOtherProc2
        Me.TxOtherProc2.ExcludeMaskFromValue = False
        Me.TxOtherProc2.IsGreenEmptyAlways = False
        Me.TxOtherProc2.IsMandatory = False
        Me.TxOtherProc2.Location = New System.Drawing.Point(248, 80)
        Me.TxOtherProc2.Name = "TxOtherProc2"
        Me.TxOtherProc2.Size = New System.Drawing.Size(70, 20)
        Me.TxOtherProc2.TabIndex = 12
        Me.TxOtherProc2.Text = "12-30-1899"
        Me.TxOtherProc2.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel37
        Me.BsLabel37.Location = New System.Drawing.Point(6, 105)
        Me.BsLabel37.Name = "BsLabel37"
        Me.BsLabel37.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel37.TabIndex = 0
        Me.BsLabel37.Text = "74c Other"
        Me.BsLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOtherProcDiagnosV3C
        Me.CmOtherProcDiagnosV3C.Location = New System.Drawing.Point(90, 105)
        Me.CmOtherProcDiagnosV3C.Name = "CmOtherProcDiagnosV3C"
        Me.CmOtherProcDiagnosV3C.Size = New System.Drawing.Size(110, 21)
        Me.CmOtherProcDiagnosV3C.TabIndex = 14
        Me.CmOtherProcDiagnosV3C.Value = 0
        'BsLabel38
        Me.BsLabel38.Location = New System.Drawing.Point(210, 105)
        Me.BsLabel38.Name = "BsLabel38"
        Me.BsLabel38.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel38.TabIndex = 0
        Me.BsLabel38.Text = "Date"
        Me.BsLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxOtherProc3
        Me.TxOtherProc3.ExcludeMaskFromValue = False
        Me.TxOtherProc3.IsGreenEmptyAlways = False
        Me.TxOtherProc3.IsMandatory = False
        Me.TxOtherProc3.Location = New System.Drawing.Point(248, 105)
        Me.TxOtherProc3.Name = "TxOtherProc3"
        Me.TxOtherProc3.Size = New System.Drawing.Size(70, 20)
        Me.TxOtherProc3.TabIndex = 16
        Me.TxOtherProc3.Text = "12-30-1899"
        Me.TxOtherProc3.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel39
        Me.BsLabel39.Location = New System.Drawing.Point(6, 130)
        Me.BsLabel39.Name = "BsLabel39"
        Me.BsLabel39.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel39.TabIndex = 0
        Me.BsLabel39.Text = "74d Other"
        Me.BsLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOtherProcDiagnosV3D
        Me.CmOtherProcDiagnosV3D.Location = New System.Drawing.Point(90, 130)
        Me.CmOtherProcDiagnosV3D.Name = "CmOtherProcDiagnosV3D"
        Me.CmOtherProcDiagnosV3D.Size = New System.Drawing.Size(110, 21)
        Me.CmOtherProcDiagnosV3D.TabIndex = 18
        Me.CmOtherProcDiagnosV3D.Value = 0
        'BsLabel40
        Me.BsLabel40.Location = New System.Drawing.Point(210, 130)
        Me.BsLabel40.Name = "BsLabel40"
        Me.BsLabel40.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel40.TabIndex = 0
        Me.BsLabel40.Text = "Date"
        Me.BsLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxOtherProc4
        Me.TxOtherProc4.ExcludeMaskFromValue = False
        Me.TxOtherProc4.IsGreenEmptyAlways = False
        Me.TxOtherProc4.IsMandatory = False
        Me.TxOtherProc4.Location = New System.Drawing.Point(248, 130)
        Me.TxOtherProc4.Name = "TxOtherProc4"
        Me.TxOtherProc4.Size = New System.Drawing.Size(70, 20)
        Me.TxOtherProc4.TabIndex = 20
        Me.TxOtherProc4.Text = "12-30-1899"
        Me.TxOtherProc4.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'BsLabel41
        Me.BsLabel41.Location = New System.Drawing.Point(6, 155)
        Me.BsLabel41.Name = "BsLabel41"
        Me.BsLabel41.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel41.TabIndex = 0
        Me.BsLabel41.Text = "74e Other"
        Me.BsLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOtherProcDiagnosV3E
        Me.CmOtherProcDiagnosV3E.Location = New System.Drawing.Point(90, 155)
        Me.CmOtherProcDiagnosV3E.Name = "CmOtherProcDiagnosV3E"
        Me.CmOtherProcDiagnosV3E.Size = New System.Drawing.Size(110, 21)
        Me.CmOtherProcDiagnosV3E.TabIndex = 22
        Me.CmOtherProcDiagnosV3E.Value = 0
        'BsLabel21
        Me.BsLabel21.Location = New System.Drawing.Point(210, 155)
        Me.BsLabel21.Name = "BsLabel21"
        Me.BsLabel21.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel21.TabIndex = 0
        Me.BsLabel21.Text = "Date"
        Me.BsLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxOtherProc5
        Me.TxOtherProc5.ExcludeMaskFromValue = False
        Me.TxOtherProc5.IsGreenEmptyAlways = False
        Me.TxOtherProc5.IsMandatory = False
        Me.TxOtherProc5.Location = New System.Drawing.Point(248, 155)
        Me.TxOtherProc5.Name = "TxOtherProc5"
        Me.TxOtherProc5.Size = New System.Drawing.Size(70, 20)
        Me.TxOtherProc5.TabIndex = 24
        Me.TxOtherProc5.Text = "12-30-1899"
        Me.TxOtherProc5.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'Occurrence
        Me.Occurrence.BackColor = System.Drawing.SystemColors.Control
        Me.Occurrence.Controls.Add(Me.GroupBox8)
        Me.Occurrence.Controls.Add(Me.GroupBox10)
        Me.Occurrence.Controls.Add(Me.GroupBox11)
        Me.Occurrence.Location = New System.Drawing.Point(4, 22)
        Me.Occurrence.Name = "Occurrence"
        Me.Occurrence.Padding = New System.Windows.Forms.Padding(3)
        Me.Occurrence.Size = New System.Drawing.Size(960, 276)
        Me.Occurrence.TabIndex = 4
        Me.Occurrence.Text = "Occurrence"
        'TbCondCodes
        Me.TbCondCodes.BackColor = System.Drawing.SystemColors.Control
        Me.TbCondCodes.Controls.Add(Me.GroupBox12)
        Me.TbCondCodes.Controls.Add(Me.GroupBox16)
        Me.TbCondCodes.Controls.Add(Me.GroupBox15)
        Me.TbCondCodes.Controls.Add(Me.GroupBox17)
        Me.TbCondCodes.Location = New System.Drawing.Point(4, 22)
        Me.TbCondCodes.Name = "TbCondCodes"
        Me.TbCondCodes.Padding = New System.Windows.Forms.Padding(3)
        Me.TbCondCodes.Size = New System.Drawing.Size(960, 276)
        Me.TbCondCodes.TabIndex = 5
        Me.TbCondCodes.Text = "Conditions / Other"
        'GroupBox13
        Me.GroupBox13.Controls.Add(Me.BsLabel88)
        Me.GroupBox13.Controls.Add(Me.CmPrincipalDiagnos)
        Me.GroupBox13.Controls.Add(Me.BsLabel87)
        Me.GroupBox13.Controls.Add(Me.CmPOACodePrincipalDiagnos)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(300, 50)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "67 Principal Diagnosis"
        'BsLabel88
        Me.BsLabel88.Location = New System.Drawing.Point(6, 18)
        Me.BsLabel88.Name = "BsLabel88"
        Me.BsLabel88.Size = New System.Drawing.Size(90, 20)
        Me.BsLabel88.TabIndex = 0
        Me.BsLabel88.Text = "Principal ICD9"
        Me.BsLabel88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPrincipalDiagnos
        Me.CmPrincipalDiagnos.Location = New System.Drawing.Point(100, 18)
        Me.CmPrincipalDiagnos.Name = "CmPrincipalDiagnos"
        Me.CmPrincipalDiagnos.Size = New System.Drawing.Size(110, 21)
        Me.CmPrincipalDiagnos.TabIndex = 1
        Me.CmPrincipalDiagnos.Value = 0
        'BsLabel87
        Me.BsLabel87.Location = New System.Drawing.Point(216, 18)
        Me.BsLabel87.Name = "BsLabel87"
        Me.BsLabel87.Size = New System.Drawing.Size(30, 20)
        Me.BsLabel87.TabIndex = 0
        Me.BsLabel87.Text = "POA"
        Me.BsLabel87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPOACodePrincipalDiagnos
        Me.CmPOACodePrincipalDiagnos.AllowAddItem = False
        Me.CmPOACodePrincipalDiagnos.AllowAllProviders = False
        Me.CmPOACodePrincipalDiagnos.AllowDrop = True
        Me.CmPOACodePrincipalDiagnos.AllowEditItem = False
        Me.CmPOACodePrincipalDiagnos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOACodePrincipalDiagnos.FormattingEnabled = True
        Me.CmPOACodePrincipalDiagnos.IntegralHeight = False
        Me.CmPOACodePrincipalDiagnos.IsGreenEmptyAlways = False
        Me.CmPOACodePrincipalDiagnos.IsMandatory = False
        Me.CmPOACodePrincipalDiagnos.Location = New System.Drawing.Point(248, 18)
        Me.CmPOACodePrincipalDiagnos.Name = "CmPOACodePrincipalDiagnos"
        Me.CmPOACodePrincipalDiagnos.Size = New System.Drawing.Size(45, 21)
        Me.CmPOACodePrincipalDiagnos.TabIndex = 3
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.BsLabel19)
        Me.GroupBox6.Controls.Add(Me.CmAdmitDXDiagnos)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 60)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(300, 50)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "69 Admitting Diagnosis"
        'BsLabel19
        Me.BsLabel19.Location = New System.Drawing.Point(6, 18)
        Me.BsLabel19.Name = "BsLabel19"
        Me.BsLabel19.Size = New System.Drawing.Size(90, 20)
        Me.BsLabel19.TabIndex = 0
        Me.BsLabel19.Text = "Admit DX"
        Me.BsLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmAdmitDXDiagnos
        Me.CmAdmitDXDiagnos.Location = New System.Drawing.Point(100, 18)
        Me.CmAdmitDXDiagnos.Name = "CmAdmitDXDiagnos"
        Me.CmAdmitDXDiagnos.Size = New System.Drawing.Size(110, 21)
        Me.CmAdmitDXDiagnos.TabIndex = 1
        Me.CmAdmitDXDiagnos.Value = 0
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.BsLabel42)
        Me.GroupBox5.Controls.Add(Me.CmPatReasonDiagnos1)
        Me.GroupBox5.Controls.Add(Me.BsLabel43)
        Me.GroupBox5.Controls.Add(Me.CmPatReasonDiagnos2)
        Me.GroupBox5.Controls.Add(Me.BsLabel44)
        Me.GroupBox5.Controls.Add(Me.CmPatReasonDiagnos3)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 114)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(300, 96)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "70 Patient Reason DX"
        'BsLabel42
        Me.BsLabel42.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel42.Name = "BsLabel42"
        Me.BsLabel42.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel42.TabIndex = 0
        Me.BsLabel42.Text = "a"
        Me.BsLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatReasonDiagnos1
        Me.CmPatReasonDiagnos1.Location = New System.Drawing.Point(30, 16)
        Me.CmPatReasonDiagnos1.Name = "CmPatReasonDiagnos1"
        Me.CmPatReasonDiagnos1.Size = New System.Drawing.Size(110, 21)
        Me.CmPatReasonDiagnos1.TabIndex = 1
        Me.CmPatReasonDiagnos1.Value = 0
        'BsLabel43
        Me.BsLabel43.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel43.Name = "BsLabel43"
        Me.BsLabel43.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel43.TabIndex = 0
        Me.BsLabel43.Text = "b"
        Me.BsLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatReasonDiagnos2
        Me.CmPatReasonDiagnos2.Location = New System.Drawing.Point(30, 41)
        Me.CmPatReasonDiagnos2.Name = "CmPatReasonDiagnos2"
        Me.CmPatReasonDiagnos2.Size = New System.Drawing.Size(110, 21)
        Me.CmPatReasonDiagnos2.TabIndex = 3
        Me.CmPatReasonDiagnos2.Value = 0
        'BsLabel44
        Me.BsLabel44.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel44.Name = "BsLabel44"
        Me.BsLabel44.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel44.TabIndex = 0
        Me.BsLabel44.Text = "c"
        Me.BsLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatReasonDiagnos3
        Me.CmPatReasonDiagnos3.Location = New System.Drawing.Point(30, 66)
        Me.CmPatReasonDiagnos3.Name = "CmPatReasonDiagnos3"
        Me.CmPatReasonDiagnos3.Size = New System.Drawing.Size(110, 21)
        Me.CmPatReasonDiagnos3.TabIndex = 5
        Me.CmPatReasonDiagnos3.Value = 0
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.BsLabel27)
        Me.GroupBox7.Controls.Add(Me.BsLabel81)
        Me.GroupBox7.Controls.Add(Me.BsLabel61)
        Me.GroupBox7.Controls.Add(Me.CmECodeDiagnosA)
        Me.GroupBox7.Controls.Add(Me.CmPOAECodeA)
        Me.GroupBox7.Controls.Add(Me.BsLabel79)
        Me.GroupBox7.Controls.Add(Me.CmECodeDiagnosB)
        Me.GroupBox7.Controls.Add(Me.CmPOAECodeB)
        Me.GroupBox7.Controls.Add(Me.BsLabel80)
        Me.GroupBox7.Controls.Add(Me.CmECodeDiagnosC)
        Me.GroupBox7.Controls.Add(Me.CmPOAECodeC)
        Me.GroupBox7.Location = New System.Drawing.Point(312, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(300, 122)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "72 External Cause of Injury"
        'BsLabel27
        Me.BsLabel27.Location = New System.Drawing.Point(30, 16)
        Me.BsLabel27.Name = "BsLabel27"
        Me.BsLabel27.Size = New System.Drawing.Size(110, 20)
        Me.BsLabel27.TabIndex = 0
        Me.BsLabel27.Text = "ECI Code"
        Me.BsLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel81
        Me.BsLabel81.Location = New System.Drawing.Point(146, 16)
        Me.BsLabel81.Name = "BsLabel81"
        Me.BsLabel81.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel81.TabIndex = 0
        Me.BsLabel81.Text = "POA"
        Me.BsLabel81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel61
        Me.BsLabel61.Location = New System.Drawing.Point(6, 38)
        Me.BsLabel61.Name = "BsLabel61"
        Me.BsLabel61.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel61.TabIndex = 0
        Me.BsLabel61.Text = "a"
        Me.BsLabel61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmECodeDiagnosA
        Me.CmECodeDiagnosA.Location = New System.Drawing.Point(30, 38)
        Me.CmECodeDiagnosA.Name = "CmECodeDiagnosA"
        Me.CmECodeDiagnosA.Size = New System.Drawing.Size(110, 21)
        Me.CmECodeDiagnosA.TabIndex = 3
        Me.CmECodeDiagnosA.Value = 0
        'CmPOAECodeA
        Me.CmPOAECodeA.AllowAddItem = False
        Me.CmPOAECodeA.AllowAllProviders = False
        Me.CmPOAECodeA.AllowDrop = True
        Me.CmPOAECodeA.AllowEditItem = False
        Me.CmPOAECodeA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOAECodeA.FormattingEnabled = True
        Me.CmPOAECodeA.IntegralHeight = False
        Me.CmPOAECodeA.IsGreenEmptyAlways = False
        Me.CmPOAECodeA.IsMandatory = False
        Me.CmPOAECodeA.Location = New System.Drawing.Point(146, 38)
        Me.CmPOAECodeA.Name = "CmPOAECodeA"
        Me.CmPOAECodeA.Size = New System.Drawing.Size(45, 21)
        Me.CmPOAECodeA.TabIndex = 4
        'BsLabel79
        Me.BsLabel79.Location = New System.Drawing.Point(6, 63)
        Me.BsLabel79.Name = "BsLabel79"
        Me.BsLabel79.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel79.TabIndex = 0
        Me.BsLabel79.Text = "b"
        Me.BsLabel79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmECodeDiagnosB
        Me.CmECodeDiagnosB.Location = New System.Drawing.Point(30, 63)
        Me.CmECodeDiagnosB.Name = "CmECodeDiagnosB"
        Me.CmECodeDiagnosB.Size = New System.Drawing.Size(110, 21)
        Me.CmECodeDiagnosB.TabIndex = 6
        Me.CmECodeDiagnosB.Value = 0
        'CmPOAECodeB
        Me.CmPOAECodeB.AllowAddItem = False
        Me.CmPOAECodeB.AllowAllProviders = False
        Me.CmPOAECodeB.AllowDrop = True
        Me.CmPOAECodeB.AllowEditItem = False
        Me.CmPOAECodeB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOAECodeB.FormattingEnabled = True
        Me.CmPOAECodeB.IntegralHeight = False
        Me.CmPOAECodeB.IsGreenEmptyAlways = False
        Me.CmPOAECodeB.IsMandatory = False
        Me.CmPOAECodeB.Location = New System.Drawing.Point(146, 63)
        Me.CmPOAECodeB.Name = "CmPOAECodeB"
        Me.CmPOAECodeB.Size = New System.Drawing.Size(45, 21)
        Me.CmPOAECodeB.TabIndex = 7
        'BsLabel80
        Me.BsLabel80.Location = New System.Drawing.Point(6, 88)
        Me.BsLabel80.Name = "BsLabel80"
        Me.BsLabel80.Size = New System.Drawing.Size(20, 20)
        Me.BsLabel80.TabIndex = 0
        Me.BsLabel80.Text = "c"
        Me.BsLabel80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmECodeDiagnosC
        Me.CmECodeDiagnosC.Location = New System.Drawing.Point(30, 88)
        Me.CmECodeDiagnosC.Name = "CmECodeDiagnosC"
        Me.CmECodeDiagnosC.Size = New System.Drawing.Size(110, 21)
        Me.CmECodeDiagnosC.TabIndex = 9
        Me.CmECodeDiagnosC.Value = 0
        'CmPOAECodeC
        Me.CmPOAECodeC.AllowAddItem = False
        Me.CmPOAECodeC.AllowAllProviders = False
        Me.CmPOAECodeC.AllowDrop = True
        Me.CmPOAECodeC.AllowEditItem = False
        Me.CmPOAECodeC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPOAECodeC.FormattingEnabled = True
        Me.CmPOAECodeC.IntegralHeight = False
        Me.CmPOAECodeC.IsGreenEmptyAlways = False
        Me.CmPOAECodeC.IsMandatory = False
        Me.CmPOAECodeC.Location = New System.Drawing.Point(146, 88)
        Me.CmPOAECodeC.Name = "CmPOAECodeC"
        Me.CmPOAECodeC.Size = New System.Drawing.Size(45, 21)
        Me.CmPOAECodeC.TabIndex = 10
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.BsLabel51)
        Me.GroupBox8.Controls.Add(Me.BsLabel52)
        Me.GroupBox8.Controls.Add(Me.CmOccurCode1)
        Me.GroupBox8.Controls.Add(Me.TxOccurCode1Date)
        Me.GroupBox8.Controls.Add(Me.CmOccurCode2)
        Me.GroupBox8.Controls.Add(Me.TxOccurCode2Date)
        Me.GroupBox8.Controls.Add(Me.CmOccurCode3)
        Me.GroupBox8.Controls.Add(Me.TxOccurCode3Date)
        Me.GroupBox8.Controls.Add(Me.CmOccurCode4)
        Me.GroupBox8.Controls.Add(Me.TxOccurCode4Date)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(200, 140)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "31-34 Occurrence a"
        'BsLabel51
        Me.BsLabel51.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel51.Name = "BsLabel51"
        Me.BsLabel51.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel51.TabIndex = 0
        Me.BsLabel51.Text = "Code"
        Me.BsLabel51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel52
        Me.BsLabel52.Location = New System.Drawing.Point(116, 16)
        Me.BsLabel52.Name = "BsLabel52"
        Me.BsLabel52.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel52.TabIndex = 0
        Me.BsLabel52.Text = "Date"
        Me.BsLabel52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOccurCode1
        Me.CmOccurCode1.AllowAddItem = False
        Me.CmOccurCode1.AllowAllProviders = False
        Me.CmOccurCode1.AllowDrop = True
        Me.CmOccurCode1.AllowEditItem = False
        Me.CmOccurCode1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode1.FormattingEnabled = True
        Me.CmOccurCode1.IntegralHeight = False
        Me.CmOccurCode1.IsGreenEmptyAlways = False
        Me.CmOccurCode1.IsMandatory = False
        Me.CmOccurCode1.Location = New System.Drawing.Point(6, 38)
        Me.CmOccurCode1.Name = "CmOccurCode1"
        Me.CmOccurCode1.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode1.TabIndex = 2
        'TxOccurCode1Date
        Me.TxOccurCode1Date.ExcludeMaskFromValue = False
        Me.TxOccurCode1Date.IsGreenEmptyAlways = False
        Me.TxOccurCode1Date.IsMandatory = False
        Me.TxOccurCode1Date.Location = New System.Drawing.Point(116, 38)
        Me.TxOccurCode1Date.Name = "TxOccurCode1Date"
        Me.TxOccurCode1Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode1Date.TabIndex = 3
        Me.TxOccurCode1Date.Text = "12-30-1899"
        Me.TxOccurCode1Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurCode2
        Me.CmOccurCode2.AllowAddItem = False
        Me.CmOccurCode2.AllowAllProviders = False
        Me.CmOccurCode2.AllowDrop = True
        Me.CmOccurCode2.AllowEditItem = False
        Me.CmOccurCode2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode2.FormattingEnabled = True
        Me.CmOccurCode2.IntegralHeight = False
        Me.CmOccurCode2.IsGreenEmptyAlways = False
        Me.CmOccurCode2.IsMandatory = False
        Me.CmOccurCode2.Location = New System.Drawing.Point(6, 63)
        Me.CmOccurCode2.Name = "CmOccurCode2"
        Me.CmOccurCode2.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode2.TabIndex = 4
        'TxOccurCode2Date
        Me.TxOccurCode2Date.ExcludeMaskFromValue = False
        Me.TxOccurCode2Date.IsGreenEmptyAlways = False
        Me.TxOccurCode2Date.IsMandatory = False
        Me.TxOccurCode2Date.Location = New System.Drawing.Point(116, 63)
        Me.TxOccurCode2Date.Name = "TxOccurCode2Date"
        Me.TxOccurCode2Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode2Date.TabIndex = 5
        Me.TxOccurCode2Date.Text = "12-30-1899"
        Me.TxOccurCode2Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurCode3
        Me.CmOccurCode3.AllowAddItem = False
        Me.CmOccurCode3.AllowAllProviders = False
        Me.CmOccurCode3.AllowDrop = True
        Me.CmOccurCode3.AllowEditItem = False
        Me.CmOccurCode3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode3.FormattingEnabled = True
        Me.CmOccurCode3.IntegralHeight = False
        Me.CmOccurCode3.IsGreenEmptyAlways = False
        Me.CmOccurCode3.IsMandatory = False
        Me.CmOccurCode3.Location = New System.Drawing.Point(6, 88)
        Me.CmOccurCode3.Name = "CmOccurCode3"
        Me.CmOccurCode3.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode3.TabIndex = 6
        'TxOccurCode3Date
        Me.TxOccurCode3Date.ExcludeMaskFromValue = False
        Me.TxOccurCode3Date.IsGreenEmptyAlways = False
        Me.TxOccurCode3Date.IsMandatory = False
        Me.TxOccurCode3Date.Location = New System.Drawing.Point(116, 88)
        Me.TxOccurCode3Date.Name = "TxOccurCode3Date"
        Me.TxOccurCode3Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode3Date.TabIndex = 7
        Me.TxOccurCode3Date.Text = "12-30-1899"
        Me.TxOccurCode3Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurCode4
        Me.CmOccurCode4.AllowAddItem = False
        Me.CmOccurCode4.AllowAllProviders = False
        Me.CmOccurCode4.AllowDrop = True
        Me.CmOccurCode4.AllowEditItem = False
        Me.CmOccurCode4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode4.FormattingEnabled = True
        Me.CmOccurCode4.IntegralHeight = False
        Me.CmOccurCode4.IsGreenEmptyAlways = False
        Me.CmOccurCode4.IsMandatory = False
        Me.CmOccurCode4.Location = New System.Drawing.Point(6, 113)
        Me.CmOccurCode4.Name = "CmOccurCode4"
        Me.CmOccurCode4.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode4.TabIndex = 8
        'TxOccurCode4Date
        Me.TxOccurCode4Date.ExcludeMaskFromValue = False
        Me.TxOccurCode4Date.IsGreenEmptyAlways = False
        Me.TxOccurCode4Date.IsMandatory = False
        Me.TxOccurCode4Date.Location = New System.Drawing.Point(116, 113)
        Me.TxOccurCode4Date.Name = "TxOccurCode4Date"
        Me.TxOccurCode4Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode4Date.TabIndex = 9
        Me.TxOccurCode4Date.Text = "12-30-1899"
        Me.TxOccurCode4Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'GroupBox10
        Me.GroupBox10.Controls.Add(Me.BsLabel53)
        Me.GroupBox10.Controls.Add(Me.BsLabel60)
        Me.GroupBox10.Controls.Add(Me.CmOccurCode5)
        Me.GroupBox10.Controls.Add(Me.TxOccurCode5Date)
        Me.GroupBox10.Controls.Add(Me.CmOccurCode6)
        Me.GroupBox10.Controls.Add(Me.TxOccurCode6Date)
        Me.GroupBox10.Controls.Add(Me.CmOccurCode7)
        Me.GroupBox10.Controls.Add(Me.TxOccurCode7Date)
        Me.GroupBox10.Controls.Add(Me.CmOccurCode8)
        Me.GroupBox10.Controls.Add(Me.TxOccurCode8Date)
        Me.GroupBox10.Location = New System.Drawing.Point(212, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(200, 140)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "31-34 Occurrence b"
        'BsLabel53
        Me.BsLabel53.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel53.Name = "BsLabel53"
        Me.BsLabel53.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel53.TabIndex = 0
        Me.BsLabel53.Text = "Code"
        Me.BsLabel53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel60
        Me.BsLabel60.Location = New System.Drawing.Point(116, 16)
        Me.BsLabel60.Name = "BsLabel60"
        Me.BsLabel60.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel60.TabIndex = 0
        Me.BsLabel60.Text = "Date"
        Me.BsLabel60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOccurCode5
        Me.CmOccurCode5.AllowAddItem = False
        Me.CmOccurCode5.AllowAllProviders = False
        Me.CmOccurCode5.AllowDrop = True
        Me.CmOccurCode5.AllowEditItem = False
        Me.CmOccurCode5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode5.FormattingEnabled = True
        Me.CmOccurCode5.IntegralHeight = False
        Me.CmOccurCode5.IsGreenEmptyAlways = False
        Me.CmOccurCode5.IsMandatory = False
        Me.CmOccurCode5.Location = New System.Drawing.Point(6, 38)
        Me.CmOccurCode5.Name = "CmOccurCode5"
        Me.CmOccurCode5.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode5.TabIndex = 2
        'TxOccurCode5Date
        Me.TxOccurCode5Date.ExcludeMaskFromValue = False
        Me.TxOccurCode5Date.IsGreenEmptyAlways = False
        Me.TxOccurCode5Date.IsMandatory = False
        Me.TxOccurCode5Date.Location = New System.Drawing.Point(116, 38)
        Me.TxOccurCode5Date.Name = "TxOccurCode5Date"
        Me.TxOccurCode5Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode5Date.TabIndex = 3
        Me.TxOccurCode5Date.Text = "12-30-1899"
        Me.TxOccurCode5Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurCode6
        Me.CmOccurCode6.AllowAddItem = False
        Me.CmOccurCode6.AllowAllProviders = False
        Me.CmOccurCode6.AllowDrop = True
        Me.CmOccurCode6.AllowEditItem = False
        Me.CmOccurCode6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode6.FormattingEnabled = True
        Me.CmOccurCode6.IntegralHeight = False
        Me.CmOccurCode6.IsGreenEmptyAlways = False
        Me.CmOccurCode6.IsMandatory = False
        Me.CmOccurCode6.Location = New System.Drawing.Point(6, 63)
        Me.CmOccurCode6.Name = "CmOccurCode6"
        Me.CmOccurCode6.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode6.TabIndex = 4
        'TxOccurCode6Date
        Me.TxOccurCode6Date.ExcludeMaskFromValue = False
        Me.TxOccurCode6Date.IsGreenEmptyAlways = False
        Me.TxOccurCode6Date.IsMandatory = False
        Me.TxOccurCode6Date.Location = New System.Drawing.Point(116, 63)
        Me.TxOccurCode6Date.Name = "TxOccurCode6Date"
        Me.TxOccurCode6Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode6Date.TabIndex = 5
        Me.TxOccurCode6Date.Text = "12-30-1899"
        Me.TxOccurCode6Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurCode7
        Me.CmOccurCode7.AllowAddItem = False
        Me.CmOccurCode7.AllowAllProviders = False
        Me.CmOccurCode7.AllowDrop = True
        Me.CmOccurCode7.AllowEditItem = False
        Me.CmOccurCode7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode7.FormattingEnabled = True
        Me.CmOccurCode7.IntegralHeight = False
        Me.CmOccurCode7.IsGreenEmptyAlways = False
        Me.CmOccurCode7.IsMandatory = False
        Me.CmOccurCode7.Location = New System.Drawing.Point(6, 88)
        Me.CmOccurCode7.Name = "CmOccurCode7"
        Me.CmOccurCode7.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode7.TabIndex = 6
        'TxOccurCode7Date
        Me.TxOccurCode7Date.ExcludeMaskFromValue = False
        Me.TxOccurCode7Date.IsGreenEmptyAlways = False
        Me.TxOccurCode7Date.IsMandatory = False
        Me.TxOccurCode7Date.Location = New System.Drawing.Point(116, 88)
        Me.TxOccurCode7Date.Name = "TxOccurCode7Date"
        Me.TxOccurCode7Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode7Date.TabIndex = 7
        Me.TxOccurCode7Date.Text = "12-30-1899"
        Me.TxOccurCode7Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurCode8
        Me.CmOccurCode8.AllowAddItem = False
        Me.CmOccurCode8.AllowAllProviders = False
        Me.CmOccurCode8.AllowDrop = True
        Me.CmOccurCode8.AllowEditItem = False
        Me.CmOccurCode8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurCode8.FormattingEnabled = True
        Me.CmOccurCode8.IntegralHeight = False
        Me.CmOccurCode8.IsGreenEmptyAlways = False
        Me.CmOccurCode8.IsMandatory = False
        Me.CmOccurCode8.Location = New System.Drawing.Point(6, 113)
        Me.CmOccurCode8.Name = "CmOccurCode8"
        Me.CmOccurCode8.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurCode8.TabIndex = 8
        'TxOccurCode8Date
        Me.TxOccurCode8Date.ExcludeMaskFromValue = False
        Me.TxOccurCode8Date.IsGreenEmptyAlways = False
        Me.TxOccurCode8Date.IsMandatory = False
        Me.TxOccurCode8Date.Location = New System.Drawing.Point(116, 113)
        Me.TxOccurCode8Date.Name = "TxOccurCode8Date"
        Me.TxOccurCode8Date.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurCode8Date.TabIndex = 9
        Me.TxOccurCode8Date.Text = "12-30-1899"
        Me.TxOccurCode8Date.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'GroupBox11
        Me.GroupBox11.Controls.Add(Me.BsLabel63)
        Me.GroupBox11.Controls.Add(Me.BsLabel64)
        Me.GroupBox11.Controls.Add(Me.BsLabel65)
        Me.GroupBox11.Controls.Add(Me.CmOccurSpanCode1)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode1DateFrom)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode1DateTo)
        Me.GroupBox11.Controls.Add(Me.CmOccurSpanCode2)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode2DateFrom)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode2DateTo)
        Me.GroupBox11.Controls.Add(Me.CmOccurSpanCode3)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode3DateFrom)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode3DateTo)
        Me.GroupBox11.Controls.Add(Me.CmOccurSpanCode4)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode4DateFrom)
        Me.GroupBox11.Controls.Add(Me.TxOccurSpanCode4DateTo)
        Me.GroupBox11.Location = New System.Drawing.Point(418, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(276, 140)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "35-36 Occurrence Span"
        'BsLabel63
        Me.BsLabel63.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel63.Name = "BsLabel63"
        Me.BsLabel63.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel63.TabIndex = 0
        Me.BsLabel63.Text = "Code"
        Me.BsLabel63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel64
        Me.BsLabel64.Location = New System.Drawing.Point(116, 16)
        Me.BsLabel64.Name = "BsLabel64"
        Me.BsLabel64.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel64.TabIndex = 0
        Me.BsLabel64.Text = "From"
        Me.BsLabel64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel65
        Me.BsLabel65.Location = New System.Drawing.Point(194, 16)
        Me.BsLabel65.Name = "BsLabel65"
        Me.BsLabel65.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel65.TabIndex = 0
        Me.BsLabel65.Text = "Through"
        Me.BsLabel65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmOccurSpanCode1
        Me.CmOccurSpanCode1.AllowAddItem = False
        Me.CmOccurSpanCode1.AllowAllProviders = False
        Me.CmOccurSpanCode1.AllowDrop = True
        Me.CmOccurSpanCode1.AllowEditItem = False
        Me.CmOccurSpanCode1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurSpanCode1.FormattingEnabled = True
        Me.CmOccurSpanCode1.IntegralHeight = False
        Me.CmOccurSpanCode1.IsGreenEmptyAlways = False
        Me.CmOccurSpanCode1.IsMandatory = False
        Me.CmOccurSpanCode1.Location = New System.Drawing.Point(6, 38)
        Me.CmOccurSpanCode1.Name = "CmOccurSpanCode1"
        Me.CmOccurSpanCode1.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurSpanCode1.TabIndex = 3
        'TxOccurSpanCode1DateFrom
        Me.TxOccurSpanCode1DateFrom.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode1DateFrom.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode1DateFrom.IsMandatory = False
        Me.TxOccurSpanCode1DateFrom.Location = New System.Drawing.Point(116, 38)
        Me.TxOccurSpanCode1DateFrom.Name = "TxOccurSpanCode1DateFrom"
        Me.TxOccurSpanCode1DateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode1DateFrom.TabIndex = 4
        Me.TxOccurSpanCode1DateFrom.Text = "12-30-1899"
        Me.TxOccurSpanCode1DateFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'TxOccurSpanCode1DateTo
        Me.TxOccurSpanCode1DateTo.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode1DateTo.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode1DateTo.IsMandatory = False
        Me.TxOccurSpanCode1DateTo.Location = New System.Drawing.Point(194, 38)
        Me.TxOccurSpanCode1DateTo.Name = "TxOccurSpanCode1DateTo"
        Me.TxOccurSpanCode1DateTo.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode1DateTo.TabIndex = 5
        Me.TxOccurSpanCode1DateTo.Text = "12-30-1899"
        Me.TxOccurSpanCode1DateTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurSpanCode2
        Me.CmOccurSpanCode2.AllowAddItem = False
        Me.CmOccurSpanCode2.AllowAllProviders = False
        Me.CmOccurSpanCode2.AllowDrop = True
        Me.CmOccurSpanCode2.AllowEditItem = False
        Me.CmOccurSpanCode2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurSpanCode2.FormattingEnabled = True
        Me.CmOccurSpanCode2.IntegralHeight = False
        Me.CmOccurSpanCode2.IsGreenEmptyAlways = False
        Me.CmOccurSpanCode2.IsMandatory = False
        Me.CmOccurSpanCode2.Location = New System.Drawing.Point(6, 63)
        Me.CmOccurSpanCode2.Name = "CmOccurSpanCode2"
        Me.CmOccurSpanCode2.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurSpanCode2.TabIndex = 6
        'TxOccurSpanCode2DateFrom
        Me.TxOccurSpanCode2DateFrom.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode2DateFrom.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode2DateFrom.IsMandatory = False
        Me.TxOccurSpanCode2DateFrom.Location = New System.Drawing.Point(116, 63)
        Me.TxOccurSpanCode2DateFrom.Name = "TxOccurSpanCode2DateFrom"
        Me.TxOccurSpanCode2DateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode2DateFrom.TabIndex = 7
        Me.TxOccurSpanCode2DateFrom.Text = "12-30-1899"
        Me.TxOccurSpanCode2DateFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'TxOccurSpanCode2DateTo
        Me.TxOccurSpanCode2DateTo.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode2DateTo.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode2DateTo.IsMandatory = False
        Me.TxOccurSpanCode2DateTo.Location = New System.Drawing.Point(194, 63)
        Me.TxOccurSpanCode2DateTo.Name = "TxOccurSpanCode2DateTo"
        Me.TxOccurSpanCode2DateTo.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode2DateTo.TabIndex = 8
        Me.TxOccurSpanCode2DateTo.Text = "12-30-1899"
        Me.TxOccurSpanCode2DateTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurSpanCode3
        Me.CmOccurSpanCode3.AllowAddItem = False
        Me.CmOccurSpanCode3.AllowAllProviders = False
        Me.CmOccurSpanCode3.AllowDrop = True
        Me.CmOccurSpanCode3.AllowEditItem = False
        Me.CmOccurSpanCode3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurSpanCode3.FormattingEnabled = True
        Me.CmOccurSpanCode3.IntegralHeight = False
        Me.CmOccurSpanCode3.IsGreenEmptyAlways = False
        Me.CmOccurSpanCode3.IsMandatory = False
        Me.CmOccurSpanCode3.Location = New System.Drawing.Point(6, 88)
        Me.CmOccurSpanCode3.Name = "CmOccurSpanCode3"
        Me.CmOccurSpanCode3.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurSpanCode3.TabIndex = 9
        'TxOccurSpanCode3DateFrom
        Me.TxOccurSpanCode3DateFrom.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode3DateFrom.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode3DateFrom.IsMandatory = False
        Me.TxOccurSpanCode3DateFrom.Location = New System.Drawing.Point(116, 88)
        Me.TxOccurSpanCode3DateFrom.Name = "TxOccurSpanCode3DateFrom"
        Me.TxOccurSpanCode3DateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode3DateFrom.TabIndex = 10
        Me.TxOccurSpanCode3DateFrom.Text = "12-30-1899"
        Me.TxOccurSpanCode3DateFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'TxOccurSpanCode3DateTo
        Me.TxOccurSpanCode3DateTo.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode3DateTo.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode3DateTo.IsMandatory = False
        Me.TxOccurSpanCode3DateTo.Location = New System.Drawing.Point(194, 88)
        Me.TxOccurSpanCode3DateTo.Name = "TxOccurSpanCode3DateTo"
        Me.TxOccurSpanCode3DateTo.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode3DateTo.TabIndex = 11
        Me.TxOccurSpanCode3DateTo.Text = "12-30-1899"
        Me.TxOccurSpanCode3DateTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'CmOccurSpanCode4
        Me.CmOccurSpanCode4.AllowAddItem = False
        Me.CmOccurSpanCode4.AllowAllProviders = False
        Me.CmOccurSpanCode4.AllowDrop = True
        Me.CmOccurSpanCode4.AllowEditItem = False
        Me.CmOccurSpanCode4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOccurSpanCode4.FormattingEnabled = True
        Me.CmOccurSpanCode4.IntegralHeight = False
        Me.CmOccurSpanCode4.IsGreenEmptyAlways = False
        Me.CmOccurSpanCode4.IsMandatory = False
        Me.CmOccurSpanCode4.Location = New System.Drawing.Point(6, 113)
        Me.CmOccurSpanCode4.Name = "CmOccurSpanCode4"
        Me.CmOccurSpanCode4.Size = New System.Drawing.Size(104, 21)
        Me.CmOccurSpanCode4.TabIndex = 12
        'TxOccurSpanCode4DateFrom
        Me.TxOccurSpanCode4DateFrom.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode4DateFrom.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode4DateFrom.IsMandatory = False
        Me.TxOccurSpanCode4DateFrom.Location = New System.Drawing.Point(116, 113)
        Me.TxOccurSpanCode4DateFrom.Name = "TxOccurSpanCode4DateFrom"
        Me.TxOccurSpanCode4DateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode4DateFrom.TabIndex = 13
        Me.TxOccurSpanCode4DateFrom.Text = "12-30-1899"
        Me.TxOccurSpanCode4DateFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'TxOccurSpanCode4DateTo
        Me.TxOccurSpanCode4DateTo.ExcludeMaskFromValue = False
        Me.TxOccurSpanCode4DateTo.IsGreenEmptyAlways = False
        Me.TxOccurSpanCode4DateTo.IsMandatory = False
        Me.TxOccurSpanCode4DateTo.Location = New System.Drawing.Point(194, 113)
        Me.TxOccurSpanCode4DateTo.Name = "TxOccurSpanCode4DateTo"
        Me.TxOccurSpanCode4DateTo.Size = New System.Drawing.Size(70, 20)
        Me.TxOccurSpanCode4DateTo.TabIndex = 14
        Me.TxOccurSpanCode4DateTo.Text = "12-30-1899"
        Me.TxOccurSpanCode4DateTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        'GroupBox12
        Me.GroupBox12.Controls.Add(Me.BsLabel67)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode18)
        Me.GroupBox12.Controls.Add(Me.BsLabel74)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode19)
        Me.GroupBox12.Controls.Add(Me.BsLabel78)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode20)
        Me.GroupBox12.Controls.Add(Me.BsLabel71)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode21)
        Me.GroupBox12.Controls.Add(Me.BsLabel69)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode22)
        Me.GroupBox12.Controls.Add(Me.BsLabel76)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode23)
        Me.GroupBox12.Controls.Add(Me.BsLabel70)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode24)
        Me.GroupBox12.Controls.Add(Me.BsLabel73)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode25)
        Me.GroupBox12.Controls.Add(Me.BsLabel77)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode26)
        Me.GroupBox12.Controls.Add(Me.BsLabel72)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode27)
        Me.GroupBox12.Controls.Add(Me.BsLabel68)
        Me.GroupBox12.Controls.Add(Me.CmPatCondCode28)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(250, 176)
        Me.GroupBox12.TabIndex = 0
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "18-28 Condition Codes"
        'BsLabel67
        Me.BsLabel67.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel67.Name = "BsLabel67"
        Me.BsLabel67.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel67.TabIndex = 0
        Me.BsLabel67.Text = "18"
        Me.BsLabel67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode18
        Me.CmPatCondCode18.AllowAddItem = False
        Me.CmPatCondCode18.AllowAllProviders = False
        Me.CmPatCondCode18.AllowDrop = True
        Me.CmPatCondCode18.AllowEditItem = False
        Me.CmPatCondCode18.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode18.FormattingEnabled = True
        Me.CmPatCondCode18.IntegralHeight = False
        Me.CmPatCondCode18.IsGreenEmptyAlways = False
        Me.CmPatCondCode18.IsMandatory = False
        Me.CmPatCondCode18.Location = New System.Drawing.Point(32, 16)
        Me.CmPatCondCode18.Name = "CmPatCondCode18"
        Me.CmPatCondCode18.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode18.TabIndex = 1
        'BsLabel74
        Me.BsLabel74.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel74.Name = "BsLabel74"
        Me.BsLabel74.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel74.TabIndex = 0
        Me.BsLabel74.Text = "19"
        Me.BsLabel74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode19
        Me.CmPatCondCode19.AllowAddItem = False
        Me.CmPatCondCode19.AllowAllProviders = False
        Me.CmPatCondCode19.AllowDrop = True
        Me.CmPatCondCode19.AllowEditItem = False
        Me.CmPatCondCode19.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode19.FormattingEnabled = True
        Me.CmPatCondCode19.IntegralHeight = False
        Me.CmPatCondCode19.IsGreenEmptyAlways = False
        Me.CmPatCondCode19.IsMandatory = False
        Me.CmPatCondCode19.Location = New System.Drawing.Point(32, 41)
        Me.CmPatCondCode19.Name = "CmPatCondCode19"
        Me.CmPatCondCode19.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode19.TabIndex = 3
        'BsLabel78
        Me.BsLabel78.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel78.Name = "BsLabel78"
        Me.BsLabel78.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel78.TabIndex = 0
        Me.BsLabel78.Text = "20"
        Me.BsLabel78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode20
        Me.CmPatCondCode20.AllowAddItem = False
        Me.CmPatCondCode20.AllowAllProviders = False
        Me.CmPatCondCode20.AllowDrop = True
        Me.CmPatCondCode20.AllowEditItem = False
        Me.CmPatCondCode20.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode20.FormattingEnabled = True
        Me.CmPatCondCode20.IntegralHeight = False
        Me.CmPatCondCode20.IsGreenEmptyAlways = False
        Me.CmPatCondCode20.IsMandatory = False
        Me.CmPatCondCode20.Location = New System.Drawing.Point(32, 66)
        Me.CmPatCondCode20.Name = "CmPatCondCode20"
        Me.CmPatCondCode20.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode20.TabIndex = 5
        'BsLabel71
        Me.BsLabel71.Location = New System.Drawing.Point(6, 91)
        Me.BsLabel71.Name = "BsLabel71"
        Me.BsLabel71.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel71.TabIndex = 0
        Me.BsLabel71.Text = "21"
        Me.BsLabel71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode21
        Me.CmPatCondCode21.AllowAddItem = False
        Me.CmPatCondCode21.AllowAllProviders = False
        Me.CmPatCondCode21.AllowDrop = True
        Me.CmPatCondCode21.AllowEditItem = False
        Me.CmPatCondCode21.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode21.FormattingEnabled = True
        Me.CmPatCondCode21.IntegralHeight = False
        Me.CmPatCondCode21.IsGreenEmptyAlways = False
        Me.CmPatCondCode21.IsMandatory = False
        Me.CmPatCondCode21.Location = New System.Drawing.Point(32, 91)
        Me.CmPatCondCode21.Name = "CmPatCondCode21"
        Me.CmPatCondCode21.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode21.TabIndex = 7
        'BsLabel69
        Me.BsLabel69.Location = New System.Drawing.Point(6, 116)
        Me.BsLabel69.Name = "BsLabel69"
        Me.BsLabel69.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel69.TabIndex = 0
        Me.BsLabel69.Text = "22"
        Me.BsLabel69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode22
        Me.CmPatCondCode22.AllowAddItem = False
        Me.CmPatCondCode22.AllowAllProviders = False
        Me.CmPatCondCode22.AllowDrop = True
        Me.CmPatCondCode22.AllowEditItem = False
        Me.CmPatCondCode22.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode22.FormattingEnabled = True
        Me.CmPatCondCode22.IntegralHeight = False
        Me.CmPatCondCode22.IsGreenEmptyAlways = False
        Me.CmPatCondCode22.IsMandatory = False
        Me.CmPatCondCode22.Location = New System.Drawing.Point(32, 116)
        Me.CmPatCondCode22.Name = "CmPatCondCode22"
        Me.CmPatCondCode22.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode22.TabIndex = 9
        'BsLabel76
        Me.BsLabel76.Location = New System.Drawing.Point(6, 141)
        Me.BsLabel76.Name = "BsLabel76"
        Me.BsLabel76.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel76.TabIndex = 0
        Me.BsLabel76.Text = "23"
        Me.BsLabel76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode23
        Me.CmPatCondCode23.AllowAddItem = False
        Me.CmPatCondCode23.AllowAllProviders = False
        Me.CmPatCondCode23.AllowDrop = True
        Me.CmPatCondCode23.AllowEditItem = False
        Me.CmPatCondCode23.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode23.FormattingEnabled = True
        Me.CmPatCondCode23.IntegralHeight = False
        Me.CmPatCondCode23.IsGreenEmptyAlways = False
        Me.CmPatCondCode23.IsMandatory = False
        Me.CmPatCondCode23.Location = New System.Drawing.Point(32, 141)
        Me.CmPatCondCode23.Name = "CmPatCondCode23"
        Me.CmPatCondCode23.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode23.TabIndex = 11
        'BsLabel70
        Me.BsLabel70.Location = New System.Drawing.Point(128, 16)
        Me.BsLabel70.Name = "BsLabel70"
        Me.BsLabel70.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel70.TabIndex = 0
        Me.BsLabel70.Text = "24"
        Me.BsLabel70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode24
        Me.CmPatCondCode24.AllowAddItem = False
        Me.CmPatCondCode24.AllowAllProviders = False
        Me.CmPatCondCode24.AllowDrop = True
        Me.CmPatCondCode24.AllowEditItem = False
        Me.CmPatCondCode24.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode24.FormattingEnabled = True
        Me.CmPatCondCode24.IntegralHeight = False
        Me.CmPatCondCode24.IsGreenEmptyAlways = False
        Me.CmPatCondCode24.IsMandatory = False
        Me.CmPatCondCode24.Location = New System.Drawing.Point(154, 16)
        Me.CmPatCondCode24.Name = "CmPatCondCode24"
        Me.CmPatCondCode24.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode24.TabIndex = 13
        'BsLabel73
        Me.BsLabel73.Location = New System.Drawing.Point(128, 41)
        Me.BsLabel73.Name = "BsLabel73"
        Me.BsLabel73.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel73.TabIndex = 0
        Me.BsLabel73.Text = "25"
        Me.BsLabel73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode25
        Me.CmPatCondCode25.AllowAddItem = False
        Me.CmPatCondCode25.AllowAllProviders = False
        Me.CmPatCondCode25.AllowDrop = True
        Me.CmPatCondCode25.AllowEditItem = False
        Me.CmPatCondCode25.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode25.FormattingEnabled = True
        Me.CmPatCondCode25.IntegralHeight = False
        Me.CmPatCondCode25.IsGreenEmptyAlways = False
        Me.CmPatCondCode25.IsMandatory = False
        Me.CmPatCondCode25.Location = New System.Drawing.Point(154, 41)
        Me.CmPatCondCode25.Name = "CmPatCondCode25"
        Me.CmPatCondCode25.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode25.TabIndex = 15
        'BsLabel77
        Me.BsLabel77.Location = New System.Drawing.Point(128, 66)
        Me.BsLabel77.Name = "BsLabel77"
        Me.BsLabel77.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel77.TabIndex = 0
        Me.BsLabel77.Text = "26"
        Me.BsLabel77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode26
        Me.CmPatCondCode26.AllowAddItem = False
        Me.CmPatCondCode26.AllowAllProviders = False
        Me.CmPatCondCode26.AllowDrop = True
        Me.CmPatCondCode26.AllowEditItem = False
        Me.CmPatCondCode26.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode26.FormattingEnabled = True
        Me.CmPatCondCode26.IntegralHeight = False
        Me.CmPatCondCode26.IsGreenEmptyAlways = False
        Me.CmPatCondCode26.IsMandatory = False
        Me.CmPatCondCode26.Location = New System.Drawing.Point(154, 66)
        Me.CmPatCondCode26.Name = "CmPatCondCode26"
        Me.CmPatCondCode26.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode26.TabIndex = 17
        'BsLabel72
        Me.BsLabel72.Location = New System.Drawing.Point(128, 91)
        Me.BsLabel72.Name = "BsLabel72"
        Me.BsLabel72.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel72.TabIndex = 0
        Me.BsLabel72.Text = "27"
        Me.BsLabel72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode27
        Me.CmPatCondCode27.AllowAddItem = False
        Me.CmPatCondCode27.AllowAllProviders = False
        Me.CmPatCondCode27.AllowDrop = True
        Me.CmPatCondCode27.AllowEditItem = False
        Me.CmPatCondCode27.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode27.FormattingEnabled = True
        Me.CmPatCondCode27.IntegralHeight = False
        Me.CmPatCondCode27.IsGreenEmptyAlways = False
        Me.CmPatCondCode27.IsMandatory = False
        Me.CmPatCondCode27.Location = New System.Drawing.Point(154, 91)
        Me.CmPatCondCode27.Name = "CmPatCondCode27"
        Me.CmPatCondCode27.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode27.TabIndex = 19
        'BsLabel68
        Me.BsLabel68.Location = New System.Drawing.Point(128, 116)
        Me.BsLabel68.Name = "BsLabel68"
        Me.BsLabel68.Size = New System.Drawing.Size(24, 20)
        Me.BsLabel68.TabIndex = 0
        Me.BsLabel68.Text = "28"
        Me.BsLabel68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmPatCondCode28
        Me.CmPatCondCode28.AllowAddItem = False
        Me.CmPatCondCode28.AllowAllProviders = False
        Me.CmPatCondCode28.AllowDrop = True
        Me.CmPatCondCode28.AllowEditItem = False
        Me.CmPatCondCode28.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatCondCode28.FormattingEnabled = True
        Me.CmPatCondCode28.IntegralHeight = False
        Me.CmPatCondCode28.IsGreenEmptyAlways = False
        Me.CmPatCondCode28.IsMandatory = False
        Me.CmPatCondCode28.Location = New System.Drawing.Point(154, 116)
        Me.CmPatCondCode28.Name = "CmPatCondCode28"
        Me.CmPatCondCode28.Size = New System.Drawing.Size(86, 21)
        Me.CmPatCondCode28.TabIndex = 21
        'GroupBox16
        Me.GroupBox16.Controls.Add(Me.BsLabel23)
        Me.GroupBox16.Controls.Add(Me.BsLabel26)
        Me.GroupBox16.Controls.Add(Me.BsLabel97)
        Me.GroupBox16.Controls.Add(Me.CmUBCodesQualifierA)
        Me.GroupBox16.Controls.Add(Me.TxUBCodeQA1)
        Me.GroupBox16.Controls.Add(Me.BsLabel96)
        Me.GroupBox16.Controls.Add(Me.CmUBCodesQualifierB)
        Me.GroupBox16.Controls.Add(Me.TxUBCodeQB1)
        Me.GroupBox16.Controls.Add(Me.BsLabel95)
        Me.GroupBox16.Controls.Add(Me.CmUBCodesQualifierC)
        Me.GroupBox16.Controls.Add(Me.TxUBCodeQC1)
        Me.GroupBox16.Controls.Add(Me.BsLabel98)
        Me.GroupBox16.Controls.Add(Me.CmUBCodesQualifierD)
        Me.GroupBox16.Controls.Add(Me.TxUBCodeQD1)
        Me.GroupBox16.Location = New System.Drawing.Point(262, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(220, 140)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "81 Code-Code"
        'BsLabel23
        Me.BsLabel23.Location = New System.Drawing.Point(24, 16)
        Me.BsLabel23.Name = "BsLabel23"
        Me.BsLabel23.Size = New System.Drawing.Size(45, 20)
        Me.BsLabel23.TabIndex = 0
        Me.BsLabel23.Text = "Qual."
        Me.BsLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel26
        Me.BsLabel26.Location = New System.Drawing.Point(74, 16)
        Me.BsLabel26.Name = "BsLabel26"
        Me.BsLabel26.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel26.TabIndex = 0
        Me.BsLabel26.Text = "Code"
        Me.BsLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BsLabel97
        Me.BsLabel97.Location = New System.Drawing.Point(6, 38)
        Me.BsLabel97.Name = "BsLabel97"
        Me.BsLabel97.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel97.TabIndex = 0
        Me.BsLabel97.Text = "A"
        Me.BsLabel97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmUBCodesQualifierA
        Me.CmUBCodesQualifierA.AllowAddItem = False
        Me.CmUBCodesQualifierA.AllowAllProviders = False
        Me.CmUBCodesQualifierA.AllowDrop = True
        Me.CmUBCodesQualifierA.AllowEditItem = False
        Me.CmUBCodesQualifierA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBCodesQualifierA.FormattingEnabled = True
        Me.CmUBCodesQualifierA.IntegralHeight = False
        Me.CmUBCodesQualifierA.IsGreenEmptyAlways = False
        Me.CmUBCodesQualifierA.IsMandatory = False
        Me.CmUBCodesQualifierA.Location = New System.Drawing.Point(24, 38)
        Me.CmUBCodesQualifierA.Name = "CmUBCodesQualifierA"
        Me.CmUBCodesQualifierA.Size = New System.Drawing.Size(45, 21)
        Me.CmUBCodesQualifierA.TabIndex = 3
        'TxUBCodeQA1
        Me.TxUBCodeQA1.IsGreenEmptyAlways = False
        Me.TxUBCodeQA1.IsMandatory = False
        Me.TxUBCodeQA1.Location = New System.Drawing.Point(74, 38)
        Me.TxUBCodeQA1.Name = "TxUBCodeQA1"
        Me.TxUBCodeQA1.Size = New System.Drawing.Size(136, 20)
        Me.TxUBCodeQA1.TabIndex = 4
        'BsLabel96
        Me.BsLabel96.Location = New System.Drawing.Point(6, 63)
        Me.BsLabel96.Name = "BsLabel96"
        Me.BsLabel96.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel96.TabIndex = 0
        Me.BsLabel96.Text = "B"
        Me.BsLabel96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmUBCodesQualifierB
        Me.CmUBCodesQualifierB.AllowAddItem = False
        Me.CmUBCodesQualifierB.AllowAllProviders = False
        Me.CmUBCodesQualifierB.AllowDrop = True
        Me.CmUBCodesQualifierB.AllowEditItem = False
        Me.CmUBCodesQualifierB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBCodesQualifierB.FormattingEnabled = True
        Me.CmUBCodesQualifierB.IntegralHeight = False
        Me.CmUBCodesQualifierB.IsGreenEmptyAlways = False
        Me.CmUBCodesQualifierB.IsMandatory = False
        Me.CmUBCodesQualifierB.Location = New System.Drawing.Point(24, 63)
        Me.CmUBCodesQualifierB.Name = "CmUBCodesQualifierB"
        Me.CmUBCodesQualifierB.Size = New System.Drawing.Size(45, 21)
        Me.CmUBCodesQualifierB.TabIndex = 6
        'TxUBCodeQB1
        Me.TxUBCodeQB1.IsGreenEmptyAlways = False
        Me.TxUBCodeQB1.IsMandatory = False
        Me.TxUBCodeQB1.Location = New System.Drawing.Point(74, 63)
        Me.TxUBCodeQB1.Name = "TxUBCodeQB1"
        Me.TxUBCodeQB1.Size = New System.Drawing.Size(136, 20)
        Me.TxUBCodeQB1.TabIndex = 7
        'BsLabel95
        Me.BsLabel95.Location = New System.Drawing.Point(6, 88)
        Me.BsLabel95.Name = "BsLabel95"
        Me.BsLabel95.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel95.TabIndex = 0
        Me.BsLabel95.Text = "C"
        Me.BsLabel95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmUBCodesQualifierC
        Me.CmUBCodesQualifierC.AllowAddItem = False
        Me.CmUBCodesQualifierC.AllowAllProviders = False
        Me.CmUBCodesQualifierC.AllowDrop = True
        Me.CmUBCodesQualifierC.AllowEditItem = False
        Me.CmUBCodesQualifierC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBCodesQualifierC.FormattingEnabled = True
        Me.CmUBCodesQualifierC.IntegralHeight = False
        Me.CmUBCodesQualifierC.IsGreenEmptyAlways = False
        Me.CmUBCodesQualifierC.IsMandatory = False
        Me.CmUBCodesQualifierC.Location = New System.Drawing.Point(24, 88)
        Me.CmUBCodesQualifierC.Name = "CmUBCodesQualifierC"
        Me.CmUBCodesQualifierC.Size = New System.Drawing.Size(45, 21)
        Me.CmUBCodesQualifierC.TabIndex = 9
        'TxUBCodeQC1
        Me.TxUBCodeQC1.IsGreenEmptyAlways = False
        Me.TxUBCodeQC1.IsMandatory = False
        Me.TxUBCodeQC1.Location = New System.Drawing.Point(74, 88)
        Me.TxUBCodeQC1.Name = "TxUBCodeQC1"
        Me.TxUBCodeQC1.Size = New System.Drawing.Size(136, 20)
        Me.TxUBCodeQC1.TabIndex = 10
        'BsLabel98
        Me.BsLabel98.Location = New System.Drawing.Point(6, 113)
        Me.BsLabel98.Name = "BsLabel98"
        Me.BsLabel98.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel98.TabIndex = 0
        Me.BsLabel98.Text = "D"
        Me.BsLabel98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmUBCodesQualifierD
        Me.CmUBCodesQualifierD.AllowAddItem = False
        Me.CmUBCodesQualifierD.AllowAllProviders = False
        Me.CmUBCodesQualifierD.AllowDrop = True
        Me.CmUBCodesQualifierD.AllowEditItem = False
        Me.CmUBCodesQualifierD.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBCodesQualifierD.FormattingEnabled = True
        Me.CmUBCodesQualifierD.IntegralHeight = False
        Me.CmUBCodesQualifierD.IsGreenEmptyAlways = False
        Me.CmUBCodesQualifierD.IsMandatory = False
        Me.CmUBCodesQualifierD.Location = New System.Drawing.Point(24, 113)
        Me.CmUBCodesQualifierD.Name = "CmUBCodesQualifierD"
        Me.CmUBCodesQualifierD.Size = New System.Drawing.Size(45, 21)
        Me.CmUBCodesQualifierD.TabIndex = 12
        'TxUBCodeQD1
        Me.TxUBCodeQD1.IsGreenEmptyAlways = False
        Me.TxUBCodeQD1.IsMandatory = False
        Me.TxUBCodeQD1.Location = New System.Drawing.Point(74, 113)
        Me.TxUBCodeQD1.Name = "TxUBCodeQD1"
        Me.TxUBCodeQD1.Size = New System.Drawing.Size(136, 20)
        Me.TxUBCodeQD1.TabIndex = 13
        'GroupBox15
        Me.GroupBox15.Controls.Add(Me.BsLabel92)
        Me.GroupBox15.Controls.Add(Me.TxDCNPri)
        Me.GroupBox15.Controls.Add(Me.BsLabel93)
        Me.GroupBox15.Controls.Add(Me.TxDCNSec)
        Me.GroupBox15.Controls.Add(Me.BsLabel94)
        Me.GroupBox15.Controls.Add(Me.TxDCNTer)
        Me.GroupBox15.Location = New System.Drawing.Point(488, 6)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(220, 96)
        Me.GroupBox15.TabIndex = 2
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "64 Document Control #"
        'BsLabel92
        Me.BsLabel92.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel92.Name = "BsLabel92"
        Me.BsLabel92.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel92.TabIndex = 0
        Me.BsLabel92.Text = "A"
        Me.BsLabel92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxDCNPri
        Me.TxDCNPri.IsGreenEmptyAlways = False
        Me.TxDCNPri.IsMandatory = False
        Me.TxDCNPri.Location = New System.Drawing.Point(24, 16)
        Me.TxDCNPri.MaxLength = 50
        Me.TxDCNPri.Name = "TxDCNPri"
        Me.TxDCNPri.Size = New System.Drawing.Size(186, 20)
        Me.TxDCNPri.TabIndex = 1
        'BsLabel93
        Me.BsLabel93.Location = New System.Drawing.Point(6, 41)
        Me.BsLabel93.Name = "BsLabel93"
        Me.BsLabel93.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel93.TabIndex = 0
        Me.BsLabel93.Text = "B"
        Me.BsLabel93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxDCNSec
        Me.TxDCNSec.IsGreenEmptyAlways = False
        Me.TxDCNSec.IsMandatory = False
        Me.TxDCNSec.Location = New System.Drawing.Point(24, 41)
        Me.TxDCNSec.MaxLength = 50
        Me.TxDCNSec.Name = "TxDCNSec"
        Me.TxDCNSec.Size = New System.Drawing.Size(186, 20)
        Me.TxDCNSec.TabIndex = 3
        'BsLabel94
        Me.BsLabel94.Location = New System.Drawing.Point(6, 66)
        Me.BsLabel94.Name = "BsLabel94"
        Me.BsLabel94.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel94.TabIndex = 0
        Me.BsLabel94.Text = "C"
        Me.BsLabel94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxDCNTer
        Me.TxDCNTer.IsGreenEmptyAlways = False
        Me.TxDCNTer.IsMandatory = False
        Me.TxDCNTer.Location = New System.Drawing.Point(24, 66)
        Me.TxDCNTer.MaxLength = 50
        Me.TxDCNTer.Name = "TxDCNTer"
        Me.TxDCNTer.Size = New System.Drawing.Size(186, 20)
        Me.TxDCNTer.TabIndex = 5
        'GroupBox17
        Me.GroupBox17.Controls.Add(Me.BsLabel45)
        Me.GroupBox17.Controls.Add(Me.TxRemarks)
        Me.GroupBox17.Controls.Add(Me.BsLabel89)
        Me.GroupBox17.Controls.Add(Me.TxPCCNRef)
        Me.GroupBox17.Location = New System.Drawing.Point(714, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(240, 140)
        Me.GroupBox17.TabIndex = 3
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "80 Remarks"
        'BsLabel45
        Me.BsLabel45.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel45.Name = "BsLabel45"
        Me.BsLabel45.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel45.TabIndex = 0
        Me.BsLabel45.Text = "Remarks"
        Me.BsLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxRemarks
        Me.TxRemarks.IsGreenEmptyAlways = False
        Me.TxRemarks.IsMandatory = False
        Me.TxRemarks.Location = New System.Drawing.Point(6, 38)
        Me.TxRemarks.MaxLength = 3000
        Me.TxRemarks.Multiline = True
        Me.TxRemarks.Name = "TxRemarks"
        Me.TxRemarks.Size = New System.Drawing.Size(228, 64)
        Me.TxRemarks.TabIndex = 1
        'BsLabel89
        Me.BsLabel89.Location = New System.Drawing.Point(6, 110)
        Me.BsLabel89.Name = "BsLabel89"
        Me.BsLabel89.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel89.TabIndex = 0
        Me.BsLabel89.Text = "PCCN Ref"
        Me.BsLabel89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxPCCNRef
        Me.TxPCCNRef.IsGreenEmptyAlways = False
        Me.TxPCCNRef.IsMandatory = False
        Me.TxPCCNRef.Location = New System.Drawing.Point(70, 110)
        Me.TxPCCNRef.MaxLength = 50
        Me.TxPCCNRef.Name = "TxPCCNRef"
        Me.TxPCCNRef.Size = New System.Drawing.Size(164, 20)
        Me.TxPCCNRef.TabIndex = 3
        'BtRepClaim
        Me.BtRepClaim.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRepClaim.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRepClaim.Hint = ""
        Me.BtRepClaim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRepClaim.Location = New System.Drawing.Point(6, 566)
        Me.BtRepClaim.Name = "BtRepClaim"
        Me.BtRepClaim.Size = New System.Drawing.Size(110, 25)
        Me.BtRepClaim.TabIndex = 7
        Me.BtRepClaim.Text = "&Repeat Claim"
        Me.BtRepClaim.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtPaynAdj
        Me.BtPaynAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPaynAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPaynAdj.Hint = ""
        Me.BtPaynAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPaynAdj.Location = New System.Drawing.Point(122, 566)
        Me.BtPaynAdj.Name = "BtPaynAdj"
        Me.BtPaynAdj.Size = New System.Drawing.Size(90, 25)
        Me.BtPaynAdj.TabIndex = 8
        Me.BtPaynAdj.Text = "Pay && Ad&j"
        Me.BtPaynAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtPrint
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(218, 566)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 9
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LbTotalCharge
        Me.LbTotalCharge.Location = New System.Drawing.Point(420, 569)
        Me.LbTotalCharge.Name = "LbTotalCharge"
        Me.LbTotalCharge.Size = New System.Drawing.Size(80, 20)
        Me.LbTotalCharge.TabIndex = 0
        Me.LbTotalCharge.Text = "Total Charge :"
        Me.LbTotalCharge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxTotalCharge
        Me.TxTotalCharge.IsGreenEmptyAlways = False
        Me.TxTotalCharge.IsMandatory = False
        Me.TxTotalCharge.Location = New System.Drawing.Point(504, 567)
        Me.TxTotalCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.Size = New System.Drawing.Size(100, 23)
        Me.TxTotalCharge.TabIndex = 11
        Me.TxTotalCharge.ReadOnly = True
        Me.TxTotalCharge.TabStop = False
        Me.TxTotalCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'BtSaveAdd
        Me.BtSaveAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSaveAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveAdd.Hint = ""
        Me.BtSaveAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveAdd.Location = New System.Drawing.Point(678, 566)
        Me.BtSaveAdd.Name = "BtSaveAdd"
        Me.BtSaveAdd.Size = New System.Drawing.Size(100, 25)
        Me.BtSaveAdd.TabIndex = 12
        Me.BtSaveAdd.Text = "Save && &Add"
        Me.BtSaveAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtSave
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(784, 566)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 13
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtCancel
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(880, 566)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 14
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'FrClaimUB04Edit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 598)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.TabUB04)
        Me.Controls.Add(Me.BtRepClaim)
        Me.Controls.Add(Me.BtPaynAdj)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.LbTotalCharge)
        Me.Controls.Add(Me.TxTotalCharge)
        Me.Controls.Add(Me.BtSaveAdd)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrClaimUB04Edit"
        Me.Text = "Edit Claims Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabUB04.ResumeLayout(False)
        Me.TbDiagnos.ResumeLayout(False)
        Me.TbDiagnos.PerformLayout()
        Me.tbOtherICD9DX.ResumeLayout(False)
        Me.tbOtherICD9DX.PerformLayout()
        Me.TbProcedures.ResumeLayout(False)
        Me.TbProcedures.PerformLayout()
        Me.TbOtherProcedures.ResumeLayout(False)
        Me.TbOtherProcedures.PerformLayout()
        Me.Occurrence.ResumeLayout(False)
        Me.Occurrence.PerformLayout()
        Me.TbCondCodes.ResumeLayout(False)
        Me.TbCondCodes.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        CType(Me.GridTransact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
