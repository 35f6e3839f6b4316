Partial Class bsZipLookUpControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents BtLookUp As bsBtLookUp
    Friend WithEvents TxText As bsTextbox
    Friend WithEvents TxTextExt As bsTextbox
    Friend WithEvents LbDash As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.BtLookUp = New RalmeVio.bsBtLookUp()
        Me.TxText = New RalmeVio.bsTextbox()
        Me.TxTextExt = New RalmeVio.bsTextbox()
        Me.LbDash = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtLookUp
        '
        Me.BtLookUp.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtLookUp.Location = New System.Drawing.Point(115, 0)
        Me.BtLookUp.Name = "BtLookUp"
        Me.BtLookUp.Size = New System.Drawing.Size(20, 20)
        Me.BtLookUp.TabIndex = 2
        '
        'TxText
        '
        Me.TxText.Location = New System.Drawing.Point(0, 0)
        Me.TxText.MaxLength = 10
        Me.TxText.Name = "TxText"
        Me.TxText.Size = New System.Drawing.Size(60, 20)
        Me.TxText.TabIndex = 0
        '
        'TxTextExt
        '
        Me.TxTextExt.Location = New System.Drawing.Point(80, 0)
        Me.TxTextExt.MaxLength = 4
        Me.TxTextExt.Name = "TxTextExt"
        Me.TxTextExt.Size = New System.Drawing.Size(32, 20)
        Me.TxTextExt.TabIndex = 1
        '
        'LbDash
        '
        Me.LbDash.Location = New System.Drawing.Point(65, 0)
        Me.LbDash.Name = "LbDash"
        Me.LbDash.Size = New System.Drawing.Size(8, 20)
        Me.LbDash.TabIndex = 3
        Me.LbDash.Text = "-"
        Me.LbDash.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bsZipLookUpControl
        '
        Me.Controls.Add(Me.TxText)
        Me.Controls.Add(Me.TxTextExt)
        Me.Controls.Add(Me.BtLookUp)
        Me.Controls.Add(Me.LbDash)
        Me.Name = "bsZipLookUpControl"
        Me.Size = New System.Drawing.Size(135, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
