' Runs the Reports menu's reports end to end against the database and checks their output, either
' as text pulled from a printed PDF or as the lines shown in the report viewer. Seeding goes
' through shared helpers: AddPatient saves a patient through the program's DataManager, Insert
' writes a row to any table with defaults for unlisted columns, and AddClaim, AddInsurer and
' AddProc build linked rows with ids from NewId. A printed report needs Prepare first, so that the
' PDF printer and paper are chosen. PrintPreview then prints the open preview, and PrintedPdf
' picks the new PDF by its title out of the shared folder. Viewer reports are read with
' ViewerLines instead.
Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>The Reports menu's reports, printed (RepSys to the CUPS PDF printer) or shown (Telerik stand-in viewer).</summary>
Public Class ReportTests

    ''' <summary>
    ''' Where the printed PDFs are looked for: a PDF folder under the user's personal folder.
    ''' ReportFormsTests uses it too, which is why it is Friend.
    ''' </summary>
    Friend Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")

    ''' <summary>Prints the open RepSys preview (its Print button, OK in the print dialog) and returns the PDF's text (pdftotext's -layout, or -bbox: its words with their boxes).</summary>
    Friend Shared Function PrintPreview(Optional ByVal mark As String = Nothing, Optional ByVal pdftotext As String = "-layout") As String
        ' The preview must already be open. The folder's current files are listed before printing,
        ' so PrintedPdf skips them.
        Dim preview = App.OpenForm(Of FrPreviewRepSys)()
        Assert.NotNull(preview)
        Directory.CreateDirectory(PdfFolder)
        Dim before = Directory.GetFiles(PdfFolder).ToList()
        ' Presses the AcceptButton of the next form that has one, which is the print dialog's OK.
        ' Forms without an AcceptButton get False.
        App.OnForm(Function(f)
                       Dim ok = TryCast(f.AcceptButton, IButtonControl)
                       If ok Is Nothing Then Return False
                       ok.PerformClick()
                       Return True
                   End Function)
        ' If() returns the mark when one is given; otherwise the trimmed window title of the
        ' preview is used.
        Dim title = If(mark, preview.Text.Trim)
        preview.BtPrint.PerformClick()
        preview.Close()
        Return PrintedPdf(title, before, pdftotext)
    End Function

    ''' <summary>The text of the PDF with this title printed since the PDF folder held the files before.</summary>
    Friend Shared Function PrintedPdf(ByVal title As String, ByVal before As List(Of String), Optional ByVal pdftotext As String = "-layout") As String
        ' Other programs print to the same folder: the report's PDF is the new one with its title.
        For i = 1 To 100
            Threading.Thread.Sleep(200)
            ' Every new PDF is added to before whether or not it matches, so a file is converted
            ' only once and later rounds skip it.
            For Each pdf In Directory.GetFiles(PdfFolder, "*.pdf").Except(before)
                before.Add(pdf)
                Threading.Thread.Sleep(300)
                Dim txt = pdf & ".txt"
                ' Runs pdftotext with the chosen option, quoting both paths. A missing text file
                ' gives an empty string, so that PDF just fails to match.
                Process.Start("pdftotext", pdftotext & " """ & pdf & """ """ & txt & """").WaitForExit()
                Dim text = If(File.Exists(txt), File.ReadAllText(txt), "")
                File.Delete(txt)
                ' Spaces are removed on both sides before comparing. For example, the title Super
                ' Bill still matches SuperBill, even if the layout spreads or joins the words
                ' differently.
                If text.Replace(" ", "").Contains(title.Replace(" ", "")) Then
                    ' Only the matching PDF is deleted; PDFs that did not match stay in the
                    ' folder.
                    File.Delete(pdf)
                    Return text
                End If
            Next
        Next
        ' Reached when no new PDF holding the title showed up in all rounds.
        Throw New Xunit.Sdk.XunitException("no PDF printed for " & title)
    End Function

    ''' <summary>The main window, with the CUPS printer "PDF" and Letter paper chosen in Reports Setup, as a user does first.</summary>
    Friend Shared Sub Prepare()
        ' The handler covers a setup form that opens during the click. OpenForm afterwards covers
        ' one that is still open once the click returns. ChoosePrinter runs on whichever of the
        ' two finds it.
        App.OpenMain() : App.ClearAnswers()
        App.OnForm(Function(f) TypeOf f Is FrReportsSetup AndAlso ChoosePrinter(DirectCast(f, FrReportsSetup)))
        App.ClickMenu(Menu.Mn_RepSetup)
        Dim setup = App.OpenForm(Of FrReportsSetup)()
        If setup IsNot Nothing Then ChoosePrinter(setup)
        ' Clears the answers again, so the test that called Prepare starts from an empty list.
        App.ClearAnswers()
    End Sub

    Private Shared Function ChoosePrinter(ByVal setup As FrReportsSetup) As Boolean
        ' Chooses the PDF printer by its name, then opens and closes the paper list before picking
        ' US Letter, as a user would. Returning True tells OnForm the form was handled.
        setup.CmPrinter.Text = "PDF"
        setup.CmPaper.DroppedDown = True : setup.CmPaper.DroppedDown = False
        setup.CmPaper.SelectRow("US Letter")
        setup.BtClose.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub ReportsSetupKeepsThePaperChosenBeforeWhenClosedWithoutOpeningItsList()
        Prepare()
        ' After Prepare this is the index saved for US Letter.
        Dim letter = RalmeVio.Main.SI.DefPrinterPage
        App.ClickMenu(Menu.Mn_RepSetup)
        Dim setup = App.OpenForm(Of FrReportsSetup)()
        ' The first opening picks A4 the usual way. The second is closed without opening its list,
        ' and the stored DEFPRNPAGE must still be A4's index.
        setup.CmPaper.DroppedDown = True : setup.CmPaper.DroppedDown = False
        setup.CmPaper.SelectRow("A4")
        Dim a4 = setup.CmPaper.SelectedIndex
        setup.BtClose.PerformClick()
        App.ClickMenu(Menu.Mn_RepSetup)
        App.OpenForm(Of FrReportsSetup)().BtClose.PerformClick()
        Dim kept = CInt(App.Scalar("SELECT DEFPRNPAGE FROM SYSINFO"))
        ' Prepare runs before the asserts, so Letter is chosen again for later tests even if an
        ' assert fails.
        Prepare()
        ' A4 must be a different entry from Letter, or the check on the kept value would prove
        ' nothing.
        Assert.NotEqual(letter, a4)
        Assert.Equal(a4, kept)
    End Sub

    ''' <summary>The lines the open report viewer (FrReportsViewer) shows once refreshed; the viewer is closed.</summary>
    Private Shared Function ViewerLines() As String()
        ' The viewer must be open. DoEvents lets it finish its refresh before the lines are read.
        Dim viewer = App.OpenForm(Of FrReportsViewer)()
        Assert.NotNull(viewer)
        Application.DoEvents()
        ' The lines are the items of the first ListBox inside the viewer's report control, read as
        ' strings.
        Dim lines = viewer.RptViewer.Controls.OfType(Of ListBox)().First().Items.Cast(Of String)().ToArray()
        viewer.Close()
        Return lines
    End Function

    Private Shared Function NewId() As Integer
        ' A random id from 800000 to 899999. Tests add small offsets such as +1 or +2 to it for
        ' related rows.
        Return 800000 + New Random().Next(100000)
    End Function

    ''' <summary>A patient saved as the program saves one (DataManager), as SamplePracticeSeeder does.</summary>
    Friend Shared Function AddPatient(ByVal lastName As String, ByVal firstName As String, ByVal dob As Date) As Integer
        ' Patients left over with this last name are removed from PATIENT1 first. The name goes
        ' into the SQL text as it is, so callers pass plain names.
        App.Scalar("DELETE FROM PATIENT1 WHERE LASTNAME = '" & lastName & "'")
        ' The data manager's rows for id 0 are filled in and then saved through the program's own
        ' SaveRowById.
        Dim rw1 As DataRow = RalmeVio.Main.DM.Patient.GetRowById1(0)
        Dim rw2 As DataRow = RalmeVio.Main.DM.Patient.GetRowById2(0)
        For Each rw In {rw1, rw2}
            For Each col As DataColumn In rw.Table.Columns
                ' Boolean columns left null are set to False in both rows before saving.
                If col.DataType Is GetType(Boolean) AndAlso rw.IsNull(col) Then rw(col) = False
            Next
        Next
        rw1("LASTNAME") = lastName : rw1("FIRSTNAME") = firstName : rw1("MIDDLENAME") = ""
        ' PAN gets a fresh key from the program's key generator.
        rw1("PAN") = RalmeVio.Main.PK.GetNewId("PAN_KEY").ToString
        rw2("DOB") = dob : rw2("SEX") = "F" : rw2("ADDRESS1") = "1 Main St" : rw2("CITY") = "Springfield" : rw2("ZIPCODE") = "12345"
        rw2("DATE") = Today : rw2("ISSIGN") = True : rw2("NOINSUR") = True
        ' The id SaveRowById returns is used by the tests as the patient's id in PATIENT2 updates
        ' and claims.
        Return RalmeVio.Main.DM.Patient.SaveRowById(rw1, rw2, 0)
    End Function

    ''' <summary>Inserts a row (values as parameters); columns not given get 0, '' or 1900-01-01 as the program's own saves leave no NULLs.</summary>
    Friend Shared Sub Insert(ByVal table As String, ByVal ParamArray nameValues() As Object)
        ' The arguments are taken in pairs: name, value. A name without a value makes nameValues(i
        ' + 1) index past the end. Names are matched ignoring case, and a name given twice keeps
        ' its last value.
        Dim given As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To nameValues.Length - 1 Step 2
            given(CStr(nameValues(i))) = nameValues(i + 1)
        Next
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(TestEnv.ServerConnectionString & "Database=" & RalmeVio.Main.DbName & ";")
            cn.Open()
            Dim cols As New List(Of String)
            ' Reads the table's columns and their types from information_schema for the
            ' connection's current database.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @T", cn)
                cmd.Parameters.AddWithValue("@T", table)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim name = r.GetString(0), type = r.GetString(1)
                        cols.Add(name)
                        ' Columns not given get a default chosen from the DATA_TYPE text. Char and
                        ' text types get an empty string; types containing date get 1900-01-01;
                        ' anything else gets 0. For example, varchar gives "", datetime gives
                        ' 1900-01-01, and decimal gives 0.
                        If Not given.ContainsKey(name) Then given(name) = If(type.Contains("char") OrElse type.Contains("text"), CObj(""), If(type.Contains("date"), CObj(#1/1/1900#), CObj(0)))
                    End While
                End Using
            End Using
            ' Only columns that exist in the table are inserted, so a given name that matches none
            ' is ignored. Values go in as @column parameters, while the table name is put into the
            ' SQL text directly.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO " & table & " (" & String.Join(",", cols) & ") VALUES (" & String.Join(",", cols.Select(Function(c) "@" & c)) & ")", cn)
                For Each c In cols
                    cmd.Parameters.AddWithValue("@" & c, given(c))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A provider of its own, a patient of theirs, and a claim of that patient rendered by them; returns the provider and claim ids.</summary>
    Private Shared Function AddClaim(ByVal lastName As String, ByVal dos As Date, ByVal charge As Decimal, ByVal balance As Decimal) As Integer()
        ' The provider's code and last name are derived from its id and the given last name, so
        ' each call makes a provider of its own.
        Dim idProv = NewId()
        Insert("PHYS", "ID", idProv, "CODE", "R" & idProv, "LASTNAME", "Doc" & lastName, "FIRSTNAME", "Al", "PROVIDER", 1)
        Dim idPat = AddPatient(lastName, "Amy", #1/5/1970#)
        ' The patient is made this provider's patient, and the claim below is rendered by them.
        App.Scalar("UPDATE PATIENT2 SET IDPHYSPROV = " & idProv & " WHERE ID = " & idPat)
        Dim idClaim = NewId()
        Insert("CLAIMS", "ID", idClaim, "IDPATIENT", idPat, "IDRENDPROV", idProv, "DOS", dos, "FILEDATE", dos, "TOTALCHARG", charge, "BALANCE", balance)
        ' The array order is: provider id at 0, claim id at 1, patient id at 2. All callers index
        ' it this way.
        Return {idProv, idClaim, idPat}
    End Function

    ''' <summary>Asserts that some line of the text holds all these parts.</summary>
    Private Shared Sub HasLine(ByVal text As String, ByVal ParamArray parts() As String)
        ' Splits on LF, CR and form feed, so page breaks also end lines, and empty pieces are
        ' dropped.
        Dim lines = text.Split({vbLf, vbCr, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries)
        ' Passes when a single line contains every part. On failure the message shows the whole
        ' text.
        Assert.True(lines.Any(Function(l) parts.All(Function(p) l.Contains(p))), "no line with " & String.Join(", ", parts) & " in:" & vbLf & text)
    End Sub

    <Fact>
    Public Sub UsersListPrintsEachUser()
        Prepare()
        App.ClickMenu(Menu.Mn_RptUsers)
        Dim text = PrintPreview()
        ' Compared in upper case, so the user name may print in any case.
        Assert.Contains("DEMO", text.ToUpper)
    End Sub

    <Fact>
    Public Sub DiagnosisCodesListShowsEachCodeInTheViewer()
        Prepare()
        Dim id = NewId()
        ' A diagnosis from an earlier run with this name is removed first. The new one is marked
        ' inactive, so its viewer line must say Inactive.
        App.Scalar("DELETE FROM DIAGNOS WHERE NAME = 'Rpt test diagnosis'")
        App.Scalar("INSERT INTO DIAGNOS (ID, CODE, NAME, VER, ISINACTIVE) VALUES (" & id & ", 'Z" & id & "', 'Rpt test diagnosis', 10, 1)")
        App.ClickMenu(Menu.Mn_RptProcList)
        Dim row = ViewerLines().Single(Function(l) l.Contains("Z" & id))
        Assert.Contains("Rpt test diagnosis", row)
        Assert.Contains("Inactive", row)
    End Sub

    <Fact>
    Public Sub ProcedureCodesListPrintsEachCode()
        Prepare()
        Dim id = NewId()
        App.Scalar("DELETE FROM PROCCODE WHERE NAME = 'Rpt test procedure'")
        ' Every column is listed with a value, because this insert is raw SQL and does not go
        ' through Insert's defaults.
        App.Scalar("INSERT INTO PROCCODE (ID, CODE, NAME, NAME2, COST, DOLLARS, FLATRATE, UNIT, TYPE, UNITTYPE, SCUT, PERCOM, SUMMARY, NDCNO, NDCMEASURE, NDCUNITS, TAX, ACTCOST, IDMODIF, IDMODIF2, ISDOLLARS, ISTAX, ISCANCELVS) " &
                   "VALUES (" & id & ", 'P" & id & "', 'Rpt test procedure', '', 123.45, 0, 0, 1, '', '', '', '', '', '', '', '', 0, 0, 0, 0, 0, 0, 0)")
        App.ClickMenu(Menu.Mn_RptProcedureCodes)
        Dim text = PrintPreview()
        Assert.Contains("P" & id, text)
        Assert.Contains("Rpt test procedure", text)
    End Sub

    <Fact>
    Public Sub BirthdaysListsThePatientsBornInTheRange()
        Prepare()
        ' The first patient's birthday falls inside the month/day range typed below; the second's
        ' falls outside it.
        AddPatient("Rptbdayin", "Ann", #2/11/1980#)
        AddPatient("Rptbdayout", "Bob", #3/20/1980#)
        App.ClickMenu(Menu.Mn_Bdays)
        Dim setup = App.OpenForm(Of FrBirthdays)()
        ' The range is given as month/day text, with no year.
        setup.TxFrom.Value = "2/10" : setup.TxTo.Value = "2/12"
        setup.BtOk.PerformClick()
        Dim text = PrintPreview()
        Assert.Contains("Rptbdayin", text)
        Assert.DoesNotContain("Rptbdayout", text)
    End Sub

    <Fact>
    Public Sub TransactionsReportListsThePeriodsPaymentsAndAdjustments()
        Prepare()
        Dim idPat = AddPatient("Rpttransact", "Tom", #1/5/1970#)
        Dim idClaim = NewId()
        Dim day = #5/5/2031#
        ' Removes payments from earlier runs on the two report days, so the totals only hold this
        ' test's rows.
        App.Scalar("DELETE FROM PAYNADJ WHERE PNBDATE IN ('2031-05-05', '2031-05-06')")
        Insert("CLAIMS", "ID", idClaim, "IDPATIENT", idPat, "DOS", day, "FILEDATE", day, "TOTALCHARG", 150D, "BALANCE", 100D)
        ' A 40.00 cash payment and a 10.00 adjustment on the claim, with ids derived from the
        ' claim id.
        Insert("PAYNADJ", "ID", idClaim, "IDCLAIMS", idClaim, "IDPATIENT", idPat, "PNBDATE", day, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "IDPMTYPE", RalmeVio.Main.CN_CASH_1, "AMOUNT", 40D)
        Insert("PAYNADJ", "ID", idClaim + 1, "IDCLAIMS", idClaim, "IDPATIENT", idPat, "PNBDATE", day, "PNBTYPE", RalmeVio.Main.CN_ADJUSTMENTS_3, "AMOUNT", 10D)
        ' The claim's billed row comes after its payment: its charge still counts once.
        Insert("PAYNADJ", "ID", idClaim + 2, "IDCLAIMS", idClaim, "IDPATIENT", idPat, "PNBDATE", day.AddDays(1), "PNBTYPE", RalmeVio.Main.CN_BILLED_2, "AMOUNT", 150D)
        App.ClickMenu(Menu.Mn_RptTransact)
        Dim setup = App.OpenForm(Of FrRptTransact)()
        setup.RbFileDate.PerformClick()
        setup.CmProvider.Value = RalmeVio.Main.C_ID_ALLPROVIDERS
        ' Filed-date range over both days, so the billed row on the second day is included.
        setup.TxFrom.Value = day : setup.TxTo.Value = day.AddDays(1)
        setup.BtOK.PerformClick()
        setup.Close()
        Dim lines = ViewerLines()
        Assert.Contains(lines, Function(l) l.Contains("Payment") AndAlso l.Contains("40.00") AndAlso l.Contains("Cash"))
        Assert.Contains(lines, Function(l) l.Contains("Adjustment") AndAlso l.Contains("10.00"))
        Assert.Contains(lines, Function(l) l.Contains("Rpttransact"))
        Assert.Contains(lines, Function(l) l.Contains("Adjustments :") AndAlso l.Contains("10.00"))
        ' The 150.00 charge is counted once, even though the claim has three PAYNADJ rows over two
        ' days.
        Assert.Contains(lines, Function(l) l.Contains("Total Charges :") AndAlso l.Contains("150.00"))
    End Sub

    <Fact>
    Public Sub TransactionSummaryRunsOnTheDatesAndSelectionChosenInItsDialog()
        Prepare()
        ' The report writes the dialog's choices into this params object, which the asserts read
        ' back.
        Dim params As New RptTransactionSummary.RptParams
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptTransactionSummary)
                       If setup Is Nothing Then Return False
                       setup.RbInsurance.Checked = True
                       setup.TxFrom.Value = #9/1/2031# : setup.TxTo.Value = #9/30/2031#
                       setup.BtOK.PerformClick()
                       Return True
                   End Function)
        ' RunReport opens the setup dialog, which the handler answers. Using disposes the report
        ' afterwards.
        Using report As New RptTransactionSummary(params) : report.RunReport() : End Using
        Assert.Equal(#9/1/2031#, params.ReportFrom)
        Assert.Equal(#9/30/2031#, params.ReportTo)
        Assert.Equal(Reports.ReportSelectBy.Insurances, params.ReportSelectBy)
    End Sub

    <Fact>
    Public Sub PatientLedgerPrintsTheClaimsChargesPaymentsAndBalance()
        Prepare()
        Dim idPat = AddPatient("Rptledger", "Lea", #1/5/1970#)
        Dim idClaim = NewId()
        ' A 150.00 claim with one line and a 40.00 cash payment. The ledger must show 150.00
        ' charged, 40.00 paid, and a balance of 110.00 = 150 − 40.
        Insert("CLAIMS", "ID", idClaim, "IDPATIENT", idPat, "DOS", #4/4/2031#, "FILEDATE", #4/4/2031#, "TOTALCHARG", 150D, "BALANCE", 110D)
        Insert("TRANSACT", "ID", idClaim, "IDCLAIMS", idClaim, "SERVFROM", #4/4/2031#, "SERVTO", #4/4/2031#, "UNITSDAYS", 1D, "UNITSCHARG", 150D, "CHARGES", 150D)
        Insert("PAYNADJ", "ID", idClaim, "IDCLAIMS", idClaim, "IDPATIENT", idPat, "PNBDATE", #4/10/2031#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "IDPMTYPE", RalmeVio.Main.CN_CASH_1, "AMOUNT", 40D)
        App.ClickMenu(Menu.Mn_RptPatLedger)
        Dim setup = App.OpenForm(Of FrRptPatientLedger)()
        setup.TxFrom.Value = #4/1/2031# : setup.TxTo.Value = #4/30/2031#
        ' The setup form's private patient list; only this test's patient is ticked through
        ' _SELECT.
        Dim patients = DirectCast(GetType(FrRptPatientLedger).GetField("dvPatient", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(setup), DataView)
        For Each r As DataRowView In patients
            r("_SELECT") = CInt(r("ID")) = idPat
        Next
        setup.BtOk.PerformClick()
        Dim text = PrintPreview()
        Assert.Contains("Rptledger", text)
        Assert.Contains("150.00", text)
        Assert.Contains("40.00", text)
        Assert.Contains("110.00", text)
    End Sub

    <Fact>
    Public Sub AgingPutsAProvidersOpenBalancesInTheirDaysColumnOnAFreshPracticesFirstPaperAtThePreviewsSizeOnBothPages()
        ' A fresh practice: the printer chosen (App's Start), the paper left at Reports Setup's "Default", entry 0.
        App.OpenMain() : App.ClearAnswers()
        RalmeVio.Main.SI.DefPrinterPage = 0
        ' The first claim is 45 days old with 123.45 still open, which falls in the 30-59 days
        ' column.
        Dim ids = AddClaim("Rptaging", Today.AddDays(-45), 150D, 123.45D)
        ' Two pages: the provider's 44 more claims, each with its DOS.
        For i = 1 To 44
            Insert("CLAIMS", "ID", NewId(), "IDPATIENT", ids(2), "IDRENDPROV", ids(0), "DOS", Today.AddDays(-i), "FILEDATE", Today.AddDays(-i), "TOTALCHARG", 10D, "BALANCE", 10D)
        Next
        App.ClickMenu(Menu.Mn_RptAging)
        Dim setup = App.OpenForm(Of FrRptAging)()
        setup.RbIsInsurance.Checked = True : setup.ChIsDOS.Checked = False
        setup.CmProvider.Value = ids(0)
        setup.BtOk.PerformClick()
        ' The preview's next and first page buttons: it hears of each new page once.
        Dim bar = App.OpenForm(Of FrPreviewRepSys)().TbPreview, heard = 0
        AddHandler bar.OnPreviewCurrentPageNumberChanged, Sub() heard += 1
        bar.BtNextClick(Nothing, EventArgs.Empty) : bar.BtFirstClick(Nothing, EventArgs.Empty)
        Assert.Equal(2, heard)
        ' -bbox makes pdftotext output each word with its box, and the regex joins the words'
        ' texts with spaces.
        Dim pdf = PrintPreview(Nothing, "-bbox")
        Dim words = String.Join(" ", Text.RegularExpressions.Regex.Matches(pdf, ">([^<>]*)</word>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value))
        ' The balance, then the same amount in the 30-59 days column (the 1-29 days one stays empty).
        Assert.Matches("Rptaging, Amy.*123\.45\s+123\.45", words)
        ' Page 2 draws "Page:" in the same box as page 1, and no box cuts a header or a DOS short (45 dates with their year).
        Dim pages = Text.RegularExpressions.Regex.Matches(pdf, "<word ([^>]*)>Page:</word>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) Text.RegularExpressions.Regex.Matches(m.Groups(1).Value, "[\d.]+").Cast(Of Text.RegularExpressions.Match)().Select(Function(n) CDbl(n.Value)).ToList()).ToList()
        Assert.Equal(2, pages.Count)
        ' The same box within a point (its right-aligned page number's glyph moves it a little).
        For k = 0 To 3 : Assert.InRange(pages(1)(k) - pages(0)(k), -1.0, 1.0) : Next
        ' The 1-29 days header appears once on each of the two pages.
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(words, " 1-29 days ").Count)
        ' At least the 45 dates of service with a four-digit year, leaving room for up to four
        ' other full dates on the pages.
        Assert.InRange(Text.RegularExpressions.Regex.Matches(words, "\b\d\d/\d\d/\d{4}\b").Count, 45, 49)
        ' The preview drew its page: no GDI+ error box.
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub ClaimsStatusPrintsAProvidersClaimsWithTheirPayments()
        Prepare()
        Dim ids = AddClaim("Rptstatus", #6/6/2031#, 150D, 110D)
        ' A 40.00 cash payment on the 150.00 claim. The row must show the charge, the payment, and
        ' the 110.00 balance.
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", #6/10/2031#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "IDPMTYPE", RalmeVio.Main.CN_CASH_1, "AMOUNT", 40D)
        App.ClickMenu(Menu.Mn_RptClaimsStatus)
        Dim setup = App.OpenForm(Of FrRptClaimsStatus)()
        setup.RbProvider.Checked = True : setup.RbAllClaims.Checked = True
        setup.CmProvider.Value = ids(0)
        setup.BtOK.PerformClick()
        Dim text = PrintPreview()
        Assert.Contains("DocRptstatus", text)
        ' A claim without service lines shows its own date of service.
        HasLine(text, "06/06/31", "Rptstatus, Amy", "150.00", "40.00", "110.00")
    End Sub

    <Fact>
    Public Sub PaymentsAndAdjustmentsPrintAProvidersPostings()
        Prepare()
        Dim ids = AddClaim("Rptpayments", #7/7/2031#, 150D, 100D)
        ' A 40.00 patient cash payment and a 10.00 patient adjustment on the provider's claim.
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", #7/8/2031#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PATIENT_3, "IDPMTYPE", RalmeVio.Main.CN_CASH_1, "AMOUNT", 40D)
        Insert("PAYNADJ", "ID", ids(1) + 1, "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", #7/8/2031#, "PNBTYPE", RalmeVio.Main.CN_ADJUSTMENTS_3, "PNBTYPE2", RalmeVio.Main.CN_PATIENT_3, "AMOUNT", 10D)
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptPayments)
                       If setup Is Nothing Then Return False
                       setup.RbProvider.Checked = True : setup.RbPatGroup.Checked = False : setup.RbFacility.Checked = False
                       setup.CmProvider.Value = ids(0)
                       setup.TxFrom.Value = #7/1/2031# : setup.TxTo.Value = #7/31/2031#
                       setup.BtOK.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptPayments)
        Dim text = PrintPreview()
        Assert.Contains("DocRptpayments", text)
        ' The grand total is 40.00: the payment counts, the adjustment does not.
        HasLine(text, "Payments", "40.00", "Cash", "40.00")
        HasLine(text, "Adjustments", "10.00")
        HasLine(text, "Grand Total", "40.00")
        ' By one facility: the dialog opens again on that facility, though another was picked in a cancelled one.
        Dim idFac = NewId(), idOther = idFac + 1
        Insert("FACILITY", "ID", idFac, "CODE", "F" & idFac, "FACILITY", "Clinic " & idFac)
        Insert("FACILITY", "ID", idOther, "CODE", "F" & idOther, "FACILITY", "Clinic " & idOther)
        ' The claim is moved to the first facility; the second facility is only used for the
        ' cancelled choice.
        App.Scalar("UPDATE CLAIMS SET IDFACILITY = " & idFac & " WHERE ID = " & ids(1))
        ' A co-pay of the facility's patient, 15.00 of it refunded: the refund counts against its total.
        Insert("COPAY", "ID", idFac, "IDPATIENT", ids(2), "DATE", #7/8/2031#, "AMOUNT", 20D, "BALANCE", 20D)
        Insert("COPAYREFUND", "ID", idFac, "IDCOPAY", idFac, "DATEREFUND", #7/9/2031#, "REFUND", 15D)
        ' Receives the facility the dialog shows when it is opened after the cancelled one.
        Dim shown = 0
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptPayments)
                       If setup Is Nothing Then Return False
                       setup.RbProvider.Checked = False : setup.RbPatGroup.Checked = False : setup.RbFacility.Checked = True
                       setup.CmFacility.Value = idFac
                       setup.BtOK.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptPayments)
        text = PrintPreview()
        HasLine(text, "Refund", "15.00")
        ' 45.00 = 40.00 payment + 20.00 co-pay − 15.00 refund.
        HasLine(text, "Grand Total", "45.00")
        ' Picks the other facility and cancels, so that choice must not be kept.
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptPayments)
                       If setup Is Nothing Then Return False
                       setup.CmFacility.Value = idOther
                       setup.BtCancel.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptPayments)
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptPayments)
                       If setup Is Nothing Then Return False
                       ' Records the facility the dialog opens on, then cancels.
                       shown = setup.CmFacility.Value
                       setup.BtCancel.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptPayments)
        ' The user's last facility goes, as other reports start on it.
        App.Scalar("DELETE FROM USERDATA WHERE TYPE = " & CInt(UserData.TYPE.LASTSELECTED_FACILITY))
        ' The last confirmed facility comes back, not the one picked in the cancelled dialog.
        Assert.Equal(idFac, shown)
    End Sub

    <Fact>
    Public Sub AgingByInsuranceShowsTheLibraryReportInTheViewer()
        Prepare()
        ' Only the provider id is kept. The claim is 45 days old with 98.76 open.
        Dim idProv = AddClaim("Rptagingins", Today.AddDays(-45), 150D, 98.76D)(0)
        App.ClickMenu(Menu.Mn_RptAging)
        Dim setup = App.OpenForm(Of FrRptAging)()
        setup.RbGroupByInsurance.Checked = True : setup.ChIsDOS.Checked = False
        setup.CmProvider.Value = idProv
        setup.BtOk.PerformClick()
        Dim lines = ViewerLines()
        ' The row shows the date of service as MM/dd/yyyy next to the open amount, and the grand
        ' totals repeat that amount.
        Assert.Contains(lines, Function(l) l.Contains(Today.AddDays(-45).ToString("MM/dd/yyyy")) AndAlso l.Contains("98.76"))
        Assert.Contains(lines, Function(l) l.Contains("Grand Totals:") AndAlso l.Contains("98.76"))
    End Sub

    ''' <summary>A procedure code of its own; returns its id.</summary>
    Private Shared Function AddProc(ByVal code As String) As Integer
        Dim id = NewId()
        ' UNIT is 1; the code and name come from the given code, so each call's procedure stands
        ' apart.
        Insert("PROCCODE", "ID", id, "CODE", code, "NAME", "Proc " & code, "UNIT", 1)
        Return id
    End Function

    <Fact>
    Public Sub ChargesPrintAProvidersClaimLinesAndTotal()
        Prepare()
        Dim ids = AddClaim("Rptcharges", #8/8/2031#, 175D, 175D)
        ' One 175.00 line under a procedure code derived from the claim id.
        Insert("TRANSACT", "ID", ids(1), "IDCLAIMS", ids(1), "IDPROCCODE", AddProc("C" & ids(1)), "SERVFROM", #8/8/2031#, "SERVTO", #8/8/2031#, "UNITSDAYS", 1D, "UNITSCHARG", 175D, "CHARGES", 175D)
        App.ClickMenu(Menu.Mn_RptCharges)
        Dim setup = App.OpenForm(Of FrRptCharges)()
        setup.RbProvider.PerformClick() : setup.RbDOS.PerformClick()
        setup.CmProvider.Value = ids(0)
        setup.TxFrom.Value = #8/1/2031# : setup.TxTo.Value = #8/31/2031#
        setup.BtOK.PerformClick()
        Dim text = PrintPreview()
        ' The date appears twice on the line, around the patient's name.
        HasLine(text, "08/08/31", "Rptcharges, Amy", "08/08/31")
        HasLine(text, "C" & ids(1), "175.00")
        ' All other providers of the Referring type: the type stays chosen when the DOS button is clicked after it.
        Dim idRef = NewId()
        ' PROVIDER 0 puts this physician outside the practice's providers.
        Insert("PHYS", "ID", idRef, "CODE", "F" & idRef, "LASTNAME", "Ref" & ids(1), "FIRSTNAME", "Bo", "PROVIDER", 0)
        App.Scalar("UPDATE CLAIMS SET IDREFPROV = " & idRef & " WHERE ID = " & ids(1))
        App.ClickMenu(Menu.Mn_RptCharges)
        setup = App.OpenForm(Of FrRptCharges)()
        ' The type buttons are clicked before the DOS button, so the chosen type has to survive
        ' that later click.
        setup.RbOtherProvider.PerformClick() : setup.RbOtherProviderReferring.PerformClick() : setup.RbDOS.PerformClick()
        setup.BtOK.PerformClick()
        HasLine(PrintPreview(), "08/08/31", "Rptcharges, Amy", "08/08/31")
        ' Of the Ordering type, only under the provider who ordered it.
        Dim idOrd = NewId()
        Insert("PHYS", "ID", idOrd, "CODE", "O" & idOrd, "LASTNAME", "Ord" & ids(1), "FIRSTNAME", "Cy", "PROVIDER", 0)
        App.Scalar("UPDATE CLAIMS SET IDORDPROV = " & idOrd & " WHERE ID = " & ids(1))
        App.ClickMenu(Menu.Mn_RptCharges)
        setup = App.OpenForm(Of FrRptCharges)()
        setup.RbOtherProvider.PerformClick() : setup.RbOtherProviderOrdering.PerformClick() : setup.RbDOS.PerformClick()
        setup.BtOK.PerformClick()
        ' With an ordering provider added, the claim must be listed exactly once.
        Assert.Single(System.Text.RegularExpressions.Regex.Matches(PrintPreview(), "Rptcharges, Amy"))
        ' By procedures for all providers, each provider's procedure table shows its own dollars.
        Dim ids2 = AddClaim("Rptcharges2", #8/8/2031#, 60D, 60D)
        Dim idProc = CInt(App.Scalar("SELECT ID FROM PROCCODE WHERE CODE = 'C" & ids(1) & "'"))
        Insert("TRANSACT", "ID", ids2(1), "IDCLAIMS", ids2(1), "IDPROCCODE", idProc, "SERVFROM", #8/8/2031#, "SERVTO", #8/8/2031#, "UNITSDAYS", 1D, "UNITSCHARG", 60D, "CHARGES", 60D)
        ' The procedure picker the Procedures option opens: it ticks the shared procedure and
        ' presses OK.
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrRpChargesSelectProc Then Return False
                       SelectRows(f, "dvProcedures", idProc)
                       DirectCast(f, FrRpChargesSelectProc).BtOk.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptCharges)
        setup = App.OpenForm(Of FrRptCharges)()
        setup.RbProvider.PerformClick() : setup.CmProvider.Value = RalmeVio.Main.C_ID_ALLPROVIDERS : setup.ChProcedures.Checked = True
        setup.BtOK.PerformClick()
        text = PrintPreview()
        ' For the second provider the table shows 1.00 unit and 60.00, not the other provider's
        ' 175.00.
        HasLine(text, "C" & ids(1), "1.00", "60.00")
        ' By patient groups, a UB-04 claim lists its revenue and HCPCS codes in place of the procedures.
        Dim idGroup = NewId()
        Insert("PATGROUP", "ID", idGroup, "CODE", "G" & idGroup, "NAME", "Rpt group " & idGroup)
        App.Scalar("UPDATE PATIENT2 SET IDPATGROUP = " & idGroup & " WHERE ID = " & ids(2))
        ' The patient joins a new group and the claim is marked UB-04 before the group report
        ' runs.
        App.Scalar("UPDATE CLAIMS SET ISUB04 = 1 WHERE ID = " & ids(1))
        App.ClickMenu(Menu.Mn_RptCharges)
        setup = App.OpenForm(Of FrRptCharges)()
        setup.ChProcedures.Checked = False
        setup.RbPatGroup.PerformClick() : setup.RbDOS.PerformClick()
        setup.CmPatGroup.Value = RalmeVio.Main.C_ID_ALLPROVIDERS
        setup.TxFrom.Value = #8/1/2031# : setup.TxTo.Value = #8/31/2031#
        setup.BtOK.PerformClick()
        ' The line asserted in place of the procedure for the UB-04 claim.
        HasLine(PrintPreview(), "( n/a, n/a )")
    End Sub

    <Fact>
    Public Sub AdjustmentsPrintAnInsurersAdjustmentsOfAProvider()
        Prepare()
        Dim ids = AddClaim("Rptadjust", #9/9/2031#, 150D, 130D)
        ' The insurer becomes the claim's primary, and the report is filtered on both provider and
        ' insurer.
        Dim idIns = AddInsurer(ids)
        ' A 20.00 adjustment on the primary insurer's side.
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", #9/10/2031#, "PNBTYPE", RalmeVio.Main.CN_ADJUSTMENTS_3, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 20D)
        App.ClickMenu(Menu.Mn_RptAdjust)
        Dim setup = App.OpenForm(Of FrRptAdjustments)()
        setup.CmProvider.Value = ids(0) : setup.CmInsurance.Value = idIns
        setup.TxFrom.Value = #9/1/2031# : setup.TxTo.Value = #9/30/2031#
        setup.BtOK.PerformClick()
        Dim text = PrintPreview()
        HasLine(text, "Rptadjust, Amy", "150.00", "20.00")
        HasLine(text, "Amount:", "20.00")
        ' A second claim's adjustment sorts between two of the first claim's: each charge counts once.
        Dim idClaim2 = NewId()
        ' A second 70.00 claim of the same patient, provider and insurer.
        Insert("CLAIMS", "ID", idClaim2, "IDPATIENT", ids(2), "IDRENDPROV", ids(0), "DOS", #9/9/2031#, "FILEDATE", #9/9/2031#, "TOTALCHARG", 70D, "BALANCE", 70D, "IDINSURPRI", idIns, "IDINSURDET", idIns)
        Insert("PAYNADJ", "ID", idClaim2, "IDCLAIMS", idClaim2, "IDPATIENT", ids(2), "PNBDATE", #9/11/2031#, "PNBTYPE", RalmeVio.Main.CN_ADJUSTMENTS_3, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 5D)
        ' Dated between the first claim's first adjustment and the second claim's, so by date the
        ' first claim's rows are split by the second claim's.
        Insert("PAYNADJ", "ID", NewId(), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", #9/12/2031#, "PNBTYPE", RalmeVio.Main.CN_ADJUSTMENTS_3, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 5D)
        App.ClickMenu(Menu.Mn_RptAdjust)
        setup = App.OpenForm(Of FrRptAdjustments)()
        setup.CmProvider.Value = ids(0) : setup.CmInsurance.Value = idIns
        setup.TxFrom.Value = #9/1/2031# : setup.TxTo.Value = #9/30/2031#
        setup.BtOK.PerformClick()
        ' 220.00 = 150 + 70: each claim's charge is counted once, not once per adjustment row.
        HasLine(PrintPreview(), "Charge:", "220.00")
    End Sub

    ''' <summary>An insurer (its id also names the patient's policy) made the claim's primary; returns its id.</summary>
    Private Shared Function AddInsurer(ByVal ids() As Integer) As Integer
        ' The same id is used for the INSUR row and the patient's INSURDETAILS row.
        Dim idIns = NewId()
        Insert("INSUR", "ID", idIns, "CODE", "I" & idIns, "NAME", "Rpt Insurer")
        Insert("INSURDETAILS", "ID", idIns, "IDINSUR", idIns, "IDPATIENT", ids(2))
        ' The claim gets the insurer as its primary and the policy row as its details.
        App.Scalar("UPDATE CLAIMS SET IDINSURPRI = " & idIns & ", IDINSURDET = " & idIns & " WHERE ID = " & ids(1))
        Return idIns
    End Function

    <Fact>
    Public Sub AgingPaymentsShowTheMonthsClaimsPaymentsInTheViewer()
        Prepare()
        Dim ids = AddClaim("Rptagingpay", #10/10/2030#, 150D, 90D)
        ' A 60.00 primary payment forty days ago on the first claim.
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", Today.AddDays(-40), "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 60D)
        ' A second claim paid twice: one row with both payments, its charge counted once in the totals.
        Dim idClaim2 = ids(1) + 1
        ' Second claim: 200.00 charged with 70.00 and 30.00 paid, leaving a balance of 100.00.
        Insert("CLAIMS", "ID", idClaim2, "IDPATIENT", ids(2), "IDRENDPROV", ids(0), "DOS", #10/20/2030#, "FILEDATE", #10/20/2030#, "TOTALCHARG", 200D, "BALANCE", 100D)
        Insert("PAYNADJ", "ID", idClaim2, "IDCLAIMS", idClaim2, "IDPATIENT", ids(2), "PNBDATE", Today.AddDays(-40), "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 70D)
        Insert("PAYNADJ", "ID", idClaim2 + 1, "IDCLAIMS", idClaim2, "IDPATIENT", ids(2), "PNBDATE", Today.AddDays(-10), "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 30D)
        App.ClickMenu(Menu.Mn_RptAgingPayments)
        Dim setup = App.OpenForm(Of FrRptAgingPayments)()
        ' Year and month are those of the claims' dates of service.
        setup.NumYear.Value = 2030 : setup.NumMonth.Value = 10
        setup.CmProviders.Value = ids(0)
        setup.BtOk.PerformClick()
        Dim lines = ViewerLines()
        Assert.Contains(lines, Function(l) l.Contains("Rptagingpay, Amy") AndAlso l.Contains("60.00"))
        Assert.Contains(lines, Function(l) l.Contains("200.00") AndAlso l.Contains("100.00"))
        ' 350.00 = 150 + 200: the charges of both claims, the second counted once despite its two
        ' payments.
        Assert.Contains(lines, Function(l) l.Contains("Totals:") AndAlso l.Contains("350.00"))
    End Sub

    <Fact>
    Public Sub InsurancePaymentSummarySumsAnInsurersPayments()
        Prepare()
        Dim ids = AddClaim("Rptinspay", #11/11/2031#, 150D, 70D)
        Dim idIns = AddInsurer(ids)
        ' Two payments on the insurer's policy, 50.00 and 30.00, each a day apart within the
        ' month.
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "IDINSURDET", idIns, "PNBDATE", #11/12/2031#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 50D)
        Insert("PAYNADJ", "ID", ids(1) + 1, "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "IDINSURDET", idIns, "PNBDATE", #11/13/2031#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PRIMARY_1, "AMOUNT", 30D)
        App.ClickMenu(Menu.Mn_InsurancePayment)
        Dim setup = App.OpenForm(Of FrInsurancePaymentReport)()
        setup.RbFileDate.Checked = True
        setup.TxFrom.Value = #11/1/2031# : setup.TxTo.Value = #11/30/2031#
        setup.CmProvider.Value = ids(0) : setup.CmInsurance.Value = idIns
        setup.BtOK.PerformClick()
        setup.Close()
        Dim lines = ViewerLines()
        ' The insurer's code line carries 80.00 = 50 + 30.
        Assert.Contains(lines, Function(l) l.Contains("I" & idIns) AndAlso l.Contains("80.00"))
    End Sub

    <Fact>
    Public Sub ProceduresPayAndAdjShowTheChosenProceduresInTheViewer()
        Prepare()
        Dim ids = AddClaim("Rptprocpay", #12/12/2031#, 150D, 100D)
        Dim idProc = AddProc("Q" & ids(1))
        Insert("TRANSACT", "ID", ids(1), "IDCLAIMS", ids(1), "IDPROCCODE", idProc, "SERVFROM", #12/12/2031#, "SERVTO", #12/12/2031#, "UNITSDAYS", 1D, "UNITSCHARG", 150D, "CHARGES", 150D)
        ' The payment is tied to the service line through IDTRANSACT and to the claim.
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDTRANSACT", ids(1), "IDPATIENT", ids(2), "PNBDATE", #12/13/2031#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PATIENT_3, "IDPMTYPE", RalmeVio.Main.CN_CASH_1, "AMOUNT", 50D)
        App.ClickMenu(Menu.Mn_RptProceduresPayAdj)
        Dim setup = App.OpenForm(Of FrRptProcedures)()
        setup.TxFrom.Value = #12/1/2031# : setup.TxTo.Value = #12/31/2031#
        ' Only this procedure is ticked in the form's private list named dv.
        SelectRows(setup, "dv", idProc)
        setup.BtOK.PerformClick()
        Dim lines = ViewerLines()
        Assert.Contains(lines, Function(l) l.Contains("Q" & ids(1)) AndAlso l.Contains("50.00"))
    End Sub

    <Fact>
    Public Sub MonthlySummaryPrintsAProvidersMonth()
        Prepare()
        Dim ids = AddClaim("Rptmonthly", #3/3/2032#, 150D, 110D)
        Insert("TRANSACT", "ID", ids(1), "IDCLAIMS", ids(1), "IDPROCCODE", AddProc("M" & ids(1)), "SERVFROM", #3/3/2032#, "SERVTO", #3/3/2032#, "UNITSDAYS", 1D, "UNITSCHARG", 150D, "CHARGES", 150D)
        Insert("PAYNADJ", "ID", ids(1), "IDCLAIMS", ids(1), "IDPATIENT", ids(2), "PNBDATE", #3/4/2032#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "PNBTYPE2", RalmeVio.Main.CN_PATIENT_3, "IDPMTYPE", RalmeVio.Main.CN_CASH_1, "AMOUNT", 40D)
        App.ClickMenu(Menu.Mn_RptMonthlySummary)
        Dim setup = App.OpenForm(Of FrMonthlySum)()
        setup.RbProvider.Checked = True : setup.CmProvider.Value = ids(0)
        ' Index 2 of the month list, with the year of the claim.
        setup.CmMonthFrom.SelectedIndex = 2 : setup.TxYearFrom.Value = 2032
        setup.BtOk.PerformClick()
        Dim text = PrintPreview()
        HasLine(text, "Charges", "150.00")
        ' The grand total shows the 40.00 payment, while the charge line shows 150.00.
        HasLine(text, "Grand Total", "40.00")
    End Sub

    <Fact>
    Public Sub SalesTaxPrintsTheTaxOfTaxableCharges()
        Prepare()
        Dim ids = AddClaim("Rptsalestax", #4/4/2032#, 200D, 200D)
        Dim idProc = NewId()
        ' A taxable procedure with TAX 10 and one unit.
        Insert("PROCCODE", "ID", idProc, "CODE", "T" & idProc, "NAME", "Taxed", "UNIT", 1, "ISTAX", 1, "TAX", 10D)
        Insert("TRANSACT", "ID", ids(1), "IDCLAIMS", ids(1), "IDPROCCODE", idProc, "SERVFROM", #4/4/2032#, "SERVTO", #4/4/2032#, "UNITSDAYS", 1D, "UNITSCHARG", 200D, "CHARGES", 200D)
        App.ClickMenu(Menu.Mn_RptSalesTax)
        Dim setup = App.OpenForm(Of FrRptSalesTax)()
        setup.RbDOS.PerformClick() : setup.CmProvider.Value = ids(0)
        setup.TxFrom.Value = #4/1/2032# : setup.TxTo.Value = #4/30/2032#
        setup.BtOK.PerformClick()
        Dim text = PrintPreview()
        ' The charge holds the tax: 200 - 200 / 1.10.
        HasLine(text, "04/04/2032", "Rptsalestax, Amy")
        HasLine(text, "Total Charge", "200.00")
        ' 200 / 1.10 = 181.818..., and 200 − 181.82 = 18.18.
        HasLine(text, "Total Sales Tax", "18.18")
    End Sub

    ''' <summary>Checks the rows of a setup form's private list (field name) whose ID is given.</summary>
    Private Shared Sub SelectRows(ByVal form As Form, ByVal field As String, ByVal ParamArray ids() As Integer)
        ' Every row is written: True when its ID is in the list, False otherwise. The field is
        ' looked up as a non-public instance field by name.
        Dim dv = DirectCast(form.GetType().GetField(field, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), DataView)
        For Each r As DataRowView In dv
            r("_SELECT") = ids.Contains(CInt(r("ID")))
        Next
    End Sub

    ''' <summary>Ticks the rows of a select-mode grid whose ID is given by a click on their check box where the grid shows it, as a user does.</summary>
    Private Shared Sub ClickRows(ByVal grid As bsDataGrid, ByVal ParamArray ids() As Integer)
        Dim dv = DirectCast(grid.DataSource, DataView)
        ' The table style the grid is showing, read through DataGrid's non-public
        ' CurrentTableStyle property, gives the _SELECT column's display position.
        Dim shown = DirectCast(GetType(DataGrid).GetProperty("CurrentTableStyle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(grid), DataGridTableStyle)
        Dim col = shown.GridColumnStyles.IndexOf(shown.GridColumnStyles("_SELECT"))
        ' Row positions in the DataView are used as grid rows, so the view's order has to match
        ' what the grid shows.
        For row = 0 To dv.Count - 1
            If Not ids.Contains(CInt(dv(row)("ID"))) Then Continue For
            ' Moves the current cell onto the row first, in column 1, then clicks the middle of
            ' its check-box cell.
            grid.CurrentCell = New DataGridCell(row, 1)
            Dim cell = grid.GetCellBounds(row, col)
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
            For Each m In {"OnMouseDown", "OnMouseUp", "OnClick"}
                ' Mouse down, up and click are raised through the grid's non-public handlers in
                ' that order, with the same event arguments.
                GetType(bsDataGrid).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {e})
            Next
        Next
    End Sub

    <Fact>
    Public Sub FloatingCreditPrintsTheOpenCreditsOfAProvidersPatients()
        Prepare()
        Dim ids = AddClaim("Rptcredit", #5/5/2032#, 100D, 0D)
        ' A co-pay of 75.00 with 25.50 still open, dated on the claim's day.
        Insert("COPAY", "ID", ids(1), "IDPATIENT", ids(2), "AMOUNT", 75D, "BALANCE", 25.5D, "DATE", #5/5/2032#)
        App.ClickMenu(Menu.Mn_RptCreditBalance)
        Dim setup = App.OpenForm(Of FrRptCreditBalance)()
        ClickRows(setup.Grid1, ids(0))
        setup.BtOk.PerformClick()
        Dim text = PrintPreview("Rptcredit")
        ' The date is compared in the culture's short date form.
        HasLine(text, "Rptcredit, Amy", #5/5/2032#.ToShortDateString())
        HasLine(text, "Amount:", "75")
        HasLine(text, "Balance:", "25.5")
    End Sub

    <Fact>
    Public Sub AuditTrailPrintsThePeriodsActions()
        Prepare()
        ' Removes entries on that day from earlier runs; the range below covers the day on either
        ' side.
        App.Scalar("DELETE FROM AUDITTRAIL WHERE DACTION = '2001-01-02'")
        Insert("AUDITTRAIL", "ID", NewId(), "DACTION", #1/2/2001#, "TIME", "10:11:12", "MODULE", "Rptaudit", "ACTION", "Rpt edit", "USER", "DEMO")
        App.ClickMenu(Menu.Mn_AuditTrail)
        Dim setup = App.OpenForm(Of FrRptAuditTrail)()
        setup.CmAuditTrail.Value = RalmeVio.Main.C_ID_ALLPROVIDERS
        setup.TxFrom.Value = #1/1/2001# : setup.TxTo.Value = #1/3/2001#
        setup.BtOk.PerformClick()
        Dim text = PrintPreview()
        HasLine(text, "Rptaudit")
        HasLine(text, "Rpt edit", "DEMO")
    End Sub

    <Fact>
    Public Sub DiagnosisReportCountsEachPatientsVisitsWithTheCode()
        Prepare()
        Dim ids = AddClaim("Rptdiagnos", #6/6/2032#, 100D, 100D)
        Dim idDiag = NewId()
        ' The diagnosis is inserted raw, so the program's diagnosis list is reloaded before the
        ' setup combo is set to it.
        Insert("DIAGNOS", "ID", idDiag, "CODE", "Y" & idDiag, "NAME", "Rpt diagnosis", "VER", 10)
        RalmeVio.Main.DM.LoadAllDiagnosis(Nothing, -1, True)
        App.Scalar("UPDATE CLAIMS SET IDDIAGNOS1 = " & idDiag & " WHERE ID = " & ids(1))
        ' A second claim with the same code in its second diagnosis slot. The patient now has two
        ' visits with it, hence the count of 2.
        Insert("CLAIMS", "ID", ids(1) + 1, "IDPATIENT", ids(2), "IDRENDPROV", ids(0), "IDDIAGNOS2", idDiag, "DOS", #6/7/2032#, "FILEDATE", #6/7/2032#)
        App.ClickMenu(Menu.Mn_RptDiagnosList)
        Dim setup = App.OpenForm(Of FrDiagnosReportSetup)()
        setup.RbICD10.Checked = True : setup.CmDiagnos10.Value = idDiag
        setup.CmInsurances.Value = RalmeVio.Main.C_ID_ALLPROVIDERS
        setup.TxFrom.Value = #6/1/2032# : setup.TxTo.Value = #6/30/2032#
        setup.BtPrint.PerformClick()
        setup.Close()
        Dim lines = ViewerLines()
        Assert.Contains(lines, Function(l) l.Contains("Rptdiagnos") AndAlso l.Contains(" 2"))
        ' For one chosen insurer, only that insurer's claim counts.
        Dim idIns = AddInsurer(ids)
        ' Only the first claim gets the insurer, so filtering on that insurer must count 1.
        App.Scalar("UPDATE CLAIMS SET IDINSUR = " & idIns & " WHERE ID = " & ids(1))
        App.ClickMenu(Menu.Mn_RptDiagnosList)
        setup = App.OpenForm(Of FrDiagnosReportSetup)()
        setup.RbICD10.Checked = True : setup.CmDiagnos10.Value = idDiag
        setup.CmInsurances.Value = idIns
        setup.TxFrom.Value = #6/1/2032# : setup.TxTo.Value = #6/30/2032#
        setup.BtPrint.PerformClick()
        setup.Close()
        Assert.Contains(ViewerLines(), Function(l) l.Contains("Rptdiagnos") AndAlso l.EndsWith(" 1"))
    End Sub

    <Fact>
    Public Sub ProvidersAndReferringPhysiciansPrintTheChosenOnes()
        Prepare()
        ' Two providers each with a claim; only the first is ticked. Its name must print and the
        ' other's must not.
        Dim idProv = AddClaim("Rptprovs", #6/6/2032#, 100D, 100D)(0)
        AddClaim("Rptprovsnot", #6/6/2032#, 100D, 100D)
        Dim idRef = NewId()
        ' PROVREF 1 makes this physician appear in the referring physicians' list.
        Insert("PHYS", "ID", idRef, "CODE", "F" & idRef, "LASTNAME", "Refrptphys", "FIRSTNAME", "Bo", "PROVREF", 1)
        App.ClickMenu(Menu.Mn_RptProviders)
        Dim setup As Form = App.OpenForm(Of FrProvidersRep)()
        ClickRows(DirectCast(setup, FrProvidersRep).Grid1, idProv)
        DirectCast(setup, FrProvidersRep).BtOk.PerformClick()
        Dim text = PrintPreview("DocRptprovs")
        Assert.Contains("DocRptprovs", text)
        Assert.DoesNotContain("DocRptprovsnot", text)
        App.ClickMenu(Menu.Mn_RptReferringPhysician)
        setup = App.OpenForm(Of FrReferringPhysician)()
        ClickRows(DirectCast(setup, FrReferringPhysician).Grid1, idRef)
        DirectCast(setup, FrReferringPhysician).BtOk.PerformClick()
        Assert.Contains("Refrptphys", PrintPreview("Refrptphys"))
    End Sub

    <Fact>
    Public Sub ReferralsListTheReferringPhysiciansOfAProvidersNewPatients()
        Prepare()
        Dim ids = AddClaim("Rptreferral", #6/6/2032#, 100D, 100D)
        Dim idRef = NewId()
        Insert("PHYS", "ID", idRef, "CODE", "F" & idRef, "LASTNAME", "Refrptreferral", "FIRSTNAME", "Cy", "PROVREF", 1)
        ' The referring physician goes on the patient, with the patient's DATE inside the report's
        ' range.
        App.Scalar("UPDATE PATIENT2 SET IDPHYSREF = " & idRef & ", DATE = '2032-06-06' WHERE ID = " & ids(2))
        App.ClickMenu(Menu.Mn_RptReferrals)
        Dim setup = App.OpenForm(Of FrReferrals)()
        setup.CmProvider.Value = ids(0)
        setup.TxFrom.Value = #6/1/2032# : setup.TxTo.Value = #6/30/2032#
        setup.BtOk.PerformClick()
        HasLine(PrintPreview("Refrptreferral"), "Refrptreferral")
        ' Dates entered the wrong way round are swapped.
        App.ClickMenu(Menu.Mn_RptReferrals)
        setup = App.OpenForm(Of FrReferrals)()
        setup.CmProvider.Value = ids(0)
        ' From is after To here, and the same line must still print.
        setup.TxFrom.Value = #6/30/2032# : setup.TxTo.Value = #6/1/2032#
        setup.BtOk.PerformClick()
        HasLine(PrintPreview("Refrptreferral"), "Refrptreferral")
    End Sub

    <Fact>
    Public Sub PatientGroupsListTheChosenGroupsPatients()
        Prepare()
        Dim idGroup = NewId()
        Insert("PATGROUP", "ID", idGroup, "CODE", "G" & idGroup, "NAME", "Rpt group " & idGroup)
        Dim idPat = AddPatient("Rptgrouped", "Gil", #7/7/1977#)
        App.Scalar("UPDATE PATIENT2 SET IDPATGROUP = " & idGroup & " WHERE ID = " & idPat)
        App.ClickMenu(Menu.Mn_RptPatGroups)
        Dim setup = App.OpenForm(Of FrRptPatientsPerPatGroup)()
        For Each r As DataGridViewRow In setup.GridPatGroups.Rows
            ' Each row's selection is set from the Id of its bound item, so only the new group
            ' stays selected.
            r.Selected = DirectCast(r.DataBoundItem, arPatGroups.drPatGroup).Id = idGroup
        Next
        setup.BtOk.PerformClick()
        Dim text = PrintPreview("Rptgrouped")
        HasLine(text, "Rptgrouped", "Gil")
        Assert.Contains("Rpt group " & idGroup, text)
    End Sub

    <Fact>
    Public Sub InsuredAndInsurancePatientsShowAnInsurersPatientsInTheViewer()
        Prepare()
        Dim idPat = AddPatient("Rptinsured", "Ina", #8/8/1988#)
        Dim idIns = NewId()
        Insert("INSUR", "ID", idIns, "CODE", "I" & idIns, "NAME", "Rpt Insurer " & idIns)
        ' An active primary policy with its own ID number, which both viewer reports must show.
        Insert("INSURDETAILS", "ID", idIns, "IDINSUR", idIns, "IDPATIENT", idPat, "INSTYPE", "Primary", "ISACTIVE", 1, "IDNO", "N" & idIns)
        App.ClickMenu(Menu.Mn_RptInsured)
        Dim insured = App.OpenForm(Of FrInsured)()
        insured.CmInsurance.Value = idIns
        insured.BtOk.PerformClick()
        Assert.Contains(ViewerLines(), Function(l) l.Contains("Rptinsured, Ina") AndAlso l.Contains("N" & idIns))
        App.ClickMenu(Menu.Mn_RptInsuredPatients)
        Dim patients = App.OpenForm(Of FrInsurancePatients)()
        patients.CmInsur.Value = idIns
        patients.BtOK.PerformClick()
        Assert.Contains(ViewerLines(), Function(l) l.Contains("Rptinsured") AndAlso l.Contains("N" & idIns))
    End Sub

    <Fact>
    Public Sub TelephoneListsAndPatientDetailPrintTheChosenPatients()
        Prepare()
        Dim ids = AddClaim("Rptphones", #9/9/2032#, 100D, 100D)
        Dim idPat = ids(2)
        ' The phone number must print, checked by its middle digits 666, along with the SSN.
        App.Scalar("UPDATE PATIENT2 SET HOMEPHONE = '5556667777', SSN = '6789' WHERE ID = " & idPat)
        ' A patient with no provider of their own is printed too.
        Dim idNoProvider = AddPatient("Rptnoprovider", "Bo", #2/2/1980#)
        ' One handler per picker: a handler that took a dialog is dropped.
        For i = 1 To 2
            ' The same handler is registered twice; each copy answers either picker, choosing the
            ' list field and OK button by the form's type.
            App.OnForm(Function(f)
                           Dim phones = TryCast(f, FrRptPhonesSelectPat), detail = TryCast(f, FrRptPatDetailSelectPat)
                           If phones Is Nothing AndAlso detail Is Nothing Then Return False
                           SelectRows(f, If(phones IsNot Nothing, "dvPat", "dvPatient"), idPat, idNoProvider)
                           ' OK is queued with BeginInvoke, so it is pressed from the picker's own
                           ' loop after the rows are ticked.
                           f.BeginInvoke(New Action(AddressOf If(phones IsNot Nothing, phones.BtOk, detail.BtOk).PerformClick))
                           Return True
                       End Function)
        Next
        App.ClickMenu(Menu.Mn_Phones)
        HasLine(PrintPreview("Rptphones"), "Rptphones", "666")
        App.ClickMenu(Menu.Mn_RptPatDetail)
        Dim text = PrintPreview("Rptphones")
        Assert.Contains(#1/5/1970#.ToShortDateString(), text)
        HasLine(text, "Provider", "DocRptphones, Al")
        HasLine(text, "SSN", "6789")
        Assert.Contains("Rptnoprovider", text)
    End Sub

    <Fact>
    Public Sub PriorAuthorizationsPrintTheChosenAuthorizations()
        Prepare()
        Dim ids = AddClaim("Rptpriorauth", #6/6/2032#, 100D, 100D)
        ' Three of ten visits used. MAXDATE is given explicitly rather than left to Insert's
        ' default.
        Insert("PRIORAUT", "ID", ids(1), "IDPATIENT", ids(2), "CODE", "A" & ids(1), "DESCRP", "Rpt auth", "MAXVISITS", 10, "VISITED", 3, "MAXDATE", #12/30/1899#)
        App.ClickMenu(Menu.Mn_PriorAuth)
        Dim setup = App.OpenForm(Of FrPriorAutRep)()
        SelectRows(setup, "dvPriorAut", ids(1))
        setup.BtOk.PerformClick()
        Dim text = PrintPreview("Rptpriorauth")
        HasLine(text, "A" & ids(1), "Rpt auth", "3")
    End Sub

    <Fact>
    Public Sub SchedulesPrintAProvidersAppointments()
        Prepare()
        Dim ids = AddClaim("Rptsched", #6/7/2032#, 100D, 100D)
        Dim day = #6/7/2032#
        ' An appointment of the provider's on the report day; SCHEDFR and SCHEDTO use the
        ' program's own values.
        Insert("SCHEDPAT", "ID", ids(1), "IDPROV", ids(0), "DATE", day, "IDPAT", ids(2), "LASTNAME", "Rptsched", "FIRSTNAME", "Amy", "SCHEDFR", 600, "SCHEDTO", 630)
        App.ClickMenu(Menu.Mn_RptSchedGetProv)
        Dim setup = App.OpenForm(Of FrRptSchedGetProv)()
        setup.RbDay.Checked = True : setup.TxDate.Value = day
        setup.CmProvider.Value = ids(0)
        setup.BtOk.PerformClick()
        Assert.Contains("Rptsched", PrintPreview("Rptsched"))
        ' Consolidated, the day's last slot prints too.
        Dim slots = RalmeVio.Main.SH.GetSchProvDay(ids(0), day, -1)
        Dim lastFr = slots.Item(slots.Count - 1).TimeFr
        Insert("SCHEDPAT", "ID", ids(1) + 2, "IDPROV", ids(0), "DATE", day, "IDPAT", AddPatient("Rptschedlast", "Ann", #1/5/1970#), "LASTNAME", "Rptschedlast", "FIRSTNAME", "Ann", "SCHEDFR", lastFr, "SCHEDTO", lastFr + slots.Item(0).Duration)
        App.ClickMenu(Menu.Mn_RptSchedGetProv)
        setup = App.OpenForm(Of FrRptSchedGetProv)()
        setup.RbDay.Checked = True : setup.TxDate.Value = day : setup.ChConsolidate.Checked = True
        setup.CmProvider.Value = ids(0)
        setup.BtOk.PerformClick()
        Assert.Contains("Rptschedlast", PrintPreview("Rptsched"))
        ' Hours/patients: the week that holds the appointment.
        App.ClickMenu(Menu.Mn_RptSchedGetProv2)
        Dim hours = App.OpenForm(Of FrRptSchedGetProv2)()
        ' The week in entry 20 of the week list; the appointment goes on the day after that week's
        ' date.
        Dim week = CDate(hours.CmWeek.Items(20))
        Insert("SCHEDPAT", "ID", ids(1) + 1, "IDPROV", ids(0), "DATE", week.AddDays(1), "IDPAT", ids(2), "LASTNAME", "Rptsched", "FIRSTNAME", "Amy", "SCHEDFR", 600, "SCHEDTO", 630)
        hours.CmProvider.Value = ids(0)
        hours.BtOk.PerformClick()
        Dim text = PrintPreview("DocRptsched")
        Assert.Contains("DocRptsched, Al", text)
        Assert.Contains("8.00h, 1 pat.", text)
    End Sub

    <Fact>
    Public Sub RecallPrintsThePatientsLastSeenInTheMonth()
        Prepare()
        ' A claim in the month the recall is run for, so the patient is found by last visit.
        Dim ids = AddClaim("Rptrecall", #2/9/2029#, 100D, 100D)
        App.ClickMenu(Menu.Mn_Recall)
        Dim setup = App.OpenForm(Of FrRecall)()
        setup.RbLastVisit.Checked = True : setup.RbTelephoneList.Checked = True
        setup.CmMonthFrom.SelectedIndex = 1 : setup.TxYearFrom.Value = 2029
        setup.BtFind.PerformClick()
        ' The recall's private list has an IDPATIENT column; only the test's patient is ticked.
        Dim dv = DirectCast(GetType(FrRecall).GetField("dvPat", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(setup), DataView)
        For Each r As DataRowView In dv
            r("_SELECT") = CInt(r("IDPATIENT")) = ids(2)
        Next
        ' The greeting ends with a character above &HFFFF, which a .NET string holds as two UTF-16
        ' units.
        setup.TxDearText.Text = "Please call us " & Char.ConvertFromUtf32(&H1F600)
        setup.BtOk.PerformClick()
        setup.Close()
        HasLine(PrintPreview("Rptrecall"), "Rptrecall")
        ' A letter with a logo, saved to the patient's documents when the preview closes.
        Dim logo = Path.Combine(TestEnv.NewFolder("logo"), "logo.png"), letter = Path.Combine(TestEnv.NewFolder("letter"), "Recall.DOC")
        ' A blank 40 by 20 PNG written to a new folder, used as the letter's logo.
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' The save dialog gets the letter's path and type and is confirmed with Save.
        App.OnForm(Function(f)
                       Dim save = TryCast(f, FrGetNewFileName)
                       If save Is Nothing Then Return False
                       save.TxFile.Text = letter : save.TxType.Text = "Letter"
                       save.BtSave.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Recall)
        setup = App.OpenForm(Of FrRecall)()
        setup.RbLastVisit.Checked = True : setup.RbPrintLetter.Checked = True : setup.TxLogo.Text = logo
        setup.CmMonthFrom.SelectedIndex = 1 : setup.TxYearFrom.Value = 2029
        setup.BtFind.PerformClick()
        dv = DirectCast(GetType(FrRecall).GetField("dvPat", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(setup), DataView)
        For Each r As DataRowView In dv
            r("_SELECT") = CInt(r("IDPATIENT")) = ids(2)
        Next
        setup.BtOk.PerformClick()
        setup.Close()
        App.OpenForm(Of FrPreviewRepSys)().Close()
        ' The patient's documents record the letter at exactly the path typed in the dialog.
        Assert.Equal(letter, CStr(App.Scalar("SELECT SAVEDPATH FROM PATDOCS WHERE IDPAT = " & ids(2))).Trim)
    End Sub

    <Fact>
    Public Sub ChargesByProcedureShowTheChosenProceduresChargesInTheViewer()
        Prepare()
        Dim ids = AddClaim("Rptproccharge", #7/7/2032#, 125D, 125D)
        ' A 125.00 line under a procedure code of its own.
        Dim idProc = AddProc("K" & ids(1))
        Insert("TRANSACT", "ID", ids(1), "IDCLAIMS", ids(1), "IDPROCCODE", idProc, "SERVFROM", #7/7/2032#, "SERVTO", #7/7/2032#, "UNITSDAYS", 1D, "UNITSCHARG", 125D, "CHARGES", 125D)
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptProcedureCharges)
                       If setup Is Nothing Then Return False
                       setup.RbDoS.Checked = True : setup.CmProviders.Value = ids(0)
                       setup.TxFrom.Value = #7/1/2032# : setup.TxTo.Value = #7/31/2032#
                       SelectRows(setup, "dv", idProc)
                       ' The grid keeps its current row in edit until the focus leaves it for OK, as a user's click does.
                       setup.Grid1.Focus() : setup.BtOK.Focus()
                       ' Clicked from the form's own loop, not this timer's tick, so a message box it shows is answered.
                       setup.BeginInvoke(New Action(Sub()
                                                        setup.BtOK.PerformClick()
                                                        setup.Close()
                                                    End Sub))
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptProcedureCharges)
        ' The queued OK raised no message box.
        Assert.Empty(App.Messages)
        Dim lines = ViewerLines()
        Assert.Contains(lines, Function(l) l.Contains("K" & ids(1) & " - Proc"))
        Assert.Contains(lines, Function(l) l.Contains("PATIENT PAY") AndAlso l.Contains("1.00") AndAlso l.Contains("125.00"))
        ' The provider's name is asserted without a space after the comma.
        Assert.Contains(lines, Function(l) l.Contains("DocRptproccharge,Al"))
    End Sub

    <Fact>
    Public Sub ProofOfServiceFillsThePdfFormOfEachChosenPatient()
        Prepare()
        Dim idPat = AddPatient("Rptproof", "Pat", #3/3/1973#)
        ' A replaced primary insurance stays on file, inactive, beside the active one.
        Dim idIns = NewId()
        Insert("INSUR", "ID", idIns, "CODE", "P" & idIns, "NAME", "Posinsur")
        Insert("INSURDETAILS", "ID", idIns, "IDPATIENT", idPat, "IDINSUR", idIns, "INSTYPE", "Primary", "ISACTIVE", 0, "IDNO", "OLD" & idIns)
        Insert("INSURDETAILS", "ID", idIns + 1, "IDPATIENT", idPat, "IDINSUR", idIns, "INSTYPE", "Primary", "ISACTIVE", 1, "IDNO", "NEW" & idIns)
        ' A folder named after the patient id; the file pattern below must match exactly one PDF.
        Dim folder = Path.Combine(Path.GetTempPath(), "pos" & idPat)
        Directory.CreateDirectory(folder)
        App.ClickMenu(Menu.Mn_PrOfSer)
        Dim setup = App.OpenForm(Of FrProofOfService)()
        setup.TxDestinationPath.Text = folder
        setup.SelectPatientById(idPat)
        setup.BtGenerate.PerformClick()
        setup.Close()
        Dim pdf = Directory.GetFiles(folder, "POS_*.pdf").Single()
        Dim fields = New iTextSharp.text.pdf.PdfReader(pdf).AcroFields
        ' The form holds last then first name with a space, and the ID number of the active
        ' policy, not the inactive one.
        Assert.Equal("Rptproof Pat", fields.GetField("TxPatientLastFirst"))
        Assert.Equal("NEW" & idIns, fields.GetField("TxPriIDNo"))
        ' Removes the folder and the generated PDF.
        Directory.Delete(folder, True)
    End Sub

End Class
