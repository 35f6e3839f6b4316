' Offers patient status codes from DM.PatStat as a code-and-name picker sorted by CODE. The list
' may be left empty.
Imports System.ComponentModel
Public Class spCmbPatientStats
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "CmPatientStats"
		Width = 50
		MyBase.DropDownWidth = 150
		' MaxLength 20 is larger than the other limits set in this group of combos.
		MyBase.MaxLength = 20
		FirstColumnWidth = 20
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		cCodeColumn = "CODE"
		cNameColumn = "NAME"
		cSort = "[CODE]"
		AllowAddItem = False
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		' The dataset's own view is returned as it is, without a copy.
		Return DM.PatStat.GetDataView
	End Function

	''' <summary>
	''' Read-only shadow of the base property: the value is fixed in Initialize, and Hidden stops
	''' the designer from serializing it.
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
