' Builds a fixed in-memory list of twelve payment and billing entry kinds. Each entry is keyed by
' a Main constant and shown by name. The ORDER column, not the ID, sets the order in which entries
' appear, because the combo sorts on it.
Imports System.ComponentModel
Public Class spCmbPayNBillType
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "CmPayNBillType"
		Width = 80
		MyBase.DropDownWidth = 150
		MyBase.MaxLength = 2
		FirstColumnWidth = 10
		AllowEmptyValue = False
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		' A fixed height of 330 leaves room for all twelve entries.
		DropDownHeight = 330
		cIdColumn = "ID"
		cCodeColumn = "NAME"
		cNameColumn = ""
		cSort = "[ORDER]"
		AllowAddItem = False
		AllowAllProviders = False
		AllowDefaultItem = False
		' This overrides the False assigned earlier in the method, so the empty value is allowed.
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim oDT As DataTable = New DataTable
		Dim oDR As DataRow

		' Columns added without a type are String columns, so ID and ORDER hold text.
		oDT.Columns.Add("ID")
		oDT.Columns.Add("ORDER")
		oDT.Columns.Add("NAME")

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_PAYMENT_1
		' ORDER values are single characters, so they compare as text. "1" through "9" come first,
		' then "A", "B" and "C", because letters sort after digits. A key of "10" would sort
		' before "2".
		oDR("ORDER") = "1"
		oDR("NAME") = "Payment"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_BILLED_2
		oDR("ORDER") = "2"
		oDR("NAME") = "Billed"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_ADJUSTMENTS_3
		oDR("ORDER") = "3"
		oDR("NAME") = "Adjustments"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_REFUND_4
		oDR("ORDER") = "4"
		oDR("NAME") = "Refund"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_COPAY_5
		oDR("ORDER") = "5"
		oDR("NAME") = "Co-Pay"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_DEDUCTIBLE_BILLED_6
		oDR("ORDER") = "6"
		oDR("NAME") = "Deductible-Billed"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		' The position is independent of the constant: this entry is seventh in the list even
		' though its constant name ends in 9.
		oDR("ID") = Main.CN_DEDUCTIBLE_PAYMENT_9
		oDR("ORDER") = "7"
		oDR("NAME") = "Deductible-Payment"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_PAT_RESPONSIBILITY_10
		oDR("ORDER") = "8"
		oDR("NAME") = "Patient Responsibility"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		' Document is placed ninth, after the deductible and responsibility entries, by its ORDER
		' value.
		oDR("ID") = Main.CN_DOCUMENT_7
		oDR("ORDER") = "9"
		oDR("NAME") = "Document"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_REASSIGN_8
		' "A" sorts after "9", so Reassign follows Document.
		oDR("ORDER") = "A"
		oDR("NAME") = "Reassign"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_INTEREST_RATE_11
		oDR("ORDER") = "B"
		oDR("NAME") = "Interest Rate"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_FILING_FEE_12
		oDR("ORDER") = "C"
		oDR("NAME") = "Filing Fee"
		oDT.Rows.Add(oDR)


		' The view is returned unsorted; ordering comes from cSort "[ORDER]".
		Return New DataView(oDT)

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
