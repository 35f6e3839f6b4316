' Computes the amount a patient owes on one claim. The claim's primary, secondary and tertiary
' insurance rows and the patient row are loaded first. The claim's payment and adjustment records
' are then read in date order, and each record's two-part type code sets flags. A fixed chain of
' overriding checks turns those flags into one responsibility code. That code picks zero, the
' balance from GetClaimBalance, the last record's amount or a stored patient responsibility
' amount, and the claim's interest and filing fee are then added.
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.ServiceModel

Partial Class DataManager
#Region "Variables & Constants"

    'Database datasets
    'Internal

#End Region
#Region "Local Functions"

    ''' <summary>
    ''' Returns 0 when the claim does not exist. IdPatient is used only to load the patient row and
    ''' to name the patient in the unknown-type error message.
    ''' </summary>
    Friend Function GetClaimPatPortion(IdClaim As Integer, IdPatient As Integer) As Decimal
        Dim RowInsPri As DataRow
        Dim RowInsSec As DataRow
        Dim RowInsTer As DataRow
        Dim DsPayLocal As DataView
        Dim DsPatient As DataView
        Dim dr As DataRowView
        Dim PNBtype As String
        Dim i As Integer
        Dim resValue As Decimal
        Dim typeResp As Integer
        Dim HavePrimIns As Boolean
        Dim HaveSecIns As Boolean
        Dim HaveTerIns As Boolean
        Dim HavePatResAfterDedPayment As Boolean = False
        Dim HavePrimPayment As Boolean
        Dim HaveSecPayment As Boolean
        Dim HaveTerPayment As Boolean
        Dim HaveIndependentPayment As Boolean
        Dim HavePatPayment As Boolean
        Dim HavePatBilling As Boolean
        Dim HaveSecBilling As Boolean
        Dim HaveTerBilling As Boolean
        Dim HaveIndBilling As Boolean
        Dim HaveLawyerBilling As Boolean
        Dim HaveAdjAfterReassign As Boolean
        Dim HavePatResponsibility As Boolean
        Dim HavePatReassign As Boolean
        ' Holds the amount of the most recent patient reassignment or patient responsibility
        ' record, because each later matching record overwrites it.
        Dim Pat_Res_Assgn_amount As Decimal

        HaveTerPayment = False
        HaveIndependentPayment = False
        HavePrimPayment = False
        HaveSecPayment = False
        HavePatPayment = False
        HavePatBilling = False
        HaveSecBilling = False
        HaveTerBilling = False
        HaveIndBilling = False
        HaveLawyerBilling = False
        HaveAdjAfterReassign = False
        HavePatResAfterDedPayment = False

        ' A missing claim returns 0 before any query runs, so no interest or filing fee is added.
        Dim Claim = Main.DM.Claims.GetRowById(IdClaim)
        If Claim Is Nothing Then
            Return 0
        End If

        RowInsPri = GetInsRowByTypeAll(Claim, Main.PRIMARY)
        RowInsSec = GetInsRowByTypeAll(Claim, Main.SECONDARY)
        RowInsTer = GetInsRowByTypeAll(Claim, Main.TERTIARY)
        HavePrimIns = False
        HaveSecIns = False
        HaveTerIns = False

        DsPatient = Main.DM.GetData("select * from PATIENT2 where ID=" & IdPatient.ToString)
        ' The insurance flags are set only when exactly one patient row is found. With zero or
        ' several rows they stay False, which leads the checks below toward code 4 unless a later
        ' check overrides it.
        If DsPatient Is Nothing OrElse DsPatient.Count <> 1 Then
        Else
            If RowInsPri Is Nothing Then
                HavePrimIns = False
            Else
                ' An insurance row whose ID is zero or negative counts as no insurance.
                HavePrimIns = Not CInt(RowInsPri("ID")) <= 0
            End If
            If RowInsSec Is Nothing Then
                HaveSecIns = False
            Else
                HaveSecIns = Not CInt(RowInsSec("ID")) <= 0
            End If
            If RowInsTer Is Nothing Then
                HaveTerIns = False
            Else
                Dim id As Integer = CInt(RowInsTer("ID"))
                HaveTerIns = Not id <= 0
            End If
        End If

        ' Ordering by PNBDATE and then ID makes the last row of the view the most recent record.
        ' The loop's last-record tests and the final DsPayLocal(Count - 1) lookups depend on this
        ' order.
        DsPayLocal = Main.DM.GetData("select P.ID,PNBDATE,AMOUNT,PNBTYPE,PNBTYPE2,ISNOTBILL, BALANCE, C.IDINSUR " &
                                        "from PAYNADJ P INNER JOIN CLAIMS C on C.ID = P.IDCLAIMS " &
                                        "where IDCLAIMS=" & IdClaim.ToString & " order by PNBDATE,ID")

        ' With no records, the claim is read directly. A claim marked not billable or having
        ' IDINSUR 0 returns its raw balance, without interest or filing fee. Otherwise the empty
        ' view skips the loop and all flags stay False.
        If DsPayLocal.Count = 0 Then
            Dim ClaimLocal As DataRow = Main.DM.GetDataRow("SELECT ISNOTBILL, IDINSUR, BALANCE from CLAIMS " &
                                                            "WHERE ID = " & IdClaim.ToString)
            If CBool(ClaimLocal("ISNOTBILL")) Or CInt(ClaimLocal("IDINSUR")) = 0 Then ' No insurance
                resValue = CType(ClaimLocal("BALANCE"), Decimal)
                Return resValue
            End If
        End If

        HavePrimPayment = False
        HaveSecPayment = False
        HaveTerPayment = False
        HaveIndependentPayment = False
        HavePatPayment = False
        Pat_Res_Assgn_amount = 0
        For i = 0 To DsPayLocal.Count - 1
            dr = DsPayLocal(i)
            ' A record that is not billable, or whose IDINSUR is 0, returns that row's BALANCE at
            ' once. The interest and filing fee are skipped, and so is the cleanup at the end.
            If CBool(dr("ISNOTBILL")) Or CInt(dr("IDINSUR")) = 0 Then ' No insurance
                resValue = CType(dr("BALANCE"), Decimal)
                Return resValue
            End If
            ' The type key is the two codes written side by side as text. For example, PNBTYPE 8
            ' and PNBTYPE2 3 give "83", and 10 and 1 give "101".
            PNBtype = CInt(dr("PNBTYPE")).ToString & CInt(dr("PNBTYPE2")).ToString
            ' The billing flags and HavePatReassign are reset on every row, so only the last
            ' record can leave them True. The payment flags, HavePatResponsibility and
            ' HaveLawyerBilling build up across all rows.
            HavePatBilling = False
            HaveSecBilling = False
            HaveTerBilling = False
            HaveIndBilling = False
            HavePatReassign = False
            Select Case PNBtype

                Case Main.CN_PAYMENT_PRIMARY_11
                    HavePrimPayment = True
                Case Main.CN_PAYMENT_SECONDARY_12
                    HaveSecPayment = True
                Case Main.CN_PAYMENT_TERTIARY_16
                    HaveTerPayment = True
                Case Main.CN_PAYMENT_INDEPENDENT_17
                    HaveIndependentPayment = True
                Case Main.CN_PAYMENT_PATIENT_13
                    HavePatPayment = True
                Case Main.CN_PAYMENT_LAWYER_14, Main.CN_PAYMENT_DOCS_15 'None
                Case Main.CN_BILLED_PRIMARY_21 'None
                Case Main.CN_BILLED_SECONDARY_22
                    HaveSecBilling = True
                Case Main.CN_BILLED_TERTIARY_26
                    HaveTerBilling = True
                Case Main.CN_BILLED_INDEPENDENT_27
                    HaveIndBilling = True
                Case Main.CN_BILLED_PATIENT_23
                    HavePatBilling = True
                Case Main.CN_BILLED_LAWYER_24
                    HaveLawyerBilling = True
                Case Main.CN_BILLED_DOCS_25 'None
                Case Main.CN_ADJUSTMENTS_PRIMARY_31, Main.CN_ADJUSTMENTS_SECONDARY_32,
                     Main.CN_ADJUSTMENTS_TERTIARY_36, Main.CN_ADJUSTMENTS_INDEPENDENT_37, Main.CN_ADJUSTMENTS_PATIENT_33 'None
                Case Main.CN_ADJUSTMENTS_LAWYER_34, Main.CN_ADJUSTMENTS_DOCS_35 'None
                Case Main.CN_REFUND_PRIMARY_41, Main.CN_REFUND_SECONDARY_42, Main.CN_REFUND_TERTIARY_46, Main.CN_REFUND_INDEPENDENT_47, Main.CN_REFUND_PATIENT_43,
                     Main.CN_REFUND_LAWYER_44, Main.CN_REFUND_DOCS_45
                    'none
                Case Main.CN_COPAY_PRIMARY_51
                    HavePrimPayment = True
                Case Main.CN_COPAY_SECONDARY_52, Main.CN_COPAY_TERTAIRY_56, Main.CN_COPAY_INDEPENDENT_57, Main.CN_COPAY_PATIENT_53, Main.CN_COPAY_LAWYER_54, Main.CN_COPAY_DOCS_55
                    'none
                Case Main.CN_DEDUCTIBLE_PRIMARY_61
                    HavePrimPayment = True
                Case Main.CN_DEDUCTIBLE_SECONDARY_62, Main.CN_DEDUCTIBLE_TERTIARY_66, Main.CN_DEDUCTIBLE_INDEPENDENT_67, Main.CN_DEDUCTIBLE_PATIENT_63, Main.CN_DEDUCTIBLE_LAWYER_64, Main.CN_DEDUCTIBLE_DOCS_65,
                    Main.CN_DOCUMENT_PRIMARY_71, Main.CN_DOCUMENT_SECONDARY_72, Main.CN_DOCUMENT_TERTIARY_76, Main.CN_DOCUMENT_INDEPENDENT_77
                    'none
                Case Main.CN_DOCUMENT_PATIENT_73

                    HavePatPayment = True
                Case Main.CN_DOCUMENT_LAWYER_74, Main.CN_DOCUMENT_DOCS_75
                    'none
                Case Main.CN_REASSIGN_PRIMARY_81
                    ' A reassignment to an insurer matters only when it is the final record. It
                    ' then sets HaveAdjAfterReassign, which forces the responsibility code to 0.
                    If i = DsPayLocal.Count - 1 Then
                        HaveAdjAfterReassign = True
                    End If
                Case Main.CN_REASSIGN_SECONDARY_82
                    If i = DsPayLocal.Count - 1 Then
                        HaveAdjAfterReassign = True
                    End If
                Case Main.CN_REASSIGN_TERTIARY_86
                    If i = DsPayLocal.Count - 1 Then
                        HaveAdjAfterReassign = True
                    End If
                Case Main.CN_REASSIGN_INDEPENDENT_87
                    If i = DsPayLocal.Count - 1 Then
                        HaveAdjAfterReassign = True
                    End If
                Case Main.CN_REASSIGN_PATIENT_83
                    ' HavePatResponsibility is never reset in the loop, so a patient reassignment
                    ' anywhere in the history still counts in the checks after the loop.
                    HavePatReassign = True
                    HavePatResponsibility = True
                    Pat_Res_Assgn_amount = CType(dr("AMOUNT"), Decimal)
                Case Main.CN_REASSIGN_LAWYER_84, Main.CN_REASSIGN_DOCS_85
                    'none
                Case Main.CN_DEDUCTIBLE_PAYMENT_PRIMARY_91
                    HavePrimPayment = True
                Case Main.CN_DEDUCTIBLE_PAYMENT_SECONDARY_92
                    HaveSecPayment = True
                Case Main.CN_DEDUCTIBLE_PAYMENT_TERTIARY_96
                    HaveTerPayment = True
                Case Main.CN_DEDUCTIBLE_PAYMENT_INDEPENDENT_97
                    HaveIndependentPayment = True
                Case Main.CN_DEDUCTIBLE_PAYMENT_PATIENT_93
                    HavePatPayment = True
                Case Main.CN_DEDUCTIBLE_PAYMENT_LAWYER_94, Main.CN_DEDUCTIBLE_PAYMENT_DOCS_95
                    'none
                Case Main.CN_PAT_RESPONSIBILITY_PRIMARY_101, Main.CN_PAT_RESPONSIBILITY_SECONDARY_102, Main.CN_PAT_RESPONSIBILITY_TERTIARY_106, Main.CN_PAT_RESPONSIBILITY_INDEPENDENT_107, Main.CN_PAT_RESPONSIBILITY_PATIENT_103, Main.CN_PAT_RESPONSIBILITY_LAWYER_104, Main.CN_PAT_RESPONSIBILITY_DOCS_105
                    ' Every patient responsibility type is handled the same way, whoever it was
                    ' recorded for.
                    HavePatResAfterDedPayment = True
                    Pat_Res_Assgn_amount = CType(dr("AMOUNT"), Decimal)
                Case Main.CN_PAT_INTEREST_RATE_113, Main.CN_PAT_FILING_FEE_123
                    'none
                Case Else
                    ' An unknown type code only shows an error naming the record ID, type and
                    ' patient. The loop then goes on with the next record.
                    Main.ShowError("Er453 - Check Payment Id : " &
                                   DsPayLocal(i)("ID").ToString &
                                   ", Type:" & PNBtype & ", Patient : " &
                                   Main.DM.Patient.GetFullName(CInt(DsPatient(0)("ID"))))
            End Select

        Next
        ' Each check can overwrite the one before, so the last true test wins. For example, a
        ' final patient billing sets 3, but an earlier secondary payment then changes it to 2.
        ' HaveAdjAfterReassign always has the final word.
        typeResp = 0
        If HavePatBilling Then
            typeResp = 3
        End If
        If HavePrimPayment And (Not HaveSecIns) Then
            typeResp = 1
        End If
        If (Not HavePrimIns) And (Not HaveSecIns) Then
            typeResp = 4
        End If
        If HaveSecPayment Then
            typeResp = 2
        End If
        If HaveTerPayment Then
            typeResp = 10
        End If
        If (HaveIndependentPayment) Then
            typeResp = 11
        End If
        If HaveTerBilling Then
            typeResp = 12
        End If
        If HaveIndBilling Then
            typeResp = 13
        End If
        If HaveSecBilling Then
            typeResp = 6
        End If
        If HavePatReassign Then
            typeResp = 7
        End If
        ' These checks can override code 7, so code 7 survives only when a patient payment exists.
        ' With a primary payment, code 8 takes the full claim balance. Without one, code 9 takes
        ' the stored responsibility amount.
        If HavePrimPayment Then
            If HavePatResponsibility And Not HavePatPayment Then
                typeResp = 8
            End If
        Else
            If HavePatResponsibility And Not HavePatPayment Then
                typeResp = 9
            End If
        End If
        If HavePatResAfterDedPayment Then
            typeResp = 14
        End If
        If HaveLawyerBilling Then
            typeResp = 16
        End If
        If HaveAdjAfterReassign Then
            typeResp = 0
        End If
        ' Codes 3, 16 and 7 take the amount of the last record in date order. Codes 9 and 14 take
        ' Pat_Res_Assgn_amount. Codes 1, 2, 4, 10, 11 and 8 take the claim balance. Codes 0, 6, 12
        ' and 13 give zero.
        Select Case typeResp
            Case 0
                resValue = 0
            Case 1, 2, 4, 10, 11
                resValue = Me.GetClaimBalance(IdClaim, False)
            Case 3, 16
                resValue = CDec(DsPayLocal((DsPayLocal.Count - 1))("AMOUNT"))
            Case 6, 12, 13
                resValue = 0
            Case 7
                resValue = CDec(DsPayLocal((DsPayLocal.Count - 1))("AMOUNT"))
            Case 8
                resValue = Me.GetClaimBalance(IdClaim, False)
            Case 9, 14
                resValue = Pat_Res_Assgn_amount
            Case Else
                resValue = 0
        End Select

        ' Interest and filing fee are added on every path that reaches this point, including code
        ' 0. So a claim judged to need nothing from the patient can still return a non-zero
        ' amount.
        resValue = resValue + Me.GetClaimInterestRate(IdClaim) + Me.GetClaimFilingFee(IdClaim)

        ' The backing tables are cleared before the views are disposed. The computed value has
        ' already been copied to resValue.
        DsPayLocal.Table.Clear()
        DsPayLocal.Dispose()
        DsPayLocal = Nothing

        DsPatient.Table.Clear()
        DsPatient.Dispose()
        DsPatient = Nothing

        Return resValue
    End Function

#End Region

End Class
