' Writes export text to one file through a StreamWriter opened at construction, and declares the
' enums used to pick claim segment qualifiers. In debug mode each new line is indented four spaces
' per ForTab level, a carriage return ends the line, and section headers and diagnostics are
' written; otherwise only Write output goes out, unindented. Every Write whose text holds a tilde
' adds one to SECount. Write and Close need Opened to be True, and Close must be the last call.
Imports System.Drawing.Printing

Partial Public Class UB04

    Partial Public Class ExportDataWriter
        Dim StWr As System.IO.StreamWriter
        ''' <summary>
        ''' Indent level used only in debug mode at the start of a line; each level is four spaces.
        ''' </summary>
        Public ForTab As Integer = 0
        ''' <summary>
        ''' True when the next debug Write begins a line and so gets the indent.
        ''' </summary>
        Dim IsNewLine As Boolean = True
        Public Opened As Boolean = False
        Public ShowDebug As Boolean = False
        ''' <summary>
        ''' Counts Write calls containing "~", not tildes: writing "A~B~" adds one, not two.
        ''' </summary>
        Public SECount As Integer = 0

        Public Sub New(ByVal FileName As String)
            ForTab = 0
            IsNewLine = True
            Opened = False
            ' Any failure to create the file is swallowed here, leaving Opened False and StWr
            ' unset.
            Try
                StWr = New System.IO.StreamWriter(FileName)

            Catch
                Exit Sub
            End Try

            Opened = True
        End Sub

        Public Sub WriteDiagInfo(ByVal Str1 As String)
            If ShowDebug = True Then
                ' Resets the indent so a diagnostic starts at column zero on a fresh line.
                ForTab = 0
                IsNewLine = True
                Write(Str1)
            End If
        End Sub

        Public Sub WriteSec(ByVal Str1 As String, ByVal nForTab As Integer)
            WriteSec(Str1)
            ' The indent changes after the header is written, so the header keeps the old level
            ' and the following lines use the new one.
            ForTab = nForTab
        End Sub

        Public Sub WriteSec(ByVal Str1 As String)
            If ShowDebug = True Then
                ' Both pieces go through Write, so the header is also indented and counted toward
                ' SECount.
                Write(Main.nl2)
                Write(Str1 & Main.nl)
            End If
        End Sub

        Public Sub Write(ByVal Str1 As String)
            If ShowDebug = True Then
                If Me.IsNewLine Then
                    ' With ForTab 2 this prefixes eight spaces.
                    StWr.Write(Space(ForTab * 4) & Str1)
                    IsNewLine = False
                Else
                    StWr.Write(Str1)
                End If

                ' Only Chr(13) anywhere in the text marks the next call as a line start; text with
                ' a line feed alone does not.
                If Str1.IndexOf(Chr(13)) > -1 Then
                    Me.IsNewLine = True
                End If
            Else
                StWr.Write(Str1)

            End If
            ' Counted in both modes, after the text is written.
            If Str1.Contains("~") = True Then
                Me.SECount = Me.SECount + 1
            End If
        End Sub

        Public Sub Close()
            ' Flushing first makes sure buffered text reaches the file; StWr is Nothing
            ' afterwards, so later writes cannot use it.
            StWr.Flush()
            StWr.Close()
            StWr = Nothing
        End Sub

        Private Function RemoveBadChars(ByVal Str1 As String) As String
            ' Each listed character is replaced by one space, so length is kept: "A#1" becomes "A
            ' 1".
            Dim BAD() As Char = {"%"c, "{"c, "}"c, "["c, "]"c, "_"c, "\"c, "|"c, "<"c, ">"c, "#"c, "$"c}
            Dim i As Integer
            For i = 0 To BAD.Length - 1
                Str1 = Str1.Replace(BAD(i), " "c)
            Next
            Return Str1
        End Function

    End Class

    Public Enum TaxonomyLocation As Byte
        BillingProviderSection = 0
        RenderingProviderSection = 1
        AttendingProviderSection = 2
    End Enum

    ''' <summary>
    ''' Members after NoValue take the next value in turn, so TransmissionType_87 is 1 and
    ''' LocationNumber_LU is 26.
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
        StateLicense_0B
        LocationNumber_LU
    End Enum

    Public Enum EntityIdentifierCode As Byte
        NoValue = 0
        BillingProvider = 1
        Custom = 2
        Facility = 3
        Guarantor = 4
        Insured = 5
        Payer_PR2 = 6
        ReferringProvider = 7
        Submitter = 8
        SupervisingProvider = 9
        Taxonomy = 10
        Patient = 11
        ProviderPayToAddress = 12
        PW = 13
        TYPE45 = 14
        AttendingProvider = 15
        OperatingProvider = 16
        OtherProvider = 17
    End Enum

    Public Enum CodeID As Byte
        BillingProviderEIN = 0
        BillingProviderSSN = 1
        InsuredSSN_MI = 2
        NONE = 3
        MemberIdentificationNumber = 4
        PayerID = 5
        ReceiverID = 6
        SubmitterID = 7
        IsNPICode = 8
        ProvNPIInsur = 9
        ProvBillNPIInsur = 10
    End Enum

    Public Enum ClaimFilingIndicator As Byte
        Commercial_CI = 0
        BlueCrossShield_BL = 1
        CHAMPUS_CH = 2
        Medicaid_MC = 3
        Medicare_MB = 4
        Other_ZZ = 5
        MB = 6
        NONE = 7
        WorkersComp_WC = 8
        BCBSFEP_OF = 9
        Custom = 10
    End Enum

    Public Enum TransactionType As Byte
        Original = 0
        Resubmitted = 1
    End Enum

    Public Enum RelationshipType As Byte
        Self = 0
        Spouse = 1
        Other = 2
        Child = 3
        SameAsPatient = 4
        BLANK = 5
    End Enum

    ''' <summary>
    ''' Values run from 0 in declaration order, ending with StatmentDate at 10.
    ''' </summary>
    Public Enum DTP_Type As Byte
        ClaimsDate = 0
        ServiceDate
        Admission
        Discharge
        DateLastSeen
        DateCurIllness
        DateFirstDate
        DateAcuteMan
        LocDate
        PrimaryPaid
        StatmentDate
    End Enum

    Public Enum PayerResponsibility As Byte
        Primary_SBR_P = 0
        Secondary_SBR_S = 1
    End Enum

    Public Enum AMTAmountQualifier As Byte
        PatientAmountPaid = 0
        PayerAmountPaid
        PatientsResponsibility
        ApprovedAmount
        AllowedAmount
    End Enum

    ''' <summary>
    ''' No base type is given here, so this enum and PayType are Integer-backed, starting at 0.
    ''' </summary>
    Public Enum CAS_Type
        ContractualObligation_CO
        PatientResponsibilty_PR
    End Enum

    Public Enum PayType
        ClaimAdjustment
        PrimaryPay
        ContractualObligations
    End Enum

    Public Enum InsuranceTypeCode As Byte
        Medicare = 0
        Medicaid
        Other
    End Enum

    Public Enum ServiceType As Byte
        Minutes = 0
        Units
        Days
    End Enum

End Class
