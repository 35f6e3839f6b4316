' Builds and writes out one claim's group of segment objects for an electronic claim file, with
' segment text that uses * between elements and ~ at the end. ClaimData holds one field per
' segment, and a field left Nothing means that segment is absent. NewPriInsId and GetRefData build
' two identifier segments from database rows. Write sends the filled fields to an ExportDataWriter
' in a fixed order, then each entry of aServiceData, then two trailing segments. ServiceData
' objects are created with the same file-level parent and a caller-given name.
Partial Public Class UB04

    Partial Public Class ClaimData
        ''' <summary>
        ''' File-level object passed to every section built here, so it must be set before
        ''' NewPriInsId or GetRefData is called.
        ''' </summary>
        Public MyParent As UB04.ElectronicFileData

        ''' <summary>
        ''' Every segment field is optional. Write sends only the non-Nothing ones, and it follows
        ''' its own order, not the order of these declarations.
        ''' </summary>
        Public Claim_CLM As RalmeVio.UB04.Section_CLM
        Public oDischargeTime_DTP As RalmeVio.UB04.Section_DTP
        Public oStatementDates_DTP As RalmeVio.UB04.Section_DTP
        Public oDateHospFrom_DTP As RalmeVio.UB04.Section_DTP
        Public oClaimCodes_CL1 As RalmeVio.UB04.Section_CL1
        Public oClaimControlNumber_REF As RalmeVio.UB04.Section_REF
        Public oDateAccident_DTP As RalmeVio.UB04.Section_DTP
        Public oDateLastSeen_DTP As RalmeVio.UB04.Section_DTP
        Public oDateCurIllness_DTP As RalmeVio.UB04.Section_DTP
        Public oDateFirstDate_DTP As RalmeVio.UB04.Section_DTP
        Public oDateAcuteMan_DTP As RalmeVio.UB04.Section_DTP
        Public oPrimaryPaid_CAS As RalmeVio.UB04.Section_CAS
        Public oPaid_AMT As RalmeVio.UB04.Section_AMT
        Public oPriorAut_REF As RalmeVio.UB04.Section_REF
        Public oOriginalRefNumber_REF As RalmeVio.UB04.Section_REF
        Public oSpinalManipulationService_CR2 As RalmeVio.UB04.Section_CR2
        Public CliaId As RalmeVio.UB04.Section
        Public PatDefBox19 As RalmeVio.UB04.Section
        Public Diagnoses_HI As RalmeVio.UB04.Section_HI
        Public oAdmitDiagnos_HI As RalmeVio.UB04.Section_HI
        Public oMedicalRecord_REF As RalmeVio.UB04.Section_REF
        Public oRefProvData_NM1 As RalmeVio.UB04.Section_NM1
        Public RefData As RalmeVio.UB04.Section
        Public oAttendingProvider_NM1 As RalmeVio.UB04.Section_NM1
        Public oOperatingProvider_NM1 As RalmeVio.UB04.Section_NM1
        Public oOtherProvider_NM1 As RalmeVio.UB04.Section_NM1
        Public Insur24J As RalmeVio.UB04.Section
        Public oFacilityData_NM1 As RalmeVio.UB04.Section_NM1
        Public oFacilityAddress_N3 As RalmeVio.UB04.Section_N3
        Public oFacilityAddress2_N4 As RalmeVio.UB04.Section_N4
        Public oFacilityData_REF As RalmeVio.UB04.Section_REF
        Public oFacNPI_REFNPI As Section_REFNPI
        Public oFacSecData_REF As RalmeVio.UB04.Section_REF
        Public oSecondaryMedigap_SBR As RalmeVio.UB04.Section_SBR
        Public oPrimaryPaid_AMT As RalmeVio.UB04.Section_AMT
        Public oPatientPaid_AMT As RalmeVio.UB04.Section_AMT
        Public oSecondaryMedigap2_SBR As RalmeVio.UB04.Section_OI
        Public oSecondaryMedigapInsured As RalmeVio.UB04.Section_NM1
        Public oSecondaryInsuredAddress_N3 As RalmeVio.UB04.Section_N3
        Public oSecondaryInsuredAddress_N4 As RalmeVio.UB04.Section_N4
        Public oSecondaryMedigapInsurance As RalmeVio.UB04.Section_NM1
        Public oSecInsAddress_N3 As RalmeVio.UB04.Section_N3
        Public oSecInsCity_N4 As RalmeVio.UB04.Section_N4

        ''' <summary>
        ''' Must hold an array, possibly empty, before Write runs, because Write enumerates it and
        ''' reads its Length. An empty array still produces the start and end marker lines.
        ''' </summary>
        Public aServiceData() As RalmeVio.UB04.ServiceData

        Public oAnesthesia_NTE As RalmeVio.UB04.Section

        Public oTaxonomy_PRV As RalmeVio.UB04.Section_PRV
        ''' <summary>
        ''' Written only when the ISUSECHAR column of its rwBilledInsur row is true.
        ''' </summary>
        Public oProvCodeId As RalmeVio.UB04.Section_REF

        ''' <summary>
        ''' When this is set, Write also writes oConditionsIndicator_CRC right after it, so the two
        ''' are filled together.
        ''' </summary>
        Public oAmbulanceCertification_CR1 As RalmeVio.UB04.Section_CR1
        Public oConditionsIndicator_CRC As RalmeVio.UB04.Section_CRC

        Public oAmbPickupData_NM1 As RalmeVio.UB04.Section_NM1
        Public oAmbPickupAddress_N3 As RalmeVio.UB04.Section_N3
        Public oAmbPickupAddress_N4 As RalmeVio.UB04.Section_N4

        Public oAmbDropOffData_NM1 As RalmeVio.UB04.Section_NM1
        Public oAmbDropOffAddress_N3 As RalmeVio.UB04.Section_N3
        Public oAmbDropOffAddress_N4 As RalmeVio.UB04.Section_N4

        ''' <summary>
        ''' Builds a REF section for the provider's identifier that matches the patient's insurance
        ''' type, always typed Medicare_1C. It tries three sources in turn: the provider's PHYSIDS
        ''' row whose IDTYPE equals the plan's PB33 type, then the provider's commercial-type row,
        ''' then the provider's UPIN. It returns Nothing only when neither insurer id on the patient
        ''' row is positive.
        ''' </summary>
        Public Function NewPriInsId(ByVal IdProvider As Integer, ByVal rwPatient2 As DataRow,
                                    ByVal rwPhys As DataRow, ByVal sNameObj As String) As Section_REF
            Dim oInsPlan95 As RalmeVio.UB04.Section_REF = Nothing
            ' The trimmed UPIN is read up front because it is the last resort when no PHYSIDS row
            ' matches.
            Dim BillProvider_UPIN As String = CStr(rwPhys.Item("PROVUPIN")).Trim

            Dim IdPriInsur As Integer = rwPatient2.Item("PIIDINSUR")
            Dim IdSecInsur As Integer = rwPatient2.Item("SIIDINSUR")

            ' Both ids must be zero or negative to stop here; one positive id is enough to
            ' continue.
            If IdPriInsur < 1 And IdSecInsur < 1 Then Return Nothing

            Dim IdTypePlan As Integer
            ' The primary insurer takes precedence. For example, PIIDINSUR 3 with SIIDINSUR 7 uses
            ' plan 3, while PIIDINSUR 0 with SIIDINSUR 7 uses plan 7.
            If IdPriInsur > 0 Then IdTypePlan = IdPriInsur Else IdTypePlan = IdSecInsur

            ' The plan row's PB33 column sets which identifier type the provider number must
            ' carry.
            Dim rwPlan95 As DataRow = DM.Insur.GetRowById2(IdTypePlan)
            Dim IdTypePB33 As Integer = CInt(rwPlan95.Item("PB33"))

            ' Fetches every identifier row of the provider. The integer id is concatenated
            ' straight into the query text.
            Dim rwProv As DataView = DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)

            Dim rw As DataRowView
            Dim i As Integer
            Dim ProviderNumber_24K As String
            Dim ProviderNumber_33 As String
            Dim ProviderNumber_EREF As String
            Dim bFound As Boolean = False
            ' First pass: the first row whose IDTYPE equals the plan's PB33 type wins. Its CODE24K
            ' becomes cCode, and the code DM.InsTypePB33 maps to that type becomes the qualifier.
            For i = 0 To rwProv.Count - 1
                rw = rwProv.Item(i)
                If CInt(rw.Item("IDTYPE")) = IdTypePB33 Then
                    ProviderNumber_24K = CStr(rw.Item("CODE24K")).Trim
                    ProviderNumber_33 = CStr(rw.Item("CODE33")).Trim
                    ProviderNumber_EREF = CStr(rw.Item("CODEEREF")).Trim
                    bFound = True
                    oInsPlan95 = New Section_REF(MyParent, sNameObj)
                    oInsPlan95.nType = UB04.REF_Type.Medicare_1C
                    oInsPlan95.XXCode = DM.InsTypePB33.GetCodeById(IdTypePB33)
                    oInsPlan95.cCode = ProviderNumber_24K
                    Exit For
                End If
            Next
            ' Returning here keeps the commercial pass from replacing a match already found.
            If bFound Then Return oInsPlan95
            ' Second pass: for example, if the plan needs type 5 and the provider only has rows of
            ' type 2 and the commercial type, the commercial row's CODE24K is used with
            ' CodeCommercial.
            For i = 0 To rwProv.Count - 1
                rw = rwProv.Item(i)
                If CInt(rw.Item("IDTYPE")) = DM.InsTypePB33.IdCommercial Then
                    ProviderNumber_24K = CStr(rw.Item("CODE24K")).Trim
                    ProviderNumber_33 = CStr(rw.Item("CODE33")).Trim
                    ProviderNumber_EREF = CStr(rw.Item("CODEEREF")).Trim
                    oInsPlan95 = New Section_REF(MyParent, sNameObj)
                    oInsPlan95.nType = UB04.REF_Type.Medicare_1C
                    oInsPlan95.XXCode = DM.InsTypePB33.CodeCommercial
                    oInsPlan95.cCode = ProviderNumber_24K
                    bFound = True
                    Exit For
                End If
            Next

            ' Reached when neither pass matched, including when the provider has no PHYSIDS rows
            ' at all. The UPIN is then sent with the commercial qualifier.
            If Not bFound Then
                oInsPlan95 = New Section_REF(MyParent, sNameObj)
                oInsPlan95.nType = UB04.REF_Type.Medicare_1C
                oInsPlan95.XXCode = DM.InsTypePB33.CodeCommercial
                oInsPlan95.cCode = BillProvider_UPIN
            End If
            Return oInsPlan95
        End Function

        ''' <summary>
        ''' Builds a free-form REF section for the referring provider from the rwReferring row. It
        ''' returns Nothing when the row is Nothing or when LICENSE, REFLICENSE and PROVUPIN are all
        ''' empty after trimming.
        ''' </summary>
        Public Function GetRefData(sNameObj As String, rwReferring As DataRow, IdPriInsPB33Type As Integer) As Section
            If rwReferring Is Nothing Then Return Nothing
            Dim RefData As RalmeVio.UB04.Section = Nothing
            Dim LICENSE As String = CStr(rwReferring.Item("LICENSE")).Trim()
            Dim REFLICENSE As String = CStr(rwReferring.Item("REFLICENSE")).Trim()
            Dim PROVUPIN As String = CStr(rwReferring.Item("PROVUPIN")).Trim()
            Dim PROVNPI As String = CStr(rwReferring.Item("PROVNPI")).Trim()
            ' Example: all three empty gives Nothing, while only PROVUPIN filled goes on to build
            ' a section.
            If LICENSE = "" And REFLICENSE = "" And PROVUPIN = "" Then
                Return Nothing
            End If
            RefData = New Section(MyParent, sNameObj)
            ' Value holds the segment text in pieces: this head, then one "qualifier*value~" piece
            ' chosen below.
            RefData.Value.Add("REF*")
            ' IDLICTYPE picks both the qualifier and which of the three fields supplies the value.
            ' Most types take LICENSE, the UPIN type takes PROVUPIN, and the commercial type takes
            ' REFLICENSE.
            Dim IdTypeLic As Integer = rwReferring.Item("IDLICTYPE")
            Dim sReferen_REF As String = ""
            If IdTypeLic = DM.InsTypePB33.IdBlueCross Then
                RefData.Value.Add("1A*" & LICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdBlueShield Then
                RefData.Value.Add("1B*" & LICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdMedicaid Then
                RefData.Value.Add("1D*" & LICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdMedicaid9F Then
                RefData.Value.Add("9F*" & LICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdMedicaidZZ Then
                RefData.Value.Add("ZZ*" & LICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdMedicare Then
                RefData.Value.Add("1C*" & LICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdProviderUPIN Then
                RefData.Value.Add("1G*" & PROVUPIN & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdCommercial Then
                RefData.Value.Add("G2*" & REFLICENSE & "~")
                Return RefData
            ElseIf IdTypeLic = DM.InsTypePB33.IdStateLicense Then
                RefData.Value.Add("0B*" & LICENSE & "~")
                Return RefData
            Else
                If PROVUPIN <> "" Then
                    RefData.Value.Add("1G*" & PROVUPIN & "~")
                    Return RefData
                ElseIf LICENSE <> "" Then
                    RefData.Value.Add("1C*" & LICENSE & "~")
                    Return RefData
                ElseIf REFLICENSE <> "" Then
                    RefData.Value.Add("G2*" & REFLICENSE & "~")
                    Return RefData
                Else
                    Return RefData
                End If
            End If
        End Function

        ''' <summary>
        ''' Writes the claim's segments in output order, skipping every field that is Nothing. The
        ''' claim segment comes first, then the date segments in the order listed here, which
        ''' differs from their declaration order.
        ''' </summary>
        Public Sub Write(ByRef EW As RalmeVio.UB04.ExportDataWriter)
            If Not Claim_CLM Is Nothing Then Claim_CLM.Write(EW)
            If Not oDateCurIllness_DTP Is Nothing Then oDateCurIllness_DTP.Write(EW)
            If Not oDateLastSeen_DTP Is Nothing Then oDateLastSeen_DTP.Write(EW)
            If Not oDateAcuteMan_DTP Is Nothing Then oDateAcuteMan_DTP.Write(EW)
            If Not oDateFirstDate_DTP Is Nothing Then oDateFirstDate_DTP.Write(EW)
            If Not oDateAccident_DTP Is Nothing Then oDateAccident_DTP.Write(EW)
            If Not oDischargeTime_DTP Is Nothing Then oDischargeTime_DTP.Write(EW)
            If Not oStatementDates_DTP Is Nothing Then oStatementDates_DTP.Write(EW)
            If Not oDateHospFrom_DTP Is Nothing Then oDateHospFrom_DTP.Write(EW)
            If Not oClaimCodes_CL1 Is Nothing Then oClaimCodes_CL1.Write(EW)
            If Not oPaid_AMT Is Nothing Then oPaid_AMT.Write(EW)

            If Not oPriorAut_REF Is Nothing Then oPriorAut_REF.Write(EW)
            If Not oClaimControlNumber_REF Is Nothing Then oClaimControlNumber_REF.Write(EW)
            If Not CliaId Is Nothing Then CliaId.Write(EW)
            If Not PatDefBox19 Is Nothing Then PatDefBox19.Write(EW)
            If Not oSpinalManipulationService_CR2 Is Nothing Then oSpinalManipulationService_CR2.Write(EW)
            If Not oOriginalRefNumber_REF Is Nothing Then oOriginalRefNumber_REF.Write(EW)

            ' The conditions-indicator segment is tied to the certification segment and has no
            ' check of its own.
            If Not oAmbulanceCertification_CR1 Is Nothing Then
                oAmbulanceCertification_CR1.Write(EW)
                oConditionsIndicator_CRC.Write(EW)
            End If

            ' IsPrintRefID only moves RefData. When it is true, RefData comes before the medical
            ' record REF. When it is false, RefData comes after the referring provider NM1. The
            ' other segments in this block keep the same relative order either way.
            If IsPrintRefID Then
                If Not RefData Is Nothing Then RefData.Write(EW)
                If Not oMedicalRecord_REF Is Nothing Then oMedicalRecord_REF.Write(EW)
                If Not Diagnoses_HI Is Nothing Then Diagnoses_HI.Write(EW)
                If Not oAdmitDiagnos_HI Is Nothing Then oAdmitDiagnos_HI.Write(EW)
                If Not oAttendingProvider_NM1 Is Nothing Then oAttendingProvider_NM1.Write(EW)
                If Not oOperatingProvider_NM1 Is Nothing Then oOperatingProvider_NM1.Write(EW)
                If Not oOtherProvider_NM1 Is Nothing Then oOtherProvider_NM1.Write(EW)
                If Not oRefProvData_NM1 Is Nothing Then oRefProvData_NM1.Write(EW)
            Else
                If Not oMedicalRecord_REF Is Nothing Then oMedicalRecord_REF.Write(EW)
                If Not Diagnoses_HI Is Nothing Then Diagnoses_HI.Write(EW)
                If Not oAdmitDiagnos_HI Is Nothing Then oAdmitDiagnos_HI.Write(EW)
                If Not oAttendingProvider_NM1 Is Nothing Then oAttendingProvider_NM1.Write(EW)
                If Not oOperatingProvider_NM1 Is Nothing Then oOperatingProvider_NM1.Write(EW)
                If Not oOtherProvider_NM1 Is Nothing Then oOtherProvider_NM1.Write(EW)
                If Not oRefProvData_NM1 Is Nothing Then oRefProvData_NM1.Write(EW)
                If Not RefData Is Nothing Then RefData.Write(EW)
            End If

            ' Taxonomy comes next, then the facility name and address, then ambulance pickup and
            ' drop-off each as a name segment followed by its N3 and N4.
            If Not oTaxonomy_PRV Is Nothing Then oTaxonomy_PRV.Write(EW)
            If Not Insur24J Is Nothing Then Insur24J.Write(EW)
            If Not oFacilityData_NM1 Is Nothing Then oFacilityData_NM1.Write(EW)
            If Not oFacilityAddress_N3 Is Nothing Then oFacilityAddress_N3.Write(EW)
            If Not oFacilityAddress2_N4 Is Nothing Then oFacilityAddress2_N4.Write(EW)

            If Not oAmbPickupData_NM1 Is Nothing Then oAmbPickupData_NM1.Write(EW)
            If Not oAmbPickupAddress_N3 Is Nothing Then oAmbPickupAddress_N3.Write(EW)
            If Not oAmbPickupAddress_N4 Is Nothing Then oAmbPickupAddress_N4.Write(EW)

            If Not oAmbDropOffData_NM1 Is Nothing Then oAmbDropOffData_NM1.Write(EW)
            If Not oAmbDropOffAddress_N3 Is Nothing Then oAmbDropOffAddress_N3.Write(EW)
            If Not oAmbDropOffAddress_N4 Is Nothing Then oAmbDropOffAddress_N4.Write(EW)

            ' Facility identifiers follow, then secondary coverage. The payment CAS and AMT
            ' segments come before the secondary insured and the secondary insurer, each followed
            ' by its address.
            If Not oFacilityData_REF Is Nothing Then oFacilityData_REF.Write(EW)
            If Not oFacNPI_REFNPI Is Nothing Then oFacNPI_REFNPI.Write(EW)
            If Not oFacSecData_REF Is Nothing Then oFacSecData_REF.Write(EW)
            If Not oSecondaryMedigap_SBR Is Nothing Then oSecondaryMedigap_SBR.Write(EW)

            If Not oPrimaryPaid_CAS Is Nothing Then oPrimaryPaid_CAS.Write(EW)
            If Not oPrimaryPaid_AMT Is Nothing Then oPrimaryPaid_AMT.Write(EW)
            If Not oPatientPaid_AMT Is Nothing Then oPatientPaid_AMT.Write(EW)
            If Not oSecondaryMedigap2_SBR Is Nothing Then oSecondaryMedigap2_SBR.Write(EW)
            If Not oSecondaryMedigapInsured Is Nothing Then oSecondaryMedigapInsured.Write(EW)
            If Not oSecondaryInsuredAddress_N3 Is Nothing Then oSecondaryInsuredAddress_N3.Write(EW)
            If Not oSecondaryInsuredAddress_N4 Is Nothing Then oSecondaryInsuredAddress_N4.Write(EW)

            If Not oSecondaryMedigapInsurance Is Nothing Then oSecondaryMedigapInsurance.Write(EW)
            If Not oSecInsAddress_N3 Is Nothing Then oSecInsAddress_N3.Write(EW)
            If Not oSecInsCity_N4 Is Nothing Then oSecInsCity_N4.Write(EW)
            ' Marker lines bracket the service lines, and each service gets a 1-based "Item: n of
            ' total" line. For example, three services produce "1 of 3", "2 of 3" and "3 of 3"
            ' before each one's own Write.
            EW.WriteSec("--- Cycle4 Start ArrayServiceData ---", 4)
            Dim i As Integer = 0
            For Each oService As RalmeVio.UB04.ServiceData In Me.aServiceData
                i += 1
                EW.WriteSec("--- Cycle4 Item: " & i.ToString() & " of " & Me.aServiceData.Length.ToString & " ServiceData ---")
                oService.Write(EW)
            Next
            EW.WriteSec("--- Cycle4 End ArrayServiceData ---", 3)

            ' AndAlso keeps the billed-insurer row from being read when oProvCodeId is Nothing.
            ' CBool turns the ISUSECHAR column value into the switch that decides whether the
            ' segment is written.
            If oProvCodeId IsNot Nothing AndAlso CBool(oProvCodeId.rwBilledInsur.Item("ISUSECHAR")) Then oProvCodeId.Write(EW)
            ' The note segment is written last, after all service lines.
            If Not oAnesthesia_NTE Is Nothing Then oAnesthesia_NTE.Write(EW)
        End Sub

    End Class

    Partial Public Class ServiceData



        ''' <summary>
        ''' Stays empty until the constructor stores the caller's name.
        ''' </summary>
        Public NameObj As String = ""

        ''' <summary>
        ''' Stores the file-level object and the name given by the caller.
        ''' </summary>
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

End Class
