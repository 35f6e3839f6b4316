<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptCharges
    Inherits bsFormOkCancel

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RbProvider As BsRadioButton
    Friend WithEvents RbPatGroup As BsRadioButton
    Friend WithEvents CmPatGroup As spCmbPatGroup
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents TxFrom As bsMask.bsDateTextBox
    Friend WithEvents TxTo As bsMask.bsDateTextBox
    Friend WithEvents LbFrom As BsLabel
    Friend WithEvents LbTo As BsLabel
    Friend WithEvents RbDOS As BsRadioButton
    Friend WithEvents RbFileDate As BsRadioButton
    Friend WithEvents RbFacility As BsRadioButton
    Friend WithEvents CmFacility As spCmbFacility2
    Friend WithEvents CmOtherProviders As RalmeVio.spCmbOtherProvider
    Friend WithEvents RbOtherProvider As RalmeVio.BsRadioButton
    Friend WithEvents RbOtherProviderReferring As RalmeVio.BsRadioButton
    Friend WithEvents RbOtherProviderSupervising As RalmeVio.BsRadioButton
    Friend WithEvents RbOtherProviderOrdering As RalmeVio.BsRadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChActualCost As RalmeVio.BsCheckBox
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents CmInsur As RalmeVio.spCmbInsurance
    Friend WithEvents ChProcedures As RalmeVio.BsCheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptCharges))
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbFrom = New RalmeVio.BsLabel()
        Me.LbTo = New RalmeVio.BsLabel()
        Me.ChProcedures = New RalmeVio.BsCheckBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.RbDOS = New RalmeVio.BsRadioButton()
        Me.RbFileDate = New RalmeVio.BsRadioButton()
        Me.RbProvider = New RalmeVio.BsRadioButton()
        Me.RbPatGroup = New RalmeVio.BsRadioButton()
        Me.CmPatGroup = New RalmeVio.spCmbPatGroup()
        Me.RbFacility = New RalmeVio.BsRadioButton()
        Me.CmFacility = New RalmeVio.spCmbFacility2()
        Me.CmOtherProviders = New RalmeVio.spCmbOtherProvider()
        Me.RbOtherProvider = New RalmeVio.BsRadioButton()
        Me.RbOtherProviderReferring = New RalmeVio.BsRadioButton()
        Me.RbOtherProviderSupervising = New RalmeVio.BsRadioButton()
        Me.RbOtherProviderOrdering = New RalmeVio.BsRadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChActualCost = New RalmeVio.BsCheckBox()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.CmInsur = New RalmeVio.spCmbInsurance()
        Me.GroupBox1.SuspendLayout()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(234, 409)
        Me.BtCancel.TabIndex = 92
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(139, 409)
        Me.BtOK.TabIndex = 91
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(67, 70)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 3
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(172, 70)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 4
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(22, 70)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(40, 20)
        Me.LbFrom.TabIndex = 0
        Me.LbFrom.Text = "From:"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(142, 70)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 0
        Me.LbTo.Text = "To:"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChProcedures
        '
        Me.ChProcedures.Location = New System.Drawing.Point(111, 181)
        Me.ChProcedures.Name = "ChProcedures"
        Me.ChProcedures.Size = New System.Drawing.Size(175, 24)
        Me.ChProcedures.TabIndex = 21
        Me.ChProcedures.Text = "Select Procedure Codes"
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
        Me.CmProvider.TabIndex = 10
        '
        'RbDOS
        '
        Me.RbDOS.AutoCheck = False
        Me.RbDOS.AutoSize = True
        Me.RbDOS.Location = New System.Drawing.Point(67, 45)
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
        Me.RbFileDate.Location = New System.Drawing.Point(67, 25)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(67, 17)
        Me.RbFileDate.TabIndex = 1
        Me.RbFileDate.TabStop = True
        Me.RbFileDate.Text = "&File Date"
        '
        'RbProvider
        '
        Me.RbProvider.AutoCheck = False
        Me.RbProvider.AutoSize = True
        Me.RbProvider.Location = New System.Drawing.Point(6, 19)
        Me.RbProvider.Name = "RbProvider"
        Me.RbProvider.Size = New System.Drawing.Size(69, 17)
        Me.RbProvider.TabIndex = 5
        Me.RbProvider.TabStop = True
        Me.RbProvider.Text = "&Providers"
        '
        'RbPatGroup
        '
        Me.RbPatGroup.AutoCheck = False
        Me.RbPatGroup.AutoSize = True
        Me.RbPatGroup.Location = New System.Drawing.Point(6, 127)
        Me.RbPatGroup.Name = "RbPatGroup"
        Me.RbPatGroup.Size = New System.Drawing.Size(95, 17)
        Me.RbPatGroup.TabIndex = 6
        Me.RbPatGroup.TabStop = True
        Me.RbPatGroup.Text = "&Patient Groups"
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
        Me.CmPatGroup.Location = New System.Drawing.Point(110, 126)
        Me.CmPatGroup.Name = "CmPatGroup"
        Me.CmPatGroup.Size = New System.Drawing.Size(80, 21)
        Me.CmPatGroup.TabIndex = 11
        '
        'RbFacility
        '
        Me.RbFacility.AutoCheck = False
        Me.RbFacility.AutoSize = True
        Me.RbFacility.Location = New System.Drawing.Point(6, 154)
        Me.RbFacility.Name = "RbFacility"
        Me.RbFacility.Size = New System.Drawing.Size(65, 17)
        Me.RbFacility.TabIndex = 7
        Me.RbFacility.TabStop = True
        Me.RbFacility.Text = "&Facilities"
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
        Me.CmFacility.Location = New System.Drawing.Point(110, 154)
        Me.CmFacility.Name = "CmFacility"
        Me.CmFacility.Size = New System.Drawing.Size(175, 21)
        Me.CmFacility.TabIndex = 12
        '
        'CmOtherProviders
        '
        Me.CmOtherProviders.AllowAddItem = False
        Me.CmOtherProviders.AllowAllProviders = True
        Me.CmOtherProviders.AllowDrop = True
        Me.CmOtherProviders.AllowEditItem = False
        Me.CmOtherProviders.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmOtherProviders.FormattingEnabled = True
        Me.CmOtherProviders.IntegralHeight = False
        Me.CmOtherProviders.IsGreenEmptyAlways = False
        Me.CmOtherProviders.IsMandatory = False
        Me.CmOtherProviders.Location = New System.Drawing.Point(110, 45)
        Me.CmOtherProviders.Name = "CmOtherProviders"
        Me.CmOtherProviders.Size = New System.Drawing.Size(176, 21)
        Me.CmOtherProviders.TabIndex = 94
        '
        'RbOtherProvider
        '
        Me.RbOtherProvider.AutoCheck = False
        Me.RbOtherProvider.AutoSize = True
        Me.RbOtherProvider.Location = New System.Drawing.Point(6, 46)
        Me.RbOtherProvider.Name = "RbOtherProvider"
        Me.RbOtherProvider.Size = New System.Drawing.Size(98, 17)
        Me.RbOtherProvider.TabIndex = 95
        Me.RbOtherProvider.TabStop = True
        Me.RbOtherProvider.Text = "&Other Providers"
        Me.RbOtherProvider.UseVisualStyleBackColor = True
        '
        'RbOtherProviderReferring
        '
        Me.RbOtherProviderReferring.AutoCheck = False
        Me.RbOtherProviderReferring.AutoSize = True
        Me.RbOtherProviderReferring.Location = New System.Drawing.Point(111, 72)
        Me.RbOtherProviderReferring.Name = "RbOtherProviderReferring"
        Me.RbOtherProviderReferring.Size = New System.Drawing.Size(68, 17)
        Me.RbOtherProviderReferring.TabIndex = 96
        Me.RbOtherProviderReferring.TabStop = True
        Me.RbOtherProviderReferring.Text = "&Referring"
        Me.RbOtherProviderReferring.UseVisualStyleBackColor = True
        '
        'RbOtherProviderSupervising
        '
        Me.RbOtherProviderSupervising.AutoCheck = False
        Me.RbOtherProviderSupervising.AutoSize = True
        Me.RbOtherProviderSupervising.Location = New System.Drawing.Point(185, 72)
        Me.RbOtherProviderSupervising.Name = "RbOtherProviderSupervising"
        Me.RbOtherProviderSupervising.Size = New System.Drawing.Size(80, 17)
        Me.RbOtherProviderSupervising.TabIndex = 97
        Me.RbOtherProviderSupervising.TabStop = True
        Me.RbOtherProviderSupervising.Text = "&Supervising"
        Me.RbOtherProviderSupervising.UseVisualStyleBackColor = True
        '
        'RbOtherProviderOrdering
        '
        Me.RbOtherProviderOrdering.AutoCheck = False
        Me.RbOtherProviderOrdering.AutoSize = True
        Me.RbOtherProviderOrdering.Location = New System.Drawing.Point(110, 95)
        Me.RbOtherProviderOrdering.Name = "RbOtherProviderOrdering"
        Me.RbOtherProviderOrdering.Size = New System.Drawing.Size(65, 17)
        Me.RbOtherProviderOrdering.TabIndex = 98
        Me.RbOtherProviderOrdering.TabStop = True
        Me.RbOtherProviderOrdering.Text = "&Ordering"
        Me.RbOtherProviderOrdering.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChActualCost)
        Me.GroupBox1.Controls.Add(Me.ChProcedures)
        Me.GroupBox1.Controls.Add(Me.RbOtherProviderOrdering)
        Me.GroupBox1.Controls.Add(Me.RbOtherProviderSupervising)
        Me.GroupBox1.Controls.Add(Me.RbOtherProviderReferring)
        Me.GroupBox1.Controls.Add(Me.RbOtherProvider)
        Me.GroupBox1.Controls.Add(Me.CmOtherProviders)
        Me.GroupBox1.Controls.Add(Me.CmProvider)
        Me.GroupBox1.Controls.Add(Me.CmFacility)
        Me.GroupBox1.Controls.Add(Me.RbFacility)
        Me.GroupBox1.Controls.Add(Me.CmPatGroup)
        Me.GroupBox1.Controls.Add(Me.RbProvider)
        Me.GroupBox1.Controls.Add(Me.RbPatGroup)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 157)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(307, 234)
        Me.GroupBox1.TabIndex = 99
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Run Report By"
        '
        'ChActualCost
        '
        Me.ChActualCost.Location = New System.Drawing.Point(111, 206)
        Me.ChActualCost.Name = "ChActualCost"
        Me.ChActualCost.Size = New System.Drawing.Size(175, 24)
        Me.ChActualCost.TabIndex = 99
        Me.ChActualCost.Text = "Print Actual Cost"
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.CmInsur)
        Me.BsGroupBox1.Controls.Add(Me.RbFileDate)
        Me.BsGroupBox1.Controls.Add(Me.RbDOS)
        Me.BsGroupBox1.Controls.Add(Me.LbTo)
        Me.BsGroupBox1.Controls.Add(Me.LbFrom)
        Me.BsGroupBox1.Controls.Add(Me.TxTo)
        Me.BsGroupBox1.Controls.Add(Me.TxFrom)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(307, 139)
        Me.BsGroupBox1.TabIndex = 100
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Filters"
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(25, 102)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(76, 20)
        Me.BsLabel1.TabIndex = 6
        Me.BsLabel1.Text = "Insurance:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmInsur.Location = New System.Drawing.Point(111, 103)
        Me.CmInsur.Name = "CmInsur"
        Me.CmInsur.Size = New System.Drawing.Size(175, 21)
        Me.CmInsur.TabIndex = 5
        '
        'FrRptCharges
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 437)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRptCharges"
        Me.Text = "Charges Report Setup"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
