<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrLogin
    Inherits RalmeVio.bsForm

    Friend WithEvents TxUserId As bsTextbox
    Friend WithEvents TxPassword As bsTextbox
    Friend WithEvents BtOK As BtZentevel
    Friend WithEvents BtCancel As BtZentevel
    Friend WithEvents LbUserId As BsLabel
    Friend WithEvents LbPassword As BsLabel
    Friend WithEvents LbDatabase As BsLabel
    Friend WithEvents BsGroupBox1 As BsGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.LbUserId = New RalmeVio.BsLabel
        Me.TxUserId = New RalmeVio.bsTextbox
        Me.LbPassword = New RalmeVio.BsLabel
        Me.TxPassword = New RalmeVio.bsTextbox
        Me.LbDatabase = New RalmeVio.BsLabel
        Me.BtOK = New RalmeVio.BtZentevel
        Me.BtCancel = New RalmeVio.BtZentevel
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.LbUserId)
        Me.BsGroupBox1.Controls.Add(Me.TxUserId)
        Me.BsGroupBox1.Controls.Add(Me.LbPassword)
        Me.BsGroupBox1.Controls.Add(Me.TxPassword)
        Me.BsGroupBox1.Controls.Add(Me.LbDatabase)
        Me.BsGroupBox1.Controls.Add(Me.BtOK)
        Me.BsGroupBox1.Controls.Add(Me.BtCancel)
        Me.BsGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(284, 156)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'LbUserId
        '
        Me.LbUserId.AutoSize = True
        Me.LbUserId.Location = New System.Drawing.Point(14, 22)
        Me.LbUserId.Name = "LbUserId"
        Me.LbUserId.Size = New System.Drawing.Size(43, 13)
        Me.LbUserId.TabIndex = 0
        Me.LbUserId.Text = "User Id"
        '
        'TxUserId
        '
        Me.TxUserId.Location = New System.Drawing.Point(90, 19)
        Me.TxUserId.MaxLength = 30
        Me.TxUserId.Name = "TxUserId"
        Me.TxUserId.Size = New System.Drawing.Size(178, 20)
        Me.TxUserId.TabIndex = 1
        '
        'LbPassword
        '
        Me.LbPassword.AutoSize = True
        Me.LbPassword.Location = New System.Drawing.Point(14, 52)
        Me.LbPassword.Name = "LbPassword"
        Me.LbPassword.Size = New System.Drawing.Size(53, 13)
        Me.LbPassword.TabIndex = 2
        Me.LbPassword.Text = "Password"
        '
        'TxPassword
        '
        Me.TxPassword.Location = New System.Drawing.Point(90, 49)
        Me.TxPassword.MaxLength = 30
        Me.TxPassword.Name = "TxPassword"
        Me.TxPassword.PasswordChar = "*"c
        Me.TxPassword.Size = New System.Drawing.Size(178, 20)
        Me.TxPassword.TabIndex = 3
        '
        'LbDatabase
        '
        Me.LbDatabase.AutoSize = True
        Me.LbDatabase.Location = New System.Drawing.Point(14, 82)
        Me.LbDatabase.Name = "LbDatabase"
        Me.LbDatabase.Size = New System.Drawing.Size(0, 13)
        Me.LbDatabase.TabIndex = 4
        Me.LbDatabase.Text = ""
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(90, 112)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(86, 25)
        Me.BtOK.TabIndex = 5
        Me.BtOK.Text = "OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(182, 112)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(86, 25)
        Me.BtCancel.TabIndex = 6
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrLogin
        '
        Me.AcceptButton = Me.BtOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(284, 156)
        Me.ControlBox = False
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
