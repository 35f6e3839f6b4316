''' <summary>
''' A mutable string holder whose Add appends to the held text, starting from an empty string.
''' </summary>
Public Class Stringer

    Private _Value As String = ""
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal Strings As String)
            _Value = Strings
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub Add(ByVal Str As String)
        _Value += Str
    End Sub

End Class
