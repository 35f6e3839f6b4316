' Builds and writes the claim-level segments of an EB5010 export, plus the container for one
' service line's segments. NewPriInsId picks a provider identifier REF from PHYSIDS rows for the
' patient's insurance type, falling back to the commercial type and then to the physician UPIN.
' GetRefData turns a referring-provider row into a REF section whose qualifier depends on its
' license type. Write sends the claim sections to the writer in a fixed order, skipping those left
' Nothing, then writes every ServiceData item between marker lines, then the conditional provider
' code and the anesthesia note.
Option Strict Off
Option Explicit On

Partial Public Class EB5010
    Partial Public Class ClaimData

        ''' <summary>
        ''' Returns Nothing only when the patient row has no positive insurance id; otherwise it
        ''' always returns a Medicare_1C REF, searched in three tiers: the insurance's own type,
        ''' then the commercial type, then the UPIN from rwPhys.
        ''' </summary>
        Public Function NewPriInsId(ByVal IdProvider As Integer, ByVal rwPatient2 As DataRow, ByVal rwPhys As DataRow, ByVal sNameObj As String) As Section_REF
            Dim sProvUpin As String = CStr(rwPhys("PROVUPIN")).Trim
            Dim idInsur1 As Integer
            Dim idInsur2 As Integer

            idInsur1 = CInt(rwPatient2("PIIDINSUR"))
            idInsur2 = CInt(rwPatient2("SIIDINSUR"))

            ' And evaluates both sides, so the early exit happens only when neither id is
            ' positive; for example PIIDINSUR 0 and SIIDINSUR 7 continues with 7.
            If idInsur1 < 1 And idInsur2 < 1 Then
                Return Nothing
            End If

            Dim idInsur As Integer = 0
            ' The primary insurance wins whenever it is positive, so 5 and 7 give 5; the secondary
            ' is used only when the primary is below 1.
            If idInsur1 > 0 Then idInsur = idInsur1 Else idInsur = idInsur2

            Dim drInsur = DM.Insur.GetRowById2(idInsur)

            Dim nI As Integer
            Dim rows As DataView
            Dim row As DataRowView
            Dim oRefSV As EB5010.Section_REF = Nothing


            Dim flFound As Boolean

            Dim sCode24k As String
            Dim sCode33 As String
            Dim sReffType As String

            ' The PB33 column of the chosen insurance row is the type id matched against
            ' PHYSIDS.IDTYPE in the first pass.
            Dim IdProviderInsType As Integer = CInt(drInsur("PB33"))
            ' The provider id is concatenated into the query as integer text; an empty result
            ' makes both loops skip and leads to the UPIN fallback.
            rows = DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)

            flFound = False
            '>> FIRST try to use insurance type as stated in insurance table
            For nI = 0 To rows.Count - 1
                row = rows.Item(nI)
                If CInt(row("IDTYPE")) = IdProviderInsType Then
                    sCode24k = CStr(row("CODE24K")).Trim
                    sCode33 = CStr(row("CODE33")).Trim
                    sReffType = CStr(row("CODEEREF")).Trim
                    flFound = True
                    oRefSV = New RalmeVio.EB5010.Section_REF(MyParent, sNameObj)
                    oRefSV.nType = RalmeVio.EB5010.REF_Type.Medicare_1C
                    oRefSV.XXCode = Main.DM.InsTypePB33.GetCodeById(IdProviderInsType)
                    oRefSV.cCode = sCode24k
                    Exit For
                End If
            Next
            If flFound Then
                Return oRefSV
            End If
            '>> if not found type, then try to use Commercial type
            For nI = 0 To rows.Count - 1
                row = rows.Item(nI)
                If CInt(row("IDTYPE")) = Main.DM.InsTypePB33.IdCommercial Then
                    sCode24k = CStr(row("CODE24K")).Trim
                    sCode33 = CStr(row("CODE33")).Trim
                    sReffType = CStr(row("CODEEREF")).Trim
                    oRefSV = New RalmeVio.EB5010.Section_REF(MyParent, sNameObj)
                    oRefSV.nType = RalmeVio.EB5010.REF_Type.Medicare_1C
                    oRefSV.XXCode = Main.DM.InsTypePB33.CodeCommercial
                    oRefSV.cCode = sCode24k
                    flFound = True
                    Exit For
                End If
            Next
            ' Final fallback when neither pass matched: the commercial code is paired with the
            ' physician UPIN read at the top, so the function never returns Nothing past the
            ' insurance check.
            If Not flFound Then
                oRefSV = New RalmeVio.EB5010.Section_REF(MyParent, sNameObj)
                oRefSV.nType = RalmeVio.EB5010.REF_Type.Medicare_1C
                oRefSV.XXCode = Main.DM.InsTypePB33.CodeCommercial
                oRefSV.cCode = sProvUpin
            End If

            Return oRefSV
        End Function

        ''' <summary>
        ''' Returns Nothing when rwReferring is missing or its LICENSE, REFLICENSE and PROVUPIN are
        ''' all blank; otherwise returns a Section whose Value list holds "REF*" followed by one
        ''' qualifier*value~ entry.
        ''' </summary>
        Public Function GetRefData(ByVal sNameObj As String, ByVal rwReferring As DataRow, ByVal IdPriInsPB33Type As Integer) As Section
            Dim newCod As Section = Nothing
            If rwReferring Is Nothing Then
                Return Nothing
            End If

            newCod = Nothing

            Dim LICENSE1 As String = CStr(rwReferring("LICENSE")).Trim
            Dim REFLICENSE As String = CStr(rwReferring("REFLICENSE")).Trim
            Dim sRefUpin As String = CStr(rwReferring("PROVUPIN")).Trim
            Dim sNPI As String = CStr(rwReferring("PROVNPI")).Trim
            ' Only the three identifiers decide whether a section is built; PROVNPI plays no part
            ' in this test.
            If LICENSE1.Trim = "" And REFLICENSE.Trim = "" And sRefUpin.Trim = "" Then
                Return Nothing
            Else
                newCod = New RalmeVio.EB5010.Section(MyParent, sNameObj)
                newCod.Value.Add("REF*")
                ' IDLICTYPE is compared with the type ids in order, and the first match picks both
                ' the qualifier and the field. Provider-UPIN uses PROVUPIN, commercial uses
                ' REFLICENSE, and every other known type uses LICENSE; for example IdMedicare with
                ' LICENSE "123" gives "REF*" then "1C*123~".
                Dim IdREFLICTYPE As Integer = CInt(rwReferring("IDLICTYPE"))
                If IdREFLICTYPE = Main.DM.InsTypePB33.IdBlueCross Then
                    newCod.Value.Add("1A*" & LICENSE1 & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdBlueShield Then
                    newCod.Value.Add("1B*" & LICENSE1 & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdMedicaid Then
                    newCod.Value.Add("1D*" & LICENSE1 & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdMedicaid9F Then
                    newCod.Value.Add("9F*" & LICENSE1 & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdMedicaidZZ Then
                    newCod.Value.Add("ZZ*" & LICENSE1 & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdMedicare Then
                    newCod.Value.Add("1C*" & LICENSE1 & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdProviderUPIN Then
                    newCod.Value.Add("1G*" & sRefUpin & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdCommercial Then
                    newCod.Value.Add("G2*" & REFLICENSE & "~")
                ElseIf IdREFLICTYPE = Main.DM.InsTypePB33.IdStateLicense Then
                    newCod.Value.Add("0B*" & LICENSE1 & "~")
                Else
                    ' For an unknown type the fields are tried by priority: UPIN under 1G, then
                    ' LICENSE under 1C, then REFLICENSE under G2. With only REFLICENSE "R9" set,
                    ' the entry is "G2*R9~", and the blank check above ensures one of these
                    ' branches adds a value.
                    If sRefUpin <> "" Then
                        newCod.Value.Add("1G*" & sRefUpin & "~")
                    ElseIf LICENSE1 <> "" Then
                        newCod.Value.Add("1C*" & LICENSE1 & "~")
                    ElseIf REFLICENSE <> "" Then
                        newCod.Value.Add("G2*" & REFLICENSE & "~")
                    End If
                End If
            End If
            Return newCod
        End Function
        ''' <summary>
        ''' Each claim section writes itself to EW in the order listed here, and any section left
        ''' Nothing is skipped, so the output order follows the statement order rather than the
        ''' order in which sections were filled.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)

            If Claim_CLM IsNot Nothing Then Claim_CLM.Write(EW)
            If oEPDST_CRC IsNot Nothing Then oEPDST_CRC.Write(EW)
            If oDateCurIllness_DTP IsNot Nothing Then oDateCurIllness_DTP.Write(EW)
            If oXRayDate_DTP IsNot Nothing Then oXRayDate_DTP.Write(EW)
            If oDateLastSeen_DTP IsNot Nothing Then oDateLastSeen_DTP.Write(EW)
            If oDateAcuteMan_DTP IsNot Nothing Then oDateAcuteMan_DTP.Write(EW)
            If oDateFirstDate_DTP IsNot Nothing Then oDateFirstDate_DTP.Write(EW)
            If oDateAccident_DTP IsNot Nothing Then oDateAccident_DTP.Write(EW)
            If oDateHospFrom_DTP IsNot Nothing Then oDateHospFrom_DTP.Write(EW)
            If oDateHospTo_DTP IsNot Nothing Then oDateHospTo_DTP.Write(EW)
            If oPaid_AMT IsNot Nothing Then oPaid_AMT.Write(EW)
            If oClaimSuppInfo_PWK IsNot Nothing Then oClaimSuppInfo_PWK.Write(EW)

            If oPriorAut_REF IsNot Nothing Then oPriorAut_REF.Write(EW)
            If CliaId IsNot Nothing Then CliaId.Write(EW)
            If oOriginalRefNumber_REF IsNot Nothing Then oOriginalRefNumber_REF.Write(EW)

            If oPatDefBox19_NTE IsNot Nothing Then oPatDefBox19_NTE.Write(EW)

            ' The conditions indicator is written only inside this branch, so it appears directly
            ' after the ambulance certification and never on its own.
            If oAmbulanceCertification_CR1 IsNot Nothing Then
                oAmbulanceCertification_CR1.Write(EW)
                oConditionsIndicator_CRC.Write(EW)
            End If

            If oSpinalManipulationService_CR2 IsNot Nothing Then oSpinalManipulationService_CR2.Write(EW)
            If oHeight_MEA IsNot Nothing Then oHeight_MEA.Write(EW)

            ' IsPrintRefID changes only where RefData goes: it comes before the medical record
            ' REF, diagnoses and referring NM1 when set, and after them otherwise.
            If EB5010.IsPrintRefID Then
                If RefData IsNot Nothing Then RefData.Write(EW)
                If oMedicalRecord_REF IsNot Nothing Then oMedicalRecord_REF.Write(EW)
                If Diagnoses_HI IsNot Nothing Then Diagnoses_HI.Write(EW)
                If oRefProvData_NM1 IsNot Nothing Then oRefProvData_NM1.Write(EW)
            Else
                If oMedicalRecord_REF IsNot Nothing Then oMedicalRecord_REF.Write(EW)
                If Diagnoses_HI IsNot Nothing Then Diagnoses_HI.Write(EW)
                If oRefProvData_NM1 IsNot Nothing Then oRefProvData_NM1.Write(EW)
                If RefData IsNot Nothing Then RefData.Write(EW)
            End If


            If oRendProvData IsNot Nothing Then oRendProvData.Write(EW)
            If oClaimTaxonomy_PRV IsNot Nothing Then oClaimTaxonomy_PRV.Write(EW)
            If Insur24J IsNot Nothing Then Insur24J.Write(EW)
            If oFacilityData_NM1 IsNot Nothing Then oFacilityData_NM1.Write(EW)
            If oFacilityAddress_N3 IsNot Nothing Then oFacilityAddress_N3.Write(EW)
            If oFacilityAddress2_N4 IsNot Nothing Then oFacilityAddress2_N4.Write(EW)

            If oAmbPickupData_NM1 IsNot Nothing Then oAmbPickupData_NM1.Write(EW)
            If oAmbPickupAddress_N3 IsNot Nothing Then oAmbPickupAddress_N3.Write(EW)
            If oAmbPickupAddress_N4 IsNot Nothing Then oAmbPickupAddress_N4.Write(EW)
            If oAmbDropOffData_NM1 IsNot Nothing Then oAmbDropOffData_NM1.Write(EW)
            If oAmbDropOffAddress_N3 IsNot Nothing Then oAmbDropOffAddress_N3.Write(EW)
            If oAmbDropOffAddress_N4 IsNot Nothing Then oAmbDropOffAddress_N4.Write(EW)

            If oFacilityData_REF IsNot Nothing Then oFacilityData_REF.Write(EW)
            If oFacNPI_REFNPI IsNot Nothing Then oFacNPI_REFNPI.Write(EW)
            If oSVProvData_NM1 IsNot Nothing Then oSVProvData_NM1.Write(EW)
            If oRefSVProvUpin_REFNPI IsNot Nothing Then oRefSVProvUpin_REFNPI.Write(EW)
            If oSecondaryMedigap_SBR IsNot Nothing Then oSecondaryMedigap_SBR.Write(EW)
            If oPrimaryPaid_CAS IsNot Nothing Then oPrimaryPaid_CAS.Write(EW)
            If oPrimaryPaid_AMT IsNot Nothing Then oPrimaryPaid_AMT.Write(EW)
            If oPatientPaid_AMT IsNot Nothing Then oPatientPaid_AMT.Write(EW)
            If oSecondaryMedigap2_SBR IsNot Nothing Then oSecondaryMedigap2_SBR.Write(EW)
            If oSecondaryMedigapInsured IsNot Nothing Then oSecondaryMedigapInsured.Write(EW)
            If oSecondaryInsuredAddress_N3 IsNot Nothing Then oSecondaryInsuredAddress_N3.Write(EW)
            If oSecondaryInsuredAddress_N4 IsNot Nothing Then oSecondaryInsuredAddress_N4.Write(EW)
            If oSecondaryMedigapInsurance IsNot Nothing Then oSecondaryMedigapInsurance.Write(EW)
            If oSecInsAddress_N3 IsNot Nothing Then oSecInsAddress_N3.Write(EW)
            If oSecInsCity_N4 IsNot Nothing Then oSecInsCity_N4.Write(EW)

            ' Marker lines bracket the service loop; the item lines number from 1, so a claim with
            ' three lines writes "Item: 1 of 3" through "Item: 3 of 3".
            EW.WriteSec("--- Cycle4 Start ArrayServiceData ---", 4)
            Dim k As Integer = 0
            ' Service lines are written in array order, each through its own Write, between the
            ' claim-level provider sections and the trailing provider code and anesthesia note.
            For Each oServiceData As ServiceData In aServiceData
                k += 1
                EW.WriteSec("--- Cycle4 Item: " & k.ToString & " of " & aServiceData.Length.ToString & " ServiceData ---")
                oServiceData.Write(EW)
            Next
            EW.WriteSec("--- Cycle4 End ArrayServiceData ---", 3)

            If Not oProvCodeId Is Nothing Then
                ' The provider code section is written only when the ISUSECHAR flag on its
                ' billed-insurance row converts to True; otherwise it is skipped even though the
                ' object exists.
                If CBool(oProvCodeId.rwBilledInsur("ISUSECHAR")) Then
                    oProvCodeId.Write(EW)
                End If
            End If

            ' The claim-level anesthesia note is the last thing written, after all service lines.
            If oAnesthesia_NTE IsNot Nothing Then oAnesthesia_NTE.Write(EW)

        End Sub
    End Class

    Partial Public Class ServiceData
        ''' <summary>
        ''' Holds the section objects for one service line, such as the LX counter, SV1 service,
        ''' dates, NDC data, adjudication, certification and form answers, together with the owning
        ''' file data and an object name.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public ServiceSys_LX As Section_LX
        Public ServiceData_SV1 As Section_SV1
        Public oHospice_CRC As Section_CRC
        Public oPatientResponsibilty_CAS As Section_CAS
        Public Date_DTP As Section_DTP
        Public oServiceApprovedAmount_AMT As Section_AMT
        Public oOrderingProvider_NM1 As RalmeVio.EB5010.Section
        Public oOrderingProviderAdddress_N3 As Section_N3
        Public oOrderingProviderAdddress_N4 As Section_N4
        Public OrdProvider2 As RalmeVio.EB5010.Section
        Public oRenderingProvider As RalmeVio.EB5010.Section
        Public oNDCData_LIN As Section_LIN
        Public oNDCData_CTP As Section_CTP
        Public oRXData_REF As Section_REF
        Public oData_SVD As Section_SVD
        Public oData_CAS As RalmeVio.EB5010.Section_CAS
        Public oDatePrimaryPaid_DTP As RalmeVio.EB5010.Section_DTP
        Public oServiceLineNote_NTE As RalmeVio.EB5010.Section_NTE
        Public oPatientCount_QTY As RalmeVio.EB5010.Section
        Public oAnesthesia_NTE As RalmeVio.EB5010.Section_NTE
        Public oCMNIndicator_PWK As Section_PWK
        Public oDMECert_CR3 As Section_CR3
        Public oCRCCert_CRC As Section_CRC
        Public oRecert_DTP As Section_DTP
        Public oInitial_DTP As Section_DTP
        Public oPhysicianSign_DTP As Section_DTP
        Public oOrdProviderPhone_PER As Section_PER
        Public oFormID_LQ As RalmeVio.EB5010.Section
        Public oQues1A_FRM As RalmeVio.EB5010.Section
        Public oQues1B_FRM As RalmeVio.EB5010.Section
        Public oQues1C_FRM As RalmeVio.EB5010.Section
        Public oQues2_FRM As RalmeVio.EB5010.Section
        Public oQues3_FRM As RalmeVio.EB5010.Section
        Public oQues4_FRM As RalmeVio.EB5010.Section
        Public oQues5_FRM As RalmeVio.EB5010.Section
        Public oQues6A_FRM As RalmeVio.EB5010.Section
        Public oQues6B_FRM As RalmeVio.EB5010.Section
        Public oQues6C_FRM As RalmeVio.EB5010.Section
        Public oQues7_FRM As RalmeVio.EB5010.Section
        Public oQues8_FRM As RalmeVio.EB5010.Section
        Public oQues9_FRM As RalmeVio.EB5010.Section
        Public oSuperVisingProvider_NM1 As Section_NM1

        ''' <summary>
        ''' Stores only the parent and the name; every section field stays Nothing until it is
        ''' assigned.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
    End Class

End Class
