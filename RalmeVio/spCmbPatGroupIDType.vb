' Picks a patient pay group from PATPAYGRP. The display mapping is swapped: NAME fills the code
' column and CODE fills the name column, and rows are sorted by name. OnAddItemSelected shows a
' lookup of the same PATPAYGRP rows, returns the chosen ID after a reload, or returns -1 if
' cancelled. Nothing is written to the database, so the chosen ID is always one that LoadData
' already returns.
Imports System.ComponentModel
Public Class spCmbPatGroupIDType
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Me.Name = "spCmbPatGroupIDType"
		Me.Width = 80
		MyBase.DropDownWidth = 150
		MyBase.MaxLength = 2
		Me.FirstColumnWidth = 115
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		' Swapped on purpose relative to the column names: the wide first column (FirstColumnWidth
		' 115) shows NAME.
		cCodeColumn = "NAME"
		cNameColumn = "CODE"
		cSort = "[NAME]"
		MaxDropDownItems = 50

		AllowAddItem = False

		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True

	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim oDT As DataTable = New DataTable
		Dim odv As DataView
		' Only the view is returned; its table is the one GetData filled.
		odv = Main.DM.GetData("select ID, CODE, NAME from PATPAYGRP")
		oDT = odv.Table
		Return odv
	End Function

	Protected Overrides Function OnAddItemSelected() As Integer
		Dim odv As DataView
		Dim oBrwInfo As bsDataGrid.bsBrowseInfo = New bsDataGrid.bsBrowseInfo
		oBrwInfo.AddTextColumn("ID", "", 0)
		oBrwInfo.AddTextColumn("CODE", "Code", 60, 120)
		oBrwInfo.AddTextColumn("NAME", "Name", 60, 1000)
		odv = Main.DM.GetData("select ID, CODE, NAME from PATPAYGRP")
		' The lookup is sorted by CODE, while the combo itself is sorted by NAME.
		odv.Sort = "[CODE]"
		Dim nId As Integer
		Dim oFrLookUp As FrLookUp = New FrLookUp("Select Patient Pay Group to Add", odv, oBrwInfo, 0)

		If oFrLookUp.ShowDialog() = DialogResult.OK Then
			' SelectedRow comes from the lookup's view, and CInt turns its ID cell into the
			' integer the method returns.
			nId = CInt(oFrLookUp.SelectedRow("ID"))
			ReloadData()
		Else
			nId = -1
		End If
		oFrLookUp.Dispose()
		Return nId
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
