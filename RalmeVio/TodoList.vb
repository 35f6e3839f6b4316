Option Explicit On

Imports System.Windows.Forms.SystemInformation
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class TodoList
  Implements IDisposable

  Public FrTodoList As TodoListWindow
  ''' <summary>
  ''' The day that every query and CheckRecurrencesTasks test against; GetTaskAlertSummary swaps it
  ''' to today and puts it back.
  ''' </summary>
  Public TodoDate As Date = Date.Today
  ''' <summary>
  ''' Replaced by a new list on each LoadTodoData and bound as the list's DataSource, so callers
  ''' should not hold on to an old instance.
  ''' </summary>
  Public TodoData As New ArrayList
  Public LsTasksItemHeight As Integer = 50
  ''' <summary>
  ''' When the saved setting says the list was open, reopen it; otherwise only query for due tasks,
  ''' which never creates the window.
  ''' </summary>
  Public Sub Run()
    If US.LsTodoListShow Then
      Show()
    Else
      CheckHighTasksPresent()
    End If

  End Sub

  Public Sub ShowHide()

    ' A window not yet created counts as hidden.
    If FrTodoList Is Nothing Then
      Show()
      Return
    End If

    If FrTodoList.Visible = True Then
      Hide()
    Else
      Show()
    End If

  End Sub

  Public Sub AddShow()
    ' Show runs first so FrTodoList exists before AddNewTask is called on it.
    Show()
    FrTodoList.AddNewTask()
  End Sub
  Public Sub Show()

    If FrTodoList Is Nothing Then

      ' Saved geometry is clamped: a negative height or a width under 140 falls back to 400, and a
      ' negative left docks the window near the right edge of the main client area, e.g. client
      ' width 1200 and width 400 give 1200 - 400 - 87 = 713.
      If US.LsTodoListHeight < 0 Then
        US.LsTodoListHeight = 400
      End If
      If US.LsTodoListWidth < 140 Then
        US.LsTodoListWidth = 400
      End If

      If US.LsTodoListLeft < 0 Then
        US.LsTodoListLeft = oFrMain.ClientSize.Width - US.LsTodoListWidth - 87
      End If
      If US.LsTodoListTop < 0 Then
        US.LsTodoListTop = 0
      End If

      FrTodoList = New TodoListWindow(Me)

      FrTodoList.SetSize(US.LsTodoListWidth, US.LsTodoListHeight, US.LsTodoListLeft, US.LsTodoListTop)
      ' LoadTodoData and CheckHighTasks both use FrTodoList, so they must come after it is
      ' created.
      LoadTodoData()
      CheckHighTasks()

      oFrMain.AddOwnedForm(FrTodoList)
      FrTodoList.MdiParent = oFrMain
      ' The window is made visible only when at least one task loaded; with an empty list it stays
      ' created but hidden.
      If Not FrTodoList.LsTasks.DataSource Is Nothing Then
        If CType(FrTodoList.LsTasks.DataSource, ArrayList).Count > 0 Then
          FrTodoList.Show()
        End If
      End If
    Else
      FrTodoList.Visible = True
      ' Hide stopped the high-priority alert; it starts again while a high task remains.
      CheckHighTasks()
    End If
    ' Recorded as shown even when an empty list kept the window hidden.
    US.LsTodoListShow = True
  End Sub

  Public Sub Hide()
    If FrTodoList IsNot Nothing Then
      ' The timer is stopped before hiding so the alert does not keep running for an invisible
      ' window.
      FrTodoList.TimerHighStop()
      FrTodoList.Visible = False
    End If
    US.LsTodoListShow = False
  End Sub

  ''' <summary>
  ''' Same clamping and creation as Show, but without loading data, checking high tasks or attaching
  ''' to the main window; does nothing once the window exists.
  ''' </summary>
  Public Sub InitFrTodoList()

    If FrTodoList Is Nothing Then

      If US.LsTodoListHeight < 0 Then
        US.LsTodoListHeight = 400
      End If
      If US.LsTodoListWidth < 140 Then
        US.LsTodoListWidth = 400
      End If

      If US.LsTodoListLeft < 0 Then
        US.LsTodoListLeft = oFrMain.ClientSize.Width - US.LsTodoListWidth - 87
      End If
      If US.LsTodoListTop < 0 Then
        US.LsTodoListTop = 0
      End If

      FrTodoList = New TodoListWindow(Me)

      FrTodoList.SetSize(US.LsTodoListWidth, US.LsTodoListHeight, US.LsTodoListLeft, US.LsTodoListTop)
    End If
  End Sub

  Public Sub CheckHighTasksPresent()
    Dim bHighPresent As Boolean = False
    Dim tRows As DataView

    tRows = DM.GetData("select * from TODOLIST where (!DONE) and ( ( DATE <= " & DtoC(TodoDate) & " and LASTDATE > " & DtoC(TodoDate) & ") OR ( DATE <= " & DtoC(TodoDate) & " and NOT ISENDAFTER ) ) ")
    If tRows.Count < 1 Then
      bHighPresent = False
      GoTo t1
    End If
    bHighPresent = True
t1:
    tRows.Table.Clear()
    ' The ribbon is refreshed only when a due task exists; with none it is left as it is.
    If bHighPresent Then
      If oFrMain IsNot Nothing Then
        oFrMain.RefreshTaskRibbon()
      End If
    End If
  End Sub

  Public Sub CheckTasksPresent4Timer()
    Dim bPresent As Boolean = False
    Dim tRows As DataView

    tRows = DM.GetData("select * from TODOLIST where (!DONE) and ( ( DATE <= " & DtoC(TodoDate) & " and LASTDATE > " & DtoC(TodoDate) & ") OR ( DATE <= " & DtoC(TodoDate) & " and NOT ISENDAFTER ) ) ")
    ' Narrows the due tasks to those whose TIME text equals the current short time, e.g. a stored
    ' "09:30" matches only during that minute and only if the culture formats the time the same
    ' way.
    tRows.RowFilter = "TIME = '" & DateTime.Now.ToShortTimeString.Trim & "'"
    If tRows.Count < 1 Then
      bPresent = False
      GoTo t1
    End If
    bPresent = True
t1:
    tRows.Table.Clear()
    ' Show also creates and loads the window when needed.
    If bPresent Then Show()
  End Sub

  Public Sub CheckHighTasks()
    Dim lsRows As DataView

    ' The flag and timer are reset first so a run with no high tasks leaves the alert off. Rows
    ' are not passed through CheckRecurrencesTasks, so a weekly high task counts even on unticked
    ' weekdays.
    FrTodoList.IsTaskHigh = False
    FrTodoList.TimerHighStop()

    lsRows = DM.GetData("select * from TODOLIST where HIGH and (!DONE) and ( ( DATE <= " & DtoC(TodoDate) & " and LASTDATE > " & DtoC(TodoDate) & ") OR ( DATE <= " & DtoC(TodoDate) & " and NOT ISENDAFTER ) )")
    If lsRows.Count < 1 Then
      FrTodoList.TimerHighStop()
      lsRows.Table.Clear()
      lsRows = Nothing
      Return
    End If
    FrTodoList.IsTaskHigh = True

    FrTodoList.TimerHighStart()
    lsRows.Table.Clear()
    lsRows = Nothing
  End Sub

  Public Function GetTaskAlertSummary(ByRef taskCount As Integer, ByRef highCount As Integer, ByRef overdueCount As Integer, ByRef firstTask As TodoListRow) As Boolean
    taskCount = 0
    highCount = 0
    overdueCount = 0
    firstTask = Nothing

    Dim previousTodoDate As Date = TodoDate
    TodoDate = Date.Today
    Dim lsRows As DataView = Nothing
    Try
      ' Sorting HIGH first, then DATE, TIME and TEXT makes firstTask the earliest high-priority
      ' task when any exists.
      lsRows = DM.GetData("select TODOLIST.*, TRIM(P1.PAN) AS PAN, TRIM(P1.LASTNAME) AS LASTNAME, TRIM(P1.FIRSTNAME) AS FIRSTNAME " & _
                             " from TODOLIST " & _
                             " LEFT JOIN PATIENT1 P1 ON P1.ID = TODOLIST.IDPAT " & _
                             " where (!DONE) and ( ( DATE <= " & DtoC(TodoDate) & " and LASTDATE > " & DtoC(TodoDate) & ") OR ( DATE <= " & DtoC(TodoDate) & " and NOT ISENDAFTER ) )" & _
                             " order by HIGH desc, DATE, TIME, TEXT")

      For i As Integer = 0 To lsRows.Count - 1
        Dim itemView As DataRowView = lsRows.Item(i)
        If CheckRecurrencesTasks(itemView) = False Then Continue For

        Dim taskItem As New TodoListRow(itemView)
        taskCount += 1

        If taskItem.TaskHigh Then highCount += 1

        ' Compares the start date, so a task dated yesterday and still not done counts as overdue,
        ' as does a daily task that started earlier.
        If taskItem.TaskDate.Date < Date.Today Then overdueCount += 1

        If firstTask Is Nothing Then firstTask = taskItem
      Next
    Catch ex As Exception
      ' Any failure reports no tasks at all rather than partial counts.
      taskCount = 0
      highCount = 0
      overdueCount = 0
      firstTask = Nothing
    Finally
      If Not lsRows Is Nothing Then
        lsRows.Table.Clear()
        lsRows = Nothing
      End If

      TodoDate = previousTodoDate
    End Try

    Return taskCount > 0
  End Function

  Public Sub DeleteRowById(ByVal nId As Integer)
    DM.Execute("delete from TODOLIST where ID=" & nId.ToString)
  End Sub

  Public Sub SaveRow(ByVal rw As TodoListRow)
    ' Rewrites every column of the row with this Id; the text is trimmed before saving.
    Dim lrsRow As New SQL("update TODOLIST set DATE=@DATE,DATEDONE=@DATEDONE,DONE=@DONE,TEXT=@TEXT,HIGH=@HIGH,IDUSER=@IDUSER, IDPAT=@IDPAT,ISDAILY=@ISDAILY,ISWEEKLY=@ISWEEKLY,ISMONTHLY=@ISMONTHLY,RECUR=@RECUR,ISSUN=@ISSUN,ISMON=@ISMON,ISTUE=@ISTUE,ISWED=@ISWED,ISTHU=@ISTHU,ISFRI=@ISFRI,ISSAT=@ISSAT,ISENDAFTER=@ISENDAFTER, OCCUR=@OCCUR,MONTHLY=@MONTHLY,TIME=@TIME,LASTDATE=@LASTDATE,ISRECURPAT=@ISRECURPAT where ID=@ID")
    lrsRow.AddDate("@DATE", rw.TaskDate)
    lrsRow.AddDate("@DATEDONE", rw.TaskDateDone)
    lrsRow.AddBoolean("@DONE", rw.TaskDone)
    lrsRow.AddString("@TEXT", rw.TaskText.Trim)
    lrsRow.AddBoolean("@HIGH", rw.TaskHigh)
    lrsRow.AddInteger("@IDUSER", rw.IdUser)
    lrsRow.AddInteger("@IDPAT", rw.IdPatient)
    lrsRow.AddBoolean("@ISDAILY", rw.IsDaily)
    lrsRow.AddBoolean("@ISWEEKLY", rw.IsWeekly)
    lrsRow.AddBoolean("@ISMONTHLY", rw.IsMonthly)
    lrsRow.AddInteger("@RECUR", rw.Recur)
    lrsRow.AddBoolean("@ISSUN", rw.IsSun)
    lrsRow.AddBoolean("@ISMON", rw.IsMon)
    lrsRow.AddBoolean("@ISTUE", rw.IsTue)
    lrsRow.AddBoolean("@ISWED", rw.IsWed)
    lrsRow.AddBoolean("@ISTHU", rw.IsThu)
    lrsRow.AddBoolean("@ISFRI", rw.IsFri)
    lrsRow.AddBoolean("@ISSAT", rw.IsSat)
    lrsRow.AddBoolean("@ISENDAFTER", rw.IsEndAfter)
    lrsRow.AddInteger("@OCCUR", rw.Occur)
    lrsRow.AddInteger("@MONTHLY", rw.Monthly)
    lrsRow.AddString("@TIME", rw.Time)
    lrsRow.AddDate("@LASTDATE", rw.LastDate4Task)
    lrsRow.AddBoolean("@ISRECURPAT", rw.IsRecPattern)
    lrsRow.AddInteger("@ID", rw.Id)
    lrsRow.Execute()
  End Sub

  Public Sub SaveNewRow(ByVal rw As TodoListRow)
    ' The new ID is stored in rw itself, so the caller holds it after the insert.
    rw.Id = PK.GetNewId()
    Dim lrsRow As New SQL("insert into TODOLIST (ID,IDUSER,DATE,DATEDONE,DONE,TEXT,HIGH,IDPAT,ISDAILY,ISWEEKLY,ISMONTHLY,RECUR,ISSUN,ISMON,ISTUE,ISWED,ISTHU,ISFRI,ISSAT,ISENDAFTER,OCCUR,MONTHLY,TIME,LASTDATE,ISRECURPAT) " &
     " values (@ID,@IDUSER,@DATE,@DATEDONE,@DONE,@TEXT,@HIGH,@IDPAT,@ISDAILY,@ISWEEKLY,@ISMONTHLY,@RECUR,@ISSUN,@ISMON,@ISTUE,@ISWED,@ISTHU,@ISFRI,@ISSAT,@ISENDAFTER,@OCCUR,@MONTHLY,@TIME,@LASTDATE,@ISRECURPAT)")
    lrsRow.AddInteger("@ID", rw.Id)
    lrsRow.AddInteger("@IDUSER", rw.IdUser)
    lrsRow.AddDate("@DATE", rw.TaskDate)
    lrsRow.AddDate("@DATEDONE", rw.TaskDateDone)
    lrsRow.AddBoolean("@DONE", rw.TaskDone)
    lrsRow.AddString("@TEXT", rw.TaskText.Trim)
    lrsRow.AddBoolean("@HIGH", rw.TaskHigh)
    lrsRow.AddInteger("@IDPAT", rw.IdPatient)
    lrsRow.AddBoolean("@ISDAILY", rw.IsDaily)
    lrsRow.AddBoolean("@ISWEEKLY", rw.IsWeekly)
    lrsRow.AddBoolean("@ISMONTHLY", rw.IsMonthly)
    lrsRow.AddInteger("@RECUR", rw.Recur)
    lrsRow.AddBoolean("@ISSUN", rw.IsSun)
    lrsRow.AddBoolean("@ISMON", rw.IsMon)
    lrsRow.AddBoolean("@ISTUE", rw.IsTue)
    lrsRow.AddBoolean("@ISWED", rw.IsWed)
    lrsRow.AddBoolean("@ISTHU", rw.IsThu)
    lrsRow.AddBoolean("@ISFRI", rw.IsFri)
    lrsRow.AddBoolean("@ISSAT", rw.IsSat)
    lrsRow.AddBoolean("@ISENDAFTER", rw.IsEndAfter)
    lrsRow.AddInteger("@OCCUR", rw.Occur)
    lrsRow.AddInteger("@MONTHLY", rw.Monthly)
    lrsRow.AddString("@TIME", rw.Time)
    lrsRow.AddDate("@LASTDATE", rw.LastDate4Task)
    lrsRow.AddBoolean("@ISRECURPAT", rw.IsRecPattern)


    lrsRow.Execute()
  End Sub

  Public Sub LoadTodoData()
    Dim lsRows As DataView
    Dim lsRw As DataRowView
    Dim i As Integer
    Dim tr As TodoListRow

    ' Unlike the other queries, this one has no !DONE test, so completed tasks still appear for
    ' the day, sorted by TEXT. The left join keeps tasks with no patient.
    lsRows = DM.GetData("select TODOLIST.*, " &
                         " TRIM(P1.PAN) AS PAN,TRIM(P1.LASTNAME) AS LASTNAME,TRIM(P1.FIRSTNAME) AS FIRSTNAME " &
                         " from TODOLIST " &
                         " LEFT JOIN PATIENT1 P1 ON P1.ID = TODOLIST.IDPAT " &
                         " where ( DATE <= " & DtoC(TodoDate) & " and LASTDATE > " & DtoC(TodoDate) & ") OR ( DATE <= " & DtoC(TodoDate) & " and NOT ISENDAFTER ) order by TEXT")

    TodoData = Nothing
    TodoData = New ArrayList
    For i = 0 To lsRows.Count - 1
      lsRw = lsRows.Item(i)
      If CheckRecurrencesTasks(lsRw) Then
        tr = New TodoListRow(lsRw)
        TodoData.Add(tr)
      End If
    Next
    FrTodoList.LsTasks.DataSource = Nothing
    FrTodoList.LsTasks.Items.Clear()
    FrTodoList.LsTasks.DataSource = TodoData
    FrTodoList.IsSelectionEnable = False
    FrTodoList.UpdateEmptyState()
  End Sub

  ''' <summary>
  ''' Applies only the recurrence pattern; the caller's SQL has already applied the date range.
  ''' Daily always passes. A row with none of the three flags falls through to the function's
  ''' default, False.
  ''' </summary>
  Public Function CheckRecurrencesTasks(ByVal rw As DataRowView) As Boolean
    If rw("ISDAILY") Then
      Return True
    ElseIf rw("ISWEEKLY") Then
      Dim bIsWeekTrue As Boolean = False
      Dim i As Integer
      Dim dt As Date = New Date(599264352000000000)

      ' Builds OCCUR seven-day windows starting at DATE, one every RECUR weeks. E.g. RECUR 2 and
      ' OCCUR 3 give windows starting on days 0, 14 and 28, so day 15 falls in the second and day
      ' 8 in none. OCCUR of 0 or less gives no window.
      For i = 0 To CInt(rw("OCCUR")) - 1
        dt = CType(rw("DATE"), Date).AddDays(i * CInt(rw("RECUR")) * 7)
        If (dt <= TodoDate And TodoDate < dt.AddDays(7)) Then
          bIsWeekTrue = True
          ' Moving i past the end ends the loop once a window matches.
          i = CInt(rw("OCCUR"))
        End If
      Next
      If bIsWeekTrue Then
        If CBool(rw("ISSUN")) And TodoDate.DayOfWeek = DayOfWeek.Sunday Then
          Return True
        ElseIf CBool(rw("ISMON")) And TodoDate.DayOfWeek = DayOfWeek.Monday Then
          Return True
        ElseIf CBool(rw("ISTUE")) And TodoDate.DayOfWeek = DayOfWeek.Tuesday Then
          Return True
        ElseIf CBool(rw("ISWED")) And TodoDate.DayOfWeek = DayOfWeek.Wednesday Then
          Return True
        ElseIf CBool(rw("ISTHU")) And TodoDate.DayOfWeek = DayOfWeek.Thursday Then
          Return True
        ElseIf CBool(rw("ISFRI")) And TodoDate.DayOfWeek = DayOfWeek.Friday Then
          Return True
        ElseIf CBool(rw("ISSAT")) And TodoDate.DayOfWeek = DayOfWeek.Saturday Then
          Return True
        Else
          Return False
        End If
      End If

      Return False
    ElseIf rw("ISMONTHLY") Then
      ' Exact day-of-month match, so MONTHLY 31 never matches in a 30-day month.
      If TodoDate.Day = CInt(rw("MONTHLY")) Then Return True

      Return False
    End If
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose

    Dispose(True)
    GC.SuppressFinalize(Me)


  End Sub

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)

  End Sub


End Class


Public Class TodoListRow
  Implements IDisposable

  Public Id As Integer
  Public IdUser As Integer
  Public TaskDate As Date = New Date(599264352000000000)
  Public TaskDateDone As Date = New Date(599264352000000000)
  Public TaskText As String = ""
  Public TaskDone As Boolean
  Public TaskHigh As Boolean
  Public IdPatient As Integer = C_ID_EMPTY
  ''' <summary>
  ''' A new task defaults to daily on every weekday, with Recur and Occur of 1.
  ''' </summary>
  Public IsDaily As Boolean = True
  Public IsWeekly As Boolean
  Public IsMonthly As Boolean
  Public Recur As Integer = 1
  Public IsSun As Boolean = True
  Public IsMon As Boolean = True
  Public IsTue As Boolean = True
  Public IsWed As Boolean = True
  Public IsThu As Boolean = True
  Public IsFri As Boolean = True
  Public IsSat As Boolean = True
  Public IsEndAfter As Boolean
  Public Occur As Integer = 1
  Public Monthly As Integer
  Public Time As String = ""
  Public LastDate4Task As Date = New Date(599264352000000000)
  Public IsRecPattern As Boolean = False
  Public PAN As String
  Public PatientLastName As String
  Public PatientFirstName As String

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Expects the PAN, LASTNAME and FIRSTNAME columns, which only the joined queries in LoadTodoData
  ''' and GetTaskAlertSummary supply. ToString turns the DBNull from an unmatched join into an empty
  ''' string.
  ''' </summary>
  Public Sub New(ByVal rw As DataRowView)
    Id = rw("ID")
    IdUser = rw("IDUSER")
    TaskDate = CType(rw("DATE"), Date)
    TaskDateDone = CType(rw("DATEDONE"), Date)
    TaskText = CType(rw("TEXT"), String)
    TaskDone = rw("DONE")
    TaskHigh = rw("HIGH")
    IdPatient = rw("IDPAT")
    IsDaily = rw("ISDAILY")
    IsWeekly = rw("ISWEEKLY")
    IsMonthly = rw("ISMONTHLY")

    Recur = rw("RECUR")
    IsSun = rw("ISSUN")
    IsMon = rw("ISMON")
    IsTue = rw("ISTUE")
    IsWed = rw("ISWED")
    IsThu = rw("ISTHU")
    IsFri = rw("ISFRI")
    IsSat = rw("ISSAT")
    IsEndAfter = rw("ISENDAFTER")
    Occur = rw("OCCUR")
    Monthly = rw("MONTHLY")
    Time = rw("TIME")
    LastDate4Task = CType(rw("LASTDATE"), Date)
    IsRecPattern = rw("ISRECURPAT")

    PAN = rw("PAN").ToString.Trim
    PatientLastName = rw("LASTNAME").ToString.Trim
    PatientFirstName = rw("FIRSTNAME").ToString.Trim
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose

    Dispose(True)
    GC.SuppressFinalize(Me)

  End Sub

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' Resets fields to their defaults; the value-type fields become zero or the default date.
    If disposing Then

      Id = Nothing
      IdUser = Nothing
      TaskDate = Nothing
      TaskDateDone = Nothing
      TaskText = Nothing
      Time = Nothing

    End If
  End Sub

End Class

''' <summary>
''' DesignerCategory("code") makes Visual Studio open this file as code rather than in the designer.
''' </summary>
<DesignerCategory("code")> _
Public Class TodoListSmallCalendar
  Inherits BtZentevel
End Class
