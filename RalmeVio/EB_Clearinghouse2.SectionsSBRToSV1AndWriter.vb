' Writes the SBR, ST, SE and SV1 segments of an X12 837 claim file through ExportDataWriter, and
' declares the enums that pick codes inside them. Each section's Write adds one to the parent's
' SectionCount for its debug heading, then writes elements separated by "*" and ends the segment
' with "~". The writer adds one to SECount for every string it writes that contains "~", and
' Section_SE reports that count. ST raises the parent's STCount, which the next SE repeats as its
' control number, so each ST must be written before its matching SE. In debug mode the writer adds
' headings and indentation; otherwise it writes segments as they are.
Partial Public Class EB_Clearinghouse2

    Partial Class Section_SBR
        ''' <summary>
        ''' Builds the SBR segment from nine elements in fixed order: payer responsibility,
        ''' relationship, group, name, insurance type, three empty elements, then the claim filing
        ''' indicator.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SBR: " & NameObj & " ---")
            EW.Write("SBR*")

            Select Case nPayerResponsibility
                Case PayerResponsibility.Primary_SBR_P
                    EW.Write("P*")
                Case PayerResponsibility.Secondary_SBR_S
                    EW.Write("S*")
            End Select

            ' When the subscriber is the patient, the relationship is always written as self
            ' ("18"), whatever nRelationship holds. SameAsPatient and BLANK fall to Case Else and
            ' leave the element empty.
            If IsNotSameAsPatient Then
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
                        EW.Write("*")
                End Select
            Else
                EW.Write("18*")
            End If

            EW.Write(InsurGroup & "*")
            EW.Write(sName & "*")

            ' The Medicare flag overrides nInsuranceTypeCode. Secondary only gets a code when the
            ' filing indicator is MB, so Secondary with any other indicator writes an empty fifth
            ' element.
            If IsPrimaryMedicare Then
                EW.Write("C1*")
            Else
                Select Case nInsuranceTypeCode
                    Case InsuranceTypeCode.Medigap
                        EW.Write("MI*")
                    Case InsuranceTypeCode.Secondary
                        If Me.nClaimFilingIndicator = ClaimFilingIndicator.MB Then
                            EW.Write("12*")
                        Else
                            EW.Write("*")
                        End If
                    Case InsuranceTypeCode.PrimaryMedigap
                        EW.Write("GP*")
                    Case Else
                        EW.Write("*")
                End Select
            End If

            ' These three separators leave elements six to eight empty, so the filing indicator
            ' lands in position nine.
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")

            'Claim Filing Indicator Code'
            Select Case Me.nClaimFilingIndicator
                ' NONE ends the segment with an empty ninth element.
                Case ClaimFilingIndicator.NONE
                    EW.Write("~")
                Case ClaimFilingIndicator.MB
                    EW.Write("MB~")
                Case ClaimFilingIndicator.Commercial_CI
                    EW.Write("CI~")
                Case ClaimFilingIndicator.BlueCrossShield_BL
                    EW.Write("BL~")
                Case ClaimFilingIndicator.CHAMPUS_CH
                    EW.Write("CH~")
                Case ClaimFilingIndicator.Medicaid_MC
                    EW.Write("MC~")
                Case ClaimFilingIndicator.WorkersComp_WC
                    EW.Write("WC~")
                Case ClaimFilingIndicator.BCBSFEP_OF
                    EW.Write("OF~")

                Case ClaimFilingIndicator.Other_ZZ
                    EW.Write("ZZ~")
                ' Custom and any value not listed here write the free text in
                ' ClaimFilingIndicatorCustom. If that text is empty, the result matches NONE.
                Case Else
                    EW.Write(ClaimFilingIndicatorCustom & "~")
            End Select
        End Sub
    End Class
    Partial Public Class Section_SE
        Public MyParent As ElectronicFileData
        Public cTransactionSetID As Integer
        Public NameObj As String = ""
        Public Sub New(lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        ''' <summary>
        ''' Writes the SE trailer. It lowers SECount by one before writing it, and the trailing "~"
        ''' written below raises it again. For example, SECount 10 on entry writes "SE*9*" and
        ''' leaves SECount at 10.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.SECount -= 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SE: " & NameObj & " ---")
            EW.Write("SE*")
            EW.Write(EW.SECount.ToString & "*")
            ' Repeats the STCount that the last ST wrote, padded to five digits, so 3 becomes
            ' "00003". Both segments carry the same control number only if no other ST is written
            ' in between.
            EW.Write(MyParent.STCount.ToString("00000") & "~")
        End Sub
    End Class
    Partial Public Class Section_ST
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Sub New(lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        ''' <summary>
        ''' Raises STCount before writing, so the first ST in a run gets "00001" if the count starts
        ''' at zero.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            MyParent.STCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ST: " & NameObj & " ---")
            EW.Write("ST*")
            EW.Write("837*")
            EW.Write(MyParent.STCount.ToString("00000") & "~")
        End Sub
    End Class
    Partial Public Class Section_SV1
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
        Public NameObj As String = ""
        Public IsOnly1Pt As Boolean = False
        Public Emergency As String = ""

        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NDCUnits As String = ""

        Public Sub New(lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Builds the SV1 service line: the procedure composite with modifiers, the charge, the
        ''' unit qualifier, the quantity, two empty elements, the diagnosis pointers and, if
        ''' present, the emergency flag.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim EnableNDC As Boolean = False

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SV1: " & NameObj & " ---")
            EW.Write("SV1*")

            If IsUseNDC And EnableNDC Then
                EW.Write("N4")
                If NDCNumber.Trim.Length > 0 Then
                    EW.Write(":")
                    EW.Write(NDCNumber.Trim)
                End If
            Else
                EW.Write("HC")
                If (cProcCode.Trim.Length > 0) Then
                    EW.Write(":")
                    EW.Write(Main.Right(cProcCode, 5))
                End If
            End If

            ' A modifier is appended only when it is not blank, so gaps close up. A blank first
            ' modifier and "25" in the second give "HC:code:25".
            If cModifier1.Trim.Length > 0 Then
                EW.Write(":" & cModifier1.Trim)
            End If
            If cModifier2.Trim.Length > 0 Then
                EW.Write(":" & cModifier2.Trim)
            End If
            If cModifier3.Trim.Length > 0 Then
                EW.Write(":" & cModifier3.Trim)
            End If
            If cModifier4.Trim.Length > 0 Then
                EW.Write(":" & cModifier4.Trim)
            End If

            EW.Write("*")
            ' The money text comes from Main.GetMoneyString2, with IsNoZeros passed as its second
            ' argument.
            Dim cMoneyString As String = Main.GetMoneyString2(dCharged, IsNoZeros)
            EW.Write(cMoneyString & "*")

            ' With NDC in use, NDCUnits takes the place of the MJ/UN qualifier. Any other
            ' nTypeOfValue writes nothing here.
            If IsUseNDC Then
                EW.Write(NDCUnits)
                EW.Write("*")
            Else
                Select Case nTypeOfValue
                    Case ServiceType.Minutes
                        EW.Write("MJ*")
                    Case ServiceType.Units
                        EW.Write("UN*")
                End Select
            End If

            ' Two empty elements follow the quantity, so the pointers below fill the seventh
            ' element.
            EW.Write(nValue.ToString & "*")
            EW.Write("*")
            EW.Write("*")

            ' Only pointers above zero are written, joined by ":". IsOnly1Pt keeps only the first,
            ' so values 1, 2 and 3 give "1:2:3", or just "1" when the flag is set.
            If nDiagnosisCodeNumber1 > 0 Then
                EW.Write(nDiagnosisCodeNumber1.ToString)
            End If

            If nDiagnosisCodeNumber2 > 0 AndAlso Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber2.ToString)
            End If

            If nDiagnosisCodeNumber3 > 0 AndAlso Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber3.ToString)
            End If

            If nDiagnosisCodeNumber4 > 0 AndAlso Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber4.ToString)
            End If

            If nDiagnosisCodeNumber5 > 0 AndAlso Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber5.ToString)
            End If

            If nDiagnosisCodeNumber6 > 0 AndAlso Not IsOnly1Pt Then
                EW.Write(":" & nDiagnosisCodeNumber6.ToString)
            End If

            ' The two separators skip element eight, so the emergency text fills element nine.
            ' When it is blank the segment ends right after the pointers.
            If Emergency.Trim <> "" Then
                EW.Write("*")
                EW.Write("*")
                EW.Write(Emergency.Trim)
            End If

            EW.Write("~")
        End Sub

    End Class

    Partial Public Class ExportDataWriter
        ''' <summary>
        ''' Output stream. It stays Nothing if the constructor fails to open the file, and it is set
        ''' to Nothing by Close.
        ''' </summary>
        Private StWr As System.IO.StreamWriter
        Public ForTab As Integer = 0
        ''' <summary>
        ''' Set when the next debug write starts a new line and should get the ForTab*4 space
        ''' indent.
        ''' </summary>
        Dim IsNewLine As Boolean = True
        Public Opened As Boolean = False

        Public ShowDebug As Boolean = False

        ''' <summary>
        ''' Counts written strings that contain "~". The SE trailer reads it as the segment count.
        ''' </summary>
        Public SECount As Integer = 0

        Public Sub New(ByVal FileName As String)
            ForTab = 0
            IsNewLine = True
            Opened = False

            ' If the file cannot be opened, the exception is swallowed and Opened stays False.
            ' Callers must check Opened before writing.
            Try
                StWr = New System.IO.StreamWriter(FileName)
            Catch
                Exit Sub
            End Try

            Opened = True
        End Sub

        Public Sub WriteDiagInfo(ByVal Str1 As String)

            If ShowDebug Then

                ' Resets the indent and forces a new line, so the diagnostic text starts at column
                ' zero.
                ForTab = 0
                IsNewLine = True
                Write(Str1)
            End If

        End Sub

        ''' <summary>
        ''' ForTab changes only after the heading is written, so the new indent applies to the
        ''' writes that follow, not to the heading itself.
        ''' </summary>
        Public Sub WriteSec(ByVal Str1 As String,
                            ByVal nForTab As Integer)

            WriteSec(Str1)
            ForTab = nForTab
        End Sub

        Public Sub WriteSec(ByVal Str1 As String)

            ' Headings appear only in debug mode. Outside it, section headings produce no output
            ' at all.
            If ShowDebug Then
                Write(nl2)
                Write(Str1 & nl)
            End If

        End Sub

        Public Sub Write(ByVal Str1 As String)

            If ShowDebug Then

                ' Only the first piece of a line gets the indent. A piece containing a carriage
                ' return marks the next write as a new line.
                If IsNewLine Then
                    StWr.Write(Space(ForTab * 4) & Str1)
                    IsNewLine = False
                Else
                    StWr.Write(Str1)
                End If

                If Str1.IndexOf(Chr(13)) > -1 Then
                    IsNewLine = True
                End If

            Else

                ' Outside debug mode, a line break follows each string containing "~" only when
                ' IsDev or IsSupport is set; otherwise the segments run together on one line.
                If Str1.Contains("~") AndAlso (IsDev Or IsSupport) Then
                    StWr.Write(Str1 & vbCrLf)
                Else
                    StWr.Write(Str1)
                End If
            End If

            ' This count runs in both modes, so debug headings containing "~" would also raise
            ' SECount.
            If Str1.Contains("~") Then
                SECount += 1
            End If

        End Sub

        ''' <summary>
        ''' Flushes before closing so buffered segments reach the file. Any Write after this finds
        ''' StWr set to Nothing.
        ''' </summary>
        Public Sub Close()
            StWr.Flush()
            StWr.Close()
            StWr = Nothing
        End Sub

        ''' <summary>
        ''' Replaces each listed character with a space, one Replace pass per character, so the
        ''' result keeps the input's length.
        ''' </summary>
        Private Function RemoveBadChars(ByVal Str1 As String) As String
            Dim t1 As Integer
            Dim Chars1() As Char = {"%",
                                     "{",
                                     "}",
                                     "[",
                                     "]",
                                     "_",
                                     "\",
                                     "|",
                                     "<",
                                     ">",
                                     "#",
                                     "$"}

            For t1 = 0 To Chars1.Length - 1
                Str1 = Str1.Replace(Chars1(t1), " "c)
            Next

            Return Str1
        End Function
    End Class

    Public Enum AMTAmountQualifier As Byte : PatientAmountPaid : PayerAmountPaid : PatientsResponsibility : End Enum
    Public Enum CAS_Type
        ContractualObligation_CO
        PatientResponsibilty_PR
    End Enum
    Public Enum CodeID As Byte : BillingProviderEIN : BillingProviderSSN : InsuredSSN_MI : NONE : MemberIdentificationNumber : PayerID : ReceiverID : SubmitterID : IsNPICode : ProvNPIInsur : ProvBillNPIInsur : End Enum
    Public Enum PayerResponsibility As Byte : Primary_SBR_P : Secondary_SBR_S : End Enum
    Public Enum TaxonomyLocation As Byte : BillingProviderSection : RenderingProviderSection : End Enum
    Public Enum REF_Type As Byte : NoValue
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
        StateLicense_0B
        LocationNumber_LU

    End Enum
    Public Enum DTP_Type As Byte : ClaimsDate : ServiceDate : Admission : Discharge : DateLastSeen : DateCurIllness : DateFirstDate : DateAcuteMan : LocDate : PrimaryPaid : End Enum

    ''' <summary>
    ''' Custom has no Case of its own in the SBR writer. It takes the Case Else path and writes
    ''' ClaimFilingIndicatorCustom.
    ''' </summary>
    Public Enum ClaimFilingIndicator As Byte : Commercial_CI : BlueCrossShield_BL : CHAMPUS_CH : Medicaid_MC : Other_ZZ : MB : NONE : WorkersComp_WC : BCBSFEP_OF : Custom : End Enum

    Public Enum InsuranceTypeCode As Byte : Medigap : Secondary : PrimaryMedigap : Unknown : End Enum
    ''' <summary>
    ''' In the SBR writer only Self, Child, Spouse and Other map to codes. SameAsPatient and BLANK
    ''' leave the relationship element empty.
    ''' </summary>
    Public Enum RelationshipType As Byte : Self : Spouse : Other : Child : SameAsPatient : BLANK : End Enum
    ''' <summary>
    ''' Used for the SV1 unit qualifier: Minutes writes "MJ" and Units writes "UN".
    ''' </summary>
    Public Enum ServiceType As Byte : Minutes : Units : End Enum
    Public Enum TransactionType As Byte : Original : Resubmitted : End Enum
    Public Enum EntityIdentifierCode As Byte : NoValue : BillingProvider : Custom : Facility : Guarantor : Insured : Payer_PR2 : ReferringProvider : Submitter : SupervisingProvider : Taxonomy : Patient : End Enum
    Public Enum PayType : ClaimAdjustment : PrimaryPay : ContractualObligations : End Enum

End Class
