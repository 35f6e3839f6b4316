Partial Class FrSlycePayForm
    Inherits bsFormRf

    Private WithEvents labelAmount As System.Windows.Forms.Label
    Friend WithEvents TxAmount As bsMask.bsDecimalTextBox
    Friend WithEvents BtRefund As BtZentevel
    Friend WithEvents BtPay As BtZentevel
    Private WithEvents geckoWebBrowserSlyce As Gecko.GeckoWebBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtClose As RalmeVio.BtZentevel

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSlycePayForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BtClose = New RalmeVio.BtZentevel
        Me.BtRefund = New RalmeVio.BtZentevel
        Me.BtPay = New RalmeVio.BtZentevel
        Me.TxAmount = New RalmeVio.bsMask.bsDecimalTextBox
        Me.labelAmount = New System.Windows.Forms.Label
        Me.geckoWebBrowserSlyce = New Gecko.GeckoWebBrowser
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox1.Controls.Add(Me.BtClose)
        Me.GroupBox1.Controls.Add(Me.BtRefund)
        Me.GroupBox1.Controls.Add(Me.BtPay)
        Me.GroupBox1.Controls.Add(Me.TxAmount)
        Me.GroupBox1.Controls.Add(Me.labelAmount)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 109)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(190, 75)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(64, 25)
        Me.BtClose.TabIndex = 7
        Me.BtClose.Text = "Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRefund
        '
        Me.BtRefund.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtRefund.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRefund.Hint = ""
        Me.BtRefund.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRefund.Location = New System.Drawing.Point(120, 75)
        Me.BtRefund.Name = "BtRefund"
        Me.BtRefund.Size = New System.Drawing.Size(64, 25)
        Me.BtRefund.TabIndex = 6
        Me.BtRefund.Text = "Refund"
        Me.BtRefund.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPay
        '
        Me.BtPay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtPay.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPay.Hint = ""
        Me.BtPay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPay.Location = New System.Drawing.Point(6, 75)
        Me.BtPay.Name = "BtPay"
        Me.BtPay.Size = New System.Drawing.Size(108, 25)
        Me.BtPay.TabIndex = 5
        Me.BtPay.Text = "Pay"
        Me.BtPay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxAmount
        '
        Me.TxAmount.ExcludeMaskFromValue = False
        Me.TxAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxAmount.InputMask = "###0.00"
        Me.TxAmount.Location = New System.Drawing.Point(92, 43)
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New System.Drawing.Size(100, 26)
        Me.TxAmount.TabIndex = 4
        Me.TxAmount.Text = "   0.00"
        Me.TxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'labelAmount
        '
        Me.labelAmount.AutoSize = True
        Me.labelAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelAmount.Location = New System.Drawing.Point(44, 16)
        Me.labelAmount.Name = "labelAmount"
        Me.labelAmount.Size = New System.Drawing.Size(196, 24)
        Me.labelAmount.TabIndex = 3
        Me.labelAmount.Text = "Enter Pay Amount : "
        '
        'geckoWebBrowserSlyce
        '
        Me.geckoWebBrowserSlyce.Location = New System.Drawing.Point(12, 127)
        Me.geckoWebBrowserSlyce.Name = "geckoWebBrowserSlyce"
        Me.geckoWebBrowserSlyce.Size = New System.Drawing.Size(260, 243)
        Me.geckoWebBrowserSlyce.TabIndex = 10
        Me.geckoWebBrowserSlyce.UseHttpActivityObserver = False
        '
        'FrSlycePayForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(286, 382)
        Me.Controls.Add(Me.geckoWebBrowserSlyce)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrSlycePayForm"
        Me.Text = "BriroFen Pay Form"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
