' Holds procedure line records in a BindingList that data-bound controls can add to, edit, remove
' from and sort. Sorting hands a property and direction to drComparer and reorders the list's own
' backing List in place. It then raises a full Reset so bound views reload every row. Each
' drProcedureLine implements IEditableObject with a parallel set of Old_ fields: the first
' BeginEdit copies into them and CancelEdit copies back. The helpers at the end find lines by
' their Id property with linear scans, and RemoveById removes every match.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel

''' <summary>
''' The list owns the sort state (m_Sorted, m_SortDirection, m_SortProperty) that the base class
''' reads through the *Core overrides. The rows themselves are the nested drProcedureLine objects.
''' </summary>
Public Class blProcedureLines
    Inherits BindingList(Of blProcedureLines.drProcedureLine)

#Region "Sort"

    ''' <summary>
    ''' These three fields are set only by ApplySortCore. RemoveSortCore clears only m_Sorted, so
    ''' the direction and property keep their last values after a sort is removed.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' BindingList.AddNew calls this to make the row a grid shows for a new entry. The object is
    ''' added here with Me.Add, so it is already in the list, with Id 0, when returned. Returning
    ''' the same instance lets the base class track it as the pending new item.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object

        Dim newobj As New drProcedureLine
        Me.Add(newobj)

        Return newobj

    End Function

    ''' <summary>
    ''' An ordinary public property, not an override of a base member, that always answers True to
    ''' code that reads it directly.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Sorts the stored rows in place, so the order before the sort is not kept anywhere. Rows
    ''' added afterwards are appended at the end without re-sorting, while IsSortedCore still
    ''' reports True.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Me.Items is typed as IList(Of T); only when it really is a List(Of T) can List.Sort be
        ' used. If the cast fails, nothing is reordered and the list is marked unsorted.
        Dim items As List(Of drProcedureLine) = TryCast(Me.Items, List(Of drProcedureLine))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            ' The comparer receives the PropertyDescriptor chosen by the bound control together
            ' with the requested direction.
            Dim pc As New drComparer(Of drProcedureLine)(prop, direction)
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If
        ' Raised on both branches. The Reset type with index -1 tells bound controls that any row
        ' may have moved, so they rebuild their whole view instead of updating single rows.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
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
    ''' Only the flag is cleared; the rows stay in their sorted order, because there is no saved
    ''' original order to return to.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub

    ''' <summary>
    ''' Reports the direction of the last ApplySortCore call, or the enum's default value if no sort
    ''' has been applied yet.
    ''' </summary>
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
#End Region


    ''' <summary>
    ''' Turns on editing, adding and removing through bound controls, and makes the list raise
    ''' ListChanged events for its own changes.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' A plain data row whose setters only store values. It raises no change events of its own, so
    ''' a bound view learns about changed values only through RefreshItem or a Reset. It implements
    ''' IEditableObject so a grid can roll back a row edit.
    ''' </summary>
    Public Class drProcedureLine
        Implements IEditableObject


        Private _Id As Integer = 0
        Private _IdModif1 As Integer
        Private _IdModif2 As Integer
        Private _IdModif3 As Integer
        Private _IdModif4 As Integer
        ''' <summary>
        ''' Both service dates start at 12/30/1899 rather than Date.MinValue, and the matching Old_
        ''' fields use the same default.
        ''' </summary>
        Private _ServFrom As Date = #12/30/1899#
        Private _ServTo As Date = #12/30/1899#
        Private _UnitsCharge As Decimal
        Private _UnitsDays As Decimal
        ''' <summary>
        ''' Every diagnosis flag starts True on a new line, and its Old_ copy starts True as well.
        ''' </summary>
        Private _IsDiagnos1 As Boolean = True
        Private _IsDiagnos2 As Boolean = True
        Private _IsDiagnos3 As Boolean = True
        Private _IsDiagnos4 As Boolean = True
        Private _IsDiagnos5 As Boolean = True
        Private _IsDiagnos6 As Boolean = True
        Private _IsDiagnosG As Boolean = True
        Private _IsDiagnosH As Boolean = True
        Private _IsDiagnosI As Boolean = True
        Private _IsDiagnosJ As Boolean = True
        Private _IsDiagnosK As Boolean = True
        Private _IsDiagnosL As Boolean = True
        Private _Modifiers As String = ""
        Private _ProcCode As String = ""
        Private _IdServicePlace As Integer
        Private _IdServiceType As Integer
        Private _IdRevenueCode As Integer
        Private _IdHPPSCode As Integer


        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property

        Public Property IdModif1() As Integer
            Get
                Return _IdModif1
            End Get
            Set(ByVal Value As Integer)
                _IdModif1 = Value
            End Set
        End Property

        Public Property IdModif2() As Integer
            Get
                Return _IdModif2
            End Get
            Set(ByVal Value As Integer)
                _IdModif2 = Value
            End Set
        End Property

        Public Property IdModif3() As Integer
            Get
                Return _IdModif3
            End Get
            Set(ByVal Value As Integer)
                _IdModif3 = Value
            End Set
        End Property

        Public Property IdModif4() As Integer
            Get
                Return _IdModif4
            End Get
            Set(ByVal Value As Integer)
                _IdModif4 = Value
            End Set
        End Property

        Public Property IsDiagnos1() As Boolean
            Get
                Return _IsDiagnos1
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnos1 = Value
            End Set
        End Property

        Public Property IsDiagnos2() As Boolean
            Get
                Return _IsDiagnos2
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnos2 = Value
            End Set
        End Property

        Public Property IsDiagnos3() As Boolean
            Get
                Return _IsDiagnos3
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnos3 = Value
            End Set
        End Property

        Public Property IsDiagnos4() As Boolean
            Get
                Return _IsDiagnos4
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnos4 = Value
            End Set
        End Property
        Public Property IsDiagnos5() As Boolean
            Get
                Return _IsDiagnos5
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnos5 = Value
            End Set
        End Property
        Public Property IsDiagnos6() As Boolean
            Get
                Return _IsDiagnos6
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnos6 = Value
            End Set
        End Property

        Public Property IsDiagnosG() As Boolean
            Get
                Return _IsDiagnosG
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnosG = Value
            End Set
        End Property
        Public Property IsDiagnosH() As Boolean
            Get
                Return _IsDiagnosH
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnosH = Value
            End Set
        End Property
        Public Property IsDiagnosI() As Boolean
            Get
                Return _IsDiagnosI
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnosI = Value
            End Set
        End Property
        Public Property IsDiagnosJ() As Boolean
            Get
                Return _IsDiagnosJ
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnosJ = Value
            End Set
        End Property
        Public Property IsDiagnosK() As Boolean
            Get
                Return _IsDiagnosK
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnosK = Value
            End Set
        End Property
        Public Property IsDiagnosL() As Boolean
            Get
                Return _IsDiagnosL
            End Get
            Set(ByVal Value As Boolean)
                _IsDiagnosL = Value
            End Set
        End Property

        Public Property ServiceFrom() As Date
            Get
                Return _ServFrom
            End Get
            Set(ByVal Value As Date)
                _ServFrom = Value
            End Set
        End Property
        Public Property ServiceTo() As Date
            Get
                Return _ServTo
            End Get
            Set(ByVal Value As Date)
                _ServTo = Value
            End Set
        End Property

        Public Property UnitsCharge() As Decimal
            Get
                Return _UnitsCharge
            End Get
            Set(ByVal Value As Decimal)
                _UnitsCharge = Value
            End Set
        End Property
        Public Property UnitsDays() As Decimal
            Get
                Return _UnitsDays
            End Get
            Set(ByVal Value As Decimal)
                _UnitsDays = Value
            End Set
        End Property

        Public Property Modifiers() As String
            Get
                Return _Modifiers
            End Get
            Set(ByVal Value As String)
                _Modifiers = Value
            End Set
        End Property

        Public Property ProcCode() As String
            Get
                Return _ProcCode
            End Get
            Set(ByVal Value As String)
                _ProcCode = Value
            End Set
        End Property

        Public Property IdServicePlace() As Integer
            Get
                Return _IdServicePlace
            End Get
            Set(ByVal Value As Integer)
                _IdServicePlace = Value
            End Set
        End Property

        Public Property IdServiceType() As Integer
            Get
                Return _IdServiceType
            End Get
            Set(ByVal Value As Integer)
                _IdServiceType = Value
            End Set
        End Property

        Public Property IdRevenueCode() As Integer
            Get
                Return _IdRevenueCode
            End Get
            Set(ByVal Value As Integer)
                _IdRevenueCode = Value
            End Set
        End Property

        Public Property IdHPPSCode() As Integer
            Get
                Return _IdHPPSCode
            End Get
            Set(ByVal Value As Integer)
                _IdHPPSCode = Value
            End Set
        End Property


        ''' <summary>
        ''' Snapshot of each editable field, filled by BeginEdit and read by CancelEdit. If
        ''' CancelEdit runs without a prior BeginEdit, these initial defaults are copied back.
        ''' Old_Modifiers and Old_ProcCode have no initializer, so in that case the two strings
        ''' become Nothing rather than "".
        ''' </summary>
        Private Old_Id As Integer

        Private Old_IdModif1 As Integer

        Private Old_IdModif2 As Integer

        Private Old_IdModif3 As Integer

        Private Old_IdModif4 As Integer

        Private Old_ServFrom As Date = #12/30/1899#

        Private Old_ServTo As Date = #12/30/1899#

        Private Old_UnitsCharge As Decimal

        Private Old_UnitsDays As Decimal

        Private Old_IsDiagnos1 As Boolean = True

        Private Old_IsDiagnos2 As Boolean = True

        Private Old_IsDiagnos3 As Boolean = True

        Private Old_IsDiagnos4 As Boolean = True

        Private Old_IsDiagnos5 As Boolean = True

        Private Old_IsDiagnos6 As Boolean = True

        Private Old_IsDiagnosG As Boolean = True

        Private Old_IsDiagnosH As Boolean = True

        Private Old_IsDiagnosI As Boolean = True

        Private Old_IsDiagnosJ As Boolean = True

        Private Old_IsDiagnosK As Boolean = True

        Private Old_IsDiagnosL As Boolean = True

        Private Old_Modifiers As String

        Private Old_ProcCode As String

        Private Old_DiagCodes As String

        Private Old_IdServicePlace As Integer

        Private Old_IdServiceType As Integer

        Private Old_IdRevenueCode As Integer

        Private Old_IdHPPSCode As Integer

        ''' <summary>
        ''' True between the first BeginEdit and the following EndEdit or CancelEdit.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' Bound controls may call BeginEdit several times during one edit, and the IsEditing guard
        ''' keeps the snapshot from the first call. Example: IdModif1 is 3, BeginEdit, set it to 5,
        ''' BeginEdit again, then CancelEdit restores 3, not 5.
        ''' </summary>
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_IsDiagnos1 = _IsDiagnos1
                Old_IsDiagnos2 = _IsDiagnos2
                Old_IsDiagnos3 = _IsDiagnos3
                Old_IsDiagnos4 = _IsDiagnos4
                Old_IsDiagnos5 = _IsDiagnos5
                Old_IsDiagnos6 = _IsDiagnos6
                Old_IsDiagnosG = _IsDiagnosG
                Old_IsDiagnosH = _IsDiagnosH
                Old_IsDiagnosI = _IsDiagnosI
                Old_IsDiagnosJ = _IsDiagnosJ
                Old_IsDiagnosK = _IsDiagnosK
                Old_IsDiagnosL = _IsDiagnosL
                Old_IdModif1 = _IdModif1
                Old_IdModif2 = _IdModif2
                Old_IdModif3 = _IdModif3
                Old_IdModif4 = _IdModif4
                Old_Modifiers = _Modifiers
                Old_ProcCode = _ProcCode
                Old_ServFrom = _ServFrom
                Old_ServTo = _ServTo
                Old_UnitsCharge = _UnitsCharge
                Old_UnitsDays = _UnitsDays
                Old_IdServicePlace = _IdServicePlace
                Old_IdServiceType = _IdServiceType
                Old_IdRevenueCode = _IdRevenueCode
                Old_IdHPPSCode = _IdHPPSCode
            End If
        End Sub

        ''' <summary>
        ''' Copies every snapshot field back without checking IsEditing, then ends the edit. Values
        ''' restored this way raise no change notification from the row itself.
        ''' </summary>
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            _Id = Old_Id
            _IsDiagnos1 = Old_IsDiagnos1
            _IsDiagnos2 = Old_IsDiagnos2
            _IsDiagnos3 = Old_IsDiagnos3
            _IsDiagnos4 = Old_IsDiagnos4
            _IsDiagnos5 = Old_IsDiagnos5
            _IsDiagnos6 = Old_IsDiagnos6
            _IsDiagnosG = Old_IsDiagnosG
            _IsDiagnosH = Old_IsDiagnosH
            _IsDiagnosI = Old_IsDiagnosI
            _IsDiagnosJ = Old_IsDiagnosJ
            _IsDiagnosK = Old_IsDiagnosK
            _IsDiagnosL = Old_IsDiagnosL
            _IdModif1 = Old_IdModif1
            _IdModif2 = Old_IdModif2
            _IdModif3 = Old_IdModif3
            _IdModif4 = Old_IdModif4
            _Modifiers = Old_Modifiers
            _ProcCode = Old_ProcCode
            _ServFrom = Old_ServFrom
            _ServTo = Old_ServTo
            _UnitsCharge = Old_UnitsCharge
            _UnitsDays = Old_UnitsDays
            _IdServicePlace = Old_IdServicePlace
            _IdServiceType = Old_IdServiceType
            _IdRevenueCode = Old_IdRevenueCode
            _IdHPPSCode = Old_IdHPPSCode
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the current values and only clears the flag, so the next BeginEdit takes a fresh
        ''' snapshot.
        ''' </summary>
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            IsEditing = False
        End Sub


    End Class

    ''' <summary>
    ''' Appends a default row with Id 0, so it is reached by RefreshItem(0) or RemoveById(0) until
    ''' its Id is set.
    ''' </summary>
    Public Sub AddProcedureLine()
        Me.Add(New drProcedureLine)
    End Sub

    Public Sub AddProcedureLine(ByVal oProcedure As drProcedureLine)
        Me.Add(oProcedure)
    End Sub

    ''' <summary>
    ''' Returns Nothing on an empty list instead of throwing.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drProcedureLine
        Get
            If Me.Count > 0 Then Return Me.Item(Me.Count - 1) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Scans from index 0 and calls ResetItem only for the first row whose Id matches, which raises
    ''' an ItemChanged event at that index. Later rows with the same Id are not refreshed, and an Id
    ''' that is not found does nothing.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                ResetItem(i)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks backwards so that RemoveAt shifts only rows already visited, and removes every row
    ''' with the Id. Example: Ids [5, 7, 5] with nId 5: i=2 removes, giving [5, 7]; i=1 keeps 7; i=0
    ''' removes, leaving [7].
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean

        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then
                Me.RemoveAt(i)
                Continue For
            End If
        Next

        ' The result is True whether or not any row was removed, so it cannot tell a caller that
        ' the Id was found.
        Return True
    End Function

End Class
