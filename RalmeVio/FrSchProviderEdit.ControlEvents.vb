' Drives a dialog that edits one provider schedule cell. SetControls is the central refresh: it
' switches the inputs between an existing-patient lookup (TxPAN) and a typed new patient, and it
' enables buttons from access rights and the LC_ switches. The radio-button, lookup and calendar
' handlers change shared state such as IdPatient, CalendarExpanded and SH.FirstDate, then call
' SetControls. Save copies the opened cell's fields onto the slot at the chosen start time before
' overwriting them with form values. Each claim button checks the patient, pauses the deferred
' financial-summary timer, runs a modal claim form and then restarts the timer.
Partial Public Class FrSchProviderEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Sets colors on a WinForms Button or a BtZentevel; any other control type passes through
    ''' unchanged. A plain Button also gets flat style with no border, while a BtZentevel gets its
    ''' TextColor instead of ForeColor.
    ''' </summary>
    Private Sub StyleFlatButton(bt As Control, backColor As Color, foreColor As Color, borderColor As Color, Optional isPrimary As Boolean = False)
        If TypeOf bt Is Button Then
            Dim flatButton = DirectCast(bt, Button)
            flatButton.FlatStyle = FlatStyle.Flat
            flatButton.FlatAppearance.BorderSize = 0
            flatButton.BackColor = backColor
            flatButton.ForeColor = foreColor
            Return
        End If
        If TypeOf bt Is BtZentevel Then
            Dim zentevelButton = DirectCast(bt, BtZentevel)
            zentevelButton.TextColor = foreColor
            zentevelButton.BackColor = backColor
            ' isPrimary only affects BtZentevel buttons; plain Buttons return before this point.
            zentevelButton.NotifyDefault(isPrimary)
        End If
    End Sub

    ''' <summary>
    ''' Only hides the strip, and skips it when it is Nothing, so every SetControls pass leaves it
    ''' hidden.
    ''' </summary>
    Private Sub UpdatePatientStrip()
        If PnPatientStrip IsNot Nothing Then PnPatientStrip.Visible = False
    End Sub

    ''' <summary>
    ''' Delegates to UpdatePatientIdentity, which LoadDeferredPatientFinancialSummary also calls
    ''' after it fills balance and deductible.
    ''' </summary>
    Private Sub UpdateHeaderText()
        UpdatePatientIdentity()
    End Sub

    ''' <summary>
    ''' Recomputes visibility and enabled state from CalendarExpanded, Mode, the two radio buttons,
    ''' TxPAN.ID, IdPatient and rights. Later blocks override earlier ones: in C_NEW mode the name
    ''' fields are first enabled, but the RbPatient block disables them again. The method ends by
    ''' refreshing the strip, styles, header and layout, so each caller also gets RePos.
    ''' </summary>
    Private Sub SetControls()
        ' An expanded calendar hides the small-calendar and day-step buttons and comes to the
        ' front; a collapsed one reverses this.
        If CalendarExpanded Then
            oCalendar.Visible = True
            BtSmallCalendar.Visible = False
            BtPrevDay.Visible = False
            BtNextDay.Visible = False
            oCalendar.BringToFront()
        Else
            oCalendar.Visible = False
            BtSmallCalendar.Visible = True
            BtPrevDay.Visible = True
            BtNextDay.Visible = True
            BtPrevDay.BringToFront()
            BtNextDay.BringToFront()
        End If

        ' In C_NEW mode Delete stays off whatever the rights are; otherwise it follows the ENSCH
        ' right's CanDelete.
        If Mode = C_NEW Then
            TxFirstName.Enabled = True
            TxLastName.Enabled = True
            TxNewPatPhone.Enabled = True
            LbPatNotes.Visible = False
            _patientHasDbNotes = False
            BtDelete.Enabled = False
        Else
            BtDelete.Enabled = SC.GetRight("ENSCH").CanDelete
            If RbNewPatient.Checked Then
                LbPatNotes.Visible = False
                _patientHasDbNotes = False
            End If
        End If
        ' Save follows the ENSCH right's CanEdit in both modes.
        BtSave.Enabled = SC.GetRight("ENSCH").CanEdit

        If RbPatient.Checked Then
            TxPAN.Enabled = True
            TxLastName.Enabled = False
            TxFirstName.Enabled = False
            TxNewPatPhone.Enabled = False
            TxPatPhone.Enabled = True
            TxPatWorkPhone.Enabled = True

            ' A lookup ID above 0 means an existing patient is picked; with no pick, the notes
            ' label, patient button, super bill and print are all turned off.
            If TxPAN.ID > 0 Then
                If RbPatient.Checked Then
                    Dim drPat2 As DataRow = DM.Patient.GetRowById2(TxPAN.ID)
                    ' The flag is False when the row is Nothing, the ISNOTE column is missing or
                    ' the value is DBNull; only a stored true value shows the notes label.
                    Dim isNote As Boolean =
                        drPat2 IsNot Nothing AndAlso drPat2.Table.Columns.Contains("ISNOTE") AndAlso
                        Not IsDBNull(drPat2("ISNOTE")) AndAlso CBool(drPat2("ISNOTE"))
                    LbPatNotes.Visible = isNote
                    _patientHasDbNotes = isNote
                End If

                BtSmPatient.Enabled = True
                ' The super bill button needs both LC_SuperBill and the ENREPORT right's
                ' EnRptPatient.
                If LC_SuperBill Then
                    BtRptSuperBill.Enabled = SC.GetRight("ENREPORT").EnRptPatient
                 Else
                    BtRptSuperBill.Enabled = False
                End If

                BtPrint.Enabled = SC.GetRight("ENREPORT").EnRptSch
            Else
                LbPatNotes.Visible = False
                _patientHasDbNotes = False
                BtSmPatient.Enabled = False
                BtRptSuperBill.Enabled = False
                BtPrint.Enabled = False

                BtPrint.Enabled = False
            End If
        End If

        ' In the new-patient state the lookup and existing-patient phones are disabled and the
        ' typed name and phone fields are enabled. Print and the patient button are off here,
        ' while the super bill can still be enabled.
        If RbNewPatient.Checked Then
            TxPAN.Enabled = False
            TxLastName.Enabled = True
            TxFirstName.Enabled = True
            TxNewPatPhone.Enabled = True
            TxPatPhone.Enabled = False
            TxPatWorkPhone.Enabled = False

            BtSmPatient.Enabled = False
            If LC_SuperBill Then
                BtRptSuperBill.Enabled = SC.GetRight("ENREPORT").EnRptPatient
            Else
                BtRptSuperBill.Enabled = False
            End If
            BtPrint.Enabled = False
        End If
        ' These buttons follow IdPatient rather than the radio buttons. The claim buttons also
        ' need the ENCLAIM right's CanEdit. For example, IdPatient = C_ID_EMPTY disables all
        ' seven.
        If IdPatient = C_ID_EMPTY Then
            _btCms1500.Enabled = False
            _btWorkersComp.Enabled = False
            _btUb04.Enabled = False
            BtRecurrence.Enabled = False
            BtRepProcedures.Enabled = False
            BtNotes.Enabled = False
            BtToDoList.Enabled = False
        Else
            Dim claimAllowed As Boolean = SC.GetRight("ENCLAIM").CanEdit
            _btCms1500.Enabled = claimAllowed
            _btWorkersComp.Enabled = claimAllowed
            _btUb04.Enabled = claimAllowed
            BtRecurrence.Enabled = True
            BtRepProcedures.Enabled = True
            BtNotes.Enabled = True
            BtToDoList.Enabled = True
        End If
        ' Visibility is set after the enabled state, so a hidden button can still be enabled.
        BtRptSuperBill.Visible = LC_SuperBill
        BtToDoList.Visible = LC_Task_Reminders
        BtNotes.Visible = LC_Notes
        UpdatePatientStrip()
        ApplyModernStyles()
        UpdateHeaderText()
        RePos()
    End Sub
    ''' <summary>
    ''' Optionally warns about the provider of record, checks the patient input, builds the saved
    ''' cell from the chosen time range, persists it with an audit entry, refreshes schedules and
    ''' closes with OK.
    ''' </summary>
    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click

        ' lsCell holds the cell as it was opened, so its fields can be copied onto the slot chosen
        ' below.
        Dim lsCell As SchProvDay.Cell = Cell

        ' When SI.IsWarnProvSched is on and a patient is picked, the patient's IDPHYSPROV in
        ' PATIENT2 is compared with the cell's provider. Answering No clears the lookup and both
        ' phones and keeps the dialog open.
        If SI.IsWarnProvSched Then
            If TxPAN.ID <> 0 Then
                ' The query uses IdPatient, which the lookup and RbPatient handlers set from
                ' TxPAN._ID.
                If DM.GetDataFieldInt("SELECT IDPHYSPROV FROM PATIENT2 WHERE ID = " & IdPatient) <> Cell.IdProv Then
                    If MsgBox("This Patient does not have this provider as their provider of record. Are you sure you want to proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        TxPAN.FullName = ""
                        TxPAN.ID = 0
                        TxPatPhone.Text = ""
                        TxPatWorkPhone.Text = ""
                        TxPAN.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' A new patient needs at least a first or a last name, and an existing patient a lookup id
        ' of 1 or more. Otherwise focus moves to the field and the form stays open.
        If RbNewPatient.Checked Then
            If TxFirstName.Text.Trim.Length = 0 And TxLastName.Text.Trim.Length = 0 Then
                TxLastName.Focus()
                Exit Sub
            End If
        ElseIf TxPAN._ID < 1 OrElse TxPAN.ID = 0 Then
            TxPAN.Focus()
            Exit Sub
        End If

        ' The saved cell is the slot at CmTimeFr's index, with TimeTo stretched to the TimeBlockTo
        ' of the slot at CmTimeTo's index. For example, start index 2 and end index 4 give slot
        ' 2's cell ending at slot 4's block end. CmTimeFr's handler keeps the end index at or
        ' above the start index.
        Cell = SchProvDay(CmTimeFr.SelectedIndex)
        Cell.TimeTo = SchProvDay(CmTimeTo.SelectedIndex).TimeBlockTo
        ' Id, provider, patient and other fields come from the opened cell, so the record keeps
        ' its identity when the start slot moved. Only DayDate is taken from the calendar
        ' selection.
        Cell.Id = lsCell.Id
        Cell.IdProv = lsCell.IdProv
        Cell.IdPatient = lsCell.IdPatient
        Cell.ProvName = lsCell.ProvName

        Cell.DayDate = oCalendar.SelectionStart
        Cell.PatFirstName = lsCell.PatFirstName
        Cell.PatLastName = lsCell.PatLastName
        Cell.IsNewPatient = lsCell.IsNewPatient
        Cell.PatPhone = lsCell.PatPhone
        Cell.Notes = lsCell.Notes
        Cell.IsAssigned = lsCell.IsAssigned
        Cell.IdRec = lsCell.IdRec
        Cell.Details = lsCell.Details
        Cell.IdColor = GetSelectedColorId()
        Cell.PatientGroup = lsCell.PatientGroup
        Cell.VisitType = lsCell.VisitType
        Cell.MeetingLink = lsCell.MeetingLink

        ' The chosen color is also kept in LsSchedIdColor.
        LsSchedIdColor = Cell.IdColor

        ' A new patient is stored with IdPatient 0 and the typed, trimmed names and phone.
        If RbNewPatient.Checked Then
            Cell.IdPatient = 0
            Cell.IsNewPatient = True
            Cell.PatFirstName = TxFirstName.Text.Trim
            Cell.PatLastName = TxLastName.Text.Trim
            Cell.PatPhone = TxNewPatPhone.Value
        Else
            ' An existing patient's name and phone are cleared from the cell because the patient
            ' record supplies them.
            Cell.IdPatient = TxPAN.ID
            Cell.IsNewPatient = False
            Cell.PatFirstName = ""
            Cell.PatLastName = ""
            Cell.PatPhone = ""
        End If

        ' Every save marks the cell assigned and as the first patient cell, whatever the opened
        ' cell held.
        Cell.IsAssigned = True
        Cell.IsFirstPatientCell = True
        Cell.Notes = TxNotes.Text.Trim
        Cell.IsVisited = ChVisited.Checked
        Cell.Details = TxDetails.Text.Trim
        ' Index 1 of the visit-type combo means TELEHEALTH. Any other index, or a missing combo,
        ' gives OFFICE.
        If CmTelehealthVisitType IsNot Nothing AndAlso CmTelehealthVisitType.SelectedIndex = 1 Then
            Cell.VisitType = "TELEHEALTH"
        Else
            Cell.VisitType = "OFFICE"
        End If
        If TxMeetingLink IsNot Nothing Then
            Cell.MeetingLink = TxMeetingLink.Text.Trim
        Else
            Cell.MeetingLink = ""
        End If

        SH.SaveProvTimeCell(Cell, False)
        ' The audit entry uses the current Mode, so a new and an edited cell are logged
        ' differently.
        SaveAuditTrailData(Mode)

        ' In week view FirstDate is moved to the week's first day before the refresh.
        If SchedulesView = SchTypes.Week Then
            SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
        End If

        RF.RefreshData(RF.C_Schedules, 1)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks the color id by precedence: a swatch id above 0, then the combo item when the index is
    ''' within Colors, then an existing cell color above 0, and last CmColor.Value. For example,
    ''' swatch 0, index -1 and Cell.IdColor 5 return 5.
    ''' </summary>
    Private Function GetSelectedColorId() As Integer
        If _selectedSwatchColorId > 0 Then Return _selectedSwatchColorId
        If CmColor.SelectedIndex >= 0 AndAlso CmColor.Colors IsNot Nothing AndAlso CmColor.SelectedIndex < CmColor.Colors.Count Then
            Return CmColor.Colors(CmColor.SelectedIndex).Id
        End If
        If Cell IsNot Nothing AndAlso Cell.IdColor > 0 Then Return Cell.IdColor
        Return CmColor.Value
    End Function

    ''' <summary>
    ''' Cancel moves FirstDate to the week start in week view, or to the cell's day otherwise. In
    ''' C_NEW mode it removes the cell with SH.DeleteProvTimeCell before refreshing, and it closes
    ''' with Cancel.
    ''' </summary>
    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        If SchedulesView = SchTypes.Week Then
            SH.FirstDate = GetFirstDayOfWeek(SH.FirstDate)
        Else
            SH.FirstDate = Cell.DayDate
        End If
        If Mode = C_NEW Then
            SH.DeleteProvTimeCell(Cell)
            RF.RefreshData(RF.C_Schedules, -1)
        Else
            RF.RefreshData(RF.C_Schedules, 0)
        End If
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The confirmation names the lookup's full name for an existing patient, or "Last, First" from
    ''' the typed fields. On Yes the cell is deleted, audited as C_DELETE and refreshed, and the
    ''' form closes without setting DialogResult.
    ''' </summary>
    Private Sub BtDelete_Click(sender As Object, e As EventArgs) Handles BtDelete.Click
        Dim sPatient As String
        If RbPatient.Checked Then
            sPatient = TxPAN._FullName.Trim()
        Else
            sPatient = TxLastName.Text.Trim() & ", " & TxFirstName.Text.Trim()
        End If
        If MsgBox("Delete Patient " & sPatient & " ?", CStl(292), "Delete Schedule") = C_MB_YES Then
            SH.DeleteProvTimeCell(Cell)
            SaveAuditTrailData(C_DELETE)
            RF.RefreshData(RF.C_Schedules, -1)
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks the patient the same way ValidatePatientForClaim does, then lets SelectClaimType pick
    ''' a CMS-1500 or UB-04 form. For a new patient with a last name, the user may create the record
    ''' in FrPatientEdit; declining, or getting back an id below 1, aborts.
    ''' </summary>
    Private Sub BtAddClaim_Click(sender As Object, e As EventArgs) Handles BtAddClaim.Click
        LsDtClaimServ1 = Cell.DayDate
        LsDtClaimServ2 = Cell.DayDate
        If RbNewPatient.Checked Then
            If TxLastName.Text.Trim = "" Then
                TxLastName.Focus()
                Exit Sub
            Else
                If MsgBox("Patient is not in the database, would you like to add the record now?", CStl(68), C_ZENTEVEL) = MsgBoxResult.Yes Then

                    Dim patientEditForm As New FrPatientEdit(C_NEW, 0)

                    patientEditForm.TxFirstName.Text = Me.TxFirstName.Text.Trim()
                    patientEditForm.TxLastName.Text = Me.TxLastName.Text.Trim()

                    RF.RunModal(patientEditForm)

                    If patientEditForm.IdPatient < 1 Then Exit Sub
                    Cell.IdPatient = patientEditForm.IdPatient

                    TxFirstName.Text = patientEditForm.TxFirstName.Text.Trim()
                    TxLastName.Text = patientEditForm.TxLastName.Text.Trim()

                Else
                    Exit Sub
                End If
            End If
        Else
            If TxPAN.ID = 0 Then
                TxPAN.Focus()
                Exit Sub
            End If
        End If
        Cell.IsNewPatient = False
        PauseDeferredPatientFinancialSummary()
        WaitShow()

        Dim vbCancelledVisit As Boolean = False
        ' A claim type matching neither case runs no form, leaving vbCancelledVisit False, so
        ' Visited still gets checked.
        Dim claimType As SelectedClaimType = SelectClaimType()
        Select Case claimType
            Case SelectedClaimType.CMS1500_ICD10
                Dim frClaim As New FrClaimEdit(0, IdPatient, True, 0)
                RF.RunModal(frClaim)
                vbCancelledVisit = frClaim.IsCancelledVisit
                frClaim = Nothing
            Case SelectedClaimType.UB04_ICD10
                Dim frClaimUB04 As New FrClaimUB04Edit(0, IdPatient, True)
                RF.RunModal(frClaimUB04)
                vbCancelledVisit = False
                frClaimUB04 = Nothing
        End Select

        ' Visited is ticked unless the CMS-1500 form reports a cancelled visit.
        ChVisited.Checked = Not vbCancelledVisit

        WaitDelete()
        StartDeferredPatientFinancialSummary()
    End Sub

    ''' <summary>
    ''' Shared check for the three claim buttons. It sets both service dates to the cell's day, and
    ''' it may create the patient record through FrPatientEdit. It returns False, with focus moved,
    ''' when no usable patient exists, and on success clears Cell.IsNewPatient.
    ''' </summary>
    Private Function ValidatePatientForClaim() As Boolean
        LsDtClaimServ1 = Cell.DayDate
        LsDtClaimServ2 = Cell.DayDate
        If RbNewPatient.Checked Then
            If TxLastName.Text.Trim = "" Then
                TxLastName.Focus()
                Return False
            Else
                If MsgBox("Patient is not in the database, would you like to add the record now?", CStl(68), C_ZENTEVEL) = MsgBoxResult.Yes Then

                    Dim patientEditForm As New FrPatientEdit(C_NEW, 0)

                    patientEditForm.TxFirstName.Text = Me.TxFirstName.Text.Trim()
                    patientEditForm.TxLastName.Text = Me.TxLastName.Text.Trim()

                    RF.RunModal(patientEditForm)

                    If patientEditForm.IdPatient < 1 Then Return False
                    Cell.IdPatient = patientEditForm.IdPatient

                    TxFirstName.Text = patientEditForm.TxFirstName.Text.Trim()
                    TxLastName.Text = patientEditForm.TxLastName.Text.Trim()

                Else
                    Return False
                End If
            End If
        Else
            If TxPAN.ID = 0 Then
                TxPAN.Focus()
                Return False
            End If
        End If
        Cell.IsNewPatient = False
        Return True
    End Function

    ''' <summary>
    ''' Returns the lowest INSURDETAILS ID among the patient's active detail rows whose insurer type
    ''' equals the workers' comp type id. A NULL insurer type counts as 0. The caller treats a
    ''' result below 1 as none found.
    ''' </summary>
    Private Function GetSchedulerWorkersCompInsurId() As Integer
        Dim sql As String =
            "SELECT IDET.ID FROM INSURDETAILS IDET " &
            "INNER JOIN INSUR I ON I.ID = IDET.IDINSUR " &
            "WHERE IDET.IDPATIENT = " & IdPatient.ToString &
            " AND IDET.ISACTIVE " &
            " AND IFNULL(I.IDINSTYPE,0) = " & DM.InsTypePB33.IdWorkersComp.ToString &
            " ORDER BY IDET.ID LIMIT 1"
        Return DM.GetDataFieldInt(sql)
    End Function

    ''' <summary>
    ''' The claim form gets 0 as its last argument, whereas the workers' comp button passes an
    ''' insurance detail id there.
    ''' </summary>
    Private Sub BtCms1500_Click(sender As Object, e As EventArgs)
        If Not ValidatePatientForClaim() Then Return
        PauseDeferredPatientFinancialSummary()
        WaitShow()
        Dim frClaim As New FrClaimEdit(0, IdPatient, True, 0)
        RF.RunModal(frClaim)
        ChVisited.Checked = Not frClaim.IsCancelledVisit
        frClaim = Nothing
        WaitDelete()
        StartDeferredPatientFinancialSummary()
    End Sub

    ''' <summary>
    ''' The insurance detail lookup runs before WaitShow. When none is found the message shows and
    ''' the summary timer is restarted before returning, so a paused summary still loads.
    ''' </summary>
    Private Sub BtWorkersComp_Click(sender As Object, e As EventArgs)
        If Not ValidatePatientForClaim() Then Return
        PauseDeferredPatientFinancialSummary()
        Dim idInsurDetail As Integer = GetSchedulerWorkersCompInsurId()
        If idInsurDetail < 1 Then
            MsgBox("No active Workers' Comp insurance found for this patient.", MsgBoxStyle.Information, C_ZENTEVEL)
            StartDeferredPatientFinancialSummary()
            Return
        End If
        WaitShow()
        Dim frClaim As New FrClaimEdit(0, IdPatient, True, idInsurDetail)
        RF.RunModal(frClaim)
        ChVisited.Checked = Not frClaim.IsCancelledVisit
        frClaim = Nothing
        WaitDelete()
        StartDeferredPatientFinancialSummary()
    End Sub

    Private Sub BtUb04_Click(sender As Object, e As EventArgs)
        If Not ValidatePatientForClaim() Then Return
        PauseDeferredPatientFinancialSummary()
        WaitShow()
        Dim frClaimUB04 As New FrClaimUB04Edit(0, IdPatient, True)
        RF.RunModal(frClaimUB04)
        ' Visited is always set after a UB-04 claim, whatever the claim form did.
        ChVisited.Checked = True
        frClaimUB04 = Nothing
        WaitDelete()
        StartDeferredPatientFinancialSummary()
    End Sub

    ''' <summary>
    ''' Needs a lookup id above 0 and a successful record lock on PATIENTS; a failed lock exits
    ''' silently. The patient form opens through RF.Run rather than RunModal.
    ''' </summary>
    Private Sub BtSmPatient_Click(sender As Object, e As EventArgs) Handles BtSmPatient.Click
        If TxPAN.ID <= 0 Then Exit Sub
        If Not DM.RecordLock(TxPAN.ID, Tables.PATIENTS) Then Exit Sub
        Dim frPatient As New FrPatientEdit(C_EDIT, TxPAN.ID)
        RF.Run(frPatient)
        frPatient = Nothing
    End Sub

    ''' <summary>
    ''' Builds arRecurrences from the current selection: the patient, the provider, the slot times
    ''' and a range that starts and ends on the cell's day. It then opens FrSchRecurrence, unlocks
    ''' the schedule record and cleans up like Cancel, closing with Cancel.
    ''' </summary>
    Private Sub BtRecurrence_Click(sender As Object, e As EventArgs) Handles BtRecurrence.Click
        If IdPatient = C_ID_EMPTY Then Exit Sub
        Dim lsData As New arRecurrences
        ' The recurrence data is loaded with the IdRec of the start slot, not of the opened cell.
        lsData.LoadPatientData(IdPatient, SchProvDay(CmTimeFr.SelectedIndex).IdRec)
        lsData.IdPatient = IdPatient
        lsData.IdProvider = Cell.IdProv
        lsData.PatFullName = TxPAN.FullName.Trim
        lsData.ProvFullName = Cell.ProvName.Trim
        lsData.ItemLast.AppFr = SchProvDay(CmTimeFr.SelectedIndex).TimeFr
        lsData.ItemLast.AppTo = SchProvDay(CmTimeTo.SelectedIndex).TimeTo
        lsData.PatPAN = TxPAN.TempPAN.Trim
        lsData.ItemLast.RangeFr = Cell.DayDate
        lsData.ItemLast.RangeTo = Cell.DayDate
        lsData.IdColor = CmColor.Value

        Dim frSch As New FrSchRecurrence(lsData, SchProvDay)
        RF.Run(frSch)
        DM.RecordUnLock(Cell.Id, Tables.SCHEDULES)
        If Mode = C_NEW Then
            SH.DeleteProvTimeCell(Cell)
            RF.RefreshData(RF.C_Schedules, -1)
        Else
            RF.RefreshData(RF.C_Schedules, 0)
        End If
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Repeats the patient's latest non-UB-04 claim on the cell's day. On OK in FrSchRepProcedure,
    ''' a copy is saved with ID 0, billing and paid flags cleared and BALANCE reset to TOTALCHARG.
    ''' Each transaction line is then copied onto the new claim id with the cell's day as its
    ''' service dates.
    ''' </summary>
    Private Sub BtRepProcedures_Click(sender As Object, e As EventArgs) Handles BtRepProcedures.Click
        If Cell.IsNewPatient Then Exit Sub
        Dim drvClaim As DataRowView
        Dim vbClaimId As Integer
        Dim i As Integer
        Dim vwClaim As DataView

        WaitShow()

        ' This runs even when no prior claim is found below.
        Cell.PatLastName = TxPAN.FullName

        ' "!ISUB04" excludes UB-04 claims, and the FILEDATE ordering makes the last row the most
        ' recently filed.
        vwClaim = DM.GetData("select * from CLAIMS where IDPATIENT=" & IdPatient.ToString & " and !ISUB04" & " order by FILEDATE")
        If vwClaim.Count = 0 Then
            WaitDelete()
            MsgBox("There are no prior claims for this patient", vbInformation, C_ZENTEVEL)
            Exit Sub
        End If

        ' DOS becomes the cell's day and FILEDATE today on the view row. In this method they are
        ' written only through the save in the OK branch.
        drvClaim = vwClaim(vwClaim.Count - 1)
        drvClaim("DOS") = Cell.DayDate
        vbClaimId = CInt(drvClaim("ID"))
        Dim vwTrans As DataView = DM.GetData("select * from TRANSACT where IDCLAIMS=" & vbClaimId.ToString)
        If Not IsDBNull(drvClaim("HOSPFROM")) Then drvClaim("HOSPFROM") = CDate(drvClaim("HOSPFROM"))
        If Not IsDBNull(drvClaim("HOSPTO")) Then drvClaim("HOSPTO") = CDate(drvClaim("HOSPTO"))
        drvClaim("FILEDATE") = Today

        WaitDelete()
        Dim frProc As New FrSchRepProcedure(vbClaimId)
        If frProc.ShowDialog() = DialogResult.OK Then
            WaitShow()
            ' Zeroing ID before SaveRowById yields the id that the copied transactions are then
            ' attached to.
            drvClaim("ID") = 0
            drvClaim("EPROCESSED") = False
            drvClaim("PROCESSED") = False
            drvClaim("PAID") = False
            drvClaim("BALANCE") = CDec(drvClaim("TOTALCHARG"))
            drvClaim("ISPRIBILL") = False
            drvClaim("ISSECBILL") = False
            drvClaim("ISTERBILL") = False
            drvClaim("ISINDBILL") = False
            drvClaim("ISPATBILL") = False
            drvClaim("ISPRIPAID") = False
            drvClaim("ISSECPAID") = False
            drvClaim("ISTERPAID") = False
            drvClaim("ISINDPAID") = False
            drvClaim("ISPATPAID") = False
            drvClaim("ISPRIADJ") = False
            drvClaim("ISSECADJ") = False
            drvClaim("ISTERADJ") = False
            drvClaim("ISINDADJ") = False
            drvClaim("ISPAYNREC") = False
            drvClaim("ISNOTBILL") = False
            Dim SavedClaimId = DM.Claims.SaveRowById(drvClaim.Row, 0)

            'update PAYMENTS and INSADJ tables when INSURANCE field in CLAIMS table was changed
            UpdatePaynAdjAfterInsuranceChanged(SavedClaimId)

            ' Each line gets ID 0, the new claim id and both service dates set to the cell's day,
            ' then is saved one by one.
            If vwTrans.Count > 0 Then
                Dim drv As DataRowView
                For i = 0 To vwTrans.Count - 1
                    drv = vwTrans(i)
                    drv("ID") = 0
                    drv("IDCLAIMS") = SavedClaimId
                    drv("SERVFROM") = Cell.DayDate
                    drv("SERVTO") = Cell.DayDate
                    DM.Transact.SaveRowById(drv.Row, 0)
                Next
            End If
            ChVisited.Checked = True
            RF.RefreshData(RF.C_Claims, 1)
            WaitDelete()
        End If
    End Sub

    ''' <summary>
    ''' With SI.IsPart the partner app runs only if PartNotes.Save returns True; otherwise FrNotes
    ''' opens with the patient's full name. The wait cursor is reset in both cases.
    ''' </summary>
    Private Sub BtNotes_Click(sender As Object, e As EventArgs) Handles BtNotes.Click
        If IdPatient < 1 Then Exit Sub
        Cursor = Cursors.WaitCursor
        If SI.IsPart Then
            Dim lsPart As PartNotes
            lsPart = New PartNotes(IdPatient)
            If lsPart.Save Then
                lsPart.RunPartnerApp()
            End If
            lsPart = Nothing
        Else
            WaitShow()
            Dim arNotes As FrNotes
            arNotes = New FrNotes(IdPatient, DM.Patient.GetFullName(IdPatient))
            RF.Run(arNotes)
            arNotes = Nothing
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub BtRptSuperBill_Click(sender As Object, e As EventArgs) Handles BtRptSuperBill.Click
        If Not IsInstalledPrinters() Then Exit Sub

        WaitShow()
        Dim rptSuperBill As FrSuperBill
        ' Passes True as the last argument in both cases.
        If RbNewPatient.Checked Then
            ' A new patient has no record yet, so the typed names and phone are passed in
            ' directly.
            rptSuperBill = New FrSuperBill(IdPatient, TxLastName.Text.Trim, TxFirstName.Text.Trim, TxNewPatPhone.Text.Trim, True)
        Else
            rptSuperBill = New FrSuperBill(IdPatient, True)
        End If
        RF.Run(rptSuperBill)
    End Sub

    Private Sub SavePatientDefaults()
        If IdPatient = 0 Then
        End If
    End Sub

    ''' <summary>
    ''' Ignored until IsLoaded. Choosing a new patient sets IdPatient to C_ID_EMPTY, so SetControls
    ''' disables the buttons that need a patient.
    ''' </summary>
    Private Sub RbNewPatient_CheckedChanged(sender As Object, e As EventArgs) Handles RbNewPatient.CheckedChanged
        If Not IsLoaded Then Exit Sub
        If RbNewPatient.Checked Then
            IdPatient = C_ID_EMPTY
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' Choosing an existing patient takes IdPatient from the lookup's _ID, which may still be unset
    ''' if nothing was picked.
    ''' </summary>
    Private Sub RbPatient_CheckedChanged(sender As Object, e As EventArgs) Handles RbPatient.CheckedChanged
        If Not IsLoaded Then Exit Sub
        If RbPatient.Checked Then
            IdPatient = TxPAN._ID
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' Selecting a patient forces the existing-patient state and fills phones, copay, balance,
    ''' deductible and DOB from two patient rows; DBNull text values show as empty. The balance is
    ''' loaded at once here, for example 1234.5 shown as "$ 1,234.50".
    ''' </summary>
    Private Sub TxPAN_ValueChanged(ByRef data As spLookUpPatientControl.bsLookUpResultData) Handles TxPAN.ValueChanged
        If Not IsLoaded Then Exit Sub

        ' When these values change, their CheckedChanged handlers also run SetControls before the
        ' final call below.
        RbPatient.Checked = True
        RbNewPatient.Checked = False
        IdPatient = TxPAN._ID
        Dim patientRow As DataRow = DM.Patient.GetRowById1(IdPatient)
        Dim patientRow2 As DataRow = DM.Patient.GetRowById2(IdPatient)
        TxPatPhone.Value = If(IsDBNull(patientRow2("HOMEPHONE")), "", CStr(patientRow2("HOMEPHONE")))
        TxPatWorkPhone.Value = If(IsDBNull(patientRow2("WORKPHONE")), "", CStr(patientRow2("WORKPHONE")))
        TxPatCoPay.Text = If(IsDBNull(patientRow("_COPAYPRI")), "", CStr(patientRow("_COPAYPRI")))
        TxBalance.Text = "$ " & DM.GetPatientPortionByPatient(IdPatient).ToString("###,##0.00")
        TxDeductible.Text = DM.GetDeductibleString(IdPatient)
        TxDOB.Value = If(IsDBNull(patientRow2("DOB")), #12/30/1899#, CDate(patientRow2("DOB")))

        SetControls()
        BtSave.Focus()
    End Sub

    ''' <summary>
    ''' Focusing any new-patient field switches to the new-patient state. Through
    ''' RbNewPatient_CheckedChanged this clears IdPatient once the form is loaded.
    ''' </summary>
    Private Sub TxPhone_GotFocus(sender As Object, e As EventArgs) Handles TxNewPatPhone.GotFocus
        RbPatient.Checked = False
        RbNewPatient.Checked = True
        TxPAN.Enabled = False
    End Sub

    Private Sub TxFirstName_GotFocus(sender As Object, e As EventArgs) Handles TxFirstName.GotFocus
        RbPatient.Checked = False
        RbNewPatient.Checked = True
        TxPAN.Enabled = False
    End Sub

    Private Sub TxLastName_GotFocus(sender As Object, e As EventArgs) Handles TxLastName.GotFocus
        RbPatient.Checked = False
        RbNewPatient.Checked = True
        TxPAN.Enabled = False
    End Sub

    ''' <summary>
    ''' Focusing the lookup disables the new-patient fields but leaves the radio buttons unchanged.
    ''' </summary>
    Private Sub TxPAN_GotFocus(sender As Object, e As EventArgs) Handles TxPAN.GotFocus
        TxFirstName.Enabled = False
        TxLastName.Enabled = False
        TxNewPatPhone.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps the end index at or above the start. For example, start 5 with end 3 sets the end to
    ''' 5.
    ''' </summary>
    Private Sub CmTimeFr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmTimeFr.SelectedIndexChanged
        If Not IsLoaded Then Exit Sub
        If CmTimeFr.SelectedIndex > CmTimeTo.SelectedIndex Then
            CmTimeTo.SelectedIndex = CmTimeFr.SelectedIndex
        End If
    End Sub

    Private Sub CmTimeTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmTimeTo.SelectedIndexChanged
        If Not IsLoaded Then Exit Sub

    End Sub

    Private Sub BtSmallCalendar_Click(sender As Object, e As EventArgs) Handles BtSmallCalendar.Click
        CalendarExpanded = True
        SetControls()
        oCalendar.Focus()
    End Sub

    ''' <summary>
    ''' Steps back from the current date and reloads. If the reload leaves SH.FirstDate at the
    ''' starting date, the next pass tries one day further back, up to 30 days. For example, if -1
    ''' is put back to the start date, the next pass tries -2 from it.
    ''' </summary>
    Private Sub BtPrevDay_Click(sender As Object, e As EventArgs) Handles BtPrevDay.Click
        Dim lCnt As Integer = -1
        Do While lCnt >= -30
            Dim lDate As Date = SH.FirstDate
            SH.FirstDate = SH.FirstDate.AddDays(lCnt)
            ReLoadData()
            If lDate = SH.FirstDate Then
                lCnt = lCnt - 1
            Else
                Exit Do
            End If
        Loop
        RefreshCalendarData()
        RePos()
    End Sub

    ''' <summary>
    ''' Moves forward exactly one day with a single reload, with no retry and no RePos.
    ''' </summary>
    Private Sub BtNextDay_Click(sender As Object, e As EventArgs) Handles BtNextDay.Click
        SH.FirstDate = SH.FirstDate.AddDays(1)
        ReLoadData()
        RefreshCalendarData()
    End Sub

    Private Sub oCalendar_HandleCreated(sender As Object, e As EventArgs) Handles oCalendar.GotFocus
        oCalendar.Invalidate()
    End Sub

    ''' <summary>
    ''' Enter commits the calendar selection to SH.FirstDate and reloads. Escape resets the
    ''' selection to SH.FirstDate without reloading. Both keys collapse the calendar.
    ''' </summary>
    Private Sub oCalendar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles oCalendar.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                e.Handled = True
                CalendarExpanded = False
                SH.FirstDate = oCalendar.SelectionStart
                SetControls()
                RefreshCalendarData()
                ReLoadData()
            Case Chr(27)
                e.Handled = True
                CalendarExpanded = False
                oCalendar.SelectionStart = SH.FirstDate
                SetControls()
                RefreshCalendarData()
        End Select
    End Sub

    ''' <summary>
    ''' A release inside a fixed pixel rectangle of the calendar commits the selection like Enter;
    ''' releases elsewhere leave it expanded.
    ''' </summary>
    Private Sub oCalendar_MouseDown(sender As Object, e As MouseEventArgs) Handles oCalendar.MouseUp
        Dim lPoint As Point = oCalendar.PointToClient(MousePosition)
        Dim gridX As Integer = lPoint.X
        Dim gridY As Integer = lPoint.Y
        If gridY > 45 And gridY < 139 And gridX > 1 And gridX < 282 Then
            CalendarExpanded = False
            SH.FirstDate = oCalendar.SelectionStart
            SetControls()
            ReLoadData()
            RefreshCalendarData()
        End If
    End Sub

    ''' <summary>
    ''' Tracks the month of the current selection in MonthCur.
    ''' </summary>
    Private Sub oCalendar_DateChanged(sender As Object, e As DateRangeEventArgs) Handles oCalendar.DateChanged
        Dim vbDay As Date = oCalendar.SelectionStart
        If MonthCur <> vbDay.Month Then
            MonthCur = vbDay.Month
        End If
    End Sub

    ''' <summary>
    ''' Clicking the day label expands the calendar, just like the small-calendar button.
    ''' </summary>
    Private Sub LbDayOfWeek_Click(sender As Object, e As EventArgs) Handles LbDayOfWeek.Click
        CalendarExpanded = True
        SetControls()
        oCalendar.Focus()
    End Sub

    Private Sub oCalendar_LostFocus(sender As Object, e As EventArgs) Handles oCalendar.LostFocus
    End Sub

    ''' <summary>
    ''' Runs the future schedule report for IdPatient from SH.FirstDate and disposes it afterwards.
    ''' </summary>
    Private Sub BtPrint_Click(sender As Object, e As EventArgs) Handles BtPrint.Click
        If Not IsInstalledPrinters() Then Exit Sub
        Dim Rpt As RptFutureSch
        Rpt = New RptFutureSch(IdPatient, SH.FirstDate)
        Rpt.RunReport()
        Rpt.Dispose()
        Rpt = Nothing
    End Sub

    ''' <summary>
    ''' On OK the row from fr.rwTodoList is saved through TD and the task data reloaded and checked;
    ''' the form is disposed either way.
    ''' </summary>
    Private Sub BtToDoList_Click(sender As Object, e As EventArgs) Handles BtToDoList.Click
        If IdPatient < 1 Then Exit Sub

        Dim lsRw As New TodoListRow
        Dim fr As New FrTodoEdit(C_NEW, Today.Date, lsRw, IdPatient)
        If fr.ShowDialog() = DialogResult.OK Then
            TD.InitFrTodoList()
            lsRw = fr.rwTodoList
            TD.SaveNewRow(lsRw)
            TD.LoadTodoData()
            TD.CheckHighTasks()
        End If
        fr.Dispose()
    End Sub

#Region "Deferred Financial Summary"
    ''' <summary>
    ''' Records which patient's balance and deductible to load later and shows "..." placeholders,
    ''' without starting the timer. With no patient it clears both fields and cancels any pending
    ''' load.
    ''' </summary>
    Private Sub DeferPatientFinancialSummary()
        If IdPatient < 1 Then
            _deferredFinancialPatientId = C_ID_EMPTY
            _isFinancialSummaryDeferred = False
            TxBalance.Text = ""
            TxDeductible.Text = ""
            Return
        End If

        _deferredFinancialPatientId = IdPatient
        _isFinancialSummaryDeferred = True
        TxBalance.Text = "..."
        TxDeductible.Text = "..."
    End Sub

    ''' <summary>
    ''' Acts only while a load is deferred. The timer is created on first use with 750 ms. Stop then
    ''' Start restarts the countdown, so repeated calls push the load back.
    ''' </summary>
    Private Sub StartDeferredPatientFinancialSummary()
        If Not _isFinancialSummaryDeferred Then Return
        If _financialSummaryTimer Is Nothing Then
            _financialSummaryTimer = New Timer()
            _financialSummaryTimer.Interval = 750
        End If
        _financialSummaryTimer.Stop()
        _financialSummaryTimer.Start()
    End Sub

    Private Sub PauseDeferredPatientFinancialSummary()
        ' Stopping keeps the deferred flag, so a later StartDeferredPatientFinancialSummary
        ' resumes the wait.
        If _financialSummaryTimer IsNot Nothing Then _financialSummaryTimer.Stop()
    End Sub

    Private Sub FinancialSummaryTimer_Tick(sender As Object, e As EventArgs) Handles _financialSummaryTimer.Tick
        ' The timer is stopped first so each start yields one load.
        PauseDeferredPatientFinancialSummary()
        LoadDeferredPatientFinancialSummary()
    End Sub

    ''' <summary>
    ''' The flag is cleared before the checks, so each deferral loads at most once. For example, if
    ''' patient 12 was deferred and the user then picked 15, nothing is loaded. The load is also
    ''' skipped after the form is disposed.
    ''' </summary>
    Private Sub LoadDeferredPatientFinancialSummary()
        If Not _isFinancialSummaryDeferred Then Return

        Dim patientId As Integer = _deferredFinancialPatientId
        _isFinancialSummaryDeferred = False
        If patientId < 1 OrElse patientId <> IdPatient OrElse Me.IsDisposed Then Return

        TxBalance.Text = "$ " & DM.GetPatientPortionByPatient(patientId).ToString("###,##0.00")
        TxDeductible.Text = DM.GetDeductibleString(patientId)
        ' Refresh header with financial data
        UpdatePatientIdentity()
    End Sub
#End Region
End Class
