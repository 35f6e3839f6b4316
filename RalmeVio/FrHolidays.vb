''' <summary>
''' Edits named holidays one month at a time: the calendar picks a day, TxName holds that day's
''' holiday name, and days with a holiday are bolded. LoadData reads the selected month's HOLIDAY
''' rows into aMonthData, one rwHoliday slot per day, and typing updates the slot and the bolding
''' through CheckNameText. The table is written only by SaveCurMonth, which runs when the calendar
''' leaves the month or the form's handle is destroyed, and which then asks Main.RF to refresh
''' holiday data. IsEditing keeps text set by code from counting as an edit.
''' </summary>
Public Class FrHolidays
    Inherits RalmeVio.bsFormRf
    ''' <summary>
    ''' 32 slots indexed by day number, so day 14 is aMonthData(14); slot 0 is never filled from the
    ''' table.
    ''' </summary>
    Private aMonthData As ArrayList               ' Данные по месяцу
    ''' <summary>
    ''' Month and year whose rows aMonthData holds; they trail the calendar selection until
    ''' oCalendar_DateChanged has saved the old month.
    ''' </summary>
    Private MonthCur As Integer = 0
    Private YearCur As Integer = 0
    Private DateCur As Date
    ''' <summary>
    ''' While False, TxName_TextChanged ignores changes, so ShowCurDay's text is not recorded as an
    ''' edit.
    ''' </summary>
    Private IsEditing As Boolean = False
    Private IsMouseDown As Boolean

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        IsUseDataHoliday = True

        oCalendar.MaxSelectionCount = 1
        oCalendar.ShowTodayCircle = True
        ' A stored 0 means Sunday; other values shift down one to fit the Day enum, where Monday
        ' is 0, so 1 gives Monday and 6 gives Saturday.
        If Main.SH.FirstDayOfWeek = 0 Then
            oCalendar.FirstDayOfWeek = Day.Sunday
        Else
            oCalendar.FirstDayOfWeek = Main.SH.FirstDayOfWeek - 1
        End If
        LoadData()
        DateCur = oCalendar.SelectionStart
        MonthCur = DateCur.Month
        YearCur = DateCur.Year
        ShowCurDay()
        Me.IsLoaded = True
        SetControls()
        RePos()
        Main.WaitDelete()
    End Sub
    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        oCalendar.Focus()
    End Sub
    Private Sub SetControls()
        ' Users without the ENSETUP right can browse but not edit; oCalendar_KeyPress also checks
        ' Enabled before typing into TxName.
        TxName.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Pending edits are written before the next month's rows replace aMonthData. MonthCur and
    ''' YearCur hold the loaded month, so only a move to another month or year reloads.
    ''' </summary>
    Private Sub oCalendar_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles oCalendar.DateChanged
        IsEditing = False
        DateCur = oCalendar.SelectionStart
        If MonthCur <> DateCur.Month OrElse YearCur <> DateCur.Year Then                     ' Произошел переход на другой месяц
            SaveCurMonth()
            MonthCur = DateCur.Month
            YearCur = DateCur.Year
            LoadData()
        End If
        ShowCurDay()
        IsEditing = True
    End Sub
    Private Sub ShowCurDay()
        IsEditing = False
        Dim DayCur As Integer = DateCur.Day
        ' The day number indexes the slot directly; a day without a holiday shows its blank slot's
        ' Name.
        TxName.Text = DirectCast(aMonthData(DayCur), rwHoliday).Name
        IsEditing = True
    End Sub

    Private Sub TxName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxName.TextChanged
        If IsEditing Then
            CheckNameText()
        End If
    End Sub

    Private Sub oCalendar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oCalendar.MouseDown
        ' The position is taken in the form's client coordinates, not the calendar's, so the
        ' rectangle below is measured from the form's corner; a press inside it moves focus to
        ' TxName.
        Dim P As Point = PointToClient(MousePosition)
        Dim X As Integer = P.X
        Dim y As Integer = P.Y
        If y > 80 And y < 188 And X > 25 And X < 243 Then
            TxName.Focus()
        End If
    End Sub

    Private Sub oCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oCalendar.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Return)
                ' Enter here moves to TxName and Enter there returns to the calendar, so Enter
                ' toggles between the two.
                e.Handled = True
                TxName.Focus()
            Case Else
                ' Only A to Z in either case pass: with text " May " and key s the box becomes
                ' "Mays", caret at the end, and since IsEditing is True the assignment updates the
                ' slot through CheckNameText.
                If TxName.Enabled AndAlso Char.ToUpper(e.KeyChar) >= "A"c And Char.ToUpper(e.KeyChar) <= "Z"c Then
                    TxName.Text = TxName.Text.Trim & e.KeyChar
                    TxName.SelectionStart = TxName.Text.Length
                    TxName.SelectionLength = 0
                    TxName.Focus()
                End If
        End Select
    End Sub

    Private Sub TxName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxName.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Return)
                e.Handled = True
                oCalendar.Focus()
        End Select
    End Sub

    Public Overrides Sub ReLoadData()
        ' LoadData rebuilds aMonthData from the table, so edits not yet written by SaveCurMonth
        ' are dropped.
        Me.IsLoaded = False
        LoadData()
        oCalendar.UpdateBoldedDates()
        Me.IsLoaded = True
        oCalendar.Focus()
        oCalendar.Invalidate()
        Me.Invalidate()
    End Sub
#Region " Работа с данными "
    ''' <summary>
    ''' Each trimmed Name is compared with NameOrig from the load; callers rebuild aMonthData or
    ''' close the form right after, so NameOrig is not updated here.
    ''' </summary>
    Private Sub SaveCurMonth()
        Dim Row As rwHoliday
        Dim IsData As Boolean = False
        Dim IsLogicCh As Boolean = False
        Dim i As Integer
        For i = 1 To 31
            Row = aMonthData(i)
            Row.Name = Row.Name.Trim
            If Row.Name = "" Then
                ' Id > 0 limits deletes to rows that came from the table.
                If Row.NameOrig <> "" AndAlso Row.Id > 0 Then
                    Main.DM.Execute("delete from HOLIDAY where ID=" & Row.Id.ToString)
                    IsData = True
                    IsLogicCh = True
                End If
            Else
                If Row.NameOrig = "" Then
                    Row.Id = Main.PK.GetNewId()
                    ' Backslashes and single quotes are doubled to fit the quoted literal; HolDate
                    ' was set by CheckNameText when the name was typed.
                    Main.DM.Execute("insert into HOLIDAY (ID,DATE,NAME) values (" & Row.Id.ToString & "," & Main.DtoC(Row.HolDate) & ",'" & Row.Name.Replace("\", "\\").Replace("'", "''") & "')")
                    IsData = True
                    IsLogicCh = True
                Else
                    If Row.Name <> Row.NameOrig Then
                        Main.DM.Execute("update HOLIDAY set NAME='" & Row.Name.Replace("\", "\\").Replace("'", "''") & "' where ID=" & Row.Id.ToString)
                        IsData = True
                    End If
                End If
            End If
        Next
        ' Inserts and deletes change which dates are holidays and pass 1; renames alone pass 0; no
        ' change means no refresh.
        If IsData Then                                          ' Были внесены изменения
            If IsLogicCh Then
                Main.RF.RefreshData(Main.RF.C_Holidays, 1)
            Else
                Main.RF.RefreshData(Main.RF.C_Holidays, 0)
            End If
        End If

    End Sub
    Private Sub LoadData()
        ' aMonthData - Информация по holidays которая уже была сделана
        oCalendar.RemoveAllBoldedDates()
        oCalendar.Refresh()
        Dim Month As Integer = oCalendar.SelectionStart.Month
        Dim Year As Integer = oCalendar.SelectionStart.Year
        Dim Day As Integer = oCalendar.SelectionStart.Day
        Dim dv As DataView = Main.DM.GetData("select * from HOLIDAY where year(DATE)=" & Year.ToString & " and month(DATE)=" & Month.ToString)
        Dim Row As rwHoliday
        Dim i As Integer
        aMonthData = New ArrayList
        ' 0 to 31 gives 32 entries so each day number indexes its own slot.
        For i = 0 To 31
            Row = New rwHoliday
            aMonthData.Add(Row)
        Next
        For i = 0 To dv.Count - 1
            ' If two rows share a date, the later one overwrites that slot's Id and names.
            Row = aMonthData(CDate(dv(i)("DATE")).Day)
            Row.Id = CInt(dv(i)("ID"))
            Row.HolDate = CDate(dv(i)("DATE"))
            Row.HolDay = Row.HolDate.Day
            Row.Name = CStr(dv(i)("NAME")).Trim
            Row.NameOrig = CStr(dv(i)("NAME")).Trim
            Row.IsExist = True
            Row.IsAddedToCalendar = True
            oCalendar.AddBoldedDate(Row.HolDate)
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
    End Sub
    ''' <summary>
    ''' Runs per keystroke, mirroring TxName into the current day's slot and adding or removing its
    ''' bolding; the database waits for SaveCurMonth.
    ''' </summary>
    Private Sub CheckNameText()
        Dim NameText As String
        Dim DayCur As Integer = DateCur.Day
        NameText = TxName.Text.Trim
        Dim Row As rwHoliday = aMonthData(DayCur)
        Row.IsChanged = True
        If NameText = "" Then
            oCalendar.RemoveBoldedDate(Row.HolDate)
            oCalendar.UpdateBoldedDates()
            Row.IsAddedToCalendar = False
            Row.IsDeleted = True
            Row.Name = TxName.Text.Trim
        Else
            Row.HolDate = DateCur
            Row.HolDay = Row.HolDate.Day
            Row.Name = TxName.Text.Trim
            Row.IsDeleted = False
            ' IsAddedToCalendar stops the same date being bolded again on each keystroke.
            If Not Row.IsAddedToCalendar Then
                oCalendar.AddBoldedDate(Row.HolDate)
                oCalendar.UpdateBoldedDates()
            End If
            Row.IsAddedToCalendar = True
        End If
    End Sub
    Public Overrides Sub RePos()
        oCalendar.Left = 26
        oCalendar.Top = 20
    End Sub
#End Region

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Pending edits of the shown month are written before the form is closed in Main.RF.
        SaveCurMonth()
        Main.RF.Close(Me)
    End Sub
End Class
