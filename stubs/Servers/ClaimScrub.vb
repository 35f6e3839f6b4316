' Stands in for the claim scrubbing service (cciCheck.jws) that RalmeVio's ClaimScrubbing.cciCheckService
' proxy calls with validate(username, password, serializedClaim, physicianOrHospital). It reads the
' claim XML that Main.GenerateClaimScrubXML writes, checks it, and answers the XML that
' Main.ScrubClaim reads: one <message> with CODE, TOKEN and DESCRIPTION per fault found, none for a
' clean claim.

Imports System.Globalization
Imports System.Xml.Linq

Public Module ClaimScrub

    Public ReadOnly Ns As XNamespace = "https://www.silverbillit.com/axis/cciCheck.jws"
    Private ReadOnly Enc As XNamespace = "http://schemas.xmlsoap.org/soap/encoding/"

    Public Function Answer(body As String) As Soap.Reply
        Dim op As XElement = Soap.Operation(body)
        If op Is Nothing OrElse op.Name.LocalName <> "validate" Then Return Soap.Fault("Client", "Unknown operation.")
        Dim result As String = Validate(Soap.Child(op, "username"), Soap.Child(op, "password"),
                                        Soap.Child(op, "serializedClaim"), Soap.Child(op, "physicianOrHospital"))
        Return Soap.Ok(New XElement(Ns + "validateResponse",
            New XAttribute(Soap.Env + "encodingStyle", Enc.NamespaceName),
            New XElement("validateReturn", New XAttribute(Soap.Xsi + "type", "xsd:string"), result)))
    End Function

    ''' <summary>The scrub of one claim: the reply document, with a message per fault.</summary>
    Public Function Validate(username As String, password As String, claimXml As String, kind As String) As String
        Dim msgs As New XElement("messages")
        Dim add = Sub(code As String, token As String, text As String)
                      msgs.Add(New XElement("message", New XElement("CODE", code), New XElement("TOKEN", token), New XElement("DESCRIPTION", text)))
                  End Sub
        If username.Trim() = "" OrElse password.Trim() = "" Then
            add("AUTH", "", "User name and password are required.")
            Return msgs.ToString()
        End If
        If kind <> "P" AndAlso kind <> "H" Then add("TYPE", kind, "Claim type must be P (physician) or H (hospital).")
        Dim claim As XElement
        Try
            claim = XElement.Parse(claimXml)
        Catch ex As System.Xml.XmlException
            add("XML", "", "The claim could not be read: " & ex.Message)
            Return msgs.ToString()
        End Try

        If Text(claim, "provider") = "" Then add("PROV", "", "Rendering provider is missing.")
        Dim dos As Date? = ReadDate(Text(claim, "date-of-service"))
        If dos Is Nothing Then add("DOS", Text(claim, "date-of-service"), "Date of service is missing or invalid.")
        Dim patient As XElement = claim.Element("patient")
        Dim birth As Date? = ReadDate(Text(patient, "birth"))
        If birth Is Nothing Then
            add("DOB", Text(patient, "birth"), "Patient birth date is missing or invalid.")
        ElseIf dos IsNot Nothing AndAlso birth.Value > dos.Value Then
            add("DOB", Text(patient, "birth"), "Patient birth date is after the date of service.")
        End If
        If Text(patient, "gender") = "" Then add("SEX", "", "Patient gender is missing.")

        Dim procs As List(Of XElement) = If(claim.Element("procedure-list") Is Nothing, New List(Of XElement),
                                             claim.Element("procedure-list").Elements("procedure").ToList())
        If procs.Count = 0 Then add("PROC", "", "The claim has no procedure.")
        Dim seen As New HashSet(Of String)
        For Each p As XElement In procs
            Dim code As String = Text(p, "procedure-code")
            If code = "" Then add("PROC", "", "A service line has no procedure code.")
            Dim fromDate As Date? = ReadDate(Text(p, "from-date"))
            Dim toDate As Date? = ReadDate(Text(p, "to-date"))
            If fromDate Is Nothing OrElse toDate Is Nothing Then
                add("DATE", code, "Service dates are missing or invalid.")
            ElseIf fromDate.Value > toDate.Value Then
                add("DATE", code, "Service from date is after the to date.")
            ElseIf birth IsNot Nothing AndAlso fromDate.Value < birth.Value Then
                add("DATE", code, "Service date is before the patient's birth.")
            End If
            Dim diags = If(p.Element("diagnosis-list") Is Nothing, Enumerable.Empty(Of XElement)(), p.Element("diagnosis-list").Elements("diagnosis-code"))
            If Not diags.Any(Function(d) d.Value.Trim() <> "") Then add("DIAG", code, "The service line points to no diagnosis.")
            If Text(p, "place-of-service") = "" Then add("POS", code, "Place of service is missing.")
            Dim units As Decimal
            If Not Decimal.TryParse(Text(p, "units"), NumberStyles.Number, CultureInfo.InvariantCulture, units) OrElse units <= 0 Then
                add("UNITS", code, "Units must be more than zero.")
            End If
            Dim mods = If(p.Element("modifier-list") Is Nothing, Enumerable.Empty(Of XElement)(), p.Element("modifier-list").Elements("modifier-code"))
            ' The same code on the same day twice, with no modifier to tell the lines apart, is
            ' billed twice for one service.
            If code <> "" AndAlso Not mods.Any() AndAlso Not seen.Add(code & "|" & Text(p, "from-date")) Then
                add("DUP", code, "The procedure is billed more than once on the same date without a modifier.")
            End If
        Next
        Return msgs.ToString()
    End Function

    Private Function Text(el As XElement, name As String) As String
        If el Is Nothing OrElse el.Element(name) Is Nothing Then Return ""
        Return el.Element(name).Value.Trim()
    End Function

    Private Function ReadDate(s As String) As Date?
        Dim d As Date
        If Date.TryParseExact(s, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Nothing
    End Function

End Module
