<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrBackup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrBackup))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lb_Progress = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BsGroupBox1 = New BsGroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Lb1 = New BsLabel()
        Me.TxPwd = New bsTextbox()
        Me.BsLabel4 = New BsLabel()
        Me.LbChangePath = New System.Windows.Forms.LinkLabel()
        Me.LbBackupPath = New BsLabel()
        Me.BtCancel = New bsBtClose()
        Me.LbStatus = New BsLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.backup = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.restore = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BsGroupBox2 = New BsGroupBox()
        Me.BsGroupBox3 = New BsGroupBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.BtProtectData = New System.Windows.Forms.Button()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.BsGroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(18, 732)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(557, 27)
        Me.ProgressBar1.TabIndex = 94
        '
        'lb_Progress
        '
        Me.lb_Progress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_Progress.AutoSize = True
        Me.lb_Progress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Progress.Location = New System.Drawing.Point(15, 706)
        Me.lb_Progress.Name = "lb_Progress"
        Me.lb_Progress.Size = New System.Drawing.Size(74, 16)
        Me.lb_Progress.TabIndex = 95
        Me.lb_Progress.Text = "Progress:"
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 10
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.BsGroupBox1.Controls.Add(Me.restore)
        Me.BsGroupBox1.Controls.Add(Me.Label10)
        Me.BsGroupBox1.Controls.Add(Me.Lb1)
        Me.BsGroupBox1.Controls.Add(Me.Label7)
        Me.BsGroupBox1.Controls.Add(Me.Label6)
        Me.BsGroupBox1.Controls.Add(Me.PictureBox3)
        Me.BsGroupBox1.Location = New System.Drawing.Point(15, 304)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(557, 152)
        Me.BsGroupBox1.TabIndex = 97
        Me.BsGroupBox1.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(24, 118)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(349, 17)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "Recover your data from a backup stored on this computer"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label7.Location = New System.Drawing.Point(71, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(170, 25)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "Restore your data"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(27, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(38, 44)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 103
        Me.PictureBox3.TabStop = False
        '
        'Lb1
        '
        Me.Lb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb1.ForeColor = System.Drawing.Color.Black
        Me.Lb1.Location = New System.Drawing.Point(25, 93)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(268, 25)
        Me.Lb1.TabIndex = 13
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPwd
        '
        Me.TxPwd.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPwd.IsGreenEmptyAlways = False
        Me.TxPwd.IsMandatory = False
        Me.TxPwd.Location = New System.Drawing.Point(279, 98)
        Me.TxPwd.Name = "TxPwd"
        Me.TxPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxPwd.Size = New System.Drawing.Size(142, 29)
        Me.TxPwd.TabIndex = 15
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel4.ForeColor = System.Drawing.Color.Black
        Me.BsLabel4.Location = New System.Drawing.Point(276, 78)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(64, 17)
        Me.BsLabel4.TabIndex = 14
        Me.BsLabel4.Text = "Password"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbChangePath
        '
        Me.LbChangePath.AutoSize = True
        Me.LbChangePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbChangePath.LinkColor = System.Drawing.Color.Black
        Me.LbChangePath.Location = New System.Drawing.Point(23, 110)
        Me.LbChangePath.Name = "LbChangePath"
        Me.LbChangePath.Size = New System.Drawing.Size(95, 16)
        Me.LbChangePath.TabIndex = 12
        Me.LbChangePath.TabStop = True
        Me.LbChangePath.Text = "Change Path"
        '
        'LbBackupPath
        '
        Me.LbBackupPath.BackColor = System.Drawing.Color.Transparent
        Me.LbBackupPath.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbBackupPath.ForeColor = System.Drawing.Color.Black
        Me.LbBackupPath.Location = New System.Drawing.Point(22, 87)
        Me.LbBackupPath.Name = "LbBackupPath"
        Me.LbBackupPath.Size = New System.Drawing.Size(248, 20)
        Me.LbBackupPath.TabIndex = 10
        Me.LbBackupPath.Text = "<Backup Path>"
        Me.LbBackupPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtCancel
        '
        Me.BtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(436, 760)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(142, 36)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Close"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbStatus
        '
        Me.LbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbStatus.ForeColor = System.Drawing.Color.Blue
        Me.LbStatus.Location = New System.Drawing.Point(22, 682)
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(414, 25)
        Me.LbStatus.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(590, 80)
        Me.Panel1.TabIndex = 99
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(70, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(317, 17)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Protect your data locally or with secure cloud backup"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(19, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(45, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 100
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(68, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(281, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Backup and Restore"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(-9, 80)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(607, 61)
        Me.Panel2.TabIndex = 100
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(189, -1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(229, 61)
        Me.Panel3.TabIndex = 101
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(65, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(222, 15)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "Create a secure backup on this computer"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label3.Location = New System.Drawing.Point(64, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(169, 25)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Backup your data"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(23, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(38, 46)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 104
        Me.PictureBox2.TabStop = False
        '
        'backup
        '
        Me.backup.BackColor = System.Drawing.Color.DodgerBlue
        Me.backup.FlatAppearance.BorderSize = 0
        Me.backup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.backup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.backup.ForeColor = System.Drawing.Color.Transparent
        Me.backup.Location = New System.Drawing.Point(445, 91)
        Me.backup.Name = "backup"
        Me.backup.Size = New System.Drawing.Size(96, 36)
        Me.backup.TabIndex = 16
        Me.backup.Text = "Backup Now"
        Me.backup.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(22, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Backup to this computer"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel8.Controls.Add(Me.PictureBox4)
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Location = New System.Drawing.Point(89, 349)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(454, 24)
        Me.Panel8.TabIndex = 108
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(6, 5)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(17, 18)
        Me.PictureBox4.TabIndex = 9
        Me.PictureBox4.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.AliceBlue
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(25, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(362, 15)
        Me.Label8.TabIndex = 107
        Me.Label8.Text = "Restoring will overwrite your current data. This cannot be undone."
        '
        'restore
        '
        Me.restore.BackColor = System.Drawing.Color.DodgerBlue
        Me.restore.FlatAppearance.BorderSize = 0
        Me.restore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.restore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.restore.ForeColor = System.Drawing.Color.Transparent
        Me.restore.Location = New System.Drawing.Point(445, 99)
        Me.restore.Name = "restore"
        Me.restore.Size = New System.Drawing.Size(96, 36)
        Me.restore.TabIndex = 16
        Me.restore.Text = "Restore Now"
        Me.restore.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label6.Location = New System.Drawing.Point(24, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Restore from this computer"
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox2.BackColor = System.Drawing.Color.AliceBlue
        Me.BsGroupBox2.Controls.Add(Me.backup)
        Me.BsGroupBox2.Controls.Add(Me.PictureBox2)
        Me.BsGroupBox2.Controls.Add(Me.Label4)
        Me.BsGroupBox2.Controls.Add(Me.LbChangePath)
        Me.BsGroupBox2.Controls.Add(Me.TxPwd)
        Me.BsGroupBox2.Controls.Add(Me.LbBackupPath)
        Me.BsGroupBox2.Controls.Add(Me.Label3)
        Me.BsGroupBox2.Controls.Add(Me.Label5)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox2.Location = New System.Drawing.Point(15, 151)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(557, 142)
        Me.BsGroupBox2.TabIndex = 108
        Me.BsGroupBox2.TabStop = False
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox3.BackColor = System.Drawing.Color.AliceBlue
        Me.BsGroupBox3.Controls.Add(Me.BtProtectData)
        Me.BsGroupBox3.Controls.Add(Me.Label19)
        Me.BsGroupBox3.Controls.Add(Me.Label18)
        Me.BsGroupBox3.Controls.Add(Me.Label17)
        Me.BsGroupBox3.Controls.Add(Me.Label16)
        Me.BsGroupBox3.Controls.Add(Me.Label15)
        Me.BsGroupBox3.Controls.Add(Me.Label14)
        Me.BsGroupBox3.Controls.Add(Me.Label13)
        Me.BsGroupBox3.Controls.Add(Me.Label12)
        Me.BsGroupBox3.Controls.Add(Me.Label11)
        Me.BsGroupBox3.Controls.Add(Me.PictureBox6)
        Me.BsGroupBox3.Controls.Add(Me.PictureBox5)
        Me.BsGroupBox3.Location = New System.Drawing.Point(15, 463)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(557, 213)
        Me.BsGroupBox3.TabIndex = 109
        Me.BsGroupBox3.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(27, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(38, 44)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 110
        Me.PictureBox5.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label11.Location = New System.Drawing.Point(71, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(176, 25)
        Me.Label11.TabIndex = 111
        Me.Label11.Text = "PM Cloud Backup"
        '
        'Label12
        '
        Me.Label12.AutoSize = False
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(24, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(390, 20)
        Me.Label12.TabIndex = 112
        Me.Label12.Text = "Automatic offsite protection — even if this computer fails."
        '
        'Label13
        '
        Me.Label13.AutoSize = False
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(390, 34)
        Me.Label13.TabIndex = 113
        Me.Label13.Text = "If this computer crashes, gets stolen, or hit by ransomware — your local backup may not save you."
        '
        'Label14
        '
        Me.Label14.AutoSize = False
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(24, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(390, 34)
        Me.Label14.TabIndex = 114
        Me.Label14.Text = "RalmeVio PM Cloud Backup keeps a secure copy of your data offsite so you can recover quickly and keep working."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 176)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(170, 15)
        Me.Label15.TabIndex = 115
        Me.Label15.Text = "• Automatic daily backups"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(24, 192)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(130, 15)
        Me.Label16.TabIndex = 116
        Me.Label16.Text = "• Secure offsite storage"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(200, 176)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(193, 15)
        Me.Label17.TabIndex = 117
        Me.Label17.Text = "• Fast recovery on any machine"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(200, 192)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(271, 15)
        Me.Label18.TabIndex = 118
        Me.Label18.Text = "• No manual steps required"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(92, 51)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(223, 13)
        Me.Label19.TabIndex = 119
        Me.Label19.Text = "Cloud Backup requires an active subscription."
        '
        'BtProtectData
        '
        Me.BtProtectData.BackColor = System.Drawing.Color.DodgerBlue
        Me.BtProtectData.FlatAppearance.BorderSize = 0
        Me.BtProtectData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtProtectData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtProtectData.ForeColor = System.Drawing.Color.Transparent
        Me.BtProtectData.Location = New System.Drawing.Point(429, 166)
        Me.BtProtectData.Name = "BtProtectData"
        Me.BtProtectData.Size = New System.Drawing.Size(112, 36)
        Me.BtProtectData.TabIndex = 120
        Me.BtProtectData.Text = "Protect My Data"
        Me.BtProtectData.UseVisualStyleBackColor = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(72, 50)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(15, 15)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 121
        Me.PictureBox6.TabStop = False
        '
        'FrBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(590, 808)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lb_Progress)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.LbStatus)
        Me.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrBackup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Backup & Restore"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lb_Progress As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents LbStatus As BsLabel
    Friend WithEvents LbBackupPath As BsLabel
    Friend WithEvents LbChangePath As System.Windows.Forms.LinkLabel
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents Lb1 As BsLabel
    Friend WithEvents TxPwd As bsTextbox
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents backup As System.Windows.Forms.Button
    Friend WithEvents restore As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents BtProtectData As System.Windows.Forms.Button
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents BtCancel As bsBtClose
End Class
