' Imports payer response report files into two database tables and answers queries about rejected
' claims that are still open. For each file, ImportFile checks that it exists, makes sure the
' tables exist, recognises the report by its heading text, skips it when its SHA-256 hash is
' already recorded, and then parses the text into claim records. ParseOfficeAllyPayerResponse
' keeps only rejected claims. Each one is matched against the CLAIMS table and written as an event
' row, and then the file is recorded with its hash and counts and optionally copied into an
' Archive folder. Counters and the last error build up in one ClaimResponseImportResult shared by
' all files of a call.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class ClaimResponseImporter

    ''' <summary>
    ''' One claim as read from a report line plus its continuation lines. Every string starts empty
    ''' rather than Nothing, so parsing and SQL building can call Trim, Length and IndexOf without
    ''' null checks.
    ''' </summary>
    Private Class ParsedClaimResponse
        Public FileId As String = ""
        Public ClaimId As String = ""
        Public PatientAccountNumber As String = ""
        Public PatientName As String = ""
        Public Amount As Decimal = 0
        Public PracticeId As String = ""
        Public TaxId As String = ""
        Public PayerId As String = ""
        Public PayerName As String = ""
        Public PayerProcessDate As String = ""
        Public PayerReferenceId As String = ""
        Public Status As String = ""
        ''' <summary>
        ''' Reason text pieces, one for each line that carries a status word; CleanReason and
        ''' InsertResponseEvent join them.
        ''' </summary>
        Public ResponseLines As New List(Of String)()
    End Class

    ''' <summary>
    ''' Runs every path through ImportFile with archiving on, so each result counter is a sum over
    ''' all files. A failure in one file does not stop the loop, and ErrorMessage holds only the
    ''' last failure. A Nothing list returns an empty result.
    ''' </summary>
    Public Shared Function ImportDownloadedFiles(ByVal downloadedFiles As List(Of String), ByVal logLines As List(Of String)) As ClaimResponseImportResult
        Dim result As New ClaimResponseImportResult()
        If downloadedFiles Is Nothing Then Return result

        For Each filePath As String In downloadedFiles
            ImportFile(filePath, result, logLines, True)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Same import for one file but with archiving off, so the source file is never copied to
    ''' Archive.
    ''' </summary>
    Public Shared Function ImportSingleResponseFileForTest(ByVal filePath As String, ByVal logLines As List(Of String)) As ClaimResponseImportResult
        Dim result As New ClaimResponseImportResult()
        ImportFile(filePath, result, logLines, False)
        Return result
    End Function

    ''' <summary>
    ''' Counts open rejected events and totals their amounts. If the tables cannot be verified or
    ''' the query fails, both outputs stay zero because errors are swallowed.
    ''' </summary>
    Public Shared Sub GetOpenRejectedSummary(ByRef count As Integer, ByRef amount As Decimal)
        count = 0
        amount = 0
        If Not EnsureTables() Then Return

        Try
            ' IFNULL keeps the sum at 0 when no row matches, so CDec never receives DBNull.
            Dim row As DataRow = Main.DM.GetDataRow("SELECT COUNT(*) AS CNT, IFNULL(SUM(AMOUNT),0) AS TOTALAMOUNT FROM CLAIMRESPONSEEVENTS WHERE STATUS = 'REJECTED' AND ISRESOLVED = 0")
            If row IsNot Nothing Then
                count = CInt(row("CNT"))
                amount = CDec(row("TOTALAMOUNT"))
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns open rejected events, newest first. ID is the matched internal claim id, or 0 when
    ''' unmatched, and EVENTID is the event row's own key. Without the tables an empty view is
    ''' returned.
    ''' </summary>
    Public Shared Function GetOpenRejectedEvents() As DataView
        If Not EnsureTables() Then Return New DataTable().DefaultView

        Return Main.DM.GetData("SELECT IFNULL(IDCLAIMINTERNAL,0) AS ID, " & _
                               "IFNULL(IDPATIENT,0) AS IDPATIENT, " & _
                               "ID AS EVENTID, PATIENTNAME, CLAIMID, PATIENTACCOUNTNUMBER, PAYERNAME, PAYERID, " & _
                               "AMOUNT, CLEANREASON, DATERECEIVED, STATUS FROM CLAIMRESPONSEEVENTS " & _
                               "WHERE STATUS = 'REJECTED' AND ISRESOLVED = 0 " & _
                               "ORDER BY DATERECEIVED DESC, PATIENTNAME", True)
    End Function

    ''' <summary>
    ''' archiveOriginal decides whether the source file is copied after a successful import. Every
    ''' early return and the catch leave this file's counts out of result.
    ''' </summary>
    Private Shared Sub ImportFile(ByVal filePath As String, ByVal result As ClaimResponseImportResult, _
                                  ByVal logLines As List(Of String), ByVal archiveOriginal As Boolean)
        Dim fileName As String = Path.GetFileName(filePath)

        Try
            If Not File.Exists(filePath) Then
                result.ErrorMessage = "File not found"
                ClearinghouseSftpClient.AddLog(logLines, "277 import", "skip", fileName, "File not found")
                Return
            End If

            Dim tableError As String = ""
            ' Tables are checked for each file before any read or insert, so a fresh database is
            ' set up on the first import.
            If Not EnsureTables(tableError) Then
                result.ErrorMessage = "Could not verify import tables" & If(tableError.Trim().Length > 0, ": " & tableError, "")
                ClearinghouseSftpClient.AddLog(logLines, "277 import", "fail", fileName, result.ErrorMessage)
                Return
            End If

            Dim text As String = File.ReadAllText(filePath)
            ' Detection runs before hashing, so unrelated files never get a hash lookup and are
            ' logged as skipped rather than failed.
            If Not Is277PayerResponse(text) Then
                result.ErrorMessage = "Not a payer response report"
                ClearinghouseSftpClient.AddLog(logLines, "277 import", "skip", fileName, "Not a payer response report")
                Return
            End If

            ' The hash covers the file bytes, so the same content under another name is still a
            ' duplicate, while any changed byte makes the file new.
            Dim fileHash As String = ComputeSha256(filePath)
            If IsDuplicateHash(fileHash) Then
                result.DuplicateFilesSkipped += 1
                ClearinghouseSftpClient.AddLog(logLines, "277 import", "skip", fileName, "Duplicate file hash already imported")
                Return
            End If

            ' The returned list already holds only rejected claims, so the status test below
            ' passes for each entry and parsedClaims.Count equals rejectedCount.
            Dim parsedClaims As List(Of ParsedClaimResponse) = ParseOfficeAllyPayerResponse(text)
            Dim rejectedCount As Integer = 0
            Dim unmatchedCount As Integer = 0

            For Each claim In parsedClaims
                If claim.Status.Trim().ToUpper() = "REJECTED" Then
                    Dim idClaim As Integer = 0
                    Dim idPatient As Integer = 0
                    ' When matching finds nothing, idClaim stays 0; the event is still written
                    ' with ISMATCHED 0 and counted as unmatched.
                    MatchInternalClaim(claim, idClaim, idPatient)
                    If idClaim <= 0 Then
                        unmatchedCount += 1
                    End If

                    ' InsertResponseEvent throws when its insert fails, and the catch below then
                    ' ends this file. Because the import record is written only after the loop, no
                    ' hash is stored for that file and a later run imports it again.
                    InsertResponseEvent(claim, fileName, fileHash, idClaim, idPatient)
                    rejectedCount += 1
                End If
            Next

            ' Written after all events, this row is what IsDuplicateHash finds on later runs.
            InsertImportRecord(fileName, fileHash, parsedClaims.Count, rejectedCount, unmatchedCount)

            If archiveOriginal Then
                ArchiveOriginalFile(filePath)
            End If

            result.FilesImported += 1
            result.ClaimsParsed += parsedClaims.Count
            result.RejectedClaims += rejectedCount
            result.UnmatchedClaims += unmatchedCount
            ClearinghouseSftpClient.AddLog(logLines, "277 import", "success", fileName, _
                parsedClaims.Count.ToString() & " claim(s) parsed; " & rejectedCount.ToString() & _
                " rejected; " & unmatchedCount.ToString() & " unmatched")
        Catch ex As Exception
            result.ErrorMessage = ex.Message
            ClearinghouseSftpClient.AddLog(logLines, "277 import", "fail", fileName, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Overload for callers that do not need the failure reason.
    ''' </summary>
    Private Shared Function EnsureTables() As Boolean
        Dim message As String = ""
        Return EnsureTables(message)
    End Function

    ''' <summary>
    ''' Creates the imports and events tables when missing and reports the first failure through
    ''' message. Existing tables are left as they are, so a column change here does not reach a
    ''' database that already has the table.
    ''' </summary>
    Private Shared Function EnsureTables(ByRef message As String) As Boolean
        Try
            If Not TableExists("CLAIMRESPONSEIMPORTS") Then
                ' The unique key on FILEHASH backs the duplicate check, so the database also
                ' refuses a second import row with the same hash.
                Dim importSql As String = "CREATE TABLE CLAIMRESPONSEIMPORTS (" & _
                    "ID INT NOT NULL AUTO_INCREMENT, " & _
                    "IMPORTEDFILENAME VARCHAR(255) NULL, " & _
                    "FILEHASH VARCHAR(64) NULL, " & _
                    "CLAIMSPARSED INT NULL, " & _
                    "REJECTEDCLAIMS INT NULL, " & _
                    "UNMATCHEDCLAIMS INT NULL, " & _
                    "CREATEDAT DATETIME NULL, " & _
                    "PRIMARY KEY (ID), UNIQUE KEY UX_CLAIMRESPONSEIMPORTS_HASH (FILEHASH))"
                If Not Main.DM.Execute(importSql) Then
                    message = "Could not create CLAIMRESPONSEIMPORTS"
                    Return False
                End If
            End If

            If Not TableExists("CLAIMRESPONSEEVENTS") Then
                ' The index on (STATUS, ISRESOLVED) serves the WHERE clause of both open rejected
                ' queries. FILEHASH is only indexed here, not unique, because one file yields many
                ' events.
                Dim eventSql As String = "CREATE TABLE CLAIMRESPONSEEVENTS (" & _
                    "ID INT NOT NULL AUTO_INCREMENT, " & _
                    "IDCLAIMINTERNAL INT NULL, " & _
                    "IDPATIENT INT NULL, " & _
                    "CLAIMID VARCHAR(50) NULL, " & _
                    "PATIENTACCOUNTNUMBER VARCHAR(75) NULL, " & _
                    "PATIENTNAME VARCHAR(150) NULL, " & _
                    "AMOUNT DECIMAL(12,2) NULL, " & _
                    "PRACTICEID VARCHAR(50) NULL, " & _
                    "TAXID VARCHAR(50) NULL, " & _
                    "PAYERID VARCHAR(50) NULL, " & _
                    "PAYERNAME VARCHAR(150) NULL, " & _
                    "PAYERPROCESSDATE DATETIME NULL, " & _
                    "PAYERREFERENCEID VARCHAR(100) NULL, " & _
                    "STATUS VARCHAR(25) NULL, " & _
                    "SOURCETYPE VARCHAR(25) NULL, " & _
                    "RESPONSETEXT TEXT NULL, " & _
                    "CLEANREASON TEXT NULL, " & _
                    "FILEID VARCHAR(50) NULL, " & _
                    "IMPORTEDFILENAME VARCHAR(255) NULL, " & _
                    "FILEHASH VARCHAR(64) NULL, " & _
                    "DATERECEIVED DATETIME NULL, " & _
                    "ISMATCHED TINYINT NULL, " & _
                    "ISRESOLVED TINYINT NULL, " & _
                    "RESOLVEDDATE DATETIME NULL, " & _
                    "CREATEDAT DATETIME NULL, " & _
                    "PRIMARY KEY (ID), KEY IX_CLAIMRESPONSEEVENTS_OPEN (STATUS, ISRESOLVED), " & _
                    "KEY IX_CLAIMRESPONSEEVENTS_HASH (FILEHASH))"
                If Not Main.DM.Execute(eventSql) Then
                    message = "Could not create CLAIMRESPONSEEVENTS"
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            message = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks the name up with SHOW TABLES LIKE. Any error counts as not existing, which makes
    ''' EnsureTables try to create the table.
    ''' </summary>
    Private Shared Function TableExists(ByVal tableName As String) As Boolean
        Dim dv As DataView = Nothing
        Try
            dv = Main.DM.GetData("SHOW TABLES LIKE '" & SqlText(tableName) & "'")
            Return dv IsNot Nothing AndAlso dv.Count > 0
        Catch
            Return False
        Finally
            If dv IsNot Nothing Then dv.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Accepts text that has the report title, or all three column headings "# ACCEPTED", "#
    ''' PENDING" and "# REJECTED", in any letter case.
    ''' </summary>
    Private Shared Function Is277PayerResponse(ByVal text As String) As Boolean
        If text Is Nothing Then Return False
        Dim upperText As String = text.ToUpperInvariant()
        Return upperText.Contains("ELECTRONIC CLAIM SUBMISSION PAYER RESPONSES") OrElse _
               (upperText.Contains("# ACCEPTED") AndAlso upperText.Contains("# PENDING") AndAlso upperText.Contains("# REJECTED"))
    End Function

    ''' <summary>
    ''' Makes two passes: payer names first, then claims. A claim starts on a line that
    ''' IsClaimStartLine accepts, and the lines after it up to the next claim start are folded into
    ''' it as continuations; lines before the first claim are dropped. A claim is added only when
    ''' the next claim starts or the text ends, and only if its status is REJECTED.
    ''' </summary>
    Private Shared Function ParseOfficeAllyPayerResponse(ByVal text As String) As List(Of ParsedClaimResponse)
        Dim claims As New List(Of ParsedClaimResponse)()
        Dim payerNames As Dictionary(Of String, String) = ParsePayerNames(text)
        Dim current As ParsedClaimResponse = Nothing
        ' CRLF becomes LF before splitting; any lone CR left over is removed from the line end
        ' below.
        Dim lines() As String = text.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray())

        For Each rawLine As String In lines
            Dim line As String = rawLine.TrimEnd(vbCr.ToCharArray())
            ' Blank lines, separator lines starting with "-" and the title line (matched with
            ' exact case here) carry no claim data.
            If line.Trim().Length = 0 OrElse line.Trim().StartsWith("-") OrElse line.Contains("Electronic Claim Submission Payer Responses") Then
                Continue For
            End If

            If IsClaimStartLine(line) Then
                If current IsNot Nothing AndAlso current.Status.Trim().ToUpperInvariant() = "REJECTED" Then
                    claims.Add(current)
                End If
                current = ParseClaimLine(line, payerNames)
            ElseIf current IsNot Nothing Then
                AddContinuationResponse(current, line)
            End If
        Next

        If current IsNot Nothing AndAlso current.Status.Trim().ToUpperInvariant() = "REJECTED" Then
            claims.Add(current)
        End If

        Return claims
    End Function

    ''' <summary>
    ''' Builds a case-insensitive map from payer id to payer name out of lines such as "(PY1) SOME
    ''' PAYER   more columns", which maps PY1 to SOME PAYER. The name ends at the first double
    ''' space, so later columns are cut off. The first line for an id wins, and empty ids or names
    ''' are skipped.
    ''' </summary>
    Private Shared Function ParsePayerNames(ByVal text As String) As Dictionary(Of String, String)
        Dim payers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim lines() As String = text.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray())

        For Each rawLine As String In lines
            Dim line As String = rawLine.Trim()
            If line.StartsWith("(") Then
                Dim closeIndex As Integer = line.IndexOf(")"c)
                If closeIndex >= 0 Then
                    Dim payerId As String = line.Substring(1, closeIndex - 1).Trim()
                    Dim payerName As String = line.Substring(closeIndex + 1).Trim()
                    Dim extraSpaceIndex As Integer = payerName.IndexOf("  ")
                    If extraSpaceIndex > 0 Then
                        payerName = payerName.Substring(0, extraSpaceIndex).Trim()
                    End If
                    If payerId.Length > 0 AndAlso payerName.Length > 0 AndAlso Not payers.ContainsKey(payerId) Then
                        payers.Add(payerId, payerName)
                    End If
                End If
            End If
        Next

        Return payers
    End Function

    ''' <summary>
    ''' Splits the line at the first status word. Before it, words 0 to 2 are file id, claim id and
    ''' account number, and the first word from index 3 on that starts with "$" anchors the rest.
    ''' For the words 1001 2002 ACCT DOE JOHN $150.00 PR1 TX1 PY1 DT, the amount index is 5, so the
    ''' name is DOE JOHN, the amount 150.00, practice PR1, tax id TX1, payer PY1 and process date
    ''' DT. An eleventh word would become the payer reference.
    ''' </summary>
    Private Shared Function ParseClaimLine(ByVal line As String, ByVal payerNames As Dictionary(Of String, String)) As ParsedClaimResponse
        Dim claim As New ParsedClaimResponse()

        Dim statusIndex As Integer = FindStatusIndex(line)
        Dim firstSegment As String = If(statusIndex >= 0, line.Substring(0, statusIndex), line)
        Dim statusSegment As String = If(statusIndex >= 0, line.Substring(statusIndex), "")

        Dim words As List(Of String) = SplitWords(firstSegment)
        If words.Count > 0 Then claim.FileId = words(0)
        If words.Count > 1 Then claim.ClaimId = words(1)
        If words.Count > 2 Then claim.PatientAccountNumber = words(2)

        Dim amountIndex As Integer = FindAmountPartIndex(words)
        ' At least four words must follow the amount; otherwise amount, ids and name stay empty.
        If amountIndex >= 0 AndAlso words.Count >= amountIndex + 5 Then
            claim.Amount = ParseMoney(words(amountIndex))
            claim.PracticeId = words(amountIndex + 1)
            claim.TaxId = words(amountIndex + 2)
            claim.PayerId = words(amountIndex + 3)
            claim.PayerProcessDate = words(amountIndex + 4)
            If words.Count > amountIndex + 5 Then
                claim.PayerReferenceId = words(words.Count - 1)
            End If
            ' The words from index 3 up to the amount, exclusive, form the name, so a name of any
            ' word count fits between account number and amount.
            claim.PatientName = String.Join(" ", words.GetRange(3, amountIndex - 3).ToArray()).Trim()
        End If

        Dim statusWords As List(Of String) = SplitWords(statusSegment)
        ' The status is either the first word after the split or the second. In the second case,
        ' the word before it is the payer reference and replaces any taken from the first segment.
        ' The remaining words, with a trailing colon removed, become the first reason line.
        If statusWords.Count > 0 Then
            If IsStatus(statusWords(0)) Then
                claim.Status = statusWords(0).ToUpperInvariant()
                claim.ResponseLines.Add(String.Join(" ", statusWords.GetRange(1, statusWords.Count - 1).ToArray()).Trim().TrimEnd(":"c))
            ElseIf statusWords.Count > 1 AndAlso IsStatus(statusWords(1)) Then
                claim.PayerReferenceId = statusWords(0)
                claim.Status = statusWords(1).ToUpperInvariant()
                claim.ResponseLines.Add(String.Join(" ", statusWords.GetRange(2, statusWords.Count - 2).ToArray()).Trim().TrimEnd(":"c))
            End If
        End If

        ' The payer name stays empty when the id was not in the payer list.
        If claim.PayerId.Length > 0 AndAlso payerNames.ContainsKey(claim.PayerId) Then
            claim.PayerName = payerNames(claim.PayerId)
        End If

        Return claim
    End Function

    ''' <summary>
    ''' Adds the reason text from a line that belongs to the current claim; a line without any
    ''' status word adds nothing. A reference word before the status fills PayerReferenceId only
    ''' when it is still empty, so the claim line's value is kept.
    ''' </summary>
    Private Shared Sub AddContinuationResponse(ByVal claim As ParsedClaimResponse, ByVal line As String)
        Dim statusIndex As Integer = FindStatusIndex(line)
        If statusIndex < 0 Then Return

        Dim words As List(Of String) = SplitWords(line.Substring(statusIndex))
        If words.Count = 0 Then Return

        If IsStatus(words(0)) Then
            claim.ResponseLines.Add(String.Join(" ", words.GetRange(1, words.Count - 1).ToArray()).Trim().TrimEnd(":"c))
        ElseIf words.Count > 1 AndAlso IsStatus(words(1)) Then
            If claim.PayerReferenceId.Length = 0 Then claim.PayerReferenceId = words(0)
            claim.ResponseLines.Add(String.Join(" ", words.GetRange(2, words.Count - 2).ToArray()).Trim().TrimEnd(":"c))
        End If
    End Sub

    ''' <summary>
    ''' Returns the earliest position of any of the three status words, ignoring case, or -1. The
    ''' search is by substring, so a status word inside a longer word also counts.
    ''' </summary>
    Private Shared Function FindStatusIndex(ByVal line As String) As Integer
        Dim bestIndex As Integer = -1
        Dim statuses() As String = {"REJECTED", "ACCEPTED", "PENDING"}
        For Each status As String In statuses
            Dim index As Integer = line.IndexOf(status, StringComparison.OrdinalIgnoreCase)
            If index >= 0 AndAlso (bestIndex < 0 OrElse index < bestIndex) Then
                bestIndex = index
            End If
        Next
        Return bestIndex
    End Function

    ''' <summary>
    ''' Splits on spaces and tabs and drops empty entries, so runs of column padding produce no
    ''' empty words.
    ''' </summary>
    Private Shared Function SplitWords(ByVal text As String) As List(Of String)
        Dim words As New List(Of String)()
        For Each word As String In text.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            words.Add(word.Trim())
        Next
        Return words
    End Function

    Private Shared Function StartsWithDigit(ByVal text As String) As Boolean
        Return text.Length > 0 AndAlso Char.IsDigit(text(0))
    End Function

    ''' <summary>
    ''' A claim line must start with a digit and contain a status word, with at least nine words
    ''' before it, the first two being whole numbers. It also needs a "$" amount with four words
    ''' after it and a non-empty name between index 3 and the amount. Nine is the fewest that fit:
    ''' three leading words, one name word, the amount and four more.
    ''' </summary>
    Private Shared Function IsClaimStartLine(ByVal line As String) As Boolean
        If Not StartsWithDigit(line.TrimStart()) Then Return False

        Dim statusIndex As Integer = FindStatusIndex(line)
        If statusIndex < 0 Then Return False

        Dim words As List(Of String) = SplitWords(line.Substring(0, statusIndex))
        If words.Count < 9 Then Return False

        Dim ignoredNumber As Long
        If Not Long.TryParse(words(0), ignoredNumber) OrElse Not Long.TryParse(words(1), ignoredNumber) Then
            Return False
        End If

        Dim amountIndex As Integer = FindAmountPartIndex(words)
        Return amountIndex >= 0 AndAlso words.Count >= amountIndex + 5 AndAlso _
               String.Join(" ", words.GetRange(3, amountIndex - 3).ToArray()).Trim().Length > 0
    End Function

    ''' <summary>
    ''' The search starts at index 3 because words 0 to 2 are file id, claim id and account number.
    ''' Returns -1 when no word starts with "$".
    ''' </summary>
    Private Shared Function FindAmountPartIndex(ByVal parts As List(Of String)) As Integer
        If parts Is Nothing Then Return -1
        For index As Integer = 3 To parts.Count - 1
            If parts(index).Trim().StartsWith("$") Then
                Return index
            End If
        Next
        Return -1
    End Function

    Private Shared Function IsStatus(ByVal value As String) As Boolean
        Dim text As String = (If(value, "")).Trim().ToUpperInvariant()
        Return text = "REJECTED" OrElse text = "ACCEPTED" OrElse text = "PENDING"
    End Function

    ''' <summary>
    ''' Strips "$" and thousands commas, then parses with the invariant culture, so "$1,234.50"
    ''' gives 1234.50. Text that still fails to parse gives 0.
    ''' </summary>
    Private Shared Function ParseMoney(ByVal value As String) As Decimal
        Dim amount As Decimal = 0
        Decimal.TryParse((If(value, "")).Replace("$", "").Replace(",", "").Trim(), _
                         NumberStyles.Any, CultureInfo.InvariantCulture, amount)
        Return amount
    End Function

    ''' <summary>
    ''' Builds a short reason. Lines that only acknowledge receipt or give a control number are
    ''' dropped, text up to and including "HAS BEEN REJECTED." is removed, and exact duplicates are
    ''' kept once. For the lines "Payer acknowledges receipt", "Claim X has been rejected. Missing
    ''' id" and "Missing id", the result is "Missing id". When nothing is left, the raw lines are
    ''' joined with spaces instead.
    ''' </summary>
    Private Shared Function CleanReason(ByVal claim As ParsedClaimResponse) As String
        Dim cleanLines As New List(Of String)()
        For Each line As String In claim.ResponseLines
            Dim value As String = (If(line, "")).Trim()
            If value.Length = 0 Then Continue For

            Dim upperValue As String = value.ToUpperInvariant()
            If upperValue.Contains("ACKNOWLEDGEMENT RECEIPT") OrElse upperValue.Contains("PAYER ACKNOWLEDGES RECEIPT") OrElse _
               upperValue.Contains("BILLING PROVIDER ACKNOWLEDGES RECEIPT") OrElse _
               upperValue.Contains("PAYER ASSIGNED CLAIM CONTROL NUMBER") Then
                Continue For
            End If

            Dim marker As String = "HAS BEEN REJECTED."
            Dim markerIndex As Integer = upperValue.IndexOf(marker)
            If markerIndex >= 0 Then
                value = value.Substring(markerIndex + marker.Length).Trim()
            End If

            If value.Length > 0 AndAlso Not cleanLines.Contains(value) Then
                cleanLines.Add(value)
            End If
        Next

        If cleanLines.Count = 0 Then
            Return String.Join(" ", claim.ResponseLines.ToArray()).Trim()
        End If
        Return String.Join("; ", cleanLines.ToArray())
    End Function

    ''' <summary>
    ''' Tries the claim id as a CLAIMS primary key first, then falls back to account number plus
    ''' balance. Both paths accept a row only when the patient name agrees, and any error leaves
    ''' both outputs at 0.
    ''' </summary>
    Private Shared Sub MatchInternalClaim(ByVal claim As ParsedClaimResponse, ByRef idClaim As Integer, ByRef idPatient As Integer)
        idClaim = 0
        idPatient = 0

        Try
            Dim claimNumber As Integer = 0
            If Integer.TryParse(claim.ClaimId, claimNumber) Then
                Dim byClaim As DataRow = Main.DM.GetDataRow("SELECT C.ID, C.IDPATIENT, P.LASTNAME, P.FIRSTNAME FROM CLAIMS C " & _
                                                            "LEFT JOIN PATIENT1 P ON P.ID = C.IDPATIENT " & _
                                                            "WHERE C.ID = " & claimNumber.ToString())
                If byClaim IsNot Nothing AndAlso PatientNameMatchesResponse(claim.PatientName, byClaim) Then
                    idClaim = CInt(byClaim("ID"))
                    idPatient = CInt(byClaim("IDPATIENT"))
                    Return
                End If
            End If

            Dim accountNumber As String = claim.PatientAccountNumber
            ' Only the part before a "/" is compared with the stored account number, so "12345/2"
            ' is looked up as 12345.
            Dim slashIndex As Integer = accountNumber.IndexOf("/"c)
            If slashIndex >= 0 Then
                accountNumber = accountNumber.Substring(0, slashIndex)
            End If

            ' Balance matching uses the parsed amount with a 0.01 tolerance. With several
            ' candidates the highest claim id is tried first, and the first row whose name agrees
            ' wins.
            Dim amountText As String = claim.Amount.ToString("0.00", CultureInfo.InvariantCulture)
            Dim dv As DataView = Main.DM.GetData("SELECT C.ID, C.IDPATIENT, P.LASTNAME, P.FIRSTNAME FROM CLAIMS C " & _
                                                 "LEFT JOIN PATIENT1 P ON P.ID = C.IDPATIENT " & _
                                                 "WHERE TRIM(P.PAN) = '" & SqlText(accountNumber) & "' " & _
                                                 "AND ABS(C.BALANCE - " & amountText & ") < 0.01 ORDER BY C.ID DESC", True)
            If dv IsNot Nothing Then
                For i As Integer = 0 To dv.Count - 1
                    If PatientNameMatchesResponse(claim.PatientName, dv(i).Row) Then
                        idClaim = CInt(dv(i)("ID"))
                        idPatient = CInt(dv(i)("IDPATIENT"))
                        Return
                    End If
                Next
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' An empty response name matches any row. Otherwise each non-empty stored last and first name
    ''' must appear in the response as whole words: "DOE, JOHN A" normalises to DOE JOHN A and
    ''' matches Doe and John, but not Jo.
    ''' </summary>
    Private Shared Function PatientNameMatchesResponse(ByVal responsePatientName As String, ByVal claimRow As DataRow) As Boolean
        Dim responseText As String = NormalizeNameText(responsePatientName)
        If responseText.Trim().Length = 0 Then Return True

        Dim claimLastName As String = NormalizeNameText(If(IsDBNull(claimRow("LASTNAME")), "", claimRow("LASTNAME").ToString()))
        Dim claimFirstName As String = NormalizeNameText(If(IsDBNull(claimRow("FIRSTNAME")), "", claimRow("FIRSTNAME").ToString()))

        If claimLastName.Trim().Length > 0 AndAlso Not NameContainsToken(responseText, claimLastName) Then
            Return False
        End If
        If claimFirstName.Trim().Length > 0 AndAlso Not NameContainsToken(responseText, claimFirstName) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Padding both strings with spaces turns Contains into a whole-word test, so a multi-word name
    ''' must appear as the same word sequence.
    ''' </summary>
    Private Shared Function NameContainsToken(ByVal nameText As String, ByVal token As String) As Boolean
        Return (" " & nameText & " ").Contains(" " & token & " ")
    End Function

    ''' <summary>
    ''' Upper-cases, turns every character that is not a letter or digit into a space, and collapses
    ''' spaces, so "O'Brien-Smith" becomes O BRIEN SMITH.
    ''' </summary>
    Private Shared Function NormalizeNameText(ByVal value As String) As String
        If value Is Nothing Then Return ""

        Dim builder As New StringBuilder()
        Dim upperValue As String = value.ToUpperInvariant()
        For Each c As Char In upperValue
            If Char.IsLetterOrDigit(c) Then
                builder.Append(c)
            Else
                builder.Append(" "c)
            End If
        Next

        Return String.Join(" ", builder.ToString().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    Private Shared Sub InsertResponseEvent(ByVal claim As ParsedClaimResponse, ByVal fileName As String, _
                                           ByVal fileHash As String, ByVal idClaim As Integer, ByVal idPatient As Integer)
        Dim responseText As String = String.Join(" ", claim.ResponseLines.ToArray()).Trim()
        Dim cleanReasonText As String = CleanReason(claim)
        Dim paymentDate As New DateTime()

        Dim payerDateSql As String = "NULL"
        ' The process date is parsed with the current culture and stored as yyyy-MM-dd; an
        ' unparsable date is stored as NULL rather than failing the row.
        If DateTime.TryParse(claim.PayerProcessDate, paymentDate) Then
            payerDateSql = "'" & paymentDate.ToString("yyyy-MM-dd") & "'"
        End If

        ' Each event starts unresolved (ISRESOLVED 0), so it appears in the open rejected queries.
        ' ISMATCHED is 1 only when a claim id was found, and SOURCETYPE is the fixed value 277.
        ' Text values go through SqlText before being placed in quotes.
        Dim sql As String = "INSERT INTO CLAIMRESPONSEEVENTS " & _
            "(IDCLAIMINTERNAL, IDPATIENT, CLAIMID, PATIENTACCOUNTNUMBER, PATIENTNAME, AMOUNT, PRACTICEID, TAXID, PAYERID, PAYERNAME, " & _
            "PAYERPROCESSDATE, PAYERREFERENCEID, STATUS, SOURCETYPE, RESPONSETEXT, CLEANREASON, FILEID, IMPORTEDFILENAME, FILEHASH, " & _
            "DATERECEIVED, ISMATCHED, ISRESOLVED) VALUES (" & _
            idClaim.ToString() & ", " & _
            idPatient.ToString() & ", '" & _
            SqlText(claim.ClaimId) & "', '" & _
            SqlText(claim.PatientAccountNumber) & "', '" & _
            SqlText(claim.PatientName) & "', " & _
            claim.Amount.ToString("0.00", CultureInfo.InvariantCulture) & ", '" & _
            SqlText(claim.PracticeId) & "', '" & _
            SqlText(claim.TaxId) & "', '" & _
            SqlText(claim.PayerId) & "', '" & _
            SqlText(claim.PayerName) & "', " & _
            payerDateSql & ", '" & _
            SqlText(claim.PayerReferenceId) & "', '" & _
            SqlText(claim.Status.ToUpperInvariant()) & "', '277', '" & _
            SqlText(responseText) & "', '" & _
            SqlText(cleanReasonText) & "', '" & _
            SqlText(claim.FileId) & "', '" & _
            SqlText(fileName) & "', '" & _
            SqlText(fileHash) & "', NOW(), " & _
            If(idClaim > 0, "1", "0") & ", 0)"

        If Not Main.DM.Execute(sql) Then
            Throw New Exception("Could not insert claim response event")
        End If
    End Sub

    ''' <summary>
    ''' Records the file name, hash and counts, with NOW() as the creation time; for the main import
    ''' path parsed and rejected are the same number.
    ''' </summary>
    Private Shared Sub InsertImportRecord(ByVal fileName As String, ByVal fileHash As String, ByVal parsed As Integer, ByVal rejected As Integer, ByVal unmatched As Integer)
        Main.DM.Execute("INSERT INTO CLAIMRESPONSEIMPORTS " & _
                        "(IMPORTEDFILENAME, FILEHASH, CLAIMSPARSED, REJECTEDCLAIMS, UNMATCHEDCLAIMS, CREATEDAT) " & _
                        "VALUES ('" & SqlText(fileName) & "', '" & SqlText(fileHash) & "', " & _
                        parsed.ToString() & ", " & rejected.ToString() & ", " & unmatched.ToString() & ", NOW())")
    End Sub

    ''' <summary>
    ''' A file counts as already imported when any import row has the same hash.
    ''' </summary>
    Private Shared Function IsDuplicateHash(ByVal fileHash As String) As Boolean
        Dim recordRow As DataRow = Main.DM.GetDataRow("SELECT ID FROM CLAIMRESPONSEIMPORTS WHERE FILEHASH = '" & SqlText(fileHash) & "' LIMIT 1")
        Return recordRow IsNot Nothing
    End Function

    ''' <summary>
    ''' Copies rather than moves, so the source file stays in place. An archive file with the same
    ''' name is kept as it is, and any error is ignored, so archiving never fails an import.
    ''' </summary>
    Private Shared Sub ArchiveOriginalFile(ByVal filePath As String)
        Try
            Dim archiveFolder As String = Path.Combine(Path.GetDirectoryName(filePath), "Archive")
            Directory.CreateDirectory(archiveFolder)
            Dim archivePath As String = Path.Combine(archiveFolder, Path.GetFileName(filePath))
            If Not File.Exists(archivePath) Then
                File.Copy(filePath, archivePath, False)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns the digest as 64 lowercase hex characters, matching the VARCHAR(64) FILEHASH
    ''' columns.
    ''' </summary>
    Private Shared Function ComputeSha256(ByVal filePath As String) As String
        Using sha As SHA256 = SHA256.Create()
            Using stream As FileStream = File.OpenRead(filePath)
                Dim hash() As Byte = sha.ComputeHash(stream)
                Dim builder As New StringBuilder()
                For Each b As Byte In hash
                    builder.Append(b.ToString("x2"))
                Next
                Return builder.ToString()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes for use inside a quoted SQL literal; Nothing becomes
    ''' an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return (If(value, "")).Replace("\", "\\").Replace("'", "''")
    End Function

End Class
