Partial Class FrMerchantWarehouseInfo
    Inherits RalmeVio.bsForm

    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BtEditCredentials As RalmeVio.bsBtEdit
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSignUp As RalmeVio.bsBtView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.BtSignUp = New RalmeVio.bsBtView
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtEditCredentials = New RalmeVio.bsBtEdit
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtSignUp
        '
        Me.BtSignUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSignUp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSignUp.Hint = ""
        Me.BtSignUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSignUp.Location = New System.Drawing.Point(6, 80)
        Me.BtSignUp.Name = "BtSignUp"
        Me.BtSignUp.Size = New System.Drawing.Size(103, 25)
        Me.BtSignUp.TabIndex = 105
        Me.BtSignUp.Text = "Sign Up Now"
        Me.BtSignUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(254, 80)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 104
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEditCredentials
        '
        Me.BtEditCredentials.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEditCredentials.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEditCredentials.Hint = ""
        Me.BtEditCredentials.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEditCredentials.Location = New System.Drawing.Point(122, 80)
        Me.BtEditCredentials.Name = "BtEditCredentials"
        Me.BtEditCredentials.Size = New System.Drawing.Size(120, 25)
        Me.BtEditCredentials.TabIndex = 28
        Me.BtEditCredentials.Text = "Edit Credentials"
        Me.BtEditCredentials.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.BsLabel1.Location = New System.Drawing.Point(16, 25)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(328, 36)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "A Merchant Warehouse Credit Card Acceptance " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "account is required" & _
            " to process payments."
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BtSignUp)
        Me.BsGroupBox1.Controls.Add(Me.BtCancel)
        Me.BsGroupBox1.Controls.Add(Me.BtEditCredentials)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(362, 116)
        Me.BsGroupBox1.TabIndex = 1
        Me.BsGroupBox1.TabStop = False
        '
        'FrMerchantWarehouseInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(388, 138)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrMerchantWarehouseInfo"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
