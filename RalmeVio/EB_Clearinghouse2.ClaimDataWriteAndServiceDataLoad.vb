' Builds the segments of an electronic claim from database rows and writes them out in a fixed
' order. ClaimData.NewPriInsId picks a provider reference number by matching the payer's PB33 type
' against the provider's PHYSIDS rows. GetRefData turns a referring provider's license type into a
' qualified REF segment. ClaimData.Write sends each non-null section to the ExportDataWriter, then
' writes every ServiceData in aServiceData between marker lines. ServiceData.Load fills one
' service line: SV1 with diagnosis pointers, modifiers and units or minutes, optional NDC LIN/CTP,
' SVD/CAS/DTP for secondary claims, and ordering and rendering provider NM1 text. Load has to run
' before that line is written, because the sections it creates start out as Nothing.
Partial Public Class EB_Clearinghouse2

    Partial Public Class ClaimData


        '//REF
        '   Loop 2010BA NM1*8* Insured

        '   Loop 2010BD NM1*74 renderingProvider

        '
        Public Function NewPriInsId(IdProvider As Integer, _
                                    rwPatient2 As DataRow, _
                                    rwPhys As DataRow, sNameObj As String) As Section_REF

            Dim rw_Insur As DataRow
            Dim CodeGroupNumber As Integer ' 19,24A
            Dim CodePrin As String ' Primary number
            Dim CodeGroup As String
            Dim CodeEn As String
            Dim nType As REF_Type
            Dim refCode As Section_REF = Nothing
            Dim ProvNumber As String
            Dim InsId As Integer
            Dim InsId2 As Integer
            ' Assigning Nothing to an Integer gives 0, so a zero in either of these means that
            ' slot was not chosen.
            Dim PrinInsId As Integer = Nothing
            Dim SecInsId As Integer = Nothing

            Dim DV As DataView
            Dim indx As Integer
            Dim rw As DataRowView
            Dim IsFound As Boolean

            '
            ProvNumber = CStr(rwPhys("PROVUPIN")).Trim

            '
            InsId = CInt(rwPatient2("PIIDINSUR"))
            InsId2 = CInt(rwPatient2("SIIDINSUR"))
            ' Nothing is returned only when both the primary and secondary insurer ids are 0 or
            ' negative. A DBNull in either column makes CInt throw before this test is reached.
            If InsId < 1 And InsId2 < 1 Then
                NewPriInsId = Nothing
                Exit Function
            End If

            '
            If InsId > 0 Then
                ' The primary insurer wins whenever its id is positive, and the secondary is read
                ' only otherwise. For example, PIIDINSUR=0 and SIIDINSUR=12 make insurer row 12
                ' the source of the PB33 type.
                PrinInsId = InsId
                rw_Insur = Main.DM.Insur.GetRowById2(PrinInsId)
            Else
                SecInsId = InsId2
                rw_Insur = Main.DM.Insur.GetRowById2(SecInsId)
            End If

            ' Defines IdType For Primary Insurance 
            CodeGroupNumber = CInt(rw_Insur("PB33"))
            ' The PB33 value of the chosen insurer row is the IDTYPE that is looked for among this
            ' provider's PHYSIDS rows. IdProvider is an Integer placed straight into the SQL text,
            ' so it needs no quoting.
            DV = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)

            IsFound = False
            ' In the first pass, the first PHYSIDS row whose IDTYPE equals the payer's PB33 type
            ' wins. Its trimmed CODE24K becomes the REF value, and the qualifier comes from
            ' InsTypePB33.GetCodeById for that same type.
            For indx = 0 To DV.Count - 1
                rw = DV(indx)

                If CInt(rw("IDTYPE")) = CodeGroupNumber Then

                    CodePrin = CStr(rw("CODE24K")).Trim ' Medicare Primary Number
                    CodeGroup = CStr(rw("CODE33")).Trim
                    CodeEn = CStr(rw("CODEEREF")).Trim
                    IsFound = True

                    '
                    refCode = New Section_REF(MyParent, sNameObj)
                    ' nType is Medicare_1C on all three paths of this method; only XXCode and
                    ' cCode differ between them.
                    refCode.nType = REF_Type.Medicare_1C
                    refCode.XXCode = Main.DM.InsTypePB33.GetCodeById(CodeGroupNumber)
                    refCode.cCode = CodePrin
                    Exit For
                End If
            Next

            ' An exact match on the payer's type returns at once, so the commercial fallbacks
            ' below are never consulted.
            If IsFound Then
                NewPriInsId = refCode
                Exit Function
            End If

            ' Did not find the insurance type of the payer
            ' check for Commercial Insurance default
            For indx = 0 To DV.Count - 1
                rw = DV(indx)

                ' The second pass runs only when no row matched the payer type. A row typed as
                ' commercial supplies its CODE24K, paired with the commercial qualifier rather
                ' than the payer's own code.
                If CInt(rw("IDTYPE")) = Main.DM.InsTypePB33.IdCommercial Then

                    CodePrin = CStr(rw("CODE24K")).Trim ' Medicare Primary Number
                    CodeGroup = CStr(rw("CODE33")).Trim
                    CodeEn = CStr(rw("CODEEREF")).Trim

                    '
                    refCode = New Section_REF(MyParent, sNameObj)
                    refCode.nType = REF_Type.Medicare_1C
                    refCode.XXCode = Main.DM.InsTypePB33.CodeCommercial
                    refCode.cCode = CodePrin
                    IsFound = True

                    Exit For
                End If
            Next

            '
            If IsFound = False Then
                '
                refCode = New Section_REF(MyParent, sNameObj)
                ' This is the last resort when neither pass matched, which includes a provider
                ' with no PHYSIDS rows. The physician's trimmed PROVUPIN goes under the commercial
                ' qualifier, so every path past the insurer check ends with a REF.
                refCode.nType = REF_Type.Medicare_1C
                refCode.XXCode = Main.DM.InsTypePB33.CodeCommercial
                refCode.cCode = ProvNumber
            End If

            '
            NewPriInsId = refCode

        End Function

        ''' <summary>
        ''' Builds a referring-provider REF by appending pieces to Value: first "REF*", then the
        ''' qualifier, the value and "~". For example, IDLICTYPE equal to IdMedicaid with LICENSE "
        ''' A123 " gives the pieces "REF*" and "1D*A123~". A Nothing row means no segment at all.
        ''' </summary>
        Public Function GetRefData(sNameObj As String,
                                   rwReferring As DataRow,
                                   IdPriInsPB33Type As Integer) As Section
            '
            ' Get License # from Doc Phys License
            '

            'REFERRING DOCTOR------------------------------------------------------------------------------

            If rwReferring Is Nothing Then Return Nothing

            Dim REF As Section

            Dim LicNumber As String
            Dim RefLicNumber As String
            Dim AUTH As String
            Dim RefData As String

            '
            LicNumber = CStr(rwReferring("LICENSE")).Trim
            ' REFLICENSE feeds only the G2 (commercial) qualifier, and PROVUPIN feeds only 1G.
            RefLicNumber = CStr(rwReferring("REFLICENSE")).Trim
            RefData = CStr(rwReferring("PROVUPIN")).Trim
            AUTH = CStr(rwReferring("PROVNPI")).Trim

            '
            If LicNumber = "" And RefLicNumber = "" And RefData = "" Then Return Nothing

            REF = New Section(MyParent, sNameObj)
            REF.Value.Add("REF*")
            ' The Case values are runtime properties rather than constants, so they are tested top
            ' to bottom. If two of the ids were ever equal, the earlier Case would win.
            Select Case CInt(rwReferring("IDLICTYPE"))

                Case Main.DM.InsTypePB33.IdBlueCross
                    REF.Value.Add("1A*" & LicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdBlueShield
                    REF.Value.Add("1B*" & LicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdMedicaid
                    REF.Value.Add("1D*" & LicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdMedicaid9F
                    REF.Value.Add("9F*" & LicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdMedicaidZZ
                    REF.Value.Add("ZZ*" & LicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdMedicare
                    REF.Value.Add("1C*" & LicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdProviderUPIN
                    REF.Value.Add("1G*" & RefData & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdCommercial
                    REF.Value.Add("G2*" & RefLicNumber & "~")
                    Return REF

                Case Main.DM.InsTypePB33.IdStateLicense
                    REF.Value.Add("0B*" & LicNumber & "~")
                    Return REF

                ' For a license type not listed above, the first non-blank field wins, in the
                ' order PROVUPIN (1G), then LICENSE (1C), then REFLICENSE (G2). The blank check
                ' above guarantees that one of these three branches applies.
                Case Else
                    ' check
                    If RefData <> "" Then
                        REF.Value.Add("1G*" & RefData & "~")
                        Return REF
                    End If
                    If LicNumber <> "" Then
                        REF.Value.Add("1C*" & LicNumber & "~")
                        Return REF
                    End If
                    If RefLicNumber <> "" Then
                        REF.Value.Add("G2*" & RefLicNumber & "~")
                        Return REF
                    End If
                    Return REF
            End Select

        End Function

#Region " Write "

        ''' <summary>
        ''' Writes the claim-level sections in segment order: CLM, dates, amounts, references,
        ''' diagnoses, providers, facility and secondary-payer data, then the service lines, then
        ''' the trailing notes. A section left Nothing by the loading code is simply skipped, so
        ''' only the relative order matters.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim indx As Integer

            If Claim_CLM IsNot Nothing Then Claim_CLM.Write(EW)
            If oDateHospFrom_DTP IsNot Nothing Then oDateHospFrom_DTP.Write(EW)
            If oDateHospTo_DTP IsNot Nothing Then oDateHospTo_DTP.Write(EW)
            If oDateAccident_DTP IsNot Nothing Then oDateAccident_DTP.Write(EW)

            If oDateLastSeen_DTP IsNot Nothing Then oDateLastSeen_DTP.Write(EW)
            If oDateAcuteMan_DTP IsNot Nothing Then oDateAcuteMan_DTP.Write(EW)
            If oDateCurIllness_DTP IsNot Nothing Then oDateCurIllness_DTP.Write(EW)
            If oDateFirstDate_DTP IsNot Nothing Then oDateFirstDate_DTP.Write(EW)
            If oPaid_AMT IsNot Nothing Then oPaid_AMT.Write(EW)
            If oPriorAut_REF IsNot Nothing Then oPriorAut_REF.Write(EW)

            If CliaId IsNot Nothing Then CliaId.Write(EW)

            If PatDefBox19 IsNot Nothing Then PatDefBox19.Write(EW)


            ' CR1 being set is the only test here; CR2 and CRC are written without a check of
            ' their own. Whenever CR1 is set, both of them must be set too, or the call throws.
            If oAmbulanceCertification_CR1 IsNot Nothing Then
                oAmbulanceCertification_CR1.Write(EW)
                oChiropracticCertification_CR2.Write(EW)
                oConditionsIndicator_CRC.Write(EW)
            End If

            ' IsPrintRefID only moves RefData. When it is True, RefData comes before the medical
            ' record REF, HI and referring NM1; when it is False, RefData comes after them.
            If IsPrintRefID Then
                '
                ' Reference identification qualifiers:
                '
                ' G2      Provider Commercial Number
                ' 0B      State license number
                ' 1A      Blue Cross Provider Number
                ' 1B      Blue Shield Provider Number
                ' 1C      Medicare Provider Number
                ' 1D      Medicaid Provider Number
                ' 1G      Provider UPIN Number
                ' LU      Location Number
                '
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

            ' Facility (service location)
            If oFacilityData_NM1 IsNot Nothing Then oFacilityData_NM1.Write(EW)
            If oFacilityAddress_N3 IsNot Nothing Then oFacilityAddress_N3.Write(EW)
            If oFacilityAddress2_N4 IsNot Nothing Then oFacilityAddress2_N4.Write(EW)
            If oFacilityData_REF IsNot Nothing Then oFacilityData_REF.Write(EW)

            If oFacNPI_REFNPI IsNot Nothing Then oFacNPI_REFNPI.Write(EW)

            If oFacSecData_REF IsNot Nothing Then oFacSecData_REF.Write(EW)

            If oSVProvData_NM1 IsNot Nothing Then oSVProvData_NM1.Write(EW)

            If oRefSVProvUpin_REFNPI IsNot Nothing Then oRefSVProvUpin_REFNPI.Write(EW)

            ' "Is Nothing = False" tests the same thing as IsNot Nothing.
            If oSecondaryMedigap_SBR Is Nothing = False Then oSecondaryMedigap_SBR.Write(EW)

            If oClaimBalance_CAS Is Nothing = False Then oClaimBalance_CAS.Write(EW)

            If oClaimAdjustment_CAS IsNot Nothing Then oClaimAdjustment_CAS.Write(EW)
            If oPrimaryPaid_CAS IsNot Nothing Then oPrimaryPaid_CAS.Write(EW)
            If oPrimaryPaid_AMT IsNot Nothing Then oPrimaryPaid_AMT.Write(EW)
            If oPatientPaid_AMT IsNot Nothing Then oPatientPaid_AMT.Write(EW)

            If oSecondaryInsuredDemographics_DMG IsNot Nothing Then oSecondaryInsuredDemographics_DMG.Write(EW)

            If oSecondaryMedigap2_SBR IsNot Nothing Then oSecondaryMedigap2_SBR.Write(EW)
            If oSecondaryMedigapInsured IsNot Nothing Then oSecondaryMedigapInsured.Write(EW)
            If oSecondaryMedigapInsurance IsNot Nothing Then oSecondaryMedigapInsurance.Write(EW)

            If oSecInsAddress_N3 IsNot Nothing Then oSecInsAddress_N3.Write(EW)
            If oSecInsCity_N4 IsNot Nothing Then oSecInsCity_N4.Write(EW)


            ' aServiceData must not be Nothing, because For Each over Nothing throws. Each service
            ' line is written in array order after its own numbered marker; with three lines the
            ' markers read "Item: 1 of 3" through "Item: 3 of 3".
            EW.WriteSec("--- Cycle4 Start ArrayServiceData ---", 4)
            Dim CycleCount As Integer = 0
            Dim rw As ServiceData

            For Each rw In aServiceData

                CycleCount += 1

                EW.WriteSec("--- Cycle4 Item: " & CycleCount.ToString & " of " & aServiceData.Length.ToString & " ServiceData ---")
                rw.Write(EW)
            Next
            EW.WriteSec("--- Cycle4 End ArrayServiceData ---", 3)

            ' oProvCodeId is written only when ISUSECHAR is true on its own insurer row. The
            ' nested single-line If makes sure that row is never read when oProvCodeId is Nothing.
            If oProvCodeId IsNot Nothing Then If CBool(oProvCodeId.rwInsur("ISUSECHAR")) Then oProvCodeId.Write(EW)
            If BillingNotes IsNot Nothing Then BillingNotes.Write(EW)

        End Sub
#End Region ' Write

    End Class


    Partial Public Class ServiceData

        '
        '  NDC identification
        '  Codes:
        ' N1  identification of Drug Manufacturer
        ' N2  identification of Repackager
        ' N3  identification of distributor
        ' N4  identification of relabeller
        ' UK  Universal Product Number (UPC)
        '
        'LIN*1*N4*02311-434955UK*00074311775~
        'CTP**UN*50***CJ~
        Public MyParent As ElectronicFileData
        '
        Public ServiceSys_LX As Section_LX

        '
        Public ServiceData_SV1 As Section_SV1 '
        ''' <summary>
        ''' This is set only on secondary claims, and only when charges minus the primary payment
        ''' and adjustments come out positive.
        ''' </summary>
        Public oPatientResponsibilty_CAS As Section_CAS '
        Public Date_DTP As Section_DTP
        ''' <summary>
        ''' OrdProvider holds the ordering provider's NM1 text, and OrdProvider2 holds its REF,
        ''' returned by GetRefData2. Both stay Nothing when the claim has no ordering provider, or
        ''' when that provider's row is not found.
        ''' </summary>
        Public OrdProvider As Section
        Public OrdProvider2 As Section
        ''' <summary>
        ''' The rendering provider NM1 is built only when the insurer requests it or the service
        ''' line overrides the claim's rendering provider.
        ''' </summary>
        Public oRenderingProvider As Section

        '
        Public oNDCData_LIN As Section_LIN
        ''' <summary>
        ''' The LIN and CTP sections are created together, and only for procedure codes flagged
        ''' ISUSENDC.
        ''' </summary>
        Public oNDCData_CTP As Section_CTP
        ''' <summary>
        ''' The SVD, CAS and primary-paid DTP sections are created only for secondary claims whose
        ''' insurer row is found.
        ''' </summary>
        Public oData_SVD As Section_SVD
        Public oData_CAS As Section_CAS
        Public oDatePrimaryPaid_DTP As Section_DTP
        Public NameObj As String = ""

        '--------------------------------------------------------------
        '
        '
        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            ' Every section that Load creates is given MyParent.
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Reads the service row once and rebuilds this line's sections from it. The six diagnosis
        ''' offsets become the SV1 pointers as they are given. typeindex chooses secondary-claim
        ''' handling, and indx and IdClaim identify the primary payment data for this line.
        ''' </summary>
        Public Sub Load(ByRef rwService As DataRow,
                        nDiagnosOffset1 As Integer,
                        nDiagnosOffset2 As Integer,
                        nDiagnosOffset3 As Integer,
                        nDiagnosOffset4 As Integer,
                        nDiagnosOffset5 As Integer,
                        nDiagnosOffset6 As Integer,
                        nMinutes As Integer,
                        nLineNumber As Integer,
                        lIsOnly1Pt As Boolean,
                        rwClaim As DataRow,
                        IdPriInsPB33Type As Integer,
                        indx As Integer,
                        typeindex As Integer,
                        IdClaim As Integer)

            Dim rwModifier As DataRow
            Dim rwPhys As DataRow ' Physician rw
            Dim rwInsCommon As DataRow

            ServiceSys_LX = New Section_LX(MyParent, "oServiceSys_LX")

            '--------- SV1 -------------------------------------------------
            '
            ServiceData_SV1 = New Section_SV1(MyParent, "oServiceData_SV1")

            ServiceData_SV1.nDiagnosisCodeNumber1 = nDiagnosOffset1
            ServiceData_SV1.nDiagnosisCodeNumber2 = nDiagnosOffset2
            ServiceData_SV1.nDiagnosisCodeNumber3 = nDiagnosOffset3
            ServiceData_SV1.nDiagnosisCodeNumber4 = nDiagnosOffset4
            ServiceData_SV1.nDiagnosisCodeNumber5 = nDiagnosOffset5
            ServiceData_SV1.nDiagnosisCodeNumber6 = nDiagnosOffset6

            ' UNITSDAYS seeds nValue. The minutes step further down may add to it, so this
            ' assignment has to come first.
            ServiceData_SV1.dCharged = CType(rwService("UNITSCHARG"), Decimal)
            ServiceData_SV1.nValue = CType(rwService("UNITSDAYS"), Decimal)
            ServiceData_SV1.IsOnly1Pt = lIsOnly1Pt
            ServiceData_SV1.Emergency = CType(rwService("EMG"), String)
            '
            Dim rwProcCode As DataRow

            '
            rwPhys = Main.DM.Phys.GetRowById2(GetServiceRenderingProviderId(rwService, rwClaim))
            '
            If CType(rwService("IDPROCCODE"), Integer) > 0 Then
                ' The procedure code is looked up only when IDPROCCODE is positive. A missing row
                ' leaves cProcCode unset and skips the NDC and secondary-claim sections.
                rwProcCode = Main.DM.ProcCode.GetRowById2(CType(rwService("IDPROCCODE"), Integer))
                If rwProcCode IsNot Nothing Then

                    ServiceData_SV1.cProcCode = CType(rwProcCode("CODE"), String).Trim

                    ' The CTP and SV1 units come from the service row's NDCUNITS.
                    If CBool(rwProcCode("ISUSENDC")) Then
                        '
                        oNDCData_LIN = New Section_LIN(MyParent, "oNDCData_LIN")
                        oNDCData_LIN.IsUseNDC = True
                        oNDCData_LIN.NDCNumber = rwProcCode("NDCNO").ToString.Trim
                        oNDCData_LIN.NDCQualifier = Main.DM.NDCQualifiers.GetNameById(CType(rwProcCode("NDCQUAL"), Integer))

                        '
                        oNDCData_CTP = New Section_CTP(MyParent, "oNDCData_CTP")
                        oNDCData_CTP.Measurement = rwProcCode("NDCMEASURE").ToString.Trim
                        oNDCData_CTP.Price = rwProcCode("DOLLARS").ToString.Trim
                        ' Price and unit of measure come from the procedure code. The CTP units
                        ' and SV1 NDC units both come from the service row's NDCUNITS.
                        oNDCData_CTP.Units = rwService("NDCUNITS").ToString.Trim

                        ServiceData_SV1.IsUseNDC = True
                        ServiceData_SV1.NDCNumber = rwProcCode("NDCNO").ToString.Trim
                        ServiceData_SV1.NDCUnits = rwService("NDCUNITS").ToString.Trim
                    End If

                    '
                    '
                    If typeindex = Main.SECONDARY Then

                        ' SVD loop is applicable for secondary claims. 
                        Dim dPrimaryPayment As Decimal
                        Dim dPrimaryAdjustments As Decimal

                        '
                        rwInsCommon = Main.DM.Insur.GetRowById(CType(rwClaim("IDINSUR"), Integer))
                        ' The claim's IDINSUR row must exist before any secondary section is
                        ' built; without it, this line carries no SVD, CAS or DTP.
                        If rwInsCommon Is Nothing = False Then
                            ' primary info
                            dPrimaryPayment = LoadPriPayment(indx, rwClaim)
                            '
                            oData_SVD = New Section_SVD(MyParent, "oData_SVD")
                            oData_SVD.sCode = ServiceData_SV1.cProcCode
                            oData_SVD.nAmount = dPrimaryPayment
                            oData_SVD.PayorId = rwInsCommon("IDENTIF").ToString.Trim
                            ' SVD units come from the procedure code's UNIT, not from the service
                            ' row's UNITSDAYS used in SV1.
                            oData_SVD.nUnits = CType(rwProcCode("UNIT"), Decimal)

                            dPrimaryAdjustments = LoadPriAdjustment(indx, rwClaim)

                            '
                            oData_CAS = New Section_CAS(MyParent, "oData_CAS")
                            oData_CAS.payType = PayType.ContractualObligations
                            oData_CAS.nAmount = dPrimaryAdjustments
                            oData_CAS.CAS_Type = CAS_Type.ContractualObligation_CO

                            'Is Used only for Secondary Claim
                            oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")

                            ' The query takes the latest PNBDATE among PAYNADJ rows for this claim
                            ' with PNBTYPE=1 and PNBTYPE2=1.
                            Dim DVPrimaryPayment As DataView = Main.DM.GetData("select max(PNBDATE) as PNBDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & IdClaim.ToString)
                            ' just one row should be 
                            If DVPrimaryPayment.Table.Rows.Count = 1 Then
                                ' With exactly one result row, a DBNull date leaves the DTP's
                                ' nType and dDate unset. Any other row count falls back to the
                                ' fixed 1/1/1900 date.
                                If TypeOf DVPrimaryPayment.Table.Rows(0)("PNBDATE") Is DBNull Then
                                Else
                                    ' There is a record, then that is enough to place into the file.
                                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                    oDatePrimaryPaid_DTP.dDate = CDate(DVPrimaryPayment.Table.Rows(0)("PNBDATE"))
                                End If
                            Else
                                oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                oDatePrimaryPaid_DTP.dDate = #1/1/1900#
                            End If

                            ' Patient responsibility: charges less primary payment and adjustments.
                            Dim dPatientResponsibilty As Decimal
                            dPatientResponsibilty = Nothing

                            ' For example, 100.00 charged, a primary payment of 60.00 and
                            ' adjustments of 25.00 give 15.00, which becomes a PR CAS. A result of
                            ' 0 or less adds no patient-responsibility segment.
                            dPatientResponsibilty = ServiceData_SV1.dCharged - oData_SVD.nAmount - oData_CAS.nAmount
                            If dPatientResponsibilty > 0 Then
                                oPatientResponsibilty_CAS = New Section_CAS(MyParent, "oPatientResponsibilty_CAS")
                                oPatientResponsibilty_CAS.CAS_Type = CAS_Type.PatientResponsibilty_PR
                                oPatientResponsibilty_CAS.payType = PayType.PrimaryPay
                                oPatientResponsibilty_CAS.nAmount = dPatientResponsibilty
                            End If

                        End If

                    End If

                End If
            End If

            '
            ' modifiers
            '
            If CType(rwService("IDMODIF1"), Integer) > 0 Then

                ' The modifier row returned is used without a null check, so each positive
                ' modifier id must exist in the modifier table. The same holds for the three
                ' modifiers below.
                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService("IDMODIF1"), Integer))
                ServiceData_SV1.cModifier1 = CType(rwModifier("CODE"), String).Trim

            End If
            '
            If CType(rwService("IDMODIF2"), Integer) > 0 Then

                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService("IDMODIF2"), Integer))
                ServiceData_SV1.cModifier2 = CType(rwModifier("CODE"), String).Trim

            End If

            If CType(rwService("IDMODIF3"), Integer) > 0 Then

                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService("IDMODIF3"), Integer))
                ServiceData_SV1.cModifier3 = CType(rwModifier("CODE"), String).Trim

            End If

            If CType(rwService("IDMODIF4"), Integer) > 0 Then

                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService("IDMODIF4"), Integer))
                ServiceData_SV1.cModifier4 = CType(rwModifier("CODE"), String).Trim

            End If
            '
            '--------- SV1 -------------------------------------------------

            '
            ' Minutes & Units
            ' ----------------------------------
            ' Minutes > 0:
            '   First line (LineNumber = 0): minutes are added to the value
            '   Rest of lines: units
            ' Otherwise: units

            If nMinutes > 0 Then
                ' Minutes in general amount
                If nLineNumber = 0 Then
                    ' First line
                    ServiceData_SV1.nTypeOfValue = ServiceType.Minutes
                    ServiceData_SV1.nValue = ServiceData_SV1.nValue + nMinutes
                Else
                    ' rest of lines -  Units
                    ServiceData_SV1.nTypeOfValue = ServiceType.Units
                End If
            Else
                ' Units
                ServiceData_SV1.nTypeOfValue = ServiceType.Units
            End If

            '--------------------

            '
            Date_DTP = New Section_DTP(MyParent, "oDate_DTP")
            ' The service date range runs from SERVFROM to SERVTO, both read from the service row.
            Date_DTP.nType = DTP_Type.ServiceDate
            Date_DTP.dDate = CType(rwService("SERVFROM"), DateTime)
            Date_DTP.dDate2 = CType(rwService("SERVTO"), DateTime)

            ' LOOP  2420B - ordering provider
            Dim rwOrdProv As DataRow
            '

            If Not (CType(rwClaim("IDORDPROV"), Integer) <= 0) Then

                ' The ordering provider comes from the claim's IDORDPROV, not from the service
                ' row, so every line of a claim gets the same one.
                rwOrdProv = Main.DM.Phys.GetRowById(CType(rwClaim("IDORDPROV"), Integer))

                If rwOrdProv IsNot Nothing Then

                    ' 2420B
                    OrdProvider = New Section(MyParent, "OrdProvider")
                    OrdProvider.Value.Add("NM1*DK*1*")

                    OrdProvider.Value.Add(CType(rwOrdProv("LASTNAME"), String).Trim + "*")
                    OrdProvider.Value.Add(CType(rwOrdProv("FIRSTNAME"), String).Trim + "*")

                    If CType(rwOrdProv("MIDDLENAME"), String).Trim <> "" Then
                        OrdProvider.Value.Add(CType(rwOrdProv("MIDDLENAME"), String).Trim)
                    End If

                    If (CType(rwOrdProv("PROVNPI"), String).Trim) <> "" Then
                        ' Last name DOE, first name ANN, no middle name and NPI N give
                        ' "NM1*DK*1*DOE*ANN****XX*N~". The three added asterisks cover the middle
                        ' name, prefix and suffix positions; without an NPI the segment ends right
                        ' after the names.
                        OrdProvider.Value.Add("***XX*" & CType(rwOrdProv("PROVNPI"), String).Trim + "~")
                    Else
                        OrdProvider.Value.Add("~")
                    End If


                    ' 2420B REF*            
                    OrdProvider2 = GetRefData2("OrdProvider2", rwOrdProv, IdPriInsPB33Type)

                End If
            End If

            '
            ' Loop "2420a" - rendering provider name when paying organization level claim
            '
            If Not (rwPhys Is Nothing) Then

                ' The rendering NM1 needs a physician row, from the service override or else the
                ' claim, and the claim's insurer row. It is built when the insurer's RENDINSRV is
                ' set or the service line names its own rendering provider.
                rwInsCommon = Main.DM.Insur.GetRowById(CType(rwClaim("IDINSUR"), Integer))

                If rwInsCommon Is Nothing = False Then

                    Dim bHasOverride As Boolean = HasServiceRenderingProviderOverride(rwService, rwClaim)

                    If CBool(rwInsCommon("RENDINSRV")) OrElse bHasOverride Then

                        Dim cRenderingFor41Group As String
                        Dim cRendering_Individual As String

                        ' Both codes are the physician's per-insurer ids, one of the NPI-group
                        ' type and one of the ID33 type.
                        cRenderingFor41Group = Main.DM.GetPhysInsIdCode(CType(rwPhys("ID"), Integer), CType(rwInsCommon("ID"), Integer), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim
                        cRendering_Individual = Main.DM.GetPhysInsIdCode(CType(rwPhys("ID"), Integer), CType(rwInsCommon("ID"), Integer), bsDbfDatasetPhys.IDType.ID33).Trim

                        '
                        oRenderingProvider = New Section(MyParent, "oRenderingProvider")
                        oRenderingProvider.Value.Add("NM1*82*")

                        ' The entity type is 2 when ISCOMPANY is set and 1 otherwise. The name
                        ' elements follow, with empty positions kept so that the identifier lands
                        ' in its fixed place.
                        If CBool(rwPhys("ISCOMPANY")) Then
                            oRenderingProvider.Value.Add("2*")
                        Else
                            oRenderingProvider.Value.Add("1*")
                        End If

                        oRenderingProvider.Value.Add(CType(rwPhys("LASTNAME"), String).Trim + "*")

                        If CType(rwPhys("FIRSTNAME"), String).Trim <> "" Then
                            oRenderingProvider.Value.Add(CType(rwPhys("FIRSTNAME"), String).Trim + "*")
                        Else
                            oRenderingProvider.Value.Add("*")
                        End If
                        oRenderingProvider.Value.Add(CType(rwPhys("MIDDLENAME"), String).Trim + "***")

                        '                       
                        If (CBool(rwInsCommon("PRNTTAXID")) OrElse bHasOverride) And (CType(rwPhys("PROVNPI"), String).Trim) <> "" Then
                            If cRenderingFor41Group = "" Then
                                If cRendering_Individual = "" Then
                                    oRenderingProvider.Value.Add("XX*" + CType(rwPhys("PROVNPI"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" + cRendering_Individual.Trim)
                                End If
                            Else
                                If cRendering_Individual = "" Then

                                    oRenderingProvider.Value.Add("XX*" + CType(rwPhys("PROVNPI"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" + cRendering_Individual.Trim)
                                End If
                            End If

                        Else

                            ' Otherwise the tax id is used, qualified 34 when TAXISSSN is set and
                            ' 24 when it is not. A blank TAXID leaves the identifier out, and the
                            ' segment just ends with "~".
                            If CType(rwPhys("TAXID"), String).Trim <> "" Then

                                If CBool(rwPhys("TAXISSSN")) Then
                                    oRenderingProvider.Value.Add("34*" + CType(rwPhys("TAXID"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("24*" + CType(rwPhys("TAXID"), String).Trim)
                                End If
                            End If
                        End If

                        oRenderingProvider.Value.Add("~")
                    End If

                End If
            End If
        End Sub

        ''' <summary>
        ''' The service row's IDRENDPROV wins when that column exists, is not DBNull and is
        ''' positive. Otherwise the claim's value is used, and a DBNull there gives 0. For example,
        ''' 0 on the service and 7 on the claim gives 7. The claim table must have the IDRENDPROV
        ''' column, because it is read without a Contains check.
        ''' </summary>
        Private Function GetServiceRenderingProviderId(rwService As DataRow, rwClaim As DataRow) As Integer

            Dim nRenderingId As Integer = 0

            If rwService IsNot Nothing AndAlso rwService.Table.Columns.Contains("IDRENDPROV") AndAlso Not IsDBNull(rwService("IDRENDPROV")) Then
                nRenderingId = CInt(rwService("IDRENDPROV"))
            End If

            If nRenderingId > 0 Then
                Return nRenderingId
            End If

            If rwClaim IsNot Nothing AndAlso Not IsDBNull(rwClaim("IDRENDPROV")) Then
                Return CInt(rwClaim("IDRENDPROV"))
            End If

            Return 0

        End Function

        ''' <summary>
        ''' Returns True only when the service names a positive rendering provider that differs from
        ''' the claim's, or the claim has none. For example, service 5 with claim 5 gives False,
        ''' service 5 with claim 7 gives True, and service 0 gives False.
        ''' </summary>
        Private Function HasServiceRenderingProviderOverride(rwService As DataRow, rwClaim As DataRow) As Boolean

            If rwService Is Nothing OrElse
               Not rwService.Table.Columns.Contains("IDRENDPROV") OrElse
               IsDBNull(rwService("IDRENDPROV")) Then
                Return False
            End If

            Dim nRenderingId = CInt(rwService("IDRENDPROV"))

            If nRenderingId <= 0 Then
                Return False
            End If

            ' A missing claim row or a DBNull claim value counts as an override, because the
            ' service alone then names the rendering provider.
            If rwClaim Is Nothing OrElse IsDBNull(rwClaim("IDRENDPROV")) Then
                Return True
            End If

            Return nRenderingId <> CInt(rwClaim("IDRENDPROV"))

        End Function
    End Class


    '-----------------------------------------------------------


End Class
