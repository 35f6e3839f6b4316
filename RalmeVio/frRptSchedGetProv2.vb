''' <summary>
''' A two-part dialog and report that show, for one chosen week, each provider's scheduled hours and
''' assigned patients day by day. The form's LoadData reads the saved parameters and fills a list of
''' 41 week starts centred on the saved week. BtOk_Click turns the chosen week and provider into a
''' seven-day range and a list of provider ids, saves the parameters, and hands them to
''' RptSchedulesPat. RunReport lays out a page header, a column header row and then one 40-unit row
''' per provider through RepSys, starting a new page when the vertical cursor passes 890. It then
''' opens a preview. SchDay is a typed list of SchProvDay items.
''' </summary>
Public Class FrRptSchedGetProv2
    Inherits bsFormRf

#Region " Global definitions "
    ''' <summary>
    ''' Filled by LoadData, which overwrites DateFr with the start of the first week in CmWeek;
    ''' BtOk_Click depends on that to turn a list index into a date.
    ''' </summary>
    Private Params As RalmeVio.RptSchedulesPat.RptParams
#End Region

#Region " Form definitions "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Call Me.FormNew()
    End Sub

    Private Sub FormNew()
        Call LoadData()
        WaitDelete()
    End Sub
#End Region

#Region " Form EventS "
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        CmWeek.Focus()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' DateFr is item 0's week start, so index N is N*7 days later; the default index 20 adds
        ' 140 days. DateTo gives an inclusive range of seven days.
        Params.DateFr = Params.DateFr.AddDays(CmWeek.SelectedIndex * 7)
        Params.DateTo = Params.DateFr.AddDays(6)

        ' The report reads only ReportFrom/ReportTo. DateFr/DateTo are the values saved for the
        ' next opening.
        Params.ReportFrom = Params.DateFr
        Params.ReportTo = Params.DateTo

        ' Always a new list, so the report receives exactly the ids chosen on this click.
        Params.IdProviders = New ArrayList
        Params.IdProvider = CmProvider.Value
        If CmProvider.Value = C_ID_ALLPROVIDERS Then
            Params.IsAllProviders = True
            Dim DV As DataView
            Dim DRV As DataRowView
            ' The text returned by SC.GetUserFilterIn is concatenated between "ID" and "order by"
            ' with no spaces added, so it must supply its own. Rows come back sorted by last then
            ' first name, and that order becomes the row order of the report.
            DV = DM.GetData("select ID from PHYS where PROVIDER and ID" & SC.GetUserFilterIn & "order by LASTNAME,FIRSTNAME")
            ' A missing or empty result leaves IdProviders empty; the report then prints only its
            ' page and table headers.
            If Not (DV Is Nothing) AndAlso DV.Count > 0 Then
                Dim I As Integer
                For I = 0 To DV.Count - 1
                    DRV = DV.Item(I)
                    Params.IdProviders.Add(CInt(DRV.Item("ID")))
                Next
            End If
            DRV = Nothing
            If Not (DV Is Nothing) Then DV.Dispose()
            DV = Nothing
        Else
            Params.IsAllProviders = False
            ' A single provider still goes through the list, so the report has one code path.
            Params.IdProviders.Add(CmProvider.Value)
        End If

        ' Saved before the report is built; LoadData later reads them back through
        ' RP.LoadRptSchedulesPatParams.
        RP.SaveRptSchedulesPatParams(Params)
        Dim Report As New RalmeVio.RptSchedulesPat(Params)
        Report.RunReport()
        Me.Close()
    End Sub
#End Region


#Region " Help procedures "
    Private Sub LoadData()
        ' The combo is configured, including the all-providers entry, before ReloadData so the
        ' reload uses these settings.
        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True
        CmProvider.ReloadData()

        Params = RP.LoadRptSchedulesPatParams

        CmWeek.DropDownStyle = ComboBoxStyle.DropDownList
        CmWeek.Items.Clear()
        CmWeek.MaxDropDownItems = 12

        Dim dDateFm As DateTime
        ' 140 days is exactly 20 weeks, so the weekday is kept; the loop then moves forward 0 to 6
        ' days to SH.FirstDayOfWeek. Example: saved Wednesday, first day Sunday. Minus 140 is a
        ' Wednesday, and the loop adds 4 days. Item 20 is therefore the first week start on or
        ' after the saved date. A date already on a week start, as BtOk_Click saves it, maps back
        ' to that same week.
        dDateFm = Params.DateFr.AddDays(-140)
        While (dDateFm.DayOfWeek <> SH.FirstDayOfWeek)
            dDateFm = dDateFm.AddDays(1)
        End While
        Params.DateFr = dDateFm

        Dim I As Integer
        ' 41 entries (0 to 40), 20 weeks either side of the default selection at index 20.
        For I = 0 To 40
            CmWeek.Items.Add(dDateFm.ToShortDateString)
            dDateFm = dDateFm.AddDays(7)
        Next
        CmWeek.SelectedIndex = 20
        CmProvider.Value = Params.IdProvider
    End Sub
#End Region

End Class

''' <summary>
''' Builds the report page by page into a RepSys instance and then previews it. Must be created with
''' filled parameters, because CreateReportImage reads IdProviders and the report dates directly.
''' </summary>
Public Class RptSchedulesPat
    Implements IDisposable

#Region " Global definitions "
    Private Params As RptParams
    Private IdMonths As ArrayList

    ''' <summary>
    ''' The "from - to" date text, built once per run and printed in every page header.
    ''' </summary>
    Private sDates As String

    Private RepSys As RalmeVio.RepSys

    ''' <summary>
    ''' CurPage counts pages from 0 on a new instance. CurY is the vertical cursor: the page header
    ''' sets it, and each header or provider row advances it by 40.
    ''' </summary>
    Private CurPage As Integer
    Private CurY As Integer

    ''' <summary>
    ''' Grid x positions: a 150-wide provider column (50 to 200), then eight 75-wide columns, seven
    ''' for the days from LnX2 to LnX9 and one for the total from LnX9 to LnX10.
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

    ''' <summary>
    ''' Text left edges inset 5 units from the matching grid lines.
    ''' </summary>
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer
    Private DnX5 As Integer
    Private DnX6 As Integer
    Private DnX7 As Integer
    Private DnX8 As Integer
    Private DnX9 As Integer

    Public Sub New(ByVal oParams As RptParams)
        MyBase.New()
        Params = oParams
    End Sub

    Public Sub RunReport()
        If CreateReportImage() Then
            Call ShowReport()
        End If
    End Sub

    ''' <summary>
    ''' Pagination example: the page header leaves CurY at 110 and the table header moves it to 150.
    ''' After 18 rows CurY is 870, and after 19 rows it is 910, which is over 890. So a page holds
    ''' 19 providers. The I &lt; Count - 1 test stops an empty page from following the last row.
    ''' </summary>
    Private Function CreateReportImage() As Boolean
        WaitShow()
        LnX1 = 50
        LnX2 = 200
        LnX3 = 275
        LnX4 = 350
        LnX5 = 425
        LnX6 = 500
        LnX7 = 575
        LnX8 = 650
        LnX9 = 725
        LnX10 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5
        DnX9 = LnX9 + 5

        ' RepSys must exist before AddPage and the first page, so Print_Init comes first.
        Call Print_Init()
        sDates = GetDateAsString(Params.ReportFrom) & " - " & GetDateAsString(Params.ReportTo)

        ' The first page is added before the loop, so even an empty provider list yields one page
        ' with headers.
        CurPage = CurPage + 1
        RepSys.AddPage()
        Call Print_PageHeader(CurPage)
        Call Print_TableHeader()

        Dim I As Integer
        Dim nIdProv As Integer
        For I = 0 To Params.IdProviders.Count - 1
            nIdProv = CInt(Params.IdProviders.Item(I))
            Call Print_OneProvider(nIdProv)
            If CurY > 890 AndAlso I < Params.IdProviders.Count - 1 Then
                CurPage = CurPage + 1
                RepSys.AddPage()
                Call Print_PageHeader(CurPage)
                Call Print_TableHeader()
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Draws one 40-unit row. Each of the seven days from ReportFrom is fetched once and reused for
    ''' the work-time line (y+4), the hours/patients line (y+19) and the totals. The provider name
    ''' comes from the first day's data.
    ''' </summary>
    Private Sub Print_OneProvider(ByVal IdProv As Integer)
        Dim HL As Integer = 40
        RepSys.AddRectangle(LnX1, LnX10, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HL, "1")

        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + HL, "1")

        Dim d0 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(0), -1)
        Dim d1 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(1), -1)
        Dim d2 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(2), -1)
        Dim d3 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(3), -1)
        Dim d4 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(4), -1)
        Dim d5 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(5), -1)
        Dim d6 As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(6), -1)

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 10, d0.HeaderProvName, "L", "5")

        RepSys.AddText(LnX2, LnX3, CurY + 4, d0.RptWorkTime, "C", "7")
        RepSys.AddText(LnX3, LnX4, CurY + 4, d1.RptWorkTime, "C", "7")
        RepSys.AddText(LnX4, LnX5, CurY + 4, d2.RptWorkTime, "C", "7")
        RepSys.AddText(LnX5, LnX6, CurY + 4, d3.RptWorkTime, "C", "7")
        RepSys.AddText(LnX6, LnX7, CurY + 4, d4.RptWorkTime, "C", "7")
        RepSys.AddText(LnX7, LnX8, CurY + 4, d5.RptWorkTime, "C", "7")
        RepSys.AddText(LnX8, LnX9, CurY + 4, d6.RptWorkTime, "C", "7")
        ' Hours appear only on work days. VB "/" yields a Double, so 450 minutes gives "7.50 h",
        ' or "7.50h, 3 pat." when patients are assigned.
        If d0.IsWorkDay Then
            If d0.AssignedPatients > 0 Then
                RepSys.AddText(LnX2, LnX3, CurY + 19, (d0.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d0.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX2, LnX3, CurY + 19, (d0.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If
        If d1.IsWorkDay Then
            If d1.AssignedPatients > 0 Then
                RepSys.AddText(LnX3, LnX4, CurY + 19, (d1.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d1.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX3, LnX4, CurY + 19, (d1.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If
        If d2.IsWorkDay Then
            If d2.AssignedPatients > 0 Then
                RepSys.AddText(LnX4, LnX5, CurY + 19, (d2.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d2.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX4, LnX5, CurY + 19, (d2.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If
        If d3.IsWorkDay Then
            If d3.AssignedPatients > 0 Then
                RepSys.AddText(LnX5, LnX6, CurY + 19, (d3.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d3.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX5, LnX6, CurY + 19, (d3.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If
        If d4.IsWorkDay Then
            If d4.AssignedPatients > 0 Then
                RepSys.AddText(LnX6, LnX7, CurY + 19, (d4.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d4.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX6, LnX7, CurY + 19, (d4.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If
        If d5.IsWorkDay Then
            If d5.AssignedPatients > 0 Then
                RepSys.AddText(LnX7, LnX8, CurY + 19, (d5.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d5.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX7, LnX8, CurY + 19, (d5.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If
        If d6.IsWorkDay Then
            If d6.AssignedPatients > 0 Then
                RepSys.AddText(LnX8, LnX9, CurY + 19, (d6.WorkMinutesPerDay / 60).ToString("N2") & "h, " & d6.AssignedPatients.ToString.Trim & " pat.", "C", "7")
            Else
                RepSys.AddText(LnX8, LnX9, CurY + 19, (d6.WorkMinutesPerDay / 60).ToString("N2") & " h", "C", "7")
            End If
        End If

        ' Summed over all seven days regardless of IsWorkDay. Example: five days of 480 minutes
        ' gives 2400, printed as "40.00 h".
        Dim TotalMinutes As Integer = 0
        TotalMinutes += d0.WorkMinutesPerDay
        TotalMinutes += d1.WorkMinutesPerDay
        TotalMinutes += d2.WorkMinutesPerDay
        TotalMinutes += d3.WorkMinutesPerDay
        TotalMinutes += d4.WorkMinutesPerDay
        TotalMinutes += d5.WorkMinutesPerDay
        TotalMinutes += d6.WorkMinutesPerDay
        RepSys.AddText(LnX9, LnX10, CurY + 4, (TotalMinutes / 60).ToString("N2") & " h", "C", "5")

        Dim TotalPats As Integer = 0
        TotalPats += d0.AssignedPatients
        TotalPats += d1.AssignedPatients
        TotalPats += d2.AssignedPatients
        TotalPats += d3.AssignedPatients
        TotalPats += d4.AssignedPatients
        TotalPats += d5.AssignedPatients
        TotalPats += d6.AssignedPatients
        ' The patient total is printed only when at least one patient is assigned in the week.
        If TotalPats > 0 Then
            RepSys.AddText(LnX9, LnX10, CurY + 19, TotalPats.ToString.Trim & " pat.", "C", "5")
        End If
        CurY += HL
    End Sub

    ''' <summary>
    ''' Same grid as a provider row. Each day column shows the weekday name at y+2 and a short month
    ''' date at y+19 within a 70-wide text box; "Total" is centred at mid-height.
    ''' </summary>
    Private Sub Print_TableHeader()
        Dim HL As Integer = 40
        RepSys.AddRectangle(LnX1, LnX10, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HL, "1")

        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + HL, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + HL, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 10, "Provider", "L", "4")
        RepSys.AddText(LnX2, LnX2 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(0)), "C", "4")
        RepSys.AddText(LnX3, LnX3 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(1)), "C", "4")
        RepSys.AddText(LnX4, LnX4 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(2)), "C", "4")
        RepSys.AddText(LnX5, LnX5 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(3)), "C", "4")
        RepSys.AddText(LnX6, LnX6 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(4)), "C", "4")
        RepSys.AddText(LnX7, LnX7 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(5)), "C", "4")
        RepSys.AddText(LnX8, LnX8 + 70, CurY + 2, GetShortDayOfWeek(Params.ReportFrom.AddDays(6)), "C", "4")
        RepSys.AddText(LnX9, LnX9 + 70, CurY + 10, "Total", "C", "4")

        RepSys.AddText(LnX2, LnX2 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(0)), "C", "4")
        RepSys.AddText(LnX3, LnX3 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(1)), "C", "4")
        RepSys.AddText(LnX4, LnX4 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(2)), "C", "4")
        RepSys.AddText(LnX5, LnX5 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(3)), "C", "4")
        RepSys.AddText(LnX6, LnX6 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(4)), "C", "4")
        RepSys.AddText(LnX7, LnX7 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(5)), "C", "4")
        RepSys.AddText(LnX8, LnX8 + 70, CurY + 19, GetDateAsShortMonth(Params.ReportFrom.AddDays(6)), "C", "4")

        CurY += HL
    End Sub

    ''' <summary>
    ''' WaitDelete runs before the preview opens.
    ''' </summary>
    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    ''' <summary>
    ''' A new RepSys per run, titled with the report name.
    ''' </summary>
    Private Sub Print_Init()
        RepSys = New RalmeVio.RepSys("Schedules-Hours/Patients")

    End Sub

    ''' <summary>
    ''' Draws the boxed header from y 25 to 100 with the page number, print date, title and sDates.
    ''' CurY is reset to 110 so the table header starts just below the box.
    ''' </summary>
    Private Sub Print_PageHeader(ByVal nPage As Integer)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")

        RepSys.AddText(200, 700, 30, "Schedules-Hours/Patients", "C", "1")
        RepSys.AddText(200, 700, 55, sDates, "C", "2")
        CurY = 110
    End Sub
#End Region


#Region " Nested Classes "
    ''' <summary>
    ''' Carries the user's choices from the form to the report and to the saved settings. RepType is
    ''' a fixed tag for this report kind.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "SCHEDULESPAT"

        Private Providers As RalmeVio.SchProviders

        Public DateFr As Date
        Public DateTo As Date

        Public IdProviders As ArrayList
        Public IdProvider As Integer

        Public IsAllProviders As Boolean = False

        Public ReportFrom As DateTime
        Public ReportTo As DateTime


        ''' <summary>
        ''' Defaults: the all-providers id and today for both dates, so LoadData works even with
        ''' nothing chosen before.
        ''' </summary>
        Public Sub New()
            IdProvider = C_ID_ALLPROVIDERS
            DateFr = Date.Today
            DateTo = Date.Today
        End Sub

        Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            System.GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        End Sub

    End Class
#End Region

#Region " IDisposable Support "
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    End Sub

#End Region

End Class

''' <summary>
''' A strongly typed list over CollectionBase. Item casts each stored entry to SchProvDay, and an
''' index out of range throws ArgumentOutOfRangeException from the base list.
''' </summary>
Public Class SchDay
    Inherits System.Collections.CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Add(ByVal oSchProvDay As SchProvDay)
        List.Add(oSchProvDay)
    End Sub

    Default Public Property Item(ByVal Index As Integer) As SchProvDay
        Get
            Return CType(List.Item(Index), SchProvDay)
        End Get
        Set(ByVal Value As SchProvDay)
            List.Item(Index) = Value
        End Set
    End Property

End Class
