Partial Class FrOptions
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

  Friend WithEvents TpCredentials As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents TxPassword As System.Windows.Forms.TextBox
  Friend WithEvents TxAccountId As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents TpEMR As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents TxEMRName As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents ChIsEMR As System.Windows.Forms.CheckBox
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents TxContact As System.Windows.Forms.TextBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents TxAppName As System.Windows.Forms.TextBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents ChIsHLParentId As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents TxClaimScrubbingPassword As System.Windows.Forms.TextBox
  Friend WithEvents TxClaimScrubbingUserName As System.Windows.Forms.TextBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents ChIsSites As System.Windows.Forms.CheckBox
  Friend WithEvents GbInsurance As System.Windows.Forms.GroupBox
  Friend WithEvents GbPatients As System.Windows.Forms.GroupBox
  Friend WithEvents Gb1500Form As System.Windows.Forms.GroupBox
  Friend WithEvents GbOther As System.Windows.Forms.GroupBox
  Friend WithEvents TxWebSite As System.Windows.Forms.TextBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents TabHL7 As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
  Friend WithEvents TxFTPServer As System.Windows.Forms.TextBox
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents TxFTPPwd As System.Windows.Forms.TextBox
  Friend WithEvents TxFTPUserName As System.Windows.Forms.TextBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents TxFTPFolder As System.Windows.Forms.TextBox
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents BtMarkUnsent As BtZentevel
  Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
  Friend WithEvents TxEHRWebsite As System.Windows.Forms.TextBox
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
  Friend WithEvents TxPrescribePracticeName As System.Windows.Forms.TextBox
  Friend WithEvents TxPrescribePracticeId As System.Windows.Forms.TextBox
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents TxPrescribeAuthKey As System.Windows.Forms.TextBox
  Friend WithEvents TxPrescribeAccountId As System.Windows.Forms.TextBox
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents ChClaimAutoCoPay As System.Windows.Forms.CheckBox
  Friend WithEvents ChDFT As RalmeVio.BsCheckBox
  Friend WithEvents ChSIU As RalmeVio.BsCheckBox
  Friend WithEvents ChADT As RalmeVio.BsCheckBox
  Friend WithEvents TbAlerts As System.Windows.Forms.TabPage
  Friend WithEvents GridAlerts As bsGrid
  Friend WithEvents BtEditAlerts As bsBtEdit
  Friend WithEvents TxPatientAlertDays As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents TxOutgoingFolder As System.Windows.Forms.TextBox
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents TxIncomingFolder As System.Windows.Forms.TextBox
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents BtBrowse2 As BtZentevel
  Friend WithEvents BtBrowse1 As BtZentevel
  Friend WithEvents ChFileDateInBox31 As System.Windows.Forms.CheckBox
  Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents TxSlyceClientKey As System.Windows.Forms.TextBox
  Friend WithEvents ChIsUseSlyce As RalmeVio.BsCheckBox
  Friend WithEvents ChIsDisCheckPatient As System.Windows.Forms.CheckBox
  Friend WithEvents ChIsDiffClaims As System.Windows.Forms.CheckBox
  Friend WithEvents TxAreaCode As bsMask.bsTxPhoneAreaCode
  Friend WithEvents LbOther2 As RalmeVio.BsLabel
  Friend WithEvents ChIsPAN2 As System.Windows.Forms.CheckBox
  Friend WithEvents LbPatients3 As RalmeVio.BsLabel
  Friend WithEvents Lb1500B As RalmeVio.BsLabel
  Friend WithEvents ChHide1500SecClaim As System.Windows.Forms.CheckBox
  Friend WithEvents TxRate1 As bsTextbox
  Friend WithEvents LbRate5 As RalmeVio.BsLabel
  Friend WithEvents LbRate4 As RalmeVio.BsLabel
  Friend WithEvents LbRate3 As RalmeVio.BsLabel
  Friend WithEvents LbRate2 As RalmeVio.BsLabel
  Friend WithEvents LbRate1 As RalmeVio.BsLabel
  Friend WithEvents TxRate2 As bsTextbox
  Friend WithEvents TxRate4 As bsTextbox
  Friend WithEvents TxRate3 As bsTextbox
  Friend WithEvents TxRate5 As bsTextbox
  Friend WithEvents LbRate As RalmeVio.BsLabel
  Friend WithEvents LbPatients2 As RalmeVio.BsLabel
  Friend WithEvents TxNextPAN As RalmeVio.bsMask.bsDecimalTextBox
  Friend WithEvents TbOptions As bsTabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents TxBackDays As RalmeVio.bsMask.bsDecimalTextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents ChIsFuture As System.Windows.Forms.CheckBox
  Friend WithEvents ChIsBackBays As System.Windows.Forms.CheckBox

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrOptions))
    Me.TxRate1 = New RalmeVio.bsTextbox()
    Me.TxRate2 = New RalmeVio.bsTextbox()
    Me.TxRate4 = New RalmeVio.bsTextbox()
    Me.TxRate3 = New RalmeVio.bsTextbox()
    Me.LbRate5 = New RalmeVio.BsLabel()
    Me.LbRate4 = New RalmeVio.BsLabel()
    Me.LbRate3 = New RalmeVio.BsLabel()
    Me.LbRate2 = New RalmeVio.BsLabel()
    Me.LbRate1 = New RalmeVio.BsLabel()
    Me.TxRate5 = New RalmeVio.bsTextbox()
    Me.LbRate = New RalmeVio.BsLabel()
    Me.LbPatients2 = New RalmeVio.BsLabel()
    Me.TxNextPAN = New RalmeVio.bsMask.bsDecimalTextBox()
    Me.TbOptions = New RalmeVio.bsTabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.GbInsurance = New System.Windows.Forms.GroupBox()
    Me.GbPatients = New System.Windows.Forms.GroupBox()
    Me.ChIsPAN2 = New System.Windows.Forms.CheckBox()
    Me.LbPatients3 = New RalmeVio.BsLabel()
    Me.Gb1500Form = New System.Windows.Forms.GroupBox()
    Me.ChHide1500SecClaim = New System.Windows.Forms.CheckBox()
    Me.Lb1500B = New RalmeVio.BsLabel()
    Me.GbOther = New System.Windows.Forms.GroupBox()
    Me.TxAreaCode = New RalmeVio.bsMask.bsTxPhoneAreaCode()
    Me.LbOther2 = New RalmeVio.BsLabel()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.ChIsBackBays = New System.Windows.Forms.CheckBox()
    Me.ChIsFuture = New System.Windows.Forms.CheckBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.TxBackDays = New RalmeVio.bsMask.bsDecimalTextBox()
    Me.GroupBox5 = New System.Windows.Forms.GroupBox()
    Me.ChFileDateInBox31 = New System.Windows.Forms.CheckBox()
    Me.ChClaimAutoCoPay = New System.Windows.Forms.CheckBox()
    Me.ChIsSites = New System.Windows.Forms.CheckBox()
    Me.ChIsHLParentId = New System.Windows.Forms.CheckBox()
    Me.ChIsDiffClaims = New System.Windows.Forms.CheckBox()
    Me.ChIsDisCheckPatient = New System.Windows.Forms.CheckBox()
    Me.TpCredentials = New System.Windows.Forms.TabPage()
    Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
    Me.ChIsUseSlyce = New RalmeVio.BsCheckBox()
    Me.Label23 = New System.Windows.Forms.Label()
    Me.TxSlyceClientKey = New System.Windows.Forms.TextBox()
    Me.GroupBox8 = New System.Windows.Forms.GroupBox()
    Me.TxPrescribePracticeName = New System.Windows.Forms.TextBox()
    Me.TxPrescribePracticeId = New System.Windows.Forms.TextBox()
    Me.Label18 = New System.Windows.Forms.Label()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.TxPrescribeAuthKey = New System.Windows.Forms.TextBox()
    Me.TxPrescribeAccountId = New System.Windows.Forms.TextBox()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.Label17 = New System.Windows.Forms.Label()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.TxClaimScrubbingPassword = New System.Windows.Forms.TextBox()
    Me.TxClaimScrubbingUserName = New System.Windows.Forms.TextBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.TxWebSite = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.TxPassword = New System.Windows.Forms.TextBox()
    Me.TxAccountId = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.TpEMR = New System.Windows.Forms.TabPage()
    Me.GroupBox7 = New System.Windows.Forms.GroupBox()
    Me.TxEHRWebsite = New System.Windows.Forms.TextBox()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.TxContact = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.TxAppName = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.ChIsEMR = New System.Windows.Forms.CheckBox()
    Me.TxEMRName = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.TabHL7 = New System.Windows.Forms.TabPage()
    Me.GroupBox6 = New System.Windows.Forms.GroupBox()
    Me.BtBrowse2 = New RalmeVio.BtZentevel()
    Me.BtBrowse1 = New RalmeVio.BtZentevel()
    Me.TxOutgoingFolder = New System.Windows.Forms.TextBox()
    Me.Label22 = New System.Windows.Forms.Label()
    Me.TxIncomingFolder = New System.Windows.Forms.TextBox()
    Me.Label21 = New System.Windows.Forms.Label()
    Me.ChDFT = New RalmeVio.BsCheckBox()
    Me.ChSIU = New RalmeVio.BsCheckBox()
    Me.ChADT = New RalmeVio.BsCheckBox()
    Me.BtMarkUnsent = New RalmeVio.BtZentevel()
    Me.TxFTPFolder = New System.Windows.Forms.TextBox()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.TxFTPServer = New System.Windows.Forms.TextBox()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.TxFTPPwd = New System.Windows.Forms.TextBox()
    Me.TxFTPUserName = New System.Windows.Forms.TextBox()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.TbAlerts = New System.Windows.Forms.TabPage()
    Me.TxPatientAlertDays = New System.Windows.Forms.NumericUpDown()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.BtEditAlerts = New RalmeVio.bsBtEdit()
    Me.GridAlerts = New RalmeVio.bsGrid()
    Me.TbOptions.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.GbInsurance.SuspendLayout()
    Me.GbPatients.SuspendLayout()
    Me.Gb1500Form.SuspendLayout()
    Me.GbOther.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    Me.TpCredentials.SuspendLayout()
    Me.BsGroupBox1.SuspendLayout()
    Me.GroupBox8.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.TpEMR.SuspendLayout()
    Me.GroupBox7.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabHL7.SuspendLayout()
    Me.GroupBox6.SuspendLayout()
    Me.TbAlerts.SuspendLayout()
    CType(Me.TxPatientAlertDays, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'BtCancel
    '
    Me.BtCancel.Location = New System.Drawing.Point(329, 331)
    Me.BtCancel.TabIndex = 1
    '
    'BtSave
    '
    Me.BtSave.Location = New System.Drawing.Point(234, 331)
    Me.BtSave.TabIndex = 0
    '
    'TxRate1
    '
    Me.TxRate1.IsGreenEmptyAlways = False
    Me.TxRate1.IsMandatory = False
    Me.TxRate1.Location = New System.Drawing.Point(76, 35)
    Me.TxRate1.MaxLength = 4
    Me.TxRate1.Name = "TxRate1"
    Me.TxRate1.Size = New System.Drawing.Size(55, 20)
    Me.TxRate1.TabIndex = 4
    '
    'TxRate2
    '
    Me.TxRate2.IsGreenEmptyAlways = False
    Me.TxRate2.IsMandatory = False
    Me.TxRate2.Location = New System.Drawing.Point(131, 35)
    Me.TxRate2.MaxLength = 4
    Me.TxRate2.Name = "TxRate2"
    Me.TxRate2.Size = New System.Drawing.Size(55, 20)
    Me.TxRate2.TabIndex = 6
    '
    'TxRate4
    '
    Me.TxRate4.IsGreenEmptyAlways = False
    Me.TxRate4.IsMandatory = False
    Me.TxRate4.Location = New System.Drawing.Point(241, 35)
    Me.TxRate4.MaxLength = 4
    Me.TxRate4.Name = "TxRate4"
    Me.TxRate4.Size = New System.Drawing.Size(55, 20)
    Me.TxRate4.TabIndex = 10
    '
    'TxRate3
    '
    Me.TxRate3.IsGreenEmptyAlways = False
    Me.TxRate3.IsMandatory = False
    Me.TxRate3.Location = New System.Drawing.Point(186, 35)
    Me.TxRate3.MaxLength = 4
    Me.TxRate3.Name = "TxRate3"
    Me.TxRate3.Size = New System.Drawing.Size(55, 20)
    Me.TxRate3.TabIndex = 8
    '
    'LbRate5
    '
    Me.LbRate5.Location = New System.Drawing.Point(301, 15)
    Me.LbRate5.Name = "LbRate5"
    Me.LbRate5.Size = New System.Drawing.Size(45, 15)
    Me.LbRate5.TabIndex = 0
    Me.LbRate5.Text = "5"
    Me.LbRate5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'LbRate4
    '
    Me.LbRate4.Location = New System.Drawing.Point(246, 15)
    Me.LbRate4.Name = "LbRate4"
    Me.LbRate4.Size = New System.Drawing.Size(45, 15)
    Me.LbRate4.TabIndex = 0
    Me.LbRate4.Text = "4"
    Me.LbRate4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'LbRate3
    '
    Me.LbRate3.Location = New System.Drawing.Point(191, 15)
    Me.LbRate3.Name = "LbRate3"
    Me.LbRate3.Size = New System.Drawing.Size(45, 15)
    Me.LbRate3.TabIndex = 0
    Me.LbRate3.Text = "3"
    Me.LbRate3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'LbRate2
    '
    Me.LbRate2.Location = New System.Drawing.Point(136, 15)
    Me.LbRate2.Name = "LbRate2"
    Me.LbRate2.Size = New System.Drawing.Size(45, 15)
    Me.LbRate2.TabIndex = 0
    Me.LbRate2.Text = "2"
    Me.LbRate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'LbRate1
    '
    Me.LbRate1.Location = New System.Drawing.Point(81, 15)
    Me.LbRate1.Name = "LbRate1"
    Me.LbRate1.Size = New System.Drawing.Size(45, 15)
    Me.LbRate1.TabIndex = 0
    Me.LbRate1.Text = "1"
    Me.LbRate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxRate5
    '
    Me.TxRate5.IsGreenEmptyAlways = False
    Me.TxRate5.IsMandatory = False
    Me.TxRate5.Location = New System.Drawing.Point(296, 35)
    Me.TxRate5.MaxLength = 4
    Me.TxRate5.Name = "TxRate5"
    Me.TxRate5.Size = New System.Drawing.Size(55, 20)
    Me.TxRate5.TabIndex = 12
    '
    'LbRate
    '
    Me.LbRate.Location = New System.Drawing.Point(6, 35)
    Me.LbRate.Name = "LbRate"
    Me.LbRate.Size = New System.Drawing.Size(65, 20)
    Me.LbRate.TabIndex = 0
    Me.LbRate.Text = "Rate Fields:"
    Me.LbRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'LbPatients2
    '
    Me.LbPatients2.Location = New System.Drawing.Point(6, 16)
    Me.LbPatients2.Name = "LbPatients2"
    Me.LbPatients2.Size = New System.Drawing.Size(90, 30)
    Me.LbPatients2.TabIndex = 0
    Me.LbPatients2.Text = "Next Patient Account Number"
    Me.LbPatients2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxNextPAN
    '
    Me.TxNextPAN.ExcludeMaskFromValue = False
    Me.TxNextPAN.InputMask = "########0"
    Me.TxNextPAN.Location = New System.Drawing.Point(101, 21)
    Me.TxNextPAN.Name = "TxNextPAN"
    Me.TxNextPAN.Size = New System.Drawing.Size(70, 20)
    Me.TxNextPAN.TabIndex = 21
    Me.TxNextPAN.Text = "        0"
    Me.TxNextPAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxNextPAN.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'TbOptions
    '
    Me.TbOptions.Controls.Add(Me.TabPage1)
    Me.TbOptions.Controls.Add(Me.TabPage2)
    Me.TbOptions.Controls.Add(Me.TpCredentials)
    Me.TbOptions.Controls.Add(Me.TpEMR)
    Me.TbOptions.Controls.Add(Me.TabHL7)
    Me.TbOptions.Controls.Add(Me.TbAlerts)
    Me.TbOptions.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
    Me.TbOptions.HotTrack = True
    Me.TbOptions.Location = New System.Drawing.Point(5, 5)
    Me.TbOptions.Name = "TbOptions"
    Me.TbOptions.SelectedIndex = 0
    Me.TbOptions.Size = New System.Drawing.Size(408, 320)
    Me.TbOptions.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
    Me.TbOptions.TabIndex = 32
    Me.TbOptions.TabStop = False
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.GbInsurance)
    Me.TabPage1.Controls.Add(Me.GbPatients)
    Me.TabPage1.Controls.Add(Me.Gb1500Form)
    Me.TabPage1.Controls.Add(Me.GbOther)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Size = New System.Drawing.Size(400, 294)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "&Options"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'GbInsurance
    '
    Me.GbInsurance.Controls.Add(Me.LbRate1)
    Me.GbInsurance.Controls.Add(Me.LbRate5)
    Me.GbInsurance.Controls.Add(Me.TxRate3)
    Me.GbInsurance.Controls.Add(Me.LbRate)
    Me.GbInsurance.Controls.Add(Me.TxRate4)
    Me.GbInsurance.Controls.Add(Me.LbRate2)
    Me.GbInsurance.Controls.Add(Me.TxRate1)
    Me.GbInsurance.Controls.Add(Me.TxRate2)
    Me.GbInsurance.Controls.Add(Me.TxRate5)
    Me.GbInsurance.Controls.Add(Me.LbRate3)
    Me.GbInsurance.Controls.Add(Me.LbRate4)
    Me.GbInsurance.Location = New System.Drawing.Point(3, 3)
    Me.GbInsurance.Name = "GbInsurance"
    Me.GbInsurance.Size = New System.Drawing.Size(394, 71)
    Me.GbInsurance.TabIndex = 93
    Me.GbInsurance.TabStop = False
    Me.GbInsurance.Text = "Insurance"
    '
    'GbPatients
    '
    Me.GbPatients.Controls.Add(Me.LbPatients2)
    Me.GbPatients.Controls.Add(Me.TxNextPAN)
    Me.GbPatients.Controls.Add(Me.ChIsPAN2)
    Me.GbPatients.Controls.Add(Me.LbPatients3)
    Me.GbPatients.Location = New System.Drawing.Point(3, 80)
    Me.GbPatients.Name = "GbPatients"
    Me.GbPatients.Size = New System.Drawing.Size(394, 70)
    Me.GbPatients.TabIndex = 94
    Me.GbPatients.TabStop = False
    Me.GbPatients.Text = "Patients"
    '
    'ChIsPAN2
    '
    Me.ChIsPAN2.Location = New System.Drawing.Point(211, 21)
    Me.ChIsPAN2.Name = "ChIsPAN2"
    Me.ChIsPAN2.Size = New System.Drawing.Size(135, 20)
    Me.ChIsPAN2.TabIndex = 22
    Me.ChIsPAN2.Text = "&Use First && Last name"
    Me.ChIsPAN2.UseVisualStyleBackColor = True
    '
    'LbPatients3
    '
    Me.LbPatients3.Location = New System.Drawing.Point(226, 41)
    Me.LbPatients3.Name = "LbPatients3"
    Me.LbPatients3.Size = New System.Drawing.Size(135, 15)
    Me.LbPatients3.TabIndex = 0
    Me.LbPatients3.Text = "in patient account number"
    Me.LbPatients3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Gb1500Form
    '
    Me.Gb1500Form.Controls.Add(Me.ChHide1500SecClaim)
    Me.Gb1500Form.Controls.Add(Me.Lb1500B)
    Me.Gb1500Form.Location = New System.Drawing.Point(3, 156)
    Me.Gb1500Form.Name = "Gb1500Form"
    Me.Gb1500Form.Size = New System.Drawing.Size(394, 65)
    Me.Gb1500Form.TabIndex = 95
    Me.Gb1500Form.TabStop = False
    Me.Gb1500Form.Text = "1500 Form"
    '
    'ChHide1500SecClaim
    '
    Me.ChHide1500SecClaim.Location = New System.Drawing.Point(9, 20)
    Me.ChHide1500SecClaim.Name = "ChHide1500SecClaim"
    Me.ChHide1500SecClaim.Size = New System.Drawing.Size(346, 17)
    Me.ChHide1500SecClaim.TabIndex = 30
    Me.ChHide1500SecClaim.Text = "When printing claims, do not print "
    Me.ChHide1500SecClaim.UseVisualStyleBackColor = True
    '
    'Lb1500B
    '
    Me.Lb1500B.Location = New System.Drawing.Point(24, 35)
    Me.Lb1500B.Name = "Lb1500B"
    Me.Lb1500B.Size = New System.Drawing.Size(354, 20)
    Me.Lb1500B.TabIndex = 0
    Me.Lb1500B.Text = "***Secondary / Tertiary / Independent Claims*** on top of form"
    Me.Lb1500B.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'GbOther
    '
    Me.GbOther.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GbOther.Controls.Add(Me.TxAreaCode)
    Me.GbOther.Controls.Add(Me.LbOther2)
    Me.GbOther.Location = New System.Drawing.Point(3, 227)
    Me.GbOther.Name = "GbOther"
    Me.GbOther.Size = New System.Drawing.Size(394, 61)
    Me.GbOther.TabIndex = 96
    Me.GbOther.TabStop = False
    Me.GbOther.Text = "Other"
    '
    'TxAreaCode
    '
    Me.TxAreaCode.ExcludeMaskFromValue = True
    Me.TxAreaCode.Location = New System.Drawing.Point(117, 27)
    Me.TxAreaCode.Name = "TxAreaCode"
    Me.TxAreaCode.Size = New System.Drawing.Size(35, 20)
    Me.TxAreaCode.TabIndex = 41
    Me.TxAreaCode.Text = "(   )"
    Me.TxAreaCode.Value = ""
    '
    'LbOther2
    '
    Me.LbOther2.Location = New System.Drawing.Point(6, 26)
    Me.LbOther2.Name = "LbOther2"
    Me.LbOther2.Size = New System.Drawing.Size(105, 20)
    Me.LbOther2.TabIndex = 0
    Me.LbOther2.Text = "Default Area Code"
    Me.LbOther2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.GroupBox4)
    Me.TabPage2.Controls.Add(Me.GroupBox5)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Size = New System.Drawing.Size(400, 294)
    Me.TabPage2.TabIndex = 2
    Me.TabPage2.Text = "&Data"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.ChIsBackBays)
    Me.GroupBox4.Controls.Add(Me.ChIsFuture)
    Me.GroupBox4.Controls.Add(Me.Label4)
    Me.GroupBox4.Controls.Add(Me.TxBackDays)
    Me.GroupBox4.Location = New System.Drawing.Point(15, 16)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(370, 76)
    Me.GroupBox4.TabIndex = 15
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Dates validation"
    '
    'ChIsBackBays
    '
    Me.ChIsBackBays.AutoSize = True
    Me.ChIsBackBays.Location = New System.Drawing.Point(6, 39)
    Me.ChIsBackBays.Name = "ChIsBackBays"
    Me.ChIsBackBays.Size = New System.Drawing.Size(212, 17)
    Me.ChIsBackBays.TabIndex = 3
    Me.ChIsBackBays.Text = "Do &not allow Date of Service older than"
    '
    'ChIsFuture
    '
    Me.ChIsFuture.AutoSize = True
    Me.ChIsFuture.Location = New System.Drawing.Point(6, 19)
    Me.ChIsFuture.Name = "ChIsFuture"
    Me.ChIsFuture.Size = New System.Drawing.Size(192, 17)
    Me.ChIsFuture.TabIndex = 2
    Me.ChIsFuture.Text = "Do not allow &future Date of Service"
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(271, 37)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(35, 20)
    Me.Label4.TabIndex = 0
    Me.Label4.Text = "days"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxBackDays
    '
    Me.TxBackDays.ExcludeMaskFromValue = False
    Me.TxBackDays.InputMask = "#####0"
    Me.TxBackDays.Location = New System.Drawing.Point(221, 37)
    Me.TxBackDays.MaxLength = 5
    Me.TxBackDays.Name = "TxBackDays"
    Me.TxBackDays.Size = New System.Drawing.Size(45, 20)
    Me.TxBackDays.TabIndex = 4
    Me.TxBackDays.Text = "     0"
    Me.TxBackDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxBackDays.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.ChFileDateInBox31)
    Me.GroupBox5.Controls.Add(Me.ChClaimAutoCoPay)
    Me.GroupBox5.Controls.Add(Me.ChIsSites)
    Me.GroupBox5.Controls.Add(Me.ChIsHLParentId)
    Me.GroupBox5.Controls.Add(Me.ChIsDiffClaims)
    Me.GroupBox5.Controls.Add(Me.ChIsDisCheckPatient)
    Me.GroupBox5.Location = New System.Drawing.Point(15, 114)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(370, 164)
    Me.GroupBox5.TabIndex = 16
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "Extended"
    '
    'ChFileDateInBox31
    '
    Me.ChFileDateInBox31.AutoSize = True
    Me.ChFileDateInBox31.Location = New System.Drawing.Point(6, 126)
    Me.ChFileDateInBox31.Name = "ChFileDateInBox31"
    Me.ChFileDateInBox31.Size = New System.Drawing.Size(137, 17)
    Me.ChFileDateInBox31.TabIndex = 16
    Me.ChFileDateInBox31.Text = "Use File Date in Box 31"
    '
    'ChClaimAutoCoPay
    '
    Me.ChClaimAutoCoPay.AutoSize = True
    Me.ChClaimAutoCoPay.Location = New System.Drawing.Point(6, 103)
    Me.ChClaimAutoCoPay.Name = "ChClaimAutoCoPay"
    Me.ChClaimAutoCoPay.Size = New System.Drawing.Size(114, 17)
    Me.ChClaimAutoCoPay.TabIndex = 15
    Me.ChClaimAutoCoPay.Text = "Claims Auto-Copay"
    '
    'ChIsSites
    '
    Me.ChIsSites.AutoSize = True
    Me.ChIsSites.Location = New System.Drawing.Point(6, 19)
    Me.ChIsSites.Name = "ChIsSites"
    Me.ChIsSites.Size = New System.Drawing.Size(113, 17)
    Me.ChIsSites.TabIndex = 10
    Me.ChIsSites.Text = "&Add fields for Sites"
    '
    'ChIsHLParentId
    '
    Me.ChIsHLParentId.AutoSize = True
    Me.ChIsHLParentId.Location = New System.Drawing.Point(6, 80)
    Me.ChIsHLParentId.Name = "ChIsHLParentId"
    Me.ChIsHLParentId.Size = New System.Drawing.Size(141, 17)
    Me.ChIsHLParentId.TabIndex = 14
    Me.ChIsHLParentId.Text = "&HL segment Parent ID #"
    '
    'ChIsDiffClaims
    '
    Me.ChIsDiffClaims.AutoSize = True
    Me.ChIsDiffClaims.Location = New System.Drawing.Point(6, 40)
    Me.ChIsDiffClaims.Name = "ChIsDiffClaims"
    Me.ChIsDiffClaims.Size = New System.Drawing.Size(209, 17)
    Me.ChIsDiffClaims.TabIndex = 12
    Me.ChIsDiffClaims.Text = "D&on't Consolidate Claims when Printing"
    '
    'ChIsDisCheckPatient
    '
    Me.ChIsDisCheckPatient.AutoSize = True
    Me.ChIsDisCheckPatient.Location = New System.Drawing.Point(6, 60)
    Me.ChIsDisCheckPatient.Name = "ChIsDisCheckPatient"
    Me.ChIsDisCheckPatient.Size = New System.Drawing.Size(338, 17)
    Me.ChIsDisCheckPatient.TabIndex = 13
    Me.ChIsDisCheckPatient.Text = "P&atient Database: Allow saving with uncompleted mandatory fields"
    '
    'TpCredentials
    '
    Me.TpCredentials.Controls.Add(Me.BsGroupBox1)
    Me.TpCredentials.Controls.Add(Me.GroupBox8)
    Me.TpCredentials.Controls.Add(Me.GroupBox3)
    Me.TpCredentials.Controls.Add(Me.GroupBox1)
    Me.TpCredentials.Location = New System.Drawing.Point(4, 22)
    Me.TpCredentials.Name = "TpCredentials"
    Me.TpCredentials.Padding = New System.Windows.Forms.Padding(3)
    Me.TpCredentials.Size = New System.Drawing.Size(400, 294)
    Me.TpCredentials.TabIndex = 3
    Me.TpCredentials.Text = "Credentials"
    Me.TpCredentials.UseVisualStyleBackColor = True
    '
    'BsGroupBox1
    '
    Me.BsGroupBox1.Controls.Add(Me.ChIsUseSlyce)
    Me.BsGroupBox1.Controls.Add(Me.Label23)
    Me.BsGroupBox1.Controls.Add(Me.TxSlyceClientKey)
    Me.BsGroupBox1.Location = New System.Drawing.Point(6, 226)
    Me.BsGroupBox1.Name = "BsGroupBox1"
    Me.BsGroupBox1.Size = New System.Drawing.Size(388, 62)
    Me.BsGroupBox1.TabIndex = 3
    Me.BsGroupBox1.TabStop = False
    Me.BsGroupBox1.Text = "CMSOnline Credentials"
    '
    'ChIsUseSlyce
    '
    Me.ChIsUseSlyce.AutoSize = True
    Me.ChIsUseSlyce.Location = New System.Drawing.Point(28, 29)
    Me.ChIsUseSlyce.Name = "ChIsUseSlyce"
    Me.ChIsUseSlyce.Size = New System.Drawing.Size(15, 14)
    Me.ChIsUseSlyce.TabIndex = 4
    Me.ChIsUseSlyce.UseVisualStyleBackColor = True
    '
    'Label23
    '
    Me.Label23.AutoSize = True
    Me.Label23.Location = New System.Drawing.Point(53, 29)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(28, 13)
    Me.Label23.TabIndex = 3
    Me.Label23.Text = "Key:"
    '
    'TxSlyceClientKey
    '
    Me.TxSlyceClientKey.Location = New System.Drawing.Point(88, 26)
    Me.TxSlyceClientKey.Name = "TxSlyceClientKey"
    Me.TxSlyceClientKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TxSlyceClientKey.Size = New System.Drawing.Size(233, 20)
    Me.TxSlyceClientKey.TabIndex = 2
    '
    'GroupBox8
    '
    Me.GroupBox8.Controls.Add(Me.TxPrescribePracticeName)
    Me.GroupBox8.Controls.Add(Me.TxPrescribePracticeId)
    Me.GroupBox8.Controls.Add(Me.Label18)
    Me.GroupBox8.Controls.Add(Me.Label19)
    Me.GroupBox8.Controls.Add(Me.TxPrescribeAuthKey)
    Me.GroupBox8.Controls.Add(Me.TxPrescribeAccountId)
    Me.GroupBox8.Controls.Add(Me.Label16)
    Me.GroupBox8.Controls.Add(Me.Label17)
    Me.GroupBox8.Location = New System.Drawing.Point(6, 142)
    Me.GroupBox8.Name = "GroupBox8"
    Me.GroupBox8.Size = New System.Drawing.Size(388, 78)
    Me.GroupBox8.TabIndex = 2
    Me.GroupBox8.TabStop = False
    Me.GroupBox8.Text = "MD ToolBox"
    '
    'TxPrescribePracticeName
    '
    Me.TxPrescribePracticeName.Location = New System.Drawing.Point(271, 49)
    Me.TxPrescribePracticeName.Name = "TxPrescribePracticeName"
    Me.TxPrescribePracticeName.Size = New System.Drawing.Size(108, 20)
    Me.TxPrescribePracticeName.TabIndex = 4
    '
    'TxPrescribePracticeId
    '
    Me.TxPrescribePracticeId.Location = New System.Drawing.Point(271, 19)
    Me.TxPrescribePracticeId.Name = "TxPrescribePracticeId"
    Me.TxPrescribePracticeId.Size = New System.Drawing.Size(108, 20)
    Me.TxPrescribePracticeId.TabIndex = 2
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.Location = New System.Drawing.Point(214, 52)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(51, 13)
    Me.Label18.TabIndex = 5
    Me.Label18.Text = "P. Name:"
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.Location = New System.Drawing.Point(204, 22)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(61, 13)
    Me.Label19.TabIndex = 3
    Me.Label19.Text = "Practice Id:"
    '
    'TxPrescribeAuthKey
    '
    Me.TxPrescribeAuthKey.Enabled = False
    Me.TxPrescribeAuthKey.Location = New System.Drawing.Point(88, 49)
    Me.TxPrescribeAuthKey.Name = "TxPrescribeAuthKey"
    Me.TxPrescribeAuthKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TxPrescribeAuthKey.Size = New System.Drawing.Size(108, 20)
    Me.TxPrescribeAuthKey.TabIndex = 1
    Me.TxPrescribeAuthKey.Text = "YOUR_MDTB_AUTH_KEY"
    '
    'TxPrescribeAccountId
    '
    Me.TxPrescribeAccountId.Enabled = False
    Me.TxPrescribeAccountId.Location = New System.Drawing.Point(88, 19)
    Me.TxPrescribeAccountId.Name = "TxPrescribeAccountId"
    Me.TxPrescribeAccountId.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TxPrescribeAccountId.Size = New System.Drawing.Size(108, 20)
    Me.TxPrescribeAccountId.TabIndex = 0
    Me.TxPrescribeAccountId.Text = "YOUR_MDTB_ACCOUNT_ID"
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Location = New System.Drawing.Point(25, 52)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(56, 13)
    Me.Label16.TabIndex = 1
    Me.Label16.Text = "Auth. Key:"
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.Location = New System.Drawing.Point(19, 22)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(62, 13)
    Me.Label17.TabIndex = 0
    Me.Label17.Text = "Account Id:"
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.TxClaimScrubbingPassword)
    Me.GroupBox3.Controls.Add(Me.TxClaimScrubbingUserName)
    Me.GroupBox3.Controls.Add(Me.Label8)
    Me.GroupBox3.Controls.Add(Me.Label9)
    Me.GroupBox3.Location = New System.Drawing.Point(6, 88)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(388, 48)
    Me.GroupBox3.TabIndex = 1
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Claim Scrubbing"
    '
    'TxClaimScrubbingPassword
    '
    Me.TxClaimScrubbingPassword.Location = New System.Drawing.Point(271, 19)
    Me.TxClaimScrubbingPassword.Name = "TxClaimScrubbingPassword"
    Me.TxClaimScrubbingPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TxClaimScrubbingPassword.Size = New System.Drawing.Size(108, 20)
    Me.TxClaimScrubbingPassword.TabIndex = 1
    '
    'TxClaimScrubbingUserName
    '
    Me.TxClaimScrubbingUserName.Location = New System.Drawing.Point(88, 19)
    Me.TxClaimScrubbingUserName.Name = "TxClaimScrubbingUserName"
    Me.TxClaimScrubbingUserName.Size = New System.Drawing.Size(108, 20)
    Me.TxClaimScrubbingUserName.TabIndex = 0
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(202, 22)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(56, 13)
    Me.Label8.TabIndex = 1
    Me.Label8.Text = "Password:"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(19, 22)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(62, 13)
    Me.Label9.TabIndex = 0
    Me.Label9.Text = "Account Id:"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.TxWebSite)
    Me.GroupBox1.Controls.Add(Me.Label10)
    Me.GroupBox1.Controls.Add(Me.TxPassword)
    Me.GroupBox1.Controls.Add(Me.TxAccountId)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(388, 76)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "EDI Login"
    '
    'TxWebSite
    '
    Me.TxWebSite.Location = New System.Drawing.Point(88, 20)
    Me.TxWebSite.Name = "TxWebSite"
    Me.TxWebSite.Size = New System.Drawing.Size(291, 20)
    Me.TxWebSite.TabIndex = 0
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(30, 23)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(51, 13)
    Me.Label10.TabIndex = 4
    Me.Label10.Text = "WebSite:"
    '
    'TxPassword
    '
    Me.TxPassword.Location = New System.Drawing.Point(271, 44)
    Me.TxPassword.Name = "TxPassword"
    Me.TxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TxPassword.Size = New System.Drawing.Size(108, 20)
    Me.TxPassword.TabIndex = 2
    '
    'TxAccountId
    '
    Me.TxAccountId.Location = New System.Drawing.Point(88, 44)
    Me.TxAccountId.Name = "TxAccountId"
    Me.TxAccountId.Size = New System.Drawing.Size(108, 20)
    Me.TxAccountId.TabIndex = 1
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(202, 47)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(56, 13)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "Password:"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(19, 47)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(62, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Account Id:"
    '
    'TpEMR
    '
    Me.TpEMR.Controls.Add(Me.GroupBox7)
    Me.TpEMR.Controls.Add(Me.GroupBox2)
    Me.TpEMR.Location = New System.Drawing.Point(4, 22)
    Me.TpEMR.Name = "TpEMR"
    Me.TpEMR.Size = New System.Drawing.Size(400, 294)
    Me.TpEMR.TabIndex = 4
    Me.TpEMR.Text = "EMR/EHR"
    Me.TpEMR.UseVisualStyleBackColor = True
    '
    'GroupBox7
    '
    Me.GroupBox7.Controls.Add(Me.TxEHRWebsite)
    Me.GroupBox7.Controls.Add(Me.Label15)
    Me.GroupBox7.Location = New System.Drawing.Point(6, 245)
    Me.GroupBox7.Name = "GroupBox7"
    Me.GroupBox7.Size = New System.Drawing.Size(375, 46)
    Me.GroupBox7.TabIndex = 2
    Me.GroupBox7.TabStop = False
    Me.GroupBox7.Text = "EHR"
    '
    'TxEHRWebsite
    '
    Me.TxEHRWebsite.Location = New System.Drawing.Point(101, 16)
    Me.TxEHRWebsite.Name = "TxEHRWebsite"
    Me.TxEHRWebsite.Size = New System.Drawing.Size(268, 20)
    Me.TxEHRWebsite.TabIndex = 4
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Location = New System.Drawing.Point(26, 19)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(54, 13)
    Me.Label15.TabIndex = 1
    Me.Label15.Text = "Web Site:"
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.TxContact)
    Me.GroupBox2.Controls.Add(Me.Label7)
    Me.GroupBox2.Controls.Add(Me.TxAppName)
    Me.GroupBox2.Controls.Add(Me.Label6)
    Me.GroupBox2.Controls.Add(Me.PictureBox1)
    Me.GroupBox2.Controls.Add(Me.ChIsEMR)
    Me.GroupBox2.Controls.Add(Me.TxEMRName)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Controls.Add(Me.Label5)
    Me.GroupBox2.Location = New System.Drawing.Point(6, 3)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(375, 236)
    Me.GroupBox2.TabIndex = 1
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Brightfield Medical EMR Partner"
    '
    'TxContact
    '
    Me.TxContact.Location = New System.Drawing.Point(101, 105)
    Me.TxContact.Name = "TxContact"
    Me.TxContact.Size = New System.Drawing.Size(268, 20)
    Me.TxContact.TabIndex = 9
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(33, 108)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(47, 13)
    Me.Label7.TabIndex = 8
    Me.Label7.Text = "Contact:"
    '
    'TxAppName
    '
    Me.TxAppName.Location = New System.Drawing.Point(101, 79)
    Me.TxAppName.Name = "TxAppName"
    Me.TxAppName.Size = New System.Drawing.Size(268, 20)
    Me.TxAppName.TabIndex = 7
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(20, 82)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(60, 13)
    Me.Label6.TabIndex = 6
    Me.Label6.Text = "App Name:"
    '
    'PictureBox1
    '
    Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox1.Location = New System.Drawing.Point(101, 131)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(268, 96)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.PictureBox1.TabIndex = 5
    Me.PictureBox1.TabStop = False
    '
    'ChIsEMR
    '
    Me.ChIsEMR.AutoSize = True
    Me.ChIsEMR.Location = New System.Drawing.Point(101, 30)
    Me.ChIsEMR.Name = "ChIsEMR"
    Me.ChIsEMR.Size = New System.Drawing.Size(86, 17)
    Me.ChIsEMR.TabIndex = 4
    Me.ChIsEMR.Text = "Enable EMR"
    Me.ChIsEMR.UseVisualStyleBackColor = True
    '
    'TxEMRName
    '
    Me.TxEMRName.Location = New System.Drawing.Point(101, 53)
    Me.TxEMRName.Name = "TxEMRName"
    Me.TxEMRName.Size = New System.Drawing.Size(268, 20)
    Me.TxEMRName.TabIndex = 3
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(15, 56)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(65, 13)
    Me.Label3.TabIndex = 1
    Me.Label3.Text = "EMR Name:"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(46, 131)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(34, 13)
    Me.Label5.TabIndex = 0
    Me.Label5.Text = "Logo:"
    '
    'TabHL7
    '
    Me.TabHL7.Controls.Add(Me.GroupBox6)
    Me.TabHL7.Location = New System.Drawing.Point(4, 22)
    Me.TabHL7.Name = "TabHL7"
    Me.TabHL7.Size = New System.Drawing.Size(400, 294)
    Me.TabHL7.TabIndex = 5
    Me.TabHL7.Text = "HL7"
    Me.TabHL7.UseVisualStyleBackColor = True
    '
    'GroupBox6
    '
    Me.GroupBox6.Controls.Add(Me.BtBrowse2)
    Me.GroupBox6.Controls.Add(Me.BtBrowse1)
    Me.GroupBox6.Controls.Add(Me.TxOutgoingFolder)
    Me.GroupBox6.Controls.Add(Me.Label22)
    Me.GroupBox6.Controls.Add(Me.TxIncomingFolder)
    Me.GroupBox6.Controls.Add(Me.Label21)
    Me.GroupBox6.Controls.Add(Me.ChDFT)
    Me.GroupBox6.Controls.Add(Me.ChSIU)
    Me.GroupBox6.Controls.Add(Me.ChADT)
    Me.GroupBox6.Controls.Add(Me.BtMarkUnsent)
    Me.GroupBox6.Controls.Add(Me.TxFTPFolder)
    Me.GroupBox6.Controls.Add(Me.Label14)
    Me.GroupBox6.Controls.Add(Me.TxFTPServer)
    Me.GroupBox6.Controls.Add(Me.Label11)
    Me.GroupBox6.Controls.Add(Me.TxFTPPwd)
    Me.GroupBox6.Controls.Add(Me.TxFTPUserName)
    Me.GroupBox6.Controls.Add(Me.Label12)
    Me.GroupBox6.Controls.Add(Me.Label13)
    Me.GroupBox6.Location = New System.Drawing.Point(12, 18)
    Me.GroupBox6.Name = "GroupBox6"
    Me.GroupBox6.Size = New System.Drawing.Size(375, 249)
    Me.GroupBox6.TabIndex = 0
    Me.GroupBox6.TabStop = False
    Me.GroupBox6.Text = "HL7 Settings"
    '
    'BtBrowse2
    '
    Me.BtBrowse2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtBrowse2.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtBrowse2.Hint = ""
    Me.BtBrowse2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtBrowse2.Location = New System.Drawing.Point(308, 168)
    Me.BtBrowse2.Name = "BtBrowse2"
    Me.BtBrowse2.Size = New System.Drawing.Size(21, 22)
    Me.BtBrowse2.TabIndex = 7
    Me.BtBrowse2.Text = "..."
    Me.BtBrowse2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtBrowse1
    '
    Me.BtBrowse1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtBrowse1.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtBrowse1.Hint = ""
    Me.BtBrowse1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtBrowse1.Location = New System.Drawing.Point(308, 141)
    Me.BtBrowse1.Name = "BtBrowse1"
    Me.BtBrowse1.Size = New System.Drawing.Size(21, 22)
    Me.BtBrowse1.TabIndex = 5
    Me.BtBrowse1.Text = "..."
    Me.BtBrowse1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxOutgoingFolder
    '
    Me.TxOutgoingFolder.Location = New System.Drawing.Point(97, 169)
    Me.TxOutgoingFolder.Name = "TxOutgoingFolder"
    Me.TxOutgoingFolder.Size = New System.Drawing.Size(206, 20)
    Me.TxOutgoingFolder.TabIndex = 6
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.Location = New System.Drawing.Point(35, 172)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(56, 13)
    Me.Label22.TabIndex = 13
    Me.Label22.Text = "Outgoing :"
    '
    'TxIncomingFolder
    '
    Me.TxIncomingFolder.Location = New System.Drawing.Point(97, 141)
    Me.TxIncomingFolder.Name = "TxIncomingFolder"
    Me.TxIncomingFolder.Size = New System.Drawing.Size(206, 20)
    Me.TxIncomingFolder.TabIndex = 4
    '
    'Label21
    '
    Me.Label21.AutoSize = True
    Me.Label21.Location = New System.Drawing.Point(35, 144)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(56, 13)
    Me.Label21.TabIndex = 11
    Me.Label21.Text = "Incoming :"
    '
    'ChDFT
    '
    Me.ChDFT.AutoSize = True
    Me.ChDFT.Location = New System.Drawing.Point(277, 226)
    Me.ChDFT.Name = "ChDFT"
    Me.ChDFT.Size = New System.Drawing.Size(75, 17)
    Me.ChDFT.TabIndex = 11
    Me.ChDFT.Text = "Send DFT"
    Me.ChDFT.UseVisualStyleBackColor = True
    '
    'ChSIU
    '
    Me.ChSIU.AutoSize = True
    Me.ChSIU.Location = New System.Drawing.Point(189, 226)
    Me.ChSIU.Name = "ChSIU"
    Me.ChSIU.Size = New System.Drawing.Size(72, 17)
    Me.ChSIU.TabIndex = 10
    Me.ChSIU.Text = "Send SIU"
    Me.ChSIU.UseVisualStyleBackColor = True
    '
    'ChADT
    '
    Me.ChADT.AutoSize = True
    Me.ChADT.Location = New System.Drawing.Point(97, 226)
    Me.ChADT.Name = "ChADT"
    Me.ChADT.Size = New System.Drawing.Size(76, 17)
    Me.ChADT.TabIndex = 9
    Me.ChADT.Text = "Send ADT"
    Me.ChADT.UseVisualStyleBackColor = True
    '
    'BtMarkUnsent
    '
    Me.BtMarkUnsent.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtMarkUnsent.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtMarkUnsent.Hint = ""
    Me.BtMarkUnsent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtMarkUnsent.Location = New System.Drawing.Point(97, 195)
    Me.BtMarkUnsent.Name = "BtMarkUnsent"
    Me.BtMarkUnsent.Size = New System.Drawing.Size(232, 25)
    Me.BtMarkUnsent.TabIndex = 8
    Me.BtMarkUnsent.Text = "Mark all records as Unsent"
    Me.BtMarkUnsent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxFTPFolder
    '
    Me.TxFTPFolder.Location = New System.Drawing.Point(97, 115)
    Me.TxFTPFolder.Name = "TxFTPFolder"
    Me.TxFTPFolder.Size = New System.Drawing.Size(232, 20)
    Me.TxFTPFolder.TabIndex = 3
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Location = New System.Drawing.Point(19, 118)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(72, 13)
    Me.Label14.TabIndex = 5
    Me.Label14.Text = "SFTP Folder :"
    '
    'TxFTPServer
    '
    Me.TxFTPServer.Location = New System.Drawing.Point(97, 33)
    Me.TxFTPServer.Name = "TxFTPServer"
    Me.TxFTPServer.Size = New System.Drawing.Size(165, 20)
    Me.TxFTPServer.TabIndex = 0
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(47, 36)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(44, 13)
    Me.Label11.TabIndex = 4
    Me.Label11.Text = "Server :"
    '
    'TxFTPPwd
    '
    Me.TxFTPPwd.Location = New System.Drawing.Point(97, 89)
    Me.TxFTPPwd.Name = "TxFTPPwd"
    Me.TxFTPPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TxFTPPwd.Size = New System.Drawing.Size(165, 20)
    Me.TxFTPPwd.TabIndex = 2
    '
    'TxFTPUserName
    '
    Me.TxFTPUserName.Location = New System.Drawing.Point(97, 61)
    Me.TxFTPUserName.Name = "TxFTPUserName"
    Me.TxFTPUserName.Size = New System.Drawing.Size(165, 20)
    Me.TxFTPUserName.TabIndex = 1
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(32, 92)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(59, 13)
    Me.Label12.TabIndex = 1
    Me.Label12.Text = "Password :"
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(25, 64)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(66, 13)
    Me.Label13.TabIndex = 0
    Me.Label13.Text = "User Name :"
    '
    'TbAlerts
    '
    Me.TbAlerts.Controls.Add(Me.TxPatientAlertDays)
    Me.TbAlerts.Controls.Add(Me.Label20)
    Me.TbAlerts.Controls.Add(Me.BtEditAlerts)
    Me.TbAlerts.Controls.Add(Me.GridAlerts)
    Me.TbAlerts.Location = New System.Drawing.Point(4, 22)
    Me.TbAlerts.Name = "TbAlerts"
    Me.TbAlerts.Padding = New System.Windows.Forms.Padding(3)
    Me.TbAlerts.Size = New System.Drawing.Size(400, 294)
    Me.TbAlerts.TabIndex = 6
    Me.TbAlerts.Text = "Alerts"
    Me.TbAlerts.UseVisualStyleBackColor = True
    '
    'TxPatientAlertDays
    '
    Me.TxPatientAlertDays.Location = New System.Drawing.Point(201, 264)
    Me.TxPatientAlertDays.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
    Me.TxPatientAlertDays.Name = "TxPatientAlertDays"
    Me.TxPatientAlertDays.Size = New System.Drawing.Size(46, 20)
    Me.TxPatientAlertDays.TabIndex = 9
    Me.TxPatientAlertDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label20
    '
    Me.Label20.Location = New System.Drawing.Point(6, 264)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(189, 20)
    Me.Label20.TabIndex = 8
    Me.Label20.Text = "Non-Payment Pat. Alert Days :"
    Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'BtEditAlerts
    '
    Me.BtEditAlerts.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtEditAlerts.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtEditAlerts.Hint = ""
    Me.BtEditAlerts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtEditAlerts.Location = New System.Drawing.Point(304, 263)
    Me.BtEditAlerts.Name = "BtEditAlerts"
    Me.BtEditAlerts.Size = New System.Drawing.Size(90, 25)
    Me.BtEditAlerts.TabIndex = 1
    Me.BtEditAlerts.Text = "&Edit"
    Me.BtEditAlerts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'GridAlerts
    '
    Me.GridAlerts.AllowUserToAddRows = False
    Me.GridAlerts.AllowUserToDeleteRows = False
    Me.GridAlerts.AllowUserToOrderColumns = True
    Me.GridAlerts.AllowUserToResizeRows = False
    Me.GridAlerts.BackgroundColor = System.Drawing.SystemColors.Window
    Me.GridAlerts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.GridAlerts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.GridAlerts.IsReadOnly = False
    Me.GridAlerts.Location = New System.Drawing.Point(6, 6)
    Me.GridAlerts.MultiSelect = False
    Me.GridAlerts.Name = "GridAlerts"
    Me.GridAlerts.ReadOnly = True
    Me.GridAlerts.RowHeadersVisible = False
    Me.GridAlerts.RowTemplate.Height = 18
    Me.GridAlerts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.GridAlerts.ShowCellToolTips = False
    Me.GridAlerts.Size = New System.Drawing.Size(388, 251)
    Me.GridAlerts.TabIndex = 0
    '
    'FrOptions
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(424, 359)
    Me.Controls.Add(Me.TbOptions)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.Name = "FrOptions"
    Me.Text = "Options"
    Me.Controls.SetChildIndex(Me.TbOptions, 0)
    Me.Controls.SetChildIndex(Me.BtCancel, 0)
    Me.Controls.SetChildIndex(Me.BtSave, 0)
    Me.TbOptions.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.GbInsurance.ResumeLayout(False)
    Me.GbInsurance.PerformLayout()
    Me.GbPatients.ResumeLayout(False)
    Me.GbPatients.PerformLayout()
    Me.Gb1500Form.ResumeLayout(False)
    Me.GbOther.ResumeLayout(False)
    Me.GbOther.PerformLayout()
    Me.TabPage2.ResumeLayout(False)
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.TpCredentials.ResumeLayout(False)
    Me.BsGroupBox1.ResumeLayout(False)
    Me.BsGroupBox1.PerformLayout()
    Me.GroupBox8.ResumeLayout(False)
    Me.GroupBox8.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.TpEMR.ResumeLayout(False)
    Me.GroupBox7.ResumeLayout(False)
    Me.GroupBox7.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabHL7.ResumeLayout(False)
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    Me.TbAlerts.ResumeLayout(False)
    CType(Me.TxPatientAlertDays, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridAlerts, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
