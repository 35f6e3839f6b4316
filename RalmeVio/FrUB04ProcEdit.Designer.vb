Partial Class FrUB04ProcEdit
    Inherits bsFormRf

    Friend WithEvents TxTransDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents CmModif1 As RalmeVio.spCmbModifier
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents CmModif1B As RalmeVio.spCmbModifier
    Friend WithEvents CmModif1A As RalmeVio.spCmbModifier
    Friend WithEvents BsLabel20 As RalmeVio.BsLabel
    Friend WithEvents TxDollars As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label12 As RalmeVio.BsLabel
    Friend WithEvents TxUnits As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents CmUBRev As RalmeVio.spCmbUBRevs
    Friend WithEvents CmHPPS As RalmeVio.spCmbUBCodes
    Friend WithEvents Label2 As RalmeVio.BsLabel
    Friend WithEvents BsLabel21 As RalmeVio.BsLabel
    Friend WithEvents Label7 As RalmeVio.BsLabel
    Friend WithEvents BtSaveAdd As RalmeVio.bsBtSaveAdj
    Friend WithEvents BsLabel28 As RalmeVio.BsLabel
    Private rwEdit As DataRowView
    Private FormMode As Integer
    Friend WithEvents TxNonCovered As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BtSave As RalmeVio.bsBtSave

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrUB04ProcEdit))
        Me.BsLabel28 = New RalmeVio.BsLabel()
        Me.Label7 = New RalmeVio.BsLabel()
        Me.BsLabel21 = New RalmeVio.BsLabel()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.CmHPPS = New RalmeVio.spCmbUBCodes()
        Me.CmUBRev = New RalmeVio.spCmbUBRevs()
        Me.TxUnits = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label12 = New RalmeVio.BsLabel()
        Me.TxDollars = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.BsLabel20 = New RalmeVio.BsLabel()
        Me.CmModif1A = New RalmeVio.spCmbModifier()
        Me.CmModif1B = New RalmeVio.spCmbModifier()
        Me.CmModif1 = New RalmeVio.spCmbModifier()
        Me.TxTransDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxNonCovered = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtSaveAdd = New RalmeVio.bsBtSaveAdj()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsLabel28
        '
        Me.BsLabel28.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel28.Name = "BsLabel28"
        Me.BsLabel28.Size = New System.Drawing.Size(47, 20)
        Me.BsLabel28.TabIndex = 192
        Me.BsLabel28.Text = "Date"
        Me.BsLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(79, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 20)
        Me.Label7.TabIndex = 189
        Me.Label7.Text = "Revenue"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel21
        '
        Me.BsLabel21.Location = New System.Drawing.Point(190, 15)
        Me.BsLabel21.Name = "BsLabel21"
        Me.BsLabel21.Size = New System.Drawing.Size(40, 20)
        Me.BsLabel21.TabIndex = 190
        Me.BsLabel21.Text = "HPPS"
        Me.BsLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(437, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 20)
        Me.Label2.TabIndex = 187
        Me.Label2.Text = "Units/Days"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmHPPS
        '
        Me.CmHPPS.AllowAddItem = False
        Me.CmHPPS.AllowAllProviders = False
        Me.CmHPPS.AllowDrop = True
        Me.CmHPPS.AllowEditItem = False
        Me.CmHPPS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmHPPS.IntegralHeight = False
        Me.CmHPPS.IsGreenEmptyAlways = False
        Me.CmHPPS.IsMandatory = False
        Me.CmHPPS.Location = New System.Drawing.Point(193, 40)
        Me.CmHPPS.Name = "CmHPPS"
        Me.CmHPPS.Size = New System.Drawing.Size(70, 21)
        Me.CmHPPS.TabIndex = 2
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
        Me.CmUBRev.Location = New System.Drawing.Point(82, 40)
        Me.CmUBRev.Name = "CmUBRev"
        Me.CmUBRev.Size = New System.Drawing.Size(105, 21)
        Me.CmUBRev.TabIndex = 1
        '
        'TxUnits
        '
        Me.TxUnits.ExcludeMaskFromValue = False
        Me.TxUnits.InputMask = "#######.00"
        Me.TxUnits.Location = New System.Drawing.Point(440, 40)
        Me.TxUnits.Name = "TxUnits"
        Me.TxUnits.Size = New System.Drawing.Size(60, 20)
        Me.TxUnits.TabIndex = 6
        Me.TxUnits.Text = "       .00"
        Me.TxUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnits.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(503, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 20)
        Me.Label12.TabIndex = 188
        Me.Label12.Text = "Dollars"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDollars
        '
        Me.TxDollars.ExcludeMaskFromValue = False
        Me.TxDollars.InputMask = "#,###,###.00"
        Me.TxDollars.Location = New System.Drawing.Point(506, 40)
        Me.TxDollars.Name = "TxDollars"
        Me.TxDollars.Size = New System.Drawing.Size(71, 20)
        Me.TxDollars.TabIndex = 7
        Me.TxDollars.Text = "         .00"
        Me.TxDollars.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxDollars.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'BsLabel20
        '
        Me.BsLabel20.Location = New System.Drawing.Point(321, 18)
        Me.BsLabel20.Name = "BsLabel20"
        Me.BsLabel20.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel20.TabIndex = 191
        Me.BsLabel20.Text = "Modifiers"
        Me.BsLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmModif1A
        '
        Me.CmModif1A.AllowAddItem = True
        Me.CmModif1A.AllowAllProviders = False
        Me.CmModif1A.AllowDrop = True
        Me.CmModif1A.AllowEditItem = False
        Me.CmModif1A.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif1A.IntegralHeight = False
        Me.CmModif1A.IsGreenEmptyAlways = False
        Me.CmModif1A.IsMandatory = False
        Me.CmModif1A.Location = New System.Drawing.Point(269, 40)
        Me.CmModif1A.Name = "CmModif1A"
        Me.CmModif1A.Size = New System.Drawing.Size(55, 21)
        Me.CmModif1A.TabIndex = 3
        '
        'CmModif1B
        '
        Me.CmModif1B.AllowAddItem = True
        Me.CmModif1B.AllowAllProviders = False
        Me.CmModif1B.AllowDrop = True
        Me.CmModif1B.AllowEditItem = False
        Me.CmModif1B.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif1B.IntegralHeight = False
        Me.CmModif1B.IsGreenEmptyAlways = False
        Me.CmModif1B.IsMandatory = False
        Me.CmModif1B.Location = New System.Drawing.Point(324, 40)
        Me.CmModif1B.Name = "CmModif1B"
        Me.CmModif1B.Size = New System.Drawing.Size(55, 21)
        Me.CmModif1B.TabIndex = 4
        '
        'CmModif1
        '
        Me.CmModif1.AllowAddItem = True
        Me.CmModif1.AllowAllProviders = False
        Me.CmModif1.AllowDrop = True
        Me.CmModif1.AllowEditItem = False
        Me.CmModif1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif1.IntegralHeight = False
        Me.CmModif1.IsGreenEmptyAlways = False
        Me.CmModif1.IsMandatory = False
        Me.CmModif1.Location = New System.Drawing.Point(379, 40)
        Me.CmModif1.Name = "CmModif1"
        Me.CmModif1.Size = New System.Drawing.Size(55, 21)
        Me.CmModif1.TabIndex = 5
        '
        'TxTransDate
        '
        Me.TxTransDate.ExcludeMaskFromValue = False
        Me.TxTransDate.IsGreenEmptyAlways = False
        Me.TxTransDate.IsMandatory = False
        Me.TxTransDate.Location = New System.Drawing.Point(6, 41)
        Me.TxTransDate.Name = "TxTransDate"
        Me.TxTransDate.Size = New System.Drawing.Size(70, 20)
        Me.TxTransDate.TabIndex = 0
        Me.TxTransDate.Text = "01/23/2004"
        Me.TxTransDate.Value = New Date(2004, 1, 23, 0, 0, 0, 0)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxNonCovered)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.BsLabel28)
        Me.GroupBox1.Controls.Add(Me.TxTransDate)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CmModif1)
        Me.GroupBox1.Controls.Add(Me.BsLabel21)
        Me.GroupBox1.Controls.Add(Me.CmModif1B)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmModif1A)
        Me.GroupBox1.Controls.Add(Me.CmHPPS)
        Me.GroupBox1.Controls.Add(Me.BsLabel20)
        Me.GroupBox1.Controls.Add(Me.CmUBRev)
        Me.GroupBox1.Controls.Add(Me.TxDollars)
        Me.GroupBox1.Controls.Add(Me.TxUnits)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(662, 81)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TxNonCovered
        '
        Me.TxNonCovered.ExcludeMaskFromValue = False
        Me.TxNonCovered.InputMask = "#,###,###.00"
        Me.TxNonCovered.Location = New System.Drawing.Point(583, 40)
        Me.TxNonCovered.Name = "TxNonCovered"
        Me.TxNonCovered.Size = New System.Drawing.Size(71, 20)
        Me.TxNonCovered.TabIndex = 8
        Me.TxNonCovered.Text = "         .00"
        Me.TxNonCovered.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxNonCovered.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(580, 15)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(74, 20)
        Me.BsLabel1.TabIndex = 194
        Me.BsLabel1.Text = "Non-Covered"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(584, 99)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 3
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSaveAdd
        '
        Me.BtSaveAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSaveAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveAdd.Hint = ""
        Me.BtSaveAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveAdd.Location = New System.Drawing.Point(382, 99)
        Me.BtSaveAdd.Name = "BtSaveAdd"
        Me.BtSaveAdd.Size = New System.Drawing.Size(100, 25)
        Me.BtSaveAdd.TabIndex = 1
        Me.BtSaveAdd.Text = "Save && Add"
        Me.BtSaveAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(488, 99)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 2
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrUB04ProcEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(686, 134)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtSaveAdd)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrUB04ProcEdit"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
