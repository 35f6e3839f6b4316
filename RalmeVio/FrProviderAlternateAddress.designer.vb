Imports bsControls = RalmeVio
Partial Class FrProviderAlternateAddress
	Inherits bsFormRf

	Friend WithEvents SpBox1 As spBox
	Friend WithEvents Label4 As bsControls.BsLabel
    Friend WithEvents BtSave As bsControls.bsBtSave
    Friend WithEvents BtCancel As bsControls.bsBtCancel
    Friend WithEvents Label6 As bsControls.BsLabel
    Friend WithEvents Label7 As bsControls.BsLabel
    Friend WithEvents Label8 As bsControls.BsLabel
    Friend WithEvents Label9 As bsControls.BsLabel
    Friend WithEvents Label10 As bsControls.BsLabel
    Friend WithEvents CmStates As spCmbStates
	Friend WithEvents TxFax As bsMask.bsTxPhone
	Friend WithEvents TxAddress1 As bsControls.bsTextbox
	Friend WithEvents TxPhone As bsMask.bsTxPhoneExt
	Friend WithEvents Label3 As bsControls.BsLabel
	Friend WithEvents TxCity As bsControls.bsTextbox
	Friend WithEvents TxCell As bsMask.bsTxPhone
	Friend WithEvents TxZip As spLookUpZipCodeControl
	Friend WithEvents BsLabel10 As bsControls.BsLabel
    Friend WithEvents TxName33 As bsControls.bsTextbox
    Friend WithEvents BsLabel11 As bsControls.BsLabel
    Friend WithEvents CmEnity As System.Windows.Forms.ComboBox
    Friend WithEvents BsLabel12 As bsControls.BsLabel
    Friend WithEvents TxAddress2 As bsControls.bsTextbox
    Friend WithEvents BsLabel1 As bsControls.BsLabel
    Friend WithEvents TxCode As bsControls.bsTextbox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.BsLabel12 = New bsControls.BsLabel()
        Me.CmEnity = New System.Windows.Forms.ComboBox()
        Me.BsLabel11 = New bsControls.BsLabel()
        Me.TxName33 = New bsControls.bsTextbox()
        Me.BsLabel10 = New bsControls.BsLabel()
        Me.TxZip = New spLookUpZipCodeControl()
        Me.TxCell = New bsMask.bsTxPhone()
        Me.TxCity = New bsControls.bsTextbox()
        Me.Label3 = New bsControls.BsLabel()
        Me.TxPhone = New bsMask.bsTxPhoneExt()
        Me.TxAddress1 = New bsControls.bsTextbox()
        Me.TxFax = New bsMask.bsTxPhone()
        Me.CmStates = New spCmbStates
        Me.Label10 = New bsControls.BsLabel()
        Me.Label9 = New bsControls.BsLabel()
        Me.Label8 = New bsControls.BsLabel()
        Me.Label7 = New bsControls.BsLabel()
        Me.Label6 = New bsControls.BsLabel()
        Me.Label4 = New bsControls.BsLabel()
        Me.SpBox1 = New spBox()
        Me.BtSave = New bsControls.bsBtSave()
        Me.BtCancel = New bsControls.bsBtCancel()
        Me.TxAddress2 = New bsControls.bsTextbox()
        Me.BsLabel1 = New bsControls.BsLabel()
        Me.TxCode = New bsControls.bsTextbox()
        Me.SuspendLayout()
        '
        'BsLabel12
        '
        Me.BsLabel12.Location = New System.Drawing.Point(24, 73)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(40, 29)
        Me.BsLabel12.TabIndex = 55
        Me.BsLabel12.Text = "Entity:"
        Me.BsLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmEnity
        '
        Me.CmEnity.FormattingEnabled = True
        Me.CmEnity.Location = New System.Drawing.Point(88, 78)
        Me.CmEnity.Name = "CmEnity"
        Me.CmEnity.Size = New System.Drawing.Size(85, 21)
        Me.CmEnity.TabIndex = 3
        '
        'BsLabel11
        '
        Me.BsLabel11.Location = New System.Drawing.Point(23, 97)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(55, 35)
        Me.BsLabel11.TabIndex = 53
        Me.BsLabel11.Text = "Name:"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName33
        '
        Me.TxName33.IsGreenEmptyAlways = False
        Me.TxName33.IsMandatory = False
        Me.TxName33.Location = New System.Drawing.Point(88, 105)
        Me.TxName33.MaxLength = 40
        Me.TxName33.Name = "TxName33"
        Me.TxName33.Size = New System.Drawing.Size(260, 20)
        Me.TxName33.TabIndex = 2
        '
        'BsLabel10
        '
        Me.BsLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel10.Location = New System.Drawing.Point(24, 9)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(245, 20)
        Me.BsLabel10.TabIndex = 52
        Me.BsLabel10.Text = " Billing Provider (Print in box 33) "
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxZip
        '
        Me.TxZip.IsGreenEmptyAlways = False
        Me.TxZip.IsMandatory = False
        Me.TxZip.IsReadOnly = False
        Me.TxZip.Location = New System.Drawing.Point(333, 123)
        Me.TxZip.Name = "TxZip"
        Me.TxZip.Size = New System.Drawing.Size(135, 35)
        Me.TxZip.TabIndex = 7
        Me.TxZip.TextExt = ""
        Me.TxZip.Value = 0
        '
        'TxCell
        '
        Me.TxCell.ExcludeMaskFromValue = False
        Me.TxCell.Location = New System.Drawing.Point(413, 183)
        Me.TxCell.Name = "TxCell"
        Me.TxCell.Size = New System.Drawing.Size(85, 20)
        Me.TxCell.TabIndex = 12
        Me.TxCell.Text = "(   )    -    "
        Me.TxCell.Value = ""
        '
        'TxCity
        '
        Me.TxCity.IsGreenEmptyAlways = False
        Me.TxCity.IsMandatory = False
        Me.TxCity.Location = New System.Drawing.Point(333, 157)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(135, 20)
        Me.TxCity.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 35)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Address:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPhone
        '
        Me.TxPhone.ExcludeMaskFromValue = False
        Me.TxPhone.Location = New System.Drawing.Point(88, 183)
        Me.TxPhone.Name = "TxPhone"
        Me.TxPhone.Size = New System.Drawing.Size(135, 20)
        Me.TxPhone.TabIndex = 10
        Me.TxPhone.Text = "(   )    -     ext      "
        Me.TxPhone.Value = ""
        '
        'TxAddress1
        '
        Me.TxAddress1.IsGreenEmptyAlways = False
        Me.TxAddress1.IsMandatory = False
        Me.TxAddress1.Location = New System.Drawing.Point(88, 131)
        Me.TxAddress1.MaxLength = 30
        Me.TxAddress1.Name = "TxAddress1"
        Me.TxAddress1.Size = New System.Drawing.Size(190, 20)
        Me.TxAddress1.TabIndex = 5
        '
        'TxFax
        '
        Me.TxFax.ExcludeMaskFromValue = False
        Me.TxFax.Location = New System.Drawing.Point(274, 183)
        Me.TxFax.Name = "TxFax"
        Me.TxFax.Size = New System.Drawing.Size(85, 20)
        Me.TxFax.TabIndex = 11
        Me.TxFax.Text = "(   )    -    "
        Me.TxFax.Value = ""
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
        Me.CmStates.Location = New System.Drawing.Point(534, 131)
        Me.CmStates.Name = "CmStates"
        Me.CmStates.Size = New System.Drawing.Size(50, 21)
        Me.CmStates.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(488, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 35)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "State:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(367, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 35)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "Cell:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(238, 175)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 35)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Fax:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(23, 175)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 35)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "Phone:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(298, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 35)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Zip:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(298, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 35)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "City:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(14, 19)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(585, 204)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(413, 229)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 13
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(509, 229)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 14
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxAddress2
        '
        Me.TxAddress2.IsGreenEmptyAlways = False
        Me.TxAddress2.IsMandatory = False
        Me.TxAddress2.Location = New System.Drawing.Point(88, 157)
        Me.TxAddress2.MaxLength = 30
        Me.TxAddress2.Name = "TxAddress2"
        Me.TxAddress2.Size = New System.Drawing.Size(190, 20)
        Me.TxAddress2.TabIndex = 6
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(23, 44)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(55, 35)
        Me.BsLabel1.TabIndex = 70
        Me.BsLabel1.Text = "Code:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(88, 52)
        Me.TxCode.MaxLength = 40
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(135, 20)
        Me.TxCode.TabIndex = 1
        '
        'FrProviderAlternateAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(610, 265)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.TxAddress2)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BsLabel12)
        Me.Controls.Add(Me.CmEnity)
        Me.Controls.Add(Me.BsLabel11)
        Me.Controls.Add(Me.TxName33)
        Me.Controls.Add(Me.BsLabel10)
        Me.Controls.Add(Me.TxZip)
        Me.Controls.Add(Me.TxCell)
        Me.Controls.Add(Me.TxCity)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxPhone)
        Me.Controls.Add(Me.TxAddress1)
        Me.Controls.Add(Me.TxFax)
        Me.Controls.Add(Me.CmStates)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrProviderAlternateAddress"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
