<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrModifier
  Inherits bsFormRf

  'Форма переопределяет dispose для очистки списка компонентов.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Является обязательной для конструктора форм Windows Forms
  Private components As System.ComponentModel.IContainer

  Friend WithEvents BtInUse As RalmeVio.bsBtInUse
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents BtEdit As RalmeVio.bsBtEdit

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrModifier))
    Me.BtInUse = New RalmeVio.bsBtInUse
    Me.BtClose = New RalmeVio.bsBtClose
    Me.PcUgol = New System.Windows.Forms.PictureBox
    Me.BtAdd = New RalmeVio.bsBtAdd
    Me.BtDelete = New RalmeVio.bsBtDelete
    Me.BtEdit = New RalmeVio.bsBtEdit
    Me.BsGroupBox1 = New RalmeVio.BsGroupBox
    Me.Grid1 = New RalmeVio.bsGrid
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.BsGroupBox1.SuspendLayout()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'BtInUse
    '
    Me.BtInUse.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtInUse.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtInUse.Hint = ""
    Me.BtInUse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtInUse.Location = New System.Drawing.Point(288, 245)
    Me.BtInUse.Name = "BtInUse"
    Me.BtInUse.Size = New System.Drawing.Size(90, 25)
    Me.BtInUse.TabIndex = 4
    Me.BtInUse.Text = "&In Use"
    Me.BtInUse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtClose
    '
    Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtClose.Hint = ""
    Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtClose.Location = New System.Drawing.Point(430, 245)
    Me.BtClose.Name = "BtClose"
    Me.BtClose.Size = New System.Drawing.Size(90, 25)
    Me.BtClose.TabIndex = 4
    Me.BtClose.Text = "&Close"
    Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'PcUgol
    '
    Me.PcUgol.Location = New System.Drawing.Point(845, 525)
    Me.PcUgol.Name = "PcUgol"
    Me.PcUgol.Size = New System.Drawing.Size(16, 16)
    Me.PcUgol.TabIndex = 2
    Me.PcUgol.TabStop = False
    '
    'BtAdd
    '
    Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtAdd.Hint = ""
    Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtAdd.Location = New System.Drawing.Point(100, 245)
    Me.BtAdd.Name = "BtAdd"
    Me.BtAdd.Size = New System.Drawing.Size(90, 25)
    Me.BtAdd.TabIndex = 2
    Me.BtAdd.Text = "&Add"
    Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtDelete
    '
    Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtDelete.Hint = ""
    Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtDelete.Location = New System.Drawing.Point(195, 245)
    Me.BtDelete.Name = "BtDelete"
    Me.BtDelete.Size = New System.Drawing.Size(90, 25)
    Me.BtDelete.TabIndex = 3
    Me.BtDelete.Text = "&Delete"
    Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtEdit
    '
    Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtEdit.Hint = ""
    Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtEdit.Location = New System.Drawing.Point(5, 245)
    Me.BtEdit.Name = "BtEdit"
    Me.BtEdit.Size = New System.Drawing.Size(90, 25)
    Me.BtEdit.TabIndex = 1
    Me.BtEdit.Text = "&Edit"
    Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BsGroupBox1
    '
    Me.BsGroupBox1.Controls.Add(Me.Grid1)
    Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
    Me.BsGroupBox1.Name = "BsGroupBox1"
    Me.BsGroupBox1.Size = New System.Drawing.Size(508, 227)
    Me.BsGroupBox1.TabIndex = 5
    Me.BsGroupBox1.TabStop = False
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
    Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Grid1.IsReadOnly = False
    Me.Grid1.Location = New System.Drawing.Point(3, 16)
    Me.Grid1.MultiSelect = False
    Me.Grid1.Name = "Grid1"
    Me.Grid1.ReadOnly = True
    Me.Grid1.RowHeadersVisible = False
    Me.Grid1.RowTemplate.Height = 18
    Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.Grid1.ShowCellToolTips = False
    Me.Grid1.Size = New System.Drawing.Size(502, 208)
    Me.Grid1.TabIndex = 0
    '
    'FrModifier
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.BtClose
    Me.ClientSize = New System.Drawing.Size(530, 276)
    Me.Controls.Add(Me.BsGroupBox1)
    Me.Controls.Add(Me.BtInUse)
    Me.Controls.Add(Me.BtEdit)
    Me.Controls.Add(Me.BtDelete)
    Me.Controls.Add(Me.BtAdd)
    Me.Controls.Add(Me.BtClose)
    Me.Controls.Add(Me.PcUgol)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(390, 115)
    Me.Name = "FrModifier"
    Me.Text = "Modifier Data"
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
    Me.BsGroupBox1.ResumeLayout(False)
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
  Friend WithEvents Grid1 As RalmeVio.bsGrid

End Class
