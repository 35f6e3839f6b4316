<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrSchedules
    Inherits bsFormRf

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSchedules))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.SpBox0 = New RalmeVio.spBox()
        Me.BtEdit = New RalmeVio.BtSmEdit()
        Me.BtPrevDay = New RalmeVio.BtZentevel()
        Me.BtSmallCalendar = New RalmeVio.BtZentevel()
        Me.BtNextDay = New RalmeVio.BtZentevel()
        Me.Lb1 = New System.Windows.Forms.Label()
        Me.Lb2 = New System.Windows.Forms.Label()
        Me.CmDayOfWeek = New System.Windows.Forms.ComboBox()
        Me.CmTime = New System.Windows.Forms.ComboBox()
        Me.BtFind = New RalmeVio.bsBtFind()
        Me.BtFindPat = New RalmeVio.bsBtFind()
        Me.CmPatient = New RalmeVio.spCmbPatient()
        Me.Lb3 = New System.Windows.Forms.Label()
        Me.ChFindFromTop = New System.Windows.Forms.CheckBox()
        Me.LbDayOfWeek = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.SpBox2 = New RalmeVio.spBox()
        Me.BtWeek = New System.Windows.Forms.CheckBox()
        Me.BtProviders = New System.Windows.Forms.CheckBox()
        Me.BtDay = New System.Windows.Forms.CheckBox()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.BtAllSuperBill = New RalmeVio.BtPrint()
        Me.LbReports = New System.Windows.Forms.Label()
        Me.LbView = New System.Windows.Forms.Label()
        Me.BtEHR = New RalmeVio.BtZentevel()
        Me.ChPatProvWarning = New RalmeVio.BsCheckBox()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(530, 500)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 96
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox0
        '
        Me.SpBox0.Location = New System.Drawing.Point(5, 5)
        Me.SpBox0.MinimumSize = New System.Drawing.Size(100, 100)
        Me.SpBox0.Name = "SpBox0"
        Me.SpBox0.Size = New System.Drawing.Size(620, 525)
        Me.SpBox0.TabIndex = 0
        Me.SpBox0.TabStop = False
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(397, 500)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(125, 25)
        Me.BtEdit.TabIndex = 91
        Me.BtEdit.Text = "&Edit Time Table"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrevDay
        '
        Me.BtPrevDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrevDay.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrevDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtPrevDay.Hint = ""
        Me.BtPrevDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrevDay.Location = New System.Drawing.Point(427, 52)
        Me.BtPrevDay.Name = "BtPrevDay"
        Me.BtPrevDay.Size = New System.Drawing.Size(20, 20)
        Me.BtPrevDay.TabIndex = 9
        Me.BtPrevDay.Text = "<"
        Me.BtPrevDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSmallCalendar
        '
        Me.BtSmallCalendar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmallCalendar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmallCalendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtSmallCalendar.Hint = ""
        Me.BtSmallCalendar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmallCalendar.Location = New System.Drawing.Point(425, 50)
        Me.BtSmallCalendar.Name = "BtSmallCalendar"
        Me.BtSmallCalendar.Size = New System.Drawing.Size(179, 24)
        Me.BtSmallCalendar.TabIndex = 10
        Me.BtSmallCalendar.Text = "November 29, 2005"
        Me.BtSmallCalendar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtNextDay
        '
        Me.BtNextDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtNextDay.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNextDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtNextDay.Hint = ""
        Me.BtNextDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNextDay.Location = New System.Drawing.Point(582, 52)
        Me.BtNextDay.Name = "BtNextDay"
        Me.BtNextDay.Size = New System.Drawing.Size(20, 20)
        Me.BtNextDay.TabIndex = 11
        Me.BtNextDay.Text = ">"
        Me.BtNextDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lb1
        '
        Me.Lb1.AutoSize = True
        Me.Lb1.Location = New System.Drawing.Point(405, 105)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(77, 13)
        Me.Lb1.TabIndex = 91
        Me.Lb1.Text = "Find Open Slot"
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb2
        '
        Me.Lb2.AutoSize = True
        Me.Lb2.Location = New System.Drawing.Point(405, 135)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(30, 13)
        Me.Lb2.TabIndex = 92
        Me.Lb2.Text = "Time"
        Me.Lb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDayOfWeek
        '
        Me.CmDayOfWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmDayOfWeek.Location = New System.Drawing.Point(495, 105)
        Me.CmDayOfWeek.Name = "CmDayOfWeek"
        Me.CmDayOfWeek.Size = New System.Drawing.Size(100, 21)
        Me.CmDayOfWeek.TabIndex = 1
        '
        'CmTime
        '
        Me.CmTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmTime.Location = New System.Drawing.Point(495, 135)
        Me.CmTime.Name = "CmTime"
        Me.CmTime.Size = New System.Drawing.Size(80, 21)
        Me.CmTime.TabIndex = 2
        '
        'BtFind
        '
        Me.BtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtFind.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind.Hint = ""
        Me.BtFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind.Location = New System.Drawing.Point(520, 170)
        Me.BtFind.Name = "BtFind"
        Me.BtFind.Size = New System.Drawing.Size(90, 25)
        Me.BtFind.TabIndex = 3
        Me.BtFind.Text = "&Find"
        Me.BtFind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtFindPat
        '
        Me.BtFindPat.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtFindPat.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFindPat.Hint = ""
        Me.BtFindPat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFindPat.Location = New System.Drawing.Point(520, 285)
        Me.BtFindPat.Name = "BtFindPat"
        Me.BtFindPat.Size = New System.Drawing.Size(90, 25)
        Me.BtFindPat.TabIndex = 6
        Me.BtFindPat.Text = "Fi&nd"
        Me.BtFindPat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmPatient
        '
        Me.CmPatient.AllowAddItem = False
        Me.CmPatient.AllowAllProviders = False
        Me.CmPatient.AllowDrop = True
        Me.CmPatient.AllowEditItem = False
        Me.CmPatient.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatient.IntegralHeight = False
        Me.CmPatient.IsGreenEmptyAlways = False
        Me.CmPatient.IsMandatory = False
        Me.CmPatient.Location = New System.Drawing.Point(480, 220)
        Me.CmPatient.Name = "CmPatient"
        Me.CmPatient.Size = New System.Drawing.Size(130, 21)
        Me.CmPatient.TabIndex = 4
        '
        'Lb3
        '
        Me.Lb3.AutoSize = True
        Me.Lb3.Location = New System.Drawing.Point(405, 220)
        Me.Lb3.Name = "Lb3"
        Me.Lb3.Size = New System.Drawing.Size(63, 13)
        Me.Lb3.TabIndex = 98
        Me.Lb3.Text = "Find Patient"
        Me.Lb3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChFindFromTop
        '
        Me.ChFindFromTop.Location = New System.Drawing.Point(480, 245)
        Me.ChFindFromTop.Name = "ChFindFromTop"
        Me.ChFindFromTop.AutoSize = True
        Me.ChFindFromTop.Size = New System.Drawing.Size(130, 17)
        Me.ChFindFromTop.TabIndex = 5
        Me.ChFindFromTop.Text = "Find from top"
        '
        'ChPatProvWarning
        '
        Me.ChPatProvWarning.AutoSize = True
        Me.ChPatProvWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ChPatProvWarning.Location = New System.Drawing.Point(397, 381)
        Me.ChPatProvWarning.Name = "ChPatProvWarning"
        Me.ChPatProvWarning.Size = New System.Drawing.Size(152, 17)
        Me.ChPatProvWarning.TabIndex = 107
        Me.ChPatProvWarning.Text = "Use Patient's Provider only"
        Me.ChPatProvWarning.UseVisualStyleBackColor = True
        '
        'LbDayOfWeek
        '
        Me.LbDayOfWeek.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbDayOfWeek.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbDayOfWeek.Location = New System.Drawing.Point(452, 20)
        Me.LbDayOfWeek.Name = "LbDayOfWeek"
        Me.LbDayOfWeek.Size = New System.Drawing.Size(130, 24)
        Me.LbDayOfWeek.TabIndex = 100
        Me.LbDayOfWeek.Text = "Monday"
        Me.LbDayOfWeek.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(400, 95)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(220, 105)
        Me.SpBox1.TabIndex = 101
        Me.SpBox1.TabStop = False
        '
        'SpBox2
        '
        Me.SpBox2.Location = New System.Drawing.Point(400, 210)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.Size = New System.Drawing.Size(220, 105)
        Me.SpBox2.TabIndex = 102
        Me.SpBox2.TabStop = False
        '
        'BtWeek
        '
        Me.BtWeek.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtWeek.Location = New System.Drawing.Point(442, 350)
        Me.BtWeek.Name = "BtWeek"
        Me.BtWeek.Size = New System.Drawing.Size(60, 25)
        Me.BtWeek.TabIndex = 93
        Me.BtWeek.Text = "&Week"
        Me.BtWeek.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtWeek.UseVisualStyleBackColor = True
        Me.BtWeek.Visible = False
        '
        'BtProviders
        '
        Me.BtProviders.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtProviders.Location = New System.Drawing.Point(502, 350)
        Me.BtProviders.Name = "BtProviders"
        Me.BtProviders.Size = New System.Drawing.Size(115, 25)
        Me.BtProviders.TabIndex = 94
        Me.BtProviders.Text = "&Multiple Providers"
        Me.BtProviders.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtProviders.UseVisualStyleBackColor = True
        Me.BtProviders.Visible = False
        '
        'BtDay
        '
        Me.BtDay.Appearance = System.Windows.Forms.Appearance.Button
        Me.BtDay.Location = New System.Drawing.Point(397, 350)
        Me.BtDay.Name = "BtDay"
        Me.BtDay.Size = New System.Drawing.Size(45, 25)
        Me.BtDay.TabIndex = 92
        Me.BtDay.Text = "&Day"
        Me.BtDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtDay.UseVisualStyleBackColor = True
        Me.BtDay.Visible = False
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(398, 422)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 95
        Me.BtPrint.Text = "&Schedules"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAllSuperBill
        '
        Me.BtAllSuperBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAllSuperBill.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAllSuperBill.Hint = ""
        Me.BtAllSuperBill.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAllSuperBill.Location = New System.Drawing.Point(493, 422)
        Me.BtAllSuperBill.Name = "BtAllSuperBill"
        Me.BtAllSuperBill.Size = New System.Drawing.Size(125, 25)
        Me.BtAllSuperBill.TabIndex = 103
        Me.BtAllSuperBill.Text = "&All Super Bill"
        Me.BtAllSuperBill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbReports
        '
        Me.LbReports.AutoSize = True
        Me.LbReports.Location = New System.Drawing.Point(399, 405)
        Me.LbReports.Name = "LbReports"
        Me.LbReports.Size = New System.Drawing.Size(44, 13)
        Me.LbReports.TabIndex = 104
        Me.LbReports.Text = "Reports"
        Me.LbReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbView
        '
        Me.LbView.AutoSize = True
        Me.LbView.Location = New System.Drawing.Point(398, 334)
        Me.LbView.Name = "LbView"
        Me.LbView.Size = New System.Drawing.Size(30, 13)
        Me.LbView.TabIndex = 105
        Me.LbView.Text = "View"
        Me.LbView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtEHR
        '
        Me.BtEHR.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEHR.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEHR.Hint = ""
        Me.BtEHR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEHR.Location = New System.Drawing.Point(398, 453)
        Me.BtEHR.Name = "BtEHR"
        Me.BtEHR.Size = New System.Drawing.Size(220, 25)
        Me.BtEHR.TabIndex = 106
        Me.BtEHR.Text = "Electronic Health Records"
        Me.BtEHR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrSchedules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(629, 533)
        Me.Controls.Add(Me.ChPatProvWarning)
        Me.Controls.Add(Me.BtEHR)
        Me.Controls.Add(Me.LbView)
        Me.Controls.Add(Me.LbReports)
        Me.Controls.Add(Me.BtAllSuperBill)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.BtDay)
        Me.Controls.Add(Me.BtProviders)
        Me.Controls.Add(Me.BtWeek)
        Me.Controls.Add(Me.BtFindPat)
        Me.Controls.Add(Me.ChFindFromTop)
        Me.Controls.Add(Me.Lb3)
        Me.Controls.Add(Me.CmPatient)
        Me.Controls.Add(Me.BtFind)
        Me.Controls.Add(Me.CmTime)
        Me.Controls.Add(Me.CmDayOfWeek)
        Me.Controls.Add(Me.Lb2)
        Me.Controls.Add(Me.Lb1)
        Me.Controls.Add(Me.BtPrevDay)
        Me.Controls.Add(Me.BtNextDay)
        Me.Controls.Add(Me.BtSmallCalendar)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.LbDayOfWeek)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.SpBox2)
        Me.Controls.Add(Me.SpBox0)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(980, 700)
        Me.Name = "FrSchedules"
        Me.Text = "Schedules"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtPrint As BtPrint
    Friend WithEvents BtAllSuperBill As BtPrint
    Friend WithEvents LbReports As System.Windows.Forms.Label
    Friend WithEvents LbView As System.Windows.Forms.Label
    Friend WithEvents BtEHR As BtZentevel
    Friend WithEvents ChPatProvWarning As BsCheckBox
    Friend WithEvents BtDay As System.Windows.Forms.CheckBox
    Friend WithEvents BtProviders As System.Windows.Forms.CheckBox
    Friend WithEvents LbDayOfWeek As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents SpBox2 As spBox
    Friend WithEvents BtWeek As System.Windows.Forms.CheckBox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents SpBox0 As spBox
    Friend WithEvents BtPrevDay As BtZentevel
    Friend WithEvents BtNextDay As BtZentevel
    Friend WithEvents BtSmallCalendar As BtZentevel
    Friend WithEvents BtEdit As BtSmEdit
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents Lb2 As System.Windows.Forms.Label
    Friend WithEvents CmDayOfWeek As System.Windows.Forms.ComboBox
    Friend WithEvents CmTime As System.Windows.Forms.ComboBox
    Friend WithEvents BtFind As bsBtFind
    Friend WithEvents Lb3 As System.Windows.Forms.Label
    Friend WithEvents BtFindPat As bsBtFind
    Friend WithEvents CmPatient As spCmbPatient
    Friend WithEvents ChFindFromTop As System.Windows.Forms.CheckBox
End Class
