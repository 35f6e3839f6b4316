' Lists payment types from the PAYTYPE table by name and reloads whenever DM.PayType raises
' DataChanged. All setup, including the event subscription, happens only when DM exists; otherwise
' Initialize leaves everything at its base values. OnAddItemSelected opens the add-pay-type form
' and returns the new ID, or -1 if it is cancelled. Dispose unsubscribes under the same DM check.
Imports System.ComponentModel
Public Class spCmbPayNBillType3
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		If DM IsNot Nothing Then
			Width = 80
			MyBase.DropDownWidth = 150
			MyBase.MaxLength = 2
			FirstColumnWidth = 10
			MyBase.DropDownStyle = ComboBoxStyle.DropDownList
			cIdColumn = "ID"
			cCodeColumn = "NAME"
			cNameColumn = ""
			cSort = "[NAME]"
			' This is replaced by the later assignment of True in the same block.
			AllowEmptyValue = False

			' This subscription has to be undone in Dispose, or the dataset would keep calling
			' ReloadData on a disposed control.
			AddHandler DM.PayType.DataChanged, AddressOf PayTypeChanged

			AllowAddItem = True
			AllowAllProviders = False
			AllowDefaultItem = False
			AllowEmptyValue = True
		End If

	End Sub

	Protected Overrides Function LoadData() As DataView
		' Sorted in SQL and again through cSort "[NAME]", so both sorts agree.
		Return DM.GetData("select ID, NAME from PAYTYPE order by NAME")
	End Function

	''' <summary>
	''' Any kind of change reloads the whole list.
	''' </summary>
	Sub PayTypeChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
		ReloadData()
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso DM IsNot Nothing Then RemoveHandler DM.PayType.DataChanged, AddressOf PayTypeChanged
		MyBase.Dispose(disposing)
	End Sub

	Protected Overrides Function OnAddItemSelected() As Integer
		Dim oFrAddPayType As FrAddPayType = New FrAddPayType()
		Dim nId As Integer

		If oFrAddPayType.ShowDialog() = DialogResult.OK Then
			nId = oFrAddPayType.nNewID
			' Reloaded before returning so the new ID is among the loaded rows.
			ReloadData()
		Else
			nId = -1
		End If
		oFrAddPayType.Dispose()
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
