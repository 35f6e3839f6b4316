' Defines the code lists and the segment writers that produce an X12 837 claim file. Each Section_
' class holds the field values for one segment, and its Write method appends that segment to an
' ExportDataWriter. Every Write increments the parent ElectronicFileData.SectionCount, which
' appears only in the debug headers. The writer separately counts the calls that contain the "~"
' terminator in SECount. Section_SE turns that count into SE01, so segments must go through the
' same writer instance in file order.
Imports System.IO


Partial Public Class EB5010

    ''' <summary>
    ''' Entity Identifier Code
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EntityIdentifierCode As Byte
        NoValue = 0
        BillingProvider = 1
        Custom
        Facility
        Guarantor
        Insured
        Payer_PR2
        ReferringProvider
        Submitter
        SupervisingProvider
        Taxonomy
        Patient
        ProviderPayToAddress
        PW
        TYPE45
        OrderingProvider
    End Enum

    Public Enum InsuranceTypeCode As Byte
        Medicare = 0
        Medicaid = 1
        Other = 2
    End Enum

    ''' <summary>
    ''' Every member except Custom has its own case in Section_SBR.Write. MB and Medicare_MB both
    ''' write MB, and NONE leaves SBR09 empty. Custom writes ClaimFilingIndicatorCustom.
    ''' </summary>
    Public Enum ClaimFilingIndicator As Byte
        Commercial_CI
        BlueCrossShield_BL
        CHAMPUS_CH
        Medicaid_MC
        Medicare_MB
        Other_ZZ
        MB
        NONE
        WorkersComp_WC
        BCBSFEP_OF
        Custom
    End Enum

    Public Enum PayerResponsibility As Byte
        Primary_SBR_P
        Secondary_SBR_S
    End Enum

    ''' <summary>
    ''' The suffix of a member is not always the qualifier written. Section_REF.Write writes XXCode,
    ''' or 1C when XXCode is empty, for BillingProvider_1C, Medicare_1C,
    ''' ProvidersSecondaryInsuranceID_XX and RenderingIdentification_XX. It takes the qualifier from
    ''' cCode for XX and NPI_XX, and writes XZ, Y4 and SY for RXNo, CasualityNumber and SSN.
    ''' </summary>
    Public Enum REF_Type As Byte
        NoValue = 0
        TransmissionType_87
        BillingProvider_1C
        ReferringProvider_1G
        BlueCross_1A
        BlueShield_1B
        Medicare_1C
        Medicaid_1D
        ProviderUPIN_1C
        PriorAuthorization_G1
        SecondaryInsurance_1W
        Commercial_1G
        Commercial_G2
        Commercial_G5
        License_0B
        ProvidersSecondaryInsuranceID_XX
        SuperviserSecondaryIdentification_1C
        RenderingIdentification_XX
        NPI_XX
        Code_0B
        XX
        ClaimId_6R
        MedicalRecord_EA
        Replacement_F8
        RXNo
        CasualityNumber
        StateLicense_0B
        LocationNumber_LU
        SSN
    End Enum

    Public Enum CodeID As Byte
        BillingProviderEIN = 0
        BillingProviderSSN = 1
        InsuredSSN_MI
        NONE
        MemberIdentificationNumber
        PayerID
        ReceiverID
        SubmitterID
        IsNPICode
        ProvNPIInsur
        ProvBillNPIInsur
    End Enum

    Public Enum DTP_Type As Byte
        ClaimsDate = 0
        ServiceDate = 1
        XRayDate = 2
        Admission = 3
        Discharge = 4
        DateLastSeen = 5
        DateCurIllness = 6
        DateFirstDate = 7
        DateAcuteMan = 8
        LocDate = 9
        PrimaryPaid = 10
        CertificationDate = 11
        TherapyDate = 12
        LastCertificationDate = 13
    End Enum

    Public Enum CAS_Type
        ContractualObligation_CO = 0
        PatientResponsibilty_PR = 1
    End Enum

    Public Enum AMTAmountQualifier As Byte
        PatientAmountPaid = 0
        PayerAmountPaid = 1
        PatientsResponsibility = 2
        ApprovedAmount = 3
        AllowedAmount = 4
    End Enum

    Public Enum PayType
        ClaimAdjustment = 0
        PrimaryPay = 1
        ContractualObligations = 2
    End Enum

    Public Enum TransactionType As Byte
        Original
        Resubmitted
    End Enum

    Public Enum TaxonomyLocation As Byte
        BillingProviderSection
        RenderingProviderSection
    End Enum

    ''' <summary>
    ''' In Section_SBR, SameAsPatient and BLANK fall to the default case and write 18, the same code
    ''' as Self.
    ''' </summary>
    Public Enum RelationshipType As Byte
        Self = 0
        Spouse
        Other
        Child
        SameAsPatient
        BLANK
    End Enum

    ''' <summary>
    ''' Output sink for all segment writers. With ShowDebug off, text is written exactly as given,
    ''' so segments follow each other with no line breaks. With ShowDebug on, it also emits section
    ''' headers and indents each new line by ForTab times four spaces.
    ''' </summary>
    Public Class ExportDataWriter
        ''' <summary>
        ''' Indentation level, used only in debug mode. Each level adds four spaces.
        ''' </summary>
        Public ForTab As Integer = 0
        Dim StWr As StreamWriter
        ''' <summary>
        ''' True when the next debug write starts a new line and so gets indented. It is set again
        ''' whenever written text contains a carriage return.
        ''' </summary>
        Dim IsNewLine As Boolean = True
        ''' <summary>
        ''' Stays False when the StreamWriter cannot be created. StWr is then Nothing and any Write
        ''' or Close would throw, so callers must check this first.
        ''' </summary>
        Public Opened As Boolean = False
        Public ShowDebug As Boolean = False
        ''' <summary>
        ''' Counts the Write calls whose text contains a tilde, once per call however many tildes it
        ''' holds. A segment therefore adds one only if its terminator comes within a single call.
        ''' Nothing here resets the count.
        ''' </summary>
        Public SECount As Integer = 0

        Sub New(FileName As String)

            ForTab = 0
            IsNewLine = True
            Opened = False
            ' Any failure to create the file is swallowed, leaving Opened False and StWr
            ' unassigned.
            Try
                StWr = New StreamWriter(FileName)
            Catch ex As Exception
                Exit Sub
            End Try
            Opened = True

        End Sub

        ''' <summary>
        ''' Writes only in debug mode. It resets indentation first, so the message starts unindented
        ''' on a fresh line. A message containing a tilde still adds to SECount.
        ''' </summary>
        Sub WriteDiagInfo(Str1 As String)
            If ShowDebug Then
                ForTab = 0
                IsNewLine = True
                Write(Str1)
            End If
        End Sub

        ''' <summary>
        ''' ForTab changes only after the header is written. The header therefore uses the previous
        ''' level, and the lines that follow use nForTab.
        ''' </summary>
        Sub WriteSec(Str1 As String, nForTab As Integer)
            WriteSec(Str1)
            ForTab = nForTab
        End Sub

        ''' <summary>
        ''' Headers appear only in debug output. In normal mode this writes nothing, so header text
        ''' never reaches the file.
        ''' </summary>
        Sub WriteSec(Str1 As String)
            If ShowDebug Then
                Write(nl2)
                Write(Str1 & nl)
            End If
        End Sub

        Sub Write(Str1 As String)
            If ShowDebug Then
                ' Indentation is applied only at the start of a line; later text on the same line
                ' is appended as is. Only a carriage return ends a line, so text ending in a bare
                ' line feed does not indent the next write.
                If IsNewLine Then
                    StWr.Write(Space(ForTab * 4) & Str1)
                    IsNewLine = False
                Else
                    StWr.Write(Str1)
                End If
                If Str1.IndexOf(ChrW(13)) > -1 Then IsNewLine = True
            Else
                StWr.Write(Str1)
            End If
            ' Counted in both modes, including for text written through WriteDiagInfo.
            If Str1.Contains("~") Then
                SECount += 1
            End If

        End Sub

        ''' <summary>
        ''' Flushes buffered text before closing. StWr is cleared afterwards, so this writer cannot
        ''' be used again.
        ''' </summary>
        Sub Close()
            StWr.Flush()
            StWr.Close()
            StWr = Nothing
        End Sub

        ''' <summary>
        ''' Replaces each listed character with a space, keeping the string's length. For example,
        ''' "A_B#1" becomes "A B 1".
        ''' </summary>
        Private Function RemoveBadChars(Str1 As String) As String

            Dim Bad() As Char = {"%"c, "{"c, "}"c, "["c, "]"c, "_"c, "\"c, "|"c, "<"c, ">"c, "#"c, "$"c}
            Dim I As Integer

            For I = 0 To Bad.Length - 1
                Str1 = Str1.Replace(Bad(I), " "c)
            Next

            Return Str1

        End Function


    End Class

    ''' <summary>
    ''' REF
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Section_REF

        ''' <summary>
        ''' Every section that writes increments the parent's SectionCount, which numbers the debug
        ''' headers.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public nType As REF_Type

        ''' <summary>
        ''' When set, cPreCode is written as an extra element before cCode in the shared tail of
        ''' Write. cCode holds the reference value for most types, but the qualifier itself for XX
        ''' and NPI_XX.
        ''' </summary>
        Public cPreCode As String = ""
        Public cCode As String = ""

        Public Group As String = ""
        Public ProviderSecondaryIdentifier As String = ""
        Public XXCode As String = ""
        Public NameObj As String = ""
        Public ProvCodeId As String = ""

        ''' <summary>
        ''' Formatted to at least five digits in a 6R reference, so 42 becomes 00042, while a
        ''' six-digit serial is written in full.
        ''' </summary>
        Public ClaimSerialNumber As Integer = 0

        Public ClaimIdStartLetter As String = ""
        ''' <summary>
        ''' A 6R reference is written only when this flag is set and ProvCodeId is not blank.
        ''' </summary>
        Public IsUseIdStartLetter As Boolean = False

        Public rwBilledInsur As DataRow

        Public MedicalRecord As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Write has two shapes. Types that end with Exit Sub write the whole segment themselves.
        ''' All other types write only their qualifier and fall through to the shared tail, which
        ''' appends cPreCode if set, then cCode and the terminator. For example,
        ''' PriorAuthorization_G1 with cCode AB12 gives REF*G1*AB12~.
        ''' </summary>
        Sub Write(ByRef EW As ExportDataWriter)

            ' NoValue writes nothing and does not advance SectionCount, nor does a 6R without its
            ' start letter flag and provider code.
            If nType = REF_Type.NoValue Then Exit Sub
            If nType = REF_Type.ClaimId_6R AndAlso Not (IsUseIdStartLetter And ProvCodeId.Trim() <> "") Then Exit Sub
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section REF: " & NameObj & " ---")
            EW.Write("REF*")

            Select Case nType
                ' XX and NPI_XX take both the qualifier (cCode) and the value (Group) from fields,
                ' producing REF*cCode*Group~.
                Case REF_Type.XX
                    EW.Write(cCode & "*" & Group & "~")
                    Exit Sub
                Case REF_Type.Code_0B
                    EW.Write("0B" & "*" & cCode & "~")
                    Exit Sub
                Case REF_Type.StateLicense_0B
                    EW.Write("0B" & "*" & cCode & "~")
                    Exit Sub
                Case REF_Type.LocationNumber_LU
                    EW.Write("LU" & "*" & cCode & "~")
                    Exit Sub
                Case REF_Type.BillingProvider_1C
                    ' A non-empty XXCode replaces the default 1C qualifier.
                    If XXCode.Length = 0 Then
                        EW.Write("1C" & "*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.ProvidersSecondaryInsuranceID_XX
                    If XXCode.Length = 0 Then
                        EW.Write("1C" & "*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.RenderingIdentification_XX
                    If XXCode.Length = 0 Then
                        EW.Write("1C" & "*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.ReferringProvider_1G
                    EW.Write("1G" & "*")
                Case REF_Type.TransmissionType_87
                    EW.Write("87*")
                Case REF_Type.BlueCross_1A
                    EW.Write("1A" & "*")
                Case REF_Type.BlueShield_1B
                    EW.Write("1B" & "*")
                Case REF_Type.Medicare_1C
                    If XXCode.Length = 0 Then
                        EW.Write("1C" & "*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.Medicaid_1D
                    EW.Write("1D" & "*")
                Case REF_Type.ProviderUPIN_1C
                    EW.Write("1C" & "*")
                Case REF_Type.Commercial_1G
                    EW.Write("1G" & "*")
                Case REF_Type.Commercial_G2
                    EW.Write("G2" & "*")
                Case REF_Type.Commercial_G5
                    EW.Write("G5" & "*")
                Case REF_Type.License_0B
                    EW.Write("0B" & "*")
                Case REF_Type.SecondaryInsurance_1W
                    EW.Write("1W" & "*")
                Case REF_Type.PriorAuthorization_G1
                    EW.Write("G1" & "*")
                Case REF_Type.SuperviserSecondaryIdentification_1C
                    EW.Write("1C" & "*")
                Case REF_Type.NPI_XX
                    EW.Write(cCode & "*" & Group & "~")
                    Exit Sub
                ' The serial follows 6R* directly, and the shared tail then appends cCode and the
                ' terminator with no separator. With serial 42 and an empty cCode, the segment is
                ' REF*6R*00042~.
                Case REF_Type.ClaimId_6R
                    If IsUseIdStartLetter And ProvCodeId.Trim() <> "" Then
                        EW.Write("6R" & "*" & ClaimSerialNumber.ToString("00000"))
                    Else
                        Exit Sub
                    End If

                ' The trimmed MedicalRecord is written as the value, and the shared tail still
                ' appends cCode directly after it.
                Case REF_Type.MedicalRecord_EA
                    EW.Write("EA" & "*")
                    EW.Write(MedicalRecord.Trim())
                Case REF_Type.Replacement_F8
                    EW.Write("F8" & "*")
                    EW.Write(cCode & "~")
                    Exit Sub
                Case REF_Type.RXNo
                    EW.Write("XZ" & "*")
                    EW.Write(cCode)
                    EW.Write("~")
                    Exit Sub
                Case REF_Type.CasualityNumber
                    EW.Write("Y4")
                    EW.Write("*")
                    EW.Write(cCode)
                    EW.Write("~")
                    Exit Sub
                Case REF_Type.SSN
                    EW.Write("SY")
                    EW.Write("*")
                    EW.Write(cCode)
                    EW.Write("~")
                    Exit Sub
                ' Only a value outside REF_Type reaches this case, since every named member except
                ' NoValue has its own case. After mse is called, the shared tail still writes the
                ' value straight after REF*.
                Case Else
                    mse("Er210")
            End Select

            ' Shared tail: with qualifier G2, cPreCode X and cCode Y, the result is REF*G2*X*Y~.
            ' Without cPreCode it is REF*G2*Y~.
            If cPreCode.Length > 0 Then
                EW.Write(cPreCode & "*")
                EW.Write(cCode & "~")
            Else
                EW.Write(cCode & "~")
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Writes REF*IdCode*Group~. nType only decides whether the segment appears (NoValue skips it);
    ''' the qualifier comes from IdCode.
    ''' </summary>
    Public Class Section_REFNPI

        Public MyParent As ElectronicFileData
        Public nType As REF_Type

        Public IdCode As String = ""
        Public Group As String = ""
        Public NameObj As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Sub Write(ByRef EW As ExportDataWriter)
            If nType = REF_Type.NoValue Then Exit Sub
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section REFNPI: " & NameObj & " ---")
            EW.Write("REF*")
            EW.Write(IdCode & "*")
            EW.Write(Group & "~")
        End Sub

    End Class

    Public Class Section_PAT

        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Weight As Decimal = 0D

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PAT: " & NameObj & " ---")
            ' The seven asterisks leave PAT01 to PAT07 empty, so 01 lands in PAT08 and the weight
            ' in PAT09. Decimal.ToString follows the current culture, so the decimal separator
            ' depends on machine settings.
            EW.Write("PAT*******01*")
            EW.Write(Weight.ToString)
            EW.Write("~")
        End Sub

    End Class

    Public Class Section_MEA

        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Height As Decimal = 0D

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section MEA: " & NameObj & " ---")
            ' The height becomes the third element after OG and HT, formatted by the current
            ' culture like the PAT weight.
            EW.Write("MEA*OG*HT*")
            EW.Write(Height.ToString)
            EW.Write("~")
        End Sub

    End Class

    ''' <summary>
    ''' SBR
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Section_SBR

        Public MyParent As ElectronicFileData
        Public nRelationship As RelationshipType
        Public nPayerResponsibility As EB5010.PayerResponsibility
        Public InsurGroup As String = ""
        Public sName As String = ""
        Public nInsuranceReasonCode As Integer = 0
        Public nClaimFilingIndicator As EB5010.ClaimFilingIndicator
        Public IsSelf As Boolean

        Public IsPrimaryMedicare As Boolean = False
        Public ClaimFilingIndicatorCustom As String = ""

        Public IsIncludeSBR02 As Boolean = True
        Public IsPatientIsTheSubScriber As Boolean = True

        Public NameObj As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Elements are written in order: responsibility in SBR01, relationship in SBR02, group in
        ''' SBR03, name in SBR04 and reason code in SBR05. Three empty elements follow, then the
        ''' claim filing code in SBR09.
        ''' </summary>
        Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SBR: " & NameObj & " ---")
            EW.Write("SBR*")

            Select Case nPayerResponsibility
                Case PayerResponsibility.Primary_SBR_P
                    EW.Write("P*")
                Case PayerResponsibility.Secondary_SBR_S
                    EW.Write("S*")
            End Select

            ' When SBR02 is excluded, a code is still written, chosen from
            ' IsPatientIsTheSubScriber instead of nRelationship.
            If IsIncludeSBR02 Then
                Select Case nRelationship
                    Case RelationshipType.Self
                        EW.Write("18*")
                    Case RelationshipType.Child
                        EW.Write("19*")
                    Case RelationshipType.Spouse
                        EW.Write("01*")
                    Case RelationshipType.Other
                        EW.Write("G8*")
                    Case Else
                        EW.Write("18*")
                End Select
            Else
                If IsPatientIsTheSubScriber = True Then
                    EW.Write("18*")
                Else
                    EW.Write("19*")
                End If

            End If

            EW.Write(InsurGroup)
            EW.Write("*")
            EW.Write(sName & "*")

            ' A reason code that matches none of the constants writes nothing, leaving SBR05 empty
            ' while its delimiters are still written.
            Select Case nInsuranceReasonCode
                Case Is = C_ID_MEDICARE_REASON_CODE_12
                    EW.Write("12")
                Case Is = C_ID_MEDICARE_REASON_CODE_13
                    EW.Write("13")
                Case Is = C_ID_MEDICARE_REASON_CODE_14
                    EW.Write("14")
                Case Is = C_ID_MEDICARE_REASON_CODE_15
                    EW.Write("15")
                Case Is = C_ID_MEDICARE_REASON_CODE_16
                    EW.Write("16")
                Case Is = C_ID_MEDICARE_REASON_CODE_41
                    EW.Write("41")
                Case Is = C_ID_MEDICARE_REASON_CODE_42
                    EW.Write("42")
                Case Is = C_ID_MEDICARE_REASON_CODE_43
                    EW.Write("43")
                Case Is = C_ID_MEDICARE_REASON_CODE_47
                    EW.Write("47")
            End Select

            ' These four delimiters close SBR05 and leave SBR06 to SBR08 empty, so the filing
            ' indicator lands in SBR09.
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")

            Select Case nClaimFilingIndicator
                ' NONE ends the segment with SBR09 empty after its delimiter. For example, group
                ' G1 and name Name with no reason code give SBR*P*18*G1*Name*****~.
                Case EB5010.ClaimFilingIndicator.NONE
                    EW.Write("~")
                Case EB5010.ClaimFilingIndicator.MB
                    EW.Write("MB~")
                Case EB5010.ClaimFilingIndicator.Medicare_MB
                    EW.Write("MB~")
                Case EB5010.ClaimFilingIndicator.Commercial_CI
                    EW.Write("CI~")
                Case EB5010.ClaimFilingIndicator.BlueCrossShield_BL
                    EW.Write("BL~")
                Case EB5010.ClaimFilingIndicator.CHAMPUS_CH
                    EW.Write("CH~")
                Case EB5010.ClaimFilingIndicator.Medicaid_MC
                    EW.Write("MC~")
                Case EB5010.ClaimFilingIndicator.WorkersComp_WC
                    EW.Write("WC~")
                Case EB5010.ClaimFilingIndicator.BCBSFEP_OF
                    EW.Write("OF~")
                Case EB5010.ClaimFilingIndicator.Other_ZZ
                    EW.Write("ZZ~")
                ' Custom is the only member without its own case, and it writes
                ' ClaimFilingIndicatorCustom verbatim.
                Case Else
                    EW.Write(ClaimFilingIndicatorCustom & "~")
            End Select

        End Sub

    End Class

    Public Class Section_SE

        Public MyParent As ElectronicFileData
        Public cTransactionSetID As String

        Public NameObj As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' The debug header shows SectionCount, as every other section does; SE01 uses SECount.
        ''' </summary>
        Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1

            ' SECount is decremented before SE01 is written, and the SE terminator then increments
            ' it again, so the count ends where it began. With 20 tilde writes before this
            ' segment, SE01 is 19 and SECount ends at 20.
            EW.SECount -= 1

            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SE: " & NameObj & " ---")
            EW.Write("SE*")
            EW.Write(EW.SECount.ToString & "*")
            ' SE02 repeats the control number, which X12 requires to match ST02 as written by
            ' Section_ST.
            EW.Write(cTransactionSetID & "~")
        End Sub

    End Class

    Public Class Section_ST

        Public MyParent As ElectronicFileData
        Public cTransactionSetID As String

        Public NameObj As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1

            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ST: " & NameObj & " ---")
            EW.Write("ST*")


            ' ST01 is fixed to 837 and ST03 to 005010X222A1; only the control number in ST02
            ' varies.
            EW.Write("837*")
            EW.Write(cTransactionSetID & "*")
            EW.Write("005010X222A1")

            EW.Write("~")
        End Sub

    End Class

    Public Enum ServiceType As Byte
        Minutes
        Units
    End Enum

    Public Class Section_SV1

        Public MyParent As ElectronicFileData
        Public cProcCode As String = ""
        Public cModifier1 As String = ""
        Public cModifier2 As String = ""
        Public cModifier3 As String = ""
        Public cModifier4 As String = ""

        Public dCharged As Decimal
        Public nTypeOfValue As ServiceType = ServiceType.Units
        Public nValue As Integer

        Public nDiagnosisCodeNumber1 As Integer
        Public nDiagnosisCodeNumber2 As Integer
        Public nDiagnosisCodeNumber3 As Integer
        Public nDiagnosisCodeNumber4 As Integer
        Public nDiagnosisCodeNumber5 As Integer
        Public nDiagnosisCodeNumber6 As Integer

        Public nDiagnosisCodeNumberG As Integer
        Public nDiagnosisCodeNumberH As Integer
        Public nDiagnosisCodeNumberI As Integer
        Public nDiagnosisCodeNumberJ As Integer
        Public nDiagnosisCodeNumberK As Integer
        Public nDiagnosisCodeNumberL As Integer

        Public NameObj As String = ""

        Public IsOnly1Pt As Boolean = False

        Public Emergency As String = ""

        Public PlaceOfServiceCode As String = ""

        Public cProcCodeDesc As String = ""
        Public IsPrintDesc As Boolean = False

        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NDCUnits As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' SV101 is a composite: HC, the procedure, up to four modifiers and an optional
        ''' description. Then come the charge in SV102, the unit code in SV103, the quantity in
        ''' SV104 and the place of service in SV105. SV106 is left empty, the diagnosis pointers go
        ''' to SV107, and a given emergency value goes to SV109.
        ''' </summary>
        Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1

            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SV1: " & NameObj & " ---")
            EW.Write("SV1*")

            EW.Write("HC")

            If cProcCode.Trim().Length > 0 Then
                EW.Write(":")
                ' Right keeps the last five characters of the untrimmed code, so ABC99213 becomes
                ' 99213, and trailing spaces would be kept.
                EW.Write(Right(cProcCode, 5))
            End If

            ' When a description is printed, every modifier slot is written even if empty, so the
            ' description always sits in the seventh component. Procedure 99213, modifier 25 and
            ' description Office give HC:99213:25::::Office.
            If cModifier1.Trim().Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim().Length > 0) Then
                EW.Write(":" & cModifier1.Trim())
            End If

            If cModifier2.Trim().Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim().Length > 0) Then
                EW.Write(":" & cModifier2.Trim())
            End If

            If cModifier3.Trim().Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim().Length > 0) Then
                EW.Write(":" & cModifier3.Trim())
            End If

            If cModifier4.Trim().Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim().Length > 0) Then
                EW.Write(":" & cModifier4.Trim())
            End If


            If (IsPrintDesc AndAlso cProcCodeDesc.Trim().Length > 0) Then
                EW.Write(":")
                ' The description is trimmed and cut to 80 characters.
                EW.Write(Left(cProcCodeDesc.Trim(), 80))
            End If


            EW.Write("*")
            Dim sMoneyString As String = GetMoneyString2(dCharged, IsShowZeroOnServiceLineLevel)

            EW.Write(sMoneyString & "*")

            ' An NDC line always writes UN and ignores nTypeOfValue. Otherwise, minutes write MJ
            ' and units write UN.
            If IsUseNDC Then
                EW.Write("UN")
                EW.Write("*")
            Else
                Select Case nTypeOfValue
                    Case ServiceType.Minutes
                        EW.Write("MJ*")
                    Case ServiceType.Units
                        EW.Write("UN*")
                End Select
            End If

            ' The quantity in SV104 is written even when it is zero.
            EW.Write(nValue.ToString & "*")

            If PlaceOfServiceCode.Trim().Length > 0 Then
                EW.Write(PlaceOfServiceCode.Trim())
            End If

            ' These two delimiters leave SV106 empty, so the pointers land in SV107.
            EW.Write("*")
            EW.Write("*")


            ' The first pointer has no leading colon and each later one does, so pointers 1, 3 and
            ' 0 give 1:3. IsOnly1Pt keeps only the first pointer.
            If nDiagnosisCodeNumber1 > 0 Then
                EW.Write(nDiagnosisCodeNumber1.ToString)
            End If

            If nDiagnosisCodeNumber2 > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber2.ToString)
            End If

            If nDiagnosisCodeNumber3 > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber3.ToString)
            End If

            If nDiagnosisCodeNumber4 > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber4.ToString)
            End If

            If nDiagnosisCodeNumber5 > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber5.ToString)
            End If

            If nDiagnosisCodeNumber6 > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber6.ToString)
            End If


            ' G through L continue the same list, for up to twelve pointers in total.
            If nDiagnosisCodeNumberG > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumberG.ToString)
            End If

            If nDiagnosisCodeNumberH > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumberH.ToString)
            End If

            If nDiagnosisCodeNumberI > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumberI.ToString)
            End If

            If nDiagnosisCodeNumberJ > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumberJ.ToString)
            End If

            If nDiagnosisCodeNumberK > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumberK.ToString)
            End If

            If nDiagnosisCodeNumberL > 0 And Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumberL.ToString)
            End If

            ' The emergency value goes to SV109, with SV108 left empty. When it is blank, both
            ' elements are left out and the segment ends after the pointers.
            If Emergency.Trim <> "" Then
                EW.Write("*")
                EW.Write("*")
                EW.Write(Emergency.Trim)
            End If
            EW.Write("~")

        End Sub

    End Class


End Class
