''' <summary>
''' Builds a paged patient listing with one section per patient group and shows it in a preview.
''' RunReport first lays out column positions, creates the RepSys document and fills a
''' RptPatientsPerPatGroupData into Params.Data; if loading fails, nothing is shown. Each group row,
''' in NAME order, starts a new page with a page header, a group title and a column header, followed
''' by one 20-unit row per patient. CurY and CurPage are shared by every print routine and carry the
''' vertical position and page count across groups, so the Print_ calls must keep this order.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class RptPatientsPerPatGroup
    Implements IDisposable


    Private Params As RptPatientsPerPatGroup.RptParams

    Private RepSys As RepSys

    Private CurPage As Integer = 0
    '---- X --------------------------------------------------
    Private CurY As Integer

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


    Public Sub New(ByVal oParams As RptPatientsPerPatGroup.RptParams)
        Me.Params = oParams
    End Sub

    '============================================================
    '                   MAIN REPORT PROC
    '============================================================
    Public Sub RunReport()
        If (Not CreateReportImage()) Then
            Exit Sub
        End If

        ShowReport()
    End Sub
    '============================================================
    '                   CREATE REPORT IMAGE
    '============================================================
    Private Function CreateReportImage() As Boolean
        Dim idPatGroup As Integer
        Dim drPatGroup As DataRow

        ' WaitShow is paired with the WaitDelete in ShowReport or with the one in the failing
        ' branches of data loading.
        WaitShow()

        ' Border x positions work out to 50, 120, 370, 620, 660 and 730 for LnX1 to LnX6, while
        ' LnX8 at 800 is the right edge of every drawn rectangle.
        LnX1 = 50
        LnX2 = LnX1 + 70
        LnX3 = LnX2 + 250
        LnX4 = LnX3 + 250
        LnX5 = LnX4 + 40
        LnX6 = LnX5 + 70
        LnX7 = LnX6 + 255
        LnX8 = 800

        ' Text starts 5 units right of its border, e.g. DnX2 = 125, so labels do not touch the
        ' vertical lines.
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5

        Call Print_Init()

        ' Params.Data is replaced on each run, so every print routine below reads this freshly
        ' loaded data set.
        Params.Data = New RptPatientsPerPatGroupData

        If (Not Params.Data.LoadDataPatients(Params)) Then
            WaitDelete()
            Return (False)
        End If

        ' Groups are taken from PATGROUPDATA rather than from the patients, so a selected group
        ' with no patients still gets a page with headers only.
        For idPatGroup = 0 To Params.Data.Tables("PATGROUPDATA").Rows.Count - 1
            drPatGroup = Params.Data.Tables("PATGROUPDATA").Rows(idPatGroup)
            Call Print_OnePatientGroup(CType(drPatGroup("ID"), Integer))
        Next

        Return (True)
    End Function

    Private Function ShowReport() As Boolean
        WaitDelete()

        Me.RepSys.PreviewReport()

        Return (True)

    End Function

    Private Sub Print_OnePatientGroup(ByVal idPatGroup As Integer)
        Dim dv As DataView
        Dim i As Integer
        Dim rw As DataRowView


        ' The view filters the patient table to this group without re-sorting, so rows keep the
        ' query's last name, first name, birth date order.
        dv = Params.Data.GetPatientForGroup(idPatGroup)


        ' Every group begins on a fresh page; Print_PageHeader resets CurY to 110 and
        ' Print_TableHeader moves it to 140.
        CurPage += 1
        Me.RepSys.AddPage()
        Call Print_PageHeader(CurPage, idPatGroup)
        Call Print_TableHeader()

        For i = 0 To dv.Count - 1
            rw = dv.Item(i)
            Call Print_TableDetails(rw)
        Next

        CurY = CurY + 10   ' Space
    End Sub
    '============================================================
    '                   PRINT REPORT 
    '============================================================
    Private Sub Print_Init()
        Me.RepSys = New RepSys("Patient Groups Report")
    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal idPatGroup As Integer)
        ' The header box spans y 25 to 100 across the page width, holding the page number, print
        ' date, report title and the group title at y 75.
        Call Me.RepSys.AddRectangle(50, 800, 25, 100, "1")

        Call Me.RepSys.AddText(650, 790, 35, "Page: " & nPage.ToString, "R", "2")
        Call Me.RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")

        Call Me.RepSys.AddText(200, 700, 30, "Patients Groups", "C", "1")

        Call Print_PatGroupHeader(idPatGroup)

        ' Sets the starting height for the column header drawn right after this call.
        CurY = 110  ' Cur Y position
    End Sub

    Private Sub Print_TableHeader()
        Dim nHigh As Integer

        nHigh = 30

        Call Me.RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + nHigh, "1")

        Call Me.RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX5, LnX5, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX8, LnX8, CurY, CurY + nHigh, "1")

        Call Me.RepSys.AddText(DnX1, LnX2, CurY + 5, "PAN", "L", "4")
        Call Me.RepSys.AddText(DnX2, LnX3, CurY + 5, "Last Name", "L", "4")
        Call Me.RepSys.AddText(DnX3, LnX4, CurY + 5, "First Name", "L", "4")
        Call Me.RepSys.AddText(DnX4, LnX5, CurY + 5, "MI", "L", "4")
        Call Me.RepSys.AddText(DnX5, LnX6, CurY + 5, "Date of Birth", "L", "4")
        CurY = CurY + nHigh
    End Sub

    Private Sub Print_PatGroupHeader(ByVal idPatGroup As Integer)
        Dim rw As DataRowView

        rw = Params.Data.GetPatientGroup(idPatGroup)

        If (Not rw Is Nothing) Then
            Call Me.RepSys.AddText(200, 700, 75, CStr(rw("CODE")) & " : " & CStr(rw("NAME")), "C", "2")
        End If


    End Sub

    Private Sub Print_TableDetails(ByVal rw As DataRowView)
        Dim nHigh As Integer

        ' The break check runs before each row. Starting at CurY 140 with 20-unit rows, rows start
        ' at 140, 160 and so on up to 940, so 41 rows fit; the 42nd would start at 960 and instead
        ' goes to a new page that repeats the headers.
        If (CurY > 950) Then
            CurPage += 1
            Me.RepSys.AddPage()
            ' The group id comes from the row itself, so a continuation page shows the same group
            ' title; DataRow name lookup ignores case, matching the query's IDPatGroup column.
            Call Print_PageHeader(CurPage, CInt(rw("IDPATGROUP")))
            Call Print_TableHeader()
        End If

        nHigh = 20

        Call Me.RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + nHigh, "1")

        Call Me.RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX5, LnX5, CurY, CurY + nHigh, "1")
        Call Me.RepSys.AddLine(LnX8, LnX8, CurY, CurY + nHigh, "1")

        ' Each cell's text ends 5 units before the next border, while the birth date cell runs to
        ' the right edge.
        Call Me.RepSys.AddText(DnX1, LnX2 - 5, CurY + 1, CStr(rw("PAN")), "L", "5")
        Call Me.RepSys.AddText(DnX2, LnX3 - 5, CurY + 1, CStr(rw("LastName")), "L", "5")
        Call Me.RepSys.AddText(DnX3, LnX4 - 5, CurY + 1, CStr(rw("FirstName")), "L", "5")
        ' "MiddleName" finds the query's "MIddleName" column because DataRow column lookup by name
        ' is case-insensitive.
        Call Me.RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, CStr(rw("MiddleName")), "L", "5")
        ' DOB must convert to a date; it prints as a two-digit month and day and a four-digit
        ' year.
        Call Me.RepSys.AddText(DnX5, LnX8, CurY + 1, CDate(rw("DOB")).ToString("MM/dd/yyyy"), "L", "5")

        CurY = CurY + nHigh

    End Sub
    '===================================================================
    '   DISPOSE
    '===================================================================
#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
    End Sub
#End Region

    '======================================================================================
    '                   PARAMETERS DEFINITTION
    '======================================================================================
    Public Class RptParams
        Implements IDisposable

        ''' <summary>
        ''' Carries the report choices: PatGroupIds is set by the selection form, and Data is filled
        ''' by CreateReportImage.
        ''' </summary>
        Public RepType As String
        Public PatGroups As arPatGroups
        Public PatGroupIds As String 'Comma delimited
        Public Data As RptPatientsPerPatGroupData

        Public Sub New()
            RepType = "PatientPerPatGroup"
            PatGroups = New arPatGroups
            ' An empty id list means no group filter is applied when the data is loaded.
            PatGroupIds = ""
        End Sub

        '===================================================================
        '   DISPOSE
        '===================================================================
#Region " IDisposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
            End If
        End Sub
#End Region

    End Class
    '======================================================================================

End Class
