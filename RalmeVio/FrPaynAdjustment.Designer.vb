Partial Class FrPaynAdjustment
    Inherits RalmeVio.bsFormRf

    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle

    '<summary>
    'Component overrides dispose to clean up the component list.
    '</summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtBatch As RalmeVio.bsBtBatch
    Friend WithEvents BtDiag As RalmeVio.bsBtDiag
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BxGrid As RalmeVio.spBox
    Friend WithEvents Grid1 As RalmeVio.bsMultilineDataGrid
    Friend WithEvents BtOpen As RalmeVio.bsBtOpen
    Friend WithEvents LbPan As RalmeVio.BsLabel
    Friend WithEvents TxPatPortion As RalmeVio.bsTextbox
    Friend WithEvents LbName As RalmeVio.BsLabel
    Friend WithEvents LbDOB As RalmeVio.BsLabel
    Friend WithEvents TxBalance As RalmeVio.bsTextbox
    Friend WithEvents LbPatPortion As RalmeVio.BsLabel
    Friend WithEvents LbBalance As RalmeVio.BsLabel
    Friend WithEvents Lb1 As RalmeVio.BsLabel
    Friend WithEvents Lb2 As RalmeVio.BsLabel
    Friend WithEvents Lb3 As RalmeVio.BsLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPaynAdjustment))
        Me.LbPan = New RalmeVio.BsLabel()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.BxGrid = New RalmeVio.spBox()
        Me.Grid1 = New RalmeVio.bsMultilineDataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.BtOpen = New RalmeVio.bsBtOpen()
        Me.LbPatPortion = New RalmeVio.BsLabel()
        Me.TxPatPortion = New RalmeVio.bsTextbox()
        Me.LbName = New RalmeVio.BsLabel()
        Me.LbDOB = New RalmeVio.BsLabel()
        Me.TxBalance = New RalmeVio.bsTextbox()
        Me.LbBalance = New RalmeVio.BsLabel()
        Me.Lb1 = New RalmeVio.BsLabel()
        Me.Lb2 = New RalmeVio.BsLabel()
        Me.Lb3 = New RalmeVio.BsLabel()
        Me.BtDiag = New RalmeVio.bsBtDiag()
        Me.BtBatch = New RalmeVio.bsBtBatch()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LbPan
        '
        Me.LbPan.Location = New System.Drawing.Point(50, 0)
        Me.LbPan.Name = "LbPan"
        Me.LbPan.Size = New System.Drawing.Size(155, 20)
        Me.LbPan.TabIndex = 0
        Me.LbPan.Text = "LbPAN"
        Me.LbPan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(295, 205)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 93
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PcUgol
        '
        Me.PcUgol.Location = New System.Drawing.Point(845, 525)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(16, 16)
        Me.PcUgol.TabIndex = 0
        Me.PcUgol.TabStop = False
        '
        'BxGrid
        '
        Me.BxGrid.Location = New System.Drawing.Point(2, 55)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(383, 145)
        Me.BxGrid.TabIndex = 0
        Me.BxGrid.TabStop = False
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(10, 65)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(371, 128)
        Me.Grid1.TabIndex = 1
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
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
        'BtOpen
        '
        Me.BtOpen.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOpen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOpen.Hint = ""
        Me.BtOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOpen.Location = New System.Drawing.Point(5, 205)
        Me.BtOpen.Name = "BtOpen"
        Me.BtOpen.Size = New System.Drawing.Size(90, 25)
        Me.BtOpen.TabIndex = 91
        Me.BtOpen.Text = "&Open"
        Me.BtOpen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbPatPortion
        '
        Me.LbPatPortion.Location = New System.Drawing.Point(215, 5)
        Me.LbPatPortion.Name = "LbPatPortion"
        Me.LbPatPortion.Size = New System.Drawing.Size(80, 20)
        Me.LbPatPortion.TabIndex = 0
        Me.LbPatPortion.Text = "Patient Portion"
        Me.LbPatPortion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPatPortion
        '
        Me.TxPatPortion.BackColor = System.Drawing.Color.LimeGreen
        Me.TxPatPortion.IsGreenEmptyAlways = False
        Me.TxPatPortion.IsMandatory = False
        Me.TxPatPortion.Location = New System.Drawing.Point(305, 5)
        Me.TxPatPortion.Name = "TxPatPortion"
        Me.TxPatPortion.ReadOnly = True
        Me.TxPatPortion.Size = New System.Drawing.Size(80, 20)
        Me.TxPatPortion.TabIndex = 0
        Me.TxPatPortion.TabStop = False
        Me.TxPatPortion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LbName
        '
        Me.LbName.Location = New System.Drawing.Point(50, 20)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(160, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "LbName"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbDOB
        '
        Me.LbDOB.Location = New System.Drawing.Point(50, 40)
        Me.LbDOB.Name = "LbDOB"
        Me.LbDOB.Size = New System.Drawing.Size(140, 20)
        Me.LbDOB.TabIndex = 0
        Me.LbDOB.Text = "LbDOB"
        Me.LbDOB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxBalance
        '
        Me.TxBalance.BackColor = System.Drawing.Color.LimeGreen
        Me.TxBalance.IsGreenEmptyAlways = False
        Me.TxBalance.IsMandatory = False
        Me.TxBalance.Location = New System.Drawing.Point(305, 35)
        Me.TxBalance.Name = "TxBalance"
        Me.TxBalance.ReadOnly = True
        Me.TxBalance.Size = New System.Drawing.Size(80, 20)
        Me.TxBalance.TabIndex = 0
        Me.TxBalance.TabStop = False
        Me.TxBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LbBalance
        '
        Me.LbBalance.Location = New System.Drawing.Point(245, 35)
        Me.LbBalance.Name = "LbBalance"
        Me.LbBalance.Size = New System.Drawing.Size(50, 20)
        Me.LbBalance.TabIndex = 0
        Me.LbBalance.Text = "Balance"
        Me.LbBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lb1
        '
        Me.Lb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Lb1.Location = New System.Drawing.Point(5, 0)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(30, 20)
        Me.Lb1.TabIndex = 0
        Me.Lb1.Text = "PAN"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb2
        '
        Me.Lb2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Lb2.Location = New System.Drawing.Point(5, 20)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(35, 20)
        Me.Lb2.TabIndex = 0
        Me.Lb2.Text = "Name"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb3
        '
        Me.Lb3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Lb3.Location = New System.Drawing.Point(5, 40)
        Me.Lb3.Name = "Lb3"
        Me.Lb3.Size = New System.Drawing.Size(35, 20)
        Me.Lb3.TabIndex = 0
        Me.Lb3.Text = "DOB"
        Me.Lb3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtDiag
        '
        Me.BtDiag.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtDiag.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDiag.ForeColor = System.Drawing.Color.Red
        Me.BtDiag.Hint = ""
        Me.BtDiag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDiag.Location = New System.Drawing.Point(0, 0)
        Me.BtDiag.Name = "BtDiag"
        Me.BtDiag.Size = New System.Drawing.Size(15, 15)
        Me.BtDiag.TabIndex = 0
        Me.BtDiag.TabStop = False
        Me.BtDiag.Text = "~"
        Me.BtDiag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtDiag.Visible = False
        '
        'BtBatch
        '
        Me.BtBatch.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtBatch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBatch.Hint = ""
        Me.BtBatch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBatch.Location = New System.Drawing.Point(100, 205)
        Me.BtBatch.Name = "BtBatch"
        Me.BtBatch.Size = New System.Drawing.Size(90, 25)
        Me.BtBatch.TabIndex = 92
        Me.BtBatch.Text = "&Batch"
        Me.BtBatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrPaynAdjustment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(387, 233)
        Me.Controls.Add(Me.BtBatch)
        Me.Controls.Add(Me.BtDiag)
        Me.Controls.Add(Me.Lb3)
        Me.Controls.Add(Me.Lb2)
        Me.Controls.Add(Me.Lb1)
        Me.Controls.Add(Me.LbBalance)
        Me.Controls.Add(Me.TxBalance)
        Me.Controls.Add(Me.TxPatPortion)
        Me.Controls.Add(Me.LbDOB)
        Me.Controls.Add(Me.LbName)
        Me.Controls.Add(Me.LbPatPortion)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.BxGrid)
        Me.Controls.Add(Me.LbPan)
        Me.Controls.Add(Me.BtOpen)
        Me.Controls.Add(Me.PcUgol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 115)
        Me.Name = "FrPaynAdjustment"
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
