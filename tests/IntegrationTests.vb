' Tests the program's outside integrations against a local server process. A class fixture starts
' that process once for all tests in the class and points the web-service settings at it; the
' tests then drive card sale, e-prescribing and claim scrubbing through the program's own code.
' The ExtAPI test instead runs the extapi job in a child host, which calls RunExtApiCaller with a
' PAN and a provider code, and then checks that host's standard output and the database.
Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>An outside ExtAPI caller; card payments, e-prescribing and claim scrubbing against stubs/Servers.</summary>
Public Class IntegrationTests
    Implements IClassFixture(Of IntegrationTests.LocalServers)

    ''' <summary>stubs/Servers (Servers.exe beside Tests.exe) on 127.0.0.1:8790, as in its RalmeVio.local.config.</summary>
    Public Class LocalServers
        Implements IDisposable
        ''' <summary>
        ''' Started in the field initializer, so the process exists before the constructor reads its
        ''' output; standard output is redirected for that read.
        ''' </summary>
        Private ReadOnly servers As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(GetType(LocalServers).Assembly.Location), "Servers.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Public Sub New()
            ' Blocks until the server writes its first line, so no test starts before it is
            ' listening.
            servers.StandardOutput.ReadLine() ' "Servers listening on ..."
            ' The web-service proxies read their addresses from My.Settings: point them at it.
            For Each setting In {"ZENTEVEL_Office_MerchantWARE_TXRetail", "ZENTEVEL_Office_ClaimScrubbing_cciCheckService", "FenveVo_net_mdtoolboxrx_test_rx"}
                ' Keeps each setting's AbsolutePath and replaces scheme, host and port with the
                ' local server on port 8790.
                RalmeVio.My.MySettings.Default(setting) = "http://127.0.0.1:8790" & New Uri(CStr(RalmeVio.My.MySettings.Default(setting))).AbsolutePath
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            If Not servers.HasExited Then servers.Kill() ' it exits at once where another run already serves the port
            servers.Dispose()
        End Sub
    End Class

    ''' <summary>Host job: an outside caller of ZENTEVELExtAPI, as the README's example. Writes each result.</summary>
    Friend Shared Sub RunExtApiCaller(ByVal pan As String, ByVal provider As String)
        Dim api As New ZENTEVELExtAPI
        ' Each call writes its result and ErrorMessage to standard output as a KEY= line, which
        ' the test searches.
        Console.WriteLine("LOGIN=" & api.Login("demo", "demo") & " " & api.ErrorMessage)
        Dim p As New ExtAPI.blPatients.drPatient With {.PAN = pan, .FirstName = "Ann", .LastName = "Caller", .Address1 = "1 Main St",
            .City = "Springfield", .State = "IL", .Zip = "62701", .Sex = "F", .DOB = #3/4/1980#, .ProviderCode = provider}
        Console.WriteLine("ADD=" & api.AddPatient(p) & " " & api.ErrorMessage)
        ' The record read back is changed and passed to UpdatePatient, so the update starts from
        ' what AddPatient stored.
        Dim got = api.GetPatient(pan)
        got.FirstName = "Anna"
        Console.WriteLine("UPDATE=" & api.UpdatePatient(got) & " " & api.ErrorMessage)
        Dim idCredit = api.AddCredit(New ExtAPI.blCredit.drCredit With {.PAN = pan, .Amount = 25, .CheckNo = "77", .DateOfCredit = Today, .PayType = ExtAPI.blCredit.PayType.Check})
        Console.WriteLine("CREDIT=" & idCredit & " " & api.ErrorMessage)
        Console.WriteLine("CLAIM=" & api.AddClaimWithPAN(New ExtAPI.blClaims.drClaim With {.PAN = pan, .DOS = #11/3/2026#, .RenderingProviderCode = provider}) & " " & api.ErrorMessage)
        ' A second patient, its PAN ending in D, is added and deleted on one output line, found by
        ' the test as ADD2=True DELETE=True.
        Dim gone As New ExtAPI.blPatients.drPatient With {.PAN = pan & "D", .FirstName = "Del", .LastName = "Caller", .Address1 = "1 Main St",
            .City = "Springfield", .State = "IL", .Zip = "62701", .Sex = "M", .DOB = #3/4/1980#, .ProviderCode = provider}
        Console.WriteLine("ADD2=" & api.AddPatient(gone) & " DELETE=" & api.DeletePatient(pan & "D") & " " & api.ErrorMessage)
        api.Logout()
    End Sub

    <Fact>
    Public Sub AnOutsideExtApiCallerWorksOnPatientsClaimsAndCredits()
        App.Start()
        ' X followed by eight upper-case hex characters. Substring(1, 5) takes the first five of
        ' them, which also serve as the new provider's code.
        Dim pan = "X" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim folder = Path.GetDirectoryName(GetType(IntegrationTests).Assembly.Location)
        ' The configuration file is written beside Tests.exe for the child host and deleted once
        ' the host has run.
        App.WriteConf(folder, App.DefaultDatabase)
        ' The provider row that the caller's ProviderCode and RenderingProviderCode refer to.
        BillingTests.AddRow("PHYS", "CODE", pan.Substring(1, 5), "LASTNAME", "DocApi", "FIRSTNAME", "Ann", "PROVIDER", 1)
        Dim output = TestEnv.RunHost("extapi", pan, pan.Substring(1, 5))
        File.Delete(Path.Combine(folder, "conf.ini"))

        ' The whole output is passed as the failure message, so a failing run shows every line the
        ' host wrote.
        Assert.True(output.Contains("LOGIN=True"), output)
        Assert.True(output.Contains("ADD=True"), output)
        Assert.Equal("Anna", CStr(App.Scalar("SELECT TRIM(FIRSTNAME) FROM PATIENT1 WHERE PAN='" & pan & "'")))
        ' The credit lands in COPAY for this patient with the amount sent.
        Assert.Equal(25D, CDec(App.Scalar("SELECT C.AMOUNT FROM COPAY C JOIN PATIENT1 P ON P.ID=C.IDPATIENT WHERE P.PAN='" & pan & "'")))
        Assert.True(output.Contains("CLAIM=True"), output)
        Assert.Equal(#11/3/2026#, CDate(App.Scalar("SELECT C.DOS FROM CLAIMS C JOIN PATIENT1 P ON P.ID=C.IDPATIENT WHERE P.PAN='" & pan & "'")))
        Assert.Contains("ADD2=True DELETE=True", output)
        ' No row remains for the deleted patient's PAN.
        Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE PAN='" & pan & "D'")))
    End Sub

    <Fact>
    Public Sub SwipedCardSaleIsDeclinedByTheLocalServer()
        App.OpenMain()
        App.ClearAnswers()
        Using fr As New FrMWSwipedStandard
            fr.Show()
            fr.txtName.Text = "Clinic" : fr.txtKey.Text = "K" : fr.txtSiteId.Text = "1"
            fr.txtAmount.Text = "12.50" : fr.txtTrack.Text = "%B4111111111111111^DOE/J^2512?"
            ' The sale button and its group box are enabled directly before the click.
            fr.btnSale.Enabled = True : fr.GroupBox2.Enabled = True
            fr.btnSale.PerformClick()
            ' The sale is declined, and no authorization code is shown.
            Assert.StartsWith("DECLINED;local stand-in", fr.lblMessage.Text)
            Assert.Equal("", fr.lblAuthCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EPrescribingSendsThePatientToTheLocalService()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = "R" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim idPat = BillingTests.AddRow("PATIENT1", "LASTNAME", "Rx" & tag, "FIRSTNAME", "Ray", "PAN", tag)
        BillingTests.AddRow("PATIENT2", "ID", idPat, "ADDRESS1", "9 Home Ln", "CITY", "Hometown", "IDSTATE", 625, "DOB", New Date(1970, 1, 2), "SEX", "M")
        Dim si = RalmeVio.Main.SI
        ' RunMDToolbox is called with these account values, and with all of them set it returns
        ' True.
        si.MDTB_AccountId = "41" : si.MDTB_AuthKey = "key" : si.MDTB_PracticeId = "P41" : si.MDTB_PracticeName = "Clinic"
        Assert.True(RalmeVio.Main.RunMDToolbox(idPat))
        si.MDTB_AuthKey = "" ' the service refuses an account without its key
        Assert.False(RalmeVio.Main.RunMDToolbox(idPat))
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub ClaimScrubbingReportsTheClaimsFaultsFromTheLocalService()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()
        Dim idGood = BillingTests.AddClaim(0, "SG" & tag, "991" & tag.Substring(0, 2), 90D)
        Dim idBad = BillingTests.AddClaim(0, "SB" & tag, "993" & tag.Substring(0, 2), 90D)
        ' Both claims' lines get the lowest place-of-service id.
        App.Scalar("UPDATE TRANSACT SET IDSERVPL=(SELECT MIN(ID) FROM SERVPL) WHERE IDCLAIMS IN (" & idGood & "," & idBad & ")")
        ' The bad claim's patient gets a birth date later than the claim's date of service.
        App.Scalar("UPDATE PATIENT2 SET DOB='2027-01-02' WHERE ID=(SELECT IDPATIENT FROM CLAIMS WHERE ID=" & idBad & ")")
        ' Scrubbing credentials are set before either claim is scrubbed.
        RalmeVio.Main.SI.ClaimScrubbingUserName = "user" : RalmeVio.Main.SI.ClaimScrubbingPassword = "pwd"

        Assert.True(RalmeVio.Main.ClaimScrub(idGood).IsScrubClean)
        Dim res = RalmeVio.Main.ClaimScrub(idBad) ' its patient is born after the date of service
        Assert.False(res.IsScrubClean)
        ' Errors is a table whose DESCRIPTION column holds each fault's text.
        Assert.Contains("Patient birth date is after the date of service.", res.Errors.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("DESCRIPTION"))))
        Assert.Empty(App.Messages)
    End Sub

End Class
