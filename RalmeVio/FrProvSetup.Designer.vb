Partial Class FrProvSetup
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents BtEdit As RalmeVio.bsBtEdit
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChWorkTime As System.Windows.Forms.CheckBox
    Friend WithEvents RbDisable As System.Windows.Forms.RadioButton
    Friend WithEvents RbDefault As System.Windows.Forms.RadioButton
    Friend WithEvents RbSetup As System.Windows.Forms.RadioButton
    Friend WithEvents CmWorkTimeFr As RalmeVio.CmTime
    Friend WithEvents CmWorkTimeTo As RalmeVio.CmTime
    Friend WithEvents CmBreak1Fr As RalmeVio.CmTime
    Friend WithEvents CmBreak1To As RalmeVio.CmTime
    Friend WithEvents CmBreak2Fr As RalmeVio.CmTime
    Friend WithEvents CmBreak2To As RalmeVio.CmTime
    Friend WithEvents CmBreak3Fr As RalmeVio.CmTime
    Friend WithEvents CmBreak3To As RalmeVio.CmTime
    Friend WithEvents ChBreak1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChBreak2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChBreak3 As System.Windows.Forms.CheckBox
    Friend WithEvents LbHours As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProvSetup))
        Me.ChWorkTime = New System.Windows.Forms.CheckBox()
        Me.Lb1 = New System.Windows.Forms.Label()
        Me.RbDisable = New System.Windows.Forms.RadioButton()
        Me.RbDefault = New System.Windows.Forms.RadioButton()
        Me.RbSetup = New System.Windows.Forms.RadioButton()
        Me.CmWorkTimeFr = New RalmeVio.CmTime()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.CmWorkTimeTo = New RalmeVio.CmTime()
        Me.CmBreak1Fr = New RalmeVio.CmTime()
        Me.CmBreak1To = New RalmeVio.CmTime()
        Me.CmBreak2Fr = New RalmeVio.CmTime()
        Me.CmBreak2To = New RalmeVio.CmTime()
        Me.CmBreak3Fr = New RalmeVio.CmTime()
        Me.CmBreak3To = New RalmeVio.CmTime()
        Me.ChBreak1 = New System.Windows.Forms.CheckBox()
        Me.ChBreak2 = New System.Windows.Forms.CheckBox()
        Me.ChBreak3 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LbHours = New System.Windows.Forms.Label()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.SuspendLayout()
        '
        'ChWorkTime
        '
        Me.ChWorkTime.Location = New System.Drawing.Point(25, 116)
        Me.ChWorkTime.Name = "ChWorkTime"
        Me.ChWorkTime.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChWorkTime.Size = New System.Drawing.Size(100, 20)
        Me.ChWorkTime.TabIndex = 4
        Me.ChWorkTime.Text = "&Work time"
        '
        'Lb1
        '
        Me.Lb1.Location = New System.Drawing.Point(140, 116)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(30, 20)
        Me.Lb1.TabIndex = 0
        Me.Lb1.Text = "from"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RbDisable
        '
        Me.RbDisable.Location = New System.Drawing.Point(20, 15)
        Me.RbDisable.Name = "RbDisable"
        Me.RbDisable.Size = New System.Drawing.Size(140, 24)
        Me.RbDisable.TabIndex = 1
        Me.RbDisable.Text = "&Disable Scheduling"
        '
        'RbDefault
        '
        Me.RbDefault.Location = New System.Drawing.Point(20, 50)
        Me.RbDefault.Name = "RbDefault"
        Me.RbDefault.Size = New System.Drawing.Size(145, 24)
        Me.RbDefault.TabIndex = 2
        Me.RbDefault.Text = "&Use default settings"
        '
        'RbSetup
        '
        Me.RbSetup.Location = New System.Drawing.Point(20, 85)
        Me.RbSetup.Name = "RbSetup"
        Me.RbSetup.Size = New System.Drawing.Size(110, 24)
        Me.RbSetup.TabIndex = 3
        Me.RbSetup.Text = "Setup &Provider"
        '
        'CmWorkTimeFr
        '
        Me.CmWorkTimeFr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmWorkTimeFr.Location = New System.Drawing.Point(175, 115)
        Me.CmWorkTimeFr.Name = "CmWorkTimeFr"
        Me.CmWorkTimeFr.ReadOnlyAndDisabled = False
        Me.CmWorkTimeFr.Size = New System.Drawing.Size(85, 21)
        Me.CmWorkTimeFr.TabIndex = 5
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(315, 265)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(220, 265)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 90
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(400, 255)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'CmWorkTimeTo
        '
        Me.CmWorkTimeTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmWorkTimeTo.Location = New System.Drawing.Point(295, 115)
        Me.CmWorkTimeTo.Name = "CmWorkTimeTo"
        Me.CmWorkTimeTo.ReadOnlyAndDisabled = False
        Me.CmWorkTimeTo.Size = New System.Drawing.Size(85, 21)
        Me.CmWorkTimeTo.TabIndex = 6
        '
        'CmBreak1Fr
        '
        Me.CmBreak1Fr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreak1Fr.Location = New System.Drawing.Point(175, 145)
        Me.CmBreak1Fr.Name = "CmBreak1Fr"
        Me.CmBreak1Fr.ReadOnlyAndDisabled = False
        Me.CmBreak1Fr.Size = New System.Drawing.Size(85, 21)
        Me.CmBreak1Fr.TabIndex = 8
        '
        'CmBreak1To
        '
        Me.CmBreak1To.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreak1To.Location = New System.Drawing.Point(295, 145)
        Me.CmBreak1To.Name = "CmBreak1To"
        Me.CmBreak1To.ReadOnlyAndDisabled = False
        Me.CmBreak1To.Size = New System.Drawing.Size(85, 21)
        Me.CmBreak1To.TabIndex = 9
        '
        'CmBreak2Fr
        '
        Me.CmBreak2Fr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreak2Fr.Location = New System.Drawing.Point(175, 175)
        Me.CmBreak2Fr.Name = "CmBreak2Fr"
        Me.CmBreak2Fr.ReadOnlyAndDisabled = False
        Me.CmBreak2Fr.Size = New System.Drawing.Size(85, 21)
        Me.CmBreak2Fr.TabIndex = 11
        '
        'CmBreak2To
        '
        Me.CmBreak2To.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreak2To.Location = New System.Drawing.Point(295, 175)
        Me.CmBreak2To.Name = "CmBreak2To"
        Me.CmBreak2To.ReadOnlyAndDisabled = False
        Me.CmBreak2To.Size = New System.Drawing.Size(85, 21)
        Me.CmBreak2To.TabIndex = 12
        '
        'CmBreak3Fr
        '
        Me.CmBreak3Fr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreak3Fr.Location = New System.Drawing.Point(175, 205)
        Me.CmBreak3Fr.Name = "CmBreak3Fr"
        Me.CmBreak3Fr.ReadOnlyAndDisabled = False
        Me.CmBreak3Fr.Size = New System.Drawing.Size(85, 21)
        Me.CmBreak3Fr.TabIndex = 14
        '
        'CmBreak3To
        '
        Me.CmBreak3To.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreak3To.Location = New System.Drawing.Point(295, 205)
        Me.CmBreak3To.Name = "CmBreak3To"
        Me.CmBreak3To.ReadOnlyAndDisabled = False
        Me.CmBreak3To.Size = New System.Drawing.Size(85, 21)
        Me.CmBreak3To.TabIndex = 15
        '
        'ChBreak1
        '
        Me.ChBreak1.Location = New System.Drawing.Point(40, 146)
        Me.ChBreak1.Name = "ChBreak1"
        Me.ChBreak1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChBreak1.Size = New System.Drawing.Size(85, 20)
        Me.ChBreak1.TabIndex = 7
        Me.ChBreak1.Text = "Break &1"
        '
        'ChBreak2
        '
        Me.ChBreak2.Location = New System.Drawing.Point(35, 176)
        Me.ChBreak2.Name = "ChBreak2"
        Me.ChBreak2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChBreak2.Size = New System.Drawing.Size(90, 20)
        Me.ChBreak2.TabIndex = 10
        Me.ChBreak2.Text = "Break &2"
        '
        'ChBreak3
        '
        Me.ChBreak3.Location = New System.Drawing.Point(50, 206)
        Me.ChBreak3.Name = "ChBreak3"
        Me.ChBreak3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChBreak3.Size = New System.Drawing.Size(75, 20)
        Me.ChBreak3.TabIndex = 13
        Me.ChBreak3.Text = "Break &3  "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(140, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "from"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(140, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "from"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(140, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "from"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(275, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "to"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(275, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "to"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(275, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "to"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(275, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "to"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbHours
        '
        Me.LbHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbHours.Location = New System.Drawing.Point(20, 235)
        Me.LbHours.Name = "LbHours"
        Me.LbHours.Size = New System.Drawing.Size(360, 20)
        Me.LbHours.TabIndex = 0
        Me.LbHours.Text = "Hours:"
        Me.LbHours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(310, 12)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 92
        Me.BtEdit.Text = "&Edit Room"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrProvSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(412, 296)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.LbHours)
        Me.Controls.Add(Me.CmBreak3Fr)
        Me.Controls.Add(Me.CmBreak2Fr)
        Me.Controls.Add(Me.CmBreak1Fr)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChBreak3)
        Me.Controls.Add(Me.ChBreak2)
        Me.Controls.Add(Me.ChBreak1)
        Me.Controls.Add(Me.CmBreak3To)
        Me.Controls.Add(Me.CmBreak2To)
        Me.Controls.Add(Me.CmBreak1To)
        Me.Controls.Add(Me.CmWorkTimeTo)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.CmWorkTimeFr)
        Me.Controls.Add(Me.RbSetup)
        Me.Controls.Add(Me.RbDefault)
        Me.Controls.Add(Me.RbDisable)
        Me.Controls.Add(Me.Lb1)
        Me.Controls.Add(Me.ChWorkTime)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrProvSetup"
        Me.ResumeLayout(False)

    End Sub

End Class
