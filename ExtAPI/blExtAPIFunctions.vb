''' <summary>
''' Lists described API functions in a bindable list that controls can add to, edit, remove from and
''' sort. ApplySortCore sorts the inner list with a drComparer for the chosen property and
''' direction, records both, and raises a single Reset. Each drExtAPIFunction carries text fields
''' for its name, parameters, summary, return value and remarks, plus its own blErrorCodes list.
''' BeginEdit snapshots those fields and the list reference so that CancelEdit can restore them.
''' </summary>
Public Class blExtAPIFunctions
    Inherits System.ComponentModel.BindingList(Of drExtAPIFunction)

    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' Creates the pending row for the base AddNew. The row starts with empty text and a new, empty
    ''' error-code list.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim oExtAPIFunc As New drExtAPIFunction()
        Add(oExtAPIFunc)

        Return oExtAPIFunc

    End Function

    ''' <summary>
    ''' True in every case. Because it uses Overloads rather than Overrides, it is seen only through
    ''' this class type.
    ''' </summary>
    Public Overloads ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, _
    ByVal direction As System.ComponentModel.ListSortDirection)

        ' The inner storage is a List(Of T) when the list is built by the parameterless
        ' constructor. The cast therefore holds, and Sort runs in place with no per-item events.
        Dim items As List(Of blExtAPIFunctions.drExtAPIFunction) = TryCast(Me.Items, List(Of blExtAPIFunctions.drExtAPIFunction))

        If items IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim c As New drComparer(Of blExtAPIFunctions.drExtAPIFunction)(prop, direction)
            ' The sort is unstable, so functions whose keys compare equal can swap places.
            items.Sort(c)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If

        ' A Reset with index -1 makes bound controls rebuild every row.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))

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
        Me.m_Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return Me.m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property

    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub

    Public Sub AddExtAPIFunction()

        Add(New drExtAPIFunction)

    End Sub

    Public Sub AddExtAPIFunction(ByVal oFunc As drExtAPIFunction)

        Add(oFunc)

    End Sub

    ''' <summary>
    ''' Returns Nothing when the list is empty; otherwise it returns the item at index Count - 1 in
    ''' the present order.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drExtAPIFunction
        Get
            If Count > 0 Then
                Return Item(Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only the first function with the Id is reset, and bound controls redraw that row.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)

        For nIndex As Integer = 0 To Count - 1
            If Item(nIndex).Id = nId Then
                ResetItem(nIndex)

                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Iterates downward so each RemoveAt leaves the unvisited indexes in place. With Ids 3,3,4 and
    ''' nId 3, indexes 1 and 0 are removed and only 4 remains.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        For nIndex As Integer = Count - 1 To 0 Step -1
            If Item(nIndex).Id = nId Then
                RemoveAt(nIndex)
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' One documented function. ErrorCodes starts as an empty list of its own for each instance.
    ''' </summary>
    Public Class drExtAPIFunction
        Implements System.ComponentModel.IEditableObject

        Dim _Id As Integer = 0
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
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

        Dim _Params As String = ""
        Public Property Params() As String
            Get
                Return _Params
            End Get
            Set(ByVal value As String)
                _Params = value
            End Set
        End Property

        Dim _Summary As String = ""
        Public Property Summary() As String
            Get
                Return _Summary
            End Get
            Set(ByVal value As String)
                _Summary = value
            End Set
        End Property

        Dim _Returns As String = ""
        Public Property Returns() As String
            Get
                Return _Returns
            End Get
            Set(ByVal value As String)
                _Returns = value
            End Set
        End Property

        Dim _Remarks As String = ""
        Public Property Remarks() As String
            Get
                Return _Remarks
            End Get
            Set(ByVal value As String)
                _Remarks = value
            End Set
        End Property

        ''' <summary>
        ''' Created per instance, so two functions share an error-code list only if the setter
        ''' assigns the same one to both.
        ''' </summary>
        Dim _ErrorCodes As New blErrorCodes()
        Public Property ErrorCodes() As blErrorCodes
            Get
                Return _ErrorCodes
            End Get
            Set(ByVal value As blErrorCodes)
                _ErrorCodes = value
            End Set
        End Property

        Public Sub New()

        End Sub

        ''' <summary>
        ''' The parameter order differs from the property order: summary comes before params, and
        ''' remarks before returns. Callers must pass the values in this order.
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sSummary As String, ByVal sParams As String, ByVal sRemarks As String, ByVal sReturns As String)

            Me.Id = nId
            Me.Name = sName
            Me.Summary = sSummary
            Me.Params = sParams
            Me.Remarks = sRemarks
            Me.Returns = sReturns

        End Sub

        ''' <summary>
        ''' Snapshot taken by BeginEdit and read back by CancelEdit.
        ''' </summary>
        Dim Old_Id As Integer
        Dim Old_Name As String
        Dim Old_Params As String
        Dim Old_Summary As String
        Dim Old_Returns As String
        Dim Old_Remarks As String
        Dim Old_ErrorCodes As blErrorCodes

        Dim IsEditing As Boolean = False

        ''' <summary>
        ''' The snapshot is taken only on the first call. Repeated calls during one edit leave the
        ''' original values in place.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

            If IsEditing = False Then
                IsEditing = True
                Old_Id = _Id
                Old_Name = _Name
                Old_Params = _Params
                Old_Summary = _Summary
                Old_Returns = _Returns
                Old_Remarks = _Remarks
                ' Only the reference is saved. CancelEdit brings back the earlier list object, but
                ' not any changes made to the items inside it.
                Old_ErrorCodes = _ErrorCodes
            End If

        End Sub

        ''' <summary>
        ''' Relies on an earlier BeginEdit. Before one has run, the saved fields are still 0 and
        ''' Nothing.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _Name = Old_Name
            _Params = Old_Params
            _Summary = Old_Summary
            _Returns = Old_Returns
            _Remarks = Old_Remarks
            _ErrorCodes = Old_ErrorCodes
            IsEditing = False

        End Sub

        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

            IsEditing = False

        End Sub

    End Class


End Class
