''' <summary>
''' Builds and previews a report listing a patient's schedule entries dated on or after a given
''' date. RunReport drives the flow: CreateReportImage sets the column positions, creates the RepSys
''' document, adds the first page and draws the page header, table header and rows, then ShowReport
''' previews it. The print steps share the CurY cursor and CurPage counter, so they must run in that
''' order.
''' </summary>
Public Class RptFutureSch
    Implements IDisposable

    'property variables
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Created in Print_Init, so it is Nothing until CreateReportImage runs, and every drawing
    ''' method depends on it.
    ''' </summary>
    Private RepSys As RepSys

    ''' <summary>
    ''' Starts at 0 and is incremented before each AddPage, so the first page is numbered 1.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical cursor shared by the print methods; the table header resets it to 110 and leaves it
    ''' at 140, where the first row is drawn.
    ''' </summary>
    Private CurY As Integer
    Private DateFrom As Date

    Private IdPat As Integer

    'report's columns coordinates
    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    'report's columns labels position (it's to the right of the column line)
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub New(IdPat As Integer, dDate As Date)
        Me.IdPat = IdPat
        DateFrom = dDate
    End Sub

    Public Sub RunReport()

        If Not CreateReportImage() Then Exit Sub

        ShowReport()

    End Sub

    Private Function CreateReportImage() As Boolean

        Main.WaitShow()

        ' Column lines at 50, 150, 300, 500 and 800 give widths of 100, 150, 200 and 300; LnX5 is
        ' the right border and gets no label.
        LnX1 = 50
        LnX2 = 150
        LnX3 = 300
        LnX4 = 500
        LnX5 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5

        Print_Init()

        CurPage = CurPage + 1
        RepSys.AddPage()

        Print_PageHeader(CurPage)

        Print_TableHeader()

        Print_TableDetails()

        Return True

    End Function

    Private Sub Print_Init()

        RepSys = New RepSys("Schedule " & Main.DM.Patient.GetFullName(IdPat))

    End Sub

    Private Sub Print_PageHeader(nPage As Integer)

        RepSys.AddRectangle(50, 800, 25, 100, "1")

        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")

        RepSys.AddText(60, 200, 75, Main.PrintDate, "L", "3")

        RepSys.AddText(200, 700, 50, "Schedules - " & Main.DM.Patient.GetFullName(IdPat), "C", "1")

        CurY = 110

    End Sub

    Private Sub Print_TableHeader()

        CurY = 110

        Dim dH As Integer = 30

        RepSys.AddRectangle(LnX1, LnX5, CurY, CurY + dH, "1")

        RepSys.AddLine(LnX2, LnX2, CurY, CurY + dH, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + dH, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + dH, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + dH, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Date", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Start time - End time", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, "Provider", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 250, CurY + 5, "Notes", "L", "4")

        CurY = CurY + dH

    End Sub

    Private Sub Print_TableDetails()

        ' Rows are this patient's entries with DATE on or after DateFrom (formatted by Main.DtoC),
        ' sorted by date; an empty result leaves only the headers.
        Dim dv As DataView = Main.DM.GetData("SELECT * FROM SCHEDPAT WHERE IDPAT=" & IdPat.ToString & " AND DATE>=" & Main.DtoC(DateFrom) & " ORDER BY DATE")

        Dim dH As Integer = 20

        For i As Integer = 0 To dv.Count - 1

            RepSys.AddRectangle(LnX1, LnX5, CurY, CurY + dH, "1")

            RepSys.AddLine(LnX2, LnX2, CurY, CurY + dH, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + dH, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + dH, "1")

            RepSys.AddText(DnX1, DnX1 + 100, CurY + 1, Main.GetDateAsDdd(CDate(dv(i)("DATE"))), "L", "5")

            ' SCHEDFR and SCHEDTO hold minutes; the start time, a dash 50 units in and the end
            ' time 70 units in all share the second column.
            RepSys.AddText(DnX2, DnX2 + 200, CurY + 1, Main.GetLongTimeFromMinutes(CInt(dv(i)("SCHEDFR"))), "L", "5")
            RepSys.AddText(DnX2 + 50, DnX2 + 65, CurY, "-", "C", "1")
            RepSys.AddText(DnX2 + 70, DnX2 + 270, CurY + 1, Main.GetLongTimeFromMinutes(CInt(dv(i)("SCHEDTO"))), "L", "5")

            RepSys.AddText(DnX3, DnX3 + 200, CurY + 1, Main.DM.Phys.GetFullNameById(CInt(dv(i)("IDPROV"))), "L", "5")

            RepSys.AddText(DnX4, DnX4 + 200, CurY + 1, CStr(dv(i)("NOTES")).Trim, "L", "5")
            ' The color label is right-aligned 5 units inside the border, on the same row as the
            ' notes.
            RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, "(" & Main.SH.GetColorLabelFromId(CInt(dv(i)("IDCOLOR"))) & ")", "R", "5")


            ' Checked after a row is drawn: rows start at 140 and step by 20, so the row at 960 is
            ' the 42nd and last on the page, and the next page restarts at 140. No page break
            ' follows the final row.
            If CurY > 950 And i <> dv.Count - 1 Then

                CurPage = CurPage + 1
                RepSys.AddPage()
                Print_PageHeader(CurPage)
                Print_TableHeader()

            Else

                CurY = CurY + dH

            End If

        Next

    End Sub

    Private Function ShowReport() As Boolean

        ' Pairs with the Main.WaitShow call in CreateReportImage and runs before the preview
        ' opens.
        Main.WaitDelete()

        RepSys.PreviewReport()

        Return True

    End Function

End Class
