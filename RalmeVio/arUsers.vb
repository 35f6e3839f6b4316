' A bindable, sortable list of user records for data-bound controls, with lookup and removal by
' Id. Sorting orders the underlying item list in place with ExtAPI.drComparer for the chosen
' property and direction, records both, and raises a Reset notification so bound views redraw.
' Each drUser implements IEditableObject: BeginEdit takes a snapshot of every field, CancelEdit
' restores it, and EndEdit keeps the changes.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Public Class arUsers
	Inherits System.ComponentModel.BindingList(Of arUsers.drUser)

	Private m_Sorted As Boolean = False
	Private m_SortDirection As ListSortDirection
	Private m_SortProperty As PropertyDescriptor

	''' <summary>
	''' BindingList calls this when a bound control adds a row; the blank user is added first and
	''' then returned so the control can edit it.
	''' </summary>
	Protected Overrides Function AddNewCore() As Object
		Dim newUser As New drUser
		Me.Add(newUser)
		Return newUser
	End Function

	Public ReadOnly Property SupportsChangeNotification() As Boolean
		Get
			Return True
		End Get
	End Property

	Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)

		' Me.Items is only an IList, and sorting needs the List(Of drUser) behind it. With any
		' other list type nothing is sorted and the list reports itself unsorted, but the Reset
		' notification is still raised.
		Dim items As List(Of drUser) = TryCast(Me.Items, List(Of drUser))

		If items IsNot Nothing Then
			m_SortDirection = direction
			m_SortProperty = prop
			Dim comparer As New ExtAPI.drComparer(Of drUser)(prop, direction)
			items.Sort(comparer)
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

	Protected Overrides ReadOnly Property IsSortedCore() As Boolean
		Get
			Return m_Sorted
		End Get
	End Property

	''' <summary>
	''' Only the flag is cleared; the items keep their sorted order.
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
		AllowEdit = True
		AllowNew = True
		AllowRemove = True
		RaiseListChangedEvents = True
	End Sub

	Public Sub AddUser()
		Me.Add(New drUser)
	End Sub

	Public Sub AddUser(ByVal User As drUser)
		Me.Add(User)
	End Sub

	''' <summary>
	''' Returns Nothing on an empty list. Callers that fill ItemLast right after an add get the item
	''' just added.
	''' </summary>
	Public ReadOnly Property ItemLast() As drUser
		Get
			If Me.Count > 0 Then
				Return Me(Me.Count - 1)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' ResetItem raises a change event for only the first user with this Id, so bound controls
	''' redraw that row after its fields change outside the binding.
	''' </summary>
	Public Sub RefreshItem(ByVal nId As Integer)
		For n As Integer = 0 To Count - 1
			If Me(n).Id = nId Then
				ResetItem(n)
				Return
			End If
		Next
	End Sub

	Public Function RemoveById(ByVal nId As Integer) As Boolean
		' The loop walks backwards so a removal does not shift indexes still to be checked. Every
		' user with a matching Id is removed, and True is returned whether or not one was found.
		For n As Integer = Count - 1 To 0 Step -1
			If Me(n).Id = nId Then
				RemoveAt(n)
			End If
		Next
		Return True
	End Function

	''' <summary>
	''' An Id of 0 skips the search. On a miss, IsRetNew True gives a fresh blank drUser that is not
	''' added to the list, and IsRetNew False gives Nothing.
	''' </summary>
	Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drUser
		If nId = 0 Then
			If IsRetNew Then
				Return New drUser
			Else
				Return Nothing
			End If
		End If
		For n As Integer = 0 To Count - 1
			If Me(n).Id = nId Then
				Return Me(n)
			End If
		Next
		If IsRetNew Then
			Return New drUser
		Else
			Return Nothing
		End If
	End Function

	Public Class drUser
		Implements System.ComponentModel.IEditableObject

		Public Property Id() As Integer
		Public Property LoginId() As String = ""
		Public Property LoginPass() As String = ""
		Public Property LastName() As String = ""
		Public Property FirstName() As String = ""
		Public Property MiddleName() As String = ""

		''' <summary>
		''' Example: First "Ann", Middle "B", Last "Lee" gives "Ann B Lee", and a blank middle name
		''' gives "Ann Lee".
		''' </summary>
		Public Function FullName() As String
			If MiddleName.Trim.Length > 0 Then
				Return FirstName.Trim + " " + MiddleName.Trim + " " + LastName.Trim
			Else
				Return FirstName.Trim + " " + LastName.Trim
			End If
		End Function

		Public Property IsEnChanges() As Boolean = False
		Public Property IsEnDelete() As Boolean = False
		Public Property IsEnLogin() As Boolean = False
		Public Property IsEnReport() As Boolean = False
		Public Property IsEnSecurity() As Boolean = False
		Public Property IsEnSuper() As Boolean = False
		Public Property DataString() As String = ""

		Private Old_Id As Integer
		Private Old_LoginId As String
		Private Old_LoginPass As String
		Private Old_LastName As String
		Private Old_FirstName As String
		Private Old_MiddleName As String
		Private Old_IsEnLogin As Boolean
		Private Old_IsEnReport As Boolean
		Private Old_IsEnChanges As Boolean
		Private Old_IsEnDelete As Boolean
		Private Old_IsEnSuper As Boolean
		Private Old_IsEnSecurity As Boolean
		Private Old_DataString As String = ""
		Private IsEditing As Boolean = False

		Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
			' The guard keeps the first snapshot when BeginEdit is called again during an edit, so
			' CancelEdit returns to the state from before the whole edit.
			If Not IsEditing Then
				IsEditing = True
				Old_Id = _Id
				Old_FirstName = _FirstName
				Old_IsEnChanges = _IsEnChanges
				Old_IsEnDelete = _IsEnDelete
				Old_IsEnLogin = _IsEnLogin
				Old_IsEnReport = _IsEnReport
				Old_IsEnSecurity = _IsEnSecurity
				Old_IsEnSuper = _IsEnSuper
				Old_LastName = _LastName
				Old_LoginId = _LoginId
				Old_LoginPass = _LoginPass
				Old_MiddleName = _MiddleName
				Old_DataString = _DataString
			End If
		End Sub

		''' <summary>
		''' Restores the values saved by BeginEdit and closes the edit, so the next BeginEdit takes
		''' a new snapshot.
		''' </summary>
		Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
			_Id = Old_Id
			_FirstName = Old_FirstName
			_IsEnChanges = Old_IsEnChanges
			_IsEnDelete = Old_IsEnDelete
			_IsEnLogin = Old_IsEnLogin
			_IsEnReport = Old_IsEnReport
			_IsEnSecurity = Old_IsEnSecurity
			_IsEnSuper = Old_IsEnSuper
			_LastName = Old_LastName
			_LoginId = Old_LoginId
			_LoginPass = Old_LoginPass
			_MiddleName = Old_MiddleName
			_DataString = Old_DataString
			IsEditing = False
		End Sub

		''' <summary>
		''' Accepting the edit only clears the flag; the Old_ values are simply replaced at the next
		''' BeginEdit.
		''' </summary>
		Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
			IsEditing = False
		End Sub

	End Class

End Class
