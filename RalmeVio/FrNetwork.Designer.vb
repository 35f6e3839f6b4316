<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrNetwork
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LbServer As System.Windows.Forms.Label
    Friend WithEvents TxServer As System.Windows.Forms.TextBox
    Friend WithEvents LbDataBase As System.Windows.Forms.Label
    Friend WithEvents LbPassword As System.Windows.Forms.Label
    Friend WithEvents LbUserId As System.Windows.Forms.Label
    Friend WithEvents TxUserId As System.Windows.Forms.TextBox
    Friend WithEvents TxPassword As RalmeVio.bsTextbox
    Friend WithEvents ChPooling As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxDbPort As System.Windows.Forms.TextBox
    Friend WithEvents BtTestConnection As RalmeVio.BtZentevel
    Friend WithEvents BtRemoteSupport As RalmeVio.BtZentevel
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmDbs As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrNetwork))
        Me.Bx1 = New RalmeVio.spBox()
        Me.LbServer = New System.Windows.Forms.Label()
        Me.TxServer = New System.Windows.Forms.TextBox()
        Me.LbDataBase = New System.Windows.Forms.Label()
        Me.LbPassword = New System.Windows.Forms.Label()
        Me.LbUserId = New System.Windows.Forms.Label()
        Me.TxUserId = New System.Windows.Forms.TextBox()
        Me.TxPassword = New RalmeVio.bsTextbox()
        Me.ChPooling = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxDbPort = New System.Windows.Forms.TextBox()
        Me.BtTestConnection = New RalmeVio.BtZentevel()
        Me.BtRemoteSupport = New RalmeVio.BtZentevel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CmDbs = New System.Windows.Forms.ComboBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bx1
        '
        Me.Bx1.Location = New System.Drawing.Point(5, 5)
        Me.Bx1.Name = "Bx1"
        Me.Bx1.Size = New System.Drawing.Size(383, 187)
        Me.Bx1.TabIndex = 0
        Me.Bx1.TabStop = False
        '
        'LbServer
        '
        Me.LbServer.Location = New System.Drawing.Point(146, 12)
        Me.LbServer.Name = "LbServer"
        Me.LbServer.Size = New System.Drawing.Size(69, 20)
        Me.LbServer.TabIndex = 8
        Me.LbServer.Text = "Server:"
        Me.LbServer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxServer
        '
        Me.TxServer.Location = New System.Drawing.Point(221, 13)
        Me.TxServer.MaxLength = 200
        Me.TxServer.Name = "TxServer"
        Me.TxServer.Size = New System.Drawing.Size(115, 20)
        Me.TxServer.TabIndex = 0
        '
        'LbDataBase
        '
        Me.LbDataBase.Location = New System.Drawing.Point(146, 90)
        Me.LbDataBase.Name = "LbDataBase"
        Me.LbDataBase.Size = New System.Drawing.Size(69, 20)
        Me.LbDataBase.TabIndex = 93
        Me.LbDataBase.Text = "Schema:"
        Me.LbDataBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPassword
        '
        Me.LbPassword.Location = New System.Drawing.Point(146, 64)
        Me.LbPassword.Name = "LbPassword"
        Me.LbPassword.Size = New System.Drawing.Size(69, 20)
        Me.LbPassword.TabIndex = 95
        Me.LbPassword.Text = "Password:"
        Me.LbPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbUserId
        '
        Me.LbUserId.Location = New System.Drawing.Point(146, 38)
        Me.LbUserId.Name = "LbUserId"
        Me.LbUserId.Size = New System.Drawing.Size(69, 20)
        Me.LbUserId.TabIndex = 97
        Me.LbUserId.Text = "User ID:"
        Me.LbUserId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxUserId
        '
        Me.TxUserId.Location = New System.Drawing.Point(221, 39)
        Me.TxUserId.MaxLength = 200
        Me.TxUserId.Name = "TxUserId"
        Me.TxUserId.Size = New System.Drawing.Size(115, 20)
        Me.TxUserId.TabIndex = 1
        '
        'TxPassword
        '
        Me.TxPassword.IsGreenEmptyAlways = False
        Me.TxPassword.IsMandatory = False
        Me.TxPassword.Location = New System.Drawing.Point(221, 65)
        Me.TxPassword.Name = "TxPassword"
        Me.TxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxPassword.Size = New System.Drawing.Size(115, 20)
        Me.TxPassword.TabIndex = 2
        '
        'ChPooling
        '
        Me.ChPooling.AutoSize = True
        Me.ChPooling.Location = New System.Drawing.Point(219, 150)
        Me.ChPooling.Name = "ChPooling"
        Me.ChPooling.Size = New System.Drawing.Size(154, 17)
        Me.ChPooling.TabIndex = 5
        Me.ChPooling.Text = "Enable Connection Pooling"
        Me.ChPooling.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(146, 119)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 20)
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "Port:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDbPort
        '
        Me.TxDbPort.Location = New System.Drawing.Point(221, 121)
        Me.TxDbPort.MaxLength = 200
        Me.TxDbPort.Name = "TxDbPort"
        Me.TxDbPort.Size = New System.Drawing.Size(59, 20)
        Me.TxDbPort.TabIndex = 4
        Me.TxDbPort.Text = "3306"
        '
        'BtTestConnection
        '
        Me.BtTestConnection.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtTestConnection.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtTestConnection.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtTestConnection.Hint = ""
        Me.BtTestConnection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtTestConnection.Location = New System.Drawing.Point(5, 202)
        Me.BtTestConnection.Name = "BtTestConnection"
        Me.BtTestConnection.Size = New System.Drawing.Size(120, 25)
        Me.BtTestConnection.TabIndex = 6
        Me.BtTestConnection.Text = "Test Connection"
        Me.BtTestConnection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRemoteSupport
        '
        Me.BtRemoteSupport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtRemoteSupport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRemoteSupport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRemoteSupport.Hint = ""
        Me.BtRemoteSupport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRemoteSupport.Location = New System.Drawing.Point(5, 233)
        Me.BtRemoteSupport.Name = "BtRemoteSupport"
        Me.BtRemoteSupport.Size = New System.Drawing.Size(120, 25)
        Me.BtRemoteSupport.TabIndex = 9
        Me.BtRemoteSupport.Text = "Remote Support"
        Me.BtRemoteSupport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(202, 202)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 7
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(298, 202)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 8
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.db_icon1
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(128, 128)
        Me.PictureBox1.TabIndex = 103
        Me.PictureBox1.TabStop = False
        '
        'CmDbs
        '
        Me.CmDbs.FormattingEnabled = True
        Me.CmDbs.Location = New System.Drawing.Point(221, 91)
        Me.CmDbs.Name = "CmDbs"
        Me.CmDbs.Size = New System.Drawing.Size(115, 21)
        Me.CmDbs.TabIndex = 3
        '
        'FrNetwork
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 270)
        Me.Controls.Add(Me.CmDbs)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtRemoteSupport)
        Me.Controls.Add(Me.BtTestConnection)
        Me.Controls.Add(Me.TxDbPort)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChPooling)
        Me.Controls.Add(Me.TxPassword)
        Me.Controls.Add(Me.LbUserId)
        Me.Controls.Add(Me.TxUserId)
        Me.Controls.Add(Me.LbPassword)
        Me.Controls.Add(Me.LbDataBase)
        Me.Controls.Add(Me.LbServer)
        Me.Controls.Add(Me.TxServer)
        Me.Controls.Add(Me.Bx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrNetwork"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Configuration"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Bx1 As spBox
End Class
