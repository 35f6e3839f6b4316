' Builds the text of an X12 claim interchange one segment at a time, from fields the caller fills
' in before calling Write. Each Section class holds the values of one segment. Its Write method
' emits a header line through EW.WriteSec, then the segment itself through EW.Write, with elements
' separated by asterisks and the segment closed by a tilde. The classes share the running
' SectionCount on the ElectronicFileData held in MyParent, so header numbers follow the order in
' which Write calls happen. ServiceData.Write chains one service line's segments in a fixed order,
' and its helpers build a provider reference segment and total a claim's payments or adjustments
' from the database.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Public Class EB_Clearinghouse2
    Partial Public Class ServiceData

        ''' <summary>
        ''' Builds a REF segment for a referring provider row, choosing the qualifier and identifier
        ''' from the row's IDLICTYPE. Returns Nothing when the row is missing or when LICENSE,
        ''' REFLICENSE and PROVUPIN are all blank after trimming. The IdPriInsPB33Type argument
        ''' takes no part in the result.
        ''' </summary>
        Public Function GetRefData2(ByVal sNameObj As String, ByVal rwReferring As DataRow, ByVal IdPriInsPB33Type As Integer) As Section
            If rwReferring Is Nothing Then Return Nothing

            Dim s As Section
            ' CStr throws on DBNull, so each of these four columns must hold a value for the row
            ' to be usable.
            Dim ProvLiceNumber As String = CStr(rwReferring("LICENSE")).Trim
            Dim ProvRefLicNumber As String = CStr(rwReferring("REFLICENSE")).Trim
            Dim ProvUPIN As String = CStr(rwReferring("PROVUPIN")).Trim
            Dim ProvNPI As String = CStr(rwReferring("PROVNPI")).Trim

            s = Nothing
            ' PROVNPI is read but not checked here, so a row carrying only an NPI still yields
            ' Nothing.
            If ProvLiceNumber = "" And ProvRefLicNumber = "" And ProvUPIN = "" Then Return Nothing

            ' The segment is assembled as two Stringer pieces, the "REF*" prefix and then a
            ' qualifier plus identifier. For example, a Medicare license type with LICENSE "X1"
            ' gives REF*1C*X1~.
            s = New Section(MyParent, sNameObj)
            s.Value.Add("REF*")

            ' Each recognised license type returns at once. The UPIN type uses PROVUPIN, the
            ' commercial type uses REFLICENSE, and every other listed type uses LICENSE.
            If CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdBlueCross Then
                s.Value.Add("1A*" & ProvLiceNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdBlueShield Then
                s.Value.Add("1B*" & ProvLiceNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdMedicaid Then
                s.Value.Add("1D*" & ProvLiceNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdMedicaid9F Then
                s.Value.Add("9F*" & ProvLiceNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdMedicaidZZ Then
                s.Value.Add("ZZ*" & ProvLiceNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdMedicare Then
                s.Value.Add("1C*" & ProvLiceNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdProviderUPIN Then
                s.Value.Add("1G*" & ProvUPIN & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdCommercial Then
                s.Value.Add("G2*" & ProvRefLicNumber & "~")

                Return s
            ElseIf CInt(rwReferring("IDLICTYPE")) = DM.InsTypePB33.IdStateLicense Then
                s.Value.Add("0B*" & ProvLiceNumber & "~")

                Return s
            Else
                ' For an unrecognised license type, the first non-blank identifier wins in this
                ' order: UPIN with 1G, license with 1C, then reference license with G2.
                If ProvUPIN <> "" Then
                    s.Value.Add("1G*" & ProvUPIN & "~")

                    Return s
                ElseIf ProvLiceNumber <> "" Then
                    s.Value.Add("1C*" & ProvLiceNumber & "~")

                    Return s
                ElseIf ProvRefLicNumber <> "" Then
                    s.Value.Add("G2*" & ProvRefLicNumber & "~")

                    Return s
                End If
            End If

            Return s
        End Function

        ''' <summary>
        ''' Emits the segments of one service line in a fixed order and skips any segment object
        ''' that was never created. Headers are numbered as they are written, so changing this order
        ''' changes both the output and the header numbering.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If ServiceSys_LX IsNot Nothing Then ServiceSys_LX.Write(EW)
            If ServiceData_SV1 IsNot Nothing Then ServiceData_SV1.Write(EW)

            If Date_DTP IsNot Nothing Then Date_DTP.Write(EW)
            If OrdProvider IsNot Nothing Then OrdProvider.Write(EW)

            If OrdProvider2 IsNot Nothing Then OrdProvider2.Write(EW)
            If oRenderingProvider IsNot Nothing Then oRenderingProvider.Write(EW)

            ' The drug segments are attempted only when both the LIN and CTP objects exist.
            ' Write_NDC adds a further check on IsUseNDC.
            If oNDCData_LIN IsNot Nothing AndAlso oNDCData_CTP IsNot Nothing Then Write_NDC(EW)

            If oData_SVD IsNot Nothing Then oData_SVD.Write(EW)
            If oData_CAS IsNot Nothing Then
                ' A CAS adjustment with a zero or negative amount is left out entirely, while the
                ' patient responsibility CAS below has no amount check.
                If oData_CAS.nAmount > 0D Then
                    oData_CAS.Write(EW)
                End If
            End If

            If oPatientResponsibilty_CAS IsNot Nothing Then oPatientResponsibilty_CAS.Write(EW)
            If oDatePrimaryPaid_DTP IsNot Nothing Then oDatePrimaryPaid_DTP.Write(EW)
        End Sub

        Public Sub Write_NDC(ByRef EW As ExportDataWriter)
            ' LIN and CTP are written as a pair and only when the LIN object says NDC data is in
            ' use, so either both segments appear or neither does.
            If oNDCData_LIN Is Nothing OrElse Not oNDCData_LIN.IsUseNDC Then Return

            oNDCData_LIN.Write(EW)
            oNDCData_CTP.Write(EW)
        End Sub

        ''' <summary>
        ''' Sums one SUMDET column of the PAYNADJ rows that have both type flags at 1 for this
        ''' claim's ID. It returns 0 when the query gives no DataView.
        ''' </summary>
        Public Function LoadPriPayment(ByVal indx As Integer, ByVal rwClaim As DataRow) As Decimal
            Dim TotalPayment As Decimal
            Dim tableBalance As DataView
            ' The zero-based index is shifted to pick the column, so indx 0 reads SUMDET1 and indx
            ' 1 reads SUMDET2.
            indx = indx + 1
            ' IFNULL turns the empty sum into 0 when the claim has no matching rows, so the single
            ' result cell is not NULL in that case.
            tableBalance = DM.GetData(String.Format("SELECT IFNULL(sum(SUMDET{0}),0) FROM PAYNADJ where PNBTYPE = 1 and PNBTYPE2 = 1 and IdClaims = {1}", indx, rwClaim("ID")))
            If tableBalance IsNot Nothing Then
                ' The total is read from the first column of the first row of the returned view.
                TotalPayment = CDec(tableBalance(0)(0))
            Else
                TotalPayment = 0D
            End If

            Return TotalPayment
        End Function

        ''' <summary>
        ''' Works like LoadPriPayment on the same table and column choice, but selects PNBTYPE 3
        ''' rows instead of 1.
        ''' </summary>
        Public Function LoadPriAdjustment(ByVal indx As Integer, ByVal rwClaim As DataRow) As Decimal
            Dim TotalAdjustment As Decimal
            Dim tableBalance As DataView
            indx = indx + 1
            tableBalance = DM.GetData(String.Format("SELECT IFNULL(sum(SUMDET{0}),0) FROM PAYNADJ where PNBTYPE = 3 and PNBTYPE2 = 1 and IdClaims = {1}", indx, rwClaim("ID")))
            If tableBalance IsNot Nothing Then
                TotalAdjustment = CDec(tableBalance(0)(0))
            Else
                TotalAdjustment = 0D
            End If

            Return TotalAdjustment
        End Function
    End Class

    ''' <summary>
    ''' A free-form segment whose text is built up in Value and written as is. GetRefData2 fills one
    ''' of these.
    ''' </summary>
    Public Class Section
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Disabled As Boolean = False
        Public Value As Stringer

        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            Value = New Stringer()
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' A disabled section writes nothing and does not advance the shared counter, so later
            ' headers keep consecutive numbers.
            If Not Disabled Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section: " & NameObj & " ---")
                EW.Write(Value.Value)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes an AMT segment: a qualifier from nAmountQualifier followed by nPaid formatted through
    ''' GetMoneyString2.
    ''' </summary>
    Public Class Section_AMT
        Public MyParent As ElectronicFileData
        Public nPaid As Decimal
        Public nAmountQualifier As AMTAmountQualifier
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section AMT: " & NameObj & " ---")
            EW.Write("AMT*")
            ' A qualifier value outside these three cases writes no qualifier element, so the
            ' amount follows AMT* directly.
            Select Case nAmountQualifier
                Case AMTAmountQualifier.PatientAmountPaid : EW.Write("F5*")
                Case AMTAmountQualifier.PayerAmountPaid : EW.Write("D*")
                Case AMTAmountQualifier.PatientsResponsibility : EW.Write("F2*")
            End Select
            EW.Write(GetMoneyString2(nPaid, IsNoZeros))
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes the BHT beginning segment with a fixed structure code and a purpose code of 00 or 18
    ''' from nTransactionType. These are followed by a time-based reference, dDate's date and time,
    ''' and the CH type code.
    ''' </summary>
    Public Class Section_BHT
        Public MyParent As ElectronicFileData
        Public nTransactionType As TransactionType
        Public dDate As Date
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section BHT: " & NameObj & " ---")
            EW.Write("BHT*")
            EW.Write("0019*") 'BHT01 - Structure Code
            Select Case nTransactionType  '00 - Original
                Case TransactionType.Original : EW.Write("00*")
                Case TransactionType.Resubmitted : EW.Write("18*")
            End Select
            ' This element comes from the machine clock at the moment of writing, not from dDate.
            ' It concatenates hour, minute and second as ToString produces them.
            EW.Write(DateTime.Now.Hour.ToString.Trim + DateTime.Now.Minute.ToString.Trim + DateTime.Now.Second.ToString.Trim + "*") 'BHT03 - Creation Time

            ' The default-date sentinel literal stands for "no date", and zero-filled date and
            ' time elements are written in its place.
            If dDate = #12/30/1899# Then
                EW.Write("00000000*")
                EW.Write("000000*")
            Else
                EW.Write(dDate.ToString("yyyyMMdd") & "*")
                EW.Write(dDate.ToString("HHmmss") & "*")
            End If
            EW.Write("CH~") 'Transaction Type
        End Sub
    End Class

    ''' <summary>
    ''' Writes a CAS adjustment with a group code, a reason code chosen by payType, and nAmount.
    ''' </summary>
    Public Class Section_CAS
        Public MyParent As ElectronicFileData
        Public nAmount As Decimal
        Public NameObj As String = ""
        Public payType As PayType
        Public CAS_Type As CAS_Type
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CAS: " & NameObj & " ---")
            EW.Write("CAS*")
            ' Only the contractual obligation type gives CO. Patient responsibility and any other
            ' value both give PR.
            Select Case CAS_Type
                Case CAS_Type.ContractualObligation_CO
                    EW.Write("CO*")
                Case CAS_Type.PatientResponsibilty_PR
                    EW.Write("PR*")
                Case Else
                    EW.Write("PR*")
            End Select

            ' A payType outside these three writes no reason code element, so the amount follows
            ' the group code directly.
            Select Case payType
                Case payType.ClaimAdjustment
                    EW.Write("3*")
                Case payType.PrimaryPay
                    EW.Write("2*")
                Case payType.ContractualObligations
                    EW.Write("45*")
            End Select

            EW.Write(GetMoneyString2(nAmount, IsNoZeros))
            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes the CLM claim segment. rwInsur must be assigned before Write is called, because its
    ''' PB33 column is read on every call.
    ''' </summary>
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
        Public rwInsur As DataRow = Nothing
        Public nDelayCode As Integer = -1
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CLM: " & NameObj & " ---")
            EW.Write("CLM*")
            ' -------------------------------- 1
            If IsClaimId And sClaimId.Trim <> "" Then
                EW.Write(cStartChar.Trim + sClaimId & "*") 'Codes
            Else
                If bIsRemoveSlash Then
                    EW.Write(cPAN & nClaimNumber.ToString & "*") 'claim number
                Else
                    EW.Write(cPAN & "/" & nClaimNumber.ToString & "*") 'claim number
                End If
            End If

            ' -------------------------------- 2
            Dim sNumber As String = GetMoneyString2(dAmount, IsNoZeros)
            EW.Write(sNumber & "*") 'Monetary Amount - Claim Amount

            ' -------------------------------- 3, 4
            EW.Write("*")
            EW.Write("*")

            ' -------------------------------- 5
            EW.Write(cPlaceOfServiceCode & "::1*") 'Facility Type Code
            ' -------------------------------- 6
            If bSignatureOnFile Then
                EW.Write("Y*") 'Yes/No Condition - Provider or Supplier signature indicator
            Else
                EW.Write("N*")
            End If

            '#9831
            Dim IsDentaQuest As Boolean = False
            ' The alternate assignment and release codes further down depend only on PB33 being 7,
            ' and they apply only when bAccepted is False.
            If CInt(rwInsur("PB33")) = 7 Then
                IsDentaQuest = True
            End If

            ' -------------------------------- 7
            If bAccepted Then
                EW.Write("A*") 'Indicator - Provider accepts assignment
                EW.Write("Y*") 'Yes/No Condition - Benefits assigned to physician indicator 
                EW.Write("Y*") 'Yes/No Condition - Patient signature source code
                EW.Write("B") 'Release of Information Code
            Else
                ' When assignment is not accepted, the PB33 7 case writes C in both the first and
                ' last of these four elements, while every other insurer keeps A and B.
                If Not IsDentaQuest Then
                    EW.Write("A*") 'Indicator - Provider accepts assignment
                Else
                    EW.Write("C*") '#9831
                End If

                EW.Write("N*") 'Yes/No Condition - Benefits assigned to physician indicator 
                EW.Write("Y*") 'Yes/No Condition - Patient signature source code
                If Not IsDentaQuest Then
                    EW.Write("B") 'Release of Information Code
                Else
                    EW.Write("C") '#9831
                End If
            End If

            ' -------------------------------- 10
            Dim bRelatedCause As Boolean = True
            ' The related-cause code becomes element 11, because the assignment block ends on
            ' element 10 without a trailing asterisk. bRelatedCause records whether that element
            ' was written, which the delay code needs.
            Select Case nConditionReleated
                Case DM.Clacon.oAutoAccident.ID
                    EW.Write("*AA") 'Yes/No Condition or Response Code - Automobile Accident Indicator
                    ' The state is appended after the component separators only for auto accidents
                    ' with a non-blank cState, and cState must not be Nothing because Trim is
                    ' called on it.
                    If cState.Trim.Length > 0 Then
                        EW.Write(":::") 'Composite Unit of Measurement
                        EW.Write(cState) 'State or Province Code

                    End If
                Case DM.Clacon.oAnotherParty.ID
                    EW.Write("*AP")    'Yes/No Condition or Response Code  - Another Party Responsible Indicator
                Case DM.Clacon.oOtherAccident.ID
                    EW.Write("*OA") 'Related Causes Code - Other Accident
                Case DM.Clacon.oEmployment.ID
                    EW.Write("*EM") 'Related Causes Code - Employment
                Case Else
                    bRelatedCause = False
            End Select

            Select Case nDelayCode
                Case 11
                    ' The asterisk count keeps the delay code in element 20 either way. After a
                    ' related cause (element 11), nine more separators reach element 20, and
                    ' without one ten separators are needed from element 10.
                    EW.Write(If(bRelatedCause, "*********11", "**********11")) ' Code 1-28 CLM20 - Claim delay reason code
            End Select


            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes the DMG demographic segment as a D8 birth date, or zeros for the sentinel date,
    ''' followed by cSex.
    ''' </summary>
    Public Class Section_DMG
        Public MyParent As ElectronicFileData
        Public cSex As String
        Public dBirthday As Date
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section DMG: " & NameObj & " ---")
            EW.Write("DMG*")
            EW.Write("D8*") 'Date Time Period Format Qualifier
            If dBirthday = #12/30/1899# Then
                EW.Write("00000000*")
            Else
                EW.Write(dBirthday.ToString("yyyyMMdd") & "*")
            End If
            EW.Write(cSex & "~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes a DTP date segment whose qualifier comes from nType. ClaimsDate and Admission both
    ''' map to 435, and an unmatched type writes no qualifier.
    ''' </summary>
    Public Class Section_DTP
        Public MyParent As ElectronicFileData
        Public dDate As Date
        Public dDate2 As Date
        Public nType As DTP_Type
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section DTP: " & NameObj & " ---")
            Dim IsRanges As Boolean = False
            EW.Write("DTP*")
            Select Case nType
                Case DTP_Type.ClaimsDate : EW.Write("435*")
                Case DTP_Type.ServiceDate : EW.Write("472*") : IsRanges = True
                Case DTP_Type.Admission : EW.Write("435*")
                Case DTP_Type.Discharge : EW.Write("096*")
                Case DTP_Type.DateFirstDate : EW.Write("438*")
                Case DTP_Type.DateAcuteMan : EW.Write("453*")
                Case DTP_Type.DateLastSeen : EW.Write("304*")
                Case DTP_Type.DateCurIllness : EW.Write("454*")
                Case DTP_Type.LocDate : EW.Write("439*")
                Case DTP_Type.PrimaryPaid : EW.Write("573*")
            End Select

            ' Only ServiceDate may produce a range, written as RD8 start-end. It does so only when
            ' dDate2 is set and differs from dDate, and otherwise a single D8 date from dDate is
            ' written.
            If IsRanges = True And (dDate <> dDate2 And dDate2 <> #12/30/1899#) Then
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
                EW.Write("D8*")
                If dDate = #12/30/1899# Then
                    EW.Write("00000000~")
                Else
                    EW.Write(dDate.ToString("yyyyMMdd") & "~")
                End If
            End If

        End Sub
    End Class

    ''' <summary>
    ''' Writes the IEA trailer with the number of functional groups and the interchange control
    ''' number.
    ''' </summary>
    Public Class Section_IEA
        Public MyParent As ElectronicFileData
        Public nGroupsNumber As Integer = 1
        Public FileTimeNum As String
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section IEA: " & NameObj & " ---")
            EW.Write("IEA*")
            EW.Write(nGroupsNumber.ToString & "*")
            ' ISA writes the same FileTimeNum field as its control number, so both sections must
            ' be given the same value for the trailer to match the header.
            EW.Write(FileTimeNum & "~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes the ISA interchange header with blank authorization and security fields, padded
    ''' sender and receiver IDs, the date, the control number and a usage indicator.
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
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' Unlike the other sections, ISA does not advance SectionCount, so its header shows
            ' the current count, which is 0 when it is written first.
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ISA: " & NameObj & " ---")

            EW.Write("ISA*")
            EW.Write("00*") 'Authorization Information Qualifier
            EW.Write("          *") 'Authorization Information  #3595
            EW.Write("00*") 'Security Information Qualifier     #3595
            EW.Write("          *") 'Security Information       #3595
            EW.Write("ZZ*") 'Interchange ID Qualifier
            ' PadRight fills the IDs to 15 characters but does not cut longer values, so the ID
            ' lengths must be held by whatever sets these fields.
            EW.Write(MedicareSubmitter.PadRight(15) & "*") 'Interchange Sender ID with pads
            ' A blank ISA07 falls back to the ZZ qualifier, while a supplied value is written as
            ' is, followed by its own separator.
            If ISA07.Trim = "" Then
                EW.Write("ZZ*") 'Interchange ID Qualifier
            Else
                EW.Write(ISA07)
                EW.Write("*")
            End If
            EW.Write(cReceiverID.PadRight(15) & "*")
            If dDate = #12/30/1899# Then
                EW.Write("000000*") 'Interchange Date
                EW.Write("0000*") 'Interchange Time 
            Else
                EW.Write(dDate.ToString("yyMMdd") & "*") 'Interchange Date
                EW.Write(dDate.ToString("HHmm") & "*") 'Interchange Time 
            End If
            EW.Write("U*") 'Interchange Control Standards Identifier - ease U
            EW.Write("00401*") 'Interchange Control Version Number
            EW.Write(FileTimeNum & "*") 'Interchange Control Number
            EW.Write("1*") 'Acknowledgment Requested

            ' A usage value matching neither the production nor the test constant writes no
            ' indicator, and the segment goes straight on to the final element.
            If nUsageIndicator = Main.C_ID_MEDTYPEPRODUCTION Then
                EW.Write("P*")
            ElseIf nUsageIndicator = Main.C_ID_MEDTYPETESTDATA Then
                EW.Write("T*")
            End If

            ' The colon is the last ISA element and serves as the component separator, the one
            ' used inside composites such as the CLM facility code.
            EW.Write(":~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes an HI diagnosis segment from the BK qualifier and cDiagnosisCodes.
    ''' </summary>
    Public Class Section_HI
        Public MyParent As ElectronicFileData
        Public cDiagnosisCodes As String
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section HI: " & NameObj & " ---")
            EW.Write("HI*")
            EW.Write("BK") 'ICD-9-CM Principal Diagnosis
            ' cDiagnosisCodes is appended directly after BK with nothing between them, so any
            ' separator and any further codes must come from the string itself.
            EW.Write(cDiagnosisCodes & "~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes a CR2 segment that carries a condition letter picked from nCondIndex and an X-ray
    ''' flag.
    ''' </summary>
    Public Class Section_ACUTE_COND
        Public MyParent As ElectronicFileData
        Public nCondIndex As Integer
        Public lXRay As Boolean
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section Acute Condition: " & NameObj & " ---")

            ' The eight asterisks put the condition letter in element 8. If nCondIndex matches no
            ' constant, element 8 stays empty.
            EW.Write("CR2********")
            Select Case nCondIndex
                Case Main.C_ID_Spinal_Manipulation_A_1
                    EW.Write("A")
                Case Main.C_ID_Spinal_Manipulation_C_2
                    EW.Write("C")
                Case Main.C_ID_Spinal_Manipulation_D_3
                    EW.Write("D")
                Case Main.C_ID_Spinal_Manipulation_E_4
                    EW.Write("E")
                Case Main.C_ID_Spinal_Manipulation_F_5
                    EW.Write("F")
                Case Main.C_ID_Spinal_Manipulation_G_6
                    EW.Write("G")
                Case Main.C_ID_Spinal_Manipulation_M_7
                    EW.Write("M")
            End Select

            If lXRay Then
                ' Four more asterisks move from element 8 to element 12 for the Y or N X-ray
                ' indicator.
                EW.Write("****Y~")
            Else
                EW.Write("****N~")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes an HL hierarchy segment from its ID, parent ID, level code and child flag, with two
    ''' section names that rewire the parent link.
    ''' </summary>
    Public Class Section_HL
        Public MyParent As ElectronicFileData
        Public cID As String
        Public cParentID As String
        Public cLevelCode As String
        Public lIsChild As Boolean
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section HL " & cID & " " & NameObj & " ---")
            ' The section named OINSUREDSYS_HL takes its parent from nParentHLID and stores its
            ' own ID in nInsuredSysParentId, so cID must be numeric for CInt.
            If NameObj.ToString.Trim.ToUpper = "OINSUREDSYS_HL" Then
                cParentID = nParentHLID.ToString()
                nInsuredSysParentId = CInt(cID)
            End If

            ' The section named INSUREDSYS uses the ID stored by OINSUREDSYS_HL as its parent, so
            ' it must be written after that section to pick up the right value.
            If NameObj.ToString.Trim.ToUpper = "INSUREDSYS" Then
                cParentID = nInsuredSysParentId.ToString()
            End If

            EW.Write("HL*")
            EW.Write(cID & "*")
            EW.Write(cParentID & "*")
            EW.Write(cLevelCode & "*")
            If lIsChild Then
                EW.Write("1~")
            Else
                EW.Write("0~")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes the GE group trailer with the number of transaction sets and the group control
    ''' number.
    ''' </summary>
    Public Class Section_GE
        Public MyParent As ElectronicFileData
        Public nSetsNumber As Integer = 1
        Public cFunctionalGroupID As String
        Public GroupControlNumber As String
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section GE: " & NameObj & " ---")
            EW.Write("GE*")
            EW.Write(nSetsNumber.ToString & "*")
            ' With a blank control number the segment ends as GE*n*~, an empty element in place of
            ' the number.
            If GroupControlNumber <> "" Then
                EW.Write(GroupControlNumber & "~")
            Else
                EW.Write("~")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes the GS group header with the HC functional code, sender and receiver codes, date and
    ''' time, an optional control number, and a fixed version string.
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
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' The counter is advanced only once some section has already been counted, so a GS
            ' written first shares header number 0 with ISA.
            If MyParent.SectionCount <> 0 Then
                MyParent.SectionCount += 1
            End If
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section GS: " & NameObj & " ---")
            EW.Write("GS*")
            EW.Write("HC*") 'Functional Identifier Code
            ' SendCode overrides MedicareSubmitter only when IsSendCode is set and SendCode is not
            ' blank, and then SendCode must not be Nothing because Trim is called on it.
            If IsSendCode And SendCode.Trim <> "" Then
                EW.Write(SendCode & "*") 'Application Sender's Code
            Else
                EW.Write(MedicareSubmitter & "*") 'Application Sender's Code
            End If
            EW.Write(cReceiverID & "*") 'Application Receiver's Code
            If dDate = #12/30/1899# Then
                EW.Write("00000000*") 'Date
                EW.Write("0000*") 'Time
            Else
                EW.Write(dDate.ToString("yyyyMMdd") & "*") 'Date
                EW.Write(dDate.ToString("HHmm") & "*") 'Time
            End If
            ' A blank control number drops the element together with its separator, so the
            ' following elements each move one position earlier.
            If GroupControlNumber <> "" Then
                EW.Write(GroupControlNumber & "*") 'Group Control Number
            End If
            EW.Write("X*") 'Responsible Agency Code - ease X
            EW.Write("004010X098A1~") 'Implementation Convention Reference
        End Sub
    End Class

    ''' <summary>
    ''' Writes an LX line counter segment whose number is assigned once, when the object is
    ''' constructed.
    ''' </summary>
    Public Class Section_LX
        Public MyParent As ElectronicFileData
        Public nNumber As Integer
        ''' <summary>
        ''' The counter is Shared, so every LX created anywhere in the process takes the next
        ''' number, whichever file or claim it belongs to.
        ''' </summary>
        Public Shared nCounter As Integer
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            ' Numbering follows construction order, not write order. The first LX created gets 1,
            ' the second 2, and so on.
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

    Partial Public Class Section_NM1
        Public MyParent As ElectronicFileData
        Public nType As EntityIdentifierCode
        Public cCustomType As String
        Public cLastName As String
        Public cFirstName As String
        Public cMiddleName As String
        Public nCodeID As CodeID
        Public cID As String
        Public cIdentificationCode As String
        Public NameObj As String = ""

        Public NPICode As String = ""
        Public NPILicense As String = ""

        Public Name33 As String
        Public LicType As Integer
        Public Id As Integer
        Public IdEnity As Integer
        Public ProvNPIInsur As String
        Public ProvBillNPIInsur As String
        ''' <summary>
        ''' nType starts as Custom, so cCustomType is the value to use unless the caller assigns
        ''' another entity code.
        ''' </summary>
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            nType = EntityIdentifierCode.Custom
        End Sub

    End Class

End Class
