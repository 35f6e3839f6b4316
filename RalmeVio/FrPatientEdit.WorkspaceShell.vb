' Sets up the patient edit form at startup and builds a workspace shell in code on top of the
' designer layout. The shell has a header with summary cards, a workflow strip, a left navigation
' column and a bottom action bar, and the designer tab headers are collapsed. FormNew suspends
' layout and calls ConfigureWorkspaceShell before the field rules, lookup reloads, grid columns
' and LoadData. It sets IsLoaded only after loading, then calls RePos, SetControls and
' RefreshWorkspaceShell. ConfigureWorkspaceShell fills shared lists of panels, labels and buttons,
' and other members reach those items by their position in the lists. ConfigureWorkspaceFlatButton
' restyles a control through reflection, matching properties by name.
Imports System.Reflection

Partial Public Class FrPatientEdit
    Inherits RalmeVio.bsFormRf
    Private Sub FormNew()
        ' Main.WaitShow is paired with Main.WaitDelete on both ways out of this method: the early
        ' IsNeedClose exit and the normal end.
        Me.Cursor = Cursors.WaitCursor
        Main.WaitShow()
        ' The HL7 button is only ever switched on here, so for other users its designer default
        ' stays in effect.
        If Main.IsDev Or Main.IsSupport Then
            BtHL7.Visible = True
        End If
        ' Unlike the HL7 button, the ICD9 converter's visibility is assigned directly from the
        ' license flag, so it can be turned off as well as on.
        BtICD9Converter.Visible = Main.LC_ICD9Converter

        ' Layout stays suspended while the shell adds many controls, so each addition does not
        ' trigger its own layout pass. Both exit paths call ResumeLayout(False).
        Me.SuspendLayout()
        ' The shell is built first, so the tab pages are already restructured and the new header
        ' handlers already attached when LoadData runs below.
        ConfigureWorkspaceShell()

        ' The mandatory flags are set only when patient checking is not disabled. Otherwise these
        ' fields keep whatever the designer gave them.
        If Main.SI.IsDisCheckPatient = False Then
            Me.TxPan.IsMandatory = True
            Me.TxLastName.IsMandatory = True
            Me.TxFirstName.IsMandatory = True
            Me.TxAddress1.IsMandatory = True
            Me.TxCity.IsMandatory = True
            Me.TxDOB.IsMandatory = True
            Me.TxZipCode.IsMandatory = True
            Me.CmState.IsMandatory = True
            Me.CmSex.IsMandatory = True
        End If

        ' These flags are set whatever the mandatory branch decided. TxSuffix is the only one set
        ' to False.
        Me.TxPan.IsGreenEmptyAlways = True
        Me.TxLastName.IsGreenEmptyAlways = True
        Me.TxSuffix.IsGreenEmptyAlways = False
        Me.TxFirstName.IsGreenEmptyAlways = True
        Me.TxAddress1.IsGreenEmptyAlways = True
        Me.TxCity.IsGreenEmptyAlways = True
        Me.TxDOB.IsGreenEmptyAlways = True
        Me.TxZipCode.IsGreenEmptyAlways = True
        Me.CmState.IsGreenEmptyAlways = True
        Me.CmSex.IsGreenEmptyAlways = True

        ' Personal name parts capitalize only the first letter. Address, city and guarantor name
        ' fields capitalize every word, except TxGrMidName, which uses first-letter mode like the
        ' patient's middle name.
        Me.TxLastName.IsCapitalizeFirstLetter = True
        Me.TxSuffix.IsCapitalizeFirstLetter = True
        Me.TxFirstName.IsCapitalizeFirstLetter = True
        Me.TxMiddleName.IsCapitalizeFirstLetter = True

        Me.TxAddress1.IsCapitalizeAllWords = True
        Me.TxAddress2.IsCapitalizeAllWords = True
        Me.TxCity.IsCapitalizeAllWords = True
        Me.TxConRel.IsCapitalizeAllWords = True
        Me.TxGrAddress1.IsCapitalizeAllWords = True
        Me.TxGrAddress2.IsCapitalizeAllWords = True
        Me.TxGrCity.IsCapitalizeAllWords = True
        Me.TxGrFirstName.IsCapitalizeAllWords = True
        Me.TxGrLastName.IsCapitalizeAllWords = True
        Me.TxGrMidName.IsCapitalizeFirstLetter = True
        ' Every lookup combo is reloaded before LoadData runs, so its list is already filled when
        ' the patient's values are loaded into it.
        Me.CmbGrState.ReloadData()
        Me.CmEmpStatus.ReloadData()
        Me.CmMarital.ReloadData()
        Me.CmProvider.ReloadData()
        Me.CmProvRef.ReloadData()
        Me.CmState.ReloadData()
        Me.CmPatGroup.ReloadData()
        Me.CmPatientPayGroups.ReloadData()
        Me.CmCurrentIllnessQualifier.ReloadData()
        ' These three options are assigned before the ReloadData call that follows, so that reload
        ' runs with them in place.
        Me.CmOtherProvider.AllowEmptyValue = True
        Me.CmOtherProvider.AllowAllProviders = True
        Me.CmOtherProvider.AllProvidersString = "All Other Providers"
        Me.CmOtherProvider.ReloadData()
        ' The prior-authorization combo is scoped to the patient, so IdPatient must already be set
        ' on the form before FormNew runs.
        Me.CmPriorAut.IdPatient = Me.IdPatient
        Me.CmPriorAut.ReLoadData()
        Me.CmCondition.ReloadData()
        Me.CmStates.ReloadData()

        ' All six diagnosis combos receive a reference to this form.
        Me.CmDiag1.SetMyParent(Me)
        Me.CmDiag2.SetMyParent(Me)
        Me.CmDiag3.SetMyParent(Me)
        Me.CmDiag4.SetMyParent(Me)
        Me.CmDiag5.SetMyParent(Me)
        Me.CmDiag6.SetMyParent(Me)

        ' This is computed from Today each time the form opens and is always one greater than the
        ' current year.
        Me.TxDOB.YearRollover = Today.Year + 1

        ' ConfigureWorkspaceShell has already removed TabPage7 when it was present, so by this
        ' point it is normally gone whatever the ambulance license says.
        If (Not Main.LC_Ambulance) Then
            Me.TabControl1.TabPages.Remove(Me.TabPage7)
        End If

        ' The changed flag is cleared after the setup work above and before LoadData, and change
        ' warnings are switched on.
        Me.IsDataChanged = False
        Me.WarnOnDataChanged = True
        GridInit_ClosedClaims()
        ' Each grid's MappingName must match the name of the table bound to it later. Columns are
        ' matched by field name, and a width of 0 keeps the ID column in the style without showing
        ' it.
        Me.GrInsurance.TableStyles.Item(0).MappingName = "INSURANCE"
        Me.GrInsurance.AddTextColumn("ID", "Id", 0)
        Me.GrInsurance.AddTextColumn("_LABEL", "Type", 60)
        Me.GrInsurance.AddTextColumn("_INSURANCE", "Insurance", 80)
        Me.GrInsurance.AddTextColumn("_NAME", "Name of Insured", 110)
        Me.GrInsurance.AddTextColumn("_COPAY", "Co-Pay", 80)
        Me.GrInsurance.AddTextColumn("_ACTIVE", "Active", 60)

        'shedule
        GridPatSchedules.TableStyles.Item(0).MappingName = "schedpat"
        GridPatSchedules.AddTextColumn("DATE", "Date", 60)
        GridPatSchedules.AddTextColumn("SCHEDULE_FROM", "From", 60)
        GridPatSchedules.AddTextColumn("SCHEDULE_TO", "To", 60)
        GridPatSchedules.AddTextColumn("PROVIDER_NAME", "Provider", 150)
        GridPatSchedules.AddTextColumn("NOTES", "Notes", 100)

        'DocsNEW
        GrDocs.TableStyles.Item(0).MappingName = "PATDOCS"
        ' The leading bool column works with IsUseSelectMode and IsUseShiftSelectMode to allow
        ' single and shift-range selection of documents.
        GrDocs.AddBoolColumn("_SELECT", "", 20, False)
        GrDocs.AddTextColumn("ID", "", 0)
        GrDocs.AddTextColumn("_DATE", "Created", 65)
        GrDocs.AddTextColumn("NAME", "Name", 80)
        GrDocs.AddTextColumn("SAVEDPATH", "Path", 10, 900)
        GrDocs.IsUseSelectMode = True
        GrDocs.IsUseShiftSelectMode = True

        ' The provider and referring edit buttons appear only for developers. Support users, who
        ' get the HL7 button, do not see these.
        If Main.IsDev Then
            BtProviderEdit.Visible = True
            BtReferringEdit.Visible = True
        End If

        ' LoadData can set IsNeedClose. Schedules are still loaded before that flag is checked, so
        ' they load even when the form is about to close.
        Me.LoadData()

        LoadPatScheduleData()
        ' On this early exit, IsLoaded is never set and none of RePos, SetControls or
        ' RefreshWorkspaceShell run.
        If Me.IsNeedClose Then
            Me.ResumeLayout(False)
            Main.WaitDelete()
            Exit Sub
        End If
        ' The open-record audit entry is written only for an existing patient. A new record, with
        ' IdPatient 0 or less, is not audited.
        If Me.IdPatient > 0 Then
            Main.DM.SaveAuditTrailData(DataManager.AuditTrailModule.PatientData,
                                       Me.IdPatient,
                                       #12/30/1899#,
                                       "",
                                       "Open Patient Record")
        End If
        ' IsLoaded is set before RePos, SetControls and RefreshWorkspaceShell, so those see the
        ' form as loaded. Header TextChanged events raised during LoadData happen while IsLoaded
        ' is still False.
        Me.IsLoaded = True
        RePos()
        Me.SetControls()
        RefreshWorkspaceShell()
        ' ResumeLayout(False) skips the pending pass, and the explicit PerformLayout then runs a
        ' single layout over everything built above.
        Me.ResumeLayout(False)
        Me.PerformLayout()
        Main.WaitDelete()
    End Sub

    Private Sub ConfigureWorkspaceShell()
        ' The flag is set only at the very end, after controls are added and handlers attached. A
        ' later call therefore returns here without adding duplicate panels or handlers.
        If Me.IsWorkspaceShellConfigured Then
            Exit Sub
        End If

        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        ' The 1260x760 client size sits above the 1180x700 minimum, so the user can shrink the
        ' form by only 80x60 before the minimum takes over.
        Me.MinimumSize = New Size(1180, 700)
        Me.ClientSize = New Size(1260, 760)
        Me.BackColor = Color.FromArgb(241, 244, 249)

        ' No bounds are given to the header panel or its summary cards here. Only the positions of
        ' the child labels are fixed.
        PnWorkspaceHeader = New Panel()
        PnWorkspaceHeader.BackColor = Color.White
        PnWorkspaceHeader.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(PnWorkspaceHeader)

        Dim lbAccountTitle As New Label()
        lbAccountTitle.AutoSize = True
        lbAccountTitle.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        lbAccountTitle.ForeColor = Color.FromArgb(117, 131, 156)
        lbAccountTitle.Text = "ACCOUNT #"
        lbAccountTitle.Location = New Point(20, 20)
        PnWorkspaceHeader.Controls.Add(lbAccountTitle)

        LbWorkspaceAccountValue = New Label()
        LbWorkspaceAccountValue.AutoSize = True
        LbWorkspaceAccountValue.Font = New Font("Segoe UI", 15.0!, FontStyle.Bold)
        LbWorkspaceAccountValue.ForeColor = Color.FromArgb(22, 31, 49)
        LbWorkspaceAccountValue.Location = New Point(18, 42)
        PnWorkspaceHeader.Controls.Add(LbWorkspaceAccountValue)

        ' The one-pixel-wide divider at x=110 separates the account block, which starts at x
        ' 18-20, from the patient name at x=135. Its reference is kept in PnAccountDivider.
        Dim pnAccountLine As New Panel()
        pnAccountLine.BackColor = Color.FromArgb(225, 232, 242)
        pnAccountLine.Location = New Point(110, 18)
        pnAccountLine.Size = New Size(1, 56)
        PnWorkspaceHeader.Controls.Add(pnAccountLine)
        PnAccountDivider = pnAccountLine

        LbWorkspacePatientName = New Label()
        LbWorkspacePatientName.AutoSize = True
        LbWorkspacePatientName.Font = New Font("Segoe UI", 18.0!, FontStyle.Bold)
        LbWorkspacePatientName.ForeColor = Color.FromArgb(22, 31, 49)
        LbWorkspacePatientName.Location = New Point(135, 20)
        PnWorkspaceHeader.Controls.Add(LbWorkspacePatientName)

        LbWorkspaceMeta = New Label()
        LbWorkspaceMeta.AutoSize = True
        LbWorkspaceMeta.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
        LbWorkspaceMeta.ForeColor = Color.FromArgb(106, 120, 145)
        LbWorkspaceMeta.Location = New Point(137, 57)
        PnWorkspaceHeader.Controls.Add(LbWorkspaceMeta)

        ' The separator dot gets no Location here, unlike the other header labels.
        LbWorkspaceMetaDot = New Label()
        LbWorkspaceMetaDot.AutoSize = True
        LbWorkspaceMetaDot.Font = New Font("Segoe UI", 11.0!, FontStyle.Regular)
        LbWorkspaceMetaDot.ForeColor = Color.FromArgb(106, 120, 145)
        LbWorkspaceMetaDot.Text = "·"
        PnWorkspaceHeader.Controls.Add(LbWorkspaceMetaDot)

        ' There are seven cards. Each card's panel and value label are appended to their lists in
        ' this order, so index 0 is PATIENT and index 6 is DEDUCTIBLES in both lists.
        Dim summaryTitles() As String = {"PATIENT", "INSURANCE", "PENDING", "CLAIMS", "CO-PAY", "CREDIT", "DEDUCTIBLES"}
        For Each itemTitle In summaryTitles
            Dim pnSummary As New Panel()
            pnSummary.BackColor = Color.FromArgb(248, 250, 253)
            pnSummary.BorderStyle = BorderStyle.FixedSingle

            Dim lbSummaryTitle As New Label()
            lbSummaryTitle.AutoSize = True
            lbSummaryTitle.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
            lbSummaryTitle.ForeColor = Color.FromArgb(124, 138, 163)
            lbSummaryTitle.Text = itemTitle
            lbSummaryTitle.Location = New Point(18, 12)
            pnSummary.Controls.Add(lbSummaryTitle)

            Dim lbSummaryValue As New Label()
            ' The value label has a fixed size of 84x22 with AutoEllipsis, so a long value is cut
            ' off with an ellipsis instead of widening the card.
            lbSummaryValue.AutoSize = False
            lbSummaryValue.AutoEllipsis = True
            lbSummaryValue.Font = New Font("Segoe UI", 15.0!, FontStyle.Bold)
            lbSummaryValue.ForeColor = Color.FromArgb(22, 31, 49)
            lbSummaryValue.Location = New Point(18, 32)
            lbSummaryValue.Size = New Size(84, 22)
            lbSummaryValue.TextAlign = ContentAlignment.MiddleLeft
            pnSummary.Controls.Add(lbSummaryValue)

            WorkspaceSummaryPanels.Add(pnSummary)
            WorkspaceSummaryValueLabels.Add(lbSummaryValue)
            PnWorkspaceHeader.Controls.Add(pnSummary)
        Next

        ' These existing designer controls are moved into the header and hidden. They stay on the
        ' form as objects but are no longer shown.
        For Each ctl As Control In New Control() {BtClaims, BtPaynAdj, BtCoPay, BtTransactions, PictureBox1}
            PnWorkspaceHeader.Controls.Add(ctl)
            ctl.BringToFront()
            ctl.Visible = False
        Next

        BtAddClaim.Visible = False
        BtUB04Claim.Visible = False
        BtWCClaim.Visible = False

        PnWorkspaceWorkflow = New Panel()
        PnWorkspaceWorkflow.BackColor = Color.White
        PnWorkspaceWorkflow.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(PnWorkspaceWorkflow)

        LbWorkspaceNextAction = New Label()
        LbWorkspaceNextAction.AutoSize = True
        LbWorkspaceNextAction.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        LbWorkspaceNextAction.ForeColor = Color.FromArgb(124, 138, 163)
        LbWorkspaceNextAction.Text = "NEXT ACTION"
        PnWorkspaceWorkflow.Controls.Add(LbWorkspaceNextAction)

        ' Step buttons are tagged "STEP:0" and "STEP:1", and claim-type buttons "CLAIM:" plus the
        ' type name. Both share WorkflowButton_Click, and WorkspaceWorkflowButtons holds the steps
        ' at indices 0-1 and the claim types at 2-4.
        Dim workflowTitles() As String = {"1  Demographics", "2  Insurance"}
        For indexStep = 0 To workflowTitles.Length - 1
            Dim btWorkflow As New Button()
            btWorkflow.FlatStyle = FlatStyle.Flat
            btWorkflow.FlatAppearance.BorderSize = 1
            btWorkflow.FlatAppearance.BorderColor = Color.FromArgb(206, 220, 240)
            btWorkflow.FlatAppearance.MouseOverBackColor = Color.FromArgb(244, 248, 255)
            btWorkflow.BackColor = Color.FromArgb(247, 249, 252)
            btWorkflow.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)
            btWorkflow.ForeColor = Color.FromArgb(63, 87, 129)
            btWorkflow.Text = workflowTitles(indexStep)
            btWorkflow.Tag = "STEP:" & indexStep.ToString()
            AddHandler btWorkflow.Click, AddressOf WorkflowButton_Click
            WorkspaceWorkflowButtons.Add(btWorkflow)
            PnWorkspaceWorkflow.Controls.Add(btWorkflow)
        Next

        For Each claimTypeName In New String() {WORKSPACE_CLAIMTYPE_1500, WORKSPACE_CLAIMTYPE_UB04, WORKSPACE_CLAIMTYPE_WC}
            ' The claim-type buttons get no Text here, only their tag.
            Dim btClaimType As New Button()
            btClaimType.FlatStyle = FlatStyle.Flat
            btClaimType.FlatAppearance.BorderSize = 1
            btClaimType.FlatAppearance.BorderColor = Color.FromArgb(206, 220, 240)
            btClaimType.FlatAppearance.MouseOverBackColor = Color.FromArgb(244, 248, 255)
            btClaimType.BackColor = Color.White
            btClaimType.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)
            btClaimType.ForeColor = Color.FromArgb(63, 87, 129)
            btClaimType.Tag = "CLAIM:" & claimTypeName
            AddHandler btClaimType.Click, AddressOf WorkflowButton_Click
            WorkspaceWorkflowButtons.Add(btClaimType)
            PnWorkspaceWorkflow.Controls.Add(btClaimType)
        Next

        PnWorkspaceNav = New Panel()
        PnWorkspaceNav.BackColor = Color.FromArgb(248, 250, 253)
        PnWorkspaceNav.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(PnWorkspaceNav)

        Dim lbPatientSetup As New Label()
        lbPatientSetup.AutoSize = True
        lbPatientSetup.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbPatientSetup.ForeColor = Color.FromArgb(124, 138, 163)
        lbPatientSetup.Text = "PATIENT SETUP"
        lbPatientSetup.Location = New Point(18, 18)
        PnWorkspaceNav.Controls.Add(lbPatientSetup)

        Dim pnNavDivider As New Panel()
        pnNavDivider.BackColor = Color.FromArgb(225, 232, 242)
        pnNavDivider.Location = New Point(18, 46)
        pnNavDivider.Size = New Size(146, 1)
        PnWorkspaceNav.Controls.Add(pnNavDivider)

        ' Each of the five navigation buttons uses its caption as its Tag, so
        ' WorkspaceNavButton_Click receives the same string the user sees.
        For Each workspaceNavTitle In New String() {"Demographic", "Insurance", "Defaults", "Files & Notes", "Closed Claims"}
            Dim btNav As New Button()
            btNav.FlatStyle = FlatStyle.Flat
            btNav.FlatAppearance.BorderSize = 0
            btNav.FlatAppearance.MouseOverBackColor = Color.FromArgb(240, 245, 252)
            btNav.BackColor = Color.FromArgb(248, 250, 253)
            btNav.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
            btNav.ForeColor = Color.FromArgb(63, 87, 129)
            btNav.TextAlign = ContentAlignment.MiddleLeft
            btNav.Padding = New System.Windows.Forms.Padding(22, 0, 0, 0)
            btNav.Text = workspaceNavTitle
            btNav.Tag = workspaceNavTitle
            AddHandler btNav.Click, AddressOf WorkspaceNavButton_Click
            WorkspaceNavButtons.Add(btNav)
            PnWorkspaceNav.Controls.Add(btNav)
        Next

        PnWorkspaceBottom = New Panel()
        PnWorkspaceBottom.BackColor = Color.White
        PnWorkspaceBottom.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(PnWorkspaceBottom)

        ' pnlTopActions is docked to the top at 40 pixels. pnlBottomCommit is docked to the bottom
        ' but has height 0 and is hidden, and both flow panels below go into pnlTopActions
        ' instead.
        pnlTopActions = New Panel()
        pnlTopActions.Dock = DockStyle.Top
        pnlTopActions.Height = 40
        pnlTopActions.Padding = New System.Windows.Forms.Padding(12, 6, 12, 4)
        PnWorkspaceBottom.Controls.Add(pnlTopActions)

        pnlBottomCommit = New Panel()
        pnlBottomCommit.Dock = DockStyle.Bottom
        pnlBottomCommit.Height = 0
        pnlBottomCommit.Visible = False
        PnWorkspaceBottom.Controls.Add(pnlBottomCommit)

        FlpTopActions = New FlowLayoutPanel()
        ' Tools flow from the left and the commit buttons from the right of the same strip. With
        ' GrowAndShrink and no wrapping, each flow panel's width follows its buttons.
        FlpTopActions.AutoSize = True
        FlpTopActions.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FlpTopActions.Dock = DockStyle.Left
        FlpTopActions.WrapContents = False
        FlpTopActions.Margin = New System.Windows.Forms.Padding(0)
        pnlTopActions.Controls.Add(FlpTopActions)

        FlpBottomCommit = New FlowLayoutPanel()
        FlpBottomCommit.AutoSize = True
        FlpBottomCommit.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FlpBottomCommit.Dock = DockStyle.Right
        FlpBottomCommit.WrapContents = False
        FlpBottomCommit.Margin = New System.Windows.Forms.Padding(0)
        pnlTopActions.Controls.Add(FlpBottomCommit)

        ' The designer's save, tasks, report and cancel buttons are moved into the bottom panel
        ' and then hidden below. The new buttons created after this take their place on screen.
        For Each ctl As Control In New Control() {BtSaveAdd, BtSave, BtToDoList, BtRptSuperBill, BtCancel}
            PnWorkspaceBottom.Controls.Add(ctl)
        Next

        PnWorkspaceHeader.Controls.Add(ChRetire)
        ChRetire.BringToFront()
        BtToDoList.Text = "Tasks"
        BtCancel.Text = "Close"
        BtSaveAdd.Visible = False
        BtSave.Visible = False
        BtCancel.Visible = False
        BtToDoList.Visible = False
        BtRptSuperBill.Visible = False

        ' Each row holds a caption and a tag. GetUpperBound(0) is 2, so the loop creates three
        ' buttons, and the SAVEADD, SAVE and CLOSE tags are what WorkspaceBottomActionButton_Click
        ' receives.
        Dim bottomActions(,) As String = {
            {"Save & Add", "SAVEADD"},
            {"Save", "SAVE"},
            {"Close", "CLOSE"}
        }
        For indexAction = 0 To bottomActions.GetUpperBound(0)
            Dim btAction As New System.Windows.Forms.Button()
            btAction.FlatStyle = FlatStyle.Flat
            btAction.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
            btAction.Text = bottomActions(indexAction, 0)
            btAction.Tag = bottomActions(indexAction, 1)
            btAction.TextImageRelation = TextImageRelation.ImageBeforeText
            btAction.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
            AddHandler btAction.Click, AddressOf WorkspaceBottomActionButton_Click
            WorkspaceBottomActionButtons.Add(btAction)
            FlpBottomCommit.Controls.Add(btAction)
        Next
        ' Styling goes by list position: 0 is Save & Add in green, 1 is Save in blue, and 2 is
        ' Close in white with a red border and red text. Reordering bottomActions would change
        ' which button gets which look.
        ConfigureWorkspaceFlatButton(WorkspaceBottomActionButtons(0), Color.FromArgb(34, 197, 94), Color.FromArgb(34, 197, 94), Color.White)
        ConfigureWorkspaceFlatButton(WorkspaceBottomActionButtons(1), Color.FromArgb(59, 130, 246), Color.FromArgb(59, 130, 246), Color.White)
        ConfigureWorkspaceFlatButton(WorkspaceBottomActionButtons(2), Color.White, Color.FromArgb(254, 202, 202), Color.FromArgb(239, 68, 68))

        ' Seven tool buttons are added in this order to FlpTopActions and to
        ' WorkspaceBottomToolButtons. The styling calls below depend on that order.
        Dim bottomToolTitles() As String = {"Open Claims", "Pay/Adj", "Transactions", "Credit", "Notes", "Super Bill", "Tasks"}
        For Each bottomToolTitle In bottomToolTitles
            Dim btTool As New System.Windows.Forms.Button()
            btTool.FlatStyle = FlatStyle.Flat
            btTool.FlatAppearance.BorderSize = 1
            btTool.FlatAppearance.BorderColor = Color.FromArgb(206, 220, 240)
            btTool.FlatAppearance.MouseOverBackColor = Color.FromArgb(244, 248, 255)
            btTool.BackColor = Color.FromArgb(248, 250, 253)
            btTool.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
            btTool.ForeColor = Color.FromArgb(63, 87, 129)
            btTool.Text = bottomToolTitle
            btTool.Tag = bottomToolTitle
            btTool.Margin = New System.Windows.Forms.Padding(0, 0, 8, 0)
            AddHandler btTool.Click, AddressOf WorkspaceBottomToolButton_Click
            WorkspaceBottomToolButtons.Add(btTool)
            FlpTopActions.Controls.Add(btTool)
        Next

        ' Indices 0-4 (Open Claims through Notes) and index 6 (Tasks) get the neutral look, and
        ' index 5 (Super Bill) gets the purple border. These calls replace the colors, font and
        ' hover color set in the loop above.
        For indexTool = 0 To 4
            ConfigureWorkspaceFlatButton(WorkspaceBottomToolButtons(indexTool), Color.White, Color.FromArgb(219, 229, 241), Color.FromArgb(71, 85, 105))
        Next

        ConfigureWorkspaceFlatButton(WorkspaceBottomToolButtons(5), Color.White, Color.FromArgb(196, 181, 253), Color.FromArgb(99, 102, 241))
        ConfigureWorkspaceFlatButton(WorkspaceBottomToolButtons(6), Color.White, Color.FromArgb(219, 229, 241), Color.FromArgb(71, 85, 105))

        ' A fixed size mode with an item height of 1 collapses the tab headers. Pages are then
        ' chosen through the navigation buttons rather than by clicking tabs.
        Me.TabControl1.Appearance = TabAppearance.Normal
        Me.TabControl1.DrawMode = TabDrawMode.Normal
        Me.TabControl1.Multiline = False
        Me.TabControl1.SizeMode = TabSizeMode.Fixed
        Me.TabControl1.ItemSize = New Size(0, 1)
        Me.TabControl1.Padding = New Point(0, 0)

        ConfigureDemographicWorkspace()
        ConfigureFilesWorkspace()
        ConfigureInsuranceWorkspace()
        ConfigureDefaultsWorkspace()

        ' The Contains checks keep these removals harmless when a page has already been taken out.
        If Me.TabControl1.TabPages.Contains(Me.TabPage6) Then
            Me.TabControl1.TabPages.Remove(Me.TabPage6)
        End If
        If Me.TabControl1.TabPages.Contains(Me.TabPage7) Then
            Me.TabControl1.TabPages.Remove(Me.TabPage7)
        End If

        ' The three group boxes and the refresh button are hidden once the workspace sections are
        ' configured.
        Me.BsGroupBox1.Visible = False
        Me.BsGroupBox2.Visible = False
        Me.BsGroupBox6.Visible = False
        Me.BtRefresh.Visible = False

        ' Any change to the name parts, the date of birth or TxDate raises
        ' WorkspaceShell_HeaderChanged. Resizing and changing tabs get their own shell handlers.
        AddHandler Me.Resize, AddressOf WorkspaceShell_Resize
        AddHandler Me.TabControl1.SelectedIndexChanged, AddressOf WorkspaceShell_TabChanged
        AddHandler Me.TxLastName.TextChanged, AddressOf WorkspaceShell_HeaderChanged
        AddHandler Me.TxFirstName.TextChanged, AddressOf WorkspaceShell_HeaderChanged
        AddHandler Me.TxMiddleName.TextChanged, AddressOf WorkspaceShell_HeaderChanged
        AddHandler Me.TxDOB.TextChanged, AddressOf WorkspaceShell_HeaderChanged
        AddHandler Me.TxDate.TextChanged, AddressOf WorkspaceShell_HeaderChanged

        LayoutWorkspaceShell()
        Me.IsWorkspaceShellConfigured = True
    End Sub

    Private Sub ConfigureWorkspaceFlatButton(ctl As Control,
                                             backColor As Color,
                                             borderColor As Color,
                                             foreColor As Color)
        ' A Nothing control is ignored, so callers can pass list entries or designer references
        ' without checking them first.
        If ctl Is Nothing Then
            Exit Sub
        End If

        ctl.BackColor = backColor
        ctl.ForeColor = foreColor
        ' A new Segoe UI 9pt bold font is created on every call, replacing any font the caller set
        ' before.
        ctl.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)

        ' Each property is looked up by name and set only when it exists and is writable. Controls
        ' that lack a property are skipped silently, and a FlatStyle property here must accept the
        ' FlatStyle enum value.
        Dim flatStyleProperty As PropertyInfo = ctl.GetType().GetProperty("FlatStyle")
        If flatStyleProperty IsNot Nothing AndAlso flatStyleProperty.CanWrite Then
            flatStyleProperty.SetValue(ctl, FlatStyle.Flat, Nothing)
        End If

        Dim useVisualStyleBackColorProperty As PropertyInfo = ctl.GetType().GetProperty("UseVisualStyleBackColor")
        If useVisualStyleBackColorProperty IsNot Nothing AndAlso useVisualStyleBackColorProperty.CanWrite Then
            useVisualStyleBackColorProperty.SetValue(ctl, False, Nothing)
        End If

        Dim flatAppearanceProperty As PropertyInfo = ctl.GetType().GetProperty("FlatAppearance")
        If flatAppearanceProperty IsNot Nothing Then
            ' FlatAppearance is read as Object, and its sub-properties are also found by name. For
            ' a standard Button this object belongs to the button, so setting its properties
            ' changes the button directly.
            Dim flatAppearance As Object = flatAppearanceProperty.GetValue(ctl, Nothing)
            If flatAppearance IsNot Nothing Then
                Dim borderColorProperty As PropertyInfo = flatAppearance.GetType().GetProperty("BorderColor")
                Dim borderSizeProperty As PropertyInfo = flatAppearance.GetType().GetProperty("BorderSize")
                Dim mouseOverBackColorProperty As PropertyInfo = flatAppearance.GetType().GetProperty("MouseOverBackColor")
                Dim mouseDownBackColorProperty As PropertyInfo = flatAppearance.GetType().GetProperty("MouseDownBackColor")
                If borderColorProperty IsNot Nothing AndAlso borderColorProperty.CanWrite Then
                    borderColorProperty.SetValue(flatAppearance, borderColor, Nothing)
                End If
                If borderSizeProperty IsNot Nothing AndAlso borderSizeProperty.CanWrite Then
                    ' The border is always set to 1. Hover and pressed colors are both set to
                    ' backColor, so the button keeps the same color when hovered or clicked,
                    ' overriding the hover color set when the button was created.
                    borderSizeProperty.SetValue(flatAppearance, 1, Nothing)
                End If
                If mouseOverBackColorProperty IsNot Nothing AndAlso mouseOverBackColorProperty.CanWrite Then
                    mouseOverBackColorProperty.SetValue(flatAppearance, backColor, Nothing)
                End If
                If mouseDownBackColorProperty IsNot Nothing AndAlso mouseDownBackColorProperty.CanWrite Then
                    mouseDownBackColorProperty.SetValue(flatAppearance, backColor, Nothing)
                End If
            End If
        End If

        ' The image is cleared and TextImageRelation set to Overlay, which replaces the
        ' ImageBeforeText value given to the bottom action buttons when they were created.
        Dim imageProperty As PropertyInfo = ctl.GetType().GetProperty("Image")
        If imageProperty IsNot Nothing AndAlso imageProperty.CanWrite Then
            imageProperty.SetValue(ctl, Nothing, Nothing)
        End If

        Dim textImageRelationProperty As PropertyInfo = ctl.GetType().GetProperty("TextImageRelation")
        If textImageRelationProperty IsNot Nothing AndAlso textImageRelationProperty.CanWrite Then
            textImageRelationProperty.SetValue(ctl, TextImageRelation.Overlay, Nothing)
        End If
    End Sub

End Class
