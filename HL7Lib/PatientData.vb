'This class holds the patient data that is sent to the integrated EMR: the patient's
' demographics, visit, insurances and appointments (ADT and SIU messages)
Public Class PatientData

#Region "Enumerated Values"
    'The SIU trigger events; the value is the event number, so "S" + CStr(CInt(Action)) gives
    ' the HL7 event code, e.g. S12
    Public Enum SIUAction
        SIU_S12 = 12 'Notification of new appointment booking
        SIU_S14 = 14 'Notification of appointment modification
        SIU_S15 = 15 'Notification of appointment cancellation
        S12 = SIU_S12
        S14 = SIU_S14
        S15 = SIU_S15
        Scheduling = SIU_S12
        Update = SIU_S14
        PendingEvent = SIU_S15
    End Enum
#End Region

#Region "Patient Fields"
    Public MessageType As String = ""
    Public PAN As String = ""
    Public Name As New NameData
    Public DOB As Date
    Public DOBString As String = ""
    Public Gender As String = ""
    Public Address As New AddressData
    Public CountyCode As String = ""
    Public PhoneHome As String = ""
    Public PhoneBusiness As String = ""
    Public CellPhone As String = ""
    Public EMAIL As String = ""
    Public MaritalStatus As String = ""
    Public SSN As String = ""
    Public oVisitData As VisitData
    'Holds InsuranceData items
    Public arrayOfInsurances As ArrayList
    'Holds AppointmentData items
    Public arrayOfAppointments As ArrayList
    'The appointment of arrayOfAppointments that the current message carries
    Public appointmentIndex As Integer = 0
#End Region

#Region "Nested Data Classes"
    Public Class NameData
        Public LastName As String = ""
        Public GivenName As String = ""
        Public MiddleName As String = ""
    End Class

    Public Class AddressData
        Public Street As String = ""
        Public City As String = ""
        Public State As String = ""
        Public PostalCode As String = ""
        Public Country As String = ""
        Public Zip As String = ""
        Public ZipExt As String = ""
    End Class

    Public Class DoctorData
        Public ID As String = ""
        'Callers fill the name parts without creating the name first
        Public Name As New NameData
    End Class

    Public Class VisitData
        Public AdmitType As String = ""
        Public AdmitSource As String = ""
        Public DischargeToLocation As String = ""
        Public ServicingFacility As String = ""
        Public AdmitDate As Date
        Public DischargeDate As Date
        Public CurrentBalance As Double
        Public TotalCharges As Double
        Public TotalAdjustments As Double
        Public TotalPayments As Double
        Public oAttendingDoctor As DoctorData
    End Class

    Public Class InsuranceData
        Public InsuranceType As String = ""
        Public CompanyID As String = ""
        Public CompanyName As String = ""
        Public CompanyAddress As AddressData
        Public CoPhoneNumber As String = ""
        Public GroupNumber As String = ""
        Public GroupName As String = ""
        Public PlanEffectiveDate As Date
        Public PlanExpirationDate As Date
        Public PlanType As String = ""
        Public NameOfInsured As NameData
        Public InsuredRelationship As String = ""
        Public InsuredAddress As AddressData
        Public InsuredSex As String = ""
        Public AssignmentOfBenefits As String = ""
        Public CompanyPlanCode As String = ""
        Public PolicyNumber As String = ""
        Public EmployerInformation As String = ""
        Public MaritalStatus As String = ""
        Public PatientMemberNumber As String = ""
    End Class

    Public Class AppointmentData
        Public Id As String = ""
        Public oAttendingDoctor As DoctorData
        Public DateTime As Date
        Public Action As SIUAction = SIUAction.SIU_S12
    End Class
#End Region

End Class
