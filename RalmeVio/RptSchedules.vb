''' <summary>
''' Builds a printable schedule of provider appointments and previews it through RepSys. RunReport
''' picks the layout from the RptParams flags. The day report has three forms: one provider per
''' portrait page, up to four providers side by side in portrait, or up to eight side by side in
''' landscape. The week report gives each provider seven day columns. Each builder sets the shared
''' column edges (LnX*) and text starts (DnX*), calls Print_Init for a fresh RepSys, then draws
''' headers and rows while CurY tracks the vertical position and CurPage counts pages. The
''' side-by-side layouts also share X, Index, Is1stColPrinted and IsTableHeaderDayPrint across
''' calls, so providers must be printed one after another in list order.
''' </summary>
Public Class RptSchedules : Implements IDisposable

#Region "Class - Parameters"
    ''' <summary>
    ''' Options read by RunReport and the builders. IdProviders has no default and must be filled
    ''' before RunReport, because every range walks its Count and items.
    ''' </summary>
    Public Class RptParams : Implements IDisposable
        ' report
        Public RepType As String = "SCHEDULES"
        ''' <summary>
        ''' The day report uses only this date. The week report treats it as the first of seven
        ''' consecutive days, ReportFrom through ReportFrom plus six.
        ''' </summary>
        Public ReportFrom As DateTime
        ''' <summary>
        ''' Appears only in the week subtitle text; the week grid always spans seven days from
        ''' ReportFrom whatever this holds.
        ''' </summary>
        Public ReportTo As DateTime

        Public DateFr As DateTime
        Public DateTo As DateTime

        Public DayDate As DateTime
        ' range
        Public IsDay As Boolean
        Public IsWeek As Boolean
        ' providers
        Public IdProvider As Integer
        ''' <summary>
        ''' Ordered provider ids; this order becomes page order in the week report and column order
        ''' in the side-by-side day layouts.
        ''' </summary>
        Public IdProviders As ArrayList
        Public IsAllProviders As Boolean
        ''' <summary>
        ''' When True, the day report puts several providers in columns on one page instead of one
        ''' provider per page, and page headers read 'All Provider'.
        ''' </summary>
        Public IsConsProviders As Boolean

        ' Landscape
        Public IsLansScape As Boolean = False

        ' Filters
        Public VisitTypeFilter As String = ""
        ''' <summary>
        ''' Compared after Trim and ToUpper, so 'cell' also selects the cell phone; any other value,
        ''' including Nothing, falls back to the home phone.
        ''' </summary>
        Public SchedulePhoneType As String = "HOME" ' HOME or CELL

        ''' <summary>
        ''' Defaults to today for both ends and to the day range, so a caller only overrides what
        ''' differs.
        ''' </summary>
        Public Sub New()

            ReportFrom = Date.Today
            ReportTo = Date.Today
            IsDay = True
            IsWeek = False
            IdProvider = C_ID_ALLPROVIDERS
        End Sub
        ''' <summary>
        ''' Dispose pattern: Dispose(Boolean) is an empty overridable hook, so disposing only
        ''' suppresses finalization.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Set once by the constructor and read by every builder and print method; the shown code only
    ''' reads it.
    ''' </summary>
    Private Params As RptParams
    Private IdMonths As ArrayList
    ''' <summary>
    ''' Subtitle text printed by every page header; each builder assigns it before the first header
    ''' is drawn.
    ''' </summary>
    Private sDates As String
    ''' <summary>
    ''' Replaced by Print_Init at the start of each builder; everything drawn goes into this
    ''' instance until ShowReport previews it.
    ''' </summary>
    Private RepSys As RepSys

    ''' <summary>
    ''' Running page number printed in headers; it is never reset, so it keeps counting across all
    ''' providers of one run.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical drawing position shared by all print methods: page headers set it to 110, table
    ''' headers add 30 and each row adds its own height.
    ''' </summary>
    Private CurY As Integer
    ''' <summary>
    ''' Position of the provider being printed in IdProvidersList, used to size the columns of a
    ''' final, smaller group.
    ''' </summary>
    Private Index As Integer = 0
    ''' <summary>
    ''' Column slot of the current provider inside its page group in the side-by-side layouts. It is
    ''' incremented at the start of each print call, 0 opens a new page, and it returns to -1 after
    ''' the last slot (3 in portrait, 7 in landscape).
    ''' </summary>
    Private X As Integer = -1

    Private ColMax As Integer = 0
    Private ColStop As Integer = 0
    'LandScape Day Variables
    Private LnX1 As Integer
    ''' <summary>
    ''' LnX values are x positions of vertical grid lines. LnX1 is the left edge, LnX10 splits the
    ''' start and end time columns, and LnX2 is where content columns begin. The right border is
    ''' LnX6, LnX9 or LnX11 depending on the layout, and each builder assigns the set it uses before
    ''' drawing.
    ''' </summary>
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    Private LnX6 As Integer
    Private LnX7 As Integer
    Private LnX8 As Integer
    Private LnX9 As Integer
    Private LnX10 As Integer
    Private LnX11 As Integer

    ''' <summary>
    ''' DnX values are text start points, each its LnX counterpart plus 5, so text sits 5 units
    ''' inside the line; DnX10 starts the end-time text.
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
    Private DnX10 As Integer

    ''' <summary>
    ''' Subset of Params.IdProviders that have at least one visible named appointment on ReportFrom,
    ''' built by RunReport for the day layouts. The week report ignores it and prints every listed
    ''' provider.
    ''' </summary>
    Private IdProvidersList As ArrayList
    ''' <summary>
    ''' Width of one provider column in the side-by-side layouts; it stays a Double and is rounded
    ''' with CInt each time an edge is placed.
    ''' </summary>
    Private ColLength As Double

    ''' <summary>
    ''' True once the frame and time captions of the side-by-side table header are on the current
    ''' page, so later columns add only their provider name; cleared whenever a new page starts.
    ''' </summary>
    Private IsTableHeaderDayPrint As Boolean = False
    ''' <summary>
    ''' False for the first provider of each page group, which draws the row frames and time labels
    ''' for every slot; True for the others, which only add text into rows already drawn.
    ''' </summary>
    Private Is1stColPrinted As Boolean = False
    ''' <summary>
    ''' Starting at 1440 (minutes in a day) and 0 lets the first Min and Max in the side-by-side
    ''' builders take the first provider's values.
    ''' </summary>
    Private nStartTime As Integer = 1440
    Private nEndTime As Integer = 0
    Private arrTimeSlots As New ArrayList

    ' constructor
    Public Sub New(ByVal oParams As RptSchedules.RptParams)
        ' Only stores the options; nothing is read or drawn until RunReport.
        Params = oParams
    End Sub

    ''' <summary>
    ''' Both the filter and the cell's VisitType are trimmed and upper-cased, and Nothing becomes an
    ''' empty string, so matching ignores case and stray spaces. Example: filter ' office ' rejects
    ''' a cell typed 'Telehealth' but accepts one with no type. An empty or unrecognised filter
    ''' accepts every cell.
    ''' </summary>
    Private Function IsVisitTypeIncluded(Cell As SchProvDay.Cell) As Boolean
        Dim filterType As String = ""
        Dim cellType As String = ""

        If Not (Params.VisitTypeFilter Is Nothing) Then
            filterType = Params.VisitTypeFilter.Trim().ToUpper()
        End If

        ' A Nothing cell counts as having no visit type, so it passes the OFFICE filter and fails
        ' the TELEHEALTH one.
        If Not (Cell Is Nothing) AndAlso Not (Cell.VisitType Is Nothing) Then
            cellType = Cell.VisitType.Trim().ToUpper()
        End If

        Select Case filterType
            Case "OFFICE"
                Return cellType <> "TELEHEALTH"
            Case "TELEHEALTH"
                Return cellType = "TELEHEALTH"
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns the trimmed phone text, or an empty string for Nothing, blanks, or the two exact
    ''' digit-free patterns below; any other text, even partly filled, is returned as it is.
    ''' </summary>
    Private Function GetCleanSchedulePhone(sPhone As String) As String
        If sPhone Is Nothing Then
            Return ""
        End If

        sPhone = sPhone.Trim()
        If sPhone = "" Then
            Return ""
        End If

        ' The patterns are matched exactly after Trim, spaces included, so a pattern with
        ' different spacing passes through unchanged and gets printed.
        If sPhone = "(   )    -" OrElse sPhone = "(   )    -     ext" Then
            Return ""
        End If

        Return sPhone
    End Function

    ''' <summary>
    ''' Prefixes a cleaned number with a one-letter tag and a space, so 'H' and '555-0100' give 'H
    ''' 555-0100'. An empty result tells the caller to print nothing.
    ''' </summary>
    Private Function GetSchedulePhoneLine(prefix As String, sPhone As String) As String
        sPhone = GetCleanSchedulePhone(sPhone)
        If sPhone = "" Then
            Return ""
        End If

        Return prefix & " " & sPhone
    End Function

    ''' <summary>
    ''' Prints exactly one number per appointment row: the cell phone tagged 'C' when
    ''' SchedulePhoneType is CELL, otherwise the home phone tagged 'H'. The other number is never
    ''' tried, so a CELL setting with an empty cell phone leaves the column blank.
    ''' </summary>
    Private Sub PrintSchedulePhones(Cell As SchProvDay.Cell, x1 As Integer, x2 As Integer, y As Integer)
        Dim scheduleType As String = ""
        Dim singlePhone As String = ""

        If Not (Params.SchedulePhoneType Is Nothing) Then
            scheduleType = Params.SchedulePhoneType.Trim().ToUpper()
        End If

        If scheduleType = "CELL" Then
            singlePhone = GetSchedulePhoneLine("C", Cell.PatCellPhone)
        Else
            singlePhone = GetSchedulePhoneLine("H", Cell.PatPhone)
        End If

        ' Skipping AddText for an empty line keeps a bare prefix out of the Phone Number column.
        If singlePhone <> "" Then
            RepSys.AddText(x1, x2, y, singlePhone, "L", "5")
        End If
    End Sub

    ' run report
    Public Sub RunReport()
        ' IsDay and IsWeek are tested separately. Both builders call Print_Init, so when both are
        ' set the week builder's new RepSys replaces the day pages and only the week is previewed.
        If Params.IsDay Then
            'if all providers have no data -> do not print
            'create providers ID list to print
            IdProvidersList = New ArrayList
            Dim IdProvider As Integer
            ' Each provider's day is fetched here and again while printing. IdProvidersList keeps
            ' Params order, which becomes page or column order.
            For i = 0 To Params.IdProviders.Count - 1
                IdProvider = Params.IdProviders(i)
                If CheckProviderData(IdProvider) Then
                    IdProvidersList.Add(IdProvider)
                End If
            Next
            ' Exit Sub leaves RunReport before any RepSys exists, so no empty preview appears; the
            ' week branch is skipped too in that case.
            If IdProvidersList.Count = 0 Then
                MessageBox.Show("There is no providers data to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Portrait handles both the separate and the side-by-side layouts. The landscape
            ' builder draws pages only when IsConsProviders is set.
            If Not Params.IsLansScape Then
                If Not CreateReportImageDayCSP() Then Exit Sub
            Else
                If Not CreateReportImageDayLS() Then Exit Sub
            End If
        End If
        If Params.IsWeek Then
            If Not CreateReportImageWeek() Then Exit Sub
        End If

        ' Every builder shown returns True, so the only early exit is the empty-provider check
        ' above.
        ShowReport()
    End Sub

    ''' <summary>
    ''' Portrait day layout with fixed time columns: LnX1=50, LnX10=120 for the start/end split, and
    ''' LnX2=190 where content begins. Separate mode gives each provider its own pages with Patient,
    ''' Phone, Notes and Co-Pay columns. The side-by-side mode splits 610 units among at most four
    ''' providers per page and prints each into its slot over a shared time grid.
    ''' </summary>
    Private Function CreateReportImageDayCSP() As Boolean
        Dim IdProvider As Integer
        Dim rwProvider As DataRow = Nothing
        LnX1 = 50
        LnX10 = LnX1 + 70
        LnX2 = LnX10 + 70

        ' The day subtitle is the single ReportFrom date.
        sDates = GetDateAsString(Params.ReportFrom)
        Print_Init()
        If Not Params.IsConsProviders Then
            ' Fixed separate-mode edges: 390, 515, 720 and the 800 border, giving Patient 200,
            ' Phone 125, Notes 205 and Co-Pay 80 units.
            LnX3 = LnX2 + 200
            LnX4 = LnX3 + 125
            LnX5 = LnX4 + 205
            LnX6 = 800
            DnX1 = LnX1 + 5
            DnX2 = LnX2 + 5
            DnX3 = LnX3 + 5
            DnX4 = LnX4 + 5
            DnX5 = LnX5 + 5
            DnX10 = LnX10 + 5
            ' Each provider opens a fresh page with both headers; Print_OneProviderDay adds any
            ' further pages itself.
            For i = 0 To IdProvidersList.Count - 1
                IdProvider = IdProvidersList.Item(i)
                rwProvider = DM.Phys.GetRowById2(IdProvider)
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeaderDay(CurPage, rwProvider)
                Print_TableHeaderDay()
                Print_OneProviderDay(IdProvider, rwProvider)
            Next
        Else
            ' Sizes the first group's columns. Example with 3 providers: CInt(610/3)=203, so the
            ' edges fall at 393, 596 and 799. Print_OneProviderDayCSP resizes again when a final
            ' group has fewer than four providers.
            If IdProvidersList.Count < 4 Then
                DivideLengthsCSP(IdProvidersList.Count)
            Else
                DivideLengthsCSP(4)
            End If
            ' First pass only collects the overall earliest and latest slot start into the class
            ' fields. It reads Item(0) and the last item, which relies on CheckProviderData having
            ' found at least one cell for every listed provider.
            For i = 0 To IdProvidersList.Count - 1
                Index = i
                Dim Providers As SchProvDay
                IdProvider = IdProvidersList.Item(i)
                Providers = SH.GetSchProvDay(IdProvider, Params.ReportFrom, -1)
                ' The latest value is the start time of each provider's last cell, not its end.
                nStartTime = Min(nStartTime, Providers.Item(0).TimeFr)
                nEndTime = Max(nEndTime, Providers.Item(Providers.Count - 1).TimeFr)
            Next
            ' Shared list of slot start minutes that every provider column is aligned to.
            Dim arrTimeFrom As ArrayList = PrintTimeColumn(IdProvidersList)
            ' Each print call advances X, so providers must go through in this order for slots 0
            ' to 3 to match the i Mod 4 page groups.
            For i = 0 To IdProvidersList.Count - 1
                Index = i
                Dim Providers As SchProvDay
                IdProvider = IdProvidersList.Item(i)
                Providers = SH.GetSchProvDay(IdProvider, Params.ReportFrom, -1)
                ' Only the first provider on each page draws row frames and times; the rest add
                ' text into their columns.
                If i Mod 4 = 0 Then
                    Is1stColPrinted = False
                Else
                    Is1stColPrinted = True
                End If
                ' Index is passed so the call can tell how many providers remain when a new group
                ' begins.
                Print_OneProviderDayCSP(IdProvider, Index, arrTimeFrom)
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Landscape day layout: the time columns start further left (10, 80, 150), and up to eight
    ''' providers share the 850 units after LnX2. Apart from those sizes, the flow matches the
    ''' portrait side-by-side branch, including the two passes over IdProvidersList.
    ''' </summary>
    Private Function CreateReportImageDayLS() As Boolean
        Dim IdProvider As Integer
        Print_Init()
        ' Must follow Print_Init, which replaces RepSys; setting it earlier would be lost with the
        ' old instance.
        RepSys.LandScape = True

        LnX1 = 10
        LnX10 = LnX1 + 70
        LnX2 = LnX10 + 70

        sDates = GetDateAsString(Params.ReportFrom)
        If Params.IsConsProviders Then
            ' With eight or more providers, each column is CInt(850/8)=106 units wide. The edges
            ' then run 256, 362, 468, 574, 680, 786 and 892, with the right border at 1000.
            If IdProvidersList.Count < 8 Then
                DivideLengthsLS(IdProvidersList.Count)
            Else
                DivideLengthsLS(8)
            End If
            For i = 0 To IdProvidersList.Count - 1
                Index = i
                Dim Providers As SchProvDay
                IdProvider = IdProvidersList.Item(i)
                Providers = SH.GetSchProvDay(IdProvider, Params.ReportFrom, -1)
                nStartTime = Min(nStartTime, Providers.Item(0).TimeFr)
                nEndTime = Max(nEndTime, Providers.Item(Providers.Count - 1).TimeFr)
            Next
            Dim arrTimeFrom As ArrayList = PrintTimeColumn(IdProvidersList)
            For i = 0 To IdProvidersList.Count - 1
                Index = i
                IdProvider = IdProvidersList.Item(i)
                ' i Mod 8 = 0 marks the first provider of each landscape page group, the one that
                ' draws the frames and time labels.
                If i Mod 8 = 0 Then
                    Is1stColPrinted = False
                Else
                    Is1stColPrinted = True
                End If
                Print_OneProviderDayLS(IdProvider, Index, arrTimeFrom)
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Splits the 610 units between LnX2=190 and 800 into Frac columns and sets their edges and
    ''' text starts. Later edges are capped at 800, so Frac=1 puts LnX3, LnX4 and LnX5 all at 800.
    ''' For Frac=4, CInt(152.5) rounds to the even 152, giving 342, 494 and 646. Callers pass 1 to
    ''' 4.
    ''' </summary>
    Private Function DivideLengthsCSP(ByRef Frac As Integer) As Boolean
        ColLength = 610 / Frac

        LnX3 = LnX2 + CInt(ColLength)
        LnX4 = Min(LnX3 + CInt(ColLength), 800)
        LnX5 = Min(LnX4 + CInt(ColLength), 800)
        LnX6 = 800
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5

        DnX10 = LnX10 + 5

    End Function

    ''' <summary>
    ''' Landscape counterpart: splits the 850 units after LnX2=150 into Frac columns with seven
    ''' inner edges LnX3 to LnX9, none capped, and fixes the right border LnX11 at 1000.
    ''' </summary>
    Private Function DivideLengthsLS(ByRef Frac As Integer) As Boolean
        ColLength = 850 / Frac

        LnX3 = LnX2 + CInt(ColLength)
        LnX4 = LnX3 + CInt(ColLength)
        LnX5 = LnX4 + CInt(ColLength)
        LnX6 = LnX5 + CInt(ColLength)
        LnX7 = LnX6 + CInt(ColLength)
        LnX8 = LnX7 + CInt(ColLength)
        LnX9 = LnX8 + CInt(ColLength)

        LnX11 = 1000
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5
        DnX9 = LnX9 + 5

        DnX10 = LnX10 + 5
    End Function

    ''' <summary>
    ''' Week layout: a 57-unit time column, then seven 99-unit day columns, with edges at 50, 107,
    ''' 206, 305, 404, 503, 602, 701 and 800. It walks all of Params.IdProviders rather than the
    ''' filtered IdProvidersList, so a provider without appointments still gets a page.
    ''' </summary>
    Private Function CreateReportImageWeek() As Boolean

        LnX1 = 50
        LnX2 = LnX1 + 57
        LnX3 = LnX2 + 99
        LnX4 = LnX3 + 99
        LnX5 = LnX4 + 99
        LnX6 = LnX5 + 99
        LnX7 = LnX6 + 99
        LnX8 = LnX7 + 99
        LnX9 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5

        ' The subtitle shows both ends as given, while the grid itself covers ReportFrom plus six
        ' days.
        sDates = GetDateAsString(Params.ReportFrom) + " - " + GetDateAsString(Params.ReportTo)
        Print_Init()

        ' A CurY far past the 890 limit makes the first provider open a page with headers before
        ' any row is drawn.
        CurY = 999999

        Dim IdProvider As Integer
        Dim rwProvider As DataRow
        For i = 0 To Params.IdProviders.Count - 1
            IdProvider = Params.IdProviders.Item(i)
            rwProvider = DM.Phys.GetRowById2(IdProvider)
            ' Print_OneProviderWeek leaves CurY at 9999, so this test is True for every provider
            ' and each one begins on its own page.
            If CurY > 890 Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeaderWeek(CurPage, rwProvider)
                Print_TableHeaderWeek()
            End If
            Print_OneProviderWeek(IdProvider, rwProvider)
        Next

        Return True

    End Function

    Private Function CreateReportImageWeekLS() As Boolean
        LnX1 = 50
        LnX2 = LnX1 + 57
        LnX3 = LnX2 + 99
        LnX4 = LnX3 + 99
        LnX5 = LnX4 + 99
        LnX6 = LnX5 + 99
        LnX7 = LnX6 + 99
        LnX8 = LnX7 + 99
        LnX9 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5

        sDates = GetDateAsString(Params.ReportFrom) + " - " + GetDateAsString(Params.ReportTo)
        Print_Init()

        CurY = 999999

        Dim IdProvider As Integer
        Dim rwProvider As DataRow
        For i = 0 To Params.IdProviders.Count - 1
            IdProvider = Params.IdProviders.Item(i)
            rwProvider = DM.Phys.GetRowById2(IdProvider)
            If CurY > 890 Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeaderWeek(CurPage, rwProvider)
                Print_TableHeaderWeek()
            End If
            Print_OneProviderWeek(IdProvider, rwProvider)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Draws one 30-unit row per cell of the provider's day, starting at the CurY left by the table
    ''' header. Rows start at 140, and a break follows any row that leaves CurY above 890. That fits
    ''' 26 rows on a page, the 26th spanning 890 to 920.
    ''' </summary>
    Private Sub Print_OneProviderDay(ByVal IdProv As Integer,
                                     ByVal rwProvider As DataRow)

        ' line height
        Dim LineHeight As Integer = 30
        ' day providers
        Dim Providers As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom, -1)
        ' counter
        Dim i As Integer
        Dim Cell As SchProvDay.Cell
        Dim LastPat As String = "?"

        ' Every cell gets its framed row and its start and end times even when nothing else
        ' prints, so the time grid stays continuous.
        For i = 0 To Providers.Count - 1
            Cell = Providers(i)
            'Cell information box
            RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
            RepSys.AddText(DnX1, DnX1 + 200, CurY + 1, Cell.LsTime, "L", "5")
            RepSys.AddText(DnX1 + 50, DnX1 + 65, CurY, "-", "C", "1")
            RepSys.AddText(DnX10, DnX10 + 200, CurY + 1, GetLongTimeFromMinutes(Cell.TimeTo), "L", "5")
            ' Appointments removed by the visit-type filter remain as empty timed rows rather than
            ' being dropped.
            If Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then 'has a patient
                ' A new patient's name prints only on the visit's first cell and only when it
                ' differs from LastPat. The last column then shows 'New Patient' instead of an
                ' amount.
                If Cell.IsNewPatient Then
                    If LastPat <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        'p1. patient name
                        If Cell.IsFirstPatientCell Then
                            RepSys.AddText(DnX2, DnX2 + 200, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                            PrintSchedulePhones(Cell, DnX3, DnX3 + 200, CurY + 1)
                            RepSys.AddText(DnX4, DnX4 + 200, CurY + 1, Cell.Notes, "L", "5")
                            RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, "(" & Cell.ColorLabel & ")", "R", "5")
                            RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, "New Patient", "R", "5")
                        End If
                    End If
                Else 'has a patient
                    ' An established patient prints once per visit, on its first cell; later cells
                    ' of the same visit show only the frame. The co-pay is fetched at this point
                    ' and printed with two decimals, so 15 appears as '15.00'.
                    If Cell.IsFirstPatientCell Then
                        LastPat = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim

                        'p2. patient name
                        Cell.PatCoPay = DM.GetPatientCoPayPri(Cell.IdPatient)
                        RepSys.AddText(DnX2, DnX2 + 200, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                        PrintSchedulePhones(Cell, DnX3, DnX3 + 200, CurY + 1)
                        RepSys.AddText(DnX4, DnX4 + 200, CurY + 1, Cell.Notes, "L", "5")
                        RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, "(" & Cell.ColorLabel & ")", "R", "5")
                        RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, Cell.PatCoPay.ToString("0.00"), "R", "5")
                    End If
                End If
            ElseIf Cell.IsBreak Then ' no patient appointment
                'p3 break
                RepSys.AddText(DnX2, DnX2 + 200, CurY + 1, "***BREAK***", "L", "5")
            End If
            ' Advancing before the test keeps the row just drawn on this page, and the new page's
            ' headers put CurY back at 140.
            CurY += LineHeight
            ' change page
            If CurY > 890 Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeaderDay(CurPage, rwProvider)
                Print_TableHeaderDay()
            End If
        Next

        ' last line
        CurY += LineHeight

    End Sub

    ''' <summary>
    ''' Fetches seven consecutive days for one provider and builds Weeksum from them with
    ''' SH.GetSchProvDayTimeFrom7Days. Weeksum's cells define the time rows, and each row looks up
    ''' every day's cell through that day's running offset. Rows are 20 units high, and a break
    ''' follows once CurY passes 890.
    ''' </summary>
    Private Sub Print_OneProviderWeek(ByVal IdProv As Integer, _
                                      ByVal rwProvider As DataRow)

        ' line height
        Dim LineHeight As Integer = 20
        ' 7 day providers
        Dim Weeksum As SchProvDay = Nothing
        Dim Day1 As SchProvDay = Nothing
        Dim Day2 As SchProvDay = Nothing
        Dim Day3 As SchProvDay = Nothing
        Dim Day4 As SchProvDay = Nothing
        Dim Day5 As SchProvDay = Nothing
        Dim Day6 As SchProvDay = Nothing
        Dim Day7 As SchProvDay = Nothing

        Day1 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(0), -1)
        Day2 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(1), -1)
        Day3 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(2), -1)
        Day4 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(3), -1)
        Day5 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(4), -1)
        Day6 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(5), -1)
        Day7 = SH.GetSchProvDay(IdProv, Params.ReportFrom.AddDays(6), -1)

        ' sum week
        Weeksum = SH.GetSchProvDayTimeFrom7Days(Day1, Day2, Day3, Day4, Day5, Day6, Day7)

        ' calc day index offsets for all days (each day may begin in different time)
        Dim Day1Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day1)
        Dim Day2Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day2)
        Dim Day3Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day3)
        Dim Day4Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day4)
        Dim Day5Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day5)
        Dim Day6Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day6)
        Dim Day7Offset As Integer = SH.GetDayIndexOffset(Weeksum, Day7)
        ' counter
        Dim i As Integer
        Dim Cell As SchProvDay.Cell
        Dim LastPat1 As String = "?"
        Dim LastPat2 As String = "?"
        Dim LastPat3 As String = "?"
        Dim LastPat4 As String = "?"
        Dim LastPat5 As String = "?"
        Dim LastPat6 As String = "?"
        Dim LastPat7 As String = "?"

        For i = 0 To Weeksum.Count - 1
            ' The time column comes from the Weeksum cell; Cell is then reused for each day's
            ' lookup.
            Cell = Weeksum(i)
            'Cell information box
            RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX6, LnX6, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX7, LnX7, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX8, LnX8, CurY, CurY + LineHeight, "1")

            'time column
            RepSys.AddText(DnX1, LnX2, CurY + 1, Cell.LsTime, "L", "5")

            ' Monday
            If Day1Offset > -1 And Day1Offset < Day1.Count Then
                Cell = Day1(Day1Offset)

                ' A break clears LastPat1 so the next appointment prints its name again.
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX2, LnX3, CurY + 1, "***BREAK***", "L", "5")
                    LastPat1 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    ' Box with style '2' inset one unit inside the day column and 18 units tall
                    ' within the 20-unit row. It repeats on every row of a visit, while the name
                    ' prints only when the patient changes.
                    RepSys.AddBox(LnX2 + 1, LnX3 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat1 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat1 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX2, LnX3, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat1 = "?"
                End If
            End If
            ' Tuesday
            If Day2Offset > -1 And Day2Offset < Day2.Count Then
                ' Same rules as the first day column, drawn between LnX3 and LnX4.
                Cell = Day2(Day2Offset)
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX3, LnX4, CurY + 1, "***BREAK***", "L", "5")
                    LastPat2 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    RepSys.AddBox(LnX3 + 1, LnX4 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat2 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat2 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX3, LnX4, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat2 = "?"
                End If
            End If
            ' Wednesday
            If Day3Offset > -1 And Day3Offset < Day3.Count Then
                ' Same rules, drawn between LnX4 and LnX5.
                Cell = Day3(Day3Offset)
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX4, LnX5, CurY + 1, "***BREAK***", "L", "5")
                    LastPat3 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    RepSys.AddBox(LnX4 + 1, LnX5 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat3 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat3 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX4, LnX5, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat3 = "?"
                End If
            End If
            ' Thursday
            If Day4Offset > -1 And Day4Offset < Day4.Count Then
                ' Same rules, drawn between LnX5 and LnX6.
                Cell = Day4(Day4Offset)
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX5, LnX6, CurY + 1, "***BREAK***", "L", "5")
                    LastPat4 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    RepSys.AddBox(LnX5 + 1, LnX6 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat4 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat4 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX5, LnX6, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat4 = "?"
                End If
            End If
            ' Friday
            If Day5Offset > -1 And Day5Offset < Day5.Count Then
                ' Same rules, drawn between LnX6 and LnX7.
                Cell = Day5(Day5Offset)
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX6, LnX7, CurY + 1, "***BREAK***", "L", "5")
                    LastPat5 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    RepSys.AddBox(LnX6 + 1, LnX7 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat5 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat5 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX6, LnX7, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat5 = "?"
                End If
            End If
            ' Saturday
            If Day6Offset > -1 And Day6Offset < Day6.Count Then
                ' Same rules, drawn between LnX7 and LnX8.
                Cell = Day6(Day6Offset)
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX7, LnX8, CurY + 1, "***BREAK***", "L", "5")
                    LastPat6 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    RepSys.AddBox(LnX7 + 1, LnX8 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat6 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat6 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX7, LnX8, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat6 = "?"
                End If
            End If
            ' Sunday
            If Day7Offset > -1 And Day7Offset < Day7.Count Then
                ' Same rules, drawn in the last column, between LnX8 and LnX9.
                Cell = Day7(Day7Offset)
                If (Cell.IsBreak) Then
                    RepSys.AddText(DnX8, LnX9, CurY + 1, "***BREAK***", "L", "5")
                    LastPat7 = "?"
                ElseIf Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    RepSys.AddBox(LnX8 + 1, LnX9 - 1, CurY + 1, CurY + 19, "2")
                    If LastPat7 <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                        LastPat7 = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim
                        RepSys.AddText(DnX8, LnX9, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                    End If
                Else
                    LastPat7 = "?"
                End If
            End If
            ' next day offset indexes
            Day1Offset += 1
            Day2Offset += 1
            Day3Offset += 1
            Day4Offset += 1
            Day5Offset += 1
            Day6Offset += 1
            Day7Offset += 1
            ' change page
            If CurY > 890 Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeaderWeek(CurPage, rwProvider)
                Print_TableHeaderWeek()
            Else
                CurY += LineHeight
            End If
        Next

        ' last line
        CurY = 9999

    End Sub

    ''' <summary>
    ''' Returns True as soon as any cell on ReportFrom has a non-blank patient last or first name
    ''' and passes the visit-type filter; it checks names, not IsAssigned. A day with no cells, or
    ''' only breaks and empty slots, returns False, and the provider is left out of the day report.
    ''' </summary>
    Private Function CheckProviderData(IdProv As Integer) As Boolean
        ' day providers
        Dim Providers As SchProvDay = SH.GetSchProvDay(IdProv, Params.ReportFrom, -1)
        Dim i As Integer
        Dim Cell As SchProvDay.Cell
        Dim Result As Boolean = False
        For i = 0 To Providers.Count - 1
            Cell = Providers(i)
            If (Cell.PatLastName.Trim <> "" Or Cell.PatFirstName.Trim <> "") AndAlso IsVisitTypeIncluded(Cell) Then
                Result = True
                Exit For
            End If
        Next
        Return Result
    End Function


    ''' <summary>
    ''' Builds the shared slot list and draws nothing. It walks Me.IdProvidersList (the same list
    ''' every caller passes), takes the earliest first-cell start and the latest last-cell start,
    ''' and steps by the first provider's Duration. Example: starts 480 and 540 with last starts
    ''' 1020 and 990, at duration 15, give 480, 495 and so on up to 1020, 37 entries.
    ''' </summary>
    Private Function PrintTimeColumn(IdProvidersList As ArrayList) As ArrayList
        Dim nStartTime As Integer
        Dim nEndTime As Integer
        Dim arrTime As New ArrayList
        Dim nDuration As Integer
        ' find max end time, min start time 
        For i = 0 To Me.IdProvidersList.Count - 1
            Dim IdProvider As Integer = Me.IdProvidersList.Item(i)
            ' day providers
            Dim Providers As SchProvDay = SH.GetSchProvDay(IdProvider, Params.ReportFrom, -1)
            If i = 0 Then
                nStartTime = Providers.Item(0).TimeFr
                nEndTime = Providers.Item(Providers.Count - 1).TimeFr
                nDuration = Providers.Item(0).Duration
            Else
                nStartTime = Min(nStartTime, Providers.Item(0).TimeFr)
                nEndTime = Max(nEndTime, Providers.Item(Providers.Count - 1).TimeFr)
            End If
        Next
        ' add rows
        Do While nStartTime <= nEndTime
            arrTime.Add(nStartTime)
            nStartTime = nStartTime + nDuration
        Loop
        Return arrTime

    End Function

    ''' <summary>
    ''' Prints one provider as column X of a side-by-side portrait page by walking the shared slot
    ''' list. Slot 0 opens a page with its header, and each call ends with RepSys.GoToPrevPage
    ''' before the next column is printed. RowInDB consumes the provider's cells in order, one per
    ''' slot inside its own first-to-last start range.
    ''' </summary>
    Private Sub Print_OneProviderDayCSP(IdProv As Integer, Index As Integer, timeFromArr As ArrayList)
        Dim colBorder As Integer
        Dim RwProvider As DataRow
        Dim LineHeight As Integer = 20
        Dim Providers As SchProvDay
        Dim Cell As SchProvDay.Cell
        Dim LastPat As String = "?"
        CurY = 140
        RwProvider = DM.Phys.GetRowById2(IdProv)

        ' X carries over between calls: 0 for the first provider of a group, up to 3 for the
        ' fourth.
        X = X + 1
        Dim RowInDB As Integer

        If X = 0 Then
            ' For a final group with fewer than four providers, widths are recomputed to fill the
            ' page. With 6 providers, the second group (Index 4) uses 610/2, giving 305-unit
            ' columns.
            If IdProvidersList.Count - Index < 4 Then
                DivideLengthsCSP(IdProvidersList.Count - Index)
            End If
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeaderDay(CurPage, RwProvider)
        End If
        ' Every column restarts at the top of the table, so later providers write onto the same
        ' rows as the first; the table header then moves CurY to 140.
        CurY = 110

        ' colBorder is the text start of this provider's column, from DnX2 for slot 0 to DnX5 for
        ' slot 3.
        Select Case X
            Case 0
                colBorder = DnX2
                IsTableHeaderDayPrint = False
            Case 1
                colBorder = DnX3
            Case 2
                colBorder = DnX4
            Case 3
                colBorder = DnX5
        End Select
        Print_TableHeaderDayCSP(RwProvider, X)

        ' find the providers in db
        Providers = SH.GetSchProvDay(IdProv, Params.ReportFrom, -1)
        ' find maxEndProvider and minStartProvider
        Dim nTopY As Integer
        If Not Is1stColPrinted Then
            nTopY = CurY
            CurY = nTopY
        End If
        ' This provider's first and last slot starts bound where its cells land on the shared
        ' grid; slots outside that range show only the frame drawn by the first column.
        Dim minStartProvider As Integer = Providers.Item(0).TimeFr
        Dim maxEndProvider As Integer = Providers.Item(Providers.Count - 1).TimeFr
        ' Used only to print each row's end time as slot start plus this length.
        Dim nDuration As Integer = Providers.Item(0).Duration
        ' column  - time interval

        Dim i As Integer = 0
        RowInDB = 0
        ' One 20-unit row per shared slot, whether or not this provider has a cell there.
        For i = 0 To timeFromArr.Count - 1
            ' 1st column
            If Not Is1stColPrinted Then
                'Cell information box
                RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
                RepSys.AddText(DnX1, DnX1 + 200, CurY + 1, GetLongTimeFromMinutes(CInt(timeFromArr.Item(i))), "L", "5")
                RepSys.AddText(DnX1 + 50, DnX1 + 65, CurY, "-", "C", "1")
                RepSys.AddText(DnX10, DnX10 + 200, CurY + 1, GetLongTimeFromMinutes(CInt(timeFromArr.Item(i)) + nDuration), "L", "5")
            End If

            ' Print content of provider(i) at time timeFromArr.Item(i)
            If CInt(timeFromArr.Item(i)) >= minStartProvider AndAlso CInt(timeFromArr.Item(i)) <= maxEndProvider AndAlso RowInDB < Providers.Count Then
                Cell = Providers.Item(RowInDB)
                'Cell information box
                If Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    ' Draws a style-'2' box across the full table width, LnX1 to LnX6, not just
                    ' this provider's column.
                    RepSys.AddBox(LnX1 + 1, LnX6 - 1, CurY + 1, CurY + 19, "2")
                    If Cell.IsNewPatient Then
                        If LastPat <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                            'p1. patient name
                            If Cell.IsFirstPatientCell Then
                                RepSys.AddText(colBorder, colBorder + 200, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                            End If
                        End If
                    Else 'has a patient
                        If Cell.IsFirstPatientCell Then
                            LastPat = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim

                            'p2. patient name
                            Cell.PatCoPay = DM.GetPatientCoPayPri(Cell.IdPatient)
                            RepSys.AddText(colBorder, colBorder + 200, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                        End If
                    End If
                ElseIf Cell.IsBreak Then ' no patient appointment
                    'p3 break
                    RepSys.AddText(colBorder, colBorder + 200, CurY + 1, "***BREAK***", "L", "5")
                End If
                RowInDB += 1
            End If

            ' change page
            If CurY > 890 Then
                If X <> 0 And Not RepSys.IsCurrASPrevPage Then
                    RepSys.GoToCurrentPage()
                    CurY = 110
                    Print_TableHeaderDayCSP(RwProvider, X)
                Else
                    CurPage += 1
                    RepSys.AddPageSavePrev()
                    Print_PageHeaderDay(CurPage, RwProvider)
                    IsTableHeaderDayPrint = False
                    Print_TableHeaderDayCSP(RwProvider, X)
                End If
                ' Cancels the increment below, so the next slot starts right under the new table
                ' header at 140.
                CurY -= LineHeight
            End If
            CurY += LineHeight
        Next

        ' last line

        If X = 3 Then
            ' After the fourth column the group closes, so the next call's X becomes 0 and opens a
            ' new page.
            X = -1
            ColMax = 0
            ColStop = 0
        End If

        ' Runs after every column, including the last of a group.
        RepSys.GoToPrevPage()

    End Sub

    ''' <summary>
    ''' Landscape counterpart of Print_OneProviderDayCSP, with eight slots per page, a break limit
    ''' of 750 and the frame drawn out to LnX11. Each name is clipped at LeftBorder so it cannot run
    ''' into the next column.
    ''' </summary>
    Private Sub Print_OneProviderDayLS(IdProv As Integer, Index As Integer, timeFromArr As ArrayList)
        Dim colBorder As Integer = 0
        Dim LeftBorder As Integer = 0
        Dim RwProvider As DataRow
        Dim LineHeight As Integer = 20
        Dim Providers As SchProvDay
        Dim Cell As SchProvDay.Cell
        Dim LastPat As String = "?"
        CurY = 140
        RwProvider = DM.Phys.GetRowById2(IdProv)

        X = X + 1
        Dim RowInDB As Integer

        If X = 0 Then
            ' When fewer than eight providers remain, columns are recomputed from the remaining
            ' count.
            If IdProvidersList.Count - Index < 8 Then
                DivideLengthsLS(IdProvidersList.Count - Index)
            End If
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeaderDayLS(CurPage, RwProvider)
        End If
        CurY = 110

        ' LeftBorder is the next column's text start minus 10, which is 5 units before the next
        ' grid line; the eighth slot simply allows 200 units.
        Select Case X
            Case 0
                colBorder = DnX2
                LeftBorder = DnX3 - 10
                IsTableHeaderDayPrint = False
            Case 1
                colBorder = DnX3
                LeftBorder = DnX4 - 10
            Case 2
                colBorder = DnX4
                LeftBorder = DnX5 - 10
            Case 3
                colBorder = DnX5
                LeftBorder = DnX6 - 10
            Case 4
                colBorder = DnX6
                LeftBorder = DnX7 - 10
            Case 5
                colBorder = DnX7
                LeftBorder = DnX8 - 10
            Case 6
                colBorder = DnX8
                LeftBorder = DnX9 - 10
            Case 7
                colBorder = DnX9
                LeftBorder = colBorder + 200
        End Select
        Print_TableHeaderDayLS(RwProvider, X)

        ' find the providers in db
        Providers = SH.GetSchProvDay(IdProv, Params.ReportFrom, -1)
        ' find maxEndProvider and minStartProvider
        Dim nTopY As Integer
        If Not Is1stColPrinted Then
            nTopY = CurY
            CurY = nTopY
        End If
        Dim minStartProvider As Integer = Providers.Item(0).TimeFr
        Dim maxEndProvider As Integer = Providers.Item(Providers.Count - 1).TimeFr
        Dim nDuration As Integer = Providers.Item(0).Duration
        ' column  - time interval

        Dim i As Integer = 0
        RowInDB = 0
        For i = 0 To timeFromArr.Count - 1
            ' 1st column
            If Not Is1stColPrinted Then
                RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX6, LnX6, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX7, LnX7, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX8, LnX8, CurY, CurY + LineHeight, "1")
                RepSys.AddLine(LnX9, LnX9, CurY, CurY + LineHeight, "1")
                RepSys.AddText(DnX1, DnX1 + 200, CurY + 1, GetLongTimeFromMinutes(CInt(timeFromArr.Item(i))), "L", "5")
                RepSys.AddText(DnX1 + 50, DnX1 + 65, CurY, "-", "C", "1")
                RepSys.AddText(DnX10, DnX10 + 200, CurY + 1, GetLongTimeFromMinutes(CInt(timeFromArr.Item(i)) + nDuration), "L", "5")
            End If

            ' Print content of provider(i) at time timeFromArr.Item(i)
            If CInt(timeFromArr.Item(i)) >= minStartProvider AndAlso CInt(timeFromArr.Item(i)) <= maxEndProvider AndAlso RowInDB < Providers.Count Then
                Cell = Providers.Item(RowInDB)
                'Cell information box
                If Cell.IsAssigned AndAlso IsVisitTypeIncluded(Cell) Then
                    ' The box spans the full landscape table width, LnX1 to LnX11.
                    RepSys.AddBox(LnX1 + 1, LnX11 - 1, CurY + 1, CurY + 19, "2")
                    If Cell.IsNewPatient Then
                        If LastPat <> Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim Then
                            'p1. patient name
                            If Cell.IsFirstPatientCell Then
                                RepSys.AddText(colBorder, LeftBorder, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                            End If
                        End If
                    Else 'has a patient
                        If Cell.IsFirstPatientCell Then
                            LastPat = Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim

                            'p2. patient name
                            Cell.PatCoPay = DM.GetPatientCoPayPri(Cell.IdPatient)
                            RepSys.AddText(colBorder, LeftBorder, CurY + 1, Cell.PatLastName.Trim & ", " & Cell.PatFirstName.Trim, "L", "5")
                        End If
                    End If
                ElseIf Cell.IsBreak Then ' no patient appointment
                    'p3 break
                    RepSys.AddText(colBorder, LeftBorder, CurY + 1, "***BREAK***", "L", "5")
                End If
                RowInDB += 1
            End If


            ' change page
            If CurY > 750 Then
                If X <> 0 And Not RepSys.IsCurrASPrevPage Then
                    RepSys.GoToCurrentPage()
                    CurY = 110
                    Print_TableHeaderDayLS(RwProvider, X)
                Else
                    CurPage += 1
                    RepSys.AddPageSavePrev()
                    Print_PageHeaderDayLS(CurPage, RwProvider)
                    IsTableHeaderDayPrint = False
                    Print_TableHeaderDayLS(RwProvider, X)
                End If
                CurY -= LineHeight
            End If
            CurY += LineHeight
        Next


        ' The eighth column closes the landscape group, so the next provider opens a new page at X
        ' 0.
        If X = 7 Then
            X = -1
            ColMax = 0
            ColStop = 0
        End If

        RepSys.GoToPrevPage()
    End Sub


    ''' <summary>
    ''' Caption row for the separate portrait day table, 30 units high, using the column edges set
    ''' in CreateReportImageDayCSP; it advances CurY so rows begin right under it.
    ''' </summary>
    Private Sub Print_TableHeaderDay()

        ' line height
        Dim LineHeight As Integer = 30

        'Cell information box
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
        ' The dash between the time captions sits near the LnX10 split, matching the dash drawn in
        ' each row.
        RepSys.AddText(DnX1 + 58, DnX1 + 66, CurY + 5, "-", "C", "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Start Time", "L", "4")
        RepSys.AddText(DnX10, DnX10 + 200, CurY + 5, "End Time", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, "Phone Number", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 200, CurY + 5, "Notes", "L", "4")
        ' Right-aligned to match the amounts and 'New Patient' labels printed in this column.
        RepSys.AddText(LnX5, LnX6 - 5, CurY + 5, "Co-Pay", "R", "4")
        CurY += LineHeight

    End Sub

    ''' <summary>
    ''' Draws the frame and time captions only while IsTableHeaderDayPrint is False, then writes
    ''' this provider's name as the caption of column X. Every column calls it, so the first call on
    ''' a page draws the frame and the rest only add names.
    ''' </summary>
    Private Sub Print_TableHeaderDayCSP(rwProvider As DataRow, X As Integer)
        Dim fullname As String = ""
        ' line height
        Dim LineHeight As Integer = 30
        If Not IsTableHeaderDayPrint Then
            'Cell information box
            RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
            RepSys.AddText(DnX1 + 58, DnX1 + 66, CurY + 5, "-", "C", "1")
            RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Start Time", "L", "4")
            RepSys.AddText(DnX10, DnX10 + 200, CurY + 5, "End Time", "L", "4")
        End If
        Select Case X
            Case 0
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, fullname, "L", "4")
                'Print the header for only the point when the provider is first added
                IsTableHeaderDayPrint = True
            Case 1
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 2
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX4, DnX4 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 3
                fullname = DM.Patient.GetFullName(rwProvider)
                ' The fourth name is limited to LnX6 - 5 so it stays inside the right border.
                RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
        End Select

        CurY += LineHeight

    End Sub

    ''' <summary>
    ''' Landscape version drawn from LnX1 to LnX11 with eight name slots; the eighth name is limited
    ''' to LnX11 - 5.
    ''' </summary>
    Private Sub Print_TableHeaderDayLS(rwProvider As DataRow, X As Integer)
        Dim fullname As String = ""

        ' line height
        Dim LineHeight As Integer = 30
        If Not IsTableHeaderDayPrint Then
            'Cell information box
            RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX6, LnX6, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX7, LnX7, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX8, LnX8, CurY, CurY + LineHeight, "1")
            RepSys.AddLine(LnX9, LnX9, CurY, CurY + LineHeight, "1")
            RepSys.AddText(DnX1 + 58, DnX1 + 66, CurY + 5, "-", "C", "1")
            RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Start Time", "L", "4")
            RepSys.AddText(DnX10, DnX10 + 200, CurY + 5, "End Time", "L", "4")
        End If
        Select Case X
            Case 0
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, fullname, "L", "4")
                'Print the header for only the point when the provider is first added
                IsTableHeaderDayPrint = True
            Case 1
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX3, DnX3 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 2
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX4, DnX4 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 3
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX5, DnX5 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 4
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX6, DnX6 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 5
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX7, DnX7 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 6
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX8, DnX8 + 200, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True
            Case 7
                fullname = DM.Patient.GetFullName(rwProvider)
                RepSys.AddText(DnX9, LnX11 - 5, CurY + 5, fullname, "L", "4")
                IsTableHeaderDayPrint = True

        End Select
        CurY += LineHeight

    End Sub


    ''' <summary>
    ''' Caption row for the week grid. Each day column gets the weekday name of ReportFrom plus n
    ''' days on top and that date 11 units lower, so the labels follow the actual start day.
    ''' </summary>
    Private Sub Print_TableHeaderWeek()

        ' line height
        Dim LineHeight As Integer = 30

        'Cell information box
        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + LineHeight, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + LineHeight, "1")

        RepSys.AddText(DnX1, LnX2 - 5, CurY + 5, "Time", "L", "4")
        ' DayOfWeek.ToString returns the enum name, such as 'Tuesday', regardless of the current
        ' culture.
        RepSys.AddText(LnX2, LnX3, CurY, Params.ReportFrom.AddDays(0).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX2, LnX3, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(0)), "C", "4")
        RepSys.AddText(LnX3, LnX4, CurY, Params.ReportFrom.AddDays(1).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX3, LnX4, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(1)), "C", "4")
        RepSys.AddText(LnX4, LnX5, CurY, Params.ReportFrom.AddDays(2).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX4, LnX5, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(2)), "C", "4")
        RepSys.AddText(LnX5, LnX6, CurY, Params.ReportFrom.AddDays(3).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX5, LnX6, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(3)), "C", "4")
        RepSys.AddText(LnX6, LnX7, CurY, Params.ReportFrom.AddDays(4).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX6, LnX7, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(4)), "C", "4")
        RepSys.AddText(LnX7, LnX8, CurY, Params.ReportFrom.AddDays(5).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX7, LnX8, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(5)), "C", "4")
        RepSys.AddText(LnX8, LnX9, CurY, Params.ReportFrom.AddDays(6).DayOfWeek.ToString, "C", "4")
        RepSys.AddText(LnX8, LnX9, CurY + 11, GetDateAsString(Params.ReportFrom.AddDays(6)), "C", "4")

        CurY += LineHeight

    End Sub

    ''' <summary>
    ''' Needs the RepSys created by a builder and is called only after a builder has returned True;
    ''' it always returns True.
    ''' </summary>
    Private Function ShowReport() As Boolean

        WaitDelete() 'Take off the wait splash screen.

        ' show report
        RepSys.PreviewReport()

        Return True

    End Function

    ' init report
    Private Sub Print_Init()

        ' print system
        RepSys = New RepSys("Schedules")

        ' Registers the light gray brush key '1' that AddRectangle and AddLine receive throughout
        ' this class.
        RepSys.SetBrush("1", New System.Drawing.SolidBrush(Color.FromArgb(235, 235, 235)))

    End Sub

    ''' <summary>
    ''' Draws the header box from 25 to 100 across the table width, with the page number, print
    ''' date, title and date subtitle. The last line is either the provider's name or 'All Provider'
    ''' in side-by-side mode. CurY is then reset to 110, where the table header goes.
    ''' </summary>
    Private Sub Print_PageHeaderDay(ByVal nPage As Integer,
                                ByVal rwProvider As DataRow)

        RepSys.AddRectangle(LnX1, LnX6, 25, 100, "1")
        ' page
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        ' report name
        RepSys.AddText(200, 700, 30, "Schedules", "C", "1")
        ' subtitle
        RepSys.AddText(200, 700, 55, sDates, "C", "2")
        If Params.IsConsProviders Then
            RepSys.AddText(200, 700, 75, "All Provider", "C", "2")
        Else
            ' provider
            RepSys.AddText(200, 700, 75, DM.Patient.GetFullName(rwProvider), "C", "2")
        End If
        CurY = 110

    End Sub

    ''' <summary>
    ''' Same content placed for the 1000-unit landscape width, with the box from LnX1 to LnX11 and
    ''' the page number right-aligned at 980.
    ''' </summary>
    Private Sub Print_PageHeaderDayLS(ByVal nPage As Integer,
                                ByVal rwProvider As DataRow)
        RepSys.AddRectangle(LnX1, LnX11, 25, 100, "1")
        ' page
        RepSys.AddText(840, 980, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(20, 160, 75, PrintDate(), "L", "3")
        ' report name
        RepSys.AddText(160, 900, 30, "Schedules", "C", "1")
        ' subtitle
        RepSys.AddText(160, 900, 55, sDates, "C", "2")
        If Params.IsConsProviders Then
            RepSys.AddText(160, 900, 75, "All Provider", "C", "2")
        Else
            ' provider
            RepSys.AddText(160, 900, 75, DM.Patient.GetFullName(rwProvider), "C", "2")
        End If
        CurY = 110

    End Sub

    ''' <summary>
    ''' The fixed box from 50 to 800 equals LnX1 and LnX9 of the week layout. The provider name
    ''' always prints, because every week page holds a single provider.
    ''' </summary>
    Private Sub Print_PageHeaderWeek(ByVal nPage As Integer,
                                ByVal rwProvider As DataRow)

        RepSys.AddRectangle(50, 800, 25, 100, "1")
        ' page
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        ' report name
        RepSys.AddText(200, 700, 30, "Schedules", "C", "1")
        ' subtitle
        RepSys.AddText(200, 700, 55, sDates, "C", "2")
        ' provider
        RepSys.AddText(200, 700, 75, DM.Patient.GetFullName(rwProvider), "C", "2")
        CurY = 110

    End Sub

    ''' <summary>
    ''' Same pattern as in RptParams; Dispose(Boolean) is an empty hook for subclasses.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

End Class
