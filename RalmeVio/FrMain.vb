' Builds and runs the program's main MDI window. It creates the menu and a dockable toolbar,
' restores and saves the window rectangle in the program's INI file, and paints the MDI client
' background. Over the client area it floats three panels: a startup status card, a claims
' follow-up and rejections banner, and a task ribbon. Startup runs in FormShown: bgw loads
' diagnosis and procedure codes while the card spins, and queued BeginInvoke calls then start the
' banner scan and the task ribbon. The running, pending and maintenance flags make a scan wait for
' the startup load and for a reindex, and make a reindex asked for during a scan wait for that
' scan.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports MySql.Data.MySqlClient

Partial Class FrMain
    Implements IMDIClientNotify

    ''' <summary>
    ''' Wait form shown during construction; FormNew hides it, disposes it and sets the field back
    ''' to Nothing before the constructor returns.
    ''' </summary>
    Friend oFrWaitLoading As FrWaitLoading
    ''' <summary>
    ''' Four dock panels that can host TbMain. All four are Nothing in the short-menu layout, and
    ''' GetClientTop, GetClientLeft, GetClientHeight and RePos test for that before using them.
    ''' </summary>
    Friend TbPanelTop As ToolStripPanel
    Friend TbPanelBottom As ToolStripPanel
    Friend TbPanelLeft As ToolStripPanel
    Friend TbPanelRight As ToolStripPanel
    ''' <summary>
    ''' The main toolbar. TbItemClicked and UpdateActionCenterBadge find its buttons by their Name.
    ''' </summary>
    Friend TbMain As ToolStrip
    ''' <summary>
    ''' Current background settings: WndProc paints BackImage from them and RePos places the logo
    ''' with them.
    ''' </summary>
    Private oCurScreenOptions As spScreenOptions
    ''' <summary>
    ''' Stays False until FormNew has built the menu, toolbar and panels. RePos calls made before
    ''' then return at once, such as the one from SetScreenOptions during construction.
    ''' </summary>
    Private Loaded As Boolean
    ''' <summary>
    ''' Keys of the saved window rectangle. SaveMainWindowBounds writes them and
    ''' RestoreMainWindowBounds reads them back through GetIniValue, which upper-cases the key it
    ''' looks for.
    ''' </summary>
    Private Const MAIN_WINDOW_LEFT As String = "MAINWINDOWLEFT"
    Private Const MAIN_WINDOW_TOP As String = "MAINWINDOWTOP"
    Private Const MAIN_WINDOW_WIDTH As String = "MAINWINDOWWIDTH"
    Private Const MAIN_WINDOW_HEIGHT As String = "MAINWINDOWHEIGHT"
    Private Const MAIN_WINDOW_MAXIMIZED As String = "MAINWINDOWMAXIMIZED"
    Private Const RCM_ALERT_DISMISSED_COUNT As String = "RCMALERTDISMISSEDCOUNT"
    Private Const RCM_ALERT_DISMISSED_AMOUNT As String = "RCMALERTDISMISSEDAMOUNT"
    ''' <summary>
    ''' Application and section names for VB's GetSetting store. ShouldShowRcmRejectionsAlertSection
    ''' reads the flag below from there, and the section text doubles as the dashboard toolbar
    ''' caption.
    ''' </summary>
    Private Const DASHBOARD_SETTINGS_APP As String = "BravaZo"
    Private Const DASHBOARD_SETTINGS_SECTION As String = "Dashboard"
    Private Const DISABLE_REJECTIONS_ZERO_STATE_ALERTS As String = "DisableClaimRejectionsZeroStateAlerts"

    Private MenuMain As Menu
    Private MnMain As MenuStrip
    ''' <summary>
    ''' Startup worker that loads the diagnosis and procedure code lists. While it is busy, a banner
    ''' scan is only marked pending, and its completion handler starts that scan.
    ''' </summary>
    Private WithEvents bgw As New BackgroundWorker
    ''' <summary>
    ''' Controls of the claims banner, created once by CreateRcmFollowUpAlertBanner. The Visible
    ''' values of BtRcmAlertOpen and BtRcmAlertOpenRejections decide which of the two sections
    ''' LayoutRcmFollowUpAlertBanner shows.
    ''' </summary>
    Private PnlRcmFollowUpAlert As Panel
    Private LbRcmFollowUpAlert As Label
    Private LbRcmFollowUpDot As Label
    Private LbRcmFollowUpTitle As Label
    Private LbRcmFollowUpCount As Label
    Private LbRcmFollowUpSubText As Label
    Private LbRcmAlertDivider As Label
    Private LbRcmRejectionsDot As Label
    Private LbRcmRejectionsTitle As Label
    Private LbRcmRejectionsCount As Label
    Private LbRcmRejectionsSubText As Label
    Private WithEvents BtRcmAlertOpen As Button
    Private WithEvents BtRcmAlertOpenRejections As Button
    Private WithEvents BtRcmAlertSnooze As Button
    Private WithEvents BtRcmAlertDismiss As Button
    Private WithEvents BtRcmAlertRejectionsSnooze As Button
    Private WithEvents BtRcmAlertRejectionsDismiss As Button
    ''' <summary>
    ''' Snooze state for the whole banner. Either Snooze button sets it for 30 minutes and each scan
    ''' checks it. The first scan that finds the time passed clears it, and so does
    ''' ResetRcmAlertDismissedTotals.
    ''' </summary>
    Private IsRcmAlertSnoozed As Boolean = False
    Private RcmAlertSnoozedUntil As Date = Date.MinValue
    ''' <summary>
    ''' Totals captured when the banner was dismissed. A later scan keeps the banner hidden while
    ''' both its count and its amount stay at or below these.
    ''' </summary>
    Private IsRcmAlertDismissedThisSession As Boolean = False
    Private nRcmAlertDismissedCount As Integer = 0
    Private nRcmAlertDismissedAmount As Decimal = 0
    ''' <summary>
    ''' Latest scan results. The combined count and amount feed the dismiss snapshot and the toolbar
    ''' tooltip, and the per-section counts feed the banner labels and message.
    ''' </summary>
    Private nRcmAlertCurrentCount As Integer = 0
    Private nRcmAlertCurrentAmount As Decimal = 0
    Private nRcmAlertFollowUpCount As Integer = 0
    Private nRcmAlertRejectionsCount As Integer = 0
    ''' <summary>
    ''' Task ribbon controls. IsTaskRibbonSnoozed hides the ribbon on every refresh until View Tasks
    ''' is clicked, while Dismiss hides it only until the next refresh.
    ''' </summary>
    Private PnlTaskRibbon As Panel
    Private PnlTaskRibbonAccent As Panel
    Private LbTaskRibbon As Label
    Private WithEvents BtTaskRibbonView As Button
    Private WithEvents BtTaskRibbonSnooze As Button
    Private WithEvents BtTaskRibbonDismiss As Button
    Private IsTaskRibbonSnoozed As Boolean = False
    ''' <summary>
    ''' Startup status card. FormShown shows it and the startup worker's completion hides it; it
    ''' occupies the same spot as the task ribbon.
    ''' </summary>
    Private PnlStartupStatus As Panel
    Private LbStartupStatusTitle As Label
    Private LbStartupStatusBody As Label
    Private SamplePracticeExploreHome As FrSamplePracticeExploreHome
    Private LbStartupSpinner As Label
    Private PnlSamplePracticeBanner As Panel
    Private LbSamplePracticeBanner As Label
    Private BtSamplePracticeSetup As Button
    Private LbRcmAlertSpinner As Label
    ''' <summary>
    ''' One timer drives both spinners, the startup card's and the banner's. It advances one frame
    ''' of WorkSpinnerFrames every 140 ms, so a full turn of the four frames takes 560 ms.
    ''' </summary>
    Private WithEvents TimerWorkSpinner As New System.Windows.Forms.Timer()
    Private nWorkSpinnerFrame As Integer = 0
    Private ReadOnly WorkSpinnerFrames As String() = New String() {"-", "\", "|", "/"}
    ''' <summary>
    ''' Started in FormShown. Once it exists, AppendStartupTimingLog adds its elapsed milliseconds
    ''' to each line.
    ''' </summary>
    Private StartupTimingSw As Stopwatch
    ''' <summary>
    ''' Coordination flags. Running marks a live banner worker, and pending asks for another scan
    ''' when the current work ends. The reindex flag holds a reindex request until a scan completes,
    ''' and maintenance makes scans wait until RunReindexForm finishes.
    ''' </summary>
    Private IsRcmAlertLoadRunning As Boolean = False
    Private IsRcmAlertLoadPending As Boolean = False
    Private IsReindexPendingAfterRcmAlert As Boolean = False
    Private IsDatabaseMaintenanceRunning As Boolean = False
    ''' <summary>
    ''' Set in Form_Load from the form and its handle. Its Handle is the window whose class setting
    ''' Form_Load changes.
    ''' </summary>
    Private mdiClient As MDIClientWindow = Nothing

    ''' <summary>
    ''' Win32 imports. WndProc uses GetClientRect, BeginPaint and EndPaint to paint the MDI client,
    ''' and Form_Load uses SetClassLong on the MDI client window.
    ''' </summary>
    <DllImport("user32", EntryPoint:="GetClientRect")>
    Friend Shared Function GetClientRect(hwnd As IntPtr, ByRef lpRect As RECT) As Integer
    End Function
    <DllImport("user32", EntryPoint:="BeginPaint")>
    Friend Shared Function BeginPaint(hwnd As IntPtr, ByRef lpPaint As PAINTSTRUCT) As Integer
    End Function
    <DllImport("user32", EntryPoint:="EndPaint")>
    Friend Shared Function EndPaint(hwnd As IntPtr, ByRef lpPaint As PAINTSTRUCT) As Integer
    End Function
    <DllImport("user32", EntryPoint:="SetClassLong", CharSet:=CharSet.Auto)>
    Friend Shared Function SetClassLong(hwnd As IntPtr, nIndex As Integer, dwNewLong As Integer) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="EnumChildWindows", SetLastError:=True)>
    Friend Shared Function EnumChildWindows(hWndParent As IntPtr, ByRef lpEnumFunc As EnumWindowsProc, lParam As Integer) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetClassName", CharSet:=CharSet.Auto)>
    Friend Shared Function GetClassName(hWnd As IntPtr, ByRef lpClassName As System.Text.StringBuilder, nMaxCount As Integer) As IntPtr
    End Function
    <DllImport("user32", EntryPoint:="InvalidateRect")>
    Friend Shared Function InvalidateRect(hwnd As IntPtr, ByRef lpRect As RECT, bErase As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Callback shape for EnumChildWindows: it takes a window handle and the caller's value, and
    ''' returns nonzero to continue the enumeration.
    ''' </summary>
    Public Delegate Function EnumWindowsProc(hwnd As IntPtr, lParam As Integer) As Integer

#Region "NewForm"
    ''' <summary>
    ''' Designer setup runs first, so FormNew finds the designer's controls (LvTrace, the trace
    ''' buttons, the timers) already built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        FormNew()

    End Sub
    Private Sub FormNew()

        ' The wait cursor stays until FormShown resets it to the default inside its TbMain block.
        Me.Cursor = Cursors.WaitCursor
        ' The window takes the icon associated with the running executable; if extraction yields
        ' nothing, the designer icon stays.
        Dim icn As Icon = Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        If icn IsNot Nothing Then Me.Icon = icn
        Me.SuspendLayout()
        If Me.DesignMode Then
            Main.IsDesign = True
            Main.IsNotDesign = False
        Else
            Main.IsDesign = False
            Main.IsNotDesign = True
        End If

        ' The wait form is shown only for normal launches. Under the external API it is still
        ' created and disposed below but never displayed.
        oFrWaitLoading = New FrWaitLoading
        If Not Main.IsRunFromExtAPI Then
            oFrWaitLoading.Show()
            oFrWaitLoading.Refresh()
            Thread.Sleep(3)
        End If
        ' The caption is set before the menu exists; UpdateSamplePracticeBanner sets it again
        ' later.
        ShowMainCaption()

        If Main.IsStudentVersion Then
            ' The RePos inside SetScreenOptions returns at once here because Loaded is still
            ' False.
            SetScreenOptions(New spScreenOptions("", ""))
        Else
            SetScreenOptions(New spScreenOptions("", ""))
        End If

        ' External API launches get the short menu with no toolbar panels; every other launch gets
        ' the full toolbar.
        ToolbarMenuInit(Main.IsRunFromExtAPI)

        If Main.IsDev Then
            Timer1.Interval = 500
            Timer1.Enabled = True
            Timer1.Enabled = False
        Else
            Timer1.Enabled = False
        End If

        Main.DM.InsTypePB33.LoadIds()
        Main.DM.ZipCodes.StartThreadDownloadData()

        ' Progress jumps to 100 just before the wait form is hidden, disposed and released.
        oFrWaitLoading.SetProgress(100)
        oFrWaitLoading.Hide()
        oFrWaitLoading.Visible = False
        oFrWaitLoading.Dispose()
        oFrWaitLoading = Nothing
        ' MinimumSize is set here, before Form_Load, because RestoreMainWindowBounds and
        ' SaveMainWindowBounds reject rectangles smaller than 545 by 180.
        Me.MinimumSize = New System.Drawing.Size(545, 180)
        If Main.IsDev Then Me.WindowState = FormWindowState.Normal

        If Main.IsSupport Then Main.CurrentUserFirstName = "Support"
        If Main.IsDev Then Main.CurrentUserFirstName = "Developer"
        If Main.IsEssj Then Main.CurrentUserFirstName = "BO$$"

        ' Loaded must be True before the banner and ribbon are created and RePos runs, or RePos
        ' would skip laying them out. Their layouts call GetClientTop, which reads MnMain, so
        ' ToolbarMenuInit has to run first.
        Loaded = True
        CreateRcmFollowUpAlertBanner()
        CreateTaskRibbon()
        RePos()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.SuspendLayout()

        ' The MDI client wrapper is built here, once the form's handle exists. The background
        ' colour matches the one WndProc clears with.
        mdiClient = New MDIClientWindow(Me, Me.Handle)
        BackColor = Color.FromArgb(230, 240, 250)

        SetClassLong(mdiClient.Handle, -10, 0)
        SetClassLong(mdiClient.Handle, -10, 0)

        ' The developer size and position are applied first. Saved bounds then override them when
        ' they pass the checks in RestoreMainWindowBounds.
        If Main.IsDev Then
            Me.Width = 1200
            Me.Height = 1100
            Me.Top = 30
            Me.Left = 340

        End If

        RestoreMainWindowBounds()

        Me.ResumeLayout(False)

        Main.DM.CheckAuditTrail4Clear()

    End Sub
    Private Sub RestoreMainWindowBounds()

        Dim MainWindowIni As FileIni = New FileIni
        Dim MainWindowBounds As Rectangle

        ' Nothing is restored when the INI file can't be loaded. Integer.MinValue marks a missing
        ' left or top, because 0 and negative numbers are valid positions on multi-monitor
        ' layouts. Missing sizes default to 0 and then fail the minimum size test.
        If Not MainWindowIni.LoadINI(Main.IniFilePath & Main.IniFile) Then Exit Sub
        Dim MainWindowLeft As Integer = GetIniInt(MainWindowIni, MAIN_WINDOW_LEFT, Integer.MinValue)
        Dim MainWindowTop As Integer = GetIniInt(MainWindowIni, MAIN_WINDOW_TOP, Integer.MinValue)
        Dim MainWindowWidth As Integer = GetIniInt(MainWindowIni, MAIN_WINDOW_WIDTH, 0)
        Dim MainWindowHeight As Integer = GetIniInt(MainWindowIni, MAIN_WINDOW_HEIGHT, 0)

        If MainWindowLeft = Integer.MinValue OrElse MainWindowTop = Integer.MinValue Then Exit Sub
        ' Example: a saved width of 400 is below the 545 minimum, so the saved rectangle is
        ' ignored and the default position stays.
        If MainWindowWidth < Me.MinimumSize.Width Then Exit Sub
        If MainWindowHeight < Me.MinimumSize.Height Then Exit Sub

        MainWindowBounds = New Rectangle(MainWindowLeft, MainWindowTop, MainWindowWidth, MainWindowHeight)
        ' A rectangle that touches no screen's working area, such as one saved on a monitor that
        ' is now disconnected, is ignored so the window does not open out of sight.
        If Not IsMainWindowBoundsOnScreen(MainWindowBounds) Then Exit Sub
        ' The state is set to Normal before Bounds, so the rectangle becomes the restored size.
        ' The maximized flag is applied afterwards, and a later un-maximize returns to that
        ' rectangle.
        Me.StartPosition = FormStartPosition.Manual
        Me.WindowState = FormWindowState.Normal
        Me.Bounds = MainWindowBounds
        If GetIniInt(MainWindowIni, MAIN_WINDOW_MAXIMIZED, 0) = 1 Then Me.WindowState = FormWindowState.Maximized

    End Sub
    Private Sub SaveMainWindowBounds()

        Dim MainWindowBounds As Rectangle
        Dim MainWindowIni As FileIni

        ' A minimized window is not saved. A maximized one saves RestoreBounds, its normal-size
        ' rectangle, with the flag set to 1, so the next start restores that size and then
        ' maximizes.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        If Me.WindowState = FormWindowState.Maximized Then
            MainWindowBounds = Me.RestoreBounds
        Else
            MainWindowBounds = Me.Bounds
        End If
        If MainWindowBounds.Width < Me.MinimumSize.Width Then Exit Sub
        If MainWindowBounds.Height < Me.MinimumSize.Height Then Exit Sub

        MainWindowIni = New FileIni
        ' The existing file is loaded first and the keys are set into that loaded content before
        ' SaveINI. If loading fails, nothing is written.
        If Not MainWindowIni.LoadINI(Main.IniFilePath & Main.IniFile) Then Exit Sub
        MainWindowIni.SetValue(MAIN_WINDOW_LEFT, MainWindowBounds.Left.ToString)
        MainWindowIni.SetValue(MAIN_WINDOW_TOP, MainWindowBounds.Top.ToString)
        MainWindowIni.SetValue(MAIN_WINDOW_WIDTH, MainWindowBounds.Width.ToString)
        MainWindowIni.SetValue(MAIN_WINDOW_HEIGHT, MainWindowBounds.Height.ToString)
        If Me.WindowState = FormWindowState.Maximized Then
            MainWindowIni.SetValue(MAIN_WINDOW_MAXIMIZED, "1")
        Else
            MainWindowIni.SetValue(MAIN_WINDOW_MAXIMIZED, "0")
        End If
        MainWindowIni.SaveINI(Main.IniFilePath & Main.IniFile)

    End Sub
    ''' <summary>
    ''' Falls back to nDefault when the key is absent (GetIniValue returns "") or when its text is
    ''' not a whole number, for example "12a" or "1.5".
    ''' </summary>
    Private Function GetIniInt(FileIni As FileIni, sParam As String, nDefault As Integer) As Integer

        Dim nValue As Integer

        If Integer.TryParse(GetIniValue(FileIni, sParam), nValue) Then
            GetIniInt = nValue
        Else
            GetIniInt = nDefault
        End If

    End Function
    ''' <summary>
    ''' Linear scan that compares the upper-cased, trimmed key exactly with each entry's Param, so
    ''' an entry matches only if its Param is stored in upper case. The first match wins.
    ''' </summary>
    Private Function GetIniValue(FileIni As FileIni, sParam As String) As String

        sParam = sParam.ToUpper.Trim
        For nCounter As Integer = 0 To FileIni.Count - 1
            If FileIni.Item(nCounter).Param = sParam Then
                Return FileIni.Item(nCounter).Value
            End If
        Next

        Return ""

    End Function
    ''' <summary>
    ''' True when the rectangle overlaps at least part of any screen's working area; full
    ''' containment is not required.
    ''' </summary>
    Private Function IsMainWindowBoundsOnScreen(rcBounds As Rectangle) As Boolean

        For Each oScreen As Screen In Screen.AllScreens
            If oScreen.WorkingArea.IntersectsWith(rcBounds) Then Return True
        Next

        Return False

    End Function
    Private Sub FormShown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Runs once, when the window is first shown, and the order matters. The startup card goes
        ' up before anything slow. bgw starts before the banner load is queued, so that load finds
        ' bgw busy and is deferred to bgw_RunWorkerCompleted. The banner and ribbon work is queued
        ' with BeginInvoke, so it runs after this handler returns.
        StartupTimingSw = Stopwatch.StartNew()
        AppendStartupTimingLog("FormShown start")
        ShowStartupStatus()
        AppendStartupTimingLog("ShowStartupStatus end")

        Dim IsSamplePracticeExplore As Boolean
        Dim IsOnboardingProgress As Boolean
        Dim IsTrialCountdownNotice As Boolean

        ' These three checks decide whether the task list runs now or a dashboard or explore
        ' screen opens below; the task list and those screens are alternatives.
        IsSamplePracticeExplore = SamplePracticeGuard.IsVerifiedSamplePractice
        IsOnboardingProgress = Main.ShouldShowOnboardingProgressCard()
        IsTrialCountdownNotice = Main.ShouldShowTrialCountdownNotice()

        If TbMain IsNot Nothing Then
            ' Side panels restore Top and the top and bottom panels restore Left, each from the
            ' value FormHandleDestroyed saved.
            Select Case Main.US.LsToolBarPanel
                Case 1
                    TbMain.Top = Main.US.LsToolBarTop
                Case 2
                    TbMain.Left = Main.US.LsToolBarLeft
                Case 3
                    TbMain.Left = Main.US.LsToolBarLeft
                Case Else
                    'Left Toolbar
                    TbMain.Top = Main.US.LsToolBarTop
            End Select

            Me.Cursor = Cursors.Default
            If Not Main.US.LsIsDashboard AndAlso
               Not IsSamplePracticeExplore AndAlso
               Not IsOnboardingProgress AndAlso
               Not IsTrialCountdownNotice Then
                AppendStartupTimingLog("TD.Run start")
                Main.TD.Run()
                AppendStartupTimingLog("TD.Run end")
            End If
        End If
        ' Starts the to-do timer; its tick handler adjusts the interval afterwards.
        TimerTodoList.Start()

        AppendStartupTimingLog("bgw.RunWorkerAsync start")
        ' Diagnosis and procedure code loading runs on bgw's thread, and its completion hides the
        ' startup card.
        bgw.RunWorkerAsync()
        AppendStartupTimingLog("bgw.RunWorkerAsync end")

        If (Main.IsDemoMode) Then
            ' In demo mode, with a company name set and transmission allowed, Main.SubmitData runs
            ' on a new thread rather than on the UI thread.
            If Main.SI.Company.Trim.Length > 0 AndAlso SamplePracticeGuard.CanTransmit Then
                Dim th As New Thread(AddressOf Main.SubmitData)
                th.Start()
            End If
        End If
        AppendStartupTimingLog("FormShown before BeginInvoke alerts")
        If Main.US.LsIsDashboard OrElse IsSamplePracticeExplore OrElse IsOnboardingProgress OrElse IsTrialCountdownNotice Then
            ' Developer, Essj and support sessions skip the automatic start screen.
            If Not (Main.IsDev Or Main.IsEssj Or Main.IsSupport) Then
                If IsSamplePracticeExplore Then
                    AppendStartupTimingLog("Sample Practice Explore start")
                    ShowSamplePracticeExplore()
                    AppendStartupTimingLog("Sample Practice Explore end")
                Else
                    AppendStartupTimingLog("Dashboard start")
                    Dim F0 As FrDashBoard = New FrDashBoard
                    ' Re-evaluates the banner's z-order before the dashboard runs. The dashboard
                    ' does not count as a work form, so the banner stays in front of it.
                    HideRcmAlertForWorkForm()
                    Main.RF.Run(F0)
                    AppendStartupTimingLog("Dashboard end")
                End If
            End If
        End If
        ' Refresh paints the window now. The two BeginInvoke calls queue the banner scan and then
        ' the task ribbon, to run after this handler returns.
        Me.Refresh()
        Me.BeginInvoke(New MethodInvoker(AddressOf StartRcmFollowUpAlertBannerLoad))
        Me.BeginInvoke(New MethodInvoker(AddressOf RefreshTaskRibbon))
        AppendStartupTimingLog("FormShown end")

    End Sub
    Private Sub ShowStartupStatus()

        ' The card is built on first use only; later calls just reposition and show it. It sits 24
        ' pixels in from the client area's top-left corner, the same spot LayoutTaskRibbon uses,
        ' which is why RefreshTaskRibbon hides the ribbon while the card is visible.
        If PnlStartupStatus Is Nothing Then
            PnlStartupStatus = New Panel()
            PnlStartupStatus.BackColor = Color.White
            PnlStartupStatus.BorderStyle = BorderStyle.FixedSingle
            PnlStartupStatus.Size = New System.Drawing.Size(270, 112)
            PnlStartupStatus.Visible = False

            LbStartupSpinner = New Label()
            LbStartupSpinner.AutoSize = False
            LbStartupSpinner.Font = New Font("Segoe UI", 12, FontStyle.Bold)
            LbStartupSpinner.ForeColor = Color.FromArgb(33, 118, 180)
            LbStartupSpinner.TextAlign = ContentAlignment.MiddleCenter
            LbStartupSpinner.Location = New System.Drawing.Point(10, 11)
            LbStartupSpinner.Size = New System.Drawing.Size(14, 18)
            PnlStartupStatus.Controls.Add(LbStartupSpinner)

            LbStartupStatusTitle = New Label()
            LbStartupStatusTitle.AutoSize = False
            LbStartupStatusTitle.BackColor = Color.White
            LbStartupStatusTitle.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
            LbStartupStatusTitle.ForeColor = Color.FromArgb(22, 86, 150)
            LbStartupStatusTitle.Text = "STARTING RALMEVIO PM"
            LbStartupStatusTitle.Location = New System.Drawing.Point(26, 12)
            LbStartupStatusTitle.Size = New System.Drawing.Size(210, 18)
            PnlStartupStatus.Controls.Add(LbStartupStatusTitle)

            LbStartupStatusBody = New Label()
            LbStartupStatusBody.AutoSize = False
            LbStartupStatusBody.BackColor = Color.White
            LbStartupStatusBody.Font = New Font("Segoe UI", 9, FontStyle.Regular)
            LbStartupStatusBody.ForeColor = Color.FromArgb(73, 92, 118)
            LbStartupStatusBody.Text = "Loading data and preparing workspace..."
            LbStartupStatusBody.Location = New System.Drawing.Point(18, 42)
            LbStartupStatusBody.Size = New System.Drawing.Size(232, 44)
            PnlStartupStatus.Controls.Add(LbStartupStatusBody)

            Me.Controls.Add(PnlStartupStatus)
        End If

        PnlStartupStatus.Left = GetClientLeft() + 24
        PnlStartupStatus.Top = GetClientTop() + 24
        PnlStartupStatus.Visible = True
        PnlStartupStatus.BringToFront()
        StartWorkSpinner()
        ' Update forces an immediate paint, since FormShown keeps the UI thread busy until it
        ' returns.
        Me.Update()

    End Sub
    Private Sub HideStartupStatus()

        ' The spinner timer stops only if the banner spinner is hidden too. The ribbon refresh
        ' then shows tasks, now that the card no longer covers its spot.
        If PnlStartupStatus IsNot Nothing Then PnlStartupStatus.Visible = False
        StopWorkSpinnerIfIdle()
        RefreshTaskRibbon()

    End Sub
    Private Sub BtTraceClear_Click(sender As Object, e As EventArgs) Handles BtTraceClear.Click
        ' Clear sets ShowFormErrorMessages back to True and empties the list. Hide sets it to
        ' False and also hides the list and its buttons.
        Main.ShowFormErrorMessages = True
        ListErrorMessagesClear()
    End Sub
    Private Sub BtTraceHide_Click(sender As Object, e As EventArgs) Handles BtTraceHide.Click

        Main.ShowFormErrorMessages = False

        ListErrorMessagesClear()

        BtTraceClear.Visible = False
        BtTraceHide.Visible = False
        BtTraceSave.Visible = False

        LvTrace.Visible = False

    End Sub
    Private Sub BtTraceSave_Click(sender As Object, e As EventArgs) Handles BtTraceSave.Click

        Dim sFileSave As String
        Dim nCounter1 As Integer
        Dim nCounter2 As Integer
        Dim nMax1 As Integer
        Dim sx As StreamWriter
        Dim IsWriteOK As Boolean = False

        ' Saves the trace list as a two-column text file and opens it with NOTEPAD.EXE; nothing
        ' happens when the list is empty.
        sFileSave = "C:" & Main.C_MED & " Messages.txt"

        If LvTrace.Items.Count >= 1 Then
            ' Finds the longest trimmed message and passes it to Main.Padr as the first column's
            ' width. Example: messages of 12 and 30 characters give nMax1 = 30.
            nMax1 = 0
            For nCounter2 = 0 To LvTrace.Items.Count - 1
                If nMax1 < LvTrace.Items.Item(nCounter2).Text.Trim.Length Then
                    nMax1 = LvTrace.Items.Item(nCounter2).Text.Trim.Length
                End If
            Next
            Try
                sx = New StreamWriter(sFileSave)
                ' The header carries the item count and the current hour and minute, each as two
                ' digits, for example 09:05.
                sx.Write(Main.C_MED & ", Error messages #" & LvTrace.Items.Count.ToString & ", " & Now.TimeOfDay.Hours.ToString("D2") & ":" & Now.TimeOfDay.Minutes.ToString("D2") & Main.nl & Main.nl)
                For nCounter1 = 0 To LvTrace.Items.Count - 1
                    sx.Write(Main.Padr(LvTrace.Items.Item(nCounter1).Text, nMax1) & "   " & LvTrace.Items.Item(nCounter1).SubItems.Item(1).Text & Main.nl)
                Next
                sx.Flush()
                sx.Close()
                sx = Nothing
                IsWriteOK = True
            Catch ex As Exception
                ' On a write failure the user is told and the file is not opened.
                MsgBox("Cannot save messages")
                Exit Sub
            End Try
            If IsWriteOK Then
                Try
                    ' A failure to launch the viewer is ignored; the file stays on disk.
                    Process.Start("NOTEPAD.EXE", sFileSave)
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub
    Friend Sub ListErrorMessagesClear()
        LvTrace.Items.Clear()
    End Sub
    Private Sub LvTrace_DoubleClick(sender As Object, e As EventArgs) Handles LvTrace.DoubleClick

        ' Double-click shows sub-item 0, the message with its carriage returns flattened to " , ".
        ' Enter (in KeyPress) shows sub-item 2, the original text. Both pass sub-item 1 as the
        ' third argument.
        Dim oListViewItem As ListViewItem = LvTrace.SelectedItems.Item(0)
        Dim F As FrShowError
        F = New FrShowError(oListViewItem.SubItems.Item(0).Text, "", oListViewItem.SubItems.Item(1).Text, False)
        F.ShowDialog()
        F.Dispose()

    End Sub
    Private Sub LvTrace_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LvTrace.KeyPress

        Dim oListViewItem As ListViewItem
        Dim F As FrShowError

        If e.KeyChar = ChrW(13) Then
            If LvTrace.SelectedItems.Count = 0 Then Exit Sub
            oListViewItem = LvTrace.SelectedItems.Item(0)
            F = New FrShowError(oListViewItem.SubItems.Item(2).Text, "", oListViewItem.SubItems.Item(1).Text, False)
            F.ShowDialog()
            F.Dispose()
        End If

    End Sub
    Friend Sub RunFormExtAPI(nModule As ExtAPI.ZENTEVEL.IExtAPI.ModuleCode)

        ' Modules requested through the external API start here. Patients and Providers first add
        ' their menu item at position 1 and then open their form. A Reindex asked for while a
        ' banner scan runs or waits is deferred, and RcmAlertWorker_RunWorkerCompleted starts it
        ' once a scan ends with no further scan pending.
        Select Case nModule
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Patients ' ("Patients")
                MenuMain.Add0ItemAtPos(E_MN.Patient, "&Patients Data", Shortcut.None, Nothing, 1)
                Main.WaitShow()
                Dim F3 As FrPatient = New FrPatient
                HideRcmAlertForWorkForm()
                Main.RF.Run(F3)
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Providers ' ("Providers")
                MenuMain.Add0ItemAtPos(E_MN.Provider, "&Providers", Shortcut.None, Nothing, 1)
                Main.WaitShow()
                Dim F18 As FrProviders = New FrProviders
                HideRcmAlertForWorkForm()
                Main.RF.Run(F18)
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Reindex 'When "Reindex"
                If IsRcmAlertLoadRunning OrElse IsRcmAlertLoadPending Then
                    IsReindexPendingAfterRcmAlert = True
                    MessageBox.Show("Reindex will start when scanning open claims is finished.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                RunReindexForm()
        End Select

    End Sub
    ''' <summary>
    ''' Maintenance state is cleared after Run returns, an alert load asked for meanwhile starts,
    ''' and the sample banner and caption are refreshed.
    ''' </summary>
    Private Sub RunReindexForm()

        HideRcmAlertForWorkForm()
        'UI freeze fix: show visible status before opening the heavy form.
        IsDatabaseMaintenanceRunning = True
        ShowDatabaseMaintenanceStatus()
        'End UI freeze fix.
        Main.WaitShow()
        Dim F22 As FrReindex = New FrReindex
        HideRcmAlertForWorkForm()
        Main.RF.Run(F22)
        IsDatabaseMaintenanceRunning = False
        ' The spinner is hidden before StopWorkSpinnerIfIdle, so the timer can stop if the startup
        ' card is hidden too.
        If LbRcmAlertSpinner IsNot Nothing Then LbRcmAlertSpinner.Visible = False
        StopWorkSpinnerIfIdle()
        If IsRcmAlertLoadPending Then StartRcmFollowUpAlertBannerLoad()
        EnsureSamplePracticeBanner()
        UpdateSamplePracticeBanner()

    End Sub
    Friend Sub CloseMELVENIA()
        ' Sets Main.IsCloseMELVENIABegin before closing. FormHandleDestroyed sets the same flag
        ' for closes that happen any other way.
        Main.IsCloseMELVENIABegin = True
        Me.Close()
    End Sub
    Friend Function GetClientWidth() As Integer
        ' Width between the left and right toolbar panels, minus a 3D border on each side.
        ' Example: client width 1200, left panel 120, right panel 0 and a 2-pixel border give 1200
        ' - 120 - 0 - 4 = 1076. It needs the full toolbar layout, because it reads both side
        ' panels directly.
        GetClientWidth = Me.ClientSize.Width - TbPanelLeft.Width - TbPanelRight.Width - SystemInformation.Border3DSize.Width - SystemInformation.Border3DSize.Width
    End Function
    Friend Function GetClientHeight() As Integer
        ' Subtracts the menu, the top and bottom toolbar panels when they exist, the sample
        ' practice banner while it is visible, and two border heights. Example: client 800, menu
        ' 24, top panel 92, bottom 0, no banner and a 2-pixel border give 800 - 24 - 92 - 4 = 680.
        Dim nHeight As Integer

        If TbPanelTop Is Nothing Then
            nHeight = Me.ClientSize.Height - MnMain.Height - GetSamplePracticeBannerHeight()
        Else
            nHeight = Me.ClientSize.Height - MnMain.Height - TbPanelTop.Height - TbPanelBottom.Height - GetSamplePracticeBannerHeight()
        End If

        Return nHeight - SystemInformation.Border3DSize.Height - SystemInformation.Border3DSize.Height

    End Function
    Friend Function GetClientTop() As Integer
        ' Top edge of the free client area: below the menu, the top toolbar panel and the sample
        ' practice banner, plus one border. The startup card, banner and ribbon are all placed
        ' relative to it.
        GetClientTop = MnMain.Height + If(TbPanelTop Is Nothing, 0, TbPanelTop.Height) + GetSamplePracticeBannerHeight() + SystemInformation.Border3DSize.Height
    End Function
    Friend Function GetClientLeft() As Integer
        ' Left edge past the left toolbar panel plus one border; in the short-menu layout it is
        ' just the border.
        GetClientLeft = If(TbPanelLeft Is Nothing, 0, TbPanelLeft.Width) + SystemInformation.Border3DSize.Width
    End Function
    Friend Sub RePos()
        ' Re-lays out everything that floats on the client area. It runs on resize, on toolbar
        ' drags, on screen option changes and when the trace list appears.
        If Not Loaded Then Exit Sub

        Me.SuspendLayout()

        ' The logo is pinned 10 pixels above the bottom of the client height. Example: a height of
        ' 680 and a 60-pixel logo give Y = 610.
        If oCurScreenOptions.IsSelleRexLogoImage Then
            oCurScreenOptions.SelleRexLogoX = 8
            oCurScreenOptions.SelleRexLogoY = GetClientHeight() - oCurScreenOptions.SelleRexLogoImage.Height - 10
        End If
        If Main.IsDemoTutorial Then
        End If
        Main.RF.RePosFilledForms()

        ' The trace list, banner, ribbon and sample banner are laid out only with the full
        ' toolbar. The trace list sits 5 pixels inside the left and top panels and is as wide as
        ' its first two columns plus 21 pixels.
        If TbPanelLeft IsNot Nothing Then
            LvTrace.Left = TbPanelLeft.Width + 5
            LvTrace.Top = MnMain.Height + TbPanelTop.Height + 5
            LvTrace.Width = LvTrace.Columns.Item(0).Width + LvTrace.Columns.Item(1).Width + 21
            LvTrace.Height = 205
            LayoutRcmFollowUpAlertBanner()
            LayoutTaskRibbon()
            UpdateSamplePracticeBanner()
            ' The three trace buttons sit in a row 5 pixels under the list, each 5 pixels to the
            ' right of the previous one.
            BtTraceClear.Left = LvTrace.Left
            BtTraceClear.Top = LvTrace.Top + LvTrace.Height + 5
            BtTraceHide.Left = BtTraceClear.Left + BtTraceClear.Width + 5
            BtTraceHide.Top = LvTrace.Top + LvTrace.Height + 5
            BtTraceSave.Left = BtTraceHide.Left + BtTraceHide.Width + 5
            BtTraceSave.Top = LvTrace.Top + LvTrace.Height + 5
        End If

        Me.ResumeLayout(False)

    End Sub
    Friend Sub ShowListErrorMessages()

        ' Showing calls RePos so the list and its buttons get their positions; hiding needs no
        ' relayout.
        If LvTrace.Visible Then Exit Sub
        LvTrace.Visible = True
        BtTraceClear.Visible = True
        BtTraceHide.Visible = True
        BtTraceSave.Visible = True
        RePos()

    End Sub
    Friend Sub HideListErrorMessages()

        If LvTrace.Visible = False Then Exit Sub
        LvTrace.Visible = False
        BtTraceClear.Visible = False
        BtTraceHide.Visible = False
        BtTraceSave.Visible = False

    End Sub
    Friend Sub ListAddErrorMessage(sMessageOrig As String, sStr2 As String)

        Dim sMessage As String

        ' Each entry keeps three texts: the display text with carriage returns replaced by " , "
        ' so it fits one row, then sStr2, then the untouched original for the Enter-key viewer.
        ' Example: text A, a carriage return, then B is listed as "A , B".
        sMessage = sMessageOrig.Replace(vbCr, " , ")

        Dim oListViewItem As ListViewItem = New ListViewItem(sMessage)

        oListViewItem.SubItems.Add(sStr2)
        oListViewItem.SubItems.Add(sMessageOrig)
        LvTrace.Items.Add(oListViewItem)
        LvTrace.Refresh()

    End Sub
    Private Sub CreateRcmFollowUpAlertBanner()

        ' The banner is built once; a second call returns at once. It has a follow-up section and
        ' a rejections section, each with a dot, a title, a count, a subtext and three buttons,
        ' plus a shared divider and spinner. The panel starts hidden, so the closing layout reads
        ' both open buttons as hidden and both sections start collapsed.
        If PnlRcmFollowUpAlert IsNot Nothing Then Exit Sub

        PnlRcmFollowUpAlert = New Panel()
        PnlRcmFollowUpAlert.BackColor = Color.White
        PnlRcmFollowUpAlert.BorderStyle = BorderStyle.FixedSingle
        PnlRcmFollowUpAlert.Visible = False
        Me.Controls.Add(PnlRcmFollowUpAlert)
        PnlRcmFollowUpAlert.BringToFront()

        LbRcmFollowUpAlert = New Label()
        LbRcmFollowUpAlert.AutoSize = False
        LbRcmFollowUpAlert.ForeColor = Color.FromArgb(93, 70, 18)
        LbRcmFollowUpAlert.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        LbRcmFollowUpAlert.TextAlign = ContentAlignment.MiddleLeft
        LbRcmFollowUpAlert.Visible = False
        PnlRcmFollowUpAlert.Controls.Add(LbRcmFollowUpAlert)

        LbRcmFollowUpDot = CreateRcmAlertLabel("", Color.FromArgb(33, 118, 180), New Font("Segoe UI", 12, FontStyle.Bold), ContentAlignment.MiddleCenter)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmFollowUpDot)

        LbRcmFollowUpTitle = CreateRcmAlertLabel("CLAIMS FOLLOW-UP", Color.FromArgb(22, 86, 150), New Font("Segoe UI", 8.25, FontStyle.Bold), ContentAlignment.MiddleLeft)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmFollowUpTitle)

        LbRcmFollowUpCount = CreateRcmAlertLabel("0", Color.FromArgb(33, 118, 180), New Font("Segoe UI", 18, FontStyle.Bold), ContentAlignment.MiddleLeft)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmFollowUpCount)

        LbRcmFollowUpSubText = CreateRcmAlertLabel("claims pending", Color.FromArgb(73, 92, 118), New Font("Segoe UI", 8.75, FontStyle.Regular), ContentAlignment.MiddleLeft)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmFollowUpSubText)

        ' A label with a 1-point font and a matching back colour serves as a 1-pixel line once the
        ' layout sizes it to height 1.
        LbRcmAlertDivider = CreateRcmAlertLabel("", Color.FromArgb(221, 229, 239), New Font("Segoe UI", 1, FontStyle.Regular), ContentAlignment.MiddleLeft)
        LbRcmAlertDivider.BackColor = Color.FromArgb(221, 229, 239)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmAlertDivider)

        LbRcmRejectionsDot = CreateRcmAlertLabel("", Color.FromArgb(202, 52, 45), New Font("Segoe UI", 12, FontStyle.Bold), ContentAlignment.MiddleCenter)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmRejectionsDot)

        LbRcmRejectionsTitle = CreateRcmAlertLabel("CLAIM REJECTIONS", Color.FromArgb(175, 42, 36), New Font("Segoe UI", 8.25, FontStyle.Bold), ContentAlignment.MiddleLeft)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmRejectionsTitle)

        LbRcmRejectionsCount = CreateRcmAlertLabel("0", Color.FromArgb(202, 52, 45), New Font("Segoe UI", 18, FontStyle.Bold), ContentAlignment.MiddleLeft)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmRejectionsCount)

        LbRcmRejectionsSubText = CreateRcmAlertLabel("items need review", Color.FromArgb(73, 92, 118), New Font("Segoe UI", 8.75, FontStyle.Regular), ContentAlignment.MiddleLeft)
        PnlRcmFollowUpAlert.Controls.Add(LbRcmRejectionsSubText)

        LbRcmAlertSpinner = New Label()
        LbRcmAlertSpinner.AutoSize = False
        LbRcmAlertSpinner.ForeColor = Color.FromArgb(93, 70, 18)
        LbRcmAlertSpinner.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        LbRcmAlertSpinner.TextAlign = ContentAlignment.MiddleCenter
        LbRcmAlertSpinner.Visible = False
        PnlRcmFollowUpAlert.Controls.Add(LbRcmAlertSpinner)

        BtRcmAlertOpen = New Button()
        BtRcmAlertOpen.Text = "View Follow-Up"
        BtRcmAlertOpen.BackColor = Color.FromArgb(33, 130, 210)
        BtRcmAlertOpen.ForeColor = Color.White
        BtRcmAlertOpen.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BtRcmAlertOpen.FlatStyle = FlatStyle.Flat
        BtRcmAlertOpen.FlatAppearance.BorderColor = Color.FromArgb(18, 95, 170)
        BtRcmAlertOpen.UseVisualStyleBackColor = False
        PnlRcmFollowUpAlert.Controls.Add(BtRcmAlertOpen)

        BtRcmAlertOpenRejections = New Button()
        BtRcmAlertOpenRejections.Text = "Review Rejections"
        BtRcmAlertOpenRejections.BackColor = Color.FromArgb(202, 52, 45)
        BtRcmAlertOpenRejections.ForeColor = Color.White
        BtRcmAlertOpenRejections.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BtRcmAlertOpenRejections.FlatStyle = FlatStyle.Flat
        BtRcmAlertOpenRejections.FlatAppearance.BorderColor = Color.FromArgb(202, 52, 45)
        BtRcmAlertOpenRejections.UseVisualStyleBackColor = False
        PnlRcmFollowUpAlert.Controls.Add(BtRcmAlertOpenRejections)

        ' Snooze and Dismiss exist once per section but share their handlers, so either section's
        ' buttons act on the whole banner.
        BtRcmAlertSnooze = New Button()
        BtRcmAlertSnooze.Text = "Snooze"
        BtRcmAlertSnooze.UseVisualStyleBackColor = True
        PnlRcmFollowUpAlert.Controls.Add(BtRcmAlertSnooze)

        BtRcmAlertDismiss = New Button()
        BtRcmAlertDismiss.Text = "Dismiss"
        BtRcmAlertDismiss.UseVisualStyleBackColor = True
        PnlRcmFollowUpAlert.Controls.Add(BtRcmAlertDismiss)

        BtRcmAlertRejectionsSnooze = New Button()
        BtRcmAlertRejectionsSnooze.Text = "Snooze"
        BtRcmAlertRejectionsSnooze.UseVisualStyleBackColor = False
        PnlRcmFollowUpAlert.Controls.Add(BtRcmAlertRejectionsSnooze)

        BtRcmAlertRejectionsDismiss = New Button()
        BtRcmAlertRejectionsDismiss.Text = "Dismiss"
        BtRcmAlertRejectionsDismiss.UseVisualStyleBackColor = False
        PnlRcmFollowUpAlert.Controls.Add(BtRcmAlertRejectionsDismiss)

        LayoutRcmFollowUpAlertBanner()

    End Sub
    Private Function CreateRcmAlertLabel(text As String, foreColor As Color, font As Font, align As ContentAlignment) As Label

        ' Common label setup: fixed size, since the layout methods set the bounds, on a white
        ' background.
        Dim lb As Label

        lb = New Label()
        lb.AutoSize = False
        lb.BackColor = Color.White
        lb.ForeColor = foreColor
        lb.Font = font
        lb.Text = text
        lb.TextAlign = align
        Return lb

    End Function
    Private Sub LayoutRcmFollowUpAlertBanner()

        ' A right-aligned card 270 pixels wide, 10 pixels from the client edge and 6 below
        ' GetClientTop. Which sections show is read from the two open buttons' Visible values, so
        ' callers set those before calling. Height is 300 with both sections, with the rejections
        ' section moved down 151 and a divider at 148; otherwise it is 148 with the visible
        ' section at the top.
        If PnlRcmFollowUpAlert Is Nothing Then Exit Sub

        Dim nWidth As Integer = 270
        Dim nTop As Integer
        Dim nHeight As Integer
        Dim nLeft As Integer

        nLeft = Me.ClientSize.Width - nWidth - 10
        nTop = GetClientTop() + 6

        ' Control.Visible reads as False while the panel itself is hidden, which is why
        ' SetRcmFollowUpAlertVisible makes the panel visible before calling this.
        Dim followUpVisible As Boolean = BtRcmAlertOpen IsNot Nothing AndAlso BtRcmAlertOpen.Visible
        Dim rejectionsVisible As Boolean = BtRcmAlertOpenRejections IsNot Nothing AndAlso BtRcmAlertOpenRejections.Visible
        nHeight = If(followUpVisible AndAlso rejectionsVisible, 300, 148)
        PnlRcmFollowUpAlert.Location = New Point(nLeft, nTop)
        PnlRcmFollowUpAlert.Size = New Size(nWidth, nHeight)
        PnlRcmFollowUpAlert.BackColor = Color.White
        LbRcmAlertSpinner.Location = New Point(10, 10)
        LbRcmAlertSpinner.Size = New Size(18, 24)
        LbRcmFollowUpAlert.Location = New Point(18, 12)
        LbRcmFollowUpAlert.Size = New Size(nWidth - 36, 24)

        LayoutRcmAlertFollowUpSection(0, followUpVisible)
        LayoutRcmAlertRejectionsSection(If(followUpVisible, 151, 0), rejectionsVisible)

        LbRcmAlertDivider.Visible = followUpVisible AndAlso rejectionsVisible
        If LbRcmAlertDivider.Visible Then
            LbRcmAlertDivider.SetBounds(12, 148, nWidth - 24, 1)
        End If

        UpdateRcmAlertZOrder()

    End Sub
    Private Sub LayoutRcmAlertFollowUpSection(topOffset As Integer, isVisible As Boolean)

        ' Each section is 148 pixels tall: title row at 12, count at 34, open button at 68 and the
        ' Snooze/Dismiss pair at 108, all shifted by topOffset. Hiding a section also hides its
        ' open button, and that button's Visible is the flag the next layout reads.
        LbRcmFollowUpDot.Visible = isVisible
        LbRcmFollowUpTitle.Visible = isVisible
        LbRcmFollowUpCount.Visible = isVisible
        LbRcmFollowUpSubText.Visible = isVisible
        BtRcmAlertOpen.Visible = isVisible
        BtRcmAlertSnooze.Visible = isVisible
        BtRcmAlertDismiss.Visible = isVisible
        If Not isVisible Then Exit Sub

        LbRcmFollowUpDot.Text = "●"
        LbRcmFollowUpDot.SetBounds(10, topOffset + 11, 14, 18)
        LbRcmFollowUpTitle.SetBounds(26, topOffset + 12, 210, 18)
        LbRcmFollowUpCount.Text = nRcmAlertFollowUpCount.ToString
        LbRcmFollowUpCount.SetBounds(14, topOffset + 34, 76, 30)
        LbRcmFollowUpSubText.SetBounds(96, topOffset + 42, 150, 18)
        StyleRcmAlertButton(BtRcmAlertOpen, Color.FromArgb(33, 118, 180), Color.FromArgb(33, 118, 180), Color.White)
        StyleRcmAlertButton(BtRcmAlertSnooze, Color.White, Color.FromArgb(95, 166, 220), Color.FromArgb(22, 60, 96))
        StyleRcmAlertButton(BtRcmAlertDismiss, Color.White, Color.FromArgb(95, 166, 220), Color.FromArgb(22, 60, 96))
        BtRcmAlertOpen.SetBounds(12, topOffset + 68, 246, 32)
        BtRcmAlertSnooze.SetBounds(12, topOffset + 108, 118, 32)
        BtRcmAlertDismiss.SetBounds(138, topOffset + 108, 120, 32)

    End Sub
    Private Sub LayoutRcmAlertRejectionsSection(topOffset As Integer, isVisible As Boolean)

        ' Mirror of the follow-up section in red tones. When the follow-up section is visible,
        ' this one starts at 151, just under the divider.
        LbRcmRejectionsDot.Visible = isVisible
        LbRcmRejectionsTitle.Visible = isVisible
        LbRcmRejectionsCount.Visible = isVisible
        LbRcmRejectionsSubText.Visible = isVisible
        BtRcmAlertOpenRejections.Visible = isVisible
        BtRcmAlertRejectionsSnooze.Visible = isVisible
        BtRcmAlertRejectionsDismiss.Visible = isVisible
        If Not isVisible Then Exit Sub

        LbRcmRejectionsDot.Text = "●"
        LbRcmRejectionsDot.SetBounds(10, topOffset + 11, 14, 18)
        LbRcmRejectionsTitle.SetBounds(26, topOffset + 12, 210, 18)
        LbRcmRejectionsCount.Text = nRcmAlertRejectionsCount.ToString
        LbRcmRejectionsCount.SetBounds(14, topOffset + 34, 76, 30)
        LbRcmRejectionsSubText.SetBounds(96, topOffset + 42, 150, 18)
        StyleRcmAlertButton(BtRcmAlertOpenRejections, Color.FromArgb(202, 52, 45), Color.FromArgb(202, 52, 45), Color.White)
        StyleRcmAlertButton(BtRcmAlertRejectionsSnooze, Color.White, Color.FromArgb(214, 128, 128), Color.FromArgb(126, 24, 20))
        StyleRcmAlertButton(BtRcmAlertRejectionsDismiss, Color.White, Color.FromArgb(214, 128, 128), Color.FromArgb(126, 24, 20))
        BtRcmAlertOpenRejections.SetBounds(12, topOffset + 68, 246, 32)
        BtRcmAlertRejectionsSnooze.SetBounds(12, topOffset + 108, 118, 32)
        BtRcmAlertRejectionsDismiss.SetBounds(138, topOffset + 108, 120, 32)

    End Sub
    Private Sub StyleRcmAlertButton(btn As Button, backColor As Color, borderColor As Color, foreColor As Color)

        ' Flat style is forced so the given back and border colours are used instead of the visual
        ' style's.
        If btn Is Nothing Then Exit Sub
        btn.BackColor = backColor
        btn.ForeColor = foreColor
        btn.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderColor = borderColor
        btn.FlatAppearance.BorderSize = 1
        btn.UseVisualStyleBackColor = False

    End Sub
    Private Sub SetRcmFollowUpAlertVisible(isVisible As Boolean)

        ' The panel's Visible is set before the layout so the layout reads the sections' buttons
        ' correctly; hiding only re-evaluates the z-order.
        If PnlRcmFollowUpAlert IsNot Nothing Then
            PnlRcmFollowUpAlert.Visible = isVisible
        End If
        If isVisible Then
            LayoutRcmFollowUpAlertBanner()
        Else
            UpdateRcmAlertZOrder()
        End If

    End Sub
    Private Function IsWorkFormOpen() As Boolean

        ' Any visible, undisposed MDI child counts as a work form, except the dashboard and the
        ' sample practice home.
        If Me.MdiChildren Is Nothing Then Return False

        For Each child As Form In Me.MdiChildren
            If child Is Nothing OrElse child.IsDisposed OrElse Not child.Visible Then Continue For
            If TypeOf child Is FrDashBoard Then Continue For
            If TypeOf child Is FrSamplePracticeExploreHome Then Continue For
            Return True
        Next

        Return False

    End Function
    Private Sub HideRcmAlertForWorkForm()

        ' Only re-runs the z-order check. The form about to open is not a child yet, so
        ' MdiChildActivate re-runs the check once that form activates.
        UpdateRcmAlertZOrder()

    End Sub
    Private Sub UpdateRcmAlertZOrder()

        ' While a work form is open, a visible banner goes behind the MDI client so the work form
        ' covers it. Otherwise it comes to the front, with the task ribbon kept above it.
        If PnlRcmFollowUpAlert IsNot Nothing AndAlso PnlRcmFollowUpAlert.Visible Then
            If IsWorkFormOpen() Then
                PnlRcmFollowUpAlert.SendToBack()
            Else
                PnlRcmFollowUpAlert.BringToFront()
                If PnlTaskRibbon IsNot Nothing AndAlso PnlTaskRibbon.Visible Then PnlTaskRibbon.BringToFront()
            End If
        End If

    End Sub
    Private Function ShouldShowRcmRejectionsAlertSection() As Boolean

        ' The rejections section shows whenever there are rejections. At zero it still shows
        ' unless the user setting holds "True" in any letter case. Example: setting "true" with 0
        ' rejections hides it; 3 rejections show it regardless of the setting.
        If nRcmAlertRejectionsCount > 0 Then Return True
        Return Not String.Equals(GetSetting(DASHBOARD_SETTINGS_APP, DASHBOARD_SETTINGS_SECTION, DISABLE_REJECTIONS_ZERO_STATE_ALERTS, "False"), "True", StringComparison.OrdinalIgnoreCase)

    End Function
    Private Sub LoadRcmFollowUpAlertBanner()

        ' Synchronous banner refresh on the calling thread, with the same decision order as the
        ' worker completion. It stops if there is no panel or no RCM access. A zero count hides
        ' the banner, an active snooze hides it and zeroes the badge, an expired snooze is
        ' cleared, and matching dismissed totals hide it. Otherwise it sets the message and
        ' sections and shows the banner.
        AppendStartupTimingLog("LoadRcmFollowUpAlertBanner start")
        If PnlRcmFollowUpAlert Is Nothing Then
            AppendStartupTimingLog("LoadRcmFollowUpAlertBanner exit no panel")
            Exit Sub
        End If
        If Not Main.LC_RCM OrElse Not Main.SC.GetRight("ENRCM").CanAccess Then
            AppendStartupTimingLog("LoadRcmFollowUpAlertBanner exit no access")
            Exit Sub
        End If

        Dim nCount As Integer = 0
        Dim nTotal As Decimal = 0

        AppendStartupTimingLog("GetActionableRcmAlertTotals start")
        GetActionableRcmAlertTotals(nCount, nTotal)
        AppendStartupTimingLog("GetActionableRcmAlertTotals end count=" & nCount.ToString)
        nRcmAlertCurrentCount = nCount
        nRcmAlertCurrentAmount = nTotal
        UpdateActionCenterBadge(nCount)
        If nCount <= 0 Then
            SetRcmFollowUpAlertVisible(False)
            AppendStartupTimingLog("LoadRcmFollowUpAlertBanner end count=0")
            Exit Sub
        End If

        ' Example: snoozed at 10:00 until 10:30. A check at 10:20 keeps the banner hidden; one at
        ' 10:31 clears the snooze and goes on to the dismiss check.
        If IsRcmAlertSnoozed AndAlso Date.Now < RcmAlertSnoozedUntil Then
            SetRcmFollowUpAlertVisible(False)
            UpdateActionCenterBadge(0)
            AppendStartupTimingLog("LoadRcmFollowUpAlertBanner end snoozed")
            Exit Sub
        ElseIf IsRcmAlertSnoozed AndAlso Date.Now >= RcmAlertSnoozedUntil Then
            IsRcmAlertSnoozed = False
            RcmAlertSnoozedUntil = Date.MinValue
        End If

        If IsRcmAlertDismissedForCurrentTotals(nCount, nTotal) Then
            SetRcmFollowUpAlertVisible(False)
            UpdateActionCenterBadge(0)
            AppendStartupTimingLog("LoadRcmFollowUpAlertBanner end dismissed")
            Exit Sub
        End If

        LbRcmFollowUpAlert.Text = GetRcmAlertMessage()
        BtRcmAlertOpen.Visible = nRcmAlertFollowUpCount > 0
        BtRcmAlertOpenRejections.Visible = ShouldShowRcmRejectionsAlertSection()
        SetRcmFollowUpAlertVisible(True)
        AppendStartupTimingLog("LoadRcmFollowUpAlertBanner end count=" & nCount.ToString)

    End Sub
    Private Sub StartRcmFollowUpAlertBannerLoad()

        ' Starts an asynchronous scan, or records it as pending when maintenance, a running scan
        ' or the startup worker is in the way. Whichever of RunReindexForm,
        ' RcmAlertWorker_RunWorkerCompleted or bgw_RunWorkerCompleted finishes then checks
        ' IsRcmAlertLoadPending and calls this again.
        AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad start")
        If PnlRcmFollowUpAlert Is Nothing Then
            AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad exit no panel")
            Exit Sub
        End If
        If Not Main.LC_RCM OrElse Not Main.SC.GetRight("ENRCM").CanAccess Then
            AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad exit no access")
            Exit Sub
        End If

        'UI freeze fix: avoid starting a nested BackgroundWorker while database maintenance is running.
        If IsDatabaseMaintenanceRunning Then
            IsRcmAlertLoadPending = True
            ShowDatabaseMaintenanceStatus()
            AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad pending database maintenance")
            Exit Sub
        End If
        'End UI freeze fix.

        LbRcmFollowUpAlert.Text = "Scanning open claims..."
        If LbRcmAlertSpinner IsNot Nothing Then LbRcmAlertSpinner.Visible = True
        ' Both open buttons are hidden, so the layout shows the collapsed card with only the
        ' spinner while scanning.
        BtRcmAlertOpen.Visible = False
        BtRcmAlertOpenRejections.Visible = False
        SetRcmFollowUpAlertVisible(True)
        StartWorkSpinner()

        ' The scanning state is shown even when the start is deferred, so the card keeps spinning
        ' while it waits.
        If IsRcmAlertLoadRunning Then
            IsRcmAlertLoadPending = True
            AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad pending already running")
            Exit Sub
        End If

        If bgw IsNot Nothing AndAlso bgw.IsBusy Then
            IsRcmAlertLoadPending = True
            AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad pending bgw busy")
            Exit Sub
        End If

        ' A new worker is created for each scan, with handlers added here and removed in the
        ' completion handler. IsRcmAlertLoadRunning is set before the worker starts, so a second
        ' request during the scan only marks pending.
        IsRcmAlertLoadRunning = True
        IsRcmAlertLoadPending = False
        Dim bgwRcmAlert As New BackgroundWorker()
        AddHandler bgwRcmAlert.DoWork, AddressOf RcmAlertWorker_DoWork
        AddHandler bgwRcmAlert.RunWorkerCompleted, AddressOf RcmAlertWorker_RunWorkerCompleted
        bgwRcmAlert.RunWorkerAsync()
        AppendStartupTimingLog("StartRcmFollowUpAlertBannerLoad worker started")

    End Sub
    Private Sub ShowDatabaseMaintenanceStatus()

        ' Shows the collapsed card with its spinner. It is used at the start of RunReindexForm and
        ' when a scan is deferred for maintenance.
        If PnlRcmFollowUpAlert Is Nothing Then Exit Sub
        LbRcmFollowUpAlert.Text = "Database maintenance in progress..."
        If LbRcmAlertSpinner IsNot Nothing Then LbRcmAlertSpinner.Visible = True
        BtRcmAlertOpen.Visible = False
        BtRcmAlertOpenRejections.Visible = False
        SetRcmFollowUpAlertVisible(True)
        StartWorkSpinner()

    End Sub
    Private Sub RcmAlertWorker_DoWork(sender As Object, e As DoWorkEventArgs)

        ' Runs on a worker thread and touches no controls; it hands the totals array to the
        ' completion handler through e.Result.
        Dim nCount As Integer = 0
        Dim nTotal As Decimal = 0

        AppendStartupTimingLog("RcmAlertWorker_DoWork thread start")
        AppendStartupTimingLog("RcmAlertWorker GetActionableRcmAlertTotals start")
        Dim aTotals() As Object = GetActionableRcmAlertTotalsForWorker()
        nCount = CInt(aTotals(0))
        nTotal = CDec(aTotals(1))
        AppendStartupTimingLog("RcmAlertWorker GetActionableRcmAlertTotals end count=" & nCount.ToString)
        e.Result = aTotals

    End Sub
    Private Function GetActionableRcmAlertTotalsForWorker() As Object()

        ' Returns {follow-up plus rejections, amount, follow-up count, rejection count}. Only the
        ' rejection count is read from the database here; the follow-up count and amount stay 0
        ' and are filled on the UI thread by the completion handler. It opens its own connection
        ' from the Main.Db settings, with a 20-second connect timeout and a 240-second command
        ' timeout. Any error is logged and yields all zeros.
        Dim nFollowUpCount As Integer = 0
        Dim nRejectionsCount As Integer = 0
        Dim nTotal As Decimal = 0

        Try
            Using connWorker As New MySql.Data.MySqlClient.MySqlConnection("server=" & Main.DbServer & ";user id=" & Main.DbUserId & ";password=" & Main.DbPassWord & ";database=" & Main.DbName & ";pooling=" & Main.DbPooling & ";port=" & Main.DbPort & ";Connection Timeout=20;default command timeout=240;Convert Zero Datetime=True;Functions Return String=true")
                connWorker.Open()
                ' Table existence is checked before counting, and the snooze and rebill columns
                ' are added to CLAIMS when missing.
                Dim bCanUseClaimResponseEvents As Boolean = ClaimResponseEventsTableExistsForAlert(connWorker)
                EnsureClaimsFollowUpSnoozeColumnForAlert(connWorker)
                EnsureClaimRebillColumnsForAlert(connWorker)

                If bCanUseClaimResponseEvents Then
                    Using cmdRejections As MySql.Data.MySqlClient.MySqlCommand = connWorker.CreateCommand()
                        ' Counts rejected response events that are not resolved yet, treating a
                        ' NULL ISRESOLVED as unresolved.
                        cmdRejections.CommandText = "SELECT COUNT(*) AS CNT FROM CLAIMRESPONSEEVENTS WHERE STATUS = 'REJECTED' AND IFNULL(ISRESOLVED,0) = 0"
                        Dim objRejections = cmdRejections.ExecuteScalar()
                        If objRejections IsNot Nothing AndAlso Not IsDBNull(objRejections) Then nRejectionsCount = CInt(objRejections)
                    End Using
                End If
            End Using
        Catch ex As Exception
            AppendStartupTimingLog("RcmAlertWorker private connection error " & ex.Message)
            nFollowUpCount = 0
            nRejectionsCount = 0
            nTotal = 0
        End Try

        Return New Object() {nFollowUpCount + nRejectionsCount, nTotal, nFollowUpCount, nRejectionsCount}

    End Function
    Private Function ClaimResponseEventsTableExistsForAlert(conn As MySql.Data.MySqlClient.MySqlConnection) As Boolean

        ' SHOW TABLES returns a row only when the table exists, so a non-null scalar means the
        ' table is present; any error counts as absent.
        Try
            Using cmd As MySql.Data.MySqlClient.MySqlCommand = conn.CreateCommand()
                cmd.CommandText = "SHOW TABLES LIKE 'CLAIMRESPONSEEVENTS'"
                Return cmd.ExecuteScalar() IsNot Nothing
            End Using
        Catch
            Return False
        End Try

    End Function
    Private Sub EnsureClaimsFollowUpSnoozeColumnForAlert(conn As MySql.Data.MySqlClient.MySqlConnection)

        ' Adds the nullable RCMFOLLOWUPSNOOZEUNTIL date column when SHOW COLUMNS finds none. A
        ' MySqlException numbered 1060 from the ALTER is ignored, and any other is rethrown to the
        ' outer catch, which logs it. Nothing propagates to the worker.
        Try
            Using cmd As MySql.Data.MySqlClient.MySqlCommand = conn.CreateCommand()
                cmd.CommandText = "SHOW COLUMNS FROM CLAIMS LIKE 'RCMFOLLOWUPSNOOZEUNTIL'"
                If cmd.ExecuteScalar() Is Nothing Then
                    cmd.CommandText = "ALTER TABLE CLAIMS ADD COLUMN RCMFOLLOWUPSNOOZEUNTIL DATE NULL"
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As MySqlException
                        If ex.Number <> 1060 Then Throw
                    End Try
                End If
            End Using
        Catch ex As Exception
            AppendStartupTimingLog("RcmAlertWorker snooze column check error " & ex.Message)
        End Try

    End Sub
    Private Sub EnsureClaimRebillColumnsForAlert(conn As MySql.Data.MySqlClient.MySqlConnection)

        ' Adds the four rebill columns one at a time. Each call handles its own errors, so one
        ' failure does not stop the others.
        EnsureClaimColumnForAlert(conn, "NEEDSREBILLED", "ALTER TABLE CLAIMS ADD COLUMN NEEDSREBILLED TINYINT NOT NULL DEFAULT 0")
        EnsureClaimColumnForAlert(conn, "REBILLREASON", "ALTER TABLE CLAIMS ADD COLUMN REBILLREASON VARCHAR(255) NULL")
        EnsureClaimColumnForAlert(conn, "REBILLDATE", "ALTER TABLE CLAIMS ADD COLUMN REBILLDATE DATETIME NULL")
        EnsureClaimColumnForAlert(conn, "REBILLBY", "ALTER TABLE CLAIMS ADD COLUMN REBILLBY INT NULL")

    End Sub
    Private Sub EnsureClaimColumnForAlert(conn As MySql.Data.MySqlClient.MySqlConnection, columnName As String, alterSql As String)

        ' Generic form of the snooze column check. Single quotes in the column name are doubled
        ' for the LIKE literal, and the same command is reused for the ALTER.
        Try
            Using cmdCheck As MySql.Data.MySqlClient.MySqlCommand = conn.CreateCommand()
                cmdCheck.CommandText = "SHOW COLUMNS FROM CLAIMS LIKE '" & columnName.Replace("'", "''") & "'"
                If cmdCheck.ExecuteScalar() Is Nothing Then
                    cmdCheck.CommandText = alterSql
                    Try
                        cmdCheck.ExecuteNonQuery()
                    Catch ex As MySqlException
                        If ex.Number <> 1060 Then Throw
                    End Try
                End If
            End Using
        Catch ex As Exception
            AppendStartupTimingLog("RcmAlertWorker " & columnName & " column check error " & ex.Message)
        End Try

    End Sub
    Private Sub RcmAlertWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)

        Dim nCount As Integer
        Dim nTotal As Decimal
        Dim nFollowUpCount As Integer
        Dim nRejectionsCount As Integer
        Dim aTotals() As Object
        Dim sharedFollowUpCount As Integer
        Dim sharedFollowUpAmount As Decimal

        ' Runs on the UI thread. It clears the running flag, unhooks the worker and hides the
        ' banner spinner, and on a worker error it hides the banner. Otherwise it takes the
        ' rejections from the worker, and the follow-up count and amount from
        ' FrRevenueCycle.GetSharedFollowUpAlertSummary when that returns True. Then it applies the
        ' same zero, snooze and dismiss checks as LoadRcmFollowUpAlertBanner.
        IsRcmAlertLoadRunning = False
        RemoveHandler DirectCast(sender, BackgroundWorker).DoWork, AddressOf RcmAlertWorker_DoWork
        RemoveHandler DirectCast(sender, BackgroundWorker).RunWorkerCompleted, AddressOf RcmAlertWorker_RunWorkerCompleted
        If LbRcmAlertSpinner IsNot Nothing Then LbRcmAlertSpinner.Visible = False
        StopWorkSpinnerIfIdle()
        If e.Error IsNot Nothing Then
            SetRcmFollowUpAlertVisible(False)
            AppendStartupTimingLog("RcmAlertWorker error " & e.Error.Message)
            Exit Sub
        End If

        aTotals = DirectCast(e.Result, Object())
        nTotal = CDec(aTotals(1))
        nFollowUpCount = CInt(aTotals(2))
        nRejectionsCount = CInt(aTotals(3))
        AppendStartupTimingLog("RcmAlertWorker UI GetSharedFollowUpAlertSummary start")
        sharedFollowUpCount = 0
        sharedFollowUpAmount = 0
        If FrRevenueCycle.GetSharedFollowUpAlertSummary(sharedFollowUpCount, sharedFollowUpAmount) Then
            nFollowUpCount = sharedFollowUpCount
            nTotal = sharedFollowUpAmount
        End If
        AppendStartupTimingLog("RcmAlertWorker UI GetSharedFollowUpAlertSummary end count=" & nFollowUpCount.ToString)
        ' The total is recomputed from its two parts instead of read from aTotals(0), since the
        ' follow-up part may have been replaced. Example: the worker gives 0 follow-ups and 4
        ' rejections, and the shared summary gives 9 follow-ups and 2,350.00, so the count becomes
        ' 13 and the amount 2,350.00.
        nCount = nFollowUpCount + nRejectionsCount
        nRcmAlertCurrentCount = nCount
        nRcmAlertCurrentAmount = nTotal
        nRcmAlertFollowUpCount = nFollowUpCount
        nRcmAlertRejectionsCount = nRejectionsCount
        ' The badge shows the full count first; the snooze and dismiss branches below reset it to
        ' zero.
        UpdateActionCenterBadge(nCount)
        If nCount <= 0 Then
            SetRcmFollowUpAlertVisible(False)
            AppendStartupTimingLog("RcmAlertWorker completed count=0")
        ElseIf IsRcmAlertSnoozed AndAlso Date.Now < RcmAlertSnoozedUntil Then
            SetRcmFollowUpAlertVisible(False)
            UpdateActionCenterBadge(0)
            AppendStartupTimingLog("RcmAlertWorker completed snoozed")
        Else
            If IsRcmAlertSnoozed AndAlso Date.Now >= RcmAlertSnoozedUntil Then
                IsRcmAlertSnoozed = False
                RcmAlertSnoozedUntil = Date.MinValue
            End If
            If IsRcmAlertDismissedForCurrentTotals(nCount, nTotal) Then
                SetRcmFollowUpAlertVisible(False)
                UpdateActionCenterBadge(0)
                AppendStartupTimingLog("RcmAlertWorker completed dismissed")
            Else
                LbRcmFollowUpAlert.Text = GetRcmAlertMessage()
                If LbRcmAlertSpinner IsNot Nothing Then LbRcmAlertSpinner.Visible = False
                BtRcmAlertOpen.Visible = nRcmAlertFollowUpCount > 0
                BtRcmAlertOpenRejections.Visible = ShouldShowRcmRejectionsAlertSection()
                SetRcmFollowUpAlertVisible(True)
                AppendStartupTimingLog("RcmAlertWorker completed count=" & nCount.ToString)
            End If
        End If

        ' A pending scan runs before a deferred reindex. When both are waiting, the reindex stays
        ' flagged and starts only after a later scan completes with nothing pending. BeginInvoke
        ' lets this handler finish before the next step starts.
        If IsRcmAlertLoadPending Then
            IsRcmAlertLoadPending = False
            Me.BeginInvoke(New MethodInvoker(AddressOf StartRcmFollowUpAlertBannerLoad))
        ElseIf IsReindexPendingAfterRcmAlert Then
            IsReindexPendingAfterRcmAlert = False
            Me.BeginInvoke(New MethodInvoker(AddressOf RunReindexForm))
        End If

    End Sub
    Private Sub StartWorkSpinner()

        ' Paints the current frame at once, then starts the timer at 140 ms only if it is not
        ' already running, so repeated calls don't restart it.
        UpdateWorkSpinnerLabels()
        If Not TimerWorkSpinner.Enabled Then
            TimerWorkSpinner.Interval = 140
            TimerWorkSpinner.Start()
        End If

    End Sub
    Private Sub StopWorkSpinnerIfIdle()

        ' Stops the shared timer only when neither the startup card nor the banner spinner is
        ' visible.
        Dim IsStartupVisible As Boolean
        Dim IsRcmVisible As Boolean

        IsStartupVisible = (PnlStartupStatus IsNot Nothing AndAlso PnlStartupStatus.Visible)
        IsRcmVisible = (LbRcmAlertSpinner IsNot Nothing AndAlso LbRcmAlertSpinner.Visible)
        If Not IsStartupVisible AndAlso Not IsRcmVisible Then TimerWorkSpinner.Stop()

    End Sub
    Private Sub TimerWorkSpinner_Tick(sender As Object, e As EventArgs) Handles TimerWorkSpinner.Tick

        ' The frame index wraps with Mod: 0, 1, 2, 3, 0 and so on over the four frames.
        nWorkSpinnerFrame = (nWorkSpinnerFrame + 1) Mod WorkSpinnerFrames.Length
        UpdateWorkSpinnerLabels()

    End Sub
    Private Sub UpdateWorkSpinnerLabels()

        Dim Frame As String

        ' Only visible spinners are updated, so a hidden one keeps its last frame.
        Frame = WorkSpinnerFrames(nWorkSpinnerFrame)
        If LbStartupSpinner IsNot Nothing AndAlso PnlStartupStatus IsNot Nothing AndAlso PnlStartupStatus.Visible Then
            LbStartupSpinner.Text = Frame
        End If
        If LbRcmAlertSpinner IsNot Nothing AndAlso LbRcmAlertSpinner.Visible Then
            LbRcmAlertSpinner.Text = Frame
        End If

    End Sub
    Private Sub AppendStartupTimingLog(message As String)

        ' Appends one line to startup_timing.log in the program folder, for example "10:15:02.347
        ' +1520ms thread=1 apartment=STA FormShown end". The elapsed part is left out until
        ' StartupTimingSw exists. It is also called from worker threads, and any IO error is
        ' swallowed so logging cannot interrupt startup.
        Try
            Dim sTime As String
            Dim sPath As String
            Dim sThread As String

            sTime = ""
            If StartupTimingSw IsNot Nothing Then sTime = " +" & StartupTimingSw.ElapsedMilliseconds.ToString & "ms"
            sPath = System.IO.Path.Combine(Application.StartupPath, "startup_timing.log")
            sThread = " thread=" & Thread.CurrentThread.ManagedThreadId.ToString & " apartment=" & Thread.CurrentThread.GetApartmentState().ToString
            System.IO.File.AppendAllText(sPath, Date.Now.ToString("HH:mm:ss.fff") & sTime & sThread & " " & message & Environment.NewLine)
        Catch
        End Try

    End Sub
    Private Function GetRcmAlertMessage() As String

        ' The wording depends on which counts are positive. Example: 5 and 2 give "You have 5
        ' follow-ups and 2 rejections", and 5 and 0 give "You have 5 claims needing follow-up".
        ' Anything else, including 0 and 0, falls through to the rejected-claims wording.
        If nRcmAlertFollowUpCount > 0 AndAlso nRcmAlertRejectionsCount > 0 Then
            Return "You have " & nRcmAlertFollowUpCount.ToString & " follow-ups and " & nRcmAlertRejectionsCount.ToString & " rejections"
        ElseIf nRcmAlertFollowUpCount > 0 Then
            Return "You have " & nRcmAlertFollowUpCount.ToString & " claims needing follow-up"
        End If

        Return "You have " & nRcmAlertRejectionsCount.ToString & " rejected claims"

    End Function
    Private Sub GetActionableRcmAlertTotals(ByRef count As Integer, ByRef total As Decimal)

        ' Synchronous counterpart of the worker query that writes the section counts straight into
        ' the fields. The follow-up count and amount come from
        ' FrRevenueCycle.GetSharedFollowUpAlertSummary whatever it returns, and the rejections
        ' come from CLAIMRESPONSEEVENTS when that table exists. Any exception resets the outputs
        ' and both fields to 0.
        count = 0
        total = 0
        nRcmAlertFollowUpCount = 0
        nRcmAlertRejectionsCount = 0
        Try
            Dim bCanUseClaimResponseEvents As Boolean

            bCanUseClaimResponseEvents = ClaimResponseEventsTableExists()
            EnsureClaimsFollowUpSnoozeColumn()
            FrRevenueCycle.GetSharedFollowUpAlertSummary(nRcmAlertFollowUpCount, total)
            AppendStartupTimingLog("FrMain banner FOLLOWUP count = " & nRcmAlertFollowUpCount.ToString &
                " Shared source used = GetSharedFollowUpAlertSummary")

            If bCanUseClaimResponseEvents Then
                Dim dr = Main.DM.GetDataRow("SELECT COUNT(*) AS CNT FROM CLAIMRESPONSEEVENTS WHERE STATUS = 'REJECTED' AND IFNULL(ISRESOLVED,0) = 0")
                If dr IsNot Nothing AndAlso Not IsDBNull(dr("CNT")) Then nRcmAlertRejectionsCount = CInt(dr("CNT"))
            End If
            count = nRcmAlertFollowUpCount + nRcmAlertRejectionsCount
        Catch
            count = 0
            total = 0
            nRcmAlertFollowUpCount = 0
            nRcmAlertRejectionsCount = 0
        End Try

    End Sub
    Private Function GetNeedsFollowUpAlertSql(includeResponseQueues As Boolean) As String

        ' Builds a one-row query that returns the count and summed balance of claims needing
        ' follow-up. A claim qualifies when its balance is positive, it is not marked paid, its
        ' DOS is within the last 365 days, and its follow-up snooze date is unset or before today.
        ' It must also have no PAYNADJ row of any kind in the last 7 days.
        Dim sExtraJoins As String
        Dim sExtraWhere As String

        sExtraJoins = ""
        sExtraWhere = ""
        ' With response queues included, claims with an unresolved rejection event or a
        ' READY_TO_REBUILD event are excluded. The LEFT JOINs find such rows, and the WHERE keeps
        ' only claims where both matched IDs are NULL.
        If includeResponseQueues Then
            sExtraJoins = "  LEFT JOIN CLAIMRESPONSEEVENTS CREJ ON CREJ.IDCLAIMINTERNAL = C.ID AND CREJ.STATUS = 'REJECTED' AND IFNULL(CREJ.ISRESOLVED,0) = 0 " &
                "  LEFT JOIN CLAIMRESPONSEEVENTS CRB ON CRB.IDCLAIMINTERNAL = C.ID AND IFNULL(CRB.RESOLUTIONSTATUS,'') = 'READY_TO_REBUILD' "
            sExtraWhere = "  AND CREJ.ID IS NULL AND CRB.ID IS NULL "
        End If

        ' Primary and secondary billing are tested the same way. The claim must be billed, have no
        ' payment of that kind, and have no patient activity on or after the billing date. It must
        ' also be at least 15 days past billing when that insurer's IDMEDICARE is above zero,
        ' otherwise 30. Example: a primary bill 20 days old with no payment counts only if
        ' IDMEDICARE is above zero. The inner GROUP BY keeps one row per claim, so the outer COUNT
        ' and SUM see each claim once.
        Return "SELECT COUNT(*) AS CNT, IFNULL(SUM(X.BALANCE),0) AS TOTALBAL FROM ( " &
            "  SELECT C.ID, C.BALANCE " &
            "  FROM CLAIMS C " &
            "  LEFT JOIN (SELECT IDCLAIMS, MAX(PNBDATE) AS LASTBILLED FROM PAYNADJ WHERE PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & " GROUP BY IDCLAIMS) BP ON BP.IDCLAIMS = C.ID " &
            "  LEFT JOIN (SELECT IDCLAIMS, MAX(PNBDATE) AS LASTBILLED FROM PAYNADJ WHERE PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & " GROUP BY IDCLAIMS) BS ON BS.IDCLAIMS = C.ID " &
            "  LEFT JOIN (SELECT IDCLAIMS, MAX(PNBDATE) AS LASTPAYMENT FROM PAYNADJ WHERE PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & " GROUP BY IDCLAIMS) PP ON PP.IDCLAIMS = C.ID " &
            "  LEFT JOIN (SELECT IDCLAIMS, MAX(PNBDATE) AS LASTPAYMENT FROM PAYNADJ WHERE PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & " GROUP BY IDCLAIMS) PS ON PS.IDCLAIMS = C.ID " &
            "  LEFT JOIN (SELECT IDCLAIMS, MAX(PNBDATE) AS LASTWORKED FROM PAYNADJ GROUP BY IDCLAIMS) W ON W.IDCLAIMS = C.ID " &
            "  LEFT JOIN (SELECT IDCLAIMS, MAX(PNBDATE) AS LASTPATIENTACTIVITY FROM PAYNADJ WHERE PNBTYPE2 = " & Main.CN_PATIENT_3.ToString & " AND PNBTYPE IN (" & Main.CN_BILLED_2.ToString & "," & Main.CN_PAT_RESPONSIBILITY_10.ToString & ") GROUP BY IDCLAIMS) PT ON PT.IDCLAIMS = C.ID " & sExtraJoins &
            "  LEFT JOIN INSURDETAILS IDETP ON IDETP.ID = C.IDINSURPRI " &
            "  LEFT JOIN INSUR IP ON IP.ID = IDETP.IDINSUR " &
            "  LEFT JOIN INSURDETAILS IDETS ON IDETS.ID = C.IDINSURSEC " &
            "  LEFT JOIN INSUR IS2 ON IS2.ID = IDETS.IDINSUR " &
            "  WHERE C.BALANCE > 0 " &
            "  AND IFNULL(C.PAID,0) = 0 " &
            "  AND C.DOS >= DATE_SUB(CURDATE(), INTERVAL 365 DAY) " &
            "  AND (C.RCMFOLLOWUPSNOOZEUNTIL IS NULL OR C.RCMFOLLOWUPSNOOZEUNTIL < CURDATE()) " &
            sExtraWhere &
            "  AND (W.LASTWORKED IS NULL OR DATEDIFF(CURDATE(), W.LASTWORKED) > 7) " &
            "  AND ( " &
            "    (BS.LASTBILLED IS NOT NULL AND PS.LASTPAYMENT IS NULL AND (PT.LASTPATIENTACTIVITY IS NULL OR PT.LASTPATIENTACTIVITY < BS.LASTBILLED) AND ((IFNULL(IS2.IDMEDICARE,0) > 0 AND DATEDIFF(CURDATE(), BS.LASTBILLED) >= 15) OR (IFNULL(IS2.IDMEDICARE,0) = 0 AND DATEDIFF(CURDATE(), BS.LASTBILLED) >= 30))) " &
            "    OR " &
            "    (BP.LASTBILLED IS NOT NULL AND PP.LASTPAYMENT IS NULL AND (PT.LASTPATIENTACTIVITY IS NULL OR PT.LASTPATIENTACTIVITY < BP.LASTBILLED) AND ((IFNULL(IP.IDMEDICARE,0) > 0 AND DATEDIFF(CURDATE(), BP.LASTBILLED) >= 15) OR (IFNULL(IP.IDMEDICARE,0) = 0 AND DATEDIFF(CURDATE(), BP.LASTBILLED) >= 30))) " &
            "  ) " &
            "  GROUP BY C.ID, C.BALANCE " &
            ") X"

    End Function
    Private Function ClaimResponseEventsTableExists() As Boolean

        ' Same existence test through Main.DM; an error or an empty result means the table is
        ' absent.
        Try
            Dim dv = Main.DM.GetData("SHOW TABLES LIKE 'CLAIMRESPONSEEVENTS'", True)
            Return dv IsNot Nothing AndAlso dv.Count > 0
        Catch
            Return False
        End Try

    End Function
    Private Sub EnsureClaimsFollowUpSnoozeColumn()

        ' Adds the snooze column through Main.DM when it is missing. Errors are ignored and the
        ' caller carries on.
        Try
            Dim dvColumns = Main.DM.GetData("SHOW COLUMNS FROM CLAIMS LIKE 'RCMFOLLOWUPSNOOZEUNTIL'", True)
            If dvColumns Is Nothing OrElse dvColumns.Count = 0 Then
                Main.DM.Execute("ALTER TABLE CLAIMS ADD COLUMN RCMFOLLOWUPSNOOZEUNTIL DATE NULL")
            End If
        Catch
        End Try

    End Sub
    Private Function IsRcmAlertDismissedForCurrentTotals(count As Integer, amount As Decimal) As Boolean

        ' Dismissed totals keep the banner hidden while nothing has grown. Example: dismissed at
        ' 12 claims and 3,400.00, a scan with 11 and 3,200.00 stays hidden, but one with 11 and
        ' 3,500.00 shows the banner again. A snapshot with zero count and zero amount never
        ' suppresses it.
        If Not IsRcmAlertDismissedThisSession Then Return False
        If nRcmAlertDismissedCount <= 0 AndAlso nRcmAlertDismissedAmount <= 0 Then Return False
        If count > nRcmAlertDismissedCount Then Return False
        If amount > nRcmAlertDismissedAmount Then Return False
        Return True

    End Function
    Private Sub SaveRcmAlertDismissedTotals()

        ' Takes the latest scan's totals as the dismiss threshold.
        IsRcmAlertDismissedThisSession = True
        nRcmAlertDismissedCount = nRcmAlertCurrentCount
        nRcmAlertDismissedAmount = nRcmAlertCurrentAmount

    End Sub
    Private Sub ResetRcmAlertDismissedTotals()

        ' Clears dismiss and snooze together. It runs when the user opens the action center from
        ' the banner or the toolbar, so the next scan shows the banner again if anything is
        ' pending.
        IsRcmAlertDismissedThisSession = False
        nRcmAlertDismissedCount = 0
        nRcmAlertDismissedAmount = 0
        IsRcmAlertSnoozed = False
        RcmAlertSnoozedUntil = Date.MinValue

    End Sub
    Private Sub UpdateActionCenterBadge(count As Integer)

        ' Updates the toolbar button's tooltip and badge image and the menu's Action Center item.
        ' Example: count 12 and amount 3,400.50 give a tooltip such as "12 claims need attention •
        ' $3,401 at risk", in the current culture's currency format with no decimals, and the menu
        ' text "&Action Center (12)". A count of 0 restores the plain texts and icon.
        Dim sToolTip As String = If(count > 0, count.ToString & " claims need attention • " & FormatCurrency(nRcmAlertCurrentAmount, 0) & " at risk", "Action Center")

        If TbMain IsNot Nothing AndAlso TbMain.Items.ContainsKey("BtRCM") Then
            TbMain.Items.Item("BtRCM").Text = "Action Center"
            TbMain.Items.Item("BtRCM").ToolTipText = sToolTip
            TbMain.Items.Item("BtRCM").Image = CreateActionCenterToolbarImage(count)
        End If

        If MnMain IsNot Nothing Then
            For Each item As ToolStripItem In MnMain.Items
                ' Ampersands are stripped and StartsWith is used, so the item is found whether or
                ' not a count is already in its text. Only top-level menu items are searched.
                If item.Text.Replace("&", "").StartsWith("Action Center") Then
                    item.Text = If(count > 0, "&Action Center (" & count.ToString & ")", "&Action Center")
                    Exit For
                End If
            Next
        End If

    End Sub
    Private Function CreateActionCenterToolbarImage(count As Integer) As Image

        ' Tints the base icon and, for a positive count, draws a red circle with a white ring and
        ' the count in the top-right corner. The badge is 42% of the icon width with a 13-pixel
        ' floor: 32 gives CInt(13.44) = 13, and 64 gives 27. Counts above 99 show "99+" in
        ' 5.5-point type; shorter texts use 7 points.
        Dim img As Image = TintToolbarIcon(Main.IC.TbRCM)
        If img Is Nothing OrElse count <= 0 Then Return img
        Dim output As New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(output)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.DrawImage(img, 0, 0, img.Width, img.Height)
            Dim badgeSize As Integer = Math.Max(13, CInt(img.Width * 0.42))
            Dim badgeLeft As Integer = img.Width - badgeSize
            Dim badgeTop As Integer = 0
            Using brush As New SolidBrush(Color.FromArgb(220, 35, 35))
                g.FillEllipse(brush, badgeLeft, badgeTop, badgeSize, badgeSize)
            End Using
            Using pen As New Pen(Color.White, 1.6F)
                g.DrawEllipse(pen, badgeLeft, badgeTop, badgeSize - 1, badgeSize - 1)
            End Using
            Dim sCount As String = If(count > 99, "99+", count.ToString)
            Using font As New Font("Segoe UI", If(sCount.Length > 2, 5.5F, 7.0F), FontStyle.Bold, GraphicsUnit.Point)
                Dim textSize As SizeF = g.MeasureString(sCount, font)
                Using textBrush As New SolidBrush(Color.White)
                    g.DrawString(sCount, font, textBrush, badgeLeft + (badgeSize - textSize.Width) / 2, badgeTop + (badgeSize - textSize.Height) / 2)
                End Using
            End Using
        End Using
        ' The tinted copy is disposed once it has been drawn onto the output; with no badge, the
        ' tinted image itself is returned.
        img.Dispose()
        Return output

    End Function
    Private Sub BtRcmAlertOpen_Click(sender As Object, e As EventArgs) Handles BtRcmAlertOpen.Click

        ' Clears the dismiss and snooze state and opens the action center's follow-up view as an
        ' MDI child. The timing log records the milliseconds after the reset, the construction and
        ' the show. When the form closes, RcmActionCenterClosed queues a new scan.
        Dim sw As Stopwatch = Stopwatch.StartNew
        AppendRcmAlertTimingLog("ViewFollowUpClickStart=0ms")
        ResetRcmAlertDismissedTotals()
        AppendRcmAlertTimingLog("ViewFollowUpAfterReset=" & sw.ElapsedMilliseconds.ToString & "ms")
        Dim F0 As FrRevenueCycle = New FrRevenueCycle("FOLLOWUP")
        AppendRcmAlertTimingLog("ViewFollowUpAfterConstructor=" & sw.ElapsedMilliseconds.ToString & "ms")
        F0.MdiParent = Me
        AddHandler F0.FormClosed, AddressOf RcmActionCenterClosed
        F0.Show()
        UpdateRcmAlertZOrder()
        AppendRcmAlertTimingLog("ViewFollowUpAfterShow=" & sw.ElapsedMilliseconds.ToString & "ms")

    End Sub
    Private Sub BtRcmAlertOpenRejections_Click(sender As Object, e As EventArgs) Handles BtRcmAlertOpenRejections.Click

        ' Same flow as the follow-up button, but it opens the DENIALS view.
        Dim sw As Stopwatch = Stopwatch.StartNew
        AppendRcmAlertTimingLog("ViewRejectionsClickStart=0ms")
        ResetRcmAlertDismissedTotals()
        AppendRcmAlertTimingLog("ViewRejectionsAfterReset=" & sw.ElapsedMilliseconds.ToString & "ms")
        Dim F0 As FrRevenueCycle = New FrRevenueCycle("DENIALS")
        AppendRcmAlertTimingLog("ViewRejectionsAfterConstructor=" & sw.ElapsedMilliseconds.ToString & "ms")
        F0.MdiParent = Me
        AddHandler F0.FormClosed, AddressOf RcmActionCenterClosed
        F0.Show()
        UpdateRcmAlertZOrder()
        AppendRcmAlertTimingLog("ViewRejectionsAfterShow=" & sw.ElapsedMilliseconds.ToString & "ms")

    End Sub
    Friend Sub OpenActionCenterFollowUpTask(idClaim As Integer, idPatient As Integer)

        ' Reuses the first open FrRevenueCycle child, whatever view it shows, or opens a new one
        ' on FOLLOWUP, and then navigates it to the claim. Claim ids of 0 or less are ignored.
        ' Unlike the banner buttons, this keeps the dismiss and snooze state.
        If idClaim <= 0 Then Return
        Dim actionCenter As FrRevenueCycle = Nothing
        For Each child As Form In MdiChildren
            If TypeOf child Is FrRevenueCycle AndAlso Not child.IsDisposed Then
                actionCenter = DirectCast(child, FrRevenueCycle)
                Exit For
            End If
        Next
        If actionCenter Is Nothing Then
            actionCenter = New FrRevenueCycle("FOLLOWUP")
            actionCenter.MdiParent = Me
            AddHandler actionCenter.FormClosed, AddressOf RcmActionCenterClosed
            actionCenter.Show()
        Else
            actionCenter.Show()
            actionCenter.Activate()
        End If
        actionCenter.NavigateToActionCenterClaim(idClaim, idPatient, True)
        UpdateRcmAlertZOrder()

    End Sub
    Private Sub RcmActionCenterClosed(sender As Object, e As FormClosedEventArgs)

        ' BeginInvoke defers the new scan until the close handling has finished.
        Me.BeginInvoke(New MethodInvoker(AddressOf StartRcmFollowUpAlertBannerLoad))

    End Sub
    Private Sub BtRcmAlertSnooze_Click(sender As Object, e As EventArgs) Handles BtRcmAlertSnooze.Click, BtRcmAlertRejectionsSnooze.Click

        ' Either section's Snooze hides the whole banner and zeroes the badge for 30 minutes;
        ' scans during that time keep the banner hidden.
        IsRcmAlertSnoozed = True
        RcmAlertSnoozedUntil = Date.Now.AddMinutes(30)
        SetRcmFollowUpAlertVisible(False)
        UpdateActionCenterBadge(0)

    End Sub
    Private Sub BtRcmAlertDismiss_Click(sender As Object, e As EventArgs) Handles BtRcmAlertDismiss.Click, BtRcmAlertRejectionsDismiss.Click

        ' Either Dismiss stores the current totals as a threshold. The banner then stays hidden
        ' until a scan finds more claims or a larger amount.
        SaveRcmAlertDismissedTotals()
        SetRcmFollowUpAlertVisible(False)
        UpdateActionCenterBadge(0)

    End Sub
    Private Sub AppendRcmAlertTimingLog(body As String)

        ' Appends a dated block to rcm_learn_timing.log in the program folder; errors are ignored.
        Try
            Dim sFile As String
            Dim sText As String

            sFile = Path.Combine(Application.StartupPath, "rcm_learn_timing.log")
            sText = "----- " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " FrMain.RcmAlertClick -----" & Environment.NewLine &
                body & Environment.NewLine & Environment.NewLine
            File.AppendAllText(sFile, sText)
        Catch
        End Try

    End Sub
    Private Sub CreateTaskRibbon()

        ' The ribbon is built once: an orange accent strip, a label that shows an ellipsis for
        ' long text, and three buttons. It starts hidden; RefreshTaskRibbon sets its text and
        ' colours and shows it.
        If PnlTaskRibbon IsNot Nothing Then Exit Sub

        PnlTaskRibbon = New Panel()
        PnlTaskRibbon.BackColor = Color.FromArgb(255, 250, 232)
        PnlTaskRibbon.BorderStyle = BorderStyle.FixedSingle
        PnlTaskRibbon.Visible = False
        Me.Controls.Add(PnlTaskRibbon)

        PnlTaskRibbonAccent = New Panel()
        PnlTaskRibbonAccent.BackColor = Color.FromArgb(218, 126, 20)
        PnlTaskRibbon.Controls.Add(PnlTaskRibbonAccent)

        LbTaskRibbon = New Label()
        LbTaskRibbon.AutoSize = False
        LbTaskRibbon.ForeColor = Color.FromArgb(75, 58, 18)
        LbTaskRibbon.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        LbTaskRibbon.TextAlign = ContentAlignment.MiddleLeft
        LbTaskRibbon.AutoEllipsis = True
        PnlTaskRibbon.Controls.Add(LbTaskRibbon)

        BtTaskRibbonView = New Button()
        BtTaskRibbonView.Text = "View Tasks"
        BtTaskRibbonView.BackColor = Color.FromArgb(33, 130, 210)
        BtTaskRibbonView.ForeColor = Color.White
        BtTaskRibbonView.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BtTaskRibbonView.FlatStyle = FlatStyle.Flat
        BtTaskRibbonView.FlatAppearance.BorderColor = Color.FromArgb(18, 95, 170)
        BtTaskRibbonView.UseVisualStyleBackColor = False
        PnlTaskRibbon.Controls.Add(BtTaskRibbonView)

        BtTaskRibbonSnooze = New Button()
        BtTaskRibbonSnooze.Text = "Snooze"
        BtTaskRibbonSnooze.Font = New Font("Segoe UI", 8, FontStyle.Regular)
        BtTaskRibbonSnooze.UseVisualStyleBackColor = True
        PnlTaskRibbon.Controls.Add(BtTaskRibbonSnooze)

        BtTaskRibbonDismiss = New Button()
        BtTaskRibbonDismiss.Text = "Dismiss"
        BtTaskRibbonDismiss.Font = New Font("Segoe UI", 8, FontStyle.Regular)
        BtTaskRibbonDismiss.UseVisualStyleBackColor = True
        PnlTaskRibbon.Controls.Add(BtTaskRibbonDismiss)

        LayoutTaskRibbon()

    End Sub
    Private Sub LayoutTaskRibbon()

        ' The width fits the text plus 228 pixels of buttons (84 + 6 + 66 + 6 + 66). It is held
        ' between 330 and 540, and also to the client width less 300 when that exceeds 330.
        ' Example: 200-pixel text gives 24 + 200 + 18 + 228 + 12 = 482. With client width 1000 and
        ' left 150 the limit is 550, so 482 stays. The label gets 482 - 228 - 44 = 210, and
        ' Dismiss, Snooze and View start at 406, 334 and 244.
        If PnlTaskRibbon Is Nothing Then Exit Sub

        Dim nLeft As Integer
        Dim nTop As Integer
        Dim nTaskButtonWidth As Integer
        Dim nViewButtonWidth As Integer
        Dim nButtonGap As Integer
        Dim nActionsWidth As Integer
        Dim nTextWidth As Integer
        Dim nWidth As Integer
        Dim nAreaRight As Integer

        nLeft = GetClientLeft() + 24
        nTop = GetClientTop() + 24
        nTaskButtonWidth = 66
        nViewButtonWidth = 84
        nButtonGap = 6
        nActionsWidth = nViewButtonWidth + nButtonGap + nTaskButtonWidth + nButtonGap + nTaskButtonWidth
        ' The text is measured before sizing, so it has to be set before this runs;
        ' RefreshTaskRibbon sets it first.
        nTextWidth = TextRenderer.MeasureText(LbTaskRibbon.Text, LbTaskRibbon.Font).Width
        nWidth = Math.Min(540, Math.Max(330, 24 + nTextWidth + 18 + nActionsWidth + 12))
        nAreaRight = Me.ClientSize.Width - nLeft - 300
        If nAreaRight > 330 Then nWidth = Math.Min(nWidth, nAreaRight)

        PnlTaskRibbon.Location = New Point(nLeft, nTop)
        PnlTaskRibbon.Size = New Size(nWidth, 42)
        PnlTaskRibbonAccent.SetBounds(0, 0, 6, PnlTaskRibbon.Height)
        LbTaskRibbon.SetBounds(16, 7, Math.Max(90, nWidth - nActionsWidth - 44), 28)

        BtTaskRibbonDismiss.Size = New Size(nTaskButtonWidth, 24)
        BtTaskRibbonSnooze.Size = New Size(nTaskButtonWidth, 24)
        BtTaskRibbonView.Size = New Size(nViewButtonWidth, 24)
        BtTaskRibbonDismiss.Location = New Point(nWidth - nTaskButtonWidth - 10, 9)
        BtTaskRibbonSnooze.Location = New Point(BtTaskRibbonDismiss.Left - nButtonGap - nTaskButtonWidth, 9)
        BtTaskRibbonView.Location = New Point(BtTaskRibbonSnooze.Left - nButtonGap - nViewButtonWidth, 9)
        If PnlTaskRibbon.Visible Then PnlTaskRibbon.BringToFront()

    End Sub
    Friend Sub RefreshTaskRibbon()

        ' The ribbon is hidden while snoozed, while the startup card covers its spot, or when
        ' Main.TD reports no alert. Otherwise colour and text follow priority: overdue first, then
        ' high priority, then due today. A count of exactly one, with a task returned, shows that
        ' task's text. Example: overdue 0 and high priority 1 with a task give "High priority task
        ' due today: " plus the trimmed task text.
        If PnlTaskRibbon Is Nothing OrElse Main.TD Is Nothing Then Exit Sub

        If IsTaskRibbonSnoozed Then
            PnlTaskRibbon.Visible = False
            Exit Sub
        End If

        If PnlStartupStatus IsNot Nothing AndAlso PnlStartupStatus.Visible Then
            PnlTaskRibbon.Visible = False
            Exit Sub
        End If

        Dim dueToday As Integer = 0
        Dim highPriority As Integer = 0
        Dim overdue As Integer = 0
        Dim overdueTask As TodoListRow = Nothing
        If Not Main.TD.GetTaskAlertSummary(dueToday, highPriority, overdue, overdueTask) Then
            PnlTaskRibbon.Visible = False
            Exit Sub
        End If

        If overdue > 0 Then
            PnlTaskRibbon.BackColor = Color.FromArgb(255, 238, 238)
            PnlTaskRibbonAccent.BackColor = Color.FromArgb(205, 55, 55)
            LbTaskRibbon.ForeColor = Color.FromArgb(110, 32, 32)
            LbTaskRibbon.Text = If(overdue = 1 AndAlso overdueTask IsNot Nothing, "Overdue task: " & overdueTask.TaskText.Trim, "⚠ " & overdue.ToString & " overdue tasks need attention")
        ElseIf highPriority > 0 Then
            PnlTaskRibbon.BackColor = Color.FromArgb(255, 242, 242)
            PnlTaskRibbonAccent.BackColor = Color.FromArgb(205, 55, 55)
            LbTaskRibbon.ForeColor = Color.FromArgb(110, 32, 32)
            LbTaskRibbon.Text = If(highPriority = 1 AndAlso overdueTask IsNot Nothing, "High priority task due today: " & overdueTask.TaskText.Trim, "● " & highPriority.ToString & " high priority tasks due today")
        Else
            PnlTaskRibbon.BackColor = Color.FromArgb(255, 250, 232)
            PnlTaskRibbonAccent.BackColor = Color.FromArgb(218, 126, 20)
            LbTaskRibbon.ForeColor = Color.FromArgb(75, 58, 18)
            LbTaskRibbon.Text = If(dueToday = 1 AndAlso overdueTask IsNot Nothing, "Task due today: " & overdueTask.TaskText.Trim, "⚠ You have " & dueToday.ToString & " tasks due today")
        End If
        ' Visible is set before the layout so LayoutTaskRibbon's BringToFront runs.
        PnlTaskRibbon.Visible = True
        LayoutTaskRibbon()

    End Sub
    Private Sub BtTaskRibbonView_Click(sender As Object, e As EventArgs) Handles BtTaskRibbonView.Click

        ' Viewing lifts the snooze, so the next refresh can show the ribbon again.
        IsTaskRibbonSnoozed = False
        If Main.TD IsNot Nothing Then Main.TD.Show()

    End Sub
    Private Sub BtTaskRibbonSnooze_Click(sender As Object, e As EventArgs) Handles BtTaskRibbonSnooze.Click

        IsTaskRibbonSnoozed = True
        If PnlTaskRibbon IsNot Nothing Then PnlTaskRibbon.Visible = False

    End Sub
    Private Sub BtTaskRibbonDismiss_Click(sender As Object, e As EventArgs) Handles BtTaskRibbonDismiss.Click

        ' Dismiss leaves IsTaskRibbonSnoozed alone, so the next RefreshTaskRibbon shows the ribbon
        ' again if tasks remain.
        If PnlTaskRibbon IsNot Nothing Then PnlTaskRibbon.Visible = False

    End Sub
#Region "Screen Options"
    Friend Sub SetScreenOptions(loNewOptions As spScreenOptions)

        ' Stores the options and drops the form's background image when the options have none;
        ' WndProc paints the MDI client from these options.
        oCurScreenOptions = loNewOptions
        If Not oCurScreenOptions.IsBackImage Then
            Me.BackgroundImage = Nothing
        End If
        RePos()

    End Sub
#End Region
    Friend Sub ShowMainCaption()

        Dim sDisplayName As String

        ' For a sample practice whose display name differs from the database name (ignoring case),
        ' the database name is appended, for example "Demo Clinic (demodb)". Developer captions
        ' add the full version, the current managed memory and the next build number. Other
        ' captions show the short version, plus a student-use suffix when it applies.
        sDisplayName = SamplePracticeGuard.GetCurrentDisplayName()
        If SamplePracticeGuard.IsSamplePractice AndAlso Not String.Equals(sDisplayName, Main.DbName, StringComparison.OrdinalIgnoreCase) Then
            sDisplayName = sDisplayName & " (" & Main.DbName & ")"
        End If
        If Main.IsDev Then
            Me.Text = Main.C_MED & " ver.  " & Main.pcFullVersion & "  Data:  " & sDisplayName & "  Mem: " & GC.GetTotalMemory(False).ToString("###,###0")
            Me.Text = Me.Text & "          Next Build: " & (Main.pcBuild + 1).ToString
        Else
            Me.Text = Main.C_MED & " Ver.: " & Main.pcFullVersionShort & "  Data: " & sDisplayName & IIf(Main.IsStudentVersion, " (Student Use Only)", "").ToString
        End If

    End Sub
    Private Function GetSamplePracticeBannerHeight() As Integer

        ' Feeds GetClientTop and GetClientHeight, so the client area shrinks by the banner only
        ' while it is visible.
        If PnlSamplePracticeBanner IsNot Nothing AndAlso PnlSamplePracticeBanner.Visible Then
            Return PnlSamplePracticeBanner.Height
        End If
        Return 0

    End Function
    Private Sub EnsureSamplePracticeBanner()

        ' Creates the banner once, hidden. The setup button's handler is attached here because the
        ' button is not declared WithEvents.
        If PnlSamplePracticeBanner IsNot Nothing Then Exit Sub

        PnlSamplePracticeBanner = New Panel()
        PnlSamplePracticeBanner.Visible = False
        PnlSamplePracticeBanner.BackColor = Color.FromArgb(255, 245, 210)
        PnlSamplePracticeBanner.BorderStyle = BorderStyle.FixedSingle

        LbSamplePracticeBanner = New Label()
        LbSamplePracticeBanner.AutoSize = False
        LbSamplePracticeBanner.TextAlign = ContentAlignment.MiddleCenter
        LbSamplePracticeBanner.Font = New Font("Segoe UI", 9.5, FontStyle.Bold)
        LbSamplePracticeBanner.ForeColor = Color.FromArgb(85, 70, 20)
        PnlSamplePracticeBanner.Controls.Add(LbSamplePracticeBanner)

        BtSamplePracticeSetup = New Button()
        BtSamplePracticeSetup.Text = "Set Up My Practice"
        BtSamplePracticeSetup.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BtSamplePracticeSetup.FlatStyle = FlatStyle.Flat
        BtSamplePracticeSetup.FlatAppearance.BorderColor = Color.FromArgb(20, 102, 178)
        BtSamplePracticeSetup.BackColor = Color.White
        BtSamplePracticeSetup.ForeColor = Color.FromArgb(20, 102, 178)
        BtSamplePracticeSetup.Visible = False
        AddHandler BtSamplePracticeSetup.Click, AddressOf BtSamplePracticeSetup_Click
        PnlSamplePracticeBanner.Controls.Add(BtSamplePracticeSetup)

        Me.Controls.Add(PnlSamplePracticeBanner)
        PnlSamplePracticeBanner.BringToFront()

    End Sub
    Friend Sub UpdateSamplePracticeBanner()

        ' Shown only for a sample practice, as a 34-pixel strip across the full width just below
        ' the menu and the top toolbar panel. In demo mode the setup button shows, 148 wide and
        ' right-aligned with an 8-pixel margin. Example: a width of 1200 puts the button at 1044
        ' and gives the label 1200 - 148 - 24 = 1028, or 1184 without the button.
        Dim bIsSample As Boolean
        Dim bShowSetup As Boolean
        Dim nTop As Integer
        Dim nButtonWidth As Integer
        Dim nButtonMargin As Integer
        Dim nLabelWidth As Integer

        EnsureSamplePracticeBanner()
        bIsSample = SamplePracticeGuard.IsSamplePractice
        PnlSamplePracticeBanner.Visible = bIsSample
        If bIsSample Then
            nTop = MnMain.Height + If(TbPanelTop Is Nothing, 0, TbPanelTop.Height)
            PnlSamplePracticeBanner.SetBounds(0, nTop, Me.ClientSize.Width, 34)
            bShowSetup = Main.IsDemoMode
            nButtonWidth = 148
            nButtonMargin = 8
            If BtSamplePracticeSetup IsNot Nothing Then
                BtSamplePracticeSetup.Visible = bShowSetup
                BtSamplePracticeSetup.SetBounds(Math.Max(8, PnlSamplePracticeBanner.Width - nButtonWidth - nButtonMargin), 4, nButtonWidth, 24)
            End If
            nLabelWidth = If(bShowSetup,
                PnlSamplePracticeBanner.Width - nButtonWidth - nButtonMargin * 3,
                PnlSamplePracticeBanner.Width - 16)
            LbSamplePracticeBanner.SetBounds(8, 0, Math.Max(100, nLabelWidth), PnlSamplePracticeBanner.Height)
            LbSamplePracticeBanner.Text = "SAMPLE PRACTICE - Fictional demonstration data. Sending is disabled."
            PnlSamplePracticeBanner.BringToFront()
        Else
            If BtSamplePracticeSetup IsNot Nothing Then BtSamplePracticeSetup.Visible = False
        End If
        ' The caption is refreshed each time because it also depends on the sample practice state.
        ShowMainCaption()

    End Sub
    Private Sub BtSamplePracticeSetup_Click(sender As Object, e As EventArgs)

        Main.RouteSamplePracticeToPracticeSetup()

    End Sub
#Region "Form Resize Ajust Windows"
    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RePos()
    End Sub
    Private Sub Form_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        ' Each MDI child activation re-runs the z-order check, so opening or switching to a work
        ' form sends the banner back.
        UpdateRcmAlertZOrder()
    End Sub
    Private Sub Timer1_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Refreshes the caption, whose developer form includes the current memory figure.
        ShowMainCaption()
    End Sub
    ''' <summary>
    ''' Ticks every minute until a minute divisible by 15, then every 900,000 ms, aligning ticks to
    ''' :00, :15, :30 and :45. Example: a tick at 10:07 keeps 60 s until 10:15, then switches to 15
    ''' minutes. Each tick opens the task list when an open task is due at that time.
    ''' </summary>
    Private Sub TimerTodoList_Tick(sender As Object, e As EventArgs) Handles TimerTodoList.Tick

        Main.TD.CheckTasksPresent4Timer()
        If (Main.Is15MinIncToDo) Then
            TimerTodoList.Interval = 900000
        Else

            If Now.Minute Mod 15 = 0 Then
                Main.Is15MinIncToDo = True
                TimerTodoList.Interval = 900000
            Else
                TimerTodoList.Interval = 60000
            End If

        End If

    End Sub
    Friend Sub ToolbarReLoad()

        ' Tears down the toolbar, its four panels and the menu, then rebuilds with the full
        ' toolbar whatever layout was in use before. The ItemClicked handler is removed before the
        ' strip is disposed, and ToolbarMenuInit adds one to the new strip.
        If TbMain IsNot Nothing Then
            RemoveHandler TbMain.ItemClicked, AddressOf TbItemClicked
            TbMain.Dispose()
            TbMain = Nothing
            TbPanelBottom.Dispose()
            TbPanelBottom = Nothing
            TbPanelLeft.Dispose()
            TbPanelLeft = Nothing
            TbPanelRight.Dispose()
            TbPanelRight = Nothing
            TbPanelTop.Dispose()
            TbPanelTop = Nothing
        End If
        MnMain.Dispose()

        ToolbarMenuInit(False)

    End Sub
#End Region
#Region "Create Menu Toolbar"
    Private Sub ToolbarMenuInit(IsShortMenu As Boolean)
        ' Short mode builds only the menu strip. The panel fields stay Nothing, so the layout
        ' helpers skip them.
        If IsShortMenu Then
            TbPanelTop = Nothing
            TbPanelBottom = Nothing
            TbPanelLeft = Nothing
            TbPanelRight = Nothing
            MnMain = New MenuStrip
            MenuMain = Nothing
            MenuMain = New Menu(Me, MnMain, IsShortMenu)
            MnMain.Dock = DockStyle.Top
            MnMain.BackColor = Color.White
            MnMain.ForeColor = Color.FromArgb(45, 45, 45)
            MnMain.Font = New System.Drawing.Font("Segoe UI", 9, FontStyle.Regular)
            Me.MainMenuStrip = MnMain
            Me.Controls.Add(MnMain)
            Exit Sub
        End If

        TbPanelTop = New ToolStripPanel With {.Dock = DockStyle.Top, .BackColor = Color.White}
        TbPanelBottom = New ToolStripPanel With {.Dock = DockStyle.Bottom, .BackColor = Color.White}
        TbPanelLeft = New ToolStripPanel With {.Dock = DockStyle.Left, .BackColor = Color.White}
        TbPanelRight = New ToolStripPanel With {.Dock = DockStyle.Right, .BackColor = Color.White}
        TbMain = New ToolStrip With {.Dock = DockStyle.None, .BackColor = Color.White, .ForeColor = Color.FromArgb(45, 45, 45), .GripStyle = ToolStripGripStyle.Visible, .RenderMode = ToolStripRenderMode.System, .Padding = New Padding(0, 10, 12, 10), .AutoSize = True, .ImageScalingSize = New Size(32, 32), .MinimumSize = New Size(0, 92)}
        ' Under Mono a strip in a ToolStripPanel keeps its default height (25) and squeezes the buttons' fixed 64 pixels into it:
        ' its least height holds them, 64 with a button's margin (8 at most) and the strip's padding (20), as .NET's autosize gives.
        ' Panel codes are 0 left, 1 right, 2 top and 3 bottom, matching FormShown and
        ' FormHandleDestroyed. Any unknown value falls back to left.
        Select Case Main.US.LsToolBarPanel
            Case 1 : TbPanelRight.Join(TbMain)
            Case 2 : TbPanelTop.Join(TbMain)
            Case 3 : TbPanelBottom.Join(TbMain)
            Case Else : TbPanelLeft.Join(TbMain)
        End Select

        ' A new MenuStrip and Menu are created. Menu receives the form and the strip, and
        ' TbItemClicked calls RunMenu on it.
        MnMain = New MenuStrip()
        MenuMain = Nothing
        MenuMain = New Menu(Me, MnMain, IsShortMenu)
        MnMain.Dock = DockStyle.Top
        MnMain.BackColor = Color.White
        MnMain.ForeColor = Color.FromArgb(45, 45, 45)
        MnMain.Font = New System.Drawing.Font("Segoe UI", 9, FontStyle.Regular)
        Me.MainMenuStrip = MnMain

        ' A click goes to TbItemClicked. A drag end triggers RePos, because moving the strip
        ' between panels changes the client area.
        AddHandler TbMain.ItemClicked, AddressOf TbItemClicked
        AddHandler TbMain.EndDrag, AddressOf TbMainEndDrag
        ' The logo, when found, is added first, which shifts the Items.Count test in AddTbButton.
        ' With a logo the first button sees one item and gets the tighter margin; without one, the
        ' second button does.
        AddToolbarLogo()
        AddTbButton("BtDashboard", If(SamplePracticeGuard.IsVerifiedSamplePractice, "Explore", DASHBOARD_SETTINGS_SECTION), Main.IC.TbDashBoard2)
        If Main.SC.GetRight("ENPATIENT").CanAccess Then AddTbButton("BtPatients", "Database", Main.IC.TbPatients)
        If Main.LC_Schedules AndAlso Main.SC.GetRight("ENSCH").CanAccess Then AddTbButton("BtSchedules", "Schedules", Main.IC.TbSchedules)
        AddTbSeparator("Sp1")
        If Main.SC.GetRight("ENCLAIM").CanAccess Then AddTbButton("BtClaims", "Claims", Main.IC.TbClaims)
        ' The four-argument overload lets the caption show a literal ampersand ("&&") while the
        ' tooltip reads "Pay & Adj"; it also makes the button 108 wide.
        If Main.SC.GetRight("ENPAYNADJ").CanAccess Then AddTbButton("BtPayNadj", "Pay && Adj", "Pay & Adj", Main.IC.TbPayAdj)
        AddTbSeparator("Sp3")
        ' BtRCM is added with no rights check. UpdateActionCenterBadge finds it by this name.
        AddTbButton("BtRCM", "Action Center", Main.IC.TbRCM)
        If Main.SC.GetRight("ENCLAIM").CanAccess Then
            AddTbSeparator("Sp2")
            AddTbButton("BtRep1500Form", "Paper", Main.IC.Tb1500Form)
        End If
        If Main.LC_CMS1500 Or Main.LC_UB04 Then
            If Main.SC.GetRight("ENCLAIM").CanAccess Then
                AddTbButton("BtElectronic", "Electronic", Main.IC.TbElectronic)
            End If
        End If
        If Main.LC_Statements AndAlso (Main.SC.GetRight("ENSTATEMENTS").CanAccess Or
            Main.SC.GetRight("ENSUPER").CanAccess Or
            Main.IsSupport Or Main.IsDev Or Main.IsEssj) Then
            AddTbButton("BtStatements", "Statements", Main.IC.TbStatements)
        End If
        If Main.IsDev Then
            AddTbSeparator("Sp3")
            AddTbLabel("DEV", "Developer")
            AddTbButton("BtDevTest", "Developer", Main.IC.TbPatients)
        End If

        ' WinForms docks the last-added control outermost. The menu therefore ends up above the
        ' top panel, the top and bottom panels span the full width, and the side panels fit
        ' between them.
        Me.Controls.Add(TbPanelRight)
        Me.Controls.Add(TbPanelLeft)
        Me.Controls.Add(TbPanelBottom)
        Me.Controls.Add(TbPanelTop)
        Me.Controls.Add(MnMain)
    End Sub
    Private Sub TbMainEndDrag(sender As Object, e As EventArgs)
        RePos()
        Me.Refresh()
    End Sub
    Private Function TintToolbarIcon(src As Image) As Image

        ' Copies the image to 32-bit ARGB and sets every pixel with nonzero alpha to one fixed
        ' blue, keeping that pixel's alpha, so anti-aliased edges stay smooth. Fully transparent
        ' pixels are left alone. Nothing in gives Nothing out, and the source image is not
        ' modified.
        If src Is Nothing Then Return Nothing
        Dim bmp As New Bitmap(src.Width, src.Height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(src, 0, 0, src.Width, src.Height)
        End Using
        Dim blue As Color = Color.FromArgb(11, 94, 215)
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                Dim px As Color = bmp.GetPixel(x, y)
                If px.A > 0 Then bmp.SetPixel(x, y, Color.FromArgb(CInt(px.A), CInt(blue.R), CInt(blue.G), CInt(blue.B)))
            Next
        Next
        Return bmp

    End Function
    Private Sub AddToolbarLogo()

        Dim hg As Panel
        Dim pic As PictureBox
        Dim host As ToolStripControlHost
        Dim path As String
        Dim bHorizontalToolbar As Boolean
        Dim szHost As Size
        Dim ptPic As Point
        Dim szPic As Size

        ' Adds the logo as a hosted panel at the start of the strip; with no file found, no logo
        ' item is added. Panel codes 0 and 1 give a 120 by 58 host with a 112 by 46 picture, and
        ' other codes give 192 by 88 with 160 by 60.
        path = ResolveToolbarLogoPath()
        If path = "" Then Exit Sub
        bHorizontalToolbar = (Main.US.LsToolBarPanel = 0 OrElse Main.US.LsToolBarPanel = 1)
        szHost = New Size(192, 88)
        ptPic = New Point(14, 11)
        szPic = New Size(160, 60)
        If bHorizontalToolbar Then
            szHost = New Size(120, 58)
            ptPic = New Point(4, 6)
            szPic = New Size(112, 46)
        End If

        hg = New Panel() With {.BackColor = Color.White, .Margin = New Padding(0), .Padding = New Padding(8, 6, 8, 6), .Size = szHost}
        ' Paints a light 1-pixel frame just inside the host panel.
        AddHandler hg.Paint, Sub(s As Object, e As PaintEventArgs)
                                 Using pen As New Pen(Color.FromArgb(244, 246, 249), 1)
                                     e.Graphics.DrawRectangle(pen, 0, 0, hg.Width - 1, hg.Height - 1)
                                 End Using
                             End Sub

        pic = New PictureBox() With {.BackColor = Color.Transparent, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False, .SizeMode = PictureBoxSizeMode.Zoom}

        pic.Location = ptPic
        pic.Size = szPic
        ' The file image is copied into a new Bitmap and disposed at once, so the file is not held
        ' open by the PictureBox.
        Using ori As Image = Image.FromFile(path)
            pic.Image = New Bitmap(ori)
        End Using
        hg.Controls.Add(pic)
        host = New ToolStripControlHost(hg)
        host.Name = "TbLogoBravaZo"
        ' AutoSize is off so the host keeps the panel's size instead of the strip's own sizing.
        host.AutoSize = False
        host.Size = hg.Size
        host.Margin = New Padding(0, 2, 0, 2)
        host.Padding = New Padding(0)
        TbMain.Items.Add(host)

    End Sub
    ''' <summary>
    ''' Walks up from the startup folder to the drive root and returns the nearest
    ''' Resources\bravazo-logo.png. With no match it returns "" and no logo is added. Example: from
    ''' X\bin\Debug it checks X\bin\Debug, then X\bin, then X.
    ''' </summary>
    Private Function ResolveToolbarLogoPath() As String

        Dim root As String
        Dim candidate As String

        root = Application.StartupPath
        While root <> ""
            candidate = Path.Combine(root, "Resources", "bravazo-logo.png")
            If File.Exists(candidate) Then Return candidate
            Dim parent = Directory.GetParent(root)
            If parent Is Nothing Then Exit While
            root = parent.FullName
        End While

        Return ""

    End Function
    Private Sub AddTbButton(sName As String, sText As String, sToolTipText As String, oImage As Image)

        ' Variant with a separate tooltip. It is 108 wide, with margins of 0,4,6,4 when the strip
        ' holds one item and 8,4,8,4 otherwise. AutoSize is off so the fixed 64-pixel height
        ' holds.
        Dim Bt As New ToolStripButton
        Bt.Name = sName
        Bt.Image = TintToolbarIcon(oImage)
        Bt.Text = sText
        Bt.ToolTipText = sToolTipText
        Bt.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        Bt.TextImageRelation = TextImageRelation.ImageAboveText
        Bt.ImageScaling = ToolStripItemImageScaling.SizeToFit
        Bt.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        Bt.ForeColor = Color.FromArgb(45, 45, 45)
        If TbMain.Items.Count = 1 Then
            Bt.Margin = New Padding(0, 4, 6, 4)
        Else
            Bt.Margin = New Padding(8, 4, 8, 4)
        End If
        Bt.Padding = New Padding(2, 2, 2, 2)
        Bt.Width = 108
        Bt.Height = 64
        Bt.AutoSize = False

        TbMain.Items.Add(Bt)

    End Sub
    Private Sub AddTbSeparator(sName As String)

        Dim Sep As New ToolStripSeparator
        Sep.Name = sName
        Sep.AutoSize = True

        TbMain.Items.Add(Sep)

    End Sub
    Private Sub AddTbButton(sName As String, sText As String, oImage As Image)

        ' Standard button: 96 wide, or 112 for BtRCM. Margins are 0,2,2,2 when the strip holds one
        ' item and 4,2,4,2 otherwise, and AutoSize is off to keep the 64-pixel height.
        Dim Bt As New ToolStripButton
        Bt.Name = sName
        Bt.Image = TintToolbarIcon(oImage)
        Bt.Text = sText
        Bt.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        Bt.TextImageRelation = TextImageRelation.ImageAboveText
        Bt.ImageScaling = ToolStripItemImageScaling.SizeToFit
        Bt.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        Bt.ForeColor = Color.FromArgb(45, 45, 45)
        If TbMain.Items.Count = 1 Then
            Bt.Margin = New Padding(0, 2, 2, 2)
        Else
            Bt.Margin = New Padding(4, 2, 4, 2)
        End If
        Bt.Padding = New Padding(2, 2, 2, 2)
        If sName = "BtRCM" Then
            Bt.Width = 112
        Else
            Bt.Width = 96
        End If
        Bt.Height = 64
        Bt.AutoSize = False

        TbMain.Items.Add(Bt)

    End Sub
    Private Sub AddTbLabel(sName As String, sText As String)

        ' Bold text label item, used for the developer marker.
        Dim Lb As New ToolStripLabel
        Lb.Name = sName
        Lb.Text = sText
        Lb.TextImageRelation = TextImageRelation.ImageAboveText
        Lb.ImageScaling = ToolStripItemImageScaling.None
        Lb.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        Lb.Width = 78
        Lb.Margin = New Padding(8, 4, 2, 4)
        Lb.ForeColor = Color.FromArgb(0, 120, 140)
        TbMain.Items.Add(Lb)

    End Sub
    Private Sub TbItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

        ' Dispatches by item Name to Menu.RunMenu. Separators are ignored, and any other unlisted
        ' name shows an "Er624:" message with that name. BtRCM clears the banner's dismiss and
        ' snooze state first. For a verified sample practice, BtDashboard opens the sample explore
        ' home instead of the dashboard and minimizes open work forms.
        Select Case e.ClickedItem.Name
            Case "BtPatients"
                MenuMain.RunMenu(E_MN.Patient)
            Case "BtNewClaims"
                MenuMain.RunMenu(E_MN.New_Claim)
            Case "BtClaims"
                MenuMain.RunMenu(E_MN.Claims)
            Case "BtRep1500Form"
                MenuMain.RunMenu(E_MN.Forms)
            Case "BtElectronic"
                MenuMain.RunMenu(E_MN.Electronic)
            Case "BtStatements"
                MenuMain.RunMenu(E_MN.Statements)
            Case "BtPayNadj"
                MenuMain.RunMenu(E_MN.PayNAdj)
            Case "BtTransactions"
                MenuMain.RunMenu(E_MN.Transactions)
            Case "BtSchedules"
                MenuMain.RunMenu(E_MN.Schedules)
            Case "BtDevTest"
                MenuMain.RunMenu(E_MN.Developer)
            Case "BtICDConverter"
                MenuMain.RunMenu(E_MN.ICD_Convert)
            Case "Sp1", "Sp2", "Sp3"
            Case "BtZENTEVELClearinghouse"
                MenuMain.RunMenu(E_MN.ZENTEVEL_Clearing)
            Case "BtRCM"
                ResetRcmAlertDismissedTotals()
                MenuMain.RunMenu(E_MN.RCMModule)
            Case "BtDashboard"
                If SamplePracticeGuard.IsVerifiedSamplePractice Then
                    ShowSamplePracticeExplore(True)
                Else
                    MenuMain.RunMenu(E_MN.DashBoard)
                End If
            Case Else
                Main.ms("Er624:" & e.ClickedItem.Name)
        End Select

    End Sub
    Friend Sub ShowSamplePracticeExplore(Optional minimizeWorkForms As Boolean = False)

        Dim mdi As MdiClient

        ' Runs only for a verified sample practice, and only when an MdiClient is found. The home
        ' form is created once (again if disposed), stretched over the MDI client and sent behind
        ' the other children. The resize handler is removed before it is added, so repeated calls
        ' leave just one.
        If Not SamplePracticeGuard.IsVerifiedSamplePractice Then Exit Sub
        HideRcmAlertForWorkForm()
        mdi = GetMdiClientControl()
        If mdi Is Nothing Then Exit Sub
        If SamplePracticeExploreHome Is Nothing OrElse SamplePracticeExploreHome.IsDisposed Then
            SamplePracticeExploreHome = New FrSamplePracticeExploreHome()
            SamplePracticeExploreHome.MdiParent = Me
        End If
        If Not SamplePracticeExploreHome.Visible Then SamplePracticeExploreHome.Show()
        PositionSamplePracticeExploreHome(mdi)
        RemoveHandler mdi.Resize, AddressOf SamplePracticeMdiClientResized
        AddHandler mdi.Resize, AddressOf SamplePracticeMdiClientResized
        If minimizeWorkForms Then
            For Each child As Form In MdiChildren
                If child Is Nothing OrElse child.IsDisposed OrElse Not child.Visible Then Continue For
                If Object.ReferenceEquals(child, SamplePracticeExploreHome) Then Continue For
                child.WindowState = FormWindowState.Minimized
            Next
        End If
        SamplePracticeExploreHome.SendToBack()

    End Sub
    Private Sub PositionSamplePracticeExploreHome(mdi As MdiClient)

        ' Resets to Normal before sizing so the home form fills the client instead of staying
        ' maximized.
        If mdi Is Nothing OrElse SamplePracticeExploreHome Is Nothing OrElse SamplePracticeExploreHome.IsDisposed Then Exit Sub
        SamplePracticeExploreHome.WindowState = FormWindowState.Normal
        SamplePracticeExploreHome.SetBounds(0, 0, mdi.ClientSize.Width, mdi.ClientSize.Height)

    End Sub
    Private Sub SamplePracticeMdiClientResized(sender As Object, e As EventArgs)

        If Not SamplePracticeGuard.IsVerifiedSamplePractice Then Exit Sub
        PositionSamplePracticeExploreHome(TryCast(sender, MdiClient))

    End Sub
    Private Function GetMdiClientControl() As MdiClient

        ' Returns the first MdiClient among the form's direct controls, or Nothing.
        For Each ctrl As Control In Me.Controls
            Dim mdi As MdiClient = TryCast(ctrl, MdiClient)
            If mdi IsNot Nothing Then Return mdi
        Next
        Return Nothing

    End Function
    Friend Sub ShowManualOnline(sLink As String)
        Process.Start("IExplore.exe", sLink)
    End Sub
    ''' <summary>
    ''' Win32 RECT layout. Right and bottom are exclusive, so width is right - left.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4)>
    Friend Structure RECT
        Friend left As Integer
        Friend top As Integer
        Friend right As Integer
        Friend bottom As Integer
        Public Overrides Function ToString() As String
            Return String.Format("left = {0}, top = {1}, right = {2}, bottom = {3}", left, top, right, bottom)
        End Function
    End Structure
    ''' <summary>
    ''' Win32 PAINTSTRUCT with its 32 reserved bytes; BeginPaint fills it and EndPaint takes it
    ''' back.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4)>
    Friend Structure PAINTSTRUCT
        Friend hdc As IntPtr
        Friend fErase As Integer
        Friend rcPaint As RECT
        Friend fRestore As Integer
        Friend fIncUpdate As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)>
        Friend rgbReserved As Byte()
        Public Overrides Function ToString() As String
            Return String.Format("hdc = {0} , fErase = {1}, rcPaint = {2}, fRestore = {3}, fIncUpdate = {4}", hdc, fErase, rcPaint.ToString, fRestore, fIncUpdate)
        End Function
    End Structure
#End Region
    Public Sub WndProc(ByRef m As Message, ByRef doDefault As Boolean) Implements IMDIClientNotify.WndProc

        'if we're minimized we don't care about any of messages that are sent to us.
        If Me.WindowState = FormWindowState.Minimized Then Return

        ' Paint and erase are both handled fully here. With no back image the client is filled
        ' with the same light blue as BackColor; otherwise the whole image is stretched from its
        ' own size to the client rectangle. Setting Result to 1 and doDefault to False marks the
        ' message as handled.
        Select Case (m.Msg)
            Case &HF 'WM_PAINT
                'WM_PAINT message handler
                Dim ps As New PAINTSTRUCT
                If Me.oCurScreenOptions Is Nothing OrElse Me.oCurScreenOptions.BackImage Is Nothing Then
                    ' BeginPaint must be paired with EndPaint, hence the Finally. BeginPaint also
                    ' validates the update region, so the same WM_PAINT does not repeat.
                    BeginPaint(m.HWnd, ps)
                    Try
                        Using g As Graphics = Graphics.FromHdc(ps.hdc)
                            g.Clear(Color.FromArgb(230, 240, 250))
                        End Using
                        m.Result = New IntPtr(1)
                        doDefault = False
                    Finally
                        EndPaint(m.HWnd, ps)
                    End Try
                Else
                    BeginPaint(m.HWnd, ps)
                    Try
                        Dim rcClient As New RECT
                        GetClientRect(m.HWnd, rcClient)

                        ' Example: a 1024 by 768 image over a client rect of (0,0,1300,900) is
                        ' drawn scaled to 1300 by 900, and its proportions are not kept.
                        Dim bmSrc As New Rectangle(0, 0, Me.oCurScreenOptions.BackImage.Width,
                                                   Me.oCurScreenOptions.BackImage.Height)
                        Dim bmDest As New Rectangle(0, 0, rcClient.right - rcClient.left,
                                                    rcClient.bottom - rcClient.top)
                        Using g As Graphics = Graphics.FromHdc(ps.hdc)
                            g.DrawImage(Me.oCurScreenOptions.BackImage, bmDest, bmSrc, GraphicsUnit.Pixel)
                        End Using
                        m.Result = New IntPtr(1)
                        doDefault = False
                    Finally
                        EndPaint(m.HWnd, ps)
                    End Try
                End If

            Case &H14 '//WM_ERASEBKGND
                'We don't actually do our own erase background but we do draw an image as the desktop background.  
                'We must say that we did erase the background.
                'The image MUST be drawn here as, if we do it in WM_PAINT, we leave a white band the height of the 
                'form at the top of the window.
                Dim rcClient As New RECT

                If Me.oCurScreenOptions Is Nothing OrElse Me.oCurScreenOptions.BackImage Is Nothing Then
                    Using g As Graphics = Graphics.FromHwnd(m.HWnd)
                        g.Clear(Color.FromArgb(230, 240, 250))
                    End Using
                    m.Result = New IntPtr(1)
                    doDefault = False
                Else

                    GetClientRect(m.HWnd, rcClient)

                    Dim bmSrc As New Rectangle(0, 0, Me.oCurScreenOptions.BackImage.Width,
                                   Me.oCurScreenOptions.BackImage.Height)
                    Dim bmDest As New Rectangle(0, 0, rcClient.right - rcClient.left,
                                                rcClient.bottom - rcClient.top)
                    Using g As Graphics = Graphics.FromHwnd(m.HWnd)
                        g.DrawImage(Me.oCurScreenOptions.BackImage, bmDest, bmSrc, GraphicsUnit.Pixel)
                    End Using
                    m.Result = New IntPtr(1)
                    doDefault = False
                End If
        End Select
    End Sub
    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

        ' Saves into Main.US which panel holds the toolbar and its offset along that panel. Left
        ' is checked first, then right, top and bottom. Side panels save Top and the top and
        ' bottom panels save Left, with the other offset staying 0. With no toolbar panels (short
        ' menu) or all panels empty, the code is 0.
        Main.IsCloseMELVENIABegin = True

        Main.US.LsToolBarLeft = 0
        Main.US.LsToolBarTop = 0
        If TbPanelLeft Is Nothing = False Then
            If TbPanelLeft.Controls.Count > 0 Then
                Main.US.LsToolBarPanel = 0
                Main.US.LsToolBarTop = TbMain.Top
            ElseIf TbPanelRight.Controls.Count > 0 Then
                Main.US.LsToolBarPanel = 1
                Main.US.LsToolBarTop = TbMain.Top
            ElseIf TbPanelTop.Controls.Count > 0 Then
                Main.US.LsToolBarPanel = 2
                Main.US.LsToolBarLeft = TbMain.Left
            ElseIf TbPanelBottom.Controls.Count > 0 Then
                Main.US.LsToolBarPanel = 3
                Main.US.LsToolBarLeft = TbMain.Left
            Else
                Main.US.LsToolBarPanel = 0
            End If
        Else
            Main.US.LsToolBarPanel = 0
        End If

    End Sub
    Private Sub FrMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Bounds are saved while closing, before the handle is destroyed, so WindowState and
        ' RestoreBounds still describe the live window.
        SaveMainWindowBounds()

    End Sub
    Private Sub FrMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode
            Case Keys.F1
                If Main.IsDemoTutorial Or Main.IsDev Then
                End If
        End Select

    End Sub
    Private Sub BtHideHelp_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub bgw_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgw.DoWork
        ' Runs on bgw's thread; it only calls the Main.DM loaders and writes log lines, touching
        ' no controls.
        AppendStartupTimingLog("bgw_DoWork start")
        AppendStartupTimingLog("LoadAllDiagnosis start")
        Main.DM.LoadAllDiagnosis()
        AppendStartupTimingLog("LoadAllDiagnosis end")
        AppendStartupTimingLog("LoadalProcCode start")
        Main.DM.LoadalProcCode()
        AppendStartupTimingLog("LoadalProcCode end")
        AppendStartupTimingLog("bgw_DoWork end")
    End Sub
    Private Sub bgw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        ' Back on the UI thread, this hides the startup card, which also refreshes the ribbon. It
        ' then starts any banner scan that was deferred because bgw was busy.
        AppendStartupTimingLog("bgw_RunWorkerCompleted start")
        HideStartupStatus()
        AppendStartupTimingLog("bgw_RunWorkerCompleted end")
        If IsRcmAlertLoadPending Then Me.BeginInvoke(New MethodInvoker(AddressOf StartRcmFollowUpAlertBannerLoad))
    End Sub
End Class
