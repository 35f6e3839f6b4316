' Keeps UB code rows in a bindable list; each row holds a fee, units, a qualifier, three modifier
' Ids, a revenue Id and a description. arUbCodes supplies new rows for AddNew and sorts through
' ExtAPI.drComparer when a bound control asks. It also has its own Sort by Code, which swaps
' adjacent rows one pair at a time. Rows are added through AddUBCode and are found, refreshed and
' removed by Id. Each drUBCode snapshots its values in BeginEdit so CancelEdit can restore them.
Imports System.ComponentModel

Public Class arUbCodes
    Inherits System.ComponentModel.BindingList(Of arUbCodes.drUBCode)
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' BindingList.AddNew calls this. The blank row is appended before it is returned, so it is
    ''' already in the list while it is being edited.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newrow As New drUBCode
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
    ''' Reached through IBindingList.ApplySort, for example from a grid header click. It sorts the
    ''' underlying List in place, records the sort only if the cast to List(Of drUBCode) succeeds,
    ''' and raises one Reset.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim rowlist As List(Of drUBCode) = TryCast(Items, List(Of drUBCode))
        If rowlist IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim comparer As New ExtAPI.drComparer(Of drUBCode)(prop, direction)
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
    ''' Only the flag changes; the rows stay in their sorted order.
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
    ''' Lets bound controls add, edit and remove rows, with a ListChanged event raised for each
    ''' change.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
    ''' <summary>
    ''' Orders rows by Code ascending using the Visual Basic &gt; operator on strings, which follows
    ''' the project's Option Compare setting. It does not touch m_Sorted or the stored sort
    ''' property.
    ''' </summary>
    Public Sub Sort()
        If Me.Count < 2 Then Exit Sub
        Dim bFlag As Boolean = True
        Do While bFlag
            bFlag = False
            ' Each pass stops at its first out-of-order pair, and the scan restarts from index 0.
            ' The loop ends only after a full pass finds no such pair. Codes B, A, C: the first
            ' pass swaps them to A, B, C, and the second pass finds no pair, so the loop stops.
            For i As Integer = 0 To Me.Count - 2
                If Me.Item(i).Code > Me.Item(i + 1).Code Then
                    Dim oItem As drUBCode = Me.Item(i)
                    ' Both assignments go through the BindingList indexer, so each swap raises two
                    ' ItemChanged events to bound controls.
                    Me.Item(i) = Me.Item(i + 1)
                    Me.Item(i + 1) = oItem : oItem = Nothing
                    bFlag = True : Exit For
                End If
            Next
        Loop
    End Sub

    Public Class drUBCode
        Implements System.ComponentModel.IEditableObject

        ''' <summary>
        ''' True from the first BeginEdit until EndEdit or CancelEdit. It guards both taking the
        ''' snapshot and restoring it.
        ''' </summary>
        Private IsEditing As Boolean = False

        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_SCut As String
        Private Old_Fee As Decimal
        Private Old_Units As Decimal

        Private Old_IdQualifier As Integer
        Private Old_IdModifier1 As Integer
        Private Old_IdModifier2 As Integer
        Private Old_IdModifier3 As Integer
        Private Old_IdUBRev As Integer
        Private Old_Description As String

        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            ' Only the first BeginEdit of an edit takes the snapshot.
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_SCut = _SCut
                Old_Fee = _Fee
                Old_Units = _Units

                Old_IdQualifier = _IdQualifier
                Old_IdModifier1 = _IdModifier1
                Old_IdModifier2 = _IdModifier2
                Old_IdModifier3 = _IdModifier3
                Old_IdUBRev = _IdUBRev
                Old_Description = _Description
            End If
        End Sub
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' A CancelEdit with no BeginEdit before it returns at once and leaves the current
            ' values untouched.
            If Not IsEditing Then Return
            _Id = Old_Id
            _Code = Old_Code
            _SCut = Old_SCut
            _Fee = Old_Fee
            _Units = Old_Units

            _IdQualifier = Old_IdQualifier
            _IdModifier1 = Old_IdModifier1
            _IdModifier2 = Old_IdModifier2
            _IdModifier3 = Old_IdModifier3
            _IdUBRev = Old_IdUBRev
            _Description = Old_Description
            IsEditing = False
        End Sub
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub

        Public Sub New()
            ' A blank row has zero Ids, zero fee and units, and empty strings.
            Me.Id = 0 : Me.Code = "" : Me.SCut = "" : Me.Fee = 0 : Me.Units = 0
            Me.IdQualifier = 0 : Me.IdModifier1 = 0 : Me.IdModifier2 = 0 : Me.IdModifier3 = 0 : Me.IdUBRev = 0
            Me.Description = ""
        End Sub
        ''' <summary>
        ''' The arguments map one to one, in order, onto the properties; AddUBCode passes them
        ''' through unchanged.
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sCut As String, ByVal nFee As Decimal, ByVal nUnits As Decimal, _
                       ByVal IdQualifier As Integer, ByVal IdModif1 As Integer, ByVal IdModif2 As Integer, ByVal IdModif3 As Integer, ByVal IdUBRev As Integer, ByVal description As String)
            Me.Id = nId : Me.Code = sCode : Me.SCut = sCut : Me.Fee = nFee : Me.Units = nUnits
            Me.IdQualifier = IdQualifier : Me.IdModifier1 = IdModif1 : Me.IdModifier2 = IdModif2 : Me.IdModifier3 = IdModif3 : Me.IdUBRev = IdUBRev
            Me.Description = description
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
        Private _Fee As Decimal
        Public Property Fee() As Decimal
            Get
                Return _Fee
            End Get
            Set(ByVal value As Decimal)
                _Fee = value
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

        Private _IdQualifier As Integer
        Public Property IdQualifier() As Integer
            Get
                Return _IdQualifier
            End Get
            Set(ByVal value As Integer)
                _IdQualifier = value
            End Set
        End Property
        Private _IdModifier1 As Integer
        Public Property IdModifier1() As Integer
            Get
                Return _IdModifier1
            End Get
            Set(ByVal value As Integer)
                _IdModifier1 = value
            End Set
        End Property
        Private _IdModifier2 As Integer
        Public Property IdModifier2() As Integer
            Get
                Return _IdModifier2
            End Get
            Set(ByVal value As Integer)
                _IdModifier2 = value
            End Set
        End Property
        Private _IdModifier3 As Integer
        Public Property IdModifier3() As Integer
            Get
                Return _IdModifier3
            End Get
            Set(ByVal value As Integer)
                _IdModifier3 = value
            End Set
        End Property
        Private _IdUBRev As Integer
        Public Property IdUBRev() As Integer
            Get
                Return _IdUBRev
            End Get
            Set(ByVal value As Integer)
                _IdUBRev = value
            End Set
        End Property
        Private _Description As String
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' The row is fully built before Add, so the ItemAdded event reaches bound controls with every
    ''' value already set.
    ''' </summary>
    Public Sub AddUBCode(ByVal nId As Integer, ByVal sCode As String, ByVal sCut As String, ByVal nFee As Decimal, ByVal nUnits As Decimal, _
                         ByVal nIdQualifier As Integer, ByVal IdModif1 As Integer, ByVal IdModif2 As Integer, ByVal IdModif3 As Integer, ByVal IdUBRev As Integer, ByVal description As String)
        Me.Add(New drUBCode(nId, sCode, sCut, nFee, nUnits, nIdQualifier, IdModif1, IdModif2, IdModif3, IdUBRev, description))
    End Sub
    Public ReadOnly Property ItemLast() As drUBCode
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raises ItemChanged for the first row with this Id so bound controls reread values set in
    ''' code. An unknown Id does nothing.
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
        ' The loop runs backward so that a removal does not shift the rows still to be checked.
        ' Every matching row is removed, and True is returned even when none matched.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then Me.RemoveAt(i)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Id 0 is never searched. On a miss the result is a new drUBCode that is not added to the list
    ''' when IsRetNew is True, and Nothing otherwise.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drUBCode
        If nId = 0 Then
            If IsRetNew Then Return New drUBCode Else Return Nothing
        End If
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then Return Me.Item(i)
        Next
        If IsRetNew Then Return New drUBCode Else Return Nothing
    End Function
End Class
