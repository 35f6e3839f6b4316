<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRestoreArchive
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents GridClaims As bsGrid
    Friend WithEvents ChIsRestoreAllData As BsCheckBox

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRestoreArchive))
        Me.GridClaims = New RalmeVio.bsGrid()
        Me.ChIsRestoreAllData = New RalmeVio.BsCheckBox()
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(688, 576)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(593, 576)
        '
        'GridClaims
        '
        Me.GridClaims.AllowUserToAddRows = False
        Me.GridClaims.AllowUserToDeleteRows = False
        Me.GridClaims.AllowUserToOrderColumns = True
        Me.GridClaims.AllowUserToResizeRows = False
        Me.GridClaims.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridClaims.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridClaims.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridClaims.IsReadOnly = False
        Me.GridClaims.Location = New System.Drawing.Point(12, 12)
        Me.GridClaims.MultiSelect = False
        Me.GridClaims.Name = "GridClaims"
        Me.GridClaims.ReadOnly = True
        Me.GridClaims.RowHeadersVisible = False
        Me.GridClaims.RowTemplate.Height = 18
        Me.GridClaims.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridClaims.ShowCellToolTips = False
        Me.GridClaims.Size = New System.Drawing.Size(759, 558)
        Me.GridClaims.TabIndex = 9
        '
        'ChIsRestoreAllData
        '
        Me.ChIsRestoreAllData.AutoSize = True
        Me.ChIsRestoreAllData.Location = New System.Drawing.Point(12, 576)
        Me.ChIsRestoreAllData.Name = "ChIsRestoreAllData"
        Me.ChIsRestoreAllData.Size = New System.Drawing.Size(117, 17)
        Me.ChIsRestoreAllData.TabIndex = 10
        Me.ChIsRestoreAllData.Text = "Restore ALL DATA"
        Me.ChIsRestoreAllData.UseVisualStyleBackColor = True
        '
        'FrRestoreArchive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(783, 604)
        Me.Controls.Add(Me.ChIsRestoreAllData)
        Me.Controls.Add(Me.GridClaims)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRestoreArchive"
        Me.Text = "Archived Claims "
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.GridClaims, 0)
        Me.Controls.SetChildIndex(Me.ChIsRestoreAllData, 0)
        CType(Me.GridClaims, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
