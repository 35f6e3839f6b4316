' Fills the claim-edit form from a claim row and the patient's defaults, then works out copay,
' paid amount, anesthesia minutes, units, fees and total charge. LoadData drives the flow. It
' reads the claim into rwClaims and points the prior-authorization, copay and four insurance
' lookups at the patient. It then seeds the fields from patient defaults and insurance details in
' new mode, or from the claim's columns otherwise, builds one service-line control per transaction
' row kept in dvTransact, and keeps the window inside the main form. It ends by calling
' CalculateTotalMinutes, UpdateTotalCharge and InitCopay, which read the controls it just filled.
' IsOverlaping reuses dvTransact and the anesthesia time boxes, while the minute, unit and fee
' helpers chain TxTotalMinutes into TxMinutesIntoUnits and TxMinutesDlr, which UpdateTotalCharge
' adds to the service-line charges; New Date(1900, 1, 1) serves throughout as the "no date or
' time" value.
Partial Public Class FrClaimEdit : Inherits bsFormRf

    ''' <summary>
    ''' Step order matters here: later steps such as InitCopay and UpdateTotalCharge read control
    ''' values set earlier, and when no claim row is found the method returns right after building
    ''' the Medicaid list, leaving the rest of the form unloaded.
    ''' </summary>
    Private Sub LoadData()
        If Mode = Main.C_NEW Then
            Me.Text = "Edit New Claims Data"
        Else
            Me.Text = "Edit Claims Data"
        End If

        ' The claim id is appended to the title only in development mode and only for a positive
        ' IdClaim, giving for example "Edit Claims Data -- Claim Id : 42".
        If Main.IsDev Then
            If IdClaim > 0 Then
                Me.Text = Me.Text & " -- Claim Id : " & IdClaim.ToString
            End If
        End If
        ' The prior-authorization and copay lookups are first loaded with the incoming IdPatient;
        ' if that is 0, they are reloaded further down once the patient is read from the claim.
        rwClaims = Main.DM.Claims.GetRowAddById(IdClaim)
        CmPriorAut.IdPatient = IdPatient
        CmPriorAut.ReLoadData()

        CmCoPay.SetIdPatient(IdPatient)
        CmCoPay.ReloadData()

        ' Medicaid_Lab_Params is positional, with seven entries in the same order in both
        ' branches: CHARGES1, CHARGES2, MEDCODE, ORIGREF, the OUTSIDELAB flag, EPDST and
        ' CONDITIONINDICATOR. Anything reading it by index depends on that order and count.
        Medicaid_Lab_Params = New ArrayList
        ' Without a claim row, placeholders of matching types (decimals 0, empty strings, False,
        ' 0) are stored and the method exits, so no controls, transactions or totals are loaded.
        If rwClaims Is Nothing Then
            Medicaid_Lab_Params.Add(0)
            Medicaid_Lab_Params.Add(0)
            Medicaid_Lab_Params.Add("")
            Medicaid_Lab_Params.Add("")
            Medicaid_Lab_Params.Add(False)
            Medicaid_Lab_Params.Add("")
            Medicaid_Lab_Params.Add(0)
            Return
        Else
            Medicaid_Lab_Params.Add(GetDataRowDecimal(rwClaims, "CHARGES1"))
            Medicaid_Lab_Params.Add(GetDataRowDecimal(rwClaims, "CHARGES2"))
            Medicaid_Lab_Params.Add(GetDataRowString(rwClaims, "MEDCODE"))
            Medicaid_Lab_Params.Add(GetDataRowString(rwClaims, "ORIGREF"))
            ' OUTSIDELAB is stored as an integer; any non-zero value becomes True.
            Medicaid_Lab_Params.Add(GetDataRowInt(rwClaims, "OUTSIDELAB") <> 0)
            Medicaid_Lab_Params.Add(GetDataRowString(rwClaims, "EPDST"))
            Medicaid_Lab_Params.Add(GetDataRowInt(rwClaims, "CONDITIONINDICATOR"))
        End If

        ' A form opened with no patient takes IdPatient from the claim's IDPATIENT and reloads the
        ' patient-bound lookups so they match it. PatDef is fetched in both branches because the
        ' defaults below read it.
        If (IdPatient = 0) Then
            IdPatient = GetDataRowInt(rwClaims, "IDPATIENT")
            PatDef = Main.DM.GetPatientDefData(GetDataRowInt(rwClaims, "IDPATIENT"))
            CmPriorAut.IdPatient = IdPatient
            CmPriorAut.ReLoadData()
            CmCoPay.SetIdPatient(IdPatient)
            CmCoPay.ReloadData()
        Else
            PatDef = Main.DM.GetPatientDefData(IdPatient)
        End If
        ' In edit mode the four insurance lookups get edit mode and the claim's DOS as ExpDate; in
        ' other modes they get edit mode off and the 1900-01-01 date before reloading.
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

            ' The claim's prior authorization is kept both in the field and in the lookup; in
            ' other modes the lookup takes the patient's default instead.
            IdPriorAuthorization = GetDataRowInt(rwClaims, "IDPRIORAUT")
            CmPriorAut.Value = GetDataRowInt(rwClaims, "IDPRIORAUT")

        Else
            CmInsurance.IsEditMode = False
            CmInsurance.IdPatient = IdPatient
            CmInsurance.ExpDate = New Date(1900, 1, 1)
            CmInsurance.ReLoadData()

            CmInsurancePri.IsEditMode = False
            CmInsurancePri.IdPatient = IdPatient
            CmInsurancePri.ExpDate = New Date(1900, 1, 1)
            CmInsurancePri.ReLoadData()

            CmInsuranceSec.IsEditMode = False
            CmInsuranceSec.IdPatient = IdPatient
            CmInsuranceSec.ExpDate = New Date(1900, 1, 1)
            CmInsuranceSec.ReLoadData()

            CmInsuranceTer.IsEditMode = False
            CmInsuranceTer.IdPatient = IdPatient
            CmInsuranceTer.ExpDate = New Date(1900, 1, 1)
            CmInsuranceTer.ReLoadData()

            'set value to prior authorized patient default
            CmPriorAut.Value = PatDef.IdPriorAut
        End If

        ' A new claim is seeded from the patient's insurance detail rows by type and from the
        ' PATIENT2 row, whose IDPHYSPROV becomes the rendering provider.
        If Mode = Main.C_NEW Then
            'set insurance and other info to patient default
            Dim InsurDetailsRowPri, InsurDetailsRowSec, InsurDetailsRowTer, InsurDetRowByType As DataRow
            InsurDetailsRowPri = Main.DM.GetInsDetRowByType(IdPatient, Main.PRIMARY)
            InsurDetailsRowSec = Main.DM.GetInsDetRowByType(IdPatient, Main.SECONDARY)
            InsurDetailsRowTer = Main.DM.GetInsDetRowByType(IdPatient, Main.TERTIARY)
            InsurDetRowByType = Main.DM.GetInsDetRowByType(IdPatient, Main.INDEPENDENT)
            rwPatient2 = Main.DM.Patient.GetRowById2(IdPatient)
            CmProvider.Value = CInt(rwPatient2("IDPHYSPROV"))

            If InsurDetailsRowPri Is Nothing Then
                CmInsurancePri.Value = 0
            Else
                CmInsurancePri.Value = CInt(InsurDetailsRowPri("ID"))
            End If
            If InsurDetailsRowSec Is Nothing Then
                CmInsuranceSec.Value = 0
            Else
                CmInsuranceSec.Value = CInt(InsurDetailsRowSec("ID"))
            End If
            If InsurDetailsRowTer Is Nothing Then
                CmInsuranceTer.Value = 0
            Else
                CmInsuranceTer.Value = CInt(InsurDetailsRowTer("ID"))
            End If
            ' An INDEPENDENT insurance detail overrides the other three: they are cleared to 0 and
            ' CmInsurance takes its ID. For example, primary ID 7 plus independent ID 12 ends with
            ' CmInsurancePri = 0 and CmInsurance = 12. Without one, CmInsurance is 0 and is
            ' disabled below.
            If Not (InsurDetRowByType Is Nothing) Then
                CmInsurancePri.Value = 0
                CmInsuranceSec.Value = 0
                CmInsuranceTer.Value = 0
                CmInsurance.Value = CInt(InsurDetRowByType("ID"))
            Else
                CmInsurance.Value = 0
            End If

            CmInsurance.Enabled = Not (InsurDetRowByType Is Nothing)

            'if select insurans before 
            If IdDefaultInsurDetails > 0 Then
                ' A preselected IdDefaultInsurDetails is used only if the query finds it under
                ' this patient. Its type picks the lookup it goes into. A primary, secondary or
                ' tertiary pick sets only its own box, while an independent pick clears the other
                ' three and enables CmInsurance; any other type changes nothing.
                Dim InsurDetailsId As DataRow = Main.DM.GetFirstRow("INSURDETAILS WHERE IDPATIENT = " & IdPatient.ToString & " AND ID = " & IdDefaultInsurDetails.ToString)
                If InsurDetailsId IsNot Nothing Then
                    Dim InsurType As Integer = Main.DM.GetInsuranceType(IdDefaultInsurDetails)
                    If InsurType = Main.PRIMARY Then
                        CmInsurancePri.Value = IdDefaultInsurDetails
                    ElseIf InsurType = Main.SECONDARY Then
                        CmInsuranceSec.Value = IdDefaultInsurDetails
                    ElseIf InsurType = Main.TERTIARY Then
                        CmInsuranceTer.Value = IdDefaultInsurDetails
                    ElseIf InsurType = Main.INDEPENDENT Then
                        CmInsurancePri.Value = 0
                        CmInsuranceSec.Value = 0
                        CmInsuranceTer.Value = 0
                        CmInsurance.Value = IdDefaultInsurDetails
                        CmInsurance.Enabled = True
                    End If
                End If
            End If

            ' The casualty number comes from the chosen insurance detail's WCCLAIMNO only when
            ' that column exists and holds non-blank text; otherwise the patient default is used.
            Dim rwInsDetWC As DataRow = Main.DM.GetFirstRow("INSURDETAILS where IDPATIENT = " & IdPatient.ToString & " and ID = " & CmInsurance.Value.ToString)
            If Not rwInsDetWC Is Nothing AndAlso rwInsDetWC.Table.Columns.Contains("WCCLAIMNO") AndAlso Not IsDBNull(rwInsDetWC("WCCLAIMNO")) AndAlso rwInsDetWC("WCCLAIMNO").ToString.Trim <> "" Then
                TxCasualityNumber.Text = rwInsDetWC("WCCLAIMNO").ToString.Trim
            Else
                TxCasualityNumber.Text = PatDef.CasualityNumber.Trim
            End If

            ' The remaining fields come from PatDef: the file date becomes today, and the first
            ' date and X-ray date get the 1900-01-01 "empty" value.
            CmClaimsCondition.Value = PatDef.IdCondRel
            CmState.Value = PatDef.IdState
            TxLocDate.Value = PatDef.LocDate
            TxFileDate.Value = Date.Today.Date
            TxFirstDate.Value = New Date(1900, 1, 1)
            TxCurIllnes.Value = PatDef.CurIllness
            TxLastSeen.Value = PatDef.LastSeen
            TxAcuteMan.Value = PatDef.AcuteMan
            ChNotBill.Checked = False
            CmReferring.Value = 0
            CmSupervising.Value = 0
            CmSpinalManipulationInfo.Value = 0
            Tx10d.Text = ""
            TxBox19.Text = PatDef.Box19.Trim
            TxXRayDate.Value = New Date(1900, 1, 1)
            CmSupervising.Value = PatDef.IdOtherProvider
            CmCurrentIllnessQualifier.Value = PatDef.IdQualifier
            ' New claims start with the original claim frequency code.
            CmClaimFreqCodes.Value = Main.C_ID_CLAIM_FREQ_ORIGINAL_1
            ' ApplyWCDefaults runs after the patient defaults in this branch, so any value it sets
            ' is not overwritten by them. It receives the insurance chosen above.
            ApplyWCDefaults(CmInsurance.Value, True)
            'load Diagnosis
            If Not PatDef Is Nothing Then
                ' IsUseICD10 chooses between the twelve lettered diagnosis boxes and the six
                ' numbered ones; the set not chosen is left untouched.
                If IsUseICD10 Then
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
            End If
        Else
            'load Diagnosis
            If IsUseICD10 Then
                ' Slots A–F read the same IDDIAGNOS1–6 columns the numbered set uses, while G–L
                ' have their own lettered columns.
                CmDiagnosA.Value = GetDataRowInt(rwClaims, "IDDIAGNOS1")
                CmDiagnosB.Value = GetDataRowInt(rwClaims, "IDDIAGNOS2")
                CmDiagnosC.Value = GetDataRowInt(rwClaims, "IDDIAGNOS3")
                CmDiagnosD.Value = GetDataRowInt(rwClaims, "IDDIAGNOS4")
                CmDiagnosE.Value = GetDataRowInt(rwClaims, "IDDIAGNOS5")
                CmDiagnosF.Value = GetDataRowInt(rwClaims, "IDDIAGNOS6")
                CmDiagnosG.Value = GetDataRowInt(rwClaims, "IDDIAGNOSG")
                CmDiagnosH.Value = GetDataRowInt(rwClaims, "IDDIAGNOSH")
                CmDiagnosI.Value = GetDataRowInt(rwClaims, "IDDIAGNOSI")
                CmDiagnosJ.Value = GetDataRowInt(rwClaims, "IDDIAGNOSJ")
                CmDiagnosK.Value = GetDataRowInt(rwClaims, "IDDIAGNOSK")
                CmDiagnosL.Value = GetDataRowInt(rwClaims, "IDDIAGNOSL")
            Else
                CmDiagnos1.Value = GetDataRowInt(rwClaims, "IDDIAGNOS1")
                CmDiagnos2.Value = GetDataRowInt(rwClaims, "IDDIAGNOS2")
                CmDiagnos3.Value = GetDataRowInt(rwClaims, "IDDIAGNOS3")
                CmDiagnos4.Value = GetDataRowInt(rwClaims, "IDDIAGNOS4")
                CmDiagnos5.Value = GetDataRowInt(rwClaims, "IDDIAGNOS5")
                CmDiagnos6.Value = GetDataRowInt(rwClaims, "IDDIAGNOS6")
            End If

            ' This runs before the claim's provider values are assigned, and it runs again after
            ' LoadPatientData below.
            IncludeClaimInactiveProviderInLookup()
            CmProvider.Value = GetDataRowInt(rwClaims, "IDRENDPROV")
            CmInsurance.Value = GetDataRowInt(rwClaims, "IDINSURDET")
            CmInsurancePri.Value = GetDataRowInt(rwClaims, "IDINSURPRI")
            CmInsuranceSec.Value = GetDataRowInt(rwClaims, "IDINSURSEC")
            CmInsuranceTer.Value = GetDataRowInt(rwClaims, "IDINSURTER")
            CmClaimsCondition.Value = GetDataRowInt(rwClaims, "IDCLACON")
            CmState.Value = GetDataRowInt(rwClaims, "IDSTATE")
            TxLocDate.Value = GetDataRowDate(rwClaims, "LOCDATE")
            TxFileDate.Value = GetDataRowDate(rwClaims, "FILEDATE")
            TxCurIllnes.Value = GetDataRowDate(rwClaims, "CURRILLNES")
            TxLastSeen.Value = GetDataRowDate(rwClaims, "LASTSEEN")
            TxAcuteMan.Value = GetDataRowDate(rwClaims, "ACUTEMAN")
            ChNotBill.Checked = GetDataRowInt(rwClaims, "NOTBILLPAT") <> 0
            CmReferring.Value = GetDataRowInt(rwClaims, "IDREFPROV")
            CmSupervising.Value = GetDataRowInt(rwClaims, "IDSVPROV")
            CmSpinalManipulationInfo.Value = GetDataRowInt(rwClaims, "CONDINDEX")
            FillTxText(Tx10d, rwClaims("BOX10D"))
            FillTxText(TxBox19, rwClaims("BOX19"))
            TxXRayDate.Value = GetDataRowDate(rwClaims, "XRAYDATE")

            ClaimSN = GetDataRowInt(rwClaims, "CLAIMSN")
            ClaimSnTxt = CStr(rwClaims("CLAIMSNTXT"))
            CmClaimFreqCodes.Value = GetDataRowInt(rwClaims, "IDCLMFREQ")
            FillTxText(TxClaimStatusRef, rwClaims("CLMFREQREF"))
            CmCurrentIllnessQualifier.Value = GetDataRowInt(rwClaims, "CURILLNESSQUALIFIER")
            CmOtherDateQualifier.Value = GetDataRowInt(rwClaims, "OTHERDATEQUALIFIER")
            FillTxText(TxCasualityNumber, rwClaims("CASUALITYNUMBER"))
        End If
        ' The visit type is index 1 only when a VISITTYPE column exists, is not null and reads
        ' TELEHEALTH after trimming and upper-casing (" telehealth " qualifies); a missing column,
        ' a null or any other text gives index 0.
        If Not (CmVisitType Is Nothing) Then
            If rwClaims.Table.Columns.Contains("VISITTYPE") AndAlso (Not IsDBNull(rwClaims("VISITTYPE"))) AndAlso (CStr(rwClaims("VISITTYPE")).Trim.ToUpper = "TELEHEALTH") Then
                CmVisitType.SelectedIndex = 1
            Else
                CmVisitType.SelectedIndex = 0
            End If
        End If

        ' Anesthesia times are stored as "HH:mm" text. A blank value, the unfilled "  :  "
        ' pattern, or text that fails to parse falls back to 1900-01-01; a valid "07:30" parses to
        ' 07:30 on the current date.
        Dim ci As System.Globalization.CultureInfo
        ci = System.Globalization.CultureInfo.CurrentCulture
        Try
            If (CStr(rwClaims("ANESFROM")) = "  :  ") Or (CStr(rwClaims("ANESFROM")).Trim = "") Then
                TxAnesFrom.Value = New Date(1900, 1, 1)
            Else
                TxAnesFrom.Value = Date.ParseExact(CStr(rwClaims("ANESFROM")), "HH:mm", ci)
            End If
        Catch ex As Exception
            TxAnesFrom.Value = New Date(1900, 1, 1)
        End Try

        Try
            ' Same handling as the start time, so both boxes use the same "unset" value that
            ' CalculateTotalMinutes and IsOverlaping test for.
            If (CStr(rwClaims("ANESTO")) = "  :  ") Or (CStr(rwClaims("ANESTO")).Trim = "") Then
                TxAnesTo.Value = New Date(1900, 1, 1)
            Else
                TxAnesTo.Value = Date.ParseExact(CStr(rwClaims("ANESTO")), "HH:mm", ci)
            End If
        Catch ex As Exception
            TxAnesTo.Value = New Date(1900, 1, 1)
        End Try
        TxTotalMinutes.Value = GetDataRowDecimal(rwClaims, "TOTMINUTES")
        ' Paid is taken from the payment and adjustment rows summed by CalculatePaid.
        Paid = CalculatePaid(IdClaim)

        'load transactions
        dvTransact = Main.DM.GetData("select transact.* , ISNOTBILL from transact left join proccode on proccode.id = transact.IDPROCCODE where IDCLAIMS = " & IdClaim.ToString & " order by transact.id")

        ' With no transaction rows, one blank service line is added; otherwise the panel is
        ' cleared and one CtlServiceLine per row is added in transact.id order, each wired up by
        ' ConfigureServiceLineHandlers before it is added. dvTransact stays in the field for
        ' IsOverlaping.
        If dvTransact Is Nothing OrElse dvTransact.Count = 0 Then
            'add only if there is no exist services
            AddServiceLine()
        Else
            FlowLayoutPanelServices.Controls.Clear()
            Dim oCtlServiceLine As CtlServiceLine
            Dim rLO As dpServiceLine
            Dim n As Integer
            For n = 0 To dvTransact.Count - 1
                rLO = New dpServiceLine
                rLO = GetOneLine(dvTransact.Item(n))
                oCtlServiceLine = New CtlServiceLine(rLO)
                ConfigureServiceLineHandlers(oCtlServiceLine)
                FlowLayoutPanelServices.Controls.Add(oCtlServiceLine)
            Next
        End If
        'Load Other Date (Illness Qual)
        TxFirstDate.Value = GetDataRowDate(rwClaims, "FIRSTDATE")

        'Load Hospitalization Dates
        TxHospFrom.Value = GetDataRowDate(rwClaims, "HOSPFROM")
        TxHospTo.Value = GetDataRowDate(rwClaims, "HOSPTO")

        ' check is not bill value
        If GetDataRowInt(rwClaims, "ISNOTBILL") <> 0 Then
            ' The label shows when the claim row's ISNOTBILL is non-zero.
            LbIsNotBill.Visible = True
        Else
            LbIsNotBill.Visible = False
        End If

        TxUnableFrom.Value = GetDataRowDate(rwClaims, "UNFROM")
        TxUnableTo.Value = GetDataRowDate(rwClaims, "UNTO")
        TxMinutesIntoUnits.Value = GetDataRowDecimal(rwClaims, "MININUNITS")
        TxMinutesDlr.Value = GetDataRowDecimal(rwClaims, "MINUTCHARG")
        CmOrdProv.Value = GetDataRowInt(rwClaims, "IDORDPROV")


        ' Read-only mode blocks editing of dates, lookups and anesthesia fields and disables Add,
        ' Save and payments, leaving Cancel focused.
        If IsReadOnly Then
            TxCurIllnes.ReadOnly = True
            TxFirstDate.ReadOnly = True
            TxFirstDate.ReadOnly = True
            TxHospFrom.ReadOnly = True
            TxHospFrom.ReadOnly = True
            TxHospTo.ReadOnly = True
            TxHospTo.ReadOnly = True
            TxLocDate.ReadOnly = True
            TxUnableFrom.ReadOnly = True
            TxUnableTo.ReadOnly = True
            BtAdd.Enabled = False
            BtSave.Enabled = False
            BtPaynAdj.Enabled = False
            CmClaimsCondition.Enabled = False
            CmFacility.Enabled = False
            CmState.Enabled = False
            TxLastSeen.ReadOnly = True
            TxAcuteMan.ReadOnly = True
            TxAnesFrom.Enabled = False
            TxAnesTo.Enabled = False
            TxMinutesDlr.Enabled = False
            TxMinutesIntoUnits.Enabled = False

            CmOrdProv.Enabled = False
            BtCancel.Focus()

        End If

        'Check if the Claims Window is to be inside of Main
        If Me.Left < 0 Then
            ' Keeps the form inside the main window's client area, 80 pixels from the right edge
            ' and 8 from the bottom. For example, with a client width of 1000 and a form 600 wide
            ' at Left 500, the right edge of 1100 exceeds 920, so Left becomes 320.
            Me.Left = 0
        ElseIf (Me.Left + Me.Width) > (Main.oFrMain.ClientSize.Width - 80) Then
            Me.Left = Main.oFrMain.ClientSize.Width - Me.Width - 80
        End If
        If Me.Top < 0 Then
            Me.Top = 0
        ElseIf (Me.Top + Me.Height) > (Main.oFrMain.ClientSize.Height - 8) Then
            Me.Top = Main.oFrMain.ClientSize.Height - Me.Height - 8
        End If

        ' After LoadPatientData, edit mode assigns the insurance, provider, referring and
        ' supervising values from the claim again, so the saved values are what the form ends up
        ' showing. This is also where CmFacility gets the claim's IDFACILITY.
        LoadPatientData()
        If Mode = Main.C_EDIT Then
            IncludeClaimInactiveProviderInLookup()
            CmInsurance.Value = GetDataRowInt(rwClaims, "IDINSURDET")
            CmInsurancePri.Value = GetDataRowInt(rwClaims, "IDINSURPRI")
            CmInsuranceSec.Value = GetDataRowInt(rwClaims, "IDINSURSEC")
            CmInsuranceTer.Value = GetDataRowInt(rwClaims, "IDINSURTER")

            CmProvider.Value = GetDataRowInt(rwClaims, "IDRENDPROV")
            CmFacility.Value = GetDataRowInt(rwClaims, "IDFACILITY")
            CmReferring.Value = GetDataRowInt(rwClaims, "IDREFPROV")
            CmSupervising.Value = GetDataRowInt(rwClaims, "IDSVPROV")
        End If

        ' Ambulance data is read only for an existing claim.
        If IdClaim > 0 Then
            oClaimAmbulance = Main.DM.GetClaimAmbulanceData(IdClaim)
        End If

        ' False keeps the stored TOTMINUTES unless it is 0. The total charge is then summed, and
        ' the copay is set last because it depends on the billing insurance chosen above.
        CalculateTotalMinutes(False)
        UpdateTotalCharge()
        InitCopay()
    End Sub

    ''' <summary>
    ''' The copay box is enabled only when the billing insurance detail is primary. New claims read
    ''' COPAYDOL from that detail, with null giving 0 while the box stays enabled; edited claims
    ''' read the claim's own COPAY. For example, a primary detail with COPAYDOL 25 gives 25,
    ''' enabled, while a secondary detail matches no row and gives 0, disabled.
    ''' </summary>
    Private Sub InitCopay()
        Dim selInsurDetailsId As Integer = GetSelectedBillingInsurDetailsId()

        If Mode = Main.C_NEW Then
            If selInsurDetailsId > 0 Then
                Dim dv As DataView = Main.DM.GetData("SELECT COPAYDOL FROM INSURDETAILS WHERE ID = " & selInsurDetailsId.ToString & " AND INSTYPE = '" & "Primary" & "'")
                If (Not dv Is Nothing) AndAlso (dv.Count > 0) Then
                    Dim decCopay As Decimal = 0
                    If dv(0)("COPAYDOL") IsNot DBNull.Value Then
                        decCopay = CDec(dv(0)("COPAYDOL"))
                    End If
                    TxCopay.Value = decCopay
                    TxCopay.Enabled = True
                Else
                    TxCopay.Value = 0
                    TxCopay.Enabled = False
                End If
            Else
                TxCopay.Value = 0
                TxCopay.Enabled = False
            End If
        Else
            If selInsurDetailsId > 0 Then
                Dim insurType As Integer = Main.DM.GetInsuranceType(selInsurDetailsId)
                If insurType = Main.PRIMARY Then
                    TxCopay.Value = CDec(rwClaims("COPAY"))
                    TxCopay.Enabled = True
                Else
                    TxCopay.Value = 0
                    TxCopay.Enabled = False
                End If
            Else
                TxCopay.Value = 0
                TxCopay.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sums AMOUNT over the claim's PAYNADJ rows whose PNBTYPE is 1, 3, 5 or 6; for example, rows
    ''' of 40 and 10.50 give 50.50. A SUM over no matching rows returns a null, which is treated as
    ''' 0, as is an empty result.
    ''' </summary>
    Private Function CalculatePaid(ByVal nClaimsID As Integer) As Decimal
        Dim dTemp As Decimal
        Dim dvTemp As DataView
        ' check the payments and adjustments
        dvTemp = Main.DM.GetData("select sum(AMOUNT) as SUMAMOUNT from PAYNADJ where IDCLAIMS=" & nClaimsID.ToString & " and PNBTYPE in (1,3,5,6)")

        If dvTemp.Table.Rows.Count = 0 Then
            dTemp = 0
        Else
            If TypeOf (dvTemp.Table.Rows(0)("SUMAMOUNT")) Is DBNull Then
                dTemp = 0
            Else
                dTemp = CDec(dvTemp.Table.Rows(0)("SUMAMOUNT"))
            End If
        End If

        Return dTemp

    End Function

    ''' <summary>
    ''' Runs only when both anesthesia times are set. Each service line of this claim is compared
    ''' with the transactions of the same physician provider's other patients, each using its own
    ''' claim's anesthesia times. The first overlap shows a warning and returns True.
    ''' </summary>
    Private Function IsOverlaping() As Boolean
        ' Check if there are any anesthesia minutes overlap for the same date
        Dim dv As DataView

        If TxAnesFrom.Value <> New Date(1900, 1, 1) And TxAnesTo.Value <> New Date(1900, 1, 1) Then
            ' Only patients of IdPhysProv other than this one are included, so the claim's own
            ' lines are never compared with each other.
            dv = Main.DM.GetData("select TRANSACT.ID,TRANSACT.IDCLAIMS,TRANSACT.IDPATIENT,TRANSACT.SERVFROM,TRANSACT.SERVTO,CLAIMS.ANESFROM,CLAIMS.ANESTO from TRANSACT,CLAIMS where TRANSACT.IDCLAIMS in (select ID from CLAIMS where IDPATIENT in (select ID from PATIENT2 where IDPHYSPROV=" & IdPhysProv.ToString & " and ID<>" & IdPatient.ToString & ")) and TRANSACT.IDCLAIMS = CLAIMS.ID")
            Dim drTemp As DataRowView
            ' loop through all of the services in this claim being edited:
            Dim nProc, nProcOthers As Integer
            Dim dtServFromI, dtServToI, dtServFromO, dtServToO As Date
            Dim sANESFROM, sANESTO As String

            For nProc = 0 To dvTransact.Count - 1
                drTemp = dvTransact.Item(nProc)
                ' Each range is the service date plus the form's anesthesia hour and minute; for
                ' example, SERVFROM plus 08:15 gives that day at 08:15.
                dtServFromI = CDate(drTemp("SERVFROM"))
                dtServFromI = dtServFromI.AddHours(TxAnesFrom.Value.Hour)
                dtServFromI = dtServFromI.AddMinutes(TxAnesFrom.Value.Minute)
                dtServToI = CDate(drTemp("SERVTO"))
                dtServToI = dtServToI.AddHours(TxAnesTo.Value.Hour)
                dtServToI = dtServToI.AddMinutes(TxAnesTo.Value.Minute)
                ' now look for overlapping of this service:
                For nProcOthers = 0 To dv.Count - 1
                    drTemp = dv.Item(nProcOthers)
                    ' Padding to five characters keeps Substring(0,2) and Substring(3,2) within
                    ' range, and Val turns blank parts into 0, so "  :  " becomes midnight.
                    ' "09:45" adds 9 hours and 45 minutes.
                    sANESFROM = CStr(drTemp("ANESFROM")).PadRight(5)
                    sANESTO = CStr(drTemp("ANESTO")).PadRight(5)
                    dtServFromO = CDate(drTemp("SERVFROM"))
                    dtServFromO = dtServFromO.AddHours(Val(sANESFROM.Substring(0, 2)))
                    dtServFromO = dtServFromO.AddMinutes(Val(sANESFROM.Substring(3, 2)))

                    dtServToO = CDate(drTemp("SERVTO"))
                    dtServToO = dtServToO.AddHours(Val(sANESTO.Substring(0, 2)))
                    dtServToO = dtServToO.AddMinutes(Val(sANESTO.Substring(3, 2)))

                    ' Two ranges overlap when each starts no later than the other ends, so
                    ' touching ends count. For example, 08:00–09:00 against 08:45–10:00 matches,
                    ' and so does one ending at 08:00 against one starting at 08:00.
                    If ((dtServToI >= dtServFromO) And (dtServFromI <= dtServToO)) Then
                        ' we found an overlapping of a service line item!
                        Dim rwPatientI As DataRow
                        rwPatientI = Main.DM.Patient.GetRowById1(CInt(drTemp("IDPATIENT")))
                        ' The warning names the other patient and shows that patient's range as
                        ' HHmm-HHmm.
                        MessageBox.Show("Warning: Minutes overlap with patient " & Main.DM.Patient.GetFullName(rwPatientI) & " " & dtServFromO.ToString("HHmm") & "-" & dtServToO.ToString("HHmm"), Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        dv.Dispose()
                        dv = Nothing
                        Return True
                    End If
                Next
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' If either time is unset, minutes and units are zeroed. A negative span means the range
    ''' crosses midnight, so one day is added: 23:30 to 00:15 gives −23:15 plus 24 hours, or 45
    ''' minutes. IsRefresh True always overwrites; False fills only a 0 value, preserving loaded
    ''' minutes.
    ''' </summary>
    Private Sub CalculateTotalMinutes(IsRefresh As Boolean)
        If TxAnesFrom.Value = New Date(1900, 1, 1) Or TxAnesTo.Value = New Date(1900, 1, 1) Then
            TxTotalMinutes.Value = 0
            TxMinutesIntoUnits.Value = 0
            Return
        End If

        Dim tsTotalMinutes As TimeSpan = TxAnesTo.Value.Subtract(TxAnesFrom.Value)
        If tsTotalMinutes.Ticks < 0 Then
            tsTotalMinutes = tsTotalMinutes.Add(New TimeSpan(1, 0, 0, 0))
        End If

        If IsRefresh Then
            TxTotalMinutes.Value = CDec(tsTotalMinutes.TotalMinutes)
        Else
            If TxTotalMinutes.Value = 0 Then
                TxTotalMinutes.Value = CDec(tsTotalMinutes.TotalMinutes)
            End If
        End If

    End Sub
    ''' <summary>
    ''' With the form's IsRoundMinutes2Up off, units are minutes / 15 rounded to two decimals (50
    ''' gives 3.33). With it on, the local flag from the data layer chooses between the ceiling of
    ''' minutes / 15 (50 gives 4) and the ceiling of minutes / 10 (50 gives 5).
    ''' </summary>
    Private Sub CalculateMinutesIntoUnits()
        Dim IsRoundMinutes2Up As Boolean = Main.DM.GetRoundMinutes2Up(IdPatient, True)

        If Me.IsRoundMinutes2Up Then
            If Not IsRoundMinutes2Up Then
                TxMinutesIntoUnits.Value = CDec(Convert.ToSingle(Math.Ceiling(TxTotalMinutes.Value / 15)))

            Else
                TxMinutesIntoUnits.Value = CDec(Convert.ToSingle(Math.Ceiling(TxTotalMinutes.Value / 10)))

            End If
        Else
            TxMinutesIntoUnits.Value = CDec(Convert.ToSingle(Math.Round(TxTotalMinutes.Value / 15, 2)))
        End If

    End Sub

    ''' <summary>
    ''' Anesthesia dollars are the rate times the units; a rate of 20 and 4 units give 80.
    ''' </summary>
    Private Sub CalculateMinDollars()
        TxMinutesDlr.Value = nFeeRate * TxMinutesIntoUnits.Value
    End Sub
    ''' <summary>
    ''' The rate starts at 0 and stays 0 when there is no billing insurance detail or its IDINSUR is
    ''' not positive; otherwise the lookup for that insurance is attempted.
    ''' </summary>
    Private Sub LoadAnesthesiaFeeRate()
        nFeeRate = 0
        Dim selInsurDetId As Integer = GetSelectedBillingInsurDetailsId()
        Dim nInsurId As Integer
        nInsurId = 0
        If selInsurDetId > 0 Then
            nInsurId = Main.DM.InsurDetails.GetFieldIntegerById(selInsurDetId, "IDINSUR")
        End If
        If nInsurId > 0 Then
            AnesthesiaConversionFactors.TryGetRateByInsurance(nInsurId, nFeeRate)
        End If

    End Sub
    ''' <summary>
    ''' The total is the anesthesia dollars plus TxUnitsDollar of each service line not marked
    ''' deleted; other controls in the panel are skipped. For example, 80, 100 and 45.25 with a
    ''' deleted 30 give 225.25, shown as "$225.25" with the current culture's separators.
    ''' </summary>
    Private Sub UpdateTotalCharge()
        TotalCharge = TxMinutesDlr.Value
        For Each ctl As System.Windows.Forms.Control In FlowLayoutPanelServices.Controls
            Dim slToCheck As CtlServiceLine = TryCast(ctl, CtlServiceLine)
            If slToCheck IsNot Nothing AndAlso Not slToCheck.IsDeleted Then
                TotalCharge += slToCheck.TxUnitsDollar.Value
            End If
        Next
        TxTotalCharge.Text = "$" + TotalCharge.ToString("###,##0.00").Trim
    End Sub

End Class
