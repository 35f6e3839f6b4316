''' <summary>
''' Specializes the base wrapper for the CLACON table and exposes four rows as ID/NAME pairs. Every
''' property getter calls LoadProperties, which on first use reads all rows through GetDataView and
''' files each row under a slot by a keyword in its upper-cased, trimmed NAME. Later calls reuse the
''' cached slots, and a slot stays Nothing if no row matches.
''' </summary>
Public Class bsDbfDatasetClacon
    Inherits bsDbfDataset
    Private lLoadedProperties As Boolean
    Private _oAutoAccident As Row
    Private _oAnotherParty As Row
    Private _oEmployment As Row
    Private _oOtherAccident As Row
    Public ReadOnly Property oAutoAccident() As Row
        Get
            LoadProperties()
            Return _oAutoAccident
        End Get
    End Property
    Public ReadOnly Property oAnotherParty() As Row
        Get
            LoadProperties()
            Return _oAnotherParty
        End Get
    End Property
    Public ReadOnly Property oEmployment() As Row
        Get
            LoadProperties()
            Return _oEmployment
        End Get
    End Property
    Public ReadOnly Property oOtherAccident() As Row
        Get
            LoadProperties()
            Return _oOtherAccident
        End Get
    End Property
    ''' <summary>
    ''' The ElseIf order sets priority: a name containing both AUTO and OTHER goes to the auto slot,
    ''' and when several rows match the same keyword, the row read last wins.
    ''' </summary>
    Private Sub LoadProperties()
        If lLoadedProperties Then Return
        Dim vw As DataView = GetDataView()

        _oAutoAccident = Nothing
        _oAnotherParty = Nothing
        _oEmployment = Nothing
        _oOtherAccident = Nothing

        For Each rw As DataRow In vw.Table.Rows
            Dim obj As New Row(rw("ID"), rw("NAME"))
            If (InStr(CStr(rw("NAME")).Trim.ToUpper, "AUTO")) > 0 Then
                _oAutoAccident = obj
            ElseIf (InStr(CStr(rw("NAME")).Trim.ToUpper, "PARTY")) > 0 Then
                _oAnotherParty = obj
            ElseIf (InStr(CStr(rw("NAME")).Trim.ToUpper, "OTHER")) > 0 Then
                _oOtherAccident = obj
            ElseIf (InStr(CStr(rw("NAME")).Trim.ToUpper, "EMPLOYMENT")) > 0 Then
                _oEmployment = obj
            End If
        Next
        ' The flag is never cleared, so the slots are not rebuilt after later table changes.
        lLoadedProperties = True
    End Sub

    ''' <summary>
    ''' Immutable holder for a row's ID and its NAME, trimmed once in the constructor.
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
        MyBase.New("CLACON")
    End Sub
End Class
