' Drives the program's billing forms end to end against its live MySQL database, a local SFTP
' server and a PDF printer. Helpers insert rows that fill every unnamed column with a default
' value, then build a clearinghouse, payer, provider, facility, patient and a one-line claim. Each
' test then opens a form such as FrBill, FrStatements or FrElectronicRemittance, presses its
' buttons, and checks the 837 segments, messages, printed page texts, written files or database
' rows that result. Dialogs that open modally are handled by callbacks registered beforehand
' through App.OnForm; most of them defer their clicks with BeginInvoke so the modal loop is
' running first. Most tests make a random upper-case tag and build their codes and names from it,
' so their rows don't collide with rows earlier tests left in the shared database.
Imports System.IO
Imports System.Reflection
Imports RalmeVio
Imports Xunit

''' <summary>Electronic billing and its SFTP upload, remittance, statements, labels.</summary>
Public Class BillingTests

    ''' <summary>Main opened, with the practice's paper set to Letter as a user picks it in FrReportsSetup.</summary>
    Friend Shared Sub OpenMainOnLetter()
        App.OpenMain()
        App.ClearAnswers()
        ' The stored value is the position of the Letter size in the default printer's PaperSizes
        ' list, not a PaperKind value; FindIndex gives -1 when that printer lists no Letter size.
        RalmeVio.Main.SI.DefPrinterPage = New Printing.PrinterSettings().PaperSizes.Cast(Of Printing.PaperSize)().ToList().FindIndex(Function(p) p.Kind = Printing.PaperKind.Letter)
        ' Written back through SaveData so the setting persists, as it does after the choice is
        ' made in the setup form.
        RalmeVio.Main.SI.SaveData()
    End Sub

    ''' <summary>
    ''' One past the table's largest ID, or 1 for an empty table because IFNULL turns the MAX of no
    ''' rows into 0. Two callers computing this before either inserts would get the same value, so
    ''' it depends on the tests running one at a time.
    ''' </summary>
    Private Shared Function NextId(ByVal table As String) As Integer
        Return CInt(App.Scalar("SELECT IFNULL(MAX(ID),0)+1 FROM " & table))
    End Function

    ''' <summary>A clearinghouse row (FrMedicare's table) pointing its SFTP settings at this machine.</summary>
    Friend Shared Function AddClearinghouse(ByVal code As String, ByVal folder As String) As Integer
        Return AddRow("MEDICARE", "CODE", code, "RECEIVER", "RECV" & code, "RECEIVERID", "R" & code, "SUBMITTER", "S" & code, "ISA07VALUE", "ZZ",
                      "ISFTPACTIVE", 1, "FTPHOST", "127.0.0.1", "FTPUSERNAME", "ralmevio-sftp", "FTPPASSWORD", "ralmevio", "FTPPORT", "22", "FTPSENDTOFOLDER", folder)
    End Function

    ''' <summary>Inserts a row as the program's ClearFieldsInNewRow fills one: the given values, '' / 0 / 1899-12-30 for the rest.</summary>
    Friend Shared Function AddRow(ByVal table As String, ByVal ParamArray values() As Object) As Integer
        ' Case-insensitive, so "id" or "Id" from a caller still matches the column names
        ' information_schema reports in their own case.
        Dim given As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' Values are read as name/value pairs: an odd count makes values(i + 1) go out of range,
        ' and a name given twice keeps its last value.
        For i = 0 To values.Length - 1 Step 2
            given(CStr(values(i))) = values(i + 1)
        Next
        ' An ID is generated only when the caller gives none; PATIENT2, for example, is given the
        ' ID of its PATIENT1 row.
        If Not given.ContainsKey("ID") Then given("ID") = NextId(table)
        ' A connection of its own to the same database the program uses, built from the test
        ' server string plus Main.DbName.
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(TestEnv.ServerConnectionString & "Database=" & RalmeVio.Main.DbName & ";")
            cn.Open()
            Dim cols As New List(Of String), types As New List(Of String)
            ' Reads every column of the table with its data type, in the schema's order. The table
            ' name is matched lower-cased, so the name passed in can be in any case only if the
            ' tables are stored under lower-case names.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=DATABASE() AND TABLE_NAME=@t", cn)
                cmd.Parameters.AddWithValue("@t", table.ToLower())
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        cols.Add(r.GetString(0)) : types.Add(r.GetString(1))
                    End While
                End Using
            End Using
            ' The INSERT lists every column of the table, not only the given ones, with positional
            ' parameters @p0, @p1 and so on. A given name that matches no column is never used.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO " & table & " (`" & String.Join("`,`", cols) & "`) VALUES (" & String.Join(",", cols.Select(Function(c, i) "@p" & i)) & ")", cn)
                For i = 0 To cols.Count - 1
                    Dim v As Object = Nothing
                    If Not given.TryGetValue(cols(i), v) Then
                        ' Defaults by data type: any type containing "char" or "text" gets an
                        ' empty string, any containing "date" (date, datetime) gets the default
                        ' date, and every other type, time and timestamp included, gets 0.
                        v = If(types(i).Contains("char") OrElse types(i).Contains("text"), CObj(""), If(types(i).Contains("date"), CObj(New Date(1899, 12, 30)), CObj(0)))
                    End If
                    cmd.Parameters.AddWithValue("@p" & i, v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Returns the ID that was given or generated; CInt means a given ID must convert to
        ' Integer.
        Return CInt(given("ID"))
    End Function

    ''' <summary>A patient with a primary insurance billed electronically through this clearinghouse, and one claim of one service line.</summary>
    Friend Shared Function AddClaim(ByVal idMed As Integer, ByVal tag As String, ByVal proc As String, ByVal amount As Decimal) As Integer
        ' The same state ID is used for the payer, provider, facility, patient and insured
        ' addresses.
        Dim idState = 625
        ' An electronic payer tied to the clearinghouse through IDMEDICARE. Its IDENTIF "P" & tag
        ' is what Write835 puts in REF*2U, and its name is what it puts in N1*PR.
        Dim idIns = AddRow("INSUR", "CODE", "I" & tag, "NAME", "Payer " & tag, "ADDRESS", "1 Payer St", "CITY", "Payton", "IDSTATE", idState, "ZIP", "35004", "BILLTYPE", "ELECTRONIC", "IDMEDICARE", idMed, "IDENTIF", "P" & tag)
        ' The rendering provider. TAXID matches the FI number of Write835's payee line, and
        ' PROVIDER=1 flags the row as a provider.
        Dim idPhys = AddRow("PHYS", "CODE", "D" & tag, "LASTNAME", "Doc" & tag, "FIRSTNAME", "Ann", "TAXID", "123456789", "PROVNPI", "1234567893", "ADDRESS1", "5 Clinic Rd", "CITY", "Docton", "IDSTATE", idState, "ZIP", "35005", "PROVIDER", 1)
        Dim idFac = AddRow("FACILITY", "CODE", "F" & tag, "FACILITY", "Clinic " & tag, "ADDRESS", "5 Clinic Rd", "CITY", "Docton", "IDSTATE", idState, "ZIP", "35005", "FACNPI", "1234567893")
        ' The PAN is the tag itself; Write835 puts it in CLP as the patient account, and the
        ' remittance tests look the patient up by it.
        Dim idPat = AddRow("PATIENT1", "LASTNAME", "Pat" & tag, "FIRSTNAME", "Bill", "PAN", tag)
        ' PATIENT2 shares the PATIENT1 row's ID, so AddRow is given it rather than generating one.
        AddRow("PATIENT2", "ID", idPat, "ADDRESS1", "9 Home Ln", "CITY", "Hometown", "IDSTATE", idState, "ZIPCODE", "35006", "DOB", New Date(1970, 1, 2), "SEX", "M", "IDPHYSPROV", idPhys)
        ' One active policy with ASSAME=1, meaning the insured is the patient; the parent test
        ' turns ASSAME off and changes the insured's name.
        Dim idDet = AddRow("INSURDETAILS", "IDPATIENT", idPat, "INSTYPE", 1, "ISACTIVE", 1, "IDINSUR", idIns, "IDNO", "M" & tag, "ASSAME", 1, "LASTNAME", "Pat" & tag, "FIRSTNAM", "Bill", "ADDRESS", "9 Home Ln", "CITY", "Hometown", "IDSTATE", idState, "ZIPCODE", "35006", "DOB", New Date(1970, 1, 2), "SEX", "M")
        ' The diagnosis code is stored with its dot; the first 837 test expects it as ABK:J101,
        ' with the dot removed.
        Dim idDiag = AddRow("DIAGNOS", "CODE", "J10.1", "NAME", "Flu")
        Dim idProc = AddRow("PROCCODE", "CODE", proc, "NAME", "Visit " & proc, "DOLLARS", amount)
        ' The primary and current insurance detail both point at the one policy row. TOTALCHARG
        ' and BALANCE both equal the amount, so the claim starts fully unpaid.
        Dim idClaim = AddRow("CLAIMS", "IDPATIENT", idPat, "IDFACILITY", idFac, "IDRENDPROV", idPhys, "IDINSUR", idIns, "IDINSURPRI", idDet, "IDINSURDET", idDet, "TOTALCHARG", amount, "BALANCE", amount, "DOS", New Date(2026, 11, 3), "IDDIAGNOS1", idDiag, "ISICD10", 1)
        ' One service line charging the full amount for one unit, e.g. 210 for 99214 becomes
        ' SV1*HC:99214*210*UN*1.
        AddRow("TRANSACT", "IDCLAIMS", idClaim, "IDPATIENT", idPat, "IDDIAGNOS", idDiag, "IDPROCCODE", idProc, "IDRENDPROV", idPhys, "SERVFROM", New Date(2026, 11, 3), "SERVTO", New Date(2026, 11, 3), "UNITSCHARG", amount, "UNITSDAYS", 1)
        Return idClaim
    End Function

    <Fact>
    Public Sub ElectronicBillingWritesThe837SegmentsOfTwoClaims()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("EB" & tag, "")
        ' Two claims on a clearinghouse created just for this test, so Export837's check for
        ' exactly two listed claims only sees these.
        AddClaim(idMed, tag & "A", "99213", 125.5D)
        AddClaim(idMed, tag & "B", "99214", 210D)
        Dim segs = Export837(idMed, 2)
        Assert.StartsWith("ISA*", segs(0))
        Assert.StartsWith("GS*HC*", segs(1))
        Assert.StartsWith("ST*837*", segs(2))
        Assert.Equal(2, segs.Where(Function(x) x.StartsWith("CLM*")).Count())
        ' CLM element 2 is the claim charge with two decimals: 125.5 becomes 125.50. Split index n
        ' equals element n because index 0 holds the segment name.
        Assert.Contains(segs, Function(x) x.StartsWith("CLM*") AndAlso x.Split("*"c)(2) = "125.50")
        ' In SV1, by contrast, 210 has no decimal part written.
        Assert.Contains(segs, Function(x) x.StartsWith("SV1*HC:99214*210*UN*1*"))
        Assert.Contains("HI*ABK:J101", segs)
        ' The interchange ends with IEA as its last non-empty segment.
        Assert.StartsWith("IEA*", segs.Last())
    End Sub

    <Fact>
    Public Sub ElectronicBillingWritesNoDtpForTheEmptyDatesOfAClaimSavedInItsWindow()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("HD" & tag, "")
        Dim idClaim = AddClaim(idMed, tag & "H", "99213", 75D)
        ' What the claim window asks for: a file date, an ICD-10 diagnosis, a place of service, a primary.
        App.Scalar("UPDATE CLAIMS SET FILEDATE=CURDATE(), IDDIAGNOS1=(SELECT MIN(ID) FROM DIAGNOS WHERE VER=10 AND NOT ISINACTIVE) WHERE ID=" & idClaim)
        App.Scalar("UPDATE TRANSACT SET IDSERVPL=(SELECT MIN(ID) FROM SERVPL WHERE CODE='11') WHERE IDCLAIMS=" & idClaim)
        App.Scalar("UPDATE INSURDETAILS SET INSTYPE='Primary' WHERE IDPATIENT=(SELECT IDPATIENT FROM CLAIMS WHERE ID=" & idClaim & ")")
        ' Main.DM's procedure code data is loaded again after the inserts above, before the claim
        ' window opens.
        RalmeVio.Main.DM.LoadalProcCode(Nothing, -1, True)
        ' Stored as the program's new rows hold them (empty dates 1899-12-30), then saved by the claim window.
        Dim f As New FrClaimEdit(idClaim, CInt(App.Scalar("SELECT IDPATIENT FROM CLAIMS WHERE ID=" & idClaim)), True, 0)
        f.Show()
        ' Saving through the window rewrites the claim as a user would leave it; the export below
        ' then runs on those saved rows.
        f.BtSave.PerformClick()
        f.Dispose()
        Dim segs = Export837(idMed, 1)
        ' No message may appear during the save or the export.
        Assert.Equal("", String.Join("|", App.Messages))
        Assert.Contains(segs, Function(x) x.StartsWith("CLM*"))
        ' An unset date is stored as the default date; no DTP segment may carry that date or
        ' 19000101.
        Assert.DoesNotContain(segs, Function(x) x.StartsWith("DTP*") AndAlso (x.EndsWith("18991230") OrElse x.EndsWith("19000101")))
    End Sub

    <Fact>
    Public Sub ClearinghouseClaimIdRefOfABlankProviderCodeWritesNoSegment()
        ' A temp file as the writer's target, so an empty file shows the REF wrote nothing at all.
        Dim file837 = Path.GetTempFileName()
        Dim writer As New EB_Clearinghouse.ExportDataWriter(file837)
        ' A payer that uses the start letter, for a claim whose provider code id is blank.
        Dim ref As New EB_Clearinghouse.Section_REF(New EB_Clearinghouse.ElectronicFileData(), "oProvCodeId") With {
            .nType = EB_Clearinghouse.REF_Type.ClaimId_6R, .IsUseIdStartLetter = True, .ProvCodeId = ""}
        ' ProvCodeId is blank even with IsUseIdStartLetter set; the file must stay empty, with no
        ' bare REF*6R.
        ref.Write(writer)
        writer.Close()
        Assert.Equal("", File.ReadAllText(file837))
    End Sub

    ''' <summary>The 837 that FrBill ELECTRONIC's EB5010 writes for all the claims it lists for this clearinghouse, as segments.</summary>
    Friend Shared Function Export837(ByVal idMed As Integer, ByVal claims As Integer) As List(Of String)
        Dim fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC)
        fr.Show()
        ' Picks this clearinghouse and the first provider entry; Search then fills GridClaims with
        ' its claims.
        fr.CmMedicare.Value = idMed
        fr.CmProvider.SelectedIndex = 0
        fr.BtSearch.PerformClick()
        Dim dv = CType(fr.GridClaims.DataSource, DataView)
        ' The count must match exactly, so any other claim still listed for this clearinghouse
        ' fails the test.
        Assert.Equal(claims, dv.Count)
        For Each r As DataRowView In dv
            ' Ticks every listed claim through the hidden _SELECT column, which is what the export
            ' reads as selected.
            r.Row("_SELECT") = True
        Next
        Dim file837 = Path.GetTempFileName()
        Dim writer As New EB5010.ExportDataWriter(file837)
        ' Export returns True when the file was written; the claims and clearinghouse come from
        ' the form's own list.
        Assert.True(New EB5010().Export(dv, writer, EB5010.TransactionType.Original, idMed, FrBill.BillTo.PRIMARY))
        ' Closed before reading so all buffered output is in the file.
        writer.Close()
        fr.Close()
        ' Drops CR and LF, splits on the ~ segment terminator, trims, and removes empty pieces:
        ' "ISA*..~" LF "GS*..~" gives {"ISA*..", "GS*.."}.
        Return File.ReadAllText(file837).Replace(vbCr, "").Replace(vbLf, "").Split("~"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "").ToList()
    End Function

    <Fact>
    Public Sub ElectronicBillingWritesThePatientLoopWhenTheInsuredIsAParent()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("EC" & tag, "")
        Dim idClaim = AddClaim(idMed, tag & "C", "99213", 50D)
        ' The insured becomes someone else, a parent with its own name, and the relationship is
        ' the PATINS row named Child. IDINSURPRI locates the policy row the claim uses.
        App.Scalar("UPDATE INSURDETAILS SET ASSAME=0, LASTNAME='Parent" & tag & "', FIRSTNAM='Mary', IDPATINS=(SELECT ID FROM PATINS WHERE TRIM(NAME)='Child') WHERE ID=(SELECT IDINSURPRI FROM CLAIMS WHERE ID=" & idClaim & ")")
        Dim segs = Export837(idMed, 1)

        ' The subscriber HL, whose level code (element 3) is 22. Its child code (element 4) must
        ' be 1 because a patient level follows.
        Dim sub22 = segs.FindIndex(Function(x) x.StartsWith("HL*") AndAlso x.Split("*"c)(3) = "22")
        Assert.Equal("1", segs(sub22).Split("*"c)(4))
        Assert.Contains(segs, Function(x) x.StartsWith("NM1*IL*1*Parent" & tag & "*Mary*"))
        ' The patient HL, level code 23, must come after the subscriber's, followed at once by
        ' PAT*19 and the patient's NM1*QC name.
        Dim pat23 = segs.FindIndex(Function(x) x.StartsWith("HL*") AndAlso x.Split("*"c)(3) = "23")
        Assert.True(pat23 > sub22)
        Assert.Equal("PAT*19", segs(pat23 + 1))
        Assert.StartsWith("NM1*QC*1*Pat" & tag & "C*Bill", segs(pat23 + 2))
    End Sub

    <Fact>
    Public Sub ElectronicBillingPutsTheDelayCodeInClm20AfterARelatedCauseAndKeepsAnEmptyFirstName()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("ED" & tag, "")
        Dim idClaim = AddClaim(idMed, tag & "D", "99213", 90D)
        ' A Medicaid claim more than 90 days old, caused by another party, rendered by a provider with no first name.
        App.Scalar("UPDATE CLAIMS SET DOS='2026-01-05', IDCLACON=" & RalmeVio.Main.DM.Clacon.oAnotherParty.ID & " WHERE ID=" & idClaim)
        App.Scalar("UPDATE INSUR SET PB33=" & RalmeVio.Main.DM.InsTypePB33.IdMedicaid & " WHERE ID=(SELECT IDINSUR FROM CLAIMS WHERE ID=" & idClaim & ")")
        ' An empty first name on the rendering provider, to check the NM1*82 element positions
        ' don't shift.
        App.Scalar("UPDATE PHYS SET FIRSTNAME='' WHERE ID=(SELECT IDRENDPROV FROM CLAIMS WHERE ID=" & idClaim & ")")
        Dim segs = Export837(idMed, 1)

        Dim clm = segs.Single(Function(x) x.StartsWith("CLM*")).Split("*"c)
        ' CLM11 carries the related cause, AP for another party; the delay reason code 11 must
        ' still land at CLM20, after it.
        Assert.Equal("AP", clm(11))
        Assert.Equal("11", clm(20))
        Dim nm82 = segs.Single(Function(x) x.StartsWith("NM1*82*")).Split("*"c)
        ' NPI qualifier XX at index 8 only if the empty first name was kept as an empty element
        ' and not dropped.
        Assert.Equal("XX", nm82(8))
    End Sub

    <Fact>
    Public Sub ElectronicUB04BillingPutsTheDelayCodeInClm20WithoutARelatedCause()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("EU" & tag, "")
        Dim idClaim = AddClaim(idMed, tag & "U", "99213", 90D)
        ' A Medicaid UB-04 claim more than 90 days old, with no related cause.
        App.Scalar("UPDATE CLAIMS SET ISUB04=1, DOS='2026-01-05' WHERE ID=" & idClaim)
        ' The service line also becomes UB-04, with a revenue code row made on the spot and linked
        ' through IDUBREV.
        App.Scalar("UPDATE TRANSACT SET ISUB04=1, IDUBREV=" & AddRow("UBREVS", "CODE", "0450", "NAME", "Emergency") & " WHERE IDCLAIMS=" & idClaim)
        App.Scalar("UPDATE INSUR SET PB33=" & RalmeVio.Main.DM.InsTypePB33.IdMedicaid & " WHERE ID=(SELECT IDINSUR FROM CLAIMS WHERE ID=" & idClaim & ")")
        Dim fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC)
        fr.Show()
        ' The UB-04 type must be chosen before Search so the list holds institutional claims.
        fr.CmType.SelectedItem = "UB-04"
        fr.CmMedicare.Value = idMed
        fr.CmProvider.SelectedIndex = 0
        fr.BtSearch.PerformClick()
        Dim dv = CType(fr.GridClaims.DataSource, DataView)
        Assert.Equal(1, dv.Count)
        dv(0).Row("_SELECT") = True
        Dim file837 = Path.GetTempFileName()
        ' The UB04 exporter writes this claim; unlike Export837, empty pieces are kept here, which
        ' Single on CLM tolerates.
        Dim writer As New UB04.ExportDataWriter(file837)
        Assert.True(New UB04().Export(dv, writer, UB04.TransactionType.Original, idMed, FrBill.BillTo.PRIMARY))
        writer.Close()
        fr.Close()
        Dim segs = File.ReadAllText(file837).Replace(vbCr, "").Replace(vbLf, "").Split("~"c).Select(Function(x) x.Trim()).ToList()
        Dim clm = segs.Single(Function(x) x.StartsWith("CLM*")).Split("*"c)
        ' With no related cause, the delay code 11 still lands at CLM20.
        Assert.Equal("11", clm(20))
    End Sub

    <Fact>
    Public Sub ElectronicRemittancePostsThe835PaymentToTheClaim()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("RA" & tag, "")
        Dim idClaim = AddClaim(idMed, tag & "R", "99213", 100D)
        ' The 835 pays 80 of the 100 charged, with a 20 CO-45 adjustment.
        Import835(Write835(tag, tag & "R"))

        Assert.Equal("All Payments and Adjustments have been added successfully", String.Join("|", App.Messages))
        ' Only payment-type rows are summed: the 80 paid, not the 20 adjustment.
        Assert.Equal(80D, CDec(App.Scalar("SELECT SUM(AMOUNT) FROM PAYNADJ WHERE IDCLAIMS=" & idClaim & " AND PNBTYPE=" & CN_PAYMENT_1)))
        ' 100 charged, minus 80 paid and 20 adjusted, leaves 0.
        Assert.Equal(0D, CDec(App.Scalar("SELECT BALANCE FROM CLAIMS WHERE ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub StatementsPrintThePatientWithABalance()
        OpenMainOnLetter()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idClaim = AddClaim(AddClearinghouse("ST" & tag, ""), tag & "S", "99213", 75.25D)
        ' With no insurance left on the claim, its balance is listed as the patient's, and the
        ' statements list shows it.
        App.Scalar("UPDATE CLAIMS SET IDINSUR=0, IDINSURPRI=0, IDINSURDET=0 WHERE ID=" & idClaim)
        Dim texts As List(Of String) = Nothing
        ' This runs when FrStatements opens. Every row is unticked at once; the deferred part
        ' opens the setup (handled by the next callback), ticks only this claim and prints.
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatements Then Return False
                       Dim fs = CType(f, FrStatements)
                       Dim rows = CType(fs.Grid1.DataSource, DataView).Cast(Of DataRowView)().ToList()
                       rows.ForEach(Sub(r) r.Row("_SELECT") = False)
                       fs.BeginInvoke(New Action(Sub()
                                                     fs.BtSetup.PerformClick()
                                                     rows.ForEach(Sub(r) r.Row("_SELECT") = idClaim.Equals(r("CLAIMSID")))
                                                     fs.BtPrint.PerformClick()
                                                 End Sub))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatementsSetup Then Return False
                       Dim fu = CType(f, FrStatementsSetup)
                       ' The footer typed here must show in the printed pages and be saved to
                       ' SYSINFO.STMNTFTR.
                       fu.TxFooter.Text = "Thanks " & tag
                       fu.BeginInvoke(New Action(Sub() fu.BtSave.PerformClick()))
                       Return True
                   End Function)
        ' The preview's page texts are captured and the preview closed, so the menu call returns.
        OnPreview(Sub(t) texts = t)
        App.ClickMenu(Menu.Mn_Statements)

        Assert.Equal("", String.Join("|", App.Messages))
        Assert.NotNull(texts)
        Assert.Contains(texts, Function(t) t.Contains("Pat" & tag & "S"))
        Assert.Contains(texts, Function(t) t.Contains("75.25"))
        Assert.Contains(texts, Function(t) t.Contains("Thanks " & tag))
        Assert.Equal("Thanks " & tag, App.Scalar("SELECT TRIM(STMNTFTR) FROM SYSINFO"))
    End Sub

    <Fact>
    Public Sub ElectronicStatementsWriteTheFileOfTheSelectedPatient()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idClaim = AddClaim(AddClearinghouse("ES" & tag, ""), tag & "E", "99213", 64.3D)
        App.Scalar("UPDATE CLAIMS SET IDINSUR=0, IDINSURPRI=0, IDINSURDET=0 WHERE ID=" & idClaim)
        ' A folder of its own per tag, so the single file found there is this run's.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "estat" & tag)).FullName
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatements Then Return False
                       Dim fs = CType(f, FrStatements)
                       For Each r As DataRowView In CType(fs.Grid1.DataSource, DataView)
                           r.Row("_SELECT") = idClaim.Equals(r("CLAIMSID"))
                       Next
                       fs.TxOutputFolder.Text = folder
                       fs.BeginInvoke(New Action(Sub()
                                                     ' Writes the electronic statement file into
                                                     ' TxOutputFolder, then closes the form so ClickMenu
                                                     ' returns.
                                                     fs.BtElectronicStatements.PerformClick()
                                                     fs.BtClose.PerformClick()
                                                 End Sub))
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Statements)

        Assert.Equal("E-Statements generation completed", String.Join("|", App.Messages))
        Dim lines = File.ReadAllLines(Directory.GetFiles(folder).Single()).Select(Function(x) x.Trim()).ToList()
        ' The file has each label on one line and its value on the next: "Patient Name" is
        ' followed by "PatXXXXXE,Bill".
        Assert.Equal("Pat" & tag & "E,Bill", lines(lines.IndexOf("Patient Name") + 1))
        ' 64.3 is written with two decimals, 64.30.
        Assert.Equal("64.30", lines(lines.IndexOf("Patient Balance") + 1))
        ' Writing the statement marks the claim PROCESSED.
        Assert.Equal(1, CInt(App.Scalar("SELECT PROCESSED FROM CLAIMS WHERE ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub StatementsAddToAnEmptyListEnablesPrintAndPrintsTheClaimsTickedByTheirOwnBoxes()
        OpenMainOnLetter()
        ' No patient balance yet: the claims other tests left open are paid off, so the list opens empty.
        App.Scalar("UPDATE CLAIMS SET BALANCE=0")
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("SA" & tag, "")
        Dim ids = {AddClaim(idMed, tag & "A", "99213", 41.5D), AddClaim(idMed, tag & "B", "99214", 52.75D)}
        Dim printEnabled As New List(Of Boolean), marks As New List(Of String)
        Dim texts As List(Of String) = Nothing
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatements Then Return False
                       Dim fs = CType(f, FrStatements)
                       ' Recorded when the form first shows, over an empty list; the expectation
                       ' is that Print is disabled then.
                       printEnabled.Add(fs.BtPrint.Enabled)
                       fs.BeginInvoke(New Action(Sub()
                                                     ' Add opens FrStatementsAdd, whose callback below
                                                     ' ticks the two new claims; Print is expected to be
                                                     ' enabled afterwards.
                                                     fs.BtAdd.PerformClick()
                                                     printEnabled.Add(fs.BtPrint.Enabled)
                                                     ' Each click on a row's box changes that row alone: the first row clears, the second, the first ticks again.
                                                     For Each i In {0, 1, 0}
                                                         ClickCheckBox(fs.Grid1, i)
                                                         ' Each entry is the rows' _SELECT values joined by
                                                         ' spaces, in view order.
                                                         marks.Add(String.Join(" ", CType(fs.Grid1.DataSource, DataView).Cast(Of DataRowView)().Select(Function(r) r("_SELECT"))))
                                                     Next
                                                     fs.BtPrint.PerformClick()
                                                     ' Print may leave the form open; if no DialogResult
                                                     ' was set, Close is pressed so ClickMenu returns.
                                                     If fs.DialogResult = DialogResult.None Then fs.BtClose.PerformClick()
                                                 End Sub))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatementsAdd Then Return False
                       Dim fa = CType(f, FrStatementsAdd)
                       For Each r As DataRowView In CType(fa.Grid1.DataSource, DataView)
                           ' Ticks only the two claims made here, so no claim left by another test
                           ' is added.
                           r.Row("_SELECT") = ids.Contains(CInt(r("CLAIMSID")))
                       Next
                       fa.BeginInvoke(New Action(Sub() fa.BtOk.PerformClick()))
                       Return True
                   End Function)
        OnPreview(Sub(t) texts = t)
        App.ClickMenu(Menu.Mn_Statements)

        ' The only message is the one shown when the list opens empty.
        Assert.Equal("There are no opened claims.", String.Join("|", App.Messages))
        Assert.Equal({False, True}, printEnabled)
        ' Both rows start ticked after Add: clicking row 0 gives "False True", row 1 gives "False
        ' False", row 0 again gives "True False".
        Assert.Equal({"False True", "False False", "True False"}, marks)
        Assert.NotNull(texts)
        Assert.Contains(texts, Function(t) t.Contains("Pat" & tag & "A"))
        ' Row B ended unticked, so only A's statement prints.
        Assert.DoesNotContain(texts, Function(t) t.Contains("Pat" & tag & "B"))
    End Sub

    <Fact>
    Public Sub StatementsAddCheckAllDrawsEveryBoxTickedThenEmpty()
        OpenMainOnLetter()
        App.Scalar("UPDATE CLAIMS SET BALANCE=0")
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("CA" & tag, "")
        For Each s In {"A", "B", "C"}
            AddClaim(idMed, tag & s, "99213", 20D)
        Next
        ' Each row's box as the screen shows it: X where it has dark (ticked) pixels.
        Dim drawn As New List(Of String)
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatementsAdd Then Return False
                       Dim fa = CType(f, FrStatementsAdd)
                       Dim look = Sub()
                                      ' Pumps messages for about 250 ms so the grid repaints
                                      ' before the screen is read.
                                      For i = 1 To 5 : Application.DoEvents() : Threading.Thread.Sleep(50) : Next
                                      ' Screen bounds of row 0's check-box cell.
                                      Dim box = fa.Grid1.RectangleToScreen(fa.Grid1.GetCellBounds(0, 0))
                                      ' Three cells tall, which assumes the three rows are
                                      ' adjacent and each as tall as the first.
                                      Using bmp As New Drawing.Bitmap(box.Width, box.Height * 3), g = Drawing.Graphics.FromImage(bmp)
                                          g.CopyFromScreen(box.Location, Drawing.Point.Empty, bmp.Size)
                                          ' One character per row band: X if any pixel there has
                                          ' brightness under 0.3, otherwise _.
                                          drawn.Add(String.Concat(Enumerable.Range(0, 3).Select(Function(r) If(Enumerable.Range(0, box.Width * box.Height).Any(Function(k) bmp.GetPixel(k Mod box.Width, r * box.Height + k \ box.Width).GetBrightness() < 0.3), "X", "_"))))
                                      End Using
                                  End Sub
                       fa.BeginInvoke(New Action(Sub()
                                                     ' As a click does, the button takes the focus from the grid.
                                                     fa.BtCheckAll.Focus()
                                                     look()
                                                     ' The first click should tick all three boxes, the
                                                     ' second clear them; each is followed by a screen
                                                     ' read.
                                                     fa.BtCheckAll.PerformClick()
                                                     look()
                                                     fa.BtCheckAll.PerformClick()
                                                     look()
                                                     fa.BtCancel.PerformClick()
                                                 End Sub))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrStatements Then Return False
                       Dim fs = CType(f, FrStatements)
                       fs.BeginInvoke(New Action(Sub()
                                                     ' Add opens FrStatementsAdd, handled above; Close
                                                     ' then lets ClickMenu return.
                                                     fs.BtAdd.PerformClick()
                                                     fs.BtClose.PerformClick()
                                                 End Sub))
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Statements)

        ' Empty, then all three ticked, then empty again.
        Assert.Equal({"___", "XXX", "___"}, drawn)
    End Sub

    ''' <summary>A click as the grid gets it from the display: the left button's press and release on this row's box.</summary>
    Private Shared Sub ClickCheckBox(ByVal grid As DataGrid, ByVal row As Integer)
        ' Client-area bounds of the row's first cell, where the check box is drawn.
        Dim box = grid.GetCellBounds(row, 0)
        ' The click point is the cell's centre, packed with y in the high word and x in the low
        ' word, as mouse messages carry it.
        Dim at = New IntPtr((box.Y + box.Height \ 2) << 16 Or (box.X + box.Width \ 2))
        ' WndProc is protected, so it is called through reflection; the messages go straight to
        ' the grid with no real mouse or focus needed.
        Dim wndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' 0x201 is the left-button press, with wParam 1 saying that button is down; 0x202 is its
        ' release.
        wndProc.Invoke(grid, {Message.Create(grid.Handle, &H201, New IntPtr(1), at)})
        wndProc.Invoke(grid, {Message.Create(grid.Handle, &H202, IntPtr.Zero, at)})
        ' Runs any work the grid queued in response to the click before the caller reads _SELECT.
        Application.DoEvents()
    End Sub

    ''' <summary>Hands the texts of the print preview's pages to read when it shows, and closes it.</summary>
    Private Shared Sub OnPreview(ByVal read As Action(Of List(Of String)))
        App.OnForm(Function(f)
                       ' Only an enabled FrPreviewRepSys is taken; any other form leaves this
                       ' callback waiting.
                       If TypeOf f IsNot FrPreviewRepSys OrElse Not f.Enabled Then Return False
                       read(PageTexts(CType(f, FrPreviewRepSys)))
                       f.Close()
                       Return True
                   End Function)
    End Sub

    Private Shared Function PageTexts(ByVal preview As FrPreviewRepSys) As List(Of String)
        ' The report is read from the preview's private oRepSys field.
        Dim rep = CType(GetType(FrPreviewRepSys).GetField("oRepSys", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(preview), RepSys)
        ' Every page's text items, trimmed, in page order.
        Return rep.Pages.Cast(Of RepSysPage)().SelectMany(Function(p) p.Texts.Cast(Of RepSysText)()).Select(Function(t) t.Text.Trim()).ToList()
    End Function

    ''' <summary>An 835 of one check paying 80 of 100 on the claim of this PAN (payer, provider and service line as AddClaim makes them).</summary>
    Private Shared Function Write835(ByVal tag As String, ByVal pan As String) As String
        ' 80 paid by credit via ACH, with the empty elements padded in before the check date.
        Dim bpr = "BPR*I*80*C*ACH" & New String("*"c, 12) & "*20261210"
        ' A fixed name per tag, so writing it again for the same tag replaces the first file; the
        ' duplicate test depends on that.
        Dim file835 = Path.Combine(Path.GetTempPath(), "era" & tag & ".835")
        ' Segments are joined by "~" and a line feed, and the file ends with "~". REF*2U and N1*PR
        ' match the payer AddClaim made for the same tag, and N1*PE's FI number matches the
        ' provider's TAXID. CLP charges 100 and pays 80 under the PAN with "/0" after it, and CAS
        ' adjusts the other 20. The NM1*QC name is not the patient's, so the match rests on the
        ' PAN.
        File.WriteAllText(file835, String.Join("~" & vbLf, {"ISA*00*          *00*          *ZZ*PAYER*ZZ*CLINIC*261210*1200*^*00501*000000001*0*P*:",
            "GS*HP*PAYER*CLINIC*20261210*1200*1*X*005010X221A1", "ST*835*0001", bpr, "TRN*1*CHK" & tag & "*1", "REF*2U*P" & tag & "R",
            "N1*PR*Payer " & tag & "R", "N1*PE*Doc*FI*123456789", "LX*1", "CLP*" & pan & "/0*1*100*80*0*MC*X" & tag,
            "NM1*QC*1*Nobody" & tag & "*Bill", "SVC*HC:99213*100*80**1", "DTM*472*20261103", "CAS*CO*45*20", "SE*14*0001", "GE*1*1", "IEA*1*000000001"}) & "~")
        Return file835
    End Function

    ''' <summary>Runs the remittance wizard on this file through to its last page, where it posts; returns whether Next is enabled at the end.</summary>
    Private Shared Function Import835(ByVal file835 As String) As Boolean
        Dim fr As New FrElectronicRemittance
        fr.Show()
        fr.TxFileName.Text = file835
        ' Three Next clicks take the wizard from choosing the file to its posting page, with
        ' pending messages handled after each.
        For i = 1 To 3
            fr.BtNext.PerformClick()
            Application.DoEvents()
        Next
        ' The result is whether Next is enabled after the third click, read before the form
        ' closes.
        Import835 = fr.BtNext.Enabled
        fr.Close()
    End Function

    <Fact>
    Public Sub ElectronicRemittanceSkipsAnAlreadyImported835File()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idClaim = AddClaim(AddClearinghouse("RD" & tag, ""), tag & "R", "99213", 100D)
        Import835(Write835(tag, tag & "R"))
        ' Clears the messages of the first import so only the second's are compared.
        App.Messages.Clear()
        ' The skipped file sends the wizard back to its first page, from which Next goes on again.
        Assert.True(Import835(Write835(tag, tag & "R")))

        ' The skip message names the file.
        Assert.Equal("835 skipped duplicate: era" & tag & ".835", String.Join("|", App.Messages))
        ' Still 80, not 160: the repeated file posted nothing.
        Assert.Equal(80D, CDec(App.Scalar("SELECT SUM(AMOUNT) FROM PAYNADJ WHERE IDCLAIMS=" & idClaim & " AND PNBTYPE=" & CN_PAYMENT_1)))
    End Sub

    <Fact>
    Public Sub ElectronicRemittanceListsAClaimOfAnUnknownPatientAsAnError()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        AddClaim(AddClearinghouse("RE" & tag, ""), tag & "R", "99213", 100D)
        Dim fr As New FrElectronicRemittance
        fr.Show()
        ' A PAN no patient has.
        fr.TxFileName.Text = Write835(tag, "NOPAN" & tag)
        fr.BtNext.PerformClick()
        ' Two Next clicks reach the page that lists errors, read from LboxErrors before closing.
        fr.BtNext.PerformClick()
        Dim errors = fr.LboxErrors.Items.Cast(Of Object)().Select(Function(x) x.ToString()).ToList()
        fr.Close()
        Assert.Contains("Error in patient, PAN: NOPAN" & tag, errors)
    End Sub

    <Fact>
    Public Sub ElectronicRemittanceTakesTheProviderOfThePayeeNpi()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        ' Another provider is inserted first, with an empty NPI, so the match can't just take the
        ' first provider.
        AddRow("PHYS", "CODE", "D" & tag & "Q", "LASTNAME", "Other" & tag, "PROVIDER", 1)
        AddClaim(AddClearinghouse("RN" & tag, ""), tag & "R", "99213", 100D)
        ' Gives this claim's provider a distinct NPI, "N" plus the tag.
        App.Scalar("UPDATE PHYS SET PROVNPI='N" & tag & "' WHERE CODE='D" & tag & "R'")
        Dim file835 = Write835(tag, tag & "R")
        ' The payee is now identified by NPI (qualifier XX) instead of the FI tax ID.
        File.WriteAllText(file835, File.ReadAllText(file835).Replace("N1*PE*Doc*FI*123456789", "N1*PE*Doc*XX*N" & tag))
        Dim fr As New FrElectronicRemittance
        fr.Show()
        fr.TxFileName.Text = file835
        ' After one Next, CmProvider holds the provider matched from the payee line.
        fr.BtNext.PerformClick()
        Dim idProvider = fr.CmProvider.Value
        fr.Close()
        Assert.Equal(CInt(App.Scalar("SELECT ID FROM PHYS WHERE CODE='D" & tag & "R'")), idProvider)
    End Sub

    <Fact>
    Public Sub ElectronicBillingSendsThe837FileToTheClearinghouseBySftp()
        App.OpenMain()
        App.ClearAnswers()
        ' A fresh folder name per run, created inside the SFTP account's home on this machine.
        Dim folder = "in" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim remote = "/home/ralmevio-sftp/" & folder
        Directory.CreateDirectory(remote)
        ' Owned by the SFTP account so it can write there.
        Process.Start("chown", "ralmevio-sftp " & remote).WaitForExit()
        ' The clearinghouse code uses the folder's random part, and FTPSENDTOFOLDER is the
        ' folder's relative name.
        Dim idMed = AddClearinghouse("SF" & folder.Substring(2, 4), folder)
        Dim local = Path.Combine(Path.GetTempPath(), "claims" & folder & ".txt")
        File.WriteAllText(local, "ISA*00*~")
        ' Any form other than FrBill or FrMain that opens during the upload is closed, so none
        ' blocks it.
        App.OnForm(Function(f) f.GetType() IsNot GetType(FrBill) AndAlso f.GetType() IsNot GetType(FrMain) AndAlso CloseIt(f))

        Dim fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC)
        fr.Show()
        fr.CmMedicare.Value = idMed
        ' The private upload method is called directly on the local file, with this clearinghouse
        ' selected.
        GetType(FrBill).GetMethod("AutoUpload837IfActive", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fr, {local})
        fr.Close()

        ' The server holds the file under the same name with the same content.
        Assert.Equal("ISA*00*~", File.ReadAllText(Path.Combine(remote, Path.GetFileName(local))))
        ' A server that offers another host key than the one trusted before gets no login.
        Dim known = Path.Combine(Application.StartupPath, "sftp_known_hosts.txt")
        ' Replaces that file with an entry for this host and port whose key is not the one the
        ' server offers.
        File.WriteAllText(known, "127.0.0.1:22 ssh-rsa " & Convert.ToBase64String(New Byte(99) {}) & vbLf)
        Dim message = ""
        Dim connected = New ClearinghouseSftpClient("127.0.0.1", 22, "ralmevio-sftp", "ralmevio").TestConnection(message, Nothing)
        ' Deleted right after the check, so a later connection can trust the server's key again.
        File.Delete(known)
        Assert.False(connected)
        ' The refusal message must mention the host key.
        Assert.Contains("host key", message)
    End Sub

    <Fact>
    Public Sub PaperBillingPrintsTheCms1500OfTheSelectedClaim()
        OpenMainOnLetter()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idClaim = AddClaim(AddClearinghouse("PB" & tag, ""), tag & "P", "99213", 88.4D)
        ' Switching the payer to paper puts the claim in the paper list.
        App.Scalar("UPDATE INSUR SET BILLTYPE='PAPER' WHERE CODE='I" & tag & "P'")
        App.ClickMenu(Menu.Mn_Bill_Paper)
        ' The menu shows FrBill, and OpenForm returns that open instance.
        Dim fr = App.OpenForm(Of FrBill)()
        fr.CmProvider.SelectedIndex = 0
        fr.BtSearch.PerformClick()
        For Each r As DataRowView In CType(fr.GridClaims.DataSource, DataView)
            ' Only this claim is ticked, matched by its ID column.
            r.Row("_SELECT") = idClaim.Equals(r("ID"))
        Next
        ' Registers the FrRpt1500 handler before Print, which opens that form.
        PrintThe1500Preview()
        ' The PDF is identified by the payer name, which the form prints in capitals.
        Dim pdf = PrintToPdf(Sub() fr.BtPrint.PerformClick(), "PAYER " & tag & "P")
        fr.Close()

        Assert.Equal("", String.Join("|", App.Messages))
        Assert.Contains("PAT" & tag & "P, BILL", pdf)
        ' 88.4 prints as 88 and 40 in separate fields, which pdftotext lays out with a space
        ' between.
        Assert.Contains("88 40", pdf)
        ' Printing marks the claim PROCESSED.
        Assert.Equal(1, CInt(App.Scalar("SELECT PROCESSED FROM CLAIMS WHERE ID=" & idClaim)))
    End Sub

    <Fact>
    Public Sub PaperBillingFillsTheUb04PayToFaxOfTheFacility()
        OpenMainOnLetter()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idClaim = AddClaim(AddClearinghouse("PF" & tag, ""), tag & "F", "99213", 64D)
        App.Scalar("UPDATE CLAIMS SET ISUB04=1 WHERE ID=" & idClaim)
        App.Scalar("UPDATE TRANSACT SET ISUB04=1, IDUBREV=" & AddRow("UBREVS", "CODE", "0450", "NAME", "Emergency") & " WHERE IDCLAIMS=" & idClaim)
        App.Scalar("UPDATE INSUR SET BILLTYPE='PAPER' WHERE CODE='I" & tag & "F'")
        ' The pay-to city and fax of the facility the claim uses.
        App.Scalar("UPDATE FACILITY SET PCITY='Payton', PFAX='2055550188' WHERE ID=(SELECT IDFACILITY FROM CLAIMS WHERE ID=" & idClaim & ")")
        Dim data As RptUB04Data = Nothing
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrRpt1500 Then Return False
                       ' Reads the first entry of the form's private aClaimsDataUB04 array, then
                       ' closes the form after the handler returns.
                       data = CType(GetType(FrRpt1500).GetField("aClaimsDataUB04", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), RptUB04Data())(0)
                       f.BeginInvoke(New Action(Sub() CType(f, FrRpt1500).BtClose.PerformClick()))
                       Return True
                   End Function)
        Dim fr As New FrBill(FrBill.BillTypeEnum.PAPER)
        fr.Show()
        ' The UB-04 type is chosen before Search so the list holds UB-04 claims.
        fr.CmType.SelectedItem = "UB-04"
        fr.CmProvider.SelectedIndex = 0
        fr.BtSearch.PerformClick()
        For Each r As DataRowView In CType(fr.GridClaims.DataSource, DataView)
            r.Row("_SELECT") = idClaim.Equals(r("ID"))
        Next
        fr.BtPrint.PerformClick()
        fr.Close()

        Assert.NotNull(data)
        Assert.Equal("2055550188", data.FacPFax)
    End Sub

    <Fact>
    Public Sub PaperBillingTicksAndClearsTheFirstRowOfAFreshListByClicksOnItsCheckBox()
        OpenMainOnLetter()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        AddClaim(AddClearinghouse("PT" & tag, ""), tag & "T", "99213", 51D)
        App.Scalar("UPDATE INSUR SET BILLTYPE='PAPER' WHERE CODE='I" & tag & "T'")
        App.ClickMenu(Menu.Mn_Bill_Paper)
        Dim fr = App.OpenForm(Of FrBill)()
        fr.CmProvider.SelectedIndex = 0
        fr.BtSearch.PerformClick()
        ' The row is taken before the clicks, so the check reads the same row afterwards.
        Dim row = CType(fr.GridClaims.DataSource, DataView)(0)
        ClickCheckBox(fr.GridClaims, 0)
        Dim ticked = CBool(row("_SELECT"))
        ' The second click on the same box must clear what the first ticked.
        ClickCheckBox(fr.GridClaims, 0)
        fr.Close()

        Assert.True(ticked)
        Assert.False(CBool(row("_SELECT")))
    End Sub

    <Fact>
    Public Sub PaperBillingClosesFromAnEmptyUb04ReprocessListThatHasTheFocus()
        OpenMainOnLetter()
        App.ClickMenu(Menu.Mn_Bill_Paper)
        Dim fr = App.OpenForm(Of FrBill)()
        fr.CmType.SelectedItem = "UB-04"
        ' Switches the list to reprocessing; the search below is expected to find no UB-04 claims
        ' to list.
        fr.RbReporcess.Checked = True
        fr.BtSearch.PerformClick()
        ' The grid takes the focus first, as it has when a user works in it.
        fr.GridClaims.Focus()
        ' A click on Close takes the focus from the grid and its check column first.
        fr.BtClose.Focus()
        fr.BtClose.PerformClick()

        ' The form went through its close and disposed itself.
        Assert.True(fr.IsDisposed)
    End Sub

    <Fact>
    Public Sub ClearinghouseResponsesBySftpCountThe999AcksAndRecordTheRejectedClaimOfThe277Report()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        ' A per-tag folder in the SFTP account's home, named in FTPRCVFILEFOLDER by its relative
        ' name.
        Dim remote = "/home/ralmevio-sftp/out" & tag
        Directory.CreateDirectory(remote)
        Dim idMed = AddClearinghouse("RS" & tag, "")
        App.Scalar("UPDATE MEDICARE SET FTPRCVFILEFOLDER='out" & tag & "' WHERE ID=" & idMed)
        Dim idClaim = AddClaim(idMed, tag & "J", "99213", 140D)
        ' A text report with a header, a payer line, one REJECTED line for this claim ($140.00,
        ' its account and ID) and one ACCEPTED line for an account no claim has.
        File.WriteAllText(Path.Combine(remote, "resp" & tag & ".txt"), String.Join(vbCrLf, {"Electronic Claim Submission Payer Responses", "(P01) Payer " & tag,
            "1001 " & idClaim & " " & tag & "J PAT" & tag & "J BILL $140.00 PR1 123456789 P01 12/10/2026 REJECTED Claim has been rejected. Invalid member id",
            "1002 999999 ZZ" & tag & " OTHER ANN $10.00 PR1 123456789 P01 12/10/2026 ACCEPTED"}))
        ' One 999 acknowledgment accepted (IK5*A, AK9*A).
        File.WriteAllText(Path.Combine(remote, "ack" & tag & "a.999"), "ISA*00~GS*FA~ST*999*0001~AK1*HC*1~AK2*837*0001~IK5*A~AK9*A*1*1*1~SE*6*0001~")
        ' One 999 rejected (IK5*R, AK9*R).
        File.WriteAllText(Path.Combine(remote, "ack" & tag & "r.999"), "ISA*00~GS*FA~ST*999*0001~AK1*HC*2~AK2*837*0001~IK3*CLM*22**8~IK5*R*5~AK9*R*1*1*0~SE*7*0001~")
        ' Owned by the SFTP account, files included, so it can read and move them.
        Process.Start("chown", "-R ralmevio-sftp " & remote).WaitForExit()
        Dim summary As String = Nothing
        App.OnForm(Function(f)
                       ' The summary is found by its title; all its controls' texts are joined for
                       ' the checks.
                       If f.Text <> "SFTP Responses" Then Return False
                       summary = String.Join("|", f.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                       f.Close()
                       Return True
                   End Function)

        Dim fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC)
        fr.Show()
        fr.CmMedicare.Value = idMed
        ' BtSftpResponses is private, so it is read through reflection and clicked.
        CType(GetType(FrBill).GetProperty("BtSftpResponses", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fr), Button).PerformClick()
        fr.Close()
        ' Downloaded copies under the user profile that carry the tag are deleted, and the remote
        ' folder removed, so later runs start without them.
        Dim local = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "BravaZo")
        For Each f In Directory.GetFiles(local, "*" & tag & "*", SearchOption.AllDirectories)
            File.Delete(f)
        Next
        Directory.Delete(remote, True)

        ' Three files came down: the text report and the two acknowledgments.
        Assert.Contains("New files downloaded: 3", summary)
        ' Counts by outcome are expected as one accepted, one rejected and one unknown.
        Assert.Contains("Accepted: 1" & Environment.NewLine & "Rejected: 1" & Environment.NewLine & "Unknown: 1", summary)
        Assert.Contains("Rejected claims stored: 1", summary)
        Dim ev = App.Scalar("SELECT CONCAT(STATUS,'|',CLEANREASON,'|',ISMATCHED) FROM CLAIMRESPONSEEVENTS WHERE IDCLAIMINTERNAL=" & idClaim)
        ' The stored event keeps the reason without the "Claim has been rejected." prefix and is
        ' matched to the claim.
        Assert.Equal("REJECTED|Invalid member id|1", ev)
        ' The accepted line stores no event.
        Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMRESPONSEEVENTS WHERE PATIENTACCOUNTNUMBER='ZZ" & tag & "'")))
    End Sub

    <Fact>
    Public Sub ClearinghouseResponsesMatchARejectionByAccountAndBalanceAndSkipARepeatedReport()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper()
        Dim idMed = AddClearinghouse("RM" & tag, "")
        ' SFTP is off for this clearinghouse, so the response text must be picked up from the
        ' local Responses folder.
        App.Scalar("UPDATE MEDICARE SET ISFTPACTIVE=0 WHERE ID=" & idMed)
        Dim idClaim = AddClaim(idMed, tag & "K", "99213", 60D)
        Dim local = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "BravaZo", "ElectricClaim", "Responses")
        Directory.CreateDirectory(local)
        ' The first line's claim number is no claim's ID, but its account (tag + K, with /0 after
        ' it) and $60.00 match the claim. The second line's account matches nothing.
        File.WriteAllText(Path.Combine(local, "resp" & tag & ".txt"), String.Join(vbCrLf, {"Electronic Claim Submission Payer Responses",
            "1001 88888888 " & tag & "K/0 PAT" & tag & "K BILL $60.00 PR1 123456789 P01 12/10/2026 REJECTED Claim has been rejected. Missing referral",
            "1002 88888887 NO" & tag & " NOBODY ANN $10.00 PR1 123456789 P01 12/10/2026 REJECTED Claim has been rejected. Invalid member id"}))
        Dim summaries As New List(Of String)
        Dim take = Function(f As Form)
                       If f.Text <> "SFTP Responses" Then Return False
                       summaries.Add(String.Join("|", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                       f.Close()
                       Return True
                   End Function
        ' Registered twice, once for each summary the two clicks show.
        App.OnForm(take)
        App.OnForm(take)

        Dim fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC)
        fr.Show()
        fr.CmMedicare.Value = idMed
        Dim bt = CType(GetType(FrBill).GetProperty("BtSftpResponses", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fr), Button)
        bt.PerformClick()
        ' The second click finds the same report again.
        bt.PerformClick()
        fr.Close()
        For Each f In Directory.GetFiles(local, "resp" & tag & ".txt", SearchOption.AllDirectories)
            File.Delete(f)
        Next

        ' The first run leaves one rejection unmatched, the one with the unknown account.
        Assert.Contains("Unmatched rejected claims: 1", summaries(0))
        Assert.Contains("Duplicate response files skipped: 1", summaries(1))
        ' The matched event keeps the cleaned reason.
        Assert.Equal("Missing referral|1", App.Scalar("SELECT CONCAT(CLEANREASON,'|',ISMATCHED) FROM CLAIMRESPONSEEVENTS WHERE IDCLAIMINTERNAL=" & idClaim))
        ' The unmatched rejection is still stored, with ISMATCHED 0.
        Assert.Equal(0L, CLng(App.Scalar("SELECT ISMATCHED FROM CLAIMRESPONSEEVENTS WHERE PATIENTACCOUNTNUMBER='NO" & tag & "'")))
    End Sub

    ''' <summary>
    ''' Returns True so a click can sit inside an OnForm predicate after AndAlso.
    ''' </summary>
    Private Shared Function Click(ByVal b As Button) As Boolean
        b.PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Like Click, returns True so it fits in an OnForm predicate.
    ''' </summary>
    Private Shared Function CloseIt(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

    <Fact>
    Public Sub LabelsForAnInsurancePrintItsAddress()
        OpenMainOnLetter()
        Dim code = "LB" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ' The ID is taken from NextId and the row inserted by plain SQL with only these columns,
        ' so the rest take the table's own defaults, not AddRow's.
        Dim idIns = NextId("INSUR")
        App.Scalar("INSERT INTO INSUR (ID,CODE,NAME,ADDRESS,ADDRESS2,CITY,IDSTATE,ZIP) VALUES (" & idIns & ",'" & code & "','Ins " & code & "','12 Label Road','','Springfield',625,'12345')")
        ' When the labels setup form opens, OK is pressed with the insurance option left as it is.
        App.OnForm(Function(f) TypeOf f Is FrRptLabels AndAlso Click(CType(f, FrRptLabels).BtOK))
        App.OnForm(Function(f)
                       If TypeOf f Is FrLabels4Insurance Then
                           ' The rows come from the form's private dvData; going through
                           ' Table.Rows also sets rows the view filters out.
                           Dim dv = CType(GetType(FrLabels4Insurance).GetField("dvData", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataView)
                           For Each r As DataRow In dv.Table.Rows
                               r("_SELECT") = idIns.Equals(r("ID"))
                           Next
                           ' Print opens the preview, which stays open and is fetched by
                           ' App.OpenForm.
                           CType(f, FrLabels4Insurance).BtPrint.PerformClick()
                           Return True
                       End If
                       Return False
                   End Function)
        App.ClickMenu(Menu.Mn_Labels)

        Dim preview = App.OpenForm(Of FrPreviewRepSys)()
        Assert.NotNull(preview)
        Dim rep = CType(GetType(FrPreviewRepSys).GetField("oRepSys", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(preview), RepSys)
        Dim texts = PageTexts(preview)
        Dim pdf = PrintToPdf(Sub() preview.BtPrint.PerformClick(), "Ins " & code)
        preview.Close()
        Assert.Contains("12 Label Road", texts)
        Assert.Contains("Ins " & code, texts)
        ' The report records that it was printed, once the preview's Print goes through the dialog
        ' PrintToPdf answers.
        Assert.True(rep.IsPrinted)
        Assert.Contains("12 Label Road", pdf)

        ' Guarantor labels of a patient whose guarantor has no state print the guarantor's address.
        Dim idPat = ReportTests.AddPatient("Lbl" & code, "Pat", #3/3/1970#)
        ' The patient has a guarantor (ISGRN=1) whose address is set but whose state is not.
        App.Scalar("UPDATE PATIENT2 SET IDSTATE = 625, ISGRN = 1, GRLASTNAME = 'Grn" & code & "', GRFIRSTNAM = 'Gus', GRADDRESS1 = '34 Guarantor Way', GRCITY = 'Shelby' WHERE ID = " & idPat)
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrRptLabels Then Return False
                       ' Patients are chosen with the guarantor option on, so the labels carry the
                       ' guarantor's address.
                       CType(f, FrRptLabels).RbPatients.Checked = True : CType(f, FrRptLabels).ChPrintGrn.Checked = True
                       Return Click(CType(f, FrRptLabels).BtOK)
                   End Function)
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrLabels4Patient Then Return False
                       Dim dv = CType(GetType(FrLabels4Patient).GetField("dvData", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataView)
                       For Each r As DataRow In dv.Table.Rows
                           r("_SELECT") = idPat.Equals(r("ID"))
                       Next
                       Return Click(CType(f, FrLabels4Patient).BtPrint)
                   End Function)
        App.ClickMenu(Menu.Mn_Labels)
        preview = App.OpenForm(Of FrPreviewRepSys)()
        Assert.NotNull(preview)
        texts = PageTexts(preview)
        preview.Close()
        Assert.Contains("34 Guarantor Way", texts)
    End Sub

    ''' <summary>The CMS-1500 preview (FrRpt1500), when it shows, is printed and closed by its buttons.</summary>
    Friend Shared Sub PrintThe1500Preview()
        App.OnForm(Function(f)
                       If TypeOf f IsNot FrRpt1500 Then Return False
                       Dim fp = CType(f, FrRpt1500)
                       ' Deferred so the preview's own modal loop is running when Print and Close
                       ' are pressed.
                       fp.BeginInvoke(New Action(Sub()
                                                     fp.BtPrint.PerformClick()
                                                     fp.BtClose.PerformClick()
                                                 End Sub))
                       Return True
                   End Function)
    End Sub

    ''' <summary>Runs a print with its print dialog answered OK, and returns the text of the PDF the CUPS printer writes.</summary>
    Friend Shared Function PrintToPdf(ByVal print As Action, ByVal marker As String) As String
        ' The folder the CUPS PDF printer writes into under the user profile.
        Dim pdfDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(pdfDir)
        ' Files present before printing, so only new ones are examined.
        Dim before = Directory.GetFiles(pdfDir).ToList()
        App.OnForm(Function(f)
                       ' Any dialog with an accept button other than FrMain, such as the print
                       ' dialog, is answered with that button.
                       If f.AcceptButton Is Nothing OrElse TypeOf f Is FrMain Then Return False
                       f.AcceptButton.PerformClick()
                       Return True
                   End Function)
        print()
        ' Other runs on this machine print to the same folder: the PDF is the new one holding the marker.
        Dim until = Date.Now.AddSeconds(20)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(500)
            For Each added In Directory.GetFiles(pdfDir).Except(before)
                Dim txt = Path.GetTempFileName()
                ' Converts each new PDF to text with pdftotext, keeping its layout; a new PDF
                ' without the marker is converted again on each pass.
                Process.Start("pdftotext", "-layout """ & added & """ """ & txt & """").WaitForExit()
                Dim text = File.ReadAllText(txt)
                If text.Contains(marker) Then Return text
            Next
        Loop While Date.Now < until
        ' No matching PDF within the wait gives an empty string, so the caller's Contains checks
        ' fail.
        Return ""
    End Function

End Class
