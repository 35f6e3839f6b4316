''' <summary>
''' Builds an "Insured Patients" report page by page with RepSys and previews it. It takes an
''' RptParams holding the insurance code, the name and a patient list. RunReport calls
''' CreateReportImage, which fixes the column positions, creates RepSys, fills in the patient
''' details, and then draws a page header, a table header and one row per patient. After that,
''' ShowReport opens the preview and the object disposes itself. CurY holds the vertical drawing
''' position shared by every print routine, and CurPage holds the page number; a new page starts
''' once CurY passes 950.
''' </summary>
Public Class RptInsured
	Implements IDisposable

#Region "  Params"
	''' <summary>
	''' These are the saved report settings, loaded and stored through Main.RP. An IdInsur of 0
	''' means no insurance has been chosen. Dispose releases nothing.
	''' </summary>
	Public Class RptParams
		Implements IDisposable

		Public RepType As String = "INSURED"
		Public IdInsur As Integer = 0
		Public InsurCode As String
		Public InsurName As String
		Public Patients As arPatients

		Public Sub Dispose() Implements System.IDisposable.Dispose
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub

		Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		End Sub

	End Class
#End Region

#Region "  Vars"
	Private Params As RptParams

	''' <summary>
	''' A new RepSys is created in Print_Init on every CreateReportImage call.
	''' </summary>
	Public WithEvents RepSys As RepSys
	Private CurPage As Integer = 0
	Private CurY As Integer

	''' <summary>
	''' LnX values are the x positions of the table's vertical lines. Each DnX is its LnX plus 5,
	''' and column n's text runs from DnXn to LnX(n+1) - 5. LnX1 and DnX1 are never assigned.
	''' </summary>
	Private LnX1 As Integer
	Private LnX2 As Integer
	Private LnX3 As Integer
	Private LnX4 As Integer
	Private LnX5 As Integer
	Private LnX6 As Integer
	Private LnX7 As Integer
	Private LnX8 As Integer
	Private LnX9 As Integer
	Private LnX10 As Integer

	Private DnX1 As Integer
	Private DnX2 As Integer
	Private DnX3 As Integer
	Private DnX4 As Integer
	Private DnX5 As Integer
	Private DnX6 As Integer
	Private DnX7 As Integer
	Private DnX8 As Integer
	Private DnX9 As Integer
#End Region

#Region "  Report"
	Public Sub New(oParams As RptParams)
		Params = oParams
	End Sub

	''' <summary>
	''' In the shown code, CreateReportImage always returns True, so the preview is shown and the
	''' object is then disposed.
	''' </summary>
	Public Sub RunReport()
		If CreateReportImage() Then
			ShowReport()
			Dispose()
		End If
	End Sub

	''' <summary>
	''' The page check comes before the row is drawn. Rows are 20 high and begin at 140, so rows at
	''' 140 through 940 fit on the first page, 41 rows in all. The row that would start at 960 goes
	''' to a new page, below a fresh page header and table header.
	''' </summary>
	Private Sub Print_TableDetails(Pat As arPatients.drPatient)

		If CurY > 950 Then
			CurPage += 1
			RepSys.AddPage()
			Print_PageHeader()
			Print_TableHeader()
		End If

		Dim ln As Integer = 20

		RepSys.AddRectangle(LnX2, LnX10, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX3, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX4, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX5, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX6, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX7, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX8, CurY, CurY + ln, "1")
		RepSys.AddLineVer(LnX9, CurY, CurY + ln, "1")

		RepSys.AddText(DnX2, LnX3 - 5, CurY + 1, Pat.PAN, "L", "5")
		If Pat.FullName.Length < 24 Then
			RepSys.AddText(DnX3, LnX4 - 5, CurY + 1, Pat.FullName, "L", "5")
		Else
			RepSys.AddText(DnX3, LnX4 - 5, CurY + 1, Pat.FullName, "L", "5")
		End If
		RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, Main.FieldSSNToString(Pat.SSN), "L", "5")
		RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, Pat.HomePhone, "L", "5")
		RepSys.AddText(DnX6, LnX7 - 5, CurY + 1, Pat.WorkPhone, "L", "5")
		' Every row repeats the selected insurance's code and name, and the balance is
		' right-aligned at LnX10 - 5.
		RepSys.AddText(DnX7, LnX8 - 5, CurY + 1, Params.InsurCode.Trim & " " & Params.InsurName.Trim, "L", "5")
		RepSys.AddText(DnX8, LnX9 - 5, CurY + 1, Pat.PriInsurId, "L", "5")
		RepSys.AddText(DnX9, LnX10 - 5, CurY + 1, Main.GetMoneyString(Pat.Balance), "R", "5")

		CurY = CurY + ln

	End Sub

	''' <summary>
	''' Draws the header box from y 25 to 100 at fixed coordinates, then sets CurY to 110 so the
	''' table starts below the box.
	''' </summary>
	Private Sub Print_PageHeader()

		' 60-10 = 50 and 865-65 = 800, which equal LnX2 and LnX10, so the header box is as wide as
		' the table.
		RepSys.AddRectangle(60 - 10, 865 - 65, 25, 100, "1")
		RepSys.AddText(650, 840 - 50, 30, "Page: " & (CurPage).ToString, "R", "2")

		RepSys.AddText(120 - 60, 230 - 30, 75, Main.PrintDate(), "L", "3")
		RepSys.AddText(350 - 150, 850 - 150, 30, "Insured Patients", "C", "1")
		RepSys.AddText(350 - 150, 850 - 150, 75, "Insurance: " & Params.InsurName.Trim, "C", "2")

		CurY = 100 + 10

	End Sub

	''' <summary>
	''' The header row is 30 high. Starting from 110, it moves CurY to 140, where the first data row
	''' goes.
	''' </summary>
	Private Sub Print_TableHeader()

		Dim ln As Integer = 30

		RepSys.AddRectangle(LnX2, LnX10, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX3, LnX3, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX4, LnX4, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX5, LnX5, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX6, LnX6, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX7, LnX7, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX8, LnX8, CurY, CurY + ln, "1")
		RepSys.AddLine(LnX9, LnX9, CurY, CurY + ln, "1")

		RepSys.AddText(DnX2, LnX3 - 5, CurY + 5, "PAN", "L", "4")
		RepSys.AddText(DnX3, LnX4 - 5, CurY + 5, "Patient", "L", "4")
		RepSys.AddText(DnX4, LnX5 - 5, CurY + 5, "SSN", "L", "4")
		RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, "Home Phone", "L", "4")
		RepSys.AddText(DnX6, LnX7 - 5, CurY + 5, "Work Phone", "L", "4")
		RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, "Insurance", "L", "4")
		RepSys.AddText(DnX8, LnX9 - 5, CurY + 5, "Insur.ID", "L", "4")
		RepSys.AddText(DnX9, LnX10 - 5, CurY + 5, "Balance", "R", "4")

		CurY = CurY + ln

	End Sub

	Private Sub Print_Init()
		RepSys = New RepSys("Insured")
	End Sub

	''' <summary>
	''' The column edges work out to 50, 114, 244, 326, 420, 545, 655, 743 and 800. These values
	''' must be set before Print_TableHeader and Print_TableDetails read them.
	''' </summary>
	Private Function CreateReportImage() As Boolean
		Main.WaitShow()

		LnX2 = 50
		LnX3 = LnX2 + 75 - 11
		LnX4 = LnX3 + 130
		LnX5 = LnX4 + 82
		LnX6 = LnX5 + 100 - 6
		LnX7 = LnX6 + 125
		LnX8 = LnX7 + 110
		LnX9 = LnX8 + 80 + 8
		LnX10 = 800

		DnX2 = LnX2 + 5
		DnX3 = LnX3 + 5
		DnX4 = LnX4 + 5
		DnX5 = LnX5 + 5
		DnX6 = LnX6 + 5
		DnX7 = LnX7 + 5
		DnX8 = LnX8 + 5
		DnX9 = LnX9 + 5

		Print_Init()

		' Runs before any row reads PAN, name, SSN, phones or balance. The dialog added each entry
		' with only its ID and primary policy number.
		Params.Patients.FillPatientsInfo()

		' CurPage starts at 0, so the first page is numbered 1; Print_TableDetails raises it for
		' each later page.
		CurPage = CurPage + 1
		RepSys.AddPage()
		Print_PageHeader()
		Print_TableHeader()

		For i As Integer = 0 To Params.Patients.Count - 1
			Call Print_TableDetails(Params.Patients(i))
		Next

		Return True

	End Function

	''' <summary>
	''' Removes the wait indicator that CreateReportImage showed, then opens the preview.
	''' </summary>
	Private Function ShowReport() As Boolean
		Main.WaitDelete()
		RepSys.PreviewReport()
		Return True
	End Function

	Public Sub Dispose() Implements System.IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	''' <summary>
	''' Releases nothing, and neither does RptParams.
	''' </summary>
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
	End Sub

#End Region

End Class
