' Keeps rooms in a bindable, sortable list built on the same pattern as the procedure list.
' arRooms creates its own rows for AddNew, and a sort reorders its List in place with
' ExtAPI.drComparer and then raises a Reset. Rows are found, refreshed and removed by Id with
' linear scans. Each drRoom snapshots its values in BeginEdit so a grid can undo an edit with
' CancelEdit.
Imports System.ComponentModel

Public Class arRooms
    Inherits System.ComponentModel.BindingList(Of arRooms.drRoom)
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    Protected Overrides Function AddNewCore() As Object
        Dim newrow As New drRoom
        Add(newrow)
        Return newrow
    End Function

    'Implementation of ApplySortCore method.
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Items is cast to List(Of drRoom) so it can be sorted in place. The direction and property
    ''' are recorded only when the cast succeeds, and one Reset is raised either way.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim rowlist As List(Of drRoom) = TryCast(Items, List(Of drRoom))
        If rowlist IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As New ExtAPI.drComparer(Of drRoom)(prop, direction)
            rowlist.Sort(comparer)
            m_Sorted = True
        Else
            m_Sorted = False
        End If
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    'Begin overriding members that support sorting.
    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return m_Sorted
        End Get
    End Property
    ''' <summary>
    ''' Clears the flag only; the current row order is kept.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub
    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return m_SortDirection
        End Get
    End Property
    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property

    ''' <summary>
    ''' Lets bound controls add, edit and remove rows, with a ListChanged event raised for each
    ''' change.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Adds a blank room: Id 0, empty code and name, IsProvider False and IsRoom True.
    ''' </summary>
    Public Sub AddRoom()
        Me.Add(New drRoom)
    End Sub
    Public Sub AddRoom(ByVal rw As DataRow)
        Me.Add(New drRoom(rw))
    End Sub
    Public Class drRoom
        Implements System.ComponentModel.IEditableObject

        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String

        Private Old_IsProvider As Boolean
        Private Old_IsRoom As Boolean

        Private IsEditing As Boolean = False

        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            ' The first BeginEdit of an edit takes the snapshot; repeated calls before EndEdit or
            ' CancelEdit keep that first snapshot.
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_IsProvider = _IsProvider
                Old_IsRoom = _IsRoom
            End If
        End Sub
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Writes the snapshot back into the backing fields and ends the edit.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _IsProvider = Old_IsProvider
            _IsRoom = Old_IsRoom
            IsEditing = False
        End Sub
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub

        Public Sub New()
            Me.Id = 0 : Me.Code = "" : Me.Name = ""
            ' A new row counts as a room and not as a provider until it is set otherwise.
            Me.IsProvider = False : Me.IsRoom = True
        End Sub
        Public Sub New(ByVal rw As DataRow)
            ' CODE and NAME are trimmed. CInt, CStr and CBool throw on DBNull, so ID, CODE, NAME,
            ' PROVIDER and ROOM must all hold values.
            Me.Id = CInt(rw("ID")) : Me.Code = CStr(rw("CODE")).Trim : Me.Name = CStr(rw("NAME")).Trim
            Me.IsProvider = CBool(rw("PROVIDER")) : Me.IsRoom = CBool(rw("ROOM"))
        End Sub

        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property
        Private _Code As String
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property
        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Private _IsProvider As Boolean
        Public Property IsProvider() As Boolean
            Get
                Return _IsProvider
            End Get
            Set(ByVal value As Boolean)
                _IsProvider = value
            End Set
        End Property
        Private _IsRoom As Boolean
        Public Property IsRoom() As Boolean
            Get
                Return _IsRoom
            End Get
            Set(ByVal value As Boolean)
                _IsRoom = value
            End Set
        End Property
    End Class

    Public ReadOnly Property ItemLast() As drRoom
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raises ItemChanged only for the first row with this Id. drRoom has no change notification,
    ''' so this is how bound controls learn about edits made in code.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                ResetItem(i)
                Return
            End If
        Next
    End Sub
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        ' The loop runs backward so that a removal does not skip the next row. Every row with the
        ' Id is removed, and True is returned in every case.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then Me.RemoveAt(i)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Id 0 is never searched. On a miss the result is a new, unattached drRoom when IsRetNew is
    ''' True, and Nothing otherwise.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drRoom
        If nId = 0 Then
            If IsRetNew Then Return New drRoom Else Return Nothing
        End If
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then Return Me.Item(i)
        Next
        If IsRetNew Then Return New drRoom Else Return Nothing
    End Function

End Class
