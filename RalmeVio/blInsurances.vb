' Keeps insurance records in a sortable BindingList for data-bound controls. blInsurances supplies
' new rows, sorts in place through drComparer and raises a Reset afterwards, and finds rows by Id
' to refresh or remove them. Each drInsurance snapshots its fields in BeginEdit so that CancelEdit
' can restore them and EndEdit can keep them, which makes BeginEdit a required first step of any
' edit that might be cancelled.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports ExtAPI

Public Class blInsurances
    Inherits BindingList(Of drInsurance)

    ''' <summary>
    ''' Read back by the IsSortedCore, SortDirectionCore and SortPropertyCore overrides.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Called by AddNew; the new row is in the list before the user commits it, and the base class
    ''' can take it out again on CancelNew.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim nitem As New drInsurance
        Me.Add(nitem)
        Return nitem
    End Function

    ''' <summary>
    ''' Not an override of the base class, so IBindingList callers do not see this value.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As _
        System.ComponentModel.PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Succeeds because the parameterless base constructor backs the list with a List(Of
        ' drInsurance). If it failed, nothing would be sorted and the stored property and
        ' direction would stay unchanged.
        Dim items As List(Of drInsurance) = TryCast(Me.Items, _
                                                     List(Of drInsurance))

        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As New drComparer(Of drInsurance)(prop, direction)
            items.Sort(pc)

            m_Sorted = True
        Else
            m_Sorted = False
        End If

        ' Sorting the inner list raises no per-item events, so this single Reset tells bound views
        ' to reload everything.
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
    ''' Leaves the items in their sorted order and raises no event; only IsSortedCore changes.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub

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
    ''' One insurance row. Its setters raise no change events, so RefreshItem is how code-side edits
    ''' reach bound views.
    ''' </summary>
    Public Class drInsurance
        Implements IEditableObject
        ''' <summary>
        ''' Starts at 0 for every new row, so rows not yet given an Id all match RefreshItem(0) and
        ''' RemoveById(0).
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
        Dim _Address1 As String = ""
        Public Property Address1() As String
            Get
                Return _Address1
            End Get
            Set(ByVal value As String)
                _Address1 = value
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
        Dim _City As String = ""
        Public Property City() As String
            Get
                Return _City
            End Get
            Set(ByVal value As String)
                _City = value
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
        Dim _State As String = ""
        Public Property State() As String
            Get
                Return _State
            End Get
            Set(ByVal value As String)
                _State = value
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
        Dim _PayorId As String = ""
        Public Property PayorId() As String
            Get
                Return _PayorId
            End Get
            Set(ByVal value As String)
                _PayorId = value
            End Set
        End Property
        Dim _BillingType As String = ""
        Public Property BillingType() As String
            Get
                Return _BillingType
            End Get
            Set(ByVal value As String)
                _BillingType = value
            End Set
        End Property

        ''' <summary>
        ''' One snapshot per property; a new property needs an Old_ field and a line in both
        ''' BeginEdit and CancelEdit.
        ''' </summary>
        Private Old_Id As Integer = 0
        Private Old_Code As String = ""
        Private Old_Name As String = ""
        Private Old_Address1 As String = ""
        Private Old_Address2 As String = ""
        Private Old_City As String = ""
        Private Old_Zip As String = ""
        Private Old_ZipExt As String = ""
        Private Old_State As String = ""
        Private Old_Country As String = ""
        Private Old_PayorId As String = ""
        Private Old_BillingType As String = ""

        ''' <summary>
        ''' Keeps a second BeginEdit within the same edit from replacing the first snapshot.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Only the first call of an edit copies the values, so a cancel returns to the state
        ''' before the whole edit.
        ''' </summary>
        Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_Address1 = _Address1
                Old_Address2 = _Address2
                Old_City = _City
                Old_Zip = _Zip
                Old_ZipExt = _ZipExt
                Old_State = _State
                Old_Country = _Country
                Old_PayorId = _PayorId
                Old_BillingType = _BillingType
            End If
        End Sub

        ''' <summary>
        ''' Restores from the Old_ fields without checking IsEditing, so it relies on BeginEdit
        ''' having filled them for this edit.
        ''' </summary>
        Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _Address1 = Old_Address1
            _Address2 = Old_Address2
            _City = Old_City
            _Zip = Old_Zip
            _ZipExt = Old_ZipExt
            _State = Old_State
            _Country = Old_Country
            _PayorId = Old_PayorId
            _BillingType = Old_BillingType
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the current values; the Old_ copies are refreshed by the next BeginEdit.
        ''' </summary>
        Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub

    End Class


    ''' <summary>
    ''' Keeps list-change events on, which the sort Reset and RefreshItem depend on.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' The new row has Id 0 and is appended at the end, even when the list was sorted.
    ''' </summary>
    Public Sub AddInsur()
        Dim oItem As New drInsurance
        Me.Add(oItem)
    End Sub

    ''' <summary>
    ''' No duplicate-Id check is made here.
    ''' </summary>
    Public Sub AddInsur(oPat As drInsurance)
        Me.Add(oPat)
    End Sub

    ''' <summary>
    ''' Nothing when empty; after a sort, this is the last item in sort order.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drInsurance
        Get
            If (Me.Count > 0) Then
                Return Me(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Resets only the first row with a matching Id; does nothing if none matches.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For idx As Integer = 0 To Me.Count - 1
            Dim item As drInsurance = Me(idx)
            If (item.Id = nId) Then
                Me.ResetItem(idx)
                Return
            End If
        Next
    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim bRemoved As Boolean = False
        ' Runs backwards so RemoveAt does not shift rows not yet checked, removing every
        ' duplicate. Example: Ids 3, 3 removes index 1, then index 0.
        For idx As Integer = Me.Count - 1 To 0 Step -1
            Dim item As drInsurance = Me(idx)
            If (item.Id = nId) Then
                Me.RemoveAt(idx)
                bRemoved = True
            End If
        Next
        Return bRemoved
    End Function
End Class
