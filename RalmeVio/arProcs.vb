' Holds procedure rows in a list that grids can bind to, add to, edit, remove from and sort.
' arProcs derives from BindingList and builds its own rows in AddNewCore. A sort requested by a
' bound control reorders the underlying List in place with ExtAPI.drComparer and then raises a
' Reset so bound controls redraw. Each drProc keeps a snapshot of its editable values from
' BeginEdit to EndEdit or CancelEdit, which lets a grid undo a row edit. Rows are found by Id with
' linear scans, and Id 0 is treated as "no procedure" by CheckAddProc and FindById.
Imports System.ComponentModel

Public Class arProcs
    Inherits System.ComponentModel.BindingList(Of arProcs.drProc)
    ''' <summary>
    ''' The sort state is reported to BindingList through IsSortedCore, SortDirectionCore and
    ''' SortPropertyCore; only ApplySortCore and RemoveSortCore change it.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' BindingList.AddNew calls this, for example when a grid opens its new-row line. The row is
    ''' added before it is returned, so the list already holds it, with Id 0 and empty strings,
    ''' while the user types.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newrow As New drProc
        Add(newrow)
        Return newrow
    End Function

    'Implementation of ApplySortCore method.
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' The default BindingList holds a List(Of drProc), so this cast succeeds and the rows are
        ' sorted in place by ExtAPI.drComparer.
        Dim rowlist As List(Of drProc) = TryCast(Items, List(Of drProc))
        ' Direction and property are stored only when the sort actually ran, so SortDirectionCore
        ' and SortPropertyCore describe the order the rows are really in.
        If rowlist IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As New ExtAPI.drComparer(Of drProc)(prop, direction)
            rowlist.Sort(comparer)
            m_Sorted = True
        Else
            m_Sorted = False
        End If
        ' The Reset is raised in both branches because the whole order may have changed; bound
        ' controls reread every row instead of one index.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    'Begin overriding members that support sorting.
    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return m_Sorted
        End Get
    End Property
    ''' <summary>
    ''' Only the flag is cleared. The rows keep the order the last sort gave them, and the stored
    ''' direction and property are left as they were.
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
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Adds a procedure by Id unless the Id is 0 or already present, so calling it twice with the
    ''' same Id adds only one row.
    ''' </summary>
    Public Sub CheckAddProc(ByVal nId As Integer)
        If nId = 0 Then Return
        Dim bFound As Boolean = False
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                bFound = True
                Exit For
            End If
        Next
        If Not bFound Then
            ' Code and name are looked up and trimmed before anything is added, so a lookup that
            ' throws leaves the list unchanged.
            Dim sCode As String = Main.DM.Procs.GetCodeById(nId).Trim
            Dim sName As String = Main.DM.Procs.GetNameById(nId).Trim
            ' Add raises ItemAdded while the new row is still blank. Id, Code and Name are filled
            ' in afterwards through ItemLast, which is this row because Add appends at the end.
            Me.Add(New drProc)
            ItemLast.Id = nId : ItemLast.Code = sCode : ItemLast.Name = sName
        End If
    End Sub
    Public Sub AddProc()
        Me.Add(New drProc)
    End Sub
    Public Sub AddProc(ByVal rw As DataRow)
        Me.Add(New drProc(rw))
    End Sub
    Public Sub AddProc(ByVal rw As DataRowView)
        Me.Add(New drProc(rw))
    End Sub
    ''' <summary>
    ''' One procedure row. Its properties store plain values and raise no change notification, so
    ''' code that sets them should call RefreshItem to update bound controls.
    ''' </summary>
    Public Class drProc
        Implements System.ComponentModel.IEditableObject

        ''' <summary>
        ''' Snapshot taken by BeginEdit. The public Sum and IsUsed fields are not part of it, so
        ''' CancelEdit never changes them.
        ''' </summary>
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String
        Private Old_Shortcut As String
        Private Old_Type As String

        Private Old_Units As Decimal
        Private Old_IsDollars As Boolean
        Private Old_Dollars As Decimal
        Private Old_IsSalesTax As Boolean
        Private Old_Tax As Decimal
        Private Old_IsCancelVisit As Boolean

        Private IsEditing As Boolean = False

        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            ' Grids may call BeginEdit several times during one edit. The guard keeps the first
            ' snapshot, so CancelEdit returns to the values from before any change.
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_Shortcut = _Shortcut
                Old_Type = _Type

                Old_Units = _Units
                Old_IsDollars = _IsDollars
                Old_Dollars = _Dollars
                Old_IsSalesTax = _IsSalesTax
                Old_Tax = _Tax
                Old_IsCancelVisit = _IsCancelVisit
            End If
        End Sub
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Writes every snapshotted value back through the backing fields and ends the edit, so
            ' the next BeginEdit takes a fresh snapshot.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _Shortcut = Old_Shortcut
            _Type = Old_Type

            _Units = Old_Units
            _IsDollars = Old_IsDollars
            _Dollars = Old_Dollars
            _IsSalesTax = Old_IsSalesTax
            _Tax = Old_Tax
            _IsCancelVisit = Old_IsCancelVisit
            IsEditing = False
        End Sub
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            ' Keeps the current values. The old snapshot stays in place until the next BeginEdit
            ' replaces it.
            IsEditing = False
        End Sub

        Public Sub New()
            Me.Id = 0 : Me.Code = "" : Me.Name = ""
            Me.Shortcut = "" : Me.Type = ""
        End Sub
        Public Sub New(ByVal rw As DataRow)
            ' CInt, CStr, CDec and CBool throw on DBNull, so every column read here must hold a
            ' value. CODE is stored untrimmed, while the other text columns are trimmed.
            Me.Id = CInt(rw("ID")) : Me.Code = CStr(rw("CODE"))
            ' The two name parts are joined with one space: NAME "Office " and NAME2 "Visit" give
            ' "Office Visit". An empty NAME2 leaves a trailing space.
            Me.Name = CStr(rw("NAME")).Trim & " " & CStr(rw("NAME2")).Trim
            Me.Shortcut = CStr(rw("SCUT")).Trim : Me.Type = CStr(rw("TYPE")).Trim
            Me.Units = CDec(rw("UNIT")) : Me.IsDollars = CBool(rw("ISDOLLARS"))
            Me.Dollars = CDec(rw("DOLLARS"))
            Me.IsSalesTax = CBool(rw("ISTAX")) : Me.Tax = CDec(rw("TAX")) : Me.IsCancelVisit = CBool(rw("ISCANCELVS"))
        End Sub
        Public Sub New(ByVal rw As DataRowView)
            ' Uses the same column mapping and the same DBNull rule as the DataRow constructor,
            ' reading through a DataRowView such as a row of a DataView.
            Me.Id = CInt(rw("ID")) : Me.Code = CStr(rw("CODE"))
            Me.Name = CStr(rw("NAME")).Trim & " " & CStr(rw("NAME2")).Trim
            Me.Shortcut = CStr(rw("SCUT")).Trim : Me.Type = CStr(rw("TYPE")).Trim
            Me.Units = CDec(rw("UNIT")) : Me.IsDollars = CBool(rw("ISDOLLARS"))
            Me.Dollars = CDec(rw("DOLLARS"))
            Me.IsSalesTax = CBool(rw("ISTAX")) : Me.Tax = CDec(rw("TAX")) : Me.IsCancelVisit = CBool(rw("ISCANCELVS"))
        End Sub

        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property
        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Private _Code As String
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property
        Private _Shortcut As String
        Public Property Shortcut() As String
            Get
                Return _Shortcut
            End Get
            Set(ByVal value As String)
                _Shortcut = value
            End Set
        End Property
        Private _Type As String
        Public Property Type() As String
            Get
                Return _Type
            End Get
            Set(ByVal value As String)
                _Type = value
            End Set
        End Property

        Private _Units As Decimal
        Public Property Units() As Decimal
            Get
                Return _Units
            End Get
            Set(ByVal value As Decimal)
                _Units = value
            End Set
        End Property
        Private _IsDollars As Boolean
        Public Property IsDollars() As Boolean
            Get
                Return _IsDollars
            End Get
            Set(ByVal value As Boolean)
                _IsDollars = value
            End Set
        End Property
        Private _Dollars As Decimal
        Public Property Dollars() As Decimal
            Get
                Return _Dollars
            End Get
            Set(ByVal value As Decimal)
                _Dollars = value
            End Set
        End Property
        Private _IsSalesTax As Boolean
        Public Property IsSalesTax() As Boolean
            Get
                Return _IsSalesTax
            End Get
            Set(ByVal value As Boolean)
                _IsSalesTax = value
            End Set
        End Property
        Private _Tax As Decimal
        Public Property Tax() As Decimal
            Get
                Return _Tax
            End Get
            Set(ByVal value As Decimal)
                _Tax = value
            End Set
        End Property
        Private _IsCancelVisit As Boolean
        Public Property IsCancelVisit() As Boolean
            Get
                Return _IsCancelVisit
            End Get
            Set(ByVal value As Boolean)
                _IsCancelVisit = value
            End Set
        End Property

        ''' <summary>
        ''' These are public fields, not properties, so data-binding property descriptors do not see
        ''' them and ApplySortCore cannot sort on them. Nothing in this class sets them.
        ''' </summary>
        Public SumUnits As Decimal
        Public IsUsed As Boolean
        Public IsUsedSum As Boolean
        Public SumDollars As Decimal
    End Class
    ''' <summary>
    ''' Returns the most recently appended row, or Nothing when the list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drProc
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' ResetItem raises ItemChanged for the first row with this Id so bound controls reread it. An
    ''' unknown Id does nothing.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                ResetItem(i)
                Return
            End If
        Next
    End Sub
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        ' The loop runs from the end so that removing a row does not shift the rows still to be
        ' checked, and every row with the Id is removed. For Ids 5, 7, 5 and nId 5: index 2 goes,
        ' 7 stays, then index 0 goes. True is returned whether or not any row matched.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then Me.RemoveAt(i)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Id 0 is never searched, so blank rows are never returned. On a miss with IsRetNew set, the
    ''' result is a new drProc that is not added to the list; otherwise the result is Nothing.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drProc
        If nId = 0 Then
            If IsRetNew Then Return New drProc Else Return Nothing
        End If
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then Return Me.Item(i)
        Next
        If IsRetNew Then Return New drProc Else Return Nothing
    End Function

End Class
