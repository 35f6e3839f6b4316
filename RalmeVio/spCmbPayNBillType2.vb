' Builds a fixed in-memory list of six payer roles, each keyed by a Main constant. ORDER gives the
' display sequence Primary, Secondary, Tertiary, Independent, Patient, Lawyer, whatever the
' constants' values are. Only NAME is shown, as the code column.
Imports System.ComponentModel
Public Class spCmbPayNBillType2
	Inherits bsCombo

	Public Sub New()

	End Sub


	Protected Overrides Sub Initialize()
		Name = "CmPayNBillType2"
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
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim oDT As DataTable = New DataTable
		Dim oDR As DataRow

		' These untyped columns are String columns, so ORDER "1" to "6" sorts as text, which works
		' as long as each key is a single digit.
		oDT.Columns.Add("ID")
		oDT.Columns.Add("ORDER")
		oDT.Columns.Add("NAME")

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_PRIMARY_1
		oDR("ORDER") = "1"
		oDR("NAME") = "Primary"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_SECONDARY_2
		oDR("ORDER") = "2"
		oDR("NAME") = "Secondary"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		' Tertiary is third in display order, whatever its constant's value.
		oDR("ID") = Main.CN_TERTIARY_6
		oDR("ORDER") = "3"
		oDR("NAME") = "Tertiary"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_INDEPENDENT_7
		oDR("ORDER") = "4"
		oDR("NAME") = "Independent"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		' Patient comes fifth, after Independent, because of its ORDER value.
		oDR("ID") = Main.CN_PATIENT_3
		oDR("ORDER") = "5"
		oDR("NAME") = "Patient"
		oDT.Rows.Add(oDR)

		oDR = oDT.NewRow()
		oDR("ID") = Main.CN_LAWYER_4
		oDR("ORDER") = "6"
		oDR("NAME") = "Lawyer"
		oDT.Rows.Add(oDR)

		Return New DataView(oDT)
	End Function

	''' <summary>
	''' Read-only shadows keep the values from Initialize from being reassigned through this type.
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
