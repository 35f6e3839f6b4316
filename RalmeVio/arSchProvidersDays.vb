''' <summary>
''' A typed list of wrapper objects, each holding one arSchProvDays week. AddWeek wraps a week and
''' appends it, and the indexer casts stored items back to the wrapper type. ItemLast returns the
''' most recently added entry, or Nothing when the list is empty.
''' </summary>
Public Class arSchProvidersDays
    Inherits System.Collections.CollectionBase

    Public Sub New()
    End Sub
    Public Sub AddWeek(ByVal oWeek As arSchProvDays)
        List.Add(New drSchProvidersDays(oWeek))
    End Sub
    Default Public Property Item(ByVal Index As Integer) As drSchProvidersDays
        Get
            ' An index outside the list raises ArgumentOutOfRangeException from CollectionBase.
            Return CType(List(Index), drSchProvidersDays)
        End Get
        Set(ByVal value As drSchProvidersDays)
            List(Index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drSchProvidersDays
        Get
            If List.Count > 0 Then
                ItemLast = CType(List(List.Count - 1), drSchProvidersDays)
            Else
                ItemLast = Nothing
            End If
        End Get
    End Property

    Public Class drSchProvidersDays
        Public Week As arSchProvDays
        Public Sub New(ByVal oWeek As arSchProvDays)
            Week = oWeek
        End Sub
    End Class
End Class
