' Keeps a bindable, sortable list of Id and order pairs, plus a public Id of its own that the
' numbered constructor sets. New entries come from AddId, with order 0 when none is given, or come
' blank from a bound control through AddNewCore. Sorting is passed to ExtAPI.drComparer and
' followed by a Reset. Each entry snapshots its two fields for the editing cycle that a grid
' drives.
Imports System.ComponentModel 'for new IEditableObject

Public Class arIds : Inherits BindingList(Of arIds.drId)
    Public Id As Integer = 0
    Public IsRecordExist As Boolean = False

#Region "Standart Sorting"
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Stores only the number in Id. The Allow and RaiseListChangedEvents settings are made by the
    ''' parameterless constructor, which this one does not call, so they keep the BindingList
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal nId As Integer)
        Id = nId
    End Sub

    Protected Overrides Function AddNewCore() As Object
        Dim o As New drId()
        Add(o)
        Return o
    End Function
    ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Sorts the underlying List(Of drId) in place, records the property and direction, and sends
    ''' Reset because the reordering raises no per-item events.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim items As List(Of drId) = TryCast(Me.Items, List(Of drId))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As ExtAPI.drComparer(Of arIds.drId) = New ExtAPI.drComparer(Of arIds.drId)(prop, direction)
            items.Sort(comparer)
            m_Sorted = True
        Else
            m_Sorted = False
        End If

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

    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
    Public Sub AddId()
        Add(New drId())
    End Sub
    ''' <summary>
    ''' Shorthand for an entry whose Order is 0.
    ''' </summary>
    Public Sub AddId(ByVal nId As Integer)
        Add(New drId(nId, 0))
    End Sub
    Public Sub AddId(ByVal nId As Integer, ByVal nOrder As Integer)
        Add(New drId(nId, nOrder))
    End Sub
    Public ReadOnly Property ItemLast() As drId
        Get
            If Me.Count > 0 Then
                ItemLast = Item(Me.Count - 1)
            Else
                ItemLast = Nothing
            End If
        End Get
    End Property

    Public Class drId : Implements IEditableObject
        Private IsEditing As Boolean = False

        Public Sub New()
            _Id = 0
            _Order = 0
        End Sub
        Public Sub New(ByVal nId As Integer, ByVal nOrder As Integer)
            _Id = nId
            _Order = nOrder
        End Sub

        Private _Id As Integer
        Private _Order As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property
        Public Property Order() As Integer
            Get
                Return _Order
            End Get
            Set(ByVal Value As Integer)
                _Order = Value
            End Set
        End Property

        Private Old_Id As Integer
        Private Old_Order As Integer
        ''' <summary>
        ''' Only the first BeginEdit of an open edit saves Id and Order, so repeated calls keep the
        ''' original values.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Order = _Order
            End If
        End Sub
        ''' <summary>
        ''' Restores the values saved by BeginEdit. The Old_ fields are written only there, so
        ''' without a prior BeginEdit both fields become 0.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _Order = Old_Order
            IsEditing = False
        End Sub
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class
End Class
