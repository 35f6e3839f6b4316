<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInsuranceOptions
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrInsuranceOptions))
    Me.ChIsNotPrintInsuredAddress = New RalmeVio.BsCheckBox()
    Me.ChIsNotPrintInsuredInfo = New RalmeVio.BsCheckBox()
    Me.ChDontPrintRendProv = New RalmeVio.BsCheckBox()
    Me.ChDontPrintFacility = New RalmeVio.BsCheckBox()
    Me.ChIsSV1POS = New RalmeVio.BsCheckBox()
    Me.TxBox26 = New System.Windows.Forms.TextBox()
    Me.ChIsBox26 = New RalmeVio.BsCheckBox()
    Me.ChIsPrintPatientInBox32 = New RalmeVio.BsCheckBox()
    Me.ChIsPrintPrimaryInBox11 = New RalmeVio.BsCheckBox()
    Me.ChIsTopNameAddressBlank = New RalmeVio.BsCheckBox()
    Me.ChIsSecAddress = New RalmeVio.BsCheckBox()
    Me.ChIsNOTIncludeSBR = New System.Windows.Forms.CheckBox()
    Me.ChIsRemoveSlash = New RalmeVio.BsCheckBox()
    Me.ChPutRendProvInSrvLine = New RalmeVio.BsCheckBox()
    Me.ChPrintTaxonomy = New RalmeVio.BsCheckBox()
    Me.ChPrintNDC24d = New RalmeVio.BsCheckBox()
    Me.TxStartClaimIdWith = New System.Windows.Forms.TextBox()
    Me.ChStartClaimIdWith = New RalmeVio.BsCheckBox()
    Me.ChRefID23 = New RalmeVio.BsCheckBox()
    Me.ChTaxonomy = New RalmeVio.BsCheckBox()
    Me.Ch11BrancesBlank = New RalmeVio.BsCheckBox()
    Me.ChIsPrintSec = New RalmeVio.BsCheckBox()
    Me.BsLabel2 = New RalmeVio.BsLabel()
    Me.CmUBRev1 = New RalmeVio.spCmbUBRevs()
    Me.ChPrintTaxID = New RalmeVio.BsCheckBox()
    Me.Ch11Blank = New RalmeVio.BsCheckBox()
    Me.ChYearFormat = New RalmeVio.BsCheckBox()
    Me.ChIsNot24J = New RalmeVio.BsCheckBox()
    Me.ChIsPaym1500 = New RalmeVio.BsCheckBox()
    Me.ChIsBlank31 = New RalmeVio.BsCheckBox()
    Me.ChOnly1Pt = New RalmeVio.BsCheckBox()
    Me.CmModifier1 = New RalmeVio.spCmbModifier()
    Me.BsLabel5 = New RalmeVio.BsLabel()
    Me.BtSave = New RalmeVio.bsBtSave()
    Me.BtCancel = New RalmeVio.bsBtCancel()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.TabControl1 = New System.Windows.Forms.TabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.ChPrintYinBOX27 = New RalmeVio.BsCheckBox()
    Me.ChIsPrintSSN = New RalmeVio.BsCheckBox()
    Me.ChPrintTaxonomy33B = New RalmeVio.BsCheckBox()
    Me.ChPrintTaxonomy32B = New RalmeVio.BsCheckBox()
    Me.ChDontPrintDecimalPointInDx = New RalmeVio.BsCheckBox()
    Me.ChPrintTaxonomyIn24J = New RalmeVio.BsCheckBox()
    Me.ChUseInsurIDTypeForSBR09 = New RalmeVio.BsCheckBox()
    Me.CmModifier2 = New RalmeVio.spCmbModifier()
    Me.ChIsNOTPrintProviderBox31 = New RalmeVio.BsCheckBox()
    Me.ChIsNotPrint33bQual = New RalmeVio.BsCheckBox()
    Me.ChPrintCoInsur = New RalmeVio.BsCheckBox()
    Me.ChPrintUserNameInBox31 = New RalmeVio.BsCheckBox()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.GroupBox5 = New System.Windows.Forms.GroupBox()
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.ChPrintPatientNameIn8B = New RalmeVio.BsCheckBox()
    Me.ChPrintPayorIdBox51 = New RalmeVio.BsCheckBox()
    Me.ChPrintInsurBox38 = New RalmeVio.BsCheckBox()
    Me.ChPrintInsurBox80 = New RalmeVio.BsCheckBox()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.BsLabel46 = New RalmeVio.BsLabel()
    Me.CmAdmCodes = New RalmeVio.spCmbAdmissionCodes()
    Me.BsLabel8 = New RalmeVio.BsLabel()
    Me.CmAdmissionTypes = New RalmeVio.spCmbAdmissionTypes()
    Me.CmAdmissionHR = New RalmeVio.spCmbAdmissionHR()
    Me.BsLabel1 = New RalmeVio.BsLabel()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.TxUBCodesQualifierD1 = New RalmeVio.bsTextbox()
    Me.TxUBCodesQualifierC1 = New RalmeVio.bsTextbox()
    Me.TxUBCodesQualifierB1 = New RalmeVio.bsTextbox()
    Me.TxUBCodesQualifierA1 = New RalmeVio.bsTextbox()
    Me.CmUBCodesQualifierD = New RalmeVio.spCmbUBCodesQualifiers()
    Me.CmUBCodesQualifierC = New RalmeVio.spCmbUBCodesQualifiers()
    Me.CmUBCodesQualifierB = New RalmeVio.spCmbUBCodesQualifiers()
    Me.CmUBCodesQualifierA = New RalmeVio.spCmbUBCodesQualifiers()
    Me.BsLabel98 = New RalmeVio.BsLabel()
    Me.BsLabel95 = New RalmeVio.BsLabel()
    Me.BsLabel96 = New RalmeVio.BsLabel()
    Me.BsLabel97 = New RalmeVio.BsLabel()
    Me.ChIncludeStateEmployment = New RalmeVio.BsCheckBox()
    Me.GroupBox1.SuspendLayout()
    Me.TabControl1.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'ChIsNotPrintInsuredAddress
    '
    Me.ChIsNotPrintInsuredAddress.Location = New System.Drawing.Point(304, 143)
    Me.ChIsNotPrintInsuredAddress.Name = "ChIsNotPrintInsuredAddress"
    Me.ChIsNotPrintInsuredAddress.Size = New System.Drawing.Size(223, 20)
    Me.ChIsNotPrintInsuredAddress.TabIndex = 25
    Me.ChIsNotPrintInsuredAddress.Text = "Do not print insured's address"
    '
    'ChIsNotPrintInsuredInfo
    '
    Me.ChIsNotPrintInsuredInfo.Location = New System.Drawing.Point(304, 121)
    Me.ChIsNotPrintInsuredInfo.Name = "ChIsNotPrintInsuredInfo"
    Me.ChIsNotPrintInsuredInfo.Size = New System.Drawing.Size(223, 20)
    Me.ChIsNotPrintInsuredInfo.TabIndex = 24
    Me.ChIsNotPrintInsuredInfo.Text = "Do not print insured demographics"
    '
    'ChDontPrintRendProv
    '
    Me.ChDontPrintRendProv.Location = New System.Drawing.Point(304, 341)
    Me.ChDontPrintRendProv.Name = "ChDontPrintRendProv"
    Me.ChDontPrintRendProv.Size = New System.Drawing.Size(179, 20)
    Me.ChDontPrintRendProv.TabIndex = 35
    Me.ChDontPrintRendProv.Text = "Do not print rendering provider"
    '
    'ChDontPrintFacility
    '
    Me.ChDontPrintFacility.Location = New System.Drawing.Point(304, 319)
    Me.ChDontPrintFacility.Name = "ChDontPrintFacility"
    Me.ChDontPrintFacility.Size = New System.Drawing.Size(179, 20)
    Me.ChDontPrintFacility.TabIndex = 34
    Me.ChDontPrintFacility.Text = "Do not print facility"
    '
    'ChIsSV1POS
    '
    Me.ChIsSV1POS.Location = New System.Drawing.Point(304, 99)
    Me.ChIsSV1POS.Name = "ChIsSV1POS"
    Me.ChIsSV1POS.Size = New System.Drawing.Size(179, 20)
    Me.ChIsSV1POS.TabIndex = 23
    Me.ChIsSV1POS.Text = "Add POS in SV1-05"
    '
    'TxBox26
    '
    Me.TxBox26.Location = New System.Drawing.Point(428, 297)
    Me.TxBox26.MaxLength = 10
    Me.TxBox26.Name = "TxBox26"
    Me.TxBox26.Size = New System.Drawing.Size(105, 20)
    Me.TxBox26.TabIndex = 33
    Me.TxBox26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'ChIsBox26
    '
    Me.ChIsBox26.Location = New System.Drawing.Point(304, 297)
    Me.ChIsBox26.Name = "ChIsBox26"
    Me.ChIsBox26.Size = New System.Drawing.Size(118, 20)
    Me.ChIsBox26.TabIndex = 32
    Me.ChIsBox26.Text = "Print this in box 26"
    '
    'ChIsPrintPatientInBox32
    '
    Me.ChIsPrintPatientInBox32.Location = New System.Drawing.Point(304, 275)
    Me.ChIsPrintPatientInBox32.Name = "ChIsPrintPatientInBox32"
    Me.ChIsPrintPatientInBox32.Size = New System.Drawing.Size(306, 20)
    Me.ChIsPrintPatientInBox32.TabIndex = 31
    Me.ChIsPrintPatientInBox32.Text = "Include Patient Address in Box 32 when POS is 12"
    '
    'ChIsPrintPrimaryInBox11
    '
    Me.ChIsPrintPrimaryInBox11.Location = New System.Drawing.Point(304, 77)
    Me.ChIsPrintPrimaryInBox11.Name = "ChIsPrintPrimaryInBox11"
    Me.ChIsPrintPrimaryInBox11.Size = New System.Drawing.Size(262, 20)
    Me.ChIsPrintPrimaryInBox11.TabIndex = 22
    Me.ChIsPrintPrimaryInBox11.Text = "Print Primary ID# in Box 11"
    '
    'ChIsTopNameAddressBlank
    '
    Me.ChIsTopNameAddressBlank.Location = New System.Drawing.Point(304, 253)
    Me.ChIsTopNameAddressBlank.Name = "ChIsTopNameAddressBlank"
    Me.ChIsTopNameAddressBlank.Size = New System.Drawing.Size(262, 20)
    Me.ChIsTopNameAddressBlank.TabIndex = 30
    Me.ChIsTopNameAddressBlank.Text = "Leave Top Name/Address Blank"
    '
    'ChIsSecAddress
    '
    Me.ChIsSecAddress.Location = New System.Drawing.Point(304, 55)
    Me.ChIsSecAddress.Name = "ChIsSecAddress"
    Me.ChIsSecAddress.Size = New System.Drawing.Size(262, 20)
    Me.ChIsSecAddress.TabIndex = 21
    Me.ChIsSecAddress.Text = "Include Insurance Address in 2330B"
    '
    'ChIsNOTIncludeSBR
    '
    Me.ChIsNOTIncludeSBR.Location = New System.Drawing.Point(304, 203)
    Me.ChIsNOTIncludeSBR.Name = "ChIsNOTIncludeSBR"
    Me.ChIsNOTIncludeSBR.Size = New System.Drawing.Size(306, 26)
    Me.ChIsNOTIncludeSBR.TabIndex = 28
    Me.ChIsNOTIncludeSBR.Text = "Do not include SBR02 when patient is not the subscriber"
    '
    'ChIsRemoveSlash
    '
    Me.ChIsRemoveSlash.Location = New System.Drawing.Point(304, 33)
    Me.ChIsRemoveSlash.Name = "ChIsRemoveSlash"
    Me.ChIsRemoveSlash.Size = New System.Drawing.Size(223, 20)
    Me.ChIsRemoveSlash.TabIndex = 20
    Me.ChIsRemoveSlash.Text = "Remove slash (/) from patient account #"
    '
    'ChPutRendProvInSrvLine
    '
    Me.ChPutRendProvInSrvLine.Location = New System.Drawing.Point(304, 184)
    Me.ChPutRendProvInSrvLine.Name = "ChPutRendProvInSrvLine"
    Me.ChPutRendProvInSrvLine.Size = New System.Drawing.Size(229, 17)
    Me.ChPutRendProvInSrvLine.TabIndex = 27
    Me.ChPutRendProvInSrvLine.Text = "Put Rendering Provider on Service Line"
    '
    'ChPrintTaxonomy
    '
    Me.ChPrintTaxonomy.Location = New System.Drawing.Point(304, 165)
    Me.ChPrintTaxonomy.Name = "ChPrintTaxonomy"
    Me.ChPrintTaxonomy.Size = New System.Drawing.Size(182, 17)
    Me.ChPrintTaxonomy.TabIndex = 26
    Me.ChPrintTaxonomy.Text = "Print Taxonomy in Billing Loop"
    '
    'ChPrintNDC24d
    '
    Me.ChPrintNDC24d.Location = New System.Drawing.Point(37, 253)
    Me.ChPrintNDC24d.Name = "ChPrintNDC24d"
    Me.ChPrintNDC24d.Size = New System.Drawing.Size(185, 20)
    Me.ChPrintNDC24d.TabIndex = 14
    Me.ChPrintNDC24d.Text = "Print NDC in box 24d"
    '
    'TxStartClaimIdWith
    '
    Me.TxStartClaimIdWith.Location = New System.Drawing.Point(161, 33)
    Me.TxStartClaimIdWith.MaxLength = 1
    Me.TxStartClaimIdWith.Name = "TxStartClaimIdWith"
    Me.TxStartClaimIdWith.Size = New System.Drawing.Size(40, 20)
    Me.TxStartClaimIdWith.TabIndex = 4
    Me.TxStartClaimIdWith.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'ChStartClaimIdWith
    '
    Me.ChStartClaimIdWith.Location = New System.Drawing.Point(37, 33)
    Me.ChStartClaimIdWith.Name = "ChStartClaimIdWith"
    Me.ChStartClaimIdWith.Size = New System.Drawing.Size(118, 20)
    Me.ChStartClaimIdWith.TabIndex = 3
    Me.ChStartClaimIdWith.Text = "Start Claim Id with:"
    '
    'ChRefID23
    '
    Me.ChRefID23.Location = New System.Drawing.Point(37, 231)
    Me.ChRefID23.Name = "ChRefID23"
    Me.ChRefID23.Size = New System.Drawing.Size(185, 20)
    Me.ChRefID23.TabIndex = 13
    Me.ChRefID23.Text = "Print Referring Id in box 23"
    '
    'ChTaxonomy
    '
    Me.ChTaxonomy.Location = New System.Drawing.Point(37, 297)
    Me.ChTaxonomy.Name = "ChTaxonomy"
    Me.ChTaxonomy.Size = New System.Drawing.Size(185, 20)
    Me.ChTaxonomy.TabIndex = 16
    Me.ChTaxonomy.Text = "Do Not Print Taxonomy Code"
    '
    'Ch11BrancesBlank
    '
    Me.Ch11BrancesBlank.Location = New System.Drawing.Point(37, 187)
    Me.Ch11BrancesBlank.Name = "Ch11BrancesBlank"
    Me.Ch11BrancesBlank.Size = New System.Drawing.Size(185, 20)
    Me.Ch11BrancesBlank.TabIndex = 11
    Me.Ch11BrancesBlank.Text = "11a, 11b, 11c and 11d blank"
    '
    'ChIsPrintSec
    '
    Me.ChIsPrintSec.Location = New System.Drawing.Point(37, 209)
    Me.ChIsPrintSec.Name = "ChIsPrintSec"
    Me.ChIsPrintSec.Size = New System.Drawing.Size(185, 20)
    Me.ChIsPrintSec.TabIndex = 12
    Me.ChIsPrintSec.Text = "Do Not Print Secondary"
    '
    'BsLabel2
    '
    Me.BsLabel2.Location = New System.Drawing.Point(14, 27)
    Me.BsLabel2.Name = "BsLabel2"
    Me.BsLabel2.Size = New System.Drawing.Size(121, 20)
    Me.BsLabel2.TabIndex = 108
    Me.BsLabel2.Text = "UB04: Total on line 15"
    Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmUBRev1
    '
    Me.CmUBRev1.AllowAddItem = False
    Me.CmUBRev1.AllowAllProviders = False
    Me.CmUBRev1.AllowDrop = True
    Me.CmUBRev1.AllowEditItem = False
    Me.CmUBRev1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmUBRev1.IntegralHeight = False
    Me.CmUBRev1.IsGreenEmptyAlways = False
    Me.CmUBRev1.IsMandatory = False
    Me.CmUBRev1.Location = New System.Drawing.Point(141, 26)
    Me.CmUBRev1.Name = "CmUBRev1"
    Me.CmUBRev1.Size = New System.Drawing.Size(76, 21)
    Me.CmUBRev1.TabIndex = 1
    '
    'ChPrintTaxID
    '
    Me.ChPrintTaxID.Location = New System.Drawing.Point(37, 275)
    Me.ChPrintTaxID.Name = "ChPrintTaxID"
    Me.ChPrintTaxID.Size = New System.Drawing.Size(185, 20)
    Me.ChPrintTaxID.TabIndex = 15
    Me.ChPrintTaxID.Text = "Do Not Print Rendering Tax ID"
    '
    'Ch11Blank
    '
    Me.Ch11Blank.Location = New System.Drawing.Point(37, 165)
    Me.Ch11Blank.Name = "Ch11Blank"
    Me.Ch11Blank.Size = New System.Drawing.Size(185, 20)
    Me.Ch11Blank.TabIndex = 10
    Me.Ch11Blank.Text = "Field 11 blank"
    '
    'ChYearFormat
    '
    Me.ChYearFormat.Location = New System.Drawing.Point(37, 143)
    Me.ChYearFormat.Name = "ChYearFormat"
    Me.ChYearFormat.Size = New System.Drawing.Size(185, 20)
    Me.ChYearFormat.TabIndex = 9
    Me.ChYearFormat.Text = "Birthday Format: Year 4 digits"
    '
    'ChIsNot24J
    '
    Me.ChIsNot24J.Location = New System.Drawing.Point(37, 121)
    Me.ChIsNot24J.Name = "ChIsNot24J"
    Me.ChIsNot24J.Size = New System.Drawing.Size(185, 20)
    Me.ChIsNot24J.TabIndex = 8
    Me.ChIsNot24J.Text = "Do Not Print NPI in Box &24J"
    '
    'ChIsPaym1500
    '
    Me.ChIsPaym1500.Location = New System.Drawing.Point(37, 99)
    Me.ChIsPaym1500.Name = "ChIsPaym1500"
    Me.ChIsPaym1500.Size = New System.Drawing.Size(185, 20)
    Me.ChIsPaym1500.TabIndex = 7
    Me.ChIsPaym1500.Text = "Print Payments on &1500 form"
    '
    'ChIsBlank31
    '
    Me.ChIsBlank31.Location = New System.Drawing.Point(37, 77)
    Me.ChIsBlank31.Name = "ChIsBlank31"
    Me.ChIsBlank31.Size = New System.Drawing.Size(185, 20)
    Me.ChIsBlank31.TabIndex = 6
    Me.ChIsBlank31.Text = "&Box 31 Blank"
    '
    'ChOnly1Pt
    '
    Me.ChOnly1Pt.Location = New System.Drawing.Point(37, 55)
    Me.ChOnly1Pt.Name = "ChOnly1Pt"
    Me.ChOnly1Pt.Size = New System.Drawing.Size(185, 20)
    Me.ChOnly1Pt.TabIndex = 5
    Me.ChOnly1Pt.Text = "Only Print 1st pointer"
    '
    'CmModifier1
    '
    Me.CmModifier1.AllowAddItem = True
    Me.CmModifier1.AllowAllProviders = False
    Me.CmModifier1.AllowDrop = True
    Me.CmModifier1.AllowEditItem = False
    Me.CmModifier1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmModifier1.IntegralHeight = False
    Me.CmModifier1.IsGreenEmptyAlways = False
    Me.CmModifier1.IsMandatory = False
    Me.CmModifier1.Location = New System.Drawing.Point(140, 6)
    Me.CmModifier1.Name = "CmModifier1"
    Me.CmModifier1.Size = New System.Drawing.Size(61, 21)
    Me.CmModifier1.TabIndex = 1
    Me.CmModifier1.Text = "SpCmbModifier"
    '
    'BsLabel5
    '
    Me.BsLabel5.Location = New System.Drawing.Point(34, 6)
    Me.BsLabel5.Name = "BsLabel5"
    Me.BsLabel5.Size = New System.Drawing.Size(100, 20)
    Me.BsLabel5.TabIndex = 0
    Me.BsLabel5.Text = "Modifiers Defaults:"
    Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BtSave
    '
    Me.BtSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtSave.Hint = ""
    Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtSave.Location = New System.Drawing.Point(447, 533)
    Me.BtSave.Name = "BtSave"
    Me.BtSave.Size = New System.Drawing.Size(90, 25)
    Me.BtSave.TabIndex = 1
    Me.BtSave.Text = "&Save"
    Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtCancel
    '
    Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtCancel.Hint = ""
    Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtCancel.Location = New System.Drawing.Point(542, 533)
    Me.BtCancel.Name = "BtCancel"
    Me.BtCancel.Size = New System.Drawing.Size(90, 25)
    Me.BtCancel.TabIndex = 2
    Me.BtCancel.Text = "&Cancel"
    Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.TabControl1)
    Me.GroupBox1.Controls.Add(Me.BtSave)
    Me.GroupBox1.Controls.Add(Me.BtCancel)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(637, 565)
    Me.GroupBox1.TabIndex = 3
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Options"
    '
    'TabControl1
    '
    Me.TabControl1.Controls.Add(Me.TabPage1)
    Me.TabControl1.Controls.Add(Me.TabPage2)
    Me.TabControl1.Location = New System.Drawing.Point(3, 16)
    Me.TabControl1.Name = "TabControl1"
    Me.TabControl1.SelectedIndex = 0
    Me.TabControl1.Size = New System.Drawing.Size(632, 508)
    Me.TabControl1.TabIndex = 0
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.ChIncludeStateEmployment)
    Me.TabPage1.Controls.Add(Me.ChPrintYinBOX27)
    Me.TabPage1.Controls.Add(Me.ChIsPrintSSN)
    Me.TabPage1.Controls.Add(Me.ChPrintTaxonomy33B)
    Me.TabPage1.Controls.Add(Me.ChPrintTaxonomy32B)
    Me.TabPage1.Controls.Add(Me.ChDontPrintDecimalPointInDx)
    Me.TabPage1.Controls.Add(Me.ChPrintTaxonomyIn24J)
    Me.TabPage1.Controls.Add(Me.ChUseInsurIDTypeForSBR09)
    Me.TabPage1.Controls.Add(Me.CmModifier2)
    Me.TabPage1.Controls.Add(Me.ChIsNOTPrintProviderBox31)
    Me.TabPage1.Controls.Add(Me.ChIsNotPrint33bQual)
    Me.TabPage1.Controls.Add(Me.ChPrintCoInsur)
    Me.TabPage1.Controls.Add(Me.ChPrintUserNameInBox31)
    Me.TabPage1.Controls.Add(Me.ChDontPrintRendProv)
    Me.TabPage1.Controls.Add(Me.ChIsNotPrintInsuredAddress)
    Me.TabPage1.Controls.Add(Me.ChDontPrintFacility)
    Me.TabPage1.Controls.Add(Me.TxBox26)
    Me.TabPage1.Controls.Add(Me.CmModifier1)
    Me.TabPage1.Controls.Add(Me.ChIsBox26)
    Me.TabPage1.Controls.Add(Me.ChIsNotPrintInsuredInfo)
    Me.TabPage1.Controls.Add(Me.ChIsPrintPatientInBox32)
    Me.TabPage1.Controls.Add(Me.BsLabel5)
    Me.TabPage1.Controls.Add(Me.ChIsTopNameAddressBlank)
    Me.TabPage1.Controls.Add(Me.ChIsNot24J)
    Me.TabPage1.Controls.Add(Me.ChIsNOTIncludeSBR)
    Me.TabPage1.Controls.Add(Me.ChOnly1Pt)
    Me.TabPage1.Controls.Add(Me.ChPutRendProvInSrvLine)
    Me.TabPage1.Controls.Add(Me.ChIsSV1POS)
    Me.TabPage1.Controls.Add(Me.ChPrintTaxonomy)
    Me.TabPage1.Controls.Add(Me.ChIsBlank31)
    Me.TabPage1.Controls.Add(Me.ChIsPaym1500)
    Me.TabPage1.Controls.Add(Me.ChTaxonomy)
    Me.TabPage1.Controls.Add(Me.ChPrintTaxID)
    Me.TabPage1.Controls.Add(Me.ChYearFormat)
    Me.TabPage1.Controls.Add(Me.ChStartClaimIdWith)
    Me.TabPage1.Controls.Add(Me.ChIsPrintPrimaryInBox11)
    Me.TabPage1.Controls.Add(Me.TxStartClaimIdWith)
    Me.TabPage1.Controls.Add(Me.ChIsPrintSec)
    Me.TabPage1.Controls.Add(Me.ChIsSecAddress)
    Me.TabPage1.Controls.Add(Me.Ch11Blank)
    Me.TabPage1.Controls.Add(Me.Ch11BrancesBlank)
    Me.TabPage1.Controls.Add(Me.ChIsRemoveSlash)
    Me.TabPage1.Controls.Add(Me.ChRefID23)
    Me.TabPage1.Controls.Add(Me.ChPrintNDC24d)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(624, 482)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "CMS-1500"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'ChPrintYinBOX27
    '
    Me.ChPrintYinBOX27.Location = New System.Drawing.Point(304, 451)
    Me.ChPrintYinBOX27.Name = "ChPrintYinBOX27"
    Me.ChPrintYinBOX27.Size = New System.Drawing.Size(288, 20)
    Me.ChPrintYinBOX27.TabIndex = 43
    Me.ChPrintYinBOX27.Text = "Print Y instead of X in Box 27"
    '
    'ChIsPrintSSN
    '
    Me.ChIsPrintSSN.Location = New System.Drawing.Point(37, 407)
    Me.ChIsPrintSSN.Name = "ChIsPrintSSN"
    Me.ChIsPrintSSN.Size = New System.Drawing.Size(218, 20)
    Me.ChIsPrintSSN.TabIndex = 39
    Me.ChIsPrintSSN.Text = "Print SSN in ANSI"
    '
    'ChPrintTaxonomy33B
    '
    Me.ChPrintTaxonomy33B.Location = New System.Drawing.Point(304, 407)
    Me.ChPrintTaxonomy33B.Name = "ChPrintTaxonomy33B"
    Me.ChPrintTaxonomy33B.Size = New System.Drawing.Size(218, 20)
    Me.ChPrintTaxonomy33B.TabIndex = 40
    Me.ChPrintTaxonomy33B.Text = "Print Taxonomy in 33B"
    '
    'ChPrintTaxonomy32B
    '
    Me.ChPrintTaxonomy32B.Location = New System.Drawing.Point(304, 429)
    Me.ChPrintTaxonomy32B.Name = "ChPrintTaxonomy32B"
    Me.ChPrintTaxonomy32B.Size = New System.Drawing.Size(306, 20)
    Me.ChPrintTaxonomy32B.TabIndex = 41
    Me.ChPrintTaxonomy32B.Text = "Include taxonomy code in CMS-1500 Box 32b"
    '
    'ChDontPrintDecimalPointInDx
    '
    Me.ChDontPrintDecimalPointInDx.Location = New System.Drawing.Point(304, 385)
    Me.ChDontPrintDecimalPointInDx.Name = "ChDontPrintDecimalPointInDx"
    Me.ChDontPrintDecimalPointInDx.Size = New System.Drawing.Size(306, 20)
    Me.ChDontPrintDecimalPointInDx.TabIndex = 38
    Me.ChDontPrintDecimalPointInDx.Text = "Do not print decimal point in dx on 1500 form"
    '
    'ChPrintTaxonomyIn24J
    '
    Me.ChPrintTaxonomyIn24J.Location = New System.Drawing.Point(37, 385)
    Me.ChPrintTaxonomyIn24J.Name = "ChPrintTaxonomyIn24J"
    Me.ChPrintTaxonomyIn24J.Size = New System.Drawing.Size(218, 20)
    Me.ChPrintTaxonomyIn24J.TabIndex = 37
    Me.ChPrintTaxonomyIn24J.Text = "Print Taxonomy in 24J"
    '
    'ChUseInsurIDTypeForSBR09
    '
    Me.ChUseInsurIDTypeForSBR09.Location = New System.Drawing.Point(304, 230)
    Me.ChUseInsurIDTypeForSBR09.Name = "ChUseInsurIDTypeForSBR09"
    Me.ChUseInsurIDTypeForSBR09.Size = New System.Drawing.Size(262, 20)
    Me.ChUseInsurIDTypeForSBR09.TabIndex = 29
    Me.ChUseInsurIDTypeForSBR09.Text = "Use Insurance ID Type for SBR09"
    '
    'CmModifier2
    '
    Me.CmModifier2.AllowAddItem = True
    Me.CmModifier2.AllowAllProviders = False
    Me.CmModifier2.AllowDrop = True
    Me.CmModifier2.AllowEditItem = False
    Me.CmModifier2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmModifier2.IntegralHeight = False
    Me.CmModifier2.IsGreenEmptyAlways = False
    Me.CmModifier2.IsMandatory = False
    Me.CmModifier2.Location = New System.Drawing.Point(207, 6)
    Me.CmModifier2.Name = "CmModifier2"
    Me.CmModifier2.Size = New System.Drawing.Size(61, 21)
    Me.CmModifier2.TabIndex = 2
    Me.CmModifier2.Text = "SpCmbModifier"
    '
    'ChIsNOTPrintProviderBox31
    '
    Me.ChIsNOTPrintProviderBox31.Location = New System.Drawing.Point(37, 363)
    Me.ChIsNOTPrintProviderBox31.Name = "ChIsNOTPrintProviderBox31"
    Me.ChIsNOTPrintProviderBox31.Size = New System.Drawing.Size(218, 20)
    Me.ChIsNOTPrintProviderBox31.TabIndex = 19
    Me.ChIsNOTPrintProviderBox31.Text = "Do not print provider in Box 31"
    '
    'ChIsNotPrint33bQual
    '
    Me.ChIsNotPrint33bQual.Location = New System.Drawing.Point(304, 363)
    Me.ChIsNotPrint33bQual.Name = "ChIsNotPrint33bQual"
    Me.ChIsNotPrint33bQual.Size = New System.Drawing.Size(306, 20)
    Me.ChIsNotPrint33bQual.TabIndex = 36
    Me.ChIsNotPrint33bQual.Text = "Do Not print qualifier in 33b"
    '
    'ChPrintCoInsur
    '
    Me.ChPrintCoInsur.Location = New System.Drawing.Point(37, 341)
    Me.ChPrintCoInsur.Name = "ChPrintCoInsur"
    Me.ChPrintCoInsur.Size = New System.Drawing.Size(218, 20)
    Me.ChPrintCoInsur.TabIndex = 18
    Me.ChPrintCoInsur.Text = "Print Insured Address in Co Insurance"
    '
    'ChPrintUserNameInBox31
    '
    Me.ChPrintUserNameInBox31.Location = New System.Drawing.Point(37, 319)
    Me.ChPrintUserNameInBox31.Name = "ChPrintUserNameInBox31"
    Me.ChPrintUserNameInBox31.Size = New System.Drawing.Size(179, 20)
    Me.ChPrintUserNameInBox31.TabIndex = 17
    Me.ChPrintUserNameInBox31.Text = "Print User Name in Box 31"
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.GroupBox5)
    Me.TabPage2.Controls.Add(Me.GroupBox4)
    Me.TabPage2.Controls.Add(Me.GroupBox3)
    Me.TabPage2.Controls.Add(Me.GroupBox2)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(624, 465)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "UB-04"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.BsLabel2)
    Me.GroupBox5.Controls.Add(Me.CmUBRev1)
    Me.GroupBox5.Location = New System.Drawing.Point(301, 188)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(285, 127)
    Me.GroupBox5.TabIndex = 3
    Me.GroupBox5.TabStop = False
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.ChPrintPatientNameIn8B)
    Me.GroupBox4.Controls.Add(Me.ChPrintPayorIdBox51)
    Me.GroupBox4.Controls.Add(Me.ChPrintInsurBox38)
    Me.GroupBox4.Controls.Add(Me.ChPrintInsurBox80)
    Me.GroupBox4.Location = New System.Drawing.Point(15, 188)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(280, 127)
    Me.GroupBox4.TabIndex = 2
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Print Options"
    '
    'ChPrintPatientNameIn8B
    '
    Me.ChPrintPatientNameIn8B.Location = New System.Drawing.Point(23, 100)
    Me.ChPrintPatientNameIn8B.Name = "ChPrintPatientNameIn8B"
    Me.ChPrintPatientNameIn8B.Size = New System.Drawing.Size(195, 20)
    Me.ChPrintPatientNameIn8B.TabIndex = 8
    Me.ChPrintPatientNameIn8B.Text = "Print Patient name in Box 8B"
    '
    'ChPrintPayorIdBox51
    '
    Me.ChPrintPayorIdBox51.Location = New System.Drawing.Point(23, 75)
    Me.ChPrintPayorIdBox51.Name = "ChPrintPayorIdBox51"
    Me.ChPrintPayorIdBox51.Size = New System.Drawing.Size(195, 20)
    Me.ChPrintPayorIdBox51.TabIndex = 7
    Me.ChPrintPayorIdBox51.Text = "Print Payor ID in Box 51"
    '
    'ChPrintInsurBox38
    '
    Me.ChPrintInsurBox38.Location = New System.Drawing.Point(23, 51)
    Me.ChPrintInsurBox38.Name = "ChPrintInsurBox38"
    Me.ChPrintInsurBox38.Size = New System.Drawing.Size(195, 20)
    Me.ChPrintInsurBox38.TabIndex = 6
    Me.ChPrintInsurBox38.Text = "Print Insurance address in Box 38"
    '
    'ChPrintInsurBox80
    '
    Me.ChPrintInsurBox80.Location = New System.Drawing.Point(23, 26)
    Me.ChPrintInsurBox80.Name = "ChPrintInsurBox80"
    Me.ChPrintInsurBox80.Size = New System.Drawing.Size(195, 20)
    Me.ChPrintInsurBox80.TabIndex = 5
    Me.ChPrintInsurBox80.Text = "Print Insurance address in Box 80"
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.BsLabel46)
    Me.GroupBox3.Controls.Add(Me.CmAdmCodes)
    Me.GroupBox3.Controls.Add(Me.BsLabel8)
    Me.GroupBox3.Controls.Add(Me.CmAdmissionTypes)
    Me.GroupBox3.Controls.Add(Me.CmAdmissionHR)
    Me.GroupBox3.Controls.Add(Me.BsLabel1)
    Me.GroupBox3.Location = New System.Drawing.Point(301, 35)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(285, 147)
    Me.GroupBox3.TabIndex = 1
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Form Locator 13,14,15"
    '
    'BsLabel46
    '
    Me.BsLabel46.Location = New System.Drawing.Point(14, 85)
    Me.BsLabel46.Name = "BsLabel46"
    Me.BsLabel46.Size = New System.Drawing.Size(83, 20)
    Me.BsLabel46.TabIndex = 113
    Me.BsLabel46.Text = "Admit Source :"
    Me.BsLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'CmAdmCodes
    '
    Me.CmAdmCodes.AllowAddItem = False
    Me.CmAdmCodes.AllowAllProviders = False
    Me.CmAdmCodes.AllowDrop = True
    Me.CmAdmCodes.AllowEditItem = False
    Me.CmAdmCodes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmAdmCodes.FormattingEnabled = True
    Me.CmAdmCodes.IntegralHeight = False
    Me.CmAdmCodes.IsGreenEmptyAlways = False
    Me.CmAdmCodes.IsMandatory = False
    Me.CmAdmCodes.Location = New System.Drawing.Point(103, 85)
    Me.CmAdmCodes.Name = "CmAdmCodes"
    Me.CmAdmCodes.Size = New System.Drawing.Size(100, 21)
    Me.CmAdmCodes.TabIndex = 114
    '
    'BsLabel8
    '
    Me.BsLabel8.Location = New System.Drawing.Point(32, 57)
    Me.BsLabel8.Name = "BsLabel8"
    Me.BsLabel8.Size = New System.Drawing.Size(65, 20)
    Me.BsLabel8.TabIndex = 111
    Me.BsLabel8.Text = "Type :"
    Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'CmAdmissionTypes
    '
    Me.CmAdmissionTypes.AllowAddItem = True
    Me.CmAdmissionTypes.AllowAllProviders = False
    Me.CmAdmissionTypes.AllowDrop = True
    Me.CmAdmissionTypes.AllowEditItem = False
    Me.CmAdmissionTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmAdmissionTypes.FormattingEnabled = True
    Me.CmAdmissionTypes.IntegralHeight = False
    Me.CmAdmissionTypes.IsGreenEmptyAlways = False
    Me.CmAdmissionTypes.IsMandatory = False
    Me.CmAdmissionTypes.Location = New System.Drawing.Point(103, 57)
    Me.CmAdmissionTypes.Name = "CmAdmissionTypes"
    Me.CmAdmissionTypes.Size = New System.Drawing.Size(165, 21)
    Me.CmAdmissionTypes.TabIndex = 112
    '
    'CmAdmissionHR
    '
    Me.CmAdmissionHR.AllowAddItem = False
    Me.CmAdmissionHR.AllowAllProviders = False
    Me.CmAdmissionHR.AllowDrop = True
    Me.CmAdmissionHR.AllowEditItem = False
    Me.CmAdmissionHR.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmAdmissionHR.IntegralHeight = False
    Me.CmAdmissionHR.IsGreenEmptyAlways = False
    Me.CmAdmissionHR.IsMandatory = False
    Me.CmAdmissionHR.Location = New System.Drawing.Point(103, 31)
    Me.CmAdmissionHR.Name = "CmAdmissionHR"
    Me.CmAdmissionHR.Size = New System.Drawing.Size(165, 21)
    Me.CmAdmissionHR.TabIndex = 110
    '
    'BsLabel1
    '
    Me.BsLabel1.Location = New System.Drawing.Point(6, 31)
    Me.BsLabel1.Name = "BsLabel1"
    Me.BsLabel1.Size = New System.Drawing.Size(91, 20)
    Me.BsLabel1.TabIndex = 109
    Me.BsLabel1.Text = "Admission Hour :"
    Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.TxUBCodesQualifierD1)
    Me.GroupBox2.Controls.Add(Me.TxUBCodesQualifierC1)
    Me.GroupBox2.Controls.Add(Me.TxUBCodesQualifierB1)
    Me.GroupBox2.Controls.Add(Me.TxUBCodesQualifierA1)
    Me.GroupBox2.Controls.Add(Me.CmUBCodesQualifierD)
    Me.GroupBox2.Controls.Add(Me.CmUBCodesQualifierC)
    Me.GroupBox2.Controls.Add(Me.CmUBCodesQualifierB)
    Me.GroupBox2.Controls.Add(Me.CmUBCodesQualifierA)
    Me.GroupBox2.Controls.Add(Me.BsLabel98)
    Me.GroupBox2.Controls.Add(Me.BsLabel95)
    Me.GroupBox2.Controls.Add(Me.BsLabel96)
    Me.GroupBox2.Controls.Add(Me.BsLabel97)
    Me.GroupBox2.Location = New System.Drawing.Point(15, 35)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(280, 147)
    Me.GroupBox2.TabIndex = 0
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Form Locator 81CC"
    '
    'TxUBCodesQualifierD1
    '
    Me.TxUBCodesQualifierD1.IsGreenEmptyAlways = False
    Me.TxUBCodesQualifierD1.IsMandatory = False
    Me.TxUBCodesQualifierD1.Location = New System.Drawing.Point(88, 109)
    Me.TxUBCodesQualifierD1.Name = "TxUBCodesQualifierD1"
    Me.TxUBCodesQualifierD1.Size = New System.Drawing.Size(100, 20)
    Me.TxUBCodesQualifierD1.TabIndex = 233
    '
    'TxUBCodesQualifierC1
    '
    Me.TxUBCodesQualifierC1.IsGreenEmptyAlways = False
    Me.TxUBCodesQualifierC1.IsMandatory = False
    Me.TxUBCodesQualifierC1.Location = New System.Drawing.Point(88, 83)
    Me.TxUBCodesQualifierC1.Name = "TxUBCodesQualifierC1"
    Me.TxUBCodesQualifierC1.Size = New System.Drawing.Size(100, 20)
    Me.TxUBCodesQualifierC1.TabIndex = 232
    '
    'TxUBCodesQualifierB1
    '
    Me.TxUBCodesQualifierB1.IsGreenEmptyAlways = False
    Me.TxUBCodesQualifierB1.IsMandatory = False
    Me.TxUBCodesQualifierB1.Location = New System.Drawing.Point(88, 57)
    Me.TxUBCodesQualifierB1.Name = "TxUBCodesQualifierB1"
    Me.TxUBCodesQualifierB1.Size = New System.Drawing.Size(100, 20)
    Me.TxUBCodesQualifierB1.TabIndex = 231
    '
    'TxUBCodesQualifierA1
    '
    Me.TxUBCodesQualifierA1.IsGreenEmptyAlways = False
    Me.TxUBCodesQualifierA1.IsMandatory = False
    Me.TxUBCodesQualifierA1.Location = New System.Drawing.Point(88, 30)
    Me.TxUBCodesQualifierA1.Name = "TxUBCodesQualifierA1"
    Me.TxUBCodesQualifierA1.Size = New System.Drawing.Size(100, 20)
    Me.TxUBCodesQualifierA1.TabIndex = 230
    '
    'CmUBCodesQualifierD
    '
    Me.CmUBCodesQualifierD.AllowAddItem = False
    Me.CmUBCodesQualifierD.AllowAllProviders = False
    Me.CmUBCodesQualifierD.AllowDrop = True
    Me.CmUBCodesQualifierD.AllowEditItem = False
    Me.CmUBCodesQualifierD.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmUBCodesQualifierD.FormattingEnabled = True
    Me.CmUBCodesQualifierD.IntegralHeight = False
    Me.CmUBCodesQualifierD.IsGreenEmptyAlways = False
    Me.CmUBCodesQualifierD.IsMandatory = False
    Me.CmUBCodesQualifierD.Location = New System.Drawing.Point(41, 109)
    Me.CmUBCodesQualifierD.MaxDropDownItems = 50
    Me.CmUBCodesQualifierD.Name = "CmUBCodesQualifierD"
    Me.CmUBCodesQualifierD.Size = New System.Drawing.Size(40, 21)
    Me.CmUBCodesQualifierD.TabIndex = 225
    '
    'CmUBCodesQualifierC
    '
    Me.CmUBCodesQualifierC.AllowAddItem = False
    Me.CmUBCodesQualifierC.AllowAllProviders = False
    Me.CmUBCodesQualifierC.AllowDrop = True
    Me.CmUBCodesQualifierC.AllowEditItem = False
    Me.CmUBCodesQualifierC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmUBCodesQualifierC.FormattingEnabled = True
    Me.CmUBCodesQualifierC.IntegralHeight = False
    Me.CmUBCodesQualifierC.IsGreenEmptyAlways = False
    Me.CmUBCodesQualifierC.IsMandatory = False
    Me.CmUBCodesQualifierC.Location = New System.Drawing.Point(41, 83)
    Me.CmUBCodesQualifierC.MaxDropDownItems = 50
    Me.CmUBCodesQualifierC.Name = "CmUBCodesQualifierC"
    Me.CmUBCodesQualifierC.Size = New System.Drawing.Size(40, 21)
    Me.CmUBCodesQualifierC.TabIndex = 224
    '
    'CmUBCodesQualifierB
    '
    Me.CmUBCodesQualifierB.AllowAddItem = False
    Me.CmUBCodesQualifierB.AllowAllProviders = False
    Me.CmUBCodesQualifierB.AllowDrop = True
    Me.CmUBCodesQualifierB.AllowEditItem = False
    Me.CmUBCodesQualifierB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmUBCodesQualifierB.FormattingEnabled = True
    Me.CmUBCodesQualifierB.IntegralHeight = False
    Me.CmUBCodesQualifierB.IsGreenEmptyAlways = False
    Me.CmUBCodesQualifierB.IsMandatory = False
    Me.CmUBCodesQualifierB.Location = New System.Drawing.Point(41, 57)
    Me.CmUBCodesQualifierB.MaxDropDownItems = 50
    Me.CmUBCodesQualifierB.Name = "CmUBCodesQualifierB"
    Me.CmUBCodesQualifierB.Size = New System.Drawing.Size(40, 21)
    Me.CmUBCodesQualifierB.TabIndex = 223
    '
    'CmUBCodesQualifierA
    '
    Me.CmUBCodesQualifierA.AllowAddItem = False
    Me.CmUBCodesQualifierA.AllowAllProviders = False
    Me.CmUBCodesQualifierA.AllowDrop = True
    Me.CmUBCodesQualifierA.AllowEditItem = False
    Me.CmUBCodesQualifierA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmUBCodesQualifierA.FormattingEnabled = True
    Me.CmUBCodesQualifierA.IntegralHeight = False
    Me.CmUBCodesQualifierA.IsGreenEmptyAlways = False
    Me.CmUBCodesQualifierA.IsMandatory = False
    Me.CmUBCodesQualifierA.Location = New System.Drawing.Point(41, 30)
    Me.CmUBCodesQualifierA.MaxDropDownItems = 50
    Me.CmUBCodesQualifierA.Name = "CmUBCodesQualifierA"
    Me.CmUBCodesQualifierA.Size = New System.Drawing.Size(40, 21)
    Me.CmUBCodesQualifierA.TabIndex = 222
    '
    'BsLabel98
    '
    Me.BsLabel98.Location = New System.Drawing.Point(20, 108)
    Me.BsLabel98.Name = "BsLabel98"
    Me.BsLabel98.Size = New System.Drawing.Size(15, 20)
    Me.BsLabel98.TabIndex = 229
    Me.BsLabel98.Text = "D"
    Me.BsLabel98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel95
    '
    Me.BsLabel95.Location = New System.Drawing.Point(20, 82)
    Me.BsLabel95.Name = "BsLabel95"
    Me.BsLabel95.Size = New System.Drawing.Size(15, 20)
    Me.BsLabel95.TabIndex = 227
    Me.BsLabel95.Text = "C"
    Me.BsLabel95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel96
    '
    Me.BsLabel96.Location = New System.Drawing.Point(20, 56)
    Me.BsLabel96.Name = "BsLabel96"
    Me.BsLabel96.Size = New System.Drawing.Size(15, 20)
    Me.BsLabel96.TabIndex = 226
    Me.BsLabel96.Text = "B"
    Me.BsLabel96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BsLabel97
    '
    Me.BsLabel97.Location = New System.Drawing.Point(20, 30)
    Me.BsLabel97.Name = "BsLabel97"
    Me.BsLabel97.Size = New System.Drawing.Size(15, 20)
    Me.BsLabel97.TabIndex = 228
    Me.BsLabel97.Text = "A"
    Me.BsLabel97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ChIncludeStateEmployment
    '
    Me.ChIncludeStateEmployment.Location = New System.Drawing.Point(37, 433)
    Me.ChIncludeStateEmployment.Name = "ChIncludeStateEmployment"
    Me.ChIncludeStateEmployment.Size = New System.Drawing.Size(250, 37)
    Me.ChIncludeStateEmployment.TabIndex = 42
    Me.ChIncludeStateEmployment.Text = "Include State when Condition = Employment (Worker’s Comp)"
    '
    'FrInsuranceOptions
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.ClientSize = New System.Drawing.Size(655, 587)
    Me.Controls.Add(Me.GroupBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FrInsuranceOptions"
    Me.Text = "Options"
    Me.GroupBox1.ResumeLayout(False)
    Me.TabControl1.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage1.PerformLayout()
    Me.TabPage2.ResumeLayout(False)
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ChIsPrintSec As RalmeVio.BsCheckBox
  Friend WithEvents BsLabel2 As RalmeVio.BsLabel
  Friend WithEvents CmUBRev1 As RalmeVio.spCmbUBRevs
  Friend WithEvents ChPrintTaxID As RalmeVio.BsCheckBox
  Friend WithEvents Ch11Blank As RalmeVio.BsCheckBox
  Friend WithEvents ChYearFormat As RalmeVio.BsCheckBox
  Friend WithEvents ChIsNot24J As RalmeVio.BsCheckBox
  Friend WithEvents ChIsPaym1500 As RalmeVio.BsCheckBox
  Friend WithEvents ChIsBlank31 As RalmeVio.BsCheckBox
  Friend WithEvents ChOnly1Pt As RalmeVio.BsCheckBox
  Friend WithEvents CmModifier1 As RalmeVio.spCmbModifier
  Friend WithEvents BsLabel5 As RalmeVio.BsLabel
  Friend WithEvents BtSave As RalmeVio.bsBtSave
  Friend WithEvents BtCancel As RalmeVio.bsBtCancel
  Friend WithEvents Ch11BrancesBlank As RalmeVio.BsCheckBox
  Friend WithEvents ChRefID23 As RalmeVio.BsCheckBox
  Friend WithEvents ChTaxonomy As RalmeVio.BsCheckBox
  Friend WithEvents TxStartClaimIdWith As System.Windows.Forms.TextBox
  Friend WithEvents ChStartClaimIdWith As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintNDC24d As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintTaxonomy As RalmeVio.BsCheckBox
  Friend WithEvents ChPutRendProvInSrvLine As RalmeVio.BsCheckBox
  Friend WithEvents ChIsRemoveSlash As RalmeVio.BsCheckBox
  Friend WithEvents ChIsNOTIncludeSBR As System.Windows.Forms.CheckBox
  Friend WithEvents ChIsSecAddress As RalmeVio.BsCheckBox
  Friend WithEvents ChIsTopNameAddressBlank As RalmeVio.BsCheckBox
  Friend WithEvents ChIsPrintPrimaryInBox11 As RalmeVio.BsCheckBox
  Friend WithEvents ChIsPrintPatientInBox32 As RalmeVio.BsCheckBox
  Friend WithEvents TxBox26 As System.Windows.Forms.TextBox
  Friend WithEvents ChIsBox26 As RalmeVio.BsCheckBox
  Friend WithEvents ChIsSV1POS As RalmeVio.BsCheckBox
  Friend WithEvents ChDontPrintFacility As RalmeVio.BsCheckBox
  Friend WithEvents ChDontPrintRendProv As RalmeVio.BsCheckBox
  Friend WithEvents ChIsNotPrintInsuredInfo As RalmeVio.BsCheckBox
  Friend WithEvents ChIsNotPrintInsuredAddress As RalmeVio.BsCheckBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents TxUBCodesQualifierD1 As RalmeVio.bsTextbox
  Friend WithEvents TxUBCodesQualifierC1 As RalmeVio.bsTextbox
  Friend WithEvents TxUBCodesQualifierB1 As RalmeVio.bsTextbox
  Friend WithEvents TxUBCodesQualifierA1 As RalmeVio.bsTextbox
  Friend WithEvents CmUBCodesQualifierD As RalmeVio.spCmbUBCodesQualifiers
  Friend WithEvents CmUBCodesQualifierC As RalmeVio.spCmbUBCodesQualifiers
  Friend WithEvents CmUBCodesQualifierB As RalmeVio.spCmbUBCodesQualifiers
  Friend WithEvents CmUBCodesQualifierA As RalmeVio.spCmbUBCodesQualifiers
  Friend WithEvents BsLabel98 As RalmeVio.BsLabel
  Friend WithEvents BsLabel95 As RalmeVio.BsLabel
  Friend WithEvents BsLabel96 As RalmeVio.BsLabel
  Friend WithEvents BsLabel97 As RalmeVio.BsLabel
  Friend WithEvents BsLabel1 As RalmeVio.BsLabel
  Friend WithEvents CmAdmissionHR As RalmeVio.spCmbAdmissionHR
  Friend WithEvents BsLabel8 As RalmeVio.BsLabel
  Friend WithEvents CmAdmissionTypes As RalmeVio.spCmbAdmissionTypes
  Friend WithEvents BsLabel46 As RalmeVio.BsLabel
  Friend WithEvents CmAdmCodes As RalmeVio.spCmbAdmissionCodes
  Friend WithEvents ChPrintUserNameInBox31 As RalmeVio.BsCheckBox
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents ChPrintInsurBox80 As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintInsurBox38 As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintCoInsur As RalmeVio.BsCheckBox
  Friend WithEvents ChIsNotPrint33bQual As RalmeVio.BsCheckBox
  Friend WithEvents ChIsNOTPrintProviderBox31 As RalmeVio.BsCheckBox
  Friend WithEvents CmModifier2 As RalmeVio.spCmbModifier
  Friend WithEvents ChUseInsurIDTypeForSBR09 As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintTaxonomyIn24J As RalmeVio.BsCheckBox
  Friend WithEvents ChDontPrintDecimalPointInDx As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintPayorIdBox51 As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintTaxonomy33B As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintTaxonomy32B As RalmeVio.BsCheckBox
  Friend WithEvents ChIsPrintSSN As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintPatientNameIn8B As RalmeVio.BsCheckBox
  Friend WithEvents ChPrintYinBOX27 As RalmeVio.BsCheckBox
  Friend WithEvents ChIncludeStateEmployment As RalmeVio.BsCheckBox
  Friend WithEvents ChAnestCalc As System.Windows.Forms.CheckBox
  Friend WithEvents ChAnest1500 As System.Windows.Forms.CheckBox
  Friend WithEvents ChUnitsCalc As System.Windows.Forms.CheckBox
End Class
