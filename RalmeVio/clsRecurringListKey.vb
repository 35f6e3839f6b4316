''' <summary>
''' Two bindable, sortable lists: arDiagCodes holds diagnosis rows, and arUniRecs holds per-patient
''' rows with aging balances. Each overrides the BindingList sort hooks to sort its inner List with
''' ExtAPI.drComparer, then raises a Reset so bound views redraw. Each nested row class implements
''' IEditableObject by snapshotting every private field in BeginEdit and restoring it in CancelEdit.
''' Rows are usually appended blank and then filled through ItemLast, or built from a DataRow. They
''' are found, refreshed or removed by a linear search on Id.
''' </summary>
Public Class arDiagCodes
    Inherits System.ComponentModel.BindingList(Of drDiagCode)  'главен списък от diag
    ''' <summary>
    ''' Sort state reported back to the binding framework; ApplySortCore sets it and RemoveSortCore
    ''' clears the flag.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ComponentModel.ListSortDirection
    Private m_SortProperty As ComponentModel.PropertyDescriptor
    ''' <summary>
    ''' BindingList.AddNew calls this, for example for a grid's new-row line, so the list creates a
    ''' blank drDiagCode, appends it and returns it for editing.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newDr As New drDiagCode
        Me.Add(newDr)
        Return newDr
    End Function
    ''' <summary>
    ''' This is a plain public property, not an override of the base change-notification hook; it
    ''' simply reports True.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
        ByVal direction As System.ComponentModel.ListSortDirection)

        ' Items is the wrapped IList, and the parameterless base constructor makes it a List(Of
        ' drDiagCode). If it were anything else, no sort happens and the list is reported
        ' unsorted.
        Dim lst As List(Of drDiagCode) = TryCast(Items, List(Of drDiagCode))
        If lst Is Nothing Then
            m_Sorted = False
        Else
            m_SortDirection = direction
            m_SortProperty = prop
            ' The comparer gets the property and direction chosen by the bound control. List.Sort
            ' reorders in place and is not stable, so rows with equal keys may change places.
            Dim pc As ExtAPI.drComparer(Of drDiagCode) = New ExtAPI.drComparer(Of drDiagCode)(prop, direction)
            lst.Sort(pc)
            m_Sorted = True
        End If
        ' A Reset with index -1 tells bound controls to reread the whole list; it is raised even
        ' when the sort was skipped.
        Me.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.Reset, -1))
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
    ''' Only the flag is cleared: rows stay in their sorted order, because the earlier order is not
    ''' kept anywhere.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub
    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return m_SortDirection
        End Get
    End Property
    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property
    ''' <summary>
    ''' Enables edit, add and remove through data binding, and turns on ListChanged events so bound
    ''' grids follow every change.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub


    Public Sub AddDiagCode()
        Me.Add(New drDiagCode)
    End Sub

    ''' <summary>
    ''' The row must hold ID, CODE, NAME, INFORMAL, CSTATUS, SCUT, ISINACTIVE, ISUSERDIAG and VER;
    ''' see the drDiagCode DataRow constructor.
    ''' </summary>
    Public Sub AddDiagCode(ByVal rw As DataRow)
        Me.Add(New drDiagCode(rw))
    End Sub
    ''' <summary>
    ''' Adds a diagnosis by ID only when no row already has that ID, so repeated calls keep one row
    ''' per diagnosis; ID 0 is ignored. Code and name come from Main.DM.Diagnos, trimmed. Every
    ''' other field keeps the blank defaults of the parameterless constructor.
    ''' </summary>
    Public Sub CheckAddDiagnosis(ByVal nId As Integer)
        If nId = 0 Then Exit Sub
        Dim i As Integer
        Dim IsDiagnosisListed = False

        For i = 0 To Me.Count - 1
            If Me(i).Id = nId Then
                IsDiagnosisListed = True
                Exit For
            End If
        Next
        If Not IsDiagnosisListed Then
            Dim strCode As String
            Dim strName As String
            strCode = Main.DM.Diagnos.GetCodeById(nId).Trim
            strName = Main.DM.Diagnos.GetNameById(nId).Trim
            ' The blank row is added first and then filled through ItemLast, which works because
            ' Add appends at the end.
            Me.Add(New drDiagCode)
            ItemLast.Id = nId
            ItemLast.Code = strCode
            ItemLast.Name = strName
        End If
    End Sub
    ''' <summary>
    ''' Returns the last appended row, or Nothing on an empty list; CheckAddDiagnosis relies on it
    ''' to fill the row it just added.
    ''' </summary>
    Public ReadOnly Property ItemLast() As arDiagCodes.drDiagCode
        Get
            If Me.Count > 0 Then
                Return Item(Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' ResetItem raises an ItemChanged notification for the first row with this ID, so bound
    ''' controls redraw it after its fields were changed in code. Nothing happens when no row
    ''' matches.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        Dim i As Integer
        For i = 0 To Count - 1
            If Item(i).Id = nId Then
                ResetItem(i)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks backwards so RemoveAt does not shift rows that have not been checked yet. Every row
    ''' with the ID is removed, and True is returned whether or not any matched.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        For i As Integer = Count - 1 To 0 Step -1
            If Item(i).Id = nId Then
                RemoveAt(i)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the first row with the ID. For ID 0, or when nothing matches, it returns a new blank
    ''' row if IsRetNew is set and Nothing otherwise. That new row is not added to the list.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As arDiagCodes.drDiagCode
        If nId = 0 Then
            If IsRetNew Then
                Return New drDiagCode
            Else
                Return Nothing
            End If
        End If
        Dim i As Integer
        For i = 0 To Count - 1
            If Item(i).Id = nId Then
                Return Item(i)
            End If
        Next
        If IsRetNew Then
            Return New drDiagCode
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' A diagnosis row that grids can edit and undo: each private field has an Old_ copy taken at
    ''' BeginEdit.
    ''' </summary>
    Public Class drDiagCode
        Implements ComponentModel.IEditableObject
        Private _Id As Integer
        Private _Code As String
        Private _Name As String
        Private _Informal As Boolean
        Private _CStatus As String
        Private _Status As String
        Private _SCut As String
        Private _SCutCode As String
        Private _IsinActive As Boolean

        Private _IsUserDiagnos As Boolean
        Private _Ver As Integer
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String
        Private Old_Informal As Boolean
        Private Old_CStatus As String
        Private Old_Status As String
        Private Old_SCut As String
        Private Old_SCutCode As String
        Private Old_IsinActive As Boolean
        Private Old_IsUserDiagnos As Boolean
        Private Old_Ver As Integer

        ''' <summary>
        ''' Set by BeginEdit so that a second BeginEdit before EndEdit or CancelEdit keeps the
        ''' snapshot from the start of the edit.
        ''' </summary>
        Private IsEditing As Boolean = False
        ''' <summary>
        ''' Gives a blank row with ID 0, empty strings and False flags; Ver is not set and stays 0.
        ''' </summary>
        Public Sub New()
            Me.Id = 0
            Me.Code = ""
            Me.Name = ""
            Me.Informal = False
            Me.Cstatus = ""
            Me.Status = ""
            Me.SCut = ""
            Me.SCutCode = ""
            Me.IsInActive = False
            Me.IsUserDiagnos = False
        End Sub

        ''' <summary>
        ''' CInt, CStr and CBool throw on DBNull, so every column read here must hold a value.
        ''' </summary>
        Public Sub New(ByVal rw As DataRow)

            Id = CInt(rw("ID"))
            Code = CStr(rw("CODE")).Trim
            Name = CStr(rw("NAME")).Trim
            Informal = CBool(rw("INFORMAL"))
            Cstatus = CStr(rw("CSTATUS")).Trim
            SCut = CStr(rw("SCUT")).Trim         '20180131
            ' SCutCode joins the trimmed SCUT and CODE with no separator, so "AB" and "X12" give
            ' "ABX12".
            SCutCode = CStr(rw("SCUT")).Trim + CStr(rw("CODE")).Trim         '20180131
            IsInActive = CBool(rw("ISINACTIVE"))
            IsUserDiagnos = CBool(rw("ISUSERDIAG"))     '20240801
            Ver = CType(rw("VER"), Integer)
            ' Status is derived rather than read: "I" in CSTATUS gives "Incomplete", and any other
            ' value gives an empty string.
            If Cstatus = "I" Then
                Status = "Incomplete"
            Else
                Status = ""
            End If
            IsUserDiagnos = CBool(rw("ISUSERDIAG"))
        End Sub
        Public Property Ver() As Integer
            Get
                Return _Ver
            End Get
            Set(ByVal Value As Integer)
                _Ver = Value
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
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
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
        Public Property SCut() As String
            Get
                Return _SCut
            End Get
            Set(ByVal Value As String)
                _SCut = Value
            End Set
        End Property
        Public Property SCutCode() As String
            Get
                Return _SCutCode
            End Get
            Set(ByVal Value As String)          '20180131
                _SCutCode = Value
            End Set
        End Property
        Public Property Informal() As Boolean
            Get
                Return _Informal
            End Get
            Set(ByVal Value As Boolean)
                _Informal = Value
            End Set
        End Property
        Public Property Cstatus() As String
            Get
                Return _CStatus
            End Get
            Set(ByVal Value As String)
                _CStatus = Value
            End Set
        End Property
        Public Property Status() As String
            Get
                Return _Status
            End Get
            Set(ByVal Value As String)
                _Status = Value
            End Set
        End Property
        Public Property IsInActive() As Boolean
            Get
                Return _IsinActive
            End Get
            Set(ByVal Value As Boolean)
                _IsinActive = Value
            End Set
        End Property

        Public Property IsUserDiagnos() As Boolean      '20240801
            Get
                Return _IsUserDiagnos
            End Get
            Set(ByVal Value As Boolean)
                _IsUserDiagnos = Value
            End Set
        End Property

        ''' <summary>
        ''' Takes the snapshot only on the first call of an edit; later calls before EndEdit or
        ''' CancelEdit change nothing.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_Informal = _Informal
                Old_CStatus = _CStatus
                Old_Status = _Status
                Old_SCut = _SCut
                Old_SCutCode = _SCutCode
                Old_IsinActive = _IsinActive
                Old_IsUserDiagnos = _IsUserDiagnos
                Old_Ver = _Ver
            End If
        End Sub

        ''' <summary>
        ''' Copies every Old_ value back, undoing all changes made since the snapshot, and ends the
        ''' edit.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _Informal = Old_Informal
            _CStatus = Old_CStatus
            _Status = Old_Status
            _SCut = Old_SCut
            _SCutCode = Old_SCutCode
            _IsinActive = Old_IsinActive
            _IsUserDiagnos = Old_IsUserDiagnos   '20240805
            _Ver = Old_Ver

            IsEditing = False
        End Sub

        ''' <summary>
        ''' Accepts the changes by only ending the edit; the Old_ values stay until the next
        ''' BeginEdit overwrites them.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
            Return
        End Sub
    End Class
End Class

''' <summary>
''' The same sortable binding-list pattern as arDiagCodes, for drUniRec rows, plus two in-place
''' sorts and a duplicate check against a patient record.
''' </summary>
Public Class arUniRecs
    Inherits System.ComponentModel.BindingList(Of drUniRec)
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ComponentModel.ListSortDirection
    Private m_SortProperty As ComponentModel.PropertyDescriptor
    ''' <summary>
    ''' Lets BindingList.AddNew create, append and return a blank drUniRec for a bound control to
    ''' edit.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newDr As New drUniRec
        Me.Add(newDr)
        Return newDr
    End Function
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
        ByVal direction As System.ComponentModel.ListSortDirection)

        ' As in arDiagCodes, the sort runs only when the inner store is a List(Of drUniRec).
        Dim lst As List(Of drUniRec) = TryCast(Items, List(Of drUniRec))
        If lst Is Nothing Then
            m_Sorted = False
        Else
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As ExtAPI.drComparer(Of drUniRec) = New ExtAPI.drComparer(Of drUniRec)(prop, direction)
            lst.Sort(pc)
            m_Sorted = True
        End If
        ' A full Reset is raised even when no sort ran, so bound views always reread the list.
        Me.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.Reset, -1))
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
    ''' Clears the flag only; the current order stays as it is.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub
    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return m_SortDirection
        End Get
    End Property
    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property
    Public Sub New()
        MyBase.New()

        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub
    ''' <summary>
    ''' Orders rows by Code, ascending, with the String &gt; operator, so the comparison follows the
    ''' project's Option Compare setting. The Item swaps do not touch m_Sorted.
    ''' </summary>
    Public Sub Sort()
        If Count < 2 Then Exit Sub
        Dim IsSortNeeded As Boolean = True
        Dim tmp As drUniRec
        Dim i As Integer

        ' After each swap the scan starts again from the front (Exit For), so it stops only after
        ' a full pass with no swap. For Codes C, A, B: C>A swaps to A, C, B; the next pass swaps
        ' C>B to give A, B, C; a last pass finds nothing and ends the loop. A list in reverse
        ' order takes on the order of n squared passes.
        While True = IsSortNeeded
            IsSortNeeded = False
            For i = 0 To Count - 2
                If Item(i).Code > Item(i + 1).Code Then
                    tmp = Item(i)
                    ' Setting Item on a BindingList raises an ItemChanged notification for each of
                    ' the two slots written.
                    Item(i) = Item(i + 1)
                    Item(i + 1) = tmp
                    tmp = Nothing
                    IsSortNeeded = True
                    Exit For
                End If
            Next
        End While
    End Sub

    ''' <summary>
    ''' True when a row has the same PAN, trimmed and compared case-insensitively, and the same four
    ''' aging buckets exactly. TotBalance, name, code and ID are not compared. A Nothing PAN on
    ''' either side throws, since Trim is called on it.
    ''' </summary>
    Public Function IsExists(ByVal newPat As arPatients.drPatient) As Boolean
        For i As Integer = 0 To Me.Count - 1
            If Me(i).PAN.Trim.ToUpper.Equals(newPat.PAN.Trim.ToUpper) AndAlso
               Me(i).Bal1Days = newPat.Bal1Days AndAlso
               Me(i).Bal30Days = newPat.Bal30Days AndAlso
               Me(i).Bal60Days = newPat.Bal60Days AndAlso
               Me(i).Bal90Days = newPat.Bal90Days Then

                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Uses the same restart-after-swap sort as Sort, keyed on the trimmed FullName; rows from the
    ''' parameterless constructor start with an empty FullName.
    ''' </summary>
    Public Sub SortByFullName()
        If Count < 2 Then Exit Sub
        Dim IsSortNeeded As Boolean = True
        Dim tmp As drUniRec
        Dim i As Integer

        While True = IsSortNeeded
            IsSortNeeded = False
            For i = 0 To Count - 2
                If Item(i).FullName.Trim > Item(i + 1).FullName.Trim Then
                    tmp = Item(i)
                    Item(i) = Item(i + 1)
                    Item(i + 1) = tmp
                    tmp = Nothing
                    IsSortNeeded = True
                    Exit For
                End If
            Next
        End While
    End Sub
    Public Sub AddUniRec()
        Me.Add(New drUniRec)
    End Sub
    ''' <summary>
    ''' Returns the last appended row, or Nothing on an empty list; callers fill a row added by
    ''' AddUniRec through it.
    ''' </summary>
    Public ReadOnly Property ItemLast() As arUniRecs.drUniRec
        Get
            If Me.Count > 0 Then
                Return Item(Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Raises ItemChanged for the first row with this ID so bound controls redraw it; nothing
    ''' happens when no row matches.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        Dim i As Integer
        For i = 0 To Count - 1
            If Item(i).Id = nId Then
                ResetItem(i)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' A per-patient row. The Old_ fields mirror each private field for IEditableObject undo, but
    ''' the public fields Ownes and IsNotPaidClaims are outside that snapshot, so CancelEdit does
    ''' not restore them.
    ''' </summary>
    Public Class drUniRec
        Implements ComponentModel.IEditableObject
        ''' <summary>
        ''' Starts as CN_PRIMARY_1 on each new row.
        ''' </summary>
        Public Ownes As Integer = CN_PRIMARY_1
        Public IsNotPaidClaims As Boolean = False
        Private _Id As Integer
        Private _Code As String     '20190726       'в случая Patient Code
        Private _Name As String                     'само име
        Private _FullName As String                 '20190726 // цялото име с код 'в случая Patient Code
        Private _PAN As String
        Private _InsuranceID As String              '20230428
        Private _Group As String
        Private _HomePhone As String
        Private _WorkPhone As String
        Private _TotBalance As Decimal             '20190730
        Private _Bal1Days As Decimal               '20190730
        Private _Bal30Days As Decimal              '20190730
        Private _Bal60Days As Decimal              '20190730
        Private _Bal90Days As Decimal              '20190730
        Private _DoS As Date

        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String
        Private Old_FullName As String
        Private Old_PAN As String
        Private Old_InsuranceID As String
        Private Old_Group As String
        Private Old_HomePhone As String
        Private Old_WorkPhone As String
        Private Old_TotBalance As Decimal
        Private Old_Bal1Days As Decimal              '20190730
        Private Old_Bal30Days As Decimal             '20190730
        Private Old_Bal60Days As Decimal             '20190730
        Private Old_Bal90Days As Decimal             '20190730
        Private Old_DoS As Date

        ''' <summary>
        ''' Set by BeginEdit so that a repeated BeginEdit before EndEdit or CancelEdit keeps the
        ''' first snapshot.
        ''' </summary>
        Private IsEditing As Boolean = False
        ''' <summary>
        ''' String fields start empty so the Trim-based code in IsExists and SortByFullName can run
        ''' on new rows. The decimal balances stay 0, and DoS stays Date.MinValue.
        ''' </summary>
        Public Sub New()
            Me.Id = 0
            Me.Code = ""
            Me.Name = ""
            Me.FullName = ""
            Me.PAN = ""
            Me.InsuranceID = ""
            Me.Group = ""
            Me.HomePhone = ""
            Me.WorkPhone = ""
        End Sub
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property
        Public Property Code() As String        '20190726     'в случая Patient Code
            Get
                Return _Code
            End Get
            Set(ByVal Value As String)
                _Code = Value
            End Set
        End Property
        Public Property Name() As String      'само име
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property
        Public Property FullName() As String        '20190726 // цялото име с код 'в случая Patient Code
            Get
                Return _FullName
            End Get
            Set(ByVal Value As String)
                _FullName = Value
            End Set
        End Property
        Public Property PAN() As String
            Get
                Return _PAN
            End Get
            Set(ByVal Value As String)
                _PAN = Value
            End Set
        End Property
        Public Property InsuranceID() As String
            Get
                Return _InsuranceID
            End Get
            Set(ByVal Value As String)
                _InsuranceID = Value
            End Set
        End Property
        Public Property [Group]() As String
            Get
                Return _Group
            End Get
            Set(ByVal Value As String)
                _Group = Value
            End Set
        End Property
        Public Property HomePhone() As String
            Get
                Return _HomePhone
            End Get
            Set(ByVal Value As String)
                _HomePhone = Value
            End Set
        End Property
        Public Property WorkPhone() As String
            Get
                Return _WorkPhone
            End Get
            Set(ByVal Value As String)
                _WorkPhone = Value
            End Set
        End Property
        Public Property TotBalance() As Decimal        '20190730
            Get
                Return _TotBalance
            End Get
            Set(value As Decimal)
                _TotBalance = value
            End Set
        End Property
        Public Property Bal1Days() As Decimal        '20190730
            Get
                Return _Bal1Days
            End Get
            Set(value As Decimal)
                _Bal1Days = value
            End Set
        End Property
        Public Property Bal30Days() As Decimal       '20190730
            Get
                Return _Bal30Days
            End Get
            Set(value As Decimal)
                _Bal30Days = value
            End Set
        End Property
        Public Property Bal60Days() As Decimal       '20190730
            Get
                Return _Bal60Days
            End Get
            Set(value As Decimal)
                _Bal60Days = value
            End Set
        End Property
        Public Property Bal90Days() As Decimal       '20190730
            Get
                Return _Bal90Days
            End Get
            Set(value As Decimal)
                _Bal90Days = value
            End Set
        End Property

        Public Property DoS() As Date
            Get
                Return _DoS
            End Get
            Set(ByVal Value As Date)
                _DoS = Value
            End Set
        End Property


        ''' <summary>
        ''' Snapshots every private field once per edit, including the four aging buckets and DoS.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_FullName = _FullName
                Old_PAN = _PAN
                Old_InsuranceID = _InsuranceID
                Old_Group = _Group
                Old_HomePhone = _HomePhone
                Old_WorkPhone = _WorkPhone
                Old_TotBalance = _TotBalance
                Old_Bal1Days = _Bal1Days
                Old_Bal30Days = _Bal30Days
                Old_Bal60Days = _Bal60Days
                Old_Bal90Days = _Bal90Days
                Old_DoS = _DoS
            End If
        End Sub
        ''' <summary>
        ''' Puts every snapshotted value back and ends the edit, undoing changes a bound grid made
        ''' since BeginEdit.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _FullName = Old_FullName
            _PAN = Old_PAN
            _InsuranceID = Old_InsuranceID
            _Group = Old_Group
            _HomePhone = Old_HomePhone
            _WorkPhone = Old_WorkPhone
            _TotBalance = Old_TotBalance
            _Bal1Days = Old_Bal1Days
            _Bal30Days = Old_Bal30Days
            _Bal60Days = Old_Bal60Days
            _Bal90Days = Old_Bal90Days
            _DoS = Old_DoS
            IsEditing = False
        End Sub
        ''' <summary>
        ''' Accepts the current values by only ending the edit; the snapshot is left until the next
        ''' BeginEdit replaces it.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub
    End Class

End Class
