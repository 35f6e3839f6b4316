' Hosts the appointment schedule form in three views (Day, Week and Providers), chosen by
' SchedulesView. FormNew builds a provider tab control, a hidden month calendar, a patient search
' box, a sidebar and header bars, then loads the grids. SH.FirstDate is the shared anchor date:
' the arrow buttons, the calendar, the empty-slot finder and the patient finder all change it and
' then call ReLoadData and RefreshCalendarData to redraw. IsLoaded is False while grids are
' rebuilt, and Resize and RefreshCalendarData do nothing during that time. RePos lays out every
' control from the client size. Window bounds and the last provider tab are saved to user settings
' and restored on the next open.
Imports System.Math
Imports RalmeVio.FrProvidersTime
''' <summary>
''' View state lives in fields that the event handlers share. The grids live in the tab pages of
''' TbProv, which LoadData fills again through a loader for each view. Day and Week views use one
''' tab per provider; Providers view reads everything from tab 0.
''' </summary>
Public Class FrSchedules
    ''' <summary>
    ''' Created in FormNew and hidden until CalendarExpanded is set. It is declared WithEvents so
    ''' its focus, key, mouse and date-change handlers in this class fire.
    ''' </summary>
    Public WithEvents oCalendar As MonthCalendar
    Public WithEvents BtCalOk As BtZentevel
    ''' <summary>
    ''' In Providers view, GridSelectedColumn picks the provider inside tab 0. In Day and Week
    ''' views, SelectedIndex picks the provider tab. In Week view, GridSelectedColumn picks the
    ''' weekday.
    ''' </summary>
    Public WithEvents TbProv As SchTab
    ''' <summary>
    ''' True while the month calendar replaces the date button and its arrows. SetControls reads it
    ''' to decide which of the two to show.
    ''' </summary>
    Public CalendarExpanded As Boolean = False
    ''' <summary>
    ''' Last month for which holidays were bolded. oCalendar_DateChanged reloads holidays only when
    ''' the selected month differs. Months run 1 to 12, so the starting value 0 forces a load on the
    ''' first change.
    ''' </summary>
    Dim MonthCur As Integer = 0
    ''' <summary>
    ''' Patient-find state. PatToFindChanged makes the next find start again at index 0.
    ''' NextPatPosition is the index of the last hit in the date-ordered appointment list; it starts
    ''' at -1, so the first plain increment gives 0. FindTopWasChecked keeps later presses on the
    ''' unfiltered list after a search that started from the top.
    ''' </summary>
    Private FindPatPressed As Boolean = False, PatToFindChanged As Boolean = False, NextPatPosition As Integer = -1, FindTopWasChecked As Boolean = False
    ''' <summary>
    ''' Lower date bound for the patient search. It is captured from SH.FirstDate when a new patient
    ''' is chosen without Find-from-top, and kept on later presses so that NextPatPosition keeps
    ''' indexing the same list.
    ''' </summary>
    Dim DateFromToSearch As Date = #1/1/1900#
    Dim CalendarWidth As Integer = 164

    'Layout: top bar, search bar and footer panels
    Dim PnTopBar As Panel
    Dim PnSearchBar As Panel
    Dim PnFooterBar As Panel
    Dim LbShellTitle As Label
    'Sidebar
    Dim PnSidebar As Panel
    Dim BtAddAppt As Button
    Dim _sidebarProvLabels As New List(Of Label)        'one label per provider tab
    Dim _sidebarProvSection As Label
    Dim _sidebarProvListPanel As Panel                  'scrollable panel to avoid overflow
    Dim _sidebarActionsSection As Label
    Dim _schedFormSizeInitDone As Boolean = False       'prevents layout loop on mode switch
    'Patient search widgets (text entry + filtered dropdown in the CmPatient slot)
    Private WithEvents TxPatientSearch As System.Windows.Forms.TextBox
    Private WithEvents LbPatientSearchResults As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Holds PATIENT1.ID for a registered patient or SCHEDPAT.ID for a new-patient row. It is set
    ''' only by SelectPatientSearchResult and is reset to 0 on every edit of the text.
    ''' </summary>
    Private PatientSearchId As Integer = 0
    ''' <summary>
    ''' Copied from the ISNEWPAT column, which is 1 only for rows from the SCHEDPAT-only half of the
    ''' query. It decides which id is in PatientSearchId and which lookup BtFindPat_Click runs.
    ''' </summary>
    Private PatientSearchIsNewPat As Boolean = False
    ''' <summary>
    ''' Set while code writes the chosen name into the text box. It stops
    ''' TxPatientSearch_TextChanged from clearing the selection and querying again with the full
    ''' name.
    ''' </summary>
    Private PatientSearchSuppressTextChanged As Boolean = False

    '----------------------------------------------------------- New
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        IsRunOneInstance = True
        ' IsDataOk(True) has already shown its own warning, so the Throw only routes the failure
        ' into the Catch. FormNew runs either way. ReLoadData runs the same check later and sets
        ' IsNeedClose when it fails.
        Try
            If IsDataOk(True) = False Then
                Throw New Exception
            End If
        Catch ex As Exception
            ms(ex.Message)
        End Try
        FormNew()
    End Sub

    ''' <summary>
    ''' Builds the form in a fixed order: data flags and combo lists, then the patient search
    ''' controls (which copy CmPatient's settings), then the anchor date, the tab control, the
    ''' calendar, the first data load, the chrome, and finally layout. BuildScheduleChrome must run
    ''' before SetControls and SetFormSize. RePos, reached through SetFormSize, positions PnTopBar
    ''' and PnSearchBar without null checks.
    ''' </summary>
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        WaitDelete()
        IsUseDataHoliday = True
        IsUseDataProviders = True
        IsUseDataSchedules = True
        SH.LoadComboWeekDays(CmDayOfWeek)
        SH.LoadComboTimeBlocks(CmTime)
        InitPatientSearchControls()                         'replace the static CmPatient dropdown with text entry + filtered dropdown
        SH.FirstDate = Today
        ' Only Week view moves the anchor to the first day of the week. Day and Providers views
        ' start on today.
        Select Case SchedulesView
            Case SchTypes.Week
                SH.FirstDate = Today
                SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
            Case SchTypes.Day
            Case SchTypes.Providers
        End Select
        'SCHEDULE SELECT DAY
        BtPrevDay.BackColor = SystemColors.ActiveCaption
        ' These colours do not last: SetControls, called later in FormNew, runs
        ' ApplyScheduleShellStyles and replaces them.
        BtPrevDay.ForeColor = SystemColors.Window
        BtNextDay.BackColor = SystemColors.ActiveCaption
        BtNextDay.ForeColor = SystemColors.Window
        BtSmallCalendar.BackColor = SystemColors.ActiveCaption
        BtSmallCalendar.ForeColor = SystemColors.Window
        'COMMON
        BtCalOk = New BtZentevel
        BtCalOk.Visible = False
        TbProv = New SchTab
        TbProv.TabIndex = 1
        TbProv.Left = 10
        TbProv.Top = 10
        TbProv.BringToFront()
        Controls.Add(TbProv)
        ' Child index 0 is the front of the z-order, so the tab control draws in front of the
        ' designer controls until RePos rearranges them.
        Controls.SetChildIndex(TbProv, 0)
        TbProv.DrawMode = TabDrawMode.Normal
        oCalendar = New MonthCalendar
        oCalendar.ShowToday = True
        oCalendar.ShowTodayCircle = False
        oCalendar.MaxDate = #12/31/9999#
        ' These bounds are also the range EnsureValidFirstDate checks SH.FirstDate against. An
        ' anchor before 2000 is reset to today before it is pushed into the calendar.
        oCalendar.MinDate = #1/1/2000#
        oCalendar.MaxSelectionCount = 1
        oCalendar.SetDate(SH.FirstDate)
        oCalendar.TabIndex = 7
        oCalendar.TabStop = True
        oCalendar.Width = 164
        oCalendar.Visible = False
        Controls.Add(oCalendar)
        Controls.SetChildIndex(oCalendar, 0)
        RefreshCalendarData()
        CalendarExpanded = False
        ' RefreshCalendarData returns early while IsLoaded is False. LoadData sets IsLoaded and
        ' returns True on every path, so this second call is the one that writes the captions and
        ' the calendar selection.
        If LoadData() = True Then RefreshCalendarData()
        BuildScheduleChrome()      'attach sidebar, panels and restyled controls
        SetControls()
        SetFormSize()
        'restore last-used provider tab selection
        RestoreLastProvSelection()
    End Sub


    '--------------------------------------------------------------------- Form_KeyUp
    Private Sub FrSchedules_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        ' F5 reloads all schedules through SchedulesRefresh, which wraps the refresh call in the
        ' wait indicator.
        If e.KeyCode = Keys.F5 Then
            SchedulesRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Clears the wait indicator and wait cursor left by FormNew, then focuses the selected tab's
    ''' grid so arrow keys act on it at once. The tab count check avoids casting a missing
    ''' SelectedTab when no provider tabs were built.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        WaitDelete()
        Cursor = Cursors.Default
        If TbProv.TabPages.Count > 0 Then DirectCast(TbProv.SelectedTab, SchTabPage).Grid1.Focus()
    End Sub

    '------------------------------------------------------------------------ IsDataOk
    Private Function IsDataOk(ByVal lShowWarning As Boolean) As Boolean
        SH.Providers = SH.GetProviders()
        If SH.Providers.Count = 0 Then
            WaitDelete()
            If lShowWarning = True Then Msg("There are no providers!")
            Return False
        ElseIf SH.IsMon = False AndAlso SH.IsTue = False AndAlso SH.IsWed = False AndAlso SH.IsThu = False AndAlso SH.IsFri = False AndAlso SH.IsSat = False AndAlso SH.IsSun = False Then
            If lShowWarning = True Then
                WaitDelete()
                Msg("There are no work days!")
            End If
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Syncs control visibility, fonts and enabled state with CalendarExpanded, SchedulesView and
    ''' the report rights, then reapplies the shell colours. Call it after any change to the view or
    ''' to the calendar state. CancelButton is assigned only while the calendar is collapsed.
    ''' </summary>
    Private Sub SetControls()
        If CalendarExpanded = True Then
            oCalendar.Visible = True
            BtSmallCalendar.Visible = False
            BtPrevDay.Visible = False
            BtNextDay.Visible = False
            oCalendar.BringToFront()
        Else
            oCalendar.Visible = False
            BtSmallCalendar.Visible = True
            BtPrevDay.Visible = True
            BtNextDay.Visible = True
            BtPrevDay.BringToFront()
            BtNextDay.BringToFront()
            CancelButton = BtClose
        End If
        BtDay.Visible = True
        BtWeek.Visible = True
        BtProviders.Visible = True
        ' The button for the active view gets the bold font and the other two the regular one. Any
        ' other SchedulesView value goes to mse with Er609, the same fallback used throughout the
        ' file.
        Select Case SchedulesView
            Case SchTypes.Day
                BtDay.Font = FN.FnMsSansSerif825Bold
                BtProviders.Font = FN.FnMsSansSerif825
                BtWeek.Font = FN.FnMsSansSerif825
            Case SchTypes.Providers
                BtDay.Font = FN.FnMsSansSerif825
                BtProviders.Font = FN.FnMsSansSerif825Bold
                BtWeek.Font = FN.FnMsSansSerif825
            Case SchTypes.Week
                BtDay.Font = FN.FnMsSansSerif825
                BtProviders.Font = FN.FnMsSansSerif825
                BtWeek.Font = FN.FnMsSansSerif825Bold
            Case Else
                mse("Er609")
        End Select
        BtPrint.Enabled = SC.GetRight("ENREPORT").EnRptSch
        ' Print follows the EnRptSch right. The superbill button needs both the EnRptPatient right
        ' and LC_SuperBill, so either one being False disables it.
        If SC.GetRight("ENREPORT").EnRptPatient Then
            BtAllSuperBill.Enabled = True
        Else
            BtAllSuperBill.Enabled = False
        End If
        BtAllSuperBill.Enabled = BtAllSuperBill.Enabled AndAlso LC_SuperBill      'superbill gated by feature flag
        ApplyScheduleShellStyles()
    End Sub
    Private Sub BtLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Moves the anchor back one day. ReLoadData then rebuilds the grids and, through
        ' RefreshCalendarData, updates the date captions.
        SH.FirstDate = SH.FirstDate.AddDays(-1)
        ReLoadData()
    End Sub

    Private Sub BtRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SH.FirstDate = SH.FirstDate.AddDays(+1)
        ReLoadData()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        Me.Cursor = Cursors.WaitCursor
        ' Opens FrProvidersTime with the current anchor date. The wait cursor stays on until
        ' RF.Run returns.
        Dim fr As New FrProvidersTime(SH.FirstDate)
        RF.Run(fr)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds the first free slot that starts at the CmTime time on the CmDayOfWeek weekday, then
    ''' moves the view to it. The search starts the day after the reference date and walks forward
    ''' to that weekday. It tries that date and the next three same weekdays, four dates in all. A
    ''' cell qualifies only if it is neither a break nor assigned and its TimeFr equals the
    ''' requested minutes exactly. Day and Week views scan every provider in order; Providers view
    ''' checks only the provider in the selected column.
    ''' </summary>
    Private Sub BtFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFind.Click
        Cursor = Cursors.WaitCursor
        Dim i As Integer, j As Integer, nColProvTop As Integer, id As Integer, nMin As Integer, ok As Boolean, dDate As Date
        Dim nColTop As Integer = -1
        Dim oColFirst As SchProvDay.Cell, nColSelect As Integer
        Dim dDateFirstDate As Date = SH.FirstDate, oProv As SchProvDay, nDayOfWeek As Integer, i1 As Integer
        Select Case SchedulesView
            Case SchTypes.Day
                'Day
                Dim dDateForProv As Date = SH.FirstDate
                Dim nColProv As Integer = TbProv.GridSelectedIndex
                nMin = GetMinutesFromLongTime(CmTime.Text.Trim)
                ' The combo index counts from the configured first day of the week. Adding
                ' SH.FirstDayOfWeek and wrapping past 6 gives a DayOfWeek number. Example:
                ' FirstDayOfWeek 1 with index 6 gives 7, which wraps to 0, Sunday.
                nDayOfWeek = CmDayOfWeek.SelectedIndex + SH.FirstDayOfWeek
                If nDayOfWeek > 6 Then nDayOfWeek = nDayOfWeek - 7
                ' Starting from the next day means the reference date itself is never a candidate,
                ' even when its weekday matches. The loop then advances at most six more days.
                ' Example: a Monday reference with Monday requested lands on the following Monday.
                dDate = dDateForProv.AddDays(1)
                While dDate.DayOfWeek <> nDayOfWeek
                    dDate = dDate.AddDays(1)
                End While
                i1 = 0 : i = 0
                While True
                    ' i stays 0, so each weekly pass starts again at the first provider. The first
                    ' provider in list order with a match wins, and within that provider the
                    ' earliest matching row.
                    For nColProvTop = i To SH.Providers.Count - 1
                        id = SH.Providers(nColProvTop).Id
                        oProv = SH.GetSchProvDay(id, dDate, -1)
                        If oProv.IsWorkDay = True Then
                            For j = 0 To oProv.Count - 1
                                oColFirst = oProv.Item(j)
                                'is cell empty?
                                If Not oColFirst.IsBreak And Not oColFirst.IsAssigned Then
                                    ' Only an exact start-minute match counts. A free block that
                                    ' merely covers the requested time without starting at it is
                                    ' passed over.
                                    If oColFirst.TimeFr = nMin Then
                                        'yes the cell is empty
                                        dDateFirstDate = dDate : nColTop = j
                                        ok = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        If ok = True Then Exit For
                    Next
                    If ok = True Then Exit While
                    dDate = dDate.AddDays(7)
                    i1 += 1
                    If i1 > 3 Then Exit While
                End While
                ' On no match, SH.FirstDate and the current view are left as they were.
                If ok = False Then Cursor = Cursors.Default : Msg("Not Found!") : Exit Sub
                ' The anchor moves before ReLoadData so the grids are rebuilt for the found day.
                ' Row, tab and column are set afterwards because the reload restores the previous
                ' selection. In this branch nColSelect is never assigned and stays 0.
                SH.FirstDate = dDateFirstDate
                ReLoadData()
                RefreshCalendarData()
                TbProv.GridSelectedIndex = nColTop
                TbProv.SelectedIndex = nColProvTop
                TbProv.GridSelectedColumn = nColSelect
                If TbProv.TabPages.Count > 0 Then
                    DirectCast(TbProv.TabPages(nColProvTop), SchTabPage).Grid1.Invalidate()
                    DirectCast(TbProv.TabPages(nColProvTop), SchTabPage).Grid1.Focus()
                End If
            Case SchTypes.Providers
                'ALL Providers
                Dim dDateForProv As Date = SH.FirstDate
                ' Providers view takes the provider from the selected grid column rather than a
                ' tab, and indexes SH.Providers with that column number.
                nColProvTop = TbProv.GridSelectedColumn
                nMin = GetMinutesFromLongTime(CmTime.Text.Trim)
                nDayOfWeek = CmDayOfWeek.SelectedIndex + SH.FirstDayOfWeek
                If nDayOfWeek > 6 Then nDayOfWeek = nDayOfWeek - 7
                dDate = dDateForProv.AddDays(1)
                While dDate.DayOfWeek <> nDayOfWeek
                    dDate = dDate.AddDays(1)
                End While
                i = 0
                While True
                    ' Only this one provider is checked on each weekly pass, with the same
                    ' four-date limit as the Day branch.
                    id = SH.Providers(nColProvTop).Id
                    oProv = SH.GetSchProvDay(id, dDate, -1)
                    If oProv.IsWorkDay = True Then
                        For j = 0 To oProv.Count - 1
                            oColFirst = oProv.Item(j)
                            'is cell empty?
                            If Not oColFirst.IsBreak And Not oColFirst.IsAssigned Then
                                If oColFirst.TimeFr = nMin Then
                                    'yes the cell is empty
                                    dDateFirstDate = dDate : nColTop = j
                                    ok = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If ok = True Then Exit While
                    dDate = dDate.AddDays(7)
                    i += 1
                    If i > 3 Then Exit While
                End While
                If ok = False Then Cursor = Cursors.Default : Msg("Not Found!") : Exit Sub
                SH.FirstDate = dDateFirstDate
                ReLoadData()
                RefreshCalendarData()
                TbProv.GridSelectedIndex = nColTop
                ' Providers view has a single tab, so the column marks the provider and tab 0
                ' holds the grid that gets focus.
                TbProv.GridSelectedColumn = nColProvTop
                If TbProv.TabPages.Count > 0 Then
                    DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.Invalidate()
                    DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.Focus()
                End If
            Case SchTypes.Week
                ' Week
                Dim dDateForProv As Date = DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridDays(TbProv.GridSelectedColumn).Day.DayDate
                Dim nColProv As Integer = TbProv.GridSelectedIndex
                nMin = GetMinutesFromLongTime(CmTime.Text.Trim)
                nDayOfWeek = CmDayOfWeek.SelectedIndex + SH.FirstDayOfWeek
                If nDayOfWeek > 6 Then nDayOfWeek = nDayOfWeek - 7
                dDate = dDateForProv.AddDays(1)
                While dDate.DayOfWeek <> nDayOfWeek
                    dDate = dDate.AddDays(1)
                End While
                i1 = 0 : i = 0
                While True
                    For nColProvTop = i To SH.Providers.Count - 1
                        id = SH.Providers(nColProvTop).Id
                        oProv = SH.GetSchProvDay(id, dDate, -1)
                        If oProv.IsWorkDay = True Then
                            For j = 0 To oProv.Count - 1
                                oColFirst = oProv.Item(j)
                                'is cell empty?
                                If Not oColFirst.IsBreak And Not oColFirst.IsAssigned Then
                                    If oColFirst.TimeFr = nMin Then
                                        'yes the cell is empty
                                        dDateFirstDate = dDate : nColTop = j
                                        ok = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        If ok = True Then Exit For
                    Next
                    If ok = True Then Exit While
                    dDate = dDate.AddDays(7)
                    i1 += 1
                    If i1 > 3 Then Exit While
                End While
                If ok = False Then Cursor = Cursors.Default : Msg("Not Found!") : Exit Sub
                ' The anchor snaps to the start of the found date's week, and the column is the
                ' day offset inside that week. Example: if GetFirstDayOfWeek returns Sunday the
                ' 5th for a slot on Wednesday the 8th, nColSelect is 8 − 5 = 3.
                SH.FirstDate = GetFirstDayOfWeek(dDateFirstDate)
                nColSelect = dDateFirstDate.Subtract(SH.FirstDate).Days
                ReLoadData()
                RefreshCalendarData()
                TbProv.GridSelectedIndex = nColTop
                TbProv.SelectedIndex = nColProvTop
                TbProv.GridSelectedColumn = nColSelect
                If TbProv.TabPages.Count > 0 Then
                    DirectCast(TbProv.TabPages(nColProvTop), SchTabPage).Grid1.Invalidate()
                    DirectCast(TbProv.TabPages(nColProvTop), SchTabPage).Grid1.Focus()
                End If
            Case Else
                mse("Er609")
        End Select
        oColFirst = Nothing
        Cursor = Cursors.Default
    End Sub
    ' ---- Inline patient search ----

    '----------------------------------------------------------- InitPatientSearchControls
    'replace the CmPatient drop-down list with a text box plus a filtered list box. The CmPatient
    'combo stays hidden and supplies the position, tab index and font.
    Private Sub InitPatientSearchControls()
        ' The Is Nothing checks mean that a second call reuses the existing controls instead of
        ' adding duplicates. Either way, the selection is reset at the end.
        If TxPatientSearch Is Nothing Then
            TxPatientSearch = New TextBox
            TxPatientSearch.Name = "TxPatientSearch"
            ' Caps typed input at 80 characters before it reaches SqlSearchText and the LIKE
            ' pattern.
            TxPatientSearch.MaxLength = 80
            ' Takes CmPatient's tab index and font so keyboard order and look stay the same. RePos
            ' and SetPosBox2 later copy CmPatient's bounds onto both new controls.
            TxPatientSearch.TabIndex = CmPatient.TabIndex
            TxPatientSearch.Font = CmPatient.Font
            TxPatientSearch.BorderStyle = BorderStyle.FixedSingle
            TxPatientSearch.Text = ""
            Controls.Add(TxPatientSearch)
        End If
        If LbPatientSearchResults Is Nothing Then
            LbPatientSearchResults = New ListBox
            LbPatientSearchResults.Name = "LbPatientSearchResults"
            LbPatientSearchResults.Font = CmPatient.Font
            ' With IntegralHeight off, the list keeps exactly the height RePos assigns (140)
            ' instead of shrinking to whole rows.
            LbPatientSearchResults.IntegralHeight = False
            LbPatientSearchResults.Visible = False
            ' NAME matches the column alias built by LoadPatientSearchResults, and TextChanged
            ' sets it again after each rebind.
            LbPatientSearchResults.DisplayMember = "NAME"
            Controls.Add(LbPatientSearchResults)
        End If
        ' The combo stays in the form, hidden, because the layout code still positions it and uses
        ' it as the anchor for the search controls.
        CmPatient.Visible = False
        ClearPatientSearchSelection()
    End Sub

    '----------------------------------------------------------- ClearPatientSearchSelection
    'reset selected patient state so stale IDs can't drive the patient search.
    Private Sub ClearPatientSearchSelection()
        PatientSearchId = 0
        PatientSearchIsNewPat = False
        If LbPatientSearchResults IsNot Nothing Then
            ' Unbinding the DataView empties the list, so SelectedItem is Nothing until a new
            ' query binds rows.
            LbPatientSearchResults.DataSource = Nothing
            LbPatientSearchResults.Visible = False
        End If
    End Sub

    '----------------------------------------------------------- GetSelectedSchedulePatientId
    'selected patient id, or SCHEDPAT.ID for a newly scheduled patient; 0 when nothing is selected.
    Private Function GetSelectedSchedulePatientId() As Integer
        Return PatientSearchId
    End Function

    '----------------------------------------------------------- GetSelectedSchedulePatientText
    'search text, used by BtFindPat_Click to find a newly scheduled patient by name.
    Private Function GetSelectedSchedulePatientText() As String
        ' Returns an empty string before InitPatientSearchControls has run. BtFindPat_Click treats
        ' an empty string as nothing to search for.
        If TxPatientSearch Is Nothing Then Return ""
        Return TxPatientSearch.Text.Trim
    End Function

    '----------------------------------------------------------- SqlSearchText
    Private Function SqlSearchText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''").Replace("%", "\%").Replace("_", "\_")
    End Function

    '----------------------------------------------------------- LoadPatientSearchResults
    'one query combining scheduled patients (PATIENT1/PATIENT2 joined to SCHEDPAT) with
    'newly scheduled patients (SCHEDPAT.ISNEWPAT), filtered by the typed text.
    Private Function LoadPatientSearchResults(ByVal searchText As String) As DataView
        Dim safeText As String = SqlSearchText(searchText.Trim())
        ' Wraps the escaped text in % on both sides, so a match anywhere in a field counts.
        ' Example: ith gives '%ith%', which matches both Smith and Keith.
        Dim likeValue As String = "'%" & safeText & "%'"
        ' The first half returns registered patients who have at least one SCHEDPAT row with IDPAT
        ' > 0. It is limited by the condition SC.GetUserFilterIn appends to PATIENT2.IDPHYSPROV
        ' and matched on last name, first name, PAN or the combined name. GROUP BY collapses their
        ' appointments to one row with ISNEWPAT 0. The second half returns each SCHEDPAT row
        ' flagged ISNEWPAT, with its own SCHEDPAT.ID and ISNEWPAT 1. The union is sorted by NAME
        ' and capped at 50 rows.
        Return DM.GetData("SELECT PATIENT1.ID AS ID, CONCAT(TRIM(PATIENT1.LASTNAME),' ',TRIM(PATIENT1.FIRSTNAME)) AS NAME, 0 AS ISNEWPAT FROM PATIENT1 JOIN PATIENT2 ON PATIENT1.ID=PATIENT2.ID JOIN SCHEDPAT ON PATIENT1.ID=SCHEDPAT.IDPAT AND SCHEDPAT.IDPAT > 0 WHERE PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn & " AND (PATIENT1.LASTNAME LIKE " & likeValue & " ESCAPE '\\' OR PATIENT1.FIRSTNAME LIKE " & likeValue & " ESCAPE '\\' OR PATIENT1.PAN LIKE " & likeValue & " ESCAPE '\\' OR CONCAT(TRIM(PATIENT1.LASTNAME),' ',TRIM(PATIENT1.FIRSTNAME)) LIKE " & likeValue & " ESCAPE '\\') GROUP BY PATIENT1.ID, NAME UNION ALL (SELECT SCHEDPAT.ID AS ID, CONCAT(TRIM(SCHEDPAT.LASTNAME),' ',TRIM(SCHEDPAT.FIRSTNAME)) AS NAME, 1 AS ISNEWPAT FROM SCHEDPAT WHERE SCHEDPAT.ISNEWPAT AND (SCHEDPAT.LASTNAME LIKE " & likeValue & " ESCAPE '\\' OR SCHEDPAT.FIRSTNAME LIKE " & likeValue & " ESCAPE '\\' OR CONCAT(TRIM(SCHEDPAT.LASTNAME),' ',TRIM(SCHEDPAT.FIRSTNAME)) LIKE " & likeValue & " ESCAPE '\\')) ORDER BY NAME LIMIT 50")
    End Function

    '----------------------------------------------------------- SelectPatientSearchResult
    'promote the highlighted listbox row into selected state, optionally filling the text box
    'with the full name and hiding the dropdown.
    Private Sub SelectPatientSearchResult(ByVal commitText As Boolean)
        ' No highlighted row clears the selection, so an id from an earlier list cannot survive an
        ' empty one.
        If LbPatientSearchResults Is Nothing OrElse LbPatientSearchResults.SelectedItem Is Nothing Then
            ClearPatientSearchSelection()
            Exit Sub
        End If
        Dim row As DataRowView = CType(LbPatientSearchResults.SelectedItem, DataRowView)
        PatientSearchId = CInt(row("ID"))
        PatientSearchIsNewPat = CBool(row("ISNEWPAT"))
        If commitText = True Then
            ' The suppress flag brackets the text write. Without it, TextChanged would reset
            ' PatientSearchId and query again using the full name.
            PatientSearchSuppressTextChanged = True
            TxPatientSearch.Text = CStr(row("NAME")).Trim
            TxPatientSearch.SelectionStart = TxPatientSearch.Text.Length
            PatientSearchSuppressTextChanged = False
            LbPatientSearchResults.Visible = False
        End If
        ' Marking the patient as changed makes the next find start at index 0 instead of
        ' continuing the previous patient's sequence.
        PatToFindChanged = True
    End Sub

    '----------------------------------------------------------- TxPatientSearch_TextChanged
    'refresh the match list while the user types. The selection id is set again when an
    'item is clicked or Enter is pressed.
    Private Sub TxPatientSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxPatientSearch.TextChanged
        If PatientSearchSuppressTextChanged Then Exit Sub
        ' Any edit cancels the previous choice before the new query runs. A stale id therefore
        ' cannot drive a find while the text shows another name.
        PatientSearchId = 0
        PatientSearchIsNewPat = False
        PatToFindChanged = True
        Dim txt As String = TxPatientSearch.Text.Trim
        ' Fewer than two characters after trimming hides the list and runs no query.
        If txt.Length < 2 Then
            If LbPatientSearchResults IsNot Nothing Then
                LbPatientSearchResults.DataSource = Nothing
                LbPatientSearchResults.Visible = False
            End If
            Exit Sub
        End If
        ' A database query runs on each keystroke that leaves two or more characters.
        Dim dv As DataView = LoadPatientSearchResults(txt)
        LbPatientSearchResults.DataSource = dv
        LbPatientSearchResults.DisplayMember = "NAME"
        LbPatientSearchResults.Visible = dv.Count > 0
        ' The first row is selected without changing the text, so Enter or Find acts on the top
        ' match while the user keeps typing. Example: typing smi with matches Smith Ann and
        ' Smithers Bo selects Smith Ann's id at once.
        If dv.Count > 0 Then
            LbPatientSearchResults.SelectedIndex = 0
            SelectPatientSearchResult(False)
            LbPatientSearchResults.BringToFront()
        End If
    End Sub

    '----------------------------------------------------------- TxPatientSearch_KeyDown
    'Down moves focus into list; Enter commits; Escape closes.
    Private Sub TxPatientSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxPatientSearch.KeyDown
        If e.KeyCode = Keys.Down AndAlso LbPatientSearchResults IsNot Nothing AndAlso LbPatientSearchResults.Visible Then
            LbPatientSearchResults.Focus()
            ' After TextChanged the selection is normally already row 0. This sets it when the
            ' list has rows but no selection.
            If LbPatientSearchResults.Items.Count > 0 AndAlso LbPatientSearchResults.SelectedIndex < 0 Then
                LbPatientSearchResults.SelectedIndex = 0
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter is marked handled only when a visible list has a selected row. Otherwise the
            ' key is left for normal processing.
            If LbPatientSearchResults IsNot Nothing AndAlso LbPatientSearchResults.Visible AndAlso LbPatientSearchResults.SelectedItem IsNot Nothing Then
                SelectPatientSearchResult(True)
                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.Escape AndAlso LbPatientSearchResults IsNot Nothing Then
            LbPatientSearchResults.Visible = False
            e.Handled = True
        End If
    End Sub

    '----------------------------------------------------------- LbPatientSearchResults_Click
    Private Sub LbPatientSearchResults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LbPatientSearchResults.Click
        ' A mouse pick fills in the full name, hides the list and returns focus to the text box,
        ' ready for the patient Find button.
        SelectPatientSearchResult(True)
        TxPatientSearch.Focus()
    End Sub

    '----------------------------------------------------------- LbPatientSearchResults_KeyDown
    Private Sub LbPatientSearchResults_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LbPatientSearchResults.KeyDown
        ' Handles the same keys as the text box, but returns focus to the text box in both cases
        ' so typing can continue.
        If e.KeyCode = Keys.Enter Then
            SelectPatientSearchResult(True)
            TxPatientSearch.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            LbPatientSearchResults.Visible = False
            TxPatientSearch.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resets SH.FirstDate to today when it lies outside the calendar's MinDate and MaxDate. This
    ''' keeps later SelectionStart assignments in range. Example: an anchor in 1999 falls before the
    ''' 2000 minimum and becomes today.
    ''' </summary>
    Private Sub EnsureValidFirstDate()
        If SH.FirstDate < oCalendar.MinDate OrElse SH.FirstDate > oCalendar.MaxDate Then SH.FirstDate = Today
    End Sub

    ''' <summary>
    ''' Jumps to the chosen patient's next appointment on each press. It loads that patient's
    ''' SCHEDPAT rows in date order, takes the row at NextPatPosition, and moves the anchor date and
    ''' the provider tab or column to that row. After reloading, it finds the matching grid row.
    ''' Registered patients are matched on patient id plus SCHEDPAT id; new-patient rows are matched
    ''' on the name text in the cell. Find-from-top starts over at the earliest appointment.
    ''' </summary>
    Private Sub BtFindPat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFindPat.Click
        Me.Cursor = Cursors.WaitCursor
        Dim i As Integer, nProvTop As Integer, nProvId As Integer, ok As Boolean = False
        Dim nColTop As Integer = -1, dDate As Date, nPI As Integer, ds As DataView
        Dim oProv As SchProvDay, oCol As SchProvDay.Cell, nPatId As Integer, nSCHEDPATId As Integer = 0
        FindPatPressed = True
        Dim ndDateFirstDate As Date = SH.FirstDate, nColSelect As Integer, sNewPatNameSearch As String = ""
        ' Find-from-top gives index 0 over the unfiltered list. A changed patient gives index 0
        ' over rows from the anchor date. The same patient again gives the next index. Example:
        ' three presses for one patient walk indexes 0, 1 and 2 of the same date-ordered list.
        If ChFindFromTop.Checked = True Then
            FindTopWasChecked = True
            NextPatPosition = 0
        ElseIf PatToFindChanged = True Then
            FindTopWasChecked = False
            DateFromToSearch = SH.FirstDate
            NextPatPosition = 0
        Else
            NextPatPosition += 1
        End If
        Select Case SchedulesView
            Case SchTypes.Day
                dDate = SH.FirstDate
            Case SchTypes.Providers
                dDate = SH.FirstDate
            Case SchTypes.Week
                dDate = DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridDays(TbProv.GridSelectedColumn).Day.DayDate
            Case Else
                mse("Er609")
        End Select
        ' PatientSearchIsNewPat tells which kind of id PatientSearchId holds and so which lookup
        ' runs. If nothing usable is selected, the method returns the cursor, focuses the search
        ' box and stops.
        Dim bFindNewPatient As Boolean = PatientSearchIsNewPat
        If bFindNewPatient Then
            'newly scheduled appointment
            sNewPatNameSearch = GetSelectedSchedulePatientText().ToUpper
            If sNewPatNameSearch.Length = 0 Then
                Me.Cursor = Cursors.Default
                TxPatientSearch.Focus()
                Exit Sub
            End If
        Else
            bFindNewPatient = False
            nPatId = GetSelectedSchedulePatientId()
            If nPatId < 1 Then
                Me.Cursor = Cursors.Default
                TxPatientSearch.Focus()
                Exit Sub
            End If
        End If
        If bFindNewPatient Then
            If ChFindFromTop.Checked = True Or FindTopWasChecked Then
                ' The new-patient lookup filters on the SCHEDPAT.ID taken from the chosen list
                ' row, not on a patient id.
                ds = DM.GetData("select ID,IDPROV,DATE,LASTNAME,FIRSTNAME from SCHEDPAT where ID=" & GetSelectedSchedulePatientId().ToString & " order by DATE")
            Else
                ' Later searches keep only rows dated strictly after DateFromToSearch.
                ds = DM.GetData("select ID,IDPROV,DATE,LASTNAME,FIRSTNAME from SCHEDPAT where DATE>" & Main.DtoC(DateFromToSearch) & "and ID=" & GetSelectedSchedulePatientId().ToString & "  order by DATE")
            End If
        Else
            If ChFindFromTop.Checked = True Or FindTopWasChecked = True Then
                ds = DM.GetData("select ID,IDPROV,DATE from SCHEDPAT where IDPAT=" & nPatId.ToString & " order by DATE")
            Else
                ' Here rows dated on or after DateFromToSearch are kept, so appointments on the
                ' anchor day itself are included.
                ds = DM.GetData("select ID,IDPROV,DATE from SCHEDPAT where IDPAT=" & nPatId.ToString & " and DATE>=" & DtoC(DateFromToSearch) & " order by DATE")
            End If
        End If
        ok = False
        ' The row count must exceed the index. When presses run past the last appointment, ok
        ' stays False, the anchor is restored and Not Found is shown.
        If ds.Count > NextPatPosition Then
            dDate = CType(ds(NextPatPosition)("DATE"), Date)
            nSCHEDPATId = CType(ds(NextPatPosition)("ID"), Integer)
            Select Case SchedulesView
                Case SchTypes.Day
                    SH.FirstDate = dDate
                Case SchTypes.Providers
                    SH.FirstDate = dDate
                Case SchTypes.Week
                    ' Week view anchors on the week start and keeps the weekday offset as the
                    ' column. The scan below uses that column.
                    SH.FirstDate = GetFirstDayOfWeek(dDate)
                    nColSelect = dDate.Subtract(SH.FirstDate).Days
                Case Else
                    mse("Er609")
            End Select
            ' The appointment's provider must still be in SH.Providers. If it is not, ok stays
            ' False and the result counts as not found. nProvTop is the provider's index, used as
            ' the tab in Day and Week views and as the column in Providers view.
            nProvId = CType(ds(NextPatPosition)("IDPROV"), Integer)
            For i = 0 To SH.Providers.Count - 1
                If SH.Providers(i).Id = nProvId Then
                    ok = True
                    nProvTop = i
                    Exit For
                End If
            Next
        End If
        ' This is cleared even when nothing is found, so the next press continues from
        ' NextPatPosition + 1.
        PatToFindChanged = False
        If ok = False Then
            Me.Cursor = Cursors.Default
            SH.FirstDate = ndDateFirstDate
            Msg("Not Found!")
            Exit Sub
        End If
        ' Captions come first, then the grids for the new date. The grids must be rebuilt before
        ' the row scan below reads their cells.
        RefreshCalendarData()
        ReLoadData()
        Select Case SchedulesView
            Case SchTypes.Day
                If bFindNewPatient Then
                    ' Day view scans the single day column held by the provider's tab.
                    oProv = DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.GridCol
                    For nPI = 0 To oProv.Count - 1
                        oCol = oProv.Item(nPI)
                        ' New-patient cells match when the upper-cased last name, a space and the
                        ' first name contain the search text, and the first such row wins.
                        ' Example: the search DOE JA matches a cell for Doe / Jane.
                        If (oCol.PatLastName.Trim & " " & oCol.PatFirstName.Trim).ToUpper.IndexOf(sNewPatNameSearch) > -1 Then
                            nColTop = nPI
                            Exit For
                        End If
                    Next
                Else
                    oProv = DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.GridCol
                    For nPI = 0 To oProv.Count - 1
                        oCol = oProv.Item(nPI)
                        ' Registered patients need both the patient id and the SCHEDPAT id to
                        ' match. This picks the exact appointment when the patient has two on the
                        ' same day.
                        If oCol.IdPatient = nPatId And oCol.Id = nSCHEDPATId Then
                            nColTop = nPI
                            Exit For
                        End If
                    Next
                End If
            Case SchTypes.Providers
                If bFindNewPatient Then
                    ' Providers view keeps every provider in tab 0, so the provider's index
                    ' selects the day column.
                    oProv = DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.GridDays(nProvTop).Day
                    For nPI = 0 To oProv.Count - 1
                        oCol = oProv.Item(nPI)
                        If (oCol.PatLastName.Trim & " " & oCol.PatFirstName.Trim).ToUpper.IndexOf(sNewPatNameSearch) > -1 Then
                            nColTop = nPI
                            Exit For
                        End If
                    Next
                Else
                    oProv = DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.GridDays(nProvTop).Day
                    For nPI = 0 To oProv.Count - 1
                        oCol = oProv.Item(nPI)
                        If oCol.IdPatient = nPatId And oCol.Id = nSCHEDPATId Then
                            nColTop = nPI
                            Exit For
                        End If
                    Next
                End If
            Case SchTypes.Week
                If bFindNewPatient Then
                    ' Week view uses the provider's tab and the weekday column found earlier.
                    oProv = DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.GridDays(nColSelect).Day
                    For nPI = 0 To oProv.Count - 1
                        oCol = oProv.Item(nPI)
                        If (oCol.PatLastName.Trim & " " & oCol.PatFirstName.Trim).ToUpper.IndexOf(sNewPatNameSearch) > -1 Then
                            nColTop = nPI
                            Exit For
                        End If
                    Next
                Else
                    oProv = DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.GridDays(nColSelect).Day
                    For nPI = 0 To oProv.Count - 1
                        oCol = oProv.Item(nPI)
                        If oCol.IdPatient = nPatId And oCol.Id = nSCHEDPATId Then
                            nColTop = nPI
                            Exit For
                        End If
                    Next
                End If
            Case Else
                mse("Er609")
        End Select

        ' nColTop stays -1 when no cell matched, and that value is passed as the selected row.
        TbProv.GridSelectedIndex = nColTop
        Select Case SchedulesView
            Case SchTypes.Day
                TbProv.SelectedIndex = nProvTop
                TbProv.GridSelectedColumn = nColSelect
                If TbProv.TabPages.Count > 0 Then
                    DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.Invalidate()
                    DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.Focus()
                End If
            Case SchTypes.Providers
                ' Providers view highlights the provider's column instead of switching tabs.
                TbProv.GridSelectedColumn = nProvTop
                If TbProv.TabPages.Count > 0 Then
                    DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.Invalidate()
                    DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.Focus()
                End If
            Case SchTypes.Week
                TbProv.SelectedIndex = nProvTop
                TbProv.GridSelectedColumn = nColSelect
                If TbProv.TabPages.Count > 0 Then
                    DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.Invalidate()
                    DirectCast(TbProv.TabPages(nProvTop), SchTabPage).Grid1.Focus()
                End If
            Case Else
                mse("Er609")
        End Select
        ' Find-from-top applies once: the box is unchecked after a jump, while FindTopWasChecked
        ' keeps later presses on the unfiltered list until another patient is chosen.
        oCol = Nothing : oProv = Nothing : ChFindFromTop.Checked = False
        Me.Cursor = Cursors.Default
    End Sub
    '------------------------------------------------------------------ BtAllSuperBill_Click
    Private Sub BtAllSuperBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAllSuperBill.Click
        If IsInstalledPrinters() = False Then Exit Sub
        Dim dt As DataView = DM.GetData("SELECT IDPAT, SCHEDFR FROM SCHEDPAT WHERE IDPAT>0 AND DATE =" & DtoC(SH.FirstDate) & " AND NOT ISNEWPAT" & " ORDER BY SCHEDFR")
        If dt IsNot Nothing Then
            If dt.Count > 0 Then
                Dim al As New ArrayList, i As Integer
                WaitShow()
                SH.AppointmentDate = SH.FirstDate
                For i = 0 To dt.Count - 1
                    al.Add(CType(dt(i)("IDPAT"), Integer))
                Next
                Dim sb As New FrSuperBill(al, True)
                RF.Run(sb)
            Else
                Msg("There are no appointments for this day.")
            End If
        Else
            Msg("There are no appointments for this day.")
        End If
    End Sub
    Private Sub BtSmallCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSmallCalendar.Click
        ' Shows the calendar in place of the date button. The new date is committed later by a
        ' click or Enter on the calendar.
        CalendarExpanded = True
        SetControls()
        oCalendar.Focus()
    End Sub

    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        If IsInstalledPrinters() = False Then Exit Sub
        Dim oFr As New FrRptSchedGetProv
        RF.Run(oFr)
    End Sub

    ''' <summary>
    ''' Runs on GotFocus despite its name. It moves the calendar to a fixed centre x: 470 in Day
    ''' view and 550 in the others. Example: a width of 164 gives Left = 470 − 82 = 388 in Day view.
    ''' </summary>
    Private Sub oCalendar_HandleCreated(sender As Object, e As EventArgs) Handles oCalendar.GotFocus
        oCalendar.Invalidate()
        Select Case SchedulesView
            Case SchTypes.Day
                oCalendar.Left = 470 - CInt((oCalendar.Width) / 2)
            Case SchTypes.Providers
                oCalendar.Left = 550 - CInt((oCalendar.Width) / 2)
            Case SchTypes.Week
                oCalendar.Left = 550 - CInt((oCalendar.Width) / 2)
        End Select
    End Sub

    ''' <summary>
    ''' Enter makes the highlighted date the new anchor, snapped to the week start in Week view, and
    ''' reloads the grids. Escape closes the calendar and puts its selection back to the unchanged
    ''' anchor without reloading the grids.
    ''' </summary>
    Private Sub oCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oCalendar.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                e.Handled = True
                CalendarExpanded = False
                SH.FirstDate = oCalendar.SelectionStart
                Select Case SchedulesView
                    Case SchTypes.Week
                        SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
                    Case SchTypes.Day
                    Case SchTypes.Providers
                    Case Else
                        Main.mse("Er609")
                End Select
                SetControls()
                RefreshCalendarData()
                ReLoadData()
            Case ChrW(Keys.Escape)
                e.Handled = True
                CalendarExpanded = False
                oCalendar.SelectionStart = SH.FirstDate
                SetControls()
                RefreshCalendarData()
        End Select
    End Sub

    ''' <summary>
    ''' Handles MouseUp despite its name. It acts only when the hit lands on a day, including the
    ''' grey days of the neighbouring months. Clicks on the title or the arrows keep the calendar
    ''' open for month paging.
    ''' </summary>
    Private Sub oCalendar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oCalendar.MouseUp
        Dim p As Point, hit As MonthCalendar.HitTestInfo
        ' The point comes from Control.MousePosition converted to client coordinates rather than
        ' from the event arguments.
        p = oCalendar.PointToClient(Control.MousePosition)
        hit = oCalendar.HitTest(p)
        If hit.HitArea = MonthCalendar.HitArea.Date OrElse hit.HitArea = MonthCalendar.HitArea.NextMonthDate OrElse hit.HitArea = MonthCalendar.HitArea.PrevMonthDate Then
            CalendarExpanded = False
            oCalendar.SelectionStart = hit.Time
            SH.FirstDate = oCalendar.SelectionStart
            Select Case SchedulesView
                Case SchTypes.Week
                    SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
                Case SchTypes.Day
                Case SchTypes.Providers
                Case Else
                    Main.mse("Er609")
            End Select
            SetControls()
            ReLoadData()
            RefreshCalendarData()
        End If
    End Sub

    ''' <summary>
    ''' Bolds holidays only when the selection moves into another month. MonthCur compares the month
    ''' number alone, so moving from March of one year to March of another does not reload.
    ''' </summary>
    Private Sub oCalendar_DateChanged(sender As Object, e As DateRangeEventArgs) Handles oCalendar.DateChanged
        Dim d As Date = oCalendar.SelectionStart
        If MonthCur <> d.Month Then
            MonthCur = d.Month
            LoadHolidays(d)
        End If
    End Sub

    Private Sub LbDayOfWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LbDayOfWeek.Click
        ' Clicking the day caption opens the calendar just as the date button does.
        CalendarExpanded = True
        SetControls()
        oCalendar.Focus()
    End Sub

    Private Sub CmPatient_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmPatient.SelectedValueChanged
        PatToFindChanged = True
    End Sub

    ''' <summary>
    ''' Day and Providers views make up to 30 passes. Each pass records the date, steps it back by
    ''' ii days and reloads, and the loop ends once the date after the reload differs from the
    ''' recorded one. The steps grow (−1, −2, …) and each starts from the current value, so a pass
    ''' that does not end the loop leaves the date further back; after two passes the total is −3
    ''' days. Week view goes back seven days and snaps to the week start.
    ''' </summary>
    Private Sub BtPrevDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrevDay.Click
        Dim id As Date

        Select Case SchedulesView
            Case SchTypes.Day
                For ii As Integer = -1 To -30 Step -1
                    id = SH.FirstDate
                    SH.FirstDate = SH.FirstDate.AddDays(ii)
                    ReLoadData()
                    If id <> SH.FirstDate Then Exit For
                Next
                RefreshCalendarData()
                RePos()
            Case SchTypes.Providers
                For ii As Integer = -1 To -30 Step -1
                    id = SH.FirstDate
                    SH.FirstDate = SH.FirstDate.AddDays(ii)
                    ReLoadData()
                    If id <> SH.FirstDate Then Exit For
                Next
                RefreshCalendarData()
                RePos()
            Case SchTypes.Week
                EnsureValidFirstDate()
                SH.FirstDate = SH.FirstDate.AddDays(-7)
                SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
                ReLoadData()
                RefreshCalendarData()
                RePos()
            Case Else
                mse("Er609")
        End Select
    End Sub

    ''' <summary>
    ''' Makes a single step forward: one day in Day and Providers views, or seven days snapped to
    ''' the week start in Week view. Unlike the previous-day button, it does not call RePos
    ''' afterwards.
    ''' </summary>
    Private Sub BtNextDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNextDay.Click
        Select Case SchedulesView
            Case SchTypes.Day
                SH.FirstDate = SH.FirstDate.AddDays(1)
                ReLoadData()
                RefreshCalendarData()
            Case SchTypes.Providers
                SH.FirstDate = SH.FirstDate.AddDays(1)
                ReLoadData()
                RefreshCalendarData()
            Case SchTypes.Week
                EnsureValidFirstDate()
                SH.FirstDate = SH.FirstDate.AddDays(7)
                SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
                ReLoadData()
                RefreshCalendarData()
            Case Else
                mse("Er609")
        End Select
    End Sub

    ''' <summary>
    ''' Switches to Day view. It carries over the date of the selected column (from the selected tab
    ''' in Week view, from tab 0 in Providers view) and the column index. Clicking the
    ''' already-checked button unchecks it, and the Else branch checks it again, so a view button
    ''' stays on. The click is ignored while IsLoaded is False.
    ''' </summary>
    Private Sub BtDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDay.Click
        If IsLoaded = False Then Exit Sub
        Dim nColSelect As Integer = 0
        If BtDay.Checked = True Then
            Cursor = Cursors.WaitCursor
            BtProviders.Checked = False : BtWeek.Checked = False
            If SchedulesView = SchTypes.Week Then
                SH.FirstDate = DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridDays(TbProv.GridSelectedColumn).Day.DayDate
                nColSelect = TbProv.GridSelectedColumn
            End If
            If SchedulesView = SchTypes.Providers Then
                SH.FirstDate = DirectCast(TbProv.TabPages(0), SchTabPage).Grid1.GridDays(TbProv.GridSelectedColumn).Day.DayDate
                nColSelect = TbProv.GridSelectedColumn
            End If
            SchedulesView = SchTypes.Day
            If LoadData() = True Then IsLoaded = True : RefreshCalendarData()
            ' Day view always opens on the first provider tab, whatever tab or column was selected
            ' before.
            TbProv.SelectedIndex = 0
            TbProv.GridSelectedColumn = nColSelect
            SetControls()
            SetFormSize()
            RePos()
            Cursor = Cursors.Default
        Else : BtDay.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Switches to Week view and keeps the provider: Day view's tab index or Providers view's
    ''' column becomes the selected tab. The anchor is validated and snapped to its week start
    ''' before LoadData.
    ''' </summary>
    Private Sub BtWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtWeek.Click
        If IsLoaded = False Then Exit Sub
        Dim nProvIndex As Integer = 0
        If BtWeek.Checked = True Then
            Cursor = Cursors.WaitCursor
            BtDay.Checked = False : BtProviders.Checked = False
            If SchedulesView = SchTypes.Day Then
                nProvIndex = TbProv.SelectedIndex
            End If
            If SchedulesView = SchTypes.Providers Then
                nProvIndex = TbProv.GridSelectedColumn
            End If
            SchedulesView = SchTypes.Week
            EnsureValidFirstDate()
            SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
            If LoadData() = True Then IsLoaded = True : RefreshCalendarData()
            TbProv.SelectedIndex = nProvIndex
            SetControls()
            SetFormSize()
            RePos()
            Cursor = Cursors.Default
        Else : BtWeek.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' From Week view, the selected column's date becomes the single day shown. The old tab index
    ''' is stored as the column, so the same provider stays highlighted. From Day view the date is
    ''' kept and no column is carried over.
    ''' </summary>
    Private Sub BtProviders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProviders.Click
        If IsLoaded = False Then Exit Sub
        If BtProviders.Checked = True Then
            Cursor = Cursors.WaitCursor
            BtDay.Checked = False : BtWeek.Checked = False
            If SchedulesView = SchTypes.Week Then
                SH.FirstDate = DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridDays(TbProv.GridSelectedColumn).Day.DayDate
                TbProv.GridSelectedColumn = TbProv.SelectedIndex
            End If
            SchedulesView = SchTypes.Providers
            If LoadData() = True Then IsLoaded = True : RefreshCalendarData()
            SetControls()
            SetFormSize()
            RePos()
            Cursor = Cursors.Default
        Else : BtProviders.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grids for the current SH.FirstDate while keeping the user's place. The selected
    ''' tab, selected row and scroll top are saved before LoadData and put back only if they are
    ''' still in range. IsLoaded is False during the rebuild, so Resize and RefreshCalendarData do
    ''' nothing in between. A failed data check sets IsNeedClose and skips the reload.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        Dim dDate As Date = SH.FirstDate
        If IsDataOk(False) = False Then IsNeedClose = True : Exit Sub
        Select Case SchedulesView
            Case SchTypes.Day
                Cursor = Cursors.WaitCursor
                IsLoaded = False
                Dim nSelTab As Integer = TbProv.SelectedIndex
                Dim nGridTop As Integer = TbProv.GridSelectedIndex
                Dim nNewTopIndex As Integer = TbProv.GridTopIndex
                LoadData()
                If nSelTab <= TbProv.TabPages.Count - 1 Then
                    TbProv.SelectedIndex = nSelTab
                End If
                If nGridTop < DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridCol.Count Then
                    TbProv.GridSelectedIndex = nGridTop
                End If
                ' The saved scroll top is kept only if GridHeightRows rows still fit below it.
                ' Example: with GridCol.Count 40 and GridHeightRows 25, a saved top up to 15 is
                ' kept and a saved 20 is dropped.
                If nNewTopIndex <= DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridCol.Count - DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridHeightRows Then
                    TbProv.GridTopIndex = nNewTopIndex
                End If
                ' Only Day view writes the date back into the calendar before the captions
                ' refresh. It also does not call SetControls or RePos as the other two views do.
                oCalendar.SelectionStart = dDate
                RefreshCalendarData()
                IsLoaded = True
                Cursor = Cursors.Default
            Case SchTypes.Providers
                Cursor = Cursors.WaitCursor
                IsLoaded = False
                Dim nSelTab As Integer = TbProv.SelectedIndex
                Dim nGridTop As Integer = TbProv.GridSelectedIndex
                Dim nNewTopIndex As Integer = TbProv.GridTopIndex
                LoadData()
                If nSelTab <= TbProv.TabPages.Count - 1 Then
                    TbProv.SelectedIndex = nSelTab
                End If
                If nGridTop <= DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridCol.Count Then
                    TbProv.GridSelectedIndex = nGridTop
                End If
                If nNewTopIndex <= DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridCol.Count - DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridHeightRows Then
                    TbProv.GridTopIndex = nNewTopIndex
                End If
                IsLoaded = True : SetControls()
                RefreshCalendarData() : RePos()
                Cursor = Cursors.Default
                WaitDelete()
            Case SchTypes.Week
                Cursor = Cursors.WaitCursor
                IsLoaded = False
                Dim nSelTab As Integer = TbProv.SelectedIndex
                Dim nGridTop As Integer = TbProv.GridSelectedIndex
                Dim nNewTopIndex As Integer = TbProv.GridTopIndex
                LoadData()
                If nSelTab <= TbProv.TabPages.Count - 1 Then
                    TbProv.SelectedIndex = nSelTab
                End If
                If nGridTop <= DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridCol.Count Then
                    TbProv.GridSelectedIndex = nGridTop
                End If
                If nNewTopIndex <= DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridCol.Count - DirectCast(TbProv.TabPages(TbProv.SelectedIndex), SchTabPage).Grid1.GridHeightRows Then
                    TbProv.GridTopIndex = nNewTopIndex
                End If
                IsLoaded = True : SetControls()
                RefreshCalendarData() : RePos()
                Cursor = Cursors.Default
                WaitDelete()
            Case Else
                mse("Er609")
        End Select
        TbProv.Invalidate()
        Me.Refresh()
    End Sub

    Public Sub MoveDataLeft()
        ' Moves to the previous provider tab and stops at the first one; MoveDataRight stops at
        ' the last one.
        If TbProv.SelectedIndex > 0 Then TbProv.SelectedIndex -= 1
    End Sub
    Public Sub MoveDataRight()
        If TbProv.SelectedIndex < TbProv.TabPages.Count - 1 Then TbProv.SelectedIndex += 1
    End Sub
    ''' <summary>
    ''' Opens the appointment editor for the selected cell of oGrid. A break cell with no
    ''' appointment is ignored. For an assigned cell, the editor gets the booking's first cell
    ''' (FirstCellIndex), so a booking that spans several rows is edited from its start. The
    ''' provider id, name and date are copied onto the cell from its column. The cell is reloaded,
    ''' and the record is locked before FrSchProviderEdit opens in edit or new mode.
    ''' </summary>
    Public Sub EditProvSchedule(ByVal oGrid As GridSchedules)
        Dim oCol As SchProvDay.Cell = Nothing, oColTop As SchProvDay = Nothing
        Cursor = Cursors.WaitCursor
        Select Case SchedulesView
            Case SchTypes.Day
                'Day
                oCol = oGrid.GridCol(TbProv.GridSelectedIndex)
            Case SchTypes.Providers
                ' Day columns in Providers and Week views can hold fewer rows than the selected
                ' index. In that case nothing opens.
                If oGrid.GridDays(TbProv.GridSelectedColumn).Day.Count <= TbProv.GridSelectedIndex Then Cursor = Cursors.Default : Exit Sub
                oCol = oGrid.GridDays(TbProv.GridSelectedColumn).Day(TbProv.GridSelectedIndex)
            Case SchTypes.Week
                'Week
                If oGrid.GridDays(TbProv.GridSelectedColumn).Day.Count <= TbProv.GridSelectedIndex Then Cursor = Cursors.Default : Exit Sub
                oCol = oGrid.GridDays(TbProv.GridSelectedColumn).Day(TbProv.GridSelectedIndex)
            Case Else
                mse("Er609")
        End Select
        Dim nGridTopRow As Integer = TbProv.GridSelectedIndex
        If oCol.IsBreak = True And oCol.IsAssigned = False Then Cursor = Cursors.Default : Exit Sub
        If oCol.IsAssigned = True Then
            nGridTopRow = oCol.FirstCellIndex
            ' A negative FirstCellIndex reports Er535, and the clicked cell itself is used.
            If nGridTopRow < 0 Then
                mse("Er535")
            Else
                Select Case SchedulesView
                    Case SchTypes.Day
                        oCol = oGrid.GridCol(nGridTopRow)
                    Case SchTypes.Providers
                        oCol = oGrid.GridDays(TbProv.GridSelectedColumn).Day(nGridTopRow)
                    Case SchTypes.Week
                        oCol = oGrid.GridDays(TbProv.GridSelectedColumn).Day(nGridTopRow)
                    Case Else
                        mse("Er609")
                End Select
            End If
        End If
        Select Case SchedulesView
            Case SchTypes.Day
                'Day
                oColTop = oGrid.GridCol
                oCol.IdProv = oGrid.GridCol.IdProv
                oCol.ProvName = oGrid.GridCol.HeaderProvName
                oCol.DayDate = oGrid.GridCol.DayDate
            Case SchTypes.Providers
                oColTop = oGrid.GridDays(TbProv.GridSelectedColumn).Day
                oCol.IdProv = oColTop.IdProv
                oCol.ProvName = oColTop.HeaderProvName
                oCol.DayDate = oColTop.DayDate
            Case SchTypes.Week
                oColTop = oGrid.GridDays(TbProv.GridSelectedColumn).Day
                oCol.IdProv = oColTop.IdProv
                oCol.ProvName = oColTop.HeaderProvName
                oCol.DayDate = oColTop.DayDate
            Case Else
                mse("Er609")
        End Select
        Dim oFr As FrSchProviderEdit = Nothing
        ' oldIsAssigned is read before SH.ReLoadCell. A cell that looked free but reloads as
        ' assigned with an empty patient name triggers a full refresh, and the user must confirm
        ' before editing.
        Dim oldIsAssigned As Boolean = oCol.IsAssigned
        SH.ReLoadCell(oCol)
        If oCol.IsAssigned = True Then
            If oldIsAssigned = False Then
                If oCol.PatFirstName.Trim = "" AndAlso oCol.PatLastName.Trim = "" Then
                    SchedulesRefresh()
                    If MessageBox.Show("Time slot is already booked by another networked user, are you sure you want to edit the current time slot?", C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.Yes Then Cursor = Cursors.Default : Exit Sub
                End If
            End If
            ' If the lock fails, no editor opens and RF.RefreshData(RF.C_Schedules, 0) is called
            ' instead.
            If DM.RecordScheduleLock(oCol) Then
                oFr = New FrSchProviderEdit(C_EDIT, oCol, oColTop, nGridTopRow)
                RF.Run(oFr)
            Else
                RF.RefreshData(RF.C_Schedules, 0)
            End If
        Else
            If DM.RecordScheduleLock(oCol) Then
                oFr = New FrSchProviderEdit(C_NEW, oCol, oColTop, nGridTopRow)
                RF.Run(oFr)
            Else
                RF.RefreshData(RF.C_Schedules, 0)
            End If
        End If
        Cursor = Cursors.Default
    End Sub

    Public Sub CloseCancel()
        Me.Close()
    End Sub

    Private Sub SchedulesRefresh()
        ' The wait indicator brackets the refresh so it is shown during the call and removed
        ' afterwards.
        WaitShow()
        RF.RefreshData(RF.C_Schedules, 0)
        WaitDelete()
    End Sub

    ''' <summary>
    ''' Picks the tab loader for the current view, restores the provider-warning checkbox, bolds the
    ''' anchor month's holidays and lays out the tabs. Every path shown returns True, so the If
    ''' LoadData() = True tests elsewhere always pass. IsLoaded is False only inside this call.
    ''' </summary>
    Private Function LoadData() As Boolean
        IsLoaded = False
        Select Case SchedulesView
            Case SchTypes.Day
                SH.LoadTabPagesOneDay(TbProv, Me)
            Case SchTypes.Providers
                SH.LoadTabProviders(TbProv, Me)
            Case SchTypes.Week
                SH.LoadTabPagesWeek(TbProv, Me)
            Case Else
                mse("Er609")
        End Select
        ' Setting Checked raises ChPatProvWarning_CheckedChanged when the value differs, and that
        ' handler writes the same value back.
        ChPatProvWarning.Checked = SI.IsWarnProvSched
        LoadHolidays(SH.FirstDate)
        TbProv.RePos()
        IsLoaded = True
        Return True
    End Function
    ''' <summary>
    ''' Clears all bolded dates, then bolds each HOLIDAY row in dDate's year and month. Grey days
    ''' from the neighbouring months shown by the calendar are therefore not bolded.
    ''' </summary>
    Private Sub LoadHolidays(ByVal dDate As Date)
        Dim ds As DataView, nM As Integer, i As Integer, nY As Integer
        oCalendar.RemoveAllBoldedDates()
        oCalendar.Refresh()
        nM = dDate.Month
        nY = dDate.Year
        'load holidays
        ds = DM.GetData("select * from HOLIDAY where year(DATE)=" & nY.ToString & " and month(DATE)=" & nM.ToString)
        For i = 0 To ds.Count - 1
            oCalendar.AddBoldedDate(CType(ds(i).Item("DATE"), Date))
        Next
        ' The DataView's table is cleared and the view disposed once the dates are copied into the
        ' calendar.
        ds.Table.Clear() : ds.Dispose() : ds = Nothing
    End Sub
    ''' <summary>
    ''' Normalises SH.FirstDate, first into the calendar range and then to the week start in Week
    ''' view. It selects that date in the calendar and writes the date captions. Day and Providers
    ''' views show one date; Week view shows d1 through d1 + 6, so a week starting on the 2nd ends
    ''' on the 8th. The today colours compare d1 only, so in Week view they apply only when the week
    ''' begins today.
    ''' </summary>
    Private Sub RefreshCalendarData()
        Dim d1 As Date, d2 As Date
        If IsLoaded = False Then Exit Sub
        'in week view FirstDate is the start of the week
        EnsureValidFirstDate()
        If SchedulesView = SchTypes.Week Then SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
        d1 = SH.FirstDate : d2 = SH.FirstDate.AddDays(+6)
        oCalendar.SelectionStart = d1 : oCalendar.SelectionEnd = d1
        Select Case SchedulesView
            Case SchTypes.Day
                BtSmallCalendar.Text = Months(d1.Month) & " " & d1.Day.ToString & ", " & d1.Year.ToString
                LbDayOfWeek.Text = d1.ToString("dddd  M/d/yyyy") & If(d1.Date = Date.Today, "   TODAY", "")
            Case SchTypes.Providers
                BtSmallCalendar.Text = Months(d1.Month) & " " & d1.Day.ToString & ", " & d1.Year.ToString
                LbDayOfWeek.Text = d1.ToString("dddd  M/d/yyyy") & If(d1.Date = Date.Today, "   TODAY", "")
            Case SchTypes.Week
                BtSmallCalendar.Text = GetDateAsString224(d1) & "-" & GetDateAsString224(d2)
                LbDayOfWeek.Text = "Week of " & GetDateAsString224(d1) & "-" & GetDateAsString224(d2)
            Case Else
                mse("Er609")
        End Select
        If d1.Date = Date.Today Then
            LbDayOfWeek.BackColor = Color.FromArgb(225, 235, 248)
            LbDayOfWeek.ForeColor = Color.FromArgb(26, 95, 168)
        Else
            LbDayOfWeek.BackColor = Color.FromArgb(245, 247, 250)
            LbDayOfWeek.ForeColor = Color.FromArgb(60, 80, 110)
        End If
    End Sub
    ''' <summary>
    ''' Sets a minimum size for the current view on every call. A saved or default size and position
    ''' is applied only on the first call, tracked by _schedFormSizeInitDone, so later view switches
    ''' keep the user's bounds. Every call ends with a Refresh and a full RePos.
    ''' </summary>
    Private Sub SetFormSize()
        Dim nMinWidth As Integer, nMinHeight As Integer
        Select Case SchedulesView
            Case SchTypes.Day
                nMinWidth = 1150 : nMinHeight = 700
            Case SchTypes.Providers
                nMinWidth = 1150 : nMinHeight = 740
            Case SchTypes.Week
                nMinWidth = 1150 : nMinHeight = 740
            Case Else
                mse("Er609")
                Exit Sub
        End Select
        Me.MinimumSize = New System.Drawing.Size(nMinWidth, nMinHeight)
        'only set initial size & position once. On mode switch (Day/Week/Providers) preserve
        'user's resize/reposition.
        If _schedFormSizeInitDone = False Then
            _schedFormSizeInitDone = True
            ' A saved size is used only when both dimensions meet this view's minimum. Example: a
            ' saved width of 1100 against the 1150 minimum falls back to the defaults, 1250 × 930
            ' in Day view.
            If US.LsSchWinWidth >= nMinWidth AndAlso US.LsSchWinHeight >= nMinHeight Then
                'restore previous window size
                Width = US.LsSchWinWidth
                Height = US.LsSchWinHeight
                'check if saved position lands on any connected screen
                Dim isOnScreen As Boolean = False
                ' The test is intersection, not containment, so a window that is only partly on a
                ' monitor is restored where it was.
                Dim savedRect As New System.Drawing.Rectangle(US.LsSchWinLeft, US.LsSchWinTop, US.LsSchWinWidth, US.LsSchWinHeight)
                For Each scr As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
                    If scr.WorkingArea.IntersectsWith(savedRect) Then
                        isOnScreen = True
                        Exit For
                    End If
                Next
                If isOnScreen Then
                    Left = US.LsSchWinLeft
                    Top = US.LsSchWinTop
                Else
                    'saved position is off-screen (e.g. laptop undocked), revert to center
                    CenterOnFrMain()
                End If
            Else
                'first launch: use a large default size
                Select Case SchedulesView
                    Case SchTypes.Day
                        Width = 1250 : Height = 930
                    Case Else
                        Width = 1280 : Height = 1065
                End Select
                CenterOnFrMain()
            End If
        End If
        Refresh()
        RePos()
    End Sub

    'build top bar, search bar, footer bar and sidebar container, and move existing action buttons into the sidebar.
    Private Sub BuildScheduleChrome()
        If PnTopBar Is Nothing Then
            PnTopBar = New Panel()
            PnTopBar.TabStop = False
            Controls.Add(PnTopBar)
            ' The last child index is the back of the z-order, so the new panel sits behind the
            ' existing controls.
            Controls.SetChildIndex(PnTopBar, Controls.Count - 1)
        End If
        If PnSearchBar Is Nothing Then
            PnSearchBar = New Panel()
            PnSearchBar.TabStop = False
            Controls.Add(PnSearchBar)
            Controls.SetChildIndex(PnSearchBar, Controls.Count - 1)
        End If
        If PnFooterBar Is Nothing Then
            PnFooterBar = New Panel()
            PnFooterBar.TabStop = False
            Controls.Add(PnFooterBar)
            Controls.SetChildIndex(PnFooterBar, Controls.Count - 1)
        End If
        If LbShellTitle Is Nothing Then
            LbShellTitle = New Label()
            LbShellTitle.AutoSize = True
            LbShellTitle.Font = New Drawing.Font("Microsoft Sans Serif", 12.0!, Drawing.FontStyle.Bold)
            Controls.Add(LbShellTitle)
            ' Index 0 puts the title in front; it is later parented to PnTopBar.
            Controls.SetChildIndex(LbShellTitle, 0)
        End If
        'sidebar panel on the left
        If PnSidebar Is Nothing Then
            PnSidebar = New Panel()
            PnSidebar.TabStop = False
            PnSidebar.BackColor = Color.White
            Controls.Add(PnSidebar)
            ' The panels are not WithEvents, so their handlers are attached by hand.
            ' PnSidebar_Paint draws the sidebar's right border.
            AddHandler PnSidebar.Paint, AddressOf PnSidebar_Paint
        End If
        'add appointment button
        If BtAddAppt Is Nothing Then
            BtAddAppt = New Button()
            BtAddAppt.Text = "+ Add Appointment"
            BtAddAppt.FlatStyle = FlatStyle.Flat
            BtAddAppt.FlatAppearance.BorderColor = Color.FromArgb(26, 95, 168)
            BtAddAppt.BackColor = Color.FromArgb(26, 95, 168)
            BtAddAppt.ForeColor = Color.White
            BtAddAppt.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Regular)
            BtAddAppt.Cursor = Cursors.Hand
            Controls.Add(BtAddAppt)
            AddHandler BtAddAppt.Click, AddressOf BtAddAppt_Click
        End If
        'sidebar section label for Providers list
        If _sidebarProvSection Is Nothing Then
            _sidebarProvSection = New Label()
            _sidebarProvSection.Text = "PROVIDERS / ROOMS"
            _sidebarProvSection.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Bold)
            _sidebarProvSection.ForeColor = Color.FromArgb(40, 60, 90)
            _sidebarProvSection.BackColor = Color.Transparent
            _sidebarProvSection.AutoSize = False
            _sidebarProvSection.TextAlign = ContentAlignment.MiddleLeft
            PnSidebar.Controls.Add(_sidebarProvSection)
        End If
        'scrollable panel for provider rows so the list never overflows
        If _sidebarProvListPanel Is Nothing Then
            _sidebarProvListPanel = New Panel()
            _sidebarProvListPanel.AutoScroll = True
            _sidebarProvListPanel.BackColor = Color.White
            _sidebarProvListPanel.TabStop = False
            PnSidebar.Controls.Add(_sidebarProvListPanel)
        End If
        'ACTIONS section label
        If _sidebarActionsSection Is Nothing Then
            _sidebarActionsSection = New Label()
            _sidebarActionsSection.Text = "ACTIONS"
            _sidebarActionsSection.Font = New Drawing.Font("Microsoft Sans Serif", 7.5!, Drawing.FontStyle.Bold)
            _sidebarActionsSection.ForeColor = Color.FromArgb(140, 155, 175)
            _sidebarActionsSection.BackColor = Color.Transparent
            _sidebarActionsSection.AutoSize = False
            _sidebarActionsSection.TextAlign = ContentAlignment.MiddleLeft
            PnSidebar.Controls.Add(_sidebarActionsSection)
        End If
        'move action buttons into sidebar, moving them with Parent = PnSidebar
        BtEdit.Parent = PnSidebar
        BtEHR.Parent = PnSidebar
        BtAllSuperBill.Parent = PnSidebar
        BtPrint.Parent = PnSidebar
        BtClose.Parent = PnSidebar
        'sidebar action button style: white background, dark-blue text
        Dim ActionFore As Color = Color.FromArgb(45, 65, 95)
        BtEdit.BackColor = Color.White : BtEdit.ForeColor = ActionFore
        BtEHR.BackColor = Color.White : BtEHR.ForeColor = ActionFore
        BtAllSuperBill.BackColor = Color.White : BtAllSuperBill.ForeColor = ActionFore
        BtPrint.BackColor = Color.White : BtPrint.ForeColor = ActionFore
        BtClose.BackColor = Color.White : BtClose.ForeColor = Color.FromArgb(140, 50, 50)
        'panel backgrounds
        PnTopBar.BackColor = Color.White
        PnSearchBar.BackColor = Color.White
        PnFooterBar.BackColor = Color.White
        ' The form's own grey shows between the white bars and the sidebar.
        BackColor = Color.FromArgb(245, 247, 250)
        LbShellTitle.Parent = PnTopBar
        LbShellTitle.Text = "Schedules"
        LbShellTitle.BackColor = Color.Transparent
        LbShellTitle.ForeColor = Color.FromArgb(30, 50, 80)
        Lb1.BackColor = Color.White
    End Sub

    'apply shell styling to the navigation, view and find controls
    Private Sub ApplyScheduleShellStyles()
        BtPrevDay.BackColor = Color.FromArgb(245, 247, 250)
        BtPrevDay.ForeColor = Color.FromArgb(30, 50, 80)
        BtNextDay.BackColor = Color.FromArgb(245, 247, 250)
        BtNextDay.ForeColor = Color.FromArgb(30, 50, 80)
        BtSmallCalendar.BackColor = Color.FromArgb(245, 247, 250)
        BtSmallCalendar.ForeColor = Color.FromArgb(30, 50, 80)
        BtDay.FlatStyle = FlatStyle.Flat
        BtWeek.FlatStyle = FlatStyle.Flat
        BtProviders.FlatStyle = FlatStyle.Flat
        BtDay.BackColor = Color.FromArgb(235, 240, 247)
        BtWeek.BackColor = Color.FromArgb(235, 240, 247)
        BtProviders.BackColor = Color.FromArgb(235, 240, 247)
        BtDay.ForeColor = Color.FromArgb(60, 90, 130)
        BtWeek.ForeColor = Color.FromArgb(60, 90, 130)
        BtProviders.ForeColor = Color.FromArgb(60, 90, 130)
        ' All three view buttons were reset to the inactive colours just above. Only the active
        ' view's button is filled here, so switching views never leaves two buttons highlighted.
        Select Case SchedulesView
            Case SchTypes.Day
                BtDay.BackColor = Color.FromArgb(26, 95, 168)
                BtDay.ForeColor = Color.White
            Case SchTypes.Week
                BtWeek.BackColor = Color.FromArgb(26, 95, 168)
                BtWeek.ForeColor = Color.White
            Case SchTypes.Providers
                BtProviders.BackColor = Color.FromArgb(26, 95, 168)
                BtProviders.ForeColor = Color.White
        End Select
        Lb1.ForeColor = Color.FromArgb(80, 100, 130)
        Lb1.Text = "Find Empty Slot"
        Lb3.ForeColor = Color.FromArgb(80, 100, 130)
        Lb3.Text = "Patient:"
        BtFind.BackColor = Color.FromArgb(245, 247, 250)
        BtFind.ForeColor = Color.FromArgb(26, 95, 168)
        BtFindPat.BackColor = Color.FromArgb(245, 247, 250)
        BtFindPat.ForeColor = Color.FromArgb(26, 95, 168)
        BtFindPat.Text = ""
        ChFindFromTop.ForeColor = Color.FromArgb(80, 100, 130)
    End Sub
    ''' <summary>
    ''' Lays out the whole form from ClientSize on each call. The chrome bars go across the top,
    ''' then the navigation and find row, the day caption, the tab grid filling the rest, and the
    ''' sidebar with its action buttons stacked from the bottom. The sidebar provider labels are
    ''' rebuilt on each call, so they always follow SH.Providers.
    ''' </summary>
    Public Overrides Sub RePos()
        'layout constants
        Const OUTER_MARGIN As Integer = 18
        Const TOP_BAR_H As Integer = 58
        Const SEARCH_BAR_H As Integer = 54
        Const TEXT_PAD_Y As Integer = 17       'vertical padding for top bar controls
        Const GRID_MARGIN As Integer = 8       'height of the footer strip and bottom margin of grid area
        Const BTN_GAP_H As Integer = 6         'horizontal gap between view buttons
        Const SIDEBAR_W As Integer = 190
        Const SB_PAD As Integer = 10
        Const SB_GAP As Integer = 10
        'Layout zones
        Dim sbLeft As Integer = SIDEBAR_W + SB_GAP
        ' The grid area is the client width minus the sidebar and 22 pixels. Example: a client
        ' width of 1234 gives 1234 − 190 − 22 = 1022, starting at x 200.
        Dim sbWidth As Integer = ClientSize.Width - SIDEBAR_W - 22
        ' This is read before PnSearchBar is placed further down, so it holds the bounds from the
        ' previous pass. Once set, 58 + 54 = 112 puts the nav row at y 120 and the caption at y
        ' 154.
        Dim searchBarBottom As Integer = PnSearchBar.Bottom
        Dim dateNavTopY As Integer = searchBarBottom + 8          'y for nav row (date/day buttons)
        Dim calOkTopY As Integer = dateNavTopY + 34
        'local variable
        Dim nHeightGrid As Integer
        'set positions
        SpBox0.Visible = False
        SpBox1.Visible = False
        SpBox2.Visible = False
        Lb2.Visible = False
        LbView.Visible = False
        LbReports.Visible = False
        LbDayOfWeek.Visible = True
        ChPatProvWarning.Visible = False
        'position chrome panels
        PnTopBar.SetBounds(0, 0, ClientSize.Width, TOP_BAR_H)
        PnSearchBar.SetBounds(0, TOP_BAR_H, ClientSize.Width, SEARCH_BAR_H)
        PnFooterBar.SetBounds(0, ClientSize.Height - GRID_MARGIN, ClientSize.Width, GRID_MARGIN)
        'keep the background panels behind the working controls
        PnTopBar.SendToBack()
        PnSearchBar.SendToBack()
        PnFooterBar.SendToBack()
        LbShellTitle.Left = OUTER_MARGIN : LbShellTitle.Top = TEXT_PAD_Y + 2
        SetPosCal(sbLeft, dateNavTopY)               'calendar toggle in the nav row
        'date button wide enough for its text and the arrow buttons
        BtSmallCalendar.Width = Math.Max(190, TextRenderer.MeasureText(BtSmallCalendar.Text, BtSmallCalendar.Font).Width + BtPrevDay.Width + BtNextDay.Width + 18)
        BtNextDay.Left = BtSmallCalendar.Left + BtSmallCalendar.Width - BtNextDay.Width - 2
        'widen view buttons to fit their text
        BtDay.Width = Math.Max(BtDay.Width, TextRenderer.MeasureText(BtDay.Text, BtDay.Font).Width + 18)
        BtWeek.Width = Math.Max(BtWeek.Width, TextRenderer.MeasureText(BtWeek.Text, BtWeek.Font).Width + 18)
        BtProviders.Width = Math.Max(BtProviders.Width, TextRenderer.MeasureText(BtProviders.Text, BtProviders.Font).Width + 18)
        BtDay.Top = dateNavTopY : BtWeek.Top = dateNavTopY : BtProviders.Top = dateNavTopY
        BtDay.Height = 26 : BtWeek.Height = 26 : BtProviders.Height = 26
        BtDay.Left = BtNextDay.Left + BtNextDay.Width + 18 : BtWeek.Left = BtDay.Left + BtDay.Width + BTN_GAP_H
        BtProviders.Left = BtWeek.Left + BtWeek.Width + BTN_GAP_H
        If BtAddAppt IsNot Nothing Then
            Dim BtAddApptW As Integer = Math.Max(130, TextRenderer.MeasureText(BtAddAppt.Text, BtAddAppt.Font).Width + 20)
            BtAddAppt.SetBounds(BtProviders.Left + BtProviders.Width + 16, dateNavTopY, BtAddApptW, 26)
            BtAddAppt.BringToFront()
        End If
        'find row right-aligns to the grid area: Find button, time, day-of-week, label
        Dim calRightX As Integer = sbLeft + sbWidth - 4
        Dim calOkSX As Integer = calRightX
        Dim calOkSY As Integer = dateNavTopY + 1
        ' The find controls are placed right to left with 5-pixel gaps. Example: calRightX 1218
        ' puts BtFind at 1158, CmTime at 1073 and CmDayOfWeek at 980, with Lb1 left of that.
        BtFind.Width = 60 : BtFind.Left = calOkSX - BtFind.Width
        CmTime.Width = 80 : CmTime.Left = BtFind.Left - 5 - CmTime.Width
        CmDayOfWeek.Width = 88 : CmDayOfWeek.Left = CmTime.Left - 5 - CmDayOfWeek.Width
        Lb1.Width = Math.Max(Lb1.Width, TextRenderer.MeasureText(Lb1.Text, Lb1.Font).Width + 4)
        Lb1.Left = CmDayOfWeek.Left - 5 - Lb1.Width
        'if the add button and the find controls overlap, move the find controls down a row
        If BtAddAppt IsNot Nothing AndAlso BtAddAppt.Right + 8 > Lb1.Left Then
            calOkSY = dateNavTopY + 30 : calOkTopY = calOkSY + 28
        End If
        BtFind.Top = calOkSY : CmTime.Top = calOkSY : CmDayOfWeek.Top = calOkSY : Lb1.Top = calOkSY + 3
        'Patient search row (right strip)
        Dim findPatBtnX As Integer = ClientSize.Width - 14
        ' BtFindPat is first placed from the right edge to work out where CmPatient goes, then
        ' placed again to its right. Both give the client width minus 42, because 28 + 8 and 190 +
        ' 8 balance.
        BtFindPat.Width = 28 : BtFindPat.Left = findPatBtnX - BtFindPat.Width
        BtFindPat.Top = TEXT_PAD_Y
        CmPatient.Width = 190
        CmPatient.Left = BtFindPat.Left - CmPatient.Width - 8
        CmPatient.Top = TEXT_PAD_Y + 1
        ' The search box takes the hidden combo's exact bounds, and the result list hangs 1 pixel
        ' below it, 140 tall, over whatever is underneath.
        If TxPatientSearch IsNot Nothing Then TxPatientSearch.SetBounds(CmPatient.Left, CmPatient.Top, CmPatient.Width, CmPatient.Height)
        If LbPatientSearchResults IsNot Nothing Then LbPatientSearchResults.SetBounds(CmPatient.Left, CmPatient.Bottom + 1, CmPatient.Width, 140)
        Lb3.Left = CmPatient.Left - Lb3.Width - 8 : Lb3.Top = TEXT_PAD_Y + 5
        BtFindPat.Left = CmPatient.Left + CmPatient.Width + 8
        ChFindFromTop.Left = CmPatient.Left : ChFindFromTop.Top = TEXT_PAD_Y + 24
        LbDayOfWeek.Left = sbLeft : LbDayOfWeek.Top = calOkTopY
        LbDayOfWeek.Width = sbWidth : LbDayOfWeek.Height = 26
        LbDayOfWeek.Font = New Drawing.Font("Microsoft Sans Serif", 10.0!, Drawing.FontStyle.Bold)
        LbDayOfWeek.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Sets the tab headers to a 1-pixel height; the sidebar labels act as the provider
        ' selector instead.
        TbProv.ItemSize = New Size(0, 1)
        'grid position
        nHeightGrid = PnFooterBar.Top - (LbDayOfWeek.Bottom + 2) - GRID_MARGIN
        SetPosTbProv(sbWidth, nHeightGrid)
        TbProv.Left = sbLeft : TbProv.Top = LbDayOfWeek.Bottom + 2
        BtAllSuperBill.Visible = True : BtEHR.Visible = True
        'sidebar: position container and action buttons, then build provider list and section labels
        If PnSidebar IsNot Nothing Then
            PnSidebar.SetBounds(0, PnSearchBar.Bottom, SIDEBAR_W, PnFooterBar.Top - PnSearchBar.Bottom)
            PnSidebar.BringToFront()
            Dim sbInnerW As Integer = SIDEBAR_W - 20
            Dim sbInnerX As Integer = 10
            Dim sbBtnH As Integer = 26
            'action buttons: anchor from bottom of sidebar
            Dim actY As Integer = PnSidebar.Height - sbBtnH - 10
            BtClose.SetBounds(sbInnerX, actY, sbInnerW, sbBtnH)
            actY = actY - (sbBtnH + 4)
            BtPrint.SetBounds(sbInnerX, actY, sbInnerW, sbBtnH)
            actY = actY - (sbBtnH + 4)
            BtAllSuperBill.SetBounds(sbInnerX, actY, sbInnerW, sbBtnH)
            actY = actY - (sbBtnH + 4)
            BtEHR.SetBounds(sbInnerX, actY, sbInnerW, sbBtnH)
            actY = actY - (sbBtnH + 4)
            BtEdit.SetBounds(sbInnerX, actY, sbInnerW, sbBtnH)
            'ACTIONS section label
            actY = actY - 22
            If _sidebarActionsSection IsNot Nothing Then _sidebarActionsSection.SetBounds(sbInnerX, actY, sbInnerW, 18)
            'PROVIDERS / ROOMS section label anchored at top of sidebar
            If _sidebarProvSection IsNot Nothing Then _sidebarProvSection.SetBounds(sbInnerX, SB_PAD, sbInnerW, 18)
            'provider list panel sits under the PROVIDERS / ROOMS label and above the ACTIONS label
            If _sidebarProvListPanel IsNot Nothing Then
                Dim sbProvTop As Integer = 32
                ' The provider list fills from y 32 down to 8 pixels above the ACTIONS label, and
                ' never less than 40 tall, however short the window.
                Dim sbProvBottom As Integer = If(_sidebarActionsSection IsNot Nothing, _sidebarActionsSection.Top - 8, actY - 8)
                _sidebarProvListPanel.SetBounds(sbInnerX, sbProvTop, sbInnerW, Math.Max(40, sbProvBottom - sbProvTop))
            End If
            BuildSidebarProviders()
            UpdateSidebarProvSelection()
        End If
        'keep top controls in front so the provider grid doesn't draw over them
        LbShellTitle.BringToFront()
        BtSmallCalendar.BringToFront()
        BtPrevDay.BringToFront()
        BtNextDay.BringToFront()
        BtDay.BringToFront()
        BtWeek.BringToFront()
        BtProviders.BringToFront()
        Lb1.BringToFront()
        CmDayOfWeek.BringToFront()
        CmTime.BringToFront()
        BtFind.BringToFront()
        Lb3.BringToFront()
        If TxPatientSearch IsNot Nothing Then TxPatientSearch.BringToFront()
        If LbPatientSearchResults IsNot Nothing Then LbPatientSearchResults.BringToFront()
        BtFindPat.BringToFront()
        ChFindFromTop.BringToFront()
        LbDayOfWeek.BringToFront()
    End Sub
    ''' <summary>
    ''' Places the empty-slot controls at fixed offsets from (nLeft, nTop): labels at +5, combos at
    ''' +95 on rows 30 apart, and the Find button at +125, +75.
    ''' </summary>
    Private Sub SetPosBox1(ByVal nLeft As Integer, ByVal nTop As Integer)
        SpBox1.Left = nLeft : SpBox1.Top = nTop
        'labels
        Lb1.Left = nLeft + 5 : Lb1.Top = nTop + 10
        Lb2.Left = nLeft + 5 : Lb2.Top = nTop + 40
        'controls
        CmDayOfWeek.Left = nLeft + 95 : CmDayOfWeek.Top = nTop + 10
        CmTime.Left = nLeft + 95 : CmTime.Top = nTop + 40
        'buttons 
        BtFind.Left = nLeft + 125 : BtFind.Top = nTop + 75
    End Sub

    ''' <summary>
    ''' Same pattern for the patient finder. The search box and result list follow the combo's
    ''' bounds, with a 120-pixel list instead of the 140 that RePos uses.
    ''' </summary>
    Private Sub SetPosBox2(ByVal nLeft As Integer, ByVal nTop As Integer)
        SpBox2.Left = nLeft : SpBox2.Top = nTop
        'labels
        Lb3.Left = nLeft + 5 : Lb3.Top = nTop + 10
        'controls
        CmPatient.Left = nLeft + 80 : CmPatient.Top = nTop + 10
        If TxPatientSearch IsNot Nothing Then TxPatientSearch.SetBounds(CmPatient.Left, CmPatient.Top, CmPatient.Width, CmPatient.Height)
        If LbPatientSearchResults IsNot Nothing Then LbPatientSearchResults.SetBounds(CmPatient.Left, CmPatient.Bottom + 1, CmPatient.Width, 120)
        ChFindFromTop.Left = nLeft + 80 : ChFindFromTop.Top = nTop + 40
        'buttons
        BtFindPat.Left = nLeft + 125 : BtFindPat.Top = nTop + 75
    End Sub

    ''' <summary>
    ''' Puts the date button at (x, y) with the arrows inset 2 pixels. The calendar goes at the same
    ''' x, 4 pixels below the button; its Top is the same in every view.
    ''' </summary>
    Private Sub SetPosCal(ByVal x As Integer, ByVal y As Integer)
        BtSmallCalendar.Width = 190
        BtPrevDay.Left = x + 2 : BtPrevDay.Top = y + 2
        BtSmallCalendar.Left = x : BtSmallCalendar.Top = y
        BtNextDay.Left = BtSmallCalendar.Left + BtSmallCalendar.Width - BtNextDay.Width - 2 : BtNextDay.Top = y + 2
        'Calendar
        Select Case SchedulesView
            Case SchTypes.Day
                oCalendar.Top = y + BtSmallCalendar.Height + 4
            Case SchTypes.Providers
                oCalendar.Top = y + BtSmallCalendar.Height + 4
            Case SchTypes.Week
                oCalendar.Top = y + BtSmallCalendar.Height + 4
            Case Else
                mse("Er609")
        End Select
        oCalendar.Left = x
    End Sub


    ''' <summary>
    ''' Sizes the tab control to the given area, then lets it lay out its own pages through
    ''' TbProv.RePos.
    ''' </summary>
    Private Sub SetPosTbProv(ByVal nWidth As Integer, ByVal nHeight As Integer)
        TbProv.Width = nWidth
        TbProv.Height = nHeight
        TbProv.RePos()
    End Sub

    ''' <summary>
    ''' Does nothing until IsLoaded is True and the width is above 160. Only sizes from the Normal
    ''' window state are saved, so maximised dimensions never become the restored size.
    ''' </summary>
    Private Sub Form_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If IsLoaded = True And Me.Width > 160 Then
            RePos()
            'save new size, so window opens at same size
            If Me.WindowState = FormWindowState.Normal Then
                US.LsSchWinWidth = Me.Width
                US.LsSchWinHeight = Me.Height
            End If
        End If
    End Sub

    Private Sub Form_Move(sender As Object, e As System.EventArgs) Handles Me.Move
        'save new position, so window opens at same place
        If IsLoaded = True AndAlso Me.WindowState = FormWindowState.Normal Then
            US.LsSchWinLeft = Me.Left
            US.LsSchWinTop = Me.Top
        End If
    End Sub

    Private Sub BtEHR_Click(sender As Object, e As EventArgs) Handles BtEHR.Click
        RunBrowser(SI.EHRWebSite)
    End Sub
    Private Sub ChPatProvWarning_CheckedChanged(sender As Object, e As EventArgs) Handles ChPatProvWarning.CheckedChanged
        ' The checkbox writes straight back to SI.IsWarnProvSched, the same value LoadData reads
        ' into it.
        SI.IsWarnProvSched = ChPatProvWarning.Checked
    End Sub
    ''' <summary>
    ''' Saves the settings once more and calls RF.Close(Me) when the window handle goes away.
    ''' FormClosing has already written the window bounds.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        US.SaveSettings()
        RF.Close(Me)
    End Sub

    'sidebar Add appointment button opens the editor for the selected slot of the current tab
    Private Sub BtAddAppt_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' With no tabs there is no grid, so nothing opens. In Providers view the single tab's grid
        ' is passed, and EditProvSchedule reads the selected column itself.
        If TbProv Is Nothing OrElse TbProv.TabPages.Count = 0 Then Exit Sub
        EditProvSchedule(DirectCast(TbProv.SelectedTab, SchTabPage).Grid1)
    End Sub

    'rebuild provider labels: one row per provider tab, selecting a row sets the active tab
    Private Sub BuildSidebarProviders()
        If _sidebarProvListPanel Is Nothing Then Exit Sub
        ' Old labels are detached and disposed before the rebuild, because RePos calls this method
        ' on each resize.
        For Each lb As Label In _sidebarProvLabels
            If lb.Parent IsNot Nothing Then lb.Parent.Controls.Remove(lb)
            lb.Dispose()
        Next
        _sidebarProvLabels.Clear()
        If SH.Providers Is Nothing OrElse SH.Providers.Count = 0 Then Exit Sub
        _sidebarProvListPanel.SuspendLayout()
        _sidebarProvListPanel.AutoScrollPosition = New Drawing.Point(0, 0)
        Dim labelTop As Integer = 0
        Dim labelW As Integer = Math.Max(24, _sidebarProvListPanel.ClientSize.Width - 2)
        For idx As Integer = 0 To SH.Providers.Count - 1
            Dim provLabel As New Label()
            provLabel.Text = "  " & SH.Providers(idx).Name
            ' Rows are 30 pixels tall with a 32-pixel pitch. AutoScrollMinSize of 32 × count lets
            ' the panel scroll when they overflow. Example: 12 providers need 384 pixels.
            provLabel.SetBounds(0, labelTop, labelW, 30)
            provLabel.BackColor = Color.White
            provLabel.ForeColor = Color.FromArgb(50, 65, 85)
            provLabel.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Regular)
            provLabel.TextAlign = ContentAlignment.MiddleLeft
            provLabel.Cursor = Cursors.Hand
            ' Tag holds the provider's position in SH.Providers, and SidebarProvItemClick uses it
            ' directly as the tab index.
            provLabel.Tag = idx
            AddHandler provLabel.Click, AddressOf SidebarProvItemClick
            _sidebarProvListPanel.Controls.Add(provLabel)
            _sidebarProvLabels.Add(provLabel)
            labelTop += 32
        Next
        _sidebarProvListPanel.AutoScrollMinSize = New Drawing.Size(0, labelTop) 'total height, scrollable if labels overflow
        _sidebarProvListPanel.ResumeLayout()
    End Sub

    'click to select provider tab shown in grid; persists selection to user settings
    Private Sub SidebarProvItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim idx As Integer = CInt(CType(sender, Label).Tag)
        ' The index is checked against the current tab count, so a label beyond the last tab does
        ' nothing.
        If idx < 0 OrElse idx >= TbProv.TabPages.Count Then Exit Sub
        TbProv.SelectedIndex = idx
        US.LsSchLastProvIdx = idx
        UpdateSidebarProvSelection()
        DirectCast(TbProv.SelectedTab, SchTabPage).Grid1.Focus()
    End Sub

    'highlight the selected provider item and scroll the panel so it stays visible
    Private Sub UpdateSidebarProvSelection()
        If TbProv Is Nothing OrElse _sidebarProvLabels.Count = 0 Then Exit Sub
        ' Highlights the label whose position equals TbProv.SelectedIndex and scrolls it into
        ' view. Every other label gets the plain style back.
        Dim selIdx As Integer = TbProv.SelectedIndex
        For idx As Integer = 0 To _sidebarProvLabels.Count - 1
            Dim lb As Label = _sidebarProvLabels(idx)
            If idx = selIdx Then
                lb.BackColor = Color.FromArgb(235, 242, 252)
                lb.ForeColor = Color.FromArgb(26, 95, 168)
                lb.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Bold)
                If _sidebarProvListPanel IsNot Nothing Then _sidebarProvListPanel.ScrollControlIntoView(lb)
            Else
                lb.BackColor = Color.White
                lb.ForeColor = Color.FromArgb(50, 65, 85)
                lb.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Regular)
            End If
        Next
    End Sub

    'restore last selected provider tab from user settings
    Private Sub RestoreLastProvSelection()
        If TbProv Is Nothing OrElse TbProv.TabPages.Count = 0 Then Exit Sub
        Dim idx As Integer = US.LsSchLastProvIdx
        ' An out-of-range saved index, such as one left from a longer provider list, falls back to
        ' the first tab.
        If idx < 0 OrElse idx >= TbProv.TabPages.Count Then idx = 0
        TbProv.SelectedIndex = idx
        UpdateSidebarProvSelection()
    End Sub

    'save window size and position to user settings on form close
    Private Sub FrSchedules_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Bounds are saved only from the Normal state. A close while maximised or minimised keeps
        ' the last normal bounds already stored by Resize and Move.
        If IsLoaded AndAlso Me.WindowState = FormWindowState.Normal Then
            US.LsSchWinWidth = Me.Width
            US.LsSchWinHeight = Me.Height
            US.LsSchWinLeft = Me.Left
            US.LsSchWinTop = Me.Top
        End If
        US.SaveSettings()
    End Sub

    ''' <summary>
    ''' Draws a one-pixel light divider down the sidebar's right edge, between the sidebar and the
    ''' grid.
    ''' </summary>
    Private Sub PnSidebar_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim sp As Panel = CType(sender, Panel)
        Using pen As New Drawing.Pen(Color.FromArgb(220, 226, 234), 1.0F)
            e.Graphics.DrawLine(pen, sp.Width - 1, 0, sp.Width - 1, sp.Height)
        End Using
    End Sub
End Class
