' Keeps a bindable list of colour entries, each pairing an Id with a Color, its name, a label and
' a SolidBrush for drawing. Besides the standard sort through ExtAPI.drComparer, Sort orders the
' entries by Id with a simple swap loop. RefreshItem lets code tell bound controls that one entry
' changed. Each entry snapshots all its fields when an edit begins, so a grid can roll it back.
Imports System.ComponentModel 'for new IEditableObject

Public Class arColors : Inherits BindingList(Of arColors.drColor)

#Region "Standart Sorting"
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor
    Protected Overrides Function AddNewCore() As Object
        Dim o As New drColor()
        Add(o)
        Return o
    End Function
    ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Sorts the underlying list in place, remembers the property and direction, and then sends
    ''' Reset so bound controls reread the reordered rows.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim items As List(Of drColor) = TryCast(Me.Items, List(Of drColor))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As ExtAPI.drComparer(Of arColors.drColor) = New ExtAPI.drComparer(Of arColors.drColor)(prop, direction)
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

    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
#End Region

    ''' <summary>
    ''' Swaps the first adjacent pair that is out of order, then starts the scan again, and stops
    ''' after a pass with no swap. For Ids 3,1,2 the list becomes 1,3,2, then 1,2,3, and a clean
    ''' pass ends it. Each assignment through Item raises its own change notification, and
    ''' IsSortedCore keeps its previous value.
    ''' </summary>
    Public Sub Sort()
        Dim bFinished As Boolean
        Dim tmp As drColor

        ' Empty and single-item lists are already in order.
        If Me.Count < 2 Then Exit Sub

        bFinished = False
        While Not bFinished
            bFinished = True
            For n As Integer = 0 To Me.Count - 2
                If Me.Item(n).Id > Me.Item(n + 1).Id Then
                    tmp = Me.Item(n)
                    Me.Item(n) = Me.Item(n + 1)
                    Me.Item(n + 1) = tmp
                    tmp = Nothing
                    bFinished = False
                    Exit For
                End If
            Next
        End While
    End Sub

    Public Sub AddColor()
        Add(New drColor())
    End Sub
    ''' <summary>
    ''' The entry is added as given, not copied, so later changes to oColor show in the list.
    ''' </summary>
    Public Sub AddColor(ByVal oColor As drColor)
        Add(oColor)
    End Sub
    Public ReadOnly Property ItemLast() As drColor
        Get
            If Me.Count > 0 Then
                ItemLast = Item(Me.Count - 1)
            Else
                ItemLast = Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Raises ItemChanged for the first entry with that Id so bound controls redraw it; if nothing
    ''' matches, no event is raised.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For X As Integer = 0 To Me.Count - 1
            If Me.Item(X).Id = nId Then
                Me.ResetItem(X)
                Exit Sub
            End If
        Next
    End Sub


    Public Class drColor : Implements IEditableObject
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' By default the colour is the system ActiveCaptionText colour with its name, while the
        ''' brush is white and does not follow that colour.
        ''' </summary>
        Public Sub New()
            _Id = 0
            _Color = SystemColors.ActiveCaptionText
            _ColorName = SystemColors.ActiveCaptionText.Name
            _Brush = New SolidBrush(Color.White)
            _Label = ""
        End Sub

        Private _Id As Integer
        Private _Brush As Drawing.SolidBrush
        Private _ColorName As String
        Private _Color As Color
        Private _Label As String

        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property
        Public Property Color() As Color
            Get
                Return _Color
            End Get
            Set(ByVal Value As Color)
                _Color = Value
            End Set
        End Property
        Public Property ColorName() As String
            Get
                Return _ColorName
            End Get
            Set(ByVal Value As String)
                _ColorName = Value
            End Set
        End Property
        Public Property Label() As String
            Get
                Return _Label
            End Get
            Set(ByVal Value As String)
                _Label = Value
            End Set
        End Property
        Public Property Brush() As Drawing.SolidBrush
            Get
                Return _Brush
            End Get
            Set(ByVal Value As Drawing.SolidBrush)
                _Brush = Value
            End Set
        End Property

        Private Old_Id As Integer
        Private Old_Brush As Drawing.SolidBrush
        Private Old_ColorName As String
        Private Old_Color As Color
        Private Old_Label As String
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Color = _Color
                Old_ColorName = _ColorName
                ' Saves the brush reference, so CancelEdit switches back to the same brush object
                ' but does not undo changes made to that object's own colour.
                Old_Brush = _Brush
                Old_Label = _Label
            End If
        End Sub
        ''' <summary>
        ''' Restores the values saved by BeginEdit and closes the edit; the Old_ fields are written
        ''' only by BeginEdit.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _Color = Old_Color
            _ColorName = Old_ColorName
            _Brush = Old_Brush
            _Label = Old_Label
            IsEditing = False
        End Sub
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class
End Class
