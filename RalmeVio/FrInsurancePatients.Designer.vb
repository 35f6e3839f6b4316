<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInsurancePatients
    Inherits bsFormOkCancel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents CmInsur As spCmbInsurance
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrInsurancePatients))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.CmInsur = New RalmeVio.spCmbInsurance()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(210, 95)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(115, 95)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.CmInsur)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 74)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(6, 32)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(54, 13)
        Me.BsLabel1.TabIndex = 1
        Me.BsLabel1.Text = "Insurance"
        '
        'CmInsur
        '
        Me.CmInsur.AllowAddItem = True
        Me.CmInsur.AllowAllProviders = False
        Me.CmInsur.AllowDrop = True
        Me.CmInsur.AllowEditItem = False
        Me.CmInsur.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsur.FormattingEnabled = True
        Me.CmInsur.IntegralHeight = False
        Me.CmInsur.IsGreenEmptyAlways = False
        Me.CmInsur.IsMandatory = False
        Me.CmInsur.Location = New System.Drawing.Point(66, 29)
        Me.CmInsur.Name = "CmInsur"
        Me.CmInsur.Size = New System.Drawing.Size(196, 21)
        Me.CmInsur.TabIndex = 0
        '
        'FrInsurancePatients
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(305, 123)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrInsurancePatients"
        Me.Text = "Insurance Report"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
