<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrProcCodeEdit
    Inherits RalmeVio.bsFormEdit

    Protected Overloads Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ChNDC As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxNDCNo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmNDCMeasurements As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxNDCUnits As System.Windows.Forms.TextBox

    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents TxSummary As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ChInactive As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChIsAnesthesia As System.Windows.Forms.CheckBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProcCodeEdit))
        Me.LbInformal2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxType = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChIsNotBill = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxSCut = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxDollars = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxUnit = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.LbInformal1 = New System.Windows.Forms.Label()
        Me.ChDollars = New System.Windows.Forms.CheckBox()
        Me.TxCode = New RalmeVio.bsMask.bsMaskedTextBox()
        Me.ChIsTax = New System.Windows.Forms.CheckBox()
        Me.TxTax = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmModif1 = New RalmeVio.spCmbModifier()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.CmModif2 = New RalmeVio.spCmbModifier()
        Me.ChIsCancelVs = New System.Windows.Forms.CheckBox()
        Me.TxActCost = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ChIsPrn1500 = New System.Windows.Forms.CheckBox()
        Me.ChNDC = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxNDCNo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmNDCMeasurements = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxNDCUnits = New System.Windows.Forms.TextBox()
        Me.TxSummary = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ChInactive = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChIsAnesthesia = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(489, 438)
        Me.BtCancel.TabIndex = 4
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(394, 438)
        Me.BtSave.TabIndex = 3
        '
        'LbInformal2
        '
        Me.LbInformal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbInformal2.ForeColor = System.Drawing.Color.Red
        Me.LbInformal2.Location = New System.Drawing.Point(231, 95)
        Me.LbInformal2.Name = "LbInformal2"
        Me.LbInformal2.Size = New System.Drawing.Size(70, 15)
        Me.LbInformal2.TabIndex = 0
        Me.LbInformal2.Text = "Informal"
        Me.LbInformal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbInformal2.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(76, 66)
        Me.TxName.MaxLength = 500
        Me.TxName.Multiline = True
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(466, 32)
        Me.TxName.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(157, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxType
        '
        Me.TxType.Location = New System.Drawing.Point(202, 38)
        Me.TxType.MaxLength = 30
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New System.Drawing.Size(160, 20)
        Me.TxType.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChIsNotBill
        '
        Me.ChIsNotBill.Location = New System.Drawing.Point(340, 80)
        Me.ChIsNotBill.Name = "ChIsNotBill"
        Me.ChIsNotBill.Size = New System.Drawing.Size(200, 20)
        Me.ChIsNotBill.TabIndex = 8
        Me.ChIsNotBill.Text = "Do not bill insurance (Patient Only)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "S-Cut:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxSCut
        '
        Me.TxSCut.Location = New System.Drawing.Point(76, 41)
        Me.TxSCut.MaxLength = 8
        Me.TxSCut.Name = "TxSCut"
        Me.TxSCut.Size = New System.Drawing.Size(75, 20)
        Me.TxSCut.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(157, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Unit(s):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDollars
        '
        Me.TxDollars.ExcludeMaskFromValue = False
        Me.TxDollars.InputMask = "######0.00"
        Me.TxDollars.Location = New System.Drawing.Point(87, 29)
        Me.TxDollars.Name = "TxDollars"
        Me.TxDollars.Size = New System.Drawing.Size(70, 20)
        Me.TxDollars.TabIndex = 1
        Me.TxDollars.Text = "      0.00"
        Me.TxDollars.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxDollars.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxUnit
        '
        Me.TxUnit.ExcludeMaskFromValue = False
        Me.TxUnit.InputMask = "######0.00"
        Me.TxUnit.Location = New System.Drawing.Point(202, 15)
        Me.TxUnit.Name = "TxUnit"
        Me.TxUnit.Size = New System.Drawing.Size(55, 20)
        Me.TxUnit.TabIndex = 4
        Me.TxUnit.Text = "      0.00"
        Me.TxUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnit.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LbInformal1
        '
        Me.LbInformal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbInformal1.ForeColor = System.Drawing.Color.Red
        Me.LbInformal1.Location = New System.Drawing.Point(231, 80)
        Me.LbInformal1.Name = "LbInformal1"
        Me.LbInformal1.Size = New System.Drawing.Size(70, 15)
        Me.LbInformal1.TabIndex = 0
        Me.LbInformal1.Text = "!"
        Me.LbInformal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbInformal1.Visible = False
        '
        'ChDollars
        '
        Me.ChDollars.Location = New System.Drawing.Point(7, 29)
        Me.ChDollars.Name = "ChDollars"
        Me.ChDollars.Size = New System.Drawing.Size(80, 20)
        Me.ChDollars.TabIndex = 0
        Me.ChDollars.Text = "$ Per Unit:"
        '
        'TxCode
        '
        Me.TxCode.ExcludeMaskFromValue = False
        Me.TxCode.InputMask = "XXXXX"
        Me.TxCode.Location = New System.Drawing.Point(76, 16)
        Me.TxCode.MaxLength = 5
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(75, 20)
        Me.TxCode.TabIndex = 0
        Me.TxCode.Text = "     "
        Me.TxCode.Value = "     "
        '
        'ChIsTax
        '
        Me.ChIsTax.Location = New System.Drawing.Point(7, 81)
        Me.ChIsTax.Name = "ChIsTax"
        Me.ChIsTax.Size = New System.Drawing.Size(80, 20)
        Me.ChIsTax.TabIndex = 3
        Me.ChIsTax.Text = "Sales Tax:"
        '
        'TxTax
        '
        Me.TxTax.ExcludeMaskFromValue = False
        Me.TxTax.InputMask = "####0.000"
        Me.TxTax.Location = New System.Drawing.Point(87, 81)
        Me.TxTax.Name = "TxTax"
        Me.TxTax.Size = New System.Drawing.Size(70, 20)
        Me.TxTax.TabIndex = 4
        Me.TxTax.Text = "    0.000"
        Me.TxTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxTax.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(165, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 20)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "%"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmModif1
        '
        Me.CmModif1.AllowAddItem = False
        Me.CmModif1.AllowAllProviders = False
        Me.CmModif1.AllowDrop = True
        Me.CmModif1.AllowEditItem = False
        Me.CmModif1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif1.IntegralHeight = False
        Me.CmModif1.IsGreenEmptyAlways = False
        Me.CmModif1.IsMandatory = False
        Me.CmModif1.Location = New System.Drawing.Point(340, 29)
        Me.CmModif1.Name = "CmModif1"
        Me.CmModif1.Size = New System.Drawing.Size(95, 21)
        Me.CmModif1.TabIndex = 5
        Me.CmModif1.Text = "SpCmbModifier"
        '
        'BsLabel5
        '
        Me.BsLabel5.Location = New System.Drawing.Point(75, 513)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(100, 20)
        Me.BsLabel5.TabIndex = 0
        Me.BsLabel5.Text = "Modifiers Defaults:"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmModif2
        '
        Me.CmModif2.AllowAddItem = False
        Me.CmModif2.AllowAllProviders = False
        Me.CmModif2.AllowDrop = True
        Me.CmModif2.AllowEditItem = False
        Me.CmModif2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif2.IntegralHeight = False
        Me.CmModif2.IsGreenEmptyAlways = False
        Me.CmModif2.IsMandatory = False
        Me.CmModif2.Location = New System.Drawing.Point(445, 29)
        Me.CmModif2.Name = "CmModif2"
        Me.CmModif2.Size = New System.Drawing.Size(95, 21)
        Me.CmModif2.TabIndex = 6
        Me.CmModif2.Text = "SpCmbModifier"
        '
        'ChIsCancelVs
        '
        Me.ChIsCancelVs.Location = New System.Drawing.Point(340, 56)
        Me.ChIsCancelVs.Name = "ChIsCancelVs"
        Me.ChIsCancelVs.Size = New System.Drawing.Size(120, 20)
        Me.ChIsCancelVs.TabIndex = 7
        Me.ChIsCancelVs.Text = "Canceled Visit"
        '
        'TxActCost
        '
        Me.TxActCost.ExcludeMaskFromValue = False
        Me.TxActCost.InputMask = "######0.00"
        Me.TxActCost.Location = New System.Drawing.Point(87, 55)
        Me.TxActCost.Name = "TxActCost"
        Me.TxActCost.Size = New System.Drawing.Size(70, 20)
        Me.TxActCost.TabIndex = 2
        Me.TxActCost.Text = "      0.00"
        Me.TxActCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxActCost.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(17, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Actual Cost:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChIsPrn1500
        '
        Me.ChIsPrn1500.Location = New System.Drawing.Point(340, 106)
        Me.ChIsPrn1500.Name = "ChIsPrn1500"
        Me.ChIsPrn1500.Size = New System.Drawing.Size(200, 20)
        Me.ChIsPrn1500.TabIndex = 9
        Me.ChIsPrn1500.Text = "Print Description on 1500-Form"
        '
        'ChNDC
        '
        Me.ChNDC.Location = New System.Drawing.Point(7, 28)
        Me.ChNDC.Name = "ChNDC"
        Me.ChNDC.Size = New System.Drawing.Size(50, 20)
        Me.ChNDC.TabIndex = 0
        Me.ChNDC.Text = "NDC"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(63, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 20)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "NDC #:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxNDCNo
        '
        Me.TxNDCNo.Location = New System.Drawing.Point(131, 26)
        Me.TxNDCNo.Name = "TxNDCNo"
        Me.TxNDCNo.Size = New System.Drawing.Size(170, 20)
        Me.TxNDCNo.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(307, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 20)
        Me.Label9.TabIndex = 95
        Me.Label9.Text = "Measurements :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmNDCMeasurements
        '
        Me.CmNDCMeasurements.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmNDCMeasurements.FormattingEnabled = True
        Me.CmNDCMeasurements.Location = New System.Drawing.Point(401, 26)
        Me.CmNDCMeasurements.Name = "CmNDCMeasurements"
        Me.CmNDCMeasurements.Size = New System.Drawing.Size(59, 21)
        Me.CmNDCMeasurements.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(66, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 20)
        Me.Label10.TabIndex = 97
        Me.Label10.Text = "Units :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxNDCUnits
        '
        Me.TxNDCUnits.Location = New System.Drawing.Point(131, 51)
        Me.TxNDCUnits.Name = "TxNDCUnits"
        Me.TxNDCUnits.Size = New System.Drawing.Size(39, 20)
        Me.TxNDCUnits.TabIndex = 2
        '
        'TxSummary
        '
        Me.TxSummary.Location = New System.Drawing.Point(76, 104)
        Me.TxSummary.MaxLength = 500
        Me.TxSummary.Multiline = True
        Me.TxSummary.Name = "TxSummary"
        Me.TxSummary.Size = New System.Drawing.Size(466, 23)
        Me.TxSummary.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 103)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 20)
        Me.Label12.TabIndex = 105
        Me.Label12.Text = "Summary:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChInactive
        '
        Me.ChInactive.Location = New System.Drawing.Point(422, 40)
        Me.ChInactive.Name = "ChInactive"
        Me.ChInactive.Size = New System.Drawing.Size(120, 20)
        Me.ChInactive.TabIndex = 6
        Me.ChInactive.Text = "Inactive"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxName)
        Me.GroupBox1.Controls.Add(Me.ChInactive)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxSummary)
        Me.GroupBox1.Controls.Add(Me.TxSCut)
        Me.GroupBox1.Controls.Add(Me.TxCode)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxUnit)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxType)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(559, 147)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChIsAnesthesia)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TxDollars)
        Me.GroupBox2.Controls.Add(Me.ChDollars)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxActCost)
        Me.GroupBox2.Controls.Add(Me.ChIsTax)
        Me.GroupBox2.Controls.Add(Me.TxTax)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.LbInformal1)
        Me.GroupBox2.Controls.Add(Me.CmModif1)
        Me.GroupBox2.Controls.Add(Me.LbInformal2)
        Me.GroupBox2.Controls.Add(Me.CmModif2)
        Me.GroupBox2.Controls.Add(Me.ChIsCancelVs)
        Me.GroupBox2.Controls.Add(Me.ChIsNotBill)
        Me.GroupBox2.Controls.Add(Me.ChIsPrn1500)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 165)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(559, 170)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'ChIsAnesthesia
        '
        Me.ChIsAnesthesia.Location = New System.Drawing.Point(340, 132)
        Me.ChIsAnesthesia.Name = "ChIsAnesthesia"
        Me.ChIsAnesthesia.Size = New System.Drawing.Size(200, 20)
        Me.ChIsAnesthesia.TabIndex = 17
        Me.ChIsAnesthesia.TabStop = False
        Me.ChIsAnesthesia.Text = "Anesthesia"
        Me.ChIsAnesthesia.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(234, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 20)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Modifiers Defaults:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChNDC)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TxNDCNo)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.CmNDCMeasurements)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TxNDCUnits)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 341)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(559, 91)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "NDC Settings"
        '
        'FrProcCodeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 466)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BsLabel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrProcCodeEdit"
        Me.Text = "FrProcCodeEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsLabel5, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChIsPrn1500 As System.Windows.Forms.CheckBox
    Friend WithEvents TxActCost As bsMask.bsDecimalTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChIsCancelVs As System.Windows.Forms.CheckBox
    Friend WithEvents CmModif1 As RalmeVio.spCmbModifier
    Friend WithEvents BsLabel5 As RalmeVio.BsLabel
    Friend WithEvents CmModif2 As RalmeVio.spCmbModifier
    Friend WithEvents ChIsTax As System.Windows.Forms.CheckBox
    Friend WithEvents TxTax As bsMask.bsDecimalTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LbInformal2 As System.Windows.Forms.Label
    Friend WithEvents LbInformal1 As System.Windows.Forms.Label
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents TxType As System.Windows.Forms.TextBox
    Friend WithEvents TxUnit As bsMask.bsDecimalTextBox
    Friend WithEvents TxDollars As bsMask.bsDecimalTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ChDollars As System.Windows.Forms.CheckBox
    Friend WithEvents TxSCut As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChIsNotBill As System.Windows.Forms.CheckBox
    Friend WithEvents TxCode As bsMask.bsMaskedTextBox
End Class
