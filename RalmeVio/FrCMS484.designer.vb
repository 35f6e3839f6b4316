Partial Class FrCMS484
    Inherits RalmeVio.bsFormRf

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrCMS484))
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtOK = New RalmeVio.bsBtOk()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox6 = New RalmeVio.BsGroupBox()
        Me.CmCMNIndicator = New RalmeVio.spCmbCMNIndicator()
        Me.TxLengthOfNeed = New RalmeVio.bsTextbox()
        Me.BsLabel6 = New RalmeVio.BsLabel()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsGroupBox5 = New RalmeVio.BsGroupBox()
        Me.TxSignatureDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.RbSignatureOnFile = New RalmeVio.BsRadioButton()
        Me.BsLabel20 = New RalmeVio.BsLabel()
        Me.RbReplacementItem = New RalmeVio.BsRadioButton()
        Me.BsGroupBox7 = New RalmeVio.BsGroupBox()
        Me.Cm9 = New RalmeVio.bsComboBox()
        Me.Cm8 = New RalmeVio.bsComboBox()
        Me.Cm7 = New RalmeVio.bsComboBox()
        Me.BtZentevel14 = New RalmeVio.BtZentevel()
        Me.BtZentevel15 = New RalmeVio.BtZentevel()
        Me.BtZentevel16 = New RalmeVio.BtZentevel()
        Me.BsLabel21 = New RalmeVio.BsLabel()
        Me.BsLabel22 = New RalmeVio.BsLabel()
        Me.BsLabel23 = New RalmeVio.BsLabel()
        Me.BsGroupBox4 = New RalmeVio.BsGroupBox()
        Me.Cm4 = New RalmeVio.bsComboBox()
        Me.Cm3 = New RalmeVio.bsComboBox()
        Me.Cm2 = New RalmeVio.bsComboBox()
        Me.BsLabel26 = New RalmeVio.BsLabel()
        Me.BsLabel27 = New RalmeVio.BsLabel()
        Me.BsLabel28 = New RalmeVio.BsLabel()
        Me.BsLabel29 = New RalmeVio.BsLabel()
        Me.BsLabel30 = New RalmeVio.BsLabel()
        Me.Tx6b = New RalmeVio.bsTextbox()
        Me.Tx6a = New RalmeVio.bsTextbox()
        Me.Tx1b = New RalmeVio.bsTextbox()
        Me.Tx1a = New RalmeVio.bsTextbox()
        Me.Tx5 = New RalmeVio.bsTextbox()
        Me.Tx6c = New RalmeVio.bsMask.bsDateTextBox()
        Me.Tx1c = New RalmeVio.bsMask.bsDateTextBox()
        Me.BtZentevel11 = New RalmeVio.BtZentevel()
        Me.BtZentevel12 = New RalmeVio.BtZentevel()
        Me.BtZentevel13 = New RalmeVio.BtZentevel()
        Me.BtZentevel17 = New RalmeVio.BtZentevel()
        Me.BtZentevel18 = New RalmeVio.BtZentevel()
        Me.BtZentevel19 = New RalmeVio.BtZentevel()
        Me.BtZentevel20 = New RalmeVio.BtZentevel()
        Me.BtZentevel21 = New RalmeVio.BtZentevel()
        Me.BtZentevel22 = New RalmeVio.BtZentevel()
        Me.BtZentevel23 = New RalmeVio.BtZentevel()
        Me.BsLabel31 = New RalmeVio.BsLabel()
        Me.BsLabel32 = New RalmeVio.BsLabel()
        Me.BsLabel33 = New RalmeVio.BsLabel()
        Me.BsLabel34 = New RalmeVio.BsLabel()
        Me.BsLabel35 = New RalmeVio.BsLabel()
        Me.BsLabel36 = New RalmeVio.BsLabel()
        Me.BsLabel37 = New RalmeVio.BsLabel()
        Me.BsLabel38 = New RalmeVio.BsLabel()
        Me.BsLabel39 = New RalmeVio.BsLabel()
        Me.BsLabel40 = New RalmeVio.BsLabel()
        Me.BsGroupBox3 = New RalmeVio.BsGroupBox()
        Me.BsComboBox3 = New RalmeVio.bsComboBox()
        Me.BsComboBox2 = New RalmeVio.bsComboBox()
        Me.BsComboBox1 = New RalmeVio.bsComboBox()
        Me.BsLabel25 = New RalmeVio.BsLabel()
        Me.BsLabel24 = New RalmeVio.BsLabel()
        Me.BsLabel19 = New RalmeVio.BsLabel()
        Me.BsLabel18 = New RalmeVio.BsLabel()
        Me.BsLabel17 = New RalmeVio.BsLabel()
        Me.BsTextbox5 = New RalmeVio.bsTextbox()
        Me.BsTextbox4 = New RalmeVio.bsTextbox()
        Me.BsTextbox3 = New RalmeVio.bsTextbox()
        Me.BsTextbox2 = New RalmeVio.bsTextbox()
        Me.BsTextbox1 = New RalmeVio.bsTextbox()
        Me.BsDateTextBox3 = New RalmeVio.bsMask.bsDateTextBox()
        Me.BsDateTextBox2 = New RalmeVio.bsMask.bsDateTextBox()
        Me.BtZentevel10 = New RalmeVio.BtZentevel()
        Me.BtZentevel9 = New RalmeVio.BtZentevel()
        Me.BtZentevel8 = New RalmeVio.BtZentevel()
        Me.BtZentevel7 = New RalmeVio.BtZentevel()
        Me.BtZentevel6 = New RalmeVio.BtZentevel()
        Me.BtZentevel5 = New RalmeVio.BtZentevel()
        Me.BtZentevel4 = New RalmeVio.BtZentevel()
        Me.BtZentevel3 = New RalmeVio.BtZentevel()
        Me.BtZentevel2 = New RalmeVio.BtZentevel()
        Me.BtZentevel1 = New RalmeVio.BtZentevel()
        Me.BsLabel14 = New RalmeVio.BsLabel()
        Me.BsLabel15 = New RalmeVio.BsLabel()
        Me.BsLabel16 = New RalmeVio.BsLabel()
        Me.BsLabel13 = New RalmeVio.BsLabel()
        Me.BsLabel12 = New RalmeVio.BsLabel()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.BsLabel9 = New RalmeVio.BsLabel()
        Me.BsLabel8 = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.CmCMNType = New RalmeVio.spCmbCMNType()
        Me.TxRevisedDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxInitialDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox6.SuspendLayout()
        Me.BsGroupBox5.SuspendLayout()
        Me.BsGroupBox7.SuspendLayout()
        Me.BsGroupBox4.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(12, 486)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 4
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(612, 486)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 3
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(516, 486)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 2
        Me.BtOK.Text = "&OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.BsGroupBox6)
        Me.BsGroupBox2.Controls.Add(Me.BsGroupBox5)
        Me.BsGroupBox2.Controls.Add(Me.BsGroupBox7)
        Me.BsGroupBox2.Controls.Add(Me.BsGroupBox4)
        Me.BsGroupBox2.Controls.Add(Me.BsGroupBox3)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 94)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(690, 386)
        Me.BsGroupBox2.TabIndex = 1
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "Section B"
        '
        'BsGroupBox6
        '
        Me.BsGroupBox6.Controls.Add(Me.CmCMNIndicator)
        Me.BsGroupBox6.Controls.Add(Me.TxLengthOfNeed)
        Me.BsGroupBox6.Controls.Add(Me.BsLabel6)
        Me.BsGroupBox6.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox6.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox6.Location = New System.Drawing.Point(19, 19)
        Me.BsGroupBox6.Name = "BsGroupBox6"
        Me.BsGroupBox6.Size = New System.Drawing.Size(647, 49)
        Me.BsGroupBox6.TabIndex = 0
        Me.BsGroupBox6.TabStop = False
        '
        'CmCMNIndicator
        '
        Me.CmCMNIndicator.AllowAddItem = False
        Me.CmCMNIndicator.AllowAllProviders = False
        Me.CmCMNIndicator.AllowDrop = True
        Me.CmCMNIndicator.AllowEditItem = False
        Me.CmCMNIndicator.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCMNIndicator.FormattingEnabled = True
        Me.CmCMNIndicator.IntegralHeight = False
        Me.CmCMNIndicator.IsGreenEmptyAlways = False
        Me.CmCMNIndicator.IsMandatory = False
        Me.CmCMNIndicator.Location = New System.Drawing.Point(96, 16)
        Me.CmCMNIndicator.Name = "CmCMNIndicator"
        Me.CmCMNIndicator.Size = New System.Drawing.Size(198, 21)
        Me.CmCMNIndicator.TabIndex = 0
        '
        'TxLengthOfNeed
        '
        Me.TxLengthOfNeed.IsGreenEmptyAlways = False
        Me.TxLengthOfNeed.IsMandatory = False
        Me.TxLengthOfNeed.Location = New System.Drawing.Point(390, 17)
        Me.TxLengthOfNeed.MaxLength = 2
        Me.TxLengthOfNeed.Name = "TxLengthOfNeed"
        Me.TxLengthOfNeed.Size = New System.Drawing.Size(43, 20)
        Me.TxLengthOfNeed.TabIndex = 1
        Me.TxLengthOfNeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BsLabel6
        '
        Me.BsLabel6.AutoSize = True
        Me.BsLabel6.Location = New System.Drawing.Point(12, 20)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(78, 13)
        Me.BsLabel6.TabIndex = 0
        Me.BsLabel6.Text = "CMN Indicator:"
        '
        'BsLabel5
        '
        Me.BsLabel5.AutoSize = True
        Me.BsLabel5.Location = New System.Drawing.Point(300, 20)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(84, 13)
        Me.BsLabel5.TabIndex = 1
        Me.BsLabel5.Text = "Length of Need:"
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(439, 20)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(66, 13)
        Me.BsLabel4.TabIndex = 2
        Me.BsLabel4.Text = "1-99 Months"
        '
        'BsGroupBox5
        '
        Me.BsGroupBox5.Controls.Add(Me.TxSignatureDate)
        Me.BsGroupBox5.Controls.Add(Me.RbSignatureOnFile)
        Me.BsGroupBox5.Controls.Add(Me.BsLabel20)
        Me.BsGroupBox5.Controls.Add(Me.RbReplacementItem)
        Me.BsGroupBox5.Location = New System.Drawing.Point(391, 220)
        Me.BsGroupBox5.Name = "BsGroupBox5"
        Me.BsGroupBox5.Size = New System.Drawing.Size(275, 152)
        Me.BsGroupBox5.TabIndex = 3
        Me.BsGroupBox5.TabStop = False
        '
        'TxSignatureDate
        '
        Me.TxSignatureDate.ExcludeMaskFromValue = False
        Me.TxSignatureDate.IsGreenEmptyAlways = False
        Me.TxSignatureDate.IsMandatory = False
        Me.TxSignatureDate.Location = New System.Drawing.Point(29, 87)
        Me.TxSignatureDate.Name = "TxSignatureDate"
        Me.TxSignatureDate.Size = New System.Drawing.Size(75, 20)
        Me.TxSignatureDate.TabIndex = 2
        Me.TxSignatureDate.Text = "  /  /    "
        Me.TxSignatureDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'RbSignatureOnFile
        '
        Me.RbSignatureOnFile.AutoSize = True
        Me.RbSignatureOnFile.Checked = True
        Me.RbSignatureOnFile.Location = New System.Drawing.Point(29, 53)
        Me.RbSignatureOnFile.Name = "RbSignatureOnFile"
        Me.RbSignatureOnFile.Size = New System.Drawing.Size(104, 17)
        Me.RbSignatureOnFile.TabIndex = 1
        Me.RbSignatureOnFile.TabStop = True
        Me.RbSignatureOnFile.Text = "Signature on File"
        Me.RbSignatureOnFile.UseVisualStyleBackColor = True
        '
        'BsLabel20
        '
        Me.BsLabel20.AutoSize = True
        Me.BsLabel20.Location = New System.Drawing.Point(110, 90)
        Me.BsLabel20.Name = "BsLabel20"
        Me.BsLabel20.Size = New System.Drawing.Size(126, 13)
        Me.BsLabel20.TabIndex = 3
        Me.BsLabel20.Text = "Physician Signature Date"
        '
        'RbReplacementItem
        '
        Me.RbReplacementItem.AutoSize = True
        Me.RbReplacementItem.Location = New System.Drawing.Point(29, 19)
        Me.RbReplacementItem.Name = "RbReplacementItem"
        Me.RbReplacementItem.Size = New System.Drawing.Size(111, 17)
        Me.RbReplacementItem.TabIndex = 0
        Me.RbReplacementItem.Text = "Replacement Item"
        Me.RbReplacementItem.UseVisualStyleBackColor = True
        '
        'BsGroupBox7
        '
        Me.BsGroupBox7.Controls.Add(Me.Cm9)
        Me.BsGroupBox7.Controls.Add(Me.Cm8)
        Me.BsGroupBox7.Controls.Add(Me.Cm7)
        Me.BsGroupBox7.Controls.Add(Me.BtZentevel14)
        Me.BsGroupBox7.Controls.Add(Me.BtZentevel15)
        Me.BsGroupBox7.Controls.Add(Me.BtZentevel16)
        Me.BsGroupBox7.Controls.Add(Me.BsLabel21)
        Me.BsGroupBox7.Controls.Add(Me.BsLabel22)
        Me.BsGroupBox7.Controls.Add(Me.BsLabel23)
        Me.BsGroupBox7.Location = New System.Drawing.Point(391, 74)
        Me.BsGroupBox7.Name = "BsGroupBox7"
        Me.BsGroupBox7.Size = New System.Drawing.Size(275, 142)
        Me.BsGroupBox7.TabIndex = 2
        Me.BsGroupBox7.TabStop = False
        '
        'Cm9
        '
        Me.Cm9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cm9.FormattingEnabled = True
        Me.Cm9.IsGreenEmptyAlways = False
        Me.Cm9.IsMandatory = False
        Me.Cm9.Items.AddRange(New Object() {"", "Y", "N"})
        Me.Cm9.Location = New System.Drawing.Point(81, 103)
        Me.Cm9.Name = "Cm9"
        Me.Cm9.Size = New System.Drawing.Size(75, 21)
        Me.Cm9.TabIndex = 2
        '
        'Cm8
        '
        Me.Cm8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cm8.FormattingEnabled = True
        Me.Cm8.IsGreenEmptyAlways = False
        Me.Cm8.IsMandatory = False
        Me.Cm8.Items.AddRange(New Object() {"", "Y", "N"})
        Me.Cm8.Location = New System.Drawing.Point(80, 63)
        Me.Cm8.Name = "Cm8"
        Me.Cm8.Size = New System.Drawing.Size(75, 21)
        Me.Cm8.TabIndex = 1
        '
        'Cm7
        '
        Me.Cm7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cm7.FormattingEnabled = True
        Me.Cm7.IsGreenEmptyAlways = False
        Me.Cm7.IsMandatory = False
        Me.Cm7.Items.AddRange(New Object() {"", "Y", "N"})
        Me.Cm7.Location = New System.Drawing.Point(80, 23)
        Me.Cm7.Name = "Cm7"
        Me.Cm7.Size = New System.Drawing.Size(75, 21)
        Me.Cm7.TabIndex = 0
        '
        'BtZentevel14
        '
        Me.BtZentevel14.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel14.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel14.Hint = ""
        Me.BtZentevel14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel14.Location = New System.Drawing.Point(19, 99)
        Me.BtZentevel14.Name = "BtZentevel14"
        Me.BtZentevel14.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel14.TabIndex = 23
        Me.BtZentevel14.TabStop = False
        Me.BtZentevel14.Text = "?"
        Me.BtZentevel14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel15
        '
        Me.BtZentevel15.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel15.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel15.Hint = ""
        Me.BtZentevel15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel15.Location = New System.Drawing.Point(19, 59)
        Me.BtZentevel15.Name = "BtZentevel15"
        Me.BtZentevel15.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel15.TabIndex = 22
        Me.BtZentevel15.TabStop = False
        Me.BtZentevel15.Text = "?"
        Me.BtZentevel15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel16
        '
        Me.BtZentevel16.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel16.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel16.Hint = ""
        Me.BtZentevel16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel16.Location = New System.Drawing.Point(19, 19)
        Me.BtZentevel16.Name = "BtZentevel16"
        Me.BtZentevel16.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel16.TabIndex = 21
        Me.BtZentevel16.TabStop = False
        Me.BtZentevel16.Text = "?"
        Me.BtZentevel16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel21
        '
        Me.BsLabel21.AutoSize = True
        Me.BsLabel21.Location = New System.Drawing.Point(58, 106)
        Me.BsLabel21.Name = "BsLabel21"
        Me.BsLabel21.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel21.TabIndex = 4
        Me.BsLabel21.Text = "9."
        '
        'BsLabel22
        '
        Me.BsLabel22.AutoSize = True
        Me.BsLabel22.Location = New System.Drawing.Point(58, 66)
        Me.BsLabel22.Name = "BsLabel22"
        Me.BsLabel22.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel22.TabIndex = 3
        Me.BsLabel22.Text = "8."
        '
        'BsLabel23
        '
        Me.BsLabel23.AutoSize = True
        Me.BsLabel23.Location = New System.Drawing.Point(57, 26)
        Me.BsLabel23.Name = "BsLabel23"
        Me.BsLabel23.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel23.TabIndex = 2
        Me.BsLabel23.Text = "7."
        '
        'BsGroupBox4
        '
        Me.BsGroupBox4.Controls.Add(Me.Cm4)
        Me.BsGroupBox4.Controls.Add(Me.Cm3)
        Me.BsGroupBox4.Controls.Add(Me.Cm2)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel26)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel27)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel28)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel29)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel30)
        Me.BsGroupBox4.Controls.Add(Me.Tx6b)
        Me.BsGroupBox4.Controls.Add(Me.Tx6a)
        Me.BsGroupBox4.Controls.Add(Me.Tx1b)
        Me.BsGroupBox4.Controls.Add(Me.Tx1a)
        Me.BsGroupBox4.Controls.Add(Me.Tx5)
        Me.BsGroupBox4.Controls.Add(Me.Tx6c)
        Me.BsGroupBox4.Controls.Add(Me.Tx1c)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel11)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel12)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel13)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel17)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel18)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel19)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel20)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel21)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel22)
        Me.BsGroupBox4.Controls.Add(Me.BtZentevel23)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel31)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel32)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel33)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel34)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel35)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel36)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel37)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel38)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel39)
        Me.BsGroupBox4.Controls.Add(Me.BsLabel40)
        Me.BsGroupBox4.Location = New System.Drawing.Point(19, 74)
        Me.BsGroupBox4.Name = "BsGroupBox4"
        Me.BsGroupBox4.Size = New System.Drawing.Size(366, 298)
        Me.BsGroupBox4.TabIndex = 1
        Me.BsGroupBox4.TabStop = False
        '
        'Cm4
        '
        Me.Cm4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cm4.FormattingEnabled = True
        Me.Cm4.IsGreenEmptyAlways = False
        Me.Cm4.IsMandatory = False
        Me.Cm4.Items.AddRange(New Object() {"", "Y", "N", "D"})
        Me.Cm4.Location = New System.Drawing.Point(75, 223)
        Me.Cm4.Name = "Cm4"
        Me.Cm4.Size = New System.Drawing.Size(75, 21)
        Me.Cm4.TabIndex = 8
        '
        'Cm3
        '
        Me.Cm3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cm3.FormattingEnabled = True
        Me.Cm3.IsGreenEmptyAlways = False
        Me.Cm3.IsMandatory = False
        Me.Cm3.Items.AddRange(New Object() {"", "1", "2", "3"})
        Me.Cm3.Location = New System.Drawing.Point(75, 183)
        Me.Cm3.Name = "Cm3"
        Me.Cm3.Size = New System.Drawing.Size(75, 21)
        Me.Cm3.TabIndex = 7
        '
        'Cm2
        '
        Me.Cm2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cm2.FormattingEnabled = True
        Me.Cm2.IsGreenEmptyAlways = False
        Me.Cm2.IsMandatory = False
        Me.Cm2.Items.AddRange(New Object() {"", "1", "2", "3"})
        Me.Cm2.Location = New System.Drawing.Point(75, 143)
        Me.Cm2.Name = "Cm2"
        Me.Cm2.Size = New System.Drawing.Size(75, 21)
        Me.Cm2.TabIndex = 6
        '
        'BsLabel26
        '
        Me.BsLabel26.AutoSize = True
        Me.BsLabel26.Location = New System.Drawing.Point(318, 65)
        Me.BsLabel26.Name = "BsLabel26"
        Me.BsLabel26.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel26.TabIndex = 32
        Me.BsLabel26.Text = "%"
        '
        'BsLabel27
        '
        Me.BsLabel27.AutoSize = True
        Me.BsLabel27.Location = New System.Drawing.Point(124, 66)
        Me.BsLabel27.Name = "BsLabel27"
        Me.BsLabel27.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel27.TabIndex = 31
        Me.BsLabel27.Text = "%"
        '
        'BsLabel28
        '
        Me.BsLabel28.AutoSize = True
        Me.BsLabel28.Location = New System.Drawing.Point(318, 26)
        Me.BsLabel28.Name = "BsLabel28"
        Me.BsLabel28.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel28.TabIndex = 30
        Me.BsLabel28.Text = "mm Hg"
        '
        'BsLabel29
        '
        Me.BsLabel29.AutoSize = True
        Me.BsLabel29.Location = New System.Drawing.Point(124, 26)
        Me.BsLabel29.Name = "BsLabel29"
        Me.BsLabel29.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel29.TabIndex = 29
        Me.BsLabel29.Text = "mm Hg"
        '
        'BsLabel30
        '
        Me.BsLabel30.AutoSize = True
        Me.BsLabel30.Location = New System.Drawing.Point(124, 266)
        Me.BsLabel30.Name = "BsLabel30"
        Me.BsLabel30.Size = New System.Drawing.Size(29, 13)
        Me.BsLabel30.TabIndex = 28
        Me.BsLabel30.Text = "LPM"
        '
        'Tx6b
        '
        Me.Tx6b.IsGreenEmptyAlways = False
        Me.Tx6b.IsMandatory = False
        Me.Tx6b.Location = New System.Drawing.Point(269, 63)
        Me.Tx6b.Name = "Tx6b"
        Me.Tx6b.Size = New System.Drawing.Size(43, 20)
        Me.Tx6b.TabIndex = 11
        Me.Tx6b.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx6a
        '
        Me.Tx6a.IsGreenEmptyAlways = False
        Me.Tx6a.IsMandatory = False
        Me.Tx6a.Location = New System.Drawing.Point(269, 23)
        Me.Tx6a.Name = "Tx6a"
        Me.Tx6a.Size = New System.Drawing.Size(43, 20)
        Me.Tx6a.TabIndex = 10
        Me.Tx6a.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx1b
        '
        Me.Tx1b.IsGreenEmptyAlways = False
        Me.Tx1b.IsMandatory = False
        Me.Tx1b.Location = New System.Drawing.Point(75, 63)
        Me.Tx1b.Name = "Tx1b"
        Me.Tx1b.Size = New System.Drawing.Size(43, 20)
        Me.Tx1b.TabIndex = 4
        Me.Tx1b.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx1a
        '
        Me.Tx1a.IsGreenEmptyAlways = False
        Me.Tx1a.IsMandatory = False
        Me.Tx1a.Location = New System.Drawing.Point(75, 23)
        Me.Tx1a.Name = "Tx1a"
        Me.Tx1a.Size = New System.Drawing.Size(43, 20)
        Me.Tx1a.TabIndex = 3
        Me.Tx1a.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx5
        '
        Me.Tx5.IsGreenEmptyAlways = False
        Me.Tx5.IsMandatory = False
        Me.Tx5.Location = New System.Drawing.Point(75, 263)
        Me.Tx5.Name = "Tx5"
        Me.Tx5.Size = New System.Drawing.Size(43, 20)
        Me.Tx5.TabIndex = 9
        Me.Tx5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx6c
        '
        Me.Tx6c.ExcludeMaskFromValue = False
        Me.Tx6c.IsGreenEmptyAlways = False
        Me.Tx6c.IsMandatory = False
        Me.Tx6c.Location = New System.Drawing.Point(269, 103)
        Me.Tx6c.Name = "Tx6c"
        Me.Tx6c.Size = New System.Drawing.Size(75, 20)
        Me.Tx6c.TabIndex = 12
        Me.Tx6c.Text = "  /  /    "
        Me.Tx6c.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'Tx1c
        '
        Me.Tx1c.ExcludeMaskFromValue = False
        Me.Tx1c.IsGreenEmptyAlways = False
        Me.Tx1c.IsMandatory = False
        Me.Tx1c.Location = New System.Drawing.Point(75, 103)
        Me.Tx1c.Name = "Tx1c"
        Me.Tx1c.Size = New System.Drawing.Size(75, 20)
        Me.Tx1c.TabIndex = 5
        Me.Tx1c.Text = "  /  /    "
        Me.Tx1c.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BtZentevel11
        '
        Me.BtZentevel11.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel11.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel11.Hint = ""
        Me.BtZentevel11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel11.Location = New System.Drawing.Point(201, 99)
        Me.BtZentevel11.Name = "BtZentevel11"
        Me.BtZentevel11.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel11.TabIndex = 20
        Me.BtZentevel11.TabStop = False
        Me.BtZentevel11.Text = "?"
        Me.BtZentevel11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel12
        '
        Me.BtZentevel12.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel12.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel12.Hint = ""
        Me.BtZentevel12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel12.Location = New System.Drawing.Point(201, 59)
        Me.BtZentevel12.Name = "BtZentevel12"
        Me.BtZentevel12.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel12.TabIndex = 19
        Me.BtZentevel12.TabStop = False
        Me.BtZentevel12.Text = "?"
        Me.BtZentevel12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel13
        '
        Me.BtZentevel13.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel13.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel13.Hint = ""
        Me.BtZentevel13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel13.Location = New System.Drawing.Point(201, 19)
        Me.BtZentevel13.Name = "BtZentevel13"
        Me.BtZentevel13.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel13.TabIndex = 18
        Me.BtZentevel13.TabStop = False
        Me.BtZentevel13.Text = "?"
        Me.BtZentevel13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel17
        '
        Me.BtZentevel17.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel17.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel17.Hint = ""
        Me.BtZentevel17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel17.Location = New System.Drawing.Point(6, 259)
        Me.BtZentevel17.Name = "BtZentevel17"
        Me.BtZentevel17.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel17.TabIndex = 17
        Me.BtZentevel17.TabStop = False
        Me.BtZentevel17.Text = "?"
        Me.BtZentevel17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel18
        '
        Me.BtZentevel18.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel18.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel18.Hint = ""
        Me.BtZentevel18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel18.Location = New System.Drawing.Point(6, 219)
        Me.BtZentevel18.Name = "BtZentevel18"
        Me.BtZentevel18.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel18.TabIndex = 16
        Me.BtZentevel18.TabStop = False
        Me.BtZentevel18.Text = "?"
        Me.BtZentevel18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel19
        '
        Me.BtZentevel19.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel19.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel19.Hint = ""
        Me.BtZentevel19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel19.Location = New System.Drawing.Point(6, 179)
        Me.BtZentevel19.Name = "BtZentevel19"
        Me.BtZentevel19.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel19.TabIndex = 15
        Me.BtZentevel19.TabStop = False
        Me.BtZentevel19.Text = "?"
        Me.BtZentevel19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel20
        '
        Me.BtZentevel20.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel20.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel20.Hint = ""
        Me.BtZentevel20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel20.Location = New System.Drawing.Point(6, 139)
        Me.BtZentevel20.Name = "BtZentevel20"
        Me.BtZentevel20.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel20.TabIndex = 14
        Me.BtZentevel20.TabStop = False
        Me.BtZentevel20.Text = "?"
        Me.BtZentevel20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel21
        '
        Me.BtZentevel21.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel21.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel21.Hint = ""
        Me.BtZentevel21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel21.Location = New System.Drawing.Point(6, 99)
        Me.BtZentevel21.Name = "BtZentevel21"
        Me.BtZentevel21.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel21.TabIndex = 13
        Me.BtZentevel21.TabStop = False
        Me.BtZentevel21.Text = "?"
        Me.BtZentevel21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel22
        '
        Me.BtZentevel22.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel22.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel22.Hint = ""
        Me.BtZentevel22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel22.Location = New System.Drawing.Point(6, 59)
        Me.BtZentevel22.Name = "BtZentevel22"
        Me.BtZentevel22.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel22.TabIndex = 12
        Me.BtZentevel22.TabStop = False
        Me.BtZentevel22.Text = "?"
        Me.BtZentevel22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel23
        '
        Me.BtZentevel23.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel23.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel23.Hint = ""
        Me.BtZentevel23.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel23.Location = New System.Drawing.Point(6, 19)
        Me.BtZentevel23.Name = "BtZentevel23"
        Me.BtZentevel23.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel23.TabIndex = 11
        Me.BtZentevel23.TabStop = False
        Me.BtZentevel23.Text = "?"
        Me.BtZentevel23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel31
        '
        Me.BsLabel31.AutoSize = True
        Me.BsLabel31.Location = New System.Drawing.Point(241, 104)
        Me.BsLabel31.Name = "BsLabel31"
        Me.BsLabel31.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel31.TabIndex = 10
        Me.BsLabel31.Text = "6c."
        '
        'BsLabel32
        '
        Me.BsLabel32.AutoSize = True
        Me.BsLabel32.Location = New System.Drawing.Point(241, 65)
        Me.BsLabel32.Name = "BsLabel32"
        Me.BsLabel32.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel32.TabIndex = 9
        Me.BsLabel32.Text = "6b."
        '
        'BsLabel33
        '
        Me.BsLabel33.AutoSize = True
        Me.BsLabel33.Location = New System.Drawing.Point(241, 26)
        Me.BsLabel33.Name = "BsLabel33"
        Me.BsLabel33.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel33.TabIndex = 8
        Me.BsLabel33.Text = "6a."
        '
        'BsLabel34
        '
        Me.BsLabel34.AutoSize = True
        Me.BsLabel34.Location = New System.Drawing.Point(47, 266)
        Me.BsLabel34.Name = "BsLabel34"
        Me.BsLabel34.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel34.TabIndex = 7
        Me.BsLabel34.Text = "5."
        '
        'BsLabel35
        '
        Me.BsLabel35.AutoSize = True
        Me.BsLabel35.Location = New System.Drawing.Point(47, 226)
        Me.BsLabel35.Name = "BsLabel35"
        Me.BsLabel35.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel35.TabIndex = 6
        Me.BsLabel35.Text = "4."
        '
        'BsLabel36
        '
        Me.BsLabel36.AutoSize = True
        Me.BsLabel36.Location = New System.Drawing.Point(47, 186)
        Me.BsLabel36.Name = "BsLabel36"
        Me.BsLabel36.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel36.TabIndex = 5
        Me.BsLabel36.Text = "3."
        '
        'BsLabel37
        '
        Me.BsLabel37.AutoSize = True
        Me.BsLabel37.Location = New System.Drawing.Point(47, 146)
        Me.BsLabel37.Name = "BsLabel37"
        Me.BsLabel37.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel37.TabIndex = 4
        Me.BsLabel37.Text = "2."
        '
        'BsLabel38
        '
        Me.BsLabel38.AutoSize = True
        Me.BsLabel38.Location = New System.Drawing.Point(47, 106)
        Me.BsLabel38.Name = "BsLabel38"
        Me.BsLabel38.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel38.TabIndex = 2
        Me.BsLabel38.Text = "1c."
        '
        'BsLabel39
        '
        Me.BsLabel39.AutoSize = True
        Me.BsLabel39.Location = New System.Drawing.Point(47, 66)
        Me.BsLabel39.Name = "BsLabel39"
        Me.BsLabel39.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel39.TabIndex = 1
        Me.BsLabel39.Text = "1b."
        '
        'BsLabel40
        '
        Me.BsLabel40.AutoSize = True
        Me.BsLabel40.Location = New System.Drawing.Point(47, 26)
        Me.BsLabel40.Name = "BsLabel40"
        Me.BsLabel40.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel40.TabIndex = 0
        Me.BsLabel40.Text = "1a."
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.BsComboBox3)
        Me.BsGroupBox3.Controls.Add(Me.BsComboBox2)
        Me.BsGroupBox3.Controls.Add(Me.BsComboBox1)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel25)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel24)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel19)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel18)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel17)
        Me.BsGroupBox3.Controls.Add(Me.BsTextbox5)
        Me.BsGroupBox3.Controls.Add(Me.BsTextbox4)
        Me.BsGroupBox3.Controls.Add(Me.BsTextbox3)
        Me.BsGroupBox3.Controls.Add(Me.BsTextbox2)
        Me.BsGroupBox3.Controls.Add(Me.BsTextbox1)
        Me.BsGroupBox3.Controls.Add(Me.BsDateTextBox3)
        Me.BsGroupBox3.Controls.Add(Me.BsDateTextBox2)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel10)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel9)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel8)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel7)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel6)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel5)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel4)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel3)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel2)
        Me.BsGroupBox3.Controls.Add(Me.BtZentevel1)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel14)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel15)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel16)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel13)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel12)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel11)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel10)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel9)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel8)
        Me.BsGroupBox3.Controls.Add(Me.BsLabel7)
        Me.BsGroupBox3.Location = New System.Drawing.Point(19, 74)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(366, 298)
        Me.BsGroupBox3.TabIndex = 3
        Me.BsGroupBox3.TabStop = False
        '
        'BsComboBox3
        '
        Me.BsComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BsComboBox3.FormattingEnabled = True
        Me.BsComboBox3.IsGreenEmptyAlways = False
        Me.BsComboBox3.IsMandatory = False
        Me.BsComboBox3.Items.AddRange(New Object() {"", "Y", "N", "D"})
        Me.BsComboBox3.Location = New System.Drawing.Point(75, 223)
        Me.BsComboBox3.Name = "BsComboBox3"
        Me.BsComboBox3.Size = New System.Drawing.Size(75, 21)
        Me.BsComboBox3.TabIndex = 35
        '
        'BsComboBox2
        '
        Me.BsComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BsComboBox2.FormattingEnabled = True
        Me.BsComboBox2.IsGreenEmptyAlways = False
        Me.BsComboBox2.IsMandatory = False
        Me.BsComboBox2.Items.AddRange(New Object() {"", "1", "2", "3"})
        Me.BsComboBox2.Location = New System.Drawing.Point(75, 183)
        Me.BsComboBox2.Name = "BsComboBox2"
        Me.BsComboBox2.Size = New System.Drawing.Size(75, 21)
        Me.BsComboBox2.TabIndex = 34
        '
        'BsComboBox1
        '
        Me.BsComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BsComboBox1.FormattingEnabled = True
        Me.BsComboBox1.IsGreenEmptyAlways = False
        Me.BsComboBox1.IsMandatory = False
        Me.BsComboBox1.Items.AddRange(New Object() {"", "1", "2", "3"})
        Me.BsComboBox1.Location = New System.Drawing.Point(75, 143)
        Me.BsComboBox1.Name = "BsComboBox1"
        Me.BsComboBox1.Size = New System.Drawing.Size(75, 21)
        Me.BsComboBox1.TabIndex = 33
        '
        'BsLabel25
        '
        Me.BsLabel25.AutoSize = True
        Me.BsLabel25.Location = New System.Drawing.Point(318, 65)
        Me.BsLabel25.Name = "BsLabel25"
        Me.BsLabel25.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel25.TabIndex = 32
        Me.BsLabel25.Text = "%"
        '
        'BsLabel24
        '
        Me.BsLabel24.AutoSize = True
        Me.BsLabel24.Location = New System.Drawing.Point(124, 66)
        Me.BsLabel24.Name = "BsLabel24"
        Me.BsLabel24.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel24.TabIndex = 31
        Me.BsLabel24.Text = "%"
        '
        'BsLabel19
        '
        Me.BsLabel19.AutoSize = True
        Me.BsLabel19.Location = New System.Drawing.Point(318, 26)
        Me.BsLabel19.Name = "BsLabel19"
        Me.BsLabel19.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel19.TabIndex = 30
        Me.BsLabel19.Text = "mm Hg"
        '
        'BsLabel18
        '
        Me.BsLabel18.AutoSize = True
        Me.BsLabel18.Location = New System.Drawing.Point(124, 26)
        Me.BsLabel18.Name = "BsLabel18"
        Me.BsLabel18.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel18.TabIndex = 29
        Me.BsLabel18.Text = "mm Hg"
        '
        'BsLabel17
        '
        Me.BsLabel17.AutoSize = True
        Me.BsLabel17.Location = New System.Drawing.Point(124, 266)
        Me.BsLabel17.Name = "BsLabel17"
        Me.BsLabel17.Size = New System.Drawing.Size(29, 13)
        Me.BsLabel17.TabIndex = 28
        Me.BsLabel17.Text = "LPM"
        '
        'BsTextbox5
        '
        Me.BsTextbox5.IsGreenEmptyAlways = False
        Me.BsTextbox5.IsMandatory = False
        Me.BsTextbox5.Location = New System.Drawing.Point(269, 63)
        Me.BsTextbox5.Name = "BsTextbox5"
        Me.BsTextbox5.Size = New System.Drawing.Size(43, 20)
        Me.BsTextbox5.TabIndex = 27
        Me.BsTextbox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BsTextbox4
        '
        Me.BsTextbox4.IsGreenEmptyAlways = False
        Me.BsTextbox4.IsMandatory = False
        Me.BsTextbox4.Location = New System.Drawing.Point(269, 23)
        Me.BsTextbox4.Name = "BsTextbox4"
        Me.BsTextbox4.Size = New System.Drawing.Size(43, 20)
        Me.BsTextbox4.TabIndex = 26
        Me.BsTextbox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BsTextbox3
        '
        Me.BsTextbox3.IsGreenEmptyAlways = False
        Me.BsTextbox3.IsMandatory = False
        Me.BsTextbox3.Location = New System.Drawing.Point(75, 63)
        Me.BsTextbox3.Name = "BsTextbox3"
        Me.BsTextbox3.Size = New System.Drawing.Size(43, 20)
        Me.BsTextbox3.TabIndex = 25
        Me.BsTextbox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BsTextbox2
        '
        Me.BsTextbox2.IsGreenEmptyAlways = False
        Me.BsTextbox2.IsMandatory = False
        Me.BsTextbox2.Location = New System.Drawing.Point(75, 23)
        Me.BsTextbox2.Name = "BsTextbox2"
        Me.BsTextbox2.Size = New System.Drawing.Size(43, 20)
        Me.BsTextbox2.TabIndex = 24
        Me.BsTextbox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BsTextbox1
        '
        Me.BsTextbox1.IsGreenEmptyAlways = False
        Me.BsTextbox1.IsMandatory = False
        Me.BsTextbox1.Location = New System.Drawing.Point(75, 263)
        Me.BsTextbox1.Name = "BsTextbox1"
        Me.BsTextbox1.Size = New System.Drawing.Size(43, 20)
        Me.BsTextbox1.TabIndex = 23
        Me.BsTextbox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BsDateTextBox3
        '
        Me.BsDateTextBox3.ExcludeMaskFromValue = False
        Me.BsDateTextBox3.IsGreenEmptyAlways = False
        Me.BsDateTextBox3.IsMandatory = False
        Me.BsDateTextBox3.Location = New System.Drawing.Point(269, 103)
        Me.BsDateTextBox3.Name = "BsDateTextBox3"
        Me.BsDateTextBox3.Size = New System.Drawing.Size(75, 20)
        Me.BsDateTextBox3.TabIndex = 22
        Me.BsDateTextBox3.Text = "  /  /    "
        Me.BsDateTextBox3.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BsDateTextBox2
        '
        Me.BsDateTextBox2.ExcludeMaskFromValue = False
        Me.BsDateTextBox2.IsGreenEmptyAlways = False
        Me.BsDateTextBox2.IsMandatory = False
        Me.BsDateTextBox2.Location = New System.Drawing.Point(75, 103)
        Me.BsDateTextBox2.Name = "BsDateTextBox2"
        Me.BsDateTextBox2.Size = New System.Drawing.Size(75, 20)
        Me.BsDateTextBox2.TabIndex = 21
        Me.BsDateTextBox2.Text = "  /  /    "
        Me.BsDateTextBox2.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BtZentevel10
        '
        Me.BtZentevel10.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel10.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel10.Hint = ""
        Me.BtZentevel10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel10.Location = New System.Drawing.Point(201, 99)
        Me.BtZentevel10.Name = "BtZentevel10"
        Me.BtZentevel10.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel10.TabIndex = 20
        Me.BtZentevel10.Text = "?"
        Me.BtZentevel10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel9
        '
        Me.BtZentevel9.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel9.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel9.Hint = ""
        Me.BtZentevel9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel9.Location = New System.Drawing.Point(201, 59)
        Me.BtZentevel9.Name = "BtZentevel9"
        Me.BtZentevel9.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel9.TabIndex = 19
        Me.BtZentevel9.Text = "?"
        Me.BtZentevel9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel8
        '
        Me.BtZentevel8.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel8.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel8.Hint = ""
        Me.BtZentevel8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel8.Location = New System.Drawing.Point(201, 19)
        Me.BtZentevel8.Name = "BtZentevel8"
        Me.BtZentevel8.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel8.TabIndex = 18
        Me.BtZentevel8.Text = "?"
        Me.BtZentevel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel7
        '
        Me.BtZentevel7.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel7.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel7.Hint = ""
        Me.BtZentevel7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel7.Location = New System.Drawing.Point(6, 259)
        Me.BtZentevel7.Name = "BtZentevel7"
        Me.BtZentevel7.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel7.TabIndex = 17
        Me.BtZentevel7.Text = "?"
        Me.BtZentevel7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel6
        '
        Me.BtZentevel6.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel6.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel6.Hint = ""
        Me.BtZentevel6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel6.Location = New System.Drawing.Point(6, 219)
        Me.BtZentevel6.Name = "BtZentevel6"
        Me.BtZentevel6.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel6.TabIndex = 16
        Me.BtZentevel6.Text = "?"
        Me.BtZentevel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel5
        '
        Me.BtZentevel5.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel5.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel5.Hint = ""
        Me.BtZentevel5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel5.Location = New System.Drawing.Point(6, 179)
        Me.BtZentevel5.Name = "BtZentevel5"
        Me.BtZentevel5.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel5.TabIndex = 15
        Me.BtZentevel5.Text = "?"
        Me.BtZentevel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel4
        '
        Me.BtZentevel4.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel4.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel4.Hint = ""
        Me.BtZentevel4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel4.Location = New System.Drawing.Point(6, 139)
        Me.BtZentevel4.Name = "BtZentevel4"
        Me.BtZentevel4.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel4.TabIndex = 14
        Me.BtZentevel4.Text = "?"
        Me.BtZentevel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel3
        '
        Me.BtZentevel3.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel3.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel3.Hint = ""
        Me.BtZentevel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel3.Location = New System.Drawing.Point(6, 99)
        Me.BtZentevel3.Name = "BtZentevel3"
        Me.BtZentevel3.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel3.TabIndex = 13
        Me.BtZentevel3.Text = "?"
        Me.BtZentevel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel2
        '
        Me.BtZentevel2.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel2.Hint = ""
        Me.BtZentevel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel2.Location = New System.Drawing.Point(6, 59)
        Me.BtZentevel2.Name = "BtZentevel2"
        Me.BtZentevel2.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel2.TabIndex = 12
        Me.BtZentevel2.Text = "?"
        Me.BtZentevel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtZentevel1
        '
        Me.BtZentevel1.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtZentevel1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtZentevel1.Hint = ""
        Me.BtZentevel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtZentevel1.Location = New System.Drawing.Point(6, 19)
        Me.BtZentevel1.Name = "BtZentevel1"
        Me.BtZentevel1.Size = New System.Drawing.Size(33, 27)
        Me.BtZentevel1.TabIndex = 11
        Me.BtZentevel1.Text = "?"
        Me.BtZentevel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel14
        '
        Me.BsLabel14.AutoSize = True
        Me.BsLabel14.Location = New System.Drawing.Point(241, 104)
        Me.BsLabel14.Name = "BsLabel14"
        Me.BsLabel14.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel14.TabIndex = 10
        Me.BsLabel14.Text = "6c."
        '
        'BsLabel15
        '
        Me.BsLabel15.AutoSize = True
        Me.BsLabel15.Location = New System.Drawing.Point(241, 65)
        Me.BsLabel15.Name = "BsLabel15"
        Me.BsLabel15.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel15.TabIndex = 9
        Me.BsLabel15.Text = "6b."
        '
        'BsLabel16
        '
        Me.BsLabel16.AutoSize = True
        Me.BsLabel16.Location = New System.Drawing.Point(241, 26)
        Me.BsLabel16.Name = "BsLabel16"
        Me.BsLabel16.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel16.TabIndex = 8
        Me.BsLabel16.Text = "6a."
        '
        'BsLabel13
        '
        Me.BsLabel13.AutoSize = True
        Me.BsLabel13.Location = New System.Drawing.Point(47, 266)
        Me.BsLabel13.Name = "BsLabel13"
        Me.BsLabel13.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel13.TabIndex = 7
        Me.BsLabel13.Text = "5."
        '
        'BsLabel12
        '
        Me.BsLabel12.AutoSize = True
        Me.BsLabel12.Location = New System.Drawing.Point(47, 226)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel12.TabIndex = 6
        Me.BsLabel12.Text = "4."
        '
        'BsLabel11
        '
        Me.BsLabel11.AutoSize = True
        Me.BsLabel11.Location = New System.Drawing.Point(47, 186)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel11.TabIndex = 5
        Me.BsLabel11.Text = "3."
        '
        'BsLabel10
        '
        Me.BsLabel10.AutoSize = True
        Me.BsLabel10.Location = New System.Drawing.Point(47, 146)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(16, 13)
        Me.BsLabel10.TabIndex = 4
        Me.BsLabel10.Text = "2."
        '
        'BsLabel9
        '
        Me.BsLabel9.AutoSize = True
        Me.BsLabel9.Location = New System.Drawing.Point(47, 106)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel9.TabIndex = 3
        Me.BsLabel9.Text = "1c."
        '
        'BsLabel8
        '
        Me.BsLabel8.AutoSize = True
        Me.BsLabel8.Location = New System.Drawing.Point(47, 66)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel8.TabIndex = 2
        Me.BsLabel8.Text = "1b."
        '
        'BsLabel7
        '
        Me.BsLabel7.AutoSize = True
        Me.BsLabel7.Location = New System.Drawing.Point(47, 26)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel7.TabIndex = 1
        Me.BsLabel7.Text = "1a."
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.CmCMNType)
        Me.BsGroupBox1.Controls.Add(Me.TxRevisedDate)
        Me.BsGroupBox1.Controls.Add(Me.TxInitialDate)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(690, 76)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Section A"
        '
        'CmCMNType
        '
        Me.CmCMNType.AllowAddItem = False
        Me.CmCMNType.AllowAllProviders = False
        Me.CmCMNType.AllowDrop = True
        Me.CmCMNType.AllowEditItem = False
        Me.CmCMNType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCMNType.FormattingEnabled = True
        Me.CmCMNType.IntegralHeight = False
        Me.CmCMNType.IsGreenEmptyAlways = False
        Me.CmCMNType.IsMandatory = False
        Me.CmCMNType.Location = New System.Drawing.Point(87, 32)
        Me.CmCMNType.Name = "CmCMNType"
        Me.CmCMNType.Size = New System.Drawing.Size(144, 21)
        Me.CmCMNType.TabIndex = 0
        '
        'TxRevisedDate
        '
        Me.TxRevisedDate.ExcludeMaskFromValue = False
        Me.TxRevisedDate.IsGreenEmptyAlways = False
        Me.TxRevisedDate.IsMandatory = False
        Me.TxRevisedDate.Location = New System.Drawing.Point(472, 32)
        Me.TxRevisedDate.Name = "TxRevisedDate"
        Me.TxRevisedDate.Size = New System.Drawing.Size(75, 20)
        Me.TxRevisedDate.TabIndex = 2
        Me.TxRevisedDate.Text = "  /  /    "
        Me.TxRevisedDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxInitialDate
        '
        Me.TxInitialDate.ExcludeMaskFromValue = False
        Me.TxInitialDate.IsGreenEmptyAlways = False
        Me.TxInitialDate.IsMandatory = False
        Me.TxInitialDate.Location = New System.Drawing.Point(277, 32)
        Me.TxInitialDate.Name = "TxInitialDate"
        Me.TxInitialDate.Size = New System.Drawing.Size(75, 20)
        Me.TxInitialDate.TabIndex = 1
        Me.TxInitialDate.Text = "  /  /    "
        Me.TxInitialDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(377, 35)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(89, 13)
        Me.BsLabel3.TabIndex = 2
        Me.BsLabel3.Text = "Revised/Recert.:"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(237, 35)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(34, 13)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "Initial:"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(16, 35)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(64, 13)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "CMN Type :"
        '
        'FrCMS484
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(712, 530)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrCMS484"
        Me.Text = "CMN CMS-484"
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox6.ResumeLayout(False)
        Me.BsGroupBox6.PerformLayout()
        Me.BsGroupBox5.ResumeLayout(False)
        Me.BsGroupBox5.PerformLayout()
        Me.BsGroupBox7.ResumeLayout(False)
        Me.BsGroupBox7.PerformLayout()
        Me.BsGroupBox4.ResumeLayout(False)
        Me.BsGroupBox4.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox2 As RalmeVio.BsGroupBox
    Friend WithEvents BsLabel4 As RalmeVio.BsLabel
    Friend WithEvents BsLabel5 As RalmeVio.BsLabel
    Friend WithEvents BsLabel6 As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox5 As RalmeVio.BsGroupBox
    Friend WithEvents BsGroupBox3 As RalmeVio.BsGroupBox
    Friend WithEvents BsLabel14 As RalmeVio.BsLabel
    Friend WithEvents BsLabel15 As RalmeVio.BsLabel
    Friend WithEvents BsLabel16 As RalmeVio.BsLabel
    Friend WithEvents BsLabel13 As RalmeVio.BsLabel
    Friend WithEvents BsLabel12 As RalmeVio.BsLabel
    Friend WithEvents BsLabel11 As RalmeVio.BsLabel
    Friend WithEvents BsLabel10 As RalmeVio.BsLabel
    Friend WithEvents BsLabel9 As RalmeVio.BsLabel
    Friend WithEvents BsLabel8 As RalmeVio.BsLabel
    Friend WithEvents BsLabel7 As RalmeVio.BsLabel
    Friend WithEvents TxSignatureDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents RbSignatureOnFile As RalmeVio.BsRadioButton
    Friend WithEvents BsLabel20 As RalmeVio.BsLabel
    Friend WithEvents RbReplacementItem As RalmeVio.BsRadioButton
    Friend WithEvents BsDateTextBox3 As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsDateTextBox2 As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BtZentevel10 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel9 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel8 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel7 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel6 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel5 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel4 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel3 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel2 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel1 As RalmeVio.BtZentevel
    Friend WithEvents TxRevisedDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxInitialDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsGroupBox6 As RalmeVio.BsGroupBox
    Friend WithEvents TxLengthOfNeed As RalmeVio.bsTextbox
    Friend WithEvents BsTextbox5 As RalmeVio.bsTextbox
    Friend WithEvents BsTextbox4 As RalmeVio.bsTextbox
    Friend WithEvents BsTextbox3 As RalmeVio.bsTextbox
    Friend WithEvents BsTextbox2 As RalmeVio.bsTextbox
    Friend WithEvents BsTextbox1 As RalmeVio.bsTextbox
    Friend WithEvents BsGroupBox7 As RalmeVio.BsGroupBox
    Friend WithEvents BtZentevel14 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel15 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel16 As RalmeVio.BtZentevel
    Friend WithEvents BsLabel21 As RalmeVio.BsLabel
    Friend WithEvents BsLabel22 As RalmeVio.BsLabel
    Friend WithEvents BsLabel23 As RalmeVio.BsLabel
    Friend WithEvents BsLabel25 As RalmeVio.BsLabel
    Friend WithEvents BsLabel24 As RalmeVio.BsLabel
    Friend WithEvents BsLabel19 As RalmeVio.BsLabel
    Friend WithEvents BsLabel18 As RalmeVio.BsLabel
    Friend WithEvents BsLabel17 As RalmeVio.BsLabel
    Friend WithEvents CmCMNType As RalmeVio.spCmbCMNType
    Friend WithEvents CmCMNIndicator As RalmeVio.spCmbCMNIndicator
    Friend WithEvents BsComboBox1 As RalmeVio.bsComboBox
    Friend WithEvents Cm9 As RalmeVio.bsComboBox
    Friend WithEvents Cm8 As RalmeVio.bsComboBox
    Friend WithEvents Cm7 As RalmeVio.bsComboBox
    Friend WithEvents BsComboBox3 As RalmeVio.bsComboBox
    Friend WithEvents BsComboBox2 As RalmeVio.bsComboBox
    Friend WithEvents BsGroupBox4 As RalmeVio.BsGroupBox
    Friend WithEvents Cm4 As RalmeVio.bsComboBox
    Friend WithEvents Cm3 As RalmeVio.bsComboBox
    Friend WithEvents Cm2 As RalmeVio.bsComboBox
    Friend WithEvents BsLabel26 As RalmeVio.BsLabel
    Friend WithEvents BsLabel27 As RalmeVio.BsLabel
    Friend WithEvents BsLabel28 As RalmeVio.BsLabel
    Friend WithEvents BsLabel29 As RalmeVio.BsLabel
    Friend WithEvents BsLabel30 As RalmeVio.BsLabel
    Friend WithEvents Tx6b As RalmeVio.bsTextbox
    Friend WithEvents Tx6a As RalmeVio.bsTextbox
    Friend WithEvents Tx1b As RalmeVio.bsTextbox
    Friend WithEvents Tx1a As RalmeVio.bsTextbox
    Friend WithEvents Tx5 As RalmeVio.bsTextbox
    Friend WithEvents Tx6c As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents Tx1c As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BtZentevel11 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel12 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel13 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel17 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel18 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel19 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel20 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel21 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel22 As RalmeVio.BtZentevel
    Friend WithEvents BtZentevel23 As RalmeVio.BtZentevel
    Friend WithEvents BsLabel31 As RalmeVio.BsLabel
    Friend WithEvents BsLabel32 As RalmeVio.BsLabel
    Friend WithEvents BsLabel33 As RalmeVio.BsLabel
    Friend WithEvents BsLabel34 As RalmeVio.BsLabel
    Friend WithEvents BsLabel35 As RalmeVio.BsLabel
    Friend WithEvents BsLabel36 As RalmeVio.BsLabel
    Friend WithEvents BsLabel37 As RalmeVio.BsLabel
    Friend WithEvents BsLabel38 As RalmeVio.BsLabel
    Friend WithEvents BsLabel39 As RalmeVio.BsLabel
    Friend WithEvents BsLabel40 As RalmeVio.BsLabel
    Friend WithEvents BtOK As bsBtOk
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtDelete As bsBtDelete
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
End Class
