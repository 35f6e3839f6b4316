Partial Class FrMedicare
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BtInUse As RalmeVio.bsBtInUse
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents BtEdit As RalmeVio.bsBtEdit
    Friend WithEvents BxGrid As RalmeVio.spBox
    Friend WithEvents Grid1 As RalmeVio.bsDataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMedicare))
    Me.BtInUse = New RalmeVio.bsBtInUse()
    Me.BtClose = New RalmeVio.bsBtClose()
    Me.PcUgol = New System.Windows.Forms.PictureBox()
    Me.BtAdd = New RalmeVio.bsBtAdd()
    Me.BtDelete = New RalmeVio.bsBtDelete()
    Me.BtEdit = New RalmeVio.bsBtEdit()
    Me.BxGrid = New RalmeVio.spBox()
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
    Me.Grid1 = New RalmeVio.bsDataGrid()
    Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'BtInUse
    '
    Me.BtInUse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtInUse.Location = New System.Drawing.Point(288, 245)
    Me.BtInUse.Name = "BtInUse"
    Me.BtInUse.Size = New System.Drawing.Size(90, 25)
    Me.BtInUse.TabIndex = 4
    Me.BtInUse.Text = "&In Use"
    '
    'BtClose
    '
    Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtClose.Location = New System.Drawing.Point(430, 245)
    Me.BtClose.Name = "BtClose"
    Me.BtClose.Size = New System.Drawing.Size(90, 25)
    Me.BtClose.TabIndex = 4
    Me.BtClose.Text = "&Close"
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
    Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtAdd.Location = New System.Drawing.Point(100, 245)
    Me.BtAdd.Name = "BtAdd"
    Me.BtAdd.Size = New System.Drawing.Size(90, 25)
    Me.BtAdd.TabIndex = 2
    Me.BtAdd.Text = "&Add"
    '
    'BtDelete
    '
    Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtDelete.Location = New System.Drawing.Point(195, 245)
    Me.BtDelete.Name = "BtDelete"
    Me.BtDelete.Size = New System.Drawing.Size(90, 25)
    Me.BtDelete.TabIndex = 3
    Me.BtDelete.Text = "&Delete"
    '
    'BtEdit
    '
    Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtEdit.Location = New System.Drawing.Point(5, 245)
    Me.BtEdit.Name = "BtEdit"
    Me.BtEdit.Size = New System.Drawing.Size(90, 25)
    Me.BtEdit.TabIndex = 1
    Me.BtEdit.Text = "&Edit"
    '
    'BxGrid
    '
    Me.BxGrid.Location = New System.Drawing.Point(5, 5)
    Me.BxGrid.Name = "BxGrid"
    Me.BxGrid.Size = New System.Drawing.Size(513, 237)
    Me.BxGrid.TabIndex = 0
    Me.BxGrid.TabStop = False
    '
    'DataGridTableStyle1
    '
    Me.DataGridTableStyle1.DataGrid = Me.Grid1
    Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle1.RowHeadersVisible = False
    '
    'Grid1
    '
    Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
    Me.Grid1.CaptionVisible = False
    Me.Grid1.DataMember = ""
    Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.Grid1.Location = New System.Drawing.Point(10, 10)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.ReadOnly = True
    Me.Grid1.Size = New System.Drawing.Size(500, 225)
    Me.Grid1.TabIndex = 0
    Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2, Me.DataGridTableStyle1})
    Me.Grid1.TopRowIndex = -1
    '
    'DataGridTableStyle2
    '
    Me.DataGridTableStyle2.DataGrid = Me.Grid1
    Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle2.RowHeadersVisible = False
    '
    'FrMedicare
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.BtClose
    Me.ClientSize = New System.Drawing.Size(523, 273)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.BtInUse)
    Me.Controls.Add(Me.BtEdit)
    Me.Controls.Add(Me.BtDelete)
    Me.Controls.Add(Me.BtAdd)
    Me.Controls.Add(Me.BtClose)
    Me.Controls.Add(Me.PcUgol)
    Me.Controls.Add(Me.BxGrid)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(390, 115)
    Me.Name = "FrMedicare"
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
