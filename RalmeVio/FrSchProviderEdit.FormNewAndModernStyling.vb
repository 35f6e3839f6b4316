' Builds the schedule edit form's look in code and gets the form ready for use. FormNew runs the
' setup in a fixed order. First, BuildModernChrome creates the header, footer, detail-tab sections
' and claims/actions rail, and moves existing designer controls into them. Then the form is sized,
' a hidden MonthCalendar is added, LoadData, RefreshCalendarData and SetControls run, and the
' first focused control is chosen. ApplyModernStyles sets button colours from the current
' radio-button checks and Enabled states, so it has to run again when those change. StyleModeCard
' is a separate helper that turns a RadioButton into a card-style toggle.
Imports System.ComponentModel
Imports RalmeVio.ClaimCMS1500
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar

Partial Public Class FrSchProviderEdit
    Inherits bsFormRf

#Region "Form"

#Region "New"

    ''' <summary>
    ''' The wait cursor covers both the chrome build and the data load. BuildModernChrome runs
    ''' before LoadData, RefreshCalendarData and SetControls, so the controls it creates and moves
    ''' are already in place when those run.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor

        ' Modern chrome (app bar, footer, action rail) built in code.
        BuildModernChrome()

        ' The client area is fixed at 820 by 760 pixels. It is set after the chrome is built, and
        ' the Details tab scrolls instead of clipping when its content is wider.
        Dim formWidth As Integer = 820
        Dim formHeight As Integer = 760
        Me.ClientSize = New System.Drawing.Size(formWidth, formHeight)

        ' The day-step and calendar buttons get the system caption colours here. If
        ' ApplyModernStyles runs afterwards, its StyleFlatButton calls replace these colours for
        ' BtPrevDay and BtNextDay.
        BtPrevDay.BackColor = SystemColors.ActiveCaption
        BtPrevDay.ForeColor = SystemColors.Window
        BtNextDay.BackColor = SystemColors.ActiveCaption
        BtNextDay.ForeColor = SystemColors.Window
        BtSmallCalendar.BackColor = SystemColors.ActiveCaption
        BtSmallCalendar.ForeColor = SystemColors.Window

        ' Each form instance creates its own calendar, and it starts hidden. CalendarExpanded
        ' starts False to match that hidden state.
        oCalendar = New MonthCalendar
        oCalendar.ShowToday = True
        oCalendar.ShowTodayCircle = False
        oCalendar.MaxDate = #12/31/9999#
        oCalendar.MinDate = New Date(2000, 1, 1)
        ' A MaxSelectionCount of 1 limits the calendar to a single day rather than a range.
        oCalendar.MaxSelectionCount = 1
        ' SetDate throws ArgumentOutOfRangeException for a date outside MinDate..MaxDate, so
        ' Main.SH.FirstDate must be on or after 1 January 2000 for FormNew to get past this line.
        oCalendar.SetDate(Main.SH.FirstDate)
        oCalendar.TabIndex = 7
        oCalendar.TabStop = True
        ' The calendar is placed at left 100, top 288 on the form itself, not on a tab page, with
        ' a width of 164 pixels.
        oCalendar.Width = 164
        oCalendar.Top = 288
        oCalendar.Left = 100
        oCalendar.Visible = False
        Me.Controls.Add(oCalendar)
        ' Child index 0 is the front of the z-order, so once the calendar is made visible it draws
        ' over any form control it overlaps.
        Me.Controls.SetChildIndex(oCalendar, 0)
        CalendarExpanded = False

        TxPAN.SetInActiveFilter(False)

        ' LoadData runs first. RefreshCalendarData and SetControls come after it, so they work on
        ' the state LoadData leaves behind.
        LoadData()
        RefreshCalendarData()

        SetControls()

        Main.WaitDelete()
        Me.Cursor = Cursors.Default
        ' New appointments start at the patient lookup; an existing appointment for a new patient
        ' starts at the last-name field, and any other starts at the lookup. The form is not shown
        ' yet, so Focus would do nothing: ActiveControl is what the form focuses when it is shown.
        If Mode = Main.C_NEW Then
            ActiveControl = TxPAN
        Else
            If Cell.IsNewPatient Then
                ActiveControl = TxLastName
            Else
                ActiveControl = TxPAN
            End If
        End If
        ' BtSmallCalendar is hidden by BuildModernChrome, but its Text is still read here. Because
        ' this comes after LoadData and SetControls, FDateCalender holds the button text as it
        ' stands once loading is done.
        FDateCalender = Trim(BtSmallCalendar.Text)
        ' When Main.IsDev is true, the caption is replaced with the IdPatient value.
        If Main.IsDev Then Me.Text = IdPatient.ToString
    End Sub

#Region "Modern Styling (Schedule edit form)"

    ''' <summary>
    ''' Builds the modern chrome — the patient-identity header bar, the footer bar,
    ''' the restyled detail controls and the claims/actions rail — as designer-free
    ''' controls. A null guard makes this safe against FormNew running twice.
    ''' </summary>
    Private Sub BuildModernChrome()
        ' PnIdentityBar is the first control this method creates, so a non-Nothing value means the
        ' chrome already exists. A second call then leaves before any control is added again or
        ' any handler is attached twice.
        If PnIdentityBar IsNot Nothing Then Exit Sub


        ' ======= Form + standard tabs: uniform light page =======
        Me.BackColor = Color.FromArgb(240, 244, 250)
        ' The tab pages copy the form's page colour, RGB(240, 244, 250), set on the line above, so
        ' the page looks uniform.
        TabPage1.BackColor = Me.BackColor
        TabPage2.BackColor = Me.BackColor
        ' Allow horizontal scroll on the Details tab rather than clipping controls.
        TabPage1.AutoScroll = True

        ' ======= App-style HEADER BAR (patient identity) =======
        PnIdentityBar = New Panel
        PnIdentityBar.BackColor = Color.FromArgb(28, 88, 166)
        PnIdentityBar.BorderStyle = BorderStyle.None
        Me.Controls.Add(PnIdentityBar)
        ' BringToFront places the header bar above its sibling controls on the form, so they
        ' cannot cover it.
        PnIdentityBar.BringToFront()

        ' Round avatar circle with initials
        PnAvatarCircle = New Panel
        PnAvatarCircle.Size = New Size(42, 42)
        PnAvatarCircle.BackColor = Color.FromArgb(58, 118, 196)
        PnAvatarCircle.BorderStyle = BorderStyle.None
        ' PnAvatarCircle_Paint draws the avatar. The initials label added to the panel has a
        ' transparent background, so the panel's painting shows behind the text.
        AddHandler PnAvatarCircle.Paint, AddressOf PnAvatarCircle_Paint
        PnIdentityBar.Controls.Add(PnAvatarCircle)

        LbAvatarInitials = New Label
        LbAvatarInitials.Text = "?"
        LbAvatarInitials.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        LbAvatarInitials.ForeColor = Color.White
        LbAvatarInitials.BackColor = Color.Transparent
        LbAvatarInitials.TextAlign = ContentAlignment.MiddleCenter
        LbAvatarInitials.Size = New Size(42, 42)
        LbAvatarInitials.Location = New Point(0, 0)
        PnAvatarCircle.Controls.Add(LbAvatarInitials)

        ' The name and sub-header labels have a fixed size (AutoSize False). The name is aligned
        ' to its bottom edge and the sub-header to its top edge, so the two lines sit close
        ' together.
        LbPatNameHeader = New Label
        LbPatNameHeader.Font = New Font("Microsoft Sans Serif", 12.5!, FontStyle.Bold)
        LbPatNameHeader.ForeColor = Color.White
        LbPatNameHeader.BackColor = Color.Transparent
        LbPatNameHeader.AutoSize = False
        LbPatNameHeader.TextAlign = ContentAlignment.BottomLeft
        PnIdentityBar.Controls.Add(LbPatNameHeader)

        LbPatSubHeader = New Label
        LbPatSubHeader.Font = New Font("Microsoft Sans Serif", 7.75!, FontStyle.Regular)
        LbPatSubHeader.ForeColor = Color.FromArgb(185, 210, 245)
        LbPatSubHeader.BackColor = Color.Transparent
        LbPatSubHeader.AutoSize = False
        LbPatSubHeader.TextAlign = ContentAlignment.TopLeft
        PnIdentityBar.Controls.Add(LbPatSubHeader)

        ' Notes alert badge — clickable, lives on the Details tab.
        PnSeeNotesBadge = New Panel
        PnSeeNotesBadge.Visible = False
        PnSeeNotesBadge.Size = New Size(62, 28)
        TabPage1.Controls.Add(PnSeeNotesBadge)

        LbSeeNotesBadge = New Label
        LbSeeNotesBadge.Visible = False
        PnSeeNotesBadge.Controls.Add(LbSeeNotesBadge)

        Dim btSeeNotesBadge As New Button
        btSeeNotesBadge.Text = "⚠ Notes"
        btSeeNotesBadge.Font = New Font("Microsoft Sans Serif", 7.75!, FontStyle.Regular)
        btSeeNotesBadge.ForeColor = Color.FromArgb(100, 55, 0)
        btSeeNotesBadge.BackColor = Color.FromArgb(255, 243, 220)
        btSeeNotesBadge.FlatStyle = FlatStyle.Flat
        btSeeNotesBadge.FlatAppearance.BorderSize = 1
        btSeeNotesBadge.FlatAppearance.BorderColor = Color.FromArgb(210, 130, 30)
        btSeeNotesBadge.Cursor = Cursors.Hand
        ' Like the other badge and pill buttons created here, it is kept out of the tab order, so
        ' it is reached with the mouse only.
        btSeeNotesBadge.TabStop = False
        btSeeNotesBadge.Dock = DockStyle.Fill
        btSeeNotesBadge.TextAlign = ContentAlignment.MiddleCenter
        AddHandler btSeeNotesBadge.Click, AddressOf PnSeeNotesBadge_Click
        PnSeeNotesBadge.Controls.Add(btSeeNotesBadge)

        ' Patient balance badge in the header bar — hidden until shown by the data logic
        PnBalanceBadge = New Panel
        ' The balance badge starts hidden with the text "Bal $0", and the shared PnBadge_Paint
        ' handler draws its panel.
        PnBalanceBadge.BackColor = Color.FromArgb(25, 155, 115)
        PnBalanceBadge.BorderStyle = BorderStyle.None
        PnBalanceBadge.Visible = False
        PnBalanceBadge.Size = New Size(80, 22)
        AddHandler PnBalanceBadge.Paint, AddressOf PnBadge_Paint
        PnIdentityBar.Controls.Add(PnBalanceBadge)

        LbBalanceBadge = New Label
        LbBalanceBadge.Text = "Bal $0"
        LbBalanceBadge.Font = New Font("Microsoft Sans Serif", 7.25!, FontStyle.Bold)
        LbBalanceBadge.ForeColor = Color.White
        LbBalanceBadge.BackColor = Color.Transparent
        LbBalanceBadge.AutoSize = False
        LbBalanceBadge.TextAlign = ContentAlignment.MiddleCenter
        LbBalanceBadge.Dock = DockStyle.Fill
        PnBalanceBadge.Controls.Add(LbBalanceBadge)

        ' ======= FOOTER BAR =======
        PnFooterBar = New Panel
        PnFooterBar.BackColor = Color.FromArgb(232, 237, 246)
        Me.Controls.Add(PnFooterBar)
        ' SendToBack puts the footer behind all its sibling controls, the reverse of the header
        ' bar and the rail, so any control overlapping it draws on top.
        PnFooterBar.SendToBack()

        ' With fixed sizing, every tab header is 108 by 30 pixels whatever its caption length.
        BsTabControl1.ItemSize = New Size(108, 30)
        BsTabControl1.SizeMode = TabSizeMode.Fixed

        BsGroupBox1.BackColor = Me.BackColor
        BsGroupBox2.BackColor = Me.BackColor
        ' Clearing the group-box captions removes their titles; the capitalised section labels
        ' created in this method serve as headings instead.
        BsGroupBox1.Text = ""
        BsGroupBox2.Text = ""

        PnPatientTypeBar = New Panel
        PnPatientTypeBar.BackColor = Color.FromArgb(215, 228, 248)
        PnPatientTypeBar.BorderStyle = BorderStyle.None
        TabPage1.Controls.Add(PnPatientTypeBar)

        ' ======= NEW / EXISTING PATIENT SEGMENTED TOGGLE =======
        BtSegExisting = New Button
        BtSegExisting.Text = "Existing patient"
        BtSegExisting.Font = New Font("Microsoft Sans Serif", 8.5!, FontStyle.Regular)
        BtSegExisting.FlatStyle = FlatStyle.Flat
        BtSegExisting.FlatAppearance.BorderSize = 0
        BtSegExisting.Cursor = Cursors.Hand
        BtSegExisting.TabStop = False
        PnPatientTypeBar.Controls.Add(BtSegExisting)
        AddHandler BtSegExisting.Click, AddressOf BtSegExisting_Click

        BtSegNew = New Button
        BtSegNew.Text = "New patient"
        BtSegNew.Font = New Font("Microsoft Sans Serif", 8.5!, FontStyle.Regular)
        BtSegNew.FlatStyle = FlatStyle.Flat
        BtSegNew.FlatAppearance.BorderSize = 0
        BtSegNew.Cursor = Cursors.Hand
        BtSegNew.TabStop = False
        PnPatientTypeBar.Controls.Add(BtSegNew)
        AddHandler BtSegNew.Click, AddressOf BtSegNew_Click

        ' Hide the plain radio buttons; they remain but the segment buttons drive them
        RbPatient.Visible = False
        RbNewPatient.Visible = False

        ' ======= PATIENT LOOKUP =======
        TabPage1.Controls.Add(TxPAN)
        TabPage1.Controls.Add(BtSmPatient)

        ' Give TxPAN a thin border so it looks like one input box
        TxPAN.BorderStyle = BorderStyle.FixedSingle
        TxPAN.BackColor = Color.White
        ' The inner text box is restyled only when TxPAN exposes one. Removing that box's own
        ' border leaves TxPAN's border as the single visible frame.
        If TxPAN.TxText IsNot Nothing Then
            TxPAN.TxText.BorderStyle = BorderStyle.None
            TxPAN.TxText.BackColor = Color.White
            TxPAN.TxText.ForeColor = Color.FromArgb(30, 50, 80)
        End If
        BtSmPatient.Text = ""
        ' With TabStop off, the Tab key passes over the lookup button, leaving the text box as the
        ' keyboard target.
        BtSmPatient.TabStop = False
        ' "+ Add Patient" quick-link
        BtAddNewPatient.Text = "+ Add Patient"
        BtAddNewPatient.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        BtAddNewPatient.BackColor = Color.FromArgb(235, 248, 240)
        BtAddNewPatient.ForeColor = Color.FromArgb(20, 115, 55)
        BtAddNewPatient.TextAlign = ContentAlignment.MiddleCenter
        BtAddNewPatient.Cursor = Cursors.Hand
        TabPage1.Controls.Add(BtAddNewPatient)
        TabPage1.Controls.Add(LbPatNotes)

        ' ======= "VISIT DETAILS" section header =======
        LbVisitDetails = New Label
        LbVisitDetails.Text = "VISIT DETAILS"
        LbVisitDetails.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        LbVisitDetails.ForeColor = Color.FromArgb(100, 125, 165)
        LbVisitDetails.AutoSize = False
        LbVisitDetails.BackColor = Color.Transparent
        TabPage1.Controls.Add(LbVisitDetails)

        ' ======= DATE-OF-SERVICE CARD =======
        PnDateCardNew = New Panel
        PnDateCardNew.BackColor = Color.White
        PnDateCardNew.BorderStyle = BorderStyle.FixedSingle
        TabPage1.Controls.Add(PnDateCardNew)
        ' The day-step buttons move inside the white date card. LbDateDisplay, also in the card,
        ' takes clicks through LbDateDisplay_Click and shows the hand cursor.
        PnDateCardNew.Controls.Add(BtPrevDay)
        PnDateCardNew.Controls.Add(BtNextDay)

        LbDateDisplay = New Label
        LbDateDisplay.Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Regular)
        LbDateDisplay.ForeColor = Color.FromArgb(25, 55, 110)
        LbDateDisplay.BackColor = Color.Transparent
        LbDateDisplay.AutoSize = False
        LbDateDisplay.TextAlign = ContentAlignment.MiddleCenter
        LbDateDisplay.Text = ""
        LbDateDisplay.Cursor = Cursors.Hand
        PnDateCardNew.Controls.Add(LbDateDisplay)
        AddHandler LbDateDisplay.Click, AddressOf LbDateDisplay_Click
        ' BtSmallCalendar is only hidden, not removed, so FormNew can still read its Text into
        ' FDateCalender after loading.
        BtSmallCalendar.Visible = False

        ' From/To row
        TabPage1.Controls.Add(Label1)               '"From" label
        TabPage1.Controls.Add(CmTimeFr)             '"From" combo box
        TabPage1.Controls.Add(Label5)               '"To" label
        TabPage1.Controls.Add(CmTimeTo)             '"To" combo box
        TabPage1.Controls.Add(ChVisited)            '"Visited" check
        Label1.Text = "From"
        Label5.Text = "To"
        Label1.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        Label5.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        Label1.ForeColor = Color.FromArgb(80, 100, 130)
        Label5.ForeColor = Color.FromArgb(80, 100, 130)
        ChVisited.Text = "Mark completed"
        ChVisited.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        ChVisited.ForeColor = Color.FromArgb(60, 85, 125)
        ChVisited.BackColor = Color.Transparent

        ' --- Segmented visit-type pill row ---
        PnVisitTypeRow = New Panel
        PnVisitTypeRow.BackColor = Color.Transparent
        TabPage1.Controls.Add(PnVisitTypeRow)
        ' Names and buttons are paired by index; for example, entry 2, "New patient", becomes
        ' BtTypeNewAppt. All four buttons share BtVisitType_Click, so the handler can tell them
        ' apart only by its sender argument.
        Dim visitTypeNames() As String = {"Office visit", "Follow-up", "New patient", "Procedure"}
        Dim visitTypeButtons() As Button = {New Button, New Button, New Button, New Button}
        BtTypeOffice = visitTypeButtons(0)
        BtTypeFollowUp = visitTypeButtons(1)
        BtTypeNewAppt = visitTypeButtons(2)
        BtTypeProcedure = visitTypeButtons(3)
        For v As Integer = 0 To 3
            visitTypeButtons(v).Text = visitTypeNames(v)
            visitTypeButtons(v).Font = New Font("Microsoft Sans Serif", 7.75!, FontStyle.Regular)
            visitTypeButtons(v).FlatStyle = FlatStyle.Flat
            visitTypeButtons(v).FlatAppearance.BorderSize = 1
            visitTypeButtons(v).FlatAppearance.BorderColor = Color.FromArgb(195, 210, 232)
            visitTypeButtons(v).BackColor = Color.White
            visitTypeButtons(v).ForeColor = Color.FromArgb(40, 70, 120)
            visitTypeButtons(v).Cursor = Cursors.Hand
            visitTypeButtons(v).TabStop = False
            PnVisitTypeRow.Controls.Add(visitTypeButtons(v))
            AddHandler visitTypeButtons(v).Click, AddressOf BtVisitType_Click
        Next

        ' --- Office / Telehealth selector and meeting-link controls ---
        LbTelehealthVisitType = New Label
        LbTelehealthVisitType.Text = "Visit Type"
        LbTelehealthVisitType.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        LbTelehealthVisitType.ForeColor = Color.FromArgb(80, 100, 130)
        LbTelehealthVisitType.BackColor = Color.Transparent
        TabPage1.Controls.Add(LbTelehealthVisitType)
        CmTelehealthVisitType = New ComboBox
        ' DropDownList allows only the two listed items, with no free typing, and SelectedIndex 0
        ' starts the selector on "Office".
        CmTelehealthVisitType.DropDownStyle = ComboBoxStyle.DropDownList
        CmTelehealthVisitType.Items.Add("Office")
        CmTelehealthVisitType.Items.Add("Telehealth")
        CmTelehealthVisitType.SelectedIndex = 0
        TabPage1.Controls.Add(CmTelehealthVisitType)

        LbMeetingLink = New Label
        LbMeetingLink.Text = "Meeting Link"
        LbMeetingLink.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
        LbMeetingLink.ForeColor = Color.FromArgb(80, 100, 130)
        LbMeetingLink.BackColor = Color.Transparent
        TabPage1.Controls.Add(LbMeetingLink)
        TxMeetingLink = New TextBox
        TxMeetingLink.BorderStyle = BorderStyle.FixedSingle
        ' The meeting link text box accepts at most 255 characters.
        TxMeetingLink.MaxLength = 255
        TabPage1.Controls.Add(TxMeetingLink)
        BtOpenMeetingLink = New Button
        BtOpenMeetingLink.Text = "Open Link"
        BtOpenMeetingLink.FlatStyle = FlatStyle.Standard
        TabPage1.Controls.Add(BtOpenMeetingLink)

        ' --- Color code section header ------------------------------------
        Label2.Text = "COLOR CODE"
        Label2.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        Label2.ForeColor = Color.FromArgb(100, 125, 165)
        TabPage1.Controls.Add(Label2)

        ' --- Color swatch panel — replaces the small combo box.
        PnColorSwatches = New Panel
        PnColorSwatches.BackColor = Color.Transparent
        TabPage1.Controls.Add(PnColorSwatches)
        ' Keep the combo on the form but hide it.
        CmColor.Visible = False

        ' --- Quick Notes -----------------------------------------------------
        ' The multiline TxNotes box is flattened to a single-line bordered input.
        LbNotes.Text = "QUICK NOTES"
        LbNotes.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        LbNotes.ForeColor = Color.FromArgb(100, 125, 165)
        LbNotes.BackColor = Color.Transparent
        TabPage1.Controls.Add(LbNotes)
        ' Turning Multiline off makes the box one line high, and ScrollBars None removes its
        ' scroll bars to match.
        TxNotes.Multiline = False
        TxNotes.ScrollBars = ScrollBars.None
        TxNotes.BackColor = Color.White
        TxNotes.ForeColor = Color.FromArgb(30, 50, 80)
        TxNotes.BorderStyle = BorderStyle.FixedSingle
        TabPage1.Controls.Add(TxNotes)

        ' --- New-patient inline fields ---
        TabPage1.Controls.Add(Label8)       '"Last name" label
        TabPage1.Controls.Add(TxLastName)   '"Last name" text box
        TabPage1.Controls.Add(Label9)       '"First name" label
        TabPage1.Controls.Add(TxFirstName)  '"First name" text box
        TabPage1.Controls.Add(Label10)      '"Contact phone" label
        TabPage1.Controls.Add(TxNewPatPhone)  '"Contact phone" text box

        Label8.Text = "LAST NAME"
        Label9.Text = "FIRST NAME"
        Label10.Text = "CONTACT PHONE"
        Label8.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        Label9.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        Label10.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        Label8.ForeColor = Color.FromArgb(100, 125, 165)
        Label9.ForeColor = Color.FromArgb(100, 125, 165)
        Label10.ForeColor = Color.FromArgb(100, 125, 165)
        Label8.TextAlign = ContentAlignment.MiddleLeft
        Label9.TextAlign = ContentAlignment.MiddleLeft
        Label10.TextAlign = ContentAlignment.MiddleLeft
        TxLastName.BackColor = Color.White
        TxFirstName.BackColor = Color.White
        TxNewPatPhone.BackColor = Color.White

        ' ======= HIDE OLD PATIENT-INFO ROW =======
        TxPatPhone.Visible = False
        TxPatWorkPhone.Visible = False
        TxDOB.Visible = False
        TxDeductible.Visible = False
        TxPatCoPay.Visible = False
        TxBalance.Visible = False
        Label6.Visible = False   ' "Balance" static label (replaced by LbBalanceBadge)
        Label7.Visible = False   ' "Copay"  static label
        LbDOB.Visible = False
        BsLabel15.Visible = False
        Label11.Visible = False
        ' The color swatch picker replaces the old "Color" label.
        Label3.Visible = False
        LbDayOfWeek.Visible = False

        BtAddClaim.Visible = False

        ' These two are checked for Nothing first, unlike the other controls in this method, so a
        ' missing instance is skipped instead of throwing.
        If LbPatientType IsNot Nothing Then LbPatientType.Visible = False

        BtCopayCollect.Text = "Collect payment"
        If PnPatientStrip IsNot Nothing Then PnPatientStrip.Visible = False

        ' ======= ACTION RAIL: claim forms + actions =======
        PnActionRail = New Panel
        PnActionRail.BackColor = Color.FromArgb(245, 248, 254)
        Me.Controls.Add(PnActionRail)
        PnActionRail.BringToFront()

        LbActionRailHeader = New Label
        LbActionRailHeader.Text = "CLAIMS"
        LbActionRailHeader.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        LbActionRailHeader.ForeColor = Color.FromArgb(100, 125, 165)
        LbActionRailHeader.AutoSize = False
        LbActionRailHeader.TextAlign = ContentAlignment.MiddleLeft
        PnActionRail.Controls.Add(LbActionRailHeader)

        _btCms1500 = New Button
        _btCms1500.Text = "CMS-1500"
        _btCms1500.FlatStyle = FlatStyle.Flat
        _btCms1500.Cursor = Cursors.Hand
        PnActionRail.Controls.Add(_btCms1500)
        AddHandler _btCms1500.Click, AddressOf BtCms1500_Click

        _btWorkersComp = New Button
        _btWorkersComp.Text = "Workers Comp"
        _btWorkersComp.FlatStyle = FlatStyle.Flat
        _btWorkersComp.Cursor = Cursors.Hand
        PnActionRail.Controls.Add(_btWorkersComp)
        AddHandler _btWorkersComp.Click, AddressOf BtWorkersComp_Click

        _btUb04 = New Button
        _btUb04.Text = "UB-04"
        _btUb04.FlatStyle = FlatStyle.Flat
        _btUb04.Cursor = Cursors.Hand
        PnActionRail.Controls.Add(_btUb04)
        AddHandler _btUb04.Click, AddressOf BtUb04_Click

        PnActionRail.Controls.Add(BtCopayCollect)

        _pnRailDivider = New Panel
        _pnRailDivider.BackColor = Color.FromArgb(210, 220, 235)
        ' A height of 1 with a fill colour makes this panel draw as a thin rule between the two
        ' rail groups.
        _pnRailDivider.Height = 1
        PnActionRail.Controls.Add(_pnRailDivider)

        _lbActionsHeader = New Label
        _lbActionsHeader.Text = "ACTIONS"
        _lbActionsHeader.Font = New Font("Microsoft Sans Serif", 7.5!, FontStyle.Bold)
        _lbActionsHeader.ForeColor = Color.FromArgb(100, 125, 165)
        _lbActionsHeader.AutoSize = False
        _lbActionsHeader.TextAlign = ContentAlignment.MiddleLeft
        PnActionRail.Controls.Add(_lbActionsHeader)

        ' These toolbar controls move from their designer parent into the rail; ApplyModernStyles
        ' gives them their shared outline look.
        PnActionRail.Controls.Add(BtRepProcedures)
        PnActionRail.Controls.Add(BtNotes)
        PnActionRail.Controls.Add(BtRptSuperBill)
        PnActionRail.Controls.Add(BtPrint)
        PnActionRail.Controls.Add(BtToDoList)
    End Sub

#End Region

    ''' <summary>Modern Styling — colours the segment toggles, the bottom actions,
    ''' the claim-form rail buttons and the toolbar buttons.</summary>
    Private Sub ApplyModernStyles()
        ' Each segment button mirrors the Checked state of its hidden radio button, so this method
        ' has to run again whenever that selection changes.
        StyleSegmentButton(BtSegExisting, RbPatient.Checked)
        StyleSegmentButton(BtSegNew, RbNewPatient.Checked)

        ' Bottom-action colours for the schedule edit form
        BtSave.BackColor = Color.FromArgb(39, 163, 80)
        BtSave.ForeColor = Color.White
        BtCancel.BackColor = Color.White
        BtCancel.ForeColor = Color.FromArgb(60, 90, 140)
        BtRecurrence.BackColor = Color.FromArgb(50, 75, 115)
        BtRecurrence.ForeColor = Color.White
        BtDelete.BackColor = Color.White
        BtDelete.ForeColor = Color.FromArgb(195, 55, 45)
        BtCopayCollect.BackColor = Color.FromArgb(39, 163, 80)
        BtCopayCollect.ForeColor = Color.White

        ' Action-rail form buttons — outline for enabled, ghost for disabled
        Dim formActionButtons() As Control = {_btCms1500, _btWorkersComp, _btUb04}
        For Each ctrl As Control In formActionButtons
            If TypeOf ctrl Is Button Then
                Dim btn As Button = CType(ctrl, Button)
                If ctrl.Enabled Then
                    btn.BackColor = Color.White
                    btn.ForeColor = Color.FromArgb(28, 65, 135)
                    btn.FlatAppearance.BorderColor = Color.FromArgb(190, 210, 240)
                    btn.FlatAppearance.BorderSize = 1
                Else
                    btn.BackColor = Color.FromArgb(245, 248, 253)
                    btn.ForeColor = Color.FromArgb(165, 185, 215)
                    btn.FlatAppearance.BorderColor = Color.FromArgb(220, 230, 245)
                    btn.FlatAppearance.BorderSize = 1
                End If
            End If
        Next

        ' Toolbar buttons — one consistent bordered-outline look
        Dim toolbarButtons() As Control = {BtRepProcedures, BtNotes, BtRptSuperBill, BtPrint, BtToDoList}
        For Each ctrl As Control In toolbarButtons
            If TypeOf ctrl Is Button Then
                Dim btn As Button = CType(ctrl, Button)
                If ctrl.Enabled Then
                    btn.BackColor = Color.White
                    btn.ForeColor = Color.FromArgb(28, 65, 135)
                    btn.FlatAppearance.BorderColor = Color.FromArgb(190, 210, 240)
                    btn.FlatAppearance.BorderSize = 1
                Else
                    btn.BackColor = Color.FromArgb(245, 248, 253)
                    btn.ForeColor = Color.FromArgb(165, 185, 215)
                    btn.FlatAppearance.BorderColor = Color.FromArgb(220, 230, 245)
                    btn.FlatAppearance.BorderSize = 1
                End If
            ElseIf TypeOf ctrl Is bsBtTbNotes OrElse TypeOf ctrl Is BtPrint OrElse TypeOf ctrl Is bsBtRepProc OrElse TypeOf ctrl Is bsBtToDoList Then
                StyleFlatButton(ctrl, Color.White, Color.FromArgb(28, 65, 135), Color.FromArgb(190, 210, 240), False)
            End If
        Next

        ' Navigation step buttons
        StyleFlatButton(BtPrevDay, Color.White, Color.FromArgb(28, 65, 135), Color.FromArgb(190, 210, 240), False)
        StyleFlatButton(BtNextDay, Color.White, Color.FromArgb(28, 65, 135), Color.FromArgb(190, 210, 240), False)
    End Sub

    ''' <summary>Modern Styling — turns a RadioButton (two-option selector) into a card-style button.</summary>
    Private Sub StyleModeCard(ByVal rb As RadioButton, ByVal isSelected As Boolean, ByVal lcText As String)
        ' With Button appearance, the radio draws as a push button that stays pressed while
        ' checked. CheckedBackColor matches the selected BackColor set below, so a checked card
        ' shows the same light blue either way.
        rb.Appearance = Appearance.Button
        rb.FlatStyle = FlatStyle.Flat
        rb.FlatAppearance.BorderSize = 1
        rb.FlatAppearance.CheckedBackColor = Color.FromArgb(233, 241, 252)
        rb.TextAlign = ContentAlignment.MiddleLeft
        ' Ensure there's leading padding for the card look
        rb.Text = "  " + lcText
        ' Selected and unselected cards keep the same text colour and differ only in fill and
        ' border: light blue with a strong blue border when selected, white with a pale border
        ' otherwise.
        If isSelected Then
            rb.BackColor = Color.FromArgb(233, 241, 252)
            rb.ForeColor = Color.FromArgb(15, 60, 128)
            rb.FlatAppearance.BorderColor = Color.FromArgb(60, 126, 214)
        Else
            rb.BackColor = Color.White
            rb.ForeColor = Color.FromArgb(15, 60, 128)
            rb.FlatAppearance.BorderColor = Color.FromArgb(205, 218, 236)
        End If
    End Sub


#End Region

#End Region

    End Class
