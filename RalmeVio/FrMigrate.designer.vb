Partial Class FrMigrate
    Inherits RalmeVio.bsFormRf

    Friend WithEvents TxFoxPath As RalmeVio.bsTextbox
    Friend WithEvents BtBrowse As RalmeVio.BtZentevel
    Friend WithEvents LbLog As System.Windows.Forms.ListBox
    Friend WithEvents BtRun As RalmeVio.bsBtOk
    Friend WithEvents BtCancel As RalmeVio.bsBtExit
    Friend WithEvents PbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents LbStauts As RalmeVio.BsLabel
    Friend WithEvents lblFoxDBPath As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtMySqlSchema As bsTextbox
    Friend WithEvents SpBox1 As RalmeVio.spBox

    Private Sub InitializeComponent()
        Me.BtBrowse = New RalmeVio.BtZentevel()
        Me.TxFoxPath = New RalmeVio.bsTextbox()
        Me.LbLog = New System.Windows.Forms.ListBox()
        Me.BtRun = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtExit()
        Me.PbStatus = New System.Windows.Forms.ProgressBar()
        Me.LbStauts = New RalmeVio.BsLabel()
        Me.lblFoxDBPath = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMySqlSchema = New RalmeVio.bsTextbox()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.SuspendLayout()
        '
        'BtBrowse
        '
        Me.BtBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BtBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBrowse.Hint = ""
        Me.BtBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBrowse.Location = New System.Drawing.Point(528, 21)
        Me.BtBrowse.Name = "BtBrowse"
        Me.BtBrowse.Size = New System.Drawing.Size(24, 20)
        Me.BtBrowse.TabIndex = 2
        Me.BtBrowse.Text = "..."
        Me.BtBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxFoxPath
        '
        Me.TxFoxPath.IsGreenEmptyAlways = False
        Me.TxFoxPath.IsMandatory = False
        Me.TxFoxPath.Location = New System.Drawing.Point(140, 21)
        Me.TxFoxPath.Name = "TxFoxPath"
        Me.TxFoxPath.Size = New System.Drawing.Size(382, 20)
        Me.TxFoxPath.TabIndex = 1
        '
        'LbLog
        '
        Me.LbLog.FormattingEnabled = True
        Me.LbLog.Location = New System.Drawing.Point(12, 90)
        Me.LbLog.Name = "LbLog"
        Me.LbLog.Size = New System.Drawing.Size(556, 147)
        Me.LbLog.TabIndex = 4
        '
        'BtRun
        '
        Me.BtRun.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BtRun.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRun.Hint = ""
        Me.BtRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRun.Location = New System.Drawing.Point(378, 248)
        Me.BtRun.Name = "BtRun"
        Me.BtRun.Size = New System.Drawing.Size(90, 25)
        Me.BtRun.TabIndex = 5
        Me.BtRun.Text = "Run"
        Me.BtRun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(478, 248)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 6
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PbStatus
        '
        Me.PbStatus.Location = New System.Drawing.Point(12, 248)
        Me.PbStatus.Name = "PbStatus"
        Me.PbStatus.Size = New System.Drawing.Size(136, 23)
        Me.PbStatus.TabIndex = 5
        '
        'LbStauts
        '
        Me.LbStauts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbStauts.Location = New System.Drawing.Point(154, 248)
        Me.LbStauts.Name = "LbStauts"
        Me.LbStauts.Size = New System.Drawing.Size(218, 23)
        Me.LbStauts.TabIndex = 6
        Me.LbStauts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFoxDBPath
        '
        Me.lblFoxDBPath.AutoSize = True
        Me.lblFoxDBPath.Location = New System.Drawing.Point(30, 23)
        Me.lblFoxDBPath.Name = "lblFoxDBPath"
        Me.lblFoxDBPath.Size = New System.Drawing.Size(104, 13)
        Me.lblFoxDBPath.TabIndex = 7
        Me.lblFoxDBPath.Text = "FoxPro Data Folder :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "New MySQL Schema :"
        '
        'TxtMySqlSchema
        '
        Me.TxtMySqlSchema.IsGreenEmptyAlways = False
        Me.TxtMySqlSchema.IsMandatory = False
        Me.TxtMySqlSchema.Location = New System.Drawing.Point(140, 47)
        Me.TxtMySqlSchema.Name = "TxtMySqlSchema"
        Me.TxtMySqlSchema.Size = New System.Drawing.Size(131, 20)
        Me.TxtMySqlSchema.TabIndex = 3
        Me.TxtMySqlSchema.Text = "MPMOFFICEDATA"
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(12, 12)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(554, 71)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'FrMigrate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(580, 285)
        Me.Controls.Add(Me.TxtMySqlSchema)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFoxDBPath)
        Me.Controls.Add(Me.LbStauts)
        Me.Controls.Add(Me.PbStatus)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtRun)
        Me.Controls.Add(Me.LbLog)
        Me.Controls.Add(Me.TxFoxPath)
        Me.Controls.Add(Me.BtBrowse)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrMigrate"
        Me.Text = "Pro Health Billing Migration tool"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
