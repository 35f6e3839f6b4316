Partial Class FrSchedulesOptions
    Inherits RalmeVio.bsFormEdit

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSchedulesOptions))
        Me.SpBox1 = New RalmeVio.spBox()
        Me.SpBox2 = New RalmeVio.spBox()
        Me.SpBox3 = New RalmeVio.spBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ChDisHolidays = New System.Windows.Forms.CheckBox()
        Me.LbHours = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmBreakTo = New RalmeVio.CmTime()
        Me.CmBreakFr = New RalmeVio.CmTime()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmFirstDayWeek = New System.Windows.Forms.ComboBox()
        Me.CmTimeBMinut = New System.Windows.Forms.ComboBox()
        Me.CmWorkTimeTo = New RalmeVio.CmTime()
        Me.CmWorkTimeFr = New RalmeVio.CmTime()
        Me.ChIsThu = New System.Windows.Forms.CheckBox()
        Me.ChIsMon = New System.Windows.Forms.CheckBox()
        Me.ChIsWed = New System.Windows.Forms.CheckBox()
        Me.ChIsSat = New System.Windows.Forms.CheckBox()
        Me.ChIsTue = New System.Windows.Forms.CheckBox()
        Me.ChIsFri = New System.Windows.Forms.CheckBox()
        Me.ChIsSun = New System.Windows.Forms.CheckBox()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SpBox4 = New RalmeVio.spBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.SpBox5 = New RalmeVio.spBox()
        Me.BtColor1 = New RalmeVio.ColorPicker()
        Me.BtColor2 = New RalmeVio.ColorPicker()
        Me.TxColor2 = New System.Windows.Forms.TextBox()
        Me.BtColor3 = New RalmeVio.ColorPicker()
        Me.TxColor3 = New System.Windows.Forms.TextBox()
        Me.BtColor4 = New RalmeVio.ColorPicker()
        Me.TxColor4 = New System.Windows.Forms.TextBox()
        Me.BtColor5 = New RalmeVio.ColorPicker()
        Me.TxColor5 = New System.Windows.Forms.TextBox()
        Me.BtColor6 = New RalmeVio.ColorPicker()
        Me.TxColor6 = New System.Windows.Forms.TextBox()
        Me.BtColor7 = New RalmeVio.ColorPicker()
        Me.TxColor7 = New System.Windows.Forms.TextBox()
        Me.TxColor1 = New System.Windows.Forms.TextBox()
        Me.ChColor8 = New RalmeVio.BsCheckBox()
        Me.BtColor14 = New RalmeVio.ColorPicker()
        Me.BtColor13 = New RalmeVio.ColorPicker()
        Me.BtColor12 = New RalmeVio.ColorPicker()
        Me.BtColor11 = New RalmeVio.ColorPicker()
        Me.BtColor10 = New RalmeVio.ColorPicker()
        Me.BtColor9 = New RalmeVio.ColorPicker()
        Me.BtColor8 = New RalmeVio.ColorPicker()
        Me.ChColor9 = New RalmeVio.BsCheckBox()
        Me.ChColor10 = New RalmeVio.BsCheckBox()
        Me.ChColor11 = New RalmeVio.BsCheckBox()
        Me.ChColor12 = New RalmeVio.BsCheckBox()
        Me.ChColor13 = New RalmeVio.BsCheckBox()
        Me.ChColor14 = New RalmeVio.BsCheckBox()
        Me.TxColor14 = New System.Windows.Forms.TextBox()
        Me.TxColor13 = New System.Windows.Forms.TextBox()
        Me.TxColor12 = New System.Windows.Forms.TextBox()
        Me.TxColor11 = New System.Windows.Forms.TextBox()
        Me.TxColor10 = New System.Windows.Forms.TextBox()
        Me.TxColor9 = New System.Windows.Forms.TextBox()
        Me.TxColor8 = New System.Windows.Forms.TextBox()
        Me.ChColor7 = New RalmeVio.BsCheckBox()
        Me.ChColor6 = New RalmeVio.BsCheckBox()
        Me.ChColor5 = New RalmeVio.BsCheckBox()
        Me.ChColor4 = New RalmeVio.BsCheckBox()
        Me.ChColor3 = New RalmeVio.BsCheckBox()
        Me.ChColor2 = New RalmeVio.BsCheckBox()
        Me.ChColor1 = New RalmeVio.BsCheckBox()
        Me.cmBreakColors = New RalmeVio.spCmbColor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.BtCancel.Location = New System.Drawing.Point(362, 459)
        Me.BtCancel.TabIndex = 91
        Me.BtSave.Location = New System.Drawing.Point(267, 459)
        Me.BtSave.TabIndex = 90
        Me.SpBox1.Location = New System.Drawing.Point(10, 20)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(370, 55)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        Me.SpBox2.Location = New System.Drawing.Point(10, 90)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.Size = New System.Drawing.Size(370, 60)
        Me.SpBox2.TabIndex = 27
        Me.SpBox2.TabStop = False
        Me.SpBox3.Location = New System.Drawing.Point(10, 20)
        Me.SpBox3.Name = "SpBox3"
        Me.SpBox3.Size = New System.Drawing.Size(370, 90)
        Me.SpBox3.TabIndex = 1
        Me.SpBox3.TabStop = False
        Me.Label8.Location = New System.Drawing.Point(25, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Holidays:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChDisHolidays.Location = New System.Drawing.Point(120, 155)
        Me.ChDisHolidays.Name = "ChDisHolidays"
        Me.ChDisHolidays.Size = New System.Drawing.Size(120, 24)
        Me.ChDisHolidays.TabIndex = 14
        Me.ChDisHolidays.Text = "as &working days"
        Me.LbHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbHours.Location = New System.Drawing.Point(15, 180)
        Me.LbHours.Name = "LbHours"
        Me.LbHours.Size = New System.Drawing.Size(265, 23)
        Me.LbHours.TabIndex = 0
        Me.LbHours.Text = "Hours:"
        Me.LbHours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(25, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Break from:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Location = New System.Drawing.Point(245, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "to:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmBreakTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreakTo.Location = New System.Drawing.Point(285, 125)
        Me.CmBreakTo.Name = "CmBreakTo"
        Me.CmBreakTo.ReadOnlyAndDisabled = False
        Me.CmBreakTo.Size = New System.Drawing.Size(80, 21)
        Me.CmBreakTo.TabIndex = 13
        Me.CmBreakFr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmBreakFr.Location = New System.Drawing.Point(120, 125)
        Me.CmBreakFr.Name = "CmBreakFr"
        Me.CmBreakFr.ReadOnlyAndDisabled = False
        Me.CmBreakFr.Size = New System.Drawing.Size(80, 21)
        Me.CmBreakFr.TabIndex = 12
        Me.Label2.Location = New System.Drawing.Point(210, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Time block:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(245, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "to:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(15, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "First day of week:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmFirstDayWeek.Location = New System.Drawing.Point(120, 65)
        Me.CmFirstDayWeek.Name = "CmFirstDayWeek"
        Me.CmFirstDayWeek.Size = New System.Drawing.Size(80, 21)
        Me.CmFirstDayWeek.TabIndex = 8
        Me.CmFirstDayWeek.Text = "ComboBox4"
        Me.CmTimeBMinut.Location = New System.Drawing.Point(285, 65)
        Me.CmTimeBMinut.Name = "CmTimeBMinut"
        Me.CmTimeBMinut.Size = New System.Drawing.Size(80, 21)
        Me.CmTimeBMinut.TabIndex = 9
        Me.CmTimeBMinut.Text = "ComboBox3"
        Me.CmWorkTimeTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmWorkTimeTo.Location = New System.Drawing.Point(285, 95)
        Me.CmWorkTimeTo.Name = "CmWorkTimeTo"
        Me.CmWorkTimeTo.ReadOnlyAndDisabled = False
        Me.CmWorkTimeTo.Size = New System.Drawing.Size(80, 21)
        Me.CmWorkTimeTo.TabIndex = 11
        Me.CmWorkTimeFr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmWorkTimeFr.Location = New System.Drawing.Point(120, 95)
        Me.CmWorkTimeFr.Name = "CmWorkTimeFr"
        Me.CmWorkTimeFr.ReadOnlyAndDisabled = False
        Me.CmWorkTimeFr.Size = New System.Drawing.Size(80, 21)
        Me.CmWorkTimeFr.TabIndex = 10
        Me.ChIsThu.Location = New System.Drawing.Point(229, 30)
        Me.ChIsThu.Name = "ChIsThu"
        Me.ChIsThu.Size = New System.Drawing.Size(45, 24)
        Me.ChIsThu.TabIndex = 5
        Me.ChIsThu.Text = "Thu"
        Me.ChIsMon.Location = New System.Drawing.Point(79, 30)
        Me.ChIsMon.Name = "ChIsMon"
        Me.ChIsMon.Size = New System.Drawing.Size(45, 24)
        Me.ChIsMon.TabIndex = 2
        Me.ChIsMon.Text = "Mon"
        Me.ChIsWed.Location = New System.Drawing.Point(179, 30)
        Me.ChIsWed.Name = "ChIsWed"
        Me.ChIsWed.Size = New System.Drawing.Size(50, 24)
        Me.ChIsWed.TabIndex = 4
        Me.ChIsWed.Text = "Wed"
        Me.ChIsSat.Location = New System.Drawing.Point(329, 30)
        Me.ChIsSat.Name = "ChIsSat"
        Me.ChIsSat.Size = New System.Drawing.Size(40, 24)
        Me.ChIsSat.TabIndex = 7
        Me.ChIsSat.Text = "Sat"
        Me.ChIsTue.Location = New System.Drawing.Point(129, 30)
        Me.ChIsTue.Name = "ChIsTue"
        Me.ChIsTue.Size = New System.Drawing.Size(45, 24)
        Me.ChIsTue.TabIndex = 3
        Me.ChIsTue.Text = "Tue"
        Me.ChIsTue.UseVisualStyleBackColor = True
        Me.ChIsFri.Location = New System.Drawing.Point(279, 30)
        Me.ChIsFri.Name = "ChIsFri"
        Me.ChIsFri.Size = New System.Drawing.Size(40, 24)
        Me.ChIsFri.TabIndex = 6
        Me.ChIsFri.Text = "Fri"
        Me.ChIsSun.Location = New System.Drawing.Point(29, 30)
        Me.ChIsSun.Name = "ChIsSun"
        Me.ChIsSun.Size = New System.Drawing.Size(45, 24)
        Me.ChIsSun.TabIndex = 1
        Me.ChIsSun.Text = "Sun"
        Me.BsLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel4.ForeColor = System.Drawing.Color.DarkBlue
        Me.BsLabel4.Location = New System.Drawing.Point(15, 0)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(95, 20)
        Me.BsLabel4.TabIndex = 0
        Me.BsLabel4.Text = " Working time "
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Location = New System.Drawing.Point(40, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "from:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SpBox4.Location = New System.Drawing.Point(5, 10)
        Me.SpBox4.Name = "SpBox4"
        Me.SpBox4.Size = New System.Drawing.Size(447, 205)
        Me.SpBox4.TabIndex = 0
        Me.SpBox4.TabStop = False
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel1.ForeColor = System.Drawing.Color.DarkBlue
        Me.BsLabel1.Location = New System.Drawing.Point(15, 215)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(90, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = " Color Labels "
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SpBox5.Location = New System.Drawing.Point(2, 221)
        Me.SpBox5.Name = "SpBox5"
        Me.SpBox5.Size = New System.Drawing.Size(450, 230)
        Me.SpBox5.TabIndex = 0
        Me.SpBox5.TabStop = False
        Me.BtColor1.Color = System.Drawing.SystemColors.Control
        Me.BtColor1.Location = New System.Drawing.Point(123, 238)
        Me.BtColor1.Name = "BtColor1"
        Me.BtColor1.Size = New System.Drawing.Size(96, 23)
        Me.BtColor1.TabIndex = 32
        Me.BtColor2.Color = System.Drawing.SystemColors.Control
        Me.BtColor2.Location = New System.Drawing.Point(123, 268)
        Me.BtColor2.Name = "BtColor2"
        Me.BtColor2.Size = New System.Drawing.Size(96, 23)
        Me.BtColor2.TabIndex = 34
        Me.TxColor2.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor2.Location = New System.Drawing.Point(27, 270)
        Me.TxColor2.MaxLength = 20
        Me.TxColor2.Name = "TxColor2"
        Me.TxColor2.Size = New System.Drawing.Size(85, 20)
        Me.TxColor2.TabIndex = 33
        Me.BtColor3.Color = System.Drawing.SystemColors.Control
        Me.BtColor3.Location = New System.Drawing.Point(123, 298)
        Me.BtColor3.Name = "BtColor3"
        Me.BtColor3.Size = New System.Drawing.Size(96, 23)
        Me.BtColor3.TabIndex = 36
        Me.TxColor3.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor3.Location = New System.Drawing.Point(27, 300)
        Me.TxColor3.MaxLength = 20
        Me.TxColor3.Name = "TxColor3"
        Me.TxColor3.Size = New System.Drawing.Size(85, 20)
        Me.TxColor3.TabIndex = 35
        Me.BtColor4.Color = System.Drawing.SystemColors.Control
        Me.BtColor4.Location = New System.Drawing.Point(123, 328)
        Me.BtColor4.Name = "BtColor4"
        Me.BtColor4.Size = New System.Drawing.Size(96, 23)
        Me.BtColor4.TabIndex = 38
        Me.TxColor4.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor4.Location = New System.Drawing.Point(27, 330)
        Me.TxColor4.MaxLength = 20
        Me.TxColor4.Name = "TxColor4"
        Me.TxColor4.Size = New System.Drawing.Size(85, 20)
        Me.TxColor4.TabIndex = 37
        Me.BtColor5.Color = System.Drawing.SystemColors.Control
        Me.BtColor5.Location = New System.Drawing.Point(123, 358)
        Me.BtColor5.Name = "BtColor5"
        Me.BtColor5.Size = New System.Drawing.Size(96, 23)
        Me.BtColor5.TabIndex = 40
        Me.TxColor5.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor5.Location = New System.Drawing.Point(27, 360)
        Me.TxColor5.MaxLength = 20
        Me.TxColor5.Name = "TxColor5"
        Me.TxColor5.Size = New System.Drawing.Size(85, 20)
        Me.TxColor5.TabIndex = 39
        Me.BtColor6.Color = System.Drawing.SystemColors.Control
        Me.BtColor6.Location = New System.Drawing.Point(123, 388)
        Me.BtColor6.Name = "BtColor6"
        Me.BtColor6.Size = New System.Drawing.Size(96, 23)
        Me.BtColor6.TabIndex = 42
        Me.TxColor6.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor6.Location = New System.Drawing.Point(27, 390)
        Me.TxColor6.MaxLength = 20
        Me.TxColor6.Name = "TxColor6"
        Me.TxColor6.Size = New System.Drawing.Size(85, 20)
        Me.TxColor6.TabIndex = 41
        Me.BtColor7.Color = System.Drawing.SystemColors.Control
        Me.BtColor7.Location = New System.Drawing.Point(123, 418)
        Me.BtColor7.Name = "BtColor7"
        Me.BtColor7.Size = New System.Drawing.Size(96, 23)
        Me.BtColor7.TabIndex = 44
        Me.TxColor7.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor7.Location = New System.Drawing.Point(27, 420)
        Me.TxColor7.MaxLength = 20
        Me.TxColor7.Name = "TxColor7"
        Me.TxColor7.Size = New System.Drawing.Size(85, 20)
        Me.TxColor7.TabIndex = 43
        Me.TxColor1.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor1.Location = New System.Drawing.Point(27, 240)
        Me.TxColor1.MaxLength = 20
        Me.TxColor1.Name = "TxColor1"
        Me.TxColor1.Size = New System.Drawing.Size(85, 20)
        Me.TxColor1.TabIndex = 31
        Me.ChColor8.AutoSize = True
        Me.ChColor8.Location = New System.Drawing.Point(235, 242)
        Me.ChColor8.Name = "ChColor8"
        Me.ChColor8.Size = New System.Drawing.Size(15, 14)
        Me.ChColor8.TabIndex = 92
        Me.ChColor8.UseVisualStyleBackColor = True
        Me.BtColor14.Color = System.Drawing.SystemColors.Control
        Me.BtColor14.Location = New System.Drawing.Point(347, 417)
        Me.BtColor14.Name = "BtColor14"
        Me.BtColor14.Size = New System.Drawing.Size(97, 23)
        Me.BtColor14.TabIndex = 58
        Me.BtColor13.Color = System.Drawing.SystemColors.Control
        Me.BtColor13.Location = New System.Drawing.Point(347, 387)
        Me.BtColor13.Name = "BtColor13"
        Me.BtColor13.Size = New System.Drawing.Size(97, 23)
        Me.BtColor13.TabIndex = 56
        Me.BtColor12.Color = System.Drawing.SystemColors.Control
        Me.BtColor12.Location = New System.Drawing.Point(347, 357)
        Me.BtColor12.Name = "BtColor12"
        Me.BtColor12.Size = New System.Drawing.Size(97, 23)
        Me.BtColor12.TabIndex = 54
        Me.BtColor11.Color = System.Drawing.SystemColors.Control
        Me.BtColor11.Location = New System.Drawing.Point(347, 327)
        Me.BtColor11.Name = "BtColor11"
        Me.BtColor11.Size = New System.Drawing.Size(97, 23)
        Me.BtColor11.TabIndex = 52
        Me.BtColor10.Color = System.Drawing.SystemColors.Control
        Me.BtColor10.Location = New System.Drawing.Point(347, 297)
        Me.BtColor10.Name = "BtColor10"
        Me.BtColor10.Size = New System.Drawing.Size(97, 23)
        Me.BtColor10.TabIndex = 50
        Me.BtColor9.Color = System.Drawing.SystemColors.Control
        Me.BtColor9.Location = New System.Drawing.Point(347, 267)
        Me.BtColor9.Name = "BtColor9"
        Me.BtColor9.Size = New System.Drawing.Size(97, 23)
        Me.BtColor9.TabIndex = 48
        Me.BtColor8.Color = System.Drawing.SystemColors.Control
        Me.BtColor8.Location = New System.Drawing.Point(347, 237)
        Me.BtColor8.Name = "BtColor8"
        Me.BtColor8.Size = New System.Drawing.Size(97, 23)
        Me.BtColor8.TabIndex = 46
        Me.ChColor9.AutoSize = True
        Me.ChColor9.Location = New System.Drawing.Point(235, 270)
        Me.ChColor9.Name = "ChColor9"
        Me.ChColor9.Size = New System.Drawing.Size(15, 14)
        Me.ChColor9.TabIndex = 100
        Me.ChColor9.UseVisualStyleBackColor = True
        Me.ChColor10.AutoSize = True
        Me.ChColor10.Location = New System.Drawing.Point(235, 304)
        Me.ChColor10.Name = "ChColor10"
        Me.ChColor10.Size = New System.Drawing.Size(15, 14)
        Me.ChColor10.TabIndex = 101
        Me.ChColor10.UseVisualStyleBackColor = True
        Me.ChColor11.AutoSize = True
        Me.ChColor11.Location = New System.Drawing.Point(235, 334)
        Me.ChColor11.Name = "ChColor11"
        Me.ChColor11.Size = New System.Drawing.Size(15, 14)
        Me.ChColor11.TabIndex = 102
        Me.ChColor11.UseVisualStyleBackColor = True
        Me.ChColor12.AutoSize = True
        Me.ChColor12.Location = New System.Drawing.Point(235, 364)
        Me.ChColor12.Name = "ChColor12"
        Me.ChColor12.Size = New System.Drawing.Size(15, 14)
        Me.ChColor12.TabIndex = 103
        Me.ChColor12.UseVisualStyleBackColor = True
        Me.ChColor13.AutoSize = True
        Me.ChColor13.Location = New System.Drawing.Point(235, 390)
        Me.ChColor13.Name = "ChColor13"
        Me.ChColor13.Size = New System.Drawing.Size(15, 14)
        Me.ChColor13.TabIndex = 104
        Me.ChColor13.UseVisualStyleBackColor = True
        Me.ChColor14.AutoSize = True
        Me.ChColor14.Location = New System.Drawing.Point(235, 422)
        Me.ChColor14.Name = "ChColor14"
        Me.ChColor14.Size = New System.Drawing.Size(15, 14)
        Me.ChColor14.TabIndex = 105
        Me.ChColor14.UseVisualStyleBackColor = True
        Me.TxColor14.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor14.Location = New System.Drawing.Point(256, 418)
        Me.TxColor14.MaxLength = 20
        Me.TxColor14.Name = "TxColor14"
        Me.TxColor14.Size = New System.Drawing.Size(85, 20)
        Me.TxColor14.TabIndex = 57
        Me.TxColor13.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor13.Location = New System.Drawing.Point(256, 388)
        Me.TxColor13.MaxLength = 20
        Me.TxColor13.Name = "TxColor13"
        Me.TxColor13.Size = New System.Drawing.Size(85, 20)
        Me.TxColor13.TabIndex = 55
        Me.TxColor12.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor12.Location = New System.Drawing.Point(256, 358)
        Me.TxColor12.MaxLength = 20
        Me.TxColor12.Name = "TxColor12"
        Me.TxColor12.Size = New System.Drawing.Size(85, 20)
        Me.TxColor12.TabIndex = 53
        Me.TxColor11.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor11.Location = New System.Drawing.Point(256, 328)
        Me.TxColor11.MaxLength = 20
        Me.TxColor11.Name = "TxColor11"
        Me.TxColor11.Size = New System.Drawing.Size(85, 20)
        Me.TxColor11.TabIndex = 51
        Me.TxColor10.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor10.Location = New System.Drawing.Point(256, 298)
        Me.TxColor10.MaxLength = 20
        Me.TxColor10.Name = "TxColor10"
        Me.TxColor10.Size = New System.Drawing.Size(85, 20)
        Me.TxColor10.TabIndex = 49
        Me.TxColor9.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor9.Location = New System.Drawing.Point(256, 268)
        Me.TxColor9.MaxLength = 20
        Me.TxColor9.Name = "TxColor9"
        Me.TxColor9.Size = New System.Drawing.Size(85, 20)
        Me.TxColor9.TabIndex = 47
        Me.TxColor8.BackColor = System.Drawing.SystemColors.Control
        Me.TxColor8.Location = New System.Drawing.Point(256, 238)
        Me.TxColor8.MaxLength = 20
        Me.TxColor8.Name = "TxColor8"
        Me.TxColor8.Size = New System.Drawing.Size(85, 20)
        Me.TxColor8.TabIndex = 45
        Me.ChColor7.AutoSize = True
        Me.ChColor7.Location = New System.Drawing.Point(6, 421)
        Me.ChColor7.Name = "ChColor7"
        Me.ChColor7.Size = New System.Drawing.Size(15, 14)
        Me.ChColor7.TabIndex = 119
        Me.ChColor7.UseVisualStyleBackColor = True
        Me.ChColor6.AutoSize = True
        Me.ChColor6.Location = New System.Drawing.Point(6, 389)
        Me.ChColor6.Name = "ChColor6"
        Me.ChColor6.Size = New System.Drawing.Size(15, 14)
        Me.ChColor6.TabIndex = 118
        Me.ChColor6.UseVisualStyleBackColor = True
        Me.ChColor5.AutoSize = True
        Me.ChColor5.Location = New System.Drawing.Point(6, 363)
        Me.ChColor5.Name = "ChColor5"
        Me.ChColor5.Size = New System.Drawing.Size(15, 14)
        Me.ChColor5.TabIndex = 117
        Me.ChColor5.UseVisualStyleBackColor = True
        Me.ChColor4.AutoSize = True
        Me.ChColor4.Location = New System.Drawing.Point(6, 333)
        Me.ChColor4.Name = "ChColor4"
        Me.ChColor4.Size = New System.Drawing.Size(15, 14)
        Me.ChColor4.TabIndex = 116
        Me.ChColor4.UseVisualStyleBackColor = True
        Me.ChColor3.AutoSize = True
        Me.ChColor3.Location = New System.Drawing.Point(6, 303)
        Me.ChColor3.Name = "ChColor3"
        Me.ChColor3.Size = New System.Drawing.Size(15, 14)
        Me.ChColor3.TabIndex = 115
        Me.ChColor3.UseVisualStyleBackColor = True
        Me.ChColor2.AutoSize = True
        Me.ChColor2.Location = New System.Drawing.Point(6, 269)
        Me.ChColor2.Name = "ChColor2"
        Me.ChColor2.Size = New System.Drawing.Size(15, 14)
        Me.ChColor2.TabIndex = 114
        Me.ChColor2.UseVisualStyleBackColor = True
        Me.ChColor1.AutoSize = True
        Me.ChColor1.Location = New System.Drawing.Point(6, 241)
        Me.ChColor1.Name = "ChColor1"
        Me.ChColor1.Size = New System.Drawing.Size(15, 14)
        Me.ChColor1.TabIndex = 113
        Me.ChColor1.UseVisualStyleBackColor = True
        Me.cmBreakColors.AllowDrop = True
        Me.cmBreakColors.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmBreakColors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmBreakColors.DropDownWidth = 150
        Me.cmBreakColors.FormattingEnabled = True
        Me.cmBreakColors.IntegralHeight = False
        Me.cmBreakColors.Location = New System.Drawing.Point(286, 155)
        Me.cmBreakColors.Name = "cmBreakColors"
        Me.cmBreakColors.Size = New System.Drawing.Size(80, 21)
        Me.cmBreakColors.TabIndex = 120
        Me.Label4.Location = New System.Drawing.Point(216, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 20)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Break Color"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 487)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmBreakColors)
        Me.Controls.Add(Me.ChColor7)
        Me.Controls.Add(Me.ChColor6)
        Me.Controls.Add(Me.ChColor5)
        Me.Controls.Add(Me.ChColor4)
        Me.Controls.Add(Me.ChColor3)
        Me.Controls.Add(Me.ChColor2)
        Me.Controls.Add(Me.ChColor1)
        Me.Controls.Add(Me.TxColor14)
        Me.Controls.Add(Me.TxColor13)
        Me.Controls.Add(Me.TxColor12)
        Me.Controls.Add(Me.TxColor11)
        Me.Controls.Add(Me.TxColor10)
        Me.Controls.Add(Me.TxColor9)
        Me.Controls.Add(Me.TxColor8)
        Me.Controls.Add(Me.ChColor14)
        Me.Controls.Add(Me.ChColor13)
        Me.Controls.Add(Me.ChColor12)
        Me.Controls.Add(Me.ChColor11)
        Me.Controls.Add(Me.ChColor10)
        Me.Controls.Add(Me.ChColor9)
        Me.Controls.Add(Me.BtColor14)
        Me.Controls.Add(Me.BtColor13)
        Me.Controls.Add(Me.BtColor12)
        Me.Controls.Add(Me.BtColor11)
        Me.Controls.Add(Me.BtColor10)
        Me.Controls.Add(Me.BtColor9)
        Me.Controls.Add(Me.BtColor7)
        Me.Controls.Add(Me.TxColor7)
        Me.Controls.Add(Me.BtColor6)
        Me.Controls.Add(Me.TxColor6)
        Me.Controls.Add(Me.BtColor5)
        Me.Controls.Add(Me.TxColor5)
        Me.Controls.Add(Me.ChColor8)
        Me.Controls.Add(Me.BtColor4)
        Me.Controls.Add(Me.BtColor8)
        Me.Controls.Add(Me.TxColor4)
        Me.Controls.Add(Me.BtColor3)
        Me.Controls.Add(Me.TxColor3)
        Me.Controls.Add(Me.BtColor2)
        Me.Controls.Add(Me.TxColor2)
        Me.Controls.Add(Me.BtColor1)
        Me.Controls.Add(Me.TxColor1)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.SpBox5)
        Me.Controls.Add(Me.BsLabel4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ChDisHolidays)
        Me.Controls.Add(Me.LbHours)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmBreakTo)
        Me.Controls.Add(Me.CmBreakFr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmFirstDayWeek)
        Me.Controls.Add(Me.CmTimeBMinut)
        Me.Controls.Add(Me.CmWorkTimeTo)
        Me.Controls.Add(Me.CmWorkTimeFr)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChIsMon)
        Me.Controls.Add(Me.ChIsWed)
        Me.Controls.Add(Me.ChIsSat)
        Me.Controls.Add(Me.ChIsTue)
        Me.Controls.Add(Me.ChIsFri)
        Me.Controls.Add(Me.ChIsSun)
        Me.Controls.Add(Me.ChIsThu)
        Me.Controls.Add(Me.SpBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrSchedulesOptions"
        Me.Text = "Options"
        Me.Controls.SetChildIndex(Me.SpBox4, 0)
        Me.Controls.SetChildIndex(Me.ChIsThu, 0)
        Me.Controls.SetChildIndex(Me.ChIsSun, 0)
        Me.Controls.SetChildIndex(Me.ChIsFri, 0)
        Me.Controls.SetChildIndex(Me.ChIsTue, 0)
        Me.Controls.SetChildIndex(Me.ChIsSat, 0)
        Me.Controls.SetChildIndex(Me.ChIsWed, 0)
        Me.Controls.SetChildIndex(Me.ChIsMon, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.CmWorkTimeFr, 0)
        Me.Controls.SetChildIndex(Me.CmWorkTimeTo, 0)
        Me.Controls.SetChildIndex(Me.CmTimeBMinut, 0)
        Me.Controls.SetChildIndex(Me.CmFirstDayWeek, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.CmBreakFr, 0)
        Me.Controls.SetChildIndex(Me.CmBreakTo, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.LbHours, 0)
        Me.Controls.SetChildIndex(Me.ChDisHolidays, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.BsLabel4, 0)
        Me.Controls.SetChildIndex(Me.SpBox5, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.TxColor1, 0)
        Me.Controls.SetChildIndex(Me.BtColor1, 0)
        Me.Controls.SetChildIndex(Me.TxColor2, 0)
        Me.Controls.SetChildIndex(Me.BtColor2, 0)
        Me.Controls.SetChildIndex(Me.TxColor3, 0)
        Me.Controls.SetChildIndex(Me.BtColor3, 0)
        Me.Controls.SetChildIndex(Me.TxColor4, 0)
        Me.Controls.SetChildIndex(Me.BtColor8, 0)
        Me.Controls.SetChildIndex(Me.BtColor4, 0)
        Me.Controls.SetChildIndex(Me.ChColor8, 0)
        Me.Controls.SetChildIndex(Me.TxColor5, 0)
        Me.Controls.SetChildIndex(Me.BtColor5, 0)
        Me.Controls.SetChildIndex(Me.TxColor6, 0)
        Me.Controls.SetChildIndex(Me.BtColor6, 0)
        Me.Controls.SetChildIndex(Me.TxColor7, 0)
        Me.Controls.SetChildIndex(Me.BtColor7, 0)
        Me.Controls.SetChildIndex(Me.BtColor9, 0)
        Me.Controls.SetChildIndex(Me.BtColor10, 0)
        Me.Controls.SetChildIndex(Me.BtColor11, 0)
        Me.Controls.SetChildIndex(Me.BtColor12, 0)
        Me.Controls.SetChildIndex(Me.BtColor13, 0)
        Me.Controls.SetChildIndex(Me.BtColor14, 0)
        Me.Controls.SetChildIndex(Me.ChColor9, 0)
        Me.Controls.SetChildIndex(Me.ChColor10, 0)
        Me.Controls.SetChildIndex(Me.ChColor11, 0)
        Me.Controls.SetChildIndex(Me.ChColor12, 0)
        Me.Controls.SetChildIndex(Me.ChColor13, 0)
        Me.Controls.SetChildIndex(Me.ChColor14, 0)
        Me.Controls.SetChildIndex(Me.TxColor8, 0)
        Me.Controls.SetChildIndex(Me.TxColor9, 0)
        Me.Controls.SetChildIndex(Me.TxColor10, 0)
        Me.Controls.SetChildIndex(Me.TxColor11, 0)
        Me.Controls.SetChildIndex(Me.TxColor12, 0)
        Me.Controls.SetChildIndex(Me.TxColor13, 0)
        Me.Controls.SetChildIndex(Me.TxColor14, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.ChColor1, 0)
        Me.Controls.SetChildIndex(Me.ChColor2, 0)
        Me.Controls.SetChildIndex(Me.ChColor3, 0)
        Me.Controls.SetChildIndex(Me.ChColor4, 0)
        Me.Controls.SetChildIndex(Me.ChColor5, 0)
        Me.Controls.SetChildIndex(Me.ChColor6, 0)
        Me.Controls.SetChildIndex(Me.ChColor7, 0)
        Me.Controls.SetChildIndex(Me.cmBreakColors, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents SpBox2 As RalmeVio.spBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SpBox3 As RalmeVio.spBox
    Friend WithEvents SpBox4 As RalmeVio.spBox
    Friend WithEvents BsLabel4 As RalmeVio.BsLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmFirstDayWeek As System.Windows.Forms.ComboBox
    Friend WithEvents CmTimeBMinut As System.Windows.Forms.ComboBox
    Friend WithEvents CmWorkTimeTo As RalmeVio.CmTime
    Friend WithEvents CmWorkTimeFr As RalmeVio.CmTime
    Friend WithEvents ChIsThu As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsMon As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsWed As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsSat As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsTue As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsFri As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsSun As System.Windows.Forms.CheckBox
    Friend WithEvents CmBreakFr As RalmeVio.CmTime
    Friend WithEvents CmBreakTo As RalmeVio.CmTime
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LbHours As System.Windows.Forms.Label
    Friend WithEvents ChDisHolidays As System.Windows.Forms.CheckBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents SpBox5 As RalmeVio.spBox
    Friend WithEvents BtColor1 As RalmeVio.ColorPicker
    Friend WithEvents BtColor2 As RalmeVio.ColorPicker
    Friend WithEvents TxColor2 As System.Windows.Forms.TextBox
    Friend WithEvents BtColor3 As RalmeVio.ColorPicker
    Friend WithEvents TxColor3 As System.Windows.Forms.TextBox
    Friend WithEvents BtColor4 As RalmeVio.ColorPicker
    Friend WithEvents TxColor4 As System.Windows.Forms.TextBox
    Friend WithEvents BtColor5 As RalmeVio.ColorPicker
    Friend WithEvents TxColor5 As System.Windows.Forms.TextBox
    Friend WithEvents BtColor6 As RalmeVio.ColorPicker
    Friend WithEvents TxColor6 As System.Windows.Forms.TextBox
    Friend WithEvents BtColor7 As RalmeVio.ColorPicker
    Friend WithEvents TxColor7 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor1 As System.Windows.Forms.TextBox
    Friend WithEvents ChColor8 As RalmeVio.bsCheckBox
    Friend WithEvents BtColor14 As RalmeVio.ColorPicker
    Friend WithEvents BtColor13 As RalmeVio.ColorPicker
    Friend WithEvents BtColor12 As RalmeVio.ColorPicker
    Friend WithEvents BtColor11 As RalmeVio.ColorPicker
    Friend WithEvents BtColor10 As RalmeVio.ColorPicker
    Friend WithEvents BtColor9 As RalmeVio.ColorPicker
    Friend WithEvents BtColor8 As RalmeVio.ColorPicker
    Friend WithEvents ChColor9 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor10 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor11 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor12 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor13 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor14 As RalmeVio.bsCheckBox
    Friend WithEvents TxColor14 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor13 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor12 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor11 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor10 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor9 As System.Windows.Forms.TextBox
    Friend WithEvents TxColor8 As System.Windows.Forms.TextBox
    Friend WithEvents ChColor7 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor6 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor5 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor4 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor3 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor2 As RalmeVio.bsCheckBox
    Friend WithEvents ChColor1 As RalmeVio.bsCheckBox
    Friend WithEvents cmBreakColors As RalmeVio.spCmbColor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
