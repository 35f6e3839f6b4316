Partial Class FrExport
    Inherits bsFormOkCancel

    Friend WithEvents CmExportType As ComboBox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents Grid1 As DataGridView
    Friend WithEvents colSelect As DataGridViewCheckBoxColumn
    Friend WithEvents colOldName As DataGridViewTextBoxColumn
    Friend WithEvents colNewName As DataGridViewTextBoxColumn

    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.colSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colOldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNewName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.CmExportType = New System.Windows.Forms.ComboBox()
        Me.BsGroupBox1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(333, 345)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(238, 345)
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Grid1)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.CmExportType)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(403, 325)
        Me.BsGroupBox1.TabIndex = 9
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Export"
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colOldName, Me.colNewName})
        Me.Grid1.Location = New System.Drawing.Point(9, 55)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid1.Size = New System.Drawing.Size(386, 264)
        Me.Grid1.TabIndex = 3
        '
        'colSelect
        '
        Me.colSelect.DataPropertyName = "SELECT"
        Me.colSelect.HeaderText = "Select"
        Me.colSelect.Name = "colSelect"
        Me.colSelect.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSelect.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSelect.Width = 50
        '
        'colOldName
        '
        Me.colOldName.DataPropertyName = "OLDNAME"
        Me.colOldName.HeaderText = "Default Name"
        Me.colOldName.Name = "colOldName"
        Me.colOldName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colOldName.Width = 150
        '
        'colNewName
        '
        Me.colNewName.DataPropertyName = "NEWNAME"
        Me.colNewName.HeaderText = "New Name"
        Me.colNewName.Name = "colNewName"
        Me.colNewName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colNewName.Width = 150
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(6, 31)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(105, 13)
        Me.BsLabel1.TabIndex = 2
        Me.BsLabel1.Text = "Select Item to Export"
        '
        'CmExportType
        '
        Me.CmExportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmExportType.FormattingEnabled = True
        Me.CmExportType.Items.AddRange(New Object() {"Patients", "Insurances", "Providers", "Referring"})
        Me.CmExportType.Location = New System.Drawing.Point(117, 28)
        Me.CmExportType.Name = "CmExportType"
        Me.CmExportType.Size = New System.Drawing.Size(128, 21)
        Me.CmExportType.TabIndex = 0
        '
        'FrExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(428, 373)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Name = "FrExport"
        Me.Text = "Export Tool"
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
