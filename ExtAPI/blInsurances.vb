''' <summary>
''' Keeps insurance records in a bindable list that data-bound controls can add to, edit, remove
''' from and sort. ApplySortCore sorts the inner list with a drComparer for the chosen property and
''' direction, records both for the base class, and raises a single Reset so views reload.
''' RemoveById reports whether any record with the Id was removed. Each drInsurance holds its payer,
''' address and contact fields as strings beside an integer Id. It snapshots them all on BeginEdit
''' so CancelEdit can put them back.
''' </summary>
Public Class blInsurances
    Inherits System.ComponentModel.BindingList(Of drInsurance)

    ''' <summary>
    ''' True only while the inner list holds a completed sort. RemoveSortCore lowers it without
    ''' undoing the order.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' Used by the base AddNew to create a pending row, with Id 0 and all text fields empty.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim oIns As New drInsurance()
        Add(oIns)

        Return oIns

    End Function

    ''' <summary>
    ''' Returns True unconditionally. Because it uses Overloads and not Overrides, only callers
    ''' typed as blInsurances see it.
    ''' </summary>
    Public Overloads ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
    ByVal direction As System.ComponentModel.ListSortDirection)

        ' With the parameterless constructor, the base class keeps a List(Of T). The cast
        ' succeeds, and the sort below acts on the real storage.
        Dim items As List(Of blInsurances.drInsurance) = TryCast(Me.Items, List(Of blInsurances.drInsurance))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim c As New drComparer(Of blInsurances.drInsurance)(prop, direction)
            ' Sorting the inner list directly raises no event per move. Items with equal keys may
            ' also change order, because List.Sort is unstable.
            items.Sort(c)
            Me.m_Sorted = True
        Else
            ' A store of another type is left untouched and the list is marked unsorted, though
            ' the Reset still follows.
            Me.m_Sorted = False
        End If

        ' One Reset event with index -1 makes bound controls reload the list once.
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

    ''' <summary>
    ''' The last property handed to ApplySortCore. It stays set after RemoveSortCore.
    ''' </summary>
    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    ''' <summary>
    ''' Opens adding, editing and removing to bound controls, and keeps change events flowing for
    ''' ResetItem, RemoveAt and the sort's Reset.
    ''' </summary>
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub

    Public Sub AddInsurance()

        Add(New drInsurance)

    End Sub

    Public Sub AddInsurance(ByVal oIns As drInsurance)

        Add(oIns)

    End Sub

    ''' <summary>
    ''' Returns Nothing if the list is empty; otherwise it returns the last item in the current
    ''' order, which changes after a sort.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drInsurance
        Get
            If Count > 0 Then
                Return Item(Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Finds the first record with nId and raises an item-changed event for its index. A missing Id
    ''' does nothing.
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
    ''' Returns True when one or more matching records were removed. It returns False when none
    ''' matched, including on an empty list.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        Dim bRemoved As Boolean = False
        ' Steps from the end so each RemoveAt shifts only items already checked. Ids 8,1,8 with
        ' nId 8 drop index 2 and then index 0, leaving 1.
        For nIndex As Integer = Count - 1 To 0 Step -1
            If Item(nIndex).Id = nId Then
                RemoveAt(nIndex)
                bRemoved = True
            End If
        Next

        Return bRemoved

    End Function

    ''' <summary>
    ''' One insurance record; every field is a string except Id.
    ''' </summary>
    Public Class drInsurance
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

        Dim _Code As String = ""
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property

        Dim _Name As String = ""
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Dim _Address As String = ""
        Public Property Address() As String
            Get
                Return _Address
            End Get
            Set(ByVal value As String)
                _Address = value
            End Set
        End Property

        Dim _Address2 As String = ""
        Public Property Address2() As String
            Get
                Return _Address2
            End Get
            Set(ByVal value As String)
                _Address2 = value
            End Set
        End Property

        Dim _Billtype As String = ""
        Public Property Billtype() As String
            Get
                Return _Billtype
            End Get
            Set(ByVal value As String)
                _Billtype = value
            End Set
        End Property

        Dim _City As String = ""
        Public Property City() As String
            Get
                Return _City
            End Get
            Set(ByVal value As String)
                _City = value
            End Set
        End Property

        Dim _Fax As String = ""
        Public Property Fax() As String
            Get
                Return _Fax
            End Get
            Set(ByVal value As String)
                _Fax = value
            End Set
        End Property

        Dim _Phone As String = ""
        Public Property Phone() As String
            Get
                Return _Phone
            End Get
            Set(ByVal value As String)
                _Phone = value
            End Set
        End Property

        Dim _Zip As String = ""
        Public Property Zip() As String
            Get
                Return _Zip
            End Get
            Set(ByVal value As String)
                _Zip = value
            End Set
        End Property

        Dim _ZipExt As String = ""
        Public Property ZipExt() As String
            Get
                Return _ZipExt
            End Get
            Set(ByVal value As String)
                _ZipExt = value
            End Set
        End Property

        Dim _PayorId As String = ""
        Public Property PayorId() As String
            Get
                Return _PayorId
            End Get
            Set(ByVal value As String)
                _PayorId = value
            End Set
        End Property

        Dim _CellPhone As String = ""
        Public Property CellPhone() As String
            Get
                Return _CellPhone
            End Get
            Set(ByVal value As String)
                _CellPhone = value
            End Set
        End Property

        Dim _Country As String = ""
        Public Property Country() As String
            Get
                Return _Country
            End Get
            Set(ByVal value As String)
                _Country = value
            End Set
        End Property

        Dim _Type As String = ""
        Public Property Type() As String
            Get
                Return _Type
            End Get
            Set(ByVal value As String)
                _Type = value
            End Set
        End Property

        Dim _IdTypeCode As String = ""
        Public Property IdTypeCode() As String
            Get
                Return _IdTypeCode
            End Get
            Set(ByVal value As String)
                _IdTypeCode = value
            End Set
        End Property

        Dim _State As String = ""
        Public Property State() As String
            Get
                Return _State
            End Get
            Set(ByVal value As String)
                _State = value
            End Set
        End Property

        ''' <summary>
        ''' Snapshot used by CancelEdit. The first eleven fields start as 0 or Nothing, and the rest
        ''' start as empty strings.
        ''' </summary>
        Dim Old_Id As Integer
        Dim Old_Code As String
        Dim Old_Name As String

        Dim Old_Address As String
        Dim Old_Address2 As String
        Dim Old_Billtype As String
        Dim Old_City As String
        Dim Old_Fax As String
        Dim Old_Phone As String
        Dim Old_Zip As String
        Dim Old_ZipExt As String
        Dim Old_PayorId As String = ""
        Dim Old_CellPhone As String = ""
        Dim Old_Country As String = ""
        Dim Old_Type As String = ""
        Dim Old_IdTypeCode As String = ""
        Dim Old_State As String = ""

        Dim IsEditing As Boolean = False

        ''' <summary>
        ''' The guard keeps the first snapshot if a bound control begins the edit twice. A cancel
        ''' then goes back to the values from before the first call.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            If IsEditing = False Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_Address = _Address
                Old_Address2 = _Address2
                Old_Billtype = _Billtype
                Old_City = _City
                Old_Fax = _Fax
                Old_Phone = _Phone
                Old_Zip = _Zip
                Old_ZipExt = _ZipExt
                Old_PayorId = _PayorId
                Old_CellPhone = _CellPhone
                Old_Country = _Country
                Old_Type = _Type
                Old_IdTypeCode = _IdTypeCode
                Old_State = _State

            End If

        End Sub

        ''' <summary>
        ''' Writes each saved field back and ends the edit. It assumes BeginEdit ran; otherwise the
        ''' eleven uninitialized copies would put 0 and Nothing back.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _Address = Old_Address
            _Address2 = Old_Address2
            _Billtype = Old_Billtype
            _City = Old_City
            _Fax = Old_Fax
            _Phone = Old_Phone
            _Zip = Old_Zip
            _ZipExt = Old_ZipExt
            _PayorId = Old_PayorId
            _CellPhone = Old_CellPhone
            _Country = Old_Country
            _Type = Old_Type
            _IdTypeCode = Old_IdTypeCode
            _State = Old_State
            IsEditing = False

        End Sub

        ''' <summary>
        ''' Accepts the current values. The next BeginEdit takes a new snapshot.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

            IsEditing = False

        End Sub

    End Class

End Class
