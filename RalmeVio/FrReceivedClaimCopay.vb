''' <summary>
''' Declares the FrReceivedClaimCopay class with no members in its body.
''' </summary>
Public Class FrReceivedClaimCopay
End Class
