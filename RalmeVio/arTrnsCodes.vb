''' <summary>
''' A fixed list of four transport codes, built in the constructor and read by index, each pairing
''' an Id constant with a display name and a one-letter code.
''' </summary>
Public Class arTrnsCodes
    Inherits System.Collections.CollectionBase
    ' Загрузки значений
    Public Sub New()
        LoadTransportCode()
    End Sub
    Public Sub LoadTransportCode()
        ' Entry order fixes the indexes, Initial Trip at 0 through Round Trip at 3; calling
        ' LoadTransportCode again appends duplicates.
        AddTransportCode(CN_TRNSCODE_INITIAL_TRIP_1, "Initial Trip", "I")
        AddTransportCode(CN_TRNSCODE_RETURN_TRIP_2, "Return Trip", "R")
        AddTransportCode(CN_TRNSCODE_TRANSFER_TRIP_3, "Transfer Trip", "T")
        AddTransportCode(CN_TRNSCODE_ROUND_TRIP_4, "Round Trip", "X")
    End Sub
    Public Sub AddTransportCode(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
        Me.List.Add(New drTrnsCode(nId, sName, sCode))
    End Sub
    Default Public Property Item(ByVal Index As Integer) As drTrnsCode
        Get
            ' Items come back from the untyped inner list and are converted to drTrnsCode.
            Return Me.List(Index)
        End Get
        Set(ByVal value As drTrnsCode)
            Me.List(Index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drTrnsCode
        Get
            ' Nothing when the list is empty.
            If Me.List.Count > 0 Then
                Return Me.List(Me.List.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Class drTrnsCode
        Public Id As Integer
        Public Code As String
        Public Name As String
        Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
            Id = nId : Name = sName : Code = sCode
        End Sub
    End Class
End Class
