<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptTransact
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptTransact))
        Me.TxFrom = New bsMask.bsDateTextBox()
        Me.TxTo = New bsMask.bsDateTextBox()
        Me.LbFrom = New BsLabel()
        Me.LbTo = New BsLabel()
        Me.CmProvider = New spCmbProvider()
        Me.RbDetail = New BsRadioButton()
        Me.RbSummary = New BsRadioButton()
        Me.ChIncludeYTD = New BsCheckBox()
        Me.BtCancel = New bsBtCancel()
        Me.BtOK = New bsBtOk()
        Me.RbDOS = New BsRadioButton()
        Me.RbFileDate = New BsRadioButton()
        Me.CmPatGroup = New spCmbPatGroup()
        Me.CmFacility = New spCmbFacility2()
        Me.TxYTD = New bsMask.bsDateTextBox()
        Me.BsGroupBox1 = New BsGroupBox()
        Me.ChIncludeChargesDetails = New BsCheckBox()
        Me.BsGroupBox2 = New BsGroupBox()
        Me.BsGroupBox3 = New BsGroupBox()
        Me.CmInsur = New spCmbInsurance()
        Me.BsLabel4 = New BsLabel()
        Me.BsLabel3 = New BsLabel()
        Me.BsLabel2 = New BsLabel()
        Me.BsLabel1 = New BsLabel()
        Me.BsLabel5 = New BsLabel()
        Me.CmClaimsConditions = New spCmbClaimsConditions()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(61, 60)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 4
        Me.TxFrom.Text = "07-08-2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(171, 60)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 5
        Me.TxTo.Text = "07-08-2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(15, 59)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(40, 20)
        Me.LbFrom.TabIndex = 0
        Me.LbFrom.Text = "From:"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(146, 60)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 0
        Me.LbTo.Text = "To:"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmProvider.Location = New System.Drawing.Point(111, 19)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 21
        '
        'RbDetail
        '
        Me.RbDetail.AutoCheck = False
        Me.RbDetail.Location = New System.Drawing.Point(6, 19)
        Me.RbDetail.Name = "RbDetail"
        Me.RbDetail.Size = New System.Drawing.Size(104, 25)
        Me.RbDetail.TabIndex = 31
        Me.RbDetail.TabStop = True
        Me.RbDetail.Text = "Detail"
        '
        'RbSummary
        '
        Me.RbSummary.AutoCheck = False
        Me.RbSummary.Location = New System.Drawing.Point(6, 70)
        Me.RbSummary.Name = "RbSummary"
        Me.RbSummary.Size = New System.Drawing.Size(104, 20)
        Me.RbSummary.TabIndex = 32
        Me.RbSummary.TabStop = True
        Me.RbSummary.Text = "Summary"
        '
        'ChIncludeYTD
        '
        Me.ChIncludeYTD.Location = New System.Drawing.Point(6, 90)
        Me.ChIncludeYTD.Name = "ChIncludeYTD"
        Me.ChIncludeYTD.Size = New System.Drawing.Size(135, 24)
        Me.ChIncludeYTD.TabIndex = 33
        Me.ChIncludeYTD.Text = "Include Year to Date"
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(231, 416)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(136, 416)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 91
        Me.BtOK.Text = "&OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RbDOS
        '
        Me.RbDOS.AutoCheck = False
        Me.RbDOS.AutoSize = True
        Me.RbDOS.Location = New System.Drawing.Point(6, 39)
        Me.RbDOS.Name = "RbDOS"
        Me.RbDOS.Size = New System.Drawing.Size(99, 17)
        Me.RbDOS.TabIndex = 2
        Me.RbDOS.TabStop = True
        Me.RbDOS.Text = "&Date of Service"
        '
        'RbFileDate
        '
        Me.RbFileDate.AutoCheck = False
        Me.RbFileDate.AutoSize = True
        Me.RbFileDate.Location = New System.Drawing.Point(6, 19)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(67, 17)
        Me.RbFileDate.TabIndex = 1
        Me.RbFileDate.TabStop = True
        Me.RbFileDate.Text = "&File Date"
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
        Me.CmPatGroup.Location = New System.Drawing.Point(111, 49)
        Me.CmPatGroup.Name = "CmPatGroup"
        Me.CmPatGroup.Size = New System.Drawing.Size(130, 21)
        Me.CmPatGroup.TabIndex = 22
        '
        'CmFacility
        '
        Me.CmFacility.AllowAddItem = True
        Me.CmFacility.AllowAllProviders = False
        Me.CmFacility.AllowDrop = True
        Me.CmFacility.AllowEditItem = False
        Me.CmFacility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFacility.FormattingEnabled = True
        Me.CmFacility.IntegralHeight = False
        Me.CmFacility.IsGreenEmptyAlways = False
        Me.CmFacility.IsMandatory = False
        Me.CmFacility.Location = New System.Drawing.Point(111, 79)
        Me.CmFacility.Name = "CmFacility"
        Me.CmFacility.Size = New System.Drawing.Size(175, 21)
        Me.CmFacility.TabIndex = 23
        '
        'TxYTD
        '
        Me.TxYTD.ExcludeMaskFromValue = False
        Me.TxYTD.IsGreenEmptyAlways = False
        Me.TxYTD.IsMandatory = False
        Me.TxYTD.Location = New System.Drawing.Point(141, 92)
        Me.TxYTD.Name = "TxYTD"
        Me.TxYTD.Size = New System.Drawing.Size(70, 20)
        Me.TxYTD.TabIndex = 93
        Me.TxYTD.Text = "07-08-2004"
        Me.TxYTD.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.ChIncludeChargesDetails)
        Me.BsGroupBox1.Controls.Add(Me.TxYTD)
        Me.BsGroupBox1.Controls.Add(Me.RbDetail)
        Me.BsGroupBox1.Controls.Add(Me.RbSummary)
        Me.BsGroupBox1.Controls.Add(Me.ChIncludeYTD)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 290)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(309, 120)
        Me.BsGroupBox1.TabIndex = 94
        Me.BsGroupBox1.TabStop = False
        '
        'ChIncludeChargesDetails
        '
        Me.ChIncludeChargesDetails.Location = New System.Drawing.Point(21, 40)
        Me.ChIncludeChargesDetails.Name = "ChIncludeChargesDetails"
        Me.ChIncludeChargesDetails.Size = New System.Drawing.Size(201, 24)
        Me.ChIncludeChargesDetails.TabIndex = 94
        Me.ChIncludeChargesDetails.Text = "Include Charges Details"
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.RbFileDate)
        Me.BsGroupBox2.Controls.Add(Me.RbDOS)
        Me.BsGroupBox2.Controls.Add(Me.TxFrom)
        Me.BsGroupBox2.Controls.Add(Me.LbFrom)
        Me.BsGroupBox2.Controls.Add(Me.LbTo)
        Me.BsGroupBox2.Controls.Add(Me.TxTo)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(309, 92)
        Me.BsGroupBox2.TabIndex = 95
        Me.BsGroupBox2.TabStop = False
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.CmClaimsConditions)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox3.Controls.Add(Me.CmInsur)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox3.Controls.Add(Me.CmPatGroup)
        Me.BsGroupBox3.Controls.Add(Me.CmProvider)
        Me.BsGroupBox3.Controls.Add(Me.CmFacility)
        Me.BsGroupBox3.Location = New System.Drawing.Point(12, 110)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(309, 174)
        Me.BsGroupBox3.TabIndex = 96
        Me.BsGroupBox3.TabStop = False
        '
        'CmInsur
        '
        Me.CmInsur.AllowAddItem = False
        Me.CmInsur.AllowAllProviders = True
        Me.CmInsur.AllowDrop = True
        Me.CmInsur.AllowEditItem = False
        Me.CmInsur.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsur.FormattingEnabled = True
        Me.CmInsur.IntegralHeight = False
        Me.CmInsur.IsGreenEmptyAlways = False
        Me.CmInsur.IsMandatory = False
        Me.CmInsur.Location = New System.Drawing.Point(111, 108)
        Me.CmInsur.Name = "CmInsur"
        Me.CmInsur.Size = New System.Drawing.Size(130, 21)
        Me.CmInsur.TabIndex = 28
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(36, 111)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(65, 13)
        Me.BsLabel4.TabIndex = 27
        Me.BsLabel4.Text = "Insurances :"
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(48, 82)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(53, 13)
        Me.BsLabel3.TabIndex = 26
        Me.BsLabel3.Text = "Facilities :"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(18, 52)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(83, 13)
        Me.BsLabel2.TabIndex = 25
        Me.BsLabel2.Text = "Patient Groups :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(44, 22)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(57, 13)
        Me.BsLabel1.TabIndex = 24
        Me.BsLabel1.Text = "Providers :"
        '
        'BsLabel5
        '
        Me.BsLabel5.AutoSize = True
        Me.BsLabel5.Location = New System.Drawing.Point(41, 142)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(60, 13)
        Me.BsLabel5.TabIndex = 29
        Me.BsLabel5.Text = "Accidents :"
        '
        'CmClaimsConditions
        '
        Me.CmClaimsConditions.AllowAddItem = False
        Me.CmClaimsConditions.AllowEmptyValue = False
        Me.CmClaimsConditions.AllowAllProviders = True
        Me.CmClaimsConditions.AllProvidersString = "All Accidents"
        Me.CmClaimsConditions.AllowDrop = True
        Me.CmClaimsConditions.AllowEditItem = False
        Me.CmClaimsConditions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmClaimsConditions.FormattingEnabled = True
        Me.CmClaimsConditions.IntegralHeight = False
        Me.CmClaimsConditions.IsGreenEmptyAlways = False
        Me.CmClaimsConditions.IsMandatory = False
        Me.CmClaimsConditions.Location = New System.Drawing.Point(111, 139)
        Me.CmClaimsConditions.Name = "CmClaimsConditions"
        Me.CmClaimsConditions.Size = New System.Drawing.Size(159, 21)
        Me.CmClaimsConditions.TabIndex = 30
        '
        'FrRptTransact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(333, 450)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRptTransact"
        Me.Text = "Transactions Report Setup"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CmPatGroup As spCmbPatGroup
    Friend WithEvents RbDOS As BsRadioButton
    Friend WithEvents RbFileDate As BsRadioButton
    Friend WithEvents TxFrom As bsMask.bsDateTextBox
    Friend WithEvents TxTo As bsMask.bsDateTextBox
    Friend WithEvents LbFrom As BsLabel
    Friend WithEvents LbTo As BsLabel
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents RbDetail As BsRadioButton
    Friend WithEvents RbSummary As BsRadioButton
    Friend WithEvents ChIncludeYTD As BsCheckBox
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents CmFacility As spCmbFacility2
    Friend WithEvents TxYTD As bsMask.bsDateTextBox
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents CmInsur As spCmbInsurance
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents ChIncludeChargesDetails As BsCheckBox
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents CmClaimsConditions As spCmbClaimsConditions
    Friend WithEvents BtOK As bsBtOk
End Class
