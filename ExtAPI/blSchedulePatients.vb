' Holds scheduled patient entries in a BindingList for data binding, with sorting, new-row
' creation and single-level edit rollback. A sort request reorders the backing List in place
' through drComparer and then raises a Reset. Each drSchedulePatient copies its editable fields
' into Old_ fields on the first BeginEdit and restores them on CancelEdit. The helpers at the end
' locate entries by Id.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel

''' <summary>
''' Wraps drSchedulePatient rows and keeps the sort state that the base class queries through the
''' *Core overrides.
''' </summary>
Public Class blSchedulePatients
    Inherits BindingList(Of blSchedulePatients.drSchedulePatient)

#Region "Sort"

    ''' <summary>
    ''' Only ApplySortCore writes these. After RemoveSortCore, the direction and property still hold
    ''' the last values.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Used by BindingList.AddNew. The new entry, with Id 0 and 12/30/1899 dates, is already in the
    ''' list when returned.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim newobj As New drSchedulePatient
        Me.Add(newobj)

        Return newobj

    End Function

    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reorders the stored entries permanently. Entries added later are appended unsorted, while
    ''' the list still reports itself as sorted.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        Dim items As List(Of drSchedulePatient) = TryCast(Me.Items, List(Of drSchedulePatient))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As New drComparer(Of drSchedulePatient)(prop, direction)
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If
        ' Raised even when the cast failed, so bound views always reload after a sort request.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return m_Sorted
        End Get
    End Property

    ''' <summary>
    ''' Only clears the flag; the sorted order stays.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Permits adding, editing and removing through bound controls, and turns on ListChanged
    ''' events.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' An entry whose setters only store values and raise no events, so bound views see edits only
    ''' after RefreshItem or a Reset.
    ''' </summary>
    Public Class drSchedulePatient
        Implements IEditableObject


        Private _Id As Integer = 0

        Private _IdPatient As Integer = 0

        Private _PatientLastName As String = ""

        Private _PatientFirstName As String = ""

        Private _PatientPAN As String = ""

        ''' <summary>
        ''' The three schedule dates default to 12/30/1899, and their Old_ copies use the same
        ''' value.
        ''' </summary>
        Private _ScheduleFrom As Date = #12/30/1899#

        Private _ScheduleTo As Date = #12/30/1899#

        Private _ScheduleDate As Date = #12/30/1899#

        Private _Visited As Boolean = False

        Private _Details As String = ""

        Private _Notes As String = ""

        Private _NLock As Integer = 0

        Private _IdProvider As Integer = 0

        Private _ProviderCode As String = ""


        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property

        Public Property IdPatient() As Integer
            Get
                Return _IdPatient
            End Get
            Set(ByVal Value As Integer)
                _IdPatient = Value
            End Set
        End Property

        Public Property PatientLastName() As String
            Get
                Return _PatientLastName
            End Get
            Set(ByVal Value As String)
                _PatientLastName = Value
            End Set
        End Property
        Public Property PatientFirstName() As String
            Get
                Return _PatientFirstName
            End Get
            Set(ByVal Value As String)
                _PatientFirstName = Value
            End Set
        End Property
        Public Property PatientPAN() As String
            Get
                Return _PatientPAN
            End Get
            Set(ByVal Value As String)
                _PatientPAN = Value
            End Set
        End Property
        Public Property Details() As String
            Get
                Return _Details
            End Get
            Set(ByVal Value As String)
                _Details = Value
            End Set
        End Property
        Public Property Visited() As Boolean
            Get
                Return _Visited
            End Get
            Set(ByVal Value As Boolean)
                _Visited = Value
            End Set
        End Property

        Public Property ScheduleFrom() As Date
            Get
                Return _ScheduleFrom
            End Get
            Set(ByVal Value As Date)
                _ScheduleFrom = Value
            End Set
        End Property
        Public Property ScheduleTo() As Date
            Get
                Return _ScheduleTo
            End Get
            Set(ByVal Value As Date)
                _ScheduleTo = Value
            End Set
        End Property
        Public Property ScheduleDate() As Date
            Get
                Return _ScheduleDate
            End Get
            Set(ByVal Value As Date)
                _ScheduleDate = Value
            End Set
        End Property

        Public Property NLock() As Integer
            Get
                Return _NLock
            End Get
            Set(ByVal Value As Integer)
                _NLock = Value
            End Set
        End Property

        Public Property IdProvider() As Integer
            Get
                Return _IdProvider
            End Get
            Set(ByVal Value As Integer)
                _IdProvider = Value
            End Set
        End Property

        Public Property ProviderCode() As String
            Get
                Return _ProviderCode
            End Get
            Set(ByVal Value As String)
                _ProviderCode = Value
            End Set
        End Property


        ''' <summary>
        ''' Snapshot fields for CancelEdit. Each snapshot has an initializer equal to its field's
        ''' default, so a CancelEdit before any BeginEdit puts a fresh entry back to its starting
        ''' values.
        ''' </summary>
        Private Old_Id As Integer = 0

        Private Old_IdPatient As Integer = 0

        Private Old_PatientLastName As String = ""

        Private Old_PatientFirstName As String = ""

        Private Old_PatientPAN As String = ""

        Private Old_ScheduleFrom As Date = #12/30/1899#

        Private Old_ScheduleTo As Date = #12/30/1899#

        Private Old_ScheduleDate As Date = #12/30/1899#

        Private Old_Visited As Boolean = False

        Private Old_Details As String = ""

        Private Old_Notes As String = ""

        Private Old_NLock As Integer = 0

        Private Old_IdProvider As Integer = 0

        Private Old_ProviderCode As String = ""

        ''' <summary>
        ''' True from the first BeginEdit until EndEdit or CancelEdit.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Guarded so that a second BeginEdit in the same edit keeps the first snapshot. Example:
        ''' Visited False, BeginEdit, set True, BeginEdit, CancelEdit gives False.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_IdPatient = _IdPatient
                Old_PatientLastName = _PatientLastName
                Old_PatientFirstName = _PatientFirstName
                Old_PatientPAN = _PatientPAN
                Old_ScheduleFrom = _ScheduleFrom

                Old_ScheduleTo = _ScheduleTo
                Old_ScheduleDate = _ScheduleDate
                Old_Visited = _Visited
                Old_Details = _Details
                Old_NLock = _NLock
                Old_IdProvider = _IdProvider
                Old_ProviderCode = _ProviderCode
            End If
        End Sub

        ''' <summary>
        ''' Copies every snapshot field back without checking IsEditing, then ends the edit.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _IdPatient = Old_IdPatient
            _PatientLastName = Old_PatientLastName
            _PatientFirstName = Old_PatientFirstName
            _PatientPAN = Old_PatientPAN
            _ScheduleFrom = Old_ScheduleFrom
            _ScheduleTo = Old_ScheduleTo
            _ScheduleDate = Old_ScheduleDate
            _Visited = Old_Visited
            _Details = Old_Details
            _NLock = Old_NLock
            _IdProvider = Old_IdProvider
            _ProviderCode = Old_ProviderCode
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the edited values, so the next BeginEdit snapshots them.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class

    ''' <summary>
    ''' Appends an entry with Id 0 and default values.
    ''' </summary>
    Public Sub AddSchedule()
        Me.Add(New drSchedulePatient)
    End Sub

    Public Sub AddSchedule(ByVal oSchedule As drSchedulePatient)
        Me.Add(oSchedule)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an empty list.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drSchedulePatient
        Get
            If Me.Count > 0 Then Return Me.Item(Me.Count - 1) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Resets only the first entry with nId, which raises ItemChanged at its index. Does nothing
    ''' when the Id is absent.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                ResetItem(i)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The backward loop keeps unvisited indices stable while removing, so all entries with nId go.
    ''' Example: Ids [4, 4] with nId 4: i=1 removes, then i=0 removes, leaving an empty list. Always
    ''' returns True.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then
                Me.RemoveAt(i)
                Continue For
            End If
        Next

        Return True
    End Function
End Class
