' Holds one claim identifier, serialized as the ID element under each UBClaim, and ID starts as an
' empty string, not Nothing.
Option Strict On
Option Explicit On 

Namespace UB_Data
    Public Class UBClaim
        Private _id As String

        Public Sub New()
            _id = ""
        End Sub


        Public Property ID() As String
            Get
                Return _id
            End Get
            Set(ByVal value As String)
                _id = value
            End Set
        End Property
    End Class
End Namespace
