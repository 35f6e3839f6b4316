' Keeps drPatInsurance rows in a list that data-binding controls can edit, add to, sort and remove
' from. Each row is a plain set of fields behind get/set properties. BeginEdit copies them into
' Old_ fields, CancelEdit copies them back and EndEdit keeps the current values, so a bound grid
' can roll back a row it was editing. The list class creates blank rows for AddNew and sorts its
' backing List in place with a drComparer built from a property descriptor and a direction. After
' sorting it raises a Reset so bound views reread everything, and RefreshItem and RemoveById find
' rows by scanning for their Id field.
Imports System.ComponentModel

Public Class blPatInsurances
    Inherits System.ComponentModel.BindingList(Of drPatInsurance)

    ''' <summary>
    ''' One row of the list. Its setters store values without validation and raise no
    ''' property-change events. When code changes a row that is already bound, RefreshItem (or
    ''' ResetItem) has to be called before a bound control shows the new values. The IEditableObject
    ''' members below give the row a single-level undo for one edit session.
    ''' </summary>
    Public Class drPatInsurance
        Implements System.ComponentModel.IEditableObject

#Region ";================================================================================"
        ''' <summary>
        ''' Every field starts at a non-Nothing value: strings start empty, Booleans False, Integers
        ''' 0, and Dates at one fixed date literal rather than Date.MinValue. Code that tests
        ''' whether Start, Expiration or GrDOB was ever set has to compare against that same
        ''' literal, which the Old_ snapshot fields also use.
        ''' </summary>
        Private _Id As Integer = 0
        Private _IdInsur As Integer = 0
        Private _Code As String = ""
        Private _IdNumber As String = ""
        Private _Group As String = ""
        Private _Employer As String = ""
        Private _IsActive As Boolean = False
        Private _InsurancePlanName As String = ""
        Private _Start As Date = #12/30/1899#
        Private _Expiration As Date = #12/30/1899#
        Private _IsInsuredAsPatient As Boolean = False
        Private _GrLastName As String = ""
        Private _GrFirstName As String = ""
        Private _GrSex As String = ""
        Private _GrDOB As Date = #12/30/1899#
        Private _GrAddress As String = ""
        Private _GrCity As String = ""
        Private _GrStateCode As String = ""
        Private _GrZipCode As String = ""
        Private _GrZipCodeExt As String = ""
        Private _GrSignatureOnFile As Boolean = False
        Private _GrPatientRelationshipName As String = ""
        Private _GrUseZipCodeToSetStateAndCity As Boolean = False
        Private _InsuranceType As String = ""

#End Region

#Region ";================================================================================"
        Public Property InsurancePlanName() As String
            Get
                Return _InsurancePlanName
            End Get
            Set(ByVal newValue As String)
                _InsurancePlanName = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property IsActive() As Boolean
            Get
                Return _IsActive
            End Get
            Set(ByVal newValue As Boolean)
                _IsActive = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property IdInsur() As Integer
            Get
                Return _IdInsur
            End Get
            Set(ByVal newValue As Integer)
                _IdInsur = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property InsuranceType() As String
            Get
                Return _InsuranceType
            End Get
            Set(ByVal newValue As String)
                _InsuranceType = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        ''' <summary>
        ''' Id is the key that RefreshItem and RemoveById match on. Nothing here keeps it unique,
        ''' and new rows start with Id 0, so several blank rows share that key.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal newValue As Integer)
                _Id = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal newValue As String)
                _Code = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property IdNumber() As String
            Get
                Return _IdNumber
            End Get
            Set(ByVal newValue As String)
                _IdNumber = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Group() As String
            Get
                Return _Group
            End Get
            Set(ByVal newValue As String)
                _Group = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Employer() As String
            Get
                Return _Employer
            End Get
            Set(ByVal newValue As String)
                _Employer = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Start() As Date
            Get
                Return _Start
            End Get
            Set(ByVal newValue As Date)
                _Start = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Expiration() As Date
            Get
                Return _Expiration
            End Get
            Set(ByVal newValue As Date)
                _Expiration = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property IsInsuredAsPatient() As Boolean
            Get
                Return _IsInsuredAsPatient
            End Get
            Set(ByVal newValue As Boolean)
                _IsInsuredAsPatient = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrLastName() As String
            Get
                Return _GrLastName
            End Get
            Set(ByVal newValue As String)
                _GrLastName = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrFirstName() As String
            Get
                Return _GrFirstName
            End Get
            Set(ByVal newValue As String)
                _GrFirstName = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrSex() As String
            Get
                Return _GrSex
            End Get
            Set(ByVal newValue As String)
                _GrSex = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrDOB() As Date
            Get
                Return _GrDOB
            End Get
            Set(ByVal newValue As Date)
                _GrDOB = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrAddress() As String
            Get
                Return _GrAddress
            End Get
            Set(ByVal newValue As String)
                _GrAddress = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrCity() As String
            Get
                Return _GrCity
            End Get
            Set(ByVal newValue As String)
                _GrCity = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrZipCode() As String
            Get
                Return _GrZipCode
            End Get
            Set(ByVal newValue As String)
                _GrZipCode = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrZipCodeExt() As String
            Get
                Return _GrZipCodeExt
            End Get
            Set(ByVal newValue As String)
                _GrZipCodeExt = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrStateCode() As String
            Get
                Return _GrStateCode
            End Get
            Set(ByVal newValue As String)
                _GrStateCode = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrPatientRelationshipName() As String
            Get
                Return _GrPatientRelationshipName
            End Get
            Set(ByVal newValue As String)
                _GrPatientRelationshipName = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrSignatureOnFile() As Boolean
            Get
                Return _GrSignatureOnFile
            End Get
            Set(ByVal newValue As Boolean)
                _GrSignatureOnFile = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrUseZipCodeToSetStateAndCity() As Boolean
            Get
                Return _GrUseZipCodeToSetStateAndCity
            End Get
            Set(ByVal newValue As Boolean)
                _GrUseZipCodeToSetStateAndCity = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
#Region "IEditableObject Members"
        ''' <summary>
        ''' Snapshot slots, one per field, filled by the first BeginEdit of an edit session and read
        ''' only by CancelEdit; the setters never touch them.
        ''' </summary>
        Dim Old_Id As Integer
        Dim Old_IdInsur As Integer = 0
        Dim Old_Code As String = ""
        Dim Old_IdNumber As String
        Dim Old_Group As String
        Dim Old_Employer As String
        Dim Old_IsActive As Boolean = False
        Dim Old_InsurancePlanName As String = ""
        Dim Old_Start As Date = #12/30/1899#
        Dim Old_Expiration As Date = #12/30/1899#
        Dim Old_IsInsuredAsPatient As Boolean
        Dim Old_GrLastName As String = ""
        Dim Old_GrFirstName As String = ""
        Dim Old_GrSex As String = ""
        Dim Old_GrDOB As Date = #12/30/1899#
        Dim Old_GrAddress As String = ""
        Dim Old_GrCity As String = ""
        Dim Old_GrStateCode As String = ""
        Dim Old_GrZipCode As String = ""
        Dim Old_GrZipCodeExt As String = ""
        Dim Old_GrSignatureOnFile As Boolean = False
        Dim Old_GrPatientRelationshipName As String = ""
        Dim Old_GrUseZipCodeToSetStateAndCity As Boolean = False
        Dim Old_InsuranceType As String = ""

        ''' <summary>
        ''' Marks an open edit session so that repeated BeginEdit calls keep the first snapshot;
        ''' EndEdit and CancelEdit both clear it.
        ''' </summary>
        Dim IsEditing As Boolean = False

        ''' <summary>
        ''' Bound controls may call BeginEdit more than once while one row is being edited, for
        ''' example once per cell. Only the call that finds IsEditing False takes the snapshot. So
        ''' if Code goes from A to B in one cell and Group is then changed in another, CancelEdit
        ''' still brings Code back to A rather than to B. All 24 fields are copied here.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True

                Old_Id = _Id
                Old_IdInsur = _IdInsur
                Old_Code = _Code
                Old_Employer = _Employer
                Old_Expiration = _Expiration
                Old_Group = _Group
                Old_IdNumber = _IdNumber
                Old_IsInsuredAsPatient = _IsInsuredAsPatient
                Old_Start = _Start
                Old_IsActive = _IsActive
                Old_InsurancePlanName = _InsurancePlanName
                Old_GrLastName = _GrLastName
                Old_GrFirstName = _GrFirstName
                Old_GrSex = _GrSex
                Old_GrDOB = _GrDOB
                Old_GrAddress = _GrAddress
                Old_GrCity = _GrCity
                Old_GrStateCode = _GrStateCode
                Old_GrZipCode = _GrZipCode
                Old_GrZipCodeExt = _GrZipCodeExt
                Old_GrSignatureOnFile = _GrSignatureOnFile
                Old_GrPatientRelationshipName = _GrPatientRelationshipName
                Old_GrUseZipCodeToSetStateAndCity = _GrUseZipCodeToSetStateAndCity
                Old_InsuranceType = _InsuranceType


            End If
        End Sub

        ''' <summary>
        ''' Copies all 24 snapshot values back over the fields and closes the session. It does not
        ''' check IsEditing, so a second CancelEdit writes the values from the most recent BeginEdit
        ''' again.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _IdInsur = Old_IdInsur
            _Employer = Old_Employer
            _Expiration = Old_Expiration
            _Group = Old_Group
            _IdNumber = Old_IdNumber
            _IsInsuredAsPatient = Old_IsInsuredAsPatient
            _Start = Old_Start
            _InsurancePlanName = Old_InsurancePlanName
            _GrLastName = Old_GrLastName
            _GrFirstName = Old_GrFirstName
            _GrSex = Old_GrSex
            _GrDOB = Old_GrDOB
            _GrAddress = Old_GrAddress
            _GrCity = Old_GrCity
            _GrStateCode = Old_GrStateCode
            _GrZipCode = Old_GrZipCode
            _GrZipCodeExt = Old_GrZipCodeExt
            _GrSignatureOnFile = Old_GrSignatureOnFile
            _GrPatientRelationshipName = Old_GrPatientRelationshipName
            _GrUseZipCodeToSetStateAndCity = Old_GrUseZipCodeToSetStateAndCity
            _IsActive = Old_IsActive
            _InsuranceType = Old_InsuranceType

            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps whatever the setters wrote and only closes the session, so the next BeginEdit
        ''' takes a fresh snapshot of the committed values; nothing is saved anywhere here.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region
#End Region

    End Class

#Region ";================================================================================"
    ''' <summary>
    ''' BindingList.AddNew calls this, as does a bound grid's new-row line. The blank row is
    ''' appended with Add, which raises ItemAdded, and then returned. AddNew looks up its index so
    ''' that a later CancelNew can take it back out if the new row is abandoned.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim ret As New drPatInsurance
        Me.Add(ret)

        Return ret

    End Function
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Declared without Overrides, so it only hides the base member for code holding a
    ''' blPatInsurances reference. Code going through IBindingList reads the base class's
    ''' SupportsChangeNotificationCore instead.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region ";================================================================================"
#Region "Sort"
    ''' <summary>
    ''' Sort state reported through IsSortedCore, SortDirectionCore and SortPropertyCore.
    ''' ApplySortCore sets all three; RemoveSortCore clears only m_Sorted, so direction and property
    ''' keep their last values.
    ''' </summary>
    Dim m_Sorted As Boolean = False
    Dim m_SortDirection As System.ComponentModel.ListSortDirection
    Dim m_SortProperty As System.ComponentModel.PropertyDescriptor

#Region ";================================================================================"
    ''' <summary>
    ''' Reached through IBindingList.ApplySort, for instance when a bound grid's column header is
    ''' clicked. The rows are reordered in the list itself, not in a separate view, so every
    ''' index-based caller, ItemLast included, sees the new order.
    ''' </summary>
    Protected Overloads Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' Items is the list the BindingList wraps. With the parameterless constructor used by New
        ' it is a List(Of drPatInsurance), which has an in-place Sort. If it is some other IList,
        ' the cast gives Nothing and the Else branch just marks the list unsorted.
        Dim items As List(Of drPatInsurance) = TryCast(Me.Items, List(Of drPatInsurance))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop

            ' A new comparer is built on each call from the chosen property and direction.
            ' List.Sort is not stable, so rows whose sort values are equal may change their
            ' relative order. Rows added later are appended at the end and the list is not
            ' re-sorted, though m_Sorted stays True.
            Dim cpr As IComparer(Of drPatInsurance) = New drComparer(Of drPatInsurance)(prop, direction)
            items.Sort(cpr)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' Raised in both branches. After an in-place reorder no single index describes the change,
        ' so a Reset with index -1 tells bound controls to reread the whole list.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

    End Sub
#End Region

#Region ";================================================================================"
    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region ";================================================================================"
    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return Me.m_Sorted
        End Get
    End Property
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Only clears the flag: the rows stay in the order of the last sort and no ListChanged event
    ''' is raised.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        Me.m_Sorted = False
    End Sub
#End Region

#Region ";================================================================================"
    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return Me.m_SortDirection
        End Get
    End Property
#End Region

#Region ";================================================================================"
    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property
#End Region

#End Region
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' AllowNew must be True for AddNew to be allowed through the binding interfaces.
    ''' RaiseListChangedEvents makes Add, RemoveAt and ResetItem notify bound controls.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Appends a blank row the same way AddNewCore does, but outside AddNew, so CancelNew cannot
    ''' remove it.
    ''' </summary>
    Public Sub AddInsurance()

        Me.Add(New drPatInsurance)

    End Sub
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Adds the given row object as is, with no check on its Id. A second row with the same Id is
    ''' accepted, and RemoveById will remove it together with the first.
    ''' </summary>
    Public Sub AddInsurance(ByVal oIns As drPatInsurance)

        Me.Add(oIns)

    End Sub
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Since Add always appends, this returns the row added most recently, unless a sort has run
    ''' since. With Count 3 it returns index 2; on an empty list it returns Nothing, so callers must
    ''' check for that.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drPatInsurance

        Get

            If Me.Count > 0 Then
                Return Me(Me.Count - 1)
            Else : Return Nothing
            End If

        End Get

    End Property
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Scans from index 0 and calls ResetItem on the first row whose Id matches. That raises
    ''' ItemChanged for that index so bound controls reread the row's properties. Later rows with
    ''' the same Id are not refreshed, and an Id that matches nothing does nothing and raises no
    ''' error.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)

        For nIndex As Integer = 0 To Me.Count - 1
            If Me.Item(nIndex).Id = nId Then
                Me.ResetItem(nIndex)
                Exit Sub
            End If
        Next nIndex

    End Sub
#End Region

#Region ";================================================================================"
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        ' Walks from the end so that RemoveAt only shifts rows already checked. With Ids 5, 7, 5
        ' and nId 5: index 2 is removed, index 1 is kept and index 0 is removed, leaving just 7. A
        ' forward loop would skip the row that slid into a removed slot. Every matching row goes,
        ' not only the first.
        For nIndex As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If
        Next
        ' Returns True whether or not any row matched.
        Return True

    End Function
#End Region

End Class
