' Builds the code-made work area for the revenue-cycle form and positions everything in it.
' FormNew reloads the filter lists, sets up both grids and then calls SetupWorkLayout.
' SetupWorkLayout hides the form's existing group boxes and buttons, builds a full-size root panel
' from the Build* helpers, sizes it once through LayoutRcmShell and then selects a starting queue.
' LayoutRcmShell works out every position from the window size, the RCM_* constants and the
' visibility of the follow-up cleanup panels, so it can run again whenever any of these change.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    Private Sub FormNew()
        ' Refills the four filter lists first, so their data is in place before the shell is built
        ' and a queue is selected at the end of SetupWorkLayout.
        CmFacility.ReloadData()
        CmInsur.ReloadData()
        CmProvider.ReloadData()
        CmType.ReloadData()
        MinimumSize = New System.Drawing.Size(RCM_MIN_WIDTH, RCM_MIN_HEIGHT)
        ' Both grids are set up before SetupWorkLayout, which moves GridClaims into the grid band
        ' and selects a queue.
        Grid1Init()
        Grid2Init()
        SetupWorkLayout()
    End Sub
    Private Sub SetupWorkLayout()
        ' Layout is suspended while about a dozen panels and labels are created.
        ' ResumeLayout(False) then skips an immediate pass, because LayoutRcmShell sets every
        ' position explicitly afterwards.
        Me.SuspendLayout()
        ' Runs first, so these fields hold hidden instances instead of Nothing before any other
        ' step runs.
        CreateLegacyWorkspacePlaceholders()
        Text = "RalmeVio PM - Action Center | " & ResolvePracticeName()
        TopMost = False
        BackColor = System.Drawing.Color.FromArgb(247, 249, 251)
        ' The form's existing group boxes and buttons are hidden, not removed, so the new root
        ' panel is the only visible surface.
        BsGroupBox1.Visible = False
        BsGroupBox2.Visible = False
        BsGroupBox3.Visible = False
        BsGroupBox4.Visible = False
        BsGroupBox5.Visible = False
        BsGroupBox6.Visible = False
        BsGroupBox7.Visible = False
        BsGroupBox8.Visible = False
        BtOpenClaim.Visible = False
        BtPatient.Visible = False
        BtPaynAdj.Visible = False
        BtBill.Visible = False
        BtAdjust.Visible = False
        BtReassign.Visible = False
        ChRecordTransaction.Visible = False
        BtClose.Visible = False
        BtRefresh.Visible = False
        ' The root panel fills the form, and BringToFront puts it above the hidden controls. All
        ' sections after this are added to it, except the action bar and the status strip.
        PnlRcmRoot = New Panel()
        PnlRcmRoot.Dock = DockStyle.Fill
        PnlRcmRoot.BackColor = System.Drawing.Color.FromArgb(247, 249, 251)
        Controls.Add(PnlRcmRoot)
        PnlRcmRoot.BringToFront()
        ' The order of the Build calls matters. Each helper adds its panel to PnlRcmRoot and
        ' stores it in a field, and LayoutRcmShell later reads those fields.
        BuildRcmTitleArea()
        BuildRcmToolbar()
        BuildFollowUpCleanupPanels()
        BuildRcmQueues()
        BuildRcmMetrics()
        BuildRcmActionStrip()
        BuildRcmClaimGrid()
        BuildRcmActionBar()
        ' The status strip is added again and brought to the front after the root panel, so it
        ' docks at the bottom above the fill panel.
        StatusStrip1.Dock = DockStyle.Bottom
        StatusStrip1.BackColor = System.Drawing.Color.White
        StatusStrip1.SizingGrip = False
        Controls.Add(StatusStrip1)
        StatusStrip1.BringToFront()
        Me.ResumeLayout(False)
        ' The first real layout pass runs once every section exists. The BringToFront calls after
        ' it restore the stacking order: grid, then action bar, then status strip on top.
        LayoutRcmShell()
        GridClaims.BringToFront()
        If PnlActionBar IsNot Nothing Then PnlActionBar.BringToFront()
        StatusStrip1.BringToFront()
        ' A non-blank InitialQueueKey opens that queue; a blank one (after trimming) falls back to
        ' the FOLLOWUP queue.
        If InitialQueueKey.Trim.Length > 0 Then
            SelectQueue(InitialQueueKey)
        Else
            SelectQueue("FOLLOWUP")
        End If
        UpdateSelectedClaimContext()
    End Sub
    ''' <summary>
    ''' Positions all shell sections from the current client size. It returns at once if the root
    ''' panel has not been built. Every control is checked for Nothing, so the method can run before
    ''' all sections exist.
    ''' </summary>
    Private Sub LayoutRcmShell()
        If PnlRcmRoot Is Nothing Then Exit Sub
        Dim margin As Integer = 8
        Dim queueWidth As Integer = RCM_LEFT_WIDTH
        ' The content column starts 18 pixels right of the queue list. For example, if
        ' RCM_LEFT_WIDTH were 210, contentLeft would be 8 + 210 + 18 = 236.
        Dim contentLeft As Integer = margin + queueWidth + 18
        Dim rootWidth As Integer = PnlRcmRoot.ClientSize.Width
        Dim rootHeight As Integer = PnlRcmRoot.ClientSize.Height
        ' workspaceBottom is the top edge of the action bar. It leaves room for the status strip,
        ' the action bar and a 6-pixel gap, and it is measured on the form, not on the root panel.
        Dim workspaceBottom As Integer = ClientSize.Height - StatusStrip1.Height - RCM_ACTION_HEIGHT - 6
        ' Cleanup mode needs both the mode flag and a visible options panel. A visible options
        ' panel with the flag off only pushes content down and does not replace it.
        Dim isCleanupMode As Boolean = IsFollowUpCleanupMode AndAlso PnlFollowUpCleanupOptions IsNot Nothing AndAlso PnlFollowUpCleanupOptions.Visible
        Dim cleanupShellHeight As Integer = 0
        ' Outside cleanup mode, visible cleanup panels push the content down. The banner adds 50
        ' (its 42-pixel height plus an 8-pixel gap) and the options panel adds 206 (198 plus 8).
        ' With both visible, contentTop is RCM_CONTENT_TOP + 256.
        If Not isCleanupMode Then
            If PnlFollowUpCleanupBanner IsNot Nothing AndAlso PnlFollowUpCleanupBanner.Visible Then cleanupShellHeight += 50
            If PnlFollowUpCleanupOptions IsNot Nothing AndAlso PnlFollowUpCleanupOptions.Visible Then cleanupShellHeight += 206
        End If
        Dim contentTop As Integer = RCM_CONTENT_TOP + cleanupShellHeight
        Dim metricsTop As Integer = contentTop
        Dim stripTop As Integer = metricsTop + RCM_METRICS_HEIGHT + 8
        ' In cleanup mode the grid starts at a fixed y of 258, just under the 198-pixel options
        ' panel. Otherwise it sits below the metrics panel, an 8-pixel gap and the action strip.
        Dim gridTop As Integer = If(isCleanupMode, 258, stripTop + RCM_ACTION_HEIGHT)
        Dim gridBand_action_gap As Integer = 6
        Dim gridBandHeight As Integer = workspaceBottom - gridTop - gridBand_action_gap
        Dim sectionHeight As Integer = workspaceBottom - RCM_CONTENT_TOP - 8
        Dim contentWidth As Integer = rootWidth - contentLeft - 8
        ' These minimums keep the queue list at 220 pixels and the grid band at 160 pixels or
        ' more. On a short window the grid band can therefore reach below workspaceBottom, behind
        ' the action bar.
        If sectionHeight < 220 Then sectionHeight = 220
        If gridBandHeight < 160 Then gridBandHeight = 160
        Dim dualWidth As Integer = contentWidth
        If PnlQueues IsNot Nothing Then
            PnlQueues.Location = New Point(margin, RCM_CONTENT_TOP)
            PnlQueues.Size = New Size(queueWidth, sectionHeight)
        End If
        If PnlRcmToolbar IsNot Nothing Then
            Dim toolbarWidth As Integer = PnlRcmToolbar.ClientSize.Width
            ' Toolbar items are placed from the toolbar's own width. The title gets whatever space
            ' is left beyond 815 pixels, with at least 240: a 1200-pixel toolbar gives 385.
            If LbRcmTitle IsNot Nothing Then LbRcmTitle.SetBounds(126, 16, Math.Max(240, toolbarWidth - 815), 20)
            If LbAutoMonitor IsNot Nothing Then
                ' The status badge tracks the right edge. At a width of 1200 it sits at 578 and
                ' ends at 934, 14 pixels left of Refresh. Below 1077 pixels it stays pinned at
                ' 455.
                LbAutoMonitor.SetBounds(Math.Max(455, toolbarWidth - 622), 13, 356, 27)
                LbAutoMonitor.Visible = True
                LbAutoMonitor.BringToFront()
                ' The rounded region is rebuilt after every resize, because a region is fixed to
                ' the size it was made for.
                SetRoundedRegion(LbAutoMonitor, 8)
            End If
            ' The three header buttons are laid out right to left with 10-pixel gaps and a
            ' 14-pixel right margin: Refresh ends at width-180, Print at width-88 and Export at
            ' width-14.
            If BtHeaderRefresh IsNot Nothing Then BtHeaderRefresh.SetBounds(toolbarWidth - 252, 13, 72, 27) : BtHeaderRefresh.Visible = True : BtHeaderRefresh.BringToFront()
            If BtHeaderPrint IsNot Nothing Then BtHeaderPrint.SetBounds(toolbarWidth - 170, 13, 82, 27) : BtHeaderPrint.Visible = True : BtHeaderPrint.BringToFront()
            If BtHeaderExport IsNot Nothing Then BtHeaderExport.SetBounds(toolbarWidth - 78, 13, 64, 27) : BtHeaderExport.Visible = True : BtHeaderExport.BringToFront()
        End If
        If PnlMetrics IsNot Nothing Then
            PnlMetrics.Location = New Point(contentLeft, contentTop)
            PnlMetrics.Size = New Size(dualWidth, RCM_METRICS_HEIGHT)
            ' In cleanup mode the metrics panel and the action strip are hidden, and the cleanup
            ' options panel takes their place at the top of the content column.
            PnlMetrics.Visible = Not isCleanupMode
            If LbRcmPageTitle IsNot Nothing Then LbRcmPageTitle.Size = New Size(Math.Max(RCM_DETAIL_WIDTH, dualWidth - 10), 24)
            If LbRcmPageSubtitle IsNot Nothing Then LbRcmPageSubtitle.Size = New Size(Math.Max(360, dualWidth - 10), 18)
            If LbRcmPageDescription IsNot Nothing Then LbRcmPageDescription.Size = New Size(Math.Max(420, dualWidth - 10), 14)
            If LbProgressLine IsNot Nothing Then LbProgressLine.Location = New Point(0, 122) : LbProgressLine.Size = New Size(Math.Max(280, dualWidth - 2), 30)
        End If
        If PnlActionStrip IsNot Nothing Then
            PnlActionStrip.Location = New Point(contentLeft, stripTop)
            PnlActionStrip.Size = New Size(dualWidth, 48)
            PnlActionStrip.Visible = Not isCleanupMode
            If LbActionStartWith IsNot Nothing Then LbActionStartWith.Location = New Point(0, 14)
            If BtActionOldest IsNot Nothing Then BtActionOldest.Location = New Point(72, 8)
            If BtActionHighestBalance IsNot Nothing Then BtActionHighestBalance.Location = New Point(184, 8)
            If BtActionContinue IsNot Nothing Then BtActionContinue.Location = New Point(326, 8)
            ' The bulk-mode button is right-aligned, and the bulk banner shrinks with the strip
            ' width: for a 900-pixel strip it is 508 pixels wide, never less than 280.
            If BtActionBulkMode IsNot Nothing Then BtActionBulkMode.Location = New Point(dualWidth - 142, 8)
            If LbBulkModeBanner IsNot Nothing Then LbBulkModeBanner.SetBounds(0, 8, Math.Max(280, dualWidth - 392), 30)
            If BtBulkExitMode IsNot Nothing Then BtBulkExitMode.Location = New Point(Math.Max(0, dualWidth - 128), 8)
        End If
        If PnlFollowUpCleanupBanner IsNot Nothing Then
            PnlFollowUpCleanupBanner.Location = New Point(contentLeft, RCM_CONTENT_TOP)
            PnlFollowUpCleanupBanner.Size = New Size(dualWidth, 42)
            SetRoundedRegion(PnlFollowUpCleanupBanner, 8)
            If LbFollowUpCleanupCount IsNot Nothing Then LbFollowUpCleanupCount.SetBounds(18, 9, 78, 24)
            If LbFollowUpCleanupBanner IsNot Nothing Then LbFollowUpCleanupBanner.SetBounds(94, 9, Math.Max(220, dualWidth - 314), 24)
            If BtFollowUpCleanupViewList IsNot Nothing Then BtFollowUpCleanupViewList.Location = New Point(dualWidth - 94, 8)
            ' The Open button is offset by RCM_LEFT_WIDTH from the banner's right edge, so its
            ' position follows that constant.
            If BtFollowUpCleanupOpen IsNot Nothing Then BtFollowUpCleanupOpen.Location = New Point(dualWidth - RCM_LEFT_WIDTH, 8)
        End If
        If PnlFollowUpCleanupOptions IsNot Nothing Then
            ' The options panel goes to the top in cleanup mode. Otherwise it sits 50 pixels lower
            ' when the banner is visible, matching the offset added to contentTop above.
            PnlFollowUpCleanupOptions.Location = New Point(contentLeft, If(isCleanupMode, RCM_CONTENT_TOP, RCM_CONTENT_TOP + If(PnlFollowUpCleanupBanner IsNot Nothing AndAlso PnlFollowUpCleanupBanner.Visible, 50, 0)))
            PnlFollowUpCleanupOptions.Size = New Size(dualWidth, 198)
            If BtFollowUpExitCleanup IsNot Nothing Then BtFollowUpExitCleanup.Location = New Point(dualWidth - 104, 8)
        End If
        If PnlGridBand IsNot Nothing Then
            ' The grid band is moved under the root panel if it is parented elsewhere. GridClaims
            ' is then moved into the band and docked to fill it, so the grid resizes with the
            ' band.
            If PnlGridBand.Parent IsNot PnlRcmRoot Then PnlRcmRoot.Controls.Add(PnlGridBand)
            PnlGridBand.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            PnlGridBand.Location = New Point(contentLeft, gridTop)
            PnlGridBand.Size = New Size(dualWidth, gridBandHeight)
            PnlGridBand.Visible = True
            PnlGridBand.BringToFront()
        End If
        If GridClaims IsNot Nothing Then
            If PnlGridBand IsNot Nothing AndAlso GridClaims.Parent IsNot PnlGridBand Then PnlGridBand.Controls.Add(GridClaims)
            GridClaims.Dock = DockStyle.Fill
            GridClaims.Visible = True
            GridClaims.Enabled = True
            GridClaims.BringToFront()
        End If
        If PnlActionBar IsNot Nothing Then
            ' The action bar belongs to the form, not the root panel. It spans the client width
            ' minus 8-pixel margins and sits at workspaceBottom, directly above the status strip.
            If PnlActionBar.Parent IsNot Me Then Me.Controls.Add(PnlActionBar)
            PnlActionBar.Location = New Point(8, workspaceBottom)
            PnlActionBar.Size = New Size(ClientSize.Width - 16, RCM_ACTION_HEIGHT)
            PnlActionBar.Visible = True
            ' The context, problem and action text labels stretch with the bar width, while the
            ' button positions stay fixed. LayoutActionButtons runs after these positions are set,
            ' so it can adjust them.
            If LbBottomContext IsNot Nothing Then LbBottomContext.Location = New Point(10, 40) : LbBottomContext.Size = New Size(PnlActionBar.Width - 20, 19)
            If LbBottomProblem IsNot Nothing Then LbBottomProblem.Location = New Point(10, 64) : LbBottomProblem.Size = New Size(64, 16)
            If LbBottomProblemText IsNot Nothing Then LbBottomProblemText.Location = New Point(76, 64) : LbBottomProblemText.Size = New Size(PnlActionBar.Width - 86, 16)
            If LbBottomAction IsNot Nothing Then LbBottomAction.Location = New Point(10, 82) : LbBottomAction.Size = New Size(112, 16)
            If LbBottomActionText IsNot Nothing Then LbBottomActionText.Location = New Point(124, 82) : LbBottomActionText.Size = New Size(PnlActionBar.Width - 134, 16)
            If BtActionFollowUp IsNot Nothing Then BtActionFollowUp.Location = New Point(228, 6)
            If BtActionPrimary IsNot Nothing Then BtActionPrimary.Location = New Point(334, 8)
            If BtActionNote IsNot Nothing Then BtActionNote.Location = New Point(412, 8)
            If BtActionWorked IsNot Nothing Then BtActionWorked.Location = New Point(478, 8)
            If BtActionAddNote IsNot Nothing Then BtActionAddNote.Location = New Point(544, 8)
            If BtActionProofService IsNot Nothing Then BtActionProofService.Location = New Point(614, 8)
            If BtActionRebill IsNot Nothing Then BtActionRebill.Location = New Point(724, 8)
            If BtActionBulkAdjust IsNot Nothing Then BtActionBulkAdjust.Location = New Point(816, 8)
            If BtActionBulkAddNote IsNot Nothing Then BtActionBulkAddNote.Location = New Point(906, 8)
            If BtPrevClaim IsNot Nothing Then BtPrevClaim.Location = New Point(PnlActionBar.Width - 164, 8)
            If BtNextClaim IsNot Nothing Then BtNextClaim.Location = New Point(PnlActionBar.Width - 84, 8)
            LayoutActionButtons()
            PnlActionBar.BringToFront()
        End If
        ' The final stacking order is: root panel, then grid band within the root, then action bar
        ' above both.
        PnlRcmRoot.BringToFront()
        If PnlGridBand IsNot Nothing Then PnlGridBand.BringToFront()
        If PnlActionBar IsNot Nothing Then PnlActionBar.BringToFront()
    End Sub
    ''' <summary>
    ''' Creates ten hidden panels, buttons and labels without adding them to any container, so their
    ''' fields hold real objects that never appear.
    ''' </summary>
    Private Sub CreateLegacyWorkspacePlaceholders()
        PnlSummary = New Panel()
        PnlWorkspace = New Panel()
        PnlWorkspaceHeader = New Panel()
        BtWorkClaim = New BtZentevel()
        BtCloseWorkspace = New BtZentevel()
        LbSelectedClaim = New Label()
        LbSummaryPreview = New Label()
        LbSummaryHelp = New Label()
        LbWorkspaceHeader = New Label()
        LbNoTransactions = New Label()
        PnlSummary.Visible = False
        PnlWorkspace.Visible = False
        PnlWorkspaceHeader.Visible = False
        BtWorkClaim.Visible = False
        BtCloseWorkspace.Visible = False
        LbSelectedClaim.Visible = False
        LbSummaryPreview.Visible = False
        LbSummaryHelp.Visible = False
        LbWorkspaceHeader.Visible = False
        LbNoTransactions.Visible = False
    End Sub
    ''' <summary>
    ''' Returns the trimmed Company value of Main.SI when it has text. It returns "Practice" when
    ''' any part is Nothing or blank, or when reading it throws, because the Catch swallows every
    ''' exception.
    ''' </summary>
    Private Function ResolvePracticeName() As String
        Try
            If Main.SI IsNot Nothing AndAlso Main.SI.Company IsNot Nothing AndAlso Main.SI.Company.Trim.Length > 0 Then
                Return Main.SI.Company.Trim()
            End If
        Catch
        End Try
        Return "Practice"
    End Function
    ''' <summary>
    ''' Adds a zero-height white panel docked at the top of the root panel, so it takes no vertical
    ''' space.
    ''' </summary>
    Private Sub BuildRcmTitleArea()
        Dim pnlTitle As New Panel()
        pnlTitle.Dock = DockStyle.Top
        pnlTitle.Height = 0
        pnlTitle.BackColor = Color.White
        PnlRcmRoot.Controls.Add(pnlTitle)
    End Sub
    ''' <summary>
    ''' Builds the white header bar, whose height is RCM_CONTENT_TOP. Its Paint handler draws a
    ''' 1-pixel bottom border at Height-1, so the line stays inside the client area.
    ''' </summary>
    Private Sub BuildRcmToolbar()
        PnlRcmToolbar = New Panel()
        PnlRcmToolbar.Dock = DockStyle.Top
        PnlRcmToolbar.Height = RCM_CONTENT_TOP
        PnlRcmToolbar.BackColor = Color.White
        AddHandler PnlRcmToolbar.Paint, Sub(sender, e)
                                            Using p As New System.Drawing.Pen(System.Drawing.Color.FromArgb(226, 232, 240))
                                                e.Graphics.DrawLine(p, 0, PnlRcmToolbar.Height - 1, PnlRcmToolbar.Width, PnlRcmToolbar.Height - 1)
                                            End Using
                                        End Sub
        PnlRcmRoot.Controls.Add(PnlRcmToolbar)
        ' The two brand labels and a 1-pixel-wide divider label at x=108 come before the practice
        ' title, which starts at x=126 as LayoutRcmShell expects.
        Dim lbAs As Label = CreateShellLabel("RalmeVio", 14, 16, 50, 20, True)
        lbAs.Font = New System.Drawing.Font(Font.FontFamily, 10.0F, FontStyle.Bold)
        lbAs.ForeColor = System.Drawing.Color.FromArgb(0, 14, 33)
        lbAs.BackColor = Color.White
        PnlRcmToolbar.Controls.Add(lbAs)
        Dim lbPm As Label = CreateShellLabel("PM", 60, 16, 28, 20, True)
        lbPm.Font = New System.Drawing.Font(Font.FontFamily, 10.0F, FontStyle.Bold)
        lbPm.ForeColor = System.Drawing.Color.FromArgb(0, 112, 192)
        lbPm.BackColor = Color.White
        PnlRcmToolbar.Controls.Add(lbPm)
        Dim divider As Label = CreateShellLabel("", 108, 14, 1, 22, False)
        divider.BackColor = System.Drawing.Color.FromArgb(226, 232, 240)
        PnlRcmToolbar.Controls.Add(divider)
        Dim practiceName As String = ResolvePracticeName()
        LbRcmTitle = CreateShellLabel(practiceName & "  >  Action Center", 126, 16, 320, 20, False)
        LbRcmTitle.BackColor = Color.White
        LbRcmTitle.ForeColor = System.Drawing.Color.FromArgb(128, 143, 166)
        LbRcmTitle.Font = New System.Drawing.Font(Font.FontFamily, 8.5F, FontStyle.Regular)
        PnlRcmToolbar.Controls.Add(LbRcmTitle)
        ' The header buttons start at x positions based on the form's client width and are
        ' anchored right. LayoutRcmShell later moves them using the toolbar's own width.
        BtHeaderRefresh = CreateShellButton("Refresh", ClientSize.Width - 252, 13, 72, 27)
        BtHeaderRefresh.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        StyleRcmToolbarButton(BtHeaderRefresh)
        AddHandler BtHeaderRefresh.Click, AddressOf BtRefreshShell_Click
        PnlRcmToolbar.Controls.Add(BtHeaderRefresh)
        BtHeaderPrint = CreateShellButton("Print List", ClientSize.Width - 170, 13, 82, 27)
        BtHeaderPrint.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        StyleRcmToolbarButton(BtHeaderPrint)
        AddHandler BtHeaderPrint.Click, Sub() MsgBox("Print List will be connected in Phase 2.", MsgBoxStyle.Information, "Action Center")
        PnlRcmToolbar.Controls.Add(BtHeaderPrint)
        BtHeaderExport = CreateShellButton("Export", ClientSize.Width - 78, 13, 64, 27)
        BtHeaderExport.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtHeaderExport.TabStop = False
        StyleRcmToolbarButton(BtHeaderExport)
        AddHandler BtHeaderExport.Click, Sub() MsgBox("Export will be connected in Phase 2.", MsgBoxStyle.Information, "Action Center")
        PnlRcmToolbar.Controls.Add(BtHeaderExport)
        ' The Resize handler rebuilds the rounded region every time the badge's bounds change, and
        ' the call after Add rounds it once at its first size.
        LbAutoMonitor = CreateShellLabel("●  Auto-monitoring active  ·  Last scan pending  ·  Next in 13 min", 455, 13, 356, 27, False)
        LbAutoMonitor.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LbAutoMonitor.BackColor = System.Drawing.Color.FromArgb(232, 248, 238)
        LbAutoMonitor.ForeColor = System.Drawing.Color.FromArgb(0, 126, RCM_ACTION_HEIGHT)
        LbAutoMonitor.Font = New System.Drawing.Font(Font.FontFamily, 8.0F, FontStyle.Regular)
        LbAutoMonitor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        LbAutoMonitor.Visible = True
        AddHandler LbAutoMonitor.Resize, Sub(sender, e) SetRoundedRegion(CType(sender, Control), 8)
        PnlRcmToolbar.Controls.Add(LbAutoMonitor)
        SetRoundedRegion(LbAutoMonitor, 8)
        LbAutoMonitor.BringToFront()
        ' The buttons are brought above the badge, so they stay clickable where the two can
        ' overlap on narrow windows.
        If BtHeaderRefresh IsNot Nothing Then BtHeaderRefresh.BringToFront()
        If BtHeaderPrint IsNot Nothing Then BtHeaderPrint.BringToFront()
        If BtHeaderExport IsNot Nothing Then BtHeaderExport.BringToFront()
        ' Two zero-size hidden labels are kept in LbLastScan and LbNextScan. They are never shown
        ' in this layout.
        LbLastScan = CreateShellLabel("", 0, 0, 0, 0, False)
        LbLastScan.Visible = False
        LbNextScan = CreateShellLabel("", 0, 0, 0, 0, False)
        LbNextScan.Visible = False
    End Sub
    ''' <summary>
    ''' Gives header buttons the same near-white background, dark text and 8-point font, taking the
    ''' font family from the form.
    ''' </summary>
    Private Sub StyleRcmToolbarButton(ByVal bt As BtZentevel)
        bt.BackColor = System.Drawing.Color.FromArgb(249, 250, 252)
        bt.ForeColor = System.Drawing.Color.FromArgb(40, 55, 80)
        bt.Font = New System.Drawing.Font(Font.FontFamily, 8.0F, FontStyle.Regular)
    End Sub
    ''' <summary>
    ''' Builds a hidden green bar docked at the top, holding a fill label and Stop and Next buttons
    ''' anchored right. Stop calls BtStartStopWork_Click and Next calls BtNextClaim_Click.
    ''' </summary>
    Private Sub BuildWorkModeBanner()
        PnlWorkMode = New Panel()
        PnlWorkMode.Dock = DockStyle.Top
        PnlWorkMode.Height = 32
        PnlWorkMode.BackColor = Color.FromArgb(20, 130, 68)
        PnlWorkMode.Visible = False
        PnlRcmRoot.Controls.Add(PnlWorkMode)
        LbWorkMode = New Label()
        LbWorkMode.AutoSize = False
        LbWorkMode.Dock = DockStyle.Fill
        LbWorkMode.Font = New Font(Font.FontFamily, 9.0F, FontStyle.Bold)
        LbWorkMode.ForeColor = Color.White
        LbWorkMode.Padding = New Padding(10, 0, 0, 0)
        LbWorkMode.TextAlign = ContentAlignment.MiddleLeft
        PnlWorkMode.Controls.Add(LbWorkMode)
        ' Stop is as wide as RCM_ACTION_HEIGHT and sits 70 pixels from the right; Next is 70
        ' pixels wide at 148 from the right. These positions use the form's client width at build
        ' time.
        BtWorkStop = CreateShellButton("Stop", 0, 4, RCM_ACTION_HEIGHT, 24)
        BtWorkStop.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtWorkStop.Location = New Point(ClientSize.Width - 70, 4)
        AddHandler BtWorkStop.Click, AddressOf BtStartStopWork_Click
        PnlWorkMode.Controls.Add(BtWorkStop)
        ' The buttons are brought in front of the fill label, which would otherwise cover them.
        BtWorkStop.BringToFront()
        BtWorkNext = CreateShellButton("Next ->", 0, 4, 70, 24)
        BtWorkNext.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtWorkNext.Location = New Point(ClientSize.Width - 148, 4)
        AddHandler BtWorkNext.Click, AddressOf BtNextClaim_Click
        PnlWorkMode.Controls.Add(BtWorkNext)
        BtWorkNext.BringToFront()
    End Sub
    ''' <summary>
    ''' Builds the left queue list, anchored top, bottom and left. Its starting height of
    ''' ClientSize.Height-226 is replaced by sectionHeight in LayoutRcmShell. The Paint handler
    ''' draws a right-edge divider line.
    ''' </summary>
    Private Sub BuildRcmQueues()
        PnlQueues = New Panel()
        PnlQueues.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        PnlQueues.Location = New Point(8, RCM_CONTENT_TOP)
        PnlQueues.Width = RCM_LEFT_WIDTH
        PnlQueues.Height = ClientSize.Height - 226
        PnlQueues.BackColor = System.Drawing.Color.White
        PnlQueues.Padding = New Padding(0)
        AddHandler PnlQueues.Paint, Sub(s, e)
                                        Using border As New System.Drawing.Pen(System.Drawing.Color.FromArgb(226, 232, 240))
                                            e.Graphics.DrawLine(border, PnlQueues.Width - 1, 0, PnlQueues.Width - 1, PnlQueues.Height)
                                        End Using
                                    End Sub
        PnlRcmRoot.Controls.Add(PnlQueues)
        Dim queueHint As Label = CreateShellLabel("WORK QUEUES", 18, 16, 160, 18, True)
        queueHint.ForeColor = System.Drawing.Color.FromArgb(128, 143, 166)
        queueHint.BackColor = Color.White
        queueHint.Font = New System.Drawing.Font(Font.FontFamily, 7.0F, FontStyle.Bold)
        queueHint.Padding = New Padding(0)
        PnlQueues.Controls.Add(queueHint)
        ' The queue tooltip appears after 200 ms, reappears after 100 ms and stays up for 6
        ' seconds. ShowAlways lets it show even when the form is not active.
        RcmQueueTooltip = New ToolTip()
        RcmQueueTooltip.InitialDelay = 200
        RcmQueueTooltip.ReshowDelay = 100
        RcmQueueTooltip.AutoPopDelay = 6000
        RcmQueueTooltip.ShowAlways = True
        ' The seven queue rows are spaced 62 pixels apart, starting at y=38, so the last one
        ' starts at 410. A new row would go at 472. The first argument of each row is the key that
        ' SelectQueue receives.
        AddQueueRow("FOLLOWUP", "Needs Follow-Up", 38)
        AddQueueRow("DENIALS", "Rejections / Denials", 100)
        AddQueueRow("REBUILD", "Ready to Rebill", 162)
        AddQueueRow("SECONDARY", "Ready for Secondary", 224)
        AddQueueRow("RECENT", "Primary Watch", 286)
        AddQueueRow("SECWATCH", "Secondary Watch", 348)
        AddQueueRow("ACTIONTASKS", "Action Tasks", 410)
    End Sub
    ''' <summary>
    ''' Builds the page header inside the content column: a title, a subtitle, a hidden italic
    ''' description and four metric cards. Its first location and width are replaced in
    ''' LayoutRcmShell.
    ''' </summary>
    Private Sub BuildRcmMetrics()
        PnlMetrics = New Panel()
        PnlMetrics.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PnlMetrics.Location = New Point(236, RCM_CONTENT_TOP)
        PnlMetrics.Size = New Size(ClientSize.Width - 478, 68)
        PnlMetrics.BackColor = System.Drawing.Color.FromArgb(247, 249, 251)
        PnlRcmRoot.Controls.Add(PnlMetrics)
        LbRcmPageTitle = CreateShellLabel("Needs Follow-Up", 0, 0, RCM_DETAIL_WIDTH, 24, True)
        LbRcmPageTitle.Font = New System.Drawing.Font(Font.FontFamily, 13.0F, FontStyle.Bold)
        LbRcmPageTitle.ForeColor = System.Drawing.Color.FromArgb(12, 24, 38)
        PnlMetrics.Controls.Add(LbRcmPageTitle)
        ' The subtitle starts at zero counts, with LastScanTime in 12-hour form, for example "3:05
        ' PM".
        LbRcmPageSubtitle = CreateShellLabel("0 claims • 0 patients • last updated " & LastScanTime.ToString("h:mm tt"), 0, 24, 420, 18, False)
        LbRcmPageSubtitle.ForeColor = System.Drawing.Color.FromArgb(128, 143, 166)
        PnlMetrics.Controls.Add(LbRcmPageSubtitle)
        LbRcmPageDescription = CreateShellLabel("", 0, 42, 480, 14, False)
        LbRcmPageDescription.Font = New Font(Font.FontFamily, 7.5F, FontStyle.Italic)
        LbRcmPageDescription.ForeColor = System.Drawing.Color.FromArgb(100, 120, 148)
        LbRcmPageDescription.Visible = False
        PnlMetrics.Controls.Add(LbRcmPageDescription)
        ' The cards take indexes 0 to 3, which AddMetricCard uses to place them in order, starting
        ' with zero values.
        AddMetricCard(0, "$0", "TOTAL AT RISK")
        AddMetricCard(1, "0", "CLAIMS FLAGGED")
        AddMetricCard(2, "0", "PATIENTS AFFECTED")
        AddMetricCard(3, "$0", "AVG PER CLAIM")
    End Sub
End Class
