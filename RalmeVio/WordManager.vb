' Fills Word templates with patient, claim, insurance, provider, facility and company data, and
' also prints documents, builds new templates and writes patient letters, all by late-bound
' automation of Word. A template's data fields are enabled drop-down form fields, and the name of
' the selected entry says which value replaces the field. RunDocumentCreator lets the user pick a
' template and reuses a cached analysis or runs AnaliseTemplate in Word to set IsNeedAny,
' IsNeedPatient and IsNeedClaim; WriteData, WriteOnePatient and WriteOneProc then use those flags
' to decide which dialogs to show and which records to write. Every Word call goes through the
' shared oWord field, so CreateWordObject must succeed before LoadTemplate, CreateNewTemplate,
' CreatePatLetter or the writers run, and DisposeWordObject ends that session.
Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' The three IsNeed flags are shared state: AnaliseTemplate or the analysis cache sets them, and
''' the writing methods read them later, so they must be set before WriteData is called.
''' </summary>
Public Class WordManager
    ''' <summary>
    ''' Word.Application instance held as Object, so every member call on it is resolved at run
    ''' time; it is Nothing outside a session opened by CreateWordObject.
    ''' </summary>
    Private oWord As Object
    ''' <summary>
    ''' Supplies the field name strings that WriteOneProc matches in upper case and the name lists
    ''' that CreateNewTemplate puts into new drop-downs.
    ''' </summary>
    Public FieldNames As WMFieldNames       ' Word Manager
    ''' <summary>
    ''' Set True as soon as the template has any form field at all, even one that is not an enabled
    ''' drop-down; WriteData stops with a message when it is False.
    ''' </summary>
    Public IsNeedAny As Boolean             ' If True, template contains form fields
    ''' <summary>
    ''' Set for entry names containing PATIENT., PROVIDER., PRIMARY., SECONDARY., FACILITY. or
    ''' CLAIM., because provider and insurance data are reached through the patient record.
    ''' </summary>
    Public IsNeedPatient As Boolean         ' If True, program need patient for export file
    ''' <summary>
    ''' Set only for entry names containing FACILITY. or CLAIM.; when True, WriteOnePatient asks for
    ''' claims and WriteOneProc may record a payment row.
    ''' </summary>
    Public IsNeedClaim As Boolean           ' If True, program need claim for export file
    ''' <summary>
    ''' Form field type that is compared with each field's Type when reading a template and passed
    ''' to FormFields.Add when building one; only fields of this type that are also enabled are
    ''' treated as data fields.
    ''' </summary>
    Private CNTypeFormDropDown As Integer = 83  ' Type of Word Text Form drop down

    ''' <summary>
    ''' FieldNames must exist before any template is filled or created, because both code paths read
    ''' its names.
    ''' </summary>
    Public Sub New()
        FieldNames = New WMFieldNames
    End Sub

    ''' <summary>
    ''' Entry point of the document creator: template choice, then analysis, then writing, in that
    ''' order, because WriteData depends on the flags the analysis sets.
    ''' </summary>
    Public Sub RunDocumentCreator()
        Dim Fr As FrDocuments
        Dim sPathFileTemplate As String

        Fr = New FrDocuments
        ' The dialog is modal, so DialogResult and the grid's current row are final when it
        ' returns.
        Main.RF.RunModal(Fr)

        If Fr.DialogResult = DialogResult.OK Then
            ' Column 1 of the selected grid row holds the full template path, which also serves as
            ' the cache key.
            sPathFileTemplate = Fr.GrTemplates(Fr.GrTemplates.CurrentRowIndex, 1)

            ' Use cached analysis if template was not changed
            If Me.LoadTemplateAnalysisFromCache(sPathFileTemplate) Then
                ' Template is already analysed and signature in cache.
            Else
                ' Analysing template in Word
                Main.WaitShow()

                ' Word is started only on a cache miss; a cached template goes straight to
                ' WriteData without this extra Word session.
                If Me.CreateWordObject() = True Then
                    If Me.LoadTemplate(sPathFileTemplate) = True Then
                        Me.AnaliseTemplate()
                        ' The analysis is cached only after the template opened and was analysed,
                        ' so a failed analysis never leaves a cache line behind.
                        Me.SaveTemplateAnalysisCache(sPathFileTemplate)
                        Me.CloseTemplate()
                        ' This analysis session is quit here; WriteOnePatient later opens a fresh
                        ' Word session of its own for writing.
                        Me.DisposeWordObject()
                    Else
                        ' When the template cannot be found, Word is quit and the wait indicator
                        ' is removed before leaving, so no Word process stays running.
                        Me.DisposeWordObject()
                        Main.WaitDelete()
                        Exit Sub
                    End If
                Else
                    ' CreateWordObject has already shown its error; only the wait indicator needs
                    ' removing.
                    Main.WaitDelete()
                    Exit Sub
                End If

                ' Reached only after a full analysis, so the indicator shown before it is always
                ' removed.
                Main.WaitDelete()
            End If

            ' Run Word and write data
            Me.WriteData(sPathFileTemplate)
        End If
    End Sub

    ''' <summary>
    ''' Single cache file in the program's startup folder, with one tab-separated line per template
    ''' path.
    ''' </summary>
    Private Function GetTemplateAnalysisCacheFile() As String
        Return Path.Combine(Application.StartupPath, "document_creator_template_cache.txt")
    End Function

    ''' <summary>
    ''' Restores the three IsNeed flags from a cache line whose path, last write time, size and
    ''' SHA-256 signature all match the template; any exception, including a missing or malformed
    ''' cache file, counts as a miss and returns False, and the caller then analyses again.
    ''' </summary>
    Private Function LoadTemplateAnalysisFromCache(ByVal sPathFile As String) As Boolean
        Dim sCacheFile As String
        Dim oFi As FileInfo
        Dim aLines() As String
        Dim aFields() As String

        Try
            ' A template that no longer exists is a miss, so the caller's LoadTemplate reports the
            ' missing file.
            oFi = New FileInfo(sPathFile)
            If oFi.Exists = False Then
                Return False
            End If

            sCacheFile = Me.GetTemplateAnalysisCacheFile()
            If File.Exists(sCacheFile) = False Then
                Return False
            End If

            aLines = File.ReadAllLines(sCacheFile)
            For Each nLine As String In aLines
                ' Line layout is path, write-time ticks, size, signature, IsNeedAny,
                ' IsNeedPatient, IsNeedClaim, matching what SaveTemplateAnalysisCache writes.
                aFields = nLine.Split(vbTab)
                ' Lines with fewer than seven fields are skipped, not treated as errors.
                If aFields.Length < 7 Then
                    Continue For
                End If

                ' Paths are compared without regard to case, as Windows treats file names, so
                ' C:\T.DOC and c:\t.doc hit the same line.
                If String.Compare(aFields(0), sPathFile, True) <> 0 Then
                    Continue For
                End If

                ' Ticks are compared as the decimal strings SaveTemplateAnalysisCache wrote, so
                ' any save of the template, even one that keeps its size, makes the line stale.
                If aFields(1) <> oFi.LastWriteTimeUtc.Ticks.ToString() Then
                    Continue For
                End If

                If aFields(2) <> oFi.Length.ToString() Then
                    Continue For
                End If

                ' The file is hashed only after the cheaper time and size checks pass, so a stale
                ' line costs no file read.
                If aFields(3) <> Me.GetTemplateSignature(sPathFile) Then
                    Continue For
                End If

                ' CBool parses the True/False text that Boolean.ToString produced when the line
                ' was written.
                Me.IsNeedAny = CBool(aFields(4))
                Me.IsNeedPatient = CBool(aFields(5))
                Me.IsNeedClaim = CBool(aFields(6))

                ' The first line that fully matches wins; later lines for the same path are never
                ' read.
                Return True
            Next

        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Writes or replaces the cache line for this template: all existing lines are read, the line
    ''' with the same path (ignoring case) is replaced or a new one is appended, and the whole file
    ''' is written back; errors are swallowed so a failing cache never stops document creation.
    ''' </summary>
    Private Sub SaveTemplateAnalysisCache(ByVal sPathFile As String)
        Dim sCacheFile As String
        Dim oFi As FileInfo
        Dim aLines As List(Of String)
        Dim aNewLines() As String
        Dim sNewLine As String
        Dim nLine As Integer
        Dim lFound As Boolean

        Try
            ' A missing template writes nothing, so no cache line can describe a file that is not
            ' there.
            oFi = New FileInfo(sPathFile)
            If oFi.Exists = False Then
                Exit Sub
            End If

            sCacheFile = Me.GetTemplateAnalysisCacheFile()
            aLines = New List(Of String)
            If File.Exists(sCacheFile) Then
                aLines.AddRange(File.ReadAllLines(sCacheFile))
            End If

            ' Field order must stay in step with the indexes 0 to 6 that
            ' LoadTemplateAnalysisFromCache reads; the IsNeed values must already hold the fresh
            ' analysis.
            sNewLine = sPathFile + vbTab + oFi.LastWriteTimeUtc.Ticks.ToString() + vbTab + oFi.Length.ToString() _
                + vbTab + Me.GetTemplateSignature(sPathFile) + vbTab + Me.IsNeedAny.ToString() _
                + vbTab + Me.IsNeedPatient.ToString() + vbTab + Me.IsNeedClaim.ToString()

            lFound = False
            For nLine = 0 To aLines.Count - 1
                aNewLines = aLines(nLine).Split(vbTab)
                If aNewLines.Length = 0 Then
                    Continue For
                End If

                ' Only the first line for this path is replaced; the loop stops there.
                If String.Compare(aNewLines(0), sPathFile, True) = 0 Then
                    aLines(nLine) = sNewLine
                    lFound = True
                    Exit For
                End If
            Next
            If lFound = False Then
                ' New templates are appended, so the file grows by one line per distinct template
                ' path.
                aLines.Add(sNewLine)
            End If

            ' Rewrites the whole file, keeping every other template's line as it was read.
            File.WriteAllLines(sCacheFile, aLines.ToArray)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hashes the whole file with SHA-256 and returns it as uppercase hex without separators, 64
    ''' characters; for example hash bytes 0A FF would come out of BitConverter as "0A-FF" and be
    ''' returned as "0AFF".
    ''' </summary>
    Private Function GetTemplateSignature(ByVal sPathFile As String) As String
        Try
            Using oSha = SHA256.Create()
                Using oStream = File.OpenRead(sPathFile)
                    Return BitConverter.ToString(oSha.ComputeHash(oStream)).Replace("-", "")
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try

    End Function

    '*******************************
    '* Word Object Create / Dispose
    '*******************************
    Public Function CreateWordObject() As Boolean
        ' Starts a new Word instance through its COM ProgID and stores it in oWord; returns False
        ' after showing an error when Word cannot be started, and callers then skip all Word work.
        oWord = Nothing

        Try
            oWord = CreateObject("Word.Application")
        Catch ex As Exception
            oWord = Nothing
            Main.ShowError("Cannot run Word!")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Quits Word, releases the runtime callable wrapper and forces two garbage collections around
    ''' WaitForPendingFinalizers, so that wrappers created for documents, fields and selections by
    ''' late-bound calls are finalized as well and the Word process can end.
    ''' </summary>
    Public Sub DisposeWordObject()
        Try
            If oWord IsNot Nothing Then
                ' Quit closes Word; documents still open are handled by Word itself.
                oWord.Quit()
            End If
            If System.Runtime.InteropServices.Marshal.IsComObject(oWord) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oWord)
            oWord = Nothing
        Catch ex As Exception
            Main.ShowError("Cannot quit Word!")
        End Try


        ' Cleared again here because an exception may have skipped the assignment inside the Try.
        oWord = Nothing
        ' The first collection queues unreachable COM wrappers for finalization, the wait runs
        ' their finalizers, and the second collection frees what those finalizers released.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    '*************************
    '* Word Document Load
    '*************************
    Public Function LoadTemplate(ByVal sPathFile As String) As Boolean
        ' Returns False only when the file does not exist; otherwise Word opens it and it becomes
        ' ActiveDocument, which AnaliseTemplate, the writers and the print methods all work on.
        ' Errors from Word itself are not caught here.
        If Main.FileExist(sPathFile) = False Then
            Return False
        End If

        oWord.Documents.Open(sPathFile)

        Return True
    End Function

    Public Sub CloseTemplate()
        Try
            ' Errors are ignored, so calling this with no document open does no harm to the
            ' caller's flow.
            oWord.ActiveDocument.Close()
        Catch ex As Exception

        End Try
    End Sub

    '*************************
    '* Document Analyse
    '*************************
    Public Sub AnaliseTemplate()
        ' Resets and recomputes the three IsNeed flags from the active document's form fields by
        ' reading the selected entry name of each enabled drop-down, upper-casing it and searching
        ' it for group prefixes. For example an entry whose upper-cased name contains CLAIM. sets
        ' both IsNeedClaim and IsNeedPatient.
        Dim oField As Object    ' Field
        Dim sName As String     ' Place name

        ' Flags are reset first, so a template without form fields leaves all three False.
        Me.IsNeedAny = False
        Me.IsNeedPatient = False
        Me.IsNeedClaim = False

        oWord.ActiveDocument.Range.Select()
        For Each oField In oWord.ActiveDocument.Range.FormFields
            ' Any form field at all counts, so a template with only text fields still passes the
            ' WriteData check.
            Me.IsNeedAny = True

            If oField.Type = Me.CNTypeFormDropDown And oField.Enabled Then
                ' DropDown.Value is the 1-based index of the selected entry, so ListEntries(Value)
                ' is the entry chosen in the template; trimming and upper-casing make the prefix
                ' search ignore case and spacing.
                sName = oField.DropDown.ListEntries(oField.DropDown.Value).Name.ToString().Trim.ToUpper()
                ' IndexOf is a substring search, so the prefix may appear anywhere in the name,
                ' not only at its start.
                If sName.IndexOf("PATIENT.") > -1 Then
                    Me.IsNeedPatient = True
                End If

                ' Provider data is reached through the patient's provider link, so it needs a
                ' patient rather than a claim.
                If sName.IndexOf("PROVIDER.") > -1 Then
                    Me.IsNeedPatient = True
                End If

                ' Primary and secondary insurance come from the patient's insurance
                ' determinations.
                If sName.IndexOf("PRIMARY.") > -1 Or sName.IndexOf("SECONDARY.") > -1 Then
                    Me.IsNeedPatient = True
                End If

                ' Facility data is read from the claim, so both a claim and its patient are
                ' required.
                If sName.IndexOf("FACILITY.") > -1 Then
                    Me.IsNeedPatient = True
                    Me.IsNeedClaim = True
                End If

                If sName.IndexOf("CLAIM.") > -1 Then
                    Me.IsNeedClaim = True
                    Me.IsNeedPatient = True
                End If

            End If
        Next

    End Sub

    '**********************
    '* Print
    '**********************
    Public Sub PrintDoc(ByVal FilePath As String)
        ' Prints a file once on Word's current printer in its own Word session, then closes the
        ' document and quits Word.
        If Me.CreateWordObject() = False Then
            Exit Sub
        End If
        If Me.LoadTemplate(FilePath) = False Then
            ' A missing file still quits the Word instance just started.
            Me.DisposeWordObject()
            Exit Sub
        End If
        oWord.ActiveDocument.PrintOut()
        Me.CloseTemplate()
        Me.DisposeWordObject()
    End Sub

    ''' <summary>
    ''' Prints a number of copies on a named printer in its own Word session; the Finally block
    ''' closes and quits Word on every path, including a missing file, because Exit Sub inside Try
    ''' still runs Finally.
    ''' </summary>
    Public Sub PrintDoc(ByVal FilePath As String, ByVal PrinterName As String, ByVal Copies As Integer)
        If Me.CreateWordObject() = False Then
            Exit Sub
        End If
        Try
            If Me.LoadTemplate(FilePath) = False Then
                Exit Sub
            End If
            ' Word's ActivePrinter is set before printing so that PrintOut goes to PrinterName.
            oWord.ActivePrinter = PrinterName
            ' Copies is passed as a named argument, leaving the other PrintOut options at Word's
            ' defaults.
            oWord.ActiveDocument.PrintOut(Copies:=Copies)
        Finally
            Me.CloseTemplate()
            Me.DisposeWordObject()
        End Try
    End Sub

    '*************************
    '* Writing data
    '*************************
    Public Sub WriteData(ByVal sTemplateFile As String)
        ' Needs the IsNeed flags from the template analysis. With no form fields it only shows a
        ' message; when a patient is needed it asks for patients and writes documents for each
        ' selected ID in turn, stopping at the first patient for which WriteOnePatient returns
        ' False. When no patient is needed it only shows a message.
        Dim AL As ArrayList
        Dim Fr As FrDocsSelectPat
        Dim n As Integer

        If Me.IsNeedAny = False Then
            MsgBox("Template does not contain any " + Main.C_MED + " fields!", MsgBoxStyle.Information, "Document Creator")
            Exit Sub
        End If

        AL = New ArrayList
        ' Select patient
        If Me.IsNeedPatient Then
            Fr = New FrDocsSelectPat()
            ' The same list object is handed to the dialog, which fills it with the chosen patient
            ' IDs.
            Fr.IdPatients = AL
            Main.RF.RunModal(Fr)
            If Fr.DialogResult = DialogResult.OK Then

                AL = Fr.IdPatients
                For n = 0 To AL.Count - 1
                    ' WriteOnePatient returns False only when Word cannot be started, so the loop
                    ' stops rather than failing again for each remaining patient.
                    If Me.WriteOnePatient(sTemplateFile, CInt(AL(n))) = False Then
                        Exit For
                    End If
                Next

            End If

        Else
            MsgBox("No patients are needed for export file.", MsgBoxStyle.Information, Main.C_MED)
        End If
    End Sub

    ''' <summary>
    ''' Writes one or more documents for one patient: with IsNeedClaim the user picks claim
    ''' procedures, and each picked entry becomes one document; otherwise a single zero entry yields
    ''' one document with no claim data. One Word session is used for all of this patient's
    ''' documents. Returns True when the claim dialog is cancelled, so WriteData goes on with the
    ''' next patient, and False only when Word cannot be started.
    ''' </summary>
    Private Function WriteOnePatient(ByVal sTemplateFile As String, ByVal IdPatient As Integer) As Boolean
        Dim n As Integer
        Dim rwPatient1 As DataRow
        Dim rwPatient2 As DataRow
        Dim aClaimsProcs As arClaimsProcs
        Dim NewFileName As String
        ' Document type starts from the last saved setting and carries forward between documents
        ' as the user edits it in each dialog.
        Dim WordtypeName As String = Main.US.LsSavedWordTypeName
        ' The print choice also carries from one document's dialog to the next.
        Dim IsNeedPrint As Boolean = False
        Dim Fr As FrDocsClaims
        Dim FrNewFileName As FrGetNewFileName
        Dim lSavePayn As Boolean
        Dim IsCreateWordObject As Boolean = False

        rwPatient1 = Main.DM.Patient.GetRowById1(IdPatient)
        rwPatient2 = Main.DM.Patient.GetRowById2(IdPatient)

        ' Select claims
        If Me.IsNeedClaim Then
            Fr = New FrDocsClaims(IdPatient, Main.DM.Patient.GetFullName(rwPatient1))
            Main.RF.RunModal(Fr)
            aClaimsProcs = Fr.arClaimsProcs
            ' The result is read before Dispose, because the form is released right after.
            Dim frDialogResult As DialogResult = Fr.DialogResult
            Fr.Dispose()
            Fr = Nothing
            If frDialogResult <> DialogResult.OK Then
                ' Cancelling the claim choice skips this patient without starting Word.
                Return True
            End If
        Else
            aClaimsProcs = New arClaimsProcs
            ' A single entry added with zero arguments, so the loop below runs once for a document
            ' without claim data.
            aClaimsProcs.Add(0, 0)
        End If

        If Me.CreateWordObject() = False Then
            Return False
        End If
        IsCreateWordObject = True


        ' Each entry gets its own file-name dialog; cancelling skips only that entry, and the loop
        ' continues with the next one.
        For n = 0 To aClaimsProcs.Count - 1

            ' Select File
            If aClaimsProcs.Count > 1 Then
                ' Proposed name is the date string, an underscore, the trimmed last name, the
                ' upper-cased first initial and, when several entries exist, a 1-based counter;
                ' for last name "Smith", first name "anna", entry 2 of 3 it is <date>_SmithA2.DOC.
                NewFileName = Main.GetDateAsStringForFile() + "_" + CStr(rwPatient1("LASTNAME")).Trim() + Main.Left(CStr(rwPatient1("FIRSTNAME")).Trim().ToUpper(), 1) + (n + 1).ToString().Trim() + ".DOC"
            Else
                NewFileName = Main.GetDateAsStringForFile() + "_" + CStr(rwPatient1("LASTNAME")).Trim() + Main.Left(CStr(rwPatient1("FIRSTNAME")).Trim().ToUpper(), 1) + ".DOC"
            End If
            ' The saved folder is prepended with no separator added, so it must end in a
            ' backslash, which WriteOneProc ensures when it stores it.
            NewFileName = Main.US.LsPathFileWordDocs + NewFileName
            FrNewFileName = New FrGetNewFileName
            FrNewFileName.TxFile.Text = NewFileName
            If aClaimsProcs.Count > 1 Then
                ' Caption such as "Save new document 2 of 3" tells the user which entry is being
                ' saved.
                FrNewFileName.Text = "Save new document " + (n + 1).ToString().Trim() + " of " + aClaimsProcs.Count.ToString().Trim()
            Else
                FrNewFileName.Text = "Save new document"
            End If
            FrNewFileName.IsNeedPrint = IsNeedPrint
            FrNewFileName.TxType.Text = WordtypeName
            If FrNewFileName.ShowDialog() = DialogResult.OK Then
                NewFileName = FrNewFileName.TxFile.Text.Trim()
                IsNeedPrint = FrNewFileName.IsNeedPrint
                ' User edits are kept for the next entry's dialog and passed to WriteOneProc.
                WordtypeName = FrNewFileName.TxType.Text.Trim()
                FrNewFileName.Dispose()
                FrNewFileName = Nothing

                lSavePayn = False
                If Me.IsNeedClaim Then
                    ' Asked once per document; the default button is No, so pressing Enter records
                    ' no transaction.
                    If MsgBox("Record Transaction in Payments and Adjustment?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2), "Save new document") = MsgBoxResult.Yes Then
                        lSavePayn = True
                    End If
                End If
                ' The result is not checked, so a document that fails does not stop the remaining
                ' entries.
                WriteOneProc(aClaimsProcs(n), NewFileName, IsNeedPrint, WordtypeName, rwPatient1, rwPatient2, sTemplateFile, lSavePayn)
            Else
                FrNewFileName.Dispose()
                FrNewFileName = Nothing
            End If

        Next

        If IsCreateWordObject = True Then
            Me.DisposeWordObject()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Produces one filled document: opens the template, looks up every record the fields may need,
    ''' replaces each enabled drop-down with its value, saves (and optionally prints) under
    ''' NewFileName, remembers folder, name and type in the user settings, adds a patient document
    ''' record and, when asked, a payment/adjustment row. Returns False when the template is missing
    ''' or Word fails while saving; the wait indicator is removed on each return.
    ''' </summary>
    Private Function WriteOneProc(ByVal drClaimProc As arClaimsProcs.drClaimProc, ByVal NewFileName As String, ByVal IsNeedPrint As Boolean, ByVal WordtypeName As String, ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow, ByVal sTemplateFile As String, ByVal IsNeedSavePaynAdj As Boolean) As Boolean
        Dim nField As Integer
        Dim rwField As Object
        Dim rwClaim As DataRow
        Dim rwClaim1 As DataRow = Nothing
        Dim rwInsurDet1 As DataRow
        Dim rwInsurDet2 As DataRow
        Dim rwInsurDet3 As DataRow
        Dim rwInsurDet4 As DataRow
        Dim rwInsurDet5 As DataRow
        Dim rwInsurDet6 As DataRow
        Dim rwPayn As DataRow
        Dim dv As DataView
        Dim rwPhysProv As DataRow
        Dim rwPhysRef As DataRow
        Dim rwInsurPri As DataRow = Nothing
        Dim rwInsurSec As DataRow = Nothing
        Dim TypeName As String
        Dim sValue As String
        Dim lStandard As Boolean
        Dim lChoosed As Boolean
        Dim nIdPayn As Integer

        Main.WaitShow()

        ' Any existing file at the target path is deleted before the template is opened.
        Main.DeleteFile(NewFileName)
        If Me.LoadTemplate(sTemplateFile) = False Then
            Main.WaitDelete()
            Return False
        End If

        ' Patient ID comes from the first patient row and keys the insurance-determination lookups
        ' and the records written at the end.
        Dim IdPatient As Integer = CInt(rwPatient1("ID"))

        rwPhysRef = Nothing
        rwPhysProv = Nothing
        rwInsurDet1 = Nothing
        rwInsurDet2 = Nothing
        rwInsurDet3 = Nothing
        rwInsurDet4 = Nothing
        rwInsurDet5 = Nothing
        rwInsurDet6 = Nothing
        rwClaim1 = Nothing


        ' Find Provider
        rwPhysProv = Main.DM.Phys.GetRowById2(rwPatient2("IDPHYSPROV"))

        ' Find Referring Provider
        rwPhysRef = Main.DM.Phys.GetRowById2(rwPatient2("IDPHYSREF"))

        ' Find insurance determination
        rwInsurDet1 = Main.DM.GetInsDetRowByType(IdPatient, Main.PRIMARY)
        ' Determinations are looked up by type for the patient; either one may be Nothing, and the
        ' matching fields then come out empty.
        rwInsurDet2 = Main.DM.GetInsDetRowByType(IdPatient, Main.SECONDARY)

        ' Find insurance data
        If rwInsurDet1 IsNot Nothing Then
            ' Primary insurer row feeds the Primary fields and the provider insurance ID; it stays
            ' Nothing without a primary determination.
            rwInsurPri = Main.DM.Insur.GetRowById2(rwInsurDet1("IDINSUR"))
        End If
        If rwInsurDet2 IsNot Nothing Then
            rwInsurSec = Main.DM.Insur.GetRowById2(rwInsurDet2("IDINSUR"))
        End If

        ' Find claim data
        If drClaimProc.IdClaim > 0 Then
            ' Claim row is loaded only for entries with a positive claim ID; the claim date field
            ' reads it.
            rwClaim1 = Main.DM.Claims.GetRowById2(drClaimProc.IdClaim)
            Dim nIdFacility As Integer = 0
            Dim nIdInsurPri As Integer = 0
            Dim nIdInsurSec As Integer = 0
            Dim nIdInsurTer As Integer = 0
            Dim nIdInsurDet4 As Integer = 0

            ' Find facility
            nIdFacility = rwClaim1("IDFACILITY")
            ' A positive facility ID loads the facility row into rwClaim, which the Facility
            ' fields read despite the variable's name.
            If nIdFacility > 0 Then
                rwClaim = Main.DM.Facility.GetRowById2(nIdFacility)
            End If

            ' Find insurance
            nIdInsurPri = rwClaim1("IDINSURPRI")
            ' Claim-level insurer slots are read as IDs; zero means the slot is empty and no
            ' lookup is made.
            nIdInsurSec = rwClaim1("IDINSURSEC")
            nIdInsurTer = rwClaim1("IDINSURTER")
            ' The claim's determination ID is kept only when it differs from the primary one; for
            ' example 15 against 12 is looked up, while 12 against 12 leaves rwInsurDet6 Nothing
            ' and the ClaimInd fields blank.
            If CInt(rwClaim1("IDINSURDET")) <> CInt(rwClaim1("IDINSURPRI")) Then
                nIdInsurDet4 = rwClaim1("IDINSURDET")
            End If

            If nIdInsurPri <> 0 Then
                rwInsurDet3 = Main.DM.GetInsDetRowById(nIdInsurPri)
            End If
            If nIdInsurSec <> 0 Then
                rwInsurDet4 = Main.DM.GetInsDetRowById(nIdInsurSec)
            End If
            If nIdInsurTer <> 0 Then
                rwInsurDet5 = Main.DM.GetInsDetRowById(nIdInsurTer)
            End If
            If nIdInsurDet4 <> 0 Then
                rwInsurDet6 = Main.DM.GetInsDetRowById(nIdInsurDet4)
            End If
        End If


        ' Find Payment
        rwPayn = Nothing
        ' Transaction row is read only for a positive transaction ID; the diagnosis, procedure,
        ' modifier, dollars and units fields read it.
        If drClaimProc.IdTransact > 0 Then
            dv = Main.DM.GetData("select * from TRANSACT where ID=" + drClaimProc.IdTransact.ToString())
            If dv.Table.Rows.Count > 0 Then
                rwPayn = dv.Table.Rows(0)
            End If
        End If

        ' Write all fields
        For nField = oWord.ActiveDocument.Range.FormFields.Count To 1 Step -1

            ' Fields are walked from last to first because each processed field is deleted and
            ' replaced by typed text; going backwards keeps the indexes of the fields not yet
            ' processed unchanged.
            rwField = oWord.ActiveDocument.Range.FormFields(nField)

            ' Fields of another type, or disabled drop-downs, are left untouched in the saved
            ' document.
            If rwField.Type = Me.CNTypeFormDropDown And rwField.Enabled Then
                ' The selected entry's name, upper-cased, picks the value; Value is the 1-based
                ' index of that entry.
                TypeName = rwField.DropDown.ListEntries(rwField.DropDown.Value).Name.ToString()
                TypeName = TypeName.Trim().ToUpper()

                sValue = ""
                lStandard = True

                ' Each Case compares the upper-cased field name, so matching ignores case; the
                ' first Case that matches wins.
                Select Case TypeName
                    ' The claim date reads the claim row, which is loaded only for entries with a
                    ' claim ID.
                    Case FieldNames.ClaimDateOfService.ToUpper
                        sValue = Main.GetDateAsString(CDate(rwClaim1("DOS")))

                    Case FieldNames.ClaimDiagnosis1.ToUpper
                        ' Diagnosis fields are written as the code, a space and the trimmed
                        ' description.
                        sValue = Main.DM.Diagnos.GetCodeById(rwPayn("IDDIAGNOS")) + " " + Main.DM.Diagnos.GetNameById(rwPayn("IDDIAGNOS")).Trim

                    Case FieldNames.ClaimDiagnosis2.ToUpper
                        sValue = Main.DM.Diagnos.GetCodeById(rwPayn("IDDIAGNOS2")) + " " + Main.DM.Diagnos.GetNameById(rwPayn("IDDIAGNOS2")).Trim

                    Case FieldNames.ClaimDiagnosis3.ToUpper
                        sValue = Main.DM.Diagnos.GetCodeById(rwPayn("IDDIAGNOS3")) + " " + Main.DM.Diagnos.GetNameById(rwPayn("IDDIAGNOS3")).Trim

                    Case FieldNames.ClaimDiagnosis4.ToUpper
                        sValue = Main.DM.Diagnos.GetCodeById(rwPayn("IDDIAGNOS4")) + " " + Main.DM.Diagnos.GetNameById(rwPayn("IDDIAGNOS4")).Trim

                    Case FieldNames.ClaimDiagnosisDescription.ToUpper
                        sValue = Main.DM.Diagnos.GetNameById(rwPayn("IDDIAGNOS")).Trim

                    Case FieldNames.ClaimDiagnosisId.ToUpper
                        sValue = Main.DM.Diagnos.GetCodeById(rwPayn("IDDIAGNOS")).Trim

                    ' Claim-level insurance IDs come from the claim's own determinations and are
                    ' empty when that slot is not set.
                    Case FieldNames.ClaimPriInsId.ToUpper
                        If rwInsurDet3 IsNot Nothing Then
                            sValue = CStr(rwInsurDet3("IDNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.ClaimSecInsId.ToUpper
                        If rwInsurDet4 IsNot Nothing Then
                            sValue = CStr(rwInsurDet4("IDNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.ClaimTerInsId.ToUpper
                        If rwInsurDet5 IsNot Nothing Then
                            sValue = CStr(rwInsurDet5("IDNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.ClaimIndInsId.ToUpper
                        If rwInsurDet6 IsNot Nothing Then
                            sValue = CStr(rwInsurDet6("IDNO"))
                        Else
                            sValue = ""
                        End If


                    Case FieldNames.ClaimPriInsGroupId.ToUpper
                        If rwInsurDet3 IsNot Nothing Then
                            sValue = CStr(rwInsurDet3("GROUPNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.ClaimSecInsGroupId.ToUpper
                        If rwInsurDet4 IsNot Nothing Then
                            sValue = CStr(rwInsurDet4("GROUPNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.ClaimTerInsGroupId.ToUpper
                        If rwInsurDet5 IsNot Nothing Then
                            sValue = CStr(rwInsurDet5("GROUPNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.ClaimIndInsGroupId.ToUpper
                        If rwInsurDet6 IsNot Nothing Then
                            sValue = CStr(rwInsurDet6("GROUPNO"))
                        Else
                            sValue = ""
                        End If

                    ' Format ###,##0.00 gives grouped thousands and two decimals: 1234.5 becomes
                    ' 1,234.50 and 0 becomes 0.00.
                    Case FieldNames.ClaimDollars.ToUpper
                        sValue = CDec(rwPayn("UNITSCHARG")).ToString("###,##0.00")

                    Case FieldNames.ClaimModifier.ToUpper
                        sValue = Main.DM.Modifier.GetCodeById(rwPayn("IDMODIF1")) + " " + Main.DM.Modifier.GetNameById(rwPayn("IDMODIF1"))

                    Case FieldNames.ClaimProcedureDescription.ToUpper
                        sValue = Main.DM.ProcCode.GetNameById(rwPayn("IDPROCCODE"))

                    Case FieldNames.ClaimProcedureID.ToUpper
                        sValue = Main.DM.ProcCode.GetCodeById(rwPayn("IDPROCCODE"))

                    Case FieldNames.ClaimUnits.ToUpper
                        sValue = CDec(rwPayn("UNITSDAYS")).ToString("###,##0.00")

                    ' Company fields come from the program's company settings, not from the
                    ' database rows loaded above.
                    Case FieldNames.CompanyAddress1.ToUpper
                        sValue = Main.SI.Address1

                    Case FieldNames.CompanyAddress2.ToUpper
                        sValue = Main.SI.Address2

                    Case FieldNames.CompanyCity.ToUpper
                        sValue = Main.SI.City

                    Case FieldNames.CompanyContact.ToUpper
                        sValue = Main.SI.Contact
                    Case FieldNames.CompanyName.ToUpper
                        sValue = Main.SI.Company

                    Case FieldNames.CompanyPhone.ToUpper
                        sValue = Main.GetPhoneForReport(Main.SI.Phone)

                    Case FieldNames.CompanyState.ToUpper
                        sValue = Main.SI.State

                    Case FieldNames.CompanyZip.ToUpper
                        sValue = Main.GetZipAsString(Main.SI.Zip, Main.SI.ZipExt)

                    ' Facility fields stay empty when the claim has no facility.
                    Case FieldNames.FacilityAddress.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = CStr(rwClaim("ADDRESS"))
                        End If

                    Case FieldNames.FacilityCity.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = CStr(rwClaim("CITY"))
                        End If

                    Case FieldNames.FacilityFax.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = CStr(rwClaim("FAX"))
                        End If

                    Case FieldNames.FacilityName.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = CStr(rwClaim("FACILITY"))
                        End If

                    Case FieldNames.FacilityPhone.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwClaim("PHONE")))
                        End If

                    Case FieldNames.FacilityState.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = Main.DM.States.GetCodeById(rwClaim("IDSTATE")).Trim()
                        End If

                    Case FieldNames.FacilityZip.ToUpper
                        If rwClaim IsNot Nothing Then
                            sValue = Main.GetZipAsString(CStr(rwClaim("ZIP")), CStr(rwClaim("ZIPEXT")))
                        End If

                    ' Patient fields come from the second patient row, except first name, last
                    ' name and PAN, which come from the first.
                    Case FieldNames.PatientAddress1.ToUpper
                        sValue = CStr(rwPatient2("ADDRESS1"))

                    Case FieldNames.PatientAddress2.ToUpper
                        sValue = CStr(rwPatient2("ADDRESS2"))

                    Case FieldNames.PatientBirthday.ToUpper
                        sValue = CStr(rwPatient2("DOB"))

                    Case FieldNames.PatientCellPhone.ToUpper
                        sValue = Main.GetPhoneForReport(CStr(rwPatient2("CONPHONE")))

                    Case FieldNames.PatientCity.ToUpper
                        sValue = CStr(rwPatient2("CITY"))

                    Case FieldNames.PatientFirstName.ToUpper
                        sValue = CStr(rwPatient1("FIRSTNAME"))

                    Case FieldNames.PatientHomePhone.ToUpper
                        sValue = Main.GetPhoneForReport(CStr(rwPatient2("HOMEPHONE")))

                    Case FieldNames.PatientLastName.ToUpper
                        sValue = CStr(rwPatient1("LASTNAME"))

                    Case FieldNames.PatientLawyer.ToUpper
                        sValue = CStr(rwPatient2("CONREL"))

                    Case FieldNames.PatientMaritalStatus.ToUpper
                        sValue = Main.DM.Marital.GetNameById(rwPatient2("IDMARITAL"))

                    Case FieldNames.PatientPAN.ToUpper
                        sValue = CStr(rwPatient1("PAN"))

                    ' Patient-level insurance IDs use the determinations found by type,
                    ' independent of any claim.
                    Case FieldNames.PatientPriInsurId.ToUpper
                        If rwInsurDet1 IsNot Nothing Then
                            sValue = CStr(rwInsurDet1("IDNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.PatientPriInsurGroupId.ToUpper
                        If rwInsurDet1 IsNot Nothing Then
                            sValue = CStr(rwInsurDet1("GROUPNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.PatientSecInsurId.ToUpper
                        If rwInsurDet2 IsNot Nothing Then
                            sValue = CStr(rwInsurDet2("IDNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.PatientSecInsurGroupId.ToUpper
                        If rwInsurDet2 IsNot Nothing Then
                            sValue = CStr(rwInsurDet2("GROUPNO"))
                        Else
                            sValue = ""
                        End If

                    Case FieldNames.PatientSex.ToUpper
                        sValue = CStr(rwPatient2("SEX"))

                    Case FieldNames.PatientSSN.ToUpper
                        sValue = CStr(rwPatient2("SSN"))

                    Case FieldNames.PatientState.ToUpper
                        sValue = Main.DM.States.GetCodeById(rwPatient2("IDSTATE")).Trim()

                    Case FieldNames.PatientWorkPhone.ToUpper
                        sValue = Main.GetPhoneForReport(CStr(rwPatient2("WORKPHONE")))

                    Case FieldNames.PatientZip.ToUpper
                        sValue = Main.GetZipAsString(CStr(rwPatient2("ZIPCODE")), CStr(rwPatient2("ZIPEXT")))

                    Case FieldNames.ProviderAddress1.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("ADDRESS1"))
                        End If

                    Case FieldNames.ProviderAddress2.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("ADDRESS2"))
                        End If

                    Case FieldNames.ProviderCellPhone.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwPhysProv("CELL")))
                        End If

                    Case FieldNames.ProviderCity.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("CITY"))
                        End If

                    Case FieldNames.ProviderFax.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("FAX"))
                        End If

                    Case FieldNames.ProviderFirstName.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("FIRSTNAME"))
                        End If

                    ' Needs both the provider and the primary insurer, since the ID depends on the
                    ' insurer's PB33 type.
                    Case FieldNames.ProviderInsuranceID.ToUpper
                        If rwPhysProv IsNot Nothing AndAlso rwInsurPri IsNot Nothing Then
                            sValue = Me.GetProvInsurance(rwPhysProv, rwInsurPri)
                        End If

                    Case FieldNames.ProviderLastName.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("LASTNAME"))
                        End If

                    Case FieldNames.ProviderLicense.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("LICENSE"))
                        End If

                    Case FieldNames.ProviderPhone.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwPhysProv("PHONE")))
                        End If

                    Case FieldNames.ProviderState.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = Main.DM.States.GetCodeById(rwPhysProv("IDSTATE")).Trim()
                        End If

                    Case FieldNames.ProviderTaxID.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("TAXID"))
                        End If

                    Case FieldNames.ProviderUPIN.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = CStr(rwPhysProv("PROVUPIN"))
                        End If

                    Case FieldNames.ProviderZip.ToUpper
                        If rwPhysProv IsNot Nothing Then
                            sValue = Main.GetZipAsString(CStr(rwPhysProv("ZIP")), CStr(rwPhysProv("ZIPEXT")))
                        End If


                    Case FieldNames.PrimaryAddress1.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = CStr(rwInsurPri("ADDRESS"))
                        End If

                    Case FieldNames.PrimaryAddress2.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = CStr(rwInsurPri("ADDRESS2"))
                        End If
                    ' The insurer's CONTACT column is formatted as a phone number for this field.
                    Case FieldNames.PrimaryCellPhone.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwInsurPri("CONTACT")))
                        End If
                    Case FieldNames.PrimaryCity.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = CStr(rwInsurPri("CITY"))
                        End If
                    Case FieldNames.PrimaryFax.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = CStr(rwInsurPri("FAX"))
                        End If
                    Case FieldNames.PrimaryName.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = CStr(rwInsurPri("NAME"))
                        End If
                    Case FieldNames.PrimaryPhone.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwInsurPri("PHONE")))
                        End If
                    Case FieldNames.PrimaryState.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = Main.DM.States.GetCodeById(rwInsurPri("IDSTATE")).Trim
                        End If


                    Case FieldNames.PrimaryZip.ToUpper
                        If rwInsurPri IsNot Nothing Then
                            sValue = Main.GetZipAsString(rwInsurPri("ZIP"), rwInsurPri("ZIPEXT"))
                        End If


                    Case FieldNames.SecondaryAddress1.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = CStr(rwInsurSec("ADDRESS"))
                        End If

                    Case FieldNames.SecondaryAddress2.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = CStr(rwInsurSec("ADDRESS2"))
                        End If

                    Case FieldNames.SecondaryCellPhone.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwInsurSec("CONTACT")))
                        End If

                    Case FieldNames.SecondaryCity.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = CStr(rwInsurSec("CITY"))
                        End If

                    Case FieldNames.SecondaryFax.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = CStr(rwInsurSec("FAX"))
                        End If

                    Case FieldNames.SecondaryName.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = CStr(rwInsurSec("NAME"))
                        End If

                    Case FieldNames.SecondaryPhone.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = Main.GetPhoneForReport(CStr(rwInsurSec("PHONE")))
                        End If

                    Case FieldNames.SecondaryState.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = Main.DM.States.GetCodeById(rwInsurSec("IDSTATE")).Trim
                        End If

                    Case FieldNames.SecondaryZip.ToUpper
                        If rwInsurSec IsNot Nothing Then
                            sValue = Main.GetZipAsString(rwInsurSec("ZIP"), rwInsurSec("ZIPEXT"))
                        End If


                    ' Today's date is formatted by the program's common date formatter.
                    Case FieldNames.TodaysDate.ToUpper
                        sValue = Main.GetDateAsString

                    Case FieldNames.ReferringFirstName.ToUpper
                        If rwPhysRef IsNot Nothing Then
                            sValue = CStr(rwPhysRef("FIRSTNAME"))
                        End If

                    Case FieldNames.ReferringLastName.ToUpper
                        If rwPhysRef IsNot Nothing Then
                            sValue = CStr(rwPhysRef("LASTNAME"))
                        End If

                    Case Else
                        ' An entry name that matches no known field shows a message and leaves the
                        ' drop-down in the document unchanged.
                        MsgBox("Unknown field value: " + TypeName, MsgBoxStyle.Information, "Writing data")
                        lStandard = False

                End Select

                If lStandard Then
                    ' Value is trimmed and given one trailing space; for example " 123 Main St "
                    ' is typed as "123 Main St ".
                    sValue = sValue.Trim() + " "
                    rwField.Select()
                    ' The field's bold state is read before deletion and restored afterwards, so
                    ' the typed text keeps the field's bold formatting.
                    lChoosed = oWord.Selection.Font.Bold
                    oWord.Selection.Delete()
                    oWord.Selection.Font.Bold = lChoosed
                    oWord.Selection.TypeText(sValue)
                End If
            End If
        Next

        ' Save, optional print and close share one handler, so a Word error at any of these steps
        ' shows the message and returns False before settings or records are written.
        Try
            ' Saving new file
            oWord.ActiveDocument.SaveAs(NewFileName)

            If IsNeedPrint = True Then
                oWord.ActiveDocument.PrintOut()
            End If

            oWord.ActiveDocument.Close()

        Catch ex As Exception
            Main.WaitDelete()
            MsgBox("Word application error!", MsgBoxStyle.Critical, Main.C_MED)
            ' Late-bound calls often wrap the Word error, so the inner exception's message is
            ' shown when there is one.
            If ex.InnerException IsNot Nothing Then
                Main.ms(ex.InnerException.Message.ToString())
            Else
                Main.ms(ex.Message)
            End If
            Return False
        End Try

        ' Remember new file name
        Main.US.LsPathFileWordDocs = Path.GetDirectoryName(NewFileName) + "\"
        ' Folder is stored with a trailing backslash because new file names are built by direct
        ' concatenation with it.
        Main.US.LsSavedFileWordDoc = Path.GetFileName(NewFileName)
        Main.US.LsSavedWordTypeName = WordtypeName
        Main.US.SaveSettings()

        ' One new ID serves both as the patient document record ID and as the IDPAYTYPE of the
        ' payment row below, which ties the two together.
        nIdPayn = 0
        If Me.IsNeedPatient Then
            nIdPayn = Main.PK.GetNewId()
            ' The stored path is rebuilt from the just-saved folder and file name settings.
            Main.DM.PatDocs.Insert(nIdPayn, IdPatient, drClaimProc.IdClaim, drClaimProc.IdTransact, WordtypeName, Main.US.LsPathFileWordDocs + Main.US.LsSavedFileWordDoc)
        End If

        If Me.IsNeedClaim Then
            If IsNeedSavePaynAdj = True Then

                ' Save payment
                Dim rwPaynData As DataRow
                ' A new payment/adjustment row records the document as a zero-amount transaction
                ' on the claim, dated now, with the document type codes.
                rwPaynData = Main.DM.PaynAdj.GetNewRow
                rwPaynData("IDCLAIMS") = drClaimProc.IdClaim
                rwPaynData("IDPATIENT") = IdPatient
                rwPaynData("PNBDATE") = Date.Now
                rwPaynData("AMOUNT") = 0
                rwPaynData("PNBTYPE") = Main.CN_DOCUMENT_7
                rwPaynData("PNBTYPE2") = Main.CN_DOCS_5
                rwPaynData("REFUND") = False
                rwPaynData("CHECKNO") = ""
                rwPaynData("AMOUNT") = 0
                ' Holds the patient document record ID from above, linking this transaction to the
                ' saved document.
                rwPaynData("IDPAYTYPE") = nIdPayn
                rwPaynData("ISDETAILS") = False
                Main.DM.PaynAdj.SaveRow(rwPaynData)
            End If
        End If


        Main.WaitDelete()
        Return True
    End Function

    ''' <summary>
    ''' Returns the provider's identifier for the primary insurer: the CODE24K of the first PHYSIDS
    ''' row whose IDTYPE equals the insurer's PB33 value, otherwise the first row with the
    ''' commercial type, otherwise the provider's trimmed UPIN. For example with PB33 = 3 and
    ''' provider rows of types 1 and 3, the type-3 code is returned.
    ''' </summary>
    Private Function GetProvInsurance(ByVal rwPhysProv As DataRow, ByVal rwInsurPri As DataRow) As String
        Dim sReturn As String = ""
        Dim nId As Integer
        Dim sUpin As String
        Dim nPB33 As Integer
        Dim dvData As DataView
        Dim nRow As Integer
        Dim lFound As Boolean
        Dim drPhysIds As DataRowView

        ' Find UPIN
        nId = rwPhysProv("ID")
        sUpin = CStr(rwPhysProv("PROVUPIN")).Trim()
        ' PB33 on the insurer row selects which identifier type the provider needs.
        nPB33 = rwInsurPri("PB33")

        ' Get all physprov ids rows
        dvData = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" + nId.ToString())

        ' Find rigth type
        lFound = False
        ' First pass: exact type match; the first matching row wins.
        For nRow = 0 To dvData.Count - 1
            drPhysIds = dvData(nRow)
            If CInt(drPhysIds("IDTYPE")) = nPB33 Then
                sReturn = CStr(drPhysIds("CODE24K")).Trim()
                lFound = True
                Exit For
            End If
        Next

        If lFound Then
            Return sReturn
        End If

        ' Second pass runs only when no exact match was found and falls back to the commercial
        ' type.
        For nRow = 0 To dvData.Count - 1
            drPhysIds = dvData(nRow)
            If CInt(drPhysIds("IDTYPE")) = Main.DM.InsTypePB33.IdCommercial Then
                sReturn = CStr(drPhysIds("CODE24K")).Trim()
                lFound = True
                Exit For
            End If
        Next

        ' With neither type present, the UPIN read earlier is used, even when it is blank.
        If lFound = False Then
            sReturn = sUpin
        End If

        Return sReturn
    End Function

    '*************************
    '* Run Edit Filr (Word)
    '*************************
    Public Sub RunWordEditFile(ByVal sPathFile As String)
        ' explorer.exe opens the file with the program Windows associates with it.
        Process.Start("explorer.exe", """" & sPathFile & """")
    End Sub

    ''' <summary>
    ''' Builds and saves a new template in the open Word session: a bold title, an explanatory
    ''' paragraph, and drop-down fields placed at fixed character offsets. With lSaveAllFields each
    ''' group gets one drop-down per field name, otherwise one drop-down per labelled group. The
    ''' caller must have started Word and must dispose of it afterwards.
    ''' </summary>
    Public Sub CreateNewTemplate(ByVal sPathFile As String, ByVal lSaveAllFields As Boolean)
        Dim sName As String
        Dim sContain As String

        ' The title is typed at the start of the document, so its length shifts every character
        ' offset used below.
        sName = Main.C_MED + " Export File Template ver.4.0"

        sContain = "The texts highlighted in gray are combo boxes linked to fields in " + Main.C_MED + ".  You may move, copy or delete these combo boxes to another word document when creating your letter/document.  You may also change the field by double clicking highlighted texts and selecting the field you want by moving the field to the top of the dropdown list.  For training or questions call us at 800-555-0199."

        ' Any existing file at the target path is deleted so SaveAs writes a new file there.
        Main.DeleteFile(sPathFile)

        ' Create document
        oWord.Documents.Add()

        ' Set header
        oWord.ActiveDocument.Range.Select()

        ' The offsets passed below assume exactly this title, paragraph and spacing; changing any
        ' of the text or the number of paragraph marks moves the character positions, and the
        ' drop-downs would land in other places.
        If lSaveAllFields Then
            sContain = sContain + vbCr + vbCr + New String("-", 30) + New String(vbCr, 2) + New String("-", 30) + New String(vbCr, 24) + New String("-", 30) + New String(vbCr, 40) + New String("-", 30) + New String(vbCr, 28) + New String("-", 30) + New String(vbCr, 36) + New String("-", 30) + New String(vbCr, 16) + New String("-", 30) + New String(vbCr, 14) + New String("-", 30) + New String(vbCr, 4) + New String("-", 30) + vbCr

            ' Writing all forms
            oWord.Selection.BoldRun()
            ' BoldRun toggles bold for what is typed next, so the title is bold and the text after
            ' the second call is not.
            oWord.Selection.TypeText(sName + vbCr)
            oWord.Selection.BoldRun()

            oWord.Selection.TypeText(sContain)
            oWord.Selection.BoldRun()

            ' Each group gets one drop-down per name, each preselecting a different entry of the
            ' full list.
            Me._AddGroupComboBoxes(FieldNames.GetAsArraySystem(), 465)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayClaim(), 514)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayPatient(), 772)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayProvider(), 1182)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayInsurance(), 1478)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayCompany(), 1850)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayFacility(), 2032)
            Me._AddGroupComboBoxes(FieldNames.GetAsArrayReferring(), 2195)
        Else
            ' Simple layout: each group label is followed by two spaces and blank lines, and one
            ' drop-down per group is inserted near its label.
            sContain = sContain + vbCr + vbCr + "Today's Date:  " + vbCr + vbCr + "Claim Data:  " + vbCr + vbCr + "Patient Data:  " + vbCr + vbCr + "Provider Data:  " + vbCr + vbCr + "Insurance Data:  " + vbCr + vbCr + "Company Data:  " + vbCr + vbCr + "Facility Data:  " + vbCr + vbCr + "Referring Data:  " + vbCr + vbCr + vbCr

            ' Writing all forms
            oWord.Selection.BoldRun()
            oWord.Selection.TypeText(sName + vbCr)
            oWord.Selection.BoldRun()

            oWord.Selection.TypeText(sContain)
            oWord.Selection.BoldRun()

            ' The last argument is the 0-based entry to preselect; for example 7 selects the
            ' eighth name in the list.
            Me._AddComboBox(FieldNames.GetAsArraySystem(), 448, 0)
            Me._AddComboBox(FieldNames.GetAsArrayClaim(), 480, 0)
            Me._AddComboBox(FieldNames.GetAsArrayPatient(), 514, 7)
            Me._AddComboBox(FieldNames.GetAsArrayProvider(), 549, 7)
            Me._AddComboBox(FieldNames.GetAsArrayInsurance(), 585, 5)
            Me._AddComboBox(FieldNames.GetAsArrayCompany(), 619, 4)
            Me._AddComboBox(FieldNames.GetAsArrayFacility(), 654, 3)
            Me._AddComboBox(FieldNames.GetAsArrayReferring(), 690, 1)
        End If

        ' Saving new file
        oWord.ActiveDocument.SaveAs(sPathFile)
        ' Only the document is closed; the Word session stays open for the caller.
        oWord.ActiveDocument.Close()
    End Sub

    '******************************
    '* Creation of Patient Letter
    '******************************
    Public Sub CreatePatLetter(ByVal Params As RptRecall.RptParams, ByVal Pat As arPatients.drPatient)
        ' Writes a recall letter for one patient in the open Word session: proposes a file name,
        ' lets the user confirm name and type, then types the provider's address, the patient's
        ' address, a salutation and the letter text, saves and closes, remembers the settings and
        ' adds a patient document record. Cancelling the dialog returns before Word is touched.
        Dim n As Integer
        Dim s As String
        Dim WordtypeName As String = Main.US.LsSavedWordTypeName
        Dim NewFileName As String
        Dim FrGetNewFileName As FrGetNewFileName
        Dim NewId As Integer

        ' Same naming scheme as the document creator: date string, underscore, trimmed last name
        ' and upper-cased first initial, for example <date>_SmithA.DOC.
        NewFileName = Main.GetDateAsStringForFile() + "_" + Pat.LastName.Trim() + Main.Left(Pat.FirstName.Trim().ToUpper(), 1) + ".DOC"
        NewFileName = Main.US.LsPathFileWordDocs + NewFileName
        FrGetNewFileName = New FrGetNewFileName
        FrGetNewFileName.TxFile.Text = NewFileName
        FrGetNewFileName.Text = "Save new document"
        FrGetNewFileName.IsNeedPrint = False
        FrGetNewFileName.TxType.Text = WordtypeName
        ' The print button is hidden, because this letter is only saved.
        FrGetNewFileName.BtPrint.Visible = False
        If FrGetNewFileName.ShowDialog() <> DialogResult.OK Then
            FrGetNewFileName.Dispose()
            FrGetNewFileName = Nothing
            Exit Sub
        End If
        NewFileName = FrGetNewFileName.TxFile.Text.Trim()
        WordtypeName = FrGetNewFileName.TxType.Text.Trim()
        FrGetNewFileName.Dispose()
        FrGetNewFileName = Nothing

        ' Any existing file at the target path is deleted before the new document is saved there.
        Main.DeleteFile(NewFileName)

        ' Add a new document
        oWord.Documents.Add()

        ' Put a logo into a new document
        oWord.ActiveDocument.Range.Select()
        ' A logo is added only when a path is given and the file exists; otherwise the letter has
        ' no picture.
        If Params.Logo.Trim() <> "" Then
            If Main.IsFileExist(Params.Logo.Trim()) Then
                oWord.ActiveDocument.InlineShapes.AddPicture(Filename:=Params.Logo)
                If oWord.ActiveDocument.InlineShapes.Count > 0 Then
                    oWord.ActiveDocument.InlineShapes(1).Select()
                    ' The inline picture becomes a floating shape so it can be placed by position;
                    ' Left = 550 - width puts its right edge at 550 points, so a shape 120 points
                    ' wide starts at 430, with its top at 58 points.
                    oWord.ActiveDocument.InlineShapes(1).ConvertToShape()
                    oWord.Selection.ShapeRange.Left = 550 - oWord.Selection.ShapeRange.Width
                    oWord.Selection.ShapeRange.Top = 58

                End If
            End If
        End If

        oWord.ActiveDocument.Range.Select()
        oWord.Selection.BoldRun()

        ' Address
        oWord.Selection.TypeText(Pat.Provider.FullName + vbCr)
        ' Two address lines are joined on one line with a space between them.
        oWord.Selection.TypeText(Pat.Provider.Address1.Trim() + " " + Pat.Provider.Address2.Trim() + vbCr)
        ' Four paragraph marks leave blank lines between the provider's block and the patient's
        ' block.
        oWord.Selection.TypeText(Pat.Provider.City.Trim() + ", " + Pat.Provider.State.Trim() + " " + Main.GetZipAsString(Pat.Provider.Zip, Pat.Provider.ZipExt) + vbCr + vbCr + vbCr + vbCr)

        ' Patient address
        oWord.Selection.TypeText(Pat.FullName + vbCr)
        oWord.Selection.TypeText(Pat.Address1.Trim() + " " + Pat.Address2.Trim() + vbCr)
        oWord.Selection.TypeText(Pat.City.Trim() + ", " + Pat.State.Trim() + " " + Main.GetZipAsString(Pat.Zip, Pat.ZipExt) + vbCr + vbCr + vbCr + vbCr)

        ' Patient name
        oWord.Selection.BoldRun()
        oWord.Selection.TypeText("Dear " + Pat.FirstName.Trim() + " " + Pat.LastName.Trim() + vbCr)
        ' Each text line is typed followed by a line feed, one per line reported by GetLinesCount.
        For n = 0 To Main.GetLinesCount(Params.ParText.TextLinesWord) - 1
            s = Main.GetLine(Params.ParText.TextLinesWord, n) + vbLf
            oWord.Selection.TypeText(s)
        Next

        ' Saving
        oWord.ActiveDocument.SaveAs(NewFileName)
        oWord.ActiveDocument.Close()

        ' Write parameters
        Main.US.LsPathFileWordDocs = Path.GetDirectoryName(NewFileName) + "\"
        Main.US.LsSavedFileWordDoc = Path.GetFileName(NewFileName)
        Main.US.LsSavedWordTypeName = WordtypeName
        Main.US.SaveSettings()

        ' Create new patient document record
        NewId = Main.PK.GetNewId()
        ' The record has zero claim and transaction IDs because a letter is not tied to a claim,
        ' and it stores the full path.
        Main.DM.PatDocs.Insert(NewId, Pat.Id, 0, 0, WordtypeName, NewFileName)
    End Sub

    '*****************************************************
    '* Creation of Groups of Combo boxes in Word document
    '*****************************************************
    Private Sub _AddGroupComboBoxes(ByVal a As ArrayList, ByVal nPos As Integer)
        ' Inserts one drop-down per name in the list, each holding the full list and preselecting
        ' a different entry. Fields go at nPos + 2n from the highest n down, so earlier insertions
        ' never shift the offsets still to be used; with three names and nPos = 465, fields go at
        ' 469, 467 and 465 and preselect the third, second and first name.
        Dim nB As Integer
        Dim TemplateField As Object
        Dim n As Integer

        For n = a.Count - 1 To 0 Step -1
            TemplateField = oWord.ActiveDocument.FormFields.Add(Range:=oWord.ActiveDocument.Range(nPos + n * 2, nPos + n * 2), Type:=Me.CNTypeFormDropDown)
            For nB = 0 To a.Count - 1
                ' Each field gets the full list in the given order, so the 1-based entry index
                ' equals n + 1.
                TemplateField.DropDown.ListEntries.Add(Name:=CStr(a(nB)))
            Next
            ' If the field holds fewer entries than needed, a diagnostic line is traced and the
            ' field keeps its default selection.
            If n >= TemplateField.DropDown.ListEntries.Count Then
                Main.tr("Er097: " + n.ToString() + " / " + TemplateField.DropDown.ListEntries.Count.ToString() + " / " + a.Count.ToString())
            Else
                TemplateField.DropDown.Value = n + 1
            End If
            ' The reference is cleared so the wrapper for this field can be collected during
            ' DisposeWordObject.
            TemplateField = Nothing
        Next
    End Sub

    '********************************************
    '* Creation of Combo box in Word document
    '********************************************
    Private Sub _AddComboBox(ByVal a As ArrayList, ByVal nPos As Integer, ByVal nValue As Integer)
        ' Inserts a single drop-down at character offset nPos holding the full list, preselecting
        ' the 0-based entry nValue (Value = nValue + 1, since entries count from 1).
        Dim nB As Integer
        Dim TemplateField As Object

        TemplateField = oWord.ActiveDocument.FormFields.Add(Range:=oWord.ActiveDocument.Range(nPos, nPos), Type:=Me.CNTypeFormDropDown)
        For nB = 0 To a.Count - 1
            TemplateField.DropDown.ListEntries.Add(Name:=CStr(a(nB)))
        Next
        ' If the list is shorter than nValue + 1, a diagnostic line is traced and the default
        ' selection is kept.
        If nValue >= TemplateField.DropDown.ListEntries.Count Then
            Main.tr("Er098: " + nValue.ToString() + " / " + TemplateField.DropDown.ListEntries.Count.ToString() + " / " + a.Count.ToString())
        Else
            TemplateField.DropDown.Value = nValue + 1
        End If
        TemplateField = Nothing
    End Sub

End Class
