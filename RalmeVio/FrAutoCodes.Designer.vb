Partial Class FrAutoCodes
    Inherits RalmeVio.bsFormCloseOnly

    Friend WithEvents GridCMS_ICD9 As bsGrid
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtEdit As RalmeVio.bsBtEdit
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents BsTabControl1 As bsTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GridCMS_ICD10 As RalmeVio.bsGrid
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GridUB_ICD10 As RalmeVio.bsGrid

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAutoCodes))
        Me.GridCMS_ICD9 = New bsGrid()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.BsTabControl1 = New bsTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GridCMS_ICD10 = New RalmeVio.bsGrid()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GridUB_ICD10 = New RalmeVio.bsGrid()
        CType(Me.GridCMS_ICD9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.GridCMS_ICD10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.GridUB_ICD10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Location = New System.Drawing.Point(681, 444)
        '
        'GridCMS_ICD9
        '
        Me.GridCMS_ICD9.AllowUserToAddRows = False
        Me.GridCMS_ICD9.AllowUserToDeleteRows = False
        Me.GridCMS_ICD9.AllowUserToOrderColumns = True
        Me.GridCMS_ICD9.AllowUserToResizeRows = False
        Me.GridCMS_ICD9.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridCMS_ICD9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridCMS_ICD9.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCMS_ICD9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridCMS_ICD9.IsReadOnly = False
        Me.GridCMS_ICD9.Location = New System.Drawing.Point(3, 3)
        Me.GridCMS_ICD9.MultiSelect = False
        Me.GridCMS_ICD9.Name = "GridCMS_ICD9"
        Me.GridCMS_ICD9.ReadOnly = True
        Me.GridCMS_ICD9.RowHeadersVisible = False
        Me.GridCMS_ICD9.RowTemplate.Height = 18
        Me.GridCMS_ICD9.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridCMS_ICD9.ShowCellToolTips = False
        Me.GridCMS_ICD9.Size = New System.Drawing.Size(737, 391)
        Me.GridCMS_ICD9.TabIndex = 0
        '
        'BtAdd
        '
        Me.BtAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(12, 441)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 2
        Me.BtAdd.Text = "Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEdit
        '
        Me.BtEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(108, 441)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 3
        Me.BtEdit.Text = "Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(204, 441)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 4
        Me.BtDelete.Text = "Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsTabControl1
        '
        Me.BsTabControl1.Controls.Add(Me.TabPage1)
        Me.BsTabControl1.Controls.Add(Me.TabPage2)
        Me.BsTabControl1.Controls.Add(Me.TabPage3)
        Me.BsTabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.BsTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.BsTabControl1.Name = "BsTabControl1"
        Me.BsTabControl1.SelectedIndex = 0
        Me.BsTabControl1.Size = New System.Drawing.Size(751, 423)
        Me.BsTabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GridCMS_ICD9)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(743, 397)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "CMS ICD-9"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GridCMS_ICD10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(743, 397)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "CMS ICD-10"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GridCMS_ICD10
        '
        Me.GridCMS_ICD10.AllowUserToAddRows = False
        Me.GridCMS_ICD10.AllowUserToDeleteRows = False
        Me.GridCMS_ICD10.AllowUserToOrderColumns = True
        Me.GridCMS_ICD10.AllowUserToResizeRows = False
        Me.GridCMS_ICD10.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridCMS_ICD10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridCMS_ICD10.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCMS_ICD10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridCMS_ICD10.IsReadOnly = False
        Me.GridCMS_ICD10.Location = New System.Drawing.Point(3, 3)
        Me.GridCMS_ICD10.MultiSelect = False
        Me.GridCMS_ICD10.Name = "GridCMS_ICD10"
        Me.GridCMS_ICD10.ReadOnly = True
        Me.GridCMS_ICD10.RowHeadersVisible = False
        Me.GridCMS_ICD10.RowTemplate.Height = 18
        Me.GridCMS_ICD10.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridCMS_ICD10.ShowCellToolTips = False
        Me.GridCMS_ICD10.Size = New System.Drawing.Size(737, 391)
        Me.GridCMS_ICD10.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GridUB_ICD10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(743, 397)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "UB04 ICD-10"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GridUB_ICD10
        '
        Me.GridUB_ICD10.AllowUserToAddRows = False
        Me.GridUB_ICD10.AllowUserToDeleteRows = False
        Me.GridUB_ICD10.AllowUserToOrderColumns = True
        Me.GridUB_ICD10.AllowUserToResizeRows = False
        Me.GridUB_ICD10.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridUB_ICD10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridUB_ICD10.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridUB_ICD10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridUB_ICD10.IsReadOnly = False
        Me.GridUB_ICD10.Location = New System.Drawing.Point(3, 3)
        Me.GridUB_ICD10.MultiSelect = False
        Me.GridUB_ICD10.Name = "GridUB_ICD10"
        Me.GridUB_ICD10.ReadOnly = True
        Me.GridUB_ICD10.RowHeadersVisible = False
        Me.GridUB_ICD10.RowTemplate.Height = 18
        Me.GridUB_ICD10.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridUB_ICD10.ShowCellToolTips = False
        Me.GridUB_ICD10.Size = New System.Drawing.Size(737, 391)
        Me.GridUB_ICD10.TabIndex = 2
        '
        'FrAutoCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(776, 472)
        Me.Controls.Add(Me.BsTabControl1)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtAdd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrAutoCodes"
        Me.Text = "Visit Templates - formerly Auto Codes"
        Me.Controls.SetChildIndex(Me.BtClose, 0)
        Me.Controls.SetChildIndex(Me.BtAdd, 0)
        Me.Controls.SetChildIndex(Me.BtEdit, 0)
        Me.Controls.SetChildIndex(Me.BtDelete, 0)
        Me.Controls.SetChildIndex(Me.BsTabControl1, 0)
        CType(Me.GridCMS_ICD9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.GridCMS_ICD10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.GridUB_ICD10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
