' Builds the text of individual X12 segments for an outgoing claim file, with one small nested
' class per segment type. A caller constructs a section with its ElectronicFileData parent and a
' label, fills its public fields, then calls Write with an ExportDataWriter. Each Write that
' produces output first updates the parent's shared SectionCount and passes a numbered "--- n.
' Section ..." label to WriteSec. It then sends the segment text through Write, using "*" between
' elements and "~" to end the segment. Sections whose nType is NoValue return before touching
' either the counter or the writer.
Option Strict Off
Option Explicit On

Imports System.IO.File
Imports MySql.Data.MySqlClient
Imports ExtModule
Imports RalmeVio.Classes
Imports System.Text.RegularExpressions

Partial Public Class EB5010

#Region "Nested type: Section_GS"

    ''' <summary>
    ''' Functional group header section; the sender and receiver elements each fall back to a
    ''' default field when their override is blank.
    ''' </summary>
    Public Class Section_GS
        Public MyParent As ElectronicFileData
        ''' <summary>
        ''' Default sender element, used when the send-code override is off or blank.
        ''' </summary>
        Public MedicareSubmitter As String
        Public cReceiverID As String
        Public GS03 As String
        Public dDate As Date
        Public cFunctionalGroupID As String
        Public GroupControlNumber As String
        Public NameObj As String = ""
        Public IsSendCode As Boolean
        Public SendCode As String
        Public IsVendCode As Boolean
        Public VendCode As String
        Public VendCode2 As String
        Public IsLoop1000B As Boolean
        Public Loop1000BCode As String

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' Unlike the other sections, the counter here only advances when it is already
            ' non-zero, so a GS written while SectionCount is 0 is labelled "0." and leaves the
            ' count at 0 for the next section.
            If MyParent.SectionCount <> 0 Then MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section GS: " & NameObj & " ---")
            EW.Write("GS*")
            EW.Write("" & "HC" & "*")
            ' Both operands of And are evaluated, so SendCode must be set (not Nothing) even when
            ' IsSendCode is False; a blank or all-space SendCode falls back to MedicareSubmitter.
            If IsSendCode And SendCode.Trim <> "" Then
                EW.Write(SendCode & "*")
            Else
                EW.Write(MedicareSubmitter & "*")
            End If
            ' GS03 likewise must not be Nothing; when it has any non-space text it replaces
            ' cReceiverID as the receiver element.
            If GS03.Trim.Length > 0 Then
                EW.Write(GS03 & "*")
            Else
                EW.Write("" & cReceiverID & "*")
            End If
            ' The 1/1/1900 value is treated as "no date" and produces zero-filled date and time
            ' elements; any other value gives an eight-digit yyyyMMdd date and a 24-hour HHmm
            ' time, so 2:05 PM becomes 1405.
            If dDate = #1/1/1900# Then
                EW.Write("" & "00000000" & "*")
                EW.Write("" & "0000" & "*")
            Else
                EW.Write("" & dDate.ToString("yyyyMMdd") & "" & "*")
                EW.Write("" & dDate.ToString("HHmm") & "" & "*")
            End If
            ' An empty control number writes neither the value nor its separator, so the "X"
            ' element then directly follows the time.
            If GroupControlNumber <> "" Then 'Group Control Number
                EW.Write("" & GroupControlNumber & "" & "*")
            End If

            ' The agency code and the version identifier are fixed literals and close the segment.
            EW.Write("X*")
            EW.Write("005010X222A1~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_LX"

    ''' <summary>
    ''' Service line counter section; each instance takes the next value of a counter shared by all
    ''' instances.
    ''' </summary>
    Public Class Section_LX
        Public MyParent As ElectronicFileData
        Public nNumber As Integer
        ''' <summary>
        ''' Shared across every Section_LX, so numbering continues from one construction to the next
        ''' unless other code resets it; starting from zero, the first three instances get 1, 2 and
        ''' 3.
        ''' </summary>
        Public Shared nCounter As Integer
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
            nCounter = nCounter + 1
            ' The number is fixed at construction, so it follows creation order, not the order in
            ' which Write is called.
            nNumber = nCounter
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section LX: " & NameObj & " ---")

            EW.Write("LX*")
            EW.Write("" & nNumber.ToString & "~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_NM1"

    ''' <summary>
    ''' Entity name segment; nType selects both the entity qualifier and the name and ID layout that
    ''' is written.
    ''' </summary>
    Public Class Section_NM1
        Public MyParent As ElectronicFileData
        Public nType As EntityIdentifierCode
        ''' <summary>
        ''' Entity qualifier written as given when nType is Custom, which is the constructor's
        ''' default.
        ''' </summary>
        Public cCustomType As String = ""
        Public cLastName As String = ""
        Public cFirstName As String = ""
        Public cMiddleName As String = ""
        Public cSuffixName As String = ""
        Public nCodeID As CodeID
        Public cID As String = ""
        Public cIdentificationCode As String = ""
        Public NameObj As String = ""
        Public NPICode As String = "" 'billing section NM1 object Sibmitter
        Public NPILicense As String = ""
        ''' <summary>
        ''' When set and the entity is not a named company, replaces the last, first, middle and
        ''' suffix elements with this single name.
        ''' </summary>
        Public Name33 As String = ""
        Public LicType As Integer = 0
        Public Id As Integer = 0
        ''' <summary>
        ''' Compared with C_ID_EMPTY and C_ID_PERSON to decide whether a billing provider is written
        ''' as a person or an organization.
        ''' </summary>
        Public IdEnity As Integer = 0
        Public IsCompany As Boolean = False
        Public CompanyName As String = ""
        Public ProvNPIInsur As String = ""
        Public ProvBillNPIInsur As String = ""
        ''' <summary>
        ''' When True, Name33 is written without padding and the whole ID qualifier and ID part is
        ''' skipped.
        ''' </summary>
        Public IsAPI As Boolean = False

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Custom
        End Sub
        ''' <summary>
        ''' Works in two stages: the first Select handles entity types that have their own fixed
        ''' layout and exits. Every other type gets "NM1*", then the qualifier and entity type from
        ''' the second Select, then a shared name part and a shared ID part.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim sNM1 As String = ""

            ' Checked before the counter changes, so a suppressed entity uses no section number.
            If nType = EntityIdentifierCode.NoValue Then Exit Sub

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section NM1:" & NameObj & " ---")

            Select Case nType
                Case EntityIdentifierCode.Patient
                    ' The patient's first name has no trailing separator of its own, and the
                    ' middle name adds "*" plus itself only when non-blank; DOE, JOHN with no
                    ' middle name gives NM1*QC*1*DOE*JOHN~.
                    sNM1 = "NM1*QC*1*"
                    sNM1 = sNM1 & cLastName & "*"
                    EW.Write(sNM1)
                    If cFirstName.Trim.Length > 0 Then EW.Write(cFirstName)
                    If cMiddleName.Trim.Length > 0 Then
                        EW.Write("*")
                        EW.Write(cMiddleName)
                    End If

                    EW.Write("~")
                    Exit Sub
                Case EntityIdentifierCode.ReferringProvider 'DoctorCode
                    sNM1 = "NM1*DN*1*"
                    sNM1 = sNM1 & cLastName & "*"
                    ' Blank first and middle names still emit their separators, so the ID
                    ' qualifier lands in a fixed position before trailing separators are trimmed.
                    If cFirstName.Trim.Length > 0 Then sNM1 = sNM1 & "" & cFirstName & "*" Else sNM1 = sNM1 & "*"

                    If cMiddleName.Trim.Length > 0 Then
                        sNM1 = sNM1 & "" & cMiddleName & "*"
                    Else
                        sNM1 = sNM1 & "*"
                    End If

                    Select Case nCodeID
                        Case CodeID.BillingProviderEIN
                            sNM1 = sNM1 & "24*" & cID & "*"
                        Case CodeID.BillingProviderSSN
                            sNM1 = sNM1 & "34*" & cID & "*"
                        Case CodeID.IsNPICode
                            ' The "**" supplies the empty prefix and suffix elements before XX;
                            ' DOE, JOHN, no middle name and NPI 123 builds
                            ' NM1*DN*1*DOE*JOHN****XX*123.
                            sNM1 = sNM1 & "" & "**XX*" & NPICode
                        ' With no ID, the string ends with the name separators, which the trims
                        ' below reduce.
                        Case CodeID.NONE
                        Case Else
                            ' Any other code ID is passed to mse with an Er455 prefix, and the
                            ' segment is still written without an ID.
                            mse("Er455:" & nCodeID.ToString)
                    End Select

                    ' Up to two trailing separators are removed; with CodeID.NONE, DOE, JOHN and
                    ' no middle name, NM1*DN*1*DOE*JOHN** becomes NM1*DN*1*DOE*JOHN before "~" is
                    ' added.
                    If Right(sNM1, 1) = "*" Then sNM1 = sNM1.Substring(0, sNM1.Length - 1)
                    If Right(sNM1, 1) = "*" Then sNM1 = sNM1.Substring(0, sNM1.Length - 1)

                    sNM1 = sNM1 & "~"
                    EW.Write(sNM1)
                    Exit Sub
                Case EntityIdentifierCode.SupervisingProvider 'PROVIDER 1146
                    sNM1 = "NM1*DQ*1*"
                    sNM1 = sNM1 & cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then sNM1 = sNM1 & "" & cFirstName & "*" Else sNM1 = sNM1 & "*"

                    If cMiddleName.Trim.Length > 0 Then
                        sNM1 = sNM1 & "" & cMiddleName & "*"
                    Else
                        sNM1 = sNM1 & "*"
                    End If
                    ' The supervising provider always carries the XX qualifier; with a blank
                    ' NPICode the segment ends at XX with no ID element.
                    sNM1 = sNM1 & "**XX"
                    If NPICode.Trim.Length > 0 Then
                        sNM1 = sNM1 & "*" & NPICode & "~"
                    Else
                        sNM1 = sNM1 & "~"
                    End If

                    EW.Write(sNM1)
                    Exit Sub
                Case EntityIdentifierCode.Facility
                    EW.Write("NM1*")
                    EW.Write("77*")
                    EW.Write("2*")

                    ' The facility name goes in the last-name element, and the five separators
                    ' skip the unused name elements so that XX falls in the qualifier position.
                    If NPICode.Trim = "" Then
                        EW.Write(cLastName & "~")
                    Else
                        EW.Write(cLastName & "*****" & "XX*" & NPICode & "~")
                    End If

                    Exit Sub
                Case EntityIdentifierCode.Guarantor
                    EW.Write("NM1*")
                    EW.Write("QD*")
                    EW.Write("1*")
                    EW.Write(cLastName & "*")
                    EW.Write(cFirstName & "~")

                    Exit Sub

                Case EntityIdentifierCode.ProviderPayToAddress
                    ' The pay-to entity carries only its qualifier and entity type, with no name
                    ' or ID.
                    EW.Write("NM1*")
                    EW.Write("87")
                    EW.Write("*")
                    EW.Write("2")
                    EW.Write("~")
                    Exit Sub
            End Select

            ' Reached only by types not handled above; a type missing from the next Select gets
            ' just "NM1*" before the name part.
            EW.Write("NM1*")
            Select Case nType
                Case EntityIdentifierCode.BillingProvider
                    EW.Write("85*")
                    ' Written as a person (1) only when the entity ID is empty or a person and
                    ' IsCompany is off; any other entity ID, or the company flag, makes it an
                    ' organization (2).
                    If (IdEnity = C_ID_EMPTY Or IdEnity = C_ID_PERSON) And Not IsCompany Then
                        EW.Write("1*")
                    Else
                        EW.Write("2*")
                    End If
                Case EntityIdentifierCode.Custom
                    EW.Write(cCustomType & "*")
                    EW.Write("2*")
                Case EntityIdentifierCode.PW
                    ' PW and TYPE45 write complete segments here and skip the shared name and ID
                    ' parts; TYPE45 uses CompanyName, or last and first name joined by one space.
                    EW.Write("PW*")
                    EW.Write("2")
                    EW.Write("~")
                    Exit Sub
                Case EntityIdentifierCode.TYPE45
                    EW.Write("45*")
                    EW.Write("2*")
                    If IsCompany Then
                        EW.Write(CompanyName)
                    Else
                        EW.Write(cLastName.Trim & " " & cFirstName.Trim & "")
                    End If
                    EW.Write("~")
                    Exit Sub
                Case EntityIdentifierCode.Insured
                    EW.Write("IL*")
                    EW.Write("1*")
                Case EntityIdentifierCode.Payer_PR2 'Type2 payer
                    EW.Write("PR*")
                    EW.Write("2*")
                Case EntityIdentifierCode.ReferringProvider
                    EW.Write("DN*")
                    EW.Write("1*")
                Case EntityIdentifierCode.Submitter
                    EW.Write("41*")
                    EW.Write("2*")

            End Select

            ' Name part: a company with a non-blank name fills the last-name element and pads the
            ' four unused name elements with separators. Otherwise Name33 or the individual name
            ' elements are used, so DOE, JOHN with no middle name or suffix gives DOE*JOHN****.
            If IsCompany AndAlso CompanyName.Trim <> "" Then
                EW.Write("" & CompanyName.Trim & "*****")
            Else
                If Name33 = "" Then
                    EW.Write(cLastName & "*" & cFirstName & "*" & cMiddleName & "**" & cSuffixName & "*")
                Else
                    EW.Write(Name33 & CStr(IIf(IsAPI, "", "*****")) & "")
                End If
            End If

            ' ID part: most codes write only the qualifier and rely on the cID append below; a
            ' Submitter company CLINIC with SubmitterID and cID 123 ends as
            ' NM1*41*2*CLINIC*****46*123~.
            If IsAPI = False Then
                Select Case nCodeID
                    Case CodeID.BillingProviderEIN
                        EW.Write("24*")
                    Case CodeID.BillingProviderSSN
                        EW.Write("34*")
                    Case CodeID.IsNPICode
                        EW.Write("XX*" & NPICode)
                    Case CodeID.ProvNPIInsur
                        EW.Write("XX*" & ProvNPIInsur)
                    Case CodeID.ProvBillNPIInsur
                        EW.Write("XX*" & ProvBillNPIInsur)
                    Case CodeID.InsuredSSN_MI
                        EW.Write("MI*")
                    Case CodeID.PayerID
                        EW.Write("PI*")
                        If cIdentificationCode.Trim.Length > 0 Then EW.Write("" & cIdentificationCode)
                    Case CodeID.SubmitterID, CodeID.ReceiverID
                        ' With no cID, the submitter or receiver case writes only a separator and
                        ' no qualifier.
                        If cID.Trim.Length = 0 Then
                            EW.Write("*")
                        Else
                            EW.Write("46*")
                        End If
                    Case CodeID.MemberIdentificationNumber
                        EW.Write("MI*")
                    Case CodeID.NONE
                End Select
                ' Under Option Strict Off the integer length converts to Boolean, so any non-blank
                ' cID is appended after whichever qualifier was written, including after an NPI
                ' value or a payer code.
                If cID.Trim.Length Then EW.Write("" & cID)
            End If

            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_N3"

    ''' <summary>
    ''' Address line segment.
    ''' </summary>
    Public Class Section_N3
        Public MyParent As ElectronicFileData
        Public cAddress1 As String = ""
        Public cAddress2 As String = ""
        Public NameObj As String = ""
        Public Id As Integer = 0
        Public nType As EntityIdentifierCode

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Custom
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            If nType = EntityIdentifierCode.NoValue Then Exit Sub

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N3: " & NameObj & " ---")

            EW.Write("N3*")
            ' A blank first line is written as two spaces so the element is never empty; the
            ' second line, written untrimmed, appears with its separator only when it has
            ' non-space text.
            If cAddress1.Trim.Length > 0 Then
                EW.Write(cAddress1.Trim)
            Else
                EW.Write("  ")
            End If

            If cAddress2.Trim.Length > 0 Then
                EW.Write("*")
                EW.Write("" & cAddress2 & "")
            End If
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_N4"

    ''' <summary>
    ''' City, state and postal code segment.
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
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Custom
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            '----------------------------------------------
            If nType = EntityIdentifierCode.NoValue Then Exit Sub

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N4: " & NameObj & " ---")

            EW.Write("N4*")
            ' A blank city is padded with three spaces and a blank state with two, so both
            ' elements are always present.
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

            ' The extension is appended with no separator, so 12345 and 6789 give 123456789; a
            ' blank ZIP drops the extension as well and leaves the postal element empty.
            If cZipCode.Trim.Length > 0 Then
                EW.Write(cZipCode.Trim)
                EW.Write(cZipExt.Trim)
            Else
                EW.Write("")
            End If
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Certification segment with a fixed MO qualifier; CMNType defaults to I, so an instance left
    ''' at that default with LengthOfNeed 12 writes CR3*I*MO*12~.
    ''' </summary>
    Public Class Section_CR3
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public CMNType As String = "I"
        Public LengthOfNeed As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR3: " & NameObj & " ---")

            EW.Write("CR3")
            EW.Write("*")
            EW.Write(CMNType)
            EW.Write("*")
            EW.Write("MO")
            EW.Write("*")
            EW.Write(LengthOfNeed)
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_PWK"

    ''' <summary>
    ''' Attachment segment; IsCMN selects a short two-element form.
    ''' </summary>
    Public Class Section_PWK
        Public MyParent As ElectronicFileData
        Public AttachmentReportType As String = ""
        Public TransmissionMethod As String = ""
        Public ControlNumber As String = ""
        Public IsCMN As Boolean = False ' New2
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PWK: " & NameObj & " ---")

            EW.Write("PWK")
            EW.Write("*")
            EW.Write(AttachmentReportType.Trim)
            EW.Write("*")
            EW.Write(TransmissionMethod.Trim)
            ' For CMN, only the report type and the transmission method are written. Otherwise
            ' three separators skip ahead to the ID qualifier: type T, method M and control number
            ' X1 give PWK*T*M***AC*X1~, and with no control number the output is PWK*T*M****~.
            If IsCMN = True Then
                EW.Write("~")
            Else
                EW.Write("*")
                EW.Write("*")
                EW.Write("*")
                If ControlNumber.Trim.Length > 0 Then
                    EW.Write("AC")
                    EW.Write("*")
                Else
                    EW.Write("*")
                End If
                EW.Write(ControlNumber.Trim)
                EW.Write("~")
            End If
        End Sub
    End Class
#End Region

#Region "Nested type: Section_LIN"

    ''' <summary>
    ''' Drug identification segment: the first element is left empty and NDCNumber follows the N4
    ''' qualifier, as in LIN**N4*number~.
    ''' </summary>
    Public Class Section_LIN
        Public MyParent As ElectronicFileData
        Public IsUseNDC As Boolean = False
        Public NDCNumber As String = ""
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section LIN: " & NameObj & " ---")

            'LIN * *
            EW.Write("LIN")
            EW.Write("*")
            EW.Write("*")
            EW.Write("N4")
            EW.Write("*")
            EW.Write(NDCNumber)
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_CTP"

    ''' <summary>
    ''' Drug quantity segment; four separators leave the leading elements empty before the quantity.
    ''' </summary>
    Public Class Section_CTP
        Public MyParent As ElectronicFileData
        Public Price As String = ""
        Public Units As String = ""
        Public Measurement As String = ""
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CTP: " & NameObj & " ---")

            EW.Write("CTP")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            ' A blank unit count defaults to 1, so blank Units with Measurement UN gives
            ' CTP****1*UN~.
            If Units.Trim.Length = 0 Then
                EW.Write("1*")
            Else
                EW.Write(Units.Trim & "*")
            End If
            EW.Write(Measurement)
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_CR1"

    ''' <summary>
    ''' Transport information segment.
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
        Public IsCompany As Boolean = False

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR1: " & NameObj & " ---")

            'CR1 * LB * 280 * * EM * DH * 11 * 15 * * * * ROUND TRIP * STEADY ~
            EW.Write("CR1*")
            ' Weight is written with the LB qualifier only when positive; otherwise a pair of
            ' empty elements keeps the reason in the same position.
            If Weight > 0 Then
                EW.Write("LB*")
                ' Math.Round on a Decimal rounds halves to even and overwrites the field, so 280.5
                ' is written and kept as 280 and 281.5 as 282; a later Write sees the rounded
                ' value.
                Weight = Math.Round(Weight)
                EW.Write("" & Weight.ToString("#####"))
            Else
                EW.Write("*")
            End If
            EW.Write("*")
            EW.Write("*")
            EW.Write("" & TransportCodeReason)
            EW.Write("*")
            EW.Write("" & "DH")
            EW.Write("*")
            ' The custom format has no decimal places, so fractional miles are rounded by the
            ' formatter; zero or negative miles are written as 0 rather than left empty.
            If Miles > 0 Then
                EW.Write("" & Miles.ToString("#########"))
            Else
                EW.Write("0")
            End If
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("" & RoundTripDesc)
            ' The stretcher description and its separator are omitted when blank, so the segment
            ' then ends at RoundTripDesc.
            If StretcherDesc.Trim.Length > 0 Then
                EW.Write("*")
                EW.Write("" & StretcherDesc)
            End If
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_CR2"

    ''' <summary>
    ''' Condition segment: eight separators place NatureOfCondition in the eighth element, and the
    ''' other fields are not written.
    ''' </summary>
    Public Class Section_CR2
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public NatureOfCondition As String = ""
        Public PatientCondition As String = ""
        Public IsXRay As Boolean = False

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CR2: " & NameObj & " ---")

            EW.Write("CR2")
            EW.Write("*******")
            EW.Write("*")
            EW.Write(NatureOfCondition)
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_CRC"

    ''' <summary>
    ''' Condition indicator segment with several mutually exclusive layouts.
    ''' </summary>
    Public Class Section_CRC
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Cond1Code As String = ""
        Public Cond2Code As String = ""
        Public Cond3Code As String = ""
        Public Cond4Code As String = ""
        Public Cond5Code As String = ""
        Public IsEPDSTSegment As Boolean = False
        Public EPDST As String = ""
        Public ConditionIndicator As String = ""
        Public IsCompany As Boolean = False
        Public IsHospice As Boolean = False
        Public Hospice As String = ""
        '- CSC --
        Public IsCMN As Boolean = False
        Public CertificationCode As String = ""
        Public SignatureOnFile As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CRC: " & NameObj & " ---")

            EW.Write("CRC")
            EW.Write("*")
            ' Forms are checked in priority order: hospice, then CMN, then EPSDT or the general 07
            ' form. Each earlier form exits, so later flags are ignored. Any Hospice value other
            ' than Y, ignoring case and surrounding spaces, writes N.
            If IsHospice Then
                EW.Write("70")
                EW.Write("*")
                If Hospice.Trim.ToUpper.Equals("Y") Then
                    EW.Write("Y*")
                Else
                    EW.Write("N*")
                End If
                EW.Write("65")
                EW.Write("~")
                'CRC*70*Y*65~
                Exit Sub
            End If
            ' The CMN form writes code 09 followed by the certification code and the signature
            ' value as given.
            If IsCMN Then
                EW.Write("09")
                EW.Write("*")
                EW.Write(CertificationCode)
                EW.Write("*")
                EW.Write(SignatureOnFile)
                EW.Write("~")
                Exit Sub
            End If

            If (IsEPDSTSegment) Then
                EW.Write("ZZ")
            Else
                EW.Write("07")
            End If

            EW.Write("*")

            If (IsEPDSTSegment) Then

                ' Only the first character of EPDST is used, upper-cased, so "yes" becomes Y; a
                ' blank EPDST leaves the element empty.
                If (EPDST.Trim.Length > 0) Then EW.Write(EPDST.Substring(0, 1).ToUpper().Trim())

                EW.Write("*")

                EW.Write(ConditionIndicator)

                EW.Write("~")


            ElseIf (Cond1Code.Trim = "") Then
                ' A blank first condition code means no conditions, so CRC*07*N~ is written even
                ' when later codes are filled.
                EW.Write("N")
                EW.Write("~")
            Else
                EW.Write("Y")
                'elements in existing section dispersed to individual segments
                If (IsCompany = True) Then
                    ' The company layout packs only the non-blank codes, so codes AA, blank, BB
                    ' give CRC*07*Y*AA*BB~.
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
                    ' The other layout keeps five positional elements, so the same codes give
                    ' CRC*07*Y*AA**BB**~.
                    EW.Write("*")
                    If (Cond1Code.Trim <> "") Then EW.Write(Cond1Code)
                    EW.Write("*")
                    If (Cond2Code.Trim <> "") Then EW.Write(Cond2Code)
                    EW.Write("*")
                    If (Cond3Code.Trim <> "") Then EW.Write(Cond3Code)
                    EW.Write("*")
                    If (Cond4Code.Trim <> "") Then EW.Write(Cond4Code)
                    EW.Write("*")
                    If (Cond5Code.Trim <> "") Then EW.Write(Cond5Code)
                End If

                EW.Write("~")
            End If

        End Sub
    End Class

#End Region

#Region "Nested type: Section_SVD"

    ''' <summary>
    ''' Service line adjudication segment.
    ''' </summary>
    Public Class Section_SVD
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public sCode As String
        Public nAmount As Decimal
        Public PayorId As String
        Public nUnits As Decimal

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByVal EW As ExportDataWriter)
            '----------------------------------------------

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section SVD : " & NameObj & " ---")
            'SVD*04722*400*HC:B4034**1~
            EW.Write("SVD")
            EW.Write("*")
            EW.Write(PayorId)
            EW.Write("*")
            ' The amount text comes from GetMoneyString2, which is given the
            ' IsShowZeroOnServiceLineLevel setting.
            EW.Write(GetMoneyString2(nAmount, IsShowZeroOnServiceLineLevel))
            EW.Write("*")
            ' The code gets the HC qualifier prefix, and an empty element comes before the unit
            ' count.
            EW.Write("HC:" & sCode & "*")
            EW.Write("*")
            ' Decimal.ToString keeps the value's scale and uses the current culture, so 1.0 is
            ' written as 1.0, not 1.
            EW.Write(nUnits.ToString)
            EW.Write("~")
        End Sub
    End Class

#End Region

#Region "Nested type: Section_NTE"

    ''' <summary>
    ''' Note segment with three text layouts, all under the ADD qualifier.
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
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section NTE: " & NameObj & " ---")
            ' The procedure description form wins whenever IsProcedureDesc is set; the timed form
            ' is used only when Note is blank, so start 09:00, end 09:45 and 45 total and billed
            ' minutes give NTE*ADD*TIME 09:00-09:45=45 MIN-BILLED TIME=45 MIN~.
            If Note.Trim() = "" And Not IsProcedureDesc Then
                EW.Write("NTE*")
                EW.Write("ADD*")
                EW.Write("TIME ")
                EW.Write("" & Me.cStartTime.Trim)
                EW.Write("-")
                EW.Write("" & Me.cEndTime.Trim)
                EW.Write("=")
                EW.Write("" & Me.nTotalMin.ToString)
                EW.Write(" MIN-")
                EW.Write("BILLED TIME=")
                EW.Write("" & Me.nBilledMin.ToString)
                EW.Write(" MIN")
                EW.Write("~")
            ElseIf IsProcedureDesc Then
                EW.Write("NTE*")
                EW.Write("ADD*")
                EW.Write("DESC=")
                EW.Write("" & Me.Note.Trim)
                EW.Write("~")
            Else
                EW.Write("NTE*")
                EW.Write("ADD*")
                ' A free-text note is written untrimmed, unlike in the description form.
                EW.Write("" & Me.Note)
                EW.Write("~")
            End If
        End Sub
    End Class
#End Region

#Region "Nested type: Section_OI"

    ''' <summary>
    ''' Other-insurance segment with fixed content OI***Y*P**Y~; no field changes the output.
    ''' </summary>
    Public Class Section_OI
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section OI: " & NameObj & " ---")
            EW.Write("OI*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("Y*")
            EW.Write("P*")
            EW.Write("*")
            EW.Write("Y~")

        End Sub
    End Class
#End Region

#Region "Nested type: Section_PER"

    ''' <summary>
    ''' Contact segment; the phone is always sent with the TE qualifier.
    ''' </summary>
    Public Class Section_PER
        Public MyParent As ElectronicFileData
        Public cContactName As String
        Public cContactPhone As String
        Public NameObj As String = ""
        '------------------
        Public IsVendCode As Boolean 'New2
        Public VendCode As String 'New2
        Public VendCode2 As String 'New2

        '---------
        Public IsSendCode As Boolean
        Public SendCode As String
        '---------
        '---------
        Public IsLoop1000B As Boolean
        Public Loop1000BCode As String
        '---------
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            '----------------------------------------------
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PER: " & NameObj & " ---")
            EW.Write("PER*")
            EW.Write("IC*")
            EW.Write("" & cContactName & "*")
            EW.Write("TE*")
            ' Keeps only digit characters, so (555) 123-4567 becomes 5551234567; cContactPhone has
            ' no initializer and must be set before Write.
            Dim cCleanedPhone As String = ""
            Dim k As Integer = 0
            For k = 0 To cContactPhone.Length - 1
                If Char.IsDigit(cContactPhone(k)) Then
                    cCleanedPhone = cCleanedPhone & cContactPhone(k)
                End If
            Next

            EW.Write("" & cCleanedPhone)
            EW.Write("~")
        End Sub
    End Class
#End Region

#Region "Nested type: Section_PRV"

    ''' <summary>
    ''' Provider taxonomy segment whose qualifier depends on sectionLocation.
    ''' </summary>
    Public Class Section_PRV
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public nType As EntityIdentifierCode
        Public Taxonomy As String = ""
        ''' <summary>
        ''' Must be set after construction; only the billing and rendering locations produce a
        ''' segment.
        ''' </summary>
        Public sectionLocation As TaxonomyLocation
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String, ByVal sTaxonomy As String)
            '--------------
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Taxonomy
            Taxonomy = sTaxonomy
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim sPRV As String = ""
            If nType = EntityIdentifierCode.NoValue Then Exit Sub
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section PRV:" & NameObj & " ---")

            Select Case nType
                Case EntityIdentifierCode.Taxonomy
                    ' Any other location still uses a section number and writes the label, but no
                    ' segment.
                    Select Case sectionLocation
                        Case TaxonomyLocation.BillingProviderSection
                            ' The billing location uses BI and the rendering location uses PE,
                            ' both with the PXC code qualifier.
                            sPRV = "PRV*BI*PXC*" & Taxonomy & "~"
                            EW.Write(sPRV)
                        Case TaxonomyLocation.RenderingProviderSection
                            sPRV = "PRV*PE*PXC*" & Taxonomy & "~"
                            EW.Write(sPRV)
                    End Select
            End Select
        End Sub
    End Class
#End Region

End Class
