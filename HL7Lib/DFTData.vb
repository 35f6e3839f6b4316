'This class holds a detailed financial transaction (DFT) message received from the integrated
' EMR: the message header, the patient, the visit doctors and the charge lines (FT)
Public Class DFTData

    Public Header As New HeaderData
    Public Patient As New DFTPatientData

#Region "Nested Data Classes"
    Public Class HeaderData
        Public Application As String = ""
        Public PracticeName As String = ""
        Public CustomerID As String = ""
        Public ReceiveDateTime As String = ""
    End Class

    Public Class NameData
        Public LastName As String = ""
        Public GivenName As String = ""
        Public MiddleName As String = ""
    End Class

    Public Class AddressData
        Public Street As String = ""
        Public City As String = ""
        Public State As String = ""
        Public Country As String = ""
        Public PostalCode As String = ""
    End Class

    Public Class DoctorData
        Public ID As String = ""
        Public Name As New NameData
    End Class

    Public Class VisitData
        Public AttendingDoctor As New DoctorData
        Public ReferringDoctor As New DoctorData
    End Class

    'One charge line; dates are yyyyMMdd, several diagnosis codes are joined with "~"
    Public Class FTData
        Public SequenceID As String = ""
        Public FromDateService As String = ""
        Public ToDateService As String = ""
        Public Units As String = ""
        Public DiagnosisCode As String = ""
        Public ProcedureCode As String = ""
        Public ProcedureCodeModifier As String = ""
    End Class

    Public Class DFTPatientData
        Public PAN As String = ""
        Public SSN As String = ""
        Public Name As New NameData
        Public DOB As String = ""
        Public Gender As String = ""
        Public Address As New AddressData
        Public Visit As New VisitData
        'Holds FTData items
        Public FT As New ArrayList
    End Class
#End Region

End Class
