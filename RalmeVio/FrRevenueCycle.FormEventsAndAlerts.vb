Imports RalmeVio.Declarations
Imports RalmeVio.Utilities
Imports RalmeVio.CMS1500
Imports MySql.Data.MySqlClient
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.Windows.Forms
Imports ClosedXML.Excel
Imports System.Linq
Imports System.Net.Sockets
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Fills the display columns on every row of the underlying table, not only rows visible
    ''' through the view's filter. Values depend only on CurrentQueueKey: "REBUILD" gives Rebill
    ''' claim / Ready to Rebill / Rebill, and any other queue gives Fix &amp; resubmit / Needs
    ''' Correction / Open Claim. Exits silently when there is no view or table.
    ''' </summary>
    Private Sub ApplyClaimResponseNextSteps(view As DataView)
        If view Is Nothing OrElse view.Table Is Nothing Then Exit Sub

        ' Missing columns are added so the assignments in the loop cannot fail on an absent
        ' column; an existing column is kept, and its values are overwritten below.
        If Not view.Table.Columns.Contains("RCMNEXTSTEP") Then view.Table.Columns.Add("RCMNEXTSTEP", GetType(String))
        If Not view.Table.Columns.Contains("RCMSTATUS") Then view.Table.Columns.Add("RCMSTATUS", GetType(String))
        If Not view.Table.Columns.Contains("RCMFOLLOWACTION") Then view.Table.Columns.Add("RCMFOLLOWACTION", GetType(String))

        Dim nextStep As String = If(CurrentQueueKey = "REBUILD", "Rebill claim", "Fix & resubmit")

        For Each row As DataRow In view.Table.Rows
            row("RCMNEXTSTEP") = nextStep
            row("RCMSTATUS") = If(CurrentQueueKey = "REBUILD", "Ready to Rebill", "Needs Correction")
            row("RCMFOLLOWACTION") = If(CurrentQueueKey = "REBUILD", "Rebill", "Open Claim")
            ' CLEANREASON is rewritten only in the REBUILD queue and only when the column exists;
            ' e.g. " guided modifier correction saved" becomes "Modifier changed".
            If CurrentQueueKey = "REBUILD" AndAlso row.Table.Columns.Contains("CLEANREASON") Then
                row("CLEANREASON") = GetReadyToRebillCorrectionText(row("CLEANREASON"))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps a stored correction note to a short label. Nothing, DBNull and blank text all give
    ''' "Claim corrected", and the known saved-note texts match case-insensitively after trimming.
    ''' Any other text comes back trimmed but otherwise unchanged, e.g. "  Claim Corrected " →
    ''' "Claim corrected", "Payer ID fixed " → "Payer ID fixed".
    ''' </summary>
    Private Function GetReadyToRebillCorrectionText(value As Object) As String
        Dim correctionText As String = ""
        If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
            correctionText = value.ToString().Trim()
        End If

        If correctionText.Length = 0 Then Return "Claim corrected"
        If String.Equals(correctionText, "Guided billing correction saved", StringComparison.OrdinalIgnoreCase) Then Return "Claim corrected"
        If String.Equals(correctionText, "Claim Corrected", StringComparison.OrdinalIgnoreCase) Then Return "Claim corrected"
        If String.Equals(correctionText, "Guided modifier correction saved", StringComparison.OrdinalIgnoreCase) Then Return "Modifier changed"
        Return correctionText
    End Function

    Private Sub EnsureClaimResponseWorkflowColumns()
        Try
            ' Without the table there is nothing to alter, so the column checks below are skipped.
            If Not ClaimResponseEventsTableExists() Then
                Exit Sub
            End If

            ' Each column is checked on its own, so a repeated run adds only the columns still
            ' missing.
            EnsureClaimResponseColumn("RESOLUTIONSTATUS", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN RESOLUTIONSTATUS VARCHAR(25) NULL")
            EnsureClaimResponseColumn("RESOLUTIONNOTE", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN RESOLUTIONNOTE VARCHAR(255) NULL")
            EnsureClaimResponseColumn("REBUILTDATE", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN REBUILTDATE DATETIME NULL")
        Catch
            'Status labels are optional workflow metadata. The grid still falls back safely when the live table is older.
        End Try
    End Sub

    ''' <summary>
    ''' True only when SHOW TABLES returns at least one row; any exception gives False, so a failed
    ''' check is treated like a missing table.
    ''' </summary>
    Private Function ClaimResponseEventsTableExists() As Boolean
        Try
            Dim dv = DM.GetData("SHOW TABLES LIKE 'CLAIMRESPONSEEVENTS'", True)
            Return dv IsNot Nothing AndAlso dv.Count > 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the supplied ALTER only when SHOW COLUMNS finds no match. Exceptions are not caught
    ''' here; EnsureClaimResponseWorkflowColumns wraps its calls in a Try.
    ''' </summary>
    Private Sub EnsureClaimResponseColumn(columnName As String, alterSql As String)
        Dim dv = DM.GetData("SHOW COLUMNS FROM CLAIMRESPONSEEVENTS LIKE '" & columnName & "'", True)
        If dv Is Nothing OrElse dv.Count = 0 Then
            DM.Execute(alterSql)
        End If
    End Sub

    ''' <summary>
    ''' Same check-then-alter pattern for the follow-up snooze date on CLAIMS. There is no Try here,
    ''' so a failure reaches the caller.
    ''' </summary>
    Private Sub EnsureClaimsFollowUpSnoozeColumn()
        Dim dv = DM.GetData("SHOW COLUMNS FROM CLAIMS LIKE 'RCMFOLLOWUPSNOOZEUNTIL'", True)
        If dv Is Nothing OrElse dv.Count = 0 Then
            DM.Execute("ALTER TABLE CLAIMS ADD COLUMN RCMFOLLOWUPSNOOZEUNTIL DATE NULL")
        End If
    End Sub

    Private Sub EnsureTodoListIdClaimsColumn()
        Try
            Dim dv = DM.GetData("SHOW COLUMNS FROM TODOLIST LIKE 'IDCLAIMS'", True)
            If dv Is Nothing OrElse dv.Count = 0 Then
                DM.Execute("ALTER TABLE TODOLIST ADD COLUMN IDCLAIMS INTEGER DEFAULT 0")
                DM.Execute("UPDATE TODOLIST SET IDCLAIMS = CAST(SUBSTRING_INDEX(SUBSTRING_INDEX(TEXT,'(Claim ',- 1),')',1) AS UNSIGNED) WHERE DONE = 0 AND TEXT LIKE '%Action Center follow-up:%' AND TEXT LIKE '%(Claim %' AND IFNULL(IDCLAIMS,0) = 0")
            End If
        Catch
        End Try
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        ' Same busy check as FormClosing, so the button cannot close the form mid-load.
        If bgw.IsBusy Then
            LbStatus.Text = "Please wait for analysis to finish before closing"
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and always sets e.Result to an RcOpenTiming, even on a failed
    ''' load, so the completion handler gets timing data. When LoadData returns False, Learn is
    ''' skipped and RowCount is 0.
    ''' </summary>
    Private Sub bgw_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        Dim timing As New RcOpenTiming
        timing.FormOpenStart = Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
        Dim backgroundStopwatch = Stopwatch.StartNew()
        Dim stepStopwatch = Stopwatch.StartNew()

        If Not LoadData() Then
            timing.LoadDataMs = stepStopwatch.ElapsedMilliseconds
            timing.RowCount = 0
            timing.BackgroundMs = backgroundStopwatch.ElapsedMilliseconds
            e.Result = timing
            Exit Sub
        End If

        timing.LoadDataMs = stepStopwatch.ElapsedMilliseconds
        ' dv is the form's shared view that LoadData fills; its count here is the number of rows
        ' returned.
        timing.RowCount = If(dv Is Nothing, 0, dv.Count)
        ' Restarted so LearnMs measures only Learn, not the load before it.
        stepStopwatch.Restart()
        Learn(False)
        timing.LearnMs = stepStopwatch.ElapsedMilliseconds
        timing.BackgroundMs = backgroundStopwatch.ElapsedMilliseconds
        e.Result = timing
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the given view, reconfigures its columns and refreshes the
    ''' selected-claim context. A view with zero rows leaves the previous binding in place.
    ''' </summary>
    Private Sub DoReassign(dv As DataView)
        If dv IsNot Nothing AndAlso dv.Count = 0 Then
            Exit Sub
        End If

        GridClaims.DataSource = dv
        ConfigureRcmGridColumns()
        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' For each row, copies the alert days and alert insurer from the columns of the payer the
    ''' claim is billed to into ALERTDAYS and IDINSURRESP. Patient-billed rows get 0 for both, which
    ''' keeps them out of the SetDataAlerts filters because those require ALERTDAYS &gt; 0. Rows
    ''' with any other BILLTO value are left as they are.
    ''' </summary>
    Private Sub LoadDataAlerts(Optional IsSetAlerts As Boolean = True)
        Dim lastResp As Integer
        For i As Integer = 0 To dv.Count - 1
            Dim billto = CInt(dv(i).Item("BILLTO"))
            If billto = PRIMARY Then
                lastResp = CInt(dv(i).Item("IDINSURPRI"))
                dv(i).Item("ALERTDAYS") = CInt(dv(i).Item("PRI_ALERTDAYS"))
                dv(i).Item("IDINSURRESP") = CInt(dv(i).Item("PRI_ALERTIDINSUR"))
            ElseIf billto = SECONDARY Then
                lastResp = CInt(dv(i).Item("IDINSURSEC"))
                dv(i).Item("ALERTDAYS") = CInt(dv(i).Item("SEC_ALERTDAYS"))
                dv(i).Item("IDINSURRESP") = CInt(dv(i).Item("SEC_ALERTIDINSUR"))
            ElseIf billto = TERTIARY Then
                lastResp = CInt(dv(i).Item("IDINSURTER"))
                dv(i).Item("ALERTDAYS") = CInt(dv(i).Item("TER_ALERTDAYS"))
                dv(i).Item("IDINSURRESP") = CInt(dv(i).Item("TER_ALERTIDINSUR"))
            ElseIf billto = PATIENT Then
                dv(i).Item("ALERTDAYS") = 0
                dv(i).Item("IDINSURRESP") = 0
            End If
        Next

        ' Pass False to fill the columns now and build the alert counts later.
        If IsSetAlerts Then SetDataAlerts()
    End Sub

    ''' <summary>
    ''' Builds per-level overdue lists by temporarily replacing dv.RowFilter. A row counts when
    ''' DAYSSINCELASTBILLED is strictly greater than a positive ALERTDAYS and ISIGNORE is 0. E.g.
    ''' ALERTDAYS 30 with 31 days counts, 30 days does not, and ALERTDAYS 0 never counts. Each
    ''' result is copied into its own table, so later filter changes on dv do not alter it.
    ''' </summary>
    Private Sub SetDataAlerts()
        ' Empty clones share dv's columns, so a level whose view is not replaced below shows a
        ' count of zero.
        Dim dvPriAlerts = dv.Table.Clone.DefaultView
        Dim dvSecAlerts = dv.Table.Clone.DefaultView
        Dim dvTerAlerts = dv.Table.Clone.DefaultView
        Dim dvPatAlerts = dv.Table.Clone.DefaultView

        ' Saved so the user's current filter comes back after the temporary ones.
        Dim Filter = dv.RowFilter
        Try
            dv.RowFilter = " (BILLTO = 0) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) "
            dvPriAlerts = dv.ToTable.Copy.DefaultView

            dv.RowFilter = " (BILLTO = 1) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) "
            dvSecAlerts = dv.ToTable.Copy.DefaultView

            dv.RowFilter = " (BILLTO = 2) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) "
            dvTerAlerts = dv.ToTable.Copy.DefaultView
        Finally
            ' Finally restores the filter even when an expression fails to evaluate; that
            ' exception then propagates, and the boxes below are not updated.
            dv.RowFilter = Filter
        End Try

        TxPriAlert.Text = dvPriAlerts.Count.ToString
        ' The Tag keeps the matching rows alongside the count shown in the box.
        TxPriAlert.Tag = dvPriAlerts

        TxSecAlert.Text = dvSecAlerts.Count.ToString
        TxSecAlert.Tag = dvSecAlerts

        TxTerAlert.Text = dvTerAlerts.Count.ToString
        TxTerAlert.Tag = dvTerAlerts

        TxPatAlert.Text = dvPatAlerts.Count.ToString
        TxPatAlert.Tag = dvPatAlerts

    End Sub

    ''' <summary>
    ''' Looks up the nonpayment alert days and insurer id for one insurance-detail row. A missing
    ''' detail row gives 0 and 0. Because of the LEFT JOIN, a detail with no matching INSUR row
    ''' returns NULLs, which also become 0. The result always carries the requested IdInsurDet.
    ''' </summary>
    Private Function GetInsurAlertDays(IdInsurDet As Integer) As InsurAlertDays
        Dim o As New InsurAlertDays
        Dim row As DataRow = DM.GetDataRow("SELECT I.NONPAYMENTALERTDAYS AS ALERTDAYS, I.ID  FROM INSURDETAILS IDET  LEFT JOIN INSUR I ON I.ID = IDET.IDINSUR  WHERE IDET.ID = " & IdInsurDet.ToString)
        o.IdInsurDet = IdInsurDet
        If row Is Nothing Then
            o.AlertDays = 0
            o.IdInsur = 0
            GetInsurAlertDays = o
            Exit Function
        End If
        ' The lowercase names still resolve because DataRow column lookup falls back to a
        ' case-insensitive match.
        o.AlertDays = If(IsDBNull(row("alertdays")), 0, CInt(row("alertdays")))
        o.IdInsur = If(IsDBNull(row("id")), 0, CInt(row("id")))
        GetInsurAlertDays = o
    End Function

    ''' <summary>
    ''' Runs on the UI thread after DoWork. Order matters: error check, alerts, filter and grid
    ''' position, totals, timing log, LearnComplete, pending navigation, then a pending refresh. Any
    ''' exception in this sequence re-enables the form and shows the innermost message.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        Try
            Dim opentiming As RcOpenTiming = Nothing
            Dim uiFinalizeStopwatch = Stopwatch.StartNew()
            Dim stepStopwatch = Stopwatch.StartNew()

            ' Reading e.Result when e.Error is set would throw, so the error is handled first.
            If e.Error IsNot Nothing Then
                LbStatus.Text = "Error"
                Me.Enabled = True
                MsgBox(GetDeepExceptionMessage(e.Error), MsgBoxStyle.Exclamation, "Action Center")
                Exit Sub
            End If

            ' TryCast yields Nothing rather than throwing for a missing result; a fresh timing
            ' object replaces it below.
            opentiming = TryCast(e.Result, RcOpenTiming)
            ProgressBar1.Value = 0
            LbStatus.Text = "Ready"
            ' IsLoaded is set before the dv check; NavigateToActionCenterClaim uses it together
            ' with dv to decide whether to navigate at once.
            IsLoaded = True

            'Here is the completion event

            Me.Enabled = True
            ' With no view, every later step is skipped, including pending navigation and the
            ' deferred refresh.
            If dv Is Nothing Then
                LbStatus.Text = "No claims loaded"
                Exit Sub
            End If
            If opentiming Is Nothing Then
                opentiming = New RcOpenTiming
            End If

            ' This stopwatch started at the top of the handler, so SetDataAlertsMs also includes
            ' the small status updates above.
            SetDataAlerts()
            opentiming.SetDataAlertsMs = stepStopwatch.ElapsedMilliseconds
            stepStopwatch.Restart()
            ApplyFilter()
            ' Runs after ApplyFilter so the saved position is applied to the grid as the filter
            ' left it.
            RestoreGridPositionAfterRefresh()
            opentiming.ApplyFilterMs = stepStopwatch.ElapsedMilliseconds
            ' These two figures come from fields ApplyFilter records, not from this stopwatch.
            opentiming.GridBindMs = LastApplyFilterGridBindMs
            opentiming.SummaryCardsMs = LastApplyFilterSummaryMs

            stepStopwatch.Restart()
            CalculateGrandTotals()
            opentiming.CalculateGrandTotalsMs = stepStopwatch.ElapsedMilliseconds

            stepStopwatch.Restart()
            CalculateSubTotals()
            opentiming.CalculateSubTotalsMs = stepStopwatch.ElapsedMilliseconds

            opentiming.UiFinalizeMs = uiFinalizeStopwatch.ElapsedMilliseconds
            ' With the startup stopwatch, the total is the real elapsed time since it started.
            ' Without it, the total is estimated as background plus UI time, e.g. 800 + 150 = 950
            ' ms, which leaves out any gap between the two.
            opentiming.TotalUntilUsableMs = If(OpenStartupStopwatch Is Nothing, opentiming.BackgroundMs + opentiming.UiFinalizeMs, OpenStartupStopwatch.ElapsedMilliseconds)
            ' Claim-response queues report the count of dvClaimResponseEvents rather than dv.
            If IsClaimResponseQueue() AndAlso dvClaimResponseEvents IsNot Nothing Then
                If CurrentQueueKey = "REBUILD" Then
                    LbStatus.Text = dvClaimResponseEvents.Count.ToString() & " claims ready to rebill found"
                Else
                    LbStatus.Text = dvClaimResponseEvents.Count.ToString() & " rejected claims found"
                End If
            Else
                LbStatus.Text = dv.Count.ToString() & " claims found | " & "Load " & opentiming.LoadDataMs.ToString() & "ms, Learn " & opentiming.LearnMs.ToString() & "ms, UI " & opentiming.UiFinalizeMs.ToString() & "ms"
            End If

            ' The ApplyFilterDetail block appears only when that text is not blank.
            Dim timingSummary = "FormOpenStart=" & opentiming.FormOpenStart & Environment.NewLine &
                "LoadData=" & opentiming.LoadDataMs.ToString() & "ms" & Environment.NewLine &
                "RowsReturned=" & opentiming.RowCount.ToString() & Environment.NewLine &
                "Learn=" & opentiming.LearnMs.ToString() & "ms" & Environment.NewLine &
                "SetDataAlerts/SummaryCards=" & opentiming.SetDataAlertsMs.ToString() & "ms" & Environment.NewLine &
                "ApplyFilter/GridRefresh=" & opentiming.ApplyFilterMs.ToString() & "ms" & Environment.NewLine &
                "GridBind=" & opentiming.GridBindMs.ToString() & "ms" & Environment.NewLine &
                "SummaryCards=" & opentiming.SummaryCardsMs.ToString() & "ms" & Environment.NewLine &
                If(LastApplyFilterDetail.Trim().Length > 0, "ApplyFilterDetail:" & Environment.NewLine & LastApplyFilterDetail & Environment.NewLine, "") &
                "CalculateGrandTotals=" & opentiming.CalculateGrandTotalsMs.ToString() & "ms" & Environment.NewLine &
                "CalculateSubTotals=" & opentiming.CalculateSubTotalsMs.ToString() & "ms" & Environment.NewLine &
                "Background=" & opentiming.BackgroundMs.ToString() & "ms" & Environment.NewLine &
                "UiFinalize=" & opentiming.UiFinalizeMs.ToString() & "ms" & Environment.NewLine &
                "TotalUntilUsable=" & opentiming.TotalUntilUsableMs.ToString() & "ms"
            AppendRcmLearnTimingLog("FrRevenueCycle.Open", timingSummary)

            ' Raised after totals and logging, so handlers see a fully loaded form.
            RaiseEvent LearnComplete()
            ' A navigation requested before loading finished is carried out now.
            ApplyPendingActionCenterTaskNavigation()
            Me.BringToFront()
            ' RefreshData set this flag because the worker was busy. The worker is idle by the
            ' time this event runs, so the reload can start now.
            If PendingActionCenterRefreshAfterBackground Then
                RefreshAfterCompletedAction()
            End If
        Catch ex As Exception
            Me.Enabled = True
            If LbStatus IsNot Nothing Then LbStatus.Text = "Action Center load error"
            MsgBox(GetDeepExceptionMessage(ex), MsgBoxStyle.Exclamation, "Action Center")
        End Try
    End Sub

    ''' <summary>
    ''' Follows InnerException to the innermost exception and returns its message, e.g. a database
    ''' error wrapped in other exceptions. A Nothing input returns the fixed text.
    ''' </summary>
    Private Function GetDeepExceptionMessage(ex As Exception) As String
        Dim deepEx = ex
        Do While deepEx IsNot Nothing AndAlso deepEx.InnerException IsNot Nothing
            deepEx = deepEx.InnerException
        Loop
        If deepEx Is Nothing Then Return "Action Center could not finish loading."
        Return deepEx.Message
    End Function

    Private Sub FrRevenueCycle_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Must run before the form is shown, since StartPosition only applies then. The defaults
    ''' (Integer.MinValue for position, 0 for size) make the bounds fail validation when nothing was
    ''' saved, so a first open is centred. Saved bounds that pass are applied manually, along with
    ''' the maximized state.
    ''' </summary>
    Private Sub RestoreActionCenterWindowBounds()
        MinimumSize = New Size(RCM_MIN_WIDTH, RCM_MIN_HEIGHT)

        Dim savedLeft = GetActionCenterWindowSetting("Left", Integer.MinValue)
        Dim savedTop = GetActionCenterWindowSetting("Top", Integer.MinValue)
        Dim savedWidth = GetActionCenterWindowSetting("Width", 0)
        Dim savedHeight = GetActionCenterWindowSetting("Height", 0)
        Dim savedState = GetSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, "WindowState", "Normal")
        Dim savedBounds = New Rectangle(savedLeft, savedTop, savedWidth, savedHeight)

        If Not IsValidActionCenterWindowBounds(savedBounds) Then
            StartPosition = FormStartPosition.CenterScreen
            ' Only the dimension below the minimum grows, e.g. 900x500 with minimums 1000x600
            ' becomes 1000x600.
            If ClientSize.Width < RCM_MIN_WIDTH OrElse ClientSize.Height < RCM_MIN_HEIGHT Then
                ClientSize = New Size(Math.Max(ClientSize.Width, RCM_MIN_WIDTH), Math.Max(ClientSize.Height, RCM_MIN_HEIGHT))
            End If
            Exit Sub
        End If

        StartPosition = FormStartPosition.Manual
        SetBounds(savedBounds.Left, savedBounds.Top, savedBounds.Width, savedBounds.Height)

        ' Case-insensitive; any other stored text gives Normal.
        If String.Compare(savedState, "Maximized", True) = 0 Then
            WindowState = FormWindowState.Maximized
        Else
            WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' A minimized window is not saved. When maximized, RestoreBounds supplies the normal-size
    ''' rectangle, so un-maximizing after a reopen still has a real size. Sizes below the minimum
    ''' are not written, so saved bounds always pass the size check when read back.
    ''' </summary>
    Private Sub SaveActionCenterWindowBounds()
        If WindowState = FormWindowState.Minimized Then Exit Sub
        Dim windowBounds = If(WindowState = FormWindowState.Normal, Me.Bounds, RestoreBounds)
        If windowBounds.Width < RCM_MIN_WIDTH OrElse windowBounds.Height < RCM_MIN_HEIGHT Then Exit Sub

        SaveSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, "Left", windowBounds.Left.ToString())
        SaveSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, "Top", windowBounds.Top.ToString())
        SaveSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, "Width", windowBounds.Width.ToString())
        SaveSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, "Height", windowBounds.Height.ToString())
        SaveSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, "WindowState", If(WindowState = FormWindowState.Maximized, "Maximized", "Normal"))
    End Sub

    ''' <summary>
    ''' The default is formatted as the fallback text, so an absent key yields defaultValue.
    ''' </summary>
    Private Function GetActionCenterWindowSetting(key As String, defaultValue As Integer) As Integer
        Dim value = defaultValue
        Integer.TryParse(GetSetting(RCM_SETTINGS_APP, RCM_SETTINGS_SECTION, key, defaultValue.ToString()), value)
        Return value
    End Function

    ''' <summary>
    ''' Bounds are valid only when they meet the minimum size and lie entirely inside one screen's
    ''' working area. A window spanning two monitors or partly off-screen, e.g. after a monitor is
    ''' removed, fails and falls back to centring.
    ''' </summary>
    Private Function IsValidActionCenterWindowBounds(savedBounds As Rectangle) As Boolean
        If savedBounds.Width < RCM_MIN_WIDTH OrElse savedBounds.Height < RCM_MIN_HEIGHT Then Return False
        For Each workScreen As Screen In Screen.AllScreens
            If workScreen.WorkingArea.Contains(savedBounds) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Closing is refused while the worker runs, so the load and its completion handler finish
    ''' before the form goes away. Bounds are saved only on a close that is allowed.
    ''' </summary>
    Private Sub FrRevenueCycle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If bgw.IsBusy Then
            e.Cancel = True
            LbStatus.Text = "Please wait for analysis to finish before closing"
            Exit Sub
        End If

        SaveActionCenterWindowBounds()
    End Sub

    Private Sub FrRevenueCycle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRcmLearnTimingLog("FrRevenueCycle.PreUI", "FormLoadStart=" & If(OpenStartupStopwatch Is Nothing, 0L, OpenStartupStopwatch.ElapsedMilliseconds).ToString() & "ms")
    End Sub

    Private Sub FrRevenueCycle_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The flag limits the log to the first paint only.
        If FirstPaintLogged Then Exit Sub
        FirstPaintLogged = True
        AppendRcmLearnTimingLog("FrRevenueCycle.PreUI", "FirstPaint=" & If(OpenStartupStopwatch Is Nothing, 0L, OpenStartupStopwatch.ElapsedMilliseconds).ToString() & "ms")
    End Sub

    Private Sub FrRevenueCycle_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        AppendRcmLearnTimingLog("FrRevenueCycle.PreUI", "ShownStart=" & If(OpenStartupStopwatch Is Nothing, 0L, OpenStartupStopwatch.ElapsedMilliseconds).ToString() & "ms")
        LbStatus.Text = "Loading claims ..."
        ProgressBar1.Minimum = 0
        ' The range stays at 0..1 with value 0 while loading; the completion handler resets the
        ' value.
        ProgressBar1.Maximum = 1
        ProgressBar1.Value = 0

        ' RunWorkerAsync throws InvalidOperationException on a busy worker, so it starts only when
        ' idle.
        If Not bgw.IsBusy = True Then
            bgw.RunWorkerAsync()
        End If

    End Sub

    Private Sub FrRevenueCycle_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LayoutRcmShell()
    End Sub

    ''' <summary>
    ''' In claim-response queues, clicking the follow-action cell in REBUILD rebuilds that one row,
    ''' and other clicks only refresh context. In other queues, the follow-action cell opens the
    ''' follow-up helper, the more-action cell opens the row menu, and a patient group row toggles
    ''' open or closed. Any other click, including header clicks with RowIndex -1, loads payments,
    ''' adjustments and contact info for the selected id.
    ''' </summary>
    Private Sub GridClaims_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridClaims.CellClick
        If IsClaimResponseQueue() Then
            If e.RowIndex >= 0 AndAlso e.RowIndex < GridClaims.Rows.Count _
                AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex < GridClaims.Columns.Count _
                AndAlso GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim().ToUpper() = "RCMFOLLOWACTION" _
                AndAlso CurrentQueueKey = "REBUILD" Then
                ' The selection is narrowed to the clicked row before BulkRebuildSelectedResponses
                ' runs on the selected responses.
                GridClaims.ClearSelection()
                GridClaims.Rows(e.RowIndex).Selected = True
                SetCurrentCellToFirstVisibleColumn(GridClaims.Rows(e.RowIndex))
                UpdateSelectedClaimContext()
                BulkRebuildSelectedResponses()
            Else
                UpdateSelectedClaimContext()
            End If
            Exit Sub
        End If

        If e.RowIndex >= 0 AndAlso e.RowIndex < GridClaims.Rows.Count Then
            Dim rowView = TryCast(GridClaims.Rows(e.RowIndex).DataBoundItem, DataRowView)
            If rowView IsNot Nothing Then
                If e.ColumnIndex >= 0 AndAlso e.ColumnIndex < GridClaims.Columns.Count Then
                    Dim columnName = GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim().ToUpper()
                    If columnName = "RCMFOLLOWACTION" Then
                        HandleRowFollowUpAction(rowView)
                        Exit Sub
                    ElseIf columnName = "RCMMOREACTION" Then
                        ShowRowActionMenu(e.RowIndex, e.ColumnIndex)
                        Exit Sub
                    End If
                End If

                If IsPatientGroupRow(rowView) Then
                    TogglePatientGroup(rowView)
                    GridClaims.ClearSelection()
                    UpdateSelectedClaimContext()
                    Exit Sub
                End If
            End If
        End If

        LoadDataGridPaynadj(GridClaims.GetSelectedId)
        GetClaimContactInfo(GridClaims.GetSelectedId())
        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' A group row is expanded if needed, and its first claim is selected and used. A claim row is
    ''' selected directly. The follow-up helper opens only for a real claim row; if no claim ends up
    ''' selected, nothing opens.
    ''' </summary>
    Private Sub HandleRowFollowUpAction(rowView As DataRowView)
        If rowView Is Nothing Then Exit Sub

        If IsPatientGroupRow(rowView) Then
            ' Expanding first lets SelectFirstClaimInPatientGroup, which searches only rows
            ' present in the grid, find a claim of the group.
            If Not ExpandedPatientKeys.Contains(ClaimField(rowView, "RCMPATIENTGROUPKEY")) Then
                TogglePatientGroup(rowView)
            End If
            SelectFirstClaimInPatientGroup(ClaimField(rowView, "RCMPATIENTGROUPKEY"))
            rowView = GetSelectedClaimView()
        Else
            SelectGridRowByDataRow(rowView.Row)
        End If

        If rowView Is Nothing OrElse IsPatientGroupRow(rowView) Then Exit Sub
        ShowFollowUpCallHelper(rowView)
    End Sub

    Private Sub ShowRowActionMenu(rowIndex As Integer, columnIndex As Integer)
        ' Uses the same group-expansion and selection steps as HandleRowFollowUpAction, so menu
        ' commands act on a claim row.
        If RowActionMenu Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= GridClaims.Rows.Count Then Exit Sub

        Dim rowView = TryCast(GridClaims.Rows(rowIndex).DataBoundItem, DataRowView)
        If rowView Is Nothing Then Exit Sub

        If IsPatientGroupRow(rowView) Then
            If Not ExpandedPatientKeys.Contains(ClaimField(rowView, "RCMPATIENTGROUPKEY")) Then
                TogglePatientGroup(rowView)
            End If
            SelectFirstClaimInPatientGroup(ClaimField(rowView, "RCMPATIENTGROUPKEY"))
        Else
            SelectGridRowByDataRow(rowView.Row)
        End If

        ' With cutOverflow True, only the visible part of the cell is returned; the menu opens at
        ' its bottom-left, in grid coordinates.
        Dim cellBounds = GridClaims.GetCellDisplayRectangle(columnIndex, rowIndex, True)
        RowActionMenu.Show(GridClaims, New Point(cellBounds.Left, cellBounds.Bottom))
    End Sub

    ''' <summary>
    ''' The first non-group grid row, in display order, whose group key matches becomes the only
    ''' selection. Returns False for a blank key or when no row matches.
    ''' </summary>
    Private Function SelectFirstClaimInPatientGroup(groupKey As String) As Boolean
        If groupKey.Trim().Length = 0 Then Return False

        For Each gridRow As DataGridViewRow In GridClaims.Rows
            Dim rowView = TryCast(gridRow.DataBoundItem, DataRowView)
            If rowView Is Nothing OrElse IsPatientGroupRow(rowView) Then Continue For

            If ClaimField(rowView, "RCMPATIENTGROUPKEY") = groupKey Then
                GridClaims.ClearSelection()
                gridRow.Selected = True
                SetCurrentCellToFirstVisibleColumn(gridRow)
                UpdateSelectedClaimContext()
                Return True
            End If
        Next

        Return False
    End Function

    Private Function SelectGridRowByDataRow(targetRow As DataRow) As Boolean
        If targetRow Is Nothing Then Return False

        For Each gridRow As DataGridViewRow In GridClaims.Rows
            Dim rowView = TryCast(gridRow.DataBoundItem, DataRowView)
            ' Rows are matched by reference, so an equal-valued DataRow from another table does
            ' not match.
            If rowView Is Nothing OrElse rowView.Row IsNot targetRow Then Continue For

            GridClaims.ClearSelection()
            gridRow.Selected = True
            SetCurrentCellToFirstVisibleColumn(gridRow)
            UpdateSelectedClaimContext()
            Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Stores the request in the pending fields, replacing any earlier one. It is applied at once
    ''' only after a load has finished; otherwise the completion handler applies it. A claim id of 0
    ''' or less is ignored and leaves any earlier request pending.
    ''' </summary>
    Friend Sub NavigateToActionCenterClaim(idClaim As Integer, idPatient As Integer, Optional openFollowUp As Boolean = False)
        If idClaim <= 0 Then Exit Sub
        PendingNavigateClaimId = idClaim
        PendingNavigatePatientId = idPatient
        PendingNavigateOpenFollowUp = openFollowUp
        If IsLoaded AndAlso dv IsNot Nothing AndAlso GridClaims IsNot Nothing Then
            ApplyPendingActionCenterTaskNavigation()
        End If
    End Sub

    Private Sub ApplyPendingActionCenterTaskNavigation()
        If PendingNavigateClaimId <= 0 OrElse dv Is Nothing OrElse GridClaims Is Nothing Then Exit Sub

        ' Copied to locals because the fields are cleared below, before the follow-up decision.
        Dim targetClaimId = PendingNavigateClaimId
        Dim targetPatientId = PendingNavigatePatientId
        Dim openFollowUp = PendingNavigateOpenFollowUp
        ' FOLLOWUP is preferred, RECENT is the second choice, and FOLLOWUP is the default when
        ' neither contains the claim. If selection fails, RECENT is retried, then all rows are
        ' searched.
        If IsActionCenterClaimInQueue(targetClaimId, "FOLLOWUP") Then
            SelectQueue("FOLLOWUP")
        ElseIf IsActionCenterClaimInQueue(targetClaimId, "RECENT") Then
            SelectQueue("RECENT")
        Else
            SelectQueue("FOLLOWUP")
        End If
        Dim selected = SelectActionCenterClaimRow(targetClaimId)
        If Not selected AndAlso IsActionCenterClaimInQueue(targetClaimId, "RECENT") Then
            SelectQueue("RECENT")
            selected = SelectActionCenterClaimRow(targetClaimId)
        End If
        If Not selected Then selected = SelectActionCenterClaimFromAllRows(targetClaimId)
        If LbStatus IsNot Nothing Then
            If selected Then
                LbStatus.Text = "Selected Action Center follow-up task claim"
            ElseIf targetPatientId > 0 Then
                ' When nothing is selected and no patient id was given, the status text is left
                ' unchanged.
                LbStatus.Text = "Action Center opened for patient " & targetPatientId.ToString() & "; linked claim is not in the current queue"
            End If
        End If
        ' Cleared whether or not the claim was found, so each request is applied only once.
        PendingNavigateClaimId = 0
        PendingNavigatePatientId = 0
        PendingNavigateOpenFollowUp = False
        If openFollowUp AndAlso selected AndAlso Not IsFollowUpCallHelperOpen() Then
            ' BeginInvoke queues the follow-up to run after the current event handling finishes on
            ' the UI thread.
            BeginInvoke(CType(AddressOf OpenSelectedFollowUpFromTaskNavigation, System.Windows.Forms.MethodInvoker))
        End If
    End Sub

    ''' <summary>
    ''' Reloads the claims through the background worker; its completion reapplies the filter and
    ''' the saved grid position. A request while the worker runs is kept for its completion.
    ''' </summary>
    Private Sub RefreshData()
        If bgw.IsBusy Then
            PendingActionCenterRefreshAfterBackground = True
            Exit Sub
        End If
        ' Cleared before starting, so a stale request does not trigger a second reload on
        ' completion.
        PendingActionCenterRefreshAfterBackground = False
        LbStatus.Text = "Loading claims ..."
        bgw.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' After an action changed claims: keeps the grid position already saved for it, or saves the
    ''' current one, and reloads.
    ''' </summary>
    Private Sub RefreshAfterCompletedAction()
        ' An id of 0 or less and an index below 0 mean no position is saved yet.
        If PendingRestoreSelectedClaimId <= 0 AndAlso PendingRestoreFirstDisplayedRowIndex < 0 Then CaptureGridRestorePosition()
        RefreshData()
    End Sub

End Class
