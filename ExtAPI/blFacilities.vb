''' <summary>
''' Holds facility records in a bindable list that data-bound controls can add to, edit, remove from
''' and sort. ApplySortCore sorts the inner list with a drComparer for the chosen property and
''' direction, records both for the base sort properties, and raises one Reset. The Id helpers find
''' rows by a linear scan and change them through the base list calls, so each change raises its own
''' event. Each drFacility holds address, contact and code fields plus two integer Ids. It copies
''' them aside on BeginEdit so CancelEdit can restore them.
''' </summary>
Public Class blFacilities
    Inherits System.ComponentModel.BindingList(Of drFacility)

    ''' <summary>
    ''' Set after a successful sort and cleared by RemoveSortCore or by a failed cast. The base
    ''' class reads it through IsSortedCore.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' Supplies the new row for the base AddNew. Every text field starts empty and both integer Ids
    ''' start at 0.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim oFacility As New drFacility()
        Add(oFacility)

        Return oFacility

    End Function

    Public Overloads ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
    ByVal direction As System.ComponentModel.ListSortDirection)

        ' A BindingList built with no arguments stores its items in a List(Of T). This cast
        ' therefore works, and Sort can reorder the items directly without per-item events.
        Dim items As List(Of blFacilities.drFacility) = TryCast(Me.Items, List(Of blFacilities.drFacility))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim c As New drComparer(Of blFacilities.drFacility)(prop, direction)
            ' The order of items with equal keys is not kept, because List.Sort is unstable.
            items.Sort(c)
            Me.m_Sorted = True
        Else
            ' If the items are held in another collection type, nothing is reordered and the list
            ' reports itself unsorted. The Reset below still fires.
            Me.m_Sorted = False
        End If

        ' A single Reset tells every bound view to reload, covering the reorder that raised no
        ' events.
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
    ''' Only lowers the flag; the items stay in their sorted positions.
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

    ''' <summary>
    ''' Enables adding, editing and removing for binding and keeps list-changed events on. The sort
    ''' and the Id helpers rely on these events to reach bound views.
    ''' </summary>
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub

    Public Sub AddFacility()

        Add(New drFacility)

    End Sub

    Public Sub AddFacility(ByVal oFacility As drFacility)

        Add(oFacility)

    End Sub

    ''' <summary>
    ''' Returns Nothing for an empty list; otherwise it returns the final item in the current order.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drFacility
        Get
            If Count > 0 Then
                Return Item(Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Exits on the first match, so only one row is redrawn even if Ids repeat.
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
    ''' Reverse order keeps later RemoveAt calls pointing at the right items. All items with the Id
    ''' are dropped: Ids 2,9,2 lose index 2 and then index 0.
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
    ''' One facility record, with its editable fields and its edit snapshot.
    ''' </summary>
    Public Class drFacility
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

        Dim _Address As String = ""
        Public Property Address() As String
            Get
                Return _Address
            End Get
            Set(ByVal value As String)
                _Address = value
            End Set
        End Property

        ''' <summary>
        ''' Properties pair with fields by name, not by placement. Facility reads _Facility and City
        ''' reads _City, whatever the declaration order here.
        ''' </summary>
        Dim _City As String = ""
        Public Property Facility() As String
            Get
                Return _Facility
            End Get
            Set(ByVal value As String)
                _Facility = value
            End Set
        End Property

        Dim _Facility As String = ""
        Public Property City() As String
            Get
                Return _City
            End Get
            Set(ByVal value As String)
                _City = value
            End Set
        End Property

        ''' <summary>
        ''' Has no initializer, so it starts at 0, as IdState does.
        ''' </summary>
        Dim _IdServicePlace As Integer
        Public Property IdServicePlace() As Integer
            Get
                Return _IdServicePlace
            End Get
            Set(ByVal value As Integer)
                _IdServicePlace = value
            End Set
        End Property

        Dim _IdState As Integer
        Public Property IdState() As Integer
            Get
                Return _IdState
            End Get
            Set(ByVal value As Integer)
                _IdState = value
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

        Dim _Fax As String = ""
        Public Property Fax() As String
            Get
                Return _Fax
            End Get
            Set(ByVal value As String)
                _Fax = value
            End Set
        End Property

        Dim _FacNpi As String = ""
        Public Property FacNpi() As String
            Get
                Return _FacNpi
            End Get
            Set(ByVal value As String)
                _FacNpi = value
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

        Dim _CommercialId As String = ""
        Public Property CommercialId() As String
            Get
                Return _CommercialId
            End Get
            Set(ByVal value As String)
                _CommercialId = value
            End Set
        End Property

        ''' <summary>
        ''' Saved copies filled by BeginEdit and written back by CancelEdit. All of them except
        ''' Old_CommercialId start as 0 or Nothing.
        ''' </summary>
        Dim Old_Id As Integer
        Dim Old_Address As String
        Dim Old_City As String
        Dim Old_Facility As String
        Dim Old_Fax As String
        Dim Old_IdServicePlace As Integer
        Dim Old_IdState As Integer
        Dim Old_Phone As String
        Dim Old_Code As String
        Dim Old_FacNpi As String
        Dim Old_Zip As String
        Dim Old_ZipExt As String
        Dim Old_CommercialId As String = ""

        Dim IsEditing As Boolean = False

        ''' <summary>
        ''' The IsEditing guard keeps the first snapshot when a bound control calls BeginEdit more
        ''' than once before ending the edit.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            If IsEditing = False Then
                IsEditing = True

                Old_Fax = _Fax
                Old_City = _City
                Old_Facility = _Facility
                Old_Id = _Id
                Old_Address = _Address
                Old_City = _City
                Old_IdServicePlace = _IdServicePlace
                Old_IdState = _IdState
                Old_Phone = _Phone
                Old_Code = _Code
                Old_Fax = _Fax
                Old_FacNpi = _FacNpi
                Old_Phone = _Phone
                Old_Zip = _Zip
                Old_ZipExt = _ZipExt
                Old_CommercialId = _CommercialId
            End If

        End Sub

        ''' <summary>
        ''' Restores every field from the snapshot and ends the edit. Calling it before any
        ''' BeginEdit would write the snapshot's starting values back.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit

            _Fax = Old_Fax
            _City = Old_City
            _Facility = Old_Facility
            _Id = Old_Id
            _Address = Old_Address
            _City = Old_City
            _IdServicePlace = Old_IdServicePlace
            _IdState = Old_IdState
            _Phone = Old_Phone
            _Code = Old_Code
            _Fax = Old_Fax
            _FacNpi = Old_FacNpi
            _Phone = Old_Phone
            _Zip = Old_Zip
            _ZipExt = Old_ZipExt
            _CommercialId = Old_CommercialId
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the edited values. The snapshot stays, but the next BeginEdit replaces it.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

            IsEditing = False

        End Sub

    End Class

End Class
