<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrMonthlySum
  Inherits bsFormRf

  'Форма переопределяет dispose для очистки списка компонентов.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Является обязательной для конструктора форм Windows Forms
  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMonthlySum))
    Me.BtCancel = New RalmeVio.bsBtCancel()
    Me.BtOk = New RalmeVio.bsBtOk()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.CmProvider = New RalmeVio.spCmbProvider()
    Me.TxYearYTD = New RalmeVio.bsMask.bsDecimalTextBox()
    Me.TxYearFrom = New RalmeVio.bsMask.bsDecimalTextBox()
    Me.CmMonthYTD = New System.Windows.Forms.ComboBox()
    Me.CmMonthFrom = New System.Windows.Forms.ComboBox()
    Me.RbPatGroups = New System.Windows.Forms.RadioButton()
    Me.RbProvider = New System.Windows.Forms.RadioButton()
    Me.CmPatGroup = New RalmeVio.spCmbPatGroup()
    Me.ChPrimaryPayments = New RalmeVio.BsCheckBox()
    Me.ChSecondaryPayments = New RalmeVio.BsCheckBox()
    Me.ChPatientPay = New RalmeVio.BsCheckBox()
    Me.ChAdjustments = New RalmeVio.BsCheckBox()
    Me.ChCoPay = New RalmeVio.BsCheckBox()
    Me.ChRefund = New RalmeVio.BsCheckBox()
    Me.ChDeductible = New RalmeVio.BsCheckBox()
    Me.ChVisits = New RalmeVio.BsCheckBox()
    Me.ChNewPatients = New RalmeVio.BsCheckBox()
    Me.ChTertiaryPayments = New RalmeVio.BsCheckBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.ChDeductiblePaid = New RalmeVio.BsCheckBox()
    Me.ChGroupedByInsur = New RalmeVio.BsCheckBox()
    Me.CmInsurances = New RalmeVio.spCmbInsurance()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'BtCancel
    '
    Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
    Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtCancel.Hint = ""
    Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtCancel.Location = New System.Drawing.Point(299, 314)
    Me.BtCancel.Name = "BtCancel"
    Me.BtCancel.Size = New System.Drawing.Size(90, 25)
    Me.BtCancel.TabIndex = 2
    Me.BtCancel.Text = "&Cancel"
    Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtOk
    '
    Me.BtOk.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
    Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtOk.Hint = ""
    Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtOk.Location = New System.Drawing.Point(204, 314)
    Me.BtOk.Name = "BtOk"
    Me.BtOk.Size = New System.Drawing.Size(90, 25)
    Me.BtOk.TabIndex = 1
    Me.BtOk.Text = "&OK"
    Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(37, 30)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(40, 20)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Month"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(42, 253)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(70, 20)
    Me.Label2.TabIndex = 20
    Me.Label2.Text = "Year to Date"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CmProvider
    '
    Me.CmProvider.AllowAddItem = False
    Me.CmProvider.AllowAllProviders = True
    Me.CmProvider.AllowDrop = True
    Me.CmProvider.AllowEditItem = False
    Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmProvider.IntegralHeight = False
    Me.CmProvider.IsGreenEmptyAlways = False
    Me.CmProvider.IsMandatory = False
    Me.CmProvider.Location = New System.Drawing.Point(122, 56)
    Me.CmProvider.Name = "CmProvider"
    Me.CmProvider.Size = New System.Drawing.Size(121, 21)
    Me.CmProvider.TabIndex = 4
    '
    'TxYearYTD
    '
    Me.TxYearYTD.ExcludeMaskFromValue = False
    Me.TxYearYTD.InputMask = "####0"
    Me.TxYearYTD.Location = New System.Drawing.Point(172, 253)
    Me.TxYearYTD.MaxLength = 4
    Me.TxYearYTD.Name = "TxYearYTD"
    Me.TxYearYTD.Size = New System.Drawing.Size(40, 20)
    Me.TxYearYTD.TabIndex = 22
    Me.TxYearYTD.Text = "    0"
    Me.TxYearYTD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxYearYTD.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'TxYearFrom
    '
    Me.TxYearFrom.ExcludeMaskFromValue = False
    Me.TxYearFrom.InputMask = "####0"
    Me.TxYearFrom.Location = New System.Drawing.Point(168, 30)
    Me.TxYearFrom.MaxLength = 4
    Me.TxYearFrom.Name = "TxYearFrom"
    Me.TxYearFrom.Size = New System.Drawing.Size(40, 20)
    Me.TxYearFrom.TabIndex = 2
    Me.TxYearFrom.Text = "    0"
    Me.TxYearFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxYearFrom.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'CmMonthYTD
    '
    Me.CmMonthYTD.Location = New System.Drawing.Point(122, 253)
    Me.CmMonthYTD.Name = "CmMonthYTD"
    Me.CmMonthYTD.Size = New System.Drawing.Size(40, 21)
    Me.CmMonthYTD.TabIndex = 21
    Me.CmMonthYTD.Text = "ComboBox2"
    '
    'CmMonthFrom
    '
    Me.CmMonthFrom.Location = New System.Drawing.Point(122, 30)
    Me.CmMonthFrom.Name = "CmMonthFrom"
    Me.CmMonthFrom.Size = New System.Drawing.Size(40, 21)
    Me.CmMonthFrom.TabIndex = 1
    Me.CmMonthFrom.Text = "ComboBox1"
    '
    'RbPatGroups
    '
    Me.RbPatGroups.AutoSize = True
    Me.RbPatGroups.Location = New System.Drawing.Point(21, 112)
    Me.RbPatGroups.Name = "RbPatGroups"
    Me.RbPatGroups.Size = New System.Drawing.Size(95, 17)
    Me.RbPatGroups.TabIndex = 7
    Me.RbPatGroups.TabStop = True
    Me.RbPatGroups.Text = "&Patient Groups"
    Me.RbPatGroups.UseVisualStyleBackColor = True
    '
    'RbProvider
    '
    Me.RbProvider.AutoSize = True
    Me.RbProvider.Location = New System.Drawing.Point(21, 56)
    Me.RbProvider.Name = "RbProvider"
    Me.RbProvider.Size = New System.Drawing.Size(69, 17)
    Me.RbProvider.TabIndex = 3
    Me.RbProvider.TabStop = True
    Me.RbProvider.Text = "Providers"
    Me.RbProvider.UseVisualStyleBackColor = True
    '
    'CmPatGroup
    '
    Me.CmPatGroup.AllowAddItem = True
    Me.CmPatGroup.AllowAllProviders = False
    Me.CmPatGroup.AllowDrop = True
    Me.CmPatGroup.AllowEditItem = False
    Me.CmPatGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmPatGroup.FormattingEnabled = True
    Me.CmPatGroup.IntegralHeight = False
    Me.CmPatGroup.IsGreenEmptyAlways = False
    Me.CmPatGroup.IsMandatory = False
    Me.CmPatGroup.Location = New System.Drawing.Point(122, 111)
    Me.CmPatGroup.Name = "CmPatGroup"
    Me.CmPatGroup.Size = New System.Drawing.Size(80, 21)
    Me.CmPatGroup.TabIndex = 8
    '
    'ChPrimaryPayments
    '
    Me.ChPrimaryPayments.AutoSize = True
    Me.ChPrimaryPayments.Location = New System.Drawing.Point(21, 155)
    Me.ChPrimaryPayments.Name = "ChPrimaryPayments"
    Me.ChPrimaryPayments.Size = New System.Drawing.Size(109, 17)
    Me.ChPrimaryPayments.TabIndex = 9
    Me.ChPrimaryPayments.Text = "Primary Payments"
    Me.ChPrimaryPayments.UseVisualStyleBackColor = True
    '
    'ChSecondaryPayments
    '
    Me.ChSecondaryPayments.AutoSize = True
    Me.ChSecondaryPayments.Location = New System.Drawing.Point(21, 178)
    Me.ChSecondaryPayments.Name = "ChSecondaryPayments"
    Me.ChSecondaryPayments.Size = New System.Drawing.Size(126, 17)
    Me.ChSecondaryPayments.TabIndex = 12
    Me.ChSecondaryPayments.Text = "Secondary Payments"
    Me.ChSecondaryPayments.UseVisualStyleBackColor = True
    '
    'ChPatientPay
    '
    Me.ChPatientPay.AutoSize = True
    Me.ChPatientPay.Location = New System.Drawing.Point(21, 224)
    Me.ChPatientPay.Name = "ChPatientPay"
    Me.ChPatientPay.Size = New System.Drawing.Size(80, 17)
    Me.ChPatientPay.TabIndex = 17
    Me.ChPatientPay.Text = "Patient Pay"
    Me.ChPatientPay.UseVisualStyleBackColor = True
    '
    'ChAdjustments
    '
    Me.ChAdjustments.AutoSize = True
    Me.ChAdjustments.Location = New System.Drawing.Point(160, 155)
    Me.ChAdjustments.Name = "ChAdjustments"
    Me.ChAdjustments.Size = New System.Drawing.Size(83, 17)
    Me.ChAdjustments.TabIndex = 10
    Me.ChAdjustments.Text = "Adjustments"
    Me.ChAdjustments.UseVisualStyleBackColor = True
    '
    'ChCoPay
    '
    Me.ChCoPay.AutoSize = True
    Me.ChCoPay.Location = New System.Drawing.Point(160, 178)
    Me.ChCoPay.Name = "ChCoPay"
    Me.ChCoPay.Size = New System.Drawing.Size(60, 17)
    Me.ChCoPay.TabIndex = 13
    Me.ChCoPay.Text = "Co-Pay"
    Me.ChCoPay.UseVisualStyleBackColor = True
    '
    'ChRefund
    '
    Me.ChRefund.AutoSize = True
    Me.ChRefund.Location = New System.Drawing.Point(160, 201)
    Me.ChRefund.Name = "ChRefund"
    Me.ChRefund.Size = New System.Drawing.Size(61, 17)
    Me.ChRefund.TabIndex = 16
    Me.ChRefund.Text = "Refund"
    Me.ChRefund.UseVisualStyleBackColor = True
    '
    'ChDeductible
    '
    Me.ChDeductible.AutoSize = True
    Me.ChDeductible.Location = New System.Drawing.Point(160, 224)
    Me.ChDeductible.Name = "ChDeductible"
    Me.ChDeductible.Size = New System.Drawing.Size(77, 17)
    Me.ChDeductible.TabIndex = 18
    Me.ChDeductible.Text = "Deductible"
    Me.ChDeductible.UseVisualStyleBackColor = True
    '
    'ChVisits
    '
    Me.ChVisits.AutoSize = True
    Me.ChVisits.Location = New System.Drawing.Point(265, 155)
    Me.ChVisits.Name = "ChVisits"
    Me.ChVisits.Size = New System.Drawing.Size(50, 17)
    Me.ChVisits.TabIndex = 11
    Me.ChVisits.Text = "Visits"
    Me.ChVisits.UseVisualStyleBackColor = True
    '
    'ChNewPatients
    '
    Me.ChNewPatients.AutoSize = True
    Me.ChNewPatients.Location = New System.Drawing.Point(265, 178)
    Me.ChNewPatients.Name = "ChNewPatients"
    Me.ChNewPatients.Size = New System.Drawing.Size(89, 17)
    Me.ChNewPatients.TabIndex = 14
    Me.ChNewPatients.Text = "New Patients"
    Me.ChNewPatients.UseVisualStyleBackColor = True
    '
    'ChTertiaryPayments
    '
    Me.ChTertiaryPayments.AutoSize = True
    Me.ChTertiaryPayments.Location = New System.Drawing.Point(21, 201)
    Me.ChTertiaryPayments.Name = "ChTertiaryPayments"
    Me.ChTertiaryPayments.Size = New System.Drawing.Size(110, 17)
    Me.ChTertiaryPayments.TabIndex = 15
    Me.ChTertiaryPayments.Text = "Tertiary Payments"
    Me.ChTertiaryPayments.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.CmInsurances)
    Me.GroupBox1.Controls.Add(Me.ChGroupedByInsur)
    Me.GroupBox1.Controls.Add(Me.ChDeductiblePaid)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.TxYearYTD)
    Me.GroupBox1.Controls.Add(Me.ChNewPatients)
    Me.GroupBox1.Controls.Add(Me.CmMonthYTD)
    Me.GroupBox1.Controls.Add(Me.ChTertiaryPayments)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.ChVisits)
    Me.GroupBox1.Controls.Add(Me.CmMonthFrom)
    Me.GroupBox1.Controls.Add(Me.ChDeductible)
    Me.GroupBox1.Controls.Add(Me.TxYearFrom)
    Me.GroupBox1.Controls.Add(Me.ChRefund)
    Me.GroupBox1.Controls.Add(Me.RbProvider)
    Me.GroupBox1.Controls.Add(Me.ChCoPay)
    Me.GroupBox1.Controls.Add(Me.CmProvider)
    Me.GroupBox1.Controls.Add(Me.ChAdjustments)
    Me.GroupBox1.Controls.Add(Me.RbPatGroups)
    Me.GroupBox1.Controls.Add(Me.ChPatientPay)
    Me.GroupBox1.Controls.Add(Me.CmPatGroup)
    Me.GroupBox1.Controls.Add(Me.ChPrimaryPayments)
    Me.GroupBox1.Controls.Add(Me.ChSecondaryPayments)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(377, 296)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    '
    'ChDeductiblePaid
    '
    Me.ChDeductiblePaid.AutoSize = True
    Me.ChDeductiblePaid.Location = New System.Drawing.Point(265, 224)
    Me.ChDeductiblePaid.Name = "ChDeductiblePaid"
    Me.ChDeductiblePaid.Size = New System.Drawing.Size(101, 17)
    Me.ChDeductiblePaid.TabIndex = 19
    Me.ChDeductiblePaid.Text = "Deductible Paid"
    Me.ChDeductiblePaid.UseVisualStyleBackColor = True
    '
    'ChGroupedByInsur
    '
    Me.ChGroupedByInsur.AutoSize = True
    Me.ChGroupedByInsur.Location = New System.Drawing.Point(40, 86)
    Me.ChGroupedByInsur.Name = "ChGroupedByInsur"
    Me.ChGroupedByInsur.Size = New System.Drawing.Size(131, 17)
    Me.ChGroupedByInsur.TabIndex = 5
    Me.ChGroupedByInsur.Text = "Grouped by Insurance"
    Me.ChGroupedByInsur.UseVisualStyleBackColor = True
    '
    'CmInsurances
    '
    Me.CmInsurances.AllowAddItem = True
    Me.CmInsurances.AllowAllProviders = False
    Me.CmInsurances.AllowDrop = True
    Me.CmInsurances.AllowEditItem = False
    Me.CmInsurances.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.CmInsurances.FormattingEnabled = True
    Me.CmInsurances.IntegralHeight = False
    Me.CmInsurances.IsGreenEmptyAlways = False
    Me.CmInsurances.IsMandatory = False
    Me.CmInsurances.Location = New System.Drawing.Point(178, 84)
    Me.CmInsurances.Name = "CmInsurances"
    Me.CmInsurances.Size = New System.Drawing.Size(161, 21)
    Me.CmInsurances.TabIndex = 6
    '
    'FrMonthlySum
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.BtCancel
    Me.ClientSize = New System.Drawing.Size(401, 350)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.BtOk)
    Me.Controls.Add(Me.BtCancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FrMonthlySum"
    Me.Text = "Monthly Summary Report"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents RbPatGroups As System.Windows.Forms.RadioButton
  Friend WithEvents RbProvider As System.Windows.Forms.RadioButton
  Friend WithEvents CmPatGroup As RalmeVio.spCmbPatGroup
  Friend WithEvents BtCancel As RalmeVio.bsBtCancel
  Friend WithEvents BtOk As RalmeVio.bsBtOk
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents CmProvider As RalmeVio.spCmbProvider
  Friend WithEvents TxYearFrom As RalmeVio.bsMask.bsDecimalTextBox
  Friend WithEvents CmMonthFrom As System.Windows.Forms.ComboBox
  Friend WithEvents TxYearYTD As RalmeVio.bsMask.bsDecimalTextBox
  Friend WithEvents ChPrimaryPayments As RalmeVio.BsCheckBox
  Friend WithEvents ChSecondaryPayments As RalmeVio.BsCheckBox
  Friend WithEvents ChPatientPay As RalmeVio.BsCheckBox
  Friend WithEvents ChAdjustments As RalmeVio.BsCheckBox
  Friend WithEvents ChCoPay As RalmeVio.BsCheckBox
  Friend WithEvents ChRefund As RalmeVio.BsCheckBox
  Friend WithEvents ChDeductible As RalmeVio.BsCheckBox
  Friend WithEvents ChVisits As RalmeVio.BsCheckBox
  Friend WithEvents ChNewPatients As RalmeVio.BsCheckBox
  Friend WithEvents ChTertiaryPayments As RalmeVio.BsCheckBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents ChDeductiblePaid As RalmeVio.BsCheckBox
  Friend WithEvents CmInsurances As RalmeVio.spCmbInsurance
  Friend WithEvents ChGroupedByInsur As RalmeVio.BsCheckBox
  Friend WithEvents CmMonthYTD As ComboBox
End Class
