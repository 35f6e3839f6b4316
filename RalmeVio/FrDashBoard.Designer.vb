Partial Class FrDashBoard
    Inherits bsFormRf

    Private Sub InitializeComponent()
        SuspendLayout()
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New System.Drawing.Size(1020, 760)
        MinimumSize = New System.Drawing.Size(840, 720)
        ControlBox = True
        Dock = DockStyle.None
        Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        FormBorderStyle = FormBorderStyle.Sizable
        MaximizeBox = True
        MinimizeBox = True
        Name = "FrDashBoard"
        Text = "Dashboard"
        WindowState = FormWindowState.Normal
        BuildLayout()
        ResumeLayout(False)
    End Sub

    Private PnlShell As Panel
    Private PnlLeft As Panel
    Private PnlRight As Panel
    Private PnlFooter As Panel
    Private PnlTopLine As Panel
    Private PnlTrialAlert As Panel
    Private PnlFollowUpAlert As Panel
    Private PnlOnboarding As Panel
    Private PnlProgressBar As Panel
    Private PnlSeparator As Panel
    Private PnlLeftBreak As Panel
    Private PnlRightBreak As Panel
    Private LbToday As Label
    Private LbHeaderRight As Label
    Private LbTrialAlert As Label
    Private LbFollowUpAlert As Label
    Private WithEvents BtAlertOpenRcm As Button
    Private WithEvents BtAlertSnooze As Button
    Private WithEvents BtAlertDismiss As Button
    Private LbOnboardingTitle As Label
    Private LbOnboardingBody As Label
    Private LbOnboardingReady As Label
    Private LbOnboardingRecommended As Label
    Private LbFooterLeft As Label
    Private LbFooterRight As Label
    Private LbQuickTitle As Label
    Private WithEvents BtOnboardingContinue As Button
    Private WithEvents BtOnboardingDismiss As Button
    Private CmRejectionsAlerts As ContextMenuStrip
    Private WithEvents MiDisableRejectionsZeroStateAlerts As ToolStripMenuItem
    Private WithEvents ChIsDashboard As BsCheckBox
    Private WithEvents BtClose As Button

    Private CardPrimary As Panel
    Private CardSecondary As Panel
    Private CardTertiary As Panel
    Private CardWorkersComp As Panel
    Private CardPatients As Panel
    Private CardRejections As Panel
    Private CardUnbilled As Panel
    Private CardPaymentsToPost As Panel
    Private CardChargesMetric As Panel
    Private CardPaymentsMetric As Panel
    Private CardAdjustmentsMetric As Panel
    Private CardOutstanding As Panel

    Private LbPrimaryCount As Label
    Private LbSecondaryCount As Label
    Private LbTertiaryCount As Label
    Private LbWorkersCompCount As Label
    Private LbPatientsCount As Label
    Private LbRejectionsCount As Label
    Private LbUnbilledCount As Label
    Private LbPaymentsToPostCount As Label
    Private LbChargesValue As Label
    Private LbPaymentsValue As Label
    Private LbAdjustmentsValue As Label
    Private LbOutstandingValue As Label

End Class
