''' <summary>
''' Builds a paged "Checks" report through a RepSys object and previews it. RunReport calls
''' CreateReportImage, which sets the table column positions, creates RepSys and prints every check
''' in Params.Checks, then calls ShowReport. Each check gets its own page, with the company header,
''' five check fields and a table of the patients linked to that check. The table breaks onto a new
''' page when it runs past the bottom. All the print methods share the CurY vertical cursor and the
''' CurPage counter. RepSys must be created by Print_Init before any of them run.
''' </summary>
Public Class RptChecks : Implements IDisposable
    '
    'parameters for report printing
    Public Class RptParams : Implements IDisposable
        Public RepType As String = "CHECKS"
        Public Checks As New arChecks
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub
    End Class
    Private Params As RptParams
    Public WithEvents RepSys As RepSys
    '
    Public Sub New(oParams As RptParams)
        Params = oParams
    End Sub
    '
    'run report
    Public Sub RunReport()
        ' CreateReportImage returns True on every path, so the preview and Dispose always follow
        ' the build.
        Dim Res As Boolean = CreateReportImage()
        'Result?
        If Res = True Then
            ShowReport()
            Dispose()
        End If
    End Sub
    '
    'print one check (page)
    Dim CurPage As Integer = 0, CurY As Integer
    ''' <summary>
    ''' CurY is the vertical cursor that all the print methods share. Print_PageHeader resets it to
    ''' 110, and each field or patient row moves it down 20.
    ''' </summary>
    Dim LnX1 As Integer, LnX2 As Integer, LnX3 As Integer, LnX34 As Integer, LnX4 As Integer
    Dim DnX1 As Integer, DnX2 As Integer, DnX3 As Integer
    ''' <summary>
    ''' Worked spacing: after the header CurY is 110. The five fields end at 210, and the gap makes
    ''' it 220. Column titles print at 225, the rule at 245, and the first patient row at 255.
    ''' </summary>
    Private Sub Print_OneCheck(Check As arChecks.drCheck)
        CurPage += 1
        RepSys.AddPage()
        '
        Print_PageHeader()
        'check info
        RepSys.AddText(50, 700, CurY, "Date:", "L", "2")
        RepSys.AddText(125, 700, CurY, GetDateAsString224(Check.Datex), "L", "3")
        CurY += 20
        RepSys.AddText(50, 700, CurY, "Check#", "L", "2")
        RepSys.AddText(125, 700, CurY, Check.Name, "L", "3")
        CurY += 20
        RepSys.AddText(50, 700, CurY, "Type:", "L", "2")
        RepSys.AddText(125, 700, CurY, Check.PayType, "L", "3")
        CurY += 20
        RepSys.AddText(50, 700, CurY, "Amount:", "L", "2")
        RepSys.AddText(125, 700, CurY, Check.Amount.ToString, "L", "3")
        CurY += 20
        RepSys.AddText(50, 700, CurY, "Balance:", "L", "2")
        RepSys.AddText(125, 700, CurY, Check.Balance.ToString, "L", "3")
        CurY += 20
        CurY += 10
        '
        'patients list
        Dim arPatients As arPatients =
            DM.Checks.GetCheckPatients(Check)
        '
        Dim LnY As Integer = 20
        RepSys.AddText(LnX1, LnX2 - 5, CurY + 5, "PAN", "L", "2")
        RepSys.AddText(LnX2, LnX3 - 5, CurY + 5, "Patient", "L", "2")
        RepSys.AddText(LnX3, LnX34 - 5, CurY + 5, "DOS", "L", "2")
        RepSys.AddText(LnX34, LnX4, CurY + 5, "Amount", "L", "2")
        CurY += LnY + 5
        RepSys.AddLine(LnX1, LnX4, CurY, CurY, "1")
        CurY += 10
        ' An empty patient list prints only the column titles and the rule.
        For I As Integer = 0 To arPatients.Count - 1
            RepSys.AddText(LnX1, 700, CurY, arPatients(I).PAN, "L", "3")
            RepSys.AddText(LnX2, 700, CurY, arPatients(I).FullName, "L", "3")
            RepSys.AddText(LnX3, 700, CurY, arPatients(I).DOSClaim.ToShortDateString, "L", "3")
            RepSys.AddText(LnX34, LnX4, CurY, arPatients(I).Amount.ToString, "R", "3")
            CurY += 20
            ' The row just printed pushed CurY past 950, so the next row would be too low. Rows
            ' run from 255 to 935, which fits 35 on the first page. After the break, the header
            ' resets CurY to 110, so the titles print at 115 and the rows resume at 145.
            If CurY > 950 Then
                'page marker
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeader()
                'patients list
                RepSys.AddText(LnX1, LnX2 - 5, CurY + 5, "PAN", "L", "2")
                RepSys.AddText(LnX2, LnX3 - 5, CurY + 5, "Patient", "L", "2")
                RepSys.AddText(LnX3, LnX34 - 5, CurY + 5, "DOS", "L", "2")
                RepSys.AddText(LnX34, LnX4, CurY + 5, "Amount", "L", "2")
                CurY += LnY + 5
                RepSys.AddLine(LnX1, LnX4, CurY, CurY, "1")
                CurY += 10
            End If
        Next
        CurY += 20
    End Sub
    '
    'print page header
    Private Sub Print_PageHeader()
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        ' CurPage is incremented before each AddPage, so the number printed here already counts
        ' the current page.
        RepSys.AddText(650, 790, 30, "Page: " & CurPage.ToString, "R", "2")
        RepSys.AddText(60, 500, 75, PrintDate, "L", "3")
        RepSys.AddText(200, 700, 30, "Checks", "C", "1")
        RepSys.AddText(60, 500, 30, SI.Company, "L", "3")
        RepSys.AddText(60, 500, 45, SI.City.Trim & ", " & SI.State.Trim & " " & GetZipAsString(SI.Zip, SI.ZipExt), "L", "3")
        ' Address2 is left out when it is blank, which avoids an empty comma segment.
        If SI.Address2.Trim = "" Then
            RepSys.AddText(60, 500, 60, SI.Address1.Trim & ", " & SI.Contact, "L", "3")
        Else
            RepSys.AddText(60, 500, 60, SI.Address1.Trim & ", " & SI.Address2.Trim & ", " & SI.Contact, "L", "3")
        End If
        '
        CurY = 110
    End Sub
    '
    'print init procedures
    Private Sub Print_Init()
        RepSys = New RepSys("Checks")
        ' The page count restarts at 0, so the first check's page is numbered 1.
        CurPage = 0
    End Sub
    '
    'create report
    Private Function CreateReportImage() As Boolean
        WaitShow()
        'init procedures
        LnX1 = 50
        LnX2 = LnX1 + 80
        LnX3 = LnX2 + 220
        LnX34 = LnX3 + 120
        LnX4 = LnX34 + 70
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        '
        Print_Init()
        ' Checks print in list order, each starting its own page.
        For I As Integer = 0 To Params.Checks.Count - 1
            Print_OneCheck(Params.Checks(I))
        Next
        '
        Return True
    End Function
    '
    'preview report
    Private Function ShowReport() As Boolean
        ' WaitDelete removes the wait indicator shown by CreateReportImage before the preview
        ' opens.
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function
    '
    'dispose object
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub
End Class
