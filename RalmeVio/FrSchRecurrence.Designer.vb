<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSchRecurrence
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSchRecurrence))
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.SpBox2 = New RalmeVio.spBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmAppFr = New RalmeVio.CmTime()
        Me.CmAppTo = New RalmeVio.CmTime()
        Me.SpBox3 = New RalmeVio.spBox()
        Me.ChMonday = New RalmeVio.BsCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ChSunday = New RalmeVio.BsCheckBox()
        Me.ChSaturday = New RalmeVio.BsCheckBox()
        Me.ChFriday = New RalmeVio.BsCheckBox()
        Me.ChTuesday = New RalmeVio.BsCheckBox()
        Me.ChThursday = New RalmeVio.BsCheckBox()
        Me.ChWednesday = New RalmeVio.BsCheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxOccurances = New RalmeVio.bsMask.bsMaskedTextBox()
        Me.CmRangeFr = New System.Windows.Forms.ComboBox()
        Me.CmRangeTo = New System.Windows.Forms.ComboBox()
        Me.TxRecur = New RalmeVio.bsMask.bsMaskedTextBox()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.SpBox4 = New RalmeVio.spBox()
        Me.ChNoEnd = New RalmeVio.BsCheckBox()
        Me.ChEndAfter = New RalmeVio.BsCheckBox()
        Me.ChEndBy = New RalmeVio.BsCheckBox()
        Me.ChDaily = New RalmeVio.BsCheckBox()
        Me.ChWeekly = New RalmeVio.BsCheckBox()
        Me.ChMonthly = New RalmeVio.BsCheckBox()
        Me.ChYearly = New RalmeVio.BsCheckBox()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(425, 340)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        '
        'BtSave
        '
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(330, 340)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 90
        Me.BtSave.Text = "&Save"
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 10)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SpBox1.Size = New System.Drawing.Size(510, 70)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'SpBox2
        '
        Me.SpBox2.Location = New System.Drawing.Point(6, 90)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SpBox2.Size = New System.Drawing.Size(509, 130)
        Me.SpBox2.TabIndex = 0
        Me.SpBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Start:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(150, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "End:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmAppFr
        '
        Me.CmAppFr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmAppFr.FormattingEnabled = True
        Me.CmAppFr.Location = New System.Drawing.Point(60, 35)
        Me.CmAppFr.Name = "CmAppFr"
        Me.CmAppFr.ReadOnlyAndDisabled = False
        Me.CmAppFr.Size = New System.Drawing.Size(75, 21)
        Me.CmAppFr.TabIndex = 1
        '
        'CmAppTo
        '
        Me.CmAppTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmAppTo.FormattingEnabled = True
        Me.CmAppTo.Location = New System.Drawing.Point(200, 35)
        Me.CmAppTo.Name = "CmAppTo"
        Me.CmAppTo.ReadOnlyAndDisabled = False
        Me.CmAppTo.Size = New System.Drawing.Size(75, 21)
        Me.CmAppTo.TabIndex = 2
        '
        'SpBox3
        '
        Me.SpBox3.Location = New System.Drawing.Point(6, 230)
        Me.SpBox3.Name = "SpBox3"
        Me.SpBox3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SpBox3.Size = New System.Drawing.Size(509, 105)
        Me.SpBox3.TabIndex = 99
        Me.SpBox3.TabStop = False
        '
        'ChMonday
        '
        Me.ChMonday.AutoSize = True
        Me.ChMonday.Location = New System.Drawing.Point(270, 140)
        Me.ChMonday.Name = "ChMonday"
        Me.ChMonday.Size = New System.Drawing.Size(64, 17)
        Me.ChMonday.TabIndex = 9
        Me.ChMonday.Text = "&Monday"
        Me.ChMonday.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Appointment time"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.Location = New System.Drawing.Point(15, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Recurrence Pattern"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.Location = New System.Drawing.Point(15, 220)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(130, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Range of recurrence"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChSunday
        '
        Me.ChSunday.AutoSize = True
        Me.ChSunday.Location = New System.Drawing.Point(195, 140)
        Me.ChSunday.Name = "ChSunday"
        Me.ChSunday.Size = New System.Drawing.Size(62, 17)
        Me.ChSunday.TabIndex = 8
        Me.ChSunday.Text = "&Sunday"
        Me.ChSunday.UseVisualStyleBackColor = True
        '
        'ChSaturday
        '
        Me.ChSaturday.AutoSize = True
        Me.ChSaturday.Location = New System.Drawing.Point(350, 170)
        Me.ChSaturday.Name = "ChSaturday"
        Me.ChSaturday.Size = New System.Drawing.Size(68, 17)
        Me.ChSaturday.TabIndex = 14
        Me.ChSaturday.Text = "&Saturday"
        Me.ChSaturday.UseVisualStyleBackColor = True
        '
        'ChFriday
        '
        Me.ChFriday.AutoSize = True
        Me.ChFriday.Location = New System.Drawing.Point(270, 170)
        Me.ChFriday.Name = "ChFriday"
        Me.ChFriday.Size = New System.Drawing.Size(54, 17)
        Me.ChFriday.TabIndex = 13
        Me.ChFriday.Text = "&Friday"
        Me.ChFriday.UseVisualStyleBackColor = True
        '
        'ChTuesday
        '
        Me.ChTuesday.AutoSize = True
        Me.ChTuesday.Location = New System.Drawing.Point(350, 140)
        Me.ChTuesday.Name = "ChTuesday"
        Me.ChTuesday.Size = New System.Drawing.Size(67, 17)
        Me.ChTuesday.TabIndex = 10
        Me.ChTuesday.Text = "&Tuesday"
        Me.ChTuesday.UseVisualStyleBackColor = True
        '
        'ChThursday
        '
        Me.ChThursday.AutoSize = True
        Me.ChThursday.Location = New System.Drawing.Point(195, 170)
        Me.ChThursday.Name = "ChThursday"
        Me.ChThursday.Size = New System.Drawing.Size(70, 17)
        Me.ChThursday.TabIndex = 12
        Me.ChThursday.Text = "&Thursday"
        Me.ChThursday.UseVisualStyleBackColor = True
        '
        'ChWednesday
        '
        Me.ChWednesday.AutoSize = True
        Me.ChWednesday.Location = New System.Drawing.Point(425, 140)
        Me.ChWednesday.Name = "ChWednesday"
        Me.ChWednesday.Size = New System.Drawing.Size(83, 17)
        Me.ChWednesday.TabIndex = 11
        Me.ChWednesday.Text = "&Wednesday"
        Me.ChWednesday.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(20, 255)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 20)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Start:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(115, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Recur every:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(270, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "week(s) on:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(355, 280)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "occurances"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxOccurances
        '
        Me.TxOccurances.ExcludeMaskFromValue = False
        Me.TxOccurances.InputMask = "######"
        Me.TxOccurances.Location = New System.Drawing.Point(285, 280)
        Me.TxOccurances.Name = "TxOccurances"
        Me.TxOccurances.Size = New System.Drawing.Size(65, 20)
        Me.TxOccurances.TabIndex = 18
        Me.TxOccurances.Text = "      "
        Me.TxOccurances.Value = ""
        '
        'CmRangeFr
        '
        Me.CmRangeFr.FormattingEnabled = True
        Me.CmRangeFr.Location = New System.Drawing.Point(70, 255)
        Me.CmRangeFr.Name = "CmRangeFr"
        Me.CmRangeFr.Size = New System.Drawing.Size(95, 21)
        Me.CmRangeFr.TabIndex = 15
        '
        'CmRangeTo
        '
        Me.CmRangeTo.FormattingEnabled = True
        Me.CmRangeTo.Location = New System.Drawing.Point(285, 305)
        Me.CmRangeTo.Name = "CmRangeTo"
        Me.CmRangeTo.Size = New System.Drawing.Size(95, 21)
        Me.CmRangeTo.TabIndex = 20
        '
        'TxRecur
        '
        Me.TxRecur.ExcludeMaskFromValue = False
        Me.TxRecur.InputMask = "######"
        Me.TxRecur.Location = New System.Drawing.Point(195, 110)
        Me.TxRecur.Name = "TxRecur"
        Me.TxRecur.Size = New System.Drawing.Size(65, 20)
        Me.TxRecur.TabIndex = 7
        Me.TxRecur.Text = "      "
        Me.TxRecur.Value = ""
        '
        'BtDelete
        '
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(5, 340)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(150, 25)
        Me.BtDelete.TabIndex = 93
        Me.BtDelete.Text = "Remove Recurrence"
        Me.BtDelete.UseVisualStyleBackColor = True
        '
        'SpBox4
        '
        Me.SpBox4.Location = New System.Drawing.Point(105, 105)
        Me.SpBox4.Name = "SpBox4"
        Me.SpBox4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SpBox4.Size = New System.Drawing.Size(2, 105)
        Me.SpBox4.TabIndex = 123
        Me.SpBox4.TabStop = False
        '
        'ChNoEnd
        '
        Me.ChNoEnd.AutoSize = True
        Me.ChNoEnd.Location = New System.Drawing.Point(205, 255)
        Me.ChNoEnd.Name = "ChNoEnd"
        Me.ChNoEnd.Size = New System.Drawing.Size(88, 17)
        Me.ChNoEnd.TabIndex = 16
        Me.ChNoEnd.Text = "&No end date:"
        Me.ChNoEnd.UseVisualStyleBackColor = True
        '
        'ChEndAfter
        '
        Me.ChEndAfter.AutoSize = True
        Me.ChEndAfter.Location = New System.Drawing.Point(205, 280)
        Me.ChEndAfter.Name = "ChEndAfter"
        Me.ChEndAfter.Size = New System.Drawing.Size(72, 17)
        Me.ChEndAfter.TabIndex = 17
        Me.ChEndAfter.Text = "&End after:"
        Me.ChEndAfter.UseVisualStyleBackColor = True
        '
        'ChEndBy
        '
        Me.ChEndBy.AutoSize = True
        Me.ChEndBy.Location = New System.Drawing.Point(205, 305)
        Me.ChEndBy.Name = "ChEndBy"
        Me.ChEndBy.Size = New System.Drawing.Size(62, 17)
        Me.ChEndBy.TabIndex = 19
        Me.ChEndBy.Text = "E&nd by:"
        Me.ChEndBy.UseVisualStyleBackColor = True
        '
        'ChDaily
        '
        Me.ChDaily.AutoSize = True
        Me.ChDaily.Location = New System.Drawing.Point(25, 110)
        Me.ChDaily.Name = "ChDaily"
        Me.ChDaily.Size = New System.Drawing.Size(49, 17)
        Me.ChDaily.TabIndex = 3
        Me.ChDaily.Text = "&Daily"
        Me.ChDaily.UseVisualStyleBackColor = True
        '
        'ChWeekly
        '
        Me.ChWeekly.AutoSize = True
        Me.ChWeekly.Location = New System.Drawing.Point(25, 135)
        Me.ChWeekly.Name = "ChWeekly"
        Me.ChWeekly.Size = New System.Drawing.Size(62, 17)
        Me.ChWeekly.TabIndex = 4
        Me.ChWeekly.Text = "&Weekly"
        Me.ChWeekly.UseVisualStyleBackColor = True
        '
        'ChMonthly
        '
        Me.ChMonthly.AutoSize = True
        Me.ChMonthly.Location = New System.Drawing.Point(25, 160)
        Me.ChMonthly.Name = "ChMonthly"
        Me.ChMonthly.Size = New System.Drawing.Size(63, 17)
        Me.ChMonthly.TabIndex = 5
        Me.ChMonthly.Text = "&Monthly"
        Me.ChMonthly.UseVisualStyleBackColor = True
        Me.ChMonthly.Visible = False
        '
        'ChYearly
        '
        Me.ChYearly.AutoSize = True
        Me.ChYearly.Location = New System.Drawing.Point(25, 185)
        Me.ChYearly.Name = "ChYearly"
        Me.ChYearly.Size = New System.Drawing.Size(55, 17)
        Me.ChYearly.TabIndex = 6
        Me.ChYearly.Text = "&Yearly"
        Me.ChYearly.UseVisualStyleBackColor = True
        Me.ChYearly.Visible = False
        '
        'FrSchRecurrence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(521, 371)
        Me.Controls.Add(Me.ChYearly)
        Me.Controls.Add(Me.ChMonthly)
        Me.Controls.Add(Me.ChWeekly)
        Me.Controls.Add(Me.ChDaily)
        Me.Controls.Add(Me.ChEndBy)
        Me.Controls.Add(Me.ChEndAfter)
        Me.Controls.Add(Me.ChNoEnd)
        Me.Controls.Add(Me.SpBox4)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.TxRecur)
        Me.Controls.Add(Me.CmRangeTo)
        Me.Controls.Add(Me.CmRangeFr)
        Me.Controls.Add(Me.TxOccurances)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ChWednesday)
        Me.Controls.Add(Me.ChThursday)
        Me.Controls.Add(Me.ChTuesday)
        Me.Controls.Add(Me.ChFriday)
        Me.Controls.Add(Me.ChSaturday)
        Me.Controls.Add(Me.ChSunday)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChMonday)
        Me.Controls.Add(Me.CmAppTo)
        Me.Controls.Add(Me.CmAppFr)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox2)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.SpBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrSchRecurrence"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ChNoEnd As RalmeVio.BsCheckBox
    Friend WithEvents ChEndAfter As RalmeVio.BsCheckBox
    Friend WithEvents ChEndBy As RalmeVio.BsCheckBox
    Friend WithEvents ChDaily As RalmeVio.BsCheckBox
    Friend WithEvents ChWeekly As RalmeVio.BsCheckBox
    Friend WithEvents ChMonthly As RalmeVio.BsCheckBox
    Friend WithEvents ChYearly As RalmeVio.BsCheckBox
    Friend WithEvents SpBox3 As RalmeVio.spBox
    Friend WithEvents ChMonday As RalmeVio.BsCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChSunday As RalmeVio.BsCheckBox
    Friend WithEvents ChSaturday As RalmeVio.BsCheckBox
    Friend WithEvents ChFriday As RalmeVio.BsCheckBox
    Friend WithEvents ChTuesday As RalmeVio.BsCheckBox
    Friend WithEvents ChThursday As RalmeVio.BsCheckBox
    Friend WithEvents ChWednesday As RalmeVio.BsCheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxOccurances As RalmeVio.bsMask.bsMaskedTextBox
    Friend WithEvents CmRangeFr As System.Windows.Forms.ComboBox
    Friend WithEvents CmRangeTo As System.Windows.Forms.ComboBox
    Friend WithEvents TxRecur As RalmeVio.bsMask.bsMaskedTextBox
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents SpBox4 As RalmeVio.spBox
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents SpBox2 As RalmeVio.spBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmAppFr As RalmeVio.CmTime
    Friend WithEvents CmAppTo As RalmeVio.CmTime
End Class
