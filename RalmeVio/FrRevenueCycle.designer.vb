Partial Class FrRevenueCycle
    Inherits bsFormRf

    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents Tx90Count As bsTextbox
    Friend WithEvents Tx90Sum As bsTextbox
    Friend WithEvents Tx60Count As bsTextbox
    Friend WithEvents Tx60Sum As bsTextbox
    Friend WithEvents Tx30Count As bsTextbox
    Friend WithEvents Tx30Sum As bsTextbox
    Friend WithEvents Tx1Count As bsTextbox
    Friend WithEvents Tx1Sum As bsTextbox
    Friend WithEvents CmStatus As bsComboBox
    Friend WithEvents CmFacility As spCmbFacility
    Friend WithEvents CmInsur As spCmbInsurance
    Friend WithEvents BsLabel10 As BsLabel
    Friend WithEvents BsLabel9 As BsLabel
    Friend WithEvents BsLabel8 As BsLabel
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents CmTypeOfClaim As bsComboBox
    Friend WithEvents ChPatientPay As BsCheckBox
    Friend WithEvents GridClaims As bsGrid
    Friend WithEvents GridPaynadj As bsGrid
    Friend WithEvents BsGroupBox5 As BsGroupBox
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents BsLabel11 As BsLabel
    Friend WithEvents BsLabel12 As BsLabel
    Friend WithEvents BsLabel13 As BsLabel
    Friend WithEvents Tx90CountSub As bsTextbox
    Friend WithEvents Tx90SumSub As bsTextbox
    Friend WithEvents Tx60CountSub As bsTextbox
    Friend WithEvents Tx60SumSub As bsTextbox
    Friend WithEvents Tx30CountSub As bsTextbox
    Friend WithEvents Tx30SumSub As bsTextbox
    Friend WithEvents Tx1CountSub As bsTextbox
    Friend WithEvents Tx1SumSub As bsTextbox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtOpenClaim As bsBtClaims
    Friend WithEvents BtPaynAdj As bsBtPaynAdj
    Friend WithEvents BtPatient As BtZentevel
    Friend WithEvents BsLabel14 As BsLabel
    Friend WithEvents BsGroupBox4 As BsGroupBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ProgressBar1 As ToolStripProgressBar
    Friend WithEvents LbStatus As ToolStripStatusLabel
    Public dv As DataView
    Public Const D0_30 As String = "< 30 Days"
    Public Const D31_60 As String = "31 - 60 Days"
    Public Const D61_90 As String = "61 - 90 Days"
    Friend WithEvents BtBill As BtZentevel
    Friend WithEvents BtAdjust As BtZentevel
    Friend WithEvents CmOwes As bsComboBox
    Friend WithEvents TxCountSubTotal As bsTextbox
    Friend WithEvents TxSumSubTotal As bsTextbox
    Friend WithEvents BsLabel15 As BsLabel
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Friend WithEvents TxPatientPhone As bsTextbox
    Friend WithEvents TxPatient As bsTextbox
    Friend WithEvents BsLabel21 As BsLabel
    Friend WithEvents BsLabel24 As BsLabel
    Friend WithEvents TxInsurPhone As bsTextbox
    Friend WithEvents TxInsurId As bsTextbox
    Friend WithEvents TxInsur As bsTextbox
    Friend WithEvents BsLabel20 As BsLabel
    Friend WithEvents BsLabel19 As BsLabel
    Friend WithEvents BsLabel17 As BsLabel
    Friend WithEvents BsLabel22 As BsLabel
    Friend WithEvents TxCountTotal As bsTextbox
    Friend WithEvents TxSumTotal As bsTextbox
    Friend WithEvents TxPatientDoB As bsTextbox
    Friend WithEvents BsLabel16 As BsLabel
    Friend WithEvents BtRefresh As BtZentevel
    Friend WithEvents BtReset As BtZentevel
    Friend WithEvents CmType As spCmbPayNBillType3
    Friend WithEvents BsGroupBox6 As BsGroupBox
    Friend WithEvents BsGroupBox7 As BsGroupBox
    Friend WithEvents ChRecordTransaction As BsCheckBox
    Friend WithEvents BsGroupBox8 As BsGroupBox
    Friend WithEvents BsLabel26 As BsLabel
    Friend WithEvents BsLabel25 As BsLabel
    Friend WithEvents BsLabel23 As BsLabel
    Friend WithEvents BsLabel18 As BsLabel
    Friend WithEvents TxPriAlert As Button
    Friend WithEvents TxPatAlert As Button
    Friend WithEvents TxTerAlert As Button
    Friend WithEvents TxSecAlert As Button
    Friend WithEvents BtReassign As BtZentevel
    Friend WithEvents LnkSetupAlerts As LinkLabel
    Private LbSelectedClaim As Label
    Private LbSummaryPreview As Label
    Private LbSummaryHelp As Label
    Private LbWorkspaceHeader As Label
    Private LbNoTransactions As Label
    Private PnlRcmRoot As Panel
    Private PnlRcmToolbar As Panel
    Private PnlWorkMode As Panel
    Private PnlActionStrip As Panel
    Private PnlFollowUpCleanupBanner As Panel
    Private PnlFollowUpCleanupOptions As Panel
    Private PnlQueues As Panel
    Private PnlMetrics As Panel
    Private PnlDetail As Panel
    Private PnlActionBar As Panel
    Private LbRcmTitle As Label
    Private LbRcmPageTitle As Label
    Private LbRcmPageSubtitle As Label
    Private LbRcmPageDescription As Label
    Private RcmQueueTooltip As ToolTip
    Private LbAutoMonitor As Label
    Private LbLastScan As Label
    Private LbNextScan As Label
    Private LbWorkMode As Label
    Private LbProgressLine As Label
    Private LbActionStartWith As Label
    Private LbFollowUpCleanupCount As Label
    Private LbFollowUpCleanupBanner As Label
    Private LbFollowUpCleanupSubtitle As Label
    Private LbDetailBody As Label
    Private LbDetailInfo As Label
    Private LbDetailProblemTitle As Label
    Private LbDetailProblem As Label
    Private LbDetailActionTitle As Label
    Private LbDetailAction As Label
    Private LbBottomContext As Label
    Private LbBottomProblem As Label
    Private LbBottomProblemText As Label
    Private LbBottomAction As Label
    Private LbBottomActionText As Label
    Private BtStartStopWork As BtZentevel
    Private BtWorkNext As BtZentevel
    Private BtWorkStop As BtZentevel
    Private BtFollowUpCleanupOpen As BtZentevel
    Private BtFollowUpCleanupViewList As BtZentevel
    Private BtFollowUpApplySnooze As BtZentevel
    Private BtFollowUpExitCleanup As BtZentevel
    Private BtPrevClaim As BtZentevel
    Private BtNextClaim As BtZentevel
    Private BtActionPrimary As BtZentevel
    Private BtActionFollowUp As Label
    Private BtActionRebill As BtZentevel
    Private BtActionSelectAllVisible As BtZentevel
    Private BtActionClearSelection As BtZentevel
    Private BtActionBulkAdjust As BtZentevel
    Private BtActionNote As BtZentevel
    Private BtActionWorked As BtZentevel
    Private BtActionAddNote As BtZentevel
    Private BtActionProofService As BtZentevel
    Private BtActionBulkAddNote As BtZentevel
    Private BtActionOldest As Label
    Private BtActionHighestBalance As Label
    Private BtActionContinue As Label
    Private BtActionWorkAll As Label
    Private BtActionBulkMode As Label
    Private LbBulkModeBanner As Label
    Private BtBulkExitMode As Label
    Private BtHeaderRefresh As BtZentevel
    Private BtHeaderPrint As BtZentevel
    Private BtHeaderExport As BtZentevel
    Private RowActionMenu As ContextMenuStrip
    Private CmFollowUpSnoozeDays As ComboBox
    Private dvClaimResponseEvents As DataView
    Private dvActionTasks As DataView
    Private dvSecondaryWatch As DataView
    Private GroupedClaimsView As DataView
    Private Const RCM_LEFT_WIDTH As Integer = 210
    Private Const RCM_DETAIL_WIDTH As Integer = 260
    Private Const RCM_MARGIN As Integer = 8
    Private Const RCM_CONTENT_TOP As Integer = 52
    Private Const RCM_METRICS_HEIGHT As Integer = 158
    Private Const RCM_ACTION_HEIGHT As Integer = 54
    Private Const RCM_MIN_WIDTH As Integer = 1100
    Private Const RCM_MIN_HEIGHT As Integer = 650
    Private Const RCM_SETTINGS_APP As String = "BravaZo"
    Private Const RCM_SETTINGS_SECTION As String = "ActionCenterWindow"
    Public Const D91 As String = "> 90 Days"
    Private OpenStartupStopwatch As Stopwatch
    Public Event LearnComplete As LearnCompleteEventHandler
End Class
