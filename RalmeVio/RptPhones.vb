' Builds and previews a printed telephone list for patients the user picks. RunReport drives three
' steps: GetPatients shows the selection dialog sharing the IdPatients list, CreateReportImage
' draws pages through RepSys, and ShowReport previews them. Each step ends the run early when it
' returns False. CurY and CurPage are shared by the header and detail methods, which draw at CurY
' and advance it. A new page starts whenever a detail row would begin below 950.
Imports System.Data.Odbc
Imports System.Data
Public Class RptPhones
    Implements IDisposable

#Region "Fields and Properties"
    ''' <summary>
    ''' Filled by the selection dialog through the shared reference handed over in GetPatients.
    ''' </summary>
    Private IdPatients As ArrayList
    Private RepSys As RepSys
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical position for the next drawing. The headers reset it to 110, the table header
    ''' advances it by 30, and each detail row advances it by 20.
    ''' </summary>
    Private CurY As Integer
    '-- lines
    Private LnX1, LnX2, LnX3, LnX4, LnX5, LnX6 As Integer

    '-- data
    Private DnX1, DnX2, DnX3, DnX4, DnX5 As Integer

#End Region

#Region "Report Constructors"

    ''' <summary>Report Initialize</summary>
    Public Sub RunReport()
        ' A cancelled dialog means no report is built and nothing is previewed.
        If Not GetPatients() Then Return
        If Not CreateReportImage() Then Return

        ShowReport()
    End Sub
#End Region

#Region "Select Patients"
    ''' <summary></summary>
    Private Function GetPatients() As Boolean
        IdPatients = New ArrayList
        Dim FrPat As New FrRptPhonesSelectPat With {.IdPatients = IdPatients}
        ' ShowDialog blocks until the form closes, by which time OK has filled IdPatients.
        FrPat.ShowDialog()
        If FrPat.DialogResult = DialogResult.OK Then
            GetPatients = True
        Else
            GetPatients = False
        End If
        ' The selected IDs survive disposing the form, because this class keeps its own reference
        ' to the list.
        FrPat.Dispose()
    End Function ' GetPatients
#End Region

#Region "Create report"

    ''' <summary>Create Report</summary>
    ''' <returns>True if successfully finished</returns>
    Private Function CreateReportImage() As Boolean
        ' The wait indicator shown here is removed in ShowReport. Column borders below are fixed,
        ' and each text column starts 5 units right of its border; for example, DnX3 = 400 + 5 =
        ' 405 for Birthday.
        WaitShow()

        '---- Lines (Boxes) --------------------------------------------------------------------
        LnX1 = 50 : LnX2 = 110 : LnX3 = 400 : LnX4 = 490 : LnX5 = 620 : LnX6 = 800
        '---- Data -----------------------------------------------------------------------------
        DnX1 = LnX1 + 5 : DnX2 = LnX2 + 5 : DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5 : DnX5 = LnX5 + 5

        Print_Init()

        ' Only the first page is created here; later pages are added inside Print_TableDetails.
        ' With an empty list, only this header page is produced.
        CurPage += 1 : RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeader()
        Dim IdPat As Integer
        For i As Integer = 0 To IdPatients.Count - 1
            IdPat = CInt(IdPatients(i))
            Print_TableDetails(IdPat)
        Next
        Return True

    End Function ' CreateReportImage()

    ''' <summary>Show Report</summary>
    ''' <returns>True if successfully finished</returns>
    Private Function ShowReport() As Boolean

        WaitDelete()
        RepSys.PreviewReport()

        Return True
    End Function


    ''' <summary>Create object RepSys </summary>
    Private Sub Print_Init()
        RepSys = New RepSys("Telephone List")
    End Sub


    Private Sub Print_PageHeader(ByVal nPage As Integer)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        ' The page number is right-aligned within 650–790.
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate, "L", "3")

        RepSys.AddText(200, 700, 30, "Telephone List", "C", "1")
        CurY = 110
    End Sub

    ''' <summary>Print Table Header</summary>
    Private Sub Print_TableHeader()
        ' Resets CurY so the table on every page starts just under the page header, whatever the
        ' caller left in CurY.
        CurY = 110
        Dim H As Integer = 30
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + H, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + H, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + H, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + H, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + H, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + H, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "PAN", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, "Birthday", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 200, CurY + 5, "Home Phone", "L", "4")
        RepSys.AddText(DnX5, DnX5 + 200, CurY + 5, "Work Phone", "L", "4")


        CurY = CurY + H
    End Sub


    Private Sub Print_TableDetails(ByVal nIdPatient As Integer)
        ' The check runs before drawing, so a row starts only when CurY ≤ 950. After the header
        ' ends at 140, rows start at 140, 160, …, 940, giving 41 rows per page; the next row at
        ' 960 triggers a new page.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If
        ' Each patient is looked up again by ID, so the printed data comes from these rows rather
        ' than the dialog's view.
        Dim RowP1 As DataRow = DM.Patient.GetRowById1(nIdPatient)
        Dim RowP2 As DataRow = DM.Patient.GetRowById2(nIdPatient)

        Dim H As Integer = 20
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + H, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + H, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + H, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + H, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + H, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + H, "1")

        RepSys.AddText(DnX1, 500, CurY + 2, CStr(RowP1("PAN")), "L", "5")

        RepSys.AddText(DnX2, 500, CurY + 2, DM.Patient.GetFullName(RowP1), "L", "5")
        RepSys.AddText(DnX3, 900, CurY + 2, FieldDateToString(RowP2("DOB")), "L", "5")


        RepSys.AddText(DnX4, 900, CurY + 2, GetPhoneForReport(CStr(RowP2("HOMEPHONE"))), "L", "5")
        RepSys.AddText(DnX5, 900, CurY + 2, GetPhoneForReport(CStr(RowP2("WORKPHONE"))), "L", "5")


        CurY = CurY + H
    End Sub

    ''' <summary>
    ''' Follows the IDisposable pattern; the only cleanup is releasing the ID list.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            If IdPatients IsNot Nothing Then
                ' Clear empties the list object that was shared with the selection dialog.
                IdPatients.Clear()
                IdPatients = Nothing
            End If
        End If

    End Sub

#End Region

#Region "Type Class Report Params"
    ''' <summary>
    ''' Carries a report type code of "PHONES"; its Dispose overload has an empty body.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "PHONES"

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub
    End Class
#End Region
End Class
