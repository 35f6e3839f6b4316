''' <summary>
''' Holds credit records in a bindable list that data-bound controls can add to, edit, remove from
''' and sort. ApplySortCore sorts the inner list with a drComparer built from the chosen property
''' and direction. It stores both values for the base class to report, then raises one Reset so
''' bound views redraw. AddNewCore, AddProvider and the Id-based helpers all work through the base
''' Add, RemoveAt and ResetItem, so each change raises its own list event. Each drCredit carries its
''' payment data and a PayType value from the enum nested here.
''' </summary>
Public Class blCredit
    Inherits System.ComponentModel.BindingList(Of drCredit)

    ''' <summary>
    ''' Becomes True only after ApplySortCore has sorted the inner list. RemoveSortCore clears it
    ''' without restoring the earlier order.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' The base AddNew calls this when a grid starts a new row. The returned item is the pending
    ''' new row, which the base class can later commit or cancel.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim oProvider As New drCredit()
        Add(oProvider)

        Return oProvider

    End Function

    ''' <summary>
    ''' Always True. It is declared with Overloads rather than Overrides, so it answers only callers
    ''' that hold the list as this class.
    ''' </summary>
    Public Overloads ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
    ByVal direction As System.ComponentModel.ListSortDirection)

        ' The parameterless base constructor keeps its items in a List(Of T), so the cast succeeds
        ' here and lets Sort reorder them in place without raising an event per item.
        Dim items As List(Of blCredit.drCredit) = TryCast(Me.Items, List(Of blCredit.drCredit))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim c As New drComparer(Of blCredit.drCredit)(prop, direction)
            ' List.Sort is not stable, so rows with equal keys may change places relative to each
            ' other.
            items.Sort(c)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' The single Reset, with index -1, tells bound controls to reread the whole list, because
        ' the reordering above raised no events of its own.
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

    ''' <summary>
    ''' Turns on adding, editing, removing and change events, so a bound grid allows all three and
    ''' hears about each change.
    ''' </summary>
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Appends a blank credit, dated today by its constructor.
    ''' </summary>
    Public Sub AddProvider()

        Add(New drCredit)

    End Sub

    Public Sub AddProvider(ByVal oProvider As drCredit)

        Add(oProvider)

    End Sub

    ''' <summary>
    ''' Returns the last item in the current order, or Nothing when the list is empty. After a sort
    ''' this is the last row of the sorted order.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drCredit
        Get
            If Count > 0 Then
                Return Item(Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Raises an item-changed event for the first item whose Id matches, so bound controls redraw
    ''' that row. No match leaves everything as is, and later items with the same Id are not
    ''' refreshed.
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
    ''' Walks from the end so that removing an item does not shift the indexes still to be visited.
    ''' Every item with the Id goes: for Ids 5,7,5 and nId 5, index 2 and then index 0 are removed,
    ''' leaving 7.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        For nIndex As Integer = Count - 1 To 0 Step -1
            If Item(nIndex).Id = nId Then
                RemoveAt(nIndex)
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' One credit entry. A new one carries today's date, an amount of 0, an empty PAN and check
    ''' number, and PayType Cash.
    ''' </summary>
    Public Class drCredit
        Implements System.ComponentModel.IEditableObject

        Public Sub New()
            ' Today gives the current date with the time at midnight.
            DateOfCredit = Today
        End Sub

        Dim _Id As Integer = 0
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property

        Dim _PAN As String = ""
        Public Property PAN() As String
            Get
                Return _PAN
            End Get
            Set(ByVal value As String)
                _PAN = value
            End Set
        End Property

        Dim _DateOfCredit As DateTime
        Public Property DateOfCredit() As DateTime
            Get
                Return _DateOfCredit
            End Get
            Set(ByVal value As DateTime)
                _DateOfCredit = value
            End Set
        End Property

        Dim _Amount As Decimal = 0
        Public Property Amount() As Decimal
            Get
                Return _Amount
            End Get
            Set(ByVal value As Decimal)
                _Amount = value
            End Set
        End Property

        Dim _PayType As PayType = PayType.Cash
        Public Property PayType() As PayType
            Get
                Return _PayType
            End Get
            Set(ByVal value As PayType)
                _PayType = value
            End Set
        End Property

        Dim _CheckNO As String = ""
        Public Property CheckNo() As String
            Get
                Return _CheckNO
            End Get
            Set(ByVal value As String)
                _CheckNO = value
            End Set
        End Property


        Dim Old_Id As Integer = 0
        Dim Old_PAN As String = ""
        Dim Old_DateOfCredit As DateTime
        Dim Old_Amount As Decimal = 0
        Dim Old_PayType As PayType = PayType.Cash
        Dim Old_CheckNO As String = ""

        Dim IsEditing As Boolean = False

        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            If IsEditing = False Then
                IsEditing = True

            End If

        End Sub

        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

            IsEditing = False

        End Sub

    End Class

    ''' <summary>
    ''' Values start at 1, so 0 is not a named member. drCredit sets Cash explicitly rather than
    ''' relying on the numeric default.
    ''' </summary>
    Public Enum PayType As Integer
        Cash = 1
        Check = 2
        Credit = 3
        EFT = 4
    End Enum

End Class
