Partial Class FrDiagnosFix
    Inherits RalmeVio.bsForm

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LbICD10 As RalmeVio.BsLabel
    Friend WithEvents LbICD9 As RalmeVio.BsLabel
    Friend WithEvents LbDupes As RalmeVio.BsLabel
    Friend WithEvents BsLabel4 As RalmeVio.BsLabel
    Friend WithEvents ProgressBar3 As System.Windows.Forms.ProgressBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LbDupes = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.LbICD10 = New RalmeVio.BsLabel()
        Me.LbICD9 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LbDupes)
        Me.GroupBox1.Controls.Add(Me.BsLabel4)
        Me.GroupBox1.Controls.Add(Me.ProgressBar3)
        Me.GroupBox1.Controls.Add(Me.LbICD10)
        Me.GroupBox1.Controls.Add(Me.LbICD9)
        Me.GroupBox1.Controls.Add(Me.BsLabel2)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Controls.Add(Me.ProgressBar2)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(393, 157)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ICD Codes Check"
        '
        'LbDupes
        '
        Me.LbDupes.Location = New System.Drawing.Point(77, 132)
        Me.LbDupes.Name = "LbDupes"
        Me.LbDupes.Size = New System.Drawing.Size(287, 13)
        Me.LbDupes.TabIndex = 8
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(28, 111)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(41, 13)
        Me.BsLabel4.TabIndex = 7
        Me.BsLabel4.Text = "Dupes:"
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(80, 110)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(284, 13)
        Me.ProgressBar3.TabIndex = 6
        '
        'LbICD10
        '
        Me.LbICD10.Location = New System.Drawing.Point(77, 94)
        Me.LbICD10.Name = "LbICD10"
        Me.LbICD10.Size = New System.Drawing.Size(287, 13)
        Me.LbICD10.TabIndex = 5
        '
        'LbICD9
        '
        Me.LbICD9.Location = New System.Drawing.Point(77, 50)
        Me.LbICD9.Name = "LbICD9"
        Me.LbICD9.Size = New System.Drawing.Size(287, 13)
        Me.LbICD9.TabIndex = 4
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(28, 73)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(46, 13)
        Me.BsLabel2.TabIndex = 3
        Me.BsLabel2.Text = "ICD 10 :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(34, 28)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(40, 13)
        Me.BsLabel1.TabIndex = 2
        Me.BsLabel1.Text = "ICD 9 :"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(80, 72)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(284, 13)
        Me.ProgressBar2.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(80, 28)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(284, 13)
        Me.ProgressBar1.TabIndex = 0
        '
        'FrDiagnosFix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(416, 183)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrDiagnosFix"
        Me.Text = "ICD Codes Check Tool"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
