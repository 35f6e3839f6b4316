<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrBackupPassword
    Inherits RalmeVio.bsForm

    Friend WithEvents TxPwd As bsTextbox
    Friend WithEvents BtOK As BtZentevel
    Friend WithEvents BtCancel As BtZentevel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsGroupBox1 As BsGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.BtOK = New RalmeVio.BtZentevel
        Me.BtCancel = New RalmeVio.BtZentevel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.TxPwd = New RalmeVio.bsTextbox
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BtOK)
        Me.BsGroupBox1.Controls.Add(Me.BtCancel)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.TxPwd)
        Me.BsGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(233, 124)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(14, 78)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(108, 25)
        Me.BtOK.TabIndex = 2
        Me.BtOK.Text = "OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(128, 78)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 3
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(12, 16)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(208, 24)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Enter backup password"
        '
        'TxPwd
        '
        Me.TxPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPwd.ForeColor = System.Drawing.Color.Red
        Me.TxPwd.IsGreenEmptyAlways = False
        Me.TxPwd.IsMandatory = False
        Me.TxPwd.Location = New System.Drawing.Point(14, 43)
        Me.TxPwd.Name = "TxPwd"
        Me.TxPwd.PasswordChar = "*"c
        Me.TxPwd.Size = New System.Drawing.Size(204, 29)
        Me.TxPwd.TabIndex = 1
        Me.TxPwd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FrBackupPassword
        '
        Me.AcceptButton = Me.BtOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(233, 124)
        Me.ControlBox = False
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Name = "FrBackupPassword"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
