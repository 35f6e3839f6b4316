Partial Class spLookUpPatientControl

  Friend WithEvents BtLookUp As bsBtLookUp
  Friend WithEvents TxText As bsTextbox

  Private Sub InitializeComponent()
    TxText = New bsTextbox()
    BtLookUp = New bsBtLookUp()
    SuspendLayout()
    '
    'TxText
    '
    TxText.Location = New System.Drawing.Point(16, 16)
    TxText.Name = "TxText"
    TxText.Size = New System.Drawing.Size(72, 20)
    TxText.TabIndex = 1
    TxText.TabStop = True
    TxText.Text = ""
    '
    'BtLookUp
    '
    BtLookUp.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
    BtLookUp.Location = New System.Drawing.Point(96, 16)
    BtLookUp.Name = "BtLookUp"
    BtLookUp.Size = New System.Drawing.Size(20, 20)
    BtLookUp.TabIndex = 2
    '
    'bsLookUpControl
    '
    Controls.Add(TxText)
    Controls.Add(BtLookUp)
    Name = "bsLookUpControl"
    Size = New System.Drawing.Size(376, 192)
    ResumeLayout(False)
  End Sub

End Class
