Imports RalmeVio
Imports Xunit

''' <summary>The action center and the tasks (the dashboard and the action center's alert banner run in classes of their own below, the schedules in ScheduleTests).</summary>
Public Class OperationsTests

    ''' <summary>Adds a row under the program's own next id (PrimaryKeys) and returns that id.</summary>
    Friend Shared Function AddRow(ByVal table As String, ByVal columns As String, ByVal values As String) As Integer
        Dim id = RalmeVio.Main.PK.GetNewId()
        App.Scalar("INSERT INTO " & table & " (ID, " & columns & ") VALUES (" & id & ", " & values & ")")
        Return id
    End Function

    ''' <summary>A provider, a facility, a patient with a primary insurance and a claim with one service line; returns the claim id.</summary>
    Friend Shared Function AddClaim(ByVal tag As String, ByVal isUB04 As Integer, ByVal balance As Decimal) As Integer
        Dim prov = AddRow("PHYS", "CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE, PROVIDER", "'" & tag & "', 'Doc" & tag & "', 'A', '', '', 1")
        Dim fac = AddRow("FACILITY", "CODE, FACILITY, ADDRESS, CITY", "'" & tag & "', 'Fac " & tag & "', '', ''")
        Dim pat = AddRow("PATIENT1", "PAN, LASTNAME, FIRSTNAME, MIDDLENAME", "'" & tag & "', 'Pat" & tag & "', 'B', ''")
        App.Scalar("INSERT INTO PATIENT2 (ID) VALUES (" & pat & ")")
        Dim ins = AddRow("INSUR", "CODE, NAME, ADDRESS, CITY", "'" & tag & "', 'Ins " & tag & "', '', ''")
        Dim det = AddRow("INSURDETAILS", "IDPATIENT, INSTYPE, ISACTIVE, IDINSUR", pat & ", 1, 1, " & ins)
        Dim claim = AddRow("CLAIMS", "IDPATIENT, IDFACILITY, IDRENDPROV, ISUB04, DOS, BALANCE, TOTALCHARG, IDINSUR, IDINSURDET, IDINSURPRI",
                           pat & ", " & fac & ", " & prov & ", " & isUB04 & ", CURDATE() - INTERVAL 60 DAY, " & balance & ", " & balance & ", " & ins & ", " & det & ", " & det)
        AddRow("TRANSACT", "IDCLAIMS, IDPATIENT, IDRENDPROV, SERVFROM, SERVTO", claim & ", " & pat & ", " & prov & ", CURDATE() - INTERVAL 60 DAY, CURDATE() - INTERVAL 60 DAY")
        ' Billed to the primary payer 60 days ago, with no answer since: a claim for follow-up.
        AddRow("PAYNADJ", "IDCLAIMS, IDPATIENT, AMOUNT, PNBDATE, PNBTYPE, PNBTYPE2, IDINSURDET", claim & ", " & pat & ", " & balance & ", CURDATE() - INTERVAL 60 DAY, " & RalmeVio.Main.CN_BILLED_2 & ", " & RalmeVio.Main.CN_PRIMARY_1 & ", " & det)
        App.Scalar("UPDATE CLAIMS SET ISPRIBILL = 1 WHERE ID = " & claim)
        Return claim
    End Function

    Friend Shared Function NewTag() As String
        Return "R" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()
    End Function

    ''' <summary>The claims the action center's queue and filters leave in its grid (the grid groups them under collapsed patient rows).</summary>
    Private Shared Function Claims(ByVal fr As FrRevenueCycle) As List(Of Integer)
        Return fr.dv.Cast(Of DataRowView)().Select(Function(r) CInt(r("ID"))).ToList()
    End Function

    ''' <summary>Clicks the main window's toolbar button of this name, as a user does.</summary>
    Friend Shared Sub ClickToolbar(ByVal name As String)
        ' Mono's PerformClick on a toolbar item doesn't raise the toolbar's ItemClicked, as a mouse click does.
        Dim frMain = App.OpenMain()
        GetType(FrMain).GetMethod("TbItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(frMain, {frMain.TbMain, New ToolStripItemClickedEventArgs(frMain.TbMain.Items(name))})
        Application.DoEvents()
    End Sub

    ''' <summary>Lets the window's events run until the condition holds (at most 30 s).</summary>
    Friend Shared Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(30)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The action center once its background load has bound the claims.</summary>
    Friend Shared Function WaitLoaded(ByVal fr As FrRevenueCycle) As FrRevenueCycle
        WaitUntil(Function() fr.IsLoaded AndAlso Not fr.bgw.IsBusy AndAlso TypeOf fr.GridClaims.DataSource Is DataView)
        Application.DoEvents()
        Return fr
    End Function

    <Fact>
    Public Sub ActionCenterFromTheToolbarListsTheOpenClaims()
        App.OpenMain() : App.ClearAnswers()
        Dim claim = AddClaim(NewTag(), 0, 120D)
        ClickToolbar("BtRCM")
        Dim fr = App.OpenForm(Of FrRevenueCycle)()
        Try
            Assert.NotNull(fr)
            WaitLoaded(fr)
            Assert.Contains(claim, Claims(fr))
        Finally
            fr?.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ActionCenterFiltersNarrowTheClaimsToThoseThatMatch()
        App.OpenMain() : App.ClearAnswers()
        Dim cms = AddClaim(NewTag(), 0, 80D)
        Dim ub = AddClaim(NewTag(), 1, 90D)
        ' Each filter on a newly opened action center: the one chosen keeps its claim and drops the other.
        Dim check = Sub(choose As Action(Of FrRevenueCycle), keeps As Integer, drops As Integer)
                        ClickToolbar("BtRCM")
                        Dim fr = WaitLoaded(App.OpenForm(Of FrRevenueCycle)())
                        Try
                            Assert.Contains(cms, Claims(fr)) : Assert.Contains(ub, Claims(fr))
                            choose(fr) : Application.DoEvents()
                            Assert.Contains(keeps, Claims(fr)) : Assert.DoesNotContain(drops, Claims(fr))
                        Finally
                            fr.Close()
                        End Try
                    End Sub
        check(Sub(fr) fr.CmFacility.Value = CInt(App.Scalar("SELECT IDFACILITY FROM CLAIMS WHERE ID = " & cms)), cms, ub)
        check(Sub(fr) fr.CmInsur.Value = CInt(App.Scalar("SELECT IDINSUR FROM CLAIMS WHERE ID = " & ub)), ub, cms)
        check(Sub(fr) fr.CmProvider.Value = CInt(App.Scalar("SELECT IDRENDPROV FROM CLAIMS WHERE ID = " & ub)), ub, cms)
        check(Sub(fr) fr.CmTypeOfClaim.Text = "UB-04", ub, cms)
        check(Sub(fr) fr.CmTypeOfClaim.Text = "CMS-1500", cms, ub)
    End Sub

    ''' <summary>Double-clicks the grid row, as a user does.</summary>
    Private Shared Sub DoubleClickRow(ByVal fr As FrRevenueCycle, ByVal match As Func(Of DataRowView, Boolean))
        Dim row = fr.GridClaims.Rows.Cast(Of DataGridViewRow)().First(Function(r) match(CType(r.DataBoundItem, DataRowView)))
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(fr.GridClaims, {New DataGridViewCellEventArgs(1, row.Index)})
        Application.DoEvents()
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    <Fact>
    Public Sub ActionCenterFollowUpLogsTheCallAndSchedulesTheNextFollowUpTask()
        App.OpenMain() : App.ClearAnswers()
        Dim tag = NewTag()
        Dim claim = AddClaim(tag, 0, 50D)
        ClickToolbar("BtRCM")
        Dim fr = WaitLoaded(App.OpenForm(Of FrRevenueCycle)())
        Try
            ' The patient's group row opens on a double-click; the claim's row opens the Follow-Up Call Helper.
            DoubleClickRow(fr, Function(r) r("RCMPATIENT").ToString.Contains("Pat" & tag))
            Dim button = Function(f As Form, text As String) AllControls(f).OfType(Of Button)().First(Function(b) b.Text = text)
            Dim closeHelper = Sub(f As Form) f.BeginInvoke(New Action(AddressOf button(f, "Close").PerformClick))
            App.OnForm(Function(f)
                           If f.Text <> "Follow-Up Call Helper" Then Return False
                           Dim all = AllControls(f).ToList()
                           Dim result = all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList)
                           result.SelectedIndex = 1
                           all.OfType(Of CheckBox)().First(Function(c) c.Text = "Follow up again on").Checked = True
                           button(f, "Log Follow-Up").PerformClick()
                           ' A result chosen but not logged: Close asks whether to add it.
                           result.SelectedIndex = 2
                           closeHelper(f)
                           Return True
                       End Function)
            ' The question closed from its title bar cancels the close; Close Without Adding then closes without adding it.
            App.OnForm(Function(f)
                           If f.Text <> "Follow-Up" Then Return False
                           f.Close()
                           Return True
                       End Function)
            App.OnForm(Function(f)
                           If f.Text <> "Follow-Up Call Helper" OrElse Application.OpenForms.Cast(Of Form)().Any(Function(o) o.Text = "Follow-Up") Then Return False
                           closeHelper(f)
                           Return True
                       End Function)
            App.OnForm(Function(f)
                           If f.Text <> "Follow-Up" Then Return False
                           button(f, "Close Without Adding").PerformClick()
                           Return True
                       End Function)
            DoubleClickRow(fr, Function(r) Not IsDBNull(r("ID")) AndAlso CInt(r("ID")) = claim)
            Dim pat = App.Scalar("SELECT IDPATIENT FROM CLAIMS WHERE ID = " & claim)
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TODOLIST WHERE NOT DONE AND IDPAT = " & pat & " AND TEXT LIKE 'Action Center follow-up:%(Claim " & claim & ")%'")))
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM PAYNADJ WHERE IDCLAIMS = " & claim & " AND NOTE LIKE 'F/U: Called%'")))
        Finally
            WaitLoaded(fr).Close()
        End Try
    End Sub

    ''' <summary>Adds a task for a new patient through the menu's Add task (FrTodoEdit) and hides the task list it opens.</summary>
    Private Shared Function AddTask(ByVal text As String) As Integer
        Dim pat = AddRow("PATIENT1", "PAN, LASTNAME, FIRSTNAME, MIDDLENAME", "'" & NewTag() & "', 'Task', 'B', ''")
        App.OnForm(Function(f)
                       Dim ed = TryCast(f, FrTodoEdit)
                       If ed Is Nothing Then Return False
                       If ed.TxPAN.Visible Then ed.TxPAN.ID = pat
                       ed.TxTask.Text = text
                       ed.BtSave.PerformClick()
                       If ed.Visible Then ed.BtCancel.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_TDoAdd)
        CloseTaskList()
        Return pat
    End Function

    ''' <summary>Closes the task list window the test opened.</summary>
    Private Shared Sub CloseTaskList()
        RalmeVio.Main.TD.Hide()
        RalmeVio.Main.TD.FrTodoList?.Dispose()
        RalmeVio.Main.TD.FrTodoList = Nothing
    End Sub

    <Fact>
    Public Sub AddTaskFromTheMenuSavesItsRow()
        App.OpenMain() : App.ClearAnswers()
        Dim text = "Task " & NewTag()
        Dim pat = AddTask(text)
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TODOLIST WHERE TEXT = '" & text & "' AND IDPAT = " & pat)))
    End Sub

    <Fact>
    Public Sub TaskListFromTheMenuShowsTheTaskAndDoneMarksIt()
        App.OpenMain() : App.ClearAnswers()
        Dim text = "Task " & NewTag()
        AddTask(text)
        App.ClickMenu(Menu.Mn_TDo)
        Dim list = RalmeVio.Main.TD.FrTodoList
        Try
            Assert.True(list.Visible)
            Dim rows = list.LsTasks.Items.Cast(Of TodoListRow)().ToList()
            list.LsTasks.SelectedIndex = rows.FindIndex(Function(r) r.TaskText.Trim = text)
            Assert.True(list.LsTasks.SelectedIndex >= 0)
            list.BtDone.PerformClick()
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TODOLIST WHERE TEXT = '" & text & "' AND DONE AND DATEDONE = CURDATE()")))
        Finally
            CloseTaskList()
        End Try
    End Sub

    <Fact>
    Public Sub ReminderTimerOpensTheTaskListWhenATaskIsDue()
        App.OpenMain() : App.ClearAnswers()
        Dim text = "Task " & NewTag()
        AddTask(text)
        ' Due now: the main window's running reminder timer, at its tick, opens the hidden task list.
        App.Scalar("UPDATE TODOLIST SET TIME = '" & Date.Now.ToShortTimeString.Trim & "' WHERE TEXT = '" & text & "'")
        Dim timer = RalmeVio.Main.oFrMain.TimerTodoList
        Assert.True(timer.Enabled)
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(timer, {EventArgs.Empty})
        Assert.True(RalmeVio.Main.TD.FrTodoList.Visible)
        CloseTaskList()
    End Sub

    <Fact>
    Public Sub PrintTasksOfTheDayToThePrinterOnAFreshPractice()
        App.OpenMain() : App.ClearAnswers()
        Dim text = "Task " & NewTag()
        AddTask(text)
        ' No printer chosen yet: the menu names the default one and opens Reports Setup, where the user picks PDF and Letter.
        RalmeVio.Main.SI.DefPrinterName = ""
        App.OnForm(Function(f) TypeOf f Is FrReportsSetup AndAlso ChoosePrinter(DirectCast(f, FrReportsSetup)))
        App.ClickMenu(Menu.Mn_TDoPrint)
        Dim fr = App.OpenForm(Of FrPrintToDo)()
        fr.RbDay.Checked = True
        fr.TxDate.Value = Today
        fr.BtOk.PerformClick()
        Assert.Contains("Tasks List", ReportTests.PrintPreview(text))
    End Sub

    Private Shared Function ChoosePrinter(ByVal setup As FrReportsSetup) As Boolean
        setup.CmPrinter.Text = "PDF"
        setup.CmPaper.DroppedDown = True : setup.CmPaper.DroppedDown = False
        setup.CmPaper.SelectRow("US Letter")
        setup.BtClose.PerformClick()
        Return True
    End Function

End Class

''' <summary>The dashboard, in a process of its own: after it, Mono's finalizer of the main window loops at exit once the task list was shown again.</summary>
Public Class DashboardTests

    <Fact>
    Public Sub DashboardFromTheToolbarShowsTheOutstandingBalanceAndMonthCharges()
        App.OpenMain() : App.ClearAnswers()
        Dim claim = OperationsTests.AddClaim(OperationsTests.NewTag(), 0, 75D)
        App.Scalar("UPDATE CLAIMS SET FILEDATE = CURDATE() WHERE ID = " & claim)
        ' The main window opened one on an empty practice (setup checklist): the toolbar would only bring it forward.
        CloseDashboard()
        OperationsTests.ClickToolbar("BtDashboard")
        Dim fr = App.OpenForm(Of FrDashBoard)()
        Try
            Assert.NotNull(fr)
            Dim label = Function(name As String) CType(GetType(FrDashBoard).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(fr), Label).Text
            Assert.Equal(FormatCurrency(CDec(App.Scalar("SELECT IFNULL(SUM(BALANCE),0) FROM CLAIMS WHERE BALANCE <> 0")), 0), label("LbOutstandingValue"))
            Assert.Equal(FormatCurrency(CDec(App.Scalar("SELECT IFNULL(SUM(TOTALCHARG),0) FROM CLAIMS WHERE FILEDATE >= DATE_FORMAT(CURDATE(), '%Y-%m-01') AND FILEDATE <= CURDATE()")), 0), label("LbChargesValue"))
        Finally
            CloseDashboard()
        End Try
    End Sub

    ''' <summary>Disposes the open dashboard: closing one that shows the setup checklist would open the modal setup hint (FrOnboardingReminder).</summary>
    Private Shared Sub CloseDashboard()
        App.OpenForm(Of FrDashBoard)()?.Dispose()
        Application.DoEvents()
    End Sub

End Class

''' <summary>The action center's alert banner, in a process of its own: it logs in another user and opens a main window of that user.</summary>
Public Class RcmAlertTests

    ''' <summary>The main window's own (private) member of this name: a field, or a WithEvents control.</summary>
    Private Shared Function Member(ByVal fr As FrMain, ByVal name As String) As Object
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim p = GetType(FrMain).GetProperty(name, flags)
        Return If(p IsNot Nothing, p.GetValue(fr), GetType(FrMain).GetField(name, flags).GetValue(fr))
    End Function

    <Fact>
    Public Sub RcmAlertBannerShowsTheFollowUpsAndOpenSnoozeAndDismissDoWhatTheySay()
        App.OpenMain() : App.ClearAnswers()
        Dim claim = OperationsTests.AddClaim(OperationsTests.NewTag(), 0, 65D)
        OperationsTests.AddRow("PHYS", "CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE, PROVIDER", "'" & OperationsTests.NewTag() & "', 'Doc', 'B', '', '', 1")
        ' A user added without the RCM right, then given it in Users > Edit (its providers' grid sorts two rows), as a user does.
        App.ClickMenu(Menu.Mn_Users)
        Dim users = App.OpenForm(Of FrUsers)()
        Dim edit = Sub(fill As Action(Of FrUserEdit))
                       App.OnForm(Function(f)
                                      Dim ed = TryCast(f, FrUserEdit)
                                      If ed Is Nothing Then Return False
                                      fill(ed)
                                      f.BeginInvoke(New Action(AddressOf ed.BtSave.PerformClick))
                                      Return True
                                  End Function)
                   End Sub
        edit(Sub(ed)
                 ed.TxLastName.Text = "Rcm" : ed.TxFirstName.Text = "Ann"
                 ed.TxLoginId.Text = "rcmann" : ed.TxPassword.Text = "pw11"
                 ed.ChSuperUser.Checked = False : ed.ChRCM.Checked = False
             End Sub)
        users.BtAdd.PerformClick()
        SetupTests.SelectRow(users.Grid1, CInt(App.Scalar("SELECT MAX(ID) FROM USERS")))
        edit(Sub(ed) ed.ChRCM.Checked = True)
        users.BtEdit.PerformClick()
        users.Close()
        ' The user logs in and the main window opens (as bm does).
        RalmeVio.Main.oFrMain.Close()
        Assert.True(App.Login("RCMANN", "PW11"))
        Dim fr As New FrMain
        RalmeVio.Main.oFrMain = fr
        fr.Show()
        Try
            Dim banner = CType(Member(fr, "PnlRcmFollowUpAlert"), Panel)
            Dim text = Function() CType(Member(fr, "LbRcmFollowUpAlert"), Label).Text
            Dim click = Sub(name As String) CType(Member(fr, name), Button).PerformClick()
            OperationsTests.WaitUntil(Function() banner.Visible AndAlso text().Contains("needing follow-up"))
            Assert.True(banner.Visible, text())
            Assert.Equal("You have " & CInt(Member(fr, "nRcmAlertFollowUpCount")) & " claims needing follow-up", text())
            Assert.True(CInt(Member(fr, "nRcmAlertFollowUpCount")) >= 1)
            ' View Follow-Up opens the action center on its follow-up queue; closing it reloads the banner.
            click("BtRcmAlertOpen")
            Dim ac = OperationsTests.WaitLoaded(App.OpenForm(Of FrRevenueCycle)())
            ac.Close()
            ' A reindex opened before that reload runs: the reload waits for the maintenance, then runs.
            fr.RunFormExtAPI(ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Reindex)
            App.OpenForm(Of FrReindex)().Close()
            OperationsTests.WaitUntil(Function() Not CBool(Member(fr, "IsRcmAlertLoadRunning")) AndAlso text().Contains("needing follow-up"))
            Assert.True(banner.Visible)
            Assert.Contains("needing follow-up", text())
            ' Snooze hides it for 30 minutes.
            click("BtRcmAlertSnooze")
            Assert.False(banner.Visible)
            Assert.True(CBool(Member(fr, "IsRcmAlertSnoozed")))
            Assert.InRange(CDate(Member(fr, "RcmAlertSnoozedUntil")), Date.Now.AddMinutes(29), Date.Now.AddMinutes(30))
            ' The toolbar's Action Center clears the snooze; the next load shows the banner again.
            OperationsTests.ClickToolbar("BtRCM")
            Assert.False(CBool(Member(fr, "IsRcmAlertSnoozed")))
            OperationsTests.WaitLoaded(App.OpenForm(Of FrRevenueCycle)()).Close()
            GetType(FrMain).GetMethod("StartRcmFollowUpAlertBannerLoad", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fr, Nothing)
            OperationsTests.WaitUntil(Function() Not CBool(Member(fr, "IsRcmAlertLoadRunning")) AndAlso text().Contains("needing follow-up"))
            Assert.True(banner.Visible)
            ' Dismiss hides it and keeps the totals it was dismissed at.
            click("BtRcmAlertDismiss")
            Assert.False(banner.Visible)
            Assert.True(CBool(Member(fr, "IsRcmAlertDismissedThisSession")))
            Assert.Equal(CInt(Member(fr, "nRcmAlertCurrentCount")), CInt(Member(fr, "nRcmAlertDismissedCount")))
            Assert.True(CDec(App.Scalar("SELECT BALANCE FROM CLAIMS WHERE ID = " & claim)) <= CDec(Member(fr, "nRcmAlertDismissedAmount")))
        Finally
            fr.Close()
            RalmeVio.Main.oFrMain = Nothing
        End Try
    End Sub

End Class
