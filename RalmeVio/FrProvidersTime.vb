''' <summary>
''' Shows providers and rooms in a grid, one row each, with each row's time table over a run of days
''' starting at DateFrom. The user can adjust days, mark days off or working, copy setups between
''' providers or months, and reorder rows. LoadData builds arData (one rwProvTimeTable per row) and
''' arHeader (one rwTtHeader per day), and GridSetData hands both lists to Grid1. Later edits change
''' those lists in place and call Invalidate, and most edits reload only the selected row through
''' LoadDataOneProv. Grid1.GridSelectedIndex picks the provider and Grid1.CurCol picks the arHeader
''' day. Moving rows sets IsOrderChanges, and the new order is saved when the form's handle is
''' destroyed.
''' </summary>
Public Class FrProvidersTime
    Inherits bsFormRf
    'Res RwTTHeder,RwProvTimeTable,RwProvTTOneDay

    Private arData As ArrayList
    ''' <summary>
    ''' One rwTtHeader per shown day, where index i holds the header for DateFrom plus i days.
    ''' </summary>
    Private arHeader As ArrayList
    ''' <summary>
    ''' First day of the shown window. It is the current date unless the second constructor supplies
    ''' one.
    ''' </summary>
    Private DateFrom As Date = Date.Now

    Private DataRows As Integer = 13
    ''' <summary>
    ''' With providers present, the window holds DataCols + 1 = 15 days, indexes 0 to 14, in both
    ''' arHeader and each row's aDays.
    ''' </summary>
    Private DataCols As Integer = 14
    ''' <summary>
    ''' Set by LoadData when the provider query fails or returns no rows. Controls are disabled from
    ''' it and the Up/Down handlers exit on it.
    ''' </summary>
    Private IsNoData As Boolean = False
    ''' <summary>
    ''' Set by the Up/Down handlers so that Form_HandleDestroyed knows to save the row order.
    ''' </summary>
    Private IsOrderChanges As Boolean = False

    Public Sub New()
        'Initialize Form
        InitializeComponent()
        FormNew()
    End Sub
    ''' <summary>
    ''' DateFrom is assigned before FormNew so that LoadData builds the window from the given date.
    ''' </summary>
    Public Sub New(lDateFrom As Date)
        'Initialize Form
        DateFrom = lDateFrom
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' The grid is created only if LoadData returns True, which LoadData as shown does on every
    ''' path. IsLoaded is set only after the grid holds its data.
    ''' </summary>
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        SuspendLayout()
        Text = "Provider Time Table"
        SetSize(715, 440, 715, 440)
        IsUseDataProviders = True
        IsUseDataHoliday = True
        If LoadData() Then
            GridAdd()
            GridSetData()
        End If
        IsLoaded = True
        SetControls()
        RePos()
        Main.WaitDelete()
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The wait cursor set in FormNew is left on until the form is shown.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        Grid1.Focus()
    End Sub
    ''' <summary>
    ''' Only Grid1 depends on IsNoData alone. The day and provider edit buttons need both the
    ''' ENSETUP right and data, while copy, add and delete need only the right.
    ''' </summary>
    Private Sub SetControls()
        If IsNoData Then
            BtDayAdj.Enabled = False
            BtProvAdj.Enabled = False
            BtSetDayOff.Enabled = False
            BtSetWorkDay.Enabled = False
            Grid1.Enabled = False
        End If
        BtDayAdj.Enabled = Main.SC.GetRight("ENSETUP").CanAccess AndAlso Not IsNoData
        BtProvAdj.Enabled = Main.SC.GetRight("ENSETUP").CanAccess AndAlso Not IsNoData
        BtSetDayOff.Enabled = Main.SC.GetRight("ENSETUP").CanAccess AndAlso Not IsNoData
        BtSetWorkDay.Enabled = Main.SC.GetRight("ENSETUP").CanAccess AndAlso Not IsNoData
        BtProviderCopy.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtMonthCopy.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess

    End Sub
    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        CloseOk()
    End Sub
    ''' <summary>
    ''' Creates a new room row and opens it in FrRoomEdit through Main.RF.Run; this form's grid is
    ''' not reloaded here.
    ''' </summary>
    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        Dim rw As arRooms.drRoom = Main.DM.Rooms.GetNewRoom
        Dim Fr As New FrRoomEdit(rw)
        Main.RF.Run(Fr)
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Looks up the selected row's Id in PHYS. The ROOM flag only changes how the name in the
    ''' messages is built: code plus last name for rooms, the patient-style full name otherwise.
    ''' Both branches refuse deletion while the Id is referenced by PATIENT2.IDPHYSREF,
    ''' PATIENT2.IDPHYSPROV or SCHEDPAT.IDPROV, and do nothing at all for Ids of zero or below.
    ''' </summary>
    Private Sub BtDelete_Click(sender As Object, e As EventArgs) Handles BtDelete.Click
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim Index As Integer = Grid1.GridSelectedIndex
        Dim Id As Integer = DirectCast(arData(Index), rwProvTimeTable).Id
        Dim rw As DataRow = Main.DM.Phys.GetRowById(Id)

        If CBool(rw("ROOM")) Then
            Dim Name As String = (CStr(rw("CODE")).Trim & " " & CStr(rw("LASTNAME")).Trim).Trim
            If Id > 0 Then
                If Main.DM.IsIdInUse(Id, "PATIENT2", "IDPHYSREF") Then
                    Cursor = Cursors.Default
                    MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                    Exit Sub
                End If
                If Main.DM.IsIdInUse(Id, "PATIENT2", "IDPHYSPROV") Then
                    Cursor = Cursors.Default
                    MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                    Exit Sub
                End If
                If Main.DM.IsIdInUse(Id, "SCHEDPAT", "IDPROV") Then
                    Cursor = Cursors.Default
                    MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                    Exit Sub
                End If
                ' The cursor is reset before each message box so the wait cursor is not shown
                ' while the user answers.
                Cursor = Cursors.Default
                ' DefaultButton2 makes No the default answer. After deletion, provider data is
                ' refreshed through Main.RF rather than by reloading this grid directly.
                If MsgBox("Delete Physician data: " & Name & " ?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), "Delete Physician") = Main.C_MB_YES Then
                    Main.DM.Phys.DeleteRowById(Id)
                    Main.RF.RefreshData(Main.RF.C_Providers)
                End If
            End If
        Else
            Dim Name As String = Main.DM.Patient.GetFullName(rw)
            If Id > 0 Then
                If Main.DM.IsIdInUse(Id, "PATIENT2", "IDPHYSREF") Then
                    Cursor = Cursors.Default
                    MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                    Exit Sub
                End If
                If Main.DM.IsIdInUse(Id, "PATIENT2", "IDPHYSPROV") Then
                    Cursor = Cursors.Default
                    MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                    Exit Sub
                End If
                If Main.DM.IsIdInUse(Id, "SCHEDPAT", "IDPROV") Then
                    Cursor = Cursors.Default
                    MsgBox("Cannot delete " & Name & " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Physician")
                    Exit Sub
                End If
                Cursor = Cursors.Default
                If MsgBox("Delete Physician data: " & Name & " ?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), "Delete Physician") = Main.C_MB_YES Then
                    Main.DM.Phys.DeleteRowById(Id)
                    Main.RF.RefreshData(Main.RF.C_Providers)
                End If
            End If
        End If
        rw = Nothing
        Cursor = Cursors.Default
    End Sub
    Private Sub BtDayAdj_Click(sender As Object, e As EventArgs) Handles BtDayAdj.Click
        DayAdj()
    End Sub
    Private Sub BtProvAdj_Click(sender As Object, e As EventArgs) Handles BtProvAdj.Click
        ProvSetup()
    End Sub

    Private Sub BtSetDayOff_Click(sender As Object, e As EventArgs) Handles BtSetDayOff.Click
        SetDayOff()
    End Sub
    Private Sub BtSetWorkDay_Click(sender As Object, e As EventArgs) Handles BtSetWorkDay.Click
        SetWorkingDay()
    End Sub
    Public Sub CloseOk()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Swaps the selected row with the one above and moves the selection with it. For example, with
    ''' row 3 selected, rows 2 and 3 swap and row 2 becomes selected. The first row, or no
    ''' selection, does nothing.
    ''' </summary>
    Private Sub BtUp_Click(sender As Object, e As EventArgs) Handles BtUp.Click
        If IsNoData Then Exit Sub
        If Grid1.GridSelectedIndex <= 0 Then Exit Sub
        Dim rwPT As rwProvTimeTable = DirectCast(arData(Grid1.GridSelectedIndex - 1), rwProvTimeTable)
        arData(Grid1.GridSelectedIndex - 1) = arData(Grid1.GridSelectedIndex)
        arData(Grid1.GridSelectedIndex) = rwPT
        Grid1.GridSelectedIndex -= 1
        IsOrderChanges = True
        Grid1.Invalidate()
    End Sub

    ''' <summary>
    ''' Mirror of BtUp_Click. With 5 rows and row 4 selected, 4 &gt;= 5 - 1, so it exits.
    ''' </summary>
    Private Sub BtDown_Click(sender As Object, e As EventArgs) Handles BtDown.Click
        If IsNoData Then Exit Sub
        If Grid1.GridSelectedIndex >= arData.Count - 1 Then Exit Sub

        Dim rwPT As rwProvTimeTable = DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable)
        arData(Grid1.GridSelectedIndex) = arData(Grid1.GridSelectedIndex + 1)
        arData(Grid1.GridSelectedIndex + 1) = rwPT
        Grid1.GridSelectedIndex += 1
        IsOrderChanges = True
        Grid1.Invalidate()

    End Sub

    ''' <summary>
    ''' Rows flagged IsDisSched are skipped. CopyMonth reads the chosen month from
    ''' Main.SH.MonthToCopyStart and MonthToCopyEnd. The wait display shown here is closed at the
    ''' end of CopyMonth.
    ''' </summary>
    Private Sub BtMonthCopy_Click(sender As Object, e As EventArgs) Handles BtMonthCopy.Click
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        If DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).IsDisSched Then Exit Sub
        Dim Fr As New FrSelectMonthToCopy()
        If Main.RF.RunModal(Fr) = System.Windows.Forms.DialogResult.OK Then
            Main.WaitShow()
            Dim Index As Integer = Grid1.GridSelectedIndex
            Dim Id As Integer = DirectCast(arData(Index), rwProvTimeTable).Id
            CopyMonth(Id)
        End If
    End Sub
    ''' <summary>
    ''' The source and target come from Main.SH.ProviderCopyFrom and ProviderCopyTo, not from the
    ''' selected row.
    ''' </summary>
    Private Sub BtProviderCopy_Click(sender As Object, e As EventArgs) Handles BtProviderCopy.Click
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        Dim Fr As New FrSelectProviderToCopy()
        If Main.RF.RunModal(Fr) = System.Windows.Forms.DialogResult.OK Then
            Main.WaitShow()
            Dim Index As Integer = Grid1.GridSelectedIndex
            Dim Id As Integer = DirectCast(arData(Index), rwProvTimeTable).Id
            CopyProviders()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds both lists from the database and hands the new lists to the existing grid, with
    ''' IsLoaded cleared while this runs.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        IsLoaded = False
        If LoadData() Then
            GridSetData()
        End If
        IsLoaded = True
        Grid1.Invalidate()
    End Sub
    Private Sub CopyMonth(ByVal IdProv As Integer)
        Dim StartMon As Date
        'Copying starts from the first Monday of the selected month
        StartMon = Main.SH.MonthToCopyStart

        ' Steps forward a day at a time until a Monday. A start on a Wednesday stops at i = 5, and
        ' a start on a Monday stops at i = 0.
        For i As Integer = 0 To 7
            If i <> 0 Then
                StartMon = StartMon.AddDays(1)
            End If
            If StartMon.DayOfWeek = DayOfWeek.Monday Then
                Exit For
            End If
        Next
        ' The end is the last day of the selected month plus 27 days, so it covers the four weeks
        ' that follow the month. Every adjustment from the first Monday plus 28 days to a year after
        ' that end is deleted first, so the copies written below replace what was there rather
        ' than adding to it.
        Dim dend As Date = Main.SH.MonthToCopyEnd.AddDays(27)
        Main.DM.Execute("delete from SCHEDADJ WHERE IDPROV=" & IdProv.ToString & " AND DATE BETWEEN " & Main.DtoC(StartMon.AddDays(28)) & "AND " & Main.DtoC(dend.AddYears(1)))
        ' Reads the source adjustments from the first Monday to dend. Grouping by column positions
        ' 2 through 17 returns rows that match in all those columns only once.
        Dim dvw As DataView = Main.DM.GetData("select * from SCHEDADJ WHERE IDPROV=" & IdProv.ToString & " AND DATE BETWEEN " & Main.DtoC(StartMon) & "AND " & Main.DtoC(dend) & " group by 2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17 ")

        Dim rw As DataRow = Nothing
        Dim Col As Date
        If Not dvw Is Nothing Then
            If dvw.Count > 0 Then
                For Row As Integer = 0 To dvw.Count - 1

                    rw = dvw.Table.Rows(Row)
                    Col = CDate(rw("DATE"))
                    ' Each source row is written 13 times, each copy 28 days after the last. A
                    ' source day D becomes D+28, D+56 and so on up to D+364, repeating the
                    ' four-week pattern for about a year.
                    For iCol As Integer = 0 To 12
                        Col = Col.AddDays(28)
                        ' The same DataRow is changed and inserted again on each pass, so every
                        ' copy gets its new ID and shifted date before its insert.
                        rw("ID") = Main.PK.GetNewId
                        rw("DATE") = Col
                        Main.DS.GetInsertCommand("SCHEDADJ", rw, Main.PK.GetNewId, Main.DM.GetConnection).ExecuteNonQuery()
                    Next
                Next
                ' Runs only when source rows existed. ReLoadData then rebuilds every row, while
                ' WaitDelete below always runs.
                LoadDataOneProv(IdProv)
                ReLoadData()
            End If
        End If
        Main.WaitDelete()
    End Sub
    ''' <summary>
    ''' If the source has no saved setup (IsNew), the target's SCHEDPROV row is deleted so the
    ''' target ends without one too. Otherwise the source setup takes the target's Id and IsNew and
    ''' is saved as the target's setup.
    ''' </summary>
    Private Sub CopyProviders()
        Dim PrFrom As rwProvSetup = Main.SH.GetProvSetup(Main.SH.ProviderCopyFrom)
        Dim PrTo As rwProvSetup = Main.SH.GetProvSetup(Main.SH.ProviderCopyTo)
        'Setup
        If PrFrom.IsNew Then
            Main.DM.Execute("delete from SCHEDPROV WHERE ID=" & PrTo.Id.ToString)
        Else
            PrFrom.IsNew = PrTo.IsNew
            PrFrom.Id = PrTo.Id
            Main.SH.SaveProvSetup(Main.SH.ProviderCopyTo, PrFrom)
        End If
        'Adj
        Main.DM.Execute("delete from SCHEDADJ WHERE IDPROV=" & Main.SH.ProviderCopyTo.ToString & " AND DATE > " & Main.DtoC(Today))
        ' The target's adjustments after today were deleted just above. Each future source
        ' adjustment is then inserted with a new ID and IDPROV switched to the target.
        Dim dvw As DataView = Main.DM.GetData("select * from SCHEDADJ WHERE IDPROV=" & Main.SH.ProviderCopyFrom.ToString & " AND DATE > " & Main.DtoC(Today))
        Dim rw As DataRow = Nothing
        If Not dvw Is Nothing Then
            If dvw.Count > 0 Then
                For Row As Integer = 0 To dvw.Count - 1
                    rw = dvw.Table.Rows(Row)
                    rw("ID") = Main.PK.GetNewId
                    rw("IDPROV") = Main.SH.ProviderCopyTo
                    Main.DS.GetInsertCommand("SCHEDADJ", rw, Main.PK.GetNewId, Main.DM.GetConnection).ExecuteNonQuery()
                Next
            End If
        End If
        ' LoadDataOneProv writes into the selected row's slot, and ReLoadData then rebuilds every
        ' row from the database.
        LoadDataOneProv(Main.SH.ProviderCopyTo)
        ReLoadData()
        Main.WaitDelete()
    End Sub
    ''' <summary>
    ''' Moves the window one day earlier. Every header and every row's aDays shift one place right,
    ''' so the old column 0 becomes column 1 and the entry at 14 is dropped. Only the new column 0,
    ''' for the new DateFrom, is fetched through Main.SH.GetTimeTableOneDay. This assumes the full
    ''' 15-entry lists built when providers exist.
    ''' </summary>
    Public Sub MoveDataDayPrev()
        DateFrom = DateFrom.AddDays(-1)
        arHeader(14) = Nothing
        arHeader(14) = arHeader(13)
        arHeader(13) = Nothing
        '
        For iCol As Integer = 13 To 1 Step -1
            arHeader(iCol) = arHeader(iCol - 1)
        Next
        '
        Dim rw As rwTtHeader = New rwTtHeader(DateFrom)
        arHeader(0) = rw
        Dim IdProv As Integer
        Dim TTR As rwProvTimeTable
        Dim TTOneDay As rwProvTTOneDay
        Dim rwPS As rwProvSetup
        For Row As Integer = 0 To arData.Count - 1
            TTR = CType(arData(Row), rwProvTimeTable)
            IdProv = TTR.Id
            '
            TTR.aDays(14) = TTR.aDays(13)
            TTR.aDays(13) = Nothing
            For iCol As Integer = 13 To 1 Step -1
                TTR.aDays(iCol) = TTR.aDays(iCol - 1)
            Next
            TTOneDay = New rwProvTTOneDay
            rwPS = Main.SH.GetProvSetup(IdProv)
            Main.SH.GetTimeTableOneDay(IdProv, DateFrom, TTOneDay, rwPS)
            TTR.aDays(0) = TTOneDay
        Next

    End Sub

    ''' <summary>
    ''' Moves the window one day later. Entries shift one place left and only the new last column,
    ''' for DateFrom + 14, is fetched. The header uses a literal 14 while rows use DataCols, and the
    ''' two match while DataCols is 14.
    ''' </summary>
    Public Sub MoveDataDayNext()
        DateFrom = DateFrom.AddDays(1)
        arHeader(0) = Nothing
        For iCol As Integer = 0 To 13
            arHeader(iCol) = arHeader(iCol + 1)
        Next
        '
        Dim rw As rwTtHeader = New rwTtHeader(DateFrom.AddDays(14))
        arHeader(14) = rw
        Dim IdProv As Integer
        Dim TTR As rwProvTimeTable
        Dim TTOneDay As rwProvTTOneDay
        Dim rwPS As rwProvSetup
        For Row As Integer = 0 To arData.Count - 1
            TTR = CType(arData(Row), rwProvTimeTable)
            IdProv = TTR.Id
            '
            TTR.aDays(0) = Nothing
            For iCol As Integer = 0 To DataCols - 1
                TTR.aDays(iCol) = TTR.aDays(iCol + 1)
            Next
            TTOneDay = New rwProvTTOneDay
            rwPS = Main.SH.GetProvSetup(IdProv) 'not needed but done 
            Main.SH.GetTimeTableOneDay(IdProv, DateFrom.AddDays(DataCols), TTOneDay, rwPS)
            TTR.aDays(DataCols) = TTOneDay
        Next

    End Sub
    ''' <summary>
    ''' The setup dialog is modal. On OK only the selected row is reloaded, and the form is disposed
    ''' explicitly because ShowDialog does not dispose it.
    ''' </summary>
    Public Sub ProvSetup()
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        Dim IdProv As Integer = DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Id
        Dim Fr As FrProvSetup = New FrProvSetup(IdProv, DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Name)
        If Fr.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            LoadDataOneProv(IdProv)
        End If
        Fr.Dispose()
    End Sub
    ''' <summary>
    ''' The date passed to FrDayAdj is the arHeader entry at Grid1.CurCol, so grid columns must line
    ''' up with arHeader indexes.
    ''' </summary>
    Public Sub DayAdj()
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        If DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).IsDisSched Then Exit Sub
        Dim IdProv As Integer = DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Id
        Dim Fr As FrDayAdj = New FrDayAdj(IdProv, DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Name, DirectCast(arHeader(Grid1.CurCol), rwTtHeader).DayDate)
        If Fr.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            LoadDataOneProv(IdProv)
        End If
        Fr.Dispose()
    End Sub
    ''' <summary>
    ''' Writes the change through Main.SH at once and reloads only the selected provider's row.
    ''' </summary>
    Public Sub SetWorkingDay()
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        If DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).IsDisSched Then Exit Sub
        Dim IdProv As Integer = DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Id
        Dim Date1 As Date = DirectCast(arHeader(Grid1.CurCol), rwTtHeader).DayDate
        Main.SH.SetWorkingDay(IdProv, Date1)
        LoadDataOneProv(IdProv)
        Grid1.Invalidate()
    End Sub
    ''' <summary>
    ''' Same path as SetWorkingDay, but through Main.SH.SetDayOff.
    ''' </summary>
    Public Sub SetDayOff()
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then Exit Sub
        If DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).IsDisSched Then Exit Sub
        Dim IdProv As Integer = DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Id
        Dim Date1 As Date = DirectCast(arHeader(Grid1.CurCol), rwTtHeader).DayDate
        Main.SH.SetDayOff(IdProv, Date1)
        LoadDataOneProv(IdProv)
        Grid1.Invalidate()
    End Sub
    ''' <summary>
    ''' Builds a fresh row for DataCols + 1 = 15 days and stores it at the selected index. The name
    ''' is taken from the row currently there, so callers pass the selected row's Id.
    ''' </summary>
    Private Sub LoadDataOneProv(ByVal IdProv As Integer)
        Dim rw As rwProvTimeTable = New rwProvTimeTable(IdProv, DirectCast(arData(Grid1.GridSelectedIndex), rwProvTimeTable).Name.Trim)
        Main.SH.GetTimeTable(rw, DateFrom, DataCols + 1)
        arData(Grid1.GridSelectedIndex) = rw
        Grid1.Invalidate()
    End Sub
    ''' <summary>
    ''' Loads the rows flagged PROVIDER or ROOM that pass the user's Id filter, sorted by
    ''' upper-cased last name then first name.
    ''' </summary>
    Private Function LoadData() As Boolean
        IsNoData = True
        If Not Grid1 Is Nothing Then Grid1.StopRefresh()
        Dim Dw As DataView = Main.DM.GetData("select ID," _
                                        & "CONCAT(trim(LASTNAME), ', ' , trim(FIRSTNAME)) as NAME," _
                                        & "CONCAT(upper(trim(LASTNAME)),',' , trim(FIRSTNAME)) as SORT" _
                                        & " from PHYS where (PROVIDER or ROOM) and ID" & Main.SC.GetUserFilterIn _
                                        & " order by SORT")

        arData = Nothing
        arData = New ArrayList
        arHeader = Nothing
        arHeader = New ArrayList

        ' A failed query shows error code Er246 and an empty result shows a message. Either way
        ' IsNoData stays True.
        If Dw Is Nothing Then
            Main.mse("Er246")
        ElseIf Dw.Count = 0 Then
            Main.Msg("There are no providers!")
        Else
            IsNoData = False
        End If
        Dim TTR As rwProvTimeTable
        Dim rw As rwTtHeader
        ' With no data, 13 headers and 13 placeholder rows of 14 days each are added, so the grid
        ' still has something to paint.
        If IsNoData Then
            For iCol As Integer = 0 To 12
                rw = New rwTtHeader(DateFrom.AddDays(iCol))
                arHeader.Add(rw)
                TTR = New rwProvTimeTable
                Main.SH.GetTimeTable(TTR, DateFrom, DataCols)
                arData.Add(TTR)

            Next
        Else
            For iCol As Integer = 0 To 14 'Cols
                rw = New rwTtHeader(DateFrom.AddDays(iCol))
                arHeader.Add(rw)
            Next

            ' The saved row order is read back from the parameter that SaveProvsOrder writes.
            Dim arIdProv As arIds = Main.DM.GetParIds(Main.C_ID_SCHEDPROVORDER)
            Dim IdProv As Integer
            ' _SELECTED marks query rows already placed by the saved order, so the second pass
            ' adds only the remaining ones.
            Dw.Table.Columns.Add("_SELECTED", GetType(Boolean))
            For Row As Integer = 0 To Dw.Count - 1
                Dw(Row)("_SELECTED") = False
            Next
            ' Saved Ids are placed in saved order, and Ids no longer returned by the query are
            ' skipped. Remaining providers follow in SORT order. For example, a saved order of 7,3
            ' with query Ids 3,5,7 gives rows 7,3,5.
            For Idx As Integer = 0 To arIdProv.Count - 1 'idx=order
                IdProv = arIdProv(Idx).Id
                For Row As Integer = 0 To Dw.Count - 1 'table
                    If IdProv = CInt(Dw(Row)("ID")) Then
                        TTR = New rwProvTimeTable(CInt(Dw(Row)("ID")), CStr(Dw(Row)("NAME")).Trim)
                        Main.SH.GetTimeTable(TTR, DateFrom, DataCols + 1)
                        arData.Add(TTR)
                        Dw(Row)("_SELECTED") = True
                        Exit For
                    End If
                Next
            Next
            For Row As Integer = 0 To Dw.Count - 1
                If Not CBool(Dw(Row)("_SELECTED")) Then
                    TTR = New rwProvTimeTable(CInt(Dw(Row)("ID")), CStr(Dw(Row)("NAME")).Trim)
                    Main.SH.GetTimeTable(TTR, DateFrom, DataCols + 1)
                    arData.Add(TTR)
                End If
            Next
        End If

        Return True
    End Function
    ''' <summary>
    ''' The grid's size follows the form's size at creation. Init(Me) gives the grid a reference
    ''' back to this form.
    ''' </summary>
    Private Sub GridAdd()
        Grid1 = New GridTimeTable
        Grid1.Left = 5
        Grid1.Top = 5
        Grid1.Width = Me.Width - 20
        Grid1.Height = Me.Height - SystemInformation.CaptionHeight - 115
        Grid1.TabIndex = 1
        Me.Controls.Add(Grid1)
        Grid1.BringToFront()
        Grid1.Init(Me)
    End Sub

    ''' <summary>
    ''' Empty here, so the grid keeps the placement set in GridAdd.
    ''' </summary>
    Public Overrides Sub RePos()

    End Sub
    Private Sub GridSetData()
        Grid1.SetData(arData, arHeader, IsNoData)
    End Sub

    ''' <summary>
    ''' Stores the current sequence of row Ids under C_ID_SCHEDPROVORDER, marked as an existing
    ''' record, which is what LoadData reads back to order the rows.
    ''' </summary>
    Private Sub SaveProvsOrder()
        Dim Ids As arIds = New arIds
        For Idx As Integer = 0 To arData.Count - 1
            Ids.AddId(DirectCast(arData(Idx), rwProvTimeTable).Id)
        Next
        Ids.Id = Main.C_ID_SCHEDPROVORDER
        Ids.IsRecordExist = True
        Main.DM.SaveParIds(Ids)
        Main.RF.RefreshData(Main.RF.C_Providers)
    End Sub
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' The order is saved before arData is cleared, because SaveProvsOrder reads it.
        If IsOrderChanges Then SaveProvsOrder()
        arData = Nothing
        arHeader = Nothing
        Grid1 = Nothing
        Main.RF.Close(Me)
    End Sub

End Class
