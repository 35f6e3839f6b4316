' Builds the payment-type list from an arPMTypes collection and keeps the collection's order.
' LoadData copies each item's Id and Name into an in-memory table and stores the item's index as a
' zero-padded ORDER key, which the combo sorts on. An empty selection is not allowed.
Imports System.ComponentModel
Public Class spCmbPayTypes
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "CmPayTypes"
		Width = 80
		MyBase.DropDownWidth = 150
		MyBase.MaxLength = 2
		FirstColumnWidth = 10
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		cCodeColumn = "NAME"
		cNameColumn = ""
		cSort = "[ORDER]"
		AllowAddItem = False
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = False
	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim oDT As New DataTable
		Dim oDR As DataRow
		Dim oArSt As New arPMTypes
		Dim I As Integer

		oDT.Columns.Add("ID")
		oDT.Columns.Add("ORDER")
		oDT.Columns.Add("NAME")

		' An empty collection gives a view with no rows.
		For I = 0 To oArSt.Count - 1
			oDR = oDT.NewRow()
			oDR("ID") = oArSt.Item(I).Id
			' "D5" pads the index so that text sorting matches numeric order: index 9 becomes
			' "00009" and sorts before 10, "00010". Without padding, "10" would sort before "9".
			' The keys stay in order up to index 99999.
			oDR("ORDER") = I.ToString("D5")
			oDR("NAME") = oArSt.Item(I).Name
			oDT.Rows.Add(oDR)
		Next

		Dim oDV As DataView = New DataView(oDT)
		' The collection is only needed while the rows are built.
		oArSt.Clear()
		oArSt = Nothing

		Return oDV

	End Function


	''' <summary>
	''' Shadowed read-only so forms cannot change the style set in Initialize, and Hidden keeps it
	''' out of designer code.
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
