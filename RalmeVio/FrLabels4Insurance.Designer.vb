Partial Class FrLabels4Insurance
    Inherits bsFormRf

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "/ Components Description /"
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle

    Friend WithEvents BtCheckAll As RalmeVio.BtReProcess

    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox

    Friend WithEvents BxGrid As RalmeVio.spBox

    Friend WithEvents BtClose As RalmeVio.bsBtClose

    Friend WithEvents Grid1 As RalmeVio.bsDataGrid

    Friend WithEvents BtPrint As RalmeVio.BtPrint

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrLabels4Insurance))
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.BxGrid = New RalmeVio.spBox()
        Me.Grid1 = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.BtCheckAll = New RalmeVio.BtReProcess()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'PcUgol
        Me.PcUgol.Location = New System.Drawing.Point(845, 525)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(16, 16)
        Me.PcUgol.TabIndex = 0
        Me.PcUgol.TabStop = False
        'BxGrid
        Me.BxGrid.Location = New System.Drawing.Point(5, 0)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(505, 235)
        Me.BxGrid.TabIndex = 0
        Me.BxGrid.TabStop = False
        'Grid1
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(15, 15)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(485, 210)
        Me.Grid1.TabIndex = 1
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
        'DataGridTableStyle2
        Me.DataGridTableStyle2.DataGrid = Me.Grid1
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        'DataGridTableStyle1
        Me.DataGridTableStyle1.DataGrid = Me.Grid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        'BtClose
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(0, 212, 208, 200)
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(420, 240)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtPrint
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(0, 212, 208, 200)
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(116, 240)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 2
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtCheckAll
        Me.BtCheckAll.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(0, 212, 208, 200)
        Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheckAll.Hint = ""
        Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheckAll.Location = New System.Drawing.Point(15, 240)
        Me.BtCheckAll.Name = "BtCheckAll"
        Me.BtCheckAll.Size = New System.Drawing.Size(95, 25)
        Me.BtCheckAll.TabIndex = 97
        Me.BtCheckAll.Text = "Check &All"
        Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'FrLabels4Insurance
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(512, 268)
        Me.Controls.Add(Me.BtCheckAll)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.PcUgol)
        Me.Controls.Add(Me.BxGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(390, 115)
        Me.Name = "FrLabels4Insurance"
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

#End Region


End Class
