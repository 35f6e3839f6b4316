' Builds the claim-edit form's layout and runs its first load. FormNew first calls
' ConfigureModernClaimLayout, then reloads the lookup combos, loads the claim, records a billing
' snapshot and only then marks the form loaded. The layout step moves existing designer controls
' into stacked panels: a header strip, a top band of sections, the service-line box, a lower band
' and a bottom bar, all at fixed pixel coordinates. Section group boxes lose their native caption;
' ApplySectionChrome stores the title and a collapsible flag on the box, and PaintSectionChrome
' reads them back on each paint to draw the border and header.
Imports LogicNP.CryptoLicensing
Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Order matters here. The layout is configured before any combo reloads, so data lands in
    ''' controls that already sit in their final containers. IsRendAsProv is read from CmProvider
    ''' after that combo reloads but before LoadData runs.
    ''' </summary>
    Private Sub FormNew()
        ' Reset to the default cursor in FormShown.
        Cursor = Cursors.WaitCursor

        nLastFromDate = Main.LsDtClaimServ1
        HideAnesthesia()
        ConfigureModernClaimLayout()
        CmClaimsCondition.ReloadData()

        CmFacility.ReloadData()

        CmState.ReloadData()

        CmOrdProv.ReloadData()

        CmProvider.ReloadData()
        CmReferring.ReloadData()
        CmSupervising.ReloadData()

        CmClaimFreqCodes.ReloadData()
        CmCurrentIllnessQualifier.ReloadData()

        ' The ICD10 flag has to be set before CmAutoCodes.ReloadData so the reload sees it; when
        ' ICD-10 is off the flag is left at whatever it already holds.
        If IsUseICD10 Then
            CmAutoCodes.ICD10 = True
        End If
        CmAutoCodes.ReloadData()
        CmSpinalManipulationInfo.ReloadData()
        CmOtherDateQualifier.ReloadData()

        IsRendAsProv = CmProvider.Value

        LoadData()
        ' Taken only after LoadData, so the snapshot holds the claim's billing values as loaded.
        ' UpdateRebillIndicator is called right after it.
        OriginalClaimBillingSnapshot = CaptureClaimBillingSnapshot()
        UpdateRebillIndicator()

        ' LbHeaderFileDate is created inside ConfigureModernClaimLayout; the Nothing check guards
        ' the case where that label does not exist.
        If LbHeaderFileDate IsNot Nothing Then LbHeaderFileDate.Text = "File Date"
        ' The change flag is cleared only after all loading is finished, so the form starts out
        ' unchanged whatever the load steps set.
        IsDataChanged = False
        WarnOnDataChanged = True

        BtAmbulance.Visible = Main.LC_Ambulance

        ' IsLoaded is set before SetControls, so SetControls runs with the form already marked as
        ' loaded.
        IsLoaded = True
        SetControls()

        If Main.IsNotDesign Then
            ' Each edge is shifted by its own Main.GetRandPos result, and only outside the
            ' designer.
            Left += Main.GetRandPos()
            Top += Main.GetRandPos()
        End If
        Main.WaitDelete()
    End Sub

    Private Sub FormShown()
        Cursor = Cursors.Default
        ' Both branches do the same thing: whenever the patient cannot be selected, focus goes to
        ' the provider combo, whatever the mode.
        If Mode = Main.C_NEW Then
            If Not CanSelectPatient Then
                CmProvider.Focus()
            End If
        Else
            If Not CanSelectPatient Then
                CmProvider.Focus()
            End If
        End If

        ' Without ICD-10, diagnosis slots G through L are disabled and only A through F stay
        ' editable.
        If Not IsUseICD10 Then
            CmDiagnosG.Enabled = False
            CmDiagnosH.Enabled = False
            CmDiagnosI.Enabled = False
            CmDiagnosJ.Enabled = False
            CmDiagnosK.Enabled = False
            CmDiagnosL.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' All moves and resizes run inside SuspendLayout/ResumeLayout. The form opens at 1100x680 but
    ''' can shrink to 520 px high, and AutoScroll then lets the user reach the lower content.
    ''' </summary>
    Private Sub ConfigureModernClaimLayout()
        SuspendLayout()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        ClientSize = New System.Drawing.Size(1100, 680)
        MinimumSize = New System.Drawing.Size(1100, 520)
        AutoScroll = True
        BackColor = System.Drawing.Color.FromArgb(236, 241, 247)

        ' The panels and badge labels are created and added only on the first call. A later call
        ' reuses them and only re-applies the positions and styles that follow the End If.
        If PnModernRoot Is Nothing Then
            PnModernRoot = New Panel()
            PnModernHeader = New Panel()
            PnModernTop = New Panel()
            PnModernLower = New Panel()
            PnModernBottom = New Panel()
            LbDraftBadge = New Label()
            LbRebillIndicator = New Label()
            LbHeaderFileDate = New Label()

            With PnModernRoot
                .Name = "PnModernRoot"
                .BackColor = System.Drawing.Color.FromArgb(236, 241, 247)
                .Location = New System.Drawing.Point(0, 0)
                .Size = New System.Drawing.Size(1100, 680)
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            End With

            With PnModernHeader
                .Name = "PnModernHeader"
                .BackColor = System.Drawing.Color.White
                .Location = New System.Drawing.Point(0, 0)
                .Size = New System.Drawing.Size(1100, 42)
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            End With

            With PnModernTop
                .Name = "PnModernTop"
                .BackColor = System.Drawing.Color.FromArgb(236, 241, 247)
                .Location = New System.Drawing.Point(18, 52)
                .Size = New System.Drawing.Size(1064, 258)
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            End With

            With PnModernLower
                .Name = "PnModernLower"
                .BackColor = System.Drawing.Color.FromArgb(236, 241, 247)
                .Location = New System.Drawing.Point(18, 538)
                .Size = New System.Drawing.Size(1064, 64)
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            End With

            With PnModernBottom
                .Name = "PnModernBottom"
                .BackColor = System.Drawing.Color.White
                .Location = New System.Drawing.Point(0, 610)
                .Size = New System.Drawing.Size(1100, 50)
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            End With

            With LbDraftBadge
                .Name = "LbDraftBadge"
                .AutoSize = True
                .BackColor = System.Drawing.Color.FromArgb(255, 230, 166)
                .ForeColor = System.Drawing.Color.FromArgb(130, 86, 0)
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 7F, System.Drawing.FontStyle.Bold)
                .Padding = New Padding(6, 1, 6, 1)
                .Text = "DRAFT"
            End With

            With LbRebillIndicator
                .Name = "LbRebillIndicator"
                .AutoSize = False
                .BackColor = System.Drawing.Color.FromArgb(230, 241, 255)
                .ForeColor = System.Drawing.Color.FromArgb(24, 82, 154)
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 7F, System.Drawing.FontStyle.Bold)
                .TextAlign = ContentAlignment.MiddleCenter
                .Text = "Claim Status"
                .Visible = False
            End With

            With LbHeaderFileDate
                .Name = "LbHeaderFileDate"
                .AutoSize = True
                .ForeColor = System.Drawing.Color.FromArgb(82, 96, 116)
                .TextAlign = ContentAlignment.MiddleRight
            End With

            ' BxProcedures is moved into the root panel between the top band and the lower band.
            ' Its position is set later by ConfigureServiceLineSection.
            Controls.Add(PnModernRoot)
            PnModernRoot.Controls.Add(PnModernHeader)
            PnModernRoot.Controls.Add(PnModernTop)
            PnModernRoot.Controls.Add(BxProcedures)
            PnModernRoot.Controls.Add(PnModernLower)
            PnModernRoot.Controls.Add(PnModernBottom)
        End If

        ' The root panel is brought to the front so it covers any form controls it does not
        ' contain, and the old GroupBox1 is hidden.
        PnModernRoot.BringToFront()
        EnableDoubleBuffer(PnModernRoot)
        EnableDoubleBuffer(PnModernLower)
        GroupBox1.Visible = False

        ' These header controls are moved into the header on every call, not only the first.
        ' Adding a control to a new Controls collection takes it out of its previous parent.
        PnModernHeader.Controls.Add(TxPANValue)
        PnModernHeader.Controls.Add(TxPatientName)
        PnModernHeader.Controls.Add(ChNotBill)
        PnModernHeader.Controls.Add(LbRebillIndicator)
        PnModernHeader.Controls.Add(LbHeaderFileDate)
        PnModernHeader.Controls.Add(TxFileDate)

        TxPANValue.Location = New System.Drawing.Point(18, 12)
        TxPANValue.Size = New System.Drawing.Size(70, 20)
        TxPANValue.BorderStyle = BorderStyle.None
        TxPANValue.BackColor = System.Drawing.Color.White

        TxPatientName.Location = New System.Drawing.Point(100, 10)
        TxPatientName.Size = New System.Drawing.Size(190, 22)
        TxPatientName.BorderStyle = BorderStyle.None
        TxPatientName.BackColor = System.Drawing.Color.White
        TxPatientName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)

        ChNotBill.Location = New System.Drawing.Point(310, 12)
        ChNotBill.AutoSize = True
        ChNotBill.BackColor = System.Drawing.Color.White

        LbDraftBadge.Visible = False
        LbRebillIndicator.Location = New System.Drawing.Point(610, 10)
        LbRebillIndicator.Size = New System.Drawing.Size(270, 22)
        LbHeaderFileDate.Location = New System.Drawing.Point(895, 13)
        LbHeaderFileDate.Text = "File Date"
        TxFileDate.Location = New System.Drawing.Point(950, 10)
        TxFileDate.Size = New System.Drawing.Size(100, 20)

        ' The tip icon sits 26 px from the header's right edge; with the 1100 px header width that
        ' is x = 1074.
        WorkflowTipHelper.AddTipIcon(PnModernHeader, "TipClaimEntry", New Point(PnModernHeader.Width - 26, 12),
            "• Use the Tab key to move through diagnosis codes. Press Enter to jump directly to the first service line." & vbCrLf &
            "• Use the Tab key to move through service line fields. Press Enter to jump directly to Save." & vbCrLf &
            "• Blue section headings indicate completed sections. Red section headings indicate information still needs to be entered.",
            ToolTip)

        GroupBox2.Text = "PROVIDERS"
        GroupBox2.BackColor = System.Drawing.Color.White
        GroupBox2.Location = New System.Drawing.Point(0, 0)
        GroupBox2.Size = New System.Drawing.Size(520, 205)
        ' CmInsurance and its label are taken out of the providers box here and placed in the
        ' insurances box at 252–253.
        GroupBox2.Controls.Remove(CmInsurance)
        GroupBox2.Controls.Remove(LbInsurance)
        PnModernTop.Controls.Add(GroupBox2)
        ApplySectionChrome(GroupBox2, "PROVIDERS")

        CmProvider.Location = New System.Drawing.Point(18, 36)
        CmProvider.Size = New System.Drawing.Size(180, 21)
        CmFacility.Location = New System.Drawing.Point(18, 82)
        CmFacility.Size = New System.Drawing.Size(180, 21)
        CmSupervising.Location = New System.Drawing.Point(18, 128)
        CmSupervising.Size = New System.Drawing.Size(180, 21)
        CmPriorAut.Location = New System.Drawing.Point(18, 174)
        CmPriorAut.Size = New System.Drawing.Size(470, 21)
        CmReferring.Location = New System.Drawing.Point(250, 82)
        CmReferring.Size = New System.Drawing.Size(240, 21)
        CmOrdProv.Location = New System.Drawing.Point(250, 128)
        CmOrdProv.Size = New System.Drawing.Size(240, 21)

        BsLabel8.Location = New System.Drawing.Point(18, 20)
        BsLabel3.Location = New System.Drawing.Point(18, 64)
        BsLabel10.Location = New System.Drawing.Point(18, 110)
        BsLabel31.Location = New System.Drawing.Point(18, 156)
        BsLabel9.Location = New System.Drawing.Point(250, 64)
        BsLabel11.Location = New System.Drawing.Point(250, 110)
        ' Fixed 120x14 sizes with AutoSize off keep label widths the same whatever their text.
        For Each lb As Label In New Label() {BsLabel3, BsLabel8, BsLabel10, BsLabel31, BsLabel9, BsLabel11}
            lb.AutoSize = False
            lb.Size = New System.Drawing.Size(120, 14)
            lb.TextAlign = ContentAlignment.TopLeft
        Next

        GroupBox5.Text = "INSURANCES"
        GroupBox5.BackColor = System.Drawing.Color.White
        GroupBox5.Location = New System.Drawing.Point(540, 0)
        GroupBox5.Size = New System.Drawing.Size(524, 82)
        PnModernTop.Controls.Add(GroupBox5)
        GroupBox5.Controls.Add(CmInsurance)
        GroupBox5.Controls.Add(LbInsurance)
        ApplySectionChrome(GroupBox5, "INSURANCES")

        CmInsurancePri.Location = New System.Drawing.Point(18, 40)
        CmInsurancePri.Size = New System.Drawing.Size(120, 21)
        CmInsuranceSec.Location = New System.Drawing.Point(148, 40)
        CmInsuranceSec.Size = New System.Drawing.Size(120, 21)
        CmInsuranceTer.Location = New System.Drawing.Point(278, 40)
        CmInsuranceTer.Size = New System.Drawing.Size(120, 21)
        CmInsurance.Location = New System.Drawing.Point(402, 40)
        CmInsurance.Size = New System.Drawing.Size(96, 21)

        BsLabel2.Location = New System.Drawing.Point(18, 22)
        BsLabel2.Text = "Primary"
        BsLabel15.Location = New System.Drawing.Point(148, 22)
        BsLabel15.Text = "Secondary"
        BsLabel16.Location = New System.Drawing.Point(278, 22)
        BsLabel16.Text = "Tertiary"
        LbInsurance.AutoSize = False
        LbInsurance.Location = New System.Drawing.Point(402, 22)
        LbInsurance.Size = New System.Drawing.Size(96, 16)
        LbInsurance.Text = "Independent"

        GbAutoCodes.Text = "VISIT TEMPLATE"
        GbAutoCodes.Location = New System.Drawing.Point(540, 92)
        GbAutoCodes.Size = New System.Drawing.Size(524, 44)
        GbAutoCodes.BackColor = System.Drawing.Color.White
        GbAutoCodes.FlatStyle = FlatStyle.Flat
        PnModernTop.Controls.Add(GbAutoCodes)
        ApplySectionChrome(GbAutoCodes, "VISIT TEMPLATE")

        ' AllowAddItem turns on adding from the dropdown, and AddCurrentVisitTemplateFromDropdown
        ' handles that added item.
        CmAutoCodes.AllowAddItem = True
        CmAutoCodes.AddItemCallback = AddressOf AddCurrentVisitTemplateFromDropdown
        CmAutoCodes.Location = New System.Drawing.Point(18, 18)
        CmAutoCodes.Size = New System.Drawing.Size(250, 21)

        ' The visit-type label and combo are created once and live in PnModernTop rather than
        ' inside GbAutoCodes. They are placed relative to GbAutoCodes: the label lands at x = 540
        ' + 286 = 826, y = 92 + 18 = 110, and the combo at x = 888.
        If LbVisitType Is Nothing Then
            LbVisitType = New Label()
            LbVisitType.Text = "Visit Type"
            LbVisitType.AutoSize = False
            LbVisitType.TextAlign = ContentAlignment.MiddleLeft
            LbVisitType.ForeColor = System.Drawing.Color.FromArgb(80, 100, 130)
            LbVisitType.BackColor = System.Drawing.Color.White
            PnModernTop.Controls.Add(LbVisitType)
        End If
        If CmVisitType Is Nothing Then
            CmVisitType = New ComboBox()
            CmVisitType.DropDownStyle = ComboBoxStyle.DropDownList
            CmVisitType.Items.Add("Office")
            CmVisitType.Items.Add("Telehealth")
            ' DropDownList blocks free text, and index 0 makes "Office" the starting choice.
            CmVisitType.SelectedIndex = 0
            PnModernTop.Controls.Add(CmVisitType)
        End If
        LbVisitType.Location = New System.Drawing.Point(GbAutoCodes.Left + 286, GbAutoCodes.Top + 18)
        LbVisitType.Size = New System.Drawing.Size(58, 21)
        CmVisitType.Location = New System.Drawing.Point(GbAutoCodes.Left + 348, GbAutoCodes.Top + 18)
        CmVisitType.Size = New System.Drawing.Size(120, 21)

        GroupBox7.Text = "DIAGNOSIS"
        GroupBox7.BackColor = System.Drawing.Color.White
        GroupBox7.Location = New System.Drawing.Point(540, 140)
        GroupBox7.Size = New System.Drawing.Size(524, 116)
        PnModernTop.Controls.Add(GroupBox7)
        ApplySectionChrome(GroupBox7, "DIAGNOSIS")

        ' Docking is cleared because a docked control ignores the Location and Size set on it.
        TabControlICD.Dock = DockStyle.None
        TabControlICD.Location = New System.Drawing.Point(8, 16)
        TabControlICD.Size = New System.Drawing.Size(508, 92)
        TabICD10.Size = New System.Drawing.Size(500, 64)
        TabICD09.Size = New System.Drawing.Size(500, 64)

        ' These calls depend on what ran before them. ConfigureServiceLineSection places
        ' BxProcedures at PnModernTop.Bottom + 12, so the top band must already be sized. It then
        ' places PnModernLower from BxProcedures.Bottom, and the lower sections and vertical
        ' layout run after that.
        RepositionDiagnosisControls()
        ConfigureServiceLineSection()
        ConfigureClaimStatusSection()
        ConfigureLowerFieldLayouts()

        ConfigureLowerSection(GroupBox8, "Accident / Workers' Comp", 0, 0, 92)
        ConfigureLowerSection(GroupBox3, "Illness / Dates", 542, 0, 148)
        ConfigureLowerSection(GroupBox4, "Hospitalization / Claim status", 0, 34, 150)
        ConfigureLowerSection(BxAnesthesia, "Anesthesia", 542, 34, 92)
        ArrangeLowerSections()
        ConfigureBottomActionBar()

        UpdateModernVerticalLayout()
        ' False resumes layout without forcing an immediate layout pass over the controls moved
        ' above.
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Does nothing until the root panel exists. The guide object is created once for the current
    ''' user, and Install runs on every call.
    ''' </summary>
    Private Sub ConfigureClaimEntryGuide()
        If PnModernRoot IsNot Nothing Then
            Dim cfg As New GuideContent()
            With cfg
                ' The banner text is set but ShowBanner is False, so only the panel title and the
                ' bullets are configured for display.
                .GuideType = "WhatsNew" : .ScreenName = "ClaimEntry" : .GuideKey = "ClaimEntry_80_WhatsNew" : .AppVersion = "8.0"
                .ShowBanner = False
                .BannerText = "✨ New in 8.0 — Claim Entry is faster, cleaner, and catches more issues before billing."
                .PanelTitle = "What's New in Claim Entry"
                .Bullets = New String() {"Claim type buttons are now built into the screen.", "Workers' Comp can auto-fill claim number, injury date, and state when available.", "Sections show status more clearly: complete, missing, or needs attention.", "Service lines are cleaner and faster for keyboard entry.", "Validation catches common claim problems before they become rejections."}
            End With
            If ClaimEntryGuide Is Nothing Then ClaimEntryGuide = New GuideScreenChrome(Me, PnModernRoot, cfg, Main.US.IdUser)
            ClaimEntryGuide.Install()
        End If
    End Sub

    ''' <summary>
    ''' Control.DoubleBuffered is protected, so it is found by reflection with NonPublic binding and
    ''' set on the given control. A Nothing control or a property that cannot be found is simply
    ''' skipped.
    ''' </summary>
    Private Sub EnableDoubleBuffer(ctl As Control)
        If ctl Is Nothing Then Return
        Dim p = GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If p IsNot Nothing Then p.SetValue(ctl, True, Nothing)
    End Sub

    ''' <summary>
    ''' Lays out the twelve diagnosis combos in a 3-row by 4-column grid, with columns 120 px apart
    ''' starting at x = 22. For example, CmDiagnosG is at (22 + 2*120, 28) = (262, 28).
    ''' </summary>
    Private Sub RepositionDiagnosisControls()
        Dim leftBase = 22
        Dim row1Top = 4
        Dim row2Top = 28
        Dim row3Top = 52
        Dim colWidth = 120
        Dim boxWidth = 100

        CmDiagnosA.Location = New System.Drawing.Point(leftBase, row1Top)
        CmDiagnosB.Location = New System.Drawing.Point(leftBase + colWidth, row1Top)
        CmDiagnosC.Location = New System.Drawing.Point(leftBase + colWidth * 2, row1Top)
        CmDiagnosD.Location = New System.Drawing.Point(leftBase + colWidth * 3, row1Top)
        CmDiagnosE.Location = New System.Drawing.Point(leftBase, row2Top)
        CmDiagnosF.Location = New System.Drawing.Point(leftBase + colWidth, row2Top)
        CmDiagnosG.Location = New System.Drawing.Point(leftBase + colWidth * 2, row2Top)
        CmDiagnosH.Location = New System.Drawing.Point(leftBase + colWidth * 3, row2Top)
        CmDiagnosI.Location = New System.Drawing.Point(leftBase, row3Top)
        CmDiagnosJ.Location = New System.Drawing.Point(leftBase + colWidth, row3Top)
        CmDiagnosK.Location = New System.Drawing.Point(leftBase + colWidth * 2, row3Top)
        CmDiagnosL.Location = New System.Drawing.Point(leftBase + colWidth * 3, row3Top)
        For Each diagnosisControl As Control In New Control() {CmDiagnosA, CmDiagnosB, CmDiagnosC, CmDiagnosD, CmDiagnosE, CmDiagnosF, CmDiagnosG, CmDiagnosH, CmDiagnosI, CmDiagnosJ, CmDiagnosK, CmDiagnosL}
            diagnosisControl.Size = New System.Drawing.Size(boxWidth, 21)
        Next

        ' Each label sits 16 px left of its combo (x 6 against 22) and 4 px lower, so it lines up
        ' with the combo's text. The label numbers do not run in grid order, so the pairing rests
        ' on these coordinates alone.
        BsLabel53.Location = New System.Drawing.Point(6, row1Top + 4)
        BsLabel56.Location = New System.Drawing.Point(6 + colWidth, row1Top + 4)
        BsLabel54.Location = New System.Drawing.Point(6 + colWidth * 2, row1Top + 4)
        BsLabel55.Location = New System.Drawing.Point(6 + colWidth * 3, row1Top + 4)
        BsLabel57.Location = New System.Drawing.Point(6, row2Top + 4)
        BsLabel58.Location = New System.Drawing.Point(6 + colWidth, row2Top + 4)
        BsLabel46.Location = New System.Drawing.Point(6 + colWidth * 2, row2Top + 4)
        BsLabel45.Location = New System.Drawing.Point(6 + colWidth * 3, row2Top + 4)
        BsLabel44.Location = New System.Drawing.Point(6, row3Top + 4)
        BsLabel43.Location = New System.Drawing.Point(6 + colWidth, row3Top + 4)
        BsLabel42.Location = New System.Drawing.Point(6 + colWidth * 2, row3Top + 4)
        BsLabel41.Location = New System.Drawing.Point(6 + colWidth * 3, row3Top + 4)
    End Sub

    ''' <summary>
    ''' Must run after PnModernTop has its final height. With the top band at y 52 and height 258,
    ''' the service box starts at 52 + 258 + 12 = 322.
    ''' </summary>
    Private Sub ConfigureServiceLineSection()
        BxProcedures.Text = "SERVICE LINES"
        BxProcedures.BackColor = System.Drawing.Color.FromArgb(250, 252, 255)
        BxProcedures.FlatStyle = FlatStyle.Flat
        BxProcedures.Location = New System.Drawing.Point(18, PnModernTop.Bottom + 12)
        BxProcedures.Size = New System.Drawing.Size(1064, 320)
        BxProcedures.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ApplySectionChrome(BxProcedures, "SERVICE LINES")

        FlowLayoutPanelServices.Location = New System.Drawing.Point(14, 62)
        FlowLayoutPanelServices.Size = New System.Drawing.Size(1036, 188)
        ' Anchored on all four sides, the line list grows with BxProcedures. TopDown flow without
        ' wrapping stacks the service lines vertically in one column.
        FlowLayoutPanelServices.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        FlowLayoutPanelServices.BackColor = System.Drawing.Color.FromArgb(250, 252, 255)
        FlowLayoutPanelServices.Padding = New Padding(0, 2, 0, 0)
        FlowLayoutPanelServices.FlowDirection = FlowDirection.TopDown
        FlowLayoutPanelServices.WrapContents = False

        BsLabel32.Location = New System.Drawing.Point(22, 36)
        BsLabel32.Text = "From"
        BsLabel34.Location = New System.Drawing.Point(96, 36)
        BsLabel34.Text = "To"
        Label7.Location = New System.Drawing.Point(164, 36)
        Label7.Text = "Procedure"
        BsLabel33.Visible = False
        Label2.Location = New System.Drawing.Point(762, 36)
        Label2.Text = "Units"
        Label12.Location = New System.Drawing.Point(826, 36)
        Label12.Text = "Amount"
        BsLabel35.Visible = False

        ' Each group header spans its four numbered columns exactly. MODIFIERS runs from 392 to
        ' 392 + 178 = 570, which is where column 4 ends (530 + 40). POINTERS runs from 578 to 750
        ' (710 + 40).
        EnsureServiceLineHeaderLabel("LbSvcMods", "MODIFIERS", 392, 20, 178, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcMod1", "1", 392, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcMod2", "2", 438, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcMod3", "3", 484, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcMod4", "4", 530, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcPtrs", "POINTERS", 578, 20, 172, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcPtr1", "1", 578, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcPtr2", "2", 622, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcPtr3", "3", 666, 36, 40, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcPtr4", "4", 710, 36, 40, ContentAlignment.MiddleCenter)
        ' The delete and add columns get blank headers, which reserve their slots at x 908 and
        ' 940.
        EnsureServiceLineHeaderLabel("LbSvcDel", "", 908, 28, 26, ContentAlignment.MiddleCenter)
        EnsureServiceLineHeaderLabel("LbSvcAdd", "", 940, 28, 26, ContentAlignment.MiddleCenter)

        ' The co-pay box and the Add button sit inside BxProcedures, below the line list, which
        ' ends at 62 + 188 = 250.
        GbReceivedCoPay.Location = New System.Drawing.Point(752, 258)
        GbReceivedCoPay.Size = New System.Drawing.Size(280, 58)
        GbReceivedCoPay.FlatStyle = FlatStyle.Flat
        GbReceivedCoPay.BackColor = BxProcedures.BackColor
        BsLabel17.AutoSize = False
        BsLabel17.Location = New System.Drawing.Point(12, 22)
        BsLabel17.Size = New System.Drawing.Size(58, 18)
        TxCopay.Location = New System.Drawing.Point(74, 20)
        TxCopay.Size = New System.Drawing.Size(72, TxCopay.Height)
        BsLabel20.AutoSize = False
        BsLabel20.Location = New System.Drawing.Point(154, 22)
        BsLabel20.Size = New System.Drawing.Size(68, 18)
        CmCoPay.Location = New System.Drawing.Point(12, 40)
        CmCoPay.Size = New System.Drawing.Size(256, CmCoPay.Height)
        BtAdd.Location = New System.Drawing.Point(16, 284)
        BtAdd.Size = New System.Drawing.Size(460, 22)
        BtAdd.Text = "+ Add service line"

        ' These calls repeat the locations set above and also apply the shared bold header font,
        ' colour and alignment, so the designer labels match the labels created by
        ' EnsureServiceLineHeaderLabel.
        StyleServiceLineHeaderLabel(BsLabel32, New System.Drawing.Point(22, 36), New System.Drawing.Size(60, 14), ContentAlignment.MiddleLeft)
        StyleServiceLineHeaderLabel(BsLabel34, New System.Drawing.Point(96, 36), New System.Drawing.Size(50, 14), ContentAlignment.MiddleLeft)
        StyleServiceLineHeaderLabel(Label7, New System.Drawing.Point(164, 36), New System.Drawing.Size(86, 14), ContentAlignment.MiddleLeft)
        StyleServiceLineHeaderLabel(Label2, New System.Drawing.Point(762, 36), New System.Drawing.Size(50, 14), ContentAlignment.MiddleCenter)
        StyleServiceLineHeaderLabel(Label12, New System.Drawing.Point(826, 36), New System.Drawing.Size(66, 14), ContentAlignment.MiddleCenter)

        ' The lower panel goes 12 px below the service box: 322 + 320 + 12 = 654. This overrides
        ' the y of 538 given when the panel was created.
        If PnModernLower IsNot Nothing Then
            PnModernLower.Location = New System.Drawing.Point(18, BxProcedures.Bottom + 12)
            PnModernLower.BackColor = System.Drawing.Color.FromArgb(236, 241, 247)
        End If
    End Sub

    ''' <summary>
    ''' Finds the label by name among BxProcedures' children, so repeated calls update one label
    ''' instead of adding duplicates. Only creation sets the font and colour; text, position, size
    ''' and alignment are re-applied on every call.
    ''' </summary>
    Private Sub EnsureServiceLineHeaderLabel(ByVal name As String, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, Optional ByVal textAlign As ContentAlignment = ContentAlignment.MiddleLeft)
        Dim lb As Label = TryCast(BxProcedures.Controls(name), Label)
        If lb Is Nothing Then
            lb = New Label()
            lb.Name = name
            lb.AutoSize = False
            lb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            lb.ForeColor = System.Drawing.Color.FromArgb(72, 84, 102)
            BxProcedures.Controls.Add(lb)
        End If
        lb.Text = text
        lb.Location = New System.Drawing.Point(x, y)
        lb.Size = New System.Drawing.Size(width, 14)
        lb.TextAlign = textAlign
        ' Brought to the front so the header stays above other children of the service box that
        ' may overlap it.
        lb.BringToFront()
    End Sub

    Private Sub StyleServiceLineHeaderLabel(ByVal label As Label, ByVal location As System.Drawing.Point, ByVal size As System.Drawing.Size, ByVal textAlign As ContentAlignment)
        label.AutoSize = False
        label.Location = location
        label.Size = size
        label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        label.ForeColor = System.Drawing.Color.FromArgb(72, 84, 102)
        label.TextAlign = textAlign
    End Sub

    ''' <summary>
    ''' The native caption is cleared so Windows does not draw it. The title is kept upper-cased in
    ''' AccessibleName and the collapsible flag in AccessibleDescription, and PaintSectionChrome
    ''' reads both back.
    ''' </summary>
    Private Sub ApplySectionChrome(ByVal gb As GroupBox, ByVal title As String, Optional ByVal isCollapsible As Boolean = False)
        gb.Text = ""
        gb.Padding = New Padding(10, 24, 10, 10)
        gb.BackColor = System.Drawing.Color.FromArgb(250, 252, 255)
        gb.FlatStyle = FlatStyle.Flat
        gb.ForeColor = System.Drawing.Color.FromArgb(72, 84, 102)
        gb.AccessibleName = title.ToUpper()
        gb.AccessibleDescription = If(isCollapsible, "COLLAPSIBLE", "SECTION")
        ' Removing before adding keeps exactly one Paint handler attached, even when the same box
        ' is styled more than once.
        RemoveHandler gb.Paint, AddressOf PaintSectionChrome
        AddHandler gb.Paint, AddressOf PaintSectionChrome
        gb.Invalidate()
    End Sub

    ''' <summary>
    ''' A box counts as collapsed when its height is 30 px or less; a collapsible box then shows
    ''' "[+]", otherwise "[-]". The header colour comes from GetSectionHeaderColor.
    ''' </summary>
    Private Sub PaintSectionChrome(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gb As GroupBox = DirectCast(sender, GroupBox)
        Dim title As String = If(gb.AccessibleName, "")
        Dim isCollapsible As Boolean = (If(gb.AccessibleDescription, "") = "COLLAPSIBLE")
        Dim isCollapsed As Boolean = gb.Height <= 30
        Dim displayTitle As String = title
        Dim headerColor As System.Drawing.Color = GetSectionHeaderColor(gb)
        If isCollapsible Then displayTitle = title & "    [" & If(isCollapsed, "+", "-") & "]"
        Using pen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(150, 159, 171))
            ' The border starts at y = 8, halfway down the 16 px header band, so the title
            ' straddles the top edge.
            e.Graphics.DrawRectangle(pen, 0, 8, gb.Width - 1, gb.Height - 9)
        End Using
        ' The header band is at least 100 px wide. For a 524 px box it is 524 - 20 = 504.
        Dim headerRect As New Rectangle(10, 0, Math.Max(100, gb.Width - 20), 16)
        Using bg As New SolidBrush(gb.BackColor)
            ' Filling the band with the box's back colour erases the border line behind the title
            ' before the text is drawn.
            e.Graphics.FillRectangle(bg, headerRect)
        End Using
        Using headerFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            TextRenderer.DrawText(e.Graphics, displayTitle, headerFont, headerRect, headerColor, TextFormatFlags.VerticalCenter)
        End Using
    End Sub

End Class
