''' <summary>
''' Keeps a collection of facilities, each with its code, name, a combined display name, period and
''' year-to-date financial figures, months and claims. The totals SumFin and SumFinYTD are built by
''' adding the matching drFin figures field by field across all facilities. The figures come either
''' from each facility's own Fin and FinYTD or from the totals already held by its claims. Nothing
''' here creates these objects, so both totals must be assigned before summing. Each facility's Fin,
''' FinYTD or Claims must also be assigned, depending on which sum reads them.
''' </summary>
Public Class arFacilities : Inherits CollectionBase
    Public SumFin As drFin
    Public SumFinYTD As drFin
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Orders facilities by Code. It swaps the first adjacent pair out of order, restarts the scan,
    ''' and stops after a pass with no swap.
    ''' </summary>
    Public Sub Sort()
        Dim bFinished As Boolean
        Dim tmp As drFacility

        If Count < 2 Then Exit Sub

        bFinished = False
        While Not bFinished
            bFinished = True
            For n As Integer = 0 To Count - 2
                ' The > operator on strings follows the project's Option Compare setting; codes
                ' "B","A","C" end as "A","B","C".
                If Item(n).Code > Item(n + 1).Code Then
                    tmp = Item(n)
                    Item(n) = Item(n + 1)
                    Item(n + 1) = tmp
                    tmp = Nothing
                    bFinished = False
                    Exit For
                End If
            Next
        End While
    End Sub

    Public Enum SortFields
        CODE
        NAME
    End Enum

    Public Sub SumAllFacilities()
        ' Clearing first makes each call a fresh total instead of adding onto the previous one.
        SumFin.ClearValues()
        For X As Integer = 0 To Count - 1
            SumFin.Adjustment += Item(X).Fin.Adjustment
            SumFin.Balance += Item(X).Fin.Balance
            SumFin.ClaimsCount += Item(X).Fin.ClaimsCount
            SumFin.Paid += Item(X).Fin.Paid
            SumFin.PaidCredit += Item(X).Fin.PaidCredit
            SumFin.CreditReceived += Item(X).Fin.CreditReceived
            SumFin.PaidDeductible += Item(X).Fin.PaidDeductible
            SumFin.PaidRefund += Item(X).Fin.PaidRefund
            SumFin.Refund += Item(X).Fin.Refund
            SumFin.TotalAR += Item(X).Fin.TotalAR
            SumFin.TotalCharge += Item(X).Fin.TotalCharge
            SumFin.TimeUnits += Item(X).Fin.TimeUnits
            SumFin.ModUnits += Item(X).Fin.ModUnits
            SumFin.TotalUnits += Item(X).Fin.TotalUnits
            SumFin.Units += Item(X).Fin.Units
            SumFin.TotalActualCost += Item(X).Fin.TotalActualCost
            SumFin.PaidPMCash += Item(X).Fin.PaidPMCash
            SumFin.PaidPMCheck += Item(X).Fin.PaidPMCheck
            SumFin.PaidPMCreditCard += Item(X).Fin.PaidPMCreditCard
            SumFin.PaidPMEFT += Item(X).Fin.PaidPMEFT
            SumFin.SalesTax += Item(X).Fin.SalesTax
            SumFin.CreditAppliedPayments += Item(X).Fin.CreditAppliedPayments
            SumFin.CreditAppliedCoPay += Item(X).Fin.CreditAppliedCoPay
        Next

        ' The year-to-date total is built in its own pass from each facility's FinYTD, using the
        ' same fields as the period total.
        SumFinYTD.ClearValues()
        For X As Integer = 0 To Count - 1
            SumFinYTD.Adjustment += Item(X).FinYTD.Adjustment
            SumFinYTD.Balance += Item(X).FinYTD.Balance
            SumFinYTD.ClaimsCount += Item(X).FinYTD.ClaimsCount
            SumFinYTD.Paid += Item(X).FinYTD.Paid
            SumFinYTD.PaidCredit += Item(X).FinYTD.PaidCredit
            SumFinYTD.CreditReceived += Item(X).FinYTD.CreditReceived
            SumFinYTD.PaidDeductible += Item(X).FinYTD.PaidDeductible
            SumFinYTD.PaidRefund += Item(X).FinYTD.PaidRefund
            SumFinYTD.Refund += Item(X).FinYTD.Refund
            SumFinYTD.TotalAR += Item(X).FinYTD.TotalAR
            SumFinYTD.TotalCharge += Item(X).FinYTD.TotalCharge
            SumFinYTD.TimeUnits += Item(X).FinYTD.TimeUnits
            SumFinYTD.ModUnits += Item(X).FinYTD.ModUnits
            SumFinYTD.TotalUnits += Item(X).FinYTD.TotalUnits
            SumFinYTD.Units += Item(X).FinYTD.Units
            SumFinYTD.TotalActualCost += Item(X).FinYTD.TotalActualCost
            SumFinYTD.PaidPMCash += Item(X).FinYTD.PaidPMCash
            SumFinYTD.PaidPMCheck += Item(X).FinYTD.PaidPMCheck
            SumFinYTD.PaidPMCreditCard += Item(X).FinYTD.PaidPMCreditCard
            SumFinYTD.PaidPMEFT += Item(X).FinYTD.PaidPMEFT
            SumFinYTD.SalesTax += Item(X).FinYTD.SalesTax
            SumFinYTD.CreditAppliedPayments += Item(X).FinYTD.CreditAppliedPayments
            SumFinYTD.CreditAppliedCoPay += Item(X).FinYTD.CreditAppliedCoPay
        Next
    End Sub

    ''' <summary>
    ''' Replaces SumFin with totals taken from each facility's Claims.SumFin, which must already
    ''' hold that facility's sums. CreditReceived, TotalActualCost and the two CreditApplied fields
    ''' are not added here, so they keep the value ClearValues gives them. SumFinYTD is not changed.
    ''' </summary>
    Public Sub SumClaimsFin()
        SumFin.ClearValues()
        For X As Integer = 0 To Count - 1
            SumFin.Adjustment += Item(X).Claims.SumFin.Adjustment
            SumFin.Balance += Item(X).Claims.SumFin.Balance
            SumFin.ClaimsCount += Item(X).Claims.SumFin.ClaimsCount
            SumFin.Paid += Item(X).Claims.SumFin.Paid
            SumFin.PaidCredit += Item(X).Claims.SumFin.PaidCredit
            SumFin.PaidDeductible += Item(X).Claims.SumFin.PaidDeductible
            SumFin.PaidRefund += Item(X).Claims.SumFin.PaidRefund
            SumFin.Refund += Item(X).Claims.SumFin.Refund
            SumFin.TotalAR += Item(X).Claims.SumFin.TotalAR
            SumFin.TotalCharge += Item(X).Claims.SumFin.TotalCharge
            SumFin.TimeUnits += Item(X).Claims.SumFin.TimeUnits
            SumFin.ModUnits += Item(X).Claims.SumFin.ModUnits
            SumFin.TotalUnits += Item(X).Claims.SumFin.TotalUnits
            SumFin.Units += Item(X).Claims.SumFin.Units
            SumFin.PaidPMCash += Item(X).Claims.SumFin.PaidPMCash
            SumFin.PaidPMCheck += Item(X).Claims.SumFin.PaidPMCheck
            SumFin.PaidPMCreditCard += Item(X).Claims.SumFin.PaidPMCreditCard
            SumFin.PaidPMEFT += Item(X).Claims.SumFin.PaidPMEFT
            SumFin.SalesTax += Item(X).Claims.SumFin.SalesTax
        Next
    End Sub

    Public Sub AddFacility(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String)
        Dim oFacility As New drFacility(nId, sCode, sName)
        Me.List.Add(oFacility)
    End Sub

    ''' <summary>
    ''' Typed access over the untyped List. An index outside 0 to Count - 1 throws from the
    ''' underlying list.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As drFacility
        Get
            Return CType(List(Index), drFacility)
        End Get
        Set(ByVal value As drFacility)
            List(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when the collection is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drFacility
        Get
            If Me.List.Count > 0 Then
                Return CType(Me.List(Me.List.Count - 1), drFacility)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Class drFacility
        Public Id As Integer
        Public Code As String
        Public Name As String
        Public FullName As String
        Public Fin As drFin
        Public FinYTD As drFin
        Public Months As arMonths
        Public Claims As arClaims

        ''' <summary>
        ''' Both strings are trimmed before they are stored, so neither may be Nothing. FullName
        ''' joins code and name with a comma only when both are present: (" 01 ", "Main") gives "01,
        ''' Main", ("", "Main") gives "Main", and ("01", "") gives "01".
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String)
            sCode = sCode.Trim
            sName = sName.Trim

            Id = nId
            Code = sCode
            Name = sName
            If sName.Length > 0 Then
                If sCode.Length > 0 Then FullName = sCode + ", " + sName Else FullName = sName
            Else
                If sCode.Length > 0 Then FullName = sCode Else FullName = ""
            End If
        End Sub

        ''' <summary>
        ''' Uses a space instead of FullName's comma and keeps empty parts, so code "01" with an
        ''' empty name gives "01 ".
        ''' </summary>
        Public Function GetFullTitle() As String
            Return Code.Trim + " " + Name.Trim
        End Function

    End Class
End Class
