' Keeps a bindable list of drElectronicStatement rows that grids can edit, add to, remove from and
' sort in place. ApplySortCore records the property and direction that SortPropertyCore and
' SortDirectionCore report, then raises a Reset so bound controls redraw every row. RefreshItem
' and RemoveById find rows by their Id field.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Public Class ElectronicStatement
    Inherits BindingList(Of drElectronicStatement)

    'Private Members
    Dim m_Sorted As Boolean = False
    Dim m_SortDirection As ListSortDirection
    Dim m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Called when a bound control asks for a new row. The blank row is added first, which raises
    ''' ItemAdded, and is then returned so the control can edit it.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim drItem As New drElectronicStatement
        Add(drItem)
        Return drItem
    End Function

    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Sorting needs the backing store to be a List(Of T). If it is anything else, no sort
        ' happens and the list reports itself unsorted, but the Reset below is still raised.
        Dim items As List(Of drElectronicStatement) = TryCast(Me.Items, List(Of drElectronicStatement))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            Dim pc As New ExtAPI.drComparer(Of drElectronicStatement)(prop, direction)

            items.Sort(pc)

            m_Sorted = True
        Else
            m_Sorted = False
        End If

        Dim lca As New ListChangedEventArgs(ListChangedType.Reset, -1)
        OnListChanged(lca)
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
    ''' Only the flag is cleared; the rows keep their sorted order.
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

    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    Public Sub AddStatement()
        Add(New drElectronicStatement())
    End Sub

    Public Sub AddClaim(ByVal oElectronicStatement As drElectronicStatement)
        Add(oElectronicStatement)
    End Sub

    Public ReadOnly Property ItemLast() As drElectronicStatement
        Get
            If Count > 0 Then
                Return Me(Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Sub RefreshItem(ByVal nId As Integer)
        Dim i As Integer
        ' Stops at the first row with a matching Id, so later rows with the same Id get no change
        ' notice.
        For i = 0 To Me.Count - 1
            If Me.Items(i).Id = nId Then
                Me.ResetItem(i)
                Exit For
            End If
        Next
    End Sub

    Public Function RemoveById(ByVal nId As Integer) As Boolean
        ' Walks backward so each RemoveAt shifts only rows already checked. Every row with the Id
        ' is removed, and True is returned even when none matched.
        For i As Integer = Count - 1 To 0 Step -1
            If Me(i).Id = nId Then
                RemoveAt(i)
            End If
        Next
        Return True
    End Function

End Class

Public Class drElectronicStatement
    Public Property Id As Integer = 0
End Class
