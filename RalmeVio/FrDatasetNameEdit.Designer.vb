<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrDatasetNameEdit
    Inherits bsFormEdit

    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxNameMySQL As bsTextbox
    Friend WithEvents BsLabel2 As BsLabel
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrDatasetNameEdit))
        Me.BsGroupBox1 = New BsGroupBox()
        Me.TxNameMySQL = New bsTextbox()
        Me.BsLabel2 = New BsLabel()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(300, 84)
        Me.BtCancel.TabIndex = 2
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(205, 84)
        Me.BtSave.TabIndex = 1
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxNameMySQL)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(370, 64)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'TxNameMySQL
        '
        Me.TxNameMySQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxNameMySQL.IsGreenEmptyAlways = False
        Me.TxNameMySQL.IsMandatory = False
        Me.TxNameMySQL.Location = New System.Drawing.Point(136, 19)
        Me.TxNameMySQL.Name = "TxNameMySQL"
        Me.TxNameMySQL.Size = New System.Drawing.Size(226, 23)
        Me.TxNameMySQL.TabIndex = 1
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel2.Location = New System.Drawing.Point(12, 22)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(118, 17)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "Database Name :"
        '
        'FrDatasetNameEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(395, 112)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrDatasetNameEdit"
        Me.Text = "Add/Edit Dataset"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
