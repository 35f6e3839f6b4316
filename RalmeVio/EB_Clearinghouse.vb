' Builds an X12 claims file for a clearinghouse from the claims ticked in a DataView. Export reads
' two zero-printing flags from the chosen MEDICARE row, ElectronicFileData.Load builds the
' envelope, header, submitter and receiver segments plus one BillingProvider block per distinct
' rendering provider, and Write then sends every section to an ExportDataWriter in envelope order.
' The helper functions build optional REF sections from patient insurance and physician id tables,
' and return Nothing when no segment should be written. Shared fields on EB_Clearinghouse carry
' the zero flags and the HL counter to every nested class, so Export's settings apply until the
' next export, and Load resets the counter for each file.
Imports MySql.Data.MySqlClient
Imports MySql.Data

Partial Public Class EB_Clearinghouse

#Region "Export"

    Dim ClaimsMedicares As arClaimsMedicares
    Dim sWebUrl As String
    Dim IsZENTEVELClearinghouse As Boolean
    Private Shared nInsuredSysParentId As Integer = 0
    ''' <summary>
    ''' Set by Export from the ISZEROCLM column of the chosen MEDICARE row: any non-zero value gives
    ''' True, 0 gives False. Being Shared, the value holds for every instance until the next Export.
    ''' </summary>
    Private Shared IsShowZeroOnClaimLevel As Boolean = False
    ''' <summary>
    ''' Same as the claim-level flag, but read from the ISZEROSVC column.
    ''' </summary>
    Private Shared IsShowZeroOnServiceLineLevel As Boolean = False
    ''' <summary>
    ''' Shared HL counter, so its value carries over between files until Load sets it back to zero.
    ''' </summary>
    Public Shared nHLSectionCount As Integer = 0
    Public Shared nParentHLID As Integer = 0
    Private Shared IsPrintTaxID As Boolean = True
    Private Shared IsPrintRefID As Boolean = False

    ''' <summary>
    ''' Runs the export for the medicare settings idMedicare. Steps are ordered: the zero flags are
    ''' set before Load so the nested sections see them, and Load must finish before Write because
    ''' Write only emits what Load built. Returns True when no exception is raised.
    ''' </summary>
    Public Function Export(ByVal dvClaims As DataView, ByVal oEW As ExportDataWriter, ByVal type As TransactionType, idMedicare As Integer, insTypeIndex As Integer) As Boolean
        Dim oElectronicFileData As EB_Clearinghouse.ElectronicFileData

        oElectronicFileData = New EB_Clearinghouse.ElectronicFileData

        ' Only rows whose _SELECT column is 1 are exported. The filter stays on the caller's
        ' DataView after Export returns.
        dvClaims.RowFilter = "_SELECT = 1"

        ' idMedicare is an Integer, so the concatenated SQL holds only a number.
        IsShowZeroOnClaimLevel = Main.DM.GetDataFieldInt("SELECT ISZEROCLM FROM MEDICARE WHERE ID = " & idMedicare.ToString) <> 0
        IsShowZeroOnServiceLineLevel = Main.DM.GetDataFieldInt("SELECT ISZEROSVC FROM MEDICARE WHERE ID = " & idMedicare.ToString) <> 0

        ' ItemLast of the medicare collection for idMedicare becomes Load's settings row; every
        ' later helper reads Medicare from it.
        oElectronicFileData.Load(dvClaims, type, insTypeIndex, Main.DM.GetMedicares(idMedicare).ItemLast)

        oElectronicFileData.Write(oEW)

        Return True
    End Function

    ''' <summary>
    ''' Holds one whole interchange: envelope and header sections, the receiver NM1 kept as raw text
    ''' pieces, and one BillingProvider per rendering provider. Load fills the fields and Write
    ''' emits them in declaration order.
    ''' </summary>
    Public Class ElectronicFileData

        Public SectionCount As Integer

        Public oInterchangeControlHeader_ISA As EB_Clearinghouse.Section_ISA 'ISA
        Public oFunctionalGroupHeader_GS As EB_Clearinghouse.Section_GS 'GS
        Public oTransactionSetHeader_ST As EB_Clearinghouse.Section_ST 'ST
        Public oBegin As EB_Clearinghouse.Section_BHT  'BHT
        Public oTransmissionTypeIdentifier_REF As EB_Clearinghouse.Section_REF 'REF
        Public oSubmitter_NM1 As EB_Clearinghouse.Section_NM1 'NM1
        Public oSubmitterData_PER As EB_Clearinghouse.Section_PER  'PER
        ''' <summary>
        ''' Plain Section whose Value list holds literal segment text, built in Load instead of
        ''' through a typed section class.
        ''' </summary>
        Public Receiver As EB_Clearinghouse.Section 'NM1 

        ''' <summary>
        ''' One entry per distinct rendering provider among the selected claims; sized in Load.
        ''' </summary>
        Public aBillingProvider() As EB_Clearinghouse.BillingProvider

        Public oTransactionSetTrailer_SE As EB_Clearinghouse.Section_SE 'SE
        Public oFunctionalGroupTrailer_GE As EB_Clearinghouse.Section_GE 'GE
        Public oInterchangeControlTrailer_IEA As EB_Clearinghouse.Section_IEA   'IEA

        ''' <summary>
        ''' Set only while its block is being written in Write and cleared to Nothing afterwards, so
        ''' code writing nested sections can reach the current block.
        ''' </summary>
        Public CurBillingProvider As BillingProvider

        Public FirstClaimProviderCodeXX As String

        ''' <summary>
        ''' Copied from the GS header in Load so the GE trailer carries the same control number.
        ''' </summary>
        Public GroupControlNumber As String

        ''' <summary>
        ''' Settings row given to Load. GetInsur24J and GetRef1JQualifier read it, so they need Load
        ''' to have run first.
        ''' </summary>
        Public Medicare As arMedicares.drMedicare

        Sub New()
            SectionCount = 0
        End Sub

        ''' <summary>
        ''' Fills an existing REF section in place. It starts as commercial 1G with the provider's
        ''' LICENSE and switches to Medicare 1C with PROVUPIN only when the secondary insurance
        ''' row's IDINSTYPE equals the Medicare type id. A Nothing row or an IDINSTYPE of 0 keeps
        ''' the 1G values.
        ''' </summary>
        Sub GetSecInsId2(ByVal lRefferingSecondaryIdentification_REF1G As EB_Clearinghouse.Section_REF, ByVal rwRefProv As DataRow, ByVal rwSecondaryInsuranceData As DataRow)
            Dim NewSecInsId2_Type As REF_Type
            NewSecInsId2_Type = EB_Clearinghouse.REF_Type.Commercial_1G

            lRefferingSecondaryIdentification_REF1G.nType = NewSecInsId2_Type
            lRefferingSecondaryIdentification_REF1G.cCode = CStr(rwRefProv("LICENSE")).Trim
            Dim nInsTypeIndex As Integer = 0
            If rwSecondaryInsuranceData IsNot Nothing Then
                nInsTypeIndex = rwSecondaryInsuranceData("IDINSTYPE")
            End If

            If nInsTypeIndex > 0 Then
                If nInsTypeIndex = Main.DM.InsType.oMedicare.ID Then
                    lRefferingSecondaryIdentification_REF1G.nType = EB_Clearinghouse.REF_Type.Medicare_1C
                    lRefferingSecondaryIdentification_REF1G.cCode = CStr(rwRefProv("PROVUPIN")).Trim
                End If
            End If
        End Sub
        ''' <summary>
        ''' Sets the relationship fields of the SBR section from the insurance detail row. When
        ''' rwInsDet is Nothing it returns with the section unchanged.
        ''' </summary>
        Sub LoadDataRelationSection_SBR(ByRef oSection_SBR As EB_Clearinghouse.Section_SBR, ByVal rwInsDet As DataRow, ByVal rwInsur As DataRow)
            If rwInsDet Is Nothing Then Exit Sub
            If rwInsur IsNot Nothing Then
                ' check for Medicare as secondary insurance
                ' if according EB documentation insurance
                ' specified in most situations to be sent as
                ' secondary but subscriber is same as a patient
                ' you should put SBR02 = '18'
                If CBool(rwInsur("ISNOTSBR")) Then
                    ' IsIncludeSBR02 is only ever cleared here, never set to True, so the section
                    ' keeps its earlier value when ISNOTSBR is false or rwInsur is Nothing.
                    oSection_SBR.IsIncludeSBR02 = False
                End If
            End If

            ' ASSAME true means the patient is the subscriber: the relationship is Self and
            ' IsPatientIsTheSubScriber is not touched.
            If CBool(rwInsDet("ASSAME")) Then
                oSection_SBR.nRelationship = EB_Clearinghouse.RelationshipType.Self
            Else
                oSection_SBR.IsPatientIsTheSubScriber = False
                ' The relationship name from IDPATINS is trimmed and upper-cased before matching,
                ' so " child " matches CHILD. Any other name, empty included, falls back to Self
                ' while IsPatientIsTheSubScriber stays False.
                Select Case Main.DM.PatIns.GetNameById(CInt(rwInsDet("IDPATINS"))).Trim.ToUpper
                    Case "CHILD" : oSection_SBR.nRelationship = EB_Clearinghouse.RelationshipType.Child
                    Case "SPOUSE" : oSection_SBR.nRelationship = EB_Clearinghouse.RelationshipType.Spouse
                    Case "OTHER" : oSection_SBR.nRelationship = EB_Clearinghouse.RelationshipType.Other
                    Case Else : oSection_SBR.nRelationship = EB_Clearinghouse.RelationshipType.Self
                End Select
            End If
        End Sub
        ''' <summary>
        ''' Builds an XX-type REF for the patient's secondary insurer. It looks up that insurer's
        ''' PB33 id type and scans the provider's PHYSIDS rows, first for that type and then for the
        ''' commercial type, taking CODE24K as the code. With no match it uses the physician's
        ''' PROVUPIN under the commercial qualifier. The only path that returns Nothing is when
        ''' there is no secondary insurer.
        ''' </summary>
        Function NewSecInsId(ByVal IdProvider As Integer, ByVal rwPatient2 As DataRow, ByVal rwPhys As DataRow, sNameObj As String) As EB_Clearinghouse.Section_REF
            Dim oRefferingSecondaryIdentification_REF As EB_Clearinghouse.Section_REF
            oRefferingSecondaryIdentification_REF = Nothing

            Dim sAltDocNum As String
            ' Read before the insurer check so that it is ready as the last fallback code.
            sAltDocNum = CStr(rwPhys("PROVUPIN")).Trim

            Dim nIdtypePB33 As Integer

            Dim rwInsDet As DataRow
            ' A missing SECONDARY detail row is treated as insurer id 0, which leads to the early
            ' return below.
            rwInsDet = Main.DM.GetInsDetRowByType(rwPatient2("ID"), Main.SECONDARY)

            Dim IdInsurSec As Integer
            If rwInsDet Is Nothing Then
                IdInsurSec = 0
            Else
                IdInsurSec = rwInsDet("IDINSUR")
            End If

            ' If the patient does not have secondary insurance then exit
            ' and don't include the 1G, 1J or 1C REF qualifiers
            If IdInsurSec < 1 Then
                Return Nothing
            End If

            Dim rwInsur As DataRow
            rwInsur = Main.DM.Insur.GetRowById2(IdInsurSec)

            ' PB33 is the IDTYPE wanted in PHYSIDS. For example, PB33 = 5 matches only PHYSIDS
            ' rows whose IDTYPE is 5.
            nIdtypePB33 = rwInsur("PB33")
            Dim dvPhysIds As DataView
            ' If the provider has no PHYSIDS rows, both loops are skipped and the PROVUPIN
            ' fallback applies.
            dvPhysIds = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)
            Dim Typ As Integer
            Dim Filler24K As String
            Dim Txt As String
            Dim EmptyValue As String
            Dim ItemFound As Boolean

            ItemFound = False
            ' The first matching row wins; Exit For ignores later rows with the same IDTYPE.
            For Typ = 0 To dvPhysIds.Count - 1
                With dvPhysIds.Item(Typ)
                    If CInt(.Item("IDTYPE")) = nIdtypePB33 Then
                        'We need this value
                        Filler24K = CStr(.Item("CODE24K")).Trim()
                        Txt = CStr(.Item("CODE33")).Trim()
                        EmptyValue = CStr(.Item("CODEEREF")).Trim()
                        ItemFound = True
                        oRefferingSecondaryIdentification_REF = New EB_Clearinghouse.Section_REF(Me, sNameObj)
                        oRefferingSecondaryIdentification_REF.nType = EB_Clearinghouse.REF_Type.ProvidersSecondaryInsuranceID_XX
                        ' The qualifier comes from the PB33 code table for the matched type; the
                        ' code comes from the row's CODE24K.
                        oRefferingSecondaryIdentification_REF.XXCode = Main.DM.InsTypePB33.GetCodeById(nIdtypePB33)
                        oRefferingSecondaryIdentification_REF.cCode = Filler24K
                        Exit For
                    End If
                End With
            Next
            If ItemFound Then
                Return oRefferingSecondaryIdentification_REF
            Else
                'try to find value for Commercial.
                For Typ = 0 To dvPhysIds.Count - 1
                    With dvPhysIds.Item(Typ)
                        If CInt(.Item("IDTYPE")) = Main.DM.InsTypePB33.IdCommercial Then
                            'We need this value
                            Filler24K = CStr(.Item("CODE24K")).Trim()
                            Txt = CStr(.Item("CODE33")).Trim()
                            EmptyValue = CStr(.Item("CODEEREF")).Trim()
                            oRefferingSecondaryIdentification_REF = New EB_Clearinghouse.Section_REF(Me, sNameObj)
                            oRefferingSecondaryIdentification_REF.nType = EB_Clearinghouse.REF_Type.ProvidersSecondaryInsuranceID_XX
                            oRefferingSecondaryIdentification_REF.XXCode = Main.DM.InsTypePB33.CodeCommercial
                            oRefferingSecondaryIdentification_REF.cCode = Filler24K
                            ItemFound = True
                            Exit For
                        End If
                    End With
                Next
                ' Neither pass matched. PROVUPIN is sent under the commercial qualifier, so a
                ' patient with a secondary insurer always gets a section.
                If Not ItemFound Then
                    oRefferingSecondaryIdentification_REF = New EB_Clearinghouse.Section_REF(Me, sNameObj)
                    oRefferingSecondaryIdentification_REF.nType = EB_Clearinghouse.REF_Type.ProvidersSecondaryInsuranceID_XX
                    oRefferingSecondaryIdentification_REF.XXCode = Main.DM.InsTypePB33.CodeCommercial
                    oRefferingSecondaryIdentification_REF.cCode = sAltDocNum
                End If
                Return oRefferingSecondaryIdentification_REF
            End If

        End Function
        ''' <summary>
        ''' Makes the same 1G/1C choice as GetSecInsId2, but creates a new section. It returns
        ''' Nothing when the secondary insurance row is missing or its IDINSTYPE is below 1, so no
        ''' REF is written in those cases.
        ''' </summary>
        Function NewSecInsId3(ByVal rwRefProv As DataRow, ByVal rwSecondaryInsuranceData As DataRow) As EB_Clearinghouse.Section_REF
            Dim oAttendingSecondaryIdentification_REF As EB_Clearinghouse.Section_REF

            Dim NewSecInsId2_Type As REF_Type
            NewSecInsId2_Type = EB_Clearinghouse.REF_Type.Commercial_1G

            Dim nInsTypeIndex As Integer = 0
            If rwSecondaryInsuranceData IsNot Nothing Then
                nInsTypeIndex = rwSecondaryInsuranceData("IDINSTYPE")
            Else
                Return Nothing
            End If

            If nInsTypeIndex < 1 Then
                Return Nothing
            End If

            ' The section name is fixed here, whatever the caller.
            oAttendingSecondaryIdentification_REF = New EB_Clearinghouse.Section_REF(Me, "oRefferingSecondaryIdentification_REFXX")
            oAttendingSecondaryIdentification_REF.nType = NewSecInsId2_Type
            oAttendingSecondaryIdentification_REF.cCode = CStr(rwRefProv("LICENSE")).Trim

            ' Medicare secondary insurance replaces the license with PROVUPIN and the type with
            ' 1C.
            If nInsTypeIndex = Main.DM.InsType.oMedicare.ID Then
                oAttendingSecondaryIdentification_REF.nType = EB_Clearinghouse.REF_Type.Medicare_1C
                oAttendingSecondaryIdentification_REF.cCode = CStr(rwRefProv("PROVUPIN")).Trim
            End If

            Return oAttendingSecondaryIdentification_REF
        End Function

        ''' <summary>
        ''' Returns a REF carrying the provider's electronic 24J id for the patient's primary
        ''' insurer, qualified by that insurer's NPI code. Under BCBSM settings with a non-empty
        ''' LICENSE it returns a REF*0B section with that license at once. With an empty LICENSE,
        ''' the section created in that branch stays in lSecLoop and is what gets returned if no 24J
        ''' id is found; otherwise a missing id gives Nothing.
        ''' </summary>
        Function GetInsur24J(ByVal rwProvider As DataRow, ByVal rwPatient2 As DataRow, sNameObj As String, IsG5ToG2 As Boolean) As EB_Clearinghouse.Section

            Dim lSecLoop As EB_Clearinghouse.Section
            lSecLoop = Nothing
            If Medicare.IsBCBSM Then
                lSecLoop = New EB_Clearinghouse.Section(Me, sNameObj)
                If CStr(rwProvider("LICENSE")).Trim <> "" Then
                    ' Written as one Value entry: for example, license AB12 gives REF*0B*AB12~.
                    lSecLoop.Value.Add("REF*0B*" & CStr(rwProvider("LICENSE")).Trim & "~")
                    Return lSecLoop
                End If
            End If

            Dim rw As DataRow
            ' The patient's PRIMARY detail row; a missing row means insurer id 0 and no section.
            rw = Main.DM.GetInsDetRowByType(rwPatient2("ID"), Main.PRIMARY)

            Dim IdInsur As Integer

            If rw Is Nothing Then
                IdInsur = 0
            Else
                IdInsur = rw("IDINSUR")
            End If

            Dim IdProvider As Integer = rwProvider("ID")

            If IdInsur < 1 Then
                Return Nothing
            End If


            Dim NpiCode As String
            NpiCode = Main.DM.GetInsurNPICode(IdInsur)
            ' An insurer without an NPI code gives no segment, because the code is the REF
            ' qualifier.
            If NpiCode.Trim = "" Then
                Return Nothing
            End If

            ' With IsG5ToG2 set, an NPI code of exactly G5 is sent as G2. Any other code, or G5
            ' with the flag off, passes unchanged.
            If IsG5ToG2 AndAlso NpiCode = "G5" Then
                NpiCode = "G2"
            End If


            Dim EligId As String

            ' The provider's electronic 24J id for this insurer; a blank id leaves lSecLoop as it
            ' was.
            EligId = Main.DM.GetPhysInsIdCodeEB(IdProvider, IdInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)
            If EligId.Trim <> "" Then
                lSecLoop = New EB_Clearinghouse.Section(Me, sNameObj)
                ' The two Value pieces together form the segment: for example, NPI code G2 and id
                ' 12345 give REF*G2*12345~.
                lSecLoop.Value.Add("REF*" & NpiCode & "*")
                lSecLoop.Value.Add(EligId & "~")
            End If

            Return lSecLoop
        End Function

        ''' <summary>
        ''' Builds REF*1J from the settings' QualCode when its flag is on and the trimmed code is
        ''' not empty. Otherwise it returns Nothing, so the caller writes no segment.
        ''' </summary>
        Function GetRef1JQualifier(sNameObj As String) As EB_Clearinghouse.Section
            If Medicare.IsQualCode AndAlso Medicare.QualCode.Trim <> "" Then
                Dim Section As EB_Clearinghouse.Section

                Section = New Section(Me, sNameObj)
                Section.Value.Add("REF*1J*" & Medicare.QualCode.Trim & "~")

                Return Section
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Picks the insurance detail row by typeIndex: PRIMARY, SECONDARY or TERTIARY, with any
        ''' other value taken as INDEPENDENT. It then builds REF*&lt;NPI code&gt;*&lt;id&gt;~ for
        ''' the provider. The 33B id is preferred and the electronic 24J id is the fallback. The
        ''' result is Nothing when the insurer id is below 1, the insurer has no NPI code, or no id
        ''' is found.
        ''' </summary>
        Function GetInsurGroup(ByVal IdProvider As Integer, ByVal rwPatient2 As DataRow, ByVal rwProvider As DataRow, sNameObj As String, IsG5ToG2 As Boolean, typeIndex As Integer) As EB_Clearinghouse.Section
            Dim lSecLoop As EB_Clearinghouse.Section
            lSecLoop = Nothing

            Dim rw As DataRow
            Dim IdInsur As Integer

            Select Case typeIndex
                Case Main.PRIMARY
                    rw = Main.DM.GetInsDetRowByType(rwPatient2("ID"), Main.PRIMARY)
                    IdInsur = rw("IDINSUR")
                Case Main.SECONDARY
                    rw = Main.DM.GetInsDetRowByType(rwPatient2("ID"), Main.SECONDARY)
                    IdInsur = rw("IDINSUR")
                Case Main.TERTIARY
                    rw = Main.DM.GetInsDetRowByType(rwPatient2("ID"), Main.TERTIARY)
                    IdInsur = rw("IDINSUR")
                Case Else
                    rw = Main.DM.GetInsDetRowByType(rwPatient2("ID"), Main.INDEPENDENT)
                    IdInsur = rw("IDINSUR")
            End Select

            If IdInsur < 1 Then
                Return Nothing
            End If

            Dim NpiCode As String
            NpiCode = Main.DM.GetInsurNPICode(IdInsur)
            If NpiCode.Trim = "" Then
                Return Nothing
            End If

            ' Same G5-to-G2 substitution as in GetInsur24J.
            If IsG5ToG2 AndAlso NpiCode = "G5" Then
                NpiCode = "G2"
            End If

            Dim EligID As String
            EligID = Main.DM.GetPhysInsIdCodeEB(IdProvider, IdInsur, bsDbfDatasetPhys.IDType.ID33B)
            ' A 33B id that is blank after trimming falls back to the 24J electronic id. This
            ' branch returns Nothing when that id is empty too.
            If EligID.Trim = "" Then
                EligID = Main.DM.GetPhysInsIdCodeEB(IdProvider, IdInsur, bsDbfDatasetPhys.IDType.ID24JElectronic)

                If EligID <> "" Then
                    lSecLoop = New EB_Clearinghouse.Section(Me, sNameObj)
                    lSecLoop.Value.Add("REF*" & NpiCode & "*")
                    lSecLoop.Value.Add(EligID & "~")
                End If
                Return lSecLoop
            End If

            ' A 33B id was found, so the section is always built from it.
            lSecLoop = New EB_Clearinghouse.Section(Me, sNameObj)
            lSecLoop.Value.Add("REF*" & NpiCode & "*")
            lSecLoop.Value.Add(EligID & "~")

            Return lSecLoop
        End Function

        ''' <summary>
        ''' Builds every segment in output order. Settings come from Medicare and from SYSINFO's
        ''' first row. The ISA time string and the GS control number are taken from the clock, and
        ''' each trailer copies its header's value so envelope pairs agree. Selected claims are
        ''' grouped by rendering provider through a CLAIMS/PATIENT2 join, and one BillingProvider is
        ''' loaded per provider, with the view filtered to that provider's rows.
        ''' </summary>
        Sub Load(ByVal dvClaims As DataView, ByVal type As TransactionType, typeIndex As Integer, lMedicare As arMedicares.drMedicare)
            Dim rwProvider As DataRow
            Dim idRenderProvider As Integer

            Medicare = lMedicare

            Dim dvProvider As New DataView
            Dim rwSet As DataRow

            ' SYSINFO's first row supplies the submitter name, contact and phone.
            rwSet = Main.DM.GetData("select * from SYSINFO").Table.Rows(0)

            oInterchangeControlHeader_ISA = New EB_Clearinghouse.Section_ISA(Me, "oInterchangeControlHeader_ISA")
            oInterchangeControlHeader_ISA.cReceiverID = Medicare.ReceiverId
            oInterchangeControlHeader_ISA.MedicareSubmitter = Medicare.Submitter
            oInterchangeControlHeader_ISA.dDate = Now
            oInterchangeControlHeader_ISA.nUsageIndicator = Medicare.Type
            oInterchangeControlHeader_ISA.ISA07 = Medicare.ISA07
            ' Clock time as HHmmssfff: for example, 14:05:09.042 gives 140509042. The IEA trailer
            ' copies it so header and trailer match.
            oInterchangeControlHeader_ISA.FileTimeNum = DateTime.Now.Hour.ToString("D02") & DateTime.Now.Minute.ToString("D02") & DateTime.Now.Second.ToString("D02") & DateTime.Now.Millisecond.ToString("D03")

            oFunctionalGroupHeader_GS = New EB_Clearinghouse.Section_GS(Me, "oFunctionalGroupHeader_GS")
            oFunctionalGroupHeader_GS.cReceiverID = oInterchangeControlHeader_ISA.cReceiverID
            oFunctionalGroupHeader_GS.MedicareSubmitter = oInterchangeControlHeader_ISA.MedicareSubmitter
            oFunctionalGroupHeader_GS.dDate = oInterchangeControlHeader_ISA.dDate
            oFunctionalGroupHeader_GS.cFunctionalGroupID = "1"
            ' Month unpadded, then day, hour and minute each padded to two digits, so the number
            ' has seven or eight digits. Each part reads the clock separately.
            oFunctionalGroupHeader_GS.GroupControlNumber = DateTime.Now.Month.ToString.Trim & DateTime.Now.Day.ToString("D02") & DateTime.Now.Hour.ToString("D02") & DateTime.Now.Minute.ToString("D02")
            oFunctionalGroupHeader_GS.IsSendCode = Medicare.IsSendCode
            oFunctionalGroupHeader_GS.SendCode = Medicare.SendCode
            oFunctionalGroupHeader_GS.IsVendCode = Medicare.IsVendCode
            oFunctionalGroupHeader_GS.VendCode = Medicare.VendCode
            oFunctionalGroupHeader_GS.VendCode2 = Medicare.Submitter
            oFunctionalGroupHeader_GS.IsLoop1000B = Medicare.IsLoop1000B
            oFunctionalGroupHeader_GS.Loop1000BCode = Medicare.Loop1000BCode
            GroupControlNumber = oFunctionalGroupHeader_GS.GroupControlNumber

            oTransactionSetHeader_ST = New EB_Clearinghouse.Section_ST(Me, "oTransactionSetHeader_ST")
            ' Fixed set id, copied to the SE trailer below.
            oTransactionSetHeader_ST.cTransactionSetID = "0001"

            ' Reset before any BillingProvider is loaded, so HL numbering starts fresh for this
            ' file.
            EB_Clearinghouse.nHLSectionCount = 0

            oBegin = New EB_Clearinghouse.Section_BHT(Me, "oBegin")
            oBegin.dDate = oInterchangeControlHeader_ISA.dDate
            oBegin.nTransactionType = type

            oTransmissionTypeIdentifier_REF = New EB_Clearinghouse.Section_REF(Me, "oTransmissionTypeIdentifier_REF")
            oTransmissionTypeIdentifier_REF.nType = EB_Clearinghouse.REF_Type.TransmissionType_87

            ' Production settings always get the first code; test settings choose by Is004010. Any
            ' other Medicare.Type leaves cCode unset.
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

            oSubmitter_NM1 = New EB_Clearinghouse.Section_NM1(Me, "oSubmitter_NM1")
            oSubmitter_NM1.nType = EB_Clearinghouse.EntityIdentifierCode.Submitter
            oSubmitter_NM1.nCodeID = EB_Clearinghouse.CodeID.SubmitterID

            oSubmitter_NM1.Name33 = CStr(rwSet("NAME")).Trim
            ' The Loop1000A code replaces the submitter id only when its flag is set and the
            ' trimmed code is not empty.
            If Medicare.IsLoop1000A And Medicare.Loop1000ACode.Trim <> "" Then
                oSubmitter_NM1.cID = Medicare.Loop1000ACode
            Else
                oSubmitter_NM1.cID = Medicare.Submitter
            End If

            oSubmitterData_PER = New EB_Clearinghouse.Section_PER(Me, "oSubmitterData_PER")
            oSubmitterData_PER.cContactName = CStr(rwSet("CONTACT")).Trim
            oSubmitterData_PER.cContactPhone = CStr(rwSet("PHONE")).Trim
            oSubmitterData_PER.IsSendCode = Medicare.IsSendCode
            oSubmitterData_PER.SendCode = Medicare.SendCode
            oSubmitterData_PER.IsVendCode = Medicare.IsVendCode
            oSubmitterData_PER.VendCode = Medicare.VendCode
            oSubmitterData_PER.VendCode2 = Medicare.Submitter
            oSubmitterData_PER.IsLoop1000B = Medicare.IsLoop1000B
            oSubmitterData_PER.Loop1000BCode = Medicare.Loop1000BCode

            Receiver = New EB_Clearinghouse.Section(Me, "Receiver")
            ' Built as text pieces: receiver XYZ with Loop1000B code 123 gives
            ' NM1*40*2*XYZ*****46*123~. With neither code nor ReceiverId, the id elements stay
            ' empty before the terminator.
            Receiver.Value.Add("NM1*40*2*" & Medicare.Receiver & "*****")

            ' The Loop1000B code takes priority over ReceiverId when its flag is on and the code
            ' is not blank.
            If Medicare.IsLoop1000B And Medicare.Loop1000BCode.Trim <> "" Then
                Receiver.Value.Add("46*" & Medicare.Loop1000BCode.Trim & "~")
            Else
                If Medicare.ReceiverId.Trim = "" Then
                    Receiver.Value.Add("*~")
                Else
                    Receiver.Value.Add("46*" & Medicare.ReceiverId & "~")
                End If
            End If

            Dim idClaim As Integer

            ' ListId maps each distinct rendering provider id to its own IntegerDictionary; only
            ' its keys are used below.
            Dim ListId As New IntegerDictionary
            Dim ListClaimId As New IntegerDictionary
            Dim ListPatientId As New IntegerDictionary


            Dim RendProviders As IntegerDictionary
            Dim RendProvW As Integer

            Dim strClaims As String
            strClaims = ""
            Dim FirstClaimId As Integer = -1
            Dim FirstClaimProvider As Integer = -1
            Dim FirstClaimRendProvider As Integer = -1

            ' Joins the claim ids into a comma list for the IN clause, for example 12,15,40.
            ' FirstClaimId is the first row in view order.
            For Each rwView As DataRowView In dvClaims
                idClaim = rwView("ID")
                If FirstClaimId = -1 Then FirstClaimId = idClaim

                If strClaims.Length = 0 Then
                    strClaims = idClaim.ToString
                Else
                    strClaims = strClaims & "," & idClaim.ToString
                End If
            Next
            ' order by 1,2 sorts by rendering provider and then patient id, so each provider's
            ' rows come grouped with their patients in order.
            dvProvider = Main.DM.GetData("select CLAIMS.IDRENDPROV, PATIENT2.ID as IDPATIENT, CLAIMS.ID as IDCLAIMS,IDINSURDET, IDINSURPRI,IDINSURSEC , CLAIMS.IDINSUR  from CLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID where CLAIMS.ID in (" & strClaims & ") order by 1,2")


            ' Notes the rendering provider of the first selected claim and registers every
            ' distinct rendering provider as a key of ListId.
            For Each rwProvider In dvProvider.Table.Rows
                idRenderProvider = CInt(rwProvider("IDRENDPROV"))
                If FirstClaimId = CInt(rwProvider("IDCLAIMS")) Then
                    FirstClaimRendProvider = idRenderProvider
                    FirstClaimProvider = RendProvW
                End If
                If ListId.Contains(idRenderProvider) Then
                    RendProviders = CType(ListId.Item(idRenderProvider), IntegerDictionary)
                Else
                    RendProviders = New IntegerDictionary
                    ListId.Add(idRenderProvider, RendProviders)
                End If
            Next

            Dim listOfRenderProvs() As Integer = ListId.Keys

            ' One slot per distinct provider: claims for providers 7, 7 and 9 give two
            ' BillingProvider entries.
            ReDim aBillingProvider(ListId.Count - 1)


            Dim idx As Integer = 0
            For Each idRendProv As Integer In listOfRenderProvs

                ' The same view object is refiltered for each provider, so any reference a
                ' BillingProvider keeps to dvProvider sees the filter change on the next pass.
                dvProvider.RowFilter = ""
                dvProvider.RowFilter = "IDRENDPROV = " & CStr(idRendProv)
                ' The name carries the slot index, for example aBillingProvider(0).
                aBillingProvider(idx) = New EB_Clearinghouse.BillingProvider(Me, "aBillingProvider(" & idx.ToString & ")")
                aBillingProvider(idx).Load(idRendProv, typeIndex, FirstClaimProvider, FirstClaimRendProvider, idx, dvProvider)

                idx = idx + 1

            Next

            oTransactionSetTrailer_SE = New EB_Clearinghouse.Section_SE(Me, "oTransactionSetTrailer_SE")
            oTransactionSetTrailer_SE.cTransactionSetID = oTransactionSetHeader_ST.cTransactionSetID

            oFunctionalGroupTrailer_GE = New EB_Clearinghouse.Section_GE(Me, "oFunctionalGroupTrailer_GE")
            oFunctionalGroupTrailer_GE.cFunctionalGroupID = oFunctionalGroupHeader_GS.cFunctionalGroupID
            ' One transaction set in the group and one group in the interchange, matching the
            ' single ST and GS built above.
            oFunctionalGroupTrailer_GE.nSetsNumber = 1
            oFunctionalGroupTrailer_GE.GroupControlNumber = GroupControlNumber

            oInterchangeControlTrailer_IEA = New EB_Clearinghouse.Section_IEA(Me, "oInterchangeControlTrailer_IEA")
            oInterchangeControlTrailer_IEA.FileTimeNum = oInterchangeControlHeader_ISA.FileTimeNum
            oInterchangeControlTrailer_IEA.nGroupsNumber = 1

        End Sub

        ''' <summary>
        ''' Writes a diagnostic banner, then ISA, GS, ST, BHT, the transmission REF, the submitter
        ''' NM1 and PER, the receiver, each billing-provider block, and SE, GE, IEA. Every section
        ''' field must have been set by Load before this runs.
        ''' </summary>
        Sub Write(ByRef EW As ExportDataWriter)
            Dim a = ""
            a = "NPI2 , "

            EW.WriteDiagInfo("--- EB 2.0 , " & a & Now.TimeOfDay.Hours.ToString("D2") & ":" & Now.TimeOfDay.Minutes.ToString("D2") & " ---")

            oInterchangeControlHeader_ISA.Write(EW)
            oFunctionalGroupHeader_GS.Write(EW)
            oTransactionSetHeader_ST.Write(EW)
            oBegin.Write(EW)
            oTransmissionTypeIdentifier_REF.Write(EW)
            oSubmitter_NM1.Write(EW)
            oSubmitterData_PER.Write(EW)
            Receiver.Write(EW)

            Dim CycleCount As Integer = 0

            Dim CurBillingProv As BillingProvider
            EW.WriteSec("--- Cycle1 Start aBillingProvider ---", 1)
            ' CurBillingProvider is set around each block's Write so nested sections can reach the
            ' block being written; it is Nothing again after each block.
            For Each CurBillingProv In aBillingProvider
                CycleCount += 1
                ' Diagnostic marker such as "Cycle1 Item: 2 of 3 aBillingProvider".
                EW.WriteSec("--- Cycle1 Item: " & CycleCount.ToString & " of " & aBillingProvider.Length.ToString & " " & "aBillingProvider ---")
                CurBillingProvider = CurBillingProv
                CurBillingProv.Write(EW)
                CurBillingProvider = Nothing
            Next
            EW.WriteSec("--- Cycle1 End aBillingProvider ---", 0)
            oTransactionSetTrailer_SE.Write(EW)
            oFunctionalGroupTrailer_GE.Write(EW)
            oInterchangeControlTrailer_IEA.Write(EW)
        End Sub

    End Class

    Partial Public Class BillingProvider
        ''' <summary>
        ''' The owning file data, set in New; it gives this block access to the Medicare settings
        ''' and the REF helper functions.
        ''' </summary>
        Public MyParent As EB_Clearinghouse.ElectronicFileData
        Public oBillingProviderSys_HL As EB_Clearinghouse.Section_HL  '1
        Public oBillingProviderData_NM1 As EB_Clearinghouse.Section_NM1 '2.2
        Public oBillingProviderAddress_N3 As EB_Clearinghouse.Section_N3 '2.3
        Public oBillingProviderAddress2_N4 As EB_Clearinghouse.Section_N4 '2.4
        Public oBillingProviderPayToAddressData_NM1 As EB_Clearinghouse.Section_NM1 '2.7
        Public oBillingProviderPayToAddress_N3 As EB_Clearinghouse.Section_N3 '2.8
        Public oBillingProviderPayToAddress2_N4 As EB_Clearinghouse.Section_N4 '2.9
        ''' <summary>
        ''' Raw Section fields such as this one and the ones below hold results of the helpers
        ''' above; a Nothing value means that helper chose to write no segment.
        ''' </summary>
        Public oSuperviser As Section
        Public InsurGroup As EB_Clearinghouse.Section
        Public Ref1JQualifier As EB_Clearinghouse.Section
        Public SiteId As EB_Clearinghouse.Section
        Public oProvidersSecondaryInsuranceID_REF1C As EB_Clearinghouse.Section_REF
        Public oTaxonomy_PRV As EB_Clearinghouse.Section_PRV

        ''' <summary>
        ''' Per-insured blocks nested under this billing provider.
        ''' </summary>
        Public aInsuredData() As EB_Clearinghouse.InsuredData
        Public NameObj As String = ""


        ''' <summary>
        ''' Keeps the parent and the name.
        ''' </summary>
        Public Sub New(ByVal lMyParent As EB_Clearinghouse.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class

#End Region

End Class
