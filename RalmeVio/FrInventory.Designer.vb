<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInventory
    Inherits bsForm

    Friend WithEvents TpCategory As System.Windows.Forms.TabPage
    Friend WithEvents TpVendors As System.Windows.Forms.TabPage
    Friend WithEvents InventoryTreeView As System.Windows.Forms.TreeView
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtAdd As bsBtAdd
    Friend WithEvents BtEdit As bsBtEdit
    Friend WithEvents BtDelete As bsBtDelete
    Friend WithEvents TabControlInventroy As bsTabControl

    Private Sub InitializeComponent()
        Me.TabControlInventroy = New RalmeVio.bsTabControl()
        Me.TpCategory = New System.Windows.Forms.TabPage()
        Me.InventoryTreeView = New System.Windows.Forms.TreeView()
        Me.TpVendors = New System.Windows.Forms.TabPage()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.TabControlInventroy.SuspendLayout()
        Me.TpCategory.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlInventroy
        '
        Me.TabControlInventroy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlInventroy.Controls.Add(Me.TpCategory)
        Me.TabControlInventroy.Controls.Add(Me.TpVendors)
        Me.TabControlInventroy.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControlInventroy.Location = New System.Drawing.Point(12, 12)
        Me.TabControlInventroy.Name = "TabControlInventroy"
        Me.TabControlInventroy.SelectedIndex = 0
        Me.TabControlInventroy.Size = New System.Drawing.Size(404, 332)
        Me.TabControlInventroy.TabIndex = 0
        '
        'TpCategory
        '
        Me.TpCategory.Controls.Add(Me.InventoryTreeView)
        Me.TpCategory.Location = New System.Drawing.Point(4, 22)
        Me.TpCategory.Name = "TpCategory"
        Me.TpCategory.Padding = New System.Windows.Forms.Padding(3)
        Me.TpCategory.Size = New System.Drawing.Size(396, 306)
        Me.TpCategory.TabIndex = 0
        Me.TpCategory.Text = "Categories && Items Tree"
        Me.TpCategory.UseVisualStyleBackColor = True
        '
        'InventoryTreeView
        '
        Me.InventoryTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InventoryTreeView.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InventoryTreeView.HideSelection = False
        Me.InventoryTreeView.Location = New System.Drawing.Point(3, 3)
        Me.InventoryTreeView.Name = "InventoryTreeView"
        Me.InventoryTreeView.Size = New System.Drawing.Size(390, 300)
        Me.InventoryTreeView.TabIndex = 0
        '
        'TpVendors
        '
        Me.TpVendors.Location = New System.Drawing.Point(4, 22)
        Me.TpVendors.Name = "TpVendors"
        Me.TpVendors.Size = New System.Drawing.Size(396, 306)
        Me.TpVendors.TabIndex = 2
        Me.TpVendors.Text = "Vendors"
        Me.TpVendors.UseVisualStyleBackColor = True
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(328, 350)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 1
        Me.BtClose.Text = "Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(12, 350)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 2
        Me.BtAdd.Text = "Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(108, 350)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 3
        Me.BtEdit.Text = "Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(204, 350)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 4
        Me.BtDelete.Text = "Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrInventory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(430, 387)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.TabControlInventroy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrInventory"
        Me.TabControlInventroy.ResumeLayout(False)
        Me.TpCategory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
