' Stands in for the MDToolbox e-prescribing service (rx.asmx) that RalmeVio's MDToolbox.rx proxy calls.
' The program calls only UpdateDataForScreens (Main.RunMDToolbox), which hands the service a
' patient for its prescribing screens: this replacement checks the account and the patient and
' keeps the patient, per account and practice, for as long as it runs. Other operations of the
' contract answer a fault.

Imports System.Xml.Linq

Public Module MDToolboxRx

    Public ReadOnly Ns As XNamespace = "http://mdtoolboxrx.com/"

    ''' <summary>Patients received, by account, practice and patient id.</summary>
    Private ReadOnly Patients As New Dictionary(Of String, XElement)

    Public Function Answer(body As String) As Soap.Reply
        Dim op As XElement = Soap.Operation(body)
        If op Is Nothing OrElse op.Name <> Ns + "UpdateDataForScreens" Then
            Return Soap.Fault("Client", "Operation not offered by the local e-prescribing service.")
        End If
        Dim msg As String = ""
        Dim id As String = UpdateDataForScreens(op.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "PatientObj"),
                                                op.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "AccountObj"), msg)
        Return Soap.Ok(New XElement(Ns + "UpdateDataForScreensResponse",
            New XElement(Ns + "UpdateDataForScreensResult", If(id, "")),
            New XElement(Ns + "StatusFlag", If(id Is Nothing, "Error", "Success")),
            New XElement(Ns + "StatusMsg", msg)))
    End Function

    ''' <summary>Keeps the patient; returns its id, or Nothing with the reason in msg.</summary>
    Public Function UpdateDataForScreens(patient As XElement, account As XElement, ByRef msg As String) As String
        Dim accountId As Integer
        If Not Integer.TryParse(Soap.Child(account, "AccountId"), accountId) OrElse accountId <= 0 OrElse Soap.Child(account, "AccountAuthKey").Trim() = "" Then
            msg = "Invalid account: an account id and its authorization key are required."
            Return Nothing
        End If
        If patient Is Nothing Then
            msg = "No patient was sent."
            Return Nothing
        End If
        Dim missing As New List(Of String)
        For Each f As String In {"ID", "LastName", "FirstName", "Gender"}
            If Soap.Child(patient, f).Trim() = "" Then missing.Add(f)
        Next
        Dim dob As Date
        If Not Date.TryParse(Soap.Child(patient, "DOB"), dob) OrElse dob.Year <= 1 Then missing.Add("DOB")
        If missing.Count > 0 Then
            msg = "Patient data missing: " & String.Join(", ", missing) & "."
            Return Nothing
        End If
        Dim id As String = Soap.Child(patient, "ID").Trim()
        Dim key As String = accountId & "|" & Soap.Child(account, "PracticeId").Trim() & "|" & id
        SyncLock Patients
            msg = If(Patients.ContainsKey(key), "Patient " & id & " updated.", "Patient " & id & " added.")
            Patients(key) = patient
        End SyncLock
        Return id
    End Function

End Module
