<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRestore
    Inherits bsForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Bx1 As spBox
    Friend WithEvents BtRestore As bsBtRestore
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtSelectFolder As BtZentevel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxArchivesPath As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Grid1 As bsDataGrid
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrRestore))
        Me.Bx1 = New spBox
        Me.BtRestore = New bsBtRestore
        Me.BtClose = New bsBtClose
        Me.BtSelectFolder = New BtZentevel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxArchivesPath = New System.Windows.Forms.TextBox
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle
        Me.Grid1 = New bsDataGrid
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bx1
        '
        Me.Bx1.Location = New System.Drawing.Point(5, 5)
        Me.Bx1.Name = "Bx1"
        Me.Bx1.Size = New System.Drawing.Size(445, 280)
        Me.Bx1.TabIndex = 0
        Me.Bx1.TabStop = False
        '
        'BtRestore
        '
        Me.BtRestore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRestore.Location = New System.Drawing.Point(265, 290)
        Me.BtRestore.Name = "BtRestore"
        Me.BtRestore.Size = New System.Drawing.Size(90, 25)
        Me.BtRestore.TabIndex = 90
        Me.BtRestore.Text = "&Restore"
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(360, 290)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 91
        Me.BtClose.Text = "&Close"
        '
        'BtSelectFolder
        '
        Me.BtSelectFolder.Location = New System.Drawing.Point(420, 15)
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.BtSelectFolder.Size = New System.Drawing.Size(22, 22)
        Me.BtSelectFolder.TabIndex = 2
        Me.BtSelectFolder.Text = "..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Archives folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxArchivesPath
        '
        Me.TxArchivesPath.Location = New System.Drawing.Point(100, 15)
        Me.TxArchivesPath.MaxLength = 200
        Me.TxArchivesPath.Name = "TxArchivesPath"
        Me.TxArchivesPath.Size = New System.Drawing.Size(310, 20)
        Me.TxArchivesPath.TabIndex = 1
        Me.TxArchivesPath.Text = ""
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = CType(Me.Grid1, System.Windows.Forms.DataGrid)
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = ""
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = CType(Me.Grid1, System.Windows.Forms.DataGrid)
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.MappingName = ""
        Me.DataGridTableStyle4.RowHeadersVisible = False
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(10, 50)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(430, 225)
        Me.Grid1.TabIndex = 3
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = CType(Me.Grid1, System.Windows.Forms.DataGrid)
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.MappingName = ""
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = CType(Me.Grid1, System.Windows.Forms.DataGrid)
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.MappingName = ""
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'FrRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(457, 321)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.TxArchivesPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtSelectFolder)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtRestore)
        Me.Controls.Add(Me.Bx1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRestore"
        Me.Text = "FrRestore"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
