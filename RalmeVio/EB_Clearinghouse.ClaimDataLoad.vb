' Fills a ClaimData object with the 837 claim sections for one claim. It reads the claim, patient,
' insurer and provider rows passed in, and it queries the DM data layer for transactions,
' payments, ambulance data and code lookups. Load first settles which insurer rows describe the
' primary and secondary payers. It then builds the claim-level CLM, DTP, REF, AMT, HI and
' certification sections, then the other-subscriber, referring, rendering, supervising and
' facility sections, and last one ServiceData per transaction. Diagnosis IDs gathered from the
' claim feed both the HI section and each service line's diagnosis pointers, and the anesthesia
' minutes worked out early are passed to every line.
Imports Renci.SshNet
Imports System.Globalization

Partial Public Class EB_Clearinghouse

    Partial Public Class ClaimData

        ''' <summary>
        ''' typeIndex picks which payer this claim is billed to (PRIMARY, SECONDARY, TERTIARY or
        ''' INDEPENDENT) and decides which "other payer" data is loaded. rwPriDet, rwSecDet and
        ''' rwTerDet are the patient's coverage rows for each payer level, and any of them may be
        ''' Nothing. rwBilledInsur is the insurer being billed and supplies most of the format
        ''' switches read below. IsOnly1Pt is only passed through to each ServiceData.Load.
        ''' </summary>
        Public Sub Load(ByVal rwClaim As DataRow, ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow, ByVal typeIndex As Integer, ByVal rwBilledInsur As DataRow, ByVal rwPriDet As DataRow, ByVal rwSecDet As DataRow, ByVal rwTerDet As DataRow, ByVal IsOnly1Pt As Boolean)
            Dim dvAux As DataView
            Dim iServ, iTrans As Integer
            Dim rwCodedMeaning As DataRow
            Dim bIsCodedLab As Boolean
            bIsCodedLab = False
            Dim rwReferring As DataRow
            Dim rwSupervisor As DataRow
            Dim rwRender As DataRow
            Dim rwFacility As DataRow
            Dim strTemp As String

            Dim idClaim, idPatient, idReferring, idPlacOfServ, idRendering As Integer
            Dim rwInsurSub1 As DataRow = Nothing
            Dim rwInsurSub2 As DataRow = Nothing
            Dim rwInsurSVC3002808_5010 As DataRow = Nothing

            ' These IDs are read once and reused as query keys and provider lookups. The Integer
            ' casts assume the columns are never DBNull.
            idClaim = rwClaim.Item("ID")
            idPatient = rwPatient1.Item("ID")
            idPlacOfServ = rwClaim.Item("IDSVPROV")
            idRendering = rwClaim.Item("IDRENDPROV")
            idReferring = rwClaim.Item("IDREFPROV")

            Dim rwIns As DataRow = Nothing

            ' When the claim's detail insurer differs from its primary insurer, the coverage row
            ' of type INDEPENDENT is fetched. It then replaces the primary coverage and insurer
            ' further down.
            If CInt(rwClaim.Item("IDINSURDET")) <> CInt(rwClaim.Item("IDINSURPRI")) Then
                rwIns = DM.GetClaimInsRowByType(rwClaim, INDEPENDENT)
            End If


            ' Each coverage row is resolved to its insurer row through its IDINSUR column.
            ' rwInsurSub1/2 feed the SBR, NM1, facility REF and service-line PB33 values later in
            ' the method.
            If rwPriDet IsNot Nothing Then rwInsurSub1 = DM.Insur.GetRowById(rwPriDet.Item("IDINSUR"))
            If rwSecDet IsNot Nothing Then rwInsurSub2 = DM.Insur.GetRowById(rwSecDet.Item("IDINSUR"))
            If rwTerDet IsNot Nothing Then rwInsurSVC3002808_5010 = DM.Insur.GetRowById(rwTerDet.Item("IDINSUR"))

            ' The replacement happens after the normal lookups, so every later use of rwPriDet and
            ' rwInsurSub1 sees the INDEPENDENT coverage when one was found.
            If rwIns IsNot Nothing Then
                Dim rwInsurSub3 As DataRow = DM.Insur.GetRowById(rwIns.Item("IDINSUR"))
                rwPriDet = rwIns
                rwInsurSub1 = rwInsurSub3
            End If

            If rwBilledInsur IsNot Nothing Then
                ' These flags keep their prior values when the column is DBNull. IsPrintTaxID
                ' later decides whether the supervisor tax-ID REF is written.
                If Not rwBilledInsur.Item("PRNTTAXID") Is DBNull.Value Then IsPrintTaxID = rwBilledInsur.Item("PRNTTAXID")
                If Not rwBilledInsur.Item("REFIDBOX23") Is DBNull.Value Then IsPrintRefID = rwBilledInsur.Item("REFIDBOX23")
            End If

            DM.GetPatientDefData(idPatient)

            ' The supervising-provider row is looked up by the IDSVPROV value held in
            ' idPlacOfServ, not by a place-of-service code.
            rwReferring = DM.Phys.GetRowById2(idReferring, False)
            rwRender = DM.Phys.GetRowById2(idRendering, False)
            rwSupervisor = DM.Phys.GetRowById2(idPlacOfServ, False)

            ' A missing rendering provider is reported through ShowError with the current stack.
            ' Later code reads rwRender's columns directly (CLIAID, ISCOMPANY, BILLNPI, TAXID).
            If rwRender Is Nothing Then
                ShowError("Invalid data in table: PATIENT2" & vbCr & _
                    "Patient: " & DM.Patient.GetFullName(rwPatient1) & " have invalid IDs: " & vbCr & vbCr & _
                    "Please check patient data!" + vbCr + vbCr + GetStack, "System Error 004")
            End If

            rwFacility = DM.Facility.GetRowById2(rwClaim.Item("IDFACILITY"))

            Dim i As Integer
            Dim strAux As String
            Dim dt1, dt2 As Date
            Dim sTimeDiff As TimeSpan
            Dim Cult1 As CultureInfo
            Dim iMinutes As Integer
            Dim dvPayDate As DataView
            Dim dvPaid As DataView
            Dim rwAmbCert As DataRow

            Try
                ' The column check runs on every Load. If TRANSACT lacks IDRENDPROV, the column is
                ' added with default 0. Any failure is only logged through tr, so claim loading
                ' goes on either way.
                If DM.GetData("SHOW COLUMNS FROM TRANSACT LIKE 'IDRENDPROV'", True).Count = 0 Then
                    DM.Execute("ALTER TABLE TRANSACT ADD IDRENDPROV INT NOT NULL DEFAULT 0")
                End If
            Catch ex As Exception
                tr("Unable to ensure TRANSACT.IDRENDPROV: " & ex.Message)
            End Try

            ' All transactions of the claim are read once, with their procedure-code name, type
            ' and ISPRN1500 flag. Ordering by Transact.ID fixes both the order of service lines
            ' and the order the place-of-service loop scans them.
            dvAux = DM.GetData("select Transact.*, PROCCODE.ISPRN1500, PROCCODE.NAME as PROCCODENAME, PROCCODE.TYPE AS PROCTYPE from TRANSACT LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where TRANSACT.IDCLAIMS=" & idClaim.ToString & " order by Transact.ID")


            ' ToTable(True, "PROCTYPE") yields the distinct procedure types. A single "LAB" type
            ' (case- and space-insensitive) is enough to allow the CLIA REF segment later.
            For Each rwCodedMeaning In dvAux.ToTable(True, "PROCTYPE").Rows
                If rwCodedMeaning.Item("PROCTYPE").ToString.Trim.ToUpper = "LAB" Then bIsCodedLab = True
            Next


            ' Claim_CLM is always rebuilt. Its MINUTCHARG value is also added to the first service
            ' line's charge at the end of the method.
            Claim_CLM = New Section_CLM(MyParent, "oClaim_CLM")
            Claim_CLM.dAmount = rwClaim.Item("TOTALCHARG")
            If rwBilledInsur IsNot Nothing Then Claim_CLM.bIsRemoveSlash = rwBilledInsur.Item("ISREMSLASH")
            Claim_CLM.dMinutCharg = rwClaim("MINUTCHARG")
            Claim_CLM.nMinInUnits = rwClaim("MININUNITS")

            ' Each transaction's service-place code is read, falling back to the facility's code
            ' when the transaction has none. Every pass overwrites cPlaceOfServiceCode, so the
            ' last transaction's code wins unless one yields "11", which stops the scan. Example:
            ' codes "22","21" give "21"; codes "22","11","21" give "11". With no transactions the
            ' field is left unset.
            For Each rw As DataRow In dvAux.Table.Rows
                strTemp = DM.ServPl.GetCodeById(rw.Item("IDSERVPL")).Trim

                If (rwFacility IsNot Nothing) AndAlso (strTemp.Trim.Length = 0) Then
                    strTemp = DM.ServPl.GetCodeById(rwFacility.Item("IDSERVPL")).Trim
                End If
                Claim_CLM.cPlaceOfServiceCode = strTemp
                If strTemp = "11" Then Exit For
            Next
            strTemp = Nothing
            Claim_CLM.cPAN = CStr(rwPatient1.Item("PAN")).Trim
            Claim_CLM.bSignatureOnFile = rwPatient2.Item("ISSIGN")


            ' Only an exact "Y" (after trimming) in ASSIGNMENT marks the claim as accepted. Any
            ' other value, including blank, gives False. rwBilledInsur must not be Nothing from
            ' here on.
            If CStr(rwBilledInsur.Item("ASSIGNMENT")).Trim = "Y" Then
                Claim_CLM.bAccepted = True
            Else
                Claim_CLM.bAccepted = False
            End If

            Claim_CLM.nConditionReleated = rwClaim.Item("IDCLACON")
            ' For Medicaid payers, a date of service 90 or more whole days before today sets delay
            ' code 11. Example: DOS 95 days ago gives Days = 95, so the code is set; 89 days
            ' leaves it unset.
            If CInt(rwBilledInsur.Item("PB33")) = DM.InsTypePB33.IdMedicaid Then
                Dim d As Date = rwClaim.Item("DOS")
                Dim sltTm As TimeSpan = Today.Subtract(d)

                If sltTm.Days >= 90 Then Claim_CLM.nDelayCode = 11
            End If

            ' A positive IDSTATE is resolved to its state CODE. Zero or negative gives an empty
            ' state.
            If rwInt(rwClaim, "IDSTATE") > 0 Then
                Claim_CLM.cState = rwStr(DM.States.GetRowById2(rwClaim.Item("IDSTATE")), "CODE").Trim
            Else
                Claim_CLM.cState = ""
            End If
            Claim_CLM.nClaimNumber = 0

            ' These feed the claim-ID logic inside Section_CLM: ISUSECHAR chooses whether the
            ' STARTCHAR prefix is used, and CLAIMSNTXT is the claim number text.
            Claim_CLM.IsClaimId = rwBilledInsur.Item("ISUSECHAR")
            Claim_CLM.cStartChar = rwBilledInsur.Item("STARTCHAR").ToString.Trim
            Claim_CLM.sClaimId = rwClaim.Item("CLAIMSNTXT").ToString.Trim
            Claim_CLM.rwBilledInsur = rwBilledInsur
            Claim_CLM.nClaimFreqCode = rwClaim.Item("IDCLMFREQ")

            ' Admission date
            If CDate(rwClaim.Item("HOSPFROM")) <> #12/30/1899# Then
                oDateHospFrom_DTP = New Section_DTP(MyParent, "oDateHospFrom_DTP")
                oDateHospFrom_DTP.nType = DTP_Type.Admission
                oDateHospFrom_DTP.dDate = rwClaim.Item("HOSPFROM")
            End If

            ' Discharge date
            If CDate(rwClaim.Item("HOSPTO")) <> #12/30/1899# Then
                oDateHospTo_DTP = New Section_DTP(MyParent, "oDateHospTo_DTP")
                oDateHospTo_DTP.nType = DTP_Type.Discharge
                oDateHospTo_DTP.dDate = rwClaim.Item("HOSPTO")
            End If

            ' LOCDATE, FIRSTDATE, ACUTEMAN, LASTSEEN and CURRILLNES may be DBNull. Each is checked
            ' for DBNull first and then for the empty-date marker before its DTP section is built.
            If Not rwClaim.Item("LOCDATE") Is DBNull.Value Then
                If CDate(rwClaim.Item("LOCDATE")) <> #12/30/1899# Then
                    oDateAccident_DTP = New Section_DTP(MyParent, "oDateAccident_DTP")
                    oDateAccident_DTP.nType = DTP_Type.LocDate
                    oDateAccident_DTP.dDate = rwClaim.Item("LOCDATE")
                End If
            End If

            If Not rwClaim.Item("FIRSTDATE") Is DBNull.Value Then
                If CDate(rwClaim.Item("FIRSTDATE")) <> #12/30/1899# Then
                    oDateFirstDate_DTP = New Section_DTP(MyParent, "oDateFirstDate_DTP")
                    oDateFirstDate_DTP.nType = DTP_Type.DateFirstDate
                    oDateFirstDate_DTP.dDate = rwClaim.Item("FIRSTDATE")
                End If
            End If

            If Not rwClaim.Item("ACUTEMAN") Is DBNull.Value Then
                If CDate(rwClaim.Item("ACUTEMAN")) <> #12/30/1899# Then
                    oDateAcuteMan_DTP = New Section_DTP(MyParent, "oDateAcuteMan_DTP")
                    oDateAcuteMan_DTP.nType = DTP_Type.DateAcuteMan
                    oDateAcuteMan_DTP.dDate = rwClaim.Item("ACUTEMAN")
                End If
            End If

            If Not rwClaim.Item("LASTSEEN") Is DBNull.Value Then
                If CDate(rwClaim.Item("LASTSEEN")) <> #12/30/1899# Then
                    oDateLastSeen_DTP = New Section_DTP(MyParent, "oDateLastSeen_DTP")
                    oDateLastSeen_DTP.nType = DTP_Type.DateLastSeen
                    oDateLastSeen_DTP.dDate = rwClaim.Item("LASTSEEN")
                End If
            End If

            If Not rwClaim.Item("CURRILLNES") Is DBNull.Value Then
                If CDate(rwClaim.Item("CURRILLNES")) <> #12/30/1899# Then
                    oDateCurIllness_DTP = New Section_DTP(MyParent, "oDateCurIllness_DTP")
                    oDateCurIllness_DTP.nType = DTP_Type.DateCurIllness
                    oDateCurIllness_DTP.dDate = rwClaim.Item("CURRILLNES")
                End If
            End If

            ' Spinal manipulation service (CR2)
            If CInt(rwClaim.Item("CONDINDEX")) > 0 Then
                oSpinalManipulationService_CR2 = New Section_CR2(MyParent, "oSpinalManipulationService_CR2")
                Select Case CInt(rwClaim.Item("CONDINDEX"))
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

                oSpinalManipulationService_CR2.IsXRay = rwClaim.Item("ISXRAYS")
                ' The receiver is taken from the parent's Medicare settings, whatever payer is
                ' billed.
                oSpinalManipulationService_CR2.Clearinghouse = MyParent.Medicare.Receiver
            End If

            ' For secondary claims, the latest PNBDATE of the matching PAYNADJ rows becomes the
            ' primary-paid date. The aggregate always returns one row, whose value is DBNull when
            ' no payment matches. In that case the DTP section exists but its type and date stay
            ' unset.
            If typeIndex = SECONDARY Then
                oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")

                dvPayDate = DM.GetData("select max(pnbdate) as PAYDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & idClaim.ToString)

                If (dvPayDate.Table.Rows.Count = 1) AndAlso (Not dvPayDate.Table.Rows(0).Item("PAYDATE") Is DBNull.Value) Then
                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                    oDatePrimaryPaid_DTP.dDate = dvPayDate.Table.Rows(0).Item("PAYDATE")
                End If
            End If


            ' Prior authorization
            strAux = DM.PriorAut.GetCodeById(rwClaim.Item("IDPRIORAUT"))

            If strAux.Trim.Length > 0 Then
                oPriorAut_REF = New Section_REF(MyParent, "oPriorAut_REF")
                oPriorAut_REF.nType = REF_Type.PriorAuthorization_G1
                oPriorAut_REF.cCode = strAux.Trim
            End If

            ' Original reference number for replacement or void claims
            If ((CInt(rwClaim.Item("IDCLMFREQ")) = C_ID_CLAIM_FREQ_REPLACEMENT_7) Or (CInt(rwClaim.Item("IDCLMFREQ")) = C_ID_CLAIM_FREQ_VOID_8)) AndAlso _
               (rwClaim.Item("CLMFREQREF").ToString.Trim <> "") Then


                oOriginalRefNumber_REF = New Section_REF(MyParent, "oOriginalRefNumber_REF")
                oOriginalRefNumber_REF.nType = REF_Type.Replacement_F8
                oOriginalRefNumber_REF.cCode = rwClaim.Item("CLMFREQREF").ToString.Trim
            End If


            ' The CLIA number is sent as a raw REF*X4 line only when the rendering provider has
            ' one and at least one transaction is a LAB procedure.
            If (rwRender.Item("CLIAID").ToString.Trim <> "") And bIsCodedLab Then
                CliaId = New Section(MyParent, "oCliaId")
                CliaId.Value.Add("REF*X4*" & rwRender.Item("CLIAID").ToString.Trim & "~")
            End If

            ' The anesthesia span is parsed as 24-hour "HH:mm" in the current culture. An
            ' unparsable time becomes the empty-date marker, and then the span is skipped and
            ' iMinutes stays 0.
            Cult1 = CultureInfo.CurrentCulture
            iMinutes = 0

            If CStr(rwClaim.Item("ANESFROM")).Trim <> "" Then
                Try
                    dt1 = Date.ParseExact(CStr(rwClaim.Item("ANESFROM")), "HH:mm", Cult1)
                Catch ex As Exception
                    dt1 = #12/30/1899#
                End Try

                Try
                    dt2 = Date.ParseExact(CStr(rwClaim.Item("ANESTO")), "HH:mm", Cult1)
                Catch ex As Exception
                    dt2 = #12/30/1899#
                End Try

                If Not ((dt1 = #12/30/1899#) Or (dt2 = #12/30/1899#)) Then
                    sTimeDiff = dt2.Subtract(dt1)

                    ' A negative span means the end time is past midnight, so one day is added.
                    ' Example: 23:30 to 01:15 gives -22:15, plus 24:00 = 1:45, so iMinutes = 105.
                    ' Convert.ToInt32 rounds fractional minutes.
                    If sTimeDiff.Ticks < 0 Then
                        sTimeDiff = sTimeDiff.Add(New TimeSpan(1, 0, 0, 0)) '(days, hrs, min, sec)
                    End If

                    iMinutes = Convert.ToInt32(sTimeDiff.TotalMinutes)

                End If
            End If

            ' Box 19 note
            If rwClaim("BOX19").ToString.Trim <> "" Then
                PatDefBox19 = New Section(MyParent, "PatDefBox19")
                PatDefBox19.Value.Add("NTE*ADD*" & rwClaim("BOX19").ToString.Trim & "~")
            End If


            strAux = "SELECT * FROM CLAIMSAMBULANCE WHERE IDCLAIMS = " + idClaim.ToString

            ' At most one ambulance row is used per claim. When none exists, the CR1, CR2 and CRC
            ' sections below are not created.
            rwAmbCert = DM.GetDataRow(strAux)

            If Not rwAmbCert Is Nothing Then

                ' Ambulance certification (CR1)
                oAmbulanceCertification_CR1 = New Section_CR1(MyParent, "oAmbulanceCertification_CR1")

                oAmbulanceCertification_CR1.Weight = rwAmbCert.Item("WEIGHT")

                ' The stored IDs are 1-based positions into the code arrays, so 1 picks element 0,
                ' and 0 means "none" and leaves the field unset. Example: IDTRNSCODE = 3 takes
                ' element 2 of arTrnsCodes.
                If CInt(rwAmbCert.Item("IDTRNSCODE")) > 0 Then oAmbulanceCertification_CR1.TransportCode = (New arTrnsCodes)(CInt(rwAmbCert.Item("IDTRNSCODE")) - 1).Code
                If CInt(rwAmbCert.Item("IDTRNSRSN")) > 0 Then oAmbulanceCertification_CR1.TransportCodeReason = (New arTrnsReCodes)(CInt(rwAmbCert.Item("IDTRNSRSN")) - 1).Code
                oAmbulanceCertification_CR1.Miles = rwAmbCert.Item("MILES")
                oAmbulanceCertification_CR1.RoundTripDesc = rwAmbCert.Item("ROUNDDESC").ToString().Trim()
                oAmbulanceCertification_CR1.StretcherDesc = rwAmbCert.Item("STRETDESC").ToString().Trim()
                oAmbulanceCertification_CR1.IsCompany = rwRender.Item("ISCOMPANY")

                ' Chiropractic certification (CR2)
                oChiropracticCertification_CR2 = New Section_CR2(MyParent, "oChiropracticCertification_CR2")

                If CInt(rwAmbCert.Item("IDNATCOND")) > 0 Then oChiropracticCertification_CR2.NatureOfCondition = (New arNatCondCodes)(CInt(rwAmbCert.Item("IDNATCOND")) - 1).Code
                oChiropracticCertification_CR2.PatientCondition = rwAmbCert.Item("PATCOND").ToString().Trim
                oChiropracticCertification_CR2.IsXRay = rwAmbCert.Item("ISXRAY")

                ' Conditions indicator (CRC)
                oConditionsIndicator_CRC = New Section_CRC(MyParent, "oConditionsIndicator_CRC")

                oConditionsIndicator_CRC.IsCertification = rwAmbCert.Item("ISCERT")


                ' Up to five ambulance condition codes are set independently. A zero ID leaves
                ' that slot empty without shifting the later ones forward.
                If CInt(rwAmbCert.Item("IDAMBCOND1")) > 0 Then oConditionsIndicator_CRC.Cond1Code = (New arAmbCondCodes)(CInt(rwAmbCert.Item("IDAMBCOND1")) - 1).Code.ToString
                If CInt(rwAmbCert.Item("IDAMBCOND2")) > 0 Then oConditionsIndicator_CRC.Cond2Code = (New arAmbCondCodes)(CInt(rwAmbCert.Item("IDAMBCOND2")) - 1).Code.ToString
                If CInt(rwAmbCert.Item("IDAMBCOND3")) > 0 Then oConditionsIndicator_CRC.Cond3Code = (New arAmbCondCodes)(CInt(rwAmbCert.Item("IDAMBCOND3")) - 1).Code.ToString
                If CInt(rwAmbCert.Item("IDAMBCOND4")) > 0 Then oConditionsIndicator_CRC.Cond4Code = (New arAmbCondCodes)(CInt(rwAmbCert.Item("IDAMBCOND4")) - 1).Code.ToString
                If CInt(rwAmbCert.Item("IDAMBCOND5")) > 0 Then oConditionsIndicator_CRC.Cond5Code = (New arAmbCondCodes)(CInt(rwAmbCert.Item("IDAMBCOND5")) - 1).Code.ToString

                oConditionsIndicator_CRC.IsCompany = rwRender.Item("ISCOMPANY")


            End If

            ' The sum of the PAYNADJ amounts with PNBTYPE=1 and PNBTYPE2=3 is sent as the
            ' patient-paid AMT. This happens only when the sum is positive and the billed
            ' insurer's ISPAYM1500 flag is set.
            dvPaid = DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where PNBTYPE=1 and PNBTYPE2=3 and IDCLAIMS=" + idClaim.ToString)

            If (dvPaid.Table.Rows.Count = 1) AndAlso (Not dvPaid.Table.Rows(0).Item("AMOUNT") Is DBNull.Value) Then
                Dim dPaid As Decimal

                dPaid = dvPaid.Table.Rows(0).Item("AMOUNT")
                If (dPaid > 0) AndAlso rwBilledInsur.Item("ISPAYM1500") Then
                    oPaid_AMT = New Section_AMT(MyParent, "oPaid_AMT")
                    oPaid_AMT.nAmountQualifier = AMTAmountQualifier.PatientAmountPaid
                    oPaid_AMT.nPaid = dPaid
                End If
            End If


            ' The six claim diagnosis slots are collected in slot order, dropping zeros and
            ' repeats. The list's 1-based positions are the pointer numbers the service lines use
            ' later. Example: slots 40,17,40,0,55,0 give [40,17,55].
            Dim aDiagData As New ArrayList

            For i = 1 To 6
                If (CInt(rwClaim.Item("IDDIAGNOS" & i.ToString)) > 0) Then
                    If Not aDiagData.Contains(CInt(rwClaim.Item("IDDIAGNOS" & i.ToString))) Then
                        aDiagData.Add(CInt(rwClaim.Item("IDDIAGNOS" & i.ToString)))
                    End If
                End If
            Next

            ' Acute condition
            If CInt(rwClaim.Item("CONDINDEX")) <> 0 Then
                oAcuteCond_DTP = New Section_ACUTE_COND(MyParent, "Acute Condition")
                oAcuteCond_DTP.nCondIndex = rwClaim.Item("CONDINDEX")
                oAcuteCond_DTP.lXRay = rwClaim.Item("ISXRAYS")
            End If

            ' Medical record number
            If (rwPatient1.Item("PATRECNUM").ToString.Trim <> "") Then

                oMedicalRecord_REF = New Section_REF(MyParent, "oMedical Record #")
                oMedicalRecord_REF.nType = REF_Type.MedicalRecord_EA
                oMedicalRecord_REF.MedicalRecord = rwPatient1.Item("PATRECNUM").ToString.Trim
            End If

            Dim iDiag As Integer

            ' HI is always created, even when no diagnosis has a code.
            Diagnoses_HI = New Section_HI(MyParent, "Diagnoses_HI")
            Diagnoses_HI.cDiagnosisCodes = ""
            i = 0

            ' Dots are stripped from each code. The first non-empty code is prefixed with ":" and
            ' each later one with "*BF:". Example: codes "A1.2" and "B34" give ":A12*BF:B34".
            ' Codes that come back empty are skipped, but i still counts them.
            For Each iDiag In aDiagData
                i = i + 1
                strTemp = DM.Diagnos.GetCodeById(iDiag).Replace(".", "").Trim

                If strTemp.Length > 0 Then
                    If Diagnoses_HI.cDiagnosisCodes.Length > 0 Then
                        Diagnoses_HI.cDiagnosisCodes = Diagnoses_HI.cDiagnosisCodes & "*" & "BF:" & strTemp
                    Else
                        Diagnoses_HI.cDiagnosisCodes = Diagnoses_HI.cDiagnosisCodes & ":" & strTemp
                    End If
                End If
            Next

            ' The REF 6R section always gets the billed insurer's start-letter settings, the claim
            ' serial number and the rendering provider's PROVCODEID. Section_REF decides how these
            ' combine.
            Dim rwRenderingProv As DataRow = DM.Phys.GetRowById(rwClaim.Item("IDRENDPROV"))
            Dim strClaimStartChar As String = rwBilledInsur.Item("STARTCHAR").ToString.Trim
            Dim isRenSecIdentUse As Boolean = rwBilledInsur.Item("ISUSECHAR")
            Dim strRenSecIdent As String = rwRenderingProv.Item("PROVCODEID").ToString.Trim
            oProvCodeId = New Section_REF(MyParent, "ProvCodeId_6R")
            oProvCodeId.nType = REF_Type.ClaimId_6R
            oProvCodeId.rwBilledInsur = rwBilledInsur
            oProvCodeId.ClaimIdStartLetter = strClaimStartChar
            oProvCodeId.ClaimSerialNumber = rwClaim.Item("CLAIMSN")
            oProvCodeId.ProvCodeId = strRenSecIdent
            oProvCodeId.IsUseIdStartLetter = isRenSecIdentUse

            ' Other subscriber information
            If rwSecDet IsNot Nothing Then
                Dim isActive As Boolean = False

                isActive = rwSecDet.Item("ISACTIVE")
                If (typeIndex = PRIMARY) Or (typeIndex = SECONDARY) Then
                    oSecondaryBirthDate_DMG = New Section_DMG(MyParent, "oSecondaryBirthDate_DMG")

                    If rwSecDet IsNot Nothing Then
                        ' ASSAME means the insured is the patient, so the patient's DOB and sex
                        ' are used. Otherwise the coverage row's own DOB and SEX are used.
                        If rwSecDet.Item("ASSAME") Then
                            oSecondaryBirthDate_DMG.dBirthday = rwPatient2.Item("DOB")
                            oSecondaryBirthDate_DMG.cSex = CStr(rwPatient2.Item("SEX")).Trim
                        Else
                            oSecondaryBirthDate_DMG.dBirthday = rwSecDet.Item("DOB")
                            oSecondaryBirthDate_DMG.cSex = CStr(rwSecDet.Item("SEX")).Trim
                        End If
                    End If

                    ' Loop 2320 SBR
                    oSecondaryMedigap_SBR = New Section_SBR(MyParent, "oSecondaryMedigap_SBR")
                    Select Case typeIndex
                        ' On a primary claim the other payer is the secondary one (SBR S). Its
                        ' insurance type code is the coverage row's IDRSNCODE when the secondary
                        ' insurer is Medicare and IDRSNCODE is positive, and in that case
                        ' IsSecondaryMedicare is set. In every other case the type code is the
                        ' insurer's PB33 code.
                        Case PRIMARY
                            oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Secondary_SBR_S
                            If rwSecDet IsNot Nothing Then
                                MyParent.LoadDataRelationSection_SBR(oSecondaryMedigap_SBR, rwSecDet, rwInsurSub2)
                                oSecondaryMedigap_SBR.InsurGroup = CStr(rwSecDet.Item("IDNO")).Trim
                                If CInt(rwInsurSub2.Item("PB33")) = DM.InsTypePB33.IdMedicare Then
                                    If CInt(rwSecDet.Item("IDRSNCODE")) > 0 Then
                                        oSecondaryMedigap_SBR.nInsuranceTypeCode = rwSecDet.Item("IDRSNCODE").ToString
                                        oSecondaryMedigap_SBR.IsSecondaryMedicare = True
                                    Else
                                        oSecondaryMedigap_SBR.nInsuranceTypeCode = DM.InsTypePB33.GetCodeById(rwInsurSub2.Item("PB33"))
                                    End If
                                Else
                                    oSecondaryMedigap_SBR.nInsuranceTypeCode = DM.InsTypePB33.GetCodeById(rwInsurSub2.Item("PB33"))
                                End If
                                If CInt(rwInsurSub2.Item("PB33")) = DM.InsTypePB33.IdMedicare Then
                                    oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Medicare_MB
                                End If
                            End If
                        ' On a secondary claim the other payer is the primary one (SBR P). That is
                        ' the INDEPENDENT coverage when it replaced rwPriDet earlier. TERTIARY
                        ' claims get an SBR with no data set here.
                        Case SECONDARY
                            oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Primary_SBR_P
                            If rwPriDet IsNot Nothing Then
                                MyParent.LoadDataRelationSection_SBR(oSecondaryMedigap_SBR, rwPriDet, rwInsurSub1)
                                oSecondaryMedigap_SBR.InsurGroup = CStr(rwPriDet.Item("IDNO")).Trim
                                oSecondaryMedigap_SBR.nInsuranceTypeCode = DM.InsTypePB33.GetCodeById(rwInsurSub1.Item("PB33"))
                            End If

                        Case TERTIARY

                    End Select
                End If

                ' For claims that are neither primary nor independent, allowed and approved
                ' amounts are both total charge minus primary adjustments. Example: TOTALCHARG 200
                ' and adjustments 60 give 140 in both AMT sections.
                If (typeIndex <> PRIMARY) And (typeIndex <> INDEPENDENT) Then
                    ' Allowed amount (836-SBR-01)
                    Dim dTotalCharg, dPaid, dRes As Decimal

                    dTotalCharg = rwClaim.Item("TOTALCHARG")
                    dPaid = DM.GetPaynAdjAmount(idClaim, CN_ADJUSTMENTS_3, CN_PRIMARY_1)
                    dRes = dTotalCharg - dPaid

                    oClaimAllowedAmount_AMT = New Section_AMT(MyParent, "oClaimAllowedAmount")
                    oClaimAllowedAmount_AMT.nAmountQualifier = AMTAmountQualifier.AllowedAmount
                    oClaimAllowedAmount_AMT.nPaid = dRes

                    oClaimApprovedAmount_AMT = New Section_AMT(MyParent, "oClaimApprovedAmount")
                    oClaimApprovedAmount_AMT.nAmountQualifier = AMTAmountQualifier.ApprovedAmount
                    oClaimApprovedAmount_AMT.nPaid = dRes
                End If


                ' Secondary insurance 837 2320 OI
                oSecondaryMedigap2_SBR = New Section_OI(MyParent, "oSecondaryMedigap2_SBR")
                ' Secondary insurance 837 2330B
                oSecondaryMedigapInsured = New Section_NM1(MyParent, "oSecondaryMedigapInsured")
                oSecondaryMedigapInsured.nType = EntityIdentifierCode.Insured

                ' The insured and payer NM1 sections describe the primary coverage on secondary
                ' claims and the secondary coverage otherwise. When the insured is not the
                ' patient, the name comes from the coverage row's FIRSTNAM column and the middle
                ' name is left empty.
                If typeIndex = SECONDARY Then
                    If rwPriDet.Item("ASSAME") Then
                        oSecondaryMedigapInsured.cLastName = CStr(rwPatient1.Item("LASTNAME")).Trim
                        oSecondaryMedigapInsured.cFirstName = CStr(rwPatient1.Item("FIRSTNAME")).Trim
                        oSecondaryMedigapInsured.cMiddleName = CStr(rwPatient1.Item("MIDDLENAME")).Trim
                    Else
                        oSecondaryMedigapInsured.cLastName = CStr(rwPriDet.Item("LASTNAME")).Trim
                        oSecondaryMedigapInsured.cFirstName = CStr(rwPriDet.Item("FIRSTNAM")).Trim
                        oSecondaryMedigapInsured.cMiddleName = ""
                    End If
                    oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                    oSecondaryMedigapInsured.cID = CStr(rwPriDet.Item("IDNO")).Trim

                    oSecondaryMedigapInsurance = New Section_NM1(MyParent, "oSecondaryMedigapInsurance")
                    oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                    oSecondaryMedigapInsurance.cLastName = CStr(rwInsurSub1.Item("NAME")).Trim
                    oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                    oSecondaryMedigapInsurance.cID = CStr(rwInsurSub1.Item("IDENTIF")).Trim
                    oSecondaryMedigapInsurance.cIdentificationCode = ""
                Else
                    If Not (rwSecDet Is Nothing) Then
                        If rwSecDet.Item("ASSAME") Then
                            oSecondaryMedigapInsured.cLastName = CStr(rwPatient1.Item("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwPatient1.Item("FIRSTNAME")).Trim
                            oSecondaryMedigapInsured.cMiddleName = CStr(rwPatient1.Item("MIDDLENAME")).Trim
                        Else
                            oSecondaryMedigapInsured.cLastName = CStr(rwSecDet.Item("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwSecDet.Item("FIRSTNAM")).Trim
                            oSecondaryMedigapInsured.cMiddleName = ""
                        End If
                        oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                        oSecondaryMedigapInsured.cID = CStr(rwSecDet.Item("IDNO")).Trim

                        oSecondaryMedigapInsurance = New Section_NM1(MyParent, "oSecondaryMedigapInsurance")
                        oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                        oSecondaryMedigapInsurance.cLastName = CStr(rwInsurSub2.Item("NAME")).Trim
                        oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                        oSecondaryMedigapInsurance.cID = CStr(rwInsurSub2.Item("IDENTIF")).Trim
                        oSecondaryMedigapInsurance.cIdentificationCode = ""
                    End If
                End If

                ' Secondary insurance company address N3/N4
                If (typeIndex = SECONDARY) Or isActive Then
                    If Not rwInsurSub2 Is Nothing AndAlso rwInsurSub2.Item("ISSECADDR") Then
                        oSecInsAddress_N3 = New Section_N3(MyParent, "oSecInsAddress_N3")
                        oSecInsAddress_N3.cAddress1 = CStr(rwInsurSub2.Item("ADDRESS")).Trim
                        oSecInsAddress_N3.cAddress2 = CStr(rwInsurSub2.Item("ADDRESS2")).Trim

                        oSecInsCity_N4 = New Section_N4(MyParent, "oSecInsCity_N4")
                        oSecInsCity_N4.cCity = CStr(rwInsurSub2.Item("CITY")).Trim
                        oSecInsCity_N4.cZipCode = CStr(rwInsurSub2.Item("ZIP")).Trim
                        oSecInsCity_N4.cZipExt = CStr(rwInsurSub2.Item("ZIPEXT")).Trim
                        oSecInsCity_N4.cState = DM.States.GetCodeById(rwInsurSub2.Item("IDSTATE"))

                    End If


                End If
            End If
            ' Payer paid and/or adjustments
            Dim dPrimaryPaid As Decimal

            ' dPrimaryPaid stays 0 except on secondary claims with matching payments.
            dPrimaryPaid = 0

            ' Primary Payer Paid and Adjustments
            If typeIndex = SECONDARY Then


                ' On secondary claims, the sum of PAYNADJ rows with PNBTYPE=1 and PNBTYPE2 of 1 or
                ' 7 is the payer-paid AMT. A DBNull sum, meaning no matching rows, creates no
                ' section.
                dvPaid = DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where (PNBTYPE=1) and (PNBTYPE2=1 or PNBTYPE2=7) and IDCLAIMS = " + idClaim.ToString)

                DM.GetData("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ WHERE (PNBTYPE=2) and (PNBTYPE2=1) AND IDCLAIMS = " & idClaim.ToString)

                If (dvPaid.Table.Rows.Count = 1) AndAlso (Not dvPaid.Table.Rows(0).Item("AMOUNT") Is DBNull.Value) Then

                    dPrimaryPaid = dvPaid.Table.Rows(0).Item("AMOUNT")

                    oPrimaryPaid_AMT = New Section_AMT(MyParent, "oPrimaryPaid_AMT")

                    oPrimaryPaid_AMT.nAmountQualifier = AMTAmountQualifier.PayerAmountPaid
                    oPrimaryPaid_AMT.nPaid = dPrimaryPaid
                End If
            End If


            ' Referring provider 837 2310A
            If Not rwReferring Is Nothing Then
                oRefProvData_NM1 = New Section_NM1(MyParent, "oRefProvData_NM1")

                If CInt(rwReferring.Item("ID")) = 0 Then
                    oRefProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oRefProvData_NM1.nType = EntityIdentifierCode.ReferringProvider
                End If

                oRefProvData_NM1.cLastName = CStr(rwReferring.Item("LASTNAME")).Trim
                oRefProvData_NM1.cFirstName = CStr(rwReferring.Item("FIRSTNAME")).Trim
                oRefProvData_NM1.cMiddleName = CStr(rwReferring.Item("MIDDLENAME")).Trim

                ' The tax ID is sent as SSN or EIN per TAXISSSN. A non-blank NPI then overrides
                ' nCodeID with the NPI qualifier, while cID keeps the tax ID.
                If CStr(rwReferring.Item("TAXID")).Trim.Length > 0 Then
                    If rwReferring.Item("TAXISSSN") Then
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderSSN
                    Else
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderEIN
                    End If
                    oRefProvData_NM1.cID = CStr(rwReferring.Item("TAXID")).Trim
                Else
                    oRefProvData_NM1.nCodeID = CodeID.NONE
                End If

                If CStr(rwReferring.Item("PROVNPI")).Trim <> "" Then
                    oRefProvData_NM1.nCodeID = CodeID.IsNPICode
                    oRefProvData_NM1.NPICode = CStr(rwReferring.Item("PROVNPI")).Trim
                End If

            End If

            ' RefData uses the primary insurer's PB33 type, and the secondary REF uses the
            ' secondary insurer. The latter is built only for a real referring provider (ID > 0).
            If (Not rwReferring Is Nothing) AndAlso (Not rwInsurSub1 Is Nothing) Then RefData = GetRefData("RefData", rwReferring, rwInsurSub1.Item("PB33"))
            ' Referring provider secondary identification
            If (Not rwReferring Is Nothing) AndAlso Not rwInsurSub2 Is Nothing AndAlso (CInt(rwReferring.Item("ID")) > 0) Then
                oRefferingSecondaryIdentification_REFXX = MyParent.NewSecInsId3(rwReferring, rwInsurSub2)
            End If


            ' Rendering provider 837 Loop 2310B
            If Not rwRender Is Nothing Then
                Dim s1, s2 As String
                ' When the billed insurer's RENDINSRV flag is off, the rendering NM1*82 segment is
                ' assembled here as raw text. Entity type 2 with the company name is used for
                ' companies, and type 1 with last/first/middle names for persons. Example: person
                ' Smith John, no middle name, with NPI gives "NM1*82*1*Smith*John****XX*" followed
                ' by the NPI and "~".
                If Not CBool(rwBilledInsur.Item("RENDINSRV")) Then

                    s1 = DM.GetPhysInsIdCode(rwRender.Item("ID"), rwBilledInsur.Item("ID"), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim
                    s2 = DM.GetPhysInsIdCode(rwRender.Item("ID"), rwBilledInsur.Item("ID"), bsDbfDatasetPhys.IDType.ID33).Trim
                    oRendProvData = New Section(MyParent, "RendProvData")
                    oRendProvData.Value.Add("NM1*82*")
                    If rwRender.Item("ISCOMPANY") Then
                        oRendProvData.Value.Add("2" & "*")
                        oRendProvData.Value.Add(CStr(rwRender.Item("COMPANYNAM")).Trim & "*")
                        oRendProvData.Value.Add("****")
                    Else
                        oRendProvData.Value.Add("1" & "*")
                        oRendProvData.Value.Add(CStr(rwRender.Item("LASTNAME")).Trim & "*")
                        If CStr(rwRender.Item("FIRSTNAME")).Trim <> "" Then
                            oRendProvData.Value.Add(CStr(rwRender.Item("FIRSTNAME")).Trim & "*")
                        Else
                            oRendProvData.Value.Add("*")
                        End If
                        oRendProvData.Value.Add(CStr(rwRender.Item("MIDDLENAME")).Trim & "***")
                    End If

                    ' With an NPI on file, the ID is s2 (the provider's ID33 code for this
                    ' insurer) when non-blank, otherwise the NPI. Both branches of the s1 test
                    ' give the same output, so only s2 matters. Without an NPI, the tax ID goes
                    ' out with qualifier 34 for SSN or 24 for EIN. With neither, the segment ends
                    ' without an ID.
                    If CStr(rwRender.Item("PROVNPI")).Trim <> "" Then
                        If s1 = "" Then
                            If s2 = "" Then
                                oRendProvData.Value.Add("XX" & "*" & CStr(rwRender.Item("PROVNPI")).Trim)
                            Else
                                oRendProvData.Value.Add("XX" & "*" & s2.Trim)
                            End If
                        Else
                            If s2 = "" Then
                                oRendProvData.Value.Add("XX" & "*" & CStr(rwRender.Item("PROVNPI")).Trim)
                            Else
                                oRendProvData.Value.Add("XX" & "*" & s2.Trim)
                            End If
                        End If
                    Else
                        If CStr(rwRender.Item("TAXID")).Trim <> "" Then
                            If rwRender.Item("TAXISSSN") Then
                                oRendProvData.Value.Add("34" & "*" & CStr(rwRender.Item("TAXID")).Trim)
                            Else
                                oRendProvData.Value.Add("24" & "*" & CStr(rwRender.Item("TAXID")).Trim)
                            End If
                        End If
                    End If
                    oRendProvData.Value.Add("~")
                End If

                strTemp = CStr(rwRender.Item("TAXONOMY")).Trim

                ' A rendering taxonomy PRV is written only when a taxonomy exists and the billed
                ' insurer has neither ISNOTTAXN nor ISPRNTTAXO set.
                If (strTemp <> "") And Not CBool(rwBilledInsur.Item("ISNOTTAXN")) AndAlso Not CBool(rwBilledInsur.Item("ISPRNTTAXO")) Then
                    oTaxonomy_PRV = New Section_PRV(MyParent, "oTaxonomy_PRV", strTemp)
                    oTaxonomy_PRV.sectionLocation = TaxonomyLocation.RenderingProviderSection
                End If


                Insur24J = MyParent.GetInsur24J(rwRender, rwPatient2, "Insur24J", True)

                If Not rwBilledInsur Is Nothing Then
                    ' The rendering secondary REF is built only when the billed insurer row has a
                    ' positive ID.
                    If CInt(rwBilledInsur.Item("ID")) > 0 Then
                        oRenderingSecondaryIdentification_REF = MyParent.NewSecInsId(idRendering, rwPatient2, rwRender, "oRenderingSecondaryIdentification_REF")
                    End If
                End If
            End If

            ' Supervisor tax id
            If (CStr(rwRender.Item("BILLNPI")).Trim <> "") And (CStr(rwRender.Item("BILLNPI")).Trim <> "") Then

                If (CStr(rwRender.Item("TAXID")).Trim <> "") AndAlso Not IsPrintTaxID Then

                    SuperViser2 = New Section(MyParent, "SuperViser2")
                    If rwRender.Item("TAXISSSN") Then
                        SuperViser2.Value.Add("REF*SY*" & CStr(rwRender.Item("TAXID")).Trim & "~")
                    Else
                        SuperViser2.Value.Add("REF*EI*" & CStr(rwRender.Item("TAXID")).Trim & "~")
                    End If
                End If
            End If

            ' Supervisor secondary identification
            oSuperviserSecondaryIdentification_REFXX = New Section_REF(MyParent, "oSuperviserSecondaryIdentification_REFXX")
            oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.RenderingIdentification_XX
            oSuperviserSecondaryIdentification_REFXX.XXCode = DM.InsTypePB33.GetCodeById(rwInsurSub1.Item("PB33"))
            strTemp = DM.Phys.GetIDByInsType(rwClaim.Item("IDRENDPROV"), 7, bsDbfDatasetPhys.IDType.ID24JElectronic)
            oSuperviserSecondaryIdentification_REFXX.cCode = strTemp

            If oSuperviserSecondaryIdentification_REFXX.cCode.Trim.Length = 0 Then
                oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.NoValue
            End If

            Dim bPatAtBox32 As Boolean = False

            ' Patient-at-box-32 mode requires the billed insurer's ISPATBOX32 flag and a facility
            ' service-place code of "12". In that mode the facility NM1, N3 and N4 carry the
            ' patient's name and address in place of the facility's.
            bPatAtBox32 = (CBool(rwBilledInsur.Item("ISPATBOX32")) AndAlso (DM.GetServicePlaceCodeByIdFacility(rwFacility.Item("ID")).Trim = "12"))

            ' Facility location 837 Loop 2310
            If Not rwFacility Is Nothing Then
                oFacilityData_NM1 = New Section_NM1(MyParent, "oFacilityData_NM1")
                oFacilityData_NM1.Id = rwFacility.Item("ID")
                If bPatAtBox32 Then
                    oFacilityData_NM1.cLastName = rwPatient1.Item("FIRSTNAME").ToString.Trim + " " + rwPatient1.Item("LASTNAME").ToString.Trim
                Else
                    oFacilityData_NM1.cLastName = CStr(rwFacility.Item("FACILITY")).Trim
                End If

                ' A facility with ID 0 still gets NM1, N3 and N4 sections, but typed NoValue and
                ' without NPI or address.
                If oFacilityData_NM1.Id > 0 Then
                    oFacilityData_NM1.nType = EntityIdentifierCode.Facility
                    oFacilityData_NM1.NPICode = CStr(rwFacility.Item("FACNPI")).Trim
                Else
                    oFacilityData_NM1.nType = EntityIdentifierCode.NoValue
                End If
            End If
            If Not rwFacility Is Nothing Then
                oFacilityAddress_N3 = New Section_N3(MyParent, "oFacilityAddress_N3")
                oFacilityAddress_N3.Id = rwFacility.Item("ID")
                If oFacilityAddress_N3.Id > 0 Then
                    oFacilityAddress_N3.nType = EntityIdentifierCode.Facility
                    If bPatAtBox32 Then
                        oFacilityAddress_N3.cAddress1 = CStr(rwPatient2.Item("ADDRESS1")).Trim
                        oFacilityAddress_N3.cAddress2 = CStr(rwPatient2.Item("ADDRESS2")).Trim
                    Else
                        oFacilityAddress_N3.cAddress1 = CStr(rwFacility.Item("ADDRESS")).Trim
                        oFacilityAddress_N3.cAddress2 = ""
                    End If
                Else
                    oFacilityAddress_N3.nType = EntityIdentifierCode.NoValue
                End If
            End If
            If Not rwFacility Is Nothing Then
                oFacilityAddress2_N4 = New Section_N4(MyParent, "oFacilityAddress2_N4")
                oFacilityAddress2_N4.Id = rwFacility.Item("ID")
                If oFacilityAddress2_N4.Id > 0 Then
                    oFacilityAddress2_N4.nType = EntityIdentifierCode.Facility
                    If bPatAtBox32 Then
                        oFacilityAddress2_N4.cCity = CStr(rwPatient2.Item("CITY")).Trim
                        oFacilityAddress2_N4.cZipCode = CStr(rwPatient2.Item("ZIPCODE")).Trim
                        oFacilityAddress2_N4.cZipExt = CStr(rwPatient2.Item("ZIPEXT")).Trim
                        oFacilityAddress2_N4.cState = DM.States.GetCodeById(rwPatient2.Item("IDSTATE")).Trim
                    Else
                        oFacilityAddress2_N4.cCity = CStr(rwFacility.Item("CITY")).Trim
                        oFacilityAddress2_N4.cZipCode = CStr(rwFacility.Item("ZIP")).Trim
                        oFacilityAddress2_N4.cZipExt = CStr(rwFacility.Item("ZIPEXT")).Trim
                        oFacilityAddress2_N4.cState = DM.States.GetCodeById(rwFacility.Item("IDSTATE")).Trim
                    End If
                Else
                    oFacilityAddress2_N4.nType = EntityIdentifierCode.NoValue
                End If
            End If

            '---- Secondary List
            Dim refSec3 As Section_REF = Nothing
            ' The facility REF type follows the billed insurer's PB33 type: state license (0B),
            ' commercial (G2) or location number (LU), each from its own facility column. A blank
            ' value turns the type into NoValue, and any other payer type leaves oFacilityData_REF
            ' as Nothing.
            If Not rwFacility Is Nothing Then
                If CInt(rwFacility.Item("ID")) > 0 Then
                    strAux = "oFacilityData_REF"

                    Select Case CInt(rwBilledInsur.Item("PB33"))
                        Case DM.InsTypePB33.IdStateLicense
                            refSec3 = New Section_REF(MyParent, strAux)
                            refSec3.nType = REF_Type.StateLicense_0B
                            refSec3.cCode = CStr(rwFacility.Item("STATENO")).Trim
                            If refSec3.cCode.Trim.Length = 0 Then refSec3.nType = REF_Type.NoValue
                        Case DM.InsTypePB33.IdCommercial
                            refSec3 = New Section_REF(MyParent, strAux)
                            refSec3.nType = REF_Type.Commercial_G2
                            refSec3.cCode = CStr(rwFacility.Item("COMMERCID")).Trim
                            If refSec3.cCode.Trim.Length = 0 Then refSec3.nType = REF_Type.NoValue
                        Case DM.InsTypePB33.IdLocationNumber_LU
                            refSec3 = New Section_REF(MyParent, strAux)
                            refSec3.nType = REF_Type.LocationNumber_LU
                            refSec3.cCode = CStr(rwFacility.Item("LOCATIONNO")).Trim
                            If refSec3.cCode.Trim.Length = 0 Then refSec3.nType = REF_Type.NoValue
                        Case Else

                    End Select
                    oFacilityData_REF = refSec3
                End If
            End If


            ' Facility secondary identification
            refSec3 = Nothing
            ' This repeats the facility REF selection for the secondary insurer's PB33 type into
            ' oFacSecData_REF. It is skipped when there is no secondary insurer.
            If Not rwFacility Is Nothing Then
                If (CInt(rwFacility.Item("ID")) > 0) AndAlso (Not rwInsurSub2 Is Nothing) Then
                    strAux = "oFacSecData_REF"

                    Select Case CInt(rwInsurSub2.Item("PB33"))
                        Case DM.InsTypePB33.IdStateLicense
                            refSec3 = New Section_REF(MyParent, strAux)
                            refSec3.nType = REF_Type.StateLicense_0B
                            refSec3.cCode = CStr(rwFacility.Item("STATENO")).Trim
                            If refSec3.cCode.Trim.Length = 0 Then refSec3.nType = REF_Type.NoValue
                        Case DM.InsTypePB33.IdCommercial
                            refSec3 = New Section_REF(MyParent, strAux)
                            refSec3.nType = REF_Type.Commercial_G2
                            refSec3.cCode = CStr(rwFacility.Item("COMMERCID")).Trim
                            If refSec3.cCode.Trim.Length = 0 Then refSec3.nType = REF_Type.NoValue
                        Case DM.InsTypePB33.IdLocationNumber_LU
                            refSec3 = New Section_REF(MyParent, strAux)
                            refSec3.nType = REF_Type.LocationNumber_LU
                            refSec3.cCode = CStr(rwFacility.Item("LOCATIONNO")).Trim
                            If refSec3.cCode.Trim.Length = 0 Then refSec3.nType = REF_Type.NoValue
                        Case Else

                    End Select

                    oFacSecData_REF = refSec3

                End If
            End If

            ' Supervising provider data
            If Not rwSupervisor Is Nothing Then
                oSVProvData_NM1 = New Section_NM1(MyParent, "oSuperVisorProvData_NM1")

                If CInt(rwSupervisor.Item("ID")) = 0 Then
                    oSVProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oSVProvData_NM1.nType = EntityIdentifierCode.SupervisingProvider
                End If

                ' The supervisor's license type chooses which column holds its secondary ID:
                ' PROVUPIN for UPIN, REFLICENSE for commercial, LICENSE for all others. The same
                ' type then sets the qualifier (1A, 1B, 1C, 1D, 1G, G2, 0B). Unlisted types leave
                ' IdCode unset.
                Select Case CInt(rwSupervisor.Item("IDLICTYPE"))
                    Case DM.InsTypePB33.IdProviderUPIN
                        strAux = "PROVUPIN"
                    Case DM.InsTypePB33.IdCommercial
                        strAux = "REFLICENSE"
                    Case Else
                        strAux = "LICENSE"
                End Select

                oSVProvData_NM1.cLastName = CStr(rwSupervisor.Item("LASTNAME")).Trim
                oSVProvData_NM1.cFirstName = CStr(rwSupervisor.Item("FIRSTNAME")).Trim
                oSVProvData_NM1.cMiddleName = CStr(rwSupervisor.Item("MIDDLENAME")).Trim

                If (CStr(rwSupervisor.Item(strAux)).Trim.Length > 0) Then
                    oRefSVProvUpin_REFNPI = New Section_REFNPI(MyParent, "SuperVisor")
                    oRefSVProvUpin_REFNPI.nType = REF_Type.NPI_XX
                    Select Case CInt(rwSupervisor.Item("IDLICTYPE"))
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
                    oRefSVProvUpin_REFNPI.Group = CStr(rwSupervisor.Item(strAux)).Trim
                End If

                ' A non-blank supervisor NPI sets the NPI qualifier on the NM1. Otherwise nCodeID
                ' keeps whatever Section_NM1 starts with.
                If CStr(rwSupervisor.Item("PROVNPI")).Trim <> "" Then
                    oSVProvData_NM1.nCodeID = CodeID.IsNPICode
                    oSVProvData_NM1.NPICode = CStr(rwSupervisor.Item("PROVNPI")).Trim
                End If

            End If

            ' Loop 2400 service sections
            Section_LX.nCounter = 0 'initialize LX01
            ReDim aServiceData(dvAux.Table.Rows.Count - 1)

            iServ = 0

            For Each rw As DataRow In dvAux.Table.Rows
                Dim iDiag1, iDiag2, iDiag3, iDiag4, iDiag5, iDiag6 As Integer
                Dim bDoSwap As Boolean

                ' 999999999 marks "no pointer" so that unset slots sort after every real position.
                iDiag1 = 999999999
                iDiag2 = 999999999
                iDiag3 = 999999999
                iDiag4 = 999999999
                iDiag5 = 999999999
                iDiag6 = 999999999

                aServiceData(iServ) = New ServiceData(MyParent, "aServiceData(" & iServ.ToString & ")")

                ' Each of the line's six diagnosis IDs is turned into its 1-based position in
                ' aDiagData. An ID absent from the claim's list keeps the marker.
                If CInt(rw.Item("IDDIAGNOS")) > 0 Then
                    For iTrans = 0 To aDiagData.Count - 1
                        If CInt(aDiagData(iTrans)) = CInt(rw.Item("IDDIAGNOS")) Then
                            iDiag1 = iTrans + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw.Item("IDDIAGNOS2")) > 0 Then
                    For iTrans = 0 To aDiagData.Count - 1
                        If CInt(aDiagData(iTrans)) = CInt(rw.Item("IDDIAGNOS2")) Then
                            iDiag2 = iTrans + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw.Item("IDDIAGNOS3")) > 0 Then
                    For iTrans = 0 To aDiagData.Count - 1
                        If CInt(aDiagData(iTrans)) = CInt(rw.Item("IDDIAGNOS3")) Then
                            iDiag3 = iTrans + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw.Item("IDDIAGNOS4")) > 0 Then
                    For iTrans = 0 To aDiagData.Count - 1
                        If CInt(aDiagData(iTrans)) = CInt(rw.Item("IDDIAGNOS4")) Then
                            iDiag4 = iTrans + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw.Item("IDDIAGNOS5")) > 0 Then
                    For iTrans = 0 To aDiagData.Count - 1
                        If CInt(aDiagData(iTrans)) = CInt(rw.Item("IDDIAGNOS5")) Then
                            iDiag5 = iTrans + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw.Item("IDDIAGNOS6")) > 0 Then
                    For iTrans = 0 To aDiagData.Count - 1
                        If CInt(aDiagData(iTrans)) = CInt(rw.Item("IDDIAGNOS6")) Then
                            iDiag6 = iTrans + 1
                            Exit For
                        End If
                    Next
                End If


                ' A bubble sort over the six pointers orders them ascending, so the lowest claim
                ' positions come first and markers fall to the end. The markers then become 0.
                ' Example: with aDiagData [40,17,55] and a line with IDDIAGNOS=55, IDDIAGNOS2=40,
                ' the pointers 3,1 become 1,3,0,0,0,0.
                bDoSwap = True


                Do While bDoSwap
                    bDoSwap = False
                    If iDiag1 > iDiag2 Then swap(iDiag1, iDiag2) : bDoSwap = True
                    If iDiag2 > iDiag3 Then swap(iDiag2, iDiag3) : bDoSwap = True
                    If iDiag3 > iDiag4 Then swap(iDiag3, iDiag4) : bDoSwap = True
                    If iDiag4 > iDiag5 Then swap(iDiag4, iDiag5) : bDoSwap = True
                    If iDiag5 > iDiag6 Then swap(iDiag5, iDiag6) : bDoSwap = True
                Loop

                If iDiag1 = 999999999 Then iDiag1 = 0
                If iDiag2 = 999999999 Then iDiag2 = 0
                If iDiag3 = 999999999 Then iDiag3 = 0
                If iDiag4 = 999999999 Then iDiag4 = 0
                If iDiag5 = 999999999 Then iDiag5 = 0
                If iDiag6 = 999999999 Then iDiag6 = 0


                ' Every line gets the claim-wide anesthesia minutes and the primary insurer's PB33
                ' type, so rwInsurSub1 must be set here.
                aServiceData(iServ).Load(rw, iDiag1, iDiag2, iDiag3, iDiag4, iDiag5, iDiag6, iMinutes, iServ, IsOnly1Pt, rwClaim, rwInsurSub1.Item("PB33"), typeIndex, rwClaim.Item("ID"), rwBilledInsur)

                ' The claim's minute charge is added only to the first service line's charge, so
                ' it is counted once per claim.
                If iServ = 0 Then

                    aServiceData(iServ).ServiceData_SV1.dCharged = aServiceData(iServ).ServiceData_SV1.dCharged + Claim_CLM.dMinutCharg

                End If

                iServ = iServ + 1

            Next

            ' Anesthesia time note
            If LC_AnesthesiaMinutes AndAlso typeIndex = PRIMARY Then
                If CStr(rwClaim.Item("ANESFROM")) <> "" Then
                    Dim TotalChg As Decimal
                    Dim TimeMin As Decimal
                    Dim strTp1, strTp2 As String

                    Try
                        dt1 = Date.ParseExact(CStr(rwClaim.Item("ANESFROM")), "HH:mm", Cult1)
                    Catch ex As Exception
                        dt1 = #12/30/1899#
                    End Try

                    Try
                        dt2 = Date.ParseExact(CStr(rwClaim.Item("ANESTO")), "HH:mm", Cult1)
                    Catch ex As Exception
                        dt2 = #12/30/1899#
                    End Try

                    If Not ((dt1 = #12/30/1899#) Or (dt2 = #12/30/1899#)) Then
                        sTimeDiff = dt2.Subtract(dt1)

                        If sTimeDiff.Ticks < 0 Then
                            sTimeDiff = sTimeDiff.Add(New TimeSpan(1, 0, 0, 0)) '(days, hrs, min, sec)
                        End If

                        TotalChg = rwClaim.Item("TOTMINUTES")
                        TimeMin = sTimeDiff.TotalMinutes

                        strTp1 = rwClaim.Item("ANESFROM")
                        strTp2 = rwClaim.Item("ANESTO")

                        oAnesthesia_NTE = New Section(MyParent, "oAnesthesia_NTE")

                        ' The stored TOTMINUTES value follows "=", and the span measured from the
                        ' two times follows "BILLED TIME=". Both are rounded by the "##0" format.
                        ' Example: 08:00 to 09:30 with TOTMINUTES 90 gives "=90 MIN-BILLED TIME=90
                        ' MIN".
                        oAnesthesia_NTE.Value.Add("NTE*ADD*TIME " & GetTimeMilString(strTp1) & "-" & GetTimeMilString(strTp2) & "=" & TotalChg.ToString("##0") & " MIN-BILLED TIME=" & TimeMin.ToString("##0") & " MIN~")
                    End If
                End If
            End If

        End Sub

    End Class

End Class
