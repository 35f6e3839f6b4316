' Backs the claim edit form's lower area and bottom action bar. It collapses and expands the lower
' sections, lays out the action bar, and turns controls on or off from mode, rights and data. The
' save, save-and-next, payment, repeat and cancel handlers each check IdPatient and CheckData,
' then call SaveData before they refresh the claims list, reset the form, close it or open another
' form. Changing an insurance combo sets off a fixed chain: mark the bill-impacting change, apply
' workers' comp defaults, then recompute rates, anesthesia lines and totals. Most handlers do
' nothing until IsLoaded is set.
Imports RalmeVio.ExtAPI
Imports RalmeVio.spTextControl
Imports RalmeVio.spLookUpControl
Imports RalmeVio.spLookUpPatientControl
Imports System.Reflection
Imports ClosedXML.Excel

Partial Public Class FrClaimEdit

    Inherits bsFormRf

    ''' <summary>
    ''' A section counts as collapsed at a height of 30 or less. Expanding restores the height
    ''' stored in its Tag, so Tag must hold a height convertible to Integer. Child visibility
    ''' follows the new state, so a collapsed 28-pixel section shows no clipped controls.
    ''' </summary>
    Private Sub LowerSection_Click(sender As Object, e As EventArgs)
        Dim section As GroupBox = CType(sender, GroupBox)
        ' For example, a section at 28 (the collapsed height set below) gives expand = True, while
        ' a section at 200 collapses to 28.
        Dim expand As Boolean = (section.Height <= 30)
        ' Layout is suspended on the form and both panels so that ArrangeLowerSections moves every
        ' section in one pass. The Finally block resumes all three even if arranging throws.
        Me.SuspendLayout()
        PnModernRoot.SuspendLayout()
        PnModernLower.SuspendLayout()
        Try
            If expand Then
                section.Height = section.Tag
            Else
                section.Height = 28
            End If
            For Each ctrl As Control In section.Controls
                ctrl.Visible = expand
            Next
            ArrangeLowerSections()
            section.Invalidate()
        Finally
            PnModernLower.ResumeLayout(False)
            PnModernRoot.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Try
        ' ResumeLayout(False) does not lay anything out, so layout is forced here, after all three
        ' suspensions are released.
        PnModernLower.PerformLayout()
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Uses the same expand steps as LowerSection_Click but never collapses. A missing or hidden
    ''' section is ignored entirely, including the focus request. When the section is already
    ''' expanded, only the optional focus move on TxAnesFrom happens.
    ''' </summary>
    Private Sub ExpandAnesthesiaSection(Optional ByVal focusFromTime As Boolean = False)
        If BxAnesthesia Is Nothing Then Exit Sub
        If Not BxAnesthesia.Visible Then Exit Sub
        If BxAnesthesia.Height <= 30 Then
            Me.SuspendLayout()
            PnModernRoot.SuspendLayout()
            PnModernLower.SuspendLayout()
            Try
                BxAnesthesia.Height = BxAnesthesia.Tag
                For Each ctrl As Control In BxAnesthesia.Controls
                    ctrl.Visible = True
                Next
                ArrangeLowerSections()
                BxAnesthesia.Invalidate()
            Finally
                PnModernLower.ResumeLayout(False)
                PnModernRoot.ResumeLayout(False)
                Me.ResumeLayout(False)
            End Try
            PnModernLower.PerformLayout()
            Me.PerformLayout()
        End If
        If focusFromTime Then
            TxAnesFrom.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Moves the action bar controls into PnModernBottom and lays them out. Buttons on the left get
    ''' fixed positions. The right side is chained from the panel's right edge: Cancel, then Save +
    ''' Next, Save, the total box and its label, each placed from the Left of the control before it.
    ''' That makes the order of these assignments matter.
    ''' </summary>
    Private Sub ConfigureBottomActionBar()
        PnModernBottom.Controls.Add(BtCMN)
        PnModernBottom.Controls.Add(BtAmbulance)
        PnModernBottom.Controls.Add(BtRepeatProc)
        PnModernBottom.Controls.Add(BtPaynAdj)
        PnModernBottom.Controls.Add(BtPrint)
        PnModernBottom.Controls.Add(LbTotalCharge)
        PnModernBottom.Controls.Add(TxTotalCharge)
        PnModernBottom.Controls.Add(BtSave)
        PnModernBottom.Controls.Add(BtCancel)
        ' The Save + Next button is created here if it does not exist yet, and it is added to the
        ' panel only when it is not already there, so repeated calls do not add it twice.
        If BtSaveNextClaim Is Nothing Then
            BtSaveNextClaim = New Button
            BtSaveNextClaim.Name = "BtSaveNextClaim"
        End If
        If BtSaveNextClaim.Parent IsNot PnModernBottom Then
            PnModernBottom.Controls.Add(BtSaveNextClaim)
        End If
        ConfigureBottomTextButton(BtCMN, "CMN", New System.Drawing.Point(18, 14), New System.Drawing.Size(78, 25))
        ConfigureBottomTextButton(BtAmbulance, "Ambu&lance", New System.Drawing.Point(104, 14), New System.Drawing.Size(92, 25))
        ConfigureBottomTextButton(BtRepeatProc, "&Repeat Claim", New System.Drawing.Point(204, 14), New System.Drawing.Size(112, 25))
        ConfigureBottomTextButton(BtPaynAdj, "Pay && Ad&j", New System.Drawing.Point(324, 14), New System.Drawing.Size(88, 25))
        ConfigureBottomTextButton(BtPrint, "&Print", New System.Drawing.Point(420, 14), New System.Drawing.Size(72, 25))
        Dim lbY as Integer = 14
        ' The label width is the measured width of its current text plus 6 pixels, because
        ' AutoSize is turned off below and a fixed size is set instead.
        Dim lbLW As Integer = System.Windows.Forms.TextRenderer.MeasureText(LbTotalCharge.Text, LbTotalCharge.Font).Width + 6
        ' The total box fits the sample string "$000,000.00" plus 10 pixels, with a floor of 96
        ' pixels.
        Dim tbW As Integer = System.Math.Max(96, System.Windows.Forms.TextRenderer.MeasureText("$000,000.00", TxTotalCharge.Font).Width + 10)
        TxTotalCharge.Size = New System.Drawing.Size(tbW, 24)
        ' Example: with a client width of 900 and a Cancel width of 80, Cancel sits at x = 802 and
        ' Save + Next at 672. A Save button 90 wide then lands at 570.
        BtCancel.Location = New System.Drawing.Point(PnModernBottom.ClientSize.Width - BtCancel.Width - 18, 14)
        ConfigureBottomTextButton(BtSaveNextClaim, "Save + Next Claim", New System.Drawing.Point(BtCancel.Left - 130, 14), New System.Drawing.Size(122, 25))
        BtSaveNextClaim.BackColor = System.Drawing.Color.FromArgb(0, 120, 215)
        BtSaveNextClaim.ForeColor = System.Drawing.Color.White
        BtSaveNextClaim.FlatStyle = FlatStyle.Flat
        BtSaveNextClaim.FlatAppearance.BorderSize = 0
        BtSaveNextClaim.UseVisualStyleBackColor = False
        BtSave.Location = New System.Drawing.Point(BtSaveNextClaim.Left - BtSave.Width - 12, 14)
        TxTotalCharge.Location = New System.Drawing.Point(BtSave.Left - TxTotalCharge.Width - 16, lbY + 1)
        LbTotalCharge.AutoSize = False
        LbTotalCharge.Size = New System.Drawing.Size(lbLW, 22)
        LbTotalCharge.Location = New System.Drawing.Point(TxTotalCharge.Left - LbTotalCharge.Width - 8, lbY + 4)
        ' Tab indexes 7, 8 and 9 make Save, Save + Next and Cancel follow one another in tab
        ' order.
        BtSave.TabIndex = 7
        BtSaveNextClaim.TabIndex = 8
        BtCancel.TabIndex = 9
        BtSave.BackColor = System.Drawing.Color.FromArgb(24, 128, 61)
        BtSave.ForeColor = System.Drawing.Color.White
        ApplyGuidedModifierBatchUi()
        ToolTip.SetToolTip(BtCMN, "Certificate of Medical Necessity — opens CMS-484 form")
        ToolTip.SetToolTip(BtMedicaid, "Enter Medicaid and lab-related claim parameters")
        ToolTip.SetToolTip(BtRepeatProc, "Duplicate this claim with today's date and open the copy for editing")
    End Sub

    ''' <summary>
    ''' Does nothing for a null control. The image and alignment properties are set by reflection
    ''' because the parameter is typed as Control, which does not declare them. On control types
    ''' without those properties the assignment is skipped.
    ''' </summary>
    Private Sub ConfigureBottomTextButton(ByVal button As Control, ByVal text As String, ByVal location As System.Drawing.Point, ByVal size As System.Drawing.Size)
        If button Is Nothing Then
            Return
        End If
        button.BackgroundImage = Nothing
        button.Text = text
        SetControlPropertyIfAvailable(button, "Image", Nothing)
        SetControlPropertyIfAvailable(button, "TextAlign", System.Drawing.ContentAlignment.MiddleCenter)
        SetControlPropertyIfAvailable(button, "ImageAlign", System.Drawing.ContentAlignment.MiddleCenter)
        SetControlPropertyIfAvailable(button, "TextImageRelation", System.Windows.Forms.TextImageRelation.Overlay)
        button.Location = location
        button.Size = size
    End Sub

    Private Sub SetControlPropertyIfAvailable(ByVal control As Control, ByVal propertyName As String, ByVal value As Object)
        Dim pi As PropertyInfo = control.GetType().GetProperty(propertyName)
        ' The value is written only when the property exists and has a setter, so controls without
        ' it are left unchanged instead of raising an error.
        If pi IsNot Nothing AndAlso pi.CanWrite Then
            pi.SetValue(control, value, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Applies enable and visibility rules in sequence, and later checks override earlier ones. For
    ''' example, BtAdd is first enabled for an editable claim but is disabled again when the ENCLAIM
    ''' right lacks edit permission. Nothing happens before the form has loaded.
    ''' </summary>
    Private Sub SetControls()
        If Not IsLoaded Then Exit Sub
        If IsReadOnly Then
            BtAdd.Enabled = False
        Else
            BtAdd.Enabled = True
        End If
        ' Payments and adjustments need at least one service line, and the claim must not be
        ' read-only.
        If FlowLayoutPanelServices.Controls.Count > 0 Then
            BtPaynAdj.Enabled = Not IsReadOnly
        Else
            BtPaynAdj.Enabled = False
        End If

        If Mode = C_NEW Then
            If Not Main.SI.IsAutoCopay Then
                GbReceivedCoPay.Enabled = False
            End If
            BtRepeatProc.Enabled = False
            CmAutoCodes.Visible = True
            GbAutoCodes.Visible = True
            CmCoPay.Enabled = True
        End If
        If Mode = C_EDIT Then
            GbAutoCodes.Enabled = False
            GbReceivedCoPay.Enabled = False
        End If
        If CanSelectPatient Then
            BtSmPatient.Enabled = True
        Else
            BtSmPatient.Enabled = False
        End If
        If IsReadOnly Then
            TxFileDate.Enabled = False
            BtSmPatient.Enabled = False
        End If
        If Not (Main.SC.GetRight("ENCLAIM").CanEdit) Then
            BtAdd.Enabled = False
            BtSave.Enabled = False
        End If
        If Not (Main.SC.GetRight("ENPAYNADJ").CanEdit) Then
            BtPaynAdj.Enabled = False
        End If
        ' Printing needs the rwPatient2 row to be loaded.
        If rwPatient2 Is Nothing Then
            BtPrint.Enabled = False
        Else
            BtPrint.Enabled = True
        End If
        ' Outside new mode the primary combo is restored from IDINSURPRI in the claim row when no
        ' insurance is chosen or when the insurance type is independent. In the independent case
        ' the combo is enabled only if it offers more than one item.
        If Mode <> C_NEW Then
            If CmInsurance.Value > 0 Then
                If Main.DM.GetInsuranceType(CmInsurance.Value) = INDEPENDENT Then
                    If CmInsurancePri.Items.Count > 1 Then
                        CmInsurancePri.Enabled = True
                    End If
                    CmInsurancePri.Value = GetDataRowInt(rwClaims, "IDINSURPRI")
                End If
            Else
                CmInsurancePri.Value = GetDataRowInt(rwClaims, "IDINSURPRI")
            End If
        End If
        ' In edit mode a primary-type insurance forces the primary combo to the same id and locks
        ' it.
        If Mode = C_EDIT Then
            If CmInsurance.Value > 0 Then
                Dim nIdType As Integer = Main.DM.GetInsuranceType(CmInsurance.Value)
                If nIdType = PRIMARY Then
                    CmInsurancePri.Enabled = False
                    CmInsurancePri.Value = CmInsurance.Value
                ElseIf nIdType = INDEPENDENT Then
                    If CmInsurancePri.Items.Count > 1 Then
                        CmInsurancePri.Enabled = True
                    End If
                    CmInsurancePri.Value = GetDataRowInt(rwClaims, "IDINSURPRI")
                End If
            Else
                CmInsurancePri.Value = GetDataRowInt(rwClaims, "IDINSURPRI")
            End If
        End If
        If CmInsurance.Value = C_ID_EMPTY AndAlso CmInsurancePri.Value = C_ID_EMPTY AndAlso CmInsuranceSec.Value = C_ID_EMPTY AndAlso CmInsuranceTer.Value = C_ID_EMPTY Then
            CmInsurancePri.Value = C_ID_EMPTY
            CmInsuranceSec.Value = C_ID_EMPTY
            CmInsuranceTer.Value = C_ID_EMPTY
        End If
    End Sub

    ''' <summary>
    ''' Opens the Medicaid/lab dialog with the current parameter list. On Cancel,
    ''' Medicaid_Lab_Params is reassigned to the reference held before the dialog opened.
    ''' </summary>
    Private Sub BtMedicaid_Click(sender As Object, e As EventArgs) Handles BtMedicaid.Click
        Dim tempMedicaid_Lab_Params As ArrayList = Medicaid_Lab_Params
        Dim f As New FrMedicaidLab(Medicaid_Lab_Params)
        Dim result As DialogResult = Main.RF.RunModal(f)
        If result = DialogResult.Cancel Then
            Medicaid_Lab_Params = tempMedicaid_Lab_Params
        End If
        f.Dispose()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        ' Set before SaveData, while the claim's pre-save state is in place; after saving it
        ' decides whether the guided claim is marked ready to rebuild.
        Dim lGuidedModifierBillingChanged As Boolean = False
        Cursor = Cursors.WaitCursor
        If IdPatient = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If Not CheckData(False) Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If IsGuidedModifierBatch Then
            ' Detected billing changes count first; when there are none, modifier changes for
            ' similar claims are checked instead.
            lGuidedModifierBillingChanged = (GuidedBillingChanges IsNot Nothing AndAlso GuidedBillingChanges.Count > 0)
            If Not lGuidedModifierBillingChanged Then
                lGuidedModifierBillingChanged = (GetModifierChangesForSimilarClaims().Count > 0)
            End If
        End If
        If Not SaveData(True) Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        IsDataChanged = False
        ' In guided batch mode the claim is counted as reviewed and any detected changes are
        ' applied to it. The updated count and the prior-authorization recalculation happen only
        ' when marking the claim ready succeeds. The form then moves to the next guided claim
        ' instead of closing.
        If IsGuidedModifierBatch Then
            GuidedModifierReviewedCount += 1
            If GuidedBillingChanges IsNot Nothing AndAlso GuidedBillingChanges.Count > 0 Then
                ApplyDetectedBillingChangesToClaim(IdClaim, GetCurrentGuidedBillingTransactId(), GuidedBillingChanges)
            End If
            If lGuidedModifierBillingChanged Then
                If MarkGuidedClaimReadyToRebuild(Nothing) Then
                    GuidedModifierUpdatedCount += 1
                    RecalculatePriorAuthorizationUsageForChanges(GuidedBillingChanges)
                End If
            End If
            OpenNextGuidedModifierClaim(True)
            Cursor = Cursors.Default
            Exit Sub
        End If
        ' Pending guided targets left over after a normal save start the guided walk at index 0,
        ' in place of the usual finish.
        If PendingGuidedModifierTargets IsNot Nothing AndAlso PendingGuidedModifierTargets.Count > 0 Then
            OpenGuidedModifierClaim(PendingGuidedModifierTargets, 0)
            Cursor = Cursors.Default
            Exit Sub
        End If
        Main.IdAddedClaim = IdClaim
        ' A new claim on a form that can select patients stays open for the next entry. The ids
        ' and service lines are cleared, and the three dates are carried into PatDef, with the
        ' current-illness date also stored in user settings. The data is reloaded, then the date
        ' fields are reset to #12/30/1899#. The second RefreshData argument is 1 here and 0 in the
        ' close path.
        If Mode = C_NEW And CanSelectPatient Then
            Main.RF.RefreshData(Main.RF.C_Claims, 1)
            IdClaim = 0
            IdPatient = 0
            ClearServiceLines()
            dvTransact = Nothing
            PatDef.CurIllness = TxCurIllnes.Value
            Main.US.LsClaimCurIllness = TxCurIllnes.Value
            PatDef.LastSeen = TxLastSeen.Value
            PatDef.AcuteMan = TxAcuteMan.Value
            LoadData()
            TxCurIllnes.Value = #12/30/1899#
            TxLastSeen.Value = #12/30/1899#
            TxAcuteMan.Value = #12/30/1899#
        Else
            Main.RF.RefreshData(Main.RF.C_Claims, 0)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Validates and saves like BtSave_Click but skips all guided batch handling. It passes 1 to
    ''' RefreshData for a new claim and 0 otherwise, then asks for the next patient.
    ''' </summary>
    Private Sub BtSaveNextClaim_Click(sender As Object, e As EventArgs) Handles BtSaveNextClaim.Click
        Cursor = Cursors.WaitCursor
        If IdPatient = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If Not CheckData(False) Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If Not SaveData(True) Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        IsDataChanged = False
        Main.IdAddedClaim = IdClaim
        Main.RF.RefreshData(Main.RF.C_Claims, If(Mode = C_NEW, 1, 0))
        Cursor = Cursors.Default
        OpenNextClaimFromPatientLookup()
    End Sub

    ''' <summary>
    ''' If the patient picker is cancelled or returns an id below 1, this form stays open with its
    ''' claim already saved. Otherwise a new claim form (claim id 0) opens for the chosen patient
    ''' with the same ICD-10 setting, and this form then closes with OK.
    ''' </summary>
    Private Sub OpenNextClaimFromPatientLookup()
        Dim selectedPatientId As Int32 = 0
        Using nextClaimDialog As New FrSelectPatient(False, False, True)
            If nextClaimDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK OrElse nextClaimDialog.IdPatient < 1 Then
                Exit Sub
            End If
            selectedPatientId = nextClaimDialog.IdPatient
        End Using

        Dim nextClaim As New FrClaimEdit(0, selectedPatientId, IsUseICD10, 0)
        ' When modal, this form is hidden while the next claim runs modally; it closes only after
        ' that dialog returns.
        If Modal Then
            Me.Hide()
            Main.RF.RunModal(nextClaim)
        Else
            Main.RF.Run(nextClaim)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtSmPatient_Click(sender As Object, e As EventArgs) Handles BtSmPatient.Click
    End Sub

    ''' <summary>
    ''' Builds an empty service line from the claim header. The billing insurance detail comes from
    ''' GetSelectedBillingInsurDetailsId, its IDINSUR is looked up, and the fee group is read from
    ''' that insurance's FEERATE, with id 0 used when no detail is selected. Diagnosis slots 1 to 6
    ''' come from the letter combos under ICD-10 and from the numbered combos otherwise. Slots G to
    ''' L always come from the letter combos. The function always returns True.
    ''' </summary>
    Private Function AddServiceLine() As Boolean
        Dim det As New dpServiceLine
        Dim nIdBillInsurDetail As Int32 = GetSelectedBillingInsurDetailsId()
        Dim nIdBillInsur As Int32 = 0
        If nIdBillInsurDetail > 0 Then nIdBillInsur = Main.DM.InsurDetails.GetFieldIntegerById(nIdBillInsurDetail, "IDINSUR")
        det.IdPatient = IdPatient
        det.IdInsur = nIdBillInsur

        det.IdProvider = CmProvider.Value
        det.PatientFullName = PatientFullName
        det.IdPayGroup = Main.DM.GetDataFieldInt("SELECT FEERATE FROM INSUR WHERE ID=" & nIdBillInsur)
        If Not TxBox19.Text.Trim = "" Then
            det.Note = TxBox19.Text.Trim
        End If
        If IsUseICD10 Then
            det.IdDiagnos1 = CmDiagnosA.Value
            det.IdDiagnos2 = CmDiagnosB.Value
            det.IdDiagnos3 = CmDiagnosC.Value
            det.IdDiagnos4 = CmDiagnosD.Value
            det.IdDiagnos5 = CmDiagnosE.Value
            det.IdDiagnos6 = CmDiagnosF.Value
        Else
            det.IdDiagnos1 = CmDiagnos1.Value
            det.IdDiagnos2 = CmDiagnos2.Value
            det.IdDiagnos3 = CmDiagnos3.Value
            det.IdDiagnos4 = CmDiagnos4.Value
            det.IdDiagnos5 = CmDiagnos5.Value
            det.IdDiagnos6 = CmDiagnos6.Value
        End If
        det.IdDiagnosG = CmDiagnosG.Value
        det.IdDiagnosH = CmDiagnosH.Value
        det.IdDiagnosI = CmDiagnosI.Value
        det.IdDiagnosJ = CmDiagnosJ.Value
        det.IdDiagnosK = CmDiagnosK.Value
        det.IdDiagnosL = CmDiagnosL.Value

        ' Pointers 1 to 4 are switched on only for diagnosis combos that have a selection.
        If IsUseICD10 Then
            det.IsPointer1 = HasDiagnosisSelection(CmDiagnosA)
            det.IsPointer2 = HasDiagnosisSelection(CmDiagnosB)
            det.IsPointer3 = HasDiagnosisSelection(CmDiagnosC)
            det.IsPointer4 = HasDiagnosisSelection(CmDiagnosD)
        Else
            det.IsPointer1 = HasDiagnosisSelection(CmDiagnos1)
            det.IsPointer2 = HasDiagnosisSelection(CmDiagnos2)
            det.IsPointer3 = HasDiagnosisSelection(CmDiagnos3)
            det.IsPointer4 = HasDiagnosisSelection(CmDiagnos4)
        End If

        ' The place of service is copied from the chosen facility's IDSERVPL and left at its
        ' default when no facility is chosen.
        If CmFacility.Value > 0 Then
            det.IdServPlace = Main.DM.Facility.GetFieldIntegerById(CmFacility.Value, "IDSERVPL")
        End If
        Dim ctl As New CtlServiceLine(det)
        ConfigureServiceLineHandlers(ctl)
        FlowLayoutPanelServices.Controls.Add(ctl)
        Return True
    End Function

    ''' <summary>
    ''' A combo counts as selected when its id is positive or its typed code text is not blank, so a
    ''' code entered without a resolved id still counts.
    ''' </summary>
    Private Function HasDiagnosisSelection(ByVal cmdiag As vsCombo) As Boolean
        Return cmdiag.Value > 0 OrElse Not cmdiag.TxCode.Text.Trim().Length = 0
    End Function

    Private Sub JumpToAutoCodes()
        If Mode = C_NEW Then
            If CmAutoCodes.Visible Then
                CmAutoCodes.Focus()
            End If
        End If
    End Sub

    Private Sub UpdatePlaceOfService()
    End Sub

    ''' <summary>
    ''' Scans the service lines and stops at the first one marked not billable to insurance, then
    ''' sets the form flag and shows the label. When no line is marked, both are cleared.
    ''' </summary>
    Private Sub UpdateNotBillInsur()
        For Each ctrl As Control In FlowLayoutPanelServices.Controls
            If TypeOf ctrl Is CtlServiceLine Then
                If CType(ctrl, CtlServiceLine).IsNotInsurBill Then
                    IsNotInsurBill = True
                    LbIsNotBill.Visible = True
                    Exit Sub
                End If
            End If
        Next
        LbIsNotBill.Visible = False
        IsNotInsurBill = False
    End Sub

    Private Sub BtAddClick(sender As Object, e As EventArgs) Handles BtAdd.Click
        AddServiceLine()
    End Sub

    ''' <summary>
    ''' Validation runs here before the patient check, the reverse of the order in the save
    ''' handlers. A save in new mode switches Mode to C_EDIT so that later saves update the same
    ''' claim.
    ''' </summary>
    Private Sub BtPaynAdj_Click(sender As Object, e As EventArgs) Handles BtPaynAdj.Click
        Cursor = Cursors.WaitCursor
        If Not CheckData(False) Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If IdPatient = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        If Not SaveData(True) Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        If Mode = C_NEW Then
            Main.RF.RefreshData(Main.RF.C_Claims, 1)
            Mode = C_EDIT
        Else
            Main.RF.RefreshData(Main.RF.C_Claims, 0)
        End If
        IsDataChanged = False
        Cursor = Cursors.Default
        ' The payment form opens only when a claim id exists and is disposed only on the modal
        ' path. Cancel is then disabled.
        If IdClaim > 0 Then
            Dim pnAdj As New FrPatPaynAdj(IdClaim, IdPatient)
            If Modal Then
                Main.RF.RunModal(pnAdj)
                pnAdj.Dispose()
            Else
                Main.RF.Run(pnAdj)
            End If
            pnAdj = Nothing
            BtCancel.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the claim with today's date and opens the copy non-modally, offset by 20 pixels. It
    ''' is flagged IsRepeatClaim so that cancelling can remove it if it is incomplete. Nothing opens
    ''' when the duplicate id is 0 or less.
    ''' </summary>
    Private Sub BtRepeatProc_Click(sender As Object, e As EventArgs) Handles BtRepeatProc.Click
        If IdClaim > 0 Then
            Dim nIdNewClaim As Int32 = 0
            nIdNewClaim = Main.DM.DuplicateClaim(IdClaim, Today())
            If nIdNewClaim > 0 Then
                Dim curFrClaim As New FrClaimEdit(nIdNewClaim, IdPatient, False, 0)
                curFrClaim.Top += 20
                curFrClaim.Left += 20
                curFrClaim.IsRepeatClaim = True
                Main.RF.Run(curFrClaim)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Deletes only a repeat claim that fails CheckData(False); a complete repeat claim survives
    ''' cancel.
    ''' </summary>
    Private Sub DeleteIncompleteClaim()
        If IsRepeatClaim AndAlso IdClaim > 0 Then
            If Not CheckData(False) Then
                Main.DM.Execute("DELETE FROM claims where ID = " & IdClaim.ToString())
            End If
        End If
    End Sub

    Private Sub BtCloseClick(sender As Object, e As EventArgs) Handles BtCancel.Click
        DeleteIncompleteClaim()
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' The X-ray date is editable only while a spinal manipulation value greater than 0 is
    ''' selected.
    ''' </summary>
    Private Sub CmSpinalManipulationInfo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmSpinalManipulationInfo.SelectedIndexChanged
        If CmSpinalManipulationInfo.Value > 0 Then
            TxXRayDate.Enabled = True
        Else
            TxXRayDate.Enabled = False
        End If
    End Sub

    Private Sub CmFacility_ValueChanged() Handles CmFacility.ValueChanged
        MarkBillImpactingChangeForStatus()
        LoadPlaceOfService()
    End Sub

    Private Sub CmClaimsCondition_ValueChanged() Handles CmClaimsCondition.ValueChanged
        If IsLoaded Then SetControls()
    End Sub

    ''' <summary>
    ''' The cascade order matters: mark the change, sync workers' comp payers, re-run the control
    ''' rules, set copay, then apply workers' comp defaults from CmInsurance. Passing 0 makes
    ''' ApplyWCDefaults use CmInsurance.Value and not limit itself to workers' comp. Rates,
    ''' anesthesia lines and the total are recomputed last.
    ''' </summary>
    Private Sub CmInsurance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmInsurance.SelectedIndexChanged
        If Not IsLoaded Then Exit Sub
        MarkBillImpactingChangeForStatus()
        SyncSelectedWorkersCompInsurance()
        SetControls()
        InitCopay()
        ApplyWCDefaults(0, False)
        LoadAnesthesiaFeeRate()
        CalculateMinDollars()
        RecalculateAnesthesiaServiceLines()
        UpdateTotalCharge()
    End Sub

    ''' <summary>
    ''' Acts only when the selected insurance detail's type matches the workers' comp type. A
    ''' primary-type insurance becomes the primary payer and clears secondary and tertiary. An
    ''' independent insurance clears all three.
    ''' </summary>
    Private Sub SyncSelectedWorkersCompInsurance()
        If CmInsurance.Value <= 0 Then Exit Sub
        If Not Main.DM.GetDataFieldInt("SELECT IFNULL(I.IDINSTYPE,0) FROM INSURDETAILS IDET INNER JOIN INSUR I ON I.ID = IDET.IDINSUR WHERE IDET.ID = " & CmInsurance.Value.ToString() & " LIMIT 1") = Main.DM.InsTypePB33.IdWorkersComp Then Exit Sub
        Dim nIdTypeInsurance As Int32 = Main.DM.GetInsuranceType(CmInsurance.Value)
        If nIdTypeInsurance = PRIMARY Then
            CmInsurancePri.Value = CmInsurance.Value
            CmInsuranceSec.Value = 0
            CmInsuranceTer.Value = 0
        ElseIf nIdTypeInsurance = INDEPENDENT Then
            CmInsurancePri.Value = 0
            CmInsuranceSec.Value = 0
            CmInsuranceTer.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Priority order is primary, secondary, tertiary, then the main insurance, with 0 when none is
    ''' set. Example: primary 0 and secondary 57 returns 57.
    ''' </summary>
    Private Function GetSelectedBillingInsurDetailsId() As Int32
        If CmInsurancePri.Value > 0 Then Return CmInsurancePri.Value
        If CmInsuranceSec.Value > 0 Then Return CmInsuranceSec.Value
        If CmInsuranceTer.Value > 0 Then Return CmInsuranceTer.Value
        If CmInsurance.Value > 0 Then Return CmInsurance.Value
        Return 0
    End Function

    ''' <summary>
    ''' Ids of 0 or less return False without a query.
    ''' </summary>
    Private Function IsWorkersCompInsuranceDetails(ByVal nIdInsurDetails As Int32) As Boolean
        If nIdInsurDetails <= 0 Then Return False
        Return Main.DM.GetDataFieldInt("SELECT IFNULL(I.IDINSTYPE,0) FROM INSURDETAILS IDET INNER JOIN INSUR I ON I.ID = IDET.IDINSUR WHERE IDET.ID = " & nIdInsurDetails.ToString() & " LIMIT 1") = Main.DM.InsTypePB33.IdWorkersComp
    End Function

    ''' <summary>
    ''' CmInsurancePri also raises CmBillingInsurance_SelectedIndexChanged; this handler adds
    ''' workers' comp defaults, and only when the chosen payer is workers' comp.
    ''' </summary>
    Private Sub CmInsurancePri_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmInsurancePri.SelectedIndexChanged
        If IsLoaded AndAlso CmInsurancePri.Value > 0 Then ApplyWCDefaults(CmInsurancePri.Value, True)
    End Sub

    Private Sub CmBillingInsurance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmInsurancePri.SelectedIndexChanged, CmInsuranceSec.SelectedIndexChanged, CmInsuranceTer.SelectedIndexChanged
        If Not IsLoaded Then Exit Sub
        MarkBillImpactingChangeForStatus()
        LoadAnesthesiaFeeRate()
        CalculateMinDollars()
        RecalculateAnesthesiaServiceLines()
        UpdateTotalCharge()
    End Sub

    ''' <summary>
    ''' Copies the WCCLAIMNO, WCDATEINJURY and WCSTATE fields of an INSURDETAILS row into the
    ''' accident fields, blanking each one that is missing, null or empty. It exits without changes
    ''' when the row is not found, or when lOnlyIfWC is set and the insurance is not workers' comp.
    ''' </summary>
    Private Sub ApplyWCDefaults(Optional ByVal nIdInsurDetails As Int32 = 0, Optional ByVal lOnlyIfWC As Boolean = False)
        If nIdInsurDetails <= 0 Then
            nIdInsurDetails = CmInsurance.Value
        End If
        Dim rwIdet As System.Data.DataRow = Main.DM.GetFirstRow("INSURDETAILS where ID = " & nIdInsurDetails.ToString())
        If rwIdet Is Nothing Then Exit Sub
        Dim lIsWorkersComp As Boolean = IsWorkersCompInsuranceDetails(nIdInsurDetails)
        If lOnlyIfWC AndAlso Not lIsWorkersComp Then
            Exit Sub
        End If

        If rwIdet.Table.Columns.Contains("WCCLAIMNO") AndAlso Not IsDBNull(rwIdet.Item("WCCLAIMNO")) AndAlso Not rwIdet.Item("WCCLAIMNO").ToString().Trim() = "" Then
            TxCasualityNumber.Text = rwIdet.Item("WCCLAIMNO").ToString().Trim()
        Else
            TxCasualityNumber.Text = ""
        End If

        If rwIdet.Table.Columns.Contains("WCDATEINJURY") AndAlso Not IsDBNull(rwIdet.Item("WCDATEINJURY")) Then
            TxLocDate.Value = rwIdet.Item("WCDATEINJURY")
        Else
            TxLocDate.Value = #12/30/1899#
        End If

        If rwIdet.Table.Columns.Contains("WCSTATE") AndAlso Not IsDBNull(rwIdet.Item("WCSTATE")) Then
            If Not rwIdet.Item("WCSTATE").ToString().Trim() = "" Then
                CmState.Text = rwIdet.Item("WCSTATE").ToString().Trim()
            Else
                CmState.Value = C_ID_EMPTY
            End If
        Else
            CmState.Value = C_ID_EMPTY
        End If

        ' For workers' comp with an employment condition defined, the claim condition is set to
        ' employment and the current-illness date is reset.
        If lIsWorkersComp AndAlso Not Main.DM.Clacon.oEmployment Is Nothing Then
            CmClaimsCondition.Value = Main.DM.Clacon.oEmployment.Id
            TxCurIllnes.Value = #12/30/1899#
        End If

        UpdateAccidentSectionIndicator(Nothing, Nothing)
    End Sub

    Private Sub RbYes_CheckedChanged(sender As Object, e As EventArgs)
        If IsLoaded Then SetControls()
    End Sub


    ''' <summary>
    ''' Runs after a patient is chosen in the lookup: it loads the patient and copies their stored
    ''' defaults into the diagnosis, date, accident and provider fields. Current illness falls back
    ''' to the last-used value that BtSave_Click stores in user settings when the patient's own
    ''' value is #12/30/1899#. Totals and control rules are recomputed at the end.
    ''' </summary>
    Private Sub TxPAN_ValueChanged(ByRef data As bsLookUpResultData)
        LoadPatientData()
        IdPatient = data.ID
        PatientFullName = data.FullName
        PatDef = Main.DM.GetPatientDefData(data.Id)
        If IsUseICD10 = True Then
            CmDiagnosA.Value = PatDef.IdDiagnosA
            CmDiagnosB.Value = PatDef.IdDiagnosB
            CmDiagnosC.Value = PatDef.IdDiagnosC
            CmDiagnosD.Value = PatDef.IdDiagnosD
            CmDiagnosE.Value = PatDef.IdDiagnosE
            CmDiagnosF.Value = PatDef.IdDiagnosF
            CmDiagnosG.Value = PatDef.IdDiagnosG
            CmDiagnosH.Value = PatDef.IdDiagnosH
            CmDiagnosI.Value = PatDef.IdDiagnosI
            CmDiagnosJ.Value = PatDef.IdDiagnosJ
            CmDiagnosK.Value = PatDef.IdDiagnosK
            CmDiagnosL.Value = PatDef.IdDiagnosL
        Else
            CmDiagnos1.Value = PatDef.IdDiagnos1
            CmDiagnos2.Value = PatDef.IdDiagnos2
            CmDiagnos3.Value = PatDef.IdDiagnos3
            CmDiagnos4.Value = PatDef.IdDiagnos4
            CmDiagnos5.Value = PatDef.IdDiagnos5
            CmDiagnos6.Value = PatDef.IdDiagnos6
        End If
        TxLastSeen.Value = PatDef.LastSeen
        TxLocDate.Value = PatDef.LocDate
        TxAcuteMan.Value = PatDef.AcuteMan

        If PatDef.CurIllness = #12/30/1899# Then
            TxCurIllnes.Value = Main.US.LsClaimCurIllness
        Else
            TxCurIllnes.Value = PatDef.CurIllness
        End If

        TxCasualityNumber.Text = PatDef.CasualityNumber
        CmClaimsCondition.Value = PatDef.IdCondRel
        CmState.Value = PatDef.IdState
        FillTxText(TxBox19, rwClaims.Item("BOX19"))
        CmSupervising.Value = PatDef.IdOtherProvider
        CalculateMinDollars()
        UpdateTotalCharge()
        SetControls()
        UpdateRebillIndicator()
    End Sub

End Class
