' Keeps a bindable, sortable list of check records, each with an ID, name, date, pay type, amount
' and balance, loaded from data rows or created blank by a bound control. Lookups and removals
' work by Id. RefreshItem tells bound controls that one record changed, RemoveById drops matching
' records, and FindById returns the stored record or, on request, a fresh one that is not in the
' list. Sorting is passed to ExtAPI.drComparer and followed by a Reset notification. Each record
' keeps a snapshot of its fields for the editing cycle that grids drive.
Imports System.ComponentModel
Public Class arChecks : Inherits BindingList(Of arChecks.drCheck)
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor
    Protected Overrides Function AddNewCore() As Object
        Dim o As New drCheck()
        Add(o)
        Return o
    End Function
    ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Sorts the underlying List(Of drCheck) in place and records the property and direction for
    ''' SortPropertyCore and SortDirectionCore. It then sends Reset, because the reordering raises
    ''' no per-item events.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim items As List(Of drCheck) = TryCast(Me.Items, List(Of drCheck))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As ExtAPI.drComparer(Of arChecks.drCheck) = New ExtAPI.drComparer(Of arChecks.drCheck)(prop, direction)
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
    Public Sub AddCheck()
        Add(New drCheck())
    End Sub
    Public Sub AddCheck(ByVal rw As DataRow)
        Add(New drCheck(rw))
    End Sub
    Public ReadOnly Property ItemLast() As drCheck
        Get
            If Me.Count > 0 Then
                ItemLast = Item(Me.Count - 1)
            Else
                ItemLast = Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Records have no change notification of their own. After changing a record's properties in
    ''' code, call this to raise ItemChanged for the first item with that Id; if nothing matches, no
    ''' event is raised.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For X As Integer = 0 To Me.Count - 1
            If Me.Item(X).Id = nId Then
                Me.ResetItem(X)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks from the end so that RemoveAt does not shift items not yet visited. Every item with
    ''' the Id is removed, and the result is True whether or not anything matched.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        For X As Integer = Count - 1 To 0 Step -1
            If Item(X).Id = nId Then
                Me.RemoveAt(X)
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' An nId of 0 skips the search: it yields a new record only when IsRetNew is True, otherwise
    ''' Nothing. A nonzero Id returns the first stored match. When nothing matches, IsRetNew chooses
    ''' between a new blank record, which is not added to the list, and Nothing. For example, with
    ''' Ids 5 and 7 stored, FindById(9, True) gives a blank record with Id 0 and FindById(9, False)
    ''' gives Nothing.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drCheck
        FindById = Nothing

        If nId = 0 Then
            If IsRetNew Then
                FindById = New drCheck
                Exit Function
            End If
        Else
            For X As Integer = 0 To Me.Count - 1
                If Me.Item(X).Id = nId Then
                    FindById = Item(X)
                    Exit Function
                End If
            Next
        End If

        If IsRetNew Then
            FindById = New drCheck
            Exit Function
        End If
    End Function

    Public Class drCheck : Implements IEditableObject
        Dim IsEditing As Boolean = False

        Public Sub New()
            _Id = 0
            _Name = ""
            ' A blank record is dated today, not the minimum date.
            _Date = System.DateTime.Today
            _IdPayType = 0
            _PayType = ""
            _Balance = 0D
            _Amount = 0D
        End Sub
        ''' <summary>
        ''' Needs ID, NAME, DATE, IDPAYTYPE, PAYTYPE, AMOUNT and BALANCE columns. Only NAME is
        ''' trimmed, and a database null in any column fails the conversion to that field's type.
        ''' </summary>
        Public Sub New(ByVal rw As DataRow)
            _Id = rw("ID")
            _Name = CType(rw("NAME"), String).Trim
            _Date = rw("DATE")
            _IdPayType = rw("IDPAYTYPE")
            _PayType = rw("PAYTYPE")
            _Amount = rw("AMOUNT")
            _Balance = rw("BALANCE")
        End Sub

        Private _Id As Integer
        Private _Name As String
        Private _Date As Date
        Private _IdPayType As Integer
        Private _PayType As String
        Private _Amount As Decimal
        Private _Balance As Decimal

        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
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
        ''' <summary>
        ''' Exposes the date field under the name Datex, which is the name a binding or sort uses
        ''' for this column.
        ''' </summary>
        Public Property Datex() As Date
            Get
                Return _Date
            End Get
            Set(ByVal Value As Date)
                _Date = Value
            End Set
        End Property
        Public Property IdPayType() As Integer
            Get
                Return _IdPayType
            End Get
            Set(ByVal Value As Integer)
                _IdPayType = Value
            End Set
        End Property
        Public Property PayType() As String
            Get
                Return _PayType
            End Get
            Set(ByVal Value As String)
                _PayType = Value
            End Set
        End Property
        Public Property Amount() As Decimal
            Get
                Return _Amount
            End Get
            Set(ByVal Value As Decimal)
                _Amount = Value
            End Set
        End Property
        Public Property Balance() As Decimal
            Get
                Return _Balance
            End Get
            Set(ByVal Value As Decimal)
                _Balance = Value
            End Set
        End Property

        Private Old_Id As Integer
        Private Old_Name As String
        Private Old_Date As Date
        Private Old_IdPayType As Integer
        Private Old_PayType As String
        Private Old_Amount As Decimal
        Private Old_Balance As Decimal
        ''' <summary>
        ''' Only the first BeginEdit of an open edit saves the seven fields, so nested calls keep
        ''' the original values to roll back to.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Name = _Name
                Old_Date = _Date
                Old_IdPayType = _IdPayType
                Old_PayType = _PayType
                Old_Amount = _Amount
                Old_Balance = _Balance
            End If
        End Sub
        ''' <summary>
        ''' Restores whatever the Old_ fields hold. They are written only by BeginEdit, so on a
        ''' record that never began an edit they hold their default values.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _Name = Old_Name
            _Date = Old_Date
            _IdPayType = Old_IdPayType
            _PayType = Old_PayType
            _Amount = Old_Amount
            _Balance = Old_Balance
            IsEditing = False
        End Sub
        ''' <summary>
        ''' Keeps the current values and just closes the edit.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class
End Class
