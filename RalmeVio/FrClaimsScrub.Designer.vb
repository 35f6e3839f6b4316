<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrClaimsScrub
    Inherits bsFormRf

    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtStart As RalmeVio.BtZentevel
    Friend WithEvents BtStop As RalmeVio.BtZentevel
    Friend WithEvents BtCheckAll As RalmeVio.BtReProcess
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GridClaims As bsDataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtStart = New RalmeVio.BtZentevel
        Me.BtStop = New RalmeVio.BtZentevel
        Me.BtCheckAll = New RalmeVio.BtReProcess
        Me.GridClaims = New RalmeVio.bsDataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GridClaims)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(838, 488)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Claims to be scrubbed"
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(760, 506)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 2
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtStart
        '
        Me.BtStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtStart.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtStart.Hint = ""
        Me.BtStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtStart.Location = New System.Drawing.Point(491, 506)
        Me.BtStart.Name = "BtStart"
        Me.BtStart.Size = New System.Drawing.Size(90, 25)
        Me.BtStart.TabIndex = 3
        Me.BtStart.Text = "Start"
        Me.BtStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtStop
        '
        Me.BtStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtStop.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtStop.Hint = ""
        Me.BtStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtStop.Location = New System.Drawing.Point(587, 506)
        Me.BtStop.Name = "BtStop"
        Me.BtStop.Size = New System.Drawing.Size(90, 25)
        Me.BtStop.TabIndex = 4
        Me.BtStop.Text = "Stop"
        Me.BtStop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCheckAll
        '
        Me.BtCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheckAll.Hint = ""
        Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheckAll.Location = New System.Drawing.Point(18, 506)
        Me.BtCheckAll.Name = "BtCheckAll"
        Me.BtCheckAll.Size = New System.Drawing.Size(95, 25)
        Me.BtCheckAll.TabIndex = 97
        Me.BtCheckAll.Text = "Check &All"
        Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GridClaims
        '
        Me.GridClaims.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridClaims.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridClaims.DataMember = ""
        Me.GridClaims.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GridClaims.Location = New System.Drawing.Point(6, 19)
        Me.GridClaims.Name = "GridClaims"
        Me.GridClaims.ReadOnly = True
        Me.GridClaims.Size = New System.Drawing.Size(826, 463)
        Me.GridClaims.TabIndex = 0
        Me.GridClaims.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.GridClaims.TopRowIndex = -1
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.GridClaims
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'FrClaimsScrub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(862, 543)
        Me.Controls.Add(Me.BtCheckAll)
        Me.Controls.Add(Me.BtStop)
        Me.Controls.Add(Me.BtStart)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrClaimsScrub"
        Me.Text = "ZENTEVEL Claim Scrubbing Service"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
