' Builds an electronic claim export from the selected rows of a claims view. Export reads two
' display flags from the chosen MEDICARE record into shared fields. ElectronicFileData.Load then
' builds the envelope header sections, one BillingProvider per distinct rendering provider, and
' the trailers. Write emits them through an ExportDataWriter in envelope order. The helper
' functions build REF-style sections from patient insurance rows and provider id tables, and
' return Nothing when no segment applies. Load must run before Write, because Write calls Write on
' every section Load creates.
Imports bsDbfDatasetPhys

Partial Public Class EB5010
    Private Shared nInsuredSysParentId As Integer = 0
    ''' <summary>
    ''' Shared, so each Export call overwrites it for the whole process; it always holds the flag of
    ''' the most recently exported MEDICARE record.
    ''' </summary>
    Private Shared IsShowZeroOnClaimLevel As Boolean = False
    Private Shared IsShowZeroOnServiceLineLevel As Boolean = False

    ''' <summary>
    ''' Public and Shared; Load resets it to 0 before any billing provider is loaded, so the count
    ''' restarts with every file built.
    ''' </summary>
    Public Shared nHLSectionCount As Integer = 0
    Public Shared nParentHLID As Integer = 0
    Private Shared IsPrintTaxID As Boolean = True
    Private Shared IsPrintRefID As Boolean = False
    Dim ClaimsMedicares As arClaimsMedicares
    Dim sWebUrl As String
    Dim IsZENTEVELClearinghouse As Boolean

    ''' <summary>
    ''' Converts a loosely typed database value to Boolean. Nothing, DBNull and blank text give
    ''' False. Trimmed, case-insensitive "1", "TRUE", "Y" and "YES" give True, and "0", "FALSE", "N"
    ''' and "NO" give False. Anything else goes to Convert.ToBoolean, which throws FormatException
    ''' for text it cannot parse.
    ''' </summary>
    Private Shared Function SafeBool(ByVal value As Object) As Boolean
        Dim rez As Boolean
        If value Is Nothing OrElse TypeOf value Is DBNull Then
            rez = False
        Else
            Dim sValue As String = value.ToString.Trim
            If sValue = "" Then
                rez = False
            Else
                ' Upper-casing the trimmed text lets " yes " match "YES"; the trimming happened on
                ' the line that builds sValue.
                Select Case sValue.ToUpper
                    Case "1", "TRUE", "Y", "YES"
                        rez = True
                    Case "0", "FALSE", "N", "NO"
                        rez = False
                    Case Else
                        ' The original value is converted, not the trimmed string, so numeric
                        ' values use numeric rules: an Integer 2 gives "2", matches no case, and
                        ' Convert.ToBoolean(2) returns True.
                        rez = Convert.ToBoolean(value)
                End Select
            End If
        End If
        Return rez
    End Function

    ''' <summary>
    ''' Sets the caller's DataView filter to _SELECT = 1, and that filter stays on the view after
    ''' return. It stores the zero-display flags for idMedicare, builds the file data and writes it.
    ''' It returns True whenever no exception escapes.
    ''' </summary>
    Public Function Export(ByVal dvClaims As DataView,
                           ByVal oEW As EB5010.ExportDataWriter,
                           ByVal type As EB5010.TransactionType,
                           ByVal idMedicare As Integer,
                           ByVal insTypeIndex As Integer) As Boolean
        Dim oFileData As New EB5010.ElectronicFileData
        dvClaims.RowFilter = "_SELECT = 1"
        ' Any nonzero ISZEROCLM turns the flag on; for example, a stored 2 gives True and 0 gives
        ' False.
        IsShowZeroOnClaimLevel = Main.DM.GetDataFieldInt("SELECT ISZEROCLM FROM MEDICARE WHERE ID = " & idMedicare.ToString) <> 0
        IsShowZeroOnServiceLineLevel = Main.DM.GetDataFieldInt("SELECT ISZEROSVC FROM MEDICARE WHERE ID = " & idMedicare.ToString) <> 0
        ' The MEDICARE record object passed here becomes ElectronicFileData.Medicare, which the
        ' header sections and several helper functions read.
        oFileData.Load(dvClaims, type, insTypeIndex, Main.DM.GetMedicares(idMedicare).ItemLast)
        oFileData.Write(oEW)
        Return True
    End Function

    ''' <summary>
    ''' Holds one whole export file as section objects. Each section is built with this object and a
    ''' name string matching the field that holds it.
    ''' </summary>
    Public Class ElectronicFileData
        Public SectionCount As Integer = 0
        Public oInterchangeControlHeader_ISA As Section_ISA
        Public oFunctionalGroupHeader_GS As Section_GS
        Public oTransactionSetHeader_ST As Section_ST
        Public oBegin As Section_BHT
        Public oTransmissionTypeIdentifier_REF As Section_REF
        Public oSubmitter_NM1 As Section_NM1
        Public oSubmitterData_PER As Section_PER
        Public Receiver As Section
        ''' <summary>
        ''' Sized to the number of distinct IDRENDPROV values among the selected claims; element
        ''' order follows the key order of the provider dictionary built in Load.
        ''' </summary>
        Public aBillingProvider() As BillingProvider
        Public oTransactionSetTrailer_SE As Section_SE
        Public oFunctionalGroupTrailer_GE As Section_GE
        Public oInterchangeControlTrailer_IEA As Section_IEA

        Public CurBillingProvider As BillingProvider ' During the Write process holds the current billing provider object

        Public FirstClaimProviderCodeXX As String
        ''' <summary>
        ''' Copied from the GS header in Load so the GE trailer carries the same control number.
        ''' </summary>
        Public GroupControlNumber As String
        ''' <summary>
        ''' Assigned at the start of Load; GetInsur24J and GetRef1JQualifier dereference it, so they
        ''' need Load to have set it first.
        ''' </summary>
        Public Medicare As arMedicares.drMedicare
        ''' <summary>
        ''' Fills an existing REF section in place. It defaults to Commercial_1G with the referring
        ''' provider's LICENSE. It switches to Medicare_1C with PROVUPIN only when the secondary
        ''' insurance row's IDINSTYPE equals the Medicare insurance type id. A Nothing row or an
        ''' IDINSTYPE of 0 keeps the 1G/LICENSE values.
        ''' </summary>
        Public Sub GetSecInsId2(ByVal lRefferingSecondaryIdentification_REF1G As EB5010.Section_REF,
                                ByVal rwRefProv As DataRow,
                                ByVal rwSecondaryInsuranceData As DataRow)
            lRefferingSecondaryIdentification_REF1G.nType = REF_Type.Commercial_1G
            lRefferingSecondaryIdentification_REF1G.cCode = CStr(rwRefProv("LICENSE")).Trim
            Dim IdInsType As Integer = 0
            If rwSecondaryInsuranceData IsNot Nothing Then
                IdInsType = CInt(rwSecondaryInsuranceData("IDINSTYPE"))
            End If
            If (IdInsType > 0) Then
                If (IdInsType = Main.DM.InsType.oMedicare.ID) Then
                    lRefferingSecondaryIdentification_REF1G.nType = REF_Type.Medicare_1C
                    lRefferingSecondaryIdentification_REF1G.cCode = CStr(rwRefProv("PROVUPIN")).Trim
                End If
            End If
        End Sub
        ''' <summary>
        ''' Leaves the section untouched when rwInsDet is Nothing. Otherwise, ISNOTSBR on the
        ''' insurer row turns off SBR02. ASSAME means the patient is the insured. If ASSAME is not
        ''' set, the relationship name is looked up by IDPATINS and compared trimmed and
        ''' upper-cased.
        ''' </summary>
        Public Sub LoadDataRelationSection_SBR(ByRef oSection_SBR As Section_SBR,
                                               ByVal rwInsDet As DataRow,
                                               ByVal rwInsur As DataRow)
            If rwInsDet IsNot Nothing Then
                If (rwInsur IsNot Nothing) AndAlso CBool(rwInsur("ISNOTSBR")) Then
                    oSection_SBR.IsIncludeSBR02 = False
                End If
                If CBool(rwInsDet("ASSAME")) Then
                    oSection_SBR.nRelationship = RelationshipType.Self ' Insured same as patient
                Else
                    oSection_SBR.IsPatientIsTheSubScriber = False
                    Dim strRel As String = Main.DM.PatIns.GetNameById(CInt(rwInsDet("IDPATINS"))).Trim.ToUpper
                    Select Case strRel
                        Case "CHILD"
                            oSection_SBR.nRelationship = RelationshipType.Child
                        Case "SPOUSE"
                            oSection_SBR.nRelationship = RelationshipType.Spouse
                        Case "OTHER"
                            oSection_SBR.nRelationship = RelationshipType.Other
                        ' Unrecognized names, such as "PARENT", fall back to Self while
                        ' IsPatientIsTheSubScriber stays False, so the two fields can disagree.
                        Case Else
                            oSection_SBR.nRelationship = RelationshipType.Self
                    End Select
                End If
            End If
        End Sub
        ''' <summary>
        ''' Returns Nothing when the patient has no secondary insurance detail row or its IDINSUR is
        ''' below 1. Otherwise it returns a ProvidersSecondaryInsuranceID_XX section, choosing the
        ''' code in three tiers (see the matching, commercial and fallback steps), so an existing
        ''' secondary insurer always yields a section.
        ''' </summary>
        Public Function NewSecInsId(ByVal IdProvider As Integer,
                                 ByVal rwPatient2 As DataRow,
                                 ByVal rwPhys As DataRow,
                                 ByVal sNameObj As String) As Section_REF
            Dim rez2 As Section_REF
            Dim rez As Section_REF = Nothing
            Dim ProviderProviderReferenceID As String = CStr(rwPhys("PROVUPIN")).Trim
            Dim nInsurSecondary As Integer = 0
            ' The detail row lookup runs once here to test for Nothing and again to read IDINSUR.
            If Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), SECONDARY) Is Nothing Then
                nInsurSecondary = 0
            Else
                nInsurSecondary = CInt(Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), SECONDARY)("IDINSUR"))
            End If
            If nInsurSecondary < 1 Then
                rez2 = Nothing
            Else
                ' PB33 on the secondary insurer's row is the PHYSIDS IDTYPE to match first; its
                ' code also becomes the XX qualifier.
                Dim nIDTYPE As Integer = CInt(Main.DM.Insur.GetRowById2(nInsurSecondary).Item("PB33"))
                Dim dtPhysIDS As DataView = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)
                Dim i As Integer
                Dim rw As DataRowView
                Dim CODE24K As String
                Dim CODE33 As String
                Dim CODEEREF As String
                Dim nCodeDefined As Boolean = False
                ' First tier: the first PHYSIDS row of this provider whose IDTYPE equals the
                ' insurer's PB33 type. Its CODE24K becomes the identifier.
                For i = 0 To dtPhysIDS.Count - 1
                    rw = dtPhysIDS.Item(i)
                    If CInt(rw("IDTYPE")) = nIDTYPE Then
                        CODE24K = CStr(rw("CODE24K")).Trim
                        CODE33 = CStr(rw("CODE33")).Trim
                        CODEEREF = CStr(rw("CODEEREF")).Trim
                        nCodeDefined = True
                        rez = New Section_REF(Me, sNameObj)
                        rez.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                        rez.XXCode = Main.DM.InsTypePB33.GetCodeById(nIDTYPE)
                        rez.cCode = CODE24K
                        ' Exit For keeps the first matching row when several rows share the same
                        ' IDTYPE.
                        Exit For
                    End If
                Next
                If nCodeDefined Then
                    rez2 = rez
                Else
                    Dim nCodeComm As Boolean = False
                    ' Second tier: with no PB33 match, the provider's first row of the commercial
                    ' type is used, together with the commercial qualifier code.
                    For i = 0 To dtPhysIDS.Count - 1
                        rw = dtPhysIDS.Item(i)
                        If CInt(rw("IDTYPE")) = Main.DM.InsTypePB33.IdCommercial Then
                            CODE24K = CStr(rw("CODE24K")).Trim
                            CODE33 = CStr(rw("CODE33")).Trim
                            CODEEREF = CStr(rw("CODEEREF")).Trim
                            rez = New Section_REF(Me, sNameObj)
                            rez.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                            rez.XXCode = Main.DM.InsTypePB33.CodeCommercial
                            rez.cCode = CODE24K
                            nCodeComm = True
                            Exit For
                        End If
                    Next
                    ' Third tier: with no PHYSIDS row of either type, the physician's PROVUPIN is
                    ' sent under the commercial qualifier.
                    If Not nCodeComm Then
                        rez = New Section_REF(Me, sNameObj)
                        rez.nType = REF_Type.ProvidersSecondaryInsuranceID_XX
                        rez.XXCode = Main.DM.InsTypePB33.CodeCommercial
                        rez.cCode = ProviderProviderReferenceID
                    End If
                    rez2 = rez
                End If
            End If
            Return rez2
        End Function
        ''' <summary>
        ''' Same 1G/LICENSE versus 1C/PROVUPIN choice as GetSecInsId2, but it builds a new section.
        ''' It returns Nothing when the secondary insurance row is Nothing or its IDINSTYPE is 0 or
        ''' less.
        ''' </summary>
        Public Function NewSecInsId3(ByVal rwRefProv As DataRow,
                                    ByVal rwSecondaryInsuranceData As DataRow) As Section_REF
            Dim IdInsType As Integer = 0
            If rwSecondaryInsuranceData IsNot Nothing Then
                IdInsType = CInt(rwSecondaryInsuranceData("IDINSTYPE"))
            Else
                Return Nothing
            End If
            If (IdInsType > 0) Then
                Dim rez As Section_REF = New Section_REF(Me, "oRefferingSecondaryIdentification_REFXX")
                rez.nType = REF_Type.Commercial_1G
                rez.cCode = CStr(rwRefProv("LICENSE")).Trim
                If (IdInsType = Main.DM.InsType.oMedicare.ID) Then
                    rez.nType = REF_Type.Medicare_1C
                    rez.cCode = CStr(rwRefProv("PROVUPIN")).Trim
                End If
                Return rez
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Builds a REF section from the primary insurer's qualifier code and the provider's 24J
        ''' electronic id. For example, qualifier "G5" with IsG5ToG2 True and code "12345" yields
        ''' Value entries "REF*G2*" and "12345~".
        ''' </summary>
        Public Function GetInsur24J(ByVal rwProvider As DataRow,
                                    ByVal rwPatient2 As DataRow,
                                    ByVal sNameObj As String,
                                    ByVal IsG5ToG2 As Boolean) As EB5010.Section
            Dim rez As EB5010.Section = Nothing
            ' With IsBCBSM and a nonblank LICENSE, the result is the single entry
            ' "REF*0B*<license>~". With a blank LICENSE, rez still holds the empty section created
            ' here, so a later Return rez yields that empty section rather than Nothing when no
            ' 24J code is found.
            If Medicare.IsBCBSM Then
                rez = New EB5010.Section(Me, sNameObj)
                If CStr(rwProvider("LICENSE")).Trim <> "" Then
                    rez.Value.Add("REF*0B*" & CStr(rwProvider("LICENSE")).Trim & "~")
                    Return rez
                End If
            End If

            Dim nInsurPrimar As Integer
            Dim rwPatientPrimary As DataRow = Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), PRIMARY)
            If rwPatientPrimary Is Nothing Then
                nInsurPrimar = 0
            Else
                nInsurPrimar = CInt(rwPatientPrimary("IDINSUR"))
            End If
            Dim IdProvider As Integer = CInt(rwProvider("ID"))
            ' No primary insurance detail row, or an IDINSUR below 1, means no segment.
            If nInsurPrimar < 1 Then
                Return Nothing
            Else
                Dim sNPI As String = Main.DM.GetInsurNPICode(nInsurPrimar)
                If sNPI.Trim = "" Then
                    Return Nothing
                Else
                    ' The comparison uses the untrimmed qualifier, so only an exact "G5" is
                    ' replaced.
                    If IsG5ToG2 AndAlso sNPI = "G5" Then sNPI = "G2"
                    Dim Code As String = Main.DM.GetPhysInsIdCodeEB(IdProvider, nInsurPrimar, bsDbfDatasetPhys.IDType.ID24JElectronic)
                    If Code.Trim <> "" Then
                        rez = New EB5010.Section(Me, sNameObj)
                        rez.Value.Add("REF*" & sNPI & "*")
                        rez.Value.Add(Code & "~")
                    End If
                    Return rez
                End If
            End If
        End Function

        ''' <summary>
        ''' Returns a "REF*1J*&lt;code&gt;~" section only when IsQualCode is set and QualCode is
        ''' nonblank after trimming; otherwise it returns Nothing.
        ''' </summary>
        Public Function GetRef1JQualifier(ByVal sNameObj As String) As EB5010.Section
            Dim rez As EB5010.Section = Nothing
            If Medicare.IsQualCode AndAlso Medicare.QualCode.Trim <> "" Then
                rez = New EB5010.Section(Me, sNameObj)
                rez.Value.Add("REF*1J*" & Medicare.QualCode.Trim & "~")
            End If
            Return rez
        End Function

        ''' <summary>
        ''' Selects the insurance detail row by typeIndex, and any value other than PRIMARY,
        ''' SECONDARY or TERTIARY uses INDEPENDENT. The row is indexed directly, so the patient must
        ''' have a detail row of that type. The function prefers the provider's ID33B code and falls
        ''' back to the 24J electronic code.
        ''' </summary>
        Public Function GetInsurGroup(ByVal IdProvider As Integer,
                                      ByVal rwPatient2 As DataRow,
                                      ByVal rwProvider As DataRow,
                                      ByVal sNameObj As String,
                                      ByVal IsG5ToG2 As Boolean,
                                      ByVal typeIndex As Integer) As EB5010.Section

            Dim rez As EB5010.Section = Nothing
            Dim nInsurGroup As Integer
            Select Case typeIndex
                Case PRIMARY
                    nInsurGroup = CInt(Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), PRIMARY)("IDINSUR"))
                Case SECONDARY
                    nInsurGroup = CInt(Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), SECONDARY)("IDINSUR"))
                Case TERTIARY
                    nInsurGroup = CInt(Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), TERTIARY)("IDINSUR"))
                Case Else
                    nInsurGroup = CInt(Main.DM.GetInsDetRowByType(CInt(rwPatient2("ID")), INDEPENDENT)("IDINSUR"))
            End Select

            ' Returns Nothing when the insurer id is below 1, the qualifier is blank, or both
            ' provider codes are blank.
            If nInsurGroup < 1 Then
                Return Nothing
            Else
                Dim sNPI As String = Main.DM.GetInsurNPICode(nInsurGroup)
                If sNPI.Trim = "" Then
                    Return Nothing
                Else
                    If IsG5ToG2 AndAlso sNPI = "G5" Then sNPI = "G2"
                    Dim Code As String = Main.DM.GetPhysInsIdCodeEB(IdProvider, nInsurGroup, bsDbfDatasetPhys.IDType.ID33B)
                    If Code.Trim = "" Then
                        Code = Main.DM.GetPhysInsIdCodeEB(IdProvider, nInsurGroup, bsDbfDatasetPhys.IDType.ID24JElectronic)
                        If Code <> "" Then
                            rez = New EB5010.Section(Me, sNameObj)
                            rez.Value.Add("REF*" & sNPI & "*")
                            rez.Value.Add(Code & "~")
                        End If
                    Else
                        rez = New EB5010.Section(Me, sNameObj)
                        rez.Value.Add("REF*" & sNPI & "*")
                        rez.Value.Add(Code & "~")

                    End If
                End If
            End If
            Return rez
        End Function
        ''' <summary>
        ''' Builds sections in file order: ISA, GS, ST, BHT, REF, submitter NM1, PER and receiver.
        ''' Next come the billing providers, then trailers that copy their identifiers from the
        ''' matching headers.
        ''' </summary>
        Public Sub Load(ByVal dvClaims As DataView,
                        ByVal type As EB5010.TransactionType,
                        ByVal typeIndex As Integer,
                        ByVal lMedicare As arMedicares.drMedicare)

            Medicare = lMedicare
            Dim dvQuery As New DataView
            Dim rw As DataRow
            Dim drSysInfo As DataRow

            Dim IdProvider As Integer
            Dim IdPatient As Integer

            ' Only the first SYSINFO row is used, for submitter name, contact and phone; an empty
            ' table makes Rows(0) throw.
            drSysInfo = Main.DM.GetData("select * from SYSINFO").Table.Rows(0)

            oInterchangeControlHeader_ISA = New Section_ISA(Me, "oInterchangeControlHeader_ISA")
            oInterchangeControlHeader_ISA.cReceiverID = Medicare.ReceiverId
            oInterchangeControlHeader_ISA.GS03 = Medicare.GS03
            oInterchangeControlHeader_ISA.MedicareSubmitter = Medicare.Submitter
            oInterchangeControlHeader_ISA.dDate = Now
            oInterchangeControlHeader_ISA.nUsageIndicator = Medicare.Type
            oInterchangeControlHeader_ISA.ISA07 = Medicare.ISA07
            With oInterchangeControlHeader_ISA
                ' FileTimeNum is hour, minute, second and millisecond, zero-padded; 14:05:09.042
                ' gives "140509042". The IEA trailer copies it so header and trailer match.
                .FileTimeNum = Date.Now.Hour.ToString("D02") & Date.Now.Minute.ToString("D02") & Date.Now.Second.ToString("D02") & Date.Now.Millisecond.ToString("D03")
            End With

            oFunctionalGroupHeader_GS = New Section_GS(Me, "oFunctionalGroupHeader_GS")
            oFunctionalGroupHeader_GS.cReceiverID = oInterchangeControlHeader_ISA.cReceiverID
            oFunctionalGroupHeader_GS.GS03 = oInterchangeControlHeader_ISA.GS03
            oFunctionalGroupHeader_GS.MedicareSubmitter = oInterchangeControlHeader_ISA.MedicareSubmitter
            oFunctionalGroupHeader_GS.dDate = oInterchangeControlHeader_ISA.dDate
            oFunctionalGroupHeader_GS.cFunctionalGroupID = "1"
            With oFunctionalGroupHeader_GS
                ' The month is not padded but day, hour and minute are. March 7 at 09:05 gives
                ' "3070905" and December 17 at 14:30 gives "12171430", so the length is 7 or 8
                ' characters.
                .GroupControlNumber = Date.Now.Month.ToString.Trim & Date.Now.Day.ToString("D02") & Date.Now.Hour.ToString("D02") & Date.Now.Minute.ToString("D02")
            End With


            oFunctionalGroupHeader_GS.IsSendCode = Medicare.IsSendCode
            oFunctionalGroupHeader_GS.SendCode = Medicare.SendCode
            oFunctionalGroupHeader_GS.IsVendCode = Medicare.IsVendCode
            oFunctionalGroupHeader_GS.VendCode = Medicare.VendCode
            oFunctionalGroupHeader_GS.VendCode2 = Medicare.Submitter

            oFunctionalGroupHeader_GS.IsLoop1000B = Medicare.IsLoop1000B
            oFunctionalGroupHeader_GS.Loop1000BCode = Medicare.Loop1000BCode

            GroupControlNumber = oFunctionalGroupHeader_GS.GroupControlNumber


            oTransactionSetHeader_ST = New Section_ST(Me, "oTransactionSetHeader_ST")
            oTransactionSetHeader_ST.cTransactionSetID = "0001"

            ' Resets the shared HL counter before any BillingProvider.Load runs.
            nHLSectionCount = 0

            oBegin = New Section_BHT(Me, "oBegin")
            oBegin.dDate = oInterchangeControlHeader_ISA.dDate
            oBegin.nTransactionType = type

            oTransmissionTypeIdentifier_REF = New Section_REF(Me, "oTransmissionTypeIdentifier_REF")
            oTransmissionTypeIdentifier_REF.nType = REF_Type.TransmissionType_87
            ' The REF 87 code depends on Medicare.Type. Production and test data each set a value,
            ' and test data also checks Is004010. Any other type leaves cCode unset.
            If Medicare.Type = C_ID_MEDTYPEPRODUCTION Then
                oTransmissionTypeIdentifier_REF.cCode = "004010X098A1"
            End If
            If Medicare.Type = C_ID_MEDTYPETESTDATA Then
                If Medicare.Is004010 Then
                    oTransmissionTypeIdentifier_REF.cCode = "004010X098A1"
                Else
                    oTransmissionTypeIdentifier_REF.cCode = "004010X098DA1"
                End If
            End If

            oSubmitter_NM1 = New Section_NM1(Me, "oSubmitter_NM1")
            oSubmitter_NM1.nType = EntityIdentifierCode.Submitter
            oSubmitter_NM1.nCodeID = CodeID.SubmitterID
            oSubmitter_NM1.Name33 = CStr(drSysInfo("NAME")).Trim
            ' And does not short-circuit, so Loop1000ACode.Trim is evaluated even when IsLoop1000A
            ' is False, and Loop1000ACode must not be Nothing.
            If Medicare.IsLoop1000A And Medicare.Loop1000ACode.Trim <> "" Then
                oSubmitter_NM1.cID = Medicare.Loop1000ACode
            Else
                oSubmitter_NM1.cID = Medicare.Submitter
            End If

            oSubmitterData_PER = New Section_PER(Me, "oSubmitterData_PER")
            oSubmitterData_PER.cContactName = CStr(drSysInfo("CONTACT")).Trim
            oSubmitterData_PER.cContactPhone = CStr(drSysInfo("PHONE")).Trim
            oSubmitterData_PER.IsSendCode = Medicare.IsSendCode
            oSubmitterData_PER.SendCode = Medicare.SendCode
            oSubmitterData_PER.IsVendCode = Medicare.IsVendCode
            oSubmitterData_PER.VendCode = Medicare.VendCode
            oSubmitterData_PER.VendCode2 = Medicare.Submitter
            oSubmitterData_PER.IsLoop1000B = Medicare.IsLoop1000B
            oSubmitterData_PER.Loop1000BCode = Medicare.Loop1000BCode

            Receiver = New Section(Me, "Receiver")
            ' The receiver segment is stored as successive Value pieces. With ReceiverId "ABC" and
            ' no 1000B override, the pieces are "NM1*40*2*<name>*****" and "46*ABC~"; a blank
            ' ReceiverId ends the segment with "*~".
            Receiver.Value.Add("NM1*40*2*" & Medicare.Receiver & "*****")
            If Medicare.IsLoop1000B And Medicare.Loop1000BCode.Trim <> "" Then
                Receiver.Value.Add("46*" & Medicare.Loop1000BCode.Trim & "~")
            Else
                If Medicare.ReceiverId.Trim = "" Then
                    Receiver.Value.Add("*~")
                Else
                    Receiver.Value.Add("46*" & Medicare.ReceiverId & "~")
                End If
            End If

            Dim IntegDic1 As IntegerDictionary
            Dim IntegDic2 As IntegerDictionary
            Dim IntegDic3 As IntegerDictionary

            ' IntegDic1 maps each rendering provider id to a nested dictionary and serves as the
            ' distinct provider set; IntegDic2 only holds the nested value for each key.
            IntegDic1 = New IntegerDictionary
            IntegDic2 = New IntegerDictionary
            IntegDic3 = New IntegerDictionary

            Dim IdClaim As Integer
            Dim IdClaimsList As String = ""
            Dim IdClaimFirst As Integer = -1
            Dim IdProviderFirst As Integer = -1
            Dim IdPatientFirst As Integer = -1

            ' Builds a comma-separated id list from the filtered view, for example "5,9,12";
            ' IdClaimFirst keeps the first id in view order.
            For Each dvr As DataRowView In dvClaims
                IdClaim = CInt(dvr.Item("ID"))
                If IdClaimFirst = -1 Then IdClaimFirst = IdClaim
                If IdClaimsList.Length = 0 Then
                    IdClaimsList = IdClaim.ToString
                Else
                    IdClaimsList &= "," & IdClaim.ToString
                End If
            Next
            ' One row per selected claim joined to its patient, so each claim's rendering provider
            ' and patient are known together.
            dvQuery = Main.DM.GetData("select CLAIMS.IDRENDPROV, PATIENT2.ID as IDPATIENT, CLAIMS.ID as IDCLAIMS,IDINSURDET, IDINSURPRI,IDINSURSEC , CLAIMS.IDINSUR " &
                                      " from CLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID" &
                                      " where CLAIMS.ID in (" & IdClaimsList & ") order by 1,2")

            For Each rw In dvQuery.Table.Rows
                IdProvider = CInt(rw("IDRENDPROV"))
                ' Remembers the rendering provider of the first claim in the view; every
                ' BillingProvider.Load receives it.
                If IdClaimFirst = CInt(rw("IDCLAIMS")) Then
                    IdProviderFirst = IdProvider
                    IdPatientFirst = IdPatient
                End If
                ' A provider id is added only on its first occurrence, so repeated providers
                ' across claims create one billing provider.
                If IntegDic1.Contains(IdProvider) Then
                    IntegDic2 = CType(IntegDic1.Item(IdProvider), IntegerDictionary)
                Else
                    IntegDic2 = New IntegerDictionary
                    IntegDic1.Add(IdProvider, IntegDic2)
                End If
            Next

            Dim Provider As Integer()
            Dim i As Integer
            Provider = IntegDic1.Keys
            ReDim aBillingProvider(IntegDic1.Count - 1)

            i = 0
            For Each IdProvider In Provider
                ' The shared dvQuery is filtered to this provider's claims before Load; after the
                ' loop it keeps the last provider's filter.
                dvQuery.RowFilter = ""
                dvQuery.RowFilter = "IDRENDPROV = " & CStr(IdProvider)
                aBillingProvider(i) = New BillingProvider(Me, "aBillingProvider(" & i.ToString & ")")
                aBillingProvider(i).Load(IdProvider, typeIndex, IdPatientFirst, IdProviderFirst, i, dvQuery)
                i += 1
            Next

            oTransactionSetTrailer_SE = New Section_SE(Me, "oTransactionSetTrailer_SE")
            oTransactionSetTrailer_SE.cTransactionSetID = oTransactionSetHeader_ST.cTransactionSetID

            oFunctionalGroupTrailer_GE = New Section_GE(Me, "oFunctionalGroupTrailer_GE")
            oFunctionalGroupTrailer_GE.cFunctionalGroupID = oFunctionalGroupHeader_GS.cFunctionalGroupID
            ' The file always holds one transaction set inside one functional group, so both
            ' counts are fixed at 1.
            oFunctionalGroupTrailer_GE.nSetsNumber = 1
            oFunctionalGroupTrailer_GE.GroupControlNumber = GroupControlNumber

            oInterchangeControlTrailer_IEA = New Section_IEA(Me, "oInterchangeControlTrailer_IEA")
            oInterchangeControlTrailer_IEA.FileTimeNum = oInterchangeControlHeader_ISA.FileTimeNum
            oInterchangeControlTrailer_IEA.nGroupsNumber = 1
        End Sub
        ''' <summary>
        ''' Needs Load to have run. It writes the headers, then each billing provider inside an
        ''' indented diagnostic block, then the three trailers, in the reverse order of their
        ''' headers.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim NPI As String = ""
            NPI = "NPI2 , "
            ' Diagnostic line such as "--- EB 2.0 , NPI2 , 09:05 ---" with the hour and minute
            ' zero-padded.
            EW.WriteDiagInfo("--- EB 2.0 , " & NPI & Now.TimeOfDay.Hours.ToString("D2") & ":" & Now.TimeOfDay.Minutes.ToString("D2") & " ---")
            oInterchangeControlHeader_ISA.Write(EW)
            oFunctionalGroupHeader_GS.Write(EW)
            oTransactionSetHeader_ST.Write(EW)
            oBegin.Write(EW)
            oSubmitter_NM1.Write(EW)
            oSubmitterData_PER.Write(EW)
            Receiver.Write(EW)

            Dim Counter As Integer = 0

            ' The indent level 1 set here is paired with the 0 set after the loop, so the two
            ' must stay balanced.
            EW.WriteSec("--- Cycle1 Start aBillingProvider ---", 1)
            For Each oProvider As BillingProvider In aBillingProvider
                Counter += 1
                EW.WriteSec("--- Cycle1 Item: " & Counter.ToString & " of " & aBillingProvider.Length.ToString & " aBillingProvider " & "---")
                ' CurBillingProvider points to the provider only while that provider writes, and
                ' is cleared right after, so outside the loop it is Nothing.
                CurBillingProvider = oProvider
                oProvider.Write(EW)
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
        ''' The owning file object.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public oBillingProviderSys_HL As Section_HL
        Public oBillingProviderData_NM1 As Section_NM1
        Public oBillingProviderAddress_N3 As Section_N3
        Public oBillingProviderAddress2_N4 As Section_N4
        Public oBillingProviderPayToAddressData_NM1 As Section_NM1
        Public oBillingProviderPayToAddress_N3 As Section_N3
        Public oBillingProviderPayToAddress2_N4 As Section_N4
        Public oSuperviser As EB5010.Section
        Public InsurGroup As EB5010.Section
        Public Ref1JQualifier As EB5010.Section
        Public SiteId As EB5010.Section
        Public oProvidersSecondaryInsuranceID_REF1C As Section_REF
        Public oBillingProviderTaxonomy_PRV As Section_PRV
        ''' <summary>
        ''' Insured-level data beneath this billing provider; BillingProvider.Write runs while the
        ''' parent's CurBillingProvider points to it.
        ''' </summary>
        Public aInsuredData() As InsuredData
        Public NameObj As String
    End Class
End Class
