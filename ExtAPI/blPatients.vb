' Keeps drPatient rows in a list that data-binding controls can edit, add to, sort and remove
' from, with each drPatient carrying its own nested blPatInsurances list. A row's constructor
' creates that nested list, so every row made by New, AddNewCore or AddPatient() starts with an
' empty one. BeginEdit snapshots the row's own fields into Old_ fields, CancelEdit restores them
' and EndEdit keeps the current values, which lets a bound grid roll back one row; the nested
' insurance list is outside that snapshot. The outer list sorts its backing List in place with a
' drComparer and raises a Reset afterwards. It finds rows by Id for RefreshItem and RemoveById.
Imports System.ComponentModel

Public Class blPatients
    Inherits System.ComponentModel.BindingList(Of drPatient)

#Region ";===================| Class drPatient |=============================================="
    ''' <summary>
    ''' One row of the list, holding plain values plus a reference to its nested insurance list.
    ''' Setters store values unchecked and raise no property-change events. After code changes a row
    ''' that is already bound, RefreshItem must be called for bound controls to show the change.
    ''' </summary>
    Public Class drPatient
        Implements System.ComponentModel.IEditableObject

#Region ";================================================================================"
        ''' <summary>
        ''' Scalar fields all start non-Nothing: empty strings, False, 0, and a fixed date literal
        ''' for _DOB, so tests for an unset DOB have to compare against that literal. Only
        ''' _blPatientInsurance starts as Nothing, and the constructor fills it.
        ''' </summary>
        Dim _Id As Integer = 0
        Dim _LastName As String = ""
        Dim _MiddleName As String = ""
        Dim _FirstName As String = ""
        Dim _PAN As String = ""
        Dim _SSN As String = ""
        Dim _Address1 As String = ""
        Dim _Address2 As String = ""
        Dim _City As String = ""
        Dim _State As String = ""
        Dim _Zip As String = ""
        Dim _ZipExt As String = ""
        Dim _DOB As Date = #12/30/1899#
        Dim _Sex As String = ""
        Dim _ProviderCode As String = ""
        Dim _Marital As String = ""
        Dim _EmploymentStatusCode As String = ""
        Dim _IsSignature As Boolean = False
        Dim _MedicalRecordNo As String = ""
        Dim _HomePhone As String = ""
        Dim _WorkPhone As String = ""
        Dim _CellPhone As String = ""
        Dim _IsRetired As Boolean = False
        ''' <summary>
        ''' The nested list this row owns. It is reached through PatientInsurances and is not copied
        ''' or restored by the edit methods.
        ''' </summary>
        Dim _blPatientInsurance As blPatInsurances
        Dim _IsGuarantor As Boolean = False
        Dim _GrLastName As String = ""
        Dim _GrFirstName As String = ""
        Dim _GrAddress1 As String = ""
        Dim _GrAddress2 As String = ""
        Dim _GrCity As String = ""
        Dim _GrState As String = ""
        Dim _GrZipCode As String = ""
        Dim _GrZipExt As String = ""
        Dim _GrMiddleName As String = ""
        Dim _GrCountry As String = ""
        Dim _Country As String = ""

#End Region

#Region ";================================================================================"
        ''' <summary>
        ''' Gives each new row its own empty blPatInsurances. PatientInsurances is therefore not
        ''' Nothing unless a caller later assigns Nothing, and two rows share a list only if a
        ''' caller assigns the same instance to both.
        ''' </summary>
        Public Sub New()
            PatientInsurances = New blPatInsurances
        End Sub
#End Region

#Region ";================================================================================"
        ''' <summary>
        ''' All properties of this row follow the same pattern: the setter writes the field
        ''' directly, without validation, and a change made outside BeginEdit cannot be undone by
        ''' CancelEdit.
        ''' </summary>
        Public Property GrCountry() As String
            Get
                Return _GrCountry
            End Get
            Set(ByVal newValue As String)
                _GrCountry = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrMiddleName() As String
            Get
                Return _GrMiddleName
            End Get
            Set(ByVal newValue As String)
                _GrMiddleName = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property CellPhone() As String
            Get
                Return _CellPhone
            End Get
            Set(ByVal newValue As String)
                _CellPhone = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property WorkPhone() As String
            Get
                Return _WorkPhone
            End Get
            Set(ByVal newValue As String)
                _WorkPhone = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Country() As String
            Get
                Return _Country
            End Get
            Set(ByVal newValue As String)
                _Country = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        ''' <summary>
        ''' IsGuarator is backed by _IsGuarantor, which is the field the edit snapshot copies; data
        ''' binding finds the value under the property name IsGuarator.
        ''' </summary>
        Public Property IsGuarator() As Boolean
            Get
                Return _IsGuarantor
            End Get
            Set(ByVal newValue As Boolean)
                _IsGuarantor = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrZipExt() As String
            Get
                Return _GrZipExt
            End Get
            Set(ByVal newValue As String)
                _GrZipExt = newValue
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
        Public Property GrState() As String
            Get
                Return _GrState
            End Get
            Set(ByVal newValue As String)
                _GrState = newValue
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
        Public Property GrAddress2() As String
            Get
                Return _GrAddress2
            End Get
            Set(ByVal newValue As String)
                _GrAddress2 = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property GrAddress1() As String
            Get
                Return _GrAddress1
            End Get
            Set(ByVal newValue As String)
                _GrAddress1 = newValue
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
        ''' <summary>
        ''' Replacing the list swaps only the reference. Because BeginEdit and CancelEdit skip this
        ''' field, a cancelled edit keeps a replaced list and any rows added to or removed from it
        ''' during the edit.
        ''' </summary>
        Public Property PatientInsurances() As blPatInsurances
            Get
                Return _blPatientInsurance
            End Get
            Set(ByVal newValue As blPatInsurances)
                _blPatientInsurance = newValue
            End Set
        End Property
#End Region

#Region ";================================================================================"
        ''' <summary>
        ''' Id is the key that RefreshItem and RemoveById search on. Nothing in this class keeps it
        ''' unique, and every new row starts with 0.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal AnewId As Integer)
                _Id = AnewId
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property LastName() As String
            Get
                Return _LastName
            End Get
            Set(ByVal AnewLastName As String)
                _LastName = AnewLastName
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal AnewFirstName As String)
                _FirstName = AnewFirstName
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property MiddleName() As String
            Get
                Return _MiddleName
            End Get
            Set(ByVal AnewMiddleName As String)
                _MiddleName = AnewMiddleName
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property PAN() As String
            Get
                Return _PAN
            End Get
            Set(ByVal AnewPAN As String)
                _PAN = AnewPAN
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property SSN() As String
            Get
                Return _SSN
            End Get
            Set(ByVal AnewSSN As String)
                _SSN = AnewSSN
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Address1() As String
            Get
                Return _Address1
            End Get
            Set(ByVal AnewAddress1 As String)
                _Address1 = AnewAddress1
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Address2() As String
            Get
                Return _Address2
            End Get
            Set(ByVal AnewAddress2 As String)
                _Address2 = AnewAddress2
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property City() As String
            Get
                Return _City
            End Get
            Set(ByVal AnewCity As String)
                _City = AnewCity
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property State() As String
            Get
                Return _State
            End Get
            Set(ByVal AnewState As String)
                _State = AnewState
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Zip() As String
            Get
                Return _Zip
            End Get
            Set(ByVal AnewZip As String)
                _Zip = AnewZip
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property ZipExt() As String
            Get
                Return _ZipExt
            End Get
            Set(ByVal AnewZipExt As String)
                _ZipExt = AnewZipExt
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property DOB() As Date
            Get
                Return _DOB
            End Get
            Set(ByVal AnewDOB As Date)
                _DOB = AnewDOB
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Sex() As String
            Get
                Return _Sex
            End Get
            Set(ByVal AnewSex As String)
                _Sex = AnewSex
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property ProviderCode() As String
            Get
                Return _ProviderCode
            End Get
            Set(ByVal AnewProviderCode As String)
                _ProviderCode = AnewProviderCode
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property Marital() As String
            Get
                Return _Marital
            End Get
            Set(ByVal AnewMarital As String)
                _Marital = AnewMarital
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property EmploymentStatusCode() As String
            Get
                Return _EmploymentStatusCode
            End Get
            Set(ByVal AnewEmploymentStatusCode As String)
                _EmploymentStatusCode = AnewEmploymentStatusCode
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property IsSignature() As Boolean
            Get
                Return _IsSignature
            End Get
            Set(ByVal AnewIsSignature As Boolean)
                _IsSignature = AnewIsSignature
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property MedicalRecordNo() As String
            Get
                Return _MedicalRecordNo
            End Get
            Set(ByVal AnewMedicalRecordNo As String)
                _MedicalRecordNo = AnewMedicalRecordNo
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property HomePhone() As String
            Get
                Return _HomePhone
            End Get
            Set(ByVal AnewHomePhone As String)
                _HomePhone = AnewHomePhone
            End Set
        End Property
#End Region

#Region ";================================================================================"
        Public Property IsRetired() As Boolean
            Get
                Return _IsRetired
            End Get
            Set(ByVal AnewIsRetired As Boolean)
                _IsRetired = AnewIsRetired
            End Set
        End Property
#End Region

#Region ";================================================================================"
#Region "IEditableObject Members"
        ''' <summary>
        ''' Snapshot slots written by the first BeginEdit of an edit session and read only by
        ''' CancelEdit; the property setters never touch them.
        ''' </summary>
        Dim Old_Id As Integer = 0
        Dim Old_LastName As String = ""
        Dim Old_MiddleName As String = ""
        Dim Old_FirstName As String = ""
        Dim Old_PAN As String = ""
        Dim Old_SSN As String = ""
        Dim Old_Address1 As String = ""
        Dim Old_Address2 As String = ""
        Dim Old_City As String = ""
        Dim Old_State As String = ""
        Dim Old_Zip As String = ""
        Dim Old_ZipExt As String = ""
        Dim Old_DOB As Date = #12/30/1899#
        Dim Old_Sex As String = ""
        Dim Old_ProviderCode As String = ""
        Dim Old_Marital As String = ""
        Dim Old_EmploymentStatusCode As String = ""
        Dim Old_IsSignature As Boolean = False
        Dim Old_MedicalRecordNo As String = ""
        Dim Old_HomePhone As String = ""
        Dim Old_WorkPhone As String = ""
        Dim Old_CellPhone As String = ""
        Dim Old_IsRetired As Boolean = False
        Dim Old_blPatientInsurance As blPatInsurances
        Dim Old_IsGuarantor As Boolean = False
        Dim Old_GrLastName As String = ""
        Dim Old_GrFirstName As String = ""
        Dim Old_GrAddress1 As String = ""
        Dim Old_GrAddress2 As String = ""
        Dim Old_GrCity As String = ""
        Dim Old_GrState As String = ""
        Dim Old_GrZipCode As String = ""
        Dim Old_GrZipExt As String = ""
        Dim Old_GrMiddleName As String = ""
        Dim Old_Country As String = ""
        Dim Old_GrCountry As String = ""

        ''' <summary>
        ''' True from the first BeginEdit until EndEdit or CancelEdit.
        ''' </summary>
        Dim IsEditing As Boolean = False

        ''' <summary>
        ''' Only the call that finds IsEditing False copies the values, so repeated BeginEdit calls
        ''' made while one row is open keep the state from before the first change. If LastName goes
        ''' from X to Y and then City is edited, CancelEdit returns LastName to X. Thirty-five
        ''' fields are copied: every field of the row except the nested insurance list reference.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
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
                Old_GrMiddleName = _GrMiddleName
                Old_ZipExt = _ZipExt
                Old_WorkPhone = _WorkPhone
                Old_CellPhone = _CellPhone
                Old_IsGuarantor = _IsGuarantor
                Old_GrLastName = _GrLastName
                Old_GrFirstName = _GrFirstName
                Old_GrAddress1 = _GrAddress1
                Old_GrAddress2 = _GrAddress2
                Old_GrCity = _GrCity
                Old_GrState = _GrState
                Old_GrZipCode = _GrZipCode
                Old_GrZipExt = _GrZipExt
                Old_GrCountry = _GrCountry
            End If
        End Sub

        ''' <summary>
        ''' Restores the same 35 fields from the snapshot and closes the session. It does not test
        ''' IsEditing, so calling it twice restores the same snapshot twice. Rows of
        ''' PatientInsurances have their own BeginEdit and CancelEdit, and this method does not call
        ''' them.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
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
            _GrMiddleName = Old_GrMiddleName
            _ZipExt = Old_ZipExt
            _WorkPhone = Old_WorkPhone
            _CellPhone = Old_CellPhone
            _IsGuarantor = Old_IsGuarantor
            _GrLastName = Old_GrLastName
            _GrFirstName = Old_GrFirstName
            _GrAddress1 = Old_GrAddress1
            _GrAddress2 = Old_GrAddress2
            _GrCity = Old_GrCity
            _GrState = Old_GrState
            _GrZipCode = Old_GrZipCode
            _GrZipExt = Old_GrZipExt
            _GrCountry = Old_GrCountry

            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the values the setters wrote and only closes the session, so the next BeginEdit
        ''' snapshots the committed state; nothing is written anywhere else.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region
#End Region

    End Class
#End Region ';===================| End Class drPatient |=========================================

#Region ";================================================================================"
    ''' <summary>
    ''' Called by BindingList.AddNew, for example when a bound grid starts its new-row line. The new
    ''' drPatient comes with its own empty insurance list. Add appends it and raises ItemAdded, and
    ''' AddNew records its index so CancelNew can remove it if the new row is abandoned.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim ret As New drPatient
        Me.Add(ret)

        Return ret

    End Function
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Not an override: it hides the base member only for code typed as blPatients. Code using
    ''' IBindingList gets the answer of the base class's SupportsChangeNotificationCore.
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
    ''' Values handed back by IsSortedCore, SortDirectionCore and SortPropertyCore. ApplySortCore
    ''' sets all three, while RemoveSortCore resets only m_Sorted and leaves the last direction and
    ''' property in place.
    ''' </summary>
    Dim m_Sorted As Boolean = False
    Dim m_SortDirection As System.ComponentModel.ListSortDirection
    Dim m_SortProperty As System.ComponentModel.PropertyDescriptor

#Region ";================================================================================"
    ''' <summary>
    ''' Runs when a caller or bound grid asks IBindingList.ApplySort for an order. The stored rows
    ''' themselves are reordered, so the indexes used by ItemLast, RefreshItem and RemoveById follow
    ''' the sorted order from then on.
    ''' </summary>
    Protected Overloads Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' The list the BindingList wraps is a List(Of drPatient) when it was made with the
        ' parameterless constructor, as New does here, and that type has an in-place Sort. For any
        ' other backing IList the cast yields Nothing and no sort happens.
        Dim items As List(Of drPatient) = TryCast(Me.Items, List(Of drPatient))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop

            ' A fresh comparer is made for the chosen property and direction on every call.
            ' List.Sort is unstable, so two patients with equal values for that property may swap
            ' places between sorts. Patients added afterwards are appended at the end rather than
            ' placed in order, while IsSortedCore still reports True.
            Dim cpr As IComparer(Of drPatient) = New drComparer(Of drPatient)(prop, direction)
            items.Sort(cpr)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' A reorder moves many rows at once, so a Reset with index -1 is raised in both branches,
        ' telling every bound control to rebuild its view of the list.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

    End Sub
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' True, so bound grids and binding sources allow sorting and send the request to
    ''' ApplySortCore.
    ''' </summary>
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
    ''' The rows keep the order of the last sort; only the flag changes, and no ListChanged event
    ''' follows.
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
    ''' AllowNew lets AddNew run through the binding interfaces, and RaiseListChangedEvents makes
    ''' Add, RemoveAt and ResetItem report to bound controls. AllowEdit and AllowRemove let a bound
    ''' grid edit and delete rows.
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
    ''' Appends a blank patient with an empty insurance list, as AddNewCore does. Because it
    ''' bypasses AddNew, a later CancelNew will not remove it.
    ''' </summary>
    Public Sub AddPatient()

        Me.Add(New drPatient)

    End Sub
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Adds the given object without checking its Id, so duplicates are accepted; its
    ''' PatientInsurances list is kept as is.
    ''' </summary>
    Public Sub AddPatient(ByVal oPat As drPatient)

        Me.Add(oPat)

    End Sub
#End Region

#Region ";================================================================================"
    ''' <summary>
    ''' Returns the most recently appended patient, unless a sort has reordered the rows since.
    ''' Count 4 gives index 3; an empty list gives Nothing, which callers must handle.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drPatient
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
    ''' Finds the first patient with a matching Id, scanning from index 0, and calls ResetItem. That
    ''' raises ItemChanged for that index so bound controls reread the row. Only the first match is
    ''' refreshed, an unknown Id is ignored without an error, and the nested insurance list is not
    ''' refreshed by this call.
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

        ' Scans backwards so each RemoveAt shifts only rows already examined. With Ids 3, 3, 8 and
        ' nId 3: index 2 is kept, index 1 is removed, then index 0 is removed, leaving 8. Counting
        ' upward would miss the second 3 once it slid into index 0 after the first removal.
        For nIndex As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(nIndex).Id = nId Then
                Me.RemoveAt(nIndex)
            End If
        Next
        ' Always True, whether zero, one or several rows were removed.
        Return True

    End Function
#End Region

End Class
