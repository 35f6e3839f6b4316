Partial Class FrOnboardingReminder
    Inherits System.Windows.Forms.Form

    Private WithEvents BtOk As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.SuspendLayout()

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular)

        ' Borderless form — bubble shape drawn entirely in OnPaint.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.BackColor = cKey

        ' Make the key color fully transparent (pixel-perfect arrow).
        Me.TransparencyKey = cKey

        ' Position is set manually via AnchorToTarget.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual

        ' Size must equal BubbleW x (ArrowH + BubbleH).
        Me.Size = New System.Drawing.Size(BubbleW, 172)

        Me.KeyPreview = True
        Me.ShowInTaskbar = False

        ' ---- OK button ----
        Me.BtOk = New System.Windows.Forms.Button()
        Me.BtOk.Text = "OK"
        Me.BtOk.Size = New System.Drawing.Size(84, 28)
        Me.BtOk.Location = New System.Drawing.Point(270, 132)
        Me.BtOk.UseVisualStyleBackColor = True
        Me.BtOk.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Controls.Add(Me.BtOk)

        Me.AcceptButton = Me.BtOk
        Me.ResumeLayout(False)
    End Sub

End Class
