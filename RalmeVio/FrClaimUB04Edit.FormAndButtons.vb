' Lets a user create or edit one claim, its service lines and its patient link, and drives the
' form's buttons. FormNew reloads every lookup combo, then runs LoadData, clears the change flag
' and sets IsLoaded; SetControls, which does nothing until IsLoaded is True, then sets which
' controls are enabled. Each save-style button first runs CheckData and requires a patient in
' TxPAN, then calls SaveData and refreshes the claims list through Main.RF.RefreshData, passing 1
' for a new claim and 0 otherwise. Cancel calls DeleteIncompleteClaim. UpdateOneLine and
' AddOneLine copy grid rows into Transact rows flagged ISUB04.
Imports System.Windows.Forms
Partial Public Class FrClaimUB04Edit
    Inherits bsFormRf


    ''' <summary>
    ''' Runs the form's initial population. Every lookup combo is reloaded before LoadData runs.
    ''' IsLoaded is set only after LoadData, so SetControls and CmInsurance_SelectedIndexChanged do
    ''' nothing during loading.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        ' Passes the form's insurance filter settings to the patient lookup before any patient is
        ' chosen.
        TxPAN.SetInsurFilter(IsInsurFilter, IdInsurFilter)
        CmRenderingProv.ReloadData()
        CmReferringProv.ReloadData()
        CmSupervisingProv.ReloadData()
        CmOperatingProv.ReloadData()
        CmOtherProv.ReloadData()
        CmAttendingProv.ReloadData()

        CmPOACodePrincipalDiagnos.ReLoadData()
        CmPOAECodeA.ReLoadData()
        CmPOAECodeB.ReLoadData()
        CmPOAECodeC.ReLoadData()

        CmPOACodeA.ReLoadData()
        CmPOACodeB.ReLoadData()
        CmPOACodeC.ReLoadData()
        CmPOACodeD.ReLoadData()
        CmPOACodeE.ReLoadData()
        CmPOACodeF.ReLoadData()
        CmPOACodeG.ReLoadData()
        CmPOACodeH.ReLoadData()
        CmPOACodeI.ReLoadData()
        CmPOACodeJ.ReLoadData()
        CmPOACodeK.ReLoadData()
        CmPOACodeL.ReLoadData()
        CmPOACodeM.ReLoadData()
        CmPOACodeN.ReLoadData()
        CmPOACodeO.ReLoadData()
        CmPOACodeP.ReLoadData()
        CmPOACodeQ.ReLoadData()

        CmAdmissionHR.ReloadData()
        CmDischargeHR.ReloadData()
        CmAdmissionTypes.ReloadData()

        CmBillType.ReloadData()
        CmInfoRelease.ReloadData()
        CmBenefitsAssign.ReloadData()

        CmOccurCode1.ReloadData()
        CmOccurCode2.ReloadData()
        CmOccurCode3.ReloadData()
        CmOccurCode4.ReloadData()
        CmOccurCode5.ReloadData()
        CmOccurCode6.ReloadData()
        CmOccurCode7.ReloadData()
        CmOccurCode8.ReloadData()

        CmOccurSpanCode1.ReloadData()
        CmOccurSpanCode2.ReloadData()
        CmOccurSpanCode3.ReloadData()
        CmOccurSpanCode4.ReloadData()

        CmPatCondCode18.ReloadData()
        CmPatCondCode19.ReloadData()
        CmPatCondCode20.ReloadData()
        CmPatCondCode21.ReloadData()
        CmPatCondCode22.ReloadData()
        CmPatCondCode23.ReloadData()
        CmPatCondCode24.ReloadData()
        CmPatCondCode25.ReloadData()
        CmPatCondCode26.ReloadData()
        CmPatCondCode27.ReloadData()
        CmPatCondCode28.ReloadData()

        CmState.ReloadData()

        ' CmPriorAuth is given the patient id and name before its reload, so the reload runs with
        ' this patient.
        CmPriorAuth.IdPatient = IdPatient
        CmPriorAuth.PatientFullName = PatientFullName
        CmPriorAuth.ReLoadData()

        CmUBCodesQualifierA.ReLoadData
        CmUBCodesQualifierB.ReLoadData
        CmUBCodesQualifierC.ReLoadData
        CmUBCodesQualifierD.ReLoadData

        ' Both flags are set before ReloadData so the reload runs with them in effect.
        CmAutoCodes.ICD10 = True
        CmAutoCodes.IsUB04 = True
        CmAutoCodes.ReloadData()

        LoadData()
        ' Cleared after LoadData so the values LoadData just assigned are not counted as user
        ' edits. Warnings are turned on only after that.
        IsDataChanged = False
        WarnOnDataChanged = True
        IsLoaded = True
        SetControls()

        If Main.IsNotDesign Then
            Me.Left += Main.GetRandPos()
            Me.Top += Main.GetRandPos()
        End If

        Main.WaitDelete()

        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Restores the cursor that FormNew set to WaitCursor.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default

        If Mode = Main.C_NEW Then
            If CanSelectPatient Then TxPAN.Focus()
            ' New claims default info release and benefits assignment to the entries whose code is
            ' "Y".
            CmInfoRelease.Value = Main.DM.UBInfoRelease.GetIdByCode("Y")
            CmBenefitsAssign.Value = Main.DM.UBBenefitsAssign.GetIdByCode("Y")
        Else
            If CanSelectPatient Then TxPAN.Focus()
        End If

        ' A repeated claim opens on the third tab with the first service line selected, and the
        ' month selector and BtChangeMonth are shown.
        If IsRepeatedClaim Then
            TabUB04.SelectedIndex = 2
            GridTransact.Focus()
            GridTransact.SelectRow(0)
            CmbMonths.Visible = True
            BtChangeMonth.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The rules run in sequence, and a later rule can override an earlier one.
    ''' </summary>
    Private Sub SetControls()

        If Not IsLoaded Then Exit Sub


        ' Payments and the repeat-claim action need at least one service line and a form that is
        ' not read-only. For example, ServiceLinesCount = 3 with IsReadOnly = False enables both
        ' buttons, while ServiceLinesCount = 0 disables them either way.
        If ServiceLinesCount > 0 Then
            If IsReadOnly Then
                BtPaynAdj.Enabled = False
                BtRepClaim.Enabled = False
            Else
                BtPaynAdj.Enabled = True
                BtRepClaim.Enabled = True
            End If
        Else
            BtPaynAdj.Enabled = False
            BtRepClaim.Enabled = False
        End If

        If Not IsReadOnly Then
            If Mode = Main.C_EDIT Then
                TxPAN.IsReadOnly = True
            Else
                TxPAN.IsReadOnly = False
            End If

            If TxPAN.ID > 0 Then
                BtSmPatient.Enabled = True
            Else
                BtSmPatient.Enabled = False
            End If
        End If

        ' This runs after the mode-based settings above. From here, CanSelectPatient decides
        ' whether TxPAN is editable and BtSmPatient is enabled, although the read-only check below
        ' can still disable BtSmPatient.
        If CanSelectPatient Then
            TxPAN.IsReadOnly = False
            BtSmPatient.Enabled = True
        Else
            TxPAN.IsReadOnly = True
            BtSmPatient.Enabled = False
        End If

        ' Without the ENCLAIM edit right, both save buttons are disabled, and nothing in this
        ' method enables them again.
        If Not Main.SC.GetRight("ENCLAIM").CanEdit Then
            BtSave.Enabled = False
            BtSaveAdd.Enabled = False
        End If

        ' Combined with AND, so missing ENPAYNADJ access keeps the button off even when the
        ' service-line rule above enabled it.
        BtPaynAdj.Enabled = BtPaynAdj.Enabled AndAlso Main.SC.GetRight("ENPAYNADJ").CanAccess()
        If IsReadOnly Then
            TxFileDate.Enabled = False
            BtSmPatient.Enabled = False
        End If

        ' In edit mode the type of the selected insurance drives CmInsurancePri. PRIMARY locks it
        ' to that same insurance. INDEPENDENT takes the value stored in rwClaims IDINSURPRI and
        ' enables it only when it has more than one item. Any other type leaves it as it was.
        If Mode = Main.C_EDIT Then
            Select Case Main.DM.GetInsuranceType(CmInsurance.Value)
                Case Main.PRIMARY
                    CmInsurancePri.Enabled = False
                    CmInsurancePri.Value = CmInsurance.Value
                Case Main.INDEPENDENT
                    If CmInsurancePri.Items.Count > 1 Then
                        CmInsurancePri.Enabled = True
                    End If
                    CmInsurancePri.Value = (rwClaims.Item("IDINSURPRI"))

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Validates, saves and then either closes the form or, for a new claim that allows patient
    ''' selection, stays open for the next claim.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

        Me.Cursor = Cursors.WaitCursor

        ' Each early exit restores the default cursor that was set above.
        If Not CheckData() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If TxPAN.ID = 0 Then
            TxPAN.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        SaveData()
        ' Cleared after saving, because DeleteIncompleteClaim removes any claim flagged as
        ' repeated when the form is cancelled.
        IsRepeatedClaim = False
        ' Recomputes the payment/adjustment flags of the claim right after SaveData has written
        ' it.
        Main.DM.CalcClaimPaynAdjFlags(IdClaim)
        IsDataChanged = False

        If ((Mode = Main.C_NEW) And (CanSelectPatient)) Then
            Main.RF.RefreshData(Main.RF.C_Claims, 1)

            ' IdClaim is zeroed before LoadData so the form starts a new claim. The header fields
            ' are then cleared, with the file date set to the same sentinel date the LostFocus
            ' handlers treat as empty.
            IdClaim = 0
            LoadData()
            TxFileDate.Value = #12/30/1899#
            CmInsurance.Value = 0
            CmRenderingProv.Value = 0
            CmDiagnosA.Value = 0
            CmDiagnosB.Value = 0
            CmDiagnosC.Value = 0
            CmDiagnosD.Value = 0
            CmDiagnosE.Value = 0
            CmDiagnosF.Value = 0
            CmDiagnosG.Value = 0
            CmDiagnosH.Value = 0
            CmDiagnosI.Value = 0
            CmDiagnosJ.Value = 0
            CmDiagnosK.Value = 0
            CmDiagnosL.Value = 0
            CmDiagnosM.Value = 0
            CmDiagnosN.Value = 0
            CmDiagnosO.Value = 0
            CmDiagnosP.Value = 0
            CmDiagnosQ.Value = 0

            TxPAN.Focus()

        Else
            Main.RF.RefreshData(Main.RF.C_Claims, 0)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the patient editor only when a patient is chosen and Main.DM.RecordLock succeeds for
    ''' that patient id.
    ''' </summary>
    Private Sub BtSmPatient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSmPatient.Click

        If (TxPAN.ID > 0) Then
            If Main.DM.RecordLock(TxPAN.ID, 1) Then
                Dim Patient As New FrPatientEdit(Main.C_EDIT, TxPAN.ID)
                Main.RF.Run(Patient)
                Patient = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves and starts a new claim for the same patient. Both branches do the same work apart from
    ''' the refresh argument, 1 for a new claim with patient selection and 0 otherwise.
    ''' </summary>
    Private Sub BtSaveAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSaveAdd.Click
        Dim IdPat As Integer
        Me.Cursor = Cursors.WaitCursor

        If Not CheckData() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If TxPAN.ID = 0 Then
            TxPAN.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Captured before SaveData and LoadData so the patient can be put back into TxPAN after
        ' the reload.
        IdPat = TxPAN.ID
        SaveData()
        IsDataChanged = False

        If ((Mode = Main.C_NEW) And (CanSelectPatient)) Then
            Main.RF.RefreshData(Main.RF.C_Claims, 1)
            IdClaim = 0
            LoadData()
            SetControls()
            TxPAN.ID = IdPat
            UpdateTotalBalanceDue(TxPAN.ID)
            TxPAN.Focus()
        Else
            Main.RF.RefreshData(Main.RF.C_Claims, 0)
            IdClaim = 0
            LoadData()
            SetControls()
            TxPAN.ID = IdPat
            UpdateTotalBalanceDue(TxPAN.ID)
            TxPAN.Focus()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves only when there are unsaved changes, then opens the payment/adjustment form for the
    ''' claim.
    ''' </summary>
    Private Sub BtPaynAdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPaynAdj.Click
        Me.Cursor = Cursors.WaitCursor

        If Not CheckData() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If TxPAN.ID = 0 Then
            TxPAN.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If IsDataChanged Then
            SaveData()
            If Mode = Main.C_NEW Then
                Main.RF.RefreshData(Main.RF.C_Claims, 1)
                ' After the first save the form switches to edit mode, so later actions treat the
                ' claim as existing.
                Mode = Main.C_EDIT
            Else
                Main.RF.RefreshData(Main.RF.C_Claims, 0)
            End If
        End If
        IsDataChanged = False

        Me.Cursor = Cursors.Default

        ' The payment form opens only once the claim has an id. After it returns, BtCancel is
        ' disabled, so the cancel button's DeleteIncompleteClaim path can no longer be reached
        ' from that button.
        If IdClaim > 0 Then
            Dim PNP As New FrPatPaynAdj(IdClaim, IdPatient)
            Main.RF.Run(PNP)
            PNP = Nothing
            BtCancel.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Works like BtSaveAdd_Click but does not call LoadData. The fields keep the saved claim's
    ''' values while IdClaim becomes 0 and the patient is put back.
    ''' </summary>
    Private Sub BtRepClaimClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtRepClaim.Click
        Dim IdPat As Integer
        Me.Cursor = Cursors.WaitCursor

        If Not CheckData() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If TxPAN.ID = 0 Then
            TxPAN.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        IdPat = TxPAN.ID
        SaveData()
        IsDataChanged = False

        If ((Mode = Main.C_NEW) And (CanSelectPatient)) Then
            Main.RF.RefreshData(Main.RF.C_Claims, 1)
            IdClaim = 0
            SetControls()
            TxPAN.ID = IdPat
            UpdateTotalBalanceDue(TxPAN.ID)
            TxPAN.Focus()
        Else
            Main.RF.RefreshData(Main.RF.C_Claims, 0)
            IdClaim = 0
            SetControls()
            TxPAN.ID = IdPat
            UpdateTotalBalanceDue(TxPAN.ID)
            TxPAN.Focus()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes the claim header and its Transact rows when a claim id exists and either the grid
    ''' has no rows or the claim is a repeated one. For example, IdClaim = 57 with an empty grid
    ''' runs both DELETE statements for 57. IdClaim = 0 runs neither.
    ''' </summary>
    Private Sub DeleteIncompleteClaim()
        'При выходе проверяем, была ошибка или пользователь не ввел никакой услуги.
        If IdClaim > 0 AndAlso (GridTransact.RowCount = 0 Or IsRepeatedClaim) Then 'Заголовок создан, а строки в Transact нет - удаляем его
            Main.DM.Execute("DELETE FROM claims where ID = " + IdClaim.ToString)
            Main.DM.Execute("DELETE FROM TRANSACT WHERE IDCLAIMS = " + IdClaim.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Cleans up an incomplete claim before closing with a Cancel result.
    ''' </summary>
    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtCancel.Click

        DeleteIncompleteClaim()

        DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    ''' <summary>
    ''' A procedure date left at the sentinel date becomes today when the field loses focus. The
    ''' five handlers below apply the same rule to each other-procedure date.
    ''' </summary>
    Private Sub TxPrincipalProcDate_LostFocus(sender As Object, e As EventArgs) Handles TxPrincipalProcDate.LostFocus
        If (TxPrincipalProcDate.Value = #12/30/1899#) Then
            TxPrincipalProcDate.Value = Date.Today
        End If
    End Sub

    Private Sub TxOtherProc1_LostFocus(sender As Object, e As EventArgs) Handles TxOtherProc1.LostFocus
        If (TxOtherProc1.Value = #12/30/1899#) Then
            TxOtherProc1.Value = Date.Today
        End If
    End Sub

    Private Sub TxOtherProc2_LostFocus(sender As Object, e As EventArgs) Handles TxOtherProc2.LostFocus
        If (TxOtherProc2.Value = #12/30/1899#) Then
            TxOtherProc2.Value = Date.Today
        End If
    End Sub

    Private Sub TxOtherProc3_LostFocus(sender As Object, e As EventArgs) Handles TxOtherProc3.LostFocus
        If (TxOtherProc3.Value = #12/30/1899#) Then
            TxOtherProc3.Value = Date.Today
        End If
    End Sub

    Private Sub TxOtherProc4_LostFocus(sender As Object, e As EventArgs) Handles TxOtherProc4.LostFocus
        If (TxOtherProc4.Value = #12/30/1899#) Then
            TxOtherProc4.Value = Date.Today
        End If
    End Sub

    Private Sub TxOtherProc5_LostFocus(sender As Object, e As EventArgs) Handles TxOtherProc5.LostFocus
        If (TxOtherProc5.Value = #12/30/1899#) Then
            TxOtherProc5.Value = Date.Today
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds patient-dependent state whenever another patient is picked. Patient data is loaded
    ''' first, the patient's default data is fetched next, and totals and controls are recalculated
    ''' last.
    ''' </summary>
    Private Sub TxPAN_ValueChanged(ByRef data As spLookUpPatientControl.bsLookUpResultData) Handles TxPAN.ValueChanged
        LoadPatientData()

        IdPatient = data.ID
        PatientFullName = data.FullName

        PatDef = Main.DM.GetPatientDefData(data.ID)

        ' The patient's six default diagnoses are kept in the nLastPatientDiagnosis fields.
        nLastPatientDiagnosis1 = PatDef.IdDiagnos1
        nLastPatientDiagnosis2 = PatDef.IdDiagnos2
        nLastPatientDiagnosis3 = PatDef.IdDiagnos3
        nLastPatientDiagnosis4 = PatDef.IdDiagnos4
        nLastPatientDiagnosis5 = PatDef.IdDiagnos5
        nLastPatientDiagnosis6 = PatDef.IdDiagnos6


        IdPhysProv = rwPatient2.Item("IDPHYSPROV") 'берем из пациента

        ' The rendering provider list is reloaded before the patient's provider is selected in it.
        ' When rwPatient1 is Nothing, rwPhys is cleared and no provider is selected.
        CmRenderingProv.ReloadData()
        If rwPatient1 Is Nothing Then
            rwPhys = Nothing
        Else
            rwPhys = Main.DM.Phys.GetRowById2(rwPatient2.Item("IDPHYSPROV"), False)
            CmRenderingProv.Value = IdPhysProv
        End If

        ' The defaults fill the combos one slot ahead of their letter. With ICD10, PatDef A goes
        ' to the principal diagnosis and PatDef B goes to CmDiagnosA. Otherwise the numbered
        ' fields 1 to 6 are used the same way.
        If IsUseICD10 Then
            CmPrincipalDiagnos.Value = PatDef.IdDiagnosA
            CmDiagnosA.Value = PatDef.IdDiagnosB
            CmDiagnosB.Value = PatDef.IdDiagnosC
            CmDiagnosC.Value = PatDef.IdDiagnosD
            CmDiagnosD.Value = PatDef.IdDiagnosE
            CmDiagnosE.Value = PatDef.IdDiagnosF
        Else
            CmPrincipalDiagnos.Value = PatDef.IdDiagnos1
            CmDiagnosA.Value = PatDef.IdDiagnos2
            CmDiagnosB.Value = PatDef.IdDiagnos3
            CmDiagnosC.Value = PatDef.IdDiagnos4
            CmDiagnosD.Value = PatDef.IdDiagnos5
            CmDiagnosE.Value = PatDef.IdDiagnos6
        End If


        CmState.Value = PatDef.IdState

        CalculateMinDollars()
        UpdateTotalCharge()

        SetControls()

    End Sub

    ''' <summary>
    ''' Escape closes the form straight away. Alt+T, Alt+U and Alt+M are consumed by returning True,
    ''' so base dialog-key handling never sees them. Every other key goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Escape Then
            Me.Close()
            Return True
        ElseIf keyData = (Keys.Alt Or Keys.T) Then
            Return True
        ElseIf keyData = (Keys.Alt Or Keys.U) Then
            Return True
        ElseIf keyData = (Keys.Alt Or Keys.M) Then
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    Private Sub CmBillType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmBillType.Validating

    End Sub

    ''' <summary>
    ''' Edits the value codes in a modal form and takes back its rwUB04CodeValues before disposing
    ''' it.
    ''' </summary>
    Private Sub BtEditValueCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEditValueCodes.Click
        Dim EvForm As New FrUB04ValueCodesEdit(rwValueCodes)
        Main.RF.RunModal(EvForm)
        rwValueCodes = EvForm.rwUB04CodeValues
        EvForm.Dispose()
    End Sub

    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        Dim rwInsurDetail As DataRow

        Main.WaitShow()

        ' Fetches the first INSURDETAILS row, by ID order, for this patient and the selected
        ' insurance.
        rwInsurDetail = Main.DM.GetFirstRow("INSURDETAILS where IDPATIENT = " & IdPatient.ToString &
                                            " and  IDINSUR = " & CmInsurance.Value.ToString & " order by ID ")


        If CBool(rwPatient2.Item("NOINSUR")) Or rwInsurDetail Is Nothing Then
        End If
        ' A failed check removes the wait indicator shown above before leaving.
        If Not CheckData() Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Main.WaitDelete()
            Exit Sub
        End If


        ' The claim is saved before the print form is built from the patient, claim and insurance
        ' ids.
        SaveData()


        Dim PrF As FrClaimPrt = New FrClaimPrt(IdPatient, IdClaim, CmInsurance.Value, False)
        ' The coverage flags come from which insurance combos hold a value. For example, Pri = 0
        ' and Insurance = 5 gives IsIndependent True and IsPrimary False. The flags are set before
        ' PrF.SetControls runs.
        PrF.IsPrimary = CmInsurancePri.Value > 0
        PrF.IsSecondary = CmInsuranceSec.Value > 0
        PrF.IsTertiary = CmInsuranceTer.Value > 0
        PrF.IsIndependent = CmInsurancePri.Value = 0 AndAlso CmInsurance.Value > 0


        PrF.SetControls()

        Main.WaitDelete()

        PrF.BringToFront()
        PrF.ShowDialog()
        PrF.Dispose()

    End Sub

    Private Sub CmInsurance_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmInsurance.SelectedIndexChanged
        ' Ignored until FormNew has finished loading.
        If Not IsLoaded Then Exit Sub

        SetControls()
    End Sub

    ''' <summary>
    ''' Returns the first insurance value above zero, checking primary, secondary, tertiary and then
    ''' the main insurance combo. For example, Pri = 0 and Sec = 12 returns 12. All zeros returns 0.
    ''' </summary>
    Private Function GetSelectedBillingInsurDetailsId() As Integer
        If CmInsurancePri.Value > 0 Then
            Return CmInsurancePri.Value
        ElseIf CmInsuranceSec.Value > 0 Then
            Return CmInsuranceSec.Value
        ElseIf CmInsuranceTer.Value > 0 Then
            Return CmInsuranceTer.Value
        ElseIf CmInsurance.Value > 0 Then
            Return CmInsurance.Value
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Writes one grid row back onto its existing Transact row. It exits quietly when the row is
    ''' Nothing, its ID is not positive, or no Transact row has that id.
    ''' </summary>
    Public Sub UpdateOneLine(rw As DataRowView)

        If rw Is Nothing Then Exit Sub

        Dim IdTransact As Integer = rw.Item("ID")

        If IdTransact <= 0 Then
            Exit Sub
        End If

        Dim rwTransact As DataRow = Nothing
        Dim Idrev As Integer


        rwTransact = Main.DM.Transact.GetRowById(IdTransact)
        If rwTransact Is Nothing Then Exit Sub

        Dim IdCode As Integer
        Dim UnitsDays As Decimal
        Dim UnitsCharge As Decimal
        Dim NonCoveredCharge As Decimal
        Dim IdModifier1, IdModifier2, IdModifier3 As Integer
        Dim sApplData As Date

        Idrev = rw.Item("IDUBREV")
        IdCode = rw.Item("IDUBCODE")
        UnitsCharge = rw.Item("UNITSCHARG")
        UnitsDays = rw.Item("UNITSDAYS")
        NonCoveredCharge = rw.Item("NONCVRCHRG")
        IdModifier1 = rw.Item("IDMODIF1")
        IdModifier2 = rw.Item("IDMODIF2")
        IdModifier3 = rw.Item("IDMODIF3")
        ' SERVFROM is also written to SERVTO below, so each line covers a single service date.
        sApplData = rw.Item("SERVFROM")


        rwTransact.Item("IDPATIENT") = IdPatient
        rwTransact.Item("IDCLAIMS") = IdClaim
        rwTransact.Item("IDMODIF1") = IdModifier1
        rwTransact.Item("IDMODIF2") = IdModifier2
        rwTransact.Item("IDMODIF3") = IdModifier3
        rwTransact.Item("IDMODIF4") = 0
        rwTransact.Item("IDUBREV") = Idrev
        rwTransact.Item("IDUBCODE") = IdCode
        rwTransact.Item("EMG") = ""
        rwTransact.Item("FAMILYPLAN") = ""
        rwTransact.Item("SERVFROM") = sApplData
        rwTransact.Item("SERVTO") = sApplData
        rwTransact.Item("IDSERVPL") = 0
        rwTransact.Item("UNITSCHARG") = UnitsCharge
        rwTransact.Item("UNITSDAYS") = UnitsDays
        rwTransact.Item("NONCVRCHRG") = NonCoveredCharge
        ' Every line takes its procedure code from the same CmPrincProcDiagnosV3 selection rather
        ' than from the grid row.
        rwTransact.Item("IDPROCCODE") = CmPrincProcDiagnosV3.Value
        rwTransact.Item("ISUB04") = True
        rwTransact.Item("NDCUNITS") = ""


        ' The row is stored under its existing id instead of being added as a new row.
        Main.DM.Transact.SaveRowById(rwTransact, IdTransact)

    End Sub


    ''' <summary>
    ''' Builds a new Transact row from a grid row using the same field mapping as UpdateOneLine. It
    ''' returns the result of SaveRow, or 0 when the row is Nothing.
    ''' </summary>
    Public Function AddOneLine(rw As DataRowView) As Integer

        If rw Is Nothing Then Return 0

        Dim rwTransact As DataRow = Nothing
        Dim Idrev As Integer


        rwTransact = Main.DM.Transact.GetNewRow()


        Dim IdCode As Integer
        Dim UnitsDays As Decimal
        Dim UnitsCharge As Decimal
        Dim NonCoveredCharge As Decimal
        Dim IdModifier1, IdModifier2, IdModifier3 As Integer
        Dim sApplData As Date

        Idrev = rw.Item("IDUBREV")
        IdCode = rw.Item("IDUBCODE")
        UnitsCharge = rw.Item("UNITSCHARG")
        UnitsDays = rw.Item("UNITSDAYS")
        NonCoveredCharge = rw.Item("NONCVRCHRG")
        IdModifier1 = rw.Item("IDMODIF1")
        IdModifier2 = rw.Item("IDMODIF2")
        IdModifier3 = rw.Item("IDMODIF3")
        sApplData = rw.Item("SERVFROM")


        rwTransact.Item("IDPATIENT") = IdPatient
        rwTransact.Item("IDCLAIMS") = IdClaim
        rwTransact.Item("IDMODIF1") = IdModifier1
        rwTransact.Item("IDMODIF2") = IdModifier2
        rwTransact.Item("IDMODIF3") = IdModifier3
        rwTransact.Item("IDMODIF4") = 0
        rwTransact.Item("IDUBREV") = Idrev
        rwTransact.Item("IDUBCODE") = IdCode
        rwTransact.Item("EMG") = ""
        rwTransact.Item("FAMILYPLAN") = ""
        rwTransact.Item("SERVFROM") = sApplData
        rwTransact.Item("SERVTO") = sApplData
        rwTransact.Item("IDSERVPL") = 0
        rwTransact.Item("UNITSCHARG") = UnitsCharge
        rwTransact.Item("UNITSDAYS") = UnitsDays
        rwTransact.Item("NONCVRCHRG") = NonCoveredCharge
        rwTransact.Item("IDPROCCODE") = CmPrincProcDiagnosV3.Value
        rwTransact.Item("ISUB04") = True
        rwTransact.Item("NDCUNITS") = ""


        Return Main.DM.Transact.SaveRow(rwTransact)

    End Function

End Class
