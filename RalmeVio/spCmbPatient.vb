' Lists patients by "LAST FIRST" name for selection. LoadData unions patients who have schedule
' entries and fall within the user's provider filter with new patients recorded only in SCHEDPAT,
' and sorts the combined rows by name. Only ID and NAME come back, so no name column is mapped and
' NAME serves as the code column.
Imports System.ComponentModel
Public Class spCmbPatient
	Inherits bsCombo

	Public Sub New()

	End Sub

	Protected Overrides Sub Initialize()
		Name = "spCmbPatient"
		Width = 130
		MyBase.DropDownWidth = 200
		MyBase.MaxLength = 4
		FirstColumnWidth = 130
		AllowEmptyValue = True
		cIdColumn = "ID"
		cCodeColumn = "NAME"
		cNameColumn = ""
		cSort = "[NAME]"
		AllowAddItem = False
		AllowAllProviders = False
		AllowDefaultItem = False
		AllowEmptyValue = True
	End Sub

	Protected Overrides Function LoadData() As DataView
		' The first branch needs a matching PATIENT2 row and a SCHEDPAT row with IDPAT > 0, and
		' GROUP BY gives one row per scheduled patient. The filter text follows
		' PATIENT2.IDPHYSPROV directly. The second branch takes ID from SCHEDPAT itself, so its
		' IDs are schedule row IDs rather than PATIENT1 IDs. The final ORDER BY NAME sorts the
		' whole union.
		Return DM.GetData("select PATIENT1.ID,concat(trim(PATIENT1.LASTNAME),' ', trim(PATIENT1.FIRSTNAME)) as NAME " &
						  "from PATIENT1 JOIN PATIENT2 " &
						  "ON PATIENT1.ID=PATIENT2.ID " &
						  "JOIN SCHEDPAT " &
						  "ON PATIENT1.ID=SCHEDPAT.IDPAT AND SCHEDPAT.IDPAT > 0 " &
						  "WHERE PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn() &
						  " GROUP BY SCHEDPAT.IDPAT " &
						  " union all (select ID, concat(trim(SCHEDPAT.LASTNAME),' ', trim(SCHEDPAT.FIRSTNAME)) as NAME from SCHEDPAT where ISNEWPAT) " &
						 "order by NAME ")
	End Function

	''' <summary>
	''' Shadowed as read-only so the base values set in Initialize cannot be reassigned through this
	''' type or serialized by the designer.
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
