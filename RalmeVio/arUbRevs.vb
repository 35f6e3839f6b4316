' Keeps UB revenue rows in a bindable list, using the same add, sort, find and remove pattern as
' the UB code list. arUbRevs builds rows for AddNew, sorts through ExtAPI.drComparer for bound
' controls, and also has its own Sort by Code. Each drUBRev holds an Id, code, short cut, name and
' IsDays flag, and snapshots them in BeginEdit so CancelEdit can restore them.
Imports System.ComponentModel

Public Class arUbRevs
    Inherits System.ComponentModel.BindingList(Of arUbRevs.drUBRev)
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    Protected Overrides Function AddNewCore() As Object
        Dim newrow As New drUBRev
        Add(newrow)
        Return newrow
    End Function
    'Implementation of ApplySortCore method.
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Sorts the underlying List in place when the cast succeeds, records the direction and
    ''' property only in that case, and always raises one Reset so bound controls reread every row.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim rowlist As List(Of drUBRev) = TryCast(Items, List(Of drUBRev))
        If rowlist IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As New ExtAPI.drComparer(Of drUBRev)(prop, direction)
            rowlist.Sort(comparer)
            m_Sorted = True
        Else
            m_Sorted = False
        End If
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
    ''' Clears the flag only; the row order is kept.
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
    ''' Orders rows by Code ascending with the string &gt; operator, so the result follows the
    ''' project's Option Compare setting. The sort state used by bound controls is not updated.
    ''' </summary>
    Public Sub Sort()
        If Me.Count < 2 Then Exit Sub
        Dim bFlag As Boolean = True
        Do While bFlag
            bFlag = False
            ' The scan stops at the first swap and restarts from index 0, and the loop ends only
            ' when a full pass swaps nothing. Codes C, B, A need three swaps: B, C, A, then B, A,
            ' C, then A, B, C.
            For i As Integer = 0 To Me.Count - 2
                If Me.Item(i).Code > Me.Item(i + 1).Code Then
                    Dim oItem As drUBRev = Me.Item(i)
                    ' Both writes go through the BindingList indexer, so every swap raises two
                    ' ItemChanged events.
                    Me.Item(i) = Me.Item(i + 1)
                    Me.Item(i + 1) = oItem : oItem = Nothing
                    bFlag = True : Exit For
                End If
            Next
        Loop
    End Sub

    Public Class drUBRev
        Implements System.ComponentModel.IEditableObject

        Private IsEditing As Boolean = False

        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_SCut As String
        Private Old_Name As String
        Private Old_IsDays As Boolean

        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            ' Repeated BeginEdit calls during one edit keep the first snapshot.
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_SCut = _SCut
                Old_IsDays = _IsDays
            End If
        End Sub
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Restores every snapshotted value into the backing fields and ends the edit.
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _SCut = Old_SCut
            _IsDays = Old_IsDays
            IsEditing = False
        End Sub
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub

        Public Sub New()
            Me.Id = 0 : Me.Code = "" : Me.Name = "" : Me.SCut = ""
            _IsDays = False
        End Sub
        ''' <summary>
        ''' The parameter order is Id, code, short cut, name, IsDays, so callers pass sCut before
        ''' sName. SCut and IsDays are written to their backing fields directly, which gives the
        ''' same result as the setters.
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sCut As String, ByVal sName As String, ByVal IsDays As Boolean)
            Me.Id = nId : Me.Code = sCode : Me.Name = sName : _SCut = sCut
            _IsDays = IsDays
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
        Private _Code As String
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property
        Private _SCut As String
        Public Property SCut() As String
            Get
                Return _SCut
            End Get
            Set(ByVal value As String)
                _SCut = value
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
        Private _IsDays As Boolean
        Public Property IsDays() As Boolean
            Get
                Return _IsDays
            End Get
            Set(ByVal value As Boolean)
                _IsDays = value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Passes the arguments straight to that constructor, so the same order applies.
    ''' </summary>
    Public Sub AddUBRev(ByVal nId As Integer, ByVal sCode As String, ByVal sCut As String, ByVal sName As String, ByVal IsDays As Boolean)
        Me.Add(New drUBRev(nId, sCode, sCut, sName, IsDays))
    End Sub
    Public ReadOnly Property ItemLast() As drUBRev
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raises ItemChanged for the first row with this Id. drUBRev raises no change events itself,
    ''' so this is what updates bound controls after edits made in code.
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
        ' The loop runs backward so that removing one row does not skip the next. Every matching
        ' row is removed, and True is returned in every case.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then Me.RemoveAt(i)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Id 0 is never searched. On a miss the result is a detached new drUBRev when IsRetNew is
    ''' True, and Nothing otherwise.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drUBRev
        If nId = 0 Then
            If IsRetNew Then Return New drUBRev Else Return Nothing
        End If
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then Return Me.Item(i)
        Next
        If IsRetNew Then Return New drUBRev Else Return Nothing
    End Function

End Class
