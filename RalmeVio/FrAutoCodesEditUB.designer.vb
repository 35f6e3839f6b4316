Partial Class FrAutoCodesEditUB
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxTotalCharge As RalmeVio.bsTextbox
    Friend WithEvents TxName As bsTextbox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BtAdd As bsBtAdd
    Friend WithEvents BtICD9Converter As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxNonCovered As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents Label7 As BsLabel
    Friend WithEvents CmModif3 As RalmeVio.spCmbModifier
    Friend WithEvents BsLabel21 As BsLabel
    Friend WithEvents CmModif2 As RalmeVio.spCmbModifier
    Friend WithEvents Label2 As BsLabel
    Friend WithEvents CmModif1 As RalmeVio.spCmbModifier
    Friend WithEvents CmHPPS As RalmeVio.spCmbUBCodes
    Friend WithEvents BsLabel20 As BsLabel
    Friend WithEvents CmUBRev As RalmeVio.spCmbUBRevs
    Friend WithEvents TxDollars As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxUnits As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label12 As BsLabel
    Friend WithEvents CmAdmitDXDiagnos As vsCmDiagnos
    Friend WithEvents BsLabel19 As BsLabel
    Friend WithEvents BsLabel88 As BsLabel
    Friend WithEvents CmPrincipalDiagnos As vsCmDiagnos
    Friend WithEvents GridTransact As bsDataGrid
    Friend WithEvents DataGridTableStyle1 As DataGridTableStyle
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents LbTotalCharge As BsLabel
    Friend WithEvents DataGridTableStyle2 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As DataGridTableStyle
    Friend WithEvents BtDeleteProcLine As bsBtDelete
    Friend WithEvents DataGridTableStyle4 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle6 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As DataGridTableStyle

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAutoCodesEditUB))
        Me.LbTotalCharge = New BsLabel()
        Me.BtICD9Converter = New System.Windows.Forms.PictureBox()
        Me.BtAdd = New bsBtAdd()
        Me.BsLabel2 = New BsLabel()
        Me.BsLabel1 = New BsLabel()
        Me.TxName = New bsTextbox()
        Me.TxTotalCharge = New bsTextbox()
        Me.BsGroupBox1 = New BsGroupBox()
        Me.BsLabel88 = New BsLabel()
        Me.CmPrincipalDiagnos = New vsCmDiagnos()
        Me.CmAdmitDXDiagnos = New vsCmDiagnos()
        Me.BsLabel19 = New BsLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxNonCovered = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.BsLabel3 = New BsLabel()
        Me.Label7 = New BsLabel()
        Me.CmModif3 = New RalmeVio.spCmbModifier()
        Me.BsLabel21 = New BsLabel()
        Me.CmModif2 = New RalmeVio.spCmbModifier()
        Me.Label2 = New BsLabel()
        Me.CmModif1 = New RalmeVio.spCmbModifier()
        Me.CmHPPS = New RalmeVio.spCmbUBCodes()
        Me.BsLabel20 = New BsLabel()
        Me.CmUBRev = New RalmeVio.spCmbUBRevs()
        Me.TxDollars = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxUnits = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label12 = New BsLabel()
        Me.GridTransact = New bsDataGrid()
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.BsGroupBox2 = New BsGroupBox()
        Me.BtDeleteProcLine = New bsBtDelete()
        CType(Me.BtICD9Converter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridTransact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        Me.BtCancel.Location = New System.Drawing.Point(708, 528)
        Me.BtCancel.TabIndex = 5
        Me.BtOK.Location = New System.Drawing.Point(613, 528)
        Me.BtOK.TabIndex = 4
        Me.LbTotalCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbTotalCharge.Location = New System.Drawing.Point(613, 496)
        Me.LbTotalCharge.Name = "LbTotalCharge"
        Me.LbTotalCharge.Size = New System.Drawing.Size(102, 20)
        Me.LbTotalCharge.TabIndex = 0
        Me.LbTotalCharge.Text = "Total Charge"
        Me.LbTotalCharge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtICD9Converter.BackgroundImage = My.Resources.Resources.mapping_icon
        Me.BtICD9Converter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtICD9Converter.Location = New System.Drawing.Point(696, 78)
        Me.BtICD9Converter.Name = "BtICD9Converter"
        Me.BtICD9Converter.Size = New System.Drawing.Size(75, 70)
        Me.BtICD9Converter.TabIndex = 191
        Me.BtICD9Converter.TabStop = False
        Me.BtICD9Converter.Visible = False
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(588, 38)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 8
        Me.BtAdd.Text = "&Add Line"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.ForeColor = System.Drawing.Color.Red
        Me.BsLabel2.Location = New System.Drawing.Point(286, 22)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(316, 13)
        Me.BsLabel2.TabIndex = 178
        Me.BsLabel2.Text = "Please enter a name that uniquely identifies this visit template"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(17, 22)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(47, 13)
        Me.BsLabel1.TabIndex = 177
        Me.BsLabel1.Text = "Name :"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(64, 19)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(216, 20)
        Me.TxName.TabIndex = 0
        Me.TxTotalCharge.IsGreenEmptyAlways = False
        Me.TxTotalCharge.IsMandatory = False
        Me.TxTotalCharge.Location = New System.Drawing.Point(721, 496)
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.ReadOnly = True
        Me.TxTotalCharge.Size = New System.Drawing.Size(70, 20)
        Me.TxTotalCharge.TabIndex = 0
        Me.TxTotalCharge.TabStop = False
        Me.TxTotalCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BsGroupBox1.Controls.Add(Me.BsLabel88)
        Me.BsGroupBox1.Controls.Add(Me.CmPrincipalDiagnos)
        Me.BsGroupBox1.Controls.Add(Me.CmAdmitDXDiagnos)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel19)
        Me.BsGroupBox1.Controls.Add(Me.GroupBox1)
        Me.BsGroupBox1.Controls.Add(Me.BtICD9Converter)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.TxName)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(783, 160)
        Me.BsGroupBox1.TabIndex = 1
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Diagnosis Codes"
        Me.BsLabel88.Location = New System.Drawing.Point(12, 55)
        Me.BsLabel88.Name = "BsLabel88"
        Me.BsLabel88.Size = New System.Drawing.Size(118, 20)
        Me.BsLabel88.TabIndex = 316
        Me.BsLabel88.Text = "Principal Diagnosis"
        Me.BsLabel88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmPrincipalDiagnos.Location = New System.Drawing.Point(136, 55)
        Me.CmPrincipalDiagnos.Name = "CmPrincipalDiagnos"
        Me.CmPrincipalDiagnos.Size = New System.Drawing.Size(142, 21)
        Me.CmPrincipalDiagnos.TabIndex = 1
        Me.CmPrincipalDiagnos.Value = 0
        Me.CmAdmitDXDiagnos.Location = New System.Drawing.Point(341, 55)
        Me.CmAdmitDXDiagnos.Name = "CmAdmitDXDiagnos"
        Me.CmAdmitDXDiagnos.Size = New System.Drawing.Size(100, 21)
        Me.CmAdmitDXDiagnos.TabIndex = 2
        Me.CmAdmitDXDiagnos.Value = 0
        Me.BsLabel19.AutoSize = True
        Me.BsLabel19.Location = New System.Drawing.Point(284, 59)
        Me.BsLabel19.Name = "BsLabel19"
        Me.BsLabel19.Size = New System.Drawing.Size(51, 13)
        Me.BsLabel19.TabIndex = 193
        Me.BsLabel19.Text = "Admit DX"
        Me.BsLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GroupBox1.Controls.Add(Me.TxNonCovered)
        Me.GroupBox1.Controls.Add(Me.BsLabel3)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CmModif3)
        Me.GroupBox1.Controls.Add(Me.BsLabel21)
        Me.GroupBox1.Controls.Add(Me.CmModif2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmModif1)
        Me.GroupBox1.Controls.Add(Me.BtAdd)
        Me.GroupBox1.Controls.Add(Me.CmHPPS)
        Me.GroupBox1.Controls.Add(Me.BsLabel20)
        Me.GroupBox1.Controls.Add(Me.CmUBRev)
        Me.GroupBox1.Controls.Add(Me.TxDollars)
        Me.GroupBox1.Controls.Add(Me.TxUnits)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(684, 70)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.TxNonCovered.ExcludeMaskFromValue = False
        Me.TxNonCovered.InputMask = "#,###,###.00"
        Me.TxNonCovered.Location = New System.Drawing.Point(510, 40)
        Me.TxNonCovered.Name = "TxNonCovered"
        Me.TxNonCovered.Size = New System.Drawing.Size(71, 20)
        Me.TxNonCovered.TabIndex = 7
        Me.TxNonCovered.Text = "         .00"
        Me.TxNonCovered.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxNonCovered.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BsLabel3.Location = New System.Drawing.Point(507, 15)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(74, 20)
        Me.BsLabel3.TabIndex = 194
        Me.BsLabel3.Text = "Non-Covered"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 20)
        Me.Label7.TabIndex = 189
        Me.Label7.Text = "Revenue"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmModif3.AllowAddItem = True
        Me.CmModif3.AllowAllProviders = False
        Me.CmModif3.AllowDrop = True
        Me.CmModif3.AllowEditItem = False
        Me.CmModif3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif3.IntegralHeight = False
        Me.CmModif3.IsGreenEmptyAlways = False
        Me.CmModif3.IsMandatory = False
        Me.CmModif3.Location = New System.Drawing.Point(306, 40)
        Me.CmModif3.Name = "CmModif3"
        Me.CmModif3.Size = New System.Drawing.Size(55, 21)
        Me.CmModif3.TabIndex = 4
        Me.BsLabel21.Location = New System.Drawing.Point(117, 15)
        Me.BsLabel21.Name = "BsLabel21"
        Me.BsLabel21.Size = New System.Drawing.Size(40, 20)
        Me.BsLabel21.TabIndex = 190
        Me.BsLabel21.Text = "HPPS"
        Me.BsLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmModif2.AllowAddItem = True
        Me.CmModif2.AllowAllProviders = False
        Me.CmModif2.AllowDrop = True
        Me.CmModif2.AllowEditItem = False
        Me.CmModif2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif2.IntegralHeight = False
        Me.CmModif2.IsGreenEmptyAlways = False
        Me.CmModif2.IsMandatory = False
        Me.CmModif2.Location = New System.Drawing.Point(251, 40)
        Me.CmModif2.Name = "CmModif2"
        Me.CmModif2.Size = New System.Drawing.Size(55, 21)
        Me.CmModif2.TabIndex = 3
        Me.Label2.Location = New System.Drawing.Point(364, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 20)
        Me.Label2.TabIndex = 187
        Me.Label2.Text = "Units/Days"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmModif1.AllowAddItem = True
        Me.CmModif1.AllowAllProviders = False
        Me.CmModif1.AllowDrop = True
        Me.CmModif1.AllowEditItem = False
        Me.CmModif1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif1.IntegralHeight = False
        Me.CmModif1.IsGreenEmptyAlways = False
        Me.CmModif1.IsMandatory = False
        Me.CmModif1.Location = New System.Drawing.Point(196, 40)
        Me.CmModif1.Name = "CmModif1"
        Me.CmModif1.Size = New System.Drawing.Size(55, 21)
        Me.CmModif1.TabIndex = 2
        Me.CmHPPS.AllowAddItem = False
        Me.CmHPPS.AllowAllProviders = False
        Me.CmHPPS.AllowDrop = True
        Me.CmHPPS.AllowEditItem = False
        Me.CmHPPS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmHPPS.IntegralHeight = False
        Me.CmHPPS.IsGreenEmptyAlways = False
        Me.CmHPPS.IsMandatory = False
        Me.CmHPPS.Location = New System.Drawing.Point(120, 40)
        Me.CmHPPS.Name = "CmHPPS"
        Me.CmHPPS.Size = New System.Drawing.Size(70, 21)
        Me.CmHPPS.TabIndex = 1
        Me.BsLabel20.Location = New System.Drawing.Point(248, 18)
        Me.BsLabel20.Name = "BsLabel20"
        Me.BsLabel20.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel20.TabIndex = 191
        Me.BsLabel20.Text = "Modifiers"
        Me.BsLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CmUBRev.AllowAddItem = False
        Me.CmUBRev.AllowAllProviders = False
        Me.CmUBRev.AllowDrop = True
        Me.CmUBRev.AllowEditItem = False
        Me.CmUBRev.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBRev.IntegralHeight = False
        Me.CmUBRev.IsGreenEmptyAlways = False
        Me.CmUBRev.IsMandatory = False
        Me.CmUBRev.Location = New System.Drawing.Point(9, 40)
        Me.CmUBRev.Name = "CmUBRev"
        Me.CmUBRev.Size = New System.Drawing.Size(105, 21)
        Me.CmUBRev.TabIndex = 0
        Me.TxDollars.ExcludeMaskFromValue = False
        Me.TxDollars.InputMask = "#,###,###.00"
        Me.TxDollars.Location = New System.Drawing.Point(433, 40)
        Me.TxDollars.Name = "TxDollars"
        Me.TxDollars.Size = New System.Drawing.Size(71, 20)
        Me.TxDollars.TabIndex = 6
        Me.TxDollars.Text = "         .00"
        Me.TxDollars.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxDollars.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TxUnits.ExcludeMaskFromValue = False
        Me.TxUnits.InputMask = "#######.00"
        Me.TxUnits.Location = New System.Drawing.Point(367, 40)
        Me.TxUnits.Name = "TxUnits"
        Me.TxUnits.Size = New System.Drawing.Size(60, 20)
        Me.TxUnits.TabIndex = 5
        Me.TxUnits.Text = "       .00"
        Me.TxUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnits.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.Label12.Location = New System.Drawing.Point(430, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 20)
        Me.Label12.TabIndex = 188
        Me.Label12.Text = "Dollars"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GridTransact.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridTransact.CaptionVisible = False
        Me.GridTransact.DataMember = ""
        Me.GridTransact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridTransact.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GridTransact.Location = New System.Drawing.Point(3, 16)
        Me.GridTransact.Name = "GridTransact"
        Me.GridTransact.ReadOnly = True
        Me.GridTransact.Size = New System.Drawing.Size(777, 293)
        Me.GridTransact.TabIndex = 0
        Me.GridTransact.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle7, Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.GridTransact.TopRowIndex = -1
        Me.DataGridTableStyle7.DataGrid = Me.GridTransact
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        Me.DataGridTableStyle6.DataGrid = Me.GridTransact
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        Me.DataGridTableStyle5.DataGrid = Me.GridTransact
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        Me.DataGridTableStyle4.DataGrid = Me.GridTransact
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        Me.DataGridTableStyle3.DataGrid = Me.GridTransact
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        Me.DataGridTableStyle2.DataGrid = Me.GridTransact
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        Me.DataGridTableStyle1.DataGrid = Me.GridTransact
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        Me.BsGroupBox2.Controls.Add(Me.GridTransact)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 178)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(783, 312)
        Me.BsGroupBox2.TabIndex = 2
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "Service Lines"
        Me.BtDeleteProcLine.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtDeleteProcLine.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDeleteProcLine.Hint = ""
        Me.BtDeleteProcLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDeleteProcLine.Location = New System.Drawing.Point(18, 496)
        Me.BtDeleteProcLine.Name = "BtDeleteProcLine"
        Me.BtDeleteProcLine.Size = New System.Drawing.Size(90, 25)
        Me.BtDeleteProcLine.TabIndex = 3
        Me.BtDeleteProcLine.Text = "&Delete"
        Me.BtDeleteProcLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(803, 556)
        Me.Controls.Add(Me.BtDeleteProcLine)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.LbTotalCharge)
        Me.Controls.Add(Me.TxTotalCharge)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrAutoCodesEditUB"
        Me.Controls.SetChildIndex(Me.TxTotalCharge, 0)
        Me.Controls.SetChildIndex(Me.LbTotalCharge, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox2, 0)
        Me.Controls.SetChildIndex(Me.BtDeleteProcLine, 0)
        CType(Me.BtICD9Converter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridTransact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
