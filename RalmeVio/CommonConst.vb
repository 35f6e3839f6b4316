''' <summary>
''' Constants the data classes share: the Id of a row object that is not saved yet (a new dr*
''' object's Id, as its Save methods test before they insert).
''' </summary>
Friend Class CommonConst
    Friend Const EmptyNewId As Integer = 0
End Class
