Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Returns "Primary No Response" or "Secondary No Response" only when the claim has aged past
    ''' its billing-method threshold, and empty text otherwise; followUpStage is a second output
    ''' that can be set even when the result is empty ("Callback Scheduled", "Watch", "Pending").
    ''' The checks run in order and the first exclusion wins, so moving one changes which stage a
    ''' claim reports.
    ''' </summary>
    Private Function GetNeedsFollowUpType(claimRow As DataRow, status As PaynAdjStatus, dvPaynAdj As DataView, responseClaimIds As HashSet(Of Integer), ByRef followUpStage As String) As String
        ' Cleared first so every early exclusion leaves no stage behind.
        followUpStage = ""

        If claimRow Is Nothing OrElse status Is Nothing Then
            Return ""
        End If

        Dim idClaim As Integer = GetRcmInt(claimRow, "ID")
        If idClaim <= 0 Then
            Return ""
        End If

        ' Claims in the caller's response set are excluded before any date or balance check.
        If responseClaimIds IsNot Nothing AndAlso responseClaimIds.Contains(idClaim) Then
            Return ""
        End If

        'follow up right now added for answer to call back in days field.
        'if no answer to call back in days then you cannot work the claim again for follow up until the days have passed.
        Dim snoozeUntil As Date = GetRcmDateValue(claimRow, "RCMFOLLOWUPSNOOZEUNTIL")
        ' A snooze date of today or later hides the claim, while a past snooze is ignored; for
        ' example, a snooze ending yesterday lets the claim continue, and one ending today still
        ' hides it.
        If snoozeUntil <> #1/1/1900# AndAlso snoozeUntil.Date >= Today Then
            Return ""
        End If

        'Does not have any money on it, no need to do anything
        If GetRcmDecimal(claimRow, "BALANCE") <= 0 Then
            Return ""
        End If

        ' Balances owed only by the patient are not payer follow-up work.
        If IsPatientBalanceOnlyClaim(claimRow) Then
            Return ""
        End If

        If GetRcmBool(claimRow, "PAID") Then
            Return ""
        End If

        Dim dueFollowUpDate As Date = #1/1/1900#
        Dim dueFollowUpNote As String = ""

        ' Takes the follow-up date from the newest note that holds a parsable follow-up date,
        ' whether that date is past or future.
        Dim hasScheduledFollowUp As Boolean = GetLatestScheduledFollowUp(dvPaynAdj, dueFollowUpDate, dueFollowUpNote)
        If hasScheduledFollowUp Then
            ' A callback due today or later parks the claim with stage "Callback Scheduled"; an
            ' overdue callback falls through to the aging checks.
            If dueFollowUpDate.Date >= Today.Date Then
                followUpStage = "Callback Scheduled"
                Return ""
            End If
        End If

        ' A scheduled callback due today or later has already returned, so this recency test only
        ' applies when no callback exists; any row of any type dated within the last 7 days then
        ' suppresses the claim, while an overdue callback bypasses the test.
        If (Not hasScheduledFollowUp OrElse dueFollowUpDate.Date > Today) AndAlso WasClaimTouchedRecently(dvPaynAdj, 7) Then
            Return ""
        End If

        Dim followUpReason As String = ""
        Dim followUpDate As Date = #1/1/1900#
        Dim followUpLevelType As Integer = 0
        ' Both levels are measured from their newest billing row, not the first.
        Dim latestSecondaryBilledDate As Date = GetLatestPaynAdjDate(dvPaynAdj, CN_BILLED_2, CN_SECONDARY_2)
        Dim latestPrimaryBilledDate As Date = GetLatestPaynAdjDate(dvPaynAdj, CN_BILLED_2, CN_PRIMARY_1)

        ' Secondary is checked first, so a secondary billing with no secondary payment wins even
        ' when primary is also unanswered. Any payment row for a level counts, whatever its date.
        If latestSecondaryBilledDate <> #1/1/1900# AndAlso HasPaymentForLevel(dvPaynAdj, CN_SECONDARY_2) = False Then
            followUpReason = "Secondary No Response"
            followUpDate = latestSecondaryBilledDate
            followUpLevelType = CN_SECONDARY_2
        ElseIf latestPrimaryBilledDate <> #1/1/1900# AndAlso HasPaymentForLevel(dvPaynAdj, CN_PRIMARY_1) = False Then
            followUpReason = "Primary No Response"
            followUpDate = latestPrimaryBilledDate
            followUpLevelType = CN_PRIMARY_1
        End If

        ' Reached with no reason when neither level has an unpaid billing, for example when only
        ' tertiary was billed or both levels have payments.
        If followUpReason.Length = 0 OrElse followUpDate = #1/1/1900# OrElse followUpLevelType = 0 Then
            Return ""
        End If

        Dim dos As Date = GetRcmDateValue(claimRow, "DOS")
        ' Services older than 365 days are dropped; a missing DOS (the sentinel) is not treated as
        ' old.
        If dos <> #1/1/1900# AndAlso DateDiff(DateInterval.Day, dos, Today) > 365 Then
            Return ""
        End If

        ' Electronic status is judged for the chosen level only.
        Dim isElectronicBilling As Boolean = IsElectronicBillingLevel(claimRow, followUpLevelType)

        Dim isPaperBilling As Boolean = GetRcmInt(claimRow, "ISPAPER") = 1 OrElse
                                                                        GetRcmFieldText(claimRow, "BILLTYPE").Trim().ToUpper() = "PAPER"

        ' A claim flagged neither way is aged as paper, the slower schedule. If both flags are
        ' true, the electronic block below returns first.
        If isElectronicBilling = False AndAlso isPaperBilling = False Then
            isPaperBilling = True
        End If

        ' Counted from the chosen level's latest billing date to today. For example, 22 days gives
        ' "Aging" with a reason when electronic, but "Pending" with none when paper.
        Dim daysSinceFollowUpBilled As Integer = CInt(DateDiff(DateInterval.Day, followUpDate, Today))

        If isElectronicBilling Then
            ' Electronic bands: 0–14 days Pending, 15–20 Watch, 21 or more Aging.
            If daysSinceFollowUpBilled >= 21 Then
                followUpStage = "Aging"
                Return followUpReason
            ElseIf daysSinceFollowUpBilled >= 15 Then
                followUpStage = "Watch"
                Return ""
            Else
                followUpStage = "Pending"
                Return ""
            End If
        End If


        If isPaperBilling Then
            ' Paper bands: 0–30 days Pending, 31–34 Watch, 35 or more Aging.
            If daysSinceFollowUpBilled >= 35 Then
                followUpStage = "Aging"
                Return followUpReason
            ElseIf daysSinceFollowUpBilled >= 31 Then
                followUpStage = "Watch"
                Return ""
            Else
                followUpStage = "Pending"
                Return ""
            End If
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Returns True when any one test marks the balance as the patient's: a statement flag, bill-to
    ''' patient, a patient owner, or no insurance id on any of the four insurance columns. A null
    ''' row also returns True, so callers skip it.
    ''' </summary>
    Private Function IsPatientBalanceOnlyClaim(claimRow As DataRow) As Boolean
        If claimRow Is Nothing Then
            Return True
        End If

        Dim owner As String = GetRcmFieldText(claimRow, "OWNER").Trim().ToUpper()

        If GetRcmInt(claimRow, "ISSTATEMENT") = 1 Then
            Return True
        End If

        If GetRcmInt(claimRow, "BILLTO") = PATIENT Then
            Return True
        End If

        If owner = "PATIENT" OrElse owner = "UNBILLED (PT)" Then
            Return True
        End If

        If GetRcmInt(claimRow, "IDINSUR") <= 0 AndAlso
           GetRcmInt(claimRow, "IDINSURPRI") <= 0 AndAlso
           GetRcmInt(claimRow, "IDINSURSEC") <= 0 AndAlso
           GetRcmInt(claimRow, "IDINSURTER") <= 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' True only when the primary level was billed, patient responsibility was posted on or after
    ''' that billing with a positive amount, and no patient billing is dated after that posting. For
    ''' example, primary billed on day 10, responsibility of 50 posted on day 20 and patient billed
    ''' on day 25 gives False.
    ''' </summary>
    Private Function IsReadyForPatientBilling(claimRow As DataRow, dvPaynAdj As DataView) As Boolean
        If claimRow Is Nothing OrElse dvPaynAdj Is Nothing Then
            Return False
        End If

        If GetRcmDecimal(claimRow, "BALANCE") <= 0 Then
            Return False
        End If

        Dim lastPrimaryBillingDate As Date = GetLatestPaynAdjDate(dvPaynAdj, CN_BILLED_2, CN_PRIMARY_1)
        If lastPrimaryBillingDate = #1/1/1900# Then
            Return False
        End If

        Dim latestPatientResponsibilityDate As Date = GetLatestPaynAdjDate(
            dvPaynAdj,
            CN_PAT_RESPONSIBILITY_10,
            CN_PATIENT_3)
        If latestPatientResponsibilityDate = #1/1/1900# Then
            Return False
        End If

        ' Responsibility posted on the same day as the primary billing still passes.
        If latestPatientResponsibilityDate < lastPrimaryBillingDate Then
            Return False
        End If

        ' Reads the amount from the newest responsibility row, so an older positive posting does
        ' not count if the newest one is zero.
        If GetLatestPaynAdjAmount(
            dvPaynAdj,
            CN_PAT_RESPONSIBILITY_10,
            CN_PATIENT_3) <= 0 Then
            Return False
        End If

        ' The comparison is strictly later, so a patient billing on the same day as the
        ' responsibility posting does not block the result.
        If HasPaynAdjAfter(
            dvPaynAdj,
            CN_BILLED_2,
            CN_PATIENT_3,
            latestPatientResponsibilityDate) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same scan as WasClaimTouchedRecently, except that billing rows are skipped, so a
    ''' resubmission alone does not count as work. The window includes the boundary day, and
    ''' future-dated rows give a negative difference and also count.
    ''' </summary>
    Private Function WasClaimWorkedRecently(dvPaynAdj As DataView, days As Integer) As Boolean
        If dvPaynAdj Is Nothing Then
            Return False
        End If

        For i As Integer = dvPaynAdj.Count - 1 To 0 Step -1
            If dvPaynAdj(i).Row.Table.Columns.Contains("PNBDATE") = True AndAlso Not IsDBNull(dvPaynAdj(i)("PNBDATE")) Then
                Dim pnbType As Integer = CInt(dvPaynAdj(i)("PNBTYPE"))

                If pnbType <> CN_BILLED_2 Then
                    Dim pnbDate As Date = CDate(dvPaynAdj(i)("PNBDATE"))

                    If DateDiff(DateInterval.Day, pnbDate, Today) <= days Then
                        Return True
                    End If
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Any row type counts. The scan returns on the first row inside the window, so its direction
    ''' does not change the result.
    ''' </summary>
    Private Function WasClaimTouchedRecently(dvPaynAdj As DataView, days As Integer) As Boolean
        If dvPaynAdj Is Nothing Then
            Return False
        End If

        For i As Integer = dvPaynAdj.Count - 1 To 0 Step -1
            If dvPaynAdj(i).Row.Table.Columns.Contains("PNBDATE") = True AndAlso Not IsDBNull(dvPaynAdj(i)("PNBDATE")) Then
                Dim pnbDate As Date = CDate(dvPaynAdj(i)("PNBDATE"))

                If DateDiff(DateInterval.Day, pnbDate, Today) <= days Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function


    ''' <summary>
    ''' Looks for any payment row at the given level regardless of date or amount, so a payment
    ''' older than the latest billing still counts as a response.
    ''' </summary>
    Private Function HasPaymentForLevel(dvPaynAdj As DataView, pnbType2 As Integer) As Boolean
        If dvPaynAdj Is Nothing Then
            Return False
        End If

        For i As Integer = 0 To dvPaynAdj.Count - 1
            If CInt(dvPaynAdj(i)("PNBTYPE")) = CN_PAYMENT_1 AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE2")) = pnbType2 Then
                Return True
            End If
        Next

        Return False
    End Function


    'Determine if this claim is ELECTRONICALLY or Paper BILLING.
    'Check the Insurance CH payer information.  If there is an ID then it's electronic.
    'If the claim billed type is marked ELECTRONIC then treat it as electronic.
    'Otherwise treat it as paper by default.
    'Electronic Tracking is faster than paper. That is why we keep separate track of how long they are incubating depending on how they file them.
    Private Function IsElectronicBillingLevel(claimRow As DataRow, pnbType2 As Integer) As Boolean
        ' The level's payer id (a value above zero) makes that level electronic; any level other
        ' than the three listed falls back to the claim-wide flag or bill type.
        Select Case pnbType2
            Case CN_PRIMARY_1
                Return GetRcmInt(claimRow, "PRI_IDCH") > 0
            Case CN_SECONDARY_2
                Return GetRcmInt(claimRow, "SEC_IDCH") > 0
            Case CN_TERTIARY_6
                Return GetRcmInt(claimRow, "TER_IDCH") > 0
            Case Else
                Return GetRcmInt(claimRow, "ISELECT") = 1 OrElse
                       GetRcmFieldText(claimRow, "BILLTYPE").Trim().ToUpper() = "ELECTRONIC"
        End Select
    End Function


    ''' <summary>
    ''' Unfiltered overload: returns the newest PNBDATE across all rows, or the sentinel for a
    ''' missing or empty view.
    ''' </summary>
    Private Function GetLatestPaynAdjDate(dvPaynAdj As DataView) As Date
        Dim latestDate As Date = #1/1/1900#

        If dvPaynAdj Is Nothing Then
            Return latestDate
        End If

        For i As Integer = 0 To dvPaynAdj.Count - 1
            If dvPaynAdj(i).Row.Table.Columns.Contains("PNBDATE") = True AndAlso Not IsDBNull(dvPaynAdj(i)("PNBDATE")) Then
                latestDate = GetNewestDate(latestDate, CDate(dvPaynAdj(i)("PNBDATE")))
            End If
        Next

        Return latestDate
    End Function
    ''' <summary>
    ''' Filtered by row type and level; returning the sentinel when nothing matches lets callers
    ''' read it as "never happened".
    ''' </summary>
    Private Function GetLatestPaynAdjDate(dvPaynAdj As DataView, pnbType As Integer, pnbType2 As Integer) As Date
        Dim latestDate As Date = #1/1/1900#

        If dvPaynAdj Is Nothing Then
            Return latestDate
        End If

        For i As Integer = 0 To dvPaynAdj.Count - 1
            If dvPaynAdj(i).Row.Table.Columns.Contains("PNBDATE") = True AndAlso
               Not IsDBNull(dvPaynAdj(i)("PNBDATE")) AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE")) = pnbType AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE2")) = pnbType2 Then
                latestDate = GetNewestDate(latestDate, CDate(dvPaynAdj(i)("PNBDATE")))
            End If
        Next

        Return latestDate
    End Function

    ''' <summary>
    ''' Tracks the newest matching row by date; because of "&gt;=", the later row in view order wins
    ''' a date tie. If that row has no usable AMOUNT, the amount from an earlier match is kept.
    ''' </summary>
    Private Function GetLatestPaynAdjAmount(dvPaynAdj As DataView, pnbType As Integer, pnbType2 As Integer) As Decimal
        Dim latestDate As Date = #1/1/1900#
        Dim latestAmount As Decimal = 0

        If dvPaynAdj Is Nothing Then
            Return latestAmount
        End If

        For i As Integer = 0 To dvPaynAdj.Count - 1
            If dvPaynAdj(i).Row.Table.Columns.Contains("PNBDATE") = True AndAlso
               Not IsDBNull(dvPaynAdj(i)("PNBDATE")) AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE")) = pnbType AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE2")) = pnbType2 Then

                Dim rowDate As Date = CDate(dvPaynAdj(i)("PNBDATE"))

                If latestDate = #1/1/1900# OrElse rowDate >= latestDate Then
                    latestDate = rowDate

                    If dvPaynAdj(i).Row.Table.Columns.Contains("AMOUNT") = True AndAlso
                       Not IsDBNull(dvPaynAdj(i)("AMOUNT")) Then
                        latestAmount = CDec(dvPaynAdj(i)("AMOUNT"))
                    End If
                End If
            End If
        Next

        Return latestAmount
    End Function

    ''' <summary>
    ''' Only rows strictly later than afterDate match; a sentinel afterDate returns False without
    ''' scanning.
    ''' </summary>
    Private Function HasPaynAdjAfter(dvPaynAdj As DataView, pnbType As Integer, pnbType2 As Integer, afterDate As Date) As Boolean
        If dvPaynAdj Is Nothing OrElse afterDate = #1/1/1900# Then
            Return False
        End If

        For i As Integer = 0 To dvPaynAdj.Count - 1
            If dvPaynAdj(i).Row.Table.Columns.Contains("PNBDATE") = True AndAlso
               Not IsDBNull(dvPaynAdj(i)("PNBDATE")) AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE")) = pnbType AndAlso
               CInt(dvPaynAdj(i)("PNBTYPE2")) = pnbType2 AndAlso
               CDate(dvPaynAdj(i)("PNBDATE")) > afterDate Then
                Return True
            End If
        Next

        Return False
    End Function


    ''' <summary>
    ''' Treats the sentinel as absent, so it never wins over a real date; on a tie, date1 is
    ''' returned. For example, sentinel and a real date give the real date.
    ''' </summary>
    Private Function GetNewestDate(date1 As Date, date2 As Date) As Date
        If date1 = #1/1/1900# Then
            Return date2
        End If

        If date2 = #1/1/1900# Then
            Return date1
        End If

        If date2 > date1 Then
            Return date2
        Else
            Return date1
        End If
    End Function

    'Small helper functions for converting data row values to the correct type, handling nulls, etc.
    Private Function GetRcmInt(row As DataRow, fieldName As String) As Integer
        ' The value is read through its text form, so decimal text such as "12.5" or non-numeric
        ' text yields 0, because TryParse leaves 0 on failure.
        If row IsNot Nothing AndAlso row.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(row(fieldName)) Then
            Dim v As Integer = 0
            Integer.TryParse(row(fieldName).ToString(), v)
            Return v
        End If

        Return 0
    End Function

    Private Function GetRcmDecimal(row As DataRow, fieldName As String) As Decimal
        If row IsNot Nothing AndAlso row.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(row(fieldName)) Then
            Dim v As Decimal = 0D
            ' Like GetRcmInt, unparsable text becomes 0, which callers treat as no balance.
            Decimal.TryParse(row(fieldName).ToString(), v)
            Return v
        End If

        Return 0D
    End Function

    Private Function GetRcmBool(row As DataRow, fieldName As String) As Boolean
        If row IsNot Nothing AndAlso row.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(row(fieldName)) Then
            Dim sValue As String = row(fieldName).ToString().Trim()
            ' Only "1" or "true" in any case count as True; values such as "Y" or "-1" read as
            ' False.
            Return sValue = "1" OrElse sValue.Equals("TRUE", StringComparison.OrdinalIgnoreCase)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Looks up the insurance type of the claim's IDINSUR through Main.DM; IFNULL yields 0 when no
    ''' insurance row joins. A failed query or non-numeric result returns False, the same as a
    ''' non-workers-comp claim.
    ''' </summary>
    Private Function IsWorkersCompClaim(idClaim As Integer) As Boolean
        If idClaim <= 0 Then
            Return False
        End If

        Try
            Dim insTypeValue As String =
                Main.DM.GetDataFieldString(
                    "SELECT IFNULL(I.IDINSTYPE,0) " &
                    "FROM CLAIMS C " &
                    "LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
                    "WHERE C.ID = " & idClaim.ToString())

            Dim idInsType As Integer = 0
            If Integer.TryParse(insTypeValue, idInsType) Then
                Return idInsType = Main.DM.InsTypePB33.IdWorkersComp
            End If
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Chooses the insurance-type column by billTo; any value not listed keeps DET_IDINSTYPE. A
    ''' missing column reads as 0 before the comparison.
    ''' </summary>
    Private Function IsWorkersCompClaim(claimRow As DataRow, billTo As Integer) As Boolean
        If claimRow Is Nothing Then
            Return False
        End If

        Dim insTypeField As String = "DET_IDINSTYPE"

        Select Case billTo
            Case Main.PRIMARY
                insTypeField = "PRI_IDINSTYPE"
            Case Main.SECONDARY
                insTypeField = "SEC_IDINSTYPE"
            Case Main.TERTIARY
                insTypeField = "TER_IDINSTYPE"
            Case Main.INDEPENDENT
                insTypeField = "DET_IDINSTYPE"
        End Select

        Return GetRcmInt(claimRow, insTypeField) = Main.DM.InsTypePB33.IdWorkersComp
    End Function

    ''' <summary>
    ''' Missing, null and unconvertible values all return the sentinel, so callers cannot tell them
    ''' apart.
    ''' </summary>
    Private Function GetRcmDateValue(row As DataRow, fieldName As String) As Date
        Try
            If row IsNot Nothing AndAlso row.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(row(fieldName)) Then
                Return CDate(row(fieldName))
            End If
        Catch
        End Try

        Return #1/1/1900#
    End Function

    ''' <summary>
    ''' Looks only at the last row of the view, so the label depends on the view's sort order.
    ''' Checks run by priority: a future follow-up in the note, a follow-up prefix, proof-of-service
    ''' text, then the row type, with "Waiting" for any other type.
    ''' </summary>
    Private Function GetRcmLastActivityText(dvPaynAdj As DataView, claimRow As DataRow) As String
        If dvPaynAdj Is Nothing OrElse dvPaynAdj.Count = 0 Then
            Return "No activity"
        End If

        Dim rw As DataRowView = dvPaynAdj(dvPaynAdj.Count - 1)
        Dim sNote As String = ""

        If rw.Row.Table.Columns.Contains("NOTE") AndAlso Not IsDBNull(rw("NOTE")) Then
            sNote = rw("NOTE").ToString().Trim()
        End If

        Dim noteFollowUpDate As Date = #1/1/1900#
        ' A follow-up due today is not "scheduled" here because the test is strictly later, so
        ' that row falls to the checks below.
        If TryGetRcmNextFollowUpDate(sNote, noteFollowUpDate) AndAlso noteFollowUpDate.Date > Today Then
            Return "Follow-up scheduled"
        End If

        If sNote.StartsWith("F/U:", StringComparison.OrdinalIgnoreCase) OrElse
           sNote.StartsWith("Follow-up", StringComparison.OrdinalIgnoreCase) Then
            Return "Followed up " & GetRcmActivityDateText(rw)
        End If

        If sNote.IndexOf("Proof of Service", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Return "Proof sent"
        End If

        Dim pnbType As Integer = CInt(rw("PNBTYPE"))

        If pnbType = CN_BILLED_2 Then
            If CInt(rw("PNBTYPE2")) = CN_PATIENT_3 Then
                Return "Patient billed"
            End If

            ' The row's level is passed as the billTo selector for the workers-comp test that
            ' shapes the label.
            Return GetBilledLevelDisplayText(rw, IsWorkersCompClaim(claimRow, CInt(rw("PNBTYPE2"))))
        End If

        If pnbType = CN_ADJUSTMENTS_3 Then
            Return "Adjustment posted"
        End If

        If pnbType = CN_PAYMENT_1 Then
            Return GetPaymentLevelDisplayText(rw, IsWorkersCompClaim(claimRow, GetRcmInt(rw.Row, "PNBTYPE2")))
        End If

        If pnbType = CN_DOCUMENT_7 Then
            Return "Note added"
        End If

        Return "Waiting"
    End Function

    ''' <summary>
    ''' Scans from the newest row for the first note with a parsable follow-up date, past or future,
    ''' and builds the step from it; without one, the basic claim-based text is used.
    ''' </summary>
    Private Function GetRcmNextStepText(dvPaynAdj As DataView, claimRow As DataRow) As String
        If dvPaynAdj IsNot Nothing AndAlso dvPaynAdj.Count > 0 Then
            For i As Integer = dvPaynAdj.Count - 1 To 0 Step -1
                Dim sNote As String = ""

                If dvPaynAdj(i).Row.Table.Columns.Contains("NOTE") AndAlso Not IsDBNull(dvPaynAdj(i)("NOTE")) Then
                    sNote = dvPaynAdj(i)("NOTE").ToString().Trim()
                End If

                Dim noteFollowUpDate As Date = #1/1/1900#
                If TryGetRcmNextFollowUpDate(sNote, noteFollowUpDate) Then
                    Return GetScheduledFollowUpNextStepText(noteFollowUpDate, GetRcmNextFollowUpNoteText(sNote))
                End If
            Next
        End If

        Return GetRcmBasicNextStepText(claimRow)
    End Function

    ''' <summary>
    ''' Denial or rejection status wins first, then owner, then the current queue. For example,
    ''' status "DENIED" gives "Review denial" even when owner is SECONDARY.
    ''' </summary>
    Private Function GetRcmBasicNextStepText(claimRow As DataRow) As String
        If claimRow Is Nothing Then
            Return "Follow up"
        End If

        Dim owner As String = ""
        Dim status As String = ""

        If claimRow.Table.Columns.Contains("OWNER") AndAlso Not IsDBNull(claimRow("OWNER")) Then
            owner = claimRow("OWNER").ToString().Trim().ToUpper()
        End If

        If claimRow.Table.Columns.Contains("STATUS") AndAlso Not IsDBNull(claimRow("STATUS")) Then
            status = claimRow("STATUS").ToString().Trim().ToUpper()
        End If

        If status.Contains("DEN") OrElse status.Contains("REJ") Then
            Return "Review denial"
        End If

        If owner = "SECONDARY" Then
            Return "Bill secondary"
        End If

        If owner = "PATIENT" Then
            Return "Send statement"
        End If

        Select Case CurrentQueueKey
            Case "SECONDARY"
                Return "Bill secondary"
            Case "PATIENT"
                Return "Send statement"
            Case "DENIALS"
                Return "Review denial"
            Case "REBUILD"
                Return "Rebill claim"
            Case "RECENT"
                Return "Monitor"
            Case Else
                Return "Follow up"
        End Select
    End Function

    ''' <summary>
    ''' The current queue overrides everything for the four listed queues; after that, the follow-up
    ''' type, status, owner and stored next step are tested in order.
    ''' </summary>
    Private Function GetRcmShortNextStepText(claimRow As DataRow) As String
        If claimRow Is Nothing Then Return "Review"

        Dim cueType As String = GetRowText(claimRow, "RCMFOLLOWUPTYPE").ToUpperInvariant()
        Dim nextStep As String = GetRowText(claimRow, "RCMNEXTSTEP").ToUpperInvariant()
        Dim owner As String = GetRowText(claimRow, "OWNER").ToUpperInvariant()
        Dim status As String = GetRowText(claimRow, "STATUS").ToUpperInvariant()
        Dim daysSinceBilled As Integer = GetRowInt(claimRow, "DAYSSINCELASTBILLED")

        If CurrentQueueKey = "REBUILD" Then
            Return "Rebill claim"
        End If

        If CurrentQueueKey = "DENIALS" Then
            Return "Fix & resubmit"
        End If

        If CurrentQueueKey = "SECONDARY" Then
            Return "Submit secondary"
        End If

        If CurrentQueueKey = "RECENT" Then
            Return "Review"
        End If

        ' Matches, uppercased, the reasons GetNeedsFollowUpType returns. With 20 days since
        ' billing the result is "Call payer", with 50 it is "Escalate", and with 10 it is
        ' "Review".
        If cueType.Contains("PRIMARY NO RESPONSE") OrElse cueType.Contains("SECONDARY NO RESPONSE") Then
            If daysSinceBilled >= 45 Then Return "Escalate"
            If daysSinceBilled >= 15 Then Return "Call payer"
            Return "Review"
        End If

        If cueType.Contains("DENIAL") OrElse status.Contains("DEN") OrElse status.Contains("REJ") OrElse nextStep.Contains("DENIAL") Then
            Return "Fix & resubmit"
        End If

        If cueType.Contains("READY FOR SECONDARY") OrElse owner = "SECONDARY" OrElse nextStep.Contains("SECONDARY") Then
            Return "Submit secondary"
        End If

        If cueType.Contains("READY TO REBUILD") OrElse nextStep.Contains("REBUILD") Then
            Return "Rebill claim"
        End If

        ' Call steps escalate at the same 45-day mark but never fall back to "Review".
        If nextStep.Contains("CALL PAYER") OrElse nextStep.Contains("CALL BACK") Then
            If daysSinceBilled >= 45 Then Return "Escalate"
            Return "Call payer"
        End If

        Return "Review"
    End Function


    ''' <summary>
    ''' Also tolerates a row detached from its table; the text is trimmed.
    ''' </summary>
    Private Function GetRowText(row As DataRow, columnName As String) As String
        If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName)) Then
            Return ""
        End If

        Return row(columnName).ToString().Trim()
    End Function

    ''' <summary>
    ''' Blank or non-numeric text gives 0, which falls below every day threshold.
    ''' </summary>
    Private Function GetRowInt(row As DataRow, columnName As String) As Integer
        Dim value As Integer = 0
        Integer.TryParse(GetRowText(row, columnName), value)
        Return value
    End Function

    ''' <summary>
    ''' Month and day only, with no year; a failed conversion gives empty text, which leaves the
    ''' caller's label without a date.
    ''' </summary>
    Private Function GetRcmActivityDateText(rw As DataRowView) As String
        Try
            If rw IsNot Nothing AndAlso rw.Row.Table.Columns.Contains("PNBDATE") AndAlso Not IsDBNull(rw("PNBDATE")) Then
                Return CDate(rw("PNBDATE")).ToString("MM/dd")
            End If
        Catch
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Resets both outputs, then scans from the last row and stops at the first note whose
    ''' follow-up date parses, returning that note's text with it; older notes are never examined
    ''' once one matches.
    ''' </summary>
    Private Function GetLatestScheduledFollowUp(dvPaynAdj As DataView,
                                                    ByRef followUpDate As Date,
                                                    ByRef followUpNote As String) As Boolean
        followUpDate = #1/1/1900#
        followUpNote = ""

        If dvPaynAdj Is Nothing Then
            Return False
        End If

        For i As Integer = dvPaynAdj.Count - 1 To 0 Step -1
            If dvPaynAdj(i).Row.Table.Columns.Contains("NOTE") AndAlso
           Not IsDBNull(dvPaynAdj(i)("NOTE")) Then

                Dim sNote As String = dvPaynAdj(i)("NOTE").ToString().Trim()

                If TryGetRcmNextFollowUpDate(sNote, followUpDate) Then
                    followUpNote = GetRcmNextFollowUpNoteText(sNote)
                    Return True
                End If
            End If
        Next

        Return False
    End Function


End Class
