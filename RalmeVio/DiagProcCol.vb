''' <summary>
''' Wraps either a diagnosis group row or a procedure group row in one flat object with Id, Code,
''' Name and a Type tag, so both kinds can sit in a single list. The constructor that is used
''' decides the tag, and all four properties stay writable afterwards.
''' </summary>
Public Class DiagProcCol

    Private _Id As Integer
    Private _Code As String
    Private _Name As String
    Private _Type As String

    Public Sub New(ByVal diag As arDiagGroups.drDiagGroup)
        _Id = diag.Id
        _Name = diag.Name
        _Code = diag.Code
        ' The Type string is the only mark of which source the entry came from; the procedure
        ' constructor sets "PROC" the same way.
        _Type = "DIAG"
    End Sub

    Public Sub New(ByVal proc As arProcGroups.drProcGroup)
        _Id = proc.Id
        _Name = proc.Name
        _Code = proc.Code
        _Type = "PROC"
    End Sub

    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal Value As Integer)
            _Id = Value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal Value As String)
            _Code = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal Value As String)
            _Type = Value
        End Set
    End Property

End Class
