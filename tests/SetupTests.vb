' Drives the set-up list screens opened from the main menu by clicking their real buttons and
' filling their edit dialogs, then reads the database through App.Scalar to check what was stored.
' A modal dialog is handled by registering a callback with App.OnForm before the click that shows
' it, because that click returns only once the dialog closes. OnDialog wraps this pattern and
' notes in App.Messages any dialog left open. Questions are answered through AnsweringYes, which
' pauses the fixture's own timer and runs a Yes-clicking one in its place. Random codes from
' NewCode keep rows from different tests apart, and the last tests build grid controls directly to
' check how their columns behave.
Imports RalmeVio
Imports Xunit

''' <summary>The set-up lists, opened from the main menu, their add/edit/delete and field checks.</summary>
Public Class SetupTests

    ''' <summary>
    ''' One generator shared by every test in the class, so successive calls in a run draw from the
    ''' same sequence.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A code no other test uses.</summary>
    Friend Shared Function NewCode(ByVal prefix As String) As String
        ' Next(1000, 9999) excludes its upper bound, so the number always has four digits, from
        ' 1000 to 9998: NewCode("D") gives, say, "D4821". Callers that cut the result keep fewer
        ' digits. Substring(0, 4) of "G4821" is "G482", and Substring(0, 2) of "M4821" is "M4".
        Return prefix & Rnd.Next(1000, 9999).ToString()
    End Function

    ''' <summary>Makes the grid row of this id the current, selected one, as a user's click does.</summary>
    Friend Shared Sub SelectRow(ByVal grid As DataGridView, ByVal id As Integer)
        For Each r As DataGridViewRow In grid.Rows
            ' Rows are matched on their first cell, which the grids passed here fill with the
            ' row's id.
            If CInt(r.Cells(0).Value) = id Then
                ' The first visible cell is used because DataGridView refuses to make an invisible
                ' cell current.
                grid.CurrentCell = r.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                r.Selected = True
                Return
            End If
        Next
        ' Failing here stops a later Edit or Delete from acting on whatever row happened to be
        ' current.
        Throw New InvalidOperationException("no row " & id)
    End Sub

    ''' <summary>
    ''' Runs the action answering Yes to its questions (App closes message boxes with Cancel): the
    ''' fixture's own timer stands still meanwhile and this one does its work after the Yes clicks.
    ''' </summary>
    Friend Shared Sub AnsweringYes(ByVal action As Action)
        ' The fixture's timer and its Answer method are private, so both are reached through
        ' reflection; renaming either in App breaks this at run time, not at compile time.
        Dim appTimer = CType(GetType(App).GetField("answering", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timer)
        Dim answer = GetType(App).GetMethod("Answer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        ' Polls every 100 ms, because the action's own call does not return while its message box
        ' is up.
        Dim yes As New Timer With {.Interval = 100}
        AddHandler yes.Tick, Sub()
                                 ' The open forms are copied to a list first, since clicking Yes
                                 ' closes a form and would change Application.OpenForms during the
                                 ' loop.
                                 For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                     Dim bt = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                     ' Only a message box with a Yes button is answered, and its
                                     ' caption is recorded in App.Messages. Any other box is left
                                     ' for the Answer call below.
                                     If f.GetType().Name.Contains("MessageBox") AndAlso bt IsNot Nothing Then App.Messages.Add(f.Text) : bt.PerformClick()
                                 Next
                                 ' Answer is called the way a Tick handler is (sender Nothing,
                                 ' EventArgs.Empty), so the fixture's per-tick work still runs
                                 ' while its timer is stopped.
                                 answer.Invoke(Nothing, {Nothing, EventArgs.Empty})
                             End Sub
        ' The fixture timer is stopped before this one starts, so App cannot cancel a question
        ' before Yes is clicked.
        appTimer.Stop() : yes.Start()
        Try
            action()
        Finally
            ' The fixture timer is restored even when the action throws, so later tests keep their
            ' message-box handling.
            yes.Stop() : yes.Dispose() : appTimer.Start()
        End Try
    End Sub

    ''' <summary>Clicks the form's visible button of this caption (several forms show their own over the designer's hidden ones).</summary>
    Friend Shared Sub ClickButton(ByVal f As Control, Optional ByVal caption As String = "Save")
        ' Breadth-first walk of the control tree: the list grows as each control's children are
        ' appended, and the index runs on until it passes the end.
        Dim all As New List(Of Control) From {f}
        For i = 0 To Integer.MaxValue
            ' Reached only after every control in the tree has been looked at without a match.
            If i >= all.Count Then Throw New InvalidOperationException("no " & caption & " button on " & f.Name)
            Dim bt = TryCast(all(i), Button)
            ' Captions are compared with the mnemonic ampersand removed and spaces trimmed, so
            ' "&Save " matches "Save". Hidden buttons with the same caption are passed over.
            If bt IsNot Nothing AndAlso bt.Visible AndAlso bt.Text.Replace("&", "").Trim = caption Then bt.PerformClick() : Return
            all.AddRange(all(i).Controls.Cast(Of Control)())
        Next
    End Sub

    ''' <summary>The next modal T gets its fields from fill, then Save; one that stays open is noted in Messages and closed.</summary>
    Friend Shared Sub OnDialog(Of T As Form)(ByVal fill As Action(Of T), Optional ByVal caption As String = "Save")
        App.OnForm(Function(f)
                       Dim ed = TryCast(f, T)
                       ' Any other form type makes the callback return False, so that form is not
                       ' counted as handled.
                       If ed Is Nothing Then Return False
                       Try
                           ' A Nothing caption means the fill clicks Save by itself. The
                           ' procedure, fee and clearinghouse tests use this when Save is clicked
                           ' conditionally, more than once, or straight on BtSave.
                           fill(ed) : If caption IsNot Nothing Then ClickButton(ed, caption)
                       Catch ex As Exception
                           ' An exception from the fill or the click is recorded rather than
                           ' rethrown, so a test that asserts Messages is empty reports it.
                           App.Messages.Add(ex.ToString())
                       Finally
                           ' A dialog still at DialogResult.None was not accepted. Closing it lets
                           ' the click that showed it return, and the note makes the test fail
                           ' where it checks Messages.
                           If ed.DialogResult = DialogResult.None Then App.Messages.Add(f.Name & " stayed open") : ed.Close()
                       End Try
                       Return True
                   End Function)
    End Sub

    ''' <summary>A new provider through Set Up / Providers, the Code given; returns its PHYS id.</summary>
    Friend Shared Function AddProvider(ByVal code As String) As Integer
        App.OpenMain()
        App.ClickMenu(Menu.Mn_Providers)
        Dim list = App.OpenForm(Of FrProviders)()
        Try
            OnDialog(Of FrProviderEdit)(Sub(ed)
                                            ed.TxCode.Text = code : ed.TxLastName.Text = "Doc" & code : ed.TxFirstName.Text = "Ann"
                                            ed.TxAddress1.Text = "2 Oak St" : ed.TxZip.Text = "36601" : ed.TxCity.Text = "Mobile"
                                            ' The state combo takes an id, so the row whose code
                                            ' is AL is looked up rather than picked by its text.
                                            ed.CmStates.Value = CInt(App.Scalar("SELECT ID FROM STATES WHERE CODE='AL'"))
                                        End Sub)
            ' Add shows the provider dialog, which the callback registered above fills and saves
            ' before this call returns.
            list.BtAdd.PerformClick()
            Return CInt(App.Scalar("SELECT ID FROM PHYS WHERE TRIM(CODE)='" & code & "'"))
        Finally
            ' The list is closed in Finally, so a failed lookup does not leave it open for the
            ' next test.
            list.Close()
        End Try
    End Function

    <Fact>
    Public Sub ProviderAddShowsInItsList()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("D")
        Dim id = AddProvider(code)
        ' The last name was saved as "Doc" plus the code, for example "DocD4821".
        Assert.Equal("Doc" & code, CStr(App.Scalar("SELECT TRIM(LASTNAME) FROM PHYS WHERE ID=" & id)))
        ' An inactive provider, edited and saved unchanged, stays inactive.
        App.Scalar("UPDATE PHYS SET INACTIVE=1 WHERE ID=" & id)
        App.ClickMenu(Menu.Mn_Providers)
        Dim list = App.OpenForm(Of FrProviders)()
        ' AddProvider closed its list, so the list is opened again and the new row selected before
        ' Edit.
        SelectRow(list.GridProviders, id)
        ' An empty fill saves the dialog exactly as loaded, so any change to INACTIVE can come
        ' only from the dialog's own load and save.
        OnDialog(Of FrProviderEdit)(Sub(ed) Return)
        list.BtEdit.PerformClick()
        list.Close()
        Assert.Equal(1, CInt(App.Scalar("SELECT INACTIVE FROM PHYS WHERE ID=" & id)))
        Assert.Empty(App.Messages)
    End Sub

    ''' <summary>Patient groups, admission and billing types each add a row through their own dialog.</summary>
    <Fact>
    Public Sub CodeListsAddTheirRowThroughTheirDialog()
        App.OpenMain() : App.ClearAnswers()
        ' Each tuple holds the menu item, the list form's type, its edit dialog's type, and the
        ' table its rows go to.
        Dim lists As New List(Of Tuple(Of Integer, Type, Type, String)) From {
            Tuple.Create(Menu.Mn_PatGroup, GetType(FrPatGroup), GetType(FrPatGroupEdit), "PATGROUP"),
            Tuple.Create(Menu.Mn_AdmTypes, GetType(FrAdmTypes), GetType(FrAdmTypesEdit), "ADMTYPES"),
            Tuple.Create(Menu.Mn_BillTypes, GetType(FrBillTypes), GetType(FrBillTypesEdit), "BILLTYPES")}
        Dim failed As New List(Of String)
        For Each l In lists
            Dim code = NewCode("G").Substring(0, 4)
            App.ClickMenu(l.Item1)
            ' The list's type is known only at run time, so the list is found among the open forms
            ' rather than through App.OpenForm(Of T).
            Dim list = Application.OpenForms.Cast(Of Form)().First(Function(o) o.GetType() Is l.Item2)
            Try
                App.OnForm(Function(f)
                               If f.GetType() IsNot l.Item3 Then Return False
                               ' The dialog types differ, so their fields are reached by name
                               ' through Controls.Find, which also searches nested containers.
                               f.Controls.Find("TxCode", True)(0).Text = code : f.Controls.Find("TxName", True)(0).Text = "Group " & code
                               ClickButton(f)
                               ' Failures are collected instead of asserted, so all three lists
                               ' are tried in one run and reported together.
                               If f.DialogResult = DialogResult.None Then failed.Add(l.Item3.Name & " stayed open") : f.Close()
                               Return True
                           End Function)
                ClickButton(list, "Add")
                ' Success means exactly one row with both the code and the name; no row, or a
                ' duplicate, is reported as a failure.
                If CLng(App.Scalar("SELECT COUNT(*) FROM " & l.Item4 & " WHERE TRIM(CODE)='" & code & "' AND TRIM(NAME)='Group " & code & "'")) <> 1 Then failed.Add(l.Item4 & " has no row")
            Finally
                list.Close()
            End Try
        Next
        ' The failure message joins the collected failures with App.Messages, so a single run
        ' shows both.
        Assert.True(failed.Count = 0, String.Join(" | ", failed) & " || " & String.Join(" | ", App.Messages))
    End Sub

    ''' <summary>The pay groups' list shows an added, an edited and a deleted group at once.</summary>
    <Fact>
    Public Sub PayGroupListShowsEachChangeAtOnce()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("P").Substring(0, 4)
        App.ClickMenu(Menu.Mn_PayGroups)
        Dim list = App.OpenForm(Of FrPatientPayGroup)()
        ' Column 2 of every grid row is read at each call, so each assertion sees the grid as it
        ' stands after the last click.
        Dim names = Function() list.Grid1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(2).Value).Trim).ToList()
        Try
            OnDialog(Of FrPatientPayGroupEdit)(Sub(ed)
                                                   ed.TxCode.Text = code : ed.TxName.Text = "Pay " & code
                                               End Sub)
            list.BtAdd.PerformClick()
            Assert.Contains("Pay " & code, names())
            ' The row is found again by its id from the table, so the selection does not depend on
            ' where the add left the current row.
            SelectRow(list.Grid1, CInt(App.Scalar("SELECT ID FROM PATPAYGRP WHERE TRIM(CODE)='" & code & "'")))
            ' Only the name changes; the code stays the same, so the lookups by code below still
            ' find the row.
            OnDialog(Of FrPatientPayGroupEdit)(Sub(ed) ed.TxName.Text = "Paid " & code)
            list.BtEdit.PerformClick()
            Assert.Contains("Paid " & code, names())
            SelectRow(list.Grid1, CInt(App.Scalar("SELECT ID FROM PATPAYGRP WHERE TRIM(CODE)='" & code & "'")))
            ' Delete asks for confirmation, so it runs under AnsweringYes.
            AnsweringYes(Sub() list.BtDelete.PerformClick())
            ' The open grid must drop the row without the list being reopened.
            Assert.DoesNotContain("Paid " & code, names())
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATPAYGRP WHERE TRIM(CODE)='" & code & "'")))
        Finally
            list.Close()
        End Try
    End Sub

    ''' <summary>A new paper-billed insurance through Set Up / Insurance; returns its INSUR id.</summary>
    Friend Shared Function AddInsurance(ByVal code As String) As Integer
        App.OpenMain()
        App.ClickMenu(Menu.Mn_Insur)
        Dim list = App.OpenForm(Of FrInsur)()
        Try
            OnDialog(Of FrInsurEdit)(Sub(ed)
                                         ed.TxCode.Text = code : ed.TxName.Text = "Payer " & code
                                         ' The bill type is chosen by its display text, trimmed
                                         ' and upper-cased, so " paper " also matches. If no such
                                         ' item exists, FindIndex gives -1, which leaves the combo
                                         ' with no selection.
                                         ed.CmBillType.SelectedIndex = ed.CmBillType.Items.Cast(Of Object)().ToList().FindIndex(Function(i) ed.CmBillType.GetItemText(i).Trim.ToUpper = "PAPER")
                                     End Sub)
            list.BtAdd.PerformClick()
            Return CInt(App.Scalar("SELECT ID FROM INSUR WHERE TRIM(CODE)='" & code & "'"))
        Finally
            list.Close()
        End Try
    End Function

    <Fact>
    Public Sub InsuranceAddThroughItsDialog()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("I")
        Dim id = AddInsurance(code)
        ' The name is read back by the id that AddInsurance returned.
        Assert.Equal("Payer " & code, CStr(App.Scalar("SELECT TRIM(NAME) FROM INSUR WHERE ID=" & id)))
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub DiagnosisCodeAddRefusesATakenCode()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("Z") & ".1"
        App.ClickMenu(Menu.Mn_Diag)
        Dim list = App.OpenForm(Of FrDiagCodes)()
        Try
            ' The same code is added twice. The second save must be refused and leave the first
            ' row untouched.
            For Each name In {"First", "Second"}
                list.BtAdd.PerformClick()
                ' The editor is fetched once Add has returned, so here it is driven directly
                ' rather than through a registered callback.
                Dim ed = App.OpenForm(Of FrDiagCodeEdit)()
                ed.TxCode.Text = code : ed.TxName.Text = name & " " & code
                ClickButton(ed)
                Application.DoEvents()
                ' DoEvents lets a closing save finish. An editor still open after a refused save
                ' is closed by hand before the next round.
                If Not ed.IsDisposed Then ed.Close()
            Next
            Assert.Equal("First " & code, CStr(App.Scalar("SELECT TRIM(NAME) FROM DIAGNOS WHERE TRIM(CODE)='" & code & "'")))
            ' This refusal's text has two spaces before "already", unlike the facility message
            ' checked in the last test.
            Assert.Contains(App.Messages, Function(m) m.Contains("Code " & code & "  already exist"))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OtherProviderAddThroughItsDialog()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("R")
        App.ClickMenu(Menu.Mn_PhysRef)
        Dim list = App.OpenForm(Of FrPhysRef)()
        Try
            OnDialog(Of FrPhysRefEdit)(Sub(ed)
                                           ed.TxCode.Text = code : ed.TxLastName.Text = "Ref" & code : ed.TxFirstName.Text = "Bo"
                                           ed.TxProvNPI.Text = "1234567893"
                                       End Sub)
            list.BtAdd.PerformClick()
            ' These rows go into the same PHYS table as providers, and PROVREF must be true on the
            ' one just added.
            Assert.True(CBool(App.Scalar("SELECT PROVREF FROM PHYS WHERE TRIM(CODE)='" & code & "' AND TRIM(LASTNAME)='Ref" & code & "'")))
            Assert.Empty(App.Messages)
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProcedureCodeAddWithItsFee()
        App.OpenMain() : App.ClearAnswers()
        ' NewCode("9") gives an all-digit code such as "94821".
        Dim code = NewCode("9")
        App.ClickMenu(Menu.Mn_Proc)
        Dim list = App.OpenForm(Of FrProcCode)()
        Try
            OnDialog(Of FrProcCodeEdit)(Sub(ed)
                                            ed.TxCode.Text = code : ed.TxName.Text = "Visit " & code
                                            ed.ChDollars.Checked = True : ed.TxDollars.Value = 80
                                            ed.BtSave.PerformClick()
                                        End Sub, Nothing)
            list.BtAdd.PerformClick()
            ' DOLLARS must read back as the 80 entered.
            Assert.Equal(80D, CDec(App.Scalar("SELECT DOLLARS FROM PROCCODE WHERE TRIM(CODE)='" & code & "' AND TRIM(NAME)='Visit " & code & "'")))
            Assert.Empty(App.Messages)
            ' A description over 250 characters, stored cut inside a word, opens whole again.
            Dim id = CInt(App.Scalar("SELECT ID FROM PROCCODE WHERE TRIM(CODE)='" & code & "'"))
            ' "Office visit " is 13 characters. Twenty-two copies make 286, and the trim leaves
            ' 285, well over 250.
            Dim longName = String.Concat(Enumerable.Repeat("Office visit ", 22)).Trim
            Dim shown = ""
            ' Grid1 is made current by the index of the row whose column 0 holds the new id; First
            ' throws if the code is not listed.
            list.Grid1.CurrentRowIndex = Enumerable.Range(0, list.Grid1.RowCount).First(Function(r) CInt(list.Grid1(r, 0)) = id)
            OnDialog(Of FrProcCodeEdit)(Sub(ed) ed.TxName.Text = longName)
            list.BtEdit.PerformClick()
            ' Opened a second time with Cancel, only to read back the name the dialog shows.
            OnDialog(Of FrProcCodeEdit)(Sub(ed) shown = ed.TxName.Text, "Cancel")
            list.BtEdit.PerformClick()
            Assert.Equal(longName, shown)
            ' Bulk fees: an S-Cut applied to a variation just made from the code makes one more, and both are saved.
            App.OnForm(Function(f)
                           Dim bf = TryCast(f, FrProcCodeBulkFees)
                           If bf Is Nothing Then Return False
                           Dim grid = DirectCast(bf.Controls.Find("GridFees", True)(0), DataGridView)
                           bf.Controls.Find("TxSearch", True)(0).Text = code
                           ' Each pair is a source S-cut and a new S-cut. The row with an empty
                           ' S-cut makes "A1", then the new "A1" row makes "B1", each with amount
                           ' 10.
                           For Each pair In {({"", "A1"}), ({"A1", "B1"})}
                               grid.ClearSelection()
                               ' The source row is chosen by the trimmed SCUT of its bound
                               ' DataRowView. The selection is cleared first, so only that row is
                               ' applied.
                               grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)("SCUT")).Trim = pair(0)).Selected = True
                               bf.Controls.Find("TxApplySCut", True)(0).Text = pair(1) : bf.Controls.Find("TxApplyAmount", True)(0).Text = "10"
                               ClickButton(bf, "Apply")
                           Next
                           ' Saved once this handler is done, so that the timer answers the save's message.
                           bf.BeginInvoke(Sub() ClickButton(bf, "Save Changes"))
                           Return True
                       End Function)
            list.BtBulkFees.PerformClick()
            ' Three rows share the code: the original, A1 and B1.
            Assert.Equal(3L, CLng(App.Scalar("SELECT COUNT(*) FROM PROCCODE WHERE TRIM(CODE)='" & code & "'")))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FeeScheduleAddForAnInsurance()
        App.OpenMain() : App.ClearAnswers()
        ' A fee schedule is tied to an insurance, so a fresh one is added first.
        Dim insur = AddInsurance(NewCode("I"))
        Dim name = NewCode("Fee")
        App.ClickMenu(Menu.Mn_FeeSch)
        Dim list = App.OpenForm(Of FrFee)()
        Try
            OnDialog(Of FrFeeEdit)(Sub(ed)
                                       ed.TxName.Text = name : ed.TxRate1.Value = 1.5D
                                       ed.BtSave.PerformClick()
                                       ' The first Save is tried with no insurance. If the dialog
                                       ' stays open, the insurance is set and Save is clicked
                                       ' again; the assertion below then needs the row to carry
                                       ' that insurance.
                                       If ed.DialogResult <> DialogResult.None Then Return
                                       ed.CmInsurance.Value = insur
                                       ed.BtSave.PerformClick()
                                   End Sub, Nothing)
            list.BtAdd.PerformClick()
            Assert.Equal(insur, CInt(App.Scalar("SELECT IDINSUR FROM FEE WHERE TRIM(NAME)='" & name & "'")))
            Assert.Empty(App.Messages)
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClearinghouseCodeIsBuiltFromItsReceiver()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("HUB")
        App.ClickMenu(Menu.Mn_Medicare)
        Dim list = App.OpenForm(Of FrMedicare)()
        Try
            OnDialog(Of FrMedicareEdit)(Sub(ed)
                                            ' The code is left blank and the receiver is typed in
                                            ' lower case, for example "hub4821".
                                            ed.TxCode.Text = "" : ed.TxReceiver.Text = code.ToLower : ed.TxReceiverId.Text = "R1"
                                            ed.BtSave.PerformClick()
                                        End Sub, Nothing)
            list.BtAdd.PerformClick()
            ' The stored code must be the receiver upper-cased, "HUB4821", and is found through
            ' the lower-case receiver.
            Assert.Equal(code, CStr(App.Scalar("SELECT TRIM(CODE) FROM MEDICARE WHERE TRIM(RECEIVER)='" & code.ToLower & "'")))
            Assert.Empty(App.Messages)
        Finally
            list.Close()
        End Try
    End Sub

    ''' <summary>A new diagnosis group and procedure group through their combo's add item.</summary>
    <Fact>
    Public Sub DiagnosisAndProcedureGroupsAddedFromTheirCombo()
        App.OpenMain() : App.ClearAnswers()
        For Each kv In {Tuple.Create(Menu.Mn_DiagGroup, "DIAGGROUP"), Tuple.Create(Menu.Mn_ProcedureGroup, "PROCGROUP")}
            Dim code = NewCode("G").Substring(0, 4)
            App.ClickMenu(kv.Item1)
            ' Last picks the most recently opened form of either type, which is the one this menu
            ' click opened.
            Dim list = Application.OpenForms.Cast(Of Form)().Last(Function(f) TypeOf f Is FrDiagGroup OrElse TypeOf f Is FrProcGroup)
            Try
                ' Both lists add their groups through FrPatGroupEdit, so one callback type serves
                ' both.
                OnDialog(Of FrPatGroupEdit)(Sub(ed)
                                                ed.TxCode.Text = code : ed.TxName.Text = "Group " & code
                                            End Sub)
                ' The combo's name depends on which list was opened.
                Dim combo = CType(list.Controls.Find(If(TypeOf list Is FrDiagGroup, "CmbDiagGroup", "CmbProcGroup"), True)(0), bsCombo)
                ' The user picks the combo's add entry.
                combo.SelectedIndex = CInt(GetType(bsCombo).GetField("ItemAddIndex", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(combo))
                ' DoEvents lets the work started by the selection finish before the table and the
                ' combo are read.
                Application.DoEvents()
                Dim id = CInt(App.Scalar("SELECT ID FROM " & kv.Item2 & " WHERE TRIM(CODE)='" & code & "' AND TRIM(NAME)='Group " & code & "'"))
                ' The combo must end up holding the id of the group just added.
                Assert.Equal(id, combo.Value)
            Finally
                list.Close()
            End Try
        Next
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub HolidayNamedOnItsDaySavedOnClose()
        App.OpenMain() : App.ClearAnswers()
        Dim name = NewCode("Feast ")
        ' Forty days ahead, so the day differs from today, the day the calendar opens on.
        Dim day = Date.Today.AddDays(40)
        App.ClickMenu(Menu.Mn_Holiday)
        Dim cal = App.OpenForm(Of FrHolidays)()
        ' The day the calendar opens on is named before another is chosen.
        cal.TxName.Text = name & " eve"
        cal.oCalendar.SetDate(day)
        ' The name typed after SetDate belongs to the new day; the earlier one stays with today.
        cal.TxName.Text = name
        cal.Close()
        ' Nothing is checked until after Close, and DoEvents lets the closing work run before the
        ' table is read.
        Application.DoEvents()
        Assert.Equal(day, CDate(App.Scalar("SELECT DATE FROM HOLIDAY WHERE TRIM(NAME)='" & name & "'")))
        ' A row dated today shows that the first name was kept for the day the calendar opened on.
        Assert.Equal(Date.Today, CDate(App.Scalar("SELECT DATE FROM HOLIDAY WHERE TRIM(NAME)='" & name & " eve'")))
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub UB04CodeAddWithItsFee()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("U")
        App.ClickMenu(Menu.Mn_UB04C)
        Dim list = App.OpenForm(Of FrUb04)()
        Try
            list.BtAdd.PerformClick()
            ' The UB code editor is fetched once Add has returned and is driven directly.
            Dim ed = App.OpenForm(Of FrUBCodeEdit)()
            ed.TxCode.Text = code : ed.TxDesc.Text = "Room " & code : ed.TxFee.Value = 120
            ed.BtSave.PerformClick()
            Application.DoEvents()
            ' A successful save must dispose or hide the editor.
            Assert.True(ed.IsDisposed OrElse Not ed.Visible)
            Assert.Equal(120D, CDec(App.Scalar("SELECT FEE FROM UBCODES WHERE TRIM(CODE)='" & code & "'")))
            ' A copy with its own S-cut keeps the source's description.
            SelectRow(list.Grid1, CInt(App.Scalar("SELECT ID FROM UBCODES WHERE TRIM(CODE)='" & code & "'")))
            App.OnForm(Function(f)
                           Dim cp = TryCast(f, FrUBCodeEdit)
                           If cp Is Nothing Then Return False
                           ' Copy shows the editor through OnForm, so the callback sets only the
                           ' S-cut "C" and saves.
                           cp.TxScut.Text = "C" : cp.BtSave.PerformClick()
                           Return True
                       End Function)
            list.BtCopy.PerformClick()
            ' The copy shares the code and name and differs only in SCUT.
            Assert.Equal("Room " & code, CStr(App.Scalar("SELECT TRIM(NAME) FROM UBCODES WHERE TRIM(CODE)='" & code & "' AND TRIM(SCUT)='C'")))
            ' Revenue codes: each saved code shows in the open list (from the second on, its grid sorts them).
            list.CmType.SelectedIndex = 1
            For Each rev In {NewCode("R"), NewCode("R")}
                list.BtAdd.PerformClick()
                Dim rv = App.OpenForm(Of FrUBRevEdit)()
                rv.TxCode.Text = rev : rv.TxName.Text = "Rev " & rev
                rv.BtSave.PerformClick() : Application.DoEvents()
                ' Column 1 of the grid holds the code, trimmed before the comparison.
                Assert.Contains(rev, list.Grid1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value).Trim))
            Next
            Assert.Empty(App.Messages)
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub VisitTemplateAddedInItsInlineList()
        App.OpenMain() : App.ClearAnswers()
        Dim name = NewCode("Template ")
        App.ClickMenu(Menu.Mn_VisitTemplate)
        Dim list = App.OpenForm(Of FrAutoCodes)()
        ' The template controls are private fields of FrAutoCodes, so they are read by name
        ' through reflection.
        Dim field = Function(n As String) GetType(FrAutoCodes).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(list)
        Try
            CType(field("BtNewTemplate"), Button).PerformClick()
            CType(field("TxTemplateName"), TextBox).Text = name
            CType(field("BtSaveTemplate"), Button).PerformClick()
            Application.DoEvents()
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMSAUTOCODES WHERE TRIM(NAME)='" & name & "'")))
            Assert.Empty(App.Messages)
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DateColumnWritesOnlyARowWhoseDateWasChanged()
        App.OpenMain() : App.ClearAnswers()
        ' Both grids are used late-bound through Object, so members that DataGrid itself lacks,
        ' such as AddTimePickerColumn, resolve at run time.
        For Each grid As Object In {New bsDataGrid, New spGridReindex}
            Dim tb As New DataTable("DATES")
            tb.Columns.Add("DOS", GetType(Date))
            tb.Rows.Add(#1/2/2030#) : tb.Rows.Add(#3/4/2031#)
            ' AcceptChanges leaves both rows Unchanged, so GetChanges returns Nothing until a
            ' value is actually written.
            tb.AcceptChanges()
            Using fr As New Form
                fr.Controls.Add(grid)
                grid.ReadOnly = False
                DirectCast(grid, DataGrid).TableStyles(0).MappingName = tb.TableName
                grid.AddTimePickerColumn("DOS", "Date", 100, 100, False)
                grid.DataSource = tb
                fr.Show()
                ' Through the first row's date to the second's and back, changing nothing.
                grid.CurrentCell = New DataGridCell(0, 0)
                grid.CurrentCell = New DataGridCell(1, 0)
                grid.CurrentCell = New DataGridCell(0, 0)
                ' Visiting the date cell and leaving it must not write the unchanged value back.
                Assert.Null(tb.GetChanges())
                ' A date the user picks is written.
                DirectCast(grid, DataGrid).Controls.OfType(Of DateTimePicker)().Single().Value = #5/6/2032#
                ' Leaving the cell commits the picked date to row 0.
                grid.CurrentCell = New DataGridCell(1, 0)
                Assert.Equal(#5/6/2032#, tb.Rows(0)("DOS"))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ComboColumnShowsAndEditsANullIdAsEmpty()
        App.OpenMain()
        For Each grid As Object In {New bsDataGrid, New spGridReindex}
            Dim tb As New DataTable("FEES")
            tb.Columns.Add("IDMODIF1", GetType(Integer))
            ' Row 0 holds id 0, and row 1 holds DBNull.
            tb.Rows.Add(0) : tb.Rows.Add(DBNull.Value)
            Using fr As New Form, combo As New spCmbModifier
                fr.Controls.Add(grid)
                combo.ReloadData()
                grid.ReadOnly = False
                DirectCast(grid, DataGrid).TableStyles(0).MappingName = tb.TableName
                grid.AddComboColumn(combo, "IDMODIF1", "Modifier 1", 100, 100, False)
                grid.DataSource = tb
                fr.Show() : grid.Refresh()
                grid.CurrentCell = New DataGridCell(0, 0)
                ' The combo value shown for id 0 is taken as the empty value.
                Dim empty As Integer = combo.Value
                grid.CurrentCell = New DataGridCell(1, 0)
                ' On the DBNull row the combo must show that same value rather than fail or keep
                ' the previous one.
                Assert.Equal(empty, combo.Value)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub HiddenColumnShowsItsCaptionAgain()
        App.OpenMain()
        For Each grid As Object In {New bsDataGrid, New spGridReindex}
            ' spGridReindex gets only a text column. bsDataGrid also gets a right-aligned text
            ' column, a date column and an integer column.
            grid.AddTextColumn("NAME", "Name", 80, 80, False)
            If TypeOf grid Is bsDataGrid Then
                grid.AddTextColumn("AMT", "Amount", 80, 80, HorizontalAlignment.Right)
                grid.AddDateColumn("DOS", "Date", 80) : grid.AddIntegerColumn("UNITS", "Units", 80)
            End If
            For Each col As DataGridColumnStyle In DirectCast(grid, DataGrid).TableStyles(0).GridColumnStyles
                Dim caption As String = col.HeaderText, c As Object = col
                ' Visible is set late-bound through Object; hiding the column and showing it again
                ' must leave its header text unchanged.
                c.Visible = False : c.Visible = True
                Assert.Equal(caption, col.HeaderText)
            Next
        Next
    End Sub

    <Fact>
    Public Sub MultilineGridChecksTheBoxOfATrueValue()
        App.OpenMain()
        Dim tb As New DataTable("LINES")
        For Each c As String In {"ID", "_LAST", "_FIRST", "IDCLAIMS", "DONE"}
            ' Columns starting with an underscore, and DONE, are Boolean; the others are Integer.
            tb.Columns.Add(c, If(c.StartsWith("_") Or c = "DONE", GetType(Boolean), GetType(Integer)))
        Next
        ' DONE is False, True and False in rows 0 to 2.
        tb.Rows.Add(1, True, True, 1, False) : tb.Rows.Add(2, True, True, 2, True) : tb.Rows.Add(3, True, True, 3, False)
        Using fr As New Form, grid As New bsMultilineDataGrid With {.Size = New Size(200, 150)}
            fr.Controls.Add(grid)
            grid.TableStyles(0).MappingName = tb.TableName
            ' The id column has width 0; the group flags and IDCLAIMS come next, which makes DONE
            ' column 4, the one read below.
            grid.AddTextColumn("ID", "", 0) : grid.AddColumnLastRowInGroup("_LAST")
            grid.AddColumnFirstRowInGroup("_FIRST") : grid.AddGroupColumn("IDCLAIMS")
            grid.AddBoolColumn("DONE", "Done", 40, True)
            grid.DataSource = tb.DefaultView
            fr.Show()
            Using bm As New Bitmap(grid.Width, grid.Height)
                grid.DrawToBitmap(bm, New Rectangle(0, 0, bm.Width, bm.Height))
                ' Rows 1 (true) and 2 (false) are not current: only the true one shows a mark in its box.
                Dim marks = Function(row As Integer)
                                Dim r As Rectangle = grid.GetCellBounds(row, 4)
                                ' Centres a 12-pixel box in the cell. For a 40-pixel-wide cell, x
                                ' is r.X + 14, and the scan covers the 7 by 7 pixels from x+3 to
                                ' x+9 and from r.Y+4 to r.Y+10.
                                Dim x As Integer = r.X + (r.Width - 12) \ 2, n As Integer = 0
                                For px As Integer = x + 3 To x + 9
                                    For py As Integer = r.Y + 4 To r.Y + 10
                                        ' Each pixel that differs from the cell's background near
                                        ' its left edge, at r.X+1, r.Y+4, counts as part of a
                                        ' mark.
                                        If bm.GetPixel(px, py) <> bm.GetPixel(r.X + 1, r.Y + 4) Then n += 1
                                    Next
                                Next
                                Return n
                            End Function
                ' A true box needs at least one marked pixel, and a false box needs none.
                Assert.True(marks(1) > 0) : Assert.Equal(0, marks(2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ScheduleOptionsNeedAWorkingDayThenSaveTheWeek()
        App.OpenMain() : App.ClearAnswers()
        App.ClickMenu(Menu.Mn_SchedOptions)
        Dim op = App.OpenForm(Of FrSchedulesOptions)()
        Try
            Dim days = {op.ChIsSun, op.ChIsMon, op.ChIsTue, op.ChIsWed, op.ChIsThu, op.ChIsFri, op.ChIsSat}
            ' All seven days are cleared while another option changes, so Save has something to
            ' save but no working day.
            For Each d In days : d.Checked = False : Next
            op.ChColor1.Checked = True
            op.BtSave.PerformClick()
            Assert.Contains("Please set working days", App.Messages)
            ' A refused save leaves the form open.
            Assert.False(op.IsDisposed)
            op.ChIsSat.Checked = True : op.ChIsMon.Checked = True
            op.BtSave.PerformClick()
            Application.DoEvents()
            ' CONCAT_WS lists the flags from Sunday to Saturday, so Monday and Saturday checked
            ' read "0,1,0,0,0,0,1".
            Assert.Equal("0,1,0,0,0,0,1", App.Scalar("SELECT CONCAT_WS(',',ISSUN,ISMON,ISTUE,ISWED,ISTHU,ISFRI,ISSAT) FROM SCHEDSET").ToString)
        Finally
            If Not op.IsDisposed Then op.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProviderTimeTableAddsARoomWithAName()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("RM")
        App.ClickMenu(Menu.Mn_ProvSchedules)
        Dim table = App.OpenForm(Of FrProvidersTime)()
        Try
            table.BtAdd.PerformClick()
            ' DoEvents lets the room editor open before it is fetched.
            Application.DoEvents()
            Dim ed = App.OpenForm(Of FrRoomEdit)()
            ed.TxCode.Text = code
            ed.BtSave.PerformClick()
            ' A save with only a code is refused with this message.
            Assert.Contains("Name Field Cannot be empty", App.Messages)
            ed.TxName.Text = "Room " & code
            ed.BtSave.PerformClick()
            Application.DoEvents()
            ' Rooms are stored in PHYS with ROOM set and the room's name in LASTNAME.
            Assert.True(CBool(App.Scalar("SELECT ROOM FROM PHYS WHERE TRIM(CODE)='" & code & "' AND TRIM(LASTNAME)='Room " & code & "'")))
        Finally
            table.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FacilityAddEditDelete()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("F")
        App.ClickMenu(Menu.Mn_Facility)
        Dim list = App.OpenForm(Of FrFacility)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrFacilityEdit)()
            ed.TxCode.Text = code : ed.TxFacility.Text = "Clinic " & code
            ClickButton(ed)
            Application.DoEvents()
            ' CODE is compared untrimmed here, as typed.
            Dim id = CInt(App.Scalar("SELECT ID FROM FACILITY WHERE CODE='" & code & "'"))
            ' A successful save disposes the editor.
            Assert.True(ed.IsDisposed)

            SelectRow(list.GridFacility, id)
            list.BtEdit.PerformClick()
            ed = App.OpenForm(Of FrFacilityEdit)()
            ed.TxFacility.Text = "Renamed " & code
            ClickButton(ed)
            Application.DoEvents()
            Assert.Equal("Renamed " & code, CStr(App.Scalar("SELECT TRIM(FACILITY) FROM FACILITY WHERE ID=" & id)))

            SelectRow(list.GridFacility, id)
            AnsweringYes(Sub() list.BtDelete.PerformClick())
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM FACILITY WHERE ID=" & id)))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ModifierAddEditDeleteThroughItsDialog()
        App.OpenMain() : App.ClearAnswers()
        ' Only two characters, for example "M4", so a run can draw a code left behind by an
        ' earlier one. That row is deleted first, so the add is not refused as a taken code.
        Dim code = NewCode("M").Substring(0, 2)
        App.Scalar("DELETE FROM MODIFIER WHERE CODE='" & code & "'")
        App.ClickMenu(Menu.Mn_Modifier)
        Dim list = App.OpenForm(Of FrModifier)()
        Try
            App.OnForm(Function(f)
                           Dim ed = TryCast(f, FrModifierEdit)
                           If ed Is Nothing Then Return False
                           ed.TxCode.Text = code : ed.TxName.Text = "Mod " & code
                           ' BtSave is clicked directly here rather than through ClickButton.
                           ed.BtSave.PerformClick()
                           Return True
                       End Function)
            list.BtAdd.PerformClick()
            Dim id = CInt(App.Scalar("SELECT ID FROM MODIFIER WHERE CODE='" & code & "'"))

            SelectRow(list.Grid1, id)
            App.OnForm(Function(f)
                           Dim ed = TryCast(f, FrModifierEdit)
                           If ed Is Nothing Then Return False
                           ed.TxName.Text = "Edited " & code
                           ed.BtSave.PerformClick()
                           Return True
                       End Function)
            list.BtEdit.PerformClick()
            Assert.Equal("Edited " & code, CStr(App.Scalar("SELECT TRIM(NAME) FROM MODIFIER WHERE ID=" & id)))

            SelectRow(list.Grid1, id)
            ' Delete asks for confirmation, so it runs under AnsweringYes.
            AnsweringYes(Sub() list.BtDelete.PerformClick())
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM MODIFIER WHERE ID=" & id)))
        Finally
            list.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FacilityEditSavesNothingWithoutACodeAndRefusesATakenOne()
        App.OpenMain() : App.ClearAnswers()
        Dim code = NewCode("F")
        App.ClickMenu(Menu.Mn_Facility)
        Dim list = App.OpenForm(Of FrFacility)()
        Try
            list.BtAdd.PerformClick()
            Dim ed = App.OpenForm(Of FrFacilityEdit)()
            ed.TxFacility.Text = "Nameless " & code
            ClickButton(ed)
            ' Without a code, the save must keep the editor open and write no row.
            Assert.False(ed.IsDisposed)
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM FACILITY WHERE FACILITY='Nameless " & code & "'")))

            ed.TxCode.Text = code
            ' With the code filled in, the same editor now saves.
            ClickButton(ed)
            Application.DoEvents()
            list.BtAdd.PerformClick()
            ed = App.OpenForm(Of FrFacilityEdit)()
            ed.TxCode.Text = code : ed.TxFacility.Text = "Twin " & code
            ' A second editor with the same code must be refused.
            ClickButton(ed)
            Application.DoEvents()
            ' This message has one space before "already", unlike the diagnosis one.
            Assert.Contains(App.Messages, Function(m) m.Contains("Code " & code & " already exist"))
            ' Exactly one facility still has the code.
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM FACILITY WHERE CODE='" & code & "'")))
            ' The refused editor stays open, so it is closed here.
            ed.Close()
        Finally
            list.Close()
        End Try
    End Sub

End Class
