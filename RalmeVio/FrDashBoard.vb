' Builds and runs a dashboard window for a claim-billing program. It has two modes. In operational
' mode it shows action cards that count claims needing follow-up at each bill-to level, queue
' cards, month-to-date money tiles and banners. In setup mode a grid of onboarding cards built
' from a readiness status replaces all of that. BuildLayout creates the controls in code and
' LayoutDashboardContent positions them on each resize. FormNew runs on Shown, after the
' onboarding wizard and when setup mode ends, and fills the controls with data. Each card panel
' carries a route string in Tag, and paint, hover and click handling look that route up against
' claim views held in fields. The views must be loaded before RouteHasWork can report work.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class FrDashBoard

    ''' <summary>
    ''' Month-to-date totals returned by LoadData. LoadQuickNumbers puts Charges, Payments and
    ''' Adjustments on the tiles.
    ''' </summary>
    Private Class DashBoardData
        Public Charges As Decimal = 0.0
        Public Payments As Decimal = 0.0
        Public Adjustments As Decimal = 0.0
        Public GrandTotals As Decimal = 0.0
        Public Visits As Integer = 0
    End Class

    ''' <summary>
    ''' SetupReadiness makes FormNew and LayoutDashboardContent show the onboarding panel in place
    ''' of the operational columns, footer and follow-up banner.
    ''' </summary>
    Private Enum DashboardMode
        Operational = 0
        SetupReadiness = 1
    End Enum

    ''' <summary>
    ''' Route keys are stored in the Tag of card panels and of their child labels. RouteHasWork,
    ''' OpenRcmRoute, ActionCard_Paint and the hover handlers all switch on these exact strings, so
    ''' a new card needs a matching case in each of them.
    ''' </summary>
    Private Const ROUTE_PRIMARY As String = "PRIMARY"
    Private Const ROUTE_SECONDARY As String = "SECONDARY"
    Private Const ROUTE_TERTIARY As String = "TERTIARY"
    Private Const ROUTE_WORKERS_COMP As String = "WORKERS_COMP"
    Private Const ROUTE_PATIENTS As String = "PATIENTS"
    Private Const ROUTE_UNBILLED As String = "UNBILLED"
    Private Const ROUTE_REJECTIONS As String = "REJECTIONS"
    Private Const ROUTE_OUTSTANDING As String = "OUTSTANDING"
    ''' <summary>
    ''' Onboarding routes appear in two Tag forms. Section panels use "ONBOARDING_SECTION|route",
    ''' with "|SUMMARY" added for the summary card, and their child controls carry the bare route.
    ''' OnboardingSectionButton_Click accepts both forms.
    ''' </summary>
    Private Const ONBOARDING_ROUTE_COMPANY As String = "COMPANY"
    Private Const ONBOARDING_ROUTE_FACILITY As String = "FACILITY"
    Private Const ONBOARDING_ROUTE_PROVIDER As String = "PROVIDER"
    Private Const ONBOARDING_ROUTE_PROC_CODES As String = "PROC_CODES"
    Private Const ONBOARDING_ROUTE_FEES As String = "FEES"
    ''' <summary>
    ''' The key is read and written with the VB GetSetting/SaveSetting functions. Only a stored
    ''' value equal to "True", ignoring case, hides the zero-count Rejections card.
    ''' </summary>
    Private Const DASHBOARD_SETTINGS_APP As String = "BravaZo"
    Private Const DASHBOARD_SETTINGS_SECTION As String = "Dashboard"
    Private Const DISABLE_REJECTIONS_ZERO_STATE_ALERTS As String = "DisableClaimRejectionsZeroStateAlerts"

    ''' <summary>
    ''' This is the shared palette. SetCardState compares its accent argument with cGreen to choose
    ''' the green card tint, so the Workers Comp calls must pass this same field.
    ''' </summary>
    Private ReadOnly cShell As Color = Color.FromArgb(246, 248, 251)
    Private ReadOnly cPanel As Color = Color.FromArgb(255, 255, 255)
    Private ReadOnly cBorder As Color = Color.FromArgb(220, 226, 235)
    Private ReadOnly cText As Color = Color.FromArgb(44, 56, 72)
    Private ReadOnly cMuted As Color = Color.FromArgb(135, 148, 166)
    Private ReadOnly cInactive As Color = Color.FromArgb(174, 184, 197)
    Private ReadOnly cDanger As Color = Color.FromArgb(224, 49, 49)
    Private ReadOnly cGreen As Color = Color.FromArgb(23, 156, 75)
    Private ReadOnly cTeal As Color = Color.FromArgb(0, 128, 128)
    Private ReadOnly cBlue As Color = Color.FromArgb(39, 103, 185)
    Private ReadOnly cHover As Color = Color.FromArgb(238, 244, 252)
    Private ReadOnly cGreenHover As Color = Color.FromArgb(232, 248, 239)

    ''' <summary>
    ''' Holds the most recent Action Center form opened by OpenRcmRoute. The LearnComplete handlers
    ''' (LoadPriAlerts and the others) act on whatever this field refers to when they run.
    ''' </summary>
    Private oFrRCM As FrRevenueCycle

    ''' <summary>
    ''' These are independent copies of the filtered claim rows, filled by LoadDataAlerts and
    ''' LoadOtherQueueData. They stay Nothing until a full FormNew load succeeds, and GetCount
    ''' treats Nothing as 0, so the cards read as having no work until then.
    ''' </summary>
    Private dvPriClaims As DataView
    Private dvSecClaims As DataView
    Private dvTerClaims As DataView
    Private dvPatClaims As DataView
    Private dvWorkersCompClaims As DataView
    Private dvUnbilledClaims As DataView

    ''' <summary>
    ''' Set by LoadQuickNumbers. It drives the Outstanding tile's colors and whether
    ''' ROUTE_OUTSTANDING counts as having work.
    ''' </summary>
    Private nOutstandingBalance As Decimal = 0.0
    ''' <summary>
    ''' Rebuilt from the claim views by CalculateFollowUpAlertTotals each time
    ''' UpdateFollowUpAlertBanner runs.
    ''' </summary>
    Private nFollowUpAlertCount As Integer = 0
    Private nFollowUpAlertBalance As Decimal = 0.0
    ''' <summary>
    ''' The first incomplete setup step from the readiness service. Continue Setup passes it to
    ''' FrOnboarding so the wizard opens at that step.
    ''' </summary>
    Private nOnboardingStartStep As Integer = 0
    ''' <summary>
    ''' Set only at the end of FormNew. FrDashBoard_Activated ignores activations until then, so the
    ''' first activation cannot trigger a second load while the first is in progress.
    ''' </summary>
    Private lDashboardLoaded As Boolean = False
    ''' <summary>
    ''' Limits the setup hint to one showing per form instance, even though both Remind Me Later and
    ''' FormClosing ask for it.
    ''' </summary>
    Private lOnboardingReminderShown As Boolean = False
    ''' <summary>
    ''' Both fields are Shared, so they outlive this form instance for the rest of the process.
    ''' Snooze hides the follow-up banner on every later dashboard. Dismiss hides it only while the
    ''' stored date equals Today, so it returns the next day.
    ''' </summary>
    Private Shared IsFollowUpAlertSnoozed As Boolean = False
    Private Shared FollowUpAlertDismissDate As Date = Date.MinValue

    ''' <summary>
    ''' A sample practice always gets the operational dashboard. Otherwise the decision comes from
    ''' Main.ShouldShowOnboardingProgressCard.
    ''' </summary>
    Private Function GetDashboardMode() As DashboardMode
        If SamplePracticeGuard.IsSamplePractice Then Return DashboardMode.Operational
        If Main.ShouldShowOnboardingProgressCard() Then Return DashboardMode.SetupReadiness
        Return DashboardMode.Operational
    End Function

    Public Sub New()
        IsLoaded = False
        IsRunOneInstance = True
        InitializeComponent()
        IsLoaded = True
    End Sub

    ''' <summary>
    ''' Clears the form's controls and rebuilds the whole visual tree in code. The coordinates given
    ''' here are only starting values, because LayoutDashboardContent at the end recomputes nearly
    ''' every position from the shell size.
    ''' </summary>
    Private Sub BuildLayout()
        Controls.Clear()

        PnlShell = New Panel With {
            .BackColor = Color.White,
            .Location = New Point(0, 0),
            .Size = ClientSize,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        }
        Controls.Add(PnlShell)
        ' The shell is anchored on all four sides, so it resizes with the form, and each resize
        ' re-runs the full layout.
        AddHandler PnlShell.Resize, AddressOf PnlShell_Resize

        LbToday = New Label With {
            .AutoSize = False,
            .Location = New Point(22, 14),
            .Size = New Size(310, 20),
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.5, FontStyle.Bold)
        }
        PnlShell.Controls.Add(LbToday)

        LbHeaderRight = New Label With {
            .AutoSize = False,
            .Location = New Point(372, 14),
            .Size = New Size(338, 20),
            .TextAlign = ContentAlignment.TopRight,
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.0, FontStyle.Bold)
        }
        PnlShell.Controls.Add(LbHeaderRight)

        PnlTopLine = New Panel With {
            .BackColor = cBorder,
            .Location = New Point(0, 40),
            .Size = New Size(PnlShell.Width, 1),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        }
        PnlShell.Controls.Add(PnlTopLine)

        ' The trial and follow-up banners start at the same spot. LayoutDashboardContent stacks
        ' the follow-up banner below the trial banner when both are visible.
        PnlTrialAlert = New Panel With {
            .BackColor = Color.FromArgb(236, 247, 255),
            .BorderStyle = BorderStyle.FixedSingle,
            .Location = New Point(22, 54),
            .Size = New Size(PnlShell.Width - 44, 42),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right,
            .Visible = False
        }
        PnlShell.Controls.Add(PnlTrialAlert)

        LbTrialAlert = New Label With {
            .AutoSize = False,
            .Location = New Point(12, 10),
            .Size = New Size(450, 20),
            .ForeColor = Color.FromArgb(18, 82, 125),
            .Font = New Font("Segoe UI", 9.0!, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlTrialAlert.Controls.Add(LbTrialAlert)

        PnlFollowUpAlert = New Panel With {
            .BackColor = Color.FromArgb(255, 249, 225),
            .BorderStyle = BorderStyle.FixedSingle,
            .Location = New Point(22, 54),
            .Size = New Size(PnlShell.Width - 44, 42),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right,
            .Visible = False
        }
        PnlShell.Controls.Add(PnlFollowUpAlert)

        LbFollowUpAlert = New Label With {
            .AutoSize = False,
            .Location = New Point(12, 10),
            .Size = New Size(450, 20),
            .ForeColor = Color.FromArgb(93, 70, 18),
            .Font = New Font("Segoe UI", 9.0!, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlFollowUpAlert.Controls.Add(LbFollowUpAlert)

        ' The alert buttons get no location here; LayoutDashboardContent right-aligns them. These
        ' fields are bound through Handles clauses, so assigning a new button to a field moves its
        ' Click handler onto the new instance.
        BtAlertOpenRcm = New Button With {
            .Size = New Size(118, 24),
            .Text = "Open Action Center",
            .UseVisualStyleBackColor = True
        }
        PnlFollowUpAlert.Controls.Add(BtAlertOpenRcm)

        BtAlertSnooze = New Button With {
            .Size = New Size(70, 24),
            .Text = "Snooze",
            .UseVisualStyleBackColor = True
        }
        PnlFollowUpAlert.Controls.Add(BtAlertSnooze)

        BtAlertDismiss = New Button With {
            .Size = New Size(70, 24),
            .Text = "Dismiss",
            .UseVisualStyleBackColor = True
        }
        PnlFollowUpAlert.Controls.Add(BtAlertDismiss)

        ' These onboarding controls are placeholders. UpdateOnboardingProgressCard either clears
        ' the panel in operational mode or has BuildOnboardingHome dispose and recreate every
        ' child.
        PnlOnboarding = New Panel With {
            .BackColor = Color.FromArgb(242, 251, 249),
            .BorderStyle = BorderStyle.FixedSingle,
            .Location = New Point(22, 104),
            .Size = New Size(PnlShell.Width - 44, 184),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right,
            .Visible = False
        }
        PnlShell.Controls.Add(PnlOnboarding)

        LbOnboardingTitle = New Label With {
            .AutoSize = False,
            .Location = New Point(16, 12),
            .Size = New Size(240, 22),
            .Text = "Complete These Items to Print Your First Claim",
            .ForeColor = cText,
            .Font = New Font("Segoe UI", 10.0!, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlOnboarding.Controls.Add(LbOnboardingTitle)

        LbOnboardingBody = New Label With {
            .AutoSize = False,
            .Location = New Point(16, 36),
            .Size = New Size(520, 18),
            .Text = "You're 40% complete. Finish the items below and you'll be ready to print claims.",
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.5, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlOnboarding.Controls.Add(LbOnboardingBody)

        LbOnboardingReady = New Label With {
            .AutoSize = False,
            .Location = New Point(16, 66),
            .Size = New Size(360, 104),
            .ForeColor = cText,
            .Font = New Font("Segoe UI", 8.5, FontStyle.Regular)
        }
        PnlOnboarding.Controls.Add(LbOnboardingReady)

        LbOnboardingRecommended = New Label With {
            .AutoSize = False,
            .Location = New Point(400, 66),
            .Size = New Size(360, 104),
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.5, FontStyle.Regular)
        }
        PnlOnboarding.Controls.Add(LbOnboardingRecommended)

        BtOnboardingDismiss = New Button With {
            .Size = New Size(76, 26),
            .Text = "Dismiss",
            .UseVisualStyleBackColor = True
        }
        PnlOnboarding.Controls.Add(BtOnboardingDismiss)

        BtOnboardingContinue = New Button With {
            .Size = New Size(112, 28),
            .Text = "Continue Setup",
            .BackColor = cTeal,
            .ForeColor = Color.White,
            .FlatStyle = FlatStyle.Flat
        }
        BtOnboardingContinue.FlatAppearance.BorderSize = 0
        PnlOnboarding.Controls.Add(BtOnboardingContinue)

        ' These are the two operational columns. PnlLeft holds the follow-up action cards and
        ' PnlRight holds the queues and the money tiles. Both get their final bounds in
        ' LayoutDashboardContent.
        PnlLeft = New Panel With {
            .BackColor = cShell,
            .Location = New Point(22, 58),
            .Size = New Size(402, 405),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        }
        PnlShell.Controls.Add(PnlLeft)

        PnlRight = New Panel With {
            .BackColor = cShell,
            .Location = New Point(464, 58),
            .Size = New Size(246, 405),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        }
        PnlShell.Controls.Add(PnlRight)

        PnlSeparator = New Panel With {
            .BackColor = cBorder,
            .Location = New Point(446, 40),
            .Size = New Size(1, 440),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        }
        PnlShell.Controls.Add(PnlSeparator)

        ' Left cards are 62 px tall and stacked at tops 54, 124 and 194, with a break line at 248,
        ' then 268 and 338. The right column's card tops of 42, 92 and 142 and its break at 202
        ' are the values ApplyRejectionsZeroStateVisibility restores when it moves those cards.
        AddSectionHeading(PnlLeft, "START HERE", "Action Required", 0)
        ' AddActionCard writes the new panel into the card field passed ByRef and returns the
        ' count label, so each card has a panel field and a label field that SetCardState and
        ' RefreshCardState later update together.
        LbPrimaryCount = AddActionCard(PnlLeft, CardPrimary, "Primary", "No payment", ROUTE_PRIMARY, 54, cDanger)
        LbSecondaryCount = AddActionCard(PnlLeft, CardSecondary, "Secondary", "Awaiting payer", ROUTE_SECONDARY, 124, cDanger)
        LbTertiaryCount = AddActionCard(PnlLeft, CardTertiary, "Tertiary", "No payment", ROUTE_TERTIARY, 194, cDanger)

        PnlLeftBreak = New Panel With {
            .BackColor = cBorder,
            .Location = New Point(0, 248),
            .Size = New Size(402, 1)
        }
        PnlLeft.Controls.Add(PnlLeftBreak)

        LbWorkersCompCount = AddActionCard(PnlLeft, CardWorkersComp, "Workers Comp", "Needs follow-up", ROUTE_WORKERS_COMP, 268, cGreen)
        LbPatientsCount = AddActionCard(PnlLeft, CardPatients, "Patients", "Balance due", ROUTE_PATIENTS, 338, cDanger)

        AddSectionHeading(PnlRight, "OTHER ACTIONS", "Queues", 0)
        LbRejectionsCount = AddActionCard(PnlRight, CardRejections, "Rejections", "", ROUTE_REJECTIONS, 42, cDanger)
        ' Must run after the Rejections card and its child labels exist, because it copies the
        ' menu onto each child that is present at that moment.
        BuildRejectionsAlertContextMenu()
        LbUnbilledCount = AddActionCard(PnlRight, CardUnbilled, "Unbilled", "", ROUTE_UNBILLED, 92, cDanger)
        ' This card has an empty route. DashboardCard_Click exits on it and the hover handlers
        ' never highlight it, so it cannot open anything, and ActionCard_Paint gives it the
        ' lighter border.
        LbPaymentsToPostCount = AddActionCard(PnlRight, CardPaymentsToPost, "Payments to post", "", "", 142, cDanger)

        PnlRightBreak = New Panel With {
            .BackColor = cBorder,
            .Location = New Point(0, 202),
            .Size = New Size(246, 1)
        }
        PnlRight.Controls.Add(PnlRightBreak)

        LbQuickTitle = New Label With {
            .AutoSize = False,
            .Location = New Point(0, 218),
            .Size = New Size(246, 18),
            .Text = "MONTH TO DATE",
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 7.25, FontStyle.Bold)
        }
        PnlRight.Controls.Add(LbQuickTitle)

        ' The tiles sit in a 2×2 grid. Only the Outstanding tile gets a route, so it is the only
        ' tile with click and hover handlers.
        LbChargesValue = AddMetricTile(PnlRight, CardChargesMetric, "Charges", 0, 244)
        LbPaymentsValue = AddMetricTile(PnlRight, CardPaymentsMetric, "Payments", 124, 244)
        LbAdjustmentsValue = AddMetricTile(PnlRight, CardAdjustmentsMetric, "Adjustments", 0, 322)
        LbOutstandingValue = AddMetricTile(PnlRight, CardOutstanding, "Outstanding Total", 124, 322, ROUTE_OUTSTANDING)

        PnlFooter = New Panel With {
            .BackColor = Color.FromArgb(250, 251, 253),
            .Location = New Point(0, 482),
            .Size = New Size(PnlShell.Width, 40),
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        }
        PnlShell.Controls.Add(PnlFooter)

        LbFooterLeft = New Label With {
            .AutoSize = False,
            .Location = New Point(22, 12),
            .Size = New Size(220, 18),
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.0, FontStyle.Bold)
        }
        PnlFooter.Controls.Add(LbFooterLeft)

        ' The checkbox's Click event is bound by a Handles clause to ChIsDashboard_CheckedChanged,
        ' which stores the startup preference.
        ChIsDashboard = New BsCheckBox With {
            .AutoSize = True,
            .Location = New Point(260, 10),
            .Text = "Show dashboard on startup",
            .ForeColor = cMuted,
            .BackColor = PnlFooter.BackColor
        }
        PnlFooter.Controls.Add(ChIsDashboard)

        LbFooterRight = New Label With {
            .AutoSize = False,
            .Location = New Point(474, 12),
            .Size = New Size(130, 18),
            .TextAlign = ContentAlignment.TopRight,
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.0, FontStyle.Bold)
        }
        PnlFooter.Controls.Add(LbFooterRight)

        BtClose = New Button With {
            .Location = New Point(620, 8),
            .Size = New Size(90, 24),
            .Text = "Close",
            .UseVisualStyleBackColor = True
        }
        PnlFooter.Controls.Add(BtClose)

        ' Gives every control its real bounds for the current shell size. The layout is then
        ' repeated on each PnlShell resize.
        LayoutDashboardContent()
    End Sub

    ''' <summary>
    ''' Adds a small upper-case title and a larger subtitle 17 px below it. Both take the parent's
    ''' width at call time, and LayoutDashboardContent does not resize them afterwards.
    ''' </summary>
    Private Sub AddSectionHeading(parent As Control, title As String, subtitle As String, top As Integer)
        Dim lbTitle = New Label With {
            .AutoSize = False,
            .Location = New Point(0, top),
            .Size = New Size(parent.Width, 14),
            .Text = title,
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 7.25, FontStyle.Bold)
        }
        parent.Controls.Add(lbTitle)

        Dim lbSub = New Label With {
            .AutoSize = False,
            .Location = New Point(0, top + 17),
            .Size = New Size(parent.Width, 20),
            .Text = subtitle,
            .ForeColor = Color.FromArgb(111, 126, 148),
            .Font = New Font("Segoe UI", 9.0, FontStyle.Regular)
        }
        parent.Controls.Add(lbSub)
    End Sub

    ''' <summary>
    ''' Creates a card panel with a title, an optional subtitle, a count label and a "&gt;" arrow.
    ''' Right-column cards (parent Is PnlRight) are 42 px tall with smaller fonts; left cards are 62
    ''' px. ResizeActionCard and SetChildColors later tell these labels apart by their text, font
    ''' size and position rather than by reference, so the starting "0" count text, the "&gt;" arrow
    ''' and the title's X of 16 all matter.
    ''' </summary>
    Private Function AddActionCard(parent As Control, ByRef cardField As Panel, title As String, subtitle As String, route As String, top As Integer, accent As Color) As Label
        Dim card = New Panel With {
            .BackColor = cPanel,
            .BorderStyle = BorderStyle.None,
            .Location = New Point(0, top),
            .Size = New Size(parent.Width, If(parent Is PnlRight, 42, 62)),
            .Tag = route
        }
        ' Assigned before the children are built, so the caller's field already refers to this
        ' panel when the function returns the count label.
        cardField = card
        parent.Controls.Add(card)

        Dim lbTitle = New Label With {
            .AutoSize = False,
            .Location = New Point(16, If(parent Is PnlRight, 9, 13)),
            .Size = New Size(card.Width - 105, 20),
            .Text = title,
            .ForeColor = cText,
            .Font = New Font("Segoe UI", If(parent Is PnlRight, 9.25!, 11.0!), FontStyle.Regular),
            .Tag = route
        }
        card.Controls.Add(lbTitle)

        ' Right-column cards pass an empty subtitle, so they contain only a title, a count and an
        ' arrow.
        If subtitle.Trim.Length > 0 Then
            Dim lbSub = New Label With {
                .AutoSize = False,
                .Location = New Point(16, 36),
                .Size = New Size(card.Width - 105, 16),
                .Text = subtitle,
                .ForeColor = cMuted,
                .Font = New Font("Segoe UI", 7.5, FontStyle.Bold),
                .Tag = route
            }
            card.Controls.Add(lbSub)
        End If

        Dim lbValue = New Label With {
            .AutoSize = False,
            .Location = New Point(card.Width - 72, If(parent Is PnlRight, 9, 14)),
            .Size = New Size(48, 30),
            .TextAlign = ContentAlignment.MiddleRight,
            .Text = "0",
            .ForeColor = accent,
            .Font = New Font("Segoe UI", If(parent Is PnlRight, 10.0!, 18.0!), FontStyle.Regular),
            .Tag = route
        }
        card.Controls.Add(lbValue)

        Dim lbArrow = New Label With {
            .AutoSize = False,
            .Location = New Point(card.Width - 24, If(parent Is PnlRight, 12, 20)),
            .Size = New Size(14, 18),
            .Text = ">",
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 9.0, FontStyle.Bold),
            .Tag = route
        }
        card.Controls.Add(lbArrow)

        ' AddClickHandler only wires controls present at call time, so it must come after all
        ' child labels have been added.
        AddHandler card.Paint, AddressOf ActionCard_Paint
        AddClickHandler(card)
        Return lbValue
    End Function

    ''' <summary>
    ''' Adds the menu that lets the user hide the Rejections card permanently while it shows zero.
    ''' ApplyRejectionsZeroStateVisibility enables the item only when the rejection count is 0 or
    ''' less.
    ''' </summary>
    Private Sub BuildRejectionsAlertContextMenu()
        If CardRejections Is Nothing Then Exit Sub

        CmRejectionsAlerts = New ContextMenuStrip
        MiDisableRejectionsZeroStateAlerts = New ToolStripMenuItem("Hide Claim Rejections alerts permanently")
        CmRejectionsAlerts.Items.Add(MiDisableRejectionsZeroStateAlerts)
        CardRejections.ContextMenuStrip = CmRejectionsAlerts

        ' The menu is also set on each child label, so right-clicking anywhere on the card's text
        ' opens it too.
        For Each ctrl As Control In CardRejections.Controls
            ctrl.ContextMenuStrip = CmRejectionsAlerts
        Next
    End Sub

    ''' <summary>
    ''' Builds a money tile with the value label (y 13) above the title (y 39). Tiles without a
    ''' route keep Tag as Nothing, so GetActionCard passes over them and ActionCard_Paint draws them
    ''' with the lighter no-route border.
    ''' </summary>
    Private Function AddMetricTile(parent As Control, ByRef cardField As Panel, title As String, left As Integer, top As Integer, Optional route As String = "") As Label
        Dim card = New Panel With {
            .BackColor = cPanel,
            .BorderStyle = BorderStyle.None,
            .Location = New Point(left, top),
            .Size = New Size(114, 66)
        }
        parent.Controls.Add(card)
        AddHandler card.Paint, AddressOf ActionCard_Paint
        cardField = card

        If route.Trim.Length > 0 Then
            card.Tag = route
        End If

        Dim lbTitle = New Label With {
            .AutoSize = False,
            .Location = New Point(10, 39),
            .Size = New Size(94, 16),
            .Text = title,
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 7.25, FontStyle.Bold)
        }
        card.Controls.Add(lbTitle)

        Dim lbValue = New Label With {
            .AutoSize = False,
            .Location = New Point(10, 13),
            .Size = New Size(94, 23),
            .Text = "$0",
            .ForeColor = cText,
            .Font = New Font("Segoe UI", 11.0, FontStyle.Bold)
        }
        card.Controls.Add(lbValue)

        ' Only routed tiles get Tags on their labels and the click and hover handlers, which makes
        ' the Outstanding tile the only interactive one.
        If route.Trim.Length > 0 Then
            lbTitle.Tag = route
            lbValue.Tag = route
            AddClickHandler(card)
        End If
        Return lbValue
    End Function

    ''' <summary>
    ''' Wires the card and its direct children to the shared handlers. It goes one level deep only,
    ''' which covers the flat label layout of the cards built here.
    ''' </summary>
    Private Sub AddClickHandler(parent As Control)
        AddHandler parent.Click, AddressOf DashboardCard_Click
        AddHandler parent.MouseEnter, AddressOf DashboardCard_MouseEnter
        AddHandler parent.MouseLeave, AddressOf DashboardCard_MouseLeave
        For Each ctrl As Control In parent.Controls
            AddHandler ctrl.Click, AddressOf DashboardCard_Click
            AddHandler ctrl.MouseEnter, AddressOf DashboardCard_MouseEnter
            AddHandler ctrl.MouseLeave, AddressOf DashboardCard_MouseLeave
        Next
    End Sub

    Private Sub PnlShell_Resize(sender As Object, e As EventArgs)
        LayoutDashboardContent()
    End Sub

    ''' <summary>
    ''' The guard skips layout until BuildLayout has created the main panels. With onboarding
    ''' visible, the operational columns, separator, footer and follow-up banner are hidden, the
    ''' onboarding panel fills the space under the header, and the method exits after
    ''' LayoutOnboardingHome. Otherwise the columns split the content width 58/42. Example: a
    ''' 900×600 shell with no banners gives contentWidth 844, left 469 wide and right 339 wide, and
    ''' sections 456 tall starting at y 64.
    ''' </summary>
    Private Sub LayoutDashboardContent()
        If PnlShell Is Nothing OrElse PnlLeft Is Nothing OrElse PnlRight Is Nothing OrElse PnlFooter Is Nothing Then Exit Sub

        ' The onboarding panel's current Visible value chooses between the two layouts, so callers
        ' set that visibility before calling this method.
        Dim onboardingActive As Boolean = PnlOnboarding IsNot Nothing AndAlso PnlOnboarding.Visible
        Dim outerMargin As Integer = 28
        Dim columnGap As Integer = 36
        Dim footerHeight As Integer = 60
        ' The footer is hidden in onboarding mode, so its 60 px are handed back to the content
        ' only then.
        Dim bottomLimit As Integer = If(onboardingActive, PnlShell.Height, PnlShell.Height - footerHeight)
        PnlLeft.Visible = Not onboardingActive
        PnlRight.Visible = Not onboardingActive
        PnlSeparator.Visible = Not onboardingActive
        PnlFooter.Visible = Not onboardingActive
        If PnlFollowUpAlert IsNot Nothing Then
            ' This can only turn the banner off. It does not become visible again just because
            ' onboarding ended; only UpdateFollowUpAlertBanner sets it to shown.
            PnlFollowUpAlert.Visible = PnlFollowUpAlert.Visible AndAlso Not onboardingActive
        End If

        If onboardingActive Then
            LbToday.Location = New Point(outerMargin, 16)
            LbToday.Size = New Size(360, 22)
            LbHeaderRight.Location = New Point(PnlShell.Width - outerMargin - 430, 16)
            LbHeaderRight.Size = New Size(430, 22)
            PnlTopLine.Location = New Point(0, 46)
            PnlTopLine.Size = New Size(PnlShell.Width, 1)

            ' The trial banner occupies y 56–98, so the onboarding card moves from y 76 down to y
            ' 112 when the banner is visible.
            Dim onboardingTop As Integer = 76
            If PnlTrialAlert IsNot Nothing AndAlso PnlTrialAlert.Visible Then
                PnlTrialAlert.Location = New Point(outerMargin, 56)
                PnlTrialAlert.Size = New Size(PnlShell.Width - (outerMargin * 2), 42)
                LbTrialAlert.Location = New Point(12, 10)
                LbTrialAlert.Size = New Size(Math.Max(220, PnlTrialAlert.Width - 24), 20)
                onboardingTop = 112
            End If

            PnlOnboarding.Location = New Point(outerMargin, onboardingTop)
            ' The card is at least 660 px tall whatever the shell height, so on a short shell it
            ' extends below the visible area.
            PnlOnboarding.Size = New Size(PnlShell.Width - (outerMargin * 2), Math.Max(660, PnlShell.Height - onboardingTop - 4))
            LayoutOnboardingHome()
            Exit Sub
        End If

        ' This stacks the banners above the columns. With no banners the columns start at y 64. A
        ' trial banner alone moves them to 108. A follow-up banner alone sits at y 56 and moves
        ' them to 108 (56+52). With both banners the follow-up banner sits at y 106 and the
        ' columns start at 158.
        Dim trialAlertBottom As Integer = 56
        Dim topContentLimit As Integer = 64
        If PnlTrialAlert IsNot Nothing AndAlso PnlTrialAlert.Visible Then
            topContentLimit = 108
            trialAlertBottom += 50
        End If
        If PnlFollowUpAlert IsNot Nothing AndAlso PnlFollowUpAlert.Visible Then
            topContentLimit = Math.Max(topContentLimit, trialAlertBottom + 52)
        End If

        ' Both column panels are at least 360 px tall, so on a short window they extend below
        ' bottomLimit instead of shrinking.
        Dim contentHeight As Integer = bottomLimit - 20
        Dim sectionHeight As Integer = Math.Max(360, contentHeight - topContentLimit)
        Dim contentWidth As Integer = Math.Max(680, PnlShell.Width - (outerMargin * 2))
        ' CInt rounds half to even. Example: (844−36)×0.58 = 468.64, which gives 469. The right
        ' column takes the remainder, 339, so the two columns plus the gap always add up to
        ' contentWidth.
        Dim leftWidth As Integer = CInt((contentWidth - columnGap) * 0.58)
        Dim rightWidth As Integer = contentWidth - columnGap - leftWidth

        LbToday.Location = New Point(outerMargin, 16)
        LbToday.Size = New Size(360, 22)
        LbHeaderRight.Location = New Point(PnlShell.Width - outerMargin - 430, 16)
        LbHeaderRight.Size = New Size(430, 22)

        PnlTopLine.Location = New Point(0, 46)
        PnlTopLine.Size = New Size(PnlShell.Width, 1)

        If PnlTrialAlert IsNot Nothing Then
            PnlTrialAlert.Location = New Point(outerMargin, 56)
            PnlTrialAlert.Size = New Size(PnlShell.Width - (outerMargin * 2), 42)
            LbTrialAlert.Location = New Point(12, 10)
            LbTrialAlert.Size = New Size(Math.Max(220, PnlTrialAlert.Width - 24), 20)
        End If

        If PnlFollowUpAlert IsNot Nothing Then
            PnlFollowUpAlert.Location = New Point(outerMargin, trialAlertBottom)
            PnlFollowUpAlert.Size = New Size(PnlShell.Width - (outerMargin * 2), 42)
            LbFollowUpAlert.Location = New Point(12, 10)
            ' The label leaves 300 px on the right for the three buttons. These are placed right
            ' to left: Dismiss 82 px from the right edge, Snooze 78 px to its left, and Open
            ' Action Center 126 px to the left of Snooze.
            LbFollowUpAlert.Size = New Size(Math.Max(220, PnlFollowUpAlert.Width - 300), 20)
            BtAlertDismiss.Location = New Point(PnlFollowUpAlert.Width - 82, 8)
            BtAlertSnooze.Location = New Point(BtAlertDismiss.Left - 78, 8)
            BtAlertOpenRcm.Location = New Point(BtAlertSnooze.Left - 126, 8)
        End If

        ' This branch is reached only while the onboarding panel is hidden. The bounds set here
        ' are replaced by the onboarding branch once the panel becomes visible.
        If PnlOnboarding IsNot Nothing Then
            Dim onboardingTop As Integer = If(PnlFollowUpAlert IsNot Nothing AndAlso PnlFollowUpAlert.Visible, 106, 56)
            PnlOnboarding.Location = New Point(outerMargin, onboardingTop)
            PnlOnboarding.Size = New Size(PnlShell.Width - (outerMargin * 2), 184)
            LbOnboardingBody.Size = New Size(Math.Max(300, PnlOnboarding.Width - 260), 18)
            LbOnboardingReady.Size = New Size(Math.Max(240, CInt((PnlOnboarding.Width - 56) / 2)), 104)
            LbOnboardingRecommended.Location = New Point(LbOnboardingReady.Right + 24, 66)
            LbOnboardingRecommended.Size = New Size(Math.Max(220, PnlOnboarding.Width - LbOnboardingRecommended.Left - 16), 104)
            BtOnboardingContinue.Location = New Point(PnlOnboarding.Width - 132, 14)
            BtOnboardingDismiss.Location = New Point(BtOnboardingContinue.Left - 86, 15)
        End If

        PnlLeft.Location = New Point(outerMargin, topContentLimit)
        PnlLeft.Size = New Size(leftWidth, sectionHeight)

        PnlRight.Location = New Point(PnlLeft.Right + columnGap, topContentLimit)
        PnlRight.Size = New Size(rightWidth, sectionHeight)

        ' The 1 px separator sits in the middle of the 36 px column gap and runs from the header
        ' line at y 46 down to bottomLimit.
        PnlSeparator.Location = New Point(PnlLeft.Right + CInt(columnGap / 2), 46)
        PnlSeparator.Size = New Size(1, bottomLimit - 46)

        ' Widening the cards also moves their count and arrow labels to the new right edge; see
        ' ResizeActionCard.
        ResizeActionCard(CardPrimary, PnlLeft.Width)
        ResizeActionCard(CardSecondary, PnlLeft.Width)
        ResizeActionCard(CardTertiary, PnlLeft.Width)
        ResizeActionCard(CardWorkersComp, PnlLeft.Width)
        ResizeActionCard(CardPatients, PnlLeft.Width)
        PnlLeftBreak.Size = New Size(PnlLeft.Width, 1)

        ResizeActionCard(CardRejections, PnlRight.Width)
        ResizeActionCard(CardUnbilled, PnlRight.Width)
        ResizeActionCard(CardPaymentsToPost, PnlRight.Width)
        PnlRightBreak.Size = New Size(PnlRight.Width, 1)
        LbQuickTitle.Size = New Size(PnlRight.Width, 18)

        ' The two tile columns share the right panel's width with a 12 px gap. Example: a right
        ' width of 340 gives tiles 164 wide at x 0 and x 176. Tile tops stay at 244 and 322, below
        ' the "MONTH TO DATE" label at 218.
        Dim tileGap As Integer = 12
        Dim tileWidth As Integer = CInt((PnlRight.Width - tileGap) / 2)
        ResizeMetricTile(CardChargesMetric, 0, 244, tileWidth)
        ResizeMetricTile(CardPaymentsMetric, tileWidth + tileGap, 244, tileWidth)
        ResizeMetricTile(CardAdjustmentsMetric, 0, 322, tileWidth)
        ResizeMetricTile(CardOutstanding, tileWidth + tileGap, 322, tileWidth)

        ' The footer is docked at bottomLimit. The Close button is right-aligned and the version
        ' label is placed 150 px to its left, so both follow the window width.
        PnlFooter.Location = New Point(0, bottomLimit)
        PnlFooter.Size = New Size(PnlShell.Width, footerHeight)
        LbFooterLeft.Location = New Point(outerMargin, 22)
        LbFooterLeft.Size = New Size(230, 20)
        ChIsDashboard.Location = New Point(320, 21)
        BtClose.Size = New Size(90, 28)
        BtClose.Location = New Point(PnlFooter.Width - outerMargin - BtClose.Width, 16)
        LbFooterRight.Location = New Point(BtClose.Left - 150, 22)
        LbFooterRight.Size = New Size(130, 20)
    End Sub

    ''' <summary>
    ''' Finds the card's labels by content. The "&gt;" arrow is pinned 26 px from the right. A label
    ''' whose text is numeric once commas are removed is treated as the count, placed 86 px from the
    ''' right and 56 px wide. Every other label is widened to the card width minus 120. The count
    ''' label must therefore hold plain digits, as SetCardState writes them, or it would be laid out
    ''' as a title.
    ''' </summary>
    Private Sub ResizeActionCard(card As Panel, width As Integer)
        If card Is Nothing Then Exit Sub
        card.Width = width

        For Each ctrl As Control In card.Controls
            If TypeOf ctrl Is Label Then
                Dim lb As Label = DirectCast(ctrl, Label)
                If lb.Text = ">" Then
                    lb.Location = New Point(card.Width - 26, lb.Top)
                    lb.Size = New Size(14, lb.Height)
                ElseIf lb.Text.Trim.Length > 0 AndAlso IsNumeric(lb.Text.Replace(",", "")) Then
                    lb.Location = New Point(card.Width - 86, lb.Top)
                    lb.Size = New Size(56, lb.Height)
                Else
                    lb.Size = New Size(card.Width - 120, lb.Height)
                End If
            End If
        Next
        ' Forces a repaint so ActionCard_Paint draws the border at the new size.
        card.Invalidate()
    End Sub

    ''' <summary>
    ''' Tiles keep a fixed height of 66. Each child is made 20 px narrower than the tile, which
    ''' gives the 10 px margins on both sides that the labels' X of 10 expects.
    ''' </summary>
    Private Sub ResizeMetricTile(card As Panel, left As Integer, top As Integer, width As Integer)
        If card Is Nothing Then Exit Sub
        card.Location = New Point(left, top)
        card.Size = New Size(width, 66)
        For Each ctrl As Control In card.Controls
            ctrl.Width = card.Width - 20
        Next
        card.Invalidate()
    End Sub

    ''' <summary>
    ''' The border color reflects the card's route. A route with work gets a blue tint, or green for
    ''' Workers Comp. An empty route gets a very light grey. A route without work keeps cBorder.
    ''' RouteHasWork runs on each paint, and for the Rejections card that means a call to
    ''' ClaimResponseImporter.GetOpenRejectedSummary.
    ''' </summary>
    Private Sub ActionCard_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        Dim card As Panel = DirectCast(sender, Panel)
        Dim route As String = ""
        If card.Tag IsNot Nothing Then route = card.Tag.ToString.Trim

        Dim borderColor As Color = cBorder
        If route.Length > 0 AndAlso RouteHasWork(route) Then
            borderColor = If(route = ROUTE_WORKERS_COMP, Color.FromArgb(151, 220, 175), Color.FromArgb(173, 195, 226))
        ElseIf route.Length = 0 Then
            borderColor = Color.FromArgb(231, 235, 241)
        End If

        ' Drawing to Width−1 and Height−1 keeps the right and bottom edges inside the client area,
        ' where a one-pixel pen would otherwise be clipped.
        Using pen As New Pen(borderColor)
            e.Graphics.DrawRectangle(pen, 0, 0, card.Width - 1, card.Height - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Fires for the card and for each child label. GetActionCard resolves either to the card
    ''' panel, and only cards whose route currently has work get the hover background.
    ''' </summary>
    Private Sub DashboardCard_MouseEnter(sender As Object, e As EventArgs)
        Dim card As Panel = GetActionCard(sender)
        If card Is Nothing OrElse card.Tag Is Nothing Then Exit Sub

        Dim route As String = card.Tag.ToString.Trim
        If route.Length > 0 AndAlso RouteHasWork(route) Then
            card.BackColor = If(route = ROUTE_WORKERS_COMP, cGreenHover, cHover)
        End If
    End Sub

    ''' <summary>
    ''' Moving the pointer from the card onto one of its own labels raises MouseLeave on the card.
    ''' The position check keeps the hover color until the cursor is really outside the card, and
    ''' RefreshCardState then restores the background through SetCardState.
    ''' </summary>
    Private Sub DashboardCard_MouseLeave(sender As Object, e As EventArgs)
        Dim card As Panel = GetActionCard(sender)
        If card Is Nothing Then Exit Sub

        If Not card.ClientRectangle.Contains(card.PointToClient(Cursor.Position)) Then
            RefreshCardState(card)
        End If
    End Sub

    ''' <summary>
    ''' Walks up the parent chain from the sender to the first Panel whose Tag is not Nothing, which
    ''' is the card for any child label. An empty-string Tag still counts, so the Payments to post
    ''' card is found but then treated as having no route. Untagged tiles resolve past PnlRight and
    ''' the shell to Nothing.
    ''' </summary>
    Private Function GetActionCard(sender As Object) As Panel
        Dim ctrl As Control = TryCast(sender, Control)
        While ctrl IsNot Nothing
            If TypeOf ctrl Is Panel AndAlso ctrl.Tag IsNot Nothing Then
                Return DirectCast(ctrl, Panel)
            End If
            ctrl = ctrl.Parent
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the header, footer and checkbox, then updates the trial banner and the onboarding
    ''' card. In setup mode it stops there without touching any claim data. Otherwise it paints the
    ''' shell, loads claims through a temporary FrRevenueCycle, derives the alert views, the queue
    ''' counts and the money tiles from its dv, and finally the follow-up banner, which totals the
    ''' views built just before it.
    ''' </summary>
    Private Sub FormNew()
        SuspendLayout()
        ' Uses the current culture's day and month names.
        LbToday.Text = "Today: " & Today.ToString("dddd, MMM dd, yyyy")
        LbHeaderRight.Text = "Last backup " & LoadLastBackupText() & "     Version " & Main.pcVersionShort & "." & Main.pcBuild.ToString
        LbFooterLeft.Text = "Logged in as " & Main.CurrentUserFirstName
        LbFooterRight.Text = "Version " & Main.pcVersionShort & "." & Main.pcBuild.ToString
        ChIsDashboard.Checked = Main.US.LsIsDashboard

        UpdateTrialCountdownBanner()
        UpdateOnboardingProgressCard()
        ' Each exit path calls ResumeLayout to match the SuspendLayout at the top, so the form's
        ' layout is never left suspended.
        If PnlOnboarding IsNot Nothing AndAlso PnlOnboarding.Visible Then
            ResumeLayout()
            lDashboardLoaded = True
            Exit Sub
        End If
        ResumeLayout()

        ' Paints the header and banners before the data load blocks the UI thread. Because
        ' DoEvents pumps queued messages, pending user input can also run handlers at this point.
        Refresh()
        Application.DoEvents()
        SuspendLayout()

        ' Used only as a data source. Learn(True) runs before its dv is read, and the Finally
        ' block disposes it whether or not the load succeeds.
        Dim CRCM As New FrRevenueCycle
        Try
            CRCM.LoadData()
            CRCM.Learn(True)
            LoadDataAlerts(CRCM.dv)
            LoadOtherQueueData(CRCM.dv)
            LoadQuickNumbers()
            UpdateFollowUpAlertBanner()
        Catch ex As Exception
            ' A failure partway through leaves whatever views and labels were already set, and the
            ' message tells the user the figures may be incomplete.
            MsgBox("The dashboard figures could not be loaded and may be incomplete." & vbCrLf & ex.Message)
        Finally
            CRCM.Dispose()
        End Try

        ResumeLayout()
        lDashboardLoaded = True
    End Sub

    ''' <summary>
    ''' Blank notice text hides the banner. Level 3 or above uses orange, level 2 amber, and
    ''' anything else blue. The layout is rerun because the banner's visibility changes where the
    ''' content below it starts.
    ''' </summary>
    Private Sub UpdateTrialCountdownBanner()
        If PnlTrialAlert Is Nothing OrElse LbTrialAlert Is Nothing Then Exit Sub

        Dim trialNoticeText As String = Main.GetTrialCountdownNoticeText
        PnlTrialAlert.Visible = trialNoticeText.Trim.Length > 0

        If PnlTrialAlert.Visible Then
            Dim trialNoticeLevel As Integer = Main.GetTrialCountdownNoticeLevel

            If trialNoticeLevel >= 3 Then
                PnlTrialAlert.BackColor = Color.FromArgb(255, 239, 230)
                LbTrialAlert.ForeColor = Color.FromArgb(156, 62, 20)
            ElseIf trialNoticeLevel = 2 Then
                PnlTrialAlert.BackColor = Color.FromArgb(255, 249, 225)
                LbTrialAlert.ForeColor = Color.FromArgb(114, 82, 20)
            Else
                PnlTrialAlert.BackColor = Color.FromArgb(236, 247, 255)
                LbTrialAlert.ForeColor = Color.FromArgb(18, 82, 125)
            End If

            LbTrialAlert.Text = trialNoticeText
        End If

        ' Runs even when the banner stays hidden, because a previous visible state may have pushed
        ' the columns down.
        LayoutDashboardContent()
    End Sub

    ''' <summary>
    ''' Recounts from the current claim views first, so the banner reflects the last FormNew load.
    ''' It is shown only when at least one claim needs attention, the process-wide snooze is off and
    ''' it has not been dismissed today.
    ''' </summary>
    Private Sub UpdateFollowUpAlertBanner()
        CalculateFollowUpAlertTotals()

        If PnlFollowUpAlert Is Nothing OrElse LbFollowUpAlert Is Nothing Then Exit Sub

        Dim dismissedToday As Boolean = FollowUpAlertDismissDate = Today
        Dim showFollowUpAlert As Boolean = nFollowUpAlertCount > 0 AndAlso Not IsFollowUpAlertSnoozed AndAlso Not dismissedToday
        PnlFollowUpAlert.Visible = showFollowUpAlert

        If showFollowUpAlert Then
            ' FormatCurrency with 0 decimals rounds the balance. Example: 3 claims totalling
            ' 1234.56 read "Action Center: 3 claims need attention • $1,235 at risk" in a US
            ' culture.
            LbFollowUpAlert.Text = "Action Center: " & nFollowUpAlertCount.ToString() &
                " claims need attention • " & FormatCurrency(nFollowUpAlertBalance, 0) & " at risk"
        End If

        LayoutDashboardContent()
    End Sub

    ''' <summary>
    ''' In operational mode this empties the onboarding panel and drops the progress bar reference.
    ''' In setup mode it loads readiness, records the first incomplete step for Continue Setup, and
    ''' rebuilds and shows the cards. The final layout call switches LayoutDashboardContent to the
    ''' matching branch.
    ''' </summary>
    Private Sub UpdateOnboardingProgressCard()
        If PnlOnboarding Is Nothing Then Exit Sub

        If GetDashboardMode() = DashboardMode.Operational Then
            PnlOnboarding.Visible = False
            ' With no children left, LayoutOnboardingHome exits at its guard until the panel is
            ' rebuilt.
            PnlOnboarding.Controls.Clear()
            PnlProgressBar = Nothing
            LayoutDashboardContent()
            Exit Sub
        End If

        ' Readiness is reloaded on each call. Activated reaches this method too, so changes made
        ' in other setup windows show up when the dashboard regains focus.
        Dim readiness As OnboardingReadinessStatus = OnboardingReadinessService.LoadCurrent()
        nOnboardingStartStep = OnboardingReadinessService.GetFirstIncompleteSetupStep(readiness)
        BuildOnboardingHome(readiness)
        PnlOnboarding.Visible = True
        LayoutDashboardContent()
    End Sub

    ''' <summary>
    ''' Replaces every child of the onboarding panel: the title, body, progress label, progress bar,
    ''' the two buttons and five section cards, in a fixed order. No positions are set here;
    ''' LayoutOnboardingHome places everything. The buttons' fields are bound by Handles clauses, so
    ''' assigning the new buttons reattaches their Click handlers.
    ''' </summary>
    Private Sub BuildOnboardingHome(readiness As OnboardingReadinessStatus)
        ' Disposing a control removes it from its parent's collection, so the loop counts down to
        ' avoid skipping entries.
        For ctrlIdx As Integer = PnlOnboarding.Controls.Count - 1 To 0 Step -1
            PnlOnboarding.Controls(ctrlIdx).Dispose()
        Next
        PnlOnboarding.Controls.Clear()
        PnlOnboarding.BorderStyle = BorderStyle.None
        PnlOnboarding.BackColor = Color.White

        LbOnboardingTitle = New Label With {
            .AutoSize = False,
            .Text = "Complete These Items to Print Your First Claim",
            .ForeColor = cText,
            .Font = New Font("Segoe UI", 18.0!, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlOnboarding.Controls.Add(LbOnboardingTitle)

        LbOnboardingBody = New Label With {
            .AutoSize = False,
            .Text = "You're " & readiness.Percent.ToString & "% complete. Finish the items below and you'll be ready to print claims.",
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 9.5, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlOnboarding.Controls.Add(LbOnboardingBody)

        LbOnboardingReady = New Label With {
            .AutoSize = False,
            .Text = "",
            .ForeColor = cText,
            .Font = New Font("Segoe UI", 9.25!, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        PnlOnboarding.Controls.Add(LbOnboardingReady)

        BtOnboardingDismiss = New Button With {
            .Text = "Remind Me Later",
            .UseVisualStyleBackColor = True
        }
        PnlOnboarding.Controls.Add(BtOnboardingDismiss)

        BtOnboardingContinue = New Button With {
            .Text = "Continue Setup",
            .BackColor = cTeal,
            .ForeColor = Color.White,
            .FlatStyle = FlatStyle.Flat
        }
        BtOnboardingContinue.FlatAppearance.BorderSize = 0
        PnlOnboarding.Controls.Add(BtOnboardingContinue)

        ' These flags only choose each section card's green or amber background. The Ready to Bill
        ' card uses readiness.IsPaperReady instead.
        Dim companyComplete As Boolean = readiness.HasCompanyName AndAlso readiness.HasCompanyAddress AndAlso readiness.HasCompanyPhone AndAlso readiness.HasCompanyEmail
        Dim facilityComplete As Boolean = readiness.HasFacility AndAlso readiness.HasPlaceOfService AndAlso readiness.HasFacilityPhone
        Dim providerComplete As Boolean = readiness.HasProvider AndAlso readiness.HasProviderNpi AndAlso readiness.HasTaxonomy
        Dim feesComplete As Boolean = readiness.HasProcedureCodes AndAlso readiness.HasFeeSchedule

        LbOnboardingReady.Text = "Setup Progress: " & readiness.Percent.ToString & "% Complete"

        ' The Tag holds the percent as text for DrawProgressBar to parse on each paint. The Name
        ' "ProgressBar" is distinct from the Name values LayoutOnboardingSection looks for.
        PnlProgressBar = New Panel With {
            .Name = "ProgressBar",
            .BackColor = Color.FromArgb(220, 234, 222),
            .BorderStyle = BorderStyle.None,
            .Height = 14,
            .Tag = readiness.Percent.ToString
        }
        AddHandler PnlProgressBar.Paint, AddressOf DrawProgressBar
        PnlOnboarding.Controls.Add(PnlProgressBar)

        ' Each status line begins with a check mark or a warning sign from OnboardingStatusText,
        ' and AddOnboardingSection colors the line from that first character.
        AddOnboardingSection("Company / Biller",
                             New String() {
                                 OnboardingStatusText(readiness.HasCompanyName, "Company name entered", "Company name missing"),
                                 OnboardingStatusText(readiness.HasCompanyAddress, "Billing office address entered", "Company / Biller missing required billing office details"),
                                 OnboardingStatusText(readiness.HasCompanyPhone, "Phone entered", "Phone missing"),
                                 OnboardingStatusText(readiness.HasCompanyEmail, "Email entered", "Email missing")
                             },
                             "Used on statements and billing records.",
                             "Open Company Setup",
                             ONBOARDING_ROUTE_COMPANY,
                             companyComplete,
                             False)

        AddOnboardingSection("Facility",
                             New String() {
                                 OnboardingStatusText(readiness.HasFacility, "Facility information complete", "Facility information missing"),
                                 OnboardingStatusText(readiness.HasPlaceOfService, "Place of Service set", "Place of Service missing"),
                                 OnboardingStatusText(readiness.HasFacilityPhone, "Facility phone added", "Facility phone missing")
                             },
                             "Used for claim service location.",
                             "Open Facility Setup",
                             ONBOARDING_ROUTE_FACILITY,
                             facilityComplete,
                             False)

        AddOnboardingSection("Provider",
                             New String() {
                                 OnboardingStatusText(readiness.HasProvider, "Billing provider added", "Billing provider missing"),
                                 OnboardingStatusText(readiness.HasProviderNpi, "Provider NPI added", "Provider NPI missing - required for claim printing"),
                                 OnboardingStatusText(readiness.HasTaxonomy, "Taxonomy added", "Taxonomy missing")
                             },
                             "Used in Box 33 and provider claim fields.",
                             "Open Provider Setup",
                             ONBOARDING_ROUTE_PROVIDER,
                             providerComplete,
                             False)

        AddOnboardingSection("Procedure Codes",
                             New String() {
                                 OnboardingStatusText(readiness.HasProcedureCodes, "Procedure codes imported", "Procedure codes not imported"),
                                 OnboardingStatusText(readiness.HasFeeSchedule, "Fee schedule configured", "Fee schedule missing - procedure charges may not fill automatically")
                             },
                             "Speeds up claim entry.",
                             "Open Procedure Codes",
                             ONBOARDING_ROUTE_PROC_CODES,
                             feesComplete,
                             False)

        ' The summary card is tagged with "|SUMMARY". LayoutOnboardingHome's StartsWith test still
        ' finds it under the FEES route and gives it the full-width bottom slot.
        AddOnboardingSection("Ready to Bill",
                             GetReadyToBillLines(readiness),
                             "Tracks minimum claim setup requirements.",
                             "Open Bulk Fees",
                             ONBOARDING_ROUTE_FEES,
                             readiness.IsPaperReady,
                             True)
    End Sub

    ''' <summary>
    ''' The header block (title, body, progress text and bar) is stacked at x 34, leaving 290 px at
    ''' the right for the two buttons. Four section cards fill a 2×2 grid below it and the fifth
    ''' spans the full width, 200 px tall. Example: a 900×700 panel gives contentWidth 832, cards
    ''' starting at y 140, 409 wide and 152 tall at x 34 and 457, with the summary card at y 472.
    ''' </summary>
    Private Sub LayoutOnboardingHome()
        If PnlOnboarding Is Nothing OrElse PnlOnboarding.Controls.Count = 0 Then Exit Sub

        Dim contentWidth As Integer = Math.Max(620, PnlOnboarding.Width - 68)
        LbOnboardingTitle.Location = New Point(34, 18)
        LbOnboardingTitle.Size = New Size(Math.Max(280, contentWidth - 290), 30)

        LbOnboardingBody.Location = New Point(34, LbOnboardingTitle.Bottom + 4)
        LbOnboardingBody.Size = New Size(Math.Max(420, contentWidth - 290), 20)

        LbOnboardingReady.Location = New Point(34, LbOnboardingBody.Bottom + 6)
        LbOnboardingReady.Size = New Size(Math.Max(280, contentWidth - 290), 22)
        ' BuildOnboardingHome creates this label at 9.25 pt, so the first layout after each
        ' rebuild swaps in a 9.5 pt bold font and disposes the old one.
        If LbOnboardingReady.Font.Size <> 9.5! OrElse Not LbOnboardingReady.Font.Bold Then
            Dim oldReadyFont As Font = LbOnboardingReady.Font
            LbOnboardingReady.Font = New Font("Segoe UI", 9.5, FontStyle.Bold)
            oldReadyFont.Dispose()
        End If
        LbOnboardingReady.ForeColor = Color.FromArgb(44, 56, 72)
        Dim readyBottom As Integer = LbOnboardingReady.Bottom

        If PnlProgressBar IsNot Nothing Then
            PnlProgressBar.Location = New Point(34, LbOnboardingReady.Bottom + 6)
            PnlProgressBar.Size = New Size(Math.Max(280, contentWidth - 290), 14)
            PnlProgressBar.Invalidate()
            readyBottom = PnlProgressBar.Bottom
        End If

        BtOnboardingContinue.Size = New Size(132, 32)
        BtOnboardingDismiss.Size = New Size(118, 30)
        BtOnboardingContinue.Location = New Point(PnlOnboarding.Width - 34 - BtOnboardingContinue.Width, 20)
        BtOnboardingDismiss.Location = New Point(BtOnboardingContinue.Left - BtOnboardingDismiss.Width - 10, 21)

        ' availableHeight reserves the 200 px summary card, two 14 px gaps and 16 px of bottom
        ' margin. Cards never drop below 152 px, even when the panel is short.
        Dim cardTop As Integer = readyBottom + 20
        Dim cardWidth As Integer = CInt((contentWidth - 14) / 2)
        Dim colLeft As Integer = 34
        Dim colRight As Integer = colLeft + cardWidth + 14
        Dim availableHeight As Integer = Math.Max(0, PnlOnboarding.Height - cardTop - 200 - 42 - 16)
        Dim cardHeight As Integer = Math.Max(152, availableHeight \ 2)
        ' Cards are collected in this route order rather than collection order, so the grid order
        ' is fixed here. Only the first panel matching each route is taken.
        Dim onboardingRoutes As String() = {ONBOARDING_ROUTE_COMPANY, ONBOARDING_ROUTE_FACILITY, ONBOARDING_ROUTE_PROVIDER, ONBOARDING_ROUTE_PROC_CODES, ONBOARDING_ROUTE_FEES}
        Dim sectionCards As List(Of Panel) = New List(Of Panel)()
        For Each onboardingRoute As String In onboardingRoutes
            Dim sectionMarker As String = "ONBOARDING_SECTION|" & onboardingRoute
            For Each ctrl As Control In PnlOnboarding.Controls
                If TypeOf ctrl Is Panel AndAlso ctrl.Tag IsNot Nothing Then
                    Dim tag As String = ctrl.Tag.ToString
                    If tag = sectionMarker OrElse tag.StartsWith(sectionMarker & "|") Then
                        sectionCards.Add(CType(ctrl, Panel))
                        Exit For
                    End If
                End If
            Next
        Next

        ' Places up to four grid cards. If fewer were found the loop is shorter, and with none the
        ' range 0 to −1 runs no iterations.
        For idx As Integer = 0 To Math.Min(3, sectionCards.Count - 1)
            Dim col As Integer = If(idx Mod 2 = 0, colLeft, colRight)
            Dim row As Integer = idx \ 2
            Dim cardY As Integer = cardTop + row * (cardHeight + 14)
            sectionCards(idx).Location = New Point(col, cardY)
            sectionCards(idx).Size = New Size(cardWidth, cardHeight)
            LayoutOnboardingSection(sectionCards(idx))
        Next

        ' The fifth card, the summary, goes below the two grid rows at the full content width.
        If sectionCards.Count >= 5 Then
            Dim cardY As Integer = cardTop + 2 * (cardHeight + 14)
            sectionCards(4).Location = New Point(colLeft, cardY)
            sectionCards(4).Size = New Size(contentWidth, 200)
            LayoutOnboardingSection(sectionCards(4))
        End If
    End Sub

    ''' <summary>
    ''' Matches children by Name. The title goes at the top, the "Why" text is hidden, and the
    ''' action button is pinned to the bottom-right corner. Status lines then stack 18 px apart from
    ''' y 38. Example: on a 152 px card the button sits at y 114, and four status lines span y 38 to
    ''' 110.
    ''' </summary>
    Private Sub LayoutOnboardingSection(card As Panel)
        ' 28 is the button height and 10 the bottom margin.
        Dim labelBottom As Integer = card.Height - 28 - 10

        For Each ctrl As Control In card.Controls
            Select Case ctrl.Name
                Case "Title"
                    ctrl.Location = New Point(16, 12)
                    ctrl.Size = New Size(card.Width - 32, 20)
                Case "Why"
                    ctrl.Visible = False
                Case "Action"
                    ctrl.Location = New Point(card.Width - 155 - 16, labelBottom)
                    ctrl.Size = New Size(155, 28)
            End Select
        Next

        ' The loop limit of the child count is only an upper bound. The Name lookup ends the loop
        ' at the first missing index.
        Dim statusY As Integer = 38

        ' Status labels must be numbered from Status_0 with no gaps. The first missing number ends
        ' the loop.
        For idx As Integer = 0 To card.Controls.Count - 1
            Dim statusLabel As Control = Nothing

            For Each ctrl As Control In card.Controls
                If String.Equals(ctrl.Name, "Status_" & idx.ToString, StringComparison.Ordinal) Then
                    statusLabel = ctrl
                    Exit For
                End If
            Next

            If statusLabel Is Nothing Then Exit For
            statusLabel.Location = New Point(16, statusY)
            statusLabel.Size = New Size(card.Width - 32, 18)
            statusLabel.Visible = True
            statusY += 18
        Next
    End Sub

    ''' <summary>
    ''' The card background is green when complete and amber otherwise, with stronger shades for the
    ''' summary card. The card's Tag carries the section marker, while each child carries the bare
    ''' route. Status labels are named Status_0, Status_1 and so on in array order, matching what
    ''' LayoutOnboardingSection expects.
    ''' </summary>
    Private Sub AddOnboardingSection(title As String, statusLines As String(), whyText As String, buttonText As String, route As String, isComplete As Boolean, isSummary As Boolean)
        Dim card As Panel
        card = New Panel With {
            .BackColor = If(isSummary,
                            If(isComplete, Color.FromArgb(227, 248, 235), Color.FromArgb(255, 246, 224)),
                            If(isComplete, Color.FromArgb(241, 250, 245), Color.FromArgb(255, 251, 238))),
            .BorderStyle = BorderStyle.FixedSingle,
            .Tag = "ONBOARDING_SECTION|" & route & If(isSummary, "|SUMMARY", "")
        }
        AddHandler card.Click, AddressOf OnboardingSectionButton_Click

        Dim lbTitle As Label = New Label With {
            .Name = "Title",
            .AutoSize = False,
            .Text = title,
            .ForeColor = cText,
            .Font = New Font("Segoe UI", 11.0, FontStyle.Bold)
        }
        lbTitle.Tag = route
        AddHandler lbTitle.Click, AddressOf OnboardingSectionButton_Click
        card.Controls.Add(lbTitle)

        For i As Integer = 0 To statusLines.Length - 1
            Dim line As String = statusLines(i)
            ' These character codes are the check mark and warning sign that OnboardingStatusText
            ' puts first. A line starting with the warning sign is drawn bold red, one with the
            ' check mark green, and anything else muted.
            Dim isOk As Boolean = line.Length > 0 AndAlso line(0) = ChrW(&H2713)
            Dim isWarn As Boolean = line.Length > 0 AndAlso line(0) = ChrW(&H26A0)
            Dim lbStatus As Label = New Label With {
                .Name = "Status_" & i.ToString,
                .AutoSize = False,
                .Text = line,
                .ForeColor = If(isOk, cGreen, If(isWarn, Color.FromArgb(192, 40, 40), cMuted)),
                .Font = New Font("Segoe UI", 8.75, If(isWarn, FontStyle.Bold, FontStyle.Regular))
            }
            lbStatus.Tag = route
            AddHandler lbStatus.Click, AddressOf OnboardingSectionButton_Click
            card.Controls.Add(lbStatus)
        Next

        Dim lbWhy As Label = New Label With {
            .Name = "Why",
            .AutoSize = False,
            .Text = whyText,
            .ForeColor = cMuted,
            .Font = New Font("Segoe UI", 8.0, FontStyle.Regular)
        }
        lbWhy.Tag = route
        AddHandler lbWhy.Click, AddressOf OnboardingSectionButton_Click
        card.Controls.Add(lbWhy)

        Dim btAction As Button = New Button With {
            .Name = "Action",
            .Text = buttonText,
            .Tag = route,
            .UseVisualStyleBackColor = True
        }
        AddHandler btAction.Click, AddressOf OnboardingSectionButton_Click
        card.Controls.Add(btAction)

        PnlOnboarding.Controls.Add(card)
    End Sub

    ''' <summary>
    ''' The check mark or warning sign plus two spaces becomes the first character that
    ''' AddOnboardingSection uses to pick each line's color.
    ''' </summary>
    Private Function OnboardingStatusText(isComplete As Boolean, completeText As String, nextText As String) As String
        If isComplete Then Return "✓  " & completeText
        Return "⚠  " & nextText
    End Function

    ''' <summary>
    ''' A paper-ready status returns two check lines. Otherwise the result starts with a "Not ready"
    ''' warning and then adds one short warning per missing item in a fixed order. Example: missing
    ''' only the NPI and the fee schedule gives three lines.
    ''' </summary>
    Private Function GetReadyToBillLines(readiness As OnboardingReadinessStatus) As String()
        If readiness IsNot Nothing AndAlso readiness.IsPaperReady Then
            Return New String() {
                OnboardingStatusText(True, "Ready to print paper claims", ""),
                OnboardingStatusText(True, "Minimum setup complete", "")
            }
        End If

        Dim msgs As Generic.List(Of String) = New Generic.List(Of String)
        msgs.Add(OnboardingStatusText(False, "", "Not ready to print paper claims"))

        ' A Nothing readiness yields only the "Not ready" header line.
        If readiness Is Nothing Then Return msgs.ToArray

        If Not readiness.HasCompanyName Then msgs.Add("⚠  Company name")
        If Not readiness.HasCompanyAddress Then msgs.Add("⚠  Billing office address")
        If Not readiness.HasCompanyPhone Then msgs.Add("⚠  Company / Biller phone")
        If Not readiness.HasCompanyEmail Then msgs.Add("⚠  Company / Biller email")
        If Not readiness.HasFacility Then msgs.Add("⚠  Facility information")
        If Not readiness.HasPlaceOfService Then msgs.Add("⚠  Place of Service")
        If Not readiness.HasFacilityPhone Then msgs.Add("⚠  Facility phone")
        If Not readiness.HasProvider Then msgs.Add("⚠  Billing provider")
        If Not readiness.HasProviderNpi Then msgs.Add("⚠  Provider NPI")
        If Not readiness.HasTaxonomy Then msgs.Add("⚠  Taxonomy")
        If Not readiness.HasProcedureCodes Then msgs.Add("⚠  Procedure codes")
        If Not readiness.HasFeeSchedule Then msgs.Add("⚠  Fee schedule")

        Return msgs.ToArray
    End Function

    Private Function OnboardingLine(isComplete As Boolean, completeText As String, nextText As String) As String
        If isComplete Then Return "Done  " & completeText
        Return "To do  " & nextText
    End Function

    Private Function GetOnboardingResumeStep(
                                            hasFacility As Boolean,
                                            hasProvider As Boolean,
                                            hasProviderNpi As Boolean,
                                            hasPlaceOfService As Boolean,
                                            hasProcedureCodes As Boolean,
                                            hasFacilityPhone As Boolean,
                                            hasTaxonomy As Boolean,
                                            hasCompanyContact As Boolean) As Integer
        If Not hasCompanyContact Then Return 0
        If Not hasFacility Then Return 1
        If Not hasProvider OrElse Not hasProviderNpi Then Return 2
        If Not hasProcedureCodes Then Return 3
        If Not hasPlaceOfService OrElse Not hasFacilityPhone Then Return 1
        If Not hasTaxonomy Then Return 2
        Return 0
    End Function

    ''' <summary>
    ''' Counts each claim once across the five follow-up views and sums their balances. A claim ID
    ''' found in both the primary and Workers Comp views is counted a single time. The unbilled
    ''' queue is not included.
    ''' </summary>
    Private Sub CalculateFollowUpAlertTotals()
        Dim claimIds As HashSet(Of Integer) = New HashSet(Of Integer)

        nFollowUpAlertCount = 0
        nFollowUpAlertBalance = 0.0

        AddFollowUpAlertViewTotals(dvPriClaims, claimIds)
        AddFollowUpAlertViewTotals(dvSecClaims, claimIds)
        AddFollowUpAlertViewTotals(dvTerClaims, claimIds)
        AddFollowUpAlertViewTotals(dvWorkersCompClaims, claimIds)
        AddFollowUpAlertViewTotals(dvPatClaims, claimIds)
    End Sub

    ''' <summary>
    ''' Rows whose ID is missing, null, non-numeric or not positive cannot be deduplicated, so each
    ''' one is counted. Example: ID 17 with balance 100 in both the primary and Workers Comp views
    ''' adds 1 to the count and 100 to the balance.
    ''' </summary>
    Private Sub AddFollowUpAlertViewTotals(dvClaims As DataView, claimIds As HashSet(Of Integer))
        If dvClaims Is Nothing Then Exit Sub

        For Each rowView As DataRowView In dvClaims
            If rowView Is Nothing OrElse rowView.Row Is Nothing OrElse rowView.Row.Table Is Nothing Then Continue For

            Dim claimId As Integer = 0
            If rowView.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(rowView("ID")) Then
                Integer.TryParse(rowView("ID").ToString, claimId)
            End If

            If claimId > 0 AndAlso claimIds.Contains(claimId) Then Continue For
            If claimId > 0 Then claimIds.Add(claimId)

            nFollowUpAlertCount += 1

            ' A missing or null BALANCE still counts the claim but adds nothing to the at-risk
            ' amount.
            If rowView.Row.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(rowView("BALANCE")) Then
                nFollowUpAlertBalance += CDec(rowView("BALANCE"))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any query failure or blank value shows "Not recorded" in the header instead of an error.
    ''' </summary>
    Private Function LoadLastBackupText() As String
        Try
            Dim lastBackup As String = Main.DM.GetDataFieldString("SELECT IFNULL(LASTBACKUP,'') FROM SYSINFO LIMIT 1").Trim
            If lastBackup.Length > 0 Then Return lastBackup
        Catch
        End Try

        Return "Not recorded"
    End Function

    Private Sub LoadOtherQueueData(dv As DataView)
        ' SUBSTRING in a DataColumn expression is 1-based, so this keeps rows whose OWNER begins
        ' with those 8 characters. The DataTable's CaseSensitive setting decides whether letter
        ' case must match.
        dvUnbilledClaims = CopyFilteredView(dv, " SUBSTRING(OWNER,1,8) = 'UnBilled' ")
        ' Workers Comp rows are chosen by insurance IDs rather than by a filter string; see
        ' BuildWorkersCompClaims.
        dvWorkersCompClaims = BuildWorkersCompClaims(dv)

        SetCardState(CardWorkersComp, LbWorkersCompCount, GetCount(dvWorkersCompClaims), cGreen)
        SetCardState(CardUnbilled, LbUnbilledCount, GetCount(dvUnbilledClaims), cDanger)

        Dim rejectedCount As Integer = 0
        Dim rejectedAmount As Decimal = 0.0
        ' The rejection count comes from ClaimResponseImporter rather than from dv. RouteHasWork
        ' and RefreshCardState ask it again each time instead of caching it.
        ClaimResponseImporter.GetOpenRejectedSummary(rejectedCount, rejectedAmount)
        SetCardState(CardRejections, LbRejectionsCount, rejectedCount, cDanger)
        ApplyRejectionsZeroStateVisibility(rejectedCount)
        SetCardState(CardPaymentsToPost, LbPaymentsToPostCount, 0, cDanger)
    End Sub

    ''' <summary>
    ''' Month-to-date figures run from the 1st of the current month through today. The outstanding
    ''' total is every nonzero claim balance with no date limit, so it can include credit balances.
    ''' </summary>
    Private Sub LoadQuickNumbers()
        Dim totals As DashBoardData = LoadData(Today)
        nOutstandingBalance = Main.DM.GetDataSum("SELECT IFNULL(SUM(BALANCE),0) FROM CLAIMS WHERE BALANCE <> 0")

        LbChargesValue.Text = FormatCurrency(totals.Charges, 0)
        LbPaymentsValue.Text = FormatCurrency(totals.Payments, 0)
        LbAdjustmentsValue.Text = FormatCurrency(totals.Adjustments, 0)
        LbOutstandingValue.Text = FormatCurrency(nOutstandingBalance, 0)
        SetMetricState(CardOutstanding, LbOutstandingValue, nOutstandingBalance)
    End Sub

    ''' <summary>
    ''' Clones the source schema and imports each row whose insurance columns point at a Workers
    ''' Comp detail ID. With no such IDs the result is an empty view with the same columns. A
    ''' missing source gives an empty view with no columns.
    ''' </summary>
    Private Function BuildWorkersCompClaims(source As DataView) As DataView
        If source Is Nothing OrElse source.Table Is Nothing Then Return New DataTable().DefaultView

        Dim wcIds As HashSet(Of Integer) = LoadWorkersCompInsuranceDetailIds()
        Dim result As DataTable = source.Table.Clone

        If wcIds.Count = 0 Then Return result.DefaultView

        For Each rowView As DataRowView In source
            If RowHasWorkersCompInsurance(rowView, wcIds) Then
                result.ImportRow(rowView.Row)
            End If
        Next

        Return result.DefaultView
    End Function

    ''' <summary>
    ''' Collects the insurance detail IDs whose parent insurance has the Workers Comp type ID. A
    ''' null IFNULL result of 0 matches only when that type ID is 0.
    ''' </summary>
    Private Function LoadWorkersCompInsuranceDetailIds() As HashSet(Of Integer)
        Dim result As HashSet(Of Integer) = New HashSet(Of Integer)()
        Dim dv As DataView = Main.DM.GetData("SELECT IDET.ID FROM INSURDETAILS IDET INNER JOIN INSUR I ON I.ID = IDET.IDINSUR WHERE IFNULL(I.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString)

        If dv Is Nothing Then Return result

        For Each tmpview As DataRowView In dv
            If Not IsDBNull(tmpview("ID")) Then result.Add(CInt(tmpview("ID")))
        Next

        Return result
    End Function

    ''' <summary>
    ''' A claim qualifies when any of its four insurance detail columns holds a Workers Comp ID.
    ''' </summary>
    Private Function RowHasWorkersCompInsurance(row As DataRowView, wcIds As HashSet(Of Integer)) As Boolean
        Return RowColumnInSet(row, "IDINSURDET", wcIds) OrElse
               RowColumnInSet(row, "IDINSURPRI", wcIds) OrElse
               RowColumnInSet(row, "IDINSURSEC", wcIds) OrElse
               RowColumnInSet(row, "IDINSURTER", wcIds)
    End Function

    ''' <summary>
    ''' A missing column, a null value or text that does not parse as an Integer all return False
    ''' rather than throwing.
    ''' </summary>
    Private Function RowColumnInSet(row As DataRowView, columnName As String, ids As HashSet(Of Integer)) As Boolean
        If row Is Nothing OrElse row.Row Is Nothing OrElse row.Row.Table Is Nothing Then Return False
        If Not row.Row.Table.Columns.Contains(columnName) Then Return False
        If IsDBNull(row(columnName)) Then Return False

        Dim idValue As Integer = 0
        If Integer.TryParse(row(columnName).ToString, idValue) Then
            Return ids.Contains(idValue)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Temporarily applies the filter to the shared source view, copies the matching rows into a
    ''' new table, and restores the caller's filter in Finally, even when the filter expression
    ''' throws. Because the result is a separate table, later filters on the source do not change
    ''' the counts shown on the cards.
    ''' </summary>
    Private Function CopyFilteredView(source As DataView, filter As String) As DataView
        If source Is Nothing OrElse source.Table Is Nothing Then Return New DataTable().DefaultView

        Dim oldFilter As String = source.RowFilter
        Try
            source.RowFilter = filter
            Return source.ToTable.Copy.DefaultView
        Finally
            source.RowFilter = oldFilter
        End Try
    End Function

    ''' <summary>
    ''' Nothing counts as 0, so cards and RouteHasWork work before any data has been loaded.
    ''' </summary>
    Private Function GetCount(dv As DataView) As Integer
        If dv Is Nothing Then Return 0
        Return dv.Count
    End Function

    ''' <summary>
    ''' A positive count makes the card active: accent count color, hand cursor, and a light green
    ''' background when the accent is cGreen. A zero or negative count greys the whole card out. The
    ''' repaint lets ActionCard_Paint refresh the border, which depends on RouteHasWork.
    ''' </summary>
    Private Sub SetCardState(card As Panel, countLabel As Label, count As Integer, accent As Color)
        If card Is Nothing OrElse countLabel Is Nothing Then Exit Sub

        countLabel.Text = count.ToString
        If count > 0 Then
            card.BackColor = If(accent = cGreen, Color.FromArgb(239, 251, 244), cPanel)
            countLabel.ForeColor = accent
            card.Cursor = Cursors.Hand
            SetCardCursor(card, Cursors.Hand)
            SetChildColors(card, cText, cMuted, accent)
        Else
            card.BackColor = Color.FromArgb(248, 249, 251)
            countLabel.ForeColor = cInactive
            card.Cursor = Cursors.Default
            SetCardCursor(card, Cursors.Default)
            SetChildColors(card, cInactive, cInactive, cInactive)
        End If
        card.Invalidate()
    End Sub

    ''' <summary>
    ''' Any nonzero value, positive or negative, gives the tile the red alert style and a hand
    ''' cursor. Only the value label changes color.
    ''' </summary>
    Private Sub SetMetricState(card As Panel, valueLabel As Label, value As Decimal)
        If card Is Nothing OrElse valueLabel Is Nothing Then Exit Sub

        If value <> 0 Then
            card.BackColor = Color.FromArgb(255, 245, 245)
            valueLabel.ForeColor = cDanger
            card.Cursor = Cursors.Hand
            SetCardCursor(card, Cursors.Hand)
        Else
            card.BackColor = Color.FromArgb(248, 249, 251)
            valueLabel.ForeColor = cInactive
            card.Cursor = Cursors.Default
            SetCardCursor(card, Cursors.Default)
        End If
        card.Invalidate()
    End Sub

    ''' <summary>
    ''' The cursor is applied to the card and its direct children so the hand shows over the labels
    ''' too.
    ''' </summary>
    Private Sub SetCardCursor(card As Panel, cursor As Cursor)
        card.Cursor = cursor
        For Each ctrl As Control In card.Controls
            ctrl.Cursor = cursor
        Next
    End Sub

    ''' <summary>
    ''' Hides the Rejections card only when the count is 0 or less and the user has disabled
    ''' zero-state alerts; a positive count always shows it. When hidden, Unbilled and Payments to
    ''' post move up 50 px and the break line goes from 202 to 152. The title and tiles below keep
    ''' their fixed tops.
    ''' </summary>
    Private Sub ApplyRejectionsZeroStateVisibility(rejectedCount As Integer)
        If CardRejections Is Nothing OrElse CardUnbilled Is Nothing OrElse CardPaymentsToPost Is Nothing Then Exit Sub

        Dim hideRejectionsZeroState As Boolean = rejectedCount <= 0 AndAlso IsRejectionsZeroStateAlertsDisabled()
        CardRejections.Visible = Not hideRejectionsZeroState

        If MiDisableRejectionsZeroStateAlerts IsNot Nothing Then
            ' The hide option is offered only while there are no open rejections.
            MiDisableRejectionsZeroStateAlerts.Enabled = rejectedCount <= 0
        End If

        If hideRejectionsZeroState Then
            CardUnbilled.Top = 42
            CardPaymentsToPost.Top = 92
            If PnlRightBreak IsNot Nothing Then PnlRightBreak.Top = 152
        Else
            CardRejections.Top = 42
            CardUnbilled.Top = 92
            CardPaymentsToPost.Top = 142
            If PnlRightBreak IsNot Nothing Then PnlRightBreak.Top = 202
        End If
    End Sub

    ''' <summary>
    ''' Defaults to "False" when the setting has never been saved.
    ''' </summary>
    Private Function IsRejectionsZeroStateAlertsDisabled() As Boolean
        Return String.Equals(GetSetting(DASHBOARD_SETTINGS_APP, DASHBOARD_SETTINGS_SECTION, DISABLE_REJECTIONS_ZERO_STATE_ALERTS, "False"), "True", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Recomputes one card's state from the cached views after a hover ends. Rejections queries
    ''' ClaimResponseImporter again and may hide or move cards through
    ''' ApplyRejectionsZeroStateVisibility.
    ''' </summary>
    Private Sub RefreshCardState(card As Panel)
        If card Is CardPrimary Then
            SetCardState(CardPrimary, LbPrimaryCount, GetCount(dvPriClaims), cDanger)
        ElseIf card Is CardSecondary Then
            SetCardState(CardSecondary, LbSecondaryCount, GetCount(dvSecClaims), cDanger)
        ElseIf card Is CardTertiary Then
            SetCardState(CardTertiary, LbTertiaryCount, GetCount(dvTerClaims), cDanger)
        ElseIf card Is CardWorkersComp Then
            SetCardState(CardWorkersComp, LbWorkersCompCount, GetCount(dvWorkersCompClaims), cGreen)
        ElseIf card Is CardPatients Then
            SetCardState(CardPatients, LbPatientsCount, GetCount(dvPatClaims), cDanger)
        ElseIf card Is CardUnbilled Then
            SetCardState(CardUnbilled, LbUnbilledCount, GetCount(dvUnbilledClaims), cDanger)
        ElseIf card Is CardRejections Then
            ' The count is fetched fresh here instead of reusing the value from the last FormNew
            ' load.
            Dim rejectedCount As Integer = 0
            Dim rejectedAmount As Decimal = 0.0
            ClaimResponseImporter.GetOpenRejectedSummary(rejectedCount, rejectedAmount)
            SetCardState(CardRejections, LbRejectionsCount, rejectedCount, cDanger)
            ApplyRejectionsZeroStateVisibility(rejectedCount)
        ElseIf card Is CardPaymentsToPost Then
            SetCardState(CardPaymentsToPost, LbPaymentsToPostCount, 0, cDanger)
        ElseIf card Is CardOutstanding Then
            SetMetricState(CardOutstanding, LbOutstandingValue, nOutstandingBalance)
        End If
    End Sub

    ''' <summary>
    ''' Recolors labels by inference rather than by reference. The "&gt;" arrow and subtitles get
    ''' subColor. A numeric label at 10 pt or larger is the count. A label at X 16 above Y 20 is the
    ''' title. This relies on AddActionCard's positions (title at Y 9 or 13, subtitle at 36) and
    ''' count fonts of 10 or 18 pt.
    ''' </summary>
    Private Sub SetChildColors(card As Panel, titleColor As Color, subColor As Color, countColor As Color)
        For Each ctrl As Control In card.Controls
            If TypeOf ctrl Is Label Then
                Dim lb As Label = DirectCast(ctrl, Label)
                If lb.Text = ">" Then
                    lb.ForeColor = subColor
                ElseIf lb.Font.Size >= 10 AndAlso IsNumeric(lb.Text.Replace(",", "")) Then
                    lb.ForeColor = countColor
                ElseIf lb.Location.X = 16 AndAlso lb.Location.Y < 20 Then
                    lb.ForeColor = titleColor
                Else
                    lb.ForeColor = subColor
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits the learned claim view into four follow-up queues by BILLTO code. A row qualifies
    ''' when its days since last billing exceed a positive alert threshold and it is not ignored.
    ''' Example: with ALERTDAYS 30, a value of 31 days qualifies, 30 does not, and ALERTDAYS 0 never
    ''' qualifies.
    ''' </summary>
    Private Sub LoadDataAlerts(dv As DataView)
        If dv Is Nothing Then Exit Sub

        dvPriClaims = CopyFilteredView(dv, " (BILLTO = 0) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) ")
        dvSecClaims = CopyFilteredView(dv, " (BILLTO = 1) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) ")
        dvTerClaims = CopyFilteredView(dv, " (BILLTO = 2) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) ")
        dvPatClaims = CopyFilteredView(dv, " (BILLTO = 4) AND (DAYSSINCELASTBILLED > ALERTDAYS) AND (ALERTDAYS > 0 ) AND (ISIGNORE = 0) ")

        SetCardState(CardPrimary, LbPrimaryCount, GetCount(dvPriClaims), cDanger)
        SetCardState(CardSecondary, LbSecondaryCount, GetCount(dvSecClaims), cDanger)
        SetCardState(CardTertiary, LbTertiaryCount, GetCount(dvTerClaims), cDanger)
        SetCardState(CardPatients, LbPatientsCount, GetCount(dvPatClaims), cDanger)
    End Sub

    ''' <summary>
    ''' Builds month-to-date totals from the 1st of d's month through d. Charges are summed by
    ''' filing date. Payments and adjustments come from PAYNADJ rows on claims that have a rendering
    ''' provider, sorted by PNBTYPE and then by payer level in PNBTYPE2.
    ''' </summary>
    Private Function LoadData(d As Date) As DashBoardData
        Dim StartDate As Date = New Date(d.Year, d.Month, 1)
        Dim EndDate As Date = d.Date
        Dim TotalChargs As Decimal = Main.DM.GetDataSum("select ifnull(sum(CLAIMS.TOTALCHARG),0) from CLAIMS where CLAIMS.FILEDATE >= " & Main.DtoC(StartDate) & " and CLAIMS.FILEDATE <= " & Main.DtoC(EndDate))
        Dim I As Integer
        Dim DataView As DataView = Main.DM.GetData("select AMOUNT,PNBTYPE,PAYNADJ.IDPATIENT,PNBTYPE2,PNBDATE,IDCOPAY from PAYNADJ,CLAIMS where PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDRENDPROV>0 and PAYNADJ.PNBDATE >= " & Main.DtoC(StartDate) & " and PAYNADJ.PNBDATE <= " & Main.DtoC(EndDate) & " order by PAYNADJ.IDPATIENT")
        Dim dRow As DataRowView
        Dim TotalInsPayments As Decimal = 0.0
        Dim TotalPrimInsPayments As Decimal = 0.0
        Dim TotalSecInsPayments As Decimal = 0.0
        Dim TotalTerInsPayments As Decimal = 0.0
        Dim TotalIndepInsPayments As Decimal = 0.0
        Dim TotalPatPayments As Decimal = 0.0
        Dim TotalAdjustmets As Decimal = 0.0
        Dim TotalCopaysVisits As Decimal = 0.0
        Dim TotalCopays As Decimal = 0.0
        Dim TotalPatResPayments As Decimal = 0.0
        Dim TotalAllCopays As Decimal = 0.0
        Dim TotalRefund As Decimal = 0.0
        Dim TotalDedBilled As Decimal = 0.0
        Dim TotalLawyerPayments As Decimal = 0.0

        ' Each row is assigned by its PNBTYPE. Payments, reassignments and deductible payments are
        ' split further by payer level. The billed, document, responsibility, interest and
        ' filing-fee types add nothing.
        For I = 0 To DataView.Count - 1
            dRow = DataView(I)
            Select Case CInt(dRow("PNBTYPE"))
                Case CN_PAYMENT_1
                    TotalInsPayments = TotalInsPayments + CDec(dRow("AMOUNT"))

                    Select Case CInt(dRow("PNBTYPE2"))
                        Case CN_PRIMARY_1
                            TotalPrimInsPayments = TotalPrimInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_SECONDARY_2
                            TotalSecInsPayments = TotalSecInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_TERTIARY_6
                            TotalTerInsPayments = TotalTerInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_INDEPENDENT_7
                            TotalIndepInsPayments = TotalIndepInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_PATIENT_3
                            ' Patient-level payments linked to a copay (IDCOPAY > 0) go to the
                            ' copay totals instead of patient payments.
                            If CInt(dRow("IDCOPAY")) > 0 Then
                                TotalAllCopays = TotalAllCopays + CDec(dRow("AMOUNT"))
                                TotalCopaysVisits = TotalCopaysVisits + CDec(dRow("AMOUNT"))
                            Else
                                TotalPatPayments = TotalPatPayments + CDec(dRow("AMOUNT"))
                            End If
                        Case CN_LAWYER_4
                            TotalPatPayments = TotalPatPayments + CDec(dRow("AMOUNT"))
                    End Select

                Case CN_BILLED_2

                Case CN_ADJUSTMENTS_3
                    TotalAdjustmets = TotalAdjustmets + CDec(dRow("AMOUNT"))

                Case CN_REFUND_4
                    TotalRefund = TotalRefund - CDec(dRow("AMOUNT"))

                Case CN_COPAY_5
                    If CInt(dRow("IDCOPAY")) > 0 Then
                        TotalAllCopays = TotalAllCopays + CDec(dRow("AMOUNT"))
                        TotalLawyerPayments = TotalLawyerPayments + CDec(dRow("AMOUNT"))
                    Else
                        TotalCopays = TotalCopays + CDec(dRow("AMOUNT"))
                    End If

                Case CN_DEDUCTIBLE_BILLED_6
                    TotalDedBilled = TotalDedBilled + CDec(dRow("AMOUNT"))

                Case CN_DOCUMENT_7

                Case CN_REASSIGN_8
                    TotalInsPayments = TotalInsPayments + CDec(dRow("AMOUNT"))

                    Select Case CInt(dRow("PNBTYPE2"))
                        Case CN_PRIMARY_1
                            TotalPrimInsPayments = TotalPrimInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_SECONDARY_2
                            TotalSecInsPayments = TotalSecInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_TERTIARY_6
                            TotalTerInsPayments = TotalTerInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_INDEPENDENT_7
                            TotalIndepInsPayments = TotalIndepInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_PATIENT_3
                            TotalPatPayments = TotalPatPayments + CDec(dRow("AMOUNT"))
                        Case CN_LAWYER_4
                            TotalPatPayments = TotalPatPayments + CDec(dRow("AMOUNT"))
                    End Select

                Case CN_DEDUCTIBLE_PAYMENT_9
                    TotalInsPayments = TotalInsPayments + CDec(dRow("AMOUNT"))

                    Select Case CInt(dRow("PNBTYPE2"))
                        Case CN_PRIMARY_1
                            TotalPrimInsPayments = TotalPrimInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_SECONDARY_2
                            TotalSecInsPayments = TotalSecInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_TERTIARY_6
                            TotalTerInsPayments = TotalTerInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_INDEPENDENT_7
                            TotalIndepInsPayments = TotalIndepInsPayments + CDec(dRow("AMOUNT"))
                        Case CN_PATIENT_3
                            TotalPatPayments = TotalPatPayments + CDec(dRow("AMOUNT"))
                        Case CN_LAWYER_4
                            TotalPatPayments = TotalPatPayments + CDec(dRow("AMOUNT"))
                    End Select

                Case CN_PAT_RESPONSIBILITY_10

                Case CN_INTEREST_RATE_11

                Case CN_FILING_FEE_12

                Case Else
                    mse("Er509")
            End Select
        Next

        ' The table is cleared and the view disposed before the variable is reused for the copay
        ' query.
        DataView.Table.Clear()
        DataView.Dispose()
        DataView = Nothing

        DataView = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where COPAY.DATE >= " & Main.DtoC(StartDate) & " and COPAY.DATE <= " & Main.DtoC(EndDate) & " and COPAY.BALANCE<>0 and PATIENT2.IDPHYSPROV>0 and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
        For I = 0 To DataView.Table.Rows.Count - 1
            TotalInsPayments = TotalInsPayments + CDec(DataView(I)("AMOUNT"))
        Next i
        DataView.Table.Clear()
        DataView.Dispose()
        DataView = Nothing

        ' Visits are counted by the DOS calendar month and year of d, not by the date range used
        ' above.
        Dim visits As Integer = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS where CLAIMS.IDRENDPROV>0 and month(CLAIMS.DOS)=" & d.Month.ToString & " and year(CLAIMS.DOS)=" & d.Year.ToString)
        TotalPatResPayments = 0
        ' Payments is the sum of the payer-level subtotals plus non-linked copays and deductibles
        ' billed. Example: primary 500, secondary 200, patient 50 and copays 30 give 780.
        TotalInsPayments = TotalPrimInsPayments + TotalSecInsPayments + TotalTerInsPayments + TotalIndepInsPayments + TotalPatPayments + TotalCopays + TotalDedBilled + TotalPatResPayments
        Dim grandtotals As Decimal = TotalPrimInsPayments + TotalSecInsPayments + TotalTerInsPayments + TotalIndepInsPayments + TotalPatPayments + TotalCopays + TotalDedBilled + TotalPatResPayments - TotalRefund
        Return New DashBoardData With {.Payments = TotalInsPayments, .GrandTotals = grandtotals, .Adjustments = TotalAdjustmets, .Charges = TotalChargs, .Visits = visits}
    End Function

    ''' <summary>
    ''' Child labels carry the same Tag as their card, so the sender's own Tag gives the route
    ''' without walking up to the panel. Cards with no route, or with nothing to work, ignore the
    ''' click.
    ''' </summary>
    Private Sub DashboardCard_Click(sender As Object, e As EventArgs)
        Dim ctrl As Control = DirectCast(sender, Control)
        If ctrl.Tag Is Nothing Then Exit Sub

        Dim route As String = ctrl.Tag.ToString.Trim
        If route.Length = 0 Then Exit Sub
        If Not RouteHasWork(route) Then Exit Sub

        OpenRcmRoute(route)
    End Sub

    ''' <summary>
    ''' Opens the first follow-up queue that has claims, in the order primary, secondary, tertiary,
    ''' Workers Comp, patients. With none it does nothing.
    ''' </summary>
    Private Sub BtAlertOpenRcm_Click(sender As Object, e As EventArgs) Handles BtAlertOpenRcm.Click
        Dim route As String = GetHighestPriorityRcmRoute()
        If route.Trim.Length = 0 Then Exit Sub
        OpenRcmRoute(route)
    End Sub

    ''' <summary>
    ''' The Shared flag keeps the banner hidden for the rest of the process, including on dashboards
    ''' opened later.
    ''' </summary>
    Private Sub BtAlertSnooze_Click(sender As Object, e As EventArgs) Handles BtAlertSnooze.Click
        IsFollowUpAlertSnoozed = True
        UpdateFollowUpAlertBanner()
    End Sub

    ''' <summary>
    ''' Compared with Today in UpdateFollowUpAlertBanner, so the banner comes back on the next
    ''' calendar day.
    ''' </summary>
    Private Sub BtAlertDismiss_Click(sender As Object, e As EventArgs) Handles BtAlertDismiss.Click
        FollowUpAlertDismissDate = Today
        UpdateFollowUpAlertBanner()
    End Sub

    ''' <summary>
    ''' Opens the wizard modally at the first incomplete step, then reloads the whole form. If setup
    ''' is now complete, FormNew switches to the operational dashboard and loads claim data.
    ''' </summary>
    Private Sub BtOnboardingContinue_Click(sender As Object, e As EventArgs) Handles BtOnboardingContinue.Click
        Using w As FrOnboarding = New FrOnboarding(nOnboardingStartStep)
            w.ShowDialog(Me)
        End Using
        FormNew()
    End Sub

    ''' <summary>
    ''' The flag is set before the call, so the hint is not retried even if it throws. Any exception
    ''' from it is discarded.
    ''' </summary>
    Private Sub ShowOnboardingDismissReminder()
        If lOnboardingReminderShown Then Exit Sub

        lOnboardingReminderShown = True
        Try
            Main.ShowSetupAssistantHint()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Draws the bar from the percent stored in its Tag. Unparseable text counts as 0 and values
    ''' are clamped to 0–100. Example: 65% on a 400 px bar fills 260 px.
    ''' </summary>
    Private Sub DrawProgressBar(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        Dim bar As Panel = TryCast(sender, Panel)
        If bar Is Nothing Then Exit Sub

        Dim pct As Integer = 0
        If bar.Tag IsNot Nothing Then Integer.TryParse(bar.Tag.ToString, pct)
        pct = Math.Max(0, Math.Min(100, pct))

        Dim fillWidth As Integer = CInt(pct / 100.0 * bar.Width)

        Using bk As New SolidBrush(Color.FromArgb(220, 234, 222))
            e.Graphics.FillRectangle(bk, 0, 0, bar.Width, bar.Height)
        End Using

        If fillWidth > 0 Then
            Using fg As New SolidBrush(Color.FromArgb(34, 160, 90))
                e.Graphics.FillRectangle(fg, 0, 0, fillWidth, bar.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which also asks for the reminder; lOnboardingReminderShown makes
    ''' the second request a no-op.
    ''' </summary>
    Private Sub BtOnboardingDismiss_Click(sender As Object, e As EventArgs) Handles BtOnboardingDismiss.Click
        ShowOnboardingDismissReminder()
        Close()
    End Sub

    ''' <summary>
    ''' Accepts either a section marker such as "ONBOARDING_SECTION|FEES|SUMMARY", from a click on
    ''' the card itself, or a bare route from a child control. Both reduce to the route, and an
    ''' unknown route does nothing.
    ''' </summary>
    Private Sub OnboardingSectionButton_Click(sender As Object, e As EventArgs)
        Dim ctrl As Control = TryCast(sender, Control)
        If ctrl Is Nothing OrElse ctrl.Tag Is Nothing Then Exit Sub

        Dim route As String = ctrl.Tag.ToString
        ' The second segment of the marker is the route; any "|SUMMARY" suffix is dropped.
        If route.StartsWith("ONBOARDING_SECTION|") Then
            Dim markerParts() As String = route.Split("|"c)
            If markerParts.Length >= 2 Then route = markerParts(1)
        End If

        Select Case route
            Case ONBOARDING_ROUTE_COMPANY
                Main.RF.Run(New FrSysInfoEdit(False))
            Case ONBOARDING_ROUTE_FACILITY
                Main.RF.Run(New FrFacility)
            Case ONBOARDING_ROUTE_PROVIDER
                Main.RF.Run(New FrProviders)
            Case ONBOARDING_ROUTE_PROC_CODES
                Main.RF.Run(New FrProcCode)
            Case ONBOARDING_ROUTE_FEES
                Main.RF.Run(New FrProcCodeBulkFees)
        End Select
    End Sub


    Private Sub ShowOnboardingWizardStep(stepIndex As Integer)
        Using w As New FrOnboarding(stepIndex)
            w.ShowDialog(Me)
        End Using
        FormNew()
    End Sub

    ''' <summary>
    ''' Rechecks the live count before saving, so the setting is stored only if there are still no
    ''' open rejections.
    ''' </summary>
    Private Sub MiDisableRejectionsZeroStateAlerts_Click(sender As Object, e As EventArgs) Handles MiDisableRejectionsZeroStateAlerts.Click
        Dim rejectedCount As Integer = 0
        Dim rejectedAmount As Decimal = 0.0
        ClaimResponseImporter.GetOpenRejectedSummary(rejectedCount, rejectedAmount)

        If rejectedCount <= 0 Then
            SaveSetting(DASHBOARD_SETTINGS_APP, DASHBOARD_SETTINGS_SECTION, DISABLE_REJECTIONS_ZERO_STATE_ALERTS, "True")
            ApplyRejectionsZeroStateVisibility(rejectedCount)
        End If
    End Sub

    ''' <summary>
    ''' Feeds the banner's Open Action Center button. Unbilled and rejections are not part of this
    ''' priority order.
    ''' </summary>
    Private Function GetHighestPriorityRcmRoute() As String
        If GetCount(dvPriClaims) > 0 Then Return ROUTE_PRIMARY
        If GetCount(dvSecClaims) > 0 Then Return ROUTE_SECONDARY
        If GetCount(dvTerClaims) > 0 Then Return ROUTE_TERTIARY
        If GetCount(dvWorkersCompClaims) > 0 Then Return ROUTE_WORKERS_COMP
        If GetCount(dvPatClaims) > 0 Then Return ROUTE_PATIENTS
        Return ""
    End Function

    ''' <summary>
    ''' Decides whether a card is active, clickable and highlighted. Most routes use the cached
    ''' views. Rejections queries the importer on each call. Outstanding checks for a nonzero
    ''' balance. An empty or unknown route has no work.
    ''' </summary>
    Private Function RouteHasWork(route As String) As Boolean
        Select Case route
            Case ROUTE_PRIMARY
                Return GetCount(dvPriClaims) > 0
            Case ROUTE_SECONDARY
                Return GetCount(dvSecClaims) > 0
            Case ROUTE_TERTIARY
                Return GetCount(dvTerClaims) > 0
            Case ROUTE_WORKERS_COMP
                Return GetCount(dvWorkersCompClaims) > 0
            Case ROUTE_PATIENTS
                Return GetCount(dvPatClaims) > 0
            Case ROUTE_UNBILLED
                Return GetCount(dvUnbilledClaims) > 0
            Case ROUTE_REJECTIONS
                Dim rejectedCount As Integer = 0
                Dim rejectedAmount As Decimal = 0.0
                ClaimResponseImporter.GetOpenRejectedSummary(rejectedCount, rejectedAmount)
                Return rejectedCount > 0
            Case ROUTE_OUTSTANDING
                Return nOutstandingBalance <> 0
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Checks license and rights first. Rejections opens the form with the "DENIALS" argument. For
    ''' the follow-up and unbilled routes a LearnComplete handler is attached so the new form
    ''' selects the matching queue once its data is learned. The Outstanding route opens the form
    ''' with no handler.
    ''' </summary>
    Private Sub OpenRcmRoute(route As String)
        If Not CanOpenRCM() Then Exit Sub

        If route = ROUTE_REJECTIONS Then
            oFrRCM = New FrRevenueCycle("DENIALS")
        Else
            oFrRCM = New FrRevenueCycle()
        End If
        Select Case route
            Case ROUTE_PRIMARY
                AddHandler oFrRCM.LearnComplete, AddressOf LoadPriAlerts
            Case ROUTE_SECONDARY
                AddHandler oFrRCM.LearnComplete, AddressOf LoadSecAlerts
            Case ROUTE_TERTIARY
                AddHandler oFrRCM.LearnComplete, AddressOf LoadTerAlerts
            Case ROUTE_PATIENTS
                AddHandler oFrRCM.LearnComplete, AddressOf LoadPatAlerts
            Case ROUTE_WORKERS_COMP
                AddHandler oFrRCM.LearnComplete, AddressOf LoadWorkersCompClaims
            Case ROUTE_UNBILLED
                AddHandler oFrRCM.LearnComplete, AddressOf LoadUnbilledClaims
        End Select
        Main.RF.Run(oFrRCM)
        oFrRCM.Focus()
    End Sub

    ''' <summary>
    ''' The license flag is checked before the user right, so an unlicensed user gets the upgrade
    ''' message even if the right would be denied.
    ''' </summary>
    Private Function CanOpenRCM() As Boolean
        If Not Main.LC_RCM Then
            MsgBox("Action Center is not included in your version, please call " & Main.C_MED & " to get your software updated")
            Return False
        End If
        If Not Main.SC.GetRight("ENRCM").CanAccess Then
            MsgBox("You don't have enough privilege to access Action Center")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each of these four handlers simulates a click on the Action Center control that filters to
    ''' the matching bill-to queue.
    ''' </summary>
    Private Sub LoadPriAlerts()
        oFrRCM.TxPriAlert.PerformClick()
    End Sub

    Private Sub LoadSecAlerts()
        oFrRCM.TxSecAlert.PerformClick()
    End Sub

    Private Sub LoadTerAlerts()
        oFrRCM.TxTerAlert.PerformClick()
    End Sub

    Private Sub LoadPatAlerts()
        oFrRCM.TxPatAlert.PerformClick()
    End Sub

    ''' <summary>
    ''' Binds the Action Center grid directly to the dashboard's own Workers Comp copy, because that
    ''' selection is built here from insurance IDs.
    ''' </summary>
    Private Sub LoadWorkersCompClaims()
        If dvWorkersCompClaims Is Nothing Then Exit Sub
        oFrRCM.GridClaims.DataSource = dvWorkersCompClaims
    End Sub

    ''' <summary>
    ''' Selects the unbilled owner only if the Action Center list offers that exact item.
    ''' </summary>
    Private Sub LoadUnbilledClaims()
        If oFrRCM.CmOwes.Items.Contains("UnBilled") Then
            oFrRCM.CmOwes.SelectedItem = "UnBilled"
        End If
    End Sub

    ''' <summary>
    ''' Bound to the checkbox's Click event. It saves the preference only for a logged-in user with
    ''' a positive ID, and also updates Main.US.LsIsDashboard so the running session sees the
    ''' change.
    ''' </summary>
    Private Sub ChIsDashboard_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsDashboard.Click
        If Main.IsUser And Main.IdUser > 0 Then
            Main.DM.Execute("UPDATE USERSET SET ISDASHBOARD = " & IIf(ChIsDashboard.Checked = True, "1", "0").ToString & " WHERE IDUSER = " & Main.IdUser.ToString)
            Main.US.LsIsDashboard = ChIsDashboard.Checked
        End If
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub FrDashBoard_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        Main.RF.Close(Me)
    End Sub

    ''' <summary>
    ''' Only a user-initiated close while setup mode is showing triggers the reminder, and at most
    ''' once per form instance.
    ''' </summary>
    Private Sub FrDashBoard_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing AndAlso PnlOnboarding IsNot Nothing AndAlso PnlOnboarding.Visible Then
            ShowOnboardingDismissReminder()
        End If
    End Sub

    ''' <summary>
    ''' Lets the form finish painting before FormNew starts its blocking load.
    ''' </summary>
    Private Sub FrDashBoard_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Application.DoEvents()
        FormNew()
    End Sub

    Private Sub FrDashBoard_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Refresh the onboarding progress card if setup state may have changed in another window.
        ' Only act once the full load has run (lDashboardLoaded = True).
        If lDashboardLoaded Then
            Dim wasSetupMode As Boolean = PnlOnboarding IsNot Nothing AndAlso PnlOnboarding.Visible
            UpdateOnboardingProgressCard()
            ' If setup mode has just ended, for example because setup was finished in another
            ' window, the claim data has never been loaded for this view, so a full FormNew is
            ' needed. Other transitions are already handled by UpdateOnboardingProgressCard.
            If wasSetupMode AndAlso Not PnlOnboarding.Visible Then FormNew()
        End If
    End Sub

End Class
