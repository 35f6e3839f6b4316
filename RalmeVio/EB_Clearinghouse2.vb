' Builds an electronic claim file in the X12 envelope layout. Export keeps only the caller's
' selected claim rows, loads an ElectronicFileData with one Medicare configuration record, and
' writes the result through an ExportDataWriter. ElectronicFileData.Load builds the interchange
' (ISA/IEA) and group (GS/GE) sections once. It then walks the claims by rendering provider and,
' within each provider, by insurer, rebuilding the transaction-set sections and loading a
' BillingProvider on each pass. Write emits the headers, then for every stored BillingProvider the
' transaction-set sections around that provider's own output, then the trailers. The REF helper
' methods look up insurance and provider identifier rows and return a section, or Nothing when no
' identifier applies.
Partial Public Class EB_Clearinghouse2

    Private ClaimsMedicares As arClaimsMedicares
    Private sWebUrl As String
    Private IsZENTEVELClearinghouse As Boolean
    Private Shared nInsuredSysParentId As Integer = 0
    Private Shared IsNoZeros As Boolean = False
    ''' <summary>
    ''' Shared, so one counter spans every instance and every export; Load resets it to zero at the
    ''' start of each insurer pass, before the billing provider for that pass is loaded.
    ''' </summary>
    Public Shared nHLSectionCount As Integer = 0
    Public Shared nParentHLID As Integer = 0
    Private Shared isPrintTaxID As Boolean = True
    Private Shared IsPrintRefID As Boolean = False

    ''' <summary>
    ''' The RowFilter set here stays on the caller's DataView after return. Only rows whose _SELECT
    ''' column equals 1 reach Load, and the Medicare record is the ItemLast entry for idMedicare.
    ''' The result is always True, so any failure in Load or Write shows up only as an exception.
    ''' </summary>
    Public Function Export(dvClaims As DataView, oEW As EB_Clearinghouse2.ExportDataWriter, [type] As EB_Clearinghouse2.TransactionType, idMedicare As Integer, insTypeIndex As Integer) As Boolean
        Dim oFileData As New EB_Clearinghouse2.ElectronicFileData
        dvClaims.RowFilter = "_SELECT = 1"
        oFileData.Load(dvClaims, [type], insTypeIndex, DM.GetMedicares(idMedicare).ItemLast)
        oFileData.Write(oEW)
        Return True
    End Function

    ''' <summary>
    ''' Holds one whole file. The transaction-set fields (ST, BHT, REF*87, submitter NM1, PER,
    ''' Receiver, SE) are single fields that each insurer pass in Load overwrites, so they hold the
    ''' final pass's sections when Write emits them for every billing provider.
    ''' </summary>
    Public Class ElectronicFileData
        Public SectionCount, STCount As Integer
        Public oInterchangeControlHeader_ISA As Section_ISA
        Public oFunctionalGroupHeader_GS As Section_GS
        Public oTransactionSetHeader_ST As Section_ST
        Public oBegin As Section_BHT
        Public oTransmissionTypeIdentifier_REF As Section_REF
        Public oSubmitter_NM1 As Section_NM1
        Public oSubmitterData_PER As Section_PER
        Public Receiver As Section
        Public aBillingProvider As ArrayList
        Public oTransactionSetTrailer_SE As Section_SE
        Public oFunctionalGroupTrailer_GE As Section_GE
        Public oInterchangeControlTrailer_IEA As Section_IEA
        ''' <summary>
        ''' GroupControlNumber is copied from the GS header in Load and handed to the GE trailer, so
        ''' header and trailer carry the same value.
        ''' </summary>
        Public FirstClaimProviderCodeXX, GroupControlNumber As String
        ''' <summary>
        ''' Set at the start of Load; GetInsur24J and GetRef1JQualifier read it without a Nothing
        ''' check, so they need Load, or an explicit assignment, to run first.
        ''' </summary>
        Public Medicare As arMedicares.drMedicare

        Public Sub New()
            SectionCount = 0
            STCount = 0
        End Sub


        '1C id qual
        Public Sub GetSecInsId2(lRefferingSecondaryIdentification_REF1G As Section_REF, rwRefProv As DataRow, rwSecondaryInsuranceData As DataRow)
            ' Fills the caller's REF section in place. It defaults to the 1G type with the trimmed
            ' LICENSE, and switches to the 1C type with PROVUPIN only when a secondary insurance
            ' row exists and its IDINSTYPE equals the Medicare insurance type ID. A Nothing row,
            ' or an IDINSTYPE of 0, leaves the 1G/LICENSE values.
            lRefferingSecondaryIdentification_REF1G.nType = REF_Type.Commercial_1G
            lRefferingSecondaryIdentification_REF1G.cCode = CType(rwRefProv("LICENSE"), String).Trim
            Dim nPaymentID As Integer = 0
            If rwSecondaryInsuranceData IsNot Nothing Then
                nPaymentID = CType(rwSecondaryInsuranceData("IDINSTYPE"), Integer)
            End If
            If nPaymentID > 0 Then
                If (nPaymentID = DM.InsType.oMedicare.ID) Then
                    lRefferingSecondaryIdentification_REF1G.nType = REF_Type.Medicare_1C
                    lRefferingSecondaryIdentification_REF1G.cCode = CType(rwRefProv("PROVUPIN"), String).Trim
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds the provider's secondary-insurance REF in three tiers. First it looks for a
        ''' PHYSIDS row whose IDTYPE equals the secondary insurer's PB33 value, then for a row of
        ''' the commercial type, and finally it falls back to the physician's PROVUPIN with the
        ''' commercial code. It returns Nothing only when the patient has no secondary insurance row
        ''' or its IDINSUR is below 1.
        ''' </summary>
        Public Function NewSecInsId(IdProvider As Integer, rwPatient2 As DataRow, rwPhys As DataRow, sNameObj As String) As Section_REF
            Dim oNewSecInsId As Section_REF = Nothing

            ' PROVUPIN is read before the early return, so rwPhys must hold a value castable to
            ' String even when the method ends up returning Nothing.
            Dim sPROVUPIN As String = CType(rwPhys("PROVUPIN"), String).Trim
            Dim nIdInsur As Integer
            If DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), SECONDARY) Is Nothing Then
                nIdInsur = 0
            Else
                nIdInsur = CType(DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), SECONDARY)("IDINSUR"), Integer)
            End If
            If nIdInsur < 1 Then
                Return Nothing
            End If
            Dim lColor As Integer
            lColor = CType(DM.Insur.GetRowById2(nIdInsur)("PB33"), Integer)

            Dim dvPhysIds As DataView
            ' IdProvider is an Integer, so the text concatenated into the query can only be digits
            ' and an optional minus sign.
            dvPhysIds = DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)
            Dim i As Integer
            Dim rwPhysId As DataRowView
            Dim sCode24K As String
            Dim sCode33 As String
            Dim sCodeEref As String
            Dim bFound As Boolean = False

            For i = 0 To dvPhysIds.Count - 1
                rwPhysId = dvPhysIds.Item(i)

                ' The first row whose IDTYPE matches the insurer's PB33 value wins; Exit For
                ' ignores any later matching rows, and only CODE24K goes into the section.
                If CType(rwPhysId("IDTYPE"), Integer) = lColor Then
                    sCode24K = CType(rwPhysId("CODE24K"), String).Trim
                    sCode33 = CType(rwPhysId("CODE33"), String).Trim
                    sCodeEref = CType(rwPhysId("CODEEREF"), String).Trim

                    bFound = True

                    oNewSecInsId = New Section_REF(Me, sNameObj)
                    oNewSecInsId.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                    oNewSecInsId.XXCode = DM.InsTypePB33.GetCodeById(lColor)
                    oNewSecInsId.cCode = sCode24K

                    Exit For
                End If
            Next

            If bFound Then
                Return oNewSecInsId
            End If

            ' Runs only when no row matched the insurer's PB33 type. It takes the first
            ' commercial-type row and labels it with the commercial code rather than a code looked
            ' up for lColor.
            For i = 0 To dvPhysIds.Count - 1
                rwPhysId = dvPhysIds.Item(i)

                If CType(rwPhysId("IDTYPE"), Integer) = DM.InsTypePB33.IdCommercial Then
                    sCode24K = CType(rwPhysId("CODE24K"), String).Trim
                    sCode33 = CType(rwPhysId("CODE33"), String).Trim
                    sCodeEref = CType(rwPhysId("CODEEREF"), String).Trim

                    oNewSecInsId = New Section_REF(Me, sNameObj)
                    oNewSecInsId.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                    oNewSecInsId.XXCode = DM.InsTypePB33.CodeCommercial
                    oNewSecInsId.cCode = sCode24K

                    bFound = True

                    Exit For
                End If
            Next

            ' This last fallback means that, once a secondary insurer exists, the method always
            ' returns a section, even if PHYSIDS has no rows for the provider.
            If Not bFound Then
                oNewSecInsId = New Section_REF(Me, sNameObj)
                oNewSecInsId.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                oNewSecInsId.XXCode = DM.InsTypePB33.CodeCommercial
                oNewSecInsId.cCode = sPROVUPIN
            End If

            Return oNewSecInsId
        End Function

        '1G id qual
        Public Function NewSecInsId3(rwRefProv As DataRow, rwSecondaryInsuranceData As DataRow) As Section_REF
            ' Same 1G/1C choice as GetSecInsId2, but it creates a new section and returns Nothing
            ' when the secondary row is missing or its IDINSTYPE is 0 or less. For example, an
            ' IDINSTYPE of 3 that is not the Medicare ID yields type 1G with the trimmed LICENSE.
            Dim oNewSecInsId3 As Section_REF

            Dim nPaymentID As Integer = 0
            If rwSecondaryInsuranceData IsNot Nothing Then
                nPaymentID = CType(rwSecondaryInsuranceData("IDINSTYPE"), Integer)
            Else
                Return Nothing
            End If
            If nPaymentID > 0 Then
                oNewSecInsId3 = New Section_REF(Me, "oRefferingSecondaryIdentification_REFXX")
                oNewSecInsId3.nType = REF_Type.Commercial_1G
                oNewSecInsId3.cCode = CType(rwRefProv("LICENSE"), String).Trim
                If nPaymentID = DM.InsType.oMedicare.ID Then
                    oNewSecInsId3.nType = REF_Type.Medicare_1C
                    oNewSecInsId3.cCode = CType(rwRefProv("PROVUPIN"), String).Trim
                End If
            Else
                Return Nothing
            End If
            Return oNewSecInsId3
        End Function

        ''' <summary>
        ''' Uses the patient's primary insurer only. It returns Nothing when there is no primary
        ''' row, IDINSUR is below 1, or the insurer's NPI code is blank. Group takes the ID33B
        ''' identifier and, if that is blank after Trim, the ID24JElectronic identifier.
        ''' </summary>
        Public Function GetInsuranceNPIIdCode(IdProvider As Integer, rwPatient2 As DataRow, rwProvider As DataRow, sNameObj As String, IsG5ToG2 As Boolean) As Section_REFNPI
            Dim oGetInsuranceNPIIdCode As Section_REFNPI = Nothing

            Dim nIdInsur As Integer
            Dim rwPrimInfo As DataRow = DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), PRIMARY)
            If rwPrimInfo Is Nothing Then
                nIdInsur = 0
            Else
                nIdInsur = CType(rwPrimInfo("IDINSUR"), Integer)
            End If

            If nIdInsur < 1 Then
                Return Nothing
            End If

            Dim sNPICode As String = DM.GetInsurNPICode(nIdInsur)

            If sNPICode.Trim = "" Then
                Return Nothing
            End If

            ' The comparison is exact, so a value such as "g5" or "G5 " with padding is not
            ' changed to G2.
            If IsG5ToG2 AndAlso sNPICode = "G5" Then
                sNPICode = "G2"
            End If

            oGetInsuranceNPIIdCode = New Section_REFNPI(Me, sNameObj)
            oGetInsuranceNPIIdCode.nType = REF_Type.NPI_XX
            oGetInsuranceNPIIdCode.IdCode = sNPICode

            oGetInsuranceNPIIdCode.Group = DM.GetPhysInsIdCode(IdProvider, nIdInsur, bsDbfDatasetPhys.IDType.ID33B)
            If oGetInsuranceNPIIdCode.Group.Trim = "" Then
                oGetInsuranceNPIIdCode.Group = DM.GetPhysInsIdCode(IdProvider, nIdInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)
            End If

            Return oGetInsuranceNPIIdCode
        End Function

        ''' <summary>
        ''' When the Medicare record is BCBSM and the provider has a LICENSE, returns
        ''' REF*0B*&lt;license&gt;~ at once. With a blank LICENSE the section created here stays
        ''' assigned. The method then goes on to the primary-insurer path, and if no payer ID is
        ''' found there it returns that empty section instead of Nothing.
        ''' </summary>
        Public Function GetInsur24J(rwProvider As DataRow, rwPatient2 As DataRow, sNameObj As String, IsG5ToG2 As Boolean) As Section
            Dim oGetInsur24J As Section = Nothing

            If Medicare.IsBCBSM Then
                oGetInsur24J = New Section(Me, sNameObj)
                If CType(rwProvider("LICENSE"), String).Trim <> "" Then
                    oGetInsur24J.Value.Add("REF*0B*" & CType(rwProvider("LICENSE"), String).Trim & "~")
                    Return oGetInsur24J
                End If
            End If

            Dim nIdInsur As Integer
            Dim rwPrimInfo As DataRow = DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), PRIMARY)
            If rwPrimInfo Is Nothing Then
                nIdInsur = 0
            Else
                nIdInsur = CType(rwPrimInfo("IDINSUR"), Integer)
            End If

            ' The identifier lookup uses the provider row's own ID; GetInsurGroup takes the
            ' provider ID as a separate argument instead.
            Dim nIdPhys As Integer = CType(rwProvider("ID"), Integer)

            If nIdInsur < 1 Then
                Return Nothing
            End If

            Dim sNPICode As String = DM.GetInsurNPICode(nIdInsur)

            If sNPICode.Trim = "" Then
                Return Nothing
            End If

            If IsG5ToG2 AndAlso sNPICode = "G5" Then
                sNPICode = "G2"
            End If

            Dim sPayerId As String
            sPayerId = DM.GetPhysInsIdCodeEB(nIdPhys, nIdInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)

            ' The segment is stored as two Value entries. For example, NPI code G5 with IsG5ToG2
            ' True and payer ID 12345 gives "REF*G2*" followed by "12345~".
            If sPayerId.Trim <> "" Then
                oGetInsur24J = New Section(Me, sNameObj)
                oGetInsur24J.Value.Add("REF*" & sNPICode & "*")
                oGetInsur24J.Value.Add(sPayerId & "~")
            End If

            Return oGetInsur24J
        End Function

        Public Function GetRef1JQualifier(sNameObj As String) As Section
            ' Both the IsQualCode flag and a non-blank QualCode are required; otherwise no REF*1J
            ' section is produced.
            If Medicare.IsQualCode AndAlso Medicare.QualCode.Trim <> "" Then
                Dim oRef1JQualifier As New Section(Me, sNameObj)
                oRef1JQualifier.Value.Add("REF*1J*" & Medicare.QualCode.Trim & "~")
                Return oRef1JQualifier
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Picks the insurer by typeIndex, and any value other than PRIMARY, SECONDARY or TERTIARY
        ''' uses INDEPENDENT. Unlike the other helpers it indexes the looked-up row directly, so a
        ''' patient without a row of that type raises a NullReferenceException rather than returning
        ''' Nothing.
        ''' </summary>
        Public Function GetInsurGroup(IdProvider As Integer, rwPatient2 As DataRow, rwProvider As DataRow, sNameObj As String, IsG5ToG2 As Boolean, typeIndex As Integer) As Section
            Dim oGetInsurGroup As Section = Nothing

            Dim nIdInsur As Integer
            Select Case typeIndex
                Case PRIMARY
                    nIdInsur = CType(DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), PRIMARY)("IDINSUR"), Integer)
                Case SECONDARY
                    nIdInsur = CType(DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), SECONDARY)("IDINSUR"), Integer)
                Case TERTIARY
                    nIdInsur = CType(DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), TERTIARY)("IDINSUR"), Integer)
                Case Else
                    nIdInsur = CType(DM.GetInsDetRowByType(CType(rwPatient2("ID"), Integer), INDEPENDENT)("IDINSUR"), Integer)
            End Select

            If nIdInsur < 1 Then
                Return Nothing
            End If

            Dim sNPICode As String = DM.GetInsurNPICode(nIdInsur)

            If sNPICode.Trim = "" Then
                Return Nothing
            End If

            If IsG5ToG2 AndAlso sNPICode = "G5" Then
                sNPICode = "G2"
            End If

            Dim sPayerId As String
            sPayerId = DM.GetPhysInsIdCodeEB(IdProvider, nIdInsur, bsDbfDatasetPhys.IDType.ID33B)
            ' ID33B is preferred. The ID24JElectronic fallback is compared to "" without Trim, so
            ' a value made only of spaces still produces a section.
            If sPayerId.Trim = "" Then
                sPayerId = DM.GetPhysInsIdCodeEB(IdProvider, nIdInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)
                If sPayerId <> "" Then
                    oGetInsurGroup = New Section(Me, sNameObj)
                    oGetInsurGroup.Value.Add("REF*" & sNPICode & "*")
                    oGetInsurGroup.Value.Add(sPayerId & "~")
                End If
            Else
                oGetInsurGroup = New Section(Me, sNameObj)
                oGetInsurGroup.Value.Add("REF*" & sNPICode & "*")
                oGetInsurGroup.Value.Add(sPayerId & "~")
            End If

            Return oGetInsurGroup
        End Function

        Public Sub Load(ByVal dvParam As DataView, ByVal [type] As TransactionType, ByVal typeIndex As Integer, lMedicare As arMedicares.drMedicare)
            ' Medicare is assigned first because the header setup below and the helper methods
            ' read it.
            Me.Medicare = lMedicare
            Dim dvClaims As New DataView
            Dim rwSysInfo As DataRow
            ' Only the first SYSINFO row is used; an empty table makes Rows(0) throw.
            rwSysInfo = DM.GetData("select * from SYSINFO").Table.Rows(0)

            Me.oInterchangeControlHeader_ISA = New Section_ISA(Me, "oInterchangeControlHeader_ISA")
            Me.oInterchangeControlHeader_ISA.cReceiverID = Medicare.ReceiverId
            Me.oInterchangeControlHeader_ISA.MedicareSubmitter = Medicare.Submitter
            Me.oInterchangeControlHeader_ISA.dDate = Now()
            Me.oInterchangeControlHeader_ISA.nUsageIndicator = Medicare.Type
            Me.oInterchangeControlHeader_ISA.ISA07 = Medicare.ISA07
            ' Nine characters: "000" followed by hour, minute and second, each padded to two
            ' digits. For example, 14:05:09 gives "000140509". The IEA trailer later copies this
            ' value.
            Me.oInterchangeControlHeader_ISA.FileTimeNum = "000" & Date.Now.Hour.ToString("D02") & Date.Now.Minute.ToString("D02") & Date.Now.Second.ToString("D02")

            Me.oFunctionalGroupHeader_GS = New Section_GS(Me, "oFunctionalGroupHeader_GS")
            Me.oFunctionalGroupHeader_GS.cReceiverID = Me.oInterchangeControlHeader_ISA.cReceiverID
            Me.oFunctionalGroupHeader_GS.MedicareSubmitter = Me.oInterchangeControlHeader_ISA.MedicareSubmitter
            Me.oFunctionalGroupHeader_GS.dDate = Me.oInterchangeControlHeader_ISA.dDate
            Me.oFunctionalGroupHeader_GS.cFunctionalGroupID = "1"
            ' The month is unpadded while day, hour and minute are padded, so the value has 7 or 8
            ' digits. For example, March 7 at 09:05 gives "3070905", and December 25 at 14:30
            ' gives "12251430".
            Me.oFunctionalGroupHeader_GS.GroupControlNumber = Date.Now.Month.ToString().Trim & Date.Now.Day.ToString("D02") & Date.Now.Hour.ToString("D02") & Date.Now.Minute.ToString("D02")
            Me.oFunctionalGroupHeader_GS.IsSendCode = Me.Medicare.IsSendCode
            Me.oFunctionalGroupHeader_GS.SendCode = Me.Medicare.SendCode
            Me.oFunctionalGroupHeader_GS.IsVendCode = Me.Medicare.IsVendCode
            Me.oFunctionalGroupHeader_GS.VendCode = Me.Medicare.VendCode
            Me.oFunctionalGroupHeader_GS.VendCode2 = Me.Medicare.Submitter
            Me.oFunctionalGroupHeader_GS.IsLoop1000B = Me.Medicare.IsLoop1000B
            Me.oFunctionalGroupHeader_GS.Loop1000BCode = Me.Medicare.Loop1000BCode
            Me.GroupControlNumber = oFunctionalGroupHeader_GS.GroupControlNumber

            Dim nId As Integer = 0
            Dim sIds As String = ""
            Dim oP As DataRowView

            Me.aBillingProvider = New ArrayList

            ' Joins the claim IDs of the rows visible in dvParam with commas, for example 5, 9 and
            ' 12 become "5,9,12". An empty view leaves sIds empty, so the query below gets "in
            ' ()".
            For Each oP In dvParam
                nId = CType(oP("ID"), Integer)
                If sIds.Length = 0 Then
                    sIds = nId.ToString()
                Else
                    sIds = sIds & "," & nId.ToString()
                End If
            Next

            nId = 0
            ' The ORDER BY on IDRENDPROV, IDINSUR and IDPATIENT fixes the order in which the
            ' distinct provider and insurer lists below are produced.
            dvClaims = DM.GetData("select CLAIMS.IDRENDPROV, PATIENT2.ID as IDPATIENT, CLAIMS.ID as IDCLAIMS,IDINSURDET, IDINSURPRI,IDINSURSEC , CLAIMS.IDINSUR  from CLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID where CLAIMS.ID in (" & sIds & ") order by IDRENDPROV,IDINSUR,IDPATIENT")
            Dim dvBillers As DataView
            Dim nIdRendProv As Integer
            Dim oBillingProvider As BillingProvider
            Dim TransactionId As Integer = 1

            ' ToTable with True keeps one row per distinct IDRENDPROV, in first-appearance order,
            ' which follows the query's sort.
            dvBillers = dvClaims.ToTable(True, New String() {"IDRENDPROV"}).DefaultView

            For i As Integer = 0 To dvBillers.Count - 1
                nIdRendProv = CType(dvBillers.Item(i)("IDRENDPROV"), Integer)

                oBillingProvider = New BillingProvider(Me, "oBillingProvider")

                ' The provider-only filter is reapplied on every outer pass because the inner loop
                ' leaves a provider-and-insurer filter on the same view.
                dvClaims.RowFilter = ""
                dvClaims.RowFilter = "IDRENDPROV = " & nIdRendProv.ToString()

                ' The same DataView object is shared by every BillingProvider, so filter changes
                ' made in later passes also change what earlier providers' dvClaims shows.
                oBillingProvider.dvClaims = dvClaims

                ' Numbers providers 1, 2, 3 and so on in the order of dvBillers, not per insurer.
                oBillingProvider.TransactionId = TransactionId

                Dim dvInsurancerBillers As DataView
                Dim nIdInsur As Integer = 0
                TransactionId += 1

                ' The distinct insurers are taken from the view while only this provider's rows
                ' are visible.
                dvInsurancerBillers = dvClaims.ToTable(True, New String() {"IDINSUR"}).DefaultView

                For iIns As Integer = 0 To dvInsurancerBillers.Count - 1
                    nIdInsur = CType(dvInsurancerBillers.Item(iIns)("IDINSUR"), Integer)

                    dvClaims.RowFilter = ""
                    dvClaims.RowFilter = "IDRENDPROV = " & nIdRendProv.ToString() & " AND IDINSUR = " & nIdInsur.ToString()

                    Me.oTransactionSetHeader_ST = New Section_ST(Me, "oTransactionSetHeader_ST")

                    ' Reset before each insurer's BillingProvider.Load, so hierarchical-level
                    ' numbering starts again for every provider and insurer pair.
                    EB_Clearinghouse2.nHLSectionCount = 0

                    Me.oBegin = New Section_BHT(Me, "oBegin")
                    Me.oBegin.dDate = Me.oInterchangeControlHeader_ISA.dDate
                    Me.oBegin.nTransactionType = [type]

                    Me.oTransmissionTypeIdentifier_REF = New Section_REF(Me, "oTransmissionTypeIdentifier_REF")
                    Me.oTransmissionTypeIdentifier_REF.nType = REF_Type.TransmissionType_87

                    ' Production gets the first version string, and test data picks one by
                    ' Is004010. Any other Medicare.Type leaves cCode unset.
                    If Medicare.Type = Main.C_ID_MEDTYPEPRODUCTION Then
                        Me.oTransmissionTypeIdentifier_REF.cCode = "004010X098A1"
                    End If
                    If Medicare.Type = Main.C_ID_MEDTYPETESTDATA Then
                        If Medicare.Is004010 Then
                            Me.oTransmissionTypeIdentifier_REF.cCode = "004010X098A1"
                        Else
                            Me.oTransmissionTypeIdentifier_REF.cCode = "004010X098DA1"
                        End If
                    End If

                    Me.oSubmitter_NM1 = New Section_NM1(Me, "oSubmitter_NM1")
                    Me.oSubmitter_NM1.nType = EntityIdentifierCode.Submitter
                    Me.oSubmitter_NM1.nCodeID = CodeID.SubmitterID
                    Me.oSubmitter_NM1.Name33 = CType(rwSysInfo("NAME"), String).Trim
                    ' And is not short-circuiting, so Loop1000ACode.Trim() runs even when
                    ' IsLoop1000A is False and throws if Loop1000ACode is Nothing; the same holds
                    ' for the receiver test below.
                    If Medicare.IsLoop1000A And Medicare.Loop1000ACode.Trim() <> "" Then
                        Me.oSubmitter_NM1.cID = Medicare.Loop1000ACode
                    Else
                        Me.oSubmitter_NM1.cID = Medicare.Submitter
                    End If
                    Me.oSubmitterData_PER = New Section_PER(Me, "oSubmitterData_PER")
                    Me.oSubmitterData_PER.cContactName = CType(rwSysInfo("CONTACT"), String).Trim
                    Me.oSubmitterData_PER.cContactPhone = CType(rwSysInfo("PHONE"), String).Trim
                    Me.oSubmitterData_PER.IsSendCode = Medicare.IsSendCode
                    Me.oSubmitterData_PER.SendCode = Medicare.SendCode
                    Me.oSubmitterData_PER.IsVendCode = Medicare.IsVendCode
                    Me.oSubmitterData_PER.VendCode = Medicare.VendCode
                    Me.oSubmitterData_PER.VendCode2 = Medicare.Submitter
                    Me.oSubmitterData_PER.IsLoop1000B = Medicare.IsLoop1000B
                    Me.oSubmitterData_PER.Loop1000BCode = Medicare.Loop1000BCode

                    Me.Receiver = New Section(Me, "Receiver")
                    ' The receiver segment is assembled from pieces: "NM1*40*2*<Receiver>*****"
                    ' followed by "46*<code>~", where the code is Loop1000BCode when enabled and
                    ' non-blank, otherwise ReceiverId. A blank ReceiverId gives "*~" instead.
                    Me.Receiver.Value.Add("NM1*40*2*" & Medicare.Receiver & "*****")
                    If Medicare.IsLoop1000B And Medicare.Loop1000BCode.Trim() <> "" Then
                        Me.Receiver.Value.Add("46*" & Medicare.Loop1000BCode.Trim() & "~")
                    Else
                        If Medicare.ReceiverId.Trim() = "" Then
                            Me.Receiver.Value.Add("*~")
                        Else
                            Me.Receiver.Value.Add("46*" & Medicare.ReceiverId & "~")
                        End If
                    End If

                    ' The same BillingProvider object is loaded and added once for each insurer
                    ' that has rows. A provider with two insurers therefore appears twice in
                    ' aBillingProvider as one reference, holding whatever the last Load left.
                    If dvClaims.Count > 0 Then
                        oBillingProvider.Load(nIdRendProv, typeIndex, dvClaims, nIdInsur)
                        Me.aBillingProvider.Add(oBillingProvider)
                    End If

                    Me.oTransactionSetTrailer_SE = New Section_SE(Me, "oTransactionSetTrailer_SE")
                Next
            Next

            '**************************************
            '* Loading "Functional Group Trailer" *
            '**************************************
            Me.oFunctionalGroupTrailer_GE = New Section_GE(Me, "oFunctionalGroupTrailer_GE")
            ' The set count is fixed at 1 and the group control number matches the GS header.
            Me.oFunctionalGroupTrailer_GE.cFunctionalGroupID = Me.oFunctionalGroupHeader_GS.cFunctionalGroupID
            Me.oFunctionalGroupTrailer_GE.nSetsNumber = 1
            Me.oFunctionalGroupTrailer_GE.GroupControlNumber = Me.GroupControlNumber

            '**************************************
            '* Loading "Interchange Control Tailer" *
            '**************************************
            Me.oInterchangeControlTrailer_IEA = New Section_IEA(Me, "oInterchangeControlTrailer_IEA")
            ' The interchange trailer repeats the header's FileTimeNum and a group count of 1,
            ' matching the single GS/GE pair.
            Me.oInterchangeControlTrailer_IEA.FileTimeNum = Me.oInterchangeControlHeader_ISA.FileTimeNum
            Me.oInterchangeControlTrailer_IEA.nGroupsNumber = 1
        End Sub

        '**************************************************************************************************

        Public Sub Write(ByRef EW As EB_Clearinghouse2.ExportDataWriter)
            ' Needs Load to have run, since every section field is otherwise Nothing. The order
            ' written is ISA, GS, then one transaction set per aBillingProvider entry, then GE and
            ' IEA.
            Dim sNPIText As String = ""
            Dim i As Integer

            ' The diagnostic line reads "--- EB 2.0 , NPI2 , HH:MM ---"; at 09:05 it is "--- EB
            ' 2.0 , NPI2 , 09:05 ---".
            sNPIText = "NPI2 , "

            EW.WriteDiagInfo("--- EB 2.0 , " & sNPIText & Now.TimeOfDay.Hours.ToString("D2") & ":" & Now.TimeOfDay.Minutes.ToString("D2") & " ---")

            '***********************************
            '*   Interchange Control Header
            '***********************************
            Me.oInterchangeControlHeader_ISA.Write(EW)

            '**********************************************
            '*   Functional Group Header (Group Header)   *
            '**********************************************
            Me.oFunctionalGroupHeader_GS.Write(EW)

            '**************************************************************************************************

            For i = 0 To Me.aBillingProvider.Count - 1
                Dim oP As BillingProvider
                ' Every provider entry is wrapped in the same ST, BHT, REF*87, submitter NM1, PER
                ' and receiver NM1 sections and the same SE, all from the final insurer pass in
                ' Load.
                oP = CType(Me.aBillingProvider.Item(i), BillingProvider)

                '*****************************************************
                '*   Transaction Set Header (Billing Provider Info.) *
                '*****************************************************
                Me.oTransactionSetHeader_ST.Write(EW)

                'BEGIN

                Me.oBegin.Write(EW)

                '****************************************
                '*   Transmission Type Identification   *
                '****************************************

                'REF*87
                Me.oTransmissionTypeIdentifier_REF.Write(EW)

                'NM1*41

                Me.oSubmitter_NM1.Write(EW)

                'PER

                Me.oSubmitterData_PER.Write(EW)

                'NM1*40

                Me.Receiver.Write(EW)

                'PROVIDER INFO

                oP.Write(EW)


                '*********************************************
                '*       Transaction Set Tailer              *
                '*   (marks the end of the transaction set) *
                '*********************************************
                Me.oTransactionSetTrailer_SE.Write(EW)


            Next

            '*************************************************************************************************

            '**************************************
            '*   Functional Group Tailer (marks the *
            '*   end of Functional Group)           *
            '**************************************
            Me.oFunctionalGroupTrailer_GE.Write(EW)

            '**************************************
            '*   Interchange Control Tailer (marks the *
            '*   end of Interchange Control)        *
            '**************************************
            Me.oInterchangeControlTrailer_IEA.Write(EW)
        End Sub

    End Class

    Partial Public Class BillingProvider

        ''' <summary>
        ''' Back-reference to the owning file, giving the provider access to Medicare and to the REF
        ''' helper methods defined there.
        ''' </summary>
        Public MyParent As ElectronicFileData

        '****************************************
        '*   Billing Provider Hierarchical Level
        '****************************************
        Public oBillingProviderSys_HL As Section_HL

        '****************************************
        '*   Billing Provider Name.
        '*   Billing provider is a Service Provider        
        '****************************************
        Public oBillingProviderData_NM1 As Section_NM1

        '****************************************
        '*   Billing Provider Address
        '****************************************
        Public oBillingProviderAddress_N3 As Section_N3
        Public oBillingProviderAddress2_N4 As Section_N4

        Public oSuperviser As Section
        Public InsurGroup As Section
        Public Ref1JQualifier As Section
        Public SiteId As Section
        '**************************************************************************************************

        Public oProvidersSecondaryInsuranceID_REF1C As Section_REF
        Public oTaxonomy_PRV As Section_PRV

        ''' <summary>
        ''' The view shared with ElectronicFileData.Load; its RowFilter keeps changing while Load
        ''' runs, so it shows only the filter set last.
        ''' </summary>
        Public dvClaims As DataView
        ''' <summary>
        ''' Assigned by ElectronicFileData.Load before this provider is loaded; it counts per
        ''' rendering provider, starting at 1.
        ''' </summary>
        Public TransactionId As Integer
        Public aInsuredData() As InsuredData

        Public NameObj As String = ""

        ''' <summary>
        ''' Only the parent and name are set here; the section fields, dvClaims and aInsuredData
        ''' remain Nothing until Load or the caller fills them.
        ''' </summary>
        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

End Class
