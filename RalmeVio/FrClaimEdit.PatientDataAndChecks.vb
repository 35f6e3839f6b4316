' Loads a patient's stored defaults into the claim form and checks the form before a claim is
' saved or printed. LoadPatientData reads the patient rows and, when IdClaim is 0, the patient's
' insurance rows by type; from these it fills the provider, referring, facility and insurance
' combos, the PAN text, the default modifiers, the fee rate and the minute-rounding flag.
' CheckData runs a fixed sequence of checks and stops at the first failure, usually after focusing
' the control at fault. The checks it calls include IsInActiveDiagnos, GetFacilityServPlaceCode
' and ValidateServiceLine. ValidateServiceLine tells each service line whether the billing
' insurance is a paper biller, then asks each line to save itself.
Option Explicit On
Option Strict On



Partial Public Class FrClaimEdit
    Inherits bsFormRf


#Region "Methods"

    ''' <summary>
    ''' Both patient rows are looked up by IdPatient. The four insurance-detail rows are fetched
    ''' only when IdClaim is 0, and the insurance selection further down reads them only under that
    ''' same condition.
    ''' </summary>
    Private Sub LoadPatientData()

        rwPatient1 = Main.DM.Patient.GetRowById1(IdPatient)
        rwPatient2 = Main.DM.Patient.GetRowById2(IdPatient)

        If IdClaim = 0 Then
            rwPriIns = Main.DM.GetInsDetRowByType(IdPatient, Main.PRIMARY)
            rwSecIns = Main.DM.GetInsDetRowByType(IdPatient, Main.SECONDARY)
            rwTerIns = Main.DM.GetInsDetRowByType(IdPatient, Main.TERTIARY)
            rwIndIns = Main.DM.GetInsDetRowByType(IdPatient, Main.INDEPENDENT)
        End If


        ' IdPhysProv keeps whatever value it already had when no second patient row exists.
        ' CmProvider is set in either case.
        If rwPatient2 IsNot Nothing Then IdPhysProv = CType(rwPatient2("IDPHYSPROV"), Integer)
        CmProvider.Value = IdPhysProv

        ' LoadRendProvData reads CmProvider.Value, so it has to run after the provider combo is
        ' assigned on the line above.
        If Mode = Main.C_NEW Then LoadRendProvData()
        If rwPatient2 IsNot Nothing Then CmReferring.Value = CType(rwPatient2("IDPHYSREF"), Integer)

        ' Each insurance combo gets IsEditMode, IdPatient and ExpDate before ReLoadData, so that
        ' the reload sees all three. When Mode is C_EDIT, ExpDate is the DOS value of rwClaims;
        ' otherwise it is 1/1/1900.
        If IdClaim = 0 Then
            If Mode = Main.C_EDIT Then
                CmInsurance.IsEditMode = True
                CmInsurance.IdPatient = IdPatient
                CmInsurance.ExpDate = GetDataRowDate(rwClaims, "DOS")
                CmInsurance.ReLoadData()

                CmInsurancePri.IsEditMode = True
                CmInsurancePri.IdPatient = IdPatient
                CmInsurancePri.ExpDate = GetDataRowDate(rwClaims, "DOS")
                CmInsurancePri.ReLoadData()

                CmInsuranceSec.IsEditMode = True
                CmInsuranceSec.IdPatient = IdPatient
                CmInsuranceSec.ExpDate = GetDataRowDate(rwClaims, "DOS")
                CmInsuranceSec.ReLoadData()

                CmInsuranceTer.IsEditMode = True
                CmInsuranceTer.IdPatient = IdPatient
                CmInsuranceTer.ExpDate = GetDataRowDate(rwClaims, "DOS")
                CmInsuranceTer.ReLoadData()

            Else
                CmInsurance.IsEditMode = False
                CmInsurance.IdPatient = IdPatient
                CmInsurance.ExpDate = #1/1/1900#
                CmInsurance.ReLoadData()

                CmInsurancePri.IsEditMode = False
                CmInsurancePri.IdPatient = IdPatient
                CmInsurancePri.ExpDate = #1/1/1900#
                CmInsurancePri.ReLoadData()

                CmInsuranceSec.IsEditMode = False
                CmInsuranceSec.IdPatient = IdPatient
                CmInsuranceSec.ExpDate = #1/1/1900#
                CmInsuranceSec.ReLoadData()

                CmInsuranceTer.IsEditMode = False
                CmInsuranceTer.IdPatient = IdPatient
                CmInsuranceTer.ExpDate = #1/1/1900#
                CmInsuranceTer.ReLoadData()

            End If
        End If

        ' The PAN text is cleared when there is no first patient row. Otherwise it is the trimmed
        ' PAN column.
        If rwPatient1 Is Nothing Then
            TxPANValue.Text = ""
        Else
            TxPANValue.Text = CType(rwPatient1("PAN"), String).Trim()
        End If

        ' nTypeOfService ends at 0 on both branches. Only a missing first patient row also clears
        ' rwPhys.
        If rwPatient1 Is Nothing Then
            nTypeOfService = 0
            rwPhys = Nothing
        Else
            nTypeOfService = 0
        End If

        If rwPatient2 Is Nothing Then
            nDefaultModifier1A = 0
            nDefaultModifier1B = 0
            nDefaultModifier1C = 0
            nDefaultModifier1D = 0
            rwIns = Nothing
        Else
            ' An independent insurance row overrides the others: Pri, Sec and Ter go to 0,
            ' CmInsurance takes its ID, and rwIns stays Nothing. Without one, a primary row
            ' supplies rwIns and CmInsurancePri. For example, a patient with primary and secondary
            ' rows but no tertiary row ends with CmInsurancePri and CmInsuranceSec set,
            ' CmInsurance at 0, and CmInsuranceTer left as it was. When IdClaim is not 0, rwIns
            ' stays Nothing.
            rwIns = Nothing
            If IdClaim = 0 Then
                If rwPriIns IsNot Nothing AndAlso rwIndIns Is Nothing Then
                    rwIns = Main.DM.Insur.GetRowById2(CType(rwPriIns("IDINSUR"), Integer), False)
                    CmInsurancePri.Value = CType(rwPriIns("ID"), Integer)
                ElseIf rwIndIns IsNot Nothing Then
                    CmInsurancePri.Value = 0
                End If

                If rwIndIns IsNot Nothing Then
                    CmInsuranceSec.Value = 0
                    CmInsuranceTer.Value = 0
                    CmInsurance.Value = CType(rwIndIns("ID"), Integer)
                Else
                    CmInsurance.Value = 0
                End If

                If rwIndIns Is Nothing Then
                    If rwSecIns IsNot Nothing Then CmInsuranceSec.Value = CType(rwSecIns("ID"), Integer)
                    If rwTerIns IsNot Nothing Then CmInsuranceTer.Value = CType(rwTerIns("ID"), Integer)
                End If
            End If

            ' Only the first two default modifiers can come from the insurance row, from IDMODIF
            ' and IDMODIF2. The third and fourth are always 0, as are all four when no insurance
            ' row was chosen.
            If rwIns Is Nothing Then
                nDefaultModifier1A = 0
                nDefaultModifier1B = 0
                nDefaultModifier1C = 0
                nDefaultModifier1D = 0
            Else
                nDefaultModifier1A = CType(rwIns("IDMODIF"), Integer)
                nDefaultModifier1B = CType(rwIns("IDMODIF2"), Integer)
                nDefaultModifier1C = 0
                nDefaultModifier1D = 0
            End If
        End If


        ' The fee rate and the rounding flag are loaded only for a positive patient id. Otherwise
        ' both are reset, so values left over from an earlier patient do not carry through.
        If IdPatient > 0 Then
            LoadAnesthesiaFeeRate()
        Else
            nFeeRate = 0
        End If

        If IdPatient > 0 Then
            IsRoundMinutes2Up = Main.DM.GetRoundMinutes2Up(IdPatient, False)

        Else
            IsRoundMinutes2Up = False
        End If

    End Sub
    ''' <summary>
    ''' Sets the facility from the rendering provider's row. The row is looked up by the current
    ''' CmProvider value, and the facility becomes 0 when no such row exists.
    ''' </summary>
    Private Sub LoadRendProvData()
        Dim rwProv As DataRow = Main.DM.Phys.GetRowById2(CmProvider.Value, False)
        If rwProv Is Nothing Then
            CmFacility.Value = 0
        Else
            CmFacility.Value = CType(rwProv("IDFACILITY"), Integer)
        End If
    End Sub
    ''' <summary>
    ''' Returns the trimmed place-of-service code of a facility. Because of the LEFT JOIN with
    ''' ifnull, a facility with no SERVPL match gives "0", while an id with no facility row at all
    ''' gives "". CheckData compares the result with "11" and "12".
    ''' </summary>
    Private Function GetFacilityServPlaceCode(ByVal IdFacility As Integer) As String
        Dim sSql As String = "SELECT ifnull(SERVPL.CODE ,0) as FACILITYSERVPLCODE FROM FACILITY LEFT JOIN SERVPL ON SERVPL.ID = FACILITY.IDSERVPL WHERE FACILITY.ID = " & CStr(IdFacility)
        Dim x As DataRow = Main.DM.GetDataRow(sSql)
        If x Is Nothing Then
            Return ""
        Else
            Return x(0).ToString.Trim
        End If
    End Function

    ''' <summary>
    ''' Checks the diagnosis combos in display order, A to L under ICD-10 or 1 to 6 otherwise. At
    ''' the first one reported inactive it shows a warning naming that code, focuses the combo and
    ''' returns True, so later inactive codes are reported only on the next attempt. It returns
    ''' False when none is inactive.
    ''' </summary>
    Private Function IsInActiveDiagnos() As Boolean

        If IsUseICD10 Then
            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosA.Value) Then
                MsgBox("diagnose " & CmDiagnosA.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosA.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosB.Value) Then
                MsgBox("diagnose " & CmDiagnosB.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosB.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosC.Value) Then
                MsgBox("diagnose " & CmDiagnosC.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosC.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosD.Value) Then
                MsgBox("diagnose " & CmDiagnosD.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosD.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosE.Value) Then
                MsgBox("diagnose " & CmDiagnosE.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosE.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosF.Value) Then
                MsgBox("diagnose " & CmDiagnosF.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosF.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosG.Value) Then
                MsgBox("diagnose " & CmDiagnosG.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosG.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosH.Value) Then
                MsgBox("diagnose " & CmDiagnosH.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosH.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosI.Value) Then
                MsgBox("diagnose " & CmDiagnosI.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosI.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosJ.Value) Then
                MsgBox("diagnose " & CmDiagnosJ.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosJ.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosK.Value) Then
                MsgBox("diagnose " & CmDiagnosK.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosK.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnosL.Value) Then
                MsgBox("diagnose " & CmDiagnosL.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnosL.Focus()
                Return True
            End If

        Else
            ' This branch covers the six non-ICD-10 diagnosis combos, in the same order and with
            ' the same stop-at-first rule.
            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnos1.Value) Then
                MsgBox("diagnose " & CmDiagnos1.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnos1.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnos2.Value) Then
                MsgBox("diagnose " & CmDiagnos2.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnos2.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnos3.Value) Then
                MsgBox("diagnose " & CmDiagnos3.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnos3.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnos4.Value) Then
                MsgBox("diagnose " & CmDiagnos4.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnos4.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnos5.Value) Then
                MsgBox("diagnose " & CmDiagnos5.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnos5.Focus()
                Return True
            End If

            If Main.DM.Diagnos.IsInActiveDiagnose(CmDiagnos6.Value) Then
                MsgBox("diagnose " & CmDiagnos6.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
                CmDiagnos6.Focus()
                Return True
            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns True only when every check passes. Each failing check returns False at once, so the
    ''' user sees one problem per attempt, and the order of the checks decides which problem comes
    ''' first. IsBtPrint only changes the wording of the missing-fields message between saving and
    ''' printing.
    ''' </summary>
    Private Function CheckData(ByVal IsBtPrint As Boolean) As Boolean

        ' An empty date is 1/1/1900 as this form loads it, or 12/30/1899 once a typed date is cleared.
        If DateToEmptyString(TxFileDate.Value) = "" Then
            MsgBox("File Date is missing")
            TxFileDate.Focus()
            Return False
        End If

        ' The inactive-diagnosis check is skipped in edit mode.
        If Mode <> Main.C_EDIT Then
            If IsInActiveDiagnos() Then Return False
        End If

        ' Choosing any spinal-manipulation condition (a value above 0) requires the acute
        ' manipulation date.
        If CmSpinalManipulationInfo.Value > 0 And DateToEmptyString(TxAcuteMan.Value) = "" Then
            MsgBox("ACUTE MAN date is missing for CONDITION selected")
            TxAcuteMan.Focus()
            Return False
        End If


        ' The place-of-service lookup runs only when a facility is selected.
        If CmFacility.Value > 0 Then

            Dim sFacilityServPlaceCode As String = ""
            sFacilityServPlaceCode = GetFacilityServPlaceCode(CmFacility.Value)
            ' For codes 11 and 12, an entered hospitalization date triggers a Yes/No prompt. Yes
            ' falls through to the remaining checks; No focuses the from-date and fails.
            If sFacilityServPlaceCode = "11" Or sFacilityServPlaceCode = "12" Then 'office/home
                If DateToEmptyString(TxHospFrom.Value) <> "" Or DateToEmptyString(TxHospTo.Value) <> "" Then
                    If MsgBox("Hospitalization date cannot be used for office/home Place of Service/Facility, continue anyway?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Else
                        TxHospFrom.Focus()
                        Return False
                    End If

                End If

            End If

        End If


        ' Claim frequency values 7 and 8 require non-blank text in the reference box; whitespace
        ' alone counts as blank.
        If (CmClaimFreqCodes.Value = 7 Or CmClaimFreqCodes.Value = 8) AndAlso TxClaimStatusRef.Text.Trim.Length = 0 Then
            MsgBox("Ref field must be filled in if Claim Staus 7 or 8 is selected")
            TxClaimStatusRef.Focus()
            Return False
        End If

        ' sErrors collects missing-field names through AddErrorField and is reported only further
        ' down. As a result, the diagnosis, facility, date and insurance checks in between can
        ' fail before those names are ever shown.
        Dim sErrors As String = ""
        ' The first diagnosis slot is required. After that, each slot may be filled only if the
        ' slot before it is filled, so the codes form a run with no gaps. For example, with A=5,
        ' B=0 and C=9, the C test finds B empty, focuses B and returns False without a message.
        If IsUseICD10 Then
            If CmDiagnosA.Value = 0 Then
                MsgBox("Claim cannot be saved with No Diagnosis code, you should have at least 1 diagnosis code.")
                CmDiagnosA.Focus()
                Return False
            End If
            If CmDiagnosB.Value > 0 And CmDiagnosA.Value = 0 Then
                CmDiagnosA.Focus()
                Return False
            End If
            If CmDiagnosC.Value > 0 And CmDiagnosB.Value = 0 Then
                CmDiagnosB.Focus()
                Return False
            End If
            If CmDiagnosD.Value > 0 And CmDiagnosC.Value = 0 Then
                CmDiagnosC.Focus()
                Return False
            End If
            If CmDiagnosE.Value > 0 And CmDiagnosD.Value = 0 Then
                CmDiagnosD.Focus()
                Return False
            End If
            If CmDiagnosF.Value > 0 And CmDiagnosE.Value = 0 Then
                CmDiagnosE.Focus()
                Return False
            End If
            If CmDiagnosG.Value > 0 And CmDiagnosF.Value = 0 Then
                CmDiagnosF.Focus()
                Return False
            End If
            If CmDiagnosH.Value > 0 And CmDiagnosG.Value = 0 Then
                CmDiagnosG.Focus()
                Return False
            End If
            If CmDiagnosI.Value > 0 And CmDiagnosH.Value = 0 Then
                CmDiagnosH.Focus()
                Return False
            End If
            If CmDiagnosJ.Value > 0 And CmDiagnosI.Value = 0 Then
                CmDiagnosI.Focus()
                Return False
            End If
            If CmDiagnosK.Value > 0 And CmDiagnosJ.Value = 0 Then
                CmDiagnosJ.Focus()
                Return False
            End If
            If CmDiagnosL.Value > 0 And CmDiagnosK.Value = 0 Then
                CmDiagnosK.Focus()
                Return False
            End If
        Else
            If CmDiagnos1.Value = 0 Then
                MsgBox("Claim cannot be saved with No Diagnosis code, you should have at least 1 diagnosis code.")
                CmDiagnos1.Focus()
                Return False
            End If
            If CmDiagnos2.Value > 0 And CmDiagnos1.Value = 0 Then
                CmDiagnos1.Focus()
                Return False
            End If
            If CmDiagnos3.Value > 0 And CmDiagnos2.Value = 0 Then
                CmDiagnos2.Focus()
                Return False
            End If
            If CmDiagnos4.Value > 0 And CmDiagnos3.Value = 0 Then
                CmDiagnos3.Focus()
                Return False
            End If
            If CmDiagnos5.Value > 0 And CmDiagnos4.Value = 0 Then
                CmDiagnos4.Focus()
                Return False
            End If
            If CmDiagnos6.Value > 0 And CmDiagnos5.Value = 0 Then
                CmDiagnos5.Focus()
                Return False
            End If
        End If


        ' Duplicate diagnosis codes are checked only after the gap rule has passed.
        If IsDuplicateDiagnose() Then Return False


        ' A Last Seen date without a facility is refused. The message appears as a green tooltip
        ' for 5000 ms instead of a message box.
        If CmFacility.Value <= 0 AndAlso DateToEmptyString(TxLastSeen.Value) <> "" Then
            TxLastSeen.Focus()
            ToolTip.BackColor = System.Drawing.Color.Green
            ToolTip.Show("Last Seen date cannot be saved without a facility", Me, 500, 130, 5000)
            Return False
        End If

        If Not ValidateInsuranceHistory() Then Return False

        If Not CheckLocDate() Then Return False


        'check if Condition/State/Date are filled
        If Not Main.SI.IsDisCheckPatient AndAlso Not (CmClaimsCondition.Value = Main.C_ID_EMPTY And CmState.Value = Main.C_ID_EMPTY And DateToEmptyString(TxLocDate.Value) = "") AndAlso
           (CmClaimsCondition.Value = Main.C_ID_EMPTY Or CmState.Value = Main.C_ID_EMPTY Or DateToEmptyString(TxLocDate.Value) = "") Then
            ' Unless SI.IsDisCheckPatient is set, Condition, State and the date must be either all
            ' empty or all filled. When they are only partly filled, focus goes to the first empty
            ' field in the order condition, state, date, and the save is refused. For example,
            ' with a condition and a date but no state, CmState gets focus.
            ToolTip.Show(Space(31) & "Warning!! " & vbCrLf & vbCrLf & "Condition, State and Date fields must be all filled. " & vbCrLf & vbCrLf & Space(22) & "Are you sure you want to save?", Me, 400, 190, 5000)
            ToolTip.BackColor = System.Drawing.Color.Yellow

            If CmClaimsCondition.Value = Main.C_ID_EMPTY Then
                CmClaimsCondition.Focus()
                Return False
            ElseIf CmState.Value = Main.C_ID_EMPTY Then
                CmState.Focus()
                Return False
            End If

            If DateToEmptyString(TxLocDate.Value) = "" Then
                TxLocDate.Focus()
                Return False
            End If
        End If

        ' These three only record names in sErrors; none of them fails on its own here.
        If IdPatient = 0 Then AddErrorField(sErrors, "Name")
        If CmProvider.Value = 0 Then AddErrorField(sErrors, "Rendering Provider")
        If FlowLayoutPanelServices.Controls.Count = 0 Then AddErrorField(sErrors, "Procedure")

        ' CheckFacility is applied only when no hospitalization start date is entered (a cleared box
        ' holds 12/30/1899, an untouched one 1/1/1900).
        If DateToEmptyString(TxHospFrom.Value) = "" Then
            If CheckFacility() = False Then Return False
        End If
        ' An overlap only warns; the checks below still run.
        IsOverlaping()

        ' Each date is checked by CheckDateForFuture in turn, and the first refusal focuses that
        ' box and stops the checks.
        If Not Main.CheckDateForFuture(TxFirstDate.Value, True) Then
            TxFirstDate.Focus()
            Return False
        End If

        If Not Main.CheckDateForFuture(TxHospFrom.Value, True) Then
            TxHospFrom.Focus()
            Return False
        End If

        If Not Main.CheckDateForFuture(TxLastSeen.Value, True) Then
            TxLastSeen.Focus()
            Return False
        End If

        If Not Main.CheckDateForFuture(TxAcuteMan.Value, True) Then
            TxAcuteMan.Focus()
            Return False
        End If

        If Not Main.CheckDateForFuture(TxUnableFrom.Value, True) Then
            TxUnableFrom.Focus()
            Return False
        End If

        If Not Main.CheckDateForFuture(TxCurIllnes.Value, True) Then
            TxCurIllnes.Focus()
            Return False
        End If

        ' Both date ranges go through CheckDateDuration, and a refusal focuses the range's start
        ' box.
        If Not Main.CheckDateDuration(TxHospFrom.Value, TxHospTo.Value) Then
            TxHospFrom.Focus()
            Return False
        End If

        If Not Main.CheckDateDuration(TxUnableFrom.Value, TxUnableTo.Value) Then
            TxUnableFrom.Focus()
            Return False
        End If

        ' Patient demographics are read fresh for this single patient, and ItemLast is the entry
        ' just added.
        Dim pats As New arPatients
        pats.AddPatient(IdPatient)
        pats.FillPatientsInfo()

        Dim sCheckFields As String = ""
        If pats.ItemLast.LastName.Trim.Length = 0 Then AddErrorField(sCheckFields, "Last Name")
        If pats.ItemLast.FirstName.Trim.Length = 0 Then AddErrorField(sCheckFields, "First Name")
        If pats.ItemLast.Address1.Trim.Length = 0 Then AddErrorField(sCheckFields, "Address1")
        If pats.ItemLast.Zip.Trim.Length = 0 Then AddErrorField(sCheckFields, "Zip Code")
        If pats.ItemLast.City.Trim.Length = 0 Then AddErrorField(sCheckFields, "City")
        If pats.ItemLast.State.Trim = "" Then AddErrorField(sCheckFields, "State")
        If pats.ItemLast.Sex.Trim.Length = 0 Then AddErrorField(sCheckFields, "Sex")
        ' A DOB of 1/1/1900 counts as missing, which matches the empty-date value this form uses.
        If pats.ItemLast.DOB = #1/1/1900# Then AddErrorField(sCheckFields, "DOB")

        ' Missing patient demographics take precedence over the form's own missing fields. Only
        ' one of the two messages is ever shown, and both fail the check.
        If sCheckFields.Length > 0 Then
            MessageBox.Show("You left following fields empty: " & sCheckFields & "." & Chr(13) & " Please fill them in before use patient data.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        ElseIf sErrors.Length > 0 Then
            If Not IsBtPrint Then
                MessageBox.Show("You left the following fields empty: " & sErrors & "." & Chr(13) & " Please fill them in before saving patient data.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("You left the following fields empty: " & sErrors & "." & Chr(13) & " Please fill them in before printing patient data.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            Return False
        End If

        ' The duplicate-claim question applies only to new claims. Its default button is the
        ' second one, and any answer other than Yes stops the save.
        If Mode = Main.C_NEW AndAlso IsDuplicateClaim() Then
            If MsgBox("This is a duplicate claim, are you sure you want to save?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), "Warning ") <> MsgBoxResult.Yes Then Return False
        End If

        ' Service lines are checked after every header check has passed.
        If Not ValidateServiceLine() Then Return False

        ' For a new claim with a copay and a selected credit, the credit amount is parsed from the
        ' selected item's third-column text, starting at character index 9. The copay must be
        ' strictly less than that amount. For example, a credit of 50.00 rejects a copay of 50 but
        ' accepts 49.99.
        If (Mode = Main.C_NEW) AndAlso (TxCopay.Value > 0) AndAlso (CmCoPay.Value > 0) Then
            If Not CmCoPay.ItemsCol3(CmCoPay.SelectedIndex) Is Nothing Then
                Dim decTrans As Decimal
                decTrans = CType(CStr(CmCoPay.ItemsCol3(CmCoPay.SelectedIndex)).Trim.Substring(9), Decimal)
                If TxCopay.Value >= decTrans Then
                    MessageBox.Show("No enough credit to cover copay, please select another credit or collect in cash", "Co-pay", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    CmCoPay.Focus()
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' The claim counts as paper when the selected billing insurance detail leads, through IDINSUR,
    ''' to an insurance whose trimmed BILLTYPE equals "PAPER" in any letter case. If there is no
    ''' billing insurance (id 0 or below), the claim is not paper and every line is flagged as
    ''' having no insurance.
    ''' </summary>
    Private Function ValidateServiceLine() As Boolean

        Dim bIsPaperClaim As Boolean = False
        Dim nIdBillIns As Integer = GetSelectedBillingInsurDetailsId()
        If nIdBillIns > 0 Then
            Dim nIdIns As Integer = 0
            nIdIns = Main.DM.InsurDetails.GetFieldIntegerById(nIdBillIns, "IDINSUR")
            If nIdIns > 0 Then
                bIsPaperClaim = Main.DM.Insur.GetFieldStringById(nIdIns, "BILLTYPE").Trim.ToUpper = "PAPER"
            End If
        End If

        ' Each line gets both flags just before its SaveData call. The loop stops at the first
        ' line that fails and focuses it, so lines after that one are neither updated nor saved.
        For Each Line As CtlServiceLine In FlowLayoutPanelServices.Controls
            Line.IsPaperClaim = bIsPaperClaim
            Line.IsClaimNoInsur = (nIdBillIns <= 0)
            If Not Line.SaveData() Then
                Line.Focus()
                Return False
            End If
        Next

        Return True

    End Function

#End Region

End Class
