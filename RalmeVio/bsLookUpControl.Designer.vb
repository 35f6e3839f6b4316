Option Explicit On

Partial Public MustInherit Class bsLookUpControl
	Inherits System.Windows.Forms.UserControl

	Friend WithEvents BtLookUp As bsBtLookUp
	Friend WithEvents TxText As bsTextbox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Private Sub InitializeComponent()
        Me.BtLookUp = New RalmeVio.bsBtLookUp
        Me.TxText = New RalmeVio.bsTextbox
        Me.SuspendLayout()
        '
        'BtLookUp
        '
        Me.BtLookUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtLookUp.Location = New System.Drawing.Point(96, 16)
        Me.BtLookUp.Name = "BtLookUp"
        Me.BtLookUp.Size = New System.Drawing.Size(20, 20)
        Me.BtLookUp.TabIndex = 1
        '
        'TxText
        '
        Me.TxText.Location = New System.Drawing.Point(16, 16)
        Me.TxText.Name = "TxText"
        Me.TxText.Size = New System.Drawing.Size(72, 20)
        Me.TxText.TabIndex = 0
        Me.TxText.Text = ""
        '
        'bsLookUpControl
        '
        Me.Controls.Add(Me.TxText)
        Me.Controls.Add(Me.BtLookUp)
        Me.Name = "bsLookUpControl"
        Me.Size = New System.Drawing.Size(376, 192)
        Me.ResumeLayout(False)

    End Sub

End Class
