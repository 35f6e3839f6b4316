' Renders a charges report as RepSys pages and then previews it. RunReport sets the column
' coordinates and creates the RepSys. For the grouping chosen in RptParams it then prints one
' section per list item followed by a summary page, or a single section for the last item only.
' Each section loads its own RptChargesData into Params.Data, then draws a page header, a table
' header, detail rows and a totals block. CurY, CurPage and the column fields are shared by every
' print method, and any step that finds CurY past 950 adds a page and redraws both headers.
' IsProcedures, IsActualCost and LC_AnesthesiaMinutes decide which columns and totals appear.
Imports System.ComponentModel

#Region " RptCharges "

''' <summary>
''' One instance yields one report. CurPage starts at 0 and is only ever incremented, and Print_Init
''' replaces RepSys, so a second RunReport on the same object continues the page numbering.
''' </summary>
<DesignerCategory("code")> Public Class RptCharges : Implements IDisposable

#Region " Variables "

#Region " RptParams "

  ''' <summary>
  ''' Carries the caller's selections into the report and, through Data, the dataset of the group
  ''' currently being printed. The report reads these fields and overwrites Data, but never creates
  ''' the lists.
  ''' </summary>
  Public Class RptParams
    Implements IDisposable

    Public RepType As String = "CHARGES"
    ''' <summary>
    ''' ReportFrom and ReportTo default to the moment the object is built, time of day included.
    ''' They reach the queries only because the whole Params object is passed to the load methods.
    ''' </summary>
    Public ReportFrom As Date = Date.Now
    Public ReportTo As Date = Date.Now
    ''' <summary>
    ''' Drives the Select Case in CreateReportImage. Any value other than Providers, OtherProviders
    ''' or PatGroups falls to the facilities branch.
    ''' </summary>
    Public ReportSelectBy As Reports.ReportSelectBy = Reports.ReportSelectBy.Providers
    Public ReportType As Reports.ReportType = Reports.ReportType.Detail

    ''' <summary>
    ''' For the selected grouping, a True IsAll flag prints every list item plus a summary page.
    ''' False prints only the list's ItemLast, with no summary page.
    ''' </summary>
    Public IsAllProviders As Boolean = False
    Public IsAllOtherProviders As Boolean = False
    Public IsAllPatGroups As Boolean = False
    Public IsAllFacilities As Boolean = False
    ''' <summary>
    ''' Switches the whole layout. True gives ten column lines, unit columns and a procedure totals
    ''' table. False gives eight column lines and a wrapped procedures sub-row under each detail
    ''' row.
    ''' </summary>
    Public IsProcedures As Boolean = False
    ''' <summary>
    ''' Adds a cost figure beside the billed amount in detail rows and headers, and a Total Cost
    ''' line in Print_Totals. Of the summary pages, only the facilities one outside procedures mode
    ''' reads it.
    ''' </summary>
    Public IsActualCost As Boolean = False

    ''' <summary>
    ''' Each id starts as C_ID_INVALID until the caller assigns one.
    ''' </summary>
    Public IdProvider As Integer = C_ID_INVALID
    Public IdOtherProvider As Integer = C_ID_INVALID
    Public IdPatGroup As Integer = C_ID_INVALID
    Public IdFacility As Integer = C_ID_INVALID
    Public IdInsur As Integer = C_ID_INVALID

    ''' <summary>
    ''' Left at the enum's default value unless the caller sets it.
    ''' </summary>
    Public OtherProvidersType As Reports.OtherProvidersType

    Public RptTitleDates As String = ""

    ''' <summary>
    ''' The list matching ReportSelectBy is read directly through Count, Item and ItemLast, so it
    ''' has to be assigned before RunReport when that grouping is selected.
    ''' </summary>
    Public Providers As arProviders
    Public ProviderSum As arProviders
    Public OtherProviders As arProviders
    Public OtherProviderSum As arProviders
    Public PatGroups As arPatGroups
    Public PatGroupsSum As arPatGroups
    Public Facilities As arFacilities
    Public FaciltySum As arFacilities
    ''' <summary>
    ''' Read only when IsProcedures is set. IsUsed, Units and Dollars feed each group's totals.
    ''' IsUsedSum, SumUnits and SumDollars feed the summary pages.
    ''' </summary>
    Public Procedures As arProcs
    ''' <summary>
    ''' Takes the user-setting value at the moment RptParams is constructed, not at report time.
    ''' </summary>
    Public IsFileDate As Boolean = Main.US.LsIsFileDate

    ''' <summary>
    ''' Replaced by a new RptChargesData at the start of each group section. It keeps the last one
    ''' afterwards, which GetSummarySubtitle and every mid-section page break read for the CAPTION
    ''' subtitles.
    ''' </summary>
    Public Data As RptChargesData

    ''' <summary>
    ''' Empty, so disposing RptParams frees nothing itself; being Overridable, it is the hook a
    ''' derived class can fill.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    End Sub

    ''' <summary>
    ''' Runs the empty disposing overload, then tells the GC no finalizer call is needed.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

  End Class

#End Region ' RptParams

#End Region ' Variables

#Region " Init "

  ''' <summary>
  ''' Only stores the parameters; nothing is drawn until RunReport. Params.Data on the caller's
  ''' object is overwritten as the report runs.
  ''' </summary>
  Public Sub New(oParams As RptParams)
    Params = oParams
  End Sub

#End Region ' Init

#Region " MainCode "

  ''' <summary>
  ''' CreateReportImage always returns True, so the preview always follows, even when no section
  ''' loaded and no page was added.
  ''' </summary>
  Public Sub RunReport()

    If CreateReportImage() Then ShowReport()

  End Sub

  ''' <summary>
  ''' Builds the whole report in memory. The order is fixed: coordinates first, then Print_Init,
  ''' because every Print_ method draws on RepSys and reads the LnX and DnX fields.
  ''' </summary>
  Private Function CreateReportImage() As Boolean

    Main.WaitShow()

    ' Procedures layout, traced: LnX1..LnX9 = 50, 110, 185, 325, 385, 530, 570, 610, 660, and
    ' LnX10 = 800. This gives columns for file date, PAN, patient, service date, primary payer,
    ' time units, mod units, total units and amount.
    If Params.IsProcedures Then
      ' Note : Has Procedures detail so different column widths
      Me.LnX1 = 50
      Me.LnX2 = Me.LnX1 + 60 ' FileDate
      Me.LnX3 = Me.LnX2 + 75 ' Pan
      Me.LnX4 = Me.LnX3 + 140 ' Patient
      Me.LnX5 = Me.LnX4 + 60 ' Service
      Me.LnX6 = Me.LnX5 + 145 ' Primary Ins
      Me.LnX7 = Me.LnX6 + 40  ' Time Units
      Me.LnX8 = Me.LnX7 + 40 ' Mod Units
      Me.LnX9 = Me.LnX8 + 50 ' Total Units
      ' The right border is fixed at 800 rather than derived, so the amount column spans 660 to
      ' 800, 140 wide. Print_TableHeader splits it in half when IsActualCost is set.
      Me.LnX10 = 800
      '
      Me.DnX1 = Me.LnX1 + 5
      Me.DnX2 = Me.LnX2 + 5
      Me.DnX3 = Me.LnX3 + 5
      Me.DnX4 = Me.LnX4 + 5
      Me.DnX5 = Me.LnX5 + 5
      Me.DnX6 = Me.LnX6 + 5
      Me.DnX7 = Me.LnX7 + 5
      Me.DnX8 = Me.LnX8 + 5
      Me.DnX9 = Me.LnX9 + 5
    Else
      ' Non-procedures layout, traced: LnX1..LnX7 = 50, 105, 175, 325, 385, 455, 720, and LnX8 =
      ' 800. The 265-wide column at 455 holds the diagnosis and procedure text, and 720 to 800
      ' holds the amount.
      Me.LnX1 = 50
      Me.LnX2 = Me.LnX1 + 55 ' FileDate
      Me.LnX3 = Me.LnX2 + 70 ' Pan
      Me.LnX4 = Me.LnX3 + 150 ' Patient
      Me.LnX5 = Me.LnX4 + 60 ' Date of Service
      Me.LnX6 = Me.LnX5 + 70 ' Primary Ins
      Me.LnX7 = Me.LnX6 + 265 ' Diagnosis
      ' This layout never reads LnX9, LnX10, DnX8 or DnX9, so they keep whatever they held.
      Me.LnX8 = 800
      '
      Me.DnX1 = Me.LnX1 + 5
      Me.DnX2 = Me.LnX2 + 5
      Me.DnX3 = Me.LnX3 + 5
      Me.DnX4 = Me.LnX4 + 5
      Me.DnX5 = Me.LnX5 + 5
      Me.DnX6 = Me.LnX6 + 5
      Me.DnX7 = Me.LnX7 + 5
    End If

    ' Must come after the coordinates and before the first Print_ call, since all drawing goes to
    ' the RepSys created here.
    Print_Init()

    Main.WaitShow()

    Dim a As Integer

    ' Groups are printed one after another into the same RepSys, each starting on its own page,
    ' with CurPage running on across groups.
    Select Case Params.ReportSelectBy
      Case Reports.ReportSelectBy.Providers
        If Params.IsAllProviders Then
          ' Every item gets a section, and the summary page is added only after the last one. An
          ' empty list prints just the summary page.
          For a = 0 To Params.Providers.Count - 1
            Print_OneProvider(Params.Providers.Item(a))
          Next a
          Print_AllProvidersSum()
        Else
          ' Without the IsAll flag only the list's last item is reported, and no summary page is
          ' added.
          Print_OneProvider(Params.Providers.ItemLast)
        End If
      Case Reports.ReportSelectBy.OtherProviders
        If Params.IsAllOtherProviders Then
          For a = 0 To Params.OtherProviders.Count - 1
            Print_OneOtherProvider(Params.OtherProviders.Item(a))
          Next a
          Print_AllOtherProvidersSum()
        Else
          Print_OneOtherProvider(Params.OtherProviders.ItemLast)
        End If
      Case Reports.ReportSelectBy.PatGroups
        If Params.IsAllPatGroups Then
          For a = 0 To Params.PatGroups.Count - 1
            Print_OnePatGroup(Params.PatGroups.Item(a))
          Next a
          Print_AllPatGroupsSum()
        Else
          Print_OnePatGroup(Params.PatGroups.ItemLast)
        End If
      ' Facilities is the fallback for any ReportSelectBy value not matched above.
      Case Else
        If Params.IsAllFacilities Then
          For a = 0 To Params.Facilities.Count - 1
            Print_OneFacility(Params.Facilities.Item(a))
          Next a
          Print_AllFacilitiesSum()
        Else
          Print_OneFacility(Params.Facilities.ItemLast)
        End If
    End Select

    ' No failure path exists here; a failed load just skips that group's page inside the Print_One
    ' methods.
    Return True

  End Function

  ''' <summary>
  ''' Removes the wait display opened in CreateReportImage before RepSys shows its preview. Always
  ''' returns True.
  ''' </summary>
  Private Function ShowReport() As Boolean

    Main.WaitDelete()

    Me.RepSys.PreviewReport()

    Return True

  End Function

#End Region ' MainCode

#Region " Print "

  ''' <summary>
  ''' All four Print_One methods share this flow and differ only in which RptChargesData load method
  ''' fills the data. The data holds a CAPTION table with SUBTITLE1 and SUBTITLE2, detail rows in
  ''' Tables(1), and the totals row in row 0 of Tables(2).
  ''' </summary>
  Private Sub Print_OneProvider(ByVal Provider As arProviders.drProvider)

    ' A fresh dataset per group keeps one group's rows out of the next. Params.Data is replaced
    ' even if the load below fails.
    Params.Data = New RptChargesData()

    ' On a failed load nothing is drawn and CurPage is unchanged, so the group leaves no page at
    ' all.
    If Not Params.Data.LoadDataProviders(Params, Provider) Then Exit Sub

    ' Print Header
    CurPage += 1
    ' CurPage is incremented before AddPage, so with its starting value of 0 the first page is
    ' numbered 1.
    Me.RepSys.AddPage()

    ' Print_PageHeader resets CurY to 110, and Print_TableHeader then moves it to 140, where the
    ' first detail row starts.
    Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
    Print_TableHeader()

    ' Print Table
    Dim i As Integer
    Dim dr As DataRow
    ' Each detail row checks for its own page break, so a long group spills onto as many pages as
    ' it needs.
    For i = 0 To Params.Data.Tables(1).Rows.Count - 1

      dr = Params.Data.Tables(1).Rows(i)
      Print_TableDetails(dr)

    Next i

    ' A 10-unit gap separates the last detail row from the totals block that Print_Totals draws
    ' next.
    CurY += 10

    ' Print Footer
    Print_Totals(Params.Data.Tables(2).Rows(0), Params.Data.Tables(3).Rows(0))

  End Sub

  ''' <summary>
  ''' Same flow as Print_OneProvider, with the data loaded by LoadDataOtherProviders.
  ''' </summary>
  Private Sub Print_OneOtherProvider(ByVal OtherProvider As arProviders.drProvider)

    Params.Data = New RptChargesData()

    If Not Params.Data.LoadDataOtherProviders(Params, OtherProvider) Then Exit Sub

    ' Print Header
    CurPage += 1
    Me.RepSys.AddPage()

    Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
    Print_TableHeader()

    ' Print Table
    Dim i As Integer
    Dim dr As DataRow
    For i = 0 To Params.Data.Tables(1).Rows.Count - 1

      dr = Params.Data.Tables(1).Rows(i)
      Print_TableDetails(dr)

    Next i

    CurY += 10

    ' Print Footer
    Print_Totals(Params.Data.Tables(2).Rows(0), Params.Data.Tables(3).Rows(0))

  End Sub

  ''' <summary>
  ''' Same flow as Print_OneProvider, with the data loaded by LoadDataPatGroups.
  ''' </summary>
  Private Sub Print_OnePatGroup(ByVal Group As arPatGroups.drPatGroup)

    Params.Data = New RptChargesData()

    If Not Params.Data.LoadDataPatGroups(Params, Group) Then Exit Sub

    ' Print Header
    CurPage += 1
    Me.RepSys.AddPage()

    Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
    Print_TableHeader()

    ' Print Table
    Dim i As Integer
    Dim dr As DataRow
    For i = 0 To Params.Data.Tables(1).Rows.Count - 1

      dr = Params.Data.Tables(1).Rows(i)
      Print_TableDetails(dr)

    Next i

    CurY += 10

    ' Print Footer
    Print_Totals(Params.Data.Tables(2).Rows(0), Params.Data.Tables(3).Rows(0))

  End Sub

  ''' <summary>
  ''' Same flow as Print_OneProvider, with the data loaded by LoadDataFacility.
  ''' </summary>
  Private Sub Print_OneFacility(ByVal Facility As arFacilities.drFacility)

    Params.Data = New RptChargesData()

    If Not Params.Data.LoadDataFacility(Params, Facility) Then Exit Sub

    ' Print Header
    CurPage += 1
    Me.RepSys.AddPage()

    Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
    Print_TableHeader()

    ' Print Table
    Dim i As Integer
    Dim dr As DataRow
    For i = 0 To Params.Data.Tables(1).Rows.Count - 1

      dr = Params.Data.Tables(1).Rows(i)
      Print_TableDetails(dr)

    Next i

    CurY += 10

    ' Print Footer
    Print_Totals(Params.Data.Tables(2).Rows(0), Params.Data.Tables(3).Rows(0))

  End Sub

  ''' <summary>
  ''' Draws the summary page for all providers. SumFin supplies the money, unit and claim totals.
  ''' Procedure rows come from Params.Procedures using the Sum fields rather than the per-group
  ''' ones.
  ''' </summary>
  Private Sub Print_AllProvidersSum()

    ' Called before any SumFin or procedure Sum value is read below, so the page shows the figures
    ' as they stand after this call.
    Me.Params.Providers.SumAllProviders()

    ' Print Header
    CurPage += 1
    ' The summary always starts on a new page, numbered after the last group page.
    Me.RepSys.AddPage()
    ' The subtitle comes from the CAPTION table of the last group loaded in the loop; an empty list
    ' leaves none.
    Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPROVIDERS)
    Print_TableHeader()
    ' The table header is drawn only for looks; no detail rows follow it on this page.
    CurY += 10

    ' Print Totals
    If Params.IsProcedures Then
      ' With LC_AnesthesiaMinutes the totals box gains a Time Units line: five 20-high rows, 100
      ' high. Without it the box has four rows, 80 high.
      If LC_AnesthesiaMinutes Then

        ' The totals box spans x 620 to 800. Horizontal lines every 20 units separate the rows,
        ' and the vertical line at 725 splits labels from values.
        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 100, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 100, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Time Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 82, "Claims", "L", "4")

        ' Values are right-aligned to 795. With "#0.00", 1234.5 prints as 1234.50 and 0.5 as 0.50.
        ' ClaimsCount prints as a plain integer.
        Me.RepSys.AddText(620, 795, CurY + 2, Params.Providers.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.Providers.SumFin.TimeUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.Providers.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.Providers.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 82, Params.Providers.SumFin.ClaimsCount.ToString(), "R", "5")

      Else

        ' Four-row variant without Time Units; same geometry with the bottom at CurY + 80.
        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 80, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 80, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.Providers.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.Providers.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.Providers.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.Providers.SumFin.ClaimsCount.ToString(), "R", "5")

      End If

      ' Print Procedure Totals
      Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
      ' The procedure table, from x 50 to 260 with dividers at 140 and 200, starts at the same
      ' CurY as the totals box. The two sit side by side, and only the procedure rows advance
      ' CurY.
      Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")
      Me.RepSys.AddText(55, 135, CurY + 2, "Procedures", "L", "4")
      Me.RepSys.AddText(145, 195, CurY + 2, "Units", "R", "4")
      Me.RepSys.AddText(205, 255, CurY + 2, "Dollars", "C", "4")
      ' Moves below the Procedures, Units and Dollars heading row; each used procedure then takes
      ' one 20-high row.
      CurY += 20

      ' Only procedures flagged IsUsedSum are listed. Entries not used in any group are skipped
      ' without leaving a gap.
      For i As Integer = 0 To Params.Procedures.Count - 1

        If Params.Procedures.Item(i).IsUsedSum Then

          ' Check New Page
          If CurY > 950 Then

            ' After a break CurY restarts at 140 under a fresh page and table header. The
            ' Procedures, Units and Dollars heading row is not repeated on the new page.
            CurPage += 1
            Me.RepSys.AddPage()
            Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPROVIDERS)
            Print_TableHeader()

          End If

          Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")

          Me.RepSys.AddText(55, 135, CurY + 2, Params.Procedures.Item(i).Code, "L", "5")
          Me.RepSys.AddText(145, 195, CurY + 2, Params.Procedures.Item(i).SumUnits, "R", "5")
          Me.RepSys.AddText(205, 255, CurY + 2, Params.Procedures.Item(i).SumDollars, "R", "5")

          CurY += 20

        End If

      Next

    Else

      ' Without procedures the box is two rows (Totals and Claims), spanning x 640 to 800 with the
      ' value divider at 720.
      Me.RepSys.AddRectangle(640, 800, CurY, CurY + 40, "1")
      Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
      Me.RepSys.AddLine(720, 720, CurY, CurY + 40, "1")
      Me.RepSys.AddText(645, 790, CurY + 2, "Totals", "L", "4")
      Me.RepSys.AddText(645, 790, CurY + 22, "Claims", "L", "4")

      Me.RepSys.AddText(640, 795, CurY + 2, Params.Providers.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
      Me.RepSys.AddText(640, 795, CurY + 22, Params.Providers.SumFin.ClaimsCount.ToString(), "R", "5")

    End If

    ' In this branch CurY was not advanced past the 40-high box, so the next content starts 50
    ' below the box top, 10 below its bottom.
    CurY += 50

  End Sub

  ''' <summary>
  ''' Same layout as Print_AllProvidersSum, filled from OtherProviders.SumFin and the procedure Sum
  ''' fields.
  ''' </summary>
  Private Sub Print_AllOtherProvidersSum()

    ' Fills the totals for the other-providers list before they are read below.
    Me.Params.OtherProviders.SumAllProviders()

    ' Print Header
    CurPage += 1
    Me.RepSys.AddPage()
    Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPROVIDERS)
    Print_TableHeader()
    CurY += 10

    ' Print Totals
    If Params.IsProcedures Then
      If LC_AnesthesiaMinutes Then

        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 100, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 100, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Time Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 82, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.OtherProviders.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.OtherProviders.SumFin.TimeUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.OtherProviders.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.OtherProviders.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 82, Params.OtherProviders.SumFin.ClaimsCount.ToString(), "R", "5")

      Else

        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 80, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 80, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.OtherProviders.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.OtherProviders.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.OtherProviders.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.OtherProviders.SumFin.ClaimsCount.ToString(), "R", "5")

      End If

      ' Print Procedure Totals
      Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")
      Me.RepSys.AddText(55, 135, CurY + 2, "Procedures", "L", "4")
      Me.RepSys.AddText(145, 195, CurY + 2, "Units", "R", "4")
      Me.RepSys.AddText(205, 255, CurY + 2, "Dollars", "C", "4")
      CurY += 20

      ' Same IsUsedSum filter and 20-unit rows as the provider summary.
      For i As Integer = 0 To Params.Procedures.Count - 1

        If Params.Procedures.Item(i).IsUsedSum Then

          ' Check New Page
          If CurY > 950 Then

            ' Page break within the summary procedure list, redrawing the same summary subtitles.
            CurPage += 1
            Me.RepSys.AddPage()
            Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPROVIDERS)
            Print_TableHeader()

          End If

          Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")

          Me.RepSys.AddText(55, 135, CurY + 2, Params.Procedures.Item(i).Code, "L", "5")
          Me.RepSys.AddText(145, 195, CurY + 2, Params.Procedures.Item(i).SumUnits, "R", "5")
          Me.RepSys.AddText(205, 255, CurY + 2, Params.Procedures.Item(i).SumDollars, "R", "5")

          CurY += 20

        End If

      Next

    Else

      ' Two-row Totals and Claims box, as in the provider summary.
      Me.RepSys.AddRectangle(640, 800, CurY, CurY + 40, "1")
      Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
      Me.RepSys.AddLine(720, 720, CurY, CurY + 40, "1")
      Me.RepSys.AddText(645, 790, CurY + 2, "Totals", "L", "4")
      Me.RepSys.AddText(645, 790, CurY + 22, "Claims", "L", "4")

      Me.RepSys.AddText(640, 795, CurY + 2, Params.OtherProviders.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
      Me.RepSys.AddText(640, 795, CurY + 22, Params.OtherProviders.SumFin.ClaimsCount.ToString(), "R", "5")

    End If

    CurY += 50

  End Sub

  ''' <summary>
  ''' Same layout as the provider summary, filled from PatGroups.SumFin, with CS_ALLPATGROUPS as the
  ''' second subtitle.
  ''' </summary>
  Private Sub Print_AllPatGroupsSum()

    ' Fills the patient-group totals before any SumFin value is read.
    Me.Params.PatGroups.SumAllPatGroups()

    ' Print Header
    CurPage += 1
    Me.RepSys.AddPage()
    Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPATGROUPS)
    Print_TableHeader()
    CurY += 10

    ' Print Totals
    If Params.IsProcedures Then
      If LC_AnesthesiaMinutes Then

        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 100, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 100, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Time Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 82, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.PatGroups.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.PatGroups.SumFin.TimeUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.PatGroups.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.PatGroups.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 82, Params.PatGroups.SumFin.ClaimsCount.ToString(), "R", "5")

      Else

        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 80, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 80, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.PatGroups.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.PatGroups.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.PatGroups.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.PatGroups.SumFin.ClaimsCount.ToString(), "R", "5")

      End If

      ' Print Procedure Totals
      Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")
      Me.RepSys.AddText(55, 135, CurY + 2, "Procedures", "L", "4")
      Me.RepSys.AddText(145, 195, CurY + 2, "Units", "R", "4")
      Me.RepSys.AddText(205, 255, CurY + 2, "Dollars", "C", "4")
      CurY += 20

      ' Lists procedures flagged IsUsedSum, one 20-high row each.
      For i As Integer = 0 To Params.Procedures.Count - 1

        If Params.Procedures.Item(i).IsUsedSum Then

          ' Check New Page
          If CurY > 950 Then

            ' Redraws the page and table headers with the patient-group summary subtitles.
            CurPage += 1
            Me.RepSys.AddPage()
            Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPATGROUPS)
            Print_TableHeader()

          End If

          Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")

          Me.RepSys.AddText(55, 135, CurY + 2, Params.Procedures.Item(i).Code, "L", "5")
          Me.RepSys.AddText(145, 195, CurY + 2, Params.Procedures.Item(i).SumUnits, "R", "5")
          Me.RepSys.AddText(205, 255, CurY + 2, Params.Procedures.Item(i).SumDollars, "R", "5")

          CurY += 20

        End If

      Next

    Else

      ' Two-row Totals and Claims box.
      Me.RepSys.AddRectangle(640, 800, CurY, CurY + 40, "1")
      Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
      Me.RepSys.AddLine(720, 720, CurY, CurY + 40, "1")
      Me.RepSys.AddText(645, 790, CurY + 2, "Totals", "L", "4")
      Me.RepSys.AddText(645, 790, CurY + 22, "Claims", "L", "4")

      Me.RepSys.AddText(640, 795, CurY + 2, Params.PatGroups.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
      Me.RepSys.AddText(640, 795, CurY + 22, Params.PatGroups.SumFin.ClaimsCount.ToString(), "R", "5")

    End If

    CurY += 50

  End Sub

  ''' <summary>
  ''' Same as the other summaries, filled from Facilities.SumFin. Outside procedures mode it also
  ''' honours IsActualCost with a three-row box.
  ''' </summary>
  Private Sub Print_AllFacilitiesSum()

    ' Fills the facility totals before they are read below.
    Me.Params.Facilities.SumAllFacilities()

    ' Print Header
    CurPage += 1
    Me.RepSys.AddPage()
    Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLFACILITIES)
    Print_TableHeader()
    CurY += 10

    ' Print Totals
    If Params.IsProcedures Then
      If LC_AnesthesiaMinutes Then

        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 100, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 100, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Time Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 82, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.Facilities.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.Facilities.SumFin.TimeUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.Facilities.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.Facilities.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 82, Params.Facilities.SumFin.ClaimsCount.ToString(), "R", "5")

      Else

        Me.RepSys.AddRectangle(620, 800, CurY, CurY + 80, "1")
        Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
        Me.RepSys.AddLine(725, 725, CurY, CurY + 80, "1")
        Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 22, "Mod Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 42, "Total Units", "L", "4")
        Me.RepSys.AddText(625, 790, CurY + 62, "Claims", "L", "4")

        Me.RepSys.AddText(620, 795, CurY + 2, Params.Facilities.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 22, Params.Facilities.SumFin.ModUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 42, Params.Facilities.SumFin.TotalUnits.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(620, 795, CurY + 62, Params.Facilities.SumFin.ClaimsCount.ToString(), "R", "5")

      End If

      ' Print Procedure Totals
      Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")
      Me.RepSys.AddText(55, 135, CurY + 2, "Procedures", "L", "4")
      Me.RepSys.AddText(145, 195, CurY + 2, "Units", "R", "4")
      Me.RepSys.AddText(205, 255, CurY + 2, "Dollars", "C", "4")
      CurY += 20

      ' Lists procedures flagged IsUsedSum, one 20-high row each.
      For i As Integer = 0 To Params.Procedures.Count - 1

        If Params.Procedures.Item(i).IsUsedSum Then

          ' Check New Page
          If CurY > 950 Then

            ' Page break within the facility summary's procedure list.
            CurPage += 1
            Me.RepSys.AddPage()
            Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLFACILITIES)
            Print_TableHeader()

          End If

          Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")

          Me.RepSys.AddText(55, 135, CurY + 2, Params.Procedures.Item(i).Code, "L", "5")
          Me.RepSys.AddText(145, 195, CurY + 2, Params.Procedures.Item(i).SumUnits, "R", "5")
          Me.RepSys.AddText(205, 255, CurY + 2, Params.Procedures.Item(i).SumDollars, "R", "5")

          CurY += 20

        End If

      Next i

    Else

      ' With actual cost the box has three rows (Total Billed, Total Cost, Claims), 60 high,
      ' spanning x 640 to 800.
      If Params.IsActualCost Then

        Me.RepSys.AddRectangle(640, 800, CurY, CurY + 60, "1")
        Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(640, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(720, 720, CurY, CurY + 60, "1")
        Me.RepSys.AddText(645, 790, CurY + 2, "Total Billed", "L", "4")
        Me.RepSys.AddText(645, 790, CurY + 22, "Total Cost", "L", "4")
        Me.RepSys.AddText(645, 790, CurY + 42, "Claims", "L", "4")

        Me.RepSys.AddText(640, 795, CurY + 2, Params.Facilities.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        ' TotalActualCost is formatted like the charge total, for example 87.5 prints as 87.50.
        Me.RepSys.AddText(640, 795, CurY + 22, Params.Facilities.SumFin.TotalActualCost.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(640, 795, CurY + 42, Params.Facilities.SumFin.ClaimsCount.ToString(), "R", "5")

      Else

        ' Without actual cost, the same two-row Totals and Claims box as the other summaries.
        Me.RepSys.AddRectangle(640, 800, CurY, CurY + 40, "1")
        Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(720, 720, CurY, CurY + 40, "1")
        Me.RepSys.AddText(645, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(645, 790, CurY + 22, "Claims", "L", "4")

        Me.RepSys.AddText(640, 795, CurY + 2, Params.Facilities.SumFin.TotalCharge.ToString("#0.00"), "R", "5")
        Me.RepSys.AddText(640, 795, CurY + 22, Params.Facilities.SumFin.ClaimsCount.ToString(), "R", "5")

      End If

    End If

    CurY += 50

  End Sub

#Region " Basic "

  ''' <summary>
  ''' Only Params.Data being Nothing is guarded, which happens when no section was ever started.
  ''' Once a dataset exists, its CAPTION table and first row are expected to be present.
  ''' </summary>
  Private Function GetSummarySubtitle() As String
    If Params.Data Is Nothing Then Return String.Empty
    Return Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1")
  End Function

  ''' <summary>
  ''' Creates the report surface titled "Charges"; any RepSys from an earlier run is dropped.
  ''' </summary>
  Private Sub Print_Init()

    Me.RepSys = New RepSys("Charges")

  End Sub

  ''' <summary>
  ''' Draws the totals block for one group from rw, the first row of Tables(2). Depending on
  ''' IsProcedures, LC_AnesthesiaMinutes and IsActualCost the box has 2 to 6 rows of 20, and
  ''' procedure mode adds the used-procedure list beside it.
  ''' </summary>
  Private Sub Print_Totals(ByVal rw As DataRow, ByVal rw2 As DataRow)

    ' Check New Page
    If CurY > 950 Then

      ' Breaks only when CurY is already past 950. A box up to 120 high drawn just under that line
      ' can therefore extend to about 1070.
      CurPage += 1
      Me.RepSys.AddPage()
      Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
      Print_TableHeader()

    End If

    ' Print Totals
    If Params.IsProcedures Then
      If LC_AnesthesiaMinutes Then
        ' All options on: six rows, 120 high (Total Billed, Total Cost, Time Units, Mod Units,
        ' Total Units, Claims).
        If Params.IsActualCost Then
          Me.RepSys.AddRectangle(620, 800, CurY, CurY + 120, "1")
          Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
          Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
          Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
          Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
          Me.RepSys.AddLine(620, 800, CurY + 100, CurY + 100, "1")
          Me.RepSys.AddLine(725, 725, CurY, CurY + 120, "1")
          Me.RepSys.AddText(625, 790, CurY + 2, "Total Billed", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 22, "Total Cost", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 42, "Time Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 62, "Mod Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 82, "Total Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 102, "Claims", "L", "4")

          ' Values are passed straight from the data row, so their formatting is whatever the
          ' loaded columns hold.
          Me.RepSys.AddText(620, 795, CurY + 2, rw("AMOUNT"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 22, rw("COST"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 42, rw("TIMEUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 62, rw("MODUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 82, rw("TOTALUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 102, rw("CLAIMSCOUNT"), "R", "5")
        Else
          ' Anesthesia without cost: five rows, 100 high, with Time Units in place of Total Cost.
          Me.RepSys.AddRectangle(620, 800, CurY, CurY + 100, "1")
          Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
          Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
          Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
          Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
          Me.RepSys.AddLine(725, 725, CurY, CurY + 100, "1")
          Me.RepSys.AddText(625, 790, CurY + 2, "Total Billed", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 22, "Time Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 42, "Mod Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 62, "Total Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 82, "Claims", "L", "4")

          Me.RepSys.AddText(620, 795, CurY + 2, rw("AMOUNT"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 22, rw("TIMEUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 42, rw("MODUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 62, rw("TOTALUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 82, rw("CLAIMSCOUNT"), "R", "5")
        End If

      Else

        ' Cost without anesthesia: five rows, 100 high, with Total Cost in place of Time Units.
        If Params.IsActualCost Then
          Me.RepSys.AddRectangle(620, 800, CurY, CurY + 100, "1")
          Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
          Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
          Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
          Me.RepSys.AddLine(620, 800, CurY + 80, CurY + 80, "1")
          Me.RepSys.AddLine(725, 725, CurY, CurY + 100, "1")
          Me.RepSys.AddText(625, 790, CurY + 2, "Total Billed", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 22, "Total Cost", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 42, "Mod Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 62, "Total Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 82, "Claims", "L", "4")

          Me.RepSys.AddText(620, 795, CurY + 2, rw("AMOUNT"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 22, rw("COST"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 42, rw("MODUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 62, rw("TOTALUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 82, rw("CLAIMSCOUNT"), "R", "5")
        Else
          ' Plain procedures totals: four rows, 80 high, with the first label reading Totals.
          Me.RepSys.AddRectangle(620, 800, CurY, CurY + 80, "1")
          Me.RepSys.AddLine(620, 800, CurY + 20, CurY + 20, "1")
          Me.RepSys.AddLine(620, 800, CurY + 40, CurY + 40, "1")
          Me.RepSys.AddLine(620, 800, CurY + 60, CurY + 60, "1")
          Me.RepSys.AddLine(725, 725, CurY, CurY + 80, "1")
          Me.RepSys.AddText(625, 790, CurY + 2, "Totals", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 22, "Mod Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 42, "Total Units", "L", "4")
          Me.RepSys.AddText(625, 790, CurY + 62, "Claims", "L", "4")

          Me.RepSys.AddText(620, 795, CurY + 2, rw("AMOUNT"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 22, rw("MODUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 42, rw("TOTALUNITS"), "R", "5")
          Me.RepSys.AddText(620, 795, CurY + 62, rw("CLAIMSCOUNT"), "R", "5")
        End If

      End If

      ' Print Procedure Totals
      Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
      ' The per-group procedure table is placed beside the totals box, starting at the same CurY.
      Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
      Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")
      Me.RepSys.AddText(55, 135, CurY + 2, "Procedures", "L", "4")
      Me.RepSys.AddText(145, 195, CurY + 2, "Units", "R", "4")
      Me.RepSys.AddText(205, 255, CurY + 2, "Dollars", "C", "4")
      CurY += 20

      For i As Integer = 0 To Params.Procedures.Count - 1

        ' Per-group figures use IsUsed, Units and Dollars, unlike the summary pages, which use the
        ' Sum fields.
        If Params.Procedures.Item(i).IsUsed Then

          ' Check New Page
          If CurY > 950 Then

            ' Page break within the group's procedure list, reusing the current dataset's
            ' subtitles.
            CurPage += 1
            Me.RepSys.AddPage()
            Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
            Print_TableHeader()

          End If

          Me.RepSys.AddRectangle(50, 260, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(140, 140, CurY, CurY + 20, "1")
          Me.RepSys.AddLine(200, 200, CurY, CurY + 20, "1")

          Me.RepSys.AddText(55, 135, CurY + 2, Params.Procedures.Item(i).Code, "L", "5")
          Me.RepSys.AddText(145, 195, CurY + 2, Params.Procedures.Item(i).Units, "R", "5")
          Me.RepSys.AddText(205, 255, CurY + 2, Params.Procedures.Item(i).Dollars, "R", "5")

          CurY += 20

        End If

      Next i

    Else

      ' Without procedures: three rows with actual cost, otherwise two, spanning x 640 to 800 with
      ' the divider at 720.
      If Params.IsActualCost Then

        Me.RepSys.AddRectangle(640, 800, CurY, CurY + 60, "1")
        Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(640, 800, CurY + 40, CurY + 40, "1")
        Me.RepSys.AddLine(720, 720, CurY, CurY + 60, "1")
        Me.RepSys.AddText(645, 790, CurY + 2, "Total Billed", "L", "4")
        Me.RepSys.AddText(645, 790, CurY + 22, "Total Cost", "L", "4")
        Me.RepSys.AddText(645, 790, CurY + 42, "Claims", "L", "4")

        Me.RepSys.AddText(640, 795, CurY + 2, rw("AMOUNT"), "R", "5")
        Me.RepSys.AddText(640, 795, CurY + 22, rw("COST"), "R", "5")
        Me.RepSys.AddText(640, 795, CurY + 42, rw("CLAIMSCOUNT"), "R", "5")

      Else

        Me.RepSys.AddRectangle(640, 800, CurY, CurY + 40, "1")
        Me.RepSys.AddLine(640, 800, CurY + 20, CurY + 20, "1")
        Me.RepSys.AddLine(720, 720, CurY, CurY + 40, "1")
        Me.RepSys.AddText(645, 790, CurY + 2, "Totals", "L", "4")
        Me.RepSys.AddText(645, 790, CurY + 22, "Claims", "L", "4")

        Me.RepSys.AddText(640, 795, CurY + 2, rw("AMOUNT"), "R", "5")
        Me.RepSys.AddText(640, 795, CurY + 22, rw("CLAIMSCOUNT"), "R", "5")

      End If

    End If

    ' Gap after the block. As in the summaries, only the procedure rows moved CurY, not the totals
    ' box.
    CurY += 50

  End Sub

  ''' <summary>
  ''' Draws the fixed page banner: a box from y 25 to 100, the page number at top right,
  ''' Main.PrintDate at left, and the title with two centred subtitle lines.
  ''' </summary>
  Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal sStr1 As String, ByVal sStr2 As String)

    Me.RepSys.AddRectangle(50, 800, 25, 100, "1")
    Me.RepSys.AddText(650, 790, 35, "Page: " & nPage.ToString(), "R", "2")
    Me.RepSys.AddText(60, 200, 75, Main.PrintDate(), "L", "3")

    Me.RepSys.AddText(200, 700, 30, "Charges", "C", "1") 'Report Type
    Me.RepSys.AddText(200, 700, 55, sStr1, "C", "2")
    Me.RepSys.AddText(200, 700, 75, sStr2, "C", "2")

    ' Content always resumes at y 110, 10 below the banner box. Every caller relies on this reset
    ' after AddPage.
    CurY = 110

  End Sub

  '*** Table Header ***
  Private Sub Print_TableHeader()

    ' The header is 30 high. Two-line labels sit at CurY and CurY + 11, and single-line labels at
    ' CurY + 5.
    Dim nLnHeight As Integer = 30 ' Table Header Line Height

    If Params.IsProcedures Then

      Me.RepSys.AddRectangle(Me.LnX1, Me.LnX10, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX2, Me.LnX2, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX3, Me.LnX3, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX4, Me.LnX4, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX5, Me.LnX5, CurY, CurY + nLnHeight, "1")
      ' The LnX6 line and the Time Units labels appear only with LC_AnesthesiaMinutes. Otherwise
      ' the Primary column runs from 385 to 570.
      If LC_AnesthesiaMinutes Then Me.RepSys.AddLine(Me.LnX6, Me.LnX6, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX7, Me.LnX7, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX8, Me.LnX8, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX9, Me.LnX9, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddText(Me.DnX1, Me.DnX1 + 200, CurY + 5, "File Date", "L", "4")
      Me.RepSys.AddText(Me.DnX2, Me.DnX2 + 200, CurY + 5, "PAN", "L", "4")
      Me.RepSys.AddText(Me.DnX3, Me.LnX4, CurY + 5, "Patient", "L", "4")
      Me.RepSys.AddText(Me.LnX4 + 5, Me.LnX5 - 5, CurY, "Date of", "L", "4")
      Me.RepSys.AddText(Me.LnX4 + 5, Me.LnX5 - 5, CurY + 11, "Service", "L", "4")
      Me.RepSys.AddText(Me.DnX5, Me.LnX6, CurY + 5, "Primary", "L", "4")
      If LC_AnesthesiaMinutes Then
        Me.RepSys.AddText(Me.LnX6 + 5, Me.LnX7 - 5, CurY, "Time", "R", "4")
        Me.RepSys.AddText(Me.LnX6 + 5, Me.LnX7 - 5, CurY + 11, "Units", "R", "4")
      End If
      Me.RepSys.AddText(Me.LnX7 + 5, Me.LnX8 - 5, CurY, "Mod", "R", "4")
      Me.RepSys.AddText(Me.LnX7 + 5, Me.LnX8 - 5, CurY + 11, "Units", "R", "4")
      Me.RepSys.AddText(Me.LnX8 + 5, Me.LnX9 - 5, CurY, "Total", "R", "4")
      Me.RepSys.AddText(Me.LnX8 + 5, Me.LnX9 - 5, CurY + 11, "Units", "R", "4")
      ' Cost mode halves the 660–800 column at 660 + 140/2 = 730. Amount Billed is right-aligned
      ' to 725, the divider is drawn at 730, and Actual Cost spans 735 to 795.
      If Params.IsActualCost Then
        Me.RepSys.AddText(Me.LnX9 - 5, CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2 - 5), CurY + 1, "Amount", "R", "4")
        Me.RepSys.AddText(Me.LnX9 - 5, CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2 - 5), CurY + 11, "Billed", "R", "4")
        Me.RepSys.AddLine(CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2), CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2), CurY, CurY + nLnHeight, "1")
        Me.RepSys.AddText(CInt(Me.DnX9 + (Me.LnX10 - Me.LnX9) / 2), Me.LnX10 - 5, CurY + 1, "Actual", "R", "4")
        Me.RepSys.AddText(CInt(Me.DnX9 + (Me.LnX10 - Me.LnX9) / 2), Me.LnX10 - 5, CurY + 11, "Cost", "R", "4")
      Else
        ' Without cost the single Amount label fills the whole last column, 665 to 795.
        Me.RepSys.AddText(Me.LnX9 + 5, Me.LnX10 - 5, CurY + 5, "Amount", "R", "4")
      End If

    Else

      ' The non-procedures header closes at LnX8 = 800 and has no unit columns.
      Me.RepSys.AddRectangle(Me.LnX1, Me.LnX8, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX2, Me.LnX2, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX3, Me.LnX3, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX4, Me.LnX4, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX5, Me.LnX5, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX6, Me.LnX6, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX7, Me.LnX7, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX8, Me.LnX8, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddText(Me.DnX1, Me.LnX2, CurY + 5, "File Date", "L", "4")
      Me.RepSys.AddText(Me.DnX2, Me.LnX3, CurY + 5, "PAN", "L", "4")
      Me.RepSys.AddText(Me.DnX3, Me.LnX4, CurY + 5, "Patient", "L", "4")
      Me.RepSys.AddText(Me.DnX4, Me.LnX5, CurY, "Date of", "L", "4")
      Me.RepSys.AddText(Me.DnX4, Me.LnX5, CurY + 11, "Service", "L", "4")
      Me.RepSys.AddText(Me.DnX5, Me.LnX6, CurY + 5, "Primary", "L", "4")
      Me.RepSys.AddText(Me.DnX6, Me.LnX7, CurY + 5, "Details", "L", "4")
      If Params.IsActualCost Then
        ' In this layout cost and billed amount share one column, stacked; Print_TableDetails puts
        ' the cost on the first row and the amount on the sub-row.
        Me.RepSys.AddText(Me.DnX7, Me.LnX8 - 5, CurY, "Actual Cost /", "R", "4")
        Me.RepSys.AddText(Me.DnX7, Me.LnX8 - 5, CurY + 11, "Amt. Billed", "R", "4")
      Else
        Me.RepSys.AddText(Me.DnX7, Me.LnX8 - 5, CurY + 5, "Amount", "R", "4")
      End If

    End If

    ' Advances past the 30-high header so detail rows start right below it.
    CurY += nLnHeight

  End Sub

  '*** Table Details ***
  Private Sub Print_TableDetails(ByVal rw As DataRow)

    ' Check New Page
    If CurY > 950 Then

      ' The break happens before the row is drawn, so a row never starts past 950. Headers are
      ' redrawn with the current dataset's subtitles.
      CurPage += 1
      Me.RepSys.AddPage()
      Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
      Print_TableHeader()

    End If

    ' Each detail line is 20 high; the non-procedures branch uses several such lines per data row.
    Dim nLnHeight As Integer = 20 ' Table Details Line Height

    ' Procedures mode draws one 20-high row per data row, with all values on it.
    If Params.IsProcedures Then
      ' Pan Detail
      Me.RepSys.AddRectangle(Me.LnX1, Me.LnX10, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX2, Me.LnX2, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX3, Me.LnX3, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX4, Me.LnX4, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX5, Me.LnX5, CurY, CurY + nLnHeight, "1")
      If LC_AnesthesiaMinutes Then Me.RepSys.AddLine(Me.LnX6, Me.LnX6, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX7, Me.LnX7, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX8, Me.LnX8, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX9, Me.LnX9, CurY, CurY + nLnHeight, "1")
      ' FILEDATE goes through Main.GetDateAsString; the other fields are handed to RepSys as they
      ' come from the row.
      Me.RepSys.AddText(Me.DnX1, Me.LnX2 - 5, CurY + 1, Main.GetDateAsString(rw("FILEDATE")), "L", "5")
      Me.RepSys.AddText(Me.DnX2, Me.LnX3 - 5, CurY + 1, rw("PAN"), "L", "5")
      Me.RepSys.AddText(Me.DnX3, Me.LnX4 - 5, CurY + 1, rw("PATIENT"), "L", "5")
      Me.RepSys.AddText(Me.DnX4, Me.LnX5 - 5, CurY + 1, rw("DOS"), "R", "5")
      ' With anesthesia, PAYER ends at LnX6 and TIMEUNITS fills the next column. Without it, PAYER
      ' stretches to LnX7, matching the header that omits the LnX6 line.
      If LC_AnesthesiaMinutes Then
        Me.RepSys.AddText(Me.DnX5, Me.LnX6 - 5, CurY + 1, rw("PAYER"), "L", "5")
        Me.RepSys.AddText(Me.DnX6, Me.LnX7 - 5, CurY + 1, rw("TIMEUNITS"), "R", "5")
      Else
        Me.RepSys.AddText(Me.DnX5, Me.LnX7 - 5, CurY + 1, rw("PAYER"), "L", "5")
      End If
      Me.RepSys.AddText(Me.DnX7, Me.LnX8 - 5, CurY + 1, rw("MODUNITS"), "R", "5")
      Me.RepSys.AddText(Me.DnX8, Me.LnX9 - 5, CurY + 1, rw("TOTALUNITS"), "R", "5")
      ' Cost mode uses the same 730 midpoint as the header: amount right-aligned to 725, cost
      ' right-aligned to 795.
      If Params.IsActualCost Then
        Me.RepSys.AddText(Me.LnX9 - 5, CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2 - 5), CurY + 1, rw("AMOUNT"), "R", "5")
        Me.RepSys.AddLine(CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2), CInt(Me.LnX9 + (Me.LnX10 - Me.LnX9) / 2), CurY, CurY + nLnHeight, "1")
        Me.RepSys.AddText(CInt(Me.DnX9 + (Me.LnX10 - Me.LnX9) / 2), Me.LnX10 - 5, CurY + 1, rw("COST"), "R", "5")
      Else
        Me.RepSys.AddText(Me.DnX9, Me.LnX10 - 5, CurY + 1, rw("AMOUNT"), "R", "5")
      End If
    Else
      ' Pan Detail
      Me.RepSys.AddRectangle(Me.LnX1, Me.LnX8, CurY, CurY + nLnHeight, "1")
      ' First line of a non-procedures entry: file date, PAN, patient, service date, primary payer
      ' code and diagnoses.
      Me.RepSys.AddLine(Me.LnX2, Me.LnX2, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX3, Me.LnX3, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX4, Me.LnX4, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX5, Me.LnX5, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX6, Me.LnX6, CurY, CurY + nLnHeight, "1")
      Me.RepSys.AddLine(Me.LnX7, Me.LnX7, CurY, CurY + nLnHeight, "1")
      ' These text fields get right bounds of 500 or 800 rather than their column lines, so their
      ' width is not limited by the column grid.
      Me.RepSys.AddText(Me.DnX1, 500, CurY + 1, Main.GetDateAsString(rw("FILEDATE")), "L", "5")
      Me.RepSys.AddText(Me.DnX2, 500, CurY + 1, rw("PAN"), "L", "5")
      Me.RepSys.AddText(Me.DnX3, 500, CurY + 1, rw("PATIENT"), "L", "5")
      Me.RepSys.AddText(Me.DnX4, Me.LnX5 - 5, CurY + 1, rw("DOS"), "R", "5")
      Me.RepSys.AddText(Me.DnX5, 800, CurY + 1, rw("PRICODE"), "L", "5")
      ' The "Diag." label uses the header style and the codes start 30 units further right; the
      ' procedure lines below use the same offset.
      Me.RepSys.AddText(Me.DnX6, 800, CurY + 1, "Diag.", "L", "4")
      Me.RepSys.AddText(Me.DnX6 + 30, 800, CurY + 1, rw("DIAGS"), "L", "5")

      ' Moves to the sub-row. If it ends up past 950, the check below starts a new page, leaving
      ' the first line on the previous page.
      CurY += nLnHeight

      ' Procedures Detail
      Dim f As New Font("COURIER NEW", 10, FontStyle.Regular)
      ' The font is used only to measure how PROCS splits into pieces fitting 300 units, and is
      ' disposed once the pieces are returned.
      Dim arStr As ArrayList = GetArrayStringForPrint(rw("PROCS"), f, 300) 'Return array of strings that fit the column
      f.Dispose()
      Dim nLnHeight2 As Integer = 0

      ' The sub-row is 20 per wrapped line, with at least one line: three pieces give 60, and none
      ' gives 20.
      If arStr.Count > 0 Then
        nLnHeight2 = nLnHeight * arStr.Count
      Else
        nLnHeight2 = nLnHeight
      End If

      ' Check New Page
      If CurY + nLnHeight2 > 950 Then
        ' The whole sub-row is tested against 950, so its wrapped lines stay together on one page.
        CurPage += 1
        Me.RepSys.AddPage()
        Print_PageHeader(CurPage, Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"), Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2"))
        Print_TableHeader()
      End If

      ' The sub-row draws only the LnX4–LnX7 dividers, so the file date, PAN and patient columns
      ' merge into one blank cell.
      Me.RepSys.AddRectangle(Me.LnX1, Me.LnX8, CurY, CurY + nLnHeight2, "1")
      Me.RepSys.AddLine(Me.LnX4, Me.LnX4, CurY, CurY + nLnHeight2, "1")
      Me.RepSys.AddLine(Me.LnX5, Me.LnX5, CurY, CurY + nLnHeight2, "1")
      Me.RepSys.AddLine(Me.LnX6, Me.LnX6, CurY, CurY + nLnHeight2, "1")
      Me.RepSys.AddLine(Me.LnX7, Me.LnX7, CurY, CurY + nLnHeight2, "1")
      ' Place of service and facility are prefixed with "Pos-" and "Fac-" so they can share
      ' columns with the date and payer above.
      Me.RepSys.AddText(Me.DnX4, 800, CurY + 1, "Pos-" & rw("SERVPL"), "L", "5")
      Me.RepSys.AddText(Me.DnX5, 800, CurY + 1, "Fac-" & rw("FACILITY"), "L", "5")
      Me.RepSys.AddText(Me.DnX6, 800, CurY + 1, "Proc.", "L", "4")
      ' The billed amount goes on the sub-row's first line, right-aligned to 795.
      Me.RepSys.AddText(Me.DnX7, 795, CurY + 1, rw("AMOUNT"), "R", "5")
      ' CurY - nLnHeight - 1 puts the cost on the first line above, in the same column, matching
      ' the stacked "Actual Cost / Amt. Billed" header.
      If Params.IsActualCost Then Me.RepSys.AddText(Me.DnX7, 795, CurY - nLnHeight - 1, rw("COST"), "R", "5")
      ' Each wrapped piece gets its own line and moves CurY down 20.
      For i As Integer = 0 To arStr.Count - 1
        Me.RepSys.AddText(Me.DnX6 + 30, 800, CurY + 1, arStr(i), "L", "5")
        CurY += nLnHeight
      Next i

    End If

    ' Final advance. A procedures-mode row moves CurY by 20 in total. A non-procedures entry with
    ' three wrapped pieces moves it 20 + 60 + 20 = 100; with none it moves 20 + 20 = 40.
    CurY += nLnHeight

  End Sub

#End Region ' Basic

#End Region ' Print

#Region " IDisposable "

  ''' <summary>
  ''' Runs the empty disposing overload and tells the GC no finalizer call is needed; RepSys and
  ''' Params are not touched.
  ''' </summary>
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
  ''' <summary>
  ''' Empty; the Overridable hook a derived class can fill.
  ''' </summary>
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
  End Sub

#End Region ' IDisposable

#Region " Private "

  ''' <summary>
  ''' Set once in the constructor. Every print method reads it, and the Print_One methods replace
  ''' its Data.
  ''' </summary>
  Private Params As RptParams
  ''' <summary>
  ''' Created by Print_Init and replaced on each run. Every drawing call goes through it, and
  ''' ShowReport previews it.
  ''' </summary>
  Private RepSys As RepSys

  ''' <summary>
  ''' Incremented just before each AddPage, so it always equals the number of the page being drawn.
  ''' </summary>
  Private CurPage As Integer = 0 ' Current Page Number
  ''' <summary>
  ''' Vertical drawing position. Print_PageHeader sets it to 110, each drawing step adds its own
  ''' height, and values past 950 trigger a new page.
  ''' </summary>
  Private CurY As Integer ' Current Printing Position

  ''' <summary>
  ''' Only LnX1..LnX8 are set outside procedures mode; procedures mode sets all ten.
  ''' </summary>
  Private LnX1 As Integer ' Column Vertical Lines Coordinates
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
  ''' Each DnX is its LnX plus 5. DnX8 and DnX9 are set only in procedures mode.
  ''' </summary>
  Private DnX1 As Integer ' Column Data Coordinates
  Private DnX2 As Integer
  Private DnX3 As Integer
  Private DnX4 As Integer
  Private DnX5 As Integer
  Private DnX6 As Integer
  Private DnX7 As Integer
  Private DnX8 As Integer
  Private DnX9 As Integer

#End Region ' Private

End Class

#End Region ' RptCharges
