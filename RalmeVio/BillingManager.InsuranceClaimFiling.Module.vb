' Builds and writes the insured part of a UB04 claim for one patient, one claim and one payer
' level. InsuredData.Load reads the patient, physician, claim and claim-insurance rows through
' Main.DM. It picks the claim insurance row that matches typeIndex, resolves the payer row from
' it, and fills section objects for the hierarchy, insured info, name, address, demographics,
' payer, claim office and, when the insured is not the patient, a nested patient block. Load must
' run before Write, which emits those sections in a fixed order, numbers the hierarchy sections
' from the shared UB04.nHLSectionCount counter and then writes the ClaimData created at the end of
' Load. ClaimData declares claim-level section fields and a constructor that records its parent.
Option Strict Off
Option Explicit On

Imports System
Imports System.Text.RegularExpressions

Partial Public Class UB04
    Partial Public Class InsuredData
        ''' <summary>
        ''' Loads the data rows, then fills this object's section fields; nothing is written here.
        ''' The ASSAME flag on the chosen insurance row decides two things: whether the insured's
        ''' name, address and demographics come from the patient rows or from the insurance row, and
        ''' whether the separate patient block is built. Sections such as oInsuredAddress_N3 or
        ''' oInsuredDemographics_DMG can stay Nothing, and Write checks those for Nothing before
        ''' writing.
        ''' </summary>
        Public Sub Load(ByVal IdPatient As Integer, ByVal IdClaim As Integer, ByVal typeIndex As Integer, ByVal sParentHLID As String)
            Dim isPatientClaimOnly As Boolean = False
            Dim rowPat1 As DataRow = Main.DM.Patient.GetRowById1(IdPatient)

            Dim rowPat2 As DataRow = Main.DM.Patient.GetRowById2(IdPatient)

            Dim intPhys As Integer = rowPat2.Item("IDPHYSPROV")

            Dim rowPhys As DataRow = Main.DM.Phys.GetRowById(intPhys)

            Dim rowClaim As DataRow = Main.DM.Claims.GetRowById(IdClaim)

            Dim rowInsur1 As DataRow = Main.DM.GetClaimInsRowById(rowClaim.Item("IDINSURPRI"))

            Dim rowInsur2 As DataRow = Main.DM.GetClaimInsRowById(rowClaim.Item("IDINSURSEC"))

            Dim rowInsur3 As DataRow = Main.DM.GetClaimInsRowById(rowClaim.Item("IDINSURTER"))

            Dim rowInsur4 As DataRow = Main.DM.GetClaimInsRowById(rowClaim.Item("IDINSURDET"))

            ' When the claim has no linked primary insurance, this falls back to the patient's
            ' active PRIMARY insurance record. Ordering by ID descending puts the highest ID
            ' first.
            If typeIndex = Main.PRIMARY Then
                If rowInsur1 Is Nothing Then
                    rowInsur1 = Main.DM.GetFirstRow("INSURDETAILS where IDPATIENT = " & IdPatient.ToString & " AND trim(upper(INSTYPE))='PRIMARY' AND ISACTIVE order by ID desc")
                End If
            End If

            Dim currRowInsInfo As DataRow = Nothing
            Dim currInsuredSex As String
            ' Any typeIndex other than PRIMARY, SECONDARY or TERTIARY selects the IDINSURDET row.
            Select Case typeIndex
                Case Main.PRIMARY
                    currRowInsInfo = rowInsur1
                Case Main.SECONDARY
                    currRowInsInfo = rowInsur2
                Case Main.TERTIARY
                    currRowInsInfo = rowInsur3
                Case Else
                    currRowInsInfo = rowInsur4
            End Select

            Dim Insur_rowInsurance As DataRow
            ' The payer row is looked up by the IDINSUR stored on the chosen claim insurance row.
            ' Most of the later payer fields come from it: the name, identifiers, address and
            ' suppression flags.
            Insur_rowInsurance = Main.DM.Insur.GetRowById2(currRowInsInfo.Item("IDINSUR"))
            If Insur_rowInsurance IsNot Nothing Then
                ' IsPrintTaxID is assigned only when PRNTTAXID holds a value; a DBNull leaves
                ' IsPrintTaxID at whatever it held before.
                If Not (TypeOf Insur_rowInsurance("PRNTTAXID") Is DBNull) Then
                    IsPrintTaxID = Insur_rowInsurance("PRNTTAXID")
                End If
            End If

            ' This flag is used only to pass it on to ClaimData.Load at the end of this method.
            isPatientClaimOnly = Insur_rowInsurance("ISONLY1PT")

            Dim rowSysInfo As DataRow = Main.DM.GetData("select * from SYSINFO").Table.Rows(0)

            ' The section's own ID is not set here. Write assigns it from the shared counter when
            ' the section is emitted, so IDs follow write order.
            oInsuredSys_HL = New Section_HL(MyParent, "oInsuredSys_HL")
            oInsuredSys_HL.cLevelCode = "22"
            oInsuredSys_HL.cParentID = nParentHLID.ToString
            ' lIsChild is False when the insured is the patient, because no nested patient level
            ' follows. When ASSAME is False, the level 23 block built further down follows this
            ' one.
            If currRowInsInfo.Item("ASSAME") Then
                oInsuredSys_HL.lIsChild = False
            Else
                oInsuredSys_HL.lIsChild = True
            End If

            oInsuredInfo_SBR = New Section_SBR(MyParent, "oInsuredInfo_SBR")
            ' Only SECONDARY gets the secondary responsibility code; PRIMARY, TERTIARY and any
            ' other typeIndex go to the Else branch and are marked primary.
            If typeIndex = Main.SECONDARY Then
                oInsuredInfo_SBR.nPayerResponsibility = PayerResponsibility.Secondary_SBR_S
                ' A reason code is carried only when IDRSNCODE is positive; zero or negative
                ' values become 0.
                If CInt(rowInsur2.Item("IDRSNCODE")) > 0 Then
                    oInsuredInfo_SBR.nInsuranceReasonCode = rowInsur2.Item("IDRSNCODE")
                Else
                    oInsuredInfo_SBR.nInsuranceReasonCode = 0
                End If
                If Not (rowInsur2 Is Nothing) Then
                    MyParent.LoadDataRelationSection_SBR(oInsuredInfo_SBR, rowInsur2, Insur_rowInsurance)
                End If
            Else
                oInsuredInfo_SBR.nPayerResponsibility = PayerResponsibility.Primary_SBR_P
                oInsuredInfo_SBR.nInsuranceReasonCode = 0
                If Not (currRowInsInfo Is Nothing) Then
                    ' The insured's employer is trimmed into sName before the shared SBR loader
                    ' runs with the chosen row and the payer row.
                    oInsuredInfo_SBR.sName = currRowInsInfo("EMPLOYER").ToString.Trim
                    MyParent.LoadDataRelationSection_SBR(oInsuredInfo_SBR, currRowInsInfo, Insur_rowInsurance)
                    If CInt(currRowInsInfo.Item("IDRSNCODE")) > 0 Then
                        oInsuredInfo_SBR.nInsuranceReasonCode = currRowInsInfo.Item("IDRSNCODE")
                    Else
                        oInsuredInfo_SBR.nInsuranceReasonCode = 0
                    End If
                End If
            End If

            Dim NomPayer As Integer

            ' Maps the payer's PB33 type id to a claim filing indicator. Some ids share a code:
            ' BlueCross and BlueShield both give BlueCrossShield_BL, and Commercial and
            ' CommercialG5 both give Commercial_CI. An unlisted positive id is resolved through
            ' InsIdTypes and stored as a custom code, and an id of 0 or less gives Other_ZZ.
            If Insur_rowInsurance Is Nothing Then
                oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.NONE
            Else
                NomPayer = Insur_rowInsurance.Item("PB33")
                Select Case NomPayer
                    Case Main.DM.InsTypePB33.IdBlueCross
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.BlueCrossShield_BL
                    Case Main.DM.InsTypePB33.IdBlueShield
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.BlueCrossShield_BL
                    Case Main.DM.InsTypePB33.IdMedicare
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.MB
                    Case Main.DM.InsTypePB33.IdCHAMPUS
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.CHAMPUS_CH
                    Case Main.DM.InsTypePB33.IdCommercial
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Commercial_CI
                    Case Main.DM.InsTypePB33.IdCommercialG5
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Commercial_CI
                    Case Main.DM.InsTypePB33.IdMedicaid
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Medicaid_MC
                    Case Main.DM.InsTypePB33.IdBCBSFEP_OF
                        oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.BCBSFEP_OF
                    Case Else
                        If NomPayer > 0 Then
                            oInsuredInfo_SBR.ClaimFilingIndicatorCustom = Main.DM.InsIdTypes.GetInsIdType(NomPayer).Code
                            oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Custom
                        Else
                            oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Other_ZZ
                        End If
                End Select
                ' This check runs after the PB33 mapping and tests IDINSTYPE instead, so it
                ' replaces any indicator chosen above. For example, PB33 equal to IdMedicare with
                ' IDINSTYPE equal to IdWorkersComp ends as WorkersComp_WC, not MB.
                If CInt(Insur_rowInsurance.Item("IDINSTYPE")) = Main.DM.InsTypePB33.IdWorkersComp Then
                    oInsuredInfo_SBR.nClaimFilingIndicator = ClaimFilingIndicator.WorkersComp_WC
                End If
                oInsuredInfo_SBR.InsurGroup = CStr(currRowInsInfo.Item("GROUPNO")).Trim
            End If

            oInsuredName_NM1 = New Section_NM1(MyParent, "oInsuredName_NM1")

            ' When ASSAME is set, the insured name comes from the patient, middle name included.
            ' Otherwise it comes from the insurance row's LASTNAME and FIRSTNAM columns with a
            ' blank middle name. In both cases the qualifier is InsuredSSN_MI and the ID comes
            ' from the insurance row's IDNO.
            If currRowInsInfo.Item("ASSAME") Then
                oInsuredName_NM1.nType = EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(rowPat1("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(rowPat1("FIRSTNAME")).Trim
                oInsuredName_NM1.cMiddleName = CStr(rowPat1("MIDDLENAME")).Trim
                oInsuredName_NM1.nCodeID = CodeID.InsuredSSN_MI
            Else
                oInsuredName_NM1.nType = EntityIdentifierCode.Insured
                oInsuredName_NM1.cLastName = CStr(currRowInsInfo("LASTNAME")).Trim
                oInsuredName_NM1.cFirstName = CStr(currRowInsInfo("FIRSTNAM")).Trim
                oInsuredName_NM1.cMiddleName = ""
                oInsuredName_NM1.nCodeID = CodeID.InsuredSSN_MI
            End If

            oInsuredName_NM1.cID = CStr(currRowInsInfo("IDNO")).Trim

            ' The patient row has ADDRESS1 and ADDRESS2, but the insurance row has a single
            ' ADDRESS, so the second line is blank for an insured who is not the patient.
            If currRowInsInfo.Item("ASSAME") Then
                oInsuredAddress_N3 = New Section_N3(MyParent, "oInsuredAddress_N3")
                oInsuredAddress_N3.cAddress1 = CStr(rowPat2("ADDRESS1")).Trim
                oInsuredAddress_N3.cAddress2 = CStr(rowPat2("ADDRESS2")).Trim
            Else
                ' For an insured who is not the patient, the payer's ISNOTSBR flag suppresses this
                ' section and the city section, leaving them Nothing so Write skips them.
                If Not CBool(Insur_rowInsurance.Item("ISNOTSBR")) Then
                    oInsuredAddress_N3 = New Section_N3(MyParent, "oInsuredAddress_N3")
                    oInsuredAddress_N3.cAddress1 = CStr(currRowInsInfo("ADDRESS")).Trim
                    oInsuredAddress_N3.cAddress2 = ""
                End If
            End If

            If currRowInsInfo.Item("ASSAME") Then
                oInsuredCity_N4 = New Section_N4(MyParent, "oInsuredCity_N4")
                oInsuredCity_N4.cCity = CStr(rowPat2("CITY")).Trim
                oInsuredCity_N4.cZipCode = CStr(rowPat2("ZIPCODE")).Trim
                oInsuredCity_N4.cZipExt = CStr(rowPat2("ZIPEXT")).Trim
                ' States are stored as ids and turned into their code through the States lookup,
                ' here and in every address section below.
                oInsuredCity_N4.cState = Main.DM.States.GetCodeById(rowPat2("IDSTATE"))
            Else
                If Not CBool(Insur_rowInsurance.Item("ISNOTSBR")) Then
                    oInsuredCity_N4 = New Section_N4(MyParent, "oInsuredCity_N4")
                    oInsuredCity_N4.cCity = CStr(currRowInsInfo("CITY")).Trim
                    oInsuredCity_N4.cZipCode = CStr(currRowInsInfo("ZIPCODE")).Trim
                    oInsuredCity_N4.cZipExt = CStr(currRowInsInfo("ZIPEXT")).Trim
                    oInsuredCity_N4.cState = Main.DM.States.GetCodeById(currRowInsInfo("IDSTATE"))
                End If
            End If

            currInsuredSex = ""

            ' Demographics are built when the payer does not set ISNOTPRINTINSURED, or whenever
            ' the insured is the patient, which overrides that flag. Sex is reduced to M, F or U,
            ' and any other stored value, blank included, becomes U.
            If (Not Insur_rowInsurance Is Nothing AndAlso Not CBool(Insur_rowInsurance.Item("ISNOTPRINTINSURED"))) Or (Not currRowInsInfo Is Nothing AndAlso currRowInsInfo.Item("ASSAME")) Then
                oInsuredDemographics_DMG = New Section_DMG(MyParent, "oInsuredDemographics_DMG")
                If currRowInsInfo.Item("ASSAME") Then
                    oInsuredDemographics_DMG.dBirthday = rowPat2("DOB")
                    currInsuredSex = CStr(rowPat2("SEX")).Trim
                Else
                    oInsuredDemographics_DMG.dBirthday = currRowInsInfo("DOB")
                    currInsuredSex = CStr(currRowInsInfo("SEX")).Trim
                End If
                If currInsuredSex = "M" Then
                    oInsuredDemographics_DMG.cSex = "M"
                ElseIf currInsuredSex = "F" Then
                    oInsuredDemographics_DMG.cSex = "F"
                Else
                    oInsuredDemographics_DMG.cSex = "U"
                End If
            End If

            'PAYER
            oPayer_NM1 = New Section_NM1(MyParent, "oPayer_NM1")
            ' Payer name and address come only from the payer row, and these three sections are
            ' created unconditionally. The second branch of Write relies on this when it writes
            ' them without checks.
            oPayer_NM1.nType = EntityIdentifierCode.Payer_PR2
            oPayer_NM1.Name33 = CStr(Insur_rowInsurance.Item("NAME")).Trim
            oPayer_NM1.nCodeID = CodeID.PayerID
            ' PAYORIDUB04 takes precedence as the payer identification; IDENTIF is used only when
            ' PAYORIDUB04 trims to empty.
            If CStr(Insur_rowInsurance.Item("PAYORIDUB04")).Trim.Length > 0 Then
                oPayer_NM1.cIdentificationCode = CStr(Insur_rowInsurance.Item("PAYORIDUB04")).Trim
            Else
                oPayer_NM1.cIdentificationCode = CStr(Insur_rowInsurance.Item("IDENTIF")).Trim
            End If
            oPayer_NM1.cID = ""

            oInsured2Address_N3 = New Section_N3(MyParent, "oInsured2Address_N3")
            oInsured2Address_N3.cAddress1 = CStr(Insur_rowInsurance.Item("ADDRESS")).Trim
            oInsured2Address_N3.cAddress2 = CStr(Insur_rowInsurance.Item("ADDRESS2")).Trim

            oInsured2Address2_N4 = New Section_N4(MyParent, "oInsured2Address2_N4")
            oInsured2Address2_N4.cCity = CStr(Insur_rowInsurance.Item("CITY")).Trim
            oInsured2Address2_N4.cState = Main.DM.States.GetCodeById(Insur_rowInsurance.Item("IDSTATE"))
            oInsured2Address2_N4.cZipCode = CStr(Insur_rowInsurance.Item("ZIP")).Trim
            oInsured2Address2_N4.cZipExt = CStr(Insur_rowInsurance.Item("ZIPEXT")).Trim

            ' The claim office reference, with code FY, is created only when CLMOFFICE is
            ' non-blank after trimming.
            If CStr(Insur_rowInsurance.Item("CLMOFFICE")).Trim <> "" Then
                oClaimOffice_REF = New Section_REF(MyParent, "oClaimOffice_REF")
                oClaimOffice_REF.nType = REF_Type.XX
                oClaimOffice_REF.cCode = "FY"
                oClaimOffice_REF.Group = CStr(Insur_rowInsurance.Item("CLMOFFICE")).Trim
            End If

            ' The next blocks are built only when the insured is not the patient: a level 23
            ' hierarchy entry, the relationship, and the patient's own name, address, birth date
            ' and sex, all taken from the patient rows.
            If Not CBool(currRowInsInfo.Item("ASSAME")) Then
                InsuredSys = New Section_HL(MyParent, "InsuredSys")
                InsuredSys.cLevelCode = "23"
                InsuredSys.lIsChild = False
                ' This ID is replaced in Write, which increments the counter before assigning it.
                InsuredSys.cID = nHLSectionCount.ToString
                InsuredSys.cParentID = nParentHLID.ToString
            End If

            If Not CBool(currRowInsInfo.Item("ASSAME")) Then
                ' InsuredPatient and InsuredBirthdaySex are plain Sections whose Value pieces are
                ' appended in order. '*' separates elements and '~' closes the segment, so the
                ' pieces must stay in this sequence.
                InsuredPatient = New Section(MyParent, "InsuredPatient")
                InsuredPatient.Value.Add("PAT*")
                ' The relationship name is uppercased and trimmed before matching, so " child"
                ' matches CHILD. CHILD gives 19, SPOUSE gives 01, and every other name, blank
                ' included, gives G8.
                Dim patinsRelation As String = Main.DM.PatIns.GetNameById(currRowInsInfo.Item("IDPATINS")).ToUpper().Trim()
                Select Case patinsRelation
                    Case "CHILD"
                        InsuredPatient.Value.Add("19~")
                    Case "SPOUSE"
                        InsuredPatient.Value.Add("01~")
                    Case Else
                        InsuredPatient.Value.Add("G8~")
                End Select
            End If

            If Not CBool(currRowInsInfo.Item("ASSAME")) Then
                InsuredPatientName = New Section_NM1(MyParent, "InsuredPatientName")
                InsuredPatientName.nType = EntityIdentifierCode.Patient
                InsuredPatientName.cLastName = CStr(rowPat1("LASTNAME")).Trim
                InsuredPatientName.cFirstName = CStr(rowPat1("FIRSTNAME")).Trim
                InsuredPatientName.cMiddleName = CStr(rowPat1("MIDDLENAME")).Trim
                InsuredPatientName.nCodeID = CodeID.InsuredSSN_MI
            End If

            If (Not CBool(currRowInsInfo.Item("ASSAME"))) Then
                InsuredAddress = New Section_N3(MyParent, "InsuredAddress")
                InsuredAddress.cAddress1 = CStr(rowPat2("ADDRESS1")).Trim
                InsuredAddress.cAddress2 = CStr(rowPat2("ADDRESS2")).Trim
            End If

            If (Not CBool(currRowInsInfo.Item("ASSAME"))) Then
                InsuredCity = New Section_N4(MyParent, "InsuredCity")
                InsuredCity.cCity = CStr(rowPat2("CITY")).Trim
                InsuredCity.cZipCode = CStr(rowPat2("ZIPCODE")).Trim
                InsuredCity.cZipExt = CStr(rowPat2("ZIPEXT")).Trim
                InsuredCity.cState = Main.DM.States.GetCodeById(rowPat2("IDSTATE"))
            End If

            If Not CBool(currRowInsInfo.Item("ASSAME")) Then
                InsuredBirthdaySex = New Section(MyParent, "InsuredBirthdaySex")
                InsuredBirthdaySex.Value.Add("DMG*D8*")
                ' A DOB equal to 12/30/1899, the zero value of an OLE Automation date, is written
                ' as eight zeros. Any other date is formatted yyyyMMdd, so 7 March 1985 becomes
                ' 19850307*.
                If (CDate(rowPat2("DOB")) = #12/30/1899#) Then
                    InsuredBirthdaySex.Value.Add("00000000*")
                Else
                    InsuredBirthdaySex.Value.Add(CDate(rowPat2("DOB")).ToString("yyyyMMdd") & "*")
                End If
                ' This reuses currInsuredSex, replacing the insured's value set above with the
                ' patient's sex, and maps it to M, F or U in the same way.
                currInsuredSex = CStr(rowPat2("SEX")).Trim
                If currInsuredSex = "M" Then
                    InsuredBirthdaySex.Value.Add("M~")
                ElseIf currInsuredSex = "F" Then
                    InsuredBirthdaySex.Value.Add("F~")
                Else
                    InsuredBirthdaySex.Value.Add("U~")
                End If
            End If

            ' The label passed in embeds the claim id. ClaimData.Load gets the claim row, both
            ' patient rows, the resolved payer row and the first three claim insurance rows;
            ' rowInsur1 may be the fallback record found near the top.
            oClaimData = New ClaimData(MyParent, "ClaimData ( IdClaim : " & IdClaim & " )")
            oClaimData.Load(rowClaim, rowPat1, rowPat2, typeIndex, Insur_rowInsurance, rowInsur1, rowInsur2, rowInsur3, isPatientClaimOnly)
        End Sub
        ''' <summary>
        ''' Emits the sections built by Load in a fixed order. Each hierarchy section increments the
        ''' shared UB04.nHLSectionCount and takes the new value as its ID. For example, with the
        ''' counter at 3, oInsuredSys_HL becomes 4 and InsuredSys, when present, becomes 5. Load
        ''' must have run first, since oClaimData is written without a check.
        ''' </summary>
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            ' Both branches write the same sections in the same order. They differ in the marker
            ' lines around the claim data and in whether the payer sections are checked for
            ' Nothing.
            If Not (Main.SI.IsHLParentId) Then
                If oInsuredSys_HL IsNot Nothing Then
                    UB04.nHLSectionCount = UB04.nHLSectionCount + 1
                    oInsuredSys_HL.cID = UB04.nHLSectionCount.ToString
                    oInsuredSys_HL.Write(EW)
                End If
                If (oInsuredInfo_SBR IsNot Nothing) Then oInsuredInfo_SBR.Write(EW)

                If (oInsuredName_NM1 IsNot Nothing) Then oInsuredName_NM1.Write(EW)

                If (oInsuredAddress_N3 IsNot Nothing) Then oInsuredAddress_N3.Write(EW)
                If (oInsuredCity_N4 IsNot Nothing) Then oInsuredCity_N4.Write(EW)

                If (oInsuredDemographics_DMG IsNot Nothing) Then oInsuredDemographics_DMG.Write(EW)

                If (oPayer_NM1 IsNot Nothing) Then oPayer_NM1.Write(EW)
                If (oInsured2Address_N3 IsNot Nothing) Then oInsured2Address_N3.Write(EW)
                If (oInsured2Address2_N4 IsNot Nothing) Then oInsured2Address2_N4.Write(EW)


                If (oClaimOffice_REF IsNot Nothing) Then oClaimOffice_REF.Write(EW)
                If (InsuredSys IsNot Nothing) Then
                    ' The unqualified nHLSectionCount is the same shared UB04 counter used in the
                    ' other increments.
                    nHLSectionCount = nHLSectionCount + 1
                    InsuredSys.cID = UB04.nHLSectionCount.ToString
                    InsuredSys.Write(EW)
                End If
                If (InsuredPatient IsNot Nothing) Then InsuredPatient.Write(EW)
                If (InsuredPatientName IsNot Nothing) Then InsuredPatientName.Write(EW)
                If (InsuredAddress IsNot Nothing) Then InsuredAddress.Write(EW)
                If (InsuredCity IsNot Nothing) Then InsuredCity.Write(EW)
                If (InsuredBirthdaySex IsNot Nothing) Then InsuredBirthdaySex.Write(EW)
                ' The marker before the claim data is written at Level_3 and the one after it at
                ' Level_2.
                EW.WriteSec("--- Cycle3 Start ArrayClaimsData ---", ExportDataWriter.SectionLevel.Level_3)
                oClaimData.Write(EW)
                EW.WriteSec("--- Cycle3 End ArrayClaimsData ---", ExportDataWriter.SectionLevel.Level_2)
            Else
                ' In this branch a start marker is written before any insured section rather than
                ' just before the claim data.
                EW.WriteSec("--- Cycle3 Start ArrayClaimsData - Not Consolidating Claims ---", ExportDataWriter.SectionLevel.Level_3)
                If oInsuredSys_HL IsNot Nothing Then
                    UB04.nHLSectionCount = UB04.nHLSectionCount + 1
                    oInsuredSys_HL.cID = UB04.nHLSectionCount.ToString
                    oInsuredSys_HL.Write(EW)
                End If
                If (oInsuredInfo_SBR IsNot Nothing) Then oInsuredInfo_SBR.Write(EW)

                If (oInsuredName_NM1 IsNot Nothing) Then oInsuredName_NM1.Write(EW)

                If (oInsuredAddress_N3 IsNot Nothing) Then oInsuredAddress_N3.Write(EW)
                If (oInsuredCity_N4 IsNot Nothing) Then oInsuredCity_N4.Write(EW)

                If (oInsuredDemographics_DMG IsNot Nothing) Then oInsuredDemographics_DMG.Write(EW)

                oPayer_NM1.Write(EW)
                oInsured2Address_N3.Write(EW)
                oInsured2Address2_N4.Write(EW)


                If (oClaimOffice_REF IsNot Nothing) Then oClaimOffice_REF.Write(EW)
                If (InsuredSys IsNot Nothing) Then
                    UB04.nHLSectionCount = UB04.nHLSectionCount + 1
                    InsuredSys.cID = UB04.nHLSectionCount.ToString
                    InsuredSys.Write(EW)
                End If
                If (InsuredPatient IsNot Nothing) Then InsuredPatient.Write(EW)
                If (InsuredPatientName IsNot Nothing) Then InsuredPatientName.Write(EW)
                If (InsuredAddress IsNot Nothing) Then InsuredAddress.Write(EW)
                If (InsuredCity IsNot Nothing) Then InsuredCity.Write(EW)
                If (InsuredBirthdaySex IsNot Nothing) Then InsuredBirthdaySex.Write(EW)
                ' Here the end-of-cycle marker comes before the claim data, and the Level_2
                ' closing marker comes after it.
                EW.WriteSec("--- Cycle3 End ArrayClaimsData - Not Consolidating Claims ---", ExportDataWriter.SectionLevel.Level_3)
                oClaimData.Write(EW)
                EW.WriteSec("--- Cycle3 End ArrayClaimsData ---", ExportDataWriter.SectionLevel.Level_2)
            End If

        End Sub
    End Class
    Partial Public Class ClaimData
        ''' <summary>
        ''' Claim-level section objects; each stays Nothing until assigned.
        ''' </summary>
        Public oDateHospTo_DTP As UB04.Section_DTP
        Public oDatePrimaryPaid_DTP As UB04.Section_DTP
        Public oAcuteCond_DTP As UB04.Section_ACUTE_COND
        Public oSVProvData_NM1 As UB04.Section_NM1

        Public oRefSVProvUpin_REFNPI As UB04.Section_REFNPI

        Public oRefferingSecondaryIdentification_REFXX As UB04.Section_REF

        Public oNDCData_LIN As UB04.Section_LIN
        Public oNDCData_CTP As UB04.Section_CTP

        Public oRenderingSecondaryIdentification_REF As UB04.Section_REF

        Public oSecondaryBirthDate_DMG As UB04.Section_DMG
        Public oClaimAdjustment_CAS As UB04.Section_CAS
        Public oClaimApprovedAmount_AMT As UB04.Section_AMT
        Public oClaimAllowedAmount_AMT As UB04.Section_AMT
        Public oSuperviserSecondaryIdentification_REFXX As UB04.Section_REF

        Public NameObj As String = ""

        Public oChiropracticCertification_CR2 As UB04.Section_CR2

        ''' <summary>
        ''' Records the owning ElectronicFileData in MyParent.
        ''' </summary>
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
        End Sub
    End Class

End Class
