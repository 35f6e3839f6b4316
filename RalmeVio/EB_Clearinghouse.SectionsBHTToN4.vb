' Builds the text of individual X12 segments for an electronic claim file, with one nested class
' per segment type. Each class holds its values in public fields that the caller sets, and its
' Write method emits them through the ExportDataWriter. Every Write first sends a numbered label
' line through EW.WriteSec, then writes the segment through EW.Write, using "*" between elements
' and "~" to end it. The label number comes from SectionCount on the ElectronicFileData passed to
' every constructor, so the order in which the caller invokes Write decides the numbering. A date
' of 1/1/1900 means no date and is written as zeros, while Section_HL and Section_LX also rely on
' state kept outside the instance.
Partial Public Class EB_Clearinghouse
    Public Class Section_BHT
        ''' <summary>
        ''' Owner of the running SectionCount, which each section below reads for its label line and
        ''' mostly increments before writing.
        ''' </summary>
        Public MyParent As ElectronicFileData
        Public nTransactionType As TransactionType
        Public dDate As Date
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section BHT: " + NameObj + " ---")
            EW.Write("BHT*")
            EW.Write("0019*")
            EW.Write("00*")
            ' Hour, minute and second are joined without zero padding, so 9:05:07 gives "957"
            ' while 14:30:45 gives "143045"; the element's width therefore varies with the time of
            ' day.
            EW.Write(DateTime.Now.Hour.ToString.Trim + DateTime.Now.Minute.ToString.Trim + DateTime.Now.Second.ToString.Trim + "*")
            ' 1/1/1900 marks an unset date; it yields zero-filled date and time elements with the
            ' same widths as the formatted ones.
            If dDate = #1/1/1900# Then
                EW.Write("00000000*")
                EW.Write("000000*")
            Else
                EW.Write(dDate.ToString("yyyyMMdd") & "*")
                EW.Write(dDate.ToString("HHmmss") & "*")
            End If
            EW.Write("CH~")
        End Sub

    End Class

    Public Class Section_CAS
        Public MyParent As ElectronicFileData
        Public nAmount As Decimal
        Public NameObj As String = ""
        Public payType As PayType
        Public CAS_Type As CAS_Type

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section CAS: " + NameObj + " ---")
            EW.Write("CAS*")
            ' Only CO is picked explicitly; any other CAS_Type, including an unset field, falls
            ' back to PR.
            Select Case Me.CAS_Type
                Case CAS_Type.ContractualObligation_CO
                    EW.Write("CO*")
                Case CAS_Type.PatientResponsibilty_PR
                    EW.Write("PR*")
                Case Else
                    EW.Write("PR*")
            End Select

            ' A payType outside these three writes neither a code nor a separator, so the amount
            ' follows "PR*" or "CO*" directly.
            Select Case payType
                Case PayType.ClaimAdjustment
                    EW.Write("3*")
                Case PayType.PrimaryPay
                    EW.Write("2*")
                Case PayType.ContractualObligations
                    EW.Write("45*")
            End Select

            ' The amount is the last element and carries no trailing separator. The zero-display
            ' setting passed here is the service-line one, whereas CLM passes the claim-level one.
            EW.Write(GetMoneyString2(nAmount, IsShowZeroOnServiceLineLevel))
            EW.Write("~")
        End Sub
    End Class

    Public Class Section_CLM
        Public MyParent As ElectronicFileData
        Public cPAN As String
        Public nClaimNumber As Integer = 0
        Public dAmount As Decimal
        Public dMinutCharg As Decimal
        Public nMinInUnits As Decimal
        Public cPlaceOfServiceCode As String
        Public bSignatureOnFile As Boolean
        Public bAccepted As Boolean
        Public nConditionReleated As Integer = -1
        Public cState As String
        Public NameObj As String = ""
        Public IsClaimId As Boolean = False
        Public sClaimId As String = ""
        Public cStartChar As String = ""
        Public bIsRemoveSlash As Boolean = False
        ''' <summary>
        ''' Must hold a row with a PB33 column before Write runs, because Write reads it with no
        ''' check for Nothing.
        ''' </summary>
        Public rwBilledInsur As DataRow = Nothing
        ''' <summary>
        ''' -1 means no delay code; only the value 11 produces any output.
        ''' </summary>
        Public nDelayCode As Integer = -1
        ''' <summary>
        ''' Written as the third component after the place of service, so place "11" with frequency
        ''' 1 gives "11::1".
        ''' </summary>
        Public nClaimFreqCode As Integer = 1

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section CLM: " + NameObj + " ---")
            EW.Write("CLM*")

            ' The claim id replaces the account/number pair only when IsClaimId is set and
            ' sClaimId is not blank. cStartChar is trimmed and prefixed, so "X" and "77" give
            ' "X77*".
            If IsClaimId And sClaimId.Trim <> "" Then
                EW.Write(cStartChar.Trim + sClaimId & "*")
            Else
                ' Otherwise cPAN "ABC" and claim number 12 give "ABC/12*", or "ABC12*" when
                ' bIsRemoveSlash is set.
                If bIsRemoveSlash Then
                    EW.Write(cPAN + nClaimNumber.ToString & "*")
                Else
                    EW.Write(cPAN & "/" & nClaimNumber.ToString & "*")
                End If
            End If

            Dim val As String = GetMoneyString2(dAmount, IsShowZeroOnClaimLevel)
            EW.Write(val & "*")
            ' Two empty elements sit between the amount and the place-of-service composite.
            EW.Write("*")
            EW.Write("*")
            EW.Write(cPlaceOfServiceCode & "::")
            EW.Write(nClaimFreqCode.ToString)
            EW.Write("*")

            If bSignatureOnFile Then : EW.Write("Y*") : Else : EW.Write("N*") : End If

            Dim bIsMMedSurg As Boolean = False
            ' CInt throws if the row is Nothing or PB33 holds DBNull. A PB33 value of 7 switches
            ' the non-accepted branch to the C codes.
            If CInt(rwBilledInsur("PB33")) = 7 Then bIsMMedSurg = True

            ' Accepted writes "A*Y*Y*B". Not accepted writes "A*N*Y*B", or "C*N*Y*C" when PB33 is
            ' 7. The last value has no trailing separator, so the related-cause and delay parts
            ' supply their own leading "*".
            If bAccepted Then
                EW.Write("A*") : EW.Write("Y*") : EW.Write("Y*") : EW.Write("B")
            Else
                If bIsMMedSurg Then : EW.Write("C*") : Else : EW.Write("A*") : End If
                EW.Write("N*") : EW.Write("Y*")
                If bIsMMedSurg Then : EW.Write("C") : Else : EW.Write("B") : End If
            End If
            ' Records whether a related-cause element was added, because that changes how many
            ' separators the delay code needs.
            Dim bRelatedCause As Boolean = True
            ' Matched against IDs held in DM.Clacon; -1 or any unmatched value adds nothing.
            Select Case nConditionReleated
                Case DM.Clacon.oAutoAccident.ID
                    EW.Write("*AA")
                    ' A nonblank state becomes the fourth component, e.g. "*AA:::NY". cState must
                    ' not be Nothing when the condition is an auto accident.
                    If cState.Trim.Length > 0 Then
                        EW.Write(":::")
                        EW.Write(cState)
                    End If
                Case DM.Clacon.oAnotherParty.ID : EW.Write("*AP")
                Case DM.Clacon.oOtherAccident.ID : EW.Write("*OA")
                Case DM.Clacon.oEmployment.ID : EW.Write("*EM")
                Case Else : bRelatedCause = False
            End Select
            Select Case nDelayCode
                ' Delay code 11 goes in CLM20, nine separators after a related cause in CLM11 and
                ' ten after CLM10. Any other delay code writes nothing.
                Case 11 : EW.Write(If(bRelatedCause, "*********11", "**********11"))
            End Select
            EW.Write("~")
        End Sub
    End Class

    Public Class Section_DMG
        Public MyParent As ElectronicFileData
        Public cSex As String
        Public dBirthday As Date
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section DMG: " + NameObj + " ---")
            EW.Write("DMG*")
            EW.Write("D8*")
            ' An unset birthday writes eight zeros; cSex is written exactly as given and closes
            ' the segment.
            If dBirthday = #1/1/1900# Then
                EW.Write("00000000*")
            Else
                EW.Write(dBirthday.ToString("yyyyMMdd") & "*")
            End If
            EW.Write(cSex & "~")
        End Sub
    End Class

    Public Class Section_DTP
        Public MyParent As ElectronicFileData
        Public dDate As Date
        Public dDate2 As Date
        Public nType As DTP_Type
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section DTP: " + NameObj + " ---")
            ' Only ServiceDate can be written as a date range; every other type uses a single
            ' date.
            Dim bIsRange As Boolean = False
            EW.Write("DTP*")
            ' An nType not listed writes no qualifier, so "DTP*" is followed directly by the
            ' format code. ClaimsDate and Admission share the same qualifier.
            Select Case nType
                Case DTP_Type.ClaimsDate : EW.Write("435*")
                Case DTP_Type.ServiceDate
                    EW.Write("472*")
                    bIsRange = True
                Case DTP_Type.Admission : EW.Write("435*")
                Case DTP_Type.Discharge : EW.Write("096*")
                Case DTP_Type.DateFirstDate : EW.Write("438*")
                Case DTP_Type.DateAcuteMan : EW.Write("453*")
                Case DTP_Type.DateLastSeen : EW.Write("304*")
                Case DTP_Type.DateCurIllness : EW.Write("454*")
                Case DTP_Type.LocDate : EW.Write("439*")
                Case DTP_Type.PrimaryPaid : EW.Write("573*")
            End Select
            ' A range needs a ServiceDate whose two dates differ and whose end date is set. Equal
            ' dates or an unset end fall through to a single D8 date taken from dDate.
            If bIsRange And dDate <> dDate2 And dDate2 <> #1/1/1900# Then
                EW.Write("RD8*")
                ' An unset start date is written as zeros while the end date still prints, giving
                ' "RD8*00000000-" followed by the end date.
                If dDate = #1/1/1900# Then
                    EW.Write("00000000-")
                Else
                    EW.Write(dDate.ToString("yyyyMMdd") & "-")
                End If
                If dDate2 = #1/1/1900# Then
                    EW.Write("00000000~")
                Else
                    EW.Write(dDate2.ToString("yyyyMMdd") & "~")
                End If
            Else
                EW.Write("D8*")
                If dDate = #1/1/1900# Then
                    EW.Write("00000000~")
                Else
                    EW.Write(dDate.ToString("yyyyMMdd") & "~")
                End If
            End If

        End Sub
    End Class

    Public Class Section_IEA
        Public MyParent As ElectronicFileData
        Public nGroupsNumber As Integer = 1
        Public FileTimeNum As String
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section IEA: " + NameObj + " ---")
            EW.Write("IEA*")
            ' nGroupsNumber defaults to 1 unless the caller sets it.
            EW.Write(nGroupsNumber.ToString & "*")
            ' FileTimeNum is also written by Section_ISA after its version element, so the two
            ' agree only when both objects are given the same string.
            EW.Write(FileTimeNum & "~")
        End Sub
    End Class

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
            ' ISA does not increment SectionCount, so its label shows the current count, which is
            ' 0 when ISA is written first on a fresh file.
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section ISA: " + NameObj + " ---")
            EW.Write("ISA*")
            EW.Write("00*")
            ' Ten spaces fill each of the two fixed-width blank elements.
            EW.Write("          *")
            EW.Write("00*")
            EW.Write("          *")
            EW.Write("ZZ*")
            ' PadRight(15) widens short values to the fixed width but does not cut longer ones. A
            ' Nothing value throws here.
            EW.Write(MedicareSubmitter.PadRight(15) & "*")
            ' A blank ISA07 falls back to "ZZ"; otherwise ISA07 is written as given. ISA07 has no
            ' default, so it must be set before Write or Trim throws.
            If ISA07.Trim = "" Then
                EW.Write("ZZ*")
            Else
                EW.Write(ISA07)
                EW.Write("*")
            End If
            EW.Write(cReceiverID.PadRight(15) & "*")
            If dDate = #1/1/1900# Then
                EW.Write("000000*")
                EW.Write("0000*")
            Else
                ' The year has two digits here, against four digits in GS and BHT.
                EW.Write(dDate.ToString("yyMMdd") & "*")
                EW.Write(dDate.ToString("HHmm") & "*")
            End If
            EW.Write("U*")
            EW.Write("00401*")
            EW.Write(FileTimeNum & "*")
            EW.Write("1*")
            ' Any other usage indicator writes no element at all, so ":" follows "1*" directly.
            Select Case nUsageIndicator
                Case C_ID_MEDTYPEPRODUCTION : EW.Write("P*")
                Case C_ID_MEDTYPETESTDATA : EW.Write("T*")
            End Select
            EW.Write(":~")
        End Sub
    End Class

    Public Class Section_HI
        Public MyParent As ElectronicFileData
        Public cDiagnosisCodes As String
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section HI: " + NameObj + " ---")
            EW.Write("HI*")
            ' cDiagnosisCodes is appended straight after "BK" with no separator, so the caller's
            ' string must supply the component separator and any further codes.
            EW.Write("BK")
            EW.Write(cDiagnosisCodes & "~")
        End Sub
    End Class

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
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section Acute Condition: " + NameObj + " ---")
            ' Eight separators put the condition letter in the eighth element, and the four
            ' further separators below put the X-ray flag in the twelfth.
            EW.Write("CR2********")
            ' An nCondIndex that matches no constant leaves the eighth element empty.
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
            If lXRay Then
                EW.Write("****Y~")
            Else
                EW.Write("****N~")
            End If
        End Sub
    End Class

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
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section HL " & cID & " " + NameObj + " ---")
            ' For the object named oInsuredSys_HL (case-insensitive), the parent is replaced by
            ' nParentHLID and this section's own cID is saved in nInsuredSysParentId. cID must
            ' then be numeric, or CInt throws.
            If NameObj.ToString.Trim.ToUpper = "OINSUREDSYS_HL" Then
                cParentID = nParentHLID.ToString
                nInsuredSysParentId = CInt(cID)
            End If
            ' A section named InsuredSys takes the saved id as its parent, so it picks up the
            ' right value only if it is written after the oInsuredSys_HL section.
            If NameObj.ToString.Trim.ToUpper = "INSUREDSYS" Then
                cParentID = nInsuredSysParentId.ToString
            End If
            EW.Write("HL*")
            EW.Write(cID & "*")
            EW.Write(cParentID & "*")
            EW.Write(cLevelCode & "*")
            ' lIsChild ends the segment with 1, otherwise with 0.
            If lIsChild Then EW.Write("1~") Else EW.Write("0~")
        End Sub
    End Class

    Public Class Section_GE
        Public MyParent As ElectronicFileData
        Public nSetsNumber As Integer = 1
        Public cFunctionalGroupID As String
        Public GroupControlNumber As String
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section GE: " + NameObj + " ---")
            EW.Write("GE*")
            EW.Write(nSetsNumber.ToString & "*")
            ' An empty control number leaves the last element blank, e.g. "GE*1*~". A Nothing
            ' value compares equal to "" in Visual Basic and takes the same path.
            If GroupControlNumber = "" Then
                EW.Write("~")
            Else
                EW.Write(GroupControlNumber & "~")
            End If
        End Sub
    End Class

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
            ' The count advances only when it is already nonzero. On a fresh file ISA and GS
            ' therefore both carry label 0, and the first incrementing section becomes 1.
            If MyParent.SectionCount <> 0 Then MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section GS: " + NameObj + " ---")

            EW.Write("GS*")
            EW.Write("HC*")
            ' And evaluates both sides, so SendCode.Trim runs even when IsSendCode is False;
            ' SendCode must therefore never be Nothing. It replaces MedicareSubmitter only when
            ' the flag is set and SendCode is not blank.
            If IsSendCode And SendCode.Trim <> "" Then
                EW.Write(SendCode & "*")
            Else
                EW.Write(MedicareSubmitter & "*")
            End If
            EW.Write(cReceiverID & "*")
            ' An unset date writes eight zeros and four zeros, matching the yyyyMMdd and HHmm
            ' widths used otherwise.
            If dDate = #1/1/1900# Then
                EW.Write("00000000*")
                EW.Write("0000*")
            Else
                EW.Write(dDate.ToString("yyyyMMdd") & "*")
                EW.Write(dDate.ToString("HHmm") & "*")
            End If
            ' The control number is written only when nonempty, and no placeholder separator takes
            ' its place, so "X" moves up one position when it is empty.
            If GroupControlNumber <> "" Then EW.Write(GroupControlNumber & "*")
            EW.Write("X*")
            EW.Write("004010X098A1~")
        End Sub
    End Class

    Public Class Section_LX
        Public MyParent As ElectronicFileData
        Public nNumber As Integer
        ''' <summary>
        ''' Shared by every instance; each construction advances it, and nothing here resets it, so
        ''' numbers keep rising across all LX sections built in the process.
        ''' </summary>
        Public Shared nCounter As Integer
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            nCounter += 1
            ' The number is fixed at construction, so LX numbers follow creation order rather than
            ' write order.
            nNumber = nCounter
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section LX: " + NameObj + " ---")
            EW.Write("LX*")
            EW.Write(nNumber.ToString & "~")
        End Sub
    End Class

    Public Class Section_NM1
        Public MyParent As ElectronicFileData
        Public nType As EntityIdentifierCode
        Public cCustomType As String = ""
        Public cLastName As String = ""
        Public cFirstName As String = ""
        Public cMiddleName As String = ""
        Public nCodeID As CodeID = CodeID.NONE
        Public cID As String = ""
        Public cIdentificationCode As String = ""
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
            ' Defaults to Custom, which writes cCustomType as the entity code; NoValue must be set
            ' explicitly to suppress the segment.
            nType = EntityIdentifierCode.Custom
            cID = ""
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            Dim sData As String = ""
            ' Returns before the counter is incremented, so a suppressed NM1 uses up no section
            ' number.
            If nType = EntityIdentifierCode.NoValue Then Exit Sub
            MyParent.SectionCount += 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString + ". Section NM1:" + NameObj + " ---")

            Select Case nType
                Case EntityIdentifierCode.NoValue
                    Exit Sub
                Case EntityIdentifierCode.Patient
                    ' Names keep fixed positions, with empty elements for a blank first or middle
                    ' name. With no middle name and id 123 the result is
                    ' "NM1*QC*1*LAST*FIRST****MI*123~".
                    sData = "NM1*" & "QC" & "*1*"
                    sData = sData & cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then sData = sData & cFirstName & "*" Else sData = sData & "*"
                    If cMiddleName.Trim.Length > 0 Then sData = sData & cMiddleName & "*" Else sData = sData & "*"
                    sData = sData & "**MI*" & cID & "~"
                    EW.Write(sData)
                Case EntityIdentifierCode.ReferringProvider
                    sData = "NM1*" & "DN" & "*1*"
                    sData = sData & cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then sData = sData & cFirstName & "*" Else sData = sData & "*"
                    If cMiddleName.Trim.Length > 0 Then sData = sData & cMiddleName & "*" Else sData = sData & "*"
                    ' Only the EIN, SSN and NPI code types add an identifier. NONE adds nothing,
                    ' and any other type calls mse with the code name and then carries on.
                    Select Case nCodeID
                        Case CodeID.BillingProviderEIN
                            sData = sData & "24*" & cID & "*"
                        Case CodeID.BillingProviderSSN
                            sData = sData & "34*" & cID & "*"
                        Case CodeID.IsNPICode
                            sData = sData & "**XX*" & NPICode
                        Case CodeID.NONE
                        Case Else
                            mse("Er455:" + nCodeID.ToString)
                    End Select

                    ' Up to two trailing separators are dropped. With NONE and no middle name,
                    ' "NM1*DN*1*LAST*FIRST**" becomes "NM1*DN*1*LAST*FIRST~"; with EIN, only the
                    ' separator after the id is removed.
                    If Right(sData, 1) = "*" Then sData = sData.Substring(0, sData.Length - 1)
                    If Right(sData, 1) = "*" Then sData = sData.Substring(0, sData.Length - 1)
                    sData = sData & "~"
                    EW.Write(sData)
                Case EntityIdentifierCode.SupervisingProvider
                    sData = "NM1*" & "DQ" & "*1*"
                    sData = sData & cLastName & "*"
                    If cFirstName.Trim.Length > 0 Then sData = sData & cFirstName & "*" Else sData = sData & "*"
                    If cMiddleName.Trim.Length > 0 Then sData = sData & cMiddleName & "*" Else sData = sData & "*"
                    ' The XX qualifier is always written; the NPI follows it only when nonblank.
                    sData = sData & "**XX"
                    If NPICode.Trim.Length > 0 Then
                        sData = sData & "*" & NPICode & "~"
                    Else
                        sData = sData & "~"
                    End If
                    EW.Write(sData)
                Case EntityIdentifierCode.Facility
                    EW.Write("NM1*")
                    EW.Write("FA*")
                    EW.Write("2*")
                    ' Without an NPI the segment ends right after the name. With one, five
                    ' separators put XX and the NPI after the name.
                    If NPICode.Trim = "" Then
                        EW.Write(cLastName & "~")
                    Else
                        EW.Write(cLastName & "*****XX*" & NPICode & "~")
                    End If
                Case EntityIdentifierCode.Guarantor
                    EW.Write("NM1*")
                    EW.Write("QD*")
                    EW.Write("1*")
                    EW.Write(cLastName & "*")
                    EW.Write(cFirstName & "~")
                Case EntityIdentifierCode.ProviderPayToAddress
                    EW.Write("NM1*")
                    EW.Write("87")
                    EW.Write("*")
                    EW.Write("2")
                    EW.Write("~")
                Case Else
                    EW.Write("NM1*")
                    Select Case nType
                        Case EntityIdentifierCode.BillingProvider 'NECESARY
                            EW.Write("85*")
                            ' Entity type 1 is used only for an empty or person entity that is not
                            ' flagged as a company; every other case gets 2.
                            If (IdEnity = C_ID_EMPTY Or IdEnity = C_ID_PERSON) And IsCompany = False Then
                                EW.Write("1*")
                            Else
                                EW.Write("2*")
                            End If
                        Case EntityIdentifierCode.Custom
                            EW.Write(cCustomType & "*")
                            EW.Write("2*")
                        ' PW and TYPE45 write complete segments and return, skipping the shared
                        ' name and identifier steps below.
                        Case EntityIdentifierCode.PW
                            EW.Write("PW*")
                            EW.Write("2")
                            EW.Write("~")
                            Exit Sub
                        Case EntityIdentifierCode.TYPE45
                            EW.Write("45*")
                            EW.Write("2*")
                            If IsCompany = True Then
                                EW.Write(CompanyName)
                            Else
                                EW.Write((cLastName.Trim + " " + cFirstName.Trim))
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
                    ' Builds the name part for the remaining types: a nonblank company name first,
                    ' else Name33 if set, else last, first and middle. Each form pads to the same
                    ' position, e.g. "ACME*****" or "LAST*FIRST*M***".
                    If IsCompany = True AndAlso CompanyName.Trim <> "" Then
                        EW.Write(CompanyName.Trim & "*****")
                    ElseIf Name33 = "" Then
                        EW.Write(cLastName & "*" & cFirstName & "*" & cMiddleName & "***")
                    Else
                        EW.Write(Name33 & "*****")
                    End If

                    ' Writes the qualifier for the id. Some branches also write the id itself here
                    ' (NPI values, payer code), and a nonblank cID below is still appended after
                    ' any of them.
                    Select Case nCodeID
                        Case CodeID.BillingProviderEIN
                            EW.Write("24*")
                        Case CodeID.BillingProviderSSN
                            EW.Write("34*")
                        Case CodeID.IsNPICode
                            EW.Write("XX*" & NPICode)
                        Case CodeID.ProvNPIInsur
                            EW.Write("XX*" + ProvNPIInsur)
                        Case CodeID.ProvBillNPIInsur
                            EW.Write("XX*" + ProvBillNPIInsur)
                        Case CodeID.InsuredSSN_MI, CodeID.MemberIdentificationNumber
                            EW.Write("MI*")
                        Case CodeID.PayerID
                            EW.Write("PI*")
                            If cIdentificationCode.Trim.Length > 0 Then
                                EW.Write(cIdentificationCode)
                            End If
                        Case CodeID.ReceiverID
                            ' For receiver and submitter ids, a blank cID writes a bare separator
                            ' in place of the 46 qualifier.
                            If cID.Trim.Length = 0 Then : EW.Write("*") : Else : EW.Write("46*") : End If
                        Case CodeID.SubmitterID
                            If cID.Trim.Length = 0 Then : EW.Write("*") : Else : EW.Write("46*") : End If
                    End Select
                    ' A nonblank cID is appended after whatever the qualifier step wrote, e.g.
                    ' "MI*" followed by the member id.
                    If cID.Trim.Length = 0 Then
                    Else
                        EW.Write(cID)
                    End If
                    EW.Write("~")
            End Select
        End Sub
    End Class

    Public Class Section_N3
        Public MyParent As ElectronicFileData
        Public cAddress1 As String = ""
        Public cAddress2 As String = ""
        Public NameObj As String = ""
        Public Id As Integer
        Public nType As EntityIdentifierCode

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Custom
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            ' NoValue suppresses the segment before it is counted, just as in NM1.
            If nType = EntityIdentifierCode.NoValue Then Exit Sub
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section N3: " + NameObj + " ---")
            EW.Write("N3*")
            ' A blank first line is written as two spaces so the element is never empty. The
            ' second line and its separator appear only when it is nonblank, and it is written
            ' untrimmed while the first line is trimmed.
            If cAddress1.Trim.Length > 0 Then EW.Write(cAddress1.Trim) Else EW.Write("  ")
            If cAddress2.Trim.Length > 0 Then EW.Write("*") : EW.Write(cAddress2)
            EW.Write("~")
        End Sub
    End Class

    Partial Public Class Section_N4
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
            ' Uses the same Custom default as N3 and NM1, where only NoValue suppresses output.
            nType = EntityIdentifierCode.Custom
        End Sub

    End Class

End Class
