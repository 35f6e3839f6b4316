' Builds and previews a paginated "Payments and Adjustments" report for providers, patient groups
' or facilities. RunReport runs three steps in order. GetProviders shows FrRptPayments over Params
' and saves the choices. CreateReportImage sets the column grid, creates a RepSys and draws one
' section per chosen item, and ShowReport opens the preview. Each section loads a fresh
' RptPaymentsData into Params.Data and prints a page header, a table header, one row per
' transaction and a totals box; choosing all items adds a summary page built from the list's
' summed figures. The drawing methods share RepSys, the page counter CurPage and the vertical
' cursor CurY, so every page must start with AddPage, then Print_PageHeader (which resets CurY to
' 110), then Print_TableHeader.
Option Explicit On
Option Strict On

Imports System.ComponentModel

''' <summary>
''' DesignerCategory("code") makes Visual Studio open this class in the code editor rather than the
''' component designer. Each instance holds one set of parameters, one RepSys page builder and the
''' layout cursor for a run, and its Dispose releases the data set of the last printed section.
''' </summary>
<DesignerCategory("code")> _
Public Class RptPayments
    Implements IDisposable

    ' Report parameters
    Public Class RptParams
        Implements IDisposable
        ''' <summary>
        ''' Fixed default of "PAYMENTS"; the drawing code in this class does not branch on it.
        ''' </summary>
        Public RepType As String = "PAYMENTS"
        ''' <summary>
        ''' Both dates default to today, which gives a one-day range unless the dialog or the saved
        ''' settings supply other dates.
        ''' </summary>
        Public ReportFrom As Date = Date.Today
        Public ReportTo As Date = Date.Today
        ''' <summary>
        ''' Start of the current year, fixed when the parameters object is created.
        ''' </summary>
        Public YTD As New Date(Now.Year, 1, 1)

        ''' <summary>
        ''' Chooses which list drives the run. Every Select Case in this class tests Providers and
        ''' PatGroups and sends any other value to its Case Else, so facilities act as the fallback
        ''' for every value that is not one of those two.
        ''' </summary>
        Public ReportSelectBy As Reports.ReportSelectBy = Reports.ReportSelectBy.Providers
        ''' <summary>
        ''' Defaults to Detail. The drawing code here prints the same detail rows and totals boxes
        ''' whatever this holds.
        ''' </summary>
        Public ReportType As Reports.ReportType = Reports.ReportType.Detail

        ''' <summary>
        ''' Only the flag that matches ReportSelectBy is tested. When it is True, CreateReportImage
        ''' prints a section for every item of that list followed by a summary page; when it is
        ''' False, it prints one section for the list's ItemLast and no summary.
        ''' </summary>
        Public IsAllProviders As Boolean = False
        Public IsAllPatGroups As Boolean = False
        Public IsAllFacilities As Boolean = False

        ''' <summary>
        ''' These start as Main.C_ID_INVALID. The drawing code in this class picks its items from
        ''' the Providers, PatGroups and Facilities lists rather than from these ids.
        ''' </summary>
        Public IdProvider As Integer = Main.C_ID_INVALID
        Public IdPatGroup As Integer = Main.C_ID_INVALID
        Public IdFacility As Integer = Main.C_ID_INVALID

        ''' <summary>
        ''' Switches every totals box and summary page between two layouts: four boxes with
        ''' year-to-date figures, spanning x 50 to 740, or three boxes without them, spanning x 50
        ''' to 570.
        ''' </summary>
        Public IsIncludeYTD As Boolean = False

        ''' <summary>
        ''' Defaults to the stored user setting, which GetProviders writes back after each confirmed
        ''' dialog.
        ''' </summary>
        Public IsFileDate As Boolean = Main.US.LsIsFileDate

        ''' <summary>
        ''' CreateReportImage indexes these lists by position, Count and ItemLast, so the list
        ''' matching ReportSelectBy must be filled before the report is built. Their SumAll methods
        ''' fill SumFin and SumFinYTD, which the summary pages read, and each item's Fin feeds the
        ''' payment-type box of its own section.
        ''' </summary>
        Public Providers As arProviders
        Public PatGroups As arPatGroups
        Public Facilities As arFacilities

        ''' <summary>
        ''' Table indices used by the drawing code: table 1 holds the period totals, table 2 the
        ''' year-to-date totals and table 3 the detail rows. CAPTION supplies the two subtitle
        ''' lines. Each Print_OneProvider call replaces this reference.
        ''' </summary>
        Public Data As RptPaymentsData

        ''' <summary>
        ''' Standard public Dispose: it calls the overridable overload with True and then tells the
        ''' garbage collector not to run a finaliser for this object.
        ''' </summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        ''' <summary>
        ''' Holds nothing of its own to release; the report's Dispose handles Params.Data.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class
    ''' <summary>
    ''' The parameters are loaded from saved settings when the report object is created, before the
    ''' dialog shows them.
    ''' </summary>
    Public Params As RptParams = Main.RP.LoadRptPaymentsParams()

    '--------------------------------------------
    Dim RepSys As RepSys
    ''' <summary>
    ''' Counts pages across the whole run. Every AddPage call in this class is preceded by CurPage
    ''' += 1, so the number printed in each page header matches that page's position in the preview.
    ''' </summary>
    Dim CurPage As Integer
    ''' <summary>
    ''' Vertical drawing position on the current page, growing downward. Print_PageHeader sets it to
    ''' 110, the table header adds 30, each detail row adds 20, and the page-break checks compare it
    ''' with 950 for rows and 850 for the totals box.
    ''' </summary>
    Dim CurY As Integer

    ''' <summary>
    ''' LnX1 to LnX9 are the x positions of the table's nine vertical lines, which bound eight
    ''' columns: file date, PAN, patient, date of service, payer, transaction, type and amount.
    ''' </summary>
    Dim LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7, LnX8, LnX9 As Integer
    ''' <summary>
    ''' DnX1 to DnX8 are the left text edges of those eight columns, each one set 5 units inside its
    ''' column line.
    ''' </summary>
    Dim DnX1, DnX2, DnX3, DnX4, DnX5, DnX6, DnX7, DnX8 As Integer

    '--------------------------------------------------------------
    Public Sub RunReport()
        ' Each step stops the run when it returns False; only a confirmed dialog leads to a built
        ' and previewed report.
        If Not GetProviders() Then Return
        If Not CreateReportImage() Then Return
        ' Runs only after the whole page set has been built, so the preview shows every section
        ' and any summary page together.
        ShowReport()
    End Sub
    '--------------------------------------------
    Private Sub Print_OneProvider(ByVal Provider As arProviders.drProvider, ByVal Group As arPatGroups.drPatGroup, ByVal Facility As arFacilities.drFacility)
        ' A fresh data set is made for every section, so Params.Data only ever holds the section
        ' loaded last. The summary pages read their SUBTITLE1 from it, and Dispose clears only
        ' that one. If the load call returns False, the section is skipped with no page and no
        ' page number used.
        Params.Data = New RptPaymentsData()

        ' Picks the loader by ReportSelectBy. Each loader gets the whole Params and the single
        ' item for this section, and only the argument that matches the selection is passed on.
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers
                If Not Params.Data.LoadProviderData(Params, Provider) Then Return
            Case Reports.ReportSelectBy.PatGroups
                If Not Params.Data.LoadPatGroupData(Params, Group) Then Return
            Case Else
                ' Case Else sends any value other than Providers or PatGroups to the facility
                ' loader, so the Facility argument must be set for every such value.
                If Not Params.Data.LoadFacilityData(Params, Facility) Then Return
        End Select

        '''''''''''''''''''''''''''''''''''''''''
        ' Print payments
        '''''''''''''''''''''''''''''''''''''''''
        CurPage += 1
        ' Every section starts on a new page, even when the previous section's totals box left
        ' room below it, so sections never share a page.
        RepSys.AddPage()
        ' Rows(0) throws if the CAPTION table has no rows, so the data load must always supply one
        ' caption row with SUBTITLE1 and SUBTITLE2.
        Print_PageHeader(CurPage, CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1")), CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2")))
        ' After this call CurY is 140, where the first detail row of the section is drawn.
        Print_TableHeader()

        Dim rw As DataRow
        ' Table 3 holds the transaction lines. If it is empty, the page shows only the headers and
        ' the totals.
        For k As Integer = 0 To Params.Data.Tables(3).Rows.Count - 1
            rw = Params.Data.Tables(3).Rows(k)
            ' Print_TableDetails checks the cursor itself and starts a new page with repeated
            ' headers once CurY passes 950, so this loop needs no paging logic of its own.
            Print_TableDetails(rw)
        Next

        ' Leaves a 10-unit gap between the last transaction row and the totals box.
        CurY += 10
        ' Table 1 row 0 carries the totals for the chosen dates and table 2 row 0 the year-to-date
        ' totals. Print_Totals reads them as rw and rw2.
        Print_Totals(Params.Data.Tables(1).Rows(0), Params.Data.Tables(2).Rows(0), Provider, Group, Facility)

    End Sub
    '--------------------------------------------
    Private Sub Print_AllProvidersSum()

        ' Must run before any SumFin or SumFinYTD value is read, as those are filled by this call.
        Params.Providers.SumAllProviders()

        '''''''''''''''''''''''''''''''''''''''''
        ' Print pages
        '''''''''''''''''''''''''''''''''''''''''
        CurPage += 1
        ' The summary is a page of its own, numbered after the last section page, because CurPage
        ' carries on from the section loop.
        RepSys.AddPage()
        ' The second header line is the CS_ALLPROVIDERS constant instead of a caption from the
        ' data set; the first comes from GetSummarySubtitle.
        Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPROVIDERS)
        ' An empty table header is drawn even though no detail rows follow; it moves CurY down by
        ' 30 before the boxes are placed.
        Print_TableHeader()

        ' After the page header (110) and table header (30), the summary box starts at 150 and
        ' ends at 310.
        CurY += 10

        ' Unlike the section totals box in Print_Totals, this box draws no line at +160; the
        ' rectangle's own bottom edge closes it.
        RepSys.AddRectangle(50, 230, CurY, CurY + 160, "1")
        RepSys.AddLineHor(50, 230, CurY + 20, "1")
        RepSys.AddLineHor(50, 230, CurY + 100, "1")
        RepSys.AddLineHor(50, 230, CurY + 120, "1")
        RepSys.AddLineHor(50, 230, CurY + 140, "1")
        RepSys.AddLineVer(145, CurY + 20, CurY + 160, "1")

        ' Label texts, row offsets and box positions match those in Print_Totals, so a summary
        ' page looks like a section's totals.
        RepSys.AddText(55, 790, CurY + 2, "Totals :", "L", "4")
        RepSys.AddText(55, 790, CurY + 22, "Payments", "L", "4")
        RepSys.AddText(55, 790, CurY + 42, "Co-Pay", "L", "5")
        RepSys.AddText(55, 790, CurY + 62, "Deductible", "L", "5")
        RepSys.AddText(55, 790, CurY + 82, "Adjustments", "L", "4")
        RepSys.AddText(55, 790, CurY + 102, "Refund", "L", "4")
        RepSys.AddText(55, 790, CurY + 122, "Credit Received", "L", "4")
        RepSys.AddText(55, 790, CurY + 142, "Grand Total", "L", "4")

        ' Period figures here come from SumFin as numbers passed through GetMoneyString, whereas a
        ' section's totals box prints the data set's period values as stored, so the two can be
        ' formatted differently.
        RepSys.AddText(150, 225, CurY + 22, GetMoneyString(Params.Providers.SumFin.Paid), "R", "5")
        RepSys.AddText(150, 225, CurY + 42, GetMoneyString(Params.Providers.SumFin.PaidCredit), "R", "5")
        RepSys.AddText(150, 225, CurY + 62, GetMoneyString(Params.Providers.SumFin.PaidDeductible), "R", "5")
        RepSys.AddText(150, 225, CurY + 82, GetMoneyString(Params.Providers.SumFin.Adjustment), "R", "5")
        RepSys.AddText(150, 225, CurY + 102, GetMoneyString(Params.Providers.SumFin.Refund), "R", "5")
        RepSys.AddText(150, 225, CurY + 122, GetMoneyString(Params.Providers.SumFin.CreditReceived), "R", "5")
        ' Grand total = paid + credit received − refund, e.g. 1,000.00 + 50.00 − 25.00 = 1,025.00.
        RepSys.AddText(150, 225, CurY + 142, GetMoneyString(Params.Providers.SumFin.Paid + Params.Providers.SumFin.CreditReceived - Params.Providers.SumFin.Refund), "R", "5")


        ' Same two layouts as in Print_Totals, filled from the provider list's sums instead of
        ' data rows.
        If Params.IsIncludeYTD Then

            RepSys.AddRectangle(400, 570, CurY, CurY + 160, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineHor(400, 570, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 140, "1")
            RepSys.AddLineVer(480, CurY + 20, CurY + 160, "1")

            RepSys.AddText(405, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(405, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(405, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(405, 790, CurY + 122, "Total", "L", "4")
            RepSys.AddText(405, 790, CurY + 142, "YTD Total", "L", "4")

            RepSys.AddText(485, 565, CurY + 22, GetMoneyString(Params.Providers.SumFin.CreditAppliedPayments), "R", "5")
            RepSys.AddText(485, 565, CurY + 42, GetMoneyString(Params.Providers.SumFin.CreditAppliedCoPay), "R", "5")
            ' Sum of the two credit-applied totals, e.g. 80.00 + 20.00 = 100.00.
            RepSys.AddText(485, 565, CurY + 122, GetMoneyString(Params.Providers.SumFin.CreditAppliedPayments + Params.Providers.SumFin.CreditAppliedCoPay), "R", "4")
            ' This is the one line in the credit-applied box that reads SumFinYTD; e.g. 400.00
            ' payments and 60.00 co-pay applied in the year give 460.00.
            RepSys.AddText(485, 565, CurY + 142, GetMoneyString(Params.Providers.SumFinYTD.CreditAppliedPayments + Params.Providers.SumFinYTD.CreditAppliedCoPay), "R", "4")

            ' The payment-type box is 120 tall. Cash, check and credit card share the band from
            ' +20 to +80, then EFT and sales tax each get a row closed by the lines at +80 and
            ' +100.
            RepSys.AddRectangle(570, 740, CurY, CurY + 120, "1")
            RepSys.AddLineHor(570, 740, CurY + 20, "1")
            RepSys.AddLineHor(570, 740, CurY + 80, "1")
            RepSys.AddLineHor(570, 740, CurY + 100, "1")
            RepSys.AddLineVer(650, CurY + 20, CurY + 120, "1")

            ' This heading and the labels below it sit on the row lines themselves, with no 2-unit
            ' offset, unlike the labels in the totals and credit boxes.
            RepSys.AddText(575, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(575, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(575, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(575, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(575, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(575, 790, CurY + 100, "Sales Tax", "L", "4")
            ' This method is called only from the Providers branch of CreateReportImage, so only
            ' the first Case is reached here.
            Select Case Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.Providers.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.Providers.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.Providers.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.Providers.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.Providers.SumFin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.PatGroups.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.PatGroups.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.PatGroups.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.PatGroups.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.PatGroups.SumFin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.Facilities.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.Facilities.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.Facilities.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.Facilities.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.Facilities.SumFin.SalesTax), "R", "5")
            End Select


            ' Drawn after the boxes to its right, the year-to-date box fills x 230 to 400, between
            ' the period totals and the credit-applied box, with its divider at 320.
            RepSys.AddRectangle(230, 400, CurY, CurY + 160, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineHor(230, 400, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 160, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 160, "1")

            RepSys.AddText(235, 790, CurY + 2, "Year To Date Totals:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 62, "Deductible", "L", "5")
            RepSys.AddText(235, 790, CurY + 82, "Adjustments", "L", "4")
            RepSys.AddText(235, 790, CurY + 102, "Refund", "L", "4")
            RepSys.AddText(235, 790, CurY + 122, "Credit Received", "L", "4")
            RepSys.AddText(235, 790, CurY + 142, "Grand Total", "L", "4")

            ' Year-to-date values read SumFinYTD. The grand total below lists its terms in a
            ' different order from the period one, but the sum is the same.
            RepSys.AddText(320, 395, CurY + 22, GetMoneyString(Params.Providers.SumFinYTD.Paid), "R", "5")
            RepSys.AddText(320, 395, CurY + 42, GetMoneyString(Params.Providers.SumFinYTD.PaidCredit), "R", "5")
            RepSys.AddText(320, 395, CurY + 62, GetMoneyString(Params.Providers.SumFinYTD.PaidDeductible), "R", "5")
            RepSys.AddText(320, 395, CurY + 82, GetMoneyString(Params.Providers.SumFinYTD.Adjustment), "R", "5")
            RepSys.AddText(320, 395, CurY + 102, GetMoneyString(Params.Providers.SumFinYTD.Refund), "R", "5")
            RepSys.AddText(320, 395, CurY + 122, GetMoneyString(Params.Providers.SumFinYTD.CreditReceived), "R", "5")
            ' The YTD grand total uses the same rule as the period one: credit received + paid −
            ' refund.
            RepSys.AddText(320, 395, CurY + 142, GetMoneyString(Params.Providers.SumFinYTD.CreditReceived + Params.Providers.SumFinYTD.Paid - Params.Providers.SumFinYTD.Refund), "R", "5")

        Else

            ' Without YTD the credit-applied box takes the 230 to 400 slot and is 140 tall,
            ' because it has no YTD Total row.
            RepSys.AddRectangle(230, 400, CurY, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 140, "1")

            RepSys.AddText(235, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 122, "Total", "L", "4")

            ' The payment-type box moves left into 400 to 570, with its divider at 485 and values
            ' right-aligned between 490 and 565.
            RepSys.AddRectangle(400, 570, CurY, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 80, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineVer(485, CurY + 20, CurY + 120, "1")

            RepSys.AddText(405, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(405, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(405, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(405, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(405, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(405, 790, CurY + 100, "Sales Tax", "L", "4")
            Select Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.Providers.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.Providers.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.Providers.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.Providers.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.Providers.SumFin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.PatGroups.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.PatGroups.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.PatGroups.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.PatGroups.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.PatGroups.SumFin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.Facilities.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.Facilities.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.Facilities.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.Facilities.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.Facilities.SumFin.SalesTax), "R", "5")
            End Select

        End If

        ' Moves the cursor past the boxes. Nothing else is drawn after a summary page, because it
        ' is the last call in its branch of CreateReportImage.
        CurY += 130
    End Sub
    '--------------------------------------------
    Private Sub Print_AllPatGroupsSum()

        ' Must run before any PatGroups SumFin or SumFinYTD value is read below.
        Params.PatGroups.SumAllPatGroups()

        '''''''''''''''''''''''''''''''''''''''''
        ' Print pages
        '''''''''''''''''''''''''''''''''''''''''
        CurPage += 1
        ' Summary pages use the same sequence as a section page: count the page, add it, then draw
        ' the page header and the table header.
        RepSys.AddPage()
        ' CS_ALLPATGROUPS replaces the second caption line. The first comes from the last
        ' section's data set through GetSummarySubtitle.
        Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLPATGROUPS)
        Print_TableHeader()

        CurY += 10

        ' Layout matches the provider summary box for box, with PatGroups sums in place of
        ' Providers sums.
        RepSys.AddRectangle(50, 230, CurY, CurY + 160, "1")
        RepSys.AddLineHor(50, 230, CurY + 20, "1")
        RepSys.AddLineHor(50, 230, CurY + 100, "1")
        RepSys.AddLineHor(50, 230, CurY + 120, "1")
        RepSys.AddLineHor(50, 230, CurY + 140, "1")
        RepSys.AddLineVer(145, CurY + 20, CurY + 160, "1")

        RepSys.AddText(55, 790, CurY + 2, "Totals :", "L", "4")
        RepSys.AddText(55, 790, CurY + 22, "Payments", "L", "4")
        RepSys.AddText(55, 790, CurY + 42, "Co-Pay", "L", "5")
        RepSys.AddText(55, 790, CurY + 62, "Deductible", "L", "5")
        RepSys.AddText(55, 790, CurY + 82, "Adjustments", "L", "4")
        RepSys.AddText(55, 790, CurY + 102, "Refund", "L", "4")
        RepSys.AddText(55, 790, CurY + 122, "Credit Received", "L", "4")
        RepSys.AddText(55, 790, CurY + 142, "Grand Total", "L", "4")

        RepSys.AddText(150, 225, CurY + 22, GetMoneyString(Params.PatGroups.SumFin.Paid), "R", "5")
        RepSys.AddText(150, 225, CurY + 42, GetMoneyString(Params.PatGroups.SumFin.PaidCredit), "R", "5")
        RepSys.AddText(150, 225, CurY + 62, GetMoneyString(Params.PatGroups.SumFin.PaidDeductible), "R", "5")
        RepSys.AddText(150, 225, CurY + 82, GetMoneyString(Params.PatGroups.SumFin.Adjustment), "R", "5")
        RepSys.AddText(150, 225, CurY + 102, GetMoneyString(Params.PatGroups.SumFin.Refund), "R", "5")
        RepSys.AddText(150, 225, CurY + 122, GetMoneyString(Params.PatGroups.SumFin.CreditReceived), "R", "5")
        ' Grand total = paid + credit received − refund, as on the provider summary.
        RepSys.AddText(150, 225, CurY + 142, GetMoneyString(Params.PatGroups.SumFin.Paid + Params.PatGroups.SumFin.CreditReceived - Params.PatGroups.SumFin.Refund), "R", "5")

        ' IsIncludeYTD chooses between the same four-box and three-box layouts used in
        ' Print_Totals.
        If Params.IsIncludeYTD Then

            RepSys.AddRectangle(400, 570, CurY, CurY + 160, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineHor(400, 570, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 140, "1")
            RepSys.AddLineVer(480, CurY + 20, CurY + 160, "1")

            RepSys.AddText(405, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(405, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(405, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(405, 790, CurY + 122, "Total", "L", "4")
            RepSys.AddText(405, 790, CurY + 142, "YTD Total", "L", "4")

            RepSys.AddText(485, 565, CurY + 22, GetMoneyString(Params.PatGroups.SumFin.CreditAppliedPayments), "R", "5")
            RepSys.AddText(485, 565, CurY + 42, GetMoneyString(Params.PatGroups.SumFin.CreditAppliedCoPay), "R", "5")
            RepSys.AddText(485, 565, CurY + 122, GetMoneyString(Params.PatGroups.SumFin.CreditAppliedPayments + Params.PatGroups.SumFin.CreditAppliedCoPay), "R", "4")
            ' YTD credit applied is the sum of the two year-to-date parts, e.g. 250.00 payments +
            ' 75.00 co-pay = 325.00.
            RepSys.AddText(485, 565, CurY + 142, GetMoneyString(Params.PatGroups.SumFinYTD.CreditAppliedPayments + Params.PatGroups.SumFinYTD.CreditAppliedCoPay), "R", "4")

            RepSys.AddRectangle(570, 740, CurY, CurY + 120, "1")
            RepSys.AddLineHor(570, 740, CurY + 20, "1")
            RepSys.AddLineHor(570, 740, CurY + 80, "1")
            RepSys.AddLineHor(570, 740, CurY + 100, "1")
            RepSys.AddLineVer(650, CurY + 20, CurY + 120, "1")

            RepSys.AddText(575, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(575, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(575, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(575, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(575, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(575, 790, CurY + 100, "Sales Tax", "L", "4")
            ' This method is called only from the PatGroups branch of CreateReportImage, so the
            ' second Case is the one reached here.
            Select Case Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.Providers.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.Providers.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.Providers.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.Providers.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.Providers.SumFin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.PatGroups.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.PatGroups.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.PatGroups.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.PatGroups.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.PatGroups.SumFin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.Facilities.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.Facilities.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.Facilities.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.Facilities.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.Facilities.SumFin.SalesTax), "R", "5")
            End Select


            RepSys.AddRectangle(230, 400, CurY, CurY + 160, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineHor(230, 400, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 160, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 160, "1")

            RepSys.AddText(235, 790, CurY + 2, "Year To Date Totals:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 62, "Deductible", "L", "5")
            RepSys.AddText(235, 790, CurY + 82, "Adjustments", "L", "4")
            RepSys.AddText(235, 790, CurY + 102, "Refund", "L", "4")
            RepSys.AddText(235, 790, CurY + 122, "Credit Received", "L", "4")
            RepSys.AddText(235, 790, CurY + 142, "Grand Total", "L", "4")

            RepSys.AddText(320, 395, CurY + 22, GetMoneyString(Params.PatGroups.SumFinYTD.Paid), "R", "5")
            RepSys.AddText(320, 395, CurY + 42, GetMoneyString(Params.PatGroups.SumFinYTD.PaidCredit), "R", "5")
            RepSys.AddText(320, 395, CurY + 62, GetMoneyString(Params.PatGroups.SumFinYTD.PaidDeductible), "R", "5")
            RepSys.AddText(320, 395, CurY + 82, GetMoneyString(Params.PatGroups.SumFinYTD.Adjustment), "R", "5")
            RepSys.AddText(320, 395, CurY + 102, GetMoneyString(Params.PatGroups.SumFinYTD.Refund), "R", "5")
            RepSys.AddText(320, 395, CurY + 122, GetMoneyString(Params.PatGroups.SumFinYTD.CreditReceived), "R", "5")
            ' YTD grand total, e.g. 900.00 credit received + 5,000.00 paid − 200.00 refund =
            ' 5,700.00.
            RepSys.AddText(320, 395, CurY + 142, GetMoneyString(Params.PatGroups.SumFinYTD.CreditReceived + Params.PatGroups.SumFinYTD.Paid - Params.PatGroups.SumFinYTD.Refund), "R", "5")

        Else

            ' Three-box layout: credit applied at 230 to 400 and payment types at 400 to 570,
            ' leaving the space right of 570 empty.
            RepSys.AddRectangle(230, 400, CurY, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 140, "1")

            RepSys.AddText(235, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 122, "Total", "L", "4")

            RepSys.AddRectangle(400, 570, CurY, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 80, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineVer(485, CurY + 20, CurY + 120, "1")

            RepSys.AddText(405, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(405, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(405, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(405, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(405, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(405, 790, CurY + 100, "Sales Tax", "L", "4")
            Select Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.Providers.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.Providers.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.Providers.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.Providers.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.Providers.SumFin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.PatGroups.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.PatGroups.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.PatGroups.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.PatGroups.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.PatGroups.SumFin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.Facilities.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.Facilities.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.Facilities.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.Facilities.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.Facilities.SumFin.SalesTax), "R", "5")
            End Select

        End If

        ' CurY ends 130 lower. Nothing reads it again before the preview, since this summary ends
        ' the run.
        CurY += 130
    End Sub
    ''' <summary>
    ''' Facility counterpart of the provider and patient-group summaries; CreateReportImage calls it
    ''' after the facility loop only when IsAllFacilities is set.
    ''' </summary>
    Private Sub Print_AllFacilitiesSum()

        ' Must run before any Facilities SumFin or SumFinYTD value is read below.
        Params.Facilities.SumAllFacilities()

        '''''''''''''''''''''''''''''''''''''''''
        ' Print pages
        '''''''''''''''''''''''''''''''''''''''''
        CurPage += 1
        ' A new page keeps the summary apart from the last facility section, whose totals box may
        ' still leave space on its page.
        RepSys.AddPage()
        ' CS_ALLFACILITIES fills the second caption line, under the subtitle taken from the last
        ' facility section loaded.
        Print_PageHeader(CurPage, GetSummarySubtitle(), CS_ALLFACILITIES)
        Print_TableHeader()

        CurY += 10

        RepSys.AddRectangle(50, 230, CurY, CurY + 160, "1")
        RepSys.AddLineHor(50, 230, CurY + 20, "1")
        RepSys.AddLineHor(50, 230, CurY + 100, "1")
        RepSys.AddLineHor(50, 230, CurY + 120, "1")
        RepSys.AddLineHor(50, 230, CurY + 140, "1")
        RepSys.AddLineVer(145, CurY + 20, CurY + 160, "1")

        RepSys.AddText(55, 790, CurY + 2, "Totals :", "L", "4")
        RepSys.AddText(55, 790, CurY + 22, "Payments", "L", "4")
        RepSys.AddText(55, 790, CurY + 42, "Co-Pay", "L", "5")
        RepSys.AddText(55, 790, CurY + 62, "Deductible", "L", "5")
        RepSys.AddText(55, 790, CurY + 82, "Adjustments", "L", "4")
        RepSys.AddText(55, 790, CurY + 102, "Refund", "L", "4")
        RepSys.AddText(55, 790, CurY + 122, "Credit Received", "L", "4")
        RepSys.AddText(55, 790, CurY + 142, "Grand Total", "L", "4")

        ' Each value is a Facilities.SumFin field passed through GetMoneyString, so the whole page
        ' uses one money format.
        RepSys.AddText(150, 225, CurY + 22, GetMoneyString(Params.Facilities.SumFin.Paid), "R", "5")
        RepSys.AddText(150, 225, CurY + 42, GetMoneyString(Params.Facilities.SumFin.PaidCredit), "R", "5")
        RepSys.AddText(150, 225, CurY + 62, GetMoneyString(Params.Facilities.SumFin.PaidDeductible), "R", "5")
        RepSys.AddText(150, 225, CurY + 82, GetMoneyString(Params.Facilities.SumFin.Adjustment), "R", "5")
        RepSys.AddText(150, 225, CurY + 102, GetMoneyString(Params.Facilities.SumFin.Refund), "R", "5")
        RepSys.AddText(150, 225, CurY + 122, GetMoneyString(Params.Facilities.SumFin.CreditReceived), "R", "5")
        ' Grand total = paid + credit received − refund, as on the provider summary.
        RepSys.AddText(150, 225, CurY + 142, GetMoneyString(Params.Facilities.SumFin.Paid + Params.Facilities.SumFin.CreditReceived - Params.Facilities.SumFin.Refund), "R", "5")

        If Params.IsIncludeYTD Then

            RepSys.AddRectangle(400, 570, CurY, CurY + 160, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineHor(400, 570, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 140, "1")
            RepSys.AddLineVer(480, CurY + 20, CurY + 160, "1")

            RepSys.AddText(405, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(405, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(405, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(405, 790, CurY + 122, "Total", "L", "4")
            RepSys.AddText(405, 790, CurY + 142, "YTD Total", "L", "4")

            RepSys.AddText(485, 565, CurY + 22, GetMoneyString(Params.Facilities.SumFin.CreditAppliedPayments), "R", "5")
            RepSys.AddText(485, 565, CurY + 42, GetMoneyString(Params.Facilities.SumFin.CreditAppliedCoPay), "R", "5")
            RepSys.AddText(485, 565, CurY + 122, GetMoneyString(Params.Facilities.SumFin.CreditAppliedPayments + Params.Facilities.SumFin.CreditAppliedCoPay), "R", "4")
            RepSys.AddText(485, 565, CurY + 142, GetMoneyString(Params.Facilities.SumFinYTD.CreditAppliedPayments + Params.Facilities.SumFinYTD.CreditAppliedCoPay), "R", "4")

            RepSys.AddRectangle(570, 740, CurY, CurY + 120, "1")
            RepSys.AddLineHor(570, 740, CurY + 20, "1")
            RepSys.AddLineHor(570, 740, CurY + 80, "1")
            RepSys.AddLineHor(570, 740, CurY + 100, "1")
            RepSys.AddLineVer(650, CurY + 20, CurY + 120, "1")

            RepSys.AddText(575, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(575, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(575, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(575, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(575, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(575, 790, CurY + 100, "Sales Tax", "L", "4")
            ' Only the Case Else branch is reached here, because this method runs only when
            ' ReportSelectBy is neither Providers nor PatGroups.
            Select Case Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.Providers.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.Providers.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.Providers.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.Providers.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.Providers.SumFin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.PatGroups.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.PatGroups.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.PatGroups.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.PatGroups.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.PatGroups.SumFin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Params.Facilities.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Params.Facilities.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Params.Facilities.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Params.Facilities.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Params.Facilities.SumFin.SalesTax), "R", "5")
            End Select


            RepSys.AddRectangle(230, 400, CurY, CurY + 160, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineHor(230, 400, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 160, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 160, "1")

            RepSys.AddText(235, 790, CurY + 2, "Year To Date Totals:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 62, "Deductible", "L", "5")
            RepSys.AddText(235, 790, CurY + 82, "Adjustments", "L", "4")
            RepSys.AddText(235, 790, CurY + 102, "Refund", "L", "4")
            RepSys.AddText(235, 790, CurY + 122, "Credit Received", "L", "4")
            RepSys.AddText(235, 790, CurY + 142, "Grand Total", "L", "4")

            RepSys.AddText(320, 395, CurY + 22, GetMoneyString(Params.Facilities.SumFinYTD.Paid), "R", "5")
            RepSys.AddText(320, 395, CurY + 42, GetMoneyString(Params.Facilities.SumFinYTD.PaidCredit), "R", "5")
            RepSys.AddText(320, 395, CurY + 62, GetMoneyString(Params.Facilities.SumFinYTD.PaidDeductible), "R", "5")
            RepSys.AddText(320, 395, CurY + 82, GetMoneyString(Params.Facilities.SumFinYTD.Adjustment), "R", "5")
            RepSys.AddText(320, 395, CurY + 102, GetMoneyString(Params.Facilities.SumFinYTD.Refund), "R", "5")
            RepSys.AddText(320, 395, CurY + 122, GetMoneyString(Params.Facilities.SumFinYTD.CreditReceived), "R", "5")
            ' YTD grand total from the facility sums, e.g. 100.00 credit received + 3,000.00 paid
            ' − 50.00 refund = 3,050.00.
            RepSys.AddText(320, 395, CurY + 142, GetMoneyString(Params.Facilities.SumFinYTD.CreditReceived + Params.Facilities.SumFinYTD.Paid - Params.Facilities.SumFinYTD.Refund), "R", "5")

        Else

            RepSys.AddRectangle(230, 400, CurY, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 140, "1")

            RepSys.AddText(235, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 122, "Total", "L", "4")

            RepSys.AddRectangle(400, 570, CurY, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 80, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineVer(485, CurY + 20, CurY + 120, "1")

            RepSys.AddText(405, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(405, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(405, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(405, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(405, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(405, 790, CurY + 100, "Sales Tax", "L", "4")
            Select Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.Providers.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.Providers.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.Providers.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.Providers.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.Providers.SumFin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.PatGroups.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.PatGroups.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.PatGroups.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.PatGroups.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.PatGroups.SumFin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Params.Facilities.SumFin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Params.Facilities.SumFin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Params.Facilities.SumFin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Params.Facilities.SumFin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Params.Facilities.SumFin.SalesTax), "R", "5")
            End Select

        End If

        ' Final cursor move; the summary is the last thing drawn in the facility branch.
        CurY += 130
    End Sub
    '--------------------------------------------
    Private Function GetSummarySubtitle() As String
        ' When Params.Data is Nothing, as when no section has run, the summary header gets a blank
        ' first subtitle instead of an exception.
        If Params.Data Is Nothing Then Return String.Empty
        ' Otherwise the subtitle comes from whichever section loaded last, so that data set's
        ' CAPTION table must hold a row, or Rows(0) throws.
        Return CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1"))
    End Function
    '--------------------------------------------
    Private Sub Print_Init()
        ' CurPage restarts at 0 so page numbers count from 1 for this run. CurY is set by the
        ' first page header.
        RepSys = New RepSys("Payments and Adjustments")
        CurPage = 0
    End Sub
    '--------------------------------------------
    Private Sub Print_Totals(ByVal rw As DataRow, ByVal rw2 As DataRow, ByVal Provider As arProviders.drProvider, ByVal Group As arPatGroups.drPatGroup, ByVal Facility As arFacilities.drFacility)

        ' The totals box is 160 units tall, so it gets a new page when it would start below 850.
        ' At the limit it spans 850 to 1010, matching the lowest a detail row can reach plus room
        ' for the box. On a new page it sits under an empty table header, starting at 140.
        If CurY > 850 Then
            ' Worked case: 35 rows end at 140 + 35 × 20 = 840, and the 10-unit gap makes 850,
            ' which is not above 850, so the box stays and ends at 1010. With 36 rows the cursor
            ' reaches 870 and the box moves to a new page.
            CurPage += 1
            RepSys.AddPage()
            ' A page break here repeats the section's own subtitles from Params.Data, as a page
            ' break between detail rows does.
            Print_PageHeader(CurPage, CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1")), CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2")))
            Print_TableHeader()
        End If

        ' With YTD on, the boxes sit side by side at x 50–230 (totals), 230–400 (YTD), 400–570
        ' (credit applied) and 570–740 (payment types). With YTD off, the last two shift left into
        ' 230–400 and 400–570.
        RepSys.AddRectangle(50, 230, CurY, CurY + 160, "1")
        ' The lines at +20, +100, +120 and +140 split the box into a heading row, one band of four
        ' rows (payments, co-pay, deductible, adjustments) and single rows for refund, credit
        ' received and grand total. Labels sit 2 units below each 20-unit row top.
        RepSys.AddLineHor(50, 230, CurY + 20, "1")
        RepSys.AddLineHor(50, 230, CurY + 100, "1")
        RepSys.AddLineHor(50, 230, CurY + 120, "1")
        RepSys.AddLineHor(50, 230, CurY + 140, "1")
        RepSys.AddLineHor(50, 230, CurY + 160, "1")
        ' The divider at 145 splits labels from values. Values are right-aligned between 150 and
        ' 225.
        RepSys.AddLineVer(145, CurY + 20, CurY + 160, "1")

        RepSys.AddText(55, 790, CurY + 2, "Totals :", "L", "4")
        RepSys.AddText(55, 790, CurY + 22, "Payments", "L", "4")
        RepSys.AddText(55, 790, CurY + 42, "Co-Pay", "L", "5")
        RepSys.AddText(55, 790, CurY + 62, "Deductible", "L", "5")
        RepSys.AddText(55, 790, CurY + 82, "Adjustments", "L", "4")
        RepSys.AddText(55, 790, CurY + 102, "Refund", "L", "4")
        RepSys.AddText(55, 790, CurY + 122, "Credit Received", "L", "4")
        RepSys.AddText(55, 790, CurY + 142, "Grand Total", "L", "4")

        ' These period totals are printed with CStr, so they appear exactly as the data set stores
        ' them, unlike the YTD column, which goes through GetMoneyString. CStr of a DBNull value
        ' throws, so none of these columns may be null.
        RepSys.AddText(150, 225, CurY + 22, CStr(rw("PAID")), "R", "5")
        RepSys.AddText(150, 225, CurY + 42, CStr(rw("PAIDCOPAY")), "R", "5")
        RepSys.AddText(150, 225, CurY + 62, CStr(rw("PAIDDEDUCTIBLE")), "R", "5")
        RepSys.AddText(150, 225, CurY + 82, CStr(rw("ADJUSTMENT")), "R", "5")
        RepSys.AddText(150, 225, CurY + 102, CStr(rw("REFUND")), "R", "5")
        RepSys.AddText(150, 225, CurY + 122, CStr(rw("CREDITRCVD")), "R", "5")
        ' GRANDTOTAL comes ready-made from the data set rather than being summed here.
        RepSys.AddText(150, 225, CurY + 142, CStr(rw("GRANDTOTAL")), "R", "5")

        ' The period box above is the same in both layouts; only the boxes to its right change
        ' position and content.
        If Params.IsIncludeYTD Then

            ' Credit-applied box at 400 to 570: payments and co-pay sit at +22 and +42 in the band
            ' from +20 to +100, then Total at +122 and YTD Total at +142, with the divider at 480.
            RepSys.AddRectangle(400, 570, CurY, CurY + 160, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineHor(400, 570, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 140, "1")
            RepSys.AddLineVer(480, CurY + 20, CurY + 160, "1")

            RepSys.AddText(405, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(405, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(405, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(405, 790, CurY + 122, "Total", "L", "4")
            RepSys.AddText(405, 790, CurY + 142, "YTD Total", "L", "4")

            ' Credit applied is split into payments (PAIDCREDIT) and co-pay (PAIDCREDITCOPAY).
            ' CDec throws on DBNull, so both must be filled.
            RepSys.AddText(485, 565, CurY + 22, GetMoneyString(CDec(rw("PAIDCREDIT"))), "R", "5")
            RepSys.AddText(485, 565, CurY + 42, GetMoneyString(CDec(rw("PAIDCREDITCOPAY"))), "R", "5")
            ' Total of the two credit-applied values, e.g. 120.00 + 30.00 = 150.00.
            RepSys.AddText(485, 565, CurY + 122, GetMoneyString(CDec(rw("PAIDCREDIT")) + CDec(rw("PAIDCREDITCOPAY"))), "R", "4")
            ' The YTD line adds PAIDCREDIT and PAIDCREDITCOPAY from the year-to-date row.
            RepSys.AddText(485, 565, CurY + 142, GetMoneyString(CDec(rw2("PAIDCREDIT")) + CDec(rw2("PAIDCREDITCOPAY"))), "R", "4")

            ' Payment-type box at 570 to 740 with its divider at 650; its rows are 20 apart from
            ' +20 to +100.
            RepSys.AddRectangle(570, 740, CurY, CurY + 120, "1")
            RepSys.AddLineHor(570, 740, CurY + 20, "1")
            RepSys.AddLineHor(570, 740, CurY + 80, "1")
            RepSys.AddLineHor(570, 740, CurY + 100, "1")
            RepSys.AddLineVer(650, CurY + 20, CurY + 120, "1")

            RepSys.AddText(575, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(575, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(575, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(575, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(575, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(575, 790, CurY + 100, "Sales Tax", "L", "4")
            ' Payment-type totals come from the Fin figures of the item being printed, not from
            ' the data set rows.
            Select Case Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    ' Each payment-type figure is a Fin field of the section's item, formatted by
                    ' GetMoneyString; for example, the cash line shows Provider.Fin.PaidPMCash
                    ' when printing by providers.
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Provider.Fin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Provider.Fin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Provider.Fin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Provider.Fin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Provider.Fin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Group.Fin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Group.Fin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Group.Fin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Group.Fin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Group.Fin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(655, 735, CurY + 20, GetMoneyString(Facility.Fin.PaidPMCash), "R", "5")
                    RepSys.AddText(655, 735, CurY + 40, GetMoneyString(Facility.Fin.PaidPMCheck), "R", "5")
                    RepSys.AddText(655, 735, CurY + 60, GetMoneyString(Facility.Fin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(655, 735, CurY + 80, GetMoneyString(Facility.Fin.PaidPMEFT), "R", "5")
                    RepSys.AddText(655, 735, CurY + 100, GetMoneyString(Facility.Fin.SalesTax), "R", "5")
            End Select


            ' YTD box at 230 to 400, values right-aligned between 320 and 395, all read from rw2
            ' and converted with CDec, so every YTD column must be non-null.
            RepSys.AddRectangle(230, 400, CurY, CurY + 160, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineHor(230, 400, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 160, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 160, "1")

            RepSys.AddText(235, 790, CurY + 2, "Year To Date Totals:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 62, "Deductible", "L", "5")
            RepSys.AddText(235, 790, CurY + 82, "Adjustments", "L", "4")
            RepSys.AddText(235, 790, CurY + 102, "Refund", "L", "4")
            RepSys.AddText(235, 790, CurY + 122, "Credit Received", "L", "4")
            RepSys.AddText(235, 790, CurY + 142, "Grand Total", "L", "4")

            ' rw2 is the year-to-date row, the same one whose PAIDCREDIT feeds the YTD credit
            ' line.
            RepSys.AddText(320, 395, CurY + 22, GetMoneyString(CDec(rw2("PAID"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 42, GetMoneyString(CDec(rw2("PAIDCOPAY"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 62, GetMoneyString(CDec(rw2("PAIDDEDUCTIBLE"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 82, GetMoneyString(CDec(rw2("ADJUSTMENT"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 102, GetMoneyString(CDec(rw2("REFUND"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 122, GetMoneyString(CDec(rw2("CREDITRCVD"))), "R", "5")
            ' Unlike the period GRANDTOTAL, which is printed as stored, the YTD one is converted
            ' with CDec and formatted by GetMoneyString.
            RepSys.AddText(320, 395, CurY + 142, GetMoneyString(CDec(rw2("GRANDTOTAL"))), "R", "5")

        Else

            ' Without YTD the credit-applied box is 140 tall and ends after its Total row, since
            ' there is no YTD Total line.
            RepSys.AddRectangle(230, 400, CurY, CurY + 140, "1")
            RepSys.AddLineHor(230, 400, CurY + 20, "1")
            RepSys.AddLineHor(230, 400, CurY + 100, "1")
            RepSys.AddLineHor(230, 400, CurY + 120, "1")
            RepSys.AddLineVer(320, CurY + 20, CurY + 140, "1")

            RepSys.AddText(235, 790, CurY + 2, "Credit Applied Detail:", "L", "4")
            RepSys.AddText(235, 790, CurY + 22, "Payments", "L", "4")
            RepSys.AddText(235, 790, CurY + 42, "Co-Pay", "L", "5")
            RepSys.AddText(235, 790, CurY + 122, "Total", "L", "4")

            ' Without YTD the credit-applied box moves into the 230 to 400 slot that the YTD box
            ' uses otherwise. Its values go in the column after the divider at 320.
            RepSys.AddText(320, 395, CurY + 22, GetMoneyString(CDec(rw("PAIDCREDIT"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 42, GetMoneyString(CDec(rw("PAIDCREDITCOPAY"))), "R", "5")
            RepSys.AddText(320, 395, CurY + 122, GetMoneyString(CDec(rw("PAIDCREDIT")) + CDec(rw("PAIDCREDITCOPAY"))), "R", "4")

            ' The payment-type box takes the 400 to 570 slot, with its divider at 485 and values
            ' right-aligned between 490 and 565.
            RepSys.AddRectangle(400, 570, CurY, CurY + 120, "1")
            RepSys.AddLineHor(400, 570, CurY + 20, "1")
            RepSys.AddLineHor(400, 570, CurY + 80, "1")
            RepSys.AddLineHor(400, 570, CurY + 100, "1")
            RepSys.AddLineVer(485, CurY + 20, CurY + 120, "1")

            RepSys.AddText(405, 790, CurY, "Payment Type Totals", "L", "4")
            RepSys.AddText(405, 790, CurY + 20, "Cash", "L", "4")
            RepSys.AddText(405, 790, CurY + 40, "Check", "L", "4")
            RepSys.AddText(405, 790, CurY + 60, "Credit Card", "L", "4")
            RepSys.AddText(405, 790, CurY + 80, "EFT", "L", "4")
            RepSys.AddText(405, 790, CurY + 100, "Sales Tax", "L", "4")
            Select Params.ReportSelectBy
                Case Reports.ReportSelectBy.Providers
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Provider.Fin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Provider.Fin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Provider.Fin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Provider.Fin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Provider.Fin.SalesTax), "R", "5")
                Case Reports.ReportSelectBy.PatGroups
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Group.Fin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Group.Fin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Group.Fin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Group.Fin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Group.Fin.SalesTax), "R", "5")
                Case Else
                    RepSys.AddText(490, 565, CurY + 20, GetMoneyString(Facility.Fin.PaidPMCash), "R", "5")
                    RepSys.AddText(490, 565, CurY + 40, GetMoneyString(Facility.Fin.PaidPMCheck), "R", "5")
                    RepSys.AddText(490, 565, CurY + 60, GetMoneyString(Facility.Fin.PaidPMCreditCard), "R", "5")
                    RepSys.AddText(490, 565, CurY + 80, GetMoneyString(Facility.Fin.PaidPMEFT), "R", "5")
                    RepSys.AddText(490, 565, CurY + 100, GetMoneyString(Facility.Fin.SalesTax), "R", "5")
            End Select

        End If

        ' The box spans 160 units, more than this advance. Nothing else is printed below it on the
        ' page, because every section and summary begins with AddPage.
        CurY += 130
    End Sub
    '--------------------------------------------
    Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal sStr1 As String, ByVal sStr2 As String)

        ' The header frame spans y 25 to 100. CurY is set just below it at the end.
        RepSys.AddRectangle(50, 800, 25, 100, "1")

        ' The page number is right-aligned near the top-right corner of the frame. No total page
        ' count is printed, since pages are numbered as they are added.
        RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
        ' The print date sits at the lower left of the frame, on the same line as the second
        ' subtitle.
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")

        ' The title is centred at the top of the frame and uses the same text given to RepSys in
        ' Print_Init.
        RepSys.AddText(200, 700, 30, "Payments and Adjustments", "C", "1")
        ' The two subtitle lines are centred under the title. Callers pass either the two CAPTION
        ' subtitles or, on summary pages, one subtitle and a CS_ALL constant.
        RepSys.AddText(200, 700, 55, sStr1, "C", "2")
        RepSys.AddText(200, 700, 75, sStr2, "C", "2")

        ' Leaves 10 units between the header frame and the table header.
        CurY = 110
    End Sub
    '--------------------------------------------
    Private Sub Print_TableHeader()
        ' The table header row is 30 units tall, room for the two-line "Date of / Service" label.
        Dim n As Integer = 30

        ' The frame spans LnX1 to LnX9, 50 to 800, and CurY to CurY + 30, with a vertical line at
        ' every inner column edge; the LnX9 line falls on the rectangle's right side.
        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX4, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX5, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX6, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX7, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX8, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX9, CurY, CurY + n, "1")

        ' The File Date and PAN labels get a 200-wide text range, wider than their 55- and 70-unit
        ' columns; the other labels are bounded by the next column line.
        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "File Date", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "PAN", "L", "4")

        RepSys.AddText(DnX3, LnX4, CurY + 5, "Patient", "L", "4")

        ' Text range LnX4 + 5 to LnX5 − 5, that is 355 to 400, keeps the label 5 units clear of
        ' both lines of the 55-wide column.
        RepSys.AddText(LnX4 + 5, LnX5 - 5, CurY, "Date of", "L", "4")
        RepSys.AddText(LnX4 + 5, LnX5 - 5, CurY + 11, "Service", "L", "4")

        RepSys.AddText(DnX5, LnX6, CurY + 5, "Payer", "L", "4")

        RepSys.AddText(LnX6 + 5, LnX7 - 5, CurY + 5, "Transaction", "L", "4")
        RepSys.AddText(LnX7 + 5, LnX8 - 5, CurY + 5, "Type of Payment/Adjust.", "L", "4")
        ' Amounts are right-aligned to line up with the right-aligned values in the rows.
        RepSys.AddText(LnX8 + 5, LnX9 - 5, CurY + 5, "Amount", "R", "4")

        ' Leaves CurY at the top of the first row: 140 when the header follows a page header.
        CurY += n
    End Sub
    '--------------------------------------------
    Private Sub Print_TableDetails(ByVal rw As DataRow)

        ' Rows start while CurY is at most 950. A page begins rows at 140 (header 110 + table
        ' header 30), so rows sit at 140, 160 … 940. That gives 41 rows per page, and the last one
        ' ends at 960.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            ' The repeated header on a continuation page uses the same CAPTION subtitles as the
            ' section's first page, so each page shows whose data it holds.
            Print_PageHeader(CurPage, CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE1")), CStr(Params.Data.Tables("CAPTION").Rows(0)("SUBTITLE2")))
            Print_TableHeader()
        End If

        ' Each transaction row is 20 units tall.
        Dim n As Integer = 20

        ' Each row draws its own full-width frame and column lines, so the stacked rows form a
        ' grid continuing below the table header.
        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX4, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX5, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX6, CurY, CurY + n, "1")
        RepSys.AddLineVer(LnX7, CurY, CurY + n, "1")
        ' No line is drawn at LnX9, because the rectangle's right edge is already there.
        RepSys.AddLineVer(LnX8, CurY, CurY + n, "1")

        ' CDate and CStr throw on DBNull, so every detail column must hold a value.
        RepSys.AddText(DnX1, 500, CurY + 1, GetDateAsString(CDate(rw("FILEDATE"))), "L", "5")
        RepSys.AddText(DnX2, 495, CurY + 1, CStr(rw("PAN")), "L", "5")
        RepSys.AddText(DnX3, 500, CurY + 1, CStr(rw("PATIENT")), "L", "5")
        ' The DOS text is bounded by LnX5, so it stays inside its 55-wide column, from 355 to 405.
        RepSys.AddText(DnX4, LnX5, CurY + 1, CStr(rw("DOS")), "L", "5")
        RepSys.AddText(DnX5, 800, CurY + 1, CStr(rw("PAYER")), "L", "5")
        RepSys.AddText(DnX6, 800, CurY + 1, CStr(rw("TRANSACTION")), "L", "5")
        ' The TYPE text is bounded by LnX8, the right edge of its 145-wide column.
        RepSys.AddText(DnX7, LnX8, CurY + 1, CStr(rw("TYPE")), "L", "5")
        ' The amount is printed with CStr, so its format is the one stored in the data set.
        RepSys.AddText(DnX8, 795, CurY + 1, CStr(rw("AMOUNT")), "R", "5")

        CurY += n
    End Sub
    '--------------------------------------------
    Private Function GetProviders() As Boolean

        ' Clears any wait indicator so it does not cover the parameter dialog.
        WaitDelete()

        ' The form gets this report's Params. Everything after OK reads the choices from Params,
        ' so the form must write its settings there.
        Dim frParams As New FrRptPayments(Params)

        ' Anything but OK stops the run. RunReport then builds and shows nothing, and the
        ' parameters are not saved.
        If frParams.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            ' Clears the wait indicator again on the cancel path, so none is left on screen when
            ' the run stops.
            WaitDelete()
            ' The form is disposed on both paths, because a form shown with ShowDialog is not
            ' disposed when it closes.
            frParams.Dispose()
            frParams = Nothing
            Return False
        End If

        ' The wait indicator stays up while the report is built. ShowReport removes it before the
        ' preview opens.
        WaitShow()
        ' Parameters are saved only after OK, so a cancelled dialog keeps the last saved choices.
        Main.RP.SaveRptPaymentsParams(Params)
        ' Stores the file-date option in the user settings, which RptParams reads as its
        ' IsFileDate default on the next run.
        US.LsIsFileDate = Params.IsFileDate

        ' Disposed only after Params has been saved, since the form may still hold references into
        ' it until then.
        frParams.Dispose()
        frParams = Nothing

        ' True lets RunReport go on to CreateReportImage with the saved parameters.
        Return True
    End Function
    '--------------------------------------------
    Private Function CreateReportImage() As Boolean
        ' Column edges across the 50 to 800 page width: 50, 105, 175, 350, 405, 485, 565, 710,
        ' 800. For example, the patient column is 175 wide and the amount column 90. These must be
        ' set before any table header or row is drawn, since the fields start at 0.
        LnX1 = 50
        ' Column widths in order: 55, 70, 175, 55, 80, 80 and 145, after which the last column
        ' runs to LnX9.
        LnX2 = LnX1 + 55
        LnX3 = LnX2 + 70
        LnX4 = LnX3 + 175
        LnX5 = LnX4 + 55
        LnX6 = LnX5 + 80
        LnX7 = LnX6 + 80
        LnX8 = LnX7 + 145
        ' The right edge is fixed at 800 to match the page header rectangle, not built from the
        ' widths above.
        LnX9 = 800

        ' Each text start sits 5 units inside its column line, so text does not touch the border.
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5

        ' RepSys has to exist before the first AddPage in the section loop.
        Print_Init()

        ' Each branch either loops over the whole list and ends with a summary page, or prints one
        ' section with no summary.
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers

                ' The All flag of the selected list alone decides between the loop and a single
                ' section; the flags of the other two lists are not read here.
                If Params.IsAllProviders Then
                    ' With an empty list this loop prints nothing, yet the summary below still
                    ' runs.
                    For k As Integer = 0 To Params.Providers.Count - 1
                        ' Nothing is passed for group and facility. Print_Totals only reads the
                        ' argument that matches ReportSelectBy, so the other two may stay Nothing.
                        Print_OneProvider(Params.Providers(k), Nothing, Nothing)
                    Next
                    ' The summary header reads SUBTITLE1 from the Params.Data the last
                    ' Print_OneProvider call left behind, and has none when the list is empty.
                    Print_AllProvidersSum()
                Else
                    ' When one item is chosen, only ItemLast is printed and no summary page
                    ' follows. The single choice must therefore be the last item of the list.
                    Print_OneProvider(Params.Providers.ItemLast, Nothing, Nothing)
                End If

            Case Reports.ReportSelectBy.PatGroups

                ' Same choice for patient groups: IsAllPatGroups gives one section per group plus
                ' a summary; otherwise only ItemLast is printed.
                If Params.IsAllPatGroups Then
                    For k As Integer = 0 To Params.PatGroups.Count - 1
                        ' Same pattern as providers: only the group argument is read when
                        ' selecting by patient groups.
                        Print_OneProvider(Nothing, Params.PatGroups(k), Nothing)
                    Next
                    ' The summary totals come from SumAllPatGroups on the list, not from the
                    ' sections' data sets.
                    Print_AllPatGroupsSum()
                Else
                    Print_OneProvider(Nothing, Params.PatGroups.ItemLast, Nothing)
                End If

            Case Else

                ' Same choice for facilities, which also covers any ReportSelectBy value other
                ' than Providers and PatGroups.
                If Params.IsAllFacilities Then
                    For k As Integer = 0 To Params.Facilities.Count - 1
                        ' Same pattern as providers: only the facility argument is read when
                        ' selecting by facilities.
                        Print_OneProvider(Nothing, Nothing, Params.Facilities(k))
                    Next
                    ' The facility summary follows the last facility section, on a new page.
                    Print_AllFacilitiesSum()
                Else
                    Print_OneProvider(Nothing, Nothing, Params.Facilities.ItemLast)
                End If

        End Select


        ' Always returns True, so RunReport always goes on to the preview once the dialog is
        ' confirmed.
        Return True
    End Function
    '--------------------------------------------
    Private Function ShowReport() As Boolean

        ' The wait indicator is removed before the preview window opens.
        WaitDelete()
        ' PreviewReport shows the pages RepSys has collected since Print_Init created it.
        RepSys.PreviewReport()

        ' The result is ignored by RunReport, so True carries no extra meaning here.
        Return True
    End Function

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Only the managed data set is released, and only when disposing is True; with False
        ' nothing is done.
        If disposing Then
            ' Only the data set of the last printed section is still referenced here; earlier ones
            ' were replaced in Print_OneProvider.
            If Params.Data IsNot Nothing Then
                ' The detail, YTD, totals and caption tables are emptied before the data set
                ' itself is disposed and released.
                Params.Data.Tables(3).Clear()
                Params.Data.Tables(2).Clear()
                Params.Data.Tables(1).Clear()
                Params.Data.Tables("CAPTION").Clear()
                Params.Data.Dispose()
                ' Setting Data to Nothing makes a second Dispose call skip the cleanup, because of
                ' the IsNot Nothing check above.
                Params.Data = Nothing
            End If
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the garbage collector not to run a finaliser for this object once cleanup has been
        ' done here.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
