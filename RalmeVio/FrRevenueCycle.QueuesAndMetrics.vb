' Builds and refreshes the revenue-cycle queue list and the metric cards above it. Selecting a
' queue, either by clicking a row whose Tag holds its key or through SelectQueue, stores the key
' and its row filter, resets follow-up-only modes when leaving follow-up, restyles every queue
' row, reapplies the grid filter and recomputes the cards. UpdateQueueSummaries fills the queue
' badges by swapping the shared dv's RowFilter for each queue and then restoring it. Four queues
' take their numbers from dedicated summary calls instead. Metric cards are addressed by list
' position, and their captions and values change with the current queue.
Imports System.Drawing.Drawing2D

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Returns an empty string for any key not listed, including PATIENT.
    ''' </summary>
    Private Function GetQueueTooltipText(key As String) As String
        Select Case key
            Case "FOLLOWUP" : Return "Claims overdue for payer follow-up action."
            Case "DENIALS" : Return "Claims rejected or denied requiring correction or appeal."
            Case "REBUILD" : Return "Claims changed after billing and needing resubmission."
            Case "SECONDARY" : Return "Primary billing completed. Remaining balance may need sent to secondary payer."
            Case "RECENT" : Return "Claims being monitored before active follow-up is needed, or claims with scheduled callbacks."
            Case "ACTIONTASKS" : Return "Manual reminders and scheduled billing tasks."
            Case "SECWATCH" : Return "Claims where primary paid but secondary billing may not have completed."
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Cards sit side by side at a 232-pixel pitch (220 wide plus a 12 gap), so index 2 lands at x
    ''' = 464, all at y = 56. Value and caption labels are appended to MetricValueLabels and
    ''' MetricCaptionLabels, and UpdateRcmMetrics addresses them by list position, so cards must be
    ''' added in index order starting at 0.
    ''' </summary>
    Private Sub AddMetricCard(index As Integer, valueText As String, captionText As String)
        Dim cardGap As Integer = 12
        Dim cardWidth As Integer = 220
        Dim x As Integer = index * (cardWidth + cardGap)

        Dim pnl As New Panel With {
            .Location = New Point(x, 56),
            .Size = New Size(cardWidth, 64),
            .BackColor = If(index = 0, Color.FromArgb(255, 246, 247), Color.White),
            .BorderStyle = BorderStyle.None
        }
        ' Draws the border rather than using BorderStyle. The rectangle is shrunk by one pixel so
        ' the right and bottom strokes fall inside the control.
        AddHandler pnl.Paint, Sub(sender As Object, e As PaintEventArgs)
                                  Dim ctrl As Control = TryCast(sender, Control)
                                  Dim g As Graphics = e.Graphics
                                  g.SmoothingMode = SmoothingMode.AntiAlias
                                  Using shellPen As New Pen(Color.FromArgb(228, 233, 241))
                                      Dim rect As New Rectangle(0, 0, ctrl.Width - 1, ctrl.Height - 1)
                                      Dim path As GraphicsPath = GetRoundedRectPath(rect, 8)
                                      g.DrawPath(shellPen, path)

                                      ' The first card gets its top 16 pixels filled with the same
                                      ' pink as its background. This fill is painted after the
                                      ' outline, so it lies over the outline along that strip.
                                      If index = 0 Then
                                          Dim topCap As New RectangleF(0, 0, ctrl.Width, 16)
                                          Using topBrush As New SolidBrush(Color.FromArgb(255, 246, 247))
                                              g.FillRectangle(topBrush, topCap)
                                          End Using
                                      End If
                                  End Using
                              End Sub
        ' A Region is fixed to the shape it was built with, so the rounded clip is rebuilt
        ' whenever the card changes size.
        AddHandler pnl.Resize, Sub(sender As Object, e As EventArgs)
                                   SetRoundedRegion(CType(sender, Control), 8)
                               End Sub
        PnlMetrics.Controls.Add(pnl)
        SetRoundedRegion(pnl, 8)

        ' The value label starts 18 pixels in and is 36 narrower than the card, leaving equal
        ' 18-pixel margins on both sides.
        Dim valueLabel As Label = CreateShellLabel(valueText, 18, 10, cardWidth - 36, 26, True)
        valueLabel.Font = New Font(Font.FontFamily, 14.0F, FontStyle.Bold)
        valueLabel.ForeColor = If(index = 0, Color.FromArgb(220, 38, 38), Color.FromArgb(12, 24, 38))
        pnl.Controls.Add(valueLabel)
        MetricValueLabels.Add(valueLabel)

        Dim captionLabel As Label = CreateShellLabel(captionText, 18, 38, cardWidth - 36, 16, True)
        captionLabel.Font = New Font(Font.FontFamily, 7.0F, FontStyle.Bold)
        captionLabel.ForeColor = Color.FromArgb(138, 153, 176)
        pnl.Controls.Add(captionLabel)
        MetricCaptionLabels.Add(captionLabel)
    End Sub

    ''' <summary>
    ''' When the queue rows exist, an unknown key falls back to FOLLOWUP. CurrentQueueKey must be
    ''' set before ApplyPreferredActionCenterLayout, because the layout choice reads it.
    ''' </summary>
    Private Sub SelectQueue(key As String)
        If QueueRows IsNot Nothing AndAlso Not QueueRows.ContainsKey(key) Then key = "FOLLOWUP"
        CurrentQueueKey = key
        CurrentQueueFilter = GetQueueFilter(key)

        ' Leaving follow-up clears its range filter and cleanup mode before the layout is chosen.
        ' Otherwise GetPreferredActionCenterLayoutMode would still return FlatBulk for the new
        ' queue.
        If key <> "FOLLOWUP" Then
            FollowUpRangeFilter = ""
            IsFollowUpCleanupMode = False
            If PnlFollowUpCleanupOptions IsNot Nothing Then PnlFollowUpCleanupOptions.Visible = False
        End If
        ApplyPreferredActionCenterLayout()

        ' Captured before any refresh. On the first selection there is no grid or view yet, so the
        ' filter is not applied and redraw is not suspended.
        Dim gridAlreadyLoaded As Boolean = (dv IsNot Nothing AndAlso GridClaims IsNot Nothing)

        UpdateContinueButton()

        For Each kvp In QueueRows
            If kvp.Key = key Then
                kvp.Value.BackColor = Color.FromArgb(235, 244, 255)
            Else
                kvp.Value.BackColor = Color.White
            End If
            ' Styled after the background change so that labels and badge pick up the selected
            ' state. Invalidate then repaints each row with the new colours.
            StyleQueueRow(kvp.Key, kvp.Value, (kvp.Key = key))
            kvp.Value.Invalidate()
        Next
        If LbRcmPageTitle IsNot Nothing Then LbRcmPageTitle.Text = GetCurrentQueueTitle()
        ' Forces the highlight and title to paint now, before the potentially slow filter and
        ' metrics work below.
        PnlQueues?.Update()
        PnlMetrics?.Update()

        If gridAlreadyLoaded Then SetRcmTransitionRedraw(False)
        Me.Cursor = Cursors.WaitCursor
        ' The Finally block restores the cursor and re-enables redraw even if ApplyFilter or
        ' UpdateRcmMetrics throws. Without it, the grid could stay frozen.
        Try
            If gridAlreadyLoaded Then ApplyFilter()
            UpdateRcmMetrics()
        Finally
            Me.Cursor = Cursors.Default
            If gridAlreadyLoaded Then SetRcmTransitionRedraw(True)
        End Try
    End Sub
    ''' <summary>
    ''' The badge gets its own colours and is then skipped in the loop so those colours stick. The
    ''' count label is always grey and the total always dark. Every other child turns blue only when
    ''' selected.
    ''' </summary>
    Private Sub StyleQueueRow(key As String, pnl As Panel, selected As Boolean)
        If pnl Is Nothing Then Return
        If QueueBadgeLabels.ContainsKey(key) Then
            QueueBadgeLabels(key).BackColor = If(selected, Color.White, Color.FromArgb(248, 250, 253))
            QueueBadgeLabels(key).ForeColor = If(selected, Color.FromArgb(0, 112, 192), Color.FromArgb(99, 122, 153))
            SetRoundedRegion(QueueBadgeLabels(key), 9)
        End If
        For Each ctrl As Control In pnl.Controls
            If QueueBadgeLabels.ContainsKey(key) AndAlso ctrl Is QueueBadgeLabels(key) Then Continue For
            If QueueCountLabels.ContainsKey(key) AndAlso ctrl Is QueueCountLabels(key) Then
                ctrl.ForeColor = Color.FromArgb(130, 145, 168)
            ElseIf QueueTotalLabels.ContainsKey(key) AndAlso ctrl Is QueueTotalLabels(key) Then
                ctrl.ForeColor = Color.FromArgb(12, 24, 38)
            Else
                ctrl.ForeColor = If(selected, Color.FromArgb(0, 112, 192), Color.FromArgb(30, 45, 65))
            End If
        Next
    End Sub
    ''' <summary>
    ''' The strings are DataView.RowFilter expressions. An empty string leaves a view unfiltered.
    ''' DENIALS and REBUILD return empty because SetQueueSummary takes their counts from separate
    ''' summary calls rather than from dv.
    ''' </summary>
    Private Function GetQueueFilter(key As String) As String
        Select Case key
            Case "FOLLOWUP"
                Return "RCMINSURANCEQUEUE = 1 AND RCMFOLLOWUPTYPE <> '' AND NEEDSREBILLED = 0"
            Case "SECONDARY"
                Return "RCMINSURANCEQUEUE = 1 AND RCMREADYSECONDARY = 1 AND NEEDSREBILLED = 0"
            Case "PATIENT"
                Return "RCMINSURANCEQUEUE = 1 AND RCMREADYPATIENTBILLING = 1"
            Case "DENIALS"
                Return ""
            Case "REBUILD"
                Return ""
            Case "RECENT"
                Return "RCMINSURANCEQUEUE = 1 AND (RCMFOLLOWUPSTAGE = 'Watch' OR RCMFOLLOWUPSTAGE = 'Callback Scheduled')"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' A claim-response queue always turns bulk mode off and also drops any manual request. Other
    ''' queues use bulk mode if it was requested manually or if the queue's preferred layout is
    ''' FlatBulk.
    ''' </summary>
    Private Sub ApplyPreferredActionCenterLayout()
        If IsClaimResponseQueue() Then
            IsBulkModeActive = False
            IsManualBulkModeRequested = False
        Else
            IsBulkModeActive = IsManualBulkModeRequested OrElse GetPreferredActionCenterLayoutMode(CurrentQueueKey) = ActionCenterLayoutMode.FlatBulk
        End If
        UpdateBulkModeStrip()
    End Sub

    ''' <summary>
    ''' Cleanup mode overrides the queue and always gives FlatBulk. Otherwise only REBUILD, matched
    ''' after trimming and upper-casing, is flat, and every other key groups by patient.
    ''' </summary>
    Private Function GetPreferredActionCenterLayoutMode(queueKey As String) As ActionCenterLayoutMode
        If IsFollowUpCleanupMode Then Return ActionCenterLayoutMode.FlatBulk
        Select Case queueKey.Trim().ToUpper()
            Case "REBUILD"
                Return ActionCenterLayoutMode.FlatBulk
            Case Else
                Return ActionCenterLayoutMode.GroupedByPatient
        End Select
    End Function

    ''' <summary>
    ''' The queue key comes from the clicked control's Tag. A missing or blank Tag does nothing.
    ''' </summary>
    Private Sub QueueRow_Click(sender As Object, e As EventArgs)
        Dim key As String = ""
        Dim ctrl As Control = TryCast(sender, Control)
        If ctrl IsNot Nothing AndAlso ctrl.Tag IsNot Nothing Then
            key = ctrl.Tag.ToString()
        End If
        If key.Trim().Length > 0 Then
            SelectQueue(key)
        End If
    End Sub

    ''' <summary>
    ''' Each SetQueueSummary call may overwrite dv.RowFilter to count its own queue. The grid's
    ''' current filter is saved first and put back afterwards, so the visible rows do not change.
    ''' ACTIONTASKS and SECWATCH pass an empty filter because their branches never use it.
    ''' </summary>
    Private Sub UpdateQueueSummaries()
        If dv Is Nothing Then Exit Sub
        If QueueRows Is Nothing Then Exit Sub

        Dim savedFilter As String = dv.RowFilter

        SetQueueSummary("FOLLOWUP", GetQueueFilter("FOLLOWUP"))
        SetQueueSummary("SECONDARY", GetQueueFilter("SECONDARY"))
        SetQueueSummary("DENIALS", GetQueueFilter("DENIALS"))
        SetQueueSummary("REBUILD", GetQueueFilter("REBUILD"))
        SetQueueSummary("RECENT", GetQueueFilter("RECENT"))
        SetQueueSummary("ACTIONTASKS", "")
        SetQueueSummary("SECWATCH", "")

        dv.RowFilter = savedFilter
    End Sub

    ''' <summary>
    ''' Queues without a count label are skipped. DENIALS, REBUILD, ACTIONTASKS and SECWATCH return
    ''' early with figures from their own summary calls. All other keys are counted by filtering dv,
    ''' so the caller must restore dv.RowFilter.
    ''' </summary>
    Private Sub SetQueueSummary(key As String, filter As String)
        If Not QueueCountLabels.ContainsKey(key) Then Exit Sub
        Try
            If key = "DENIALS" Then
                Dim openRejectedCount As Integer = 0
                Dim openRejectedBalance As Decimal = 0D
                ClaimResponseImporter.GetOpenRejectedSummary(openRejectedCount, openRejectedBalance)
                ' The badge shows the open rejected claim count, and the subtitle reads "all
                ' clear" when that count is zero.
                SetQueueDisplay(key, openRejectedCount, If(openRejectedCount = 0, "all clear", openRejectedCount.ToString() + " claims"), openRejectedBalance)
                Exit Sub
            ElseIf key = "REBUILD" Then
                Dim rebuildPatientCount As Integer = 0
                Dim rebuildBalance As Decimal = 0D
                GetReadyToRebuildSummary(rebuildPatientCount, rebuildBalance)
                SetQueueDisplay(key, rebuildPatientCount, If(rebuildPatientCount = 0, "all clear", rebuildPatientCount.ToString() + " patients"), rebuildBalance)
                Exit Sub
            ElseIf key = "ACTIONTASKS" Then
                Dim actionCount As Integer = 0
                Dim actionBalance As Decimal = 0D
                GetActionTasksSummary(actionCount, actionBalance)
                Dim overdueCount As Integer = GetActionTasksOverdueCount()
                ' An overdue count takes precedence in the subtitle. For example, 5 tasks with 2
                ' overdue give badge 5 and subtitle "2 overdue". With none overdue the subtitle
                ' shows "5 tasks", or "all clear" at zero.
                Dim actionSubtitle As String = If(overdueCount > 0, overdueCount.ToString() + " overdue", If(actionCount = 0, "all clear", actionCount.ToString() + " tasks"))
                SetQueueDisplay(key, actionCount, actionSubtitle, actionBalance)
                Exit Sub
            ElseIf key = "SECWATCH" Then
                Dim watchCount As Integer = 0
                Dim watchBalance As Decimal = 0D
                GetSecondaryWatchSummary(watchCount, watchBalance)
                Dim reviewDue As Integer = GetSecondaryWatchDueCount()
                ' Same precedence as action tasks: any claims due for review replace the watching
                ' count in the subtitle.
                Dim watchSubtitle As String = If(reviewDue > 0, reviewDue.ToString() + " due for review", If(watchCount = 0, "all clear", watchCount.ToString() + " watching"))
                SetQueueDisplay(key, watchCount, watchSubtitle, watchBalance)
                Exit Sub
            End If
            dv.RowFilter = filter
            Dim total As Decimal = GetViewBalanceTotal(dv)
            Dim patientCount As Integer = GetViewPatientCount(dv)
            Dim subtitle As String = If(patientCount = 0, "all clear", patientCount.ToString() + " patients")
            ' For filtered queues the badge counts claim rows, while the subtitle counts distinct
            ' patients. For example, 7 claims across 3 patients give badge 7 and subtitle "3
            ' patients".
            SetQueueDisplay(key, dv.Count, subtitle, total)
            If key = "FOLLOWUP" Then
                AppendRcmLearnTimingLog("RcmFollowUpCountCompare", "Action Center FOLLOWUP count = " & dv.Count.ToString() & Environment.NewLine & _
                    "Shared source used = GetSharedFollowUpAlertSummary")
            End If
        Catch
            ' Any failure while summarising shows zeros and "all clear" rather than an error.
            SetQueueDisplay(key, 0, "all clear", 0D)
        End Try
    End Sub
    ''' <summary>
    ''' Each label is optional and is checked separately. The total uses the current culture's
    ''' currency format with no decimals.
    ''' </summary>
    Private Sub SetQueueDisplay(key As String, badgeCount As Integer, subtitle As String, total As Decimal)
        If QueueBadgeLabels.ContainsKey(key) Then
            QueueBadgeLabels(key).Text = badgeCount.ToString()
        End If
        If QueueCountLabels.ContainsKey(key) Then
            QueueCountLabels(key).Text = subtitle
        End If
        If QueueTotalLabels.ContainsKey(key) Then
            QueueTotalLabels(key).Text = total.ToString("c0")
        End If
    End Sub
    ''' <summary>
    ''' Each row contributes BALANCE, or AMOUNT only when BALANCE is absent or null. Rows with
    ''' neither add nothing. For example, a row with BALANCE 100 and a row with null BALANCE but
    ''' AMOUNT 40 total 140. A null view gives 0.
    ''' </summary>
    Private Function GetViewBalanceTotal(view As DataView) As Decimal
        Dim total As Decimal = 0D
        If view Is Nothing Then Return total
        For i As Integer = 0 To view.Count - 1
            If view.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(view(i)("BALANCE")) Then
                total += CDec(view(i)("BALANCE"))
            ElseIf view.Table.Columns.Contains("AMOUNT") AndAlso Not IsDBNull(view(i)("AMOUNT")) Then
                total += CDec(view(i)("AMOUNT"))
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' IDPATIENT is preferred, taken as text untrimmed. RCMPATIENT is used otherwise, trimmed and
    ''' upper-cased, so " smith " and "SMITH" count as one patient. Rows with no usable key are not
    ''' counted. A null view gives 0.
    ''' </summary>
    Private Function GetViewPatientCount(view As DataView) As Integer
        Dim seen As New HashSet(Of String)
        If view Is Nothing Then Return 0
        For i As Integer = 0 To view.Count - 1
            Dim key As String = ""
            If view.Table.Columns.Contains("IDPATIENT") AndAlso Not IsDBNull(view(i)("IDPATIENT")) Then
                key = view(i)("IDPATIENT").ToString()
            ElseIf view.Table.Columns.Contains("RCMPATIENT") AndAlso Not IsDBNull(view(i)("RCMPATIENT")) Then
                key = view(i)("RCMPATIENT").ToString().Trim().ToUpper()
            End If
            If key.Trim().Length > 0 AndAlso Not seen.Contains(key) Then seen.Add(key)
        Next
        Return seen.Count
    End Function
    ''' <summary>
    ''' FOLLOWUP, PATIENT and any unknown key all fall through to "Needs Follow-Up".
    ''' </summary>
    Private Function GetCurrentQueueTitle() As String
        Select Case CurrentQueueKey
            Case "DENIALS" : Return "Rejections / Denials"
            Case "REBUILD" : Return "Ready to Rebill"
            Case "SECONDARY" : Return "Ready for Secondary"
            Case "RECENT" : Return "Primary Watch"
            Case "ACTIONTASKS" : Return "Action Tasks"
            Case "SECWATCH" : Return "Secondary Watch"
            Case Else : Return "Needs Follow-Up"
        End Select
    End Function
    ''' <summary>
    ''' Only two queues have a description. An empty result hides the description label in
    ''' UpdateRcmMetrics.
    ''' </summary>
    Private Function GetCurrentQueueDescription() As String
        Select Case CurrentQueueKey
            Case "RECENT" : Return "Monitoring mode — claims are aging but not yet overdue for active follow-up."
            Case "SECWATCH" : Return "Primary payment posted, secondary insurance on file, no secondary activity detected. Review and manually send if needed."
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' At least four metric cards are required. Metrics come from the claim-response, action-task
    ''' or secondary-watch view when that queue is active, and otherwise from dv with whatever
    ''' filter is currently applied.
    ''' </summary>
    Private Sub UpdateRcmMetrics()
        If MetricValueLabels Is Nothing OrElse MetricValueLabels.Count < 4 Then Exit Sub
        Dim totalBalance As Decimal = 0D
        Dim totalCount As Integer = 0
        Dim patientCount As Integer = 0
        Dim avgBalance As Decimal = 0D

        Dim metricsView As DataView = If(IsClaimResponseQueue(), dvClaimResponseEvents, If(IsActionTasksQueue(), dvActionTasks, If(IsSecondaryWatchQueue(), dvSecondaryWatch, dv)))
        If metricsView IsNot Nothing Then
            totalBalance = GetViewBalanceTotal(metricsView)
            totalCount = metricsView.Count
            patientCount = GetViewPatientCount(metricsView)
            ' The average is taken per claim, not per patient. For example, 3 claims totalling
            ' 1000 give 333.33, shown as $333 by the "c0" format.
            If totalCount > 0 Then avgBalance = totalBalance / totalCount
        End If

        If LbRcmPageTitle IsNot Nothing Then LbRcmPageTitle.Text = GetCurrentQueueTitle()
        ' This generic subtitle is replaced below for ACTIONTASKS and SECWATCH.
        If LbRcmPageSubtitle IsNot Nothing Then LbRcmPageSubtitle.Text = totalCount.ToString() + " claims • " + patientCount.ToString() + " patients • last updated " + LastScanTime.ToString("h:mm tt")
        If LbRcmPageDescription IsNot Nothing Then
            Dim desc As String = GetCurrentQueueDescription()
            LbRcmPageDescription.Text = desc
            LbRcmPageDescription.Visible = desc.Length > 0
        End If

        Select Case CurrentQueueKey
            Case "ACTIONTASKS"
                Dim taskOverdue As Integer = 0
                Dim taskDueToday As Integer = 0
                Dim taskUpcoming As Integer = 0
                If dvActionTasks IsNot Nothing Then
                    For i As Integer = 0 To dvActionTasks.Count - 1
                        ' Only the exact statuses Overdue, Due Today and Upcoming are tallied
                        ' after trimming. Any other status is counted in the total but in none of
                        ' the first three cards.
                        Dim taskStatus As String = Convert.ToString(dvActionTasks(i)("RCMSTATUS")).Trim()
                        Select Case taskStatus
                            Case "Overdue"
                                taskOverdue += 1
                            Case "Due Today"
                                taskDueToday += 1
                            Case "Upcoming"
                                taskUpcoming += 1
                        End Select
                    Next
                End If
                Dim completedToday As Integer = GetActionTasksCompletedTodayCount()
                If LbRcmPageSubtitle IsNot Nothing Then LbRcmPageSubtitle.Text = totalCount.ToString() + " total tasks"
                MetricValueLabels(0).Text = taskOverdue.ToString() : MetricCaptionLabels(0).Text = "OVERDUE"
                MetricValueLabels(1).Text = taskDueToday.ToString() : MetricCaptionLabels(1).Text = "DUE TODAY"
                MetricValueLabels(2).Text = taskUpcoming.ToString() : MetricCaptionLabels(2).Text = "UPCOMING"
                MetricValueLabels(3).Text = completedToday.ToString() : MetricCaptionLabels(3).Text = "COMPLETED TODAY"
                Exit Select
            Case "SECONDARY"
                MetricValueLabels(0).Text = totalBalance.ToString("c0") : MetricCaptionLabels(0).Text = "READY TO BILL"
                MetricValueLabels(1).Text = totalCount.ToString() : MetricCaptionLabels(1).Text = "CLAIMS WAITING"
                MetricValueLabels(2).Text = patientCount.ToString() : MetricCaptionLabels(2).Text = "PATIENTS AFFECTED"
                MetricValueLabels(3).Text = avgBalance.ToString("c0") : MetricCaptionLabels(3).Text = "AVG SECONDARY BAL"
                Exit Select
            Case "SECWATCH"
                Dim watchCount As Integer = 0
                Dim reviewCount As Integer = 0
                If dvSecondaryWatch IsNot Nothing Then
                    For i As Integer = 0 To dvSecondaryWatch.Count - 1
                        ' As with tasks, statuses other than Watching and Due for Review are left
                        ' out of both counts.
                        Dim watchStatus As String = Convert.ToString(dvSecondaryWatch(i)("RCMSTATUS")).Trim()
                        Select Case watchStatus
                            Case "Watching" : watchCount += 1
                            Case "Due for Review" : reviewCount += 1
                        End Select
                    Next
                End If
                If LbRcmPageSubtitle IsNot Nothing Then LbRcmPageSubtitle.Text = totalCount.ToString() + " total claims"
                MetricValueLabels(0).Text = totalBalance.ToString("c0") : MetricCaptionLabels(0).Text = "TOTAL BALANCE"
                MetricValueLabels(1).Text = reviewCount.ToString() : MetricCaptionLabels(1).Text = "DUE FOR REVIEW"
                MetricValueLabels(2).Text = watchCount.ToString() : MetricCaptionLabels(2).Text = "WATCHING"
                MetricValueLabels(3).Text = avgBalance.ToString("c0") : MetricCaptionLabels(3).Text = "AVG BALANCE"
                Exit Select
            Case "PATIENT"
                MetricValueLabels(0).Text = totalBalance.ToString("c0") : MetricCaptionLabels(0).Text = "PATIENT BALANCE"
                MetricValueLabels(1).Text = totalCount.ToString() : MetricCaptionLabels(1).Text = "CLAIMS WAITING"
                MetricValueLabels(2).Text = patientCount.ToString() : MetricCaptionLabels(2).Text = "PATIENTS AFFECTED"
                MetricValueLabels(3).Text = avgBalance.ToString("c0") : MetricCaptionLabels(3).Text = "AVG PATIENT BAL"
                Exit Select
            Case Else
                MetricValueLabels(0).Text = totalBalance.ToString("c0") : MetricCaptionLabels(0).Text = "TOTAL AT RISK"
                MetricValueLabels(1).Text = totalCount.ToString() : MetricCaptionLabels(1).Text = "CLAIMS FLAGGED"
                MetricValueLabels(2).Text = patientCount.ToString() : MetricCaptionLabels(2).Text = "PATIENTS AFFECTED"
                MetricValueLabels(3).Text = avgBalance.ToString("c0") : MetricCaptionLabels(3).Text = "AVG PER CLAIM"
                Exit Select
        End Select

        ' Runs after the switch. When there are six or more cards, cards 3 to 5 are set to "N/A"
        ' in grey, replacing what the switch wrote to card 3.
        UpdateAverageDaysToPaymentMetrics()
        If LbAutoMonitor IsNot Nothing Then
            ' The last scan time is shown in 12-hour form, for example 9:05 AM.
            LbAutoMonitor.Text = "●  Auto-monitoring active  ·  Last scan " + LastScanTime.ToString("h:mm tt") + "  ·  Next in 13 min"
        End If
    End Sub
    ''' <summary>
    ''' Leaves the cards alone unless at least six exist, since it writes to indexes 3 to 5.
    ''' </summary>
    Private Sub UpdateAverageDaysToPaymentMetrics()
        If MetricValueLabels Is Nothing OrElse MetricValueLabels.Count < 6 Then Exit Sub
        SetAverageDaysMetric(3, Nothing)
        SetAverageDaysMetric(4, Nothing)
        SetAverageDaysMetric(5, Nothing)
    End Sub
    ''' <summary>
    ''' A missing value shows "N/A" in grey. Otherwise the colour bands are green up to 14 days,
    ''' amber from 15 to 30, and red above 30. For example, 14 is green, 15 is amber and 31 is red.
    ''' </summary>
    Private Sub SetAverageDaysMetric(index As Integer, avgDays As Integer?)
        If Not avgDays.HasValue Then
            MetricValueLabels(index).Text = "N/A"
            MetricValueLabels(index).ForeColor = Color.FromArgb(120, 120, 120)
            Exit Sub
        End If
        MetricValueLabels(index).Text = avgDays.Value.ToString()
        If avgDays.Value <= 14 Then
            MetricValueLabels(index).ForeColor = Color.FromArgb(23, 125, 60)
        ElseIf avgDays.Value <= 30 Then
            MetricValueLabels(index).ForeColor = Color.FromArgb(170, 115, 0)
        Else
            MetricValueLabels(index).ForeColor = Color.FromArgb(190, 40, 40)
        End If
    End Sub
    ''' <summary>
    ''' Workers' comp takes precedence over paperOnly. paperOnly selects insurers without a Medicare
    ''' id, and the default selects insurers with one. Both of those exclude workers' comp.
    ''' </summary>
    Private Function GetAverageDaysToPayment(paperOnly As Boolean, workersCompOnly As Boolean) As Integer?
        Try
            Dim insuranceFilter As String = ""
            If workersCompOnly Then
                insuranceFilter = " AND IFNULL(I.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString & " "
            ElseIf paperOnly Then
                insuranceFilter = " AND IFNULL(I.IDMEDICARE,0) = 0 AND IFNULL(I.IDINSTYPE,0) <> " & Main.DM.InsTypePB33.IdWorkersComp.ToString & " "
            Else
                insuranceFilter = " AND IFNULL(I.IDMEDICARE,0) > 0 AND IFNULL(I.IDINSTYPE,0) <> " & Main.DM.InsTypePB33.IdWorkersComp.ToString & " "
            End If

            ' For each claim, the query takes the earliest billed entry and the earliest payment
            ' entry in PAYNADJ. It keeps only claims that have both and were paid on or after
            ' billing, then averages the day gaps. The insurer comes from the claim's insurance
            ' detail and falls back to the claim's own IDINSUR. For example, gaps of 20 and 10
            ' days average 15.
            Dim sql As String =
                "SELECT AVG(DATEDIFF(PAY.PAYDATE, BILL.BILLDATE)) AS AVGDAYS " &
                "FROM CLAIMS C " &
                "INNER JOIN (" &
                "SELECT IDCLAIMS, MIN(PNBDATE) AS BILLDATE " &
                "FROM PAYNADJ " &
                "WHERE PNBTYPE = " & Main.CN_BILLED_2.ToString() & " " &
                "GROUP BY IDCLAIMS" &
                ") BILL ON BILL.IDCLAIMS = C.ID " &
                "INNER JOIN (" &
                "SELECT IDCLAIMS, MIN(PNBDATE) AS PAYDATE " &
                "FROM PAYNADJ " &
                "WHERE PNBTYPE = " & Main.CN_PAYMENT_1.ToString() & " " &
                "GROUP BY IDCLAIMS" &
                ") PAY ON PAY.IDCLAIMS = C.ID " &
                "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                "LEFT JOIN INSUR I ON I.ID = IFNULL(IDET.IDINSUR, C.IDINSUR) " &
                "WHERE PAY.PAYDATE >= BILL.BILLDATE " & insuranceFilter

            Dim avgText As String = Main.DM.GetDataFieldString(sql).Trim()
            Dim avgValue As Decimal
            If Decimal.TryParse(avgText, avgValue) Then
                ' Decimal rounding with Math.Round defaults to round-half-to-even, so 12.5 becomes
                ' 12 and 13.5 becomes 14.
                Return Convert.ToInt32(Math.Round(avgValue, 0))
            End If
        Catch
        End Try
        ' Returns Nothing when the query fails or its text does not parse as a number, for example
        ' when no claims match.
        Return Nothing
    End Function
End Class
