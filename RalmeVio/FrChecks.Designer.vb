<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrChecks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrChecks))
        Me.BtDelete = New RalmeVio.bsBtDelete
        Me.BtAdd = New RalmeVio.bsBtAdd
        Me.BtEdit = New RalmeVio.bsBtEdit
        Me.BtClose = New RalmeVio.bsBtClose
        Me.BtView = New RalmeVio.bsBtView
        Me.Grid1 = New RalmeVio.bsGrid
        Me.BtPrintReport = New RalmeVio.BtPrint
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(172, 501)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(80, 25)
        Me.BtDelete.TabIndex = 13
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(92, 501)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(80, 25)
        Me.BtAdd.TabIndex = 12
        Me.BtAdd.Text = "&Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(12, 501)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(80, 25)
        Me.BtEdit.TabIndex = 11
        Me.BtEdit.Text = "&Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(496, 501)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 91
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtView
        '
        Me.BtView.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtView.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtView.Hint = ""
        Me.BtView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtView.Location = New System.Drawing.Point(252, 501)
        Me.BtView.Name = "BtView"
        Me.BtView.Size = New System.Drawing.Size(90, 25)
        Me.BtView.TabIndex = 14
        Me.BtView.Text = "&View"
        Me.BtView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToOrderColumns = True
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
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
        Me.Grid1.Size = New System.Drawing.Size(571, 464)
        Me.Grid1.TabIndex = 1
        '
        'BtPrintReport
        '
        Me.BtPrintReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrintReport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrintReport.Hint = ""
        Me.BtPrintReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrintReport.Location = New System.Drawing.Point(348, 501)
        Me.BtPrintReport.Name = "BtPrintReport"
        Me.BtPrintReport.Size = New System.Drawing.Size(90, 25)
        Me.BtPrintReport.TabIndex = 92
        Me.BtPrintReport.Text = "&Print"
        Me.BtPrintReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Grid1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(577, 483)
        Me.BsGroupBox1.TabIndex = 93
        Me.BsGroupBox1.TabStop = False
        '
        'FrChecks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(601, 538)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtPrintReport)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtView)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtEdit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrChecks"
        Me.Text = "Check"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtEdit As RalmeVio.bsBtEdit
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtView As RalmeVio.bsBtView
    Friend WithEvents Grid1 As RalmeVio.bsGrid
    Friend WithEvents BtPrintReport As RalmeVio.BtPrint
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
End Class
