''' <summary>
''' This is a generic lookup row, and which fields get filled depends on the constructor used.
''' </summary>
Public Class AlRwUniData : Implements IDisposable
#Region " Members And Methods "
    Public Id As Integer
    Public IdModif As Integer
    Public IdModif2 As Integer
    Public Code As String
    Public SCut As String
    Public SCutCode As String
    Public Name As String
    Public CStatus As String
    Public Informal As Boolean
    Public IsNotBill As Boolean = False
    Public City As String
    Public State As String
    Public IsAddItem As Boolean = False
    Public Inactive As Boolean = False

    Sub New()
        Id = 0
        IdModif = 0
        IdModif2 = 0
        Code = ""
        SCut = ""
        SCutCode = ""
        Name = ""
        CStatus = ""
        Informal = False
        IsNotBill = False
        City = ""
        State = ""
    End Sub

    ''' <summary>
    ''' Code keeps SCut and sCode untrimmed while SCutCode trims both. For example, SCut "A " and
    ''' sCode "12 " give Code "A 12 " and SCutCode "A12". City and State stay Nothing here.
    ''' </summary>
    Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String, ByVal sCStatus As String, ByVal SCut As String)
        Id = nId
        Code = SCut & sCode
        Name = sName
        CStatus = sCStatus
        Me.SCut = SCut
        SCutCode = SCut.Trim & sCode.Trim
    End Sub

    Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String, ByVal bInformal As Boolean, ByVal bIsNotBill As Boolean, ByVal nIdModif As Integer, ByVal nIdModif2 As Integer, ByVal bInactive As Boolean)
        Id = nId
        Code = sCode
        Name = sName
        Informal = bInformal
        IsNotBill = bIsNotBill
        IdModif = nIdModif
        IdModif2 = nIdModif2
        Inactive = bInactive
        SCut = ""
        SCutCode = ""
    End Sub

    ''' <summary>
    ''' This constructor builds a zip code row with the zip in Code. Name, SCut, SCutCode and
    ''' CStatus stay Nothing.
    ''' </summary>
    Sub New(ByVal sZipCode As String, ByVal nId As Integer, ByVal sCity As String, ByVal sState As String)
        Id = nId
        Code = sZipCode
        City = sCity
        State = sState
    End Sub

#End Region

#Region "IDisposable"
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Dispose(disposing As Boolean) executes in two distinct scenarios.
        ' If disposing equals true, the method has been called directly
        ' or indirectly by a user's code. Managed and unmanaged resources
        ' can be disposed.
        ' If disposing equals false, the method has been called by the
        ' runtime from inside the finalizer and you should not reference
        ' other objects. Only unmanaged resources can be disposed.
    End Sub
#End Region

    ''' <summary>
    ''' Both Code and Name must be non-Nothing, because each one is trimmed.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Code.Trim & ", " & Name.Trim
    End Function
End Class
