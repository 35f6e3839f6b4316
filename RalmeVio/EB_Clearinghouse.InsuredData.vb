' Turns one claim's chosen coverage into the insured, payer and, when needed, patient segments of
' an electronic claim file, then passes the claim on to ClaimData. Load reads the patient, claim,
' coverage and insurer rows and fills section objects held in InsuredData fields. Write later
' emits those sections in a fixed order and gives each HL its ID at that moment from the shared
' counter nHLSectionCount, so Load must run before Write. When the coverage row's ASSAME flag is
' false, a second HL at level 23 is built with PAT, patient NM1, N3, N4 and DMG segments. The
' ClaimData part holds its constructor and the fields for its claim-level sections.
Imports RalmeVio.EB_Clearinghouse
Imports LogicNP.CryptoLicensing
Imports LogicNP
Imports Renci.SshNet
Imports Ionic.Zip
Imports System.ServiceModel.Security
Imports System.Text.RegularExpressions
Partial Public Class EB_Clearinghouse


    Partial Public Class InsuredData

        ''' <summary>
        ''' Builds every section for one coverage level of one claim. typeIndex picks which of the
        ''' claim's four coverage rows drives the insured data. The last step creates ClaimData and
        ''' loads it from the same rows, so all claim-level content is gathered here before Write
        ''' runs.
        ''' </summary>
        Public Sub Load(ByVal IdPatient As Integer, ByVal IdClaim As Integer, ByVal typeIndex As Integer, ByVal sParentHLID As String)
            Dim drPatient As DataRow
            Dim drPatientExt As DataRow
            Dim drInsurer As DataRow
            ' Read from the insurer's ISONLY1PT column below and passed unchanged to
            ' ClaimData.Load.
            Dim lOnlyFacility As Boolean = False

            drPatient = Main.DM.Patient.GetRowById1(IdPatient)
            drPatientExt = Main.DM.Patient.GetRowById2(IdPatient)

            Dim IdUser As Integer = drPatientExt("IDPHYSPROV")
            Dim drUser As DataRow = Main.DM.Phys.GetRowById(IdUser)

            Dim drClaim As DataRow = Main.DM.Claims.GetRowById(IdClaim)
            ' The claim stores four separate coverage IDs. All four rows are looked up here
            ' because ClaimData.Load later receives the primary, secondary and tertiary rows
            ' whatever typeIndex is.
            Dim drPrimaryIns As DataRow = Main.DM.GetClaimInsRowById(drClaim("IDINSURPRI"))
            Dim drSecondaryIns As DataRow = Main.DM.GetClaimInsRowById(drClaim("IDINSURSEC"))
            Dim drTertiaryIns As DataRow = Main.DM.GetClaimInsRowById(drClaim("IDINSURTER"))
            Dim drDetailIns As DataRow = Main.DM.GetClaimInsRowById(drClaim("IDINSURDET"))
            Dim drClaimIns As DataRow = Nothing
            Dim selectedIndex As Integer = typeIndex
            ' Any typeIndex other than PRIMARY, SECONDARY or TERTIARY falls through to the detail
            ' coverage row.
            If selectedIndex = PRIMARY Then
                drClaimIns = drPrimaryIns
            ElseIf selectedIndex = SECONDARY Then
                drClaimIns = drSecondaryIns
            ElseIf selectedIndex = TERTIARY Then
                drClaimIns = drTertiaryIns
            Else
                drClaimIns = drDetailIns
            End If

            ' The insurer comes from the selected coverage's IDINSUR, so the payer, filing
            ' indicator and claim office all follow typeIndex.
            drInsurer = Main.DM.Insur.GetRowById2(drClaimIns("IDINSUR"))
            ' IsPrintTaxID keeps its earlier value when the insurer's PRNTTAXID column is DBNull.
            If Not drInsurer Is Nothing AndAlso Not drInsurer("PRNTTAXID") Is DBNull.Value Then
                IsPrintTaxID = drInsurer("PRNTTAXID")
            End If
            lOnlyFacility = drInsurer("ISONLY1PT")

            Dim drSysInfo As DataRow = Main.DM.GetData("select * from SYSINFO").Table.Rows(0)


            ' The HL level is 22 and its parent is nParentHLID, not the sParentHLID argument. The
            ' ID is left empty here and is assigned in Write.
            oInsuredSys_HL = New Section_HL(MyParent, "oInsuredSys_HL")
            oInsuredSys_HL.cLevelCode = "22"
            oInsuredSys_HL.cParentID = nParentHLID.ToString
            ' ASSAME marks the insured as the patient. lIsChild is True exactly when the level 23
            ' patient HL further down is also built.
            If drClaimIns("ASSAME") Then
                oInsuredSys_HL.lIsChild = False
            Else
                oInsuredSys_HL.lIsChild = True
            End If

            oInsuredInfo_SBR = New Section_SBR(MyParent, "oInsuredInfo_SBR")
            ' Only SECONDARY is written with the S responsibility and the secondary row. TERTIARY,
            ' the detail level and every other value take this primary branch with the coverage row
            ' selected above.
            If typeIndex = SECONDARY Then
                oInsuredInfo_SBR.nPayerResponsibility = PayerResponsibility.Secondary_SBR_S
                If Not drSecondaryIns Is Nothing Then
                    MyParent.LoadDataRelationSection_SBR(oInsuredInfo_SBR, drSecondaryIns, drInsurer)
                    ' A reason code of zero or below is stored as 0, so only positive codes are
                    ' carried into the SBR.
                    If CInt(drSecondaryIns("IDRSNCODE")) > 0 Then
                        oInsuredInfo_SBR.nInsuranceReasonCode = drSecondaryIns("IDRSNCODE")
                    Else
                        oInsuredInfo_SBR.nInsuranceReasonCode = 0
                    End If
                End If
            Else
                oInsuredInfo_SBR.nPayerResponsibility = PayerResponsibility.Primary_SBR_P
                ' Only this branch clears the insurance type code and sets sName from the
                ' coverage's EMPLOYER column. The secondary branch leaves both as
                ' LoadDataRelationSection_SBR sets them.
                oInsuredInfo_SBR.nInsuranceTypeCode = ""
                If Not drClaimIns Is Nothing Then
                    oInsuredInfo_SBR.sName = drClaimIns("EMPLOYER").ToString.Trim
                    MyParent.LoadDataRelationSection_SBR(oInsuredInfo_SBR, drClaimIns, drInsurer)
                    If CInt(drClaimIns("IDRSNCODE")) > 0 Then
                        oInsuredInfo_SBR.nInsuranceReasonCode = drClaimIns("IDRSNCODE")
                    Else
                        oInsuredInfo_SBR.nInsuranceReasonCode = 0
                    End If
                End If
            End If
            If drInsurer Is Nothing Then
                oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.NONE
            Else
                ' PB33 on the insurer row selects the filing indicator. Blue Cross and Blue Shield
                ' both map to BL, and both commercial IDs map to CI.
                Dim idInsType As Integer = drInsurer("PB33")
                Select Case idInsType
                    Case Main.DM.InsTypePB33.IdBlueCross : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.BlueCrossShield_BL
                    Case Main.DM.InsTypePB33.IdBlueShield : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.BlueCrossShield_BL
                    Case Main.DM.InsTypePB33.IdMedicare : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.MB
                    Case Main.DM.InsTypePB33.IdCHAMPUS : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.CHAMPUS_CH
                    Case Main.DM.InsTypePB33.IdCommercial : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.Commercial_CI
                    Case Main.DM.InsTypePB33.IdCommercialG5 : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.Commercial_CI
                    Case Main.DM.InsTypePB33.IdMedicaid : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.Medicaid_MC
                    Case Main.DM.InsTypePB33.IdBCBSFEP_OF : oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.BCBSFEP_OF
                    Case Else
                        ' An unlisted positive type ID uses the code from the insurance ID type
                        ' table and the Custom indicator. An ID of zero or less becomes ZZ.
                        If (idInsType > 0) Then
                            oInsuredInfo_SBR.ClaimFilingIndicatorCustom = Main.DM.InsIdTypes.GetInsIdType(idInsType).Code
                            oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.Custom
                        Else
                            oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.Other_ZZ
                        End If
                End Select
                ' This test reads the IDINSTYPE column, not PB33, and runs after the Select. A
                ' workers' comp insurer therefore ends up as WC whatever PB33 chose.
                If CInt(drInsurer("IDINSTYPE")) = Main.DM.InsTypePB33.IdWorkersComp Then
                    oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse.ClaimFilingIndicator.WorkersComp_WC
                End If
                oInsuredInfo_SBR.InsurGroup = CStr(drClaimIns("GROUPNO")).Trim
            End If

            oInsuredName_NM1 = New EB_Clearinghouse.Section_NM1(MyParent, "oInsuredName_NM1")
            ' When the insured is the patient, the name and middle name come from the patient row.
            ' Otherwise they come from the coverage row, which has no middle name, so it is sent
            ' empty.
            If drClaimIns("ASSAME") Then
                oInsuredName_NM1.nType = EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(drPatient("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(drPatient("FIRSTNAME")).Trim
                oInsuredName_NM1.cMiddleName = CStr(drPatient("MIDDLENAME")).Trim
                oInsuredName_NM1.nCodeID = CodeID.InsuredSSN_MI
            Else
                oInsuredName_NM1.nType = EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(drClaimIns("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(drClaimIns("FIRSTNAM")).Trim
                oInsuredName_NM1.cMiddleName = ""
                oInsuredName_NM1.nCodeID = CodeID.InsuredSSN_MI
            End If
            ' The member ID always comes from the coverage row's IDNO, whether or not the insured
            ' is the patient.
            oInsuredName_NM1.cID = CStr(drClaimIns("IDNO")).Trim

            oInsuredAddress_N3 = New EB_Clearinghouse.Section_N3(MyParent, "oInsuredAddress_N3")
            ' As with the name, the address comes from the patient's extended row when ASSAME is
            ' set. Otherwise it comes from the coverage row, which has a single address line, so
            ' Address2 is blank.
            If drClaimIns("ASSAME") Then
                oInsuredAddress_N3.cAddress1 = CStr(drPatientExt("ADDRESS1")).Trim
                oInsuredAddress_N3.cAddress2 = CStr(drPatientExt("ADDRESS2")).Trim
            Else
                oInsuredAddress_N3.cAddress1 = CStr(drClaimIns("ADDRESS")).Trim
                oInsuredAddress_N3.cAddress2 = ""
            End If

            oInsuredCity_N4 = New EB_Clearinghouse.Section_N4(MyParent, "oInsuredCity_N4")
            If drClaimIns("ASSAME") Then
                oInsuredCity_N4.cCity = CStr(drPatientExt("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(drPatientExt("ZIPCODE")).Trim
                oInsuredCity_N4.cZipExt = CStr(drPatientExt("ZIPEXT")).Trim
                oInsuredCity_N4.cState = Main.DM.States.GetCodeById(drPatientExt("IDSTATE"))
            Else
                oInsuredCity_N4.cCity = CStr(drClaimIns("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(drClaimIns("ZIPCODE")).Trim
                oInsuredCity_N4.cZipExt = CStr(drClaimIns("ZIPEXT")).Trim
                oInsuredCity_N4.cState = Main.DM.States.GetCodeById(drClaimIns("IDSTATE"))
            End If

            Dim cH As String = ""
            oInsuredDemographics_DMG = New Section_DMG(MyParent, "oInsuredDemographics_DMG")
            If drClaimIns("ASSAME") Then
                oInsuredDemographics_DMG.dBirthday = drPatientExt("DOB")
                cH = CStr(drPatientExt("SEX")).Trim
            Else
                oInsuredDemographics_DMG.dBirthday = drClaimIns("DOB")
                cH = CStr(drClaimIns("SEX")).Trim
            End If
            ' Only an exact trimmed "M" or "F" is kept. Any other value, for example blank, is
            ' sent as U.
            If cH = "M" Then oInsuredDemographics_DMG.cSex = "M" Else If cH = "F" Then oInsuredDemographics_DMG.cSex = "F" Else oInsuredDemographics_DMG.cSex = "U"

            oPayer_NM1 = New EB_Clearinghouse.Section_NM1(MyParent, "oPayer_NM1")
            oPayer_NM1.nType = EntityIdentifierCode.Payer_PR2
            oPayer_NM1.Name33 = CStr(drInsurer("NAME")).Trim
            oPayer_NM1.nCodeID = CodeID.PayerID

            ' The payer segment is identified by the insurer's IDENTIF code with the PayerID
            ' qualifier. cID is cleared so the insured's member ID is not used here.
            oPayer_NM1.cIdentificationCode = CStr(drInsurer("IDENTIF")).Trim
            oPayer_NM1.cID = ""

            oInsured2Address_N3 = New EB_Clearinghouse.Section_N3(MyParent, "oInsured2Address_N3")
            oInsured2Address_N3.cAddress1 = CStr(drInsurer("ADDRESS")).Trim
            oInsured2Address_N3.cAddress2 = CStr(drInsurer("ADDRESS2")).Trim
            oInsured2Address2_N4 = New EB_Clearinghouse.Section_N4(MyParent, "oInsured2Address2_N4")
            oInsured2Address2_N4.cCity = CStr(drInsurer("CITY")).Trim
            oInsured2Address2_N4.cState = Main.DM.States.GetCodeById(drInsurer("IDSTATE"))
            oInsured2Address2_N4.cZipCode = CStr(drInsurer("ZIP")).Trim
            oInsured2Address2_N4.cZipExt = CStr(drInsurer("ZIPEXT")).Trim

            ' The claim office REF with code FY is created only when CLMOFFICE is non-blank. Write
            ' skips it while the field is Nothing.
            If CStr(drInsurer("CLMOFFICE")).Trim <> "" Then
                oClaimOffice_REF = New EB_Clearinghouse.Section_REF(MyParent, "oClaimOffice_REF")
                oClaimOffice_REF.nType = REF_Type.XX
                oClaimOffice_REF.cCode = "FY"
                oClaimOffice_REF.Group = CStr(drInsurer("CLMOFFICE")).Trim
            End If

            ' The patient loop below is built only when the insured is someone other than the
            ' patient. Each of these fields stays Nothing otherwise, and Write then skips them.
            If Not drClaimIns("ASSAME") Then
                InsuredSys = New EB_Clearinghouse.Section_HL(MyParent, "InsuredSys")
                InsuredSys.cLevelCode = "23"
                InsuredSys.lIsChild = False
                ' This cID is provisional. Write overwrites it with the counter value current at
                ' write time.
                InsuredSys.cID = nHLSectionCount.ToString
                InsuredSys.cParentID = nParentHLID.ToString
            End If

            If Not drClaimIns("ASSAME") Then
                InsuredPatient = New EB_Clearinghouse.Section(MyParent, "InsuredPatient")
                InsuredPatient.Value.Add("PAT*")
                ' The relationship name is upper-cased and trimmed before matching, so " child "
                ' gives 19. SPOUSE gives 01, and any other name, including blank, gives G8.
                Select Case Main.DM.PatIns.GetNameById(drClaimIns("IDPATINS")).ToUpper.Trim
                    Case "CHILD" : InsuredPatient.Value.Add("19~")
                    Case "SPOUSE" : InsuredPatient.Value.Add("01~")
                    Case Else : InsuredPatient.Value.Add("G8~")
                End Select
            End If

            If Not drClaimIns("ASSAME") Then
                InsuredPatientName = New EB_Clearinghouse.Section_NM1(MyParent, "InsuredPatientName")
                InsuredPatientName.nType = EntityIdentifierCode.Patient
                InsuredPatientName.cLastName = CStr(drPatient("LASTNAME")).Trim
                InsuredPatientName.cFirstName = CStr(drPatient("FIRSTNAME")).Trim
                InsuredPatientName.cMiddleName = CStr(drPatient("MIDDLENAME")).Trim
                InsuredPatientName.nCodeID = CodeID.InsuredSSN_MI
                ' The patient NM1 still carries the insured's member ID from the coverage row.
                InsuredPatientName.cID = CStr(drClaimIns("IDNO")).Trim
            End If

            If Not drClaimIns("ASSAME") Then
                InsuredAddress = New EB_Clearinghouse.Section_N3(MyParent, "InsuredAddress")
                InsuredAddress.cAddress1 = CStr(drPatientExt("ADDRESS1")).Trim
                InsuredAddress.cAddress2 = CStr(drPatientExt("ADDRESS2")).Trim
            End If

            If Not drClaimIns("ASSAME") Then
                InsuredCity_N4 = New EB_Clearinghouse.Section_N4(MyParent, "InsuredCity_N4")
                InsuredCity_N4.cCity = CStr(drPatientExt("CITY")).Trim
                InsuredCity_N4.cZipCode = CStr(drPatientExt("ZIPCODE")).Trim
                InsuredCity_N4.cZipExt = CStr(drPatientExt("ZIPEXT")).Trim
                InsuredCity_N4.cState = Main.DM.States.GetCodeById(drPatientExt("IDSTATE"))
            End If
            If Not drClaimIns("ASSAME") Then
                InsuredBirthdaySex = New EB_Clearinghouse.Section(MyParent, "InsuredBirthdaySex")
                InsuredBirthdaySex.Value.Add("DMG*D8*")
                ' A DOB equal to the sentinel date literal is written as eight zeros. Any other
                ' DOB is written as year, month and day digits followed by "*".
                If CDate(drPatientExt("DOB")) = #12/30/1899# Then
                    InsuredBirthdaySex.Value.Add("00000000*")
                Else
                    InsuredBirthdaySex.Value.Add(CDate(drPatientExt("DOB")).ToString("yyyyMMdd") & "*")
                End If
                ' cH is reused, now from the patient row. The same M, F, otherwise U rule applies.
                cH = CStr(drPatientExt("SEX")).Trim
                If cH = "M" Then
                    InsuredBirthdaySex.Value.Add("M~")
                ElseIf cH = "F" Then
                    InsuredBirthdaySex.Value.Add("F~")
                Else
                    InsuredBirthdaySex.Value.Add("U~")
                End If
            End If

            ' The object name embeds the claim ID, so IdClaim 57 gives "ClaimData ( IdClaim : 57
            ' )".
            oClaimData = New EB_Clearinghouse.ClaimData(MyParent, "ClaimData ( IdClaim : " & IdClaim & " )")
            oClaimData.Load(drClaim, drPatient, drPatientExt, typeIndex, drInsurer, drPrimaryIns, drSecondaryIns, drTertiaryIns, lOnlyFacility)
        End Sub


        ''' <summary>
        ''' Both branches emit the same sections in the same order. They differ only in the marker
        ''' lines and where they are written. SI.IsHLParentId selects the non-consolidating layout.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not SI.IsHLParentId Then

                If Not oInsuredSys_HL Is Nothing Then
                    ' The counter is bumped just before each HL is written, so IDs follow output
                    ' order. With the count at 4, the insured HL gets 5 and a patient HL written
                    ' next gets 6.
                    nHLSectionCount = nHLSectionCount + 1
                    oInsuredSys_HL.cID = nHLSectionCount.ToString
                    oInsuredSys_HL.Write(EW)
                End If
                ' These sections are written without a Nothing check because Load always creates
                ' them.
                oInsuredInfo_SBR.Write(EW)
                oInsuredName_NM1.Write(EW)
                oInsuredAddress_N3.Write(EW)
                oInsuredCity_N4.Write(EW)
                oInsuredDemographics_DMG.Write(EW)
                oPayer_NM1.Write(EW)
                oInsured2Address_N3.Write(EW)
                oInsured2Address2_N4.Write(EW)
                #Disable Warning IDE0012
                If Not oClaimOffice_REF Is Nothing Then oClaimOffice_REF.Write(EW)
                #Enable Warning IDE0012


                If Not InsuredSys Is Nothing Then
                    nHLSectionCount = nHLSectionCount + 1
                    InsuredSys.cID = nHLSectionCount.ToString
                    InsuredSys.Write(EW)
                End If

                #Disable Warning IDE0012
                If Not InsuredPatient Is Nothing Then InsuredPatient.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredPatientName Is Nothing Then InsuredPatientName.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredAddress Is Nothing Then InsuredAddress.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredCity_N4 Is Nothing Then InsuredCity_N4.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredBirthdaySex Is Nothing Then InsuredBirthdaySex.Write(EW)
                #Enable Warning IDE0012

                ' The claim data is bracketed by start and end markers at levels 3 and 2 around
                ' oClaimData.Write.
                EW.WriteSec("--- Cycle3 Start ArrayClaimsData ---", 3)
                oClaimData.Write(EW)
                EW.WriteSec("--- Cycle3 End ArrayClaimsData ---", 2)

            Else


                ' Here the start marker comes before the insured HL. The level 3 end marker is
                ' written before the claim data, and a second level 2 end marker follows it.
                EW.WriteSec("--- Cycle3 Start ArrayClaimsData - Not Consolidating Claims ---", 3)
                If Not oInsuredSys_HL Is Nothing Then
                    nHLSectionCount = nHLSectionCount + 1
                    oInsuredSys_HL.cID = nHLSectionCount.ToString
                    oInsuredSys_HL.Write(EW)
                End If
                oInsuredInfo_SBR.Write(EW)
                oInsuredName_NM1.Write(EW)
                oInsuredAddress_N3.Write(EW)
                oInsuredCity_N4.Write(EW)
                oInsuredDemographics_DMG.Write(EW)
                oPayer_NM1.Write(EW)
                oInsured2Address_N3.Write(EW)
                oInsured2Address2_N4.Write(EW)
                #Disable Warning IDE0012
                If Not oClaimOffice_REF Is Nothing Then oClaimOffice_REF.Write(EW)
                #Enable Warning IDE0012

                If Not InsuredSys Is Nothing Then
                    nHLSectionCount = nHLSectionCount + 1
                    InsuredSys.cID = nHLSectionCount.ToString
                    InsuredSys.Write(EW)
                End If

                #Disable Warning IDE0012
                If Not InsuredPatient Is Nothing Then InsuredPatient.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredPatientName Is Nothing Then InsuredPatientName.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredAddress Is Nothing Then InsuredAddress.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredCity_N4 Is Nothing Then InsuredCity_N4.Write(EW)
                #Enable Warning IDE0012
                #Disable Warning IDE0012
                If Not InsuredBirthdaySex Is Nothing Then InsuredBirthdaySex.Write(EW)
                #Enable Warning IDE0012
                EW.WriteSec("--- Cycle3 End ArrayClaimsData - Not Consolidating Claims ---", 3)

                ' ClaimData writes after all insured and patient sections, so its own HLs, if any,
                ' number after theirs through the shared counter.
                oClaimData.Write(EW)
                EW.WriteSec("--- Cycle3 End ArrayClaimsData ---", 2)
            End If
        End Sub

    End Class



    Partial Public Class ClaimData
        ''' <summary>
        ''' Stores the parent file object and the display name. All section fields stay Nothing
        ''' until they are loaded.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub


        ''' <summary>
        ''' The parent ElectronicFileData received by the constructor.
        ''' </summary>
        Public MyParent As ElectronicFileData

        ''' <summary>
        ''' Claim-level CLM section. The fields below hold the dated, reference, provider, facility,
        ''' other-payer and service sections tied to this claim.
        ''' </summary>
        Public Claim_CLM As Section_CLM

        Public oDateHospFrom_DTP As Section_DTP
        Public oDateHospTo_DTP As Section_DTP
        Public oDateAccident_DTP As Section_DTP
        Public oDateLastSeen_DTP As Section_DTP
        Public oDateCurIllness_DTP As Section_DTP
        Public oDateFirstDate_DTP As Section_DTP
        Public oDateAcuteMan_DTP As Section_DTP
        Public oDatePrimaryPaid_DTP As Section_DTP
        Public oPrimaryPaid_CAS As Section_CAS
        Public oPaid_AMT As Section_AMT
        Public oPriorAut_REF As Section_REF
        Public oOriginalRefNumber_REF As Section_REF

        Public oAcuteCond_DTP As Section_ACUTE_COND

        Public oSpinalManipulationService_CR2 As Section_CR2

        Public CliaId As Section

        Public PatDefBox19 As Section


        Public Diagnoses_HI As Section_HI
        Public oMedicalRecord_REF As Section_REF
        Public oRefProvData_NM1 As Section_NM1
        Public oSVProvData_NM1 As Section_NM1
        Public oRefSVProvUpin_REFNPI As Section_REFNPI
        Public RefData As EB_Clearinghouse.Section
        Public oRefferingSecondaryIdentification_REFXX As Section_REF
        Public oNDCData_LIN As Section_LIN
        Public oNDCData_CTP As Section_CTP
        '" For Rend prov 

        Public oRendProvData As Section
        Public SuperViser2 As Section
        Public Insur24J As Section
        Public oRenderingSecondaryIdentification_REF As Section_REF


        Public oFacilityData_NM1 As Section_NM1
        Public oFacilityAddress_N3 As Section_N3
        Public oFacilityAddress2_N4 As Section_N4
        Public oFacilityData_REF As Section_REF
        Public oFacNPI_REFNPI As Section_REFNPI
        Public oFacSecData_REF As Section_REF

        ''' <summary>
        ''' Secondary-payer fields. Their names say Medigap, but the declared types decide what is
        ''' written: SBR and DMG here, and OI for the field declared below.
        ''' </summary>
        Public oSecondaryMedigap_SBR As Section_SBR
        Public oSecondaryBirthDate_DMG As Section_DMG
        Public oClaimAdjustment_CAS As Section_CAS
        Public oClaimApprovedAmount_AMT As Section_AMT
        Public oClaimAllowedAmount_AMT As Section_AMT
        Public oPrimaryPaid_AMT As Section_AMT
        Public oPatientPaid_AMT As Section_AMT

        ''' <summary>
        ''' Declared as Section_OI even though its name ends in SBR.
        ''' </summary>
        Public oSecondaryMedigap2_SBR As Section_OI
        Public oSecondaryMedigapInsured As Section_NM1
        Public oSecondaryMedigapInsurance As Section_NM1
        Public oSecInsAddress_N3 As Section_N3
        Public oSecInsCity_N4 As Section_N4

        ''' <summary>
        ''' One ServiceData entry per service line, held as an array.
        ''' </summary>
        Public aServiceData() As ServiceData

        Public oSuperviserSecondaryIdentification_REFXX As Section_REF

        Public oAnesthesia_NTE As Section

        ''' <summary>
        ''' Defaults to empty, and the constructor replaces it with the name it is given.
        ''' </summary>
        Public NameObj As String = ""

        Public oTaxonomy_PRV As Section_PRV
        Public oProvCodeId As Section_REF

        Public oAmbulanceCertification_CR1 As Section_CR1
        Public oChiropracticCertification_CR2 As Section_CR2

        ''' <summary>
        ''' Conditions indicator segment, held as a Section_CRC.
        ''' </summary>
        Public oConditionsIndicator_CRC As Section_CRC
    End Class


End Class
