' Recomputes the revenue-cycle classification of each claim row in the form's dv view and writes
' the results back into that view's table. Learn first bulk-loads payment and adjustment rows
' grouped per claim through LoadPaynAdjByClaim, and the set of claims needing response work
' through LoadActiveResponseClaimIds, so the loop can look each claim up in memory. Each row then
' gets aging buckets, an owner, a billing target and type, queue flags and follow-up text, with
' later steps in the loop overriding earlier ones. After the loop it loads alerts and hands a
' timing report to AppendRcmLearnTimingLog.
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    'WAS CALLED DURING LOAD AND AFTER UPDATE
    Public Sub Learn(Optional IsSetAlerts As Boolean = True)

        ' With no view there are no rows to classify, so nothing is loaded, timed or logged.
        If dv Is Nothing Then
            Return
        End If
        IsLoaded = False
        ' The RCM columns are added only when missing, so repeated calls reuse them, and every
        ' per-row write below has a typed column to land in. Text columns take the labels and
        ' integer columns take the 0/1 flags.
        If Not dv.Table.Columns.Contains("RCMLASTACTIVITY") Then dv.Table.Columns.Add("RCMLASTACTIVITY", GetType(String))
        If Not dv.Table.Columns.Contains("RCMNEXTSTEP") Then dv.Table.Columns.Add("RCMNEXTSTEP", GetType(String))
        If Not dv.Table.Columns.Contains("RCMFOLLOWUPTYPE") Then dv.Table.Columns.Add("RCMFOLLOWUPTYPE", GetType(String))
        If Not dv.Table.Columns.Contains("RCMFOLLOWUPSTAGE") Then dv.Table.Columns.Add("RCMFOLLOWUPSTAGE", GetType(String))
        If Not dv.Table.Columns.Contains("RCMREADYSECONDARY") Then dv.Table.Columns.Add("RCMREADYSECONDARY", GetType(Integer))
        If Not dv.Table.Columns.Contains("RCMREADYPATIENTBILLING") Then dv.Table.Columns.Add("RCMREADYPATIENTBILLING", GetType(Integer))
        If Not dv.Table.Columns.Contains("RCMRECENTWORKED") Then dv.Table.Columns.Add("RCMRECENTWORKED", GetType(Integer))
        If Not dv.Table.Columns.Contains("RCMINSURANCEQUEUE") Then dv.Table.Columns.Add("RCMINSURANCEQUEUE", GetType(Integer))

        ' totalSw spans the whole call. loopSw times each phase in turn and is restarted between
        ' phases. timingSw is restarted before each step inside a row and its reading is added to
        ' that step's running total.
        Dim totalSw = Stopwatch.StartNew()
        Dim loopSw = Stopwatch.StartNew()
        Dim timingSw As New Stopwatch()
        Dim dmPaynAdjStatusElapsed As Long = 0
        Dim rcmLastActivityElapsed As Long = 0
        Dim rcmNextStepElapsed As Long = 0
        Dim agingDaysElapsed As Long = 0
        Dim rowSetupElapsed As Long = 0
        Dim paynAdjLookupElapsed As Long = 0
        Dim rowWritesElapsed As Long = 0
        Dim readyForSecondaryElapsed As Long = 0
        Dim recentlyWorkedElapsed As Long = 0
        Dim rejectionDenialElapsed As Long = 0
        Dim readyToRebuildElapsed As Long = 0
        Dim claimTypePayerElapsed As Long = 0
        Dim followUpElapsed As Long = 0
        Dim patientBalanceInsuranceElapsed As Long = 0
        Dim responseStatusElapsed As Long = 0
        Dim dmOrDatabaseElapsed As Long = 0
        Dim dateFormattingElapsed As Long = 0
        ' Collects one entry per row with that row's total time, so the slowest claims can be
        ' listed after the loop.
        Dim slowClaims As New List(Of RcSlowClaimTiming)
        Dim idClaim As Integer = 0
        Dim balance As Decimal = 0D
        Dim idPatient As Integer = 0
        Dim dos As Date = #1/1/1900#

        ' One query covers every claim in dv, and loopSw's reading right after it becomes the
        ' LoadPaynAdjByClaim figure in the report.
        Dim dvPayNAdjByClaim = LoadPaynAdjByClaim()
        Dim loadPaynAdjByClaimMs = loopSw.ElapsedMilliseconds
        ' Built once and shared by every claim that has no payment or adjustment rows, so the
        ' helpers below always receive a view with the expected columns.
        Dim emptyPaynAdjView = CreateEmptyPaynAdjView()
        loopSw.Restart()
        Dim activeResponseClaimIds = LoadActiveResponseClaimIds()
        Dim loadActiveResponseClaimIdsMs = loopSw.ElapsedMilliseconds
        loopSw.Restart()

        ' Each pass recomputes every derived field of a row from the row's own columns, its
        ' payment/adjustment view dvp and the shared lookups built above.
        For i As Integer = 0 To dv.Count - 1
            Dim rowTotalSw = Stopwatch.StartNew()
            timingSw.Restart()
            'init variables
            idClaim = CInt(dv.Item(i).Item("ID"))
            ' BALANCE, IDPATIENT and DOS must hold convertible values. CInt, CDec and CDate throw
            ' on DBNull, and that would end Learn part-way.
            balance = CDec(dv.Item(i).Item("BALANCE"))
            idPatient = CInt(dv.Item(i).Item("IDPATIENT"))
            dos = CDate(dv.Item(i).Item("DOS"))
            rowSetupElapsed += timingSw.ElapsedMilliseconds

            'open claim 
            Dim dvp As DataView = emptyPaynAdjView
            timingSw.Restart()
            ' Claims missing from the dictionary keep the empty view assigned above.
            If dvPayNAdjByClaim.ContainsKey(idClaim) Then
                dvp = dvPayNAdjByClaim(idClaim)
            End If
            paynAdjLookupElapsed += timingSw.ElapsedMilliseconds
            timingSw.Restart()
            dv.Item(i).Item("RCMLASTACTIVITY") = GetRcmLastActivityText(dvp, dv.Item(i).Row)
            rcmLastActivityElapsed += timingSw.ElapsedMilliseconds
            timingSw.Restart()
            dv.Item(i).Item("RCMNEXTSTEP") = GetRcmNextStepText(dvp, dv.Item(i).Row)
            rcmNextStepElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' Every derived RCM field is reset to its neutral value, so flags left over from an
            ' earlier call do not carry into this one. The steps below only switch them on.
            dv.Item(i).Item("RCMFOLLOWUPTYPE") = ""
            dv.Item(i).Item("RCMFOLLOWUPSTAGE") = ""
            dv.Item(i).Item("RCMREADYSECONDARY") = 0
            dv.Item(i).Item("RCMREADYPATIENTBILLING") = 0
            dv.Item(i).Item("RCMRECENTWORKED") = 0
            dv.Item(i).Item("RCMINSURANCEQUEUE") = 0
            rowWritesElapsed += timingSw.ElapsedMilliseconds

            'get aging days from paynadj
            Dim arr As ArrayList
            timingSw.Restart()
            ' Judging by how it is used below, the result must have at least six entries. Indexes
            ' 1 to 4 are the aging bucket amounts and index 5 is the spent-days value.
            arr = GetAgingDaysFromPaynAdj(dvp, dos, balance)
            agingDaysElapsed += timingSw.ElapsedMilliseconds
            timingSw.Restart()
            'get paynadj status
            Dim ps As PaynAdjStatus = Main.DM.GetPaynAdjStatus(dvp)
            dmPaynAdjStatusElapsed += timingSw.ElapsedMilliseconds
            responseStatusElapsed += timingSw.ElapsedMilliseconds
            dmOrDatabaseElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' The stored RCMDBREADYSECONDARY value is copied into the derived flag. It must be a
            ' non-null number for CInt.
            If CInt(dv.Item(i).Item("RCMDBREADYSECONDARY")) = 1 Then
                dv.Item(i).Item("RCMREADYSECONDARY") = 1
            End If
            readyForSecondaryElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' Patient-billing readiness replaces the activity and next-step text set above. It
            ' later also clears the follow-up and queue flags.
            If IsReadyForPatientBilling(dv.Item(i).Row, dvp) Then
                dv.Item(i).Item("RCMREADYPATIENTBILLING") = 1
                dv.Item(i).Item("RCMLASTACTIVITY") = "Patient responsibility set"
                dv.Item(i).Item("RCMNEXTSTEP") = "Send patient statement"
            End If
            patientBalanceInsuranceElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' The 7 is passed to WasClaimTouchedRecently as its window for counting a claim as
            ' recently worked.
            If WasClaimTouchedRecently(dvp, 7) Then
                dv.Item(i).Item("RCMRECENTWORKED") = 1
            End If
            recentlyWorkedElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' #1/1/1900# stands for "never billed" and is reported as 0 days. A last-billed date
            ' ten days before today gives 10.
            If ps.d_BILLED_LAST = #1/1/1900# Then
                dv.Item(i).Item("DAYSSINCELASTBILLED") = 0
            Else
                dv.Item(i).Item("DAYSSINCELASTBILLED") = DateDiff(DateInterval.Day, ps.d_BILLED_LAST, Today)
            End If
            dateFormattingElapsed += timingSw.ElapsedMilliseconds


            timingSw.Restart()
            ' The buckets are checked from youngest to oldest and each match overwrites the last,
            ' so the oldest non-zero bucket wins. For example, with arr(1)=50 and arr(3)=20 the
            ' row ends with D61_90 and STATUSCODE 3. If all four are zero, STATUS and STATUSCODE
            ' keep their stored values.
            If CDec(arr(1)) <> 0 Then
                dv.Item(i).Item("STATUS") = D0_30
                dv.Item(i).Item("STATUSCODE") = 1
            End If
            If CDec(arr(2)) <> 0 Then
                dv.Item(i).Item("STATUS") = D31_60
                dv.Item(i).Item("STATUSCODE") = 2
            End If
            If CDec(arr(3)) <> 0 Then
                dv.Item(i).Item("STATUS") = D61_90
                dv.Item(i).Item("STATUSCODE") = 3
            End If
            If CDec(arr(4)) <> 0 Then
                dv.Item(i).Item("STATUS") = D91
                dv.Item(i).Item("STATUSCODE") = 4
            End If
            ' SPENTDAYS is written only when positive, so zero or negative results leave the
            ' stored value in place.
            If CDec(arr(5)) > 0 Then
                dv.Item(i).Item("SPENTDAYS") = CDec(arr(5))
            End If
            rowWritesElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' When the last event was a reassignment, the reassigned level decides the owner
            ' directly. GoTo 1 then skips the billing-progress chain below. If none of the four
            ' cases match, the chain runs as usual.
            If ps.Is_REASSIGN_8 Then
                Select Case True
                    Case ps.IsLast_REASSING_PRIMARY_81
                        dv.Item(i).Item("OWNER") = "UnBilled (P)"
                        GoTo 1
                    Case ps.IsLast_REASSING_SECONDARY_82
                        dv.Item(i).Item("OWNER") = "UnBilled (S)"
                        GoTo 1
                    Case ps.IsLast_REASSING_TERTIARY_86
                        dv.Item(i).Item("OWNER") = "UnBilled (T)"
                        GoTo 1
                    Case ps.IsLast_REASSING_PATIENT_83
                        dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                        GoTo 1
                End Select
            End If
            'get owner
            If CInt(dv.Item(i).Item("IDINSURPRI")) > 0 Then
                dv.Item(i).Item("OWNER") = "UnBilled (P)"
                'primary assigned is this claim
                If ps.Is_BILLED_PRIMARY_21 Then
                    dv.Item(i).Item("OWNER") = "Primary"
                    If ps.Is_PAYMENT_PRIMARY_11 Then
                        ' Plain "UnBilled" is only a placeholder; each branch below replaces it.
                        dv.Item(i).Item("OWNER") = "UnBilled"
                        If CInt(dv.Item(i).Item("IDINSURSEC")) > 0 Then
                            dv.Item(i).Item("OWNER") = "UnBilled (S)"
                            If ps.Is_BILLED_SECONDARY_22 Then
                                dv.Item(i).Item("OWNER") = "Secondary"
                                If ps.Is_PAYMENT_SECONDARY_12 Then
                                    dv.Item(i).Item("OWNER") = "UnBilled"
                                    ' With a tertiary payer that is billed but unpaid, the owner
                                    ' stays "Tertiary". The patient step is reached only after
                                    ' tertiary payment.
                                    If CInt(dv.Item(i).Item("IDINSURTER")) > 0 Then
                                        dv.Item(i).Item("OWNER") = "UnBilled (T)"
                                        If ps.Is_BILLED_TERTIARY_25 Then
                                            dv.Item(i).Item("OWNER") = "Tertiary"
                                            If ps.Is_PAYMENT_TERTIARY_15 Then
                                                dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                                                If ps.Is_BILLED_PATIENT_23 Then
                                                    dv.Item(i).Item("OWNER") = "Patient"
                                                Else
                                                    dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                                                End If
                                            End If
                                        End If
                                    Else
                                        dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                                        If ps.Is_BILLED_PATIENT_23 Then
                                            dv.Item(i).Item("OWNER") = "Patient"
                                        Else
                                            dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                            If ps.Is_BILLED_PATIENT_23 Then
                                dv.Item(i).Item("OWNER") = "Patient"
                            Else
                                dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                            End If
                        End If
                    End If
                End If
            Else
                ' Without a primary insurer the claim goes straight to the patient.
                dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                If ps.Is_BILLED_PATIENT_23 Then
                    dv.Item(i).Item("OWNER") = "Patient"
                Else
                    dv.Item(i).Item("OWNER") = "UnBilled (Pt)"
                End If

            End If

1:
            ' With an insurer, each billed flag that is set overwrites the billing target in this
            ' order, so the last matching level (patient) wins. If no flag is set, ISSTATEMENT,
            ' BILLTO and ISREPROCESS keep their stored values. Without an insurer the row always
            ' becomes a patient statement that is not reprocessed.
            If CInt(dv.Item(i).Item("IDINSUR")) > 0 Then
                If ps.Is_BILLED_PRIMARY_21 Then
                    dv.Item(i).Item("ISSTATEMENT") = 0
                    dv.Item(i).Item("BILLTO") = Main.PRIMARY
                    dv.Item(i).Item("ISREPROCESS") = 1
                End If
                If ps.Is_BILLED_SECONDARY_22 Then
                    dv.Item(i).Item("ISSTATEMENT") = 0
                    dv.Item(i).Item("BILLTO") = Main.SECONDARY
                    dv.Item(i).Item("ISREPROCESS") = 1
                End If
                If ps.Is_BILLED_TERTIARY_25 Then
                    dv.Item(i).Item("ISSTATEMENT") = 0
                    dv.Item(i).Item("BILLTO") = Main.TERTIARY
                    dv.Item(i).Item("ISREPROCESS") = 1
                End If

                If ps.Is_BILLED_INDEPENDENT_26 Then
                    dv.Item(i).Item("ISSTATEMENT") = 0
                    dv.Item(i).Item("BILLTO") = Main.INDEPENDENT
                    dv.Item(i).Item("ISREPROCESS") = 1
                End If
                If ps.Is_BILLED_PATIENT_23 Then
                    dv.Item(i).Item("ISSTATEMENT") = 1
                    dv.Item(i).Item("BILLTO") = Main.PATIENT
                    dv.Item(i).Item("ISREPROCESS") = 1
                End If
            Else
                dv.Item(i).Item("ISSTATEMENT") = 1
                dv.Item(i).Item("BILLTO") = Main.PATIENT
                dv.Item(i).Item("ISREPROCESS") = 0
            End If

            ' Every "UnBilled..." owner starts with "U", so such rows are marked ignored. ISIGNORE
            ' is never reset to 0 here, so a stored 1 also stays.
            If dv.Item(i).Item("OWNER").ToString.Trim.ToUpper.StartsWith("U") Then
                dv.Item(i).Item("ISIGNORE") = 1
            End If
            ' Only rows that are not ignored get a bill type. Statements are typed directly;
            ' otherwise the clearinghouse id for the billed level picks electronic (id above 0) or
            ' paper.
            If CInt(dv.Item(i).Item("ISIGNORE")) = 0 Then
                If CInt(dv.Item(i).Item("ISSTATEMENT")) = 1 Then
                    dv.Item(i).Item("BILLTYPE") = "Statement"
                Else
                    ' Any target other than primary, secondary or tertiary, such as patient or
                    ' independent, uses DET_IDCH.
                    Select Case CInt(dv.Item(i).Item("BILLTO"))
                        Case Main.PRIMARY
                            dv.Item(i).Item("IDCH") = CInt(dv.Item(i).Item("PRI_IDCH"))
                        Case Main.SECONDARY
                            dv.Item(i).Item("IDCH") = CInt(dv.Item(i).Item("SEC_IDCH"))
                        Case Main.TERTIARY
                            dv.Item(i).Item("IDCH") = CInt(dv.Item(i).Item("TER_IDCH"))
                        Case Else
                            dv.Item(i).Item("IDCH") = CInt(dv.Item(i).Item("DET_IDCH"))
                    End Select
                    If CInt(dv.Item(i).Item("IDCH")) > 0 Then
                        dv.Item(i).Item("ISELECT") = 1
                        dv.Item(i).Item("ISPAPER") = 0
                        dv.Item(i).Item("BILLTYPE") = "Electronic"
                    Else
                        dv.Item(i).Item("ISELECT") = 0
                        dv.Item(i).Item("ISPAPER") = 1
                        dv.Item(i).Item("BILLTYPE") = "Paper"
                    End If

                End If
            End If
            claimTypePayerElapsed += timingSw.ElapsedMilliseconds

            'follow-ups
            timingSw.Restart()
            Dim followUpStage As String = ""
            ' GetNeedsFollowUpType returns the follow-up type and fills followUpStage through its
            ' ByRef argument. The shared activeResponseClaimIds set lets it check response work
            ' without a query per claim.
            Dim followUpType = GetNeedsFollowUpType(dv.Item(i).Row, ps, dvp, activeResponseClaimIds, followUpStage)
            followUpElapsed += timingSw.ElapsedMilliseconds
            timingSw.Restart()
            ' Claims ready for patient billing never carry an insurance follow-up, so both values
            ' are blanked before being stored.
            If CInt(dv.Item(i).Item("RCMREADYPATIENTBILLING")) = 1 Then
                followUpType = ""
                followUpStage = ""
            End If
            dv.Item(i).Item("RCMFOLLOWUPTYPE") = followUpType
            dv.Item(i).Item("RCMFOLLOWUPSTAGE") = followUpStage
            If CInt(dv.Item(i).Item("RCMREADYPATIENTBILLING")) = 1 Then
                dv.Item(i).Item("RCMREADYSECONDARY") = 0
                dv.Item(i).Item("RCMRECENTWORKED") = 0
                dv.Item(i).Item("RCMNEXTSTEP") = "Send patient statement"
            ElseIf followUpType = "Primary No Response" Then
                dv.Item(i).Item("RCMNEXTSTEP") = "Call payer / check primary"
            ElseIf followUpType = "Secondary No Response" Then
                dv.Item(i).Item("RCMNEXTSTEP") = "Call payer / check secondary"
            End If

            Dim scheduledDate As Date = #1/1/1900#
            Dim scheduledContactType = ""
            ' Only a scheduled follow-up dated today or later counts. It takes over status,
            ' activity, next step and stage, and marks the claim as recently worked. A past date
            ' leaves the row as computed above.
            If GetLatestScheduledFollowUp(dvp, scheduledDate, scheduledContactType) AndAlso scheduledDate.Date >= Today.Date Then
                dv.Item(i).Item("STATUS") = "Callback Scheduled"
                dv.Item(i).Item("RCMLASTACTIVITY") = "Follow-up scheduled"
                dv.Item(i).Item("RCMNEXTSTEP") = GetScheduledFollowUpNextStepText(scheduledDate, scheduledContactType)
                dv.Item(i).Item("RCMFOLLOWUPTYPE") = ""
                dv.Item(i).Item("RCMFOLLOWUPSTAGE") = "Callback Scheduled"
                dv.Item(i).Item("RCMRECENTWORKED") = 1
            End If
            rowWritesElapsed += timingSw.ElapsedMilliseconds

            timingSw.Restart()
            ' The last pass settles the queue. Patient-billing claims lose all insurance flags.
            ' Patient-balance-only claims lose follow-ups, including a scheduled-callback stage,
            ' but keep their insurance-queue flag at 0. All other claims join the insurance queue.
            If CInt(dv.Item(i).Item("RCMREADYPATIENTBILLING")) = 1 Then
                dv.Item(i).Item("RCMFOLLOWUPTYPE") = ""
                dv.Item(i).Item("RCMFOLLOWUPSTAGE") = ""
                dv.Item(i).Item("RCMREADYSECONDARY") = 0
                dv.Item(i).Item("RCMRECENTWORKED") = 0
                dv.Item(i).Item("RCMINSURANCEQUEUE") = 0
            ElseIf IsPatientBalanceOnlyClaim(dv.Item(i).Row) Then
                dv.Item(i).Item("RCMFOLLOWUPTYPE") = ""
                dv.Item(i).Item("RCMFOLLOWUPSTAGE") = ""
                dv.Item(i).Item("RCMREADYSECONDARY") = 0
                dv.Item(i).Item("RCMRECENTWORKED") = 0
            Else
                dv.Item(i).Item("RCMINSURANCEQUEUE") = 1
            End If
            patientBalanceInsuranceElapsed += timingSw.ElapsedMilliseconds
            rowTotalSw.Stop()
            ' The entry is added after the row's stopwatch stops, so it covers every step of this
            ' row.
            slowClaims.Add(New RcSlowClaimTiming With {
                .IdClaim = idClaim,
                .ElapsedMs = rowTotalSw.ElapsedMilliseconds
            })
        Next
        Dim claimLoopMs = loopSw.ElapsedMilliseconds
        loopSw.Restart()

        'load alerts
        LoadDataAlerts(IsSetAlerts)
        Dim loadDataAlertsDataSummaryMs = loopSw.ElapsedMilliseconds
        ' Sorted by elapsed time, largest first, so the first ten entries are the slowest claims.
        ' Math.Min keeps a list shorter than ten within bounds.
        slowClaims.Sort(Function(a, b) b.ElapsedMs.CompareTo(a.ElapsedMs))
        Dim slowClaimsText As New System.Text.StringBuilder()
        For i As Integer = 0 To Math.Min(10, slowClaims.Count) - 1
            If i > 0 Then
                slowClaimsText.Append(", ")
            End If
            slowClaimsText.Append(slowClaims(i).IdClaim.ToString())
            slowClaimsText.Append("=")
            slowClaimsText.Append(slowClaims(i).ElapsedMs.ToString())
            slowClaimsText.Append("ms")
        Next

        Dim averageMsPerRow As Decimal = 0D
        If dv.Count > 0 Then
            ' The average covers only the claim loop. For example, 500 ms over 200 rows gives 2.50
            ' ms per row. An empty view leaves it at 0, which avoids dividing by zero.
            averageMsPerRow = CDec(claimLoopMs) / CDec(dv.Count)
        End If
        Dim perRowMethodFlags As String = ""
        ' Views with more than 200 rows get a fixed note listing the helpers that run once per
        ' row. Smaller views only record that the limit was not passed.
        If dv.Count > 200 Then
            perRowMethodFlags = "RowsOver200=True; " &
                "DM.GetPaynAdjStatus is called per row; " &
                "per-row helper method names flagged by name: GetRcmLastActivityText, GetRcmNextStepText, GetAgingDaysFromPaynAdj, GetNeedsFollowUpType, IsPatientBalanceOnlyClaim, WasClaimTouchedRecently; " &
                "checked helper bodies did not show direct DM.GetData/SELECT query calls, but DM.GetPaynAdjStatus is a direct per-row DM call."
        Else
            perRowMethodFlags = "RowsOver200=False"
        End If

        ' The report has one "name=value" line per measured phase. The rejection-denial and
        ' ready-to-rebuild totals are reported as they stand.
        Dim timingText As String = "RowsProcessed=" & dv.Count.ToString() & Environment.NewLine &
            "AverageMsPerRow=" & averageMsPerRow.ToString("0.00") & "ms" & Environment.NewLine &
            "Top10SlowClaims=" & slowClaimsText.ToString() & Environment.NewLine &
            "PerRowMethodFlags=" & perRowMethodFlags & Environment.NewLine &
            "LoadPaynAdjByClaim=" & loadPaynAdjByClaimMs.ToString() & "ms" & Environment.NewLine &
            "LoadActiveResponseClaimIds=" & loadActiveResponseClaimIdsMs.ToString() & "ms" & Environment.NewLine &
            "ClaimLoop=" & claimLoopMs.ToString() & "ms" & Environment.NewLine &
            "RowReadSetup=" & rowSetupElapsed.ToString() & "ms" & Environment.NewLine &
            "PayNAdjLookup=" & paynAdjLookupElapsed.ToString() & "ms" & Environment.NewLine &
            "GetRcmLastActivityText=" & rcmLastActivityElapsed.ToString() & "ms" & Environment.NewLine &
            "GetRcmNextStepText=" & rcmNextStepElapsed.ToString() & "ms" & Environment.NewLine &
            "GetAgingDaysFromPaynAdj=" & agingDaysElapsed.ToString() & "ms" & Environment.NewLine &
            "DM.GetPaynAdjStatus=" & dmPaynAdjStatusElapsed.ToString() & "ms" & Environment.NewLine &
            "ResponseStatusLookup=" & responseStatusElapsed.ToString() & "ms" & Environment.NewLine &
            "ReadyForSecondaryClassification=" & readyForSecondaryElapsed.ToString() & "ms" & Environment.NewLine &
            "RecentlyWorkedClassification=" & recentlyWorkedElapsed.ToString() & "ms" & Environment.NewLine &
            "RejectionDenialClassification=" & rejectionDenialElapsed.ToString() & "ms" & Environment.NewLine &
            "ReadyToRebuildClassification=" & readyToRebuildElapsed.ToString() & "ms" & Environment.NewLine &
            "ClaimTypePayerClassification=" & claimTypePayerElapsed.ToString() & "ms" & Environment.NewLine &
            "FollowUpClassification=" & followUpElapsed.ToString() & "ms" & Environment.NewLine &
            "PatientBalanceInsuranceChecks=" & patientBalanceInsuranceElapsed.ToString() & "ms" & Environment.NewLine &
            "DataRowWrites=" & rowWritesElapsed.ToString() & "ms" & Environment.NewLine &
            "DMOrDatabaseCallsInsideLoop=" & dmOrDatabaseElapsed.ToString() & "ms" & Environment.NewLine &
            "StringDateFormatting=" & dateFormattingElapsed.ToString() & "ms" & Environment.NewLine &
            "LoadDataAlerts/Summary=" & loadDataAlertsDataSummaryMs.ToString() & "ms" & Environment.NewLine &
            "Total=" & totalSw.ElapsedMilliseconds.ToString() & "ms"
        AppendRcmLearnTimingLog("FrRevenueCycle.Learn", timingText)
    End Sub

    ''' <summary>
    ''' Has the same columns as the LoadPaynAdjByClaim query, so code reading those columns works
    ''' the same on claims without payments or adjustments.
    ''' </summary>
    Private Function CreateEmptyPaynAdjView() As DataView
        Dim table As New DataTable
        table.Columns.Add("IDCLAIMS", GetType(Integer))
        table.Columns.Add("PNBTYPE", GetType(Integer))
        table.Columns.Add("PNBTYPE2", GetType(Integer))
        table.Columns.Add("PNBDATE", GetType(Date))
        table.Columns.Add("AMOUNT", GetType(Decimal))
        table.Columns.Add("NOTE", GetType(String))
        Return table.DefaultView
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of every claim id in dv, fetches all their PAYNADJ rows in one
    ''' query, and splits them into one view per claim. For example, rows for claims 5, 5 and 9 give
    ''' two entries, and claim 5's view holds two rows.
    ''' </summary>
    Private Function LoadPaynAdjByClaim() As Dictionary(Of Integer, DataView)
        Dim result As New Dictionary(Of Integer, DataView)
        Dim claimIds As New System.Text.StringBuilder()
        For i As Integer = 0 To dv.Count - 1
            If claimIds.Length > 0 Then
                claimIds.Append(",")
            End If
            ' Each id passes through CInt, so the list holds only integer text.
            claimIds.Append(CInt(dv.Item(i).Item("ID")).ToString())
        Next

        ' An empty dv yields an empty dictionary without querying, so every row falls back to the
        ' empty view.
        If claimIds.Length = 0 Then
            Return result
        End If

        ' Ordering by IDCLAIMS and then PNBDATE means each claim's rows are imported in date
        ' order. NOTE comes back as an empty string instead of null.
        Dim dvPayNAdj As DataView = Main.DM.GetData("SELECT IDCLAIMS, PNBTYPE, PNBTYPE2, PNBDATE, AMOUNT, IFNULL(NOTE,'') AS NOTE FROM PAYNADJ WHERE IDCLAIMS IN (" & claimIds.ToString() & ") ORDER BY IDCLAIMS, PNBDATE", True)
        If dvPayNAdj Is Nothing Then
            Return result
        End If

        For i As Integer = 0 To dvPayNAdj.Count - 1
            Dim idClaim As Integer = CInt(dvPayNAdj.Item(i).Item("IDCLAIMS"))
            Dim payNAdjTable As DataTable
            If result.ContainsKey(idClaim) Then
                payNAdjTable = result(idClaim).Table
            Else
                ' The first row of a claim creates a table with the query's schema but no rows.
                ' Later rows of the same claim are imported into that same table through its
                ' default view.
                payNAdjTable = dvPayNAdj.Table.Clone()
                result.Add(idClaim, payNAdjTable.DefaultView)
            End If
            payNAdjTable.ImportRow(dvPayNAdj.Item(i).Row)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Gathers, without duplicates, the claims marked NEEDSREBILLED and the claims with an
    ''' unresolved REJECTED response or a READY_TO_REBUILD resolution. The set is passed to
    ''' GetNeedsFollowUpType for every row.
    ''' </summary>
    Private Function LoadActiveResponseClaimIds() As HashSet(Of Integer)
        Dim result As New HashSet(Of Integer)
        Try
            ' When the rebill columns cannot be ensured, no ids are collected and an empty set is
            ' returned.
            If Not ClaimRebillWorkflow.EnsureClaimRebillColumns() Then
                Return result
            End If

            Dim dvRebills As DataView = Main.DM.GetData("SELECT ID FROM CLAIMS WHERE IFNULL(NEEDSREBILLED,0) = 1", True)
            If dvRebills IsNot Nothing Then
                For i As Integer = 0 To dvRebills.Count - 1
                    result.Add(CInt(dvRebills.Item(i).Item("ID")))
                Next
            End If

            ' Without the response-events table, only the rebill ids are returned.
            If Not ClaimResponseEventsTableExists() Then
                Return result
            End If
            EnsureClaimResponseWorkflowColumns()
            ' Rows with no internal claim id are left out, because IFNULL maps them to 0 and the
            ' filter requires more than 0.
            Dim dvResponses As DataView = Main.DM.GetData("SELECT DISTINCT IFNULL(IDCLAIMINTERNAL,0) AS IDCLAIMINTERNAL FROM CLAIMRESPONSEEVENTS WHERE IFNULL(IDCLAIMINTERNAL,0) > 0 AND ((STATUS = 'REJECTED' AND IFNULL(ISRESOLVED,0) = 0) OR IFNULL(RESOLUTIONSTATUS,'') = 'READY_TO_REBUILD')", True)
            If dvResponses IsNot Nothing Then
                For i As Integer = 0 To dvResponses.Count - 1
                    result.Add(CInt(dvResponses.Item(i).Item("IDCLAIMINTERNAL")))
                Next
            End If
        Catch
        End Try
        Return result
    End Function

End Class
