' Drives the billing program's claim, payment and adjustment windows through xUnit facts, each of
' which seeds its own rows with SQL, works a form as a user would and then checks the database or
' the form's grid. SeedClaim and SeedPrimaryInsurance build a patient, provider, claim and
' optional payer with ids from the program's own key source, and FillNulls gives each seeded row
' the empty values the program writes. Every seeding helper records a delete condition in the
' instance's seeded list, and Dispose runs those deletes after each fact. Claim windows are built,
' shown and pumped with Application.DoEvents before any control is set, and saved by clicking
' their buttons.
Imports RalmeVio
Imports Xunit

''' <summary>Claims, payments and adjustments, rapid bulk posting, transactions.</summary>
Public Class ClaimTests : Implements IDisposable

    ''' <summary>
    ''' Each entry is a table name followed by a where clause; Dispose prefixes it with "delete
    ''' from". Because xUnit builds a new instance for every fact, the list only ever holds that
    ''' fact's rows.
    ''' </summary>
    Private ReadOnly seeded As New List(Of String)

    ''' <summary>A provider, a patient and a claim of one 200.00 service line, by the program's own keys.</summary>
    Private Function SeedClaim(ByRef idPatient As Integer) As Integer
        ' The ids are taken before any insert so that the rows can point at each other: PATIENT2
        ' names the provider, and the claim and its service line name the patient.
        App.OpenMain()
        Dim idPhys = RalmeVio.Main.PK.GetNewId(), idClaim = RalmeVio.Main.PK.GetNewId(), idTr = RalmeVio.Main.PK.GetNewId()
        idPatient = RalmeVio.Main.PK.GetNewId()
        ' Codes and names are built from the new id so that repeated runs never collide on them;
        ' PATIENT1's PAN of "P" plus the id is what the select-patient search types later.
        App.Scalar("insert into PHYS (ID, CODE, LASTNAME, FIRSTNAME, PROVIDER) values (" & idPhys & ", 'C" & idPhys & "', 'Prov" & idPhys & "', 'Ann', 1)")
        App.Scalar("insert into PATIENT1 (ID, LASTNAME, FIRSTNAME, PAN) values (" & idPatient & ", 'Clm" & idPatient & "', 'Bob', 'P" & idPatient & "')")
        App.Scalar("insert into PATIENT2 (ID, IDPHYSPROV, ADDRESS1, CITY, ZIPCODE, SEX, DOB, IDSTATE) values (" & idPatient & ", " & idPhys &
                   ", '1 Main St', 'Town', '90210', 'M', '1970-05-01', (select min(ID) from STATES))")
        ' The claim starts at 200 charged and 200 owed with STATSHOW 1, the figures the payment
        ' facts subtract from.
        App.Scalar("insert into CLAIMS (ID, IDPATIENT, IDRENDPROV, TOTALCHARG, BALANCE, FILEDATE, STATSHOW) values (" &
                   idClaim & ", " & idPatient & ", " & idPhys & ", 200, 200, curdate(), 1)")
        App.Scalar("insert into TRANSACT (ID, IDCLAIMS, IDPATIENT, SERVFROM, SERVTO, UNITSCHARG, UNITSDAYS) values (" &
                   idTr & ", " & idClaim & ", " & idPatient & ", curdate(), curdate(), 200, 1)")
        ' Each insert names only a few columns; FillNulls then sets the rest to the program's
        ' empty values, so the windows read no nulls.
        For Each t In {"PHYS", "PATIENT1", "PATIENT2", "CLAIMS", "TRANSACT"}
            FillNulls(t)
        Next
        ' PAYNADJ is registered by patient as well, so payments and adjustments that a fact posts
        ' through a form are also removed.
        seeded.AddRange({"PHYS where ID=" & idPhys, "PATIENT1 where ID=" & idPatient, "PATIENT2 where ID=" & idPatient,
                         "CLAIMS where IDPATIENT=" & idPatient, "TRANSACT where IDPATIENT=" & idPatient, "PAYNADJ where IDPATIENT=" & idPatient})
        Return idClaim
    End Function

    ''' <summary>A payer billed first on the claim (its primary insurance detail).</summary>
    Private Function SeedPrimaryInsurance(ByVal idClaim As Integer, ByVal idPatient As Integer, ByRef idInsur As Integer) As Integer
        ' The insurer's CODE is "B" plus its id, which OpenBulkPosting relies on to find this
        ' payer in its drop-down.
        idInsur = RalmeVio.Main.PK.GetNewId()
        Dim idDet = RalmeVio.Main.PK.GetNewId()
        App.Scalar("insert into INSUR (ID, CODE, NAME) values (" & idInsur & ", 'B" & idInsur & "', 'Payer " & idInsur & "')")
        App.Scalar("insert into INSURDETAILS (ID, IDPATIENT, IDINSUR, ISACTIVE, INSTYPE) values (" & idDet & ", " & idPatient & ", " & idInsur & ", 1, 'Primary')")
        FillNulls("INSUR")
        FillNulls("INSURDETAILS")
        ' The same detail id goes into IDINSURDET and IDINSURPRI, so the claim names this detail
        ' both as its insurance and as its primary.
        App.Scalar("update CLAIMS set IDINSUR=" & idInsur & ", IDINSURDET=" & idDet & ", IDINSURPRI=" & idDet & " where ID=" & idClaim)
        seeded.AddRange({"INSUR where ID=" & idInsur, "INSURDETAILS where ID=" & idDet})
        Return idDet
    End Function

    ''' <summary>The demo user may hold 30 claims (DataManager.IsDemoClaimsReached): each test takes its rows away.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The deletes run in the order the rows were seeded; no transaction wraps them.
        For Each t In seeded
            App.Scalar("delete from " & t)
        Next
    End Sub

    ''' <summary>The empty values the program's own inserts write: 0, blank and its empty date.</summary>
    Private Shared Sub FillNulls(ByVal table As String)
        ' Builds one SET clause for every column but ID, each as col=ifnull(col, default): the
        ' tripled quotes become '' for text types and '1900-01-01' for date types in the generated
        ' SQL, and every other type gets 0. The table name is matched in lower case against
        ' information_schema of the current database.
        Dim sets = CStr(App.Scalar("select group_concat(concat(column_name, '=ifnull(', column_name, ',', " &
            "case when data_type in ('char','varchar','text','longtext','mediumtext') then '''''' when data_type in ('date','datetime') then '''1900-01-01''' else '0' end, ')')) " &
            "from information_schema.columns where table_schema=database() and table_name='" & table.ToLower() & "' and column_name<>'ID'"))
        App.Scalar("update " & table & " set " & sets)
    End Sub

    ''' <summary>
    ''' Writes a payment, adjustment or billing row straight into PAYNADJ without any window, so the
    ''' claim's balance only changes once UpdateClaimBalances is called. The amount is formatted
    ''' with the invariant culture so the SQL always gets a dot as decimal separator.
    ''' </summary>
    Private Shared Sub PostPayNAdj(ByVal idClaim As Integer, ByVal idPatient As Integer, ByVal type As Integer, ByVal amount As Decimal)
        App.Scalar("insert into PAYNADJ (ID, IDPATIENT, IDCLAIMS, AMOUNT, PNBDATE, PNBTYPE) values (" & RalmeVio.Main.PK.GetNewId() & ", " &
                   idPatient & ", " & idClaim & ", " & amount.ToString(Globalization.CultureInfo.InvariantCulture) & ", curdate(), " & type & ")")
    End Sub

    ''' <summary>
    ''' Reads the ID column of every row in the grid's view, in view order; it needs the grid to be
    ''' bound to a DataView.
    ''' </summary>
    Private Shared Function Ids(ByVal grid As DataGrid) As List(Of Integer)
        Return CType(grid.DataSource, DataView).Cast(Of DataRowView)().Select(Function(r) CInt(r("ID"))).ToList()
    End Function

    ''' <summary>
    ''' The claims list is reached through its menu item, as a user does, and its Find must return
    ''' the seeded claim.
    ''' </summary>
    <Fact>
    Public Sub ClaimsMenuListsTheClaim()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        App.ClearAnswers()
        App.ClickMenu(Menu.Mn_Claim)
        Dim f = App.OpenForm(Of FrClaims)()
        Try
            f.BtFind.PerformClick()
            Assert.Contains(idClaim, Ids(f.Grid1))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new claim in the claim window with one 80.00 procedure and checks the saved charge,
    ''' balance and line, then reopens the claim.
    ''' </summary>
    <Fact>
    Public Sub NewClaimWithAServiceLineIsSavedWithTheProcedureFee()
        Dim idPatient, idInsur As Integer
        ' SeedClaim runs first and fills idPatient, which is then passed to SeedPrimaryInsurance
        ' in the same statement.
        Dim idOld = SeedPrimaryInsurance(SeedClaim(idPatient), idPatient, idInsur)
        ' A primary no longer in force is not offered on a new claim.
        App.Scalar("update INSURDETAILS set ISACTIVE=0 where ID=" & idOld)
        Dim idProc = RalmeVio.Main.PK.GetNewId()
        ' An 80.00 procedure priced in dollars for one unit; the procedure list is reloaded just
        ' after so the new window offers it.
        App.Scalar("insert into PROCCODE (ID, CODE, NAME, DOLLARS, ISDOLLARS, UNIT) values (" & idProc & ", 'T" & idProc & "', 'Visit', 80, 1, 1)")
        FillNulls("PROCCODE")
        seeded.Add("PROCCODE where ID=" & idProc)
        RalmeVio.Main.DM.LoadalProcCode(Nothing, -1, True)
        App.ClearAnswers()
        ' A first argument of 0 opens the window on a new claim for the patient.
        Dim f As New FrClaimEdit(0, idPatient, True, 0)
        f.Show()
        Application.DoEvents()
        Try
            f.CmInsurancePri.Value = idOld
            ' Setting the inactive primary is expected to leave the combo at 0.
            Assert.Equal(0, f.CmInsurancePri.Value)
            f.CmDiagnosA.Value = CInt(App.Scalar("select min(ID) from DIAGNOS where VER=10 and not ISINACTIVE"))
            f.CmProvider.Value = CInt(App.Scalar("select IDPHYSPROV from PATIENT2 where ID=" & idPatient))
            ' A visit's auto-code line on an ICD-10 claim takes its diagnoses from boxes A to L.
            Dim t As New DataTable : t.Columns.Add("IDDIAGNOS", GetType(Integer)) : t.Rows.Add(1)
            ' A row whose IDDIAGNOS is 1 must yield box A's diagnosis as the line's first
            ' diagnosis.
            Assert.Equal(f.CmDiagnosA.Value, f.GetOneLineAutoCode(t.DefaultView(0), Today, Today).IdDiagnos1)
            Dim line = CType(f.FlowLayoutPanelServices.Controls(0), CtlServiceLine)
            line.TxDateFrom.Value = Today
            line.TxDateTo.Value = Today
            line.CmServPlace.Value = CInt(App.Scalar("select min(ID) from SERVPL"))
            line.CmProcCode.Value = idProc
            ' A diagnosis after an empty box is refused.
            f.CmDiagnosC.Value = CInt(App.Scalar("select max(ID) from DIAGNOS where VER=10 and not ISINACTIVE"))
            ' This save, with box C filled and box B empty, is expected to be refused: the count
            ' stays at 1, the seeded claim alone.
            f.BtSave.PerformClick()
            Assert.Equal(1L, CLng(App.Scalar("select count(*) from CLAIMS where IDPATIENT=" & idPatient)))
            f.CmDiagnosC.Value = 0
            f.BtSave.PerformClick()
            Application.DoEvents()
        Finally
            f.Dispose()
        End Try
        ' The new claim has a higher id than the seeded one, so max(ID) picks it out.
        Dim idClaim = CInt(App.Scalar("select max(ID) from CLAIMS where IDPATIENT=" & idPatient))
        ' Charge and balance both equal the procedure's 80.00 and not the seeded 200, which shows
        ' they come from the new line alone.
        Assert.Equal(80D, CDec(App.Scalar("select TOTALCHARG from CLAIMS where ID=" & idClaim)))
        Assert.Equal(80D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
        Assert.Equal(80D, CDec(App.Scalar("select UNITSCHARG from TRANSACT where IDPROCCODE=" & idProc & " and IDCLAIMS=" & idClaim)))
        ' The reopened window is built but never shown, so these checks read only what its
        ' constructor loads.
        Dim reopened As New FrClaimEdit(idClaim, idPatient, True, 0)
        Try
            Assert.Equal(idProc, CType(reopened.FlowLayoutPanelServices.Controls(0), CtlServiceLine).CmProcCode.Value)
            Assert.NotEqual(0, reopened.CmDiagnosA.Value)
        Finally
            reopened.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' With no diagnosis box filled, Save must show a "No Diagnosis" message and add no claim; the
    ''' count is taken before the window opens to compare.
    ''' </summary>
    <Fact>
    Public Sub NewClaimWithoutDiagnosisIsRefused()
        Dim idPatient As Integer
        SeedClaim(idPatient)
        App.ClearAnswers()
        Dim before = CLng(App.Scalar("select count(*) from CLAIMS where IDPATIENT=" & idPatient))
        Dim f As New FrClaimEdit(0, idPatient, True, 0)
        f.Show()
        Application.DoEvents()
        Try
            f.BtSave.PerformClick()
            Application.DoEvents()
        Finally
            f.Dispose()
        End Try
        Assert.Contains(App.Messages, Function(m) m.Contains("No Diagnosis"))
        Assert.Equal(before, CLng(App.Scalar("select count(*) from CLAIMS where IDPATIENT=" & idPatient)))
    End Sub

    ''' <summary>
    ''' Diagnosis and provider are filled but no procedure is chosen, so the refusal names an empty
    ''' Procedure and only the seeded claim remains.
    ''' </summary>
    <Fact>
    Public Sub NewClaimWithoutServiceLineIsRefused()
        Dim idPatient As Integer
        SeedClaim(idPatient)
        App.ClearAnswers()
        Dim f As New FrClaimEdit(0, idPatient, True, 0)
        f.Show()
        Application.DoEvents()
        Try
            f.CmDiagnosA.Value = CInt(App.Scalar("select min(ID) from DIAGNOS where VER=10 and not ISINACTIVE"))
            f.CmProvider.Value = CInt(App.Scalar("select IDPHYSPROV from PATIENT2 where ID=" & idPatient))
            f.BtSave.PerformClick()
            Application.DoEvents()
        Finally
            f.Dispose()
        End Try
        Assert.Contains(App.Messages, Function(m) m.Contains("empty") AndAlso m.Contains("Procedure"))
        Assert.Equal(1L, CLng(App.Scalar("select count(*) from CLAIMS where IDPATIENT=" & idPatient)))
    End Sub

    ''' <summary>
    ''' Saves a new two-line claim through the window's Print at an office facility, checks its
    ''' CMS-1500 text and that it is not marked for rebilling, then marks it by editing its
    ''' diagnoses twice.
    ''' </summary>
    <Fact>
    Public Sub NewClaimWithoutHospitalDatesSavesUnwarnedAndUnmarkedPrintsNoEmptyDatesAndAnEditIsMarked()
        BillingTests.OpenMainOnLetter()
        ' Five upper-case hex characters tag this run's rows; the printed text is then searched
        ' for "PAT" plus this tag.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim seed = BillingTests.AddClaim(0, tag, "99213", 60D)
        Dim idPatient = CInt(App.Scalar("select IDPATIENT from CLAIMS where ID=" & seed))
        Dim idFac = CInt(App.Scalar("select IDFACILITY from CLAIMS where ID=" & seed))
        ' Response events are cleaned up by patient, since the edits below may record some for the
        ' new claim.
        seeded.AddRange({"CLAIMS where IDPATIENT=" & idPatient, "TRANSACT where IDPATIENT=" & idPatient, "CLAIMRESPONSEEVENTS where IDPATIENT=" & idPatient})
        App.Scalar("update INSURDETAILS set INSTYPE='Primary' where IDPATIENT=" & idPatient)
        ' An office facility: a hospitalization date would be warned of.
        Dim office = CInt(App.Scalar("select min(ID) from SERVPL where CODE='11'"))
        App.Scalar("update FACILITY set IDSERVPL=" & office & " where ID=" & idFac)
        RalmeVio.Main.DM.LoadalProcCode(Nothing, -1, True)
        App.ClearAnswers()
        Dim f As New FrClaimEdit(0, idPatient, True, 0)
        f.Show()
        Application.DoEvents()
        Try
            f.CmDiagnosA.Value = CInt(App.Scalar("select min(ID) from DIAGNOS where VER=10 and not ISINACTIVE"))
            f.CmFacility.Value = idFac
            ' Add puts a second service line on the window; the loop fills every line, giving the
            ' two TRANSACT rows checked after the save.
            f.BtAdd.PerformClick()
            For Each line In f.FlowLayoutPanelServices.Controls.OfType(Of CtlServiceLine)()
                line.TxDateFrom.Value = Today
                line.TxDateTo.Value = Today
                line.CmServPlace.Value = office
                line.CmProcCode.Value = CInt(App.Scalar("select ID from PROCCODE where CODE='99213' order by ID desc limit 1"))
            Next
            ' When the print-options form appears, the handler ticks the CMS-1500 and primary
            ' options and queues the Print click with BeginInvoke, so it runs after the handler
            ' has returned True; any other form gets False.
            App.OnForm(Function(d)
                           Dim p = TryCast(d, FrClaimPrt)
                           If p Is Nothing Then Return False
                           p.ChIsHCFA1500.Checked = True
                           p.RbCMS_Pri.Checked = True
                           p.BeginInvoke(New Action(Sub() p.BtPrint.PerformClick()))
                           Return True
                       End Function)
            BillingTests.PrintThe1500Preview()
            ' The claim window's Print saves the new claim first, then prints its CMS-1500.
            Dim pdf = BillingTests.PrintToPdf(Sub() f.BtPrint.PerformClick(), "PAT" & tag)
            ' No message at all may have been shown, neither the hospitalization warning nor any
            ' refusal.
            Assert.Equal("", String.Join("|", App.Messages))
            Assert.Contains("PAT" & tag, pdf)
            ' These two checks keep the text of empty date fields and the last-seen label off the
            ' printed form.
            Assert.DoesNotContain("12 30 99", pdf)
            Assert.DoesNotContain("LAST SEEN", pdf)
        Finally
            f.Dispose()
        End Try
        Dim idClaim = CInt(App.Scalar("select max(ID) from CLAIMS where IDPATIENT=" & idPatient))
        Assert.Equal(2L, CLng(App.Scalar("select count(*) from TRANSACT where IDCLAIMS=" & idClaim)))
        Assert.Equal(idFac, CInt(App.Scalar("select IDFACILITY from CLAIMS where ID=" & idClaim)))
        ' A claim that has just been created and printed must not be flagged for rebilling and
        ' must have no response events.
        Assert.False(ClaimRebillWorkflow.IsClaimNeedsRebilled(idClaim))
        Assert.Equal(0L, CLng(App.Scalar("select count(*) from CLAIMRESPONSEEVENTS where IDCLAIMINTERNAL=" & idClaim)))

        ' An edited claim whose diagnoses change is marked for rebilling, each time it is edited.
        Dim diag = CInt(App.Scalar("select max(ID) from DIAGNOS where VER=10 and not ISINACTIVE"))
        ' Each action changes one more diagnosis box; the claim is reopened, changed and saved for
        ' each, and after each save it must be flagged.
        For Each change As Action(Of FrClaimEdit) In {Sub(e As FrClaimEdit) e.CmDiagnosB.Value = diag, Sub(e As FrClaimEdit) e.CmDiagnosC.Value = diag}
            Dim edit As New FrClaimEdit(idClaim, idPatient, True, 0)
            edit.Show()
            Application.DoEvents()
            Try
                change(edit)
                edit.BtSave.PerformClick()
                Application.DoEvents()
            Finally
                edit.Dispose()
            End Try
            Assert.True(ClaimRebillWorkflow.IsClaimNeedsRebilled(idClaim))
        Next
        ' Every response event row written along the way must have an ID.
        Assert.Equal(0L, CLng(App.Scalar("select count(*) from CLAIMRESPONSEEVENTS where ID is null")))
    End Sub

    ''' <summary>
    ''' A facility whose place of service has ISHSPDTMND set must make Save ask for hospitalized
    ''' dates, naming the place of service.
    ''' </summary>
    <Fact>
    Public Sub AClaimAtAFacilityWhosePlaceOfServiceDemandsHospitalDatesIsAskedForThemOnSave()
        Dim idPatient As Integer
        Dim idClaim = SeedWindowClaim(idPatient)
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        ' The place-of-service code is "H" plus the first character of the tag, so each run's row
        ' stays distinct by name.
        Dim idServPl = BillingTests.AddRow("SERVPL", "CODE", "H" & tag.Substring(0, 1), "NAME", "Ward " & tag, "ISHSPDTMND", 1)
        seeded.Add("SERVPL where ID=" & idServPl)
        App.Scalar("update FACILITY set IDSERVPL=" & idServPl & " where ID=(select IDFACILITY from CLAIMS where ID=" & idClaim & ")")
        SaveInClaimWindow(idClaim, idPatient)
        Assert.Equal("Facility's Type of Service is Ward " & tag & ", please enter Hospitalized dates", String.Join("|", App.Messages))
    End Sub

    ''' <summary>Types into a claim window's date box and leaves it, as a user does: blanks clear it.</summary>
    Friend Shared Sub TypeDate(ByVal box As bsMask.bsDateTextBox, ByVal text As String)
        box.Text = text
        ' OnValidating is protected, so it is invoked by reflection; it raises the box's
        ' Validating event, running the same checks as when a user leaves the box.
        GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New ComponentModel.CancelEventArgs()})
    End Sub

    ''' <summary>A claim of BillingTests.AddClaim with what the claim window asks for: a file date, an ICD-10 diagnosis, a place of service, a primary.</summary>
    Private Function SeedWindowClaim(ByRef idPatient As Integer) As Integer
        ' The claim comes from BillingTests.AddClaim with a 60.00 line of procedure 99213; only
        ' its claim and service-line rows are registered here for deletion.
        App.OpenMain()
        Dim idClaim = BillingTests.AddClaim(0, Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper(), "99213", 60D)
        idPatient = CInt(App.Scalar("select IDPATIENT from CLAIMS where ID=" & idClaim))
        seeded.AddRange({"CLAIMS where IDPATIENT=" & idPatient, "TRANSACT where IDPATIENT=" & idPatient})
        ' The window refuses a claim without a file date, an ICD-10 diagnosis, a place of service
        ' or a primary, so each is filled in first.
        App.Scalar("update CLAIMS set FILEDATE=curdate(), IDDIAGNOS1=(select min(ID) from DIAGNOS where VER=10 and not ISINACTIVE) where ID=" & idClaim)
        App.Scalar("update TRANSACT set IDSERVPL=(select min(ID) from SERVPL where CODE='11') where IDCLAIMS=" & idClaim)
        App.Scalar("update INSURDETAILS set INSTYPE='Primary' where IDPATIENT=" & idPatient)
        ' The procedure list and the recorded answers are refreshed last, just before the caller
        ' opens the window.
        RalmeVio.Main.DM.LoadalProcCode(Nothing, -1, True)
        App.ClearAnswers()
        Return idClaim
    End Function

    ''' <summary>Opens the claim in its window, does there what edit does, and saves it, as a user does.</summary>
    Private Shared Sub SaveInClaimWindow(ByVal idClaim As Integer, ByVal idPatient As Integer, Optional ByVal edit As Action(Of FrClaimEdit) = Nothing)
        ' The window is shown and pumped before edit runs so its load code has filled the
        ' controls; after Save there is no pump, so only what the click does at once is kept.
        Dim f As New FrClaimEdit(idClaim, idPatient, True, 0)
        f.Show()
        Application.DoEvents()
        Try
            If edit IsNot Nothing Then edit(f)
            f.BtSave.PerformClick()
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ClearedHospitalizationDatesAtAnOfficeFacilitySaveWithNoMessage()
        Dim idPatient As Integer
        Dim idClaim = SeedWindowClaim(idPatient)
        ' The claim starts with both hospitalization dates filled at an office facility.
        App.Scalar("update CLAIMS set HOSPFROM='2026-12-08', HOSPTO='2026-12-12' where ID=" & idClaim)
        App.Scalar("update FACILITY set IDSERVPL=(select min(ID) from SERVPL where CODE='11') where ID=(select IDFACILITY from CLAIMS where ID=" & idClaim & ")")
        SaveInClaimWindow(idClaim, idPatient, Sub(f)
                                                  ' Typing the mask's blanks into each box clears it,
                                                  ' so the save must store no date after 1900 and show
                                                  ' no message.
                                                  TypeDate(f.TxHospFrom, "  /  /    ")
                                                  TypeDate(f.TxHospTo, "  /  /    ")
                                              End Sub)
        Assert.Equal("", String.Join("|", App.Messages))
        Assert.Equal(0L, CLng(App.Scalar("select count(*) from CLAIMS where year(HOSPFROM) > 1900 and ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub ALastSeenDateTypedThenClearedSavesAClaimWithNoFacility()
        Dim idPatient As Integer
        Dim idClaim = SeedWindowClaim(idPatient)
        ' A claim with no facility and a known Box 19 text, so the check below shows the save went
        ' through.
        App.Scalar("update CLAIMS set IDFACILITY=0, BOX19='before' where ID=" & idClaim)
        SaveInClaimWindow(idClaim, idPatient, Sub(f)
                                                  ' A date is typed and then cleared in the last-seen
                                                  ' box; the save must still store the new Box 19
                                                  ' text.
                                                  TypeDate(f.TxLastSeen, "12/01/2026")
                                                  TypeDate(f.TxLastSeen, "  /  /    ")
                                                  f.TxBox19.Text = "after"
                                              End Sub)
        Assert.Equal("after", CStr(App.Scalar("select trim(BOX19) from CLAIMS where ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub NewUB04ClaimFromTheClaimsListIsSavedWithItsServiceLine()
        Dim idPatient As Integer
        SeedClaim(idPatient)
        Dim idFac = RalmeVio.Main.PK.GetNewId(), idRev = RalmeVio.Main.PK.GetNewId()
        ' The facility code is "F" plus the id's last four digits, which keeps the code short.
        App.Scalar("insert into FACILITY (ID, CODE, FACILITY) values (" & idFac & ", 'F" & idFac Mod 10000 & "', 'Clinic " & idFac & "')")
        App.Scalar("insert into UBREVS (ID, CODE, NAME, SCUT, ISDAYS) values (" & idRev & ", '0450', 'Emergency room', '', 0)")
        FillNulls("FACILITY")
        FillNulls("UBREVS")
        seeded.AddRange({"FACILITY where ID=" & idFac, "UBREVS where ID=" & idRev})
        App.ClearAnswers()
        ' When the select-patient form opens, the handler searches for the seeded patient's PAN
        ' and clicks New UB-04, which leads to the UB-04 window opened below.
        App.OnForm(Function(d)
                       Dim sp = TryCast(d, FrSelectPatient)
                       If sp Is Nothing Then Return False
                       sp.TxSearch.Text = "P" & idPatient
                       sp.BtFind.PerformClick()
                       sp.BtNewUB04.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Claim)
        Dim list = App.OpenForm(Of FrClaims)()
        list.BtAdd.PerformClick()
        Dim f = App.OpenForm(Of FrClaimUB04Edit)()
        Try
            f.CmFacility.Value = idFac
            f.CmRenderingProv.Value = CInt(App.Scalar("select IDPHYSPROV from PATIENT2 where ID=" & idPatient))
            ' The procedure-line form gets today's date, the new revenue code and 350.00, and
            ' saves itself; the handler is registered before the Add click that opens it.
            App.OnForm(Function(d)
                           Dim line = TryCast(d, FrUB04ProcEdit)
                           If line Is Nothing Then Return False
                           line.TxTransDate.Value = Today
                           line.CmUBRev.Value = idRev
                           line.TxDollars.Value = 350D
                           line.BtSave.PerformClick()
                           Return True
                       End Function)
            f.TabUB04.SelectedTab = f.TbProcedures
            f.BtAddProcLine.PerformClick()
            f.BtSave.PerformClick()
            Application.DoEvents()
        Finally
            f.Dispose()
            list.Close()
        End Try
        ' The only UB-04 claim of this patient is the new one, since the seeded claim is not
        ' flagged ISUB04.
        Dim idClaim = CInt(App.Scalar("select ID from CLAIMS where ISUB04 and IDPATIENT=" & idPatient))
        Assert.Equal(350D, CDec(App.Scalar("select TOTALCHARG from CLAIMS where ID=" & idClaim)))
        Assert.Equal(350D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
        Assert.Equal(idFac, CInt(App.Scalar("select IDFACILITY from CLAIMS where ID=" & idClaim)))
        Assert.Equal(350D, CDec(App.Scalar("select UNITSCHARG from TRANSACT where ISUB04 and IDUBREV=" & idRev & " and IDCLAIMS=" & idClaim)))
    End Sub

    <Fact>
    Public Sub ARepeatedUB04ClaimsLineMovedToAShorterMonthTakesItsLastDay()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        ' The seeded claim and its line are flagged UB-04 and the line is placed on the 31st of a
        ' month.
        App.Scalar("update CLAIMS set ISUB04=1 where ID=" & idClaim)
        App.Scalar("update TRANSACT set ISUB04=1, SERVFROM='2026-10-31', SERVTO='2026-10-31' where IDCLAIMS=" & idClaim)
        App.ClearAnswers()
        ' As the claims list's Repeat opens the copy of a UB-04 claim.
        Dim f As New FrClaimUB04Edit(idClaim, idPatient, True)
        ' The flag is set before Show, so the window loads as the copy of a repeated claim.
        f.IsRepeatedClaim = True
        f.Show()
        Application.DoEvents()
        Try
            f.TabUB04.SelectedTab = f.TbProcedures
            f.CmbMonths.SelectedItem = "2"
            f.BtChangeMonth.PerformClick()
            ' Month "2" has fewer days than 31, so the line must move to February's last day, the
            ' 28th in a non-leap year.
            Assert.Equal(New Date(2026, 2, 28), CDate(CType(f.GridTransact.DataSource, DataView)(0)("SERVFROM")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PaymentAndAdjustmentLowerTheBalanceAndAZeroBalanceHidesTheClaim()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        ' Posted directly: 200 charged, a 120 payment and a 30 adjustment leave 50; the 200
        ' billing row does not change the balance. A further 50 payment brings it to 0, and the
        ' zero balance sets STATSHOW to 0.
        PostPayNAdj(idClaim, idPatient, RalmeVio.Main.CN_PAYMENT_1, 120D)
        PostPayNAdj(idClaim, idPatient, RalmeVio.Main.CN_ADJUSTMENTS_3, 30D)
        PostPayNAdj(idClaim, idPatient, RalmeVio.Main.CN_BILLED_2, 200D)
        RalmeVio.Main.DM.UpdateClaimBalances(idClaim, idPatient)
        Assert.Equal(50D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
        Assert.Equal(1, CInt(App.Scalar("select STATSHOW from CLAIMS where ID=" & idClaim)))
        PostPayNAdj(idClaim, idPatient, RalmeVio.Main.CN_PAYMENT_1, 50D)
        RalmeVio.Main.DM.UpdateClaimBalances(idClaim, idPatient)
        Assert.Equal(0D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
        Assert.Equal(0, CInt(App.Scalar("select STATSHOW from CLAIMS where ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub PayAndAdjFindListsThePatientWithABalance()
        Dim idPatient As Integer
        SeedClaim(idPatient)
        App.ClearAnswers()
        App.ClickMenu(Menu.Mn_Pay)
        Dim f = App.OpenForm(Of FrPayAdjustments)()
        Try
            f.BtFind.PerformClick()
            Assert.Contains(idPatient, Ids(f.Grid1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PatientPaymentAndAdjustmentPostedOnTheFormLowerTheClaimBalance()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        App.ClearAnswers()
        App.ClickMenu(Menu.Mn_Pay)
        Dim search = App.OpenForm(Of FrPayAdjustments)()
        search.BtFind.PerformClick()
        ' The grid's current row is moved to the seeded patient before Open, so the payment window
        ' opens on that patient.
        search.Grid1.CurrentRowIndex = Ids(search.Grid1).IndexOf(idPatient)
        search.BtOpen.PerformClick()
        Dim f = App.OpenForm(Of FrPatPaynAdj)()
        Try
            ' A zero adjustment must be refused with a message, so only the 120 payment and the 30
            ' adjustment are saved: 200 - 120 - 30 = 50.
            Post(f, RalmeVio.Main.CN_ADJUSTMENTS_3, 0D)
            Assert.Contains(App.Messages, Function(m) m.Contains("adjustment of ZERO"))
            Post(f, RalmeVio.Main.CN_PAYMENT_1, 120D)
            Post(f, RalmeVio.Main.CN_ADJUSTMENTS_3, 30D)
        Finally
            f.Close()
            search.Close()
        End Try
        Assert.Equal(2L, CLng(App.Scalar("select count(*) from PAYNADJ where IDCLAIMS=" & idClaim)))
        Assert.Equal(50D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub BatchDeductiblePaymentFromTheCreditLowersTheCredit()
        Dim idPatient As Integer
        SeedClaim(idPatient)
        Dim idCredit = RalmeVio.Main.PK.GetNewId()
        ' A 40.00 credit of the patient, fully unused.
        App.Scalar("insert into COPAY (ID, IDPATIENT, AMOUNT, BALANCE, DATE) values (" & idCredit & ", " & idPatient & ", 40, 40, curdate())")
        FillNulls("COPAY")
        seeded.Add("COPAY where ID=" & idCredit)
        App.ClearAnswers()
        Dim f As New FrPaynAdjBatch(idPatient)
        f.Show()
        Application.DoEvents()
        Try
            ' A deductible payment from the patient drawn on the credit must record the credit on
            ' the PAYNADJ row and bring its balance from 40 to 0.
            f.CmTransaction.Value = RalmeVio.Main.CN_DEDUCTIBLE_PAYMENT_9
            f.CmPayer.Value = RalmeVio.Main.CN_PATIENT_3
            f.CmCoPay.Value = idCredit
            f.BtSave.PerformClick()
        Finally
            f.Dispose()
        End Try
        Assert.Equal(idCredit, CInt(App.Scalar("select IDCOPAY from PAYNADJ where IDPATIENT=" & idPatient)))
        Assert.Equal(0D, CDec(App.Scalar("select BALANCE from COPAY where ID=" & idCredit)))
    End Sub

    <Fact>
    Public Sub InsurancePaymentMarksTheClaimPrimaryPaidAndOnlyAFullSettlementMarksItPaid()
        Dim idPatient, idInsur As Integer
        Dim idClaim = SeedClaim(idPatient)
        SeedPrimaryInsurance(idClaim, idPatient, idInsur)
        App.ClearAnswers()
        Dim f As New FrPatPaynAdj(idClaim, idPatient)
        f.Show()
        Application.DoEvents()
        Try
            ' A payment above the amount due is refused before anything is saved.
            f.BtAdd.PerformClick()
            f.CmTransaction.Value = RalmeVio.Main.CN_PAYMENT_1
            f.CmPayer.Value = RalmeVio.Main.CN_PRIMARY_1
            f.TxAmount.Value = 120D
            f.TxAmountDue.Value = 100D
            f.BtSaveAdj.PerformClick()
            Assert.Contains(App.Messages, Function(m) m.Contains("Payment amount exceeds remaining balance"))
            Assert.Equal(0L, CLng(App.Scalar("select count(*) from PAYNADJ where IDCLAIMS=" & idClaim)))
            f.BtClose.PerformClick()
            Post(f, RalmeVio.Main.CN_PAYMENT_1, 120D, RalmeVio.Main.CN_PRIMARY_1)
            ' After a 120 primary payment the claim is primary-paid but not paid, still shown,
            ' with 80.00 left; the 80 adjustment then brings it to 0.00, paid and hidden.
            Assert.Equal("1 0 1 80.00", CStr(App.Scalar("select concat_ws(' ', ISPRIPAID, PAID, STATSHOW, BALANCE) from CLAIMS where ID=" & idClaim)))
            Post(f, RalmeVio.Main.CN_ADJUSTMENTS_3, 80D, RalmeVio.Main.CN_PRIMARY_1)
        Finally
            f.Dispose()
        End Try
        Assert.Equal("1 1 0 0.00", CStr(App.Scalar("select concat_ws(' ', ISPRIADJ, PAID, STATSHOW, BALANCE) from CLAIMS where ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub AnInsurerNotOnTheClaimIsRefusedAndARefundRaisesTheBalance()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        App.ClearAnswers()
        Dim f As New FrPatPaynAdj(idClaim, idPatient)
        f.Show()
        Application.DoEvents()
        Try
            Post(f, RalmeVio.Main.CN_PAYMENT_1, 120D)
            Post(f, RalmeVio.Main.CN_PAYMENT_1, 50D, RalmeVio.Main.CN_PRIMARY_1)
            Assert.Contains(App.Messages, Function(m) m.Contains("Payer Selected Is Not Found"))
            Post(f, RalmeVio.Main.CN_REFUND_4, 20D)
        Finally
            f.Dispose()
        End Try
        ' The 20 refund is stored as -20 and adds back to the balance: 200 - 120 + 20 = 100, with
        ' two PAYNADJ rows, the refused payment not among them.
        Assert.Equal(-20D, CDec(App.Scalar("select AMOUNT from PAYNADJ where REFUND and IDCLAIMS=" & idClaim)))
        Assert.Equal(2L, CLng(App.Scalar("select count(*) from PAYNADJ where IDCLAIMS=" & idClaim)))
        Assert.Equal(100D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
    End Sub

    ''' <summary>
    ''' A payer of -1 means the patient. Each call starts a new entry with Add, fills it and saves,
    ''' then pumps messages so any dialog or refresh completes.
    ''' </summary>
    Private Shared Sub Post(ByVal f As FrPatPaynAdj, ByVal type As Integer, ByVal amount As Decimal, Optional ByVal payer As Integer = -1)
        f.BtAdd.PerformClick()
        f.CmTransaction.Value = type
        f.CmPayer.Value = If(payer = -1, RalmeVio.Main.CN_PATIENT_3, payer)
        f.TxAmount.Value = amount
        f.BtSave.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The bulk posting form builds its controls as private fields.</summary>
    Private Shared Function Field(Of T)(ByVal f As Form, ByVal name As String) As T
        ' Reads a private instance field by its name; a name that does not exist makes GetField
        ' return Nothing and the read throws.
        Return CType(f.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), T)
    End Function

    ''' <summary>Rapid bulk posting from the menu, on this payer's open claims.</summary>
    Private Shared Function OpenBulkPosting(ByVal idInsur As Integer) As FrRapidBulkPosting
        App.ClickMenu(Menu.Mn_BulkPosting)
        Dim f = App.OpenForm(Of FrRapidBulkPosting)()
        Dim payer = Field(Of ComboBox)(f, "cmbPayer")
        ' The payer whose item text starts with "B" plus the insurer id is selected; if none
        ' matches, FindIndex gives -1 and no payer is selected.
        payer.SelectedIndex = payer.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().StartsWith("B" & idInsur))
        Return f
    End Function

    ''' <summary>Types the payment into the claim's row, as a user does.</summary>
    Private Shared Function EnterBulkPayment(ByVal f As FrRapidBulkPosting, ByVal idClaim As Integer, ByVal amount As String) As DataGridViewRow
        Dim grid = Field(Of DataGridView)(f, "grid")
        ' Single throws unless the claim appears in exactly one row of the grid.
        Dim row = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(CType(r.DataBoundItem, DataRowView)("IDCLAIM")) = idClaim)
        grid.CurrentCell = row.Cells("PAYMENT")
        ' BeginEdit with True selects the cell's text, so the typed amount replaces it; EndEdit
        ' commits it before the row's other cells are read.
        grid.BeginEdit(True)
        grid.EditingControl.Text = amount
        grid.EndEdit()
        Return row
    End Function

    <Fact>
    Public Sub RapidBulkPostingLeavesTheRestToTheSecondaryAndRefusesAnOverAppliedClaim()
        Dim idPatient, idInsur As Integer
        Dim idClaim = SeedClaim(idPatient)
        SeedPrimaryInsurance(idClaim, idPatient, idInsur)
        Dim idSec = RalmeVio.Main.PK.GetNewId()
        ' A secondary detail on the same insurer is added and put on the claim, so a partial
        ' payment can leave the rest to it.
        App.Scalar("insert into INSURDETAILS (ID, IDPATIENT, IDINSUR, ISACTIVE, INSTYPE) values (" & idSec & ", " & idPatient & ", " & idInsur & ", 1, 'Secondary')")
        FillNulls("INSURDETAILS")
        App.Scalar("update CLAIMS set IDINSURSEC=" & idSec & " where ID=" & idClaim)
        seeded.Add("INSURDETAILS where ID=" & idSec)
        App.ClearAnswers()
        Dim f = OpenBulkPosting(idInsur)
        Try
            ' 120 of 200 with a secondary on file writes nothing off and sends the rest to the
            ' Secondary; 250, above the 200 owed, turns the row to Review.
            Dim row = EnterBulkPayment(f, idClaim, "120")
            Assert.Equal(0D, CDec(row.Cells("ADJUSTMENT").Value))
            Assert.Equal("Secondary", CStr(row.Cells("NEXTSTEP").Value))
            EnterBulkPayment(f, idClaim, "250")
            Assert.Equal("Review", CStr(row.Cells("NEXTSTEP").Value))
            ' Post All must refuse while a row is at Review and save no PAYNADJ row.
            Field(Of Button)(f, "btPostAll").PerformClick()
            Application.DoEvents()
        Finally
            f.Dispose()
        End Try
        Assert.Contains(App.Messages, Function(m) m.Contains("Resolve warning rows"))
        Assert.Equal(0L, CLng(App.Scalar("select count(*) from PAYNADJ where IDCLAIMS=" & idClaim)))
    End Sub

    <Fact>
    Public Sub RapidBulkPostingPostsThePaymentAndWritesOffTheRest()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        Dim idInsur As Integer
        Dim idDet = SeedPrimaryInsurance(idClaim, idPatient, idInsur)
        App.ClearAnswers()
        ' The handler clicks Post Payments in the confirmation dialog; it is called again before
        ' each Post All, so each run finds it registered.
        Dim confirm = Sub() App.OnForm(Function(d)
                                           If d.Text <> "Post Payments?" Then Return False
                                           d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Post Payments").PerformClick()
                                           Return True
                                       End Function)
        Dim f = OpenBulkPosting(idInsur)
        Try
            Dim row = EnterBulkPayment(f, idClaim, "120")
            ' Without a secondary, the 200 - 120 = 80 left is written off as the row's adjustment.
            Assert.Equal(80D, CDec(row.Cells("ADJUSTMENT").Value))
            ' With no write-off type on file and its creation declined, nothing of the run is saved.
            App.Scalar("UPDATE PAYTYPE SET NAME='Write Off Renamed' WHERE NAME='Contractual Write Off'")
            Try
                confirm()
                Field(Of Button)(f, "btPostAll").PerformClick()
                Application.DoEvents()
            Finally
                App.Scalar("UPDATE PAYTYPE SET NAME='Contractual Write Off' WHERE NAME='Write Off Renamed'")
            End Try
            Assert.Contains(App.Messages, Function(m) m.Contains("required before posting adjustments"))
            Assert.Equal(0L, CLng(App.Scalar("select count(*) from PAYNADJ where IDCLAIMS=" & idClaim)))
            ' With the name restored, the second run posts the 120 payment against the primary
            ' detail and the 80 contractual write-off, bringing the balance to 0, marking the
            ' claim paid and hiding it.
            confirm()
            Field(Of Button)(f, "btPostAll").PerformClick()
            Application.DoEvents()
        Finally
            f.Dispose()
        End Try
        Assert.Contains(App.Messages, Function(m) m.Contains("posted successfully"))
        Assert.Equal(120D, CDec(App.Scalar("select AMOUNT from PAYNADJ where PNBTYPE=" & RalmeVio.Main.CN_PAYMENT_1 & " and IDINSURDET=" & idDet & " and IDCLAIMS=" & idClaim)))
        Assert.Equal(80D, CDec(App.Scalar("select AMOUNT from PAYNADJ where PNBTYPE=" & RalmeVio.Main.CN_ADJUSTMENTS_3 & " and IDCLAIMS=" & idClaim &
                                          " and IDPAYTYPE=(select ID from PAYTYPE where NAME='Contractual Write Off')")))
        Assert.Equal(0D, CDec(App.Scalar("select BALANCE from CLAIMS where ID=" & idClaim)))
        Assert.Equal(1, CInt(App.Scalar("select PAID from CLAIMS where ID=" & idClaim)))
        Assert.Equal(0, CInt(App.Scalar("select STATSHOW from CLAIMS where ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub TransactionsListThePatientsClaimsAndOpenItsPayments()
        Dim idPatient As Integer
        Dim idClaim = SeedClaim(idPatient)
        ' A claim with no service lines yet (its dates come back null).
        Dim idEmpty = RalmeVio.Main.PK.GetNewId()
        ' A second claim with no service lines, registered for deletion through SeedClaim's CLAIMS
        ' condition for this patient.
        App.Scalar("insert into CLAIMS (ID, IDPATIENT, TOTALCHARG, BALANCE, FILEDATE, STATSHOW) values (" & idEmpty & ", " & idPatient & ", 0, 0, curdate(), 1)")
        FillNulls("CLAIMS")
        App.ClearAnswers()
        App.ClickMenu(Menu.Mn_Transactions)
        Dim f = App.OpenForm(Of FrTransactionsSelPat)()
        Dim claims As FrTransactionsClaims = Nothing, pay As FrPatPaynAdj = Nothing
        Try
            f.Grid1.CurrentRowIndex = Ids(f.Grid1).IndexOf(idPatient)
            f.BtClaims.PerformClick()
            claims = App.OpenForm(Of FrTransactionsClaims)()
            ' Both claims of the patient are listed, the seeded claim first and the empty one
            ' after it.
            Assert.Equal({idClaim, idEmpty}, Ids(claims.Grid1))
            ' Open acts on the claims grid's current row, the seeded claim, and the payment window
            ' it opens must show that claim in its first row.
            claims.BtOpen.PerformClick()
            pay = App.OpenForm(Of FrPatPaynAdj)()
            Assert.Equal(idClaim, CInt(CType(pay.Grid1.DataSource, DataView)(0)("IDCLAIMS")))
        Finally
            ' The forms are closed in the reverse of their opening, each only if it was reached
            ' before a failure.
            If pay IsNot Nothing Then pay.Close()
            If claims IsNot Nothing Then claims.Close()
            f.Close()
        End Try
    End Sub

End Class
