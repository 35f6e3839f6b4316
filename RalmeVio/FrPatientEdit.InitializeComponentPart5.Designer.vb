Partial Class FrPatientEdit
    Inherits bsFormRf

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPatientEdit))
        '
        'TxDate
        '
        Me.TxDate.Text = "02/08/2004"
        Me.TxDate.Value = New Date(2004, 2, 8, 22, 19, 8, 750)
        '
        'LbEntryDate
        '
        Me.LbEntryDate.Location = New System.Drawing.Point(400, 17)
        Me.LbEntryDate.Name = "LbEntryDate"
        Me.LbEntryDate.Size = New System.Drawing.Size(65, 20)
        Me.LbEntryDate.TabIndex = 0
        Me.LbEntryDate.Text = "Entry Date"
        Me.LbEntryDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPan
        '
        Me.TxPan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPan.IsGreenEmptyAlways = False
        Me.TxPan.IsMandatory = False
        Me.TxPan.Location = New System.Drawing.Point(113, 18)
        Me.TxPan.MaxLength = 20
        Me.TxPan.Name = "TxPan"
        Me.TxPan.ReadOnly = True
        Me.TxPan.Size = New System.Drawing.Size(129, 20)
        Me.TxPan.TabIndex = 80
        Me.TxPan.TabStop = False
        '
        'LbPAN
        '
        Me.LbPAN.Location = New System.Drawing.Point(2, 16)
        Me.LbPAN.Name = "LbPAN"
        Me.LbPAN.Size = New System.Drawing.Size(101, 20)
        Me.LbPAN.TabIndex = 0
        Me.LbPAN.Text = "Patient Account #"
        Me.LbPAN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxMiddleName
        '
        Me.TxMiddleName.IsGreenEmptyAlways = False
        Me.TxMiddleName.IsMandatory = False
        Me.TxMiddleName.Location = New System.Drawing.Point(515, 42)
        Me.TxMiddleName.MaxLength = 30
        Me.TxMiddleName.Name = "TxMiddleName"
        Me.TxMiddleName.Size = New System.Drawing.Size(20, 20)
        Me.TxMiddleName.TabIndex = 3
        Me.TxMiddleName.Tag = "Patient Middle Name"
        '
        'TxLastName
        '
        Me.TxLastName.IsGreenEmptyAlways = False
        Me.TxLastName.IsMandatory = False
        Me.TxLastName.Location = New System.Drawing.Point(70, 44)
        Me.TxLastName.MaxLength = 100
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(104, 20)
        Me.TxLastName.TabIndex = 0
        Me.TxLastName.Tag = "Patient Last Name"
        '
        'LbLastName
        '
        Me.LbLastName.AutoSize = True
        Me.LbLastName.Location = New System.Drawing.Point(6, 47)
        Me.LbLastName.Name = "LbLastName"
        Me.LbLastName.Size = New System.Drawing.Size(58, 13)
        Me.LbLastName.TabIndex = 0
        Me.LbLastName.Text = "Last Name"
        Me.LbLastName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxFirstName
        '
        Me.TxFirstName.IsGreenEmptyAlways = False
        Me.TxFirstName.IsMandatory = False
        Me.TxFirstName.Location = New System.Drawing.Point(339, 42)
        Me.TxFirstName.MaxLength = 100
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(104, 20)
        Me.TxFirstName.TabIndex = 2
        Me.TxFirstName.Tag = "Patient First Name"
        '
        'LbFirstName
        '
        Me.LbFirstName.Location = New System.Drawing.Point(271, 42)
        Me.LbFirstName.Name = "LbFirstName"
        Me.LbFirstName.Size = New System.Drawing.Size(65, 20)
        Me.LbFirstName.TabIndex = 0
        Me.LbFirstName.Text = "First Name"
        Me.LbFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbMn
        '
        Me.LbMn.AutoSize = True
        Me.LbMn.Location = New System.Drawing.Point(472, 45)
        Me.LbMn.Name = "LbMn"
        Me.LbMn.Size = New System.Drawing.Size(38, 13)
        Me.LbMn.TabIndex = 0
        Me.LbMn.Text = "Middle"
        Me.LbMn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmPatGroup
        '
        Me.CmPatGroup.AllowAddItem = True
        Me.CmPatGroup.AllowAllProviders = False
        Me.CmPatGroup.AllowDrop = True
        Me.CmPatGroup.AllowEditItem = False
        Me.CmPatGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatGroup.FormattingEnabled = True
        Me.CmPatGroup.IntegralHeight = False
        Me.CmPatGroup.IsGreenEmptyAlways = False
        Me.CmPatGroup.IsMandatory = False
        Me.CmPatGroup.Location = New System.Drawing.Point(298, 18)
        Me.CmPatGroup.Name = "CmPatGroup"
        Me.CmPatGroup.Size = New System.Drawing.Size(80, 21)
        Me.CmPatGroup.TabIndex = 6
        '
        'LbGroup
        '
        Me.LbGroup.Location = New System.Drawing.Point(253, 18)
        Me.LbGroup.Name = "LbGroup"
        Me.LbGroup.Size = New System.Drawing.Size(40, 20)
        Me.LbGroup.TabIndex = 0
        Me.LbGroup.Text = "Group"
        Me.LbGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtSaveAdd
        '
        Me.BtSaveAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtSaveAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSaveAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveAdd.Hint = ""
        Me.BtSaveAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveAdd.Location = New System.Drawing.Point(8, 604)
        Me.BtSaveAdd.Name = "BtSaveAdd"
        Me.BtSaveAdd.Size = New System.Drawing.Size(100, 25)
        Me.BtSaveAdd.TabIndex = 4
        Me.BtSaveAdd.Text = "Sa&ve && Add"
        Me.BtSaveAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRptSuperBill
        '
        Me.BtRptSuperBill.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtRptSuperBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRptSuperBill.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRptSuperBill.Hint = ""
        Me.BtRptSuperBill.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRptSuperBill.Location = New System.Drawing.Point(281, 604)
        Me.BtRptSuperBill.Name = "BtRptSuperBill"
        Me.BtRptSuperBill.Size = New System.Drawing.Size(80, 25)
        Me.BtRptSuperBill.TabIndex = 7
        Me.BtRptSuperBill.Text = "Super Bill"
        Me.BtRptSuperBill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChRetire
        '
        Me.ChRetire.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChRetire.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChRetire.Location = New System.Drawing.Point(114, 609)
        Me.ChRetire.Name = "ChRetire"
        Me.ChRetire.Size = New System.Drawing.Size(75, 16)
        Me.ChRetire.TabIndex = 5
        Me.ChRetire.Text = "Inactive"
        Me.ChRetire.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LbPatBal
        '
        Me.LbPatBal.AutoSize = True
        Me.LbPatBal.BackColor = System.Drawing.Color.Transparent
        Me.LbPatBal.Location = New System.Drawing.Point(6, 6)
        Me.LbPatBal.Name = "LbPatBal"
        Me.LbPatBal.Size = New System.Drawing.Size(40, 13)
        Me.LbPatBal.TabIndex = 95
        Me.LbPatBal.Text = "Patient"
        Me.LbPatBal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbInsuBal
        '
        Me.LbInsuBal.AutoSize = True
        Me.LbInsuBal.BackColor = System.Drawing.Color.Transparent
        Me.LbInsuBal.Location = New System.Drawing.Point(87, 6)
        Me.LbInsuBal.Name = "LbInsuBal"
        Me.LbInsuBal.Size = New System.Drawing.Size(54, 13)
        Me.LbInsuBal.TabIndex = 97
        Me.LbInsuBal.Text = "Insurance"
        Me.LbInsuBal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbOpenClaimsVal
        '
        Me.LbOpenClaimsVal.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbOpenClaimsVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbOpenClaimsVal.Location = New System.Drawing.Point(233, 24)
        Me.LbOpenClaimsVal.Name = "LbOpenClaimsVal"
        Me.LbOpenClaimsVal.Size = New System.Drawing.Size(44, 20)
        Me.LbOpenClaimsVal.TabIndex = 99
        Me.LbOpenClaimsVal.Text = "00"
        Me.LbOpenClaimsVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbPatBalVal
        '
        Me.LbPatBalVal.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbPatBalVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbPatBalVal.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbPatBalVal.Location = New System.Drawing.Point(9, 24)
        Me.LbPatBalVal.Name = "LbPatBalVal"
        Me.LbPatBalVal.Size = New System.Drawing.Size(75, 20)
        Me.LbPatBalVal.TabIndex = 100
        Me.LbPatBalVal.Text = "$ 0.00"
        Me.LbPatBalVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbInsuBalVal
        '
        Me.LbInsuBalVal.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbInsuBalVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbInsuBalVal.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbInsuBalVal.Location = New System.Drawing.Point(90, 24)
        Me.LbInsuBalVal.Name = "LbInsuBalVal"
        Me.LbInsuBalVal.Size = New System.Drawing.Size(75, 20)
        Me.LbInsuBalVal.TabIndex = 101
        Me.LbInsuBalVal.Text = "$ 0.00"
        Me.LbInsuBalVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbOpenClaims
        '
        Me.LbOpenClaims.AutoSize = True
        Me.LbOpenClaims.BackColor = System.Drawing.Color.Transparent
        Me.LbOpenClaims.Location = New System.Drawing.Point(230, 6)
        Me.LbOpenClaims.Name = "LbOpenClaims"
        Me.LbOpenClaims.Size = New System.Drawing.Size(37, 13)
        Me.LbOpenClaims.TabIndex = 102
        Me.LbOpenClaims.Text = "Claims"
        Me.LbOpenClaims.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbPendingBal
        '
        Me.LbPendingBal.AutoSize = True
        Me.LbPendingBal.BackColor = System.Drawing.Color.Transparent
        Me.LbPendingBal.Location = New System.Drawing.Point(168, 6)
        Me.LbPendingBal.Name = "LbPendingBal"
        Me.LbPendingBal.Size = New System.Drawing.Size(46, 13)
        Me.LbPendingBal.TabIndex = 104
        Me.LbPendingBal.Text = "Pending"
        Me.LbPendingBal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbPendingBalVal
        '
        Me.LbPendingBalVal.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbPendingBalVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbPendingBalVal.ForeColor = System.Drawing.Color.Red
        Me.LbPendingBalVal.Location = New System.Drawing.Point(171, 24)
        Me.LbPendingBalVal.Name = "LbPendingBalVal"
        Me.LbPendingBalVal.Size = New System.Drawing.Size(56, 20)
        Me.LbPendingBalVal.TabIndex = 105
        Me.LbPendingBalVal.Text = "$ 0.00"
        Me.LbPendingBalVal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtRefresh
        '
        Me.BtRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRefresh.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRefresh.Hint = ""
        Me.BtRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtRefresh.Location = New System.Drawing.Point(8, 82)
        Me.BtRefresh.Name = "BtRefresh"
        Me.BtRefresh.Size = New System.Drawing.Size(25, 25)
        Me.BtRefresh.TabIndex = 106
        Me.BtRefresh.Text = "&Refresh"
        Me.BtRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbAmountCoPay
        '
        Me.LbAmountCoPay.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbAmountCoPay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbAmountCoPay.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbAmountCoPay.Location = New System.Drawing.Point(283, 24)
        Me.LbAmountCoPay.Name = "LbAmountCoPay"
        Me.LbAmountCoPay.Size = New System.Drawing.Size(60, 20)
        Me.LbAmountCoPay.TabIndex = 107
        Me.LbAmountCoPay.Text = "$ 0.00"
        Me.LbAmountCoPay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbFloatingCoPay
        '
        Me.LbFloatingCoPay.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbFloatingCoPay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbFloatingCoPay.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbFloatingCoPay.Location = New System.Drawing.Point(349, 24)
        Me.LbFloatingCoPay.Name = "LbFloatingCoPay"
        Me.LbFloatingCoPay.Size = New System.Drawing.Size(67, 20)
        Me.LbFloatingCoPay.TabIndex = 108
        Me.LbFloatingCoPay.Text = "$ 0.00"
        Me.LbFloatingCoPay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxSuffix
        '
        Me.TxSuffix.IsGreenEmptyAlways = False
        Me.TxSuffix.IsMandatory = False
        Me.TxSuffix.Location = New System.Drawing.Point(219, 43)
        Me.TxSuffix.MaxLength = 100
        Me.TxSuffix.Name = "TxSuffix"
        Me.TxSuffix.Size = New System.Drawing.Size(46, 20)
        Me.TxSuffix.TabIndex = 1
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(180, 47)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(33, 13)
        Me.BsLabel4.TabIndex = 109
        Me.BsLabel4.Text = "Suffix"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtMDToolBox
        '
        Me.BtMDToolBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtMDToolBox.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtMDToolBox.Hint = ""
        Me.BtMDToolBox.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtMDToolBox.Location = New System.Drawing.Point(566, 10)
        Me.BtMDToolBox.Name = "BtMDToolBox"
        Me.BtMDToolBox.Size = New System.Drawing.Size(67, 40)
        Me.BtMDToolBox.TabIndex = 76
        Me.BtMDToolBox.Text = "e-RX"
        Me.BtMDToolBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.BsGroupBox1.Controls.Add(Me.LbPatBal)
        Me.BsGroupBox1.Controls.Add(Me.LbFloatingCoPay)
        Me.BsGroupBox1.Controls.Add(Me.LbOpenClaimsVal)
        Me.BsGroupBox1.Controls.Add(Me.LbInsuBal)
        Me.BsGroupBox1.Controls.Add(Me.LbPatBalVal)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel15)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel10)
        Me.BsGroupBox1.Controls.Add(Me.LbAmountCoPay)
        Me.BsGroupBox1.Controls.Add(Me.LbInsuBalVal)
        Me.BsGroupBox1.Controls.Add(Me.LbPendingBalVal)
        Me.BsGroupBox1.Controls.Add(Me.LbPendingBal)
        Me.BsGroupBox1.Controls.Add(Me.LbOpenClaims)
        Me.BsGroupBox1.Location = New System.Drawing.Point(-2, 1)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(422, 62)
        Me.BsGroupBox1.TabIndex = 111
        Me.BsGroupBox1.TabStop = False
        '
        'LbDeductibles
        '
        Me.LbDeductibles.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.LbDeductibles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbDeductibles.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbDeductibles.Location = New System.Drawing.Point(5, 24)
        Me.LbDeductibles.Name = "LbDeductibles"
        Me.LbDeductibles.Size = New System.Drawing.Size(110, 20)
        Me.LbDeductibles.TabIndex = 110
        Me.LbDeductibles.Text = "$ 0.00"
        Me.LbDeductibles.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsLabel7
        '
        Me.BsLabel7.AutoSize = True
        Me.BsLabel7.BackColor = System.Drawing.Color.Transparent
        Me.BsLabel7.Location = New System.Drawing.Point(4, 6)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(66, 13)
        Me.BsLabel7.TabIndex = 109
        Me.BsLabel7.Text = "Deductibles:"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.TxEmergencyPhone)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox2.Controls.Add(Me.TxEmergencyContact)
        Me.BsGroupBox2.Controls.Add(Me.LbEntryDate)
        Me.BsGroupBox2.Controls.Add(Me.LbLastName)
        Me.BsGroupBox2.Controls.Add(Me.TxSuffix)
        Me.BsGroupBox2.Controls.Add(Me.LbMn)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox2.Controls.Add(Me.LbFirstName)
        Me.BsGroupBox2.Controls.Add(Me.TxPan)
        Me.BsGroupBox2.Controls.Add(Me.TxLastName)
        Me.BsGroupBox2.Controls.Add(Me.TxFirstName)
        Me.BsGroupBox2.Controls.Add(Me.LbGroup)
        Me.BsGroupBox2.Controls.Add(Me.LbPAN)
        Me.BsGroupBox2.Controls.Add(Me.CmPatGroup)
        Me.BsGroupBox2.Controls.Add(Me.TxMiddleName)
        Me.BsGroupBox2.Controls.Add(Me.TxDate)
        Me.BsGroupBox2.Location = New System.Drawing.Point(5, 124)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(548, 98)
        Me.BsGroupBox2.TabIndex = 0
        Me.BsGroupBox2.TabStop = False
        '
        'TxEmergencyPhone
        '
        Me.TxEmergencyPhone.ExcludeMaskFromValue = False
        Me.TxEmergencyPhone.Location = New System.Drawing.Point(416, 68)
        Me.TxEmergencyPhone.MaxLength = 30
        Me.TxEmergencyPhone.Name = "TxEmergencyPhone"
        Me.TxEmergencyPhone.Size = New System.Drawing.Size(119, 20)
        Me.TxEmergencyPhone.TabIndex = 5
        Me.TxEmergencyPhone.Text = "(   )    -    "
        Me.TxEmergencyPhone.Value = ""
        '
        'BsLabel5
        '
        Me.BsLabel5.AutoSize = True
        Me.BsLabel5.Location = New System.Drawing.Point(6, 71)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(100, 13)
        Me.BsLabel5.TabIndex = 111
        Me.BsLabel5.Text = "Emergency Contact"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxEmergencyContact
        '
        Me.TxEmergencyContact.IsGreenEmptyAlways = False
        Me.TxEmergencyContact.IsMandatory = False
        Me.TxEmergencyContact.Location = New System.Drawing.Point(113, 68)
        Me.TxEmergencyContact.MaxLength = 100
        Me.TxEmergencyContact.Name = "TxEmergencyContact"
        Me.TxEmergencyContact.Size = New System.Drawing.Size(290, 20)
        Me.TxEmergencyContact.TabIndex = 4
        Me.TxEmergencyContact.Tag = "Patient Last Name"
        '
        'BsGroupBox5
        '
        Me.BsGroupBox5.Controls.Add(Me.TabControl1)
        Me.BsGroupBox5.Location = New System.Drawing.Point(5, 225)
        Me.BsGroupBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.BsGroupBox5.Name = "BsGroupBox5"
        Me.BsGroupBox5.Padding = New System.Windows.Forms.Padding(1)
        Me.BsGroupBox5.Size = New System.Drawing.Size(548, 377)
        Me.BsGroupBox5.TabIndex = 1
        Me.BsGroupBox5.TabStop = False
        '
        'BsGroupBox6
        '
        Me.BsGroupBox6.BackColor = System.Drawing.Color.AliceBlue
        Me.BsGroupBox6.Controls.Add(Me.BsLabel7)
        Me.BsGroupBox6.Controls.Add(Me.LbDeductibles)
        Me.BsGroupBox6.Location = New System.Drawing.Point(420, 1)
        Me.BsGroupBox6.Name = "BsGroupBox6"
        Me.BsGroupBox6.Size = New System.Drawing.Size(143, 62)
        Me.BsGroupBox6.TabIndex = 114
        Me.BsGroupBox6.TabStop = False
        '
        'BtAddClaim
        '
        Me.BtAddClaim.BackColor = System.Drawing.Color.Transparent
        Me.BtAddClaim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtAddClaim.Image = CType(resources.GetObject("BtAddClaim.Image"), System.Drawing.Image)
        Me.BtAddClaim.Location = New System.Drawing.Point(98, 69)
        Me.BtAddClaim.Name = "BtAddClaim"
        Me.BtAddClaim.Size = New System.Drawing.Size(64, 50)
        Me.BtAddClaim.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtAddClaim.TabIndex = 112
        Me.BtAddClaim.TabStop = False
        '
        'BtUB04Claim
        '
        Me.BtUB04Claim.BackColor = System.Drawing.Color.Transparent
        Me.BtUB04Claim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtUB04Claim.Image = CType(resources.GetObject("BtUB04Claim.Image"), System.Drawing.Image)
        Me.BtUB04Claim.Location = New System.Drawing.Point(156, 69)
        Me.BtUB04Claim.Name = "BtUB04Claim"
        Me.BtUB04Claim.Size = New System.Drawing.Size(64, 50)
        Me.BtUB04Claim.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtUB04Claim.TabIndex = 115
        Me.BtUB04Claim.TabStop = False
        '
        'BtWCClaim
        '
        Me.BtWCClaim.BackColor = System.Drawing.Color.Transparent
        Me.BtWCClaim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtWCClaim.Image = CType(resources.GetObject("BtWCClaim.Image"), System.Drawing.Image)
        Me.BtWCClaim.Location = New System.Drawing.Point(217, 69)
        Me.BtWCClaim.Name = "BtWCClaim"
        Me.BtWCClaim.Size = New System.Drawing.Size(64, 50)
        Me.BtWCClaim.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtWCClaim.TabIndex = 116
        Me.BtWCClaim.TabStop = False
        '
        'BtClaims
        '
        Me.BtClaims.BackColor = System.Drawing.Color.Transparent
        Me.BtClaims.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtClaims.Image = CType(resources.GetObject("BtClaims.Image"), System.Drawing.Image)
        Me.BtClaims.Location = New System.Drawing.Point(37, 69)
        Me.BtClaims.Name = "BtClaims"
        Me.BtClaims.Size = New System.Drawing.Size(64, 50)
        Me.BtClaims.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtClaims.TabIndex = 117
        Me.BtClaims.TabStop = False
        '
        'BtPaynAdj
        '
        Me.BtPaynAdj.BackColor = System.Drawing.Color.Transparent
        Me.BtPaynAdj.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtPaynAdj.Image = CType(resources.GetObject("BtPaynAdj.Image"), System.Drawing.Image)
        Me.BtPaynAdj.Location = New System.Drawing.Point(277, 69)
        Me.BtPaynAdj.Name = "BtPaynAdj"
        Me.BtPaynAdj.Size = New System.Drawing.Size(64, 50)
        Me.BtPaynAdj.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtPaynAdj.TabIndex = 118
        Me.BtPaynAdj.TabStop = False
        '
        'BtCoPay
        '
        Me.BtCoPay.BackColor = System.Drawing.Color.Transparent
        Me.BtCoPay.Image = CType(resources.GetObject("BtCoPay.Image"), System.Drawing.Image)
        Me.BtCoPay.Location = New System.Drawing.Point(397, 69)
        Me.BtCoPay.Name = "BtCoPay"
        Me.BtCoPay.Size = New System.Drawing.Size(64, 50)
        Me.BtCoPay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtCoPay.TabIndex = 119
        Me.BtCoPay.TabStop = False
        '
        'BtTransactions
        '
        Me.BtTransactions.BackColor = System.Drawing.Color.Transparent
        Me.BtTransactions.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtTransactions.Image = CType(resources.GetObject("BtTransactions.Image"), System.Drawing.Image)
        Me.BtTransactions.Location = New System.Drawing.Point(337, 69)
        Me.BtTransactions.Name = "BtTransactions"
        Me.BtTransactions.Size = New System.Drawing.Size(64, 50)
        Me.BtTransactions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BtTransactions.TabIndex = 120
        Me.BtTransactions.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(460, 69)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 121
        Me.PictureBox1.TabStop = False
        '
        'FrPatientEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(560, 635)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BsGroupBox6)
        Me.Controls.Add(Me.BsGroupBox5)
        Me.Controls.Add(Me.BtTransactions)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtCoPay)
        Me.Controls.Add(Me.BtRefresh)
        Me.Controls.Add(Me.BtToDoList)
        Me.Controls.Add(Me.BtPaynAdj)
        Me.Controls.Add(Me.ChRetire)
        Me.Controls.Add(Me.BtClaims)
        Me.Controls.Add(Me.BtRptSuperBill)
        Me.Controls.Add(Me.BtSaveAdd)
        Me.Controls.Add(Me.BtWCClaim)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtUB04Claim)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtAddClaim)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrPatientEdit"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.GrInsurance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.GrDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.GridClosedClaims, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.BsGroupBox4.ResumeLayout(False)
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.TbICD.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.BtICD9Converter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.GridPatSchedules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.GridTransportation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox5.ResumeLayout(False)
        Me.BsGroupBox6.ResumeLayout(False)
        Me.BsGroupBox6.PerformLayout()
        CType(Me.BtAddClaim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtUB04Claim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtWCClaim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtClaims, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtPaynAdj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtCoPay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtTransactions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
