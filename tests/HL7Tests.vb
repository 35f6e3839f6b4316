' Exercises HL7Lib end to end. Patient and appointment data are written as ADT and SIU files into
' a fresh folder, then read back by splitting on segment and field separators and checked field by
' field. A hand-built DFT file is decoded, and it must be gone afterwards. The EMR connector's
' HTTP posts are caught by a local listener and parsed as XML. NewPatient supplies the shared
' patient, and ReadMessage is the common parser for every written message.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports Xunit
Imports HL7Lib

Public Class HL7Tests

    ''' <summary>
    ''' Builds a patient with a name, an address and a visit whose attending doctor has an ID, a
    ''' last name and a given name. The doctor's Name is set member by member, so this relies on
    ''' DoctorData creating its own NameData.
    ''' </summary>
    Private Shared Function NewPatient() As PatientData
        Dim p As New PatientData With {.MessageType = "INS", .PAN = "P1001", .DOB = #3/4/1980#, .DOBString = "19800304", .Gender = "F", .SSN = "123456789"}
        p.Name = New PatientData.NameData With {.LastName = "Doe", .GivenName = "Jane", .MiddleName = "Q"}
        p.Address = New PatientData.AddressData With {.Street = "1 Main St", .City = "Springfield", .State = "IL", .PostalCode = "62701", .Country = "USA"}
        Dim doc As New PatientData.DoctorData With {.ID = "1"}
        doc.Name.LastName = "Smith"
        doc.Name.GivenName = "John"
        p.oVisitData = New PatientData.VisitData With {.AdmitDate = #1/5/2024 9:30:00 AM#, .oAttendingDoctor = doc}
        Return p
    End Function

    ''' <summary>
    ''' Keys each segment by its three-letter id and splits it into fields on '|'. Index n is then
    ''' field n, except in MSH, where the separator itself is field 1, so index 8 is MSH-9.
    ''' ToDictionary throws on a repeated segment id, so only messages with one segment of each type
    ''' can be read this way. Empty entries from a trailing carriage return are dropped.
    ''' </summary>
    Private Shared Function ReadMessage(ByVal file As String) As Dictionary(Of String, String())
        Return IO.File.ReadAllText(file).Split({vbCr}, StringSplitOptions.RemoveEmptyEntries) _
            .ToDictionary(Function(s) s.Substring(0, 3), Function(s) s.Split("|"c))
    End Function

    <Fact>
    Public Sub GenerateADTWritesThePatientMessageToTheFolder()
        Dim folder = TestEnv.NewFolder("hl7-out")
        Dim p = NewPatient()
        ' A single insurance entry, so the message holds one IN1 that ReadMessage can key.
        p.arrayOfInsurances = New ArrayList From {New PatientData.InsuranceData With {
            .InsuranceType = "1", .CompanyID = "AET", .CompanyName = "Aetna", .PolicyNumber = "XY123",
            .PlanEffectiveDate = #1/1/2024#, .PlanExpirationDate = #12/30/1899#}}

        Assert.True(New HL7 With {.DestinationPath = folder}.GenerateADT(p))

        ' Single fails unless GenerateADT wrote exactly one file into the new folder.
        Dim m = ReadMessage(Directory.GetFiles(folder).Single())
        Assert.Equal("ADT^A08", m("MSH")(8))
        Assert.Equal("P1001", m("PID")(3))
        Assert.Equal("Doe^Jane^Q", m("PID")(5))
        Assert.Equal("19800304", m("PID")(7))
        ' The empty second component keeps the street in component 1 and moves the city to
        ' component 3.
        Assert.Equal("1 Main St^^Springfield^IL^62701^USA", m("PID")(11))
        Assert.Equal("1^Smith^John", m("PV1")(7))
        ' PV1-44 carries the admit date and time as fourteen digits (yyyyMMddHHmmss), while the
        ' IN1 dates below carry only eight (yyyyMMdd).
        Assert.Equal("20240105093000", m("PV1")(44))
        Assert.Equal({"AET", "Aetna"}, {m("IN1")(3), m("IN1")(4)})
        Assert.Equal("20240101", m("IN1")(12))
        Assert.Equal("", m("IN1")(13)) ' 12/30/1899 stands for no date
        Assert.Equal("XY123", m("IN1")(36))
    End Sub

    <Fact>
    Public Sub GenerateSIUWritesOneMessagePerAppointment()
        Dim folder = TestEnv.NewFolder("hl7-out")
        Dim p = NewPatient()
        Dim doc As New PatientData.DoctorData With {.ID = "DR7"}
        doc.Name.LastName = "House"
        ' Two appointments with the same action, the second without a doctor, so both the
        ' one-file-per-appointment rule and the conditional AIP segment are checked.
        p.arrayOfAppointments = New ArrayList From {
            New PatientData.AppointmentData With {.Id = "A1", .DateTime = #2/1/2024 10:15:00 AM#, .Action = PatientData.SIUAction.SIU_S15, .oAttendingDoctor = doc},
            New PatientData.AppointmentData With {.Id = "A2", .DateTime = #2/2/2024 8:00:00 AM#, .Action = PatientData.SIUAction.SIU_S15}}

        Assert.True(New HL7 With {.DestinationPath = folder}.GenerateSIU(p))

        ' The order of files in a directory is not defined, so the messages are sorted by SCH-1,
        ' the appointment id, which makes index 0 the one with the doctor.
        Dim msgs = Directory.GetFiles(folder).Select(AddressOf ReadMessage).OrderBy(Function(m) m("SCH")(1)).ToList()
        Assert.Equal(2, msgs.Count)
        Assert.All(msgs, Sub(m) Assert.Equal("SIU^S15", m("MSH")(8)))
        ' S15 is the HL7 cancellation event, and both messages carry the matching status in
        ' SCH-25.
        Assert.All(msgs, Sub(m) Assert.Equal("Cancelled", m("SCH")(25)))
        ' The start time sits in the fourth component of SCH-11, behind three empty ones.
        Assert.Equal("^^^20240201101500", msgs(0)("SCH")(11))
        Assert.Equal("DR7^House", msgs(0)("AIP")(3))
        Assert.False(msgs(1).ContainsKey("AIP")) ' no provider, no AIP
    End Sub

    <Fact>
    Public Sub DecodeDFTReadsTheChargesAndDeletesTheFile()
        Dim folder = TestEnv.NewFolder("hl7-in")
        ' Arrays of 27 slots, so index n is field FT1-n up to FT1-26. Unset slots are Nothing, and
        ' String.Join writes them as empty fields.
        Dim ft1(26) As String, ft2(26) As String
        ' FT1-4 holds a from^to range, and FT1-19 holds two diagnoses joined by the repetition
        ' separator '~', which the decoder must keep whole.
        ft1(0) = "FT1" : ft1(1) = "1" : ft1(4) = "20240105^20240106" : ft1(10) = "2" : ft1(19) = "J45.909~E11.9" : ft1(25) = "99213" : ft1(26) = "25"
        ' A single date and a diagnosis with components, so ToDateService must stay empty and only
        ' the first component of FT1-19 is kept.
        ft2(0) = "FT1" : ft2(1) = "2" : ft2(4) = "20240105" : ft2(19) = "I10^Hypertension^I10" : ft2(25) = "93000"
        Dim file = Path.Combine(folder, "dft1.hl7")
        ' Segments are joined by carriage returns, with one more after the last segment.
        IO.File.WriteAllText(file, String.Join(vbCr, {
            "MSH|^~\&|EMR|Clinic A||CUST1|20240105120000||DFT^P03|123|P|2.3",
            "PID|1||P1001||Doe^Jane||19800304|F|||1 Main St^^Springfield^IL^62701^USA",
            "PV1|1|O|||||D01^House^Greg|R02^Wilson^James",
            String.Join("|", ft1), String.Join("|", ft2)}) & vbCr)

        ' Decoded with True, after which the last assertion requires the file to be gone.
        Dim dft = New HL7().DecodeDFT(file, True)

        ' With MSH split on '|', MSH-3, MSH-4 and MSH-6 feed the application, practice name and
        ' customer ID; MSH-5 is empty in the file.
        Assert.Equal({"EMR", "Clinic A", "CUST1"}, {dft.Header.Application, dft.Header.PracticeName, dft.Header.CustomerID})
        Assert.Equal("P1001", dft.Patient.PAN)
        ' PV1-7 gives the attending doctor and PV1-8 the referring one, each written as
        ' id^last^given.
        Assert.Equal("D01", dft.Patient.Visit.AttendingDoctor.ID)
        Assert.Equal("Wilson", dft.Patient.Visit.ReferringDoctor.Name.LastName)
        Assert.Equal(2, dft.Patient.FT.Count)
        Dim a = CType(dft.Patient.FT(0), DFTData.FTData), b = CType(dft.Patient.FT(1), DFTData.FTData)
        Assert.Equal({"20240105", "20240106", "2", "J45.909~E11.9", "99213", "25"},
                     {a.FromDateService, a.ToDateService, a.Units, a.DiagnosisCode, a.ProcedureCode, a.ProcedureCodeModifier})
        Assert.Equal({"", "I10", "93000"}, {b.ToDateService, b.DiagnosisCode, b.ProcedureCode})
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub SendToEMRPostsOneFeedPerAppointmentWithTheSFTPConnection()
        ' Binding to port 0 lets the system pick a free port. The probe is stopped at once so
        ' HttpListener can take the same port number.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim feeds As New List(Of String)
        Using listener As New HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            ' The Mirth channel's HTTP listener: takes two feeds and a receive signal, and answers 200
            Dim channel = Threading.Tasks.Task.Run(
                Sub()
                    ' Serves exactly three requests in arrival order. Feeds therefore holds the
                    ' two posts from SendToEMR first, then the one from ConvertHL7ToXML, which
                    ' runs only after SendToEMR returns.
                    For i = 1 To 3
                        Dim ctx = listener.GetContext()
                        Using r As New StreamReader(ctx.Request.InputStream)
                            feeds.Add(r.ReadToEnd())
                        End Using
                        ' Each request gets a 200 reply, and closing the response lets the
                        ' sender's request complete.
                        ctx.Response.StatusCode = 200
                        ctx.Response.Close()
                    Next
                End Sub)
            Dim p = NewPatient()
            ' A non-ASCII given name checks that the text survives the round trip through the
            ' request body.
            p.Name.GivenName = "Zoë"
            p.arrayOfAppointments = New ArrayList From {
                New PatientData.AppointmentData With {.Id = "A1", .DateTime = #2/1/2024 10:15:00 AM#, .Action = PatientData.SIUAction.SIU_S12},
                New PatientData.AppointmentData With {.Id = "A2", .DateTime = #2/2/2024 8:00:00 AM#, .Action = PatientData.SIUAction.SIU_S12}}
            ' The SFTP data sets host, user and directory but no port, yet the feeds are expected
            ' to carry 22.
            Dim emr As New EMRConnector With {.ConnectionProtocol = EMRConnector.ConnectionProtocols.SFTP,
                .oSFTPConnectionData = New EMRConnector.SFTPConnection With {.Hostname = "127.0.0.1", .Username = "emr", .Directory = "/hl7/incoming"}}
            Dim connector As New VPMToEMRConnector(p)

            Dim result = connector.SendToEMR(New MirthConnector With {.Hostname = "127.0.0.1", .Port = port}, emr)
            ' Sets ReceivePort to the same number as the listener, so the signal reaches it too.
            ' The signal carries the folder of the given path.
            Call New VPMToEMRConnector().ConvertHL7ToXML("/hl7/Café/dft1.hl7", New MirthConnector With {.Hostname = "127.0.0.1", .ReceivePort = port})

            ' Waits up to ten seconds for all three requests before checking the results.
            Assert.True(channel.Wait(10000))
            Assert.Equal(0, result)
            Assert.Equal(VPMToEMRConnector.EMRError.ErrorCode.SUCCESS, connector.oEMRError.ErrorStatus)
            ' With the channel stopped, no send gets through, and the result says why.
            listener.Stop()
            ' Once the listener has stopped, the send cannot connect, and SendToEMR returns the
            ' CONNECTION_ERROR code as an Integer.
            Assert.Equal(CInt(VPMToEMRConnector.EMRError.ErrorCode.CONNECTION_ERROR), connector.SendToEMR(New MirthConnector With {.Hostname = "127.0.0.1", .Port = port}, emr))
        End Using
        Dim docs = feeds.Select(Function(f)
                                    Dim d As New XmlDocument()
                                    d.LoadXml(f)
                                    Return d
                                End Function).ToList()
        ' The third document is the signal; removing it leaves the two appointment feeds in send
        ' order.
        Dim signal = docs(2) : docs.RemoveAt(2)
        Assert.All(docs, Sub(d) Assert.Equal("SFTP", d.SelectSingleNode("/emr_feed/connection/protocol").InnerText))
        Assert.All(docs, Sub(d) Assert.Equal("/hl7/incoming", d.SelectSingleNode("/emr_feed/connection/sftp/stage").InnerText))
        Assert.All(docs, Sub(d) Assert.Equal("22", d.SelectSingleNode("/emr_feed/connection/sftp/port").InnerText))
        Assert.Equal({"A1", "A2"}, docs.Select(Function(d) d.SelectSingleNode("/emr_feed/patient/appointment/id").InnerText).ToArray())
        ' The action is written as S12, without the SIU_ prefix of the enum name.
        Assert.Equal("S12", docs(0).SelectSingleNode("/emr_feed/patient/appointment/action").InnerText)
        Assert.Equal("Zoë", docs(0).SelectSingleNode("/emr_feed/patient/name/given_name").InnerText)
        Assert.Equal("/hl7/Café", signal.SelectSingleNode("/signal/directory").InnerText)
    End Sub

    <Fact>
    Public Sub SendToEMRWithoutPatientDataIsRefused()
        ' Created without a patient, so SendToEMR must refuse even though both connectors are left
        ' empty.
        Dim connector As New VPMToEMRConnector()
        Dim result = connector.SendToEMR(New MirthConnector(), New EMRConnector())
        Assert.Equal(CInt(VPMToEMRConnector.EMRError.ErrorCode.INVALID_INPUT_PATIENT_DATA), result)
        Assert.Equal("Invalid input patient data", connector.oEMRError.ErrorString())
    End Sub

End Class
