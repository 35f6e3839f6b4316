' Builds one physician ID-type list from two sources. It takes insurers flagged with INPHIDTYPE
' from the INSUR table and marks them with ISINSUR 1, then appends the entries of DM.InsIdTypes
' with ISINSUR 0. IDs from both sources share one ID column, so ISINSUR, mapped as the fifth
' column, is what tells them apart. OnAddItemSelected lets the user flag another insurer, which
' then appears on the next load.
Imports System.ComponentModel
Public Class spCmbPhysIDType
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "spCmbPhysIDType"
		Width = 80
		MyBase.DropDownWidth = 150
		MyBase.MaxLength = 2
		FirstColumnWidth = 115
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		' The code and name columns are swapped relative to the data: NAME fills the wide first
		' column and CODE fills the second.
		cCodeColumn = "NAME"
		cNameColumn = "CODE"
		cColumn5 = "ISINSUR"
		IsColumn5 = True
		cSort = "[NAME]"
		MaxDropDownItems = 50

		AllowAddItem = True
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim oDT As DataTable = New DataTable
		Dim odv As DataView
		Dim oDR As DataRow
		Dim oInsIdTypes As arInsIdTypes
		Dim I As Integer

		' For insurer rows, INSUR.CODE is returned as NAME and CODE is ten blanks, so insurers
		' show their code in the first column and nothing in the second.
		odv = Main.DM.GetData("select ID, space(10) as CODE, CODE as NAME from INSUR where INPHIDTYPE")
		oDT = odv.Table
		' The new untyped column is a String column, so 1 and 0 are stored as "1" and "0".
		' Existing rows are marked before any ID types are appended.
		oDT.Columns.Add("ISINSUR")
		For I = 0 To oDT.Rows.Count - 1
			oDT.Rows(I).Item("ISINSUR") = 1
		Next

		oInsIdTypes = Main.DM.InsIdTypes.GetInsIdTypes
		For I = 0 To oInsIdTypes.Count - 1
			' The rows go into the table behind odv, so returning odv also returns the appended ID
			' types.
			oDR = oDT.NewRow()
			oDR("ID") = oInsIdTypes(I).Id
			oDR("NAME") = oInsIdTypes(I).Name
			oDR("CODE") = oInsIdTypes(I).Code
			oDR("ISINSUR") = 0
			oDT.Rows.Add(oDR)
		Next

		Return odv
	End Function

	Sub InsurChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
		ReloadData()
	End Sub

	Protected Overrides Function OnAddItemSelected() As Integer
		Dim nInsId As Integer

		Dim odv As DataView
		Dim oBrwInfo As bsDataGrid.bsBrowseInfo = New bsDataGrid.bsBrowseInfo
		oBrwInfo.AddTextColumn("ID", "", 0)
		oBrwInfo.AddTextColumn("CODE", "Code", 60, 120)
		oBrwInfo.AddTextColumn("NAME", "Name", 60, 1000)
		' The lookup lists only insurers that are not yet flagged, so it never offers one already
		' in the list.
		odv = Main.DM.GetData("select ID, CODE, NAME from INSUR where not INPHIDTYPE")
		odv.Sort = "[CODE]"
		Dim oFrLookUp As FrLookUp = New FrLookUp("Select Insurance to Add", odv, oBrwInfo, 0)

		If oFrLookUp.ShowDialog() = DialogResult.OK Then
			nInsId = CInt(oFrLookUp.SelectedRow("ID"))
			' Setting the flag makes LoadData's first query include this insurer, and the reload
			' that follows shows it. nInsId comes from CInt, so only digits reach the SQL text.
			Main.DM.Execute("update INSUR set INPHIDTYPE=1 where ID=" & nInsId.ToString)
			ReloadData()
		Else
			' -1 is returned when the lookup is cancelled, and nothing is updated.
			nInsId = -1
		End If
		oFrLookUp.Dispose()
		Return nInsId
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
