<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrUBCodeEdit
    Inherits RalmeVio.bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrUBCodeEdit))
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtSave = New RalmeVio.bsBtSave
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxUnits = New RalmeVio.bsMask.bsDecimalTextBox
        Me.TxCode = New RalmeVio.bsTextbox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxFee = New RalmeVio.bsMask.bsDecimalTextBox
        Me.TxScut = New RalmeVio.bsTextbox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.CmUB04Qualifier = New RalmeVio.spCmbUB04Qualifier
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmModifier1 = New RalmeVio.spCmbModifier
        Me.CmModifier2 = New RalmeVio.spCmbModifier
        Me.CmModifier3 = New RalmeVio.spCmbModifier
        Me.Label7 = New RalmeVio.BsLabel
        Me.CmUBRev = New RalmeVio.spCmbUBRevs
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxDesc = New RalmeVio.bsTextbox
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(253, 195)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 2
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(158, 195)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 1
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxUnits
        '
        Me.TxUnits.ExcludeMaskFromValue = False
        Me.TxUnits.InputMask = "#####0.00"
        Me.TxUnits.Location = New System.Drawing.Point(240, 13)
        Me.TxUnits.Name = "TxUnits"
        Me.TxUnits.Size = New System.Drawing.Size(80, 20)
        Me.TxUnits.TabIndex = 3
        Me.TxUnits.Text = "     0.00"
        Me.TxUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnits.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(47, 13)
        Me.TxCode.MaxLength = 16
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(125, 20)
        Me.TxCode.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Units:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(207, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Fee:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxFee
        '
        Me.TxFee.ExcludeMaskFromValue = False
        Me.TxFee.InputMask = "#####0.00"
        Me.TxFee.Location = New System.Drawing.Point(240, 39)
        Me.TxFee.Name = "TxFee"
        Me.TxFee.Size = New System.Drawing.Size(80, 20)
        Me.TxFee.TabIndex = 4
        Me.TxFee.Text = "     0.00"
        Me.TxFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxFee.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxScut
        '
        Me.TxScut.IsGreenEmptyAlways = False
        Me.TxScut.IsMandatory = False
        Me.TxScut.Location = New System.Drawing.Point(47, 39)
        Me.TxScut.MaxLength = 16
        Me.TxScut.Name = "TxScut"
        Me.TxScut.Size = New System.Drawing.Size(125, 20)
        Me.TxScut.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 95
        Me.Label4.Text = "S-cut:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 96
        Me.Label5.Text = "Type:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmUB04Qualifier
        '
        Me.CmUB04Qualifier.AllowAddItem = False
        Me.CmUB04Qualifier.AllowAllProviders = False
        Me.CmUB04Qualifier.AllowDrop = True
        Me.CmUB04Qualifier.AllowEditItem = False
        Me.CmUB04Qualifier.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUB04Qualifier.FormattingEnabled = True
        Me.CmUB04Qualifier.IntegralHeight = False
        Me.CmUB04Qualifier.IsGreenEmptyAlways = False
        Me.CmUB04Qualifier.IsMandatory = False
        Me.CmUB04Qualifier.Location = New System.Drawing.Point(47, 65)
        Me.CmUB04Qualifier.Name = "CmUB04Qualifier"
        Me.CmUB04Qualifier.Size = New System.Drawing.Size(125, 21)
        Me.CmUB04Qualifier.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(45, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 20)
        Me.Label6.TabIndex = 97
        Me.Label6.Text = "Modifier Defaults :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmModifier1
        '
        Me.CmModifier1.AllowAddItem = True
        Me.CmModifier1.AllowAllProviders = False
        Me.CmModifier1.AllowDrop = True
        Me.CmModifier1.AllowEditItem = False
        Me.CmModifier1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModifier1.FormattingEnabled = True
        Me.CmModifier1.IntegralHeight = False
        Me.CmModifier1.IsGreenEmptyAlways = False
        Me.CmModifier1.IsMandatory = False
        Me.CmModifier1.Location = New System.Drawing.Point(145, 133)
        Me.CmModifier1.Name = "CmModifier1"
        Me.CmModifier1.Size = New System.Drawing.Size(50, 21)
        Me.CmModifier1.TabIndex = 7
        '
        'CmModifier2
        '
        Me.CmModifier2.AllowAddItem = True
        Me.CmModifier2.AllowAllProviders = False
        Me.CmModifier2.AllowDrop = True
        Me.CmModifier2.AllowEditItem = False
        Me.CmModifier2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModifier2.FormattingEnabled = True
        Me.CmModifier2.IntegralHeight = False
        Me.CmModifier2.IsGreenEmptyAlways = False
        Me.CmModifier2.IsMandatory = False
        Me.CmModifier2.Location = New System.Drawing.Point(201, 133)
        Me.CmModifier2.Name = "CmModifier2"
        Me.CmModifier2.Size = New System.Drawing.Size(50, 21)
        Me.CmModifier2.TabIndex = 8
        '
        'CmModifier3
        '
        Me.CmModifier3.AllowAddItem = True
        Me.CmModifier3.AllowAllProviders = False
        Me.CmModifier3.AllowDrop = True
        Me.CmModifier3.AllowEditItem = False
        Me.CmModifier3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModifier3.FormattingEnabled = True
        Me.CmModifier3.IntegralHeight = False
        Me.CmModifier3.IsGreenEmptyAlways = False
        Me.CmModifier3.IsMandatory = False
        Me.CmModifier3.Location = New System.Drawing.Point(257, 133)
        Me.CmModifier3.Name = "CmModifier3"
        Me.CmModifier3.Size = New System.Drawing.Size(50, 21)
        Me.CmModifier3.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(201, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 191
        Me.Label7.Text = "Rev.:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmUBRev
        '
        Me.CmUBRev.AllowAddItem = False
        Me.CmUBRev.AllowAllProviders = False
        Me.CmUBRev.AllowDrop = True
        Me.CmUBRev.AllowEditItem = False
        Me.CmUBRev.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBRev.IntegralHeight = False
        Me.CmUBRev.IsGreenEmptyAlways = False
        Me.CmUBRev.IsMandatory = False
        Me.CmUBRev.Location = New System.Drawing.Point(239, 63)
        Me.CmUBRev.Name = "CmUBRev"
        Me.CmUBRev.Size = New System.Drawing.Size(81, 21)
        Me.CmUBRev.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 101)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 192
        Me.Label8.Text = "Desc:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDesc
        '
        Me.TxDesc.IsGreenEmptyAlways = False
        Me.TxDesc.IsMandatory = False
        Me.TxDesc.Location = New System.Drawing.Point(48, 98)
        Me.TxDesc.Name = "TxDesc"
        Me.TxDesc.Size = New System.Drawing.Size(272, 20)
        Me.TxDesc.TabIndex = 6
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.TxDesc)
        Me.BsGroupBox1.Controls.Add(Me.CmModifier3)
        Me.BsGroupBox1.Controls.Add(Me.TxUnits)
        Me.BsGroupBox1.Controls.Add(Me.CmModifier2)
        Me.BsGroupBox1.Controls.Add(Me.Label8)
        Me.BsGroupBox1.Controls.Add(Me.CmModifier1)
        Me.BsGroupBox1.Controls.Add(Me.TxCode)
        Me.BsGroupBox1.Controls.Add(Me.Label6)
        Me.BsGroupBox1.Controls.Add(Me.Label2)
        Me.BsGroupBox1.Controls.Add(Me.Label7)
        Me.BsGroupBox1.Controls.Add(Me.Label3)
        Me.BsGroupBox1.Controls.Add(Me.CmUBRev)
        Me.BsGroupBox1.Controls.Add(Me.TxFee)
        Me.BsGroupBox1.Controls.Add(Me.Label4)
        Me.BsGroupBox1.Controls.Add(Me.TxScut)
        Me.BsGroupBox1.Controls.Add(Me.Label5)
        Me.BsGroupBox1.Controls.Add(Me.CmUB04Qualifier)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(331, 172)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'FrUBCodeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(356, 229)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrUBCodeEdit"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxUnits As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxCode As RalmeVio.bsTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxFee As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxScut As RalmeVio.bsTextbox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmUB04Qualifier As RalmeVio.spCmbUB04Qualifier
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmModifier1 As RalmeVio.spCmbModifier
    Friend WithEvents CmModifier2 As RalmeVio.spCmbModifier
    Friend WithEvents CmModifier3 As RalmeVio.spCmbModifier
    Friend WithEvents Label7 As RalmeVio.BsLabel
    Friend WithEvents CmUBRev As RalmeVio.spCmbUBRevs
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxDesc As RalmeVio.bsTextbox
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
End Class
