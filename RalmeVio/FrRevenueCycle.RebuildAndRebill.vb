' Moves claims and claim-response events through a Ready to Rebill queue on the revenue-cycle
' form, and drives the bulk rebuild of queued claims. Marking either relabels the selected
' CLAIMRESPONSEEVENTS rows as READY_TO_REBUILD or, from cleanup, sets the claim's rebill flag
' through ClaimRebillWorkflow and then reuses or inserts a matching event. Removal clears the flag
' and labels the events DISMISSED. Bulk rebuild resolves each selected grid row to a claim id,
' reloads that claim's billing row with the form's rule pass applied, and hands the collected rows
' to FrRevenueCycleBill; afterwards only the claims it reports as processed are marked REBUILT,
' and the grid is refreshed.
Imports System.Globalization

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

#Region " Designer "

#End Region


#Region "Methods"
    ''' <summary>
    ''' Marks all currently selected claim response events as READY_TO_REBUILD.
    ''' No claim change is made at this point - this is a queue label only.
    ''' </summary>
    Private Sub MarkSelectedResponsesReadyToRebuild()
        ' With nothing selected the method returns silently: no message and no refresh.
        If GridClaims.SelectedRows.Count = 0 Then Return

        Try
            EnsureClaimResponseWorkflowColumns()

            ' Passing False collects the EVENTID of every selected row, matched to a claim or not;
            ' an empty result means no selected row carries a positive event id.
            Dim selectedEventIds As String = GetSelectedResponseEventIdList(False)
            If selectedEventIds.Trim.Length = 0 Then Return

            ' ISRESOLVED is set to 1 here, so the event leaves any list that filters on unresolved
            ' rows. Unlike the cleanup path, the claim's NEEDSREBILLED flag is not touched.
            Main.DM.Execute(
                "UPDATE CLAIMRESPONSEEVENTS SET " &
                "ISRESOLVED = 1, " &
                "RESOLVEDDATE = NOW(), " &
                "RESOLUTIONSTATUS = 'READY_TO_REBUILD', " &
                "RESOLUTIONNOTE = '' " &
                "WHERE ID IN (" & selectedEventIds & ")")

            RefreshAfterCompletedAction()
        Catch ex As Exception
            ' On failure the grid is not refreshed, so the rows keep whatever state they had
            ' before.
            MsgBox("Unable to move selected rejection(s) to Ready to Rebill." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Ready to Rebill")
        End Try
    End Sub

    ''' <summary>
    ''' Cleanup-side counterpart of marking responses: it works from claim rows rather than response
    ''' events, asks for confirmation, and reports how many claims actually moved.
    ''' </summary>
    Private Sub MarkSelectedCleanupClaimsReadyToRebill()
        Dim claimIds As New List(Of Integer)()
        ' Remembers each claim's OWNER text so that MarkCleanupClaimReadyToRebill can repeat the
        ' UnBilled check per claim.
        Dim claimOwners As New Dictionary(Of Integer, String)()
        Dim skippedUnbilledCount As Integer = 0

        For Each selectedDgvRow As DataGridViewRow In GridClaims.SelectedRows
            If selectedDgvRow.IsNewRow Then Continue For
            Dim row As DataRowView = TryCast(selectedDgvRow.DataBoundItem, DataRowView)
            ' Rows that are not bound to a DataRowView, and patient group header rows, carry no
            ' claim and are skipped without being counted.
            If row Is Nothing OrElse IsPatientGroupRow(row) Then Continue For

            Dim claimId As Integer = GetRcmInt(row.Row, "ID")
            Dim currentOwner As String = GetRcmFieldText(row.Row, "OWNER").Trim
            ' The test ignores case and leading spaces, so owners such as "UnBilled" or " unbilled
            ' - hold" are both skipped and counted in skippedUnbilledCount.
            If currentOwner.ToUpper.StartsWith("UNBILLED") Then
                skippedUnbilledCount += 1
                Continue For
            End If

            ' Duplicates collapse here. Example: selecting a group row, one UnBilled claim, claim
            ' 40 twice and claim 41 gives claimIds {40, 41} and skippedUnbilledCount 1, so the
            ' prompt reads "Move 2 claims".
            If claimId > 0 AndAlso Not claimIds.Contains(claimId) Then
                claimIds.Add(claimId)
                claimOwners(claimId) = currentOwner
            End If
        Next

        If claimIds.Count = 0 Then
            ' When nothing is eligible and nothing was UnBilled (for example only group rows were
            ' selected), the method returns with no message at all.
            If skippedUnbilledCount > 0 Then
                MsgBox("No claims were moved. " & skippedUnbilledCount.ToString & " selected claim(s) are currently UnBilled and cannot be moved to Ready to Rebill from cleanup.", MsgBoxStyle.Information, "Ready to Rebill")
            End If
            Return
        End If

        If MsgBox("Move " & claimIds.Count.ToString & " claims to Ready to Rebill?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ready to Rebill") <> MsgBoxResult.Yes Then
            Return
        End If

        Try
            EnsureClaimResponseWorkflowColumns()

            Dim movedCount As Integer = 0
            For Each claimId As Integer In claimIds
                ' A False result is not reported separately. In the example above, if claim 41 is
                ' a fresh first-time secondary claim, the message reads "1 claims moved" plus "1
                ' UnBilled claim(s) were skipped".
                If MarkCleanupClaimReadyToRebill(claimId, "", claimOwners(claimId)) Then movedCount += 1
            Next

            Dim message As String = movedCount.ToString & " claims moved to Ready to Rebill."
            If skippedUnbilledCount > 0 Then
                message &= vbCrLf & skippedUnbilledCount.ToString & " UnBilled claim(s) were skipped."
            End If

            MsgBox(message, MsgBoxStyle.Information, "Ready to Rebill")
            RefreshAfterCompletedAction()
        Catch ex As Exception
            MsgBox("Unable to move selected claims to Ready to Rebill." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Ready to Rebill")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the result of the rebill flag call, except when the claim can't be loaded for a new
    ''' event. The event side either relabels the newest event that is not REBUILT, or inserts a
    ''' synthetic CLEANUP_MARK_READY event so the claim still shows in the response queue.
    ''' </summary>
    Private Function MarkCleanupClaimReadyToRebill(claimId As Integer, Optional readyNote As String = "", Optional currentOwner As String = "") As Boolean
        If claimId <= 0 Then Return False
        ' The UnBilled check is repeated here because this function takes the owner as a
        ' parameter; an empty owner passes this check.
        If currentOwner.Trim.ToUpper.StartsWith("UNBILLED") Then Return False
        ' Fresh first-time secondary claims are refused before any flag or event is written.
        If IsFreshFirstTimeSecondaryClaim(claimId) Then Return False

        ' A blank or whitespace-only note falls back to the standard cleanup note; that same text
        ' goes to RESOLUTIONNOTE, RESPONSETEXT and the claim flag.
        Dim finalNote As String = If(readyNote IsNot Nothing AndAlso readyNote.Trim.Length > 0, readyNote.Trim, "Claim moved to Ready to Rebill from cleanup")
        Dim flagged As Boolean = ClaimRebillWorkflow.MarkClaimNeedsRebilled(claimId, finalNote)

        ' Without the events table only the claim flag is set.
        If Not ClaimResponseEventsTableExists() Then
            Return flagged
        End If

        ' Picks the highest ID among the claim's events whose status is anything but REBUILT,
        ' including DISMISSED and events already READY_TO_REBUILD, so a claim re-queued after
        ' removal reuses its old event instead of getting a new one.
        Dim openEvent As DataRow = Main.DM.GetDataRow(
            "SELECT ID FROM CLAIMRESPONSEEVENTS WHERE IDCLAIMINTERNAL = " & claimId.ToString &
            " AND IFNULL(RESOLUTIONSTATUS,'') <> 'REBUILT' ORDER BY ID DESC LIMIT 1")

        If openEvent IsNot Nothing Then
            Main.DM.Execute(
                "UPDATE CLAIMRESPONSEEVENTS SET " &
                "ISRESOLVED = 1, " &
                "RESOLVEDDATE = NOW(), " &
                "RESOLUTIONSTATUS = 'READY_TO_REBUILD', " &
                "RESOLUTIONNOTE = " & SqlText(finalNote) & ", " &
                "CLEANREASON = " & SqlText("Claim moved to Ready to Rebill") & " " &
                "WHERE ID = " & CInt(openEvent("ID")).ToString)
            Return flagged
        End If

        Dim claimInfo As DataRow = Main.DM.GetDataRow(
            "SELECT " &
            "IFNULL(C.IDPATIENT,0) AS IDPATIENT, " &
            "IFNULL(C.BALANCE,0) AS BALANCE, " &
            "IFNULL(TRIM(P1.PAN),'') AS PAN, " &
            "IFNULL(TRIM(P1.LASTNAME),'') AS PATLASTNAME, " &
            "IFNULL(TRIM(P1.FIRSTNAME),'') AS PATFIRSTNAME, " &
            "IFNULL(TRIM(I.CODE),'') AS INSURCODE, " &
            "IFNULL(TRIM(I.NAME),'') AS INSURNAME " &
            "FROM CLAIMS C " &
            "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
            "LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
            "WHERE C.ID = " & claimId.ToString)

        ' Reached only after MarkClaimNeedsRebilled has already run, so a False result here does
        ' not mean the flag was left unset.
        If claimInfo Is Nothing Then Return False

        Dim patientId As Integer = CInt(claimInfo("IDPATIENT"))
        Dim balance As Decimal = CDec(claimInfo("BALANCE"))
        ' Trimming spaces and commas keeps a missing half tidy: "Smith" with an empty first name
        ' becomes "Smith", and two empty names give an empty string.
        Dim patientName As String = (Convert.ToString(claimInfo("PATLASTNAME")) & ", " & Convert.ToString(claimInfo("PATFIRSTNAME"))).Trim(" "c, ","c)

        ' CLAIMID is filled with the internal claim id as text, which is what lets the
        ' CAST(CLAIMID AS UNSIGNED) branch in CompleteReadyToRebillEventsForProcessedClaims match
        ' this synthetic event later.
        Main.DM.Execute(
            "INSERT INTO CLAIMRESPONSEEVENTS " &
            "(IDCLAIMINTERNAL, IDPATIENT, CLAIMID, PATIENTACCOUNTNUMBER, " &
            "PATIENTNAME, AMOUNT, PAYERID, PAYERNAME, STATUS, SOURCETYPE, " &
            "RESPONSETEXT, CLEANREASON, DATERECEIVED, " &
            "ISMATCHED, ISRESOLVED, RESOLVEDDATE, " &
            "RESOLUTIONSTATUS, RESOLUTIONNOTE) VALUES (" &
            claimId.ToString & ", " &
            patientId.ToString & ", " &
            SqlText(claimId.ToString) & ", " &
            SqlText(Convert.ToString(claimInfo("PAN"))) & ", " &
            SqlText(patientName) & ", " &
            balance.ToString("0.00", CultureInfo.InvariantCulture) & ", " &
            SqlText(Convert.ToString(claimInfo("INSURCODE"))) & ", " &
            SqlText(Convert.ToString(claimInfo("INSURNAME"))) & ", " &
            SqlText("CORRECTED") & ", " &
            SqlText("CLEANUP_MARK_READY") & ", " &
            SqlText(finalNote) & ", " &
            SqlText("Claim moved to Ready to Rebill") & ", " &
            "NOW(), 1, 1, NOW(), 'READY_TO_REBUILD', " &
            SqlText(finalNote) & ")")

        Return flagged
    End Function

    ''' <summary>
    ''' True only when the claim has a secondary insurance id that resolves to an INSURDETAILS row,
    ''' already has a PAYNADJ row of type CN_PAYMENT_1/CN_PRIMARY_1, and has no row of type
    ''' CN_BILLED_2/CN_SECONDARY_2. The same PAYNADJ pair appears in RCMDBREADYSECONDARY in
    ''' GetClaimBillingRowById, but without the payment and balance conditions.
    ''' </summary>
    Private Function IsFreshFirstTimeSecondaryClaim(claimId As Integer) As Boolean
        If claimId <= 0 Then Return False

        Return Main.DM.GetDataCount(
            "SELECT COUNT(*) FROM CLAIMS C " &
            "LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC " &
            "WHERE C.ID = " & claimId.ToString & " " &
            "AND IFNULL(C.IDINSURSEC,0) > 0 " &
            "AND IFNULL(IDETSEC.ID,0) > 0 " &
            "AND EXISTS (SELECT 1 FROM PAYNADJ PA_PRI WHERE PA_PRI.IDCLAIMS = C.ID AND PA_PRI.PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PA_PRI.PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & ") " &
            "AND NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PA_SEC.PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & ")") > 0
    End Function

    ''' <summary>
    ''' Removes the ready-to-rebuild label from all currently selected response rows
    ''' and clears the rebill flag on their matched claims.
    ''' </summary>
    Private Sub RemoveSelectedResponsesFromRebuildQueue()
        If GridClaims.SelectedRows.Count = 0 Then Return

        Try
            EnsureClaimResponseWorkflowColumns()

            ' Claim flags are cleared first, for every distinct matched claim, so they are cleared
            ' even when none of the selected rows has an event id.
            Dim selectedClaimIds As New List(Of Integer)()
            For Each selectedDgvRow As DataGridViewRow In GridClaims.SelectedRows
                If selectedDgvRow.IsNewRow Then Continue For
                Dim row As DataRowView = TryCast(selectedDgvRow.DataBoundItem, DataRowView)
                ' Rows that don't resolve to a claim yield 0 and are ignored; their events are
                ' still dismissed below.
                Dim claimId As Integer = GetClaimResponseMatchedClaimId(row)
                If claimId > 0 AndAlso Not selectedClaimIds.Contains(claimId) Then selectedClaimIds.Add(claimId)
            Next

            For Each claimId As Integer In selectedClaimIds
                ClaimRebillWorkflow.ClearClaimNeedsRebilled(claimId)
            Next

            Dim selectedEventIds As String = GetSelectedResponseEventIdList(False)
            ' The refresh still runs here because flags may have been cleared above.
            If selectedEventIds.Trim.Length = 0 Then
                RefreshAfterCompletedAction()
                Return
            End If

            ' DISMISSED events are not REBUILT, so a later cleanup mark on the same claim will
            ' pick one of them up again and relabel it.
            Main.DM.Execute(
                "UPDATE CLAIMRESPONSEEVENTS SET " &
                "RESOLUTIONSTATUS = 'DISMISSED', " &
                "RESOLUTIONNOTE = 'Removed from Ready to Rebill queue' " &
                "WHERE ID IN (" & selectedEventIds & ")")

            RefreshAfterCompletedAction()
        Catch ex As Exception
            MsgBox("Unable to remove selected row(s) from the Ready to Rebill queue." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Ready to Rebill")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all selected MATCHED claim rows from the Ready to Rebill response queue.
    ''' This creates the rebill pipeline source from selected response rows, copies the
    ''' FrRevenueCycle billing row data, applies live billing rules, then passes the
    ''' full selected claim set into FrRevenueCycleBill for the existing pipeline.
    ''' </summary>
    Private Sub BulkRebuildSelectedResponses()
        ' Stays Nothing until the first claim whose billing row loads; its table is then cloned to
        ' give every copied row the same schema.
        Dim sourceRows As DataTable = Nothing
        Dim selectedClaimIds As New List(Of Integer)()
        ' Keeps, per claim, the event ids of the selected rows, so that after the dialog only
        ' events that were actually selected for a processed claim are stamped through this map.
        Dim selectedEventIdsByClaim As New Dictionary(Of Integer, List(Of Integer))()
        Dim selectedCount As Integer = GridClaims.SelectedRows.Count

        Try
            ' Progress UI appears only for multi-row selections, and the Finally below closes it
            ' on every exit, including the early Return when no claim matches.
            If selectedCount > 1 Then BeginBulkProgress("Preparing " & selectedCount.ToString & " claims for rebill...")

            Dim preparedCount As Integer = 0
            For Each selectedDgvRow As DataGridViewRow In GridClaims.SelectedRows
                ' Counts every selected row, including rows that resolve to no claim, so the
                ' progress text tracks grid rows rather than claims.
                preparedCount += 1
                If selectedCount > 1 Then UpdateBulkProgress("Preparing claim " & preparedCount.ToString & " of " & selectedCount.ToString & "...")

                Dim row As DataRowView = TryCast(selectedDgvRow.DataBoundItem, DataRowView)
                Dim claimId As Integer = GetClaimResponseMatchedClaimId(row)
                Dim eventId As Integer = GetClaimResponseEventId(row)

                If claimId > 0 Then
                    If Not selectedClaimIds.Contains(claimId) Then selectedClaimIds.Add(claimId)
                    If eventId > 0 Then
                        If Not selectedEventIdsByClaim.ContainsKey(claimId) Then selectedEventIdsByClaim(claimId) = New List(Of Integer)()
                        selectedEventIdsByClaim(claimId).Add(eventId)
                    End If
                End If
            Next

            If selectedClaimIds.Count = 0 Then
                MsgBox("Select one or more matched claims before rebilling.", MsgBoxStyle.Information, "Bulk Rebill")
                Return
            End If

            For Each claimId As Integer In selectedClaimIds
                If sourceRows Is Nothing Then
                    Dim firstRow As DataRow = GetClaimBillingRowById(claimId)
                    ' The first billing row is loaded twice, once here for the schema and again
                    ' inside AddClaimRowForRebuild; a claim whose row fails to load is simply left
                    ' out.
                    If firstRow IsNot Nothing Then sourceRows = firstRow.Table.Clone()
                End If

                If sourceRows IsNot Nothing Then AddClaimRowForRebuild(sourceRows, claimId)
            Next
        Finally
            If selectedCount > 1 Then EndBulkProgress("Ready")
        End Try

        If sourceRows Is Nothing OrElse sourceRows.Rows.Count = 0 Then
            MsgBox("No matched claims were found in the rebill source list.", MsgBoxStyle.Information, "Bulk Rebill")
            Return
        End If

        ' The dialog receives the copied rows and the record-transaction checkbox state; this form
        ' does no billing itself.
        Dim frm As New FrRevenueCycleBill(sourceRows.DefaultView, ChRecordTransaction.Checked)
        ' The grid position is captured before the dialog so the refresh at the end can restore
        ' it.
        CaptureGridRestorePosition()
        frm.ShowDialog()

        If frm.ProcessedClaimIds.Count = 0 Then
            ' No refresh follows on this path, so the captured restore position is cleared rather
            ' than left for some later refresh to apply.
            PendingRestoreSelectedClaimId = 0
            PendingRestoreFirstDisplayedRowIndex = -1
            frm.Dispose()
            Return
        End If

        ' This first pass marks every READY_TO_REBUILD event of the processed claims, whether or
        ' not it was selected. The loop below then stamps the selected events of those claims as
        ' REBUILT whatever their current status.
        CompleteReadyToRebillEventsForProcessedClaims(frm.ProcessedClaimIds)

        Dim processedEventClaimIds As New List(Of Integer)()
        For Each processedClaimId As Integer In frm.ProcessedClaimIds
            If Not processedEventClaimIds.Contains(processedClaimId) Then processedEventClaimIds.Add(processedClaimId)
            If selectedEventIdsByClaim.ContainsKey(processedClaimId) Then
                Dim eventIdList As String = JoinIntegerList(selectedEventIdsByClaim(processedClaimId))
                If eventIdList.Trim.Length > 0 Then
                    Main.DM.Execute("UPDATE CLAIMRESPONSEEVENTS SET RESOLUTIONSTATUS = 'REBUILT', REBUILTDATE = NOW() WHERE ID IN (" & eventIdList & ")")
                End If
            End If
        Next
        frm.Dispose()

        RefreshAfterCompletedAction()
    End Sub

    ''' <summary>
    ''' Takes an ArrayList of boxed values, so each entry is parsed from its ToString. Null,
    ''' non-numeric or non-positive entries and repeats are dropped before any write.
    ''' </summary>
    Private Sub CompleteReadyToRebillEventsForProcessedClaims(processedClaimIds As ArrayList)
        If processedClaimIds Is Nothing OrElse processedClaimIds.Count = 0 Then Return

        Dim processedClaims As New List(Of Integer)()
        For Each claimIdObj As Object In processedClaimIds
            Dim claimId As Integer
            If claimIdObj IsNot Nothing AndAlso Integer.TryParse(claimIdObj.ToString, claimId) AndAlso claimId > 0 AndAlso Not processedClaims.Contains(claimId) Then processedClaims.Add(claimId)
        Next

        Dim processedClaimList As String = JoinIntegerList(processedClaims)
        ' An empty list ends the call before the IN (...) clause could be built with nothing in
        ' it.
        If processedClaimList.Trim.Length = 0 Then Return

        For Each claimId As Integer In processedClaims
            ClaimRebillWorkflow.ClearClaimNeedsRebilled(claimId)
        Next

        ' An event matches either by its internal claim link or by a CLAIMID whose text casts to
        ' one of the processed ids; non-numeric CLAIMID text casts to 0, and 0 is never in the
        ' list.
        Main.DM.Execute(
            "UPDATE CLAIMRESPONSEEVENTS SET " &
            "RESOLUTIONSTATUS = 'REBUILT', " &
            "REBUILTDATE = NOW() " &
            "WHERE IFNULL(RESOLUTIONSTATUS,'') = 'READY_TO_REBUILD' " &
            "AND (IDCLAIMINTERNAL IN (" & processedClaimList & ") " &
            "OR CAST(IFNULL(CLAIMID,'0') AS UNSIGNED) IN (" & processedClaimList & "))")
    End Sub

    ''' <summary>
    ''' Copies only the columns the target table and the freshly loaded billing row share. Date
    ''' columns pass through GetSafeRebuildValue, and every other value is assigned unchanged.
    ''' </summary>
    Private Function AddClaimRowForRebuild(selectedRows As DataTable, claimId As Integer) As DataRow
        Dim sourceRow As DataRow = GetClaimBillingRowById(claimId)
        If sourceRow Is Nothing Then Return Nothing

        Dim selectedRow As DataRow = selectedRows.NewRow()
        For Each col As DataColumn In selectedRows.Columns
            If sourceRow.Table.Columns.Contains(col.ColumnName) Then
                selectedRow(col.ColumnName) = GetSafeRebuildValue(sourceRow(col.ColumnName), col)
            End If
        Next
        ' When the target table has a _SELECT column, each copied row is pre-marked with 1.
        If selectedRows.Columns.Contains("_SELECT") Then selectedRow("_SELECT") = 1
        selectedRows.Rows.Add(selectedRow)
        Return selectedRow
    End Function

    Private Function GetClaimBillingRowById(claimId As Integer) As DataRow
        ' When EnsureClaimRebillColumns reports failure, no query runs and the caller sees the
        ' same Nothing as for a missing claim.
        If Not ClaimRebillWorkflow.EnsureClaimRebillColumns() Then Return Nothing

        ' GROUP BY C.ID collapses the claim's TRANSACT lines into one row: SERVFROM is the
        ' earliest and SERVTO the latest T.SERVFROM among them. STATUS, OWNER, BILLTO, ALERTDAYS
        ' and the other trailing columns are fixed literals in the query, so any other value they
        ' end up with comes from the rule pass at the end of this function.
        Dim claimRows As DataView = Main.DM.GetData(
            "SELECT " & vbTab & "C.ID, " &
            vbTab & "C.IDPATIENT, " &
            vbTab & "C.DOS, " &
            vbTab & "C.PAID, " &
            vbTab & "C.STATSHOW, " &
            vbTab & "C.BALANCE, " &
            vbTab & "IFNULL(C.ISSECBILL,0) AS ISSECBILL, " &
            vbTab & "IFNULL(C.ISNOTBILL,0) AS ISNOTBILL, " &
            vbTab & "IF(NOT C.PAID AND NOT IFNULL(C.ISNOTBILL,0) AND IFNULL(C.BALANCE,0) > 0 AND IFNULL(C.IDINSURSEC,0) > 0 AND IFNULL(C.ISSECBILL,0) = 0 AND EXISTS (SELECT 1 FROM PAYNADJ PA_PRI WHERE PA_PRI.IDCLAIMS = C.ID AND PA_PRI.PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PA_PRI.PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & ") AND NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PA_SEC.PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & "), 1, 0) AS RCMDBREADYSECONDARY, " &
            vbTab & "C.RCMFOLLOWUPSNOOZEUNTIL, " &
            vbTab & "IFNULL(C.NEEDSREBILLED,0) AS NEEDSREBILLED, " &
            vbTab & "IFNULL(C.REBILLREASON,'') AS REBILLREASON, " &
            vbTab & "C.IDINSURPRI, " &
            vbTab & "C.IDINSURSEC, " &
            vbTab & "C.IDINSURTER, " &
            vbTab & "C.IDINSUR, " &
            vbTab & "C.IDINSURDET, " &
            vbTab & "C.ISUB04, " &
            vbTab & "C.IDFACILITY, " &
            vbTab & "C.IDRENDPROV, " &
            vbTab & "MIN(T.SERVFROM)AS SERVFROM, " &
            vbTab & "MAX(T.SERVFROM)AS SERVTO, " &
            vbTab & "P.CODE AS PHYSCODE, " &
            vbTab & "F.CODE AS FACILITYCODE, " &
            vbTab & "IFNULL(I. CODE, '') AS INSURCODE, " &
            vbTab & "IFNULL(TRIM(I. NAME), '') AS INSURNAME, " &
            vbTab & "IFNULL(TRIM(I.PHONE), '') AS INSURPHONE, " &
            vbTab & "IFNULL(IDET.IDINSUR, 0) AS IDETINSUR2, " &
            vbTab & "IFNULL(TRIM(UPPER(I.BILLTYPE)), '') AS INSURBILLTYPE, " &
            vbTab & "IFNULL(IPRI.IDMEDICARE, 0) AS PRI_IDCH, " &
            vbTab & "IFNULL(ISEC.IDMEDICARE, 0) AS SEC_IDCH, " &
            vbTab & "IFNULL(ITER.IDMEDICARE, 0) AS TER_IDCH, " &
            vbTab & "IFNULL(I.IDMEDICARE, 0) AS DET_IDCH, " &
            vbTab & "IFNULL(IPRI.IDINSTYPE, 0) AS PRI_IDINSTYPE, " &
            vbTab & "IFNULL(ISEC.IDINSTYPE, 0) AS SEC_IDINSTYPE, " &
            vbTab & "IFNULL(ITER.IDINSTYPE, 0) AS TER_IDINSTYPE, " &
            vbTab & "IFNULL(I.IDINSTYPE, 0) AS DET_IDINSTYPE, " &
            vbTab & "IFNULL(IPRI.NONPAYMENTALERTDAYS, 0) AS PRI_ALERTDAYS, " &
            vbTab & "IFNULL(ISEC.NONPAYMENTALERTDAYS, 0) AS SEC_ALERTDAYS, " &
            vbTab & "IFNULL(ITER.NONPAYMENTALERTDAYS, 0) AS TER_ALERTDAYS, " &
            vbTab & "IFNULL(IPRI.ID, 0) AS PRI_ALERTIDINSUR, " &
            vbTab & "IFNULL(ISEC.ID, 0) AS SEC_ALERTIDINSUR, " &
            vbTab & "IFNULL(ITER.ID, 0) AS TER_ALERTIDINSUR, " &
            vbTab & "TRIM(P1.PAN)AS PAN, " &
            vbTab & "TRIM(P1.LASTNAME)AS PATLASTNAME, " &
            vbTab & "TRIM(P1.FIRSTNAME)AS PATFIRSTNAME, " &
            vbTab & "IFNULL(CH.ID, 0)AS IDCH, " &
            vbTab & "'' AS STATUS, " &
            vbTab & "0 AS STATUSCODE, " &
            vbTab & "'' AS OWNER, " &
            vbTab & "-1 AS ISSTATEMENT, " &
            vbTab & "-1 AS ISPAPER, " &
            vbTab & "-1 AS ISELECT, " &
            vbTab & "-1 AS BILLTO, " &
            vbTab & "0 AS ISIGNORE, " &
            vbTab & "0 AS ISREPROCESS, " &
            vbTab & "'' AS BILLTYPE, " &
            vbTab & "0 AS IDINSURRESP, " &
            vbTab & "0 AS ALERTDAYS, " &
            vbTab & "0 AS SPENTDAYS, " &
            vbTab & "0 AS DAYSSINCELASTBILLED " &
            "FROM " & vbTab & "CLAIMS C " &
            "LEFT JOIN TRANSACT T ON T.IDCLAIMS = C.ID " &
            "LEFT JOIN PHYS P ON P.ID = C.IDRENDPROV " &
            "LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY " &
            "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
            "LEFT JOIN PATIENT2 P2 ON P2.ID = C.IDPATIENT " &
            "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
            "LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
            "LEFT JOIN INSURDETAILS IDETPRI ON IDETPRI.ID = C.IDINSURPRI " &
            "LEFT JOIN INSUR IPRI ON IPRI.ID = IDETPRI.IDINSUR " &
            "LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC " &
            "LEFT JOIN INSUR ISEC ON ISEC.ID = IDETSEC.IDINSUR " &
            "LEFT JOIN INSURDETAILS IDETTER ON IDETTER.ID = C.IDINSURTER " &
            "LEFT JOIN INSUR ITER ON ITER.ID = IDETTER.IDINSUR " &
            "LEFT JOIN MEDICARE CH ON CH.ID = I.IDMEDICARE " &
            "WHERE " & vbTab & "C.ID = " & claimId.ToString &
            " GROUP BY " & vbTab & "C.ID " &
            "ORDER BY " & vbTab & "PATLASTNAME", True)

        If claimRows Is Nothing OrElse claimRows.Count = 0 Then Return Nothing

        ' A null DOS is swapped for 1-Jan-1900 only while the rules run, then put back to DBNull,
        ' so the caller never sees the placeholder date.
        Dim needsDosDefaultFix As Boolean = claimRows.Table.Columns.Contains("DOS") AndAlso IsDBNull(claimRows(0)("DOS"))
        If needsDosDefaultFix Then claimRows(0)("DOS") = New Date(1900, 1, 1)
        ApplyBillingRulesToReloadedClaims(claimRows)
        If needsDosDefaultFix Then claimRows(0)("DOS") = DBNull.Value

        Return claimRows(0).Row
    End Function

    ''' <summary>
    ''' Swaps in claimRows for the form's dv and saves IsLoaded, so that Learn(False) processes just
    ''' this claim. The Finally restores both even when Learn throws, leaving the form's own data
    ''' untouched.
    ''' </summary>
    Private Sub ApplyBillingRulesToReloadedClaims(claimRows As DataView)
        Dim previousDv As DataView = dv
        Dim previousLoaded As Boolean = IsLoaded
        Try
            dv = claimRows
            Learn(False)
        Finally
            dv = previousDv
            IsLoaded = previousLoaded
        End Try
    End Sub

    ''' <summary>
    ''' For Date columns the value is re-parsed from its string form with the current culture; null
    ''' or unparsable text becomes DBNull. Values in other column types are returned as is.
    ''' </summary>
    Private Function GetSafeRebuildValue(value As Object, col As DataColumn) As Object
        If col.DataType Is GetType(Date) Then
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            Dim parsedDate As Date
            If Date.TryParse(value.ToString, parsedDate) Then Return parsedDate
            Return DBNull.Value
        End If
        Return value
    End Function

    Private Function GetSelectedResponseEventIdList(matchedOnly As Boolean) As String
        Dim eventIds As New List(Of Integer)()

        For Each selectedDgvRow As DataGridViewRow In GridClaims.SelectedRows
            Dim row As DataRowView = TryCast(selectedDgvRow.DataBoundItem, DataRowView)
            ' Both callers in this file pass False, so this filter does not apply to them.
            If matchedOnly AndAlso Not IsClaimResponseMatched(row) Then Continue For

            Dim eventId As Integer = GetClaimResponseEventId(row)
            If eventId > 0 AndAlso Not eventIds.Contains(eventId) Then eventIds.Add(eventId)
        Next

        ' Returns "" when no event id is found, and callers check for that before building an IN
        ' (...) clause.
        Return JoinIntegerList(eventIds)
    End Function

    ''' <summary>
    ''' No de-duplication happens here, so callers pass lists they have already de-duplicated.
    ''' Example: {12, 7} gives "12,7", and an empty list gives "".
    ''' </summary>
    Private Function JoinIntegerList(values As List(Of Integer)) As String
        Dim result As String = ""
        For Each value As Integer In values
            If result.Length > 0 Then result &= ","
            result &= value.ToString
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns 0 for a Nothing row, a missing EVENTID column, a null value or text that isn't an
    ''' integer; callers treat 0 as "no event".
    ''' </summary>
    Private Function GetClaimResponseEventId(row As DataRowView) As Integer
        Dim result As Integer = 0
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("EVENTID") AndAlso Not IsDBNull(row("EVENTID")) Then
            Integer.TryParse(row("EVENTID").ToString, result)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the matched claim id for a response row.
    ''' When the row has a REBUILDCLAIMID column, that claim is returned only when
    ''' the row is rebuildable and either the current queue is REBUILD or the
    ''' patient matches the internal claim.
    ''' Otherwise MATCHEDCLAIMID, then CLAIMID, are checked against the patient,
    ''' with a fallback search as the last step.
    ''' </summary>
    Private Function GetClaimResponseMatchedClaimId(row As DataRowView) As Integer
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("REBUILDCLAIMID") Then
            Dim claimId As Integer = 0
            If Not IsDBNull(row("REBUILDCLAIMID")) Then Integer.TryParse(row("REBUILDCLAIMID").ToString, claimId)

            Dim isRebuildable As Boolean = claimId > 0
            If row.Row.Table.Columns.Contains("ISREBUILDABLE") AndAlso Not IsDBNull(row("ISREBUILDABLE")) Then
                ' When present and non-null, ISREBUILDABLE overrides the default, so a positive
                ' REBUILDCLAIMID is still rejected unless ISREBUILDABLE is exactly 1.
                isRebuildable = CInt(row("ISREBUILDABLE")) = 1
            End If

            ' Example: REBUILDCLAIMID 55 with ISREBUILDABLE 1 returns 55 in the REBUILD queue
            ' without a patient check; in any other queue it returns 55 only if the patient
            ' matches, otherwise 0.
            If isRebuildable AndAlso CurrentQueueKey = "REBUILD" Then Return claimId
            If isRebuildable AndAlso ClaimResponsePatientMatchesInternalClaim(row) Then Return claimId
            ' Tables with a REBUILDCLAIMID column never reach the MATCHEDCLAIMID, CLAIMID or
            ' fallback steps.
            Return 0
        End If

        Dim fallbackClaimId As Integer = 0
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("MATCHEDCLAIMID") AndAlso Not IsDBNull(row("MATCHEDCLAIMID")) Then Integer.TryParse(row("MATCHEDCLAIMID").ToString, fallbackClaimId)
        If fallbackClaimId > 0 AndAlso ClaimResponseClaimIdMatches(row, fallbackClaimId) Then Return fallbackClaimId

        Dim directClaimId As Integer = 0
        If Integer.TryParse(ClaimField(row, "CLAIMID"), directClaimId) AndAlso directClaimId > 0 AndAlso ClaimResponseClaimIdMatches(row, directClaimId) Then Return directClaimId

        Return FindClaimResponseFallbackClaimId(row)
    End Function

    ''' <summary>
    ''' False when the row is Nothing, the id is not positive or no claim has that id. Otherwise the
    ''' claim is loaded with its patient's names, and the decision is left to
    ''' ClaimResponsePatientMatchesClaimRow.
    ''' </summary>
    Private Function ClaimResponseClaimIdMatches(row As DataRowView, claimId As Integer) As Boolean
        If row Is Nothing OrElse claimId <= 0 Then Return False

        Dim claimRow As DataRow = Main.DM.GetDataRow(
            "SELECT C.ID, C.IDPATIENT, P.LASTNAME, P.FIRSTNAME " &
            "FROM CLAIMS C LEFT JOIN PATIENT1 P ON P.ID = C.IDPATIENT " &
            "WHERE C.ID = " & claimId.ToString)
        If claimRow Is Nothing Then Return False

        Return ClaimResponsePatientMatchesClaimRow(row, claimRow)
    End Function

#End Region

End Class
