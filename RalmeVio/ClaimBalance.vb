''' <summary>
''' Builds per-transaction balances for one claim. The constructor reads the claim's total and
''' minute charges, then loads the claim's TRANSACT rows in ID order into ClaimProcs, where each
''' balance starts at the charged units. When detail is requested, it also passes summed
''' payment-detail amounts to ClaimProcs. GetBalance afterwards looks up one transaction by ID and
''' gives 0 when none is found. A claim ID of 0, a missing claim row or a claim with no transactions
''' leaves ClaimProcs empty.
''' </summary>
Public Class ClaimBalance
    Public IdClaim As Integer
    Public ClaimProcs As arClaimProcs
    Public TotalCharges As Decimal
    Public MinutCharges As Decimal
    Public IsDetailBalance As Boolean       'true for Payments' detailed info for the transactions.
    Public Sub New(ByVal nIdClaim As Integer, ByVal IsDetailed As Boolean)
        IdClaim = nIdClaim
        ClaimProcs = New arClaimProcs
        If IdClaim = 0 Then Exit Sub

        Dim rwClaim = Main.DM.Claims.GetRowById2(IdClaim)
        If rwClaim Is Nothing Then Exit Sub     '20240827
        TotalCharges = CDec(rwClaim("TOTALCHARG"))
        MinutCharges = CDec(rwClaim("MINUTCHARG"))
        rwClaim = Nothing

        Dim dvTransact As DataView = Main.DM.GetData("SELECT ID,IDPROCCODE,SERVFROM,UNITSCHARG FROM TRANSACT WHERE IDCLAIMS=" & IdClaim.ToString & " ORDER BY ID")
        If dvTransact Is Nothing OrElse dvTransact.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim rw As DataRowView
        For i = 0 To dvTransact.Count - 1
            rw = dvTransact.Item(i)
            ClaimProcs.AddProcedure()
            ClaimProcs.ItemLast.IdTran = CInt(rw("ID"))
            ClaimProcs.ItemLast.IdProc = CInt(rw("IDPROCCODE"))
            ClaimProcs.ItemLast.UnitsCharge = CDec(rw("UNITSCHARG"))
            ' Minute charges are folded into the first transaction only, which is the lowest ID
            ' because of ORDER BY ID. For example, units of 100 and minute charges of 15 give the
            ' first item a starting balance of 115, while later items keep their own units.
            If i = 0 Then ClaimProcs.ItemLast.UnitsCharge += MinutCharges
            ClaimProcs.ItemLast.Balance = ClaimProcs.ItemLast.UnitsCharge
        Next

        dvTransact.Table.Clear()
        dvTransact.Dispose()
        dvTransact = Nothing

        If IsDetailed Then
            Dim dvDetails As DataView

            IsDetailBalance = True
            ' Amounts are summed per transaction, type and second type, and ifnull turns an empty
            ' sum into 0. Groups come back ordered by payment date, then by payment ID.
            dvDetails = Main.DM.GetData("SELECT IDTRANSACT,PNBTYPE,PNBTYPE2, ifnull(SUM(PAYNADJDETAILS.AMOUNT),0) AS AMOUNT, ISDETAILS FROM PAYNADJDETAILS LEFT JOIN PAYNADJ ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ WHERE IDCLAIMS = " & IdClaim.ToString & " GROUP BY 1,2,3 ORDER BY PNBDATE,PAYNADJ.ID")
            If dvDetails IsNot Nothing AndAlso dvDetails.Count <> 0 Then
                For i = 0 To dvDetails.Count - 1
                    rw = dvDetails.Item(i)
                    Dim nType As Integer = CInt(rw("PNBTYPE"))
                    Dim nType2 As Integer = CInt(rw("PNBTYPE2"))
                    ' Only the listed types reach ClaimProcs; rows of any other type are read and
                    ' skipped.
                    Select Case nType
                        Case CN_PAYMENT_1, CN_ADJUSTMENTS_3, CN_REFUND_4, CN_COPAY_5, CN_DEDUCTIBLE_BILLED_6, CN_DEDUCTIBLE_PAYMENT_9
                            IsDetailBalance = True
                            ClaimProcs.AddDetailPayment(CInt(dvDetails.Item(i)("IDTRANSACT")), CDec(dvDetails.Item(i)("AMOUNT")))
                    End Select
                Next
            End If

        End If
    End Sub

    Public Function GetBalance(ByVal IdTransact As Integer) As Decimal
        Dim Proc = ClaimProcs.GetClaimProc(IdTransact)
        If Proc IsNot Nothing Then
            Return Proc.Balance
        End If
        Return 0
    End Function
End Class
