<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInventoryCategoryEdit
    Inherits bsFormEdit

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxName As bsTextbox
    Friend WithEvents BsLabel1 As BsLabel

    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(258, 97)
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(163, 97)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TxName)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(329, 79)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(71, 34)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(233, 20)
        Me.TxName.TabIndex = 5
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(21, 37)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(44, 13)
        Me.BsLabel1.TabIndex = 4
        Me.BsLabel1.Text = "Name : "
        '
        'FrInventoryCategoryEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(353, 125)
        Me.Controls.Add(Me.GroupBox1)
        Me.MinimizeBox = False
        Me.Name = "FrInventoryCategoryEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
