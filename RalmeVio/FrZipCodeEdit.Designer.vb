Partial Class FrZipCodeEdit
    Inherits bsFormRf

    Friend WithEvents LblCity As BsLabel
    Friend WithEvents LblState As BsLabel
    Friend WithEvents LblZipcode As BsLabel
    Friend WithEvents TxCity As bsTextbox
    Friend WithEvents TxState As bsTextbox
    Friend WithEvents TxZipcode As bsTextbox
    Friend WithEvents BtSave As bsBtOk
    Friend WithEvents btCancel As bsBtCancel
    Friend WithEvents BsGroupBox1 As BsGroupBox

    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New BsGroupBox
        Me.btCancel = New bsBtCancel
        Me.BtSave = New bsBtOk
        Me.TxZipcode = New bsTextbox
        Me.TxState = New bsTextbox
        Me.TxCity = New bsTextbox
        Me.LblZipcode = New BsLabel
        Me.LblState = New BsLabel
        Me.LblCity = New BsLabel
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.btCancel)
        Me.BsGroupBox1.Controls.Add(Me.BtSave)
        Me.BsGroupBox1.Controls.Add(Me.TxZipcode)
        Me.BsGroupBox1.Controls.Add(Me.TxState)
        Me.BsGroupBox1.Controls.Add(Me.TxCity)
        Me.BsGroupBox1.Controls.Add(Me.LblZipcode)
        Me.BsGroupBox1.Controls.Add(Me.LblState)
        Me.BsGroupBox1.Controls.Add(Me.LblCity)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(310, 131)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'btCancel
        '
        Me.btCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Hint = ""
        Me.btCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCancel.Location = New System.Drawing.Point(203, 92)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 25)
        Me.btCancel.TabIndex = 7
        Me.btCancel.Text = "Cancel"
        Me.btCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(97, 92)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 6
        Me.BtSave.Text = "Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxZipcode
        '
        Me.TxZipcode.IsGreenEmptyAlways = False
        Me.TxZipcode.IsMandatory = False
        Me.TxZipcode.Location = New System.Drawing.Point(193, 52)
        Me.TxZipcode.Name = "TxZipcode"
        Me.TxZipcode.Size = New System.Drawing.Size(100, 20)
        Me.TxZipcode.TabIndex = 5
        '
        'TxState
        '
        Me.TxState.IsGreenEmptyAlways = False
        Me.TxState.IsMandatory = False
        Me.TxState.Location = New System.Drawing.Point(64, 53)
        Me.TxState.Name = "TxState"
        Me.TxState.Size = New System.Drawing.Size(44, 20)
        Me.TxState.TabIndex = 4
        '
        'TxCity
        '
        Me.TxCity.IsGreenEmptyAlways = False
        Me.TxCity.IsMandatory = False
        Me.TxCity.Location = New System.Drawing.Point(64, 22)
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(229, 20)
        Me.TxCity.TabIndex = 3
        '
        'LblZipcode
        '
        Me.LblZipcode.AutoSize = True
        Me.LblZipcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.LblZipcode.Location = New System.Drawing.Point(126, 55)
        Me.LblZipcode.Name = "LblZipcode"
        Me.LblZipcode.Size = New System.Drawing.Size(61, 18)
        Me.LblZipcode.TabIndex = 2
        Me.LblZipcode.Text = "Zipcode"
        '
        'LblState
        '
        Me.LblState.AutoSize = True
        Me.LblState.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.LblState.Location = New System.Drawing.Point(7, 55)
        Me.LblState.Name = "LblState"
        Me.LblState.Size = New System.Drawing.Size(42, 18)
        Me.LblState.TabIndex = 1
        Me.LblState.Text = "State"
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.LblCity.Location = New System.Drawing.Point(7, 24)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.Size = New System.Drawing.Size(33, 18)
        Me.LblCity.TabIndex = 0
        Me.LblCity.Text = "City"
        '
        'FrZipCodeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(337, 157)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrZipCodeEdit"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
