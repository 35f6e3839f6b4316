' Turns the claim form's rows and controls into service-line objects and writes the claim back to
' the database. GetOneLine and GetOneLineAutoCode copy per-line values from a grid row and the
' claim-level diagnosis combos into a dpServiceLine. ApplyBillingContextToServiceLine then stamps
' each line with the patient, provider, insurance and fee-rate group from the current billing
' selection, and the anesthesia recalculation uses the same helper. SaveData copies the controls
' into rwClaims and saves that row to obtain IdClaim. It then runs the steps that depend on that
' id in a fixed order: copay, audit, prior authorization, claim id, insurance history, service
' lines, similar-claim rebill detection, patient defaults, balances, ambulance data and optional
' scrubbing.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports RalmeVio.Components.ClaimStatus

Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Per-line values come from the row, but the diagnosis ids come from the claim-level combos.
    ''' IsUseICD10 picks the A–F combos or the 1–6 combos for the first six slots, and G–L are used
    ''' in both modes.
    ''' </summary>
    Public Function GetOneLine(rw As DataRowView) As dpServiceLine
        Dim dp As dpServiceLine = New dpServiceLine()
        dp.IdTransact = GetDataRowInt(rw.Row, "ID")
        dp.EMG = GetDataRowString(rw.Row, "EMG")
        dp.FamilyPlan = GetDataRowString(rw.Row, "FAMILYPLAN")
        dp.IdServPlace = GetDataRowInt(rw.Row, "IDSERVPL")
        If IsUseICD10 Then
            dp.IdDiagnos1 = CmDiagnosA.Value
            dp.IdDiagnos2 = CmDiagnosB.Value
            dp.IdDiagnos3 = CmDiagnosC.Value
            dp.IdDiagnos4 = CmDiagnosD.Value
            dp.IdDiagnos5 = CmDiagnosE.Value
            dp.IdDiagnos6 = CmDiagnosF.Value
        Else
            dp.IdDiagnos1 = CmDiagnos1.Value
            dp.IdDiagnos2 = CmDiagnos2.Value
            dp.IdDiagnos3 = CmDiagnos3.Value
            dp.IdDiagnos4 = CmDiagnos4.Value
            dp.IdDiagnos5 = CmDiagnos5.Value
            dp.IdDiagnos6 = CmDiagnos6.Value
        End If
        dp.IdDiagnosG = CmDiagnosG.Value
        dp.IdDiagnosH = CmDiagnosH.Value
        dp.IdDiagnosI = CmDiagnosI.Value
        dp.IdDiagnosJ = CmDiagnosJ.Value
        dp.IdDiagnosK = CmDiagnosK.Value
        dp.IdDiagnosL = CmDiagnosL.Value
        ' The row's IDDIAGNOS columns act only as pointer flags here: any value above zero marks
        ' the claim diagnosis in that slot as pointed to by this line.
        dp.IsPointer1 = (GetDataRowInt(rw.Row, "IDDIAGNOS") > 0)
        dp.IsPointer2 = (GetDataRowInt(rw.Row, "IDDIAGNOS2") > 0)
        dp.IsPointer3 = (GetDataRowInt(rw.Row, "IDDIAGNOS3") > 0)
        dp.IsPointer4 = (GetDataRowInt(rw.Row, "IDDIAGNOS4") > 0)
        dp.IsPointer5 = (GetDataRowInt(rw.Row, "IDDIAGNOS5") > 0)
        dp.IsPointer6 = (GetDataRowInt(rw.Row, "IDDIAGNOS6") > 0)
        dp.IsPointerG = (GetDataRowInt(rw.Row, "IDDIAGNOSG") > 0)
        dp.IsPointerH = (GetDataRowInt(rw.Row, "IDDIAGNOSH") > 0)
        dp.IsPointerI = (GetDataRowInt(rw.Row, "IDDIAGNOSI") > 0)
        dp.IsPointerJ = (GetDataRowInt(rw.Row, "IDDIAGNOSJ") > 0)
        dp.IsPointerK = (GetDataRowInt(rw.Row, "IDDIAGNOSK") > 0)
        dp.IsPointerL = (GetDataRowInt(rw.Row, "IDDIAGNOSL") > 0)
        dp.IdModA = GetDataRowInt(rw.Row, "IDMODIF1")
        dp.IdModB = GetDataRowInt(rw.Row, "IDMODIF2")
        dp.IdModC = GetDataRowInt(rw.Row, "IDMODIF3")
        dp.IdModD = GetDataRowInt(rw.Row, "IDMODIF4")
        dp.IdProcedure = GetDataRowInt(rw.Row, "IDPROCCODE")

        ' The rendering provider column may be absent from the table or DBNull; in either case
        ' IdRenderingProvider keeps the default that dpServiceLine gives it.
        If rw.Row.Table.Columns.Contains("IDRENDPROV") Then
            If Not IsDBNull(rw("IDRENDPROV")) Then
                dp.IdRenderingProvider = GetDataRowInt(rw.Row, "IDRENDPROV")
            End If
        End If

        dp.ServFrom = GetDataRowDate(rw.Row, "SERVFROM")
        dp.ServTo = GetDataRowDate(rw.Row, "SERVTO")
        dp.Units = GetDataRowDecimal(rw.Row, "UNITSDAYS")
        dp.Dollars = GetDataRowDecimal(rw.Row, "UNITSCHARG")
        dp.NDCUnits = GetDataRowString(rw.Row, "NDCUNITS")
        dp.Note = GetDataRowString(rw.Row, "NOTE")
        dp.PatientCount = GetDataRowInt(rw.Row, "PATIENTCOUNT")
        dp.RxNo = GetDataRowString(rw.Row, "RXNO")
        ' The Boolean conversion only runs when the cell is non-null and its text is not empty, so
        ' a blank string never reaches CType.
        If Not IsDBNull(rw("IsSupervising")) Then
            If rw("IsSupervising").ToString() <> "" Then
                dp.IsSupervising = CType(rw("IsSupervising"), Boolean)
            End If
        End If
        dp.Hospice = GetDataRowString(rw.Row, "HOSPICE")
        ' Called last so patient, provider, insurance and pay group reflect the form's current
        ' selection rather than anything stored on the row.
        ApplyBillingContextToServiceLine(dp)
        Return dp
    End Function

    ''' <summary>
    ''' Builds a line with IdTransact 0 and the caller's service dates in place of the row's. Only
    ''' pointers 1–6 are read; the G–L pointer flags keep their defaults. ISSUPERVISING is read as
    ''' an integer, and any nonzero value means True.
    ''' </summary>
    Public Function GetOneLineAutoCode(rw As DataRowView, dFrom As DateTime, dTo As DateTime) As dpServiceLine
        Dim dp As dpServiceLine = New dpServiceLine()
        dp.IdTransact = 0
        dp.EMG = GetDataRowString(rw.Row, "EMG")
        dp.FamilyPlan = GetDataRowString(rw.Row, "FAMILYPLAN")
        dp.IdServPlace = GetDataRowInt(rw.Row, "IDSERVPL")
        ' IIf evaluates both arms before choosing, so both combo sets are read on every call and
        ' the chosen Object is converted to the property type.
        dp.IdDiagnos1 = IIf(IsUseICD10, CmDiagnosA.Value, CmDiagnos1.Value)
        dp.IdDiagnos2 = IIf(IsUseICD10, CmDiagnosB.Value, CmDiagnos2.Value)
        dp.IdDiagnos3 = IIf(IsUseICD10, CmDiagnosC.Value, CmDiagnos3.Value)
        dp.IdDiagnos4 = IIf(IsUseICD10, CmDiagnosD.Value, CmDiagnos4.Value)
        dp.IdDiagnos5 = IIf(IsUseICD10, CmDiagnosE.Value, CmDiagnos5.Value)
        dp.IdDiagnos6 = IIf(IsUseICD10, CmDiagnosF.Value, CmDiagnos6.Value)
        dp.IdDiagnosG = CmDiagnosG.Value
        dp.IdDiagnosH = CmDiagnosH.Value
        dp.IdDiagnosI = CmDiagnosI.Value
        dp.IdDiagnosJ = CmDiagnosJ.Value
        dp.IdDiagnosK = CmDiagnosK.Value
        dp.IdDiagnosL = CmDiagnosL.Value
        dp.IsPointer1 = (GetDataRowInt(rw.Row, "IDDIAGNOS") > 0)
        dp.IsPointer2 = (GetDataRowInt(rw.Row, "IDDIAGNOS2") > 0)
        dp.IsPointer3 = (GetDataRowInt(rw.Row, "IDDIAGNOS3") > 0)
        dp.IsPointer4 = (GetDataRowInt(rw.Row, "IDDIAGNOS4") > 0)
        dp.IsPointer5 = (GetDataRowInt(rw.Row, "IDDIAGNOS5") > 0)
        dp.IsPointer6 = (GetDataRowInt(rw.Row, "IDDIAGNOS6") > 0)
        dp.IdModA = GetDataRowInt(rw.Row, "IDMODIF1")
        dp.IdModB = GetDataRowInt(rw.Row, "IDMODIF2")
        dp.IdModC = GetDataRowInt(rw.Row, "IDMODIF3")
        dp.IdModD = GetDataRowInt(rw.Row, "IDMODIF4")
        dp.IdProcedure = GetDataRowInt(rw.Row, "IDPROCCODE")
        dp.ServFrom = dFrom
        dp.ServTo = dTo
        dp.Units = GetDataRowDecimal(rw.Row, "UNITSDAYS")
        dp.Dollars = GetDataRowDecimal(rw.Row, "UNITSCHARG")
        dp.NDCUnits = GetDataRowString(rw.Row, "NDCUNITS")
        dp.Note = GetDataRowString(rw.Row, "NOTE")
        dp.PatientCount = GetDataRowInt(rw.Row, "PATIENTCOUNT")
        dp.RxNo = GetDataRowString(rw.Row, "RXNO")
        dp.IsSupervising = GetDataRowInt(rw.Row, "ISSUPERVISING") <> 0
        ApplyBillingContextToServiceLine(dp)
        Return dp
    End Function

    ''' <summary>
    ''' Resolves the selected insurance-details id to its IDINSUR, then takes the pay group from
    ''' that insurance row's FEERATE. For example, a details id of 0 gives IdInsur 0 and IdPayGroup
    ''' 0 without any lookup.
    ''' </summary>
    Private Sub ApplyBillingContextToServiceLine(lDp As dpServiceLine)
        Dim iBillingDetailsId As Integer = GetSelectedBillingInsurDetailsId()
        Dim iPIId As Integer = 0
        If iBillingDetailsId > 0 Then
            Dim rowInsurDetail As DataRow = Main.DM.InsurDetails.GetRowById(iBillingDetailsId)
            iPIId = GetDataRowInt(rowInsurDetail, "IDINSUR")
        End If

        lDp.IdPatient = IdPatient
        lDp.IdProvider = CmProvider.Value
        lDp.IdInsur = iPIId
        If iPIId > 0 Then
            Dim rowPatIns As DataRow = Main.DM.Insur.GetRowById(iPIId)
            lDp.IdPayGroup = GetDataRowInt(rowPatIns, "FEERATE")
        Else
            lDp.IdPayGroup = 0
        End If
    End Sub

    ''' <summary>
    ''' Makes the provider combo list the claim's own rendering provider even when that provider is
    ''' inactive. The combo is reloaded only when the included id actually changes, and the method
    ''' returns early if the combo or the claim row does not exist yet.
    ''' </summary>
    Private Sub IncludeClaimInactiveProviderInLookup()
        If CmProvider Is Nothing OrElse rwClaims Is Nothing Then
            Return
        End If

        Dim iClaimProviderId As Integer = GetDataRowInt(rwClaims, "IDRENDPROV")
        If CmProvider.IncludeInactiveProviderId <> iClaimProviderId Then
            CmProvider.IncludeInactiveProviderId = iClaimProviderId
            CmProvider.ReloadData()
        End If
    End Sub

    ' Anesthesia unit recalculation when billing context changes
    Private Sub RecalculateAnesthesiaServiceLines()
        ' For each anesthesia line that is not deleted, the billing context is applied before
        ' RecalculateUnitsAndDollars, so the recalculation sees the new insurance and pay group;
        ' reversing the two calls would compute with stale values.
        If FlowLayoutPanelServices Is Nothing Then
            Return
        End If

        For Each ctrl As Control In FlowLayoutPanelServices.Controls
            If TypeOf ctrl Is CtlServiceLine AndAlso Not CType(ctrl, CtlServiceLine).IsDeleted Then
                Dim ln As CtlServiceLine = CType(ctrl, CtlServiceLine)
                If ln.IsAnesthesiaProcedure() Then
                    ApplyBillingContextToServiceLine(ln.dp)
                    ln.RecalculateUnitsAndDollars()
                End If
            End If
        Next
    End Sub

    Public ReadOnly Property IsCancelledVisit As Boolean
        Get
            ' ==== Если хоть --ДНЯ1-- услуга отм.посещения, то счет - помечен как ОтмВизит  ================================================================================================================================
            For Each ctrl As Control In FlowLayoutPanelServices.Controls
                ' Every service line control is checked, including deleted ones, and the first
                ' procedure with ISCANCELVS set ends the loop with True.
                If TypeOf ctrl Is CtlServiceLine Then
                    If Main.DM.ProcCode.GetFieldBooleanById(CType(ctrl, CtlServiceLine).CmProcCode.Value, "ISCANCELVS") Then
                        Return True
                    End If
                End If
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stores the facility row and its place-of-service row in the form fields rwFacility and
    ''' rwServPl, then pushes the place id into every line's combo. If either row is not found, the
    ''' lines keep their current place, and the method returns True in all cases.
    ''' </summary>
    Private Function LoadPlaceOfService() As Boolean
        'Autoselect place of service 
        rwFacility = Main.DM.Facility.GetRowById2(CmFacility.Value, False)
        If Not rwFacility Is Nothing Then
            rwServPl = Main.DM.ServPl.GetRowById2(rwFacility("IDSERVPL"), False)
            If Not rwServPl Is Nothing Then
                Dim iServPlaceId As Integer = 0
                iServPlaceId = rwServPl("ID")
                ' ---  Lines ---
                For Each ctrl As Control In FlowLayoutPanelServices.Controls
                    If TypeOf ctrl Is CtlServiceLine Then
                        CType(ctrl, CtlServiceLine).CmServPlace.Value = iServPlaceId
                    End If
                Next
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The two checks run independently. With Pri=0, Sec=5 and Ter=7 both messages appear, result
    ''' is False, and focus ends on the secondary box because it is set last.
    ''' </summary>
    Private Function ValidateInsuranceHistory() As Boolean
        ' Prevent claims where tertiary insurance is assigned without primary and secondary insurance being assigned.
        Dim result As Boolean = True

        ' If tertiary insurance is assigned either the primary and secondary insurance must be assigned.
        If Me.CmInsuranceTer.Value > 0 AndAlso (Me.CmInsuranceSec.Value = 0 OrElse Me.CmInsurancePri.Value = 0) Then
            Me.CmInsuranceTer.Focus()
            System.Windows.Forms.MessageBox.Show("It is impossible to save a claim where the tertiary insurance is assigned and the secondary or primary insurance are not assigned", "Critical Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            result = False
        End If

        ' If secondary insurance is assigned the primary insurance must also be assigned.
        If Me.CmInsuranceSec.Value > 0 AndAlso Me.CmInsurancePri.Value = 0 Then
            Me.CmInsuranceSec.Focus()
            System.Windows.Forms.MessageBox.Show("It is impossible to save a claim where the secondary insurance is assigned and the primary insurance is not assigned", "Critical Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Copies every form value into rwClaims, saves it, then runs the dependent updates. It returns
    ''' False only when scrubbing finds errors and the user declines, and by then the claim and its
    ''' lines are already saved.
    ''' </summary>
    Private Function SaveData(ByVal IsScurb As Boolean) As Boolean
        '========= update claim record =========================================
        rwClaims("ISICD10") = IsUseICD10 'bc of DBs - we are saving icd status with a claim

        ' Medicaid_Lab_Params is positional: slots 0–1 are charges, 2 MEDCODE, 3 ORIGREF, 4
        ' OUTSIDELAB, 5 EPDST and 6 CONDITIONINDICATOR. Each conversion throws if its slot holds
        ' an incompatible value.
        rwClaims("CHARGES1") = CDec(Me.Medicaid_Lab_Params(0))
        rwClaims("CHARGES2") = CDec(Me.Medicaid_Lab_Params(1))

        rwClaims("IDCLACON") = Me.CmClaimsCondition.Value
        rwClaims("CURRILLNES") = Me.TxCurIllnes.Value
        rwClaims("CASUALITYNUMBER") = Me.TxCasualityNumber.Text.Trim
        rwClaims("FIRSTDATE") = Me.TxFirstDate.Value
        rwClaims("HOSPFROM") = Me.TxHospFrom.Value
        rwClaims("HOSPTO") = Me.TxHospTo.Value
        rwClaims("IDPATIENT") = Me.IdPatient

        rwClaims("MEDCODE") = CStr(Me.Medicaid_Lab_Params(2))
        rwClaims("ORIGREF") = CStr(Me.Medicaid_Lab_Params(3))

        ' DOS is set to the earliest service-from date found by GetMinServFrom.
        rwClaims("DOS") = Me.GetMinServFrom()
        rwClaims("ISNOTBILL") = Me.IsNotInsurBill
        rwClaims("LOCDATE") = Me.TxLocDate.Value
        rwClaims("TOTMINUTES") = Me.TxTotalMinutes.Value
        rwClaims("NOTBILLPAT") = Me.ChNotBill.Checked
        rwClaims("OUTSIDELAB") = CBool(Me.Medicaid_Lab_Params(4))
        rwClaims("EPDST") = CStr(Me.Medicaid_Lab_Params(5))
        rwClaims("CONDITIONINDICATOR") = CInt(Me.Medicaid_Lab_Params(6))
        rwClaims("IDSTATE") = Me.CmState.Value
        rwClaims("IDFACILITY") = Me.CmFacility.Value
        rwClaims("IDRENDPROV") = Me.CmProvider.Value
        ' VISITTYPE is written only when the column exists. Combo index 1 maps to TELEHEALTH; any
        ' other index, or a missing combo, maps to OFFICE.
        If rwClaims.Table.Columns.Contains("VISITTYPE") Then
            If Not Me.CmVisitType Is Nothing AndAlso Me.CmVisitType.SelectedIndex = 1 Then
                rwClaims("VISITTYPE") = "TELEHEALTH"
            Else
                rwClaims("VISITTYPE") = "OFFICE"
            End If
        End If

        Dim selectdIPIId As Integer = GetSelectedBillingInsurDetailsId()
        Dim nsql As String

        ' When IsNotInsurBill is set, IDINSUR is forced to 0. Otherwise it is looked up from
        ' INSURDETAILS using the selected details id.
        If IsNotInsurBill Then
            rwClaims("IDINSUR") = 0
        Else
            nsql = "SELECT IDINSUR FROM INSURDETAILS WHERE ID = " & selectdIPIId.ToString()
            rwClaims("IDINSUR") = Main.DM.GetDataFieldInt(nsql)
        End If
        Dim decCharges As Decimal
        Dim similarClaimModifierChanges As List(Of SimilarModifierChange)
        Dim similarClaimBillingChanges As List(Of ClaimBillingChange)

        ' *** SET INSURANCE HISTORY INFORMATION ***
        Dim rw As DataRow
        If rwClaims.Table.Columns.Contains("PIIDPATINS") AndAlso rwClaims.Table.Columns.Contains("PIASSAME") Then 'field belongs to INSUR table, but since only claim cloned holds relationship with this field it is an extra field in a datatable
            ' AndAlso binds tighter than OrElse, so each field's null check pairs with its own
            ' test. Any workers' comp value on the details row sends the history to the PATINS row
            ' named OTHER with PIASSAME False. Otherwise IDPATINS and ASSAME are copied, with
            ' DBNull becoming 0 and False.
            If selectdIPIId > 0 Then
                rw = Main.DM.GetFirstRow("INSURDETAILS WHERE ID = " & selectdIPIId.ToString())
                If Not rw Is Nothing Then
                    If Not IsDBNull(rw("WCCLAIMNO")) AndAlso rw("WCCLAIMNO").ToString.Trim <> "" _
                        OrElse Not IsDBNull(rw("WCEMPLOYER")) AndAlso rw("WCEMPLOYER").ToString.Trim <> "" _
                        OrElse Not IsDBNull(rw("WCADJUSTER")) AndAlso rw("WCADJUSTER").ToString.Trim <> "" _
                        OrElse Not IsDBNull(rw("WCDATEINJURY")) AndAlso IsDate(rw("WCDATEINJURY")) _
                        OrElse Not IsDBNull(rw("WCSTATE")) AndAlso rw("WCSTATE").ToString.Trim <> "" Then
                        rwClaims("PIIDPATINS") = Main.DM.GetDataFieldInt("SELECT ID FROM PATINS WHERE UPPER(TRIM(NAME)) = 'OTHER' LIMIT 1")
                        rwClaims("PIASSAME") = False
                    Else
                        If IsDBNull(rw("IDPATINS")) = False Then
                            rwClaims("PIIDPATINS") = CType(rw("IDPATINS"), Integer)
                        Else
                            rwClaims("PIIDPATINS") = 0
                        End If

                        If IsDBNull(rw("ASSAME")) = False Then
                            rwClaims("PIASSAME") = CType(rw("ASSAME"), Boolean)
                        Else
                            rwClaims("PIASSAME") = False
                        End If
                    End If
                Else
                    rwClaims("PIIDPATINS") = 0
                    rwClaims("PIASSAME") = False
                End If
            Else
                rwClaims("PIIDPATINS") = 0
                rwClaims("PIASSAME") = False
            End If
        End If

        ' *** END OF INSURANCE HISTORY INFO
        rwClaims("UNFROM") = Me.TxUnableFrom.Value
        rwClaims("UNTO") = Me.TxUnableTo.Value
        If Me.CmReferring.Value > 0 Then
            rwClaims("LASTSEEN") = Me.TxLastSeen.Value
        Else
            rwClaims("LASTSEEN") = #1/1/1900#
        End If

        rwClaims("LASTSEEN") = Me.TxLastSeen.Value
        rwClaims("ACUTEMAN") = Me.TxAcuteMan.Value

        rwClaims("IDPRIORAUT") = Me.CmPriorAut.Value

        rwClaims("IDBILLTYPE") = 0
        rwClaims("IDADMHR") = 0
        rwClaims("IDADMTYPE") = 0

        rwClaims("IDDIAGNOS1") = IIf(Me.IsUseICD10, Me.CmDiagnosA.Value, Me.CmDiagnos1.Value)
        rwClaims("IDDIAGNOS2") = IIf(Me.IsUseICD10, Me.CmDiagnosB.Value, Me.CmDiagnos2.Value)
        rwClaims("IDDIAGNOS3") = IIf(Me.IsUseICD10, Me.CmDiagnosC.Value, Me.CmDiagnos3.Value)
        rwClaims("IDDIAGNOS4") = IIf(Me.IsUseICD10, Me.CmDiagnosD.Value, Me.CmDiagnos4.Value)
        rwClaims("IDDIAGNOS5") = IIf(Me.IsUseICD10, Me.CmDiagnosE.Value, Me.CmDiagnos5.Value)
        rwClaims("IDDIAGNOS6") = IIf(Me.IsUseICD10, Me.CmDiagnosF.Value, Me.CmDiagnos6.Value)
        rwClaims("IDDIAGNOSG") = Me.CmDiagnosG.Value
        rwClaims("IDDIAGNOSH") = Me.CmDiagnosH.Value
        rwClaims("IDDIAGNOSI") = Me.CmDiagnosI.Value
        rwClaims("IDDIAGNOSJ") = Me.CmDiagnosJ.Value
        rwClaims("IDDIAGNOSK") = Me.CmDiagnosK.Value
        rwClaims("IDDIAGNOSL") = Me.CmDiagnosL.Value

        rwClaims("IDREFPROV") = Me.CmReferring.Value

        rwClaims("IDSVPROV") = Me.CmSupervising.Value
        rwClaims("CONDINDEX") = CmSpinalManipulationInfo.Value
        rwClaims("BOX10D") = Me.Tx10d.Text
        rwClaims("BOX19") = Me.TxBox19.Text
        rwClaims("ISXRAYS") = (DateToEmptyString(TxXRayDate.Value) = "")
        rwClaims("XRAYDATE") = Me.TxXRayDate.Value
        If selectdIPIId > 0 Then
            rw = Main.DM.GetFirstRow("INSURDETAILS where ID = " & selectdIPIId.ToString)
        End If
        rwClaims("IDCLMFREQ") = Me.CmClaimFreqCodes.Value

        ' ISRENASPRO is True only when the selected provider id equals IsRendAsProv.
        If Me.CmProvider.Value = Me.IsRendAsProv Then rwClaims("ISRENASPRO") = True Else rwClaims("ISRENASPRO") = False
        rwClaims("IDORDPROV") = Me.CmOrdProv.Value
        rwClaims("FILEDATE") = Me.TxFileDate.Value

        ' Anesthesia times are stored as HH:mm text, so 14:05 becomes "14:05". The 1/1/1900 value,
        ' which the form uses for an empty time, is stored as the "  :  " placeholder.
        If TxAnesFrom.Value = #1/1/1900# Then rwClaims("ANESFROM") = "  :  " Else rwClaims("ANESFROM") = TxAnesFrom.Value.ToString("HH:mm")
        If TxAnesTo.Value = #1/1/1900# Then rwClaims("ANESTO") = "  :  " Else rwClaims("ANESTO") = TxAnesTo.Value.ToString("HH:mm")

        rwClaims("MININUNITS") = Me.TxMinutesIntoUnits.Value
        rwClaims("MINUTCHARG") = Me.TxMinutesDlr.Value

        rwClaims("CURILLNESSQUALIFIER") = Me.CmCurrentIllnessQualifier.Value
        rwClaims("OTHERDATEQUALIFIER") = Me.CmOtherDateQualifier.Value
        PatDef.IdQualifier = Me.CmCurrentIllnessQualifier.Value

        rwClaims("CLMFREQREF") = Me.TxClaimStatusRef.Text.Trim()
        ' Drops the first character of the displayed total, so the text must be non-empty and the
        ' remainder must convert to Decimal on the next line.
        rwClaims("TOTALCHARG") = TxTotalCharge.Text.Substring(1)

        decCharges = CDec(rwClaims("TOTALCHARG"))
        ' PAID is True only for a positive charge that exactly equals Me.Paid. For example, 120.00
        ' charged and 120.00 paid gives True, while a zero charge always gives False.
        If decCharges > 0 Then
            rwClaims("PAID") = (decCharges = Me.Paid)
        Else
            rwClaims("PAID") = False
        End If

        rwClaims("IDINSURDET") = selectdIPIId
        ' Copay is kept only when an insurance-details row is selected; otherwise it is stored as
        ' 0.
        If CInt(rwClaims("IDINSURDET")) <> 0 Then
            rwClaims("COPAY") = Me.TxCopay.Value
        Else
            rwClaims("COPAY") = 0
        End If
        NormalizeClaimRebillFields(rwClaims)

        ' SaveRowById returns the claim id used by every later step, including the new id for a
        ' new claim, so nothing below may run before this save.
        Me.IdClaim = Main.DM.Claims.SaveRowById(rwClaims, Me.IdClaim)

        ' The automatic copay entry is created after the save so the payment row can reference
        ' IdClaim, and UpdatePaynAdjAfterInsuranceChanged runs whether or not auto-copay is on.
        If Main.SI.IsAutoCopay Then AddCopayToPaynAdj()
        Main.UpdatePaynAdjAfterInsuranceChanged(IdClaim)


        ' The total is formatted with "0#.00", so 5.5 is recorded as "05.50".
        Main.DM.SaveAuditTrailData(DataManager.AuditTrailModule.Claims,
                                   IdPatient,
                                   Me.TxFileDate.Value,
                                   Me.TotalCharge.ToString("0#.00"),
                                   IIf(Me.Mode = Main.C_NEW, "Claim Added", "Claim Edit").ToString)

        ' The prior authorization chosen in the combo takes precedence. The stored
        ' IdPriorAuthorization is used only when the combo value is not positive.
        If Me.CmPriorAut.Value > 0 Then
            Main.DM.SavePriorAuthorization(Me.CmPriorAut.Value, Me.IdPatient)
        ElseIf Me.IdPriorAuthorization > 0 Then
            Main.DM.SavePriorAuthorization(Me.IdPriorAuthorization, Me.IdPatient)
        End If

        Main.GenerateClaimId(Me.IdClaim)
        'Must be run after claims have been saved
        If Me.Mode = Main.C_NEW Then
            ' A new claim updates insurance history only when a primary insurance is selected. An
            ' edit always passes all three insurance ids.
            If Me.CmInsurancePri.Value > 0 Then
                Main.UpdateClaimInsuranceHistory(Me.IdClaim, Me.IdPatient)
            End If
        ElseIf Me.Mode = Main.C_EDIT Then
            Main.UpdateClaimInsuranceHistory(Me.IdClaim, Me.IdPatient, Me.CmInsurancePri.Value, Me.CmInsuranceSec.Value, Me.CmInsuranceTer.Value)
        End If


        '========= update claim record / END =========================================

        similarClaimModifierChanges = GetModifierChangesForSimilarClaims()

        ' Modifier changes are gathered before SaveDataServices writes the lines. They are used
        ' only as a fallback source when GetDetectedSimilarClaimBillingChanges returns nothing.
        SaveDataServices()

        LastDetectedSimilarClaimBillingChanges = GetDetectedSimilarClaimBillingChanges()
        If LastDetectedSimilarClaimBillingChanges.Count = 0 AndAlso similarClaimModifierChanges.Count > 0 Then
            LastDetectedSimilarClaimBillingChanges = ConvertModifierChangesToBillingChanges(similarClaimModifierChanges)
        End If
        similarClaimBillingChanges = GetApplyableBillingChanges(LastDetectedSimilarClaimBillingChanges)
        ' The claim is marked for rebilling only in edit mode and only when applicable changes
        ' exist. The unsaved flag, indicator and snapshot are then reset, so later comparisons
        ' start from the state just saved.
        If Me.Mode = Main.C_EDIT AndAlso similarClaimBillingChanges.Count > 0 Then
            ClaimRebillWorkflow.MarkClaimNeedsRebilled(Me.IdClaim, GetReadyToRebillReasonText(similarClaimBillingChanges))
        End If
        Me.HasUnsavedBillImpactingChanges = False
        Me.UpdateRebillIndicator()
        WriteSimilarClaimBillingChangeDebug(LastDetectedSimilarClaimBillingChanges)
        OriginalClaimBillingSnapshot = CaptureClaimBillingSnapshot()

        Me.IsDataChanged2 = True
        ' PatDef is reloaded from the database, then overwritten only with non-empty form dates
        ' and casualty number, so blank fields do not erase stored patient defaults. CurIllness is
        ' always copied.
        PatDef = Main.DM.GetPatientDefData(Me.IdPatient)
        If DateToEmptyString(Me.TxLastSeen.Value) <> "" Then
            PatDef.LastSeen = Me.TxLastSeen.Value
        End If
        If DateToEmptyString(Me.TxAcuteMan.Value) <> "" Then
            PatDef.AcuteMan = Me.TxAcuteMan.Value
        End If
        PatDef.CurIllness = Me.TxCurIllnes.Value
        Main.US.LsClaimCurIllness = Me.TxCurIllnes.Value
        If DateToEmptyString(Me.TxLocDate.Value) <> "" Then
            PatDef.LocDate = Me.TxLocDate.Value
        End If
        If Me.TxCasualityNumber.Text.Trim <> "" Then
            PatDef.CasualityNumber = Me.TxCasualityNumber.Text.Trim
        End If

        ' Condition and state defaults are only updated when the combo holds something other than
        ' C_ID_EMPTY.
        If Me.CmClaimsCondition.Value <> Main.C_ID_EMPTY Then
            PatDef.IdCondRel = Me.CmClaimsCondition.Value
        End If
        If Me.CmState.Value <> Main.C_ID_EMPTY Then
            PatDef.IdState = Me.CmState.Value
        End If

        Main.DM.SavePatientDefData(PatDef)

        ' Balances are recomputed after the lines are saved: the claim balance first, then the
        ' patient balance, then the claim's payment and adjustment flags.
        Main.DM.UpdateClaimBalances(Me.IdClaim, Me.IdPatient)
        Main.DM.UpdatePatientBalance(Me.IdPatient)
        Main.DM.CalcClaimPaynAdjFlags(Me.IdClaim)

        ' With a positive claim id, the ambulance data is saved when oClaimAmbulance exists and
        ' deleted when it is Nothing; with no id, neither happens.
        If Not Me.oClaimAmbulance Is Nothing AndAlso Me.IdClaim > 0 Then
            Me.oClaimAmbulance.IdClaim = Me.IdClaim
            Me.oClaimAmbulance.IdPatient = Me.IdPatient

            Main.DM.SaveAmbulanceData(Me.oClaimAmbulance)
        ElseIf Me.oClaimAmbulance Is Nothing AndAlso Me.IdClaim > 0 Then
            Main.DM.DeleteClaimAmbulanceData(Me.IdClaim)
        End If

        ' scrubbing
        If IsScurb Then
            ' A clean result sets ISSCRUBBED to 1. Errors are listed and the user is asked whether
            ' to proceed. Yes finishes like a normal save, including queuing the similar-claim
            ' prompt, while No resets the cursor and returns False without queuing. A Nothing
            ' result falls through to the normal ending.
            Dim res As Main.ClaimScrubResult = Main.ClaimScrub(Me.IdClaim)
            If Not res Is Nothing Then
                If res.IsScrubClean Then
                    Main.DM.Execute("UPDATE CLAIMS SET ISSCRUBBED = 1 where ID = " & Me.IdClaim.ToString)
                Else
                    Dim sScrubError As String = "Claim did not pass scrubbing process, error(s) found : " & ControlChars.NewLine & ControlChars.NewLine

                    For i As Integer = 0 To res.Errors.Rows.Count - 1
                        sScrubError = sScrubError & res.Errors.Rows(i)("DESCRIPTION").ToString & ControlChars.NewLine
                    Next
                    sScrubError = sScrubError & ControlChars.NewLine & "proceed anyway?"
                    Dim er As DialogResult = System.Windows.Forms.MessageBox.Show(sScrubError, Main.C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Stop)
                    If er = Windows.Forms.DialogResult.Yes Then
                        QueueSimilarClaimBillingChangePrompt(LastDetectedSimilarClaimBillingChanges)
                        Return True
                    Else
                        Me.Cursor = Cursors.Default
                        Return False
                    End If
                End If
            End If
        End If
        ' scrubbing

        QueueSimilarClaimBillingChangePrompt(LastDetectedSimilarClaimBillingChanges)
        Return True
    End Function

    ''' <summary>
    ''' Adds a copay payment only for a new claim with a patient and a positive copay. The entry is
    ''' dated at the earliest service date and linked to the just-saved IdClaim, and the balance of
    ''' the selected copay record is then updated.
    ''' </summary>
    Private Sub AddCopayToPaynAdj()
        Dim rw As DataRow
        'If INSURANCE and CLAIM ====================================================================================================
        If Me.IdPatient > 0 Then
            If Me.Mode = Main.C_NEW AndAlso Me.TxCopay.Value > 0 Then
                rw = Main.DM.PaynAdj.GetNewRow
                rw("IDPATIENT") = IdPatient
                rw("IDCLAIMS") = IdClaim
                rw("IDCOPAY") = CmCoPay.Value
                rw("AMOUNT") = TxCopay.Value
                rw("PNBDATE") = GetMinServFrom
                rw("PNBTYPE") = Main.CN_COPAY_5
                rw("PNBTYPE2") = Main.CN_PATIENT_3
                rw("IDPMTYPE") = 1 ' Manual
                Main.DM.PaynAdj.SaveRow(rw)
                Main.DM.UpdateCoPayBalance(CmCoPay.Value)
            End If
        End If
    End Sub

End Class
