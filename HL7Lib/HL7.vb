Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.Threading

'This class writes the HL7 v2 messages for the integrated EMR into the destination folder: ADT
' for a patient's demographics and insurances, SIU for the patient's appointments; and reads the
' DFT (financial transaction) messages that the EMR sends back.
Public Class HL7

#Region "Fields and declarations"
    'Folder that the generated message files are written to
    Public Property DestinationPath As String = ""

    Private Const HL7_VERSION As String = "2.3"
    Private Const SENDING_APPLICATION As String = "HL7Lib"
    'The same "no date" value as VPMToEMRConnector.EMPTYDATE: such dates are left empty
    Private Const EMPTYDATE As Date = #12/30/1899#
    'Counter that keeps the control IDs of messages made in the same millisecond apart
    Private Shared iMessageCounter As Integer = 0

    'Delimiters of the message being read, taken from its MSH segment
    Private cFieldSeparator As Char = "|"c
    Private cComponentSeparator As Char = "^"c
    Private cRepetitionSeparator As Char = "~"c
    Private cEscapeCharacter As Char = "\"c
    Private cSubcomponentSeparator As Char = "&"c
#End Region

#Region "Message generation"
    'Writes an ADT^A08 (update patient information) message for the patient, with one IN1
    ' segment per insurance. Returns False when there is no patient data.
    Public Function GenerateADT(ByVal oPatientData As PatientData) As Boolean
        If IsNothing(oPatientData) Then Return False
        Dim sControlID As String = NewControlID()
        Dim oSegments As New List(Of String)
        oSegments.Add(GetMSHSegment("ADT^A08", sControlID))
        oSegments.Add(JoinFields({"EVN", "A08", GetHL7DateTime(Now)}))
        oSegments.Add(GetPIDSegment(oPatientData))
        oSegments.Add(GetPV1Segment(oPatientData.oVisitData))
        If Not IsNothing(oPatientData.arrayOfInsurances) Then
            For i As Integer = 0 To oPatientData.arrayOfInsurances.Count - 1
                oSegments.Add(GetIN1Segment(oPatientData.arrayOfInsurances.Item(i), i + 1))
            Next
        End If
        WriteMessage("ADT", sControlID, oSegments)
        Return True
    End Function

    'Writes one SIU message per appointment of the patient; the appointment's action gives the
    ' trigger event (S12 new, S14 modified, S15 cancelled). Returns False when there is no
    ' appointment to send.
    Public Function GenerateSIU(ByVal oPatientData As PatientData) As Boolean
        If IsNothing(oPatientData) OrElse IsNothing(oPatientData.arrayOfAppointments) OrElse oPatientData.arrayOfAppointments.Count = 0 Then Return False
        Dim oAppointment As PatientData.AppointmentData
        For Each oAppointment In oPatientData.arrayOfAppointments
            Dim sEvent As String = "S" + CStr(CInt(oAppointment.Action))
            Dim sControlID As String = NewControlID()
            Dim oSegments As New List(Of String)
            oSegments.Add(GetMSHSegment("SIU^" + sEvent, sControlID))
            'SCH-1 placer appointment ID, SCH-11 timing (start at component 4), SCH-25 filler status
            Dim sch(25) As String
            sch(0) = "SCH"
            sch(1) = Escape(oAppointment.Id)
            sch(11) = "^^^" + GetHL7DateTime(oAppointment.DateTime)
            sch(25) = If(oAppointment.Action = PatientData.SIUAction.SIU_S15, "Cancelled", "Booked")
            oSegments.Add(JoinFields(sch))
            oSegments.Add(GetPIDSegment(oPatientData))
            oSegments.Add(GetPV1Segment(oPatientData.oVisitData))
            oSegments.Add("RGS|1")
            'An appointment without provider goes out without AIP (personnel resource)
            If Not IsNothing(oAppointment.oAttendingDoctor) Then
                oSegments.Add(JoinFields({"AIP", "1", "", GetDoctor(oAppointment.oAttendingDoctor), "", "", GetHL7DateTime(oAppointment.DateTime)}))
            End If
            WriteMessage("SIU", sControlID, oSegments)
        Next
        Return True
    End Function

    'MSH: the field separator is MSH-1, so the encoding characters follow it as MSH-2
    Private Function GetMSHSegment(ByVal sMessageType As String, ByVal sControlID As String) As String
        Return JoinFields({"MSH", "^~\&", SENDING_APPLICATION, "", "", "", GetHL7DateTime(Now), "", sMessageType, sControlID, "P", HL7_VERSION})
    End Function

    Private Function GetPIDSegment(ByVal oPatientData As PatientData) As String
        Dim pid(19) As String
        pid(0) = "PID"
        pid(1) = "1"
        pid(3) = Escape(oPatientData.PAN)
        pid(5) = GetName(oPatientData.Name)
        pid(7) = If(String.IsNullOrEmpty(oPatientData.DOBString), GetHL7Date(oPatientData.DOB), Escape(oPatientData.DOBString))
        pid(8) = Escape(oPatientData.Gender)
        pid(11) = GetAddress(oPatientData.Address)
        pid(12) = Escape(oPatientData.CountyCode)
        'Home phone, cell phone and e-mail are repetitions of PID-13
        Dim oPhones As New List(Of String)
        If Not String.IsNullOrEmpty(oPatientData.PhoneHome) Then oPhones.Add(Escape(oPatientData.PhoneHome))
        If Not String.IsNullOrEmpty(oPatientData.CellPhone) Then oPhones.Add(Escape(oPatientData.CellPhone) + "^PRN^CP")
        If Not String.IsNullOrEmpty(oPatientData.EMAIL) Then oPhones.Add("^NET^Internet^" + Escape(oPatientData.EMAIL))
        pid(13) = String.Join("~", oPhones)
        pid(14) = Escape(oPatientData.PhoneBusiness)
        pid(16) = Escape(oPatientData.MaritalStatus)
        pid(19) = Escape(oPatientData.SSN)
        Return JoinFields(pid)
    End Function

    Private Function GetPV1Segment(ByVal oVisitData As PatientData.VisitData) As String
        Dim pv1(49) As String
        pv1(0) = "PV1"
        pv1(1) = "1"
        pv1(2) = "O" 'Outpatient
        If Not IsNothing(oVisitData) Then
            pv1(4) = Escape(oVisitData.AdmitType)
            If Not IsNothing(oVisitData.oAttendingDoctor) Then pv1(7) = GetDoctor(oVisitData.oAttendingDoctor)
            pv1(14) = Escape(oVisitData.AdmitSource)
            pv1(37) = Escape(oVisitData.DischargeToLocation)
            pv1(39) = Escape(oVisitData.ServicingFacility)
            pv1(44) = GetHL7DateTime(oVisitData.AdmitDate)
            pv1(45) = GetHL7DateTime(oVisitData.DischargeDate)
            pv1(46) = oVisitData.CurrentBalance.ToString("0.00", CultureInfo.InvariantCulture)
            pv1(47) = oVisitData.TotalCharges.ToString("0.00", CultureInfo.InvariantCulture)
            pv1(48) = oVisitData.TotalAdjustments.ToString("0.00", CultureInfo.InvariantCulture)
            pv1(49) = oVisitData.TotalPayments.ToString("0.00", CultureInfo.InvariantCulture)
        End If
        Return JoinFields(pv1)
    End Function

    Private Function GetIN1Segment(ByVal oInsuranceData As PatientData.InsuranceData, ByVal iSetID As Integer) As String
        Dim in1(49) As String
        in1(0) = "IN1"
        'InsuranceType holds the insurance's order (1 primary, 2 secondary), which is the set ID
        in1(1) = If(String.IsNullOrEmpty(oInsuranceData.InsuranceType), CStr(iSetID), Escape(oInsuranceData.InsuranceType))
        in1(2) = Escape(oInsuranceData.CompanyPlanCode)
        in1(3) = Escape(oInsuranceData.CompanyID)
        in1(4) = Escape(oInsuranceData.CompanyName)
        in1(5) = GetAddress(oInsuranceData.CompanyAddress)
        in1(7) = Escape(oInsuranceData.CoPhoneNumber)
        in1(8) = Escape(oInsuranceData.GroupNumber)
        in1(9) = Escape(oInsuranceData.GroupName)
        in1(11) = Escape(oInsuranceData.EmployerInformation)
        in1(12) = GetHL7Date(oInsuranceData.PlanEffectiveDate)
        in1(13) = GetHL7Date(oInsuranceData.PlanExpirationDate)
        in1(15) = Escape(oInsuranceData.PlanType)
        in1(16) = GetName(oInsuranceData.NameOfInsured)
        in1(17) = Escape(oInsuranceData.InsuredRelationship)
        in1(19) = GetAddress(oInsuranceData.InsuredAddress)
        in1(20) = Escape(oInsuranceData.AssignmentOfBenefits)
        in1(36) = Escape(oInsuranceData.PolicyNumber)
        in1(43) = Escape(oInsuranceData.InsuredSex)
        in1(49) = Escape(oInsuranceData.PatientMemberNumber)
        Return JoinFields(in1)
    End Function

    'XPN: last^given^middle
    Private Function GetName(ByVal oName As PatientData.NameData) As String
        If IsNothing(oName) Then Return ""
        Return JoinComponents({Escape(oName.LastName), Escape(oName.GivenName), Escape(oName.MiddleName)})
    End Function

    'XCN: id^last^given^middle
    Private Function GetDoctor(ByVal oDoctor As PatientData.DoctorData) As String
        Return JoinComponents({Escape(oDoctor.ID), GetName(oDoctor.Name)})
    End Function

    'XAD: street^other^city^state^zip^country; the postal code, else the zip and its extension
    Private Function GetAddress(ByVal oAddress As PatientData.AddressData) As String
        If IsNothing(oAddress) Then Return ""
        Dim sZip As String = oAddress.PostalCode
        If String.IsNullOrEmpty(sZip) Then
            sZip = oAddress.Zip
            If Not String.IsNullOrEmpty(oAddress.ZipExt) Then sZip = sZip + "-" + oAddress.ZipExt
        End If
        Return JoinComponents({Escape(oAddress.Street), "", Escape(oAddress.City), Escape(oAddress.State), Escape(sZip), Escape(oAddress.Country)})
    End Function

    'Writes the segments, each ended by a carriage return, to a new file in DestinationPath
    Private Sub WriteMessage(ByVal sMessageType As String, ByVal sControlID As String, ByVal oSegments As List(Of String))
        Dim sFileName As String = Path.Combine(DestinationPath, sMessageType + "_" + sControlID + ".hl7")
        File.WriteAllText(sFileName, String.Join(vbCr, oSegments) + vbCr, New UTF8Encoding(False))
    End Sub

    'Control ID of at most 20 characters: the time to the millisecond and a 3-digit counter
    Private Function NewControlID() As String
        Return Now.ToString("yyyyMMddHHmmssfff") + (Interlocked.Increment(iMessageCounter) Mod 1000).ToString("000")
    End Function

    Private Function GetHL7Date(ByVal dDate As Date) As String
        If dDate = EMPTYDATE OrElse dDate = Date.MinValue Then Return ""
        Return dDate.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
    End Function

    Private Function GetHL7DateTime(ByVal dDate As Date) As String
        If dDate = EMPTYDATE OrElse dDate = Date.MinValue Then Return ""
        Return dDate.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
    End Function

    'Joins the fields with "|", leaving out empty fields at the end
    Private Function JoinFields(ByVal sFields() As String) As String
        Dim iLast As Integer = sFields.Length - 1
        While iLast > 0 AndAlso String.IsNullOrEmpty(sFields(iLast))
            iLast -= 1
        End While
        Return String.Join("|", sFields, 0, iLast + 1)
    End Function

    Private Function JoinComponents(ByVal sComponents() As String) As String
        Return String.Join("^", sComponents).TrimEnd("^"c)
    End Function

    'Escapes the delimiters in a value. "~" is kept: callers join repeated values with it (for
    ' example EMAIL holds contact~phone).
    Private Function Escape(ByVal sValue As String) As String
        If String.IsNullOrEmpty(sValue) Then Return ""
        Return sValue.Replace("\", "\E\").Replace("|", "\F\").Replace("^", "\S\").Replace("&", "\T\")
    End Function
#End Region

#Region "DFT reading"
    'Reads the DFT message in the file (MSH, PID, PV1 and FT1 segments) into a DFTData, and
    ' deletes the file when asked. A file that holds no DFT message throws an exception and is kept.
    Public Function DecodeDFT(ByVal sFileName As String, ByVal IsDeleteFile As Boolean) As DFTData
        Dim oDFTData As New DFTData
        'Segments end with CR; files from other systems may end them with CR LF or LF
        Dim sSegments() As String = File.ReadAllText(sFileName).Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        If sSegments.Length = 0 OrElse Not sSegments(0).StartsWith("MSH") OrElse sSegments(0).Length < 8 Then
            Throw New ApplicationException("File " + sFileName + " holds no HL7 message")
        End If
        cFieldSeparator = sSegments(0)(3)
        cComponentSeparator = sSegments(0)(4)
        cRepetitionSeparator = sSegments(0)(5)
        cEscapeCharacter = sSegments(0)(6)
        cSubcomponentSeparator = sSegments(0)(7)

        Dim sSegment As String
        For Each sSegment In sSegments
            Dim f() As String = sSegment.Split(cFieldSeparator)
            Select Case f(0)
                Case "MSH"
                    'MSH-1 is the field separator itself, so MSH-n is f(n - 1)
                    Dim sMessageType As String = GetComponent(GetField(f, 8), 0)
                    If sMessageType <> "DFT" Then
                        Throw New ApplicationException("File " + sFileName + " holds a " + sMessageType + " message, not a DFT message")
                    End If
                    oDFTData.Header.Application = GetComponent(GetField(f, 2), 0)
                    oDFTData.Header.PracticeName = GetComponent(GetField(f, 3), 0)
                    oDFTData.Header.CustomerID = GetComponent(GetField(f, 5), 0)
                    oDFTData.Header.ReceiveDateTime = GetComponent(GetField(f, 6), 0)
                Case "PID"
                    'The PAN is the patient identifier (PID-3), else the external ID (PID-2)
                    oDFTData.Patient.PAN = GetComponent(GetField(f, 3), 0)
                    If oDFTData.Patient.PAN = "" Then oDFTData.Patient.PAN = GetComponent(GetField(f, 2), 0)
                    oDFTData.Patient.Name = GetDFTName(GetField(f, 5), 0)
                    oDFTData.Patient.DOB = GetComponent(GetField(f, 7), 0)
                    oDFTData.Patient.Gender = GetComponent(GetField(f, 8), 0)
                    Dim sAddress As String = GetField(f, 11)
                    oDFTData.Patient.Address.Street = GetComponent(sAddress, 0)
                    oDFTData.Patient.Address.City = GetComponent(sAddress, 2)
                    oDFTData.Patient.Address.State = GetComponent(sAddress, 3)
                    oDFTData.Patient.Address.PostalCode = GetComponent(sAddress, 4)
                    oDFTData.Patient.Address.Country = GetComponent(sAddress, 5)
                    oDFTData.Patient.SSN = GetComponent(GetField(f, 19), 0)
                Case "PV1"
                    oDFTData.Patient.Visit.AttendingDoctor = GetDFTDoctor(GetField(f, 7))
                    oDFTData.Patient.Visit.ReferringDoctor = GetDFTDoctor(GetField(f, 8))
                Case "FT1"
                    Dim oFT As New DFTData.FTData
                    oFT.SequenceID = GetComponent(GetField(f, 1), 0)
                    'FT1-4 is the date of service, or its range from^to
                    oFT.FromDateService = GetComponent(GetField(f, 4), 0)
                    oFT.ToDateService = GetComponent(GetField(f, 4), 1)
                    oFT.Units = GetComponent(GetField(f, 10), 0)
                    'Repeated diagnosis codes and modifiers are joined with "~"
                    oFT.DiagnosisCode = GetFirstComponents(GetField(f, 19))
                    oFT.ProcedureCode = GetComponent(GetField(f, 25), 0)
                    oFT.ProcedureCodeModifier = GetFirstComponents(GetField(f, 26))
                    oDFTData.Patient.FT.Add(oFT)
            End Select
        Next

        If (IsDeleteFile) Then
            Try
                Dim oFileInfoInstance As New FileInfo(sFileName)
                oFileInfoInstance.Delete()
            Catch Ex As Exception
                Throw New VPMToEMRConnector.FileDeleteException(Ex.Message, Ex)
            End Try
        End If

        Return oDFTData
    End Function

    Private Function GetField(ByVal f() As String, ByVal iIndex As Integer) As String
        If iIndex < f.Length Then Return f(iIndex)
        Return ""
    End Function

    'The unescaped component of the first repetition of a field
    Private Function GetComponent(ByVal sField As String, ByVal iIndex As Integer) As String
        Dim sComponents() As String = sField.Split(cRepetitionSeparator)(0).Split(cComponentSeparator)
        If iIndex < sComponents.Length Then Return Unescape(sComponents(iIndex).Split(cSubcomponentSeparator)(0))
        Return ""
    End Function

    'The first component of every repetition, joined with "~"
    Private Function GetFirstComponents(ByVal sField As String) As String
        Dim oValues As New List(Of String)
        For Each sRepetition As String In sField.Split(cRepetitionSeparator)
            Dim sValue As String = GetComponent(sRepetition, 0)
            If sValue <> "" Then oValues.Add(sValue)
        Next
        Return String.Join("~", oValues)
    End Function

    Private Function GetDFTName(ByVal sField As String, ByVal iFirst As Integer) As DFTData.NameData
        Dim oName As New DFTData.NameData
        oName.LastName = GetComponent(sField, iFirst)
        oName.GivenName = GetComponent(sField, iFirst + 1)
        oName.MiddleName = GetComponent(sField, iFirst + 2)
        Return oName
    End Function

    Private Function GetDFTDoctor(ByVal sField As String) As DFTData.DoctorData
        Dim oDoctor As New DFTData.DoctorData
        oDoctor.ID = GetComponent(sField, 0)
        oDoctor.Name = GetDFTName(sField, 1)
        Return oDoctor
    End Function

    Private Function Unescape(ByVal sValue As String) As String
        Dim e As String = cEscapeCharacter
        Return sValue.Replace(e + "F" + e, cFieldSeparator).Replace(e + "S" + e, cComponentSeparator) _
            .Replace(e + "T" + e, cSubcomponentSeparator).Replace(e + "R" + e, cRepetitionSeparator) _
            .Replace(e + "E" + e, e)
    End Function
#End Region

End Class
