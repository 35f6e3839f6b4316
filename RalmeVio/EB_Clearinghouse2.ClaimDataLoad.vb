' Builds the in-memory sections of one claim for one payer from database rows, using the X12
' segment layout that the hand-built strings here follow ("*" between elements, "~" at the end).
' Load reads the claim row, its claim-insurance rows by type and the payer row chosen by
' typeIndex. It then fills CLM, DTP, REF, AMT, CAS, SBR, NM1 and facility sections and stores each
' in a ClaimData member. The claim's TRANSACT rows, read once in ID order, feed the place of
' service, the deduplicated diagnosis list behind HI and the per-line pointers, and then one
' ServiceData per row.
Option Strict Off
Option Explicit On


Partial Public Class EB_Clearinghouse2

    Partial Public Class ClaimData
        ''' <summary>
        ''' typeIndex selects the payer being billed (PRIMARY, SECONDARY, TERTIARY, or anything
        ''' else, which is treated like INDEPENDENT). rwPatient1 supplies ID, PAN, record number and
        ''' names, and rwPatient2 supplies signature, DOB and sex. rwInsurPri and rwInsurSec are
        ''' payer rows; the secondary one may be Nothing. IsOnly1Pt is only passed through to each
        ''' service line. None of the ByRef rows are reassigned here.
        ''' </summary>
        Public Sub Load(ByVal IdClaim As Integer, ByRef rwPatient1 As DataRow, ByRef rwPatient2 As DataRow, ByVal typeIndex As Integer, ByRef rwInsurPri As DataRow, ByRef rwInsurSec As DataRow, ByVal IdPriInsur As Integer, ByVal IdSecInsur As Integer, ByVal IsOnly1Pt As Boolean)

            Dim rw, rwNew, rwNew2, rwClaim, rwInsur, rwFac As DataRow
            Dim rw2 As DataRow
            Dim rw5 As DataRow

            Dim rows2 As DataView
            Dim j As Integer
            ' IdPatient is used only to prime patient defaults through GetPatientDefData; all
            ' other patient values come directly from rwPatient1 and rwPatient2.
            Dim IdPatient As Integer = rwPatient1.Item("ID")
            rwClaim = Main.DM.Claims.GetRowById2(IdClaim)
            ' Provider IDs map to rows further down: IDSVPROV feeds rw (supervising NM1),
            ' IDRENDPROV feeds rwNew2 (rendering data), and IDREFPROV feeds rwNew (referring NM1).
            ' The variable names do not follow this mapping, so go by the column each one reads.
            Dim IdRefProv1 As Integer = rwClaim.Item("IDSVPROV")
            Dim IdRefProv As Integer = rwClaim.Item("IDRENDPROV")
            Dim IdReferringProvider As Integer = rwClaim.Item("IDREFPROV")

            Dim IdPatInsurPri As Integer
            Dim IdPatInsurSec As Integer
            Dim IdPatInsurTer As Integer
            Dim IdPatInsurInd As Integer


            ' GetClaimInsRowByType returns Nothing when the claim has no insurance row of that
            ' type. The blocks below turn that case into an ID of 0, so the PB33 lookups always
            ' receive a number.
            Dim rwClaimInsPri As DataRow = Main.DM.GetClaimInsRowByType(rwClaim, Main.PRIMARY)
            Dim rwClaimInsSec As DataRow = Main.DM.GetClaimInsRowByType(rwClaim, Main.SECONDARY)
            Dim rwClaimInsTer As DataRow = Main.DM.GetClaimInsRowByType(rwClaim, Main.TERTIARY)

            Dim rwClaimInsInd As DataRow = Nothing
            ' The independent row is looked up only when IDINSURDET differs from IDINSURPRI. When
            ' they are equal, rwClaimInsInd stays Nothing and IdPatInsurInd becomes 0.
            If CInt(rwClaim.Item("IDINSURDET")) <> CInt(rwClaim.Item("IDINSURPRI")) Then
                rwClaimInsInd = Main.DM.GetClaimInsRowByType(rwClaim, Main.INDEPENDENT)
            End If

            If rwClaimInsPri Is Nothing Then
                IdPatInsurPri = 0
            Else
                IdPatInsurPri = rwClaimInsPri("IDINSUR")
            End If
            If rwClaimInsSec Is Nothing Then
                IdPatInsurSec = 0
            Else
                IdPatInsurSec = rwClaimInsSec("IDINSUR")
            End If
            If rwClaimInsTer Is Nothing Then
                IdPatInsurTer = 0
            Else
                IdPatInsurTer = rwClaimInsTer("IDINSUR")
            End If
            If rwClaimInsInd Is Nothing Then
                IdPatInsurInd = 0
            Else
                IdPatInsurInd = rwClaimInsInd("IDINSUR")
            End If

            Dim i34 As Integer
            Dim rwPB12 As DataRow
            Dim Dates As DataView
            Dim Amount As Decimal
            Dim Ids As System.Collections.ArrayList
            Dim IdDiagnos As Integer
            Dim Diagnos As String
            Dim cnt_diagnos As Integer
            Dim cStartLetter As String
            Dim bIsUseIDSTARTLETTER As Boolean
            Dim s As String
            Dim oSectionREF As Section_REF

            Dim a2, a3, a4, a5, a6 As Integer

            Select Case typeIndex
                Case Main.PRIMARY
                    rwPB12 = rwClaimInsPri
                Case Main.SECONDARY
                    rwPB12 = rwClaimInsSec
                Case Main.TERTIARY
                    rwPB12 = rwClaimInsTer
                Case Else
                    rwPB12 = rwClaimInsInd
            End Select

            ' rwInsur is the payer row for the billed claim-insurance row. A DBNull flag leaves
            ' isPrintTaxID or IsPrintRefID at whatever value it already held. isPrintTaxID is read
            ' later, when SuperViser2 decides whether to emit the tax-ID REF.
            rwInsur = Main.DM.Insur.GetRowById2(rwPB12.Item("IDINSUR"))
            If rwInsur IsNot Nothing Then
                If TypeOf (rwInsur.Item("PRNTTAXID")) IsNot System.DBNull Then isPrintTaxID = rwInsur.Item("PRNTTAXID")
                If TypeOf (rwInsur.Item("REFIDBOX23")) IsNot System.DBNull Then IsPrintRefID = rwInsur.Item("REFIDBOX23")
            End If

            ' i34 is the PB33 type of the primary claim insurance. It is passed to GetRefData, to
            ' every ServiceData.Load, and to the XX REF code lookup, whatever payer is being
            ' billed.
            i34 = Main.DM.GetPB33TypeById(IdPatInsurPri)
            Dim paTypePB33 As Integer = Main.DM.GetPB33TypeById(IdPatInsurSec)
            Dim trTypePB33 As Integer = Main.DM.GetPB33TypeById(IdPatInsurTer)
            Dim inTypePB33 As Integer = Main.DM.GetPB33TypeById(IdPatInsurInd)

            Main.DM.GetPatientDefData(IdPatient)

            rwNew = Main.DM.Phys.GetRowById2(IdReferringProvider, False)
            rwNew2 = Main.DM.Phys.GetRowById2(IdRefProv, False)
            rw = Main.DM.Phys.GetRowById2(IdRefProv1, False)

            ' A missing rendering provider only raises an error dialog; Load keeps going after it.
            If rwNew2 Is Nothing Then
                Main.ShowError("Invalid data in table: PATIENT2" & Chr(13) & "Patient: " & Main.DM.Patient.GetFullName(rwPatient1) & " have invalid IDs: " & vbCr & vbCr & "Please check patient data!" & vbCr & vbCr & Main.GetStack(), "System Error 004")
            End If

            ' rw5 is the claim's facility row. The three facility sections and both facility REFs
            ' are built only when it is not Nothing, and are filled only when its ID is above 0.
            rw5 = Main.DM.Facility.GetRowById2(rwClaim.Item("IDFACILITY"))

            ' If the column check or the ALTER fails, the message is traced through Main.tr and
            ' Load continues to the TRANSACT query below.
            Try
                ' Be defensive: older DBs may not have TRANSACT.IDRENDPROV yet
                If Main.DM.GetData("SHOW COLUMNS FROM TRANSACT LIKE 'IDRENDPROV'", True).Count = 0 Then
                    Main.DM.Execute("ALTER TABLE TRANSACT ADD IDRENDPROV INT NOT NULL DEFAULT 0")
                End If
            Catch ex As Exception
                Main.tr("Unable to ensure TRANSACT.IDRENDPROV: " & ex.Message)
            End Try
            ' Ordering by ID fixes several things: the order of Ids (and therefore the diagnosis
            ' pointer numbers), which place-of-service code wins, the order of the service lines,
            ' and which line receives the minute charge.
            rows2 = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" & IdClaim.ToString & " order by ID")


            ' Claim_CLM gets a new instance on every Load. dMinutCharg must be set here, before
            ' the service-line loop, because the first line adds it to its charge.
            Claim_CLM = New Section_CLM(Me.MyParent, "oClaim_CLM")

            Claim_CLM.dAmount = rwClaim.Item("TOTALCHARG")
            If rwInsur IsNot Nothing Then Claim_CLM.bIsRemoveSlash = rwInsur.Item("ISREMSLASH")
            Claim_CLM.dMinutCharg = rwClaim.Item("MINUTCHARG")
            Claim_CLM.nMinInUnits = rwClaim.Item("MININUNITS")

            Dim pos As String
            ' Each row overwrites cPlaceOfServiceCode, and the loop stops at the first code "11".
            ' For example, codes 22, 11, 23 give "11", while codes 22, 23 give "23". With no rows,
            ' the property is not set here.
            For Each rw2 In rows2.Table.Rows
                pos = Main.DM.ServPl.GetCodeById(rw2("IDSERVPL")).Trim
                Claim_CLM.cPlaceOfServiceCode = pos
                If pos = "11" Then Exit For
            Next
            pos = Nothing


            Claim_CLM.cPAN = CStr(rwPatient1.Item("PAN")).Trim
            Claim_CLM.bSignatureOnFile = rwPatient2.Item("ISSIGN")

            ' Acceptance comes from the ASSIGNMENT flag of the primary payer row passed in, not
            ' from rwInsur. Only a trimmed "Y" counts.
            If CStr(rwInsurPri.Item("ASSIGNMENT")).Trim = "Y" Then
                Claim_CLM.bAccepted = True
            Else
                Claim_CLM.bAccepted = False
            End If
            Claim_CLM.nConditionReleated = rwClaim.Item("IDCLACON")
            Dim j1 As Date
            Dim j2 As Date
            Dim j3 As TimeSpan

            ' The delay code is set only when the primary payer's PB33 matches the Medicaid ID and
            ' at least 90 whole days have passed since DOS. For example, a DOS 100 days ago gives
            ' j3.Days = 100, so nDelayCode becomes 11; at 89 days it is left alone.
            If CInt(rwInsurPri.Item("PB33")) = Main.DM.InsTypePB33.IdMedicaid Then
                j1 = rwClaim.Item("DOS")
                j2 = Date.Today
                j3 = j2.Subtract(j1)
                If j3.Days >= 90 Then Claim_CLM.nDelayCode = 11
            End If

            ' A state ID of 0 or less gives an empty state code instead of a lookup.
            If Main.rwInt(rwClaim, "IDSTATE") > 0 Then
                Claim_CLM.cState = Main.rwStr(Main.DM.States.GetRowById2(rwClaim.Item("IDSTATE")), "CODE").Trim
            Else
                Claim_CLM.cState = ""
            End If

            Claim_CLM.nClaimNumber = 0

            Claim_CLM.IsClaimId = rwInsur.Item("ISUSECHAR")
            Claim_CLM.cStartChar = rwInsur.Item("STARTCHAR").ToString.Trim
            Claim_CLM.sClaimId = rwClaim.Item("CLAIMSNTXT").ToString.Trim

            Claim_CLM.rwInsur = rwInsur


            ' 1/1/1900 is the "no date" value throughout this method. A DTP section is created
            ' only for a real date, so the unset date members stay as they were before Load.
            If CDate(rwClaim.Item("HOSPFROM")) <> #1/1/1900# Then
                oDateHospFrom_DTP = New Section_DTP(MyParent, "oDateHospFrom_DTP")
                oDateHospFrom_DTP.nType = DTP_Type.Admission
                oDateHospFrom_DTP.dDate = rwClaim.Item("HOSPFROM")
            End If
            If CDate(rwClaim.Item("HOSPTO")) <> #1/1/1900# Then
                oDateHospTo_DTP = New Section_DTP(MyParent, "oDateHospTo_DTP")
                oDateHospTo_DTP.nType = DTP_Type.Discharge
                oDateHospTo_DTP.dDate = rwClaim.Item("HOSPTO")
            End If

            ' The remaining optional dates are checked for DBNull before CDate. AndAlso
            ' short-circuits, so CDate never sees a DBNull.
            If Not TypeOf (rwClaim.Item("LOCDATE")) Is System.DBNull AndAlso CDate(rwClaim.Item("LOCDATE")) <> #1/1/1900# Then
                oDateAccident_DTP = New Section_DTP(MyParent, "oDateAccident_DTP")
                oDateAccident_DTP.nType = DTP_Type.LocDate
                oDateAccident_DTP.dDate = rwClaim.Item("LOCDATE")
            End If

            If Not TypeOf (rwClaim.Item("FIRSTDATE")) Is System.DBNull AndAlso CDate(rwClaim.Item("FIRSTDATE")) <> #1/1/1900# Then
                oDateFirstDate_DTP = New Section_DTP(MyParent, "oDateFirstDate_DTP")
                oDateFirstDate_DTP.nType = DTP_Type.DateFirstDate
                oDateFirstDate_DTP.dDate = rwClaim.Item("FIRSTDATE")
            End If

            If Not TypeOf (rwClaim.Item("ACUTEMAN")) Is System.DBNull AndAlso CDate(rwClaim.Item("ACUTEMAN")) <> #1/1/1900# Then
                oDateAcuteMan_DTP = New Section_DTP(MyParent, "oDateAcuteMan_DTP")
                oDateAcuteMan_DTP.nType = DTP_Type.DateAcuteMan
                oDateAcuteMan_DTP.dDate = rwClaim.Item("ACUTEMAN")
            End If

            If Not TypeOf (rwClaim.Item("LASTSEEN")) Is System.DBNull AndAlso CDate(rwClaim.Item("LASTSEEN")) <> #1/1/1900# Then
                oDateLastSeen_DTP = New Section_DTP(MyParent, "oDateLastSeen_DTP")
                oDateLastSeen_DTP.nType = DTP_Type.DateLastSeen
                oDateLastSeen_DTP.dDate = rwClaim.Item("LASTSEEN")
            End If

            If Not TypeOf (rwClaim.Item("CURRILLNES")) Is System.DBNull AndAlso CDate(rwClaim.Item("CURRILLNES")) <> #1/1/1900# Then
                oDateCurIllness_DTP = New Section_DTP(MyParent, "oDateCurIllness_DTP")
                oDateCurIllness_DTP.nType = DTP_Type.DateCurIllness
                oDateCurIllness_DTP.dDate = rwClaim.Item("CURRILLNES")
            End If

            ' When billing the secondary payer, the DTP object is always created. Its type and
            ' date are filled only if the latest qualifying PAYNADJ date is not null, so without
            ' payments it stays empty.
            If typeIndex = Main.SECONDARY Then
                oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")
                Dates = Main.DM.GetData("select max(PNBDATE) as PNBDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & IdClaim.ToString)
                If Dates.Table.Rows.Count = 1 Then
                    If Not TypeOf (Dates.Table.Rows(0).Item("PNBDATE")) Is System.DBNull Then
                        oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                        oDatePrimaryPaid_DTP.dDate = Dates.Table.Rows(0).Item("PNBDATE")
                    End If
                End If
            End If


            ' The prior-authorization code is trimmed. A blank code creates no REF section.
            s = Main.DM.PriorAut.GetCodeById(rwClaim.Item("IDPRIORAUT"))
            If s.Trim.Length > 0 Then
                oPriorAut_REF = New Section_REF(Me.MyParent, "oPriorAut_REF")
                oPriorAut_REF.nType = REF_Type.PriorAuthorization_G1
                oPriorAut_REF.cCode = s.Trim
            End If

            Dim MyCountry As [System].Globalization.CultureInfo
            MyCountry = [System].Globalization.CultureInfo.CurrentCulture
            Dim d1 As Date
            Dim d2 As Date
            Dim diff As TimeSpan
            Dim difInMinutes As Integer = 0
            ' This computes the anesthesia span in minutes. For example, 22:30 to 01:15 gives
            ' −21:15, and adding one day makes it 2:45, or 165 minutes. If either time fails to
            ' parse, it is set to 1/1/1900 and difInMinutes stays 0. The value is passed to every
            ' service line.
            If CStr(rwClaim.Item("ANESFROM")).Trim <> "" Then
                Try
                    d1 = Date.ParseExact(rwClaim.Item("ANESFROM"), "HH:mm", MyCountry)
                Catch ex1 As Exception
                    d1 = #1/1/1900#
                End Try
                Try
                    d2 = Date.ParseExact(rwClaim.Item("ANESTO"), "HH:mm", MyCountry)
                Catch ex2 As Exception
                    d2 = #1/1/1900#
                End Try

                If d1 = #1/1/1900# Or d2 = #1/1/1900# Then
                    '
                Else
                    diff = d2.Subtract(d1)
                    If diff.Ticks < 0 Then
                        diff = diff.Add(New TimeSpan(1, 0, 0, 0))
                    End If
                    difInMinutes = Convert.ToInt32(diff.TotalMinutes)
                End If
            End If

            '********************************************************
            If rwClaim.Item("BOX19").ToString.Trim <> "" Then
                ' Box 19 text becomes one free-form NTE*ADD segment string, trimmed and ended with
                ' "~".
                PatDefBox19 = New Section(Me.MyParent, "PatDefBox19")
                PatDefBox19.Value.Add("NTE*ADD*" & rwClaim.Item("BOX19").ToString.Trim & "~")
            End If
            '********************************************************
            'AMBULANCE CERTIFICATION 0200
            Dim rw00 As DataRow = Main.DM.GetDataRow("SELECT * FROM CLAIMSAMBULANCE WHERE IDCLAIMS = " & IdClaim.ToString)
            ' Ambulance, chiropractic (CR2) and conditions (CRC) sections are created together,
            ' and only when a CLAIMSAMBULANCE row exists for the claim. The CR2 and CRC objects
            ' are made even when their code IDs are 0.
            If Not rw00 Is Nothing Then
                oAmbulanceCertification_CR1 = New Section_CR1(Me.MyParent, "oAmbulanceCertification_CR1")
                oAmbulanceCertification_CR1.Weight = rw00("WEIGHT")
                If CInt(rw00("IDTRNSCODE")) > 0 Then
                    ' The stored code IDs are 1-based positions in the code tables. For example,
                    ' IDTRNSCODE = 3 reads element 2. An ID of 0 or less leaves the code unset.
                    oAmbulanceCertification_CR1.TransportCode = (New arTrnsCodes())(CInt(rw00("IDTRNSCODE")) - 1).Code
                End If
                If CInt(rw00("IDTRNSRSN")) > 0 Then
                    oAmbulanceCertification_CR1.TransportCodeReason = (New arTrnsReCodes())(CInt(rw00("IDTRNSRSN")) - 1).Code
                End If
                oAmbulanceCertification_CR1.Miles = rw00("MILES")
                oAmbulanceCertification_CR1.RoundTripDesc = rw00("ROUNDDESC").ToString.Trim
                oAmbulanceCertification_CR1.StretcherDesc = rw00("STRETDESC").ToString.Trim
                oChiropracticCertification_CR2 = New Section_CR2(Me.MyParent, "oChiropracticCertification_CR2")
                If CInt(rw00("IDNATCOND")) > 0 Then
                    oChiropracticCertification_CR2.NatureOfCondition = (New arNatCondCodes())(CInt(rw00("IDNATCOND")) - 1).Code
                End If
                oChiropracticCertification_CR2.PatientCondition = rw00("PATCOND").ToString.Trim
                oChiropracticCertification_CR2.IsXRay = rw00("ISXRAY")
                oConditionsIndicator_CRC = New Section_CRC(Me.MyParent, "oConditionsIndicator_CRC")
                oConditionsIndicator_CRC.IsCertification = rw00("ISCERT")
                If CInt(rw00("IDAMBCOND1")) > 0 Then
                    oConditionsIndicator_CRC.Cond1Code = (New arAmbCondCodes())(CInt(rw00("IDAMBCOND1")) - 1).Code.ToString
                End If
                If CInt(rw00("IDAMBCOND2")) > 0 Then
                    oConditionsIndicator_CRC.Cond2Code = (New arAmbCondCodes())(CInt(rw00("IDAMBCOND2")) - 1).Code.ToString
                End If
                If CInt(rw00("IDAMBCOND3")) > 0 Then
                    oConditionsIndicator_CRC.Cond3Code = (New arAmbCondCodes())(CInt(rw00("IDAMBCOND3")) - 1).Code.ToString
                End If
                If CInt(rw00("IDAMBCOND4")) > 0 Then
                    oConditionsIndicator_CRC.Cond4Code = (New arAmbCondCodes())(CInt(rw00("IDAMBCOND4")) - 1).Code.ToString
                End If
                If CInt(rw00("IDAMBCOND5")) > 0 Then
                    oConditionsIndicator_CRC.Cond5Code = (New arAmbCondCodes())(CInt(rw00("IDAMBCOND5")) - 1).Code.ToString
                End If
            End If
            '********************************************************
            Dates = Main.DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where PNBTYPE=1 and PNBTYPE2=3 and IDCLAIMS=" & IdClaim.ToString)
            ' A null sum (no matching PAYNADJ rows) or a total of 0 or less produces no AMT. A
            ' positive total is reported only when the primary payer's ISPAYM1500 flag is set.
            If Dates.Table.Rows.Count = 1 Then
                If Not TypeOf (Dates.Table.Rows(0).Item("AMOUNT")) Is System.DBNull Then
                    Amount = Dates.Table.Rows(0).Item("AMOUNT")
                    If Amount > 0 Then
                        If rwInsurPri.Item("ISPAYM1500") Then
                            oPaid_AMT = New Section_AMT(Me.MyParent, "oPaid_AMT")
                            oPaid_AMT.nAmountQualifier = AMTAmountQualifier.PatientAmountPaid
                            oPaid_AMT.nPaid = Amount
                        End If
                    End If
                End If
            End If

            ' The other-insured demographics describe the other payer's insured. When billing the
            ' secondary payer they come from the primary claim-insurance row; when billing the
            ' primary payer with a secondary on file, they come from the secondary row. In both
            ' cases ASSAME switches the source to the patient.
            If typeIndex = Main.SECONDARY Or (typeIndex = Main.PRIMARY And rwClaimInsSec IsNot Nothing) Then
                Dim sex1 As String = ""
                oSecondaryInsuredDemographics_DMG = New Section_DMG(Me.MyParent, "oSecondaryInsuredDemographics_DMG")
                Select Case typeIndex
                    Case Main.PRIMARY

                        If rwClaimInsSec.Item("ASSAME") Then
                            oSecondaryInsuredDemographics_DMG.dBirthday = rwPatient2.Item("DOB")
                            sex1 = CStr(rwPatient2.Item("SEX")).Trim
                        Else
                            oSecondaryInsuredDemographics_DMG.dBirthday = rwClaimInsSec.Item("DOB")
                            sex1 = CStr(rwClaimInsSec.Item("SEX")).Trim
                        End If

                    Case Main.SECONDARY
                        If rwClaimInsPri.Item("ASSAME") Then
                            oSecondaryInsuredDemographics_DMG.dBirthday = rwPatient2.Item("DOB")
                            sex1 = CStr(rwPatient2.Item("SEX")).Trim
                        Else
                            oSecondaryInsuredDemographics_DMG.dBirthday = rwClaimInsPri.Item("DOB")
                            sex1 = CStr(rwClaimInsPri.Item("SEX")).Trim
                        End If

                    ' The outer If admits only SECONDARY and PRIMARY, so these two branches never
                    ' run. sex1 would stay "" and map to "U".
                    Case Main.TERTIARY

                    Case Main.INDEPENDENT

                End Select

                ' Any sex value other than an exact "M" or "F" is reported as "U".
                If sex1 = "M" Then
                    oSecondaryInsuredDemographics_DMG.cSex = "M"
                ElseIf sex1 = "F" Then
                    oSecondaryInsuredDemographics_DMG.cSex = "F"
                Else
                    oSecondaryInsuredDemographics_DMG.cSex = "U"
                End If
            End If
            '*********************************************************************
            'Диагнозы
            Ids = New System.Collections.ArrayList()
            ' Ids collects distinct positive diagnosis IDs in the order they are first seen, row
            ' by row and column 1 to 6. For example, rows (7, 9) and (9, 4) give [7, 9, 4]. Values
            ' of 0 or less are skipped.
            For Each rw2 In rows2.Table.Rows
                If CInt(rw2.Item("IDDIAGNOS")) > 0 Then
                    If Not Ids.Contains(CInt(rw2.Item("IDDIAGNOS"))) Then Ids.Add(CInt(rw2.Item("IDDIAGNOS")))
                End If
                If CInt(rw2.Item("IDDIAGNOS2")) > 0 Then
                    If Not Ids.Contains(CInt(rw2.Item("IDDIAGNOS2"))) Then Ids.Add(CInt(rw2.Item("IDDIAGNOS2")))
                End If
                If CInt(rw2.Item("IDDIAGNOS3")) > 0 Then
                    If Not Ids.Contains(CInt(rw2.Item("IDDIAGNOS3"))) Then Ids.Add(CInt(rw2.Item("IDDIAGNOS3")))
                End If
                If CInt(rw2.Item("IDDIAGNOS4")) > 0 Then
                    If Not Ids.Contains(CInt(rw2.Item("IDDIAGNOS4"))) Then Ids.Add(CInt(rw2.Item("IDDIAGNOS4")))
                End If
                If CInt(rw2.Item("IDDIAGNOS5")) > 0 Then
                    If Not Ids.Contains(CInt(rw2.Item("IDDIAGNOS5"))) Then Ids.Add(CInt(rw2.Item("IDDIAGNOS5")))
                End If
                If CInt(rw2.Item("IDDIAGNOS6")) > 0 Then
                    If Not Ids.Contains(CInt(rw2.Item("IDDIAGNOS6"))) Then Ids.Add(CInt(rw2.Item("IDDIAGNOS6")))
                End If
            Next
            '*********************************************************************
            ' нужно передать номер патологии в claim_clm, и указать выставлен ли ксерокопии прикреплены к заявке
            If CInt(rwClaim.Item("CONDINDEX")) <> 0 Then
                ' CONDINDEX 0 means no acute-condition section; any other value is copied along
                ' with the x-ray flag.
                oAcuteCond_DTP = New Section_ACUTE_COND(Me.MyParent, "Acute Condition")
                oAcuteCond_DTP.nCondIndex = rwClaim.Item("CONDINDEX")
                oAcuteCond_DTP.lXRay = rwClaim.Item("ISXRAYS")
            End If


            If rwPatient1.Item("PATRECNUM").ToString.Trim <> "" Then
                oMedicalRecord_REF = New Section_REF(Me.MyParent, "oMedical Record #")
                oMedicalRecord_REF.nType = REF_Type.MedicalRecord_EA
                oMedicalRecord_REF.MedicalRecord = rwPatient1.Item("PATRECNUM").ToString.Trim
            End If

            ' HI is built from Ids in order. cDiagnosisCodes is reset to "" so that the first code
            ' receives the leading ":" form.
            Diagnoses_HI = New Section_HI(Me.MyParent, "Diagnoses_HI")
            Diagnoses_HI.cDiagnosisCodes = ""
            cnt_diagnos = 0

            For Each IdDiagnos In Ids
                cnt_diagnos = cnt_diagnos + 1
                ' Because the counter is incremented before the test, the seventh pass exits, so
                ' at most the first six IDs are looked up. A code that is blank after dot removal
                ' still uses one of the six places.
                If cnt_diagnos >= 7 Then Exit For
                Diagnos = Main.DM.Diagnos.GetCodeById(IdDiagnos).Replace(".", "").Trim
                If Diagnos.Length > 0 Then
                    If Diagnoses_HI.cDiagnosisCodes.Length > 0 Then
                        ' For example, codes "E11.9" and "I10" produce ":E119*BF:I10". Dots are
                        ' removed, the first code gets only ":", and each later one gets "*BF:".
                        ' The leading qualifier is not added here.
                        Diagnoses_HI.cDiagnosisCodes = Diagnoses_HI.cDiagnosisCodes & "*BF:" & Diagnos
                    Else
                        Diagnoses_HI.cDiagnosisCodes = Diagnoses_HI.cDiagnosisCodes & ":" & Diagnos
                    End If
                End If
            Next

            ' rwFac is the rendering provider's Phys row, read by IDRENDPROV. Its PROVCODEID
            ' becomes the 6R REF value.
            rwFac = Main.DM.Phys.GetRowById(rwClaim.Item("IDRENDPROV"))
            cStartLetter = rwInsur.Item("STARTCHAR").ToString.Trim
            bIsUseIDSTARTLETTER = rwInsur.Item("ISUSECHAR")

            s = rwFac.Item("PROVCODEID").ToString.Trim

            '---------------------
            oProvCodeId = New Section_REF(Me.MyParent, "ProvCodeId_6R")
            ' The 6R REF receives the payer row, the claim serial number and the payer's
            ' start-letter settings, which are the same STARTCHAR and ISUSECHAR values given to
            ' Claim_CLM.
            oProvCodeId.nType = REF_Type.ClaimId_6R
            oProvCodeId.rwInsur = rwInsur
            oProvCodeId.ClaimIdStartLetter = cStartLetter
            oProvCodeId.ClaimSerialNumber = rwClaim.Item("CLAIMSN")
            oProvCodeId.ProvCodeId = s
            oProvCodeId.IsUseIdStartLetter = bIsUseIDSTARTLETTER


            'SBR data for secondary insurance
            If rwInsurSec Is Nothing Then
                '
            Else
                ' The other-payer SBR block runs only when a secondary payer row was passed in,
                ' and then only if billing the secondary payer or if the secondary claim-insurance
                ' row is active. rwClaimInsSec is read here unconditionally, so it must exist
                ' whenever rwInsurSec does.
                Dim aa As Boolean = False
                aa = rwClaimInsSec.Item("ISACTIVE")

                If typeIndex = Main.SECONDARY Or aa Then

                    oSecondaryMedigap_SBR = New Section_SBR(Me.MyParent, "oSecondaryMedigap_SBR")
                    ' Billing the primary payer describes the secondary as S; any other typeIndex
                    ' describes the primary as P.
                    If typeIndex = Main.PRIMARY Then oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Secondary_SBR_S Else oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Primary_SBR_P
                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Self
                    '-------------
                    Select Case typeIndex
                        Case Main.PRIMARY

                            If rwClaimInsPri IsNot Nothing Then

                                If Not CBool(rwClaimInsSec.Item("ASSAME")) Then
                                    Dim IdPatInsur As Integer = 0
                                    Dim PatInsurNAME As String = ""
                                    oSecondaryMedigap_SBR.IsNotSameAsPatient = True
                                    ' With ISNOTSBR set on the billed payer row, the relationship
                                    ' is BLANK. Otherwise the PATINS name decides it, and a failed
                                    ' lookup becomes "UNDEFINED", which falls to Self.
                                    If Not CBool(rwInsurPri.Item("ISNOTSBR")) Then
                                        IdPatInsur = rwClaimInsSec.Item("IDPATINS")
                                        Try
                                            PatInsurNAME = Main.DM.GetDataRow("SELECT NAME FROM PATINS WHERE ID = " & IdPatInsur)("NAME").ToString
                                        Catch ex As Exception
                                            PatInsurNAME = "UNDEFINED"
                                        End Try
                                        Select Case PatInsurNAME.ToUpper.Trim
                                            Case "CHILD"
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Child
                                            Case "SPOUSE"
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Spouse
                                            Case "OTHER"
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Other
                                            Case Else
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Self
                                        End Select
                                    Else
                                        oSecondaryMedigap_SBR.nRelationship = RelationshipType.BLANK
                                    End If
                                Else
                                    oSecondaryMedigap_SBR.IsNotSameAsPatient = False
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.SameAsPatient
                                End If
                            End If

                        Case Main.SECONDARY
                            If rwClaimInsSec IsNot Nothing Then

                                If Not CBool(rwClaimInsPri.Item("ASSAME")) Then
                                    Dim IdPatInsur As Integer = 0
                                    Dim PatInsurNAME As String = ""
                                    oSecondaryMedigap_SBR.IsNotSameAsPatient = True
                                    If Not CBool(rwInsurSec.Item("ISNOTSBR")) Then
                                        IdPatInsur = rwClaimInsPri.Item("IDPATINS")
                                        Try
                                            PatInsurNAME = Main.DM.GetDataRow("SELECT NAME FROM PATINS WHERE ID = " & IdPatInsur)("NAME").ToString
                                        Catch ex As Exception
                                            PatInsurNAME = "UNDEFINED"
                                        End Try
                                        Select Case PatInsurNAME.ToUpper.Trim
                                            Case "CHILD"
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Child
                                            Case "SPOUSE"
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Spouse
                                            Case "OTHER"
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Other
                                            Case Else
                                                oSecondaryMedigap_SBR.nRelationship = RelationshipType.Self
                                        End Select
                                    Else
                                        oSecondaryMedigap_SBR.nRelationship = RelationshipType.BLANK
                                    End If
                                Else
                                    oSecondaryMedigap_SBR.IsNotSameAsPatient = False
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.SameAsPatient
                                End If
                            End If

                        Case Main.TERTIARY
                            '
                        Case Else
                            '
                    End Select
                    '-------------
                    If typeIndex <> Main.PRIMARY Then
                        ' InsurGroup always takes IDNO from the other payer's claim-insurance row:
                        ' the primary row when billing a non-primary payer, the secondary row when
                        ' billing the primary.
                        oSecondaryMedigap_SBR.InsurGroup = CStr(rwClaimInsPri.Item("IDNO")).Trim
                    Else
                        oSecondaryMedigap_SBR.InsurGroup = CStr(rwClaimInsSec.Item("IDNO")).Trim
                    End If

                    oSecondaryMedigap_SBR.sName = CStr(rwInsurSec.Item("NAME")).Trim

                    ' This step runs after the Select above. When rwInsur's ISNOTSBR is false, it
                    ' overwrites IsNotSameAsPatient and nRelationship, so the result ends as
                    ' Child, Spouse or Other. Here, unlike above, an unmatched name gives Other.
                    If typeIndex <> Main.PRIMARY Then
                        Dim sRelation As String
                        If Not CBool(rwInsur.Item("ISNOTSBR")) Then
                            oSecondaryMedigap_SBR.IsPrimaryMedicare = True
                            sRelation = Main.DM.PatIns.GetNameById(rwClaimInsPri.Item("IDPATINS")).ToUpper.Trim
                            If rwClaimInsPri.Item("ASSAME") Then
                                oSecondaryMedigap_SBR.IsNotSameAsPatient = False
                            Else
                                oSecondaryMedigap_SBR.IsNotSameAsPatient = True
                            End If
                            Select Case sRelation
                                Case "CHILD"
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Child
                                Case "SPOUSE"
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Spouse
                                Case Else
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Other
                            End Select
                        End If

                        ' For non-primary billing, the insurance type is PrimaryMedigap and the
                        ' filing indicator follows the secondary payer's IDINSTYPE. Any type
                        ' outside the three listed gives Other_ZZ.
                        oSecondaryMedigap_SBR.nInsuranceTypeCode = InsuranceTypeCode.PrimaryMedigap
                        Select Case CInt(rwInsurSec.Item("IDINSTYPE"))
                            Case Main.DM.InsType.oBlueCrossShield.ID
                                oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.BlueCrossShield_BL
                            Case Main.DM.InsType.oCommercial.ID
                                oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Commercial_CI
                            Case Main.DM.InsType.oCHAMPUS.ID
                                oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.CHAMPUS_CH
                            Case Else
                                oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Other_ZZ
                        End Select
                    Else
                        ' For primary billing, the filing indicator is always Commercial_CI. The
                        ' type code is set to Medigap only when ISNOTSBR is set; otherwise it is
                        ' not set here.
                        If Not CBool(rwInsur.Item("ISNOTSBR")) Then
                            oSecondaryMedigap_SBR.IsPrimaryMedicare = True
                            Dim sRelation As String = Main.DM.PatIns.GetNameById(rwClaimInsSec.Item("IDPATINS")).ToUpper.Trim
                            If rwClaimInsSec.Item("ASSAME") Then
                                oSecondaryMedigap_SBR.IsNotSameAsPatient = False
                            Else
                                oSecondaryMedigap_SBR.IsNotSameAsPatient = True
                            End If
                            Select Case sRelation
                                Case "CHILD"
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Child
                                Case "SPOUSE"
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Spouse
                                Case Else
                                    oSecondaryMedigap_SBR.nRelationship = RelationshipType.Other
                            End Select
                        Else
                            oSecondaryMedigap_SBR.nInsuranceTypeCode = InsuranceTypeCode.Medigap
                        End If
                        oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Commercial_CI
                    End If

                    ' Balance and adjustment CAS sections are added only for non-primary billing,
                    ' and each only when its amount is positive. A Decimal assigned Nothing is 0.
                    If typeIndex <> Main.PRIMARY Then
                        Dim d As Decimal = Nothing

                        d = Main.DM.GetClaimBalance(rwClaim.Item("ID"), True)

                        If d > 0 Then
                            oClaimBalance_CAS = New Section_CAS(Me.MyParent, "oClaimBalance")
                            oClaimBalance_CAS.nAmount = d
                            oClaimBalance_CAS.payType = PayType.PrimaryPay
                            oClaimBalance_CAS.CAS_Type = CAS_Type.PatientResponsibilty_PR
                        End If
                        '*********************************************************

                        Dim dAdjust As Decimal = Nothing
                        dAdjust = Main.DM.GetDataFieldDec(String.Format("SELECT SUM(AMOUNT) FROM PAYNADJ WHERE IDCLAIMS = {0} AND PNBTYPE = {1} AND PNBTYPE2 = {2}", IdClaim, 3, 1))
                        If dAdjust > 0 Then
                            oClaimAdjustment_CAS = New Section_CAS(Me.MyParent, "oClaimAdjustment")
                            oClaimAdjustment_CAS.nAmount = dAdjust
                            oClaimAdjustment_CAS.payType = PayType.ContractualObligations
                        End If
                    End If

                    ' The OI and insured NM1 objects are created whenever the SBR block runs, even
                    ' if rwClaimInsSec is Nothing and the names stay unset.
                    oSecondaryMedigap2_SBR = New Section_OI(Me.MyParent, "oSecondaryMedigap2_SBR")
                    ' NM1*IL insured name
                    oSecondaryMedigapInsured = New Section_NM1(Me.MyParent, "oSecondaryMedigapInsured")
                    oSecondaryMedigapInsured.nType = EntityIdentifierCode.Insured
                    ' The insured NM1 mirrors the DMG source choice. With ASSAME the patient's
                    ' three names are used; otherwise the claim-insurance names are used with an
                    ' empty middle name. The ID is that row's IDNO.
                    If typeIndex = Main.SECONDARY Then
                        If rwClaimInsPri.Item("ASSAME") Then
                            oSecondaryMedigapInsured.cLastName = CStr(rwPatient1.Item("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwPatient1.Item("FIRSTNAME")).Trim
                            oSecondaryMedigapInsured.cMiddleName = CStr(rwPatient1.Item("MIDDLENAME")).Trim
                        Else
                            oSecondaryMedigapInsured.cLastName = CStr(rwClaimInsPri.Item("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwClaimInsPri.Item("FIRSTNAM")).Trim
                            oSecondaryMedigapInsured.cMiddleName = ""
                        End If
                        oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                        oSecondaryMedigapInsured.cID = CStr(rwClaimInsPri.Item("IDNO")).Trim
                    ElseIf rwClaimInsSec IsNot Nothing Then

                        If rwClaimInsSec.Item("ASSAME") Then
                            oSecondaryMedigapInsured.cLastName = CStr(rwPatient1.Item("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwPatient1.Item("FIRSTNAME")).Trim
                            oSecondaryMedigapInsured.cMiddleName = CStr(rwPatient1.Item("MIDDLENAME")).Trim
                        Else
                            oSecondaryMedigapInsured.cLastName = CStr(rwClaimInsSec.Item("LASTNAME")).Trim
                            oSecondaryMedigapInsured.cFirstName = CStr(rwClaimInsSec.Item("FIRSTNAM")).Trim
                            oSecondaryMedigapInsured.cMiddleName = ""
                        End If
                        oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                        oSecondaryMedigapInsured.cID = CStr(rwClaimInsSec.Item("IDNO")).Trim
                    End If

                    ' NM1*PR insurance name
                    oSecondaryMedigapInsurance = New Section_NM1(Me.MyParent, "oSecondaryMedigapInsurance")
                    ' The payer NM1 always uses the secondary payer row's NAME and IDENTIF,
                    ' whichever payer is being billed.
                    oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                    oSecondaryMedigapInsurance.cLastName = CStr(rwInsurSec.Item("NAME")).Trim
                    oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                    oSecondaryMedigapInsurance.cID = CStr(rwInsurSec.Item("IDENTIF")).Trim
                    oSecondaryMedigapInsurance.cIdentificationCode = ""

                    ' N3*PR
                    ' N4*PR
                    If typeIndex = Main.SECONDARY Or aa Then
                        If rwInsurSec IsNot Nothing Then
                            ' The secondary payer's address is emitted only when its ISSECADDR
                            ' flag is set. The state code is not trimmed, unlike the facility
                            ' state below.
                            If rwInsurSec.Item("ISSECADDR") Then
                                oSecInsAddress_N3 = New Section_N3(Me.MyParent, "oSecInsAddress_N3")
                                oSecInsAddress_N3.cAddress1 = CStr(rwInsurSec.Item("ADDRESS")).Trim
                                oSecInsAddress_N3.cAddress2 = CStr(rwInsurSec.Item("ADDRESS2")).Trim

                                oSecInsCity_N4 = New Section_N4(Me.MyParent, "oSecInsCity_N4")
                                oSecInsCity_N4.cCity = CStr(rwInsurSec.Item("CITY")).Trim
                                oSecInsCity_N4.cZipCode = CStr(rwInsurSec.Item("ZIP")).Trim
                                oSecInsCity_N4.cZipExt = CStr(rwInsurSec.Item("ZIPEXT")).Trim
                                oSecInsCity_N4.cState = Main.DM.States.GetCodeById(rwInsurSec.Item("IDSTATE"))
                            End If
                        End If
                    End If
                End If
            End If

            Dim decTemp As Decimal = Nothing


            ' The primary-paid AMT, used when billing the secondary payer, sums PAYNADJ rows with
            ' PNBTYPE 1 and PNBTYPE2 of 1 or 7. A null sum creates no section, but a zero sum
            ' still creates one.
            If typeIndex = Main.SECONDARY Then   'Secondary Payer 
                Dates = Main.DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where (PNBTYPE=1) and (PNBTYPE2=1 or PNBTYPE2=7) and IDCLAIMS = " & IdClaim.ToString)
                Main.DM.GetData("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ WHERE (PNBTYPE=2) and (PNBTYPE2=1) AND IDCLAIMS = " & IdClaim.ToString)
                If Dates.Table.Rows.Count = 1 Then
                    If Not TypeOf (Dates.Table.Rows(0).Item("AMOUNT")) Is System.DBNull Then
                        decTemp = Dates.Table.Rows(0).Item("AMOUNT")
                        oPrimaryPaid_AMT = New Section_AMT(Me.MyParent, "oPrimaryPaid_AMT")
                        oPrimaryPaid_AMT.nAmountQualifier = AMTAmountQualifier.PayerAmountPaid
                        oPrimaryPaid_AMT.nPaid = decTemp
                    End If
                End If
            End If

            If typeIndex <> Main.PRIMARY Then
                decTemp = Nothing
                ' Math.Round on a Decimal rounds half to even. For example, UNITSCHARG values
                ' 12.345 and 7.5 sum to 19.845, which becomes 19.84. Only a positive result
                ' creates the patient-responsibility AMT.
                decTemp = Math.Round(Main.DM.GetDataFieldDec("select sum(UNITSCHARG) from TRANSACT where IDCLAIMS = " & IdClaim.ToString), 2)
                If decTemp > 0 Then

                    oPatientPaid_AMT = New Section_AMT(Me.MyParent, "oPatientPaid")
                    oPatientPaid_AMT.nAmountQualifier = AMTAmountQualifier.PatientsResponsibility

                    oPatientPaid_AMT.nPaid = decTemp
                End If
            End If

            ' A referring row with ID 0 still gets an NM1 object, typed NoValue.
            If rwNew IsNot Nothing Then
                oRefProvData_NM1 = New Section_NM1(Me.MyParent, "oRefProvData_NM1")

                If CInt(rwNew.Item("ID")) = 0 Then
                    oRefProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oRefProvData_NM1.nType = EntityIdentifierCode.ReferringProvider
                End If

                oRefProvData_NM1.cLastName = CStr(rwNew.Item("LASTNAME")).Trim
                oRefProvData_NM1.cFirstName = CStr(rwNew.Item("FIRSTNAME")).Trim
                oRefProvData_NM1.cMiddleName = CStr(rwNew.Item("MIDDLENAME")).Trim
                '----------------
                If CStr(rwNew.Item("TAXID")).Trim.Length > 0 Then
                    If rwNew.Item("TAXISSSN") Then
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderSSN
                    Else
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderEIN
                    End If
                    oRefProvData_NM1.cID = CStr(rwNew.Item("TAXID")).Trim
                Else
                    oRefProvData_NM1.nCodeID = CodeID.NONE
                End If
                '----------------
                If CStr(rwNew.Item("PROVNPI")).Trim <> "" Then
                    ' A non-empty NPI overrides any SSN/EIN code chosen above. The TAXID value
                    ' stays in cID.
                    oRefProvData_NM1.nCodeID = CodeID.IsNPICode
                    oRefProvData_NM1.NPICode = CStr(rwNew.Item("PROVNPI")).Trim
                End If
            End If

            If rwNew IsNot Nothing Then
                RefData = GetRefData("RefData", rwNew, i34)
            End If

            If rwNew IsNot Nothing Then
                ' The referring secondary ID is built only when the two payer IDs differ and the
                ' referring provider has a real ID.
                If IdPriInsur <> IdSecInsur Then
                    If CInt(rwNew.Item("ID")) > 0 Then
                        oRefferingSecondaryIdentification_REFXX = Me.MyParent.NewSecInsId3(rwNew, rwInsurSec)
                    End If
                End If
            End If

            If rwNew2 IsNot Nothing Then
                Dim tmp As String
                ' With RENDINSRV off, the rendering NM1*82 is written as raw text. For a person
                ' with an NPI it reads like "NM1*82*1*LAST*FIRST*MID***XX*<id>~". An empty first
                ' name still leaves its "*" so the later positions line up.
                If Not CBool(rwInsur.Item("RENDINSRV")) Then
                    Dim ID33str As String = Main.DM.GetPhysInsIdCode(rwNew2.Item("ID"), rwInsur.Item("ID"), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim
                    Dim ID24str As String = Main.DM.GetPhysInsIdCode(rwNew2.Item("ID"), rwInsur.Item("ID"), bsDbfDatasetPhys.IDType.ID33).Trim

                    oRendProvData = New Section(Me.MyParent, "RendProvData")
                    oRendProvData.Value.Add("NM1*82*")
                    If rwNew2.Item("ISCOMPANY") Then
                        oRendProvData.Value.Add("2*")
                    Else
                        oRendProvData.Value.Add("1*")
                    End If
                    oRendProvData.Value.Add(CStr(rwNew2.Item("LASTNAME")).Trim & "*")
                    If CStr(rwNew2.Item("FIRSTNAME")).Trim <> "" Then oRendProvData.Value.Add(CStr(rwNew2.Item("FIRSTNAME")).Trim & "*") Else oRendProvData.Value.Add("*")
                    oRendProvData.Value.Add(CStr(rwNew2.Item("MIDDLENAME")).Trim & "***")
                    ' ID33str does not change the result. Both branches use ID24str when it is
                    ' non-empty and PROVNPI otherwise, and the NPI path applies only when PROVNPI
                    ' itself is set.
                    If CStr(rwNew2.Item("PROVNPI")).Trim <> "" Then
                        If ID33str = "" Then
                            If ID24str = "" Then
                                oRendProvData.Value.Add("XX*" & CStr(rwNew2.Item("PROVNPI")).Trim)
                            Else
                                oRendProvData.Value.Add("XX*" & ID24str.Trim)
                            End If
                        Else
                            If ID24str = "" Then
                                oRendProvData.Value.Add("XX*" & CStr(rwNew2.Item("PROVNPI")).Trim)
                            Else
                                oRendProvData.Value.Add("XX*" & ID24str.Trim)
                            End If
                        End If
                    ElseIf CStr(rwNew2.Item("TAXID")).Trim <> "" Then
                        ' Without an NPI, the tax ID is written with qualifier 34 for an SSN or 24
                        ' otherwise. With neither an NPI nor a tax ID, no ID elements are written
                        ' before "~".
                        If rwNew2.Item("TAXISSSN") Then
                            oRendProvData.Value.Add("34*" & CStr(rwNew2.Item("TAXID")).Trim)
                        Else
                            oRendProvData.Value.Add("24*" & CStr(rwNew2.Item("TAXID")).Trim)
                        End If
                    End If
                    oRendProvData.Value.Add("~")
                End If

                tmp = CStr(rwNew2.Item("TAXONOMY")).Trim
                ' A taxonomy PRV section is created only when the code is present and the payer
                ' sets neither ISNOTTAXN nor ISPRNTTAXO.
                If tmp <> "" And Not CBool(rwInsur.Item("ISNOTTAXN")) Then
                    If Not CBool(rwInsur.Item("ISPRNTTAXO")) Then
                        oTaxonomy_PRV = New Section_PRV(Me.MyParent, "oTaxonomy_PRV", tmp)
                        oTaxonomy_PRV.sectionLocation = TaxonomyLocation.RenderingProviderSection
                    End If
                End If

                Insur24J = Me.MyParent.GetInsur24J(rwNew2, rwPatient2, "Insur24J", True)

                If IdSecInsur > 0 Then
                    oRenderingSecondaryIdentification_REF = Me.MyParent.NewSecInsId(IdRefProv, rwPatient2, rwNew2, "oRenderingSecondaryIdentification_REF")
                End If

            End If

            ' This depends on isPrintTaxID having been set from rwInsur near the top. The SY or EI
            ' tax-ID REF is added only when printing the tax ID is off.
            If CStr(rwNew2.Item("BILLNPI")).Trim <> "" And CStr(rwNew2.Item("BILLNPI")).Trim <> "" Then
                If CStr(rwNew2.Item("TAXID")).Trim <> "" Then
                    If Not isPrintTaxID Then
                        SuperViser2 = New Section(Me.MyParent, "SuperViser2")
                        If rwNew2.Item("TAXISSSN") Then
                            SuperViser2.Value.Add("REF*" & "SY*" & CStr(rwNew2.Item("TAXID")).Trim & "~")
                        Else
                            SuperViser2.Value.Add("REF*" & "EI*" & CStr(rwNew2.Item("TAXID")).Trim & "~")
                        End If
                    End If
                End If
            End If


            ' The XX REF code is derived from the primary PB33 type in i34. Its value is the
            ' rendering provider's ID24JElectronic ID for insurance type 7. An empty value turns
            ' the REF type to NoValue.
            oSuperviserSecondaryIdentification_REFXX = New Section_REF(Me.MyParent, "oSuperviserSecondaryIdentification_REFXX")
            oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.RenderingIdentification_XX
            oSuperviserSecondaryIdentification_REFXX.XXCode = Main.DM.InsTypePB33.GetCodeById(i34)

            s = Main.DM.Phys.GetIDByInsType(rwClaim.Item("IDRENDPROV"), 7, bsDbfDatasetPhys.IDType.ID24JElectronic)
            oSuperviserSecondaryIdentification_REFXX.cCode = s

            If oSuperviserSecondaryIdentification_REFXX.cCode.Trim.Length = 0 Then oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.NoValue


            ' Each facility section stores the facility ID. An ID of 0 or less keeps the object
            ' but types it NoValue, and N3 never carries a second address line.
            If rw5 IsNot Nothing Then
                oFacilityData_NM1 = New Section_NM1(Me.MyParent, "oFacilityData_NM1")
                oFacilityData_NM1.Id = rw5.Item("ID")
                If oFacilityData_NM1.Id > 0 Then
                    oFacilityData_NM1.nType = EntityIdentifierCode.Facility
                    oFacilityData_NM1.cLastName = CStr(rw5.Item("FACILITY")).Trim
                    oFacilityData_NM1.NPICode = CStr(rw5.Item("FACNPI")).Trim
                Else
                    oFacilityData_NM1.nType = EntityIdentifierCode.NoValue
                End If
            End If

            If rw5 IsNot Nothing Then
                oFacilityAddress_N3 = New Section_N3(Me.MyParent, "oFacilityAddress_N3")
                oFacilityAddress_N3.Id = rw5.Item("ID")
                If oFacilityAddress_N3.Id > 0 Then
                    oFacilityAddress_N3.nType = EntityIdentifierCode.Facility
                    oFacilityAddress_N3.cAddress1 = CStr(rw5.Item("ADDRESS")).Trim
                    oFacilityAddress_N3.cAddress2 = ""
                Else
                    oFacilityAddress_N3.nType = EntityIdentifierCode.NoValue
                End If
            End If

            If rw5 IsNot Nothing Then
                oFacilityAddress2_N4 = New Section_N4(Me.MyParent, "oFacilityAddress2_N4")
                oFacilityAddress2_N4.Id = rw5.Item("ID")
                If oFacilityAddress2_N4.Id > 0 Then
                    oFacilityAddress2_N4.nType = EntityIdentifierCode.Facility
                    oFacilityAddress2_N4.cCity = CStr(rw5.Item("CITY")).Trim
                    oFacilityAddress2_N4.cZipCode = CStr(rw5.Item("ZIP")).Trim
                    oFacilityAddress2_N4.cZipExt = CStr(rw5.Item("ZIPEXT")).Trim
                    oFacilityAddress2_N4.cState = Main.DM.States.GetCodeById(rw5.Item("IDSTATE")).Trim
                Else
                    oFacilityAddress2_N4.nType = EntityIdentifierCode.NoValue
                End If
            End If

            ' oSectionREF is cleared first, so a primary PB33 outside the three listed cases
            ' leaves oFacilityData_REF as Nothing instead of a stale section. Each case switches
            ' to NoValue when its facility column is blank.
            oSectionREF = Nothing
            If rw5 IsNot Nothing Then
                If CInt(rw5.Item("ID")) > 0 Then
                    s = "oFacilityData_REF"
                    Select Case CInt(rwInsurPri.Item("PB33"))
                        Case Main.DM.InsTypePB33.IdStateLicense
                            oSectionREF = New Section_REF(Me.MyParent, s)
                            oSectionREF.nType = REF_Type.StateLicense_0B
                            oSectionREF.cCode = CStr(rw5.Item("STATENO")).Trim
                            If oSectionREF.cCode.Trim.Length = 0 Then oSectionREF.nType = REF_Type.NoValue

                        Case Main.DM.InsTypePB33.IdCommercial
                            oSectionREF = New Section_REF(Me.MyParent, s)
                            oSectionREF.nType = REF_Type.Commercial_G2
                            oSectionREF.cCode = CStr(rw5.Item("COMMERCID")).Trim
                            If oSectionREF.cCode.Trim.Length = 0 Then oSectionREF.nType = REF_Type.NoValue

                        Case Main.DM.InsTypePB33.IdLocationNumber_LU
                            oSectionREF = New Section_REF(Me.MyParent, s)
                            oSectionREF.nType = REF_Type.LocationNumber_LU
                            oSectionREF.cCode = CStr(rw5.Item("LOCATIONNO")).Trim
                            If oSectionREF.cCode.Trim.Length = 0 Then oSectionREF.nType = REF_Type.NoValue
                    End Select
                    oFacilityData_REF = oSectionREF
                End If
            End If

            ' Clearing again keeps the primary facility REF from being copied into
            ' oFacSecData_REF. The secondary REF is chosen by the secondary payer's PB33 and is
            ' assigned only when a secondary payer row exists.
            oSectionREF = Nothing
            If rw5 IsNot Nothing Then
                If CInt(rw5.Item("ID")) > 0 Then
                    If rwInsurSec IsNot Nothing Then
                        s = "oFacSecData_REF"

                        Select Case CInt(rwInsurSec.Item("PB33"))
                            Case Main.DM.InsTypePB33.IdStateLicense
                                oSectionREF = New Section_REF(Me.MyParent, s)
                                oSectionREF.nType = REF_Type.StateLicense_0B
                                oSectionREF.cCode = CStr(rw5.Item("STATENO")).Trim
                                If oSectionREF.cCode.Trim.Length = 0 Then oSectionREF.nType = REF_Type.NoValue

                            Case Main.DM.InsTypePB33.IdCommercial
                                oSectionREF = New Section_REF(Me.MyParent, s)
                                oSectionREF.nType = REF_Type.Commercial_G2
                                oSectionREF.cCode = CStr(rw5.Item("COMMERCID")).Trim
                                If oSectionREF.cCode.Trim.Length = 0 Then oSectionREF.nType = REF_Type.NoValue

                            Case Main.DM.InsTypePB33.IdLocationNumber_LU
                                oSectionREF = New Section_REF(Me.MyParent, s)
                                oSectionREF.nType = REF_Type.LocationNumber_LU
                                oSectionREF.cCode = CStr(rw5.Item("LOCATIONNO")).Trim
                                If oSectionREF.cCode.Trim.Length = 0 Then oSectionREF.nType = REF_Type.NoValue

                        End Select
                        oFacSecData_REF = oSectionREF
                    End If
                End If
            End If

            If rw IsNot Nothing Then
                oSVProvData_NM1 = New Section_NM1(Me.MyParent, "oSuperVisorProvData_NM1")

                If CInt(rw.Item("ID")) = 0 Then
                    oSVProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oSVProvData_NM1.nType = EntityIdentifierCode.SupervisingProvider
                End If

                s = ""
                ' IDLICTYPE picks which Phys column holds the supervisor's license. For example,
                ' the UPIN type reads PROVUPIN, Commercial reads REFLICENSE, and Medicaid falls to
                ' LICENSE.
                Select Case CInt(rw.Item("IDLICTYPE"))
                    Case Main.DM.InsTypePB33.IdProviderUPIN
                        s = "PROVUPIN"
                    Case Main.DM.InsTypePB33.IdCommercial
                        s = "REFLICENSE"
                    Case Else
                        s = "LICENSE"
                End Select

                oSVProvData_NM1.cLastName = CStr(rw.Item("LASTNAME")).Trim
                oSVProvData_NM1.cFirstName = CStr(rw.Item("FIRSTNAME")).Trim
                oSVProvData_NM1.cMiddleName = CStr(rw.Item("MIDDLENAME")).Trim

                If CStr(rw.Item(s)).Trim.Length > 0 Then
                    oRefSVProvUpin_REFNPI = New Section_REFNPI(Me.MyParent, "SuperVisor")
                    oRefSVProvUpin_REFNPI.nType = REF_Type.NPI_XX

                    ' The REF qualifier follows the same IDLICTYPE. A type outside the seven
                    ' listed leaves IdCode unset, while Group is still filled from the chosen
                    ' column.
                    Select Case CInt(rw.Item("IDLICTYPE"))
                        Case Main.DM.InsTypePB33.IdBlueCross
                            oRefSVProvUpin_REFNPI.IdCode = "1A"
                        Case Main.DM.InsTypePB33.IdBlueShield
                            oRefSVProvUpin_REFNPI.IdCode = "1B"
                        Case Main.DM.InsTypePB33.IdMedicare
                            oRefSVProvUpin_REFNPI.IdCode = "1C"
                        Case Main.DM.InsTypePB33.IdMedicaid
                            oRefSVProvUpin_REFNPI.IdCode = "1D"
                        Case Main.DM.InsTypePB33.IdProviderUPIN
                            oRefSVProvUpin_REFNPI.IdCode = "1G"
                        Case Main.DM.InsTypePB33.IdCommercial
                            oRefSVProvUpin_REFNPI.IdCode = "G2"

                        Case Main.DM.InsTypePB33.IdStateLicense
                            oRefSVProvUpin_REFNPI.IdCode = "0B"

                    End Select
                    oRefSVProvUpin_REFNPI.Group = CStr(rw.Item(s)).Trim
                End If
                '----------------
                If CStr(rw.Item("PROVNPI")).Trim <> "" Then
                    oSVProvData_NM1.nCodeID = CodeID.IsNPICode
                    oSVProvData_NM1.NPICode = CStr(rw.Item("PROVNPI")).Trim
                End If

            End If

            ' The counter is reset before any ServiceData is created, so each Load starts it from
            ' zero.
            Section_LX.nCounter = 0
            ' The array is sized to the TRANSACT row count. With no rows it is empty and the loop
            ' below does nothing.
            ReDim Me.aServiceData(rows2.Table.Rows.Count - 1)
            j = 0


            For Each rw2 In rows2.Table.Rows
                ' 999999999 marks an empty pointer. It is larger than any real position, so the
                ' sort below pushes empty slots to the end.
                Dim a1 As Integer = 999999999
                Dim XX As Integer
                a2 = 999999999
                a3 = 999999999
                a4 = 999999999
                a5 = 999999999
                a6 = 999999999

                aServiceData(j) = New ServiceData(Me.MyParent, "aServiceData(" & j.ToString & ")")

                ' Each pointer is the 1-based position of that column's diagnosis ID in Ids.
                ' Positions above six can occur, because only the first six entries of Ids reach
                ' HI.
                If CInt(rw2.Item("IDDIAGNOS")) > 0 Then
                    For XX = 0 To Ids.Count - 1
                        If CInt(Ids(XX)) = CInt(rw2.Item("IDDIAGNOS")) Then
                            a1 = XX + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw2.Item("IDDIAGNOS2")) > 0 Then
                    For XX = 0 To Ids.Count - 1
                        If CInt(Ids(XX)) = CInt(rw2.Item("IDDIAGNOS2")) Then
                            a2 = XX + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw2.Item("IDDIAGNOS3")) > 0 Then
                    For XX = 0 To Ids.Count - 1
                        If CInt(Ids(XX)) = CInt(rw2.Item("IDDIAGNOS3")) Then
                            a3 = XX + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw2.Item("IDDIAGNOS4")) > 0 Then
                    For XX = 0 To Ids.Count - 1
                        If CInt(Ids(XX)) = CInt(rw2.Item("IDDIAGNOS4")) Then
                            a4 = XX + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw2.Item("IDDIAGNOS5")) > 0 Then
                    For XX = 0 To Ids.Count - 1
                        If CInt(Ids(XX)) = CInt(rw2.Item("IDDIAGNOS5")) Then
                            a5 = XX + 1
                            Exit For
                        End If
                    Next
                End If

                If CInt(rw2.Item("IDDIAGNOS6")) > 0 Then
                    For XX = 0 To Ids.Count - 1
                        If CInt(Ids(XX)) = CInt(rw2.Item("IDDIAGNOS6")) Then
                            a6 = XX + 1
                            Exit For
                        End If
                    Next
                End If

                ' This bubble sort orders the six pointers ascending. For example, with Ids [7, 9,
                ' 4] and a row holding 4, 7 and zeros, it starts as 3, 1, sentinels and ends as 1,
                ' 3, sentinels.
                Dim isSwap As Boolean = True
                While isSwap
                    isSwap = False
                    If a1 > a2 Then Main.swap(a1, a2) : isSwap = True
                    If a2 > a3 Then Main.swap(a2, a3) : isSwap = True
                    If a3 > a4 Then Main.swap(a3, a4) : isSwap = True
                    If a4 > a5 Then Main.swap(a4, a5) : isSwap = True
                    If a5 > a6 Then Main.swap(a5, a6) : isSwap = True
                End While

                ' After sorting, sentinels become 0, so the used pointers come first and unused
                ' ones are 0.
                If a1 = 999999999 Then a1 = 0
                If a2 = 999999999 Then a2 = 0
                If a3 = 999999999 Then a3 = 0
                If a4 = 999999999 Then a4 = 0
                If a5 = 999999999 Then a5 = 0
                If a6 = 999999999 Then a6 = 0

                ' Each line receives the sorted pointers, the anesthesia minutes, the row index,
                ' i34 and the claim's typeIndex.
                aServiceData(j).Load(rw2, a1, a2, a3, a4, a5, a6, difInMinutes, j, IsOnly1Pt, rwClaim, i34, j, typeIndex, rwClaim.Item("ID"))

                ' The claim-level minute charge is added only to the first service line's charge,
                ' so it is counted once per claim.
                If j = 0 Then
                    aServiceData(j).ServiceData_SV1.dCharged += Claim_CLM.dMinutCharg
                End If
                j = j + 1
            Next

            ' When the LC_AnesthesiaMinutes flag is on, the time span is parsed again for a
            ' billing note. Here ANESFROM is compared without Trim, and parse failures again
            ' produce no note.
            If Main.LC_AnesthesiaMinutes Then
                If CStr(rwClaim.Item("ANESFROM")) <> "" Then
                    Try
                        d1 = Date.ParseExact(rwClaim.Item("ANESFROM"), "HH:mm", MyCountry)
                    Catch ex1 As Exception
                        d1 = #1/1/1900#
                    End Try
                    Try
                        d2 = Date.ParseExact(rwClaim.Item("ANESTO"), "HH:mm", MyCountry)
                    Catch ex2 As Exception
                        d2 = #1/1/1900#
                    End Try

                    If d1 = #1/1/1900# Or d2 = #1/1/1900# Then
                        '
                    Else
                        diff = d2.Subtract(d1)
                        If diff.Ticks < 0 Then
                            diff = diff.Add(New TimeSpan(1, 0, 0, 0))
                        End If

                        ' The note places TOTMINUTES after "=" and the computed span after "BILLED
                        ' TIME=", each formatted "##0" as a whole number. For example, 170 and 165
                        ' give "=170 MIN-BILLED TIME=165 MIN~".
                        Dim n1 As Decimal = rwClaim.Item("TOTMINUTES")
                        Dim n2 As Decimal = diff.TotalMinutes
                        Dim tmp1 As String = rwClaim.Item("ANESFROM")
                        Dim tmp2 As String = rwClaim.Item("ANESTO")

                        BillingNotes = New Section(Me.MyParent, "BillingNotes")
                        BillingNotes.Value.Add("NTE*ADD*TIME " & Main.GetTimeMilString(tmp1) & "-" & Main.GetTimeMilString(tmp2) & "=" & n1.ToString("##0") & " MIN-BILLED TIME=" & n2.ToString("##0") & " MIN~")
                    End If
                End If
            End If

        End Sub

    End Class

End Class
