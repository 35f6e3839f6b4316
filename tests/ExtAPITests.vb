Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ExtAPI

Public Class ExtAPITests

    <Fact>
    Public Sub ProvidersSortByPropertyBothWays()
        Dim list As New blProviders()
        For Each name In {"Moss", "Adler", "Zane"}
            list.Add(New blProviders.drProvider With {.LastName = name})
        Next
        Dim lastName = TypeDescriptor.GetProperties(GetType(blProviders.drProvider))("LastName")
        Dim bl As IBindingList = list

        bl.ApplySort(lastName, ListSortDirection.Ascending)
        Assert.True(bl.IsSorted)
        Assert.Equal({"Adler", "Moss", "Zane"}, list.Select(Function(p) p.LastName).ToArray())

        bl.ApplySort(lastName, ListSortDirection.Descending)
        Assert.Equal({"Zane", "Moss", "Adler"}, list.Select(Function(p) p.LastName).ToArray())
    End Sub

    <Fact>
    Public Sub AClaimAddedThroughExtApiPrintsAndBillsNoEmptyDates()
        App.Start()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()
        Dim idMed = BillingTests.AddClearinghouse("XA" & tag, "")
        ' The patient, payer, provider, facility and procedure BillingTests makes for a claim; the claim is the caller's.
        Dim idSeed = BillingTests.AddClaim(idMed, tag, "99213", 90D)
        App.Scalar("DELETE FROM TRANSACT WHERE IDCLAIMS=" & idSeed)
        App.Scalar("DELETE FROM CLAIMS WHERE ID=" & idSeed)
        App.Scalar("UPDATE INSURDETAILS SET INSTYPE='Primary' WHERE IDINSUR=(SELECT ID FROM INSUR WHERE CODE='I" & tag & "')")
        ' The README's caller, run beside the program's conf.ini.
        App.WriteConf(Directory.GetCurrentDirectory(), App.DefaultDatabase)
        Dim api As New RalmeVio.ZENTEVELExtAPI
        Assert.True(api.Login("demo", "demo"), api.ErrorMessage)
        File.Delete(Path.Combine(Directory.GetCurrentDirectory(), "conf.ini"))
        Dim claim As New blClaims.drClaim With {.PAN = tag, .DOS = #11/3/2026#, .RenderingProviderCode = "D" & tag, .InsurCode = "I" & tag,
            .FacilityCode = "F" & tag, .Diagnosis1 = "J10.1", .DiagnosisG = "J10.1", .IsICD10Claim = True}
        claim.ProcedureLines.Add(New blProcedureLines.drProcedureLine With {.ProcCode = "99213", .ServiceFrom = #11/3/2026#, .ServiceTo = #11/3/2026#,
            .UnitsCharge = 90D, .UnitsDays = 1, .IsDiagnos1 = True, .IsDiagnos6 = False, .IdServicePlace = CInt(App.Scalar("SELECT MIN(ID) FROM SERVPL WHERE CODE='11'"))})
        Assert.True(api.AddClaimWithPAN(claim), api.ErrorMessage)
        ' The line points to diagnosis G by its own flag, not by diagnosis 6's.
        Assert.NotEqual(0L, CLng(App.Scalar("SELECT IDDIAGNOSG FROM TRANSACT WHERE IDCLAIMS=" & claim.Id)))
        ' A patient refused at an insurance entry keeps no insurance row: an unknown second payer, then a guarantor state that is none.
        Dim pat As New blPatients.drPatient With {.PAN = "N" & tag, .FirstName = "Ann", .LastName = "Caller", .Address1 = "1 Main St", .City = "Springfield",
            .State = "IL", .Zip = "62701", .Sex = "F", .DOB = #3/4/1980#, .ProviderCode = "D" & tag, .PatientInsurances = New blPatInsurances From {
            New blPatInsurances.drPatInsurance With {.Code = "I" & tag, .IsInsuredAsPatient = True}, New blPatInsurances.drPatInsurance With {.Code = "X" & tag}}}
        Assert.False(api.AddPatient(pat))
        Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM INSURDETAILS WHERE IDPATIENT=" & pat.Id)))
        pat.PatientInsurances(1).Code = "I" & tag : pat.PatientInsurances(1).GrStateCode = "ZZ"
        App.Scalar("INSERT INTO PAN_KEY (ID, GUID, P_KEY) SELECT 1, 1, 9000 FROM DUAL WHERE NOT EXISTS (SELECT * FROM PAN_KEY)") ' the next PAN, as Options sets it
        Assert.False(api.AddPatientGetPAN(pat))
        Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM INSURDETAILS WHERE IDPATIENT=" & pat.Id)))
        ' A query that fails is an error, not an empty result.
        App.StartAnswering()
        api.GetData("SELECT * FROM NOSUCHTABLE" & tag)
        Assert.True(api.IsError)
        ' A call runs one select: a statement after it is refused with it, and does not run.
        api.GetData("SELECT ID FROM CLAIMS WHERE ID=" & claim.Id & "; DELETE FROM CLAIMS WHERE ID=" & claim.Id)
        Assert.True(api.IsError)
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMS WHERE ID=" & claim.Id)))

        ' Billing > Paper in the program, as its demo user: the CMS-1500 data of its form.
        Assert.True(App.Login("demo", "demo"))
        App.Scalar("UPDATE INSUR SET BILLTYPE='PAPER' WHERE CODE='I" & tag & "'")
        Dim data As RalmeVio.RptCMS1500Data = Nothing
        App.OnForm(Function(f)
                       If TypeOf f IsNot RalmeVio.FrRpt1500 Then Return False
                       data = CType(GetType(RalmeVio.FrRpt1500).GetField("aClaimsDataCMS1500", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), RalmeVio.RptCMS1500Data())(0)
                       f.BeginInvoke(New Action(Sub() CType(f, RalmeVio.FrRpt1500).BtClose.PerformClick()))
                       Return True
                   End Function)
        Dim fr As New RalmeVio.FrBill(RalmeVio.FrBill.BillTypeEnum.PAPER)
        fr.Show()
        fr.CmProvider.SelectedIndex = 0
        fr.BtSearch.PerformClick()
        For Each r As DataRowView In CType(fr.GridClaims.DataSource, DataView)
            r.Row("_SELECT") = claim.Id.Equals(r("ID"))
        Next
        fr.BtPrint.PerformClick()
        fr.Close()
        Assert.NotNull(data)
        For Each d In {data.dCurrIllness, data.dFirstDate, data.dUnFrom, data.dUnTo, data.dHospFrom, data.dHospTo, data.dAcuteMan}
            Assert.Equal(#1/1/1900#, d)
        Next

        App.Scalar("UPDATE INSUR SET BILLTYPE='ELECTRONIC' WHERE CODE='I" & tag & "'")
        Dim segs = BillingTests.Export837(idMed, 1)
        Assert.Contains(segs, Function(x) x.StartsWith("CLM*"))
        Assert.DoesNotContain(segs, Function(x) x.StartsWith("DTP*") AndAlso (x.EndsWith("18991230") OrElse x.EndsWith("19000101")))
        ' A PAN that matches a patient refused at an unknown payer keeps that patient and its insurance.
        pat.PAN = tag : pat.PatientInsurances(1).Code = "X" & tag
        Assert.False(api.AddPatientGetPAN(pat))
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT2 P JOIN INSURDETAILS D ON D.IDPATIENT=P.ID WHERE D.IDNO='M" & tag & "'")))
    End Sub

End Class
