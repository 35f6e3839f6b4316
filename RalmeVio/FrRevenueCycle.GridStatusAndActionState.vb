Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Status for a raw DataRow, checked in priority order where the first match wins. A REBUILD
    ''' queue short-circuits every other rule. For example, a row with no special follow-up stage, a
    ''' patient-billing flag other than 1, OWNER "patient " and STATUS "DENIED" yields "Patient
    ''' Balance", because owner is tested before status.
    ''' </summary>
    Private Function GetRcmGridStatusText(ByVal rw As DataRow) As String
        If CurrentQueueKey = "REBUILD" Then
            Return "Ready to Rebill"
        End If

        ' A missing column or a DBNull leaves owner and stat empty, so the owner and status tests
        ' below fail and the queue default applies.
        Dim owner As String = ""
        Dim stat As String = ""
        If rw.Table.Columns.Contains("OWNER") AndAlso Not IsDBNull(rw("OWNER")) Then owner = rw("OWNER").ToString().Trim().ToUpper()
        If rw.Table.Columns.Contains("STATUS") AndAlso Not IsDBNull(rw("STATUS")) Then stat = rw("STATUS").ToString().Trim().ToUpper()

        ' v7.3.8 — Aging gets its own status; do not let ownership override a known followup stage.
        If GetRcmFieldText(rw, "RCMFOLLOWUPSTAGE").Trim() = "Aging" Then Return "Aging"
        ' v7.3.24 — Callback Scheduled claims stay in REBILL with their own grid
        ' status so coworker handoff notes are not mixed into a generic Watch row.
        If GetRcmFieldText(rw, "RCMFOLLOWUPSTAGE").Trim() = "Callback Scheduled" Then Return "Callback Scheduled"
        ' v7.3.20 — Watch stage is visible in the grid but pulled from the work list.
        If GetRcmFieldText(rw, "RCMFOLLOWUPSTAGE").Trim() = "Watch" Then Return "Watch"
        ' v7.3.17 — Patient handoff is visible in the grid before the normal work-list split.
        If GetRcmInt(rw, "RCMREADYPATIENTBILLING") = 1 Then Return "Ready to bill patient"

        ' Owner is trimmed and upper-cased, so "Secondary " matches. The follow-up stage
        ' comparisons above are trimmed only and stay case-sensitive.
        If owner = "SECONDARY" Then Return "Ready to Bill"
        If owner = "PATIENT" Then Return "Patient Balance"
        ' Contains matches substrings, so any status holding DEN or REJ, such as "DENIED" or
        ' "REJECTED", lands here.
        If stat.Contains("DEN") OrElse stat.Contains("REJ") Then Return "Needs Correction"
        ' Only this DataRow overload has this rule: in the SECONDARY queue, a positive PRI_IDCH
        ' gives "MC Crossover". The DataRowView overload returns the queue default instead.
        If CurrentQueueKey = "SECONDARY" AndAlso GetRcmInt(rw, "PRI_IDCH") > 0 Then Return "MC Crossover"
        Return GetQueueStatusText()
    End Function

    ''' <summary>
    ''' DataRowView overload with the same rule order, read through ClaimField. A Nothing row
    ''' returns the queue default before the REBUILD check, and in REBUILD that default is "Ready to
    ''' Rebill" as well.
    ''' </summary>
    Private Function GetRcmGridStatusText(ByVal row As System.Data.DataRowView) As String
        If row Is Nothing Then Return GetQueueStatusText()
        If CurrentQueueKey = "REBUILD" Then Return "Ready to Rebill"
        Dim owner As String = ClaimField(row, "OWNER").Trim().ToUpper()
        Dim stat As String = ClaimField(row, "STATUS").Trim().ToUpper()
        If ClaimField(row, "RCMFOLLOWUPSTAGE").Trim() = "Aging" Then Return "Aging"
        If ClaimField(row, "RCMFOLLOWUPSTAGE").Trim() = "Callback Scheduled" Then Return "Callback Scheduled"
        ' v7.3.20 — Watch stage is visible in the grid but pulled from the work list.
        If ClaimField(row, "RCMFOLLOWUPSTAGE").Trim() = "Watch" Then Return "Watch"
        ' v7.3.17 — Patient handoff is visible in the grid before the normal work-list split.
        If GetRcmInt(row.Row, "RCMREADYPATIENTBILLING") = 1 Then Return "Ready to bill patient"
        If owner = "SECONDARY" Then Return "Ready to Bill"
        If owner = "PATIENT" Then Return "Patient Balance"
        If stat.Contains("DEN") OrElse stat.Contains("REJ") Then Return "Needs Correction"
        Return GetQueueStatusText()
    End Function

    ''' <summary>
    ''' Default status per queue key. Any key not listed, including FOLLOWUP, yields "No Response".
    ''' </summary>
    Private Function GetQueueStatusText() As String
        Select Case CurrentQueueKey
            Case "SECONDARY" : Return "Ready to Bill"
            Case "PATIENT" : Return "Ready to bill patient"
            Case "DENIALS" : Return "Needs Correction"
            Case "REBUILD" : Return "Ready to Rebill"
            Case "RECENT" : Return "Watch"
            Case "ACTIONTASKS" : Return "Action Task"
            Case "SECWATCH" : Return "Watching"
            Case Else : Return "No Response"
        End Select
    End Function

    ''' <summary>
    ''' Shows, labels and reorders a grid column found by data property or name. An unknown name is
    ''' ignored without error.
    ''' </summary>
    Private Sub ShowGridColumn(ByVal name As String, ByVal header As String, ByVal width As Integer, ByVal displayIndex As Integer)
        Dim col As DataGridViewColumn = FindGridColumn(name)
        If col IsNot Nothing Then
            ' Windows clamps a width below MinimumWidth to it; Mono throws, so the clamp is made here.
            col.Visible = True : col.HeaderText = header : col.Width = Math.Max(width, col.MinimumWidth) : col.DisplayIndex = displayIndex
            ' Only these listed money fields get the standard currency format "c" with right
            ' alignment, and only the date fields below get the month/day/year pattern. Other
            ' decimal or date columns keep their defaults.
            If name = "BALANCE" OrElse name = "RCMBALANCE" OrElse name = "AMOUNT" Then
                col.DefaultCellStyle.Format = "c"
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If name = "SERVFROM" OrElse name = "RCMSERVDATE" OrElse name = "DATERECEIVED" OrElse name = "RESOLVEDDATE" Then
                col.DefaultCellStyle.Format = "MM/dd/yyyy"
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each column is tested on DataPropertyName, then Name, both trimmed and upper-cased, so
    ''' "balance" finds a column bound to "BALANCE". The first column matching either way wins.
    ''' </summary>
    Private Function FindGridColumn(ByVal fieldName As String) As DataGridViewColumn
        For Each col As DataGridViewColumn In GridClaims.Columns
            If col.DataPropertyName.Trim().ToUpper() = fieldName.Trim().ToUpper() Then Return col
            If col.Name.Trim().ToUpper() = fieldName.Trim().ToUpper() Then Return col
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps display-only grid fields to the real columns used for sorting, so RCMPATIENT sorts by
    ''' last name, then first name. Any other name is returned unchanged, with its original casing
    ''' and spacing.
    ''' </summary>
    Private Function GetGridSortFields(ByVal dataPropertyName As String) As String()
        Select Case dataPropertyName.Trim().ToUpper()
            Case "RCMPATIENT" : Return New String() {"PATLASTNAME", "PATFIRSTNAME"}
            Case "RCMPAYER" : Return New String() {"INSURCODE"}
            Case "RCMSERVDATE" : Return New String() {"SERVFROM"}
            Case "RCMBALANCE" : Return New String() {"BALANCE"}
            Case "DOSDISPLAY" : Return New String() {"DOSDATE"}
            Case Else : Return New String() {dataPropertyName}
        End Select
    End Function

    ''' <summary>
    ''' Builds a DataView.Sort string and drops fields the table lacks. For example,
    ''' {"PATLASTNAME","PATFIRSTNAME"} descending gives "PATLASTNAME DESC, PATFIRSTNAME DESC". If no
    ''' field exists, or the view or field list is Nothing, the result is "".
    ''' </summary>
    Private Function BuildGridSortExpression(ByVal view As DataView, ByVal fields As String(), ByVal ascending As Boolean) As String
        If view Is Nothing OrElse view.Table Is Nothing OrElse fields Is Nothing Then Return ""
        Dim parts As New List(Of String)()
        Dim directionText As String = If(ascending, " ASC", " DESC")
        For Each fieldName As String In fields
            If view.Table.Columns.Contains(fieldName) Then parts.Add(fieldName & directionText)
        Next
        Return String.Join(", ", parts.ToArray())
    End Function

    ''' <summary>
    ''' Clears every header first so only one column shows a sort arrow. The direction is read from
    ''' CurrentGridSortAscending, so callers set that field before calling. Passing Nothing just
    ''' clears all arrows.
    ''' </summary>
    Private Sub ApplyGridSortGlyph(ByVal clickedColumn As DataGridViewColumn)
        For Each col As DataGridViewColumn In GridClaims.Columns
            col.HeaderCell.SortGlyphDirection = SortOrder.None
        Next
        If clickedColumn IsNot Nothing Then
            clickedColumn.HeaderCell.SortGlyphDirection = If(CurrentGridSortAscending, SortOrder.Ascending, SortOrder.Descending)
        End If
    End Sub

    Private Function GetVisibleGridColumnCount() As Integer
        Dim count As Integer = 0
        For Each col As DataGridViewColumn In GridClaims.Columns
            If col.Visible Then count += 1
        Next
        Return count
    End Function

    ''' <summary>
    ''' Refreshes the action area after a selection change. The detail labels are always hidden
    ''' first, then buttons are enabled for the selection count. With no selection, only enablement
    ''' and layout run; otherwise the banner and buttons are refreshed.
    ''' </summary>
    Private Sub UpdateRcmDetail()
        Dim selectedCount As Integer = GetSelectableClaimRowCount()
        ' Fetched before branching, but only the single-selection path reads it.
        Dim drv As DataRowView = GetSelectedClaimView()

        HideBottomClaimDetail()

        If selectedCount = 0 Then
            SetActionButtonsEnabled(0)
            LayoutActionButtons()
        Else
            SetActionButtonsEnabled(selectedCount)
            If selectedCount > 1 Then
                ' Bulk mode: no claim-specific detail — just summary, bars, action buttons
                UpdateWorkBanner()
                UpdateActionButtons()
            Else
                UpdateWorkBanner()
                UpdateActionButtons()
                ' Runs after UpdateActionButtons, so in DENIALS or REBUILD the primary button ends
                ' disabled for an unmatched claim response, whatever the earlier calls set.
                If IsClaimResponseQueue() AndAlso BtActionPrimary IsNot Nothing Then BtActionPrimary.Enabled = IsClaimResponseMatched(drv)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless all four labels exist. Claim-response queues get a two-line reason box
    ''' whose width follows PnlActionBar, with floors of 360 and 300 pixels. Other queues use fixed
    ''' single-line widths with ellipsis.
    ''' </summary>
    Private Sub LayoutBottomDetailForQueue()
        If LbBottomProblem Is Nothing OrElse LbBottomProblemText Is Nothing OrElse LbBottomAction Is Nothing OrElse LbBottomActionText Is Nothing Then Return

        If IsClaimResponseQueue() Then
            LbBottomProblem.Text = "Rejection Reason"
            LbBottomProblem.SetBounds(10, 40, 132, 18)
            ' For example, a bar 500 wide gives 472, while a bar 380 wide hits the 360 floor.
            LbBottomProblemText.SetBounds(10, 60, Math.Max(360, PnlActionBar.Width - 28), 36)
            LbBottomProblemText.BorderStyle = BorderStyle.None
            LbBottomProblemText.Padding = New Padding(6, 3, 6, 3)
            LbBottomProblemText.AutoEllipsis = False
            LbBottomAction.SetBounds(10, 98, 112, 16)
            ' A 1000-pixel bar gives Math.Max(300, 1000 - RCM_DETAIL_WIDTH). Once the bar is
            ' narrower than RCM_DETAIL_WIDTH plus 300, the floor holds.
            LbBottomActionText.SetBounds(124, 98, Math.Max(300, PnlActionBar.Width - RCM_DETAIL_WIDTH), 16)
            SetActionButtonRowTop(8)
        Else
            LbBottomProblem.SetBounds(10, 64, 64, 16)
            LbBottomProblemText.SetBounds(76, 64, 820, 16)
            LbBottomProblemText.BorderStyle = BorderStyle.None
            LbBottomProblemText.Padding = New Padding(0)
            LbBottomProblemText.AutoEllipsis = True
            LbBottomAction.SetBounds(10, 82, 112, 16)
            LbBottomActionText.SetBounds(124, 82, 780, 16)
            SetActionButtonRowTop(8)
        End If
    End Sub

    ''' <summary>
    ''' Puts the action buttons on one row, skipping any that don't exist. The follow-up button sits
    ''' 4 pixels higher, clamped at 0, so a top of 8 puts it at 4 and a top of 2 puts it at 0.
    ''' </summary>
    Private Sub SetActionButtonRowTop(ByVal top As Integer)
        If BtActionFollowUp IsNot Nothing Then BtActionFollowUp.Top = Math.Max(0, top - 4)
        If BtActionPrimary IsNot Nothing Then BtActionPrimary.Top = top
        If BtActionNote IsNot Nothing Then BtActionNote.Top = top
        If BtActionWorked IsNot Nothing Then BtActionWorked.Top = top
        If BtActionAddNote IsNot Nothing Then BtActionAddNote.Top = top
        If BtActionProofService IsNot Nothing Then BtActionProofService.Top = top
        If BtActionRebill IsNot Nothing Then BtActionRebill.Top = top
        If BtActionBulkAdjust IsNot Nothing Then BtActionBulkAdjust.Top = top
        If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Top = top
        If BtPrevClaim IsNot Nothing Then BtPrevClaim.Top = top
        If BtNextClaim IsNot Nothing Then BtNextClaim.Top = top
    End Sub

    ''' <summary>
    ''' Each of the five labels is null-checked separately, so labels that were never created are
    ''' skipped while the rest are cleared and hidden.
    ''' </summary>
    Private Sub HideBottomClaimDetail()
        If LbBottomContext IsNot Nothing Then LbBottomContext.Text = "" : LbBottomContext.Visible = False
        If LbBottomProblem IsNot Nothing Then LbBottomProblem.Text = "" : LbBottomProblem.Visible = False
        If LbBottomProblemText IsNot Nothing Then LbBottomProblemText.Text = "" : LbBottomProblemText.Visible = False
        If LbBottomAction IsNot Nothing Then LbBottomAction.Text = "" : LbBottomAction.Visible = False
        If LbBottomActionText IsNot Nothing Then LbBottomActionText.Text = "" : LbBottomActionText.Visible = False
    End Sub

    ''' <summary>
    ''' DENIALS and REBUILD together form the claim-response pair that the layout and primary-button
    ''' rules key off.
    ''' </summary>
    Private Function IsClaimResponseQueue() As Boolean
        Return CurrentQueueKey = "DENIALS" OrElse CurrentQueueKey = "REBUILD"
    End Function

    Private Function IsActionTasksQueue() As Boolean
        Return CurrentQueueKey = "ACTIONTASKS"
    End Function

    Private Function IsSecondaryWatchQueue() As Boolean
        Return CurrentQueueKey = "SECWATCH"
    End Function

    Private Function IsClaimResponseMatched(ByVal row As DataRowView) As Boolean
        Return GetClaimResponseMatchedClaimId(row) > 0
    End Function

    ''' <summary>
    ''' Rows not bound to a DataRowView reach the match test as Nothing.
    ''' </summary>
    Private Function GetSelectedMatchedClaimResponseCount() As Integer
        Dim count As Integer = 0
        For Each gridRow As DataGridViewRow In GridClaims.SelectedRows
            Dim drv As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
            If IsClaimResponseMatched(drv) Then count += 1
        Next
        Return count
    End Function

    ''' <summary>
    ''' True only when at least one row is selected and every selected row's RCMFOLLOWUPTYPE equals
    ''' "Underpaid" exactly, case included. Any unbound row makes it False.
    ''' </summary>
    Private Function AreSelectedRowsAllUnderpaid() As Boolean
        If GridClaims.SelectedRows.Count = 0 Then Return False
        For Each gridRow As DataGridViewRow In GridClaims.SelectedRows
            Dim drv As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
            If drv Is Nothing OrElse ClaimField(drv, "RCMFOLLOWUPTYPE") <> "Underpaid" Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Count and total balance of claims flagged NEEDSREBILLED = 1. Outputs are zeroed first, so an
    ''' early return when the rebill columns can't be ensured, an empty result and any exception all
    ''' report 0 and 0.
    ''' </summary>
    Private Sub GetReadyToRebuildSummary(ByRef rebuildCount As Integer, ByRef rebuildAmount As Decimal)
        rebuildCount = 0 : rebuildAmount = 0
        Try
            If Not ClaimRebillWorkflow.EnsureClaimRebillColumns() Then Return
            ' IFNULL around SUM keeps TOTALAMOUNT at 0 when no claim matches, so CDec never sees a
            ' null.
            Dim data As DataView = Main.DM.GetData("SELECT COUNT(*) AS CNT, IFNULL(SUM(BALANCE),0) AS TOTALAMOUNT FROM CLAIMS WHERE IFNULL(NEEDSREBILLED,0) = 1", True)
            If data IsNot Nothing AndAlso data.Count > 0 Then rebuildCount = CInt(data(0)("CNT")) : rebuildAmount = CDec(data(0)("TOTALAMOUNT"))
        Catch ex As Exception
            rebuildCount = 0 : rebuildAmount = 0
        End Try
    End Sub

    ''' <summary>
    ''' Open to-do items tied to an existing claim, plus those claims' balances. The join is per
    ''' task, so a claim with two open tasks is counted and summed twice.
    ''' </summary>
    Private Sub GetActionTasksSummary(ByRef taskCount As Integer, ByRef taskAmount As Decimal)
        taskCount = 0 : taskAmount = 0
        Try
            Dim data As DataView = Main.DM.GetData("SELECT COUNT(*) AS CNT, IFNULL(SUM(C.BALANCE),0) AS TOTALAMOUNT FROM TODOLIST T INNER JOIN CLAIMS C ON C.ID = T.IDCLAIMS WHERE T.DONE = 0 AND IFNULL(T.IDCLAIMS,0) > 0", True)
            If data IsNot Nothing AndAlso data.Count > 0 Then taskCount = CInt(data(0)("CNT")) : taskAmount = CDec(data(0)("TOTALAMOUNT"))
        Catch ex As Exception
            taskCount = 0 : taskAmount = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same open-task set as the summary, limited to tasks whose DATE is before the database
    ''' server's current date. Any failure returns 0.
    ''' </summary>
    Private Function GetActionTasksOverdueCount() As Integer
        Try
            Dim data As DataView = Main.DM.GetData("SELECT COUNT(*) AS CNT FROM TODOLIST T INNER JOIN CLAIMS C ON C.ID = T.IDCLAIMS WHERE T.DONE = 0 AND IFNULL(T.IDCLAIMS,0) > 0 AND T.DATE < CURDATE()", True)
            If data IsNot Nothing AndAlso data.Count > 0 Then Return CInt(data(0)("CNT"))
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' DATE() drops the time of DATEDONE, so a task finished at any time on the server's current
    ''' day counts.
    ''' </summary>
    Private Function GetActionTasksCompletedTodayCount() As Integer
        Try
            Dim data As DataView = Main.DM.GetData("SELECT COUNT(*) AS CNT FROM TODOLIST T INNER JOIN CLAIMS C ON C.ID = T.IDCLAIMS WHERE T.DONE = 1 AND IFNULL(T.IDCLAIMS,0) > 0 AND DATE(T.DATEDONE) = CURDATE()", True)
            If data IsNot Nothing AndAlso data.Count > 0 Then Return CInt(data(0)("CNT"))
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts and sums claims that meet all of these: a positive balance, a secondary insurer id, a
    ''' DOS within 365 days and ISSECBILL unset. Each needs a PAYNADJ row with PNBTYPE = 1, PNBTYPE2
    ''' = 1 and positive AMOUNT, and no row with PNBTYPE2 = 2 and PNBTYPE 1 or 2. The grouped
    ''' subquery gives one row per claim, so several qualifying payments don't inflate the totals.
    ''' </summary>
    Private Sub GetSecondaryWatchSummary(ByRef watchCount As Integer, ByRef watchAmount As Decimal)
        watchCount = 0 : watchAmount = 0
        Try
            Dim data As DataView = Main.DM.GetData("SELECT COUNT(*) AS CNT, IFNULL(SUM(C.BALANCE),0) AS TOTALAMOUNT FROM CLAIMS C INNER JOIN (SELECT IDCLAIMS FROM PAYNADJ WHERE PNBTYPE = 1 AND PNBTYPE2 = 1 AND IFNULL(AMOUNT,0) > 0 GROUP BY IDCLAIMS) FIRST_PAY ON FIRST_PAY.IDCLAIMS = C.ID WHERE IFNULL(C.BALANCE,0) > 0 AND IFNULL(C.IDINSURSEC,0) > 0 AND C.DOS >= DATE_SUB(CURDATE(), INTERVAL 365 DAY) AND IFNULL(C.ISSECBILL,0) = 0 AND NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE2 = 2 AND PA_SEC.PNBTYPE IN (1,2))", True)
            If data IsNot Nothing AndAlso data.Count > 0 Then watchCount = CInt(data(0)("CNT")) : watchAmount = CDec(data(0)("TOTALAMOUNT"))
        Catch ex As Exception
            watchCount = 0 : watchAmount = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same claim set, narrowed to claims whose earliest qualifying PNBDATE is at least 14 days
    ''' old. A date 14 days back gives a DATEDIFF of 14 and is counted; 13 days back is not.
    ''' </summary>
    Private Function GetSecondaryWatchDueCount() As Integer
        Try
            Dim data As DataView = Main.DM.GetData("SELECT COUNT(*) AS CNT FROM CLAIMS C INNER JOIN (SELECT IDCLAIMS, MIN(PNBDATE) AS PRIMARY_PAID_DATE FROM PAYNADJ WHERE PNBTYPE = 1 AND PNBTYPE2 = 1 AND IFNULL(AMOUNT,0) > 0 GROUP BY IDCLAIMS) FIRST_PAY ON FIRST_PAY.IDCLAIMS = C.ID WHERE IFNULL(C.BALANCE,0) > 0 AND IFNULL(C.IDINSURSEC,0) > 0 AND C.DOS >= DATE_SUB(CURDATE(), INTERVAL 365 DAY) AND IFNULL(C.ISSECBILL,0) = 0 AND DATEDIFF(CURDATE(), FIRST_PAY.PRIMARY_PAID_DATE) >= 14 AND NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE2 = 2 AND PA_SEC.PNBTYPE IN (1,2))", True)
            If data IsNot Nothing AndAlso data.Count > 0 Then Return CInt(data(0)("CNT"))
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Single-claim actions need exactly one row, and bulk actions need any selection. The queue
    ''' rules at the end run last and override these generic settings.
    ''' </summary>
    Private Sub SetActionButtonsEnabled(ByVal selectedCount As Integer)
        Dim hasSelection As Boolean = selectedCount > 0
        Dim singleSelection As Boolean = selectedCount = 1

        If BtActionPrimary IsNot Nothing Then BtActionPrimary.Visible = hasSelection
        If BtActionNote IsNot Nothing Then BtActionNote.Visible = hasSelection
        If BtActionAddNote IsNot Nothing Then BtActionAddNote.Visible = hasSelection
        If BtActionRebill IsNot Nothing Then BtActionRebill.Visible = hasSelection
        If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Visible = hasSelection

        If BtActionPrimary IsNot Nothing Then BtActionPrimary.Enabled = singleSelection
        If BtActionFollowUp IsNot Nothing Then
            ' The follow-up button stays enabled and the same blue whether or not anything is
            ' selected.
            BtActionFollowUp.Enabled = True
            BtActionFollowUp.ForeColor = Color.White
            BtActionFollowUp.BackColor = If(hasSelection, Color.FromArgb(0, 112, 192), Color.FromArgb(0, 112, 192))
        End If
        If BtActionNote IsNot Nothing Then BtActionNote.Enabled = singleSelection
        If BtActionWorked IsNot Nothing Then BtActionWorked.Enabled = singleSelection
        If BtActionAddNote IsNot Nothing Then BtActionAddNote.Enabled = singleSelection
        If BtActionProofService IsNot Nothing Then BtActionProofService.Enabled = singleSelection
        If BtActionRebill IsNot Nothing Then BtActionRebill.Enabled = hasSelection
        If BtActionSelectAllVisible IsNot Nothing Then BtActionSelectAllVisible.Enabled = GetVisibleSelectableClaimRowCount() > 0
        If BtActionClearSelection IsNot Nothing Then BtActionClearSelection.Enabled = hasSelection
        If BtActionBulkAdjust IsNot Nothing Then BtActionBulkAdjust.Enabled = hasSelection
        If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Enabled = hasSelection
        If BtPrevClaim IsNot Nothing Then BtPrevClaim.Enabled = hasSelection
        If BtNextClaim IsNot Nothing Then BtNextClaim.Enabled = hasSelection

        ' Rebill and the select/clear buttons are forced visible in REBUILD or bulk mode even with
        ' nothing selected. Their Enabled values from above still apply.
        If CurrentQueueKey = "REBUILD" OrElse IsBulkModeActive Then
            If BtActionRebill IsNot Nothing Then BtActionRebill.Visible = True
            If BtActionSelectAllVisible IsNot Nothing Then BtActionSelectAllVisible.Visible = True
            If BtActionClearSelection IsNot Nothing Then BtActionClearSelection.Visible = True
        End If
        If CurrentQueueKey = "REBUILD" Then
            If BtActionWorked IsNot Nothing Then BtActionWorked.Visible = True
            ' Primary needs one matched claim response, and Rebill needs at least one matched row.
            ' For example, three selected rows with one matched enable Rebill but not primary.
            If BtActionPrimary IsNot Nothing Then BtActionPrimary.Enabled = singleSelection AndAlso IsClaimResponseMatched(GetSelectedClaimView())
            If BtActionRebill IsNot Nothing Then BtActionRebill.Enabled = GetSelectedMatchedClaimResponseCount() > 0
            If BtActionWorked IsNot Nothing Then BtActionWorked.Enabled = hasSelection
        ElseIf CurrentQueueKey = "DENIALS" Then
            If BtActionPrimary IsNot Nothing Then BtActionPrimary.Enabled = singleSelection AndAlso IsClaimResponseMatched(GetSelectedClaimView())
            ' In both claim-response queues, Worked accepts any selection, overriding the
            ' single-selection rule above.
            If BtActionWorked IsNot Nothing Then BtActionWorked.Enabled = hasSelection
        ElseIf CurrentQueueKey = "FOLLOWUP" Then
            ' In FOLLOWUP, Note works on several rows and bulk adjust is always off.
            If BtActionNote IsNot Nothing Then BtActionNote.Enabled = hasSelection
            If BtActionBulkAdjust IsNot Nothing Then BtActionBulkAdjust.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads GridClaims.SelectedRows directly rather than the selectable-row count, and changes
    ''' enablement only, not visibility or queue rules. Here Note and Add Note accept several rows,
    ''' while follow-up needs a single resolved claim view.
    ''' </summary>
    Private Sub UpdateBulkSelectionButtonStates()
        Dim selCount As Integer = 0
        If GridClaims IsNot Nothing Then selCount = GridClaims.SelectedRows.Count
        Dim hasSelection As Boolean = selCount > 0
        Dim singleSel As Boolean = selCount = 1

        If BtActionPrimary IsNot Nothing Then BtActionPrimary.Enabled = singleSel
        If BtActionFollowUp IsNot Nothing Then BtActionFollowUp.Enabled = singleSel AndAlso GetSelectedClaimView() IsNot Nothing
        If BtActionNote IsNot Nothing Then BtActionNote.Enabled = hasSelection
        If BtActionAddNote IsNot Nothing Then BtActionAddNote.Enabled = hasSelection
        If BtActionRebill IsNot Nothing Then BtActionRebill.Enabled = hasSelection
        If BtActionSelectAllVisible IsNot Nothing Then BtActionSelectAllVisible.Enabled = GetVisibleSelectableClaimRowCount() > 0
        If BtActionClearSelection IsNot Nothing Then BtActionClearSelection.Enabled = hasSelection
        If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Enabled = hasSelection
        If BtOpenClaim IsNot Nothing Then BtOpenClaim.Enabled = singleSel
        If BtPaynAdj IsNot Nothing Then BtPaynAdj.Enabled = singleSel
        If BtPatient IsNot Nothing Then BtPatient.Enabled = singleSel
    End Sub

    ''' <summary>
    ''' Uses PATIENTNAME when present and not null; otherwise joins last and first name. Trim(","c)
    ''' strips a comma at either end, so a blank first name turns "LAST, " into "LAST".
    ''' </summary>
    Private Function GetPatientDisplayName(ByVal row As DataRowView) As String
        If row IsNot Nothing AndAlso row.Row.Table.Columns.Contains("PATIENTNAME") AndAlso Not IsDBNull(row("PATIENTNAME")) Then
            Return row("PATIENTNAME").ToString().Trim()
        End If
        Return (ClaimField(row, "PATLASTNAME") & ", " & ClaimField(row, "PATFIRSTNAME")).Trim().Trim(","c)
    End Function

End Class
