' Builds and writes one subscriber block of an X12 claim export for a single patient, claim and
' coverage slot (primary, secondary, tertiary or other). Load reads the patient, physician, claim
' and coverage rows through DM and picks the coverage row for the slot. It fills typed segment
' objects (HL, SBR, PAT, NM1, N3, N4, DMG, REF) and, when the insured is not the patient, a second
' HL level with its own patient segments. Write must follow Load: it writes each segment that is
' not Nothing in a fixed order, numbers HL segments from the shared counter nHLSectionCount as it
' goes, and then hands off to the ClaimData object that Load created. The block also reads the
' shared EB5010.nParentHLID and sets EB5010.IsPrintTaxID.
Partial Public Class EB5010

#Region "InsuredData"
    Partial Public Class InsuredData
        ''' <summary>
        ''' Owner passed to every segment constructor and to LoadDataRelationSection_SBR, so it must
        ''' be assigned before Load runs.
        ''' </summary>
        Public MyParent As ElectronicFileData

        ''' <summary>
        ''' Segment fields stay Nothing unless Load creates them, and Write skips any that are
        ''' Nothing, so leaving a field unset simply drops that segment from the output.
        ''' </summary>
        Public oInsuredSys_HL As Section_HL
        Public oInsuredInfo_SBR As Section_SBR

        Public oWeight_PAT As Section_PAT

        Public oInsuredName_NM1 As Section_NM1
        Public oInsuredAddress_N3 As Section_N3
        Public oInsuredCity_N4 As Section_N4
        Public oInsuredDemographics_DMG As Section_DMG
        Public oInsuredSSN_REF As Section_REF
        Public oCasualityNumber_REF As Section_REF
        Public oPayer_NM1 As Section_NM1
        Public oInsured2Address_N3 As Section_N3
        Public oInsured2Address2_N4 As Section_N4
        Public oBillingProviderSecondaryIdentifier_REF As Section_REF
        Public oInsurIdsCodeERef_REF As Section_REF
        Public oClaimOffice_REF As Section_REF

        '-------------------------------------------------------------------------------------


        Public InsuredSys As Section_HL
        ''' <summary>
        ''' These fields and InsuredSys above hold the patient level, which Load builds only when
        ''' ASSAME is false; InsuredPatient and InsuredBirthdaySex are raw Section text pieces
        ''' rather than typed segments.
        ''' </summary>
        Public InsuredPatient As Section
        Public InsuredPatientName As Section_NM1
        Public InsuredAddress As Section_N3
        Public InsuredCity As Section_N4
        Public InsuredBirthdaySex As Section

        ''' <summary>
        ''' Created at the end of Load and written last by Write, which calls it without checking
        ''' for Nothing, so Write depends on a completed Load.
        ''' </summary>
        Public oClaimData As ClaimData

        Public Sub Load(ByVal IdPatient As Integer, ByVal IdClaim As Integer, ByVal typeIndex As Integer, ByVal sParentHLID As String)

            ' Read from the payer row's ISONLY1PT column and passed on only to ClaimData.Load.
            Dim IsOnly1Pt As Boolean = False 'RalmeVio 7371

            ' rowPat supplies the patient's name, while rowPatFld supplies address, DOB, sex, SSN,
            ' weight and the provider ID used for the physician row and the G2 lookup.
            Dim rowPat As DataRow = DM.Patient.GetRowById1(IdPatient)
            Dim rowPatFld As DataRow = DM.Patient.GetRowById2(IdPatient)
            Dim nIdPhysProv As Integer = rowPatFld("IDPHYSPROV")
            Dim rowPhys As DataRow = DM.Phys.GetRowById(nIdPhysProv)

            Dim rowClaim As DataRow = DM.Claims.GetRowById(IdClaim)
            ' All four coverage rows are fetched whatever typeIndex is, because ClaimData.Load
            ' takes the primary, secondary and tertiary rows as well as the chosen one.
            Dim rowInsPri As DataRow = DM.GetClaimInsRowById(rowClaim("IDINSURPRI"))
            Dim rowInsSec As DataRow = DM.GetClaimInsRowById(rowClaim("IDINSURSEC"))
            Dim rowInsTer As DataRow = DM.GetClaimInsRowById(rowClaim("IDINSURTER"))
            Dim rowInsDet As DataRow = DM.GetClaimInsRowById(rowClaim("IDINSURDET"))
            Dim rowInsThis As DataRow = Nothing
            ' For example, typeIndex equal to TERTIARY selects rowInsTer; any value that matches
            ' none of PRIMARY, SECONDARY or TERTIARY falls to the IDINSURDET row.
            Select Case typeIndex
                Case PRIMARY
                    rowInsThis = rowInsPri
                Case SECONDARY
                    rowInsThis = rowInsSec
                Case TERTIARY
                    rowInsThis = rowInsTer
                Case Else
                    rowInsThis = rowInsDet
            End Select

            ' rowIns is the payer's own record, holding names, flags, address and PB33 type, while
            ' rowInsThis is the claim's coverage row holding the policy holder, group number and
            ' member ID.
            Dim rowIns As DataRow = DM.Insur.GetRowById2(rowInsThis("IDINSUR"))

            ' IsPrintTaxID is shared on EB5010 and is overwritten only when the column holds a
            ' value, so a null leaves whatever an earlier Load set.
            If rowIns IsNot Nothing AndAlso Not rowIns("PRNTTAXID") Is DBNull.Value Then
                EB5010.IsPrintTaxID = rowIns("PRNTTAXID")
            End If

            IsOnly1Pt = rowIns("ISONLY1PT") 'RalmeVio 7371
            Dim rowSysInfo As DataRow = DM.GetData("select * from SYSINFO").Table.Rows(0)

            ' Level code 22 marks the subscriber level. Its cID is left for Write to assign, and
            ' lIsChild is True only when the insured is someone else, because then a level-23
            ' patient HL follows.
            oInsuredSys_HL = New Section_HL(MyParent, "oInsuredSys_HL")
            oInsuredSys_HL.cLevelCode = "22"
            oInsuredSys_HL.cParentID = EB5010.nParentHLID.ToString
            If rowInsThis("ASSAME") Then
                oInsuredSys_HL.lIsChild = False
            Else
                oInsuredSys_HL.lIsChild = True
            End If

            ' A weight of zero or less adds no PAT segment; a positive weight is copied to it
            ' unchanged.
            If CDec(rowPatFld("WEIGHT")) > 0 Then
                oWeight_PAT = New Section_PAT(MyParent, "oWeight_PAT")
                oWeight_PAT.Weight = rowPatFld("WEIGHT")
            End If
            oInsuredInfo_SBR = New Section_SBR(MyParent, "oInsuredInfo_SBR")

            ' Only SECONDARY takes its fields from the secondary row. Primary, tertiary and any
            ' other type index take their own policy row and primary responsibility.
            If typeIndex = SECONDARY Then
                ' Only the secondary slot is marked as secondary responsibility, and its relation
                ' fields come from the secondary coverage row.
                oInsuredInfo_SBR.nPayerResponsibility = EB5010.PayerResponsibility.Secondary_SBR_S
                If CInt(rowInsSec("IDRSNCODE")) > 0 Then
                    oInsuredInfo_SBR.nInsuranceReasonCode = rowInsSec("IDRSNCODE")
                Else
                    oInsuredInfo_SBR.nInsuranceReasonCode = 0
                End If
                If (rowInsSec IsNot Nothing) Then
                    MyParent.LoadDataRelationSection_SBR(oInsuredInfo_SBR, rowInsSec, rowIns)
                End If
            Else
                ' Every other slot is sent as primary responsibility. The employer name and the
                ' reason code are set only when the chosen coverage row exists.
                oInsuredInfo_SBR.nPayerResponsibility = EB5010.PayerResponsibility.Primary_SBR_P
                oInsuredInfo_SBR.nInsuranceReasonCode = 0
                If (rowInsThis IsNot Nothing) Then
                    oInsuredInfo_SBR.sName = rowInsThis("EMPLOYER").ToString.Trim
                    MyParent.LoadDataRelationSection_SBR(oInsuredInfo_SBR, rowInsThis, rowIns)
                    ' Reason code 0 stands for none, so only positive stored codes are carried
                    ' over.
                    If CInt(rowInsThis("IDRSNCODE")) > 0 Then
                        oInsuredInfo_SBR.nInsuranceReasonCode = rowInsThis("IDRSNCODE")
                    Else
                        oInsuredInfo_SBR.nInsuranceReasonCode = 0
                    End If
                End If
            End If

            ' Without a payer row the filing indicator is NONE and the group number is not set.
            If rowIns Is Nothing Then
                oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.NONE
            Else
                ' PB33 decides the filing indicator. Blue Cross and Blue Shield both give BL, and
                ' Commercial and CommercialG5 both give CI.
                Dim nPB33 As Integer = CInt(rowIns("PB33"))
                Select Case nPB33
                    Case DM.InsTypePB33.IdBlueCross
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.BlueCrossShield_BL
                    Case DM.InsTypePB33.IdBlueShield
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.BlueCrossShield_BL
                    Case DM.InsTypePB33.IdMedicare
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.MB
                    Case DM.InsTypePB33.IdCHAMPUS
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.CHAMPUS_CH
                    Case DM.InsTypePB33.IdCommercial
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.Commercial_CI
                    Case DM.InsTypePB33.IdCommercialG5
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.Commercial_CI
                    Case DM.InsTypePB33.IdMedicaid
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.Medicaid_MC
                    Case DM.InsTypePB33.IdBCBSFEP_OF
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.BCBSFEP_OF
                    Case Else
                        ' A positive PB33 with no fixed mapping uses the code from DM.InsIdTypes
                        ' when ISUSEINSURIDSBR09 is set. Otherwise it gives Medicaid only when
                        ' IDINSTYPE is the Medicaid type and is left unset in every other case. A
                        ' PB33 of 0 or below, for example 0, gives Other_ZZ.
                        If (nPB33 > 0) Then
                            If CBool(rowIns("ISUSEINSURIDSBR09")) Then
                                oInsuredInfo_SBR.ClaimFilingIndicatorCustom = DM.InsIdTypes.GetInsIdType(nPB33).Code
                                oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.Custom
                            Else
                                If CInt(rowIns("IDINSTYPE")) = DM.InsType.oMedicaid.ID Then
                                    oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.Medicaid_MC
                                End If
                            End If
                        Else
                            oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.Other_ZZ
                        End If
                End Select

                ' Workers' comp is tested against IDINSTYPE rather than PB33 and overrides
                ' whatever the Select chose above.
                If CInt(rowIns("IDINSTYPE")) = DM.InsTypePB33.IdWorkersComp Then
                    oInsuredInfo_SBR.nClaimFilingIndicator = EB5010.ClaimFilingIndicator.WorkersComp_WC
                End If

                oInsuredInfo_SBR.InsurGroup = CStr(rowInsThis("GROUPNO")).Trim
            End If

            '2010BA
            oInsuredName_NM1 = New Section_NM1(MyParent, "oInsuredName_NM1")
            ' When ASSAME is set the insured is the patient, so the name comes from the patient
            ' row. Otherwise it comes from the coverage row, using its FIRSTNAM column, a blank
            ' middle name and no suffix.
            If rowInsThis("ASSAME") Then
                oInsuredName_NM1.nType = EB5010.EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(rowPat("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(rowPat("FIRSTNAME")).Trim
                oInsuredName_NM1.cMiddleName = CStr(rowPat("MIDDLENAME")).Trim
                oInsuredName_NM1.cSuffixName = CStr(rowPat("SUFFIXNAME")).Trim
                oInsuredName_NM1.nCodeID = EB5010.CodeID.InsuredSSN_MI
            Else
                oInsuredName_NM1.nType = EB5010.EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(rowInsThis("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(rowInsThis("FIRSTNAM")).Trim
                oInsuredName_NM1.cMiddleName = ""
                oInsuredName_NM1.nCodeID = EB5010.CodeID.InsuredSSN_MI
            End If
            ' The member ID always comes from the coverage row's IDNO, whoever the insured is.
            oInsuredName_NM1.cID = CStr(rowInsThis("IDNO")).Trim

            ' The subscriber address comes from the patient when ASSAME is set. Otherwise it comes
            ' from the coverage row, but only when the payer's ISNOTSBR flag is off; when the flag
            ' is on, no N3 is written here.
            If rowInsThis("ASSAME") Then
                oInsuredAddress_N3 = New Section_N3(MyParent, "oInsuredAddress_N3")
                oInsuredAddress_N3.cAddress1 = CStr(rowPatFld("ADDRESS1")).Trim
                oInsuredAddress_N3.cAddress2 = CStr(rowPatFld("ADDRESS2")).Trim
            ElseIf Not CBool(rowIns("ISNOTSBR")) Then
                oInsuredAddress_N3 = New Section_N3(MyParent, "oInsuredAddress_N3")
                oInsuredAddress_N3.cAddress1 = CStr(rowInsThis("ADDRESS")).Trim
                oInsuredAddress_N3.cAddress2 = ""
            End If
            ' Same choice as the N3 above, so N3 and N4 are either both present or both absent;
            ' the state ID becomes a state code through DM.States.
            If rowInsThis("ASSAME") Then
                oInsuredCity_N4 = New Section_N4(MyParent, "oInsuredCity_N4")
                oInsuredCity_N4.cCity = CStr(rowPatFld("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(rowPatFld("ZIPCODE")).Trim
                oInsuredCity_N4.cZipExt = CStr(rowPatFld("ZIPEXT")).Trim
                oInsuredCity_N4.cState = DM.States.GetCodeById(rowPatFld("IDSTATE"))

            ElseIf Not CBool(rowIns("ISNOTSBR")) Then

                oInsuredCity_N4 = New Section_N4(MyParent, "oInsuredCity_N4")
                oInsuredCity_N4.cCity = CStr(rowInsThis("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(rowInsThis("ZIPCODE")).Trim
                oInsuredCity_N4.cZipExt = CStr(rowInsThis("ZIPEXT")).Trim
                oInsuredCity_N4.cState = DM.States.GetCodeById(rowInsThis("IDSTATE"))
            End If

            Dim vSex As String = ""

            ' Demographics and SSN are considered only when a payer row exists and either the
            ' payer allows printing the insured or the insured is the patient.
            If (rowIns IsNot Nothing AndAlso Not CBool(rowIns("ISNOTPRINTINSURED"))) Or rowInsThis IsNot Nothing AndAlso CBool(rowInsThis("ASSAME")) AndAlso rowIns IsNot Nothing Then
                ' DMG follows the same rule as the subscriber address: always when ASSAME is set,
                ' otherwise only when ISNOTSBR is off.
                If CBool(rowInsThis("ASSAME")) Or (Not CBool(rowInsThis("ASSAME"))) And (Not CBool(rowIns("ISNOTSBR"))) Then
                    oInsuredDemographics_DMG = New Section_DMG(MyParent, "oInsuredDemographics_DMG")

                    If rowInsThis("ASSAME") Then
                        oInsuredDemographics_DMG.dBirthday = rowPatFld("DOB")
                        vSex = CStr(rowPatFld("SEX")).Trim
                    Else
                        oInsuredDemographics_DMG.dBirthday = rowInsThis("DOB")
                        vSex = CStr(rowInsThis("SEX")).Trim
                    End If

                    ' Only a trimmed "M" or "F" passes through. Anything else, including an empty
                    ' value or a lowercase letter, is sent as "U".
                    If vSex = "M" Then
                        oInsuredDemographics_DMG.cSex = "M"
                    ElseIf vSex = "F" Then
                        oInsuredDemographics_DMG.cSex = "F"
                    Else
                        oInsuredDemographics_DMG.cSex = "U"
                    End If
                End If

                ' SSN REF is added only when the payer's ISPRINTSSN flag is set and the patient's
                ' trimmed SSN is non-empty and not nine zeros. It always takes the patient's SSN,
                ' even when the insured is someone else.
                If CBool(rowIns("ISPRINTSSN")) AndAlso rowPatFld IsNot Nothing AndAlso rowPatFld("SSN").ToString.Trim.Length > 0 AndAlso Not rowPatFld("SSN").ToString.Trim.Equals("000000000") Then '..Jira RalmeVio 462
                    oInsuredSSN_REF = New Section_REF(MyParent, "oInsuredSSN_REF")
                    oInsuredSSN_REF.cCode = rowPatFld("SSN").ToString.Trim
                    oInsuredSSN_REF.nType = EB5010.REF_Type.SSN
                End If

                If Not CBool(rowIns("ISNOTSBR")) Then
                End If

            End If

            ' Optional; the REF is built only when the claim holds a non-blank casualty number.
            If rowClaim("CASUALITYNUMBER").ToString.Trim.Length > 0 Then
                oCasualityNumber_REF = New Section_REF(MyParent, "oCasualityNumber_REF")
                oCasualityNumber_REF.nType = EB5010.REF_Type.CasualityNumber
                oCasualityNumber_REF.cCode = rowClaim("CASUALITYNUMBER").ToString.Trim
            End If

            ' The payer name, payer ID and payer address below are built for every call, all from
            ' the payer row.
            oPayer_NM1 = New Section_NM1(MyParent, "oPayer_NM1")
            oPayer_NM1.nType = EB5010.EntityIdentifierCode.Payer_PR2
            oPayer_NM1.Name33 = CStr(rowIns("NAME")).Trim
            oPayer_NM1.nCodeID = CodeID.PayerID
            oPayer_NM1.cIdentificationCode = CStr(rowIns("IDENTIF")).Trim
            oPayer_NM1.cID = ""

            ' The payer address reads the payer row's ZIP column, unlike the ZIPCODE column used
            ' for patient and coverage addresses.
            oInsured2Address_N3 = New Section_N3(MyParent, "oInsured2Address_N3")
            oInsured2Address_N3.cAddress1 = CStr(rowIns("ADDRESS")).Trim
            oInsured2Address_N3.cAddress2 = CStr(rowIns("ADDRESS2")).Trim

            oInsured2Address2_N4 = New Section_N4(MyParent, "oInsured2Address2_N4")
            oInsured2Address2_N4.cCity = CStr(rowIns("CITY")).Trim
            oInsured2Address2_N4.cState = DM.States.GetCodeById(rowIns("IDSTATE"))
            oInsured2Address2_N4.cZipCode = CStr(rowIns("ZIP")).Trim
            oInsured2Address2_N4.cZipExt = CStr(rowIns("ZIPEXT")).Trim

            ' Both conditions are needed: the physician's ISAPI flag and a non-blank BILLNPI
            ' value.
            If CBool(rowPhys("ISAPI")) AndAlso rowPhys("BILLNPI").ToString.Trim.Length > 0 Then
                oBillingProviderSecondaryIdentifier_REF = New Section_REF(MyParent, "oBillingProviderSecondaryIdentifier_REF")
                oBillingProviderSecondaryIdentifier_REF.nType = EB5010.REF_Type.Commercial_G2
                oBillingProviderSecondaryIdentifier_REF.cCode = rowPhys("BILLNPI").ToString.Trim
            End If

            Dim sInsurCodeERefCommercialG2 As String    'RalmeVio : 9246 
            ' The G2 identifier is looked up by provider and payer PB33 type, and the REF is added
            ' only when the trimmed result is non-empty.
            sInsurCodeERefCommercialG2 = DM.GetInsurIds(nIdPhysProv, CInt(rowIns("PB33")), 0, DataManager.InsurIds.CODEEREF)
            If sInsurCodeERefCommercialG2.Trim.Length > 0 Then
                oInsurIdsCodeERef_REF = New Section_REF(MyParent, "oInsurPB33_REF")
                oInsurIdsCodeERef_REF.cCode = sInsurCodeERefCommercialG2.Trim
                oInsurIdsCodeERef_REF.nType = EB5010.REF_Type.Commercial_G2
            End If


            ' When a claim office is set, the REF gets the fixed code "FY" in cCode and the
            ' trimmed office text in Group.
            If CStr(rowIns("CLMOFFICE")).Trim <> "" Then
                oClaimOffice_REF = New Section_REF(MyParent, "oClaimOffice_REF")
                oClaimOffice_REF.nType = REF_Type.XX
                oClaimOffice_REF.cCode = "FY"
                oClaimOffice_REF.Group = CStr(rowIns("CLMOFFICE")).Trim
            End If

            ' Level 23 marks the patient level under the subscriber. Its cID is taken from the
            ' current counter but Write assigns it again, and its parent is the same nParentHLID
            ' read for the level-22 HL.
            If Not CBool(rowInsThis("ASSAME")) Then

                InsuredSys = New Section_HL(MyParent, "InsuredSys")
                InsuredSys.cLevelCode = "23"
                InsuredSys.lIsChild = False
                InsuredSys.cID = EB5010.nHLSectionCount.ToString
                InsuredSys.cParentID = EB5010.nParentHLID.ToString
            End If


            If Not CBool(rowInsThis("ASSAME")) Then

                ' Relationship code from the IDPATINS name, uppercased and trimmed: "CHILD" gives
                ' 19, "SPOUSE" gives 01, and any other name gives G8. For example, " spouse"
                ' yields "PAT*01~".
                InsuredPatient = New Section(MyParent, "InsuredPatient")
                InsuredPatient.Value.Add("PAT*")
                Select Case DM.PatIns.GetNameById(rowInsThis("IDPATINS")).ToUpper.Trim
                    Case "CHILD"
                        InsuredPatient.Value.Add("19~")
                    Case "SPOUSE"
                        InsuredPatient.Value.Add("01~")
                    Case Else '"OTHER & SELF".
                        InsuredPatient.Value.Add("G8~")
                End Select
            End If


            If Not CBool(rowInsThis("ASSAME")) Then

                ' The patient name comes from the patient row, with the same ID code type as the
                ' subscriber name and no suffix.
                InsuredPatientName = New Section_NM1(MyParent, "InsuredPatientName")
                InsuredPatientName.nType = EB5010.EntityIdentifierCode.Patient
                InsuredPatientName.cLastName = CStr(rowPat("LASTNAME")).Trim
                InsuredPatientName.cFirstName = CStr(rowPat("FIRSTNAME")).Trim
                InsuredPatientName.cMiddleName = CStr(rowPat("MIDDLENAME")).Trim
                InsuredPatientName.nCodeID = EB5010.CodeID.InsuredSSN_MI

            End If

            ' Patient N3 and N4 both depend on the payer's ISNOTPRINTINSUREDADD flag being off and
            ' are built from the patient row.
            If Not CBool(rowInsThis("ASSAME")) AndAlso Not CBool(rowIns("ISNOTPRINTINSUREDADD")) Then

                InsuredAddress = New Section_N3(MyParent, "InsuredAddress")
                InsuredAddress.cAddress1 = CStr(rowPatFld("ADDRESS1")).Trim
                InsuredAddress.cAddress2 = CStr(rowPatFld("ADDRESS2")).Trim

            End If

            If Not CBool(rowInsThis("ASSAME")) AndAlso Not CBool(rowIns("ISNOTPRINTINSUREDADD")) Then

                InsuredCity = New Section_N4(MyParent, "InsuredCity")
                InsuredCity.cCity = CStr(rowPatFld("CITY")).Trim
                InsuredCity.cZipCode = CStr(rowPatFld("ZIPCODE")).Trim
                InsuredCity.cZipExt = CStr(rowPatFld("ZIPEXT")).Trim
                InsuredCity.cState = DM.States.GetCodeById(rowPatFld("IDSTATE"))
            End If

            ' The patient DMG is assembled as raw text: "DMG*D8*", then the date as yyyyMMdd and
            ' "*", then the sex code and "~". For example, DOB 1985-03-07 with sex "F" gives
            ' DMG*D8*19850307*F~.
            If Not CBool(rowInsThis("ASSAME")) AndAlso Not CBool(rowIns("ISNOTPRINTINSURED")) Then

                InsuredBirthdaySex = New Section(MyParent, "InsuredBirthdaySex")
                InsuredBirthdaySex.Value.Add("DMG*D8*")

                ' A stored DOB of #12/30/1899# is written as eight zeros instead of being
                ' formatted as a date.
                If CDate(rowPatFld("DOB")) = #12/30/1899# Then '12/30/1899
                    InsuredBirthdaySex.Value.Add("00000000*")
                Else
                    InsuredBirthdaySex.Value.Add(CDate(rowPatFld("DOB")).ToString("yyyyMMdd") & "*")
                End If

                vSex = CStr(rowPatFld("SEX")).Trim

                If vSex = "M" Then
                    InsuredBirthdaySex.Value.Add("M~")
                ElseIf vSex = "F" Then
                    InsuredBirthdaySex.Value.Add("F~")
                Else
                    InsuredBirthdaySex.Value.Add("U~")
                End If

            End If


            ' The label includes the claim ID, and ClaimData receives every row read here plus the
            ' IsOnly1Pt flag, so it needs no further lookups for coverage.
            oClaimData = New ClaimData(MyParent, "ClaimData ( IdClaim : " & IdClaim & " )")
            oClaimData.Load(rowClaim, rowPat, rowPatFld, typeIndex, rowIns, rowInsThis, rowInsPri, rowInsSec, rowInsTer, IsOnly1Pt)

        End Sub 'Load

        ''' <summary>
        ''' HL IDs are assigned only here, by incrementing the shared nHLSectionCount just before
        ''' each HL is written, so numbering follows output order. For example, if the counter is 4,
        ''' the subscriber HL gets 5 and a following patient HL gets 6.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' Both branches write the same segments in the same order, the weight PAT included,
            ' and the two differ in their marker text.
            If Not Main.SI.IsHLParentId Then
                ' cID is set just before writing, so anything written earlier in the same export
                ' has already advanced the counter.
                If oInsuredSys_HL IsNot Nothing Then
                    nHLSectionCount += 1
                    oInsuredSys_HL.cID = nHLSectionCount.ToString
                    oInsuredSys_HL.Write(EW)
                End If

                If oInsuredInfo_SBR IsNot Nothing Then
                    oInsuredInfo_SBR.Write(EW)
                End If

                If oWeight_PAT IsNot Nothing Then
                    oWeight_PAT.Write(EW)
                End If

                If oInsuredName_NM1 IsNot Nothing Then
                    oInsuredName_NM1.Write(EW)
                End If

                If oInsuredAddress_N3 IsNot Nothing Then
                    oInsuredAddress_N3.Write(EW)
                End If

                If oInsuredCity_N4 IsNot Nothing Then
                    oInsuredCity_N4.Write(EW)
                End If

                If oInsuredDemographics_DMG IsNot Nothing Then
                    oInsuredDemographics_DMG.Write(EW)
                End If

                If oInsuredSSN_REF IsNot Nothing Then
                    oInsuredSSN_REF.Write(EW)
                End If

                If oCasualityNumber_REF IsNot Nothing Then
                    oCasualityNumber_REF.Write(EW)
                End If

                If oPayer_NM1 IsNot Nothing Then
                    oPayer_NM1.Write(EW)
                End If

                If oInsured2Address_N3 IsNot Nothing Then
                    oInsured2Address_N3.Write(EW)
                End If

                If oInsured2Address2_N4 IsNot Nothing Then
                    oInsured2Address2_N4.Write(EW)
                End If

                If oInsurIdsCodeERef_REF IsNot Nothing Then
                    oInsurIdsCodeERef_REF.Write(EW)
                End If


                If oBillingProviderSecondaryIdentifier_REF IsNot Nothing Then
                    oBillingProviderSecondaryIdentifier_REF.Write(EW)
                End If

                If oClaimOffice_REF IsNot Nothing Then
                    oClaimOffice_REF.Write(EW)
                End If

                '-------------------------------------------------------------------------------------

                If InsuredSys IsNot Nothing Then
                    ' The patient HL takes the next counter value after the subscriber HL, because
                    ' nothing between them increments it.
                    nHLSectionCount += 1
                    InsuredSys.cID = nHLSectionCount.ToString
                    InsuredSys.Write(EW)
                End If
                If InsuredPatient IsNot Nothing Then
                    InsuredPatient.Write(EW)
                End If
                If InsuredPatientName IsNot Nothing Then
                    InsuredPatientName.Write(EW)
                End If
                If InsuredAddress IsNot Nothing Then
                    InsuredAddress.Write(EW)
                End If
                If InsuredCity IsNot Nothing Then
                    InsuredCity.Write(EW)
                End If
                If InsuredBirthdaySex IsNot Nothing Then
                    InsuredBirthdaySex.Write(EW)
                End If

                EW.WriteSec("--- Cycle3 Start ArrayClaimsData ---", 3)

                '----------------------------------------------------
                oClaimData.Write(EW)
                '----------------------------------------------------

                EW.WriteSec("--- Cycle3 End ArrayClaimsData ---", 2)
            Else
                ' This branch writes its start marker before any segment, and it writes its own
                ' end marker before the claim data rather than after it.
                EW.WriteSec("--- Cycle3 Start ArrayClaimsData - Not Consolidating Claims ---", 3)

                If oInsuredSys_HL IsNot Nothing Then
                    nHLSectionCount += 1
                    oInsuredSys_HL.cID = nHLSectionCount.ToString
                    oInsuredSys_HL.Write(EW)
                End If

                If oInsuredInfo_SBR IsNot Nothing Then
                    oInsuredInfo_SBR.Write(EW)
                End If

                If oWeight_PAT IsNot Nothing Then
                    oWeight_PAT.Write(EW)
                End If

                If oInsuredName_NM1 IsNot Nothing Then
                    oInsuredName_NM1.Write(EW)
                End If

                If oInsuredAddress_N3 IsNot Nothing Then
                    oInsuredAddress_N3.Write(EW)
                End If

                If oInsuredCity_N4 IsNot Nothing Then
                    oInsuredCity_N4.Write(EW)
                End If

                If oInsuredDemographics_DMG IsNot Nothing Then
                    oInsuredDemographics_DMG.Write(EW)
                End If

                If oInsuredSSN_REF IsNot Nothing Then
                    oInsuredSSN_REF.Write(EW)
                End If

                If oCasualityNumber_REF IsNot Nothing Then
                    oCasualityNumber_REF.Write(EW)
                End If

                If oPayer_NM1 IsNot Nothing Then
                    oPayer_NM1.Write(EW)
                End If

                If oInsured2Address_N3 IsNot Nothing Then
                    oInsured2Address_N3.Write(EW)
                End If

                If oInsured2Address2_N4 IsNot Nothing Then
                    oInsured2Address2_N4.Write(EW)
                End If

                If oInsurIdsCodeERef_REF IsNot Nothing Then
                    oInsurIdsCodeERef_REF.Write(EW)
                End If


                If oBillingProviderSecondaryIdentifier_REF IsNot Nothing Then
                    oBillingProviderSecondaryIdentifier_REF.Write(EW)
                End If

                If oClaimOffice_REF IsNot Nothing Then
                    oClaimOffice_REF.Write(EW)
                End If

                '-------------------------------------------------------------------------------------

                If InsuredSys IsNot Nothing Then
                    ' Numbered the same way as in the other branch: one more than the value the
                    ' subscriber HL received here.
                    nHLSectionCount += 1
                    InsuredSys.cID = nHLSectionCount.ToString
                    InsuredSys.Write(EW)
                End If

                If InsuredPatient IsNot Nothing Then
                    InsuredPatient.Write(EW)
                End If

                If InsuredPatientName IsNot Nothing Then
                    InsuredPatientName.Write(EW)
                End If

                If InsuredAddress IsNot Nothing Then
                    InsuredAddress.Write(EW)
                End If

                If InsuredCity IsNot Nothing Then
                    InsuredCity.Write(EW)
                End If
                If InsuredBirthdaySex IsNot Nothing Then
                    InsuredBirthdaySex.Write(EW)
                End If
                ' After this marker the claim data is written, followed by the shared closing
                ' marker at level 2.
                EW.WriteSec("--- Cycle3 End ArrayClaimsData - Not Consolidating Claims ---", 3)
                '----------------------------------------------------
                oClaimData.Write(EW)
                '----------------------------------------------------

                EW.WriteSec("--- Cycle3 End ArrayClaimsData ---", 2)
            End If
        End Sub 'Write

    End Class
#End Region

End Class
