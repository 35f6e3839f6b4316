Partial Class FrReceivedClaimCopay
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrReceivedClaimCopay))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(226, 322)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(131, 322)
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 304)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Co-Pay Received"
        '
        'FrReceivedClaimCopay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.ClientSize = New System.Drawing.Size(321, 350)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MinimizeBox = false
        Me.Name = "FrReceivedClaimCopay"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.ResumeLayout(false)

End Sub
End Class
