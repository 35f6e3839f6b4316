<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptLabels
    Inherits RalmeVio.bsFormOkCancel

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

    Friend WithEvents RbInsurance As RalmeVio.BsRadioButton
    Friend WithEvents RbPatients As RalmeVio.BsRadioButton
    Friend WithEvents ChPrintBorder As System.Windows.Forms.CheckBox
    Friend WithEvents ChPrintGrn As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RbAvery5351 As RalmeVio.BsRadioButton
    Friend WithEvents RbAvery5162 As RalmeVio.BsRadioButton
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider2
    Friend WithEvents ChProviders As System.Windows.Forms.CheckBox
    Friend WithEvents ChPrintCenterLine As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptLabels))
    Me.RbInsurance = New RalmeVio.BsRadioButton
    Me.RbPatients = New RalmeVio.BsRadioButton
    Me.ChPrintBorder = New System.Windows.Forms.CheckBox
    Me.ChPrintCenterLine = New System.Windows.Forms.CheckBox
    Me.ChPrintGrn = New System.Windows.Forms.CheckBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.CmProvider = New RalmeVio.spCmbProvider2
    Me.ChProviders = New System.Windows.Forms.CheckBox
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.RbAvery5351 = New RalmeVio.BsRadioButton
    Me.RbAvery5162 = New RalmeVio.BsRadioButton
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'BtCancel
    '
    Me.BtCancel.Location = New System.Drawing.Point(247, 250)
    Me.BtCancel.TabIndex = 11
    '
    'BtOK
    '
    Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.BtOK.Location = New System.Drawing.Point(152, 250)
    Me.BtOK.TabIndex = 10
    '
    'RbInsurance
    '
    Me.RbInsurance.Location = New System.Drawing.Point(27, 19)
    Me.RbInsurance.Name = "RbInsurance"
    Me.RbInsurance.Size = New System.Drawing.Size(104, 24)
    Me.RbInsurance.TabIndex = 1
    Me.RbInsurance.Text = "Insurance"
    '
    'RbPatients
    '
    Me.RbPatients.Location = New System.Drawing.Point(27, 44)
    Me.RbPatients.Name = "RbPatients"
    Me.RbPatients.Size = New System.Drawing.Size(104, 24)
    Me.RbPatients.TabIndex = 2
    Me.RbPatients.Text = "Patients"
    '
    'ChPrintBorder
    '
    Me.ChPrintBorder.ForeColor = System.Drawing.Color.Red
    Me.ChPrintBorder.Location = New System.Drawing.Point(142, 19)
    Me.ChPrintBorder.Name = "ChPrintBorder"
    Me.ChPrintBorder.Size = New System.Drawing.Size(104, 24)
    Me.ChPrintBorder.TabIndex = 3
    Me.ChPrintBorder.Text = "Print Border"
    Me.ChPrintBorder.Visible = False
    '
    'ChPrintCenterLine
    '
    Me.ChPrintCenterLine.ForeColor = System.Drawing.Color.Red
    Me.ChPrintCenterLine.Location = New System.Drawing.Point(142, 44)
    Me.ChPrintCenterLine.Name = "ChPrintCenterLine"
    Me.ChPrintCenterLine.Size = New System.Drawing.Size(110, 24)
    Me.ChPrintCenterLine.TabIndex = 4
    Me.ChPrintCenterLine.Text = "Print CenterLine"
    Me.ChPrintCenterLine.Visible = False
    '
    'ChPrintGrn
    '
    Me.ChPrintGrn.Enabled = False
    Me.ChPrintGrn.Location = New System.Drawing.Point(33, 74)
    Me.ChPrintGrn.Name = "ChPrintGrn"
    Me.ChPrintGrn.Size = New System.Drawing.Size(219, 20)
    Me.ChPrintGrn.TabIndex = 12
    Me.ChPrintGrn.Text = "Print Guarantor instead of Patient"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.CmProvider)
    Me.GroupBox1.Controls.Add(Me.ChProviders)
    Me.GroupBox1.Controls.Add(Me.ChPrintGrn)
    Me.GroupBox1.Controls.Add(Me.RbInsurance)
    Me.GroupBox1.Controls.Add(Me.RbPatients)
    Me.GroupBox1.Controls.Add(Me.ChPrintBorder)
    Me.GroupBox1.Controls.Add(Me.ChPrintCenterLine)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 105)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(319, 139)
    Me.GroupBox1.TabIndex = 13
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Options"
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
    Me.CmProvider.ItemHeight = 15
    Me.CmProvider.Location = New System.Drawing.Point(106, 100)
    Me.CmProvider.Name = "CmProvider"
    Me.CmProvider.Size = New System.Drawing.Size(124, 21)
    Me.CmProvider.TabIndex = 95
    '
    'ChProviders
    '
    Me.ChProviders.Enabled = False
    Me.ChProviders.Location = New System.Drawing.Point(33, 100)
    Me.ChProviders.Name = "ChProviders"
    Me.ChProviders.Size = New System.Drawing.Size(71, 20)
    Me.ChProviders.TabIndex = 94
    Me.ChProviders.Text = "Providers"
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.RbAvery5351)
    Me.GroupBox2.Controls.Add(Me.RbAvery5162)
    Me.GroupBox2.Location = New System.Drawing.Point(12, 11)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(319, 88)
    Me.GroupBox2.TabIndex = 14
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Labels Type"
    '
    'RbAvery5351
    '
    Me.RbAvery5351.Location = New System.Drawing.Point(27, 49)
    Me.RbAvery5351.Name = "RbAvery5351"
    Me.RbAvery5351.Size = New System.Drawing.Size(271, 24)
    Me.RbAvery5351.TabIndex = 3
    Me.RbAvery5351.Text = "Avery 5351 labels ( 3 Columns )"
    '
    'RbAvery5162
    '
    Me.RbAvery5162.Checked = True
    Me.RbAvery5162.Location = New System.Drawing.Point(27, 19)
    Me.RbAvery5162.Name = "RbAvery5162"
    Me.RbAvery5162.Size = New System.Drawing.Size(219, 24)
    Me.RbAvery5162.TabIndex = 2
    Me.RbAvery5162.TabStop = True
    Me.RbAvery5162.Text = "Avery 5162 Labels ( 2 Columns )"
    '
    'FrRptLabels
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(342, 278)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.IsDataChanged = True
    Me.MinimizeBox = False
    Me.Name = "FrRptLabels"
    Me.Text = "Labels Report Setup"
    Me.Controls.SetChildIndex(Me.BtCancel, 0)
    Me.Controls.SetChildIndex(Me.BtOK, 0)
    Me.Controls.SetChildIndex(Me.GroupBox1, 0)
    Me.Controls.SetChildIndex(Me.GroupBox2, 0)
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
End Class
