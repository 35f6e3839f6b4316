<System.ComponentModel.DesignerCategory("code")> Public Class TodoListWindow
    Inherits System.Windows.Forms.Form

    Public MyParent As TodoList
    ''' <summary>
    ''' RePos exits while this is False, because the Width/Height/Left/Top assignments in the
    ''' constructor raise Resize before any child control exists.
    ''' </summary>
    Public Inited As Boolean = False
    ''' <summary>
    ''' True while the full MonthCalendar, its border and the Ok button replace the compact date
    ''' bar; read by SetControls and RePos.
    ''' </summary>
    Public CalendarExpanded As Boolean = False
    ''' <summary>
    ''' While True, SetWindowText leaves the caption unchanged.
    ''' </summary>
    Public IsTaskHigh As Boolean = False
    ''' <summary>
    ''' OnDrawItem paints a row as selected only while this is True, so a list selection stays
    ''' invisible until the user clicks; RePos resets it on every layout.
    ''' </summary>
    Public IsSelectionEnable As Boolean = False
    ''' <summary>
    ''' Frame placed just outside the expanded calendar; shown only while CalendarExpanded is True.
    ''' </summary>
    Public CalBorder As spCalBorder

    Public Sub New(ByVal oTodoList As TodoList)
        MyBase.New()

        MyParent = oTodoList
        ' The date is reset to today on every construction, and the later SetSmallCalendarText and
        ' oCalendar.SetDate calls in this constructor depend on it already being set.
        MyParent.TodoDate = Date.Today

        ' UserPaint with DoubleBuffer lets the form paint itself without flicker.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, False)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        ' Ic1 and Ic2 are the two icons that TimerHigh_Tick alternates between.
        Ic1 = IC.GetIcon(IC.TdList2)
        Ic2 = IC.GetIcon(IC.TdList)
        Icon = IC.GetIcon(IC.MnTodoList)

        BackColor = System.Drawing.Color.FromArgb(244, 248, 252)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        ' These placeholder size and position values arrive while Inited is False, so RePos
        ' ignores them; real placement comes later through SetSize or a resize.
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Width = 100
        Height = 100
        Left = 0
        Top = 0
        MaximizeBox = False
        MinimizeBox = False
        ' A minimum width of 193 matches the compact width that WndProc applies on a title-bar
        ' double-click.
        MinimumSize = New Size(193, 0)

        BrushSel = System.Drawing.SystemBrushes.HighlightText
        BrushText = System.Drawing.SystemBrushes.ControlLightLight

        TimerHigh = New System.Windows.Forms.Timer
        TimerHigh.Enabled = False

        TimerTickPhase2 = False

        CalBorder = New spCalBorder
        CalBorder.TabIndex = 0
        CalBorder.TabStop = False
        Controls.Add(CalBorder)
        ' SetChildIndex 0 moves each new control to the front of the z-order, so every control
        ' added this way sits above LsTasks, which keeps its place at the back.
        Controls.SetChildIndex(CalBorder, 0)

        LsTasks = New System.Windows.Forms.ListBox
        LsTasks.TabIndex = 1
        LsTasks.TabStop = True
        Controls.Add(LsTasks)
        LsTasks.Left = 2
        LsTasks.Top = 2
        LsTasks.BackColor = System.Drawing.Color.White
        ' With OwnerDrawFixed every row is painted by OnDrawItem at one fixed height.
        LsTasks.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        AddHandler LsTasks.DrawItem, AddressOf OnDrawItem

        ' A 38 px row leaves a 26 px text band after OnDrawItem's 8 px top and 4 px bottom insets.
        MyParent.LsTasksItemHeight = 38
        LsTasks.ItemHeight = MyParent.LsTasksItemHeight

        oSmallCalendar = New TodoListSmallCalendar
        oSmallCalendar.Width = 178
        oSmallCalendar.Height = 20
        oSmallCalendar.BackColor = System.Drawing.SystemColors.ActiveCaption
        oSmallCalendar.ForeColor = System.Drawing.SystemColors.Window
        oSmallCalendar.Font = Main.FN.FnMsSansSerif825Bold
        SetSmallCalendarText()
        oSmallCalendar.TabIndex = 5
        oSmallCalendar.TabStop = True
        Controls.Add(oSmallCalendar)
        Controls.SetChildIndex(oSmallCalendar, 0)

        oCalendar = New System.Windows.Forms.MonthCalendar
        oCalendar.ShowToday = True
        oCalendar.ShowTodayCircle = False
        ' Limiting the range to the years 2000–9999 and the selection to one day makes
        ' SelectionStart the single picked date.
        oCalendar.MaxDate = #12/31/9999#
        oCalendar.MinDate = #1/1/2000#
        oCalendar.MaxSelectionCount = 1
        oCalendar.SetDate(MyParent.TodoDate)
        oCalendar.TabIndex = 7
        oCalendar.TabStop = True
        Controls.Add(oCalendar)
        Controls.SetChildIndex(oCalendar, 0)

        BtAdd = New BtSmAdd
        BtAdd.Width = 70
        BtAdd.Height = 22
        BtAdd.TabIndex = 2
        BtAdd.TabStop = True
        Controls.Add(BtAdd)
        Controls.SetChildIndex(BtAdd, 0)

        BtDelete = New BtSmDelete
        BtDelete.Width = 70
        BtDelete.Height = 22
        BtDelete.TabIndex = 3
        BtDelete.TabStop = True
        Controls.Add(BtDelete)
        Controls.SetChildIndex(BtDelete, 0)

        BtDone = New System.Windows.Forms.Button
        BtDone.Text = "Mark Done"
        BtDone.Width = 86
        BtDone.Height = 24
        BtDone.TabIndex = 4
        BtDone.TabStop = True
        Controls.Add(BtDone)
        Controls.SetChildIndex(BtDone, 0)

        BtClose = New System.Windows.Forms.Button
        BtClose.Text = "Close"
        BtClose.Width = 70
        BtClose.Height = 24
        BtClose.TabIndex = 5
        BtClose.TabStop = True
        Controls.Add(BtClose)
        Controls.SetChildIndex(BtClose, 0)

        LbEmpty = New System.Windows.Forms.Label
        LbEmpty.Text = "No tasks for this date."
        LbEmpty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        LbEmpty.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular)
        LbEmpty.ForeColor = System.Drawing.Color.FromArgb(95, 110, 130)
        LbEmpty.BackColor = System.Drawing.Color.White
        ' Hidden until UpdateEmptyState finds the list empty.
        LbEmpty.Visible = False
        Controls.Add(LbEmpty)
        Controls.SetChildIndex(LbEmpty, 0)

        BtCalOk = New System.Windows.Forms.Button
        BtCalOk.Width = 60
        BtCalOk.Height = 18
        ' The ampersand makes Alt+O trigger the Ok button.
        BtCalOk.Text = "&Ok"
        BtCalOk.TabIndex = 8
        BtCalOk.TabStop = True
        Controls.Add(BtCalOk)
        Controls.SetChildIndex(BtCalOk, 0)

        BtPrevDay = New System.Windows.Forms.Button
        BtPrevDay.Width = 18
        BtPrevDay.Height = 18
        BtPrevDay.Text = "<"
        BtPrevDay.Font = Main.FN.FnMsSansSerif825Bold
        BtPrevDay.TabIndex = 4
        BtPrevDay.TabStop = True
        BtPrevDay.BackColor = System.Drawing.SystemColors.ActiveCaption
        BtPrevDay.ForeColor = System.Drawing.SystemColors.Window
        Controls.Add(BtPrevDay)
        Controls.SetChildIndex(BtPrevDay, 0)

        BtNextDay = New System.Windows.Forms.Button
        BtNextDay.Width = 18
        BtNextDay.Height = 18
        BtNextDay.Text = ">"
        BtNextDay.Font = Main.FN.FnMsSansSerif825Bold
        BtNextDay.TabIndex = 6
        BtNextDay.TabStop = True
        BtNextDay.BackColor = System.Drawing.SystemColors.ActiveCaption
        BtNextDay.ForeColor = System.Drawing.SystemColors.Window
        Controls.Add(BtNextDay)
        Controls.SetChildIndex(BtNextDay, 0)

        ' Inited is set only after every control exists, so the SetControls below and any later
        ' RePos can touch them; layout itself waits for SetSize or a resize.
        CalendarExpanded = False
        Inited = True
        SetControls()
    End Sub

    ''' <summary>
    ''' Moves and sizes the form, then lays it out. RePos may then change Height again so that the
    ''' form follows the list's real height.
    ''' </summary>
    Public Sub SetSize(ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nLeft As Integer, ByVal nTop As Integer)
        Left = nLeft
        Top = nTop
        Width = nWidth
        Height = nHeight
        RePos()
    End Sub

    Private Sub OnDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Drawing can be requested for index -1, for example when the list is empty, so
        ' out-of-range indexes are ignored.
        If e.Index < 0 OrElse e.Index >= LsTasks.Items.Count Then Exit Sub
        Dim oRow As TodoListRow
        Dim bSelected As Boolean
        Dim ColorBackr As System.Drawing.Color
        Dim ColorBar As System.Drawing.Color
        Dim ColorText As System.Drawing.Color
        Dim sText As String
        Dim sTaskFormatted As String
        Dim rBounds As System.Drawing.Rectangle
        Dim nTimeWidth As Integer
        Dim rTask As System.Drawing.Rectangle
        Dim rTime As System.Drawing.Rectangle

        oRow = CType(LsTasks.Items(e.Index), TodoListRow)
        ' A system-selected row is highlighted only while IsSelectionEnable is True.
        bSelected = IsSelectionEnable AndAlso ((e.State And System.Windows.Forms.DrawItemState.Selected) = System.Windows.Forms.DrawItemState.Selected)

        If bSelected Then
            ColorBackr = System.Drawing.Color.FromArgb(226, 239, 253)
        Else
            ColorBackr = System.Drawing.Color.White
        End If

        ' The bar colour gives done precedence over high priority, and high priority over normal,
        ' so a finished high task shows the grey bar.
        If oRow.TaskDone Then
            ColorBar = System.Drawing.Color.FromArgb(125, 145, 168)
        ElseIf oRow.TaskHigh Then
            ColorBar = System.Drawing.Color.FromArgb(205, 55, 55)
        Else
            ColorBar = System.Drawing.Color.FromArgb(56, 126, 190)
        End If

        If oRow.TaskDone Then
            ColorText = System.Drawing.Color.FromArgb(110, 120, 130)
        Else
            ColorText = System.Drawing.Color.FromArgb(28, 42, 62)
        End If

        ' A PAN and patient-name prefix is joined to the task text with " - ". Task text alone is
        ' used only when the trimmed prefix is empty.
        sText = (oRow.PAN & " " & oRow.PatientLastName & ", " & oRow.PatientFirstName).Trim
        sTaskFormatted = If(sText.Trim.Length > 0, sText & " - " & oRow.TaskText.Trim, oRow.TaskText.Trim)

        rBounds = e.Bounds

        Using oBackgroundBrush As New System.Drawing.SolidBrush(ColorBackr)
            e.Graphics.FillRectangle(oBackgroundBrush, rBounds)
        End Using
        Using oBarBrush As New System.Drawing.SolidBrush(ColorBar)
            ' A 5 px colour bar runs down the left edge, inset 3 px at the top and bottom.
            e.Graphics.FillRectangle(oBarBrush, rBounds.Left, rBounds.Top + 3, 5, rBounds.Height - 6)
        End Using
        Using oBorderPen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(224, 231, 240))
            e.Graphics.DrawLine(oBorderPen, rBounds.Left, rBounds.Bottom - 1, rBounds.Right, rBounds.Bottom - 1)
        End Using

        nTimeWidth = 78
        ' With a row 300 px wide, the task text gets x+14 and width 300-78-22=200, and the time
        ' gets a 78 px box ending 8 px from the right. Math.Max keeps the task width at 10 or more
        ' on narrow lists.
        rTask = New System.Drawing.Rectangle(rBounds.Left + 14, rBounds.Top + 8, Math.Max(10, rBounds.Width - nTimeWidth - 22), rBounds.Height - 12)
        rTime = New System.Drawing.Rectangle(rBounds.Right - nTimeWidth - 8, rBounds.Top + 8, nTimeWidth, rBounds.Height - 12)
        Using oTextBrush As New System.Drawing.SolidBrush(ColorText)
            ' Done tasks are drawn in the crossed-out font.
            e.Graphics.DrawString(sTaskFormatted, If(oRow.TaskDone, FN.FnComboCrossed, FN.FnCombo), oTextBrush, rTask)
            e.Graphics.DrawString(oRow.Time, FN.FnCombo, oTextBrush, rTime)
        End Using

        If bSelected Then e.DrawFocusRectangle()
    End Sub

    Private Sub SmallCalendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oSmallCalendar.Click
        oCalendar.SetDate(MyParent.TodoDate)
        CalendarExpanded = True
        SetControls()
        RePos()
    End Sub

    Private Sub oCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oCalendar.KeyPress
        Select Case e.KeyChar
            Case ChrW(13)
                e.Handled = True
                CalendarExpanded = False
                MyParent.TodoDate = oCalendar.SelectionStart
                SetControls()
                RePos()
                SetSmallCalendarText()
                SetWindowText()
                LoadData()
            Case ChrW(27)
                e.Handled = True
                CalendarExpanded = False
                oCalendar.SelectionStart = MyParent.TodoDate
                SetControls()
                RePos()
                SetSmallCalendarText()
                SetWindowText()
        End Select
    End Sub

    ''' <summary>
    ''' Wired to MouseUp. The pointer is converted to form client coordinates, and only a release
    ''' strictly inside x 207–381, y 269–358 commits the date. That rectangle is fixed, so it only
    ''' meets the calendar where RePos has placed it for a given size, and releases elsewhere leave
    ''' the calendar open.
    ''' </summary>
    Private Sub oCalendar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oCalendar.MouseUp
        Dim Pt As System.Drawing.Point
        Pt = PointToClient(MousePosition)
        Dim nX As Integer = Pt.X
        Dim nY As Integer = Pt.Y
        If (nY > 268) And (nY < 359) And (nX > 206) And (nX < 382) Then
            CalendarExpanded = False
            MyParent.TodoDate = oCalendar.SelectionStart
            LoadData()
            SetControls()
            RePos()
            SetSmallCalendarText()
            SetWindowText()
        End If
    End Sub

    ''' <summary>
    ''' Commits exactly as Enter does, reloading after the caption is updated.
    ''' </summary>
    Private Sub BtCalOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCalOk.Click
        CalendarExpanded = False
        MyParent.TodoDate = oCalendar.SelectionStart
        SetControls()
        RePos()
        SetSmallCalendarText()
        SetWindowText()
        LoadData()
    End Sub

    Private Sub BtPrevDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrevDay.Click
        MyParent.TodoDate = MyParent.TodoDate.AddDays(-1)
        SetSmallCalendarText()
        SetWindowText()
        LoadData()
    End Sub

    Private Sub BtNextDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNextDay.Click
        MyParent.TodoDate = MyParent.TodoDate.AddDays(1)
        SetSmallCalendarText()
        SetWindowText()
        LoadData()
    End Sub

    ''' <summary>
    ''' Double-click opens the selected task. Action Center follow-up tasks go to the main form;
    ''' every other task opens the edit dialog, and on OK the row is saved, the parent reloads, high
    ''' tasks are rechecked and the ribbon is refreshed.
    ''' </summary>
    Private Sub LsTasks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LsTasks.DoubleClick
        If LsTasks.SelectedIndex <= -1 Then Exit Sub

        Dim sMode As String
        Dim oFrTodoEdit As FrTodoEdit
        Dim rw As TodoListRow

        ' The highlight is kept on while the dialog is open and cleared again on every exit path.
        IsSelectionEnable = True

        rw = CType(LsTasks.Items(LsTasks.SelectedIndex), TodoListRow)
        If OpenActionCenterFollowUpTask(rw) Then
            IsSelectionEnable = False
            LsTasks.Invalidate()
            Exit Sub
        End If

        sMode = C_EDIT
        oFrTodoEdit = New FrTodoEdit(sMode, rw.TaskDate, rw)
        If oFrTodoEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TD.SaveRow(rw)
            MyParent.LoadTodoData()
            MyParent.CheckHighTasks()
            If oFrMain IsNot Nothing Then oFrMain.RefreshTaskRibbon()
        End If
        oFrTodoEdit.Dispose()

        IsSelectionEnable = False
        LsTasks.Invalidate()
    End Sub

    ''' <summary>
    ''' A click is what makes the selection visible, so the list is repainted for OnDrawItem to show
    ''' it.
    ''' </summary>
    Private Sub LsTasks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LsTasks.Click
        IsSelectionEnable = True
        LsTasks.Invalidate()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        AddNewTask()
    End Sub

    ''' <summary>
    ''' Deletes the selected task after a Yes/No prompt that quotes the start of its text.
    ''' </summary>
    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If LsTasks.SelectedIndex <= -1 Then Exit Sub

        Dim sBuf As String
        Dim oRw As TodoListRow
        Dim nId As Integer

        Dim sTaskText As String
        Dim nResult As Integer
        Dim sMsg As String

        oRw = CType(LsTasks.Items(LsTasks.SelectedIndex), TodoListRow)
        ' The preview is cut to 20 characters, so "Call the lab about results" becomes "Call the
        ' lab about r".
        If oRw.TaskText.Length > 20 Then
            sBuf = oRw.TaskText.Substring(0, 20).Trim
        Else
            sBuf = oRw.TaskText.Trim
        End If
        nId = oRw.Id

        ' Only rows with a positive Id get the prompt. For any other row the handler just clears
        ' the highlight.
        If nId > 0 Then
            sTaskText = "Task: '" & sBuf & "...' ?"
            sMsg = "Delete " & sTaskText
            nResult = MsgBox(sMsg, CStl(292), "Delete Task")
            If nResult = C_MB_YES Then
                MyParent.DeleteRowById(nId)
                LoadData()
                If oFrMain IsNot Nothing Then oFrMain.RefreshTaskRibbon()
            End If
        End If

        IsSelectionEnable = False
        LsTasks.Invalidate()
    End Sub

    Public Sub AddNewTask()
        Dim oFrTodoEdit As FrTodoEdit
        Dim sMode As String
        Dim oRow As TodoListRow

        sMode = C_NEW
        oFrTodoEdit = New FrTodoEdit(sMode, MyParent.TodoDate)
        If oFrTodoEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
            oRow = oFrTodoEdit.rwTodoList
            TD.SaveNewRow(oRow)
            MyParent.LoadTodoData()
            MyParent.CheckHighTasks()

            If oFrMain IsNot Nothing Then oFrMain.RefreshTaskRibbon()
        End If
        oFrTodoEdit.Dispose()
        IsSelectionEnable = False
        LsTasks.Invalidate()
    End Sub

#Region "Timers"

    ''' <summary>
    ''' Enables the icon-alternating timer, refreshes the caption and shows the Ic1 icon straight
    ''' away.
    ''' </summary>
    Public Sub TimerHighStart()
        TimerHigh.Enabled = True
        SetWindowText()
        Icon = IC.GetIcon(IC.TdList2)
    End Sub

#End Region
    ''' <summary>
    ''' Returns True only when the row and main form exist and the text yields a positive claim id.
    ''' In that case the main form handles the task and the caller skips the edit dialog.
    ''' </summary>
    Private Function OpenActionCenterFollowUpTask(ByVal rwTask As TodoListRow) As Boolean
        If rwTask Is Nothing OrElse oFrMain Is Nothing Then Return False

        Dim claimId As Integer = GetActionCenterFollowUpClaimId(rwTask.TaskText)
        If claimId <= 0 Then Return False

        oFrMain.OpenActionCenterFollowUpTask(claimId, rwTask.IdPatient)
        Return True
    End Function

    ''' <summary>
    ''' Parses text such as "Action Center follow-up (Claim 1234)": it finds "(Claim ", takes the
    ''' text up to the next ")", and returns 1234. It returns 0 when the prefix or token is missing,
    ''' when no ")" follows, when nothing lies between them, or when TryParse fails and leaves
    ''' claimId at 0. Both matches ignore case.
    ''' </summary>
    Private Function GetActionCenterFollowUpClaimId(ByVal taskText As String) As Integer
        If taskText Is Nothing OrElse
           Not taskText.Trim.StartsWith("Action Center follow-up", StringComparison.OrdinalIgnoreCase) Then
            Return 0
        End If

        Dim sToken As String = "(Claim "
        Dim start As Integer = taskText.IndexOf(sToken, StringComparison.OrdinalIgnoreCase)
        If start < 0 Then Return 0

        Dim idStart As Integer = start + sToken.Length
        Dim idEnd As Integer = taskText.IndexOf(")"c, idStart)
        If idEnd <= idStart Then Return 0

        Dim claimId As Integer = 0
        Integer.TryParse(taskText.Substring(idStart, idEnd - idStart).Trim, claimId)
        Return claimId
    End Function

    ''' <summary>
    ''' Marks the selected task done with today's date and saves it through the parent, with no
    ''' confirmation. Without a selection it does nothing.
    ''' </summary>
    Private Sub BtDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDone.Click
        If LsTasks.SelectedIndex < 0 Then Exit Sub
        Dim rw As TodoListRow = CType(LsTasks.Items(LsTasks.SelectedIndex), TodoListRow)
        rw.TaskDone = True
        rw.TaskDateDone = Date.Today
        MyParent.SaveRow(rw)
        LoadData()
        If oFrMain IsNot Nothing Then oFrMain.RefreshTaskRibbon()
    End Sub

    ''' <summary>
    ''' Hides the window through the parent instead of closing it, as OnClosing does.
    ''' </summary>
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        MyParent.Hide()
    End Sub

    ''' <summary>
    ''' Stops the alternating, restores the normal icon and caption, and repaints the rows.
    ''' </summary>
    Public Sub TimerHighStop()
        TimerHigh.Enabled = False
        Icon = IC.GetIcon(IC.TdList)
        SetWindowText()
        LsTasks.Invalidate()
    End Sub

    ''' <summary>
    ''' The parent reload and high-task check come first, because UpdateEmptyState reads
    ''' LsTasks.DataSource afterwards.
    ''' </summary>
    Public Sub LoadData()
        MyParent.LoadTodoData()
        MyParent.CheckHighTasks()
        UpdateEmptyState()
    End Sub

    Public Sub UpdateEmptyState()
        If LbEmpty Is Nothing Then Exit Sub
        ' The data source is read as an ArrayList. Nothing or a zero count counts as empty, and
        ' the label, sized over the list by RePos, is then brought on top of it.
        Dim bHasRows As Boolean = (LsTasks.DataSource IsNot Nothing AndAlso CType(LsTasks.DataSource, ArrayList).Count > 0)
        LbEmpty.Visible = Not bHasRows
        If LbEmpty.Visible Then LbEmpty.BringToFront()
    End Sub

    Public Sub SetSmallCalendarText()
        ' The text is built as month, day and year, with Months indexed by the month number.
        oSmallCalendar.Text = Months(MyParent.TodoDate.Month) & " " & MyParent.TodoDate.Day.ToString & ", " & MyParent.TodoDate.Year.ToString
    End Sub

    ''' <summary>
    ''' The caption is left alone during the timer's second phase and while IsTaskHigh is set. Under
    ''' 260 px it shows the short numeric form M/D/YYYY; otherwise it shows "Tasks List - " followed
    ''' by the month, day and year.
    ''' </summary>
    Public Sub SetWindowText()
        If TimerTickPhase2 Then Exit Sub
        If IsTaskHigh Then Exit Sub

        If Width < 260 Then
            Text = MyParent.TodoDate.Month.ToString & "/" & MyParent.TodoDate.Day.ToString & "/" & MyParent.TodoDate.Year.ToString
        Else
            Text = "Tasks List - " & Months(MyParent.TodoDate.Month) & " " & MyParent.TodoDate.Day.ToString & ", " & MyParent.TodoDate.Year.ToString
        End If
    End Sub

    ''' <summary>
    ''' While expanded, Add, Delete and the list are disabled so the list can't change behind the
    ''' calendar; Done and Close stay enabled. Collapsed, the day buttons are raised above the small
    ''' calendar they overlap.
    ''' </summary>
    Public Sub SetControls()
        If CalendarExpanded Then
            CalBorder.Visible = True
            oCalendar.Visible = True
            oSmallCalendar.Visible = False
            BtCalOk.Visible = True
            BtPrevDay.Visible = False
            BtNextDay.Visible = False
            BtCalOk.BringToFront()
            BtAdd.Enabled = False
            BtDelete.Enabled = False
            LsTasks.Enabled = False
        Else
            CalBorder.Visible = False
            oCalendar.Visible = False
            oSmallCalendar.Visible = True
            BtCalOk.Visible = False
            BtPrevDay.Visible = True
            BtNextDay.Visible = True
            BtPrevDay.BringToFront()
            BtNextDay.BringToFront()
            BtAdd.Enabled = True
            BtDelete.Enabled = True
            LsTasks.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Lays out from the bottom: an 82 px footer holds the date bar and the button row. With a
    ''' client height of 300, nDatesTop is 218, the date bar sits at 226 and the buttons at 256
    ''' (nLbLeft holds that top).
    ''' </summary>
    Public Sub RePos()

        Dim nH As Integer

        Dim nFooterHeight As Integer
        Dim nDatesTop As Integer
        Dim nTasksTop As Integer
        Dim nLbLeft As Integer

        If Not Inited Then Exit Sub

        IsSelectionEnable = False

        ' nH is the caption and border height, so the later Height assignment can set the outer
        ' height from client measures.
        nH = Height - ClientSize.Height
        nFooterHeight = 82
        nDatesTop = ClientSize.Height - nFooterHeight
        nTasksTop = nDatesTop + 8
        nLbLeft = nDatesTop + 38

        LsTasks.Width = ClientSize.Width - 6
        ' The list fills the space above the footer, less 4 px, and never goes negative.
        LsTasks.Height = Math.Max(0, nDatesTop - LsTasks.Top - 4)

        If LbEmpty IsNot Nothing Then LbEmpty.SetBounds(LsTasks.Left, LsTasks.Top, LsTasks.Width, LsTasks.Height)

        ' The form height is rebuilt from the list's actual height plus 2 + 82 + 4 + nH, so a
        ' client of 300 with a 212 px list stays at 300. Below 51 px total, the compact state set
        ' by WndProc, the list is collapsed to 0 instead.
        If Height > 50 Then
            Height = LsTasks.Height + LsTasks.Top + nFooterHeight + 4 + nH
        Else
            LsTasks.Height = 0
        End If

        If CalendarExpanded Then

            CalBorder.BringToFront()
            oCalendar.BringToFront()
            BtCalOk.BringToFront()

            ' The calendar is anchored 16 px from the right and 40 px from the bottom, and its
            ' border sits 2 px outside it.
            CalBorder.Left = ClientSize.Width - oCalendar.Width - 18
            CalBorder.Top = ClientSize.Height - oCalendar.Height - 42
            CalBorder.Width = 182
            CalBorder.Height = 161

            oCalendar.Left = ClientSize.Width - oCalendar.Width - 16
            oCalendar.Top = ClientSize.Height - oCalendar.Height - 40

            BtCalOk.Left = ClientSize.Width - 78
            BtCalOk.Top = nTasksTop
        Else
            ' The 178 px date label spans Width-190 to Width-12. The 18 px buttons at Width-189
            ' and Width-31 overlap its two ends.
            oSmallCalendar.Left = ClientSize.Width - oSmallCalendar.Width - 12
            oSmallCalendar.Top = nTasksTop
            BtPrevDay.Left = ClientSize.Width - 189
            BtPrevDay.Top = nTasksTop + 1
            BtNextDay.Left = ClientSize.Width - 31
            BtNextDay.Top = nTasksTop + 1
        End If

        ' Buttons start 8 px from the left. Below a 345 px client width they shift to Width-340,
        ' floored at 4, so a 300 px client puts Add at 4.
        Dim nDeleteLeft As Integer = 8
        If ClientSize.Width < 345 Then
            nDeleteLeft = Math.Max(4, ClientSize.Width - 340)
        End If

        BtAdd.Left = nDeleteLeft
        BtAdd.Top = nLbLeft
        ' Add, Delete and Done are 75 px apart, and Close is right-aligned 12 px in.
        BtDelete.Left = BtAdd.Left + 75
        BtDelete.Top = nLbLeft
        BtDone.Left = BtDelete.Left + 75
        BtDone.Top = nLbLeft - 1
        BtClose.Left = ClientSize.Width - BtClose.Width - 12
        BtClose.Top = nLbLeft - 1

        SetWindowText()
    End Sub

    ''' <summary>
    ''' Every resize relays the form out and then records its bounds.
    ''' </summary>
    Private Sub TodoListWindow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
        CopyPosToMyParent()
    End Sub

    ''' <summary>
    ''' Sizes and moves before the first activation are not stored, so construction-time placement
    ''' can't overwrite the saved values.
    ''' </summary>
    Private Sub CopyPosToMyParent()
        If FirstActivated Then Exit Sub
        US.LsTodoListHeight = Height
        US.LsTodoListWidth = Width
        US.LsTodoListLeft = Left
        US.LsTodoListTop = Top
    End Sub

    Private Sub TodoListWindow_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        CopyPosToMyParent()
    End Sub

    ''' <summary>
    ''' Stays True until the first Activated event, and gates CopyPosToMyParent.
    ''' </summary>
    Dim FirstActivated As Boolean = True
    Private Sub TodoListWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If FirstActivated Then
            FirstActivated = False
        End If
    End Sub

    ''' <summary>
    ''' Closing is always cancelled, and the parent hides the window instead, so this instance and
    ''' its controls are reused.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        MyParent.Hide()
    End Sub

    ''' <summary>
    ''' Toggled on each tick. While True, SetWindowText skips its update.
    ''' </summary>
    Private TimerTickPhase2 As Boolean = False

    ''' <summary>
    ''' Each tick swaps between Ic2 and Ic1 and flips TimerTickPhase2, so the icon alternates while
    ''' TimerHigh is enabled.
    ''' </summary>
    Private Sub TimerHigh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerHigh.Tick
        If TimerTickPhase2 Then
            TimerTickPhase2 = False
            Me.Icon = Ic1
        Else
            TimerTickPhase2 = True
            Me.Icon = Ic2
        End If
        SetWindowText()
    End Sub

    Private BrushSel As System.Drawing.Brush
    Private BrushText As System.Drawing.Brush
    Public Ic1 As System.Drawing.Icon
    Public Ic2 As System.Drawing.Icon

    ''' <summary>
    ''' Message &amp;HA3 is a left double-click on the non-client area, such as the title bar. It
    ''' toggles between a collapsed 193x34 form and an expanded 343x217 one, judged by whether
    ''' Height is under 68. The base handler is not called for it, so the default double-click
    ''' action does not run.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &HA3
                If Height < 68 Then
                    Height = 34 + 183
                    Width = 193 + 150
                Else
                    Height = 34
                    Width = 193
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

End Class
