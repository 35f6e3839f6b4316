Partial Class FrClaimScrubManage
    Inherits bsFormRf

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClaimScrubManage))
        Me.SpBox1 = New spBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LbWait = New System.Windows.Forms.Label()
        Me.LbResult = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(12, 13)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(315, 80)
        Me.SpBox1.TabIndex = 3
        Me.SpBox1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(42, 37)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'LbWait
        '
        Me.LbWait.AutoSize = True
        Me.LbWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbWait.Location = New System.Drawing.Point(77, 45)
        Me.LbWait.Name = "LbWait"
        Me.LbWait.Size = New System.Drawing.Size(219, 17)
        Me.LbWait.TabIndex = 4
        Me.LbWait.Text = "Please wait, scrubing claim..."
        '
        'LbResult
        '
        Me.LbResult.AutoSize = True
        Me.LbResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbResult.ForeColor = System.Drawing.Color.Red
        Me.LbResult.Location = New System.Drawing.Point(138, 28)
        Me.LbResult.Name = "LbResult"
        Me.LbResult.Size = New System.Drawing.Size(54, 17)
        Me.LbResult.TabIndex = 6
        Me.LbResult.Text = "Result"
        '
        'FrClaimScrubMng
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(339, 107)
        Me.Controls.Add(Me.LbResult)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LbWait)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrClaimScrubMng"
        Me.Text = "Claim Scrubing"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SpBox1 As spBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LbWait As System.Windows.Forms.Label
    Friend WithEvents LbResult As System.Windows.Forms.Label
End Class
