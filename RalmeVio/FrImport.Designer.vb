Partial Class FrImport
    Inherits bsFormRf

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrImport))
        Me.wpImport = New RalmeVio.spWizardPages()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RbInsurances = New RalmeVio.BsRadioButton()
        Me.RbClaims = New RalmeVio.BsRadioButton()
        Me.RbPatients = New RalmeVio.BsRadioButton()
        Me.BtBrowse = New RalmeVio.BtZentevel()
        Me.TxFile = New RalmeVio.bsTextbox()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LstLog = New System.Windows.Forms.ListBox()
        Me.SpLineGor1 = New RalmeVio.spLineGor()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.SpLineGor2 = New RalmeVio.spLineGor()
        Me.BtNext = New RalmeVio.BtZentevel()
        Me.BtBack = New RalmeVio.BtZentevel()
        Me.BtCancel = New RalmeVio.BtZentevel()
        Me.BtFinish = New RalmeVio.BtZentevel()
        Me.BtSaveReport = New RalmeVio.BtZentevel()
        Me.wpImport.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'wpImport
        '
        Me.wpImport.Controls.Add(Me.TabPage1)
        Me.wpImport.Controls.Add(Me.TabPage2)
        Me.wpImport.Location = New System.Drawing.Point(-1, 60)
        Me.wpImport.Name = "wpImport"
        Me.wpImport.SelectedIndex = 0
        Me.wpImport.Size = New System.Drawing.Size(513, 242)
        Me.wpImport.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.BtBrowse)
        Me.TabPage1.Controls.Add(Me.TxFile)
        Me.TabPage1.Controls.Add(Me.BsLabel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(505, 216)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RbInsurances)
        Me.GroupBox1.Controls.Add(Me.RbClaims)
        Me.GroupBox1.Controls.Add(Me.RbPatients)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(490, 157)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Import Type"
        '
        'RbInsurances
        '
        Me.RbInsurances.AutoSize = True
        Me.RbInsurances.Enabled = False
        Me.RbInsurances.Location = New System.Drawing.Point(66, 34)
        Me.RbInsurances.Name = "RbInsurances"
        Me.RbInsurances.Size = New System.Drawing.Size(77, 17)
        Me.RbInsurances.TabIndex = 5
        Me.RbInsurances.TabStop = True
        Me.RbInsurances.Text = "Insurances"
        Me.RbInsurances.UseVisualStyleBackColor = True
        '
        'RbClaims
        '
        Me.RbClaims.AutoSize = True
        Me.RbClaims.Location = New System.Drawing.Point(66, 116)
        Me.RbClaims.Name = "RbClaims"
        Me.RbClaims.Size = New System.Drawing.Size(55, 17)
        Me.RbClaims.TabIndex = 7
        Me.RbClaims.TabStop = True
        Me.RbClaims.Text = "Claims"
        Me.RbClaims.UseVisualStyleBackColor = True
        '
        'RbPatients
        '
        Me.RbPatients.AutoSize = True
        Me.RbPatients.Location = New System.Drawing.Point(66, 75)
        Me.RbPatients.Name = "RbPatients"
        Me.RbPatients.Size = New System.Drawing.Size(63, 17)
        Me.RbPatients.TabIndex = 6
        Me.RbPatients.TabStop = True
        Me.RbPatients.Text = "Patients"
        Me.RbPatients.UseVisualStyleBackColor = True
        '
        'BtBrowse
        '
        Me.BtBrowse.BackColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.BtBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBrowse.Hint = ""
        Me.BtBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBrowse.Location = New System.Drawing.Point(405, 14)
        Me.BtBrowse.Name = "BtBrowse"
        Me.BtBrowse.Size = New System.Drawing.Size(90, 25)
        Me.BtBrowse.TabIndex = 3
        Me.BtBrowse.Text = "Browse"
        Me.BtBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxFile
        '
        Me.TxFile.IsGreenEmptyAlways = False
        Me.TxFile.IsMandatory = False
        Me.TxFile.Location = New System.Drawing.Point(75, 16)
        Me.TxFile.Name = "TxFile"
        Me.TxFile.Size = New System.Drawing.Size(324, 20)
        Me.TxFile.TabIndex = 2
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(10, 20)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(59, 13)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "Select File "
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabPage2.Controls.Add(Me.ProgressBar1)
        Me.TabPage2.Controls.Add(Me.LstLog)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(505, 216)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 6)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(493, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'LstLog
        '
        Me.LstLog.FormattingEnabled = True
        Me.LstLog.Location = New System.Drawing.Point(6, 32)
        Me.LstLog.Name = "LstLog"
        Me.LstLog.Size = New System.Drawing.Size(493, 199)
        Me.LstLog.TabIndex = 0
        '
        'SpLineGor1
        '
        Me.SpLineGor1.Location = New System.Drawing.Point(-1, 44)
        Me.SpLineGor1.Name = "SpLineGor1"
        Me.SpLineGor1.Size = New System.Drawing.Size(513, 10)
        Me.SpLineGor1.TabIndex = 1
        '
        'BsLabel1
        '
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(12, 9)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(482, 32)
        Me.BsLabel1.TabIndex = 2
        Me.BsLabel1.Text = "Please select a file and Import type then click next to proceed"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpLineGor2
        '
        Me.SpLineGor2.Location = New System.Drawing.Point(-1, 307)
        Me.SpLineGor2.Name = "SpLineGor2"
        Me.SpLineGor2.Size = New System.Drawing.Size(513, 5)
        Me.SpLineGor2.TabIndex = 3
        '
        'BtNext
        '
        Me.BtNext.BackColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.BtNext.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNext.Hint = ""
        Me.BtNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNext.Location = New System.Drawing.Point(278, 318)
        Me.BtNext.Name = "BtNext"
        Me.BtNext.Size = New System.Drawing.Size(90, 25)
        Me.BtNext.TabIndex = 5
        Me.BtNext.Text = "Next >"
        Me.BtNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtBack
        '
        Me.BtBack.BackColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.BtBack.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBack.Enabled = False
        Me.BtBack.Hint = ""
        Me.BtBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBack.Location = New System.Drawing.Point(182, 318)
        Me.BtBack.Name = "BtBack"
        Me.BtBack.Size = New System.Drawing.Size(90, 25)
        Me.BtBack.TabIndex = 6
        Me.BtBack.Text = "< Back"
        Me.BtBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(394, 318)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 7
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtFinish
        '
        Me.BtFinish.BackColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.BtFinish.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFinish.Hint = ""
        Me.BtFinish.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFinish.Location = New System.Drawing.Point(278, 318)
        Me.BtFinish.Name = "BtFinish"
        Me.BtFinish.Size = New System.Drawing.Size(90, 25)
        Me.BtFinish.TabIndex = 8
        Me.BtFinish.Text = "Finish"
        Me.BtFinish.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSaveReport
        '
        Me.BtSaveReport.BackColor = System.Drawing.Color.FromArgb(0, 255, 255, 255)
        Me.BtSaveReport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveReport.Enabled = False
        Me.BtSaveReport.Hint = ""
        Me.BtSaveReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveReport.Location = New System.Drawing.Point(12, 318)
        Me.BtSaveReport.Name = "BtSaveReport"
        Me.BtSaveReport.Size = New System.Drawing.Size(90, 25)
        Me.BtSaveReport.TabIndex = 9
        Me.BtSaveReport.Text = "Save Report"
        Me.BtSaveReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtSaveReport.Visible = False
        '
        'FrImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(510, 349)
        Me.Controls.Add(Me.BtSaveReport)
        Me.Controls.Add(Me.BtFinish)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtBack)
        Me.Controls.Add(Me.BtNext)
        Me.Controls.Add(Me.SpLineGor2)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.SpLineGor1)
        Me.Controls.Add(Me.wpImport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrImport"
        Me.Text = "CSV Import Wizard"
        Me.wpImport.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SpLineGor1 As RalmeVio.spLineGor
    Friend WithEvents wpImport As RalmeVio.spWizardPages
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents SpLineGor2 As RalmeVio.spLineGor
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents BtBrowse As RalmeVio.BtZentevel
    Friend WithEvents TxFile As RalmeVio.bsTextbox
    Friend WithEvents RbClaims As RalmeVio.BsRadioButton
    Friend WithEvents RbPatients As RalmeVio.BsRadioButton
    Friend WithEvents RbInsurances As RalmeVio.BsRadioButton
    Friend WithEvents BtNext As RalmeVio.BtZentevel
    Friend WithEvents BtBack As RalmeVio.BtZentevel
    Friend WithEvents BtCancel As RalmeVio.BtZentevel
    Friend WithEvents BtFinish As RalmeVio.BtZentevel
    Friend WithEvents LstLog As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents BtSaveReport As RalmeVio.BtZentevel
End Class
