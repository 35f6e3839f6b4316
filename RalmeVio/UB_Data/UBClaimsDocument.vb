' Collects UBClaim objects in insertion order and serializes them as repeated UBClaim elements
' directly under a DOCUMENT123 root.
Option Strict On
Option Explicit On 

Imports System.Xml.Serialization

Namespace UB_Data
    <XmlRootAttribute("DOCUMENT123",
                 [Namespace]:="https://www.billing.example/", _
                 IsNullable:=True)> _
    Public Class UBclaimsDocument

        Private arClaims As New List(Of UBClaim)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The claim is appended without null or duplicate checks.
        ''' </summary>
        Public Sub addClaim(ByVal claim As UBClaim)
            arClaims.Add(claim)
        End Sub

        ''' <summary>
        ''' XmlSerializer fills this get-only list in place when reading.
        ''' </summary>
        <XmlElement("UBClaim")>
        Public ReadOnly Property UBClaims() As List(Of UBClaim)
            Get
                Return arClaims
            End Get
        End Property

    End Class

End Namespace
