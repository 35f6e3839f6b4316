' Keeps a bindable, sortable list of autocomplete entries, each holding an ID, a trimmed shortcut,
' its full text and a single-line copy of that text for grid display. Entries come from database
' rows through AddAutoComplete, or come blank from a bound control through AddNewCore. Sorting is
' passed to ExtAPI.drComparer and then announced with a Reset event. Each entry supports the
' begin, cancel and end editing cycle that data-bound grids drive, and keeps a snapshot of its
' fields while an edit is open.
Imports System.ComponentModel
Public Class arAutoCompletes : Inherits BindingList(Of arAutoCompletes.drAutoComplete)
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor
    ''' <summary>
    ''' The base AddNew calls this when a bound control asks for a new row. The blank entry is added
    ''' before it is returned, so the control edits an item that is already in the list.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim o As New drAutoComplete()
        Add(o)
        Return o
    End Function
    ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Items is a List(Of T) when the list was built with the parameterless constructor, so the
    ''' cast succeeds. Sorting rearranges that list in place without per-item events, which is why a
    ''' Reset follows so bound controls reread every row.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim items As List(Of drAutoComplete) = TryCast(Me.Items, List(Of drAutoComplete))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As ExtAPI.drComparer(Of drAutoComplete) = New ExtAPI.drComparer(Of drAutoComplete)(prop, direction)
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
    ''' <summary>
    ''' Clearing the flag leaves the items in their current sorted order; the insertion order is not
    ''' brought back.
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
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
    Public Sub AddAutoComplete()
        Add(New drAutoComplete())
    End Sub
    ''' <summary>
    ''' rw must have ID and SHORTCUT columns. A database null in SHORTCUT fails the cast to String
    ''' before Trim runs.
    ''' </summary>
    Public Sub AddAutoComplete(ByVal rw As DataRow, ByVal sText As String)
        Add(New drAutoComplete(rw, sText))
    End Sub
    ''' <summary>
    ''' Returns Nothing instead of throwing when the list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drAutoComplete
        Get
            If Me.Count > 0 Then
                ItemLast = Item(Me.Count - 1)
            Else
                ItemLast = Nothing
            End If
        End Get
    End Property
    Public Class drAutoComplete : Implements IEditableObject
        Dim IsEditing As Boolean = False

        Public Sub New()
            _Id = 0
            _Shortcut = ""
            _Text = ""
            _TextGrid = ""
        End Sub
        Public Sub New(ByVal rw As DataRow, ByVal sText As String)
            _Id = rw("ID")
            _Shortcut = CType(rw("SHORTCUT"), String).Trim
            _Text = sText
            ' Carriage returns and line feeds are each turned into a space, so "a" + CrLf + "b"
            ' shows as "a  b", with two spaces, in the grid.
            _TextGrid = sText.Replace(Chr(13), " ")
            _TextGrid = _TextGrid.Replace(Chr(10), " ")
        End Sub

        Private _Id As Integer
        Private _Shortcut As String
        Private _Text As String
        Private _TextGrid As String


        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property

        Public Property Shortcut() As String
            Get
                Return _Shortcut
            End Get
            Set(ByVal Value As String)
                _Shortcut = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return _Text
            End Get
            Set(ByVal Value As String)
                _Text = Value
            End Set
        End Property

        Public Property TextGrid() As String
            Get
                Return _TextGrid
            End Get
            Set(ByVal Value As String)
                _TextGrid = Value
            End Set
        End Property

        Private Old_Id As Integer
        Private Old_Shortcut As String
        Private Old_Text As String
        Private Old_TextGrid As String
        ''' <summary>
        ''' Only the first BeginEdit of an open edit takes the snapshot, so repeated calls from a
        ''' grid do not overwrite the values to roll back to.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Shortcut = _Shortcut
                Old_Text = _Text
                Old_TextGrid = _TextGrid
            End If
        End Sub
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            ' With no edit open there is no snapshot, so nothing is restored.
            If Not IsEditing Then Return
            _Id = Old_Id
            _Shortcut = Old_Shortcut
            _Text = Old_Text
            _TextGrid = Old_TextGrid
            IsEditing = False
        End Sub
        ''' <summary>
        ''' Keeps the current values and drops the snapshot.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class
End Class
