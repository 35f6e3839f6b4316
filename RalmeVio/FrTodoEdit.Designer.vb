Partial Class FrTodoEdit
    Inherits bsFormRf

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    Private components As System.ComponentModel.IContainer
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents TxDateDone As bsMask.bsDateTextBox
    Friend WithEvents ChDone As System.Windows.Forms.CheckBox
    Friend WithEvents ChHighPriority As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChMonthly As BsCheckBox
    Friend WithEvents ChWeekly As BsCheckBox
    Friend WithEvents ChDaily As BsCheckBox
    Friend WithEvents TxRecur As bsMask.bsMaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChWednesday As BsCheckBox
    Friend WithEvents ChThursday As BsCheckBox
    Friend WithEvents ChTuesday As BsCheckBox
    Friend WithEvents ChFriday As BsCheckBox
    Friend WithEvents ChSaturday As BsCheckBox
    Friend WithEvents ChSunday As BsCheckBox
    Friend WithEvents ChMonday As BsCheckBox
    Friend WithEvents ChEndAfterM As BsCheckBox
    Friend WithEvents TxOccurancesM As bsMask.bsMaskedTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmTime As System.Windows.Forms.ComboBox
    Friend WithEvents Lb2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxTask As System.Windows.Forms.TextBox
    Friend WithEvents TxPAN As RalmeVio.spLookUpPatientControl
    Friend WithEvents ChEndAfterW As BsCheckBox
    Friend WithEvents TxOccurancesW As bsMask.bsMaskedTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ChEndAfterD As BsCheckBox
    Friend WithEvents TxOccurancesD As bsMask.bsMaskedTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChRecurPattern As BsCheckBox
    Friend WithEvents SpBox4 As spBox
    Friend WithEvents SpBox2 As spBox
    Friend WithEvents LbName As BsLabel
    '------------------------------------
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrTodoEdit))
        Me.SpBox1 = New RalmeVio.spBox
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtSave = New RalmeVio.bsBtSave
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxDateDone = New RalmeVio.bsMask.bsDateTextBox
        Me.ChDone = New System.Windows.Forms.CheckBox
        Me.ChHighPriority = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChMonthly = New RalmeVio.BsCheckBox
        Me.ChWeekly = New RalmeVio.BsCheckBox
        Me.ChDaily = New RalmeVio.BsCheckBox
        Me.TxRecur = New RalmeVio.bsMask.bsMaskedTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChWednesday = New RalmeVio.BsCheckBox
        Me.ChThursday = New RalmeVio.BsCheckBox
        Me.ChTuesday = New RalmeVio.BsCheckBox
        Me.ChFriday = New RalmeVio.BsCheckBox
        Me.ChSaturday = New RalmeVio.BsCheckBox
        Me.ChSunday = New RalmeVio.BsCheckBox
        Me.ChMonday = New RalmeVio.BsCheckBox
        Me.ChEndAfterM = New RalmeVio.BsCheckBox
        Me.TxOccurancesM = New RalmeVio.bsMask.bsMaskedTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmTime = New System.Windows.Forms.ComboBox
        Me.Lb2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmMonth = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxTask = New System.Windows.Forms.TextBox
        Me.TxPAN = New RalmeVio.spLookUpPatientControl
        Me.LbName = New RalmeVio.BsLabel
        Me.ChEndAfterW = New RalmeVio.BsCheckBox
        Me.TxOccurancesW = New RalmeVio.bsMask.bsMaskedTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ChEndAfterD = New RalmeVio.BsCheckBox
        Me.TxOccurancesD = New RalmeVio.bsMask.bsMaskedTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ChRecurPattern = New RalmeVio.BsCheckBox
        Me.SpBox4 = New RalmeVio.spBox
        Me.SpBox2 = New RalmeVio.spBox
        Me.SuspendLayout()
        'SpBox1
        Me.SpBox1.Location = New System.Drawing.Point(5, 3)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(510, 486)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        'BtCancel
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(425, 495)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'BtSave
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(330, 495)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 90
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label2
        Me.Label2.Location = New System.Drawing.Point(12, 392)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Task:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxDateDone
        Me.TxDateDone.ExcludeMaskFromValue = False
        Me.TxDateDone.IsGreenEmptyAlways = False
        Me.TxDateDone.IsMandatory = False
        Me.TxDateDone.Location = New System.Drawing.Point(122, 462)
        Me.TxDateDone.Name = "TxDateDone"
        Me.TxDateDone.Size = New System.Drawing.Size(70, 20)
        Me.TxDateDone.TabIndex = 5
        Me.TxDateDone.Text = "08/12/2005"
        Me.TxDateDone.Value = New Date(2005, 8, 12, 17, 31, 32, 453)
        'ChDone
        Me.ChDone.Location = New System.Drawing.Point(62, 462)
        Me.ChDone.Name = "ChDone"
        Me.ChDone.Size = New System.Drawing.Size(55, 20)
        Me.ChDone.TabIndex = 4
        Me.ChDone.Text = "&Done"
        'ChHighPriority
        Me.ChHighPriority.Location = New System.Drawing.Point(455, 12)
        Me.ChHighPriority.Name = "ChHighPriority"
        Me.ChHighPriority.Size = New System.Drawing.Size(50, 20)
        Me.ChHighPriority.TabIndex = 1
        Me.ChHighPriority.Text = "&High"
        'Label3
        Me.Label3.Location = New System.Drawing.Point(405, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Priority:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ChMonthly
        Me.ChMonthly.AutoSize = True
        Me.ChMonthly.Location = New System.Drawing.Point(23, 336)
        Me.ChMonthly.Name = "ChMonthly"
        Me.ChMonthly.Size = New System.Drawing.Size(63, 17)
        Me.ChMonthly.TabIndex = 104
        Me.ChMonthly.Text = "&Monthly"
        Me.ChMonthly.UseVisualStyleBackColor = True
        'ChWeekly
        Me.ChWeekly.AutoSize = True
        Me.ChWeekly.Location = New System.Drawing.Point(19, 177)
        Me.ChWeekly.Name = "ChWeekly"
        Me.ChWeekly.Size = New System.Drawing.Size(62, 17)
        Me.ChWeekly.TabIndex = 103
        Me.ChWeekly.Text = "&Weekly"
        Me.ChWeekly.UseVisualStyleBackColor = True
        'ChDaily
        Me.ChDaily.AutoSize = True
        Me.ChDaily.Location = New System.Drawing.Point(19, 114)
        Me.ChDaily.Name = "ChDaily"
        Me.ChDaily.Size = New System.Drawing.Size(49, 17)
        Me.ChDaily.TabIndex = 102
        Me.ChDaily.Text = "&Daily"
        Me.ChDaily.UseVisualStyleBackColor = True
        'TxRecur
        Me.TxRecur.ExcludeMaskFromValue = False
        Me.TxRecur.InputMask = "######"
        Me.TxRecur.Location = New System.Drawing.Point(182, 177)
        Me.TxRecur.Name = "TxRecur"
        Me.TxRecur.Size = New System.Drawing.Size(65, 20)
        Me.TxRecur.TabIndex = 106
        Me.TxRecur.Text = "      "
        Me.TxRecur.Value = ""
        'Label5
        Me.Label5.Location = New System.Drawing.Point(257, 177)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 20)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "week(s) on:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label1
        Me.Label1.Location = New System.Drawing.Point(102, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 20)
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "Recur every:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'ChWednesday
        Me.ChWednesday.AutoSize = True
        Me.ChWednesday.Location = New System.Drawing.Point(338, 220)
        Me.ChWednesday.Name = "ChWednesday"
        Me.ChWednesday.Size = New System.Drawing.Size(83, 17)
        Me.ChWednesday.TabIndex = 110
        Me.ChWednesday.Text = "&Wednesday"
        Me.ChWednesday.UseVisualStyleBackColor = True
        'ChThursday
        Me.ChThursday.AutoSize = True
        Me.ChThursday.Location = New System.Drawing.Point(108, 250)
        Me.ChThursday.Name = "ChThursday"
        Me.ChThursday.Size = New System.Drawing.Size(70, 17)
        Me.ChThursday.TabIndex = 111
        Me.ChThursday.Text = "&Thursday"
        Me.ChThursday.UseVisualStyleBackColor = True
        'ChTuesday
        Me.ChTuesday.AutoSize = True
        Me.ChTuesday.Location = New System.Drawing.Point(263, 220)
        Me.ChTuesday.Name = "ChTuesday"
        Me.ChTuesday.Size = New System.Drawing.Size(67, 17)
        Me.ChTuesday.TabIndex = 109
        Me.ChTuesday.Text = "&Tuesday"
        Me.ChTuesday.UseVisualStyleBackColor = True
        'ChFriday
        Me.ChFriday.AutoSize = True
        Me.ChFriday.Location = New System.Drawing.Point(183, 250)
        Me.ChFriday.Name = "ChFriday"
        Me.ChFriday.Size = New System.Drawing.Size(54, 17)
        Me.ChFriday.TabIndex = 112
        Me.ChFriday.Text = "&Friday"
        Me.ChFriday.UseVisualStyleBackColor = True
        'ChSaturday
        Me.ChSaturday.AutoSize = True
        Me.ChSaturday.Location = New System.Drawing.Point(263, 250)
        Me.ChSaturday.Name = "ChSaturday"
        Me.ChSaturday.Size = New System.Drawing.Size(68, 17)
        Me.ChSaturday.TabIndex = 113
        Me.ChSaturday.Text = "&Saturday"
        Me.ChSaturday.UseVisualStyleBackColor = True
        'ChSunday
        Me.ChSunday.AutoSize = True
        Me.ChSunday.Location = New System.Drawing.Point(108, 220)
        Me.ChSunday.Name = "ChSunday"
        Me.ChSunday.Size = New System.Drawing.Size(62, 17)
        Me.ChSunday.TabIndex = 107
        Me.ChSunday.Text = "&Sunday"
        Me.ChSunday.UseVisualStyleBackColor = True
        'ChMonday
        Me.ChMonday.AutoSize = True
        Me.ChMonday.Location = New System.Drawing.Point(183, 220)
        Me.ChMonday.Name = "ChMonday"
        Me.ChMonday.Size = New System.Drawing.Size(64, 17)
        Me.ChMonday.TabIndex = 108
        Me.ChMonday.Text = "&Monday"
        Me.ChMonday.UseVisualStyleBackColor = True
        'ChEndAfterM
        Me.ChEndAfterM.AutoSize = True
        Me.ChEndAfterM.Location = New System.Drawing.Point(258, 341)
        Me.ChEndAfterM.Name = "ChEndAfterM"
        Me.ChEndAfterM.Size = New System.Drawing.Size(72, 17)
        Me.ChEndAfterM.TabIndex = 115
        Me.ChEndAfterM.Text = "&End after:"
        Me.ChEndAfterM.UseVisualStyleBackColor = True
        'TxOccurancesM
        Me.TxOccurancesM.Enabled = False
        Me.TxOccurancesM.ExcludeMaskFromValue = False
        Me.TxOccurancesM.InputMask = "######"
        Me.TxOccurancesM.Location = New System.Drawing.Point(338, 341)
        Me.TxOccurancesM.Name = "TxOccurancesM"
        Me.TxOccurancesM.Size = New System.Drawing.Size(65, 20)
        Me.TxOccurancesM.TabIndex = 116
        Me.TxOccurancesM.Text = "      "
        Me.TxOccurancesM.Value = ""
        'Label6
        Me.Label6.Location = New System.Drawing.Point(408, 341)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.TabIndex = 114
        Me.Label6.Text = "occurances"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CmTime
        Me.CmTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmTime.Location = New System.Drawing.Point(318, 47)
        Me.CmTime.Name = "CmTime"
        Me.CmTime.Size = New System.Drawing.Size(80, 21)
        Me.CmTime.TabIndex = 117
        'Lb2
        Me.Lb2.AutoSize = True
        Me.Lb2.Location = New System.Drawing.Point(276, 50)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(36, 13)
        Me.Lb2.TabIndex = 118
        Me.Lb2.Text = "Time: "
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "Date:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label7
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(21, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 20)
        Me.Label7.TabIndex = 120
        Me.Label7.Text = "Patient:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'CmMonth
        Me.CmMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmMonth.FormattingEnabled = True
        Me.CmMonth.Location = New System.Drawing.Point(185, 338)
        Me.CmMonth.Name = "CmMonth"
        Me.CmMonth.Size = New System.Drawing.Size(48, 21)
        Me.CmMonth.TabIndex = 122
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(131, 341)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 123
        Me.Label9.Text = "Month: "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxTask
        Me.TxTask.Location = New System.Drawing.Point(62, 392)
        Me.TxTask.MaxLength = 240
        Me.TxTask.Multiline = True
        Me.TxTask.Name = "TxTask"
        Me.TxTask.Size = New System.Drawing.Size(443, 60)
        Me.TxTask.TabIndex = 124
        'TxPAN
        Me.TxPAN.FullName = ""
        Me.TxPAN.ID = 0
        Me.TxPAN.IsReadOnly = False
        Me.TxPAN.Location = New System.Drawing.Point(79, 9)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(200, 20)
        Me.TxPAN.TabIndex = 125
        Me.TxPAN.Visible = False
        'LbName
        Me.LbName.Location = New System.Drawing.Point(79, 9)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(163, 20)
        Me.LbName.TabIndex = 126
        Me.LbName.Text = "LbName"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbName.Visible = False
        'ChEndAfterW
        Me.ChEndAfterW.AutoSize = True
        Me.ChEndAfterW.Location = New System.Drawing.Point(108, 283)
        Me.ChEndAfterW.Name = "ChEndAfterW"
        Me.ChEndAfterW.Size = New System.Drawing.Size(72, 17)
        Me.ChEndAfterW.TabIndex = 128
        Me.ChEndAfterW.Text = "&End after:"
        Me.ChEndAfterW.UseVisualStyleBackColor = True
        'TxOccurancesW
        Me.TxOccurancesW.Enabled = False
        Me.TxOccurancesW.ExcludeMaskFromValue = False
        Me.TxOccurancesW.InputMask = "######"
        Me.TxOccurancesW.Location = New System.Drawing.Point(185, 283)
        Me.TxOccurancesW.Name = "TxOccurancesW"
        Me.TxOccurancesW.Size = New System.Drawing.Size(65, 20)
        Me.TxOccurancesW.TabIndex = 129
        Me.TxOccurancesW.Text = "      "
        Me.TxOccurancesW.Value = ""
        'Label8
        Me.Label8.Location = New System.Drawing.Point(255, 283)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 20)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "occurances"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ChEndAfterD
        Me.ChEndAfterD.AutoSize = True
        Me.ChEndAfterD.Location = New System.Drawing.Point(107, 114)
        Me.ChEndAfterD.Name = "ChEndAfterD"
        Me.ChEndAfterD.Size = New System.Drawing.Size(72, 17)
        Me.ChEndAfterD.TabIndex = 131
        Me.ChEndAfterD.Text = "&End after:"
        Me.ChEndAfterD.UseVisualStyleBackColor = True
        'TxOccurancesD
        Me.TxOccurancesD.Enabled = False
        Me.TxOccurancesD.ExcludeMaskFromValue = False
        Me.TxOccurancesD.InputMask = "######"
        Me.TxOccurancesD.Location = New System.Drawing.Point(187, 114)
        Me.TxOccurancesD.Name = "TxOccurancesD"
        Me.TxOccurancesD.Size = New System.Drawing.Size(65, 20)
        Me.TxOccurancesD.TabIndex = 132
        Me.TxOccurancesD.Text = "      "
        Me.TxOccurancesD.Value = ""
        'Label10
        Me.Label10.Location = New System.Drawing.Point(257, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 20)
        Me.Label10.TabIndex = 130
        Me.Label10.Text = "occurances"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ChRecurPattern
        Me.ChRecurPattern.AutoSize = True
        Me.ChRecurPattern.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChRecurPattern.Location = New System.Drawing.Point(19, 82)
        Me.ChRecurPattern.Name = "ChRecurPattern"
        Me.ChRecurPattern.Size = New System.Drawing.Size(137, 17)
        Me.ChRecurPattern.TabIndex = 133
        Me.ChRecurPattern.Text = "Recurrence Pattern"
        Me.ChRecurPattern.UseVisualStyleBackColor = True
        'SpBox4
        Me.SpBox4.Location = New System.Drawing.Point(17, 150)
        Me.SpBox4.Name = "SpBox4"
        Me.SpBox4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SpBox4.Size = New System.Drawing.Size(460, 2)
        Me.SpBox4.TabIndex = 134
        Me.SpBox4.TabStop = False
        'SpBox2
        Me.SpBox2.Location = New System.Drawing.Point(19, 318)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SpBox2.Size = New System.Drawing.Size(460, 2)
        Me.SpBox2.TabIndex = 135
        Me.SpBox2.TabStop = False
        'FrTodoEdit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(520, 526)
        Me.Controls.Add(Me.SpBox2)
        Me.Controls.Add(Me.SpBox4)
        Me.Controls.Add(Me.ChRecurPattern)
        Me.Controls.Add(Me.ChEndAfterD)
        Me.Controls.Add(Me.TxOccurancesD)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ChEndAfterW)
        Me.Controls.Add(Me.TxOccurancesW)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LbName)
        Me.Controls.Add(Me.TxPAN)
        Me.Controls.Add(Me.TxTask)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CmMonth)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CmTime)
        Me.Controls.Add(Me.Lb2)
        Me.Controls.Add(Me.ChEndAfterM)
        Me.Controls.Add(Me.TxOccurancesM)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ChMonthly)
        Me.Controls.Add(Me.ChWeekly)
        Me.Controls.Add(Me.ChDaily)
        Me.Controls.Add(Me.TxRecur)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChWednesday)
        Me.Controls.Add(Me.ChThursday)
        Me.Controls.Add(Me.ChTuesday)
        Me.Controls.Add(Me.ChFriday)
        Me.Controls.Add(Me.ChSaturday)
        Me.Controls.Add(Me.ChSunday)
        Me.Controls.Add(Me.ChMonday)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChHighPriority)
        Me.Controls.Add(Me.ChDone)
        Me.Controls.Add(Me.TxDateDone)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrTodoEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub 'InitializeComponent

End Class 'FrTodoEdit
