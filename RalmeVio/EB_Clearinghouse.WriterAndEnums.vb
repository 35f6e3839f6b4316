' Writes the SV1 service-line segment of an electronic claim file and supplies the writer that
' segment text goes through, along with a set of enumerations. Section_SV1.Write first increments
' its parent's section counter and writes a debug header. It then builds the segment piece by
' piece through ExportDataWriter.Write and ends it with the "~" terminator. ExportDataWriter
' passes text straight to a StreamWriter. With ShowDebug on, it also writes section headers and
' indents lines, and in both modes it counts terminators. A writer must report Opened before use
' and must be closed once at the end to flush.
Imports Ionic.Zip
Imports LogicNP.CryptoLicensing
Imports System.IO
Imports Renci.SshNet
Imports ExtAPI
Imports Renci.SshNet.Sftp
Imports System.Data.SqlClient

Partial Public Class EB_Clearinghouse

    Partial Public Class Section_SV1
        ''' <summary>
        ''' Procedure code; Write passes it through Main.Right with a length of 5.
        ''' </summary>
        Public cProcCode As String = ""
        'CPT
        Public cModifier1 As String = ""
        Public cModifier2 As String = ""
        Public cModifier3 As String = ""
        Public cModifier4 As String = ""
        ''' <summary>
        ''' Chooses the unit qualifier in Write: Minutes gives MJ and Units gives UN. It is ignored
        ''' when IsUseNDC is set, which always writes UN.
        ''' </summary>
        Public nTypeOfValue As ServiceType = ServiceType.Units
        Public NameObj As String = ""
        ''' <summary>
        ''' When True, Write emits only the first diagnosis pointer and drops pointers 2 to 6.
        ''' </summary>
        Public IsOnly1Pt As Boolean = False
        Public Emergency As String = ""
        Public PlaceOfServiceCode As String = ""

        Public cProcCodeDesc As String = ""
        ''' <summary>
        ''' With a non-blank cProcCodeDesc, makes Write emit all four modifier slots, empty ones
        ''' included, then the description cut by Main.Left to 80 characters.
        ''' </summary>
        Public IsPrintDesc As Boolean = False
        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NDCUnits As String = ""

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Produces one SV1 segment in this order: procedure composite, charge, unit qualifier,
        ''' quantity, place of service, an empty element, diagnosis pointers, an optional emergency
        ''' indicator, then "~". SectionCount is raised first so the debug header shows this
        ''' section's number; the header only appears when EW.ShowDebug is on.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & CStr(MyParent.SectionCount) & ". Section SV1: " & NameObj & " ---")
            EW.Write("SV1" & "*")
            EW.Write("HC")
            If cProcCode.Trim.Length > 0 Then
                EW.Write(":")
                EW.Write(Main.Right(cProcCode, 5))
            End If

            ' Every modifier slot is written when a description follows, so the description keeps
            ' its place after four modifiers. Example: code 99213, no modifiers and description
            ' "Office visit" gives HC:99213:::::Office visit; with no description it gives
            ' HC:99213.
            If cModifier1.Trim.Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim.Length > 0) Then EW.Write(":" & cModifier1.Trim)
            If cModifier2.Trim.Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim.Length > 0) Then EW.Write(":" & cModifier2.Trim)
            If cModifier3.Trim.Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim.Length > 0) Then EW.Write(":" & cModifier3.Trim)
            If cModifier4.Trim.Length > 0 Or (IsPrintDesc AndAlso cProcCodeDesc.Trim.Length > 0) Then EW.Write(":" & cModifier4.Trim)

            If IsPrintDesc AndAlso cProcCodeDesc.Trim.Length > 0 Then
                EW.Write(":")
                EW.Write(Main.Left(cProcCodeDesc.Trim, 80))
            End If
            EW.Write("*")

            Dim st As String = Main.GetMoneyString2(Me.dCharged, EB_Clearinghouse.IsShowZeroOnServiceLineLevel)
            EW.Write(st & "*")

            ' NDC lines always report the quantity as units.
            If IsUseNDC Then
                EW.Write("UN")
                EW.Write("*")
            Else
                Select Case nTypeOfValue
                    'F1 = Range
                    'MC = Monetary
                    'NU = Numeric
                    'PC = %
                    Case ServiceType.Minutes
                        EW.Write("MJ" & "*")
                    Case ServiceType.Units
                        EW.Write("UN" & "*")
                End Select
            End If

            EW.Write(nValue.ToString & "*")

            If PlaceOfServiceCode.Trim.Length > 0 Then EW.Write(PlaceOfServiceCode.Trim)
            EW.Write("*")
            ' This second asterisk leaves the element between place of service and the diagnosis
            ' pointers empty.
            EW.Write("*")
            ' Pointers are joined by colons, and a pointer of zero or less is skipped.
            If nDiagnosisCodeNumber1 > 0 Then EW.Write(nDiagnosisCodeNumber1.ToString)
            If nDiagnosisCodeNumber2 > 0 AndAlso Not IsOnly1Pt Then EW.Write(":" & nDiagnosisCodeNumber2.ToString)
            If nDiagnosisCodeNumber3 > 0 AndAlso Not IsOnly1Pt Then EW.Write(":" & nDiagnosisCodeNumber3.ToString)
            If nDiagnosisCodeNumber4 > 0 AndAlso Not IsOnly1Pt Then EW.Write(":" & nDiagnosisCodeNumber4.ToString)
            If nDiagnosisCodeNumber5 > 0 AndAlso Not IsOnly1Pt Then EW.Write(":" & nDiagnosisCodeNumber5.ToString)
            If nDiagnosisCodeNumber6 > 0 AndAlso Not IsOnly1Pt Then EW.Write(":" & nDiagnosisCodeNumber6.ToString)

            ' The two asterisks close the pointer element and leave one empty element before the
            ' emergency indicator. A blank Emergency adds nothing, so no trailing empty elements
            ' are written.
            If Emergency.Trim <> "" Then
                EW.Write("*")
                EW.Write("*")
                EW.Write(Emergency.Trim)
            End If

            ' ExportDataWriter counts this terminator in SECount.
            EW.Write("~")
        End Sub
    End Class

    Public Class ExportDataWriter
        Private StWr As StreamWriter
        Public ForTab As Integer = 0
        Private IsNewLine As Boolean = True
        ''' <summary>
        ''' Set only after the StreamWriter is created. If creation fails, StWr stays Nothing and
        ''' Write or Close would throw, so callers check this flag first.
        ''' </summary>
        Public Opened As Boolean = False
        Public ShowDebug As Boolean = False
        ''' <summary>
        ''' Counts Write calls whose text contains "~", one per call even if the text holds several.
        ''' </summary>
        Public SECount As Integer = 0
        Public Sub New(ByVal FileName As String)
            ForTab = 0
            IsNewLine = True
            Opened = False
            Try
                StWr = New StreamWriter(FileName)
            Catch
                Exit Sub
            End Try
            Opened = True
        End Sub
        ''' <summary>
        ''' Debug-only line that starts at column zero: it resets indentation and treats the text as
        ''' the start of a line.
        ''' </summary>
        Public Sub WriteDiagInfo(ByVal Str1 As String)
            If ShowDebug Then
                ForTab = 0
                IsNewLine = True
                Write(Str1)
            End If
        End Sub
        ''' <summary>
        ''' Writes the header, then sets ForTab so that, in debug mode, following lines are indented
        ''' by nForTab times four spaces.
        ''' </summary>
        Public Sub WriteSec(ByVal Str1 As String, ByVal nForTab As Integer)
            WriteSec(Str1)
            ForTab = nForTab
        End Sub
        ''' <summary>
        ''' Headers are written only with ShowDebug, so a normal file holds segment text alone.
        ''' </summary>
        Public Sub WriteSec(ByVal Str1 As String)
            If ShowDebug Then
                Write(nl2)
                Write(Str1 & nl)
            End If
        End Sub
        Public Sub Write(ByVal Str1 As String)
            Dim St2 As String
            If ShowDebug Then
                ' Indentation applies only to the first write after a line break; for example,
                ' ForTab 2 gives eight leading spaces.
                If IsNewLine Then
                    St2 = Space(ForTab * 4) + Str1
                    StWr.Write(St2)
                    IsNewLine = False
                Else
                    StWr.Write(Str1)
                End If
                ' A carriage return anywhere in the text marks the next write as the start of a
                ' new line.
                If Str1.IndexOf(ControlChars.Cr) > -1 Then
                    IsNewLine = True
                End If
            Else
                StWr.Write(Str1)
            End If
            If Str1.Contains("~") Then SECount += 1
        End Sub
        ''' <summary>
        ''' Flushes before closing so buffered text reaches the file. The writer cannot be used
        ''' afterwards because StWr becomes Nothing.
        ''' </summary>
        Public Sub Close()
            StWr.Flush()
            StWr.Close()
            StWr = Nothing
        End Sub

        ''' <summary>
        ''' Replaces each of the twelve listed characters with a space, so the string keeps its
        ''' length.
        ''' </summary>
        Private Function RemoveBadChars(ByVal Str1 As String) As String
            Dim AArr As Char() = {"%"c, "{"c, "}"c, "["c, "]"c, "_"c, "\"c, "|"c, "<"c, ">"c, "#"c, "$"c}
            For i As Integer = 0 To AArr.Length - 1
                Str1 = Str1.Replace(AArr(i), " "c)
            Next
            Return Str1
        End Function
    End Class

    ''' <summary>
    ''' Members declared As Byte are numbered from 0 in declaration order, so inserting or
    ''' reordering members shifts every later value.
    ''' </summary>
    Public Enum CodeID As Byte
        BillingProviderEIN
        BillingProviderSSN
        InsuredSSN_MI
        NONE
        MemberIdentificationNumber
        PayerID
        ReceiverID
        SubmitterID
        IsNPICode 'don't use value for send in file.
        ProvNPIInsur
        ProvBillNPIInsur
    End Enum

    Public Enum TransactionType As Byte
        Original
        Resubmitted
    End Enum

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

    Public Enum EntityIdentifierCode As Byte
        NoValue
        BillingProvider   '85
        Custom  'SF
        Facility    '77
        Guarantor
        Insured
        Payer_PR2   'PR
        ReferringProvider
        Submitter
        SupervisingProvider
        Taxonomy    'Cvd in NM1 line
        Patient
        ProviderPayToAddress    '87
        PW
        TYPE45
    End Enum

    Public Enum REF_Type As Byte
        NoValue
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
        StateLicense_0B
        LocationNumber_LU
    End Enum

    Public Enum DTP_Type As Byte
        ClaimsDate
        ServiceDate 'not used
        Admission 'not used 09/22/2020 
        Discharge   'not used 09/22/2020 
        DateLastSeen
        DateCurIllness
        DateFirstDate
        DateAcuteMan
        LocDate
        PrimaryPaid '573
    End Enum

    ''' <summary>
    ''' Has no As Byte, so it uses Integer as its underlying type.
    ''' </summary>
    Public Enum CAS_Type
        ContractualObligation_CO
        PatientResponsibilty_PR
    End Enum

    Public Enum InsuranceTypeCode As Byte
        Medicare
        Medicaid
        Other
    End Enum

    Public Enum AMTAmountQualifier As Byte
        PatientAmountPaid
        PayerAmountPaid
        PatientsResponsibility
        ApprovedAmount
        AllowedAmount
    End Enum

    Public Enum PayerResponsibility As Byte
        Primary_SBR_P
        Secondary_SBR_S
    End Enum

    Public Enum TaxonomyLocation As Byte
        BillingProviderSection
        RenderingProviderSection
    End Enum

    Public Enum RelationshipType As Byte
        ''' <summary>
        ''' Explicit values keep these numbers fixed even if the members are reordered.
        ''' </summary>
        Self = 0
        Spouse = 1
        Other = 2
        Child = 3
        SameAsPatient = 4
        BLANK = 5
    End Enum

    Public Enum PayType
        ClaimAdjustment
        PrimaryPay
        ContractualObligations
    End Enum

    ''' <summary>
    ''' Has only two members, and Section_SV1.Write's Select Case handles both, so a unit qualifier
    ''' is always written.
    ''' </summary>
    Public Enum ServiceType As Byte
        Minutes
        Units
    End Enum
End Class
