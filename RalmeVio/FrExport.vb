' Lets the user choose an export type, loads the matching rows into a DataView, and lists that
' view's columns in a grid where each column can be ticked and given a new name. Changing the
' combo box runs LoadData and then GridInit, and only then sets IsLoaded. OK needs IsLoaded and at
' least one ticked column before it asks for a folder. The shared dv and dtCols are then handed to
' DataExporter, which writes to a CSV file named after the type and today's date, replacing any
' file already there.
Imports System.ComponentModel

Public Class FrExport
	Inherits bsFormOkCancel

	Dim dv As DataView
	''' <summary>
	''' Holds one row per column of dv (tick flag, original name, new name); it is the grid's source
	''' and is also passed to DataExporter.
	''' </summary>
	Dim dtCols As New DataTable

	Public Sub New()
		InitializeComponent()
		FormNew()
	End Sub

	Private Sub FormNew()
		dtCols.Columns.Clear()
		dtCols.Columns.Add("SELECT", GetType(Boolean))
		dtCols.Columns.Add("OLDNAME", GetType(String))
		dtCols.Columns.Add("NEWNAME", GetType(String))
		' OLDNAME is locked so the name that links a grid row back to a column of dv cannot be
		' edited.
		dtCols.Columns(1).ReadOnly = True
	End Sub

	Private Function LoadData() As Boolean
		' Type matching ignores case; an unknown type returns False and leaves dv, the grid and
		' IsLoaded unchanged.
		Select Case CmExportType.Text.ToString.ToUpper
			Case "PATIENTS"
				dv = DM.GetData("select PATIENT1.*, PATIENT2.SSN, PATIENT2.ISNOTE, " +
								"IFNULL(PI.CODE,'" & Space(8) & "') AS PIINSUR, " +
								"IFNULL(SI.CODE,'" & Space(8) & "') AS SIINSUR, " +
								"IFNULL(TI.CODE,'" & Space(8) & "') AS TRINSUR, " +
								"IFNULL(II.CODE,'" & Space(8) & "') AS ININSUR, " +
								"IFNULL(PINS.IDNO,'') AS PIIDNO, " +
								"IFNULL(PINS.GROUPNO,'') AS PIGROUPNO, " +
								"IFNULL(SINS.IDNO,'') AS SIIDNO, " +
								"IFNULL(SINS.GROUPNO,'') AS SIGROUPNO ," +
								"ISRETIRE as ISINACTIVE, " +
								"PATIENT2.Address1, " +
								"PATIENT2.Address2, " +
								"PATIENT2.City, " +
								"STATES.CODE as StateCode, " +
								"PATIENT2.ZipCode, " +
								"PATIENT2.WorkPhone, " +
								"PATIENT2.HomePhone, " +
								"PATIENT2.sex, " +
								"PATIENT2.CONTACT AS EMAIL, " +
								"PATIENT2.CONPHONE as CELLPHONE, " +
								"DATE_FORMAT(PATIENT2.DATE, '%m/%d/%Y') as ENTRYDATE, " +
								"DATE_FORMAT(PATIENT2.DOB, '%m/%d/%Y') as DateOfBirth, " +
								" P.CODE as PCODE," +
								"P.LASTNAME as PLASTNAME," +
								"P.FIRSTNAME as PFIRSTNAME " +
								" from PATIENT1 JOIN PATIENT2 ON PATIENT1.ID=PATIENT2.ID " +
								"left join phys P on P.ID = IDPHYSPROV " +
								"left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE " +
								"left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE " +
								"left join INSURDETAILS TINS on PATIENT1.ID=TINS.IDPATIENT and TINS.INSTYPE='Tertiary' and TINS.ISACTIVE " +
								"left join INSURDETAILS IINS on PATIENT1.ID=IINS.IDPATIENT and IINS.INSTYPE='Independent' and IINS.ISACTIVE " +
								"left join INSUR PI on PINS.IDINSUR=PI.ID " +
								"left join INSUR SI on SINS.IDINSUR=SI.ID " +
								"left join INSUR TI on TINS.IDINSUR=TI.ID " +
								"left join INSUR II on IINS.IDINSUR=II.ID " +
								"Left join states on states.id = PATIENT2.IdState " +
								"order by PATIENT1.LASTNAME, FIRSTNAME, MIDDLENAME")

			Case "INSURANCES"
				dv = DM.GetData("SELECT * FROM INSUR")

			Case "PROVIDERS"
				dv = DM.GetData("SELECT * FROM PHYS WHERE NOT ROOM AND PROVIDER")

			Case "REFERRING"
				dv = DM.GetData("SELECT P.CODE,P.LASTNAME,P.FIRSTNAME,P.MIDDLENAME, P.PROVNPI AS NPI, P.ADDRESS1,P.ADDRESS2, P.CITY, S.CODE AS STATE, P.ZIP,P.ZIPEXT,P.PHONE,P.FAX,P.CELL FROM PHYS P LEFT JOIN STATES S ON S.ID = P.IDSTATE WHERE NOT PROVIDER AND NOT ROOM")

			Case Else
				Return False
		End Select

		Return True
	End Function

	Private Sub GridInit()
		Dim view As DataView = dv
		Dim i As Integer
		Dim rw As DataRow
		' Rebuilding from scratch clears earlier ticks and new names whenever the type changes.
		dtCols.Rows.Clear()
		For i = 0 To view.Table.Columns.Count - 1
			rw = dtCols.NewRow
			rw("SELECT") = False
			rw("OLDNAME") = view.Table.Columns(i).ColumnName.ToString
			rw("NEWNAME") = ""

			dtCols.Rows.Add(rw)
		Next

		Grid1.DataSource = dtCols

	End Sub

	Private Function CheckData() As Boolean
		If dtCols Is Nothing Then
			MsgBox("No Export type is selected.")
			Return False
		End If

		Dim bol As Boolean = False
		For Each rw As DataRow In dtCols.Rows
			If (rw("SELECT")) Then
				bol = True
				Exit For
			End If
		Next

		If Not (bol) Then
			MsgBox("No Columns are selected.")
			Return False
		End If

		Return True
	End Function

	Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
		If Not IsLoaded Then Exit Sub

		If Not CheckData() Then Exit Sub

		Dim dirBrowse As New FolderBrowserDialog
		dirBrowse.Description = "Select folder for data"

		If dirBrowse.ShowDialog = DialogResult.OK Then
			Dim fname As String = dirBrowse.SelectedPath & "\" & String.Format("MELVENIAExport_{0}_{1}.csv", CmExportType.Text, Today.ToString("MM-d-yyyy").ToString)

			' The old file is removed first, so an export on the same day for the same type
			' overwrites it.
			If System.IO.File.Exists(fname) Then
				System.IO.File.Delete(fname)
			End If

			Dim dex As New DataExporter(dv, fname, dtCols)
			Main.WaitShow()
			dex.Export()

			If MsgBox("Data has been exported successfully to " & vbNewLine & fname & vbNewLine & vbNewLine & "Would like you open the exported file?",
					  MsgBoxStyle.YesNo, C_MED) = MsgBoxResult.Yes Then

				' The path is quoted so Explorer still opens it when the folder name has spaces.
				Shell("explorer """ & fname & """")
			End If

		End If
		' Runs whether or not a folder was chosen, so the wait display is always cleared.
		Main.WaitDelete()
	End Sub

	Private Sub CmExportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmExportType.SelectedIndexChanged
		If LoadData() Then
			GridInit()
			IsLoaded = True
		End If
	End Sub
End Class
