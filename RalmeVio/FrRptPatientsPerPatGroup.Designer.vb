<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptPatientsPerPatGroup
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptPatientsPerPatGroup))
        Me.GridPatGroups = New bsGrid()
        Me.BtOk = New bsBtOk()
        Me.BtCancel = New bsBtCancel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        CType(Me.GridPatGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridPatGroups
        '
        Me.GridPatGroups.AllowUserToAddRows = False
        Me.GridPatGroups.AllowUserToDeleteRows = False
        Me.GridPatGroups.AllowUserToOrderColumns = True
        Me.GridPatGroups.AllowUserToResizeRows = False
        Me.GridPatGroups.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridPatGroups.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridPatGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridPatGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPatGroups.IsReadOnly = False
        Me.GridPatGroups.Location = New System.Drawing.Point(3, 16)
        Me.GridPatGroups.MultiSelect = False
        Me.GridPatGroups.Name = "GridPatGroups"
        Me.GridPatGroups.ReadOnly = True
        Me.GridPatGroups.RowHeadersVisible = False
        Me.GridPatGroups.RowTemplate.Height = 18
        Me.GridPatGroups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPatGroups.ShowCellToolTips = False
        Me.GridPatGroups.Size = New System.Drawing.Size(460, 290)
        Me.GridPatGroups.TabIndex = 94
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(292, 337)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 96
        Me.BtOk.Text = "OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(388, 337)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 97
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GridPatGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(466, 309)
        Me.GroupBox1.TabIndex = 98
        Me.GroupBox1.TabStop = False
        '
        'FrRptPatientsPerPatGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 374)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRptPatientsPerPatGroup"
        Me.Text = "Patients Per Groups Report Setup"
        CType(Me.GridPatGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridPatGroups As bsGrid
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
