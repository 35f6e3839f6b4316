' Lists patient groups from DM.PatGroup and keeps the list current by reloading whenever that
' dataset raises DataChanged. Initialize subscribes to the event only when DM exists, and Dispose
' unsubscribes under the same condition, so subscribing and unsubscribing stay paired.
' OnAddItemSelected opens the group editor and returns the new group's ID, or -1 if it is
' cancelled.
Imports System.ComponentModel
Public Class spCmbPatGroup
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = ""
		Width = 60
		MyBase.DropDownWidth = 320
		MyBase.MaxLength = 5
		FirstColumnWidth = 60
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList

		cIdColumn = "ID"
		cCodeColumn = "CODE"
		cNameColumn = "NAME"
		cSort = "[CODE]"

		nLastSelectedID = UserData.TYPE.LASTSELECTED_PATGROUP

		' Without the matching RemoveHandler in Dispose, the dataset would keep a reference to a
		' disposed combo and still call ReloadData on it.
		If DM IsNot Nothing Then AddHandler DM.PatGroup.DataChanged, AddressOf PatGroupChanged

		AllowAddItem = True

		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True

		AllProvidersString = "All Groups"
	End Sub

	Protected Overrides Function LoadData() As DataView
		Return DM.PatGroup.GetDataView
	End Function

	''' <summary>
	''' Any change type or row reloads the whole list, so the arguments are not inspected.
	''' </summary>
	Sub PatGroupChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
		ReloadData()
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso DM IsNot Nothing Then RemoveHandler DM.PatGroup.DataChanged, AddressOf PatGroupChanged
		MyBase.Dispose(disposing)
	End Sub

	Protected Overrides Function OnAddItemSelected() As Integer
		Dim oFrPatGroupEdit As FrPatGroupEdit = New FrPatGroupEdit(0, 4)
		Dim nGroupId As Integer

		If oFrPatGroupEdit.ShowDialog() = DialogResult.OK Then
			nGroupId = oFrPatGroupEdit.GetGroupId
			' Reloading before returning puts the new group's ID among the loaded rows.
			ReloadData()
		Else
			' -1 is the result when no group was added.
			nGroupId = -1
		End If
		oFrPatGroupEdit.Dispose()
		Return nGroupId
	End Function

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
