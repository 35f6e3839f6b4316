' Writes the segments of an X12 837 claim file, one nested class per segment type. Each class
' holds that segment's values, and its Write method passes text to an ExportDataWriter, with
' elements joined by '*' and each segment ended by '~'. Unless a Write returns at its first check,
' it first raises SectionCount on the shared parent ElectronicFileData. It then hands WriteSec a
' numbered label built from the section name and NameObj, so the order in which the caller invokes
' the Write methods decides the numbering. Section_ST opens a transaction set, and Section_SE
' closes it by reading and lowering the writer's SECount.
Option Explicit On

Partial Public Class EB_Clearinghouse

    Partial Public Class Section_N4

        ''' <summary>
        ''' Returns before counting when nType is NoValue, so an unused address adds neither a label
        ''' nor a number.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If nType = EntityIdentifierCode.NoValue Then Exit Sub
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section N4: " & NameObj & " ---")
            EW.Write("N4*")
            ' A blank city, state or ZIP is written as three, two or four spaces, so each element
            ' still holds text.
            If cCity.Trim.Length > 0 Then
                EW.Write(cCity.Trim)
            Else
                EW.Write("   ")
            End If
            EW.Write("*")
            If cState.Trim.Length > 0 Then
                EW.Write(cState.Trim)
            Else
                EW.Write("  ")
            End If
            EW.Write("*")
            If cZipCode.Trim.Length > 0 Then
                EW.Write(cZipCode.Trim)
                ' The extension is appended only when a ZIP is present, with no separator: ZIP
                ' '12345' and extension '6789' give '*123456789~'. A blank ZIP gives '*    ~' even
                ' when an extension is set.
                EW.Write(cZipExt.Trim)
            Else
                EW.Write("    ")
            End If
            EW.Write("~")
        End Sub
    End Class
    ''' <summary>
    ''' Drug identification segment. With NDCNumber '12345678901', Write emits
    ''' 'LIN**N4*12345678901~': the first element is empty and 'N4' is the qualifier.
    ''' </summary>
    Public Class Section_LIN
        Public MyParent As ElectronicFileData
        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section LIN: " & NameObj & " ---")
            EW.Write("LIN")            ' 1
            EW.Write("*")              ' 2
            EW.Write("*")              ' 3
            EW.Write("N4")             ' 4
            EW.Write("*")             ' 5
            ' Written untrimmed; a blank NDCNumber still produces the whole segment with an empty
            ' last element.
            EW.Write(NDCNumber)       ' 6
            EW.Write("~")             ' 7
        End Sub

    End Class
    ''' <summary>
    ''' Pricing segment built from three stored strings. Price '12.50', blank Units and Measurement
    ''' 'UN' give 'CTP***12.50*1*UN~'.
    ''' </summary>
    Public Class Section_CTP
        Public MyParent As ElectronicFileData
        Public Price As String = ""
        Public Units As String = ""
        Public Measurement As String = ""

        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section CTP: " & NameObj & " ---")
            EW.Write("CTP")            ' 1
            EW.Write("*")              ' 2
            EW.Write("*")              ' 3
            EW.Write("*")             ' 4
            EW.Write(Price & "*")             ' 5
            ' A blank Units makes the quantity default to 1, and a non-blank Units is trimmed.
            ' Price and Measurement go out exactly as stored.
            If Units.Trim.Length = 0 Then
                EW.Write("1*")             ' 6
            Else
                EW.Write(Units.Trim & "*")
            End If
            EW.Write(Measurement)             ' 7
            EW.Write("~")             ' 8
        End Sub

    End Class 'Section_CTP

    ''' <summary>
    ''' Ambulance transport segment. The element positions are kept fixed whether or not weight and
    ''' miles are present, and IsCompany decides whether the trailing stretcher element is written.
    ''' </summary>
    Public Class Section_CR1
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Weight As Decimal = 0D
        Public TransportCode As String = ""
        Public TransportCodeReason As String = ""
        Public Miles As Decimal = 0D
        Public RoundTripDesc As String = ""
        Public StretcherDesc As String = ""
        Public IsCompany As Boolean = False
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section CR1: " & NameObj & " ---")
            ' CR1*AS*202*LB*175***
            EW.Write("CR1*")          ' 01
            ' With a weight, 175 gives 'CR1*LB*175*'. A fractional weight under 0.5 passes this
            ' test, rounds to 0, and '#####' prints nothing for zero, leaving 'LB*' with an empty
            ' weight.
            If Weight > 0 Then
                EW.Write("LB*")           ' 02
                ' Rounds the stored field itself, so Weight keeps the rounded value after Write.
                ' Decimal Math.Round sends midpoints to the even neighbour: 174.5 becomes 174 and
                ' 175.5 becomes 176.
                Weight = Math.Round(Weight)
                EW.Write(Weight.ToString("#####"))  ' 03
            Else
                ' Without a weight, the unit and weight elements are both left empty: 'CR1*', this
                ' '*' and the next '*' make 'CR1***'. TransportCode therefore starts at the same
                ' position as it does after 'CR1*LB*175*'.
                EW.Write("*")           ' 02
            End If
            EW.Write("*")              ' 04  
            EW.Write(TransportCode)  ' 05
            EW.Write("*")             ' 06
            EW.Write(TransportCodeReason)     ' 07
            EW.Write("*")
            ' DH is a fixed qualifier, written whether or not Miles has a value.
            EW.Write("DH")        ' 09 "DISTANCE TO HOME FROM PICK UP LOCATION"
            EW.Write("*")
            ' The '#########' format has no decimal point, so miles are rounded to a whole number
            ' (12.6 prints as '13'). Zero or negative miles leave the element empty.
            If Miles > 0 Then
                EW.Write(Miles.ToString("#########"))
            End If
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write(RoundTripDesc)             '15
            ' When IsCompany is True, both the separator and StretcherDesc are dropped, so the
            ' segment ends right after RoundTripDesc.
            If IsCompany = False Then
                EW.Write("*")             ' 19
                EW.Write(StretcherDesc)             ' 20
            End If
            EW.Write("~")             ' 21
        End Sub

    End Class
    ''' <summary>
    ''' Condition segment. Counting separators, NatureOfCondition fills element 8 and
    ''' PatientCondition fills element 10. The X-ray flag falls in element 11, or in element 12 when
    ''' the extra separator is written.
    ''' </summary>
    Public Class Section_CR2
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public NatureOfCondition As String = ""
        Public PatientCondition As String = ""
        Public IsXRay As Boolean = False
        Public Clearinghouse As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section CR2: " & NameObj & " ---")
            EW.Write("CR2")     ' 1
            EW.Write("*******")     ' 2-8
            EW.Write("*")     ' 09
            EW.Write(NatureOfCondition)     ' 10
            EW.Write("*")     ' 11
            EW.Write("*")     ' 12
            EW.Write(PatientCondition)     ' 13
            EW.Write("*")     ' 14
            ' The comparison is trimmed and upper-cased, so a Clearinghouse value that differs
            ' from the literal only in case or surrounding spaces also adds the empty element.
            If Clearinghouse.Trim.ToUpper = "AVAILITY" Then EW.Write("*")     ' 15
            ' Always writes Y or N, so the last element is never empty.
            If IsXRay = True Then
                EW.Write("Y")
            Else
                EW.Write("N")
            End If
            EW.Write("~")     ' 19
        End Sub
    End Class
    ''' <summary>
    ''' Certification segment. The category is fixed at '07' and the certification flag is always
    ''' written as Y or N; then up to five condition codes follow, laid out in one of two ways.
    ''' </summary>
    Public Class Section_CRC
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public IsCertification As Boolean = False
        Public Cond1Code As String = ""
        Public Cond2Code As String = ""
        Public Cond3Code As String = ""
        Public Cond4Code As String = ""
        Public Cond5Code As String = ""
        Public IsCompany As Boolean = False

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section CRC: " & NameObj & " ---")
            EW.Write("CRC")     ' 1
            EW.Write("*")       ' 2
            EW.Write("07")      ' 03 - Transport Pt Required
            EW.Write("*")       ' 04
            If IsCertification = True Then
                EW.Write("Y")       ' 05 Certified
            Else
                EW.Write("N")       ' 05 Certified
            End If

            ' For a company, blank codes are skipped entirely and the rest move left. Cond1 '09',
            ' blank Cond2 and Cond3 '12' give 'CRC*07*Y*09*12~'.
            If IsCompany = True Then
                If Cond1Code.Trim <> "" Then
                    EW.Write("*")       ' 06
                    EW.Write(Cond1Code)      ' 07
                End If
                If Cond2Code.Trim <> "" Then
                    EW.Write("*")       ' 06
                    EW.Write(Cond2Code)      ' 07
                End If
                If Cond3Code.Trim <> "" Then
                    EW.Write("*")       ' 06
                    EW.Write(Cond3Code)      ' 07
                End If
                If Cond4Code.Trim <> "" Then
                    EW.Write("*")       ' 06
                    EW.Write(Cond4Code)      ' 07
                End If
                If Cond5Code.Trim <> "" Then
                    EW.Write("*")       ' 06
                    EW.Write(Cond5Code)      ' 07
                End If
            Else
                ' Otherwise all five positions are always written, with blanks left empty, so the
                ' same codes give 'CRC*07*Y*09**12**~'. In both layouts the codes are tested
                ' trimmed but written as stored.
                EW.Write("*")       ' 06
                If Cond1Code.Trim <> "" Then
                    EW.Write(Cond1Code)      ' 07
                End If
                EW.Write("*")       ' 08
                If Cond2Code.Trim <> "" Then
                    EW.Write(Cond2Code)      ' 09
                End If
                EW.Write("*")       ' 10
                If Cond3Code.Trim <> "" Then
                    EW.Write(Cond3Code)      ' 11
                End If
                EW.Write("*")       ' 12
                If Cond4Code.Trim <> "" Then
                    EW.Write(Cond4Code)      ' 13
                End If
                EW.Write("*")       ' 14
                If Cond5Code.Trim <> "" Then
                    EW.Write(Cond5Code)      ' 15
                End If
            End If

            EW.Write("~")

        End Sub

    End Class

    ''' <summary>
    ''' Service line adjudication segment. It joins PayorId, the amount, the procedure code with an
    ''' 'HC:' prefix and the units, giving the shape 'SVD*payor*amount*HC:code**units~'.
    ''' </summary>
    Public Class Section_SVD
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public sCode As String
        Public nAmount As Decimal
        Public PayorId As String
        Public nUnits As Decimal
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section SVD : " & NameObj & " ---")
            EW.Write("SVD")     ' 1
            EW.Write("*")     ' 2
            EW.Write(PayorId)     ' 3
            EW.Write("*")     ' 4
            ' The amount text comes from GetMoneyString2, which also receives the
            ' IsShowZeroOnServiceLineLevel setting.
            EW.Write(GetMoneyString2(nAmount, IsShowZeroOnServiceLineLevel))     ' 5
            EW.Write("*")     ' 6
            EW.Write("HC:" & sCode & "*")     ' 7
            EW.Write("*")     ' 8
            ' Decimal.ToString keeps the value's stored scale and uses the current culture, so
            ' units stored as 2.00 print as '2.00', not '2'.
            EW.Write(nUnits.ToString)     ' 10
            EW.Write("~")     ' 12
        End Sub
    End Class

    ''' <summary>
    ''' Note segment, always with the 'ADD' reference code. The text is a time summary, a
    ''' description or the raw note, chosen by Note and IsProcedureDesc.
    ''' </summary>
    Public Class Section_NTE
        Public MyParent As ElectronicFileData
        Public cStartTime As String = ""
        Public cEndTime As String = ""
        Public nTotalMin As Integer = 0
        Public nBilledMin As Integer = 0
        Public Note As String = ""
        Public IsProcedureDesc As Boolean = False
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section NTE: " & NameObj & " ---")
            ' The time summary is chosen only when the note is blank and no description is
            ' requested. For example, 0900, 0945, 45 and 45 produce 'NTE*ADD*TIME 0900-0945=45
            ' MIN-BILLED TIME=45 MIN~'.
            If Note.Trim = "" And IsProcedureDesc = False Then
                EW.Write("NTE*")     ' 1
                EW.Write("ADD*")     ' 2
                EW.Write("TIME ")     ' 1
                EW.Write(cStartTime.Trim)     ' 1
                EW.Write("-")     ' 2
                EW.Write(cEndTime.Trim)     ' 1
                EW.Write("=")     ' 2
                EW.Write(nTotalMin.ToString)     ' 1
                EW.Write(" MIN-")     ' 2
                EW.Write("BILLED TIME=")     ' 1
                EW.Write(nBilledMin.ToString)     ' 1
                EW.Write(" MIN~")     ' 2
            ElseIf IsProcedureDesc = True Then
                EW.Write("NTE*")     ' 1
                EW.Write("ADD*")     ' 2
                EW.Write("DESC=")     ' 3
                EW.Write(Note.Trim)     ' 4
                EW.Write("~")     ' 16
            Else
                EW.Write("NTE*")     ' 1
                EW.Write("ADD*")     ' 2
                EW.Write(Note)     ' 3
                EW.Write("~")     ' 16
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Other insurance segment with entirely fixed content. Every call writes 'OI***Y*S**Y~', and
    ''' NameObj affects only the label.
    ''' </summary>
    Public Class Section_OI
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section OI: " & NameObj & " ---")
            EW.Write("OI*")     ' 1
            EW.Write("*")     ' 2
            EW.Write("*")     ' 3
            EW.Write("Y*")     ' 3
            EW.Write("S*")     ' 3
            EW.Write("*")     ' 3
            EW.Write("Y~")     ' 4
        End Sub
    End Class 'Section_OI

    ''' <summary>
    ''' Contact segment giving a name, a telephone number and an 'ED' code. The code is taken from
    ''' VendCode or VendCode2.
    ''' </summary>
    Public Class Section_PER
        Public MyParent As ElectronicFileData
        Public cContactName As String
        Public cContactPhone As String
        Public NameObj As String = ""
        Public IsVendCode As Boolean
        Public VendCode As String
        Public VendCode2 As String
        Public IsSendCode As Boolean
        Public SendCode As String


        ' Loop 1000B
        Public IsLoop1000B As Boolean
        Public Loop1000BCode As String


        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section PER: " & NameObj & " ---")
            EW.Write("PER*")     ' 1
            EW.Write("IC*")     ' 2
            EW.Write(cContactName & "*")     ' 3
            EW.Write("TE*")     ' 4
            ' Keeps only the digits of the phone: '(555) 123-4567' becomes '5551234567'.
            ' Char.IsDigit also accepts non-ASCII decimal digits. cContactPhone must be set,
            ' because reading Length on Nothing throws.
            Dim c As String = ""
            For i As Integer = 0 To cContactPhone.Length - 1
                If Char.IsDigit(cContactPhone(i)) Then c = c & cContactPhone(i)
            Next
            ' VendCode is used only when IsVendCode is True and VendCode is non-blank. Every other
            ' case uses VendCode2, even when it is blank, which gives '*ED*~'.
            If IsVendCode = True And VendCode.Trim <> "" Then
                EW.Write(c & "*ED*" & VendCode & "~")      ' 5
            Else
                EW.Write(c & "*ED*" & VendCode2 & "~")      ' 5
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Provider taxonomy segment. The role code is 'BI' or 'PE', depending on sectionLocation.
    ''' </summary>
    Public Class Section_PRV
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public nType As EntityIdentifierCode
        Public Taxonomy As String = ""
        Public sectionLocation As TaxonomyLocation
        ''' <summary>
        ''' The constructor always sets nType to Taxonomy, so only a later change to NoValue makes
        ''' Write skip the section.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String, ByVal sTaxonomy As String)
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Taxonomy
            Taxonomy = sTaxonomy
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim str As String = ""

            If nType = EntityIdentifierCode.NoValue Then Exit Sub
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section PRV:" & NameObj & " ---")
            Select Case nType
                Case EntityIdentifierCode.Taxonomy
                    ' BillingProviderSection writes 'PRV*BI*ZZ*' plus the taxonomy and returns.
                    Select Case sectionLocation
                        Case TaxonomyLocation.BillingProviderSection
                            str = "PRV*BI*ZZ*" & Taxonomy & "~"
                            EW.Write(str)
                            Exit Sub
                        ' This case is empty on purpose: the rendering provider falls out of the
                        ' Select and gets 'PRV*PE*ZZ*' plus the taxonomy below.
                        Case TaxonomyLocation.RenderingProviderSection
                        ' Any other location, and any nType other than Taxonomy, returns after the
                        ' count has been raised and the label written, so no segment text follows
                        ' the label.
                        Case Else
                            Exit Sub
                    End Select
                    str = "PRV*PE*ZZ*" & Taxonomy & "~"
                    EW.Write(str)
                Case Else

            End Select
        End Sub

    End Class
    ''' <summary>
    ''' Reference segment. After 'REF*', each nType either writes the whole segment and returns, or
    ''' writes only its qualifier and leaves the value to the shared tail at the end.
    ''' </summary>
    Public Class Section_REF
        Public MyParent As ElectronicFileData
        Public nType As REF_Type
        Public cPreCode As String = ""
        Public cCode As String = ""
        Public Group As String = ""
        Public ProviderSecondaryIdentifier As String = ""
        Public XXCode As String = ""
        Public NameObj As String = ""
        Public ProvCodeId As String = ""
        Public ClaimSerialNumber As Integer = 0
        Public ClaimIdStartLetter As String = ""
        Public IsUseIdStartLetter As Boolean = False
        Public rwBilledInsur As System.Data.DataRow
        Public MedicalRecord As String = ""

        Public Sub New(lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            If nType = REF_Type.NoValue Then Exit Sub
            ' A claim ID is skipped before counting unless IsUseIdStartLetter is True and
            ' ProvCodeId is non-blank, so a skipped REF takes no number.
            If nType = REF_Type.ClaimId_6R AndAlso Not (IsUseIdStartLetter = True And ProvCodeId.Trim <> "") Then Exit Sub
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section REF: " & NameObj & " ---")
            EW.Write("REF*")
            Select Case nType
                ' In this case cCode serves as the qualifier and Group as the value, for example
                ' 'REF*' + 'EI*123~'.
                Case REF_Type.XX
                    EW.Write(cCode & "*" & Group & "~")
                    Exit Sub

                Case REF_Type.Code_0B
                    EW.Write("0B*" & cCode & "~")
                    Exit Sub
                Case REF_Type.StateLicense_0B
                    EW.Write("0B*" & cCode & "~")
                    Exit Sub
                Case REF_Type.LocationNumber_LU
                    EW.Write("LU*" & cCode & "~")
                    Exit Sub
                ' Each XXCode case lets XXCode replace the default qualifier '1C'. An empty XXCode
                ' gives 'REF*1C*'. Only Length is checked, so an XXCode of spaces is written as
                ' the qualifier.
                Case REF_Type.BillingProvider_1C
                    If XXCode.Length = 0 Then
                        EW.Write("1C*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.ProvidersSecondaryInsuranceID_XX
                    If XXCode.Length = 0 Then
                        EW.Write("1C*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.RenderingIdentification_XX
                    If XXCode.Length = 0 Then
                        EW.Write("1C*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.ReferringProvider_1G
                    EW.Write("1G*")
                Case REF_Type.TransmissionType_87
                    EW.Write("87*")
                Case REF_Type.BlueCross_1A
                    EW.Write("1A*")
                Case REF_Type.BlueShield_1B
                    EW.Write("1B*")
                Case REF_Type.Medicare_1C
                    If XXCode.Length = 0 Then
                        EW.Write("1C*")
                    Else
                        EW.Write(XXCode & "*")
                    End If
                Case REF_Type.Medicaid_1D
                    EW.Write("1D*")
                Case REF_Type.ProviderUPIN_1C
                    EW.Write("1C*")
                Case REF_Type.Commercial_1G
                    EW.Write("1G*")
                Case REF_Type.Commercial_G2
                    EW.Write("G2*")
                Case REF_Type.Commercial_G5
                    EW.Write("G5*")
                Case REF_Type.License_0B
                    EW.Write("0B*")
                Case REF_Type.SecondaryInsurance_1W
                    EW.Write("1W*")

                Case REF_Type.PriorAuthorization_G1
                    EW.Write("G1*")
                Case REF_Type.SuperviserSecondaryIdentification_1C
                    EW.Write("1C*")
                Case REF_Type.NPI_XX
                    EW.Write(cCode & "*" & Group & "~")
                    Exit Sub
                Case REF_Type.ClaimId_6R
                    If Not (IsUseIdStartLetter = True And ProvCodeId.Trim <> "") Then
                        Exit Sub
                    End If
                    ' The serial is zero-padded to five digits, so 42 becomes '00042', and larger
                    ' numbers print in full. The tail then appends cCode directly, with no
                    ' separator, so an empty cCode gives 'REF*6R*00042~'.
                    EW.Write("6R*" & ClaimSerialNumber.ToString("00000"))
                ' The trimmed medical record number is followed by the tail, so a non-empty cCode
                ' is joined to it directly.
                Case REF_Type.MedicalRecord_EA
                    EW.Write("EA*")
                    EW.Write(MedicalRecord.Trim)
                Case REF_Type.Replacement_F8
                    EW.Write("F8*")
                    EW.Write(cCode & "~")
                    Exit Sub
                ' An unlisted type calls mse and still falls through to the tail, so 'REF*' is
                ' followed directly by cCode.
                Case Else
                    Call mse("Er210")
            End Select
            ' The tail completes every qualifier-only case. With cPreCode 'A' and cCode '99',
            ' 'REF*1G*' becomes 'REF*1G*A*99~'; with no cPreCode it becomes 'REF*1G*99~'.
            If cPreCode.Length > 0 Then
                EW.Write(cPreCode & "*")
                EW.Write(cCode & "~")
            Else
                EW.Write(cCode & "~")
            End If
        End Sub
    End Class 'Section_REF

    ''' <summary>
    ''' Reference segment built from two strings and nothing else. IdCode 'XX' and Group '123' give
    ''' 'REF*XX*123~'. A NoValue nType skips the section before counting.
    ''' </summary>
    Public Class Section_REFNPI
        Public MyParent As ElectronicFileData
        Public nType As REF_Type
        Public IdCode As String = ""
        Public Group As String = ""
        Public NameObj As String = ""
        Public Sub New(lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            If nType = REF_Type.NoValue Then Exit Sub
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section REFNPI: " & NameObj & " ---")
            EW.Write("REF*")
            EW.Write(IdCode & "*")
            EW.Write(Group & "~")
        End Sub
    End Class 'Section_REFNPI

    ''' <summary>
    ''' Subscriber segment. Each optional part decides whether its separator is written, so the
    ''' element positions depend on nPayerResponsibility and nInsuranceReasonCode.
    ''' </summary>
    Public Class Section_SBR
        Public MyParent As ElectronicFileData
        Public nRelationship As RelationshipType
        Public nPayerResponsibility As PayerResponsibility
        Public InsurGroup As String = ""
        Public sName As String = ""
        Public nInsuranceTypeCode As String = ""
        Public nInsuranceReasonCode As Integer = 0 '' 0 - committed
        Public nClaimFilingIndicator As ClaimFilingIndicator
        Public IsSelf As Boolean
        Public IsPrimaryMedicare As Boolean = False
        Public ClaimFilingIndicatorCustom As String = ""
        Public IsIncludeSBR02 As Boolean = True
        Public IsPatientIsTheSubScriber As Boolean = True
        Public IsSecondaryMedicare As Boolean = False
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString() & ". Section SBR: " & NameObj & " ---")
            EW.Write("SBR*")
            ' Any responsibility other than primary or secondary writes nothing at all, not even
            ' '*', so the next value moves into the first element.
            Select Case nPayerResponsibility
                Case PayerResponsibility.Primary_SBR_P
                    EW.Write("P*")
                Case PayerResponsibility.Secondary_SBR_S
                    EW.Write("S*")
                Case Else
            End Select
            ' Any unmatched relationship falls back to '18'. When SBR02 is excluded, '18' is still
            ' sent if the patient is the subscriber; otherwise the element is left empty.
            If IsIncludeSBR02 = True Then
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
                    EW.Write("*")
                End If
            End If

            EW.Write(InsurGroup)
            EW.Write("*")
            EW.Write(sName)
            EW.Write("*")

            '' only 12-16,41,42,43,47 are able to put as Insurance Reason Code for Medicare
            Select Case nInsuranceReasonCode

                ' Only these nine reason constants write anything. Any other value, including 0,
                ' writes neither a code nor a separator. Primary, self, group 'G1', type '1C' and
                ' filing Medicare_MB give 'SBR*P*18*G1**MB****MB~'. A reason matching
                ' C_ID_MEDICARE_REASON_CODE_12 gives 'SBR*P*18*G1**12*MB****MB~'.
                Case C_ID_MEDICARE_REASON_CODE_12
                    EW.Write("12")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_13
                    EW.Write("13")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_14
                    EW.Write("14")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_15
                    EW.Write("15")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_16
                    EW.Write("16")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_41
                    EW.Write("41")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_42
                    EW.Write("42")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_43
                    EW.Write("43")
                    EW.Write("*")
                Case C_ID_MEDICARE_REASON_CODE_47
                    EW.Write("47")
                    EW.Write("*")


            End Select

            ' medical insurance type code, e.g MC, MB, SP etc
            If IsSecondaryMedicare = True Then
                ' For secondary Medicare, the stored type code is written as is (trimmed), with no
                ' mapping.
                EW.Write(nInsuranceTypeCode.Trim)
                EW.Write("*")
            Else
                ' Matching is case-insensitive: '1C' or '1c' maps to MB and '1D' maps to MC. A
                ' blank code leaves the element empty, and every other value becomes 'C1'.
                Select Case Trim(nInsuranceTypeCode.Trim.ToUpper)

                    Case "1C"
                        EW.Write("MB*")
                    Case "1D"
                        EW.Write("MC*")
                    Case ""  ' no insurance for patient
                        EW.Write("*")
                    Case Else
                        EW.Write("C1*")  '' commercial

                End Select
            End If
            ' These three separators always leave two empty elements before the claim filing
            ' indicator.
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            ' NONE ends the segment with an empty indicator. MB and Medicare_MB both write 'MB'.
            Select Case nClaimFilingIndicator
                Case ClaimFilingIndicator.NONE
                    EW.Write("~")
                Case ClaimFilingIndicator.MB
                    EW.Write("MB~")
                Case ClaimFilingIndicator.Medicare_MB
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
                ' Values not listed take the free text in ClaimFilingIndicatorCustom, which may be
                ' empty.
                Case Else
                    EW.Write(ClaimFilingIndicatorCustom & "~")
            End Select

        End Sub
    End Class

    ''' <summary>
    ''' Transaction set trailer. It writes the segment count and the control number of the set it
    ''' closes.
    ''' </summary>
    Public Class Section_SE
        Public MyParent As ElectronicFileData
        Public cTransactionSetID As String
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount = MyParent.SectionCount + 1
            ' SE01 is EW.SECount after this decrement. Each call lowers the count again, so Write
            ' must run only once per transaction set.
            EW.SECount = EW.SECount - 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SE: " & NameObj & " ---")
            EW.Write("SE*")
            EW.Write(EW.SECount.ToString & "*")
            ' X12 requires the SE control number to equal the one in the matching ST, so this
            ' object and the Section_ST that opened the set need the same cTransactionSetID.
            EW.Write(cTransactionSetID & "~")
        End Sub

    End Class

    ''' <summary>
    ''' Transaction set header. The set type is always 837, and cTransactionSetID supplies the
    ''' control number, for example 'ST*837*0001~'.
    ''' </summary>
    Public Class Section_ST

        Public MyParent As ElectronicFileData
        Public cTransactionSetID As String
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ST: " & NameObj & " ---")

            EW.Write("ST*")
            EW.Write("837*")
            EW.Write(cTransactionSetID & "~")

        End Sub

    End Class

    Partial Public Class Section_SV1
        Public MyParent As ElectronicFileData
        Public dCharged As Decimal
        Public nValue As Integer
        Public nDiagnosisCodeNumber1 As Integer
        Public nDiagnosisCodeNumber2 As Integer
        Public nDiagnosisCodeNumber3 As Integer
        Public nDiagnosisCodeNumber4 As Integer
        Public nDiagnosisCodeNumber5 As Integer
        Public nDiagnosisCodeNumber6 As Integer

        ' Ambulance fields


        ' NDC fields


    End Class

End Class
