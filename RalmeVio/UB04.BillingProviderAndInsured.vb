' Builds and writes the billing-provider level of an electronic claim file in X12-style segments
' (HL, PRV, NM1, N3, N4, REF). Load reads the provider, patient and insurer rows and turns them
' into one section object per segment. It then walks the supplied claim rows by patient and
' insurer and creates one InsuredData per matching claim. Write emits those sections in a fixed
' order, skipping any that Load did not create, and then writes every InsuredData. Load must run
' before Write, and Load leaves dvData's RowFilter set to the last filter it applied.
Imports RalmeVio.Utilities
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports LogicNP.CryptoLicensing
Imports RalmeVio.Business


Partial Public Class UB04
    Partial Public Class BillingProvider

        ''' <summary>
        ''' typeIndex is handed unchanged to each InsuredData.Load; dvData holds the claim rows, and
        ''' its current RowFilter decides which rows the distinct-insurer checks and the array
        ''' sizing see.
        ''' </summary>
        Public Sub Load(
                        ByVal IdProvider As Integer,
                        ByVal typeIndex As Integer,
                        ByVal IdFirstPatient As Integer,
                        ByVal IdFirstProvider As Integer,
                        ByVal nRec As Integer,
                        ByVal dvData As DataView
                        )
            ' The patient row is used only when MyParent.NewSecInsId builds the secondary-ID REF
            ' section below.
            Dim drPatient As DataRow = Main.DM.Patient.GetRowById2(IdFirstPatient)
            Dim drProvider As DataRow = Main.DM.Phys.GetRowById2(IdProvider)

            ' A PRV section is created only when TAXONOMY is non-blank, and it is tagged as
            ' belonging to the billing-provider section.
            Dim Taxonomy As String = CStr(drProvider.Item("TAXONOMY")).Trim
            If Taxonomy <> "" Then
                oTaxonomy_PRV = New Section_PRV(Me.MyParent, "oTaxonomy_PRV", Taxonomy)
                oTaxonomy_PRV.sectionLocation = TaxonomyLocation.BillingProviderSection
            End If


            ' The HL is a level "20" segment with an empty parent; its own ID is assigned later in
            ' Write from the shared HL counter.
            oBillingProviderSys_HL = New Section_HL(Me.MyParent, "oBillingProviderSys_HL")
            With oBillingProviderSys_HL
                .cLevelCode = "20"
                .cParentID = ""
                .lIsChild = True
            End With

            oBillingProviderData_NM1 = New Section_NM1(Me.MyParent, "oBillingProviderData_NM1")
            With oBillingProviderData_NM1
                .nType = EntityIdentifierCode.BillingProvider
            End With

            If Not (drProvider Is Nothing) Then
                With oBillingProviderData_NM1
                    .cLastName = CStr(drProvider.Item("LASTNAME")).Trim
                    .cFirstName = CStr(drProvider.Item("FIRSTNAME")).Trim
                    .cMiddleName = CStr(drProvider.Item("MIDDLENAME")).Trim
                    .cID = CStr(drProvider.Item("TAXID")).Trim
                    .Name33 = CStr(drProvider.Item("NAME33")).Trim
                    .IdEnity = CInt(drProvider.Item("IDENITY"))
                    .IsCompany = CBool(drProvider.Item("ISCOMPANY"))
                    .CompanyName = drProvider.Item("COMPANYNAM").ToString.Trim
                    ' Reconciles the two insurer NPI fields on the NM1 object, so that afterwards
                    ' both are blank or both are filled. Example: ProvBillNPIInsur "" and
                    ' ProvNPIInsur "A" gives "A" for both.
                    If .ProvBillNPIInsur = "" Then
                        If .ProvNPIInsur <> "" Then
                            .ProvBillNPIInsur = .ProvNPIInsur
                        End If
                    Else
                        If .ProvNPIInsur = "" Then
                            .ProvNPIInsur = .ProvBillNPIInsur
                        End If
                    End If

                    ' Starts from a tax-ID qualifier (SSN or EIN, depending on TAXISSSN); the NPI
                    ' logic below may replace it.
                    If CBool(drProvider.Item("TAXISSSN")) Then
                        .nCodeID = CodeID.BillingProviderSSN
                    Else
                        .nCodeID = CodeID.BillingProviderEIN
                    End If

                    Dim NPI As String
                    ' BILLNPI wins when filled, otherwise PROVNPI is used.
                    If CStr(drProvider.Item("BILLNPI")).Trim <> "" Then
                        NPI = CStr(drProvider.Item("BILLNPI")).Trim
                    Else
                        NPI = CStr(drProvider.Item("PROVNPI")).Trim
                    End If

                    ' With no insurer NPI, a non-empty provider NPI becomes the ID: the qualifier
                    ' is switched to IsNPICode and the tax ID is cleared. With an insurer NPI, an
                    ' insurer-NPI qualifier is used and cID is cleared. If no NPI exists anywhere,
                    ' the SSN/EIN qualifier and TAXID remain.
                    If .ProvNPIInsur = "" Then
                        If NPI <> "" Then
                            .nCodeID = CodeID.IsNPICode
                            .NPICode = NPI
                            .cID = ""
                        End If
                    Else
                        If .ProvBillNPIInsur = "" Then
                            .nCodeID = CodeID.ProvNPIInsur
                            .cID = ""
                        Else

                            .nCodeID = CodeID.ProvBillNPIInsur
                            .cID = ""
                        End If
                    End If

                    ' The override applies only when the rows in view share exactly one IDINSUR,
                    ' because ToTable(True, ...) returns distinct values. For example, rows with
                    ' insurers 5, 5 and 7 give 2 distinct rows, so nothing is looked up.
                    Dim InsId As Integer = 0
                    Dim dt = dvData.ToTable(True, "IDINSUR")
                    If dt.Rows.Count = 1 Then
                        InsId = CType(dt.Rows(0)("IDINSUR"), Integer)

                        Dim sWhere As String
                        Dim drPhysIns As DataRow
                        Dim drInsur As DataRow
                        drInsur = Main.DM.Insur.GetRowById(InsId)
                        If Not (drInsur Is Nothing) Then
                            ' Finds the PHYSIDS row for this provider whose IDTYPE equals the
                            ' insurer's PB33 value. A non-blank CODE33ANPI there becomes cID and
                            ' clears NPICode, while nCodeID keeps whatever was chosen above.
                            sWhere = String.Format("SELECT * from PHYSIDS WHERE IdPhys = {0} and IDTYPE = {1}", drProvider.Item("ID"), drInsur.Item("PB33"))
                            drPhysIns = Main.DM.GetDataRow(sWhere)
                            If Not (drPhysIns Is Nothing) Then
                                If drPhysIns("CODE33ANPI").ToString.Trim <> "" Then
                                    .NPICode = ""
                                    .cID = drPhysIns("CODE33ANPI").ToString.Trim
                                End If
                            End If
                        End If
                    End If
                End With

                ' The main address comes from ADDRESS1/ADDRESS2. In the N4 section the state is
                ' looked up by IDSTATE and left blank when no state row is found.
                oBillingProviderAddress_N3 = New Section_N3(Me.MyParent, "oBillingProviderAddress_N3")
                With oBillingProviderAddress_N3
                    .cAddress1 = CStr(drProvider.Item("ADDRESS1")).Trim
                    .cAddress2 = CStr(drProvider.Item("ADDRESS2")).Trim
                End With

                oBillingProviderAddress2_N4 = New Section_N4(Me.MyParent, "oBillingProviderAddress2_N4")
                With oBillingProviderAddress2_N4
                    .cCity = CStr(drProvider.Item("CITY")).Trim
                    .cZipCode = CStr(drProvider.Item("ZIP")).Trim
                    .cZipExt = CStr(drProvider.Item("ZIPEXT")).Trim
                    Dim drState As DataRow = Main.DM.States.GetRowById2(drProvider.Item("IDSTATE"))
                    If Not (drState Is Nothing) Then
                        .cState = CStr(drState.Item("CODE")).Trim
                    Else
                        .cState = ""
                    End If
                End With

                '_____________________________________
                If drProvider.Item("P2ADDRESS").ToString.Trim.Length > 0 Then
                    ' Pay-to address: the P2 fields win when P2ADDRESS is non-blank, and the P
                    ' fields are used when only PADDRESS is filled. If both are blank, none of the
                    ' three pay-to sections is created, and Write skips them.
                    oBillingProviderPayToAddressData_NM1 = New Section_NM1(Me.MyParent, " oBillingProviderPayToAddressData_NM1")
                    With oBillingProviderPayToAddressData_NM1
                        .nType = EntityIdentifierCode.ProviderPayToAddress
                    End With

                    ' Section Provider Pay To Address N3
                    oBillingProviderPayToAddress_N3 = New Section_N3(Me.MyParent, " oBillingProviderPayToAddress_N3")
                    With oBillingProviderPayToAddress_N3
                        .cAddress1 = drProvider.Item("P2ADDRESS").ToString.Trim
                    End With
                    oBillingProviderPayToAddress2_N4 = New Section_N4(Me.MyParent, " oBillingProviderPayToAddress2_N4")
                    With oBillingProviderPayToAddress2_N4
                        .cCity = CStr(drProvider.Item("P2CITY")).Trim
                        .cState = Main.DM.States.GetCodeById(drProvider.Item("P2IDSTATE"))
                        .cZipCode = CStr(drProvider.Item("P2ZIP")).Trim
                        .cZipExt = CStr(drProvider.Item("P2ZIPEXT")).Trim
                    End With
                ElseIf drProvider.Item("PADDRESS").ToString.Trim.Length > 0 Then
                    oBillingProviderPayToAddressData_NM1 = New Section_NM1(Me.MyParent, " oBillingProviderPayToAddressData_NM1")
                    With oBillingProviderPayToAddressData_NM1
                        .nType = EntityIdentifierCode.ProviderPayToAddress
                    End With

                    'Section Provider Pay To Address N3
                    oBillingProviderPayToAddress_N3 = New Section_N3(Me.MyParent, " oBillingProviderPayToAddress_N3")
                    With oBillingProviderPayToAddress_N3
                        .cAddress1 = drProvider.Item("PADDRESS").ToString.Trim
                    End With
                    oBillingProviderPayToAddress2_N4 = New Section_N4(Me.MyParent, " oBillingProviderPayToAddress2_N4")
                    With oBillingProviderPayToAddress2_N4
                        .cCity = CStr(drProvider.Item("PCITY")).Trim
                        .cState = Main.DM.States.GetCodeById(drProvider.Item("PIDSTATE"))
                        .cZipCode = CStr(drProvider.Item("PZIP")).Trim
                        .cZipExt = CStr(drProvider.Item("PZIPEXT")).Trim
                    End With
                End If
            End If

            '____________________________________
            Dim SecId As String = ""
            ' The secondary tax-ID REF prefers the insurer-specific TAXID-type code when the view
            ' has exactly one insurer. Otherwise, or when that code is blank, it falls back to the
            ' provider's TAXID.
            Dim InsId2 As Integer = 0
            Dim dt2 = dvData.ToTable(True, "IDINSUR")
            If dt2.Rows.Count = 1 Then
                InsId2 = CType(dt2.Rows(0)("IDINSUR"), Integer)
            End If

            If InsId2 > 0 Then
                SecId = Main.DM.GetPhysInsIdCode(drProvider.Item("ID"), InsId2, bsDbfDatasetPhys.IDType.TAXID)
            End If
            If SecId.Trim = "" Then
                SecId = CStr(drProvider.Item("TAXID")).Trim
            End If

            ' The REF is written only for a non-blank ID, with qualifier SY when TAXISSSN is set
            ' and EI otherwise. Chr(126) is the "~" segment terminator, e.g. "REF*EI*123~".
            If SecId.Trim <> "" Then
                oSuperviser = New Section(Me.MyParent, "oSuperviser")
                If drProvider.Item("TAXISSSN") Then
                    oSuperviser.Value.Add("REF*SY*" & SecId.Trim & Chr(126))
                Else
                    oSuperviser.Value.Add("REF*EI*" & SecId.Trim & Chr(126))
                End If
            End If

            ' "1C" is stored on the shared parent whether or not a provider row exists, before
            ' NewSecInsId builds the secondary insurance ID section.
            MyParent.FirstClaimProviderCodeXX = "1C"
            If Not (drProvider Is Nothing) Then
                oProvidersSecondaryInsuranceID_REF1C = MyParent.NewSecInsId(IdProvider, drPatient, drProvider, "oProvidersSecondaryInsuranceID_REF1C")
            End If

            ' The parent builds this section, and it is assigned on every Load.
            Ref1JQualifier = MyParent.GetRef1JQualifier("Ref1JQualifier")

            If Not (drProvider Is Nothing) Then
                ' The site REF uses qualifier G5 and exists only when SITEID is non-blank.
                If Not (CStr(drProvider.Item("SITEID")).Trim = "") Then
                    SiteId = New Section(Me.MyParent, "SiteId")
                    SiteId.Value.Add("REF*G5*" & CStr(drProvider.Item("SITEID")).Trim & Chr(126))
                End If
            End If


            '-------------------------------------------------------------------------------------
            Dim IntList As New IntegerDictionary
            ' The first pass over dvData uses IntList purely as a set of distinct IDPATIENT keys;
            ' the empty IntegerDictionary values are only placeholders.
            Dim IntList2 As IntegerDictionary
            Dim nIdPatient As Integer
            For Each drv As DataRowView In dvData
                nIdPatient = drv("IDPATIENT")
                If IntList.Contains(nIdPatient) Then
                    IntList2 = CType(IntList.Item(nIdPatient), IntegerDictionary)
                Else
                    IntList2 = New IntegerDictionary
                    IntList.Add(nIdPatient, IntList2)
                End If
            Next drv
            Dim arr() As Integer
            ' arr holds each distinct patient once, so a patient with several claim rows is
            ' processed once below.
            arr = IntList.Keys

            Dim nArr As Integer = 0
            '--------------------------------------------------
            ReDim Me.aInsuredData(dvData.Count - 1)
            ' For each patient, the view is narrowed to that patient and this rendering provider,
            ' and the distinct insurers are collected the same way as the patients above. The
            ' filter is reset to "" before each new assignment.
            For Each nIdPatient In arr

                dvData.RowFilter = ""
                dvData.RowFilter = "IDPATIENT = " & nIdPatient & " and IdRendProv = " & IdProvider
                Dim IntList3 As New IntegerDictionary
                Dim IntList4 As IntegerDictionary
                Dim nIdInsur As Integer
                For Each drv As DataRowView In dvData
                    nIdInsur = drv("IDINSUR")
                    If IntList3.Contains(nIdInsur) Then
                        IntList4 = CType(IntList3.Item(nIdInsur), IntegerDictionary)
                    Else
                        IntList4 = New IntegerDictionary
                        IntList3.Add(nIdInsur, IntList4)
                    End If
                Next drv
                '-------------------------------------------------
                Dim arr5() As Integer
                arr5 = IntList3.Keys
                Dim nIdInsur2 As Integer
                For Each nIdInsur2 In arr5 'SecInsuredData
                    dvData.RowFilter = ""
                    ' Narrows the view to one patient, insurer and rendering provider. Example:
                    ' patient 10 with claims 1 and 2 under insurer 5 and claim 3 under insurer 7
                    ' yields three InsuredData, at indexes nArr, nArr+1 and nArr+2.
                    dvData.RowFilter = "IDPATIENT = " & nIdPatient & " AND IDINSUR = " & nIdInsur2 & " and IdRendProv = " & IdProvider
                    Dim arr3() As Integer
                    Dim ix As Integer = 0
                    ' The claim IDs are copied out of the filtered view first, and then one
                    ' InsuredData is created per ID.
                    ReDim arr3(dvData.Count - 1)
                    For ix = 0 To dvData.Count - 1
                        arr3(ix) = dvData.Item(ix).Item("IDCLAIMS")
                    Next
                    For ix = 0 To arr3.Length - 1
                        aInsuredData(nArr) = New InsuredData(MyParent, "aInsuredData(" & nArr.ToString & ")")
                        ' Each claim is loaded with its patient, claim ID, typeIndex and the
                        ' shared HL counter as text, as that counter stands during Load, not
                        ' during Write.
                        aInsuredData(nArr).Load(nIdPatient, arr3(ix), typeIndex, nHLSectionCount.ToString)
                        nArr = nArr + 1
                    Next
                Next ' SecInsuredData
            Next
        End Sub

        ''' <summary>
        ''' The billing-provider segments are written first, each only if Load created it, in the
        ''' order HL, PRV, NM1, N3, N4, tax-ID REF, pay-to NM1/N3/N4, InsurGroup, Ref1JQualifier,
        ''' site REF. The insured entries follow.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)

            ' Cycle 1
            ' Billing Provider Loop

            If Not (oBillingProviderSys_HL Is Nothing) Then
                ' The shared HL counter is advanced and becomes this HL's ID and nParentHLID. For
                ' example, a counter at 0 gives ID "1" and nParentHLID 1.
                nHLSectionCount = nHLSectionCount + 1
                oBillingProviderSys_HL.cID = nHLSectionCount.ToString
                oBillingProviderSys_HL.Write(EW)
                nParentHLID = nHLSectionCount
            End If
            If Not (oTaxonomy_PRV Is Nothing) Then
                oTaxonomy_PRV.Write(EW)
            End If
            If Not (oBillingProviderData_NM1 Is Nothing) Then
                oBillingProviderData_NM1.Write(EW)
            End If
            If Not (oBillingProviderAddress_N3 Is Nothing) Then
                oBillingProviderAddress_N3.Write(EW)
            End If
            If Not (oBillingProviderAddress2_N4 Is Nothing) Then
                oBillingProviderAddress2_N4.Write(EW)
            End If
            If Not (oSuperviser Is Nothing) Then
                oSuperviser.Write(EW)
            End If
            If Not (oBillingProviderPayToAddressData_NM1 Is Nothing) Then
                oBillingProviderPayToAddressData_NM1.Write(EW)
            End If
            If Not (oBillingProviderPayToAddress_N3 Is Nothing) Then
                oBillingProviderPayToAddress_N3.Write(EW)
            End If
            If Not (oBillingProviderPayToAddress2_N4 Is Nothing) Then
                oBillingProviderPayToAddress2_N4.Write(EW)
            End If
            If Not (InsurGroup Is Nothing) Then
                InsurGroup.Write(EW)
            End If
            If Not (Ref1JQualifier Is Nothing) Then
                Ref1JQualifier.Write(EW)
            End If
            If Not (SiteId Is Nothing) Then
                SiteId.Write(EW)
            End If

            '_________________________________________________________________________________________
            ' cycle 2
            ' Insured Information Loop

            ' Loop Through Different Insured
            EW.WriteSec("--- Cycle2 Start ArrayInsuredData ---", 2)
            ' Each array slot gets a marker line followed by its own Write. The marker reads like
            ' "Item: 2 of 3", where the total is the full array length.
            Dim insDataCount As Integer = 0
            For Each oInsuredData As InsuredData In Me.aInsuredData
                insDataCount += 1
                EW.WriteSec("--- Cycle2 Item: " & insDataCount.ToString & " of " & Me.aInsuredData.Length.ToString & " InsuredData ---")

                oInsuredData.Write(EW)
            Next
            EW.WriteSec("--- Cycle2 End ArrayInsuredData ---", 1)
        End Sub
    End Class

    Partial Public Class InsuredData
        ''' <summary>
        ''' Each instance holds the segment sections for one insured claim, together with the
        ''' ElectronicFileData it was created under.
        ''' </summary>
        Public MyParent As ElectronicFileData

        Public oInsuredSys_HL As Section_HL
        Public oInsuredInfo_SBR As Section_SBR
        Public oInsured2ndaryInfo_SBR As Section_SBR
        Public oInsuredName_NM1 As Section_NM1
        Public oInsuredAddress_N3 As Section_N3
        Public oInsuredCity_N4 As Section_N4
        Public oInsuredDemographics_DMG As Section_DMG
        Public oPayer_NM1 As Section_NM1
        Public oInsured2Address_N3 As Section_N3
        Public oInsured2Address2_N4 As Section_N4
        Public oClaimOffice_REF As Section_REF

        ''' <summary>
        ''' A second group of HL, NM1, N3 and N4 sections, plus two generic sections, kept alongside
        ''' the o-prefixed ones.
        ''' </summary>
        Public InsuredSys As Section_HL
        Public InsuredPatient As Section
        Public InsuredPatientName As Section_NM1
        Public InsuredAddress As Section_N3
        Public InsuredCity As Section_N4
        Public InsuredBirthdaySex As Section

        Public oClaimData As ClaimData


        ''' <summary>
        ''' The label given at construction; BillingProvider.Load passes "aInsuredData(n)" with the
        ''' array index.
        ''' </summary>
        Public NameObj As String = ""

        ''' <summary>
        ''' Only the parent and the label are set here; the section fields stay Nothing until Load
        ''' assigns them.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

End Class
