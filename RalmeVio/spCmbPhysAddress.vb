' Lists physician addresses from the physaddress table by code and name, sorted by name, and
' allows an empty selection. LoadData renames the NAME33 column to NAME so that it matches the
' name column mapped in Initialize.
Imports System.ComponentModel
Public Class spCmbPhysAddress
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "spCmbPhysAddress"
		Width = 80
		MyBase.DropDownWidth = 150
		MyBase.MaxLength = 2
		FirstColumnWidth = 50
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		cCodeColumn = "CODE"
		cNameColumn = "NAME"
		cSort = "[NAME]"
		' Up to 50 entries show in the drop-down before it needs to scroll.
		MaxDropDownItems = 50

		AllowAddItem = True
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim oDT As DataTable = New DataTable
		Dim odv As DataView

		' The NAME33 alias is what makes cNameColumn and cSort "[NAME]" find a column. If the
		' alias is dropped, both lose their column.
		odv = Main.DM.GetData("select ID , CODE , NAME33 as NAME from physaddress")
		oDT = odv.Table
		' The view goes back as GetData produced it, with sorting left to cSort.
		Return odv
	End Function

	''' <summary>
	''' These read-only shadows expose the values fixed in Initialize without letting them be
	''' reassigned through this type.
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
