<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSuperBill
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSuperBill))
        Me.BtOk = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtClose()
        Me.RbProviderInfo = New RalmeVio.BsRadioButton()
        Me.RbCompanyInfo = New RalmeVio.BsRadioButton()
        Me.ChIsNewPatient = New System.Windows.Forms.CheckBox()
        Me.LbOnly15Select = New System.Windows.Forms.Label()
        Me.ChIsPatientBalanceDue = New System.Windows.Forms.CheckBox()
        Me.RbIsPrintLastVisit = New RalmeVio.BsRadioButton()
        Me.RbIsPrintAllPriorVisits = New RalmeVio.BsRadioButton()
        Me.Grid1 = New RalmeVio.bsGrid()
        Me.Grid2 = New RalmeVio.bsGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxSelected = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.ChVisits = New RalmeVio.BsCheckBox()
        Me.ChIsInsuranceBalance = New System.Windows.Forms.CheckBox()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox3 = New RalmeVio.BsGroupBox()
        Me.RbGroups = New System.Windows.Forms.RadioButton()
        Me.RbICD10 = New System.Windows.Forms.RadioButton()
        Me.RbLastVisit = New System.Windows.Forms.RadioButton()
        Me.BsGroupBox4 = New RalmeVio.BsGroupBox()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.BsGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(397, 522)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 91
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(487, 522)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Close"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RbProviderInfo
        '
        Me.RbProviderInfo.AutoCheck = False
        Me.RbProviderInfo.AutoSize = True
        Me.RbProviderInfo.Location = New System.Drawing.Point(6, 19)
        Me.RbProviderInfo.Name = "RbProviderInfo"
        Me.RbProviderInfo.Size = New System.Drawing.Size(85, 17)
        Me.RbProviderInfo.TabIndex = 1
        Me.RbProviderInfo.TabStop = True
        Me.RbProviderInfo.Text = "Provider Info"
        Me.RbProviderInfo.UseVisualStyleBackColor = True
        '
        'RbCompanyInfo
        '
        Me.RbCompanyInfo.AutoCheck = False
        Me.RbCompanyInfo.AutoSize = True
        Me.RbCompanyInfo.Location = New System.Drawing.Point(106, 19)
        Me.RbCompanyInfo.Name = "RbCompanyInfo"
        Me.RbCompanyInfo.Size = New System.Drawing.Size(90, 17)
        Me.RbCompanyInfo.TabIndex = 2
        Me.RbCompanyInfo.TabStop = True
        Me.RbCompanyInfo.Text = "Company Info"
        Me.RbCompanyInfo.UseVisualStyleBackColor = True
        '
        'ChIsNewPatient
        '
        Me.ChIsNewPatient.AutoSize = True
        Me.ChIsNewPatient.Location = New System.Drawing.Point(7, 19)
        Me.ChIsNewPatient.Name = "ChIsNewPatient"
        Me.ChIsNewPatient.Size = New System.Drawing.Size(84, 17)
        Me.ChIsNewPatient.TabIndex = 11
        Me.ChIsNewPatient.Text = "New Patient"
        Me.ChIsNewPatient.UseVisualStyleBackColor = True
        '
        'LbOnly15Select
        '
        Me.LbOnly15Select.AutoSize = True
        Me.LbOnly15Select.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbOnly15Select.Location = New System.Drawing.Point(402, 17)
        Me.LbOnly15Select.Name = "LbOnly15Select"
        Me.LbOnly15Select.Size = New System.Drawing.Size(152, 13)
        Me.LbOnly15Select.TabIndex = 0
        Me.LbOnly15Select.Text = "Can only Select 15 codes"
        '
        'ChIsPatientBalanceDue
        '
        Me.ChIsPatientBalanceDue.AutoSize = True
        Me.ChIsPatientBalanceDue.Location = New System.Drawing.Point(12, 68)
        Me.ChIsPatientBalanceDue.Name = "ChIsPatientBalanceDue"
        Me.ChIsPatientBalanceDue.Size = New System.Drawing.Size(148, 17)
        Me.ChIsPatientBalanceDue.TabIndex = 33
        Me.ChIsPatientBalanceDue.Text = "Print Patient Balance Due"
        Me.ChIsPatientBalanceDue.UseVisualStyleBackColor = True
        '
        'RbIsPrintLastVisit
        '
        Me.RbIsPrintLastVisit.AutoCheck = False
        Me.RbIsPrintLastVisit.AutoSize = True
        Me.RbIsPrintLastVisit.Location = New System.Drawing.Point(25, 42)
        Me.RbIsPrintLastVisit.Name = "RbIsPrintLastVisit"
        Me.RbIsPrintLastVisit.Size = New System.Drawing.Size(91, 17)
        Me.RbIsPrintLastVisit.TabIndex = 31
        Me.RbIsPrintLastVisit.TabStop = True
        Me.RbIsPrintLastVisit.Text = "Print Last Visit"
        Me.RbIsPrintLastVisit.UseVisualStyleBackColor = True
        '
        'RbIsPrintAllPriorVisits
        '
        Me.RbIsPrintAllPriorVisits.AutoCheck = False
        Me.RbIsPrintAllPriorVisits.AutoSize = True
        Me.RbIsPrintAllPriorVisits.Location = New System.Drawing.Point(130, 42)
        Me.RbIsPrintAllPriorVisits.Name = "RbIsPrintAllPriorVisits"
        Me.RbIsPrintAllPriorVisits.Size = New System.Drawing.Size(111, 17)
        Me.RbIsPrintAllPriorVisits.TabIndex = 32
        Me.RbIsPrintAllPriorVisits.TabStop = True
        Me.RbIsPrintAllPriorVisits.Text = "Print All Prior Visits"
        Me.RbIsPrintAllPriorVisits.UseVisualStyleBackColor = True
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToOrderColumns = True
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.IsReadOnly = False
        Me.Grid1.Location = New System.Drawing.Point(7, 37)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.RowTemplate.Height = 18
        Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid1.ShowCellToolTips = False
        Me.Grid1.Size = New System.Drawing.Size(320, 210)
        Me.Grid1.TabIndex = 24
        '
        'Grid2
        '
        Me.Grid2.AllowUserToAddRows = False
        Me.Grid2.AllowUserToDeleteRows = False
        Me.Grid2.AllowUserToOrderColumns = True
        Me.Grid2.AllowUserToResizeRows = False
        Me.Grid2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid2.IsReadOnly = False
        Me.Grid2.Location = New System.Drawing.Point(337, 37)
        Me.Grid2.MultiSelect = False
        Me.Grid2.Name = "Grid2"
        Me.Grid2.ReadOnly = True
        Me.Grid2.RowHeadersVisible = False
        Me.Grid2.RowTemplate.Height = 18
        Me.Grid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid2.ShowCellToolTips = False
        Me.Grid2.Size = New System.Drawing.Size(220, 210)
        Me.Grid2.TabIndex = 93
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 257)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(328, 13)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "To select Multiple codes, hold the Ctrl key as you click on the codes"
        '
        'TxSelected
        '
        Me.TxSelected.ExcludeMaskFromValue = False
        Me.TxSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxSelected.InputMask = "####0"
        Me.TxSelected.Location = New System.Drawing.Point(497, 252)
        Me.TxSelected.MaxLength = 4
        Me.TxSelected.Name = "TxSelected"
        Me.TxSelected.ReadOnly = True
        Me.TxSelected.Size = New System.Drawing.Size(60, 20)
        Me.TxSelected.TabIndex = 0
        Me.TxSelected.TabStop = False
        Me.TxSelected.Text = "    0"
        Me.TxSelected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxSelected.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'ChVisits
        '
        Me.ChVisits.AutoSize = True
        Me.ChVisits.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ChVisits.Location = New System.Drawing.Point(12, 19)
        Me.ChVisits.Name = "ChVisits"
        Me.ChVisits.Size = New System.Drawing.Size(56, 17)
        Me.ChVisits.TabIndex = 97
        Me.ChVisits.Text = "Visits"
        Me.ChVisits.UseVisualStyleBackColor = True
        '
        'ChIsInsuranceBalance
        '
        Me.ChIsInsuranceBalance.AutoSize = True
        Me.ChIsInsuranceBalance.Location = New System.Drawing.Point(198, 68)
        Me.ChIsInsuranceBalance.Name = "ChIsInsuranceBalance"
        Me.ChIsInsuranceBalance.Size = New System.Drawing.Size(162, 17)
        Me.ChIsInsuranceBalance.TabIndex = 98
        Me.ChIsInsuranceBalance.Text = "Print Insurance Balance Due"
        Me.ChIsInsuranceBalance.UseVisualStyleBackColor = True
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.RbProviderInfo)
        Me.BsGroupBox1.Controls.Add(Me.RbCompanyInfo)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(565, 51)
        Me.BsGroupBox1.TabIndex = 100
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Header"
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.ChIsNewPatient)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 73)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(565, 50)
        Me.BsGroupBox2.TabIndex = 101
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "Patients"
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.RbGroups)
        Me.BsGroupBox3.Controls.Add(Me.TxSelected)
        Me.BsGroupBox3.Controls.Add(Me.LbOnly15Select)
        Me.BsGroupBox3.Controls.Add(Me.RbICD10)
        Me.BsGroupBox3.Controls.Add(Me.Grid1)
        Me.BsGroupBox3.Controls.Add(Me.RbLastVisit)
        Me.BsGroupBox3.Controls.Add(Me.Grid2)
        Me.BsGroupBox3.Controls.Add(Me.Label2)
        Me.BsGroupBox3.Location = New System.Drawing.Point(12, 130)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(565, 279)
        Me.BsGroupBox3.TabIndex = 102
        Me.BsGroupBox3.TabStop = False
        Me.BsGroupBox3.Text = "Diagnosis and Procedures"
        '
        'RbGroups
        '
        Me.RbGroups.AutoSize = True
        Me.RbGroups.Location = New System.Drawing.Point(143, 15)
        Me.RbGroups.Name = "RbGroups"
        Me.RbGroups.Size = New System.Drawing.Size(59, 17)
        Me.RbGroups.TabIndex = 107
        Me.RbGroups.TabStop = True
        Me.RbGroups.Text = "Groups"
        Me.RbGroups.UseVisualStyleBackColor = True
        '
        'RbICD10
        '
        Me.RbICD10.AutoSize = True
        Me.RbICD10.Location = New System.Drawing.Point(79, 15)
        Me.RbICD10.Name = "RbICD10"
        Me.RbICD10.Size = New System.Drawing.Size(58, 17)
        Me.RbICD10.TabIndex = 105
        Me.RbICD10.TabStop = True
        Me.RbICD10.Text = "ICD-10"
        Me.RbICD10.UseVisualStyleBackColor = True
        '
        'RbLastVisit
        '
        Me.RbLastVisit.AutoSize = True
        Me.RbLastVisit.Location = New System.Drawing.Point(7, 15)
        Me.RbLastVisit.Name = "RbLastVisit"
        Me.RbLastVisit.Size = New System.Drawing.Size(66, 17)
        Me.RbLastVisit.TabIndex = 104
        Me.RbLastVisit.TabStop = True
        Me.RbLastVisit.Text = "Last visit"
        Me.RbLastVisit.UseVisualStyleBackColor = True
        '
        'BsGroupBox4
        '
        Me.BsGroupBox4.Controls.Add(Me.RbIsPrintLastVisit)
        Me.BsGroupBox4.Controls.Add(Me.ChIsPatientBalanceDue)
        Me.BsGroupBox4.Controls.Add(Me.RbIsPrintAllPriorVisits)
        Me.BsGroupBox4.Controls.Add(Me.ChVisits)
        Me.BsGroupBox4.Controls.Add(Me.ChIsInsuranceBalance)
        Me.BsGroupBox4.Location = New System.Drawing.Point(12, 416)
        Me.BsGroupBox4.Name = "BsGroupBox4"
        Me.BsGroupBox4.Size = New System.Drawing.Size(565, 100)
        Me.BsGroupBox4.TabIndex = 103
        Me.BsGroupBox4.TabStop = False
        Me.BsGroupBox4.Text = "Options"
        '
        'FrSuperBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(591, 560)
        Me.Controls.Add(Me.BsGroupBox4)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrSuperBill"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.BsGroupBox4.ResumeLayout(False)
        Me.BsGroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents BtCancel As bsBtClose
    Friend WithEvents RbProviderInfo As BsRadioButton
    Friend WithEvents RbCompanyInfo As BsRadioButton
    Friend WithEvents ChIsNewPatient As System.Windows.Forms.CheckBox
    Friend WithEvents LbOnly15Select As System.Windows.Forms.Label
    Friend WithEvents ChIsPatientBalanceDue As System.Windows.Forms.CheckBox
    Friend WithEvents RbIsPrintLastVisit As BsRadioButton
    Friend WithEvents RbIsPrintAllPriorVisits As BsRadioButton
    Friend WithEvents Grid1 As bsGrid
    Friend WithEvents Grid2 As bsGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxSelected As bsMask.bsDecimalTextBox
    Friend WithEvents ChVisits As BsCheckBox
    Friend WithEvents ChIsInsuranceBalance As System.Windows.Forms.CheckBox
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents BsGroupBox4 As BsGroupBox
    Friend WithEvents RbGroups As RadioButton
    Friend WithEvents RbICD10 As RadioButton
    Friend WithEvents RbLastVisit As RadioButton
End Class
