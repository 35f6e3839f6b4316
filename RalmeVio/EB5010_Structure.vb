' Builds the billing-provider loop of an X12 claim file from one provider's database row and a
' DataView of claim rows, then creates one InsuredData object for each claim, grouped by patient
' and insurer. Load fills the segment objects (HL, PRV, NM1, N3, N4, REF and the pay-to name and
' address) and the aInsuredData array. Write must run after Load. It assigns the HL ID from the
' shared counter nHLSectionCount, emits each segment that Load created in a fixed order, and then
' writes every InsuredData entry. Segments that Load left as Nothing are skipped rather than
' written empty.
Imports RalmeVio.EB5010.InsuredData
Partial Public Class EB5010
    Partial Public Class BillingProvider
        ''' <summary>
        ''' The constructor only records the name tag and the parent file object; every segment is
        ''' built later in Load.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            NameObj = sNameObj
            MyParent = lMyParent
        End Sub
        Public Sub Load(IdProvider As Integer,
                                   typeIndex As Integer,
                                   IdFirstPatient As Integer,
                                   IdFirstProvider As Integer,
                                   nRec As Integer,
                                   dvData As DataView)

            ' The first patient's row is used only for the secondary insurance ID section near the
            ' end; the provider row feeds almost every other field.
            Dim oPatientD As DataRow = Main.DM.Patient.GetRowById2(IdFirstPatient)
            Dim oProviderD As DataRow = Main.DM.Phys.GetRowById2(IdProvider)
            Dim strTaxonomy As String = String.Empty
            ' BILLTAX wins when it is non-blank, otherwise TAXONOMY is used; for example BILLTAX
            ' "" and TAXONOMY "ABC" gives "ABC".
            If oProviderD("BILLTAX").ToString.Trim.Length > 0 Then
                strTaxonomy = oProviderD("BILLTAX").ToString.Trim
            Else
                strTaxonomy = CStr(oProviderD("TAXONOMY")).Trim
            End If
            ' The PRV segment exists only for a non-blank taxonomy, so Write silently omits it
            ' otherwise.
            If strTaxonomy.Trim.Length > 0 Then
                oBillingProviderTaxonomy_PRV = New Section_PRV(MyParent, "oBillingProviderTaxonomy_PRV", strTaxonomy)
                oBillingProviderTaxonomy_PRV.sectionLocation = TaxonomyLocation.BillingProviderSection
            End If

            'HL 20 BILLING PROVIDER HIERARCHICAL LEVEL
            oBillingProviderSys_HL = New Section_HL(MyParent, "oBillingProviderSys_HL")
                ' Level code 20 marks the billing provider level with an empty parent ID; the HL's
                ' own ID is not set here but numbered in Write.
                oBillingProviderSys_HL.cLevelCode = "20"
                oBillingProviderSys_HL.cParentID = ""
                oBillingProviderSys_HL.lIsChild = True

            'NM1 85 BILLING PROVIDER NAME
            oBillingProviderData_NM1 = New Section_NM1(MyParent, "oBillingProviderData_NM1")
            oBillingProviderData_NM1.nType = EntityIdentifierCode.BillingProvider
            Dim strSSN As String
            Dim insurId As Integer

            If Not oProviderD Is Nothing Then
                oBillingProviderData_NM1.cLastName = CStr(oProviderD("LASTNAME")).Trim
                oBillingProviderData_NM1.cFirstName = CStr(oProviderD("FIRSTNAME")).Trim
                oBillingProviderData_NM1.cMiddleName = CStr(oProviderD("MIDDLENAME")).Trim
                oBillingProviderData_NM1.cID = CStr(oProviderD("TAXID")).Trim
                oBillingProviderData_NM1.Name33 = CStr(oProviderD("NAME33")).Trim
                oBillingProviderData_NM1.IdEnity = CInt(oProviderD("IDENITY"))
                oBillingProviderData_NM1.IsCompany = CBool(oProviderD("ISCOMPANY"))
                oBillingProviderData_NM1.CompanyName = oProviderD("COMPANYNAM").ToString.Trim
                oBillingProviderData_NM1.IsAPI = CBool(oProviderD("ISAPI"))


                ' Whichever insurer-specific NPI property is blank is copied from the other, so
                ' afterwards both are blank or both are set.
                If oBillingProviderData_NM1.ProvBillNPIInsur = "" Then
                    If oBillingProviderData_NM1.ProvNPIInsur <> "" Then
                        oBillingProviderData_NM1.ProvBillNPIInsur = oBillingProviderData_NM1.ProvNPIInsur
                    End If
                Else
                    If oBillingProviderData_NM1.ProvNPIInsur = "" Then
                        oBillingProviderData_NM1.ProvNPIInsur = oBillingProviderData_NM1.ProvBillNPIInsur
                    End If
                End If

                Dim NPICode As String = ""

                ' BILLNPI takes precedence over PROVNPI; if either is found the qualifier becomes
                ' IsNPICode, and if both are blank it becomes NONE.
                If CStr(oProviderD("BILLNPI")).Trim <> "" Then
                    NPICode = CStr(oProviderD("BILLNPI")).Trim
                    ': “XX” NPI for Billing/Pay-to/Rendering/Referring/Purchased Service Provider
                    oBillingProviderData_NM1.nCodeID = CodeID.IsNPICode
                ElseIf CStr(oProviderD("PROVNPI")).Trim <> "" Then
                    NPICode = CStr(oProviderD("PROVNPI")).Trim
                    ': “XX” NPI for Billing/Pay-to/Rendering/Referring/Purchased Service Provider
                    oBillingProviderData_NM1.nCodeID = CodeID.IsNPICode
                Else
                    oBillingProviderData_NM1.nCodeID = CodeID.NONE
                End If
                ' When no insurer-specific NPI exists, the provider NPI, if any, goes into NPICode
                ' and the tax ID is cleared from cID. Otherwise the insurer-specific qualifier is
                ' chosen and cID is cleared too.
                If oBillingProviderData_NM1.ProvNPIInsur = "" Then
                    If NPICode <> "" Then
                        oBillingProviderData_NM1.nCodeID = CodeID.IsNPICode
                        oBillingProviderData_NM1.NPICode = NPICode
                        oBillingProviderData_NM1.cID = ""
                    End If
                Else
                    If oBillingProviderData_NM1.ProvBillNPIInsur = "" Then
                        'Notes - DO NOT PUT IsTAXID
                        oBillingProviderData_NM1.nCodeID = CodeID.ProvNPIInsur
                        oBillingProviderData_NM1.cID = ""
                    Else
                        oBillingProviderData_NM1.nCodeID = CodeID.ProvBillNPIInsur
                        oBillingProviderData_NM1.cID = ""
                    End If
                End If

                Dim Insurid1 As Integer = 0
                ' ToTable(True, ...) returns distinct IDINSUR values, so this runs only when every
                ' claim row has the same insurer. For example, rows 4,4,4 give insurer 4, while
                ' rows 4 and 7 skip the block.
                If dvData.ToTable(True, {"IDINSUR"}).Rows.Count = 1 Then
                    Insurid1 = CInt(dvData.ToTable(True, {"IDINSUR"}).Rows(0)("IDINSUR"))
                    Dim oInsurD As DataRow = Main.DM.Insur.GetRowById(Insurid1)
                    If Not oInsurD Is Nothing Then
                        'use ssn and tin only if insurance pays to them
                        Dim dr As DataRow = Main.DM.GetDataRow($"SELECT * from PHYSIDS WHERE IdPhys = {oProviderD("ID")} and IDTYPE = {oInsurD("PB33")}")
                        If Not dr Is Nothing Then
                            If dr("CODE33ANPI").ToString.Trim <> "" Then
                                oBillingProviderData_NM1.NPICode = ""
                                oBillingProviderData_NM1.cID = dr("CODE33ANPI").ToString.Trim
                            End If
                        End If
                      End If
                End If

                oBillingProviderAddress_N3 = New Section_N3(MyParent, "oBillingProviderAddress_N3")
                oBillingProviderAddress_N3.cAddress1 = CStr(oProviderD("ADDRESS1")).Trim
                oBillingProviderAddress_N3.cAddress2 = CStr(oProviderD("ADDRESS2")).Trim
                oBillingProviderAddress2_N4 = New Section_N4(MyParent, "oBillingProviderAddress2_N4")
                oBillingProviderAddress2_N4.cCity = CStr(oProviderD("CITY")).Trim
                oBillingProviderAddress2_N4.cZipCode = CStr(oProviderD("ZIP")).Trim
                oBillingProviderAddress2_N4.cZipExt = CStr(oProviderD("ZIPEXT")).Trim


                ' The state code is resolved through the States table; when no row is found the N4
                ' state is left empty rather than failing.
                Dim stateD As DataRow = Main.DM.States.GetRowById2(CInt(oProviderD("IDSTATE")))
                If Not stateD Is Nothing Then
                    oBillingProviderAddress2_N4.cState = CStr(stateD("CODE")).Trim
                Else
                    oBillingProviderAddress2_N4.cState = ""
                End If

                'NM1 87 - PAY-TO ADDRESS NAME
                'Z * 87 * 2            'Grammar NM1 - Name
                'ID NM 7 7 1/1 M        NM101 Entity Identifier Code
                'AN NM 7 8 2/60 M       NM102 Entity Type Qualifier
                'AN NM 7 9 1/35 R       NM103 Name Last or Organization Name
                'AN NM 7 10 1/25 S       NM104 Name First
                'AN NM 7 11 1/25 S       NM105 Name Middle
                'AN NM 7 12 1/10 S       NM106 Name Prefix
                'AN NM 7 13 1/10 S       NM107 Name Suffix
                'ID NM 7 14 1/2 S       NM108 Identification Code Qualifier
                'AN NM 7 15 2/80 X       NM109 Identification Code
                'ID NM 7 16 1/3 S       NM110 Entity Relationship Code
                'ID NM 7 17 1/3 S       NM111 Entity Identifier Code

                If oProviderD("P2ADDRESS").ToString.Trim.Length > 0 Then
                    ' P2ADDRESS takes precedence over PADDRESS. The pay-to NM1 87, N3 and N4 are
                    ' created together, so Write emits all three or none.
                    oBillingProviderPayToAddressData_NM1 = New Section_NM1(MyParent, " oBillingProviderPayToAddressData_NM1")
                    oBillingProviderPayToAddressData_NM1.nType = EntityIdentifierCode.ProviderPayToAddress
                    oBillingProviderPayToAddress_N3 = New Section_N3(MyParent, " oBillingProviderPayToAddress_N3")
                    oBillingProviderPayToAddress_N3.cAddress1 = oProviderD("P2ADDRESS").ToString.Trim
                    oBillingProviderPayToAddress2_N4 = New Section_N4(MyParent, " oBillingProviderPayToAddress2_N4")
                    oBillingProviderPayToAddress2_N4.cCity = CStr(oProviderD("P2CITY")).Trim
                    oBillingProviderPayToAddress2_N4.cState = Main.DM.States.GetCodeById(CInt(oProviderD("P2IDSTATE")))
                    oBillingProviderPayToAddress2_N4.cZipCode = CStr(oProviderD("P2ZIP")).Trim
                    oBillingProviderPayToAddress2_N4.cZipExt = CStr(oProviderD("P2ZIPEXT")).Trim
                ElseIf oProviderD("PADDRESS").ToString.Trim.Length > 0 Then
                    oBillingProviderPayToAddressData_NM1 = New Section_NM1(MyParent, " oBillingProviderPayToAddressData_NM1")
                    oBillingProviderPayToAddressData_NM1.nType = EntityIdentifierCode.ProviderPayToAddress
                    oBillingProviderPayToAddress_N3 = New Section_N3(MyParent, " oBillingProviderPayToAddress_N3")
                    oBillingProviderPayToAddress_N3.cAddress1 = oProviderD("PADDRESS").ToString.Trim
                    oBillingProviderPayToAddress2_N4 = New Section_N4(MyParent, " oBillingProviderPayToAddress2_N4")
                    oBillingProviderPayToAddress2_N4.cCity = CStr(oProviderD("PCITY")).Trim
                    oBillingProviderPayToAddress2_N4.cState = Main.DM.States.GetCodeById(CInt(oProviderD("PIDSTATE")))
                    oBillingProviderPayToAddress2_N4.cZipCode = CStr(oProviderD("PZIP")).Trim
                    oBillingProviderPayToAddress2_N4.cZipExt = CStr(oProviderD("PZIPEXT")).Trim
                End If
            End If


            ' An insurer-specific TAXID code is looked up only when all rows share one insurer,
            ' otherwise the provider's TAXID is used. The REF segment text is built literally,
            ' with "*" separators and a "~" terminator.
            strSSN = ""
            insurId = 0
            If dvData.ToTable(True, {"IDINSUR"}).Rows.Count = 1 Then
                insurId = CInt(dvData.ToTable(True, {"IDINSUR"}).Rows(0)("IDINSUR"))
            End If
            If insurId > 0 Then
                strSSN = Main.DM.GetPhysInsIdCode(CInt(oProviderD("ID")), insurId, bsDbfDatasetPhys.IDType.TAXID)
            End If
            If strSSN.Trim = "" Then
                strSSN = CStr(oProviderD("TAXID")).Trim
            End If
            If strSSN.Trim <> "" Then
                oSuperviser = New Section(MyParent, "oSuperviser")

                ' TAXISSSN selects qualifier SY (Social Security number) instead of EI (employer
                ' identification number) for the same value.
                If CBool(oProviderD("TAXISSSN")) Then
                    oSuperviser.Value.Add("REF*SY*" + strSSN.Trim + "~")
                Else
                    oSuperviser.Value.Add("REF*EI*" + strSSN.Trim + "~")
                End If
            End If

            ' This value is set on the shared parent object every time a billing provider is
            ' loaded, before its secondary ID section is built.
            MyParent.FirstClaimProviderCodeXX = "1C"
            If Not oProviderD Is Nothing Then
                oProvidersSecondaryInsuranceID_REF1C = MyParent.NewSecInsId(IdProvider, oPatientD, oProviderD, "oProvidersSecondaryInsuranceID_REF1C")
            End If


            Ref1JQualifier = MyParent.GetRef1JQualifier("Ref1JQualifier")

            ' The site ID REF with qualifier G5 is added only when SITEID is non-blank.
            If Not oProviderD Is Nothing AndAlso CStr(oProviderD("SITEID")).Trim <> "" Then
                SiteId = New Section(MyParent, "SiteId")
                SiteId.Value.Add("REF*G5*" + CStr(oProviderD("SITEID")).Trim + "~")
            End If

            'BUILD ARRAY OF BILLING PROVIDER PATIENTS
            'CREATE PATIENT SECONDARY DICTIONARY
            Dim oBillingProvPatients As IntegerDictionary
            'CREATE BILLING PROVIDER DICTIONARY - if already exists
            Dim oProvPatients As New IntegerDictionary
            'LOOP THROUGH DATAVIEW OF CLAIMS AND CREATE DICTIONARY OF PATIENTS ASSIGNED TO PROVIDER
            Dim lDVProviders_IdPatient As Integer
            ' The first pass only collects distinct patient IDs as dictionary keys; the nested
            ' dictionaries are never filled.
            For Each drv As DataRowView In dvData
                lDVProviders_IdPatient = CInt(drv("IDPATIENT"))
                If oProvPatients.Contains(lDVProviders_IdPatient) Then
                    oBillingProvPatients = DirectCast(oProvPatients.Item(lDVProviders_IdPatient), IntegerDictionary)
                Else
                    oBillingProvPatients = New IntegerDictionary
                    oProvPatients.Add(lDVProviders_IdPatient, oBillingProvPatients)
                End If
            Next
            'CREATE PROVIDER PATIENTS ARRAY
            Dim IdBillingProvPatients() As Integer = oProvPatients.Keys
            'CREATE OBJECT ARRAY TO HOLD PROVIDER PATIENT DATA
            Dim n As Integer = 0
            ' The array is sized from dvData's row count before the per-patient filters below are
            ' applied; n tracks the next free slot across all patients and insurers.
            ReDim aInsuredData(dvData.Count - 1)
            For Each lDVProviders_IdPatient In IdBillingProvPatients
                'CLEAR DATAVIEW OF PREVIOUS FILTER
                dvData.RowFilter = ""
                'SET DATAVIEW FILTER TO CURRENT PATIENT ID
                dvData.RowFilter = "IDPATIENT = " & lDVProviders_IdPatient & " and IdRendProv = " & IdProvider
                'MAKE INSURANCE COMPANY DICTIONARY
                Dim Provs As IntegerDictionary
                Dim ln As Integer
                Dim dr As DataRowView


                'CREATE INSURANCE DICTIONARY FOR CURRENT PATIENT
                Dim IdInsur As IntegerDictionary = New IntegerDictionary
                'LOOP THROUGH PATIENT DATA AND EXTRACT INSURANCES
                For Each dr In dvData
                    ' Collects the distinct insurer IDs among this patient's filtered rows, again
                    ' using only the dictionary keys.
                    ln = CInt(dr("IDINSUR"))
                    If IdInsur.Contains(ln) Then
                        Provs = DirectCast(IdInsur.Item(ln), IntegerDictionary)
                    Else
                        Provs = New IntegerDictionary
                        IdInsur.Add(ln, Provs)
                    End If
                Next
                'CREATE ARRAY OF INSURANCE IDs FOR THIS PATIENT
                Dim aIds As Integer() = IdInsur.Keys

                'LOOP THROUGH ARRAY OF CURRENT PATIENT
                For Each lIdInsur As Integer In aIds
                    'CLEAR DATAVIEW OF PREVIOUS FILTER
                    dvData.RowFilter = ""
                    'SET DATAVIEW FILTER TO CURRENT PATIENT ID
                    dvData.RowFilter = "IDPATIENT = " & lDVProviders_IdPatient & " AND IDINSUR = " & lIdInsur & " and IdRendProv = " & IdProvider
                    ' The filter now also fixes the insurer, and the IDCLAIMS values of the
                    ' matching rows are copied into an array before any InsuredData is loaded.
                    Dim aidxPatientClaims2() As Integer
                    Dim idxProv As Integer = 0
                    ReDim aidxPatientClaims2(dvData.Count - 1)
                    For idxProv = 0 To dvData.Count - 1
                        aidxPatientClaims2(idxProv) = CInt(dvData(idxProv)("IDCLAIMS"))
                    Next

                    For J As Integer = 0 To aidxPatientClaims2.Length - 1

                        ' Each claim gets its own InsuredData, named after its array slot. It
                        ' receives nHLSectionCount as text as it stands at Load time, before Write
                        ' increments the counter.
                        aInsuredData(n) = New EB5010.InsuredData(MyParent, "aInsuredData(" & n.ToString & ")")
                        aInsuredData(n).Load(lDVProviders_IdPatient, aidxPatientClaims2(J), typeIndex, nHLSectionCount.ToString)
                        n += 1
                    Next

                    Next
            Next
        End Sub

        ''' <summary>
        ''' The HL ID comes from the shared counter at write time, so IDs follow write order. For
        ''' example, a counter of 3 gives this HL ID 4, and 4 is kept in nParentHLID for the levels
        ''' written after it.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not oBillingProviderSys_HL Is Nothing Then
                nHLSectionCount += 1
                oBillingProviderSys_HL.cID = nHLSectionCount.ToString
                oBillingProviderSys_HL.Write(EW)
                nParentHLID = nHLSectionCount
            End If
            ' The order of these calls fixes the segment order in the output: HL, PRV, NM1 85, N3,
            ' N4, tax ID REF, pay-to NM1/N3/N4, then the remaining REF sections.
            If Not oBillingProviderTaxonomy_PRV Is Nothing Then oBillingProviderTaxonomy_PRV.Write(EW)


            If Not oBillingProviderData_NM1 Is Nothing Then oBillingProviderData_NM1.Write(EW)
            If Not oBillingProviderAddress_N3 Is Nothing Then oBillingProviderAddress_N3.Write(EW)
            If Not oBillingProviderAddress2_N4 Is Nothing Then oBillingProviderAddress2_N4.Write(EW)
            If Not oSuperviser Is Nothing Then oSuperviser.Write(EW)
            If Not oBillingProviderPayToAddressData_NM1 Is Nothing Then oBillingProviderPayToAddressData_NM1.Write(EW)
            If Not oBillingProviderPayToAddress_N3 Is Nothing Then oBillingProviderPayToAddress_N3.Write(EW)
            If Not oBillingProviderPayToAddress2_N4 Is Nothing Then oBillingProviderPayToAddress2_N4.Write(EW)
            ' InsurGroup is not assigned in Load, so it is written only when something else has
            ' set it.
            If Not InsurGroup Is Nothing Then InsurGroup.Write(EW)
            If Not Ref1JQualifier Is Nothing Then Ref1JQualifier.Write(EW)
            If Not SiteId Is Nothing Then SiteId.Write(EW)

            ' Marker lines bracket the claim loop, and each item is labelled "k of total", where
            ' the total is the full array length.
            EW.WriteSec("--- Cycle2 Start ArrayInsuredData ---", 2)
            Dim nn As Integer = 0
            Dim ins As InsuredData
            For Each ins In aInsuredData
                nn += 1
                EW.WriteSec("--- Cycle2 Item: " & nn.ToString & " of " & aInsuredData.Length.ToString & " InsuredData ---")
                ins.Write(EW)
            Next
            EW.WriteSec("--- Cycle2 End ArrayInsuredData ---", 1)

        End Sub
    End Class
    Partial Public Class InsuredData
        'My system assumes 1 primary insurance and 1 secondary insurance only
        'Still have 2010AA billing provider on any again second element, which is the insured and not the patient.
        Public oInsured2ndaryInfo_SBR As Section_SBR 'Ch 02E

        '******Temp******
        '*End *****

        Public NameObj As String

        ''' <summary>
        ''' Same pattern as the BillingProvider constructor: store the name tag and parent;
        ''' BillingProvider.Load then calls Load, and BillingProvider.Write calls Write.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            NameObj = sNameObj
            MyParent = lMyParent
        End Sub
    End Class
End Class
