Partial Class FrHL7Sync
    Inherits bsForm

    Friend WithEvents BtStartSync As bsBtRecurrence
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbLog As System.Windows.Forms.ListBox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChUpload As System.Windows.Forms.CheckBox
    Friend WithEvents ChReadDFT As System.Windows.Forms.CheckBox
    Friend WithEvents ChGenerateSIU As System.Windows.Forms.CheckBox
    Friend WithEvents ChGenerateADT As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As ProgressBar
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtStartSync = New RalmeVio.bsBtRecurrence()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbLog = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChUpload = New System.Windows.Forms.CheckBox()
        Me.ChReadDFT = New System.Windows.Forms.CheckBox()
        Me.ChGenerateSIU = New System.Windows.Forms.CheckBox()
        Me.ChGenerateADT = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(487, 217)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 0
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtStartSync
        '
        Me.BtStartSync.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtStartSync.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtStartSync.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtStartSync.Hint = ""
        Me.BtStartSync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtStartSync.Location = New System.Drawing.Point(376, 217)
        Me.BtStartSync.Name = "BtStartSync"
        Me.BtStartSync.Size = New System.Drawing.Size(105, 25)
        Me.BtStartSync.TabIndex = 1
        Me.BtStartSync.Text = "Start Sync"
        Me.BtStartSync.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbLog)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(379, 197)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Log"
        '
        'lbLog
        '
        Me.lbLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbLog.FormattingEnabled = True
        Me.lbLog.HorizontalScrollbar = True
        Me.lbLog.Location = New System.Drawing.Point(3, 16)
        Me.lbLog.Name = "lbLog"
        Me.lbLog.Size = New System.Drawing.Size(373, 178)
        Me.lbLog.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChUpload)
        Me.GroupBox2.Controls.Add(Me.ChReadDFT)
        Me.GroupBox2.Controls.Add(Me.ChGenerateSIU)
        Me.GroupBox2.Controls.Add(Me.ChGenerateADT)
        Me.GroupBox2.Location = New System.Drawing.Point(397, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(180, 197)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'ChUpload
        '
        Me.ChUpload.AutoSize = True
        Me.ChUpload.Location = New System.Drawing.Point(22, 161)
        Me.ChUpload.Name = "ChUpload"
        Me.ChUpload.Size = New System.Drawing.Size(60, 17)
        Me.ChUpload.TabIndex = 6
        Me.ChUpload.Text = "Upload"
        Me.ChUpload.UseVisualStyleBackColor = True
        '
        'ChReadDFT
        '
        Me.ChReadDFT.AutoSize = True
        Me.ChReadDFT.Location = New System.Drawing.Point(22, 118)
        Me.ChReadDFT.Name = "ChReadDFT"
        Me.ChReadDFT.Size = New System.Drawing.Size(76, 17)
        Me.ChReadDFT.TabIndex = 5
        Me.ChReadDFT.Text = "Read DFT"
        Me.ChReadDFT.UseVisualStyleBackColor = True
        '
        'ChGenerateSIU
        '
        Me.ChGenerateSIU.AutoSize = True
        Me.ChGenerateSIU.Location = New System.Drawing.Point(22, 75)
        Me.ChGenerateSIU.Name = "ChGenerateSIU"
        Me.ChGenerateSIU.Size = New System.Drawing.Size(91, 17)
        Me.ChGenerateSIU.TabIndex = 4
        Me.ChGenerateSIU.Text = "Generate SIU"
        Me.ChGenerateSIU.UseVisualStyleBackColor = True
        '
        'ChGenerateADT
        '
        Me.ChGenerateADT.AutoSize = True
        Me.ChGenerateADT.Location = New System.Drawing.Point(22, 29)
        Me.ChGenerateADT.Name = "ChGenerateADT"
        Me.ChGenerateADT.Size = New System.Drawing.Size(95, 17)
        Me.ChGenerateADT.TabIndex = 3
        Me.ChGenerateADT.Text = "Generate ADT"
        Me.ChGenerateADT.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 221)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(355, 17)
        Me.ProgressBar1.TabIndex = 3
        '
        'FrHL7Sync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(589, 254)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtStartSync)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrHL7Sync"
        Me.Text = "HL7 Sync"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
