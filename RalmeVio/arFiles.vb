''' <summary>
''' A bindable list of file records (Id, Name, Path, Note) for data-bound controls. A bound
''' control's sort request reaches ApplySortCore, which sorts the inner list in place with
''' ExtAPI.drComparer and raises a Reset so the view reloads; the sort fields only report that sort
''' back. Sort is a separate ordering by Name alone, and the Id helpers find, refresh or remove
''' rows. Each row implements IEditableObject so an edit can be cancelled back to the values held at
''' BeginEdit.
''' </summary>
Public Class arFiles
    Inherits System.ComponentModel.BindingList(Of drFile)

#Region "Sort"
    ''' <summary>
    ''' These three fields are the only sort state; IsSortedCore, SortDirectionCore and
    ''' SortPropertyCore just return them.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor
    ' Подключение сортировок и настройки основных параметров
    Protected Overrides Function AddNewCore() As Object
        ' A row added through the binding machinery starts as a blank drFile with Id 0 and is
        ' already in the list when returned.
        Dim itm As New drFile
        Me.Add(itm)
        Return itm
    End Function
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' In-place sorting needs the inner store to be a List(Of drFile); if the cast fails the
        ' list is marked unsorted and its order is left as is.
        Dim items As List(Of drFile) = TryCast(Me.Items, List(Of drFile))
        If Not items Is Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop

            Dim comparer As New ExtAPI.drComparer(Of drFile)(prop, direction)

            items.Sort(comparer)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If
        ' Reset is raised in both branches so bound controls reload every row after any sort
        ' attempt.
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
        ' Removing the sort only clears the flag; rows keep the order the last sort gave them.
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
    ''' <summary>
    ''' Orders rows by Name with the String &gt; operator; after each swap it leaves the pass and
    ''' restarts at index 0, ending when a full pass swaps nothing. Example: C, A, B becomes A, C,
    ''' B, then A, B, C, then a clean pass ends it. Swaps write through Item, so bound controls get
    ''' change events, while the sort flags used by ApplySortCore are left untouched.
    ''' </summary>
    Public Sub Sort()
        If Me.Count < 2 Then
            Exit Sub
        End If

        Dim bSorted As Boolean = True
        Dim I As Integer
        Dim tmp As drFile

        While bSorted
            bSorted = False
            For I = 0 To Me.Count - 2
                If Me(I).Name > Me(I + 1).Name Then
                    ' Обмен
                    tmp = Me(I)
                    Me.Item(I) = Me(I + 1)
                    Me.Item(I + 1) = tmp
                    tmp = Nothing
                    bSorted = True
                    Exit For
                End If
            Next
        End While
    End Sub
#End Region

    '--- Процедуры работы коллекции 
    Public Sub AddFile(ByVal nId As Integer, ByVal sName As String, ByVal sPath As String, ByVal sNote As String)
        Me.Add(New drFile(nId, sName, sPath, sNote))
    End Sub
    ' Добавление новой строки - Get последний
    Public ReadOnly Property ItemLast() As drFile
        Get
            ' Returns Nothing on an empty list, so callers must check before use.
            If Me.Count > 0 Then
                Return Me(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property
    ' Обновление строки
    Public Sub RefreshItem(ByVal nId As Integer)
        ' Resets only the first row with this Id, making bound controls reread it; no match does
        ' nothing.
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                Me.ResetItem(i)
                Exit Sub
            End If

        Next
    End Sub
    ' Удаление строки по ID
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        ' Walks backwards so RemoveAt does not shift rows not yet checked; every row with the Id
        ' goes, and the result is True even when none matched.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then
                Me.RemoveAt(i)
            End If
        Next
        Return True
    End Function
    ' Найти строку по ID
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drFile
        ' Id 0 is never searched. With IsRetNew the caller gets a new blank drFile that is not
        ' added to the list; otherwise Nothing.
        If nId = 0 Then
            If IsRetNew Then
                Return New drFile
            End If
            Return Nothing
        End If
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                Return Me(i)
            End If
        Next
        If IsRetNew Then
            Return New drFile
        End If
        Return Nothing
    End Function


    ' Класс строки коллекции -------------------------------------------------------------
    Public Class drFile
        Implements System.ComponentModel.IEditableObject

        ''' <summary>
        ''' The properties raise no change events, so values set in code reach bound controls only
        ''' after RefreshItem or a list reset.
        ''' </summary>
        Public Property Id() As Integer
            Set(ByVal value As Integer)
                Me._Id = value
            End Set
            Get
                Return Me._Id
            End Get
        End Property
        Private _Id As Integer
        Public Property Name() As String
            Set(ByVal value As String)
                Me._Name = value
            End Set
            Get
                Return Me._Name
            End Get
        End Property
        Private _Name As String
        Public Property Path() As String
            Set(ByVal value As String)
                Me._Path = value
            End Set
            Get
                Return Me._Path
            End Get
        End Property
        Private _Path As String
        Public Property Note() As String
            Set(ByVal value As String)
                Me._Note = value
            End Set
            Get
                Return Me._Note
            End Get
        End Property
        Private _Note As String
        '--- Процедуры работы строки коллекции

        '--- Новая строка коллекции
        Sub New()
            Me.Id = 0
            Me.Name = ""
            Me.Path = ""
            Me.Note = ""
        End Sub

        '--- Строка коллекции из значений
        Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sPath As String, ByVal sNote As String)
            Me.Id = nId
            Me.Name = sName
            Me.Path = sPath
            Me.Note = sNote
        End Sub

        ' Переменные для хранения начальных значений строки
        Private Old_Id As Integer
        Private Old_Name As String
        Private Old_Path As String
        Private Old_Note As String
        ''' <summary>
        ''' Guards the snapshot so a repeated BeginEdit keeps the values from the first call.
        ''' </summary>
        Private IsEditing As Boolean = False
        ' Начало изменения (сохранение исходных значений строки)
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                ' Save Initial Values
                Old_Id = Me._Id
                Old_Name = Me._Name
                Old_Path = Me._Path
                Old_Note = Me._Note
            End If
        End Sub
        ' Отмена изменений (вовращение исходных значений строки)
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Reject Changes
            Me._Id = Old_Id
            ' Writes the backing fields directly; without a prior BeginEdit the snapshot holds 0
            ' and Nothing, and those are what get restored.
            Me._Name = Old_Name
            Me._Path = Old_Path
            Me._Note = Old_Note
            IsEditing = False
        End Sub
        ' Подтверждение изменений
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            ' Accept Changes
            IsEditing = False
        End Sub

    End Class

End Class
