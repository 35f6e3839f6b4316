' These nested classes each build one X12 segment (NM1, N3, N4, LIN, CTP, CR1, CR2, CRC, SVD, NTE,
' OI, PER, PRV, REF) and stream it through an ExportDataWriter. Every section is constructed with
' a parent ElectronicFileData and a label. A Write call that emits a segment first increments the
' parent's shared SectionCount and passes a numbered label to EW.WriteSec. It then writes elements
' separated by "*" and ends the segment with "~". Because the counter is shared, the order in
' which the caller invokes Write sets the numbering. Section_SBR carries subscriber fields set by
' its constructor and callers.
Option Strict Off
Option Explicit On

Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports HL7Lib
Imports LogicNP.CryptoLicensing
Imports System.Security.Permissions
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports System.Web.Services.Description
Imports System.Windows.Forms
Imports Telerik.ReportViewer.WinForms
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Ionic.Zip
Imports ReportsLibrary
Imports MySqlBackup
Imports System.Text.RegularExpressions.Regex
Imports ClosedXML.Excel
Imports System.Web.Services
Imports System.Security.Policy
Imports RalmeVio.Businessclass.BusinessClass
Imports System.Drawing.Design

Partial Public Class EB_Clearinghouse2

    Partial Public Class Section_NM1

        ''' <summary>
        ''' Writes nothing and leaves SectionCount untouched when nType is NoValue. Patient,
        ''' ReferringProvider, SupervisingProvider, Facility and Guarantor each build a complete
        ''' segment and exit. Every other type goes through the shared path from the "NM1*" write
        ''' onward, which adds a type qualifier, the name, an ID qualifier and cID.
        ''' </summary>
        Sub Write(ByRef EW As ExportDataWriter)
            Dim cWr As String

            cWr = ""
            If nType <> EntityIdentifierCode.NoValue Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section NM1:" & Me.NameObj & " ---")

                'for patient
                If nType = EntityIdentifierCode.Patient Then
                    'it can be only one, no information anywhere else
                    cWr = "NM1*QC*1*"
                    ' A first or middle name that is only whitespace becomes an empty element,
                    ' because the Else branch writes just the separator. For example, last "DOE",
                    ' first "JOHN" and a blank middle name give "NM1*QC*1*DOE*JOHN****MI*"
                    ' followed by cID and "~".
                    cWr &= cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then
                        cWr &= cFirstName & "*"
                    Else
                        cWr &= "*"
                    End If
                    If cMiddleName.Trim.Length > 0 Then
                        cWr &= cMiddleName & "*"
                    Else
                        cWr &= "*"
                    End If
                    ' The "*" after the middle name plus "**" leave two empty elements before the
                    ' MI qualifier.
                    cWr &= "**MI*" & cID & "~"
                    EW.Write(cWr)
                    Exit Sub
                End If
                If nType = EntityIdentifierCode.ReferringProvider Then
                    cWr = "NM1*DN*1*"
                    cWr &= cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then
                        cWr &= cFirstName & "*"
                    Else
                        cWr &= "*"
                    End If
                    If cMiddleName.Trim.Length > 0 Then
                        cWr &= cMiddleName & "*"
                    Else
                        cWr &= "*"
                    End If
                    ' The ID qualifier and value depend on nCodeID. An NPI goes in with two extra
                    ' empty elements, and NONE adds nothing. Any other code is reported through
                    ' mse with its value, and the segment is still written.
                    Select Case nCodeID
                        Case CodeID.BillingProviderEIN
                            cWr &= "24*" & cID & "*"
                        Case CodeID.BillingProviderSSN
                            cWr &= "34*" & cID & "*"
                        Case CodeID.IsNPICode
                            cWr &= "**XX*" & Me.NPICode
                        Case CodeID.NONE
                        Case Else
                            mse("Er455:" & Me.nCodeID.ToString)
                    End Select
                    ' Trailing separators are trimmed at most twice. With NONE, first "ANN" and a
                    ' blank middle name, "NM1*DN*1*SMITH*ANN**" becomes "NM1*DN*1*SMITH*ANN~". If
                    ' first and middle are both blank, one "*" survives: "NM1*DN*1*SMITH*~".
                    If Main.Right(cWr, 1) = "*" Then
                        cWr = cWr.Substring(0, cWr.Length - 1)
                    End If
                    If Main.Right(cWr, 1) = "*" Then
                        cWr = cWr.Substring(0, cWr.Length - 1)
                    End If
                    cWr &= "~"
                    EW.Write(cWr)

                    Exit Sub
                End If
                If nType = EntityIdentifierCode.SupervisingProvider Then

                    cWr = "NM1*DQ*1*"
                    cWr &= cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then
                        cWr &= cFirstName & "*"
                    Else
                        cWr &= "*"
                    End If
                    If cMiddleName.Trim.Length > 0 Then
                        cWr &= cMiddleName & "*"
                    Else
                        cWr &= "*"
                    End If
                    ' The XX qualifier is always written. The NPI follows only when it is
                    ' non-blank; otherwise the segment ends on the qualifier.
                    cWr &= "**XX"
                    If Me.NPICode.Trim.Length > 0 Then
                        cWr &= "*" & NPICode & "~"
                    Else
                        cWr &= "~"
                    End If
                    EW.Write(cWr)
                    Exit Sub
                End If
                If nType = EntityIdentifierCode.Facility Then
                    'must 2420A  in HCFA section 17a
                    EW.Write("NM1*")
                    EW.Write("FA*")
                    EW.Write("2*")

                    ' Without an NPI the segment is just "NM1*FA*2*" plus the name and "~". With
                    ' one, "*****" leaves four empty elements between the name and "XX".
                    If NPICode.Trim = "" Then
                        EW.Write(cLastName & "~")

                    Else
                        EW.Write(cLastName & "*****XX*" & NPICode & "~")
                    End If

                    Exit Sub
                End If

                If nType = EntityIdentifierCode.Guarantor Then

                    ' Writes only the last and first name after the QD/1 qualifiers. The first
                    ' name is written as given, without the blank check used above.
                    EW.Write("NM1*")
                    EW.Write("QD*")
                    EW.Write("1*")
                    EW.Write(cLastName & "*")
                    EW.Write(cFirstName & "~")
                    Exit Sub
                End If

                ' Shared path. The entity qualifier and type (1 person, 2 non-person) come first,
                ' then the name, the ID qualifier, cID and "~".
                EW.Write("NM1*")
                Select Case nType
                    Case EntityIdentifierCode.BillingProvider
                        EW.Write("85*")
                        ' The billing provider counts as a person (type 1) only when IdEnity
                        ' equals C_ID_EMPTY or C_ID_PERSON. Any other value writes type 2.
                        If IdEnity = C_ID_EMPTY Or IdEnity = C_ID_PERSON Then

                            EW.Write("1*")
                        Else
                            EW.Write("2*")
                        End If

                    Case EntityIdentifierCode.Custom
                        ' The entity qualifier is taken verbatim from cCustomType, and the type is
                        ' always 2.
                        EW.Write(cCustomType & "*")
                        EW.Write("2*")
                        'this is a clearing house receiver or unknown

                    Case EntityIdentifierCode.Insured
                        EW.Write("IL*")
                        EW.Write("1*")

                    Case EntityIdentifierCode.Payer_PR2
                        'primary payer

                        EW.Write("PR*")
                        EW.Write("2*")


                    Case EntityIdentifierCode.ReferringProvider
                        EW.Write("DN*")
                        EW.Write("1*")


                    Case EntityIdentifierCode.Submitter
                        'it is in ISA and GS
                        EW.Write("41*")
                        EW.Write("2*")
                    ' Types not listed get no qualifier elements, so the name follows "NM1*"
                    ' directly.
                    Case Else

                End Select
                ' Both branches put the ID qualifier at the same position. Last/first/middle plus
                ' "***" fill elements 3–7, and Name33 plus "*****" fills element 3 and leaves
                ' elements 4–7 empty.
                If Name33 = "" Then
                    EW.Write(cLastName & "*" & cFirstName & "*" & cMiddleName & "***")


                Else
                    EW.Write(Name33 & "*****")

                End If
                ' XX codes write the qualifier together with the matching NPI field. PayerID
                ' appends cIdentificationCode when it is non-blank. SubmitterID and ReceiverID
                ' write "46*" only when cID has text; otherwise a lone "*" leaves the qualifier
                ' element empty. Codes not listed write nothing here.
                Select Case Me.nCodeID
                    Case CodeID.BillingProviderEIN
                        EW.Write("24*")
                    Case CodeID.BillingProviderSSN
                        EW.Write("34*")
                    Case CodeID.IsNPICode
                        EW.Write("XX*" & NPICode)
                    Case CodeID.ProvNPIInsur
                        EW.Write("XX*" & Me.ProvNPIInsur)
                    Case CodeID.ProvBillNPIInsur
                        EW.Write("XX*" & Me.ProvBillNPIInsur)
                    Case CodeID.InsuredSSN_MI
                        EW.Write("MI*")
                    Case CodeID.MemberIdentificationNumber
                        EW.Write("MI*")
                    Case CodeID.PayerID
                        EW.Write("PI*")
                        If Me.cIdentificationCode.Trim.Length > 0 Then
                            EW.Write(Me.cIdentificationCode)
                        End If
                    Case CodeID.SubmitterID
                        If cID.Trim.Length = 0 Then
                            EW.Write("*")
                        Else
                            EW.Write("46*")
                        End If
                    Case CodeID.ReceiverID
                        If cID.Trim.Length = 0 Then
                            EW.Write("*")
                        Else
                            EW.Write("46*")
                        End If
                End Select
                ' Under Option Strict Off, the length converts to Boolean (non-zero is True), so
                ' cID is appended whenever it is non-blank, even after an NPI. For example,
                ' Submitter with Name33 "CLINIC", SubmitterID and cID "12345" gives
                ' "NM1*41*2*CLINIC*****46*12345~".
                If Me.cID.Trim.Length Then
                    EW.Write(cID)
                End If
                EW.Write("~")
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Writes the N3 street-address segment with one or two address lines.
    ''' </summary>
    Public Class Section_N3
        Public MyParent As ElectronicFileData
        Public cAddress1, cAddress2 As String
        Public NameObj As String = ""
        Public Id As Integer
        Public nType As EntityIdentifierCode

        ''' <summary>
        ''' The type defaults to Custom, so Write emits the segment unless a caller sets nType to
        ''' NoValue.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
            Me.nType = EntityIdentifierCode.Custom

        End Sub
        Sub Write(ByRef EW As ExportDataWriter)

            If nType <> EntityIdentifierCode.NoValue Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N3: " & Me.NameObj & " ---")
                'double check lenght
                EW.Write("N3*")
                ' cAddress1 and cAddress2 start as Nothing and must be assigned before Write,
                ' since .Trim on Nothing throws. A blank first line is written as two spaces so
                ' the element is not empty.
                If cAddress1.Trim.Length > 0 Then
                    EW.Write(cAddress1.Trim)
                Else
                    EW.Write("  ")
                End If

                ' The second line and its separator appear only when it has text. It is written
                ' untrimmed, unlike the first line.
                If cAddress2.Trim.Length > 0 Then
                    EW.Write("*")
                    EW.Write(cAddress2)
                End If
                EW.Write("~")
            End If

        End Sub
    End Class
    ''' <summary>
    ''' Writes the N4 city/state/postal-code segment.
    ''' </summary>
    Public Class Section_N4
        Public MyParent As ElectronicFileData
        Public cCity As String = ""
        Public cState As String = ""
        Public cZipCode As String = ""
        Public cZipExt As String = ""
        Public NameObj As String = ""

        Public Id As Integer
        Public nType As EntityIdentifierCode

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
            Me.nType = EntityIdentifierCode.Custom
        End Sub
        Sub Write(ByRef EW As ExportDataWriter)

            If nType <> EntityIdentifierCode.NoValue Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N4: " & Me.NameObj & " ---")
                'double check lenght
                EW.Write("N4*")
                ' Blank values are replaced by spaces so every element keeps content: three for
                ' the city, two for the state and four for the postal code. For example,
                ' "SPRINGFIELD", "IL" and "62701" give "N4*SPRINGFIELD*IL*62701~".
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
                Else
                    EW.Write("    ")
                End If
                EW.Write("~")
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Writes the LIN drug-identification segment: "LIN**" + qualifier + "*" + NDCNumber + "~".
    ''' </summary>
    Public Class Section_LIN
        Public MyParent As ElectronicFileData
        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NDCQualifier As String = ""
        Public NameObj As String = ""


        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section LIN: " & Me.NameObj & " ---")
            EW.Write("LIN*")
            EW.Write("*") 'nd code - used in institutional bill/s
            ' An empty qualifier defaults to "N4", and the default is stored back into the field,
            ' so later calls see "N4" as well.
            If NDCQualifier = "" Then
                NDCQualifier = "N4"
            End If
            EW.Write(NDCQualifier) 'NDC/UPC Number

            EW.Write("*")
            EW.Write(NDCNumber)
            EW.Write("~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes the CTP pricing segment. The values are written exactly as stored, so Price "12.50",
    ''' Units "2" and Measurement "UN" give "CTP***12.50*2*UN~".
    ''' </summary>
    Public Class Section_CTP
        Public MyParent As ElectronicFileData
        Public Price As String = ""
        Public Units As String = ""
        Public Measurement As String = ""
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByVal EW As ExportDataWriter)


            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CTP: " & Me.NameObj & " ---")
            EW.Write("CTP")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")

            EW.Write(Price & "*")
            EW.Write(Units & "*")
            EW.Write(Measurement)
            EW.Write("~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes the CR1 segment from weight, transport codes, mileage and two descriptions.
    ''' </summary>
    Public Class Section_CR1
        Public MyParent As ElectronicFileData

        Public NameObj As String = ""
        Public Weight As Decimal = 0
        Public TransportCode As String = ""
        Public TransportCodeReason As String = ""
        Public Miles As Decimal = 0
        Public RoundTripDesc As String = ""
        Public StretcherDesc As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByVal EW As ExportDataWriter)


            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR1: " & Me.NameObj & " ---")
            EW.Write("CR1*")
            ' A positive weight writes the "LB" unit and the rounded weight, and the rounded value
            ' overwrites the Weight field. Otherwise "*" leaves the unit element empty, so both
            ' cases occupy the same two elements. Decimal Math.Round rounds halves to even (180.5
            ' becomes 180), and a weight below 0.5 rounds to 0, which the "#####" format renders
            ' as an empty string.
            If Weight > 0 Then
                EW.Write("LB*")
                Weight = Math.Round(Weight)
                EW.Write(Weight.ToString("#####"))
            Else
                EW.Write("*")
            End If
            EW.Write("*")
            EW.Write(TransportCode)
            EW.Write("*")
            EW.Write(TransportCodeReason)
            EW.Write("*")
            ' "DH" is a fixed unit written before the mileage.
            EW.Write("DH")
            EW.Write("*")
            ' Mileage is rounded the same way and stored back into Miles. A zero or negative value
            ' leaves the element empty. For example, Weight 180.6, codes "A"/"B", Miles 12.4 and
            ' descriptions "x"/"y" give "CR1*LB*181*A*B*DH*12***x*y~".
            If Miles > 0 Then
                Miles = Math.Round(Miles)
                EW.Write(Miles.ToString("#########"))
            End If
            ' The three separators leave two empty elements between the mileage and RoundTripDesc.
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write(RoundTripDesc)
            EW.Write("*")
            EW.Write(StretcherDesc)
            EW.Write("~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes the CR2 segment with the two condition fields and a Y/N X-ray flag.
    ''' </summary>
    Public Class Section_CR2
        Public MyParent As ElectronicFileData

        Public NameObj As String = ""
        Public NatureOfCondition As String = ""
        Public PatientCondition As String = ""
        Public IsXRay As Boolean = False

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByVal EW As ExportDataWriter)

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR2: " & Me.NameObj & " ---")
            ' These eight separators leave elements 1–7 empty, so NatureOfCondition lands in
            ' element 8. The double separators that follow put PatientCondition in element 10 and
            ' the Y/N flag in element 12.
            EW.Write("CR2")
            EW.Write("*******")
            EW.Write("*")
            EW.Write(NatureOfCondition)
            EW.Write("*")
            EW.Write("*")
            EW.Write(PatientCondition)
            EW.Write("*")
            EW.Write("*")
            If IsXRay = True Then
                EW.Write("Y")
            Else
                EW.Write("N")
            End If
            EW.Write("~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes the CRC segment: a fixed "07" category, a Y/N certification flag, then up to five
    ''' condition codes.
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

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByVal EW As ExportDataWriter)

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CRC: " & Me.NameObj & " ---")
            EW.Write("CRC")
            EW.Write("*")
            EW.Write("07")
            EW.Write("*")
            If IsCertification = True Then
                EW.Write("Y")
            Else
                EW.Write("N")
            End If

            ' Separators are always written, so blank or whitespace-only codes leave empty
            ' elements; for example, one code gives "CRC*07*Y*AB****~".
            EW.Write("*")
            If Cond1Code.Trim <> "" Then EW.Write(Cond1Code)
            EW.Write("*")
            If Cond2Code.Trim <> "" Then EW.Write(Cond2Code)
            EW.Write("*")
            If Cond3Code.Trim <> "" Then EW.Write(Cond3Code)
            EW.Write("*")
            If Cond4Code.Trim <> "" Then EW.Write(Cond4Code)
            EW.Write("*")
            If Cond5Code.Trim <> "" Then EW.Write(Cond5Code)

            EW.Write("~")

        End Sub
    End Class
    ''' <summary>
    ''' Writes the SVD line-adjudication segment. The constructor comment shows the expected layout.
    ''' </summary>
    Public Class Section_SVD
        Public MyParent As ElectronicFileData

        Public NameObj As String = ""
        Public sCode As String
        Public nAmount As Decimal
        Public PayorId As String
        Public nUnits As Decimal
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
            'SVD * 67104 * 103.0 * HC:A0428 * * 1~

        End Sub
        Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SVD : " & Me.NameObj & " ---")
            EW.Write("SVD")
            EW.Write("*")
            EW.Write(PayorId)
            EW.Write("*")
            ' CStr formats the Decimal amount using the current culture.
            EW.Write(CStr(nAmount) & "*")
            EW.Write("HC:" & sCode & "*")
            EW.Write("*")
            ' The units text comes from GetMoneyString2 with the IsNoZeros setting, after an empty
            ' element.
            Dim s As String = GetMoneyString2(nUnits, IsNoZeros)
            EW.Write(s)

            EW.Write("~")

        End Sub
    End Class

    ''' <summary>
    ''' Writes an NTE note with the start and end times, the total minutes and the billed minutes.
    ''' </summary>
    Public Class Section_NTE
        Public MyParent As ElectronicFileData

        Public cStartTime, cEndTime As String
        Public nTotalMin, nBilledMin As Integer

        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByRef EW As ExportDataWriter)


            '        NTE*ADD*TIME 09 05-09 24=19 MIN-
            'BILLED TIME=19 MIN~
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section NTE: " & Me.NameObj & " ---")
            EW.Write("NTE*")
            EW.Write("ADD*")
            EW.Write("TIME ")
            ' Each time string must be at least five characters long, or Substring throws. The two
            ' characters at index 0 and the two at index 3 are taken and the character between
            ' them is dropped. For example, "09:05" to "09:24" with 19 and 19 minutes gives
            ' "NTE*ADD*TIME 09 05-09 24=19 MIN-BILLED TIME=19 MIN~".
            EW.Write(cStartTime.Substring(0, 2) & " " & cStartTime.Substring(3, 2))
            EW.Write("-")
            EW.Write(cEndTime.Substring(0, 2) & " " & cEndTime.Substring(3, 2))
            EW.Write("=")
            ' The minute counts are written as stored and are not computed from the times.
            EW.Write(nTotalMin.ToString)
            EW.Write(" MIN-")
            EW.Write("BILLED TIME=")
            EW.Write(nBilledMin.ToString)
            EW.Write(" MIN~")
        End Sub
    End Class 'NTE

    ''' <summary>
    ''' Writes a constant segment that reads no instance data: "OI***Y*S**Y~".
    ''' </summary>
    Public Class Section_OI
        Public MyParent As ElectronicFileData


        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByRef EW As ExportDataWriter)


            'OI*************Y*S*
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section OI: " & Me.NameObj & " ---")
            EW.Write("OI*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("Y*")
            EW.Write("S*")
            EW.Write("*")
            EW.Write("Y~")
        End Sub
    End Class 'OI
    ''' <summary>
    ''' Writes the PER contact segment: "IC" with the contact name, then "TE" with the phone digits,
    ''' then "ED" with a vendor code.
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
        Public IsLoop1000B As Boolean
        Public Loop1000BCode As String


        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Sub Write(ByRef EW As ExportDataWriter)

            ''2010G  Submitter EDI contact information
            'PER - Element 1 = "IC" (Administrative Contact)
            'Element 3 = "TE" (Telephone)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PER: " & Me.NameObj & " ---")
            EW.Write("PER*")
            EW.Write("IC*")
            EW.Write(cContactName & "*")
            EW.Write("TE*")
            Dim cc As String = ""
            ' Only digits are kept, so "(555) 123-4567" becomes "5551234567". cContactPhone must
            ' not be Nothing.
            For ii As Integer = 0 To cContactPhone.Length - 1
                If Char.IsDigit(cContactPhone.Chars(ii)) = True Then
                    cc &= cContactPhone.Chars(ii)
                End If
            Next
            ' VB's And evaluates both sides, so VendCode must not be Nothing even when IsVendCode
            ' is False. VendCode2 is used whenever IsVendCode is False or VendCode is blank.
            If Me.IsVendCode = True And VendCode.Trim <> "" Then
                EW.Write(cc & "*" & "ED*" & VendCode & "~")
            Else
                EW.Write(cc & "*" & "ED*" & VendCode2 & "~")
            End If

        End Sub
    End Class

    ''' <summary>
    ''' Writes a PRV provider-taxonomy segment whose qualifier depends on sectionLocation.
    ''' </summary>
    Public Class Section_PRV
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public nType As EntityIdentifierCode
        Public Taxonomy As String = ""
        Public sectionLocation As TaxonomyLocation
        ''' <summary>
        ''' nType is fixed to Taxonomy here, so Write emits unless a caller changes it.
        ''' </summary>
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String, ByVal sTaxonomy As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Taxonomy
            Taxonomy = sTaxonomy
        End Sub
        Sub Write(ByRef EW As ExportDataWriter)

            'Prv loop
            '2000A PRV Billing Provider Specialty Information
            'PRV*BI*ZZ*mode1244 Z2~ 'Podiatrist)
            Dim cWr As String = ""

            If nType <> EntityIdentifierCode.NoValue Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PRV:" & Me.NameObj & " ---")
                If nType = EntityIdentifierCode.Taxonomy Then

                    ' The billing location writes "PRV*BI*ZZ*" and the rendering location writes
                    ' "PRV*PE*ZZ*", each followed by the taxonomy. Any other location still
                    ' increments SectionCount and writes the label, but emits no segment.
                    Select Case Me.sectionLocation
                        Case TaxonomyLocation.BillingProviderSection
                            cWr = "PRV*BI*ZZ*" & Taxonomy & "~"
                            EW.Write(cWr)
                        Case TaxonomyLocation.RenderingProviderSection
                            cWr = "PRV*PE*ZZ*" & Taxonomy & "~"
                            EW.Write(cWr)


                    End Select
                End If
            End If


        End Sub
    End Class
    ''' <summary>
    ''' Writes a REF segment whose qualifier and layout depend on nType.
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
        Public rwInsur As DataRow
        Public MedicalRecord As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        '    REF*G1*586348934534~ HCFA  - 2010C  REF*G1 information usually is found in the LX element of the CLM segment.
        Sub Write(ByRef EW As ExportDataWriter)

            If nType <> EntityIdentifierCode.NoValue Then
                ' A 6R claim-ID section is dropped entirely, without counting or a label, unless
                ' IsUseIdStartLetter is True and ProvCodeId is non-blank.
                If nType = REF_Type.ClaimId_6R AndAlso Not (IsUseIdStartLetter = True And Me.ProvCodeId.Trim <> "") Then
                    Exit Sub
                End If
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section REF: " & Me.NameObj & " ---")
                'REF* for everything else
                EW.Write("REF*")
                ' Some cases write a whole segment and exit. The rest write only a qualifier and
                ' fall through to the shared tail, which adds cPreCode (if any) and cCode.
                Select Case nType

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

                    Case REF_Type.BillingProvider_1C
                        ' An XXCode with any length replaces the default "1C" qualifier. The same
                        ' rule applies to the other provider-ID cases below.
                        If Me.XXCode.Length = 0 Then
                            EW.Write("1C*")
                        Else
                            EW.Write(XXCode & "*")
                        End If
                    Case REF_Type.ProvidersSecondaryInsuranceID_XX
                        If Me.XXCode.Length = 0 Then
                            EW.Write("1C*")
                        Else
                            EW.Write(XXCode & "*")
                        End If
                    Case REF_Type.RenderingIdentification_XX
                        If Me.XXCode.Length = 0 Then
                            EW.Write("1C*")
                        Else
                            EW.Write(XXCode & "*")
                        End If
                    Case REF_Type.ReferringProvider_1G 'Commercial, //'2010A 
                        EW.Write("1G*")
                    Case REF_Type.TransmissionType_87
                        EW.Write("87*")
                    Case REF_Type.BlueCross_1A
                        EW.Write("1A*")
                    Case REF_Type.BlueShield_1B
                        EW.Write("1B*")
                    Case REF_Type.Medicare_1C

                        If Me.XXCode.Length = 0 Then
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
                    ' The serial number is zero-padded to five digits (42 becomes "00042"). The
                    ' shared tail then appends cCode directly after it, with no separator.
                    Case REF_Type.ClaimId_6R
                        If IsUseIdStartLetter = True And Me.ProvCodeId.Trim <> "" Then

                            EW.Write("6R*" & Me.ClaimSerialNumber.ToString("00000"))
                        Else
                            Exit Sub
                        End If
                    ' The trimmed medical record is written after "EA*", and the shared tail still
                    ' appends cCode after it.
                    Case REF_Type.MedicalRecord_EA
                        EW.Write("EA*")
                        EW.Write(Me.MedicalRecord.Trim)
                    Case Else
                        ' Unhandled types are reported through mse, and the tail still writes
                        ' cCode.
                        mse("Er210")
                End Select
                ' A non-empty cPreCode becomes its own element. For example, Medicaid_1D with
                ' cCode "ABC123" gives "REF*1D*ABC123~", or "REF*1D*P*ABC123~" with cPreCode "P".
                If cPreCode.Length > 0 Then
                    EW.Write(cPreCode & "*")
                    EW.Write(cCode & "~")
                Else
                    EW.Write(cCode & "~")
                End If
            End If

        End Sub
    End Class
    ''' <summary>
    ''' Writes a two-element REF segment: IdCode, then Group.
    ''' </summary>
    Public Class Section_REFNPI
        Public MyParent As ElectronicFileData
        Public nType As REF_Type
        Public IdCode As String = ""
        Public Group As String = ""
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Sub Write(ByRef EW As ExportDataWriter)


            If nType <> EntityIdentifierCode.NoValue Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section REFNPI: " & Me.NameObj & " ---")
                EW.Write("REF*")
                EW.Write(IdCode & "*")
                EW.Write(Group & "~")
            End If

        End Sub
    End Class
    Partial Public Class Section_SBR
        ''' <summary>
        ''' Parent whose data this subscriber section belongs to.
        ''' </summary>
        Public MyParent As ElectronicFileData

        Public nRelationship As RelationshipType
        Public nPayerResponsibility As PayerResponsibility
        Public InsurGroup As String = ""
        Public sName As String = ""
        Public nInsuranceTypeCode As InsuranceTypeCode
        Public nClaimFilingIndicator As ClaimFilingIndicator
        Public IsSelf As Boolean
        Public IsPrimaryMedicare As Boolean = False

        ''' <summary>
        ''' IsNotSameAsPatient starts True, while IsPrimaryMedicare and IsIncludeSBR start False
        ''' until a caller sets them.
        ''' </summary>
        Public IsNotSameAsPatient As Boolean = True

        Public ClaimFilingIndicatorCustom As String = ""
        Public IsIncludeSBR As Boolean = False
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            NameObj = sNameObj

        End Sub

    End Class

End Class
