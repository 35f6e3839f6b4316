' Builds the text of an X12-style claim file, one segment at a time, with elements joined by "*"
' and each segment closed by "~". ServiceData reads claim and service DataRows to choose a
' rendering provider, build a REF section and sum payments or adjustments from the database. Its
' Write emits a service line's child sections in a fixed order. Each Section class holds its
' values in public fields, and its Write numbers itself through the shared SectionCount on
' MyParent, writes a header line through WriteSec, then writes the segment. Section_HL also reads
' and writes shared counters on EB5010, so the order in which sections are written changes the
' parent IDs they print.
Imports System
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.ComponentModel
Imports LogicNP.CryptoLicensing
Imports System.Security.Cryptography

Partial Public Class EB5010
    Partial Public Class ServiceData
        ''' <summary>
        ''' Returns the service row's IDRENDPROV when it is above zero, otherwise the claim's,
        ''' otherwise 0. For example, service 0 and claim 17 give 17; service DBNull and claim
        ''' DBNull give 0. The service row may lack the column, but the claim row is indexed without
        ''' that check, so it must have it.
        ''' </summary>
        Private Function GetServiceRenderingProviderId(ByVal rwService As DataRow, ByVal rwClaim As DataRow) As Integer
            Dim nServiceProviderId As Integer = 0
            If rwService IsNot Nothing AndAlso rwService.Table.Columns.Contains("IDRENDPROV") AndAlso Not IsDBNull(rwService("IDRENDPROV")) Then
                nServiceProviderId = CType(rwService("IDRENDPROV"), Integer)
            End If

            ' A zero or negative service value counts as no override and falls through to the
            ' claim row.
            If nServiceProviderId > 0 Then
                Return nServiceProviderId
            ElseIf rwClaim IsNot Nothing AndAlso Not IsDBNull(rwClaim("IDRENDPROV")) Then
                Return CType(rwClaim("IDRENDPROV"), Integer)
            End If

            Return 0
        End Function

        ''' <summary>
        ''' True only when the service row has a positive IDRENDPROV that the claim does not share:
        ''' service 5 with claim 5 gives False, 5 with 8 gives True, and 5 with a DBNull claim value
        ''' gives True. This agrees with GetServiceRenderingProviderId, which returns the service ID
        ''' in exactly these cases.
        ''' </summary>
        Private Function HasServiceRenderingProviderOverride(ByVal rwService As DataRow, ByVal rwClaim As DataRow) As Boolean
            If rwService Is Nothing OrElse Not rwService.Table.Columns.Contains("IDRENDPROV") OrElse IsDBNull(rwService("IDRENDPROV")) Then
                Return False
            End If

            Dim nServiceProviderId As Integer = CType(rwService("IDRENDPROV"), Integer)
            If nServiceProviderId <= 0 Then
                Return False
            End If

            If rwClaim Is Nothing OrElse IsDBNull(rwClaim("IDRENDPROV")) Then
                Return True
            End If

            Return nServiceProviderId <> CType(rwClaim("IDRENDPROV"), Integer)
        End Function

        ''' <summary>
        ''' Builds a one-segment REF section for a referring provider, or returns Nothing when there
        ''' is no row or no usable identifier. LICENSE, REFLICENSE and PROVUPIN are cast straight to
        ''' String, so the row must hold non-null values in them.
        ''' </summary>
        Public Function GetRefData2(ByVal sNameObj As String, ByVal rwReferring As DataRow, ByVal IdPriInsPB33Type As Integer) As Section
            If rwReferring Is Nothing Then Return Nothing

            Dim ref As Section = Nothing
            Dim strReferLicense As String = CType(rwReferring("LICENSE"), String).Trim
            Dim strReferRefLicense As String = CType(rwReferring("REFLICENSE"), String).Trim
            Dim strProvUPIN As String = CType(rwReferring("PROVUPIN"), String).Trim
            Dim strProvNPI As String = CType(rwReferring("PROVNPI"), String).Trim

            ' Gives up only when all three identifiers are blank. A matched license type below
            ' still writes its qualifier when its own value is blank, e.g. IDLICTYPE of BlueCross
            ' with only a UPIN gives "REF*1A*~".
            If strReferLicense = "" And strReferRefLicense = "" And strProvUPIN = "" Then Return Nothing

            ' The section is created before the type is known; each branch appends the qualifier
            ' and value after "REF*".
            ref = New Section(MyParent, sNameObj)
            ref.Value.Add("REF*")

            Dim nLicType As Integer = CType(rwReferring("IDLICTYPE"), Integer)

            ' IDLICTYPE picks both the qualifier and which of the three values follows it. UPIN
            ' and Commercial use PROVUPIN and REFLICENSE, and every other listed type uses
            ' LICENSE.
            Select Case nLicType
                Case DM.InsTypePB33.IdBlueCross
                    ref.Value.Add("1A*" & strReferLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdBlueShield
                    ref.Value.Add("1B*" & strReferLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdMedicaid
                    ref.Value.Add("1D*" & strReferLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdMedicaid9F
                    ref.Value.Add("9F*" & strReferLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdMedicaidZZ
                    ref.Value.Add("ZZ*" & strReferLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdMedicare
                    ref.Value.Add("1C*" & strReferLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdProviderUPIN
                    ref.Value.Add("1G*" & strProvUPIN & "~")
                    Return ref

                Case DM.InsTypePB33.IdCommercial
                    ref.Value.Add("G2*" & strReferRefLicense & "~")
                    Return ref

                Case DM.InsTypePB33.IdStateLicense
                    ref.Value.Add("0B*" & strReferLicense & "~")
                    Return ref
                ' When the type is not listed, the first non-blank value wins, in the order UPIN
                ' ("1G"), license ("1C"), then reference license ("G2").
                Case Else
                    If Not strProvUPIN = "" Then
                        ref.Value.Add("1G*" & strProvUPIN & "~")
                        Return ref
                    ElseIf Not strReferLicense = "" Then
                        ref.Value.Add("1C*" & strReferLicense & "~")
                        Return ref
                    ElseIf Not strReferRefLicense = "" Then ' This has been added for DentaQuest 22-JAN-2016
                        ref.Value.Add("G2*" & strReferRefLicense & "~")
                        Return ref
                    Else
                        Return ref
                    End If
            End Select
        End Function
        ''' <summary>
        ''' Writes the service line's child sections in the order they must appear in the file; each
        ''' one is skipped when it was never built. Moving a line changes the segment order in the
        ''' output.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Me.ServiceSys_LX Is Nothing Then Me.ServiceSys_LX.Write(EW)
            If Not ServiceData_SV1 Is Nothing Then ServiceData_SV1.Write(EW)

            If Not Me.oHospice_CRC Is Nothing Then Me.oHospice_CRC.Write(EW)       ' Hospice
            If Not Me.oCMNIndicator_PWK Is Nothing Then Me.oCMNIndicator_PWK.Write(EW)

            ''DME Cert
            If Not Me.oDMECert_CR3 Is Nothing Then Me.oDMECert_CR3.Write(EW)
            If Not Me.oCRCCert_CRC Is Nothing Then Me.oCRCCert_CRC.Write(EW)

            If Not Me.Date_DTP Is Nothing Then Me.Date_DTP.Write(EW)
            If Not Me.oRecert_DTP Is Nothing Then Me.oRecert_DTP.Write(EW)
            If Not Me.oInitial_DTP Is Nothing Then Me.oInitial_DTP.Write(EW)
            If Not Me.oPhysicianSign_DTP Is Nothing Then Me.oPhysicianSign_DTP.Write(EW)
            If Not Me.oPatientCount_QTY Is Nothing Then Me.oPatientCount_QTY.Write(EW)
            If Not Me.oServiceLineNote_NTE Is Nothing Then Me.oServiceLineNote_NTE.Write(EW)

            ' NDC
            If Not Me.oNDCData_LIN Is Nothing AndAlso Not Me.oNDCData_CTP Is Nothing Then
                ' NDC needs both the LIN and CTP parts; Write_NDC then checks IsUseNDC before
                ' writing either.
                Write_NDC(EW)
            End If
            If Not oRXData_REF Is Nothing Then oRXData_REF.Write(EW)

            If Not oRenderingProvider Is Nothing Then
                oRenderingProvider.Write(EW)
            End If

            If Not oOrderingProvider_NM1 Is Nothing Then oOrderingProvider_NM1.Write(EW)
            If Not oOrderingProviderAdddress_N3 Is Nothing Then oOrderingProviderAdddress_N3.Write(EW)
            If Not oOrderingProviderAdddress_N4 Is Nothing Then oOrderingProviderAdddress_N4.Write(EW)
            If Not OrdProvider2 Is Nothing Then OrdProvider2.Write(EW)
            If Not Me.oOrdProviderPhone_PER Is Nothing Then Me.oOrdProviderPhone_PER.Write(EW)
            If Not oFormID_LQ Is Nothing Then oFormID_LQ.Write(EW)
            If Not oQues1A_FRM Is Nothing Then oQues1A_FRM.Write(EW)
            If Not oQues1B_FRM Is Nothing Then oQues1B_FRM.Write(EW)
            If Not oQues1C_FRM Is Nothing Then oQues1C_FRM.Write(EW)
            If Not oQues2_FRM Is Nothing Then oQues2_FRM.Write(EW)
            If Not oQues3_FRM Is Nothing Then oQues3_FRM.Write(EW)
            If Not oQues4_FRM Is Nothing Then oQues4_FRM.Write(EW)
            If Not oQues5_FRM Is Nothing Then oQues5_FRM.Write(EW)
            If Not oQues6A_FRM Is Nothing Then oQues6A_FRM.Write(EW)
            If Not oQues6B_FRM Is Nothing Then oQues6B_FRM.Write(EW)
            If Not oQues6C_FRM Is Nothing Then oQues6C_FRM.Write(EW)
            If Not oQues7_FRM Is Nothing Then oQues7_FRM.Write(EW)
            If Not oQues8_FRM Is Nothing Then oQues8_FRM.Write(EW)
            If Not oQues9_FRM Is Nothing Then oQues9_FRM.Write(EW)
            If Not oAnesthesia_NTE Is Nothing Then oAnesthesia_NTE.Write(EW)

            If Not Me.oData_SVD Is Nothing Then Me.oData_SVD.Write(EW)
            ' A built CAS section is still left out when its amount is zero or negative.
            If Not Me.oData_CAS Is Nothing AndAlso Me.oData_CAS.nAmount > 0 Then Me.oData_CAS.Write(EW)
            If Not Me.oPatientResponsibilty_CAS Is Nothing Then Me.oPatientResponsibilty_CAS.Write(EW)
            If Not Me.oDatePrimaryPaid_DTP Is Nothing Then Me.oDatePrimaryPaid_DTP.Write(EW)
            If Not Me.oSuperVisingProvider_NM1 Is Nothing Then Me.oSuperVisingProvider_NM1.Write(EW)
        End Sub
        ''' <summary>
        ''' Writes the LIN and CTP pair together or not at all, so a drug ID never appears without
        ''' its pricing segment. The caller must ensure oNDCData_CTP is set, since only LIN is
        ''' checked here.
        ''' </summary>
        Public Sub Write_NDC(ByRef EW As ExportDataWriter)
            If Not Me.oNDCData_LIN Is Nothing AndAlso Me.oNDCData_LIN.IsUseNDC Then
                oNDCData_LIN.Write(EW)
                oNDCData_CTP.Write(EW)
            End If
        End Sub
        ''' <summary>
        ''' Sums the detail amounts of PAYNADJ rows with PNBTYPE 1 and PNBTYPE2 1 for the
        ''' transaction's ID. IFNULL turns an empty result into 0.00, so a transaction with no
        ''' payments returns 0 instead of failing.
        ''' </summary>
        Public Function GetPrimaryPayment(ByVal rwTrans As DataRow) As Decimal
            Dim str As String
            str = "SELECT ifnull(SUM(PAYNADJDETAILS.AMOUNT),0.00) as AMOUNT " & _
                    "FROM PAYNADJ LEFT JOIN PAYNADJDETAILS ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ " & _
                    "WHERE PAYNADJ.PNBTYPE = 1 and PAYNADJ.PNBTYPE2 = 1 and IDTRANSACT = " & rwTrans("ID").ToString
            Return DM.GetDataFieldDec(str)
        End Function
        ''' <summary>
        ''' Same query as GetPrimaryPayment, but with PNBTYPE 3, so it totals adjustments instead of
        ''' payments. It takes the ID from a DataRow, where GetServiceLineAdjustment takes it as an
        ''' integer.
        ''' </summary>
        Public Function GetPrimaryAdjustment(ByVal rwTrans As DataRow) As Decimal
            Dim str As String
            str = "SELECT ifnull(SUM(PAYNADJDETAILS.AMOUNT),0.00) as AMOUNT " & _
                    "FROM PAYNADJ LEFT JOIN PAYNADJDETAILS ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ " & _
                    "WHERE PAYNADJ.PNBTYPE = 3 and PAYNADJ.PNBTYPE2 = 1 and IDTRANSACT = " & rwTrans("ID").ToString
            Return DM.GetDataFieldDec(str)
        End Function
        ''' <summary>
        ''' Sums the detail amounts, like GetPrimaryAdjustment. Because the PAYNADJ filter sits in
        ''' WHERE, rows without a PAYNADJ match are dropped, so the left join acts as an inner join.
        ''' </summary>
        Public Function GetServiceLineAdjustment(ByVal IdTransact As Integer) As Decimal
            Dim sSql As String

            sSql = "SELECT IFNULL(SUM(PAYDET.AMOUNT),0.00) AS ADJAMOUNT FROM PAYNADJDETAILS PAYDET " &
                   "LEFT JOIN PAYNADJ ON PAYNADJ.ID = PAYDET.IDPAYNADJ " &
                   "WHERE IDTRANSACT = " & IdTransact.ToString & " AND PAYNADJ.PNBTYPE = 3 AND PAYNADJ.PNBTYPE2 = 1 "
            Return DM.GetDataFieldDec(sSql)

        End Function
    End Class
    ''' <summary>
    ''' Generic segment whose text is built up in Value by the caller, for example REF from
    ''' GetRefData2. Setting Disabled suppresses it without removing it from its owner.
    ''' </summary>
    Public Class Section
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        Public Disabled As Boolean = False
        Public Value As Stringer
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            Value = New Stringer
        End Sub 'New
        ''' <summary>
        ''' A disabled section neither writes nor takes a number, so the numbering of later sections
        ''' stays continuous. With SectionCount at 4, the header reads "--- 5. Section:
        ''' &lt;NameObj&gt; ---".
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Disabled Then
                MyParent.SectionCount = MyParent.SectionCount + 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section: " & NameObj & " ---")
                EW.Write(Value.Value)
            End If
        End Sub

    End Class ' Section
    ''' <summary>
    ''' Writes one AMT segment whose qualifier comes from nAmountQualifier and whose value is nPaid.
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

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section AMT: " & NameObj & " ---")
            EW.Write("AMT*")
            ' A qualifier not listed writes nothing here, leaving "AMT*" followed directly by the
            ' amount.
            Select Case nAmountQualifier
                Case AMTAmountQualifier.PatientAmountPaid
                    EW.Write("F5*")
                Case AMTAmountQualifier.PayerAmountPaid
                    EW.Write("D*")
                Case AMTAmountQualifier.PatientsResponsibility
                    EW.Write("F2*")
                Case AMTAmountQualifier.ApprovedAmount
                    EW.Write("AAE*")
                Case AMTAmountQualifier.AllowedAmount
                    EW.Write("B6*")
            End Select
            ' Payer-paid, approved and allowed amounts are formatted with the claim-level zero
            ' setting; patient amounts use the service-line setting. This decides whether a zero
            ' amount is printed.
            Select Case nAmountQualifier
                Case AMTAmountQualifier.PayerAmountPaid,
                     AMTAmountQualifier.ApprovedAmount,
                     AMTAmountQualifier.AllowedAmount
                    EW.Write(GetMoneyString2(nPaid, IsShowZeroOnClaimLevel))
                Case Else
                    EW.Write(GetMoneyString2(nPaid, IsShowZeroOnServiceLineLevel))
            End Select
            EW.Write("~")
        End Sub
    End Class '/ Section_AMT

    ''' <summary>
    ''' Writes the BHT header segment. The time element comes from the clock at write time, while
    ''' the date and time elements come from dDate.
    ''' </summary>
    Public Class Section_BHT
        Public MyParent As ElectronicFileData
        Public nTransactionType As TransactionType
        Public dDate As DateTime
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section BHT: " & NameObj & " ---")
            EW.Write("BHT*")
            ' 0019 - Informational source to information receiver
            EW.Write("0019*")
            ' 00 - Original there is no analog for Replace and Delete
            EW.Write("00*")
            EW.Write(DateTime.Now.Hour.ToString.Trim + DateTime.Now.Minute.ToString.Trim + DateTime.Now.Second.ToString.Trim + "*")
            ' 1900-01-01 serves as the "no date" value throughout these classes and is written as
            ' all zeros rather than formatted.
            If dDate = New DateTime(1900, 1, 1) Then
                EW.Write("00000000*")
                EW.Write("000000*")
            Else
                EW.Write(dDate.ToString("yyyyMMdd") + "*")
                EW.Write(dDate.ToString("HHmmss") + "*")
            End If
            EW.Write("CH~")
        End Sub

    End Class
    ''' <summary>
    ''' Writes one CAS adjustment segment as group code, reason code, then amount.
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

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CAS: " & NameObj & " ---")
            EW.Write("CAS*")

            ' Any CAS_Type other than contractual obligation falls back to "PR", so an unset type
            ' is reported as patient responsibility.
            Select Case Me.CAS_Type
                Case CAS_Type.ContractualObligation_CO
                    EW.Write("CO*")
                Case CAS_Type.PatientResponsibilty_PR
                    EW.Write("PR*")
                Case Else
                    EW.Write("PR*")
            End Select
            ' A payType not listed writes no reason code at all, so the amount moves into the
            ' reason code position.
            Select Case payType
                Case PayType.ClaimAdjustment
                    EW.Write("3*")
                Case PayType.PrimaryPay
                    EW.Write("2*")
                Case PayType.ContractualObligations
                    EW.Write("45*")
            End Select

            ' For example, CO with ContractualObligations writes "CAS*CO*45*" followed by the
            ' formatted nAmount and "~".
            EW.Write(GetMoneyString2(nAmount, IsShowZeroOnServiceLineLevel))
            EW.Write("~")
        End Sub

    End Class '/ Section_CAS
    ''' <summary>
    ''' Writes the CLM claim segment from the claim's public fields. rwBilledInsur must be set and
    ''' carry a non-null PB33, because Write reads it unconditionally.
    ''' </summary>
    Public Class Section_CLM
        Public MyParent As ElectronicFileData
        Public cPAN As String ' Patient Account Number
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
        Public rwBilledInsur As DataRow = Nothing
        Public nDelayCode As Integer = -1
        Public nClaimFreqCode As Integer = 1
        Public IsPrintStateWhenConditionIsEmployment As Boolean = False

        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub 'New
        Public Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CLM: " & NameObj & " ---")

            EW.Write("CLM*")
            ' An explicit claim ID, prefixed with cStartChar, takes priority when IsClaimId is set
            ' and the ID is non-blank. Otherwise the ID is built from cPAN and nClaimNumber.
            If IsClaimId And Not sClaimId.Trim = "" Then
                EW.Write(cStartChar.Trim + sClaimId + "*")
            Else
                ' With cPAN "ABC" and nClaimNumber 12, the slash form gives "ABC/12" and
                ' bIsRemoveSlash gives "ABC12". With bIsRemoveSlash and a number of 0, only "ABC"
                ' is written.
                If bIsRemoveSlash Then
                    If nClaimNumber > 0 Then
                        EW.Write(cPAN + nClaimNumber.ToString + "*")
                    Else
                        EW.Write(cPAN + "*")
                    End If
                Else
                    EW.Write(cPAN + "/" + nClaimNumber.ToString + "*")
                End If
            End If
            Dim sAmount As String = GetMoneyString2(Me.dAmount, IsShowZeroOnClaimLevel)
            EW.Write(sAmount + "*")
            ' no adjustment
            EW.Write("*")
            EW.Write("*")
            EW.Write(Me.cPlaceOfServiceCode + ":B:")
            EW.Write(Me.nClaimFreqCode.ToString)
            EW.Write("*")
            If Me.bSignatureOnFile Then
                EW.Write("Y*")
            Else
                EW.Write("N*")
            End If
            Dim bIsMedicaid As Boolean = False
            ' PB33 equal to 7 sets bIsMedicaid, which only changes the first acceptance element
            ' for claims that are not accepted.
            If CType(Me.rwBilledInsur.Item("PB33"), Integer) = 7 Then
                bIsMedicaid = True
            End If
            ' Accepted claims always write "A*Y*Y*P". Otherwise the first element is "C" or "A"
            ' depending on bIsMedicaid, followed by "N*Y*P".
            If Me.bAccepted Then
                EW.Write("A*")
                EW.Write("Y*")
                EW.Write("Y*")
                EW.Write("P")

            Else
                If bIsMedicaid Then
                    EW.Write("C*")
                Else
                    EW.Write("A*")
                End If
                EW.Write("N*")
                EW.Write("Y*")
                If bIsMedicaid Then
                    EW.Write("P")
                Else
                    EW.Write("P")
                End If
            End If

            ' Only the four listed condition IDs write a related-causes element. The default of -1
            ' writes none, and a state is appended only for auto accidents, or for employment when
            ' IsPrintStateWhenConditionIsEmployment is set.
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
                    If IsPrintStateWhenConditionIsEmployment AndAlso cState.Trim.Length > 0 Then
                        EW.Write(":::")
                        EW.Write(cState)
                    End If
            End Select
            ' Delay code 11 must land in the same element position either way. When a condition
            ' element was written it already used one separator, so nine asterisks are needed
            ' instead of ten.
            Select Case nDelayCode
                Case 11
                    If nConditionReleated = DM.Clacon.oAutoAccident.ID OrElse nConditionReleated = DM.Clacon.oAnotherParty.ID OrElse
                       nConditionReleated = DM.Clacon.oOtherAccident.ID OrElse nConditionReleated = DM.Clacon.oEmployment.ID Then
                        EW.Write("*********11")
                    Else
                        EW.Write("**********11")
                    End If
            End Select
            EW.Write("~")

        End Sub '/ Write

    End Class '/ Section_CLM    

    ''' <summary>
    ''' Writes the DMG demographics segment: a D8 birth date, then cSex exactly as stored.
    ''' </summary>
    Public Class Section_DMG
        Public MyParent As ElectronicFileData
        Public cSex As String
        Public dBirthday As DateTime
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section DMG: " & NameObj & " ---")
            EW.Write("DMG*")
            EW.Write("D8*")
            If dBirthday = New DateTime(1900, 1, 1) Then
                EW.Write("00000000*")
            Else
                EW.Write(dBirthday.ToString("yyyyMMdd") + "*")
            End If
            EW.Write(cSex + "~")

        End Sub

    End Class ' Section_DMG    

    ''' <summary>
    ''' Writes one DTP date segment; nType picks the qualifier. ClaimsDate and Admission share
    ''' "435".
    ''' </summary>
    Public Class Section_DTP
        Public MyParent As ElectronicFileData
        Public dDate As DateTime
        Public dDate2 As DateTime
        Public nType As DTP_Type
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section DTP: " & NameObj & " ---")

            Dim sDoubleDate As Boolean = False
            EW.Write("DTP*")
            ' A type not listed writes no qualifier, leaving "DTP*" followed directly by the date
            ' format.
            Select Case nType
                Case DTP_Type.ClaimsDate
                    EW.Write("435*")

                Case DTP_Type.ServiceDate
                    EW.Write("472*")
                    sDoubleDate = True

                Case DTP_Type.XRayDate : EW.Write("455*")
                Case DTP_Type.Admission : EW.Write("435*")
                Case DTP_Type.Discharge : EW.Write("096*")
                Case DTP_Type.DateFirstDate : EW.Write("438*")
                Case DTP_Type.DateAcuteMan : EW.Write("453*")
                Case DTP_Type.DateLastSeen : EW.Write("304*")
                Case DTP_Type.DateCurIllness : EW.Write("454*")
                Case DTP_Type.LocDate : EW.Write("439*")
                Case DTP_Type.PrimaryPaid : EW.Write("573*")
                Case DTP_Type.CertificationDate : EW.Write("607*")
                Case DTP_Type.TherapyDate : EW.Write("463*")
                Case DTP_Type.LastCertificationDate : EW.Write("461*")
            End Select

            ' A range is written only for ServiceDate, and only when the end date differs from the
            ' start and is not the 1900-01-01 sentinel. A single-day service or a missing end
            ' falls to the D8 form with just dDate.
            If sDoubleDate And dDate <> dDate2 And dDate2 <> New DateTime(1900, 1, 1) Then
                EW.Write("RD8*")
                If dDate = New DateTime(1900, 1, 1) Then
                    EW.Write("00000000-")
                Else
                    EW.Write(dDate.ToString("yyyyMMdd") + "-")
                End If
                If dDate2 = New DateTime(1900, 1, 1) Then
                    EW.Write("00000000~")
                Else
                    EW.Write(dDate2.ToString("yyyyMMdd") + "~")
                End If
            Else
                EW.Write("D8*")
                If dDate = New DateTime(1900, 1, 1) Then
                    EW.Write("00000000~")
                Else
                    EW.Write(dDate.ToString("yyyyMMdd") + "~")
                End If
            End If
        End Sub

    End Class ' Section_DTP 
    ''' <summary>
    ''' Writes the IEA trailer. FileTimeNum must match the value given to Section_ISA, since both
    ''' carry the interchange control number.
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

            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section IEA: " & NameObj & " ---")
            EW.Write("IEA*")
            EW.Write(nGroupsNumber.ToString + "*")
            EW.Write(FileTimeNum + "~")


        End Sub

    End Class '/ Section_IEA
    ''' <summary>
    ''' Writes the fixed-width ISA header. It prints the current SectionCount without incrementing
    ''' it, so it shares its number with the section counted before it.
    ''' </summary>
    Public Class Section_ISA
        Public MyParent As ElectronicFileData
        Public MedicareSubmitter As String
        Public cReceiverID As String
        Public GS03 As String
        Public dDate As DateTime
        Public FileTimeNum As String
        Public nUsageIndicator As Integer
        Public NameObj As String = ""
        Public ISA07 As String
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)

            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section ISA: " & NameObj & " ---")
            EW.Write("ISA*")
            EW.Write("00*")
            EW.Write("          *")
            EW.Write("00*")
            EW.Write("          *")
            EW.Write("ZZ*")
            ' PadRight widens a short ID to 15 characters, but a longer one is written whole and
            ' the fixed width is lost.
            EW.Write(Me.MedicareSubmitter.PadRight(15) + "*")
            ' A blank ISA07 defaults the receiver qualifier to "ZZ". ISA07 must not be Nothing,
            ' because Trim is called on it.
            If ISA07.Trim = "" Then
                EW.Write("ZZ*")
            Else
                EW.Write(ISA07)
                EW.Write("*")
            End If
            EW.Write(Me.cReceiverID.PadRight(15) + "*")
            ' The ISA date uses a two-digit year and an HHmm time, unlike the yyyyMMdd form used
            ' by the other segments.
            If dDate = New DateTime(1900, 1, 1) Then
                EW.Write("000000*")
                EW.Write("0000*")
            Else
                EW.Write(dDate.ToString("yyMMdd") + "*")
                EW.Write(dDate.ToString("HHmm") + "*")
            End If
            EW.Write("^*")
            EW.Write("00501*")
            EW.Write(FileTimeNum + "*")
            EW.Write("1*")
            ' A usage indicator other than the two constants writes no P/T element, and the
            ' segment ends directly with ":~".
            Select Case nUsageIndicator
                Case C_ID_MEDTYPEPRODUCTION
                    EW.Write("P*")
                Case C_ID_MEDTYPETESTDATA
                    EW.Write("T*")
            End Select
            EW.Write(":~")
        End Sub

    End Class ' Section_ISA	
    ''' <summary>
    ''' Writes the HI diagnosis segment. cDiagnosisCodes is appended right after the qualifier with
    ''' no separator, so it must supply its own leading separator and any further code composites.
    ''' </summary>
    Public Class Section_HI
        Public MyParent As ElectronicFileData
        Public cDiagnosisCodes As String
        Public IsICD10 As Boolean = False
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub 'New
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section HI: " & NameObj & " ---")
            EW.Write("HI*")
            If IsICD10 Then
                EW.Write("ABK")
            Else
                EW.Write("BK")
            End If
            EW.Write(cDiagnosisCodes + "~")

        End Sub

    End Class ' Section_HI	
    ''' <summary>
    ''' Writes a CR2 segment: eight empty elements, then the condition letter, then the X-ray flag
    ''' four elements later.
    ''' </summary>
    Public Class Section_ACUTE_COND
        Public MyParent As ElectronicFileData
        Public nCondIndex As Integer
        Public lXRay As Boolean
        Public NameObj As String = ""
        Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub 'New
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section Acute Condition: " & NameObj & " ---")
            EW.Write("CR2********")
            ' An index matching none of the constants writes no letter, leaving that element
            ' empty.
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
            If Me.lXRay Then
                EW.Write("****Y~")
            Else
                EW.Write("****N~")
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Writes one HL hierarchy segment. Two names, compared after Trim and ToUpper, override
    ''' cParentID from shared counters on EB5010.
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
        End Sub 'New
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section HL " & cID & " " & NameObj & " ---")
            ' An "OINSUREDSYS_HL" section takes its parent from EB5010.nParentHLID and records its
            ' own ID for later sections. cID must therefore be numeric, or CInt throws.
            If NameObj.ToString.Trim.ToUpper = "OINSUREDSYS_HL" Then
                cParentID = EB5010.nParentHLID.ToString
                EB5010.nInsuredSysParentId = CInt(cID)
            End If
            ' An "INSUREDSYS" section uses the ID recorded above, so it prints the right parent
            ' only if the OINSUREDSYS_HL section was written first.
            If NameObj.ToString.Trim.ToUpper = "INSUREDSYS" Then
                cParentID = EB5010.nInsuredSysParentId.ToString
            End If
            EW.Write("HL*")
            EW.Write(cID + "*")
            EW.Write(cParentID + "*")
            EW.Write(cLevelCode + "*")
            If lIsChild Then
                EW.Write("1~")

            Else
                EW.Write("0~")
            End If
        End Sub

    End Class ' Section_HL

    ''' <summary>
    ''' Writes the GE trailer with the number of transaction sets and the group control number.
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
        End Sub 'New
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section GE: " & NameObj & " ---")
            EW.Write("GE*")
            EW.Write(nSetsNumber.ToString + "*")
            ' An empty GroupControlNumber, or Nothing, which VB compares equal to "", writes
            ' "GE*n*~" with an empty control number.
            If GroupControlNumber <> "" Then
                EW.Write(GroupControlNumber + "~")

            Else
                EW.Write("~")
            End If
        End Sub

    End Class ' Section_GE

End Class
