<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrStatementsSetup
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrStatementsSetup))
        Me.Lb1 = New RalmeVio.BsLabel()
        Me.TxFooter = New RalmeVio.bsTextbox()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.Tx30days = New RalmeVio.bsTextbox()
        Me.Tx60days = New RalmeVio.bsTextbox()
        Me.Tx90days = New RalmeVio.bsTextbox()
        Me.Ch30days = New System.Windows.Forms.CheckBox()
        Me.Ch60days = New System.Windows.Forms.CheckBox()
        Me.Ch90days = New System.Windows.Forms.CheckBox()
        Me.ChBilled = New System.Windows.Forms.CheckBox()
        Me.ChAdjustments = New System.Windows.Forms.CheckBox()
        Me.ChPayment = New System.Windows.Forms.CheckBox()
        Me.RbBlank = New RalmeVio.BsRadioButton()
        Me.RbDoSOnly = New RalmeVio.BsRadioButton()
        Me.RbSummary = New RalmeVio.BsRadioButton()
        Me.RbDetail = New System.Windows.Forms.RadioButton()
        Me.RbCompanyInfo = New RalmeVio.BsRadioButton()
        Me.ChDetMess = New System.Windows.Forms.CheckBox()
        Me.RbFacility = New RalmeVio.BsRadioButton()
        Me.RbRenderingProviderInfo = New RalmeVio.BsRadioButton()
        Me.ChIsDiagnosis = New System.Windows.Forms.CheckBox()
        Me.ChInvoice = New System.Windows.Forms.CheckBox()
        Me.ChIsCertifications = New System.Windows.Forms.CheckBox()
        Me.RbProviderLic = New RalmeVio.BsRadioButton()
        Me.RbTaxID = New RalmeVio.BsRadioButton()
        Me.LogoLbl = New RalmeVio.BsLabel()
        Me.BtSelectImage = New RalmeVio.BtZentevel()
        Me.TxPath = New System.Windows.Forms.TextBox()
        Me.RbBlankHeader = New RalmeVio.BsRadioButton()
        Me.RbLogoOnly = New RalmeVio.BsRadioButton()
        Me.ChLogoLeft = New System.Windows.Forms.CheckBox()
        Me.ChFilingFee = New System.Windows.Forms.CheckBox()
        Me.ChMonthlyInterest = New System.Windows.Forms.CheckBox()
        Me.TxMonthlyInterest = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxFilingFee = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RbBillingProviderInfo = New RalmeVio.BsRadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChIsBalanceOnly = New System.Windows.Forms.CheckBox()
        Me.ChPrintFromOldToNew = New System.Windows.Forms.CheckBox()
        Me.ChCreditCard = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.BsTabControl1 = New RalmeVio.bsTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ChUponReceipt = New System.Windows.Forms.CheckBox()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.NumDueDateDays = New System.Windows.Forms.NumericUpDown()
        Me.NumBillingCycles = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TxReturnAddress = New RalmeVio.bsRichTextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.ChEPrintNotes = New System.Windows.Forms.CheckBox()
        Me.ChEPrintFacility = New System.Windows.Forms.CheckBox()
        Me.ChIsDontPrintSSN = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.BsTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.NumDueDateDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumBillingCycles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lb1
        '
        Me.Lb1.Location = New System.Drawing.Point(16, 16)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(225, 20)
        Me.Lb1.TabIndex = 0
        Me.Lb1.Text = "Default footnote"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxFooter
        '
        Me.TxFooter.AcceptsReturn = True
        Me.TxFooter.IsGreenEmptyAlways = False
        Me.TxFooter.IsMandatory = False
        Me.TxFooter.Location = New System.Drawing.Point(16, 41)
        Me.TxFooter.Multiline = True
        Me.TxFooter.Name = "TxFooter"
        Me.TxFooter.Size = New System.Drawing.Size(490, 35)
        Me.TxFooter.TabIndex = 1
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(369, 475)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 90
        Me.BtSave.Text = "&OK"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(464, 475)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Tx30days
        '
        Me.Tx30days.AcceptsReturn = True
        Me.Tx30days.IsGreenEmptyAlways = False
        Me.Tx30days.IsMandatory = False
        Me.Tx30days.Location = New System.Drawing.Point(15, 105)
        Me.Tx30days.Multiline = True
        Me.Tx30days.Name = "Tx30days"
        Me.Tx30days.Size = New System.Drawing.Size(490, 35)
        Me.Tx30days.TabIndex = 3
        '
        'Tx60days
        '
        Me.Tx60days.AcceptsReturn = True
        Me.Tx60days.IsGreenEmptyAlways = False
        Me.Tx60days.IsMandatory = False
        Me.Tx60days.Location = New System.Drawing.Point(13, 169)
        Me.Tx60days.Multiline = True
        Me.Tx60days.Name = "Tx60days"
        Me.Tx60days.Size = New System.Drawing.Size(490, 35)
        Me.Tx60days.TabIndex = 5
        '
        'Tx90days
        '
        Me.Tx90days.AcceptsReturn = True
        Me.Tx90days.IsGreenEmptyAlways = False
        Me.Tx90days.IsMandatory = False
        Me.Tx90days.Location = New System.Drawing.Point(13, 233)
        Me.Tx90days.Multiline = True
        Me.Tx90days.Name = "Tx90days"
        Me.Tx90days.Size = New System.Drawing.Size(490, 35)
        Me.Tx90days.TabIndex = 7
        '
        'Ch30days
        '
        Me.Ch30days.AutoSize = True
        Me.Ch30days.Location = New System.Drawing.Point(15, 82)
        Me.Ch30days.Name = "Ch30days"
        Me.Ch30days.Size = New System.Drawing.Size(146, 17)
        Me.Ch30days.TabIndex = 2
        Me.Ch30days.Text = "Prompt for 30 days notice"
        '
        'Ch60days
        '
        Me.Ch60days.AutoSize = True
        Me.Ch60days.Location = New System.Drawing.Point(15, 146)
        Me.Ch60days.Name = "Ch60days"
        Me.Ch60days.Size = New System.Drawing.Size(146, 17)
        Me.Ch60days.TabIndex = 4
        Me.Ch60days.Text = "Prompt for 60 days notice"
        '
        'Ch90days
        '
        Me.Ch90days.AutoSize = True
        Me.Ch90days.Location = New System.Drawing.Point(15, 210)
        Me.Ch90days.Name = "Ch90days"
        Me.Ch90days.Size = New System.Drawing.Size(146, 17)
        Me.Ch90days.TabIndex = 6
        Me.Ch90days.Text = "Prompt for 90 days notice"
        '
        'ChBilled
        '
        Me.ChBilled.Location = New System.Drawing.Point(6, 91)
        Me.ChBilled.Name = "ChBilled"
        Me.ChBilled.Size = New System.Drawing.Size(90, 24)
        Me.ChBilled.TabIndex = 25
        Me.ChBilled.Text = "Billed"
        '
        'ChAdjustments
        '
        Me.ChAdjustments.Location = New System.Drawing.Point(6, 67)
        Me.ChAdjustments.Name = "ChAdjustments"
        Me.ChAdjustments.Size = New System.Drawing.Size(115, 24)
        Me.ChAdjustments.TabIndex = 24
        Me.ChAdjustments.Text = "Adjustments"
        '
        'ChPayment
        '
        Me.ChPayment.Location = New System.Drawing.Point(6, 115)
        Me.ChPayment.Name = "ChPayment"
        Me.ChPayment.Size = New System.Drawing.Size(95, 24)
        Me.ChPayment.TabIndex = 26
        Me.ChPayment.Text = "Payment"
        '
        'RbBlank
        '
        Me.RbBlank.AutoCheck = False
        Me.RbBlank.Location = New System.Drawing.Point(17, 103)
        Me.RbBlank.Name = "RbBlank"
        Me.RbBlank.Size = New System.Drawing.Size(70, 20)
        Me.RbBlank.TabIndex = 44
        Me.RbBlank.Text = "Blank"
        '
        'RbDoSOnly
        '
        Me.RbDoSOnly.AutoCheck = False
        Me.RbDoSOnly.Location = New System.Drawing.Point(17, 75)
        Me.RbDoSOnly.Name = "RbDoSOnly"
        Me.RbDoSOnly.Size = New System.Drawing.Size(80, 20)
        Me.RbDoSOnly.TabIndex = 43
        Me.RbDoSOnly.Text = "DoS only"
        '
        'RbSummary
        '
        Me.RbSummary.AutoCheck = False
        Me.RbSummary.Location = New System.Drawing.Point(17, 47)
        Me.RbSummary.Name = "RbSummary"
        Me.RbSummary.Size = New System.Drawing.Size(75, 20)
        Me.RbSummary.TabIndex = 42
        Me.RbSummary.Text = "Summary"
        '
        'RbDetail
        '
        Me.RbDetail.AutoCheck = False
        Me.RbDetail.Location = New System.Drawing.Point(17, 19)
        Me.RbDetail.Name = "RbDetail"
        Me.RbDetail.Size = New System.Drawing.Size(70, 20)
        Me.RbDetail.TabIndex = 41
        Me.RbDetail.Text = "Detail"
        '
        'RbCompanyInfo
        '
        Me.RbCompanyInfo.AutoCheck = False
        Me.RbCompanyInfo.Location = New System.Drawing.Point(17, 63)
        Me.RbCompanyInfo.Name = "RbCompanyInfo"
        Me.RbCompanyInfo.Size = New System.Drawing.Size(137, 20)
        Me.RbCompanyInfo.TabIndex = 2
        Me.RbCompanyInfo.Text = "Company Information"
        '
        'ChDetMess
        '
        Me.ChDetMess.Location = New System.Drawing.Point(6, 163)
        Me.ChDetMess.Name = "ChDetMess"
        Me.ChDetMess.Size = New System.Drawing.Size(145, 24)
        Me.ChDetMess.TabIndex = 27
        Me.ChDetMess.Text = "Detach Message Line"
        '
        'RbFacility
        '
        Me.RbFacility.AutoCheck = False
        Me.RbFacility.Location = New System.Drawing.Point(17, 85)
        Me.RbFacility.Name = "RbFacility"
        Me.RbFacility.Size = New System.Drawing.Size(135, 20)
        Me.RbFacility.TabIndex = 3
        Me.RbFacility.Text = "&Facility Information"
        '
        'RbRenderingProviderInfo
        '
        Me.RbRenderingProviderInfo.AutoCheck = False
        Me.RbRenderingProviderInfo.Location = New System.Drawing.Point(17, 19)
        Me.RbRenderingProviderInfo.Name = "RbRenderingProviderInfo"
        Me.RbRenderingProviderInfo.Size = New System.Drawing.Size(188, 20)
        Me.RbRenderingProviderInfo.TabIndex = 0
        Me.RbRenderingProviderInfo.Text = "Rendering &Provider Information"
        '
        'ChIsDiagnosis
        '
        Me.ChIsDiagnosis.Location = New System.Drawing.Point(6, 43)
        Me.ChIsDiagnosis.Name = "ChIsDiagnosis"
        Me.ChIsDiagnosis.Size = New System.Drawing.Size(130, 24)
        Me.ChIsDiagnosis.TabIndex = 23
        Me.ChIsDiagnosis.Text = "Diagnosis Codes"
        '
        'ChInvoice
        '
        Me.ChInvoice.Location = New System.Drawing.Point(6, 19)
        Me.ChInvoice.Name = "ChInvoice"
        Me.ChInvoice.Size = New System.Drawing.Size(115, 24)
        Me.ChInvoice.TabIndex = 21
        Me.ChInvoice.Text = "Invoice"
        '
        'ChIsCertifications
        '
        Me.ChIsCertifications.Location = New System.Drawing.Point(17, 173)
        Me.ChIsCertifications.Name = "ChIsCertifications"
        Me.ChIsCertifications.Size = New System.Drawing.Size(135, 24)
        Me.ChIsCertifications.TabIndex = 7
        Me.ChIsCertifications.Text = "Ce&rtifications"
        '
        'RbProviderLic
        '
        Me.RbProviderLic.AutoCheck = False
        Me.RbProviderLic.Location = New System.Drawing.Point(42, 195)
        Me.RbProviderLic.Name = "RbProviderLic"
        Me.RbProviderLic.Size = New System.Drawing.Size(110, 20)
        Me.RbProviderLic.TabIndex = 8
        Me.RbProviderLic.Text = "Pr&ovider Lic# "
        '
        'RbTaxID
        '
        Me.RbTaxID.AutoCheck = False
        Me.RbTaxID.Location = New System.Drawing.Point(42, 215)
        Me.RbTaxID.Name = "RbTaxID"
        Me.RbTaxID.Size = New System.Drawing.Size(110, 20)
        Me.RbTaxID.TabIndex = 9
        Me.RbTaxID.Text = "T&ax ID"
        '
        'LogoLbl
        '
        Me.LogoLbl.Location = New System.Drawing.Point(7, 19)
        Me.LogoLbl.Name = "LogoLbl"
        Me.LogoLbl.Size = New System.Drawing.Size(40, 20)
        Me.LogoLbl.TabIndex = 93
        Me.LogoLbl.Text = "Logo:"
        Me.LogoLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtSelectImage
        '
        Me.BtSelectImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSelectImage.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSelectImage.Hint = ""
        Me.BtSelectImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSelectImage.Location = New System.Drawing.Point(494, 19)
        Me.BtSelectImage.Name = "BtSelectImage"
        Me.BtSelectImage.Size = New System.Drawing.Size(22, 22)
        Me.BtSelectImage.TabIndex = 95
        Me.BtSelectImage.Text = "..."
        Me.BtSelectImage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxPath
        '
        Me.TxPath.Location = New System.Drawing.Point(53, 19)
        Me.TxPath.Name = "TxPath"
        Me.TxPath.Size = New System.Drawing.Size(435, 20)
        Me.TxPath.TabIndex = 94
        '
        'RbBlankHeader
        '
        Me.RbBlankHeader.AutoCheck = False
        Me.RbBlankHeader.Location = New System.Drawing.Point(17, 107)
        Me.RbBlankHeader.Name = "RbBlankHeader"
        Me.RbBlankHeader.Size = New System.Drawing.Size(135, 20)
        Me.RbBlankHeader.TabIndex = 4
        Me.RbBlankHeader.Text = "Blank Header"
        '
        'RbLogoOnly
        '
        Me.RbLogoOnly.AutoCheck = False
        Me.RbLogoOnly.Location = New System.Drawing.Point(17, 129)
        Me.RbLogoOnly.Name = "RbLogoOnly"
        Me.RbLogoOnly.Size = New System.Drawing.Size(135, 20)
        Me.RbLogoOnly.TabIndex = 5
        Me.RbLogoOnly.Text = "Logo Only"
        '
        'ChLogoLeft
        '
        Me.ChLogoLeft.Location = New System.Drawing.Point(37, 150)
        Me.ChLogoLeft.Name = "ChLogoLeft"
        Me.ChLogoLeft.Size = New System.Drawing.Size(100, 24)
        Me.ChLogoLeft.TabIndex = 6
        Me.ChLogoLeft.Text = "Left Align"
        '
        'ChFilingFee
        '
        Me.ChFilingFee.Location = New System.Drawing.Point(6, 49)
        Me.ChFilingFee.Name = "ChFilingFee"
        Me.ChFilingFee.Size = New System.Drawing.Size(95, 24)
        Me.ChFilingFee.TabIndex = 101
        Me.ChFilingFee.Text = "Filing Fee"
        '
        'ChMonthlyInterest
        '
        Me.ChMonthlyInterest.Location = New System.Drawing.Point(6, 19)
        Me.ChMonthlyInterest.Name = "ChMonthlyInterest"
        Me.ChMonthlyInterest.Size = New System.Drawing.Size(95, 24)
        Me.ChMonthlyInterest.TabIndex = 100
        Me.ChMonthlyInterest.Text = "Monthly Int. %"
        '
        'TxMonthlyInterest
        '
        Me.TxMonthlyInterest.ExcludeMaskFromValue = False
        Me.TxMonthlyInterest.InputMask = "###0.00"
        Me.TxMonthlyInterest.Location = New System.Drawing.Point(102, 21)
        Me.TxMonthlyInterest.Name = "TxMonthlyInterest"
        Me.TxMonthlyInterest.Size = New System.Drawing.Size(50, 20)
        Me.TxMonthlyInterest.TabIndex = 103
        Me.TxMonthlyInterest.Text = "   0.00"
        Me.TxMonthlyInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxMonthlyInterest.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxFilingFee
        '
        Me.TxFilingFee.ExcludeMaskFromValue = False
        Me.TxFilingFee.InputMask = "###0.00"
        Me.TxFilingFee.Location = New System.Drawing.Point(102, 51)
        Me.TxFilingFee.Name = "TxFilingFee"
        Me.TxFilingFee.Size = New System.Drawing.Size(50, 20)
        Me.TxFilingFee.TabIndex = 104
        Me.TxFilingFee.Text = "   0.00"
        Me.TxFilingFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxFilingFee.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Lb1)
        Me.GroupBox1.Controls.Add(Me.TxFooter)
        Me.GroupBox1.Controls.Add(Me.Tx30days)
        Me.GroupBox1.Controls.Add(Me.Tx60days)
        Me.GroupBox1.Controls.Add(Me.Tx90days)
        Me.GroupBox1.Controls.Add(Me.Ch90days)
        Me.GroupBox1.Controls.Add(Me.Ch60days)
        Me.GroupBox1.Controls.Add(Me.Ch30days)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(521, 287)
        Me.GroupBox1.TabIndex = 105
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Statement Notes"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxPath)
        Me.GroupBox2.Controls.Add(Me.LogoLbl)
        Me.GroupBox2.Controls.Add(Me.BtSelectImage)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 282)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(522, 51)
        Me.GroupBox2.TabIndex = 106
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Company Logo"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RbDetail)
        Me.GroupBox3.Controls.Add(Me.RbBlank)
        Me.GroupBox3.Controls.Add(Me.RbDoSOnly)
        Me.GroupBox3.Controls.Add(Me.RbSummary)
        Me.GroupBox3.Location = New System.Drawing.Point(408, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(120, 270)
        Me.GroupBox3.TabIndex = 107
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Procedure "
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RbBillingProviderInfo)
        Me.GroupBox4.Controls.Add(Me.RbRenderingProviderInfo)
        Me.GroupBox4.Controls.Add(Me.RbCompanyInfo)
        Me.GroupBox4.Controls.Add(Me.RbFacility)
        Me.GroupBox4.Controls.Add(Me.ChIsCertifications)
        Me.GroupBox4.Controls.Add(Me.RbProviderLic)
        Me.GroupBox4.Controls.Add(Me.RbTaxID)
        Me.GroupBox4.Controls.Add(Me.RbLogoOnly)
        Me.GroupBox4.Controls.Add(Me.RbBlankHeader)
        Me.GroupBox4.Controls.Add(Me.ChLogoLeft)
        Me.GroupBox4.Location = New System.Drawing.Point(191, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(211, 270)
        Me.GroupBox4.TabIndex = 108
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Heading "
        '
        'RbBillingProviderInfo
        '
        Me.RbBillingProviderInfo.AutoCheck = False
        Me.RbBillingProviderInfo.Location = New System.Drawing.Point(17, 41)
        Me.RbBillingProviderInfo.Name = "RbBillingProviderInfo"
        Me.RbBillingProviderInfo.Size = New System.Drawing.Size(188, 20)
        Me.RbBillingProviderInfo.TabIndex = 1
        Me.RbBillingProviderInfo.Text = "&Billing Provider Information"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChIsDontPrintSSN)
        Me.GroupBox5.Controls.Add(Me.ChIsBalanceOnly)
        Me.GroupBox5.Controls.Add(Me.ChPrintFromOldToNew)
        Me.GroupBox5.Controls.Add(Me.ChCreditCard)
        Me.GroupBox5.Controls.Add(Me.ChInvoice)
        Me.GroupBox5.Controls.Add(Me.ChBilled)
        Me.GroupBox5.Controls.Add(Me.ChAdjustments)
        Me.GroupBox5.Controls.Add(Me.ChPayment)
        Me.GroupBox5.Controls.Add(Me.ChDetMess)
        Me.GroupBox5.Controls.Add(Me.ChIsDiagnosis)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(179, 270)
        Me.GroupBox5.TabIndex = 109
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Print"
        '
        'ChIsBalanceOnly
        '
        Me.ChIsBalanceOnly.Location = New System.Drawing.Point(6, 211)
        Me.ChIsBalanceOnly.Name = "ChIsBalanceOnly"
        Me.ChIsBalanceOnly.Size = New System.Drawing.Size(167, 24)
        Me.ChIsBalanceOnly.TabIndex = 30
        Me.ChIsBalanceOnly.Text = "Balance Only"
        '
        'ChPrintFromOldToNew
        '
        Me.ChPrintFromOldToNew.Location = New System.Drawing.Point(6, 187)
        Me.ChPrintFromOldToNew.Name = "ChPrintFromOldToNew"
        Me.ChPrintFromOldToNew.Size = New System.Drawing.Size(167, 24)
        Me.ChPrintFromOldToNew.TabIndex = 29
        Me.ChPrintFromOldToNew.Text = "Sort claims from old to new "
        '
        'ChCreditCard
        '
        Me.ChCreditCard.Location = New System.Drawing.Point(6, 139)
        Me.ChCreditCard.Name = "ChCreditCard"
        Me.ChCreditCard.Size = New System.Drawing.Size(145, 24)
        Me.ChCreditCard.TabIndex = 28
        Me.ChCreditCard.Text = "Credit Card Information"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ChMonthlyInterest)
        Me.GroupBox6.Controls.Add(Me.ChFilingFee)
        Me.GroupBox6.Controls.Add(Me.TxMonthlyInterest)
        Me.GroupBox6.Controls.Add(Me.TxFilingFee)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 339)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(162, 86)
        Me.GroupBox6.TabIndex = 110
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Charges"
        '
        'BsTabControl1
        '
        Me.BsTabControl1.Controls.Add(Me.TabPage1)
        Me.BsTabControl1.Controls.Add(Me.TabPage2)
        Me.BsTabControl1.Controls.Add(Me.TabPage3)
        Me.BsTabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.BsTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.BsTabControl1.Name = "BsTabControl1"
        Me.BsTabControl1.SelectedIndex = 0
        Me.BsTabControl1.Size = New System.Drawing.Size(542, 457)
        Me.BsTabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(534, 410)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Statement Notes"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(534, 431)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Statement Setup"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ChUponReceipt)
        Me.GroupBox8.Controls.Add(Me.BsLabel2)
        Me.GroupBox8.Controls.Add(Me.BsLabel1)
        Me.GroupBox8.Controls.Add(Me.NumDueDateDays)
        Me.GroupBox8.Controls.Add(Me.NumBillingCycles)
        Me.GroupBox8.Location = New System.Drawing.Point(174, 339)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(120, 86)
        Me.GroupBox8.TabIndex = 112
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Billing"
        '
        'ChUponReceipt
        '
        Me.ChUponReceipt.AutoSize = True
        Me.ChUponReceipt.Location = New System.Drawing.Point(6, 40)
        Me.ChUponReceipt.Name = "ChUponReceipt"
        Me.ChUponReceipt.Size = New System.Drawing.Size(92, 17)
        Me.ChUponReceipt.TabIndex = 105
        Me.ChUponReceipt.Text = "Upon Receipt"
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(21, 60)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(40, 20)
        Me.BsLabel2.TabIndex = 97
        Me.BsLabel2.Text = "Days:"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(6, 14)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel1.TabIndex = 96
        Me.BsLabel1.Text = "Cycles:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumDueDateDays
        '
        Me.NumDueDateDays.Location = New System.Drawing.Point(74, 60)
        Me.NumDueDateDays.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumDueDateDays.Name = "NumDueDateDays"
        Me.NumDueDateDays.Size = New System.Drawing.Size(40, 20)
        Me.NumDueDateDays.TabIndex = 46
        Me.NumDueDateDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NumBillingCycles
        '
        Me.NumBillingCycles.Location = New System.Drawing.Point(74, 14)
        Me.NumBillingCycles.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumBillingCycles.Name = "NumBillingCycles"
        Me.NumBillingCycles.Size = New System.Drawing.Size(40, 20)
        Me.NumBillingCycles.TabIndex = 45
        Me.NumBillingCycles.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TxReturnAddress)
        Me.GroupBox7.Location = New System.Drawing.Point(300, 339)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(228, 86)
        Me.GroupBox7.TabIndex = 111
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Return Address"
        '
        'TxReturnAddress
        '
        Me.TxReturnAddress.AcceptsTab = True
        Me.TxReturnAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxReturnAddress.Location = New System.Drawing.Point(3, 16)
        Me.TxReturnAddress.MaxLength = 255
        Me.TxReturnAddress.Name = "TxReturnAddress"
        Me.TxReturnAddress.Size = New System.Drawing.Size(222, 67)
        Me.TxReturnAddress.TabIndex = 12
        Me.TxReturnAddress.Text = ""
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox9)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(534, 410)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "E-Statement Setup"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ChEPrintNotes)
        Me.GroupBox9.Controls.Add(Me.ChEPrintFacility)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(522, 398)
        Me.GroupBox9.TabIndex = 107
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Options"
        '
        'ChEPrintNotes
        '
        Me.ChEPrintNotes.Location = New System.Drawing.Point(6, 49)
        Me.ChEPrintNotes.Name = "ChEPrintNotes"
        Me.ChEPrintNotes.Size = New System.Drawing.Size(231, 24)
        Me.ChEPrintNotes.TabIndex = 23
        Me.ChEPrintNotes.Text = "Print Note"
        '
        'ChEPrintFacility
        '
        Me.ChEPrintFacility.Location = New System.Drawing.Point(6, 19)
        Me.ChEPrintFacility.Name = "ChEPrintFacility"
        Me.ChEPrintFacility.Size = New System.Drawing.Size(231, 24)
        Me.ChEPrintFacility.TabIndex = 22
        Me.ChEPrintFacility.Text = "Print Facility"
        '
        'ChIsDontPrintSSN
        '
        Me.ChIsDontPrintSSN.Location = New System.Drawing.Point(6, 235)
        Me.ChIsDontPrintSSN.Name = "ChIsDontPrintSSN"
        Me.ChIsDontPrintSSN.Size = New System.Drawing.Size(167, 24)
        Me.ChIsDontPrintSSN.TabIndex = 31
        Me.ChIsDontPrintSSN.Text = "Do not print SSN"
        '
        'FrStatementsSetup
        '
        Me.AcceptButton = Me.BtSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(568, 512)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BsTabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(260, 160)
        Me.Name = "FrStatementsSetup"
        Me.Text = "Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.BsTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.NumDueDateDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumBillingCycles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TxFooter As bsTextbox
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents Lb1 As BsLabel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents Ch30days As System.Windows.Forms.CheckBox
    Friend WithEvents Ch60days As System.Windows.Forms.CheckBox
    Friend WithEvents Ch90days As System.Windows.Forms.CheckBox
    Friend WithEvents Tx30days As bsTextbox
    Friend WithEvents Tx60days As bsTextbox
    Friend WithEvents Tx90days As bsTextbox
    Friend WithEvents ChBilled As System.Windows.Forms.CheckBox
    Friend WithEvents ChAdjustments As System.Windows.Forms.CheckBox
    Friend WithEvents ChPayment As System.Windows.Forms.CheckBox
    Friend WithEvents RbBlank As BsRadioButton
    Friend WithEvents RbDoSOnly As BsRadioButton
    Friend WithEvents RbSummary As BsRadioButton
    Friend WithEvents RbCompanyInfo As BsRadioButton
    Friend WithEvents ChDetMess As System.Windows.Forms.CheckBox
    Friend WithEvents RbFacility As BsRadioButton
    Friend WithEvents RbRenderingProviderInfo As BsRadioButton
    Friend WithEvents ChIsDiagnosis As System.Windows.Forms.CheckBox
    Friend WithEvents ChInvoice As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsCertifications As System.Windows.Forms.CheckBox
    Friend WithEvents RbProviderLic As BsRadioButton
    Friend WithEvents RbTaxID As BsRadioButton
    Friend WithEvents LogoLbl As BsLabel
    Friend WithEvents BtSelectImage As BtZentevel
    Friend WithEvents TxPath As System.Windows.Forms.TextBox
    Friend WithEvents RbBlankHeader As BsRadioButton
    Friend WithEvents RbLogoOnly As BsRadioButton
    Friend WithEvents ChLogoLeft As System.Windows.Forms.CheckBox
    Friend WithEvents ChFilingFee As System.Windows.Forms.CheckBox
    Friend WithEvents ChMonthlyInterest As System.Windows.Forms.CheckBox
    Friend WithEvents TxMonthlyInterest As bsMask.bsDecimalTextBox
    Friend WithEvents TxFilingFee As bsMask.bsDecimalTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents BsTabControl1 As bsTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TxReturnAddress As bsRichTextBox
    Friend WithEvents ChCreditCard As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents NumBillingCycles As System.Windows.Forms.NumericUpDown
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents NumDueDateDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents ChUponReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents ChPrintFromOldToNew As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsBalanceOnly As System.Windows.Forms.CheckBox
    Friend WithEvents RbBillingProviderInfo As BsRadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ChEPrintFacility As System.Windows.Forms.CheckBox
    Friend WithEvents ChEPrintNotes As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsDontPrintSSN As System.Windows.Forms.CheckBox
    Friend WithEvents RbDetail As System.Windows.Forms.RadioButton

End Class
