' Builds the segments of an institutional (UB04) claim export file in X12 form: elements are
' joined by '*', components by ':', and each segment ends with '~'. Each nested class holds fields
' that the caller fills in, and its Write method appends one segment through an ExportDataWriter.
' All sections share MyParent.SectionCount, which numbers the label passed to EW.WriteSec, so
' labels run in the order Write is called. Section_HL passes parent IDs between calls, so its
' sections must be written in order. A date equal to #12/30/1899# is treated as unset and written
' as zeros.
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Partial Public Class UB04


#Region "Sections"
    Partial Public Class Section_CLM
        ''' <summary>
        ''' Parent file data whose SectionCount numbers the section labels; Write increments it
        ''' before writing the label, as most sections here do.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public cPAN As String
        Public dAmount As Decimal
        Public TypeOfBill As String
        Public bSignatureOnFile As Boolean
        Public bAccepted As Boolean
        Public cState As String
        ''' <summary>
        ''' Billed-insurance row read in Write; its PB33 column must hold a value that CInt can
        ''' convert, or Write throws before the segment is finished.
        ''' </summary>
        Public rwBilledInsur As DataRow

        ''' <summary>
        ''' Writes the CLM segment. Element 1 is the claim identifier, element 2 is the amount,
        ''' element 5 is the bill-type composite, then the acceptance flags, the optional
        ''' related-cause composite and an optional delay code.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CLM: " & NameObj & " ---")
            Dim s As String
            EW.Write("CLM*")
            ' A non-blank claim id, prefixed by the trimmed cStartChar, takes priority. Because
            ' And evaluates both sides, sClaimId must not be Nothing even when IsClaimId is False.
            If IsClaimId = True And sClaimId.Trim <> "" Then
                EW.Write(cStartChar.Trim & sClaimId & "*")
            Else
                ' When a medical record number exists, the PAN is used alone and the claim number
                ' is ignored.
                If MedicalRecordNumber.Trim.Length > 0 Then
                    EW.Write(cPAN & "*")
                Else
                    ' Worked cases with cPAN "P12": removing the slash with nClaimNumber 3 gives
                    ' "P123*", and with 0 gives "P12*". Keeping the slash gives "P12/3*", or
                    ' "P12/0*" when the number is 0.
                    If bIsRemoveSlash = True Then
                        If nClaimNumber > 0 Then
                            EW.Write(cPAN & nClaimNumber.ToString & "*")
                        Else
                            EW.Write(cPAN & "*")
                        End If
                    Else
                        EW.Write(cPAN & "/" & nClaimNumber.ToString & "*")
                    End If
                End If
            End If
            ' GetMoneyString2 formats the amount, and its second argument controls how a zero
            ' amount is shown.
            s = GetMoneyString2(dAmount, IsShowZeroOnClaimLevel)
            EW.Write(s & "*")
            ' Two empty elements come before the composite. For example, TypeOfBill "TB" with
            ' nClaimFreqCode 1 produces "**TB:A:1".
            EW.Write("*")
            EW.Write("*")
            EW.Write(TypeOfBill & ":A:")
            EW.Write(nClaimFreqCode.ToString)

            EW.Write("*")
            If bSignatureOnFile = True Then
                EW.Write("*")
            Else
                EW.Write("*")
            End If

            Dim IsNotCov As Boolean = False
            ' A PB33 value of 7 marks the claim as not covered, which only matters when the claim
            ' is not accepted.
            Dim iValue As Integer = CInt(rwBilledInsur("PB33"))
            If iValue = 7 Then
                IsNotCov = True
            End If

            ' Writes three elements. Accepted gives "A*Y*Y". Otherwise the output is "C*N*Y" for a
            ' not-covered claim or "A*N*Y" for any other.
            If bAccepted = True Then
                EW.Write("A*")
                EW.Write("Y*")
                EW.Write("Y")
            Else
                If IsNotCov = True Then
                    EW.Write("C*")
                Else
                    EW.Write("A*")
                End If
                EW.Write("N*")
                EW.Write("Y")
            End If

            ' Only the four related-cause IDs write a composite. For an auto accident with cState
            ' "OH", the output is "*AA:::OH", with the state in the fourth component.
            Dim bNoRelatedCause As Boolean = False
            Select Case nConditionReleated
                Case DM.Clacon.oAutoAccident.ID
                    EW.Write("*AA")
                    If cState.Trim.Length > 0 Then
                        EW.Write(":::")
                        EW.Write(cState)
                    End If
                Case DM.Clacon.oAnotherParty.ID
                    EW.Write("*AP")
                Case DM.Clacon.oOtherAccident.ID
                    EW.Write("*OA")
                Case DM.Clacon.oEmployment.ID
                    EW.Write("*EM")
                ' Records that the related-cause element was never opened, so the delay-code step
                ' below has to add its separator.
                Case Else
                    bNoRelatedCause = True
            End Select

            ' The ten separators are counted from the last element written. When no related-cause
            ' code was written, one more separator keeps the delay code in element 20.
            Select Case nDelayCode
                ' Only delay code 11 is written; any other value adds nothing. With no related
                ' cause, the extra "*" plus the ten separators place "11" after the flags just as
                ' it would follow "*AA".
                Case 11
                    If bNoRelatedCause = True Then
                        EW.Write("*")
                    End If
                    EW.Write("**********11")
            End Select

            ' Ends the CLM segment on every path.
            EW.Write("~")
        End Sub


    End Class


    ''' <summary>
    ''' Writes the DMG segment for one person: the date format qualifier, then the birth date as
    ''' yyyyMMdd, then the sex code.
    ''' </summary>
    Public Class Section_DMG 'Insured Demographic
        Public MyParent As ElectronicFileData
        Public cSex As String
        Public dBirthday As Date
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            Me.NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section DMG: " & NameObj & " ---")
            EW.Write("DMG*")
            EW.Write("D8*")
            ' An unset birthday is written as eight zeros so the element keeps its width.
            If dBirthday = #12/30/1899# Then
                EW.Write("00000000*")
            Else
                EW.Write(dBirthday.ToString("yyyyMMdd") & "*")
            End If
            ' cSex is written exactly as given, without trimming, and it closes the segment.
            EW.Write(cSex & "~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes one DTP segment. nType picks the qualifier, and the flags and dates pick the format:
    ''' a single date, a date with time, or a range.
    ''' </summary>
    Public Class Section_DTP
        Public MyParent As ElectronicFileData
        Public dDate As Date
        Public dDate2 As Date
        Public IsTimeSet As Boolean = False
        Public nType As DTP_Type
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            Me.NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' Only a service date may become a range; the other types always use the single-date
            ' format below.
            Dim bRange As Boolean = False

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section DTP: " & NameObj & " ---")
            EW.Write("DTP*")
            ' Maps each date type to its qualifier. A value not listed writes no qualifier and
            ' falls through to the single-date format.
            Select Case nType
                Case DTP_Type.ClaimsDate
                    EW.Write("435*")
                Case DTP_Type.ServiceDate
                    EW.Write("472*")
                    bRange = True
                Case DTP_Type.Admission
                    EW.Write("435*")
                ' Discharge writes only the hour and minute of dDate under TM and returns, so
                ' dDate2 and IsTimeSet are not used.
                Case DTP_Type.Discharge
                    EW.Write("096*")
                    EW.Write("TM*")
                    EW.Write(dDate.ToString("HHmm"))
                    EW.Write("~")
                    Exit Sub
                Case DTP_Type.DateFirstDate
                    EW.Write("438*")
                Case DTP_Type.DateAcuteMan
                    EW.Write("453*")
                Case DTP_Type.DateLastSeen
                    EW.Write("304*")
                Case DTP_Type.DateCurIllness
                    EW.Write("454*")
                Case DTP_Type.LocDate
                    EW.Write("439*")
                Case DTP_Type.PrimaryPaid
                    EW.Write("573*")
                ' A statement date is always written as a range of both dates, as given, and
                ' returns without the unset-date checks below.
                Case DTP_Type.StatmentDate
                    EW.Write("434*")
                    EW.Write("RD8*")
                    EW.Write(dDate.ToString("yyyyMMdd") & "-" & dDate2.ToString("yyyyMMdd"))
                    EW.Write("~")
                    Exit Sub
            End Select

            ' A range needs two different dates with dDate2 set. A service date with dDate equal
            ' to dDate2 falls to the single-date path. An unset dDate with a set dDate2 gives
            ' "00000000-" followed by the end date.
            If bRange = True And dDate <> dDate2 And dDate2 <> #12/30/1899# Then
                EW.Write("RD8*")
                If dDate = #12/30/1899# Then
                    EW.Write("00000000-")
                Else
                    EW.Write(dDate.ToString("yyyyMMdd") & "-")
                End If
                If dDate2 = #12/30/1899# Then
                    EW.Write("00000000~")
                Else
                    EW.Write(dDate2.ToString("yyyyMMdd") & "~")
                End If
            Else
                ' With IsTimeSet the element carries twelve digits, yyyyMMddHHmm, and an unset
                ' date becomes twelve zeros.
                If Me.IsTimeSet = True Then
                    EW.Write("DT*")
                    If dDate = #12/30/1899# Then
                        EW.Write("000000000000~")
                    Else
                        EW.Write(dDate.ToString("yyyyMMddHHmm") & "~")
                    End If
                Else
                    EW.Write("D8*")
                    If dDate = #12/30/1899# Then
                        EW.Write("00000000~")
                    Else
                        EW.Write(dDate.ToString("yyyyMMdd") & "~")
                    End If
                End If
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes the IEA trailer that closes the interchange opened by Section_ISA.
    ''' </summary>
    Public Class Section_IEA
        Public MyParent As ElectronicFileData
        ''' <summary>
        ''' Count of functional groups in the interchange; defaults to 1 for a file with a single
        ''' GS/GE pair.
        ''' </summary>
        Public nGroupsNumber As Integer = 1
        Public FileTimeNum As String
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section IEA: " & NameObj & " ---")
            EW.Write("IEA*")
            EW.Write(nGroupsNumber.ToString & "*")
            ' Must carry the same FileTimeNum value that Section_ISA writes as its control number,
            ' so both sections have to be given the same string.
            EW.Write(FileTimeNum & "~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes the fixed-layout ISA header. Sender and receiver IDs are padded to 15 characters, and
    ''' the date and time come from dDate.
    ''' </summary>
    Public Class Section_ISA
        Public MyParent As ElectronicFileData
        Public MedicareSubmitter As String
        Public cReceiverID As String
        Public dDate As Date
        Public FileTimeNum As String
        Public nUsageIndicator As Integer
        Public NameObj As String = ""
        Public ISA07 As String

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub


        Public Sub Write(ByRef EW As ExportDataWriter)
            ' Unlike the other sections, this one does not increment SectionCount, so its label
            ' shows the count as it stands.
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ISA: " & NameObj & " ---")
            EW.Write("ISA*")
            ' Blank qualifiers and ten-space fields fill the authorization and security elements
            ' to their fixed width.
            EW.Write("00*")
            EW.Write("          *")
            EW.Write("00*")
            EW.Write("          *")
            EW.Write("ZZ*")
            ' PadRight pads a short ID with spaces, so "SUB" becomes "SUB" followed by 12 spaces.
            ' An ID longer than 15 characters is written in full.
            EW.Write(MedicareSubmitter.PadRight(15) & "*")
            ' A blank ISA07 falls back to the "ZZ" qualifier. ISA07 must not be Nothing, because
            ' Trim is called on it.
            If ISA07.Trim = "" Then
                EW.Write("ZZ*")
            Else
                EW.Write(Me.ISA07)
                EW.Write("*")
            End If
            EW.Write(cReceiverID.PadRight(15) & "*")
            ' Date as yyMMdd and time as HHmm, both taken from dDate. An unset date gives six and
            ' four zeros.
            If dDate = #12/30/1899# Then
                EW.Write("000000*")
            Else
                EW.Write(dDate.ToString("yyMMdd") & "*")
            End If
            If dDate = #12/30/1899# Then
                EW.Write("0000*")
            Else
                EW.Write(dDate.ToString("HHmm") & "*")
            End If
            ' "^" sets the repetition separator, and FileTimeNum fills the interchange control
            ' number.
            EW.Write("^*")
            EW.Write("00501*")
            EW.Write(FileTimeNum & "*")
            EW.Write("1*")
            ' The usage indicator comes from nUsageIndicator; only the production and test
            ' constants write a letter.
            Select Case nUsageIndicator
                Case C_ID_MEDTYPEPRODUCTION
                    EW.Write("P*")
                Case C_ID_MEDTYPETESTDATA
                    EW.Write("T*")
            End Select
            ' ":" declares the component separator that the HI and CLM composites rely on, and "~"
            ' ends the segment.
            EW.Write(":~")
        End Sub

    End Class
    ''' <summary>
    ''' Writes an HI segment with one code composite: the Type qualifier, the diagnosis codes, and
    ''' an optional present-on-admission value.
    ''' </summary>
    Public Class Section_HI
        Public MyParent As ElectronicFileData
        Public cDiagnosisCodes As String

        Public POAValue As String = ""

        Public NameObj As String = ""

        Public IsICD10 As Boolean = False

        Public Type As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            Me.NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section HI: " & NameObj & " ---")
            EW.Write("HI*")
            ' Type is written untrimmed as the first component, and cDiagnosisCodes follows as the
            ' second.
            EW.Write(Type)
            EW.Write(":")
            EW.Write(cDiagnosisCodes)
            ' Seven colons after the codes put the trimmed POA value in component 9, as in
            ' "Type:codes:::::::Y".
            If POAValue.Trim.Length > 0 Then
                EW.Write(":::::::")
                EW.Write(POAValue.Trim.ToString)
            End If
            EW.Write("~")
        End Sub
    End Class ' Diagnosis
    ''' <summary>
    ''' Writes a CR2 segment holding the spinal manipulation condition code and the x-ray flag.
    ''' </summary>
    Public Class Section_ACUTE_COND
        Public MyParent As ElectronicFileData
        Public nCondIndex As Integer
        Public lXRay As Boolean
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section Acute Condition: " & NameObj & " ---")
            ' Eight separators after "CR2" put the condition letter in element 8. A value of
            ' nCondIndex not matched below leaves that element empty.
            EW.Write("CR2********")
            Select Case nCondIndex
                Case C_ID_Spinal_Manipulation_A_1
                    EW.Write("A")

                Case C_ID_Spinal_Manipulation_C_2
                    EW.Write("C")

                Case C_ID_Spinal_Manipulation_D_3
                    EW.Write("D")

                Case C_ID_Spinal_Manipulation_E_4
                    EW.Write("E")

                Case C_ID_Spinal_Manipulation_F_5
                    EW.Write("F")

                Case C_ID_Spinal_Manipulation_G_6
                    EW.Write("G")

                Case C_ID_Spinal_Manipulation_M_7
                    EW.Write("M")

            End Select
            ' Four more separators put the Y/N x-ray flag in element 12.
            If lXRay = True Then
                EW.Write("****Y~")
            Else
                EW.Write("****N~")
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Writes an HL hierarchy segment: its own ID, its parent's ID, the level code, and whether
    ''' child levels follow.
    ''' </summary>
    Public Class Section_HL
        Public MyParent As ElectronicFileData
        Public cID As String
        Public cParentID As String
        Public cLevelCode As String
        Public lIsChild As Boolean
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section HL " & Me.cID & " " & NameObj & " ---")

            ' Names are compared trimmed and upper-cased. An "OINSUREDSYS_HL" section takes
            ' nParentHLID as its parent and stores its own ID, which must be numeric for CInt, in
            ' nInsuredSysParentId.
            If NameObj.ToString.Trim.ToUpper = "OINSUREDSYS_HL" Then
                cParentID = nParentHLID.ToString
                nInsuredSysParentId = CInt(cID)
            End If
            ' An "INSUREDSYS" section takes the ID saved by the "OINSUREDSYS_HL" section as its
            ' parent, so that section must be written first.
            If NameObj.ToString.Trim.ToUpper = "INSUREDSYS" Then
                cParentID = nInsuredSysParentId.ToString
            End If


            ' Any cParentID set by the two name checks above overrides the value the caller
            ' assigned.
            EW.Write("HL*")
            EW.Write(Me.cID & "*")
            EW.Write(Me.cParentID & "*")
            EW.Write(Me.cLevelCode & "*")
            ' "1" tells the reader that child HL levels follow this one, and "0" that none do.
            If lIsChild = True Then
                EW.Write("1~")
            Else
                EW.Write("0~")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes the GE trailer that closes the functional group opened by Section_GS.
    ''' </summary>
    Public Class Section_GE
        Public MyParent As ElectronicFileData
        Public nSetsNumber As Integer = 1
        Public cFunctionalGroupID As String
        Public GroupControlNumber As String
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            Me.MyParent = lMyParent
            Me.NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section GE: " & NameObj & " ---")
            EW.Write("GE*")
            EW.Write(nSetsNumber.ToString & "*")
            ' An empty control number leaves the last element blank, which writes "GE*1*~" with
            ' the default count.
            If GroupControlNumber <> "" Then
                EW.Write(Me.GroupControlNumber & "~")
            Else
                EW.Write("~")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes the GS header for the "HC" functional group, carrying the sender, receiver, date,
    ''' time, control number and version string.
    ''' </summary>
    Public Class Section_GS
        Public MyParent As ElectronicFileData
        Public MedicareSubmitter As String
        Public cReceiverID As String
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
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' The count is incremented only if it is already non-zero, so a GS written right after
            ' ISA on a fresh file shares label number 0.
            If MyParent.SectionCount <> 0 Then
                MyParent.SectionCount += 1
            End If
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section GS: " & NameObj & " ---")
            EW.Write("GS*")
            EW.Write("HC*")

            ' A non-blank SendCode replaces MedicareSubmitter as the sender when IsSendCode is
            ' set. Because And evaluates both sides, SendCode must not be Nothing.
            If IsSendCode = True And SendCode.Trim <> "" Then
                EW.Write(SendCode & "*")
            Else
                EW.Write(MedicareSubmitter & "*")
            End If
            EW.Write(Me.cReceiverID & "*")
            ' Four-digit year here, unlike ISA's yyMMdd. An unset date writes zeros in both the
            ' date and time elements.
            If dDate = #12/30/1899# Then
                EW.Write("00000000*")
            Else
                EW.Write(dDate.ToString("yyyyMMdd") & "*")
            End If
            If dDate = #12/30/1899# Then
                EW.Write("0000*")
            Else
                EW.Write(dDate.ToString("HHmm") & "*")
            End If
            ' The control number element, with its separator, is written only when
            ' GroupControlNumber is not empty.
            If GroupControlNumber <> "" Then
                EW.Write(Me.GroupControlNumber & "*")
            End If
            ' Fixed agency code and version string close the segment.
            EW.Write("X*")
            EW.Write("005010X223A2~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes an LX service-line counter segment.
    ''' </summary>
    Public Class Section_LX
        Public MyParent As ElectronicFileData
        Public nNumber As Integer
        ''' <summary>
        ''' Shared by every instance in the process, and nothing in this class resets it, so
        ''' numbering continues across all LX sections created.
        ''' </summary>
        Public Shared nCounter As Integer
        Public NameObj As String = ""
        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            ' The number is fixed when the object is created, so LX values follow construction
            ' order, not the order of Write calls.
            nCounter += 1
            nNumber = nCounter
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section LX: " & NameObj & " ---")
            EW.Write("LX*")
            EW.Write(nNumber.ToString & "~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes an NM1 name segment. nType picks either a self-contained layout or the generic
    ''' layout, which has name fields, an ID qualifier and an ID.
    ''' </summary>
    Public Class Section_NM1
        Public MyParent As ElectronicFileData
        Public nType As EntityIdentifierCode
        Public cCustomType As String = ""
        Public cLastName As String = ""
        Public cFirstName As String = ""
        Public cMiddleName As String = ""
        Public nCodeID As CodeID
        Public cID As String = ""
        Public cIdentificationCode As String = "" '65 position of NM109
        Public NameObj As String = ""
        Public NPICode As String = ""
        Public NPILicense As String = ""
        Public Name33 As String = ""
        Public LicType As Integer = 0
        Public Id As Integer = 0
        Public IdEnity As Integer = 0
        Public IsCompany As Boolean = False
        Public CompanyName As String = ""
        Public ProvNPIInsur As String = ""
        Public ProvBillNPIInsur As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            ' New instances default to Custom, so cCustomType supplies the entity code unless the
            ' caller changes nType.
            nType = EntityIdentifierCode.Custom
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim s As String = ""

            ' NoValue writes nothing and leaves SectionCount unchanged, so callers can keep an
            ' unused name section in place.
            If Me.nType = EntityIdentifierCode.NoValue Then
                Exit Sub
            End If
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section NM1:" & NameObj & " ---")
            ' The types handled in this block write their whole segment and return; every other
            ' type continues to the generic layout below.
            Select Case Me.nType
                Case EntityIdentifierCode.NoValue
                    Exit Sub
                ' Patient: the first name is written only if non-blank. A middle name adds its own
                ' "*", so a missing first name still leaves an empty element before it.
                Case EntityIdentifierCode.Patient
                    s = "NM1*QC*1*"
                    s &= Me.cLastName & "*"
                    EW.Write(s)
                    If Me.cFirstName.Trim.Length > 0 Then
                        EW.Write(cFirstName)
                    End If
                    If cMiddleName.Trim.Length > 0 Then
                        EW.Write("*")
                        EW.Write(cMiddleName)
                    End If
                    EW.Write("~")
                    Exit Sub
                ' Referring provider: the string is built in full, then up to two trailing
                ' separators are trimmed.
                Case EntityIdentifierCode.ReferringProvider
                    s = "NM1*DN*1*"
                    s &= Me.cLastName & "*"
                    If Me.cFirstName.Trim.Length > 0 Then
                        s &= Me.cFirstName & "*"
                    Else
                        s &= "*"
                    End If
                    If Me.cMiddleName.Trim.Length > 0 Then
                        s &= Me.cMiddleName & "*"
                    Else
                        s &= "*"
                    End If
                    Select Case nCodeID
                        Case CodeID.BillingProviderEIN
                            s &= "24*" & cID & "*"
                        Case CodeID.BillingProviderSSN
                            s &= "34*" & cID & "*"
                        Case CodeID.IsNPICode
                            s &= "**XX*" & NPICode
                        Case CodeID.NONE
                        Case Else
                            mse("Er455:" & nCodeID.ToString)
                    End Select
                    ' With CodeID.BillingProviderEIN and both first and middle names,
                    ' "...MID*24*ID*" loses one "*" and the second check leaves it as it is. With
                    ' NONE and no first or middle name, "LAST***" is trimmed to "LAST*".
                    If Right(s, 1) = "*" Then
                        s = s.Substring(0, s.Length - 1)
                    End If
                    If Right(s, 1) = "*" Then
                        s = s.Substring(0, s.Length - 1)
                    End If

                    s &= "~"
                    EW.Write(s)
                    Exit Sub
                ' Supervising provider always writes the "XX" qualifier; the NPI follows only when
                ' it is non-blank.
                Case EntityIdentifierCode.SupervisingProvider
                    s = "NM1*DQ*1*"
                    s &= Me.cLastName & "*"
                    If Me.cFirstName.Trim.Length > 0 Then
                        s &= Me.cFirstName & "*"
                    Else
                        s &= "*"
                    End If
                    If Me.cMiddleName.Trim.Length > 0 Then
                        s &= Me.cMiddleName & "*"
                    Else
                        s &= "*"
                    End If
                    s &= "**XX"
                    If Me.NPICode.Trim.Length > 0 Then
                        s &= "*" & NPICode & "~"
                    Else
                        s &= "~"
                    End If
                    EW.Write(s)
                    Exit Sub
                ' Facility is an organization (entity type 2). Five separators after the name
                ' place "XX" in element 8 and the NPI in element 9.
                Case EntityIdentifierCode.Facility
                    EW.Write("NM1*")
                    EW.Write("77*")
                    EW.Write("2*")
                    If NPICode.Trim = "" Then
                        EW.Write(cLastName & "~")
                    Else
                        EW.Write(cLastName & "*****XX*" & NPICode & "~")
                    End If
                    Exit Sub
                ' Guarantor writes the last and first names untrimmed, with no ID elements.
                Case EntityIdentifierCode.Guarantor
                    EW.Write("NM1*")
                    EW.Write("QD*")
                    EW.Write("1*")
                    EW.Write(Me.cLastName & "*")
                    EW.Write(Me.cFirstName & "~")
                    Exit Sub
                ' Pay-to address writes only the entity code and type. The address itself comes
                ' from separate N3 and N4 sections.
                Case EntityIdentifierCode.ProviderPayToAddress
                    EW.Write("NM1*")
                    EW.Write("87")
                    EW.Write("*")
                    EW.Write("2")
                    EW.Write("~")
                    Exit Sub
                ' Attending, operating and other providers share one layout: last, first, four
                ' separators, then "XX" and the NPI, which is written even when blank.
                Case EntityIdentifierCode.AttendingProvider
                    EW.Write("NM1*")
                    EW.Write("71*")
                    EW.Write("1*")
                    EW.Write(cLastName)
                    EW.Write("*")
                    EW.Write(cFirstName)
                    EW.Write("****XX*")
                    EW.Write(NPICode)
                    EW.Write("~")
                    Exit Sub
                Case EntityIdentifierCode.OperatingProvider
                    EW.Write("NM1*")
                    EW.Write("72*")
                    EW.Write("1*")
                    EW.Write(cLastName)
                    EW.Write("*")
                    EW.Write(cFirstName)
                    EW.Write("****XX*")
                    EW.Write(NPICode)
                    EW.Write("~")
                    Exit Sub
                Case EntityIdentifierCode.OtherProvider
                    EW.Write("NM1*")
                    EW.Write("ZZ*")
                    EW.Write("1*")
                    EW.Write(cLastName)
                    EW.Write("*")
                    EW.Write(cFirstName)
                    EW.Write("****XX*")
                    EW.Write(NPICode)
                    EW.Write("~")
                    Exit Sub
            End Select


            ' Generic layout: entity code and type first, then the name block, the ID qualifier
            ' and cID.
            EW.Write("NM1*")
            Select Case nType
                Case EntityIdentifierCode.BillingProvider
                    EW.Write("85*")
                    ' A billing provider is a person (type 1) only when IdEnity is C_ID_EMPTY or
                    ' C_ID_PERSON and IsCompany is False; any other combination gives type 2.
                    If (IdEnity = C_ID_EMPTY Or IdEnity = C_ID_PERSON) And IsCompany = False Then
                        EW.Write("1*")
                    Else
                        EW.Write("2*")
                    End If
                ' Custom writes cCustomType as the entity code, always with organization type 2.
                Case EntityIdentifierCode.Custom
                    EW.Write(Me.cCustomType & "*")
                    EW.Write("2*")
                ' PW writes only the entity code and type, then returns without a name.
                Case EntityIdentifierCode.PW
                    EW.Write("PW*")
                    EW.Write("2")
                    EW.Write("~")
                    Exit Sub
                ' TYPE45 writes one name element, either the company name or "Last First" trimmed
                ' and joined by a space, then returns.
                Case EntityIdentifierCode.TYPE45
                    EW.Write("45*")
                    EW.Write("2*")
                    If IsCompany Then
                        EW.Write(CompanyName)
                    Else
                        EW.Write(Me.cLastName.Trim & " " & Me.cFirstName.Trim & "")
                    End If
                    EW.Write("~")
                    Exit Sub
                Case EntityIdentifierCode.Insured
                    EW.Write("IL*")
                    EW.Write("1*")
                Case EntityIdentifierCode.Payer_PR2
                    EW.Write("PR*")
                    EW.Write("2*")
                Case EntityIdentifierCode.ReferringProvider
                    EW.Write("DN*")
                    EW.Write("1*")
                Case EntityIdentifierCode.Submitter
                    EW.Write("41*")
                    EW.Write("2*")
            End Select

            ' Every branch leaves the qualifier at element 8. A single name plus five separators
            ' gives 3+5, and last, first and middle plus three separators give 5+3.
            If IsCompany = True Then
                If CompanyName.Trim <> "" Then
                    EW.Write(CompanyName.Trim & "*****")
                ElseIf Name33 = "" Then
                    EW.Write(Me.cLastName & "*" & Me.cFirstName & "*" & Me.cMiddleName & "***")
                Else
                    EW.Write(Name33 & "*****")
                End If
            Else
                If Name33 = "" Then
                    EW.Write(Me.cLastName & "*" & Me.cFirstName & "*" & Me.cMiddleName & "***")
                Else
                    EW.Write(Name33 & "*****")
                End If
            End If

            ' Qualifiers that end with "*" expect cID in the next element. The XX cases write
            ' their NPI directly, and cID is still appended after it if non-blank.
            Select Case nCodeID
                Case CodeID.BillingProviderEIN
                    EW.Write("24*")
                Case CodeID.BillingProviderSSN
                    EW.Write("34*")
                Case CodeID.IsNPICode
                    EW.Write("XX*" & Me.NPICode)
                Case CodeID.ProvNPIInsur
                    EW.Write("XX*" & Me.ProvNPIInsur)
                Case CodeID.ProvBillNPIInsur
                    EW.Write("XX*" & Me.ProvBillNPIInsur)
                Case CodeID.InsuredSSN_MI
                    EW.Write("MI*")
                Case CodeID.MemberIdentificationNumber
                    EW.Write("MI*")
                ' With PayerID, a non-blank cIdentificationCode and a non-blank cID are written
                ' back to back in the same element.
                Case CodeID.PayerID
                    EW.Write("PI*")
                    If cIdentificationCode.Trim.Length > 0 Then
                        EW.Write(cIdentificationCode)
                    End If
                ' With no cID, a lone "*" is written instead of the "46" qualifier, and the
                ' segment ends there.
                Case CodeID.ReceiverID
                    If cID.Trim.Length = 0 Then
                        EW.Write("*")
                    Else
                        EW.Write("46" & "*")
                    End If
                Case CodeID.SubmitterID
                    If cID.Trim.Length = 0 Then
                        EW.Write("*")
                    Else
                        EW.Write("46*")
                    End If
            End Select
            ' cID is written untrimmed, but only when it contains something other than spaces.
            If cID.Trim.Length <> 0 Then
                EW.Write(cID)
            End If
            EW.Write("~")
        End Sub
    End Class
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
            If Me.nType = EntityIdentifierCode.NoValue Then
                Exit Sub
            End If
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N3: " & NameObj & " ---")
            EW.Write("N3*")
            ' A blank first line becomes two spaces so the element is not empty.
            If cAddress1.Trim.Length > 0 Then
                EW.Write(cAddress1.Trim)
            Else
                EW.Write("  ")
            End If
            If cAddress2.Trim.Length > 0 Then
                EW.Write("*")
                EW.Write(cAddress2)
            End If
            EW.Write("~")
        End Sub
    End Class


    ''' <summary>
    ''' Writes an N4 segment with city, state, and ZIP joined to its extension.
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
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Custom
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            If Me.nType = EntityIdentifierCode.NoValue Then
                Exit Sub
            End If
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N4: " & NameObj & " ---")
            EW.Write("N4*")
            ' A blank city becomes three spaces and a blank state becomes two, so neither element
            ' is empty.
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
            ' ZIP and extension are joined with no hyphen, so "12345" and "6789" give "123456789".
            ' A blank ZIP leaves the element empty and also drops the extension.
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
    ''' Writes a LIN segment that carries the drug code.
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
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section LIN: " & NameObj & " ---")
            ' The empty first element puts the "N4" qualifier in element 2 and NDCNumber,
            ' untrimmed, in element 3.
            EW.Write("LIN")
            EW.Write("*")
            EW.Write("*")
            EW.Write("N4")
            EW.Write("*")
            EW.Write(NDCNumber)
            EW.Write("~")
        End Sub
    End Class
    ''' <summary>
    ''' Writes a CTP segment with the drug quantity and its unit of measure.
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
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CTP: " & NameObj & " ---")
            ' Four separators put the quantity in element 4 and Measurement in element 5.
            EW.Write("CTP")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            EW.Write("*")
            ' A blank Units defaults to a quantity of 1.
            If Units.Trim.Length = 0 Then
                EW.Write("1*")
            Else
                EW.Write(Units.Trim & "*")
            End If
            EW.Write(Measurement)
            EW.Write("~")
        End Sub
    End Class

    Partial Public Class Section_CR1
        ''' <summary>
        ''' Holds values for a CR1 transport section; no Write method is shown here. Decimal fields
        ''' set to Nothing start at 0.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Weight As Decimal = Nothing
        Public TransportCode As String = ""
        Public TransportCodeReason As String = ""
        Public Miles As Decimal = Nothing
        Public RoundTripDesc As String = ""
        Public StretcherDesc As String = ""
        Public IsCompany As Boolean = False
        Public Sub New(lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

    End Class


#End Region
End Class
