' Refreshes the revenue-cycle claims grid for whichever queue is current. Three queues (action
' tasks, secondary watch, and claim responses) load their own views through the loader functions
' here and bind them straight to GridClaims. Every other queue builds a row-filter expression from
' the filter controls plus the queue's own filter and applies it to dv. After binding, each path
' runs the same refresh chain: column setup, queue summaries, metrics, follow-up banner,
' selected-claim context and subtotals. Each stage is timed, and the totals are left in the
' LastApplyFilter fields for later inspection. The loaders fall back to an empty DataView on a
' missing table, failed column setup or an exception, and the computed-field helpers fill the
' status and date text columns in memory.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Partial Public Class FrRevenueCycle
    Inherits bsFormRf
#Region "   Variables   "

#End Region

#Region "   Routines   "
    ''' <summary>
    ''' Chooses exactly one branch per call: the action-task, secondary-watch and claim-response
    ''' branches each return early after their own refresh chain, and only the remaining queues
    ''' reach the row-filter path.
    ''' </summary>
    Private Sub ApplyFilter()
        ' The early exit happens only while the form is not yet loaded and dv or GridClaims is
        ' missing; once IsLoaded is true, the method continues whatever their state.
        If Not IsLoaded AndAlso (dv Is Nothing OrElse GridClaims Is Nothing) Then
            Return
        End If

        ' swTotal runs for the whole call, and swStage is restarted before each stage so every
        ' ...Ms local holds only that stage's time; stages a branch does not run stay at 0 when
        ' reported.
        Dim swTotal As Stopwatch = Stopwatch.StartNew()
        Dim swStage As Stopwatch = Stopwatch.StartNew()
        Dim gridFilterMs As Long = 0
        Dim gridConfigMs As Long = 0
        Dim summaryMs As Long = 0
        Dim metricsMs As Long = 0
        Dim cleanupMs As Long = 0
        Dim contextMs As Long = 0
        Dim subTotalMs As Long = 0
        Dim gridBindMs As Long = 0
        Dim groupBindMs As Long = 0
        Dim visibleCount As Integer = 0

        ' The flag stays raised for the whole refresh and is cleared in Finally, which also runs
        ' on the early Returns inside the Try and when a stage throws.
        IsApplyingFilter = True
        If GridClaims IsNot Nothing Then
            GridClaims.SuspendLayout()
        End If

        ' SuspendLayout above and ResumeLayout in Finally bracket all binding and column changes,
        ' so the grid lays itself out once at the end rather than after each change.
        Try
            ' The loader runs before swStage is restarted, so the query time is counted in swTotal
            ' but in no stage value.
            If IsActionTasksQueue() Then
                dvActionTasks = LoadActionTasksView()
                swStage.Restart()
                ' In the three direct-bind branches, gridFilterMs measures this DataSource
                ' assignment rather than a RowFilter; it is later passed to
                ' RecordApplyFilterTiming as gridBindMs, with 0 as filterMs.
                GridClaims.DataSource = dvActionTasks
                gridFilterMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                ConfigureRcmGridColumns()
                gridConfigMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateQueueSummaries()
                summaryMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateRcmMetrics()
                metricsMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateFollowUpCleanupBanner()
                cleanupMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateSelectedClaimContext()
                contextMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                CalculateSubTotals()
                subTotalMs = swStage.ElapsedMilliseconds

                ' The loaders return an empty view rather than Nothing, but the count is still
                ' guarded so the status text and timing never read a null view.
                visibleCount = If(dvActionTasks Is Nothing, 0, dvActionTasks.Count)
                LastApplyFilterGridBindMs = gridFilterMs
                ' The summary total covers summaries, metrics, cleanup banner and subtotals only;
                ' column setup and selected-claim context time are left out. For example, 12 + 30
                ' + 3 + 5 gives 50.
                LastApplyFilterSummaryMs = summaryMs + metricsMs + cleanupMs + subTotalMs

                If LbStatus IsNot Nothing Then
                    LbStatus.Text = visibleCount.ToString() & " action task" & If(visibleCount = 1, "", "s") & " found"
                End If

                ' Total and visible rows are the same count here, because these views carry no row
                ' filter.
                RecordApplyFilterTiming(visibleCount, visibleCount, 0, gridFilterMs, groupBindMs, gridConfigMs, summaryMs, metricsMs, cleanupMs, contextMs, subTotalMs, swTotal.ElapsedMilliseconds)
                Return
            End If

            ' Follows the same stage order as the action-task branch; only the loader, the bound
            ' view and the status wording differ.
            If IsSecondaryWatchQueue() Then
                dvSecondaryWatch = LoadSecondaryWatchView()
                swStage.Restart()
                GridClaims.DataSource = dvSecondaryWatch
                gridFilterMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                ConfigureRcmGridColumns()
                gridConfigMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateQueueSummaries()
                summaryMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateRcmMetrics()
                metricsMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateFollowUpCleanupBanner()
                cleanupMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateSelectedClaimContext()
                contextMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                CalculateSubTotals()
                subTotalMs = swStage.ElapsedMilliseconds

                ' The status text uses singular and plural forms: a count of 1 gives "1 claim in
                ' secondary watch", and 0 gives "0 claims in secondary watch".
                visibleCount = If(dvSecondaryWatch Is Nothing, 0, dvSecondaryWatch.Count)
                LastApplyFilterGridBindMs = gridFilterMs
                LastApplyFilterSummaryMs = summaryMs + metricsMs + cleanupMs + subTotalMs

                If LbStatus IsNot Nothing Then
                    LbStatus.Text = visibleCount.ToString() & " claim" & If(visibleCount = 1, "", "s") & " in secondary watch"
                End If

                ' As in the action-task branch, the DataSource time is reported as gridBind and
                ' filter is reported as 0.
                RecordApplyFilterTiming(visibleCount, visibleCount, 0, gridFilterMs, groupBindMs, gridConfigMs, summaryMs, metricsMs, cleanupMs, contextMs, subTotalMs, swTotal.ElapsedMilliseconds)
                Return
            End If

            If IsClaimResponseQueue() Then
                ' The REBUILD queue key selects claims flagged for rebill; every other
                ' claim-response queue shows unresolved rejections.
                If CurrentQueueKey = "REBUILD" Then
                    dvClaimResponseEvents = LoadReadyToRebuildClaimResponseEvents()
                Else
                    dvClaimResponseEvents = LoadRejectedClaimResponseEvents()
                End If
                ' Runs on the loaded rows before the view is bound to GridClaims.
                ApplyClaimResponseNextSteps(dvClaimResponseEvents)

                swStage.Restart()
                GridClaims.DataSource = dvClaimResponseEvents
                gridFilterMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                ConfigureRcmGridColumns()
                gridConfigMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateQueueSummaries()
                summaryMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateRcmMetrics()
                metricsMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateFollowUpCleanupBanner()
                cleanupMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                UpdateSelectedClaimContext()
                contextMs = swStage.ElapsedMilliseconds

                swStage.Restart()
                CalculateSubTotals()
                subTotalMs = swStage.ElapsedMilliseconds

                visibleCount = If(dvClaimResponseEvents Is Nothing, 0, dvClaimResponseEvents.Count)
                LastApplyFilterGridBindMs = gridFilterMs
                LastApplyFilterSummaryMs = summaryMs + metricsMs + cleanupMs + subTotalMs

                If LbStatus IsNot Nothing Then
                    ' The status wording also depends on the queue key, and unlike the other
                    ' branches it has no singular form.
                    If CurrentQueueKey = "REBUILD" Then
                        LbStatus.Text = dvClaimResponseEvents.Count.ToString() & " claims ready to rebill found"
                    Else
                        LbStatus.Text = dvClaimResponseEvents.Count.ToString() & " rejected claims found"
                    End If
                End If

                RecordApplyFilterTiming(visibleCount, visibleCount, 0, gridFilterMs, groupBindMs, gridConfigMs, summaryMs, metricsMs, cleanupMs, contextMs, subTotalMs, swTotal.ElapsedMilliseconds)
                Return
            End If

            ' Each clause below is appended with " AND " only when s already holds non-blank text.
            ' For example, with provider 5 chosen and Owes set to Primary on a table without
            ' RCMINSURANCEQUEUE, s becomes " IdRendProv = 5  AND  TRIM(OWNER) = 'Primary' ".
            Dim s As String = ""
            ' The insurance-queue clause is added only when dv's table actually has that column,
            ' so the expression never names a column the view lacks.
            If dv IsNot Nothing AndAlso dv.Table.Columns.Contains("RCMINSURANCEQUEUE") Then
                s = " RCMINSURANCEQUEUE = 1 "
            End If

            ' A value of 0 or less on any of the id combos means no restriction, and that combo
            ' adds no clause.
            If CmProvider.Value > 0 Then
                If s.Trim.Length > 0 Then s = s & " AND "
                s = s & " IdRendProv = " & CmProvider.Value
            End If
            ' When the box is checked, only rows with IDINSUR equal to 0 stay visible.
            If ChPatientPay.Checked Then
                If s.Trim.Length > 0 Then s = s & " AND "
                s = s & IIf(ChPatientPay.Checked, " IDINSUR = 0 ", "").ToString
            End If
            ' The combo text is trimmed and uppercased before matching, so any other text,
            ' including an "all" choice, adds no claim-type clause.
            Select Case CmTypeOfClaim.Text.Trim.ToUpper
                Case "CMS-1500"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " ISUB04 = 0 "
                Case "UB-04"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " ISUB04 = 1 "
            End Select

            ' Each Owes choice compares the trimmed OWNER column exactly, except UnBilled.
            Select Case CmOwes.Text.Trim.ToUpper
                Case "PRIMARY"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " TRIM(OWNER) = 'Primary' "
                Case "SECONDARY"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " TRIM(OWNER) = 'Secondary' "
                Case "TERTIARY"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " TRIM(OWNER) = 'Tertiary' "
                ' UnBilled matches on the first eight characters of OWNER, so any owner text that
                ' begins with that word passes the filter.
                Case "UNBILLED"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " SUBSTRING(OWNER,1,8) = 'UnBilled'  "
                Case "INDEPENDENT"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " TRIM(OWNER) = 'Independent' "
                Case "PATIENT"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " TRIM(OWNER) = 'Patient' "
            End Select
            If CmInsur.Value > 0 Then
                If s.Trim.Length > 0 Then s = s & " AND "
                s = s & " IDETINSUR2 = " & CmInsur.Value
            End If
            If CmFacility.Value > 0 Then
                If s.Trim.Length > 0 Then s = s & " AND "
                s = s & " IdFacility = " & CmFacility.Value
            End If

            ' The labels must match these literals exactly, dash characters included. Choosing "31
            ' – 60", for example, adds STATUSCODE = 2, while an unmatched label adds nothing.
            Select Case CmStatus.Text.Trim.ToUpper
                Case "– 30"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " STATUSCODE = 1 "
                Case "31 – 60"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " STATUSCODE = 2 "
                Case "61 – 90"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " STATUSCODE = 3 "
                Case "90 +"
                    If s.Trim.Length > 0 Then s = s & " AND "
                    s = s & " STATUSCODE = 4 "
            End Select

            ' The queue's own filter is wrapped in parentheses, so any OR inside it cannot escape
            ' the surrounding AND clauses.
            If CurrentQueueFilter.Trim.Length > 0 Then
                If s.Trim.Length > 0 Then s = s & " AND "
                s = s & " (" & CurrentQueueFilter & ") "
            End If

            ' The follow-up date range applies only while the FOLLOWUP queue is current, even if
            ' FollowUpRangeFilter still holds text from earlier.
            If CurrentQueueKey = "FOLLOWUP" AndAlso FollowUpRangeFilter.Trim.Length > 0 Then
                If s.Trim.Length > 0 Then s = s & " AND "
                s = s & " (" & FollowUpRangeFilter & ") "
            End If

            ' An empty s clears any earlier RowFilter and shows every row of dv.
            swStage.Restart()
            dv.RowFilter = s
            gridFilterMs = swStage.ElapsedMilliseconds

            swStage.Restart()
            ' This grouped binding is the only bind step on this path, so its time is reported as
            ' both gridBind and groupBind.
            BindGroupedClaimView()
            groupBindMs = swStage.ElapsedMilliseconds
            gridBindMs = groupBindMs

            swStage.Restart()
            ' In bulk mode the column setup is skipped, and gridConfigMs then records only the
            ' near-zero time of this check.
            If Not IsBulkModeActive Then
                ConfigureRcmGridColumns()
            End If
            gridConfigMs = swStage.ElapsedMilliseconds

            swStage.Restart()
            UpdateQueueSummaries()
            summaryMs = swStage.ElapsedMilliseconds

            swStage.Restart()
            UpdateRcmMetrics()
            metricsMs = swStage.ElapsedMilliseconds

            swStage.Restart()
            UpdateFollowUpCleanupBanner()
            cleanupMs = swStage.ElapsedMilliseconds

            swStage.Restart()
            UpdateSelectedClaimContext()
            contextMs = swStage.ElapsedMilliseconds

            swStage.Restart()
            CalculateSubTotals()
            subTotalMs = swStage.ElapsedMilliseconds

            ' The visible count is taken after the filter is applied, while the total passed to
            ' the timing record is the unfiltered table row count.
            visibleCount = If(dv Is Nothing, 0, dv.Count)
            LastApplyFilterGridBindMs = gridBindMs
            LastApplyFilterSummaryMs = summaryMs + metricsMs + cleanupMs + subTotalMs

            ' The previous selection is restored only if its index still falls inside the rebuilt
            ' grid. If the filter leaves 3 rows and the stored index is 5, nothing is reselected.
            If nLastSelectedGridIndex >= 0 AndAlso GridClaims.Rows.Count > 0 AndAlso nLastSelectedGridIndex < GridClaims.Rows.Count Then
                Me.SetCurrentCellToFirstVisibleColumn(GridClaims.Rows(nLastSelectedGridIndex))
            End If

            ' On this path the RowFilter time goes in as filter and the grouped-bind time fills
            ' both bind slots.
            RecordApplyFilterTiming(If(dv Is Nothing, 0, dv.Table.Rows.Count), visibleCount, gridFilterMs, gridBindMs, groupBindMs, gridConfigMs, summaryMs, metricsMs, cleanupMs, contextMs, subTotalMs, swTotal.ElapsedMilliseconds)
        Finally
            ' Always reached, so a failed stage cannot leave the flag set or the grid's layout
            ' suspended.
            IsApplyingFilter = False
            If GridClaims IsNot Nothing Then
                GridClaims.ResumeLayout()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads unresolved rejected claim-response events and joins each event to its matched claim,
    ''' the patient and the payer.
    ''' </summary>
    Private Function LoadRejectedClaimResponseEvents() As DataView
        ' When the events table is absent, an empty view with no columns is returned, and the grid
        ' binds to that instead of failing on the query.
        If Not ClaimResponseEventsTableExists() Then
            Return New DataTable().DefaultView
        End If

        ' Runs before the SELECT, which reads CRE.RESOLUTIONSTATUS, CRE.RESOLVEDDATE and
        ' CRE.ISRESOLVED.
        EnsureClaimResponseWorkflowColumns()
        ' ID is the matched internal claim id, or 0 when the event matched no claim. A DOS that is
        ' null or equal to the fixed date compared in the SQL yields a null DOSDATE and the text
        ' 'Not available', and those rows sort after dated rows. CLAIMFORMAT is 'Electronic' only
        ' when the chosen insurer links to a MEDICARE row. The insurer comes from INSURDETAILS
        ' when its IDINSUR is positive, otherwise from the claim's own IDINSUR.
        Return Main.DM.GetData("SELECT IFNULL(CRE.IDCLAIMINTERNAL,0) AS ID, " &
                               "IFNULL(CRE.IDCLAIMINTERNAL,0) AS MATCHEDCLAIMID, " &
                               "IFNULL(CRE.IDPATIENT,0) AS IDPATIENT, " &
                               "CRE.ID AS EVENTID, " &
                               "IFNULL(CRE.PATIENTNAME,'') AS PATIENTNAME, " &
                               "IF(C.DOS IS NULL OR C.DOS = '1899-12-30', NULL, C.DOS) AS DOSDATE, " &
                               "IF(C.DOS IS NULL OR C.DOS = '1899-12-30', 'Not available', DATE_FORMAT(C.DOS, '%m/%d/%Y')) AS DOSDISPLAY, " &
                               "IFNULL(CRE.CLAIMID,'') AS CLAIMID, IFNULL(CRE.PATIENTACCOUNTNUMBER,'') AS PATIENTACCOUNTNUMBER, " &
                               "IF(IFNULL(TRIM(CRE.PAYERNAME),'') <> '', CRE.PAYERNAME, IFNULL(CRE.PAYERID,'')) AS PAYERDISPLAY, " &
                               "IF(IFNULL(CH.ID,0) > 0, 'Electronic', 'Paper') AS CLAIMFORMAT, " &
                               "IFNULL(CRE.PAYERNAME,'') AS PAYERNAME, IFNULL(CRE.PAYERID,'') AS PAYERID, " &
                               "IFNULL(CRE.AMOUNT,0) AS AMOUNT, IFNULL(CRE.CLEANREASON,'') AS CLEANREASON, " &
                               "CRE.DATERECEIVED, CRE.RESOLVEDDATE, " &
                               "IFNULL(CRE.RESOLUTIONSTATUS,'NEW_REJECTION') AS RESOLUTIONSTATUS, " &
                               "IFNULL(CRE.STATUS,'') AS STATUS, " &
                               "IFNULL(PMATCH.LASTNAME,'') AS MATCHEDPATLASTNAME, IFNULL(PMATCH.FIRSTNAME,'') AS MATCHEDPATFIRSTNAME " &
                               "FROM CLAIMRESPONSEEVENTS CRE " &
                               "LEFT JOIN CLAIMS C ON C.ID = CRE.IDCLAIMINTERNAL " &
                               "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                               "LEFT JOIN INSUR I ON I.ID = IF(IFNULL(IDET.IDINSUR,0) > 0, IDET.IDINSUR, C.IDINSUR) " &
                               "LEFT JOIN MEDICARE CH ON CH.ID = I.IDMEDICARE " &
                               "LEFT JOIN PATIENT1 PMATCH ON PMATCH.ID = C.IDPATIENT " &
                               "WHERE CRE.STATUS = 'REJECTED' AND IFNULL(CRE.ISRESOLVED,0) = 0 " &
                               "ORDER BY IF(C.DOS IS NULL OR C.DOS = '1899-12-30',0,1) DESC, C.DOS DESC, CRE.DATERECEIVED DESC, CRE.PATIENTNAME", True)
    End Function

    ''' <summary>
    ''' Returns claims flagged for rebill, shaped with the same column names the rejected-events
    ''' query returns. Both claim-response queues therefore bind the same column names to
    ''' GridClaims.
    ''' </summary>
    Private Function LoadReadyToRebuildClaimResponseEvents() As DataView
        ' When the rebill columns cannot be ensured, an empty view is returned and the query is
        ' never run.
        If Not ClaimRebillWorkflow.EnsureClaimRebillColumns() Then
            Return New DataTable().DefaultView
        End If

        ' EVENTID is fixed at 0 and the status columns are constants, because these rows come from
        ' CLAIMS rather than from response events. The WHERE excludes flagged claims that at once
        ' have a positive balance, a secondary insurance that resolves to an INSURDETAILS row, a
        ' DOS within the last 365 days, a PAYNADJ row of the CN_PAYMENT_1 / CN_PRIMARY_1 types,
        ' and no row of the CN_BILLED_2 / CN_SECONDARY_2 types.
        Return Main.DM.GetData("SELECT C.ID, C.ID AS MATCHEDCLAIMID, C.ID AS REBUILDCLAIMID, 1 AS ISREBUILDABLE, C.IDPATIENT, 0 AS EVENTID, " &
                               "TRIM(CONCAT(IFNULL(P1.LASTNAME,''), ', ', IFNULL(P1.FIRSTNAME,''))) AS PATIENTNAME, " &
                               "IF(C.DOS IS NULL OR C.DOS = '1899-12-30', NULL, C.DOS) AS DOSDATE, " &
                               "IF(C.DOS IS NULL OR C.DOS = '1899-12-30', '', DATE_FORMAT(C.DOS, '%m/%d/%Y')) AS DOSDISPLAY, " &
                               "CAST(C.ID AS CHAR) AS CLAIMID, IFNULL(TRIM(P1.PAN),'') AS PATIENTACCOUNTNUMBER, " &
                               "IF(IFNULL(TRIM(I.NAME),'') <> '', I.NAME, IFNULL(I.CODE,'')) AS PAYERDISPLAY, " &
                               "IFNULL(I.NAME,'') AS PAYERNAME, IFNULL(I.CODE,'') AS PAYERID, " &
                               "IFNULL(C.BALANCE,0) AS AMOUNT, " &
                               "IF(IFNULL(TRIM(C.REBILLREASON),'') <> '', C.REBILLREASON, 'Claim updated') AS CLEANREASON, " &
                               "C.REBILLDATE AS DATERECEIVED, C.REBILLDATE AS RESOLVEDDATE, " &
                               "'READY_TO_REBILL' AS RESOLUTIONSTATUS, " &
                               "'CORRECTED' AS STATUS, " &
                               "IFNULL(P1.LASTNAME,'') AS MATCHEDPATLASTNAME, IFNULL(P1.FIRSTNAME,'') AS MATCHEDPATFIRSTNAME " &
                               "FROM CLAIMS C " &
                               "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                               "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                               "LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC " &
                               "LEFT JOIN INSUR I ON I.ID = IF(IFNULL(IDET.IDINSUR,0) > 0, IDET.IDINSUR, C.IDINSUR) " &
                               "WHERE IFNULL(C.NEEDSREBILLED,0) = 1 AND NOT (IFNULL(C.BALANCE,0) > 0 AND " &
                               "IFNULL(C.IDINSURSEC,0) > 0 AND IFNULL(IDETSEC.ID,0) > 0 AND " &
                               "C.DOS >= DATE_SUB(CURDATE(), INTERVAL 365 DAY) AND " &
                               "EXISTS (SELECT 1 FROM PAYNADJ PA_PRI WHERE PA_PRI.IDCLAIMS = C.ID AND PA_PRI.PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PA_PRI.PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & ") AND " &
                               "NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PA_SEC.PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & ")) " &
                               "ORDER BY IF(C.DOS IS NULL OR C.DOS = '1899-12-30',0,1) DESC, C.DOS DESC, C.REBILLDATE DESC, " &
                               "P1.LASTNAME, P1.FIRSTNAME", True)
    End Function

    ''' <summary>
    ''' Builds the action-task queue from open to-do items tied to a claim, then fills the computed
    ''' status and due-text columns.
    ''' </summary>
    Private Function LoadActionTasksView() As DataView
        Try
            ' The inner join drops tasks whose claim id finds no CLAIMS row. RCMSTATUS and
            ' RCMSERVDATE are selected as empty strings, which makes them text columns for
            ' ApplyActionTasksComputedFields to fill. Several values, such as the patient name and
            ' the balance, are exposed under more than one alias.
            Dim dvTasks As DataView = Main.DM.GetData("SELECT " &
                                "   T.ID AS TASKID, " &
                                "   C.ID AS ID, " &
                                "   C.IDPATIENT AS IDPATIENT, " &
                                "   T.DATE AS TASKDATE, " &
                                "   IFNULL(TRIM(T.TIME),'') AS TASKTIME, " &
                                "   TRIM(T.TEXT) AS TASKTEXT, " &
                                "   TRIM(CONCAT(IFNULL(P1.LASTNAME,''), ', ', IFNULL(P1.FIRSTNAME,''))) AS PATIENTNAME, " &
                                "   TRIM(CONCAT(IFNULL(P1.LASTNAME,''), ', ', IFNULL(P1.FIRSTNAME,''))) AS RCMPATIENT, " &
                                "   IFNULL(TRIM(P1.LASTNAME),'') AS PATLASTNAME, " &
                                "   IFNULL(TRIM(P1.FIRSTNAME),'') AS PATFIRSTNAME, " &
                                "   IFNULL(TRIM(P1.PAN),'') AS PAN, " &
                                "   IFNULL(C.BALANCE, 0) AS BALANCE, " &
                                "   IFNULL(C.BALANCE, 0) AS AMOUNT, " &
                                "   IFNULL(C.BALANCE, 0) AS RCMBALANCE, " &
                                "   IFNULL(TRIM(I.NAME),'') AS INSURNAME, " &
                                "   IFNULL(TRIM(I.CODE),'') AS INSURCODE, " &
                                "   IF(IFNULL(TRIM(I.NAME),'') <> '', TRIM(I.NAME), IFNULL(TRIM(I.CODE),'')) AS PAYERDISPLAY, " &
                                "   IF(IFNULL(TRIM(I.NAME),'') <> '', TRIM(I.NAME), IFNULL(TRIM(I.CODE),'')) AS RCMPAYER, " &
                                "   IFNULL(TRIM(I.PHONE),'') AS INSURPHONE, " &
                                "   IF(C.DOS IS NULL OR C.DOS = '1899-12-30', NULL, C.DOS) AS SERVFROM, " &
                                "   '' AS RCMSERVDATE, " &
                                "   '' AS RCMSTATUS, " &
                                "   TRIM(T.TEXT) AS RCMLASTACTIVITY, " &
                                "   TRIM(T.TEXT) AS RCMNEXTSTEP, " &
                                "   '' AS RCMFOLLOWUPTYPE, " &
                                "   '' AS RCMFOLLOWUPSTAGE, " &
                                "   '' AS STATUS, " &
                                "   '' AS OWNER, " &
                                "   'Follow Up' AS RCMFOLLOWACTION " &
                                "FROM TODOLIST T " &
                                "INNER JOIN CLAIMS C ON C.ID = T.IDCLAIMS " &
                                "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                                "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                                "LEFT JOIN INSUR I ON I.ID = IF(IFNULL(IDET.IDINSUR,0) > 0, IDET.IDINSUR, C.IDINSUR) " &
                                "WHERE T.DONE = 0 " &
                                "AND IFNULL(T.IDCLAIMS,0) > 0 " &
                                "ORDER BY T.DATE ASC, T.TIME ASC", True)
            ' A null result becomes an empty view, so ApplyFilter can still bind and count it.
            If dvTasks Is Nothing Then
                Return New DataTable().DefaultView
            End If
            ApplyActionTasksComputedFields(dvTasks)
            Return dvTasks
        Catch
            ' Any failure in the query or in the computed fields yields an empty queue rather than
            ' an exception in ApplyFilter.
            Return New DataTable().DefaultView
        End Try
    End Function

    ''' <summary>
    ''' Fills SORTDATETIME, RCMSTATUS and RCMSERVDATE for every row of the underlying table, not
    ''' only the rows visible through dv, and then re-sorts dv by the computed time.
    ''' </summary>
    Private Sub ApplyActionTasksComputedFields(dv As DataView)
        If dv Is Nothing OrElse dv.Table Is Nothing Then Return

        Dim nowTime As DateTime = DateTime.Now
        Dim todayDate As DateTime = nowTime.Date
        Dim tomorrow As DateTime = todayDate.AddDays(1)

        ' The column is added only once, so a second call on the same table reuses it.
        If Not dv.Table.Columns.Contains("SORTDATETIME") Then
            dv.Table.Columns.Add("SORTDATETIME", GetType(DateTime))
        End If

        For Each row As DataRow In dv.Table.Rows
            ' A null or unconvertible TASKDATE counts as today.
            Dim taskDate As DateTime = todayDate
            Dim taskTimeRaw As String = ""

            If Not IsDBNull(row("TASKDATE")) Then
                Try
                    taskDate = Convert.ToDateTime(row("TASKDATE")).Date
                Catch
                End Try
            End If

            If Not IsDBNull(row("TASKTIME")) Then
                taskTimeRaw = row("TASKTIME").ToString().Trim()
            End If

            ' A task without a usable time is treated as due at 23:59 on its date, so it sorts
            ' after that day's timed tasks and turns Overdue only after that minute.
            Dim combined As DateTime = taskDate.AddHours(23).AddMinutes(59)
            Dim hasTime As Boolean = False
            If taskTimeRaw.Length > 0 Then
                Dim parsedTime As DateTime
                ' The time text is parsed together with the task date in the current culture. Text
                ' that fails to parse keeps the 23:59 default and shows no time.
                If DateTime.TryParse(taskDate.ToString("yyyy-MM-dd") & " " & taskTimeRaw, parsedTime) Then
                    combined = parsedTime
                    hasTime = True
                End If
            End If

            row("SORTDATETIME") = combined

            Dim rcmStatus As String
            ' Suppose it is 10:00 now. A task today at "9:30" is Overdue. A task today with no
            ' time gives 23:59, which is not yet past, so it is Due Today. Any task on an earlier
            ' date is Overdue, and one on a later date is Upcoming.
            If combined < nowTime Then
                rcmStatus = "Overdue"
            ElseIf taskDate = todayDate Then
                rcmStatus = "Due Today"
            Else
                rcmStatus = "Upcoming"
            End If
            row("RCMSTATUS") = rcmStatus

            Dim dateStr As String
            ' Today and tomorrow get words; other dates get MM/dd/yyyy. The example above yields
            ' "Today 9:30 AM" for the timed task and "Today" for the untimed one.
            If taskDate = todayDate Then
                dateStr = "Today"
            ElseIf taskDate = tomorrow Then
                dateStr = "Tomorrow"
            Else
                dateStr = taskDate.ToString("MM/dd/yyyy")
            End If
            row("RCMSERVDATE") = If(hasTime, dateStr & " " & combined.ToString("h:mm tt"), dateStr)
        Next

        ' Replaces the SQL order by date and then raw time text with the combined parsed time.
        dv.Sort = "SORTDATETIME ASC"
    End Sub

    ''' <summary>
    ''' Lists claims whose primary payment is in but whose secondary side has no matching PAYNADJ
    ''' row yet, then fills the watch status columns.
    ''' </summary>
    Private Function LoadSecondaryWatchView() As DataView
        Try
            ' FIRST_PAY takes, per claim, the earliest date and the total of positive PAYNADJ rows
            ' with PNBTYPE 1 and PNBTYPE2 1, and DAYSPAID counts days since that date. The inner
            ' joins drop claims whose secondary insurance resolves to no INSURDETAILS or INSUR
            ' row. A null DOS fails the 365-day comparison, so such claims are excluded. A claim
            ' appears only 7 or more days after that first payment, and the list is ordered oldest
            ' first.
            Dim dvWatch As DataView = Main.DM.GetData(
                                "SELECT " &
                                "C.ID, " &
                                "C.IDPATIENT, " &
                                "FIRST_PAY.PRIMARY_PAID_DATE, " &
                                "DATEDIFF(CURDATE(), FIRST_PAY.PRIMARY_PAID_DATE) AS DAYSPAID, " &
                                "FIRST_PAY.PRIMARY_PAID_AMT, " &
                                "TRIM(CONCAT(IFNULL(P1.LASTNAME,''), ', ', IFNULL(P1.FIRSTNAME,''))) AS RCMPATIENT, " &
                                "TRIM(CONCAT(IFNULL(P1.LASTNAME,''), ', ', IFNULL(P1.FIRSTNAME,''))) AS PATIENTNAME, " &
                                "IFNULL(TRIM(P1.LASTNAME),'') AS PATLASTNAME, " &
                                "IFNULL(TRIM(P1.FIRSTNAME),'') AS PATFIRSTNAME, " &
                                "IFNULL(TRIM(P1.PAN),'') AS PAN, " &
                                "IFNULL(C.BALANCE,0) AS AMOUNT, " &
                                "IFNULL(C.BALANCE,0) AS RCMBALANCE, " &
                                "IFNULL(C.BALANCE,0) AS BALANCE, " &
                                "IFNULL(TRIM(ISEC.NAME),'') AS INSURNAME, " &
                                "IFNULL(TRIM(ISEC.CODE),'') AS INSURCODE, " &
                                "IF(IFNULL(TRIM(ISEC.NAME),'') <> '', TRIM(ISEC.NAME), IFNULL(TRIM(ISEC.CODE),'')) AS RCMPAYER, " &
                                "IFNULL(TRIM(ISEC.PHONE),'') AS INSURPHONE, " &
                                "IF(IFNULL(TRIM(IPRI.NAME),'') <> '', TRIM(IPRI.NAME), IFNULL(TRIM(IPRI.CODE),'')) AS RCMLASTACTIVITY, " &
                                "IFNULL(IPRI.IDMEDICARE,0) AS PRI_IDCH, " &
                                "'' AS RCMSTATUS, " &
                                "'' AS RCMSERVDATE, " &
                                "'' AS STATUS, " &
                                "'' AS OWNER, " &
                                "0 AS IDINSURSEC, " &
                                "'' AS RCMFOLLOWUPTYPE, " &
                                "'' AS RCMFOLLOWUPSTAGE, " &
                                "'Follow Up' AS RCMFOLLOWACTION, " &
                                "IF(C.DOS IS NULL OR C.DOS = '1899-12-30', NULL, C.DOS) AS SERVFROM " &
                                "FROM CLAIMS C " &
                                "INNER JOIN (" &
                                "   SELECT IDCLAIMS, " &
                                "MIN(PNBDATE) AS PRIMARY_PAID_DATE, " &
                                "SUM(AMOUNT) AS PRIMARY_PAID_AMT " &
                                "   FROM PAYNADJ " &
                                "   WHERE PNBTYPE = 1 AND PNBTYPE2 = 1 AND IFNULL(AMOUNT,0) > 0 " &
                                "   GROUP BY IDCLAIMS" &
                                ") FIRST_PAY ON FIRST_PAY.IDCLAIMS = C.ID " &
                                "INNER JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC " &
                                "INNER JOIN INSUR ISEC ON ISEC.ID = IDETSEC.IDINSUR " &
                                "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                                "LEFT JOIN INSURDETAILS IDETPRI ON IDETPRI.ID = C.IDINSURPRI " &
                                "LEFT JOIN INSUR IPRI ON IPRI.ID = IDETPRI.IDINSUR " &
                                "WHERE IFNULL(C.BALANCE,0) > 0 " &
                                "AND IFNULL(C.IDINSURSEC,0) > 0 " &
                                "AND C.DOS >= DATE_SUB(CURDATE(), INTERVAL 365 DAY) " &
                                "AND IFNULL(C.ISSECBILL,0) = 0 " &
                                "AND DATEDIFF(CURDATE(), FIRST_PAY.PRIMARY_PAID_DATE) >= 7 " &
                                "AND NOT EXISTS (" &
                                "   SELECT 1 FROM PAYNADJ PA_SEC " &
                                "   WHERE PA_SEC.IDCLAIMS = C.ID " &
                                "AND PA_SEC.PNBTYPE2 = 2 " &
                                "AND PA_SEC.PNBTYPE IN (1,2)" &
                                ") " &
                                "ORDER BY FIRST_PAY.PRIMARY_PAID_DATE ASC", True)
            ' A null result becomes an empty view, so the caller can still count and bind it.
            If dvWatch Is Nothing Then
                Return New DataTable().DefaultView
            End If
            ApplySecondaryWatchComputedFields(dvWatch)
            Return dvWatch
        Catch
            ' Any exception in the query or in the computed fields gives an empty watch list.
            Return New DataTable().DefaultView
        End Try
    End Function

    ''' <summary>
    ''' Turns DAYSPAID into the watch status and a day-count label for every table row.
    ''' </summary>
    Private Sub ApplySecondaryWatchComputedFields(dv As DataView)
        If dv Is Nothing OrElse dv.Table Is Nothing Then Return

        For Each row As DataRow In dv.Table.Rows
            Dim daysPaid As Integer = 0
            ' A null or unconvertible DAYSPAID is treated as 0, which gives "Watching" and "0
            ' days".
            If Not IsDBNull(row("DAYSPAID")) Then
                Try
                    daysPaid = Convert.ToInt32(row("DAYSPAID"))
                Catch
                End Try
            End If

            ' Claims from 7 to 13 days show Watching, and 14 or more show Due for Review. For
            ' example, 10 days gives "Watching" and 20 days gives "Due for Review".
            row("RCMSTATUS") = If(daysPaid >= 14, "Due for Review", "Watching")
            ' Only a count of exactly 1 uses the singular form "1 day".
            row("RCMSERVDATE") = daysPaid.ToString() & If(daysPaid = 1, " day", " days")
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Keeps the stage times of the last ApplyFilter run, in milliseconds, in LastApplyFilterDetail.
    ''' </summary>
    Private Sub RecordApplyFilterTiming(totalRows As Integer, visibleRows As Integer, filterMs As Long, gridBindMs As Long, groupBindMs As Long, gridConfigMs As Long,
                                        summaryMs As Long, metricsMs As Long, cleanupMs As Long, contextMs As Long, subTotalMs As Long, totalMs As Long)
        ' The detail is a single line of space-separated key=value pairs in parameter order, such
        ' as "rows=120 visible=35 filter=2 gridBind=40 ...". Each new call overwrites the previous
        ' value.
        LastApplyFilterDetail = "rows=" & totalRows.ToString & " visible=" & visibleRows.ToString & " filter=" & filterMs.ToString &
            " gridBind=" & gridBindMs.ToString & " groupBind=" & groupBindMs.ToString & " gridConfig=" & gridConfigMs.ToString &
            " summary=" & summaryMs.ToString & " metrics=" & metricsMs.ToString & " cleanup=" & cleanupMs.ToString &
            " context=" & contextMs.ToString & " subTotals=" & subTotalMs.ToString & " total=" & totalMs.ToString
    End Sub

End Class
