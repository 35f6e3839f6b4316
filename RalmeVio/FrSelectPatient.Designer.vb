Partial Class FrSelectPatient
    Inherits bsFormOkCancel

    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtFind = New bsBtFind()
        Me.Grid1 = New bsGrid()
        Me.TxSearch = New bsTextbox()
        Me.LbRecNumber = New BsLabel()
        Me.BtNewCMS1500 = New BtZentevel()
        Me.BtNewWorkersComp = New BtZentevel()
        Me.BtNewUB04 = New BtZentevel()
        Me.BtAddPatient = New BtZentevel()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(427, 319)
        Me.BtCancel.TabIndex = 2
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(332, 319)
        Me.BtOK.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtFind)
        Me.GroupBox1.Controls.Add(Me.Grid1)
        Me.GroupBox1.Controls.Add(Me.TxSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 301)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Enter Patient PAN, Last Name, or First Name"
        '
        'BtFind
        '
        Me.BtFind.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtFind.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind.Hint = ""
        Me.BtFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind.Location = New System.Drawing.Point(335, 14)
        Me.BtFind.Name = "BtFind"
        Me.BtFind.Size = New System.Drawing.Size(90, 25)
        Me.BtFind.TabIndex = 1
        Me.BtFind.Text = "Find"
        Me.BtFind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Grid1.Location = New System.Drawing.Point(6, 45)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.RowTemplate.Height = 18
        Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid1.ShowCellToolTips = False
        Me.Grid1.Size = New System.Drawing.Size(486, 250)
        Me.Grid1.TabIndex = 2
        '
        'TxSearch
        '
        Me.TxSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSearch.IsGreenEmptyAlways = False
        Me.TxSearch.IsMandatory = False
        Me.TxSearch.Location = New System.Drawing.Point(6, 14)
        Me.TxSearch.Name = "TxSearch"
        Me.TxSearch.Size = New System.Drawing.Size(323, 26)
        Me.TxSearch.TabIndex = 0
        '
        'LbRecNumber
        '
        Me.LbRecNumber.Location = New System.Drawing.Point(15, 319)
        Me.LbRecNumber.Name = "LbRecNumber"
        Me.LbRecNumber.Size = New System.Drawing.Size(311, 25)
        Me.LbRecNumber.TabIndex = 4
        Me.LbRecNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtNewCMS1500
        '
        Me.BtNewCMS1500.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtNewCMS1500.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtNewCMS1500.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNewCMS1500.Hint = ""
        Me.BtNewCMS1500.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNewCMS1500.Location = New System.Drawing.Point(160, 319)
        Me.BtNewCMS1500.Name = "BtNewCMS1500"
        Me.BtNewCMS1500.Size = New System.Drawing.Size(105, 25)
        Me.BtNewCMS1500.TabIndex = 5
        Me.BtNewCMS1500.Text = "New CMS-1500"
        Me.BtNewCMS1500.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtNewWorkersComp
        '
        Me.BtNewWorkersComp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtNewWorkersComp.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtNewWorkersComp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNewWorkersComp.Hint = ""
        Me.BtNewWorkersComp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNewWorkersComp.Location = New System.Drawing.Point(271, 319)
        Me.BtNewWorkersComp.Name = "BtNewWorkersComp"
        Me.BtNewWorkersComp.Size = New System.Drawing.Size(124, 25)
        Me.BtNewWorkersComp.TabIndex = 6
        Me.BtNewWorkersComp.Text = "New Workers' Comp"
        Me.BtNewWorkersComp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtNewUB04
        '
        Me.BtNewUB04.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtNewUB04.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtNewUB04.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNewUB04.Hint = ""
        Me.BtNewUB04.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNewUB04.Location = New System.Drawing.Point(401, 319)
        Me.BtNewUB04.Name = "BtNewUB04"
        Me.BtNewUB04.Size = New System.Drawing.Size(90, 25)
        Me.BtNewUB04.TabIndex = 7
        Me.BtNewUB04.Text = "New UB-04"
        Me.BtNewUB04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAddPatient
        '
        Me.BtAddPatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtAddPatient.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtAddPatient.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAddPatient.Hint = ""
        Me.BtAddPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAddPatient.Location = New System.Drawing.Point(160, 319)
        Me.BtAddPatient.Name = "BtAddPatient"
        Me.BtAddPatient.Size = New System.Drawing.Size(118, 25)
        Me.BtAddPatient.TabIndex = 8
        Me.BtAddPatient.Text = "Add New Patient"
        Me.BtAddPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrSelectPatient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(522, 347)
        Me.Controls.Add(Me.BtNewUB04)
        Me.Controls.Add(Me.BtNewWorkersComp)
        Me.Controls.Add(Me.BtNewCMS1500)
        Me.Controls.Add(Me.BtAddPatient)
        Me.Controls.Add(Me.LbRecNumber)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = True
        Me.MinimizeBox = False
        Me.Name = "FrSelectPatient"
        Me.Text = "Find & Select a patient"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.LbRecNumber, 0)
        Me.Controls.SetChildIndex(Me.BtNewCMS1500, 0)
        Me.Controls.SetChildIndex(Me.BtNewWorkersComp, 0)
        Me.Controls.SetChildIndex(Me.BtNewUB04, 0)
        Me.Controls.SetChildIndex(Me.BtAddPatient, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TxSearch As bsTextbox
    Friend WithEvents Grid1 As bsGrid
    Friend WithEvents BtFind As bsBtFind
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents LbRecNumber As BsLabel
    Friend WithEvents BtNewCMS1500 As BtZentevel
    Friend WithEvents BtNewWorkersComp As BtZentevel
    Friend WithEvents BtNewUB04 As BtZentevel
    Friend WithEvents BtAddPatient As BtZentevel
End Class
