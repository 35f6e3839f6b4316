' Builds the subscriber part of a claim export as X12-style segment objects, then hands off to
' ClaimData for the claim detail. InsuredData.Load reads the patient, claim, coverage and insurer
' rows through Main.DM and fills subscriber (HL 22), SBR, NM1, N3, N4 and DMG sections, plus the
' payer's NM1, N3 and N4 sections and an optional claim-office REF. When the insured is not the
' patient, Load also fills a patient level (HL 23) with PAT, NM1, N3, N4 and DMG sections. Write
' must run after Load. It emits the sections in segment order and numbers each HL from the shared
' EB_Clearinghouse2.nHLSectionCount counter, so HL IDs follow output order.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Web.Services.Protocols
Imports System.ServiceModel

Partial Public Class EB_Clearinghouse2

    Partial Class InsuredData

        ''' <summary>
        ''' Gathers every row the subscriber sections need and fills them. It then creates and loads
        ''' oClaimData with the same rows, so the claim level reuses them without fetching them
        ''' again. typeIndex picks which of the claim's coverages is being billed.
        ''' </summary>
        Public Sub Load(ByVal IdPatient As Integer, _
                               ByVal IdClaim As Integer, _
                               ByVal typeIndex As Integer, _
                               ByVal sParentHLID As String, _
                               ByVal nIdInsur As Integer)

            Dim dr2 As DataRow = Nothing
            Dim drDX As DataRow = Nothing

            Dim dr1to1 As DataRow

            Dim nIdInsurPrimary As Integer
            Dim nIdInsurSecondary As Integer

            Dim isOnlyOnePatient As Boolean = False
            Dim nIdPhys As Integer

            ' Two patient rows are used: dr1to1 supplies the name fields, and dr2 supplies the
            ' address, DOB, sex, state and the physician id.
            dr1to1 = Main.DM.Patient.GetRowById1(IdPatient)
            dr2 = Main.DM.Patient.GetRowById2(IdPatient)
            nIdPhys = CInt(dr2.Item("IDPHYSPROV"))

            drDX = Main.DM.Phys.GetRowById(nIdPhys)

            Dim drClaim As DataRow = Main.DM.Claims.GetRowById(IdClaim)

            ' The claim links up to four coverages. Each lookup may return Nothing, which the
            ' later null checks on drInsurPri and drInsurSec expect.
            Dim drInsurPri As DataRow = Main.DM.GetClaimInsRowById(CInt(drClaim.Item("IDINSURPRI")))
            Dim drInsurSec As DataRow = Main.DM.GetClaimInsRowById(CInt(drClaim.Item("IDINSURSEC")))
            Dim drInsurTer As DataRow = Main.DM.GetClaimInsRowById(CInt(drClaim.Item("IDINSURTER")))
            Dim drInsurDet As DataRow = Main.DM.GetClaimInsRowById(CInt(drClaim.Item("IDINSURDET")))

            Dim drInsurCurr As DataRow = Nothing
            Dim drInsurDB As DataRow
            ' Any typeIndex other than PRIMARY, SECONDARY or TERTIARY falls through to the
            ' IDINSURDET coverage.
            Select Case typeIndex
                Case Main.PRIMARY
                    drInsurCurr = drInsurPri
                Case Main.SECONDARY
                    drInsurCurr = drInsurSec
                Case Main.TERTIARY
                    drInsurCurr = drInsurTer
                Case Else
                    drInsurCurr = drInsurDet
            End Select
            ' drInsurDB is the insurer master row behind the chosen coverage. It supplies the
            ' payer name, address, filing type and the PRNTTAXID, ISONLY1PT and ISNOTSBR flags.
            drInsurDB = Main.DM.Insur.GetRowById2(CInt(drInsurCurr.Item("IDINSUR")))

            ' isPrintTaxID changes only when the insurer row exists and PRNTTAXID is not DBNull.
            ' Otherwise it keeps whatever value it already held.
            If drInsurDB IsNot Nothing Then
                If Not TypeOf drInsurDB.Item("PRNTTAXID") Is DBNull Then
                    isPrintTaxID = CBool(drInsurDB.Item("PRNTTAXID"))
                End If
            End If

            isOnlyOnePatient = CBool(drInsurDB.Item("ISONLY1PT"))

            ' A missing coverage is passed on to ClaimData as insurer id 0.
            If drInsurPri Is Nothing Then
                nIdInsurPrimary = 0
            Else
                nIdInsurPrimary = CInt(drInsurPri.Item("IDINSUR"))
            End If

            If drInsurSec Is Nothing Then
                nIdInsurSecondary = 0
            Else
                nIdInsurSecondary = CInt(drInsurSec.Item("IDINSUR"))
            End If

            ' Rows(0) needs at least one SYSINFO row. An empty table raises an exception here.
            Dim dr3 As DataRow = Main.DM.GetData("select * from SYSINFO").Table.Rows(0)

            ' Level code 22 marks the subscriber level. It gets its cID only in Write, where the
            ' shared counter is advanced.
            oInsuredSys_HL = New Section_HL(Me.MyParent, "oInsuredSys_HL")
            oInsuredSys_HL.cLevelCode = "22"
            oInsuredSys_HL.cParentID = nParentHLID.ToString
            ' The subscriber HL is flagged as having a child exactly when the insured differs from
            ' the patient. That matches the HL 23 patient level that Load adds further down in
            ' that case.
            If CBool(drInsurCurr.Item("ASSAME")) Then
                oInsuredSys_HL.lIsChild = False
            Else
                oInsuredSys_HL.lIsChild = True
            End If


            ' Write subscriber information Secondary/Tertiary
            oInsuredInfo_SBR = New Section_SBR(MyParent, "oInsuredInfo_SBR")
            ' Only SECONDARY gets the secondary payer code. Every other typeIndex, tertiary
            ' included, takes the else branch with the primary responsibility code and Unknown
            ' insurance type.
            If typeIndex = Main.SECONDARY Then
                oInsuredInfo_SBR.nPayerResponsibility = EB_Clearinghouse2.PayerResponsibility.Secondary_SBR_S
                oInsuredInfo_SBR.nInsuranceTypeCode = EB_Clearinghouse2.InsuranceTypeCode.Secondary

                If drInsurSec IsNot Nothing Then
                    ' When the secondary coverage is not the patient's own, the relationship comes
                    ' from the PATINS name. The ISNOTSBR flag on the insurer skips that lookup and
                    ' sends BLANK instead.
                    If CBool(drInsurSec.Item("ASSAME")) Then ' Secondary Insuranse
                        oInsuredInfo_SBR.IsNotSameAsPatient = False
                        oInsuredInfo_SBR.nRelationship = EB_Clearinghouse2.RelationshipType.SameAsPatient
                    Else
                        Dim idPatiense As Integer = 0
                        Dim sPatience As String = ""
                        oInsuredInfo_SBR.IsNotSameAsPatient = True
                        If Not CBool(drInsurDB.Item("ISNOTSBR")) Then
                            idPatiense = CInt(drInsurSec.Item("IDPATINS"))
                            Try
                                ' Any failure here yields "UNDEFINED", for example when no PATINS
                                ' row has that id or NAME is null. That value falls to the Self
                                ' case below.
                                sPatience = Main.DM.GetDataRow("SELECT NAME FROM PATINS WHERE ID = " & idPatiense)("NAME").ToString
                            Catch ex As Exception
                                sPatience = "UNDEFINED"
                            End Try
                            ' Matching ignores case and surrounding spaces, so " spouse" maps to
                            ' Spouse. Any name other than child, spouse or other maps to Self.
                            Select Case sPatience.ToUpper.Trim
                                Case "CHILD"
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Child
                                Case "SPOUSE"
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Spouse
                                Case "OTHER"
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Other
                                Case Else
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Self
                            End Select
                        Else
                            oInsuredInfo_SBR.nRelationship = RelationshipType.BLANK
                        End If
                    End If
                End If
            Else ' No secondary
                oInsuredInfo_SBR.nPayerResponsibility = EB_Clearinghouse2.PayerResponsibility.Primary_SBR_P
                oInsuredInfo_SBR.nInsuranceTypeCode = EB_Clearinghouse2.InsuranceTypeCode.Unknown


                ' Only this branch fills sName, taking it from the coverage's EMPLOYER field.
                If drInsurCurr IsNot Nothing Then
                    oInsuredInfo_SBR.sName = drInsurCurr.Item("EMPLOYER").ToString.Trim
                    If CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary
                        oInsuredInfo_SBR.IsNotSameAsPatient = False
                        oInsuredInfo_SBR.nRelationship = EB_Clearinghouse2.RelationshipType.SameAsPatient
                    Else
                        Dim idPatiense As Integer = 0
                        Dim sPatience As String = ""
                        oInsuredInfo_SBR.IsNotSameAsPatient = True
                        If Not CBool(drInsurDB.Item("ISNOTSBR")) Then
                            idPatiense = CInt(drInsurCurr.Item("IDPATINS"))
                            Try
                                sPatience = Main.DM.GetDataRow("SELECT NAME FROM PATINS WHERE ID = " & idPatiense)("NAME").ToString
                            Catch ex As Exception
                                sPatience = "UNDEFINED"
                            End Try
                            Select Case sPatience.ToUpper.Trim
                                Case "CHILD"
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Child
                                Case "SPOUSE"
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Spouse
                                Case "OTHER"
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Other
                                Case Else
                                    oInsuredInfo_SBR.nRelationship = RelationshipType.Self
                            End Select
                        Else
                            oInsuredInfo_SBR.nRelationship = RelationshipType.BLANK
                        End If
                    End If
                End If
            End If
            ' With no insurer row the filing indicator is NONE. Otherwise PB33 selects it.
            If drInsurDB Is Nothing Then
                oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.NONE
            Else
                Select Case CInt(drInsurDB.Item("PB33"))
                    ' Some insurer types share one code: Blue Cross and Blue Shield both give BL,
                    ' and Commercial and Commercial G5 both give CI.
                    Case Main.DM.InsTypePB33.IdBlueCross
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.BlueCrossShield_BL
                    Case Main.DM.InsTypePB33.IdBlueShield
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.BlueCrossShield_BL
                    Case Main.DM.InsTypePB33.IdMedicare
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.MB
                    Case Main.DM.InsTypePB33.IdCHAMPUS
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.CHAMPUS_CH
                    Case Main.DM.InsTypePB33.IdCommercial
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.Commercial_CI
                    Case Main.DM.InsTypePB33.IdCommercialG5
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.Commercial_CI
                    Case Main.DM.InsTypePB33.IdMedicaid
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.Medicaid_MC
                    Case Main.DM.InsTypePB33.IdBCBSFEP_OF
                        oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.BCBSFEP_OF
                    Case Else
                        ' An unlisted positive PB33 id takes its code text from InsIdTypes and is
                        ' flagged Custom. Zero or a negative id gives ZZ. For example, PB33 = 0
                        ' gives Other_ZZ.
                        If CInt(drInsurDB.Item("PB33")) > 0 Then
                            oInsuredInfo_SBR.ClaimFilingIndicatorCustom = Main.DM.InsIdTypes.GetInsIdType(CInt(drInsurDB.Item("PB33"))).Code
                            oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.Custom
                        Else
                            oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.Other_ZZ
                        End If
                End Select

                ' This check runs after the Select, so a workers' comp insurer type overrides
                ' whatever PB33 chose. For example, PB33 = IdMedicare with a workers' comp
                ' IDINSTYPE still ends as WC.
                If CInt(drInsurDB.Item("IDINSTYPE")) = Main.DM.InsTypePB33.IdWorkersComp Then ' WorkersComp
                    oInsuredInfo_SBR.nClaimFilingIndicator = EB_Clearinghouse2.ClaimFilingIndicator.WorkersComp_WC
                End If

                oInsuredInfo_SBR.InsurGroup = CStr(drInsurCurr.Item("GROUPNO")).Trim
            End If


            ' Write subscriber name
            oInsuredName_NM1 = New Section_NM1(MyParent, "oInsuredName_NM1")
            ' When ASSAME is set, the insured's name is the patient's full name. Otherwise it is
            ' the policy holder's last and first name from the coverage row, with no middle name.
            ' Both branches use the same code qualifier.
            If CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary
                oInsuredName_NM1.nType = EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(dr1to1.Item("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(dr1to1.Item("FIRSTNAME")).Trim
                oInsuredName_NM1.cMiddleName = CStr(dr1to1.Item("MIDDLENAME")).Trim

                oInsuredName_NM1.nCodeID = EB_Clearinghouse2.CodeID.InsuredSSN_MI
            Else
                oInsuredName_NM1.nType = EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(drInsurCurr.Item("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(drInsurCurr.Item("FIRSTNAM")).Trim
                oInsuredName_NM1.cMiddleName = ""

                oInsuredName_NM1.nCodeID = EB_Clearinghouse2.CodeID.InsuredSSN_MI
            End If
            ' The member id always comes from the coverage row's IDNO, whoever the insured is.
            oInsuredName_NM1.cID = CStr(drInsurCurr.Item("IDNO")).Trim

            ' Insured address
            oInsuredAddress_N3 = New EB_Clearinghouse2.Section_N3(MyParent, "oInsuredAddress_N3")
            ' ASSAME reuses the patient's two address lines. A separate insured has only the
            ' single ADDRESS field of the coverage row.
            If CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary
                oInsuredAddress_N3.cAddress1 = CStr(dr2.Item("ADDRESS1")).Trim
                oInsuredAddress_N3.cAddress2 = CStr(dr2.Item("ADDRESS2")).Trim
            Else
                oInsuredAddress_N3.cAddress1 = CStr(drInsurCurr.Item("ADDRESS")).Trim
                oInsuredAddress_N3.cAddress2 = ""
            End If


            ' Insured city, state, country
            oInsuredCity_N4 = New EB_Clearinghouse2.Section_N4(MyParent, "oInsuredCity_N4")
            ' The insured branch does not set cZipExt, because only the patient row is read for
            ' ZIPEXT.
            If CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary
                oInsuredCity_N4.cCity = CStr(dr2.Item("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(dr2.Item("ZIPCODE")).Trim
                oInsuredCity_N4.cZipExt = CStr(dr2.Item("ZIPEXT")).Trim
                oInsuredCity_N4.cState = Main.DM.States.GetCodeById(CInt(dr2.Item("IDSTATE")))

            Else
                oInsuredCity_N4.cCity = CStr(drInsurCurr.Item("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(drInsurCurr.Item("ZIPCODE")).Trim
                oInsuredCity_N4.cState = Main.DM.States.GetCodeById(CInt(drInsurCurr.Item("IDSTATE")))
            End If
            Dim sexDMG As String = ""

            oInsuredDemographics_DMG = New EB_Clearinghouse2.Section_DMG(MyParent, "oInsuredDemographics_DMG")
            If CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary
                oInsuredDemographics_DMG.dBirthday = CDate(dr2.Item("DOB"))
                sexDMG = CStr(dr2.Item("SEX")).Trim
            Else
                oInsuredDemographics_DMG.dBirthday = CDate(drInsurCurr.Item("DOB"))
                sexDMG = CStr(drInsurCurr.Item("SEX")).Trim
            End If
            ' Only an exact "M" or "F" after trimming passes through. Blank or any other value is
            ' sent as "U".
            If sexDMG = "M" Then
                oInsuredDemographics_DMG.cSex = "M"
            ElseIf sexDMG = "F" Then
                oInsuredDemographics_DMG.cSex = "F"
            Else
                oInsuredDemographics_DMG.cSex = "U"
            End If

            ' PAYER DATA
            oPayer_NM1 = New EB_Clearinghouse2.Section_NM1(MyParent, "oPayer_NM1")
            ' The payer is named from the insurer master row, and IDENTIF is its identification
            ' code. cID is cleared so the payer NM1 carries only that code.
            oPayer_NM1.nType = EntityIdentifierCode.Payer_PR2
            oPayer_NM1.Name33 = CStr(drInsurDB.Item("NAME")).Trim
            oPayer_NM1.nCodeID = EB_Clearinghouse2.CodeID.PayerID
            oPayer_NM1.cIdentificationCode = CStr(drInsurDB.Item("IDENTIF")).Trim
            oPayer_NM1.cID = ""
            ' Payer address and city
            oInsured2Address_N3 = New EB_Clearinghouse2.Section_N3(MyParent, "oInsured2Address_N3")
            ' Payer address fields come from the insurer row. That row uses ZIP, where patient
            ' rows use ZIPCODE.
            oInsured2Address_N3.cAddress1 = CStr(drInsurDB.Item("ADDRESS")).Trim
            oInsured2Address_N3.cAddress2 = CStr(drInsurDB.Item("ADDRESS2")).Trim

            oInsured2Address2_N4 = New EB_Clearinghouse2.Section_N4(MyParent, "oInsured2Address2_N4")
            oInsured2Address2_N4.cCity = CStr(drInsurDB.Item("CITY")).Trim
            oInsured2Address2_N4.cState = Main.DM.States.GetCodeById(CInt(drInsurDB.Item("IDSTATE")))
            oInsured2Address2_N4.cZipCode = CStr(drInsurDB.Item("ZIP")).Trim
            oInsured2Address2_N4.cZipExt = CStr(drInsurDB.Item("ZIPEXT")).Trim

            ' CLAIM OFFICE
            If CStr(drInsurDB.Item("CLMOFFICE")).Trim <> "" Then
                ' The claim-office REF is built only when CLMOFFICE is not blank. Load otherwise
                ' leaves this field untouched, and Write skips it while it is Nothing.
                oClaimOffice_REF = New EB_Clearinghouse2.Section_REF(MyParent, "oClaimOffice_REF")
                oClaimOffice_REF.nType = EB_Clearinghouse2.REF_Type.XX
                oClaimOffice_REF.cCode = "FY"
                oClaimOffice_REF.Group = CStr(drInsurDB.Item("CLMOFFICE")).Trim
            End If

            ' CLAIM
            If drInsurSec IsNot Nothing Then
                ' drInsurSec is reused to hold the insurer master row of the other coverage. A
                ' non-primary claim points it at the primary insurer and a primary claim at the
                ' secondary one, and ClaimData receives that row. It stays Nothing when the claim
                ' has no secondary.
                If typeIndex <> Main.PRIMARY Then
                    drInsurSec = Main.DM.Insur.GetRowById2(CInt(drInsurPri.Item("IDINSUR")))
                Else
                    drInsurSec = Main.DM.Insur.GetRowById2(CInt(drInsurSec.Item("IDINSUR")))
                End If
            End If

            If Not CBool(drInsurCurr.Item("ASSAME")) Then

                ' Level code 23 marks the patient level under the subscriber. The cID set here is
                ' overwritten in Write with the next counter value.
                InsuredSys = New EB_Clearinghouse2.Section_HL(MyParent, "InsuredSys")

                InsuredSys.cLevelCode = "23"

                InsuredSys.lIsChild = False
                InsuredSys.cID = EB_Clearinghouse2.nHLSectionCount.ToString
                InsuredSys.cParentID = EB_Clearinghouse2.nParentHLID.ToString
            End If

            If Not CBool(drInsurCurr.Item("ASSAME")) Then
                ' PAT is assembled as raw text. A "CHILD" name gives "PAT*19~", "SPOUSE" gives
                ' "PAT*01~", and any other name gives "PAT*G8~". The name is fetched through
                ' PatIns.GetNameById rather than the query used for SBR.
                InsuredPatient = New EB_Clearinghouse2.Section(MyParent, "InsuredPatient")
                InsuredPatient.Value.Add("PAT*")
                Select Case Main.DM.PatIns.GetNameById(CInt(drInsurCurr.Item("IDPATINS"))).ToUpper.Trim
                    Case "CHILD"
                        InsuredPatient.Value.Add("19~")
                    Case "SPOUSE"
                        InsuredPatient.Value.Add("01~")
                    Case Else
                        InsuredPatient.Value.Add("G8~")
                End Select
            End If

            ' NAME of patient
            If Not CBool(drInsurCurr.Item("ASSAME")) Then
                ' This block runs only when the insured is someone else. The patient is named from
                ' dr1to1, but the id sent is still the coverage's IDNO.
                InsuredPatientName = New EB_Clearinghouse2.Section_NM1(MyParent, "InsuredPatientName")
                InsuredPatientName.nType = EntityIdentifierCode.Patient  'QC - Patient
                InsuredPatientName.cLastName = CStr(dr1to1.Item("LASTNAME")).Trim
                InsuredPatientName.cFirstName = CStr(dr1to1.Item("FIRSTNAME")).Trim
                InsuredPatientName.cMiddleName = CStr(dr1to1.Item("MIDDLENAME")).Trim

                InsuredPatientName.nCodeID = EB_Clearinghouse2.CodeID.InsuredSSN_MI

                InsuredPatientName.cID = CStr(drInsurCurr.Item("IDNO")).Trim
            End If

            ' Write patient address
            If Not CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary
                ' Patient address and city come from dr2 so the patient level describes the
                ' patient, not the policy holder.
                InsuredAddress = New EB_Clearinghouse2.Section_N3(MyParent, "InsuredAddress")
                InsuredAddress.cAddress1 = CStr(dr2.Item("ADDRESS1")).Trim
                InsuredAddress.cAddress2 = CStr(dr2.Item("ADDRESS2")).Trim
            End If

            ' Patient city, state
            If Not CBool(drInsurCurr.Item("ASSAME")) Then
                InsuredCity = New EB_Clearinghouse2.Section_N4(MyParent, "InsuredCity")
                InsuredCity.cCity = CStr(dr2.Item("CITY")).Trim
                InsuredCity.cZipCode = CStr(dr2.Item("ZIPCODE")).Trim
                InsuredCity.cZipExt = CStr(dr2.Item("ZIPEXT")).Trim
                InsuredCity.cState = Main.DM.States.GetCodeById(CInt(dr2.Item("IDSTATE")))

            End If

            ' Write patient birthday, sex
            If Not CBool(drInsurCurr.Item("ASSAME")) Then ' 3 - Assame as Patient Primary

                ' The DMG text is built by hand. A DOB of 1/1/1900 is sent as "00000000", and any
                ' other date is sent as yyyyMMdd. For example, a female patient born 3/5/1980
                ' gives "DMG*D8*19800305*F~".
                InsuredBirthdaySex = New EB_Clearinghouse2.Section(MyParent, "InsuredBirthdaySex")
                InsuredBirthdaySex.Value.Add("DMG*D8*")
                If CDate(dr2.Item("DOB")) = #1/1/1900# Then
                    InsuredBirthdaySex.Value.Add("00000000*")
                Else
                    InsuredBirthdaySex.Value.Add(CDate(dr2.Item("DOB")).ToString("yyyyMMdd") & "*")
                End If
                sexDMG = CStr(dr2.Item("SEX")).Trim
                If sexDMG = "M" Then
                    InsuredBirthdaySex.Value.Add("M~")
                ElseIf sexDMG = "F" Then
                    InsuredBirthdaySex.Value.Add("F~")
                Else
                    InsuredBirthdaySex.Value.Add("U~")
                End If
            End If
            ' The object name embeds the claim id, for example "ClaimData ( IdClaim : 57 )".
            oClaimData = New EB_Clearinghouse2.ClaimData(Me.MyParent, "ClaimData ( IdClaim : " & CType(IdClaim, String) & " )")
            ' The remapped drInsurSec, the insurer ids (0 when a coverage is absent) and
            ' isOnlyOnePatient are forwarded here. ClaimData then builds claim-level segments
            ' without reloading these rows.
            oClaimData.Load(IdClaim, dr1to1, dr2, typeIndex, drInsurDB, drInsurSec, nIdInsurPrimary, nIdInsurSecondary, isOnlyOnePatient)

        End Sub

        ''' <summary>
        ''' Write emits segments in the order they must appear in the file. It requires a prior
        ''' Load, because the SBR, NM1, N3, N4, DMG and payer sections are written without null
        ''' checks.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If oInsuredSys_HL IsNot Nothing Then
                ' HL IDs are assigned at write time from the shared counter. For example, if the
                ' counter is 3, the subscriber HL gets 4 and a following patient HL gets 5.
                EB_Clearinghouse2.nHLSectionCount += 1
                oInsuredSys_HL.cID = EB_Clearinghouse2.nHLSectionCount.ToString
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
            If oClaimOffice_REF IsNot Nothing Then oClaimOffice_REF.Write(EW)

            ' The patient level exists only when the insured is not the patient. Its cID takes the
            ' next counter value so it directly follows the subscriber HL number.
            If InsuredSys IsNot Nothing Then
                EB_Clearinghouse2.nHLSectionCount += 1
                InsuredSys.cID = EB_Clearinghouse2.nHLSectionCount.ToString
                InsuredSys.Write(EW)
            End If
            If InsuredPatient IsNot Nothing Then InsuredPatient.Write(EW)
            If InsuredPatientName IsNot Nothing Then InsuredPatientName.Write(EW)
            If InsuredAddress IsNot Nothing Then InsuredAddress.Write(EW)
            If InsuredCity IsNot Nothing Then InsuredCity.Write(EW)
            If InsuredBirthdaySex IsNot Nothing Then InsuredBirthdaySex.Write(EW)

            ' Claim detail is written last, after any patient-level segments.
            oClaimData.Write(EW)
        End Sub

    End Class

    Partial Class ClaimData
        ''' <summary>
        ''' The file-level object passed to the constructor. Each section created for this claim is
        ''' expected to be constructed with it.
        ''' </summary>
        Public MyParent As EB_Clearinghouse2.ElectronicFileData
        Public Claim_CLM As EB_Clearinghouse2.Section_CLM

        Public oDateHospFrom_DTP As EB_Clearinghouse2.Section_DTP 'DateHospFrom_DTP
        Public oDateHospTo_DTP As EB_Clearinghouse2.Section_DTP  'DateHospTo_DTP
        Public oDateAccident_DTP As EB_Clearinghouse2.Section_DTP  'DateAccident_DTP
        Public oDateLastSeen_DTP As EB_Clearinghouse2.Section_DTP ' DateLastSeen_DTP
        Public oDateCurIllness_DTP As EB_Clearinghouse2.Section_DTP ' DateCurIllness_DTP
        Public oDateFirstDate_DTP As EB_Clearinghouse2.Section_DTP
        Public oDateAcuteMan_DTP As EB_Clearinghouse2.Section_DTP 'DateAcuteMan_DTP

        Public oDatePrimaryPaid_DTP As EB_Clearinghouse2.Section_DTP 'DatePrimaryPaid_DTP

        Public oPrimaryPaid_CAS As EB_Clearinghouse2.Section_CAS 'PrimaryPaid_CAS
        Public oPaid_AMT As EB_Clearinghouse2.Section_AMT 'Paid_AMT

        Public oPriorAut_REF As EB_Clearinghouse2.Section_REF 'PriorAut_REF


        ''' <summary>
        ''' Holds the acute-condition date section, which has its own section type rather than the
        ''' plain DTP used by the other dates.
        ''' </summary>
        Public oAcuteCond_DTP As EB_Clearinghouse2.Section_ACUTE_COND

        ' Add CliaId
        Public CliaId As EB_Clearinghouse2.Section

        ' Patien definition in the Box 19
        Public PatDefBox19 As EB_Clearinghouse2.Section

        ''' <summary>
        ''' The diagnosis HI section. The existing comment shows the text shape it produces.
        ''' </summary>
        Public Diagnoses_HI As EB_Clearinghouse2.Section_HI ' "HI*ABK:4011*ABF:V660~"

        Public oMedicalRecord_REF As EB_Clearinghouse2.Section_REF

        Public oRefProvData_NM1 As EB_Clearinghouse2.Section_NM1
        Public oSVProvData_NM1 As EB_Clearinghouse2.Section_NM1
        ''' <summary>
        ''' NPI reference section shared by the referring and supervising provider NM1 sections
        ''' above.
        ''' </summary>
        Public oRefSVProvUpin_REFNPI As EB_Clearinghouse2.Section_REFNPI
        Public RefData As EB_Clearinghouse2.Section

        Public oRefferingSecondaryIdentification_REFXX As EB_Clearinghouse2.Section_REF

        ' Write the Drug info
        Public oNDCData_LIN As EB_Clearinghouse2.Section_LIN
        ''' <summary>
        ''' Drug data is carried as a LIN and CTP pair. The NDC fields are filled only for claims
        ''' that report a drug.
        ''' </summary>
        Public oNDCData_CTP As EB_Clearinghouse2.Section_CTP

        Public oRendProvData As EB_Clearinghouse2.Section
        Public SuperViser2 As EB_Clearinghouse2.Section
        ''' <summary>
        ''' Plain text sections such as this one are written as whatever strings are added to their
        ''' Value list.
        ''' </summary>
        Public Insur24J As EB_Clearinghouse2.Section 'Insur FY QC~            
        Public oRenderingSecondaryIdentification_REF As EB_Clearinghouse2.Section_REF

        Public oFacilityData_NM1 As EB_Clearinghouse2.Section_NM1
        Public oFacilityAddress_N3 As EB_Clearinghouse2.Section_N3
        Public oFacilityAddress2_N4 As EB_Clearinghouse2.Section_N4
        Public oFacilityData_REF As EB_Clearinghouse2.Section_REF
        Public oFacNPI_REFNPI As EB_Clearinghouse2.Section_REFNPI 'oFacNPI_REFNPI
        Public oFacSecData_REF As EB_Clearinghouse2.Section_REF
        ' Secondary Medigap
        Public oSecondaryMedigap_SBR As EB_Clearinghouse2.Section_SBR
        Public oClaimAdjustment_CAS As EB_Clearinghouse2.Section_CAS
        Public oClaimBalance_CAS As EB_Clearinghouse2.Section_CAS
        Public oPrimaryPaid_AMT As EB_Clearinghouse2.Section_AMT
        Public oPatientPaid_AMT As EB_Clearinghouse2.Section_AMT
        Public oSecondaryInsuredDemographics_DMG As EB_Clearinghouse2.Section_DMG
        Public oSecondaryMedigap2_SBR As EB_Clearinghouse2.Section_OI
        Public oSecondaryMedigapInsured As EB_Clearinghouse2.Section_NM1
        Public oSecondaryMedigapInsurance As EB_Clearinghouse2.Section_NM1
        Public oSecInsAddress_N3 As EB_Clearinghouse2.Section_N3
        Public oSecInsCity_N4 As EB_Clearinghouse2.Section_N4

        ''' <summary>
        ''' Service lines for the claim, one ServiceData entry per element.
        ''' </summary>
        Public aServiceData() As EB_Clearinghouse2.ServiceData

        Public oSuperviserSecondaryIdentification_REFXX As EB_Clearinghouse2.Section_REF

        Public BillingNotes As EB_Clearinghouse2.Section

        ''' <summary>
        ''' Label passed in by the creator. InsuredData.Load sets it to include the claim id.
        ''' </summary>
        Public NameObj As String = ""

        Public oTaxonomy_PRV As EB_Clearinghouse2.Section_PRV
        Public oProvCodeId As EB_Clearinghouse2.Section_REF

        Public oAmbulanceCertification_CR1 As EB_Clearinghouse2.Section_CR1
        Public oChiropracticCertification_CR2 As EB_Clearinghouse2.Section_CR2
        Public oConditionsIndicator_CRC As EB_Clearinghouse2.Section_CRC

        ''' <summary>
        ''' Only stores the parent and label. Every section field stays Nothing until ClaimData.Load
        ''' fills it.
        ''' </summary>
        Public Sub New(ByVal lMyParent As EB_Clearinghouse2.ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

End Class
