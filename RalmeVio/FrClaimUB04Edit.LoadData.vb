' LoadData fills the UB-04 claim edit form from the stored claim row and its related tables. It
' fetches the claim row, works out the patient, and reloads the insurance and lookup combos. It
' then takes one of two paths: new mode fills fields with patient defaults, and any other mode
' copies the claim's own columns. After that it loads transactions, payments, procedures, dates,
' flags and the read-only state, keeps the window inside the main form, and calls LoadPatientData.
' In edit mode it then sets the insurance and rendering provider again from the claim, and it ends
' with occurrence/condition codes and the total charge. The combos are reloaded before their
' values are set, and the order of the later steps matters.
Imports System.Data
Imports System.Globalization

Partial Public Class FrClaimUB04Edit
    Inherits bsFormRf

    ''' <summary>
    ''' Expects Mode and IdClaim to be set before the call. If IdPatient is 0, the patient is taken
    ''' from the claim row; otherwise the given IdPatient is used even if the claim names a
    ''' different patient.
    ''' </summary>
    Private Sub LoadData()

        ' The credit label is reset to zero on every load, and nothing later in this method
        ' changes it.
        LbFloatCoPay.Text = "Credit = $0.00"
        ' Only C_NEW gets the "new" title; every other Mode value, not just C_EDIT, gets the plain
        ' edit title.
        If Mode = Main.C_NEW Then
            Me.Text = "Edit New Claims Data"
        Else
            Me.Text = "Edit Claims Data"
        End If

        ' In development runs the claim id is added to the title, so claim 42 shows as "Edit
        ' Claims Data -- 42". Claim ids of 0 or less add nothing.
        If Main.IsDev And IdClaim > 0 Then
            Text += " -- " & IdClaim
        End If

        ' These procedure combos are zeroed first because they are only overwritten when UBPROCS
        ' has a row for the claim. With no row, they stay at 0 instead of keeping earlier values.
        Me.CmPrincProcDiagnosV3.Value = 0
        Me.CmOtherProcDiagnosV3A.Value = 0
        Me.CmOtherProcDiagnosV3B.Value = 0
        Me.CmOtherProcDiagnosV3C.Value = 0
        Me.CmOtherProcDiagnosV3D.Value = 0
        Me.CmOtherProcDiagnosV3E.Value = 0

        ' If no claim row comes back, everything below is skipped. The form then shows only its
        ' title, the credit label and the zeroed procedure combos.
        rwClaims = DM.Claims.GetRowAddById(Me.IdClaim)

        If Not rwClaims Is Nothing Then
            ' The value-code row is read by claim id, with the id turned into text and added to
            ' the query.
            rwValueCodes = DM.GetDataRow("SELECT * FROM UBVALUECODES WHERE IDCLAIMS = " & Me.IdClaim.ToString())

            ' Both branches load the patient defaults (PatDef) and the full name from the same
            ' resolved patient id. PatDef feeds the new-mode defaults further down.
            If IdPatient = 0 Then
                IdPatient = rwClaims("IDPATIENT")
                PatDef = Main.DM.GetPatientDefData(rwClaims("IDPATIENT"))
                PatientFullName = DM.Patient.GetFullName(IdPatient)
            Else
                PatDef = Main.DM.GetPatientDefData(IdPatient)
                PatientFullName = DM.Patient.GetFullName(IdPatient)
            End If

            ' In edit mode each insurance combo is filtered by the claim's date of service through
            ' ExpDate. ReLoadData has to run after IdPatient and ExpDate are set and before any
            ' Value is assigned, or the stored ids may not be found in the list.
            If Mode = Main.C_EDIT Then
                Me.CmInsurance.IsEditMode = True
                Me.CmInsurance.IdPatient = Me.IdPatient
                Me.CmInsurance.ExpDate = rwClaims("DOS")
                Me.CmInsurance.ReLoadData()

                Me.CmInsurancePri.IsEditMode = True
                Me.CmInsurancePri.IdPatient = Me.IdPatient
                Me.CmInsurancePri.ExpDate = rwClaims("DOS")
                Me.CmInsurancePri.ReLoadData()

                Me.CmInsuranceSec.IsEditMode = True
                Me.CmInsuranceSec.IdPatient = Me.IdPatient
                Me.CmInsuranceSec.ExpDate = rwClaims("DOS")
                Me.CmInsuranceSec.ReLoadData()

                Me.CmInsuranceTer.IsEditMode = True
                Me.CmInsuranceTer.IdPatient = Me.IdPatient
                Me.CmInsuranceTer.ExpDate = rwClaims("DOS")
                Me.CmInsuranceTer.ReLoadData()
            Else
                ' Outside edit mode, the combos load in non-edit mode with the fixed default date
                ' literal as ExpDate instead of the claim's date of service.
                Me.CmInsurance.IsEditMode = False
                Me.CmInsurance.IdPatient = Me.IdPatient
                Me.CmInsurance.ExpDate = #12/30/1899#
                Me.CmInsurance.ReLoadData()

                Me.CmInsurancePri.IsEditMode = False
                Me.CmInsurancePri.IdPatient = Me.IdPatient
                Me.CmInsurancePri.ExpDate = #12/30/1899#
                Me.CmInsurancePri.ReLoadData()

                Me.CmInsuranceSec.IsEditMode = False
                Me.CmInsuranceSec.IdPatient = Me.IdPatient
                Me.CmInsuranceSec.ExpDate = #12/30/1899#
                Me.CmInsuranceSec.ReLoadData()

                Me.CmInsuranceTer.IsEditMode = False
                Me.CmInsuranceTer.IdPatient = Me.IdPatient
                Me.CmInsuranceTer.ExpDate = #12/30/1899#
                Me.CmInsuranceTer.ReLoadData()
            End If
            '______________________________
            Me.CmAdmCodes.ReloadData()
            ' These lookups are reloaded here so their lists are ready before their Value is set
            ' below (CmFacility in both modes, CmPatStat in edit mode).
            Me.CmPatStat.ReloadData()
            Me.CmFacility.ReloadData()
            '______________________________
            If Mode = Main.C_NEW Then


                ' A new claim takes its insurance from the patient's current primary, secondary
                ' and tertiary details. Nothing means the patient has no detail of that type.
                Dim zInsPrimaryNew As DataRow = Main.DM.GetInsDetRowByType(IdPatient, Main.PRIMARY)
                Dim zInsSecondaryNew As DataRow = Main.DM.GetInsDetRowByType(IdPatient, Main.SECONDARY)
                Dim zInsTertiaryNew As DataRow = Main.DM.GetInsDetRowByType(IdPatient, Main.TERTIARY)

                rwPatient2 = Main.DM.Patient.GetRowById2(Me.IdPatient)
                CmRenderingProv.Value = rwPatient2("IDPHYSPROV")

                ' With no primary, both the general and primary combos are zeroed. With a primary,
                ' only CmInsurancePri is set, and CmInsurance keeps whatever ReLoadData left it
                ' with.
                If zInsPrimaryNew Is Nothing Then
                    Me.CmInsurance.Value = 0
                    Me.CmInsurancePri.Value = 0

                Else
                    Me.CmInsurancePri.Value = zInsPrimaryNew("ID")

                End If

                If zInsSecondaryNew Is Nothing Then

                    Me.CmInsuranceSec.Value = 0
                Else
                    Me.CmInsuranceSec.Value = zInsSecondaryNew("ID")

                End If

                If zInsTertiaryNew Is Nothing Then
                    Me.CmInsuranceTer.Value = 0
                Else
                    Me.CmInsuranceTer.Value = zInsTertiaryNew("ID")

                End If

                ' State and prior authorization come from the patient defaults, and the file date
                ' is today.
                Me.CmState.Value = Me.PatDef.IdState
                Me.TxFileDate.Value = Date.Today.Date
                Me.CmPriorAuth.Value = Me.PatDef.IdPriorAut


                ' With ICD-10 on, the patient's lettered defaults A–F are used; otherwise the
                ' numbered defaults 1–6. Either way they fill the principal combo plus combos A–E,
                ' so CmDiagnosF is not set in new mode.
                If Me.IsUseICD10 Then
                    Me.CmPrincipalDiagnos.Value = PatDef.IdDiagnosA
                    Me.CmDiagnosA.Value = PatDef.IdDiagnosB
                    Me.CmDiagnosB.Value = PatDef.IdDiagnosC
                    Me.CmDiagnosC.Value = PatDef.IdDiagnosD
                    Me.CmDiagnosD.Value = PatDef.IdDiagnosE
                    Me.CmDiagnosE.Value = PatDef.IdDiagnosF


                Else
                    Me.CmPrincipalDiagnos.Value = PatDef.IdDiagnos1
                    Me.CmDiagnosA.Value = PatDef.IdDiagnos2
                    Me.CmDiagnosB.Value = PatDef.IdDiagnos3
                    Me.CmDiagnosC.Value = PatDef.IdDiagnos4
                    Me.CmDiagnosD.Value = PatDef.IdDiagnos5
                    Me.CmDiagnosE.Value = PatDef.IdDiagnos6

                End If

                ' The facility is replaced by the rendering provider's IDFACILITY only when a
                ' provider is set (value > 0). Otherwise the reloaded facility stays.
                If CmRenderingProv.Value > 0 Then
                    CmFacility.Value = DM.Phys.GetFieldIntegerById(CmRenderingProv.Value, "IDFACILITY")
                End If

            Else
                ' Edit and other non-new modes copy the claim's stored ids straight into the
                ' combos.
                Me.CmRenderingProv.Value = rwClaims("IDRENDPROV")
                Me.CmReferringProv.Value = rwClaims("IDREFPROV")
                Me.CmOperatingProv.Value = rwClaims("IDORDPROV")
                Me.CmSupervisingProv.Value = rwClaims("IDSVPROV")
                Me.CmOtherProv.Value = rwClaims("IDOTHRPROV")

                ' CmInsurance gets IDINSURDET only when that detail is positive and its insurance
                ' type is INDEPENDENT. Ids of 0 or less leave the combo as it is, and the same
                ' rule applies to the primary, secondary and tertiary lines below.
                If CInt(rwClaims("IDINSURDET")) > 0 Then
                    If Main.DM.GetInsuranceType(rwClaims("IDINSURDET")) = Main.INDEPENDENT Then
                        Me.CmInsurance.Value = rwClaims("IDINSURDET")
                    End If
                End If

                Me.CmAttendingProv.Value = rwClaims("IDATNDPROV")
                If CInt(rwClaims("IDINSURPRI")) > 0 Then Me.CmInsurancePri.Value = rwClaims("IDINSURPRI")
                If CInt(rwClaims("IDINSURSEC")) > 0 Then Me.CmInsuranceSec.Value = rwClaims("IDINSURSEC")
                If CInt(rwClaims("IDINSURTER")) > 0 Then Me.CmInsuranceTer.Value = rwClaims("IDINSURTER")

                Main.FillTxText(TxPPS, rwClaims("PPSCODE"))
                Me.CmFacility.Value = rwClaims("IDFACILITY")
                Me.CmState.Value = rwClaims("IDSTATE")
                Me.TxFileDate.Value = rwClaims("FILEDATE")

                Me.CmAdmCodes.Value = rwClaims("IDADMSRC")
                Me.CmPatStat.Value = rwClaims("IDPATSTAT")
                Me.CmPriorAuth.Value = rwClaims("IDPRIORAUT")
                Me.CmPrincipalDiagnos.Value = rwClaims("IDPRINDIAG")

                Me.CmECodeDiagnosA.Value = rwClaims("IDECODEA")
                Me.CmECodeDiagnosB.Value = rwClaims("IDECODEB")
                Me.CmECodeDiagnosC.Value = rwClaims("IDECODEC")

                Me.CmPOAECodeA.Value = rwClaims("IDPOAECODA")
                Me.CmPOAECodeB.Value = rwClaims("IDPOAECODB")
                Me.CmPOAECodeC.Value = rwClaims("IDPOAECODC")


                ' Claim columns IDDIAGNOS1–6 go into combos A–F. Columns G–Q go into the combos
                ' with the same letter, so column 1 pairs with combo A, and so on.
                Me.CmDiagnosA.Value = rwClaims("IDDIAGNOS1")
                Me.CmDiagnosB.Value = rwClaims("IDDIAGNOS2")
                Me.CmDiagnosC.Value = rwClaims("IDDIAGNOS3")
                Me.CmDiagnosD.Value = rwClaims("IDDIAGNOS4")
                Me.CmDiagnosE.Value = rwClaims("IDDIAGNOS5")
                Me.CmDiagnosF.Value = rwClaims("IDDIAGNOS6")
                Me.CmDiagnosG.Value = rwClaims("IDDIAGNOSG")
                Me.CmDiagnosH.Value = rwClaims("IDDIAGNOSH")
                Me.CmDiagnosI.Value = rwClaims("IDDIAGNOSI")
                Me.CmDiagnosJ.Value = rwClaims("IDDIAGNOSJ")
                Me.CmDiagnosK.Value = rwClaims("IDDIAGNOSK")
                Me.CmDiagnosL.Value = rwClaims("IDDIAGNOSL")
                Me.CmDiagnosM.Value = rwClaims("IDDIAGNOSM")
                Me.CmDiagnosN.Value = rwClaims("IDDIAGNOSN")
                Me.CmDiagnosO.Value = rwClaims("IDDIAGNOSO")
                Me.CmDiagnosP.Value = rwClaims("IDDIAGNOSP")
                Me.CmDiagnosQ.Value = rwClaims("IDDIAGNOSQ")

                ' Each present-on-admission combo A–Q pairs with the diagnosis combo of the same
                ' letter. The principal diagnosis has its own POA column, IDPOAPRIN.
                Me.CmPOACodeA.Value = rwClaims("IDPOACODEA")
                Me.CmPOACodeB.Value = rwClaims("IDPOACODEB")
                Me.CmPOACodeC.Value = rwClaims("IDPOACODEC")
                Me.CmPOACodeD.Value = rwClaims("IDPOACODED")
                Me.CmPOACodeE.Value = rwClaims("IDPOACODEE")
                Me.CmPOACodeF.Value = rwClaims("IDPOACODEF")
                Me.CmPOACodeG.Value = rwClaims("IDPOACODEG")
                Me.CmPOACodeH.Value = rwClaims("IDPOACODEH")
                Me.CmPOACodeI.Value = rwClaims("IDPOACODEI")
                Me.CmPOACodeJ.Value = rwClaims("IDPOACODEJ")
                Me.CmPOACodeK.Value = rwClaims("IDPOACODEK")
                Me.CmPOACodeL.Value = rwClaims("IDPOACODEL")
                Me.CmPOACodeM.Value = rwClaims("IDPOACODEM")
                Me.CmPOACodeN.Value = rwClaims("IDPOACODEN")
                Me.CmPOACodeO.Value = rwClaims("IDPOACODEO")
                Me.CmPOACodeP.Value = rwClaims("IDPOACODEP")
                Me.CmPOACodeQ.Value = rwClaims("IDPOACODEQ")

                Me.CmPOACodePrincipalDiagnos.Value = rwClaims("IDPOAPRIN")

                Main.FillTxText(TxDCNPri, rwClaims("DCNPRI"))
                Main.FillTxText(TxDCNSec, rwClaims("DCNSEC"))
                Main.FillTxText(TxDCNTer, rwClaims("DCNTER"))

                Me.CmUBCodesQualifierA.Value = rwClaims("IDUBCODEQA")
                Me.CmUBCodesQualifierB.Value = rwClaims("IDUBCODEQB")
                Me.CmUBCodesQualifierC.Value = rwClaims("IDUBCODEQC")
                Me.CmUBCodesQualifierD.Value = rwClaims("IDUBCODEQD")

                ' ToString followed by Trim turns a DBNull into an empty box and removes padding
                ' from fixed-width columns.
                Me.TxUBCodeQA1.Text = rwClaims("UBCODEQA1").ToString().Trim()
                Me.TxUBCodeQB1.Text = rwClaims("UBCODEQB1").ToString().Trim()
                Me.TxUBCodeQC1.Text = rwClaims("UBCODEQC1").ToString().Trim()
                Me.TxUBCodeQD1.Text = rwClaims("UBCODEQD1").ToString().Trim()
                Me.TxPCCNRef.Text = rwClaims("PCCNREF").ToString().Trim()
            End If

            ' The transaction grid is only set up when LoadDataTransact reports success.
            If LoadDataTransact() Then
                GridTransactInit()
            End If

            Dim ring = CultureInfo.CurrentCulture
            Try
                If CStr(rwClaims("ANESFROM")) = "  :  " Or CStr(rwClaims("ANESFROM")).Trim() = "" Then
                End If
            Catch ex As Exception
            End Try
            Try
                If CStr(rwClaims("ANESTO")) = "  :  " Or CStr(rwClaims("ANESTO")).Trim() = "" Then
                End If
            Catch ex As Exception
            End Try


            ' The paid amount is worked out from the claim id, not read from a claim column.
            Paid = CalculatePaid(IdClaim)

            ' The procedure dates are reset to the default literal first, for the same reason the
            ' procedure combos were zeroed: no UBPROCS row leaves them at this value.
            TxPrincipalProcDate.Value = #12/30/1899#
            TxOtherProc1.Value = #12/30/1899#
            TxOtherProc2.Value = #12/30/1899#
            TxOtherProc3.Value = #12/30/1899#
            TxOtherProc4.Value = #12/30/1899#
            TxOtherProc5.Value = #12/30/1899#

            ' Only the first UBPROCS row is read. HaveProcedures is set True when rows exist, but
            ' it is never set False here.
            dvProcedures = DM.GetData("select * from UBPROCS where IDCLAIMS=" & IdClaim.ToString())
            If Not dvProcedures Is Nothing Then
                If dvProcedures.Count > 0 Then
                    HaveProcedures = True
                    TxPrincipalProcDate.Value = dvProcedures(0)("PRINDATE")
                    Me.CmPrincProcDiagnosV3.Value = dvProcedures(0)("IDPRINPROC")

                    TxOtherProc1.Value =
         dvProcedures(0)("PROC1DATE")
                    Me.CmOtherProcDiagnosV3A.Value = dvProcedures(0)("IDOTHPROC1")

                    TxOtherProc2.Value =
         dvProcedures(0)("PROC2DATE")
                    Me.CmOtherProcDiagnosV3B.Value = dvProcedures(0)("IDOTHPROC2")

                    TxOtherProc3.Value =
         dvProcedures(0)("PROC3DATE")
                    Me.CmOtherProcDiagnosV3C.Value = dvProcedures(0)("IDOTHPROC3")

                    TxOtherProc4.Value =
         dvProcedures(0)("PROC4DATE")
                    Me.CmOtherProcDiagnosV3D.Value = dvProcedures(0)("IDOTHPROC4")

                    TxOtherProc5.Value =
         dvProcedures(0)("PROC5DATE")
                    Me.CmOtherProcDiagnosV3E.Value = dvProcedures(0)("IDOTHPROC5")

                    Me.CmPatReasonDiagnos1.Value = dvProcedures(0)("IDPATRSN1")
                    Me.CmPatReasonDiagnos2.Value = dvProcedures(0)("IDPATRSN2")
                    Me.CmPatReasonDiagnos3.Value = dvProcedures(0)("IDPATRSN3")
                    Me.CmAdmitDXDiagnos.Value = dvProcedures(0)("IDADMITDX")

                End If
            End If

            ' The hospital from/to columns fill the admission and discharge dates in every mode,
            ' including new.
            TxDischargeDate.Value = rwClaims("HOSPTO")
            TxAdmissionDate.Value = rwClaims("HOSPFROM")
            TxOccurCode1Date.Value = #12/30/1899#

            ' If the patient can be selected, the account box takes its id from the claim.
            ' Otherwise it switches to the resolved IdPatient through ChangeID, with False as the
            ' second argument.
            If CanSelectPatient Then
                TxPAN.ID = rwClaims("IDPATIENT")
            Else
                TxPAN.ChangeID(IdPatient, False)
            End If

            Dim bOutSideLab As Boolean = rwClaims("OUTSIDELAB")
            Select Case Me.Mode
                Case Main.C_NEW
                Case Else
            End Select

            ' The "not billed" label shows only when the claim's ISNOTBILL flag is true.
            If rwClaims("ISNOTBILL") Then
                LbIsNotBill.Visible = True
            Else
                LbIsNotBill.Visible = False
            End If

            Me.CmAdmissionHR.Value = rwClaims("IDADMHR")
            Me.CmAdmissionTypes.Value = rwClaims("IDADMTYPE")
            Me.CmBillType.Value = rwClaims("IDBILLTYPE")
            Me.CmBenefitsAssign.Value = rwClaims("IDBENASSGN")
            Me.CmInfoRelease.Value = rwClaims("IDINFOREL")
            Me.CmDischargeHR.Value = rwClaims("IDDISCRGHR")

            Main.FillTxText(TxRemarks, rwClaims("REMARKS").ToString())

            ' In read-only mode the save, save-and-add and payment buttons are disabled, along
            ' with the date and admission/bill-type fields. Focus moves to Cancel.
            If IsReadOnly Then
                TxAdmissionDate.ReadOnly = True
                TxAdmissionDate.ReadOnly = True
                TxDischargeDate.ReadOnly = True
                TxDischargeDate.ReadOnly = True
                BtSave.Enabled = False
                BtPaynAdj.Enabled = False
                BtSaveAdd.Enabled = False
                Me.CmAdmissionHR.Enabled = False
                Me.CmAdmissionTypes.Enabled = False
                Me.CmBillType.Enabled = False
                BtCancel.Focus()
            End If

            ' The form is kept inside the main window, with an 80 px margin on the right and 8 px
            ' at the bottom. Example: client width 1200, form width 900, Left 400 gives 400+900 =
            ' 1300 > 1120, so Left becomes 1200−900−80 = 220.
            If Me.Left < 0 Then
                Me.Left = 0
            ElseIf Me.Left + Me.Width > Main.oFrMain.ClientSize.Width - 80 Then
                Me.Left = Main.oFrMain.ClientSize.Width - Me.Width - 80
            End If
            If Me.Top < 0 Then
                Me.Top = 0
            ElseIf Me.Top + Me.Height > Main.oFrMain.ClientSize.Height - 8 Then
                Me.Top = Main.oFrMain.ClientSize.Height - Me.Height - 8
            End If

            ' Patient data loads after all claim fields are set. The edit-mode block below then
            ' writes the claim's insurance and rendering provider again, so the stored claim
            ' choices are the final values of those combos whatever LoadPatientData sets.
            Me.LoadPatientData()

            ' These repeat the rules used earlier: only positive ids are applied, and the general
            ' combo is set only for INDEPENDENT details.
            If Mode = Main.C_EDIT Then
                If CInt(rwClaims("IDINSURDET")) > 0 Then
                    If Main.DM.GetInsuranceType(rwClaims("IDINSURDET")) = Main.INDEPENDENT Then
                        Me.CmInsurance.Value = rwClaims("IDINSURDET")
                    End If
                End If
                If CInt(rwClaims("IDINSURPRI")) > 0 Then Me.CmInsurancePri.Value = rwClaims("IDINSURPRI")
                If CInt(rwClaims("IDINSURSEC")) > 0 Then Me.CmInsuranceSec.Value = rwClaims("IDINSURSEC")
                If CInt(rwClaims("IDINSURTER")) > 0 Then Me.CmInsuranceTer.Value = rwClaims("IDINSURTER")
                Me.CmRenderingProv.Value = rwClaims("IDRENDPROV")
            End If

            ' Occurrence and condition codes load after the occurrence 1 date has been reset
            ' above.
            LoadOccurNCond()

            ' The total charge is computed last, after the transactions and all claim fields are
            ' in place.
            UpdateTotalCharge()

        End If

    End Sub

End Class
