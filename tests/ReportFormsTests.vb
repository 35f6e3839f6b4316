' Runs the reports that open setup or picker forms of their own from their menu items, then checks
' what each one produces: printed PDF text, a filled PDF form, an xlsx workbook, a saved document,
' or the template list. Each test seeds rows with fixed ids and deletes them first, so a rerun
' finds no leftovers. Handlers for the dialogs are registered with App.OnForm before the menu
' click, because the forms they answer open during that click. A handler returns False for forms
' it does not handle. Reflection reaches private fields such as the pickers' DataViews and the
' inner controls of the platform's file dialogs.
Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>The reports with forms of their own (Super Bill, DWC Form RFA, UB-04 report), run from their menu items.</summary>
Public Class ReportFormsTests

    <Fact>
    Public Sub SuperBillPrintsTheChosenPatient()
        ' Prepare chooses the PDF printer and Letter paper, which PrintPreview needs so it can
        ' find the super bill among the printed PDFs.
        ReportTests.Prepare()
        Dim idPat = ReportTests.AddPatient("Rptsuperbill", "Sue", #1/5/1970#)
        ' The provider row is deleted before it is inserted so its fixed id cannot collide. The
        ' patient's IDPHYSPROV then points at this provider, whose last name Docsuper the printed
        ' page must show.
        App.Scalar("DELETE FROM PHYS WHERE ID = 990301")
        ReportTests.Insert("PHYS", "ID", 990301, "CODE", "RSB1", "LASTNAME", "Docsuper", "FIRSTNAME", "Al", "PROVIDER", 1)
        App.Scalar("UPDATE PATIENT2 SET IDPHYSPROV = 990301 WHERE ID = " & idPat)
        ' A patient printed before, whose last visit's diagnosis the claimless patient must not get.
        Dim idPrev = ReportTests.AddPatient("Rptsuperbila", "Sam", #1/5/1970#)
        App.Scalar("UPDATE PATIENT2 SET IDPHYSPROV = 990301 WHERE ID = " & idPrev)
        ' Only the second patient gets a claim, and that claim's service line carries the
        ' diagnosis. Sue has no claim at all, so Z99.SB can only reach her page by carrying over
        ' from the patient printed before her.
        App.Scalar("DELETE FROM DIAGNOS WHERE ID = 990301") : App.Scalar("DELETE FROM CLAIMS WHERE ID = 990304") : App.Scalar("DELETE FROM TRANSACT WHERE ID = 990304")
        ReportTests.Insert("DIAGNOS", "ID", 990301, "CODE", "Z99.SB", "NAME", "Sbdiag")
        ReportTests.Insert("CLAIMS", "ID", 990304, "IDPATIENT", idPrev, "IDRENDPROV", 990301, "DOS", #6/6/2032#, "FILEDATE", #6/6/2032#)
        ReportTests.Insert("TRANSACT", "ID", 990304, "IDCLAIMS", 990304, "IDDIAGNOS", 990301)
        ' Answers the patient picker the menu click opens. It ticks both patients in the picker's
        ' private dvPat through the _SELECT column and presses OK. Any other form gets False.
        App.OnForm(Function(f)
                       Dim pick = TryCast(f, FrRptSuperBillSelectPat)
                       If pick Is Nothing Then Return False
                       Dim dv = DirectCast(GetType(FrRptSuperBillSelectPat).GetField("dvPat", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pick), DataView)
                       For Each r As DataRowView In dv
                           ' Every row is written, so ticks left from earlier runs are cleared and
                           ' only these two patients stay selected.
                           r("_SELECT") = CInt(r("ID")) = idPat OrElse CInt(r("ID")) = idPrev
                       Next
                       pick.BtOk.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_SuperBill)
        ' With the picker answered, the super bill's own setup form is open. The steps are: not a
        ' new patient, diagnoses taken from the last visit, then OK, which brings up the preview.
        Dim setup = App.OpenForm(Of FrSuperBill)()
        setup.ChIsNewPatient.Checked = False
        setup.RbLastVisit.PerformClick()
        setup.BtOk.PerformClick()
        ' Passing Sue's last name as the mark makes PrintedPdf accept only a PDF whose text holds
        ' it, rather than matching on the preview's window title.
        Dim text = ReportTests.PrintPreview("Rptsuperbill")
        Assert.Contains("Super Bill", text)
        Assert.Contains("Sue", text)
        Assert.Contains("Docsuper", text)
        Assert.Contains("Z99.SB", text)
        ' The text is split into pages at form feeds (ChrW(12)). Single also requires that exactly
        ' one page mentions Sue, and that page must not carry the diagnosis found elsewhere in the
        ' output.
        Assert.DoesNotContain("Z99.SB", text.Split(ChrW(12)).Single(Function(page) page.Contains("Sue")))
    End Sub
    ''' <summary>Mono's file dialog (a form of its own): types this file name and clicks its Save/Open button.</summary>
    Private Shared Function AcceptFileDialog(ByVal f As Form, ByVal fileName As String) As Boolean
        ' The platform dialog is a plain Form whose private owner field holds the FileDialog
        ' component. A form without that field, or whose owner is not a FileDialog, returns False
        ' so other handlers can take it.
        Dim owner = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim dialog = If(owner Is Nothing, Nothing, TryCast(owner.GetValue(f), FileDialog))
        If dialog Is Nothing Then Return False
        Dim box = GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The name goes into the dialog's private file-name combo box, and the form's AcceptButton
        ' then confirms it as the Save or Open button would.
        DirectCast(box.GetValue(dialog), ComboBox).Text = fileName
        f.AcceptButton.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub RfaFillsTheFormsFieldsIntoTheSavedPdf()
        ' No Prepare here: nothing is printed, and the filled form is written to the path the file
        ' dialog is answered with.
        App.OpenMain() : App.ClearAnswers()
        App.Scalar("DELETE FROM PHYS WHERE ID = 990302")
        ' This provider's first and last name and NPI are what the form's Name and NPI Number
        ' fields must carry.
        ReportTests.Insert("PHYS", "ID", 990302, "CODE", "RRFA1", "LASTNAME", "Docrfa", "FIRSTNAME", "Bo", "PROVIDER", 1, "PROVNPI", "1234567893")
        Dim file = Path.Combine(Path.GetTempPath(), "rfa.pdf")
        ' Removes any file from an earlier run, so the reader below can only see this run's
        ' output.
        IO.File.Delete(file)
        App.OnForm(Function(f) AcceptFileDialog(f, file))
        App.ClickMenu(Menu.Mn_RFA)
        Dim rfa = App.OpenForm(Of FrRFA)()
        rfa.Ch1.Checked = True
        rfa.TxLastName.Text = "Rfalast" : rfa.TxFirstName.Text = "Rita"
        rfa.TxService1.Text = "Physical therapy"
        ' The provider combo is set by id to the row inserted above.
        rfa.CmProvider.Value = 990302
        ' OK opens the save dialog, which the handler registered before the menu click answers,
        ' and the filled PDF is written there.
        rfa.BtOK.PerformClick()
        rfa.Close()
        ' iTextSharp's AcroFields reads the form fields back. The name field is trimmed before
        ' comparing, the date must be today's as MM/dd/yyyy, and the birth date stays empty
        ' because none was typed.
        Dim fields = New iTextSharp.text.pdf.PdfReader(file).AcroFields
        IO.File.Delete(file)
        Assert.Equal("Rfalast, Rita", fields.GetField("Name Last First Middle").Trim)
        Assert.Equal("Bo Docrfa", fields.GetField("Name"))
        Assert.Equal("1234567893", fields.GetField("NPI Number"))
        Assert.Equal("Physical therapy", fields.GetField("ServiceGood Requested RequiredRow1"))
        Assert.Equal(Today.ToString("MM/dd/yyyy"), fields.GetField("Date"))
        Assert.Equal("", fields.GetField("Date of Birth MMDDYYYY"))
    End Sub
    <Fact>
    Public Sub Ub04ReportWritesTheClaimLinesWithTheirPaymentsToAnXlsx()
        App.OpenMain() : App.ClearAnswers()
        Dim idPat = ReportTests.AddPatient("Rptubfour", "Uma", #1/5/1970#)
        App.Scalar("DELETE FROM CLAIMS WHERE ID = 990303")
        App.Scalar("DELETE FROM TRANSACT WHERE ID = 990303")
        App.Scalar("DELETE FROM PAYNADJ WHERE ID = 990303")
        App.Scalar("DELETE FROM PAYNADJDETAILS WHERE ID = 990303")
        ' One UB-04 claim with a single 200.00 service line, and one 50.00 payment whose detail
        ' row ties it to that line. The workbook row should read charge 200, paid 50, and balance
        ' 150 = 200 − 50.
        ReportTests.Insert("CLAIMS", "ID", 990303, "IDPATIENT", idPat, "ISUB04", 1, "DOS", #6/6/2032#, "FILEDATE", #6/6/2032#, "TOTALCHARG", 200D, "BALANCE", 150D)
        ReportTests.Insert("TRANSACT", "ID", 990303, "IDCLAIMS", 990303, "IDPATIENT", idPat, "SERVFROM", #6/6/2032#, "SERVTO", #6/6/2032#, "UNITSDAYS", 1D, "UNITSCHARG", 200D, "CHARGES", 200D)
        ReportTests.Insert("PAYNADJ", "ID", 990303, "IDCLAIMS", 990303, "IDPATIENT", idPat, "PNBDATE", #6/10/2032#, "PNBTYPE", RalmeVio.Main.CN_PAYMENT_1, "AMOUNT", 50D)
        ReportTests.Insert("PAYNADJDETAILS", "ID", 990303, "IDPAYNADJ", 990303, "IDTRANSACT", 990303, "AMOUNT", 50D)
        ' A fresh, empty folder, so the file pattern below can only match this run's workbook.
        Dim dir = Path.Combine(Path.GetTempPath(), "ub04report")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' First dialog is the report's setup, limited to dates of service across the claim's
        ' month. OK is queued with BeginInvoke, so it is pressed from the form's own message loop
        ' after this handler has returned.
        App.OnForm(Function(f)
                       Dim setup = TryCast(f, FrRptUB04ServiceLines)
                       If setup Is Nothing Then Return False
                       setup.RbDateOfService.Checked = True
                       setup.TxDateFrom.Value = #6/1/2032# : setup.TxDateTo.Value = #6/30/2032#
                       f.BeginInvoke(New Action(AddressOf setup.BtOK.PerformClick))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       ' The folder browser (Mono's dialog form): the user picks the folder.
                       Dim owner = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                       Dim browser = If(owner Is Nothing, Nothing, TryCast(owner.GetValue(f), FolderBrowserDialog))
                       If browser Is Nothing Then Return False
                       browser.SelectedPath = dir
                       ' Setting DialogResult on the modal dialog form closes it with OK, so the
                       ' browser hands back the folder put in SelectedPath.
                       f.DialogResult = DialogResult.OK
                       Return True
                   End Function)
        ' Third handler: it returns False until App.Messages holds a message, then closes the
        ' setup form that is still open.
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrRptUB04ServiceLines OrElse App.Messages.Count < 1 Then Return False
                       f.Close()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_RptUB04)

        ' Then the file opens in the spreadsheet program (excel.exe), with no "Excel is missing".
        Assert.StartsWith("Report generated at", App.Messages.Single())
        ' Single fails if no workbook, or more than one, was written under the expected name
        ' pattern.
        Dim file = Directory.GetFiles(dir, "melvenia_ub04_report_*.xlsx").Single()
        Using wb As New ClosedXML.Excel.XLWorkbook(file)
            Dim ws = wb.Worksheet("UB-04 Report")
            ' Finds a column by its header text in row 1. First throws if that header is missing.
            Dim col = Function(name As String) ws.Row(1).CellsUsed().First(Function(c) c.GetString() = name).Address.ColumnNumber
            ' The patient's row is found by its PATIENTNAME cell, written last name, comma, first
            ' name.
            Dim row = ws.RowsUsed().Single(Function(r) r.Cell(col("PATIENTNAME")).GetString() = "Rptubfour, Uma")
            Assert.Equal(200D, row.Cell(col("CHARGE")).GetValue(Of Decimal)())
            Assert.Equal(50D, row.Cell(col("PAID")).GetValue(Of Decimal)())
            Assert.Equal(150D, row.Cell(col("BALANCE")).GetValue(Of Decimal)())
        End Using
        ' Removes the folder and the workbook written into it.
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub DocumentCreatorFillsANewTemplateFromThePatientAndSavesAndPrintsIt()
        ReportTests.Prepare()
        Dim idPat = ReportTests.AddPatient("Rptdocument", "Dora", #1/5/1970#)
        App.Scalar("DELETE FROM CLAIMS WHERE ID = 990304")
        App.Scalar("DELETE FROM TRANSACT WHERE ID = 990304")
        App.Scalar("DELETE FROM PROCCODE WHERE ID = 990304")
        ' The claim and its service line reuse ids that the super bill test also uses. Both tests
        ' delete those rows first, so either can run first. The line points at a procedure code of
        ' its own.
        ReportTests.Insert("PROCCODE", "ID", 990304, "CODE", "D9904", "NAME", "Letter visit")
        ReportTests.Insert("CLAIMS", "ID", 990304, "IDPATIENT", idPat, "DOS", #3/4/2033#, "FILEDATE", #3/4/2033#)
        ReportTests.Insert("TRANSACT", "ID", 990304, "IDCLAIMS", 990304, "IDPATIENT", idPat, "IDPROCCODE", 990304, "SERVFROM", #3/4/2033#, "SERVTO", #3/4/2033#, "UNITSDAYS", 1D)
        Dim dir = TestEnv.NewFolder("documents")
        Dim doc = Path.Combine(dir, "Dora.DOC")
        ' The patient and then the claim's line, ticked in their lists, and Next.
        Dim pick = Function(f As Form, list As String, id As Integer)
                       Dim dv = DirectCast(f.GetType().GetField(list, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataView)
                       For Each r As DataRowView In dv
                           r("_SELECT") = CInt(r("ID")) = id
                       Next
                       DirectCast(f.GetType().GetProperty("BtNext", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Button).PerformClick()
                       Return True
                   End Function
        ' Document Creator: Add makes a new template in the chosen folder, then Next with it chosen.
        App.OnForm(Function(f)
                       Dim docs = TryCast(f, FrDocuments)
                       If docs Is Nothing Then Return False
                       docs.BeginInvoke(Sub()
                                            docs.BtAdd.PerformClick()
                                            docs.GrTemplates.SelectRow(0)
                                            docs.BtNext.PerformClick()
                                        End Sub)
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       Dim add = TryCast(f, FrGetTemplateFileName)
                       If add Is Nothing Then Return False
                       ' The folder and file name given to the new template.
                       add.TxPath.Text = dir : add.TxFile.Text = "Letter.DOC"
                       add.BtOk.PerformClick()
                       Return True
                   End Function)
        ' AndAlso keeps pick from running on any other form type. The patient picker comes first,
        ' then the list of the claim's lines.
        App.OnForm(Function(f) TypeOf f Is FrDocsSelectPat AndAlso pick(f, "dvPatient", idPat))
        App.OnForm(Function(f) TypeOf f Is FrDocsClaims AndAlso pick(f, "dvData", 990304))
        App.OnForm(Function(f)
                       Dim save = TryCast(f, FrGetNewFileName)
                       If save Is Nothing Then Return False
                       ' Fills in the document path and type and presses Print, which saves the
                       ' file and prints it.
                       save.TxFile.Text = doc : save.TxType.Text = "Letter"
                       save.BtPrint.PerformClick()
                       Return True
                   End Function)
        Directory.CreateDirectory(ReportTests.PdfFolder)
        ' A snapshot of the PDF folder before the click, so PrintedPdf only considers files
        ' printed afterwards.
        Dim pdfs = Directory.GetFiles(ReportTests.PdfFolder).ToList()
        App.ClickMenu(Menu.Mn_TemplateDocument)

        ' The saved document must hold the patient's and the claim's values in place of the
        ' template's fields, with no dropdown placeholder left over.
        Dim text = File.ReadAllText(doc)
        Assert.Contains("Patient DataRptdocument :", text)
        Assert.Contains("Claim Data" & RalmeVio.Main.GetDateAsString(#3/4/2033#) & " :", text)
        Assert.DoesNotContain("{{DROPDOWN", text)
        ' PATDOCS records where the patient's document was saved. Trim removes spaces around the
        ' stored value.
        Assert.EndsWith("Dora.DOC", CStr(App.Scalar("SELECT SAVEDPATH FROM PATDOCS WHERE IDPAT = " & idPat)).Trim)
        Assert.Contains("Patient DataRptdocument :", ReportTests.PrintedPdf("Rptdocument", pdfs))
    End Sub

    <Fact>
    Public Sub DocumentCreatorReopenedAfterATemplatesEditListsItsTemplates()
        App.OpenMain() : App.ClearAnswers()
        Dim dir = TestEnv.NewFolder("tpl")
        ' Two Word-style names with different extension case, and one text file. Only the first
        ' two are expected in the list, and without their extensions.
        For Each name In {"Letter.DOC", "referral.doc", "notes.txt"}
            File.WriteAllText(Path.Combine(dir, name), "")
        Next
        ' The template folder setting, given here with a trailing backslash.
        RalmeVio.Main.US.LsPathFileWordTemplates = dir & "\"
        ' Edit on the folder's first template (given to explorer.exe), then Close; Document Creator opened again.
        Dim edited As String() = Nothing
        ' Selects row 0 and presses Edit inside TestEnv.OpenedBy, which returns what was passed to
        ' explorer.exe, then closes the form.
        App.OnForm(Function(f)
                       Dim docs = TryCast(f, FrDocuments)
                       If docs Is Nothing Then Return False
                       docs.BeginInvoke(Sub()
                                            docs.GrTemplates.SelectRow(0)
                                            edited = TestEnv.OpenedBy("explorer.exe", Sub() docs.BtEdit.PerformClick())
                                            docs.BtClose.PerformClick()
                                        End Sub)
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_TemplateDocument)
        ' Exactly the first template's full path was handed to explorer.exe.
        Assert.Equal({Path.Combine(dir, "Letter.DOC")}, edited)
        Dim listed As String() = Nothing
        ' The second opening only reads the template names from the grid's DataView and closes
        ' again.
        App.OnForm(Function(f)
                       Dim docs = TryCast(f, FrDocuments)
                       If docs Is Nothing Then Return False
                       listed = DirectCast(docs.GrTemplates.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("NAME"))).ToArray
                       docs.BtClose.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_TemplateDocument)
        ' notes.txt is left out, and neither opening raised a message box.
        Assert.Equal({"Letter", "referral"}, listed)
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub DocumentCreatorListsATemplateSavedIntoItsFolderWhileOpen()
        App.OpenMain() : App.ClearAnswers()
        ' The folder as typed in the path box, with no trailing "\" (Mono's watcher would not see into it).
        Dim dir = TestEnv.NewFolder("tplwatch")
        File.WriteAllText(Path.Combine(dir, "Letter.DOC"), "")
        RalmeVio.Main.US.LsPathFileWordTemplates = dir
        ' offThread turns True if any list change arrives while InvokeRequired holds for the form.
        Dim listed As String() = Nothing, offThread = False
        App.OnForm(Function(f)
                       Dim docs = TryCast(f, FrDocuments)
                       If docs Is Nothing Then Return False
                       Dim names = Function() DirectCast(docs.GrTemplates.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("NAME"))).ToArray
                       ' The list is refreshed on the window's thread.
                       AddHandler DirectCast(docs.GrTemplates.DataSource, DataView).ListChanged, Sub() offThread = offThread OrElse docs.InvokeRequired
                       ' Written while the form is open, so only the folder watch can bring this
                       ' file into the list.
                       File.WriteAllText(Path.Combine(dir, "memo.docx"), "")
                       ' Polls for up to 20 seconds, pumping messages with DoEvents so updates
                       ' marshalled to the window's thread can run meanwhile.
                       Dim till = Now.AddSeconds(20)
                       While names().Length < 2 AndAlso Now < till : Application.DoEvents() : End While
                       listed = names()
                       docs.BtClose.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_TemplateDocument)
        ' Both files are listed, and no update arrived from another thread.
        Assert.Equal({"Letter", "memo"}, listed)
        Assert.False(offThread)
    End Sub
End Class
