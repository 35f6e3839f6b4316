' Loads one provider schedule cell into this editor and arranges its controls. LoadData fills the
' colour list, the From/To time lists and the patient fields from Cell and SchProvDay. It holds
' IsLoaded at False for the whole fill and sets it True only at the end. RePos picks a fixed form
' height, then stacks the Tab 1 controls top to bottom with a running Y offset, places the footer
' and action rail, and ends by styling and refreshing the identity header. Form_Shown sets
' HasBeenShown, runs RePos again and starts the deferred financial summary. HandleDestroyed
' disposes that timer and, only for a form that was shown, unlocks the record and closes it
' through Main.RF.
Partial Public Class FrSchProviderEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Moves the small calendar and both date captions to Main.SH.FirstDate. It does nothing while
    ''' IsLoaded is False, so a call made during LoadData leaves the controls untouched.
    ''' </summary>
    Private Sub RefreshCalendarData()

        If _
        IsLoaded Then

            Dim ldt1 As Date = Main.SH.FirstDate
            Dim ldt2 As Date = Main.SH.FirstDate.AddDays(6)
            ' Start and end are both set to the first date, so the calendar selects exactly one
            ' day.
            oCalendar.SelectionStart = ldt1
            oCalendar.SelectionEnd = ldt1
            ' Builds the caption as the month name from Main.Months (indexed by month number),
            ' then the day, a comma and the year. SaveAuditTrailData passes this text to CDate, so
            ' the format must stay parseable as a date.
            BtSmallCalendar.Text = Main.Months(ldt1.Month) & " " & ldt1.Day.ToString _
            & ", " & ldt1.Year.ToString
            ' DayOfWeek.ToString gives the enum name, such as "Tuesday", not a culture-formatted
            ' name.
            LbDayOfWeek.Text = ldt1.DayOfWeek.ToString

            ' v2.0: Update the date display in the date card header
            If LbDateDisplay IsNot Nothing Then
                ' Uses the same two-space format that RePos writes into LbDateDisplay, so both
                ' paths show identical text.
                LbDateDisplay.Text = ldt1.DayOfWeek.ToString & ",  " & Main.Months(ldt1.Month) & " " & ldt1.Day.ToString & ", " & ldt1.Year.ToString
            End If

        End If


    End Sub

    ''' <summary>
    ''' Copies the current Cell into the form controls. Colours come first, then title and
    ''' telehealth fields, then the time lists, then the patient fields. Patient fields take one of
    ''' three paths: new patient, existing patient, or empty slot.
    ''' </summary>
    Private Sub LoadData()

        Dim i As Integer
        Dim lcCell0 As SchProvDay.Cell
        Dim lbTimeFrFound As Boolean

        ' Set to False before any control changes and back to True only at the end of this method.
        IsLoaded = False

        ' v9.5: Reset color selection state when loading a new appointment
        _selectedSwatchColorId = 0

        ' v2.0: Configure the new ColorMenu control
        CmColor.Items.Clear()

        ' Build color list using arColors class
        CmColor.Colors = New arColors
        ' Appends each of the fourteen configured colours whose matching IsChColor flag is set, in
        ' order 1 to 14.
        If Main.SH.IsChColor1 Then CmColor.Colors.AddColor(Main.SH.Color1)
        If Main.SH.IsChColor2 Then CmColor.Colors.AddColor(Main.SH.Color2)
        If Main.SH.IsChColor3 Then CmColor.Colors.AddColor(Main.SH.Color3)
        If Main.SH.IsChColor4 Then CmColor.Colors.AddColor(Main.SH.Color4)
        If Main.SH.IsChColor5 Then CmColor.Colors.AddColor(Main.SH.Color5)
        If Main.SH.IsChColor6 Then CmColor.Colors.AddColor(Main.SH.Color6)
        If Main.SH.IsChColor7 Then CmColor.Colors.AddColor(Main.SH.Color7)
        If Main.SH.IsChColor8 Then CmColor.Colors.AddColor(Main.SH.Color8)
        If Main.SH.IsChColor9 Then CmColor.Colors.AddColor(Main.SH.Color9)
        If Main.SH.IsChColor10 Then CmColor.Colors.AddColor(Main.SH.Color10)
        If Main.SH.IsChColor11 Then CmColor.Colors.AddColor(Main.SH.Color11)
        If Main.SH.IsChColor12 Then CmColor.Colors.AddColor(Main.SH.Color12)
        If Main.SH.IsChColor13 Then CmColor.Colors.AddColor(Main.SH.Color13)
        If Main.SH.IsChColor14 Then CmColor.Colors.AddColor(Main.SH.Color14)
        ' If no colour is enabled, all fourteen are added, so the menu and the swatches built from
        ' it never start empty.
        If CmColor.Colors.Count = 0 Then
            CmColor.Colors.AddColor(Main.SH.Color1)
            CmColor.Colors.AddColor(Main.SH.Color2)
            CmColor.Colors.AddColor(Main.SH.Color3)
            CmColor.Colors.AddColor(Main.SH.Color4)
            CmColor.Colors.AddColor(Main.SH.Color5)
            CmColor.Colors.AddColor(Main.SH.Color6)
            CmColor.Colors.AddColor(Main.SH.Color7)
            CmColor.Colors.AddColor(Main.SH.Color8)
            CmColor.Colors.AddColor(Main.SH.Color9)
            CmColor.Colors.AddColor(Main.SH.Color10)
            CmColor.Colors.AddColor(Main.SH.Color11)
            CmColor.Colors.AddColor(Main.SH.Color12)
            CmColor.Colors.AddColor(Main.SH.Color13)
            CmColor.Colors.AddColor(Main.SH.Color14)
        End If

        ' Bind colors and configure display properties
        CmColor.DataSource = CmColor.Colors
        ' The flag is raised only after DataSource is bound to the finished list.
        CmColor.IsLoadedData = True

        ' v9.5: Build parallel color swatch buttons
        BuildColorSwatches()

        ' The window title reads as the provider name, a colon, and the slot date in short date
        ' format.
        Text = Cell.ProvName.Trim() & ": " & Cell.DayDate.ToShortDateString()
        TxNotes.Text = Cell.Notes.Trim()

        ' Load visit type - set to Telehealth if VisitType field contains "Telehealth"
        If CmTelehealthVisitType IsNot Nothing Then
            ' The test is an exact match after trimming and upper-casing. "telehealth " selects
            ' index 1, while a value with extra words selects index 0.
            If Cell.VisitType.Trim.ToUpper = "TELEHEALTH" Then
                CmTelehealthVisitType.SelectedIndex = 1  ' Telehealth
            Else
                CmTelehealthVisitType.SelectedIndex = 0  ' In Person (default)
            End If
        End If

        ' Load meeting link
        If TxMeetingLink IsNot Nothing Then
            ' The meeting link field is filled regardless of the visit type selected above.
            TxMeetingLink.Text = Cell.MeetingLink.Trim()
        End If

        '--------------------------------------------------------- From Time BuildUp
        For i = 0 To SchProvDay.Count - 1

            ' The From list gets one entry per SchProvDay block, taken from its start minute, so
            ' combo index i always matches SchProvDay(i).
            lcCell0 = SchProvDay(i)
            CmTimeFr.Items.Add(GetLongTimeFromMinutes(lcCell0.TimeBlockFr))

        Next

        '-----------------------------------------------


        CmTimeFr.SelectedIndex = SelIndex

        '-------------------------------------------------------- To TIme Build Up
        lbTimeFrFound = False

        ' The To list is built the same way from each block's end minute, keeping index parity
        ' with SchProvDay.
        For i = 0 To SchProvDay.Count - 1

            lcCell0 = SchProvDay(i)
            CmTimeTo.Items.Add(GetLongTimeFromMinutes(lcCell0.TimeBlockTo))
            ' Selects the first block whose end reaches the cell's end time. With blocks ending at
            ' 540, 555 and 570 minutes and Cell.TimeTo = 560, index 2 (570) is chosen. The flag
            ' stops later blocks from overriding it. If no block reaches TimeTo, SelectedIndex
            ' keeps its prior value.
            If lcCell0.TimeBlockTo >= Cell.TimeTo And Not lbTimeFrFound Then
                lbTimeFrFound = True
                CmTimeTo.SelectedIndex = i
            End If

        Next
        '--------------------------------------------------


        TxLastName.Text = ""
        TxFirstName.Text = ""
        TxNewPatPhone.Value = ""


        ' IdPatient is reset first, so an unassigned slot or a new-patient slot leaves it empty.
        IdPatient = C_ID_EMPTY
        If Cell.IsAssigned Then


            ' For a new patient, the name and phone come straight from the cell, because no
            ' patient record exists to look up.
            If Cell.IsNewPatient Then


                RbPatient.Checked = False
                RbNewPatient.Checked = True

                TxLastName.Text = Cell.PatLastName
                TxFirstName.Text = Cell.PatFirstName
                TxNewPatPhone.Value = Cell.PatPhone

            Else


                RbPatient.Checked = True
                RbNewPatient.Checked = False


                ' The ID is handed to the patient search box, and IdPatient is read back from
                ' TxPAN._ID. The rest of the lookups use whatever ID the box holds, not
                ' Cell.IdPatient directly.
                TxPAN.ChangeID(Cell.IdPatient, False)
                IdPatient = TxPAN._ID

                ' Two lookups for the same ID. GetRowById1 supplies the copay column; GetRowById2
                ' supplies the phones and DOB. Either may be Nothing, and each is handled on its
                ' own.
                Dim drPAT As DataRow = Main.DM.Patient.GetRowById1(IdPatient)
                Dim drAIL As DataRow = Main.DM.Patient.GetRowById2(IdPatient)

                If drPAT Is Nothing Then
                    TxPatCoPay.Text = ""
                Else
                    ' DBNull copays show as an empty box.
                    TxPatCoPay.Text = If(IsDBNull(drPAT.Item("_COPAYPRI")), "", drPAT.Item("_COPAYPRI"))
                End If

                If drAIL Is Nothing Then
                    TxPatPhone.Value = ""
                    TxPatWorkPhone.Value = ""
                    TxBalance.Text = ""
                    TxDeductible.Text = ""
                    ' #12/30/1899# serves as the empty DOB. UpdatePatientIdentity omits the DOB
                    ' line when the value equals it.
                    TxDOB.Value = #12/30/1899#
                Else
                    TxPatPhone.Value = If(IsDBNull(drAIL.Item("HOMEPHONE")), "", drAIL.Item("HOMEPHONE"))
                    TxPatWorkPhone.Value = If(IsDBNull(drAIL.Item("WORKPHONE")), "", drAIL.Item("WORKPHONE"))
                    ' Defer financial summary - calendar load doesn't need it
                    DeferPatientFinancialSummary()
                    TxDOB.Value = If(IsDBNull(drAIL.Item("DOB")), #12/30/1899#, drAIL.Item("DOB"))
                End If

                ' Clears the new-patient phone so a value from an earlier load is not left behind
                ' in the hidden field.
                TxNewPatPhone.Value = ""


            End If

            ' An assigned slot keeps its own colour; an empty slot (below) gets LsSchedIdColor
            ' instead.
            CmColor.Value = Cell.IdColor

            ' Details made only of whitespace load as an empty box.
            If Cell.Details.Trim.Length = 0 Then
                TxDetails.Text = ""
            Else
                TxDetails.Text = Cell.Details.Trim
            End If


        Else


            ' An empty slot opens in existing-patient mode, ready for a search.
            RbPatient.Checked = True
            RbNewPatient.Checked = False

            CmColor.Value = LsSchedIdColor

        End If

        ' The visited flag is copied in every branch.
        ChVisited.Checked = Cell.IsVisited

        ' Set last, after every control has its loaded value.
        IsLoaded = True


    End Sub

    ''' <summary>
    ''' Rebuilds the entire layout from fixed constants and the current radio choice. It is called
    ''' again by Form_Shown once the form is visible, so it must give the same result each time it
    ''' runs.
    ''' </summary>
    Public Overrides Sub RePos()
        ' ================================================================
        ' v2.0 MODERN UI: RePos()
        ' ----------------------------------------------------------------
        ' Fixed header/footer: Identity Bar and Footer Bar.
        ' Main: TabControl + Action Rail.
        ' ================================================================

        If PnIdentityBar Is Nothing Then Return

        ' Layout is suspended on five containers and resumed in reverse order at the end, so each
        ' container lays out once instead of once per change.
        SuspendLayout()
        BsTabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        BsGroupBox1.SuspendLayout()
        BsGroupBox2.SuspendLayout()

        ' ---- Layout constants ----------------------------------------
        Const lcIdentityH As Integer = 62   ' identity bar height
        ' The footer height is subtracted from the client height to find where the body ends.
        Const lcFooterH As Integer = 60   ' footer bar height
        ' The tab control and action rail both start 8 px below the identity bar, at y = 70.
        Const lcTabTop As Integer = lcIdentityH + 8  ' tab top

        ' ---- 1. Set form height (deterministic) ----------------------
        Dim lcBasicHeight As Integer
        ' New-patient mode needs less room (530) than existing-patient mode (630). The taller
        ' height is capped at the working area minus 80, but never below 530. For example, a 600
        ' px working area gives a cap of 520, so the height becomes 530.
        If RbNewPatient.Checked Then
            lcBasicHeight = 530
        Else
            lcBasicHeight = 630
            ' Clamp to screen working area so the form always fits on screen.
            Dim lcMaxHeight As Integer = Screen.FromControl(Me).WorkingArea.Height - 80
            If lcBasicHeight > lcMaxHeight Then
                lcBasicHeight = Math.Max(530, lcMaxHeight)
            End If
        End If
        ' The form is resized only when the height differs, which avoids a resize on repeat calls.
        If ClientSize.Height <> lcBasicHeight Then
            ClientSize = New Size(ClientSize.Width, lcBasicHeight)
        End If

        ' ---- 2. Zone coordinates -------------------------------------
        Dim lcBodyBottom As Integer = ClientSize.Height - lcFooterH
        ' With height 630 the body ends at 570 and the footer buttons start at 582. At 32 px tall
        ' they end at 614, inside the 60 px footer.
        Dim lcFooterTop As Integer = lcBodyBottom + 12

        Const lcRailWidth As Integer = 158
        ' The rail is right-aligned with an 8 px margin, and the tab control fills the rest. With
        ' width 700, the rail sits at 534, the tab is 522 wide from x = 8, and a 4 px gap remains.
        Dim lcRailLeft As Integer = ClientSize.Width - lcRailWidth - 8
        Dim lcTabWidth As Integer = lcRailLeft - 12

        ' Lets Tab 1 scroll when the stacked content runs past the fixed form height.
        TabPage1.AutoScroll = True

        ClientSize = New Size(ClientSize.Width, lcBasicHeight)

        ' ============================================================
        ' IDENTITY BAR
        ' ============================================================
        PnIdentityBar.Location = New Point(0, 0)
        PnIdentityBar.Size = New Size(ClientSize.Width, lcIdentityH)

        ' Avatar circle
        Const lcAvatarSize As Integer = 42
        ' Centres the avatar vertically: (62 - 42) \ 2 = 10.
        PnAvatarCircle.Location = New Point(12, (lcIdentityH - lcAvatarSize) \ 2)
        PnAvatarCircle.Size = New Size(lcAvatarSize, lcAvatarSize)

        ' Name labels
        Const lcNameLeft As Integer = 12 + lcAvatarSize + 10
        ' The name starts at 64, which is the avatar's 12 px margin, plus its 42 px width, plus a
        ' 10 px gap.
        LbPatNameHeader.Location = New Point(lcNameLeft, 10)
        LbPatNameHeader.Size = New Size(ClientSize.Width - lcNameLeft - 12, 26)
        LbPatSubHeader.Location = New Point(lcNameLeft, 38)
        LbPatSubHeader.Size = New Size(ClientSize.Width - lcNameLeft - 12, 16)

        ' Balance badge (top-right)
        PnBalanceBadge.Size = New Size(80, 22)
        ' The badge is right-aligned and centred vertically at (62 - 22) \ 2 = 20, even though
        ' UpdatePatientIdentity later hides it.
        PnBalanceBadge.Location = New Point(ClientSize.Width - PnBalanceBadge.Width - 12, (lcIdentityH - PnBalanceBadge.Height) \ 2)

        ' ============================================================
        ' FOOTER BAR
        ' ============================================================
        PnFooterBar.Location = New Point(0, lcBodyBottom)
        PnFooterBar.Size = New Size(ClientSize.Width, lcFooterH)
        Const lcBtnHeight As Integer = 32
        BtDelete.Size = New Size(84, lcBtnHeight)
        ' Delete and Recurrence are chained from the left edge. Save is anchored to the right
        ' edge, with Cancel placed just to its left.
        BtDelete.Location = New Point(12, lcFooterTop)
        BtRecurrence.Size = New Size(110, lcBtnHeight)
        BtRecurrence.Location = New Point(BtDelete.Right + 6, lcFooterTop)
        BtSave.Size = New Size(90, lcBtnHeight)
        BtSave.Location = New Point(ClientSize.Width - BtSave.Width - 12, lcFooterTop)
        BtCancel.Size = New Size(82, lcBtnHeight)
        BtCancel.Location = New Point(BtSave.Left - BtCancel.Width - 8, lcFooterTop)

        ' ============================================================
        ' TAB CONTROL
        ' ============================================================
        BsTabControl1.Location = New Point(8, lcTabTop)
        ' The tab control runs from y = 70 down to 6 px above the footer.
        BsTabControl1.Size = New Size(lcTabWidth, lcBodyBottom - lcTabTop - 6)
        BsTabControl1.BringToFront()

        ' ============================================================
        ' QUICK ACTION RAIL
        ' ============================================================
        PnActionRail.Location = New Point(lcRailLeft, lcTabTop)
        PnActionRail.Size = New Size(lcRailWidth, lcBodyBottom - lcTabTop - 6)
        PnActionRail.BringToFront()

        ' Layout buttons inside rail
        Const lcRailPad As Integer = 10
        Const lcRailBtnW As Integer = lcRailWidth - lcRailPad * 2   ' 138 px
        Const lcRailBtnH As Integer = 30
        Const lcRailGap As Integer = 5
        ' lcRailY is the running top for the next rail control.
        Dim lcRailY As Integer = lcRailPad

        ' Instructions header
        LbActionRailHeader.Location = New Point(lcRailPad, lcRailY)
        LbActionRailHeader.Size = New Size(lcRailBtnW, 16)
        lcRailY += 20

        ' Instructions buttons - positioned below the header
        For Each lcb As Control In {_btCms1500, _btWorkersComp, _btUb04}
            ' The three instruction buttons always take space, 35 px apart (30 height plus 5 gap),
            ' whether or not they are visible.
            lcb.Size = New Size(lcRailBtnW, lcRailBtnH)
            lcb.Location = New Point(lcRailPad, lcRailY)
            lcRailY += lcRailBtnH + lcRailGap
        Next

        ' Copay button - styled as a card
        lcRailY += 4  ' Extra space before button
        BtCopayCollect.Size = New Size(lcRailBtnW, lcRailBtnH)
        BtCopayCollect.Location = New Point(lcRailPad, lcRailY)
        lcRailY += lcRailBtnH + 10

        ' Other Actions header
        _pnRailDivider.Location = New Point(lcRailPad, lcRailY)
        _pnRailDivider.Size = New Size(lcRailBtnW, 1)
        lcRailY += 8

        _lbActionsHeader.Location = New Point(lcRailPad, lcRailY)
        _lbActionsHeader.Size = New Size(lcRailBtnW, 16)
        lcRailY += 20

        ' Other Actions buttons - positioned below the header, visible ones only
        For Each lcb As Control In {BtRepProcedures, BtNotes, BtRptSuperBill, BtPrint, BtToDoList}
            ' Only visible buttons advance lcRailY, so hidden actions leave no gap in the column.
            If lcb.Visible Then
                lcb.Size = New Size(lcRailBtnW, lcRailBtnH)
                lcb.Location = New Point(lcRailPad, lcRailY)
                lcRailY += lcRailBtnH + lcRailGap
            End If
        Next

        ' ============================================================
        ' TAB 2 - Details editor fills the tab
        ' ============================================================
        TxDetails.Location = New Point(6, 6)
        ' The details editor fills Tab 2, leaving a 6 px margin on every side.
        TxDetails.Size = New Size(TabPage2.ClientSize.Width - 12, TabPage2.ClientSize.Height - 12)

        ' ============================================================
        ' TAB 1 (Details) - Linear single-column layout
        ' ============================================================
        Dim PAGEINNERWIDTH As Integer = TabPage1.ClientSize.Width
        Const lcPad As Integer = 10
        ' lcInnerW is the usable column width after 10 px padding on both sides of Tab 1.
        Dim lcInnerW As Integer = PAGEINNERWIDTH - lcPad * 2

        ' Hide the original hidden GroupBoxes to prevent ghost elements
        BsGroupBox1.Location = New Point(-2000, 0)
        BsGroupBox1.Size = New Size(10, 10)
        BsGroupBox2.Location = New Point(-2000, 0)
        BsGroupBox2.Size = New Size(10, 10)

        ' Start position - single column, no headers
        Dim lcY As Integer = lcPad

        ' --- Patient Type Segmented Toggle ------------------------
        Const lcSegH As Integer = 32
        PnPatientTypeBar.Location = New Point(lcPad, lcY)
        PnPatientTypeBar.Size = New Size(lcInnerW, lcSegH)
        BtSegExisting.Location = New Point(2, 2)
        ' Each segment gets half the width minus 3. With lcInnerW = 500, both are 247 wide, at x =
        ' 2 and x = 251.
        BtSegExisting.Size = New Size(lcInnerW \ 2 - 3, lcSegH - 4)
        BtSegNew.Location = New Point(lcInnerW \ 2 + 1, 2)
        BtSegNew.Size = New Size(lcInnerW \ 2 - 3, lcSegH - 4)
        lcY += lcSegH + 8

        ' Only one patient mode's controls are shown. The other mode's controls are hidden here,
        ' so they take no vertical space.
        If RbPatient.Checked Then
            ' EXISTING PATIENT - patient search box, full width
            ' Cache whether this patient has notes so we know if the Info button should highlight.
            Dim lcHasPatNotes As Boolean = _patientHasDbNotes
            Dim PAN_H As Integer = 28
            Dim lcPatBtnW As Integer = 28
            Dim SEE_NOTES_W As Integer = 82
            TxPAN.Location = New Point(lcPad, lcY)
            ' The search box leaves room for the 28 px button and the 82 px badge. With lcInnerW =
            ' 500, the box spans 10 to 396, the button 398 to 426, and the badge 428 to 510, with
            ' a 2 px gap on each side.
            TxPAN.Size = New Size(lcInnerW - lcPatBtnW - SEE_NOTES_W - 4, PAN_H)
            TxPAN.Visible = True
            Me.BtSmPatient.Location = New Point(lcPad + TxPAN.Width + 2, lcY + 1)
            Me.BtSmPatient.Size = New Size(lcPatBtnW, PAN_H - 2)
            Me.BtSmPatient.Visible = True
            ' Position the SEE NOTES badge to the right of TxPAN
            PnSeeNotesBadge.Size = New Size(SEE_NOTES_W, PAN_H)
            PnSeeNotesBadge.Location = New Point(lcPad + lcInnerW - SEE_NOTES_W, lcY)
            PnSeeNotesBadge.Visible = True
            ' Find the badge's button and update its appearance.
            Dim _notesBtn As Button = Nothing
            ' Takes the first Button child of the badge panel and ignores any others.
            For Each _ctrl As Control In PnSeeNotesBadge.Controls
                If TypeOf _ctrl Is Button Then _notesBtn = DirectCast(_ctrl, Button) : Exit For
            Next
            If _notesBtn IsNot Nothing Then
                ' With notes present, the button is highlighted and clickable; without them, it is
                ' greyed out and disabled.
                If lcHasPatNotes Then
                    _notesBtn.Text = "⚠ Notes"
                    _notesBtn.BackColor = Color.FromArgb(255, 243, 220)
                    _notesBtn.ForeColor = Color.FromArgb(100, 55, 0)
                    _notesBtn.FlatAppearance.BorderColor = Color.FromArgb(210, 130, 30)
                    _notesBtn.Cursor = Cursors.Hand
                    _notesBtn.Enabled = True
                Else
                    _notesBtn.Text = "Notes"
                    _notesBtn.BackColor = Color.FromArgb(235, 235, 235)
                    _notesBtn.ForeColor = Color.FromArgb(170, 170, 170)
                    _notesBtn.FlatAppearance.BorderColor = Color.FromArgb(200, 200, 200)
                    _notesBtn.Cursor = Cursors.Default
                    _notesBtn.Enabled = False
                End If
            End If
            LbPatNotes.Visible = False
            lcY += PAN_H + 6

            ' Hide new patient controls
            BtAddNewPatient.Visible = False
            Label8.Visible = False
            TxLastName.Visible = False
            Label9.Visible = False
            TxFirstName.Visible = False
            Label10.Visible = False
            TxNewPatPhone.Visible = False
        Else
            ' NEW PATIENT - three-column: Last, First, Phone
            TxPAN.Visible = False
            Me.BtSmPatient.Visible = False
            LbPatNotes.Visible = False
            PnSeeNotesBadge.Visible = False

            Const FIELD_H As Integer = 28
            Const LBL_H As Integer = 14

            ' Three columns
            Dim colW As Integer = (lcInnerW - 8) \ 3

            ' Labels
            Label8.Location = New Point(lcPad, lcY)
            Label8.Size = New Size(colW, LBL_H)
            Label8.Visible = True
            ' Three equal columns with 4 px gutters: colW = (lcInnerW - 8) \ 3. With lcInnerW =
            ' 500, colW is 164, and the columns start at 10, 178 and 346, with the last one ending
            ' at 510.
            TxLastName.Location = New Point(lcPad, lcY + LBL_H + 1)
            TxLastName.Size = New Size(colW, FIELD_H)
            TxLastName.Visible = True

            Label9.Location = New Point(lcPad + colW + 4, lcY)
            Label9.Size = New Size(colW, LBL_H)
            Label9.Visible = True
            TxFirstName.Location = New Point(lcPad + colW + 4, lcY + LBL_H + 1)
            TxFirstName.Size = New Size(colW, FIELD_H)
            TxFirstName.Visible = True

            Label10.Location = New Point(lcPad + (colW + 4) * 2, lcY)
            Label10.Size = New Size(colW, LBL_H)
            Label10.Visible = True
            TxNewPatPhone.Location = New Point(lcPad + (colW + 4) * 2, lcY + LBL_H + 1)
            TxNewPatPhone.Size = New Size(colW, FIELD_H)
            TxNewPatPhone.Visible = True

            ' Advances past the label, the 1 px gap, the field and 6 px of spacing.
            lcY += LBL_H + 1 + FIELD_H + 6

            ' Add New Patient button
            Const lcAddPatBtnW As Integer = 128
            ' The Add New Patient button is right-aligned under the phone column.
            BtAddNewPatient.Location = New Point(lcPad + lcInnerW - lcAddPatBtnW, lcY)
            BtAddNewPatient.Size = New Size(lcAddPatBtnW, 26)
            BtAddNewPatient.Visible = True
            lcY += 30
        End If

        lcY += 6

        ' Color label and color swatches section
        Const lcSwatchBtnH As Integer = 34

        ' Flat colour section - no group header label
        Label2.Visible = False

        ' v9.5: Position color swatch buttons in a wrapping flat panel
        PnColorSwatches.Location = New Point(lcPad, lcY)
        PnColorSwatches.Visible = True
        BuildColorSwatches() ' also called in LoadData
        Const lcSwatchH As Integer = lcSwatchBtnH
        ' Swatches wrap at eight per row, with at least one row. Fourteen swatches need 2 rows,
        ' giving a panel height of 2 * 34 + 4 = 72.
        Dim lcSwatchRows As Integer = Math.Max(1, CInt(Math.Ceiling(_swatchButtons.Count / 8.0)))
        Dim lcSwatchPnlH As Integer = lcSwatchRows * lcSwatchH + (lcSwatchRows - 1) * 4
        PnColorSwatches.Size = New Size(lcInnerW, lcSwatchPnlH)
        LayoutColorSwatches()
        UpdateSwatchSelection() ' Highlight the currently selected swatch
        lcY += lcSwatchPnlH + 8

        ' --- Visit Details Header -------------------------------------
        Dim lcVisitLbH As Integer = Math.Max(14, TextRenderer.MeasureText(LbVisitDetails.Text, LbVisitDetails.Font).Height)
        ' The header height is measured from its font and text, with a minimum of 14, so larger
        ' fonts push the date card down instead of overlapping it.
        LbVisitDetails.Location = New Point(lcPad, lcY)
        LbVisitDetails.Size = New Size(160, lcVisitLbH)
        lcY += lcVisitLbH + 6

        ' --- Date Card with Navigation --------------------------------
        Const lcDateCardH As Integer = 32
        PnDateCardNew.Location = New Point(lcPad, lcY)
        PnDateCardNew.Size = New Size(lcInnerW, lcDateCardH)

        ' Position the navigation buttons within PnDateCardNew panel
        Const lcNavBtnW As Integer = 26
        ' Centres the 22 px nav buttons in the 32 px card: (32 - 22) \ 2 = 5.
        BtPrevDay.Location = New Point(2, (lcDateCardH - 22) \ 2)
        BtPrevDay.Size = New Size(lcNavBtnW, 22)
        BtPrevDay.Text = "<"
        BtPrevDay.Font = New Font("Microsoft Sans Serif", 9.0!, FontStyle.Bold)

        LbDateDisplay.Location = New Point(lcNavBtnW + 4, 0)
        ' The date label fills the space between the two nav buttons, with 30 px reserved on each
        ' side.
        LbDateDisplay.Size = New Size(lcInnerW - (lcNavBtnW + 4) * 2, lcDateCardH)

        ' Set date display directly
        Try
            ' If reading Main.SH or Main.Months throws, the calendar button's text is used
            ' instead. If that text is also blank, the label keeps whatever it already showed.
            Dim dtFirst1 As Date = Main.SH.FirstDate
            LbDateDisplay.Text = dtFirst1.DayOfWeek.ToString & ",  " & Main.Months(dtFirst1.Month) & " " & dtFirst1.Day.ToString & ", " & dtFirst1.Year.ToString
        Catch
            ' Fallback to the button text
            If BtSmallCalendar IsNot Nothing AndAlso BtSmallCalendar.Text.Trim.Length > 0 Then
                LbDateDisplay.Text = BtSmallCalendar.Text
            End If
        End Try

        ' The next-day button mirrors the previous-day button, placed at the card's right edge.
        BtNextDay.Location = New Point(lcInnerW - lcNavBtnW - 2, (lcDateCardH - 22) \ 2)
        BtNextDay.Size = New Size(lcNavBtnW, 22)
        BtNextDay.Text = ">"
        BtNextDay.Font = New Font("Microsoft Sans Serif", 9.0!, FontStyle.Bold)
        lcY += lcDateCardH + 6

        ' --- Time Dropdowns and Visited Checkbox ----------------------
        Dim lcTimeRowY As Integer = lcY
        ' lcX1 is a horizontal cursor along the time row. From pad 10, the controls land at: label
        ' 10, From 42, dash 132, To 152, checkbox 246.
        Dim lcTimeComboW As Integer = 84
        Dim lcLabelW As Integer = 30
        Dim lcX1 As Integer = lcPad

        ' "From:" label
        Label1.Location = New Point(lcX1, lcTimeRowY + 3)
        Label1.Size = New Size(lcLabelW, 18)
        lcX1 += lcLabelW + 2

        ' From dropdown
        CmTimeFr.Location = New Point(lcX1, lcTimeRowY)
        CmTimeFr.Size = New Size(lcTimeComboW, 22)
        lcX1 += lcTimeComboW + 6

        ' Dash separator
        Label5.Location = New Point(lcX1, lcTimeRowY + 3)
        Label5.Size = New Size(18, 18)
        lcX1 += 20

        ' To dropdown
        CmTimeTo.Location = New Point(lcX1, lcTimeRowY)
        CmTimeTo.Size = New Size(lcTimeComboW, 22)
        lcX1 += lcTimeComboW + 10

        ' Visited checkbox - compact
        ChVisited.Location = New Point(lcX1, lcTimeRowY + 2)
        ' The checkbox stretches to 2 px short of the inner right edge, whatever width the time
        ' controls leave.
        ChVisited.Size = New Size(lcInnerW - lcX1 + lcPad - 2, 18)
        lcY += 28

        ' --- Telehealth Visit Type and Meeting Link -------------------
        ' Single-line layout: [Visit:] [Combo] [Meeting:] [Link...] [Open]
        If LbTelehealthVisitType IsNot Nothing Then
            ' When the telehealth label does not exist, the whole row is skipped and uses no
            ' vertical space.
            Const lcCmVTypeW As Integer = 120
            Const lcBtOpenW As Integer = 78
            LbTelehealthVisitType.Location = New Point(lcPad, lcY + 4)
            LbTelehealthVisitType.Size = New Size(60, 18)
            CmTelehealthVisitType.Location = New Point(lcPad + 65, lcY)
            CmTelehealthVisitType.Size = New Size(lcCmVTypeW, 22)
            LbMeetingLink.Location = New Point(CmTelehealthVisitType.Right + 8, lcY + 4)
            LbMeetingLink.Size = New Size(75, 18)
            ' The Open button is placed before the link box so the box can fill the gap up to its
            ' Left, with a minimum width of 80.
            BtOpenMeetingLink.Location = New Point(lcPad + lcInnerW - lcBtOpenW, lcY - 1)
            BtOpenMeetingLink.Size = New Size(lcBtOpenW, 24)
            TxMeetingLink.Location = New Point(LbMeetingLink.Right + 4, lcY)
            TxMeetingLink.Size = New Size(Math.Max(80, BtOpenMeetingLink.Left - LbMeetingLink.Right - 8), 22)
            LbTelehealthVisitType.Visible = True
            CmTelehealthVisitType.Visible = True
            LbMeetingLink.Visible = True
            TxMeetingLink.Visible = True
            BtOpenMeetingLink.Visible = True
            lcY += 30
        End If

        ' --- Segmented Visit Type Toggle ------------------------------
        ' We position the visit type panel with full width and let
        ' LayoutVisitTypeButtons() lay out the buttons in the available space
        PnVisitTypeRow.Location = New Point(lcPad, lcY)
        PnVisitTypeRow.Size = New Size(lcInnerW, 26)

        ' The visit-type panel's width is passed in so the buttons share exactly the width given
        ' to the panel.
        LayoutVisitTypeButtons(lcInnerW)
        lcY += 32

        ' --- Notes Section ---------------------------------------
        Const lcNotesH As Integer = 24
        ' The Notes label has a fixed 46 px width; the text box starts 48 px in and takes the rest
        ' of the row.
        LbNotes.Text = "Notes:"
        LbNotes.AutoSize = False
        LbNotes.Location = New Point(lcPad, lcY + 4)
        LbNotes.Size = New Size(46, 16)
        TxNotes.Location = New Point(lcPad + 48, lcY)
        TxNotes.Size = New Size(lcInnerW - 48, lcNotesH)
        lcY += lcNotesH + 8


        ' ============================================================
        ' PATIENT SUMMARY STRIP (below Notes at lcY)
        ' ============================================================
        LayoutPatientSummaryStrip(lcPad, lcY, lcInnerW)

        ' ============================================================
        ' CALENDAR POPUP
        ' ============================================================
        ' The popup is placed in form coordinates: the date card's point in TabPage1 moved by the
        ' page's place in the tab control and the tab control's on the form. No screen coordinates:
        ' they would make TabPage1's window before the form's (RePos runs from the constructor),
        ' and Mono then leaves that window outside the tab control, so the page never showed.
        ' This must run after the date card is positioned above.
        oCalendar.Location = New Point(BsTabControl1.Left + TabPage1.Left + PnDateCardNew.Left, BsTabControl1.Top + TabPage1.Top + PnDateCardNew.Bottom + 4)

        ' ============================================================
        ' APPLY MODERN STYLES
        ' ============================================================
        ApplyModernStyles()

        ' Update patient identity header
        UpdatePatientIdentity()

        ' Inner containers resume first, each followed by PerformLayout, working outward. The tab
        ' control and the form resume without an extra layout pass.
        BsGroupBox2.ResumeLayout(performLayout:=False)
        BsGroupBox2.PerformLayout()
        BsGroupBox1.ResumeLayout(performLayout:=False)
        BsGroupBox1.PerformLayout()
        TabPage1.ResumeLayout(performLayout:=False)
        TabPage1.PerformLayout()
        BsTabControl1.ResumeLayout(performLayout:=False)
        ResumeLayout(performLayout:=False)

        ' Bring calendar to front if it was expanded
        If CalendarExpanded Then
            ' The tab control and rail were brought to front above, so the calendar must be raised
            ' again here or they would cover it.
            oCalendar.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Records a schedule audit entry for IdPatient, dated from the calendar button text. Modes
    ''' C_NEW, C_EDIT and C_DELETE map to "Add", "Edit" and "Delete"; any other mode records an
    ''' empty action.
    ''' </summary>
    Private Sub SaveAuditTrailData(ByVal FMode As Integer)


        Dim lcString As String

        lcString = ""

        If FMode = C_EDIT Then
            ' An edit is logged only when the trimmed calendar text differs from FDateCalender, so
            ' edits that keep the same date write nothing.
            If FDateCalender = Trim(BtSmallCalendar.Text) Then Exit Sub
        End If

        If FMode = C_NEW Then
            lcString = "Add"
        ElseIf FMode = C_EDIT Then
            lcString = "Edit"
        ElseIf FMode = C_DELETE Then
            lcString = "Delete"
        End If

        ' The date is parsed from the button text with CDate, relying on the format
        ' RefreshCalendarData writes.
        Main.DM.SaveAuditTrailData(DataManager.AuditTrailModule.Schedules, _
        IdPatient, CDate(Trim(BtSmallCalendar.Text)), "", lcString)

    End Sub

    ''' <summary>
    ''' Runs once the form is visible and sizes are final.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Set before anything else; HandleDestroyed uses this flag to decide whether to unlock the
        ' record.
        HasBeenShown = True

        ' Layout runs again here because the handle and real client size now exist, so the
        ' screen-based height cap and the measured text heights are accurate.
        RePos()

        ' Start deferred load now that form is visible - keeps opening fast
        StartDeferredPatientFinancialSummary()

    End Sub

    ''' <summary>
    ''' Runs whenever the window handle goes away, including after Close.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

        ' Clean up the deferred financial summary timer to avoid ObjectDisposedException
        If _financialSummaryTimer IsNot Nothing Then
            ' The timer is stopped before disposal and then cleared, so a later run of this
            ' handler skips it.
            _financialSummaryTimer.Stop()
            _financialSummaryTimer.Dispose()
            _financialSummaryTimer = Nothing
        End If

        ' The record is unlocked and deregistered from Main.RF only for a form that was shown; a
        ' form destroyed before Shown skips both calls.
        If HasBeenShown Then
            Main.DM.RecordUnLock(Cell.Id, 2)
            Main.RF.Close(Me)
        End If


    End Sub

    Private Sub BtHeaderClose_Click(sender As Object, e As EventArgs) Handles BtHeaderClose.Click
        ' Closing destroys the handle, which runs the cleanup in Form_HandleDestroyed.
        Me.Close()
    End Sub

    Private Sub BtCopayCollect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCopayCollect.Click

        ' The deferred financial load is paused before the copay dialog opens. TxDOB may still
        ' hold the empty #12/30/1899# value.
        PauseDeferredPatientFinancialSummary()
        Dim FrChildNew As New FrCoPay(IdPatient, TxPAN.TempPAN, TxPAN.FullName, TxDOB.Value, 0)
        Main.RF.Run(FrChildNew)
        FrChildNew = Nothing

    End Sub

    ''' <summary>
    ''' Opens a new-patient editor prefilled with the typed name and DOB. On OK, it reloads phones,
    ''' copay, balance, deductible and DOB for the created patient.
    ''' </summary>
    Private Sub BtAddNewPatient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAddNewPatient.Click

        Dim FrChildNew As FrPatientEdit

        FrChildNew = New FrPatientEdit(C_NEW, 0)
        FrChildNew.TxLastName.Text = TxLastName.Text
        FrChildNew.TxFirstName.Text = TxFirstName.Text
        FrChildNew.TxDOB.Value = TxDOB.Value
        If FrChildNew.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim drPAT As DataRow = Main.DM.Patient.GetRowById1(FrChildNew.IdPatient)
            Dim drAIL As DataRow = Main.DM.Patient.GetRowById2(FrChildNew.IdPatient)

            TxPatPhone.Value = drAIL.Item("HOMEPHONE")
            TxPatWorkPhone.Value = drAIL.Item("WORKPHONE")
            TxPatCoPay.Text = drPAT.Item("_COPAYPRI")

            ' Balance uses the format "###,##0.00", so 1234.5 shows as "$ 1,234.50".
            TxBalance.Text = "$ " & Main.DM.GetPatientPortionByPatient(FrChildNew.IdPatient).ToString("###,##0.00")
            TxDeductible.Text = Main.DM.GetDeductibleString(FrChildNew.IdPatient)
            TxDOB.Value = drAIL.Item("DOB")

            ' SetControls runs after every field is filled, so it sees the new patient's values.
            SetControls()

            BtSave.Focus()

        End If

    End Sub


    ' ================================================================
    ' v2.0 MODERN UI: Patient Identity Panel Management
    ' ================================================================

    ' Updates the identity panel with current patient information
    Private Sub UpdatePatientIdentity()

        ' Skips all work when the identity bar has not been created.
        If PnIdentityBar Is Nothing Then Return

        Dim lcFullName As String = ""
        Dim lcSubInfo As String = ""
        Dim lcIdLabel As String = ""

        If RbNewPatient.Checked Then
            ' New patient - show the typed name, or "New Patient" as the main name
            lcFullName = (TxLastName.Text.Trim() & ", " & TxFirstName.Text.Trim()).Trim(" "c, ","c)
            ' Trimming spaces and commas removes the separator when a part is missing: a last name
            ' with a blank first name gives "Lee, ", which becomes "Lee". Both blank gives "New
            ' Patient".
            If lcFullName.Length = 0 Then lcFullName = "New Patient"
        Else
            ' Existing patient - prefer live search text, then fall back to the
            ' selected schedule cell so the header retains the last chosen patient.
            If TxPAN IsNot Nothing Then lcFullName = TxPAN.FullName.Trim()
            ' Falls back to the name stored on the schedule cell when the search box has no name.
            If lcFullName.Length = 0 AndAlso Cell IsNot Nothing Then
                lcFullName = (Cell.PatLastName.Trim() & ", " & Cell.PatFirstName.Trim()).Trim(" "c, ","c)
            End If
            If lcFullName.Length = 0 Then lcFullName = "Select a Patient"
            ' Format DOB as MM/dd/yyyy
            If TxDOB IsNot Nothing AndAlso TxDOB.Value.CompareTo(#12/30/1899#) <> 0 Then
                ' The DOB appears only when it differs from the empty #12/30/1899# value.
                lcSubInfo = TxDOB.Value.ToString("MM/dd/yyyy")
            End If
            If TxBalance IsNot Nothing Then
                Dim bal As String = TxBalance.Text.Trim()
            End If
            If TxPatCoPay IsNot Nothing Then
                Dim cp As String = TxPatCoPay.Text.Trim()
            End If
            If TxDeductible IsNot Nothing Then
                Dim dd As String = TxDeductible.Text.Trim()
            End If
            ' Show patient ID
            If IdPatient > 0 Then
                ' Zero or negative IDs show no ID label.
                lcIdLabel = "ID# " & IdPatient.ToString()
            End If
        End If

        ' Update name label (uppercase for clinical scanability)
        If LbPatNameHeader IsNot Nothing Then
            LbPatNameHeader.Text = lcFullName.ToUpper()
        End If

        ' Update avatar initials
        If LbAvatarInitials IsNot Nothing Then
            ' Initials are taken from the un-uppercased name; GetPatientInitials upper-cases them
            ' itself.
            LbAvatarInitials.Text = GetPatientInitials(lcFullName)
        End If

        ' Update sub-info label (DOB + ID)
        If LbPatSubHeader IsNot Nothing Then
            ' DOB and ID are joined with three spaces, such as "DOB: 01/02/1990   ID# 42". If
            ' either is missing, only the other appears.
            Dim parts As New System.Text.StringBuilder()
            If lcSubInfo.Length > 0 Then parts.Append("DOB: " & lcSubInfo)
            If lcIdLabel.Length > 0 Then
                If parts.Length > 0 Then parts.Append("   ")
                parts.Append(lcIdLabel)
            End If
            LbPatSubHeader.Text = parts.ToString()
        End If

        ' Hide the duplicate balance badge - financials are in the summary strip
        If PnBalanceBadge IsNot Nothing Then
            ' The badge is always hidden here, even though RePos still sizes and places it.
            PnBalanceBadge.Visible = False
        End If

        ' NOTE: avatar and identity panel positioning is handled by RePos()

        ' Update patient summary strip
        RefreshPatientSummaryStrip()

    End Sub

    ' Extracts initials from a full name (e.g., "Smith, John" -> "SJ")
    Private Function GetPatientInitials(ByVal lcFullName As String) As String
        ' Splits on commas. "Lee, ann" gives "LA". A name with no comma gives one letter, so "NEW
        ' PATIENT" gives "N". An empty name gives "?". With extra commas, only the first two parts
        ' are used.
        Dim parts() As String = lcFullName.Split(","c)
        Dim initials As String = ""

        If parts.Length >= 2 Then
            ' Format: "LastName, FirstName"
            Dim lastName As String = parts(0).Trim()
            Dim firstName As String = parts(1).Trim()
            If lastName.Length > 0 Then initials &= Char.ToUpper(lastName(0)).ToString()
            If firstName.Length > 0 Then initials &= Char.ToUpper(firstName(0)).ToString()
        ElseIf lcFullName.Length > 0 Then
            ' Single name or unformatted
            initials = Char.ToUpper(lcFullName(0)).ToString()
        End If

        Return If(initials.Length > 0, initials, "?")
    End Function


    ' Paint event for avatar circle background
    Private Sub PnAvatarCircle_Paint(sender As Object, e As PaintEventArgs)
        ' Enable smooth circular rendering
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Draw the circle in the panel's BackColor with smooth edges.
        Dim pn As Panel = CType(sender, Panel)
        ' The circle is inset by 1 px and sized width - 3, so the antialiased edge stays inside
        ' the panel instead of being clipped.
        Using brush As New SolidBrush(pn.BackColor)
            e.Graphics.FillEllipse(brush, 1, 1, pn.Width - 3, pn.Height - 3)
        End Using
    End Sub


End Class
