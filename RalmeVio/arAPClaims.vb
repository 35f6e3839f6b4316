''' <summary>
''' Keeps a list of drAPClaim rows, each with its total, adjustment, balance and its own payers, and
''' aggregates them. SumAll recomputes the collection-wide totals and the four paid buckets from
''' every claim and every payer. SumInsuranceTypes rebuilds InsTypes by merging non-patient payers
''' that share an IdType, names each merged entry through Main.DM.InsType and then sorts the list by
''' that name. The sums and InsTypes are stored fields, so they reflect claims and payers only as of
''' the last call.
''' </summary>
Public Class arAPClaims
    Inherits CollectionBase

    Public Class drAPClaim
        Public PAN As String
        Public PatientFullName As String
        Public Total As Decimal = 0
        Public Adj As Decimal = 0
        Public Balance As Decimal = 0
        Public Payers As New arPayers
    End Class

    ''' <summary>
    ''' Results of SumAll; they keep their last values until SumAll runs again.
    ''' </summary>
    Public SumTotal As Decimal
    Public SumAdj As Decimal
    Public SumBalance As Decimal
    Public SumPaid_01_29 As Decimal
    Public SumPaid_30_59 As Decimal
    Public SumPaid_60_89 As Decimal
    Public SumPaid_90_XX As Decimal

    Public InsTypes As arPayers

    Default Public Property Item(ByVal Index As Integer) As drAPClaim
        Get
            Return CType(List(Index), drAPClaim)
        End Get
        Set(ByVal Value As drAPClaim)
            List(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing when the list is empty; right after AddClaim it is the new blank claim.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drAPClaim
        Get
            If List.Count > 0 Then
                Return CType(List(List.Count - 1), drAPClaim)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub AddClaim()
        List.Add(New drAPClaim)
    End Sub

    ''' <summary>
    ''' Every payer counts toward the paid buckets here, including patient payers that AddInsur
    ''' leaves out of InsTypes.
    ''' </summary>
    Public Sub SumAll()
        SumTotal = 0
        SumAdj = 0
        SumBalance = 0
        For i As Integer = 0 To Count - 1
            SumTotal += Item(i).Total
            SumAdj += Item(i).Adj
            SumBalance += Item(i).Balance
        Next
        SumPaid_01_29 = 0
        SumPaid_30_59 = 0
        SumPaid_60_89 = 0
        SumPaid_90_XX = 0
        For i As Integer = 0 To Count - 1
            For j As Integer = 0 To Item(i).Payers.Count - 1
                SumPaid_01_29 += Item(i).Payers(j).Paid_01_29
                SumPaid_30_59 += Item(i).Payers(j).Paid_30_59
                SumPaid_60_89 += Item(i).Payers(j).Paid_60_89
                SumPaid_90_XX += Item(i).Payers(j).Paid_90_XX
            Next
        Next
    End Sub

    ''' <summary>
    ''' InsTypes is replaced on every call, so repeated calls do not pile up amounts; a blank type
    ''' name is shown as "???".
    ''' </summary>
    Public Sub SumInsuranceTypes()
        InsTypes = New arPayers
        For i As Integer = 0 To Count - 1
            For j As Integer = 0 To Item(i).Payers.Count - 1
                AddInsur(Item(i).Payers(j))
            Next
        Next
        For i As Integer = 0 To InsTypes.Count - 1
            If Main.DM.InsType.GetFieldStringById(InsTypes(i).IdType, "NAME").Trim = "" Then
                InsTypes(i).TypeName = "???"
            Else
                InsTypes(i).TypeName = Main.DM.InsType.GetFieldStringById(InsTypes(i).IdType, "NAME")
            End If
        Next
        SortInsTypes()
    End Sub

    ''' <summary>
    ''' Each swap restarts the scan from the start, so names C, A, B become A, C, B, then A, B, C,
    ''' and a pass with no swap ends the loop.
    ''' </summary>
    Public Sub SortInsTypes()
        Dim bTransposition As Boolean
        If InsTypes.Count < 2 Then Exit Sub
        Dim rTemp As arPayers.drPayer
        bTransposition = True
        Do While bTransposition
            bTransposition = False
            For i As Integer = 0 To InsTypes.Count - 2
                If InsTypes.Item(i).TypeName > InsTypes.Item(i + 1).TypeName Then
                    rTemp = InsTypes.Item(i)
                    InsTypes.Item(i) = InsTypes.Item(i + 1)
                    InsTypes.Item(i + 1) = rTemp
                    rTemp = Nothing
                    bTransposition = True
                    Exit For
                End If
            Next
        Loop
    End Sub

    ''' <summary>
    ''' The first payer seen for an IdType supplies the merged entry's Id, Code, Name and FullName,
    ''' and every payer of that type then adds its four paid amounts to it.
    ''' </summary>
    Private Sub AddInsur(ByVal Ins As arPayers.drPayer)
        Dim i As Integer
        Dim bFound As Boolean
        Dim nIndex As Integer
        If Ins.IsPatient Then Exit Sub
        bFound = False
        For i = 0 To InsTypes.Count - 1
            If Ins.IdType = InsTypes(i).IdType Then
                bFound = True
                nIndex = i
                Exit For
            End If
        Next
        If Not bFound Then
            InsTypes.AddPayer(Ins.Id, Ins.IdType, Ins.Code, Ins.Name, Ins.FullName)
            nIndex = InsTypes.Count - 1
        End If
        InsTypes(nIndex).Paid_01_29 += Ins.Paid_01_29
        InsTypes(nIndex).Paid_30_59 += Ins.Paid_30_59
        InsTypes(nIndex).Paid_60_89 += Ins.Paid_60_89
        InsTypes(nIndex).Paid_90_XX += Ins.Paid_90_XX
    End Sub

End Class
