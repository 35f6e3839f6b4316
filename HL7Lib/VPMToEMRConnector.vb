Imports System.Xml
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.Net


'This Connector will handle the need to send PatientData to supported integrated EMR 

Public Class VPMToEMRConnector

#Region "Fields and declarations"

    ''' <summary>
    ''' A connector built with the parameterless constructor has no patient data, and SendToEMR on
    ''' it returns INVALID_INPUT_PATIENT_DATA.
    ''' </summary>
    Private oPatientData As PatientData
    Public oEMRError As EMRError
    ''' <summary>
    ''' Equals DateTime.FromOADate(0) and stands for "no date"; insurance plan dates equal to it are
    ''' left out of the feed.
    ''' </summary>
    Private Const EMPTYDATE As Date = #12/30/1899#

#End Region

#Region "Constructor Definition"
    'VPMToEMRConnector Constructor without parameter
    Public Sub New()

    End Sub

    'VPMToEMRConnector Constructor with parameter
    Public Sub New(ByVal lPatientDetails As PatientData)
        oPatientData = lPatientDetails
    End Sub

#End Region

#Region "Upload Methods"

    'This method sends the PatientData to the EMR, once for each appointment, or once without
    ' appointment data when there are no appointments found for the patient
    Public Function SendToEMR(ByVal oMirthConnector As MirthConnector, ByVal oEMRConnector As EMRConnector) As Integer
        ' When an input is Nothing, the result is an ErrorCode value of 4, 5 or 6 as an Integer;
        ' otherwise it comes from the status check at the end.
        Dim iEMRStatus, appointmentIndex As Integer

        Dim arrEMRStatus As New ArrayList()
        Dim strPDetailsXML As String

        ' The checks run in the order patient, EMR, Mirth, and only the first Nothing found is
        ' reported.
        If (IsNothing(oPatientData)) Then
            'Master Patient Data is null error condition.
            oEMRError = New EMRError
            oEMRError.ErrorStatus = EMRError.ErrorCode.INVALID_INPUT_PATIENT_DATA
            oEMRError.ErrorMessage = "Patient Data input is NULL. Please check the input"
            oEMRError.ErrorException = "Patient Data empty"
            Return oEMRError.ErrorStatus
        End If
        If (IsNothing(oEMRConnector)) Then
            'EMR Connection Data is null error condition.
            oEMRError = New EMRError
            oEMRError.ErrorStatus = EMRError.ErrorCode.INVALID_INPUT_EMR_CONNECTION_DATA
            oEMRError.ErrorMessage = "EMR Connection input details  are NULL. Please check the input"
            oEMRError.ErrorException = "EMR Connection details are empty"
            Return oEMRError.ErrorStatus
        End If
        If (IsNothing(oMirthConnector)) Then
            'Mirth Connection Data is null error condition.
            oEMRError = New EMRError
            oEMRError.ErrorStatus = EMRError.ErrorCode.INVALID_INPUT_MIRTH_CONNECTION_DATA
            oEMRError.ErrorMessage = "Mirth Connection input details  are NULL. Please check the input"
            oEMRError.ErrorException = "Mirth Connection details are empty"
            Return oEMRError.ErrorStatus
        End If

        'Check if there are any appointments in the appointment data
        If oPatientData.arrayOfAppointments IsNot Nothing AndAlso oPatientData.arrayOfAppointments.Count > 0 Then
            ' One feed is sent per appointment. A failed send does not stop the loop, and every
            ' status is kept in arrEMRStatus.
            For appointmentIndex = 0 To oPatientData.arrayOfAppointments.Count - 1
                ' appointmentIndex is set on the shared PatientData before each toXML call,
                ' because WritePatientDataAsXML reads it to pick the one appointment in this feed;
                ' after the loop it is left at the last index.
                oPatientData.appointmentIndex = appointmentIndex
                strPDetailsXML = toXML(oPatientData, oEMRConnector)
                arrEMRStatus.Add(SendToEMRAsXMLString(strPDetailsXML, oMirthConnector, oEMRConnector))
            Next
        Else
            ' With no appointments, one feed is sent without an appointment element, and
            ' appointmentIndex is not read on this path.
            strPDetailsXML = toXML(oPatientData, oEMRConnector)
            arrEMRStatus.Add(SendToEMRAsXMLString(strPDetailsXML, oMirthConnector, oEMRConnector))
        End If

        ' ArrayList.Contains compares with Object.Equals, so the search value is converted with
        ' CInt to match the boxed Integers stored in the list; a boxed ErrorCode would never equal
        ' them. The result is SUCCESS when any send succeeded, otherwise the status of the last
        ' send.
        If arrEMRStatus.Contains(CInt(EMRError.ErrorCode.SUCCESS)) Then
            iEMRStatus = EMRError.ErrorCode.SUCCESS
        Else
            iEMRStatus = CInt(arrEMRStatus(arrEMRStatus.Count - 1))
        End If
        Return iEMRStatus
    End Function

#End Region

#Region "Public methods to request for HL7 data conversion"

    'This method will use the Mirth connect to get the XML data converted from the 
    ' input HL7 file path specified
    Public Function ConvertHL7ToXML(ByVal sHL7FilePath As String, ByVal oMirthConnector As MirthConnector) As String
        ' The file's contents are not read or sent here; only its directory and name go into the
        ' signal.
        Dim strReceiveSignalXML As String = GetReceiveSignalAsXML(sHL7FilePath)
        Dim strResult As String
        Dim strError As String = ""
        'Define oError structure and assign values accordingly
        Dim ErrorTime As Date
        Dim Url As String

        ErrorTime = Now
        'Send to Mirth
        Url = oMirthConnector.GetReceiveChannelConnectionString()
        Dim Request As WebRequest
        ' DirectCast needs an http or https URL. For another scheme WebRequest.Create returns a
        ' different request type, and the cast throws InvalidCastException, which nothing here
        ' catches.
        Request = DirectCast(System.Net.WebRequest.Create(Url), System.Net.HttpWebRequest)
        Request.Proxy = System.Net.WebRequest.DefaultWebProxy
        ' Set Method to POST 
        Request.Method = "POST"
        Dim encoding As New UnicodeEncoding()
        ' The writer declares the signal UTF-16, so it goes out in UTF-16 behind its byte order
        ' mark, two bytes per character; "Café" keeps its "é".
        Dim byteArray As Byte() = encoding.GetBytes(ChrW(&HFEFF) & strReceiveSignalXML)
        ' Set ContentType property of the WebRequest.
        Request.ContentType = "application/xml; charset=utf-16"
        ' Set ContentLength property of the WebRequest.
        Request.ContentLength = byteArray.Length
        ' oEMRError is replaced here, so it reflects only this conversion.
        oEMRError = New EMRError
        Dim dataStream As Stream

        ' A failure to open the request stream is recorded as CONNECTION_ERROR and then thrown,
        ' keeping only the message. Later failures come back as an <error> document instead, so
        ' callers must handle both.
        Try
            dataStream = Request.GetRequestStream()
        Catch WebException As WebException
            oEMRError.ErrorStatus = EMRError.ErrorCode.CONNECTION_ERROR
            oEMRError.ErrorException = WebException.Message
            Throw New Exception(WebException.Message)
        End Try

        strResult = ""
        Dim myHttpWebResponse As HttpWebResponse = Nothing

        Try
            ' Write the data to the request stream.
            dataStream.Write(byteArray, 0, byteArray.Length)

            ' Close the Stream object.
            dataStream.Close()
            ' Get the response.
            myHttpWebResponse = Request.GetResponse()

            ' Get the stream containing content returned by the server.
            Dim responseStream As Stream = myHttpWebResponse.GetResponseStream()

            'Open an input stream based on the contents of the response stream.
            Dim inputStreamReader = New StreamReader(responseStream)
            ' Read the content.
            Dim responseFromServer As String = inputStreamReader.ReadToEnd()

            ' Clean up the streams.
            responseStream.Close()
            ' Or evaluates both sides. Any status other than 200, for example 202, counts as a
            ' failure, and so does a 200 whose body contains STATUS_CODE:FAILURE. 4xx and 5xx
            ' responses make GetResponse throw instead and end in the WebException handler.
            If myHttpWebResponse.StatusCode <> HttpStatusCode.OK Or responseFromServer.ToString().Contains("STATUS_CODE:FAILURE") Then
                'Non-200 response. There are no retries since all errors can't be retried using this API call.
                oEMRError.ErrorStatus = EMRError.ErrorCode.UPLOAD_ERROR
                oEMRError.ErrorException = "Upload failed with HttpStatusCode:" + CStr(CInt(myHttpWebResponse.StatusCode)) + ", ErrorString:" + myHttpWebResponse.StatusDescription + ", Return page content:" + responseFromServer.ToString()
                oEMRError.ErrorMessage = responseFromServer.ToString()
                strError = "Exception: Failure while processing HL7 File:" + sHL7FilePath + ". Response from MirthConnect Channel" + responseFromServer.ToString()
                ' GetXMLAsDFTObject looks for this <error> root in order to raise "Exception from
                ' MirthConnect".
                strResult = "<?xml version='1.0' encoding='UTF-8' ?>" + "<error>" + strError + "</error>"
                Exit Try
            Else
                strResult = responseFromServer.ToString()
            End If
        Catch WebException As WebException
            If WebException.Response IsNot Nothing Then
                WebException.Response.Close()
            End If
            oEMRError.ErrorStatus = EMRError.ErrorCode.UPLOAD_ERROR
            oEMRError.ErrorException = WebException.Message
            oEMRError.ErrorMessage = WebException.Message
            strResult = "<?xml version='1.0' encoding='UTF-8' ?>" + "<error>" + WebException.Message + "</error>"
        Catch Exception As Exception
            oEMRError.ErrorStatus = EMRError.ErrorCode.UPLOAD_ERROR
            oEMRError.ErrorException = Exception.Message
            oEMRError.ErrorMessage = Exception.Message
            strResult = "<?xml version='1.0' encoding='UTF-8' ?>" + "<error>" + Exception.Message + "</error>"
        Finally
            ' Release the request stream and the response on every path.
            dataStream.Close()
            If myHttpWebResponse IsNot Nothing Then
                myHttpWebResponse.Close()
            End If
        End Try
        Return strResult
    End Function

    'This method will use the Mirth connect to get the DFT data object converted from the 
    ' input DFT HL7 file path specified
    Public Sub ConvertHL7ToDFTObject(ByVal sFilePath As String, ByVal oMirthConnector As MirthConnector, ByRef oDFTData As DFTData, ByVal IsDeleteFile As Boolean)
        Dim strXMLData As String = ConvertHL7ToXML(sFilePath, oMirthConnector)

        ' GetXMLAsDFTObject throws for an <error> document or unreadable XML, so in those cases
        ' the file is kept. It returns Nothing when the root is neither dft_message nor error, and
        ' the file is still deleted then.
        oDFTData = GetXMLAsDFTObject(strXMLData)

        If (IsDeleteFile) Then
            Try
                'Delete the file from source directory
                Dim oFileInfoInstance As System.IO.FileInfo = New System.IO.FileInfo(sFilePath)
                ' FileInfo.Delete does nothing when the file no longer exists, so a missing file
                ' raises no error here.
                oFileInfoInstance.Delete()
            Catch Ex As Exception
                ' Only Ex's message is kept; Ex's own InnerException, not Ex itself, becomes the
                ' inner exception.
                Throw New FileDeleteException(Ex.Message, Ex.InnerException)
            End Try
        End If

    End Sub

    'This method will use the Mirth connect to get the ADT data converted from the 
    ' input ADT HL7 file path specified
    Public Function ConvertHL7ToADTObject(ByVal sFilePath As String, ByVal oMirthConnector As MirthConnector) As String
        ' The string is returned unparsed and may be an <error> document from ConvertHL7ToXML.
        Dim strXMLData As String = ConvertHL7ToXML(sFilePath, oMirthConnector)

        Return strXMLData
    End Function

#End Region

#Region "XML Data generation from PatientData class object"

    'This function returns a XML string which holds the data required to be sent to the EMR 
    'the Required data is send though the PatientData
    Private Function toXML(ByVal oPatientData As PatientData, ByVal oEMRConnector As EMRConnector) As String

        Dim xmlSB As New StringBuilder ' This is used to hold the input parameters to the method that hold the XML contents
        Dim settings As New XmlWriterSettings() 'The settings that need to be given during the writing of the XML
        settings.Indent = True 'Indent has been set to true to show the XML contents property on the screen.

        ' Instantiate the writer.
        Using writerInstance As XmlWriter = XmlWriter.Create(xmlSB, settings)
            'Begin the XML document tag from this point
            writerInstance.WriteStartDocument()
            'Write the EMR feed related data as XML here, enclosed in the emr_feed element
            WriteEMRFeedDataAsXML(oPatientData, oEMRConnector, writerInstance)
            'End the document here
            writerInstance.WriteEndDocument()

            'Flush the XML contents to the writer instance 
            writerInstance.Flush()
        End Using


        ' ToString runs after the writer is flushed and disposed, so the StringBuilder holds the
        ' complete document.
        Return xmlSB.ToString() 'Return the XML contents as string
    End Function

#Region "XML Element level writing methods"
    'Write the starting element for the EMR as FEED 
    Private Sub WriteEMRFeedDataAsXML(ByVal oPatientData As PatientData, ByVal oEMRConnector As EMRConnector, ByVal writer As XmlWriter)
        'Creating the feed as XML-- First Level element
        writer.WriteStartElement("emr_feed")
        'Writing the Message Type
        WriteAsXML("message_type", oPatientData.MessageType, writer)
        'Write the EMR Connection Data as XML
        writer.WriteStartElement("connection") 'Connection Starting Tag
        'Writing the connection protocol alone
        WriteAsXML("protocol", oEMRConnector.ConnectionProtocol.ToString, writer)

        'Check the protocol and invoke the writing of the element data based on the Connection protocol
        If (oEMRConnector.ConnectionProtocol = EMRConnector.ConnectionProtocols.SFTP) Then
            ' Only SFTP and FILE add details. For any other protocol the connection element holds
            ' just <protocol>, and a Nothing details object for the chosen protocol is also left
            ' out.
            WriteSFTPConnectionDataAsXML(oEMRConnector.oSFTPConnectionData, writer)
        ElseIf (oEMRConnector.ConnectionProtocol = EMRConnector.ConnectionProtocols.FILE) Then
            WriteFILEConnectionDataAsXML(oEMRConnector.oFILEConnectionData, writer)
        End If

        'Ending the connection element tag.
        writer.WriteEndElement() 'Connection Ending Tag
        'Writing the Patient Details as XML
        WritePatientDataAsXML(oPatientData, oEMRConnector, writer)
        'End the parent tag emr_feed off all the XML contents
        writer.WriteEndElement()
    End Sub

    'Write the starting element for the processing patient data here
    Private Sub WritePatientDataAsXML(ByVal oPatientData As PatientData, ByVal oEMRConnector As EMRConnector, ByVal writer As XmlWriter)
        If (IsNothing(oPatientData)) Then
            Throw New ApplicationException("Patient Data is NULL")
        End If
        'Starting of Patient Tag
        writer.WriteStartElement("patient") 'patient XML Tag Start
        'Writing tha Patient details
        WriteAsXML("pan", oPatientData.PAN, writer)
        WriteNameDataAsXML("name", oPatientData.Name, writer)
        ' CStr formats with the current culture, so the same date can read "3/4/2001" under en-US
        ' and "04.03.2001" under de-DE. dobString is written exactly as given.
        WriteAsXML("dob", CStr(oPatientData.DOB), writer)
        WriteAsXML("dobString", oPatientData.DOBString, writer)
        WriteAsXML("gender", oPatientData.Gender, writer)
        WriteAddressDataAsXML("address", oPatientData.Address, writer)
        WriteAsXML("county_code", oPatientData.CountyCode, writer)
        WriteAsXML("phone_home", oPatientData.PhoneHome, writer)
        WriteAsXML("phone_business", oPatientData.PhoneBusiness, writer)
        WriteAsXML("cell_phone", oPatientData.CellPhone, writer)
        WriteAsXML("email", oPatientData.EMAIL, writer)
        WriteAsXML("marital_status", oPatientData.MaritalStatus, writer)
        WriteAsXML("ssn", oPatientData.SSN, writer)

        'Write the Visit Related data at this point
        If Not (IsNothing(oPatientData.oVisitData)) Then
            WriteVisitDataAsXML(oPatientData.oVisitData, writer)
        End If
        'Write the Insurance Related data at this point
        If Not (IsNothing(oPatientData.arrayOfInsurances)) Then
            WriteInsuranceDataAsXML(oPatientData.arrayOfInsurances, writer)
        End If

        'Write the current Appointment data at this point
        If Not (IsNothing(oPatientData.arrayOfAppointments)) AndAlso oPatientData.arrayOfAppointments.Count > 0 Then
            ' appointmentIndex must lie in 0 to Count-1; SendToEMR sets it, but if a caller sets
            ' it to anything else this line throws ArgumentOutOfRangeException.
            WriteAppointmentDataAsXML(oPatientData.arrayOfAppointments.Item(oPatientData.appointmentIndex), writer)
        End If


        'Ending of the Patient Element writing
        writer.WriteEndElement()
    End Sub

    'Write the starting element for the processing Visit data here
    Private Sub WriteVisitDataAsXML(ByVal oVisitData As PatientData.VisitData, ByRef writer As XmlWriter)
        writer.WriteStartElement("visit") 'Starting of Visit tag writing
        If (IsNothing(oVisitData)) Then
            oVisitData = New PatientData.VisitData()
        End If
        WriteAsXML("admit_type", oVisitData.AdmitType, writer)
        WriteAsXML("admit_source", oVisitData.AdmitSource, writer)
        WriteAsXML("discharge_to", oVisitData.DischargeToLocation, writer)
        WriteAsXML("servicing_facility", oVisitData.ServicingFacility, writer)
        ' CStr formats these dates and amounts with the current thread culture (for example, a
        ' decimal comma under de-DE), so the receiver must read the same culture.
        WriteAsXML("admit_date", CStr(oVisitData.AdmitDate), writer)
        WriteAsXML("discharge_date", CStr(oVisitData.DischargeDate), writer)
        WriteAsXML("current_balance", CStr(oVisitData.CurrentBalance), writer)
        WriteAsXML("total_charges", CStr(oVisitData.TotalCharges), writer)
        WriteAsXML("total_adjustments", CStr(oVisitData.TotalAdjustments), writer)
        WriteAsXML("total_payments", CStr(oVisitData.TotalPayments), writer)
        writer.WriteEndElement()
    End Sub

    'Write the starting element for the processing Doctor data here
    Private Sub WriteDoctorDataAsXML(ByVal sDoctorElementName As String, ByVal oDoctorElementData As PatientData.DoctorData, ByRef writer As XmlWriter)
        'Starting of Doctor tag writing based on the element name
        'This could be used for writing both Attending and Referring doctor information
        writer.WriteStartElement(sDoctorElementName)
        ' A Nothing doctor still writes the element with an empty id and name.
        If (IsNothing(oDoctorElementData)) Then
            oDoctorElementData = New PatientData.DoctorData()
        End If
        WriteAsXML("id", oDoctorElementData.ID, writer)
        WriteNameDataAsXML("name", oDoctorElementData.Name, writer)
        writer.WriteEndElement()
    End Sub

    'Write the starting element for the processing Insurance data here
    Private Sub WriteInsuranceDataAsXML(ByVal oArrayOfInsuranceData As ArrayList, ByRef writer As XmlWriter)
        Dim oInsuranceData As PatientData.InsuranceData
        ' An empty list writes no insurance_data element at all, while a Nothing entry in a
        ' non-empty list still writes an insurance element with empty children.
        If oArrayOfInsuranceData.Count > 0 Then
            writer.WriteStartElement("insurance_data") 'Insurance Data Element Start TAg Writing
            ' Each entry is converted to InsuranceData; an entry of any other type throws
            ' InvalidCastException.
            For Each oInsuranceData In oArrayOfInsuranceData
                'Start Insurance tag writing for each and every insurance data
                writer.WriteStartElement("insurance") 'Starting of Insurance tag writing
                If (IsNothing(oInsuranceData)) Then
                    oInsuranceData = New PatientData.InsuranceData()
                End If
                WriteAsXML("insurance_type", oInsuranceData.InsuranceType, writer)
                WriteAsXML("company_id", oInsuranceData.CompanyID, writer)
                WriteAsXML("company_name", oInsuranceData.CompanyName, writer)
                If (IsNothing(oInsuranceData.CompanyAddress)) Then
                    WriteAddressDataAsXML("address", Nothing, writer)
                Else
                    WriteAddressDataAsXML("address", oInsuranceData.CompanyAddress, writer)
                End If
                WriteAsXML("cophone_number", oInsuranceData.CoPhoneNumber, writer)
                WriteAsXML("group_number", oInsuranceData.GroupNumber, writer)
                WriteAsXML("group_name", oInsuranceData.GroupName, writer)

                ' The comparison is exact, including the time. An unset Date (1/1/0001), or
                ' 12/30/1899 with a time part, is not EMPTYDATE and is written.
                If (oInsuranceData.PlanEffectiveDate.Equals(EMPTYDATE)) Then
                    'Don't write the element value it is empty
                Else
                    WriteAsXML("plan_effective_date", CStr(oInsuranceData.PlanEffectiveDate), writer)
                End If
                If (oInsuranceData.PlanExpirationDate.Equals(EMPTYDATE)) Then
                    'Don't write the element value it is empty
                Else
                    WriteAsXML("plan_expiration_date", CStr(oInsuranceData.PlanExpirationDate), writer)
                End If
                WriteAsXML("plan_type", oInsuranceData.PlanType, writer)
                If (IsNothing(oInsuranceData.NameOfInsured)) Then
                    WriteNameDataAsXML("name_of_insured", Nothing, writer)
                Else
                    WriteNameDataAsXML("name_of_insured", oInsuranceData.NameOfInsured, writer)
                End If
                WriteAsXML("insured_relationship", oInsuranceData.InsuredRelationship, writer)
                If (IsNothing(oInsuranceData.InsuredAddress)) Then
                    WriteAddressDataAsXML("insured_address", Nothing, writer)
                Else
                    WriteAddressDataAsXML("insured_address", oInsuranceData.InsuredAddress, writer)
                End If

                WriteAsXML("insured_sex", oInsuranceData.InsuredSex, writer)
                WriteAsXML("assignment_of_benefits", oInsuranceData.AssignmentOfBenefits, writer)
                WriteAsXML("company_plan_code", oInsuranceData.CompanyPlanCode, writer)
                WriteAsXML("policy_number", oInsuranceData.PolicyNumber, writer)
                WriteAsXML("employer_information", oInsuranceData.EmployerInformation, writer)
                WriteAsXML("marital_status", oInsuranceData.MaritalStatus, writer)
                WriteAsXML("patient_member_number", oInsuranceData.PatientMemberNumber, writer)
                'End Insurance tag writing for each and every insurance data
                writer.WriteEndElement() 'Ending of Insurance tag writing
            Next
            writer.WriteEndElement()  'Insurance Data Element End Tag Wrting
        End If
    End Sub

    'Method to write the Address related data as XML
    Private Sub WriteAddressDataAsXML(ByVal sAddressElementName As String, ByVal oAddressElementData As PatientData.AddressData, ByRef writer As XmlWriter)
        'Starting the address tag element
        writer.WriteStartElement(sAddressElementName) 'Address Element Start Tag Writing
        ' A Nothing address still writes the element with empty children, so the address element
        ' is always present.
        If (IsNothing(oAddressElementData)) Then
            oAddressElementData = New PatientData.AddressData()
        End If
        WriteAsXML("street", oAddressElementData.Street, writer)
        WriteAsXML("city", oAddressElementData.City, writer)
        WriteAsXML("state", oAddressElementData.State, writer)
        WriteAsXML("postalcode", oAddressElementData.PostalCode, writer)
        WriteAsXML("country", oAddressElementData.Country, writer)
        writer.WriteEndElement() 'Address Element End Tag Wrting
        'End Address writing
    End Sub

    'Method to write the Name related data as XML
    Private Sub WriteNameDataAsXML(ByVal sNameElementName As String, ByVal oNameElementData As PatientData.NameData, ByRef writer As XmlWriter)
        'Starting the Name tag element
        writer.WriteStartElement(sNameElementName) 'Name Element Start Tag Writing
        ' A Nothing name still writes last_name, given_name and middle_name as empty elements.
        If (IsNothing(oNameElementData)) Then
            oNameElementData = New PatientData.NameData()
        End If
        WriteAsXML("last_name", oNameElementData.LastName, writer)
        WriteAsXML("given_name", oNameElementData.GivenName, writer)
        WriteAsXML("middle_name", oNameElementData.MiddleName, writer)
        writer.WriteEndElement() 'Name Element End Tag Wrting
        'End Name writing
    End Sub

    'Method to write the Connection related data as XML
    Private Sub WriteSFTPConnectionDataAsXML(ByVal oSFTPConnectionData As EMRConnector.SFTPConnection, ByRef writer As XmlWriter)
        ' When the SFTP details are Nothing, no sftp element is written at all, unlike the Nothing
        ' handling for addresses and names.
        If Not (IsNothing(oSFTPConnectionData)) Then
            'Starting the Connection tag element
            writer.WriteStartElement("sftp") 'SFTP Tag Element Start Writing
            WriteAsXML("hostname", oSFTPConnectionData.Hostname, writer)
            WriteAsXML("username", oSFTPConnectionData.Username, writer)
            WriteAsXML("password", oSFTPConnectionData.Password, writer)
            ' The directory goes out under the element name "stage", as in the FILE block.
            WriteAsXML("stage", oSFTPConnectionData.Directory, writer)
            WriteAsXML("port", CStr(oSFTPConnectionData.Port), writer)
            writer.WriteEndElement() 'SFTP Tag Element End Tag Wrting
        End If
    End Sub

    'Method to write the File related data as XML
    Private Sub WriteFILEConnectionDataAsXML(ByVal oFILEConnectionData As EMRConnector.FILEConnection, ByRef writer As XmlWriter)
        If Not (IsNothing(oFILEConnectionData)) Then
            'Starting the Connection tag element
            writer.WriteStartElement("file") 'FILE Tag Element Start Writing
            WriteAsXML("stage", oFILEConnectionData.Directory, writer)
            writer.WriteEndElement() 'FILE Tag Element End Tag Wrting
        End If
    End Sub

    'Write the starting element for the processing Appointment data here
    Private Sub WriteAppointmentDataAsXML(ByVal oAppointmentData As PatientData.AppointmentData, ByRef writer As XmlWriter)
        writer.WriteStartElement("appointment") 'Starting of Appointment tag writing
        If (IsNothing(oAppointmentData)) Then
            oAppointmentData = New PatientData.AppointmentData()
        End If
        WriteAsXML("id", oAppointmentData.Id, writer)
        If (IsNothing(oAppointmentData.oAttendingDoctor)) Then
            WriteDoctorDataAsXML("attending_doctor", Nothing, writer)
        Else
            WriteDoctorDataAsXML("attending_doctor", oAppointmentData.oAttendingDoctor, writer)
        End If
        ' Element names, including spellings such as "datatime", are what the receiving channel
        ' reads; renaming one changes the feed.
        WriteAsXML("datatime", CStr(oAppointmentData.DateTime), writer)
        ' The action is "S" followed by the enum's integer value; a value of 3 gives "S3".
        WriteAsXML("action", "S" + CStr(CInt(oAppointmentData.Action)), writer)
        writer.WriteEndElement() 'Ending of Appointment tag writing
    End Sub

    'Write the XML content based on the Element name and Element value passed in here.
    Private Sub WriteAsXML(ByVal ElementName As String, ByVal ElementValue As String, ByVal writer As XmlWriter)
        'Writing Start of the Element without the values
        writer.WriteStartElement(ElementName) 'Element Start Tag Writing
        'Checking for Null String values and handling them as empty XML.
        If (IsNothing(ElementValue)) Then
            writer.WriteString("") 'Inside the Start and end of the ELement Writing the values
        Else
            writer.WriteString(ElementValue) 'Inside the Start and end of the ELement Writing the values
        End If
        writer.WriteEndElement() 'Element End Tag Writing
    End Sub

#End Region
#End Region

#Region "Private Methods to handle the Upload Process"

    'This function takes the XML string and sends the contents to the EMR 
    'does the call over HTTP
    Private Function SendToEMRAsXMLString(ByVal PDetailsXML As String, ByVal oMirthConnector As MirthConnector, ByVal oEMRConnector As EMRConnector) As Integer
        'Calculating the time taken to send info to the requestor
        Dim startTime As DateTime = Now
        Dim byteArray As Byte()

        Dim dataStream As Stream

        Console.WriteLine("Entering at:" + CStr(startTime) + ":" + CStr(startTime.Millisecond))
        Dim Url As String
        ' Posts to the channel from GetConnectionString, not the receive channel used by
        ' ConvertHL7ToXML.
        Url = oMirthConnector.GetConnectionString()
        Dim Request As WebRequest
        Request = DirectCast(System.Net.WebRequest.Create(Url), System.Net.HttpWebRequest)
        Request.Proxy = System.Net.WebRequest.DefaultWebProxy
        ' Set Method to POST 
        Request.Method = "POST"
        Dim encoding As New UnicodeEncoding()
        ' Same UTF-16 rule as the receive call, as the writer declares the feed.
        byteArray = encoding.GetBytes(ChrW(&HFEFF) & PDetailsXML)
        ' Set ContentType property of the WebRequest.
        Request.ContentType = "application/xml; charset=utf-16"
        ' Set ContentLength property of the WebRequest.
        Request.ContentLength = byteArray.Length
        ' oEMRError is replaced on every send, so after SendToEMR loops over several appointments
        ' it describes only the last send, even if an earlier one failed.
        oEMRError = New EMRError()

        Try
            ' Unlike ConvertHL7ToXML, a connection failure here is returned as CONNECTION_ERROR
            ' instead of thrown, so SendToEMR goes on with the next appointment.
            dataStream = Request.GetRequestStream()
        Catch WebException As WebException
            Console.WriteLine("Connection exception occured " + WebException.Message)
            oEMRError.ErrorStatus = EMRError.ErrorCode.CONNECTION_ERROR
            oEMRError.ErrorException = WebException.Message
            Return oEMRError.ErrorStatus
        End Try
        'Now that we have the stream object we can write and send our message
        Dim myHttpWebResponse As HttpWebResponse = Nothing

        Try

            ' Write the data to the request stream.
            dataStream.Write(byteArray, 0, byteArray.Length)

            ' Close the Stream object.
            dataStream.Close()
            ' Get the response.
            myHttpWebResponse = Request.GetResponse()

            ' Get the stream containing content returned by the server.
            Dim responseStream As Stream = myHttpWebResponse.GetResponseStream()

            'Open an input stream based on the contents of the response stream.
            Dim inputStreamReader = New StreamReader(responseStream)
            ' Read the content.
            Dim responseFromServer As String = inputStreamReader.ReadToEnd()

            ' Clean up the streams.
            responseStream.Close()
            ' Same rule as the receive call: a non-200 status, or a body containing
            ' STATUS_CODE:FAILURE, gives UPLOAD_ERROR.
            If myHttpWebResponse.StatusCode <> HttpStatusCode.OK Or responseFromServer.ToString().Contains("STATUS_CODE:FAILURE") Then
                'Non-200 response. There are no retries since all errors can't be retried using this API call.
                oEMRError.ErrorStatus = EMRError.ErrorCode.UPLOAD_ERROR
                oEMRError.ErrorException = "Upload failed with HttpStatusCode:" + CStr(CInt(myHttpWebResponse.StatusCode)) + ", ErrorString:" + myHttpWebResponse.StatusDescription + ", Return page content:" + responseFromServer.ToString()
                oEMRError.ErrorMessage = responseFromServer.ToString()
                Console.WriteLine("Total Milliseconds:" + CStr((Now - startTime).TotalMilliseconds) + " now: " + CStr(Now) + ":" + CStr(Now.Millisecond))
                Return oEMRError.ErrorStatus
            End If
            Console.WriteLine("Total Milliseconds:" + CStr((Now - startTime).TotalMilliseconds) + " now: " + CStr(Now) + ":" + CStr(Now.Millisecond))
            oEMRError.ErrorStatus = EMRError.ErrorCode.SUCCESS
            Return oEMRError.ErrorStatus

        Catch WebException As WebException
            Console.WriteLine("WebException occured while sending data. Exception:{0}", WebException.Message)
            If WebException.Response IsNot Nothing Then
                WebException.Response.Close()
            End If
            oEMRError.ErrorStatus = EMRError.ErrorCode.UPLOAD_ERROR
            oEMRError.ErrorException = WebException.Message
            oEMRError.ErrorMessage = WebException.Message
            Return oEMRError.ErrorStatus
        Catch Exception As Exception
            Console.WriteLine("Exception occured while sending data. Exception:{0}", Exception.Message)
            oEMRError.ErrorStatus = EMRError.ErrorCode.UPLOAD_ERROR
            oEMRError.ErrorException = Exception.Message
            oEMRError.ErrorMessage = Exception.Message
            Return oEMRError.ErrorStatus
        Finally
            ' Release the request stream and the response on every path.
            dataStream.Close()
            If myHttpWebResponse IsNot Nothing Then
                myHttpWebResponse.Close()
            End If
        End Try

    End Function

#End Region

#Region "Response from Mirth Read..! "

    'This function will read the header XML node
    Private Function GeteHeaderFromXMLNode(ByVal xNode As XmlNode) As DFTData.HeaderData
        Dim oHeader As New DFTData.HeaderData
        Dim oFirstLevelNode As XmlNode
        '--<header> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            ' Names are matched case-insensitively. A repeated element overwrites the earlier
            ' value, so the last one wins. Unknown elements do not stop the parse: each shows a
            ' message box, and the call waits until the box is closed.
            Select Case oFirstLevelNode.Name.ToLower()
                Case "application"
                    oHeader.Application = oFirstLevelNode.InnerText
                Case "practice_name"
                    oHeader.PracticeName = oFirstLevelNode.InnerText
                Case "customer_id"
                    oHeader.CustomerID = oFirstLevelNode.InnerText
                Case "receive_datetime"
                    oHeader.ReceiveDateTime = oFirstLevelNode.InnerText
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under dft_message header :" + oFirstLevelNode.Name)
            End Select
        Next
        Return oHeader
    End Function

    'This function will read the name XML node
    Private Function GetNameDataFromXMLNode(ByVal xNode As XmlNode) As DFTData.NameData
        Dim oName As New DFTData.NameData()
        Dim oFirstLevelNode As XmlNode
        '--<name> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            Select Case oFirstLevelNode.Name.ToLower()
                Case "last_name"
                    oName.LastName = oFirstLevelNode.InnerText
                Case "given_name"
                    oName.GivenName = oFirstLevelNode.InnerText
                Case "middle_name"
                    oName.MiddleName = oFirstLevelNode.InnerText
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under name:" + oFirstLevelNode.Name)
            End Select
        Next
        Return oName
    End Function

    'This function will read the address XML node
    Private Function GetAddressDataFromXMLNode(ByVal xNode As XmlNode) As DFTData.AddressData
        Dim oAddress As New DFTData.AddressData()
        Dim oFirstLevelNode As XmlNode
        '--<address> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            Select Case oFirstLevelNode.Name.ToLower()
                Case "street"
                    oAddress.Street = oFirstLevelNode.InnerText
                Case "city"
                    oAddress.City = oFirstLevelNode.InnerText
                Case "state"
                    oAddress.State = oFirstLevelNode.InnerText
                Case "country"
                    oAddress.Country = oFirstLevelNode.InnerText
                Case "postalcode"
                    oAddress.PostalCode = oFirstLevelNode.InnerText
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under address :" + oFirstLevelNode.Name)
            End Select
        Next
        Return oAddress
    End Function

    'This function will read the doctor XML node
    Private Function GetDoctorDataFromXMLNode(ByVal xNode As XmlNode) As DFTData.DoctorData
        Dim oDoctor As New DFTData.DoctorData()
        Dim oFirstLevelNode As XmlNode
        '--<doctor> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            Select Case oFirstLevelNode.Name.ToLower()
                Case "id"
                    oDoctor.ID = oFirstLevelNode.InnerText
                Case "name"
                    oDoctor.Name = GetNameDataFromXMLNode(oFirstLevelNode)
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under doctor:" + oFirstLevelNode.Name)
            End Select
        Next
        Return oDoctor
    End Function

    'This function will read the visit XML node
    Private Function GetVisitDataFromXMLNode(ByVal xNode As XmlNode) As DFTData.VisitData
        Dim oVisit As New DFTData.VisitData()
        Dim oFirstLevelNode As XmlNode
        '--<visit> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            Select Case oFirstLevelNode.Name.ToLower()
                Case "attending_doctor"
                    oVisit.AttendingDoctor = GetDoctorDataFromXMLNode(oFirstLevelNode)
                Case "referring_doctor"
                    oVisit.ReferringDoctor = GetDoctorDataFromXMLNode(oFirstLevelNode)
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under visit:" + oFirstLevelNode.Name)
            End Select
        Next
        Return oVisit
    End Function

    'This function will read the FT XML node collection
    Private Function GetFTDataFromXMLNode(ByVal xNode As XmlNode) As ArrayList
        Dim oArFT As New ArrayList
        Dim oFirstLevelNode As XmlNode
        Dim oSecondLevelNode As XmlNode
        Dim oFT As DFTData.FTData
        '--<ft> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            Select Case oFirstLevelNode.Name.ToLower()
                ' Each <ft> becomes a new FTData appended in document order. Repeats are kept, and
                ' an empty <ft> still adds an FTData with unset fields.
                Case "ft"
                    'Create a new FT node and insert it into the ArrayList once read
                    oFT = New DFTData.FTData
                    For Each oSecondLevelNode In oFirstLevelNode.ChildNodes
                        Select Case oSecondLevelNode.Name.ToLower()
                            Case "sequence_id"
                                oFT.SequenceID = oSecondLevelNode.InnerText
                            Case "from_date_service"
                                oFT.FromDateService = oSecondLevelNode.InnerText
                            Case "to_date_service"
                                oFT.ToDateService = oSecondLevelNode.InnerText
                            Case "units"
                                oFT.Units = oSecondLevelNode.InnerText
                            Case "diagnosis_code"
                                oFT.DiagnosisCode = oSecondLevelNode.InnerText
                            Case "procedure_code"
                                oFT.ProcedureCode = oSecondLevelNode.InnerText
                            Case "procedure_code_modifier"
                                oFT.ProcedureCodeModifier = oSecondLevelNode.InnerText
                            Case Else
                                'This is an alert condition more inner text handling to be sent to .App
                                MsgBox("Unexpected element under FT : " + oSecondLevelNode.Name)
                        End Select
                    Next
                    oArFT.Add(oFT)
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under ft_data:" + oFirstLevelNode.Name)
            End Select
        Next
        Return oArFT
    End Function

    'This function will read the DFT Patient info XML node
    Private Function GetDFTPatientFromXMLNode(ByVal xNode As XmlNode) As DFTData.DFTPatientData

        Dim oDFTPatientData As New DFTData.DFTPatientData
        Dim oFirstLevelNode As XmlNode
        '--<patient> tags elements
        For Each oFirstLevelNode In xNode.ChildNodes
            Select Case oFirstLevelNode.Name.ToLower
                Case "pan"
                    oDFTPatientData.PAN = oFirstLevelNode.InnerText
                Case "ssn"
                    oDFTPatientData.SSN = oFirstLevelNode.InnerText
                Case "name"
                    oDFTPatientData.Name = GetNameDataFromXMLNode(oFirstLevelNode)
                Case "dob"
                    oDFTPatientData.DOB = oFirstLevelNode.InnerText
                Case "gender"
                    oDFTPatientData.Gender = oFirstLevelNode.InnerText
                Case "address"
                    oDFTPatientData.Address = GetAddressDataFromXMLNode(oFirstLevelNode)
                Case "visit"
                    oDFTPatientData.Visit = GetVisitDataFromXMLNode(oFirstLevelNode)
                Case "ft_data"
                    oDFTPatientData.FT = GetFTDataFromXMLNode(oFirstLevelNode)
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unexpected element under patient:" + oFirstLevelNode.Name)
            End Select
        Next

        Return oDFTPatientData
    End Function

    'This function will read the complete XML response into the DFTData object for further processing
    Private Function GetXMLAsDFTObject(ByVal XMlContent As String) As DFTData

        Dim oDFTData As New DFTData
        Dim oXMLDocContent As New XmlDocument()
        Dim oMainContentTags As XmlNodeList
        Try
            ' Empty or non-XML input fails here, and only the parser's message is passed on.
            oXMLDocContent.LoadXml(XMlContent)
        Catch ex As Exception
            Throw New Exception("Exception while opening xml content error:" + ex.Message)
        End Try
        ' An XPath evaluated from the document node matches only a root element with this exact,
        ' case-sensitive name. The child checks below use ToLower instead.
        oMainContentTags = oXMLDocContent.SelectNodes("dft_message")
        If (oMainContentTags.Count < 1) Then
            'No DFT Data found hence parsing for any existing error condition;
            Dim ErrorTags As XmlNodeList
            ' ConvertHL7ToXML builds an <error> root when an upload fails.
            ErrorTags = oXMLDocContent.SelectNodes("error")
            If (ErrorTags.Count > 0) Then
                'Throwing an Exception with the error condition in it
                Throw New Exception("Exception from MirthConnect:" + ErrorTags.Item(0).InnerText.ToString())
            End If
            ' Callers get Nothing, not an exception, when the root is neither dft_message nor
            ' error.
            Return Nothing
        End If
        Dim oFirstLevelNode As XmlNode
        '--<dft_message> tags elements
        For Each oFirstLevelNode In oMainContentTags.Item(0).ChildNodes
            Select Case oFirstLevelNode.Name.ToLower
                Case "header"
                    oDFTData.Header = GeteHeaderFromXMLNode(oFirstLevelNode)
                Case "patient"
                    oDFTData.Patient = GetDFTPatientFromXMLNode(oFirstLevelNode)
                Case Else
                    'This is an alert condition more inner text handling to be sent to .App
                    MsgBox("Unknown element in xml:" + oFirstLevelNode.Name.ToString())
            End Select
        Next

        Return oDFTData

    End Function

#End Region

#Region "Receive Signal"
    'The following function will create the Receive Signal for a particular HL7 file path.
    Private Function GetReceiveSignalAsXML(ByVal sFilePath As String) As String
        ' Builds the request asking the channel to convert the named HL7 file. Operation,
        ' data_type and data_format are fixed, so only DFT retrieval is ever requested.
        Dim xmlSB As New StringBuilder ' This is used to hold the input parameters to the method that hold the XML contents
        Dim settings As New XmlWriterSettings() 'The settings that need to be given during the writing of the XML
        settings.Indent = True 'Indent has been set to true to show the XML contents property on the screen.

        ' Instantiate the writer.
        Using writerInstance As XmlWriter = XmlWriter.Create(xmlSB, settings)
            'Begin the XML document tag from this point
            writerInstance.WriteStartDocument()
            'Set the first element tag as signal, this will enclose all the other XML data
            writerInstance.WriteStartElement("signal")
            'The Operation to Retrieve the data or Process the data as per the factor like file name etc
            WriteAsXML("operation", "RETRIEVE_DATA", writerInstance)
            'The Data type for which the Signal is to be sent.
            WriteAsXML("data_type", "DFT", writerInstance)
            'The data format and the file that is to be processed.
            WriteAsXML("data_format", "HL7", writerInstance)
            ' For example, "C:\in\a.hl7" gives directory "C:\in" and file_name "a.hl7". A bare
            ' file name gives an empty directory, and a root such as "C:\" gives Nothing, which is
            ' written as an empty element.
            WriteAsXML("directory", Path.GetDirectoryName(sFilePath), writerInstance)
            WriteAsXML("file_name", Path.GetFileName(sFilePath), writerInstance)
            writerInstance.WriteEndElement()
            'End all the open tags here
            writerInstance.WriteEndDocument()

            'Flush the XML contents to the writer instance 
            writerInstance.Flush()
        End Using

        Return xmlSB.ToString() 'Return the XML contents as string
    End Function

#End Region

#Region "Utility Methods to help with the XML Parsing and processing"
    'This Method is to get the list of files present in the LOCAL directory
    'This method is no longer being used right now but might be used in the future
    Private Function GetLocalFilesList(ByVal LocalFolderPath As String) As ArrayList
        Dim listOfEndPointFiles As New ArrayList
        ' Returns the full paths of files directly in the folder; subfolders are not searched, and
        ' a missing folder throws DirectoryNotFoundException.
        Dim FilesName As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(LocalFolderPath, FileIO.SearchOption.SearchTopLevelOnly, "*")

        Dim files As String
        For Each files In FilesName
            listOfEndPointFiles.Add(files)
        Next
        Return listOfEndPointFiles
    End Function
#End Region

#Region "EMRError Enumerated Values"

    ''' <summary>
    ''' Holds the status of the connector's latest call; ErrorStatus starts as NONE.
    ''' </summary>
    Public Class EMRError

        'Defining enumerated values for the Error statuses which could happen during sending the data to EMR
        Public Enum ErrorCode
            ''' <summary>
            ''' Values are implicit, from SUCCESS = 0 through INVALID_INPUT_MIRTH_CONNECTION_DATA =
            ''' 6. Callers receive them as Integers, so inserting or reordering members changes the
            ''' numbers they see.
            ''' </summary>
            SUCCESS
            CONNECTION_ERROR
            UPLOAD_ERROR
            NONE
            INVALID_INPUT_PATIENT_DATA
            INVALID_INPUT_EMR_CONNECTION_DATA
            INVALID_INPUT_MIRTH_CONNECTION_DATA
        End Enum

        'Defining the Errorcode to be returned as part of the function call.
        Public ErrorStatus As ErrorCode = ErrorCode.NONE

        'Defining the ErrorMessage to returned as part of the function call.
        Public ErrorMessage As String = ""

        'Variable to hold the Exception information if any from inside the method.
        Public ErrorException As String = ""

        'This Function will take the ErrorCode Enum values and return the Error code info back to
        ' the caller application. 
        Public Function ErrorString() As String
            Select Case ErrorStatus
                Case ErrorCode.SUCCESS
                    Return "Success"
                Case ErrorCode.CONNECTION_ERROR
                    Return "Failed to connect to the destination host"
                Case ErrorCode.UPLOAD_ERROR
                    Return "Error occured while uploading the data to the target host"
                Case ErrorCode.NONE
                    Return "No connections invoked yet"
                Case ErrorCode.INVALID_INPUT_PATIENT_DATA
                    Return "Invalid input patient data"
                Case ErrorCode.INVALID_INPUT_EMR_CONNECTION_DATA
                    Return "Invalid input EMR Connection details"
                Case ErrorCode.INVALID_INPUT_MIRTH_CONNECTION_DATA
                    Return "Invalid input Mirth Connection details"
                Case Else
                    Return "Unknown error"
            End Select
        End Function

    End Class


#End Region

#Region "Custom Exception Classes"
    ''' <summary>
    ''' Thrown by ConvertHL7ToDFTObject only when deleting the converted file fails, so callers can
    ''' tell that case apart from conversion failures.
    ''' </summary>
    Public Class FileDeleteException
        Inherits Exception
        Sub New()
            ' Call the constructor of the base class.
            MyBase.New()

        End Sub

        Sub New(ByVal message As String)
            ' Call the constructor of the base class.
            MyBase.New(message)
        End Sub

        Sub New(ByVal message As String, ByVal inner As Exception)
            ' Call the constructor of the base class.
            MyBase.New(message, inner)
        End Sub

    End Class
#End Region


End Class
