' Builds and writes the claim-level part of an electronic claim file. The ClaimData methods turn
' patient, provider and insurance data rows into REF identifier sections. Write then emits the
' claim's populated sections in a fixed order, followed by one ServiceData block per service line.
' ServiceData holds the line-level sections for one service and keeps a reference to the
' file-level parent object.
Partial Public Class EB_Clearinghouse

    Partial Public Class ClaimData

        ''' <summary>
        ''' Builds a REF section for the provider. The insurance's PB33 type selects a matching
        ''' PHYSIDS row, and its CODE24K is used. Failing that, the provider's commercial-type row
        ''' is used. Failing both, the provider's PROVUPIN is used. Every result gets nType
        ''' Medicare_1C; only XXCode and cCode differ by path.
        ''' </summary>
        Public Function NewPriInsId(ByVal IdProvider As Integer, ByVal rwPatient2 As DataRow, ByVal rwPhys As DataRow, ByVal sNameObj As String) As Section_REF
            Dim oPriInsId As Section_REF = Nothing
            ' Read before the early return but only used in the last fallback.
            Dim sPriInsId As String = CType(rwPhys("PROVUPIN"), String).Trim

            Dim PIIDINSUR As Integer = rwPatient2("PIIDINSUR")
            Dim SIIDINSUR As Integer = rwPatient2("SIIDINSUR")
            ' Returns Nothing only when neither the primary nor the secondary insurance id is
            ' positive. For example, PIIDINSUR=0 and SIIDINSUR=7 continues and uses insurance 7.
            If PIIDINSUR < 1 And SIIDINSUR < 1 Then Return Nothing

            Dim nIdInsurance As Integer
            If PIIDINSUR > 0 Then
                nIdInsurance = PIIDINSUR
            Else
                nIdInsurance = SIIDINSUR
            End If

            ' The insurance row's PB33 column is the type id that PHYSIDS.IDTYPE is compared
            ' against below.
            Dim rwInsurance As DataRow = Main.DM.Insur.GetRowById2(nIdInsurance)
            Dim IdPriInsPB33 As Integer = rwInsurance.Item("PB33")

            ' Loads every identifier row stored for this provider, each tagged with an IDTYPE.
            Dim dv As DataView = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" + IdProvider.ToString)

            Dim rw As DataRowView
            Dim Code24K As String
            Dim Code33 As String
            Dim CodeEREF As String
            Dim bFound As Boolean = False
            For Each rw In dv
                Dim IdType As Integer = CInt(rw("IDTYPE"))
                ' The first row whose type matches the insurance's PB33 type wins, and the loop
                ' stops there.
                If IdType = IdPriInsPB33 Then
                    Code24K = CType(rw("CODE24K"), String).Trim
                    Code33 = CType(rw("CODE33"), String).Trim
                    CodeEREF = CType(rw("CODEEREF"), String).Trim
                    bFound = True
                    oPriInsId = New Section_REF(MyParent, sNameObj)
                    oPriInsId.nType = REF_Type.Medicare_1C
                    ' On this path XXCode is the code of the insurance's own PB33 type. Both
                    ' fallbacks use the commercial code instead.
                    oPriInsId.XXCode = Main.DM.InsTypePB33.GetCodeById(IdPriInsPB33)
                    oPriInsId.cCode = Code24K
                    Exit For
                End If
            Next
            If bFound Then
                Return oPriInsId

            Else
                ' Second pass over the same rows, used only when no row matched the insurance's
                ' type. It looks for the provider's commercial identifier.
                For Each rw In dv
                    Dim IdType As Integer = CInt(rw("IDTYPE"))
                    If IdType = Main.DM.InsTypePB33.IdCommercial Then
                        Code24K = CType(rw("CODE24K"), String).Trim
                        Code33 = CType(rw("CODE33"), String).Trim
                        CodeEREF = CType(rw("CODEEREF"), String).Trim
                        oPriInsId = New Section_REF(MyParent, sNameObj)
                        oPriInsId.nType = REF_Type.Medicare_1C
                        oPriInsId.XXCode = Main.DM.InsTypePB33.CodeCommercial
                        oPriInsId.cCode = Code24K
                        bFound = True
                        Exit For
                    End If
                Next
                ' No commercial row either, so the provider's UPIN fills cCode. This branch always
                ' returns a section, even when the UPIN is blank.
                If Not bFound Then
                    oPriInsId = New Section_REF(MyParent, sNameObj)
                    oPriInsId.nType = REF_Type.Medicare_1C
                    oPriInsId.XXCode = Main.DM.InsTypePB33.CodeCommercial
                    oPriInsId.cCode = sPriInsId
                End If
            End If

            Return oPriInsId

        End Function

        ''' <summary>
        ''' Builds a raw REF segment for the referring provider as text pieces: "REF*" followed by
        ''' "qualifier*value~". The row's IDLICTYPE picks the qualifier and which column supplies
        ''' the value.
        ''' </summary>
        Public Function GetRefData(ByVal sNameObj As String, ByVal rwReferring As DataRow, ByVal IdPriInsPB33Type As Integer) As Section
            If rwReferring Is Nothing Then Return Nothing
            Dim oPriInsId As Section = Nothing

            Dim sLicence As String = CType(rwReferring("LICENSE"), String).Trim
            Dim sRefLic As String = CType(rwReferring("REFLICENSE"), String).Trim
            Dim sUpin As String = CType(rwReferring("PROVUPIN"), String).Trim
            Dim sNPI As String = CType(rwReferring("PROVNPI"), String).Trim

            ' Nothing is returned only when LICENSE, REFLICENSE and PROVUPIN are all blank. The
            ' type chosen below can still point at a blank column; IdBlueCross with an empty
            ' LICENSE yields "REF*" and "1A*~".
            If sLicence = "" And sRefLic = "" And sUpin = "" Then Return Nothing

            oPriInsId = New Section(MyParent, sNameObj)
            Dim re As Integer
            oPriInsId.Value.Add("REF*")
            ' Each branch returns at once. Most types take LICENSE, but IdProviderUPIN takes
            ' PROVUPIN and IdCommercial takes REFLICENSE. For example, IdMedicaid with LICENSE
            ' "X1" gives "1D*X1~".
            re = CInt(rwReferring("IDLICTYPE"))
            If re = Main.DM.InsTypePB33.IdBlueCross Then
                oPriInsId.Value.Add("1A*" & sLicence & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdBlueShield Then
                oPriInsId.Value.Add("1B*" & sLicence & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdMedicaid Then
                oPriInsId.Value.Add("1D*" & sLicence & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdMedicaid9F Then
                oPriInsId.Value.Add("9F*" & sLicence & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdMedicaidZZ Then
                oPriInsId.Value.Add("ZZ*" & sLicence & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdMedicare Then
                oPriInsId.Value.Add("1C*" & sLicence & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdProviderUPIN Then
                oPriInsId.Value.Add("1G*" & sUpin & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdCommercial Then
                oPriInsId.Value.Add("G2*" & sRefLic & "~")
                Return oPriInsId

            ElseIf re = Main.DM.InsTypePB33.IdStateLicense Then
                oPriInsId.Value.Add("0B*" & sLicence & "~")
                Return oPriInsId
            End If

            ' Reached only when IDLICTYPE matches none of the known types. The first non-blank
            ' value is used, in the order UPIN as 1G, LICENSE as 1C, REFLICENSE as G2.
            If sUpin <> "" Then
                oPriInsId.Value.Add("1G*" & sUpin & "~")
                Return oPriInsId
            ElseIf sLicence <> "" Then
                oPriInsId.Value.Add("1C*" & sLicence & "~")
                Return oPriInsId
            ElseIf sRefLic <> "" Then
                oPriInsId.Value.Add("G2*" & sRefLic & "~")
                Return oPriInsId
            Else
                Return oPriInsId
            End If

        End Function

        ''' <summary>
        ''' Sections reach the writer in exactly the order of these calls, so reordering lines
        ''' changes the output order. Most sections are written only when they are not Nothing.
        ''' </summary>
        Public Sub Write(ByRef EW As EB_Clearinghouse.ExportDataWriter)
            If Claim_CLM IsNot Nothing Then Claim_CLM.Write(EW)
            If oDateHospFrom_DTP IsNot Nothing Then oDateHospFrom_DTP.Write(EW)
            If oDateHospTo_DTP IsNot Nothing Then oDateHospTo_DTP.Write(EW)
            If oDateCurIllness_DTP IsNot Nothing Then oDateCurIllness_DTP.Write(EW)
            If oDateLastSeen_DTP IsNot Nothing Then oDateLastSeen_DTP.Write(EW)
            If oDateAcuteMan_DTP IsNot Nothing Then oDateAcuteMan_DTP.Write(EW)
            If oDateFirstDate_DTP IsNot Nothing Then oDateFirstDate_DTP.Write(EW)
            If oDateAccident_DTP IsNot Nothing Then oDateAccident_DTP.Write(EW)
            If oPaid_AMT IsNot Nothing Then oPaid_AMT.Write(EW)
            If oPriorAut_REF IsNot Nothing Then oPriorAut_REF.Write(EW)
            If CliaId IsNot Nothing Then CliaId.Write(EW)
            If PatDefBox19 IsNot Nothing Then PatDefBox19.Write(EW)
            If oSpinalManipulationService_CR2 IsNot Nothing Then oSpinalManipulationService_CR2.Write(EW)
            If oOriginalRefNumber_REF IsNot Nothing Then oOriginalRefNumber_REF.Write(EW)

            'CR1 - CR2 - CRC
            If oAmbulanceCertification_CR1 IsNot Nothing Then
                oAmbulanceCertification_CR1.Write(EW)
                oChiropracticCertification_CR2.Write(EW)
                oConditionsIndicator_CRC.Write(EW)
            End If

            ' IsPrintRefID only decides where RefData goes. It comes before the medical record,
            ' diagnoses and referring-provider NM1 when set, and after them otherwise. The same
            ' four sections are written either way.
            If IsPrintRefID Then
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
            If oTaxonomy_PRV IsNot Nothing Then oTaxonomy_PRV.Write(EW)
            If SuperViser2 IsNot Nothing Then SuperViser2.Write(EW)
            If Insur24J IsNot Nothing Then Insur24J.Write(EW)
            If oFacilityData_NM1 IsNot Nothing Then oFacilityData_NM1.Write(EW)
            If oFacilityAddress_N3 IsNot Nothing Then oFacilityAddress_N3.Write(EW)
            If oFacilityAddress2_N4 IsNot Nothing Then oFacilityAddress2_N4.Write(EW)
            If oFacilityData_REF IsNot Nothing Then oFacilityData_REF.Write(EW)
            If oFacNPI_REFNPI IsNot Nothing Then oFacNPI_REFNPI.Write(EW)
            If oFacSecData_REF IsNot Nothing Then oFacSecData_REF.Write(EW)
            If oSVProvData_NM1 IsNot Nothing Then oSVProvData_NM1.Write(EW)
            If oRefSVProvUpin_REFNPI IsNot Nothing Then oRefSVProvUpin_REFNPI.Write(EW)
            If oSecondaryMedigap_SBR IsNot Nothing Then oSecondaryMedigap_SBR.Write(EW)
            If oClaimAllowedAmount_AMT IsNot Nothing Then oClaimAllowedAmount_AMT.Write(EW)
            If oClaimApprovedAmount_AMT IsNot Nothing Then oClaimApprovedAmount_AMT.Write(EW)

            ' The primary payer's CAS adjustments come between the approved amount and the primary
            ' paid AMT.
            If oPrimaryPaid_CAS IsNot Nothing Then oPrimaryPaid_CAS.Write(EW)

            If oPrimaryPaid_AMT IsNot Nothing Then oPrimaryPaid_AMT.Write(EW)
            If oPatientPaid_AMT IsNot Nothing Then oPatientPaid_AMT.Write(EW)

            If oSecondaryBirthDate_DMG IsNot Nothing Then oSecondaryBirthDate_DMG.Write(EW)

            If oSecondaryMedigap2_SBR IsNot Nothing Then oSecondaryMedigap2_SBR.Write(EW)
            If oSecondaryMedigapInsured IsNot Nothing Then oSecondaryMedigapInsured.Write(EW)
            If oSecondaryMedigapInsurance IsNot Nothing Then oSecondaryMedigapInsurance.Write(EW)
            If oSecInsAddress_N3 IsNot Nothing Then oSecInsAddress_N3.Write(EW)
            If oSecInsCity_N4 IsNot Nothing Then oSecInsCity_N4.Write(EW)


            ' Marker lines bracket the service-line loop. Items are numbered from 1 against the
            ' array length, so three lines produce "Item: 1 of 3" through "Item: 3 of 3".
            EW.WriteSec("--- Cycle4 Start ArrayServiceData ---", 4)
            Dim nItem As Integer = 0
            For Each lServData As ServiceData In aServiceData
                nItem += 1
                EW.WriteSec("--- Cycle4 Item: " + nItem.ToString + " of " + aServiceData.Length.ToString + " ServiceData ---")
                lServData.Write(EW)
            Next
            EW.WriteSec("--- Cycle4 End ArrayServiceData ---", 3)

            ' The provider code section comes after all service lines. It is written only when the
            ' billed insurer row's ISUSECHAR flag is true.
            If oProvCodeId IsNot Nothing Then
                If CType(oProvCodeId.rwBilledInsur("ISUSECHAR"), Boolean) Then
                    oProvCodeId.Write(EW)
                End If
            End If

            ' The anesthesia note is the last claim-level section written.
            If oAnesthesia_NTE IsNot Nothing Then oAnesthesia_NTE.Write(EW)

        End Sub

    End Class ' ClaimData

    Partial Public Class ServiceData
        ''' <summary>
        ''' Holds the sections of one service line. All section fields start as Nothing.
        ''' </summary>
        Public MyParent As EB_Clearinghouse.ElectronicFileData
        Public ServiceSys_LX As Section_LX
        Public ServiceData_SV1 As Section_SV1
        Public oPatientResponsibilty_CAS As Section_CAS
        Public Date_DTP As Section_DTP
        Public oServiceApprovedAmount_AMT As Section_AMT

        ''' <summary>
        ''' Two ordering-provider sections held as generic Sections rather than a typed segment
        ''' class.
        ''' </summary>
        Public OrdProvider As Section
        Public OrdProvider2 As Section

        Public oRenderingProvider As Section

        Public oNDCData_LIN As Section_LIN
        Public oNDCData_CTP As Section_CTP
        Public oData_SVD As Section_SVD
        Public oData_CAS As Section_CAS
        Public oDatePrimaryPaid_DTP As Section_DTP

        Public oServiceLineNote_NTE As Section_NTE
        Public oAnesthesia_NTE As Section_NTE

        ''' <summary>
        ''' Only the parent and the name are set; every section field stays Nothing until assigned.
        ''' </summary>
        Public Sub New(ByVal lMyParent As EB_Clearinghouse.ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' The field initializer runs before the constructor body, so the constructor's sNameObj
        ''' always replaces this empty default.
        ''' </summary>
        Public NameObj As String = ""


    End Class ' ServiceData

End Class
