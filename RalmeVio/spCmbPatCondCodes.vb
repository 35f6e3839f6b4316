' Offers patient condition codes from DM.PatCond as a short code-and-name picker that may be left
' empty. Initialize fixes the widths and column mapping, and LoadData hands back the dataset's
' view unchanged.
Imports System.ComponentModel
Public Class spCmbPatCondCodes
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "CmPatCondCodes"
		Width = 50
		MyBase.DropDownWidth = 200
		MyBase.MaxLength = 4
		FirstColumnWidth = 50
		' AllowEmptyValue is assigned True twice in this method, so both assignments agree.
		AllowEmptyValue = True

		cIdColumn = "ID"
		cCodeColumn = "CODE"
		cNameColumn = "NAME"
		' Two sort keys: rows with the same CODE are ordered by NAME.
		cSort = "CODE, NAME"

		AllowAddItem = False
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		Return DM.PatCond.GetDataView
	End Function

	''' <summary>
	''' The shadowed members expose the base settings read-only, so the values from Initialize
	''' cannot be overwritten through this type.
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
