''' <summary>
''' Holds the payment types as id and display-name pairs, which the constructor fills with four
''' entries; Item and ItemLast cast the base class's untyped List back to drPMType.
''' </summary>
Public Class arPMTypes
  Inherits System.Collections.CollectionBase

  Public Sub New()
    LoadPayTypes()
  End Sub

  ''' <summary>
  ''' Adds without clearing first, so calling this again after construction appends a second copy of
  ''' all four types.
  ''' </summary>
  Public Sub LoadPayTypes()
    AddPayType(CN_CASH_1, "Cash")
    AddPayType(CN_CHECK_2, "Check")
    AddPayType(CN_CREDITCARD_3, "Credit Card")
    AddPayType(CN_EFT_4, "EFT")
  End Sub

  Public Sub AddPayType(ByVal nId As Integer,
                   ByVal sName As String)
    List.Add(New drPMType(nId, sName))
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drPMType
    Get
      Item = DirectCast(List(Index), drPMType)
    End Get
    Set(ByVal Value As drPMType)
      List(Index) = Value
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing rather than throwing when the list is empty.
  ''' </summary>
  ReadOnly Property ItemLast() As drPMType
    Get
      If List.Count > 0 Then
        ItemLast = DirectCast(List(List.Count - 1), drPMType)
      Else
        ItemLast = Nothing
      End If
    End Get
  End Property

  Public Class drPMType
    Public Id As Integer
    Public Name As String

    Public Sub New(ByVal nId As Integer,
                   ByVal sName As String)
      Id = nId
      Name = sName
    End Sub

  End Class

End Class
