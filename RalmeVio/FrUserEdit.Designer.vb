<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrUserEdit
    Inherits RalmeVio.bsFormRf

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrUserEdit))
        Me.Lb1 = New System.Windows.Forms.Label()
        Me.TxLastName = New System.Windows.Forms.TextBox()
        Me.ChSuperUser = New System.Windows.Forms.CheckBox()
        Me.ChEnReport = New System.Windows.Forms.CheckBox()
        Me.TxPassword = New System.Windows.Forms.TextBox()
        Me.TxLoginId = New System.Windows.Forms.TextBox()
        Me.TxFirstName = New System.Windows.Forms.TextBox()
        Me.Lb5 = New System.Windows.Forms.Label()
        Me.Lb4 = New System.Windows.Forms.Label()
        Me.Lb2 = New System.Windows.Forms.Label()
        Me.Bx1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.TxMiddleName = New RalmeVio.bsTextbox()
        Me.ChEnSecurity = New System.Windows.Forms.CheckBox()
        Me.RbAllProviders = New System.Windows.Forms.RadioButton()
        Me.RbSelectedProviders = New System.Windows.Forms.RadioButton()
        Me.Bx3 = New System.Windows.Forms.GroupBox()
        Me.Grid1 = New RalmeVio.bsGrid()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.Bx2 = New System.Windows.Forms.GroupBox()
        Me.ChEnStatements = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.BtCustome = New RalmeVio.BtZentevel()
        Me.ChSetup = New System.Windows.Forms.CheckBox()
        Me.ChPatDel = New System.Windows.Forms.CheckBox()
        Me.ChPatEdit = New System.Windows.Forms.CheckBox()
        Me.ChPat = New System.Windows.Forms.CheckBox()
        Me.ChPayDel = New System.Windows.Forms.CheckBox()
        Me.ChPayEdit = New System.Windows.Forms.CheckBox()
        Me.ChPay = New System.Windows.Forms.CheckBox()
        Me.ChSchDel = New System.Windows.Forms.CheckBox()
        Me.ChSchEdit = New System.Windows.Forms.CheckBox()
        Me.ChSch = New System.Windows.Forms.CheckBox()
        Me.ChClaimDel = New System.Windows.Forms.CheckBox()
        Me.ChClaimEdit = New System.Windows.Forms.CheckBox()
        Me.ChClaim = New System.Windows.Forms.CheckBox()
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.ChRCM = New System.Windows.Forms.CheckBox()
        Me.Bx1.SuspendLayout()
        Me.Bx3.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bx2.SuspendLayout()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lb1
        '
        Me.Lb1.Location = New System.Drawing.Point(10, 15)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(70, 20)
        Me.Lb1.TabIndex = 0
        Me.Lb1.Text = "Last Name:"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxLastName
        '
        Me.TxLastName.Location = New System.Drawing.Point(76, 15)
        Me.TxLastName.MaxLength = 30
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(140, 20)
        Me.TxLastName.TabIndex = 1
        '
        'ChSuperUser
        '
        Me.ChSuperUser.Location = New System.Drawing.Point(13, 19)
        Me.ChSuperUser.Name = "ChSuperUser"
        Me.ChSuperUser.Size = New System.Drawing.Size(85, 20)
        Me.ChSuperUser.TabIndex = 0
        Me.ChSuperUser.Text = "Super User"
        '
        'ChEnReport
        '
        Me.ChEnReport.Location = New System.Drawing.Point(371, 133)
        Me.ChEnReport.Name = "ChEnReport"
        Me.ChEnReport.Size = New System.Drawing.Size(95, 20)
        Me.ChEnReport.TabIndex = 17
        Me.ChEnReport.Text = "Run Reports"
        '
        'TxPassword
        '
        Me.TxPassword.Location = New System.Drawing.Point(228, 43)
        Me.TxPassword.MaxLength = 30
        Me.TxPassword.Name = "TxPassword"
        Me.TxPassword.PasswordChar = "*"c
        Me.TxPassword.Size = New System.Drawing.Size(70, 20)
        Me.TxPassword.TabIndex = 5
        '
        'TxLoginId
        '
        Me.TxLoginId.Location = New System.Drawing.Point(76, 42)
        Me.TxLoginId.MaxLength = 30
        Me.TxLoginId.Name = "TxLoginId"
        Me.TxLoginId.Size = New System.Drawing.Size(70, 20)
        Me.TxLoginId.TabIndex = 4
        '
        'TxFirstName
        '
        Me.TxFirstName.Location = New System.Drawing.Point(295, 15)
        Me.TxFirstName.MaxLength = 30
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(120, 20)
        Me.TxFirstName.TabIndex = 2
        '
        'Lb5
        '
        Me.Lb5.Location = New System.Drawing.Point(152, 42)
        Me.Lb5.Name = "Lb5"
        Me.Lb5.Size = New System.Drawing.Size(70, 20)
        Me.Lb5.TabIndex = 0
        Me.Lb5.Text = "Password:"
        Me.Lb5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb4
        '
        Me.Lb4.Location = New System.Drawing.Point(10, 41)
        Me.Lb4.Name = "Lb4"
        Me.Lb4.Size = New System.Drawing.Size(65, 20)
        Me.Lb4.TabIndex = 0
        Me.Lb4.Text = "Login ID:"
        Me.Lb4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb2
        '
        Me.Lb2.Location = New System.Drawing.Point(222, 15)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(72, 20)
        Me.Lb2.TabIndex = 0
        Me.Lb2.Text = "First Name:"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bx1
        '
        Me.Bx1.Controls.Add(Me.Label2)
        Me.Bx1.Controls.Add(Me.TxMiddleName)
        Me.Bx1.Controls.Add(Me.Lb2)
        Me.Bx1.Controls.Add(Me.TxLastName)
        Me.Bx1.Controls.Add(Me.TxFirstName)
        Me.Bx1.Controls.Add(Me.Lb4)
        Me.Bx1.Controls.Add(Me.TxPassword)
        Me.Bx1.Controls.Add(Me.Lb5)
        Me.Bx1.Controls.Add(Me.TxLoginId)
        Me.Bx1.Controls.Add(Me.Lb1)
        Me.Bx1.Location = New System.Drawing.Point(5, 5)
        Me.Bx1.Name = "Bx1"
        Me.Bx1.Size = New System.Drawing.Size(480, 73)
        Me.Bx1.TabIndex = 0
        Me.Bx1.TabStop = False
        Me.Bx1.Text = " User Data "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(420, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "MI:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxMiddleName
        '
        Me.TxMiddleName.IsGreenEmptyAlways = False
        Me.TxMiddleName.IsMandatory = False
        Me.TxMiddleName.Location = New System.Drawing.Point(450, 15)
        Me.TxMiddleName.MaxLength = 30
        Me.TxMiddleName.Name = "TxMiddleName"
        Me.TxMiddleName.Size = New System.Drawing.Size(20, 20)
        Me.TxMiddleName.TabIndex = 3
        '
        'ChEnSecurity
        '
        Me.ChEnSecurity.Location = New System.Drawing.Point(13, 39)
        Me.ChEnSecurity.Name = "ChEnSecurity"
        Me.ChEnSecurity.Size = New System.Drawing.Size(120, 20)
        Me.ChEnSecurity.TabIndex = 1
        Me.ChEnSecurity.Text = "Access to Security"
        '
        'RbAllProviders
        '
        Me.RbAllProviders.AutoSize = True
        Me.RbAllProviders.Location = New System.Drawing.Point(10, 20)
        Me.RbAllProviders.Name = "RbAllProviders"
        Me.RbAllProviders.Size = New System.Drawing.Size(83, 17)
        Me.RbAllProviders.TabIndex = 31
        Me.RbAllProviders.TabStop = True
        Me.RbAllProviders.Text = "&All Providers"
        Me.RbAllProviders.UseVisualStyleBackColor = True
        '
        'RbSelectedProviders
        '
        Me.RbSelectedProviders.AutoSize = True
        Me.RbSelectedProviders.Location = New System.Drawing.Point(10, 40)
        Me.RbSelectedProviders.Name = "RbSelectedProviders"
        Me.RbSelectedProviders.Size = New System.Drawing.Size(114, 17)
        Me.RbSelectedProviders.TabIndex = 32
        Me.RbSelectedProviders.TabStop = True
        Me.RbSelectedProviders.Text = "&Selected Providers"
        Me.RbSelectedProviders.UseVisualStyleBackColor = True
        '
        'Bx3
        '
        Me.Bx3.Controls.Add(Me.Grid1)
        Me.Bx3.Controls.Add(Me.RbAllProviders)
        Me.Bx3.Controls.Add(Me.RbSelectedProviders)
        Me.Bx3.Location = New System.Drawing.Point(5, 273)
        Me.Bx3.Name = "Bx3"
        Me.Bx3.Size = New System.Drawing.Size(480, 240)
        Me.Bx3.TabIndex = 2
        Me.Bx3.TabStop = False
        Me.Bx3.Text = " Available Providers "
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToOrderColumns = True
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.IsReadOnly = False
        Me.Grid1.Location = New System.Drawing.Point(10, 60)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.RowTemplate.Height = 18
        Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid1.ShowCellToolTips = False
        Me.Grid1.Size = New System.Drawing.Size(460, 165)
        Me.Grid1.TabIndex = 33
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(395, 518)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(300, 518)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 91
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Bx2
        '
        Me.Bx2.Controls.Add(Me.ChRCM)
        Me.Bx2.Controls.Add(Me.ChEnStatements)
        Me.Bx2.Controls.Add(Me.GroupBox3)
        Me.Bx2.Controls.Add(Me.BtCustome)
        Me.Bx2.Controls.Add(Me.ChSetup)
        Me.Bx2.Controls.Add(Me.ChPatDel)
        Me.Bx2.Controls.Add(Me.ChPatEdit)
        Me.Bx2.Controls.Add(Me.ChPat)
        Me.Bx2.Controls.Add(Me.ChPayDel)
        Me.Bx2.Controls.Add(Me.ChEnReport)
        Me.Bx2.Controls.Add(Me.ChPayEdit)
        Me.Bx2.Controls.Add(Me.ChPay)
        Me.Bx2.Controls.Add(Me.ChSchDel)
        Me.Bx2.Controls.Add(Me.ChSchEdit)
        Me.Bx2.Controls.Add(Me.ChSch)
        Me.Bx2.Controls.Add(Me.ChEnSecurity)
        Me.Bx2.Controls.Add(Me.ChSuperUser)
        Me.Bx2.Controls.Add(Me.ChClaimDel)
        Me.Bx2.Controls.Add(Me.ChClaimEdit)
        Me.Bx2.Controls.Add(Me.ChClaim)
        Me.Bx2.Location = New System.Drawing.Point(5, 84)
        Me.Bx2.Name = "Bx2"
        Me.Bx2.Size = New System.Drawing.Size(480, 183)
        Me.Bx2.TabIndex = 1
        Me.Bx2.TabStop = False
        Me.Bx2.Text = " User Rights"
        '
        'ChEnStatements
        '
        Me.ChEnStatements.Location = New System.Drawing.Point(13, 60)
        Me.ChEnStatements.Name = "ChEnStatements"
        Me.ChEnStatements.Size = New System.Drawing.Size(160, 20)
        Me.ChEnStatements.TabIndex = 2
        Me.ChEnStatements.Text = "Statements"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(13, 99)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(457, 5)
        Me.GroupBox3.TabIndex = 119
        Me.GroupBox3.TabStop = False
        '
        'BtCustome
        '
        Me.BtCustome.BackColor = System.Drawing.Color.FromArgb(0, 240, 240, 240)
        Me.BtCustome.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCustome.Hint = ""
        Me.BtCustome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCustome.Location = New System.Drawing.Point(386, 152)
        Me.BtCustome.Name = "BtCustome"
        Me.BtCustome.Size = New System.Drawing.Size(69, 25)
        Me.BtCustome.TabIndex = 18
        Me.BtCustome.Text = "&Customize"
        Me.BtCustome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChSetup
        '
        Me.ChSetup.Location = New System.Drawing.Point(371, 113)
        Me.ChSetup.Name = "ChSetup"
        Me.ChSetup.Size = New System.Drawing.Size(95, 20)
        Me.ChSetup.TabIndex = 16
        Me.ChSetup.Text = "Setup"
        '
        'ChPatDel
        '
        Me.ChPatDel.Location = New System.Drawing.Point(28, 154)
        Me.ChPatDel.Name = "ChPatDel"
        Me.ChPatDel.Size = New System.Drawing.Size(90, 20)
        Me.ChPatDel.TabIndex = 12
        Me.ChPatDel.Text = "Delete Data"
        '
        'ChPatEdit
        '
        Me.ChPatEdit.Location = New System.Drawing.Point(28, 133)
        Me.ChPatEdit.Name = "ChPatEdit"
        Me.ChPatEdit.Size = New System.Drawing.Size(80, 20)
        Me.ChPatEdit.TabIndex = 11
        Me.ChPatEdit.Text = "Edit Data"
        '
        'ChPat
        '
        Me.ChPat.Location = New System.Drawing.Point(13, 113)
        Me.ChPat.Name = "ChPat"
        Me.ChPat.Size = New System.Drawing.Size(95, 20)
        Me.ChPat.TabIndex = 10
        Me.ChPat.Text = "Patient Data"
        '
        'ChPayDel
        '
        Me.ChPayDel.Location = New System.Drawing.Point(204, 154)
        Me.ChPayDel.Name = "ChPayDel"
        Me.ChPayDel.Size = New System.Drawing.Size(90, 20)
        Me.ChPayDel.TabIndex = 15
        Me.ChPayDel.Text = "Delete Data"
        '
        'ChPayEdit
        '
        Me.ChPayEdit.Location = New System.Drawing.Point(204, 133)
        Me.ChPayEdit.Name = "ChPayEdit"
        Me.ChPayEdit.Size = New System.Drawing.Size(80, 20)
        Me.ChPayEdit.TabIndex = 14
        Me.ChPayEdit.Text = "Edit Data"
        '
        'ChPay
        '
        Me.ChPay.Location = New System.Drawing.Point(189, 113)
        Me.ChPay.Name = "ChPay"
        Me.ChPay.Size = New System.Drawing.Size(95, 20)
        Me.ChPay.TabIndex = 13
        Me.ChPay.Text = "Pay && Adj"
        '
        'ChSchDel
        '
        Me.ChSchDel.Location = New System.Drawing.Point(386, 60)
        Me.ChSchDel.Name = "ChSchDel"
        Me.ChSchDel.Size = New System.Drawing.Size(90, 20)
        Me.ChSchDel.TabIndex = 9
        Me.ChSchDel.Text = "Delete Data"
        '
        'ChSchEdit
        '
        Me.ChSchEdit.Location = New System.Drawing.Point(386, 39)
        Me.ChSchEdit.Name = "ChSchEdit"
        Me.ChSchEdit.Size = New System.Drawing.Size(80, 20)
        Me.ChSchEdit.TabIndex = 8
        Me.ChSchEdit.Text = "Edit Data"
        '
        'ChSch
        '
        Me.ChSch.Location = New System.Drawing.Point(371, 19)
        Me.ChSch.Name = "ChSch"
        Me.ChSch.Size = New System.Drawing.Size(95, 20)
        Me.ChSch.TabIndex = 7
        Me.ChSch.Text = "Schedule"
        '
        'ChClaimDel
        '
        Me.ChClaimDel.Location = New System.Drawing.Point(204, 60)
        Me.ChClaimDel.Name = "ChClaimDel"
        Me.ChClaimDel.Size = New System.Drawing.Size(90, 20)
        Me.ChClaimDel.TabIndex = 6
        Me.ChClaimDel.Text = "Delete Data"
        '
        'ChClaimEdit
        '
        Me.ChClaimEdit.Location = New System.Drawing.Point(204, 39)
        Me.ChClaimEdit.Name = "ChClaimEdit"
        Me.ChClaimEdit.Size = New System.Drawing.Size(80, 20)
        Me.ChClaimEdit.TabIndex = 5
        Me.ChClaimEdit.Text = "Edit Data"
        '
        'ChClaim
        '
        Me.ChClaim.Location = New System.Drawing.Point(189, 19)
        Me.ChClaim.Name = "ChClaim"
        Me.ChClaim.Size = New System.Drawing.Size(95, 20)
        Me.ChClaim.TabIndex = 4
        Me.ChClaim.Text = "Claims"
        '
        'PcUgol
        '
        Me.PcUgol.Location = New System.Drawing.Point(479, 534)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(16, 16)
        Me.PcUgol.TabIndex = 93
        Me.PcUgol.TabStop = False
        '
        'ChRCM
        '
        Me.ChRCM.Location = New System.Drawing.Point(13, 81)
        Me.ChRCM.Name = "ChRCM"
        Me.ChRCM.Size = New System.Drawing.Size(160, 20)
        Me.ChRCM.TabIndex = 3
        Me.ChRCM.Text = "RCM"
        '
        'FrUserEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(492, 546)
        Me.Controls.Add(Me.Bx2)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.Bx1)
        Me.Controls.Add(Me.Bx3)
        Me.Controls.Add(Me.PcUgol)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrUserEdit"
        Me.Text = "FrUserEdit"
        Me.Bx1.ResumeLayout(False)
        Me.Bx1.PerformLayout()
        Me.Bx3.ResumeLayout(False)
        Me.Bx3.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bx2.ResumeLayout(False)
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As RalmeVio.BsLabel
    Friend WithEvents TxMiddleName As RalmeVio.bsTextbox
    Friend WithEvents Bx2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChSchDel As System.Windows.Forms.CheckBox
    Friend WithEvents ChSchEdit As System.Windows.Forms.CheckBox
    Friend WithEvents ChSch As System.Windows.Forms.CheckBox
    Friend WithEvents ChClaimDel As System.Windows.Forms.CheckBox
    Friend WithEvents ChClaimEdit As System.Windows.Forms.CheckBox
    Friend WithEvents ChClaim As System.Windows.Forms.CheckBox
    Friend WithEvents ChPayDel As System.Windows.Forms.CheckBox
    Friend WithEvents ChPayEdit As System.Windows.Forms.CheckBox
    Friend WithEvents ChPay As System.Windows.Forms.CheckBox
    Friend WithEvents ChPatDel As System.Windows.Forms.CheckBox
    Friend WithEvents ChPatEdit As System.Windows.Forms.CheckBox
    Friend WithEvents ChPat As System.Windows.Forms.CheckBox
    Friend WithEvents ChSetup As System.Windows.Forms.CheckBox
    Friend WithEvents BtCustome As RalmeVio.BtZentevel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChEnStatements As System.Windows.Forms.CheckBox
    Friend WithEvents ChRCM As System.Windows.Forms.CheckBox
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents RbAllProviders As System.Windows.Forms.RadioButton
    Friend WithEvents RbSelectedProviders As System.Windows.Forms.RadioButton
    Friend WithEvents Bx3 As System.Windows.Forms.GroupBox
    Friend WithEvents Grid1 As RalmeVio.bsGrid
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents Lb2 As System.Windows.Forms.Label
    Friend WithEvents Lb4 As System.Windows.Forms.Label
    Friend WithEvents Lb5 As System.Windows.Forms.Label
    Friend WithEvents Bx1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxLastName As System.Windows.Forms.TextBox
    Friend WithEvents ChSuperUser As System.Windows.Forms.CheckBox
    Friend WithEvents ChEnReport As System.Windows.Forms.CheckBox
    Friend WithEvents TxPassword As System.Windows.Forms.TextBox
    Friend WithEvents TxLoginId As System.Windows.Forms.TextBox
    Friend WithEvents TxFirstName As System.Windows.Forms.TextBox
    Friend WithEvents ChEnSecurity As System.Windows.Forms.CheckBox
End Class
