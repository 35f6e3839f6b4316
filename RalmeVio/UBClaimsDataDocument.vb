Option Strict Off
Option Explicit On

''' <summary>
''' The root of the clearinghouse's institutional claims file that XML_ClearingHouse writes: a
''' DOCUMENT element holding one UBCLAIM element per claim (DOCUMENTUBCLAIM).
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute("DOCUMENT", [Namespace]:="", IsNullable:=False)> _
Public Class UBClaimsDataDocument

    Private uBCLAIMSField() As DOCUMENTUBCLAIM

    <System.Xml.Serialization.XmlElementAttribute("UBCLAIM")> _
    Public Property UBCLAIMS() As DOCUMENTUBCLAIM()
        Get
            Return Me.uBCLAIMSField
        End Get
        Set(ByVal value As DOCUMENTUBCLAIM())
            Me.uBCLAIMSField = value
        End Set
    End Property
End Class
