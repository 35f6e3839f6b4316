''' <summary>
''' A bindable list of procedure groups, each with Id, Code, Name, a print column and a selection
''' flag. Rows come in blank, from a DataRow, or through CheckAddGroup, which reads code and name
''' from Main.DM.ProcGroup only for an Id not yet listed. ApplySortCore sorts the inner list with
''' ExtAPI.drComparer and raises a Reset. Each row implements IEditableObject, keeping a snapshot at
''' BeginEdit so CancelEdit can restore it.
''' </summary>
Public Class arProcGroups
    Inherits System.ComponentModel.BindingList(Of drProcGroup)

#Region "Sort"
    ''' <summary>
    ''' These three fields are the only sort state; the Core properties below just return them.
    ''' </summary>
    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor
    ' Подключение сортировок и настройки основных параметров
    Protected Overrides Function AddNewCore() As Object
        ' A row added through the binding machinery starts blank, with Id 0 and PrintCol 2.
        Dim itm As New drProcGroup
        Me.Add(itm)
        Return itm
    End Function
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' In-place sorting needs the inner store to be a List(Of drProcGroup); otherwise the list
        ' is marked unsorted and left in its order.
        Dim items As List(Of drProcGroup) = TryCast(Me.Items, List(Of drProcGroup))
        If Not items Is Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop

            Dim comparer As New ExtAPI.drComparer(Of drProcGroup)(prop, direction)

            items.Sort(comparer)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If
        ' Reset is raised either way so bound controls reload all rows.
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
        ' Only the flag is cleared; rows keep the order of the last sort.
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
#End Region

    '--- Процедуры работы коллекции 
    ' Добавление новой строки
    Public Sub AddProcGroup()
        Me.Add(New drProcGroup)
    End Sub
    ' Добавление новой строки из DataRow
    Public Sub AddProcGroup(ByVal rw As DataRow)
        ' The DataRow must carry ID, CODE, NAME, PRINTCOL and ISSELECTED, since the drProcGroup
        ' constructor reads all five.
        Me.Add(New drProcGroup(rw))
    End Sub
    ' Проверка на повторяемость кода рсширения
    Public Sub CheckAddGroup(ByVal nId As Integer)
        ' Id 0 is never added and a listed Id is left alone, so this path adds each nonzero group
        ' at most once.
        If nId = 0 Then Exit Sub
        Dim bCheck As Boolean = False
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                bCheck = True
                Exit For
            End If
        Next
        If bCheck Then Exit Sub

        ' Code and name are fetched and trimmed only after the duplicate check, so a repeated Id
        ' costs no data access.
        Dim sCode As String = Main.DM.ProcGroup.GetCodeById(nId).Trim
        Dim sName As String = Main.DM.ProcGroup.GetNameById(nId).Trim
        ' Добавление нового элемента коллекции
        Me.Add(New drProcGroup())
        ' The row is added blank, then filled through ItemLast; as drProcGroup raises no property
        ' events, bound controls show these values only after RefreshItem or a reset.
        ItemLast.Id = nId
        ItemLast.Code = sCode
        ItemLast.Name = sName
    End Sub
    ' Добавление новой строки - Get последний
    Public ReadOnly Property ItemLast() As drProcGroup
        Get
            ' Nothing when the list is empty.
            If Me.Count > 0 Then
                Return Me(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property
    ' Обновление строки
    Public Sub RefreshItem(ByVal nId As Integer)
        ' Resets only the first row with this Id so bound controls reread it.
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                Me.ResetItem(i)
                Exit Sub
            End If

        Next
    End Sub
    ' Удаление строки по ID
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        ' Walks backwards so RemoveAt does not shift unchecked rows; all matches go, and True is
        ' returned even when none matched.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me.Item(i).Id = nId Then
                Me.RemoveAt(i)
            End If
        Next
        Return True
    End Function
    ' Найти строку по ID
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drProcGroup
        ' Id 0 is never searched; IsRetNew yields a new blank row that is not added to the list.
        If nId = 0 Then
            If IsRetNew Then
                Return New drProcGroup
            End If
            Return Nothing
        End If
        For i As Integer = 0 To Me.Count - 1
            If Me.Item(i).Id = nId Then
                Return Me(i)
            End If
        Next
        If IsRetNew Then
            Return New drProcGroup
        End If
        Return Nothing
    End Function


    ' Класс строки коллекции -------------------------------------------------------------
    Public Class drProcGroup
        Implements System.ComponentModel.IEditableObject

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
        Public Property Code() As String
            Set(ByVal value As String)
                Me._Code = value
            End Set
            Get
                Return Me._Code
            End Get
        End Property
        Private _Code As String
        Public Property IsSelected() As Boolean
            Set(ByVal value As Boolean)
                Me._IsSelected = value
            End Set
            Get
                Return Me._IsSelected
            End Get
        End Property
        Private _IsSelected As Boolean
        Public Property PrintCol() As Integer
            Set(ByVal value As Integer)
                ' Values outside 1 to 3 become 2: 0 or 5 give 2, while 1, 2 and 3 are kept.
                If value > 3 Or value < 1 Then value = 2
                Me._PrintCol = value
            End Set
            Get
                Return Me._PrintCol
            End Get
        End Property
        Private _PrintCol As Integer
        '--- Процедуры работы строки коллекции

        '--- Новая строка коллекции
        Sub New()
            Me.Id = 0
            Me.Code = "" : Me.Name = "" : Me.PrintCol = 2 : Me.IsSelected = False
        End Sub

        '--- Строка коллекции из DataRow
        Sub New(ByVal rw As DataRow)
            ' Values go through the setters, so PRINTCOL is clamped to 1 to 3 and CODE and NAME
            ' are trimmed; a DBNull in any of these columns makes the conversion throw.
            Me.Id = rw.Item("ID")
            Me.Code = CStr(rw.Item("CODE")).Trim
            Me.Name = CStr(rw.Item("NAME")).Trim
            Me.PrintCol = rw.Item("PRINTCOL")
            Me.IsSelected = rw.Item("ISSELECTED")
        End Sub

        ' Переменные для хранения начальных значений строки
        Private Old_Id As Integer
        Private Old_Code As String
        Private Old_Name As String
        Private Old_IsSelected As Boolean
        Private Old_PrintCol As Integer
        Private IsEditing As Boolean = False
        ' Начало изменения (сохранение исходных значений строки)
        Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
            ' Guards the snapshot so a repeated BeginEdit keeps the first values.
            If Not IsEditing Then
                IsEditing = True
                ' Save Initial Values
                Old_Id = Me._Id
                Old_Code = Me._Code
                Old_Name = Me._Name
                Old_PrintCol = Me._PrintCol
                Old_IsSelected = Me._IsSelected
            End If
        End Sub
        ' Отмена изменений (вовращение исходных значений строки)
        Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
            ' Reject Changes
            Me._Id = Old_Id
            ' CancelEdit writes fields directly, bypassing the PrintCol clamp, but the snapshot
            ' came from the already clamped field.
            Me._Code = Old_Code
            Me._Name = Old_Name
            Me._PrintCol = Old_PrintCol
            Me._IsSelected = Old_IsSelected
            IsEditing = False
        End Sub
        ' Подтверждение изменений
        Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
            ' Accept Changes
            IsEditing = False
        End Sub

    End Class

End Class
