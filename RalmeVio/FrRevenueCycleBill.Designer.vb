Partial Class FrRevenueCycleBill
    Inherits bsFormCloseOnly

    Friend WithEvents LbTotalCount As BsLabel
    Friend WithEvents LbUnbilledCount As BsLabel
    Friend WithEvents LbStatementCount As BsLabel
    Friend WithEvents LbElectronicCount As BsLabel
    Friend WithEvents LbPaperCount As BsLabel
    Friend WithEvents BtBillElectronic As BtZentevel
    Friend WithEvents BtBillPaper As BtZentevel
    Friend WithEvents BtBillStatements As BtZentevel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private LbBulkProgress As BsLabel
    Private PbBulkProgress As System.Windows.Forms.ProgressBar

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRevenueCycleBill))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LbUnbilledCount = New RalmeVio.BsLabel()
        Me.LbStatementCount = New RalmeVio.BsLabel()
        Me.LbElectronicCount = New RalmeVio.BsLabel()
        Me.LbPaperCount = New RalmeVio.BsLabel()
        Me.BtBillElectronic = New RalmeVio.BtZentevel()
        Me.BtBillPaper = New RalmeVio.BtZentevel()
        Me.BtBillStatements = New RalmeVio.BtZentevel()
        Me.LbTotalCount = New RalmeVio.BsLabel()
        Me.LbBulkProgress = New RalmeVio.BsLabel()
        Me.PbBulkProgress = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Location = New System.Drawing.Point(299, 255)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.LbUnbilledCount)
        Me.GroupBox1.Controls.Add(Me.LbStatementCount)
        Me.GroupBox1.Controls.Add(Me.LbElectronicCount)
        Me.GroupBox1.Controls.Add(Me.LbPaperCount)
        Me.GroupBox1.Controls.Add(Me.BtBillElectronic)
        Me.GroupBox1.Controls.Add(Me.BtBillPaper)
        Me.GroupBox1.Controls.Add(Me.BtBillStatements)
        Me.GroupBox1.Controls.Add(Me.LbTotalCount)
        Me.GroupBox1.Controls.Add(Me.LbBulkProgress)
        Me.GroupBox1.Controls.Add(Me.PbBulkProgress)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 237)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'LbUnbilledCount
        '
        Me.LbUnbilledCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbUnbilledCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LbUnbilledCount.Location = New System.Drawing.Point(6, 158)
        Me.LbUnbilledCount.Name = "LbUnbilledCount"
        Me.LbUnbilledCount.Size = New System.Drawing.Size(358, 76)
        Me.LbUnbilledCount.TabIndex = 17
        Me.LbUnbilledCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbStatementCount
        '
        Me.LbStatementCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbStatementCount.Location = New System.Drawing.Point(136, 126)
        Me.LbStatementCount.Name = "LbStatementCount"
        Me.LbStatementCount.Size = New System.Drawing.Size(219, 29)
        Me.LbStatementCount.TabIndex = 18
        Me.LbStatementCount.Text = "{0} Claim(s)"
        Me.LbStatementCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbElectronicCount
        '
        Me.LbElectronicCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbElectronicCount.Location = New System.Drawing.Point(136, 91)
        Me.LbElectronicCount.Name = "LbElectronicCount"
        Me.LbElectronicCount.Size = New System.Drawing.Size(219, 29)
        Me.LbElectronicCount.TabIndex = 17
        Me.LbElectronicCount.Text = "{0} Claim(s)"
        Me.LbElectronicCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPaperCount
        '
        Me.LbPaperCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPaperCount.Location = New System.Drawing.Point(136, 56)
        Me.LbPaperCount.Name = "LbPaperCount"
        Me.LbPaperCount.Size = New System.Drawing.Size(219, 29)
        Me.LbPaperCount.TabIndex = 16
        Me.LbPaperCount.Text = "{0} Claim(s)"
        Me.LbPaperCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtBillElectronic
        '
        Me.BtBillElectronic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtBillElectronic.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtBillElectronic.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBillElectronic.Enabled = False
        Me.BtBillElectronic.Hint = ""
        Me.BtBillElectronic.Image = My.Resources.Resources.Bill16
        Me.BtBillElectronic.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBillElectronic.Location = New System.Drawing.Point(30, 91)
        Me.BtBillElectronic.Name = "BtBillElectronic"
        Me.BtBillElectronic.Size = New System.Drawing.Size(100, 29)
        Me.BtBillElectronic.TabIndex = 1
        Me.BtBillElectronic.Text = "Electronic"
        Me.BtBillElectronic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtBillPaper
        '
        Me.BtBillPaper.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtBillPaper.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtBillPaper.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBillPaper.Enabled = False
        Me.BtBillPaper.Hint = ""
        Me.BtBillPaper.Image = My.Resources.Resources.Bill16
        Me.BtBillPaper.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBillPaper.Location = New System.Drawing.Point(30, 56)
        Me.BtBillPaper.Name = "BtBillPaper"
        Me.BtBillPaper.Size = New System.Drawing.Size(100, 29)
        Me.BtBillPaper.TabIndex = 0
        Me.BtBillPaper.Text = "Paper"
        Me.BtBillPaper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtBillStatements
        '
        Me.BtBillStatements.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtBillStatements.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtBillStatements.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBillStatements.Enabled = False
        Me.BtBillStatements.Hint = ""
        Me.BtBillStatements.Image = My.Resources.Resources.Bill16
        Me.BtBillStatements.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBillStatements.Location = New System.Drawing.Point(30, 126)
        Me.BtBillStatements.Name = "BtBillStatements"
        Me.BtBillStatements.Size = New System.Drawing.Size(100, 29)
        Me.BtBillStatements.TabIndex = 2
        Me.BtBillStatements.Text = "Statements"
        Me.BtBillStatements.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbTotalCount
        '
        Me.LbTotalCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbTotalCount.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LbTotalCount.Location = New System.Drawing.Point(6, 16)
        Me.LbTotalCount.Name = "LbTotalCount"
        Me.LbTotalCount.Size = New System.Drawing.Size(358, 25)
        Me.LbTotalCount.TabIndex = 0
        Me.LbTotalCount.Text = "You have selected {0} claim(s) to bill"
        Me.LbTotalCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbBulkProgress
        '
        Me.LbBulkProgress.Location = New System.Drawing.Point(6, 178)
        Me.LbBulkProgress.Name = "LbBulkProgress"
        Me.LbBulkProgress.Size = New System.Drawing.Size(358, 18)
        Me.LbBulkProgress.TabIndex = 19
        Me.LbBulkProgress.Text = "Processing claims..."
        Me.LbBulkProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbBulkProgress.Visible = False
        '
        'PbBulkProgress
        '
        Me.PbBulkProgress.Location = New System.Drawing.Point(6, 200)
        Me.PbBulkProgress.MarqueeAnimationSpeed = 0
        Me.PbBulkProgress.Name = "PbBulkProgress"
        Me.PbBulkProgress.Size = New System.Drawing.Size(358, 16)
        Me.PbBulkProgress.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.PbBulkProgress.TabIndex = 20
        Me.PbBulkProgress.Visible = False
        '
        'FrRevenueCycleBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(394, 283)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRevenueCycleBill"
        Me.Text = "Action Center Bill"
        Me.Controls.SetChildIndex(Me.BtClose, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
