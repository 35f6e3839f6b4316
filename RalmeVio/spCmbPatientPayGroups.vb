' Picks a patient pay group from every column of PATPAYGRP, ordered by ID. Initialize maps ID,
' CODE and NAME and switches off the fourth and fifth columns, and LoadData names the returned
' table PATPAYGRP.
Imports System.ComponentModel
Public Class spCmbPatientPayGroups
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "CmPatientPayGroups"
		Width = 80
		MyBase.DropDownWidth = 150
		MyBase.MaxLength = 2
		FirstColumnWidth = 35
		' This value does not last: the later assignment at the end of the method leaves
		' AllowEmptyValue True.
		AllowEmptyValue = False
		MyBase.DropDownStyle = ComboBoxStyle.DropDownList
		cIdColumn = "ID"
		cCodeColumn = "CODE"
		cNameColumn = "NAME"
		cDescColumn = ""
		cColumn5 = ""
		IsColumn4 = False
		IsColumn5 = False
		' The sort is by ID rather than by code or name.
		cSort = "[ID]"
		AllowAddItem = False
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		Dim odv As DataView

		' "select *" brings back all PATPAYGRP columns, but only ID, CODE and NAME are mapped.
		odv = Main.DM.GetData("select * from PATPAYGRP")
		' The table is named PATPAYGRP here, whatever name GetData gave it.
		odv.Table.TableName = "PATPAYGRP"
		Return odv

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
