Partial Class FrArchive
    Inherits RalmeVio.bsFormCloseOnly

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrArchive))
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.TxDoS = New RalmeVio.bsMask.bsDateTextBox()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BtArchive = New RalmeVio.bsBtCopy()
        Me.BtRestore = New RalmeVio.bsBtRestore()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Location = New System.Drawing.Point(229, 120)
        Me.BtClose.TabIndex = 2
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.CmProvider)
        Me.BsGroupBox1.Controls.Add(Me.TxDoS)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(300, 101)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Archive Claims"
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(127, 60)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(167, 21)
        Me.CmProvider.TabIndex = 1
        '
        'TxDoS
        '
        Me.TxDoS.ExcludeMaskFromValue = False
        Me.TxDoS.IsGreenEmptyAlways = False
        Me.TxDoS.IsMandatory = False
        Me.TxDoS.Location = New System.Drawing.Point(127, 29)
        Me.TxDoS.Name = "TxDoS"
        Me.TxDoS.Size = New System.Drawing.Size(84, 20)
        Me.TxDoS.TabIndex = 0
        Me.TxDoS.Text = "  /  /    "
        Me.TxDoS.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(69, 63)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(52, 13)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "Provider :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(15, 32)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(106, 13)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "To Date of Service : "
        '
        'BtArchive
        '
        Me.BtArchive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtArchive.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtArchive.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtArchive.Hint = ""
        Me.BtArchive.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtArchive.Location = New System.Drawing.Point(133, 120)
        Me.BtArchive.Name = "BtArchive"
        Me.BtArchive.Size = New System.Drawing.Size(90, 25)
        Me.BtArchive.TabIndex = 1
        Me.BtArchive.Text = "Archive"
        Me.BtArchive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRestore
        '
        Me.BtRestore.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtRestore.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRestore.Hint = ""
        Me.BtRestore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRestore.Location = New System.Drawing.Point(12, 119)
        Me.BtRestore.Name = "BtRestore"
        Me.BtRestore.Size = New System.Drawing.Size(90, 25)
        Me.BtRestore.TabIndex = 3
        Me.BtRestore.Text = "Restore"
        Me.BtRestore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrArchive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(324, 148)
        Me.Controls.Add(Me.BtRestore)
        Me.Controls.Add(Me.BtArchive)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrArchive"
        Me.Controls.SetChildIndex(Me.BtClose, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtArchive, 0)
        Me.Controls.SetChildIndex(Me.BtRestore, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents TxDoS As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents BtArchive As RalmeVio.bsBtCopy
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents BtRestore As RalmeVio.bsBtRestore
End Class
