' Backs the claim workspace of the revenue-cycle form: it loads the claim list, opens and closes a
' single-claim workspace, and edits or deletes follow-up timeline notes and their to-do tasks.
' LoadData runs one grouped query over CLAIMS and TRANSACT and stores the result in dv. The
' selection helpers read the one selected, non-group row of GridClaims. ShowWorkspaceMode and
' ShowSummaryMode set the IsWorkspaceOpen, WorkspaceClaimId, WorkspaceIsDirty and
' IsLoadingWorkspace flags, which WorkspaceFieldChanged reads to track unsaved edits. Every change
' to the database is a concatenated SQL string; text values are quoted through SqlText, and each
' successful write is followed by a reload of the notes grid and the timeline.
Imports System.Threading
Imports RalmeVio.Utilities.SharedClasses

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

#Region " Definitions"

#End Region

    ''' <summary>
    ''' Removes pending to-do tasks for one patient that refer to a claim, either through IDCLAIMS
    ''' or through task text in the shape built by GetActionCenterFollowUpTaskText when a patient
    ''' name is present. Example: keepTaskId 15, idClaim 42, idPatient 7 removes every pending task
    ''' of patient 7 tied to claim 42 except task 15.
    ''' </summary>
    Private Sub DeleteDuplicateActionCenterFollowUpTasks(keepTaskId As Integer, idClaim As Integer, idPatient As Integer)
        ' A non-positive claim or patient id means there is no scope to restrict to, so nothing is
        ' deleted.
        If idClaim <= 0 OrElse idPatient <= 0 Then Exit Sub

        ' Tasks already marked DONE are kept. A NULL IDCLAIMS counts as 0 and so never matches a
        ' real claim id. The % wildcards let any patient name and note text surround "(Claim 42)".
        Dim sql As String = "DELETE FROM TODOLIST " &
                            "WHERE (!DONE) " &
                            "AND IDPAT = " & idPatient.ToString &
                            " AND (IFNULL(IDCLAIMS,0) = " & idClaim.ToString &
                            " OR TEXT LIKE " & SqlText("Action Center follow-up:%(Claim " & idClaim.ToString & ")%") & ")"

        ' With keepTaskId 0 or less, every matching pending task is removed, including the current
        ' one.
        If keepTaskId > 0 Then
            sql &= " AND ID <> " & keepTaskId.ToString
        End If

        Main.DM.Execute(sql)
    End Sub

    ''' <summary>
    ''' Builds the to-do text from its parts. Example: "Doe, Jane", 42 and "call back" give "Action
    ''' Center follow-up: Doe, Jane (Claim 42) - call back". Both strings must be non-Nothing,
    ''' because Trim is called on them.
    ''' </summary>
    Private Function GetActionCenterFollowUpTaskText(patientName As String, idClaim As Integer, noteText As String) As String
        Dim taskText As String = "Action Center follow-up"

        ' The literal "Not available" is treated like an empty name. The colon and name are then
        ' omitted, giving for example "Action Center follow-up (Claim 42)".
        If patientName.Trim.Length > 0 AndAlso patientName <> "Not available" Then
            taskText &= ": " & patientName.Trim
        End If

        If idClaim > 0 Then
            taskText &= " (Claim " & idClaim.ToString & ")"
        End If

        If noteText.Trim.Length > 0 Then
            taskText &= " - " & noteText.Trim
        End If

        ' Long note text is cut so the whole string never exceeds 240 characters.
        If taskText.Length > 240 Then taskText = taskText.Substring(0, 240)

        Return taskText
    End Function

    ''' <summary>
    ''' Wraps a value in single quotes for use as a SQL literal. Backslashes are doubled first and
    ''' single quotes second, so O'Brien becomes 'O''Brien'. Nothing becomes ''.
    ''' </summary>
    Private Function SqlText(value As String) As String
        If value Is Nothing Then value = ""
        Return "'" & value.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Asks what to do with a chosen result that is not yet on the timeline. It returns 0 for
    ''' add-and-close, 1 for close without adding, and -1 for Cancel.
    ''' </summary>
    Private Function ShowUnsavedFollowUpLogPrompt(selectedResult As String) As Integer
        Using dlg As New Form
            dlg.Text = "Follow-Up"
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ClientSize = New Size(430, 156)
            dlg.BackColor = Color.White

            Dim lb As New Label
            lb.AutoSize = False
            lb.SetBounds(18, 18, 394, 56)
            lb.Text = "You selected '" & selectedResult & "' but it has not been added to the timeline yet." & vbCrLf & "Add it before closing?"
            lb.ForeColor = Color.FromArgb(12, 24, 38)
            lb.Font = New Font("Segoe UI", 9, FontStyle.Regular)
            dlg.Controls.Add(lb)

            ' The button lambdas capture this local and set it before the dialog closes. If the
            ' dialog is closed from the title bar, no lambda runs and -1 is returned.
            Dim choice As Integer = -1

            Dim addButton As New Button
            ' The doubled ampersand displays as a single "&", because a lone ampersand would mark
            ' a mnemonic key.
            addButton.Text = "Add to Timeline && Close"
            addButton.SetBounds(18, 98, 160, 32)
            AddHandler addButton.Click, Sub()
                                            choice = 0
                                            dlg.DialogResult = DialogResult.OK
                                        End Sub
            dlg.Controls.Add(addButton)

            Dim closeButton As New Button
            closeButton.Text = "Close Without Adding"
            closeButton.SetBounds(188, 98, 144, 32)
            AddHandler closeButton.Click, Sub()
                                              choice = 1
                                              dlg.DialogResult = DialogResult.OK
                                          End Sub
            dlg.Controls.Add(closeButton)

            Dim cancelButton As New Button
            cancelButton.Text = "Cancel"
            cancelButton.SetBounds(342, 98, 70, 32)
            AddHandler cancelButton.Click, Sub()
                                               choice = -1
                                               dlg.DialogResult = DialogResult.Cancel
                                           End Sub
            dlg.Controls.Add(cancelButton)

            dlg.ShowDialog(Me)
            Return choice
        End Using
    End Function

    ''' <summary>
    ''' Lets the user change the result, call reference and quick note of one follow-up note. It
    ''' then rewrites the note, keeping its original lead and reminder suffix, and reloads the notes
    ''' grid and the timeline.
    ''' </summary>
    Private Sub EditFollowUpTimelineEntry(paynAdjId As Integer,
                                          idClaim As Integer,
                                          pnlTimeline As Panel,
                                          lbHistorySummary As Label,
                                          lbTimelineInsight As Label)
        If paynAdjId <= 0 Then Exit Sub

        ' Filtering on the claim as well as the id means an id belonging to another claim finds no
        ' row, and the method exits.
        Dim dvEntry As DataView = Main.DM.GetData("SELECT ID, NOTE FROM PAYNADJ WHERE ID = " & paynAdjId.ToString & " AND IDCLAIMS = " & idClaim.ToString, True)
        If dvEntry Is Nothing OrElse dvEntry.Count = 0 OrElse
           Not dvEntry(0).Row.Table.Columns.Contains("NOTE") OrElse
           IsDBNull(dvEntry(0)("NOTE")) Then Exit Sub

        Dim noteText As String = dvEntry(0)("NOTE").ToString.Trim
        Dim currentResult As String = GetFollowUpNoteResult(noteText)
        Dim currentRef As String = GetFollowUpNotePart(noteText, "Ref#", ",")
        ' The quick note is read up to ", Next F/U:". When that marker is absent, the result is
        ' empty and the read is repeated to the end of the note.
        Dim currentQuickNote As String = GetFollowUpNotePart(noteText, "Quick Note:", ", Next F/U:")

        If currentQuickNote.Length = 0 Then
            currentQuickNote = GetFollowUpNotePart(noteText, "Quick Note:", "")
        End If

        ' "None" is how an empty ref or quick note is stored, so it is shown to the user as a
        ' blank box.
        If String.Compare(currentRef, "None", True) = 0 Then currentRef = ""
        If String.Compare(currentQuickNote, "None", True) = 0 Then currentQuickNote = ""

        Using dlg As New Form
            dlg.Text = "Edit Follow-Up"
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ClientSize = New Size(380, 230)
            dlg.BackColor = Color.White

            Dim lblResult As New Label
            lblResult.Text = "What happened?"
            lblResult.SetBounds(18, 18, 160, 18)
            dlg.Controls.Add(lblResult)

            Dim cmbResult As New ComboBox
            cmbResult.DropDownStyle = ComboBoxStyle.DropDownList
            cmbResult.Items.AddRange(New Object() {"Still Processing", "Paid", "Denied", "Not Received", "Need Info", "Voicemail"})
            cmbResult.SetBounds(18, 40, 340, 24)
            Dim idx As Integer = cmbResult.FindStringExact(currentResult)
            ' A stored result that is not one of the six choices falls back to the first choice,
            ' "Still Processing".
            If idx >= 0 Then cmbResult.SelectedIndex = idx Else cmbResult.SelectedIndex = 0
            dlg.Controls.Add(cmbResult)

            Dim lblRef As New Label
            lblRef.Text = "Call Ref #"
            lblRef.SetBounds(18, 76, 160, 18)
            dlg.Controls.Add(lblRef)

            Dim txRef As New TextBox
            txRef.SetBounds(18, 98, 340, 24)
            txRef.Text = currentRef
            dlg.Controls.Add(txRef)

            Dim lblQuickNote As New Label
            lblQuickNote.Text = "Quick Note"
            lblQuickNote.SetBounds(18, 134, 160, 18)
            dlg.Controls.Add(lblQuickNote)

            Dim txQuickNote As New TextBox
            txQuickNote.SetBounds(18, 156, 340, 24)
            txQuickNote.Text = currentQuickNote
            dlg.Controls.Add(txQuickNote)

            Dim btSave As New Button
            btSave.Text = "Save"
            btSave.SetBounds(198, 192, 76, 28)
            btSave.DialogResult = DialogResult.OK
            dlg.Controls.Add(btSave)

            Dim btCancel As New Button
            btCancel.Text = "Cancel"
            btCancel.SetBounds(282, 192, 76, 28)
            btCancel.DialogResult = DialogResult.Cancel
            dlg.Controls.Add(btCancel)

            ' Cancel or closing the window leaves the note unchanged. Exit Sub inside Using still
            ' disposes the dialog.
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            Dim refText As String = txRef.Text.Trim
            ' An empty reference is saved as "None", which the parsing above turns back into a
            ' blank box on the next edit.
            If refText.Length = 0 Then refText = "None"

            Dim quickNoteText As String = txQuickNote.Text.Trim

            ' The rebuilt note has the shape lead + ", Ref# X, Result, Quick Note: Y" + suffix.
            ' This keeps the markers that GetFollowUpNotePart searches for, so the note can be
            ' edited again.
            Dim updatedNote As String = GetFollowUpNoteLead(noteText) &
                ", Ref# " & refText &
                ", " & cmbResult.Text.Trim &
                ", Quick Note: " & GetFollowUpQuickNoteText(quickNoteText) &
                GetFollowUpNoteReminderSuffix(noteText)
            ' The update is also limited to the CN_DOCUMENT_7 / CN_DOCS_5 types. If Execute
            ' returns False, the grid and timeline are not reloaded.
            If Not Main.DM.Execute("UPDATE PAYNADJ SET NOTE = " & SqlText(updatedNote) & " WHERE ID = " & paynAdjId.ToString & " AND IDCLAIMS = " & idClaim.ToString & " AND PNBTYPE = " & Main.CN_DOCUMENT_7.ToString & " AND PNBTYPE2 = " & Main.CN_DOCS_5.ToString) Then Exit Sub

            LoadDataGridPaynadj(idClaim)
            LoadFollowUpClaimTimeline(pnlTimeline, idClaim, lbHistorySummary, lbTimelineInsight)
        End Using
    End Sub

    ''' <summary>
    ''' Deletes one follow-up timeline note after a Yes/No confirmation. On success it also calls
    ''' DeleteActionCenterFollowUpTask for the claim's patient, then refreshes the grid, the
    ''' timeline and the rest of the form.
    ''' </summary>
    Private Sub DeleteFollowUpTimelineEntry(paynAdjId As Integer,
                                            idClaim As Integer,
                                            pnlTimeline As Panel,
                                            lbHistorySummary As Label,
                                            lbTimelineInsight As Label)
        If paynAdjId <= 0 Then Exit Sub
        If MsgBox("Delete this follow-up timeline entry?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Follow-Up") <> MsgBoxResult.Yes Then Exit Sub

        ' Only rows of the follow-up note types whose text starts with "F/U:" can match, so other
        ' PAYNADJ rows with the same id and claim are left untouched.
        If Main.DM.Execute("DELETE FROM PAYNADJ WHERE ID = " & paynAdjId.ToString &
            " AND IDCLAIMS = " & idClaim.ToString &
            " AND PNBTYPE = " & Main.CN_DOCUMENT_7.ToString &
            " AND PNBTYPE2 = " & Main.CN_DOCS_5.ToString &
            " AND NOTE LIKE 'F/U:%'") Then
            ' The patient lookup is skipped for a non-positive result, and in that case no task
            ' call is made.
            Dim idPatient As Integer = GetClaimPatientId(idClaim)
            If idPatient > 0 Then
                DeleteActionCenterFollowUpTask(0, idClaim, idPatient)
            End If
            LoadDataGridPaynadj(idClaim)
            LoadFollowUpClaimTimeline(pnlTimeline, idClaim, lbHistorySummary, lbTimelineInsight)
            RefreshAfterCompletedAction()
        End If
    End Sub

    ''' <summary>
    ''' Adds the same note to every selected claim row and returns True when at least one note was
    ''' saved.
    ''' </summary>
    Private Function SaveNoteToSelectedClaims(title As String, defaultNote As String) As Boolean
        If GridClaims.SelectedRows.Count = 0 Then Return False

        ' InputBox returns an empty string on Cancel, so Cancel and a blank entry both end here
        ' with False.
        Dim noteText As String = InputBox("Enter note:", title, defaultNote).Trim
        If noteText.Length = 0 Then Return False

        ' With more than one row, OK must confirm the count before anything is written.
        If GridClaims.SelectedRows.Count > 1 Then
            Dim answer As MsgBoxResult = MsgBox(GridClaims.SelectedRows.Count.ToString & " notes will be added.", MsgBoxStyle.OkCancel, title)
            If answer <> MsgBoxResult.Ok Then Return False
        End If

        Dim savedCount As Integer = 0
        Dim selectedCount As Integer = GridClaims.SelectedRows.Count
        Try
            ' The progress display is used only for bulk work, and it is shown under the same
            ' condition that the Finally block closes it.
            If selectedCount > 1 Then BeginBulkProgress("Adding notes to " & selectedCount.ToString & " claims...")
            Dim processedCount As Integer = 0
            For Each row As DataGridViewRow In GridClaims.SelectedRows
                processedCount += 1
                If selectedCount > 1 Then UpdateBulkProgress("Adding note " & processedCount.ToString & " of " & selectedCount.ToString & "...")
                ' Rows not bound to a DataRowView are skipped without being counted as saved.
                Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
                If rowView IsNot Nothing Then
                    If CreatePaynAdjNote(CInt(rowView("ID")), CInt(rowView("IDPATIENT")), noteText, True) Then
                        savedCount += 1
                    End If
                End If
            Next
        Finally
            ' Finally closes the progress display even if CreatePaynAdjNote throws.
            If selectedCount > 1 Then EndBulkProgress("Ready")
        End Try

        If savedCount > 0 Then
            ' The notes grid shows one claim, so it is reloaded only when a single row is
            ' selected.
            If GridClaims.SelectedRows.Count = 1 Then LoadDataGridPaynadj(GridClaims.GetSelectedId())
            MsgBox(savedCount.ToString & " note(s) added.", MsgBoxStyle.Information, title)
            Return True
        Else
            MsgBox("No notes were saved.", MsgBoxStyle.Exclamation, title)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the bound row only when exactly one row is selected and IsPatientGroupRow rejects
    ''' it. Otherwise it returns Nothing.
    ''' </summary>
    Private Function GetSelectedClaimView() As DataRowView
        If GridClaims.SelectedRows.Count <> 1 Then Return Nothing
        Dim rowView As DataRowView = TryCast(GridClaims.SelectedRows(0).DataBoundItem, DataRowView)
        If IsPatientGroupRow(rowView) Then Return Nothing
        Return rowView
    End Function

    ''' <summary>
    ''' Both ByRef outputs are reset to 0 first. Returns True only when a positive claim id and a
    ''' positive patient id were both found.
    ''' </summary>
    Private Function TryGetSelectedClaimAndPatient(ByRef idClaim As Integer, ByRef idPatient As Integer) As Boolean
        idClaim = 0
        idPatient = 0

        Dim rowView As DataRowView = GetSelectedClaimView()
        If rowView Is Nothing Then Return False

        ' In the claim-response queue, the selected row is a payer response. The claim id comes
        ' from its matched claim, and the patient id is read from CLAIMS.
        If IsClaimResponseQueue() Then
            idClaim = GetClaimResponseMatchedClaimId(rowView)
            If idClaim <= 0 Then
                MsgBox("This payer response is not matched to the same internal patient. Review the match before opening claim activity.", MsgBoxStyle.Information, "Action Center")
                Return False
            End If

            ' A missing claim row or a NULL IDPATIENT returns False, while idClaim keeps the
            ' matched id.
            Dim dr As DataRow = Main.DM.GetDataRow("SELECT IDPATIENT FROM CLAIMS WHERE ID = " & idClaim.ToString)
            If dr Is Nothing OrElse IsDBNull(dr!IDPATIENT) Then Return False
            idPatient = CInt(dr!IDPATIENT)
            Return idPatient > 0
        End If

        ' GetSelectedId is used when the row has no usable ID column.
        If rowView.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(rowView("ID")) Then
            idClaim = CInt(rowView("ID"))
        Else
            idClaim = GridClaims.GetSelectedId()
        End If

        If rowView.Row.Table.Columns.Contains("IDPATIENT") AndAlso Not IsDBNull(rowView("IDPATIENT")) Then
            idPatient = CInt(rowView("IDPATIENT"))
        End If

        Return idClaim > 0 AndAlso idPatient > 0
    End Function

    ''' <summary>
    ''' Returns the trimmed text of a column. A Nothing row, a missing column and DBNull all give
    ''' "", so callers can concatenate the result without checks.
    ''' </summary>
    Private Function ClaimField(row As DataRowView, name As String) As String
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(name) OrElse IsDBNull(row(name)) Then Return ""
        Return row(name).ToString.Trim
    End Function

    ''' <summary>
    ''' Enables BtWorkClaim only for a single claim row. The header is rewritten only while the
    ''' workspace is open, as "WORKING CLAIM: name | insurance code | balance text". UpdateRcmDetail
    ''' runs in every case.
    ''' </summary>
    Private Sub UpdateSelectedClaimContext()
        Dim selectedRow As DataRowView = GetSelectedClaimView()
        Dim hasSelectedClaim As Boolean = selectedRow IsNot Nothing
        If BtWorkClaim IsNot Nothing Then BtWorkClaim.Enabled = hasSelectedClaim
        If hasSelectedClaim AndAlso IsWorkspaceOpen AndAlso LbWorkspaceHeader IsNot Nothing Then
            LbWorkspaceHeader.Text = "WORKING CLAIM: " & GetPatientDisplayName(selectedRow) & "   |   " &
            ClaimField(selectedRow, "INSURCODE") & "   |   " &
            GetClaimBalanceText(selectedRow)
        End If
        UpdateRcmDetail()
    End Sub

    ''' <summary>
    ''' Resets the workspace flags and turns the header controls back on, so filters can be changed
    ''' again.
    ''' </summary>
    Private Sub ShowSummaryMode()
        IsWorkspaceOpen = False
        WorkspaceClaimId = 0
        WorkspaceIsDirty = False
        SetWorkspaceHeaderControlsEnabled(True)
        If PnlWorkspace IsNot Nothing Then PnlWorkspace.Visible = False
        If PnlSummary IsNot Nothing Then PnlSummary.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the workspace only for a valid single claim. It records the claim id and disables the
    ''' header controls while the claim is open.
    ''' </summary>
    Private Sub ShowWorkspaceMode()
        If GetSelectedClaimView() Is Nothing Then Exit Sub

        IsWorkspaceOpen = True
        WorkspaceClaimId = GridClaims.GetSelectedId()
        WorkspaceIsDirty = False
        SetWorkspaceHeaderControlsEnabled(False)

        If PnlSummary IsNot Nothing Then PnlSummary.Visible = False
        If PnlWorkspace IsNot Nothing Then PnlWorkspace.Visible = False

        ' While this flag is set, WorkspaceFieldChanged ignores the TextChanged events that the
        ' loads below raise, so filling the fields does not mark the claim dirty.
        IsLoadingWorkspace = True
        Try
            UpdateSelectedClaimContext()
            LoadDataGridPaynadj(GridClaims.GetSelectedId())
            GetClaimContactInfo(GridClaims.GetSelectedId())
            ' The flag is cleared again after the loads, as a second guard against edits being
            ' reported during loading.
            WorkspaceIsDirty = False
        Finally
            IsLoadingWorkspace = False
        End Try
    End Sub

    ''' <summary>
    ''' ShowWorkspaceMode passes False and ShowSummaryMode passes True, so these filter and alert
    ''' controls are locked exactly while a claim is open.
    ''' </summary>
    Private Sub SetWorkspaceHeaderControlsEnabled(enabled As Boolean)
        CmProvider.Enabled = enabled
        CmInsur.Enabled = enabled
        CmFacility.Enabled = enabled
        CmTypeOfClaim.Enabled = enabled
        CmOwes.Enabled = enabled
        CmStatus.Enabled = enabled
        ChPatientPay.Enabled = enabled
        BtReset.Enabled = enabled
        LnkSetupAlerts.Enabled = enabled
        TxPriAlert.Enabled = enabled
        TxSecAlert.Enabled = enabled
        TxTerAlert.Enabled = enabled
        TxPatAlert.Enabled = enabled
        BtRefresh.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Shared TextChanged handler for six fields. It marks the workspace dirty only for user edits
    ''' made while a claim is open.
    ''' </summary>
    Private Sub WorkspaceFieldChanged(sender As Object, e As EventArgs) Handles TxPatientPhone.TextChanged, TxPatient.TextChanged, TxInsurPhone.TextChanged, TxInsurId.TextChanged, TxInsur.TextChanged, TxPatientDoB.TextChanged
        If IsWorkspaceOpen AndAlso Not IsLoadingWorkspace Then WorkspaceIsDirty = True
    End Sub

    ''' <summary>
    ''' Returns True only when Switch is chosen. Enter maps to Switch and Esc to Cancel. Closing
    ''' from the title bar gives Cancel, so the switch is refused.
    ''' </summary>
    Private Function ConfirmWorkspaceSwitch() As Boolean
        Using dlg As New Form
            Dim lb As New Label
            Dim btYes As New Button
            Dim btNo As New Button
            dlg.Text = "Switch Claim"
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ClientSize = New Size(360, 115)
            lb.AutoSize = False
            lb.Location = New Point(16, 16)
            lb.Size = New Size(328, 34)
            lb.Text = "You have unsaved changes. Switch claims and lose them?"
            btYes.Text = "Switch"
            btYes.DialogResult = DialogResult.OK
            btYes.Location = New Point(176, 72)
            btYes.Size = New Size(80, 26)
            btNo.Text = "Cancel"
            btNo.DialogResult = DialogResult.Cancel
            btNo.Location = New Point(264, 72)
            btNo.Size = New Size(80, 26)
            dlg.Controls.Add(lb)
            dlg.Controls.Add(btYes)
            dlg.Controls.Add(btNo)
            dlg.AcceptButton = btYes
            dlg.CancelButton = btNo
            Return dlg.ShowDialog(Me) = DialogResult.OK
        End Using
    End Function

    ''' <summary>
    ''' Fills dv with one row per claim for the grid. It returns False only when the query result is
    ''' Nothing.
    ''' </summary>
    Public Function LoadData() As Boolean
        ' The column checks run first, because the query below selects RCMFOLLOWUPSNOOZEUNTIL
        ' directly.
        EnsureClaimsFollowUpSnoozeColumn()
        EnsureTodoListIdClaimsColumn()
        Dim rebillSelect As String
        ' When the rebill columns are not confirmed, constant literals with the same aliases are
        ' selected instead, so the result has the same column set either way.
        If ClaimRebillWorkflow.EnsureClaimRebillColumns() Then
            rebillSelect = "	IFNULL(C.NEEDSREBILLED,0) AS NEEDSREBILLED, " &
                           "	IFNULL(C.REBILLREASON,'') AS REBILLREASON, " &
                           "	C.REBILLDATE, " &
                           "	IFNULL(C.REBILLBY,0) AS REBILLBY, "
        Else
            rebillSelect = "	0 AS NEEDSREBILLED, " &
                           "	'' AS REBILLREASON, " &
                           "	NULL AS REBILLDATE, " &
                           "	0 AS REBILLBY, "
        End If

        ' RCMDBREADYSECONDARY is 1 when an unpaid, billable claim with a positive balance has a
        ' secondary insurance and is not flagged ISSECBILL. It also needs a
        ' CN_PAYMENT_1/CN_PRIMARY_1 row in PAYNADJ and no CN_BILLED_2/CN_SECONDARY_2 row. The
        ' constant columns after CH.ID hold fixed values in every row. The inner join drops claims
        ' that have no TRANSACT rows. GROUP BY gives one row per claim, with the earliest and
        ' latest SERVFROM as SERVFROM and SERVTO. The WHERE clause keeps nonzero balances with a
        ' DOS in the last 365 days, plus claims of any age that meet the secondary-ready test.
        ' Example: a claim dated 400 days ago with a balance of 120, a primary payment and no
        ' secondary billing row is still listed.
        dv = Main.DM.GetData("SELECT " &
                             "	C.ID, " &
                             "	C.IDPATIENT, " &
                             "	C.DOS, " &
                             "	C.PAID, " &
                             "	C.STATSHOW, " &
                             "	C.BALANCE, " &
                             "	IFNULL(C.ISSECBILL,0) AS ISSECBILL, " &
                             "	IFNULL(C.ISNOTBILL,0) AS ISNOTBILL, " &
                             "	IF(NOT C.PAID AND NOT IFNULL(C.ISNOTBILL,0) AND IFNULL(C.BALANCE,0) > 0 AND IFNULL(C.IDINSURSEC,0) > 0 AND IFNULL(C.ISSECBILL,0) = 0 AND EXISTS (SELECT 1 FROM PAYNADJ PA_PRI WHERE PA_PRI.IDCLAIMS = C.ID AND PA_PRI.PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PA_PRI.PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & ") AND NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PA_SEC.PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & "), 1, 0) AS RCMDBREADYSECONDARY, " &
                             "	C.RCMFOLLOWUPSNOOZEUNTIL, " &
                             rebillSelect &
                             "	C.IDINSURPRI, " &
                             "	C.IDINSURSEC, " &
                             "	C.IDINSURTER, " &
                             "	C.IDINSUR, " &
                             "	C.IDINSURDET, " &
                             "	C.ISUB04, " &
                             "	C.IDFACILITY, " &
                             "	C.IDRENDPROV, " &
                             "	MIN(T.SERVFROM)AS SERVFROM, " &
                             "	MAX(T.SERVFROM)AS SERVTO, " &
                             "	P.CODE AS PHYSCODE, " &
                             "	F.CODE AS FACILITYCODE, " &
                             "	IFNULL(I. CODE, '') AS INSURCODE, " &
                             "	IFNULL(TRIM(I. NAME), '') AS INSURNAME, " &
                             "	IFNULL(TRIM(I.PHONE), '') AS INSURPHONE, " &
                             "	IFNULL(IDET.IDINSUR, 0) AS IDETINSUR2, " &
                             "	IFNULL(TRIM(UPPER(I.BILLTYPE)), '') AS INSURBILLTYPE, " &
                             "	IFNULL(IPRI.IDMEDICARE, 0) AS PRI_IDCH, " &
                             "	IFNULL(ISEC.IDMEDICARE, 0) AS SEC_IDCH, " &
                             "	IFNULL(ITER.IDMEDICARE, 0) AS TER_IDCH, " &
                             "	IFNULL(I.IDMEDICARE, 0) AS DET_IDCH, " &
                             "	IFNULL(IPRI.NONPAYMENTALERTDAYS, 0) AS PRI_ALERTDAYS, " &
                             "	IFNULL(ISEC.NONPAYMENTALERTDAYS, 0) AS SEC_ALERTDAYS, " &
                             "	IFNULL(ITER.NONPAYMENTALERTDAYS, 0) AS TER_ALERTDAYS, " &
                             "	IFNULL(IPRI.ID, 0) AS PRI_ALERTIDINSUR, " &
                             "	IFNULL(ISEC.ID, 0) AS SEC_ALERTIDINSUR, " &
                             "	IFNULL(ITER.ID, 0) AS TER_ALERTIDINSUR, " &
                             "	TRIM(P1.PAN)AS PAN, " &
                             "	TRIM(P1.LASTNAME)AS PATLASTNAME, " &
                             "	TRIM(P1.FIRSTNAME)AS PATFIRSTNAME, " &
                             "	IFNULL(CH.ID, 0)AS IDCH, " &
                             "	'' AS STATUS, " &
                             "	0 AS STATUSCODE, " &
                             "	'' AS OWNER, " &
                             "	-1 AS ISSTATEMENT, " &
                             "	-1 AS ISPAPER, " &
                             "	-1 AS ISELECT, " &
                             "	-1 AS BILLTO, " &
                             "	0 AS ISIGNORE, " &
                             "	0 AS ISREPROCESS, " &
                             "	'' AS BILLTYPE, " &
                             "	0 AS IDINSURRESP, " &
                             "	0 AS ALERTDAYS, " &
                             "	0 AS SPENTDAYS, " &
                             "	0 AS DAYSSINCELASTBILLED " &
                             "FROM " &
                             "	CLAIMS C INNER JOIN TRANSACT T ON T.IDCLAIMS = C.ID " &
                             "LEFT JOIN PHYS P ON P.ID = C.IDRENDPROV " &
                             "LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY " &
                             "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                             "LEFT JOIN PATIENT2 P2 ON P2.ID = C.IDPATIENT " &
                             "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                             "LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
                             "LEFT JOIN INSURDETAILS IDETPRI ON IDETPRI.ID = C.IDINSURPRI " &
                             "LEFT JOIN INSUR IPRI ON IPRI.ID = IDETPRI.IDINSUR " &
                             "LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC " &
                             "LEFT JOIN INSUR ISEC ON ISEC.ID = IDETSEC.IDINSUR " &
                             "LEFT JOIN INSURDETAILS IDETTER ON IDETTER.ID = C.IDINSURTER " &
                             "LEFT JOIN INSUR ITER ON ITER.ID = IDETTER.IDINSUR " &
                             "LEFT JOIN MEDICARE CH ON CH.ID = I.IDMEDICARE " &
                             "WHERE " &
                             "	C.BALANCE <> 0 " &
                             "	AND (C.DOS >= DATE_SUB(CURDATE(), INTERVAL 365 DAY) " &
                             "OR (NOT C.PAID AND NOT IFNULL(C.ISNOTBILL,0) AND IFNULL(C.BALANCE,0) > 0 AND IFNULL(C.IDINSURSEC,0) > 0 AND IFNULL(C.ISSECBILL,0) = 0 AND EXISTS (SELECT 1 FROM PAYNADJ PA_PRI WHERE PA_PRI.IDCLAIMS = C.ID AND PA_PRI.PNBTYPE = " & Main.CN_PAYMENT_1.ToString & " AND PA_PRI.PNBTYPE2 = " & Main.CN_PRIMARY_1.ToString & ") AND NOT EXISTS (SELECT 1 FROM PAYNADJ PA_SEC WHERE PA_SEC.IDCLAIMS = C.ID AND PA_SEC.PNBTYPE = " & Main.CN_BILLED_2.ToString & " AND PA_SEC.PNBTYPE2 = " & Main.CN_SECONDARY_2.ToString & "))) " &
                             "GROUP BY " &
                             "	T.IDCLAIMS " &
                             "ORDER BY " &
                             "	PATLASTNAME", True)
        If dv Is Nothing Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Computes the follow-up count and total without a visible form. It builds a temporary
    ''' FrRevenueCycle for "FOLLOWUP" and calls LoadData, then Learn(False), then
    ''' GetFollowUpSummary, in that order. Any exception gives 0, 0 and False.
    ''' </summary>
    Friend Shared Function GetSharedFollowUpAlertSummary(ByRef count As Integer, ByRef total As Decimal) As Boolean
        count = 0
        total = 0D
        Try
            ' This is the Shared logger, because no instance exists yet at this point.
            AppendRcmThreadLog("GetSharedFollowUpAlertSummary", "Before New FrRevenueCycle(FOLLOWUP)")
            Using rcm As New FrRevenueCycle("FOLLOWUP")
                If Not rcm.LoadData() Then
                    rcm.AppendRcmLearnTimingLog("RcmFollowUpCountCompare",
                        "FrMain banner FOLLOWUP count = 0" & Environment.NewLine &
                        "Shared source used = GetSharedFollowUpAlertSummary")
                    Return False
                End If
                ' Learn runs after LoadData has filled dv and before the summary is read, so the
                ' summary is based on freshly loaded data.
                rcm.Learn(False)
                rcm.GetFollowUpSummary("", count, total)
                rcm.AppendRcmLearnTimingLog("RcmFollowUpCountCompare",
                    "FrMain banner FOLLOWUP count = " & count.ToString &
                    Environment.NewLine &
                    "Shared source used = GetSharedFollowUpAlertSummary")
                Return True
            End Using
        Catch
            count = 0
            total = 0D
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a timestamped entry with the thread id and apartment state to rcm_learn_timing.log
    ''' in the application folder. Any I/O error is swallowed.
    ''' </summary>
    Private Shared Sub AppendRcmThreadLog(title As String, body As String)
        Try
            Dim logPath As String = IO.Path.Combine(Application.StartupPath, "rcm_learn_timing.log")
            Dim threadInfo As String = "thread=" & Thread.CurrentThread.ManagedThreadId.ToString &
                " apartment=" & Thread.CurrentThread.GetApartmentState().ToString
            Dim entry As String = "----- " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & title & " -----" & Environment.NewLine &
                threadInfo & Environment.NewLine & body & Environment.NewLine & Environment.NewLine
            IO.File.AppendAllText(logPath, entry)
        Catch
            ' best-effort logging only
        End Try
    End Sub

    ''' <summary>
    ''' Writes in the same format and to the same file as AppendRcmThreadLog, so entries from both
    ''' appear interleaved in a single log. It is an instance method, so the temporary instance in
    ''' GetSharedFollowUpAlertSummary can call it through rcm.
    ''' </summary>
    Private Sub AppendRcmLearnTimingLog(title As String, body As String)
        Try
            Dim logPath As String = IO.Path.Combine(Application.StartupPath, "rcm_learn_timing.log")
            Dim threadInfo As String = "thread=" & Thread.CurrentThread.ManagedThreadId.ToString &
                " apartment=" & Thread.CurrentThread.GetApartmentState().ToString
            Dim entry As String = "----- " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & title & " -----" & Environment.NewLine &
                threadInfo & Environment.NewLine & body & Environment.NewLine & Environment.NewLine
            IO.File.AppendAllText(logPath, entry)
        Catch
            ' best-effort logging only
        End Try
    End Sub
End Class
