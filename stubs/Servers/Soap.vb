' SOAP 1.1 envelopes for the local service replacements (see Program.vb).

Imports System.Xml.Linq

Public Module Soap

    Public ReadOnly Env As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Public ReadOnly Xsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"
    Public ReadOnly Xsd As XNamespace = "http://www.w3.org/2001/XMLSchema"

    Public Class Reply
        Public Status As Integer
        Public Xml As String
    End Class

    ''' <summary>The operation element inside soap:Body, or Nothing when the request is no envelope.</summary>
    Public Function Operation(body As String) As XElement
        Try
            Dim doc As XDocument = XDocument.Parse(body)
            Dim b As XElement = doc.Root.Element(Env + "Body")
            If b Is Nothing Then Return Nothing
            Return b.Elements().FirstOrDefault()
        Catch ex As System.Xml.XmlException
            Return Nothing
        End Try
    End Function

    ''' <summary>Text of the child element of that local name, whatever its namespace; "" when absent.</summary>
    Public Function Child(el As XElement, name As String) As String
        If el Is Nothing Then Return ""
        Dim c As XElement = el.Elements().FirstOrDefault(Function(x) x.Name.LocalName = name)
        If c Is Nothing Then Return ""
        Return c.Value
    End Function

    Public Function Ok(content As XElement) As Reply
        Dim doc As New XDocument(New XElement(Env + "Envelope",
            New XAttribute(XNamespace.Xmlns + "soap", Env.NamespaceName),
            New XAttribute(XNamespace.Xmlns + "xsi", Xsi.NamespaceName),
            New XAttribute(XNamespace.Xmlns + "xsd", Xsd.NamespaceName),
            New XElement(Env + "Body", content)))
        Return New Reply With {.Status = 200, .Xml = "<?xml version=""1.0"" encoding=""utf-8""?>" & doc.ToString(SaveOptions.DisableFormatting)}
    End Function

    Public Function Fault(code As String, text As String) As Reply
        Dim r As Reply = Ok(New XElement(Env + "Fault",
            New XElement("faultcode", "soap:" & code),
            New XElement("faultstring", text)))
        r.Status = 500
        Return r
    End Function

End Module
