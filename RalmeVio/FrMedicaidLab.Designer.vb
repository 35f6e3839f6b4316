<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrMedicaidLab
    Inherits RalmeVio.bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMedicaidLab))
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.TxOriginalRef = New RalmeVio.bsTextbox()
        Me.TxMedCode = New RalmeVio.bsTextbox()
        Me.Label22 = New RalmeVio.BsLabel()
        Me.Label21 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxCharges1 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label26 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxCharges2 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.RbNo = New RalmeVio.BsRadioButton()
        Me.RbYes = New RalmeVio.BsRadioButton()
        Me.LbOutsideLab = New RalmeVio.BsLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmEPDST = New RalmeVio.bsComboBox()
        Me.CmConditionIndicator = New RalmeVio.spCmbEPDSTConditionIndicator()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(181, 192)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 0
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(277, 192)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 1
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxOriginalRef
        '
        Me.TxOriginalRef.IsGreenEmptyAlways = False
        Me.TxOriginalRef.IsMandatory = False
        Me.TxOriginalRef.Location = New System.Drawing.Point(169, 49)
        Me.TxOriginalRef.Name = "TxOriginalRef"
        Me.TxOriginalRef.Size = New System.Drawing.Size(180, 20)
        Me.TxOriginalRef.TabIndex = 1
        '
        'TxMedCode
        '
        Me.TxMedCode.IsGreenEmptyAlways = False
        Me.TxMedCode.IsMandatory = False
        Me.TxMedCode.Location = New System.Drawing.Point(169, 23)
        Me.TxMedCode.Name = "TxMedCode"
        Me.TxMedCode.Size = New System.Drawing.Size(180, 20)
        Me.TxMedCode.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 48)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(157, 20)
        Me.Label22.TabIndex = 95
        Me.Label22.Text = "Original Reference #"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(157, 20)
        Me.Label21.TabIndex = 96
        Me.Label21.Text = "Medicaid Resubmission Code"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(267, 122)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel1.TabIndex = 101
        Me.BsLabel1.Text = "$"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCharges1
        '
        Me.TxCharges1.ExcludeMaskFromValue = False
        Me.TxCharges1.InputMask = "###0.00"
        Me.TxCharges1.Location = New System.Drawing.Point(282, 122)
        Me.TxCharges1.Name = "TxCharges1"
        Me.TxCharges1.Size = New System.Drawing.Size(55, 20)
        Me.TxCharges1.TabIndex = 6
        Me.TxCharges1.Text = "   0.00"
        Me.TxCharges1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxCharges1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(211, 131)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(50, 20)
        Me.Label26.TabIndex = 100
        Me.Label26.Text = "Charges"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(267, 148)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel2.TabIndex = 103
        Me.BsLabel2.Text = "$"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCharges2
        '
        Me.TxCharges2.ExcludeMaskFromValue = False
        Me.TxCharges2.InputMask = "###0.00"
        Me.TxCharges2.Location = New System.Drawing.Point(282, 148)
        Me.TxCharges2.Name = "TxCharges2"
        Me.TxCharges2.Size = New System.Drawing.Size(55, 20)
        Me.TxCharges2.TabIndex = 7
        Me.TxCharges2.Text = "   0.00"
        Me.TxCharges2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxCharges2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'RbNo
        '
        Me.RbNo.Location = New System.Drawing.Point(138, 131)
        Me.RbNo.Name = "RbNo"
        Me.RbNo.Size = New System.Drawing.Size(40, 20)
        Me.RbNo.TabIndex = 5
        Me.RbNo.Text = "No"
        '
        'RbYes
        '
        Me.RbYes.Location = New System.Drawing.Point(87, 131)
        Me.RbYes.Name = "RbYes"
        Me.RbYes.Size = New System.Drawing.Size(45, 20)
        Me.RbYes.TabIndex = 4
        Me.RbYes.Text = "Yes"
        '
        'LbOutsideLab
        '
        Me.LbOutsideLab.Location = New System.Drawing.Point(6, 131)
        Me.LbOutsideLab.Name = "LbOutsideLab"
        Me.LbOutsideLab.Size = New System.Drawing.Size(75, 20)
        Me.LbOutsideLab.TabIndex = 105
        Me.LbOutsideLab.Text = "Outside Lab?"
        Me.LbOutsideLab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmEPDST)
        Me.GroupBox1.Controls.Add(Me.CmConditionIndicator)
        Me.GroupBox1.Controls.Add(Me.BsLabel4)
        Me.GroupBox1.Controls.Add(Me.BsLabel2)
        Me.GroupBox1.Controls.Add(Me.RbNo)
        Me.GroupBox1.Controls.Add(Me.TxCharges2)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.BsLabel3)
        Me.GroupBox1.Controls.Add(Me.TxCharges1)
        Me.GroupBox1.Controls.Add(Me.RbYes)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.LbOutsideLab)
        Me.GroupBox1.Controls.Add(Me.TxMedCode)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.TxOriginalRef)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(355, 174)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CmEPDST
        '
        Me.CmEPDST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmEPDST.FormattingEnabled = True
        Me.CmEPDST.IsGreenEmptyAlways = False
        Me.CmEPDST.IsMandatory = False
        Me.CmEPDST.Items.AddRange(New Object() {"", "Yes", "No"})
        Me.CmEPDST.Location = New System.Drawing.Point(169, 73)
        Me.CmEPDST.Name = "CmEPDST"
        Me.CmEPDST.Size = New System.Drawing.Size(67, 21)
        Me.CmEPDST.TabIndex = 106
        '
        'CmConditionIndicator
        '
        Me.CmConditionIndicator.AllowAddItem = False
        Me.CmConditionIndicator.AllowAllProviders = False
        Me.CmConditionIndicator.AllowDrop = True
        Me.CmConditionIndicator.AllowEditItem = False
        Me.CmConditionIndicator.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmConditionIndicator.FormattingEnabled = True
        Me.CmConditionIndicator.IntegralHeight = False
        Me.CmConditionIndicator.IsGreenEmptyAlways = False
        Me.CmConditionIndicator.IsMandatory = False
        Me.CmConditionIndicator.Location = New System.Drawing.Point(168, 97)
        Me.CmConditionIndicator.Name = "CmConditionIndicator"
        Me.CmConditionIndicator.Size = New System.Drawing.Size(180, 21)
        Me.CmConditionIndicator.TabIndex = 3
        '
        'BsLabel4
        '
        Me.BsLabel4.Location = New System.Drawing.Point(6, 100)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(157, 20)
        Me.BsLabel4.TabIndex = 98
        Me.BsLabel4.Text = "Condition Indicator"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(6, 74)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(157, 20)
        Me.BsLabel3.TabIndex = 97
        Me.BsLabel3.Text = "EPDST Family Plan"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrMedicaidLab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(378, 229)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrMedicaidLab"
        Me.Text = "Medicaid \ Lab Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents TxOriginalRef As RalmeVio.bsTextbox
    Friend WithEvents TxMedCode As RalmeVio.bsTextbox
    Friend WithEvents Label22 As RalmeVio.BsLabel
    Friend WithEvents Label21 As RalmeVio.BsLabel
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents TxCharges1 As bsMask.bsDecimalTextBox
    Friend WithEvents Label26 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents TxCharges2 As bsMask.bsDecimalTextBox
    Friend WithEvents RbNo As RalmeVio.BsRadioButton
    Friend WithEvents RbYes As RalmeVio.BsRadioButton
    Friend WithEvents LbOutsideLab As BsLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BsLabel4 As RalmeVio.BsLabel
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents CmConditionIndicator As spCmbEPDSTConditionIndicator
    Friend WithEvents CmEPDST As RalmeVio.bsComboBox
End Class
