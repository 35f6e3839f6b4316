' Holds in-memory row collections used by grids and by reporting code. The BindingList-based lists
' (arInsIdTypes, arInsurs, arNotes) hold items that implement IEditableObject, so a grid can
' snapshot a row when editing starts and roll it back on cancel. Clicking a column header sorts
' the backing List in place and then raises one Reset ListChanged event so bound controls redraw.
' The CollectionBase-based lists (arMedicares, arParTexts, arPat1500, arPatsBalances) are typed
' wrappers over plain public-field records and raise no binding notifications of their own.
' Lookups by Id in these classes are linear scans from index 0 (RemoveById scans from the end).
Imports System.ComponentModel

''' <summary>
''' This is a bindable list of insurance ID types. Sorting by a grid column uses ExtAPI.drComparer
''' with the chosen property and direction.
''' </summary>
Public Class arInsIdTypes
    Inherits BindingList(Of drIdType)


    ''' <summary>
    ''' BindingList.AddNew calls this when a bound grid starts a new row. The blank drIdType has Id
    ''' 0 and empty strings. It is appended through Add so ItemAdded fires, and it is returned so
    ''' the grid can edit it in place.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim drNew As New drIdType
        Me.Add(drNew)
        Return drNew
    End Function
    ''' <summary>
    ''' This is a new public property, not an override of SupportsChangeNotificationCore. It only
    ''' answers callers that use this class type directly.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get

    End Property
    ''' <summary>
    ''' These three fields record the last sort that ApplySortCore applied. IsSortedCore,
    ''' SortDirectionCore and SortPropertyCore read them back so a grid can show which column is
    ''' sorted and in which direction.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' Items is the wrapped IList. It is a List(Of drIdType) when the list was built with the
        ' parameterless constructor. If the cast fails, nothing is sorted and the list is reported
        ' as unsorted.
        Dim items As List(Of drIdType) = TryCast(Me.Items, List(Of drIdType))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop

            Dim pc As New ExtAPI.drComparer(Of drIdType)(prop, direction)
            ' Sorting the backing List directly moves items without raising per-item events, which
            ' is why one Reset is raised afterwards. List.Sort is not stable, so rows with equal
            ' keys may change their relative order.
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If

        ' A Reset with index -1 tells bound controls to re-read the whole list. It is raised even
        ' when the cast failed and nothing moved.
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
    ''' This only clears the flag. The items stay in their sorted order, because the pre-sort order
    ''' is not kept anywhere.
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
    ''' Enabling edit, add, remove and events lets a bound grid add, change and delete rows
    ''' directly.
    ''' </summary>
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub
    Public Sub SaveDefaultData()
    End Sub
    Public Sub AddIdType()
        Me.Add(New drIdType)
    End Sub
    ''' <summary>
    ''' The new item is built from a DataRow that has ID, CODE and NAME columns, as the
    ''' drIdType(DataRow) constructor requires.
    ''' </summary>
    Public Sub AddIdType(rw As DataRow)
        Me.Add(New drIdType(rw))
    End Sub

    ''' <summary>
    ''' Returns the item at the highest index, or Nothing when the list is empty. After a sort this
    ''' is the last item in sorted order, not necessarily the last one added.
    ''' </summary>
    ReadOnly Property ItemLast As drIdType
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The item properties raise no change events. Code that changes an item outside the grid calls
    ''' this to make ResetItem raise ItemChanged for that row. Only the first item with a matching
    ''' Id is refreshed; if none matches, nothing happens.
    ''' </summary>
    Public Sub RefreshItem(nId As Integer)
        For Ind As Integer = 0 To Me.Count - 1
            If Me.Item(Ind).Id = nId Then
                Me.ResetItem(Ind)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' The loop walks backwards so RemoveAt does not shift items that have not been visited yet.
    ''' Every item with the Id is removed, duplicates included. The result is True whether or not
    ''' anything matched.
    ''' </summary>
    Public Function RemoveById(nId As Integer) As Boolean
        For Ind As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(Ind).Id = nId Then
                Me.RemoveAt(Ind)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Id, Code and Name are held in private fields behind properties. The Old_ copies support the
    ''' IEditableObject rollback.
    ''' </summary>
    Public Class drIdType
        Implements IEditableObject

#Region "Fields,ReadOnlyProperties, Properties"
        Private _Id As Integer
        Private _Code As String
        Private _Name As String

        ''' <summary>
        ''' BeginEdit fills this snapshot and CancelEdit restores it.
        ''' </summary>
        Dim Old_Id As Integer
        Dim Old_Code As String
        Dim Old_Name As String

#End Region

        Public Sub New()
            Id = 0
            Code = ""
            Name = ""
        End Sub
        ''' <summary>
        ''' ID is converted implicitly to Integer. A DBNull in CODE or NAME makes CStr throw
        ''' InvalidCastException before Trim runs.
        ''' </summary>
        Public Sub New(rw As DataRow)
            Id = rw.Item("ID")
            Code = CStr(rw.Item("CODE")).Trim
            Name = CStr(rw.Item("NAME")).Trim
        End Sub

#Region "Interface IEditableObject"
        ''' <summary>
        ''' This flag makes later BeginEdit calls during the same edit keep the first snapshot, so a
        ''' cancel returns to the state from before editing began.
        ''' </summary>
        Dim IsEditing As Boolean = False

        Public Property Id As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property

        Public Property Code As String
            Get
                Return Me._Code
            End Get
            Set(ByVal Value As String)
                Me._Code = Value
            End Set
        End Property

        Public Property Name As String
            Get
                Return Me._Name
            End Get
            Set(ByVal Value As String)
                Me._Name = Value
            End Set
        End Property

        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If IsEditing = False Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name

            End If
        End Sub

        ''' <summary>
        ''' The snapshot is restored without checking IsEditing. If this runs before any BeginEdit,
        ''' the fields take the Old_ defaults: Id 0 and Nothing for both strings.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            IsEditing = False
        End Sub

        ''' <summary>
        ''' The setters have already written the edited values, so committing only clears the flag.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region

    End Class
End Class

''' <summary>
''' Bindable list of drInsur rows. It uses the same grid-sort machinery as arInsIdTypes, and adds a
''' Code sort, filling of rows from DM.Insur, and Id lookups that can optionally create an item.
''' </summary>
Public Class arInsurs
    Inherits BindingList(Of drInsur)


    Protected Overrides Function AddNewCore() As Object
        Dim drNew As New drInsur
        Me.Add(drNew)
        Return drNew
    End Function
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get

    End Property
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor
    ''' <summary>
    ''' This sorts in place with ExtAPI.drComparer and raises a Reset, exactly as
    ''' arInsIdTypes.ApplySortCore does.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim items As List(Of drInsur) = TryCast(Me.Items, List(Of drInsur))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop

            Dim pc As New ExtAPI.drComparer(Of drInsur)(prop, direction)
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If

        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
    Enum SortFields
        CODE
        NAME
    End Enum
    Public Sub New()
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True

    End Sub
    ''' <summary>
    ''' Sorts ascending by Code using Visual Basic string comparison, so the project's Option
    ''' Compare setting decides case sensitivity. After each swap the scan restarts from index 0.
    ''' For example, codes B,C,A become B,A,C, then A,B,C, and a final pass that finds no swap ends
    ''' the loop. Each swap goes through the indexer, so ItemChanged is raised twice per swap.
    ''' </summary>
    Public Sub Sort()
        Dim i As Integer
        Dim LastPos As Integer
        Dim Temp As drInsur
        Dim TempSort As Boolean

        ' A list with zero or one item is already sorted. This exit also keeps LastPos from going
        ' negative.
        If Count < 2 Then
            Exit Sub
        End If

        TempSort = True
        ' The last index compared is Count-2, so Item(i + 1) never goes past the end.
        LastPos = Count - 2
        Do While TempSort
            TempSort = False
            For i = 0 To LastPos
                If Item(i).Code > Item(i + 1).Code Then
                    Temp = Item(i)
                    Item(i) = Item(i + 1)
                    Item(i + 1) = Temp
                    Temp = Nothing
                    TempSort = True
                    Exit For
                End If
            Next
        Loop
    End Sub

    Public Sub AddInsur()
        Me.Add(New drInsur)
    End Sub
    Public Sub AddInsur(nId As Integer, sCode As String, sName As String)
        Me.Add(New drInsur(nId, sCode, sName))
    End Sub
    ''' <summary>
    ''' For each item, the DM.Insur row with the same Id supplies CODE, NAME and PHONE. Items with
    ''' no row get all three blanked. The values are converted implicitly, so a DBNull in any of
    ''' those columns throws InvalidCastException. Because the setters raise nothing, bound grids
    ''' show the new values only after a reset such as RefreshItem.
    ''' </summary>
    Public Sub FillInsursInfo()
        Dim nId As Integer
        Dim rwInsur As DataRow
        For ind As Integer = 0 To Me.Count - 1
            nId = Me.Item(ind).Id
            rwInsur = DM.Insur.GetRowById(nId)
            If rwInsur IsNot Nothing Then
                Me.Item(ind).Code = rwInsur("CODE")
                Me.Item(ind).Name = rwInsur("NAME")
                Me.Item(ind).Phone = rwInsur("PHONE")
            Else
                Me.Item(ind).Code = ""
                Me.Item(ind).Name = ""
                Me.Item(ind).Phone = ""
            End If
        Next
    End Sub
    ReadOnly Property ItemLast As drInsur
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property
    Public Sub RefreshItem(nId As Integer)
        For Ind As Integer = 0 To Me.Count - 1
            If Me.Item(Ind).Id = nId Then
                Me.ResetItem(Ind)
                Exit For
            End If
        Next
    End Sub
    Public Function RemoveById(nId As Integer) As Boolean
        For Ind As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(Ind).Id = nId Then
                Me.RemoveAt(Ind)
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' An Id of 0 returns Nothing and adds nothing. Otherwise the first item with that Id is
    ''' returned, or a new item holding only that Id is appended and returned. For example, with Ids
    ''' {3,7}, FindOrAdd(5) appends and returns item 5, while FindOrAdd(7) returns the existing
    ''' item.
    ''' </summary>
    Public Function FindOrAdd(nId As Integer) As drInsur
        If nId = 0 Then
            Return Nothing
        End If

        For Ind As Integer = 0 To Me.Count - 1
            If Me.Item(Ind).Id = nId Then
                Return Me.Item(Ind)
            End If
        Next

        Dim drNew = New drInsur
        drNew.Id = nId
        Me.Add(drNew)
        Return drNew
    End Function
    ''' <summary>
    ''' When the Id is 0 or not found, IsRetNew chooses between Nothing and a fresh blank drInsur.
    ''' That blank item is not added to the list, so changes to it do not appear in the collection.
    ''' </summary>
    Public Function FindById(nId As Integer, IsRetNew As Boolean) As drInsur
        If nId = 0 Then
            If IsRetNew = True Then
                Return New drInsur
            Else
                Return Nothing
            End If
        End If

        For Ind As Integer = 0 To Me.Count - 1
            If Me.Item(Ind).Id = nId Then
                Return Item(Ind)
            End If
        Next
        If IsRetNew = True Then
            Return New drInsur
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The insurer's editable values sit behind properties covered by the BeginEdit snapshot. The
    ''' address fields and Patients are public fields instead, so CancelEdit never reverts them.
    ''' </summary>
    Public Class drInsur
        Implements IEditableObject

#Region "Fields,ReadOnlyProperties, Properties"
        Private _Id As Integer
        Private _Code As String = ""
        Private _Name As String = ""
        Private _IdMedicare As Integer
        Private _IdInsType As Integer
        Private _InsType As String = ""
        Private _BillType As String = ""
        Private _Phone As String = ""
        Private _Paid_01_29 As Decimal = 0D
        Private _Paid_30_59 As Decimal = 0D
        Private _Paid_60_90 As Decimal = 0D
        Private _Paid_90_XX As Decimal = 0D

        Private Old_Id As Integer
        Private Old_Code As String = ""
        Private Old_Name As String = ""
        Private Old_IdMedicare As Integer
        Private Old_IdInsType As Integer
        Private Old_InsType As String = ""
        Private Old_BillType As String = ""
        Private Old_Phone As String = ""
        Private Old_Paid_01_29 As Decimal = 0D
        Private Old_Paid_30_59 As Decimal = 0D
        Private Old_Paid_60_90 As Decimal = 0D
        Private Old_Paid_90_XX As Decimal = 0D

        ''' <summary>
        ''' Data binding discovers properties rather than fields, so these public fields do not
        ''' appear as grid columns and are not part of the edit snapshot.
        ''' </summary>
        Public Address As String
        Public Address2 As String
        Public City As String
        Public IdState As Integer
        Public Zip As String
        Public ZipExt As String
        Public State As String
        Public Patients As arPatients

#End Region

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Only Id is set here. The string fields keep their "" initializers and the amounts stay
        ''' 0.
        ''' </summary>
        Public Sub New(ByVal nId As Integer)
            Id = nId
        End Sub
        Public Sub New(nId As Integer, sCode As String, sName As String)
            Id = nId
            Code = sCode
            Name = sName
        End Sub

#Region "Interface IEditableObject"
        Dim IsEditing As Boolean = False

        Public Property Id As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property

        Public Property Code As String
            Get
                Return Me._Code
            End Get
            Set(ByVal Value As String)
                Me._Code = Value
            End Set
        End Property

        Public Property Name As String
            Get
                Return Me._Name
            End Get
            Set(ByVal Value As String)
                Me._Name = Value
            End Set
        End Property

        Public Property IdMedicare As Integer
            Get
                Return Me._IdMedicare
            End Get
            Set(ByVal Value As Integer)
                Me._IdMedicare = Value
            End Set
        End Property

        Public Property IdInsType As Integer
            Get
                Return Me._IdInsType
            End Get
            Set(ByVal Value As Integer)
                Me._IdInsType = Value
            End Set
        End Property

        Public Property InsType As String
            Get
                Return Me._InsType
            End Get
            Set(ByVal Value As String)
                Me._InsType = Value
            End Set
        End Property

        Public Property BillType As String
            Get
                Return Me._BillType
            End Get
            Set(ByVal Value As String)
                Me._BillType = Value
            End Set
        End Property

        Public Property Paid_01_29 As Decimal
            Get
                Return Me._Paid_01_29
            End Get
            Set(ByVal Value As Decimal)
                Me._Paid_01_29 = Value
            End Set
        End Property

        Public Property Paid_30_59 As Decimal
            Get
                Return Me._Paid_30_59
            End Get
            Set(ByVal Value As Decimal)
                Me._Paid_30_59 = Value
            End Set
        End Property

        Public Property Paid_60_90 As Decimal
            Get
                Return Me._Paid_60_90
            End Get
            Set(ByVal Value As Decimal)
                Me._Paid_60_90 = Value
            End Set
        End Property

        Public Property Paid_90_XX As Decimal
            Get
                Return Me._Paid_90_XX
            End Get
            Set(ByVal Value As Decimal)
                Me._Paid_90_XX = Value
            End Set
        End Property

        Public Property Phone As String
            Get
                Return Me._Phone
            End Get
            Set(ByVal Value As String)
                Me._Phone = Value
            End Set
        End Property

        ''' <summary>
        ''' Snapshots all twelve property-backing fields. Only the first BeginEdit of an edit takes
        ''' the snapshot, as IsEditing guards it.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If IsEditing = False Then
                IsEditing = True
                Old_Id = _Id
                Old_Code = _Code
                Old_Name = _Name
                Old_IdMedicare = _IdMedicare
                Old_IdInsType = _IdInsType
                Old_InsType = _InsType
                Old_Paid_01_29 = _Paid_01_29
                Old_Paid_30_59 = _Paid_30_59
                Old_Paid_60_90 = _Paid_60_90
                Old_Paid_90_XX = _Paid_90_XX
                Old_BillType = _BillType
                Old_Phone = _Phone
            End If
        End Sub

        ''' <summary>
        ''' Restores all twelve fields from the snapshot and ends the edit. The address fields and
        ''' Patients are left as they are.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _Code = Old_Code
            _Name = Old_Name
            _IdMedicare = Old_IdMedicare
            _IdInsType = Old_IdInsType
            _InsType = Old_InsType
            _Paid_01_29 = Old_Paid_01_29
            _Paid_30_59 = Old_Paid_30_59
            _Paid_60_90 = Old_Paid_60_90
            _Paid_90_XX = Old_Paid_90_XX
            _BillType = Old_BillType
            _Phone = Old_Phone
            IsEditing = False
        End Sub

        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region

    End Class

End Class

''' <summary>
''' Typed list of drMedicare records over CollectionBase. It has no sorting and no binding events
''' beyond what CollectionBase provides.
''' </summary>
Public Class arMedicares
    Inherits CollectionBase

    Enum SortFields
        CODE
        RECEIVERID
    End Enum

    Public Sub AddMedicare(nId As Integer, sCode As String)
        List.Add(New drMedicare(nId, sCode))
    End Sub

    ''' <summary>
    ''' Out-of-range indexes throw ArgumentOutOfRangeException from CollectionBase. DirectCast
    ''' throws if the untyped List holds something other than a drMedicare.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As drMedicare
        Get
            Return DirectCast(List(Index), drMedicare)
        End Get
        Set(ByVal Value As drMedicare)
            List(Index) = Value
        End Set
    End Property

    ReadOnly Property ItemLast As drMedicare
        Get
            If List.Count > 0 Then
                ' List.Item returns Object, and here it is narrowed implicitly to drMedicare.
                Return List.Item(List.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' This record only holds settings in public fields. The constructor derives one flag: IsBCBSM
    ''' becomes True when the code, trimmed and upper-cased, equals CS_BCBSM. Only the input side is
    ''' trimmed and upper-cased. A Nothing code throws NullReferenceException at Trim.
    ''' </summary>
    Public Class drMedicare
        Public Id As Integer
        Public Code As String
        Public Receiver As String
        Public ReceiverId As String
        Public Submitter As String
        Public Type As Integer
        Public Is004010 As Boolean

        Public ISA07 As String
        Public IsGS03 As Boolean
        Public GS03 As String = ""
        Public IsWebUrl As Boolean
        Public WebUrl As String
        Public IsSendCode As Boolean
        Public SendCode As String
        Public IsVendCode As Boolean
        Public VendCode As String
        Public IsLoop1000B As Boolean
        Public Loop1000BCode As String
        Public IsLoop1000A As Boolean
        Public Loop1000ACode As String
        Public IsBCBSM As Boolean = False
        Public IsDefMedicare As Boolean = False
        Public IsQualCode As Boolean
        Public QualCode As String
        Public IsShowZeroOnClaimLevel As Boolean = False
        Public IsShowZeroOnServiceLineLevel As Boolean = False
        Public IsZENTEVELClearinghouse As Boolean
        Public Sub New(nId As Integer, sCode As String)
            Id = nId
            Code = sCode
            If sCode.Trim.ToUpper = CS_BCBSM Then
                IsBCBSM = True
            End If
        End Sub
    End Class
End Class

''' <summary>
''' Bindable list of drNote rows with the same grid-sort machinery as arInsIdTypes, plus a Code sort
''' and Id lookups.
''' </summary>
Public Class arNotes
    Inherits BindingList(Of drNote)

    Protected Overrides Function AddNewCore() As Object
        Dim drNew As New drNote
        Me.Add(drNew)
        Return drNew
    End Function
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get

    End Property
    Private m_Sorted As Boolean = False
    Private m_SortDirection As ListSortDirection
    Private m_SortProperty As PropertyDescriptor
    ''' <summary>
    ''' This sorts in place with ExtAPI.drComparer and raises a Reset, exactly as
    ''' arInsIdTypes.ApplySortCore does.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim items As List(Of drNote) = TryCast(Me.Items, List(Of drNote))
        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop

            Dim pc As New ExtAPI.drComparer(Of drNote)(prop, direction)
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If

        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
        AllowEdit = True
        AllowNew = True
        AllowRemove = True
        RaiseListChangedEvents = True
    End Sub
    ''' <summary>
    ''' Uses the same restart-after-each-swap ascending Code sort as arInsurs.Sort, and likewise
    ''' raises ItemChanged for every swap.
    ''' </summary>
    Public Sub Sort()
        Dim i As Integer
        Dim LastPos As Integer
        Dim Temp As drNote
        Dim TempSort As Boolean

        If Count < 2 Then
            Exit Sub
        End If

        TempSort = True
        LastPos = Count - 2
        Do While TempSort
            TempSort = False
            For i = 0 To LastPos
                If Item(i).Code > Item(i + 1).Code Then
                    Temp = Item(i)
                    Item(i) = Item(i + 1)
                    Item(i + 1) = Temp
                    Temp = Nothing
                    TempSort = True
                    Exit For
                End If
            Next
        Loop
    End Sub

    Public Sub AddNote()
        Me.Add(New drNote)
    End Sub
    ''' <summary>
    ''' The caller's instance itself is added, not a copy, so later changes to oNote show in the
    ''' list.
    ''' </summary>
    Public Sub AddNote(oNote As drNote)
        Me.Add(oNote)
    End Sub

    ReadOnly Property ItemLast As drNote
        Get
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property
    Public Sub RefreshItem(nId As Integer)
        For Ind As Integer = 0 To Me.Count - 1
            If Me.Item(Ind).Id = nId Then
                Me.ResetItem(Ind)
                Exit For
            End If
        Next
    End Sub
    Public Function RemoveById(nId As Integer) As Boolean
        For Ind As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(Ind).Id = nId Then
                Me.RemoveAt(Ind)
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' An Id of 0 or no match returns either Nothing or a new detached drNote, depending on
    ''' IsRetNew. The new note has IsNew True and is not added to the list.
    ''' </summary>
    Public Function FindById(nId As Integer, IsRetNew As Boolean) As drNote
        If nId = 0 Then
            If IsRetNew = True Then
                Return New drNote
            Else
                Return Nothing
            End If
        End If

        For Ind As Integer = 0 To Me.Count - 1
            If Me.Item(Ind).Id = nId Then
                Return Item(Ind)
            End If
        Next
        If IsRetNew = True Then
            Return New drNote
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Note record whose DOS property keeps the display string StrDOS in step. All fields are
    ''' copied by BeginEdit and restored by CancelEdit.
    ''' </summary>
    Public Class drNote
        Implements IEditableObject

#Region "Fields,ReadOnlyProperties, Properties"
        Private _Id As Integer
        Private _IdPatient As Integer
        Private _IdClaim As Integer
        Private _DOS As Date
        Private _StrDOS As String
        Private _Code As String
        Private _Note As String
        Private _FileName As String
        Private _FilePath As String
        Private _PatFullName As String
        Private _IsNew As Boolean
        Private _TextLines As String

        Private Old_Id As Integer
        Private Old_IdPatient As Integer
        Private Old_IdClaim As Integer
        Private Old_DOS As Date
        Private Old_StrDOS As String
        Private Old_Code As String
        Private Old_Note As String
        Private Old_FileName As String
        Private Old_FilePath As String
        Private Old_PatFullName As String
        Private Old_IsNew As Boolean
        Private Old_TextLines As String
#End Region
        ''' <summary>
        ''' Assigning DOS through its setter, rather than the field, sets StrDOS to CS_NODATE. The
        ''' 12/30/1899 value serves as the no-date marker throughout this class.
        ''' </summary>
        Public Sub New()
            IsNew = True
            Id = 0
            IdPatient = 0
            IdClaim = 0
            DOS = #12/30/1899#
            Code = ""
            Note = ""
            FileName = ""
            FilePath = ""
            PatFullName = ""
            TextLines = ""
        End Sub
        ''' <summary>
        ''' Copies the content fields into NewNote, leaving its Id and IsNew untouched so the target
        ''' keeps its own identity. StrDOS is rebuilt by the DOS setter, so a StrDOS that was set
        ''' directly on the source is not carried over.
        ''' </summary>
        Public Sub CopyTo(ByVal NewNote As drNote)
            NewNote.Code = Me.Code
            NewNote.DOS = Me.DOS
            NewNote.FileName = Me.FileName
            NewNote.FilePath = Me.FilePath
            NewNote.IdClaim = Me.IdClaim
            NewNote.IdPatient = Me.IdPatient
            NewNote.Note = Me.Note
            NewNote.PatFullName = Me.PatFullName
            NewNote.TextLines = Me.TextLines
        End Sub
#Region "Interface IEditableObject"
        Dim IsEditing As Boolean = False

        Public Property Id As Integer
            Get
                Return _Id
            End Get
            Set(ByVal Value As Integer)
                _Id = Value
            End Set
        End Property
        Public Property IdClaim As Integer
            Get
                Return _IdClaim
            End Get
            Set(ByVal value As Integer)
                _IdClaim = value
            End Set
        End Property
        Public Property IdPatient As Integer
            Get
                Return _IdPatient
            End Get
            Set(ByVal value As Integer)
                _IdPatient = value
            End Set
        End Property
        ''' <summary>
        ''' Setting DOS also recomputes StrDOS: the 12/30/1899 marker gives CS_NODATE, and any other
        ''' date is formatted by Main.GetDateAsString224. Setting StrDOS directly does not change
        ''' DOS, so the two can differ.
        ''' </summary>
        Public Property DOS As Date
            Get
                Return _DOS
            End Get
            Set(value As Date)
                _DOS = value
                If value = #12/30/1899# Then
                    _StrDOS = CS_NODATE
                Else
                    _StrDOS = Main.GetDateAsString224(value)
                End If
            End Set
        End Property
        Public Property StrDOS As String
            Get
                Return _StrDOS
            End Get
            Set(value As String)
                _StrDOS = value
            End Set
        End Property
        Public Property Code As String
            Get
                Return _Code
            End Get
            Set(value As String)
                _Code = value
            End Set
        End Property

        Public Property Note As String
            Get
                Return _Note
            End Get
            Set(value As String)
                _Note = value
            End Set
        End Property
        Public Property FileName As String
            Get
                Return _FileName
            End Get
            Set(value As String)
                _FileName = value
            End Set
        End Property
        Public Property FilePath As String
            Get
                Return _FilePath
            End Get
            Set(value As String)
                _FilePath = value
            End Set
        End Property

        Public Property PatFullName As String
            Get
                Return _PatFullName
            End Get
            Set(value As String)
                _PatFullName = value
            End Set
        End Property

        Public Property IsNew As Boolean
            Get
                Return _IsNew
            End Get
            Set(value As Boolean)
                _IsNew = value
            End Set
        End Property
        Public Property TextLines As String
            Get
                Return _TextLines
            End Get
            Set(value As String)
                _TextLines = value
            End Set
        End Property
        ''' <summary>
        ''' Both DOS and StrDOS are snapshotted, so a cancel restores them as a matching pair.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If IsEditing = False Then
                IsEditing = True
                Old_Id = _Id
                Old_IdPatient = _IdPatient
                Old_IdClaim = _IdClaim
                Old_DOS = _DOS
                Old_StrDOS = _StrDOS
                Old_Code = _Code
                Old_Note = _Note
                Old_FileName = _FileName
                Old_FilePath = _FilePath
                Old_PatFullName = _PatFullName
                Old_IsNew = _IsNew
                Old_TextLines = _TextLines
            End If
        End Sub

        ''' <summary>
        ''' Writes the backing fields directly, bypassing the DOS setter, so the restored StrDOS is
        ''' the snapshot value rather than a recomputed one.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _IdPatient = Old_IdPatient
            _IdClaim = Old_IdClaim
            _DOS = Old_DOS
            _StrDOS = Old_StrDOS
            _Code = Old_Code
            _Note = Old_Note
            _FileName = Old_FileName
            _FilePath = Old_FilePath
            _PatFullName = Old_PatFullName
            _IsNew = Old_IsNew
            _TextLines = Old_TextLines
            IsEditing = False
        End Sub

        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region
    End Class
End Class

''' <summary>
''' Typed list of drParText records. Each record starts with both text strings set to "".
''' </summary>
Public Class arParTexts
    Inherits CollectionBase

    Public Sub AddParText(nId As Integer)
        List.Add(New drParText(nId))
    End Sub

    Default Public Property Item(ByVal Index As Integer) As drParText
        Get
            Return DirectCast(List(Index), drParText)
        End Get
        Set(ByVal Value As drParText)
            List(Index) = Value
        End Set
    End Property

    ReadOnly Property ItemLast As drParText
        Get
            If List.Count > 0 Then
                Return List.Item(List.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    Public Class drParText
        Public Id As Integer
        Public TextLines As String = ""
        Public TextLinesWord As String = ""
        Public Sub New(nId As Integer)
            Id = nId
        End Sub
    End Class
End Class

''' <summary>
''' Two-level structure in which each patient holds its own list of claims. A patient creates an
''' empty claim list when constructed, so AddClaim can be called at once.
''' </summary>
Public Class arPat1500
    Inherits CollectionBase
    Public Sub AddPatient(nId As Integer)
        List.Add(New drPatient(nId))
    End Sub

    Default Public Property Item(ByVal Index As Integer) As drPatient
        Get
            Return DirectCast(List(Index), drPatient)
        End Get
        Set(ByVal Value As drPatient)
            List(Index) = Value
        End Set
    End Property

    ReadOnly Property ItemLast As drPatient
        Get
            If List.Count > 0 Then
                Return List.Item(List.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    Public Class drPatient
        Public Id As Integer
        Public ServiceLinesAll As Integer
        Public Claims As arClaims1500
        Public Sub New(nId As Integer)
            Id = nId
            Claims = New arClaims1500
        End Sub
        ''' <summary>
        ''' Passes the claim Id on to Claims.AddClaim. Duplicate Ids are not checked and are added
        ''' again.
        ''' </summary>
        Public Sub AddClaim(IdClaim As Integer)
            Claims.AddClaim(IdClaim)
        End Sub
    End Class

    Public Class arClaims1500
        Inherits CollectionBase
        Public Sub AddClaim(nId As Integer)
            List.Add(New drClaim(nId))
        End Sub

        Default Public Property Item(ByVal Index As Integer) As drClaim
            Get
                Return DirectCast(List(Index), drClaim)
            End Get
            Set(ByVal Value As drClaim)
                List(Index) = Value
            End Set
        End Property

        ReadOnly Property ItemLast As drClaim
            Get
                If List.Count > 0 Then
                    Return List.Item(List.Count - 1)
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Joins the claim Ids in list order with commas. For example, claims 12, 15 and 40 give
        ''' "12,15,40", and an empty list gives "".
        ''' </summary>
        Public Function GetIdsClaimsString() As String
            Dim ClaimsStr As String = ""
            For Ind As Integer = 0 To Count - 1
                ClaimsStr &= Me.Item(Ind).Id.ToString & ","
            Next
            ' Every Id adds a trailing comma, so the final one is trimmed here. On an empty
            ' string, Right returns "" and nothing is trimmed.
            If Right(ClaimsStr, 1) = "," Then
                ClaimsStr = Left(ClaimsStr, ClaimsStr.Length - 1)
            End If
            Return ClaimsStr
        End Function
        Public Class drClaim
            Public Id As Integer
            Public ServiceLines As Integer
            Public Sub New(nId As Integer)
                Id = nId
            End Sub
        End Class
    End Class

End Class

''' <summary>
''' Keeps one running balance per patient Id, with entries in the order their Ids were first seen.
''' </summary>
Public Class arPatsBalances
    Inherits CollectionBase

    ''' <summary>
    ''' Ids below 1 are ignored. An Id that is already present has nBalance added to its total;
    ''' otherwise a new entry is appended. For example, AddBalance(5, 10.50) then AddBalance(5,
    ''' -3.25) leaves one entry holding 7.25, and AddBalance(0, 100) changes nothing. Each call
    ''' scans the list linearly.
    ''' </summary>
    Public Sub AddBalance(IdPatient As Integer, nBalance As Decimal)
        If IdPatient < 1 Then
            Exit Sub
        End If
        For Ind As Integer = 0 To Count - 1
            If Me.Item(Ind).Id = IdPatient Then
                Me.Item(Ind).Balance += nBalance
                Exit Sub
            End If
        Next
        List.Add(New drPatBalance(IdPatient, nBalance))
    End Sub

    Default Public Property Item(ByVal Index As Integer) As drPatBalance
        Get
            Return DirectCast(List(Index), drPatBalance)
        End Get
        Set(ByVal Value As drPatBalance)
            List(Index) = Value
        End Set
    End Property

    ReadOnly Property ItemLast As drPatBalance
        Get
            If List.Count > 0 Then
                Return List.Item(List.Count - 1)
            End If
            Return Nothing
        End Get
    End Property

    Public Class drPatBalance
        Public Id As Integer
        Public Balance As Decimal
        Public Sub New(nId As Integer, nBalance As Decimal)
            Id = nId
            Balance = nBalance
        End Sub
    End Class
End Class
