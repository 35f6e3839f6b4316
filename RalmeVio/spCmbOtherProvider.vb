' Lists physicians who are neither providers nor rooms, limited by the current user's filter, so
' one can be picked by code and full name. Initialize sets the layout and maps the ID, CODE and
' FULLNAME columns that LoadData returns. AddNewLookupValue opens the physician editor and, on OK,
' reloads the list and then selects the new row. The shadowed properties give read-only access to
' the drop-down settings fixed in Initialize.
Imports System.ComponentModel
Public Class spCmbOtherProvider
	Inherits bsCombo

	Public IsShowRoom As Boolean
	Public IsShowActiveProviderOnly As Boolean

	Public Sub New()

	End Sub


	Protected Overrides Sub Initialize()
		Name = "CmOtherProvider"
		Width = 100
		MyBase.DropDownWidth = 250
		MyBase.MaxLength = 18
		FirstColumnWidth = 40
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		cCodeColumn = "CODE"
		cNameColumn = "FULLNAME"
		cSort = "[CODE]"
		nLastSelectedID = UserData.TYPE.LASTSELECTED_OTHERPROVIDER
		AllowDefaultItem = False
		AllowAddItem = False
		AllowEmptyValue = False

		AllowAllProviders = True

	End Sub

	Protected Overrides Function LoadData() As DataView

		' The filter text from SC.GetUserFilterIn sits directly between ID and "order by" with no
		' spaces added, so it must carry its own leading and trailing blanks. FULLNAME trims both
		' parts, so "Smith " and " Ann" become "Smith, Ann".
		Return DM.GetData("select ID,CODE, CONCAT(trim(LASTNAME), ', ' , trim(FIRSTNAME)) as FULLNAME, " &
						  "PROVIDER from PHYS where NOT PROVIDER and NOT ROOM and ID" & SC.GetUserFilterIn() &
						  "order by CODE,FULLNAME")


	End Function

	''' <summary>
	''' Adds a physician through the referring physician editor, whose rows are neither providers
	''' nor rooms, and selects it when the editor closes with OK.
	''' </summary>
	Public Sub AddNewLookupValue(ByVal sender As Object, ByVal e As EventArgs)
		Dim fr As New FrPhysRefEdit(0)
		If fr.ShowDialog() = DialogResult.OK Then
			Dim nId As Integer = fr.GetPhysID
			' The reload has to come before Value is set, or the new ID would not yet be among the
			' loaded rows.
			ReloadData()
			Value = nId
		End If
		fr.Dispose()
	End Sub


	''' <summary>
	''' Read-only shadows let the value set in Initialize be read but not assigned through this
	''' type, and Hidden keeps the designer from writing it into form code.
	''' </summary>
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
		Get
			Return MyBase.DropDownStyle
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Shadows ReadOnly Property MaxLength As Integer
		Get
			Return MyBase.MaxLength
		End Get
	End Property

	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Shadows ReadOnly Property DropDownWidth As Integer
		Get
			Return MyBase.DropDownWidth
		End Get
	End Property

End Class
