<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrExtAPITest
    Inherits RalmeVio.bsFormRf

    Friend WithEvents Bx3 As System.Windows.Forms.GroupBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents BtCheckClaim As System.Windows.Forms.Button
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtAddClaim As System.Windows.Forms.Button
    Friend WithEvents BtAddPatient As System.Windows.Forms.Button
    Friend WithEvents BtAddPatientGetPAN As System.Windows.Forms.Button
    Friend WithEvents BtUpdatePatient As System.Windows.Forms.Button
    Friend WithEvents BtAddCredit As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Bx3 = New System.Windows.Forms.GroupBox()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.BtAddClaim = New System.Windows.Forms.Button()
        Me.BtCheckClaim = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.BtUpdatePatient = New System.Windows.Forms.Button()
        Me.BtAddPatientGetPAN = New System.Windows.Forms.Button()
        Me.BtAddPatient = New System.Windows.Forms.Button()
        Me.BtAddCredit = New System.Windows.Forms.Button()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bx3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Location = New System.Drawing.Point(10, 20)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(919, 402)
        Me.Grid1.TabIndex = 2
        '
        'Bx3
        '
        Me.Bx3.Controls.Add(Me.Grid1)
        Me.Bx3.Location = New System.Drawing.Point(12, 189)
        Me.Bx3.Name = "Bx3"
        Me.Bx3.Size = New System.Drawing.Size(935, 428)
        Me.Bx3.TabIndex = 1
        Me.Bx3.TabStop = False
        Me.Bx3.Text = " Results "
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(851, 623)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 2
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(935, 171)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tests"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(929, 152)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.BtAddCredit)
        Me.TabPage1.Controls.Add(Me.BtAddClaim)
        Me.TabPage1.Controls.Add(Me.BtCheckClaim)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(921, 126)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Claims"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'BtAddClaim
        '
        Me.BtAddClaim.Location = New System.Drawing.Point(6, 35)
        Me.BtAddClaim.Name = "BtAddClaim"
        Me.BtAddClaim.Size = New System.Drawing.Size(100, 23)
        Me.BtAddClaim.TabIndex = 63
        Me.BtAddClaim.Text = "Add Claim"
        Me.BtAddClaim.UseVisualStyleBackColor = True
        '
        'BtCheckClaim
        '
        Me.BtCheckClaim.Location = New System.Drawing.Point(6, 6)
        Me.BtCheckClaim.Name = "BtCheckClaim"
        Me.BtCheckClaim.Size = New System.Drawing.Size(100, 23)
        Me.BtCheckClaim.TabIndex = 62
        Me.BtCheckClaim.Text = "Check Claim"
        Me.BtCheckClaim.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.BtUpdatePatient)
        Me.TabPage2.Controls.Add(Me.BtAddPatientGetPAN)
        Me.TabPage2.Controls.Add(Me.BtAddPatient)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(921, 126)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Patients"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'BtUpdatePatient
        '
        Me.BtUpdatePatient.Location = New System.Drawing.Point(6, 64)
        Me.BtUpdatePatient.Name = "BtUpdatePatient"
        Me.BtUpdatePatient.Size = New System.Drawing.Size(129, 23)
        Me.BtUpdatePatient.TabIndex = 2
        Me.BtUpdatePatient.Text = "Update Patient"
        Me.BtUpdatePatient.UseVisualStyleBackColor = True
        '
        'BtAddPatientGetPAN
        '
        Me.BtAddPatientGetPAN.Location = New System.Drawing.Point(6, 35)
        Me.BtAddPatientGetPAN.Name = "BtAddPatientGetPAN"
        Me.BtAddPatientGetPAN.Size = New System.Drawing.Size(129, 23)
        Me.BtAddPatientGetPAN.TabIndex = 1
        Me.BtAddPatientGetPAN.Text = "Add Patient Get PAN"
        Me.BtAddPatientGetPAN.UseVisualStyleBackColor = True
        '
        'BtAddPatient
        '
        Me.BtAddPatient.Location = New System.Drawing.Point(6, 6)
        Me.BtAddPatient.Name = "BtAddPatient"
        Me.BtAddPatient.Size = New System.Drawing.Size(129, 23)
        Me.BtAddPatient.TabIndex = 0
        Me.BtAddPatient.Text = "Add Patient"
        Me.BtAddPatient.UseVisualStyleBackColor = True
        '
        'BtAddCredit
        '
        Me.BtAddCredit.Location = New System.Drawing.Point(112, 6)
        Me.BtAddCredit.Name = "Button1"
        Me.BtAddCredit.Size = New System.Drawing.Size(100, 23)
        Me.BtAddCredit.TabIndex = 64
        Me.BtAddCredit.Text = "Add Credit"
        Me.BtAddCredit.UseVisualStyleBackColor = True
        '
        'FrExtAPITest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(959, 649)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.Bx3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrExtAPITest"
        Me.Text = "ExtAPI Tests"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bx3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
