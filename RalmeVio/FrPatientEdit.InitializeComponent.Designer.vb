Partial Class FrPatientEdit
    Inherits RalmeVio.bsFormRf

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.TabControl1 = New RalmeVio.bsTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.BsLabel17 = New RalmeVio.BsLabel()
        Me.BtHL7 = New RalmeVio.BtZentevel()
        Me.TxCountry = New RalmeVio.bsTextbox()
        Me.BtReferringEdit = New RalmeVio.BtSmPatient()
        Me.BtEmail = New RalmeVio.BtSmEmail()
        Me.TxConPhone = New RalmeVio.bsMask.bsTxPhone()
        Me.BtProviderEdit = New RalmeVio.BtSmPatient()
        Me.TxZipCode = New RalmeVio.spLookUpZipCodeControl()
        Me.LbZip = New RalmeVio.BsLabel()
        Me.LbState = New RalmeVio.BsLabel()
        Me.LbWorkPhone = New RalmeVio.BsLabel()
        Me.TxAddress1 = New RalmeVio.bsTextbox()
        Me.LbHomePhone = New RalmeVio.BsLabel()
        Me.LbReferring = New RalmeVio.BsLabel()
        Me.LbSex = New RalmeVio.BsLabel()
        Me.TxPhone2 = New RalmeVio.bsMask.bsTxPhoneExt()
        Me.TxPhone1 = New RalmeVio.bsMask.bsTxPhone()
        Me.LbCity = New RalmeVio.BsLabel()
        Me.ChSignature = New RalmeVio.BsCheckBox()
        Me.LbAddress1 = New RalmeVio.BsLabel()
        Me.TxCity = New RalmeVio.bsTextbox()
        Me.Label18 = New RalmeVio.BsLabel()
        Me.LbAddress2 = New RalmeVio.BsLabel()
        Me.CmProvider = New RalmeVio.spCmbProvider2()
        Me.CmState = New RalmeVio.spCmbStates()
        Me.TxAddress2 = New RalmeVio.bsTextbox()
        Me.CmProvRef = New RalmeVio.spCmbReferring()
        Me.TxConRel = New RalmeVio.bsTextbox()
        Me.TxContact = New RalmeVio.bsTextbox()
        Me.LbMaritalStatus = New RalmeVio.BsLabel()
        Me.LbPhone = New RalmeVio.BsLabel()
        Me.LbRelation = New RalmeVio.BsLabel()
        Me.LbEmergencyContact = New RalmeVio.BsLabel()
        Me.BxTab11 = New RalmeVio.spBox()
        Me.TxSSN = New RalmeVio.bsMask.bsSSNTextBox()
        Me.TxDOB = New RalmeVio.bsMask.bsDateTextBox()
        Me.CmEmpStatus = New RalmeVio.spCmbEmploymentStatus()
        Me.LBEmploymentStatus = New RalmeVio.BsLabel()
        Me.CmMarital = New RalmeVio.spCmbMaritalStatus()
        Me.CmSex = New RalmeVio.bsComboBox()
        Me.LbSSN = New RalmeVio.BsLabel()
        Me.LbDOB = New RalmeVio.BsLabel()
        Me.BxTab21 = New RalmeVio.spBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.BsLabel19 = New RalmeVio.BsLabel()
        Me.CmPatientPayGroups = New RalmeVio.spCmbPatientPayGroups()
        Me.BsLabel18 = New RalmeVio.BsLabel()
        Me.TxGrCountry = New RalmeVio.bsTextbox()
        Me.TxGrMidName = New RalmeVio.bsTextbox()
        Me.LbGrMn = New RalmeVio.BsLabel()
        Me.btAddIns = New RalmeVio.bsBtAdd()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.RbInsuranceNo = New RalmeVio.BsRadioButton()
        Me.TxGrCity = New RalmeVio.bsTextbox()
        Me.RbInsuranceYes = New RalmeVio.BsRadioButton()
        Me.RbGrNo = New RalmeVio.BsRadioButton()
        Me.GrInsurance = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle391 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle388 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle385 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle382 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle379 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle376 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle373 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle370 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle367 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle364 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle361 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle358 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle355 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle352 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle349 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle346 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle343 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle340 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle337 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle334 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle331 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle328 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle325 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle322 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle319 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle316 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle313 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle310 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle307 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle304 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle301 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle298 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle295 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle292 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle289 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle286 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle283 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle280 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle277 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle274 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle271 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle268 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle265 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle262 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle259 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle256 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle253 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle246 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle234 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle222 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle210 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle198 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle186 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle174 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle165 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle156 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle147 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle138 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle129 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle120 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle111 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle102 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle93 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle84 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle75 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle66 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle57 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle48 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle39 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle30 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle21 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle12 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle248 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle244 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle240 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle236 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle232 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle228 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle224 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle220 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle216 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle212 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle208 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle204 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle200 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle196 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle192 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle188 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle184 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle180 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle176 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle172 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle169 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle166 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle163 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle160 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle157 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle154 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle151 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle148 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle145 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle142 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle139 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle136 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle133 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle130 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle127 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle124 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle121 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle118 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle115 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle112 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle109 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle106 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle103 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle100 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle97 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle94 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle91 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle88 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle85 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle82 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle79 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle76 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle73 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle70 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle67 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle64 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle61 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle58 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle55 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle52 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle49 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle46 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle43 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle40 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle37 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle34 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle31 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle28 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle25 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle22 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle19 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle16 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle13 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.RbGrYes = New RalmeVio.BsRadioButton()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.TxGrFirstName = New RalmeVio.bsTextbox()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.BxTab22 = New RalmeVio.spBox()
        Me.LbGuarantor = New RalmeVio.BsLabel()
        Me.TxGrAddress2 = New RalmeVio.bsTextbox()
        Me.TxGrLastName = New RalmeVio.bsTextbox()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.Label1 = New RalmeVio.BsLabel()
        Me.Label6 = New RalmeVio.BsLabel()
        Me.TxGrAddress1 = New RalmeVio.bsTextbox()
        Me.Label4 = New RalmeVio.BsLabel()
        Me.Label7 = New RalmeVio.BsLabel()
        Me.Label3 = New RalmeVio.BsLabel()
        Me.TxGrZipCode = New RalmeVio.spLookUpZipCodeControl()
        Me.CmbGrState = New RalmeVio.spCmbStates()
        Me.Label5 = New RalmeVio.BsLabel()
        Me.BxTab12 = New RalmeVio.spBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.BtPrintNote = New RalmeVio.BtPrint()
        Me.BtCheckAll = New RalmeVio.BtReProcess()
        Me.BtPrintDoc = New RalmeVio.BtPrint()
        Me.BtDocDelete = New RalmeVio.bsBtDelete()
        Me.BtDocAdd = New RalmeVio.bsBtAdd()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.GrDocs = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle392 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle389 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle386 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle383 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle380 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle377 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle374 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle371 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle368 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle365 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle362 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle359 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle356 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle353 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle350 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle347 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle344 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle341 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle338 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle335 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle332 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle329 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle326 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle323 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle320 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle317 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle314 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle311 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle308 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle305 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle302 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle299 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle296 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle293 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle290 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle287 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle284 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle281 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle278 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle275 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle272 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle269 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle266 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle263 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle260 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle257 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle254 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle250 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle238 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle226 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle214 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle202 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle190 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle178 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle168 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle159 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle150 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle141 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle132 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle123 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle114 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle105 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle96 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle87 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle78 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle69 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle60 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle51 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle42 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle33 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle24 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle15 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle249 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle245 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle241 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle237 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle233 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle229 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle225 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle221 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle217 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle213 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle209 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle205 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle201 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle197 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle193 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle189 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle185 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle181 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle177 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle173 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle170 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle167 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle164 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle161 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle158 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle155 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle152 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle149 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle146 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle143 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle140 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle137 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle134 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle131 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle128 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle125 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle122 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle119 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle116 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle113 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle110 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle107 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle104 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle101 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle98 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle95 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle92 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle89 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle86 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle83 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle80 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle77 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle74 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle71 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle68 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle65 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle62 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle59 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle56 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle53 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle50 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle47 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle44 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle41 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle38 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle35 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle32 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle29 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle26 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle23 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle20 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle17 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle14 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.BtOpenDoc = New RalmeVio.bsBtEdit()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.TxNote = New RalmeVio.bsRichTextBox()
        Me.BxTab31 = New RalmeVio.spBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GridClosedClaims = New RalmeVio.bsGrid()
        Me.BtEditClaims = New RalmeVio.bsBtEdit()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.BsGroupBox4 = New RalmeVio.BsGroupBox()
        Me.ChChargeIntRate = New RalmeVio.BsCheckBox()
        Me.ChChargeFilingFee = New RalmeVio.BsCheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.BsGroupBox3 = New RalmeVio.BsGroupBox()
        Me.TxCasualityNumber = New RalmeVio.bsTextbox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TxWeight = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxHeight = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmCurrentIllnessQualifier = New RalmeVio.spCmbCurrentIllnessQualifier()
        Me.CmStates = New RalmeVio.spCmbStates()
        Me.BsLabel40 = New RalmeVio.BsLabel()
        Me.TxLastseen = New RalmeVio.bsMask.bsDateTextBox()
        Me.CmOtherProvider = New RalmeVio.spCmbOtherProvider()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LbSupPhys = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxRecallNote = New RalmeVio.bsTextbox()
        Me.CmCondition = New RalmeVio.spCmbClaimsConditions()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxCurIllness = New RalmeVio.bsMask.bsDateTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LbPriorAut = New System.Windows.Forms.Label()
        Me.CmPriorAut = New RalmeVio.spCmbPriorAut()
        Me.TxMedicalRecordNo = New RalmeVio.bsTextbox()
        Me.LbBox19 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxBox19 = New RalmeVio.bsTextbox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxLocDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxRecall = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbDate = New System.Windows.Forms.Label()
        Me.TbICD = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BtICD9Converter = New System.Windows.Forms.PictureBox()
        Me.CmDiagnosL = New RalmeVio.vsCmDiagnosV10()
        Me.CmDiagnosA = New RalmeVio.vsCmDiagnosV10()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmDiagnosK = New RalmeVio.vsCmDiagnosV10()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CmDiagnosJ = New RalmeVio.vsCmDiagnosV10()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CmDiagnosI = New RalmeVio.vsCmDiagnosV10()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.CmDiagnosH = New RalmeVio.vsCmDiagnosV10()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CmDiagnosG = New RalmeVio.vsCmDiagnosV10()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CmDiagnosF = New RalmeVio.vsCmDiagnosV10()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CmDiagnosE = New RalmeVio.vsCmDiagnosV10()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CmDiagnosD = New RalmeVio.vsCmDiagnosV10()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CmDiagnosC = New RalmeVio.vsCmDiagnosV10()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CmDiagnosB = New RalmeVio.vsCmDiagnosV10()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmDiag1 = New RalmeVio.vsCmDiagnos()
        Me.CmDiag3 = New RalmeVio.vsCmDiagnos()
        Me.CmDiag2 = New RalmeVio.vsCmDiagnos()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CmDiag4 = New RalmeVio.vsCmDiagnos()
        Me.CmDiag5 = New RalmeVio.vsCmDiagnos()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CmDiag6 = New RalmeVio.vsCmDiagnos()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BtPatScheduleSearch = New RalmeVio.bsBtFind()
        Me.LbScheduleTo = New RalmeVio.BsLabel()
        Me.TxScheduleTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbScheduleFrom = New RalmeVio.BsLabel()
        Me.TxScheduleFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.GridPatSchedules = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle393 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle390 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle387 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle384 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle381 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle378 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle375 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle372 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle369 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle366 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle363 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle360 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle357 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle354 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle351 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle348 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle345 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle342 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle339 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle336 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle333 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle330 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle327 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle324 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle321 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle318 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle315 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle312 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle309 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle306 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle303 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle300 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle297 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle294 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle291 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle288 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle285 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle282 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle279 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle276 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle273 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle270 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle267 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle264 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle261 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle258 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle255 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle252 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle242 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle230 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle218 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle206 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle194 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle182 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle171 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle162 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle153 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle144 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle135 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle126 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle117 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle108 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle99 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle90 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle81 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle72 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle63 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle54 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle45 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle36 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle27 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle18 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle251 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle247 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle243 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle239 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle235 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle231 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle227 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle223 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle219 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle215 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle211 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle207 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle203 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle199 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle195 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle191 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle187 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle183 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle179 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle175 = New System.Windows.Forms.DataGridTableStyle()
        Me.BsLabel16 = New RalmeVio.BsLabel()
        Me.BsLabel14 = New RalmeVio.BsLabel()
        Me.BsLabel13 = New RalmeVio.BsLabel()
        Me.TxVisitsLast = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxVisitsFirst = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxNumberCancellation = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxVisitsNumber = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.BsLabel12 = New RalmeVio.BsLabel()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.SpBox4 = New RalmeVio.spBox()
        Me.SpBox6 = New RalmeVio.spBox()
        Me.SpBox2 = New RalmeVio.spBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.BtDataInUse = New RalmeVio.bsBtInUse()
        Me.BtDeleteTransportation = New RalmeVio.bsBtDelete()
        Me.BtEditTransportation = New RalmeVio.bsBtEdit()
        Me.BtAddTransportation = New RalmeVio.bsBtAdd()
        Me.GridTransportation = New RalmeVio.bsGrid()
        Me.BsLabel15 = New RalmeVio.BsLabel()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.BtToDoList = New RalmeVio.bsBtToDoList(Me.components)
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbEntryDate = New RalmeVio.BsLabel()
        Me.TxPan = New RalmeVio.bsTextbox()
        Me.LbPAN = New RalmeVio.BsLabel()
        Me.TxMiddleName = New RalmeVio.bsTextbox()
        Me.TxLastName = New RalmeVio.bsTextbox()
        Me.LbLastName = New RalmeVio.BsLabel()
        Me.TxFirstName = New RalmeVio.bsTextbox()
        Me.LbFirstName = New RalmeVio.BsLabel()
        Me.LbMn = New RalmeVio.BsLabel()
        Me.CmPatGroup = New RalmeVio.spCmbPatGroup()
        Me.LbGroup = New RalmeVio.BsLabel()
        Me.BtSaveAdd = New RalmeVio.bsBtSaveAdj()
        Me.BtRptSuperBill = New RalmeVio.BtPrint()
        Me.ChRetire = New RalmeVio.BsCheckBox()
        Me.LbPatBal = New RalmeVio.BsLabel()
        Me.LbInsuBal = New RalmeVio.BsLabel()
        Me.LbOpenClaimsVal = New RalmeVio.BsLabel()
        Me.LbPatBalVal = New RalmeVio.BsLabel()
        Me.LbInsuBalVal = New RalmeVio.BsLabel()
        Me.LbOpenClaims = New RalmeVio.BsLabel()
        Me.LbPendingBal = New RalmeVio.BsLabel()
        Me.LbPendingBalVal = New RalmeVio.BsLabel()
        Me.BtRefresh = New RalmeVio.bsBtTbRefreshPatient()
        Me.LbAmountCoPay = New RalmeVio.BsLabel()
        Me.LbFloatingCoPay = New RalmeVio.BsLabel()
        Me.TxSuffix = New RalmeVio.bsTextbox()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsMaskedContextMenu1 = New RalmeVio.bsMask.bsMaskedContextMenu()
        Me.BtMDToolBox = New RalmeVio.bsBtTbMDTB()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.LbDeductibles = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.TxEmergencyPhone = New RalmeVio.bsMask.bsTxPhone()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.TxEmergencyContact = New RalmeVio.bsTextbox()
        Me.BsGroupBox5 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox6 = New RalmeVio.BsGroupBox()
        Me.BtAddClaim = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtUB04Claim = New System.Windows.Forms.PictureBox()
        Me.BtWCClaim = New System.Windows.Forms.PictureBox()
        Me.BtClaims = New System.Windows.Forms.PictureBox()
        Me.BtPaynAdj = New System.Windows.Forms.PictureBox()
        Me.BtCoPay = New System.Windows.Forms.PictureBox()
        Me.BtTransactions = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.GrInsurance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.GrDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.GridClosedClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.BsGroupBox4.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.TbICD.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.BtICD9Converter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.GridPatSchedules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.GridTransportation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox5.SuspendLayout()
        Me.BsGroupBox6.SuspendLayout()
        CType(Me.BtAddClaim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtUB04Claim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtWCClaim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtPaynAdj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtCoPay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(468, 604)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(80, 25)
        Me.BtCancel.TabIndex = 3
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(382, 604)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(80, 25)
        Me.BtSave.TabIndex = 2
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TbICD)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(120, 18)
        Me.TabControl1.Location = New System.Drawing.Point(8, 19)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(527, 354)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 6
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.BsLabel17)
        Me.TabPage1.Controls.Add(Me.BtHL7)
        Me.TabPage1.Controls.Add(Me.TxCountry)
        Me.TabPage1.Controls.Add(Me.BtReferringEdit)
        Me.TabPage1.Controls.Add(Me.BtEmail)
        Me.TabPage1.Controls.Add(Me.TxConPhone)
        Me.TabPage1.Controls.Add(Me.BtProviderEdit)
        Me.TabPage1.Controls.Add(Me.TxZipCode)
        Me.TabPage1.Controls.Add(Me.LbZip)
        Me.TabPage1.Controls.Add(Me.LbState)
        Me.TabPage1.Controls.Add(Me.LbWorkPhone)
        Me.TabPage1.Controls.Add(Me.TxAddress1)
        Me.TabPage1.Controls.Add(Me.LbHomePhone)
        Me.TabPage1.Controls.Add(Me.LbReferring)
        Me.TabPage1.Controls.Add(Me.LbSex)
        Me.TabPage1.Controls.Add(Me.TxPhone2)
        Me.TabPage1.Controls.Add(Me.TxPhone1)
        Me.TabPage1.Controls.Add(Me.LbCity)
        Me.TabPage1.Controls.Add(Me.ChSignature)
        Me.TabPage1.Controls.Add(Me.LbAddress1)
        Me.TabPage1.Controls.Add(Me.TxCity)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.LbAddress2)
        Me.TabPage1.Controls.Add(Me.CmProvider)
        Me.TabPage1.Controls.Add(Me.CmState)
        Me.TabPage1.Controls.Add(Me.TxAddress2)
        Me.TabPage1.Controls.Add(Me.CmProvRef)
        Me.TabPage1.Controls.Add(Me.TxConRel)
        Me.TabPage1.Controls.Add(Me.TxContact)
        Me.TabPage1.Controls.Add(Me.LbMaritalStatus)
        Me.TabPage1.Controls.Add(Me.LbPhone)
        Me.TabPage1.Controls.Add(Me.LbRelation)
        Me.TabPage1.Controls.Add(Me.LbEmergencyContact)
        Me.TabPage1.Controls.Add(Me.BxTab11)
        Me.TabPage1.Controls.Add(Me.TxSSN)
        Me.TabPage1.Controls.Add(Me.TxDOB)
        Me.TabPage1.Controls.Add(Me.CmEmpStatus)
        Me.TabPage1.Controls.Add(Me.LBEmploymentStatus)
        Me.TabPage1.Controls.Add(Me.CmMarital)
        Me.TabPage1.Controls.Add(Me.CmSex)
        Me.TabPage1.Controls.Add(Me.LbSSN)
        Me.TabPage1.Controls.Add(Me.LbDOB)
        Me.TabPage1.Controls.Add(Me.BxTab21)
        Me.TabPage1.Location = New System.Drawing.Point(4, 43)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(519, 307)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Demo&graphic"
        '
        'BsLabel17
        '
        Me.BsLabel17.Location = New System.Drawing.Point(142, 128)
        Me.BsLabel17.Name = "BsLabel17"
        Me.BsLabel17.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel17.TabIndex = 46
        Me.BsLabel17.Text = "Cntry"
        Me.BsLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtHL7
        '
        Me.BtHL7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtHL7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtHL7.Hint = ""
        Me.BtHL7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtHL7.Location = New System.Drawing.Point(267, 77)
        Me.BtHL7.Name = "BtHL7"
        Me.BtHL7.Size = New System.Drawing.Size(38, 19)
        Me.BtHL7.TabIndex = 111
        Me.BtHL7.Text = "HL7"
        Me.BtHL7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtHL7.Visible = False
        '
        'TxCountry
        '
        Me.TxCountry.IsGreenEmptyAlways = False
        Me.TxCountry.IsMandatory = False
        Me.TxCountry.Location = New System.Drawing.Point(183, 128)
        Me.TxCountry.MaxLength = 30
        Me.TxCountry.Name = "TxCountry"
        Me.TxCountry.Size = New System.Drawing.Size(57, 20)
        Me.TxCountry.TabIndex = 5
        '
        'BtReferringEdit
        '
        Me.BtReferringEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtReferringEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtReferringEdit.Hint = ""
        Me.BtReferringEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtReferringEdit.Location = New System.Drawing.Point(490, 278)
        Me.BtReferringEdit.Name = "BtReferringEdit"
        Me.BtReferringEdit.Size = New System.Drawing.Size(20, 20)
        Me.BtReferringEdit.TabIndex = 44
        Me.BtReferringEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtReferringEdit.Visible = False
        '
        'BtEmail
        '
        Me.BtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEmail.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEmail.Hint = ""
        Me.BtEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEmail.Location = New System.Drawing.Point(480, 126)
        Me.BtEmail.Name = "BtEmail"
        Me.BtEmail.Size = New System.Drawing.Size(22, 22)
        Me.BtEmail.TabIndex = 11
        Me.BtEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxConPhone
        '
        Me.TxConPhone.ExcludeMaskFromValue = False
        Me.TxConPhone.Location = New System.Drawing.Point(393, 28)
        Me.TxConPhone.MaxLength = 30
        Me.TxConPhone.Name = "TxConPhone"
        Me.TxConPhone.Size = New System.Drawing.Size(85, 20)
        Me.TxConPhone.TabIndex = 6
        Me.TxConPhone.Text = "(   )    -    "
        Me.TxConPhone.Value = ""
        '
        'BtProviderEdit
        '
        Me.BtProviderEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtProviderEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtProviderEdit.Hint = ""
        Me.BtProviderEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtProviderEdit.Location = New System.Drawing.Point(236, 278)
        Me.BtProviderEdit.Name = "BtProviderEdit"
        Me.BtProviderEdit.Size = New System.Drawing.Size(20, 20)
        Me.BtProviderEdit.TabIndex = 42
        Me.BtProviderEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtProviderEdit.Visible = False
        '
        'TxZipCode
        '
        Me.TxZipCode.IsGreenEmptyAlways = False
        Me.TxZipCode.IsMandatory = False
        Me.TxZipCode.IsReadOnly = False
        Me.TxZipCode.Location = New System.Drawing.Point(90, 77)
        Me.TxZipCode.Name = "TxZipCode"
        Me.TxZipCode.Size = New System.Drawing.Size(135, 20)
        Me.TxZipCode.TabIndex = 2
        Me.TxZipCode.TextExt = ""
        Me.TxZipCode.Value = 0
        '
        'LbZip
        '
        Me.LbZip.Location = New System.Drawing.Point(15, 77)
        Me.LbZip.Name = "LbZip"
        Me.LbZip.Size = New System.Drawing.Size(35, 20)
        Me.LbZip.TabIndex = 0
        Me.LbZip.Text = "Zip"
        Me.LbZip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbState
        '
        Me.LbState.Location = New System.Drawing.Point(15, 127)
        Me.LbState.Name = "LbState"
        Me.LbState.Size = New System.Drawing.Size(35, 20)
        Me.LbState.TabIndex = 0
        Me.LbState.Text = "State"
        Me.LbState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbWorkPhone
        '
        Me.LbWorkPhone.Location = New System.Drawing.Point(311, 76)
        Me.LbWorkPhone.Name = "LbWorkPhone"
        Me.LbWorkPhone.Size = New System.Drawing.Size(75, 20)
        Me.LbWorkPhone.TabIndex = 0
        Me.LbWorkPhone.Text = "Work Phone"
        Me.LbWorkPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAddress1
        '
        Me.TxAddress1.IsGreenEmptyAlways = False
        Me.TxAddress1.IsMandatory = False
        Me.TxAddress1.Location = New System.Drawing.Point(90, 27)
        Me.TxAddress1.Name = "TxAddress1"
        Me.TxAddress1.Size = New System.Drawing.Size(215, 20)
        Me.TxAddress1.TabIndex = 0
        '
        'LbHomePhone
        '
        Me.LbHomePhone.Location = New System.Drawing.Point(311, 52)
        Me.LbHomePhone.Name = "LbHomePhone"
        Me.LbHomePhone.Size = New System.Drawing.Size(77, 20)
        Me.LbHomePhone.TabIndex = 0
        Me.LbHomePhone.Text = "Home Phone"
        Me.LbHomePhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbReferring
        '
        Me.LbReferring.Location = New System.Drawing.Point(262, 278)
        Me.LbReferring.Name = "LbReferring"
        Me.LbReferring.Size = New System.Drawing.Size(54, 20)
        Me.LbReferring.TabIndex = 0
        Me.LbReferring.Text = "Referring"
        Me.LbReferring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbSex
        '
        Me.LbSex.Location = New System.Drawing.Point(336, 175)
        Me.LbSex.Name = "LbSex"
        Me.LbSex.Size = New System.Drawing.Size(30, 20)
        Me.LbSex.TabIndex = 0
        Me.LbSex.Text = "Sex"
        Me.LbSex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPhone2
        '
        Me.TxPhone2.ExcludeMaskFromValue = False
        Me.TxPhone2.Location = New System.Drawing.Point(393, 76)
        Me.TxPhone2.Name = "TxPhone2"
        Me.TxPhone2.Size = New System.Drawing.Size(109, 20)
        Me.TxPhone2.TabIndex = 8
        Me.TxPhone2.Text = "(   )    -     ext      "
        Me.TxPhone2.Value = ""
        '
        'TxPhone1
        '
        Me.TxPhone1.ExcludeMaskFromValue = False
        Me.TxPhone1.Location = New System.Drawing.Point(393, 53)
        Me.TxPhone1.MaxLength = 30
        Me.TxPhone1.Name = "TxPhone1"
        Me.TxPhone1.Size = New System.Drawing.Size(85, 20)
        Me.TxPhone1.TabIndex = 7
        Me.TxPhone1.Text = "(   )    -    "
        Me.TxPhone1.Value = ""
        '
        'LbCity
        '
        Me.LbCity.Location = New System.Drawing.Point(15, 102)
        Me.LbCity.Name = "LbCity"
        Me.LbCity.Size = New System.Drawing.Size(40, 20)
        Me.LbCity.TabIndex = 0
        Me.LbCity.Text = "City"
        Me.LbCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChSignature
        '
        Me.ChSignature.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChSignature.Location = New System.Drawing.Point(271, 235)
        Me.ChSignature.Name = "ChSignature"
        Me.ChSignature.Size = New System.Drawing.Size(120, 24)
        Me.ChSignature.TabIndex = 17
        Me.ChSignature.Text = "Signature on File?"
        '
        'LbAddress1
        '
        Me.LbAddress1.Location = New System.Drawing.Point(15, 27)
        Me.LbAddress1.Name = "LbAddress1"
        Me.LbAddress1.Size = New System.Drawing.Size(65, 20)
        Me.LbAddress1.TabIndex = 0
        Me.LbAddress1.Text = "Address 1"
        Me.LbAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCity
        '
        Me.TxCity.IsGreenEmptyAlways = False
        Me.TxCity.IsMandatory = False
        Me.TxCity.Location = New System.Drawing.Point(90, 102)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(150, 20)
        Me.TxCity.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 278)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(50, 20)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Provider"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbAddress2
        '
        Me.LbAddress2.Location = New System.Drawing.Point(15, 52)
        Me.LbAddress2.Name = "LbAddress2"
        Me.LbAddress2.Size = New System.Drawing.Size(60, 20)
        Me.LbAddress2.TabIndex = 0
        Me.LbAddress2.Text = "Address 2"
        Me.LbAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = False
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.ItemHeight = 15
        Me.CmProvider.Location = New System.Drawing.Point(60, 278)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(170, 21)
        Me.CmProvider.TabIndex = 41
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
