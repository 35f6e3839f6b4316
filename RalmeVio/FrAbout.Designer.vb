<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrAbout
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAbout))
        Me.BtClose = New RalmeVio.BtZentevel()
        Me.Lb2 = New System.Windows.Forms.Label()
        Me.Lb1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxLicenseCode = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LbRegCompany = New System.Windows.Forms.Label()
        Me.LbRegOwner = New System.Windows.Forms.Label()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.LnkRemoveLic = New System.Windows.Forms.LinkLabel()
        Me.LnkDeactivateLic = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxRemainingDays = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxLicenseType = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LbRelease = New System.Windows.Forms.Label()
        Me.LbVersion = New System.Windows.Forms.Label()
        Me.LnSelleRex = New System.Windows.Forms.LinkLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PcHeaderIcon = New System.Windows.Forms.PictureBox()
        Me.BsGroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PcHeaderIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(309, 356)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(198, 36)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lb2
        '
        Me.Lb2.BackColor = System.Drawing.Color.Transparent
        Me.Lb2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb2.ForeColor = System.Drawing.Color.Black
        Me.Lb2.Location = New System.Drawing.Point(7, 41)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(122, 20)
        Me.Lb2.TabIndex = 10
        Me.Lb2.Text = "Company :"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lb1
        '
        Me.Lb1.BackColor = System.Drawing.Color.Transparent
        Me.Lb1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb1.ForeColor = System.Drawing.Color.Black
        Me.Lb1.Location = New System.Drawing.Point(7, 16)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(122, 20)
        Me.Lb1.TabIndex = 9
        Me.Lb1.Text = "Owner :"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(0, 363)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(284, 25)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "© 2026 Example Software LLC. All rights reserved."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxLicenseCode
        '
        Me.TxLicenseCode.BackColor = System.Drawing.Color.Transparent
        Me.TxLicenseCode.ForeColor = System.Drawing.Color.Black
        Me.TxLicenseCode.Location = New System.Drawing.Point(135, 120)
        Me.TxLicenseCode.Name = "TxLicenseCode"
        Me.TxLicenseCode.Size = New System.Drawing.Size(356, 52)
        Me.TxLicenseCode.TabIndex = 14
        Me.TxLicenseCode.Text = "?"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(20, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 25)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "(555) 010-0100"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbRegCompany
        '
        Me.LbRegCompany.BackColor = System.Drawing.Color.Transparent
        Me.LbRegCompany.ForeColor = System.Drawing.Color.Black
        Me.LbRegCompany.Location = New System.Drawing.Point(135, 45)
        Me.LbRegCompany.Name = "LbRegCompany"
        Me.LbRegCompany.Size = New System.Drawing.Size(351, 20)
        Me.LbRegCompany.TabIndex = 22
        Me.LbRegCompany.Text = "?"
        Me.LbRegCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbRegOwner
        '
        Me.LbRegOwner.BackColor = System.Drawing.Color.Transparent
        Me.LbRegOwner.ForeColor = System.Drawing.Color.Black
        Me.LbRegOwner.Location = New System.Drawing.Point(135, 16)
        Me.LbRegOwner.Name = "LbRegOwner"
        Me.LbRegOwner.Size = New System.Drawing.Size(351, 20)
        Me.LbRegOwner.TabIndex = 21
        Me.LbRegOwner.Text = "?"
        Me.LbRegOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.BsGroupBox1.Controls.Add(Me.Label4)
        Me.BsGroupBox1.Controls.Add(Me.TxRemainingDays)
        Me.BsGroupBox1.Controls.Add(Me.Label3)
        Me.BsGroupBox1.Controls.Add(Me.TxLicenseType)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.Lb1)
        Me.BsGroupBox1.Controls.Add(Me.Lb2)
        Me.BsGroupBox1.Controls.Add(Me.TxLicenseCode)
        Me.BsGroupBox1.Controls.Add(Me.LbRegOwner)
        Me.BsGroupBox1.Controls.Add(Me.LbRegCompany)
        Me.BsGroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsGroupBox1.Location = New System.Drawing.Point(5, 162)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(500, 188)
        Me.BsGroupBox1.TabIndex = 91
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "License details"
        '
        'LnkRemoveLic
        '
        Me.LnkRemoveLic.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnkRemoveLic.ForeColor = System.Drawing.Color.Transparent
        Me.LnkRemoveLic.LinkColor = System.Drawing.Color.Blue
        Me.LnkRemoveLic.Location = New System.Drawing.Point(344, 48)
        Me.LnkRemoveLic.Name = "LnkRemoveLic"
        Me.LnkRemoveLic.Size = New System.Drawing.Size(130, 22)
        Me.LnkRemoveLic.TabIndex = 28
        Me.LnkRemoveLic.TabStop = True
        Me.LnkRemoveLic.Text = "Remove License"
        Me.LnkRemoveLic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LnkDeactivateLic
        '
        Me.LnkDeactivateLic.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnkDeactivateLic.ForeColor = System.Drawing.Color.Transparent
        Me.LnkDeactivateLic.LinkColor = System.Drawing.Color.Blue
        Me.LnkDeactivateLic.Location = New System.Drawing.Point(6, -9)
        Me.LnkDeactivateLic.Name = "LnkDeactivateLic"
        Me.LnkDeactivateLic.Size = New System.Drawing.Size(123, 45)
        Me.LnkDeactivateLic.TabIndex = 19
        Me.LnkDeactivateLic.TabStop = True
        Me.LnkDeactivateLic.Text = "Deactivate License"
        Me.LnkDeactivateLic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LnkDeactivateLic.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(7, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 20)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Remaining Days :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxRemainingDays
        '
        Me.TxRemainingDays.BackColor = System.Drawing.Color.Transparent
        Me.TxRemainingDays.ForeColor = System.Drawing.Color.Black
        Me.TxRemainingDays.Location = New System.Drawing.Point(135, 91)
        Me.TxRemainingDays.Name = "TxRemainingDays"
        Me.TxRemainingDays.Size = New System.Drawing.Size(351, 20)
        Me.TxRemainingDays.TabIndex = 27
        Me.TxRemainingDays.Text = "?"
        Me.TxRemainingDays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(7, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 20)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "License Type :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxLicenseType
        '
        Me.TxLicenseType.BackColor = System.Drawing.Color.Transparent
        Me.TxLicenseType.ForeColor = System.Drawing.Color.Black
        Me.TxLicenseType.Location = New System.Drawing.Point(135, 68)
        Me.TxLicenseType.Name = "TxLicenseType"
        Me.TxLicenseType.Size = New System.Drawing.Size(351, 20)
        Me.TxLicenseType.TabIndex = 25
        Me.TxLicenseType.Text = "?"
        Me.TxLicenseType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(7, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 20)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "License Code :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(84, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(250, 20)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Medical Practice Management Software"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PcHeaderIcon
        '
        Me.PcHeaderIcon.BackColor = System.Drawing.Color.Transparent
        Me.PcHeaderIcon.Location = New System.Drawing.Point(34, 17)
        Me.PcHeaderIcon.Margin = New System.Windows.Forms.Padding(0)
        Me.PcHeaderIcon.Name = "PcHeaderIcon"
        Me.PcHeaderIcon.Padding = New System.Windows.Forms.Padding(0)
        Me.PcHeaderIcon.Size = New System.Drawing.Size(38, 38)
        Me.PcHeaderIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PcHeaderIcon.TabIndex = 29
        Me.PcHeaderIcon.TabStop = False
        '
        'LbRelease
        '
        Me.LbRelease.BackColor = System.Drawing.Color.Transparent
        Me.LbRelease.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbRelease.ForeColor = System.Drawing.Color.White
        Me.LbRelease.Location = New System.Drawing.Point(33, 24)
        Me.LbRelease.Name = "LbRelease"
        Me.LbRelease.Size = New System.Drawing.Size(64, 20)
        Me.LbRelease.TabIndex = 3
        Me.LbRelease.Text = "XXXXXXX"
        Me.LbRelease.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbVersion
        '
        Me.LbVersion.BackColor = System.Drawing.Color.Transparent
        Me.LbVersion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbVersion.ForeColor = System.Drawing.Color.White
        Me.LbVersion.Location = New System.Drawing.Point(322, 26)
        Me.LbVersion.Name = "LbVersion"
        Me.LbVersion.Size = New System.Drawing.Size(149, 20)
        Me.LbVersion.TabIndex = 2
        Me.LbVersion.Text = "Ver. XXXXX"
        Me.LbVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LnSelleRex
        '
        Me.LnSelleRex.BackColor = System.Drawing.Color.Transparent
        Me.LnSelleRex.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LnSelleRex.LinkColor = System.Drawing.Color.White
        Me.LnSelleRex.Location = New System.Drawing.Point(3, 25)
        Me.LnSelleRex.Name = "LnSelleRex"
        Me.LnSelleRex.Size = New System.Drawing.Size(130, 15)
        Me.LnSelleRex.TabIndex = 18
        Me.LnSelleRex.TabStop = True
        Me.LnSelleRex.Text = "www.vendor.example"
        Me.LnSelleRex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.GroupBox2.Controls.Add(Me.LnkRemoveLic)
        Me.GroupBox2.Controls.Add(Me.LnkDeactivateLic)
        Me.GroupBox2.Controls.Add(Me.Panel3)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.PcHeaderIcon)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.LbVersion)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.GroupBox2.Location = New System.Drawing.Point(5, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(500, 136)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.LnSelleRex)
        Me.Panel3.Location = New System.Drawing.Point(334, 73)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(140, 50)
        Me.Panel3.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(44, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Website"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(175, 73)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(153, 50)
        Me.Panel2.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(46, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Support"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.LbRelease)
        Me.Panel1.Location = New System.Drawing.Point(26, 74)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(143, 50)
        Me.Panel1.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(51, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Release"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(84, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 30)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "RalmeVio PM"
        '
        'FrAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(519, 408)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label7)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrAbout"
        Me.Text = "FrAbout"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PcHeaderIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsGroupBox1 As BsGroupBox

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LbRelease As System.Windows.Forms.Label
    Friend WithEvents LbVersion As System.Windows.Forms.Label
    Friend WithEvents LnSelleRex As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxRemainingDays As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxLicenseType As System.Windows.Forms.Label
    Friend WithEvents LnkDeactivateLic As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkRemoveLic As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents PcHeaderIcon As PictureBox
    Friend WithEvents TxLicenseCode As Label
    Friend WithEvents BtClose As BtZentevel
    Friend WithEvents Label7 As Label
    Friend WithEvents Lb2 As Label
    Friend WithEvents Lb1 As Label
    Friend WithEvents LbRegOwner As Label
    Friend WithEvents LbRegCompany As Label
    Friend WithEvents Label2 As Label
End Class
