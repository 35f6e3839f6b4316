Partial Class FrRptUB04ServiceLines
    Inherits bsForm

    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents TxDateTo As bsMask.bsDateTextBox
    Friend WithEvents TxDateFrom As bsMask.bsDateTextBox
    Friend WithEvents RbFileDate As BsRadioButton
    Friend WithEvents RbDateOfService As BsRadioButton
    Friend WithEvents BtOK As bsBtOk
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptUB04ServiceLines))
        Me.BtOK = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxDateTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxDateFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.RbFileDate = New RalmeVio.BsRadioButton()
        Me.RbDateOfService = New RalmeVio.BsRadioButton()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(45, 172)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 0
        Me.BtOK.Text = "&OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(141, 172)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 1
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.TxDateTo)
        Me.BsGroupBox1.Controls.Add(Me.TxDateFrom)
        Me.BsGroupBox1.Controls.Add(Me.RbFileDate)
        Me.BsGroupBox1.Controls.Add(Me.RbDateOfService)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(219, 154)
        Me.BsGroupBox1.TabIndex = 2
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Sort By"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(106, 111)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(20, 13)
        Me.BsLabel1.TabIndex = 5
        Me.BsLabel1.Text = "To"
        '
        'TxDateTo
        '
        Me.TxDateTo.ExcludeMaskFromValue = False
        Me.TxDateTo.IsGreenEmptyAlways = False
        Me.TxDateTo.IsMandatory = False
        Me.TxDateTo.Location = New System.Drawing.Point(129, 108)
        Me.TxDateTo.Name = "TxDateTo"
        Me.TxDateTo.Size = New System.Drawing.Size(76, 20)
        Me.TxDateTo.TabIndex = 4
        Me.TxDateTo.Text = "  /  /    "
        Me.TxDateTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxDateFrom
        '
        Me.TxDateFrom.ExcludeMaskFromValue = False
        Me.TxDateFrom.IsGreenEmptyAlways = False
        Me.TxDateFrom.IsMandatory = False
        Me.TxDateFrom.Location = New System.Drawing.Point(24, 108)
        Me.TxDateFrom.Name = "TxDateFrom"
        Me.TxDateFrom.Size = New System.Drawing.Size(76, 20)
        Me.TxDateFrom.TabIndex = 3
        Me.TxDateFrom.Text = "  /  /    "
        Me.TxDateFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'RbFileDate
        '
        Me.RbFileDate.AutoSize = True
        Me.RbFileDate.Location = New System.Drawing.Point(24, 72)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(67, 17)
        Me.RbFileDate.TabIndex = 1
        Me.RbFileDate.Text = "File Date"
        Me.RbFileDate.UseVisualStyleBackColor = True
        '
        'RbDateOfService
        '
        Me.RbDateOfService.AutoSize = True
        Me.RbDateOfService.Checked = True
        Me.RbDateOfService.Location = New System.Drawing.Point(24, 40)
        Me.RbDateOfService.Name = "RbDateOfService"
        Me.RbDateOfService.Size = New System.Drawing.Size(99, 17)
        Me.RbDateOfService.TabIndex = 0
        Me.RbDateOfService.TabStop = True
        Me.RbDateOfService.Text = "Date of Service"
        Me.RbDateOfService.UseVisualStyleBackColor = True
        '
        'FrRptUB04ServiceLines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(242, 208)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRptUB04ServiceLines"
        Me.Text = "UB-04 Report"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
