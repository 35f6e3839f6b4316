' Drives the program's forms through App. A handler registered with App.OnForm fills in a dialog
' and clicks through it when it opens; a menu click or ShowDialog then opens it, and the result is
' checked in the database with App.Scalar and in App.Messages, which should stay empty. Private
' controls are reached by reflection on the form's instance fields by name. Random tags keep each
' run's rows and tables apart in a shared database.
Imports System.IO
Imports System.Reflection
Imports RalmeVio
Imports Xunit

''' <summary>The Help menu (About, online support and manual, setup wizard), support form, trial registration.</summary>
Public Class HelpTests

    <Fact>
    Public Sub SetupWizardSavesThePracticeFacilityAndProviderAndCompletesTheFirstRun()
        App.OpenMain()
        App.ClearAnswers()
        ' Five upper-case hex characters from a new GUID make the names unique, so the lookups by
        ' name below find only this run's rows.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        RunSetupWizard(Sub(box)
                           box("TxPracticeName").Text = "Practice " & tag
                           box("TxPracticeState").Text = "IL"
                           box("TxFacilityName").Text = "Clinic " & tag
                           box("TxFacilityAddr").Text = "1 Main St" : box("TxFacilityAddr2").Text = "Suite 2"
                           box("TxProvFirst").Text = "Ann" : box("TxProvLast").Text = "Wiz" & tag : box("TxProvNPI").Text = "1234567893"
                       End Sub)

        Assert.Empty(App.Messages)
        Assert.Equal("Practice " & tag, CStr(App.Scalar("SELECT TRIM(NAME) FROM SYSINFO")))
        Dim idFacility = CInt(App.Scalar("SELECT ID FROM FACILITY WHERE FACILITY='Clinic " & tag & "'"))
        ' The facility keeps one address line, which takes both boxes.
        Assert.Equal("1 Main St Suite 2", CStr(App.Scalar("SELECT TRIM(ADDRESS) FROM FACILITY WHERE ID=" & idFacility)))
        ' The provider row must point at the facility created by the same wizard run and be
        ' flagged PROVIDER.
        Assert.Equal(idFacility, CInt(App.Scalar("SELECT IDFACILITY FROM PHYS WHERE LASTNAME='Wiz" & tag & "' AND PROVIDER")))
        Assert.Equal("1234567893", CStr(App.Scalar("SELECT TRIM(BILLNPI) FROM PHYS WHERE LASTNAME='Wiz" & tag & "'")))
        ' The first run counts as done, and the onboarding form is no longer open.
        Assert.True(RalmeVio.Main.IsFirstRunCompleted())
        Assert.Null(App.OpenForm(Of FrOnboarding)())
    End Sub

    <Fact>
    Public Sub SetupWizardProcedureCodesArePickedInANewClaimsServiceLine()
        App.OpenMain()
        App.ClearAnswers()
        ' The pick list is loaded before the wizard adds any codes, so the claim window below is
        ' tested against codes added after that load.
        RalmeVio.Main.DM.LoadalProcCode() ' the claim window's pick list, as FrMain loads it at start
        Dim codes As New List(Of String)
        RunSetupWizard(Sub(box)
                           Dim list = CType(box("ClProcCodes"), CheckedListBox)
                           ' The code is the first word of an item. Only codes absent from
                           ' PROCCODE are checked, at most three, so every code the wizard saves
                           ' is new.
                           For i = 0 To list.Items.Count - 1 ' three codes not on file yet
                               Dim code = list.Items(i).ToString().Split(" "c)(0)
                               If codes.Count < 3 AndAlso CLng(App.Scalar("SELECT COUNT(*) FROM PROCCODE WHERE CODE='" & code & "'")) = 0 Then
                                   list.SetItemChecked(i, True)
                                   codes.Add(code)
                               End If
                           Next
                       End Sub)
        ' The patient's PAN embeds the first new code to keep it unique.
        Dim idPatient = BillingTests.AddRow("PATIENT1", "LASTNAME", "Wiz", "FIRSTNAME", "Pat", "PAN", "W" & codes(0))
        BillingTests.AddRow("PATIENT2", "ID", idPatient, "DOB", New Date(1970, 1, 2), "SEX", "F")

        Dim claim As New FrClaimEdit(0, idPatient, True, 0)
        Try
            claim.Show()
            ' The claim window's first service line, the first control in its panel.
            Dim line = CType(claim.FlowLayoutPanelServices.Controls(0), CtlServiceLine)
            For Each code In codes
                Dim idProc = CInt(App.Scalar("SELECT ID FROM PROCCODE WHERE CODE='" & code & "'"))
                ' Each new code's id is set on the line and read back; this passes only if the
                ' line's procedure combo keeps that id.
                line.CmProcCode.Value = idProc
                Assert.Equal(idProc, line.CmProcCode.Value)
            Next
        Finally
            claim.Dispose()
        End Try
        ' Requires that the wizard's list offered at least three codes not yet on file.
        Assert.Equal(3, codes.Count)
        Assert.Empty(App.Messages)
    End Sub

    ''' <summary>Opens the setup wizard from its menu, lets fill set its controls (found by name), and clicks Next through its five steps.</summary>
    Private Shared Sub RunSetupWizard(ByVal fill As Action(Of Func(Of String, Control)))
        ' Registered before the menu click so it is in place when the wizard opens. It returns
        ' False for any other form.
        App.OnForm(Function(f)
                       Dim fr = TryCast(f, FrOnboarding)
                       If fr Is Nothing Then Return False
                       ' Reads a private instance field of FrOnboarding by name. A wrong name
                       ' makes GetField return Nothing, and the GetValue call on it then throws.
                       Dim box = Function(name As String) CType(GetType(FrOnboarding).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fr), Control)
                       fill(box)
                       For i = 1 To 5 ' company, facility, provider, procedure codes, finish
                           CType(box("BtNext"), Button).PerformClick()
                       Next
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_SetupWizard)
    End Sub

    ''' <summary>Online Support and Online Manual start the browser (IExplore.exe, as the code names it) with their page.</summary>
    <Fact>
    Public Sub OnlineSupportAndManualOpenTheirPagesInTheBrowser()
        App.OpenMain()
        App.ClearAnswers()
        ' OpenedBy runs the menu click and returns what was handed to the named program, which
        ' must be just that page.
        Assert.Equal({"https://support.example/"}, TestEnv.OpenedBy("IExplore.exe", Sub() App.ClickMenu(Menu.Mn_MedSupportOnline)))
        Assert.Equal({"https://support.example/manual/"}, TestEnv.OpenedBy("IExplore.exe", Sub() App.ClickMenu(Menu.Mn_MedHelpOnline)))
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub HelpAboutOpensTheAboutWindow()
        App.OpenMain()
        App.ClickMenu(Menu.Mn_About)
        Dim about = App.OpenForm(Of FrAbout)()
        Assert.NotNull(about)
        about.Close()
    End Sub

    <Fact>
    Public Sub SupportFormRunsTheStatementOnTheDatabase()
        App.OpenMain()
        App.ClearAnswers()
        Dim table = "support_" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' FrSupport is shown with ShowDialog below, so this handler runs the statement and then
        ' clicks BtClose to end the dialog and let the test continue.
        App.OnForm(Function(f)
                       Dim fr = TryCast(f, FrSupport)
                       If fr Is Nothing Then Return False
                       fr.TxSQL.Text = "CREATE TABLE " & table & " (A INT)"
                       fr.BtRun.PerformClick()
                       fr.BtClose.PerformClick()
                       Return True
                   End Function)
        Using fr As New FrSupport ' as RunMenu's Mn_Support does; no menu item carries that id
            fr.ShowDialog()
        End Using
        ' One row in information_schema for the random name shows the statement ran on the test
        ' database; the table is dropped afterwards.
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_NAME='" & table & "'")))
        App.Scalar("DROP TABLE " & table)
    End Sub

    <Fact>
    Public Sub TrialRegistrationIsRefusedWithoutTheServer()
        App.Start()
        ' The form's private fields are read by reflection, as in RunSetupWizard.
        Using fr As New FrTrialRegistration(False, New TrialRegistrationStage(), "machine", "1.0")
            fr.Show()
            Dim field = Function(name As String) CType(GetType(FrTrialRegistration).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fr), Control)
            field("TxFirstName").Text = "Ann"
            field("TxEmail").Text = "ann@"
            CType(field("BtSubmit"), Button).PerformClick()
            ' An incomplete address is rejected by the form's own check, with this exact status
            ' text.
            Assert.Equal("Enter a valid business email address.", field("LbStatus").Text)
            field("TxEmail").Text = "ann@example.com"
            CType(field("BtSubmit"), Button).PerformClick()
            ' A well-formed address passes that check and reaches the registration step, which
            ' reports that no server is configured.
            Assert.Contains("not configured", field("LbStatus").Text) ' no registration server: refused
            ' No dialog result is set, so a caller sees no registration.
            Assert.Equal(DialogResult.None, fr.DialogResult)
        End Using
    End Sub

End Class
