<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptAging
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChIsDOS As RalmeVio.BsCheckBox
    Friend WithEvents LbTo As RalmeVio.BsLabel
    Friend WithEvents LbFrom As RalmeVio.BsLabel
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents CmInsurance As RalmeVio.spCmbInsurance
    Friend WithEvents RbGroupByInsurance As RalmeVio.BsRadioButton
    Friend WithEvents RbIsInsurance As RalmeVio.BsRadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmProvider As spCmbProvider2
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BsLabel8 As RalmeVio.BsLabel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtOk As RalmeVio.bsBtOk

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptAging))
        Me.BtClose = New RalmeVio.bsBtClose
        Me.BtOk = New RalmeVio.bsBtOk
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmInsurance = New RalmeVio.spCmbInsurance
        Me.RbGroupByInsurance = New RalmeVio.BsRadioButton
        Me.RbIsInsurance = New RalmeVio.BsRadioButton
        Me.LbTo = New RalmeVio.BsLabel
        Me.LbFrom = New RalmeVio.BsLabel
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.ChIsDOS = New RalmeVio.BsCheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BsLabel8 = New RalmeVio.BsLabel
        Me.CmProvider = New spCmbProvider2
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(246, 219)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 3
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(154, 219)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 2
        Me.BtOk.Text = "&Ok"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LbTo)
        Me.GroupBox2.Controls.Add(Me.LbFrom)
        Me.GroupBox2.Controls.Add(Me.TxTo)
        Me.GroupBox2.Controls.Add(Me.TxFrom)
        Me.GroupBox2.Controls.Add(Me.ChIsDOS)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 64)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Date of Service Range"
        '
        'CmInsurance
        '
        Me.CmInsurance.AllowAddItem = False
        Me.CmInsurance.AllowAllProviders = True
        Me.CmInsurance.AllowDrop = True
        Me.CmInsurance.AllowEditItem = False
        Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurance.FormattingEnabled = True
        Me.CmInsurance.IntegralHeight = False
        Me.CmInsurance.IsGreenEmptyAlways = False
        Me.CmInsurance.IsMandatory = False
        Me.CmInsurance.Location = New System.Drawing.Point(99, 42)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(147, 21)
        Me.CmInsurance.TabIndex = 7
        '
        'RbGroupByInsurance
        '
        Me.RbGroupByInsurance.AutoSize = True
        Me.RbGroupByInsurance.Location = New System.Drawing.Point(14, 19)
        Me.RbGroupByInsurance.Name = "RbGroupByInsurance"
        Me.RbGroupByInsurance.Size = New System.Drawing.Size(118, 17)
        Me.RbGroupByInsurance.TabIndex = 6
        Me.RbGroupByInsurance.TabStop = True
        Me.RbGroupByInsurance.Text = "Group by Insurance"
        Me.RbGroupByInsurance.UseVisualStyleBackColor = True
        '
        'RbIsInsurance
        '
        Me.RbIsInsurance.AutoSize = True
        Me.RbIsInsurance.Location = New System.Drawing.Point(14, 42)
        Me.RbIsInsurance.Name = "RbIsInsurance"
        Me.RbIsInsurance.Size = New System.Drawing.Size(78, 17)
        Me.RbIsInsurance.TabIndex = 5
        Me.RbIsInsurance.TabStop = True
        Me.RbIsInsurance.Text = "Insurance :"
        Me.RbIsInsurance.UseVisualStyleBackColor = True
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(151, 24)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 4
        Me.LbTo.Text = "To"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(35, 24)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(35, 20)
        Me.LbFrom.TabIndex = 3
        Me.LbFrom.Text = "From"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(176, 24)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 2
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(76, 24)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 1
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'ChIsDOS
        '
        Me.ChIsDOS.AutoSize = True
        Me.ChIsDOS.Location = New System.Drawing.Point(14, 27)
        Me.ChIsDOS.Name = "ChIsDOS"
        Me.ChIsDOS.Size = New System.Drawing.Size(15, 14)
        Me.ChIsDOS.TabIndex = 0
        Me.ChIsDOS.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BsLabel8)
        Me.GroupBox1.Controls.Add(Me.CmProvider)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 53)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Providers"
        '
        'BsLabel8
        '
        Me.BsLabel8.Location = New System.Drawing.Point(27, 18)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(65, 20)
        Me.BsLabel8.TabIndex = 96
        Me.BsLabel8.Text = "Provider :"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(99, 19)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(156, 21)
        Me.CmProvider.TabIndex = 8
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmInsurance)
        Me.GroupBox3.Controls.Add(Me.RbGroupByInsurance)
        Me.GroupBox3.Controls.Add(Me.RbIsInsurance)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 82)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(324, 72)
        Me.GroupBox3.TabIndex = 97
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Insurances"
        '
        'FrRptAging
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(348, 259)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(330, 115)
        Me.Name = "FrRptAging"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
