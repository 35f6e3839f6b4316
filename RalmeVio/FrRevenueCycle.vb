' Windows form for revenue-cycle work: it holds the state for a claim workspace panel, a set of
' work queues with per-queue labels and saved positions, bulk selection, and pending restore or
' navigation targets. Construction times itself in steps. It stores the requested starting queue,
' builds the designer controls, restores the saved window bounds, runs FormNew, and finally sets
' the provider selector to all providers.
Imports System.ComponentModel
Imports RalmeVio.Utilities
Imports LogicNP.CryptoLicensing
Imports MySql.Data.MySqlClient
Imports Telerik.Reporting.Processing
Imports Telerik.ReportViewer.WinForms
Imports BsCheckBox = RalmeVio.BsCheckBox
Imports BsGroupBox = RalmeVio.BsGroupBox
Imports BsLabel = RalmeVio.BsLabel
Imports BtZentevel = RalmeVio.BtZentevel

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    Public WithEvents bgw As New BackgroundWorker
    ''' <summary>
    ''' Starts at -1, below any valid grid row index, so no row is remembered yet.
    ''' </summary>
    Private nLastSelectedGridIndex As Integer = -1

    Private WithEvents PnlTopBand As System.Windows.Forms.Panel
    Private WithEvents PnlGridBand As System.Windows.Forms.Panel
    Private WithEvents PnlBottomHost As System.Windows.Forms.Panel
    Private WithEvents PnlSummary As System.Windows.Forms.Panel
    Private WithEvents PnlWorkspace As System.Windows.Forms.Panel
    Private WithEvents PnlWorkspaceHeader As System.Windows.Forms.Panel
    Private WithEvents BtWorkClaim As BtZentevel
    Private WithEvents BtCloseWorkspace As BtZentevel

    Private IsWorkspaceOpen As Boolean = False
    ''' <summary>
    ''' Stays 0 until a claim is assigned to the workspace.
    ''' </summary>
    Private WorkspaceClaimId As Integer = 0
    Private IsRestoringWorkspaceSelection As Boolean = False
    Private WorkspaceIsDirty As Boolean = False
    Private IsLoadingWorkspace As Boolean = False

    ' ── QUEUE SYSTEM ─────────────────────────────────────────────────────────
    Private QueueRows As New Dictionary(Of String, System.Windows.Forms.Panel)
    ''' <summary>
    ''' This map and the next two use the same string queue keys as QueueRows.
    ''' </summary>
    Private QueueCountLabels As New Dictionary(Of String, System.Windows.Forms.Label)
    Private QueueBadgeLabels As New Dictionary(Of String, System.Windows.Forms.Label)
    Private QueueTotalLabels As New Dictionary(Of String, System.Windows.Forms.Label)
    Private MetricValueLabels As New System.Collections.Generic.List(Of System.Windows.Forms.Label)
    Private MetricCaptionLabels As New System.Collections.Generic.List(Of System.Windows.Forms.Label)
    Private FollowUpRangeLabels As New Dictionary(Of String, System.Windows.Forms.Label)
    ''' <summary>
    ''' Starts on the follow-up queue; InitialQueueKey holds any queue requested by the caller.
    ''' </summary>
    Private CurrentQueueKey As String = "FOLLOWUP"
    Private CurrentQueueFilter As String = ""
    Private FollowUpRangeFilter As String = ""
    Private IsFollowUpCleanupMode As Boolean = False
    Private IsWorkModeActive As Boolean = False
    Private IsManualBulkModeRequested As Boolean = False
    Private IsBulkModeActive As Boolean = False
    Private IsSyncingBulkSelection As Boolean = False
    ''' <summary>
    ''' Starts at -1 until a row becomes the anchor for range selection.
    ''' </summary>
    Private BulkSelectionAnchorRowIndex As Integer = -1
    Private ExpandedPatientKeys As New HashSet(Of String)
    ''' <summary>
    ''' Keeps one saved work position for each queue key.
    ''' </summary>
    Private QueueLastPosition As New Dictionary(Of String, QueueWorkPosition)
    Private LastScanTime As DateTime = DateTime.Now
    Private FollowUpCustomResults As New List(Of String)
    Public InitialQueueKey As String = ""
    Private CurrentGridSortField As String = ""
    Private CurrentGridSortAscending As Boolean = True
    Private LastApplyFilterGridBindMs As Long = 0
    Private LastApplyFilterSummaryMs As Long = 0
    Private LastApplyFilterDetail As String = ""
    Private IsApplyingFilter As Boolean = False
    Private FirstPaintLogged As Boolean = False
    ''' <summary>
    ''' This field and the next start at 0 and -1, so no selection or scroll position waits to be
    ''' restored.
    ''' </summary>
    Private PendingRestoreSelectedClaimId As Integer = 0
    Private PendingRestoreFirstDisplayedRowIndex As Integer = -1
    ''' <summary>
    ''' When True, the next background refresh completes with a full
    ''' Action Center refresh.
    ''' </summary>
    Private PendingActionCenterRefreshAfterBackground As Boolean = False
    ''' <summary>
    ''' Claim to open once the next filter pass completes.
    ''' </summary>
    Private PendingNavigateClaimId As Integer = 0
    ''' <summary>
    ''' These session counters start at zero when the form is created.
    ''' </summary>
    Private SessionClaimsCleared As Integer = 0
    Private SessionAmountMoved As Decimal = 0D

    ''' <summary>
    ''' These two fields work alongside PendingNavigateClaimId as a pending navigation target.
    ''' </summary>
    Private PendingNavigatePatientId As Integer = 0
    Private PendingNavigateOpenFollowUp As Boolean = False

    ''' <summary>
    ''' Delegates to the main constructor with an empty queue key.
    ''' </summary>
    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(startQueueKey As String)
        ' Started first, so every logged time is measured from the start of the constructor.
        OpenStartupStopwatch = Stopwatch.StartNew()
        AppendRcmLearnTimingLog("FrRevenueCycle.PreUI", "ConstructorStart=0ms Form=FrRevenueCycle")
        ' If turns Nothing into an empty string before Trim, so " FOLLOWUP " becomes "FOLLOWUP"
        ' and a null key becomes "".
        Me.InitialQueueKey = If(startQueueKey, "").Trim
        InitializeComponent()
        AppendRcmLearnTimingLog("FrRevenueCycle.PreUI", "InitializeComponentEnd=" & OpenStartupStopwatch.ElapsedMilliseconds.ToString & "ms Form=FrRevenueCycle")
        Me.Cursor = Cursors.Default   ' prevents mouse-hang during load
        ' Runs after InitializeComponent, so the restored bounds replace the designer layout.
        RestoreActionCenterWindowBounds()
        FormNew()
        AppendRcmLearnTimingLog("FrRevenueCycle.PreUI", "ConstructorEnd=" & OpenStartupStopwatch.ElapsedMilliseconds.ToString & "ms Form=FrRevenueCycle")
        ' Set after FormNew, so the selector always starts on the all-providers value.
        CmProvider.Value = Main.C_ID_ALLPROVIDERS
    End Sub

End Class
