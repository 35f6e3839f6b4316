' Handles navigation and bulk work for the claims grid of the revenue-cycle form: leaving
' follow-up cleanup mode, snoozing follow-up claims, stepping through and reselecting claim rows,
' saving and restoring a work position per queue, and routing the action-bar buttons to
' queue-specific handlers. The selection helpers skip patient group rows, set the current cell to
' the first visible column, and then call UpdateSelectedClaimContext so the rest of the form
' follows the chosen claim. SaveQueueWorkPosition stores a QueueWorkPosition in QueueLastPosition
' under CurrentQueueKey, and ContinueFromSavedPosition later reads it, trying the claim ID first
' and then the row index. Secondary billing rechecks each selected claim against the database,
' builds a cloned table of rebuild rows and hands it to FrRevenueCycleBill, showing a marquee
' progress bar for multi-claim runs.
Imports RalmeVio.ClaimLogic
Imports System.Data.DataRowExtensions
Imports System.Linq
Imports System.Math
Imports Telerik.Reporting
Imports ClosedXML.Excel

Partial Public Class FrRevenueCycle
    Inherits RalmeVio.bsFormRf

    ''' <summary>
    ''' Leaves follow-up cleanup mode and rebuilds the grid while layout and repaint are suspended;
    ''' the Finally block resumes layout in reverse order and re-enables redraw even if binding or
    ''' layout throws, so the form is not left frozen.
    ''' </summary>
    Private Sub BtFollowUpExitCleanup_Click(sender As Object, e As EventArgs)
        SetRcmTransitionRedraw(False)
        Try
            Me.SuspendLayout()
            PnlRcmRoot?.SuspendLayout()
            PnlGridBand?.SuspendLayout()
            IsFollowUpCleanupMode = False
            ApplyPreferredActionCenterLayout()
            PnlFollowUpCleanupOptions.Visible = False
            UpdateFollowUpCleanupBanner()
            BindGroupedClaimView()
            LayoutRcmShell()
        Finally
            PnlGridBand?.ResumeLayout(False)
            PnlRcmRoot?.ResumeLayout(False)
            Me.ResumeLayout(False)
            SetRcmTransitionRedraw(True)
        End Try
    End Sub

    ''' <summary>
    ''' Sends message 11 to the root panel and the claims grid with 1 when enabled and 0 otherwise,
    ''' skipping controls whose handles are not created yet. When enabling, both controls and their
    ''' children are invalidated and Update paints them at once, so changes made while suspended
    ''' appear in one pass.
    ''' </summary>
    Private Sub SetRcmTransitionRedraw(enabled As Boolean)
        Dim redrawValue As Integer = If(enabled, 1, 0)
        If PnlRcmRoot IsNot Nothing AndAlso PnlRcmRoot.IsHandleCreated Then
            W32.SendMessage(PnlRcmRoot.Handle, 11, redrawValue, IntPtr.Zero)
        End If
        If GridClaims IsNot Nothing AndAlso GridClaims.IsHandleCreated Then
            W32.SendMessage(GridClaims.Handle, 11, redrawValue, IntPtr.Zero)
        End If
        If enabled Then
            PnlRcmRoot?.Invalidate(True)
            GridClaims?.Invalidate(True)
            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Range buttons carry their filter value in Tag; a sender that is not a Control or has no Tag
    ''' leaves the filter and queue untouched.
    ''' </summary>
    Private Sub BtFollowUpRangeView_Click(sender As Object, e As EventArgs)
        Dim ctl As Control = TryCast(sender, Control)
        If ctl Is Nothing OrElse ctl.Tag Is Nothing Then Exit Sub

        FollowUpRangeFilter = ctl.Tag.ToString()
        SelectQueue("FOLLOWUP")
    End Sub

    ''' <summary>
    ''' Snoozes follow-up claims by writing a future date into RCMFOLLOWUPSNOOZEUNTIL. Targets come
    ''' in priority order: rows ticked in ISELECT when bulk mode is on, then the grid's selected
    ''' rows, and only when neither yields anything and bulk mode is off, every row in the bound
    ''' view.
    ''' </summary>
    Private Sub BtFollowUpApplySnooze_Click(sender As Object, e As EventArgs)
        ' Switches to the follow-up queue first so the grid's data source read below is the
        ' follow-up view.
        If CurrentQueueKey <> "FOLLOWUP" Then SelectQueue("FOLLOWUP")

        Dim bindingView As DataView = TryCast(GridClaims.DataSource, DataView)
        If bindingView Is Nothing OrElse bindingView.Count = 0 Then Exit Sub

        Dim snoozeDays As Integer = GetSelectedSnoozeDays()
        ' A zero or negative day count, such as a parsed "0", ends the action silently.
        If snoozeDays <= 0 Then Exit Sub

        ' For example, 30 days chosen on January 1 gives January 31.
        Dim snoozeUntil As Date = Today.AddDays(snoozeDays)
        Dim claimIds As New List(Of String)()
        Dim totalBalance As Decimal = 0
        Dim targetRows As New List(Of DataRowView)()

        ' A DBNull ISELECT counts as unticked.
        If IsBulkModeActive Then
            For i As Integer = 0 To bindingView.Count - 1
                If bindingView.Table.Columns.Contains("ISELECT") AndAlso Not IsDBNull(bindingView(i)("ISELECT")) AndAlso CInt(bindingView(i)("ISELECT")) = 1 Then
                    targetRows.Add(bindingView(i))
                End If
            Next
        End If

        ' Falls back to the grid's highlighted rows when no ticked row was found, in bulk mode as
        ' well.
        If targetRows.Count = 0 AndAlso GridClaims.SelectedRows IsNot Nothing AndAlso GridClaims.SelectedRows.Count > 0 Then
            For Each gridRow As DataGridViewRow In GridClaims.SelectedRows
                Dim rowView As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
                If rowView IsNot Nothing Then targetRows.Add(rowView)
            Next
        End If

        ' Bulk mode never falls through to the whole-view branch; it needs an explicit selection.
        If IsBulkModeActive AndAlso targetRows.Count = 0 Then
            MsgBox("Select one or more claims in Bulk Mode before applying snooze.", MsgBoxStyle.Information, "Snooze")
            Exit Sub
        End If

        If targetRows.Count > 0 Then
            For Each rowView As DataRowView In targetRows
                If rowView.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(rowView("ID")) Then
                    Dim claimId As Integer = CInt(rowView("ID"))
                    Dim claimIdText As String = claimId.ToString()

                    ' IDs are kept as text so they can be joined into the SQL IN list; the
                    ' Contains check stops a claim listed twice from counting its balance twice.
                    If Not claimIds.Contains(claimIdText) Then
                        claimIds.Add(claimIdText)
                        If rowView.Row.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(rowView("BALANCE")) Then
                            totalBalance += CDec(rowView("BALANCE"))
                        End If
                    End If
                End If
            Next
        Else
            ' Outside bulk mode with no selected rows, every claim in the current view is snoozed.
            For i As Integer = 0 To bindingView.Count - 1
                If bindingView.Table.Columns.Contains("ID") AndAlso Not IsDBNull(bindingView(i)("ID")) AndAlso Not claimIds.Contains(CInt(bindingView(i)("ID")).ToString()) Then
                    claimIds.Add(CInt(bindingView(i)("ID")).ToString())
                    If bindingView.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(bindingView(i)("BALANCE")) Then
                        totalBalance += CDec(bindingView(i)("BALANCE"))
                    End If
                End If
            Next
        End If

        ' Nothing is sent to the database when no row had a usable ID.
        If claimIds.Count = 0 Then Exit Sub

        ' The prompt shows the count, the summed balance in local currency format and the day
        ' span, for example 3 claims, $450.00, 30 days.
        Dim response As MsgBoxResult = MsgBox(
            "You are about to snooze:" & vbCrLf & vbCrLf &
            "- " & claimIds.Count.ToString() & " claims" & vbCrLf &
            "- " & totalBalance.ToString("c") & " total balance" & vbCrLf &
            "- for " & snoozeDays.ToString() & " days",
            MsgBoxStyle.OkCancel Or MsgBoxStyle.Question,
            "Confirm Snooze")
        If response <> MsgBoxResult.Ok Then Exit Sub

        ' The date is written as yyyy-MM-dd and the IDs, already passed through CInt, form a list
        ' such as IN (12,15,40).
        Dim sql As String =
            "UPDATE CLAIMS SET RCMFOLLOWUPSNOOZEUNTIL = '" & snoozeUntil.ToString("yyyy-MM-dd") & "' " &
            "WHERE ID IN (" & Join(claimIds.ToArray(), ",") & ")"

        ' On failure the cached rows are left unchanged so the grid still matches the database.
        If Not Main.DM.Execute(sql) Then
            If LbStatus IsNot Nothing Then
                LbStatus.Text = "Snooze was not applied."
            End If
            Exit Sub
        End If

        ' Mirrors the update into the cached table and clears RCMFOLLOWUPTYPE, so the local rows
        ' reflect the snooze before ApplyFilter re-filters them without a database reload.
        If dv IsNot Nothing AndAlso dv.Table IsNot Nothing Then
            For Each sourceRow As DataRow In dv.Table.Rows
                If sourceRow.Table.Columns.Contains("ID") AndAlso Not IsDBNull(sourceRow("ID")) AndAlso claimIds.Contains(CInt(sourceRow("ID")).ToString()) Then
                    If sourceRow.Table.Columns.Contains("RCMFOLLOWUPSNOOZEUNTIL") Then sourceRow("RCMFOLLOWUPSNOOZEUNTIL") = snoozeUntil
                    If sourceRow.Table.Columns.Contains("RCMFOLLOWUPTYPE") Then sourceRow("RCMFOLLOWUPTYPE") = ""
                End If
            Next
        End If

        ' The range filter is cleared so the re-filtered view is not limited to the range chosen
        ' earlier.
        FollowUpRangeFilter = ""
        ApplyFilter()
        ' The amount counter adds the absolute balance, so credit balances still increase the
        ' amount moved.
        SessionClaimsCleared += claimIds.Count
        SessionAmountMoved += Abs(totalBalance)
        UpdateRcmProgressLine()
        LbStatus.Text = claimIds.Count.ToString() & " follow-up claims snoozed until " & snoozeUntil.ToString("MM/dd/yyyy")
    End Sub

    ''' <summary>
    ''' Reads combo text such as "60 days", removes the word and parses 60; a missing combo, no
    ''' selection or unparseable text falls back to 30.
    ''' </summary>
    Private Function GetSelectedSnoozeDays() As Integer
        If CmFollowUpSnoozeDays Is Nothing OrElse CmFollowUpSnoozeDays.SelectedItem Is Nothing Then Return 30

        Dim selection As String = CmFollowUpSnoozeDays.SelectedItem.ToString().Replace("days", "").Trim()
        Dim days As Integer = 0
        If Integer.TryParse(selection, days) Then Return days
        Return 30
    End Function

    Private Sub BtPrevClaim_Click(sender As Object, e As EventArgs)
        MoveGridSelection(-1)
    End Sub

    Private Sub BtNextClaim_Click(sender As Object, e As EventArgs)
        MoveGridSelection(1)
    End Sub

    ''' <summary>
    ''' Moves the current row by offset and clamps it to the grid, so Prev on the first row or Next
    ''' on the last stays put; with no current row the start is 0, so Next lands on row 1. Unlike
    ''' the visible-claim helpers, this does not skip patient group rows.
    ''' </summary>
    Private Sub MoveGridSelection(offset As Integer)
        If GridClaims.Rows.Count = 0 Then Return

        Dim targetIndex As Integer = 0
        If GridClaims.CurrentRow IsNot Nothing Then targetIndex = GridClaims.CurrentRow.Index
        targetIndex += offset

        If targetIndex < 0 Then targetIndex = 0
        If targetIndex > GridClaims.Rows.Count - 1 Then targetIndex = GridClaims.Rows.Count - 1

        GridClaims.ClearSelection()
        GridClaims.Rows(targetIndex).Selected = True
        SetCurrentCellToFirstVisibleColumn(GridClaims.Rows(targetIndex))
        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' Setting CurrentCell makes the row current, so navigation based on CurrentRow starts from it;
    ''' the visibility checks matter because the grid throws when a hidden cell is made current.
    ''' </summary>
    Private Sub SetCurrentCellToFirstVisibleColumn(row As DataGridViewRow)
        If row Is Nothing OrElse row.DataGridView Is Nothing OrElse Not row.Visible Then Return

        Dim firstVisibleColumn As Integer = GetFirstVisibleGridColumnIndex()
        If firstVisibleColumn >= 0 AndAlso firstVisibleColumn < GridClaims.Columns.Count AndAlso GridClaims.Columns(firstVisibleColumn).Visible Then
            GridClaims.CurrentCell = row.Cells(firstVisibleColumn)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first bound row that is a claim rather than a patient group header; returns
    ''' False when the grid is missing or holds only group rows.
    ''' </summary>
    Private Function SelectFirstVisibleClaimRow() As Boolean
        If GridClaims Is Nothing Then Return False

        For Each row As DataGridViewRow In GridClaims.Rows
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) Then
                GridClaims.ClearSelection()
                row.Selected = True
                SetCurrentCellToFirstVisibleColumn(row)
                UpdateSelectedClaimContext()
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Scans forward from the row after the current one, or from row 0 when none is current, for
    ''' the next claim row; with wrap set, reaching the end restarts from the top, which may
    ''' reselect the same row when it is the only claim.
    ''' </summary>
    Private Function SelectNextVisibleClaimRow(wrap As Boolean) As Boolean
        If GridClaims Is Nothing OrElse GridClaims.Rows.Count = 0 Then Return False

        Dim startIndex As Integer = If(GridClaims.CurrentRow Is Nothing, -1, GridClaims.CurrentRow.Index)
        For i As Integer = startIndex + 1 To GridClaims.Rows.Count - 1
            Dim rowView As DataRowView = TryCast(GridClaims.Rows(i).DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) Then
                GridClaims.ClearSelection()
                GridClaims.Rows(i).Selected = True
                SetCurrentCellToFirstVisibleColumn(GridClaims.Rows(i))
                UpdateSelectedClaimContext()
                Return True
            End If
        Next

        If wrap Then Return SelectFirstVisibleClaimRow()
        Return False
    End Function

    ''' <summary>
    ''' Only these six queues keep a saved work position; in every other queue the continue feature
    ''' stays inactive.
    ''' </summary>
    Private Function IsTrackableQueue() As Boolean
        Select Case CurrentQueueKey
            Case "FOLLOWUP", "REBUILD", "SECONDARY", "RECENT", "SECWATCH", "ACTIONTASKS"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Records where the user was, keyed by CurrentQueueKey so each queue keeps one position and a
    ''' later save replaces it. Non-positive claim IDs are ignored. The row index is kept as a
    ''' fallback for when the claim has left the queue.
    ''' </summary>
    Private Sub SaveQueueWorkPosition(idClaim As Integer, idPatient As Integer)
        If Not IsTrackableQueue() OrElse idClaim <= 0 Then Return

        Dim hintRowIndex As Integer = 0
        ' With no current row the hint is 0, which later resolves to the first claim row.
        If GridClaims IsNot Nothing AndAlso GridClaims.CurrentRow IsNot Nothing Then hintRowIndex = GridClaims.CurrentRow.Index

        Dim position As New QueueWorkPosition()
        position.ClaimId = idClaim
        position.PatientId = idPatient
        position.SortField = CurrentGridSortField
        position.SortAscending = CurrentGridSortAscending
        position.RowIndex = hintRowIndex

        QueueLastPosition(CurrentQueueKey) = position
        UpdateContinueButton()
    End Sub

    ''' <summary>
    ''' Recolors the continue button to show whether the current queue has a saved position, and
    ''' stores a Color for the chosen state in its Tag as well; Invalidate makes the new colors
    ''' paint. Does nothing while the button is hidden.
    ''' </summary>
    Private Sub UpdateContinueButton()
        If BtActionContinue Is Nothing OrElse Not BtActionContinue.Visible Then Return

        Dim hasSavedPosition As Boolean = IsTrackableQueue() AndAlso QueueLastPosition.ContainsKey(CurrentQueueKey)
        BtActionContinue.BackColor = If(hasSavedPosition, Color.FromArgb(255, 250, 235), Color.FromArgb(245, 246, 248))
        BtActionContinue.ForeColor = If(hasSavedPosition, Color.FromArgb(217, 119, 6), Color.FromArgb(180, 188, 200))
        BtActionContinue.Tag = If(hasSavedPosition, Color.FromArgb(245, 158, 11), Color.FromArgb(218, 222, 228))
        BtActionContinue.Invalidate()
    End Sub

    ''' <summary>
    ''' With no saved position it starts at the first claim row; otherwise it tries the saved claim
    ''' ID, then the claim row at or after the saved row index. The message appears only when no
    ''' claim row can be selected.
    ''' </summary>
    Private Sub ContinueFromSavedPosition()
        If Not QueueLastPosition.ContainsKey(CurrentQueueKey) Then
            If Not SelectFirstVisibleClaimRow() Then
                MessageBox.Show("Nothing left in this queue.",
                                "Continue Working",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            End If
            Return
        End If

        Dim position As QueueWorkPosition = QueueLastPosition(CurrentQueueKey)

        If SelectClaimById(position.ClaimId) Then Return
        If SelectNearestClaimByRowHint(position.RowIndex) Then Return

        MessageBox.Show("Nothing left in this queue.",
                        "Continue Working",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Selects a claim by ID, expanding its patient group first when needed. The first pass
    ''' searches the full view dv, since a claim inside a collapsed group has no grid row; adding
    ''' its group key to ExpandedPatientKeys and rebinding makes the row appear. The action-task and
    ''' secondary-watch queues skip this pass.
    ''' </summary>
    Private Function SelectClaimById(idClaim As Integer) As Boolean
        If GridClaims Is Nothing OrElse idClaim <= 0 Then Return False

        If Not IsActionTasksQueue() AndAlso Not IsSecondaryWatchQueue() AndAlso dv IsNot Nothing Then
            Dim dirty As Boolean = False
            For i As Integer = 0 To dv.Count - 1
                Dim rowClaimId As Integer = 0
                Try
                    ' Rows whose ID cannot be converted are skipped rather than ending the search.
                    rowClaimId = CType(dv(i)("ID"), Integer)
                Catch
                    Continue For
                End Try
                If rowClaimId = idClaim Then
                    Dim patientKey As String = ""
                    ' A missing or empty group key leaves nothing to expand.
                    Try : patientKey = dv(i)("RCMPATIENTGROUPKEY").ToString().Trim() : Catch : End Try
                    If patientKey.Length > 0 AndAlso Not ExpandedPatientKeys.Contains(patientKey) Then
                        ExpandedPatientKeys.Add(patientKey)
                        dirty = True
                    End If
                    Exit For
                End If
            Next
            ' Rebinds once, and only when a new key was added.
            If dirty Then BindGroupedClaimView()
        End If

        For Each row As DataGridViewRow In GridClaims.Rows
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            If rowView Is Nothing OrElse IsPatientGroupRow(rowView) Then Continue For

            Dim rowClaimId As Integer = 0
            Try
                rowClaimId = CInt(ClaimField(rowView, "ID"))
            Catch
                Continue For
            End Try

            If rowClaimId = idClaim Then
                GridClaims.ClearSelection()
                row.Selected = True
                SetCurrentCellToFirstVisibleColumn(row)
                ' Scrolls so two rows above the target stay in view, for example row 10 puts row 8
                ' at the top; any error from setting the scroll position is ignored.
                Try : GridClaims.FirstDisplayedScrollingRowIndex = Math.Max(0, row.Index - 2) : Catch : End Try
                UpdateSelectedClaimContext()
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Picks the first claim row whose index is at or past the saved index, so when the saved claim
    ''' has left the queue the user lands on what took its place; past the last claim, the last
    ''' claim row is used. For example, claim rows 2, 5 and 9 with hint 6 select row 9, and hint 12
    ''' also selects row 9.
    ''' </summary>
    Private Function SelectNearestClaimByRowHint(hintRowIndex As Integer) As Boolean
        If GridClaims Is Nothing Then Return False

        Dim claimRows As New List(Of DataGridViewRow)()
        For Each row As DataGridViewRow In GridClaims.Rows
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) Then claimRows.Add(row)
        Next

        If claimRows.Count = 0 Then Return False

        Dim target As DataGridViewRow = Nothing
        For Each row As DataGridViewRow In claimRows
            If row.Index >= hintRowIndex Then
                target = row
                Exit For
            End If
        Next
        If target Is Nothing Then target = claimRows(claimRows.Count - 1)

        GridClaims.ClearSelection()
        target.Selected = True
        SetCurrentCellToFirstVisibleColumn(target)
        Try : GridClaims.FirstDisplayedScrollingRowIndex = Math.Max(0, target.Index - 2) : Catch : End Try
        UpdateSelectedClaimContext()
        Return True
    End Function

    ''' <summary>
    ''' Returns 0 when no column is visible; the caller checks Visible again before using the index.
    ''' </summary>
    Private Function GetFirstVisibleGridColumnIndex() As Integer
        For Each column As DataGridViewColumn In GridClaims.Columns
            If column.Visible Then Return column.Index
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Opens the claim only when exactly one row is selected; zero or several selected rows do
    ''' nothing.
    ''' </summary>
    Private Sub BtActionPrimary_Click(sender As Object, e As EventArgs)
        If GridClaims.SelectedRows.Count = 1 Then BtOpenClaim_Click(sender, e)
    End Sub

    Private Sub BtActionFollowUp_Click(sender As Object, e As EventArgs)
        ' Shows the prompt whenever GetSelectedClaimView yields no row.
        Dim rowView As DataRowView = GetSelectedClaimView()
        If rowView Is Nothing Then
            MsgBox("Select one claim before opening the Follow-Up Call Helper.", MsgBoxStyle.Information, "Follow Up")
            Return
        End If

        ShowFollowUpCallHelper(rowView)
    End Sub

    ''' <summary>
    ''' In the follow-up queue with several rows selected this runs a bulk adjustment, defaulting
    ''' the pay type to the admin cleanup type when none is chosen; if the type is still not
    ''' positive, nothing happens. A single selection opens pay-and-adjust instead.
    ''' </summary>
    Private Sub BtActionPayAdj_Click(sender As Object, e As EventArgs)
        If CurrentQueueKey = "FOLLOWUP" AndAlso GridClaims.SelectedRows.Count > 1 Then
            If CmType.Value <= 0 Then CmType.Value = GetAdminCleanupPayTypeId()
            If CmType.Value > 0 Then BtAdjust_Click(sender, e)
        ElseIf GridClaims.SelectedRows.Count = 1 Then
            BtPaynAdj_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The same button does different work per queue: in DENIALS it marks responses ready to
    ''' rebuild, in REBUILD it removes them from the rebuild queue, and elsewhere it opens the
    ''' patient for a single selection.
    ''' </summary>
    Private Sub BtActionPatient_Click(sender As Object, e As EventArgs)
        If CurrentQueueKey = "DENIALS" Then
            MarkSelectedResponsesReadyToRebuild()
        ElseIf CurrentQueueKey = "REBUILD" Then
            RemoveSelectedResponsesFromRebuildQueue()
        ElseIf GridClaims.SelectedRows.Count = 1 Then
            BtPatient_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Routes rebilling by queue: the two response queues rebuild in bulk, the secondary queue
    ''' bills secondary, bulk mode in other non-response queues marks cleanup claims ready to
    ''' rebill, and everything else goes to the normal bill handler.
    ''' </summary>
    Private Sub BtActionRebill_Click(sender As Object, e As EventArgs)
        If GridClaims.SelectedRows.Count = 0 Then Return

        If CurrentQueueKey = "REBUILD" OrElse CurrentQueueKey = "DENIALS" Then
            BulkRebuildSelectedResponses()
        ElseIf CurrentQueueKey = "SECONDARY" Then
            BulkBillSelectedReadyForSecondary(sender, e)
        ElseIf IsBulkModeActive AndAlso CurrentQueueKey <> "REBUILD" AndAlso Not IsClaimResponseQueue() Then
            MarkSelectedCleanupClaimsReadyToRebill()
        Else
            BtBill_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Builds rebuild rows billed to secondary for the selected claims that pass
    ''' GetReadyForSecondarySafetySkipReason, and shows the billing form for them. The table is a
    ''' schema-only clone of dv filled through AddClaimRowForRebuild; skipped claims are listed by
    ''' patient name with a reason.
    ''' </summary>
    Private Sub BulkBillSelectedReadyForSecondary(sender As Object, e As EventArgs)
        Dim selectedCount As Integer = GridClaims.SelectedRows.Count
        Dim rebuildTable As DataTable = dv.ToTable().Clone()
        Dim skipReasons As New List(Of String)()

        Try
            ' Progress is shown only for multi-claim runs; the Finally restores the progress bar
            ' and cursor even if a row throws.
            If selectedCount > 1 Then BeginBulkProgress("Preparing " & selectedCount.ToString() & " claims for secondary billing...")
            Dim index As Integer = 0

            For Each row As DataGridViewRow In GridClaims.SelectedRows
                index += 1
                If selectedCount > 1 Then UpdateBulkProgress("Preparing claim " & index.ToString() & " of " & selectedCount.ToString() & "...")

                Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
                If rowView Is Nothing Then
                    skipReasons.Add("Unknown row: claim data was not available")
                    Continue For
                End If

                Dim idclaim As Integer = CInt(rowView("ID"))
                ' Each claim is rechecked against the database, since the grid's data may be
                ' stale.
                Dim skipReason As String = GetReadyForSecondarySafetySkipReason(idclaim)
                If skipReason.Trim().Length > 0 Then
                    skipReasons.Add(GetPatientDisplayName(rowView) & ": " & skipReason)
                    Continue For
                End If

                Dim rebuildRow As DataRow = AddClaimRowForRebuild(rebuildTable, idclaim)
                If rebuildRow Is Nothing Then
                    skipReasons.Add(GetPatientDisplayName(rowView) & ": claim no longer exists")
                    Continue For
                End If
                PrepareReadyForSecondaryBillingRow(rebuildRow)
            Next
        Finally
            If selectedCount > 1 Then EndBulkProgress("Ready")
        End Try

        If rebuildTable.Rows.Count > 0 Then
            ' After the dialog closes, the summary counts its ProcessedClaimIds, and the grid
            ' refreshes only when something was billed.
            Using frBill As New FrRevenueCycleBill(rebuildTable.DefaultView, ChRecordTransaction.Checked)
                frBill.ShowDialog()
                ShowReadyForSecondaryBillingSummary(selectedCount, frBill.ProcessedClaimIds.Count, skipReasons)
                If frBill.ProcessedClaimIds.Count > 0 Then
                    RefreshAfterCompletedAction()
                End If
            End Using
        Else
            ShowReadyForSecondaryBillingSummary(selectedCount, 0, skipReasons)
            ' With nothing billable, a refresh still runs when claims were skipped, so the grid is
            ' reloaded after the recheck.
            If skipReasons.Count > 0 Then
                RefreshAfterCompletedAction()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when the claim may go to secondary, otherwise the first failing
    ''' reason. The LEFT JOIN gives SECINSUREXISTS 0 when IDINSURSEC points to a missing
    ''' INSURDETAILS row, and IFNULL turns null values into 0, so a claim with IDINSURSEC 7 but no
    ''' detail row 7 is rejected, as is a balance of 0.00 or less.
    ''' </summary>
    Private Function GetReadyForSecondarySafetySkipReason(idClaim As Integer) As String
        Dim status As DataRow = Main.DM.GetDataRow(
            "SELECT C.ID, IFNULL(C.IDINSURSEC,0) AS IDINSURSEC, " &
            "IFNULL(IDETSEC.ID,0) AS SECINSUREXISTS, " &
            "IFNULL(C.BALANCE,0) AS BALANCE " &
            "FROM CLAIMS C " &
            "LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC " &
            "WHERE C.ID = " & idClaim.ToString())

        If status Is Nothing Then Return "claim no longer exists"
        If CInt(status("IDINSURSEC")) <= 0 OrElse CInt(status("SECINSUREXISTS")) <= 0 Then Return "secondary insurance no longer exists"
        If CDec(status("BALANCE")) <= 0 Then Return "balance is zero"

        Return ""
    End Function

    ''' <summary>
    ''' Sets the row up for a secondary reprocess: not ignored, not a statement, billed to the
    ''' secondary payer, with IDCH copied from SEC_IDCH. A positive IDCH makes it a selected
    ''' electronic claim; zero or less makes it an unselected paper claim.
    ''' </summary>
    Private Sub PrepareReadyForSecondaryBillingRow(row As DataRow)
        row("ISIGNORE") = 0
        row("ISSTATEMENT") = 0
        row("BILLTO") = Main.SECONDARY
        row("ISREPROCESS") = 1
        row("IDCH") = row("SEC_IDCH")

        If CInt(row("IDCH")) > 0 Then
            row("ISELECT") = 1
            row("ISPAPER") = 0
            row("BILLTYPE") = "Electronic"
        Else
            row("ISELECT") = 0
            row("ISPAPER") = 1
            row("BILLTYPE") = "Paper"
        End If
    End Sub

    ''' <summary>
    ''' Lists the counts and up to 20 skip reasons, summarizing the rest; for example, 25 skips show
    ''' 20 lines and "... and 5 more."
    ''' </summary>
    Private Sub ShowReadyForSecondaryBillingSummary(selectedCount As Integer,
                                                   processedCount As Integer,
                                                   skipReasons As List(Of String))
        Dim skippedCount As Integer = skipReasons.Count
        Dim message As String =
            "Ready for Secondary billing complete." & vbCrLf & vbCrLf &
            "Selected: " & selectedCount.ToString() & vbCrLf &
            "Processed: " & processedCount.ToString() & vbCrLf &
            "Skipped: " & skippedCount.ToString()

        If skippedCount > 0 Then
            Dim previewReasons As New List(Of String)()
            Dim previewLimit As Integer = Math.Min(skippedCount, 20)
            For i As Integer = 0 To previewLimit - 1
                previewReasons.Add(skipReasons(i))
            Next

            message &= vbCrLf & vbCrLf & "Skip reasons:" & vbCrLf & String.Join(vbCrLf, previewReasons.ToArray())
            If skippedCount > previewLimit Then
                message &= vbCrLf & "... and " & (skippedCount - previewLimit).ToString() & " more."
            End If
        End If

        MsgBox(message, MsgBoxStyle.Information, "Ready for Secondary")
    End Sub

    ''' <summary>
    ''' Switches the status bar to a moving marquee and a wait cursor; Refresh plus DoEvents let the
    ''' text and animation paint during a loop on the UI thread, though DoEvents also lets queued
    ''' input run mid-loop.
    ''' </summary>
    Private Sub BeginBulkProgress(message As String)
        LbStatus.Text = message
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ProgressBar1.MarqueeAnimationSpeed = 30
        Me.Cursor = Cursors.WaitCursor
        StatusStrip1.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Called once per claim so the status text advances while the loop runs.
    ''' </summary>
    Private Sub UpdateBulkProgress(message As String)
        LbStatus.Text = message
        StatusStrip1.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Stops the marquee, returns the bar to blocks at 0 and restores the default cursor, leaving
    ''' the given message in the status label.
    ''' </summary>
    Private Sub EndBulkProgress(Optional message As String = "Ready")
        ProgressBar1.MarqueeAnimationSpeed = 0
        ProgressBar1.Style = ProgressBarStyle.Blocks
        ProgressBar1.Value = 0
        LbStatus.Text = message
        Me.Cursor = Cursors.Default
        StatusStrip1.Refresh()
    End Sub

End Class
