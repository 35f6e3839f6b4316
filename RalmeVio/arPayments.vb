''' <summary>
''' Holds payment records: AddPayment appends a drPayment whose fields are all at their defaults
''' (empty strings for the payment type name and check number), Item reads or replaces an entry by
''' zero-based position, and ItemLast returns the newest entry or Nothing when empty.
''' </summary>
Public Class arPayments
  Inherits System.Collections.CollectionBase

  Public Sub AddPayment()
    List.Add(New drPayment)
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drPayment
    Get
      Item = DirectCast(List(Index), drPayment)
    End Get
    Set(ByVal Value As drPayment)
      List(Index) = Value
    End Set
  End Property

  ReadOnly Property ItemLast() As drPayment
    Get
      If List.Count > 0 Then
        ItemLast = DirectCast(List(List.Count - 1), drPayment)
      Else
        ItemLast = Nothing
      End If
    End Get
  End Property

  Public Class drPayment
    Public Id As Integer
    Public IdPatient As Integer
    Public IdClaim As Integer
    Public PaymDate As Date
    Public DOS As Date
    Public IdPayer As Integer
    Public IdTransaction As Integer
    Public IdPmType As Integer
    Public PmTypeName As String = ""
    Public PmTypeCheckNo As String = ""
    Public Amount As Decimal
  End Class
End Class
