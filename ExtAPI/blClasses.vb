' Declares five bindable lists, for service places, service types, procedure codes, revenue codes
' and HPPS codes, each a BindingList of its own nested row class. Every list follows one pattern:
' AddNewCore creates and appends a blank row, ApplySortCore reorders the inner List in place with
' a drComparer and then raises a Reset, and helpers find rows by Id to refresh or remove them.
' Each row class keeps a snapshot of its fields for IEditableObject, taken on the first BeginEdit
' and restored by CancelEdit. Rows raise no property-change events, so edits made in code reach
' bound controls only through RefreshItem.
Imports System.ComponentModel

''' <summary>
''' Bindable list of drServicePlace rows; the constructor opens it to adding, editing and removing,
''' and the overrides below give it in-place sorting.
''' </summary>
Public Class blServicePlaces
    ' Embedded Class
    Inherits System.ComponentModel.BindingList(Of drServicePlace)

    ' Add Implementations
    Protected Overrides Function AddNewCore() As Object
        ' BindingList.AddNew calls this override; the row is appended before it is returned, so
        ' the index AddNew records points at it, and CancelNew on that index removes it again.
        Dim oItem As New drServicePlace()

        Me.Add(oItem)
        Return oItem

    End Function

    ' Add Change Notificaton
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            ' An ordinary public property that always returns True; it does not override
            ' BindingList's own change-notification member, so only code reading it by this name
            ' sees it.
            Return True
        End Get
    End Property

    ' Implement Sorting
    Private m_Sorted As Boolean = False
    ''' <summary>
    ''' Last sort property and direction, handed back by SortPropertyCore and SortDirectionCore;
    ''' before any sort they are Nothing and Ascending, the enum's zero value.
    ''' </summary>
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Me.Items is the inner list the BindingList wraps; the parameterless constructor makes it
        ' a List(Of drServicePlace), so the cast succeeds and Sort can reorder it in place.
        Dim items As List(Of drServicePlace) = TryCast(Me.Items, List(Of drServicePlace))

        ' Sort if source supports underlying source
        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            ' List.Sort is not stable, so rows whose sort keys are equal may change places from
            ' one sort to the next.
            Dim drCom As drComparer(Of drServicePlace) = New drComparer(Of drServicePlace)(prop, direction)
            items.Sort(drCom)
            Me.m_Sorted = True
        Else
            ' If the inner list is not a List, nothing is reordered and the list reports itself
            ' unsorted.
            Me.m_Sorted = False
        End If

        ' Sorting the inner list raises no per-row events, so a single Reset tells bound controls
        ' to reload every row; it is raised even when no sort took place.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            ' Returning True lets a bound grid offer column sorting, which reaches this class
            ' through ApplySortCore.
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return Me.m_Sorted

        End Get
    End Property

    Protected Overrides Sub RemoveSortCore()
        ' Clears only the flag: rows keep their sorted order, the saved property and direction
        ' remain, and no ListChanged event is raised.
        Me.m_Sorted = False

    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return Me.m_SortDirection

        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    ' Our Main BindingList Constructor
    Public Sub New()
        ' AllowNew lets bound grids show a new-row line that calls AddNew, and
        ' RaiseListChangedEvents keeps Add, RemoveAt and ResetItem reporting to bound controls.
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub

    ' Actual ServicePlace
    Public Class drServicePlace
        Implements System.ComponentModel.IEditableObject
        ''' <summary>
        ''' Current values; strings start empty rather than Nothing, so a blank row from AddNew or
        ''' AddServicePlace has Id 0 and empty Code and Name.
        ''' </summary>
        Private _Id As Integer = 0
        Private _Code As String = ""
        Private _Name As String = ""

        ''' <summary>
        ''' Snapshot saved by BeginEdit and restored by CancelEdit; until the first BeginEdit the
        ''' strings are Nothing and Old_Id is 0.
        ''' </summary>
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String

        ''' <summary>
        ''' True from the first BeginEdit until EndEdit or CancelEdit, so repeated BeginEdit calls
        ''' cannot overwrite the snapshot.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Setters only store the value and raise no event, so a change made in code shows in bound
        ''' controls only after RefreshItem or a list reset.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me._Id

            End Get
            Set(ByVal value As Integer)
                Me._Id = value

            End Set
        End Property

        Public Property Code() As String
            Get
                Return Me._Code

            End Get
            Set(ByVal value As String)
                Me._Code = value

            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me._Name

            End Get
            Set(ByVal value As String)
                Me._Name = value

            End Set
        End Property

        ' Implement IEditable
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            ' Only the first BeginEdit of an edit saves values: if Code changes from A to B and
            ' BeginEdit runs again, the snapshot still holds A, so CancelEdit returns to A.
            If IsEditing = False Then
                IsEditing = True

                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name

            End If

        End Sub

        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Restores the snapshot whether or not an edit is open; with no earlier BeginEdit it
            ' sets Code and Name to Nothing and Id to 0.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            IsEditing = False

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            ' Keeps the current values and clears the flag, so the next BeginEdit takes a fresh
            ' snapshot.
            IsEditing = False

        End Sub

    End Class

    ' Add by default one blank field
    Public Sub AddServicePlace()
        ' Appends a row with Id 0 and empty strings; Add raises ItemAdded to bound controls.
        Dim oServicePlace As New drServicePlace()
        Me.Add(oServicePlace)

    End Sub

    Public Sub AddServicePlace(ByVal oServicePlace As drServicePlace)
        Me.Add(oServicePlace)

    End Sub

    Public ReadOnly Property ItemLast() As drServicePlace
        Get
            ' Returns Nothing for an empty list rather than throwing, so callers must test the
            ' result.
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub RefreshItem(ByVal nId As Integer)
        Dim nIndex As Integer
        ' Scans from the front and stops at the first row with that Id, where ResetItem raises
        ' ItemChanged; with duplicate Ids only the first is refreshed, and an unknown Id does
        ' nothing.
        For nIndex = 0 To Me.Count - 1
            If Me.Item(nIndex).Id = nId Then
                Me.ResetItem(nIndex)
                Exit Sub
            End If

        Next

    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim nIndex As Integer
        ' Walks backwards so each RemoveAt shifts only rows already checked; with Ids 5, 7, 5 and
        ' nId 5 it removes index 2, then index 0, leaving only 7.
        For nIndex = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If

        Next
        ' Returns True whether or not any row matched.
        Return True

    End Function

End Class

''' <summary>
''' Same list pattern as blServicePlaces, holding drServiceType rows with Id, Code and Name.
''' </summary>
Public Class blServiceTypes
    ' Embedded Class
    Inherits System.ComponentModel.BindingList(Of drServiceType)

    ' Add Implementations
    Protected Overrides Function AddNewCore() As Object
        ' The row is added before it is returned, so AddNew can record its index for a later
        ' CancelNew.
        Dim oItem As New drServiceType()

        Me.Add(oItem)
        Return oItem

    End Function

    ' Add Change Notificaton
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ' Implement Sorting
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' The cast succeeds for the List that the parameterless constructor creates; any other
        ' inner list leaves the order unchanged.
        Dim items As List(Of drServiceType) = TryCast(Me.Items, List(Of drServiceType))

        ' Sort if source supports underlying source
        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            ' Because List.Sort is unstable, service types with equal keys may swap order between
            ' sorts.
            Dim drCom As drComparer(Of drServiceType) = New drComparer(Of drServiceType)(prop, direction)
            items.Sort(drCom)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' One Reset stands in for the per-row events that sorting the inner List in place never
        ' raises.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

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
        ' Rows stay in their last sorted order; only IsSortedCore changes.
        Me.m_Sorted = False

    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return Me.m_SortDirection

        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    ' Our Main BindingList Constructor
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub

    ' Actual ServiceType
    Public Class drServiceType
        Implements System.ComponentModel.IEditableObject
        ''' <summary>
        ''' A new row starts with Id 0 and empty Code and Name.
        ''' </summary>
        Private _Id As Integer = 0
        Private _Code As String = ""
        Private _Name As String = ""

        ''' <summary>
        ''' Snapshot strings stay Nothing until the first BeginEdit fills them.
        ''' </summary>
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String

        Private IsEditing As Boolean = False

        Public Property Id() As Integer
            Get
                Return Me._Id

            End Get
            Set(ByVal value As Integer)
                Me._Id = value

            End Set
        End Property

        Public Property Code() As String
            Get
                Return Me._Code

            End Get
            Set(ByVal value As String)
                Me._Code = value

            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me._Name

            End Get
            Set(ByVal value As String)
                Me._Name = value

            End Set
        End Property

        ' Implement IEditable
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            ' A repeated BeginEdit during one edit keeps the first snapshot.
            If IsEditing = False Then
                IsEditing = True

                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name

            End If

        End Sub

        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' With no earlier BeginEdit, this restores Id 0 and Nothing strings.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            IsEditing = False

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            ' Current values stay; the next BeginEdit takes a new snapshot.
            IsEditing = False

        End Sub

    End Class

    ' Add by default one blank field
    Public Sub AddServiceType()
        Dim oServiceType As New drServiceType()
        Me.Add(oServiceType)

    End Sub

    Public Sub AddServiceType(ByVal oServiceType As drServiceType)
        Me.Add(oServiceType)

    End Sub

    Public ReadOnly Property ItemLast() As drServiceType
        Get
            ' Nothing is returned for an empty list.
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub RefreshItem(ByVal nId As Integer)
        Dim nIndex As Integer
        ' Only the first row with a matching Id is refreshed.
        For nIndex = 0 To Me.Count - 1
            If Me.Item(nIndex).Id = nId Then
                Me.ResetItem(nIndex)
                Exit Sub
            End If

        Next

    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim nIndex As Integer
        ' The backward walk removes every matching row without skipping any after a removal.
        For nIndex = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If

        Next
        Return True

    End Function

End Class

''' <summary>
''' Same list pattern for drProcedureCode rows, which add a shortcut, two modifier ids, units,
''' dollars and a summary to Id, Code and Name.
''' </summary>
Public Class blProcedureCodes
    ' Embedded Class
    Inherits System.ComponentModel.BindingList(Of drProcedureCode)

    ' Add Implementations
    Protected Overrides Function AddNewCore() As Object
        ' Appended before return so AddNew can track the new row's index.
        Dim oItem As New drProcedureCode()

        Me.Add(oItem)
        Return oItem

    End Function

    ' Add Change Notificaton
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ' Implement Sorting
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' The parameterless constructor makes the inner list a List, so in-place sorting applies.
        Dim items As List(Of drProcedureCode) = TryCast(Me.Items, List(Of drProcedureCode))

        ' Sort if source supports underlying source
        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim drCom As drComparer(Of drProcedureCode) = New drComparer(Of drProcedureCode)(prop, direction)
            items.Sort(drCom)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' The Reset is raised even if nothing was sorted, so bound controls always reload.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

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
        ' Rows keep their current order; only the flag is cleared.
        Me.m_Sorted = False

    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return Me.m_SortDirection

        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    ' Our Main BindingList Constructor
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub

    ' Actual ProcedureCode
    Public Class drProcedureCode
        Implements System.ComponentModel.IEditableObject
        ''' <summary>
        ''' Nine current fields; BeginEdit copies each of them and CancelEdit restores each of them,
        ''' so a new field must be added to both to take part in undo.
        ''' </summary>
        Private _Id As Integer = 0
        Private _Code As String = ""
        Private _Name As String = ""
        Private _ShortCut As String = ""
        Private _IdModif As Integer = 0
        Private _IdModif2 As Integer = 0
        Private _Unit As Decimal = 0
        Private _Dollars As Decimal = 0
        Private _Summary As String = ""

        ''' <summary>
        ''' Old_Code, Old_Name and Old_ShortCut start as Nothing, while the other snapshot fields
        ''' start at zero or empty.
        ''' </summary>
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String
        Private Old_ShortCut As String
        ''' <summary>
        ''' Because of these starting values, a CancelEdit with no earlier BeginEdit resets the
        ''' numbers to zero and Summary to empty, but Code, Name and ShortCut to Nothing.
        ''' </summary>
        Private Old_IdModif As Integer = 0
        Private Old_IdModif2 As Integer = 0
        Private Old_Unit As Decimal = 0
        Private Old_Dollars As Decimal = 0
        Private Old_Summary As String = ""

        Private IsEditing As Boolean = False

        Public Property Summary() As String
            Get
                Return Me._Summary
            End Get
            Set(ByVal value As String)
                Me._Summary = value
            End Set
        End Property

        Public Property Id() As Integer
            Get
                Return Me._Id

            End Get
            Set(ByVal value As Integer)
                Me._Id = value

            End Set
        End Property

        Public Property Code() As String
            Get
                Return Me._Code

            End Get
            Set(ByVal value As String)
                Me._Code = value

            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me._Name

            End Get
            Set(ByVal value As String)
                Me._Name = value

            End Set
        End Property

        Public Property ShortCut() As String
            Get
                Return Me._ShortCut

            End Get
            Set(ByVal value As String)
                Me._ShortCut = value

            End Set
        End Property

        Public Property IdModif() As Integer
            Get
                Return Me._IdModif

            End Get
            Set(ByVal value As Integer)
                Me._IdModif = value

            End Set
        End Property

        Public Property IdModif2() As Integer
            Get
                Return Me._IdModif2

            End Get
            Set(ByVal value As Integer)
                Me._IdModif2 = value

            End Set
        End Property

        Public Property Unit() As Decimal
            Get
                Return Me._Unit

            End Get
            Set(ByVal value As Decimal)
                Me._Unit = value

            End Set
        End Property

        Public Property Dollars() As Decimal
            Get
                Return Me._Dollars

            End Get
            Set(ByVal value As Decimal)
                Me._Dollars = value

            End Set
        End Property

        ' Implement IEditable
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            ' Summary is saved with the other eight fields, so CancelEdit undoes a summary change
            ' as well.
            If IsEditing = False Then
                IsEditing = True

                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_Summary = _Summary
                Old_ShortCut = _ShortCut
                Old_IdModif = _IdModif
                Old_IdModif2 = _IdModif2
                Old_Unit = _Unit
                Old_Dollars = _Dollars

            End If

        End Sub

        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Every field is restored even when no edit is open.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _Summary = Old_Summary
            _ShortCut = Old_ShortCut
            _IdModif = Old_IdModif
            _IdModif2 = Old_IdModif2
            _Unit = Old_Unit
            _Dollars = Old_Dollars
            IsEditing = False

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False

        End Sub

    End Class

    ' Add by default one blank field
    Public Sub AddProcedureCode()
        Dim oProc As New drProcedureCode()
        ' Appends a blank row with zero amounts and empty strings.
        Me.Add(oProc)

    End Sub

    ''' <summary>
    ''' Adds the caller's row as given, unlike AddProcedureCode, which builds a blank one.
    ''' </summary>
    Public Sub AddAddProcedureCode(ByVal oProc As drProcedureCode)
        Me.Add(oProc)

    End Sub

    Public ReadOnly Property ItemLast() As drProcedureCode
        Get
            If Me.Count > 0 Then
                ' Nothing is returned for an empty list.
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub RefreshItem(ByVal nId As Integer)
        Dim nIndex As Integer
        For nIndex = 0 To Me.Count - 1
            ' Only the first row with a matching Id is refreshed; an unknown Id does nothing.
            If Me.Item(nIndex).Id = nId Then
                Me.ResetItem(nIndex)
                Exit Sub
            End If

        Next

    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim nIndex As Integer
        ' Every row with a matching Id is removed, and True is returned even when none matched.
        For nIndex = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If

        Next
        Return True

    End Function

End Class

''' <summary>
''' Same list pattern for drRevenue rows with Id, Code, Name and ShortCut.
''' </summary>
Public Class blRevenues
    ' Embedded Class
    Inherits System.ComponentModel.BindingList(Of drRevenue)

    ' Add Implementations
    Protected Overrides Function AddNewCore() As Object
        ' Added before return so AddNew can record the new row's index.
        Dim oItem As New drRevenue()

        Me.Add(oItem)
        Return oItem

    End Function

    ' Add Change Notificaton
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ' Implement Sorting
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' The parameterless constructor makes the inner list a List, so this cast succeeds.
        Dim items As List(Of drRevenue) = TryCast(Me.Items, List(Of drRevenue))

        ' Sort if source supports underlying source
        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim drCom As drComparer(Of drRevenue) = New drComparer(Of drRevenue)(prop, direction)
            items.Sort(drCom)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' Bound controls reload every revenue row after a sort request.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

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
        ' The list keeps its order; only IsSortedCore changes.
        Me.m_Sorted = False

    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return Me.m_SortDirection

        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    ' Our Main BindingList Constructor
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub

    ' Actual Revenue
    Public Class drRevenue
        Implements System.ComponentModel.IEditableObject
        ''' <summary>
        ''' A new revenue row starts with Id 0 and empty strings.
        ''' </summary>
        Private _Id As Integer = 0
        Private _Code As String = ""
        Private _Name As String = ""
        Private _ShortCut As String = ""

        ''' <summary>
        ''' These snapshot strings remain Nothing until BeginEdit first runs.
        ''' </summary>
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String
        Private Old_ShortCut As String

        Private IsEditing As Boolean = False

        Public Property Id() As Integer
            Get
                Return Me._Id

            End Get
            Set(ByVal value As Integer)
                Me._Id = value

            End Set
        End Property

        Public Property Code() As String
            Get
                Return Me._Code

            End Get
            Set(ByVal value As String)
                Me._Code = value

            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me._Name

            End Get
            Set(ByVal value As String)
                Me._Name = value

            End Set
        End Property

        Public Property ShortCut() As String
            Get
                Return Me._ShortCut

            End Get
            Set(ByVal value As String)
                Me._ShortCut = value

            End Set
        End Property

        ' Implement IEditable
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            ' Only the first BeginEdit of an edit saves the four fields.
            If IsEditing = False Then
                IsEditing = True

                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_ShortCut = _ShortCut

            End If

        End Sub

        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' With no earlier BeginEdit, the strings become Nothing and Id becomes 0.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _ShortCut = Old_ShortCut
            IsEditing = False

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False

        End Sub

    End Class

    ' Add by default one blank field
    Public Sub AddRevenue()
        Dim oRev As New drRevenue()
        ' Add raises ItemAdded, so bound controls show the blank row.
        Me.Add(oRev)

    End Sub

    Public Sub AddRevenue(ByVal oRev As drRevenue)
        Me.Add(oRev)

    End Sub

    Public ReadOnly Property ItemLast() As drRevenue
        Get
            If Me.Count > 0 Then
                ' Nothing is returned for an empty list.
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub RefreshItem(ByVal nId As Integer)
        Dim nIndex As Integer
        For nIndex = 0 To Me.Count - 1
            ' Refreshes the first matching row only.
            If Me.Item(nIndex).Id = nId Then
                Me.ResetItem(nIndex)
                Exit Sub
            End If

        Next

    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim nIndex As Integer
        ' Walking backwards lets every matching row be removed without skipping any.
        For nIndex = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If

        Next
        ' True is returned even when no row matched.
        Return True
    End Function

End Class

''' <summary>
''' Same list pattern for drHPPS rows, which carry Id, Code, ShortCut, Units and Fee but no Name.
''' </summary>
Public Class blHPPS
    ' Embedded Class
    Inherits System.ComponentModel.BindingList(Of drHPPS)

    ' Add Implementations
    Protected Overrides Function AddNewCore() As Object
        ' Added before return so AddNew can track the new row's index.
        Dim oItem As New drHPPS()

        Me.Add(oItem)
        Return oItem

    End Function

    ' Add Change Notificaton
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ' Implement Sorting
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Only a List inner store is sorted; anything else leaves the order unchanged.
        Dim items As List(Of drHPPS) = TryCast(Me.Items, List(Of drHPPS))

        ' Sort if source supports underlying source
        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim drCom As drComparer(Of drHPPS) = New drComparer(Of drHPPS)(prop, direction)
            items.Sort(drCom)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' One Reset makes bound controls reload after the in-place sort.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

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
        ' Sorted order and saved sort settings remain after this call.
        Me.m_Sorted = False

    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return Me.m_SortDirection

        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    ' Our Main BindingList Constructor
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub

    ' Actual HPPS
    Public Class drHPPS
        Implements System.ComponentModel.IEditableObject
        ''' <summary>
        ''' A new HPPS row starts with Id 0, empty strings and zero Units and Fee.
        ''' </summary>
        Private _Id As Integer = 0
        Private _Code As String = ""
        Private _ShortCut As String = ""
        Private _Units As Decimal = 0
        Private _Fee As Decimal = 0

        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_ShortCut As String
        ''' <summary>
        ''' Old_Units and Old_Fee start at zero, while Old_Code and Old_ShortCut start as Nothing.
        ''' </summary>
        Private Old_Units As Decimal = 0
        Private Old_Fee As Decimal = 0

        Private IsEditing As Boolean = False

        Public Property Id() As Integer
            Get
                Return Me._Id

            End Get
            Set(ByVal value As Integer)
                Me._Id = value

            End Set
        End Property

        Public Property Code() As String
            Get
                Return Me._Code

            End Get
            Set(ByVal value As String)
                Me._Code = value

            End Set
        End Property

        Public Property ShortCut() As String
            Get
                Return Me._ShortCut

            End Get
            Set(ByVal value As String)
                Me._ShortCut = value

            End Set
        End Property

        Public Property Units() As Decimal
            Get
                Return Me._Units

            End Get
            Set(ByVal value As Decimal)
                Me._Units = value

            End Set
        End Property

        Public Property Fee() As Decimal
            Get
                Return Me._Fee

            End Get
            Set(ByVal value As Decimal)
                Me._Fee = value

            End Set
        End Property

        ' Implement IEditable
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            ' Only the first BeginEdit of an edit saves the five fields.
            If IsEditing = False Then
                IsEditing = True

                Old_Id = _Id
                Old_Code = _Code
                Old_ShortCut = _ShortCut
                Old_Units = _Units
                Old_Fee = _Fee

            End If

        End Sub

        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' With no earlier BeginEdit, the numbers return to zero and both strings become
            ' Nothing.
            _Id = Old_Id
            _Code = Old_Code
            _ShortCut = Old_ShortCut
            _Units = Old_Units
            _Fee = Old_Fee
            IsEditing = False

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            ' Current values stay, and the flag is cleared for the next edit.
            IsEditing = False

        End Sub

    End Class

    ' Add by default one blank field
    Public Sub AddHPPS()
        ' Appends a blank row and raises ItemAdded.
        Dim oHPPS As New drHPPS()
        Me.Add(oHPPS)

    End Sub

    Public Sub AddHPPS(ByVal oHPPS As drHPPS)
        Me.Add(oHPPS)

    End Sub

    Public ReadOnly Property ItemLast() As drHPPS
        Get
            ' Nothing is returned for an empty list.
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub RefreshItem(ByVal nId As Integer)
        Dim nIndex As Integer
        ' Only the first row with a matching Id gets an ItemChanged event.
        For nIndex = 0 To Me.Count - 1
            If Me.Item(nIndex).Id = nId Then
                Me.ResetItem(nIndex)
                Exit Sub
            End If

        Next

    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim nIndex As Integer
        ' The backward walk means each removal shifts only rows already checked.
        For nIndex = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If

        Next
        ' True is returned whether or not any row was removed.
        Return True

    End Function

End Class
