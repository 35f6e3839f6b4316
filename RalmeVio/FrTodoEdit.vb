''' <summary>
''' Edits a single to-do task row in a dialog: either a fresh row built in FormNew for new mode, or
''' a row passed to a constructor for edit mode. The constructors store the mode, date, row and
''' patient id, and then FormNew does the rest in order: it builds the date picker controls,
''' restyles the form into header, card and footer panels, copies the row into the controls through
''' LoadData, and finishes with SetControls and RePos. CalDate is the shared working date. LoadData
''' seeds it from the row, the day buttons and the expanded calendar change it, and SaveData writes
''' it back. SetControls derives enabled and visible state from the recurrence, pattern and done
''' checkboxes, and RePos stacks the cards and resizes the client height to fit. Saving runs
''' CheckedData, then SaveData, then closes with OK.
''' </summary>
Public Class FrTodoEdit

    ''' <summary>
    ''' Becomes True only at the end of FormNew, after LoadData and before the final SetControls.
    ''' SetControls calls RePos only while this is True, so earlier SetControls calls never lay out
    ''' the form.
    ''' </summary>
    Public Inited As Boolean = False
    ''' <summary>
    ''' Holds the row whose fields LoadData shows in the form and SaveData overwrites. In new mode
    ''' FormNew replaces whatever the constructor stored with a freshly seeded row.
    ''' </summary>
    Public rwTodoList As TodoListRow

    ''' <summary>
    ''' Compared only against C_NEW. Any other value gives the edit title, enables the done controls
    ''' and moves first focus to ChDone.
    ''' </summary>
    Public Mode As Integer
    ''' <summary>
    ''' Working task date. In edit mode, LoadData overwrites the constructor's date with the row's
    ''' TaskDate, so the constructor value only affects the first oCalendar.SetDate and the first
    ''' strip text.
    ''' </summary>
    Public CalDate As Date

    ''' <summary>
    ''' True while the full month calendar with its Ok button replaces the one-line date strip and
    ''' the previous and next buttons. SetControls and RePos both branch on it.
    ''' </summary>
    Public CalendarExpanded As Boolean = False
    ''' <summary>
    ''' Stays C_ID_EMPTY until a constructor or CheckedData sets it. UpdateTaskHeader looks up a
    ''' patient name only when the value is greater than C_ID_EMPTY.
    ''' </summary>
    Public IdPatient As Integer = C_ID_EMPTY

    ''' <summary>
    ''' Loaded from the row and flipped by the three end-after click handlers. SaveData reads the
    ''' checkboxes themselves, not this flag.
    ''' </summary>
    Dim IsChEndAfter As Boolean
    ''' <summary>
    ''' Text copy of the occurrence count. LoadData copies it into the box that matches the loaded
    ''' pattern, and SetControls refreshes it from each ticked end-after box in M, D, W order, so
    ''' the last ticked box wins.
    ''' </summary>
    Dim TxOccurances As String

    ''' <summary>
    ''' Background cards created in BuildModernShell and sized in RePos. The designer controls are
    ''' placed over them, so the cards must stay behind those controls in z-order.
    ''' </summary>
    Private PnHeader As Panel
    Private PnPatientCard As Panel
    Private PnDateCard As Panel
    Private PnTimeCard As Panel
    Private PnRecurrenceCard As Panel
    Private PnTaskCard As Panel
    Private PnFooter As Panel

    Private LbHeaderTitle As Label
    Private LbHeaderSub As Label
    ''' <summary>
    ''' Created hidden in BuildModernShell. Its click simply forwards to BtCancel.
    ''' </summary>
    Private WithEvents BtHeaderClose As Button
    ''' <summary>
    ''' Mirrors the hidden ChHighPriority checkbox: index 0 is Normal and index 1 is High.
    ''' </summary>
    Private WithEvents CmPriority As ComboBox
    Private LbEnds As Label

    ''' <summary>
    ''' The calendar controls are built in code by FormNew rather than by the designer, and are laid
    ''' out by RePos.
    ''' </summary>
    Public WithEvents oCalendar As MonthCalendar
    Public WithEvents oSmallCalendar As TodoListSmallCalendar
    Public WithEvents CalBorder As spCalBorder
    Public WithEvents BtCalOk As Button
    Public WithEvents BtNextDay As Button
    Public WithEvents BtPrevDay As Button

    ''' <summary>
    ''' Leaves Mode, CalDate and rwTodoList at their defaults, and shows neither TxPAN nor LbName
    ''' before FormNew runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
    End Sub 'New
    ''' <summary>
    ''' Mode and CalDate are set before InitializeComponent and FormNew because FormNew reads both.
    ''' Showing TxPAN makes CheckedData require a picked patient and lets RePos place the picker.
    ''' </summary>
    Public Sub New(ByVal nMode As Integer, ByVal dDate As Date)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        Mode = nMode
        CalDate = dDate
        InitializeComponent()
        TxPAN.Visible = True
        FormNew()
    End Sub 'New
    ''' <summary>
    ''' Edit form for an existing row: LbName shows the patient instead of the picker, and the
    ''' patient id comes from the row, so CheckedData skips the patient check.
    ''' </summary>
    Public Sub New(ByVal nMode As Integer, ByVal dDate As Date, ByVal rw As TodoListRow)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        Mode = nMode
        CalDate = dDate
        rwTodoList = rw
        InitializeComponent()
        LbName.Visible = True
        IdPatient = rw.IdPatient
        FormNew()
    End Sub 'New
    ''' <summary>
    ''' Same as the row constructor, except that the passed patient id replaces the row's. Me. is
    ''' needed because the parameter shadows the field.
    ''' </summary>
    Public Sub New(ByVal nMode As Integer, ByVal dDate As Date, ByVal rw As TodoListRow, ByVal IdPatient As Integer)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        Mode = nMode
        CalDate = dDate
        rwTodoList = rw
        InitializeComponent()
        LbName.Visible = True
        Me.IdPatient = IdPatient
        FormNew()
    End Sub 'New

    '*-------------------------------------------------------*
    Private Sub FormNew()
        ' Each control added here goes to child index 0, the top of the z-order. Each later one
        ' therefore sits above the ones before it, so the calendar, the Ok button and the day
        ' buttons draw over the border.
        CalBorder = New spCalBorder()
        CalBorder.TabIndex = 0
        CalBorder.TabStop = False
        Controls.Add(CalBorder)
        Controls.SetChildIndex(CalBorder, 0)

        oSmallCalendar = New TodoListSmallCalendar()
        oSmallCalendar.Width = 178
        oSmallCalendar.Height = 20
        oSmallCalendar.BackColor = SystemColors.ActiveCaption
        oSmallCalendar.ForeColor = SystemColors.Window
        oSmallCalendar.Font = FN.fnMsSansSerif825Bold
        ' Uses the constructor's CalDate for now. LoadData resets CalDate from the row and
        ' refreshes this text.
        SetSmallCalendarText()
        oSmallCalendar.TabIndex = 5
        oSmallCalendar.TabStop = True
        Controls.Add(oSmallCalendar)
        Controls.SetChildIndex(oSmallCalendar, 0)

        oCalendar = New MonthCalendar()
        oCalendar.ShowToday = True
        oCalendar.ShowTodayCircle = False
        ' MonthCalendar.SetDate only accepts dates between MinDate and MaxDate, so CalDate must
        ' fall inside these bounds wherever SetDate is called.
        oCalendar.MaxDate = #12/31/9999#
        oCalendar.MinDate = #1/1/2000#
        oCalendar.MaxSelectionCount = 1
        oCalendar.SetDate(CalDate)
        oCalendar.TabIndex = 7
        oCalendar.TabStop = True
        Controls.Add(oCalendar)
        Controls.SetChildIndex(oCalendar, 0)

        BtCalOk = New Button()
        BtCalOk.Width = 60
        BtCalOk.Height = 18
        BtCalOk.Text = "&Ok"
        BtCalOk.TabIndex = 8
        BtCalOk.TabStop = True
        Controls.Add(BtCalOk)
        Controls.SetChildIndex(BtCalOk, 0)

        BtPrevDay = New Button()
        BtPrevDay.Width = 18
        BtPrevDay.Height = 18
        BtPrevDay.Text = "<"
        BtPrevDay.Font = FN.fnMsSansSerif825Bold
        BtPrevDay.TabIndex = 4
        BtPrevDay.TabStop = True
        BtPrevDay.BackColor = SystemColors.ActiveCaption
        BtPrevDay.ForeColor = SystemColors.Window
        Controls.Add(BtPrevDay)
        Controls.SetChildIndex(BtPrevDay, 0)

        BtNextDay = New Button()
        BtNextDay.Width = 18
        BtNextDay.Height = 18
        BtNextDay.Text = ">"
        BtNextDay.Font = FN.fnMsSansSerif825Bold
        BtNextDay.TabIndex = 6
        BtNextDay.TabStop = True
        BtNextDay.BackColor = SystemColors.ActiveCaption
        BtNextDay.ForeColor = SystemColors.Window
        Controls.Add(BtNextDay)
        Controls.SetChildIndex(BtNextDay, 0)

        ' Items are the days of the month, so an item's index is its day minus one. LoadData maps
        ' a stored Monthly of 15 to index 14, whose text "15" SaveData parses back to 15.
        CmMonth.Items.Clear()
        CmMonth.Items.Add("01")
        CmMonth.Items.Add("02")
        CmMonth.Items.Add("03")
        CmMonth.Items.Add("04")
        CmMonth.Items.Add("05")
        CmMonth.Items.Add("06")
        CmMonth.Items.Add("07")
        CmMonth.Items.Add("08")
        CmMonth.Items.Add("09")
        CmMonth.Items.Add("10")
        CmMonth.Items.Add("11")
        CmMonth.Items.Add("12")
        CmMonth.Items.Add("13")
        CmMonth.Items.Add("14")
        CmMonth.Items.Add("15")
        CmMonth.Items.Add("16")
        CmMonth.Items.Add("17")
        CmMonth.Items.Add("18")
        CmMonth.Items.Add("19")
        CmMonth.Items.Add("20")
        CmMonth.Items.Add("21")
        CmMonth.Items.Add("22")
        CmMonth.Items.Add("23")
        CmMonth.Items.Add("24")
        CmMonth.Items.Add("25")
        CmMonth.Items.Add("26")
        CmMonth.Items.Add("27")
        CmMonth.Items.Add("28")
        CmMonth.Items.Add("29")
        CmMonth.Items.Add("30")
        CmMonth.Items.Add("31")
        ' Default day of month when the row holds no valid Monthly value.
        CmMonth.SelectedIndex = 0

        ' Fills CmTime before LoadData so that the row's time text can be applied to it.
        SH.LoadComboTime(CmTime, 15)

        ' Must run before LoadData and SetControls: RePos dereferences the panels and header
        ' labels without checks, and BuildModernShell recolors the day buttons created above.
        BuildModernShell()

        ' New mode builds the row LoadData will read: dated CalDate, owned by IdUser, not done,
        ' normal priority, with blank text and time.
        If Mode = C_NEW Then
            Text = "Add new task"
            rwTodoList = New TodoListRow()
            rwTodoList.IdUser = IdUser
            rwTodoList.TaskDone = False
            rwTodoList.TaskDate = CalDate
            rwTodoList.TaskHigh = False
            rwTodoList.TaskText = ""
            rwTodoList.Time = ""
        Else
            Text = "Edit task"
        End If

        CalendarExpanded = False

        ' Copies the row into the controls while IsLoaded is False. Inited is still False, so
        ' nothing is laid out yet.
        LoadData()

        Inited = True

        ' The first SetControls after Inited is set applies visibility and, through its own RePos
        ' call, the first layout.
        SetControls()

        RePos()
    End Sub 'FormNew

    ''' <summary>
    ''' The guard makes a second call a no-op, so controls are never added twice. Every other line
    ''' here only restyles existing designer controls or creates the header, cards, priority combo
    ''' and Ends label.
    ''' </summary>
    Private Sub BuildModernShell()
        If PnHeader IsNot Nothing Then
            Return
        End If

        ' Only the 560 width lasts. RePos recomputes the height from the visible cards on every
        ' pass.
        ClientSize = New Size(560, 620)
        BackColor = Color.FromArgb(229, 238, 249)

        ' These legacy group boxes are replaced by the white cards. RePos hides SpBox2 and SpBox4
        ' again on each layout.
        SpBox1.Visible = False
        SpBox2.Visible = False
        SpBox4.Visible = False

        PnHeader = New Panel()
        PnHeader.BackColor = Color.FromArgb(44, 103, 175)
        PnHeader.BorderStyle = BorderStyle.None

        PnPatientCard = New Panel()
        PnPatientCard.BackColor = Color.White
        PnPatientCard.BorderStyle = BorderStyle.None

        PnDateCard = New Panel()
        PnDateCard.BackColor = Color.White
        PnDateCard.BorderStyle = BorderStyle.None

        PnTimeCard = New Panel()
        PnTimeCard.BackColor = Color.White
        PnTimeCard.BorderStyle = BorderStyle.None

        PnRecurrenceCard = New Panel()
        PnRecurrenceCard.BackColor = Color.White
        PnRecurrenceCard.BorderStyle = BorderStyle.None

        PnTaskCard = New Panel()
        PnTaskCard.BackColor = Color.White
        PnTaskCard.BorderStyle = BorderStyle.None

        PnFooter = New Panel()
        PnFooter.BackColor = Color.FromArgb(237, 243, 250)
        PnFooter.BorderStyle = BorderStyle.None

        LbHeaderTitle = New Label()
        LbHeaderTitle.AutoSize = False
        LbHeaderTitle.Font = New Font("Microsoft Sans Serif", 13, FontStyle.Bold)
        LbHeaderTitle.ForeColor = Color.White
        LbHeaderTitle.BackColor = Color.Transparent
        LbHeaderTitle.TextAlign = ContentAlignment.MiddleLeft

        LbHeaderSub = New Label()
        LbHeaderSub.AutoSize = False
        LbHeaderSub.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)
        LbHeaderSub.ForeColor = Color.FromArgb(220, 234, 250)
        LbHeaderSub.BackColor = Color.Transparent
        LbHeaderSub.TextAlign = ContentAlignment.MiddleLeft

        BtHeaderClose = New Button()
        BtHeaderClose.FlatStyle = FlatStyle.Flat
        BtHeaderClose.FlatAppearance.BorderColor = Color.FromArgb(111, 156, 209)
        BtHeaderClose.FlatAppearance.MouseDownBackColor = Color.FromArgb(57, 116, 188)
        BtHeaderClose.FlatAppearance.MouseOverBackColor = Color.FromArgb(67, 126, 198)
        BtHeaderClose.BackColor = Color.FromArgb(78, 131, 197)
        BtHeaderClose.ForeColor = Color.White
        BtHeaderClose.Text = "X"
        BtHeaderClose.TabStop = False

        CmPriority = New ComboBox()
        CmPriority.DropDownStyle = ComboBoxStyle.DropDownList
        CmPriority.Items.Add("Normal")
        CmPriority.Items.Add("High")
        CmPriority.FlatStyle = FlatStyle.Flat
        CmPriority.BackColor = Color.White

        LbEnds = New Label()
        LbEnds.Text = "Ends:"
        LbEnds.ForeColor = Color.FromArgb(62, 103, 162)
        LbEnds.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold)
        LbEnds.TextAlign = ContentAlignment.MiddleLeft

        ' Added controls start at the back of the z-order. The SendToBack calls below then push
        ' each card behind everything else, leaving PnHeader rearmost, so the designer controls
        ' placed on the cards stay visible.
        Controls.Add(PnFooter)
        Controls.Add(PnTaskCard)
        Controls.Add(PnRecurrenceCard)
        Controls.Add(PnTimeCard)
        Controls.Add(PnDateCard)
        Controls.Add(PnPatientCard)
        Controls.Add(PnHeader)
        Controls.Add(CmPriority)
        Controls.Add(LbEnds)

        PnHeader.Controls.Add(LbHeaderTitle)
        PnHeader.Controls.Add(LbHeaderSub)
        PnHeader.Controls.Add(BtHeaderClose)

        PnFooter.SendToBack()
        PnTaskCard.SendToBack()
        PnRecurrenceCard.SendToBack()
        PnTimeCard.SendToBack()
        PnDateCard.SendToBack()
        PnPatientCard.SendToBack()
        PnHeader.SendToBack()

        ' CmPriority and LbEnds sit over the white cards, so they are raised above them
        ' explicitly.
        CmPriority.BringToFront()
        LbEnds.BringToFront()

        Label7.Text = "PATIENT"
        Label7.ForeColor = Color.FromArgb(62, 103, 162)
        Label7.Font = New Font("Microsoft Sans Serif", 7.5F, FontStyle.Bold)
        Label7.TextAlign = ContentAlignment.MiddleLeft
        Label7.BackColor = Color.White

        Label4.Text = "DATE"
        Label4.ForeColor = Color.FromArgb(62, 103, 162)
        Label4.Font = New Font("Microsoft Sans Serif", 7.5F, FontStyle.Bold)
        Label4.BackColor = Color.White
        Lb2.Text = "TIME"
        Lb2.ForeColor = Color.FromArgb(62, 103, 162)
        Lb2.Font = New Font("Microsoft Sans Serif", 7.5F, FontStyle.Bold)
        Lb2.BackColor = Color.White
        Label2.Text = "TASK"
        Label2.ForeColor = Color.FromArgb(62, 103, 162)
        Label2.Font = New Font("Microsoft Sans Serif", 7.5F, FontStyle.Bold)
        Label2.BackColor = Color.White
        ChRecurPattern.Text = "Repeat"
        ChRecurPattern.ForeColor = Color.FromArgb(31, 71, 125)
        ChRecurPattern.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ChRecurPattern.BackColor = Color.White
        Label3.Text = "Priority"
        Label3.ForeColor = Color.FromArgb(99, 122, 161)
        Label3.BackColor = Color.White
        ' Kept hidden as the stored priority value. CmPriority's selection writes into it,
        ' SetControls reads it back, and SaveData copies it to TaskHigh.
        ChHighPriority.Visible = False
        ChHighPriority.Appearance = Appearance.Button
        ChHighPriority.TextAlign = ContentAlignment.MiddleCenter
        ChHighPriority.FlatStyle = FlatStyle.Flat
        ChHighPriority.FlatAppearance.BorderColor = Color.FromArgb(49, 99, 174)
        ChHighPriority.FlatAppearance.CheckedBackColor = Color.FromArgb(44, 103, 175)
        ChHighPriority.BackColor = Color.White
        ChHighPriority.ForeColor = Color.FromArgb(44, 103, 175)

        ChSunday.Text = "Sun"
        ChSunday.BackColor = Color.White
        ChMonday.Text = "Mon"
        ChMonday.BackColor = Color.White
        ChTuesday.Text = "Tue"
        ChTuesday.BackColor = Color.White
        ChWednesday.Text = "Wed"
        ChWednesday.BackColor = Color.White
        ChThursday.Text = "Thu"
        ChThursday.BackColor = Color.White
        ChFriday.Text = "Fri"
        ChFriday.BackColor = Color.White
        ChSaturday.Text = "Sat"
        ChSaturday.BackColor = Color.White
        ChEndAfterD.Text = "After:"
        ChEndAfterD.BackColor = Color.White
        ChEndAfterW.Text = "After:"
        ChEndAfterW.BackColor = Color.White
        ChEndAfterM.Text = "After:"
        ChEndAfterM.BackColor = Color.White
        Label1.Text = "Every:"
        Label1.BackColor = Color.White
        Label5.Text = "week(s) on:"
        Label5.BackColor = Color.White
        Label6.Text = "occurrences"
        Label6.BackColor = Color.White
        Label8.Text = "occurrences"
        Label8.BackColor = Color.White
        Label10.Text = "occurrences"
        Label10.BackColor = Color.White
        ChDone.BackColor = Color.White
        LbEnds.BackColor = Color.White
        TxTask.BorderStyle = BorderStyle.FixedSingle
        LbName.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        LbName.ForeColor = Color.FromArgb(25, 63, 116)
        LbName.BackColor = Color.White
        ' Overrides the colors FormNew gave the day buttons and the date strip, which only works
        ' because FormNew created them first.
        BtPrevDay.BackColor = Color.FromArgb(238, 244, 251)
        BtPrevDay.ForeColor = Color.FromArgb(44, 103, 175)
        BtNextDay.BackColor = Color.FromArgb(238, 244, 251)
        BtNextDay.ForeColor = Color.FromArgb(44, 103, 175)
        oSmallCalendar.BackColor = Color.FromArgb(214, 234, 248)
        oSmallCalendar.ForeColor = Color.FromArgb(23, 45, 78)
        BtHeaderClose.Visible = False

        ' Fills the header now. SetControls calls it again whenever the state changes, so the
        ' subtitle follows the patient.
        UpdateTaskHeader()
    End Sub

    ''' <summary>
    ''' Guarded so calls made before BuildModernShell has run do nothing. The subtitle prefers a
    ''' patient looked up by id, then the name typed into a visible TxPAN, and otherwise is blank.
    ''' For example, a new task with no patient picked yet has IdPatient equal to C_ID_EMPTY, which
    ''' fails the first test, so the TxPAN text is used.
    ''' </summary>
    Private Sub UpdateTaskHeader()
        If LbHeaderTitle Is Nothing Then
            Return
        End If

        If Mode = C_NEW Then
            LbHeaderTitle.Text = "Add New Task"
        Else
            LbHeaderTitle.Text = "Edit Task"
        End If

        If IdPatient > C_ID_EMPTY Then
            LbHeaderSub.Text = DM.Patient.GetFullName(IdPatient)
        ElseIf TxPAN.Visible AndAlso TxPAN.FullName.Trim() <> "" Then
            LbHeaderSub.Text = TxPAN.FullName.Trim()
        Else
            LbHeaderSub.Text = ""
        End If
    End Sub

    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        ' Lays out again once the form is shown. New tasks start in the text box, while edits
        ' start on the done checkbox.
        RePos()
        If Mode = C_NEW Then
            TxTask.Focus()
        Else
            ChDone.Focus()
        End If
    End Sub 'FormShown

    ''' <summary>
    ''' CheckedData stops at the first invalid field with focus already moved there. WaitDelete
    ''' pairs with the WaitShow at the start of SaveData. The OK result is the only signal that
    ''' rwTodoList now holds the edited values.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        If CheckedData() = False Then
            Exit Sub
        End If

        SaveData()
        WaitDelete()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub 'BtSave_Click

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub 'BtCancel_Click

    ''' <summary>
    ''' Commits the calendar selection to CalDate. SetControls swaps the calendar back to the strip
    ''' before RePos places it.
    ''' </summary>
    Private Sub BtCalOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCalOk.Click
        CalendarExpanded = False
        CalDate = oCalendar.SelectionStart

        SetControls()
        RePos()
        SetSmallCalendarText()
    End Sub 'BtCalOk_Click
    ''' <summary>
    ''' Only CalDate and the strip text change. SmallCalendar_Click copies CalDate into oCalendar
    ''' when the calendar is opened again.
    ''' </summary>
    Private Sub BtPrevDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrevDay.Click
        CalDate = CalDate.AddDays(-1)
        SetSmallCalendarText()
    End Sub 'BtPrevDay_Click
    Private Sub BtNextDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNextDay.Click
        CalDate = CalDate.AddDays(1)
        SetSmallCalendarText()
    End Sub 'BtNextDay_Click
    ''' <summary>
    ''' Syncs the calendar to CalDate before expanding it, so changes made with the day buttons
    ''' carry over.
    ''' </summary>
    Private Sub SmallCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oSmallCalendar.Click
        oCalendar.SetDate(CalDate)
        CalendarExpanded = True
        SetControls()
        RePos()
    End Sub 'SmallCalendar_Click

    ''' <summary>
    ''' Enter commits the selected day exactly like the Ok button. Escape keeps CalDate and puts the
    ''' calendar's selection back to it. Setting Handled stops the calendar from treating either key
    ''' further.
    ''' </summary>
    Private Sub oCalendar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oCalendar.KeyPress
        Select Case e.KeyChar
            Case ChrW(13)
                e.Handled = True
                CalendarExpanded = False
                CalDate = oCalendar.SelectionStart

                SetControls()
                RePos()
                SetSmallCalendarText()

            Case ChrW(27)
                e.Handled = True
                CalendarExpanded = False
                oCalendar.SelectionStart = CalDate

                SetControls()
                RePos()
                SetSmallCalendarText()

        End Select
    End Sub 'oCalendar_KeyPress

    Private Sub oCalendar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oCalendar.MouseUp
        ' Only a mouse-up on a day of the calendar commits the selection and collapses the
        ' calendar.
        Dim hit As MonthCalendar.HitArea = oCalendar.HitTest(e.Location).HitArea
        If hit = MonthCalendar.HitArea.Date OrElse hit = MonthCalendar.HitArea.PrevMonthDate OrElse hit = MonthCalendar.HitArea.NextMonthDate Then
            CalendarExpanded = False
            CalDate = oCalendar.SelectionStart
            SetControls()
            RePos()
            SetSmallCalendarText()
        End If
    End Sub 'oCalendar_MouseUp

    ''' <summary>
    ''' Ticking stamps today's date into TxDateDone, and unticking puts back a fixed placeholder
    ''' date. SetControls then shows the date box only while the box is ticked.
    ''' </summary>
    Private Sub ChDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChDone.Click
        If ChDone.Checked Then
            TxDateDone.Value = Now.Date
        Else
            TxDateDone.Value = #12/30/1899#
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' Ignored while LoadData has IsLoaded set to False. The three pattern handlers act as a radio
    ''' group. Daily ticks all seven days, matching the all-days row that SaveData stores for a
    ''' daily task.
    ''' </summary>
    Private Sub ChDaily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChDaily.Click
        If Not IsLoaded Then Return
        ChDaily.Checked = True
        ChWeekly.Checked = False
        ChMonthly.Checked = False
        ChSunday.Checked = True
        ChMonday.Checked = True
        ChTuesday.Checked = True
        ChWednesday.Checked = True
        ChThursday.Checked = True
        ChFriday.Checked = True
        ChSaturday.Checked = True
        SetControls()
    End Sub

    ''' <summary>
    ''' Weekly clears every day so the user has to choose. CheckedData refuses a weekly task with no
    ''' day ticked.
    ''' </summary>
    Private Sub ChWeekly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChWeekly.Click
        If Not IsLoaded Then Return
        ChDaily.Checked = False
        ChWeekly.Checked = True
        ChMonthly.Checked = False
        ChSunday.Checked = False
        ChMonday.Checked = False
        ChTuesday.Checked = False
        ChWednesday.Checked = False
        ChThursday.Checked = False
        ChFriday.Checked = False
        ChSaturday.Checked = False
        SetControls()
    End Sub

    ''' <summary>
    ''' Monthly ticks all days, as SaveData also stores all seven days for monthly tasks.
    ''' </summary>
    Private Sub ChMonthly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChMonthly.Click
        If Not IsLoaded Then Return
        ChDaily.Checked = False
        ChWeekly.Checked = False
        ChMonthly.Checked = True
        ChSunday.Checked = True
        ChMonday.Checked = True
        ChTuesday.Checked = True
        ChWednesday.Checked = True
        ChThursday.Checked = True
        ChFriday.Checked = True
        ChSaturday.Checked = True
        SetControls()
    End Sub

    ''' <summary>
    ''' Each end-after handler enables only its own count box. The SetControls that follows resets
    ''' any unticked count box to "1".
    ''' </summary>
    Private Sub ChEndAfterM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChEndAfterM.Click
        If Not IsLoaded Then Return
        If ChEndAfterM.Checked Then
            TxOccurancesM.Enabled = True
            IsChEndAfter = True
        Else
            TxOccurancesM.Enabled = False
            IsChEndAfter = False
        End If
        SetControls()
    End Sub

    Private Sub ChEndAfterD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChEndAfterD.Click
        If Not IsLoaded Then Return
        If ChEndAfterD.Checked Then
            TxOccurancesD.Enabled = True
            IsChEndAfter = True
        Else
            TxOccurancesD.Enabled = False
            IsChEndAfter = False
        End If
        SetControls()
    End Sub

    Private Sub ChEndAfterW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChEndAfterW.Click
        If Not IsLoaded Then Return
        If ChEndAfterW.Checked Then
            TxOccurancesW.Enabled = True
            IsChEndAfter = True
        Else
            TxOccurancesW.Enabled = False
            IsChEndAfter = False
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' Not guarded by IsLoaded. Unticking Repeat makes SetControls reset every recurrence control
    ''' to the daily, after one occurrence defaults.
    ''' </summary>
    Private Sub ChRecurPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChRecurPattern.Click
        SetControls()
    End Sub

    Private Sub LbName_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbName.DoubleClick
        ' Opens the patient editor modally for the current IdPatient.
        Dim ofr As FrPatientEdit = New FrPatientEdit(C_EDIT, IdPatient)
        RF.RunModal(ofr)
    End Sub

    Public Sub SetSmallCalendarText()
        ' Months is indexed directly by CalDate.Month, so it needs entries at 1 through 12. The
        ' text reads as month name, day, comma, year.
        oSmallCalendar.Text = Months(CalDate.Month) & " " & CalDate.Day.ToString & ", " & CalDate.Year.ToString
    End Sub 'SetSmallCalendarText
    Public Overrides Sub RePos()
        ' Stacks fixed-height cards from the top. The task card is at 60, the date card at
        ' 60+84+6=150, the patient card at 150+44+6=200 and recurrence at 200+44+6=250. With
        ' Repeat off, the footer starts at 250+0+8=258 and the client height is 306. With weekly
        ' it is 250+126+8=384 and 432, and with daily or monthly it is 336 and 384.
        Dim nXPadding As Integer = 16
        Dim nContentWidth As Integer = ClientSize.Width - nXPadding * 2
        Dim nHeaderHeight As Integer = 48
        Dim nTaskTop As Integer = 60
        Dim nTaskHeight As Integer = 84
        Dim nDateTop As Integer = nTaskTop + nTaskHeight + 6
        Dim nDateHeight As Integer = 44
        Dim nPatientTop As Integer = nDateTop + nDateHeight + 6
        Dim nPatientHeight As Integer = 44
        Dim nRecurrenceTop As Integer = nPatientTop + nPatientHeight + 6
        Dim nRecurrenceHeight As Integer = 0
        Dim nFooterTop As Integer

        ' Only the weekly pattern needs the extra row of day checkboxes at offset 92, hence the
        ' taller card.
        If ChRecurPattern.Checked Then
            If ChWeekly.Checked Then
                nRecurrenceHeight = 126
            Else
                nRecurrenceHeight = 78
            End If
        End If

        nFooterTop = nRecurrenceTop + nRecurrenceHeight + 8

        Dim nClientHeight As Integer = nFooterTop + 48

        ' Resizes only on a real change, so repeated layout passes do not trigger needless
        ' resizes.
        If ClientSize.Height <> nClientHeight Then
            ClientSize = New Size(ClientSize.Width, nClientHeight)
        End If

        PnHeader.SetBounds(0, 0, ClientSize.Width, nHeaderHeight)
        LbHeaderTitle.SetBounds(54, 7, 300, 22)
        LbHeaderSub.SetBounds(54, 28, 360, 15)
        BtHeaderClose.SetBounds(PnHeader.Width - 34, 13, 22, 22)

        PnTaskCard.SetBounds(nXPadding, nTaskTop, nContentWidth, nTaskHeight)
        PnDateCard.SetBounds(nXPadding, nDateTop, nContentWidth, nDateHeight)
        ' The time card is never shown. Its label and combo are placed on the right side of the
        ' date card instead.
        PnTimeCard.Visible = False
        PnPatientCard.SetBounds(nXPadding, nPatientTop, nContentWidth, nPatientHeight)
        PnRecurrenceCard.SetBounds(nXPadding, nRecurrenceTop, nContentWidth, nRecurrenceHeight)
        PnRecurrenceCard.Visible = ChRecurPattern.Checked
        PnFooter.SetBounds(0, nFooterTop, ClientSize.Width, 48)

        ' Expanded, the bordered calendar drops below the date card over the patient card and gets
        ' focus, so Enter and Escape reach its KeyPress handler. Collapsed, the strip sits between
        ' the two buttons. BtNextDay is placed from oSmallCalendar.Right, so the strip must be
        ' placed first: with the card at 16, the strip starts at 58, ends at 236, and BtNextDay
        ' lands at 242.
        If CalendarExpanded Then
            oCalendar.BringToFront()
            BtCalOk.BringToFront()
            CalBorder.Left = PnDateCard.Left + 14
            CalBorder.Top = PnDateCard.Bottom + 6
            CalBorder.Width = 182
            CalBorder.Height = 161
            oCalendar.Left = CalBorder.Left + 2
            oCalendar.Top = CalBorder.Top + 2
            BtCalOk.Left = CalBorder.Left + 118
            BtCalOk.Top = CalBorder.Bottom - 23
            oCalendar.Focus()
        Else
            oSmallCalendar.Left = PnDateCard.Left + 42
            oSmallCalendar.Top = PnDateCard.Top + 21
            BtPrevDay.Left = PnDateCard.Left + 14
            BtPrevDay.Top = PnDateCard.Top + 19
            BtPrevDay.Width = 22
            BtPrevDay.Height = 22
            BtNextDay.Left = oSmallCalendar.Right + 6
            BtNextDay.Top = BtPrevDay.Top
            BtNextDay.Width = 22
            BtNextDay.Height = 22
        End If

        Label2.SetBounds(PnTaskCard.Left + 12, PnTaskCard.Top + 7, 50, 14)
        TxTask.SetBounds(PnTaskCard.Left + 12, PnTaskCard.Top + 25, PnTaskCard.Width - 24, 34)
        ChDone.SetBounds(PnTaskCard.Left + 12, PnTaskCard.Top + 62, 60, 20)
        TxDateDone.SetBounds(PnTaskCard.Left + 76, PnTaskCard.Top + 61, 90, 20)
        ChRecurPattern.SetBounds(PnTaskCard.Left + 178, PnTaskCard.Top + 62, 120, 20)

        Label4.SetBounds(PnDateCard.Left + 12, PnDateCard.Top + 4, 40, 14)
        Lb2.SetBounds(PnDateCard.Left + 266, PnDateCard.Top + 4, 40, 14)
        CmTime.SetBounds(PnDateCard.Left + 266, PnDateCard.Top + 18, 100, 21)
        Label3.SetBounds(PnDateCard.Left + 380, PnDateCard.Top + 4, 70, 14)
        CmPriority.SetBounds(PnDateCard.Left + 380, PnDateCard.Top + 18, 96, 21)

        Label7.SetBounds(PnPatientCard.Left + 12, PnPatientCard.Top + 4, 80, 14)
        If TxPAN.Visible Then
            TxPAN.SetBounds(PnPatientCard.Left + 12, PnPatientCard.Top + 18, 320, 20)
        End If
        If LbName.Visible Then
            LbName.SetBounds(PnPatientCard.Left + 12, PnPatientCard.Top + 17, 320, 22)
        End If

        SpBox4.Visible = False
        SpBox2.Visible = False

        ' Positions are set for every pattern's controls on each pass, whatever is visible.
        ' SetControls alone decides which of them show.
        Label1.SetBounds(PnRecurrenceCard.Left + 14, PnRecurrenceCard.Top + 38, 52, 20)
        ChDaily.SetBounds(PnRecurrenceCard.Left + 72, PnRecurrenceCard.Top + 38, 60, 20)
        ChWeekly.SetBounds(PnRecurrenceCard.Left + 138, PnRecurrenceCard.Top + 38, 70, 20)
        ChMonthly.SetBounds(PnRecurrenceCard.Left + 214, PnRecurrenceCard.Top + 38, 70, 20)

        Label5.SetBounds(PnRecurrenceCard.Left + 14, PnRecurrenceCard.Top + 68, 76, 20)
        TxRecur.SetBounds(PnRecurrenceCard.Left + 92, PnRecurrenceCard.Top + 66, 50, 20)
        ChSunday.SetBounds(PnRecurrenceCard.Left + 14, PnRecurrenceCard.Top + 92, 48, 20)
        ChMonday.SetBounds(PnRecurrenceCard.Left + 76, PnRecurrenceCard.Top + 92, 48, 20)
        ChTuesday.SetBounds(PnRecurrenceCard.Left + 138, PnRecurrenceCard.Top + 92, 45, 20)
        ChWednesday.SetBounds(PnRecurrenceCard.Left + 197, PnRecurrenceCard.Top + 92, 50, 20)
        ChThursday.SetBounds(PnRecurrenceCard.Left + 261, PnRecurrenceCard.Top + 92, 45, 20)
        ChFriday.SetBounds(PnRecurrenceCard.Left + 320, PnRecurrenceCard.Top + 92, 42, 20)
        ChSaturday.SetBounds(PnRecurrenceCard.Left + 376, PnRecurrenceCard.Top + 92, 48, 20)

        LbEnds.SetBounds(PnRecurrenceCard.Left + 14, PnRecurrenceCard.Top + 68, 42, 20)
        ChEndAfterD.SetBounds(PnRecurrenceCard.Left + 58, PnRecurrenceCard.Top + 68, 64, 20)
        TxOccurancesD.SetBounds(PnRecurrenceCard.Left + 126, PnRecurrenceCard.Top + 66, 52, 20)
        Label10.SetBounds(PnRecurrenceCard.Left + 184, PnRecurrenceCard.Top + 68, 90, 20)

        ChEndAfterW.SetBounds(PnRecurrenceCard.Left + 58, PnRecurrenceCard.Top + 68, 64, 20)
        TxOccurancesW.SetBounds(PnRecurrenceCard.Left + 126, PnRecurrenceCard.Top + 66, 52, 20)
        Label8.SetBounds(PnRecurrenceCard.Left + 184, PnRecurrenceCard.Top + 68, 90, 20)

        Label9.SetBounds(PnRecurrenceCard.Left + 14, PnRecurrenceCard.Top + 68, 48, 20)
        CmMonth.SetBounds(PnRecurrenceCard.Left + 68, PnRecurrenceCard.Top + 66, 56, 21)
        ChEndAfterM.SetBounds(PnRecurrenceCard.Left + 190, PnRecurrenceCard.Top + 68, 64, 20)
        TxOccurancesM.SetBounds(PnRecurrenceCard.Left + 258, PnRecurrenceCard.Top + 66, 52, 20)
        Label6.SetBounds(PnRecurrenceCard.Left + 316, PnRecurrenceCard.Top + 68, 90, 20)

        ' Both buttons are right-aligned in the footer: with the width of 560, Cancel starts at
        ' 318 and Save at 422.
        BtCancel.SetBounds(ClientSize.Width - 242, PnFooter.Top + 10, 90, 27)
        BtSave.SetBounds(ClientSize.Width - 138, PnFooter.Top + 10, 90, 27)
    End Sub 'RePos

    ''' <summary>
    ''' Derives enabled, visible and some checked states from Mode, CalendarExpanded and the
    ''' recurrence boxes. When the recurrence pattern is on, it enables everything and then narrows
    ''' the set per pattern. Each pattern also unticks the other two patterns' end-after boxes, so
    ''' CheckedData and SaveData see at most the current pattern's box ticked.
    ''' </summary>
    Private Sub SetControls()
        ' Done state can only be changed on an existing task. New rows always start not done.
        If Mode = C_NEW Then
            ChDone.Enabled = False
            TxDateDone.Enabled = False
        Else
            ChDone.Enabled = True
            TxDateDone.Enabled = True
        End If

        If CalendarExpanded Then
            CalBorder.Visible = True
            oCalendar.Visible = True
            oSmallCalendar.Visible = False
            BtCalOk.Visible = True
            BtPrevDay.Visible = False
            BtNextDay.Visible = False

            BtCalOk.BringToFront()
        Else
            CalBorder.Visible = False
            oCalendar.Visible = False
            oSmallCalendar.Visible = True
            BtCalOk.Visible = False
            BtPrevDay.Visible = True
            BtNextDay.Visible = True

            BtPrevDay.BringToFront()
            BtNextDay.BringToFront()
        End If

        ' Recurrence on: every pattern control starts enabled, and the pattern blocks below
        ' disable what the ticked pattern does not use.
        If ChRecurPattern.Checked Then
            ChDaily.Enabled = True
            ChWeekly.Enabled = True
            ChMonthly.Enabled = True
            CmMonth.Enabled = True

            ChEndAfterD.Enabled = True
            ChEndAfterW.Enabled = True
            ChEndAfterM.Enabled = True

            TxRecur.Enabled = True
            ChSunday.Enabled = True
            ChMonday.Enabled = True
            ChTuesday.Enabled = True
            ChWednesday.Enabled = True
            ChThursday.Enabled = True
            ChFriday.Enabled = True
            ChSaturday.Enabled = True

            If ChDaily.Checked Then
                TxRecur.Enabled = False
                ChSunday.Enabled = False
                ChMonday.Enabled = False
                ChTuesday.Enabled = False
                ChWednesday.Enabled = False
                ChThursday.Enabled = False
                ChFriday.Enabled = False
                ChSaturday.Enabled = False
                CmMonth.Enabled = False

                ChEndAfterW.Checked = False
                ChEndAfterM.Checked = False
            End If

            If ChWeekly.Checked Then
                TxRecur.Enabled = True
                ChSunday.Enabled = True
                ChMonday.Enabled = True
                ChTuesday.Enabled = True
                ChWednesday.Enabled = True
                ChThursday.Enabled = True
                ChFriday.Enabled = True
                ChSaturday.Enabled = True
                CmMonth.Enabled = False

                ChEndAfterD.Checked = False
                ChEndAfterM.Checked = False
            End If

            If ChMonthly.Checked Then
                CmMonth.Enabled = True
                TxRecur.Enabled = False
                ChSunday.Enabled = False
                ChMonday.Enabled = False
                ChTuesday.Enabled = False
                ChWednesday.Enabled = False
                ChThursday.Enabled = False
                ChFriday.Enabled = False
                ChSaturday.Enabled = False

                ChEndAfterW.Checked = False
                ChEndAfterD.Checked = False
            End If

            ' While End after is ticked, the count keeps what the box holds; an unticked box is
            ' reset to "1". SaveData parses whichever box matches the pattern, so each box must
            ' hold digits.
            If ChEndAfterM.Checked Then
                TxOccurancesM.Enabled = True
                TxOccurances = TxOccurancesM.Text
            Else
                TxOccurancesM.Text = "1"
                TxOccurancesM.Enabled = False
            End If

            If ChEndAfterD.Checked Then
                TxOccurancesD.Enabled = True
                TxOccurances = TxOccurancesD.Text
            Else
                TxOccurancesD.Text = "1"
                TxOccurancesD.Enabled = False
            End If

            If ChEndAfterW.Checked Then
                TxOccurancesW.Enabled = True
                TxOccurances = TxOccurancesW.Text
            Else
                TxOccurancesW.Text = "1"
                TxOccurancesW.Enabled = False
            End If
        Else
            ChDaily.Enabled = False
            ChWeekly.Enabled = False
            ChMonthly.Enabled = False
            CmMonth.Enabled = False

            ChEndAfterD.Enabled = False
            ChEndAfterW.Enabled = False
            ChEndAfterM.Enabled = False

            TxRecur.Enabled = False
            ChSunday.Enabled = False
            ChMonday.Enabled = False
            ChTuesday.Enabled = False
            ChWednesday.Enabled = False
            ChThursday.Enabled = False
            ChFriday.Enabled = False
            ChSaturday.Enabled = False

            TxOccurancesD.Enabled = False
            TxOccurancesW.Enabled = False
            TxOccurancesM.Enabled = False

            ChDaily.Checked = True
            ChEndAfterD.Checked = True
            ChWeekly.Checked = False
            ChEndAfterW.Checked = False
            ChMonthly.Checked = False
            ChEndAfterM.Checked = False

            ChSunday.Checked = True
            ChMonday.Checked = True
            ChTuesday.Checked = True
            ChWednesday.Checked = True
            ChThursday.Checked = True
            ChFriday.Checked = True
            ChSaturday.Checked = True

            TxOccurancesD.Text = "1"
            TxOccurancesW.Text = "1"
            TxOccurancesM.Text = "1"
        End If

        ' Each pattern shows only its own controls. Weekly is the only pattern that shows the
        ' interval box and the seven day boxes.
        ChDaily.Visible = ChRecurPattern.Checked
        ChWeekly.Visible = ChRecurPattern.Checked
        ChMonthly.Visible = ChRecurPattern.Checked
        Label1.Visible = ChRecurPattern.Checked
        TxRecur.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        Label5.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChSunday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChMonday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChTuesday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChWednesday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChThursday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChFriday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChSaturday.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        Label9.Visible = ChRecurPattern.Checked And ChMonthly.Checked
        CmMonth.Visible = ChRecurPattern.Checked And ChMonthly.Checked
        LbEnds.Visible = ChRecurPattern.Checked
        ChEndAfterD.Visible = ChRecurPattern.Checked And ChDaily.Checked
        TxOccurancesD.Visible = ChRecurPattern.Checked And ChDaily.Checked
        Label10.Visible = ChRecurPattern.Checked And ChDaily.Checked
        ChEndAfterW.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        TxOccurancesW.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        Label8.Visible = ChRecurPattern.Checked And ChWeekly.Checked
        ChEndAfterM.Visible = ChRecurPattern.Checked And ChMonthly.Checked
        TxOccurancesM.Visible = ChRecurPattern.Checked And ChMonthly.Checked
        Label6.Visible = ChRecurPattern.Checked And ChMonthly.Checked

        TxDateDone.Visible = ChDone.Checked

        If CmPriority IsNot Nothing Then
            ' Setting the index raises SelectedIndexChanged, which writes the same value back to
            ' ChHighPriority, so the two stay in step without looping.
            CmPriority.SelectedIndex = If(ChHighPriority.Checked, 1, 0)
        End If

        UpdateTaskHeader()

        ' Skipped during construction. FormNew calls RePos itself once everything exists.
        If Inited Then
            RePos()
        End If

    End Sub 'SetControls

    Private Sub BtHeaderClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtHeaderClose.Click
        BtCancel.PerformClick()
    End Sub

    Private Sub CmPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmPriority.SelectedIndexChanged
        ChHighPriority.Checked = (CmPriority.SelectedIndex = 1)
    End Sub

    ''' <summary>
    ''' Copies rwTodoList into the controls. CalDate comes from the row here, overriding the
    ''' constructor's date, and the name label uses IdPatient, which may come from a constructor
    ''' argument rather than the row.
    ''' </summary>
    Private Sub LoadData()
        LbName.Text = DM.Patient.GetFullName(IdPatient)
        TxPAN.ID = rwTodoList.IdPatient
        ChHighPriority.Checked = rwTodoList.TaskHigh
        CalDate = rwTodoList.TaskDate
        SetSmallCalendarText()
        FillTxText(TxTask, rwTodoList.TaskText, 240)

        ' The pattern and end-after click handlers return early while this is False, so the
        ' assignments below are not treated as user choices.
        IsLoaded = False

        ChRecurPattern.Checked = rwTodoList.IsRecPattern
        ChDaily.Checked = rwTodoList.IsDaily
        ChWeekly.Checked = rwTodoList.IsWeekly
        ChMonthly.Checked = rwTodoList.IsMonthly
        ' A blank stored time leaves CmTime as LoadComboTime filled it.
        If rwTodoList.Time <> "" Then
            CmTime.Text = rwTodoList.Time
        End If

        TxRecur.Text = rwTodoList.Recur.ToString

        ChSunday.Checked = rwTodoList.IsSun
        ChMonday.Checked = rwTodoList.IsMon
        ChTuesday.Checked = rwTodoList.IsTue
        ChWednesday.Checked = rwTodoList.IsWed
        ChThursday.Checked = rwTodoList.IsThu
        ChFriday.Checked = rwTodoList.IsFri
        ChSaturday.Checked = rwTodoList.IsSat

        IsChEndAfter = rwTodoList.IsEndAfter
        TxOccurances = rwTodoList.Occur.ToString

        ' Only the loaded pattern's end-after box and count receive the stored values. The other
        ' boxes keep their current text until SetControls resets unticked ones to "1".
        If ChDaily.Checked Then
            ChEndAfterD.Checked = IsChEndAfter
            TxOccurancesD.Text = TxOccurances
        ElseIf ChWeekly.Checked Then
            ChEndAfterW.Checked = IsChEndAfter
            TxOccurancesW.Text = TxOccurances
        ElseIf ChMonthly.Checked Then
            ChEndAfterM.Checked = IsChEndAfter
            TxOccurancesM.Text = TxOccurances
        End If

        ' Values outside 1 to 31 leave the "01" default from FormNew. One example is the 0 that
        ' SaveData stores for daily and weekly rows.
        If rwTodoList.Monthly >= 1 AndAlso rwTodoList.Monthly <= 31 Then CmMonth.SelectedIndex = rwTodoList.Monthly - 1

        ChDone.Checked = rwTodoList.TaskDone
        TxDateDone.Value = rwTodoList.TaskDateDone

        IsLoaded = True

    End Sub 'LoadData
    ''' <summary>
    ''' Returns False at the first failing rule after moving focus to the field, and True only when
    ''' every rule passes.
    ''' </summary>
    Private Function CheckedData() As Boolean

        'PATIENT
        If TxPAN.Visible Then
            ' The patient is checked only when the picker is visible. The edit constructors supply
            ' IdPatient themselves and hide TxPAN.
            IdPatient = TxPAN.ID
            If IdPatient = C_ID_EMPTY Then
                TxPAN.Focus()
                Return False
            End If
        End If

        'TASK
        If TxTask.TextLength < 2 Then
            TxTask.Focus()
            Return False
        End If

        ' A weekly task needs at least one ticked day and a week interval from 1 to 20.
        If ChWeekly.Checked Then
            If Not ChSunday.Checked _
                AndAlso Not ChMonday.Checked _
                AndAlso Not ChTuesday.Checked _
                AndAlso Not ChWednesday.Checked _
                AndAlso Not ChThursday.Checked _
                AndAlso Not ChFriday.Checked _
                AndAlso Not ChSaturday.Checked Then

                MsgBox("Please select day of week.", MsgBoxStyle.Information, C_MED)
                ChMonday.Focus()
                Return False
            End If

            Dim nRecur As Integer = GetIntegerFromString(TxRecur.Text)
            If nRecur < 1 Then
                MsgBox("Check Recur every !", vbExclamation, C_MED)
                TxRecur.Focus()
                Return False
            End If

            If nRecur > 20 Then
                MsgBox("Too many recurrence weekly!", vbExclamation, C_MED)
                TxRecur.Focus()
                Return False
            End If
        End If

        ' Only the first ticked end-after box, in D, W, M order, is checked. SetControls leaves at
        ' most the current pattern's box ticked, and the count must be from 1 to 100.
        If ChEndAfterD.Checked Then
            Dim occur As Integer = GetIntegerFromString(TxOccurancesD.Text)
            If occur < 1 Then
                MsgBox("Check occurances!", vbExclamation, C_MED)
                TxOccurancesD.Focus()
                Return False
            End If

            If occur > 100 Then
                MsgBox("Too many occurances!", vbExclamation, C_MED)
                TxOccurancesD.Focus()
                Return False
            End If
        ElseIf ChEndAfterW.Checked Then
            Dim occur As Integer = GetIntegerFromString(TxOccurancesW.Text)
            If occur < 1 Then
                MsgBox("Check occurances!", vbExclamation, C_MED)
                TxOccurancesW.Focus()
                Return False
            End If

            If occur > 100 Then
                MsgBox("Too many occurances!", vbExclamation, C_MED)
                TxOccurancesW.Focus()
                Return False
            End If
        ElseIf ChEndAfterM.Checked Then
            Dim occur As Integer = GetIntegerFromString(TxOccurancesM.Text)
            If occur < 1 Then
                MsgBox("Check occurances!", vbExclamation, C_MED)
                TxOccurancesM.Focus()
                Return False
            End If

            If occur > 100 Then
                MsgBox("Too many occurances!", vbExclamation, C_MED)
                TxOccurancesM.Focus()
                Return False
            End If
        End If

        Return True

    End Function 'CheckedData

    ''' <summary>
    ''' Writes every field back into rwTodoList and opens the wait display that BtSave_Click closes.
    ''' It relies on CheckedData having passed, and on SetControls keeping each occurrence box at
    ''' digits.
    ''' </summary>
    Private Sub SaveData()
        WaitShow()

        rwTodoList.TaskHigh = ChHighPriority.Checked

        rwTodoList.TaskDate = CalDate
        rwTodoList.TaskText = TxTask.Text.Trim
        rwTodoList.TaskDone = ChDone.Checked
        rwTodoList.TaskDateDone = TxDateDone.Value
        rwTodoList.IdPatient = IdPatient

        rwTodoList.IsDaily = ChDaily.Checked
        rwTodoList.IsWeekly = ChWeekly.Checked
        rwTodoList.IsMonthly = ChMonthly.Checked
        ' The week interval is stored for every pattern, but only the weekly end date below uses
        ' it.
        rwTodoList.Recur = GetIntegerFromString(TxRecur.Text.Trim)
        rwTodoList.Time = CmTime.Text
        rwTodoList.IsRecPattern = ChRecurPattern.Checked

        ' The pattern not ticked as daily or weekly is treated as monthly, so exactly one pattern
        ' box is assumed ticked.
        If ChDaily.Checked Then
            rwTodoList.IsEndAfter = ChEndAfterD.Checked
            rwTodoList.Occur = CInt(TxOccurancesD.Text.Trim)
        ElseIf ChWeekly.Checked Then
            rwTodoList.IsEndAfter = ChEndAfterW.Checked
            rwTodoList.Occur = CInt(TxOccurancesW.Text.Trim)
        Else
            rwTodoList.IsEndAfter = ChEndAfterM.Checked
            rwTodoList.Occur = CInt(TxOccurancesM.Text.Trim)
        End If

        If ChDaily.Checked Then
            rwTodoList.IsSun = True
            rwTodoList.IsMon = True
            rwTodoList.IsTue = True
            rwTodoList.IsWed = True
            rwTodoList.IsThu = True
            rwTodoList.IsFri = True
            rwTodoList.IsSat = True
            rwTodoList.Monthly = 0

            ' Daily end date is CalDate plus one day per occurrence. For example, Occur 5 gives
            ' five days after CalDate.
            rwTodoList.LastDate4Task = CalDate.AddDays(rwTodoList.Occur)
        ElseIf ChWeekly.Checked Then
            rwTodoList.IsSun = ChSunday.Checked
            rwTodoList.IsMon = ChMonday.Checked
            rwTodoList.IsTue = ChTuesday.Checked
            rwTodoList.IsWed = ChWednesday.Checked
            rwTodoList.IsThu = ChThursday.Checked
            rwTodoList.IsFri = ChFriday.Checked
            rwTodoList.IsSat = ChSaturday.Checked
            rwTodoList.Monthly = 0

            ' Weekly end date spans occurrences × interval × 7 days. For example, Occur 3 with
            ' Recur 2 gives 3 × 2 × 7 = 42 days after CalDate.
            rwTodoList.LastDate4Task = CalDate.AddDays(rwTodoList.Occur * rwTodoList.Recur * 7)
        Else
            rwTodoList.IsSun = True
            rwTodoList.IsMon = True
            rwTodoList.IsTue = True
            rwTodoList.IsWed = True
            rwTodoList.IsThu = True
            rwTodoList.IsFri = True
            rwTodoList.IsSat = True
            ' The day of month is parsed back from the combo text. For example, the item "15"
            ' stores 15, which LoadData maps to index 14.
            rwTodoList.Monthly = Integer.Parse(CmMonth.Text)

            ' Monthly end date adds one calendar month per occurrence through AddMonths, so month
            ' lengths are handled by the framework.
            rwTodoList.LastDate4Task = CalDate.AddMonths(rwTodoList.Occur)
        End If

    End Sub 'SaveData
End Class 'FrTodoEdit
