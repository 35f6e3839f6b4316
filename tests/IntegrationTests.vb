Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>Jobs H (help and first run) and I (ExtAPI, card payments against the local servers).</summary>
Public Class IntegrationTests

    ''' <summary>Host job: an outside caller of ZENTEVELExtAPI, as the README's example. Writes each result.</summary>
    Friend Shared Sub RunExtApiCaller(ByVal pan As String, ByVal provider As String)
        Dim api As New ZENTEVELExtAPI
        Console.WriteLine("LOGIN=" & api.Login("demo", "demo") & " " & api.ErrorMessage)
        Dim p As New ExtAPI.blPatients.drPatient With {.PAN = pan, .FirstName = "Ann", .LastName = "Caller", .Address1 = "1 Main St",
            .City = "Springfield", .State = "IL", .Zip = "62701", .Sex = "F", .DOB = #3/4/1980#, .ProviderCode = provider}
        Console.WriteLine("ADD=" & api.AddPatient(p) & " " & api.ErrorMessage)
        Dim got = api.GetPatient(pan)
        got.FirstName = "Anna"
        Console.WriteLine("UPDATE=" & api.UpdatePatient(got) & " " & api.ErrorMessage)
        Dim idCredit = api.AddCredit(New ExtAPI.blCredit.drCredit With {.PAN = pan, .Amount = 25, .CheckNo = "77", .DateOfCredit = Today, .PayType = ExtAPI.blCredit.PayType.Check})
        Console.WriteLine("CREDIT=" & idCredit & " " & api.ErrorMessage)
        Dim gone As New ExtAPI.blPatients.drPatient With {.PAN = pan & "D", .FirstName = "Del", .LastName = "Caller", .Address1 = "1 Main St",
            .City = "Springfield", .State = "IL", .Zip = "62701", .Sex = "M", .DOB = #3/4/1980#, .ProviderCode = provider}
        Console.WriteLine("ADD2=" & api.AddPatient(gone) & " DELETE=" & api.DeletePatient(pan & "D") & " " & api.ErrorMessage)
        api.Logout()
    End Sub

    <Fact>
    Public Sub ExtApiCallerAddsUpdatesAndDeletesPatients()
        App.Start()
        Dim pan = "X" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim folder = Path.GetDirectoryName(GetType(IntegrationTests).Assembly.Location)
        App.WriteConf(folder, App.DefaultDatabase)
        App.Scalar("INSERT INTO PHYS (ID, CODE, LASTNAME, FIRSTNAME, PROVIDER) VALUES (" & RalmeVio.Main.PK.GetNewId() & ", '" & pan.Substring(1, 5) & "', 'DocApi', 'Ann', 1)")
        Dim output = TestEnv.RunHost("extapi", pan, pan.Substring(1, 5))
        File.Delete(Path.Combine(folder, "conf.ini"))

        Assert.True(output.Contains("LOGIN=True"), output)
        Assert.True(output.Contains("ADD=True"), output)
        Assert.Equal("Anna", CStr(App.Scalar("SELECT TRIM(FIRSTNAME) FROM PATIENT1 WHERE PAN='" & pan & "'")))
        Assert.Equal(25D, CDec(App.Scalar("SELECT C.AMOUNT FROM COPAY C JOIN PATIENT1 P ON P.ID=C.IDPATIENT WHERE P.PAN='" & pan & "'")))
        Assert.Contains("ADD2=True DELETE=True", output)
        Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE PAN='" & pan & "D'")))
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
        Dim table = "j14_support_" & Guid.NewGuid().ToString("N").Substring(0, 6)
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
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_NAME='" & table & "'")))
        App.Scalar("DROP TABLE " & table)
    End Sub

    <Fact>
    Public Sub TrialRegistrationIsRefusedWithoutTheServer()
        App.Start()
        Dim result = TrialRegistrationManager.SubmitRegistration(New TrialRegistrationInput With {
            .FirstName = "Ann", .BusinessEmail = "ann@example.com", .Phone = "555", .OfficeType = "Clinic"},
            New TrialRegistrationStage(), "machine", "1.0")
        Assert.False(result.Success)
        Assert.Contains("not configured", result.Message)
    End Sub

    ''' <summary>Host job (Tests.exe.config points the proxies at Servers.exe): a swiped card sale; writes the answer.</summary>
    Friend Shared Sub RunCardSale()
        App.OpenMain()
        Using fr As New FrMWSwipedStandard
            fr.Show()
            fr.txtName.Text = "Clinic" : fr.txtKey.Text = "K" : fr.txtSiteId.Text = "1"
            fr.txtAmount.Text = "12.50" : fr.txtTrack.Text = "%B4111111111111111^DOE/J^2512?"
            fr.btnSale.Enabled = True : fr.GroupBox2.Enabled = True
            fr.btnSale.PerformClick()
            Console.WriteLine("STATUS=" & fr.lblMessage.Text & " AUTH=" & fr.lblAuthCode.Text & ".")
        End Using
        RalmeVio.Main.oFrMain.Dispose()
    End Sub

    <Fact>
    Public Sub SwipedCardSaleIsDeclinedByTheLocalServer()
        App.Start()
        Dim dir = Path.GetDirectoryName(GetType(IntegrationTests).Assembly.Location)
        Using servers = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(dir, "Servers.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            servers.StandardOutput.ReadLine() ' "Servers listening on ..."
            Try
                Dim output = TestEnv.RunHost("cardsale")
                Assert.True(output.Contains("STATUS=DECLINED;local stand-in"), output)
                Assert.Contains("AUTH=.", output)
            Finally
                servers.Kill()
            End Try
        End Using
    End Sub

End Class
