' Holds provider records in a BindingList that bound controls can edit, extend, shrink and sort. A
' sort request passes the chosen property and direction to drComparer. The backing List is then
' reordered in place and a Reset event is raised. Each drProvider keeps a second set of Old_
' fields that BeginEdit fills once per edit and CancelEdit copies back, which gives a grid
' row-level undo. The list helpers at the end work by the provider's Id through linear scans.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel

''' <summary>
''' The nested drProvider type is the row; this outer list stores the sort state and the Id-based
''' helpers.
''' </summary>
Public Class blProviders
    Inherits BindingList(Of blProviders.drProvider)

#Region "Sort"

    ''' <summary>
    ''' Written only by ApplySortCore. RemoveSortCore resets m_Sorted alone, so the last direction
    ''' and property remain readable.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Called by BindingList.AddNew when a bound control starts a new row. The provider is added
    ''' before being returned, and it carries Id 0 and empty strings.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim newobj As New drProvider
        Me.Add(newobj)

        Return newobj

    End Function

    ''' <summary>
    ''' A separate public property that always returns True; it is declared without Overrides.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The sort is done in place on the stored List, and the earlier order is discarded. Providers
    ''' added later go to the end unsorted, while IsSortedCore stays True.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' The cast succeeds only when the backing collection is a List(Of drProvider). Otherwise
        ' no sort happens and m_Sorted becomes False.
        Dim items As List(Of drProvider) = TryCast(Me.Items, List(Of drProvider))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As New drComparer(Of drProvider)(prop, direction)
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If
        ' A Reset with index -1 makes every bound view reload all rows, which is needed because
        ' any row may have changed position.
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
    ''' Leaves the current order untouched, since nothing records the order from before the sort.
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
#End Region


    ''' <summary>
    ''' Allows editing, adding and removing through bound controls, and turns on ListChanged events
    ''' for changes made through the list.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' A provider row whose setters only assign fields, with no change events. Edits therefore
    ''' reach bound views only through RefreshItem or a list Reset.
    ''' </summary>
    Public Class drProvider
        Implements IEditableObject

        Private _Id As Integer = 0
        Private _LastName As String = ""
        Private _MiddleName As String = ""
        Private _FirstName As String = ""
        Private _Address1 As String = ""
        Private _Address2 As String = ""
        Private _City As String = ""
        Private _State As String = ""
        Private _Zip As String = ""
        Private _ZipExt As String = ""
        Private _Cell As String = ""
        Private _Code As String = ""
        Private _Fax As String = ""
        Private _License As String = ""
        Private _Phone As String = ""
        Private _Taxid As String = ""
        Private _Title As String = ""
        Private _NPI As String = ""
        Private _CommercialID As String = ""
        ''' <summary>
        ''' A new provider starts as a rendering provider, and its Old_ copy also starts True.
        ''' </summary>
        Private _IsRenderingProvider As Boolean = True
        Private _FacilityCode As String = ""
        Private _BillingNPI As String = ""
        Private _ServiceTypeCode As String = ""

        Public Property ServiceTypeCode As String
            Get
                Return _ServiceTypeCode
            End Get
            Set(ByVal Value As String)
                _ServiceTypeCode = Value
            End Set
        End Property

        Public Property BillingNPI() As String
            Get
                Return _BillingNPI
            End Get
            Set(ByVal Value As String)
                _BillingNPI = Value
            End Set
        End Property


        Public Property FacilityCode() As String
            Get
                Return _FacilityCode
            End Get
            Set(ByVal Value As String)
                _FacilityCode = Value
            End Set
        End Property
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property
        Public Property LastName() As String
            Get
                Return _LastName
            End Get
            Set(ByVal Value As String)
                _LastName = Value
            End Set
        End Property
        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal Value As String)
                _FirstName = Value
            End Set
        End Property
        Public Property MiddleName() As String
            Get
                Return _MiddleName
            End Get
            Set(ByVal Value As String)
                _MiddleName = Value
            End Set
        End Property
        Public Property Address1() As String
            Get
                Return _Address1
            End Get
            Set(ByVal Value As String)
                _Address1 = Value
            End Set
        End Property
        Public Property Address2() As String
            Get
                Return _Address2
            End Get
            Set(ByVal Value As String)
                _Address2 = Value
            End Set
        End Property
        Public Property City() As String
            Get
                Return _City
            End Get
            Set(ByVal Value As String)
                _City = Value
            End Set
        End Property
        Public Property State() As String
            Get
                Return _State
            End Get
            Set(ByVal Value As String)
                _State = Value
            End Set
        End Property
        Public Property Zip() As String
            Get
                Return _Zip
            End Get
            Set(ByVal Value As String)
                _Zip = Value
            End Set
        End Property
        Public Property ZipExt() As String
            Get
                Return _ZipExt
            End Get
            Set(ByVal Value As String)
                _ZipExt = Value
            End Set
        End Property
        Public Property Cell() As String
            Get
                Return _Cell
            End Get
            Set(ByVal Value As String)
                _Cell = Value
            End Set
        End Property
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal Value As String)
                _Code = Value
            End Set
        End Property
        Public Property Fax() As String
            Get
                Return _Fax
            End Get
            Set(ByVal Value As String)
                _Fax = Value
            End Set
        End Property
        Public Property License() As String
            Get
                Return _License
            End Get
            Set(ByVal Value As String)
                _License = Value
            End Set
        End Property
        Public Property Phone() As String
            Get
                Return _Phone
            End Get
            Set(ByVal Value As String)
                _Phone = Value
            End Set
        End Property
        Public Property Taxid() As String
            Get
                Return _Taxid
            End Get
            Set(ByVal Value As String)
                _Taxid = Value
            End Set
        End Property
        Public Property Title() As String
            Get
                Return _Title
            End Get
            Set(ByVal Value As String)
                _Title = Value
            End Set
        End Property
        Public Property NPI() As String
            Get
                Return _NPI
            End Get
            Set(ByVal Value As String)
                _NPI = Value
            End Set
        End Property
        Public Property CommercialID() As String
            Get
                Return _CommercialID
            End Get
            Set(ByVal Value As String)
                _CommercialID = Value
            End Set
        End Property
        Public Property IsRenderingProvider() As Boolean
            Get
                Return _IsRenderingProvider
            End Get
            Set(ByVal Value As Boolean)
                _IsRenderingProvider = Value
            End Set
        End Property


        ''' <summary>
        ''' Snapshot used by CancelEdit. Most string snapshots have no initializer, so a CancelEdit
        ''' before any BeginEdit sets those fields to Nothing. The exceptions are ZipExt,
        ''' FacilityCode, BillingNPI and ServiceTypeCode, which return to "".
        ''' </summary>
        Private Old_Id As Integer
        Private Old_LastName As String
        Private Old_MiddleName As String
        Private Old_FirstName As String
        Private Old_Address1 As String
        Private Old_Address2 As String
        Private Old_City As String
        Private Old_State As String
        Private Old_Zip As String
        Private Old_ZipExt As String = ""
        Private Old_Cell As String
        Private Old_Code As String
        Private Old_Fax As String
        Private Old_License As String
        Private Old_Phone As String
        Private Old_Taxid As String
        Private Old_Title As String
        Private Old_NPI As String
        Private Old_CommercialID As String
        Private Old_IsRenderingProvider As Boolean = True
        Private Old_FacilityCode As String = ""
        Private Old_BillingNPI As String = ""
        Private Old_ServiceTypeCode As String = ""

        ''' <summary>
        ''' Set by the first BeginEdit and cleared by EndEdit or CancelEdit.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Only the first call of an edit takes the snapshot. Repeated BeginEdit calls from a grid
        ''' therefore keep the values from before the edit. Example: City "A", BeginEdit, set "B",
        ''' BeginEdit, CancelEdit restores "A".
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_BillingNPI = _BillingNPI
                Old_Address1 = _Address1
                Old_Address2 = _Address2
                Old_City = _City
                Old_FirstName = _FirstName
                Old_Id = _Id
                Old_LastName = _LastName
                Old_MiddleName = _MiddleName
                Old_State = _State
                Old_Zip = _Zip
                Old_ZipExt = _ZipExt
                Old_Cell = _Cell
                Old_Code = _Code
                Old_Fax = _Fax
                Old_License = _License
                Old_Phone = _Phone
                Old_Taxid = _Taxid
                Old_Title = _Title
                Old_NPI = _NPI
                Old_CommercialID = _CommercialID
                Old_FacilityCode = _FacilityCode
                Old_IsRenderingProvider = _IsRenderingProvider
                Old_ServiceTypeCode = _ServiceTypeCode
            End If
        End Sub

        ''' <summary>
        ''' Restores all snapshot fields whether or not an edit is open, and then closes the edit.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Address1 = Old_Address1
            _Address2 = Old_Address2
            _City = Old_City
            _FirstName = Old_FirstName
            _Id = Old_Id
            _LastName = Old_LastName
            _MiddleName = Old_MiddleName
            _State = Old_State
            _Zip = Old_Zip
            _ZipExt = Old_ZipExt
            _Cell = Old_Cell
            _Code = Old_Code
            _Fax = Old_Fax
            _License = Old_License
            _Phone = Old_Phone
            _Taxid = Old_Taxid
            _Title = Old_Title
            _NPI = Old_NPI
            _CommercialID = Old_CommercialID
            _FacilityCode = Old_FacilityCode
            _BillingNPI = Old_BillingNPI
            _IsRenderingProvider = Old_IsRenderingProvider
            _ServiceTypeCode = Old_ServiceTypeCode
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Accepts the current values and clears the flag, so a later BeginEdit takes a new
        ''' snapshot.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class

    ''' <summary>
    ''' Appends a provider with default values and Id 0.
    ''' </summary>
    Public Sub AddProvider()
        Me.Add(New drProvider)
    End Sub

    Public Sub AddProvider(ByVal oProvider As drProvider)
        Me.Add(oProvider)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drProvider
        Get
            If Me.Count > 0 Then Return Me.Item(Me.Count - 1) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only the first provider with a matching Id is reset, which raises ItemChanged for its index.
    ''' An Id that is not present changes nothing.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                ResetItem(i)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Iterates from the end so each RemoveAt leaves the indices still to be checked unchanged, and
    ''' removes every provider carrying nId. Example: Ids [2, 2, 9] with nId 2 removes index 1, then
    ''' index 0, leaving [9].
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then
                Me.RemoveAt(i)
                Continue For
            End If
        Next

        ' Always True, even when no provider had the Id.
        Return True
    End Function

End Class
