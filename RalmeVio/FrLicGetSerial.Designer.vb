<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrLicGetSerial
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LbVersion As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PcEss As System.Windows.Forms.PictureBox
    Friend WithEvents PcMedEffect As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents TxRegCompany As System.Windows.Forms.TextBox
    Friend WithEvents TxRegOwner As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ZspBox1 As RalmeVio.zspBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxLicenseCode As System.Windows.Forms.TextBox
    Friend WithEvents TxHardwareId As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrLicGetSerial))
        Me.LbVersion = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxHardwareId = New System.Windows.Forms.TextBox()
        Me.TxLicenseCode = New System.Windows.Forms.TextBox()
        Me.TxRegOwner = New System.Windows.Forms.TextBox()
        Me.TxRegCompany = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PcEss = New System.Windows.Forms.PictureBox()
        Me.PcMedEffect = New System.Windows.Forms.PictureBox()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.ZspBox1 = New RalmeVio.zspBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PcEss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PcMedEffect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LbVersion
        '
        Me.LbVersion.BackColor = System.Drawing.Color.White
        Me.LbVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbVersion.ForeColor = System.Drawing.Color.Black
        Me.LbVersion.Location = New System.Drawing.Point(360, 220)
        Me.LbVersion.Name = "LbVersion"
        Me.LbVersion.Size = New System.Drawing.Size(115, 20)
        Me.LbVersion.TabIndex = 0
        Me.LbVersion.Text = "Ver. XXXXX"
        Me.LbVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.TxHardwareId)
        Me.GroupBox1.Controls.Add(Me.TxLicenseCode)
        Me.GroupBox1.Controls.Add(Me.TxRegOwner)
        Me.GroupBox1.Controls.Add(Me.TxRegCompany)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(15, 240)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(465, 229)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TxHardwareId
        '
        Me.TxHardwareId.Location = New System.Drawing.Point(120, 100)
        Me.TxHardwareId.Name = "TxHardwareId"
        Me.TxHardwareId.Size = New System.Drawing.Size(260, 20)
        Me.TxHardwareId.TabIndex = 2
        '
        'TxLicenseCode
        '
        Me.TxLicenseCode.Location = New System.Drawing.Point(120, 126)
        Me.TxLicenseCode.Multiline = True
        Me.TxLicenseCode.Name = "TxLicenseCode"
        Me.TxLicenseCode.Size = New System.Drawing.Size(330, 97)
        Me.TxLicenseCode.TabIndex = 3
        '
        'TxRegOwner
        '
        Me.TxRegOwner.Location = New System.Drawing.Point(120, 40)
        Me.TxRegOwner.Name = "TxRegOwner"
        Me.TxRegOwner.Size = New System.Drawing.Size(330, 20)
        Me.TxRegOwner.TabIndex = 0
        '
        'TxRegCompany
        '
        Me.TxRegCompany.Location = New System.Drawing.Point(120, 70)
        Me.TxRegCompany.Name = "TxRegCompany"
        Me.TxRegCompany.Size = New System.Drawing.Size(330, 20)
        Me.TxRegCompany.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(35, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Company :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(30, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "License Code :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Your Hardware Id :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(65, 280)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Owner :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(25, 255)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "This product will be licensed to:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(15, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(311, 25)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Copyright 2024 Sample Vendor Inc."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Georgia", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(130, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(350, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Medical Practice Management Software"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(15, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "All rights reserved."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PcEss
        '
        Me.PcEss.BackColor = System.Drawing.Color.White
        Me.PcEss.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PcEss.Image = My.Resources.Resources._180_46
        Me.PcEss.Location = New System.Drawing.Point(345, 150)
        Me.PcEss.Name = "PcEss"
        Me.PcEss.Size = New System.Drawing.Size(133, 71)
        Me.PcEss.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PcEss.TabIndex = 19
        Me.PcEss.TabStop = False
        '
        'PcMedEffect
        '
        Me.PcMedEffect.BackColor = System.Drawing.Color.White
        Me.PcMedEffect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PcMedEffect.Image = My.Resources.Resources._180_46
        Me.PcMedEffect.Location = New System.Drawing.Point(15, 15)
        Me.PcMedEffect.Name = "PcMedEffect"
        Me.PcMedEffect.Size = New System.Drawing.Size(218, 95)
        Me.PcMedEffect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PcMedEffect.TabIndex = 16
        Me.PcMedEffect.TabStop = False
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(400, 486)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 1
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(305, 486)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 0
        Me.BtSave.Text = "Activate"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ZspBox1
        '
        Me.ZspBox1.BackColor = System.Drawing.Color.White
        Me.ZspBox1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ZspBox1.Location = New System.Drawing.Point(5, 5)
        Me.ZspBox1.Name = "ZspBox1"
        Me.ZspBox1.Size = New System.Drawing.Size(485, 475)
        Me.ZspBox1.TabIndex = 0
        Me.ZspBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(15, 115)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(218, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "https://www.vendor.example/"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(25, 240)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(145, 20)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Activation by License Code"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(15, 210)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(275, 25)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Support call (800) 555-0100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrLicGetSerial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(497, 523)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.PcEss)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PcMedEffect)
        Me.Controls.Add(Me.LbVersion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ZspBox1)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrLicGetSerial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PcEss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PcMedEffect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
