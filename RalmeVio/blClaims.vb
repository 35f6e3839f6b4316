' Keeps claim records in a bindable, sortable list for data-bound controls such as grids. blClaims
' derives from BindingList and creates rows through AddNewCore and the AddClaim overloads. To
' sort, it hands the chosen property and direction to drComparer and then raises one Reset. Each
' drClaim implements IEditableObject: BeginEdit copies every field into an Old_ twin, CancelEdit
' copies them back and EndEdit keeps the current values. drClaim raises no property-change events,
' so code that changes a claim in place calls RefreshItem to make bound views repaint it.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports ExtAPI

Public Class blClaims
    Inherits BindingList(Of drClaim)

    ''' <summary>
    ''' Sort state written by ApplySortCore and RemoveSortCore and reported to the base class
    ''' through the IsSortedCore, SortDirectionCore and SortPropertyCore overrides.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Reached through BindingList.AddNew, for example when a grid opens a new row. The blank claim
    ''' joins the list at once, raising ItemAdded. Returning it lets the base class remember its
    ''' position so a later CancelNew can remove it again.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim nitem As New drClaim
        Me.Add(nitem)
        Return nitem
    End Function

    ''' <summary>
    ''' A plain public property, not an override: code that asks through the IBindingList interface
    ''' gets the base class answer, and only callers holding a blClaims reference read this value.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Bound controls reach this through IBindingList.ApplySort, for example on a column header
    ''' click; the property and direction are stored so the Core properties below can report them.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As _
        System.ComponentModel.PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Items is the list the base class wraps. Because the parameterless constructor is used,
        ' it is a List(Of drClaim), so the cast succeeds and Sort is available. With any other
        ' backing list the Else branch runs: nothing is sorted, and the previous property and
        ' direction stay stored.
        Dim items As List(Of drClaim) = TryCast(Me.Items, _
                                                     List(Of drClaim))

        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As New drComparer(Of drClaim)(prop, direction)
            ' Sorting the inner list directly moves items without any per-item ListChanged event,
            ' which is why the Reset below is needed.
            items.Sort(pc)

            m_Sorted = True
        Else
            m_Sorted = False
        End If

        ' Raised even when no sort happened, so bound views always rebuild from the current order;
        ' -1 because a Reset concerns the whole list.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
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
    ''' Only clears the flag: items keep their sorted order, no event is raised, and the last
    ''' property and direction remain stored.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub

    ''' <summary>
    ''' Ascending, the enum default, until a sort stores a direction; SortPropertyCore below is
    ''' Nothing until then.
    ''' </summary>
    Protected Overrides ReadOnly Property SortDirectionCore() As _
        System.ComponentModel.ListSortDirection
        Get
            Return m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As  _
        System.ComponentModel.PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property

    ''' <summary>
    ''' One claim row. Its setters only store values, so bound views see changes made in code only
    ''' after RefreshItem resets the row.
    ''' </summary>
    Public Class drClaim
        Implements IEditableObject

        ''' <summary>
        ''' Defaults to 0, so every claim made by AddNewCore or AddClaim() shares Id 0 until a
        ''' caller assigns one; RefreshItem and RemoveById both match on this value.
        ''' </summary>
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
        Dim _FacilityCode As String = ""
        Public Property FacilityCode() As String
            Get
                Return _FacilityCode
            End Get
            Set(ByVal value As String)
                _FacilityCode = value
            End Set
        End Property
        Dim _RenderingCode As String = ""
        Public Property RenderingCode() As String
            Get
                Return _RenderingCode
            End Get
            Set(ByVal value As String)
                _RenderingCode = value
            End Set
        End Property
        Dim _InsurCode As String = ""
        Public Property InsurCode() As String
            Get
                Return _InsurCode
            End Get
            Set(ByVal value As String)
                _InsurCode = value
            End Set
        End Property
        Dim _Diagnosis1 As String = ""
        Public Property Diagnosis1() As String
            Get
                Return _Diagnosis1
            End Get
            Set(ByVal value As String)
                _Diagnosis1 = value
            End Set
        End Property
        Dim _Diagnosis2 As String = ""
        Public Property Diagnosis2() As String
            Get
                Return _Diagnosis2
            End Get
            Set(ByVal value As String)
                _Diagnosis2 = value
            End Set
        End Property
        Dim _Diagnosis3 As String = ""
        Public Property Diagnosis3() As String
            Get
                Return _Diagnosis3
            End Get
            Set(ByVal value As String)
                _Diagnosis3 = value
            End Set
        End Property
        Dim _Diagnosis4 As String = ""
        Public Property Diagnosis4() As String
            Get
                Return _Diagnosis4
            End Get
            Set(ByVal value As String)
                _Diagnosis4 = value
            End Set
        End Property
        Dim _Diagnosis5 As String = ""
        Public Property Diagnosis5() As String
            Get
                Return _Diagnosis5
            End Get
            Set(ByVal value As String)
                _Diagnosis5 = value
            End Set
        End Property
        Dim _Diagnosis6 As String = ""
        Public Property Diagnosis6() As String
            Get
                Return _Diagnosis6
            End Get
            Set(ByVal value As String)
                _Diagnosis6 = value
            End Set
        End Property
        Dim _CoPay As Decimal = 0
        Public Property CoPay() As Decimal
            Get
                Return _CoPay
            End Get
            Set(ByVal value As Decimal)
                _CoPay = value
            End Set
        End Property
        Dim _Transactions As String = ""
        Public Property Transactions() As String
            Get
                Return _Transactions
            End Get
            Set(ByVal value As String)
                _Transactions = value
            End Set
        End Property
        Dim _RefId As String = ""
        Public Property RefId() As String
            Get
                Return _RefId
            End Get
            Set(ByVal value As String)
                _RefId = value
            End Set
        End Property
        Dim _Miles As Double = 0.0
        Public Property Miles() As Double
            Get
                Return _Miles
            End Get
            Set(ByVal value As Double)
                _Miles = value
            End Set
        End Property
        ''' <summary>
        ''' Today is evaluated when each claim is constructed, so a new claim carries the local date
        ''' of its creation with a midnight time.
        ''' </summary>
        Dim _FileDate As Date = Today
        Public Property FileDate() As Date
            Get
                Return _FileDate
            End Get
            Set(ByVal value As Date)
                _FileDate = value
            End Set
        End Property
        Dim _TotalCharge As Decimal = 0
        Public Property TotalCharge() As Decimal
            Get
                Return _TotalCharge
            End Get
            Set(ByVal value As Decimal)
                _TotalCharge = value
            End Set
        End Property
        Dim _Status As String = ""
        Public Property Status() As String
            Get
                Return _Status
            End Get
            Set(ByVal value As String)
                _Status = value
            End Set
        End Property
        Dim _PickUpAddress As String = ""
        Public Property PickUpAddress() As String
            Get
                Return _PickUpAddress
            End Get
            Set(ByVal value As String)
                _PickUpAddress = value
            End Set
        End Property
        Dim _DropOffAddress As String = ""
        Public Property DropOffAddress() As String
            Get
                Return _DropOffAddress
            End Get
            Set(ByVal value As String)
                _DropOffAddress = value
            End Set
        End Property

        ''' <summary>
        ''' Snapshot copies filled by BeginEdit and read back by CancelEdit, one per property. A new
        ''' property needs its own Old_ field and a line in both methods, or a cancel will not undo
        ''' it.
        ''' </summary>
        Private Old_Id As Integer = 0
        Private Old_PAN As String = ""
        Private Old_FacilityCode As String = ""
        Private Old_RenderingCode As String = ""
        Private Old_InsurCode As String = ""
        Private Old_Diagnosis1 As String = ""
        Private Old_Diagnosis2 As String = ""
        Private Old_Diagnosis3 As String = ""
        Private Old_Diagnosis4 As String = ""
        Private Old_Diagnosis5 As String = ""
        Private Old_Diagnosis6 As String = ""
        Private Old_CoPay As Decimal = 0
        Private Old_Transactions As String = ""
        Private Old_RefId As String = ""
        Private Old_Miles As Double = 0
        Private Old_FileDate As Date = Today
        Private Old_TotalCharge As Decimal = 0
        Private Old_Status As String = ""
        ''' <summary>
        ''' These two start as Nothing rather than an empty string, but CancelEdit only reads them
        ''' after BeginEdit has assigned them, because of its IsEditing guard.
        ''' </summary>
        Private Old_PickUpAddress As String
        Private Old_DropOffAddress As String

        ''' <summary>
        ''' True from the first BeginEdit until EndEdit or CancelEdit; it keeps repeated BeginEdit
        ''' calls from overwriting the snapshot.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Grids may call BeginEdit more than once during a single row edit, and only the first
        ''' call takes the snapshot. Example: Status "A", BeginEdit, set "B", BeginEdit, set "C",
        ''' CancelEdit restores "A".
        ''' </summary>
        Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_PAN = _PAN
                Old_FacilityCode = _FacilityCode
                Old_RenderingCode = _RenderingCode
                Old_InsurCode = _InsurCode
                Old_Diagnosis1 = _Diagnosis1
                Old_Diagnosis2 = _Diagnosis2
                Old_Diagnosis3 = _Diagnosis3
                Old_Diagnosis4 = _Diagnosis4
                Old_Diagnosis5 = _Diagnosis5
                Old_Diagnosis6 = _Diagnosis6
                Old_CoPay = _CoPay
                Old_Transactions = _Transactions
                Old_RefId = _RefId
                Old_Miles = _Miles
                Old_FileDate = _FileDate
                Old_TotalCharge = _TotalCharge
                Old_Status = _Status
                Old_PickUpAddress = _PickUpAddress
                Old_DropOffAddress = _DropOffAddress
            End If
        End Sub

        Sub CancelEdit() Implements IEditableObject.CancelEdit
            ' With no open edit there is no snapshot, so a stray CancelEdit leaves the claim
            ' untouched.
            If Not IsEditing Then Return
            _Id = Old_Id
            _PAN = Old_PAN
            _FacilityCode = Old_FacilityCode
            _RenderingCode = Old_RenderingCode
            _InsurCode = Old_InsurCode
            _Diagnosis1 = Old_Diagnosis1
            _Diagnosis2 = Old_Diagnosis2
            _Diagnosis3 = Old_Diagnosis3
            _Diagnosis4 = Old_Diagnosis4
            _Diagnosis5 = Old_Diagnosis5
            _Diagnosis6 = Old_Diagnosis6
            _CoPay = Old_CoPay
            _Transactions = Old_Transactions
            _RefId = Old_RefId
            _Miles = Old_Miles
            _FileDate = Old_FileDate
            _TotalCharge = Old_TotalCharge
            _Status = Old_Status
            _PickUpAddress = Old_PickUpAddress
            _DropOffAddress = Old_DropOffAddress
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Accepts the current values by closing the session; the stale Old_ copies are replaced at
        ''' the next BeginEdit.
        ''' </summary>
        Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False

        End Sub

        ''' <summary>
        ''' Plain data holder with public fields and no edit support; both dates start at the same
        ''' fixed date, and the amounts and count start at zero.
        ''' </summary>
        Class Transaction
            Public Id As Integer
            Public SerivceFrom As New Date(1899, 12, 30)
            Public ServiceTo As New Date(1899, 12, 30)
            Public Diagnosis1Ptr As Boolean = False
            Public Diagnosis2Ptr As Boolean = False
            Public Diagnosis3Ptr As Boolean = False
            Public Diagnosis4Ptr As Boolean = False
            Public Diagnosis5Ptr As Boolean = False
            Public Diagnosis6Ptr As Boolean = False
            Public Modifier1Code As String = ""
            Public Modifier2Code As String = ""
            Public Modifier3Code As String = ""
            Public Modifier4Code As String = ""
            Public ProcedureCode As String = ""
            Public Units As Decimal = 0
            Public UnitCharge As Decimal = 0
            Public PatientCount As Integer = 0
        End Class

        Class TransportAddress
            Public Id As Integer = 0
            Public RefId As String = ""
            Public Desc As String = ""
            Public Address1 As String = ""
            Public Address2 As String = ""
            Public City As String = ""
            Public State As String = ""
            Public Zip As String = ""
            Public IsPatientAddress As Boolean = False
            Public IsNoAddress As Boolean = False
        End Class
    End Class

    ''' <summary>
    ''' Keeps list-change events on; the Reset raised in ApplySortCore and the ResetItem call in
    ''' RefreshItem rely on them to reach bound views.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Appends at the end. Nothing re-sorts the list, so after a sort, new claims sit last while
    ''' IsSortedCore still reports True.
    ''' </summary>
    Public Sub AddClaim()
        Dim oItem As New drClaim
        Me.Add(oItem)
    End Sub

    ''' <summary>
    ''' Adds the claim as given, with no check for a duplicate Id, so RemoveById may later remove
    ''' several claims at once.
    ''' </summary>
    Public Sub AddClaim(oClaim As drClaim)
        Me.Add(oClaim)
    End Sub

    ''' <summary>
    ''' Last item in the current order, which after a sort is the last in sort order, not the
    ''' newest; Nothing when the list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drClaim
        Get
            If (Me.Count > 0) Then
                Return Me(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Raises ItemChanged for the first claim with a matching Id so bound controls repaint it;
    ''' later duplicates are not refreshed, and an unknown Id does nothing.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For idx As Integer = 0 To Me.Count - 1
            Dim item As drClaim = Me(idx)
            If (item.Id = nId) Then
                Me.ResetItem(idx)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes every claim with the given Id and returns whether any was removed.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim bRemoved As Boolean = False
        ' Walking from the end keeps the indices of unvisited items valid after RemoveAt. Example:
        ' Ids 5, 7, 5 with nId 5 removes index 2, then index 0, leaving 7 and returning True.
        For idx As Integer = Me.Count - 1 To 0 Step -1
            Dim item As drClaim = Me(idx)
            If (item.Id = nId) Then
                Me.RemoveAt(idx)
                bRemoved = True
            End If
        Next
        Return bRemoved
    End Function
End Class
