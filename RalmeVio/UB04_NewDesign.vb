' Turns claim data into the delimited text of an 837 claim file, one segment type per nested
' class. Each class holds the values for one segment (CR1, CR2, CRC, SVD, NTE, OI, PER, PRV, REF,
' SBR, SE, ST, SV2, SV1) and has a Write method that puts that segment on the shared
' ExportDataWriter. Writing a segment follows one pattern: raise the parent ElectronicFileData's
' SectionCount, call WriteSec with a numbered label, then call EW.Write for the segment text, with
' "*" between elements, ":" between components and "~" at the end. Because SectionCount lives on
' the parent, every section object built with the same parent numbers its labels in the order
' Write is called. The caller sets the segment order, starting a transaction with Section_ST and
' closing it with Section_SE, whose SE01 is read from EW.SECount.
Imports System.IO

Partial Public Class UB04

#Region "1. Max length <= 80 characters Sections"

    Partial Class Section_CR1

        ''' <summary>
        ''' Writes the CR1 segment from Weight, TransportCodeReason, Miles, RoundTripDesc and
        ''' StretcherDesc, which are fields of the partial class.
        ''' </summary>
        Public Sub Write(ByVal EW As UB04.ExportDataWriter)
            ' SectionCount belongs to the shared parent, so each section written for that parent
            ' adds one and the labels read 1, 2, 3 in call order; the other Write methods repeat
            ' this step.
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR1: " & NameObj & " ---")

            EW.Write("CR1*")                      '=========== {}CR1* =============
            ' A weight of zero or less leaves out the unit qualifier and the weight and writes
            ' only a separator.
            If (Weight > 0) Then                  '----------- {2}Weight, max n10, min 1 as LBS is -----------
                EW.Write("LB*")                       'Units, Qualifier of Unit; code to indicate unit(s) of measurement
                ' Math.Round rounds halves to the even neighbour, so 150.5 becomes 150 and 151.5
                ' becomes 152; the rounded value is stored back into Weight, so a later read of
                ' the field sees it too.
                Weight = Math.Round(Weight)
                EW.Write(Weight.ToString("#####"))    'Weight; numeric value of weight in pounds. If decimal, round and no decimals.
            Else                                  '----------- nothing -----------
                EW.Write("*")
            End If
            EW.Write("*")                         'Patient Location; Identifies the location of the patient at pick-up
            EW.Write("*")                         'Action Code; Code that indicates the action to take with the request. Ex: "Not Used"
            EW.Write(TransportCodeReason)         'Transportation Reason Code; Code identifying the reason the patient is being transported
            EW.Write("*")
            EW.Write("DH")                        'Transportation Distance Units; Code identifying units in which the distance is expressed
            EW.Write("*")
            ' When Miles is zero or less the distance element stays empty, but its separators are
            ' still written so the later elements keep their positions.
            If (Miles > 0) Then
                EW.Write(Miles.ToString("#########"))  'Transportation Distance; Distance the patient is transported.
            End If
            EW.Write("*")
            EW.Write("*")                         'Quantity, not used
            EW.Write("*")                         'Quantity, not used
            EW.Write(RoundTripDesc)               'Roundtrip Purpose Description; Indicates whether it’s a one way transport or roundtrip.
            ' The stretcher element is added only when StretcherDesc has non-blank text; when it
            ' is blank the segment ends after the round-trip text with no trailing empty element.
            If (StretcherDesc.Trim.Length() > 0) Then
                EW.Write("*")
                EW.Write(StretcherDesc)              'Stretcher Purpose Description; Identifies the reason the patient was transported on a stretcher.
            End If
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds the values for one CR2 segment; the parent and label are set in the constructor and
    ''' the other fields are filled by the caller before Write.
    ''' </summary>
    Class Section_CR2
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""
        Public NatureOfCondition As String = ""
        Public PatientCondition As String = ""
        Public IsXRay As Boolean = False

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Writes CR2 with only NatureOfCondition filled in and every earlier element left empty.
        ''' </summary>
        Public Sub Write(ByVal EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR2: " & NameObj & " ---")

            EW.Write("CR2")                       '=========== {}CR2 =============
            ' These seven separators plus the next one make eight in all, so NatureOfCondition
            ' lands in the eighth element of CR2.
            EW.Write("*******")
            EW.Write("*")
            EW.Write(NatureOfCondition)
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds one CRC segment: a yes/no certification flag and up to five condition codes, plus a
    ''' flag that picks how those codes are laid out.
    ''' </summary>
    Class Section_CRC
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""

        Public IsCertification As Boolean = False
        Public Cond1Code As String = ""
        Public Cond2Code As String = ""
        Public Cond3Code As String = ""
        Public Cond4Code As String = ""
        Public Cond5Code As String = ""
        Public IsCompany As Boolean = False

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByVal EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CRC: " & NameObj & " ---")

            EW.Write("CRC")                       '=========== {}CRC =============
            EW.Write("*")
            ' The first element is always the fixed category 07; no field changes it.
            EW.Write("07")
            EW.Write("*")
            ' The second element is Y when IsCertification is set and N otherwise, so it is never
            ' empty.
            If (IsCertification) Then
                EW.Write("Y")
            Else
                EW.Write("N")
            End If
            ' With IsCompany set, only non-blank codes are written, each with its own leading
            ' separator, so gaps close up: codes "01", blank, "04" give "CRC*07*Y*01*04~".
            If (IsCompany) Then
                If (Cond1Code.Trim <> "") Then
                    EW.Write("*")
                    EW.Write(Cond1Code)
                End If
                If (Cond2Code.Trim <> "") Then
                    EW.Write("*")
                    EW.Write(Cond2Code)
                End If
                If (Cond3Code.Trim <> "") Then
                    EW.Write("*")
                    EW.Write(Cond3Code)
                End If
                If (Cond4Code.Trim <> "") Then
                    EW.Write("*")
                    EW.Write(Cond4Code)
                End If
                If (Cond5Code.Trim <> "") Then
                    EW.Write("*")
                    EW.Write(Cond5Code)
                End If
            Else
                ' Without IsCompany, all five positions keep a separator whether their code is
                ' blank or not, so the same codes give "CRC*07*Y*01**04**~" and each code stays in
                ' its own element.
                EW.Write("*")
                If (Cond1Code.Trim <> "") Then
                    EW.Write(Cond1Code)
                End If
                EW.Write("*")
                If (Cond2Code.Trim <> "") Then
                    EW.Write(Cond2Code)
                End If
                EW.Write("*")
                If (Cond3Code.Trim <> "") Then
                    EW.Write(Cond3Code)
                End If
                EW.Write("*")
                If (Cond4Code.Trim <> "") Then
                    EW.Write(Cond4Code)
                End If
                EW.Write("*")
                If (Cond5Code.Trim <> "") Then
                    EW.Write(Cond5Code)
                End If
            End If
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds one SVD service-line segment: payer id, amount, procedure code and unit count.
    ''' </summary>
    Class Section_SVD
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""
        Public sCode As String
        Public nAmount As Decimal
        Public PayorId As String
        Public nUnits As Decimal

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Writes payer id, amount and the HC procedure composite in order, then the units.
        ''' </summary>
        Public Sub Write(ByVal EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SVD : " & NameObj & " ---")

            EW.Write("SVD")                       '=========== {}SVD* =============
            EW.Write("*")
            EW.Write(PayorId)                     'Assigned Code, payer profile/service line
            EW.Write("*")
            ' GetMoneyString2 formats the amount, and IsShowZeroOnServiceLineLevel is passed to it
            ' alongside the value.
            EW.Write(GetMoneyString2(nAmount, IsShowZeroOnServiceLineLevel))  'Money, payer charge
            EW.Write("*")
            EW.Write("HC:" & sCode & "*")         'Qualifier & P_code
            EW.Write("*")
            ' Decimal.ToString with no format uses the current culture, so the decimal separator
            ' in the units follows the machine's settings.
            EW.Write(nUnits.ToString())           'Units
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds one NTE note: either a time window with total and billed minutes, or free text, chosen
    ''' in Write.
    ''' </summary>
    Class Section_NTE
        Public MyParent As UB04.ElectronicFileData
        Public cStartTime As String = "", cEndTime As String = ""
        Public nTotalMin As Integer = 0
        Public nBilledMin As Integer = 0
        Public Note As String = ""
        Public IsProcedureDesc As Boolean = False
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Picks one of three layouts, and each one starts with NTE*ADD* and ends with "~".
        ''' </summary>
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section NTE: " & NameObj & " ---")

            ' The time layout is used only when Note is blank and IsProcedureDesc is off; start
            ' 0900, end 0945, total 45, billed 30 gives "NTE*ADD*TIME 0900-0945=45 MIN-BILLED
            ' TIME=30 MIN~".
            If (Note.Trim = "" And IsProcedureDesc = False) Then
                EW.Write("NTE*")                        '=========== {}NTE* =============
                EW.Write("ADD*")                        'Defined Codes/Free-form
                EW.Write("TIME ")                       'Description; "TIME 1200-1250=50 MIN- BILLED TIME=10 MIN"
                EW.Write(cStartTime.Trim())
                EW.Write("-")
                EW.Write(cEndTime.Trim())
                EW.Write("=")
                EW.Write(nTotalMin.ToString())          'Text; Total time
                EW.Write(" MIN-")
                EW.Write("BILLED TIME=")
                EW.Write(nBilledMin.ToString())         'Text; Billed time
                EW.Write(" MIN~")
            ElseIf (IsProcedureDesc = True) Then        'If there is line description then show it
                EW.Write("NTE*")                        '=========== {}NTE* =============
                EW.Write("ADD*")                        'Defined Codes/Free-form
                EW.Write("DESC=")                       'Description
                EW.Write(Note.Trim)
                EW.Write("~")
            Else
                EW.Write("NTE*")                        '=========== {}NTE* =============
                EW.Write("ADD*")                        'Defined Codes/Free-form
                EW.Write(Note)                          'Description
                EW.Write("~")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' OI segment with fixed content; no field changes what Write puts out.
    ''' </summary>
    Class Section_OI
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section OI: " & NameObj & " ---")

            ' Only the third and sixth elements hold a value, both Y; the others stay empty.
            EW.Write("OI*")                 '=========== {}OI* =============
            EW.Write("*")                   'Benefits Assignment Certification Indicator 
            EW.Write("*")                   'Patient Signature Source Code
            EW.Write("Y*")                  'Yes/No Condition or Response Code
            EW.Write("*")                   'Plan Participation Code
            EW.Write("*")                   'Reporting Transmission Code
            EW.Write("Y~")                  'Yes/No Condition or Response Code
        End Sub
    End Class

    ''' <summary>
    ''' Holds one PER contact segment with the contact name and phone number.
    ''' </summary>
    Class Section_PER
        Public MyParent As UB04.ElectronicFileData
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

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Writes a PER with function code IC, the contact name and a TE phone number.
        ''' </summary>
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PER: " & NameObj & " ---")
            EW.Write("PER*")                    '=========== {}PER* =============
            EW.Write("IC*")                     'Contact Function Code, Ins Company
            EW.Write(cContactName & "*")        'Name
            EW.Write("TE*")                     'Communication Number Qualifier
            ' The phone number is reduced to its digits, so "(555) 123-4567" is written as
            ' 5551234567; cContactPhone has no default value, so it must be set before Write,
            ' because its Length is read here.
            Dim sNumber As String = ""
            Dim n As Integer
            For n = 0 To cContactPhone.Length - 1
                If (Char.IsDigit(cContactPhone.Chars(n))) Then
                    sNumber = sNumber & cContactPhone.Chars(n)
                End If
            Next
            EW.Write(sNumber)                   'Communication Number
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds one PRV taxonomy segment; sectionLocation decides which provider code goes in front of
    ''' the taxonomy code.
    ''' </summary>
    Class Section_PRV
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""
        Public nType As UB04.EntityIdentifierCode
        Public Taxonomy As String = ""
        Public sectionLocation As UB04.TaxonomyLocation

        ''' <summary>
        ''' The constructor sets nType to Taxonomy, so Write produces output unless the caller
        ''' changes nType afterwards.
        ''' </summary>
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String, sTaxonomy As String)
            MyParent = lMyParent : NameObj = sNameObj
            nType = UB04.EntityIdentifierCode.Taxonomy : Taxonomy = sTaxonomy
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            Dim sTempSection As String = ""
            ' A zero nType writes nothing and leaves SectionCount unchanged.
            If (nType <> 0) Then
                MyParent.SectionCount = MyParent.SectionCount + 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PRV:" & NameObj & " ---")

                Select Case nType
                    Case UB04.EntityIdentifierCode.Taxonomy 'Qualifier identifying the provider type/specialty code
                        ' BillingProviderSection gives BI, RenderingProviderSection gives PE and
                        ' AttendingProviderSection gives AT, each followed by PXC and the
                        ' taxonomy; any other location still raises the count and writes the
                        ' label, but writes no segment text.
                        Select Case sectionLocation
                            Case UB04.TaxonomyLocation.BillingProviderSection
                                sTempSection = "PRV*BI*PXC*" & Taxonomy & "~"
                                EW.Write(sTempSection)
                            Case UB04.TaxonomyLocation.RenderingProviderSection
                                sTempSection = "PRV*PE*PXC*" & Taxonomy & "~"
                                EW.Write(sTempSection)
                            Case UB04.TaxonomyLocation.AttendingProviderSection
                                sTempSection = "PRV*AT*PXC*" & Taxonomy & "~"
                                EW.Write(sTempSection)
                        End Select
                End Select
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Holds one REF segment; nType picks the qualifier, and for most types cPreCode and cCode fill
    ''' the elements after it.
    ''' </summary>
    Class Section_REF
        Public MyParent As UB04.ElectronicFileData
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
        Public rwBilledInsur As DataRow
        Public MedicalRecord As String = ""
        Public PAN As String = ""

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            ' A zero nType writes nothing; a ClaimId_6R type is also dropped here, before the
            ' count and label, unless IsUseIdStartLetter is set and ProvCodeId has non-blank text.
            If (nType <> 0) Then
                If nType = REF_Type.ClaimId_6R AndAlso Not (IsUseIdStartLetter = True And ProvCodeId.Trim() <> "") Then Exit Sub
                MyParent.SectionCount = MyParent.SectionCount + 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section REF: " & NameObj & " ---")
                EW.Write("REF*")                                    '=========== {}REF* =============

                ' Each Case that ends in Exit Sub writes a complete segment on its own; the others
                ' write only the qualifier and then fall through to the common cPreCode/cCode part
                ' after the Select.
                Select Case nType
                    'Qualifier identifying the provider type/specialty code
                    ' Len: 2 - 2 
                    ' Data 1A=BlueCross, 2U=Medicare, EI=Federal Employer Identification Number 
                    Case REF_Type.XX
                        ' Here cCode itself takes the qualifier position and Group follows as the
                        ' value, with no fixed qualifier written.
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
                    ' These 1C cases use XXCode as the qualifier when it has any characters and
                    ' fall back to 1C when it is empty; a value of only spaces still counts as
                    ' present, because the length is checked without trimming.
                    Case REF_Type.BillingProvider_1C
                        If (XXCode.Length = 0) Then
                            EW.Write("1C*")
                        Else
                            EW.Write(XXCode & "*")
                        End If
                    Case REF_Type.ProvidersSecondaryInsuranceID_XX
                        If (XXCode.Length = 0) Then
                            EW.Write("1C*")
                        Else
                            EW.Write(XXCode & "*")
                        End If
                    Case REF_Type.RenderingIdentification_XX
                        If (XXCode.Length = 0) Then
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
                        If (XXCode.Length = 0) Then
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
                        ' The claim serial number is padded to five digits, so 42 is written as
                        ' 00042; the common part then adds cPreCode and cCode after it.
                        If (IsUseIdStartLetter = True And ProvCodeId.Trim() <> "") Then
                            EW.Write("6R*" & ClaimSerialNumber.ToString("00000"))
                        Else
                            Exit Sub
                        End If
                    ' The medical record number is written when it has non-blank text; otherwise
                    ' the trimmed PAN takes its place.
                    Case REF_Type.MedicalRecord_EA
                        EW.Write("EA*")
                        If (MedicalRecord.Trim.Length > 0) Then
                            EW.Write(MedicalRecord.Trim())
                        Else
                            EW.Write(PAN.Trim())
                        End If
                        EW.Write("~")
                        Exit Sub
                    Case REF_Type.Replacement_F8
                        EW.Write("F8*")
                        EW.Write(cCode & "~")
                        Exit Sub
                    Case REF_Type.RXNo
                        EW.Write("XZ*")
                        EW.Write(cCode)
                        EW.Write("~")
                        Exit Sub
                    Case Else
                        ' After this call, Write goes on to the common part, so a REF segment is
                        ' still completed with cPreCode and cCode.
                        Main.mse("Er210")    'message: Wrong REF Type
                End Select

                ' With a pre-code, the output is cPreCode*cCode~; without one, only cCode~ follows
                ' the qualifier.
                If (cPreCode.Length > 0) Then
                    EW.Write(cPreCode & "*")
                    EW.Write(cCode & "~")
                Else
                    EW.Write(cCode & "~")
                End If
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Holds a REF segment where IdCode takes the qualifier position and Group the value; a zero
    ''' nType writes nothing and leaves the count unchanged.
    ''' </summary>
    Class Section_REFNPI
        Public MyParent As UB04.ElectronicFileData
        Public nType As REF_Type
        Public IdCode As String = ""
        Public Group As String = ""
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            If (nType <> 0) Then
                MyParent.SectionCount = MyParent.SectionCount + 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section REFNPI: " & NameObj & " ---")
                EW.Write("REF*")                  '=========== {}REF* =============
                EW.Write(IdCode & "*")            'NPI
                EW.Write(Group & "~")            'Supervising Provider Group
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Holds one SBR subscriber segment: payer responsibility, relationship, group, name, reason
    ''' code and claim filing indicator.
    ''' </summary>
    Class Section_SBR
        Public MyParent As UB04.ElectronicFileData
        Public nRelationship As RelationshipType
        Public nPayerResponsibility As PayerResponsibility
        Public InsurGroup As String = ""
        Public sName As String = ""
        Public nInsuranceReasonCode As Integer = 0
        Public nClaimFilingIndicator As ClaimFilingIndicator
        Public IsSelf As Boolean
        Public IsPrimaryMedicare As Boolean = False
        Public ClaimFilingIndicatorCustom As String = ""
        Public IsIncludeSBR02 As Boolean = True
        Public IsPatientIsTheSubScriber As Boolean = True
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SBR: " & NameObj & " ---")

            EW.Write("SBR*")                                'SubScriber name data
            'payer responsibility sequence
            Select Case nPayerResponsibility
                ' Only Primary and Secondary write a code; any other responsibility value writes
                ' nothing here.
                Case PayerResponsibility.Primary_SBR_P      'primary
                    EW.Write("P*")
                Case PayerResponsibility.Secondary_SBR_S    'secondary
                    EW.Write("S*")
            End Select

            'individual relationship code
            If IsIncludeSBR02 Then
                ' Relationship codes are Self 18, Child 19, Spouse 01 and Other G8; any other
                ' value also gives 18.
                Select Case nRelationship
                    Case RelationshipType.Self
                        EW.Write("18*")                         'SBR02 - Individual Relationship Code; value:18
                    Case RelationshipType.Child
                        EW.Write("19*")                         'SBR02 - Individual Relationship Code; value:19
                    Case RelationshipType.Spouse
                        EW.Write("01*")                         'SBR02 - Individual Relationship Code; value:01
                    Case RelationshipType.Other
                        EW.Write("G8*")                         'SBR02 - Individual Relationship Code; value:G8
                    Case Else
                        EW.Write("18*")                         'SBR02 - Individual Relationship Code; value:18
                End Select
            Else
                ' When SBR02 is switched off, the element still holds 18 if the patient is the
                ' subscriber, and is left empty otherwise.
                If IsPatientIsTheSubScriber Then
                    EW.Write("18*")
                Else
                    EW.Write("*")
                End If
            End If

            ' The group number and name follow in elements three and four; Primary, Self, group
            ' "G1" and Commercial_CI give "SBR*P*18*G1*<name>*<reason>****CI~".
            EW.Write(InsurGroup)                            'Insur code number
            EW.Write("*")
            EW.Write(sName & "*")                           'Insur comp short name
            ' Each listed reason constant writes its own two-digit code; any value not listed
            ' leaves the fifth element empty.
            Select Case nInsuranceReasonCode
                Case C_ID_MEDICARE_REASON_CODE_12
                    EW.Write("12")
                Case C_ID_MEDICARE_REASON_CODE_13
                    EW.Write("13")
                Case C_ID_MEDICARE_REASON_CODE_14
                    EW.Write("14")
                Case C_ID_MEDICARE_REASON_CODE_15
                    EW.Write("15")
                Case C_ID_MEDICARE_REASON_CODE_16
                    EW.Write("16")
                Case C_ID_MEDICARE_REASON_CODE_41
                    EW.Write("41")
                Case C_ID_MEDICARE_REASON_CODE_42
                    EW.Write("42")
                Case C_ID_MEDICARE_REASON_CODE_43
                    EW.Write("43")
                Case C_ID_MEDICARE_REASON_CODE_47
                    EW.Write("47")
            End Select
            ' Four separators leave elements six to eight empty and move to the claim filing
            ' indicator in element nine.
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            Select Case nClaimFilingIndicator
                ' NONE ends the segment with element nine empty; MB and Medicare_MB both write MB.
                Case ClaimFilingIndicator.NONE
                    EW.Write("~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.MB
                    EW.Write("MB~")
                Case ClaimFilingIndicator.Medicare_MB
                    EW.Write("MB~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.Commercial_CI
                    EW.Write("CI~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.BlueCrossShield_BL
                    EW.Write("BL~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.CHAMPUS_CH
                    EW.Write("CH~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.Medicaid_MC
                    EW.Write("MC~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.WorkersComp_WC
                    EW.Write("WC~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.BCBSFEP_OF
                    EW.Write("OF~")                               'SBR09 - Claim Filing Indicator Code
                Case ClaimFilingIndicator.Other_ZZ
                    EW.Write("ZZ~")                               'SBR09 - Claim Filing Indicator Code
                Case Else
                    ' Any indicator not listed writes ClaimFilingIndicatorCustom as it is, so an
                    ' empty custom value gives the same empty element as NONE.
                    EW.Write(ClaimFilingIndicatorCustom & "~")
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' Holds the SE trailer that closes a transaction set.
    ''' </summary>
    Class Section_SE
        Public MyParent As UB04.ElectronicFileData
        Public cTransactionSetID As String
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            ' SE01 counts with EW.SECount, not the parent's SectionCount. It decrements before SE01,
            ' and each call decrements again, so Write must run once per transaction.
            EW.SECount = EW.SECount - 1 'Reset to the first header
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SE: " & NameObj & " ---")
            EW.Write("SE*")                             '=========== {}SE* =============
            EW.Write(EW.SECount.ToString() & "*")       'SE01 - Counting all segments
            ' SE02 must equal ST02 of the same transaction, so both section objects need the same
            ' cTransactionSetID.
            EW.Write(cTransactionSetID & "~")           'SE02 - Control Transaction ID
        End Sub
    End Class

    ''' <summary>
    ''' Holds the ST header that opens a transaction set; its cTransactionSetID is what SE02 has to
    ''' match.
    ''' </summary>
    Class Section_ST
        Public MyParent As UB04.ElectronicFileData
        Public cTransactionSetID As String
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ST: " & NameObj & " ---")
            EW.Write("ST*")                                 '=========== {}ST* =============
            ' Transaction set 837 with version 005010X223A2 marks the transaction as an
            ' institutional claim in the 5010 format; both values are fixed here.
            EW.Write("837*")                                'ST01 - Transaction Set Identifier Code
            EW.Write(cTransactionSetID & "*")               'ST02 - Control Transaction ID
            EW.Write("005010X223A2")                        'ST03 - Version Code
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds one SV2 institutional service line: revenue code, procedure composite, charge, unit
    ''' type and quantity.
    ''' </summary>
    Class Section_SV2
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""
        Public RevenueCode As String = ""
        Public cProcCode As String = ""
        Public cModifier1 As String = ""
        Public cModifier2 As String = ""
        Public cModifier3 As String = ""
        Public cModifier4 As String = ""
        Public dCharged As Decimal
        Public cProcCodeDesc As String = ""
        Public nTypeOfValue As ServiceType = ServiceType.Units
        Public UnitsDays As Decimal = 0
        Public cQualifier As String = "HC"
        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        ''' <summary>
        ''' Writes the revenue code, the optional procedure composite, the charge, the unit code and
        ''' the quantity, in that order.
        ''' </summary>
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SV2: " & NameObj & " ---")

            EW.Write("SV2*")                                        '=========== {}SV2* =============
            EW.Write(RevenueCode)                                   'SV201 - Revenue Code
            EW.Write("*")
            ' The qualifier, ":" and code are written only when cProcCode has non-blank text; the
            ' code goes through Main.Right with a width of 5.
            If (cProcCode.Trim.Length > 0) Then EW.Write(cQualifier)  'SV202 - Procedure Code Qualifier
            If (cProcCode.Trim.Length > 0) Then EW.Write(":")
            If (cProcCode.Trim.Length > 0) Then EW.Write(Main.Right(cProcCode, 5))   'SV202 - Procedure Code
            ' Each non-blank modifier is added with its own ":", and the modifiers are written
            ' even when there is no procedure code; a blank modifier is skipped, so the ones after
            ' it move up.
            If (cModifier1.Trim.Length > 0) Then EW.Write(":" & cModifier1.Trim)
            If (cModifier2.Trim.Length > 0) Then EW.Write(":" & cModifier2.Trim)
            If (cModifier3.Trim.Length > 0) Then EW.Write(":" & cModifier3.Trim)
            If (cModifier4.Trim.Length > 0) Then EW.Write(":" & cModifier4.Trim)
            ' The description, cut through Main.Left to 80 characters to fit the length limit of
            ' this region, follows the last written modifier; revenue 0450, code 99283, modifier
            ' 25 and 1 unit give "SV2*0450*HC:99283:25*<amount>*UN*1~".
            If (cProcCodeDesc.Trim.Length > 0) Then EW.Write(":")
            If (cProcCodeDesc.Trim.Length > 0) Then EW.Write(Main.Left(cProcCodeDesc.Trim, 80))   'SV202 - Procedure Code Description
            EW.Write("*")
            Dim strAmount = GetMoneyString2(dCharged, IsShowZeroOnServiceLineLevel)
            EW.Write(strAmount & "*")                               'SV203 - Monetary value
            ' Minutes give MJ, Units UN and Days DA; any other ServiceType writes nothing in this
            ' element.
            Select Case nTypeOfValue
                Case ServiceType.Minutes
                    EW.Write("MJ*")                                 'SV204 - UnitBasisforMeasurementCode
                Case ServiceType.Units
                    EW.Write("UN*")                                 'SV204 - UnitBasisforMeasurementCode
                Case ServiceType.Days
                    EW.Write("DA*")                                 'SV204 - UnitBasisforMeasurementCode
            End Select


            ' The quantity is a Decimal written with the current culture's decimal separator, so
            ' 1.5 may appear as 1,5.
            EW.Write(UnitsDays.ToString())                          'SV205 - Quantity; Service Unit Count
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Holds one SV1 professional service line: procedure composite, charge, units or NDC
    ''' qualifier, place of service, diagnosis pointers and emergency flag.
    ''' </summary>
    Class Section_SV1
        Public MyParent As UB04.ElectronicFileData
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
        Public PlaceOfServiceCode As String = ""
        Public cProcCodeDesc As String = ""
        Public IsPrintDesc As Boolean = False
        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NDCUnits As String = ""
        Public NDCQualifier As String = ""

        Public Sub New(ByVal lMyParent As UB04.ElectronicFileData, sNameObj As String)
            MyParent = lMyParent : NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SV1: " & NameObj & " ---")
            EW.Write("SV1*")

            ' The HC qualifier is always written, even when cProcCode is blank.
            EW.Write("HC")      'SV101 1 Character = HC for HCPCS code

            If (cProcCode.Trim.Length > 0) Then EW.Write(":")
            If (cProcCode.Trim.Length > 0) Then EW.Write(Main.Right(cProcCode, 5))   'SV101 2-15 Characters including modifiers
            ' When a description is to be printed, all four modifier positions are written, blank
            ' or not, so the description always lands in the seventh component: code 99213,
            ' modifier 25 and description "OFFICE VISIT" give HC:99213:25:::OFFICE VISIT.
            If (cModifier1.Trim.Length > 0 Or (IsPrintDesc = True AndAlso cProcCodeDesc.Trim.Length > 0)) Then EW.Write(":" & cModifier1.Trim())
            If (cModifier2.Trim.Length > 0 Or (IsPrintDesc = True AndAlso cProcCodeDesc.Trim.Length > 0)) Then EW.Write(":" & cModifier2.Trim())
            If (cModifier3.Trim.Length > 0 Or (IsPrintDesc = True AndAlso cProcCodeDesc.Trim.Length > 0)) Then EW.Write(":" & cModifier3.Trim())
            If (cModifier4.Trim.Length > 0 Or (IsPrintDesc = True AndAlso cProcCodeDesc.Trim.Length > 0)) Then EW.Write(":" & cModifier4.Trim())

            If (IsPrintDesc = True AndAlso cProcCodeDesc.Trim.Length > 0) Then EW.Write(":")
            If (IsPrintDesc = True AndAlso cProcCodeDesc.Trim.Length > 0) Then EW.Write(Main.Left(cProcCodeDesc.Trim, 80))

            EW.Write("*")
            Dim strAmount = GetMoneyString2(dCharged, IsShowZeroOnServiceLineLevel)
            EW.Write(strAmount & "*")      'SV102 2 Decimals Only

            ' With IsUseNDC set, the NDC qualifier replaces the MJ/UN/DA unit code in the third
            ' element.
            If IsUseNDC Then
                EW.Write(NDCQualifier.Trim)              'SV103
                EW.Write("*")
            Else
                Select Case nTypeOfValue
                    Case ServiceType.Minutes
                        EW.Write("MJ*")                        '10*MJ*
                    Case ServiceType.Units
                        EW.Write("UN*")                        '1*UN*
                    Case ServiceType.Days
                        EW.Write("DA*")                        '1*DA*
                End Select
            End If
            ' nValue is the unit count in the fourth element, so 1 with Units gives UN*1.
            EW.Write(nValue.ToString() & "*")       'SV104 Value (i.e. 1*UN*1 where UN*1 = 1 Unit)

            ' The place of service goes in the fifth element; the two separators then leave the
            ' sixth empty and open the seventh for the diagnosis pointers.
            If (PlaceOfServiceCode.Trim.Length > 0) Then EW.Write(PlaceOfServiceCode.Trim)  'SV105 Place of Service Code
            EW.Write("*")
            EW.Write("*")

            ' Pointers are joined with ":", and zeros are skipped, so pointers 1, 0, 3 give 1:3.
            If (nDiagnosisCodeNumber1 > 0) Then EW.Write(nDiagnosisCodeNumber1.ToString())
            ' With IsOnly1Pt set, only the first pointer is written; if the first pointer is zero,
            ' the list starts with ":", for example :2.
            If (nDiagnosisCodeNumber2 > 0 AndAlso IsOnly1Pt = False) Then EW.Write(":" & nDiagnosisCodeNumber2.ToString())
            If (nDiagnosisCodeNumber3 > 0 AndAlso IsOnly1Pt = False) Then EW.Write(":" & nDiagnosisCodeNumber3.ToString())
            If (nDiagnosisCodeNumber4 > 0 AndAlso IsOnly1Pt = False) Then EW.Write(":" & nDiagnosisCodeNumber4.ToString())
            If (nDiagnosisCodeNumber5 > 0 AndAlso IsOnly1Pt = False) Then EW.Write(":" & nDiagnosisCodeNumber5.ToString())
            If (nDiagnosisCodeNumber6 > 0 AndAlso IsOnly1Pt = False) Then EW.Write(":" & nDiagnosisCodeNumber6.ToString())
            ' The emergency value is added only when it has non-blank text, after an empty eighth
            ' element, so it sits in the ninth.
            If (Emergency.Trim <> "") Then
                EW.Write("*")
                EW.Write("*")
                EW.Write(Emergency.Trim)
            End If
            EW.Write("~")
        End Sub
    End Class

    Partial Class ExportDataWriter
        ''' <summary>
        ''' Indent levels that WriteSec sets for the lines after a section header.
        ''' </summary>
        Public Enum SectionLevel
            Level_2 = 2
            Level_3 = 3
        End Enum
    End Class

#End Region

End Class
