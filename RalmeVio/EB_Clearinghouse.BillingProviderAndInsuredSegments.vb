' Builds the billing-provider level of a claim export and the insured entries below it. Load reads
' the physician, patient, state, payer and PHYSIDS rows into section objects (HL, PRV, NM1, N3, N4
' and REF strings). It then walks the passed DataView by patient, payer and claim, creating one
' InsuredData per claim. Write later emits those sections in a fixed order and takes the HL id
' from the shared counter nHLSectionCount, so Load must run first. InsuredData holds one insured's
' sections, tied to the ElectronicFileData given to its constructor.
Imports RalmeVio.Utilities
Imports RalmeVio.Busines
Imports Customer.Specific
Imports RalmeVio.IO.VB_StringUtilities
Imports System.Xml.Serialization
Imports RalmeVio.FieldNumbers

Partial Public Class EB_Clearinghouse

    Partial Public Class BillingProvider

        ''' <summary>
        ''' dvData must carry IDINSUR, IDPATIENT, IdRendProv and IDCLAIMS columns. Its RowFilter is
        ''' overwritten during the grouping loops and is left on the last patient/payer filter when
        ''' Load returns, so callers reusing the view must reset it.
        ''' </summary>
        Public Sub Load(ByVal IdProvider As Integer, ByVal typeIndex As Integer, ByVal IdFirstPatient As Integer, ByVal IdFirstProvider As Integer, ByVal nRec As Integer, ByVal dvData As DataView)
            Dim rowPatient As DataRow = Main.DM.Patient.GetRowById2(IdFirstPatient)
            Dim rowPhys As DataRow = Main.DM.Phys.GetRowById2(IdProvider)
            Dim cTaxonomy As String = CStr(rowPhys("TAXONOMY")).Trim()
            ' A PRV taxonomy section is created only for a nonblank taxonomy, and Write skips it
            ' when it is Nothing.
            If cTaxonomy <> "" Then
                oTaxonomy_PRV = New Section_PRV(MyParent, "oTaxonomy_PRV", cTaxonomy)
                oTaxonomy_PRV.sectionLocation = TaxonomyLocation.BillingProviderSection
            End If

            ' This is a level-20 HL with an empty parent id. Its own cID is assigned in Write, not
            ' here.
            oBillingProviderSys_HL = New Section_HL(MyParent, "oBillingProviderSys_HL")
            oBillingProviderSys_HL.cLevelCode = "20"
            oBillingProviderSys_HL.cParentID = ""
            oBillingProviderSys_HL.lIsChild = True

            oBillingProviderData_NM1 = New Section_NM1(MyParent, "oBillingProviderData_NM1")
            oBillingProviderData_NM1.nType = EntityIdentifierCode.BillingProvider

            Dim cTaxId As String
            Dim nIdInsur As Integer
            Dim dPatients As IntegerDictionary
            Dim dInsurs As IntegerDictionary
            Dim nIdPatient As Integer
            Dim aPatientIds() As Integer
            Dim nIndex As Integer
            Dim cNPI As String
            Dim rowPhysIds As DataRow
            Dim rowInsur As DataRow
            Dim nIdInsur33 As Integer
            Dim rowState As DataRow

            If rowPhys IsNot Nothing Then
                oBillingProviderData_NM1.cLastName = CStr(rowPhys("LASTNAME")).Trim()
                oBillingProviderData_NM1.cFirstName = CStr(rowPhys("FIRSTNAME")).Trim()
                oBillingProviderData_NM1.cMiddleName = CStr(rowPhys("MIDDLENAME")).Trim()
                oBillingProviderData_NM1.cID = CStr(rowPhys("TAXID")).Trim()
                oBillingProviderData_NM1.Name33 = CStr(rowPhys("NAME33")).Trim()
                oBillingProviderData_NM1.IdEnity = CInt(rowPhys("IDENITY"))
                oBillingProviderData_NM1.IsCompany = CBool(rowPhys("ISCOMPANY"))
                oBillingProviderData_NM1.CompanyName = rowPhys("COMPANYNAM").ToString().Trim()

                ' Reconciles the two payer NPI values: when exactly one is blank it takes the
                ' other's value, and when both are blank they stay blank.
                If oBillingProviderData_NM1.ProvBillNPIInsur = "" Then
                    If oBillingProviderData_NM1.ProvNPIInsur <> "" Then
                        oBillingProviderData_NM1.ProvBillNPIInsur = oBillingProviderData_NM1.ProvNPIInsur
                    End If
                ElseIf oBillingProviderData_NM1.ProvNPIInsur = "" Then
                    oBillingProviderData_NM1.ProvNPIInsur = oBillingProviderData_NM1.ProvBillNPIInsur
                End If

                ' This qualifier is provisional. The NPI choice below replaces it whenever an NPI
                ' path applies.
                If CBool(rowPhys("TAXISSSN")) Then
                    oBillingProviderData_NM1.nCodeID = CodeID.BillingProviderSSN
                Else
                    oBillingProviderData_NM1.nCodeID = CodeID.BillingProviderEIN
                End If

                ' The billing NPI wins and the provider NPI is the fallback. For example, BILLNPI
                ' blank and PROVNPI "123" gives cNPI "123".
                If CStr(rowPhys("BILLNPI")).Trim() <> "" Then
                    cNPI = CStr(rowPhys("BILLNPI")).Trim()
                Else
                    cNPI = CStr(rowPhys("PROVNPI")).Trim()
                End If

                ' When no payer NPI is set, the physician's NPI is used if present, and cID is
                ' cleared so the tax id is not sent as the identifier. Otherwise a payer NPI
                ' qualifier is chosen and cID is likewise cleared.
                If oBillingProviderData_NM1.ProvNPIInsur = "" Then
                    If cNPI <> "" Then
                        oBillingProviderData_NM1.nCodeID = CodeID.IsNPICode
                        oBillingProviderData_NM1.NPICode = cNPI
                        oBillingProviderData_NM1.cID = ""
                    End If
                ElseIf oBillingProviderData_NM1.ProvBillNPIInsur = "" Then
                    oBillingProviderData_NM1.nCodeID = CodeID.ProvNPIInsur
                    oBillingProviderData_NM1.cID = ""
                Else
                    oBillingProviderData_NM1.nCodeID = CodeID.ProvBillNPIInsur
                    oBillingProviderData_NM1.cID = ""
                End If

                nIdInsur33 = 0
                ' ToTable(True, ...) yields the distinct IDINSUR values in the current view. The
                ' payer-specific code applies only when every row has the same payer. For example,
                ' payers 5,5,5 give one row (payer 5), while 5,7 give two rows and the step is
                ' skipped.
                If dvData.ToTable(True, New String() {"IDINSUR"}).Rows.Count = 1 Then
                    nIdInsur33 = CInt(dvData.ToTable(True, New String() {"IDINSUR"}).Rows(0)("IDINSUR"))
                    rowInsur = Main.DM.Insur.GetRowById(nIdInsur33)
                    If rowInsur IsNot Nothing Then
                        ' Looks up the PHYSIDS row by physician ID and the payer's PB33 id type. A
                        ' nonblank CODE33ANPI replaces the NPI and becomes cID.
                        rowPhysIds = Main.DM.GetDataRow(String.Format("SELECT * from PHYSIDS WHERE IdPhys = {0} and IDTYPE = {1}", rowPhys("ID"), rowInsur("PB33")))
                        If rowPhysIds IsNot Nothing AndAlso rowPhysIds("CODE33ANPI").ToString().Trim() <> "" Then
                            oBillingProviderData_NM1.NPICode = ""
                            oBillingProviderData_NM1.cID = rowPhysIds("CODE33ANPI").ToString().Trim()
                        End If
                    End If
                End If

                oBillingProviderAddress_N3 = New Section_N3(MyParent, "oBillingProviderAddress_N3")
                oBillingProviderAddress_N3.cAddress1 = CStr(rowPhys("ADDRESS1")).Trim()
                oBillingProviderAddress_N3.cAddress2 = CStr(rowPhys("ADDRESS2")).Trim()

                oBillingProviderAddress2_N4 = New Section_N4(MyParent, "oBillingProviderAddress2_N4")
                oBillingProviderAddress2_N4.cCity = CStr(rowPhys("CITY")).Trim()
                oBillingProviderAddress2_N4.cZipCode = CStr(rowPhys("ZIP")).Trim()
                oBillingProviderAddress2_N4.cZipExt = CStr(rowPhys("ZIPEXT")).Trim()
                ' A missing state row yields a blank state code rather than an error.
                rowState = Main.DM.States.GetRowById2(CInt(rowPhys("IDSTATE")))
                If rowState IsNot Nothing Then
                    oBillingProviderAddress2_N4.cState = CStr(rowState("CODE")).Trim()
                Else
                    oBillingProviderAddress2_N4.cState = ""
                End If

                ' The pay-to NM1/N3/N4 trio is built only when PADDRESS is nonblank. Write checks
                ' each of the three for Nothing separately.
                If rowPhys("PADDRESS").ToString().Trim().Length > 0 Then
                    oBillingProviderPayToAddressData_NM1 = New Section_NM1(MyParent, " oBillingProviderPayToAddressData_NM1")
                    oBillingProviderPayToAddressData_NM1.nType = EntityIdentifierCode.ProviderPayToAddress

                    oBillingProviderPayToAddress_N3 = New Section_N3(MyParent, " oBillingProviderPayToAddress_N3")
                    oBillingProviderPayToAddress_N3.cAddress1 = rowPhys("PADDRESS").ToString().Trim()

                    oBillingProviderPayToAddress2_N4 = New Section_N4(MyParent, " oBillingProviderPayToAddress2_N4")
                    oBillingProviderPayToAddress2_N4.cCity = CStr(rowPhys("PCITY")).Trim()
                    oBillingProviderPayToAddress2_N4.cState = Main.DM.States.GetCodeById(CInt(rowPhys("PIDSTATE")))
                    oBillingProviderPayToAddress2_N4.cZipCode = CStr(rowPhys("PZIP")).Trim()
                    oBillingProviderPayToAddress2_N4.cZipExt = CStr(rowPhys("PZIPEXT")).Trim()
                End If
            End If

            cTaxId = ""
            nIdInsur = 0
            ' This uses the same single-payer test as above. With one payer, its payer-specific
            ' TAXID from GetPhysInsIdCode is tried first, and the physician's own TAXID is the
            ' fallback when that is blank.
            If dvData.ToTable(True, New String() {"IDINSUR"}).Rows.Count = 1 Then
                nIdInsur = CInt(dvData.ToTable(True, New String() {"IDINSUR"}).Rows(0)("IDINSUR"))
            End If
            If nIdInsur > 0 Then
                cTaxId = Main.DM.GetPhysInsIdCode(CInt(rowPhys("ID")), nIdInsur, bsDbfDatasetPhys.IDType.TAXID)
            End If
            If cTaxId.Trim() = "" Then
                cTaxId = CStr(rowPhys("TAXID")).Trim()
            End If
            ' Emits REF*SY for an SSN or REF*EI for an EIN, terminated by "~". No REF is produced
            ' when both tax-id sources are blank.
            If cTaxId.Trim() <> "" Then
                oSuperviser = New Section(MyParent, "oSuperviser")
                If CBool(rowPhys("TAXISSSN")) Then
                    oSuperviser.Value.Add("REF*SY*" & cTaxId.Trim() & "~")
                Else
                    oSuperviser.Value.Add("REF*EI*" & cTaxId.Trim() & "~")
                End If
            End If

            ' This is set on the shared ElectronicFileData before NewSecInsId runs, so anything
            ' reading that field afterwards sees "1C".
            MyParent.FirstClaimProviderCodeXX = "1C"
            If rowPhys IsNot Nothing Then
                oProvidersSecondaryInsuranceID_REF1C = MyParent.NewSecInsId(IdProvider, rowPatient, rowPhys, "oProvidersSecondaryInsuranceID_REF1C")
            End If

            Ref1JQualifier = MyParent.GetRef1JQualifier("Ref1JQualifier")

            ' The G5 site-id REF is added only for a nonblank SITEID.
            If rowPhys IsNot Nothing AndAlso CStr(rowPhys("SITEID")).Trim() <> "" Then
                SiteId = New Section(MyParent, "SiteId")
                SiteId.Value.Add("REF*G5*" & CStr(rowPhys("SITEID")).Trim() & "~")
            End If

            ' Collects each distinct IDPATIENT in the view. Only the dictionary's keys drive the
            ' loops below.
            dPatients = New IntegerDictionary()
            For Each drvRow As DataRowView In dvData
                nIdPatient = CInt(drvRow("IDPATIENT"))
                If dPatients.Contains(nIdPatient) Then
                    dInsurs = CType(dPatients.Item(nIdPatient), IntegerDictionary)
                Else
                    dInsurs = New IntegerDictionary()
                    dPatients.Add(nIdPatient, dInsurs)
                End If
            Next

            aPatientIds = dPatients.Keys
            nIndex = 0
            ' Allocates one slot per row visible in the view at this point. nIndex fills the slots
            ' in patient order, then payer order, then claim order.
            ReDim aInsuredData(dvData.Count - 1)

            Dim dPatientInsurs As IntegerDictionary
            Dim dClaims As IntegerDictionary
            Dim nIdPatientInsur As Integer

            For Each nIdPatient In aPatientIds
                ' Restricts the view to one patient and this rendering provider, so the inner loop
                ' sees only that patient's payers.
                dvData.RowFilter = ""
                dvData.RowFilter = "IDPATIENT = " & CStr(nIdPatient) & " and IdRendProv = " & CStr(IdProvider)

                dPatientInsurs = New IntegerDictionary()
                For Each drvInsur As DataRowView In dvData
                    nIdPatientInsur = CInt(drvInsur("IDINSUR"))
                    If dPatientInsurs.Contains(nIdPatientInsur) Then
                        dClaims = CType(dPatientInsurs.Item(nIdPatientInsur), IntegerDictionary)
                    Else
                        dClaims = New IntegerDictionary()
                        dPatientInsurs.Add(nIdPatientInsur, dClaims)
                    End If
                Next

                ' For each payer, the filter narrows to patient, payer and provider, and the
                ' matching IDCLAIMS are copied out before the filter changes again.
                Dim aInsurIds() As Integer = dPatientInsurs.Keys
                For Each nIdCurInsur As Integer In aInsurIds
                    dvData.RowFilter = ""
                    dvData.RowFilter = "IDPATIENT = " & CStr(nIdPatient) & " AND IDINSUR = " & CStr(nIdCurInsur) & " and IdRendProv = " & CStr(IdProvider)

                    Dim aClaimIds() As Integer
                    Dim nClaim As Integer = 0
                    ReDim aClaimIds(dvData.Count - 1)
                    For nClaim = 0 To dvData.Count - 1
                        aClaimIds(nClaim) = CInt(dvData(nClaim)("IDCLAIMS"))
                    Next

                    For nItem As Integer = 0 To aClaimIds.Length - 1
                        ' Creates one InsuredData per claim, named by its running index, e.g.
                        ' "aInsuredData(3)". The HL counter's value at load time is passed in as
                        ' text.
                        aInsuredData(nIndex) = New InsuredData(MyParent, "aInsuredData(" & nIndex.ToString() & ")")
                        aInsuredData(nIndex).Load(nIdPatient, aClaimIds(nItem), typeIndex, nHLSectionCount.ToString())
                        nIndex += 1
                    Next
                Next
            Next
        End Sub

        ''' <summary>
        ''' Sections are written in the order Load built them. The pay-to trio, insurer group, 1J
        ''' qualifier and site id are skipped when Nothing.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If oBillingProviderSys_HL IsNot Nothing Then
                ' Increments the shared counter and uses it as this HL's id. For example, a
                ' counter of 3 gives HL id "4", and nParentHLID becomes 4 for the levels written
                ' next.
                nHLSectionCount += 1
                oBillingProviderSys_HL.cID = nHLSectionCount.ToString()
                oBillingProviderSys_HL.Write(EW)
                nParentHLID = nHLSectionCount
            End If
            If oTaxonomy_PRV IsNot Nothing Then
                oTaxonomy_PRV.Write(EW)
            End If
            oBillingProviderData_NM1.Write(EW)
            oBillingProviderAddress_N3.Write(EW)
            oBillingProviderAddress2_N4.Write(EW)
            If oSuperviser IsNot Nothing Then
                oSuperviser.Write(EW)
            End If
            If oBillingProviderPayToAddressData_NM1 IsNot Nothing Then
                oBillingProviderPayToAddressData_NM1.Write(EW)
            End If
            If oBillingProviderPayToAddress_N3 IsNot Nothing Then
                oBillingProviderPayToAddress_N3.Write(EW)
            End If
            If oBillingProviderPayToAddress2_N4 IsNot Nothing Then
                oBillingProviderPayToAddress2_N4.Write(EW)
            End If
            If InsurGroup IsNot Nothing Then
                InsurGroup.Write(EW)
            End If
            If Ref1JQualifier IsNot Nothing Then
                Ref1JQualifier.Write(EW)
            End If
            If SiteId IsNot Nothing Then
                SiteId.Write(EW)
            End If

            ' Brackets the insured entries with labelled marker lines, one per item, e.g. "Cycle2
            ' Item: 2 of 5 InsuredData".
            EW.WriteSec("--- Cycle2 Start ArrayInsuredData ---", 2)
            Dim oInsured As InsuredData
            Dim nItem As Integer = 0
            For Each oInsured In aInsuredData
                nItem += 1
                EW.WriteSec("--- Cycle2 Item: " & nItem.ToString() & " of " & aInsuredData.Length.ToString() & " InsuredData ---")
                oInsured.Write(EW)
            Next
            EW.WriteSec("--- Cycle2 End ArrayInsuredData ---", 1)
        End Sub
    End Class

    Partial Public Class InsuredData

        ''' <summary>
        ''' Holds the file-level object passed to the constructor. The sections are created against
        ''' this object.
        ''' </summary>
        Public MyParent As ElectronicFileData

        Public oInsuredSys_HL As Section_HL

        ''' <summary>
        ''' Separate SBR sections are kept for the primary and the secondary insured.
        ''' </summary>
        Public oInsuredInfo_SBR As Section_SBR
        Public oInsured2ndaryInfo_SBR As Section_SBR

        Public oInsuredName_NM1 As Section_NM1
        Public oInsuredAddress_N3 As Section_N3
        Public oInsuredCity_N4 As Section_N4
        Public oInsuredDemographics_DMG As Section_DMG
        Public oPayer_NM1 As Section_NM1
        Public oInsured2Address_N3 As Section_N3
        Public oInsured2Address2_N4 As Section_N4
        Public oClaimOffice_REF As Section_REF        '--- the claim office for the payer

        '---- InsuredData looping sections
        Public InsuredSys As Section_HL
        ''' <summary>
        ''' InsuredPatient and InsuredBirthdaySex are plain Section objects rather than typed
        ''' segment classes.
        ''' </summary>
        Public InsuredPatient As Section
        Public InsuredPatientName As Section_NM1
        Public InsuredAddress As Section_N3
        Public InsuredCity_N4 As Section_N4
        Public InsuredBirthdaySex As Section
        '---------------------------------------

        Public oClaimData As ClaimData

        Public NameObj As String = ""
        ''' <summary>
        ''' Stores only the parent and a label. Every section field stays Nothing until assigned.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
    End Class

End Class
