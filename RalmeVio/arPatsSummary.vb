''' <summary>
''' Holds per-patient summary records in a CollectionBase list, each an Id and a drFin Summary left
''' Nothing until assigned; AddPatient appends one and ItemLast returns the newest, or Nothing when
''' empty.
''' </summary>
Public Class arPatsSummary
  Inherits CollectionBase

  Public Sub AddPatient(ByVal nId As Integer)
    List.Add(New drPatSummary(nId))
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drPatSummary
    Get
      Return CType(List(Index), drPatSummary)
    End Get
    Set(ByVal Value As drPatSummary)
      List(Index) = Value
    End Set
  End Property
  Public ReadOnly Property ItemLast() As drPatSummary
    Get
      If List.Count > 0 Then Return CType(List.Item(List.Count - 1), drPatSummary) Else Return Nothing
    End Get
  End Property

  Class drPatSummary
    Public Id As Integer
    Public Summary As drFin
    Public Sub New(ByVal nId As Integer)
      Id = nId
    End Sub
  End Class
End Class
