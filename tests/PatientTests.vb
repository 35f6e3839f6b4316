' Drives the patients list and the patient edit window through their own buttons and menus, then
' checks the rows they write through App.Scalar. FillRequired gives a new patient the fields a
' save needs under a fresh PAN from SetupTests.NewCode, falling back to the shared Provider. Save
' then clicks the Save button the edit window shows, and most tests add a patient this way before
' going further. Windows that open from a click are handled by callbacks registered beforehand
' with App.OnForm or SetupTests.OnDialog. Tests that open the list close it, and remove any temp
' folder they made, in a Finally block.
Imports RalmeVio
Imports Xunit

''' <summary>The patients list (FrPatient) and the patient's edit window (FrPatientEdit).</summary>
Public Class PatientTests

    ''' <summary>The Save button FrPatientEdit shows (tag SAVE) over the designer's hidden one.</summary>
    Friend Shared Sub Save(ByVal ed As Control)
        ' Breadth-first search: all grows as each visited control's children are appended, so i
        ' reaches every control once. The first match is the shallowest button tagged SAVE, and
        ' among controls at one depth the first in Controls order wins.
        Dim all As New List(Of Control) From {ed}
        For i = 0 To Integer.MaxValue
            ' The Integer.MaxValue bound never ends the loop; this check does, once i passes the
            ' last control without a match.
            If i >= all.Count Then Throw New InvalidOperationException("no Save button")
            Dim bt = TryCast(all(i), Button)
            ' A Tag of Nothing converts to Nothing, which compares unequal to "SAVE", so untagged
            ' buttons are passed over.
            If bt IsNot Nothing AndAlso CStr(bt.Tag) = "SAVE" Then
                bt.PerformClick() : Return
            End If
            all.AddRange(all(i).Controls.Cast(Of Control)())
        Next
    End Sub

    ''' <summary>
    ''' Made once, when the class's shared fields are initialized, and reused for every patient
    ''' whose edit window has no provider chosen.
    ''' </summary>
    Private Shared ReadOnly Provider As Integer = SetupTests.AddProvider(SetupTests.NewCode("D"))

    ''' <summary>
    ''' Fills the fields a save needs. With withDob False the birth date stays empty, for the test
    ''' that expects the save to be refused.
    ''' </summary>
    Friend Shared Sub FillRequired(ByVal ed As FrPatientEdit, ByVal pan As String, Optional ByVal withDob As Boolean = True)
        ed.TxLastName.Text = "Last" & pan : ed.TxFirstName.Text = "First"
        ed.TxAddress1.Text = "1 Main St" : ed.TxCity.Text = "Mobile" : ed.TxZipCode.Text = "36601"
        ed.CmState.Value = CInt(App.Scalar("SELECT ID FROM STATES WHERE CODE='AL'"))
        ' Index 1 is saved as SEX 'M', as the first test checks.
        ed.CmSex.SelectedIndex = 1
        If withDob Then ed.TxDOB.Value = #1/2/1980#
        ' Keeps a provider the window already chose; only a value of zero or less takes the shared
        ' Provider.
        If ed.CmProvider.Value <= 0 Then ed.CmProvider.Value = Provider
        ed.TxPan.Text = pan
    End Sub

    <Fact>
    Public Sub PatientAddFindEditDelete()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            FillRequired(ed, pan)
            ' Under a culture whose date separator is not a slash, the birth date still shows with slashes and validates to itself.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            Try
                ' de-DE writes dates day first with dots, so 2 January 1980 in its own format is
                ' 02.01.1980. The box must still show 01/02/1980.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                ed.TxDOB.Value = #1/2/1980#
                Assert.Equal("01/02/1980", ed.TxDOB.Text)
                ' Types the shown text back while de-DE is still current, so parsing under that
                ' culture is checked too.
                ClaimTests.TypeDate(ed.TxDOB, ed.TxDOB.Text)
            Finally
                ' Restored in Finally so a failed assertion cannot leave later tests on de-DE.
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            ' After the retype the value is still 2 January, not 1 February.
            Assert.Equal(#1/2/1980#, ed.TxDOB.Value)
            ' The Sex list's rows fit their text, and a pick sets the mandatory colour.
            Assert.True(ed.CmSex.ItemHeight >= TextRenderer.MeasureText("F", ed.CmSex.Font).Height)
            Assert.NotEqual(RalmeVio.Main.ColorMandatoriField, ed.CmSex.BackColor)
            ed.CmSex.SelectedIndex = 2
            Assert.Equal(RalmeVio.Main.ColorMandatoriField, ed.CmSex.BackColor)
            ' Back to index 1 so the saved sex is M.
            ed.CmSex.SelectedIndex = 1
            Save(ed)
            Application.DoEvents()
            ' The save raised no message box.
            Assert.Empty(App.Messages)
            Dim id = CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'"))
            ' The list is drawn at once, the saved patient current: a grid drawn blank shows its back colour and border alone.
            Dim g = list.Grid1
            ' The list's current row holds the new patient, with its ID in column 0.
            Assert.Equal(id, CInt(g(g.CurrentRowIndex, 0)))
            Dim bmp As New Drawing.Bitmap(g.Width, g.Height)
            g.DrawToBitmap(bmp, g.ClientRectangle)
            ' Visits every pixel, with index i mapping to x = i Mod Width and y = i \ Width; in a
            ' 200-pixel-wide grid, i = 401 is pixel (1, 2). A third distinct colour means rows
            ' were drawn.
            Assert.True(Enumerable.Range(0, g.Width * g.Height).Select(Function(i) bmp.GetPixel(i Mod g.Width, i \ g.Width)).Distinct().Count() > 2)
            Assert.Equal("M", CStr(App.Scalar("SELECT SEX FROM PATIENT2 WHERE ID=" & id)))
            Assert.Equal(#1/2/1980#, CDate(App.Scalar("SELECT DOB FROM PATIENT2 WHERE ID=" & id)))

            ' Finds by PAN, then picks the row by ID rather than by position.
            list.TxPAN.Text = pan
            list.BtFind.PerformClick()
            Application.DoEvents()
            Dim row = Enumerable.Range(0, list.Grid1.RowCount).First(Function(r) CInt(list.Grid1(r, 0)) = id)
            list.Grid1.CurrentRowIndex = row
            ' Two paid claims without service lines are two rows of the closed claims.
            OperationsTests.AddRow("CLAIMS", "IDPATIENT, DOS, BALANCE, TOTALCHARG", id & ", CURDATE(), 0, 50")
            OperationsTests.AddRow("CLAIMS", "IDPATIENT, DOS, BALANCE, TOTALCHARG", id & ", CURDATE(), 0, 60")
            list.BtEdit.PerformClick()
            ed = App.OpenForm(Of FrPatientEdit)()
            Assert.Equal(2, ed.GridClosedClaims.RowCount)
            ' The claims are removed again before the rename is saved, so the patient deleted
            ' below has none on file.
            App.Scalar("DELETE FROM CLAIMS WHERE IDPATIENT=" & id)
            ed.TxFirstName.Text = "Renamed"
            Save(ed)
            Application.DoEvents()
            Assert.Equal("Renamed", CStr(App.Scalar("SELECT TRIM(FIRSTNAME) FROM PATIENT1 WHERE ID=" & id)))

            ' The row is looked up again by ID after the save.
            list.Grid1.CurrentRowIndex = Enumerable.Range(0, list.Grid1.RowCount).First(Function(r) CInt(list.Grid1(r, 0)) = id)
            ' The delete runs inside SetupTests.AnsweringYes, and a count of zero afterwards shows
            ' the row is gone.
            SetupTests.AnsweringYes(Sub() list.BtDelete.PerformClick())
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE ID=" & id)))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PatientFinderSearchesANameTypedAsItOpens()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        ' Adds the patient, then closes the list so the search below starts on a newly opened one.
        list.BtAdd.PerformClick()
        FillRequired(App.OpenForm(Of FrPatientEdit)(), pan)
        Save(App.OpenForm(Of FrPatientEdit)())
        list.Close()
        App.ClickMenu(Menu.Mn_Patient_List)
        list = App.OpenForm(Of FrPatient)()
        Try
            ' AppendText puts the last name into the PAN box as typed text. Find must search it as
            ' a name and leave the text as typed.
            list.TxPAN.AppendText("Last" & pan)
            list.BtFind.PerformClick()
            Application.DoEvents()
            Assert.Equal("Last" & pan, list.TxPAN.Text)
            ' The last name embeds the fresh PAN, so exactly this one patient is expected.
            Assert.Equal({CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'"))}, Enumerable.Range(0, list.Grid1.RowCount).Select(Function(r) CInt(list.Grid1(r, 0))))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PatientSavesItsInsuranceNotesAndRecall()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        Dim insur = SetupTests.AddInsurance(SetupTests.NewCode("I"))
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            FillRequired(ed, pan)
            ' Note and recall are set so that one save is checked in three tables: INSURDETAILS,
            ' PATNOTES and PATDEF.
            ed.TxNote.Text = "Allergic to " & pan
            ed.TxRecall.Value = Date.Today.AddDays(30) : ed.TxRecallNote.Text = "Check-up"
            ' Registered before btAddIns opens FrPatientInsuranceEdit. The callback picks the
            ' Primary label, the new insurance and an ID number built from the PAN, then saves.
            SetupTests.OnDialog(Of FrPatientInsuranceEdit)(Sub(d)
                                                               d.CmLabel.SelectedItem = "Primary" : d.CmInsurance.Value = insur : d.TxIdNo.Text = "ID" & pan
                                                               d.BtSave.PerformClick()
                                                           End Sub, Nothing)
            ed.TabControl1.SelectedTab = ed.TabPage2 : Application.DoEvents()
            ' The insurance section is switched on only if it is not on already.
            If Not ed.RbInsuranceYes.Checked Then ed.RbInsuranceYes.PerformClick()
            ed.btAddIns.PerformClick()
            Save(ed)
            Application.DoEvents()
            Assert.Empty(App.Messages)
            Dim id = CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'"))
            Assert.Equal(insur, CInt(App.Scalar("SELECT IDINSUR FROM INSURDETAILS WHERE IDPATIENT=" & id & " AND TRIM(IDNO)='ID" & pan & "'")))
            Assert.Equal("Allergic to " & pan, CStr(App.Scalar("SELECT TRIM(NOTE) FROM PATNOTES WHERE IDPATIENT=" & id)))
            Assert.Equal(Date.Today.AddDays(30), CDate(App.Scalar("SELECT RECALL FROM PATDEF WHERE ID=" & id)))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PatientDocumentAddedFromItsFilesTabOpensWithItsProgram()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        ' Named after the fresh PAN so each run gets a folder of its own; it is deleted in
        ' Finally.
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "docs" & pan)).FullName
        Dim file = IO.Path.Combine(folder, "lab.txt")
        IO.File.WriteAllText(file, "lab result")
        ' Points the user settings' document folder, given with a trailing backslash, and file
        ' name at the temp file.
        RalmeVio.Main.US.LsPathFileWordDocs = folder & "\" : RalmeVio.Main.US.LsSavedFileWordDoc = "lab.txt"
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            FillRequired(ed, pan)
            ' FrGetDocFile opens the file picker (a CommonDialog form) as it shows: the picker is cancelled once
            ' its folder thread has listed the one-file folder (Mono's thread throws on a closed picker), the file typed in.
            Dim addDoc = Sub(pat As FrPatientEdit)
                             Dim ticks = 0
                             ' Returns False on its first five calls and closes the picker on the
                             ' sixth, when ticks reaches 6, above 5. Interlocked keeps the count
                             ' right if calls come from more than one thread. Close returns True
                             ' so it can end the AndAlso chain.
                             App.OnForm(Function(f) f.GetType().FullName.Contains("CommonDialog") AndAlso Threading.Interlocked.Increment(ticks) > 5 AndAlso Close(f))
                             App.OnForm(Function(f)
                                            Dim d = TryCast(f, FrGetDocFile)
                                            ' Waits until no picker is open, so the path is typed
                                            ' only after the picker has closed.
                                            If d Is Nothing OrElse Application.OpenForms.Cast(Of Form)().Any(Function(o) o.GetType().FullName.Contains("CommonDialog")) Then Return False
                                            d.TxFile.Text = file : d.TxType.Text = "Lab"
                                            d.BtAdd.PerformClick()
                                            Return True
                                        End Function)
                             ' TabPage3 holds the files. The callbacks above are in place before
                             ' BtDocAdd opens FrGetDocFile.
                             pat.TabControl1.SelectedTab = pat.TabPage3 : Application.DoEvents()
                             pat.BtDocAdd.PerformClick()
                         End Sub
            addDoc(ed)
            ' Open on it (not a .DOC) gives it to explorer.exe, which opens a file with its program.
            ed.dvDocs(0)("_SELECT") = True
            ' TestEnv.OpenedBy collects what the click hands to explorer.exe, and exactly the temp
            ' file's path is expected.
            Assert.Equal({file}, TestEnv.OpenedBy("explorer.exe", Sub() ed.BtOpenDoc.PerformClick()))
            Save(ed)
            Application.DoEvents()
            Dim id = CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'"))
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM PATDOCS WHERE IDPAT=" & id)))
            Assert.Empty(App.Messages)
            ' The save may already have disposed the window.
            If Not ed.IsDisposed Then ed.Close()
            ' A document added to a copy of the patient goes to the copy, saved as a patient of its own.
            list.BtCopy.PerformClick()
            Dim copy = App.OpenForm(Of FrPatientEdit)()
            addDoc(copy)
            copy.Close()
            ' The copy shares the last name but has another ID.
            Dim idCopy = CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(LASTNAME)='Last" & pan & "' AND ID<>" & id))
            ' SUM over a comparison counts the matching rows, so one document each gives "1 1". A
            ' copy's document stored on the original would give "2 0".
            Assert.Equal("1 1", CStr(App.Scalar("SELECT CONCAT_WS(' ', SUM(IDPAT=" & id & "), SUM(IDPAT=" & idCopy & ")) FROM PATDOCS")))
        Finally
            list.Close()
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub PatientWithoutDateOfBirthIsRefusedAndItsEmptyDatesShowEmpty()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            FillRequired(ed, pan, False)
            ' Distinct collapses the four boxes to one value when all show the same empty mask;
            ' any box showing something else adds a second element.
            Assert.Equal({"/  /"}, {ed.TxDOB, ed.TxLastseen, ed.TxCurIllness, ed.TxLocDate}.Select(Function(t) t.Text.Trim()).Distinct())
            Save(ed)
            Application.DoEvents()
            ' The refusal message names DOB, and nothing reaches PATIENT1.
            Assert.Contains(App.Messages, Function(m) m.Contains("You left following fields empty") AndAlso m.Contains("DOB"))
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'")))
            ed.Close()
        Finally
            list.Close()
        End Try
    End Sub

    ''' <summary>The next PAN derived from those on file follows the highest number, not the highest text.</summary>
    <Fact>
    Public Sub NextPanDerivedFromThePansOnFileFollowsTheHighestNumber()
        App.OpenMain()
        ' Adds a PAN_KEY row only when the table is empty. The current key is read next and
        ' restored in Finally.
        App.Scalar("INSERT INTO PAN_KEY (ID, GUID, P_KEY) SELECT 1, 1, 1 FROM DUAL WHERE NOT EXISTS (SELECT * FROM PAN_KEY)") ' as Options saves it
        Dim key = App.Scalar("SELECT P_KEY FROM PAN_KEY ORDER BY ID LIMIT 1")
        ' As text, 999999 sorts above 1000000; as numbers, 1000000 is highest. The next PAN must
        ' therefore be 1000001.
        Dim ids = {"999998", "999999", "1000000"}.Select(Function(p) OperationsTests.AddRow("PATIENT1", "PAN", "'" & p & "'")).ToList()
        Try
            RalmeVio.Main.DM.UpdatePatientNewPan(0)
            Assert.Equal(1000001, CInt(App.Scalar("SELECT P_KEY FROM PAN_KEY ORDER BY ID LIMIT 1")))
        Finally
            App.Scalar("DELETE FROM PATIENT1 WHERE ID IN (" & String.Join(",", ids) & ")")
            App.Scalar("UPDATE PAN_KEY SET P_KEY=" & key.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns True so a close can end an AndAlso chain inside an App.OnForm callback.
    ''' </summary>
    Private Shared Function Close(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

    <Fact>
    Public Sub PatientEditNamesTheEmptyRequiredFieldsAndSavesNothing()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            ' Only PAN and last name are filled.
            ed.TxPan.Text = pan : ed.TxLastName.Text = "Last" & pan
            Save(ed)
            Application.DoEvents()
            ' The message lists First Name but not the filled Last Name. The window stays open and
            ' nothing is saved.
            Assert.Contains(App.Messages, Function(m) m.Contains("You left following fields empty") AndAlso m.Contains("First Name") AndAlso Not m.Contains("Last Name"))
            Assert.False(ed.IsDisposed)
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'")))
            ed.Close()
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddNewNoteListsATemplateSavedThroughItsAddButtonAndMakesANoteFromIt()
        App.OpenMain() : App.ClearAnswers()
        Dim pan = SetupTests.NewCode("P")
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "tpl" & pan)).FullName
        ' Templates are read from and written to this temp folder, given with a trailing
        ' backslash.
        RalmeVio.Main.US.LsPathFileWordTemplates = folder & "\"
        App.ClickMenu(Menu.Mn_Patient_List)
        Dim list = App.OpenForm(Of FrPatient)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrPatientEdit)()
            FillRequired(ed, pan)
            Save(ed)
            Application.DoEvents()
            list.TxPAN.Text = pan
            list.BtFind.PerformClick()
            Application.DoEvents()
            list.BtEdit.PerformClick()
            ed = App.OpenForm(Of FrPatientEdit)()
            ' Notes opens FrNotes. Its Add opens FrSelectTemplate, whose own Add opens the
            ' template editor.
            SetupTests.ClickButton(ed, "Notes")
            App.OpenForm(Of FrNotes)().BtAdd.PerformClick()
            Dim pick = App.OpenForm(Of FrSelectTemplate)()
            pick.BtAdd.PerformClick()
            Dim tpl = App.OpenForm(Of FrNotesTemplateEdit)()
            tpl.TxFileName.Text = "Visit" : tpl.TxNote.Text = "Visit" : tpl.TxPreview.Text = "Seen " & pan
            tpl.BtSave.PerformClick()
            Application.DoEvents()
            ' Saving the template writes Visit.txt, and the pick list shows that one file.
            Assert.Equal({"Visit.txt"}, pick.Grid1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, arFiles.drFile).Name))
            pick.Grid1.SelectRow(0)
            ' Choosing the template opens FrNoteEdit with the template's text in the preview.
            pick.BtSave.PerformClick()
            Dim note = App.OpenForm(Of FrNoteEdit)()
            Assert.Equal("Seen " & pan, note.TxPreview.Text.Trim)
            ' Alt+A, the shortcut's letters M and O, then Enter: the letters give way to the auto-complete text.
            Dim auto = RalmeVio.Main.DM.AutoCompletes.GetNewAutoComplete()
            auto.Shortcut = "MO" : auto.Text = " Monitor"
            RalmeVio.Main.DM.AutoCompletes.SaveAutoComplete(auto)
            RalmeVio.Main.DM.AutoCompletes.GetAutoCompletes(True)
            ' Puts the caret at the end of the text. "Seen " is 5 characters, so with a
            ' 6-character PAN the caret sits at 11.
            note.TxPreview.Select(("Seen " & pan).Length, 0)
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' Calls the rich text box's ProcessCmdKey with an empty Message; its result says
            ' whether the key was handled.
            Dim press = Function(k As Keys) CBool(GetType(bsRichTextBox).GetMethod("ProcessCmdKey", flags).Invoke(note.TxPreview, {New Message(), k}))
            press(Keys.Alt Or Keys.A)
            For Each k In {Keys.M, Keys.O}
                ' A letter that ProcessCmdKey leaves unhandled is typed by hand: KeyDown is
                ' raised, then the lower-case letter goes in at the caret (Keys.M gives m).
                If Not press(k) Then
                    GetType(Control).GetMethod("OnKeyDown", flags).Invoke(note.TxPreview, {New KeyEventArgs(k)})
                    note.TxPreview.SelectedText = k.ToString().ToLower()
                End If
            Next
            press(Keys.Enter)
            ' Enter replaced the typed mo with the expansion.
            Assert.Equal("Seen " & pan & " Monitor", note.TxPreview.Text.Trim)
            note.BtSave.PerformClick()
            Application.DoEvents()
            Dim id = CInt(App.Scalar("SELECT ID FROM PATIENT1 WHERE TRIM(PAN)='" & pan & "'"))
            ' The saved note takes the template's name as its code.
            Assert.Equal("Visit", CStr(App.Scalar("SELECT TRIM(CODE) FROM NOTES WHERE IDPATIENT=" & id)))
            Assert.Empty(App.Messages)
        Finally
            ' ToList copies the open forms first, since closing one changes Application.OpenForms
            ' during the loop.
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(o) TypeOf o Is FrNotes OrElse TypeOf o Is FrPatientEdit).ToList()
                f.Close()
            Next
            list.Close()
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
