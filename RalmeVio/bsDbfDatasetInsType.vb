''' <summary>
''' Specializes the base wrapper for the INSTYPE table and exposes fourteen insurance-type rows as
''' ID/NAME pairs. Every property getter calls LoadProperties, which on the first call reads all
''' rows through GetDataView. It assigns each row to the slot whose label equals its upper-cased,
''' trimmed NAME, and later calls return the cached results. A type with no matching row comes back
''' as Nothing, so callers must check before reading ID or NAME.
''' </summary>
Public Class bsDbfDatasetInsType
    Inherits bsDbfDataset
    Private lLoadedProperties As Boolean
    Private _oBlueCrossShield As Row
    Private _oCHAMPUS As Row
    Private _oCommercial As Row
    Private _oFECA As Row
    Private _oFedEmpProgram As Row
    Private _oGroupHealthPlan As Row
    Private _oHMO As Row
    Private _oManagedCare As Row
    Private _oMedicaid As Row
    Private _oMedicare As Row
    Private _oOther As Row
    Private _oPremera As Row
    Private _oVeteranAdminPlan As Row
    Private _oWorkersComp As Row
    Public ReadOnly Property oBlueCrossShield() As Row
        Get
            LoadProperties()
            Return _oBlueCrossShield
        End Get
    End Property
    Public ReadOnly Property oCHAMPUS() As Row
        Get
            LoadProperties()
            Return _oCHAMPUS
        End Get
    End Property
    Public ReadOnly Property oCommercial() As Row
        Get
            LoadProperties()
            Return _oCommercial
        End Get
    End Property
    Public ReadOnly Property oFECA() As Row
        Get
            LoadProperties()
            Return _oFECA
        End Get
    End Property
    Public ReadOnly Property oFedEmpProgram() As Row
        Get
            LoadProperties()
            Return _oFedEmpProgram
        End Get
    End Property
    Public ReadOnly Property oGroupHealthPlan() As Row
        Get
            LoadProperties()
            Return _oGroupHealthPlan
        End Get
    End Property
    Public ReadOnly Property oHMO() As Row
        Get
            LoadProperties()
            Return _oHMO
        End Get
    End Property
    Public ReadOnly Property oManagedCare() As Row
        Get
            LoadProperties()
            Return _oManagedCare
        End Get
    End Property
    Public ReadOnly Property oMedicaid() As Row
        Get
            LoadProperties()
            Return _oMedicaid
        End Get
    End Property
    Public ReadOnly Property oMedicare() As Row
        Get
            LoadProperties()
            Return _oMedicare
        End Get
    End Property
    Public ReadOnly Property oOther() As Row
        Get
            LoadProperties()
            Return _oOther
        End Get
    End Property
    Public ReadOnly Property oPremera() As Row
        Get
            LoadProperties()
            Return _oPremera
        End Get
    End Property
    Public ReadOnly Property oVeteranAdminPlan() As Row
        Get
            LoadProperties()
            Return _oVeteranAdminPlan
        End Get
    End Property
    Public ReadOnly Property oWorkersComp() As Row
        Get
            LoadProperties()
            Return _oWorkersComp
        End Get
    End Property
    ''' <summary>
    ''' All slots are cleared before the scan, so only names present in the table fill them.
    ''' </summary>
    Private Sub LoadProperties()
        If lLoadedProperties Then Return
        Dim vw As DataView = GetDataView()

        _oBlueCrossShield = Nothing
        _oCHAMPUS = Nothing
        _oCommercial = Nothing
        _oFECA = Nothing
        _oFedEmpProgram = Nothing
        _oGroupHealthPlan = Nothing
        _oHMO = Nothing
        _oManagedCare = Nothing
        _oMedicaid = Nothing
        _oMedicare = Nothing
        _oOther = Nothing
        _oPremera = Nothing
        _oVeteranAdminPlan = Nothing
        _oWorkersComp = Nothing

        ' Rows whose NAME matches no label are ignored, and if two rows share a label, the one
        ' read last overwrites the earlier one.
        For Each rw As DataRow In vw.Table.Rows
            ' ID and NAME are converted to the constructor's Integer and String parameters, so
            ' both columns must hold values.
            Dim obj As New Row(rw("ID"), rw("NAME"))
            ' Matching is exact after normalisation. A NAME of " worker's comp " becomes "WORKER'S
            ' COMP" and fills the workers' comp slot, while "WORKERS COMP" matches nothing.
            Select Case CStr(rw("NAME")).Trim.ToUpper
                Case "BLUE CROSS/SHIELD"
                    _oBlueCrossShield = obj
                Case "CHAMPUS"
                    _oCHAMPUS = obj
                Case "COMMERCIAL"
                    _oCommercial = obj
                Case "FECA"
                    _oFECA = obj
                Case "FED. EMP. PROGRAM"
                    _oFedEmpProgram = obj
                Case "GROUP HEALTH PLAN"
                    _oGroupHealthPlan = obj
                Case "HMO"
                    _oHMO = obj
                Case "MANAGED CARE"
                    _oManagedCare = obj
                Case "MEDICAID"
                    _oMedicaid = obj
                Case "MEDICARE"
                    _oMedicare = obj
                Case "OTHER"
                    _oOther = obj
                Case "PREMERA"
                    _oPremera = obj
                Case "VETERAN ADMIN PLAN"
                    _oVeteranAdminPlan = obj
                Case "WORKER'S COMP"
                    _oWorkersComp = obj
            End Select
        Next
        ' The flag is never cleared, so later edits to INSTYPE are not seen by this instance.
        lLoadedProperties = True
    End Sub

    ''' <summary>
    ''' Read-only holder for a row's ID and NAME; the name is trimmed in the constructor, so NAME
    ''' never carries surrounding spaces.
    ''' </summary>
    Public Class Row
        Private _nID As Integer
        Private _sName As String
        Sub New(ByVal nId As Integer, ByVal sName As String)
            _nID = nId
            _sName = sName.Trim
        End Sub
        Public ReadOnly Property ID() As Integer
            Get
                Return _nID
            End Get
        End Property
        Public ReadOnly Property NAME() As String
            Get
                Return _sName
            End Get
        End Property
    End Class
    Sub New()
        MyBase.New("INSTYPE")
    End Sub
End Class
