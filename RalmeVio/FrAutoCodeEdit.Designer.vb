<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrAutoCodeEdit
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents BsLabel47 As RalmeVio.BsLabel
    Friend WithEvents BsLabel48 As RalmeVio.BsLabel
    Friend WithEvents CmDiagnos4 As RalmeVio.vsCmDiagnos
    Friend WithEvents BsLabel49 As RalmeVio.BsLabel
    Friend WithEvents CmDiagnos3 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnos2 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnos1 As RalmeVio.vsCmDiagnos
    Friend WithEvents BsLabel50 As RalmeVio.BsLabel
    Friend WithEvents CmDiagnos5 As RalmeVio.vsCmDiagnos
    Friend WithEvents BsLabel51 As RalmeVio.BsLabel
    Friend WithEvents CmDiagnos6 As RalmeVio.vsCmDiagnos
    Friend WithEvents BsLabel52 As RalmeVio.BsLabel
    Friend WithEvents BxProcedures As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanelServices As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label2 As RalmeVio.BsLabel
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents Label12 As RalmeVio.BsLabel
    Friend WithEvents BsLabel32 As RalmeVio.BsLabel
    Friend WithEvents BsLabel33 As RalmeVio.BsLabel
    Friend WithEvents BsLabel34 As RalmeVio.BsLabel
    Friend WithEvents LbTotalCharge As RalmeVio.BsLabel
    Friend WithEvents BsLabel35 As RalmeVio.BsLabel
    Friend WithEvents TxTotalCharge As RalmeVio.bsTextbox
    Friend WithEvents Label7 As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents TxName As RalmeVio.bsTextbox
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents ChIsOverWritePatDef As RalmeVio.BsCheckBox
    Friend WithEvents LbG As RalmeVio.BsLabel
    Friend WithEvents LbI As RalmeVio.BsLabel
    Friend WithEvents CmDiagnosJ As RalmeVio.vsCmDiagnos
    Friend WithEvents LbJ As RalmeVio.BsLabel
    Friend WithEvents CmDiagnosI As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnosH As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnosG As RalmeVio.vsCmDiagnos
    Friend WithEvents LbH As RalmeVio.BsLabel
    Friend WithEvents CmDiagnosK As RalmeVio.vsCmDiagnos
    Friend WithEvents LbK As RalmeVio.BsLabel
    Friend WithEvents CmDiagnosL As RalmeVio.vsCmDiagnos
    Friend WithEvents LbL As RalmeVio.BsLabel
    Friend WithEvents BtICD9Converter As System.Windows.Forms.PictureBox
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAutoCodeEdit))
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BtICD9Converter = New System.Windows.Forms.PictureBox()
        Me.LbG = New RalmeVio.BsLabel()
        Me.LbI = New RalmeVio.BsLabel()
        Me.CmDiagnosJ = New RalmeVio.vsCmDiagnos()
        Me.LbJ = New RalmeVio.BsLabel()
        Me.CmDiagnosI = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnosH = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnosG = New RalmeVio.vsCmDiagnos()
        Me.LbH = New RalmeVio.BsLabel()
        Me.CmDiagnosK = New RalmeVio.vsCmDiagnos()
        Me.LbK = New RalmeVio.BsLabel()
        Me.CmDiagnosL = New RalmeVio.vsCmDiagnos()
        Me.LbL = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.BsLabel47 = New RalmeVio.BsLabel()
        Me.BsLabel48 = New RalmeVio.BsLabel()
        Me.CmDiagnos4 = New RalmeVio.vsCmDiagnos()
        Me.BsLabel49 = New RalmeVio.BsLabel()
        Me.CmDiagnos3 = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnos2 = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnos1 = New RalmeVio.vsCmDiagnos()
        Me.BsLabel50 = New RalmeVio.BsLabel()
        Me.CmDiagnos5 = New RalmeVio.vsCmDiagnos()
        Me.BsLabel51 = New RalmeVio.BsLabel()
        Me.CmDiagnos6 = New RalmeVio.vsCmDiagnos()
        Me.BsLabel52 = New RalmeVio.BsLabel()
        Me.BxProcedures = New System.Windows.Forms.GroupBox()
        Me.ChIsOverWritePatDef = New RalmeVio.BsCheckBox()
        Me.FlowLayoutPanelServices = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.Label12 = New RalmeVio.BsLabel()
        Me.BsLabel32 = New RalmeVio.BsLabel()
        Me.BsLabel33 = New RalmeVio.BsLabel()
        Me.BsLabel34 = New RalmeVio.BsLabel()
        Me.LbTotalCharge = New RalmeVio.BsLabel()
        Me.BsLabel35 = New RalmeVio.BsLabel()
        Me.TxTotalCharge = New RalmeVio.bsTextbox()
        Me.Label7 = New RalmeVio.BsLabel()
        Me.BsGroupBox1.SuspendLayout()
        CType(Me.BtICD9Converter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BxProcedures.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(798, 517)
        Me.BtCancel.TabIndex = 3
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(703, 517)
        Me.BtOK.TabIndex = 2
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BtICD9Converter)
        Me.BsGroupBox1.Controls.Add(Me.LbG)
        Me.BsGroupBox1.Controls.Add(Me.LbI)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnosJ)
        Me.BsGroupBox1.Controls.Add(Me.LbJ)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnosI)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnosH)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnosG)
        Me.BsGroupBox1.Controls.Add(Me.LbH)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnosK)
        Me.BsGroupBox1.Controls.Add(Me.LbK)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnosL)
        Me.BsGroupBox1.Controls.Add(Me.LbL)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.TxName)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel47)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel48)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnos4)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel49)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnos3)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnos2)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnos1)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel50)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnos5)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel51)
        Me.BsGroupBox1.Controls.Add(Me.CmDiagnos6)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel52)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(870, 118)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Diagnosis Codes"
        '
        'BtICD9Converter
        '
        Me.BtICD9Converter.BackgroundImage = My.Resources.Resources.mapping_icon
        Me.BtICD9Converter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtICD9Converter.Location = New System.Drawing.Point(767, 22)
        Me.BtICD9Converter.Name = "BtICD9Converter"
        Me.BtICD9Converter.Size = New System.Drawing.Size(97, 90)
        Me.BtICD9Converter.TabIndex = 191
        Me.BtICD9Converter.TabStop = False
        Me.BtICD9Converter.Visible = False
        '
        'LbG
        '
        Me.LbG.AutoSize = True
        Me.LbG.Location = New System.Drawing.Point(17, 85)
        Me.LbG.Name = "LbG"
        Me.LbG.Size = New System.Drawing.Size(15, 13)
        Me.LbG.TabIndex = 185
        Me.LbG.Text = "G"
        Me.LbG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbI
        '
        Me.LbI.AutoSize = True
        Me.LbI.Location = New System.Drawing.Point(266, 85)
        Me.LbI.Name = "LbI"
        Me.LbI.Size = New System.Drawing.Size(10, 13)
        Me.LbI.TabIndex = 187
        Me.LbI.Text = "I"
        Me.LbI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnosJ
        '
        Me.CmDiagnosJ.AllowDrop = True
        Me.CmDiagnosJ.Location = New System.Drawing.Point(407, 81)
        Me.CmDiagnosJ.Name = "CmDiagnosJ"
        Me.CmDiagnosJ.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnosJ.TabIndex = 182
        Me.CmDiagnosJ.Value = 0
        '
        'LbJ
        '
        Me.LbJ.AutoSize = True
        Me.LbJ.Location = New System.Drawing.Point(392, 85)
        Me.LbJ.Name = "LbJ"
        Me.LbJ.Size = New System.Drawing.Size(12, 13)
        Me.LbJ.TabIndex = 188
        Me.LbJ.Text = "J"
        Me.LbJ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnosI
        '
        Me.CmDiagnosI.AllowDrop = True
        Me.CmDiagnosI.Location = New System.Drawing.Point(281, 81)
        Me.CmDiagnosI.Name = "CmDiagnosI"
        Me.CmDiagnosI.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnosI.TabIndex = 181
        Me.CmDiagnosI.Value = 0
        '
        'CmDiagnosH
        '
        Me.CmDiagnosH.AllowDrop = True
        Me.CmDiagnosH.Location = New System.Drawing.Point(157, 81)
        Me.CmDiagnosH.Name = "CmDiagnosH"
        Me.CmDiagnosH.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnosH.TabIndex = 180
        Me.CmDiagnosH.Value = 0
        '
        'CmDiagnosG
        '
        Me.CmDiagnosG.AllowDrop = True
        Me.CmDiagnosG.Location = New System.Drawing.Point(32, 81)
        Me.CmDiagnosG.Name = "CmDiagnosG"
        Me.CmDiagnosG.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnosG.TabIndex = 179
        Me.CmDiagnosG.Value = 0
        '
        'LbH
        '
        Me.LbH.AutoSize = True
        Me.LbH.Location = New System.Drawing.Point(140, 85)
        Me.LbH.Name = "LbH"
        Me.LbH.Size = New System.Drawing.Size(15, 13)
        Me.LbH.TabIndex = 186
        Me.LbH.Text = "H"
        Me.LbH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnosK
        '
        Me.CmDiagnosK.AllowDrop = True
        Me.CmDiagnosK.Location = New System.Drawing.Point(532, 81)
        Me.CmDiagnosK.Name = "CmDiagnosK"
        Me.CmDiagnosK.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnosK.TabIndex = 183
        Me.CmDiagnosK.Value = 0
        '
        'LbK
        '
        Me.LbK.AutoSize = True
        Me.LbK.Location = New System.Drawing.Point(515, 85)
        Me.LbK.Name = "LbK"
        Me.LbK.Size = New System.Drawing.Size(14, 13)
        Me.LbK.TabIndex = 189
        Me.LbK.Text = "K"
        Me.LbK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnosL
        '
        Me.CmDiagnosL.AllowDrop = True
        Me.CmDiagnosL.Location = New System.Drawing.Point(656, 81)
        Me.CmDiagnosL.Name = "CmDiagnosL"
        Me.CmDiagnosL.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnosL.TabIndex = 184
        Me.CmDiagnosL.Value = 0
        '
        'LbL
        '
        Me.LbL.AutoSize = True
        Me.LbL.Location = New System.Drawing.Point(641, 85)
        Me.LbL.Name = "LbL"
        Me.LbL.Size = New System.Drawing.Size(13, 13)
        Me.LbL.TabIndex = 190
        Me.LbL.Text = "L"
        Me.LbL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.ForeColor = System.Drawing.Color.Red
        Me.BsLabel2.Location = New System.Drawing.Point(286, 22)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(316, 13)
        Me.BsLabel2.TabIndex = 178
        Me.BsLabel2.Text = "Please enter a name that uniquely identifies this visit template"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(17, 22)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(47, 13)
        Me.BsLabel1.TabIndex = 177
        Me.BsLabel1.Text = "Name :"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(64, 19)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(216, 20)
        Me.TxName.TabIndex = 0
        '
        'BsLabel47
        '
        Me.BsLabel47.AutoSize = True
        Me.BsLabel47.Location = New System.Drawing.Point(17, 58)
        Me.BsLabel47.Name = "BsLabel47"
        Me.BsLabel47.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel47.TabIndex = 170
        Me.BsLabel47.Text = "A"
        Me.BsLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel48
        '
        Me.BsLabel48.AutoSize = True
        Me.BsLabel48.Location = New System.Drawing.Point(266, 58)
        Me.BsLabel48.Name = "BsLabel48"
        Me.BsLabel48.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel48.TabIndex = 172
        Me.BsLabel48.Text = "C"
        Me.BsLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnos4
        '
        Me.CmDiagnos4.AllowDrop = True
        Me.CmDiagnos4.Location = New System.Drawing.Point(407, 54)
        Me.CmDiagnos4.Name = "CmDiagnos4"
        Me.CmDiagnos4.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos4.TabIndex = 4
        Me.CmDiagnos4.Value = 0
        '
        'BsLabel49
        '
        Me.BsLabel49.AutoSize = True
        Me.BsLabel49.Location = New System.Drawing.Point(392, 58)
        Me.BsLabel49.Name = "BsLabel49"
        Me.BsLabel49.Size = New System.Drawing.Size(15, 13)
        Me.BsLabel49.TabIndex = 173
        Me.BsLabel49.Text = "D"
        Me.BsLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnos3
        '
        Me.CmDiagnos3.AllowDrop = True
        Me.CmDiagnos3.Location = New System.Drawing.Point(281, 54)
        Me.CmDiagnos3.Name = "CmDiagnos3"
        Me.CmDiagnos3.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos3.TabIndex = 3
        Me.CmDiagnos3.Value = 0
        '
        'CmDiagnos2
        '
        Me.CmDiagnos2.AllowDrop = True
        Me.CmDiagnos2.Location = New System.Drawing.Point(157, 54)
        Me.CmDiagnos2.Name = "CmDiagnos2"
        Me.CmDiagnos2.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos2.TabIndex = 2
        Me.CmDiagnos2.Value = 0
        '
        'CmDiagnos1
        '
        Me.CmDiagnos1.AllowDrop = True
        Me.CmDiagnos1.Location = New System.Drawing.Point(32, 54)
        Me.CmDiagnos1.Name = "CmDiagnos1"
        Me.CmDiagnos1.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos1.TabIndex = 1
        Me.CmDiagnos1.Value = 0
        '
        'BsLabel50
        '
        Me.BsLabel50.AutoSize = True
        Me.BsLabel50.Location = New System.Drawing.Point(140, 58)
        Me.BsLabel50.Name = "BsLabel50"
        Me.BsLabel50.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel50.TabIndex = 171
        Me.BsLabel50.Text = "B"
        Me.BsLabel50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnos5
        '
        Me.CmDiagnos5.AllowDrop = True
        Me.CmDiagnos5.Location = New System.Drawing.Point(532, 54)
        Me.CmDiagnos5.Name = "CmDiagnos5"
        Me.CmDiagnos5.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos5.TabIndex = 5
        Me.CmDiagnos5.Value = 0
        '
        'BsLabel51
        '
        Me.BsLabel51.AutoSize = True
        Me.BsLabel51.Location = New System.Drawing.Point(515, 58)
        Me.BsLabel51.Name = "BsLabel51"
        Me.BsLabel51.Size = New System.Drawing.Size(14, 13)
        Me.BsLabel51.TabIndex = 174
        Me.BsLabel51.Text = "E"
        Me.BsLabel51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnos6
        '
        Me.CmDiagnos6.AllowDrop = True
        Me.CmDiagnos6.Location = New System.Drawing.Point(656, 54)
        Me.CmDiagnos6.Name = "CmDiagnos6"
        Me.CmDiagnos6.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos6.TabIndex = 6
        Me.CmDiagnos6.Value = 0
        '
        'BsLabel52
        '
        Me.BsLabel52.AutoSize = True
        Me.BsLabel52.Location = New System.Drawing.Point(641, 58)
        Me.BsLabel52.Name = "BsLabel52"
        Me.BsLabel52.Size = New System.Drawing.Size(13, 13)
        Me.BsLabel52.TabIndex = 175
        Me.BsLabel52.Text = "F"
        Me.BsLabel52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BxProcedures
        '
        Me.BxProcedures.Controls.Add(Me.ChIsOverWritePatDef)
        Me.BxProcedures.Controls.Add(Me.FlowLayoutPanelServices)
        Me.BxProcedures.Controls.Add(Me.Label2)
        Me.BxProcedures.Controls.Add(Me.BtAdd)
        Me.BxProcedures.Controls.Add(Me.Label12)
        Me.BxProcedures.Controls.Add(Me.BsLabel32)
        Me.BxProcedures.Controls.Add(Me.BsLabel33)
        Me.BxProcedures.Controls.Add(Me.BsLabel34)
        Me.BxProcedures.Controls.Add(Me.LbTotalCharge)
        Me.BxProcedures.Controls.Add(Me.BsLabel35)
        Me.BxProcedures.Controls.Add(Me.TxTotalCharge)
        Me.BxProcedures.Controls.Add(Me.Label7)
        Me.BxProcedures.Location = New System.Drawing.Point(12, 148)
        Me.BxProcedures.Name = "BxProcedures"
        Me.BxProcedures.Size = New System.Drawing.Size(870, 363)
        Me.BxProcedures.TabIndex = 1
        Me.BxProcedures.TabStop = False
        Me.BxProcedures.Text = "Service Lines"
        '
        'ChIsOverWritePatDef
        '
        Me.ChIsOverWritePatDef.AutoSize = True
        Me.ChIsOverWritePatDef.Location = New System.Drawing.Point(157, 335)
        Me.ChIsOverWritePatDef.Name = "ChIsOverWritePatDef"
        Me.ChIsOverWritePatDef.Size = New System.Drawing.Size(227, 17)
        Me.ChIsOverWritePatDef.TabIndex = 196
        Me.ChIsOverWritePatDef.Text = "Over-write default Patient Diagnosis Codes"
        Me.ChIsOverWritePatDef.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanelServices
        '
        Me.FlowLayoutPanelServices.AutoScroll = True
        Me.FlowLayoutPanelServices.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.FlowLayoutPanelServices.Location = New System.Drawing.Point(9, 31)
        Me.FlowLayoutPanelServices.Name = "FlowLayoutPanelServices"
        Me.FlowLayoutPanelServices.Size = New System.Drawing.Size(849, 293)
        Me.FlowLayoutPanelServices.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(641, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 193
        Me.Label2.Text = "Units / Days"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(6, 330)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(106, 25)
        Me.BtAdd.TabIndex = 1
        Me.BtAdd.Text = "&Add New Line"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(723, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 194
        Me.Label12.Text = "Units $"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsLabel32
        '
        Me.BsLabel32.AutoSize = True
        Me.BsLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel32.Location = New System.Drawing.Point(34, 15)
        Me.BsLabel32.Name = "BsLabel32"
        Me.BsLabel32.Size = New System.Drawing.Size(34, 13)
        Me.BsLabel32.TabIndex = 192
        Me.BsLabel32.Text = "From"
        Me.BsLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsLabel33
        '
        Me.BsLabel33.AutoSize = True
        Me.BsLabel33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel33.Location = New System.Drawing.Point(488, 15)
        Me.BsLabel33.Name = "BsLabel33"
        Me.BsLabel33.Size = New System.Drawing.Size(58, 13)
        Me.BsLabel33.TabIndex = 190
        Me.BsLabel33.Text = "Modifiers"
        Me.BsLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel34
        '
        Me.BsLabel34.AutoSize = True
        Me.BsLabel34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel34.Location = New System.Drawing.Point(115, 15)
        Me.BsLabel34.Name = "BsLabel34"
        Me.BsLabel34.Size = New System.Drawing.Size(22, 13)
        Me.BsLabel34.TabIndex = 191
        Me.BsLabel34.Text = "To"
        Me.BsLabel34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbTotalCharge
        '
        Me.LbTotalCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbTotalCharge.Location = New System.Drawing.Point(691, 335)
        Me.LbTotalCharge.Name = "LbTotalCharge"
        Me.LbTotalCharge.Size = New System.Drawing.Size(91, 20)
        Me.LbTotalCharge.TabIndex = 0
        Me.LbTotalCharge.Text = "Total Charge"
        Me.LbTotalCharge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel35
        '
        Me.BsLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel35.Location = New System.Drawing.Point(302, 11)
        Me.BsLabel35.Name = "BsLabel35"
        Me.BsLabel35.Size = New System.Drawing.Size(58, 20)
        Me.BsLabel35.TabIndex = 195
        Me.BsLabel35.Text = "Pointers"
        Me.BsLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxTotalCharge
        '
        Me.TxTotalCharge.IsGreenEmptyAlways = False
        Me.TxTotalCharge.IsMandatory = False
        Me.TxTotalCharge.Location = New System.Drawing.Point(788, 337)
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.ReadOnly = True
        Me.TxTotalCharge.Size = New System.Drawing.Size(70, 20)
        Me.TxTotalCharge.TabIndex = 0
        Me.TxTotalCharge.TabStop = False
        Me.TxTotalCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(187, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 189
        Me.Label7.Text = "Procedure"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrAutoCodeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(893, 545)
        Me.Controls.Add(Me.BxProcedures)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrAutoCodeEdit"
        Me.Text = "Visit Template Edit"
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BxProcedures, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        CType(Me.BtICD9Converter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BxProcedures.ResumeLayout(False)
        Me.BxProcedures.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
