Imports System.IO
Imports System.Reflection
Imports RalmeVio
Imports Xunit

''' <summary>Job H: Help menu, setup wizard (first-run onboarding).</summary>
Public Class HelpTests

    <Fact>
    Public Sub SetupWizardSavesThePracticeFacilityAndProviderAndCompletesTheFirstRun()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        App.OnForm(Function(f)
                       Dim fr = TryCast(f, FrOnboarding)
                       If fr Is Nothing Then Return False
                       Dim box = Function(name As String) CType(GetType(FrOnboarding).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fr), Control)
                       box("TxPracticeName").Text = "Practice " & tag
                       box("TxPracticeState").Text = "IL"
                       box("TxFacilityName").Text = "Clinic " & tag
                       box("TxProvFirst").Text = "Ann" : box("TxProvLast").Text = "Wiz" & tag : box("TxProvNPI").Text = "1234567893"
                       For i = 1 To 5 ' company, facility, provider, procedure codes, finish
                           CType(box("BtNext"), Button).PerformClick()
                       Next
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_SetupWizard)

        Assert.Empty(App.Messages)
        Assert.Equal("Practice " & tag, CStr(App.Scalar("SELECT TRIM(NAME) FROM SYSINFO")))
        Dim idFacility = CInt(App.Scalar("SELECT ID FROM FACILITY WHERE FACILITY='Clinic " & tag & "'"))
        Assert.Equal(idFacility, CInt(App.Scalar("SELECT IDFACILITY FROM PHYS WHERE LASTNAME='Wiz" & tag & "' AND PROVIDER")))
        Assert.Equal("1234567893", CStr(App.Scalar("SELECT TRIM(BILLNPI) FROM PHYS WHERE LASTNAME='Wiz" & tag & "'")))
        Assert.True(RalmeVio.Main.IsFirstRunCompleted())
        Assert.Null(App.OpenForm(Of FrOnboarding)())
    End Sub

    ''' <summary>Online Support and Online Manual start the browser (IExplore.exe, as the code names it) with their page.</summary>
    <Fact>
    Public Sub OnlineSupportAndManualOpenTheirPagesInTheBrowser()
        App.OpenMain()
        App.ClearAnswers()
        ' A browser on PATH under the name the code starts: it writes the page it is given.
        Dim bin = TestEnv.NewFolder("browser")
        Dim opened = Path.Combine(bin, "opened.txt")
        File.WriteAllText(Path.Combine(bin, "IExplore.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "IExplore.exe") & """").WaitForExit()
        Dim pathBefore = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & pathBefore)
        Try
            App.ClickMenu(Menu.Mn_MedSupportOnline)
            App.ClickMenu(Menu.Mn_MedHelpOnline)
            For i = 1 To 50
                If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 2 Then Exit For
                Threading.Thread.Sleep(100)
            Next
        Finally
            Environment.SetEnvironmentVariable("PATH", pathBefore)
        End Try
        Assert.Equal({"https://support.example/", "https://support.example/manual/"}, File.ReadAllLines(opened))
        Assert.Empty(App.Messages)
    End Sub

End Class
