' Turns claim rows into display text (balance, dates, days out, status, problem and suggested
' action) and drives the action bar, work mode and bulk selection on the claims grid. Everything
' branches on CurrentQueueKey, IsBulkModeActive and the response-queue check. UpdateActionButtons
' first calls ResetActionButtonVisibility, then applies queue- and bulk-specific overrides, and
' finally calls LayoutActionButtons to pack the visible buttons. Bulk selection keeps each claim
' row's ISELECT column in step with the grid's own row selection. While that happens,
' IsSyncingBulkSelection stays true, and UpdateSelectedClaimContext runs after each change.
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' BALANCE wins over AMOUNT when both are present. Currency uses the current culture's "c"
    ''' format, but the final fallback is a fixed literal that is not culture-formatted.
    ''' </summary>
    Private Function GetClaimBalanceText(row As DataRowView) As String
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(row("BALANCE")) Then
            Return CDec(row("BALANCE")).ToString("c")
        End If

        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("AMOUNT") AndAlso Not IsDBNull(row("AMOUNT")) Then
            Return CDec(row("AMOUNT")).ToString("c")
        End If

        Return "$0.00"
    End Function

    ''' <summary>
    ''' Only BALANCE is summed, with no AMOUNT fallback, so rows without a balance add nothing.
    ''' Patient group header rows are skipped. An empty selection gives zero formatted as currency.
    ''' </summary>
    Private Function GetSelectedClaimsTotalBalanceText() As String
        Dim totalBalance As Decimal = 0D
        For Each gridRow As DataGridViewRow In GridClaims.SelectedRows
            Dim row As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
            If Not IsPatientGroupRow(row) AndAlso row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(row("BALANCE")) Then
                totalBalance += CDec(row("BALANCE"))
            End If
        Next

        Return totalBalance.ToString("c")
    End Function

    ''' <summary>
    ''' The default pattern gives an abbreviated month, an unpadded day and a four-digit year.
    ''' </summary>
    Private Function GetClaimDateText(row As DataRowView, fieldName As String) As String
        Return GetClaimDateText(row, fieldName, "MMM d, yyyy")
    End Function

    ''' <summary>
    ''' A missing column or a DBNull value gives "Not available". CDate throws if the stored value
    ''' cannot be converted to a date.
    ''' </summary>
    Private Function GetClaimDateText(row As DataRowView, fieldName As String, format As String) As String
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(row(fieldName)) Then
            Return CDate(row(fieldName)).ToString(format)
        End If

        Return "Not available"
    End Function

    ''' <summary>
    ''' When DAYSSINCELASTBILLED is missing or null, this returns 47. Passed to GetOverdueText, that
    ''' fallback reads "33 days".
    ''' </summary>
    Private Function GetDaysOut(row As DataRowView) As Integer
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("DAYSSINCELASTBILLED") AndAlso Not IsDBNull(row("DAYSSINCELASTBILLED")) Then
            Return CInt(row("DAYSSINCELASTBILLED"))
        End If

        Return 47
    End Function

    ''' <summary>
    ''' Counts the days past a 14-day window and clamps at zero. For example, 30 gives "16 days" and
    ''' 10 gives "0 days".
    ''' </summary>
    Private Function GetOverdueText(daysOut As Integer) As String
        Dim overdueDays As Integer = daysOut - 14
        If overdueDays < 0 Then overdueDays = 0
        Return overdueDays.ToString() & " days"
    End Function

    ''' <summary>
    ''' In the SECONDARY queue, every non-null row counts as secondary whatever its OWNER is.
    ''' Elsewhere, OWNER is trimmed and upper-cased, so case and padding don't matter.
    ''' </summary>
    Private Function IsSecondaryClaim(row As DataRowView) As Boolean
        If row Is Nothing Then Return False
        Dim owner As String = ClaimField(row, "OWNER").Trim().ToUpper()
        If CurrentQueueKey = "SECONDARY" Then Return True
        If owner = "SECONDARY" OrElse owner = "UNBILLED (S)" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' The order of checks decides the result. Owner is tested before status, so a SECONDARY-owned
    ''' claim with a denied status still reads "Ready to Bill". Missing ALERTDAYS or days values
    ''' default to 0, which always falls through to "No Response". The row must be non-null because
    ''' row.Row is dereferenced. Example: alert 30 with 31 days gives "Likely Stuck", but 30 days
    ''' gives "No Response" because the test is strictly greater.
    ''' </summary>
    Private Function GetRcmStatusText(row As DataRowView) As String
        Dim owner As String = ClaimField(row, "OWNER").Trim().ToUpper()
        Dim status As String = ClaimField(row, "STATUS").Trim().ToUpper()

        If owner = "SECONDARY" Then Return "Ready to Bill"
        If owner = "PATIENT" Then Return "Patient Balance"
        If status.Contains("DEN") OrElse status.Contains("REJ") Then Return "Denied"

        Dim alertDays As Integer = 0
        Dim daysSinceLastBilled As Integer = 0
        If row.Row.Table.Columns.Contains("ALERTDAYS") AndAlso Not IsDBNull(row("ALERTDAYS")) Then
            alertDays = CInt(row("ALERTDAYS"))
        End If
        If row.Row.Table.Columns.Contains("DAYSSINCELASTBILLED") AndAlso Not IsDBNull(row("DAYSSINCELASTBILLED")) Then
            daysSinceLastBilled = CInt(row("DAYSSINCELASTBILLED"))
        End If

        If alertDays > 0 AndAlso daysSinceLastBilled > alertDays Then Return "Likely Stuck"
        Return "No Response"
    End Function

    ''' <summary>
    ''' The text depends mostly on the current queue, not the row. The exceptions are SECONDARY,
    ''' which checks for a positive PRI_IDCH, and DENIALS/REBUILD, which return the row's
    ''' CLEANREASON untrimmed when it is non-blank. Any queue key not listed, FOLLOWUP included,
    ''' gets the Else message.
    ''' </summary>
    Private Function GetProblemText(row As DataRowView) As String
        Select Case CurrentQueueKey
            Case "SECONDARY"
                If row IsNot Nothing AndAlso GetRcmInt(row.Row, "PRI_IDCH") > 0 Then
                    Return "Medicare is primary on this claim. Crossover to secondary may apply — verify EOB before manual secondary billing."
                End If
                Return "Primary payment appears complete and secondary billing may be overdue."
            Case "SECWATCH"
                Return "Primary insurance has paid but no secondary activity detected. Remaining balance may have been missed."
            Case "PATIENT"
                Return "Patient responsibility is ready to be billed."
            Case "DENIALS"
                If ClaimField(row, "CLEANREASON").Trim().Length > 0 Then Return ClaimField(row, "CLEANREASON")
                Return "Claim needs correction before it can be paid."
            Case "REBUILD"
                If ClaimField(row, "CLEANREASON").Trim().Length > 0 Then Return ClaimField(row, "CLEANREASON")
                Return "Corrected rejected claim is ready to rebill."
            Case "RECENT"
                Return "Claim is approaching the follow-up threshold."
            Case Else
                Return "No response from payer after expected response time."
        End Select
    End Function

    ''' <summary>
    ''' Mirrors the queue branches of GetProblemText. The result is shown in the work-mode banner.
    ''' </summary>
    Private Function GetSuggestedAction(row As DataRowView) As String
        Select Case CurrentQueueKey
            Case "SECONDARY"
                If row IsNot Nothing AndAlso GetRcmInt(row.Row, "PRI_IDCH") > 0 Then
                    Return "Medicare crossover may apply — verify before billing secondary manually."
                End If
                Return "Bill secondary insurance or verify EOB details before sending."
            Case "SECWATCH"
                Return "Review claim history and verify whether secondary billing completed. Send secondary claim if needed."
            Case "PATIENT"
                Return "Send patient statement"
            Case "DENIALS"
                Return "Review rejection details, correct the claim, and resubmit."
            Case "REBUILD"
                Return "Rebill matched corrected claims in a batch. Unmatched rows will stay in the queue."
            Case "RECENT"
                Return "Monitor until it reaches the follow-up threshold."
            Case Else
                Return "Call payer and verify claim status."
        End Select
    End Function

    ''' <summary>
    ''' Recomputes the whole bar from scratch, so it must run again after any change to queue, bulk
    ''' mode or selection.
    ''' </summary>
    Private Sub UpdateActionButtons()
        If BtActionPrimary Is Nothing Then Return

        ResetActionButtonVisibility()
        BtActionPrimary.Text = "Open Claim"
        ' In response queues, selecting an unmatched response disables the primary button and
        ' relabels it.
        If IsClaimResponseQueue() Then
            Dim selectedClaim = GetSelectedClaimView()
            If selectedClaim IsNot Nothing AndAlso Not IsClaimResponseMatched(selectedClaim) Then
                BtActionPrimary.Text = "Unmatched"
                BtActionPrimary.Enabled = False
            End If
        End If
        ' Rebill label and width: in bulk SECONDARY it is "Bill Secondary" at 120. In bulk mode
        ' for any queue other than REBUILD it is "Move to Ready to Rebill" at 168. Otherwise it is
        ' "Bulk Rebill" at 96.
        If IsBulkModeActive AndAlso CurrentQueueKey = "SECONDARY" Then
            BtActionRebill.Text = "Bill Secondary"
            BtActionRebill.Width = 120
        Else
            BtActionRebill.Text = If(IsBulkModeActive AndAlso CurrentQueueKey <> "REBUILD", "Move to Ready to Rebill", "Bulk Rebill")
            BtActionRebill.Width = If(IsBulkModeActive AndAlso CurrentQueueKey <> "REBUILD", 168, 96)
        End If

        ' DENIALS reuses the Worked button as "Mark Corrected". Because this branch comes first,
        ' DENIALS never reaches the bulk branch below.
        If CurrentQueueKey = "DENIALS" Then
            If BtActionWorked IsNot Nothing Then
                BtActionWorked.Visible = True
                BtActionWorked.Text = "Mark Corrected"
                BtActionWorked.Width = 104
            End If
        ElseIf CurrentQueueKey = "FOLLOWUP" AndAlso Not IsBulkModeActive Then
            If BtActionBulkAdjust IsNot Nothing Then
                BtActionBulkAdjust.Visible = False
            End If
        ElseIf CurrentQueueKey = "REBUILD" OrElse IsBulkModeActive Then
            ' Outside REBUILD, bulk mode turns the note and follow-up buttons back on, including
            ' any the reset might have hidden.
            If IsBulkModeActive AndAlso CurrentQueueKey <> "REBUILD" Then
                If BtActionFollowUp IsNot Nothing Then BtActionFollowUp.Visible = True
                If BtActionPrimary IsNot Nothing Then BtActionPrimary.Visible = True
                If BtActionNote IsNot Nothing Then BtActionNote.Visible = True
                If BtActionAddNote IsNot Nothing Then BtActionAddNote.Visible = True
                If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Visible = True
            End If
            If BtActionWorked IsNot Nothing Then
                ' Here the Worked button is shown only in REBUILD.
                BtActionWorked.Visible = CurrentQueueKey = "REBUILD"
                BtActionWorked.Text = "Remove From Queue"
                BtActionWorked.Width = 130
            End If
            If CurrentQueueKey = "REBUILD" Then
                If BtActionFollowUp IsNot Nothing Then BtActionFollowUp.Visible = False
                If BtActionNote IsNot Nothing Then BtActionNote.Visible = False
                If BtActionAddNote IsNot Nothing Then BtActionAddNote.Visible = False
                If BtActionProofService IsNot Nothing Then BtActionProofService.Visible = False
                If BtActionBulkAdjust IsNot Nothing Then BtActionBulkAdjust.Visible = False
                If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Visible = False
            End If
            ' LayoutActionButtons later assigns Left to every visible button, so these fixed x
            ' positions only survive on buttons that end up hidden.
            If BtActionPrimary IsNot Nothing Then BtActionPrimary.Location = New Point(178, BtActionPrimary.Top)
            If BtActionRebill IsNot Nothing Then
                BtActionRebill.Location = New Point(258, BtActionRebill.Top)
                ' Repeats the width rule from the label step above, after the location change.
                BtActionRebill.Width = If(IsBulkModeActive AndAlso CurrentQueueKey = "SECONDARY", 120, If(IsBulkModeActive AndAlso CurrentQueueKey <> "REBUILD", 168, 96))
                ' In REBUILD, Rebill is enabled only when at least one selected response row is
                ' matched.
                If CurrentQueueKey = "REBUILD" Then BtActionRebill.Enabled = GetSelectedMatchedClaimResponseCount() > 0
            End If
            If BtActionSelectAllVisible IsNot Nothing Then
                BtActionSelectAllVisible.Visible = True
                BtActionSelectAllVisible.Width = 86
            End If
            If BtActionClearSelection IsNot Nothing Then
                BtActionClearSelection.Visible = True
                BtActionClearSelection.Width = 112
            End If
            If BtActionWorked IsNot Nothing Then BtActionWorked.Location = New Point(358, BtActionWorked.Top)
        End If

        ' Packing must come last so it sees the final visibility and widths.
        LayoutActionButtons()
    End Sub

    ''' <summary>
    ''' Resets visibility, text, width and position. Enabled is left as it is. Rebill is hidden and
    ''' BulkAddNote shown according to whether the grid has any selectable claim rows.
    ''' </summary>
    Private Sub ResetActionButtonVisibility()
        If BtActionFollowUp IsNot Nothing Then BtActionFollowUp.Visible = True
        If BtActionPrimary IsNot Nothing Then BtActionPrimary.Visible = True
        If BtActionNote IsNot Nothing Then BtActionNote.Visible = True
        If BtActionWorked IsNot Nothing Then
            BtActionWorked.Visible = False
            BtActionWorked.Text = "Patient"
            BtActionWorked.Width = 62
            BtActionWorked.Location = New Point(414, BtActionWorked.Top)
        End If
        If BtActionAddNote IsNot Nothing Then BtActionAddNote.Visible = True
        If BtActionProofService IsNot Nothing Then BtActionProofService.Visible = False
        If BtActionRebill IsNot Nothing Then
            BtActionRebill.Visible = True
            BtActionRebill.Width = 88
            BtActionRebill.Location = New Point(660, BtActionRebill.Top)
        End If
        If BtActionSelectAllVisible IsNot Nothing Then BtActionSelectAllVisible.Visible = False
        If BtActionClearSelection IsNot Nothing Then BtActionClearSelection.Visible = False
        If BtActionRebill IsNot Nothing AndAlso GetSelectableClaimRowCount() = 0 Then
            BtActionRebill.Visible = False
        End If
        If BtActionBulkAdjust IsNot Nothing Then BtActionBulkAdjust.Visible = False
        If BtActionBulkAdjust IsNot Nothing Then
            BtActionBulkAdjust.Text = "Bulk Adjust"
            BtActionBulkAdjust.Width = 86
            BtActionBulkAdjust.Location = New Point(752, BtActionBulkAdjust.Top)
        End If
        If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Visible = GetSelectableClaimRowCount() > 0
    End Sub

    ''' <summary>
    ''' Places visible buttons left to right in array order with 4-pixel gaps, starting at x=228. If
    ''' that would pass the right limit, the start shifts left. Example: widths 100, 96 and 62 total
    ''' 258, plus 8 for gaps, giving 266. With a limit of 450, 228+266=494 overflows, so the start
    ''' becomes 184. The start never goes below 10, so a very wide set can still run past the limit.
    ''' </summary>
    Private Sub LayoutActionButtons()
        If PnlActionBar Is Nothing Then Return

        Dim spacing As Integer = 4
        ' The order of this array is the on-screen order of the buttons.
        Dim visibleButtons() As Control = {BtActionFollowUp, BtActionPrimary, BtActionNote, BtActionWorked, BtActionAddNote, BtActionProofService, BtActionRebill, BtActionSelectAllVisible, BtActionClearSelection, BtActionBulkAdjust, BtActionBulkAddNote}
        Dim totalWidth As Integer = 0
        Dim visibleCount As Integer = 0

        For Each ctrl In visibleButtons
            If ctrl IsNot Nothing AndAlso ctrl.Visible Then
                totalWidth += ctrl.Width
                visibleCount += 1
            End If
        Next

        If visibleCount > 1 Then totalWidth += spacing * (visibleCount - 1)

        ' The right limit is just left of the previous-claim button when it exists, otherwise 10
        ' pixels inside the panel.
        Dim availableRight As Integer = If(BtPrevClaim IsNot Nothing, BtPrevClaim.Left - spacing, PnlActionBar.Width - 10)
        Dim startLeft As Integer = 228
        If startLeft + totalWidth > availableRight Then
            startLeft = Math.Max(10, availableRight - totalWidth)
        End If

        For Each ctrl In visibleButtons
            If ctrl IsNot Nothing AndAlso ctrl.Visible Then
                ctrl.Left = startLeft
                ' Using Right means each next button starts after the previous button's actual
                ' width plus the gap.
                startLeft = ctrl.Right + spacing
            End If
        Next
    End Sub

    ''' <summary>
    ''' With no selected claim, the banner shows a prompt instead of claim details.
    ''' </summary>
    Private Sub UpdateWorkBanner()
        If LbWorkMode Is Nothing Then Return

        Dim row As DataRowView = GetSelectedClaimView()
        If row Is Nothing Then
            LbWorkMode.Text = "WORK MODE  Select a claim to begin."
            Return
        End If

        LbWorkMode.Text = "WORK MODE  Working: " & GetPatientDisplayName(row) &
                          " - " & ClaimField(row, "INSURCODE") &
                          " | " & GetClaimBalanceText(row) & " - " & GetSuggestedAction(row)
    End Sub

    ''' <summary>
    ''' Flips work mode and keeps the panel and both button captions consistent with the new state,
    ''' then refreshes the banner.
    ''' </summary>
    Private Sub BtStartStopWork_Click(sender As Object, e As EventArgs)
        IsWorkModeActive = Not IsWorkModeActive
        PnlWorkMode.Visible = IsWorkModeActive
        If BtStartStopWork IsNot Nothing Then
            BtStartStopWork.Text = If(IsWorkModeActive, "Stop Working", "Start Working")
        End If
        If BtWorkStop IsNot Nothing Then BtWorkStop.Text = If(IsWorkModeActive, "Stop", "Start")
        UpdateWorkBanner()
    End Sub

    ''' <summary>
    ''' The scan timestamp is set before RefreshData runs.
    ''' </summary>
    Private Sub BtRefreshShell_Click(sender As Object, e As EventArgs) Handles BtRefresh.Click
        LastScanTime = DateTime.Now
        RefreshData()
    End Sub

    ''' <summary>
    ''' Sorts dv by SERVFROM then ID, rebuilds the grouped view so the new order shows, then selects
    ''' the first claim. Response queues are ignored.
    ''' </summary>
    Private Sub BtActionOldest_Click(sender As Object, e As EventArgs)
        If dv Is Nothing OrElse IsClaimResponseQueue() Then Return
        dv.Sort = BuildGridSortExpression(dv, New String() {"SERVFROM", "ID"}, True)
        BindGroupedClaimView()
        SelectFirstVisibleClaimRow()
    End Sub

    ''' <summary>
    ''' Same flow as the oldest-first sort, but on BALANCE then SERVFROM with the direction flag
    ''' false.
    ''' </summary>
    Private Sub BtActionHighestBalance_Click(sender As Object, e As EventArgs)
        If dv Is Nothing OrElse IsClaimResponseQueue() Then Return
        dv.Sort = BuildGridSortExpression(dv, New String() {"BALANCE", "SERVFROM"}, False)
        BindGroupedClaimView()
        SelectFirstVisibleClaimRow()
    End Sub

    Private Sub BtActionContinue_Click(sender As Object, e As EventArgs)
        ContinueFromSavedPosition()
    End Sub

    ''' <summary>
    ''' Expands every patient group so all claims become visible. Blank keys are skipped and keys
    ''' already present are not added twice. Only the key set changes inside the loop, and the view
    ''' is rebound once afterwards. Unlike the toggle, this always turns work mode on.
    ''' </summary>
    Private Sub BtActionWorkAll_Click(sender As Object, e As EventArgs)
        If GroupedClaimsView IsNot Nothing Then
            For rowIndex As Integer = 0 To GroupedClaimsView.Count - 1
                Dim row As DataRowView = GroupedClaimsView(rowIndex)
                If IsPatientGroupRow(row) Then
                    Dim patientKey As String = ClaimField(row, "RCMPATIENTGROUPKEY")
                    If patientKey.Trim().Length > 0 AndAlso Not ExpandedPatientKeys.Contains(patientKey) Then
                        ExpandedPatientKeys.Add(patientKey)
                    End If
                End If
            Next
            BindGroupedClaimView()
        End If

        IsWorkModeActive = True
        PnlWorkMode.Visible = True
        If BtStartStopWork IsNot Nothing Then BtStartStopWork.Text = "Stop Working"
        If BtWorkStop IsNot Nothing Then BtWorkStop.Text = "Stop"
        SelectFirstVisibleClaimRow()
        UpdateWorkBanner()
    End Sub

    Private Sub BtActionBulkMode_Click(sender As Object, e As EventArgs)
        EnterBulkMode()
    End Sub

    Private Sub BtBulkSelectAllVisible_Click(sender As Object, e As EventArgs)
        SetBulkVisibleSelection(True)
    End Sub

    Private Sub BtBulkClearSelection_Click(sender As Object, e As EventArgs)
        SetBulkVisibleSelection(False)
    End Sub

    Private Sub BtBulkExitMode_Click(sender As Object, e As EventArgs)
        ExitBulkMode()
    End Sub

    ''' <summary>
    ''' Refused in response queues or when there is no data view. The grid is rebound before the
    ''' context and buttons are refreshed, so they read the bulk view.
    ''' </summary>
    Private Sub EnterBulkMode()
        If IsClaimResponseQueue() OrElse dv Is Nothing Then Return
        IsManualBulkModeRequested = True
        IsBulkModeActive = True
        BindBulkClaimView(True)
        UpdateSelectedClaimContext()
        UpdateActionButtons()
    End Sub

    ''' <summary>
    ''' In response queues, the flags are cleared and the filter reapplied even if bulk mode was not
    ''' active. Otherwise this does nothing unless bulk mode is on. It clears ISELECT values first,
    ''' then makes the grid read-only and rebinds the grouped view.
    ''' </summary>
    Private Sub ExitBulkMode()
        If IsClaimResponseQueue() Then
            IsManualBulkModeRequested = False
            IsBulkModeActive = False
            ApplyFilter()
            UpdateBulkModeStrip()
            Return
        End If
        If Not IsBulkModeActive Then Return

        ClearBulkSelectionValues()
        IsManualBulkModeRequested = False
        IsBulkModeActive = False
        GridClaims.ReadOnly = True
        BindGroupedClaimView()
        SelectFirstVisibleClaimRow()
        UpdateBulkModeStrip()
    End Sub

    ''' <summary>
    ''' The start-with controls show only outside bulk mode and outside response queues. Continue is
    ''' always hidden. The banner is visible in bulk mode and always in response queues. Its text
    ''' follows cleanup mode, except in the REBUILD response queue, which gets its own text.
    ''' </summary>
    Private Sub UpdateBulkModeStrip()
        Dim responseQueue As Boolean = IsClaimResponseQueue()
        Dim showLoadStartControls As Boolean = Not IsBulkModeActive AndAlso Not responseQueue
        If LbActionStartWith IsNot Nothing Then LbActionStartWith.Visible = showLoadStartControls
        If BtActionOldest IsNot Nothing Then BtActionOldest.Visible = showLoadStartControls
        If BtActionHighestBalance IsNot Nothing Then BtActionHighestBalance.Visible = showLoadStartControls
        If BtActionContinue IsNot Nothing Then BtActionContinue.Visible = False
        If BtActionWorkAll IsNot Nothing Then BtActionWorkAll.Visible = showLoadStartControls
        If BtActionBulkMode IsNot Nothing Then BtActionBulkMode.Visible = showLoadStartControls AndAlso Not IsClaimResponseQueue()
        If LbBulkModeBanner IsNot Nothing Then
            LbBulkModeBanner.Text = If(IsFollowUpCleanupMode, "Bulk Processing View — claims are shown individually for faster cleanup.", "Bulk Mode: selecting individual claims from this list.")
            If responseQueue AndAlso CurrentQueueKey = "REBUILD" Then
                LbBulkModeBanner.Text = "Ready to Rebill: individual claims are shown for rebill processing."
            End If
            LbBulkModeBanner.Visible = If(IsBulkModeActive, True, responseQueue)
        End If
        If BtBulkExitMode IsNot Nothing Then BtBulkExitMode.Visible = IsBulkModeActive
    End Sub

    Private Sub SetBulkVisibleSelection(selected As Boolean)
        ' AndAlso binds tighter than OrElse. So this returns when neither bulk mode nor a response
        ' queue is active, or when the grid is missing.
        If Not IsBulkModeActive AndAlso Not IsClaimResponseQueue() OrElse GridClaims Is Nothing Then Return

        GridClaims.MultiSelect = True
        GridClaims.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        GridClaims.SuspendLayout()
        ' The flag stays true while ISELECT and selection change in code. Finally clears it and
        ' resumes layout even if a step throws.
        IsSyncingBulkSelection = True
        Try
            GridClaims.ClearSelection()
            ' On clear, dropping the current cell leaves no row highlighted.
            If Not selected Then GridClaims.CurrentCell = Nothing

            Dim firstSelectableRow As DataGridViewRow = Nothing
            For Each gridRow As DataGridViewRow In GridClaims.Rows
                If gridRow.IsNewRow Then Continue For

                Dim row As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
                If row IsNot Nothing AndAlso Not IsPatientGroupRow(row) Then
                    If row.Row.Table.Columns.Contains("ISELECT") Then
                        ' Claim rows get 1 or 0 in ISELECT. Group header rows are left untouched.
                        row("ISELECT") = If(selected, 1, 0)
                    End If
                    If selected AndAlso firstSelectableRow Is Nothing Then firstSelectableRow = gridRow
                End If
            Next

            If selected AndAlso firstSelectableRow IsNot Nothing Then
                SetCurrentCellToFirstVisibleColumn(firstSelectableRow)
                ' SelectAll also selects group header rows, so they are deselected right after.
                GridClaims.SelectAll()
                DeselectPatientGroupRows()
            End If
        Finally
            IsSyncingBulkSelection = False
            GridClaims.ResumeLayout()
        End Try

        ' Repaints after layout resumes, then recomputes the selection context.
        GridClaims.Invalidate()
        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' Checks one claim row, keeping ISELECT and grid selection together. Refresh repaints at once,
    ''' and group rows are ignored.
    ''' </summary>
    Private Sub SetBulkRowChecked(gridRow As DataGridViewRow, checked As Boolean)
        If gridRow Is Nothing Then Return
        Dim row As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
        If row Is Nothing OrElse IsPatientGroupRow(row) Then Return

        IsSyncingBulkSelection = True
        Try
            If row.Row.Table.Columns.Contains("ISELECT") Then
                row("ISELECT") = If(checked, 1, 0)
            End If
            gridRow.Selected = checked
            GridClaims.Refresh()
        Finally
            IsSyncingBulkSelection = False
        End Try

        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' True only for an in-range, non-new row bound to a DataRowView that is not a patient group
    ''' row.
    ''' </summary>
    Private Function IsBulkSelectableGridRow(rowIndex As Integer) As Boolean
        If GridClaims Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= GridClaims.Rows.Count Then Return False
        Dim gridRow As DataGridViewRow = GridClaims.Rows(rowIndex)
        If gridRow Is Nothing OrElse gridRow.IsNewRow Then Return False
        Dim row As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
        Return row IsNot Nothing AndAlso Not IsPatientGroupRow(row)
    End Function

    ''' <summary>
    ''' Tries the stored anchor first, then the current row, then the first selectable row. Returns
    ''' -1 when the grid has none.
    ''' </summary>
    Private Function GetBulkSelectionAnchorRowIndex() As Integer
        If IsBulkSelectableGridRow(BulkSelectionAnchorRowIndex) Then Return BulkSelectionAnchorRowIndex
        If GridClaims IsNot Nothing AndAlso GridClaims.CurrentRow IsNot Nothing AndAlso IsBulkSelectableGridRow(GridClaims.CurrentRow.Index) Then Return GridClaims.CurrentRow.Index
        For Each gridRow As DataGridViewRow In GridClaims.Rows
            If IsBulkSelectableGridRow(gridRow.Index) Then Return gridRow.Index
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Flips one claim row's selection and moves the current cell onto it.
    ''' </summary>
    Private Sub ToggleBulkGridRowSelection(rowIndex As Integer)
        If Not IsBulkSelectableGridRow(rowIndex) Then Return
        Dim gridRow As DataGridViewRow = GridClaims.Rows(rowIndex)
        SetBulkGridRowSelection(gridRow, Not gridRow.Selected)
        SetCurrentCellToFirstVisibleColumn(gridRow)
        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' Selects the inclusive range in either order, so (7, 3) covers rows 3 to 7. Indexes past the
    ''' end or on group rows are skipped by IsBulkSelectableGridRow. The current cell moves to
    ''' rowIndex2, the end of the range. Negative indexes end the call early.
    ''' </summary>
    Private Sub ApplyBulkSelectionRange(rowIndex1 As Integer, rowIndex2 As Integer, selected As Boolean, clearExisting As Boolean)
        If GridClaims Is Nothing OrElse rowIndex1 < 0 OrElse rowIndex2 < 0 Then Return

        Dim firstIndex = Math.Min(rowIndex1, rowIndex2)
        Dim lastIndex = Math.Max(rowIndex1, rowIndex2)
        GridClaims.SuspendLayout()
        IsSyncingBulkSelection = True
        Try
            If clearExisting Then
                For Each gridRow As DataGridViewRow In GridClaims.Rows
                    If IsBulkSelectableGridRow(gridRow.Index) Then
                        SetBulkGridRowSelection(gridRow, False)
                    End If
                Next
            End If

            For i = firstIndex To lastIndex
                If IsBulkSelectableGridRow(i) Then
                    SetBulkGridRowSelection(GridClaims.Rows(i), selected)
                End If
            Next
            If IsBulkSelectableGridRow(rowIndex2) Then
                SetCurrentCellToFirstVisibleColumn(GridClaims.Rows(rowIndex2))
            End If
        Finally
            IsSyncingBulkSelection = False
            GridClaims.ResumeLayout()
        End Try

        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' Sets ISELECT and grid selection without the sync flag, context update or group-row check.
    ''' Callers filter rows and wrap those steps themselves.
    ''' </summary>
    Private Sub SetBulkGridRowSelection(gridRow As DataGridViewRow, selected As Boolean)
        If gridRow Is Nothing Then Return
        Dim row As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("ISELECT") Then
            row("ISELECT") = If(selected, 1, 0)
        End If
        gridRow.Selected = selected
    End Sub

    ''' <summary>
    ''' Clears the range filter and the cleanup and bulk flags before SelectQueue, so FOLLOWUP loads
    ''' as a plain list.
    ''' </summary>
    Private Sub BtFollowUpCleanupViewList_Click(sender As Object, e As EventArgs)
        FollowUpRangeFilter = ""
        IsManualBulkModeRequested = False
        IsFollowUpCleanupMode = False
        PnlFollowUpCleanupOptions.Visible = False
        SelectQueue("FOLLOWUP")
    End Sub

    ''' <summary>
    ''' Redraw and layout are suspended around the switch, and Finally resumes them in reverse
    ''' order. Cleanup mode is set before the bulk view is bound. LayoutRcmShell runs before the
    ''' resumes, which pass False so no second layout pass is forced.
    ''' </summary>
    Private Sub BtFollowUpCleanupOpen_Click(sender As Object, e As EventArgs)
        SetRcmTransitionRedraw(False)
        Try
            SuspendLayout()
            If PnlRcmRoot IsNot Nothing Then PnlRcmRoot.SuspendLayout()
            If PnlGridBand IsNot Nothing Then PnlGridBand.SuspendLayout()

            If CurrentQueueKey <> "FOLLOWUP" Then SelectQueue("FOLLOWUP")
            IsFollowUpCleanupMode = True
            ApplyPreferredActionCenterLayout()
            PnlFollowUpCleanupBanner.Visible = False
            PnlFollowUpCleanupOptions.Visible = True
            UpdateFollowUpRangeSummaries()
            BindBulkClaimView(True)
            LayoutRcmShell()
        Finally
            If PnlGridBand IsNot Nothing Then PnlGridBand.ResumeLayout(False)
            If PnlRcmRoot IsNot Nothing Then PnlRcmRoot.ResumeLayout(False)
            ResumeLayout(False)
            SetRcmTransitionRedraw(True)
        End Try
    End Sub

End Class
