Partial Class FrUbCodesQualEdit
    Inherits bsFormRf

    Friend WithEvents TxName As bsTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxCode As bsTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtCancel As bsBtCancel
    Private Sub InitializeComponent()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxCode = New RalmeVio.bsTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.SuspendLayout()
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(95, 55)
        Me.TxName.MaxLength = 40
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(295, 20)
        Me.TxName.TabIndex = 99
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 20)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(95, 26)
        Me.TxCode.MaxLength = 16
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(99, 20)
        Me.TxCode.TabIndex = 97
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(15, 15)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(385, 96)
        Me.SpBox1.TabIndex = 96
        Me.SpBox1.TabStop = False
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(215, 117)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 100
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(310, 117)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 101
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrUbCodesQualEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(415, 157)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrUbCodesQualEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
