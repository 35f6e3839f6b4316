' Fills the sections of one claim from its database rows as X12-style segments such as CLM, DTP,
' REF, NM1, SBR, AMT and HI, plus one ServiceData per service line. Load first settles the payer
' rows, letting an independent coverage row replace the primary pair. It then finds the referring,
' rendering and supervising providers and the facility. One TRANSACT query is reused for the lab
' check, the place-of-service code and the line loop. The line loop runs last, after the shared
' Section_LX counter is reset, and takes its diagnosis pointers from the claim's diagnosis list.
Partial Public Class EB5010
    Partial Public Class ClaimData
        ''' <summary>
        ''' Loads the claim-level sections of this ClaimData from the rows passed in. typeIndex
        ''' (PRIMARY, SECONDARY, TERTIARY or INDEPENDENT) decides which payer is described as the
        ''' other payer, and which amount and date sections appear. rwPriDet, rwSecDet and rwTerDet
        ''' may be Nothing when that coverage is absent, and rwPriDet can be replaced inside. Most
        ''' sections are assigned only when their condition holds, so a section that is skipped
        ''' keeps whatever value it held before the call. IsOnly1Pt is only forwarded to each
        ''' ServiceData.Load.
        ''' </summary>
        Public Sub Load(rwClaim As DataRow, rwPatient1 As DataRow, rwPatient2 As DataRow, typeIndex As Integer, rwBilledInsur As DataRow, rwBilledInsurDet As DataRow, rwPriDet As DataRow, rwSecDet As DataRow, rwTerDet As DataRow, IsOnly1Pt As Boolean)
            Dim rwIndServProviderLink As DataRow
            Dim rwPriInsur As DataRow = Nothing
            Dim rwSecInsur As DataRow = Nothing
            Dim rwTerInsurer As DataRow

            Dim idServiceLocation As Integer
            Dim idSupervProv As Integer
            Dim idRenderProv As Integer
            Dim idReferProv As Integer
            Dim rwFacility As DataRow
            Dim rwPhys2 As DataRow
            Dim rwPhys3 As DataRow
            Dim rwPhys4 As DataRow
            Dim rwClaimDxRelated As DataRow
            Dim idInsur As Integer
            Dim dtService As DataView
            Dim rwTransact As DataRow
            Dim rwFacil As DataRow
            Dim bPresenceOfLAB As Boolean = False
            Dim PrimeInsuredByRelation As String
            Dim PrimePayerByRelation As String
            Dim rwIndepInsur As DataRow = Nothing
            Dim sIndepInsuranceRows As DataRowCollection
            Dim sServiceLocationCode As String = Nothing

            ' idInsur is the claim row's ID. Every PAYNADJ, TRANSACT, CLAIMSAMBULANCE and CMN
            ' lookup below filters on it.
            idInsur = CInt(rwClaim("ID"))

            ' idServiceLocation is the patient row's ID and is used only for the patient-defaults
            ' lookup.
            idServiceLocation = CInt(rwPatient1("ID"))
            idSupervProv = CInt(rwClaim("IDSVPROV"))
            idRenderProv = CInt(rwClaim("IDRENDPROV"))
            idReferProv = CInt(rwClaim("IDREFPROV"))
            bPresenceOfLAB = False

            'indep insurance begin
            If CInt(rwClaim("IDINSURDET")) <> CInt(rwClaim("IDINSURPRI")) Then
                rwIndepInsur = DM.GetClaimInsRowByType(rwClaim, INDEPENDENT)
            End If
            'indep insurance end

            If rwPriDet IsNot Nothing Then
                rwPriInsur = DM.Insur.GetRowById(CInt(rwPriDet("IDINSUR")))
            End If
            If rwSecDet IsNot Nothing Then
                rwSecInsur = DM.Insur.GetRowById(CInt(rwSecDet("IDINSUR")))
            End If
            If rwTerDet IsNot Nothing Then
                rwTerInsurer = DM.Insur.GetRowById(CInt(rwTerDet("IDINSUR")))
            End If

            'indep insurance begin
            If rwIndepInsur IsNot Nothing Then
                Dim rwIndepInsurData As DataRow = DM.Insur.GetRowById(CInt(rwIndepInsur("IDINSUR")))
                rwPriDet = rwIndepInsur
                rwPriInsur = rwIndepInsurData
            End If
            'indep insurance end


            'bm1 06 004 b
            If rwBilledInsur IsNot Nothing Then
                If Not TypeOf rwBilledInsur("PRNTTAXID") Is System.DBNull Then
                    IsPrintTaxID = rwBilledInsur("PRNTTAXID")
                End If
                If Not TypeOf rwBilledInsur("REFIDBOX23") Is System.DBNull Then
                    IsPrintRefID = rwBilledInsur("REFIDBOX23")
                End If
            End If

            Dim rwPatDef As arPatDefaults.drPatDefault = DM.GetPatientDefData(idServiceLocation)
            ' The three provider roles are looked up with GetRowById2: rwPhys2 is the referring
            ' provider, rwPhys3 the rendering provider and rwPhys4 the supervising provider. The
            ' referring and supervising sections further down appear only when their rows are
            ' found.
            rwPhys2 = DM.Phys.GetRowById2(idReferProv)
            rwPhys3 = DM.Phys.GetRowById2(idRenderProv)
            rwPhys4 = DM.Phys.GetRowById2(idSupervProv)

            ' A missing rendering-provider row is reported as invalid patient data. The message
            ' carries the patient's full name and the call stack.
            If rwPhys3 Is Nothing Then
                ShowError("Invalid data in table: PATIENT2" + vbCr + "Patient: " & DM.Patient.GetFullName(rwPatient1) & " have invalid IDs: " & vbCr + vbCr + "Please check patient data!" + vbCr + vbCr + GetStack(), "System Error 004")
            End If
            rwFacility = DM.Facility.GetRowById2(CInt(rwClaim("IDFACILITY")))

            ' Makes sure TRANSACT has an IDRENDPROV column, so that the Transact.* rows read next
            ' include it. If SHOW COLUMNS finds no such column, it is added as INT NOT NULL
            ' DEFAULT 0. Any failure is only logged through tr, and loading goes on.
            Try
                If DM.GetData("SHOW COLUMNS FROM TRANSACT LIKE 'IDRENDPROV'", True).Count = 0 Then
                    DM.Execute("ALTER TABLE TRANSACT ADD IDRENDPROV INT NOT NULL DEFAULT 0")
                End If
            Catch Ex As Exception
                tr("Unable to ensure TRANSACT.IDRENDPROV: " & Ex.Message)
            End Try
            ' A single query fetches the claim's service lines in TRANSACT.ID order, together with
            ' each line's procedure ISPRN1500, name and type. The LEFT JOIN keeps lines whose
            ' procedure is missing, with those columns left DBNull. The lab check, the
            ' place-of-service scan and the line loop all read this same view, so its order fixes
            ' the line order.
            dtService = DM.GetData("select Transact.*, PROCCODE.ISPRN1500, PROCCODE.NAME as PROCCODENAME, PROCCODE.TYPE AS PROCTYPE from TRANSACT LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where TRANSACT.IDCLAIMS=" & idInsur.ToString + " order by Transact.ID")
            ' ToTable(True, "PROCTYPE") gives the distinct procedure types. Any type that trims
            ' and upper-cases to LAB sets bPresenceOfLAB, which later gates the CLIA REF X4
            ' segment. A DBNull type becomes an empty string and never matches.
            For Each rw As DataRow In dtService.ToTable(True, "PROCTYPE").Rows
                If rw("PROCTYPE").ToString.Trim.ToUpper = "LAB" Then bPresenceOfLAB = True
            Next

            ' Claim_CLM is rebuilt on every call, with TOTALCHARG as its amount. MINUTCHARG is
            ' stored here and is also added later to the first service line's charge.
            Claim_CLM = New Section_CLM(MyParent, "oClaim_CLM")
            Claim_CLM.dAmount = CDec(rwClaim("TOTALCHARG"))
            If rwBilledInsur IsNot Nothing Then
                Claim_CLM.bIsRemoveSlash = rwBilledInsur("ISREMSLASH")
            End If
            Claim_CLM.dMinutCharg = CDec(rwClaim("MINUTCHARG"))
            Claim_CLM.nMinInUnits = CDec(rwClaim("MININUNITS"))
            Claim_CLM.IsPrintStateWhenConditionIsEmployment = CBool(rwBilledInsur("INCLUDESTATEEMPLOY"))
            ' The EPDST CRC section is built only when EPDST has text and CONDITIONINDICATOR is
            ' positive. An indicator that matches none of the four constants still creates the
            ' section, but with an empty condition code.
            If CStr(rwClaim("EPDST")).Trim.Length > 0 AndAlso CInt(rwClaim("CONDITIONINDICATOR")) > 0 Then
                oEPDST_CRC = New Section_CRC(MyParent, "oEPDST_CRC")
                oEPDST_CRC.IsEPDSTSegment = True
                oEPDST_CRC.EPDST = CStr(rwClaim("EPDST"))
                Select Case CInt(rwClaim("CONDITIONINDICATOR"))
                    Case CN_CONDITION_INDICATOR_AV_1
                        oEPDST_CRC.ConditionIndicator = "AV"
                    Case CN_CONDITION_INDICATOR_NU_2
                        oEPDST_CRC.ConditionIndicator = "NU"
                    Case CN_CONDITION_INDICATOR_S2_3
                        oEPDST_CRC.ConditionIndicator = "S2"
                    Case CN_CONDITION_INDICATOR_ST_4
                        oEPDST_CRC.ConditionIndicator = "ST"
                    Case Else
                        oEPDST_CRC.ConditionIndicator = ""
                End Select
            End If
            ' Picks one place-of-service code for the claim by scanning the service lines. Each
            ' line's code overwrites cPlaceOfServiceCode, falling back to the facility's code when
            ' the line's code is blank and a facility row exists. The scan stops at the first code
            ' 11. Example: lines coded 22, 11, 21 give 11, while lines coded 22, 21 give 21, the
            ' last one. With no service lines, cPlaceOfServiceCode is not assigned here.
            For Each rw As DataRow In dtService.Table.Rows
                sServiceLocationCode = DM.ServPl.GetCodeById(CInt(rw("IDSERVPL"))).Trim
                If rwFacility IsNot Nothing AndAlso sServiceLocationCode.Trim.Length = 0 Then
                    sServiceLocationCode = DM.ServPl.GetCodeById(CInt(rwFacility("IDSERVPL"))).Trim
                End If
                Claim_CLM.cPlaceOfServiceCode = sServiceLocationCode
                If sServiceLocationCode = "11" Then Exit For
            Next
            sServiceLocationCode = Nothing

            Claim_CLM.cPAN = CStr(rwPatient1("PAN")).Trim
            Claim_CLM.bSignatureOnFile = rwPatient2("ISSIGN")
            ' Acceptance of assignment is True only for the exact trimmed value Y. A lowercase y
            ' or any other value gives False.
            If CStr(rwBilledInsur("ASSIGNMENT")).Trim = "Y" Then
                Claim_CLM.bAccepted = True
            Else
                Claim_CLM.bAccepted = False
            End If
            Claim_CLM.nConditionReleated = CInt(rwClaim("IDCLACON"))

            'bm1 06 004 b begin
            If CInt(rwBilledInsur("PB33")) = DM.InsTypePB33.IdMedicaid Then
                Dim DOS As Date = CDate(rwClaim("DOS"))
                Dim D As Date = Today
                Dim ts As TimeSpan = D.Subtract(DOS)
                If ts.Days >= 90 Then
                    Claim_CLM.nDelayCode = 11
                End If
            End If
            'bm1 06 004 b end

            'bm2 r12 015 begin
            If rwBilledInsur IsNot Nothing AndAlso CInt(rwBilledInsur("IDINSTYPE")) = DM.InsTypePB33.IdWorkersComp AndAlso Claim_CLM.nConditionReleated = DM.Clacon.oEmployment.ID AndAlso rwBilledInsurDet IsNot Nothing AndAlso Not IsDBNull(rwBilledInsurDet("WCSTATE")) AndAlso rwBilledInsurDet("WCSTATE").ToString.Trim.Length > 0 Then
                Claim_CLM.IsPrintStateWhenConditionIsEmployment = True
                Claim_CLM.cState = rwBilledInsurDet("WCSTATE").ToString.Trim
            ElseIf rwInt(rwClaim, "IDSTATE") > 0 Then
                Claim_CLM.cState = rwStr(DM.States.GetRowById2(CInt(rwClaim("IDSTATE"))), "CODE").Trim
            Else
                Claim_CLM.cState = "" 'patch for A00035-A00038 local customer
            End If
            Claim_CLM.nClaimNumber = 0	' Reserved for future use for now
            Claim_CLM.IsClaimId = rwBilledInsur("ISUSECHAR") 'obsolete - for old claim schems - need remove in the future
            Claim_CLM.cStartChar = rwBilledInsur("STARTCHAR").ToString.Trim 'obsolete - for old claim schems - need remove in the future
            ' sClaimId takes the claim's text serial number. The numeric CLAIMSN goes to the 6R
            ' REF further down.
            Claim_CLM.sClaimId = rwClaim("CLAIMSNTXT").ToString.Trim
            Claim_CLM.rwBilledInsur = rwBilledInsur 'vallac12
            Claim_CLM.nClaimFreqCode = CInt(rwClaim("IDCLMFREQ"))
            ' 1/1/1900 and 12/30/1899 are the stored values for no date and produce no DTP. HOSPFROM,
            ' HOSPTO and XRAYDATE are converted without a DBNull test, so those columns must always
            ' hold a date.
            If DateToEmptyString(CDate(rwClaim("HOSPFROM"))) <> "" Then
                oDateHospFrom_DTP = New Section_DTP(MyParent, "oDateHospFrom_DTP")
                oDateHospFrom_DTP.nType = DTP_Type.Admission
                oDateHospFrom_DTP.dDate = CDate(rwClaim("HOSPFROM"))
            End If
            If DateToEmptyString(CDate(rwClaim("HOSPTO"))) <> "" Then
                oDateHospTo_DTP = New Section_DTP(MyParent, "oDateHospTo_DTP")
                oDateHospTo_DTP.nType = DTP_Type.Discharge
                oDateHospTo_DTP.dDate = CDate(rwClaim("HOSPTO"))
            End If
            ' LOCDATE, ACUTEMAN, LASTSEEN and CURRILLNES may be DBNull. DBNull, 1/1/1900 and
            ' 12/30/1899 mean no date.
            If Not TypeOf rwClaim("LOCDATE") Is System.DBNull Then
                If DateToEmptyString(CDate(rwClaim("LOCDATE"))) <> "" Then
                    oDateAccident_DTP = New Section_DTP(MyParent, "oDateAccident_DTP")
                    oDateAccident_DTP.nType = DTP_Type.LocDate
                    oDateAccident_DTP.dDate = CDate(rwClaim("LOCDATE"))
                End If
            End If

            'bm3 12.009 c begin
            If DM.ClaimsCMN.GetRowByIdClaim(idInsur) IsNot Nothing AndAlso CDec(rwPatient2("HEIGHT")) > 0 Then
                oHeight_MEA = New Section_MEA(MyParent, "oHeight_MEA")
                oHeight_MEA.Height = CDec(rwPatient2("HEIGHT"))
            End If
            'bm3 12.009 c end

            If Not TypeOf rwClaim("ACUTEMAN") Is System.DBNull Then
                If DateToEmptyString(CDate(rwClaim("ACUTEMAN"))) <> "" Then
                    oDateAcuteMan_DTP = New Section_DTP(MyParent, "oDateAcuteMan_DTP")
                    oDateAcuteMan_DTP.nType = DTP_Type.DateAcuteMan
                    oDateAcuteMan_DTP.dDate = CDate(rwClaim("ACUTEMAN"))
                End If
            End If
            If Not TypeOf rwClaim("LASTSEEN") Is System.DBNull Then
                If DateToEmptyString(CDate(rwClaim("LASTSEEN"))) <> "" Then
                    oDateLastSeen_DTP = New Section_DTP(MyParent, "oDateLastSeen_DTP")
                    oDateLastSeen_DTP.nType = DTP_Type.DateLastSeen
                    oDateLastSeen_DTP.dDate = CDate(rwClaim("LASTSEEN"))
                End If
            End If
            If Not TypeOf rwClaim("CURRILLNES") Is System.DBNull Then
                If DateToEmptyString(CDate(rwClaim("CURRILLNES"))) <> "" Then
                    oDateCurIllness_DTP = New Section_DTP(MyParent, "oDateCurIllness_DTP")
                    oDateCurIllness_DTP.nType = DTP_Type.DateCurIllness
                    oDateCurIllness_DTP.dDate = CDate(rwClaim("CURRILLNES"))
                End If
            End If
            If DateToEmptyString(CDate(rwClaim("XRAYDATE"))) <> "" Then
                oXRayDate_DTP = New Section_DTP(MyParent, "oXRayDate_DTP")
                oXRayDate_DTP.nType = DTP_Type.XRayDate
                oXRayDate_DTP.dDate = CDate(rwClaim("XRAYDATE"))
            End If
            ' A positive CONDINDEX creates the spinal-manipulation CR2 and maps each of the seven
            ' C_ID_Spinal_Manipulation constants to its letter. A positive value that matches none
            ' of them leaves NatureOfCondition unset, but the X-ray flag is still recorded.
            If CInt(rwClaim("CONDINDEX")) > 0 Then
                oSpinalManipulationService_CR2 = New Section_CR2(MyParent, "oSpinalManipulationService_CR2")
                Select Case CInt(rwClaim("CONDINDEX"))
                    Case C_ID_Spinal_Manipulation_A_1
                        oSpinalManipulationService_CR2.NatureOfCondition = "A"
                    Case C_ID_Spinal_Manipulation_C_2
                        oSpinalManipulationService_CR2.NatureOfCondition = "C"
                    Case C_ID_Spinal_Manipulation_D_3
                        oSpinalManipulationService_CR2.NatureOfCondition = "D"
                    Case C_ID_Spinal_Manipulation_E_4
                        oSpinalManipulationService_CR2.NatureOfCondition = "E"
                    Case C_ID_Spinal_Manipulation_F_5
                        oSpinalManipulationService_CR2.NatureOfCondition = "F"
                    Case C_ID_Spinal_Manipulation_G_6
                        oSpinalManipulationService_CR2.NatureOfCondition = "G"
                    Case C_ID_Spinal_Manipulation_M_7
                        oSpinalManipulationService_CR2.NatureOfCondition = "M"
                End Select
                oSpinalManipulationService_CR2.IsXRay = CBool(rwClaim("ISXRAYS"))
            End If
            ' For a SECONDARY claim the primary-paid DTP is always created. Its type and date are
            ' filled only when the latest pnbdate among PAYNADJ rows with PNBTYPE=1 and PNBTYPE2=1
            ' is not DBNull. With no such rows, MAX yields DBNull and the section keeps its
            ' defaults.
            If typeIndex = SECONDARY Then
                oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")
                Dim dt As DataView = DM.GetData("select max(pnbdate) as PAYDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & idInsur.ToString)
                If dt.Table.Rows.Count = 1 AndAlso Not TypeOf dt.Table.Rows(0)("PAYDATE") Is System.DBNull Then
                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                    oDatePrimaryPaid_DTP.dDate = CDate(dt.Table.Rows(0)("PAYDATE"))
                End If
            End If
            ' The prior authorization REF G1 appears only when the code looked up for IDPRIORAUT
            ' is not blank after trimming.
            Dim PriorAutCode As String = DM.PriorAut.GetCodeById(CInt(rwClaim("IDPRIORAUT")))
            If PriorAutCode.Trim.Length > 0 Then
                oPriorAut_REF = New Section_REF(MyParent, "oPriorAut_REF")
                oPriorAut_REF.nType = REF_Type.PriorAuthorization_G1
                oPriorAut_REF.cCode = PriorAutCode.Trim
            End If
            ' The original reference REF F8 is emitted only for the replacement or void frequency
            ' codes, and only when the claim also carries a non-blank CLMFREQREF.
            If (CInt(rwClaim("IDCLMFREQ")) = C_ID_CLAIM_FREQ_REPLACEMENT_7 Or CInt(rwClaim("IDCLMFREQ")) = C_ID_CLAIM_FREQ_VOID_8) AndAlso rwClaim("CLMFREQREF").ToString.Trim <> "" Then
                oOriginalRefNumber_REF = New Section_REF(MyParent, "oOriginalRefNumber_REF")
                oOriginalRefNumber_REF.nType = REF_Type.Replacement_F8
                oOriginalRefNumber_REF.cCode = rwClaim("CLMFREQREF").ToString.Trim
            End If
            'rwphys2 is refer prov
            If rwPhys3("CLIAID").ToString.Trim <> "" And bPresenceOfLAB Then
                CliaId = New Section(MyParent, "oCliaId")
                CliaId.Value.Add("REF*X4*" + rwPhys3("CLIAID").ToString.Trim & "~")
            End If

            '0402 b begin
            Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
            ' nMinUsed is the anesthesia duration in minutes and is passed to every service line.
            ' It stays 0 when ANESFROM is blank or when either time fails to parse.
            Dim nMinUsed As Integer = 0

            'cs 07 004 g begin
            If Not CStr(rwClaim("ANESFROM")).Trim = "" Then


                Dim AnesFrom As Date, AnesTo As Date
                Dim ts1206 As TimeSpan
                Try
                    ' A time that does not match the exact HH:mm pattern falls back to a sentinel
                    ' date, which the check below treats as missing.
                    AnesFrom = Date.ParseExact(CStr(rwClaim("ANESFROM")), "HH:mm", ci)
                Catch ex As Exception
                    AnesFrom = #1/1/1900#
                End Try
                Try
                    AnesTo = Date.ParseExact(CStr(rwClaim("ANESTO")), "HH:mm", ci)
                Catch ex As Exception
                    AnesTo = #1/1/1900#
                End Try

                ' Both times must parse. A negative difference wraps past midnight by adding one
                ' day. Example: 23:30 to 01:15 gives -22:15, plus 24 hours is 1:45, so nMinUsed =
                ' 105.
                If Not (AnesFrom = #1/1/1900# Or AnesTo = #1/1/1900#) Then
                    ts1206 = AnesTo.Subtract(AnesFrom)
                    If ts1206.Ticks < 0 Then
                        ts1206 = ts1206.Add(New TimeSpan(1, 0, 0, 0))
                    End If
                    nMinUsed = Convert.ToInt32(ts1206.TotalMinutes)
                End If
            End If
            'cs 07 004 g end

            If Not rwClaim("BOX19").ToString.Trim = "" Then
                ' BOX19 text, trimmed, is written as a literal NTE*ADD note segment.
                oPatDefBox19_NTE = New Section(MyParent, "oPatDefBox19_NTE")
                oPatDefBox19_NTE.Value.Add("NTE*ADD*" + rwClaim("BOX19").ToString.Trim + "~")
            End If

            'm4
            Dim rwClaimAmb As DataRow = DM.GetDataRow("SELECT * FROM CLAIMSAMBULANCE WHERE IDCLAIMS = " & idInsur.ToString)
            If rwClaimAmb IsNot Nothing Then
                oAmbulanceCertification_CR1 = New Section_CR1(MyParent, "oAmbulanceCertification_CR1")
                oAmbulanceCertification_CR1.Weight = CDec(rwClaimAmb("WEIGHT"))
                ' The stored transport, reason, nature-of-condition and ambulance-condition ids
                ' are 1-based positions in their code lists, so each code is read at index id - 1,
                ' and 0 means none. Example: IDTRNSCODE = 3 reads element 2 of arTrnsCodes.
                If CInt(rwClaimAmb("IDTRNSCODE")) > 0 Then
                    oAmbulanceCertification_CR1.TransportCode = (New arTrnsCodes)(CInt(rwClaimAmb("IDTRNSCODE")) - 1).Code
                End If
                If CInt(rwClaimAmb("IDTRNSRSN")) > 0 Then
                    oAmbulanceCertification_CR1.TransportCodeReason = (New arTrnsReCodes)(CInt(rwClaimAmb("IDTRNSRSN")) - 1).Code
                End If
                oAmbulanceCertification_CR1.Miles = CDec(rwClaimAmb("MILES"))
                oAmbulanceCertification_CR1.RoundTripDesc = rwClaimAmb("ROUNDDESC").ToString.Trim
                oAmbulanceCertification_CR1.StretcherDesc = rwClaimAmb("STRETDESC").ToString.Trim
                oAmbulanceCertification_CR1.IsCompany = CBool(rwPhys3("ISCOMPANY"))

                ' This CR2 is created for every ambulance row, unlike the CONDINDEX one above. It
                ' gets a nature of condition only when IDNATCOND is positive.
                oChiropracticCertification_CR2 = New Section_CR2(MyParent, "oChiropracticCertification_CR2")
                If CInt(rwClaimAmb("IDNATCOND")) > 0 Then
                    oChiropracticCertification_CR2.NatureOfCondition = (New arNatCondCodes)(CInt(rwClaimAmb("IDNATCOND")) - 1).Code
                End If
                oChiropracticCertification_CR2.PatientCondition = rwClaimAmb("PATCOND").ToString.Trim
                oChiropracticCertification_CR2.IsXRay = CBool(rwClaimAmb("ISXRAY"))

                ' Up to five ambulance condition codes fill Cond1Code through Cond5Code. Each slot
                ' keeps its default when its id is 0 or less.
                oConditionsIndicator_CRC = New Section_CRC(MyParent, "oConditionsIndicator_CRC")
                If CInt(rwClaimAmb("IDAMBCOND1")) > 0 Then
                    oConditionsIndicator_CRC.Cond1Code = (New arAmbCondCodes)(CInt(rwClaimAmb("IDAMBCOND1")) - 1).Code.ToString
                End If
                If CInt(rwClaimAmb("IDAMBCOND2")) > 0 Then
                    oConditionsIndicator_CRC.Cond2Code = (New arAmbCondCodes)(CInt(rwClaimAmb("IDAMBCOND2")) - 1).Code.ToString
                End If
                If CInt(rwClaimAmb("IDAMBCOND3")) > 0 Then
                    oConditionsIndicator_CRC.Cond3Code = (New arAmbCondCodes)(CInt(rwClaimAmb("IDAMBCOND3")) - 1).Code.ToString
                End If
                If CInt(rwClaimAmb("IDAMBCOND4")) > 0 Then
                    oConditionsIndicator_CRC.Cond4Code = (New arAmbCondCodes)(CInt(rwClaimAmb("IDAMBCOND4")) - 1).Code.ToString
                End If
                If CInt(rwClaimAmb("IDAMBCOND5")) > 0 Then
                    oConditionsIndicator_CRC.Cond5Code = (New arAmbCondCodes)(CInt(rwClaimAmb("IDAMBCOND5")) - 1).Code.ToString
                End If
                oConditionsIndicator_CRC.IsCompany = CBool(rwPhys3("ISCOMPANY"))

                Dim IsPatientPickup As Boolean = False
                Dim IsPatientDropOff As Boolean = False
                Dim rwAddrPickup As DataRow, rwAddrDropOff As DataRow
                ' ISUSEPAT1 and ISUSEPAT2 choose, separately for pickup and drop-off, between the
                ' patient's own address and a saved ambulance transport address.
                IsPatientPickup = CType(rwClaimAmb("ISUSEPAT1"), Boolean)
                IsPatientDropOff = CType(rwClaimAmb("ISUSEPAT2"), Boolean)

                ' A patient pickup uses PATIENT2's address, with the zip from ZIPCODE. A saved
                ' pickup address reads ZIP instead. If IDAMBPICK finds no row, no pickup sections
                ' are created.
                If IsPatientPickup Then
                    oAmbPickupData_NM1 = New Section_NM1(MyParent, "oAmbPickupData_NM1")
                    oAmbPickupData_NM1.nType = EntityIdentifierCode.PW
                    oAmbPickupAddress_N3 = New Section_N3(MyParent, "oAmbPickupAddress_N3")
                    oAmbPickupAddress_N3.cAddress1 = rwPatient2("ADDRESS1").ToString.Trim
                    oAmbPickupAddress_N3.cAddress2 = rwPatient2("ADDRESS2").ToString.Trim
                    oAmbPickupAddress_N4 = New Section_N4(MyParent, "oAmbPickupAddress_N4")
                    oAmbPickupAddress_N4.cCity = CStr(rwPatient2("CITY")).Trim
                    oAmbPickupAddress_N4.cState = DM.States.GetCodeById(CInt(rwPatient2("IDSTATE")))
                    oAmbPickupAddress_N4.cZipCode = CStr(rwPatient2("ZIPCODE")).Trim
                    oAmbPickupAddress_N4.cZipExt = CStr(rwPatient2("ZIPEXT")).Trim
                Else
                    rwAddrPickup = DM.AmbTransAddr.GetRowById(CInt(rwClaimAmb("IDAMBPICK")))
                    If rwAddrPickup IsNot Nothing Then
                        oAmbPickupData_NM1 = New Section_NM1(MyParent, "oAmbPickupData_NM1")
                        oAmbPickupData_NM1.nType = EntityIdentifierCode.PW
                        oAmbPickupAddress_N3 = New Section_N3(MyParent, "oAmbPickupAddress_N3")
                        oAmbPickupAddress_N3.cAddress1 = rwAddrPickup("ADDRESS1").ToString.Trim
                        oAmbPickupAddress_N3.cAddress2 = rwAddrPickup("ADDRESS2").ToString.Trim
                        oAmbPickupAddress_N4 = New Section_N4(MyParent, "oAmbPickupAddress_N4")
                        oAmbPickupAddress_N4.cCity = CStr(rwAddrPickup("CITY")).Trim
                        oAmbPickupAddress_N4.cState = DM.States.GetCodeById(CInt(rwAddrPickup("IDSTATE")))
                        oAmbPickupAddress_N4.cZipCode = CStr(rwAddrPickup("ZIP")).Trim
                        oAmbPickupAddress_N4.cZipExt = CStr(rwAddrPickup("ZIPEXT")).Trim
                    End If
                End If
                ' A patient drop-off is named as a person, taken from PATIENT1. A saved drop-off
                ' address is named as a company, from its NAME column. Both use entity code
                ' TYPE45, and a missing saved row creates no drop-off sections.
                If IsPatientDropOff Then
                    oAmbDropOffData_NM1 = New Section_NM1(MyParent, "oAmbDropOffData_NM1")
                    oAmbDropOffData_NM1.nType = EntityIdentifierCode.TYPE45
                    oAmbDropOffData_NM1.IsCompany = False
                    oAmbDropOffData_NM1.cFirstName = rwPatient1("FIRSTNAME").ToString.Trim
                    oAmbDropOffData_NM1.cLastName = rwPatient1("LASTNAME").ToString.Trim
                    oAmbDropOffAddress_N3 = New Section_N3(MyParent, "oAmbDropOffAddress_N3")
                    oAmbDropOffAddress_N3.cAddress1 = rwPatient2("ADDRESS1").ToString.Trim
                    oAmbDropOffAddress_N3.cAddress2 = rwPatient2("ADDRESS2").ToString.Trim
                    oAmbDropOffAddress_N4 = New Section_N4(MyParent, "oAmbDropOffAddress_N4")
                    oAmbDropOffAddress_N4.cCity = CStr(rwPatient2("CITY")).Trim
                    oAmbDropOffAddress_N4.cState = DM.States.GetCodeById(CInt(rwPatient2("IDSTATE")))
                    oAmbDropOffAddress_N4.cZipCode = CStr(rwPatient2("ZIPCODE")).Trim
                    oAmbDropOffAddress_N4.cZipExt = CStr(rwPatient2("ZIPEXT")).Trim
                Else
                    rwAddrDropOff = DM.AmbTransAddr.GetRowById(CInt(rwClaimAmb("IDAMBDROP")))
                    If rwAddrDropOff IsNot Nothing Then
                        oAmbDropOffData_NM1 = New Section_NM1(MyParent, "oAmbDropOffData_NM1")
                        oAmbDropOffData_NM1.nType = EntityIdentifierCode.TYPE45
                        oAmbDropOffData_NM1.IsCompany = True
                        oAmbDropOffData_NM1.CompanyName = rwAddrDropOff("NAME").ToString.Trim
                        oAmbDropOffAddress_N3 = New Section_N3(MyParent, "oAmbDropOffAddress_N3")
                        oAmbDropOffAddress_N3.cAddress1 = rwAddrDropOff("ADDRESS1").ToString.Trim
                        oAmbDropOffAddress_N3.cAddress2 = rwAddrDropOff("ADDRESS2").ToString.Trim
                        oAmbDropOffAddress_N4 = New Section_N4(MyParent, "oAmbDropOffAddress_N4")
                        oAmbDropOffAddress_N4.cCity = CStr(rwAddrDropOff("CITY")).Trim
                        oAmbDropOffAddress_N4.cState = DM.States.GetCodeById(CInt(rwAddrDropOff("IDSTATE")))
                        oAmbDropOffAddress_N4.cZipCode = CStr(rwAddrDropOff("ZIP")).Trim
                        oAmbDropOffAddress_N4.cZipExt = CStr(rwAddrDropOff("ZIPEXT")).Trim
                    End If

                End If

            End If

            'cs 12 001 b begin
            If CInt(rwClaim("IDPWKREPTYPE")) > 0 AndAlso CInt(rwClaim("IDPWKTRANSTYPE")) > 0 Then
                oClaimSuppInfo_PWK = New Section_PWK(MyParent, "oClaimSuppInfo_PWK")
                oClaimSuppInfo_PWK.AttachmentReportType = DM.PWKRepType.GetCodeById(CInt(rwClaim("IDPWKREPTYPE"))).Trim
                oClaimSuppInfo_PWK.TransmissionMethod = DM.PWKTransType.GetCodeById(CInt(rwClaim("IDPWKTRANSTYPE"))).Trim
                oClaimSuppInfo_PWK.ControlNumber = rwClaim("PWKCONTROLNUMBER").ToString.Trim
            End If
            'cs 12 001 b end

            Dim dtPaid As DataView = DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where PNBTYPE=1 and PNBTYPE2=3 and IDCLAIMS=" & idInsur.ToString)
            If dtPaid.Table.Rows.Count = 1 AndAlso Not TypeOf dtPaid.Table.Rows(0)("AMOUNT") Is System.DBNull Then
                Dim dPaid As Decimal = CDec(dtPaid.Table.Rows(0)("AMOUNT"))
                If dPaid > 0 Then
                    If CBool(rwBilledInsur("ISPAYM1500")) Then
                        oPaid_AMT = New Section_AMT(MyParent, "oPaid_AMT")
                        oPaid_AMT.nAmountQualifier = AMTAmountQualifier.PatientAmountPaid
                        oPaid_AMT.nPaid = dPaid
                    End If
                End If
            End If
            ' Collects the claim's distinct non-zero diagnosis ids in column order, IDDIAGNOS1 to
            ' IDDIAGNOS6 and then IDDIAGNOSG to IDDIAGNOSL. A repeated id keeps its first
            ' position. Example: columns 40, 17, 40, 0, 55 give [40, 17, 55]. An id's position in
            ' this list, plus one, is the pointer the service lines use.
            Dim arrDiagIDs As New ArrayList
            For i As Integer = 1 To 12
                Dim sLetter As String = i.ToString
                Select Case i
                    Case 7
                        sLetter = "G"
                    Case 8
                        sLetter = "H"
                    Case 9
                        sLetter = "I"
                    Case 10
                        sLetter = "J"
                    Case 11
                        sLetter = "K"
                    Case 12
                        sLetter = "L"
                End Select
                If CInt(rwClaim("IDDIAGNOS" & sLetter.ToString)) > 0 AndAlso Not arrDiagIDs.Contains(CInt(rwClaim("IDDIAGNOS" & sLetter.ToString))) Then
                    arrDiagIDs.Add(CInt(rwClaim("IDDIAGNOS" & sLetter.ToString)))
                End If
            Next
            ' This acute-condition section is created for any non-zero CONDINDEX, whereas the CR2
            ' above needs a positive value. A negative index therefore creates only this section.
            If CInt(rwClaim("CONDINDEX")) <> 0 Then
                oAcuteCond_DTP = New Section_ACUTE_COND(MyParent, "Acute Condition")
                oAcuteCond_DTP.nCondIndex = CInt(rwClaim("CONDINDEX"))
                oAcuteCond_DTP.lXRay = CBool(rwClaim("ISXRAYS"))
            End If
            ' The medical record REF EA is added only when PATRECNUM has text.
            If rwPatient1("PATRECNUM").ToString.Trim <> "" Then
                oMedicalRecord_REF = New Section_REF(MyParent, "oMedicalRecord#")
                oMedicalRecord_REF.nType = REF_Type.MedicalRecord_EA
                oMedicalRecord_REF.MedicalRecord = rwPatient1("PATRECNUM").ToString.Trim
            End If

            ' Builds the HI code string in arrDiagIDs order, with dots removed from each code. The
            ' first code gets only a colon prefix. Later codes get *ABF: when ISICD10 is set and
            ' *BF: otherwise. Example: ICD-10 codes A12.3 and B45 give ":A123*ABF:B45". Ids whose
            ' code looks up blank are skipped.
            Diagnoses_HI = New Section_HI(MyParent, "Diagnoses_HI")
            Diagnoses_HI.cDiagnosisCodes = ""
            Diagnoses_HI.IsICD10 = rwClaim("ISICD10")
            Dim nDiagCount As Integer = 0
            For Each nDiagId As Integer In arrDiagIDs
                nDiagCount += 1
                Dim code As String = DM.Diagnos.GetCodeById(nDiagId).Replace(".", "").Trim()
                If code.Length > 0 Then
                    If CBool(rwClaim("ISICD10")) Then
                        If Diagnoses_HI.cDiagnosisCodes.Length > 0 Then
                            Diagnoses_HI.cDiagnosisCodes += "*ABF:" & code
                        Else
                            Diagnoses_HI.cDiagnosisCodes += ":" & code
                        End If
                    Else
                        If Diagnoses_HI.cDiagnosisCodes.Length > 0 Then
                            Diagnoses_HI.cDiagnosisCodes += "*BF:" & code
                        Else
                            Diagnoses_HI.cDiagnosisCodes += ":" & code
                        End If
                    End If
                End If
            Next

            ' The 6R claim-id REF combines the billed insurer's STARTCHAR and ISUSECHAR, the
            ' numeric CLAIMSN and the rendering provider's PROVCODEID. This rendering row is read
            ' with GetRowById, not the GetRowById2 used for rwPhys3.
            Dim rwRendProv As DataRow = DM.Phys.GetRowById(CInt(rwClaim("IDRENDPROV")))
            Dim sClaimIdStartLetter As String = rwBilledInsur("STARTCHAR").ToString.Trim
            Dim BilledIsUseCharId As Boolean = rwBilledInsur("ISUSECHAR")
            Dim RenProvCode As String = rwRendProv("PROVCODEID").ToString.Trim

            oProvCodeId = New Section_REF(MyParent, "ProvCodeId_6R")
            oProvCodeId.nType = REF_Type.ClaimId_6R
            oProvCodeId.rwBilledInsur = rwBilledInsur
            oProvCodeId.ClaimIdStartLetter = sClaimIdStartLetter
            oProvCodeId.ClaimSerialNumber = CInt(rwClaim("CLAIMSN"))
            oProvCodeId.ProvCodeId = RenProvCode
            oProvCodeId.IsUseIdStartLetter = BilledIsUseCharId
            'CS 96 new
            If rwSecDet IsNot Nothing Then
                If typeIndex = PRIMARY AndAlso rwSecInsur Is Nothing Then
                Else
                    Dim IsActivePrimary As Boolean = False
                    ' IsActivePrimary is read from the secondary detail's ISACTIVE flag. It later
                    ' gates the secondary insurer's own address sections.
                    IsActivePrimary = CBool(rwSecDet("ISACTIVE"))
                    ' DMG and SBR are built only for PRIMARY and SECONDARY claims. In both cases
                    ' the DMG takes its birth date and sex from the secondary detail row, or from
                    ' the patient when ASSAME is set.
                    If typeIndex = PRIMARY Or typeIndex = SECONDARY Then
                        oSecondaryBirthDate_DMG = New Section_DMG(MyParent, "oSecondaryBirthDate_DMG")
                        If rwSecDet IsNot Nothing Then
                            If CBool(rwSecDet("ASSAME")) Then
                                oSecondaryBirthDate_DMG.dBirthday = CDate(rwPatient2("DOB"))
                                oSecondaryBirthDate_DMG.cSex = CStr(rwPatient2("SEX")).Trim
                            Else
                                oSecondaryBirthDate_DMG.dBirthday = CDate(rwSecDet("DOB"))
                                oSecondaryBirthDate_DMG.cSex = CStr(rwSecDet("SEX")).Trim
                            End If
                        End If
                        oSecondaryMedigap_SBR = New Section_SBR(MyParent, "oSecondaryMedigap_SBR")

                        ' For a PRIMARY claim, the other payer is marked secondary (S) and loaded
                        ' from the secondary rows. A Medicare PB33 on the secondary insurer adds
                        ' its positive IDRSNCODE as the reason code, plus the MB claim filing
                        ' indicator. For a SECONDARY claim, the other payer is marked primary (P)
                        ' and loaded from rwPriDet, which may be the independent coverage.
                        Select Case typeIndex
                            Case PRIMARY
                                oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Secondary_SBR_S
                                If rwSecDet IsNot Nothing Then
                                    MyParent.LoadDataRelationSection_SBR(oSecondaryMedigap_SBR, rwSecDet, rwSecInsur)
                                    'bm 7.xxx begin
                                    oSecondaryMedigap_SBR.InsurGroup = CStr(rwSecDet("GROUPNO")).Trim
                                    'bm 7.xxx end
                                    oSecondaryMedigap_SBR.IsIncludeSBR02 = True
                                    '96 begin
                                    If rwSecInsur IsNot Nothing Then
                                        If CInt(rwSecInsur("PB33")) = DM.InsTypePB33.IdMedicare Then
                                            If CInt(rwSecDet("IDRSNCODE")) > 0 Then
                                                oSecondaryMedigap_SBR.nInsuranceReasonCode = CInt(rwSecDet("IDRSNCODE"))
                                            End If
                                        End If
                                    End If
                                    Dim PB33Sec As Integer = 0
                                    If rwSecInsur IsNot Nothing Then PB33Sec = CInt(rwSecInsur("PB33"))
                                    If PB33Sec = DM.InsTypePB33.IdMedicare Then 'BMC 10/01/2015
                                        oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Medicare_MB
                                    End If
                                    '96 end
                                End If
                            Case SECONDARY
                                oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Primary_SBR_P
                                If rwPriDet IsNot Nothing Then
                                    MyParent.LoadDataRelationSection_SBR(oSecondaryMedigap_SBR, rwPriDet, rwPriInsur)
                                    'bm 7.xxx begin
                                    oSecondaryMedigap_SBR.InsurGroup = CStr(rwPriDet("GROUPNO")).Trim
                                    'bm 7.xxx end
                                End If
                            Case TERTIARY
                        End Select
                    End If
                    'bm5 04 003 g begin
                    If Not typeIndex = PRIMARY And Not typeIndex = INDEPENDENT Then
                        Dim totalcharg As Decimal = CDec(rwClaim("TOTALCHARG"))
                        Dim paidPR1 As Decimal = DM.GetPaynAdjAmount(idInsur, CN_ADJUSTMENTS_3, CN_PRIMARY_1)
                        Dim allowedAmount As Decimal = totalcharg - paidPR1
                        oClaimAllowedAmount_AMT = New Section_AMT(MyParent, "oClaimAllowedAmount")
                        oClaimAllowedAmount_AMT.nAmountQualifier = AMTAmountQualifier.AllowedAmount
                        oClaimAllowedAmount_AMT.nPaid = allowedAmount
                        oClaimApprovedAmount_AMT = New Section_AMT(MyParent, "oClaimApprovedAmount")
                        oClaimApprovedAmount_AMT.nAmountQualifier = AMTAmountQualifier.ApprovedAmount
                        oClaimApprovedAmount_AMT.nPaid = allowedAmount
                    End If
                    'bm5 04 003 g end

                    oSecondaryMedigap2_SBR = New Section_OI(MyParent, "oSecondaryMedigap2_SBR")
                    oSecondaryMedigapInsured = New Section_NM1(MyParent, "oSecondaryMedigapInsured")
                    oSecondaryMedigapInsured.nType = EntityIdentifierCode.Insured
                    If typeIndex = SECONDARY Then
                        If CBool(rwPriDet("ASSAME")) Then
                            oSecondaryMedigapInsured.cLastName = CStr(rwPatient1("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwPatient1("FIRSTNAME")).Trim
                            oSecondaryMedigapInsured.cMiddleName = CStr(rwPatient1("MIDDLENAME")).Trim
                            oSecondaryMedigapInsured.cSuffixName = CStr(rwPatient1("SUFFIXNAME")).Trim
                        Else
                            oSecondaryMedigapInsured.cLastName = CStr(rwPriDet("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwPriDet("FIRSTNAM")).Trim
                            oSecondaryMedigapInsured.cMiddleName = ""
                        End If
                        oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                        oSecondaryMedigapInsured.cID = CStr(rwPriDet("IDNO")).Trim

                        'cs 07 004 h begin

                        'CS 96 begin
                        If CBool(rwBilledInsur("ISPRINTCOINSUR")) AndAlso (rwPatient1 IsNot Nothing AndAlso rwPatient2 IsNot Nothing) Then
                            oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                            oSecondaryInsuredAddress_N3.cAddress1 = CStr(rwPatient2("ADDRESS1")).Trim
                            oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                            oSecondaryInsuredAddress_N4.cCity = CStr(rwPatient2("CITY")).Trim
                            oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(CInt(rwPatient2("IDSTATE")))
                            oSecondaryInsuredAddress_N4.cZipCode = CStr(rwPatient2("ZIPCODE")).Trim
                            oSecondaryInsuredAddress_N4.cZipExt = CStr(rwPatient2("ZIPEXT")).Trim
                        Else
                            If Not CBool(rwPriDet("ASSAME")) Then
                                oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                                oSecondaryInsuredAddress_N3.cAddress1 = CStr(rwPriDet("ADDRESS")).Trim
                                oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                                oSecondaryInsuredAddress_N4.cCity = CStr(rwPriDet("CITY")).Trim
                                oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(CInt(rwPriDet("IDSTATE")))
                                oSecondaryInsuredAddress_N4.cZipCode = CStr(rwPriDet("ZIPCODE")).Trim
                                oSecondaryInsuredAddress_N4.cZipExt = CStr(rwPriDet("ZIPEXT")).Trim
                            End If
                            'CS 96 end
                        End If
                        'cs 07 004 h end

                        oSecondaryMedigapInsurance = New Section_NM1(MyParent, "oSecondaryMedigapInsurance")
                        oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                        oSecondaryMedigapInsurance.cLastName = CStr(rwPriInsur("NAME")).Trim
                        oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                        oSecondaryMedigapInsurance.cID = CStr(rwPriInsur("IDENTIF")).Trim
                        oSecondaryMedigapInsurance.cIdentificationCode = ""
                    Else
                        If rwSecDet IsNot Nothing Then
                            If CBool(rwSecDet("ASSAME")) Then
                                oSecondaryMedigapInsured.cLastName = CStr(rwPatient1("LASTNAME")).Trim
                                oSecondaryMedigapInsured.cFirstName = CStr(rwPatient1("FIRSTNAME")).Trim
                                oSecondaryMedigapInsured.cMiddleName = CStr(rwPatient1("MIDDLENAME")).Trim
                                oSecondaryMedigapInsured.cSuffixName = CStr(rwPatient1("SUFFIXNAME")).Trim
                            Else
                                oSecondaryMedigapInsured.cLastName = CStr(rwSecDet("LASTNAME")).Trim
                                oSecondaryMedigapInsured.cFirstName = CStr(rwSecDet("FIRSTNAM")).Trim
                                oSecondaryMedigapInsured.cMiddleName = ""
                            End If
                            oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                            oSecondaryMedigapInsured.cID = CStr(rwSecDet("IDNO")).Trim
                            'cs 07 004 h
                            'CS 96 begin
                            If CBool(rwSecDet("ASSAME")) Then
                                oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                                oSecondaryInsuredAddress_N3.cAddress1 = CStr(rwPatient2("ADDRESS1")).Trim
                                oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                                oSecondaryInsuredAddress_N4.cCity = CStr(rwPatient2("CITY")).Trim
                                oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(CInt(rwPatient2("IDSTATE")))
                                oSecondaryInsuredAddress_N4.cZipCode = CStr(rwPatient2("ZIPCODE")).Trim
                                oSecondaryInsuredAddress_N4.cZipExt = CStr(rwPatient2("ZIPEXT")).Trim
                            Else
                                oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                                oSecondaryInsuredAddress_N3.cAddress1 = CStr(rwSecDet("ADDRESS")).Trim
                                oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                                oSecondaryInsuredAddress_N4.cCity = CStr(rwSecDet("CITY")).Trim
                                oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(CInt(rwSecDet("IDSTATE")))
                                oSecondaryInsuredAddress_N4.cZipCode = CStr(rwSecDet("ZIPCODE")).Trim
                                oSecondaryInsuredAddress_N4.cZipExt = CStr(rwSecDet("ZIPEXT")).Trim
                            End If
                            'CS 96 end
                            oSecondaryMedigapInsurance = New Section_NM1(MyParent, "oSecondaryMedigapInsurance")
                            oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                            oSecondaryMedigapInsurance.cLastName = CStr(rwSecInsur("NAME")).Trim
                            oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                            oSecondaryMedigapInsurance.cID = CStr(rwSecInsur("IDENTIF")).Trim
                            oSecondaryMedigapInsurance.cIdentificationCode = ""
                        End If
                    End If

                    'bm 7.xxx begin
                    If typeIndex = SECONDARY Or IsActivePrimary Then
                        If Not rwSecInsur Is Nothing Then
                            'cs 96
                            If CBool(rwSecInsur("ISSECADDR")) Then
                                oSecInsAddress_N3 = New Section_N3(MyParent, "oSecInsAddress_N3")
                                oSecInsAddress_N3.cAddress1 = CStr(rwSecInsur("ADDRESS")).Trim
                                oSecInsAddress_N3.cAddress2 = CStr(rwSecInsur("ADDRESS2")).Trim
                                oSecInsCity_N4 = New Section_N4(MyParent, "oSecInsCity_N4")
                                oSecInsCity_N4.cCity = CStr(rwSecInsur("CITY")).Trim
                                oSecInsCity_N4.cZipCode = CStr(rwSecInsur("ZIP")).Trim
                                oSecInsCity_N4.cZipExt = CStr(rwSecInsur("ZIPEXT")).Trim
                                oSecInsCity_N4.cState = DM.States.GetCodeById(CInt(rwSecInsur("IDSTATE")))
                            End If
                            'cs 96
                        End If
                    End If
                    'bm 7.xxx end
                    '				CS 96 end
                End If
            End If
            Dim dPrimaryPaid As Decimal = 0D 'bm5 01 001 b
            ' For a SECONDARY claim, the payer-paid AMT holds the sum of the claim's PAYNADJ
            ' amounts with PNBTYPE=1 and PNBTYPE2 equal to 1 or 7. The AMT is omitted when that
            ' sum is DBNull. dtPaid is reused for this query.
            If typeIndex = SECONDARY Then

                dtPaid = DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where (PNBTYPE=1) and (PNBTYPE2=1 or PNBTYPE2=7) and IDCLAIMS = " & idInsur.ToString)
                Dim dtPatientsPaid As DataView = DM.GetData("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ WHERE (PNBTYPE=2) and (PNBTYPE2=1) AND IDCLAIMS = " & idInsur.ToString)

                If dtPaid.Table.Rows.Count = 1 AndAlso Not TypeOf dtPaid.Table.Rows(0)("AMOUNT") Is System.DBNull Then
                    dPrimaryPaid = CDec(dtPaid.Table.Rows(0)("AMOUNT"))

                    oPrimaryPaid_AMT = New Section_AMT(MyParent, "oPrimaryPaid_AMT")
                    oPrimaryPaid_AMT.nAmountQualifier = AMTAmountQualifier.PayerAmountPaid
                    oPrimaryPaid_AMT.nPaid = dPrimaryPaid
                End If
            End If
            ' In the referring provider NM1, an ID of 0 gives the NoValue type. A non-blank TAXID
            ' sets an SSN or EIN code id, chosen by TAXISSSN. A non-blank PROVNPI then overrides
            ' the code id with NPI, while cID keeps the tax id.
            If Not rwPhys2 Is Nothing Then
                oRefProvData_NM1 = New Section_NM1(MyParent, "oRefProvData_NM1")
                If CInt(rwPhys2("ID")) = 0 Then
                    oRefProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oRefProvData_NM1.nType = EntityIdentifierCode.ReferringProvider
                End If
                oRefProvData_NM1.cLastName = CStr(rwPhys2("LASTNAME")).Trim
                oRefProvData_NM1.cFirstName = CStr(rwPhys2("FIRSTNAME")).Trim
                oRefProvData_NM1.cMiddleName = CStr(rwPhys2("MIDDLENAME")).Trim
                If CStr(rwPhys2("TAXID")).Trim.Length > 0 Then
                    If CBool(rwPhys2("TAXISSSN")) Then
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderSSN
                    Else
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderEIN
                    End If
                    oRefProvData_NM1.cID = CStr(rwPhys2("TAXID")).Trim
                Else
                    oRefProvData_NM1.nCodeID = CodeID.NONE
                End If
                If CStr(rwPhys2("PROVNPI")).Trim <> "" Then
                    oRefProvData_NM1.nCodeID = CodeID.IsNPICode
                    oRefProvData_NM1.NPICode = CStr(rwPhys2("PROVNPI")).Trim
                End If

            End If
            ' RefData depends on the primary payer's PB33. The referring secondary REF is built
            ' only for a referring provider with an ID above 0 and a secondary insurer that was
            ' found.
            If Not rwPhys2 Is Nothing AndAlso Not rwPriInsur Is Nothing Then
                RefData = GetRefData("RefData", rwPhys2, CInt(rwPriInsur("PB33")))
            End If
            If Not rwPhys2 Is Nothing AndAlso Not rwSecInsur Is Nothing AndAlso CInt(rwPhys2("ID")) > 0 Then
                oRefferingSecondaryIdentification_REFXX = MyParent.NewSecInsId3(rwPhys2, rwSecInsur)
                'bm5 08 003 i - remove duplicate sections

            End If
            'end m1
            'm2
            If Not CBool(rwBilledInsur("ISNOTPRINTRENDPROV")) Then
                If Not rwPhys3 Is Nothing Then
                    If Not CBool(rwBilledInsur("RENDINSRV")) Then
                        Dim sIDNPIGroup As String = DM.GetPhysInsIdCode(CInt(rwPhys3("ID")), CInt(rwBilledInsur("ID")), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim
                        Dim sID33 As String = DM.GetPhysInsIdCode(CInt(rwPhys3("ID")), CInt(rwBilledInsur("ID")), bsDbfDatasetPhys.IDType.ID33).Trim
                        ' UniqueName: RendProvData
                        oRendProvData = New Section(MyParent, "RendProvData")
                        ' The NM1*82 segment is assembled as text. A company gives
                        ' NM1*82*2*ACME*****, followed by XX*npi. A person gives
                        ' NM1*82*1*DOE*JOHN*Q, followed by ***XX*npi, which puts XX in the same
                        ' element position. Without an NPI, one trailing asterisk is removed
                        ' before the ~ terminator, giving NM1*82*2*ACME****~.
                        oRendProvData.Value.Add("NM1*82*")
                        If CBool(rwPhys3("ISCOMPANY")) Then
                            oRendProvData.Value.Add("2*")
                            oRendProvData.Value.Add(CStr(rwPhys3("COMPANYNAM")).Trim + "*")
                            'm2 begin
                            oRendProvData.Value.Add("****")
                        Else
                            oRendProvData.Value.Add("1*")
                            oRendProvData.Value.Add(CStr(rwPhys3("LASTNAME")).Trim + "*")
                            If CStr(rwPhys3("FIRSTNAME")).Trim <> "" Then
                                oRendProvData.Value.Add(CStr(rwPhys3("FIRSTNAME")).Trim + "*") ' m2 begin 
                            Else
                                oRendProvData.Value.Add("*")
                            End If
                            oRendProvData.Value.Add(CStr(rwPhys3("MIDDLENAME")).Trim)

                            'm2 end
                        End If
                        If CStr(rwPhys3("PROVNPI")).Trim <> "" Then
                            If CBool(rwPhys3("ISCOMPANY")) Then
                                oRendProvData.Value.Add("XX*" + CStr(rwPhys3("PROVNPI")).Trim) 'CS 7.102 a
                            Else
                                oRendProvData.Value.Add("***XX*" + CStr(rwPhys3("PROVNPI")).Trim) 'CS 7.102 a
                            End If
                        End If
                        If oRendProvData.Value.Value.ToString.EndsWith("*") Then oRendProvData.Value.Value = oRendProvData.Value.Value.ToString.Substring(0, oRendProvData.Value.Value.ToString.Length - 1)
                        oRendProvData.Value.Add("~")
                    End If
                    Dim strTaxonomy As String = String.Empty
                    strTaxonomy = CStr(rwPhys3("TAXONOMY")).Trim


                    ' The rendering provider's taxonomy PRV needs a non-blank TAXONOMY, with both
                    ' ISNOTTAXN and ISPRNTTAXO off on the billed insurer.
                    If strTaxonomy <> "" And Not CBool(rwBilledInsur("ISNOTTAXN")) AndAlso Not CBool(rwBilledInsur("ISPRNTTAXO")) Then
                        'ISTAXON
                        oClaimTaxonomy_PRV = New Section_PRV(MyParent, "oClaimTaxonomy_PRV", strTaxonomy)
                        oClaimTaxonomy_PRV.sectionLocation = TaxonomyLocation.RenderingProviderSection
                    End If
                    ' Insur24J is built for every rendering provider that was found. The rendering
                    ' secondary REF also needs a billed insurer with a positive ID.
                    Insur24J = MyParent.GetInsur24J(rwPhys3, rwPatient2, "Insur24J", True)
                    If rwBilledInsur IsNot Nothing AndAlso CInt(rwBilledInsur("ID")) > 0 Then
                        oRenderingSecondaryIdentification_REF = MyParent.NewSecInsId(idRenderProv, rwPatient2, rwPhys3, "oRenderingSecondaryIdentification_REF")
                    End If
                    'end m2 claimend m2
                End If
            End If
            'end m2
            'bm2
            'm3
            oSuperviserSecondaryIdentification_REFXX = New Section_REF(MyParent, "oSuperviserSecondaryIdentification_REFXX")
            ' This REF XX is built on every call. Its XXCode is the code for the primary insurer's
            ' PB33, and its value is the rendering provider's ID24JElectronic id from
            ' GetIDByInsType. A blank id turns the type to NoValue.
            oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.RenderingIdentification_XX
            oSuperviserSecondaryIdentification_REFXX.XXCode = DM.InsTypePB33.GetCodeById(CInt(rwPriInsur("PB33")))
            'b end
            Dim strID24 As String = DM.Phys.GetIDByInsType(CInt(rwClaim("IDRENDPROV")), 7, bsDbfDatasetPhys.IDType.ID24JElectronic)
            oSuperviserSecondaryIdentification_REFXX.cCode = strID24
            If oSuperviserSecondaryIdentification_REFXX.cCode.Trim.Length = 0 Then
                oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.NoValue
            End If
            'm3 end
            If Not CBool(rwBilledInsur("ISNOTPRFAC")) Then
                Dim isUseServPatAddress As Boolean = False
                If Not rwFacility Is Nothing Then
                    isUseServPatAddress = CBool(rwBilledInsur("ISPATBOX32")) AndAlso DM.GetServicePlaceCodeByIdFacility(CInt(rwFacility("ID"))).Trim = "12"
                    oFacilityData_NM1 = New Section_NM1(MyParent, "oFacilityData_NM1")
                    oFacilityData_NM1.Id = CInt(rwFacility("ID"))
                    If isUseServPatAddress Then
                        oFacilityData_NM1.cLastName = rwPatient1("FIRSTNAME").ToString.Trim + " " + rwPatient1("LASTNAME").ToString.Trim
                    Else
                        oFacilityData_NM1.cLastName = CStr(rwFacility("FACILITY")).Trim
                    End If
                    If oFacilityData_NM1.Id > 0 Then
                        oFacilityData_NM1.nType = EntityIdentifierCode.Facility
                        oFacilityData_NM1.NPICode = CStr(rwFacility("FACNPI")).Trim
                    Else
                        oFacilityData_NM1.nType = EntityIdentifierCode.NoValue
                    End If
                End If
                If Not rwFacility Is Nothing Then
                    oFacilityAddress_N3 = New Section_N3(MyParent, "oFacilityAddress_N3")
                    oFacilityAddress_N3.Id = CInt(rwFacility("ID"))
                    If oFacilityAddress_N3.Id > 0 Then
                        oFacilityAddress_N3.nType = EntityIdentifierCode.Facility
                        If isUseServPatAddress Then
                            oFacilityAddress_N3.cAddress1 = CStr(rwPatient2("ADDRESS1")).Trim
                            oFacilityAddress_N3.cAddress2 = CStr(rwPatient2("ADDRESS2")).Trim
                        Else
                            oFacilityAddress_N3.cAddress1 = CStr(rwFacility("ADDRESS")).Trim
                            oFacilityAddress_N3.cAddress2 = ""
                        End If
                    Else
                        oFacilityAddress_N3.nType = EntityIdentifierCode.NoValue
                    End If
                End If
                If Not rwFacility Is Nothing Then
                    oFacilityAddress2_N4 = New Section_N4(MyParent, "oFacilityAddress2_N4")
                    oFacilityAddress2_N4.Id = CInt(rwFacility("ID"))
                    If oFacilityAddress2_N4.Id > 0 Then
                        oFacilityAddress2_N4.nType = EntityIdentifierCode.Facility
                        If isUseServPatAddress Then
                            oFacilityAddress2_N4.cCity = CStr(rwPatient2("CITY")).Trim
                            oFacilityAddress2_N4.cZipCode = CStr(rwPatient2("ZIPCODE")).Trim
                            oFacilityAddress2_N4.cZipExt = CStr(rwPatient2("ZIPEXT")).Trim
                            oFacilityAddress2_N4.cState = DM.States.GetCodeById(CInt(rwPatient2("IDSTATE"))).Trim
                        Else
                            oFacilityAddress2_N4.cCity = CStr(rwFacility("CITY")).Trim
                            oFacilityAddress2_N4.cZipCode = CStr(rwFacility("ZIP")).Trim
                            oFacilityAddress2_N4.cZipExt = CStr(rwFacility("ZIPEXT")).Trim
                            oFacilityAddress2_N4.cState = DM.States.GetCodeById(CInt(rwFacility("IDSTATE"))).Trim
                        End If
                    Else
                        oFacilityAddress2_N4.nType = EntityIdentifierCode.NoValue
                    End If
                End If
            End If
            'm4
            Dim sUniqueNameSection As String
            Dim oSecRef As Section_REF = Nothing
            'UniqueName: oFacilityData_REF
            If Not rwFacility Is Nothing AndAlso CInt(rwFacility("ID")) > 0 Then
                sUniqueNameSection = "oFacilityData_REF"
                Select Case CInt(rwBilledInsur("PB33"))
                    Case DM.InsTypePB33.IdStateLicense
                        oSecRef = New Section_REF(MyParent, sUniqueNameSection)
                        oSecRef.nType = REF_Type.StateLicense_0B
                        oSecRef.cCode = CStr(rwFacility("STATENO")).Trim
                        If oSecRef.cCode.Trim.Length = 0 Then
                            oSecRef.nType = REF_Type.NoValue
                        End If
                    Case DM.InsTypePB33.IdCommercial
                        oSecRef = New Section_REF(MyParent, sUniqueNameSection)
                        oSecRef.nType = REF_Type.Commercial_G2
                        oSecRef.cCode = CStr(rwFacility("COMMERCID")).Trim
                        If oSecRef.cCode.Trim.Length = 0 Then
                            oSecRef.nType = REF_Type.NoValue
                        End If

                    Case DM.InsTypePB33.IdLocationNumber_LU
                        oSecRef = New Section_REF(MyParent, sUniqueNameSection)
                        oSecRef.nType = REF_Type.LocationNumber_LU
                        oSecRef.cCode = CStr(rwFacility("LOCATIONNO")).Trim
                        If oSecRef.cCode.Trim.Length = 0 Then
                            oSecRef.nType = REF_Type.NoValue
                        End If
                End Select
                oFacilityData_REF = oSecRef
            End If
            'm5
            oSecRef = Nothing
            'UniqueName: oFacSecData_REF
            If Not rwFacility Is Nothing AndAlso CInt(rwFacility("ID")) > 0 AndAlso Not rwSecInsur Is Nothing Then
                sUniqueNameSection = "oFacSecData_REF"
                Select Case CInt(rwSecInsur("PB33"))
                    Case DM.InsTypePB33.IdStateLicense
                        oSecRef = New Section_REF(MyParent, sUniqueNameSection)
                        oSecRef.nType = REF_Type.StateLicense_0B
                        oSecRef.cCode = CStr(rwFacility("STATENO")).Trim
                        If oSecRef.cCode.Trim.Length = 0 Then
                            oSecRef.nType = REF_Type.NoValue
                        End If
                    Case DM.InsTypePB33.IdCommercial
                        oSecRef = New Section_REF(MyParent, sUniqueNameSection)
                        oSecRef.nType = REF_Type.Commercial_G2
                        oSecRef.cCode = CStr(rwFacility("COMMERCID")).Trim
                        If oSecRef.cCode.Trim.Length = 0 Then
                            oSecRef.nType = REF_Type.NoValue
                        End If
                    Case DM.InsTypePB33.IdLocationNumber_LU
                        oSecRef = New Section_REF(MyParent, sUniqueNameSection)
                        oSecRef.nType = REF_Type.LocationNumber_LU
                        oSecRef.cCode = CStr(rwFacility("LOCATIONNO")).Trim
                        If oSecRef.cCode.Trim.Length = 0 Then
                            oSecRef.nType = REF_Type.NoValue
                        End If
                End Select
                oFacSecData_REF = oSecRef
            End If
            'm5
            'm6
            If Not rwPhys4 Is Nothing Then
                oSVProvData_NM1 = New Section_NM1(MyParent, "oSuperVisorProvData_NM1")
                If CInt(rwPhys4("ID")) = 0 Then
                    oSVProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oSVProvData_NM1.nType = EntityIdentifierCode.SupervisingProvider
                End If
                Dim lic As String
                Select Case CInt(rwPhys4("IDLICTYPE"))
                    Case DM.InsTypePB33.IdProviderUPIN
                        lic = "PROVUPIN"
                    Case DM.InsTypePB33.IdCommercial
                        lic = "REFLICENSE"
                    Case Else
                        lic = "LICENSE"
                End Select
                oSVProvData_NM1.cLastName = CStr(rwPhys4("LASTNAME")).Trim
                oSVProvData_NM1.cFirstName = CStr(rwPhys4("FIRSTNAME")).Trim
                oSVProvData_NM1.cMiddleName = CStr(rwPhys4("MIDDLENAME")).Trim
                'm6 begin
                If CStr(rwPhys4(lic)).Trim.Length > 0 Then
                    oRefSVProvUpin_REFNPI = New Section_REFNPI(MyParent, "SuperVisor")
                    oRefSVProvUpin_REFNPI.nType = REF_Type.NPI_XX
                    Select Case CInt(rwPhys4("IDLICTYPE"))
                        Case DM.InsTypePB33.IdBlueCross
                            oRefSVProvUpin_REFNPI.IdCode = "1A"
                        Case DM.InsTypePB33.IdBlueShield
                            oRefSVProvUpin_REFNPI.IdCode = "1B"
                        Case DM.InsTypePB33.IdMedicare
                            oRefSVProvUpin_REFNPI.IdCode = "1C"
                        Case DM.InsTypePB33.IdMedicaid
                            oRefSVProvUpin_REFNPI.IdCode = "1D"
                        Case DM.InsTypePB33.IdProviderUPIN
                            oRefSVProvUpin_REFNPI.IdCode = "1G"
                        Case DM.InsTypePB33.IdCommercial
                            oRefSVProvUpin_REFNPI.IdCode = "G2"
                        Case DM.InsTypePB33.IdStateLicense
                            oRefSVProvUpin_REFNPI.IdCode = "0B"
                    End Select
                    oRefSVProvUpin_REFNPI.Group = CStr(rwPhys4(lic)).Trim
                    'm6 end
                    'm6
                End If
                If CStr(rwPhys4("PROVNPI")).Trim <> "" Then
                    oSVProvData_NM1.nCodeID = CodeID.IsNPICode
                    oSVProvData_NM1.NPICode = CStr(rwPhys4("PROVNPI")).Trim
                    'm6
                End If
            End If
            ' The counter is reached through the type, so it is shared rather than per claim, and
            ' must be zeroed before the first ServiceData.Load. aServiceData gets one slot per
            ' TRANSACT row. With no rows, ReDim to -1 gives an empty array and the loop does not
            ' run.
            Section_LX.nCounter = 0	' Reset line counter
            ReDim aServiceData(dtService.Table.Rows.Count - 1)
            'ITERATION OF TRANSACTION
            Dim index As Integer = 0

            For Each rwTransact In dtService.Table.Rows
                'bm 12.xxx begin
                Dim dimensionA As Integer = 999999999
                Dim dimensionB As Integer = 999999999
                Dim dimensionC As Integer = 999999999
                Dim dimensionD As Integer = 999999999
                Dim dimensionE As Integer = 999999999
                Dim dimensionF As Integer = 999999999
                Dim dimensionG As Integer = 999999999
                Dim dimensionH As Integer = 999999999
                Dim dimensionI As Integer = 999999999
                Dim dimensionJ As Integer = 999999999
                Dim dimensionK As Integer = 999999999
                Dim dimensionL As Integer = 999999999
                Dim idx As Integer
                aServiceData(index) = New ServiceData(MyParent, "aServiceData(" + index.ToString + ")")
                ' Each non-zero diagnosis id on the line becomes a 1-based pointer equal to its
                ' position in arrDiagIDs plus one. An id that is not in the claim's list keeps the
                ' sentinel.
                If CInt(rwTransact("IDDIAGNOS")) > 0 Then

                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOS")) Then
                            dimensionA = idx + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rwTransact("IDDIAGNOS2")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        'CS 7.100 begin
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOS2")) Then
                            dimensionB = idx + 1
                            Exit For
                        End If
                    Next
                    'bm5 08 002 a-c end
                End If
                If CInt(rwTransact("IDDIAGNOS3")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOS3")) Then
                            dimensionC = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOS4")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOS4")) Then
                            dimensionD = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOS5")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOS5")) Then
                            dimensionE = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOS6")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOS6")) Then
                            dimensionF = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOSG")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOSG")) Then
                            dimensionG = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOSH")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOSH")) Then
                            dimensionH = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOSI")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOSI")) Then
                            dimensionI = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOSJ")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOSJ")) Then
                            dimensionJ = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOSK")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOSK")) Then
                            dimensionK = idx + 1
                            Exit For
                        End If
                    Next
                End If
                If CInt(rwTransact("IDDIAGNOSL")) > 0 Then
                    For idx = 0 To arrDiagIDs.Count - 1
                        If CInt(arrDiagIDs(idx)) = CInt(rwTransact("IDDIAGNOSL")) Then
                            dimensionL = idx + 1
                            Exit For
                        End If
                    Next
                End If
                ' A bubble sort of the twelve pointers repeats until a pass makes no swap. Real
                ' pointers move to the front in ascending order and sentinels move to the back.
                ' Example: arrDiagIDs [40, 17, 55] with line IDDIAGNOS = 55 and IDDIAGNOS2 = 40
                ' gives A = 3 and B = 1. After sorting, A = 1 and B = 3.
                Dim repeat As Boolean = True
                While repeat
                    repeat = False
                    If dimensionA > dimensionB Then
                        swap(dimensionA, dimensionB)
                        repeat = True
                    End If
                    If dimensionB > dimensionC Then
                        swap(dimensionB, dimensionC)
                        repeat = True
                    End If
                    If dimensionC > dimensionD Then
                        swap(dimensionC, dimensionD)
                        repeat = True
                    End If
                    If dimensionD > dimensionE Then
                        swap(dimensionD, dimensionE)
                        repeat = True
                    End If
                    If dimensionE > dimensionF Then
                        swap(dimensionE, dimensionF)
                        repeat = True
                    End If
                    If dimensionF > dimensionG Then
                        swap(dimensionF, dimensionG)
                        repeat = True
                    End If
                    If dimensionG > dimensionH Then
                        swap(dimensionG, dimensionH)
                        repeat = True
                    End If
                    If dimensionH > dimensionI Then
                        swap(dimensionH, dimensionI)
                        repeat = True
                    End If
                    If dimensionI > dimensionJ Then
                        swap(dimensionI, dimensionJ)
                        repeat = True
                    End If
                    If dimensionJ > dimensionK Then
                        swap(dimensionJ, dimensionK)
                        repeat = True
                    End If
                    If dimensionK > dimensionL Then
                        swap(dimensionK, dimensionL)
                        repeat = True
                    End If
                End While
                ' Sentinels left after the sort become 0, meaning no pointer in that slot.
                If dimensionA = 999999999 Then dimensionA = 0
                If dimensionB = 999999999 Then dimensionB = 0
                If dimensionC = 999999999 Then dimensionC = 0
                If dimensionD = 999999999 Then dimensionD = 0
                If dimensionE = 999999999 Then dimensionE = 0
                If dimensionF = 999999999 Then dimensionF = 0
                If dimensionG = 999999999 Then dimensionG = 0
                If dimensionH = 999999999 Then dimensionH = 0
                If dimensionI = 999999999 Then dimensionI = 0
                If dimensionJ = 999999999 Then dimensionJ = 0
                If dimensionK = 999999999 Then dimensionK = 0
                If dimensionL = 999999999 Then dimensionL = 0

                ' Each line gets its sorted pointers, the anesthesia minutes, the primary
                ' insurer's PB33 (possibly the independent one), the claim's minute charge and its
                ' own procedure type. index is passed twice.
                aServiceData(index).Load(index,
                               rwTransact,
                               dimensionA,
                               dimensionB,
                               dimensionC,
                               dimensionD,
                               dimensionE,
                               dimensionF,
                               dimensionG,
                               dimensionH,
                               dimensionI,
                               dimensionJ,
                               dimensionK,
                               dimensionL,
                               nMinUsed,
                               index,
                               IsOnly1Pt,
                               rwClaim,
                               CInt(rwPriInsur("PB33")),
                               typeIndex,
                               CInt(rwClaim("ID")),
                               rwBilledInsur,
                               Claim_CLM.dMinutCharg,
                               rwTransact("PROCTYPE").ToString.Trim,
                               rwPhys4)
                'bm 12.xxx end
                'CS 85 restored earlier statement  begin
                If index = 0 Then
                    ' After Load, only the first service line's SV1 charge is raised by the
                    ' claim's MINUTCHARG. Example: a first line of 120.00 with MINUTCHARG 30.00
                    ' becomes 150.00.
                    aServiceData(index).ServiceData_SV1.dCharged = aServiceData(index).ServiceData_SV1.dCharged + Claim_CLM.dMinutCharg 'bm5 06 001 a
                End If
                'CS 85 restored earlier statement end
                index += 1
            Next

            'LC_AnesthesiaMinutes : nMinUsed from claim form used as NTE qualifier  WAS restored for 
            'bm5 06 001 a
            '0402 e begin
            'cs begin 07 004 g
            If LC_AnesthesiaMinutes AndAlso typeIndex = PRIMARY AndAlso Not CStr(rwClaim("ANESFROM")) = "" Then
                Dim AnesFrom As Date, AnesTo As Date
                Try
                    AnesFrom = Date.ParseExact(CStr(rwClaim("ANESFROM")), "HH:mm", ci)
                Catch ex As Exception
                    AnesFrom = #1/1/1900#
                End Try
                Try
                    AnesTo = Date.ParseExact(CStr(rwClaim("ANESTO")), "HH:mm", ci)
                Catch ex As Exception
                    AnesTo = #1/1/1900#
                End Try
                If Not (AnesFrom = #1/1/1900# Or AnesTo = #1/1/1900#) Then
                    Dim ts As TimeSpan
                    ts = AnesTo.Subtract(AnesFrom)
                    If ts.Ticks < 0 Then
                        ts = ts.Add(New TimeSpan(1, 0, 0, 0))
                    End If
                    ' The note shows TOTMINUTES and the computed span, each formatted ##0, so any
                    ' fraction is rounded to a whole number. Example: TOTMINUTES 60 with 08:30 to
                    ' 09:45 gives =60 MIN-BILLED TIME=75 MIN. The time text itself comes from
                    ' GetTimeMilString.
                    Dim dTotMinuts As Decimal = CDec(rwClaim("TOTMINUTES"))
                    Dim tsMinut As Decimal = ts.TotalMinutes

                    Dim FromTime As String = CStr(rwClaim("ANESFROM"))
                    Dim ToTime As String = CStr(rwClaim("ANESTO"))
                    oAnesthesia_NTE = New Section(MyParent, "oAnesthesia_NTE")
                    oAnesthesia_NTE.Value.Add("NTE*ADD*TIME " & GetTimeMilString(FromTime) & "-" & GetTimeMilString(ToTime) & "=" & dTotMinuts.ToString("##0") & " MIN-BILLED TIME=" & tsMinut.ToString("##0") & " MIN~")

                End If
            End If
            'cs end 07 004 g

        End Sub
    End Class
End Class
