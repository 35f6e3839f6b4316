''' <summary>
''' Keeps error codes, each an Id and a message, in a bindable list that controls can add to, edit,
''' remove from and sort. ApplySortCore orders the inner list with a drComparer for the chosen
''' property and direction, records both, and raises one Reset. The Id helpers go through the base
''' list calls, so each change is announced. Each drErrorCode snapshots its Id and Message on
''' BeginEdit so that CancelEdit can put them back. blExtAPIFunctions gives every function its own
''' instance of this list.
''' </summary>
Public Class blErrorCodes
    Inherits System.ComponentModel.BindingList(Of drErrorCode)

    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' The base AddNew calls this to create the pending new row, which starts with Id 0 and an
    ''' empty message.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim oErrorCode As New drErrorCode()
        Add(oErrorCode)

        Return oErrorCode

    End Function

    Public Overloads ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
    ByVal direction As System.ComponentModel.ListSortDirection)

        ' The cast succeeds for lists created by the parameterless constructor, whose inner store
        ' is a List(Of T). Sort then reorders that store without per-item events.
        Dim items As List(Of blErrorCodes.drErrorCode) = TryCast(Me.Items, List(Of blErrorCodes.drErrorCode))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim c As New drComparer(Of blErrorCodes.drErrorCode)(prop, direction)
            items.Sort(c)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' One Reset tells bound views to reload everything after the silent reorder.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))

    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return Me.m_Sorted
        End Get
    End Property

    ''' <summary>
    ''' Clears only the flag; the items keep their sorted order.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        Me.m_Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return Me.m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub

    Public Sub AddErrorCode()

        Add(New drErrorCode)

    End Sub

    Public Sub AddErrorCode(ByVal oErrorCode As drErrorCode)

        Add(oErrorCode)

    End Sub

    Public ReadOnly Property ItemLast() As drErrorCode
        Get
            If Count > 0 Then
                Return Item(Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Signals a change on the first item with this Id so its row is redrawn. Other items with the
    ''' same Id are left alone.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)

        For nIndex As Integer = 0 To Count - 1
            If Item(nIndex).Id = nId Then
                ResetItem(nIndex)

                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks backward so that RemoveAt does not skip the item that slides into a freed slot. All
    ''' items with a matching Id are removed.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        For nIndex As Integer = Count - 1 To 0 Step -1
            If Item(nIndex).Id = nId Then
                RemoveAt(nIndex)
            End If
        Next

        Return True

    End Function

    Public Class drErrorCode
        Implements System.ComponentModel.IEditableObject

        Dim _Id As Integer = 0
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property

        Dim _Message As String = ""
        Public Property Message() As String
            Get
                Return _Message
            End Get
            Set(ByVal value As String)
                _Message = value
            End Set
        End Property

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Sets both values through the properties, which store them unchanged.
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sMessage As String)

            Me.Id = nId
            Me.Message = sMessage

        End Sub

        Dim Old_Id As Integer
        Dim Old_Message As String

        Dim IsEditing As Boolean = False

        ''' <summary>
        ''' The IsEditing guard keeps the first snapshot when a binding calls BeginEdit again during
        ''' the same edit. CancelEdit therefore returns to the values from before the edit began.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            If IsEditing = False Then
                IsEditing = True
                Old_Id = _Id
                Old_Message = _Message
            End If

        End Sub

        ''' <summary>
        ''' Expects BeginEdit to have run first. Without it, the snapshot still holds its defaults:
        ''' Id 0 and Message Nothing.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _Message = Old_Message
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the current values and ends the edit, so the next BeginEdit takes a fresh
        ''' snapshot.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

            IsEditing = False

        End Sub

    End Class

End Class
