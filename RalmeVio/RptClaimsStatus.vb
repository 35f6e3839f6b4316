' Builds a claims status report grouped by provider, patient group or facility. It can produce
' paged drawing commands that RepSys previews, or a ClosedXML workbook saved to a folder the user
' picks. Both paths first let RptClaimsStatusData load claims into the RptParams collections, then
' branch on ReportSelectBy in the same way. When the matching IsAll flag is set, each item gets
' its own claims table, followed by a summary of all items; otherwise only the collection's
' ItemLast is reported. The drawing path shares CurPage, CurY and the column positions set in
' CreateReportImage, and it rewrites Params.ReportTitleProvFullName so each page header shows the
' current group. The Excel path passes a row counter by reference through its Add methods, and
' each method leaves it on the next free row.
Imports ClosedXML.Excel

Public Class RptClaimsStatus
    Implements IDisposable

    ''' <summary>
    ''' Holds both the filters and the loaded data the report is built from. The drawing code also
    ''' writes ReportTitleProvFullName into it, so running a report changes the instance the caller
    ''' passed in.
    ''' </summary>
    Public Class RptParams : Implements IDisposable

        Public RepType As String = "CLAIMSSTATUS"
        Public ReportFrom As Date      'From date
        Public ReportTo As Date        'To date
        Public IsAllClaims As Boolean = False   ' No Date filter
        Public IsRange As Boolean = False       ' So far we do not need a range
        ''' <summary>
        ''' Selects which collection is walked. Providers and PatGroups are tested explicitly, and
        ''' every other value falls through to the Facilities branch, both in CreateReportImage and
        ''' in CreateExcelWorkbook.
        ''' </summary>
        Public ReportSelectBy As Reports.ReportSelectBy = reports.ReportSelectBy.providers
        Public IdProvider As Integer
        Public IdPatGroup As Integer
        Public IsAllProviders As Boolean
        Public IsAllPatGroups As Boolean
        Public IsOpenClaimsOnly As Boolean ' there is another report for Closed Claims
        Public IsNonBilledClaims As Boolean
        Public IsNonPaidClaims As Boolean
        Public VisitTypeFilter As String = ""

        ''' <summary>
        ''' Printed under the title on every drawn page and in every Excel section heading. Nothing
        ''' in this class assigns it, so the caller has to fill it before running the report.
        ''' </summary>
        Public ReportTitleDate As String
        ''' <summary>
        ''' Third line of each drawn page header. Print_One* and Print_All*Sum overwrite it before
        ''' they start a page, so any value the caller sets here is replaced once drawing begins.
        ''' </summary>
        Public ReportTitleProvFullName As String
        ''' <summary>
        ''' Read after LoadData for the Providers branch. It is indexed from 0 to Count - 1 when
        ''' IsAllProviders is set; otherwise only ItemLast is used. The constructor does not create
        ''' it, so it is Nothing until it is filled elsewhere.
        ''' </summary>
        Public Providers As arProviders
        Public ProviderSum As arProviders

        Public PatGroups As arPatGroups
        Public PatGroupsSum As arPatGroups

        Public IdFacility As Integer
        Public IsAllFacilities As Boolean
        Public Facilities As arFacilities
        Public FacilitiesSum As arFacilities

        ''' <summary>
        ''' Defaults to a report over all providers, with no open, non-billed or non-paid
        ''' restriction and both dates set to the current moment. IsAllFacilities and IsAllPatGroups
        ''' stay False, so an all-items facility or group report needs the flag set explicitly.
        ''' </summary>
        Sub New()
            ReportFrom = Now
            ReportTo = Now
            ReportSelectBy = reports.ReportSelectBy.providers
            IsAllProviders = True
            IsAllPatGroups = False
            IsOpenClaimsOnly = False
            IsNonBilledClaims = False
            IsNonPaidClaims = False
            IdProvider = C_ID_ALLPROVIDERS
        End Sub

#Region "IDisposable Support"

        ''' <summary>
        ''' Dispose(disposing) has an empty body, so disposing a RptParams releases nothing and
        ''' leaves its collections as they are.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Set once by the constructor and shared by reference with the caller, so the caller sees
    ''' changes the report makes, such as ReportTitleProvFullName.
    ''' </summary>
    Private Params As RptParams
    ''' <summary>
    ''' Created by Print_Init inside CreateReportImage and used by ShowReport, so RunReport must
    ''' build the image before it previews.
    ''' </summary>
    Private RepSys As RepSys
    ''' <summary>
    ''' Running page number. Every path that starts a page increments it before RepSys.AddPage, so
    ''' the first header shows 1 and each later page shows the next number.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical position of the next row, in page units. Print_PageHeader resets it to 110, and
    ''' each header or row moves it down by its own height: 30 for table headers, 20 for rows.
    ''' </summary>
    Private CurY As Integer
    ''' <summary>
    ''' X positions of the vertical grid lines, computed in CreateReportImage. LnX5 separates Last
    ''' Payer from Last Billed, and LnX56 separates Last Billed from Units; LnX56 is drawn only in
    ''' claim tables.
    ''' </summary>
    Private LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7, LnX8, LnX9, LnX10, LnX11, LnX56 As Integer
    ''' <summary>
    ''' Left edges for text. Each one sits 5 units right of the matching grid line so the text does
    ''' not touch the border.
    ''' </summary>
    Private DnX1, DnX2, DnX3, DnX4, DnX5, DnX6, DnX7, DnX8, DnX9, DnX10, DnX56 As Integer

    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub

    ''' <summary>
    ''' Stops quietly when loading fails. In that case CreateReportImage has already removed the
    ''' wait indicator; on success, ShowReport removes it.
    ''' </summary>
    Public Sub RunReport()
        If Not CreateReportImage() Then Exit Sub
        ShowReport()
    End Sub

    ''' <summary>
    ''' Loads the data on its own, separately from RunReport, so each export runs a fresh load into
    ''' Params. WaitShow runs before the Try, and the Finally removes the indicator on every exit: a
    ''' failed load, a cancelled folder dialog, a failed Excel launch or success.
    ''' </summary>
    Public Sub ExportToExcel()
        WaitShow()

        Try
            Dim oReport As New RptClaimsStatusData(Params)
            If Not oReport.LoadData() Then Exit Sub
            ' The workbook is fully built before the user picks a folder, so cancelling the dialog
            ' throws away a finished workbook. The Using blocks dispose the workbook and the
            ' dialog on any exit.
            Using xlWorkbook As XLWorkbook = CreateExcelWorkbook()
                Using FolderBrowserDialog1 As New FolderBrowserDialog
                    If Not (FolderBrowserDialog1.ShowDialog = DialogResult.OK) Then Exit Sub

                    ' The leading backslash joins the name to SelectedPath. The name carries a
                    ' timestamp down to the second, and hh in the pattern gives the hour on a
                    ' 12-hour clock.
                    Dim title As String = "\claim_status_report_" & Microsoft.VisualBasic.Now.ToString("dd_MM_yyyy_hh_mm_ss") & ".xlsx"
                    Dim fileName = FolderBrowserDialog1.SelectedPath & title
                    xlWorkbook.SaveAs(fileName)

                    Try
                        ' The path is wrapped in double quotes so a folder name with spaces
                        ' reaches Excel as one argument. If Excel cannot be started, the user is
                        ' told where the file was saved, and the file stays on disk.
                        System.Diagnostics.Process.Start("excel.exe", """" & fileName & """")
                    Catch x As Exception
                        MsgBox("Report generated at :" & vbCrLf & fileName)
                        Exit Sub
                    End Try
                End Using
            End Using 'workbook

        Finally
            WaitDelete()

        End Try
    End Sub

    ''' <summary>
    ''' Puts every section on one sheet, each below the last, sharing one row counter. The branching
    ''' matches CreateReportImage: per-item sections plus a summary when the IsAll flag is set,
    ''' otherwise only ItemLast. The caller owns the returned workbook and disposes it.
    ''' </summary>
    Private Function CreateExcelWorkbook() As XLWorkbook
        Dim xlWorkbook As New XLWorkbook
        Dim xlWorksheet As IXLWorksheet = xlWorkbook.Worksheets.Add("Claim Status")
        Dim row As Integer = 1

        xlWorksheet.Style.Font.FontName = "Arial"
        xlWorksheet.Style.Font.FontSize = 9

        If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
            If Params.IsAllProviders Then
                For i As Integer = 0 To Params.Providers.Count - 1
                    AddClaimsSection(xlWorksheet, row, Params.Providers(i).GetFullTitle(), Params.Providers(i).Claims)
                Next
                AddProviderSummarySection(xlWorksheet, row)
            Else
                AddClaimsSection(xlWorksheet, row, Params.Providers.ItemLast.GetFullTitle(), Params.Providers.ItemLast.Claims)
            End If
        ElseIf Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then
            If Params.IsAllPatGroups Then
                For i As Integer = 0 To Params.PatGroups.Count - 1
                    ' Group and facility section titles are built here from the trimmed Code and
                    ' Name. Provider titles and all summary rows use GetFullTitle instead.
                    AddClaimsSection(xlWorksheet, row, "Group: " & Params.PatGroups(i).Code.Trim & " " & Params.PatGroups(i).Name.Trim,
                        Params.PatGroups(i).Claims)
                Next
                AddPatGroupSummarySection(xlWorksheet, row)
            Else
                AddClaimsSection(xlWorksheet, row, "Group: " & Params.PatGroups.ItemLast.Code.Trim & " " & Params.PatGroups.ItemLast.Name.Trim,
                     Params.PatGroups.ItemLast.Claims)
            End If
        Else
            If Params.IsAllFacilities Then
                For i As Integer = 0 To Params.Facilities.Count - 1
                    AddClaimsSection(xlWorksheet, row, "Facility: " & Params.Facilities(i).Code.Trim & " " & Params.Facilities(i).Name.Trim,
                        Params.Facilities(i).Claims)
                Next
                AddFacilitySummarySection(xlWorksheet, row)
            Else
                AddClaimsSection(xlWorksheet, row, "Facility: " & Params.Facilities.ItemLast.Code.Trim & " " & Params.Facilities.ItemLast.Name.Trim,
                     Params.Facilities.ItemLast.Claims)
            End If
        End If

        ' Widths are fitted only after all rows exist. Patient (column 3) and Last Payer (column
        ' 4) then get minimum widths of 24 and 14; Math.Max keeps any wider auto-fitted width.
        xlWorksheet.Columns().AdjustToContents()
        xlWorksheet.Column(3).Width = Math.Max(xlWorksheet.Column(3).Width, 24)
        xlWorksheet.Column(4).Width = Math.Max(xlWorksheet.Column(4).Width, 14)

        Return xlWorkbook
    End Function

    ''' <summary>
    ''' Writes three centred lines merged across columns 1 to 11: the title, ReportTitleDate and the
    ''' group title. It then moves row past them and one blank row. Starting at row 1, the lines
    ''' fill rows 1 to 3 and row ends at 5, leaving row 4 empty.
    ''' </summary>
    Private Sub AddReportTitle(ws As IXLWorksheet, ByRef row As Integer, groupTitle As String)
        ws.Range(row, 1, row, 11).Merge().Value = "Claims Status Report"
        ws.Range(row, 1, row, 11).Style.Font.Bold = True
        ws.Range(row, 1, row, 11).Style.Font.FontSize = 14
        ws.Range(row, 1, row, 11).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        row += 1
        ws.Range(row, 1, row, 11).Merge().Value = Params.ReportTitleDate
        ws.Range(row, 1, row, 11).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        row += 1
        ws.Range(row, 1, row, 11).Merge().Value = groupTitle
        ws.Range(row, 1, row, 11).Style.Font.Bold = True
        ws.Range(row, 1, row, 11).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        row += 2
    End Sub

    ''' <summary>
    ''' The eleven headings match the eleven columns that AddClaimRow fills. Adding a column means
    ''' changing this list, AddClaimRow and the width 11 used in every range call, all together.
    ''' </summary>
    Private Sub AddClaimsHeader(ws As IXLWorksheet, ByRef row As Integer)
        Dim headers As String() = {"Date of Service", "PAN", "Patient", "Last Payer", "Last Billed",
                           "Units", "Total Charge", "Paid", "Adj", "Refund", "Balance Due"}
        For i As Integer = 0 To headers.Length - 1
            ws.Cell(row, i + 1).Value = headers(i)
        Next
        StyleHeader(ws.Range(row, 1, row, 11))
        row += 1
    End Sub

    ''' <summary>
    ''' Lays out one block: title lines, header, one row per claim, a total from claims.SumFin, then
    ''' two blank rows. Example: starting at row 1 with 3 claims, the header is at 5, the claims at
    ''' 6 to 8 and the total at 9. Row ends at 12, so the next block starts after blank rows 10 and
    ''' 11. An empty claims list still gets a header and a total.
    ''' </summary>
    Private Sub AddClaimsSection(ByVal ws As IXLWorksheet, ByRef row As Integer, title As String, claims As arClaims)
        AddReportTitle(ws, row, title)
        AddClaimsHeader(ws, row)

        For i As Integer = 0 To claims.Count - 1
            AddClaimRow(ws, row, claims(i))
        Next

        AddClaimsTotalRow(ws, row, claims.SumFin)
        row += 2
    End Sub

    Private Sub AddClaimRow(ws As IXLWorksheet, ByRef row As Integer, claim As arClaims.drClaim)
        ws.Cell(row, 1).Value = claim.DOS
        ' The cell holds a real date value with a month/day/year display format, so Excel can sort
        ' and filter on it.
        ws.Cell(row, 1).Style.DateFormat.Format = "mm/dd/yyyy"

        ws.Cell(row, 2).Value = claim.PAN
        ws.Cell(row, 3).Value = claim.PatientFullName
        ws.Cell(row, 4).Value = claim.LastPayerName

        ' A LastBilledDate equal to #12/30/1899# is treated as no billing date, and the cell is
        ' left empty. Print_TableDetails applies the same test in the drawing path; keep the two
        ' in step.
        If claim.LastBilledDate <> #12/30/1899# Then
            ws.Cell(row, 5).Value = claim.LastBilledDate
            ws.Cell(row, 5).Style.DateFormat.Format = "mm/dd/yyyy"
        End If

        SetNumber(ws.Cell(row, 6), claim.Fin.Units)
        SetMoney(ws.Cell(row, 7), claim.Fin.TotalCharge)
        ' Paid goes through SetPaid, so a zero payment shows either as $0.00 or as an empty cell,
        ' depending on IsZeroAmount. The other money columns always show a value.
        SetPaid(ws.Cell(row, 8), claim.Fin)
        SetMoney(ws.Cell(row, 9), claim.Fin.Adjustment)
        SetMoney(ws.Cell(row, 10), claim.Fin.PaidRefund)
        SetMoney(ws.Cell(row, 11), claim.Fin.Balance)

        StyleDetailRow(ws.Range(row, 1, row, 11))
        row += 1
    End Sub

    ''' <summary>
    ''' Unlike detail rows, the total always writes Paid, so a zero total shows $0.00. Columns 1 to
    ''' 5 are merged, and the label is right-aligned against the Units column.
    ''' </summary>
    Private Sub AddClaimsTotalRow(ws As IXLWorksheet, ByRef row As Integer, fin As drFin)
        ws.Range(row, 1, row, 5).Merge().Value = "Total"
        ws.Range(row, 1, row, 5).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right

        SetNumber(ws.Cell(row, 6), fin.Units)
        SetMoney(ws.Cell(row, 7), fin.TotalCharge)
        SetMoney(ws.Cell(row, 8), fin.Paid)
        SetMoney(ws.Cell(row, 9), fin.Adjustment)
        SetMoney(ws.Cell(row, 10), fin.PaidRefund)
        SetMoney(ws.Cell(row, 11), fin.Balance)

        StyleTotalRow(ws.Range(row, 1, row, 11))
        row += 1
    End Sub

    ''' <summary>
    ''' Repeats the three title lines of AddReportTitle, then writes a header row whose first cell
    ''' also carries the group heading. Columns 1 to 5 of that row are merged, so the name column
    ''' spans the date, PAN, patient, payer and billed positions of the claim tables above.
    ''' </summary>
    Private Sub AddSummaryHeader(ws As IXLWorksheet, ByRef row As Integer, groupHeader As String)
        ws.Range(row, 1, row, 11).Merge().Value = "Claims Status Report"
        ws.Range(row, 1, row, 11).Style.Font.Bold = True
        ws.Range(row, 1, row, 11).Style.Font.FontSize = 14
        ws.Range(row, 1, row, 11).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        row += 1
        ws.Range(row, 1, row, 11).Merge().Value = Params.ReportTitleDate
        ws.Range(row, 1, row, 11).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        row += 1
        ws.Range(row, 1, row, 11).Merge().Value = groupHeader
        ws.Range(row, 1, row, 11).Style.Font.Bold = True
        ws.Range(row, 1, row, 11).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        row += 2
        ' Empty strings fill columns 2 to 5 so the numeric headings land in columns 6 to 11, the
        ' same columns the claim tables use.
        Dim headers As String() = {groupHeader, "", "", "", "", "Units", "Total Charge", "Paid", "Adj", "Refund", "Balance Due"}
        For i As Integer = 0 To headers.Length - 1
            ws.Cell(row, i + 1).Value = headers(i)
        Next
        ws.Range(row, 1, row, 5).Merge()
        StyleHeader(ws.Range(row, 1, row, 11))
        row += 1
    End Sub

    ''' <summary>
    ''' SumClaimsFin is called before any summary row or total is written. The total row then reads
    ''' the collection-wide Params.Providers.SumFin, while each provider row reads its own
    ''' Claims.SumFin; keep that order when editing. The section follows the last provider block on
    ''' the same sheet.
    ''' </summary>
    Private Sub AddProviderSummarySection(ws As IXLWorksheet, ByRef row As Integer)
        Params.Providers.SumClaimsFin()
        AddSummaryHeader(ws, row, CS_ALLPROVIDERS)

        For i As Integer = 0 To Params.Providers.Count - 1
            AddSummaryRow(ws, row, Params.Providers(i).GetFullTitle(), Params.Providers(i).Claims.SumFin)
        Next

        AddSummaryTotalRow(ws, row, Params.Providers.SumFin)
    End Sub

    ''' <summary>
    ''' Same layout as AddProviderSummarySection, over patient groups. Row titles here come from
    ''' GetFullTitle, not from the Group: Code Name form used in each group's own section heading.
    ''' </summary>
    Private Sub AddPatGroupSummarySection(ws As IXLWorksheet, ByRef row As Integer)
        Params.PatGroups.SumClaimsFin()
        AddSummaryHeader(ws, row, CS_ALLPATGROUPS)

        For i As Integer = 0 To Params.PatGroups.Count - 1
            AddSummaryRow(ws, row, Params.PatGroups(i).GetFullTitle(), Params.PatGroups(i).Claims.SumFin)
        Next

        AddSummaryTotalRow(ws, row, Params.PatGroups.SumFin)
    End Sub

    ''' <summary>
    ''' Same as the patient-group summary, over facilities, with SumClaimsFin again called before
    ''' the total is read.
    ''' </summary>
    Private Sub AddFacilitySummarySection(ws As IXLWorksheet, ByRef row As Integer)
        Params.Facilities.SumClaimsFin()
        AddSummaryHeader(ws, row, CS_ALLFACILITIES)

        For i As Integer = 0 To Params.Facilities.Count - 1
            AddSummaryRow(ws, row, Params.Facilities(i).GetFullTitle(), Params.Facilities(i).Claims.SumFin)
        Next

        AddSummaryTotalRow(ws, row, Params.Facilities.SumFin)
    End Sub

    ''' <summary>
    ''' One summary line: the item title spans merged columns 1 to 5, and Paid follows the same
    ''' blank-or-zero rule as claim rows through SetPaid.
    ''' </summary>
    Private Sub AddSummaryRow(ws As IXLWorksheet, ByRef row As Integer, title As String, fin As drFin)
        ws.Range(row, 1, row, 5).Merge().Value = title
        SetNumber(ws.Cell(row, 6), fin.Units)
        SetMoney(ws.Cell(row, 7), fin.TotalCharge)
        SetPaid(ws.Cell(row, 8), fin)
        SetMoney(ws.Cell(row, 9), fin.Adjustment)
        SetMoney(ws.Cell(row, 10), fin.PaidRefund)
        SetMoney(ws.Cell(row, 11), fin.Balance)

        StyleDetailRow(ws.Range(row, 1, row, 11))
        row += 1
    End Sub

    Private Sub AddSummaryTotalRow(ws As IXLWorksheet, ByRef row As Integer, fin As drFin)
        ws.Range(row, 1, row, 5).Merge().Value = "Total"
        ws.Range(row, 1, row, 5).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right

        SetNumber(ws.Cell(row, 6), fin.Units)
        SetMoney(ws.Cell(row, 7), fin.TotalCharge)
        SetMoney(ws.Cell(row, 8), fin.Paid)
        SetMoney(ws.Cell(row, 9), fin.Adjustment)
        SetMoney(ws.Cell(row, 10), fin.PaidRefund)
        SetMoney(ws.Cell(row, 11), fin.Balance)

        StyleTotalRow(ws.Range(row, 1, row, 11))
        row += 1
    End Sub

    ''' <summary>
    ''' Writes the value as a number shown with two decimals, so 3 units display as 3.00.
    ''' </summary>
    Private Sub SetNumber(cell As IXLCell, value As Decimal)
        cell.Value = value
        cell.Style.NumberFormat.Format = "0.00"
    End Sub

    ''' <summary>
    ''' Keeps the numeric value in the cell. Positives show as $1,234.50 and negatives in
    ''' parentheses, so -12.5 shows as ($12.50).
    ''' </summary>
    Private Sub SetMoney(cell As IXLCell, value As Decimal)
        cell.Value = value
        cell.Style.NumberFormat.Format = "$#,##0.00;($#,##0.00)"
    End Sub

    ''' <summary>
    ''' Three cases: a nonzero Paid is written as money; a zero Paid shows $0.00 only when
    ''' fin.IsZeroAmount is set; otherwise the cell gets an empty string. The drawn detail rows
    ''' follow the same rule, showing the text 0.00 or nothing.
    ''' </summary>
    Private Sub SetPaid(cell As IXLCell, fin As drFin)
        If fin.Paid <> 0 Then
            SetMoney(cell, fin.Paid)
        ElseIf fin.IsZeroAmount Then
            SetMoney(cell, 0)
        Else
            cell.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Shared by claim headers and summary headers, so a change here restyles both. Thin inner and
    ''' outer borders draw a grid across the whole range.
    ''' </summary>
    Private Sub StyleHeader(range As IXLRange)
        range.Style.Font.Bold = True
        range.Style.Fill.BackgroundColor = XLColor.FromArgb(217, 225, 242)
        range.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
        range.Style.Border.InsideBorder = XLBorderStyleValues.Thin
        range.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
    End Sub

    Private Sub StyleDetailRow(range As IXLRange)
        range.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
        range.Style.Border.InsideBorder = XLBorderStyleValues.Thin
    End Sub

    ''' <summary>
    ''' Gives totals a medium rule on top to set them apart from the details, plus a light grey
    ''' fill. Inner borders are not set here.
    ''' </summary>
    Private Sub StyleTotalRow(range As IXLRange)
        range.Style.Font.Bold = True
        range.Style.Border.TopBorder = XLBorderStyleValues.Medium
        range.Style.Border.BottomBorder = XLBorderStyleValues.Thin
        range.Style.Fill.BackgroundColor = XLColor.FromArgb(242, 242, 242)
    End Sub

    ''' <summary>
    ''' Starts a fresh page for each provider, so two providers never share a page.
    ''' ReportTitleProvFullName is set first because Print_PageHeader prints it, and continuation
    ''' pages opened by Print_TableDetails reuse the same value.
    ''' </summary>
    Private Sub Print_OneProvider(ByVal Provider As arProviders.drProvider)
        Params.ReportTitleProvFullName = Provider.FullName

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeader()

        For nCl As Integer = 0 To Provider.Claims.Count - 1
            Print_TableDetails(Provider.Claims(nCl))
        Next
        Print_TableSum(Provider.Claims.SumFin)
    End Sub

    ''' <summary>
    ''' Same flow as Print_OneProvider. The header line is built from the trimmed Code and Name with
    ''' a Group: prefix.
    ''' </summary>
    Private Sub Print_OnePatGroup(ByVal PatGroup As arPatGroups.drPatGroup)
        Params.ReportTitleProvFullName = "Group: " & PatGroup.Code.Trim & " " & PatGroup.Name.Trim

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeader()

        For nCl As Integer = 0 To PatGroup.Claims.Count - 1
            Print_TableDetails(PatGroup.Claims(nCl))
        Next
        Print_TableSum(PatGroup.Claims.SumFin)
    End Sub

    Private Sub Print_OneFacility(ByVal Facility As arFacilities.drFacility)
        Params.ReportTitleProvFullName = "Facility: " & Facility.Code.Trim & " " & Facility.Name.Trim

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeader()

        For nCl As Integer = 0 To Facility.Claims.Count - 1
            Print_TableDetails(Facility.Claims(nCl))
        Next
        Print_TableSum(Facility.Claims.SumFin)
    End Sub

    ''' <summary>
    ''' Summary pages after all providers: one row per provider and a total. They use
    ''' Print_TableProvHeader, whose layout has no PAN, patient, payer or billed columns.
    ''' </summary>
    Private Sub Print_AllProvidersSum()
        Params.ReportTitleProvFullName = CS_ALLPROVIDERS

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableProvHeader()

        For i As Integer = 0 To Params.Providers.Count - 1
            Print_TableProvDetails(Params.Providers(i))
        Next
        Print_TableProvSum()
    End Sub

    Private Sub Print_AllPatGroupsSum()
        Params.ReportTitleProvFullName = CS_ALLPATGROUPS

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableProvHeader()

        For i As Integer = 0 To Params.PatGroups.Count - 1
            Print_TablePatGroupDetails(Params.PatGroups(i))
        Next
        Print_TablePatGroupSum()
    End Sub

    Private Sub Print_AllFacilitiesSum()
        Params.ReportTitleProvFullName = CS_ALLFACILITIES

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableProvHeader()

        For i As Integer = 0 To Params.Facilities.Count - 1
            Print_TableFacilitiesDetails(Params.Facilities(i))
        Next
        Print_TableFaciliesSum()
    End Sub

    ''' <summary>
    ''' Draws a 30-unit header box with a divider at every column edge. Two-line labels are placed
    ''' at CurY and CurY + 11, and one-line labels at CurY + 5 so they sit near the middle of the
    ''' box. On return, CurY points at the first detail row.
    ''' </summary>
    Private Sub Print_TableHeader()
        Dim DY As Integer = 30
        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX56, LnX56, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(DnX1, LnX2 - 5, CurY, "Date of", "L", "4")
        RepSys.AddText(DnX1, LnX2 - 5, CurY + 11, "Service", "L", "4")

        RepSys.AddText(DnX2, LnX3 - 5, CurY + 5, "PAN", "L", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX4, LnX5 - 5, CurY + 5, "Last Payer", "L", "4")
        RepSys.AddText(LnX5 + 3, LnX56, CurY + 5, "Last Billed", "L", "4")
        ' Units and the amount headings are right-aligned to match the right-aligned numbers
        ' beneath them.
        RepSys.AddText(LnX56, LnX6 - 5, CurY + 5, "Units", "R", "4")

        RepSys.AddText(DnX6, LnX7 - 5, CurY, "Total", "R", "4")
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 11, "Charge", "R", "4")

        RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, "Paid", "R", "4")
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 5, "Adj", "R", "4")
        RepSys.AddText(DnX9, LnX10 - 5, CurY, "Re-", "R", "4")
        RepSys.AddText(DnX9, LnX10 - 5, CurY + 11, "fund", "R", "4")
        RepSys.AddText(DnX10, LnX11 - 5, CurY, "Balance", "R", "4")
        RepSys.AddText(DnX10, LnX11 - 5, CurY + 11, "Due", "R", "4")

        CurY += DY

    End Sub

    ''' <summary>
    ''' Checks for a page break before drawing. After a header, CurY is 110 + 30 = 140 and each row
    ''' adds 20. The row at 940 is still drawn, and the next one, at 960, opens a new page, so 41
    ''' rows fit below a header. On a break the summary header is redrawn, not the claims header.
    ''' </summary>
    Private Sub Print_TableProvDetails(ByVal Provider As arProviders.drProvider)
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableProvHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")

        ' Only dividers from LnX5 rightwards are drawn, so LnX1 to LnX5 forms one cell for the
        ' title. There is no LnX56 line, so Units spans LnX5 to LnX6 here.
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(DnX1, LnX5 - 5, CurY, Provider.GetFullTitle, "L", "5")

        RepSys.AddText(LnX5, LnX6 - 5, CurY, GetMoneyString(Provider.Claims.SumFin.Units), "R", "5")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(Provider.Claims.SumFin.TotalCharge), "R", "5")
        ' Paid follows the claim-row rule: the nonzero amount, or 0.00 when IsZeroAmount is set;
        ' otherwise nothing is drawn in that cell.
        If Provider.Claims.SumFin.Paid <> 0 Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(Provider.Claims.SumFin.Paid, False), "R", "5")
        ElseIf Provider.Claims.SumFin.IsZeroAmount Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, "0.00", "R", "5")
        End If
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(Provider.Claims.SumFin.Adjustment, True), "R", "5")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(Provider.Claims.SumFin.PaidRefund, True), "R", "5")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(Provider.Claims.SumFin.Balance), "R", "5")

        CurY += DY
    End Sub

    ''' <summary>
    ''' Same page-break rule and row layout as Print_TableProvDetails, reading the patient group's
    ''' Claims.SumFin.
    ''' </summary>
    Private Sub Print_TablePatGroupDetails(ByVal PatGroup As arPatGroups.drPatGroup)
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableProvHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")

        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(DnX1, LnX5 - 5, CurY, PatGroup.GetFullTitle, "L", "5")

        RepSys.AddText(LnX5, LnX6 - 5, CurY, GetMoneyString(PatGroup.Claims.SumFin.Units), "R", "5")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(PatGroup.Claims.SumFin.TotalCharge), "R", "5")
        If PatGroup.Claims.SumFin.Paid <> 0 Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(PatGroup.Claims.SumFin.Paid, False), "R", "5")
        ElseIf PatGroup.Claims.SumFin.IsZeroAmount Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, "0.00", "R", "5")
        End If
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(PatGroup.Claims.SumFin.Adjustment, True), "R", "5")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(PatGroup.Claims.SumFin.PaidRefund, True), "R", "5")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(PatGroup.Claims.SumFin.Balance), "R", "5")

        CurY += DY
    End Sub

    ''' <summary>
    ''' Same again for one facility, using its GetFullTitle and Claims.SumFin.
    ''' </summary>
    Private Sub Print_TableFacilitiesDetails(ByVal Facilities As arFacilities.drFacility)
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableProvHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")

        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(DnX1, LnX5 - 5, CurY, Facilities.GetFullTitle, "L", "5")

        RepSys.AddText(LnX5, LnX6 - 5, CurY, GetMoneyString(Facilities.Claims.SumFin.Units), "R", "5")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(Facilities.Claims.SumFin.TotalCharge), "R", "5")
        If Facilities.Claims.SumFin.Paid <> 0 Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(Facilities.Claims.SumFin.Paid, False), "R", "5")
        ElseIf Facilities.Claims.SumFin.IsZeroAmount Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, "0.00", "R", "5")
        End If
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(Facilities.Claims.SumFin.Adjustment, True), "R", "5")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(Facilities.Claims.SumFin.PaidRefund, True), "R", "5")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(Facilities.Claims.SumFin.Balance), "R", "5")

        CurY += DY
    End Sub

    ''' <summary>
    ''' Claim row. On overflow it redraws the page header and the claims header, then draws a full
    ''' grid with every column divider. The Patient text ends at x 290, which is LnX4 (295) less the
    ''' 5-unit margin the other columns compute.
    ''' </summary>
    Private Sub Print_TableDetails(ByVal Claim As arClaims.drClaim)
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX56, LnX56, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        ' The date of service is centred across the whole first column, from LnX1 to LnX2, instead
        ' of starting at DnX1.
        RepSys.AddText(LnX1, LnX2, CurY, GetDateAsString(Claim.DOS), "C", "5")
        RepSys.AddText(DnX2, LnX3, CurY, Claim.PAN, "L", "5")
        RepSys.AddText(DnX3, 290, CurY, Claim.PatientFullName, "L", "5")
        RepSys.AddText(DnX4, LnX5 - 5, CurY, Claim.LastPayerName, "L", "5")
        ' Same no-billing-date test as AddClaimRow in the workbook path.
        If Claim.LastBilledDate = #12/30/1899# Then
            RepSys.AddText(DnX5, LnX56 - 5, CurY, "", "L", "5")
        Else
            RepSys.AddText(DnX5, LnX56 - 5, CurY, GetDateAsString(Claim.LastBilledDate), "L", "5")
        End If


        RepSys.AddText(LnX56, LnX6 - 5, CurY, GetMoneyString(Claim.Fin.Units), "R", "5")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(Claim.Fin.TotalCharge), "R", "5")
        If Claim.Fin.Paid <> 0 Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(Claim.Fin.Paid, False), "R", "5")
        ElseIf Claim.Fin.IsZeroAmount Then
            RepSys.AddText(LnX7, LnX8 - 5, CurY, "0.00", "R", "5")
        End If
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(Claim.Fin.Adjustment, True), "R", "5")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(Claim.Fin.PaidRefund, True), "R", "5")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(Claim.Fin.Balance), "R", "5")

        CurY += DY
    End Sub

    ''' <summary>
    ''' Total under a claims table. On overflow it starts a new page with the claims header so the
    ''' total keeps its column labels. A style-2 line runs along the row's top edge at CurY. Paid is
    ''' always drawn here, unlike in detail rows.
    ''' </summary>
    Private Sub Print_TableSum(ByVal FimSum As drFin)
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(LnX1, LnX5 - 5, CurY, "Total", "R", "4")
        RepSys.AddLine(LnX1, LnX11, CurY, CurY, "2")

        RepSys.AddText(LnX5, LnX6 - 5, CurY, GetMoneyString(FimSum.Units), "R", "4")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(FimSum.TotalCharge), "R", "4")
        RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(FimSum.Paid, True), "R", "4")
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(FimSum.Adjustment, True), "R", "4")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(FimSum.PaidRefund, True), "R", "4")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(FimSum.Balance), "R", "4")

        CurY += DY
    End Sub

    ''' <summary>
    ''' Summary header, with dividers only from LnX5 to LnX11. The first cell's label comes from
    ''' ReportSelectBy, and any value other than Providers or PatGroups is labelled Facilities,
    ''' matching the Else branch that chose the data.
    ''' </summary>
    Private Sub Print_TableProvHeader()
        Dim DY As Integer = 30
        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
            RepSys.AddText(DnX1, LnX5 - 5, CurY + 5, "Provider", "L", "4")
        ElseIf Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then
            RepSys.AddText(DnX1, LnX5 - 5, CurY + 5, "Patient Group", "L", "4")
        Else
            RepSys.AddText(DnX1, LnX5 - 5, CurY + 5, "Facilities", "L", "4")
        End If
        RepSys.AddText(LnX5, LnX6 - 5, CurY + 5, "Units", "R", "4")
        RepSys.AddText(DnX6, LnX7 - 5, CurY, "Total", "R", "4")
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 11, "Charge", "R", "4")
        RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, "Paid", "R", "4")
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 5, "Adj", "R", "4")
        RepSys.AddText(DnX9, LnX10 - 5, CurY, "Re-", "R", "4")
        RepSys.AddText(DnX9, LnX10 - 5, CurY + 11, "fund", "R", "4")
        RepSys.AddText(DnX10, LnX11 - 5, CurY, "Balance", "R", "4")
        RepSys.AddText(DnX10, LnX11 - 5, CurY + 11, "Due", "R", "4")
        CurY += DY
    End Sub

    ''' <summary>
    ''' SumClaimsFin runs before the page-break check and before any Params.Providers.SumFin value
    ''' is read. The text boxes here start 10 units left of each divider and end 1 unit before the
    ''' next. The other two summary totals end 5 units before, so these right-aligned figures sit 4
    ''' units further right.
    ''' </summary>
    Private Sub Print_TableProvSum()
        Params.Providers.SumClaimsFin()
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableProvHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(LnX1, LnX5 - 5, CurY, "Total", "R", "4")
        RepSys.AddLine(LnX1, LnX11, CurY, CurY, "2")

        RepSys.AddText(LnX5 - 10, LnX6 - 1, CurY, GetMoneyString(Params.Providers.SumFin.Units), "R", "4")
        RepSys.AddText(LnX6 - 10, LnX7 - 1, CurY, GetMoneyString(Params.Providers.SumFin.TotalCharge), "R", "4")
        RepSys.AddText(LnX7 - 10, LnX8 - 1, CurY, GetMoneyString(Params.Providers.SumFin.Paid, True), "R", "4")
        RepSys.AddText(LnX8 - 10, LnX9 - 1, CurY, GetMoneyString(Params.Providers.SumFin.Adjustment, True), "R", "4")
        RepSys.AddText(LnX9 - 10, LnX10 - 1, CurY, GetMoneyString(Params.Providers.SumFin.PaidRefund, True), "R", "4")
        RepSys.AddText(LnX10 - 10, LnX11 - 1, CurY, GetMoneyString(Params.Providers.SumFin.Balance), "R", "4")


        CurY += DY
    End Sub

    ''' <summary>
    ''' Same as Print_TableProvSum for patient groups, with each text box running from its divider
    ''' to 5 units before the next.
    ''' </summary>
    Private Sub Print_TablePatGroupSum()
        Params.PatGroups.SumClaimsFin()

        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableProvHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(LnX1, LnX5 - 5, CurY, "Total", "R", "4")
        RepSys.AddLine(LnX1, LnX11, CurY, CurY, "2")

        RepSys.AddText(LnX5, LnX6 - 5, CurY, GetMoneyString(Params.PatGroups.SumFin.Units), "R", "4")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(Params.PatGroups.SumFin.TotalCharge), "R", "4")
        RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(Params.PatGroups.SumFin.Paid, True), "R", "4")
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(Params.PatGroups.SumFin.Adjustment, True), "R", "4")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(Params.PatGroups.SumFin.PaidRefund, True), "R", "4")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(Params.PatGroups.SumFin.Balance), "R", "4")


        CurY += DY
    End Sub

    ''' <summary>
    ''' Facility version of the summary total. SumClaimsFin again runs before
    ''' Params.Facilities.SumFin is read.
    ''' </summary>
    Private Sub Print_TableFaciliesSum()
        Params.Facilities.SumClaimsFin()
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableProvHeader()
        End If
        Dim DY As Integer = 20

        RepSys.AddRectangle(LnX1, LnX11, CurY, CurY + DY, "1")

        RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")
        RepSys.AddLine(LnX11, LnX11, CurY, CurY + DY, "1")

        RepSys.AddText(LnX1, LnX5 - 5, CurY, "Total", "R", "4")
        RepSys.AddLine(LnX1, LnX11, CurY, CurY, "2")

        RepSys.AddText(LnX5, LnX6 - 5, CurY, GetMoneyString(Params.Facilities.SumFin.Units), "R", "4")
        RepSys.AddText(LnX6, LnX7 - 5, CurY, GetMoneyString(Params.Facilities.SumFin.TotalCharge), "R", "4")
        RepSys.AddText(LnX7, LnX8 - 5, CurY, GetMoneyString(Params.Facilities.SumFin.Paid, True), "R", "4")
        RepSys.AddText(LnX8, LnX9 - 5, CurY, GetMoneyString(Params.Facilities.SumFin.Adjustment, True), "R", "4")
        RepSys.AddText(LnX9, LnX10 - 5, CurY, GetMoneyString(Params.Facilities.SumFin.PaidRefund, True), "R", "4")
        RepSys.AddText(LnX10, LnX11 - 5, CurY, GetMoneyString(Params.Facilities.SumFin.Balance), "R", "4")


        CurY += DY
    End Sub

    ''' <summary>
    ''' Draws a fixed header box from x 50 to 800 and y 25 to 100, matching LnX1 and LnX11 so it
    ''' lines up with the tables. The page number goes top right and PrintDate() lower left; the
    ''' title, ReportTitleDate and ReportTitleProvFullName are centred. CurY is set to 110, just
    ''' below the box, where the caller draws the table header next.
    ''' </summary>
    Private Sub Print_PageHeader(ByVal nPage As Integer)

        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Claims Status", "C", "1")
        RepSys.AddText(200, 700, 55, Params.ReportTitleDate, "C", "2")
        RepSys.AddText(200, 700, 75, Params.ReportTitleProvFullName, "C", "2")

        CurY = 110

    End Sub

    ''' <summary>
    ''' Creates a new RepSys each time CreateReportImage runs, replacing any earlier one held by
    ''' this instance.
    ''' </summary>
    Private Sub Print_Init()

        RepSys = New RepSys("Claims Status")

    End Sub

    ''' <summary>
    ''' Sets up the column grid, creates RepSys, loads the data and draws every page. It returns
    ''' False only when LoadData fails, after removing the wait indicator itself; on True the
    ''' indicator stays up for ShowReport to remove.
    ''' </summary>
    Private Function CreateReportImage() As Boolean

        WaitShow()
        ' Column grid in page units, from the left margin at 50: Date 50–105, PAN 105–165, Patient
        ' 165–295, Last Payer 295–375, Last Billed 375–435, Units 435–485, Total Charge 485–555,
        ' Paid 555–625, Adj 625–695, Refund 695–730, Balance Due 730–800. LnX11 is fixed at 800,
        ' so widening any earlier column narrows Balance Due.
        LnX1 = 50
        LnX2 = LnX1 + 55
        LnX3 = LnX2 + 60
        LnX4 = LnX3 + 130
        LnX5 = LnX4 + 80
        LnX56 = LnX5 + 60
        LnX6 = LnX56 + 50
        LnX7 = LnX6 + 70
        LnX8 = LnX7 + 70
        LnX9 = LnX8 + 70
        LnX10 = LnX9 + 35
        LnX11 = 800
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX56 = LnX56 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5
        DnX9 = LnX9 + 5
        DnX10 = LnX10 + 5

        Print_Init()

        ' Data is loaded after RepSys exists but before any drawing. The branches below read the
        ' collections in Params, so those must be filled once LoadData returns True.
        Dim oReport As New RptClaimsStatusData(Params)
        If Not oReport.LoadData() Then
            WaitDelete()
            Return False
        End If

        ' With the IsAll flag, each item gets its own run of pages, followed by the summary pages.
        ' Without it, only ItemLast is drawn and no summary is added.
        If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
            If Params.IsAllProviders Then
                For i As Integer = 0 To Params.Providers.Count - 1
                    Print_OneProvider(Params.Providers(i))
                Next
                Print_AllProvidersSum()
            Else
                Print_OneProvider(Params.Providers.ItemLast)
            End If
        ElseIf Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then
            If Params.IsAllPatGroups Then
                For iGr As Integer = 0 To Params.PatGroups.Count - 1
                    Print_OnePatGroup(Params.PatGroups(iGr))
                Next
                Print_AllPatGroupsSum()
            Else
                Print_OnePatGroup(Params.PatGroups.ItemLast)
            End If
        Else
            If Params.IsAllFacilities Then
                For i As Integer = 0 To Params.Facilities.Count - 1
                    Print_OneFacility(Params.Facilities(i))
                Next
                Print_AllFacilitiesSum()
            Else
                Print_OneFacility(Params.Facilities.ItemLast)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Removes the wait indicator left up by a successful CreateReportImage, then passes the drawn
    ''' pages to RepSys for preview. It always returns True.
    ''' </summary>
    Private Function ShowReport() As Boolean

        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The body is empty, so disposing this report only suppresses finalization and releases
    ''' nothing held in Params or RepSys.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub

#End Region


End Class
