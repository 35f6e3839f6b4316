' Lets the user pick an insurance and then opens a report of the patients covered by it. The
' constructor calls FormNew, which restores the last saved insurance choice through LoadData and
' lays out the controls. On OK, SaveData checks the choice, collects the matching patients into
' the shared Params object and stores Params through Main.RP, so the next LoadData can restore the
' choice. After that, the form closes and the report is run and shown maximized in FrReportsViewer
' through Main.RF.
Imports System.Data
Public Class FrInsured

	Private Params As RptInsured.RptParams
	Private dvInsur As DataView

	Public Sub New()

		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		FormNew()

	End Sub

#Region "  Form actions"
	''' <summary>
	''' Runs once, from the constructor, after InitializeComponent. Layout stays suspended while the
	''' size, the position offset and the data are applied. The wait cursor set here stays until
	''' FormShown resets it.
	''' </summary>
	Private Sub FormNew()
		Cursor = Cursors.WaitCursor
		SuspendLayout()

		Text = "Insured Report"

		SetSize(280, 140, 100, 140)

		Left = Left + Main.GetRandPos()
		Top = Top + Main.GetRandPos()

		LoadData()
		SetControls()

		RePos()
		Main.WaitDelete()
		ResumeLayout(False)
	End Sub

	''' <summary>
	''' WaitDelete runs here as well as at the end of FormNew, and the cursor goes back to normal
	''' only once the form is visible.
	''' </summary>
	Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Main.WaitDelete()
		Cursor = Cursors.Default
		CmInsurance.Focus()
	End Sub

	Private Sub SetControls()
	End Sub

#End Region

#Region "  Button actions"

	Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
		DialogResult = Windows.Forms.DialogResult.Cancel
		Close()
	End Sub

	''' <summary>
	''' When SaveData accepts the choice, the dialog is closed before the report is built. The
	''' report receives the insurance id and name, plus a connection from Main.DM. When SaveData
	''' rejects the choice, the form stays open with focus on the combo. The cursor is reset in both
	''' cases.
	''' </summary>
	Private Sub BtOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
		Cursor = Cursors.WaitCursor

		If SaveData() Then
			Close()
			Dim parameters As New ReportsLibrary.InsuredReport.ReportParams()
			parameters.IdInsur = CmInsurance.Value
			parameters.InsuranceName = Main.DM.Insur.GetNameById(CmInsurance.Value)
			Dim report = New ReportsLibrary.InsuredReport(parameters, Main.DM.GetConnection())
			Dim bsFormRfi = New FrReportsViewer(report.RunReport())
			bsFormRfi.WindowState = FormWindowState.Maximized
			Main.RF.Run(bsFormRfi)
		Else
			CmInsurance.Focus()
		End If
		Cursor = Cursors.Default

	End Sub

#End Region

#Region "  Functions"

	''' <summary>
	''' IsLoaded is false while the combo is refilled and preset, and true again afterwards. The
	''' function always returns True.
	''' </summary>
	Private Function LoadData() As Boolean
		Me.IsLoaded = False
		Params = Main.RP.LoadRptInsuredParams()
		CmInsurance.ReloadData()

		' Preselects the stored insurance. A fresh RptParams has IdInsur 0, which SaveData treats
		' as no selection.
		CmInsurance.Value = Params.IdInsur

		Me.IsLoaded = True
		Return True
	End Function

	''' <summary>
	''' A value below 1, such as the default 0, returns False and leaves Params untouched. Otherwise
	''' the code and name are filled in, the patient list is rebuilt from scratch, and Params is
	''' saved.
	''' </summary>
	Private Function SaveData() As Boolean
		If CmInsurance.Value < 1 Then
			SaveData = False
			Exit Function
		End If
		Params.IdInsur = CmInsurance.Value
		Params.InsurCode = Main.DM.Insur.GetCodeById(CmInsurance.Value)
		Params.InsurName = Main.DM.Insur.GetNameById(CmInsurance.Value)

		Dim dvPats As DataView
		Params.Patients = New arPatients
		Params.Patients.Clear()
		' A patient matches when the chosen insurance is one of their active Primary, Secondary,
		' Tertiary or Independent coverages. Each type has its own left join, so a missing
		' coverage gives nulls instead of dropping the row. Rows are sorted by last name joined
		' with first name.
		dvPats = Main.DM.GetData("select PATIENT1.ID, PAN, PATIENT1.LASTNAME, FIRSTNAME, MIDDLENAME, " & _
		 "PATIENT1.LASTNAME+FIRSTNAME as FULLNAME, PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR," & _
		 "PINS.IDNO AS PIIDNO,SINS.IDNO AS SIIDNO, TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR," & _
		 "TINS.IDNO AS TIIDNO,IINS.IDNO AS IIIDNO, BALANCE, SSN, WORKPHONE, HOMEPHONE from PATIENT1, PATIENT2 " & _
		  "left join INSURDETAILS PINS on PATIENT2.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE " & _
		  "left join INSURDETAILS SINS on PATIENT2.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE " & _
		   "left join INSURDETAILS TINS on PATIENT2.ID=TINS.IDPATIENT and TINS.INSTYPE='Tertiary' and TINS.ISACTIVE " & _
		   "left join INSURDETAILS IINS on PATIENT2.ID=IINS.IDPATIENT and IINS.INSTYPE='Independent' and IINS.ISACTIVE " & _
		   "where (PINS.IDINSUR=" & Params.IdInsur.ToString & " or SINS.IDINSUR=" & Params.IdInsur.ToString & " " & _
		   "or TINS.IDINSUR=" & Params.IdInsur.ToString & " or IINS.IDINSUR=" & Params.IdInsur.ToString & ") " & _
		   "and PATIENT1.ID=PATIENT2.ID order by FULLNAME")
		' Each row adds a patient by ID. Only the primary policy number is copied, through
		' ItemLast, and only when it is not null and not empty. A patient matched only by another
		' coverage type keeps PriInsurId unset.
		For i As Integer = 0 To dvPats.Count - 1
			Params.Patients.AddPatient(CInt(dvPats(i)("ID")))
			If Not TypeOf (dvPats(i)("PIIDNO")) Is DBNull Then
				If CStr(dvPats(i)("PIIDNO")) <> "" Then
					Params.Patients.ItemLast.PriInsurId = CStr(dvPats(i)("PIIDNO"))
				End If
			End If
		Next

		Main.RP.SaveRptInsuredParams(Params)

		SaveData = True
	End Function

#End Region

#Region "  Placement"

	Private Sub FormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		RePos()
	End Sub

	''' <summary>
	''' Places the buttons at the bottom right, with OK just left of Cancel. For example, with a
	''' 280-pixel client width and 75-pixel buttons, Cancel.Left is 200 and OK.Left is 280-75-75-10
	''' = 120, so OK ends at 195, 5 pixels before Cancel.
	''' </summary>
	Public Overrides Sub RePos()
		Me.SuspendLayout()

		Dim iTabOne As Integer
		iTabOne = ClientSize.Height - BtCancel.Height - 3
		BtOk.Left = ClientSize.Width - BtCancel.Width - BtOk.Width - 10
		BtOk.Top = iTabOne

		BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
		BtCancel.Top = iTabOne

		BxGrid.Left = 5
		BxGrid.Top = 10
		BxGrid.Width = ClientSize.Width - 10
		' The box starts at 10, so its bottom lands at ClientSize.Height - BtCancel.Height - 6.
		' That is 3 pixels above the buttons' top, at ClientSize.Height - BtCancel.Height - 3.
		BxGrid.Height = ClientSize.Height - BtCancel.Height - 11 - 5

		' The combo's width follows the box, minus the width of its label and a 30-pixel margin.
		CmInsurance.Width = BxGrid.Width - Label6.Width - 30

		Me.ResumeLayout(False)
	End Sub

#End Region

End Class
