''' <summary>
''' Builds and previews a birthday list of patients whose date of birth falls within a month/day
''' window. RunReport runs three steps in order (query, layout, preview) and stops at the first that
''' returns False, so an empty result shows a message and no preview. The query fills a DataView and
''' a patient collection in the nested parameter object. The layout then walks that collection,
''' re-reading each patient's rows by ID, and draws onto one report object created at layout time.
''' Column positions, page number and vertical cursor are fields shared by the printing methods and
''' are only valid after CreateReportImage sets them.
''' </summary>
Public Class RptBirthdays
    Implements IDisposable

    ''' <summary>
    ''' Holds the birthday window and the query results; the default constructor covers the whole
    ''' current month, day 1 to 31.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "BIRTHDAYS"

        Public Pats As arPatients
        Public dvData As DataView

        Public FromMonth As Integer = 0
        Public FromDay As Integer = 0
        Public ToMonth As Integer = 0
        Public ToDay As Integer = 0

        Sub New()
            FromMonth = Date.Today.Month
            ToMonth = Date.Today.Month
            FromDay = 1
            ToDay = 31
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        ''' <summary>
        ''' Empties the view's table before disposing the view; Pats is left as it is.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If disposing Then
                If dvData IsNot Nothing Then
                    dvData.Table.Clear()
                    dvData.Dispose()
                    dvData = Nothing
                End If

            End If
        End Sub
    End Class

    Dim Params As RptParams
    Dim RepSys As RepSys
    Dim CurPage As Integer = 0
    Dim CurY As Integer
    Dim LnX1, LnX2, LnX3, LnX4 As Integer
    Dim DnX1, DnX2, DnX3 As Integer

    Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub

    Public Sub RunReport()
        Dim Success As Boolean

        Success = GetPatients()
        If Success Then Success = CreateReportImage()
        If Success Then ShowReport()

    End Sub

    Private Function GetPatients() As Boolean
        Dim i As Integer
        Dim nIDPatient As Integer

        Params.Pats = New arPatients
        Main.WaitShow()
        ' Dates are compared as month*100+day, e.g. March 5 to April 20 gives 305 to 420. A window
        ' that wraps the year end (12/1 to 1/31 gives 1201 to 131) matches no rows. Retired
        ' patients are excluded, and rows are sorted by birthday, then by name.
        Params.dvData = Main.DM.GetData("select PATIENT2.ID, PATIENT2.DOB, PATIENT1.LASTNAME,PATIENT1.FIRSTNAME, PATIENT1.PAN, " _
            & "month(PATIENT2.DOB) as MONTHDOB, day(PATIENT2.DOB) as DAYDOB " _
            & "from PATIENT2,PATIENT1 where month(DOB)*100+day(DOB) >= " & (Params.FromMonth * 100 + Params.FromDay).ToString _
            & " and month(DOB)*100+day(DOB) <= " & (Params.ToMonth * 100 + Params.ToDay).ToString _
            & " and PATIENT2.ID=PATIENT1.ID AND NOT PATIENT2.ISRETIRE " _
            & "order by MONTHDOB, DAYDOB, LASTNAME, FIRSTNAME " _
            )

        If Params.dvData.Count = 0 Then
            MsgBox("No data found", , "Birthdays report")
            Return False
        End If

        ' IDs are added in query order, which fixes the print order used later.
        For i = 0 To Params.dvData.Count - 1
            nIDPatient = Params.dvData(i)("ID")
            Params.Pats.AddPatient(nIDPatient)
        Next

        Return True
    End Function

    Private Function CreateReportImage() As Boolean
        Dim i, nIdPatient As Integer

        Main.WaitShow()
        ' Column boundaries come out at 50, 110, 345 and 420, and each column's text starts 5
        ' units right of its left boundary.
        LnX1 = 50
        LnX2 = LnX1 + 60
        LnX3 = LnX2 + 235
        LnX4 = LnX3 + 75
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        Print_Init()

        ' Only the first page is added here; later pages come from Print_TableDetails.
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeader()
        For i = 0 To Params.Pats.Count - 1
            nIdPatient = Params.Pats(i).Id
            Print_TableDetails(nIdPatient)
        Next

        Return True
    End Function

    Private Function ShowReport() As Boolean
        ' Pairs with the Main.WaitShow calls in the two earlier steps.
        Main.WaitDelete()

        RepSys.PreviewReport()
        Return True
    End Function

    Private Sub Print_Init()
        RepSys = New RepSys("Birthdays")
    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString(), "R", "2")
        RepSys.AddText(60, 200, 75, Main.PrintDate(), "L", "3")

        RepSys.AddText(200, 700, 30, "Birthdays", "C", "1")
        RepSys.AddText(200, 700, 75, Params.FromMonth.ToString & "/" & Params.FromDay.ToString & " - " & Params.ToMonth.ToString & "/" & Params.ToDay.ToString, "C", "2")

        ' Every page's table starts at y 110, below the title block.
        CurY = 110
    End Sub

    Private Sub Print_TableHeader()
        Dim nHeight As Integer = 30

        RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + nHeight, "1")

        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHeight, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHeight, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHeight, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "PAN", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, "D.O.B.", "L", "4")

        ' The header is 30 high, so the first data row on each page starts at 140.
        CurY = CurY + nHeight
    End Sub

    Private Sub Print_TableDetails(ByVal nIdPatient As Integer)
        Dim nRowHeight As Integer = 20
        Dim rowPat1 As DataRow
        Dim rowPat2 As DataRow

        ' The check runs before a row is drawn. With 20-unit rows from 140, rows start at 140, 160
        ' and so on up to 940, giving 41 rows per page; the next row would start at 960, so it
        ' goes to a new page with fresh headers.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If

        ' Rows are fetched again by ID rather than read from dvData.
        rowPat1 = Main.DM.Patient.GetRowById1(nIdPatient)
        rowPat2 = Main.DM.Patient.GetRowById2(nIdPatient)

        RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + nRowHeight, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nRowHeight, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nRowHeight, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nRowHeight, "1")
        RepSys.AddText(DnX1, 500, CurY + 2, rowPat1("PAN"), "L", "5")
        RepSys.AddText(DnX2, 500, CurY + 2, Main.DM.Patient.GetFullName(rowPat1), "L", "5")
        ' Substring keeps only the first five characters of the formatted date and throws if the
        ' string is shorter than five.
        RepSys.AddText(DnX3, 500, CurY + 2, Main.FieldDateToString(rowPat2("DOB")).Substring(0, 5), "L", "5")
        CurY = CurY + nRowHeight
        Return


    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' There is nothing to release here; neither RepSys nor Params is disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub
#End Region

End Class
