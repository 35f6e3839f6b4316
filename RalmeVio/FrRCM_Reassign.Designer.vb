Partial Class FrRCM_Reassign
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents GridClaims As RalmeVio.bsGrid
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GridClaims = New RalmeVio.bsGrid()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(773, 374)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(678, 374)
        '
        'GridClaims
        '
        Me.GridClaims.AllowUserToAddRows = False
        Me.GridClaims.AllowUserToDeleteRows = False
        Me.GridClaims.AllowUserToOrderColumns = True
        Me.GridClaims.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        Me.GridClaims.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridClaims.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridClaims.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridClaims.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridClaims.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridClaims.IsReadOnly = False
        Me.GridClaims.Location = New System.Drawing.Point(12, 32)
        Me.GridClaims.MultiSelect = False
        Me.GridClaims.Name = "GridClaims"
        Me.GridClaims.ReadOnly = True
        Me.GridClaims.RowHeadersVisible = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.GridClaims.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridClaims.RowTemplate.Height = 18
        Me.GridClaims.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridClaims.ShowCellToolTips = False
        Me.GridClaims.Size = New System.Drawing.Size(844, 336)
        Me.GridClaims.TabIndex = 9
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(8, 9)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(312, 20)
        Me.BsLabel1.TabIndex = 10
        Me.BsLabel1.Text = "Please select claims to reassign to patient :"
        '
        'FrRCM_Reassign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(868, 402)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.GridClaims)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "FrRCM_Reassign"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.GridClaims, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
