<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInsurancePaymentReport
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbFrom As RalmeVio.BsLabel
    Friend WithEvents LbTo As RalmeVio.BsLabel
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider3
    Friend WithEvents LbProvider As RalmeVio.BsLabel
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents RbDOS As System.Windows.Forms.RadioButton
    Friend WithEvents RbFileDate As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmInsurance As RalmeVio.spCmbInsurance

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.CmInsurance = New RalmeVio.spCmbInsurance()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.LbProvider = New RalmeVio.BsLabel()
        Me.CmProvider = New RalmeVio.spCmbProvider3()
        Me.LbTo = New RalmeVio.BsLabel()
        Me.LbFrom = New RalmeVio.BsLabel()
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.RbDOS = New System.Windows.Forms.RadioButton()
        Me.RbFileDate = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(236, 246)
        Me.BtCancel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(126, 246)
        Me.BtOK.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        '
        'CmInsurance
        '
        Me.CmInsurance.AllowAddItem = False
        Me.CmInsurance.AllowAllProviders = True
        Me.CmInsurance.AllowDrop = True
        Me.CmInsurance.AllowEditItem = False
        Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurance.IntegralHeight = False
        Me.CmInsurance.IsGreenEmptyAlways = False
        Me.CmInsurance.IsMandatory = False
        Me.CmInsurance.Location = New System.Drawing.Point(90, 158)
        Me.CmInsurance.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(203, 25)
        Me.CmInsurance.TabIndex = 12
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(20, 161)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(68, 17)
        Me.BsLabel1.TabIndex = 5
        Me.BsLabel1.Text = "Insurance"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbProvider
        '
        Me.LbProvider.AutoSize = True
        Me.LbProvider.Location = New System.Drawing.Point(29, 124)
        Me.LbProvider.Name = "LbProvider"
        Me.LbProvider.Size = New System.Drawing.Size(59, 17)
        Me.LbProvider.TabIndex = 6
        Me.LbProvider.Text = "Provider"
        Me.LbProvider.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmProvider.Location = New System.Drawing.Point(90, 121)
        Me.CmProvider.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(203, 25)
        Me.CmProvider.TabIndex = 11
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(177, 84)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(28, 25)
        Me.LbTo.TabIndex = 7
        Me.LbTo.Text = "To"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbFrom
        '
        Me.LbFrom.AutoSize = True
        Me.LbFrom.Location = New System.Drawing.Point(48, 87)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(40, 17)
        Me.LbFrom.TabIndex = 8
        Me.LbFrom.Text = "From"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(206, 84)
        Me.TxTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(81, 24)
        Me.TxTo.TabIndex = 10
        Me.TxTo.Text = "  /  /    "
        Me.TxTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(90, 84)
        Me.TxFrom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(81, 24)
        Me.TxFrom.TabIndex = 9
        Me.TxFrom.Text = "  /  /    "
        Me.TxFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'RbDOS
        '
        Me.RbDOS.AutoSize = True
        Me.RbDOS.Location = New System.Drawing.Point(90, 48)
        Me.RbDOS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RbDOS.Name = "RbDOS"
        Me.RbDOS.Size = New System.Drawing.Size(122, 21)
        Me.RbDOS.TabIndex = 14
        Me.RbDOS.Text = "&Date of Service"
        Me.RbDOS.UseVisualStyleBackColor = True
        '
        'RbFileDate
        '
        Me.RbFileDate.AutoSize = True
        Me.RbFileDate.Location = New System.Drawing.Point(90, 23)
        Me.RbFileDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(80, 21)
        Me.RbFileDate.TabIndex = 13
        Me.RbFileDate.Text = "&File Date"
        Me.RbFileDate.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RbFileDate)
        Me.GroupBox1.Controls.Add(Me.RbDOS)
        Me.GroupBox1.Controls.Add(Me.TxFrom)
        Me.GroupBox1.Controls.Add(Me.TxTo)
        Me.GroupBox1.Controls.Add(Me.CmInsurance)
        Me.GroupBox1.Controls.Add(Me.LbFrom)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.LbTo)
        Me.GroupBox1.Controls.Add(Me.LbProvider)
        Me.GroupBox1.Controls.Add(Me.CmProvider)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 16)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(315, 218)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'FrInsurancePaymentReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(346, 280)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.MinimizeBox = False
        Me.Name = "FrInsurancePaymentReport"
        Me.Text = "Insurance Payment Report Setup"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
