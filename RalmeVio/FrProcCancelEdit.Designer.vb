<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrProcCancelEdit
    Inherits RalmeVio.bsFormEdit

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProcCancelEdit))
        Me.LbInformal2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxType = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BxGrid = New RalmeVio.spBox()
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
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(396, 334)
        Me.BtCancel.TabIndex = 91
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(301, 334)
        Me.BtSave.TabIndex = 90
        '
        'LbInformal2
        '
        Me.LbInformal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbInformal2.ForeColor = System.Drawing.Color.Red
        Me.LbInformal2.Location = New System.Drawing.Point(315, 230)
        Me.LbInformal2.Name = "LbInformal2"
        Me.LbInformal2.Size = New System.Drawing.Size(70, 15)
        Me.LbInformal2.TabIndex = 0
        Me.LbInformal2.Text = "Informal"
        Me.LbInformal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbInformal2.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(85, 65)
        Me.TxName.MaxLength = 500
        Me.TxName.Multiline = True
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(390, 110)
        Me.TxName.TabIndex = 4
        Me.TxName.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxType
        '
        Me.TxType.Location = New System.Drawing.Point(85, 180)
        Me.TxType.MaxLength = 30
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New System.Drawing.Size(160, 20)
        Me.TxType.TabIndex = 5
        Me.TxType.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BxGrid
        '
        Me.BxGrid.Location = New System.Drawing.Point(5, 5)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(480, 325)
        Me.BxGrid.TabIndex = 0
        Me.BxGrid.TabStop = False
        '
        'ChIsNotBill
        '
        Me.ChIsNotBill.Location = New System.Drawing.Point(85, 255)
        Me.ChIsNotBill.Name = "ChIsNotBill"
        Me.ChIsNotBill.Size = New System.Drawing.Size(250, 20)
        Me.ChIsNotBill.TabIndex = 9
        Me.ChIsNotBill.Text = "Do not bill insurance (Patient Only)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "S-Cut:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxSCut
        '
        Me.TxSCut.Location = New System.Drawing.Point(85, 40)
        Me.TxSCut.MaxLength = 5
        Me.TxSCut.Name = "TxSCut"
        Me.TxSCut.Size = New System.Drawing.Size(75, 20)
        Me.TxSCut.TabIndex = 4
        Me.TxSCut.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(40, 205)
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
        Me.TxDollars.Location = New System.Drawing.Point(165, 230)
        Me.TxDollars.Name = "TxDollars"
        Me.TxDollars.Size = New System.Drawing.Size(70, 20)
        Me.TxDollars.TabIndex = 8
        Me.TxDollars.Text = "      0.00"
        Me.TxDollars.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxDollars.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxUnit
        '
        Me.TxUnit.ExcludeMaskFromValue = False
        Me.TxUnit.InputMask = "######0.00"
        Me.TxUnit.Location = New System.Drawing.Point(85, 205)
        Me.TxUnit.Name = "TxUnit"
        Me.TxUnit.Size = New System.Drawing.Size(55, 20)
        Me.TxUnit.TabIndex = 6
        Me.TxUnit.Text = "      0.00"
        Me.TxUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnit.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LbInformal1
        '
        Me.LbInformal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbInformal1.ForeColor = System.Drawing.Color.Red
        Me.LbInformal1.Location = New System.Drawing.Point(315, 215)
        Me.LbInformal1.Name = "LbInformal1"
        Me.LbInformal1.Size = New System.Drawing.Size(70, 15)
        Me.LbInformal1.TabIndex = 0
        Me.LbInformal1.Text = "!"
        Me.LbInformal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbInformal1.Visible = False
        '
        'ChDollars
        '
        Me.ChDollars.Location = New System.Drawing.Point(85, 230)
        Me.ChDollars.Name = "ChDollars"
        Me.ChDollars.Size = New System.Drawing.Size(80, 20)
        Me.ChDollars.TabIndex = 7
        Me.ChDollars.Text = "$ Per Unit"
        '
        'TxCode
        '
        Me.TxCode.ExcludeMaskFromValue = False
        Me.TxCode.InputMask = "XXXXXXXXXX"
        Me.TxCode.Location = New System.Drawing.Point(85, 15)
        Me.TxCode.MaxLength = 10
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(75, 20)
        Me.TxCode.TabIndex = 1
        Me.TxCode.Text = "          "
        Me.TxCode.Value = ""
        '
        'ChIsTax
        '
        Me.ChIsTax.Location = New System.Drawing.Point(105, 275)
        Me.ChIsTax.Name = "ChIsTax"
        Me.ChIsTax.Size = New System.Drawing.Size(110, 20)
        Me.ChIsTax.TabIndex = 10
        Me.ChIsTax.Text = "Add Sales Tax"
        '
        'TxTax
        '
        Me.TxTax.ExcludeMaskFromValue = False
        Me.TxTax.InputMask = "#####0.0"
        Me.TxTax.Location = New System.Drawing.Point(205, 275)
        Me.TxTax.Name = "TxTax"
        Me.TxTax.Size = New System.Drawing.Size(45, 20)
        Me.TxTax.TabIndex = 11
        Me.TxTax.Text = "     0.0"
        Me.TxTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxTax.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(255, 275)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 20)
        Me.Label6.TabIndex = 0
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
        Me.CmModif1.Location = New System.Drawing.Point(275, 15)
        Me.CmModif1.Name = "CmModif1"
        Me.CmModif1.Size = New System.Drawing.Size(95, 21)
        Me.CmModif1.TabIndex = 2
        Me.CmModif1.Text = "SpCmbModifier"
        '
        'BsLabel5
        '
        Me.BsLabel5.Location = New System.Drawing.Point(175, 15)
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
        Me.CmModif2.Location = New System.Drawing.Point(380, 15)
        Me.CmModif2.Name = "CmModif2"
        Me.CmModif2.Size = New System.Drawing.Size(95, 21)
        Me.CmModif2.TabIndex = 3
        Me.CmModif2.Text = "SpCmbModifier"
        '
        'ChIsCancelVs
        '
        Me.ChIsCancelVs.Location = New System.Drawing.Point(85, 300)
        Me.ChIsCancelVs.Name = "ChIsCancelVs"
        Me.ChIsCancelVs.Size = New System.Drawing.Size(120, 20)
        Me.ChIsCancelVs.TabIndex = 12
        Me.ChIsCancelVs.Text = "Canceled Visit"
        '
        'FrProcCancelEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(491, 364)
        Me.Controls.Add(Me.ChIsCancelVs)
        Me.Controls.Add(Me.CmModif2)
        Me.Controls.Add(Me.BsLabel5)
        Me.Controls.Add(Me.CmModif1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxTax)
        Me.Controls.Add(Me.ChIsTax)
        Me.Controls.Add(Me.ChIsNotBill)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.TxSCut)
        Me.Controls.Add(Me.ChDollars)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxType)
        Me.Controls.Add(Me.TxDollars)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxUnit)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.LbInformal1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LbInformal2)
        Me.Controls.Add(Me.BxGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrProcCancelEdit"
        Me.Text = "FrProcCodeEdit"
        Me.Controls.SetChildIndex(Me.BxGrid, 0)
        Me.Controls.SetChildIndex(Me.LbInformal2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LbInformal1, 0)
        Me.Controls.SetChildIndex(Me.TxName, 0)
        Me.Controls.SetChildIndex(Me.TxUnit, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxDollars, 0)
        Me.Controls.SetChildIndex(Me.TxType, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.ChDollars, 0)
        Me.Controls.SetChildIndex(Me.TxSCut, 0)
        Me.Controls.SetChildIndex(Me.TxCode, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.ChIsNotBill, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.ChIsTax, 0)
        Me.Controls.SetChildIndex(Me.TxTax, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.CmModif1, 0)
        Me.Controls.SetChildIndex(Me.BsLabel5, 0)
        Me.Controls.SetChildIndex(Me.CmModif2, 0)
        Me.Controls.SetChildIndex(Me.ChIsCancelVs, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ChIsCancelVs As System.Windows.Forms.CheckBox
    Friend WithEvents CmModif1 As RalmeVio.spCmbModifier
    Friend WithEvents BsLabel5 As RalmeVio.BsLabel
    Friend WithEvents CmModif2 As RalmeVio.spCmbModifier
    Friend WithEvents ChIsTax As System.Windows.Forms.CheckBox
    Friend WithEvents TxTax As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BxGrid As RalmeVio.spBox
    Friend WithEvents LbInformal2 As System.Windows.Forms.Label
    Friend WithEvents LbInformal1 As System.Windows.Forms.Label
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents TxType As System.Windows.Forms.TextBox
    Friend WithEvents TxUnit As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxDollars As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ChDollars As System.Windows.Forms.CheckBox
    Friend WithEvents TxSCut As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChIsNotBill As System.Windows.Forms.CheckBox
    Friend WithEvents TxCode As RalmeVio.bsMask.bsMaskedTextBox
End Class
