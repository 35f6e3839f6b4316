''' <summary>
''' Holds a typed list of claim and transaction id pairs, built on CollectionBase. Add wraps both
''' ids in a drClaimProc. The default Items property reads or replaces an entry by position and
''' casts it back to drClaimProc. Duplicate pairs are accepted.
''' </summary>
Public Class arClaimsProcs
    Inherits System.Collections.CollectionBase
    Public Class drClaimProc
        Public IdClaim As Integer
        Public IdTransact As Integer
        Public Sub New(ByVal nIdClaim As Integer, ByVal nIdTransact As Integer)
            IdClaim = nIdClaim
            IdTransact = nIdTransact
        End Sub
    End Class
    Public Sub Add(ByVal nIdClaim As Integer, ByVal nIdTransact As Integer)
        List.Add(New drClaimProc(nIdClaim, nIdTransact))
    End Sub
    Default Public Property Items(ByVal Index As Integer) As drClaimProc
        Get
            Return CType(List(Index), drClaimProc)
        End Get
        Set(ByVal Value As drClaimProc)
            List(Index) = Value
        End Set
    End Property
End Class
