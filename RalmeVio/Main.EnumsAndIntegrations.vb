' Holds the shared enums and constants (module ids, report ids, license features, claim and
' billing types, payer order codes) and the helpers that pass practice data to outside systems.
' The HL7 helpers read patient, insurance and appointment rows through DM.GetData, copy them into
' HL7Lib objects, and give those to a new HL7 writer built by GetHL7. The RCM helpers map a payer
' order code to one of a claim's insurance detail columns and rewrite payment rows to match. The
' MDToolbox helpers build an account and a patient object for an e-prescribing upload.
' GenerateADT, GenerateSIU, RunMDToolbox and LoadSlycePayForm first ask SamplePracticeGuard and
' stop early when it refuses.
Partial Module Main

    Private Enum EvaluationStartupIntent
        None
        ExploreSample
        SetupPractice
    End Enum

#Region "ENUMS AND CONSTANTS"
    ''' <summary>
    ''' Explicit values pin members at fixed numbers, and every member after one counts up from it:
    ''' Exit is 8, Fee jumps to 20, Medicare to 28 (27 is unused), MenuImportExport to 39 and
    ''' Options to 70.
    ''' </summary>
    Friend Enum Mdl
        About = 1
        ClaimAdd
        Claims
        DemoTutorial
        DevTest
        DiagCodes
        ElectronicBilling
        [Exit]
        Facility
        Fee = 20
        Form1500
        OnlineSupport
        Holidays
        Insur
        Labels
        LicAct
        Medicare = 28
        HelpTeamViewer
        HelpMikogo
        UserGuide
        DemoHelp
        SetupWizard
        MenuImportExport = 39
        MenuBilling
        MenuClaims
        MenuDevExit
        MenuDevTest
        MenuFile
        MenuHelp
        MenuReports
        MenuSchedules
        MenuSecurity
        MenuSeparator
        MenuSetup
        MenuSystem
        MenuTodoList
        MixData
        Modifiers
        ZENTEVELBackupRestore
        ZENTEVELRestore
        Network
        Partners
        Migration
        Import
        MenuExtAPI
        HL7
        FixDiags
        ICDConverter
        RCM
        Dashboard
        Options = 70
        SuperBill
        Patients
        PaynAdj
        ''' <summary>
        ''' RapidBulkPosting is set to 123 and PrioAut resets the count to 74, so the implicit
        ''' sequence continues after PaynAdj (73). ClaimAlerts lands on 122, one below 123, so
        ''' inserting a member anywhere between AutoCodes and ClaimAlerts would give ClaimAlerts a
        ''' value equal to RapidBulkPosting's without any compiler error.
        ''' </summary>
        RapidBulkPosting = 123
        PrioAut = 74
        Proccode
        Providers
        Provtime
        Referrings
        Reindex
        ReportsSetup
        RptDocs
        Schedules
        SchOptions
        Statements
        UB04
        PatGroups
        DiagGroups
        ProcGroups
        UB04CODES
        AdmissionType
        TypeOfBilling
        PatPayGroups
        Ambulance
        AutoCodes = 95
        RptRFA
        RptProofOfService
        RptUB04ServiceLines
        Sysinfo = 100
        TodoList
        TodoListAdd
        TopFormInfo
        Transactions
        Types
        Users
        PrintTodoList
        RepClaimManagement
        RepList
        RepFinancialManagement
        RepPatients
        RepSchedules
        ZENTEVELImport
        ZENTEVELClearinghouse
        ZENTEVELExport
        ZENTEVELImportCodes
        ZENTEVELConverter
        PBXImport
        DataSets
        ArchiveData
        ICD2020
        ClaimAlerts
        ''' <summary>
        ''' Both are pinned, 124 and 125, directly above RapidBulkPosting's 123.
        ''' </summary>
        EnterpriseLicense = 124
        EnterpriseUserSetup = 125
        SQLCommander = 333

        ''' <summary>
        ''' Negative values sit outside the positive range used by every other member, so no
        ''' implicit member can reach them.
        ''' </summary>
        SCHEMA_SWITCH_MELVENIA = -9999
        SCHEMA_SWITCH_DEMO = -9998

    End Enum
    'Added lcParam struct to parse the Lc String
    Private Structure lcParam
        ''' <summary>
        ''' Mutated by GetValues, so a second call on the same value strips one more leading
        ''' character.
        ''' </summary>
        Private lcLine As String
        Public sParam As String
        Public sValue As String
        Public Sub New(sLcLine As String)
            lcLine = sLcLine
            sParam = ""
            sValue = ""
        End Sub
        ''' <summary>
        ''' Drops the first character, then splits the rest on '='. For "-A=5", sParam is "A" and
        ''' sValue is "5". For "-A", only sParam is set. A line with two '=' signs splits into three
        ''' parts, and both fields stay "". A line of one character or less is ignored. For "-=5",
        ''' sParam is "".
        ''' </summary>
        Public Sub GetValues()
            If lcLine.Length > 1 Then
                lcLine = lcLine.Remove(0, 1)
                Dim sParams() As String = lcLine.Split("="c)
                If sParams.Length = 2 Then
                    sParam = sParams(0)
                    sValue = sParams(1)
                ElseIf sParams.Length = 1 Then
                    sParam = sParams(0)
                End If
            End If
        End Sub
    End Structure

    'users can select the claim type to be printed to the recipient
    Public Enum SelectedClaimType
        CMS1500_ICD10 = 2
        UB04_ICD10 = 4
        CANCEL = 99
    End Enum

    ''' <summary>
    ''' Home of the card-payment service (MerchantWARE, named in its proxy's namespace), opened to sign
    ''' up while its credentials are not set.
    ''' </summary>
    Friend Const C_MerchantWareHouseLink As String = "http://merchantwarehouse.com/"


#End Region

#Region "VARIABLES"

    ''' <summary>
    ''' Payer order codes used by GetInsurDetId and by the PNBTYPE2 column of paynadj. They aren't
    ''' contiguous (1, 2, 6, 7), so they can't index an array of payers.
    ''' </summary>
    Friend Const CN_PRIMARY_1 As Integer = 1
    Friend Const CN_SECONDARY_2 As Integer = 2
    Friend Const CN_TERTIARY_6 As Integer = 6
    Friend Const CN_INDEPENDENT_7 As Integer = 7

    Friend Enum SchTypes
        Day = 1
        Week
        Providers
    End Enum

    Friend Enum LicenseUserData
        AllowedUsers = 1
        RegOwner = 2
        RegCompany = 3
    End Enum

    ''' <summary>
    ''' Numbered 1 through 20 in declaration order. Inserting a member mid-list renumbers every
    ''' member after it.
    ''' </summary>
    Friend Enum LC_Features
        CMS1500 = 1
        UB04
        REPORTS
        PROREPORTS
        RCM
        TASK_REMINDERS
        NOTES
        SUPERBILL
        DOCUMENT_CREATOR
        ELECTRONIC_PAYMENTS
        AMBULANCE
        ANESTHESIA
        SCHEDULER
        RFA
        HL7
        IMPORT_EXPORT
        IMPORT_PROCS
        NETWORK
        ICDCONVERTER
        ELECTRONIC_STATEMENTS
    End Enum

    Friend Enum Tables
        PATIENTS = 1
        SCHEDULES
        UBCODES
        UBREVS
        UBCODESQUALIFIER
        UBOCCURCODES
        UBVALUECODES
    End Enum


    Friend Enum Rpt
        Adjustments = 1001
        Aging
        AgingPayments
        Birthdays
        Charges
        ClaimsStatus
        DiagnosisCodes
        Form1500
        Insurance
        Insured
        MonthlySummary
        PatientDetail
        PatientLedger
        PaymentsandAdjustments
        Procedures
        ProceduresCodesList
        Recall
        Referrals
        Schedules
        SchedulesHoursPatients
        SuperBill
        TelephoneList
        ''' <summary>
        ''' Pinned at 1024, which leaves 1023 unused. The members after it run from UB04 at 1025 to
        ''' InsurancePayments at 1037.
        ''' </summary>
        Transactions = 1024
        UB04
        UsersList
        ReferringPhysician
        Providers
        CreditBalance
        PriorAuthorizations
        SalesTax
        AuditTrail
        PatientGroups
        DiagnosisReport
        InsurancePatients
        ProcedureChareges
        InsurancePayments
    End Enum

    Enum HL7Type
        Patients = 1
        Schedules = 2
    End Enum

    Friend Enum ClaimTypes
        CMS1500 = 1
        UB04 = 2
    End Enum

    Friend Enum ClaimBillingTypes
        PAPER = 1
        ELECTRONIC = 2
    End Enum

    ''' <summary>
    ''' Collects scrub errors for one claim as rows of three untyped string columns. IsScrubClean
    ''' starts True, turns False with the first recorded error, and nothing here sets it back.
    ''' </summary>
    Public Class ClaimScrubResult

        Private IdClaim As Integer
        Public Errors As DataTable
        Public IsScrubClean As Boolean = True

        Public Sub New(IdClaim As Integer)
            Me.IdClaim = IdClaim
            Errors = New DataTable
            Errors.Columns.Add("CODE") 'Error Code
            Errors.Columns.Add("TOKEN") 'Error Token
            Errors.Columns.Add("DESCRIPTION") 'Error description

        End Sub
        ''' <summary>
        ''' Errors is a public field, so a caller can set it to Nothing. In that case the error is
        ''' dropped and IsScrubClean keeps its current value.
        ''' </summary>
        Public Sub AddError(Code As String, Token As String, Description As String)

            If Errors IsNot Nothing Then
                Dim row As DataRow = Errors.NewRow
                row("CODE") = Code
                row("TOKEN") = Token
                row("DESCRIPTION") = Description
                Errors.Rows.Add(row)
                Me.IsScrubClean = False
            End If

        End Sub

    End Class

#End Region

#Region "GLOBAL FUNCTIONS FOR GETTING STUFF FROM DATABASE"

    ''' <summary>
    ''' Returns False when the guard refuses or the patient isn't found; otherwise the result comes
    ''' from the HL7 writer. The insurance list can be Nothing (no-insurance flag, or no active
    ''' policies) and is handed over as it is.
    ''' </summary>
    Friend Function GenerateADT(IdPatient As Integer) As Boolean

        'Sample demo companies must not transmit to external systems
        'under the apparent identity of the user's actual practice
        If Not SamplePracticeGuard.AssertOutboundAllowed("HL7 message generation") Then Return False

        Dim PatientTest As New HL7Lib.PatientData
        Dim hl7 As HL7Lib.HL7
        'filling patient data
        PatientTest = Main.HL7GetPatientData(IdPatient)
        ' The writer isn't created and no insurance query runs for a missing patient.
        If PatientTest Is Nothing Then Return False
        hl7 = Main.GetHL7()

        Dim arr_list As ArrayList = New ArrayList()
        arr_list = Main.HL7GetInsuranceData(IdPatient)
        PatientTest.arrayOfInsurances = arr_list

        Return hl7.GenerateADT(PatientTest)
    End Function

    ''' <summary>
    ''' Each call builds a new writer whose output folder is read from SI.HL7_OUTGOING at that
    ''' moment, so a changed setting takes effect on the next message.
    ''' </summary>
    Private Function GetHL7() As HL7Lib.HL7

        Return New HL7Lib.HL7 With {.DestinationPath = SI.HL7_OUTGOING}


    End Function

    ''' <summary>
    ''' Once the guard passes this always returns True, including for a missing patient or an action
    ''' outside S12, S14 and S15. The writer's own GenerateSIU result is not checked.
    ''' </summary>
    Friend Function GenerateSIU(IdPatient As Integer, action As HL7Lib.PatientData.SIUAction) As Boolean
        'Sample demo companies must not transmit to external systems
        'under the apparent identity of the user's actual practice
        If Not SamplePracticeGuard.AssertOutboundAllowed("HL7 message generation") Then Return False

        Dim PatientTest As New HL7Lib.PatientData
        'filling patient data
        PatientTest = Main.HL7GetPatientData(IdPatient)
        If Not PatientTest Is Nothing Then
            Dim hl7 As HL7Lib.HL7 = Main.GetHL7()
            Select Case action

                ' Each action reads a different table in HL7GetAppointmentData: S12 reads SCHEDPAT
                ' rows flagged ISHL7, S15 reads SCHEDPAT_DEL, and S14 falls into that method's
                ' Case Else and reads SCHEDPAT_UPDATE. A failed query leaves arrayOfAppointments
                ' as Nothing.
                Case Is = HL7Lib.PatientData.SIUAction.SIU_S12 'S12 - ADD New Appointment
                    Dim SchedulesTest As New ArrayList()
                    SchedulesTest = Main.HL7GetAppointmentData(IdPatient, HL7Lib.PatientData.SIUAction.SIU_S12)
                    PatientTest.arrayOfAppointments = SchedulesTest
                    hl7.GenerateSIU(PatientTest)
                Case Is = HL7Lib.PatientData.SIUAction.SIU_S15
                    Dim SchedulesTest As New ArrayList()
                    SchedulesTest = Main.HL7GetAppointmentData(IdPatient, HL7Lib.PatientData.SIUAction.SIU_S15)
                    PatientTest.arrayOfAppointments = SchedulesTest
                    hl7.GenerateSIU(PatientTest)
                Case Is = HL7Lib.PatientData.SIUAction.SIU_S14 'S14 - MOdify Appointment(S)
                    Dim SchedulesTest As New ArrayList()
                    SchedulesTest = Main.HL7GetAppointmentData(IdPatient, HL7Lib.PatientData.SIUAction.SIU_S14)
                    PatientTest.arrayOfAppointments = SchedulesTest
                    hl7.GenerateSIU(PatientTest)
            End Select

        End If

        Return True

    End Function

    ''' <summary>
    ''' Inbound decoding, so it skips the outbound guard. The file name and delete flag go straight
    ''' to the HL7 library, which returns the parsed data.
    ''' </summary>
    Friend Function DecodeDFT(sFileName As String, IsDeleteFile As Boolean) As HL7Lib.DFTData
        Dim PatientTest As New HL7Lib.DFTData
        Dim hl7 As HL7Lib.HL7
        hl7 = Main.GetHL7()
        Return hl7.DecodeDFT(sFileName, IsDeleteFile)
    End Function

    ''' <summary>
    ''' The inner join needs rows in both PATIENT1 and PATIENT2 with the same ID. The left joins
    ''' keep the patient when the state, marital or provider lookup is missing, and those columns
    ''' come back null. Only the first row is returned; Nothing means no match or a failed query.
    ''' </summary>
    Private Function HL7GetPatientById(Id As Integer) As DataRowView
        Dim o As DataView
        Dim oRow As DataRowView = Nothing

        o = DM.GetData("SELECT P1.Id as IdPatient, p1.FIRSTNAME,P1.LASTNAME,p1.MIDDLENAME,P1.PAN,p1.ISHL7, " & _
            "P2.*, STATES.CODE AS STATECODE,MARITAL.NAME AS MARITALNAME, phys.LASTNAME as PHYSLASTNAME, phys.FIRSTNAME as PHYSFIRSTNAME, phys.MIDDLENAME as PHYSMIDNAME " & _
            "FROM PATIENT1 P1 INNER JOIN PATIENT2 P2 ON P2.ID = P1.ID " & _
            "LEFT JOIN STATES ON STATES.ID = P2.IDSTATE " & _
            "LEFT JOIN MARITAL ON MARITAL.ID = P2.IDMARITAL " & _
            "left join phys on phys.id = p2.IDPHYSPROV " & _
            "WHERE P1.ID = " & Id.ToString)

        If Not o Is Nothing AndAlso o.Count > 0 Then
            oRow = o.Item(0)
        End If

        Return oRow

    End Function

    ''' <summary>
    ''' Only active policies are returned, ordered by INSTYPE; HL7GetInsuranceData numbers them in
    ''' that order. An empty result is turned into Nothing, so callers need only one check.
    ''' </summary>
    Private Function HL7GetPatientInsuranceByIdPatient(IdPatient As Integer) As DataView
        Dim o As DataView, oo As DataView
        oo = DM.GetData("SELECT S.CODE AS SCODE,PINS.CITY AS PRICITY, I.*, PINS.INSPLANNAM, PINS.IDNO,PINS.GROUPNO, PINS.STDATE,PINS.EXPDATE, " & _
                                                            "S2.CODE AS S2CODE, PINS.ADDRESS AS PADDRESS, PINS.CITY AS PCITY, PINS.SEX AS PSEX, PINS.LASTNAME AS PLASTNAME, PINS.FIRSTNAM AS PFIRSTNAME,PINS.ASSAME, " & _
                                        "ifnull(PATINS.NAME,'Self') AS INSUREDRELATIONSHIP, PINS.ZIPCODE as PZIPCODE " & _
                                        "FROM INSURDETAILS PINS LEFT JOIN INSUR I ON I.ID = PINS.IDINSUR " & _
                                        "LEFT JOIN STATES S ON S.ID = I.IDSTATE " & _
                                        "LEFT JOIN STATES S2 ON S2.ID = PINS.IDSTATE " & _
                                        "LEFT JOIN PATINS ON PATINS.ID = PINS.IDPATINS " & _
                                        "WHERE PINS.ISACTIVE AND PINS.IDPATIENT = " & IdPatient.ToString & " " & _
                                        "ORDER BY PINS.INSTYPE ")
        If Not oo Is Nothing AndAlso oo.Count > 0 Then
            o = oo
        Else
            o = Nothing
        End If
        Return o
    End Function

    ''' <summary>
    ''' Returns Nothing only when the patient row is missing. Every other field is copied as trimmed
    ''' text, and country and county are fixed to "USA".
    ''' </summary>
    Private Function HL7GetPatientData(IdPatient As Integer) As HL7Lib.PatientData
        Dim PD As New HL7Lib.PatientData
        Dim [oR] As DataRowView = HL7GetPatientById(IdPatient)

        If [oR] Is Nothing Then Return Nothing

        PD.MessageType = "INS"
        PD.PAN = [oR]("PAN").ToString.Trim
        PD.Name = New HL7Lib.PatientData.NameData
        PD.Name.LastName = [oR]("LASTNAME").ToString.Trim
        PD.Name.GivenName = [oR]("FIRSTNAME").ToString.Trim
        PD.Name.MiddleName = [oR]("MIDDLENAME").ToString.Trim
        PD.Gender = [oR]("SEX").ToString.Trim
        ' A null DOB becomes "" through ToString, and CDate then throws instead of leaving DOB
        ' empty.
        PD.DOB = CDate([oR]("DOB").ToString)
        PD.DOBString = CDate([oR]("DOB")).ToString("yyyyMMdd")
        ' A blank contact phone leaves CellPhone unset. Otherwise brackets, dashes and spaces are
        ' removed: "(212) 555-0100" becomes "2125550100".
        If ([oR]("CONPHONE").ToString.Trim.Length = 0) Then
        Else
            PD.CellPhone = [oR]("CONPHONE").ToString.Trim.Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "")
        End If
        PD.Address = New HL7Lib.PatientData.AddressData
        PD.Address.State = [oR]("STATECODE").ToString.Trim
        PD.Address.Street = [oR]("ADDRESS1").ToString.Trim
        PD.Address.City = [oR]("CITY").ToString.Trim
        PD.Address.PostalCode = [oR]("ZIPCODE").ToString.Trim()
        PD.Address.Country = "USA"
        PD.CountyCode = "USA"

        PD.MaritalStatus = [oR]("MARITALNAME").ToString.Trim
        ' Only values of at least 14 characters are used, cut to their first 14 before stripping.
        ' "(212) 555-0100 x12" gives "2125550100". Anything shorter leaves the field unset.
        If ([oR]("WORKPHONE").ToString.Trim.Length >= 14) Then
            PD.PhoneBusiness = [oR]("WORKPHONE").ToString.Trim.Substring(0, 14).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "")
        End If
        If ([oR]("HOMEPHONE").ToString.Trim.Length >= 14) Then
            PD.PhoneHome = [oR]("HOMEPHONE").ToString.Trim.Substring(0, 14).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "")
        End If
        PD.SSN = [oR]("SSN").ToString.Trim


        ' The length test counts the stripped phone, but the substring is cut from the unstripped
        ' text. "(212) 555-0100" strips to 10 characters, so EMAIL holds just the contact name.
        ' Only a phone with at least 14 characters left after stripping adds "~" and the number.
        If [oR]("CONPHONE").ToString.Trim.Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "").Length >= 14 Then
            PD.EMAIL = [oR]("CONTACT").ToString.Trim & "~" & [oR]("CONPHONE").ToString.Trim.Substring(0, 14).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "")
        Else
            PD.EMAIL = [oR]("CONTACT").ToString.Trim
        End If

        ' Visit values aren't read from the database: the admit date is the current time and every
        ' total is zero.
        Dim v As HL7Lib.PatientData.VisitData = New HL7Lib.PatientData.VisitData

        v.AdmitDate = DateTime.Now
        v.AdmitSource = ""
        v.AdmitType = ""
        v.DischargeDate = Nothing
        v.CurrentBalance = 0.0
        v.TotalCharges = 0.0
        v.TotalAdjustments = 0.0
        v.TotalPayments = 0.0
        v.DischargeToLocation = ""
        v.TotalCharges = 0.0

        ' The attending doctor is given fixed literal values, not the PHYSLASTNAME and
        ' PHYSFIRSTNAME columns the patient query returns.
        Dim doc As HL7Lib.PatientData.DoctorData = New HL7Lib.PatientData.DoctorData
        doc.ID = "1"
        doc.Name = New HL7Lib.PatientData.NameData
        doc.Name.LastName = "AttendingDoctorLasstName"
        doc.Name.GivenName = "AttendingDoctorGivenName"
        doc.Name.MiddleName = "AttendingDoctorMiddleName"

        v.oAttendingDoctor = doc
        PD.oVisitData = v

        Return PD

    End Function

    ''' <summary>
    ''' Returns Nothing when the query fails and an empty list when the patient has no matching
    ''' rows.
    ''' </summary>
    Private Function HL7GetAppointmentData(IdPatient As Integer, action As HL7Lib.PatientData.SIUAction) As ArrayList
        Dim Scheds As ArrayList = New ArrayList()

        Dim o As DataView
        Select Case action
            Case Is = HL7Lib.PatientData.SIUAction.SIU_S12
                o = DM.GetData("SELECT S.ID,S.DATE,S.IDPROV, S.SCHEDFR, P.CODE,P.FIRSTNAME,P.LASTNAME,P.MIDDLENAME  " &
                    "FROM SCHEDPAT S  LEFT JOIN PHYS P ON P.ID = S.IDPROV " &
                    " WHERE ISHL7 AND IDPAT = " + IdPatient.ToString)

            Case Is = HL7Lib.PatientData.SIUAction.SIU_S15
                o = DM.GetData("SELECT S.ID,S.DATE,S.IDPROV, S.SCHEDFR, P.CODE,P.FIRSTNAME,P.LASTNAME,P.MIDDLENAME  " &
                    "FROM SCHEDPAT_DEL S  LEFT JOIN PHYS P ON P.ID = S.IDPROV " &
                    " WHERE IDPAT = " + IdPatient.ToString)
            Case Else
                o = DM.GetData("SELECT S.ID,S.DATE,S.IDPROV, S.SCHEDFR, P.CODE,P.FIRSTNAME,P.LASTNAME,P.MIDDLENAME  " &
                    "FROM SCHEDPAT_UPDATE S  LEFT JOIN PHYS P ON P.ID = S.IDPROV " &
                    " WHERE IDPAT = " + IdPatient.ToString)
        End Select

        If o Is Nothing Then Return Nothing

        For i As Integer = 0 To o.Count - 1
            Dim AD As HL7Lib.PatientData.AppointmentData
            AD = New HL7Lib.PatientData.AppointmentData
            ' SCHEDFR holds minutes. GetLongTimeFromMinutes turns them into text that CDate
            ' parses, and only its hour, minute and second are kept.
            Dim TimeString As DateTime = CDate(GetLongTimeFromMinutes(CInt(o.Item(i)("SCHEDFR"))))
            AD.Id = o.Item(i)("ID").ToString
            AD.DateTime = CDate(o.Item(i)("DATE"))
            AD.Action = action
            ' Rebuilds the appointment time from the calendar date of DATE plus the time of day
            ' taken from SCHEDFR.
            AD.DateTime = New DateTime(AD.DateTime.Year, AD.DateTime.Month, AD.DateTime.Day, TimeString.Hour, TimeString.Minute, TimeString.Second)
            ' A provider is attached only for a positive IDPROV. A null IDPROV makes CInt throw.
            If CInt(o.Item(i)("IDPROV")) > 0 Then
                Dim doc As HL7Lib.PatientData.DoctorData = New HL7Lib.PatientData.DoctorData
                doc.ID = o.Item(i)("CODE").ToString.Trim
                doc.Name.GivenName = o.Item(i)("FIRSTNAME").ToString.Trim
                doc.Name.LastName = o.Item(i)("LASTNAME").ToString.Trim
                doc.Name.MiddleName = o.Item(i)("MIDDLENAME").ToString.Trim

                AD.oAttendingDoctor = doc
            End If

            Scheds.Add(AD)

        Next

        Return Scheds


    End Function

    ''' <summary>
    ''' Returns Nothing when the patient is missing, flagged NOINSUR, or has no active policy.
    ''' Otherwise it returns a list of one or two entries.
    ''' </summary>
    Private Function HL7GetInsuranceData(IdPatient As Integer) As ArrayList

        Dim Ins As ArrayList = New ArrayList()

        Dim [oR] As DataRowView = HL7GetPatientById(IdPatient)

        If [oR] Is Nothing Then Return Nothing

        ' The flag is parsed from its text, so a null NOINSUR ("") makes CBool throw.
        If CBool([oR]("NOINSUR").ToString()) = True Then

            Return Nothing

        End If


        Dim o As DataView = HL7GetPatientInsuranceByIdPatient(IdPatient)
        If Not o Is Nothing AndAlso o.Count > 0 Then

            For i As Integer = 0 To o.Count - 1

                Dim ID As HL7Lib.PatientData.InsuranceData = New HL7Lib.PatientData.InsuranceData

                ' The 1-based position in INSTYPE order, not the INSTYPE value: the first row
                ' gives "1" and the second "2".
                ID.InsuranceType = (i + 1).ToString()

                ID.CompanyID = o.Item(i)("CODE").ToString.Trim

                ID.CompanyName = o.Item(i)("NAME").ToString.Trim

                ID.CompanyAddress = New HL7Lib.PatientData.AddressData
                ID.CompanyAddress.Street = o.Item(i)("ADDRESS").ToString.Trim
                ID.CompanyAddress.State = o.Item(i)("SCODE").ToString.Trim
                ID.CompanyAddress.Zip = o.Item(i)("ZIP").ToString.Trim

                ID.CompanyAddress.ZipExt = o.Item(i)("ZIPEXT").ToString.Trim
                ID.CompanyAddress.Country = "USA"

                ID.CompanyAddress.City = o.Item(i)("PRICITY").ToString.Trim

                ID.CompanyAddress.PostalCode = ""

                ID.CoPhoneNumber = o.Item(i)("CONTACT").ToString.Trim
                ID.CompanyPlanCode = o.Item(i)("INSPLANNAM").ToString.Trim


                ID.GroupNumber = o.Item(i)("GROUPNO").ToString.Trim
                ' Null start or expiration dates become "", and CDate throws on them.
                ID.PlanEffectiveDate = CDate(o.Item(i)("STDATE").ToString())
                ID.PlanExpirationDate = CDate(o.Item(i)("EXPDATE").ToString())

                ID.PolicyNumber = o.Item(i)("IDNO").ToString.Trim


                ' When ASSAME is true, the insured's address, name, sex and relationship are left
                ' unset.
                If CBool(o.Item(i)("ASSAME").ToString()) = False Then

                    ID.CompanyAddress.City = o.Item(i)("CITY").ToString.Trim

                    ID.InsuredAddress = New HL7Lib.PatientData.AddressData
                    ID.InsuredAddress.State = o.Item(i)("s2code").ToString.Trim
                    ID.InsuredAddress.Street = o.Item(i)("PADDRESS").ToString.Trim
                    ID.InsuredAddress.City = o.Item(i)("PRICITY").ToString.Trim
                    ID.InsuredAddress.Zip = o.Item(i)("PZIPCODE").ToString.Trim
                    ID.InsuredAddress.Country = "USA"
                    ID.InsuredAddress.PostalCode = o.Item(i)("PZIPCODE").ToString.Trim

                    ID.InsuredSex = o.Item(i)("PSEX").ToString.Trim
                    ID.InsuredRelationship = o.Item(i)("INSUREDRELATIONSHIP").ToString.Trim
                    ID.AssignmentOfBenefits = "_AssignmentBenefits"

                    ID.NameOfInsured = New HL7Lib.PatientData.NameData
                    ID.NameOfInsured.GivenName = o.Item(i)("PFIRSTNAME").ToString.Trim
                    ID.NameOfInsured.LastName = o.Item(i)("PLASTNAME").ToString.Trim
                End If

                Ins.Add(ID)

                ' Stops after the second row (i = 1), so at most two policies are sent even when
                ' more are active.
                If i >= 1 Then Exit For

            Next

            Return Ins

        Else
            Return Nothing
        End If

    End Function

#End Region

#Region "RCM SETUP FUNCTIONS ETC."
    ''' <summary>
    ''' Example: payer 6 maps to the IDINSURTER column, and payer 7 reads the same column as
    ''' primary. A non-positive or unknown claim, or any other payer code, gives 0. A null column
    ''' makes CInt throw.
    ''' </summary>
    Friend Function GetInsurDetId(payer As Integer, idClaim As Integer) As Integer

        If idClaim <= 0 Then Return 0

        Dim row As DataRow = DM.Claims.GetRowById(idClaim)

        If row Is Nothing Then Return 0

        Select Case payer

            Case CN_PRIMARY_1, CN_INDEPENDENT_7
                Return CInt(row("IDINSURDET"))

            Case CN_SECONDARY_2
                Return CInt(row("IDINSURSEC"))

            Case CN_TERTIARY_6
                Return CInt(row("IDINSURTER"))

            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Recomputes each payment row's idinsurdet from its own PNBTYPE2 payer code, so the rows
    ''' follow the claim's current insurance columns. Rows with unrecognized codes get 0.
    ''' GetInsurDetId re-reads the claim for every row, and one UPDATE runs per row. Returns False
    ''' only when the select fails.
    ''' </summary>
    Friend Function UpdatePaynAdjAfterInsuranceChanged(idClaim As Integer) As Boolean
        Dim oTable As DataView = DM.GetData("SELECT ID,pnbtype2, idinsurdet from paynadj where idclaims = " & idClaim.ToString)
        If oTable Is Nothing Then Return False
        For i As Integer = 0 To oTable.Count - 1
            DM.Execute("update paynadj set idinsurdet = " & GetInsurDetId(CInt(oTable(i)("PNBTYPE2")), idClaim) & " WHERE ID = " & oTable(i)("ID").ToString)
        Next
        Return True
    End Function

#End Region

#Region "MD TOOLBOX"

    ''' <summary>
    ''' Returns False when the guard refuses, the id isn't positive, or either patient row is
    ''' missing. An exception from the upload is shown in a message box, and the result then still
    ''' depends on sts and ad as they stand.
    ''' </summary>
    Public Function RunMDToolbox(IdPatient As Integer) As Boolean
        If Not SamplePracticeGuard.AssertOutboundAllowed("e-Prescribing") Then Return False
        'Sets the Account information for MDToolbox

        If IdPatient <= 0 Then Return False

        Dim MdtoolboxAcct As MDToolbox.Account = GetMDToolboxAcctObj()
        Dim p As MDToolbox.Patient = GetMDToolbox_Patient(IdPatient)

        If p Is Nothing Then Return False

        Dim ad As String = ""
        Dim sts As MDToolbox.Status
        Dim oRx = New MDToolbox.rx
        'This function gets the patient information and updates the patient information.
        Try
            oRx.UpdateDataForScreens(Nothing, Nothing, p, Nothing, Nothing, Nothing, Nothing, False, Nothing, Nothing, MdtoolboxAcct, sts, ad)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' ad goes to tr on both paths, with a prefix only on the error path.
        If sts = MDToolbox.Status.Error Then
            tr("Error in eRx upload: " & ad)
            Return False
        Else
            tr(ad)
            Return True
        End If


    End Function

    'Account object for MDToolbox
    Public Function GetMDToolboxAcctObj() As MDToolbox.Account
        ' A blank account id is replaced with "0" in SI.MDTB_AccountId itself, so the change
        ' persists past this call. A non-blank, non-numeric id makes CInt throw.
        Dim mdtacct As New MDToolbox.Account
        If SI.MDTB_AccountId.Trim.Length = 0 Then SI.MDTB_AccountId = "0"
        mdtacct.AccountId = CInt(SI.MDTB_AccountId)
        mdtacct.AccountAuthKey = SI.MDTB_AuthKey
        mdtacct.PracticeId = SI.MDTB_PracticeId
        mdtacct.PracticeName = SI.MDTB_PracticeName
        Return mdtacct
    End Function

    'To return formatted patient to MDToolbox
    Friend Function GetMDToolbox_Patient(IdPatient As Integer) As MDToolbox.Patient
        ' The patient is stored as two rows under the same id. If either is missing the result is
        ' Nothing, and a null DOB makes CDate throw.
        Dim NS1 As DataRow = DM.Patient.GetRowById1(IdPatient)
        Dim NS2 As DataRow = DM.Patient.GetRowById2(IdPatient)

        If NS1 Is Nothing Or NS2 Is Nothing Then Return Nothing

        Return New MDToolbox.Patient With {
            .ID = IdPatient.ToString,
            .FirstName = NS1("FIRSTNAME").ToString().Trim(),
            .LastName = NS1("LASTNAME").ToString().Trim(),
            .MiddleName = NS1("MIDDLENAME").ToString().Trim(),
            .Addr1 = NS2("ADDRESS1").ToString().Trim(),
            .Addr2 = NS2("ADDRESS2").ToString().Trim(),
            .City = NS2("CITY").ToString().Trim(),
            .State = DM.States.GetCodeById(CInt(NS2("IDSTATE"))).Trim(),
            .Zip = NS2("ZIPCODE").ToString().Trim(),
            .HomePh = FormatPhone_eRx(NS2("HOMEPHONE").ToString.Trim),
            .WorkPh = FormatPhone_eRx(NS2("WORKPHONE").ToString.Trim),
        .CellPh = FormatPhone_eRx(NS2("CONPHONE").ToString.Trim),
            .DOB = CDate(NS2("DOB")),
            .Gender = NS2("SEX").ToString().Trim(),
            .SSN = NS2("SSN").ToString().Trim()
          }

    End Function


    'Formats to "##########X####"
    'Retains max 15 digits
    'If less than 10 digits, returns blank
    'Retains 1 digit for extension indicator
    Private Function FormatPhone_eRx(ByVal sPhone As String, Optional IsFax As Boolean = False) As String
        ' Keeps digits only. "(212) 555-0100 ext 12" gives "2125550100X12", or "2125550100" when
        ' IsFax is set. Exactly 10 digits pass through unchanged, and "555-0100" (7 digits) gives
        ' "".
        Dim rValue As String = ""
        For Each ch As Char In sPhone.ToCharArray
            If "0123456789".Contains(ch) Then rValue &= ch.ToString
        Next
        If rValue.Length < 10 Then
            rValue = ""
        ElseIf rValue.Length > 10 And Not IsFax Then
            rValue = rValue.Substring(0, 10) & "X" & rValue.Substring(10)
        ElseIf rValue.Length > 10 And IsFax Then
            rValue = rValue.Substring(0, 10)
        End If
        Return rValue
    End Function

    'Strips all non-numeric characters
    'If less than 5 or 9 digits, returns blank
    Private Function FormatZip_eRx(ByVal sZip As String) As String
        ' "12345-6789" gives "123456789", "12345" stays as it is, and "1234" gives "".
        Dim rValue As String = ""
        For Each ch As Char In sZip.ToCharArray
            If "0123456789".Contains(ch) Then rValue &= ch.ToString
        Next
        If Not rValue.Length = 5 And Not rValue.Length = 9 Then
            rValue = ""
        End If
        Return rValue
    End Function


#End Region


    ''' <summary>
    ''' An unknown PAN (id 0) does nothing and shows no message. Using disposes the form once its
    ''' modal dialog closes.
    ''' </summary>
    Friend Sub LoadSlycePayForm(_pan As String)
        Dim IdPat As Integer = 0

        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then
            Exit Sub
        End If

        IdPat = DM.Patient.GetIdByPAN(_pan)
        If IdPat > 0 Then
            Using FSlicePF As New FrSlycePayForm(IdPat, _pan)
                FSlicePF.ShowDialog()
            End Using
        End If

    End Sub


End Module
