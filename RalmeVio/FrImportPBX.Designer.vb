Partial Class FrImportPBX
    Inherits bsFormCloseOnly

    Friend WithEvents BtRun As bsBtOk
    Friend WithEvents LbStatus As BsLabel
    Friend WithEvents Tx1 As bsTextbox
    Friend WithEvents Tx2 As bsTextbox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents Bt1 As BtZentevel
    Friend WithEvents Bt2 As BtZentevel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents TxPassword As bsTextbox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TxDoSDate As bsMask.bsDateTextBox
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsGroupBox1 As BsGroupBox

    Friend WithEvents ChNoClaims As BsCheckBox

    Friend WithEvents ChIsQuickMode As BsCheckBox

    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.TxDoSDate = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel4 = New RalmeVio.BsLabel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.LbStatus = New RalmeVio.BsLabel
        Me.BsLabel3 = New RalmeVio.BsLabel
        Me.TxPassword = New RalmeVio.bsTextbox
        Me.Bt2 = New RalmeVio.BtZentevel
        Me.Bt1 = New RalmeVio.BtZentevel
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.Tx2 = New RalmeVio.bsTextbox
        Me.Tx1 = New RalmeVio.bsTextbox
        Me.BtRun = New RalmeVio.bsBtOk
        Me.ChNoClaims = New RalmeVio.BsCheckBox
        Me.ChIsQuickMode = New RalmeVio.BsCheckBox
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.Location = New System.Drawing.Point(475, 151)
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxDoSDate)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox1.Controls.Add(Me.ProgressBar1)
        Me.BsGroupBox1.Controls.Add(Me.LbStatus)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.TxPassword)
        Me.BsGroupBox1.Controls.Add(Me.Bt2)
        Me.BsGroupBox1.Controls.Add(Me.Bt1)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.Tx2)
        Me.BsGroupBox1.Controls.Add(Me.Tx1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(549, 127)
        Me.BsGroupBox1.TabIndex = 1
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Database Path"
        '
        'TxDoSDate
        '
        Me.TxDoSDate.ExcludeMaskFromValue = False
        Me.TxDoSDate.IsGreenEmptyAlways = False
        Me.TxDoSDate.IsMandatory = False
        Me.TxDoSDate.Location = New System.Drawing.Point(404, 71)
        Me.TxDoSDate.Name = "TxDoSDate"
        Me.TxDoSDate.Size = New System.Drawing.Size(66, 20)
        Me.TxDoSDate.TabIndex = 9
        Me.TxDoSDate.Text = "  /  /    "
        Me.TxDoSDate.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(283, 74)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(115, 13)
        Me.BsLabel4.TabIndex = 8
        Me.BsLabel4.Text = "Claims DoS Start from :"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(383, 94)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(153, 20)
        Me.ProgressBar1.TabIndex = 4
        '
        'LbStatus
        '
        Me.LbStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbStatus.Location = New System.Drawing.Point(124, 94)
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(253, 20)
        Me.LbStatus.TabIndex = 3
        Me.LbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(54, 74)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(53, 13)
        Me.BsLabel3.TabIndex = 7
        Me.BsLabel3.Text = "Password"
        '
        'TxPassword
        '
        Me.TxPassword.IsGreenEmptyAlways = False
        Me.TxPassword.IsMandatory = False
        Me.TxPassword.Location = New System.Drawing.Point(124, 71)
        Me.TxPassword.Name = "TxPassword"
        Me.TxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxPassword.Size = New System.Drawing.Size(153, 20)
        Me.TxPassword.TabIndex = 6
        '
        'Bt2
        '
        Me.Bt2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Bt2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.Bt2.Hint = ""
        Me.Bt2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bt2.Location = New System.Drawing.Point(489, 45)
        Me.Bt2.Name = "Bt2"
        Me.Bt2.Size = New System.Drawing.Size(30, 20)
        Me.Bt2.TabIndex = 5
        Me.Bt2.Text = "..."
        Me.Bt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Bt1
        '
        Me.Bt1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Bt1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.Bt1.Hint = ""
        Me.Bt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bt1.Location = New System.Drawing.Point(489, 19)
        Me.Bt1.Name = "Bt1"
        Me.Bt1.Size = New System.Drawing.Size(30, 20)
        Me.Bt1.TabIndex = 4
        Me.Bt1.Text = "..."
        Me.Bt1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(10, 48)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(97, 13)
        Me.BsLabel2.TabIndex = 3
        Me.BsLabel2.Text = "Common Database"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(28, 22)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(79, 13)
        Me.BsLabel1.TabIndex = 2
        Me.BsLabel1.Text = "Main Database"
        '
        'Tx2
        '
        Me.Tx2.IsGreenEmptyAlways = False
        Me.Tx2.IsMandatory = False
        Me.Tx2.Location = New System.Drawing.Point(124, 45)
        Me.Tx2.Name = "Tx2"
        Me.Tx2.Size = New System.Drawing.Size(359, 20)
        Me.Tx2.TabIndex = 1
        '
        'Tx1
        '
        Me.Tx1.IsGreenEmptyAlways = False
        Me.Tx1.IsMandatory = False
        Me.Tx1.Location = New System.Drawing.Point(124, 19)
        Me.Tx1.Name = "Tx1"
        Me.Tx1.Size = New System.Drawing.Size(359, 20)
        Me.Tx1.TabIndex = 0
        '
        'BtRun
        '
        Me.BtRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtRun.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRun.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRun.Hint = ""
        Me.BtRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRun.Location = New System.Drawing.Point(379, 151)
        Me.BtRun.Name = "BtRun"
        Me.BtRun.Size = New System.Drawing.Size(90, 25)
        Me.BtRun.TabIndex = 3
        Me.BtRun.Text = "Run"
        Me.BtRun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChNoClaims
        '
        Me.ChNoClaims.AutoSize = True
        Me.ChNoClaims.Location = New System.Drawing.Point(26, 151)
        Me.ChNoClaims.Name = "ChNoClaims"
        Me.ChNoClaims.Size = New System.Drawing.Size(129, 17)
        Me.ChNoClaims.TabIndex = 4
        Me.ChNoClaims.Text = "Do NOT import claims"
        Me.ChNoClaims.UseVisualStyleBackColor = True
        '
        'ChIsQuickMode
        '
        Me.ChIsQuickMode.AutoSize = True
        Me.ChIsQuickMode.Location = New System.Drawing.Point(171, 151)
        Me.ChIsQuickMode.Name = "ChIsQuickMode"
        Me.ChIsQuickMode.Size = New System.Drawing.Size(84, 17)
        Me.ChIsQuickMode.TabIndex = 5
        Me.ChIsQuickMode.Text = "Quick Mode"
        Me.ChIsQuickMode.UseVisualStyleBackColor = True
        '
        'FrImportPBX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(570, 179)
        Me.ControlBox = False
        Me.Controls.Add(Me.ChIsQuickMode)
        Me.Controls.Add(Me.ChNoClaims)
        Me.Controls.Add(Me.BtRun)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Name = "FrImportPBX"
        Me.Text = "PMX Import Tool"
        Me.Controls.SetChildIndex(Me.BtClose, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtRun, 0)
        Me.Controls.SetChildIndex(Me.ChNoClaims, 0)
        Me.Controls.SetChildIndex(Me.ChIsQuickMode, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
