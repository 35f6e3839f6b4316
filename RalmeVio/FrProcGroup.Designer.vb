<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrProcGroup
    Inherits RalmeVio.bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProcGroup))
        Me.BtDeleteGroup = New RalmeVio.bsBtDelete
        Me.BtEditGroup = New RalmeVio.bsBtEdit
        Me.BtDelete = New RalmeVio.bsBtDelete
        Me.BtAdd = New RalmeVio.bsBtAdd
        Me.BtClose = New RalmeVio.bsBtClose
        Me.Grid1 = New RalmeVio.bsDataGrid
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Label2 = New System.Windows.Forms.Label
        Me.BxGrid = New RalmeVio.spBox
        Me.CmbProcGroup = New RalmeVio.spCmbProcGroup
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtDeleteGroup
        '
        Me.BtDeleteGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDeleteGroup.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDeleteGroup.Hint = ""
        Me.BtDeleteGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDeleteGroup.Location = New System.Drawing.Point(315, 515)
        Me.BtDeleteGroup.Name = "BtDeleteGroup"
        Me.BtDeleteGroup.Size = New System.Drawing.Size(108, 25)
        Me.BtDeleteGroup.TabIndex = 17
        Me.BtDeleteGroup.Text = "Delete &Group"
        Me.BtDeleteGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEditGroup
        '
        Me.BtEditGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEditGroup.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEditGroup.Hint = ""
        Me.BtEditGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEditGroup.Location = New System.Drawing.Point(204, 515)
        Me.BtEditGroup.Name = "BtEditGroup"
        Me.BtEditGroup.Size = New System.Drawing.Size(105, 25)
        Me.BtEditGroup.TabIndex = 13
        Me.BtEditGroup.Text = "&Edit Group"
        Me.BtEditGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(108, 515)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 15
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(12, 515)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 14
        Me.BtAdd.Text = "&Add "
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(463, 515)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 16
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(18, 48)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(527, 436)
        Me.Grid1.TabIndex = 12
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.Grid1
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.Grid1
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.Grid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 19)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Select Procedure Group:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BxGrid
        '
        Me.BxGrid.Location = New System.Drawing.Point(12, 12)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(541, 482)
        Me.BxGrid.TabIndex = 11
        Me.BxGrid.TabStop = False
        '
        'CmbProcGroup
        '
        Me.CmbProcGroup.AllowAddItem = True
        Me.CmbProcGroup.AllowAllProviders = False
        Me.CmbProcGroup.AllowDrop = True
        Me.CmbProcGroup.AllowEditItem = False
        Me.CmbProcGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProcGroup.FormattingEnabled = True
        Me.CmbProcGroup.IntegralHeight = False
        Me.CmbProcGroup.IsGreenEmptyAlways = False
        Me.CmbProcGroup.IsMandatory = False
        Me.CmbProcGroup.Location = New System.Drawing.Point(170, 21)
        Me.CmbProcGroup.Name = "CmbProcGroup"
        Me.CmbProcGroup.Size = New System.Drawing.Size(375, 21)
        Me.CmbProcGroup.TabIndex = 18
        '
        'FrProcGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 550)
        Me.Controls.Add(Me.CmbProcGroup)
        Me.Controls.Add(Me.BtDeleteGroup)
        Me.Controls.Add(Me.BtEditGroup)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BxGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrProcGroup"
        Me.Text = "Procedure Groups"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtDeleteGroup As RalmeVio.bsBtDelete
    Friend WithEvents BtEditGroup As RalmeVio.bsBtEdit
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents Grid1 As RalmeVio.bsDataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BxGrid As RalmeVio.spBox
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CmbProcGroup As RalmeVio.spCmbProcGroup
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
End Class
