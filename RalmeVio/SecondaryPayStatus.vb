''' <summary>
''' Wraps a single PayStatus value behind the SecPayStatus property, which stores and returns it
''' unchanged; a new instance starts at PayPrimary, the enum's zero value.
''' </summary>
Public Class SecondaryPayStatus

#Region "Declarations"
    Private Status As PayStatus
#End Region
#Region "Constructors"
#End Region

#Region "ENUM Section Values"

    Public Enum PayStatus
        PayPrimary
        NonPayPrimary
        BillSecondary
        Closed
    End Enum
#End Region
    Public Property SecPayStatus() As PayStatus
        Get
            Return Status
        End Get
        Set(ByVal value As PayStatus)
            Status = value
        End Set
    End Property

End Class
