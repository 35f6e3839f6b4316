' Keeps patient records in a sortable BindingList for data-bound controls. blPatients creates
' rows, sorts them in place with a drComparer built from the chosen property and direction, and
' raises a Reset so views reload. It locates rows by Id to refresh or remove them. Each drPatient
' carries its own blPatInsurances list, created in its constructor. Each drPatient also keeps an
' edit snapshot: BeginEdit copies the scalar fields into Old_ twins, CancelEdit writes those
' copies back, and EndEdit closes the edit. drPatient raises no property-change events, so code
' that edits a patient in place calls RefreshItem to repaint it.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports ExtAPI


Public Class blPatients
    Inherits BindingList(Of drPatient)

    ''' <summary>
    ''' Sort state, set by ApplySortCore and RemoveSortCore and reported to the base class through
    ''' the Core property overrides.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Called by BindingList.AddNew, for example when a grid opens a new row. The new patient, with
    ''' its own fresh blPatInsurances, is added at once, and returning it lets the base class cancel
    ''' the row later.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim nitem As New drPatient
        Me.Add(nitem)
        Return nitem
    End Function

    ''' <summary>
    ''' A public property, not an override, so code asking through IBindingList gets the base class
    ''' answer rather than this one.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reached through IBindingList.ApplySort when a bound control sorts on a column; the property
    ''' and direction are stored for the Core properties below.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As _
        System.ComponentModel.PropertyDescriptor, ByVal direction As ListSortDirection)
        ' The parameterless base constructor backs the list with a List(Of drPatient), so this
        ' cast succeeds and Sort is available. Otherwise, nothing is sorted and the stored
        ' property and direction are left unchanged.
        Dim items As List(Of drPatient) = TryCast(Me.Items, _
                                                     List(Of drPatient))

        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As New drComparer(Of drPatient)(prop, direction)
            items.Sort(pc)

            m_Sorted = True
        Else
            m_Sorted = False
        End If

        ' The in-place sort raises no per-item events, so this Reset, raised in both branches,
        ' makes bound views rebuild from the current order.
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
    ''' Clears the flag only: the order stays as sorted and no event is raised.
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
    ''' One patient row with its own blPatInsurances list. The setters store values only, so bound
    ''' views learn of changes made in code through RefreshItem.
    ''' </summary>
    Public Class drPatient
        Implements IEditableObject
        ''' <summary>
        ''' 0 for every newly created patient until assigned; RefreshItem and RemoveById match on
        ''' it, so unassigned rows all share Id 0.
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
        Dim _LastName As String = ""
        Public Property LastName() As String
            Get
                Return _LastName
            End Get
            Set(ByVal value As String)
                _LastName = value
            End Set
        End Property
        Dim _MiddleName As String = ""
        Public Property MiddleName() As String
            Get
                Return _MiddleName
            End Get
            Set(ByVal value As String)
                _MiddleName = value
            End Set
        End Property
        Dim _FirstName As String = ""
        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal value As String)
                _FirstName = value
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
        Dim _SSN As String = ""
        Public Property SSN() As String
            Get
                Return _SSN
            End Get
            Set(ByVal value As String)
                _SSN = value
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
        Dim _State As String = ""
        Public Property State() As String
            Get
                Return _State
            End Get
            Set(ByVal value As String)
                _State = value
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
        ''' <summary>
        ''' Starts at a fixed date rather than Date's own minimum; Old_DOB starts at the same value.
        ''' </summary>
        Dim _DOB As New Date(1899, 12, 30)
        Public Property DOB() As Date
            Get
                Return _DOB
            End Get
            Set(ByVal value As Date)
                _DOB = value
            End Set
        End Property
        Dim _Sex As String = ""
        Public Property Sex() As String
            Get
                Return _Sex
            End Get
            Set(ByVal value As String)
                _Sex = value
            End Set
        End Property
        Dim _ProviderCode As String = ""
        Public Property ProviderCode() As String
            Get
                Return _ProviderCode
            End Get
            Set(ByVal value As String)
                _ProviderCode = value
            End Set
        End Property
        Dim _Marital As String = ""
        Public Property Marital() As String
            Get
                Return _Marital
            End Get
            Set(ByVal value As String)
                _Marital = value
            End Set
        End Property
        Dim _EmploymentStatusCode As String = ""
        Public Property EmploymentStatusCode() As String
            Get
                Return _EmploymentStatusCode
            End Get
            Set(ByVal value As String)
                _EmploymentStatusCode = value
            End Set
        End Property
        Dim _IsSignature As Boolean = False
        Public Property IsSignature() As Boolean
            Get
                Return _IsSignature
            End Get
            Set(ByVal value As Boolean)
                _IsSignature = value
            End Set
        End Property
        Dim _MedicalRecordNo As String = ""
        Public Property MedicalRecordNo() As String
            Get
                Return _MedicalRecordNo
            End Get
            Set(ByVal value As String)
                _MedicalRecordNo = value
            End Set
        End Property
        Dim _HomePhone As String = ""
        Public Property HomePhone() As String
            Get
                Return _HomePhone
            End Get
            Set(ByVal value As String)
                _HomePhone = value
            End Set
        End Property
        Dim _IsRetired As Boolean = False
        Public Property IsRetired() As Boolean
            Get
                Return _IsRetired
            End Get
            Set(ByVal value As Boolean)
                _IsRetired = value
            End Set
        End Property
        ''' <summary>
        ''' The constructor sets this, so each patient starts with its own list instead of Nothing;
        ''' the setter accepts any list or Nothing. BeginEdit does not capture this reference, so a
        ''' cancel keeps whatever list it points to.
        ''' </summary>
        Dim _blPatientInsurance As blPatInsurances
        Public Property PatientInsurances() As blPatInsurances
            Get
                Return _blPatientInsurance
            End Get
            Set(ByVal value As blPatInsurances)
                _blPatientInsurance = value
            End Set
        End Property
        Dim _PatientRecordNumber As String = ""
        Public Property PatientRecordNumber() As String
            Get
                Return _PatientRecordNumber
            End Get
            Set(ByVal value As String)
                _PatientRecordNumber = value
            End Set
        End Property
        Dim _InsurPriCode As String = ""
        Public Property InsurPriCode() As String
            Get
                Return _InsurPriCode
            End Get
            Set(ByVal value As String)
                _InsurPriCode = value
            End Set
        End Property
        Dim _InsurPriIdNo As String = ""
        Public Property InsurPriIdNo() As String
            Get
                Return _InsurPriIdNo
            End Get
            Set(ByVal value As String)
                _InsurPriIdNo = value
            End Set
        End Property
        Dim _InsurPriGroupNo As String = ""
        Public Property InsurPriGroupNo() As String
            Get
                Return _InsurPriGroupNo
            End Get
            Set(ByVal value As String)
                _InsurPriGroupNo = value
            End Set
        End Property
        Dim _InsurSecCode As String = ""
        Public Property InsurSecCode() As String
            Get
                Return _InsurSecCode
            End Get
            Set(ByVal value As String)
                _InsurSecCode = value
            End Set
        End Property
        Dim _InsurSecIdNo As String = ""
        Public Property InsurSecIdNo() As String
            Get
                Return _InsurSecIdNo
            End Get
            Set(ByVal value As String)
                _InsurSecIdNo = value
            End Set
        End Property
        Dim _InsurSecGroupNo As String = ""
        Public Property InsurSecGroupNo() As String
            Get
                Return _InsurSecGroupNo
            End Get
            Set(ByVal value As String)
                _InsurSecGroupNo = value
            End Set
        End Property
        Dim _InsurTerCode As String = ""
        Public Property InsurTerCode() As String
            Get
                Return _InsurTerCode
            End Get
            Set(ByVal value As String)
                _InsurTerCode = value
            End Set
        End Property
        Dim _InsurTerIdNo As String = ""
        Public Property InsurTerIdNo() As String
            Get
                Return _InsurTerIdNo
            End Get
            Set(ByVal value As String)
                _InsurTerIdNo = value
            End Set
        End Property
        Dim _InsurTerGroupNo As String = ""
        Public Property InsurTerGroupNo() As String
            Get
                Return _InsurTerGroupNo
            End Get
            Set(ByVal value As String)
                _InsurTerGroupNo = value
            End Set
        End Property
        ''' <summary>
        ''' The property is named IsGuarator, while its field and snapshot use IsGuarantor; data
        ''' binding and callers go by the property name.
        ''' </summary>
        Dim _IsGuarantor As Boolean = False
        Public Property IsGuarator() As Boolean
            Get
                Return _IsGuarantor
            End Get
            Set(ByVal value As Boolean)
                _IsGuarantor = value
            End Set
        End Property
        Dim _GrLastName As String = ""
        Public Property GrLastName() As String
            Get
                Return _GrLastName
            End Get
            Set(ByVal value As String)
                _GrLastName = value
            End Set
        End Property
        Dim _GrFirstName As String = ""
        Public Property GrFirstName() As String
            Get
                Return _GrFirstName
            End Get
            Set(ByVal value As String)
                _GrFirstName = value
            End Set
        End Property
        Dim _GrAddress1 As String = ""
        Public Property GrAddress1() As String
            Get
                Return _GrAddress1
            End Get
            Set(ByVal value As String)
                _GrAddress1 = value
            End Set
        End Property
        Dim _GrAddress2 As String = ""
        Public Property GrAddress2() As String
            Get
                Return _GrAddress2
            End Get
            Set(ByVal value As String)
                _GrAddress2 = value
            End Set
        End Property
        Dim _GrCity As String = ""
        Public Property GrCity() As String
            Get
                Return _GrCity
            End Get
            Set(ByVal value As String)
                _GrCity = value
            End Set
        End Property
        Dim _GrState As String = ""
        Public Property GrState() As String
            Get
                Return _GrState
            End Get
            Set(ByVal value As String)
                _GrState = value
            End Set
        End Property
        Dim _GrZipCode As String = ""
        Public Property GrZipCode() As String
            Get
                Return _GrZipCode
            End Get
            Set(ByVal value As String)
                _GrZipCode = value
            End Set
        End Property
        Dim _GrZipExt As String = ""
        Public Property GrZipExt() As String
            Get
                Return _GrZipExt
            End Get
            Set(ByVal value As String)
                _GrZipExt = value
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
        Dim _Status As String = ""
        Public Property Status() As String
            Get
                Return _Status
            End Get
            Set(ByVal value As String)
                _Status = value
            End Set
        End Property

        ''' <summary>
        ''' Snapshot copies used by BeginEdit and CancelEdit. CancelEdit restores exactly the fields
        ''' that BeginEdit copies, so a new property needs an Old_ field and a line in both methods.
        ''' </summary>
        Private Old_Id As Integer = 0
        Private Old_LastName As String = ""
        Private Old_MiddleName As String = ""
        Private Old_FirstName As String = ""
        Private Old_PAN As String = ""
        Private Old_SSN As String = ""
        Private Old_Address1 As String = ""
        Private Old_Address2 As String = ""
        Private Old_City As String = ""
        Private Old_State As String = ""
        Private Old_Zip As String = ""
        Private Old_ZipExt As String = ""
        Private Old_DOB As New Date(1899, 12, 30)
        Private Old_Sex As String = ""
        Private Old_ProviderCode As String = ""
        Private Old_Marital As String = ""
        Private Old_EmploymentStatusCode As String = ""
        Private Old_IsSignature As Boolean = False
        Private Old_MedicalRecordNo As String = ""
        Private Old_HomePhone As String = ""
        Private Old_IsRetired As Boolean = False
        Private Old_blPatientInsurance As blPatInsurances
        Private Old_PatientRecordNumber As String = ""
        Private Old_IsGuarantor As Boolean = False
        Private Old_GrLastName As String = ""
        Private Old_GrFirstName As String = ""
        Private Old_GrAddress1 As String = ""
        Private Old_GrAddress2 As String = ""
        Private Old_GrCity As String = ""
        Private Old_GrState As String = ""
        Private Old_GrZipCode As String = ""
        Private Old_GrZipExt As String = ""
        Private Old_Country As String = ""
        Private Old_Status As String = ""
        Private Old_InsurPriCode As String = ""
        Private Old_InsurPriIdNo As String = ""
        Private Old_InsurPriGroupNo As String = ""
        Private Old_InsurSecCode As String = ""
        Private Old_InsurSecIdNo As String = ""
        Private Old_InsurSecGroupNo As String = ""
        Private Old_InsurTerCode As String = ""
        Private Old_InsurTerIdNo As String = ""
        Private Old_InsurTerGroupNo As String = ""

        ''' <summary>
        ''' Set by the first BeginEdit and cleared by EndEdit or CancelEdit; it stops nested
        ''' BeginEdit calls from refreshing the snapshot mid-edit.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Goes through the property setter. Each patient created here, by AddNewCore or by
        ''' AddPatient(), gets its own blPatInsurances instance, so patients never share one list.
        ''' </summary>
        Public Sub New()
            PatientInsurances = New blPatInsurances
        End Sub

        ''' <summary>
        ''' Grids may call BeginEdit repeatedly during one row edit; only the first call copies
        ''' values. Example: LastName "Lee", BeginEdit, set "Li", BeginEdit, set "Le", CancelEdit
        ''' restores "Lee".
        ''' </summary>
        Sub BeginEdit() Implements IEditableObject.BeginEdit
            ' The copy order differs from the declaration order, which is harmless because each
            ' line is an independent assignment; what matters is that CancelEdit writes back the
            ' same set of fields.
            If Not IsEditing Then
                IsEditing = True
                Old_Address1 = _Address1
                Old_Address2 = _Address2
                Old_City = _City
                Old_DOB = _DOB
                Old_FirstName = _FirstName
                Old_Id = _Id
                Old_LastName = _LastName
                Old_MiddleName = _MiddleName
                Old_PAN = _PAN
                Old_SSN = _SSN
                Old_Sex = _Sex
                Old_State = _State
                Old_Zip = _Zip
                Old_ProviderCode = _ProviderCode
                Old_Marital = _Marital
                Old_EmploymentStatusCode = _EmploymentStatusCode
                Old_IsSignature = _IsSignature
                Old_MedicalRecordNo = _MedicalRecordNo
                Old_HomePhone = _HomePhone
                Old_IsRetired = _IsRetired
                Old_Country = _Country
                Old_ZipExt = _ZipExt
                Old_Status = _Status
                Old_IsGuarantor = _IsGuarantor
                Old_GrLastName = _GrLastName
                Old_GrFirstName = _GrFirstName
                Old_GrAddress1 = _GrAddress1
                Old_GrAddress2 = _GrAddress2
                Old_GrCity = _GrCity
                Old_GrState = _GrState
                Old_GrZipCode = _GrZipCode
                Old_GrZipExt = _GrZipExt
                Old_InsurPriCode = _InsurPriCode
                Old_InsurPriIdNo = _InsurPriIdNo
                Old_InsurPriGroupNo = _InsurPriGroupNo
                Old_InsurSecCode = _InsurSecCode
                Old_InsurSecIdNo = _InsurSecIdNo
                Old_InsurSecGroupNo = _InsurSecGroupNo
                Old_InsurTerCode = _InsurTerCode
                Old_InsurTerIdNo = _InsurTerIdNo
                Old_InsurTerGroupNo = _InsurTerGroupNo
            End If
        End Sub

        ''' <summary>
        ''' Writes every copied field back without checking IsEditing, so it relies on BeginEdit
        ''' having filled the Old_ fields for this edit; then it closes the edit.
        ''' </summary>
        Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Address1 = Old_Address1
            _Address2 = Old_Address2
            _City = Old_City
            _DOB = Old_DOB
            _FirstName = Old_FirstName
            _Id = Old_Id
            _LastName = Old_LastName
            _MiddleName = Old_MiddleName
            _PAN = Old_PAN
            _SSN = Old_SSN
            _Sex = Old_Sex
            _State = Old_State
            _Zip = Old_Zip
            _ProviderCode = Old_ProviderCode
            _Marital = Old_Marital
            _EmploymentStatusCode = Old_EmploymentStatusCode
            _IsSignature = Old_IsSignature
            _MedicalRecordNo = Old_MedicalRecordNo
            _HomePhone = Old_HomePhone
            _IsRetired = Old_IsRetired
            _Country = Old_Country
            _ZipExt = Old_ZipExt
            _Status = Old_Status
            _IsGuarantor = Old_IsGuarantor
            _GrLastName = Old_GrLastName
            _GrFirstName = Old_GrFirstName
            _GrAddress1 = Old_GrAddress1
            _GrAddress2 = Old_GrAddress2
            _GrCity = Old_GrCity
            _GrState = Old_GrState
            _GrZipCode = Old_GrZipCode
            _GrZipExt = Old_GrZipExt
            _InsurPriCode = Old_InsurPriCode
            _InsurPriIdNo = Old_InsurPriIdNo
            _InsurPriGroupNo = Old_InsurPriGroupNo
            _InsurSecCode = Old_InsurSecCode
            _InsurSecIdNo = Old_InsurSecIdNo
            _InsurSecGroupNo = Old_InsurSecGroupNo
            _InsurTerCode = Old_InsurTerCode
            _InsurTerIdNo = Old_InsurTerIdNo
            _InsurTerGroupNo = Old_InsurTerGroupNo
            IsEditing = False
        End Sub
        
        ''' <summary>
        ''' Keeps the current values by closing the session; the stale Old_ copies are replaced at
        ''' the next BeginEdit.
        ''' </summary>
        Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class

    ''' <summary>
    ''' Keeps list-change events on; the Reset in ApplySortCore and the ResetItem in RefreshItem
    ''' depend on them to reach bound views.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Appends a new patient with Id 0 at the end; nothing re-sorts, so after a sort it sits last
    ''' while IsSortedCore stays True.
    ''' </summary>
    Public Sub AddPatient()
        Dim oItem As New drPatient
        Me.Add(oItem)
    End Sub

    ''' <summary>
    ''' Adds the patient as given, with no check for Nothing or a duplicate Id.
    ''' </summary>
    Public Sub AddPatient(oPat As drPatient)
        Me.Add(oPat)
    End Sub

    ''' <summary>
    ''' Last item in the current order, which after a sort is not necessarily the newest; Nothing
    ''' when the list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drPatient
        Get
            If (Me.Count > 0) Then
                Return Me(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Raises ItemChanged for the first patient with a matching Id so bound controls repaint it;
    ''' later duplicates are not refreshed, and an unknown Id does nothing.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For idx As Integer = 0 To Me.Count - 1
            Dim item As drPatient = Me(idx)
            If (item.Id = nId) Then
                Me.ResetItem(idx)
                Return
            End If
        Next
    End Sub  

    ''' <summary>
    ''' Removes every patient with the given Id; returns False when none matched, including on an
    ''' empty list.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim bRemoved As Boolean = False
        ' Walking from the end keeps the indices of unvisited rows valid after RemoveAt. Example:
        ' Ids 0, 4, 0 with nId 0 removes index 2, then index 0, leaving 4 and returning True.
        For idx As Integer = Me.Count - 1 To 0 Step -1
            Dim item As drPatient = Me(idx)
            If (item.Id = nId) Then
                Me.RemoveAt(idx)
                bRemoved = True
            End If
        Next
        Return bRemoved
    End Function
End Class
