Partial Class FrSupport
    Inherits RalmeVio.bsForm

    Friend WithEvents TxSQL As RalmeVio.bsTextbox
    Friend WithEvents BtRun As RalmeVio.bsBtView
    Friend WithEvents BtClose As RalmeVio.bsBtCancel
    Private Sub InitializeComponent()
        Me.BtClose = New RalmeVio.bsBtCancel()
        Me.BtRun = New RalmeVio.bsBtView()
        Me.TxSQL = New RalmeVio.bsTextbox()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(435, 156)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 0
        Me.BtClose.Text = "&Cancel"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRun
        '
        Me.BtRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtRun.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRun.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRun.Hint = ""
        Me.BtRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRun.Location = New System.Drawing.Point(339, 156)
        Me.BtRun.Name = "BtRun"
        Me.BtRun.Size = New System.Drawing.Size(90, 25)
        Me.BtRun.TabIndex = 1
        Me.BtRun.Text = "Run"
        Me.BtRun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxSQL
        '
        Me.TxSQL.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSQL.IsGreenEmptyAlways = False
        Me.TxSQL.IsMandatory = False
        Me.TxSQL.Location = New System.Drawing.Point(12, 12)
        Me.TxSQL.Multiline = True
        Me.TxSQL.Name = "TxSQL"
        Me.TxSQL.Size = New System.Drawing.Size(513, 138)
        Me.TxSQL.TabIndex = 2
        '
        'FrSupport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(537, 191)
        Me.Controls.Add(Me.TxSQL)
        Me.Controls.Add(Me.BtRun)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrSupport"
        Me.Text = "SQL Commander "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
