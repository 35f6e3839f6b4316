Partial Class FrMWEditCredentials
    Inherits RalmeVio.bsFormOkCancel

    Private Sub InitializeComponent()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSiteId = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtRemoveCreds = New RalmeVio.BtZentevel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(452, 92)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(357, 92)
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(51, 43)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(456, 20)
        Me.txtKey.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtKey)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSiteId)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(524, 72)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Credentails"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Key:"
        '
        'txtSiteId
        '
        Me.txtSiteId.Location = New System.Drawing.Point(303, 17)
        Me.txtSiteId.Name = "txtSiteId"
        Me.txtSiteId.Size = New System.Drawing.Size(204, 20)
        Me.txtSiteId.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "SiteId:"
        '
        'txtName
        '
        Me.txtName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtName.Location = New System.Drawing.Point(51, 17)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(191, 20)
        Me.txtName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'BtRemoveCreds
        '
        Me.BtRemoveCreds.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRemoveCreds.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRemoveCreds.Hint = ""
        Me.BtRemoveCreds.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRemoveCreds.Location = New System.Drawing.Point(12, 90)
        Me.BtRemoveCreds.Name = "BtZentevel1"
        Me.BtRemoveCreds.Size = New System.Drawing.Size(191, 25)
        Me.BtRemoveCreds.TabIndex = 22
        Me.BtRemoveCreds.Text = "Remove Credentials"
        Me.BtRemoveCreds.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrMWEditCredentials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(547, 120)
        Me.Controls.Add(Me.BtRemoveCreds)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrMWEditCredentials"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BtRemoveCreds, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSiteId As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtRemoveCreds As RalmeVio.BtZentevel
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
End Class
