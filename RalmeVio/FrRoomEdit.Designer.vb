Partial Class FrRoomEdit
    Inherits bsFormRf

    Friend WithEvents LblCode As BsLabel
    Friend WithEvents LblName As BsLabel
    Friend WithEvents TxCode As bsTextbox
    Friend WithEvents TxName As bsTextbox
    Friend WithEvents BtSave As bsBtOk
    Friend WithEvents btCancel As bsBtCancel
    Friend WithEvents BsGroupBox1 As BsGroupBox

    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New BsGroupBox
        Me.btCancel = New bsBtCancel
        Me.BtSave = New bsBtOk
        Me.TxName = New bsTextbox
        Me.TxCode = New bsTextbox
        Me.LblName = New BsLabel
        Me.LblCode = New BsLabel
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.btCancel)
        Me.BsGroupBox1.Controls.Add(Me.BtSave)
        Me.BsGroupBox1.Controls.Add(Me.TxName)
        Me.BsGroupBox1.Controls.Add(Me.TxCode)
        Me.BsGroupBox1.Controls.Add(Me.LblName)
        Me.BsGroupBox1.Controls.Add(Me.LblCode)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(310, 131)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(203, 92)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 25)
        Me.btCancel.TabIndex = 5
        Me.btCancel.Text = "Cancel"
        '
        'BtSave
        '
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Location = New System.Drawing.Point(97, 92)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 4
        Me.BtSave.Text = "Save"
        '
        'TxCode
        '
        Me.TxCode.IsMandatory = True
        Me.TxCode.Location = New System.Drawing.Point(64, 22)
        Me.TxCode.MaxLength = 10
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(100, 20)
        Me.TxCode.TabIndex = 1
        '
        'TxName
        '
        Me.TxName.IsMandatory = True
        Me.TxName.Location = New System.Drawing.Point(64, 53)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(229, 20)
        Me.TxName.TabIndex = 3
        '
        'LblCode
        '
        Me.LblCode.AutoSize = True
        Me.LblCode.Location = New System.Drawing.Point(7, 24)
        Me.LblCode.Name = "LblCode"
        Me.LblCode.TabIndex = 0
        Me.LblCode.Text = "Code"
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.Location = New System.Drawing.Point(7, 55)
        Me.LblName.Name = "LblName"
        Me.LblName.TabIndex = 2
        Me.LblName.Text = "Name"
        '
        'FrRoomEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AcceptButton = Me.BtSave
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(337, 157)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRoomEdit"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
