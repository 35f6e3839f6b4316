Partial Class FrAmbAddressEdit
    Inherits bsFormRf

    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BsLabel11 = New BsLabel()
        Me.TxName = New bsTextbox()
        Me.TxZip = New spLookUpZipCodeControl()
        Me.TxCity = New bsTextbox()
        Me.Label3 = New BsLabel()
        Me.TxAddress1 = New bsTextbox()
        Me.TxAddress2 = New bsTextbox()
        Me.CmStates = New spCmbStates()
        Me.Label10 = New BsLabel()
        Me.Label6 = New BsLabel()
        Me.Label4 = New BsLabel()
        Me.BtSave = New bsBtSave()
        Me.BtCancel = New bsBtCancel()
        Me.ChIsShared = New BsCheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChIsShared)
        Me.GroupBox1.Controls.Add(Me.BsLabel11)
        Me.GroupBox1.Controls.Add(Me.TxName)
        Me.GroupBox1.Controls.Add(Me.TxZip)
        Me.GroupBox1.Controls.Add(Me.TxCity)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxAddress1)
        Me.GroupBox1.Controls.Add(Me.TxAddress2)
        Me.GroupBox1.Controls.Add(Me.CmStates)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(484, 137)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BsLabel11
        '
        Me.BsLabel11.Location = New System.Drawing.Point(22, 19)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel11.TabIndex = 48
        Me.BsLabel11.Text = "Name:"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(87, 19)
        Me.TxName.MaxLength = 40
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(260, 20)
        Me.TxName.TabIndex = 1
        '
        'TxZip
        '
        Me.TxZip.IsGreenEmptyAlways = False
        Me.TxZip.IsMandatory = False
        Me.TxZip.IsReadOnly = False
        Me.TxZip.Location = New System.Drawing.Point(332, 45)
        Me.TxZip.Name = "TxZip"
        Me.TxZip.Size = New System.Drawing.Size(135, 20)
        Me.TxZip.TabIndex = 4
        Me.TxZip.TextExt = ""
        Me.TxZip.Value = 0
        '
        'TxCity
        '
        Me.TxCity.IsGreenEmptyAlways = False
        Me.TxCity.IsMandatory = False
        Me.TxCity.Location = New System.Drawing.Point(332, 70)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(135, 20)
        Me.TxCity.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(22, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 20)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Address:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAddress1
        '
        Me.TxAddress1.IsGreenEmptyAlways = False
        Me.TxAddress1.IsMandatory = False
        Me.TxAddress1.Location = New System.Drawing.Point(87, 45)
        Me.TxAddress1.MaxLength = 30
        Me.TxAddress1.Name = "TxAddress1"
        Me.TxAddress1.Size = New System.Drawing.Size(190, 20)
        Me.TxAddress1.TabIndex = 2
        '
        'TxAddress2
        '
        Me.TxAddress2.IsGreenEmptyAlways = False
        Me.TxAddress2.IsMandatory = False
        Me.TxAddress2.Location = New System.Drawing.Point(87, 70)
        Me.TxAddress2.MaxLength = 30
        Me.TxAddress2.Name = "TxAddress2"
        Me.TxAddress2.Size = New System.Drawing.Size(190, 20)
        Me.TxAddress2.TabIndex = 3
        '
        'CmStates
        '
        Me.CmStates.AllowAddItem = False
        Me.CmStates.AllowAllProviders = False
        Me.CmStates.AllowDrop = True
        Me.CmStates.AllowEditItem = False
        Me.CmStates.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmStates.IntegralHeight = False
        Me.CmStates.IsGreenEmptyAlways = False
        Me.CmStates.IsMandatory = False
        Me.CmStates.Location = New System.Drawing.Point(87, 96)
        Me.CmStates.Name = "CmStates"
        Me.CmStates.Size = New System.Drawing.Size(50, 21)
        Me.CmStates.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(42, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 20)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "State:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(297, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 20)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Zip:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(297, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 20)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "City:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(310, 155)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 0
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(406, 155)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 1
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChIsShared
        '
        Me.ChIsShared.AutoSize = True
        Me.ChIsShared.Location = New System.Drawing.Point(184, 100)
        Me.ChIsShared.Name = "ChIsShared"
        Me.ChIsShared.Size = New System.Drawing.Size(255, 17)
        Me.ChIsShared.TabIndex = 49
        Me.ChIsShared.Text = "Shared address ( can be used by other patients )"
        Me.ChIsShared.UseVisualStyleBackColor = True
        '
        'FrAmbAddressEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(508, 189)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrAmbAddressEdit"
        Me.Text = "Add/Edit Transportation Address"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TxZip As spLookUpZipCodeControl
    Friend WithEvents TxCity As bsTextbox
    Friend WithEvents Label3 As BsLabel
    Friend WithEvents TxAddress1 As bsTextbox
    Friend WithEvents TxAddress2 As bsTextbox
    Friend WithEvents CmStates As spCmbStates
    Friend WithEvents Label10 As BsLabel
    Friend WithEvents Label6 As BsLabel
    Friend WithEvents Label4 As BsLabel
    Friend WithEvents BsLabel11 As BsLabel
    Friend WithEvents TxName As bsTextbox
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChIsShared As BsCheckBox
End Class
