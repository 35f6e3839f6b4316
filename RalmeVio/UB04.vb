' Exports selected claims as an X12-style electronic file made of ISA, GS, ST, BHT, NM1, PER, REF,
' SE, GE and IEA segments. Export narrows the claim view to selected rows and reads the payer's
' zero-display flags. It then has ElectronicFileData build a tree of section objects and write
' them in order through an ExportDataWriter. Load builds the envelope headers, the submitter and
' receiver segments, one BillingProvider for each distinct rendering provider, and trailers that
' copy identifiers from their headers. Helper functions build REF sections for provider
' identifiers from the patient's insurance rows and the physician ID tables, and return Nothing
' when no identifier applies. Shared fields carry state across the nested types: Export sets the
' zero flags, and each Load resets the HL counter to zero.
Partial Public Class UB04
    Private ClaimsMedicares As arClaimsMedicares
    Private sWebUrl As String
    Private IsZENTEVELClearinghouse As Boolean
    Private Shared nInsuredSysParentId As Integer = 0

    ''' <summary>
    ''' Export sets these from the ISZEROCLM and ISZEROSVC columns of the chosen MEDICARE row. They
    ''' are shared, so the values from the latest export stay in effect for every instance.
    ''' </summary>
    Private Shared IsShowZeroOnClaimLevel As Boolean = False
    Private Shared IsShowZeroOnServiceLineLevel As Boolean = False
    ''' <summary>
    ''' Shared HL section counter. Load resets it to zero before any billing provider is built, so
    ''' numbering restarts with each file.
    ''' </summary>
    Public Shared nHLSectionCount As Integer = 0
    Public Shared nParentHLID As Integer = 0
    Private Shared IsPrintTaxID As Boolean = True
    Private Shared IsPrintRefID As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Filters the caller's view in place to rows with _SELECT = 1, so the caller still sees that
    ''' filter afterwards. The payer row handed to Load is the last item GetMedicares returns for
    ''' the id. Returns True whenever nothing throws, so failures surface as exceptions rather than
    ''' False.
    ''' </summary>
    Public Function Export(dvClaims As DataView, oEW As ExportDataWriter, type As TransactionType, idMedicare As Integer, insTypeIndex As Integer) As Boolean
        Dim oFileData As New ElectronicFileData
        dvClaims.RowFilter = "_SELECT = 1"
        ' Any nonzero column value turns the flag on; for example, ISZEROCLM = 2 gives True.
        IsShowZeroOnClaimLevel = Main.DM.GetDataFieldInt("SELECT ISZEROCLM FROM MEDICARE WHERE ID = " & idMedicare.ToString) <> 0
        IsShowZeroOnServiceLineLevel = Main.DM.GetDataFieldInt("SELECT ISZEROSVC FROM MEDICARE WHERE ID = " & idMedicare.ToString) <> 0
        ' Load has to run before Write, because it creates every section that Write dereferences.
        oFileData.Load(dvClaims, type, insTypeIndex, Main.DM.GetMedicares(idMedicare).ItemLast)
        oFileData.Write(oEW)
        Return True
    End Function

    ''' <summary>
    ''' Root of the section tree for one file: Load populates the fields and Write serializes them.
    ''' Medicare is assigned in Load, and GetInsur24J and GetRef1JQualifier read it, so those
    ''' helpers depend on Load having set it.
    ''' </summary>
    Public Class ElectronicFileData
        ' Root member of "Electronic File" object model:
        Public SectionCount As Integer = 0
        Public oInterchangeControlHeader_ISA As Section_ISA
        Public oFunctionalGroupHeader_GS As Section_GS
        Public oTransactionSetHeader_ST As Section_ST
        Public oBegin As Section_BHT
        Public oTransmissionTypeIdentifier_REF As Section_REF
        Public oSubmitter_NM1 As Section_NM1
        Public oSubmitterData_PER As Section_PER
        ''' <summary>
        ''' A plain Section whose Value strings are raw segment text, unlike the typed header
        ''' sections.
        ''' </summary>
        Public Receiver As Section
        Public aBillingProvider() As BillingProvider
        Public oTransactionSetTrailer_SE As Section_SE
        Public oFunctionalGroupTrailer_GE As Section_GE
        Public oInterchangeControlTrailer_IEA As Section_IEA
        Public FirstClaimProviderCodeXX As String
        ''' <summary>
        ''' Copied from the GS header during Load and reused for the GE trailer, so both carry the
        ''' same control number.
        ''' </summary>
        Public GroupControlNumber As String
        Public Medicare As arMedicares.drMedicare

        ''' <summary>
        ''' Fills an existing REF section for a referring provider. It defaults to qualifier 1G with
        ''' the LICENSE column. It switches to 1C with PROVUPIN only when the secondary insurance
        ''' row's IDINSTYPE is positive and equals the Medicare insurance type id. A Nothing row
        ''' keeps the 1G defaults.
        ''' </summary>
        Public Sub GetSecInsId2(lRefferingSecondaryIdentification_REF1G As Section_REF, rwRefProv As DataRow, rwSecondaryInsuranceData As DataRow)
            lRefferingSecondaryIdentification_REF1G.nType = REF_Type.Commercial_1G
            lRefferingSecondaryIdentification_REF1G.cCode = CType(rwRefProv("LICENSE"), String).Trim
            Dim nInsTypeId As Integer = 0
            If Not rwSecondaryInsuranceData Is Nothing Then
                nInsTypeId = CType(rwSecondaryInsuranceData("IDINSTYPE"), Integer)
            End If
            If nInsTypeId > 0 AndAlso nInsTypeId = Main.DM.InsType.oMedicare.ID Then
                lRefferingSecondaryIdentification_REF1G.nType = REF_Type.Medicare_1C
                lRefferingSecondaryIdentification_REF1G.cCode = CType(rwRefProv("PROVUPIN"), String).Trim
            End If
        End Sub
#Region " Loading Data Tree "

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Sets relationship fields on the passed SBR section from the insurance detail row. A
        ''' Nothing detail row leaves the section untouched. A Nothing insurer row only skips the
        ''' ISNOTSBR check.
        ''' </summary>
        Public Sub LoadDataRelationSection_SBR(ByRef oSection_SBR As Section_SBR, rwInsDet As DataRow, rwInsur As DataRow)
            '  SBR ( Primary Subscriber Info Section)
            If Not rwInsDet Is Nothing Then
                ' A true ISNOTSBR on the insurer turns off SBR02 output for this subscriber
                ' section.
                If Not rwInsur Is Nothing AndAlso CType(rwInsur("ISNOTSBR"), Boolean) Then
                    oSection_SBR.IsIncludeSBR02 = False
                End If
                If CType(rwInsDet("ASSAME"), Boolean) = True Then
                    oSection_SBR.nRelationship = RelationshipType.Self
                Else
                    oSection_SBR.IsPatientIsTheSubScriber = False
                    ' The relationship comes from the patient-insurance type name, trimmed and
                    ' upper-cased, so " child " matches CHILD.
                    Dim sTypeIns As String = Main.DM.PatIns.GetNameById(CType(rwInsDet("IDPATINS"), Integer)).Trim.ToUpper
                    Select Case sTypeIns
                        Case "CHILD"
                            oSection_SBR.nRelationship = RelationshipType.Child
                        Case "SPOUSE"
                            oSection_SBR.nRelationship = RelationshipType.Spouse
                        Case "OTHER"
                            oSection_SBR.nRelationship = RelationshipType.Other
                        ' Unrecognized names map to Self, while IsPatientIsTheSubScriber stays
                        ' False as set above.
                        Case Else
                            oSection_SBR.nRelationship = RelationshipType.Self
                    End Select
                End If
            End If
        End Sub
        ''' <summary>
        ''' Builds the provider's secondary-insurance REF from PHYSIDS in three tiers. First it
        ''' looks for a row whose IDTYPE equals the secondary insurer's PB33 type, then for a
        ''' commercial-type row, and finally falls back to the commercial qualifier with the
        ''' physician's UPIN. Returns Nothing only when the patient has no secondary detail row or
        ''' its IDINSUR is below 1. Example: PB33 = 5 with rows of IDTYPE 3 and 5 uses the IDTYPE 5
        ''' row's CODE24K with the code GetCodeById(5) returns.
        ''' </summary>
        Public Function NewSecInsId(IdProvider As Integer, rwPatient2 As DataRow, rwPhys As DataRow, sNameObj As String) As Section_REF
            Dim lRefProvidersSecondaryInsuranceID_REF1C As UB04.Section_REF = Nothing

            Dim code33 As String
            Dim codeEref As String
            Dim newcode24j As String
            Dim isHaveCode As Boolean
            ' The UPIN is read up front because it is the value of the last fallback.
            Dim cUPIN As String = CType(rwPhys("PROVUPIN"), String).Trim

            Dim nInsur As Integer
            Dim rwInsDet As DataRow
            rwInsDet = Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.SECONDARY)
            If rwInsDet Is Nothing Then
                nInsur = 0
            Else
                nInsur = CType(Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.SECONDARY)("IDINSUR"), Integer)
            End If
            If nInsur < 1 Then
                Return Nothing
            End If
            ' The secondary insurer's PB33 type decides which PHYSIDS row type is preferred.
            Dim nPB33 As Integer = CInt(Main.DM.Insur.GetRowById2(nInsur)("PB33"))
            Dim dv As DataView
            dv = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)
            Dim row As DataRowView
            Dim nInd As Integer
            isHaveCode = False
            ' The first matching row wins; Exit For stops there even if later rows share the type.
            For nInd = 0 To dv.Count - 1
                row = dv(nInd)
                If CType(row("IDTYPE"), Integer) = nPB33 Then
                    newcode24j = CType(row("CODE24K"), String).Trim
                    code33 = CType(row("CODE33"), String).Trim
                    codeEref = CType(row("CODEEREF"), String).Trim
                    isHaveCode = True
                    lRefProvidersSecondaryInsuranceID_REF1C = New Section_REF(Me, sNameObj)
                    lRefProvidersSecondaryInsuranceID_REF1C.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                    lRefProvidersSecondaryInsuranceID_REF1C.XXCode = Main.DM.InsTypePB33.GetCodeById(nPB33)
                    lRefProvidersSecondaryInsuranceID_REF1C.cCode = newcode24j
                    Exit For
                End If
            Next
            ' Returning here keeps the commercial search below from replacing a payer-specific
            ' match.
            If isHaveCode = True Then
                Return lRefProvidersSecondaryInsuranceID_REF1C
            End If

            For nInd = 0 To dv.Count - 1
                row = dv(nInd)
                If CType(row("IDTYPE"), Integer) = Main.DM.InsTypePB33.IdCommercial Then
                    newcode24j = CType(row("CODE24K"), String).Trim
                    code33 = CType(row("CODE33"), String).Trim
                    codeEref = CType(row("CODEEREF"), String).Trim
                    lRefProvidersSecondaryInsuranceID_REF1C = New Section_REF(Me, sNameObj)
                    lRefProvidersSecondaryInsuranceID_REF1C.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                    lRefProvidersSecondaryInsuranceID_REF1C.XXCode = Main.DM.InsTypePB33.CodeCommercial
                    lRefProvidersSecondaryInsuranceID_REF1C.cCode = newcode24j
                    isHaveCode = True
                    Exit For
                End If
            Next

            ' Reached only when neither pass matched, including when the provider has no PHYSIDS
            ' rows at all.
            If isHaveCode = False Then
                lRefProvidersSecondaryInsuranceID_REF1C = New Section_REF(Me, sNameObj)
                lRefProvidersSecondaryInsuranceID_REF1C.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                lRefProvidersSecondaryInsuranceID_REF1C.XXCode = Main.DM.InsTypePB33.CodeCommercial
                lRefProvidersSecondaryInsuranceID_REF1C.cCode = cUPIN
            End If
            Return lRefProvidersSecondaryInsuranceID_REF1C
        End Function
        ''' <summary>
        ''' Makes the same 1G/1C choice as GetSecInsId2, but creates its own REF section. It returns
        ''' Nothing when there is no secondary insurance row or its IDINSTYPE is below 1, instead of
        ''' keeping 1G defaults.
        ''' </summary>
        Public Function NewSecInsId3(rwRefProv As DataRow, rwSecondaryInsuranceData As DataRow) As Section_REF
            If rwSecondaryInsuranceData Is Nothing Then
                Return Nothing
            End If
            Dim nInsTypeId As Integer = CType(rwSecondaryInsuranceData("IDINSTYPE"), Integer)

            If nInsTypeId < 1 Then
                Return Nothing
            End If
            Dim oRes = New Section_REF(Me, "oRefferingSecondaryIdentification_REFXX")

            oRes.nType = REF_Type.Commercial_1G
            oRes.cCode = CType(rwRefProv("LICENSE"), String).Trim

            If nInsTypeId = Main.DM.InsType.oMedicare.ID Then
                oRes.nType = REF_Type.Medicare_1C
                oRes.cCode = CType(rwRefProv("PROVUPIN"), String).Trim
            End If
            Return oRes
        End Function
        ''' <summary>
        ''' Returns a REF section with the billing provider's payer-specific id, or Nothing. For
        ''' BCBSM payers a non-blank LICENSE wins outright as REF*0B. Otherwise the primary
        ''' insurer's NPI qualifier is combined with the provider's electronic 24J id. For example,
        ''' qualifier G5 with IsG5ToG2 set and id 123 gives the values "REF*G2*" and "123~".
        ''' </summary>
        Public Function GetInsur24J(rwProvider As DataRow, rwPatient2 As DataRow, sNameObj As String, IsG5ToG2 As Boolean) As UB04.Section
            ' --------------- BCBS -----------------------
            Dim lRefProvidersSecondaryInsuranceID_REFZZ As Section = Nothing
            ' Medicare is assigned by Load, so this helper relies on Load having run.
            If Medicare.IsBCBSM Then
                lRefProvidersSecondaryInsuranceID_REFZZ = New Section(Me, sNameObj)
                Dim cLicense = CType(rwProvider("LICENSE"), String).Trim
                If cLicense <> "" Then
                    lRefProvidersSecondaryInsuranceID_REFZZ.Value.Add("REF*" & "0B" & "*" & cLicense & "~")
                    Return lRefProvidersSecondaryInsuranceID_REFZZ
                End If
            End If
            Dim nInsur As Integer
            Dim rwInsDet As DataRow
            rwInsDet = Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.PRIMARY)
            If rwInsDet Is Nothing Then
                nInsur = 0
            Else
                nInsur = CType(rwInsDet("IDINSUR"), Integer)
            End If
            Dim nIdProviderUpin As Integer = CType(rwProvider("ID"), Integer)
            If nInsur < 1 Then
                Return Nothing
            End If
            Dim sNPIType As String = Main.DM.GetInsurNPICode(nInsur)
            ' With no NPI qualifier for the insurer no REF is produced, even if a 24J id exists.
            If sNPIType.Trim = "" Then Return Nothing
            If IsG5ToG2 = True AndAlso sNPIType = "G5" Then
                sNPIType = "G2"
            End If

            Dim sRefProviderIdsSecondaryInsuranceID_REFXX As String
            Dim lRefProviderIdsSecondaryInsuranceID_REFXX As UB04.Section
            sRefProviderIdsSecondaryInsuranceID_REFXX = Main.DM.GetPhysInsIdCodeEB(nIdProviderUpin, nInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)
            If sRefProviderIdsSecondaryInsuranceID_REFXX.Trim <> "" Then
                lRefProviderIdsSecondaryInsuranceID_REFXX = New Section(Me, sNameObj)
                lRefProviderIdsSecondaryInsuranceID_REFXX.Value.Add("REF*" & sNPIType & "*")
                lRefProviderIdsSecondaryInsuranceID_REFXX.Value.Add(sRefProviderIdsSecondaryInsuranceID_REFXX & "~")

                Return lRefProviderIdsSecondaryInsuranceID_REFXX
            End If
            ' Reached when no 24J id exists. For non-BCBSM payers this is Nothing. For BCBSM with
            ' a blank license it is the section created above, which holds no values.
            Return lRefProvidersSecondaryInsuranceID_REFZZ
        End Function

#End Region

        ''' <summary>
        ''' Emits REF*1J with the payer's qualifier code only when IsQualCode is on and the code is
        ''' non-blank; for example, code ABC gives "REF*1J*ABC~". Otherwise it returns Nothing.
        ''' </summary>
        Public Function GetRef1JQualifier(sNameObj As String) As UB04.Section
            If Medicare.IsQualCode AndAlso Medicare.QualCode.Trim <> "" Then
                Dim rSecQual As UB04.Section = New Section(Me, sNameObj)
                rSecQual.Value.Add("REF*1J*" & Medicare.QualCode.Trim & "~")
                Return rSecQual
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Picks the insurer for the requested coverage level; any index other than primary,
        ''' secondary or tertiary uses INDEPENDENT. It then builds a REF from the insurer's NPI
        ''' qualifier and the provider's 33B id, falling back to the electronic 24J id. Returns
        ''' Nothing when the insurer id is below 1, the qualifier is blank, or neither id exists.
        ''' </summary>
        Public Function GetInsurGroup(IdProvider As Integer, rwPatient2 As DataRow, rwProvider As DataRow, sNameObj As String, IsG5ToG2 As Boolean, typeIndex As Integer) As UB04.Section
            Dim lRefInsuranceType_REF1J As Section = Nothing
            Dim nInsur As Integer
            ' Each branch indexes the returned detail row directly, so the patient needs an
            ' insurance detail row at the chosen level.
            If typeIndex = Main.PRIMARY Then
                nInsur = CType(Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.PRIMARY)("IDINSUR"), Integer)
            ElseIf typeIndex = Main.SECONDARY Then
                nInsur = CType(Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.SECONDARY)("IDINSUR"), Integer)
            ElseIf typeIndex = Main.TERTIARY Then
                nInsur = CType(Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.TERTIARY)("IDINSUR"), Integer)
            Else
                nInsur = CType(Main.DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), Main.INDEPENDENT)("IDINSUR"), Integer)
            End If
            If nInsur < 1 Then Return Nothing
            Dim sNPIType As String = Main.DM.GetInsurNPICode(nInsur)
            If sNPIType.Trim = "" Then Return Nothing
            If IsG5ToG2 = True AndAlso sNPIType = "G5" Then
                sNPIType = "G2"
            End If

            Dim sRefProviderIdsSecondaryInsuranceID_REFXX As String
            Dim cNPIType As String
            cNPIType = Main.DM.GetPhysInsIdCodeEB(IdProvider, nInsur, bsDbfDatasetPhys.IDType.ID33B)
            ' The 33B id takes precedence and 24J is consulted only when 33B is blank. The 24J
            ' value is compared to "" without trimming.
            If cNPIType.Trim = "" Then
                sRefProviderIdsSecondaryInsuranceID_REFXX = Main.DM.GetPhysInsIdCodeEB(IdProvider, nInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)
                If sRefProviderIdsSecondaryInsuranceID_REFXX <> "" Then
                    lRefInsuranceType_REF1J = New Section(Me, sNameObj)
                    lRefInsuranceType_REF1J.Value.Add("REF*" & sNPIType & "*")
                    lRefInsuranceType_REF1J.Value.Add(sRefProviderIdsSecondaryInsuranceID_REFXX & "~")
                End If
            Else
                lRefInsuranceType_REF1J = New Section(Me, sNameObj)
                lRefInsuranceType_REF1J.Value.Add("REF*" & sNPIType & "*")
                lRefInsuranceType_REF1J.Value.Add(cNPIType & "~")
            End If

            Return lRefInsuranceType_REF1J
        End Function

        ''' <summary>
        ''' Builds the whole tree in file order. The envelope headers come from the payer row and
        ''' SYSINFO, followed by the transmission REF, the submitter NM1 and PER, and the receiver
        ''' NM1. Next comes one BillingProvider per distinct rendering provider among the selected
        ''' claims, and finally the trailers that mirror their headers.
        ''' </summary>
        Public Sub Load(dvClaims As DataView, type As TransactionType, typeIndex As Integer, lMedicare As arMedicares.drMedicare)
            ' Root member of "Electronic File" object model:
            Medicare = lMedicare

            Dim dvPers As New DataView
            ' Only the first SYSINFO row is read; it supplies the submitter name, contact and
            ' phone.
            Dim rwInfo As DataRow = Main.DM.GetData("select * from SYSINFO").Table.Rows(0)

            oInterchangeControlHeader_ISA = New Section_ISA(Me, "oInterchangeControlHeader_ISA")
            oInterchangeControlHeader_ISA.cReceiverID = Medicare.ReceiverId
            oInterchangeControlHeader_ISA.MedicareSubmitter = Medicare.Submitter
            oInterchangeControlHeader_ISA.dDate = Now
            oInterchangeControlHeader_ISA.nUsageIndicator = Medicare.Type
            oInterchangeControlHeader_ISA.ISA07 = Medicare.ISA07
            ' Time stamp in HHmmssfff form; for example, 14:05:09.123 gives "140509123". The IEA
            ' trailer copies this value.
            oInterchangeControlHeader_ISA.FileTimeNum = Date.Now.Hour.ToString("D02") & Date.Now.Minute.ToString("D02") & Date.Now.Second.ToString("D02") & Date.Now.Millisecond.ToString("D03")

            oFunctionalGroupHeader_GS = New Section_GS(Me, "oFunctionalGroupHeader_GS")
            oFunctionalGroupHeader_GS.cReceiverID = oInterchangeControlHeader_ISA.cReceiverID
            oFunctionalGroupHeader_GS.MedicareSubmitter = oInterchangeControlHeader_ISA.MedicareSubmitter
            oFunctionalGroupHeader_GS.dDate = oInterchangeControlHeader_ISA.dDate
            oFunctionalGroupHeader_GS.cFunctionalGroupID = "1" ' Set as default
            ' The month is not padded while the other parts are. March 7 at 09:05 gives "3070905"
            ' (seven digits), and any December date gives eight digits.
            oFunctionalGroupHeader_GS.GroupControlNumber = Date.Now.Month.ToString.Trim & Date.Now.Day.ToString("D02") & Date.Now.Hour.ToString("D02") & Date.Now.Minute.ToString("D02")
            oFunctionalGroupHeader_GS.IsSendCode = Medicare.IsSendCode
            oFunctionalGroupHeader_GS.SendCode = Medicare.SendCode
            oFunctionalGroupHeader_GS.IsVendCode = Medicare.IsVendCode
            oFunctionalGroupHeader_GS.VendCode = Medicare.VendCode
            oFunctionalGroupHeader_GS.VendCode2 = Medicare.Submitter
            oFunctionalGroupHeader_GS.IsLoop1000B = Medicare.IsLoop1000B
            oFunctionalGroupHeader_GS.Loop1000BCode = Medicare.Loop1000BCode
            GroupControlNumber = oFunctionalGroupHeader_GS.GroupControlNumber

            oTransactionSetHeader_ST = New Section_ST(Me, "oTransactionSetHeader_ST")
            oTransactionSetHeader_ST.cTransactionSetID = "0001"  ' Set as default

            ' The shared HL counter restarts here, before any billing provider section is created.
            nHLSectionCount = 0

            oBegin = New Section_BHT(Me, "oBegin")
            oBegin.dDate = oInterchangeControlHeader_ISA.dDate
            oBegin.nTransactionType = type

            ' REF01 - contains code for Medicare

            oTransmissionTypeIdentifier_REF = New Section_REF(Me, "oTransmissionTypeIdentifier_REF")
            oTransmissionTypeIdentifier_REF.nType = REF_Type.TransmissionType_87

            ' Production always uses 004010X098A1. Test data chooses by Is004010. Any other usage
            ' type leaves cCode unset.
            If Medicare.Type = Main.C_ID_MEDTYPEPRODUCTION Then
                oTransmissionTypeIdentifier_REF.cCode = "004010X098A1"
            End If
            If Medicare.Type = Main.C_ID_MEDTYPETESTDATA Then
                If Medicare.Is004010 Then
                    oTransmissionTypeIdentifier_REF.cCode = "004010X098A1"
                Else
                    oTransmissionTypeIdentifier_REF.cCode = "004010X098DA1"
                End If
            End If

            ' 1000A Submitter Name

            oSubmitter_NM1 = New Section_NM1(Me, "oSubmitter_NM1")
            oSubmitter_NM1.nType = EntityIdentifierCode.Submitter
            oSubmitter_NM1.nCodeID = CodeID.SubmitterID
            oSubmitter_NM1.Name33 = CType(rwInfo("NAME"), String).Trim

            ' The 1000A override applies only when it is enabled and its code is non-blank;
            ' otherwise the payer's submitter id is used.
            If Medicare.IsLoop1000A = True And Medicare.Loop1000ACode.Trim <> "" Then
                oSubmitter_NM1.cID = Medicare.Loop1000ACode
            Else
                oSubmitter_NM1.cID = Medicare.Submitter
            End If

            oSubmitterData_PER = New Section_PER(Me, "oSubmitterData_PER")

            oSubmitterData_PER.cContactName = CType(rwInfo("CONTACT"), String).Trim
            oSubmitterData_PER.cContactPhone = CType(rwInfo("PHONE"), String).Trim
            oSubmitterData_PER.IsSendCode = Medicare.IsSendCode
            oSubmitterData_PER.SendCode = Medicare.SendCode
            oSubmitterData_PER.IsVendCode = Medicare.IsVendCode
            oSubmitterData_PER.VendCode = Medicare.VendCode
            oSubmitterData_PER.VendCode2 = Medicare.Submitter
            oSubmitterData_PER.IsLoop1000B = Medicare.IsLoop1000B
            oSubmitterData_PER.Loop1000BCode = Medicare.Loop1000BCode

            ' 1000B NM1*40*2*FBCBS*****46*7000~
            Receiver = New Section(Me, "Receiver")

            ' The segment is assembled from pieces. Receiver FBCBS with 1000B code 7000 gives
            ' NM1*40*2*FBCBS*****46*7000~. With no override and a blank ReceiverId it ends in six
            ' asterisks and "~" with no id.
            Receiver.Value.Add("NM1*40*2*" & Medicare.Receiver & "*****")
            If Medicare.IsLoop1000B = True And Medicare.Loop1000BCode.Trim <> "" Then
                Receiver.Value.Add("46*" & Medicare.Loop1000BCode.Trim & "~")
            Else
                If Medicare.ReceiverId.Trim = "" Then
                    Receiver.Value.Add("*~")
                Else
                    Receiver.Value.Add("46*" & Medicare.ReceiverId & "~")
                End If
            End If

            Dim IdProviderReceiver As Integer
            Dim IdProviderClaimRendering As Integer
            Dim nIdProvider As Integer

            Dim IdProviders As New IntegerDictionary
            Dim IdPrCl2c As New IntegerDictionary
            Dim IdPrCl2o As New IntegerDictionary
            Dim rwCL As DataRow
            Dim Ids As IntegerDictionary
            Dim str As String = ""
            ' -1 means not yet set; the loop below stores the first selected claim's ID here.
            Dim nIdProviderClaimOther As Integer = -1
            Dim nIdProviderClaimRenderingOther As Integer = -1
            Dim nIdProviderRenderingOther As Integer = -1
            ' Collects the selected claim IDs into a comma list for the IN clause. At least one
            ' selected claim is needed for that list to be non-empty.
            For Each rowView As DataRowView In dvClaims
                nIdProvider = CType(rowView.Item("ID"), Integer)
                If nIdProviderClaimOther = -1 Then
                    nIdProviderClaimOther = nIdProvider
                End If
                If str.Length = 0 Then
                    str = nIdProvider.ToString
                Else
                    str = str & "," & nIdProvider.ToString
                End If
            Next
            ' Ordering by rendering provider, then patient, keeps each provider's claims together
            ' in the view that is later filtered per provider.
            dvPers = Main.DM.GetData("select CLAIMS.IDRENDPROV, PATIENT2.ID as IDPATIENT, CLAIMS.ID as IDCLAIMS,IDINSURDET, IDINSURPRI,IDINSURSEC , CLAIMS.IDINSUR  from CLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID where CLAIMS.ID in (" & str & ") order by 1,2")
            For Each rwCL In dvPers.Table.Rows
                IdProviderReceiver = CType(rwCL.Item("IDRENDPROV"), Integer)

                ' For the first selected claim, remembers its rendering provider so it can be
                ' passed to every BillingProvider.Load.
                If nIdProviderClaimOther = CType(rwCL("IDCLAIMS"), Integer) Then
                    nIdProviderClaimRenderingOther = IdProviderReceiver
                    nIdProviderRenderingOther = IdProviderClaimRendering
                End If

                ' The dictionary works as a set of distinct rendering providers; the empty
                ' per-provider dictionaries exist only as its values.
                If IdProviders.Contains(IdProviderReceiver) Then
                    Ids = CType(IdProviders.Item(IdProviderReceiver), IntegerDictionary)
                Else
                    Ids = New IntegerDictionary
                    IdProviders.Add(IdProviderReceiver, Ids)
                End If
            Next

            'Initializing secondary dictionaries for up-level sections (in order to avoid duplication):
            Dim IdProvs As Integer() = IdProviders.Keys
            Dim i As Integer
            Dim aID As Integer

            ' One slot per distinct rendering provider. With no claim rows the array is empty and
            ' no billing provider is written.
            ReDim aBillingProvider(IdProviders.Count - 1)


            i = 0

            For Each aID In IdProvs
                ' The same view is refiltered on each pass, so each BillingProvider.Load sees only
                ' its own provider's claim rows before the next iteration changes the filter.
                dvPers.RowFilter = ""
                dvPers.RowFilter = "IDRENDPROV = " & aID
                aBillingProvider(i) = New BillingProvider(Me, "aBillingProvider(" & i.ToString & ")")
                aBillingProvider(i).Load(aID, typeIndex, nIdProviderRenderingOther, nIdProviderClaimRenderingOther, i, dvPers)
                i = i + 1
            Next

            ' Trailers copy identifiers from their headers so each envelope pair matches. SE gets
            ' ST's "0001", GE gets GS's group id and control number, and IEA gets ISA's time
            ' stamp.
            oTransactionSetTrailer_SE = New Section_SE(Me, "oTransactionSetTrailer_SE")
            oTransactionSetTrailer_SE.cTransactionSetID = oTransactionSetHeader_ST.cTransactionSetID

            oFunctionalGroupTrailer_GE = New Section_GE(Me, "oFunctionalGroupTrailer_GE")
            oFunctionalGroupTrailer_GE.cFunctionalGroupID = oFunctionalGroupHeader_GS.cFunctionalGroupID
            ' Counts are fixed at one because Load builds exactly one transaction set inside one
            ' functional group.
            oFunctionalGroupTrailer_GE.nSetsNumber = 1
            oFunctionalGroupTrailer_GE.GroupControlNumber = GroupControlNumber

            oInterchangeControlTrailer_IEA = New Section_IEA(Me, "oInterchangeControlTrailer_IEA")
            oInterchangeControlTrailer_IEA.FileTimeNum = oInterchangeControlHeader_ISA.FileTimeNum
            oInterchangeControlTrailer_IEA.nGroupsNumber = 1
        End Sub

        ''' <summary>
        ''' Serializes the tree in envelope order: headers, then submitter and receiver, then each
        ''' billing provider between Cycle1 markers, then SE, GE and IEA. Every section field is
        ''' dereferenced here, so Load must already have filled them.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim i As Integer, sDiag As String
            Dim aGS As BillingProvider

            'Writing "Electronic File" object model to string:

            sDiag = ""
            sDiag = "NPI2" & " , "

            ' Produces a diagnostic line such as "--- EB 2.0 , NPI2 , 14:05 ---" with a two-digit
            ' hour and minute.
            EW.WriteDiagInfo("--- " & "EB 2.0" & " , " & sDiag & Now.TimeOfDay.Hours.ToString("D2") + ":" + Now.TimeOfDay.Minutes.ToString("D2") & " ---")

            oInterchangeControlHeader_ISA.Write(EW)
            oFunctionalGroupHeader_GS.Write(EW)
            oTransactionSetHeader_ST.Write(EW)
            oBegin.Write(EW)
            oSubmitter_NM1.Write(EW)
            oSubmitterData_PER.Write(EW)
            Receiver.Write(EW)

            i = 0

            ' Start and end markers bracket the provider loop; they pass 1 and 0 respectively as
            ' the second argument.
            EW.WriteSec("--- Cycle1 Start aBillingProvider ---", 1)

            ' If Load produced no billing providers, the body never runs and only the markers are
            ' written.
            For Each aGS In aBillingProvider
                i += 1
                EW.WriteSec("--- Cycle1 Item: " & i.ToString & " of " & aBillingProvider.Length.ToString & " aBillingProvider ---")
                aGS.Write(EW)
            Next
            EW.WriteSec("--- Cycle1 End aBillingProvider ---", 0)

            oTransactionSetTrailer_SE.Write(EW)
            oFunctionalGroupTrailer_GE.Write(EW)
            oInterchangeControlTrailer_IEA.Write(EW)
        End Sub
    End Class


    Partial Public Class BillingProvider
        ''' <summary>
        ''' Back-reference to the owning file, set once by the constructor.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public oBillingProviderSys_HL As Section_HL
        Public oBillingProviderData_NM1 As Section_NM1
        Public oBillingProviderAddress_N3 As Section_N3
        Public oBillingProviderAddress2_N4 As Section_N4
        Public oBillingProviderPayToAddressData_NM1 As Section_NM1
        Public oBillingProviderPayToAddress_N3 As Section_N3
        Public oBillingProviderPayToAddress2_N4 As Section_N4
        Public oSuperviser As Section
        Public InsurGroup As UB04.Section
        Public Ref1JQualifier As UB04.Section
        Public SiteId As UB04.Section
        Public oProvidersSecondaryInsuranceID_REF1C As Section_REF
        Public oTaxonomy_PRV As Section_PRV
        Public aInsuredData() As InsuredData
        ''' <summary>
        ''' Name given by ElectronicFileData.Load, such as "aBillingProvider(0)", matching the array
        ''' slot it fills.
        ''' </summary>
        Public NameObj As String = ""

        ''' <summary>
        ''' Stores only the parent and the name; every section field stays Nothing until loading
        ''' code assigns it.
        ''' </summary>
        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

End Class
