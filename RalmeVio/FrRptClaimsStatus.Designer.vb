<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptClaimsStatus
    Inherits RalmeVio.bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptClaimsStatus))
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbTo = New RalmeVio.BsLabel()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtOK = New RalmeVio.bsBtOk()
        Me.CmPatGroup = New RalmeVio.spCmbPatGroup()
        Me.RbProvider = New System.Windows.Forms.RadioButton()
        Me.RbPatGroups = New System.Windows.Forms.RadioButton()
        Me.RbFacilities = New System.Windows.Forms.RadioButton()
        Me.CmFacilities = New RalmeVio.spCmbFacility2()
        Me.RbFromRange = New System.Windows.Forms.RadioButton()
        Me.RbAllClaims = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChIsOpenClaims = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChNonBilledClaims = New System.Windows.Forms.CheckBox()
        Me.ChNonPaidClaims = New System.Windows.Forms.CheckBox()
        Me.LbVisitType = New System.Windows.Forms.Label()
        Me.CmVisitType = New System.Windows.Forms.ComboBox()
        Me.BtExcel = New RalmeVio.BtZentevel()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(63, 41)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 1
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(164, 40)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 2
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(139, 40)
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
        Me.CmProvider.Location = New System.Drawing.Point(106, 18)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 5
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(228, 323)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOK
        '
        Me.BtOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(133, 323)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 91
        Me.BtOK.Text = "&OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtExcel
        '
        Me.BtExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtExcel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtExcel.Hint = ""
        Me.BtExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtExcel.Location = New System.Drawing.Point(13, 323)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(110, 25)
        Me.BtExcel.TabIndex = 90
        Me.BtExcel.Text = "Export to Excel"
        Me.BtExcel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.CmPatGroup.Location = New System.Drawing.Point(106, 72)
        Me.CmPatGroup.Name = "CmPatGroup"
        Me.CmPatGroup.Size = New System.Drawing.Size(80, 21)
        Me.CmPatGroup.TabIndex = 6
        '
        'RbProvider
        '
        Me.RbProvider.AutoSize = True
        Me.RbProvider.Location = New System.Drawing.Point(6, 19)
        Me.RbProvider.Name = "RbProvider"
        Me.RbProvider.Size = New System.Drawing.Size(69, 17)
        Me.RbProvider.TabIndex = 3
        Me.RbProvider.TabStop = True
        Me.RbProvider.Text = "Providers"
        Me.RbProvider.UseVisualStyleBackColor = True
        '
        'RbPatGroups
        '
        Me.RbPatGroups.AutoSize = True
        Me.RbPatGroups.Location = New System.Drawing.Point(6, 73)
        Me.RbPatGroups.Name = "RbPatGroups"
        Me.RbPatGroups.Size = New System.Drawing.Size(95, 17)
        Me.RbPatGroups.TabIndex = 4
        Me.RbPatGroups.TabStop = True
        Me.RbPatGroups.Text = "&Patient Groups"
        Me.RbPatGroups.UseVisualStyleBackColor = True
        '
        'RbFacilities
        '
        Me.RbFacilities.AutoSize = True
        Me.RbFacilities.Location = New System.Drawing.Point(6, 46)
        Me.RbFacilities.Name = "RbFacilities"
        Me.RbFacilities.Size = New System.Drawing.Size(65, 17)
        Me.RbFacilities.TabIndex = 93
        Me.RbFacilities.TabStop = True
        Me.RbFacilities.Text = "Facilities"
        Me.RbFacilities.UseVisualStyleBackColor = True
        '
        'CmFacilities
        '
        Me.CmFacilities.AllowAddItem = False
        Me.CmFacilities.AllowAllProviders = True
        Me.CmFacilities.AllowDrop = True
        Me.CmFacilities.AllowEditItem = False
        Me.CmFacilities.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFacilities.FormattingEnabled = True
        Me.CmFacilities.IntegralHeight = False
        Me.CmFacilities.IsGreenEmptyAlways = False
        Me.CmFacilities.IsMandatory = False
        Me.CmFacilities.Location = New System.Drawing.Point(106, 45)
        Me.CmFacilities.Name = "CmFacilities"
        Me.CmFacilities.Size = New System.Drawing.Size(175, 21)
        Me.CmFacilities.TabIndex = 95
        '
        'RbFromRange
        '
        Me.RbFromRange.AutoSize = True
        Me.RbFromRange.Location = New System.Drawing.Point(6, 42)
        Me.RbFromRange.Name = "RbFromRange"
        Me.RbFromRange.Size = New System.Drawing.Size(51, 17)
        Me.RbFromRange.TabIndex = 97
        Me.RbFromRange.TabStop = True
        Me.RbFromRange.Text = "From:"
        Me.RbFromRange.UseVisualStyleBackColor = True
        '
        'RbAllClaims
        '
        Me.RbAllClaims.AutoSize = True
        Me.RbAllClaims.Location = New System.Drawing.Point(6, 19)
        Me.RbAllClaims.Name = "RbAllClaims"
        Me.RbAllClaims.Size = New System.Drawing.Size(69, 17)
        Me.RbAllClaims.TabIndex = 96
        Me.RbAllClaims.TabStop = True
        Me.RbAllClaims.Text = "All Claims"
        Me.RbAllClaims.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RbFromRange)
        Me.GroupBox3.Controls.Add(Me.RbAllClaims)
        Me.GroupBox3.Controls.Add(Me.LbTo)
        Me.GroupBox3.Controls.Add(Me.TxFrom)
        Me.GroupBox3.Controls.Add(Me.TxTo)
        Me.GroupBox3.Controls.Add(Me.LbVisitType)
        Me.GroupBox3.Controls.Add(Me.CmVisitType)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(305, 104)
        Me.GroupBox3.TabIndex = 98
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Date Range"
        '
        'LbVisitType
        '
        Me.LbVisitType.Location = New System.Drawing.Point(6, 70)
        Me.LbVisitType.Name = "LbVisitType"
        Me.LbVisitType.Size = New System.Drawing.Size(56, 20)
        Me.LbVisitType.TabIndex = 100
        Me.LbVisitType.Text = "Visit Type"
        Me.LbVisitType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmVisitType
        '
        Me.CmVisitType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmVisitType.Items.AddRange(New Object() {"All", "Office", "Telehealth"})
        Me.CmVisitType.Location = New System.Drawing.Point(63, 70)
        Me.CmVisitType.Name = "CmVisitType"
        Me.CmVisitType.Size = New System.Drawing.Size(121, 21)
        Me.CmVisitType.TabIndex = 101
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmProvider)
        Me.GroupBox2.Controls.Add(Me.RbProvider)
        Me.GroupBox2.Controls.Add(Me.CmFacilities)
        Me.GroupBox2.Controls.Add(Me.CmPatGroup)
        Me.GroupBox2.Controls.Add(Me.RbPatGroups)
        Me.GroupBox2.Controls.Add(Me.RbFacilities)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(305, 112)
        Me.GroupBox2.TabIndex = 99
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Group By"
        '
        'ChIsOpenClaims
        '
        Me.ChIsOpenClaims.AutoSize = True
        Me.ChIsOpenClaims.Location = New System.Drawing.Point(106, 19)
        Me.ChIsOpenClaims.Name = "ChIsOpenClaims"
        Me.ChIsOpenClaims.Size = New System.Drawing.Size(109, 17)
        Me.ChIsOpenClaims.TabIndex = 7
        Me.ChIsOpenClaims.Text = "&Open Claims Only"
        Me.ChIsOpenClaims.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChNonPaidClaims)
        Me.GroupBox1.Controls.Add(Me.ChNonBilledClaims)
        Me.GroupBox1.Controls.Add(Me.ChIsOpenClaims)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 240)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(305, 98)
        Me.GroupBox1.TabIndex = 100
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Claims Type"
        '
        'ChNonBilledClaims
        '
        Me.ChNonBilledClaims.AutoSize = True
        Me.ChNonBilledClaims.Location = New System.Drawing.Point(106, 42)
        Me.ChNonBilledClaims.Name = "ChNonBilledClaims"
        Me.ChNonBilledClaims.Size = New System.Drawing.Size(107, 17)
        Me.ChNonBilledClaims.TabIndex = 8
        Me.ChNonBilledClaims.Text = "Non-&Billed Claims"
        Me.ChNonBilledClaims.UseVisualStyleBackColor = True
        '
        'ChNonPaidClaims
        '
        Me.ChNonPaidClaims.AutoSize = True
        Me.ChNonPaidClaims.Location = New System.Drawing.Point(106, 65)
        Me.ChNonPaidClaims.Name = "ChNonPaidClaims"
        Me.ChNonPaidClaims.Size = New System.Drawing.Size(103, 17)
        Me.ChNonPaidClaims.TabIndex = 9
        Me.ChNonPaidClaims.Text = "Non-&Paid Claims"
        Me.ChNonPaidClaims.UseVisualStyleBackColor = True
        '
        'FrRptClaimsStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(330, 388)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.BtExcel)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRptClaimsStatus"
        Me.Text = "Claims Status Report Setup"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CmPatGroup As RalmeVio.spCmbPatGroup
    Friend WithEvents RbProvider As System.Windows.Forms.RadioButton
    Friend WithEvents RbPatGroups As System.Windows.Forms.RadioButton
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbTo As RalmeVio.BsLabel
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents RbFacilities As System.Windows.Forms.RadioButton
    Friend WithEvents CmFacilities As RalmeVio.spCmbFacility2
    Friend WithEvents RbFromRange As System.Windows.Forms.RadioButton
    Friend WithEvents RbAllClaims As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChIsOpenClaims As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChNonPaidClaims As System.Windows.Forms.CheckBox
    Friend WithEvents ChNonBilledClaims As System.Windows.Forms.CheckBox
    Friend WithEvents LbVisitType As System.Windows.Forms.Label
    Friend WithEvents CmVisitType As System.Windows.Forms.ComboBox
    Friend WithEvents BtOK As RalmeVio.bsBtOk
    Friend WithEvents BtExcel As BtZentevel
End Class
