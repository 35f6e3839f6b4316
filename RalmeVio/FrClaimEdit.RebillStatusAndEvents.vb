' Shows a claim-status badge on the claim edit form and wires the form events that keep anesthesia
' totals, diagnosis pointers and service lines in step. UpdateRebillIndicator reads the claim's
' billing flags from CLAIMS. GetClaimStatusBadgeText and GetClaimStatusBadgeToolTip then pick a
' label and tooltip by checking the patient stage first, then secondary, then primary. Edits that
' affect billing go through MarkBillImpactingChangeForStatus, which sets the shared
' HasUnsavedBillImpactingChanges flag and redraws the badge, so unsaved edits already read as
' "rebill" before the stored flag changes. Service lines get their event wiring from
' ConfigureServiceLineHandlers, and AddOneLine writes one line to TRANSACT after making sure the
' IDRENDPROV column exists.
Imports System.ServiceModel.PeerResolvers
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports RalmeVio.ClaimPrt

Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Refreshes the status label from the claim's stored flags plus the form's unsaved-change
    ''' flag. Any exception, including a database failure, hides the label instead of disturbing the
    ''' form.
    ''' </summary>
    Private Sub UpdateRebillIndicator()
        If LbRebillIndicator Is Nothing Then Exit Sub
        Try
            ' A claim with no ID has no CLAIMS row to read, so fixed text is shown. It matches
            ' what GetClaimStatusBadgeText and the tooltip would give for a row with every flag 0:
            ' "Ready to Bill Primary" / "Claim has not been billed."
            If IdClaim <= 0 Then
                LbRebillIndicator.Text = "Claim Status: Ready to Bill Primary"
                LbRebillIndicator.BackColor = Color.FromArgb(230, 241, 255)
                LbRebillIndicator.ForeColor = Color.FromArgb(24, 82, 154)
                LbRebillIndicator.Visible = True
                ToolTip.SetToolTip(LbRebillIndicator, "Claim has not been billed.")
                Exit Sub
            End If
            ClaimRebillWorkflow.EnsureClaimRebillColumns()
            ' IFNULL maps NULL flags to 0 and a NULL reason to '', so the GetClaimStatus helpers
            ' read plain defaults; the helpers also guard against NULL and absent columns on their
            ' own.
            Dim rw As DataRow = Main.DM.GetDataRow("SELECT IFNULL(NEEDSREBILLED,0) AS NEEDSREBILLED, IFNULL(REBILLREASON,'') AS REBILLREASON, IFNULL(ISPRIBILL,0) AS ISPRIBILL, IFNULL(ISPRIPAID,0) AS ISPRIPAID, IFNULL(ISSECBILL,0) AS ISSECBILL, IFNULL(ISSECPAID,0) AS ISSECPAID, IFNULL(ISTERBILL,0) AS ISTERBILL, IFNULL(ISTERPAID,0) AS ISTERPAID, IFNULL(ISPATBILL,0) AS ISPATBILL, IFNULL(IDINSURPRI,0) AS IDINSURPRI, IFNULL(IDINSURSEC,0) AS IDINSURSEC, IFNULL(IDINSURTER,0) AS IDINSURTER FROM CLAIMS WHERE ID = " & IdClaim.ToString)
            ' No CLAIMS row for this ID hides the badge rather than showing a guessed status.
            If rw Is Nothing Then
                LbRebillIndicator.Visible = False
                Exit Sub
            End If
            ' This one value drives both the wording and the colors, so they cannot disagree.
            ' Example: stored NEEDSREBILLED = 0 but a diagnosis was just changed, so it is True
            ' and the label reads "Ready to Rebill ...".
            Dim isReadyToRebill As Boolean = GetClaimStatusBool(rw, "NEEDSREBILLED") OrElse HasUnsavedBillImpactingChanges
            Dim statusText As String = GetClaimStatusBadgeText(rw, isReadyToRebill)
            LbRebillIndicator.Text = "Claim Status: " & statusText
            ' The ready-to-rebill case gets its own color pair; every other status uses the same
            ' pair as the new-claim branch above.
            LbRebillIndicator.BackColor = If(isReadyToRebill, Color.FromArgb(255, 244, 214), Color.FromArgb(230, 241, 255))
            LbRebillIndicator.ForeColor = If(isReadyToRebill, Color.FromArgb(142, 83, 0), Color.FromArgb(24, 82, 154))
            LbRebillIndicator.Visible = True
            ToolTip.SetToolTip(LbRebillIndicator, GetClaimStatusBadgeToolTip(rw, statusText))
        Catch
            LbRebillIndicator.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Changes that arrive before IsLoaded is set, or outside edit mode, leave both the flag and
    ''' the badge untouched. New claims therefore never show a rebill state from this path.
    ''' </summary>
    Private Sub MarkBillImpactingChangeForStatus()
        If IsLoaded AndAlso Mode = Main.C_EDIT Then
            HasUnsavedBillImpactingChanges = True
            UpdateRebillIndicator()
        End If
    End Sub

    ''' <summary>
    ''' Checks stages from the latest to the earliest, and the first match wins. hasChanges only
    ''' switches between the "Ready to Rebill ..." wording and the plain wording. Example:
    ''' IDINSURPRI=3, ISPRIBILL=1, ISPRIPAID=1, IDINSURSEC=5, ISSECBILL=0, ISPATBILL=0, no changes.
    ''' The patient tests fail because the secondary is unpaid, the secondary is not billed, and the
    ''' secondary-next test passes, giving "Ready to Bill Secondary".
    ''' </summary>
    Private Function GetClaimStatusBadgeText(ByVal rw As DataRow, Optional ByVal hasChangesOverride As Boolean? = Nothing) As String
        ' Without an override the stored NEEDSREBILLED flag decides. UpdateRebillIndicator always
        ' passes the override so that unsaved edits count too.
        Dim hasChanges As Boolean = If(hasChangesOverride.HasValue, hasChangesOverride.Value, GetClaimStatusBool(rw, "NEEDSREBILLED"))

        ' Tested first, so a claim already billed to the patient never falls back to an insurance
        ' stage, whatever its insurance flags are.
        If IsClaimStatusPatientBillingPending(rw) Then
            Return If(hasChanges, "Ready to Rebill Patient", "Patient Billing Pending")
        End If

        ' Tested before the secondary checks, so once the last insurer on file has paid, patient
        ' billing outranks any secondary state.
        If IsClaimStatusPatientBillingNext(rw) Then
            Return If(hasChanges, "Ready to Rebill Patient", "Ready to Bill Patient")
        End If

        If IsClaimStatusSecondaryBilled(rw) Then
            Return If(hasChanges, "Ready to Rebill Secondary", "Secondary Billed")
        End If

        If IsClaimStatusSecondaryBillingNext(rw) Then
            Return If(hasChanges, "Ready to Rebill Secondary", "Ready to Bill Secondary")
        End If

        If GetClaimStatusBool(rw, "ISPRIBILL") Then
            Return If(hasChanges, "Ready to Rebill Primary", "Primary Billed")
        End If

        ' Nothing has been billed to the primary yet, so changes give "Primary Changes Made"
        ' instead of a rebill wording.
        Return If(hasChanges, "Primary Changes Made", "Ready to Bill Primary")
    End Function

    ''' <summary>
    ''' Priority order: unsaved edits whose saved flag is still 0 come first, then the stored rebill
    ''' reason, then a fixed sentence per plain status. Any label not listed in the Select, such as
    ''' the rebill wordings, is returned as its own tooltip.
    ''' </summary>
    Private Function GetClaimStatusBadgeToolTip(ByVal rw As DataRow, ByVal statusText As String) As String
        If HasUnsavedBillImpactingChanges AndAlso Not GetClaimStatusBool(rw, "NEEDSREBILLED") Then
            Return "Bill-impacting changes have been made. Save the claim to mark it ready to rebill."
        End If

        If GetClaimStatusBool(rw, "NEEDSREBILLED") Then
            ' Whitespace-only reasons count as empty and fall through to the generic sentence.
            ' Example: "Provider changed" becomes "Provider changed.", and "Units fixed." is left
            ' as is.
            Dim reason As String = GetClaimStatusString(rw, "REBILLREASON").Trim
            If reason.Length > 0 Then
                If Not reason.EndsWith(".") Then reason &= "."
                Return reason
            End If

            Return "Bill-impacting claim changes were saved."
        End If

        Select Case statusText
            Case "Ready to Bill Primary"
                Return "Claim has not been billed."
            Case "Primary Billed"
                Return "Primary claim has already been billed."
            Case "Ready to Bill Secondary"
                Return "Primary is paid and secondary billing is next."
            Case "Secondary Billed"
                Return "Secondary claim has already been billed."
            Case "Ready to Bill Patient"
                Return "Insurance billing is complete and patient billing is next."
            Case "Patient Billing Pending"
                Return "Patient billing has already been generated."
            Case Else
                Return statusText
        End Select
    End Function

    ''' <summary>
    ''' Needs a secondary insurer on file, a paid primary and an unbilled secondary. ISPRIBILL
    ''' itself is not consulted.
    ''' </summary>
    Private Function IsClaimStatusSecondaryBillingNext(ByVal rw As DataRow) As Boolean
        Return GetClaimStatusInt(rw, "IDINSURSEC") > 0 AndAlso GetClaimStatusBool(rw, "ISPRIPAID") AndAlso Not GetClaimStatusBool(rw, "ISSECBILL")
    End Function

    ''' <summary>
    ''' Once ISSECPAID is set this stops matching, and the claim falls through to the later checks.
    ''' </summary>
    Private Function IsClaimStatusSecondaryBilled(ByVal rw As DataRow) As Boolean
        Return GetClaimStatusBool(rw, "ISSECBILL") AndAlso Not GetClaimStatusBool(rw, "ISSECPAID")
    End Function

    ''' <summary>
    ''' Requires a primary insurer and no patient bill yet. The payer waited on is the last insurer
    ''' on file: tertiary if present, else secondary, else primary. Example: IDINSURPRI=3,
    ''' IDINSURSEC=0, IDINSURTER=0, ISPRIPAID=1 returns True; a claim with no primary insurer never
    ''' reaches this stage.
    ''' </summary>
    Private Function IsClaimStatusPatientBillingNext(ByVal rw As DataRow) As Boolean
        If GetClaimStatusBool(rw, "ISPATBILL") Then Return False
        If GetClaimStatusInt(rw, "IDINSURPRI") <= 0 Then Return False

        If GetClaimStatusInt(rw, "IDINSURTER") > 0 Then
            Return GetClaimStatusBool(rw, "ISTERPAID")
        End If

        If GetClaimStatusInt(rw, "IDINSURSEC") > 0 Then
            Return GetClaimStatusBool(rw, "ISSECPAID")
        End If

        Return GetClaimStatusBool(rw, "ISPRIPAID")
    End Function

    Private Function IsClaimStatusPatientBillingPending(ByVal rw As DataRow) As Boolean
        Return GetClaimStatusBool(rw, "ISPATBILL")
    End Function

    ''' <summary>
    ''' A null row, a missing column or DBNull gives False here, 0 or "" in the siblings below, so
    ''' the status code can pass any row without checks. Any nonzero numeric or Boolean True value
    ''' counts as set.
    ''' </summary>
    Private Function GetClaimStatusBool(ByVal rw As DataRow, ByVal fieldName As String) As Boolean
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(fieldName) OrElse rw.IsNull(fieldName) Then Return False
        Return Convert.ToInt32(rw(fieldName)) <> 0
    End Function

    Private Function GetClaimStatusInt(ByVal rw As DataRow, ByVal fieldName As String) As Integer
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(fieldName) OrElse rw.IsNull(fieldName) Then Return 0
        Return Convert.ToInt32(rw(fieldName))
    End Function

    Private Function GetClaimStatusString(ByVal rw As DataRow, ByVal fieldName As String) As String
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(fieldName) OrElse rw.IsNull(fieldName) Then Return ""
        Return Convert.ToString(rw(fieldName))
    End Function

    ''' <summary>
    ''' Replaces DBNull in the three rebill columns with False, "" and 0. It only touches columns
    ''' the row's table actually has and leaves non-null values alone.
    ''' </summary>
    Private Sub NormalizeClaimRebillFields(ByVal rw As DataRow)
        If rw Is Nothing OrElse rw.Table Is Nothing Then Exit Sub
        If rw.Table.Columns.Contains("NEEDSREBILLED") AndAlso rw.IsNull("NEEDSREBILLED") Then rw("NEEDSREBILLED") = False
        If rw.Table.Columns.Contains("REBILLREASON") AndAlso rw.IsNull("REBILLREASON") Then rw("REBILLREASON") = ""
        If rw.Table.Columns.Contains("REBILLBY") AndAlso rw.IsNull("REBILLBY") Then rw("REBILLBY") = 0
    End Sub

    ''' <summary>
    ''' A change to either anesthesia time runs the whole chain: total minutes, then units, then
    ''' minute dollars, then the total charge.
    ''' </summary>
    Private Sub TxAnesFrom_ValueChanged() Handles TxAnesTo.ValueChanged, TxAnesFrom.ValueChanged
        CalculateTotalMinutes(True)

        CalculateMinutesIntoUnits()
        CalculateMinDollars()
        UpdateTotalCharge()
    End Sub

    ''' <summary>
    ''' Starts from units, so a typed-in total minutes is not recomputed from the time fields.
    ''' </summary>
    Private Sub TxTotalMinutes_ValueChanged() Handles TxTotalMinutes.ValueChanged, TxAnesFrom.ValueChanged
        CalculateMinutesIntoUnits()
        CalculateMinDollars()
        UpdateTotalCharge()
    End Sub

    Private Sub TxMinutesDlr_ValueChanged() Handles TxMinutesDlr.ValueChanged
        UpdateTotalCharge()
    End Sub

    ''' <summary>
    ''' Units feed the minute dollars, which must be recomputed before the total charge is summed.
    ''' </summary>
    Private Sub TxMinutesIntoUnits_ValueChanged() Handles TxMinutesIntoUnits.ValueChanged
        CalculateMinDollars()
        UpdateTotalCharge()
    End Sub

    Private Sub CmFacility_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmFacility.Validated
        CheckFacility()
    End Sub

    Private Sub TxLocDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxLocDate.Validated
        CheckLocDate()
    End Sub

    ''' <summary>
    ''' Escape closes the form. Alt+T, Alt+U and Alt+M jump to the anesthesia time, units and
    ''' minute-dollar fields. Returning True marks the key as handled so the base class does not
    ''' process it again; every other key goes to the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If

        If keyData = (Keys.Alt Or Keys.T) Then
            TxAnesFrom.Focus()
            Return True
        End If

        If keyData = (Keys.Alt Or Keys.U) Then
            TxMinutesIntoUnits.Focus()
            Return True
        End If

        If keyData = (Keys.Alt Or Keys.M) Then
            TxMinutesDlr.Focus()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' The provider's data and fee rate are reloaded before minute dollars and anesthesia lines are
    ''' recomputed, so those use the new rate; the total charge is summed last.
    ''' </summary>
    Private Sub CmProvider_ValueChanged() Handles CmProvider.ValueChanged
        MarkBillImpactingChangeForStatus()
        LoadRendProvData()
        LoadAnesthesiaFeeRate()
        CalculateMinDollars()
        RecalculateAnesthesiaServiceLines()
        UpdateTotalCharge()
    End Sub

    Private Sub CmPriorAut_ValueChanged() Handles CmPriorAut.ValueChanged
        MarkBillImpactingChangeForStatus()
    End Sub

    Private Sub CmReferring_ValueChanged() Handles CmReferring.ValueChanged
        MarkBillImpactingChangeForStatus()
    End Sub

    ''' <summary>
    ''' A new claim must pass CheckData and SaveData before printing, because the print dialog is
    ''' built from IdClaim. For an existing claim with edits, Yes saves first, No prints the stored
    ''' data unsaved, and Cancel aborts. Every abort path resets the cursor.
    ''' </summary>
    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        Dim prtDialog As FrClaimPrt

        Dim openBillingDialog As Boolean = True
        ' Read before any save, so the billing selection is taken as the user left it.
        Dim idInsurDetail As Integer = GetSelectedBillingInsurDetailsId()
        If Mode = C_NEW OrElse IdClaim <= 0 Then
            If Not CheckData(True) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If Not SaveData(True) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The save has just succeeded, so the form no longer counts as changed.
            IsDataChanged = False
        ElseIf IsDataChanged Then
            Dim result As MsgBoxResult = MsgBox("Save claim changes before printing?", CStl(vbYesNoCancel + vbExclamation), "Print Claim")
            If result = MsgBoxResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                If Not CheckData(True) Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not SaveData(True) Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                IsDataChanged = False
            End If
        End If

        prtDialog = New FrClaimPrt(IdPatient, IdClaim, idInsurDetail, openBillingDialog)
        ' The insurer flags come from the form's combo values, not from the saved row. After a
        ' "No" answer they can therefore differ from what was stored.
        prtDialog.IsPrimary = CmInsurancePri.Value > 0
        prtDialog.IsSecondary = CmInsuranceSec.Value > 0
        prtDialog.IsTertiary = (CmInsuranceTer.Value > 0)
        ' Independent only when no primary insurer is set but the general insurance combo is.
        ' Example: CmInsurancePri=0, CmInsurance=12 gives True.
        prtDialog.IsIndependent = (CmInsurancePri.Value = 0 AndAlso CmInsurance.Value > 0)
        prtDialog.SetControls()
        prtDialog.ShowDialog()
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        prtDialog.Dispose()

    End Sub

    Private Sub BtAmbulance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAmbulance.Click
        ' The ambulance data is edited in a modal dialog and copied back only on OK, so Cancel
        ' keeps the previous object.
        Dim ambDlg As New FrAmbulance(Me.oClaimAmbulance, Me.IdPatient)
        Main.RF.RunModal(ambDlg)
        If ambDlg.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.oClaimAmbulance = ambDlg.oClaimAmbulance
        End If
        ambDlg.Dispose()
    End Sub

    Private Sub CmDiagnos_KeyPressEnter() Handles CmDiagnos4.KeyPressEnter, CmDiagnos3.KeyPressEnter, CmDiagnos2.KeyPressEnter, CmDiagnos1.KeyPressEnter, CmDiagnos5.KeyPressEnter, CmDiagnos6.KeyPressEnter, _
                                            CmDiagnosL.KeyPressEnter, CmDiagnosK.KeyPressEnter, CmDiagnosJ.KeyPressEnter, CmDiagnosI.KeyPressEnter, CmDiagnosH.KeyPressEnter, CmDiagnosG.KeyPressEnter, CmDiagnosF.KeyPressEnter, CmDiagnosE.KeyPressEnter, CmDiagnosD.KeyPressEnter, _
                                            CmDiagnosC.KeyPressEnter, CmDiagnosB.KeyPressEnter, CmDiagnosA.KeyPressEnter

        ' Enter in any diagnosis combo moves focus to the service lines panel.
        Me.FlowLayoutPanelServices.Focus()

    End Sub

    Private Sub CmDiagnos_BillImpactingChanged() Handles CmDiagnos4.ValueChanged, CmDiagnos3.ValueChanged, CmDiagnos2.ValueChanged, CmDiagnos1.ValueChanged, CmDiagnos5.ValueChanged, CmDiagnos6.ValueChanged, _
                                            CmDiagnosL.ValueChanged, CmDiagnosK.ValueChanged, CmDiagnosJ.ValueChanged, CmDiagnosI.ValueChanged, CmDiagnosH.ValueChanged, CmDiagnosG.ValueChanged, CmDiagnosF.ValueChanged, CmDiagnosE.ValueChanged, CmDiagnosD.ValueChanged, _
                                            CmDiagnosC.ValueChanged, CmDiagnosB.ValueChanged, CmDiagnosA.ValueChanged
        ' These combos also have their own pointer handlers below; both handlers run on each
        ' change.
        MarkBillImpactingChangeForStatus()
    End Sub

    ''' <summary>
    ''' Each CtlServiceLine the form creates must pass through here, or its charge, billing, add,
    ''' split, save, anesthesia and bill-impacting events never reach the form.
    ''' HandleServiceLineSplitRequested relies on this for the lines it creates.
    ''' </summary>
    Private Sub ConfigureServiceLineHandlers(ByVal serviceLine As CtlServiceLine)
        AddHandler serviceLine.DollarsValueChanged, New CtlServiceLine.DollarsValueChangedEventHandler(AddressOf Me.UpdateTotalCharge)
        AddHandler serviceLine.IsNotInsurBillChanged, New CtlServiceLine.IsNotInsurBillChangedEventHandler(AddressOf Me.UpdateNotBillInsur)
        AddHandler serviceLine.PlaceOfServiceChanged, New CtlServiceLine.PlaceOfServiceChangedEventHandler(AddressOf Me.UpdatePlaceOfService)
        AddHandler serviceLine.FromDatePressed, New CtlServiceLine.FromDatePressedEventHandler(AddressOf Me.JumpToAutoCodes)
        AddHandler serviceLine.AddServiceLineRequested, New CtlServiceLine.AddServiceLineRequestedEventHandler(AddressOf Me.HandleServiceLineAddRequested)
        AddHandler serviceLine.SaveRequested, New CtlServiceLine.SaveRequestedEventHandler(AddressOf Me.FocusSaveButton)
        AddHandler serviceLine.SplitLineRequested, New CtlServiceLine.SplitLineRequestedEventHandler(AddressOf Me.HandleServiceLineSplitRequested)
        AddHandler serviceLine.AnesthesiaProcedureSelected, New CtlServiceLine.AnesthesiaProcedureSelectedEventHandler(AddressOf Me.HandleAnesthesiaProcedureSelected)
        AddHandler serviceLine.AnesthesiaTimeEntryRequested, New CtlServiceLine.AnesthesiaTimeEntryRequestedEventHandler(AddressOf Me.HandleAnesthesiaTimeEntryRequested)
        AddHandler serviceLine.BillImpactingChanged, New CtlServiceLine.BillImpactingChangedEventHandler(AddressOf Me.HandleServiceLineBillImpactingChanged)
    End Sub

    Private Sub HandleServiceLineBillImpactingChanged()
        MarkBillImpactingChangeForStatus()
    End Sub

    Private Sub HandleAnesthesiaProcedureSelected(ByVal serviceLine As CtlServiceLine)
        ExpandAnesthesiaSection(False)
    End Sub

    Private Sub HandleAnesthesiaTimeEntryRequested(ByVal serviceLine As CtlServiceLine)
        ExpandAnesthesiaSection(True)
    End Sub

    Private Sub HandleServiceLineAddRequested()
        ' AddServiceLine returns False when it did not add a line, and then focus is left alone.
        If Not AddServiceLine() Then
            Exit Sub
        End If
        ' The new line is taken to be the last child of the panel. TryCast yields Nothing if that
        ' control is not a service line, and focus is then skipped.
        Dim lastServ As CtlServiceLine = TryCast(Me.FlowLayoutPanelServices.Controls(Me.FlowLayoutPanelServices.Controls.Count - 1), CtlServiceLine)
        If lastServ IsNot Nothing Then
            lastServ.FocusPrimaryEntryField()
        End If
    End Sub

    ''' <summary>
    ''' Builds a second line from sourceLine for another rendering provider and places it directly
    ''' below the source. Cancelling the prompt, choosing no provider, or CreateSplitLineDp
    ''' returning Nothing ends the sub with no change.
    ''' </summary>
    Private Sub HandleServiceLineSplitRequested(ByVal sourceLine As CtlServiceLine)
        If sourceLine Is Nothing Then
            Exit Sub
        End If

        Dim idSplitProvider As Integer = PromptForSplitRenderingProvider()
        If idSplitProvider <= 0 Then
            Exit Sub
        End If

        Dim newDp As dpServiceLine = sourceLine.CreateSplitLineDp(idSplitProvider)
        If newDp Is Nothing Then
            Exit Sub
        End If

        Dim newServ As New CtlServiceLine(newDp)
        ' Wired before it joins the panel, so its events are live as soon as it is shown.
        ConfigureServiceLineHandlers(newServ)

        ' Add appends at the end, and SetChildIndex then moves the line to just after the source.
        ' Example: source at index 2, the new line goes to 3 and later lines shift down by one.
        Dim insertIndex As Integer = Me.FlowLayoutPanelServices.Controls.GetChildIndex(sourceLine) + 1
        Me.FlowLayoutPanelServices.Controls.Add(newServ)
        Me.FlowLayoutPanelServices.Controls.SetChildIndex(newServ, insertIndex)
        newServ.ToggleLine(True)
        newServ.FocusPrimaryEntryField()
        UpdateTotalCharge()
    End Sub

    ''' <summary>
    ''' Builds a small modal dialog in code and returns the chosen provider ID. It returns 0 when
    ''' the dialog is cancelled or OK is pressed with nothing selected; the second case also shows a
    ''' warning.
    ''' </summary>
    Private Function PromptForSplitRenderingProvider() As Integer
        Dim dlg As New Form
        Dim lbl As New Label
        Dim cmProv As New spCmbOtherProvider
        Dim btAdd As New Button
        Dim btOK As New Button
        Dim btCancel As New Button
        Dim selectedProvider As Integer = 0

        dlg.Text = "Select Secondary Rendering Provider"
        dlg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.MinimizeBox = False
        dlg.MaximizeBox = False
        dlg.ClientSize = New Size(430, 105)

        lbl.Text = "Secondary rendering provider:"
        lbl.Location = New Point(12, 18)
        lbl.Size = New Size(160, 20)
        lbl.TextAlign = ContentAlignment.MiddleLeft

        cmProv.Location = New Point(175, 16)
        cmProv.Size = New Size(190, 21)
        cmProv.AllowAddItem = False
        cmProv.AllowEditItem = False
        cmProv.AllowAllProviders = False
        cmProv.ReloadData()

        btAdd.Text = "+"
        btAdd.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        btAdd.BackColor = Color.FromArgb(0, 120, 215)
        btAdd.ForeColor = Color.White
        btAdd.FlatStyle = FlatStyle.Flat
        btAdd.FlatAppearance.BorderSize = 0
        btAdd.Location = New Point(372, 15)
        btAdd.Size = New Size(28, 23)
        btAdd.TabStop = False
        Me.ToolTip.SetToolTip(btAdd, "Add other provider")
        ' The "+" button hands its click to the combo's AddNewLookupValue, so adding a provider
        ' happens inside the combo.
        AddHandler btAdd.Click, New EventHandler(AddressOf cmProv.AddNewLookupValue)

        btOK.Text = "OK"
        btOK.Location = New Point(250, 65)
        btOK.DialogResult = DialogResult.OK

        btCancel.Text = "Cancel"
        btCancel.Location = New Point(340, 65)
        btCancel.DialogResult = DialogResult.Cancel

        dlg.Controls.Add(lbl)
        dlg.Controls.Add(cmProv)
        dlg.Controls.Add(btAdd)
        dlg.Controls.Add(btOK)
        dlg.Controls.Add(btCancel)
        ' AcceptButton and CancelButton map Enter and Escape to OK and Cancel. Each button's
        ' DialogResult closes the dialog with that result.
        dlg.AcceptButton = btOK
        dlg.CancelButton = btCancel

        If dlg.ShowDialog(Me) = DialogResult.OK Then
            If cmProv.Value <= 0 Then
                MsgBox("Select a secondary rendering provider.", CStl(vbExclamation), "Create Split Line")
            Else
                selectedProvider = cmProv.Value
            End If
        End If

        ' cmProv.Value has already been read, so disposing the dialog and its child controls here
        ' is fine.
        dlg.Dispose()
        Return selectedProvider
    End Function

    Private Sub FocusSaveButton()
        Me.BtSave.Focus()
    End Sub

    ''' <summary>
    ''' Clearing a diagnosis (Value 0) always calls the two-argument SetPointerX with False.
    ''' Choosing one calls it with True only in new mode, so in edit mode pointers stay as the user
    ''' left them.
    ''' </summary>
    Private Sub SetPointerX(cmdiag As vsCmDiagnos, nPointer As Integer)
        If cmdiag.Value = 0 Then
            SetPointerX(nPointer, False)
        Else
            If Mode = Main.C_NEW Then
                SetPointerX(nPointer, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the overload above, for the other diagnosis combo type.
    ''' </summary>
    Private Sub SetPointerX(cmdiag As vsCmDiagnosV10, nPointer As Integer)
        If cmdiag.Value = 0 Then
            SetPointerX(nPointer, False)
        Else
            If Mode = Main.C_NEW Then
                SetPointerX(nPointer, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numbered combos 1–6 map to pointers 1–6. Lettered combos A–L map to pointers 1–12, so A–F
    ''' share pointer numbers with 1–6.
    ''' </summary>
    Private Sub CmDiagnos1_ValueChanged() Handles CmDiagnos1.ValueChanged
        SetPointerX(CmDiagnos1, 1)
    End Sub

    Private Sub CmDiagnos2_ValueChanged() Handles CmDiagnos2.ValueChanged
        SetPointerX(CmDiagnos2, 2)
    End Sub

    Private Sub CmDiagnos3_ValueChanged() Handles CmDiagnos3.ValueChanged
        SetPointerX(CmDiagnos3, 3)
    End Sub

    Private Sub CmDiagnos4_ValueChanged() Handles CmDiagnos4.ValueChanged
        SetPointerX(CmDiagnos4, 4)
    End Sub

    Private Sub CmDiagnos5_ValueChanged() Handles CmDiagnos5.ValueChanged
        SetPointerX(CmDiagnos5, 5)
    End Sub

    Private Sub CmDiagnos6_ValueChanged() Handles CmDiagnos6.ValueChanged
        SetPointerX(CmDiagnos6, 6)
    End Sub

    Private Sub CmDiagnosA_ValueChanged() Handles CmDiagnosA.ValueChanged
        SetPointerX(CmDiagnosA, 1)
    End Sub

    Private Sub CmDiagnosB_ValueChanged() Handles CmDiagnosB.ValueChanged
        SetPointerX(CmDiagnosB, 2)
    End Sub

    Private Sub CmDiagnosC_ValueChanged() Handles CmDiagnosC.ValueChanged
        SetPointerX(CmDiagnosC, 3)
    End Sub

    Private Sub CmDiagnosD_ValueChanged() Handles CmDiagnosD.ValueChanged
        SetPointerX(CmDiagnosD, 4)
    End Sub

    Private Sub CmDiagnosE_ValueChanged() Handles CmDiagnosE.ValueChanged
        SetPointerX(CmDiagnosE, 5)
    End Sub

    Private Sub CmDiagnosF_ValueChanged() Handles CmDiagnosF.ValueChanged
        SetPointerX(CmDiagnosF, 6)
    End Sub

    Private Sub CmDiagnosG_ValueChanged() Handles CmDiagnosG.ValueChanged
        SetPointerX(CmDiagnosG, 7)
    End Sub

    Private Sub CmDiagnosH_ValueChanged() Handles CmDiagnosH.ValueChanged
        SetPointerX(CmDiagnosH, 8)
    End Sub

    Private Sub CmDiagnosI_ValueChanged() Handles CmDiagnosI.ValueChanged
        SetPointerX(CmDiagnosI, 9)
    End Sub

    Private Sub CmDiagnosJ_ValueChanged() Handles CmDiagnosJ.ValueChanged
        SetPointerX(CmDiagnosJ, 10)
    End Sub

    Private Sub CmDiagnosK_ValueChanged() Handles CmDiagnosK.ValueChanged
        SetPointerX(CmDiagnosK, 11)
    End Sub

    Private Sub CmDiagnosL_ValueChanged() Handles CmDiagnosL.ValueChanged
        SetPointerX(CmDiagnosL, 12)
    End Sub

    ''' <summary>
    ''' Writes one service line into TRANSACT and returns what the save call returns. An IdTransact
    ''' above 0 reloads and overwrites that row; otherwise a new row is created.
    ''' </summary>
    Public Function AddOneLine(ByVal lDp As dpServiceLine) As Integer
        EnsureTransactRenderingProviderColumn()

        Dim rw As DataRow
        If lDp.IdTransact > 0 Then
            rw = Main.DM.Transact.GetRowById(lDp.IdTransact)
        Else
            rw = Main.DM.Transact.GetNewRow
        End If

        rw("IDCLAIMS") = IdClaim
        rw("IDPATIENT") = IdPatient
        rw("IDMODIF1") = lDp.IdModA
        rw("IDMODIF2") = lDp.IdModB
        rw("IDMODIF3") = lDp.IdModC
        rw("IDMODIF4") = lDp.IdModD

        ' Each of the first six diagnosis columns takes the matching combo's value only if the
        ' line's pointer flag is set, and 0 otherwise. IsUseICD10 picks combos A–F over 1–6.
        ' Example: IsPointer2 set and CmDiagnosB = 57 gives IDDIAGNOS2 = 57.
        If IsUseICD10 Then
            rw("IDDIAGNOS") = IIf(lDp.IsPointer1, CmDiagnosA.Value, 0)
            rw("IDDIAGNOS2") = IIf(lDp.IsPointer2, CmDiagnosB.Value, 0)
            rw("IDDIAGNOS3") = IIf(lDp.IsPointer3, CmDiagnosC.Value, 0)
            rw("IDDIAGNOS4") = IIf(lDp.IsPointer4, CmDiagnosD.Value, 0)
            rw("IDDIAGNOS5") = IIf(lDp.IsPointer5, CmDiagnosE.Value, 0)
            rw("IDDIAGNOS6") = IIf(lDp.IsPointer6, CmDiagnosF.Value, 0)
        Else
            rw("IDDIAGNOS") = IIf(lDp.IsPointer1, CmDiagnos1.Value, 0)
            rw("IDDIAGNOS2") = IIf(lDp.IsPointer2, CmDiagnos2.Value, 0)
            rw("IDDIAGNOS3") = IIf(lDp.IsPointer3, CmDiagnos3.Value, 0)
            rw("IDDIAGNOS4") = IIf(lDp.IsPointer4, CmDiagnos4.Value, 0)
            rw("IDDIAGNOS5") = IIf(lDp.IsPointer5, CmDiagnos5.Value, 0)
            rw("IDDIAGNOS6") = IIf(lDp.IsPointer6, CmDiagnos6.Value, 0)
        End If
        ' Pointers G–L always read the lettered combos, whichever mode is in use.
        rw("IDDIAGNOSG") = IIf(lDp.IsPointerG, CmDiagnosG.Value, 0)
        rw("IDDIAGNOSH") = IIf(lDp.IsPointerH, CmDiagnosH.Value, 0)
        rw("IDDIAGNOSI") = IIf(lDp.IsPointerI, CmDiagnosI.Value, 0)
        rw("IDDIAGNOSJ") = IIf(lDp.IsPointerJ, CmDiagnosJ.Value, 0)
        rw("IDDIAGNOSK") = IIf(lDp.IsPointerK, CmDiagnosK.Value, 0)
        rw("IDDIAGNOSL") = IIf(lDp.IsPointerL, CmDiagnosL.Value, 0)

        rw("IDPROCCODE") = lDp.IdProcedure
        ' Checked because the column may still be missing; in that case the line's rendering
        ' provider is not stored.
        If rw.Table.Columns.Contains("IDRENDPROV") Then rw("IDRENDPROV") = lDp.IdRenderingProvider
        rw("EMG") = lDp.EMG
        rw("FAMILYPLAN") = lDp.FamilyPlan

        rw("SERVFROM") = lDp.ServFrom
        rw("SERVTO") = lDp.ServTo
        rw("IDSERVPL") = lDp.IdServPlace

        rw("UNITSCHARG") = lDp.Dollars
        rw("UNITSDAYS") = lDp.Units

        rw("NDCUNITS") = lDp.NDCUnits
        rw("NOTE") = lDp.Note
        rw("PATIENTCOUNT") = lDp.PatientCount
        rw("RXNO") = lDp.RxNo
        rw("ISSUPERVISING") = lDp.IsSupervising

        rw("HOSPICE") = lDp.Hospice.Trim

        ' The save method is chosen by the same IdTransact test as the row lookup at the top.
        If lDp.IdTransact > 0 Then
            Return Main.DM.Transact.SaveRowById(rw, lDp.IdTransact)
        Else
            Return Main.DM.Transact.SaveRow(rw)
        End If

    End Function

    ''' <summary>
    ''' Adds IDRENDPROV as INT NOT NULL DEFAULT 0 when SHOW COLUMNS finds no such column, so
    ''' existing rows read 0. Errors are logged through Main.tr and swallowed, and AddOneLine
    ''' carries on. The check runs on every AddOneLine call.
    ''' </summary>
    Private Sub EnsureTransactRenderingProviderColumn()
        Try
            Dim rwColumns = Main.DM.GetData("SHOW COLUMNS FROM TRANSACT LIKE 'IDRENDPROV'", True)
            If rwColumns.Count = 0 Then
                Main.DM.Execute("ALTER TABLE TRANSACT ADD IDRENDPROV INT NOT NULL DEFAULT 0")
            End If
        Catch ex As System.Exception
            Main.tr("Unable to ensure TRANSACT.IDRENDPROV: " & ex.Message)
        End Try
    End Sub

End Class
