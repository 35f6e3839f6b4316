' Draws and drives a scrollable grid of schedule time slots, in one of three layouts chosen by
' Main.SchedulesView: a single day, one column per provider, or seven day columns. Init attaches
' the parents and the scrollbar and lays out the columns through RePos. SetData loads the columns,
' sets DataRowsMaxCount and configures the scrollbar. OnPaint then paints each column through
' PaintWeekOneColumn. The selected row, the selected column and the top visible row live on
' MyParentTbProv and are shared by paint, mouse, wheel, keyboard and scrollbar handlers. A left
' drag moves an appointment in the database, and a right click opens a slot-type menu that writes
' through Main.SH and reloads the form.
Imports System.Drawing.Drawing2D
''' <summary>
''' The DesignerCategory attribute makes Visual Studio open this class in the code editor instead of
''' the designer surface.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> Public Class GridSchedules
    ''' <summary>
    ''' The owning tab page, kept for callers. No shown method of this class reads it.
    ''' </summary>
    Public MyParent As SchTabPage
    ''' <summary>
    ''' Holds GridSelectedIndex, GridSelectedColumn and GridTopIndex, the selection and scroll state
    ''' that every handler here reads and writes.
    ''' </summary>
    Public MyParentTbProv As SchTab
    ''' <summary>
    ''' Receives ReLoadData, EditProvSchedule, MoveDataLeft/Right and CloseCancel calls, and its
    ''' CalendarExpanded flag turns keyboard handling off.
    ''' </summary>
    Public MyParentForm As FrSchedules
    '
    Public DataRowsMaxCount As Integer
    ''' <summary>
    ''' Declared WithEvents so that VScrBar_ValueChanged is wired to it. Init creates it, and
    ''' SetData and RePos use it, so Init must run first.
    ''' </summary>
    Public WithEvents ScrollV As VScrollBar
    ''' <summary>
    ''' One ToolTip serves detail notes, slot types, the drag label and the drop messages. Each
    ''' caller sets its own BackColor.
    ''' </summary>
    Private ToolTip As New ToolTip
    '
    Public GridDays As arSchProvDays
    ''' <summary>
    ''' A working cursor, not a stable selection. Painting, hovering and hit-testing reassign it to
    ''' whichever column they last touched.
    ''' </summary>
    Public GridCol As SchProvDay
    ''' <summary>
    ''' Also reassigned by every paint loop and hover. Code that needs a specific cell must look it
    ''' up again or capture its values, as the slot menu does.
    ''' </summary>
    Public GridCell As SchProvDay.Cell
    Public GridColWidth As Integer = 0
    ''' <summary>
    ''' The number of rows painted per column. It also serves as the page size for scrolling,
    ''' PageUp/PageDown and SetSelectedIndex.
    ''' </summary>
    Public GridHeightRows As Integer = 0
    ''' <summary>
    ''' Set by RePos to 1 in day view, to the provider count (at least 1) in providers view, and to
    ''' 7 in week view.
    ''' </summary>
    Public GridColsCount As Integer = 1
    ''' <summary>
    ''' The 28-pixel starting height. EnsureRowMetrics replaces it with a value of at least 28,
    ''' scaled for DPI and fitted to the measured fonts.
    ''' </summary>
    Public GridRowHeight As Integer = 28
    ''' <summary>
    ''' Toggled by OnGotFocus and OnLostFocus.
    ''' </summary>
    Public GridIsFocus As Boolean = False
    '
    Public GridFlTimeLeft As Integer = 0
    ''' <summary>
    ''' The GridFl* pairs are left offsets and widths inside one column for the time, patient and
    ''' notes text. RePos recomputes them for each view.
    ''' </summary>
    Public GridFlTimeWidth As Integer = 0
    Public GridFlPatientLeft As Integer = 0
    Public GridFlPatientWidth As Integer = 0
    Public GridFlNotesLeft As Integer = 0
    Public GridFlNotesWidth As Integer = 0
    ''' <summary>
    ''' Left offset that centers a caption GridColCaptionWidth wide inside a column. RePos sets it.
    ''' </summary>
    Public GridColCaptionLeft As Integer = 0
    Public GridColCaptionWidth As Integer = 80
    ''' <summary>
    ''' Holds the top row index that SetData pushes into the scrollbar.
    ''' </summary>
    Private VScrBarValue As Integer
    ''' <summary>
    ''' While False, OnPaint draws nothing and scrollbar changes are not copied to GridTopIndex.
    ''' StopRefresh clears it; StartRefresh and both SetData overloads set it.
    ''' </summary>
    Private IsLoaded As Boolean = False
    '
    Private CellId As Integer = 0
    Private CellPatName As String = ""
    ''' <summary>
    ''' True from a mouse-down on a cell with Id &gt; 0 until the next mouse-up or double-click.
    ''' While True, OnMouseMove shows the drag label instead of hover tips.
    ''' </summary>
    Private MousePressed As Boolean = False
    ''' <summary>
    ''' The slot-type context menu, built once by InitSlotTypeMenu and reused for every right click.
    ''' </summary>
    Private CmsSlotTypes As ContextMenuStrip = Nothing
    Private MiSetSlotType As ToolStripMenuItem = Nothing
    Private MiClearSlotType As ToolStripMenuItem = Nothing
    Private MiApplySlotTypeRange As ToolStripMenuItem = Nothing
    Private MiClearSlotTypeRange As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' Provider, date, start minute and day column captured from the right-clicked slot. The menu
    ''' handlers read these instead of GridCell.
    ''' </summary>
    Private SlotMenuProviderId As Integer = 0
    ''' <summary>
    ''' The same date literal is tested in TrySetSlotMenuContext, and a slot carrying it is refused
    ''' a menu.
    ''' </summary>
    Private SlotMenuDate As Date = #12/30/1899#
    Private SlotMenuTimeFr As Integer = 0
    Private SlotMenuDay As SchProvDay = Nothing
    ''' <summary>
    ''' Layout defaults for text positions within a row and for the week header. EnsureRowMetrics
    ''' overwrites all of them from font measurements.
    ''' </summary>
    Private RowTextTop As Integer = 2
    Private RowPatientHeight As Integer = 12
    Private RowNotesTop As Integer = 15
    Private RowNotesHeight As Integer = 11
    Private RowTimeTop As Integer = 3
    Private RowTimeColumnWidth As Integer = 49
    Private WeekHeaderDayHeight As Integer = 12
    Private WeekHeaderDateTop As Integer = 12
    Private WeekHeaderHeight As Integer = 25
    ''' <summary>
    ''' Width of the time gutter at the left in week view. It stays 0 until RePos handles week view,
    ''' and GetScheduleLeftOffset returns it only in that view.
    ''' </summary>
    Private WeekTimeColumnWidth As Integer = 0

    ''' <summary>
    ''' Builds the menu only on the first call. The Set and Apply items get their submenus refilled
    ''' on each opening by ShowSlotTypeContextMenu, so only the two Clear items get Click handlers
    ''' here.
    ''' </summary>
    Private Sub InitSlotTypeMenu()
        If CmsSlotTypes Is Nothing Then
            CmsSlotTypes = New ContextMenuStrip()
            MiSetSlotType = New ToolStripMenuItem("Set Slot Type")
            MiClearSlotType = New ToolStripMenuItem("Clear Slot Type")
            MiApplySlotTypeRange = New ToolStripMenuItem("Apply Slot Type to Range")
            MiClearSlotTypeRange = New ToolStripMenuItem("Clear Slot Type from Range")
            AddHandler MiClearSlotType.Click, AddressOf ClearSlotTypeMenu_Click
            AddHandler MiClearSlotTypeRange.Click, AddressOf ClearSlotTypeRangeMenu_Click
            CmsSlotTypes.Items.Add(MiSetSlotType)
            CmsSlotTypes.Items.Add(MiClearSlotType)
            CmsSlotTypes.Items.Add(New ToolStripSeparator())
            CmsSlotTypes.Items.Add(MiApplySlotTypeRange)
            CmsSlotTypes.Items.Add(MiClearSlotTypeRange)
        End If
    End Sub

    ''' <summary>
    ''' True only for a free (unassigned) slot with a positive type id and a non-blank type name. A
    ''' Nothing cell gives False.
    ''' </summary>
    Private Function HasTypedEmptySlot(ByVal cell As SchProvDay.Cell) As Boolean
        Return (Not (cell Is Nothing) AndAlso Not cell.IsAssigned AndAlso cell.SlotTypeID > 0 AndAlso cell.SlotTypeName.Trim.Length > 0)
    End Function

    ''' <summary>
    ''' A type with no colour (Color.Empty) falls back to LightGray, so a typed free slot still
    ''' looks different from a plain one.
    ''' </summary>
    Private Function GetSlotTypeFillColor(ByVal cell As SchProvDay.Cell) As Color
        Dim FillColor As Color = cell.SlotTypeColor
        If FillColor = Color.Empty Then FillColor = Color.LightGray
        Return FillColor
    End Function

    Private Function GetEmptySlotFillColor() As Color
        Return Color.FromArgb(250, 252, 255)
    End Function

    ''' <summary>
    ''' Adds a telehealth marker when VisitType, trimmed and upper-cased, equals TELEHEALTH. For
    ''' example, "ABC" becomes "ABC  TH" and a blank name becomes "TH". Other visit types return the
    ''' text unchanged and untrimmed.
    ''' </summary>
    Private Function GetSchedulePatientDisplay(cell As SchProvDay.Cell, patientText As String) As String
        If Not (cell Is Nothing) AndAlso cell.VisitType.Trim.ToUpper = "TELEHEALTH" Then
            If patientText.Trim.Length = 0 Then Return "TH"
            Return patientText.Trim & "  TH"
        Else
            Return patientText
        End If
    End Function

    ''' <summary>
    ''' Places the tip 10 pixels left of the pointer and 20 pixels below it, and hides it after 3000
    ''' ms.
    ''' </summary>
    Private Sub ShowSlotTypeToolTip(ByVal note As String, ByVal mouse As Point)
        Dim p As New Point(mouse.X - 10, mouse.Y + 20)
        ToolTip.Show(note, Me, p, 3000)
        ToolTip.BackColor = Color.AliceBlue
    End Sub

    ''' <summary>
    ''' Hit-tests a right click and accepts only a free slot: not assigned and not a break. It sets
    ''' GridCol, GridCell and the selection, then captures the slot context for the menu handlers.
    ''' </summary>
    Private Function TrySetSlotMenuContext(ByVal mouse As Point) As Boolean
        Dim Idx As Integer
        Dim IdxColumn As Integer
        Select Case Main.SchedulesView
            Case Main.SchTypes.Day, Main.SchTypes.Providers, Main.SchTypes.Week
                IdxColumn = GetMouseColumn(mouse.X)
                ' Int floors toward minus infinity, so a click in the header gives -1. For
                ' example, with a 40-pixel header and Y 30, (30 - 40) / 28 becomes -1 and is
                ' rejected below. With Y 100 the row is Int(60 / 28) = 2.
                Idx = Int((mouse.Y - GetColumnHeaderHeight) / GridRowHeight)
                If Not IsMouseInScheduleColumns(mouse.X) Then Return False
                If Idx < 0 OrElse Idx + MyParentTbProv.GridTopIndex >= DataRowsMaxCount Then Return False
                GridCol = GetColumnDay(IdxColumn)
                If GridCol Is Nothing Then Return False
                ' The selection moves to the clicked row and column here, even when a later check
                ' in this function returns False.
                MyParentTbProv.GridSelectedIndex = Idx + MyParentTbProv.GridTopIndex
                MyParentTbProv.GridSelectedColumn = IdxColumn
                If MyParentTbProv.GridSelectedIndex >= GridCol.Count Then Return False
                GridCell = GridCol.Item(MyParentTbProv.GridSelectedIndex)
            Case Else
                Return False
        End Select

        If GridCell Is Nothing OrElse GridCell.IsAssigned OrElse GridCell.IsBreak Then Return False

        ' The menu handlers read these captured values rather than GridCol and GridCell. A
        ' repaint, such as the Invalidate before the menu opens, reassigns both.
        SlotMenuProviderId = GridCell.IdProv
        SlotMenuDate = GridCell.DayDate
        SlotMenuTimeFr = GridCell.TimeFr
        SlotMenuDay = GridCol
        ' A context is usable only with a positive provider id and a date other than the literal
        ' tested here.
        Return SlotMenuProviderId > 0 AndAlso SlotMenuDate <> #12/30/1899#
    End Function

    ''' <summary>
    ''' Shows the menu only for a valid free slot. The submenus list the active slot types, and each
    ''' entry carries the type Id in Tag for the click handlers.
    ''' </summary>
    Private Sub ShowSlotTypeContextMenu(ByVal mouse As Point)
        If Not TrySetSlotMenuContext(mouse) Then Return

        InitSlotTypeMenu()
        MiSetSlotType.DropDownItems.Clear()
        MiApplySlotTypeRange.DropDownItems.Clear()

        ' The list is fetched again on every right click, so slot types added or deactivated
        ' elsewhere show up at the next opening.
        Dim SlotTypes As ArrayList = Main.SH.GetActiveSlotTypes()
        Dim Idx As Integer
        For Idx = 0 To SlotTypes.Count - 1
            ' Each ArrayList entry is cast to Schedules.SlotTypeInfo. An entry of any other type
            ' throws here.
            Dim SlotType As Schedules.SlotTypeInfo = CType(SlotTypes.Item(Idx), Schedules.SlotTypeInfo)
            Dim SetItem As New ToolStripMenuItem(SlotType.Name)
            SetItem.Tag = SlotType.Id
            AddHandler SetItem.Click, AddressOf SetSlotTypeMenu_Click
            MiSetSlotType.DropDownItems.Add(SetItem)

            Dim ApplyItem As New ToolStripMenuItem(SlotType.Name)
            ApplyItem.Tag = SlotType.Id
            AddHandler ApplyItem.Click, AddressOf ApplySlotTypeRangeMenu_Click
            MiApplySlotTypeRange.DropDownItems.Add(ApplyItem)
        Next

        ' Set and Apply are enabled only when some slot type exists, and Clear only when the slot
        ' already has a type.
        MiSetSlotType.Enabled = MiSetSlotType.DropDownItems.Count > 0
        MiClearSlotType.Enabled = GridCell.SlotTypeID > 0
        MiApplySlotTypeRange.Enabled = MiApplySlotTypeRange.DropDownItems.Count > 0
        ' Clear Range is always enabled, but the menu still opens only if at least one of the
        ' other three items is enabled.
        MiClearSlotTypeRange.Enabled = True

        If MiSetSlotType.Enabled OrElse MiClearSlotType.Enabled OrElse MiApplySlotTypeRange.Enabled Then
            ' Invalidate only queues a repaint, so GridCell read on the lines above still refers
            ' to the clicked slot. The repaint then shows the new selection behind the menu.
            Me.Invalidate()
            CmsSlotTypes.Show(Me, mouse)
        End If
    End Sub

    ''' <summary>
    ''' Assigns the chosen type, taken from the item's Tag, to the single captured slot, then
    ''' reloads the form so the grid is rebuilt from stored data.
    ''' </summary>
    Private Sub SetSlotTypeMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Main.SH.SetSlotTypeAssignment(SlotMenuProviderId, SlotMenuDate, SlotMenuTimeFr, CInt(MenuItem.Tag))
        MyParentForm.ReLoadData()
    End Sub

    ''' <summary>
    ''' Removes the type from the captured slot only, then reloads.
    ''' </summary>
    Private Sub ClearSlotTypeMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Main.SH.ClearSlotTypeAssignment(SlotMenuProviderId, SlotMenuDate, SlotMenuTimeFr)
        MyParentForm.ReLoadData()
    End Sub

    ''' <summary>
    ''' Asks for a start and an end time, each prefilled from the captured slot. It returns False on
    ''' a blank answer (InputBox gives "" on Cancel), on unparsable text, or on an end that is not
    ''' later than the start.
    ''' </summary>
    Private Function PromptRangeTimes(ByRef timeFrom As Integer, ByRef timeTo As Integer) As Boolean
        ' Adding minutes to today's midnight turns a minute count into clock text. For example,
        ' 540 is shown as "9:00 AM".
        Dim Defstr As String = Date.Today.AddMinutes(SlotMenuTimeFr).ToString("h:mm tt")
        Dim TimeFrText As String = InputBox("Start Time", "Slot Type Range", Defstr)
        If TimeFrText.Trim = "" Then Return False

        Defstr = Date.Today.AddMinutes(SlotMenuTimeFr + Main.SH.TimeBlockMinutes).ToString("h:mm tt")
        Dim TimeToText As String = InputBox("End Time", "Slot Type Range", Defstr)
        If TimeToText.Trim = "" Then Return False

        Dim TimeFrValue As Date
        Dim TimeToValue As Date
        If Not Date.TryParse(TimeFrText, TimeFrValue) Then
            MsgBox("Invalid Start Time")
            Return False
        End If
        If Not Date.TryParse(TimeToText, TimeToValue) Then
            MsgBox("Invalid End Time")
            Return False
        End If

        ' Converts to minutes after midnight, ignoring any date part. For example, "9:15 AM" gives
        ' 555 and "10:00 AM" gives 600.
        timeFrom = TimeFrValue.Hour * 60 + TimeFrValue.Minute
        timeTo = TimeToValue.Hour * 60 + TimeToValue.Minute
        ' Equal or reversed times fail, so a range can neither be empty nor wrap past midnight.
        If timeTo <= timeFrom Then
            MsgBox("End Time must be later than Start Time")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the Sunday that starts the week of d, with the time removed. For example, a
    ''' Wednesday (DayOfWeek 3) goes back 3 days.
    ''' </summary>
    Private Function GetRecurrenceWeekStart(ByVal d As Date) As Date
        Return d.Date.AddDays(-CInt(d.DayOfWeek))
    End Function

    ''' <summary>
    ''' Maps the weekday of d to the matching IsSun…IsSat flag of the recurrence.
    ''' </summary>
    Private Function IsSlotTypeRecurrenceDaySelected(ByVal r As arRecurrences.drRecurrence, ByVal d As Date) As Boolean
        Select Case d.DayOfWeek
            Case DayOfWeek.Sunday : Return r.IsSun
            Case DayOfWeek.Monday : Return r.IsMon
            Case DayOfWeek.Tuesday : Return r.IsTue
            Case DayOfWeek.Wednesday : Return r.IsWed
            Case DayOfWeek.Thursday : Return r.IsThu
            Case DayOfWeek.Friday : Return r.IsFri
            Case DayOfWeek.Saturday : Return r.IsSat
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Decides whether d belongs to the recurrence. The weekday flags are checked first, so even a
    ''' daily pattern applies only on the ticked weekdays. Patterns that are neither daily nor
    ''' weekly never match.
    ''' </summary>
    Private Function IsSlotTypeRecurrenceDate(ByVal r As arRecurrences.drRecurrence, ByVal d As Date) As Boolean
        If Not IsSlotTypeRecurrenceDaySelected(r, d) Then Return False
        If r.IsDaily Then Return True

        If r.IsWeekly Then
            ' Recur values of 0 or less are treated as every week.
            Dim WeekInterval As Integer = Math.Max(1, r.Recur)
            ' Counts whole weeks between the Sunday of d and the Sunday of RangeFr. With Recur 2,
            ' a date 14 days after the start week gives 2 Mod 2 = 0 and matches; 7 days gives 1
            ' and does not. Dates before the start give a negative count and are rejected.
            Dim WeeksFromStart As Integer = CInt(Math.Floor(GetRecurrenceWeekStart(d).Subtract(GetRecurrenceWeekStart(r.RangeFr)).TotalDays / 7))
            Return WeeksFromStart >= 0 AndAlso WeeksFromStart Mod WeekInterval = 0
        End If

        Return False
    End Function

    ''' <summary>
    ''' Walks day by day from RangeFr, applying the type over AppFr to AppTo on each matching day
    ''' that has a schedule column. It returns how many days were updated.
    ''' </summary>
    Private Function ApplySlotTypeRecurrence(ByVal r As arRecurrences.drRecurrence, ByVal nSlotTypeId As Integer) As Integer
        Dim d As Date = r.RangeFr.Date
        Dim Updated As Integer = 0
        Dim PassCount As Integer = 0

        Do
            ' Stop rules: no end stops after 100 updated days, end-after stops after Occur updated
            ' days, and end-by stops once d passes RangeTo. Only updated days count, not skipped
            ' ones.
            If (r.IsNoEnd AndAlso Updated >= 100) OrElse
               (r.IsEndAfter AndAlso Updated >= r.Occur) OrElse
               (r.IsEndBy AndAlso d > r.RangeTo.Date) Then
                Exit Do
            End If

            If IsSlotTypeRecurrenceDate(r, d) Then
                ' A date for which GetSchProvDay returns Nothing is passed over and not counted
                ' toward Occur or the 100-day cap.
                Dim GridDay As SchProvDay = Main.SH.GetSchProvDay(SlotMenuProviderId, d, -1)
                If Not GridDay Is Nothing Then
                    ' The time span comes from the recurrence (AppFr to AppTo), not from the
                    ' right-clicked slot. Only the provider comes from the captured context.
                    Main.SH.SetSlotTypeAssignmentRange(SlotMenuProviderId, d, r.AppFr, r.AppTo, nSlotTypeId, GridDay)
                    Updated += 1
                End If
            End If

            d = d.AddDays(1)
            ' PassCount stops the walk after 2001 days whatever the end rule, so a pattern that
            ' never matches still ends.
            PassCount += 1
        Loop While PassCount <= 2000

        Return Updated
    End Function

    ''' <summary>
    ''' Opens the recurrence dialog prefilled with the chosen type's name, the captured date and a
    ''' one-block span. On OK it applies the type over the defined pattern; on Cancel it returns
    ''' without reloading.
    ''' </summary>
    Private Sub ApplySlotTypeRangeMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Using form As New FrSchRecurrence(MenuItem.Text, SlotMenuDate, SlotMenuTimeFr, SlotMenuTimeFr + Main.SH.TimeBlockMinutes, SlotMenuDay)
            If form.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
            ' ItemLast is the recurrence the dialog produced. The type id comes from the clicked
            ' submenu item's Tag.
            ApplySlotTypeRecurrence(form.arRec.ItemLast, CInt(MenuItem.Tag))
        End Using
        MyParentForm.ReLoadData()
    End Sub

    ''' <summary>
    ''' Clears the type over a typed time span on the captured date only. Unlike Apply, there is no
    ''' recurrence here.
    ''' </summary>
    Private Sub ClearSlotTypeRangeMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim timeFrom As Integer
        Dim timeTo As Integer
        If Not PromptRangeTimes(timeFrom, timeTo) Then Return
        Main.SH.ClearSlotTypeAssignmentRange(SlotMenuProviderId, SlotMenuDate, timeFrom, timeTo, SlotMenuDay)
        MyParentForm.ReLoadData()
    End Sub

    '
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    '
    Public Sub Init(ByVal oMyParent As SchTabPage, ByVal oMyParentTbProv As SchTab, ByVal oMyParentForm As FrSchedules)
        ' Init can be called more than once. The parents are replaced each time, and the scrollbar
        ' is created only on the first call.
        MyParent = oMyParent
        MyParentTbProv = oMyParentTbProv
        MyParentForm = oMyParentForm
        ' All painting in WM_PAINT together with double buffering stops the grid from flickering
        ' on the frequent Invalidate calls.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.BackColor = SystemColors.Window

        If ScrollV Is Nothing Then
            ScrollV = New VScrollBar
            ScrollV.Top = 1
            ScrollV.TabIndex = 0
            ScrollV.TabStop = False
            Me.Controls.Add(ScrollV)
            ' Child index 0 puts the scrollbar at the front of the z-order, above anything else
            ' added to the control.
            Me.Controls.SetChildIndex(ScrollV, 0)
        End If
        ScrollV.BringToFront()
        ScrollV.Minimum = 0
        ' RePos needs ScrollV to exist, which is why it runs last.
        RePos()
    End Sub

    '
    Public Sub StopRefresh()
        ' Paired with StartRefresh, so a caller can suspend painting while it changes the data.
        IsLoaded = False
    End Sub

    Public Sub StartRefresh()
        IsLoaded = True
    End Sub

    '
    ''' <summary>
    ''' Both SetData overloads repaint the grid with its new data: the form's Refresh does not reach
    ''' it under Mono, which invalidates only a control's direct children.
    ''' </summary>
    Public Sub SetData(ByVal arDays As arSchProvDays)
        GridDays = arDays
        ' Empty input, or a LongDayIndex outside the list, leaves an empty grid with a disabled
        ' scrollbar instead of failing.
        If arDays Is Nothing OrElse arDays.Count = 0 OrElse arDays.LongDayIndex < 0 OrElse arDays.LongDayIndex >= arDays.Count Then
            ' An empty SchProvDay rather than Nothing, so code that reads GridCol.Count, such as
            ' the double-click and Enter handling, still works.
            GridCol = New SchProvDay
            GridCell = Nothing
            DataRowsMaxCount = 0
            VScrBarValue = 0
            If ScrollV IsNot Nothing Then
                ScrollV.Minimum = 0
                ScrollV.Maximum = 0
                ScrollV.Value = 0
                ScrollV.Enabled = False
            End If
            IsLoaded = True
            Invalidate()
            Exit Sub
        End If

        ' The column at LongDayIndex sets the row count for the whole grid. Other columns may hold
        ' fewer rows, and those rows are painted blank.
        GridCol = arDays(arDays.LongDayIndex).Day
        Dim nCnt As Integer = 0
        '
        nCnt = GridCol.Count
        DataRowsMaxCount = nCnt
        ScrollV.Minimum = 0
        If DataRowsMaxCount <= 0 Then
            ScrollV.Maximum = 0
            ScrollV.Value = 0
            ScrollV.Enabled = False
        Else
            ' The scrollbar value is the top row index. For example, 40 rows give Maximum 39, and
            ' with LargeChange 15 the user can drag only as far as 25, which shows rows 25 to 39.
            ScrollV.Maximum = DataRowsMaxCount - 1
        End If
        ' A negative selected index resets the view to the first row. Otherwise the previous top
        ' row is kept, so reloads do not jump.
        If MyParentTbProv.GridSelectedIndex < 0 Then MyParentTbProv.GridTopIndex = 0
        VScrBarValue = MyParentTbProv.GridTopIndex

        ' Writing a value outside Minimum..Maximum to a ScrollBar throws, so an out-of-range
        ' stored top row is not pushed.
        If DataRowsMaxCount > 0 AndAlso Not VScrBarValue < ScrollV.Minimum And VScrBarValue <= ScrollV.Maximum Then
            ScrollV.Value = VScrBarValue
        End If

        ' The scrollbar is enabled only when the rows do not all fit the visible area.
        If DataRowsMaxCount > 0 AndAlso GridCol.Count > GridHeightRows Then
            ScrollV.Enabled = True
        Else
            ScrollV.Enabled = False
        End If
        IsLoaded = True
        Invalidate()
    End Sub

    Public Sub SetData(ByVal lCol As SchProvDay)
        ' With GridDays cleared, GetColumnDay can answer only in day view, where it falls back to
        ' this single column.
        GridDays = Nothing
        GridCol = lCol
        Dim nCnt As Integer = 0
        '
        nCnt = GridCol.Count
        DataRowsMaxCount = nCnt
        ScrollV.Maximum = DataRowsMaxCount - 1
        If MyParentTbProv.GridSelectedIndex < 0 Then MyParentTbProv.GridTopIndex = 0
        VScrBarValue = MyParentTbProv.GridTopIndex

        If Not VScrBarValue < ScrollV.Minimum And VScrBarValue <= ScrollV.Maximum Then
            ScrollV.Value = VScrBarValue
        End If

        If GridCol.Count > GridHeightRows Then
            ScrollV.Enabled = True
        Else
            ScrollV.Enabled = False
        End If
        IsLoaded = True
        Invalidate()
    End Sub
    '
    Public Sub RePos()
        ' Runs first because RowTimeColumnWidth, and so every text offset below, depends on the
        ' measured fonts.
        EnsureRowMetrics()
        Select Case Main.SchedulesView
            Case Main.SchTypes.Day
                GridFlTimeLeft = 1
                GridFlTimeWidth = RowTimeColumnWidth
                GridFlPatientLeft = GridFlTimeLeft + GridFlTimeWidth + 2
                GridFlPatientWidth = 150
                GridFlNotesLeft = GridFlPatientLeft + GridFlPatientWidth + 1
                GridFlNotesWidth = 210
                GridColsCount = 1
                ScrollV.Left = Me.Width - ScrollV.Width - 1
                ScrollV.Top = GetColumnHeaderHeight()
                ScrollV.Height = Me.Height - 2 - (GetColumnHeaderHeight() - 1)
                ' The page size equals the visible row count, so clicking the scrollbar track
                ' moves one screen.
                ScrollV.LargeChange = Math.Max(0, GridHeightRows)
                ' For example, a width of 800 and a 17-pixel scrollbar give a column of 781.
                GridColWidth = Me.Width - ScrollV.Width - 2
                '
                GridFlPatientWidth = 220
                GridFlNotesWidth = GridColWidth - GridFlPatientLeft - GridFlPatientWidth - 2
                GridFlNotesLeft = GridFlPatientLeft + GridFlPatientWidth + 1
                '
                GridColCaptionLeft = (GridColWidth - GridColCaptionWidth) / 2
            Case Main.SchTypes.Providers
                GridFlTimeLeft = 1
                GridFlTimeWidth = RowTimeColumnWidth
                GridFlPatientLeft = GridFlTimeLeft + GridFlTimeWidth + 2
                GridFlPatientWidth = 150
                GridFlNotesLeft = GridFlPatientLeft + GridFlPatientWidth + 1
                GridFlNotesWidth = 210
                GridColsCount = Math.Max(1, Main.SH.Providers.Count)
                ScrollV.Left = Me.Width - ScrollV.Width - 1
                ScrollV.Top = GetColumnHeaderHeight()
                ScrollV.Height = Me.Height - 2 - (GetColumnHeaderHeight() - 1)
                ' Columns share the width equally after rounding. With 800 wide and 3 providers,
                ' 781 / 3 = 260.33 becomes 260.
                GridColWidth = (Me.Width - ScrollV.Width - 2) / GridColsCount
                '
                GridFlPatientWidth = (GridColWidth / 2)
                GridFlNotesWidth = GridColWidth - GridFlPatientLeft - GridFlPatientWidth - 2
                GridFlNotesLeft = GridFlPatientLeft + GridFlPatientWidth + 1
                '
                GridColCaptionLeft = (GridColWidth - GridColCaptionWidth) / 2
            Case Main.SchTypes.Week
                GridFlTimeLeft = 1
                GridFlTimeWidth = RowTimeColumnWidth
                GridFlPatientLeft = GridFlTimeLeft + GridFlTimeWidth + 2
                GridFlPatientWidth = 150
                GridFlNotesLeft = GridFlPatientLeft + GridFlPatientWidth + 1
                GridFlNotesWidth = 210
                GridColsCount = 7
                ScrollV.Left = Me.Width - ScrollV.Width - 1
                ScrollV.Top = 25
                ScrollV.Height = Me.Height - 2 - 24
                ' Week view reserves a time gutter 10 pixels wider than the row time column,
                ' painted by PaintWeekTimeColumn.
                WeekTimeColumnWidth = RowTimeColumnWidth + 10
                ' For example, 800 - 17 - 59 - 2 = 722, split over 7 days, gives 103 pixels per
                ' day column.
                GridColWidth = (Me.Width - ScrollV.Width - WeekTimeColumnWidth - 2) / GridColsCount
                '
                GridFlPatientWidth = 140
                ' Week cells print text from a left offset of 4 across nearly the whole column,
                ' because times are shown in the gutter.
                GridFlNotesWidth = GridColWidth - 6
                GridFlNotesLeft = 4
                '
                GridColCaptionLeft = (GridColWidth - GridColCaptionWidth) / 2
            Case Else
                ' Reached only when SchedulesView is none of the three handled layouts.
                mse("Er609")
        End Select

    End Sub

    ''' <summary>
    ''' Measures sample strings in the grid fonts to fit the row, the time column and the week
    ''' header to the current fonts and DPI. The built-in defaults act as lower limits.
    ''' </summary>
    Public Sub EnsureRowMetrics()
        Dim patientHeight As Integer
        Dim notesHeight As Integer
        Dim timeHeight As Integer
        Dim rowHeight As Integer
        Dim timeWidth As Integer
        Dim weekDayHeight As Integer
        Dim weekDateHeight As Integer

        ' CreateGraphics gives a screen Graphics for measuring, and Using disposes it at once.
        Using gr As Graphics = Me.CreateGraphics()
            ' A sample patient name in the bold font sets the patient band height, and a short
            ' sample in the notes font sets the notes band height.
            patientHeight = Math.Max(12, TextRenderer.MeasureText(gr, "Hartwell Jonas", Main.FN.FnArial8Bold, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Height)
            notesHeight = Math.Max(11, TextRenderer.MeasureText(gr, "Brooks, Amy", Main.FN.FnCombo, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Height)
            timeHeight = Math.Max(TextRenderer.MeasureText(gr, "09:30 AM", Main.FN.FnArial8Bold, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Height, TextRenderer.MeasureText(gr, "09:30 AM", Main.FN.FnCombo, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Height)
            timeWidth = TextRenderer.MeasureText(gr, "09:30 AM", Main.FN.FnArial8Bold, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Width
            weekDayHeight = TextRenderer.MeasureText(gr, "Wednesday", Main.FN.FnArial8Bold, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Height
            weekDateHeight = TextRenderer.MeasureText(gr, "5/31", Main.FN.FnCombo, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.SingleLine).Height
            ' Scales the 28-pixel base row by DpiY / 96. For example, at 144 DPI, Ceiling(28 ×
            ' 1.5) = 42.
            rowHeight = CInt(Math.Ceiling(28 * (gr.DpiY / 96.0)))
        End Using

        RowTextTop = 2
        RowPatientHeight = patientHeight
        RowNotesTop = RowTextTop + RowPatientHeight + 1
        RowNotesHeight = notesHeight
        ' The row is at least the DPI-scaled base and tall enough for both text bands. For
        ' example, with 13-pixel bands the notes start at 2 + 13 + 1 = 16 and end at 31, so a
        ' 42-pixel row wins.
        GridRowHeight = Math.Max(Math.Max(28, rowHeight), Math.Max(RowNotesTop + RowNotesHeight + 2, timeHeight + 4))
        ' Centers the time text vertically. For example, (42 - 13) / 2 = 14.5 rounds half-to-even
        ' to 14.
        RowTimeTop = Math.Max(2, CInt((GridRowHeight - timeHeight) / 2))
        ' The time column fits the bold sample time plus 8 pixels of padding, and is never
        ' narrower than 49.
        RowTimeColumnWidth = Math.Max(49, timeWidth + 8)
        WeekHeaderDayHeight = Math.Max(12, weekDayHeight)
        WeekHeaderDateTop = 2 + WeekHeaderDayHeight
        ' The week header stacks the weekday line and the date line, with 3 pixels below the date
        ' and at least 25 pixels in all.
        WeekHeaderHeight = Math.Max(25, WeekHeaderDateTop + weekDateHeight + 3)
    End Sub
    '
    Public Sub SetSelectedIndex(ByVal nNewSelectedIndex As Integer)
        ' Without rows there is nothing to select or scroll.
        If DataRowsMaxCount < 1 Then Return
        '
        MyParentTbProv.GridSelectedIndex = nNewSelectedIndex
        '
        If MyParentTbProv.GridSelectedIndex < GridHeightRows - 1 Then
            ' A row inside the first screen keeps the view at the top.
            MyParentTbProv.GridTopIndex = 0
            ScrollV.Value = MyParentTbProv.GridTopIndex
        Else
            ' Otherwise the selected row is placed near the middle. With 15 visible rows and row
            ' 30 selected, top = 30 - 15 + 1 + 7 = 23, so row 30 sits 7 rows down.
            MyParentTbProv.GridTopIndex = _
                MyParentTbProv.GridSelectedIndex - GridHeightRows + 1 + Int(GridHeightRows / 2)
            '
            If MyParentTbProv.GridTopIndex > DataRowsMaxCount - GridHeightRows Then _
                        MyParentTbProv.GridTopIndex = DataRowsMaxCount - GridHeightRows
            '
            If MyParentTbProv.GridSelectedIndex = DataRowsMaxCount - 1 Then _
                MyParentTbProv.GridTopIndex = DataRowsMaxCount - GridHeightRows
            '
            ScrollV.Value = MyParentTbProv.GridTopIndex
        End If
        '
    End Sub

    ''' <summary>
    ''' Copies a scrollbar move into GridTopIndex and repaints. Key and wheel handlers set
    ''' GridTopIndex and then ScrollV.Value, so this writes the same value back.
    ''' </summary>
    Private Sub VScrBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollV.ValueChanged
        If IsLoaded Then
            MyParentTbProv.GridTopIndex = ScrollV.Value
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Only week view has the left time gutter. Every x calculation adds this offset.
    ''' </summary>
    Private Function GetScheduleLeftOffset() As Integer
        If Main.SchedulesView = Main.SchTypes.Week Then Return WeekTimeColumnWidth
        Return 0
    End Function

    ''' <summary>
    ''' The clickable band runs from the gutter to the last column's edge. For example, in week view
    ''' 59 + 103 × 7 gives x from 59 up to 779.
    ''' </summary>
    Private Function IsMouseInScheduleColumns(ByVal mouseX As Integer) As Boolean
        Dim TimeAreaWidth As Integer = GetScheduleLeftOffset()
        Return mouseX >= TimeAreaWidth AndAlso mouseX < TimeAreaWidth + GridColWidth * GridColsCount
    End Function

    ''' <summary>
    ''' Int floors, so x left of the offset gives a negative column. Callers therefore check
    ''' IsMouseInScheduleColumns as well. For example, x 300 in week view gives Int(241 / 103) = 2.
    ''' </summary>
    Private Function GetMouseColumn(ByVal mouseX As Integer) As Integer
        Return CInt(Int((mouseX - GetScheduleLeftOffset()) / GridColWidth))
    End Function

    ''' <summary>
    ''' Paints the week-view time gutter from the LongDayIndex column. Its times label the visible
    ''' rows for all seven days.
    ''' </summary>
    Private Sub PaintWeekTimeColumn(ByVal e As PaintEventArgs)
        If WeekTimeColumnWidth <= 0 OrElse GridDays Is Nothing OrElse _
            GridDays.Count = 0 Then
            Return
        End If

        Dim TemplateDay As SchProvDay = Nothing
        If GridDays.LongDayIndex >= 0 AndAlso GridDays.LongDayIndex < GridDays.Count Then
            TemplateDay = GridDays.Item(GridDays.LongDayIndex).Day
        End If
        If TemplateDay Is Nothing Then Return

        Dim top As Integer = GetColumnHeaderHeight()
        Dim y As Integer = top
        Dim borderX As Integer = WeekTimeColumnWidth - 1

        Using br As New SolidBrush(Color.FromArgb(232, 237, 244))
            e.Graphics.FillRectangle(br, 0, 0, WeekTimeColumnWidth, top)
        End Using

        Using br As New SolidBrush(Color.FromArgb(238, 242, 247))
            e.Graphics.FillRectangle(br, 0, top, WeekTimeColumnWidth, Me.Height - top - 1)
        End Using

        Using pn As New Pen(Color.FromArgb(210, 220, 232), 1)
            e.Graphics.DrawLine(pn, borderX, 0, borderX, Me.Height - 2)
            Dim Idx As Integer
            ' Row lines are drawn for every visible row, including rows past the template's count,
            ' so the gutter lines match the day columns.
            For Idx = 0 To GridHeightRows - 1
                Dim Row As Integer = Idx + MyParentTbProv.GridTopIndex
                If Row < TemplateDay.Count Then
                    Dim oCell As SchProvDay.Cell = TemplateDay.Item(Row)
                    Dim sTime As String = Main.GetLongTimeFromMinutes(oCell.TimeBlockFr)
                    Dim timeMeasure As Integer = 4
                    Dim timeY As Integer = y + RowTimeTop
                    ' Times on the hour are bold and dark, other times regular and lighter. For
                    ' example, 540 is emphasised and 555 is not.
                    If oCell.TimeBlockFr Mod 60 = 0 Then
                        Using brushFont As New SolidBrush(Color.FromArgb(35, 70, 120))
                            e.Graphics.DrawString(sTime, Main.FN.FnArial8Bold, brushFont, timeMeasure, timeY)
                        End Using
                    Else
                        Using brushFont As New SolidBrush(Color.FromArgb(105, 120, 140))
                            e.Graphics.DrawString(sTime, Main.FN.FnCombo, brushFont, timeMeasure, timeY)
                        End Using
                    End If
                End If
                e.Graphics.DrawLine(pn, 0, y + GridRowHeight - 1, borderX, y + GridRowHeight - 1)
                y += GridRowHeight
            Next
        End Using
    End Sub

    Private Function ReFormatNote(ByVal Note As String) As String
        Dim i As Integer
        Dim currInd As Integer
        Dim prevInd As Integer = Nothing
        Dim slashN As String = vbCrLf
        Dim FormattedNote As String = ""
        Dim CurNoteLine As String
        Dim LineNum As Integer

        ' Notes shorter than 50 characters are padded with spaces to 51. For example, a
        ' 10-character note gets 41 spaces.
        If Note.Length < 50 Then
            For i = 50 To Note.Length Step -1
                Note &= " "
            Next
            FormattedNote &= Note
        Else
            LineNum = 0
            Dim HasNextLine As Boolean = Note.Substring(prevInd, Note.Length - prevInd).Contains(slashN)
            Do While HasNextLine
                LineNum += 1
                currInd = prevInd
                ' The + 2 steps past the CR LF pair, so each chunk taken below keeps its own line
                ' break.
                prevInd = Note.IndexOf(slashN, prevInd) + 2
                CurNoteLine = Note.Substring(currInd, prevInd - currInd)
                DivideString(FormattedNote, CurNoteLine, LineNum)
                HasNextLine = Not Note.Substring(prevInd, Note.Length - prevInd).IndexOf(slashN, prevInd) = -1
            Loop
            LineNum += 1
            CurNoteLine = Note.Substring(prevInd)
            DivideString(FormattedNote, CurNoteLine, LineNum)
            '
            If LineNum < 6 Then
                For i = LineNum To 6
                    FormattedNote &= slashN & "  "
                Next
            End If
        End If
        '
        Return FormattedNote
    End Function

    ''' <summary>
    ''' The patient band at the top of a row. Its width is floored at 1 so that very narrow columns
    ''' still give a valid rectangle.
    ''' </summary>
    Private Function GetPatientTextRect(ByVal X As Integer, ByVal Y As Integer, ByVal TextLeft As Integer, ByVal TextWidth As Integer) As Rectangle
        Return New Rectangle(X + TextLeft, Y + RowTextTop, Math.Max(1, TextWidth), RowPatientHeight)
    End Function

    ''' <summary>
    ''' The notes band under the patient band. Its top is RowNotesTop, one pixel below the patient
    ''' band.
    ''' </summary>
    Private Function GetNotesTextRect(ByVal X As Integer, ByVal Y As Integer, ByVal TextLeft As Integer, ByVal TextWidth As Integer) As Rectangle
        Return New Rectangle(X + TextLeft, Y + RowNotesTop, Math.Max(1, TextWidth), RowNotesHeight)
    End Function

    ''' <summary>
    ''' Wraps CurNoteLine at the last space within the first 50 characters and pads every output
    ''' line with spaces to 51 characters. LineNum counts each extra line produced.
    ''' </summary>
    Private Sub DivideString(ByRef FormattedNote As String, ByRef CurNoteLine As String, ByRef LineNum As Integer)
        Dim i As Integer
        Dim spaceInd As Integer
        Do While CurNoteLine.Length > 50
            LineNum += 1
            ' Searches backward from index 49. For example, in a 60-character line with its last
            ' early space at index 45, the first 45 characters are emitted and the remaining 14
            ' are carried to the next pass.
            For spaceInd = 49 To 0 Step -1
                If CurNoteLine.Substring(spaceInd, 1).Equals(" ") Then Exit For
            Next
            FormattedNote &= CurNoteLine.Substring(0, spaceInd)
            CurNoteLine = CurNoteLine.Substring(spaceInd + 1)
            ' Pads the cut line from spaceInd through 50, so 45 characters get 6 spaces and the
            ' line is 51 wide.
            For i = spaceInd To 50
                FormattedNote &= " "
            Next
            FormattedNote &= vbCrLf
        Loop
        FormattedNote &= CurNoteLine
        ' The last piece is padded to 51 characters as well.
        For i = CurNoteLine.Length To 50
            FormattedNote &= " "
        Next
    End Sub

    '
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim Idx As Integer
        ' Nothing is drawn, not even the background, until IsLoaded is set.
        If Not IsLoaded Then Exit Sub
        MyBase.OnPaint(e)
        '
        PaintBorder(e)
        ' All three layouts paint through PaintWeekOneColumn, one call per column, and then draw a
        ' bottom line that stops short of the scrollbar.
        Select Case Main.SchedulesView
            Case Main.SchTypes.Day
                For Idx = 0 To GridColsCount - 1
                    PaintWeekOneColumn(e, Idx)
                Next
                ' prov col footer line
                Using pn As New Pen(Color.FromArgb(214, 222, 232), 1)
                    e.Graphics.DrawLine(pn, 0, Me.Height - 1, Me.Width - ScrollV.Width - 2, Me.Height - 1)
                End Using

                Exit Sub
            Case Main.SchTypes.Providers
                For Idx = 0 To GridColsCount - 1
                    PaintWeekOneColumn(e, Idx)
                Next
                ' prov col footer line
                Using pn As New Pen(Color.FromArgb(214, 222, 232), 1)
                    e.Graphics.DrawLine(pn, 0, Me.Height - 1, Me.Width - ScrollV.Width - 2, Me.Height - 1)
                End Using
                Exit Sub
            Case Main.SchTypes.Week
                ' Week view paints the time gutter first, because the day columns start to its
                ' right.
                PaintWeekTimeColumn(e)
                For Idx = 0 To GridColsCount - 1
                    PaintWeekOneColumn(e, Idx)
                Next
                ' prov col footer line
                Using pn As New Pen(Color.FromArgb(214, 222, 232), 1)
                    e.Graphics.DrawLine(pn, 0, Me.Height - 1, Me.Width - ScrollV.Width - 2, Me.Height - 1)
                End Using
                Exit Sub
        End Select

        ' Reached only when SchedulesView is none of the three handled layouts.
        mse("Er609")
    End Sub

    ''' <summary>
    ''' Paints a single full-width column, with the time text on every row, the patient and notes
    ''' text on the first cell of each appointment, and selection by row alone.
    ''' </summary>
    Private Sub PaintOneDay(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lineColor As Color = Color.FromArgb(220, 228, 238)
        Dim brushText As New SolidBrush(Color.FromArgb(28, 50, 81))
        Dim brushNotes As New SolidBrush(Color.FromArgb(110, 125, 150))
        Dim pen As New Pen(lineColor, 1)
        Dim sf As New StringFormat
        Dim y As Integer = 0
        Dim x2 As Integer = GridColWidth
        Dim idx As Integer
        Dim row As Integer
        Dim sPatName As String
        Dim sNotes As String
        sf.Trimming = StringTrimming.EllipsisCharacter
        sf.FormatFlags = StringFormatFlags.NoWrap
        '
        For idx = 0 To GridHeightRows - 1
            e.Graphics.DrawLine(pen, 1, y, x2, y)
            '
            row = idx + MyParentTbProv.GridTopIndex
            ' Rows past this column's count are filled with the selection colour or the inactive
            ' border colour.
            If row < GridCol.Count Then
                GridCell = GridCol.Item(row)
                If GridCell.IsAssigned Then
                    If GridCell.PatLastName.Trim.Length > 0 Then
                        If GridCell.PatFirstName.Trim.Length > 0 Then
                            sPatName = GridCell.PatLastName.Trim & ", " & GridCell.PatFirstName.Trim
                            sNotes = GridCell.Notes.Trim
                        Else
                            sPatName = GridCell.PatLastName.Trim
                            sNotes = GridCell.Notes.Trim
                        End If
                    ElseIf GridCell.PatFirstName.Trim.Length > 0 Then
                        sPatName = GridCell.PatFirstName.Trim
                        sNotes = GridCell.Notes.Trim
                    Else
                        sPatName = "???"
                        sNotes = GridCell.Notes.Trim
                    End If
                Else
                    sPatName = ""
                    sNotes = ""
                End If
                ' The telehealth marker is added to assigned and free cells alike, so a free
                ' telehealth cell would get "TH" as its text.
                sPatName = GetSchedulePatientDisplay(GridCell, sPatName)

                ' Selection wins over every other state, followed by assigned, break, typed free
                ' slot and plain free slot.
                If row = MyParentTbProv.GridSelectedIndex Then
                    e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, 1, y + 1, GridColWidth, GridRowHeight - 1)
                    e.Graphics.DrawString(GridCell.LsTime, Main.FN.FnCombo, SystemBrushes.ActiveCaptionText, GridFlTimeLeft, y + RowTimeTop)
                    If GridCell.IsFirstPatientCell Then
                        Dim patientRect As Rectangle = GetPatientTextRect(0, y, GridFlPatientLeft, GridColWidth - GridFlPatientLeft - 4)
                        e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, _
                                              SystemBrushes.ActiveCaptionText, patientRect, sf)
                        If sNotes.Length > 0 Then
                            Dim notesRect As Rectangle = GetNotesTextRect(0, y, GridFlPatientLeft, GridColWidth - GridFlPatientLeft - 13)
                            e.Graphics.DrawString(sNotes, Main.FN.FnCombo, _
                                                  SystemBrushes.ActiveCaptionText, notesRect, sf)
                        End If
                    End If
                ElseIf GridCell.IsAssigned Then
                    If GridCell.IsVisited Then
                        e.Graphics.FillRectangle(Brushes.LightPink, 1, y + 1, GridColWidth, GridRowHeight - 1)
                        e.Graphics.DrawString(GridCell.LsTime, Main.FN.FnCombo, SystemBrushes.ControlText, GridFlTimeLeft, y + RowTimeTop)
                        If GridCell.IsFirstPatientCell Then
                            Dim patientRect As Rectangle = GetPatientTextRect(0, y, GridFlPatientLeft, GridColWidth - GridFlPatientLeft - 4)
                            e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, _
                                                  brushText, patientRect, sf)
                            If sNotes.Length > 0 Then
                                Dim notesRect As Rectangle = GetNotesTextRect(0, y, GridFlPatientLeft, GridColWidth - GridFlPatientLeft - 13)
                                e.Graphics.DrawString(sNotes, Main.FN.FnCombo, _
                                                      brushNotes, notesRect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.FillRectangle(Main.GetSchedColor(GridCell.IdColor), 1, y + 1, GridColWidth, GridRowHeight - 1)
                        e.Graphics.DrawString(GridCell.LsTime, Main.FN.FnCombo, SystemBrushes.ControlText, GridFlTimeLeft, y + RowTimeTop)
                        If GridCell.IsFirstPatientCell Then
                            Dim patientRect As Rectangle = GetPatientTextRect(0, y, GridFlPatientLeft, GridColWidth - GridFlPatientLeft - 4)
                            e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, _
                                                  brushText, patientRect, sf)
                            If sNotes.Length > 0 Then
                                Dim notesRect As Rectangle = GetNotesTextRect(0, y, GridFlPatientLeft, GridColWidth - GridFlPatientLeft - 13)
                                e.Graphics.DrawString(sNotes, Main.FN.FnCombo, _
                                                      brushNotes, notesRect, sf)
                            End If
                        End If
                    End If

                ElseIf GridCell.IsBreak Then
                    e.Graphics.FillRectangle(Main.GetSchedColor(Main.SH.BreakColor), 1, y + 1, GridColWidth, GridRowHeight - 1)
                    e.Graphics.DrawString(GridCell.LsTime, Main.FN.FnCombo, SystemBrushes.ControlText, GridFlTimeLeft, y + RowTimeTop)
                ElseIf HasTypedEmptySlot(GridCell) Then
                    Using br As New SolidBrush(GetSlotTypeFillColor(GridCell))
                        e.Graphics.FillRectangle(br, 1, y + 1, GridColWidth, GridRowHeight - 1)
                    End Using
                    e.Graphics.DrawString(GridCell.LsTime, Main.FN.FnCombo, Brushes.Black, GridFlTimeLeft, y + RowTimeTop)
                Else
                    Using br As New SolidBrush(GetEmptySlotFillColor())
                        e.Graphics.FillRectangle(br, 1, y + 1, GridColWidth, GridRowHeight - 1)
                    End Using
                    e.Graphics.DrawString(GridCell.LsTime, Main.FN.FnCombo, Brushes.Black, GridFlTimeLeft, y + RowTimeTop)
                End If
                ' The notes badge is drawn at the column's right edge for assigned cells that have
                ' non-blank Details.
                If GridCell.IsAssigned And GridCell.Details.Trim.Length > 0 Then PaintDetailsBadge(e, x2, y)
            ElseIf row = MyParentTbProv.GridSelectedIndex Then
                e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, 1, y + 1, GridColWidth, GridRowHeight - 1)
            Else
                e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 1, y + 1, GridColWidth, GridRowHeight - 1)
            End If

            y += GridRowHeight
        Next
        '
        e.Graphics.DrawLine(pen, GridColWidth, 0, GridColWidth, Me.Height - 2)
        e.Graphics.DrawLine(pen, 0, Me.Height - 1, GridColWidth, Me.Height - 1)
        '
        sf.Dispose()
        brushNotes.Dispose()
        brushText.Dispose()
        pen.Dispose()
        '
    End Sub

    '
    Private Sub PaintWeekOneColumn(ByVal e As PaintEventArgs, ByVal Index As Integer)
        '
        Dim x As Integer
        ' x and x2 are the column's left and right edges. y starts below the header and advances
        ' one row height per painted row.
        Dim x2 As Integer
        Dim y As Integer
        Dim idx As Integer
        Dim row As Integer
        Dim sPatName As String
        Dim sNotes As String
        ' Only the first column outside week view gets slot times and the GridFl offsets. Other
        ' provider columns and every week column print the patient text from 4 pixels.
        Dim IsDayView As Boolean = (Index = 0 AndAlso Not Main.SchedulesView = Main.SchTypes.Week)
        Dim lineColor As Color = Color.FromArgb(228, 235, 244)
        Dim brushText As New SolidBrush(Color.FromArgb(28, 50, 81))
        Dim brushNotes As New SolidBrush(Color.FromArgb(110, 125, 150))
        Dim pen As New Pen(lineColor, 1)
        Dim currentTimePen As New Pen(Color.FromArgb(215, 81, 81), 2)
        Dim rowBackBrush As New SolidBrush(Color.FromArgb(252, 253, 255))
        Dim rowAltBrush As New SolidBrush(Color.FromArgb(247, 250, 254))
        ' Text widths are floored at 20 pixels, so narrow week or provider columns still show an
        ' ellipsis instead of nothing.
        Dim patientTextLeft As Integer = If(IsDayView, GridFlPatientLeft, 4)
        Dim patientTextWidth As Integer = Math.Max(20, GridColWidth - patientTextLeft - 4)
        Dim notesTextWidth As Integer = Math.Max(20, GridColWidth - patientTextLeft - 13)
        Dim sf As New StringFormat
        sf.Trimming = StringTrimming.EllipsisCharacter
        sf.FormatFlags = StringFormatFlags.NoWrap
        y = GetColumnHeaderHeight()
        ' For example, in week view with a 59-pixel offset and 103-pixel columns, column 2 spans x
        ' 265 to 368.
        x = GetScheduleLeftOffset() + GridColWidth * Index
        x2 = GridColWidth * (Index + 1)
        x2 += GetScheduleLeftOffset()
        '
        Dim GridDayColumn As SchProvDay = GetColumnDay(Index)

        ' The header is painted before the data check, so a column without data still gets its
        ' header.
        Select Case Main.SchedulesView
            Case Main.SchTypes.Day, Main.SchTypes.Providers
                PaintProviderHeader(e, Index, x, x2)
            Case Main.SchTypes.Week
                PaintWeekHeader(e, Index, x, x2)
            Case Else
                mse("Er610")
        End Select
        '
        If GridDayColumn Is Nothing Then
            ' A column without data is left blank below the header. The resources are disposed
            ' here because this exit skips the disposals at the end.
            sf.Dispose()
            brushNotes.Dispose()
            rowBackBrush.Dispose()
            rowAltBrush.Dispose()
            currentTimePen.Dispose()
            brushText.Dispose()
            pen.Dispose()
            Exit Sub
        End If
        ' After the loop GridCol is left on this column and GridCell on its last painted row. That
        ' is why these fields cannot be trusted as the selection.
        GridCol = GridDayColumn
        '
        For idx = 0 To GridHeightRows - 1
            e.Graphics.DrawLine(pen, x, y, x2, y)
            '
            row = idx + MyParentTbProv.GridTopIndex
            ' Rows past this column's count but within DataRowsMaxCount are filled as empty
            ' stripes or as the selection.
            If row < GridCol.Count Then
                GridCell = GridCol.Item(row)
                ' Builds "Last, First", or whichever part is present, or "???" when both are
                ' blank. Notes are taken only for assigned cells.
                If GridCell.IsAssigned Then
                    If GridCell.PatLastName.Trim.Length > 0 Then
                        If GridCell.PatFirstName.Trim.Length > 0 Then
                            sPatName = GridCell.PatLastName.Trim & ", " & GridCell.PatFirstName.Trim
                            sNotes = GridCell.Notes.Trim
                        Else
                            sPatName = GridCell.PatLastName.Trim
                            sNotes = GridCell.Notes.Trim
                        End If
                    ElseIf GridCell.PatFirstName.Trim.Length > 0 Then
                        sPatName = GridCell.PatFirstName.Trim
                        sNotes = GridCell.Notes.Trim
                    Else
                        sPatName = "???"
                        sNotes = GridCell.Notes.Trim
                    End If
                Else
                    sPatName = ""
                    sNotes = ""
                End If
                sPatName = GetSchedulePatientDisplay(GridCell, sPatName)

                ' Selection needs both the row and the column to match, because every column
                ' shares one selected row index.
                If (row = MyParentTbProv.GridSelectedIndex And Index = MyParentTbProv.GridSelectedColumn) Then
                    e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, x, y + 1, GridColWidth, GridRowHeight - 1)
                    If IsDayView Then PaintSlotTime(e, GridCell, x, y, True)
                    ' Text is drawn only on cells flagged IsFirstPatientCell. The other cells of
                    ' the appointment get just the fill.
                    If GridCell.IsFirstPatientCell Then
                        Dim patientRect As Rectangle = GetPatientTextRect(x, y, patientTextLeft, patientTextWidth)
                        e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, _
                                              SystemBrushes.ActiveCaptionText, patientRect, sf)
                        If sNotes.Length > 0 Then
                            Dim notesRect As Rectangle = GetNotesTextRect(x, y, patientTextLeft, notesTextWidth)
                            e.Graphics.DrawString(sNotes, Main.FN.FnCombo, _
                                                  SystemBrushes.ActiveCaptionText, notesRect, sf)
                        End If
                    End If
                ElseIf GridCell.IsAssigned Then
                    If GridCell.IsVisited Then
                        Dim visitedFill As Color = Color.LightPink
                        e.Graphics.FillRectangle(Brushes.LightPink, x, y + 1, GridColWidth, GridRowHeight - 1)
                        ' A white wash with alpha 40 lightens the appointment colour so the dark
                        ' text stays readable.
                        Using br As New SolidBrush(Color.FromArgb(40, 255, 255, 255))
                            e.Graphics.FillRectangle(br, x, y + 1, GridColWidth, GridRowHeight - 1)
                        End Using
                        If IsDayView Then PaintSlotTime(e, GridCell, x, y, False, visitedFill)
                        If GridCell.IsFirstPatientCell Then
                            Dim patientRect As Rectangle = GetPatientTextRect(x, y, patientTextLeft, patientTextWidth)
                            e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, _
                                                  brushText, patientRect, sf)
                            If sNotes.Length > 0 Then
                                Dim notesRect As Rectangle = GetNotesTextRect(x, y, patientTextLeft, notesTextWidth)
                                e.Graphics.DrawString(sNotes, Main.FN.FnCombo, _
                                                      brushNotes, notesRect, sf)
                            End If
                        End If
                    Else
                        ' GetSchedFillColor gives the Color used to choose a readable time colour,
                        ' while Main.GetSchedColor supplies the brush that paints the cell.
                        Dim visitFill As Color = GetSchedFillColor(GridCell.IdColor)
                        e.Graphics.FillRectangle(Main.GetSchedColor(GridCell.IdColor), x, y + 1, GridColWidth, GridRowHeight - 1)
                        Using br As New SolidBrush(Color.FromArgb(40, 255, 255, 255))
                            e.Graphics.FillRectangle(br, x, y + 1, GridColWidth, GridRowHeight - 1)
                        End Using
                        If IsDayView Then PaintSlotTime(e, GridCell, x, y, False, visitFill)
                        If GridCell.IsFirstPatientCell Then
                            Dim patientRect As Rectangle = GetPatientTextRect(x, y, patientTextLeft, patientTextWidth)
                            e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, _
                                                  brushText, patientRect, sf)
                            If sNotes.Length > 0 Then
                                Dim notesRect As Rectangle = GetNotesTextRect(x, y, patientTextLeft, notesTextWidth)
                                e.Graphics.DrawString(sNotes, Main.FN.FnCombo, _
                                                      brushNotes, notesRect, sf)
                            End If
                        End If
                    End If

                ElseIf GridCell.IsBreak Then
                    ' Break cells get the break colour from Main.SH and, in the first column, a
                    ' contrasting time.
                    Dim breakFill As Color = GetSchedFillColor(Main.SH.BreakColor)
                    e.Graphics.FillRectangle(Main.GetSchedColor(Main.SH.BreakColor), x, y + 1, GridColWidth, GridRowHeight - 1)
                    If IsDayView Then PaintSlotTime(e, GridCell, x, y, False, breakFill)
                    ' sPatName is blank here unless the telehealth marker was added, because names
                    ' are built only for assigned cells.
                    e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, brushText, x + GridFlPatientLeft, y + RowTextTop)
                ElseIf HasTypedEmptySlot(GridCell) Then
                    Dim emptyFill As Color = GetSlotTypeFillColor(GridCell)
                    Using br As New SolidBrush(emptyFill)
                        e.Graphics.FillRectangle(br, x, y + 1, GridColWidth, GridRowHeight - 1)
                    End Using
                    If IsDayView Then PaintSlotTime(e, GridCell, x, y, False, emptyFill)
                    e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, brushText, x + GridFlPatientLeft, y + RowTextTop)
                Else
                    ' Stripes follow the absolute row index, so they stay attached to the rows
                    ' when the grid scrolls.
                    e.Graphics.FillRectangle(If(row Mod 2 = 0, rowBackBrush, rowAltBrush), x, y + 1, GridColWidth, GridRowHeight - 1)
                    If IsDayView Then PaintSlotTime(e, GridCell, x, y, False)
                    e.Graphics.DrawString(sPatName, Main.FN.FnArial8Bold, brushText, x + GridFlPatientLeft, y + RowTextTop)
                End If
                ' The badge sits at this column's right edge, x2, in the row's bottom-right
                ' corner.
                If GridCell.IsAssigned And GridCell.Details.Trim.Length > 0 Then PaintDetailsBadge(e, x2, y)
            ElseIf row = MyParentTbProv.GridSelectedIndex And Index = MyParentTbProv.GridSelectedColumn Then
                ' The selection highlight is still drawn on rows this column does not have.
                e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, x, y + 1, GridColWidth, GridRowHeight - 1)
            Else
                e.Graphics.FillRectangle(If(row Mod 2 = 0, rowBackBrush, rowAltBrush), x, y + 1, GridColWidth, GridRowHeight - 1)
            End If
            y += GridRowHeight
        Next

        ' The red current-time line is drawn only in week and providers views, only in the column
        ' whose date is today, and only when a row is scrolled into view.
        If ((Main.SchedulesView = Main.SchTypes.Week) Or (Main.SchedulesView = Main.SchTypes.Providers)) AndAlso _
            GridCol.Count > MyParentTbProv.GridTopIndex AndAlso _
            GridDays(Index).Day.DayDate.Date = Date.Today Then
            ' The line's position is measured from the start time of the first visible row.
            Dim firstMinutes As Integer = GridCol(MyParentTbProv.GridTopIndex).TimeFr
            Dim currentMinutes As Integer = Now.Hour * 60 + Now.Minute
            Dim y0 As Integer = GetColumnHeaderHeight()
            ' For example, with the first visible row at 480, now 10:15 (615) and 15-minute blocks
            ' of 28 pixels, the line is (135 / 15) × 28 = 252 pixels below the header.
            Dim currentY As Integer = y0 + CInt((currentMinutes - firstMinutes) / Main.SH.TimeBlockMinutes * GridRowHeight)
            ' Times before the first visible row or after the last one are not drawn.
            If currentY >= y0 AndAlso currentY <= y0 + GridHeightRows * GridRowHeight Then
                e.Graphics.DrawLine(currentTimePen, x, currentY, x2, currentY)
            End If
        End If

        ' Both vertical edges are drawn for every column, so the shared edges between columns are
        ' drawn twice.
        e.Graphics.DrawLine(pen, x, 0, x, Me.Height - 2)
        e.Graphics.DrawLine(pen, x2, 0, x2, Me.Height - 2)
        '
        sf.Dispose()
        brushNotes.Dispose()
        rowBackBrush.Dispose()
        rowAltBrush.Dispose()
        currentTimePen.Dispose()
        brushText.Dispose()
        pen.Dispose()
        '
    End Sub

    ''' <summary>
    ''' Paints the provider header: a coloured circle with an initial, the code (or the name) on the
    ''' first line and the name on the second.
    ''' </summary>
    Private Sub PaintProviderHeader(ByVal e As PaintEventArgs, ByVal Index As Integer, ByVal X As Integer, ByVal X2 As Integer)
        Dim GridDayColumn As SchProvDay = GetColumnDay(Index)
        If GridDayColumn Is Nothing Then Return
        Dim provIndex As Integer = GridDayColumn.ProvIndex
        ' An out-of-range provider index leaves the header completely unpainted.
        If Main.SH.Providers Is Nothing OrElse provIndex < 0 OrElse provIndex >= Main.SH.Providers.Count Then Return
        Dim provCode As String = Main.SH.Providers(provIndex).Code
        Dim provName As String = Main.SH.Providers(provIndex).Name
        Dim headerHeight As Integer = GetColumnHeaderHeight()
        Dim headerRect As New Rectangle(X, 0, X2 - X, headerHeight)
        Dim textFormat As New StringFormat()
        textFormat.Alignment = StringAlignment.Near
        textFormat.LineAlignment = StringAlignment.Center
        textFormat.Trimming = StringTrimming.EllipsisCharacter

        Using br As New SolidBrush(Color.FromArgb(245, 249, 254))
            e.Graphics.FillRectangle(br, headerRect)
        End Using

        Dim avatarSize As Integer = 18
        Dim avatarLeft As Integer = X + 7
        ' Centers the 18-pixel circle vertically in the 40-pixel header, at a top of 11.
        Dim avatarTop As Integer = CInt((headerHeight - avatarSize) / 2)
        ' The circle's colour depends on the column position, not on the provider.
        Using br As New SolidBrush(GetProviderAvatarColor(Index))
            e.Graphics.FillEllipse(br, avatarLeft, avatarTop, avatarSize, avatarSize)
        End Using
        Using br As New SolidBrush(Color.White)
            Dim avatarRect As New Rectangle(avatarLeft, avatarTop + 2, avatarSize, avatarSize - 4)
            e.Graphics.DrawString(GetProviderInitial(provCode, provName), Main.FN.FnArial8Bold, br, avatarRect, textFormat)
        End Using

        Dim textLeft As Integer = avatarLeft + avatarSize + 5
        Dim textWidth As Integer = X2 - textLeft - 4
        ' In a column too narrow for text only the circle is drawn, and the header's bottom line
        ' is skipped too.
        If textWidth <= 8 Then
            textFormat.Dispose()
            Return
        End If

        Using br As New SolidBrush(Color.FromArgb(25, 65, 120))
            Dim codeRect As New Rectangle(textLeft, headerRect.Top + 5, textWidth, 14)
            ' The code is preferred for the first line. With a blank code the name shows on both
            ' lines.
            e.Graphics.DrawString(If(provCode.Trim.Length > 0, provCode.Trim, provName.Trim), Main.FN.FnArial8Bold, br, codeRect, textFormat)
        End Using

        If provName.Trim.Length > 0 Then
            Using br As New SolidBrush(Color.FromArgb(100, 115, 135))
                Dim nameRect As New Rectangle(textLeft, headerRect.Top + 22, textWidth, 13)
                e.Graphics.DrawString(provName.Trim, Main.FN.FnCombo, br, nameRect, textFormat)
            End Using
        End If

        Using pn As New Pen(Color.FromArgb(214, 222, 232), 1)
            e.Graphics.DrawLine(pn, X, headerHeight - 1, X2, headerHeight - 1)
        End Using
        textFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the column's day from GridDays. Without GridDays, day view falls back to GridCol and
    ''' the other views get Nothing.
    ''' </summary>
    Private Function GetColumnDay(ByVal Index As Integer) As SchProvDay
        If Not GridDays Is Nothing AndAlso Index >= 0 AndAlso Index < GridDays.Count AndAlso Not GridDays(Index) Is Nothing Then
            Return GridDays(Index).Day
        ElseIf Main.SchedulesView = Main.SchTypes.Day Then
            ' In day view GridCol is whatever the last paint or hit-test left, which after the
            ' single-column SetData is that column.
            Return GridCol
        End If
        Return Nothing
    End Function

    Private Function TrySelectGridCell(ByVal nRow As Integer, ByVal nCol As Integer, Optional ByVal bSelect As Boolean = True) As Boolean
        ' The column, the visible row and the row within that column are all checked before the
        ' selection changes. It returns False if the column has no cell object at that row. With
        ' bSelect False (hovering) only GridCol and GridCell are set; the selection stays.
        If nCol < 0 OrElse nCol >= GridColsCount Then Return False
        If nRow < 0 Then Return False
        Dim rowIndex As Integer = nRow + MyParentTbProv.GridTopIndex
        If rowIndex < 0 OrElse rowIndex >= DataRowsMaxCount Then Return False
        Dim dayColumn As SchProvDay = GetColumnDay(nCol)
        If dayColumn Is Nothing OrElse rowIndex >= dayColumn.Count Then Return False
        If bSelect Then
            MyParentTbProv.GridSelectedIndex = rowIndex
            MyParentTbProv.GridSelectedColumn = nCol
        End If
        GridCol = dayColumn
        GridCell = dayColumn.Item(rowIndex)
        ' Returning False for a Nothing cell happens after the selection, GridCol and GridCell
        ' have already been updated.
        Return Not GridCell Is Nothing
    End Function

    ''' <summary>
    ''' Paints one week day header, with the weekday name over the date, and a tinted background and
    ''' darker text when the date is today.
    ''' </summary>
    Private Sub PaintWeekHeader(ByVal e As PaintEventArgs, ByVal Index As Integer, ByVal X As Integer, ByVal X2 As Integer)
        ' Indexes GridDays directly, so week view needs the first SetData overload with at least
        ' Index + 1 days.
        Dim col As Date = GridDays(Index).Day.DayDate
        Dim isToday As Boolean = col.Date = Date.Today
        Dim headerRect As New Rectangle(X + 1, 1, X2 - X - 1, GetColumnHeaderHeight() - 2)
        Dim textFormat As New StringFormat()
        textFormat.Alignment = StringAlignment.Center
        textFormat.LineAlignment = StringAlignment.Near

        Using br As New SolidBrush(If(isToday, Color.FromArgb(225, 235, 248), Color.FromArgb(245, 248, 252)))
            e.Graphics.FillRectangle(br, headerRect)
        End Using

        Using br As New SolidBrush(If(isToday, Color.FromArgb(26, 95, 168), Color.FromArgb(80, 100, 130)))
            Dim dayRect As New Rectangle(headerRect.Left, headerRect.Top + 1, headerRect.Width, WeekHeaderDayHeight)
            ' "dddd" and "M/d" follow the current culture. The two lines are placed by
            ' WeekHeaderDayHeight and WeekHeaderDateTop from EnsureRowMetrics.
            e.Graphics.DrawString(col.ToString("dddd"), Main.FN.FnArial8Bold, br, dayRect, textFormat)
            Dim dateRect As New Rectangle(headerRect.Left, headerRect.Top + WeekHeaderDateTop, headerRect.Width, headerRect.Height - WeekHeaderDateTop)
            e.Graphics.DrawString(col.ToString("M/d"), Main.FN.FnCombo, br, dateRect, textFormat)
        End Using
        Using pn As New Pen(Color.FromArgb(214, 222, 232), 1)
            e.Graphics.DrawLine(pn, X, GetColumnHeaderHeight() - 1, X2, GetColumnHeaderHeight() - 1)
        End Using
        textFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a cell's time in one of three styles: caption text when selected, contrasting outlined
    ''' text on a coloured fill, or hour and other-time styles on plain rows.
    ''' </summary>
    Private Sub PaintSlotTime(ByVal e As PaintEventArgs, ByVal Cell As SchProvDay.Cell, ByVal X As Integer, ByVal Y As Integer, ByVal IsSelected As Boolean, Optional ByVal FillColor As Color = Nothing)
        If IsSelected Then
            e.Graphics.DrawString(Cell.LsTime, Main.FN.FnCombo, SystemBrushes.ActiveCaptionText, X + GridFlTimeLeft, Y + RowTimeTop)
            Return
        End If
        ' Leaving out FillColor passes Nothing, which for the Color structure is Color.Empty, so
        ' this branch runs only when a fill was given.
        If Not FillColor.IsEmpty Then
            DrawReadableSlotTime(e.Graphics, Cell.LsTime, X + GridFlTimeLeft, Y + RowTimeTop, FillColor)
            Return
        End If
        ' On plain rows the full hours are bold and dark, for example 600, while the other times
        ' are lighter.
        If Cell.TimeFr Mod 60 = 0 Then
            Using br As New SolidBrush(Color.FromArgb(60, 95, 150))
                e.Graphics.DrawString(Cell.LsTime, Main.FN.FnArial8Bold, br, X + GridFlTimeLeft, Y + RowTimeTop)
            End Using
        Else
            Using br As New SolidBrush(Color.FromArgb(152, 163, 176))
                e.Graphics.DrawString(Cell.LsTime, Main.FN.FnCombo, br, X + GridFlTimeLeft, Y + RowTimeTop)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Keeps the time readable on any fill by drawing a one-pixel halo in four directions before
    ''' drawing the text itself.
    ''' </summary>
    Private Sub DrawReadableSlotTime(ByVal gr As Graphics, ByVal sText As String, ByVal x As Integer, ByVal y As Integer, ByVal fillColor As Color)
        Dim timeColor As Color = GetReadableTimeTextColor(fillColor)
        ' White text gets a translucent dark halo, and dark text gets a translucent light halo.
        Dim outlineColor As Color = If(timeColor = Color.White, Color.FromArgb(160, 0, 0, 0), Color.FromArgb(190, 255, 255, 255))
        Using ob As New SolidBrush(outlineColor)
            gr.DrawString(sText, Main.FN.FnArial8Bold, ob, x - 1, y)
            gr.DrawString(sText, Main.FN.FnArial8Bold, ob, x + 1, y)
            gr.DrawString(sText, Main.FN.FnArial8Bold, ob, x, y - 1)
            gr.DrawString(sText, Main.FN.FnArial8Bold, ob, x, y + 1)
        End Using
        Using br As New SolidBrush(timeColor)
            gr.DrawString(sText, Main.FN.FnArial8Bold, br, x, y)
        End Using
    End Sub

    ''' <summary>
    ''' Uses the Rec. 601 luma weights. LightPink (255, 182, 193) gives 205, which is 140 or more,
    ''' so the text is dark navy. A dark blue (0, 0, 128) gives 15, so the text is white.
    ''' </summary>
    Private Function GetReadableTimeTextColor(ByVal FillColor As Color) As Color
        Dim luminance As Integer = CInt(0.299 * FillColor.R + 0.587 * FillColor.G + 0.114 * FillColor.B)
        If luminance < 140 Then
            Return Color.White
        End If
        Return Color.FromArgb(20, 45, 80)
    End Function

    ''' <summary>
    ''' Maps colour ids 2001 to 2013 to Color2 to Color14 of Main.SH. Any other id, including 0,
    ''' gives Color1.
    ''' </summary>
    Private Function GetSchedFillColor(ByVal IdColor As Integer) As Color
        Select Case IdColor
            Case 2001 : Return Main.SH.Color2.Color
            Case 2002 : Return Main.SH.Color3.Color
            Case 2003 : Return Main.SH.Color4.Color
            Case 2004 : Return Main.SH.Color5.Color
            Case 2005 : Return Main.SH.Color6.Color
            Case 2006 : Return Main.SH.Color7.Color
            Case 2007 : Return Main.SH.Color8.Color
            Case 2008 : Return Main.SH.Color9.Color
            Case 2009 : Return Main.SH.Color10.Color
            Case 2010 : Return Main.SH.Color11.Color
            Case 2011 : Return Main.SH.Color12.Color
            Case 2012 : Return Main.SH.Color13.Color
            Case 2013 : Return Main.SH.Color14.Color
            Case Else : Return Main.SH.Color1.Color
        End Select
    End Function

    ''' <summary>
    ''' Draws a one-pixel accent line just left of the patient text offset, over the full row
    ''' height.
    ''' </summary>
    Private Sub PaintAppointmentCard(ByVal e As PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal accentColor As Color)
        Using pn As New Pen(accentColor, 1)
            e.Graphics.DrawLine(pn, X + GridFlPatientLeft - 1, Y + 1, X + GridFlPatientLeft - 1, Y + GridRowHeight - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a 9×12 note icon with a folded top-right corner, one pixel up from the row's bottom
    ''' and two pixels left of the column edge.
    ''' </summary>
    Private Sub PaintDetailsBadge(ByVal e As PaintEventArgs, ByVal X2 As Integer, ByVal Y As Integer)
        Dim badgeWidth As Integer = 9
        Dim badgeHeight As Integer = 12
        ' For example, with x2 368, a row top of 68 and a 28-pixel row, the badge starts at (357,
        ' 83).
        Dim badgeX As Integer = X2 - badgeWidth - 2
        Dim badgeY As Integer = Y + GridRowHeight - badgeHeight - 1
        Dim foldSize As Integer = 3
        ' Five points: the corner at (badgeX + 6, badgeY) and the point 3 pixels down the right
        ' side form the fold.
        Dim points() As Point = New Point() { _
            New Point(badgeX, badgeY), _
            New Point(badgeX + badgeWidth - foldSize, badgeY), _
            New Point(badgeX + badgeWidth, badgeY + foldSize), _
            New Point(badgeX + badgeWidth, badgeY + badgeHeight), _
            New Point(badgeX, badgeY + badgeHeight)}

        Using br As New SolidBrush(Color.FromArgb(210, 225, 245))
            e.Graphics.FillPolygon(br, points)
        End Using
        Using pn As New Pen(Color.FromArgb(140, 165, 200), 1)
            e.Graphics.DrawPolygon(pn, points)
            e.Graphics.DrawLine(pn, badgeX + badgeWidth - foldSize, badgeY, badgeX + badgeWidth - foldSize, badgeY + foldSize)
            e.Graphics.DrawLine(pn, badgeX + badgeWidth - foldSize, badgeY + foldSize, badgeX + badgeWidth, badgeY + foldSize)
            ' Three text-like strokes 2 pixels apart, with the last one shorter.
            e.Graphics.DrawLine(pn, badgeX + 2, badgeY + foldSize + 2, badgeX + badgeWidth - 2, badgeY + foldSize + 2)
            e.Graphics.DrawLine(pn, badgeX + 2, badgeY + foldSize + 4, badgeX + badgeWidth - 2, badgeY + foldSize + 4)
            e.Graphics.DrawLine(pn, badgeX + 2, badgeY + foldSize + 6, badgeX + badgeWidth - 4, badgeY + foldSize + 6)
        End Using
    End Sub

    '
    Public Function GetColumnHeaderHeight() As Integer
        ' Day and providers headers have a fixed height of 40. Week view uses the measured
        ' WeekHeaderHeight.
        If Main.SchedulesView = Main.SchTypes.Day OrElse Main.SchedulesView = Main.SchTypes.Providers Then Return 40
        Return WeekHeaderHeight
    End Function

    ''' <summary>
    ''' Takes the first letter of the trimmed code, upper-cased, or else of the name, or "?" when
    ''' both are blank.
    ''' </summary>
    Private Function GetProviderInitial(ByVal Code As String, ByVal ProviderName As String) As String
        If Code.Trim.Length > 0 Then Return Code.Trim.Substring(0, 1).ToUpper
        If ProviderName.Trim.Length > 0 Then Return ProviderName.Trim.Substring(0, 1).ToUpper
        Return "?"
    End Function

    ''' <summary>
    ''' Cycles four colours by column index. For example, columns 1 and 5 share the second colour.
    ''' </summary>
    Private Function GetProviderAvatarColor(ByVal Index As Integer) As Color
        Select Case Index Mod 4
            Case 0 : Return Color.FromArgb(26, 95, 168)
            Case 1 : Return Color.FromArgb(42, 145, 102)
            Case 2 : Return Color.FromArgb(153, 92, 0)
            Case Else : Return Color.FromArgb(91, 86, 180)
        End Select
    End Function

    ''' <summary>
    ''' Drawn at Width - 1 and Height - 1 so the right and bottom edges fall inside the client area.
    ''' </summary>
    Private Sub PaintBorder(ByVal e As PaintEventArgs)
        Using pn As New Pen(Color.FromArgb(214, 222, 232), 1)
            e.Graphics.DrawRectangle(pn, 0, 0, Me.Width - 1, Me.Height - 1)
        End Using
    End Sub

    '
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Reads the current cursor position instead of event arguments. The three view branches
        ' select the clicked row and column the same way.
        Dim ptMouseCurr As Point
        Dim idx As Integer
        Dim Index As Integer
        '
        ptMouseCurr = PointToClient(Control.MousePosition)
        '
        Select Case Main.SchedulesView
            Case Main.SchTypes.Day
                Index = GetMouseColumn(ptMouseCurr.X)
                ' Int floors, so clicks in the header give -1 and are ignored by the check below.
                idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
                '
                If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                    ' Selects any row within DataRowsMaxCount, even where the clicked column holds
                    ' fewer rows. Painting then highlights an empty row.
                    If idx > -1 And idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                        MyParentTbProv.GridSelectedIndex = idx + MyParentTbProv.GridTopIndex
                        MyParentTbProv.GridSelectedColumn = Index
                        Me.Invalidate()
                        Exit Sub
                    End If
                End If
            Case Main.SchTypes.Providers
                Index = GetMouseColumn(ptMouseCurr.X)
                idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
                '
                If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                    If idx > -1 And idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                        MyParentTbProv.GridSelectedIndex = idx + MyParentTbProv.GridTopIndex
                        MyParentTbProv.GridSelectedColumn = Index
                        Me.Invalidate()
                        Exit Sub
                    End If
                End If
            Case Main.SchTypes.Week
                Index = GetMouseColumn(ptMouseCurr.X)
                idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
                '
                If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                    If idx > -1 And idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                        MyParentTbProv.GridSelectedIndex = idx + MyParentTbProv.GridTopIndex
                        MyParentTbProv.GridSelectedColumn = Index
                        Me.Invalidate()
                        Exit Sub
                    End If
                End If
            Case Else
                mse("Er609")
        End Select
    End Sub

    ''' <summary>
    ''' A right button opens the slot-type menu and nothing else. Other buttons select the cell and
    ''' may start a drag.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ShowSlotTypeContextMenu(e.Location)
            Return
        End If

        ' Each view runs the same hit-test and selection. A cell with Id > 0 arms a drag, and the
        ' drop is handled only in week and day views.
        If Main.SchedulesView = Main.SchTypes.Providers Then
            Dim IdxColumn As Integer
            Dim Idx As Integer
            Dim ptMouseCurr As Point = PointToClient(Control.MousePosition)
            '
            IdxColumn = GetMouseColumn(ptMouseCurr.X)
            Idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
            '
            If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                If Idx > -1 And Idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                    Try
                        ' An invalid target leaves without repainting.
                        If Not TrySelectGridCell(Idx, IdxColumn) Then Exit Sub
                        CellId = GridCell.Id
                        If CellId > 0 Then
                            ' The untrimmed "Last, First" text is shown while dragging and in the
                            ' drop success message.
                            CellPatName = GridCell.PatLastName & ", " & GridCell.PatFirstName
                            MousePressed = True
                        End If
                    Catch ex As Exception
                    End Try
                    ' Repaints to show the new selection.
                    Me.Invalidate()
                End If
            End If
        End If

        If Main.SchedulesView = Main.SchTypes.Week Then
            Dim IdxColumn As Integer
            Dim Idx As Integer
            Dim ptMouseCurr As Point = PointToClient(Control.MousePosition)
            '
            IdxColumn = GetMouseColumn(ptMouseCurr.X)
            Idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
            '
            If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                If Idx > -1 And Idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                    Try
                        If Not TrySelectGridCell(Idx, IdxColumn) Then Exit Sub
                        CellId = GridCell.Id
                        If CellId > 0 Then
                            CellPatName = GridCell.PatLastName & ", " & GridCell.PatFirstName
                            MousePressed = True
                        End If
                    Catch ex As Exception
                    End Try
                    Me.Invalidate()
                End If
            End If
        End If

        If Main.SchedulesView = Main.SchTypes.Day Then
            Dim IdxColumn As Integer
            Dim Idx As Integer
            Dim ptMouseCurr As Point = PointToClient(Control.MousePosition)
            '
            IdxColumn = GetMouseColumn(ptMouseCurr.X)
            Idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
            '
            If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                If Idx > -1 And Idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                    Try
                        If Not TrySelectGridCell(Idx, IdxColumn) Then Exit Sub
                        CellId = GridCell.Id
                        If CellId > 0 Then
                            CellPatName = GridCell.PatLastName & ", " & GridCell.PatFirstName
                            MousePressed = True
                        End If
                    Catch ex As Exception
                    End Try
                    Me.Invalidate()
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Hover tips are shown only while no drag is in progress. During a drag the patient name
        ' follows the pointer instead.
        If MousePressed = False Then
            Select Case Main.SchedulesView
                Case Main.SchTypes.Day
                    Dim cmdr As Integer
                    Dim IdxColumn As Integer
                    Dim Idx As Integer
                    Dim ptMouseCurr As Point
                    '
                    ptMouseCurr = PointToClient(Control.MousePosition)
                    IdxColumn = GetMouseColumn(ptMouseCurr.X)
                    Idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
                    '
                    If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                        If Idx > -1 And Idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                            ' Hovering only looks up the cell under the pointer for its tooltip; the
                            ' stored selection, which Enter acts on, stays on the clicked cell.
                            If Not TrySelectGridCell(Idx, IdxColumn, False) Then Exit Sub
                            ' Day view shows a details tip for assigned cells with Details, or the
                            ' type name for typed free slots.
                            cmdr = GridCell.Details.Trim.Length

                            If GridCell.IsAssigned And cmdr > 0 Then
                                Dim t As String
                                Dim d As Point
                                ' The details tip needs the pointer past (column + 1) × width - 16
                                ' + (pixels below the row top). With width 781 and the pointer 14
                                ' pixels down, x must exceed 779.
                                Dim y As Integer = GetColumnHeaderHeight() + Idx * GridRowHeight
                                '
                                If ptMouseCurr.Y >= y AndAlso ptMouseCurr.Y <= y + GridRowHeight AndAlso _
                                    ptMouseCurr.X > (((IdxColumn + 1) * GridColWidth) - 16) + (ptMouseCurr.Y - y) Then

                                    ' The details are passed to SplitString with 50 before being
                                    ' shown.
                                    t = SplitString(GridCell.Details.Trim, 50)
                                    ' Details longer than 20 characters move the tip 100 pixels
                                    ' left instead of 10, keeping a wide tip nearer the pointer.
                                    If cmdr > 20 Then
                                        d = New Point(ptMouseCurr.X - 100, ptMouseCurr.Y + 20)
                                    Else
                                        d = New Point(ptMouseCurr.X - 10, ptMouseCurr.Y + 20)
                                    End If
                                    ToolTip.Show(t, Me, d, 3000) ' 3000 = 3 seconds
                                    ToolTip.BackColor = Color.AliceBlue
                                End If
                            ElseIf HasTypedEmptySlot(GridCell) Then
                                ShowSlotTypeToolTip(GridCell.SlotTypeName, ptMouseCurr)
                            End If
                        End If
                    End If
                Case Main.SchTypes.Week
                    Dim IdxColumn As Integer
                    Dim Idx As Integer
                    Dim ptMouseCurr As Point
                    '
                    ptMouseCurr = PointToClient(Control.MousePosition)
                    IdxColumn = GetMouseColumn(ptMouseCurr.X)
                    Idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
                    '
                    If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                        If Idx > -1 And Idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                            Try
                                If Not TrySelectGridCell(Idx, IdxColumn, False) Then Exit Sub
                                ' Hovering overwrites CellId. OnMouseDown sets it again before any
                                ' drag starts, so drops are not affected.
                                CellId = GridCell.Id
                                If CellId > 0 OrElse HasTypedEmptySlot(GridCell) Then
                                    Dim cmdr As Integer = GridCell.Details.Trim.Length
                                    If GridCell.IsAssigned And cmdr > 0 Then
                                        Dim t As String
                                        Dim d As Point
                                        ' Same hot-zone test as day view, but 40 pixels from the
                                        ' column's right edge. For example, with width 260, column
                                        ' 1 and the pointer 10 pixels down, x must exceed 480.
                                        Dim y As Integer = GetColumnHeaderHeight() + Idx * GridRowHeight
                                        '
                                        If ptMouseCurr.Y >= y AndAlso ptMouseCurr.Y <= y + GridRowHeight AndAlso _
                                            ptMouseCurr.X > (((IdxColumn + 1) * GridColWidth) - 40) + (ptMouseCurr.Y - y) Then

                                            t = SplitString(GridCell.Details.Trim, 50)
                                            If cmdr > 20 Then
                                                d = New Point(ptMouseCurr.X - 100, ptMouseCurr.Y + 20)
                                            Else
                                                d = New Point(ptMouseCurr.X - 10, ptMouseCurr.Y + 20)
                                            End If
                                            ToolTip.Show(t, Me, d, 3000) ' 3000 = 3 seconds
                                            ToolTip.BackColor = Color.AliceBlue
                                        End If
                                    ElseIf HasTypedEmptySlot(GridCell) Then
                                        ShowSlotTypeToolTip(GridCell.SlotTypeName, ptMouseCurr)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                Case Main.SchTypes.Providers
                    Dim IdxColumn As Integer
                    Dim Idx As Integer
                    Dim ptMouseCurr As Point
                    '
                    ptMouseCurr = PointToClient(Control.MousePosition)
                    IdxColumn = GetMouseColumn(ptMouseCurr.X)
                    Idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
                    '
                    If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                        If Idx > -1 And Idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                            Try
                                If Not TrySelectGridCell(Idx, IdxColumn, False) Then Exit Sub
                                CellId = GridCell.Id
                                If CellId > 0 OrElse HasTypedEmptySlot(GridCell) Then
                                    Dim cmdr As Integer = GridCell.Details.Trim.Length
                                    If GridCell.IsAssigned And cmdr > 0 Then
                                        Dim t As String
                                        Dim d As Point
                                        Dim y As Integer = GetColumnHeaderHeight() + Idx * GridRowHeight
                                        '
                                        If ptMouseCurr.Y >= y AndAlso ptMouseCurr.Y <= y + GridRowHeight AndAlso _
                                            ptMouseCurr.X > (((IdxColumn + 1) * GridColWidth) - 40) + (ptMouseCurr.Y - y) Then

                                            t = SplitString(GridCell.Details.Trim, 50)
                                            If cmdr > 20 Then
                                                d = New Point(ptMouseCurr.X - 100, ptMouseCurr.Y + 20)
                                            Else
                                                d = New Point(ptMouseCurr.X - 10, ptMouseCurr.Y + 20)
                                            End If
                                            ToolTip.Show(t, Me, d, 3000) ' 3000 = 3 seconds
                                            ToolTip.BackColor = Color.AliceBlue
                                        End If
                                    ElseIf HasTypedEmptySlot(GridCell) Then
                                        ShowSlotTypeToolTip(GridCell.SlotTypeName, ptMouseCurr)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
            End Select
        End If
        '
        If MousePressed = True Then
            ' The drag label has no timeout. It is re-shown at the pointer on every move until the
            ' mouse-up.
            Dim ptMouseCurr As Point
            ptMouseCurr = PointToClient(Control.MousePosition)
            ToolTip.Show(CellPatName, Me, ptMouseCurr)
            ToolTip.BackColor = Color.Cyan
        End If
    End Sub

    ''' <summary>
    ''' Ends a drag. In week and day views a drop on a free, non-break cell moves the pressed
    ''' appointment there in the database and triggers a refresh.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim blnCellPressed As Boolean = False
        '
        If MousePressed = True Then
            blnCellPressed = True
        End If
        ' Cleared before any exit, so every path below leaves the drag ended.
        MousePressed = False

        Dim idx As Integer
        Dim Index As Integer
        Dim ptMouseCurr As Point = PointToClient(Control.MousePosition)

        ' Providers view has no drop branch, so a drag there ends with only a repaint.
        If Main.SchedulesView = Main.SchTypes.Week And blnCellPressed Then

            Index = GetMouseColumn(ptMouseCurr.X)
            idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
            If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                If idx > -1 And idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                    Try
                        ' TrySelectGridCell also points GridCol at the target column, so the
                        ' queries below use the target's date and provider.
                        If Not TrySelectGridCell(idx, Index) Then Exit Sub
                    Catch ex As Exception
                        'error toll tip screen
                        ToolTip.Show("You can not move schedule " + vbCrLf + "it is not working time", Me, ptMouseCurr, 3000)
                        ToolTip.BackColor = Color.Crimson
                        ToolTip.UseAnimation = True
                        Exit Sub
                    End Try

                    '
                    If GridCell.Id = 0 Then
                        ' A cell with Id 0 is a free target unless it is a break.
                        If GridCell.IsBreak Then ' reserve for break
                            ToolTip.Show("You can not move schedule " + vbCrLf + "it is break time", Me, ptMouseCurr, 3000)
                            ToolTip.BackColor = Color.HotPink
                            Exit Sub
                        Else
                            Try
                                Dim CellDRow As DataRow = _
                                Main.DM.GetFirstRow("SCHEDPAT where ID=" & CellId.ToString & " order by ID")
                                ' The duration comes from the stored row of the pressed
                                ' appointment, in minutes.
                                Dim TimeLen As Integer = CInt(CellDRow("SCHEDTO")) - CInt(CellDRow("SCHEDFR"))
                                ' Multi-block appointments check each later block start inside the
                                ' new span. For example, 45 minutes with 15-minute blocks dropped
                                ' at 600 checks 615 and 630, but not the end at 645.
                                If TimeLen > Main.SH.TimeBlockMinutes Then
                                    Dim t As Integer
                                    Dim j As Integer
                                    Dim z As Integer
                                    ' Lists the start times of the provider's other appointments
                                    ' on the target day, leaving out the one being moved.
                                    Dim dt As DataView = Main.DM.GetData("select schedfr from schedpat " & _
                                                            "where date=" & Main.DtoC(Me.GridCol.DayDate) & _
                                                            " and idprov=" & Me.GridCol.IdProv.ToString & _
                                                            " and id<>" & CellId.ToString)
                                    For j = 0 To dt.Count - 1
                                        z = CInt(dt.Item(j)("SCHEDFR"))
                                        For t = GridCell.TimeFr + Main.SH.TimeBlockMinutes To GridCell.TimeFr + TimeLen - Main.SH.TimeBlockMinutes Step Main.SH.TimeBlockMinutes
                                            If t = z Then
                                                ToolTip.Show("You can not move schedule " + vbCrLf + "it reserved to another patient", Me, ptMouseCurr, 3000)
                                                ToolTip.BackColor = Color.LightSalmon
                                                Exit Sub
                                            End If
                                        Next
                                    Next
                                End If

                                ' Week view also rewrites DATE, because the target column can be
                                ' another day.
                                Dim T_SCHEDPAT As SQL = _
                                        New SQL("update SCHEDPAT set SCHEDFR=@SCHEDFR,SCHEDTO=@SCHEDTO,DATE=@DATE,ISHL7=@ISHL7 where ID=@ID")
                                T_SCHEDPAT.AddInteger("@SCHEDFR", GridCell.TimeFr)
                                T_SCHEDPAT.AddInteger("@SCHEDTO", GridCell.TimeFr + TimeLen)
                                T_SCHEDPAT.AddDate("@DATE", GridCol.DayDate)
                                T_SCHEDPAT.AddBoolean("@ISHL7", True)
                                T_SCHEDPAT.AddInteger("@ID", CellId)
                                T_SCHEDPAT.Execute()
                                ' After the update, a copy of the whole row is inserted into
                                ' SCHEDPAT_UPDATE.
                                Main.DM.Execute("INSERT SCHEDPAT_UPDATE SELECT * FROM SCHEDPAT WHERE ID = " & CellId)
                                Main.RF.RefreshData(Main.RF.C_Schedules, 0)
                                ToolTip.Show(CellPatName & vbCrLf & "has been moved successfully", Me, ptMouseCurr, 3000)
                                ToolTip.BackColor = Color.GreenYellow
                            Catch ex As Exception
                                ' Any database error is shown in full in a message box, and the
                                ' grid is still repainted.
                                MsgBox(ex.ToString)
                            End Try
                        End If
                    ElseIf GridCell.Id = CellId Then 'move the same id to the same ID
                        ' Dropping on the appointment's own cell is a no-op that just clears the
                        ' tips.
                        ToolTip.RemoveAll()
                    Else
                        ' Dropping on a different appointment is refused.
                        ToolTip.Show("You can not move schedule " + vbCrLf + "it reserved to another patient", Me, ptMouseCurr, 3000)
                        ToolTip.BackColor = Color.LightSalmon
                    End If
                Else
                    If blnCellPressed Then
                        '' Warning toolTip message screen.
                        ToolTip.Show("You can not move schedule " + vbCrLf + "outside the time table", Me, ptMouseCurr, 3000)
                        ToolTip.BackColor = Color.Gold
                    End If
                End If
            Else
                If blnCellPressed Then
                    '' Warning toolTip message screen.
                    ToolTip.Show("You can not move schedule " + vbCrLf + "outside the time table", Me, ptMouseCurr, 3000)
                    ToolTip.BackColor = Color.Gold
                End If
            End If
        ElseIf Main.SchedulesView = Main.SchTypes.Day And blnCellPressed Then
            ' Day view mirrors the week drop, but its update keeps the date and changes only the
            ' times.
            Index = GetMouseColumn(ptMouseCurr.X)
            idx = Int((ptMouseCurr.Y - GetColumnHeaderHeight()) / GridRowHeight)
            If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                If idx > -1 And idx + MyParentTbProv.GridTopIndex < DataRowsMaxCount Then
                    Try
                        If Not TrySelectGridCell(idx, Index) Then Exit Sub
                    Catch ex As Exception
                        'error toll tip screen
                        ToolTip.Show("You can not move schedule " + vbCrLf + "it is not working time", Me, ptMouseCurr, 3000)
                        ToolTip.BackColor = Color.Crimson
                        ToolTip.UseAnimation = True
                        Exit Sub
                    End Try

                    '
                    If GridCell.Id = 0 Then
                        If GridCell.IsBreak Then ' reserve for break
                            ToolTip.Show("You can not move schedule " + vbCrLf + "it is break time", Me, ptMouseCurr, 3000)
                            ToolTip.BackColor = Color.HotPink
                            Exit Sub
                        Else
                            Try
                                Dim CellDRow As DataRow = _
                                Main.DM.GetFirstRow("SCHEDPAT where ID=" & CellId.ToString & " order by ID")
                                Dim TimeLen As Integer = CInt(CellDRow("SCHEDTO")) - CInt(CellDRow("SCHEDFR"))
                                If TimeLen > Main.SH.TimeBlockMinutes Then
                                    Dim t As Integer
                                    Dim j As Integer
                                    Dim z As Integer
                                    Dim dt As DataView = Main.DM.GetData("select schedfr from schedpat " & _
                                                            "where date=" & Main.DtoC(Me.GridCol.DayDate) & _
                                                            " and idprov=" & Me.GridCol.IdProv.ToString & _
                                                            " and id<>" & CellId.ToString)
                                    For j = 0 To dt.Count - 1
                                        z = CInt(dt.Item(j)("SCHEDFR"))
                                        For t = GridCell.TimeFr + Main.SH.TimeBlockMinutes To GridCell.TimeFr + TimeLen - Main.SH.TimeBlockMinutes Step Main.SH.TimeBlockMinutes
                                            If t = z Then
                                                ToolTip.Show("You can not move schedule " + vbCrLf + "it reserved to another patient", Me, ptMouseCurr, 3000)
                                                ToolTip.BackColor = Color.LightSalmon
                                                Exit Sub
                                            End If
                                        Next
                                    Next
                                End If

                                Dim T_SCHEDPAT As SQL = _
                                        New SQL("update SCHEDPAT set SCHEDFR=@SCHEDFR,SCHEDTO=@SCHEDTO, ISHL7=@ISHL7 where ID=@ID")
                                T_SCHEDPAT.AddInteger("@SCHEDFR", GridCell.TimeFr)
                                T_SCHEDPAT.AddInteger("@SCHEDTO", GridCell.TimeFr + TimeLen)
                                T_SCHEDPAT.AddBoolean("@ISHL7", True)
                                T_SCHEDPAT.AddInteger("@ID", CellId)
                                T_SCHEDPAT.Execute()
                                Main.DM.Execute("INSERT SCHEDPAT_UPDATE SELECT * FROM SCHEDPAT WHERE ID = " & CellId)
                                Main.RF.RefreshData(Main.RF.C_Schedules, 0)
                                ToolTip.Show(CellPatName & vbCrLf & "has been moved successfully", Me, ptMouseCurr, 3000)
                                ToolTip.BackColor = Color.GreenYellow
                            Catch ex As Exception
                                MsgBox(ex.ToString)
                            End Try
                        End If
                    ElseIf GridCell.Id = CellId Then 'move the same id to the same ID
                        ToolTip.RemoveAll()
                    Else
                        ToolTip.Show("You can not move schedule " + vbCrLf + "it reserved to another patient", Me, ptMouseCurr, 3000)
                        ToolTip.BackColor = Color.LightSalmon
                    End If
                Else
                    If blnCellPressed Then
                        '' Warning toolTip message screen.
                        ToolTip.Show("You can not move schedule " + vbCrLf + "outside the time table", Me, ptMouseCurr, 3000)
                        ToolTip.BackColor = Color.Gold
                    End If
                End If
            Else
                If blnCellPressed Then
                    '' Warning toolTip message screen.
                    ToolTip.Show("You can not move schedule " + vbCrLf + "outside the time table", Me, ptMouseCurr, 3000)
                    ToolTip.BackColor = Color.Gold
                End If
            End If
        End If

        ' The grid always repaints, so the selection follows the drop target even when the move
        ' was refused.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Each wheel notch moves the selection four rows, whatever the size of Delta, and scrolls one
    ''' row whenever the selection is at the visible edge.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim i As Integer
        Dim idx As Integer
        For i = 0 To 3
            idx = MyParentTbProv.GridSelectedIndex - MyParentTbProv.GridTopIndex
            If e.Delta > 0 Then
                If MyParentTbProv.GridSelectedIndex > 0 Then
                    MyParentTbProv.GridSelectedIndex -= 1
                    ' idx is recomputed on each of the four steps, so a selection already on the
                    ' top visible row scrolls the view up one row per step.
                    If idx <= 0 Then
                        MyParentTbProv.GridTopIndex -= 1
                        ScrollV.Value = MyParentTbProv.GridTopIndex
                    End If
                    Me.Invalidate()
                End If
            Else
                If MyParentTbProv.GridSelectedIndex < DataRowsMaxCount - 1 Then
                    MyParentTbProv.GridSelectedIndex += 1
                    ' Scrolls down only once the selection sits on the last visible row.
                    If idx >= GridHeightRows - 1 Then
                        MyParentTbProv.GridTopIndex += 1
                        ScrollV.Value = MyParentTbProv.GridTopIndex
                    End If
                    Me.Invalidate()
                End If
            End If
        Next
    End Sub


    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        Dim ptMouseCurr As Point
        ptMouseCurr = Me.PointToClient(Control.MousePosition)
        ' Ends any drag armed by the first click of the double-click.
        MousePressed = False
        '
        Select Case Main.SchedulesView
            Case Main.SchTypes.Day
                ' Day view opens the editor only when the click is left of the column's right edge
                ' and the selected row exists in GridCol.
                If ptMouseCurr.X < GridColWidth Then
                    If MyParentTbProv.GridSelectedIndex < GridCol.Count Then _
                                    MyParentForm.EditProvSchedule(Me)
                    Exit Sub
                End If
            Case Main.SchTypes.Providers
                If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                    MyParentForm.EditProvSchedule(Me)
                    Exit Sub
                End If
            Case Main.SchTypes.Week
                If IsMouseInScheduleColumns(ptMouseCurr.X) Then
                    MyParentForm.EditProvSchedule(Me)
                    Exit Sub
                End If
            Case Else
                mse("Er609")
        End Select
    End Sub

    ''' <summary>
    ''' Handles navigation keys for the grid. Handled keys return True so the form does not act on
    ''' them as well.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim idx As Integer
        ' With the calendar expanded, keys are left for the form.
        If MyParentForm.CalendarExpanded Then Return False
        ' idx is the selected row's offset from the top visible row, used below to decide when to
        ' scroll.
        idx = MyParentTbProv.GridSelectedIndex - MyParentTbProv.GridTopIndex
        Select Case keyData
            Case Keys.Left
                Select Case Main.SchedulesView
                    Case Main.SchTypes.Day
                        ' In day view, Left and Right move the form's data instead of the
                        ' selection.
                        MyParentForm.MoveDataLeft()
                    Case Main.SchTypes.Providers
                        If MyParentTbProv.GridSelectedColumn > 0 Then
                            MyParentTbProv.GridSelectedColumn -= 1
                        Else
                            ' At the first column the key is swallowed without a repaint.
                            Return True
                        End If
                    Case Main.SchTypes.Week
                        If MyParentTbProv.GridSelectedColumn > 0 Then
                            MyParentTbProv.GridSelectedColumn -= 1
                        Else
                            Return True
                        End If
                    Case Else
                        mse("Er609")
                End Select
            Case Keys.Right
                Select Case Main.SchedulesView
                    Case Main.SchTypes.Day
                        MyParentForm.MoveDataRight()
                    Case Main.SchTypes.Providers
                        If MyParentTbProv.GridSelectedColumn < GridColsCount - 1 Then
                            MyParentTbProv.GridSelectedColumn += 1
                        Else
                            Return True
                        End If
                    Case Main.SchTypes.Week
                        If MyParentTbProv.GridSelectedColumn < GridColsCount - 1 Then
                            MyParentTbProv.GridSelectedColumn += 1
                        Else
                            Return True
                        End If
                    Case Else
                        mse("Er609")
                End Select
            Case Keys.Up
                If MyParentTbProv.GridSelectedIndex > 0 Then
                    MyParentTbProv.GridSelectedIndex -= 1
                    If idx <= 0 Then
                        MyParentTbProv.GridTopIndex -= 1
                        ScrollV.Value = MyParentTbProv.GridTopIndex
                    End If
                Else
                    Return True
                End If
            Case Keys.PageUp
                ' If the selection is already on the top visible row, a whole page is jumped.
                ' Otherwise it moves to the top row. For example, top 20 and selected 20 with 15
                ' rows give 5 and 5.
                If idx = 0 Then
                    MyParentTbProv.GridSelectedIndex -= GridHeightRows
                    MyParentTbProv.GridTopIndex -= GridHeightRows
                Else
                    MyParentTbProv.GridSelectedIndex = MyParentTbProv.GridTopIndex
                End If

                ' Clamps at the first row, and once there the view snaps to the top.
                If MyParentTbProv.GridSelectedIndex < 0 Then MyParentTbProv.GridSelectedIndex = 0
                If MyParentTbProv.GridSelectedIndex = 0 Then MyParentTbProv.GridTopIndex = 0
                ScrollV.Value = MyParentTbProv.GridTopIndex
            Case Keys.PageDown
                ' Mirrors PageUp. For example, with top 0, 15 rows and row 3 selected, the
                ' selection goes to 14; pressed again it goes to 29 with top 15.
                If idx = GridHeightRows - 1 Then
                    MyParentTbProv.GridSelectedIndex += GridHeightRows
                    MyParentTbProv.GridTopIndex += GridHeightRows
                Else
                    MyParentTbProv.GridSelectedIndex = MyParentTbProv.GridTopIndex + GridHeightRows - 1
                End If

                If MyParentTbProv.GridSelectedIndex > DataRowsMaxCount - 1 Then MyParentTbProv.GridSelectedIndex = DataRowsMaxCount - 1
                ' On the last row the view is pinned so that the final row is at the bottom. For
                ' example, 40 rows and 15 visible give top 25.
                If MyParentTbProv.GridSelectedIndex = DataRowsMaxCount - 1 Then MyParentTbProv.GridTopIndex = DataRowsMaxCount - GridHeightRows
                If MyParentTbProv.GridTopIndex < 0 Then MyParentTbProv.GridTopIndex = 0
                ScrollV.Value = MyParentTbProv.GridTopIndex
            Case Keys.Down
                If MyParentTbProv.GridSelectedIndex < DataRowsMaxCount - 1 Then
                    MyParentTbProv.GridSelectedIndex += 1
                    If idx >= GridHeightRows - 1 Then
                        MyParentTbProv.GridTopIndex += 1
                        ScrollV.Value = MyParentTbProv.GridTopIndex
                    End If
                Else
                    Return True
                End If
            Case Keys.Home
                MyParentTbProv.GridSelectedIndex = 0
                ' Home sets only the scrollbar. GridTopIndex follows through VScrBar_ValueChanged
                ' when IsLoaded is True.
                If ScrollV.Maximum > -1 Then
                    ScrollV.Value = 0
                End If
            Case Keys.End
                MyParentTbProv.GridSelectedIndex = DataRowsMaxCount - 1
                ' For example, 40 rows and 15 visible give a top of 39 - 15 + 1 = 25, clamped at 0
                ' for short days.
                MyParentTbProv.GridTopIndex = MyParentTbProv.GridSelectedIndex - GridHeightRows + 1
                If MyParentTbProv.GridTopIndex < 0 Then MyParentTbProv.GridTopIndex = 0

                If ScrollV.Maximum > -1 Then
                    ScrollV.Value = MyParentTbProv.GridTopIndex
                End If
            ' Enter opens the editor only when the selected row exists in the selected column,
            ' whose length may be shorter than the grid's.
            Case Keys.Enter
                Select Case Main.SchedulesView
                    Case Main.SchTypes.Day
                        If MyParentTbProv.GridSelectedIndex < GridCol.Count Then _
                                        MyParentForm.EditProvSchedule(Me)
                    Case Main.SchTypes.Providers
                        If MyParentTbProv.GridSelectedIndex < GridDays(MyParentTbProv.GridSelectedColumn).Day.Count Then
                            MyParentForm.EditProvSchedule(Me)
                        End If
                    Case Main.SchTypes.Week
                        If MyParentTbProv.GridSelectedIndex < GridDays(MyParentTbProv.GridSelectedColumn).Day.Count Then
                            MyParentForm.EditProvSchedule(Me)
                        End If
                    Case Else
                        mse("Er609")
                End Select

            Case Else
                ' Other keys go to the base class unhandled, skipping the repaint below.
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select

        ' Every handled key repaints and reports the key as consumed.
        Me.Invalidate()
        Return True
    End Function

    Public Sub CloseCancel()
        ' Delegates to the parent form.
        MyParentForm.CloseCancel()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        ' The base OnGotFocus is not called here, so only the flag changes.
        GridIsFocus = True
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        GridIsFocus = False
    End Sub
End Class
