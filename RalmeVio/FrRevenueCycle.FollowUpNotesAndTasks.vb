Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Returns the text between the first case-insensitive match of marker and the next endMarker.
    ''' A blank endMarker, or one not found, runs the part to the end of the note. For example,
    ''' marker "Ref#" and endMarker "," on "F/U: rep, Ref# 123, Paid" give " 123", trimmed to "123".
    ''' If marker is missing the result is "".
    ''' </summary>
    Private Function GetFollowUpNotePart(ByVal noteText As String, ByVal marker As String,
                                         ByVal endMarker As String) As String
        Dim p As Integer
        Dim s As Integer
        Dim e As Integer
        Dim result As String

        p = noteText.IndexOf(marker, StringComparison.OrdinalIgnoreCase)
        If p < 0 Then Return ""

        s = p + marker.Length
        e = -1

        ' The search for endMarker starts after the marker, so an earlier copy of endMarker cannot
        ' cut the part short.
        If endMarker.Trim.Length > 0 Then
            e = noteText.IndexOf(endMarker, s, StringComparison.OrdinalIgnoreCase)
        Else
            e = noteText.Length
        End If

        If e < 0 Then e = noteText.Length
        result = noteText.Substring(s, e - s).Trim.Trim(","c)

        Return result
    End Function

    ''' <summary>
    ''' Only notes that start with "F/U:" after trimming count as editable. CreatePaynAdjNote with
    ''' its default date prefix puts the date first, so such an entry only matches when it was saved
    ''' with includeDatePrefix set to False.
    ''' </summary>
    Private Function IsEditableFollowUpTimelineEntry(ByVal row As DataRowView) As Boolean
        Dim noteText As String

        If row Is Nothing Then Return False
        If Not row.Row.Table.Columns.Contains("NOTE") Then Return False
        If IsDBNull(row("NOTE")) Then Return False

        noteText = row("NOTE").ToString.Trim
        Return noteText.StartsWith("F/U:", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Extracts the result segment of a follow-up note. It takes the text after the first comma
    ''' that follows ", Ref#" and runs up to ", Quick Note:" or the end. "F/U: rep, Ref# 55, Denied,
    ''' Quick Note: resend" gives "Denied". With no ", Ref#", or no comma after it, the result is
    ''' "".
    ''' </summary>
    Private Function GetFollowUpNoteResult(ByVal noteText As String) As String
        Dim marker As String
        Dim p As Integer
        Dim c As Integer
        Dim e As Integer
        Dim result As String

        marker = ", Ref#"
        p = noteText.IndexOf(marker, StringComparison.OrdinalIgnoreCase)
        If p < 0 Then Return ""

        ' Skipping past the reference value means the comma that ends the Ref# field is the start
        ' point, not any comma inside the lead text.
        c = noteText.IndexOf(",", p + marker.Length, StringComparison.OrdinalIgnoreCase)
        If c < 0 Then Return ""

        e = noteText.IndexOf(", Quick Note:", c + 1, StringComparison.OrdinalIgnoreCase)
        If e < 0 Then e = noteText.Length

        result = noteText.Substring(c + 1, e - c - 1).Trim

        Return result
    End Function

    ''' <summary>
    ''' Returns everything before ", Ref#", trimmed, or the whole trimmed note when the marker is
    ''' absent. "F/U: rep, Ref# 55, Denied" gives "F/U: rep".
    ''' </summary>
    Private Function GetFollowUpNoteLead(ByVal noteText As String) As String
        Dim p As Integer
        Dim result As String

        result = noteText.Trim
        p = noteText.IndexOf(", Ref#", StringComparison.OrdinalIgnoreCase)
        If p >= 0 Then result = noteText.Substring(0, p).Trim

        Return result
    End Function

    ''' <summary>
    ''' The suffix keeps its leading ", Next F/U:" so it can be appended straight back onto a
    ''' rebuilt note. It is "" when the note has no reminder.
    ''' </summary>
    Private Function GetFollowUpNoteReminderSuffix(ByVal noteText As String) As String
        Dim p As Integer
        Dim result As String

        p = noteText.IndexOf(", Next F/U:", StringComparison.OrdinalIgnoreCase)
        If p < 0 Then Return ""

        result = noteText.Substring(p)

        Return result
    End Function

    ''' <summary>
    ''' Picks the event text for a timeline row by its label. Billed rows split into billed and
    ''' rebilled wording, and "Note" rows get last-activity wording. Any other label, for example
    ''' "Refund", goes to GetFollowUpHistoryDetails, which prefers the raw note text.
    ''' </summary>
    Private Function GetFollowUpTimelineEventText(ByVal row As DataRowView,
                                                  ByVal displayType As String,
                                                  ByVal isWorkersCompClaim As Boolean) As String
        Dim result As String

        Select Case displayType
            Case "Billed"
                If IsFollowUpHistoryRebillEvent(row) Then
                    result = GetRebilledLevelDisplayText(row, isWorkersCompClaim)
                Else
                    result = GetBilledLevelDisplayText(row, isWorkersCompClaim)
                End If
            Case "Payment"
                result = GetPaymentLevelDisplayText(row, isWorkersCompClaim)
            Case "Adjustment"
                result = "Adjustment posted"
            Case "Note"
                result = GetFollowUpHistoryLastActivity(row, displayType, isWorkersCompClaim)
            Case Else
                result = GetFollowUpHistoryDetails(row, displayType, isWorkersCompClaim)
        End Select

        Return result
    End Function

    ''' <summary>
    ''' A plain substring test, so any note mentioning "rebill" (such as "Rebilled to secondary") or
    ''' "rebuild" anywhere marks a billed row as a rebill.
    ''' </summary>
    Private Function IsFollowUpHistoryRebillEvent(ByVal row As DataRowView) As Boolean
        Dim noteText As String

        If row Is Nothing Then Return False

        If Not row.Row.Table.Columns.Contains("NOTE") Then Return False
        If IsDBNull(row("NOTE")) Then Return False

        noteText = row("NOTE").ToString.Trim

        Return noteText.IndexOf("rebill", StringComparison.OrdinalIgnoreCase) >= 0 _
            OrElse noteText.IndexOf("rebuild", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Produces a short last-activity phrase. Labels not handled below come back unchanged, for
    ''' example "Deduc-Pay" returns "Deduc-Pay".
    ''' </summary>
    Private Function GetFollowUpHistoryLastActivity(ByVal row As DataRowView,
                                                    ByVal displayType As String,
                                                    ByVal isWorkersCompClaim As Boolean) As String
        Dim result As String
        Dim activityDate As String
        Dim noteText As String

        activityDate = GetRcmActivityDateText(row)
        ' The space is added only when there is a date, so "Followed up" never ends in a trailing
        ' blank.
        If activityDate.Length > 0 Then activityDate = " " & activityDate

        Select Case displayType
            Case "Payment"
                Return GetPaymentLevelDisplayText(row, isWorkersCompClaim)
            Case "Adjustment"
                Return "Adjustment posted"
            Case "Billed"
                ' A patient-level bill is answered here before GetBilledLevelDisplayText. A
                ' PNBTYPE2 equal to CN_PATIENT_3 gives the same "Patient billed" either way.
                If row IsNot Nothing AndAlso
                   row.Row.Table.Columns.Contains("PNBTYPE2") AndAlso
                   Not IsDBNull(row("PNBTYPE2")) AndAlso
                   CInt(row("PNBTYPE2")) = CN_PATIENT_3 Then
                    Return "Patient billed"
                End If

                Return GetBilledLevelDisplayText(row, isWorkersCompClaim)
            Case "Note"
                noteText = ""
                If row IsNot Nothing AndAlso
                   row.Row.Table.Columns.Contains("NOTE") AndAlso
                   Not IsDBNull(row("NOTE")) Then
                    noteText = row("NOTE").ToString.Trim
                End If

                ' Notes starting with "F/U:" or "Follow-up" read as follow-ups. Otherwise a "Proof
                ' of Service" mention anywhere reads as "Proof sent", and all other notes are
                ' "Note added".
                If noteText.StartsWith("F/U:", StringComparison.OrdinalIgnoreCase) OrElse
                   noteText.StartsWith("Follow-up", StringComparison.OrdinalIgnoreCase) Then
                    Return "Followed up" & activityDate
                ElseIf noteText.IndexOf("Proof of Service", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Return "Proof sent"
                End If

                Return "Note added"
        End Select

        result = displayType

        Return result
    End Function

    ''' <summary>
    ''' A next follow-up date found in the note text takes priority over the row type. So a billed
    ''' row whose note carries a reminder reads "Call back" plus that date rather than "Waiting on
    ''' payer". Unlisted labels and missing rows fall back to "Follow up".
    ''' </summary>
    Private Function GetFollowUpHistoryNextStep(ByVal row As DataRowView,
                                                ByVal displayType As String) As String
        Dim result As String
        Dim noteText As String
        Dim nextFollowUpDateText As String

        noteText = ""
        If row IsNot Nothing AndAlso
           row.Row.Table.Columns.Contains("NOTE") AndAlso
           Not IsDBNull(row("NOTE")) Then
            noteText = row("NOTE").ToString.Trim
        End If

        nextFollowUpDateText = GetRcmNextFollowUpDateText(noteText)
        If nextFollowUpDateText.Length > 0 Then
            Return "Call back " & nextFollowUpDateText
        End If

        Select Case displayType
            Case "Billed", "Payment"
                Return "Waiting on payer"
            Case "Adjustment"
                Return "Review balance"
            Case "Note"
                Return "Follow up"
        End Select

        result = "Follow up"

        Return result
    End Function

    ''' <summary>
    ''' Maps the numeric PNBTYPE code to the label that the other display helpers switch on. A
    ''' missing row, a missing column, a null value or an unknown code all yield "Activity".
    ''' </summary>
    Private Function GetFollowUpHistoryType(ByVal row As DataRowView) As String
        Dim result As String

        If row Is Nothing OrElse
           Not row.Row.Table.Columns.Contains("PNBTYPE") OrElse
           IsDBNull(row("PNBTYPE")) Then

            Return "Activity"
        End If

        Select Case CInt(row("PNBTYPE"))
            Case CN_PAYMENT_1
                result = "Payment"
            Case CN_BILLED_2
                result = "Billed"
            Case CN_ADJUSTMENTS_3
                result = "Adjustment"
            Case CN_REFUND_4
                result = "Refund"
            Case CN_COPAY_5
                result = "Co-Pay"
            Case CN_DEDUCTIBLE_BILLED_6
                result = "Deduc-Bill"
            Case CN_DOCUMENT_7
                result = "Note"
            Case CN_REASSIGN_8
                result = "Reassign"
            Case CN_DEDUCTIBLE_PAYMENT_9
                result = "Deduc-Pay"
            Case CN_PAT_RESPONSIBILITY_10
                result = "Pat Respons"
            Case CN_INTEREST_RATE_11
                result = "Int. Rate"
            Case CN_FILING_FEE_12
                result = "Filing Fee"
            Case Else
                result = "Activity"
        End Select

        Return result
    End Function

    ''' <summary>
    ''' A non-blank note wins over any generated wording. The type-based text is used only when the
    ''' note is absent or blank. Unlisted labels are returned as given.
    ''' </summary>
    Private Function GetFollowUpHistoryDetails(ByVal row As DataRowView,
                                               ByVal displayType As String,
                                               ByVal isWorkersCompClaim As Boolean) As String
        Dim result As String
        Dim noteText As String

        If row IsNot Nothing AndAlso
           row.Row.Table.Columns.Contains("NOTE") AndAlso
           Not IsDBNull(row("NOTE")) Then

            noteText = row("NOTE").ToString.Trim
            If noteText.Length > 0 Then

                Return noteText

            End If
        End If

        Select Case displayType
            Case "Payment"
                Return GetPaymentLevelDisplayText(row, isWorkersCompClaim)
            Case "Adjustment"
                Return "Adjustment posted"
            Case "Billed"
                Return GetBilledLevelDisplayText(row, isWorkersCompClaim)
            Case "Note"
                Return "Note added"
        End Select

        result = displayType

        Return result
    End Function

    ''' <summary>
    ''' Maps PNBTYPE2 to the billing level. CN_INDEPENDENT_7 reads as Workers' Comp only when
    ''' isWorkersCompClaim is True and as primary otherwise. A missing or unknown value gives plain
    ''' "Billed".
    ''' </summary>
    Private Function GetBilledLevelDisplayText(ByVal row As DataRowView,
                                               ByVal isWorkersCompClaim As Boolean) As String
        Dim result As String

        If row Is Nothing OrElse
           Not row.Row.Table.Columns.Contains("PNBTYPE2") OrElse
           IsDBNull(row("PNBTYPE2")) Then

            Return "Billed"
        End If

        Select Case CInt(row("PNBTYPE2"))
            Case CN_PRIMARY_1
                Return "Primary billed"
            Case CN_SECONDARY_2
                Return "Secondary billed"
            Case CN_TERTIARY_6
                Return "Tertiary billed"
            Case CN_INDEPENDENT_7
                If isWorkersCompClaim Then
                    Return "Workers' Comp billed"
                End If
                Return "Primary billed"
            Case CN_PATIENT_3
                Return "Patient billed"
        End Select

        result = "Billed"

        Return result
    End Function

    ''' <summary>
    ''' Mirrors GetBilledLevelDisplayText with "rebilled" wording. The patient level still reads
    ''' "Patient billed", and a missing or unknown value gives "Rebilled".
    ''' </summary>
    Private Function GetRebilledLevelDisplayText(ByVal row As DataRowView,
                                                 ByVal isWorkersCompClaim As Boolean) As String
        If row Is Nothing OrElse
           Not row.Row.Table.Columns.Contains("PNBTYPE2") OrElse
           IsDBNull(row("PNBTYPE2")) Then

            Return "Rebilled"
        End If

        Select Case CInt(row("PNBTYPE2"))
            Case CN_PRIMARY_1
                Return "Primary rebilled"
            Case CN_SECONDARY_2
                Return "Secondary rebilled"
            Case CN_TERTIARY_6
                Return "Tertiary rebilled"
            Case CN_INDEPENDENT_7
                If isWorkersCompClaim Then
                    Return "Workers' Comp rebilled"
                End If
                Return "Primary rebilled"
            Case CN_PATIENT_3
                Return "Patient billed"
        End Select

        Return "Rebilled"
    End Function

    ''' <summary>
    ''' Same PNBTYPE2 mapping as the billed text, worded for payments. The fallback is "Payment".
    ''' </summary>
    Private Function GetPaymentLevelDisplayText(ByVal row As DataRowView,
                                                ByVal isWorkersCompClaim As Boolean) As String
        Dim result As String

        If row Is Nothing OrElse
           Not row.Row.Table.Columns.Contains("PNBTYPE2") OrElse
           IsDBNull(row("PNBTYPE2")) Then

            Return "Payment"
        End If

        Select Case CInt(row("PNBTYPE2"))
            Case CN_PRIMARY_1
                Return "Primary payment"
            Case CN_SECONDARY_2
                Return "Secondary payment"
            Case CN_TERTIARY_6
                Return "Tertiary payment"
            Case CN_INDEPENDENT_7
                If isWorkersCompClaim Then
                    Return "Workers' Comp payment"
                End If
                Return "Primary payment"
            Case CN_PATIENT_3
                Return "Patient payment"
        End Select

        result = "Payment"

        Return result
    End Function

    ''' <summary>
    ''' Collects patient, policy, subscriber and rendering-provider details for one claim into a
    ''' keyed dictionary. An unknown claim or any failure gives an empty or partly filled dictionary
    ''' rather than an error. Callers read it through GetFollowUpValue, which turns missing keys
    ''' into "".
    ''' </summary>
    Private Function GetFollowUpExtraInfo(ByVal idClaim As Integer) As Dictionary(Of String, String)
        Dim info As Dictionary(Of String, String)
        Dim row As DataRow
        Dim subscriberName As String
        Dim relationship As String

        info = New Dictionary(Of String, String)

        Try
            ' LEFT JOINs keep the claim row even when the patient, insurance or provider link is
            ' absent. IFNULL then turns those gaps into "" (or 0 for ASSAME), so the ToString
            ' calls below see no DBNull.
            row = Main.DM.GetDataRow(
                "SELECT IFNULL(P2.DOB, '') AS DOB, " &
                "IFNULL(IDET.IDNO, '') AS POLICYID, " &
                "IFNULL(IDET.GROUPNO, '') AS GROUPNO, " &
                "IFNULL(IDET.LASTNAME, '') AS SUBLAST, " &
                "IFNULL(IDET.FIRSTNAM, '') AS SUBFIRST, " &
                "IFNULL(IDET.ASSAME, 0) AS ASSAME, " &
                "IFNULL(PATINS.NAME, '') AS RELATIONSHIP, " &
                "IFNULL(P.FIRSTNAME, '') AS PROVFIRST, " &
                "IFNULL(P.LASTNAME, '') AS PROVLAST, " &
                "IFNULL(P.CODE, '') AS PROVCODE, " &
                "IFNULL(P.PROVNPI, '') AS PROVNPI, " &
                "IFNULL(P.TAXID, '') AS TAXID " &
                "FROM CLAIMS C " &
                "LEFT JOIN PATIENT2 P2 ON P2.ID = C.IDPATIENT " &
                "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                "LEFT JOIN PATINS ON PATINS.ID = IDET.IDPATINS " &
                "LEFT JOIN PHYS P ON P.ID = C.IDRENDPROV " &
                "WHERE C.ID = " & idClaim.ToString
            )

            If row IsNot Nothing Then
                SetFollowUpValue(info, "DOB", FormatFollowUpDate(row("DOB")))
                SetFollowUpValue(info, "POLICYID", row("POLICYID").ToString.Trim)
                SetFollowUpValue(info, "GROUPNO", row("GROUPNO").ToString.Trim)
                ' CLAIMNO is always stored as "" here, so the key exists for lookups.
                SetFollowUpValue(info, "CLAIMNO", "")

                ' Joins "Last, First" and strips the separator left by empty parts. Last "" and
                ' first "Ann" gives ", Ann", which becomes "Ann". Both empty gives ",", which
                ' becomes "".
                subscriberName = (row("SUBLAST").ToString.Trim & ", " & row("SUBFIRST").ToString.Trim).Trim.Trim(","c).Trim
                ' A blank subscriber whose ASSAME flag is set is shown as the patient instead of
                ' as blank.
                If subscriberName.Length = 0 AndAlso CBool(row("ASSAME")) Then
                    subscriberName = "Same as patient"
                End If
                SetFollowUpValue(info, "SUBSCRIBER", subscriberName)

                relationship = row("RELATIONSHIP").ToString.Trim
                If relationship.Length = 0 AndAlso CBool(row("ASSAME")) Then
                    relationship = "Self"
                End If
                SetFollowUpValue(info, "RELATIONSHIP", relationship)

                ' Uses the provider name in the same "Last, First" form and falls back to the
                ' provider code only when both name parts are blank.
                Dim provName As String = (row("PROVLAST").ToString.Trim & ", " & row("PROVFIRST").ToString.Trim).Trim.Trim(","c).Trim
                If provName.Length = 0 Then provName = row("PROVCODE").ToString.Trim
                SetFollowUpValue(info, "PROVIDER", provName)
                SetFollowUpValue(info, "PROVNPI", row("PROVNPI").ToString.Trim)
                SetFollowUpValue(info, "TAXID", row("TAXID").ToString.Trim)
            End If
        Catch

        End Try

        Return info
    End Function

    ''' <summary>
    ''' The indexer adds a missing key or overwrites an existing one, so setting the same key twice
    ''' does not throw as Dictionary.Add would.
    ''' </summary>
    Private Sub SetFollowUpValue(ByVal info As Dictionary(Of String, String), ByVal key As String, ByVal value As String)
        info(key) = value
    End Sub

    ''' <summary>
    ''' A null dictionary or a missing key both read as "".
    ''' </summary>
    Private Function GetFollowUpValue(ByVal info As Dictionary(Of String, String), ByVal key As String) As String
        If info IsNot Nothing AndAlso info.ContainsKey(key) Then
            Return info(key)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Blank, whitespace-only and the literal "/  /" all display as "Not available"; any other
    ''' value is returned trimmed.
    ''' </summary>
    Private Function GetAvailableText(ByVal value As String) As String
        If value Is Nothing OrElse value.Trim.Length = 0 OrElse value.Trim = "/  /" Then
            Return "Not available"
        End If
        Return value.Trim
    End Function

    ''' <summary>
    ''' Null, DBNull, blank or any value CDate cannot convert all give "". Valid dates come out as
    ''' MM/dd/yyyy.
    ''' </summary>
    Private Function FormatFollowUpDate(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString.Trim.Length = 0 Then
            Return ""
        End If

        Try
            Return CDate(value).ToString("MM/dd/yyyy")
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Inserts a zero-amount document row (PNBTYPE CN_DOCUMENT_7), which GetFollowUpHistoryType
    ''' later labels "Note". By default the text is prefixed with today's date and " - ". Returns
    ''' False without saving when either ID is not positive or the text is blank, and after showing
    ''' a message if the save throws.
    ''' </summary>
    Private Function CreatePaynAdjNote(ByVal idClaim As Integer, ByVal idPatient As Integer,
                                       ByVal noteText As String,
                                       Optional ByVal includeDatePrefix As Boolean = True) As Boolean
        If idClaim <= 0 OrElse idPatient <= 0 OrElse noteText.Trim.Length = 0 Then Return False

        Try
            Dim row As DataRow = Main.DM.PaynAdj.GetNewRow
            row("IDCLAIMS") = idClaim
            row("IDPATIENT") = idPatient
            row("AMOUNT") = 0D
            row("PNBDATE") = Today
            row("PNBTYPE") = CN_DOCUMENT_7
            row("PNBTYPE2") = CN_DOCS_5
            row("IDPAYTYPE") = 0
            If includeDatePrefix Then
                row("NOTE") = Today.ToString("MM/dd/yyyy") & " - " & noteText.Trim
            Else
                row("NOTE") = noteText.Trim
            End If
            row("ISPRNNOTE") = False

            Main.DM.PaynAdj.SaveRow(row)
        Catch ex As Exception
            MsgBox("The note could not be saved to Payments/Adjustments." & vbCrLf & ex.Message,
                   vbExclamation, "Add Note")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Saves the same kind of note as CreatePaynAdjNote but returns the new row's ID, or 0 on
    ''' invalid input or failure.
    ''' </summary>
    Private Function CreatePaynAdjNoteAndReturnId(ByVal idClaim As Integer, ByVal idPatient As Integer,
                                                  ByVal noteText As String,
                                                  Optional ByVal includeDatePrefix As Boolean = True) As Integer
        If idClaim <= 0 OrElse idPatient <= 0 OrElse noteText.Trim.Length = 0 Then Return 0

        Try
            Dim finalText As String
            finalText = noteText.Trim
            If includeDatePrefix Then
                finalText = Today.ToString("MM/dd/yyyy") & " - " & finalText
            End If

            Dim row As DataRow = Main.DM.PaynAdj.GetNewRow
            row("IDCLAIMS") = idClaim
            row("IDPATIENT") = idPatient
            row("AMOUNT") = 0D
            row("PNBDATE") = Today
            row("PNBTYPE") = CN_DOCUMENT_7
            row("PNBTYPE2") = CN_DOCS_5
            row("IDPAYTYPE") = 0
            row("NOTE") = finalText
            row("ISPRNNOTE") = False

            Main.DM.PaynAdj.SaveRow(row)

            ' When SaveRow leaves the generated ID on the row it is used directly. Otherwise the
            ' highest matching ID is looked up below.
            If row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(row("ID")) Then
                Return CInt(row("ID"))
            End If

            ' The fallback matches on claim, both type codes and the exact final text, including
            ' any date prefix. If the same note was saved twice on one day, MAX(ID) picks the
            ' newer one.
            Dim idText As String = Main.DM.GetDataFieldString(
                "SELECT IFNULL(MAX(ID),0) FROM PAYNADJ " &
                "WHERE IDCLAIMS = " & idClaim.ToString &
                " AND PNBTYPE = " & CN_DOCUMENT_7.ToString &
                " AND PNBTYPE2 = " & CN_DOCS_5.ToString &
                " AND NOTE = " & SqlText(finalText)).Trim
            Dim id As Integer = 0
            ' TryParse leaves id at 0 when the lookup text is not a number, so callers see the
            ' same result as a failed save.
            Integer.TryParse(idText, id)
            Return id
        Catch ex As Exception
            MsgBox("The follow-up entry could not be saved to the timeline." & vbCrLf & ex.Message,
                   vbExclamation, "Follow-Up")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Creates or updates the open reminder task for a claim and patient and returns its ID, or 0
    ''' when Main.TD is Nothing or the save fails. Passing 0 for taskId reuses an existing open task
    ''' for the claim, so repeated saves update one reminder instead of adding more.
    ''' </summary>
    Private Function SaveActionCenterFollowUpTask(ByVal taskId As Integer, ByVal idClaim As Integer,
                                                  ByVal idPatient As Integer,
                                                  ByVal followUpDate As Date, ByVal taskText As String) As Integer
        If Main.TD Is Nothing Then
            MsgBox("The follow-up reminder could not be saved because the task system is not available.",
                   vbExclamation, "Follow-Up")
            Return 0
        End If

        Try
            If taskId <= 0 Then taskId = GetActionCenterFollowUpTaskId(idClaim, idPatient)
            Dim task As New TodoListRow
            task.Id = taskId
            task.IdUser = Main.IdUser
            task.TaskDate = followUpDate.Date
            task.TaskDateDone = New Date(1899, 12, 30)
            task.TaskDone = False
            task.TaskHigh = False
            task.TaskText = taskText.Trim
            task.IdPatient = idPatient
            ' The task is set as daily on every weekday with Recur and Occur at 1 and IsEndAfter
            ' False.
            task.IsDaily = True
            task.IsWeekly = False
            task.IsMonthly = False
            task.Recur = 1
            task.IsSun = True
            task.IsMon = True
            task.IsTue = True
            task.IsWed = True
            task.IsThu = True
            task.IsFri = True
            task.IsSat = True
            task.IsEndAfter = False
            task.Occur = 1
            task.Monthly = 0
            ' The time is stored as culture-formatted short-time text.
            ' LoadExistingActionCenterFollowUpTask parses it back with DateTime.TryParse and joins
            ' it to the DATE column.
            task.Time = followUpDate.ToShortTimeString.Trim
            task.LastDate4Task = New Date(1899, 12, 30)
            task.IsRecPattern = False

            If taskId > 0 Then
                Main.TD.SaveRow(task)
            Else
                Main.TD.SaveNewRow(task)
                taskId = task.Id
            End If

            ' The claim link is written with a separate UPDATE. GetActionCenterFollowUpTaskRow
            ' matches on IDCLAIMS, so this lets the task be found by claim later.
            If taskId > 0 AndAlso idClaim > 0 Then
                Main.DM.Execute("UPDATE TODOLIST SET IDCLAIMS = " & idClaim.ToString & " WHERE ID = " & taskId.ToString)
            End If

            ' Runs after the save so the duplicate cleanup knows which ID to keep.
            DeleteDuplicateActionCenterFollowUpTasks(taskId, idClaim, idPatient)

            If Main.oFrMain IsNot Nothing Then Main.oFrMain.RefreshTaskRibbon()
            Return taskId
        Catch ex As Exception
            MsgBox("The follow-up reminder could not be saved to Tasks." & vbCrLf & ex.Message,
                   vbExclamation, "Follow-Up")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes the claim's open reminder, looking it up first when taskId is not positive, then
    ''' removes duplicates and refreshes the ribbon. Main.TD being Nothing makes this a no-op, and
    ''' any exception is swallowed.
    ''' </summary>
    Private Sub DeleteActionCenterFollowUpTask(ByVal taskId As Integer, ByVal idClaim As Integer,
                                               ByVal idPatient As Integer)
        If Main.TD Is Nothing Then Exit Sub

        Try
            If taskId <= 0 Then taskId = GetActionCenterFollowUpTaskId(idClaim, idPatient)
            If taskId > 0 Then
                Main.TD.DeleteRowById(taskId)
            End If

            DeleteDuplicateActionCenterFollowUpTasks(taskId, idClaim, idPatient)

            If Main.oFrMain IsNot Nothing Then Main.oFrMain.RefreshTaskRibbon()
        Catch

        End Try
    End Sub

    Private Sub CompleteActionCenterTask(ByVal taskId As Integer, ByVal idClaim As Integer,
                                         ByVal idPatient As Integer)
        Try
            If taskId <= 0 Then taskId = GetActionCenterFollowUpTaskId(idClaim, idPatient)
            If taskId > 0 Then
                Main.DM.Execute("UPDATE TODOLIST SET DONE=1, DATEDONE=NOW() WHERE ID=" & taskId.ToString)
                DeleteDuplicateActionCenterFollowUpTasks(taskId, idClaim, idPatient)
            End If

            If Main.oFrMain IsNot Nothing Then Main.oFrMain.RefreshTaskRibbon()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills the follow-up controls from the open task for the claim. It checks the box, sets the
    ''' picker to the task's date and time, and copies the task's note into txNotes. taskId is
    ''' passed ByRef so the caller keeps the found ID for later saves or deletes. With no open task
    ''' nothing changes.
    ''' </summary>
    Private Sub LoadExistingActionCenterFollowUpTask(ByVal idClaim As Integer, ByVal idPatient As Integer,
                                                     ByRef taskId As Integer,
                                                     ByVal chNextFollowUp As CheckBox,
                                                     ByVal dtNextFollowUp As DateTimePicker,
                                                     ByVal txNotes As TextBox)
        Dim row As DataRow

        row = GetActionCenterFollowUpTaskRow(idClaim, idPatient)
        If row Is Nothing Then Exit Sub

        taskId = CInt(row("ID"))
        chNextFollowUp.Checked = True

        Try
            Dim followUpDateTime As DateTime
            Dim followUpTimeText As String
            Dim parsedTime As DateTime

            ' If DATE cannot be converted the picker keeps its current value. If TIME is blank or
            ' unparsable, only the date part of DATE is used.
            followUpDateTime = CDate(row("DATE"))
            followUpTimeText = row("TIME").ToString.Trim
            If followUpTimeText.Length > 0 AndAlso DateTime.TryParse(followUpTimeText, parsedTime) Then
                followUpDateTime = followUpDateTime.Date.Add(parsedTime.TimeOfDay)
            End If
            dtNextFollowUp.Value = followUpDateTime
        Catch

        End Try

        ' Only the text after the first " - " becomes the note. "Action Center follow-up: (Claim
        ' 7) - call payer" yields "call payer". With no separator, or nothing after it, txNotes is
        ' left unchanged.
        Dim taskText As String = row("TEXT").ToString.Trim
        Dim separator As String = " - "
        Dim separatorPos As Integer = taskText.IndexOf(separator, StringComparison.Ordinal)
        If separatorPos >= 0 AndAlso separatorPos + separator.Length < taskText.Length Then
            txNotes.Text = taskText.Substring(separatorPos + separator.Length).Trim
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when no open task matches, which callers treat as "create new".
    ''' </summary>
    Private Function GetActionCenterFollowUpTaskId(ByVal idClaim As Integer, ByVal idPatient As Integer) As Integer
        Dim row As DataRow

        row = GetActionCenterFollowUpTaskRow(idClaim, idPatient)
        If row IsNot Nothing Then Return CInt(row("ID"))
        Return 0
    End Function

    ''' <summary>
    ''' Returns 0 for a non-positive claim ID, an unknown claim or a null IDPATIENT.
    ''' </summary>
    Private Function GetClaimPatientId(ByVal idClaim As Integer) As Integer
        If idClaim <= 0 Then Return 0
        Dim row As DataRow = Main.DM.GetDataRow("SELECT IDPATIENT FROM CLAIMS WHERE ID = " & idClaim.ToString)
        If row Is Nothing OrElse IsDBNull(row("IDPATIENT")) Then Return 0
        Return CInt(row("IDPATIENT"))
    End Function

    ''' <summary>
    ''' Finds the patient's open task for the claim, matched either by IDCLAIMS or by the "Action
    ''' Center follow-up:" text containing "(Claim n)". The text match finds tasks whose IDCLAIMS is
    ''' null or 0. Rows are ordered by DATE and then ID, both descending, so the latest one comes
    ''' first. Either ID being non-positive gives Nothing.
    ''' </summary>
    Private Function GetActionCenterFollowUpTaskRow(ByVal idClaim As Integer, ByVal idPatient As Integer) As DataRow
        If idClaim <= 0 OrElse idPatient <= 0 Then Return Nothing

        Return Main.DM.GetDataRow(
            "SELECT * FROM TODOLIST " &
            "WHERE (!DONE) AND IDPAT = " & idPatient.ToString &
            " AND (IFNULL(IDCLAIMS,0) = " & idClaim.ToString &
            " OR TEXT LIKE " & SqlText("Action Center follow-up:%(Claim " & idClaim.ToString & ")%") & ") " &
            "ORDER BY DATE DESC, ID DESC"
        )
    End Function

End Class
