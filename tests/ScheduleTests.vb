Imports RalmeVio
Imports Xunit

''' <summary>Schedules (FrSchedules, GridSchedules, FrSchProviderEdit).</summary>
Public Class ScheduleTests

    ''' <summary>Opens the appointment editor on the row of the day's grid, as Enter on the grid does.</summary>
    Private Shared Function EditRow(ByVal fr As FrSchedules, ByVal row As Integer) As FrSchProviderEdit
        fr.TbProv.GridSelectedIndex = row
        fr.EditProvSchedule(CType(fr.TbProv.TabPages(fr.TbProv.SelectedIndex), SchTabPage).Grid1)
        Application.DoEvents()
        Return App.OpenForm(Of FrSchProviderEdit)()
    End Function

    ''' <summary>Runs the action answering Yes to its message box (App's own answering, which closes boxes with their default button, waits meanwhile).</summary>
    Friend Shared Sub AnsweringYes(ByVal action As Action)
        Dim appTimer = CType(GetType(App).GetField("answering", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timer)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                   Dim yes = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                   If f.GetType().Name.Contains("MessageBox") AndAlso yes IsNot Nothing Then t.Stop() : yes.PerformClick()
                               Next
                           End Sub
        appTimer.Stop() : t.Start()
        Try
            action()
        Finally
            t.Stop() : appTimer.Start()
        End Try
    End Sub

    <Fact>
    Public Sub AppointmentIsAddedMovedAndDeletedForAProviderAndDay()
        App.OpenMain() : App.ClearAnswers()
        Dim tag = "S" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()
        Dim prov = RalmeVio.Main.PK.GetNewId()
        App.Scalar("INSERT INTO PHYS (ID, CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE, PROVIDER) VALUES (" & prov & ", '" & tag & "', 'Doc" & tag & "', 'A', '', '', 1)")
        App.Scalar("INSERT INTO PHYS (ID, CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE, PROVIDER) VALUES (" & RalmeVio.Main.PK.GetNewId() & ", 'A" & tag & "', 'Doc" & tag & "', 'Z', '', '', 1)")
        Dim pat = RalmeVio.Main.PK.GetNewId()
        App.Scalar("INSERT INTO PATIENT1 (ID, PAN, LASTNAME, FIRSTNAME, MIDDLENAME, _COPAYPRI) VALUES (" & pat & ", '" & tag & "', 'Pat" & tag & "', 'B', '', '')")
        App.Scalar("INSERT INTO PATIENT2 (ID, IDPHYSPROV, IDPATGROUP, HOMEPHONE, CONPHONE, WORKPHONE, DOB, ISRETIRE) VALUES (" & pat & ", " & prov & ", 0, '', '', '', '1970-01-01', 0)")
        App.ClickMenu(Menu.Mn_Schedules)
        Dim fr = App.OpenForm(Of FrSchedules)()
        Dim rowOf = Function(col As String) App.Scalar("SELECT " & col & " FROM SCHEDPAT WHERE IDPROV = " & prov & " AND IDPAT = " & pat & " AND DATE = CURDATE()")
        Try
            fr.TbProv.SelectedIndex = fr.TbProv.TabPages.Cast(Of SchTabPage)().ToList().FindIndex(Function(p) p.Grid1.GridCol.IdProv = prov)
            ' Add: the editor on the day's second slot, the patient's PAN typed (no name matches: the look-up opens and it is picked there), Save.
            Dim ed = EditRow(fr, 1)
            ' It opens at the patient box, and its Patient tab's window lies in the tab control (Mono had left it outside, never drawn).
            Assert.Same(ed.TxPAN, ed.ActiveControl)
            Assert.Equal(ed.BsTabControl1.PointToScreen(ed.TabPage1.Location), ed.TabPage1.PointToScreen(Point.Empty))
            ed.RbPatient.Checked = True
            App.OnForm(Function(f)
                           Dim lk = TryCast(f, FrLookUp)
                           If lk Is Nothing Then Return False
                           lk.Grid1.CurrentRowIndex = CType(lk.Grid1.DataSource, DataView).Cast(Of DataRowView)().ToList().FindIndex(Function(r) CStr(r("PAN")).Trim = tag)
                           lk.BtOk.PerformClick()
                           Return True
                       End Function)
            ed.TxPAN.TxText.Text = tag
            GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ed.TxPAN.TxText, {New ComponentModel.CancelEventArgs()})
            Assert.Equal(pat, ed.TxPAN.ID)
            ed.BtSave.PerformClick() : Application.DoEvents()
            Dim first = CInt(rowOf("SCHEDFR"))
            ' The day view follows the days: its grid paints the next day, then today again.
            Dim grid = CType(fr.TbProv.SelectedTab, SchTabPage).Grid1
            Dim painted As New List(Of Date)
            AddHandler grid.Paint, Sub() painted.Add(grid.GridCol.DayDate)
            fr.BtNextDay.PerformClick() : Application.DoEvents()
            Assert.Equal(Date.Today.AddDays(1), painted.LastOrDefault())
            fr.BtPrevDay.PerformClick() : Application.DoEvents()
            Assert.Equal(Date.Today, painted.LastOrDefault())
            ' Move: the same appointment two slots later.
            ed = EditRow(fr, 1)
            ed.CmTimeTo.SelectedIndex = ed.CmTimeFr.SelectedIndex + 2
            ed.CmTimeFr.SelectedIndex += 2
            ed.BtSave.PerformClick() : Application.DoEvents()
            Assert.Equal(first + 2 * RalmeVio.Main.SH.TimeBlockMinutes, CInt(rowOf("SCHEDFR")))
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM SCHEDPAT WHERE IDPAT = " & pat)))
            ' Delete, confirmed: the appointment's slot clicked, the pointer then over another slot, Enter (it opens the clicked one).
            grid = CType(fr.TbProv.SelectedTab, SchTabPage).Grid1
            Dim slot = Function(row As Integer) grid.PointToScreen(New Point(5, grid.GetColumnHeaderHeight() + (row - fr.TbProv.GridTopIndex) * grid.GridRowHeight + 5))
            Dim gridDo = Function(name As String, args As Object()) GetType(GridSchedules).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, args)
            Cursor.Position = slot(3)
            For Each m In {"OnMouseDown", "OnMouseUp"} : gridDo(m, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)}) : Next
            Cursor.Position = slot(1) : gridDo("OnMouseMove", {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)})
            gridDo("ProcessCmdKey", {New Message(), Keys.Enter}) : Application.DoEvents()
            ed = App.OpenForm(Of FrSchProviderEdit)()
            AnsweringYes(Sub() ed.BtDelete.PerformClick())
            Assert.Null(rowOf("ID"))
            ' The audit trail names the action.
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM AUDITTRAIL WHERE MODULE = 'Schedules' AND ACTION = 'Delete' AND IDPATIENT = " & pat)))
            ' A patient typed in as new is added from the editor, whose fields then show that patient.
            ed = EditRow(fr, 5)
            ed.RbNewPatient.Checked = True : ed.TxLastName.Text = "New" & tag
            App.OnForm(Function(f)
                           Dim pe = TryCast(f, FrPatientEdit)
                           If pe Is Nothing Then Return False
                           pe.CmProvider.Value = prov : PatientTests.FillRequired(pe, "N" & tag)
                           pe.BeginInvoke(Sub() PatientTests.Save(pe)) ' once this answer ends, so that its messages are answered
                           Return True
                       End Function)
            ed.BtAddNewPatient.PerformClick()
            Assert.Equal(#1/2/1980#, ed.TxDOB.Value)
            ed.Close()
            ' Week view opens on the provider that Day view showed (another comes first by code).
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fr.BtWeek, {EventArgs.Empty})
            Assert.Equal(prov, CInt(fr.TbProv.SelectedTab.Tag))
            ' There, hovering an open slot of a slot type shows the type's name.
            Dim week = CType(fr.TbProv.SelectedTab, SchTabPage).Grid1
            Dim col = Enumerable.Range(0, week.GridColsCount).First(Function(c) week.GridDays(c).Day.Count > fr.TbProv.GridTopIndex + 1)
            Dim left = CInt(GetType(GridSchedules).GetMethod("GetScheduleLeftOffset", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(week, Nothing))
            Dim at As New Point(left + col * week.GridColWidth + 5, week.GetColumnHeaderHeight() + week.GridRowHeight + 5)
            Cursor.Position = week.PointToScreen(at)
            Dim hover = Sub() GetType(GridSchedules).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(week, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)})
            hover()
            week.GridCell.SlotTypeID = 1 : week.GridCell.SlotTypeName = "Walk-in"
            hover()
            Dim tip = GetType(GridSchedules).GetField("ToolTip", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(week)
            Assert.Equal("Walk-in", CType(GetType(ToolTip).GetField("tooltip_window", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(tip), Control).Text)
            ' A slot's type is cleared by its menu's range clear (the times offered: that slot), though the menu's repaint ends on another day.
            RalmeVio.Main.SH.SetSlotTypeAssignment(prov, week.GridCell.DayDate, week.GridCell.TimeFr, 1)
            Dim ok = Function(f As Form)
                         If f.Text <> "Slot Type Range" Then Return False
                         CType(f.AcceptButton, Button).PerformClick()
                         Return True
                     End Function
            App.OnForm(ok) : App.OnForm(ok)
            GetType(GridSchedules).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(week, {New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0)})
            Application.DoEvents()
            CType(GetType(GridSchedules).GetField("MiClearSlotTypeRange", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(week), ToolStripMenuItem).PerformClick()
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM SCHEDULESLOTASSIGN WHERE PROVIDERID = " & prov)))
        Finally
            App.OpenForm(Of FrSchProviderEdit)()?.Close()
            fr.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EhrButtonOpensThePracticesEhrSiteInTheBrowser()
        App.OpenMain() : App.ClearAnswers()
        RalmeVio.Main.SI.EHRWebSite = "https://ehr.example/login?practice=1" ' as Options saves it
        App.ClickMenu(Menu.Mn_Schedules)
        Dim fr = App.OpenForm(Of FrSchedules)()
        Try
            Assert.Equal({"https://ehr.example/login?practice=1"}, TestEnv.OpenedBy("IExplore.exe", Sub() fr.BtEHR.PerformClick()))
        Finally
            fr.Close()
        End Try
    End Sub

End Class
