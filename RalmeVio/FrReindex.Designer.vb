Partial Class FrReindex
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SpBox1 As spBox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents LbStep1 As Label
    Friend WithEvents LbStep2 As Label
    Friend WithEvents LbStep3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Grid1 As spGridReindex
    Friend WithEvents PcStep1 As PictureBox
    Friend WithEvents PcStep2 As PictureBox
    Friend WithEvents PcStep3 As PictureBox
    Friend WithEvents LbStep4 As Label
    Friend WithEvents PcStep4 As PictureBox
    Friend WithEvents LbStatus As Label
    Friend WithEvents DataGridTableStyle1 As DataGridTableStyle
    Friend WithEvents ChShutdown As CheckBox
    Friend WithEvents ChFullCheck As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents DataGridTableStyle2 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle4 As DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ProgressBar As Global.System.Windows.Forms.ProgressBar
    Friend WithEvents DataGridTableStyle6 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle9 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle10 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lbCheckingDataStatus As Global.System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle12 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle13 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle14 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle15 As Global.System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle16 As Global.System.Windows.Forms.DataGridTableStyle

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrReindex))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtOk = New RalmeVio.bsBtOk()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.LbStep1 = New System.Windows.Forms.Label()
        Me.PcStep1 = New System.Windows.Forms.PictureBox()
        Me.LbStep2 = New System.Windows.Forms.Label()
        Me.LbStep3 = New System.Windows.Forms.Label()
        Me.PcStep2 = New System.Windows.Forms.PictureBox()
        Me.PcStep3 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Grid1 = New RalmeVio.spGridReindex()
        Me.DataGridTableStyle16 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle15 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle14 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle13 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle12 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle()
        Me.LbStep4 = New System.Windows.Forms.Label()
        Me.PcStep4 = New System.Windows.Forms.PictureBox()
        Me.LbStatus = New System.Windows.Forms.Label()
        Me.ChShutdown = New System.Windows.Forms.CheckBox()
        Me.ChFullCheck = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lbCheckingDataStatus = New System.Windows.Forms.Label()
        CType(Me.PcStep1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PcStep2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PcStep3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PcStep4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(240,Byte),Integer), CType(CType(240,Byte),Integer), CType(CType(240,Byte),Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(355, 325)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 91
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(240,Byte),Integer), CType(CType(240,Byte),Integer), CType(CType(240,Byte),Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(260, 325)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 90
        Me.BtOk.Text = "&Run"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(440, 295)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = false
        '
        'LbStep1
        '
        Me.LbStep1.AutoSize = true
        Me.LbStep1.Location = New System.Drawing.Point(280, 40)
        Me.LbStep1.Name = "LbStep1"
        Me.LbStep1.Size = New System.Drawing.Size(131, 13)
        Me.LbStep1.TabIndex = 0
        Me.LbStep1.Text = "Check Structure of Tables"
        '
        'PcStep1
        '
        Me.PcStep1.Image = CType(resources.GetObject("PcStep1.Image"),System.Drawing.Image)
        Me.PcStep1.Location = New System.Drawing.Point(260, 40)
        Me.PcStep1.Name = "PcStep1"
        Me.PcStep1.Size = New System.Drawing.Size(16, 16)
        Me.PcStep1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcStep1.TabIndex = 0
        Me.PcStep1.TabStop = false
        '
        'LbStep2
        '
        Me.LbStep2.AutoSize = true
        Me.LbStep2.Location = New System.Drawing.Point(280, 70)
        Me.LbStep2.Name = "LbStep2"
        Me.LbStep2.Size = New System.Drawing.Size(106, 13)
        Me.LbStep2.TabIndex = 0
        Me.LbStep2.Text = "Changes in Structure"
        '
        'LbStep3
        '
        Me.LbStep3.AutoSize = true
        Me.LbStep3.Location = New System.Drawing.Point(280, 100)
        Me.LbStep3.Name = "LbStep3"
        Me.LbStep3.Size = New System.Drawing.Size(78, 13)
        Me.LbStep3.TabIndex = 0
        Me.LbStep3.Text = "Checking Data"
        '
        'PcStep2
        '
        Me.PcStep2.Image = CType(resources.GetObject("PcStep2.Image"),System.Drawing.Image)
        Me.PcStep2.Location = New System.Drawing.Point(260, 70)
        Me.PcStep2.Name = "PcStep2"
        Me.PcStep2.Size = New System.Drawing.Size(16, 16)
        Me.PcStep2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcStep2.TabIndex = 0
        Me.PcStep2.TabStop = false
        '
        'PcStep3
        '
        Me.PcStep3.Image = CType(resources.GetObject("PcStep3.Image"),System.Drawing.Image)
        Me.PcStep3.Location = New System.Drawing.Point(260, 100)
        Me.PcStep3.Name = "PcStep3"
        Me.PcStep3.Size = New System.Drawing.Size(16, 16)
        Me.PcStep3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcStep3.TabIndex = 0
        Me.PcStep3.TabStop = false
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204,Byte))
        Me.Label1.Location = New System.Drawing.Point(260, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Steps:"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.Grid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = false
        '
        'Grid1
        '
        Me.Grid1.CaptionVisible = false
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(15, 14)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = true
        Me.Grid1.Size = New System.Drawing.Size(230, 278)
        Me.Grid1.TabIndex = 0
        Me.Grid1.TabStop = false
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle16
        '
        Me.DataGridTableStyle16.DataGrid = Me.Grid1
        Me.DataGridTableStyle16.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle16.RowHeadersVisible = false
        '
        'DataGridTableStyle15
        '
        Me.DataGridTableStyle15.DataGrid = Me.Grid1
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = false
        '
        'DataGridTableStyle14
        '
        Me.DataGridTableStyle14.DataGrid = Me.Grid1
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = false
        '
        'DataGridTableStyle13
        '
        Me.DataGridTableStyle13.DataGrid = Me.Grid1
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = false
        '
        'DataGridTableStyle12
        '
        Me.DataGridTableStyle12.DataGrid = Me.Grid1
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = false
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Me.Grid1
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = false
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.Grid1
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = false
        '
        'DataGridTableStyle9
        '
        Me.DataGridTableStyle9.DataGrid = Me.Grid1
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = false
        '
        'DataGridTableStyle8
        '
        Me.DataGridTableStyle8.DataGrid = Me.Grid1
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = false
        '
        'DataGridTableStyle7
        '
        Me.DataGridTableStyle7.DataGrid = Me.Grid1
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = false
        '
        'DataGridTableStyle6
        '
        Me.DataGridTableStyle6.DataGrid = Me.Grid1
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = false
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.Grid1
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = false
        '
        'LbStep4
        '
        Me.LbStep4.AutoSize = true
        Me.LbStep4.Location = New System.Drawing.Point(280, 130)
        Me.LbStep4.Name = "LbStep4"
        Me.LbStep4.Size = New System.Drawing.Size(72, 13)
        Me.LbStep4.TabIndex = 0
        Me.LbStep4.Text = "Reindex Data"
        '
        'PcStep4
        '
        Me.PcStep4.Image = CType(resources.GetObject("PcStep4.Image"),System.Drawing.Image)
        Me.PcStep4.Location = New System.Drawing.Point(260, 130)
        Me.PcStep4.Name = "PcStep4"
        Me.PcStep4.Size = New System.Drawing.Size(16, 16)
        Me.PcStep4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcStep4.TabIndex = 0
        Me.PcStep4.TabStop = false
        '
        'LbStatus
        '
        Me.LbStatus.Location = New System.Drawing.Point(5, 330)
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(255, 15)
        Me.LbStatus.TabIndex = 0
        '
        'ChShutdown
        '
        Me.ChShutdown.AutoCheck = false
        Me.ChShutdown.Location = New System.Drawing.Point(255, 265)
        Me.ChShutdown.Name = "ChShutdown"
        Me.ChShutdown.Size = New System.Drawing.Size(155, 24)
        Me.ChShutdown.TabIndex = 2
        Me.ChShutdown.Text = "Shutdown after reindex"
        '
        'ChFullCheck
        '
        Me.ChFullCheck.AutoCheck = false
        Me.ChFullCheck.Location = New System.Drawing.Point(255, 240)
        Me.ChFullCheck.Name = "ChFullCheck"
        Me.ChFullCheck.Size = New System.Drawing.Size(155, 24)
        Me.ChFullCheck.TabIndex = 1
        Me.ChFullCheck.Text = "Full checking data"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204,Byte))
        Me.Label2.Location = New System.Drawing.Point(255, 220)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Options:"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(5, 306)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(440, 15)
        Me.ProgressBar.TabIndex = 92
        '
        'lbCheckingDataStatus
        '
        Me.lbCheckingDataStatus.AutoSize = true
        Me.lbCheckingDataStatus.Location = New System.Drawing.Point(257, 168)
        Me.lbCheckingDataStatus.Name = "lbCheckingDataStatus"
        Me.lbCheckingDataStatus.Size = New System.Drawing.Size(0, 13)
        Me.lbCheckingDataStatus.TabIndex = 93
        '
        'FrReindex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(452, 354)
        Me.Controls.Add(Me.lbCheckingDataStatus)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ChFullCheck)
        Me.Controls.Add(Me.ChShutdown)
        Me.Controls.Add(Me.LbStatus)
        Me.Controls.Add(Me.PcStep4)
        Me.Controls.Add(Me.LbStep4)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LbStep3)
        Me.Controls.Add(Me.LbStep2)
        Me.Controls.Add(Me.LbStep1)
        Me.Controls.Add(Me.PcStep3)
        Me.Controls.Add(Me.PcStep2)
        Me.Controls.Add(Me.PcStep1)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FrReindex"
        Me.Text = "FrCheckStructure"
        CType(Me.PcStep1, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PcStep2, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PcStep3, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PcStep4, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
