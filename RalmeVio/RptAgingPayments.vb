''' <summary>
''' Builds a paginated aging-payments report. For each rendering provider it lists claims with DOS
''' up to the chosen month and spreads each payer's payments into 1–29, 30–59, 60–89 and 90+ day
''' buckets. RunReport calls CreateReportImage, which creates the RepSys drawing surface and calls
''' Print_OneProvider once per provider; ShowReport then previews the result. Per provider,
''' Print_TableDetails fills an arAPClaims list (using GetInsursDays for payer buckets) and prints
''' it, then Print_TableTotal and the insurance-type table follow. All drawing shares CurY as a
''' running vertical cursor and CurPage as the page counter, and Print_PageHeader resets CurY, so it
''' must run before anything else on a new page.
''' </summary>
Public Class RptAgingPayments : Implements IDisposable

    ''' <summary>
    ''' Options chosen by the caller; read for the provider selection and for the report month and
    ''' year.
    ''' </summary>
    Public Params As RptParams

    ''' <summary>
    ''' Drawing surface for the whole report, created in Print_Init; every Print_ method adds pages,
    ''' lines or text to it, so it must exist before Print_OneProvider runs.
    ''' </summary>
    Private RepSys As RepSys
    ''' <summary>
    ''' Incremented before each AddPage and passed to Print_PageHeader; it is not reset between
    ''' providers, so page numbering continues from one provider section to the next.
    ''' </summary>
    Private CurPage As Integer = 0             'Current Page
    ''' <summary>
    ''' Running vertical cursor: Print_PageHeader sets it to 110 and each printed row advances it by
    ''' its height; the page-break checks compare it against 950.
    ''' </summary>
    Private CurY As Integer 'Current Y position

    'Coordinates of table
    Private LnX1 As Integer
    ''' <summary>
    ''' LnX1..LnX9 are the vertical grid lines of the main table, set in Print_OneProvider to 50,
    ''' 110, 270, 350, 470, 550, 630, 710 and 800.
    ''' </summary>
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    Private LnX6 As Integer
    Private LnX7 As Integer
    Private LnX8 As Integer
    Private LnX9 As Integer

    ''' <summary>
    ''' Text start positions, each 5 units right of the matching LnX border so text clears the grid
    ''' line; text is usually bounded by the next border minus 5.
    ''' </summary>
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer
    Private DnX5 As Integer
    Private DnX6 As Integer
    Private DnX7 As Integer
    Private DnX8 As Integer

    ''' <summary>
    ''' Grid of the insurance-type summary table: 50, 230, 320, 410, 500, 590, giving one 180-wide
    ''' type column and four 90-wide bucket columns.
    ''' </summary>
    Private Ln2X1 As Integer
    Private Ln2X2 As Integer
    Private Ln2X3 As Integer
    Private Ln2X4 As Integer
    Private Ln2X5 As Integer
    Private Ln2X6 As Integer

    ''' <summary>
    ''' Text starts for the summary table, again 5 units inside each column border.
    ''' </summary>
    Private Dn2X1 As Integer
    Private Dn2X2 As Integer
    Private Dn2X3 As Integer
    Private Dn2X4 As Integer
    Private Dn2X5 As Integer

    Private SumTotBalance As Decimal
    Private SumBal1Days As Decimal
    Private SumBal30Days As Decimal
    Private SumBal60Days As Decimal
    Private SumBal90Days As Decimal

    ''' <summary>
    ''' Only stores the parameters; RepSys is not created until CreateReportImage calls Print_Init.
    ''' </summary>
    Public Sub New(oParams As RptParams)

        MyBase.New()

        Params = oParams

    End Sub

    ''' <summary>
    ''' Entry point: builds every page, opens the preview, then disposes this object.
    ''' CreateReportImage returns True in every path, so the preview always follows.
    ''' </summary>
    Public Sub RunReport()

        If CreateReportImage() = True Then
            ShowReport()
            Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Lays out one provider's section starting on a fresh page. Every other Print_ method relies
    ''' on the coordinates set here, so this must run first. Claims is created per provider, so
    ''' totals and insurance-type sums never mix providers.
    ''' </summary>
    Private Sub Print_OneProvider(IdProvider As Integer)

        ' Column widths follow from the offsets: 60 and 160 for the patient area, 80 for total,
        ' 120 for payer, then four bucket columns of 80 each. The right edge is fixed at 800.
        LnX1 = 50
        LnX2 = LnX1 + 60
        LnX3 = LnX2 + 160
        LnX4 = LnX3 + 80
        LnX5 = LnX4 + 120
        LnX6 = LnX5 + 80
        LnX7 = LnX6 + 80
        LnX8 = LnX7 + 80
        LnX9 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5

        Ln2X1 = 50
        Ln2X2 = Ln2X1 + 180
        Ln2X3 = Ln2X2 + 90
        Ln2X4 = Ln2X3 + 90
        Ln2X5 = Ln2X4 + 90
        Ln2X6 = Ln2X5 + 90

        Dn2X1 = Ln2X1 + 5
        Dn2X2 = Ln2X2 + 5
        Dn2X3 = Ln2X3 + 5
        Dn2X4 = Ln2X4 + 5
        Dn2X5 = Ln2X5 + 5

        ' Provider row supplies the name shown in the page header on this page and on any
        ' continuation pages.
        Dim rwProvider As DataRow = DM.Phys.GetRowById2(IdProvider)
        Dim Claims As New arAPClaims

        ' The page header must come before the table header because it resets CurY to 110; the
        ' table header then occupies 110–140.
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(rwProvider, CurPage)
        Print_TableHeader()

        ' Details fill Claims and the totals are computed from that list, so these two calls
        ' cannot be swapped.
        Print_TableDetails(IdProvider, rwProvider, Claims)
        Print_TableTotal(IdProvider, Claims)

        ' Leaves a 30-unit gap between the totals block and the insurance-type table. The second
        ' table is skipped entirely when no claim qualified.
        CurY += 30
        If Claims.Count > 0 Then
            Print_Table2Header(rwProvider)
            Print_Table2Details(rwProvider, Claims)
        End If

    End Sub

    ''' <summary>
    ''' Reads the provider's claims up to the report month and keeps the ones that are still
    ''' relevant. It fills Claims with patient, money and payer-bucket data, then prints each claim.
    ''' </summary>
    Private Sub Print_TableDetails(IdProvider As Integer, rwProvider As DataRow, Claims As arAPClaims)

        Dim vData As DataView
        Dim rvData As DataRowView
        Dim i As Integer, iCount As Integer
        Dim IdClaim As Integer
        Dim IdPatient As Integer
        Dim Balance As Decimal
        Dim nDate As Date, nDate1 As Date
        Dim IsOK As Boolean

        ' nDate is the first day of the report month and nDate1 the first day of the next month.
        ' For Month 12 the end bound rolls into January of Year + 1, because New Date(Year, 13, 1)
        ' would throw.
        If Params.Month = 12 Then
            nDate = New Date(Params.Year, 12, 1)
            nDate1 = New Date(Params.Year + 1, 1, 1)
        Else
            nDate = New Date(Params.Year, Params.Month, 1)
            nDate1 = New Date(Params.Year, Params.Month + 1, 1)
        End If

        ' Every claim of this rendering provider with DOS before the next month's start is read,
        ' not only claims from the month itself, so older claims appear too. Sorting by patient
        ' name, then DOS, keeps each patient's claims together in print.
        vData = DM.GetData("select CLAIMS.ID, CLAIMS.FILEDATE, CLAIMS.DOS, CLAIMS.IDPATIENT, CLAIMS.BALANCE, CLAIMS.PAID, CLAIMS.TOTALCHARG, PATIENT1.PAN, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME" +
                           " from CLAIMS, PATIENT1 where CLAIMS.DOS<" +
                           DtoC(nDate1) + " and CLAIMS.IDPATIENT=PATIENT1.ID and CLAIMS.IDRENDPROV=" + IdProvider.ToString() +
                           " order by LASTNAME, FIRSTNAME, DOS ")

        If vData.Count > 0 Then
            For i = 0 To vData.Count - 1
                rvData = vData.Item(i)
                IdClaim = rvData("ID")
                IdPatient = rvData("IDPATIENT")
                Balance = rvData("BALANCE")

                ' Unpaid claims are always kept. A paid claim is kept only if its latest payment
                ' date is on or after nDate, so one settled before the report month drops out; the
                ' 12/30/1899 value counts as no payment date and also drops the claim. Example:
                ' report month March, last payment in February gives excluded, early March gives
                ' kept.
                IsOK = True
                If CBool(rvData("PAID")) Then
                    Dim dPayDate As Date = DM.GetClaimPaymentsDateLatest(IdClaim)
                    If dPayDate = #12/30/1899# Then
                        IsOK = False
                    ElseIf dPayDate >= nDate Then
                        IsOK = True
                    Else
                        IsOK = False
                    End If
                End If

                If IsOK Then

                    ' AddClaim appends an empty entry and ItemLast returns it, so the following
                    ' assignments fill the claim just added.
                    Claims.AddClaim()
                    Claims.ItemLast.PAN = rvData("PAN")
                    Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(rvData)
                    Claims.ItemLast.Total = rvData("TOTALCHARG")
                    Claims.ItemLast.Adj = GetClaimAdj(IdClaim)
                    Claims.ItemLast.Balance = rvData("BALANCE")
                    'here we add payers and fill debts for each payer
                    Claims.ItemLast.Payers = GetInsursDays(IdClaim, rvData("DOS"), IdPatient, Balance)

                End If

            Next

        End If

        ' Printing starts only after all claims are collected, because the same list is needed
        ' again by Print_TableTotal and Print_Table2Details.
        For i = 0 To Claims.Count - 1
            Print_TableDetailsOneClaim(Claims(i), rwProvider)
        Next

        vData.Dispose()
        vData = Nothing

    End Sub

    ''' <summary>
    ''' Draws one claim as three 20-unit rows, 60 units in total. Row 1 holds name and total, row 2
    ''' PAN and adjustment, row 3 balance. Each row shows at most one payer: index 0, 1 and 2
    ''' respectively, so at most three payers per claim appear.
    ''' </summary>
    Private Sub Print_TableDetailsOneClaim(Claim As arAPClaims.drAPClaim, rwProvider As DataRow)

        ' The page break is tested before a claim, never inside one, so a claim starting at CurY
        ' 950 ends at 1010. The break also repeats the column header so the continued table keeps
        ' its labels.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(rwProvider, CurPage)
            Print_TableHeader()
        End If

        Dim h = 20

        'Line 1
        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + h, "1")
        ' Dividers are drawn at LnX3 through LnX8 only; LnX2 gets none, so the name and PAN text
        ' run across the first 220 units.
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + h, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + h, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + h, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + h, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + h, "1")
        RepSys.AddText(DnX1, LnX3 - 5, CurY + 2, Claim.PatientFullName, "L", "5")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Claim.Total.ToString, "R", "5")

        ' Count guards each Item access; a claim with no matching PAYNADJ rows has an empty payer
        ' list and shows only its own cells.
        If Claim.Payers.Count > 0 Then
            RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, Claim.Payers.Item(0).FullName, "L", "5")
            RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(0).Paid_01_29, True), "R", "5")
            RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(0).Paid_30_59, True), "R", "5")
            RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(0).Paid_60_89, True), "R", "5")
            RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(0).Paid_90_XX, True), "R", "5")
        End If
        CurY += h

        'Line 2
        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + h, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + h, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + h, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + h, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + h, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + h, "1")
        RepSys.AddText(DnX1, LnX3 - 5, CurY + 2, "PAN " + Claim.PAN, "L", "5")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, "Adj", "R", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Claim.Adj.ToString, "R", "5")

        If Claim.Payers.Count > 1 Then
            RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, Claim.Payers.Item(1).FullName, "L", "5")
            RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(1).Paid_01_29, True), "R", "5")
            RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(1).Paid_30_59, True), "R", "5")
            RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(1).Paid_60_89, True), "R", "5")
            RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(1).Paid_90_XX, True), "R", "5")
        End If
        CurY += h

        'Line 3
        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + h, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + h, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + h, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + h, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + h, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + h, "1")

        ' A line of style "2" under the third row closes each claim block and separates it from
        ' the next.
        RepSys.AddLine(LnX1, LnX9, CurY + h, CurY + h, "2")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, "Balance", "R", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Claim.Balance.ToString, "R", "5")

        If Claim.Payers.Count > 2 Then
            RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, Claim.Payers.Item(2).FullName, "L", "5")
            RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(2).Paid_01_29, True), "R", "5")
            RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(2).Paid_30_59, True), "R", "5")
            RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(2).Paid_60_89, True), "R", "5")
            RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, GetMoneyString(Claim.Payers.Item(2).Paid_90_XX, True), "R", "5")
        End If
        CurY += h

    End Sub

    ''' <summary>
    ''' Prints the totals block: one full-width row with the bill total and the four bucket sums,
    ''' then two narrower rows for the adjustment and balance totals.
    ''' </summary>
    Private Sub Print_TableTotal(nIdProvider As Integer, Claims As arAPClaims)

        'Line 4
        Claims.SumAll()

        ' The preceding SumAll call must run before the Sum* values below are read.
        Dim h = 20

        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + h, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + h, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + h, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + h, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + h, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + h, "1")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, "Total Bill", "R", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Claims.SumTotal.ToString, "R", "5")
        ' Bucket sums here use plain ToString, unlike the per-claim cells, which go through
        ' GetMoneyString.
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, Claims.SumPaid_01_29.ToString, "R", "5")
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, Claims.SumPaid_30_59.ToString, "R", "5")
        RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, Claims.SumPaid_60_89.ToString, "R", "5")
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, Claims.SumPaid_90_XX.ToString, "R", "5")
        CurY += h

        'Line 5
        RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + h, "1")
        ' The adjustment and balance rows span only LnX1 to LnX4, covering the label and amount
        ' columns.
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, "Total Adj", "R", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Claims.SumAdj.ToString, "R", "5")
        CurY += h

        'Line 7
        RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + h, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, "Total Balance", "R", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Claims.SumBalance.ToString, "R", "5")
        CurY += h

    End Sub

    ''' <summary>
    ''' Prints the caption and column header of the insurance-type table. On a page break only the
    ''' page header is redrawn, not the main table header, because this table carries its own
    ''' header.
    ''' </summary>
    Private Sub Print_Table2Header(rwProvider As DataRow)

        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(rwProvider, CurPage)
        End If

        Dim h = 30

        RepSys.AddText(Ln2X1, Ln2X3 - 5, CurY + 2, "Insurance Type", "L", "4")
        ' The 30-unit header row starts 25 units below the caption.
        CurY += 25

        RepSys.AddRectangle(Ln2X1, Ln2X6, CurY, CurY + h, "1")
        RepSys.AddLine(Ln2X2, Ln2X2, CurY, CurY + h, "1")
        RepSys.AddLine(Ln2X3, Ln2X3, CurY, CurY + h, "1")
        RepSys.AddLine(Ln2X4, Ln2X4, CurY, CurY + h, "1")
        RepSys.AddLine(Ln2X5, Ln2X5, CurY, CurY + h, "1")

        RepSys.AddText(Dn2X1, Ln2X2 - 5, CurY + 5, "Type", "L", "4")
        RepSys.AddText(Dn2X2, Ln2X3 - 5, CurY + 5, "1-29 days", "R", "4")
        RepSys.AddText(Dn2X3, Ln2X4 - 5, CurY + 5, "30-59 days", "R", "4")
        RepSys.AddText(Dn2X4, Ln2X5 - 5, CurY + 5, "60-89 days", "R", "4")
        RepSys.AddText(Dn2X5, Ln2X6 - 5, CurY + 5, ">90 days", "R", "4")
        CurY += h

    End Sub

    ''' <summary>
    ''' SumInsuranceTypes must run first because it fills InsTypes; the loop then prints one 20-unit
    ''' row per entry.
    ''' </summary>
    Private Sub Print_Table2Details(rwProvider As DataRow, Claims As arAPClaims)

        Claims.SumInsuranceTypes()

        Dim i As Integer, h = 20

        For i = 0 To Claims.InsTypes.Count - 1

            ' The break is checked before every row, so a long type list continues on further
            ' pages under a new page header.
            If CurY > 950 Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeader(rwProvider, CurPage)
            End If

            RepSys.AddRectangle(Ln2X1, Ln2X6, CurY, CurY + h, "1")
            RepSys.AddLine(Ln2X2, Ln2X2, CurY, CurY + h, "1")
            RepSys.AddLine(Ln2X3, Ln2X3, CurY, CurY + h, "1")
            RepSys.AddLine(Ln2X4, Ln2X4, CurY, CurY + h, "1")
            RepSys.AddLine(Ln2X5, Ln2X5, CurY, CurY + h, "1")

            RepSys.AddText(Dn2X1, Ln2X2 - 5, CurY + 2, Claims.InsTypes.Item(i).TypeName, "L", "5")
            RepSys.AddText(Dn2X2, Ln2X3 - 5, CurY + 2, GetMoneyString(Claims.InsTypes.Item(i).Paid_01_29, True), "R", "5")
            RepSys.AddText(Dn2X3, Ln2X4 - 5, CurY + 2, GetMoneyString(Claims.InsTypes.Item(i).Paid_30_59, True), "R", "5")
            RepSys.AddText(Dn2X4, Ln2X5 - 5, CurY + 2, GetMoneyString(Claims.InsTypes.Item(i).Paid_60_89, True), "R", "5")
            RepSys.AddText(Dn2X5, Ln2X6 - 5, CurY + 2, GetMoneyString(Claims.InsTypes.Item(i).Paid_90_XX, True), "R", "5")
            CurY += h

        Next

    End Sub

    ''' <summary>
    ''' Draws the framed band from y 25 to 100 with page number, print date, title, report month and
    ''' provider name. It then sets CurY to 110 so content starts 10 units below the band.
    ''' </summary>
    Private Sub Print_PageHeader(rwProvider As DataRow, nPage As Integer)

        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate, "L", "3")
        RepSys.AddText(200, 700, 30, "Aging Payments", "C", "1")
        RepSys.AddText(200, 700, 55, GetDateShortest(Me.Params.Year, Me.Params.Month), "C", "2")
        RepSys.AddText(200, 700, 75, DM.Patient.GetFullName(rwProvider), "C", "2")

        CurY = 110

    End Sub

    ''' <summary>
    ''' Column header row, 30 units high; its text sits 5 units down instead of the 2 used in data
    ''' rows.
    ''' </summary>
    Private Sub Print_TableHeader()

        Dim h = 30

        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + h, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + h, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + h, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + h, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + h, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + h, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + h, "1")

        RepSys.AddText(DnX1, LnX3 - 5, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 5, "Total", "R", "4")
        RepSys.AddText(DnX4, LnX5 - 5, CurY + 5, "Payer", "L", "4")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, "1-29 days", "R", "4")
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 5, "30-59 days", "R", "4")
        RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, "60-89 days", "R", "4")
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 5, ">90 days", "R", "4")
        CurY += h

    End Sub

    ''' <summary>
    ''' A new RepSys per run holds the whole document until it is previewed.
    ''' </summary>
    Private Sub Print_Init()

        RepSys = New RepSys("Aging Payments")

    End Sub

    ''' <summary>
    ''' Shows the wait indicator, then builds one section per provider. It uses every row of DM.Phys
    ''' when IsAllProviders is set, otherwise only Params.IdProvider.
    ''' </summary>
    Private Function CreateReportImage() As Boolean

        WaitShow()

        Print_Init()

        If Params.IsAllProviders Then

            Dim vData = DM.Phys.GetDataView

            For Each rvData As DataRowView In vData
                Print_OneProvider(rvData("ID"))
            Next

        Else

            Print_OneProvider(Params.IdProvider)

        End If

        Return True

    End Function

    Private Function ShowReport() As Boolean

        ' Removes the wait indicator opened in CreateReportImage before showing the preview.
        WaitDelete()
        RepSys.PreviewReport()
        Return True

    End Function

    ''' <summary>
    ''' Ages one claim's payments per payer. PAYNADJ rows are read in date order: billed rows set
    ''' the reference date and mark a payer present, and payment rows add their amount to the bucket
    ''' for the days elapsed since that reference. It returns one entry per payer marked present, in
    ''' the order primary, secondary, tertiary, independent, patient.
    ''' </summary>
    Private Function GetInsursDays(IdClaim As Integer, dClaimDOS As Date, IdPatient As Integer, Balance As Decimal) As arPayers

        Dim arRet = New arPayers

        ' Primary, secondary and tertiary plans come from the patient, while the independent plan
        ' is looked up by claim id. Any of them may be Nothing, which is handled when payers are
        ' added.
        Dim rwPrimary As DataRow = DM.Patient.GetPrimaryInsurById(IdPatient)
        Dim rwSecondary As DataRow = DM.Patient.GetSecondaryInsurById(IdPatient)
        Dim rwTertiary As DataRow = DM.Patient.GetTertiaryInsurById(IdPatient)
        Dim rwIndep As DataRow = DM.Patient.GetIndependentInsurById(IdClaim)

        'here we must anlyze all: billed amounts and paid amount due to every insurance

        Dim vData As DataView = DM.GetData("select CONCAT(cast(PNBTYPE as CHAR),cast(PNBTYPE2 as char)) as PTYPE, PNBDATE, AMOUNT from PAYNADJ where IDCLAIMS=" + IdClaim.ToString + " order by PNBDATE")
        Dim rvData As DataRowView
        Dim i As Integer


        ' Aging reference date; the 12/30/1899 literal marks it as not yet set. The first billed
        ' or payment row sets it, and it keeps that value for the rest of the loop.
        Dim dLastInsDt As Date = #12/30/1899#
        Dim Amount As Decimal = 0

        Dim sType As String
        Dim dPayDate As Date
        Dim iDaysDif As Integer

        Dim Pri_1_paid As Decimal = 0
        Dim Pri_2_paid As Decimal = 0
        Dim Pri_3_paid As Decimal = 0
        Dim Pri_4_paid As Decimal = 0

        Dim Sec_1_paid As Decimal = 0
        Dim Sec_2_paid As Decimal = 0
        Dim Sec_3_paid As Decimal = 0
        Dim Sec_4_paid As Decimal = 0

        Dim Ter_1_paid As Decimal = 0
        Dim Ter_2_paid As Decimal = 0
        Dim Ter_3_paid As Decimal = 0
        Dim Ter_4_paid As Decimal = 0

        Dim Ind_1_paid As Decimal = 0
        Dim Ind_2_paid As Decimal = 0
        Dim Ind_3_paid As Decimal = 0
        Dim Ind_4_paid As Decimal = 0

        Dim Pat_1_paid As Decimal = 0
        Dim Pat_2_paid As Decimal = 0
        Dim Pat_3_paid As Decimal = 0
        Dim Pat_4_paid As Decimal = 0

        ' Presence flags are set by billed rows as well as payments, so a payer that was billed
        ' but has not paid still appears, with zero in every bucket.
        Dim IsPaidByPri As Boolean = False
        Dim IsPaidBySec As Boolean = False
        Dim IsPaidByTer As Boolean = False
        Dim IsPaidByInd As Boolean = False
        Dim IsPaidByPat As Boolean = False

        If vData.Count > 0 Then
            For i = 0 To vData.Count - 1
                rvData = vData.Item(i)
                ' The type text goes through CByte and back to a string before it is matched; a
                ' non-numeric value or one above 255 would throw.
                sType = CByte(rvData("PTYPE")).ToString
                dPayDate = rvData("PNBDATE")
                Amount = rvData("AMOUNT")

                Select Case sType
                    ' If no billed row came first, a payment is aged from the claim DOS. The
                    ' difference is in whole days: below 30 (including 0 and negative values) goes
                    ' to the first bucket, 30–59 to the second, 60–89 to the third, and 90 or more
                    ' to the fourth. Example: billed on day 0 and paid 45 days later gives 45,
                    ' which lands in Pri_2_paid.
                    Case CN_PAYMENT_PRIMARY_11
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dClaimDOS
                        End If
                        iDaysDif = dPayDate.Subtract(dLastInsDt).Days
                        If iDaysDif < 30 Then
                            Pri_1_paid += Amount
                        End If
                        If iDaysDif > 29 And iDaysDif < 60 Then
                            Pri_2_paid += Amount
                        End If
                        If iDaysDif > 59 And iDaysDif < 90 Then
                            Pri_3_paid += Amount
                        End If
                        If iDaysDif > 89 Then
                            Pri_4_paid += Amount
                        End If
                        IsPaidByPri = True
                    ' Every payer is aged against the single shared reference date. Example:
                    ' primary billed on day 0 and secondary billed on day 50, then a secondary
                    ' payment on day 70 gives 70, which lands in Sec_3_paid.
                    Case CN_PAYMENT_SECONDARY_12
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dClaimDOS
                        End If
                        iDaysDif = dPayDate.Subtract(dLastInsDt).Days
                        If iDaysDif < 30 Then
                            Sec_1_paid += Amount
                        End If
                        If iDaysDif > 29 And iDaysDif < 60 Then
                            Sec_2_paid += Amount
                        End If
                        If iDaysDif > 59 And iDaysDif < 90 Then
                            Sec_3_paid += Amount
                        End If
                        If iDaysDif > 89 Then
                            Sec_4_paid += Amount
                        End If
                        IsPaidBySec = True
                    Case CN_PAYMENT_TERTIARY_16
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dClaimDOS
                        End If
                        iDaysDif = dPayDate.Subtract(dLastInsDt).Days
                        If iDaysDif < 30 Then
                            Ter_1_paid += Amount
                        End If
                        If iDaysDif > 29 And iDaysDif < 60 Then
                            Ter_2_paid += Amount
                        End If
                        If iDaysDif > 59 And iDaysDif < 90 Then
                            Ter_3_paid += Amount
                        End If
                        If iDaysDif > 89 Then
                            Ter_4_paid += Amount
                        End If
                        IsPaidByTer = True
                    Case CN_PAYMENT_INDEPENDENT_17
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dClaimDOS
                        End If
                        iDaysDif = dPayDate.Subtract(dLastInsDt).Days
                        If iDaysDif < 30 Then
                            Ind_1_paid += Amount
                        End If
                        If iDaysDif > 29 And iDaysDif < 60 Then
                            Ind_2_paid += Amount
                        End If
                        If iDaysDif > 59 And iDaysDif < 90 Then
                            Ind_3_paid += Amount
                        End If
                        If iDaysDif > 89 Then
                            Ind_4_paid += Amount
                        End If
                        IsPaidByInd = True
                    ' Patient payments are bucketed the same way and end up in the last payer
                    ' entry.
                    Case CN_PAYMENT_PATIENT_13
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dClaimDOS
                        End If
                        iDaysDif = dPayDate.Subtract(dLastInsDt).Days
                        If iDaysDif < 30 Then
                            Pat_1_paid += Amount
                        End If
                        If iDaysDif > 29 And iDaysDif < 60 Then
                            Pat_2_paid += Amount
                        End If
                        If iDaysDif > 59 And iDaysDif < 90 Then
                            Pat_3_paid += Amount
                        End If
                        If iDaysDif > 89 Then
                            Pat_4_paid += Amount
                        End If
                        IsPaidByPat = True

                    ' Billed rows add nothing to the buckets; the first one, unless a payment came
                    ' earlier, becomes the aging reference date. Rows whose code matches no Case
                    ' are ignored.
                    Case CN_BILLED_PRIMARY_21
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dPayDate
                        End If
                        IsPaidByPri = True

                    Case CN_BILLED_SECONDARY_22
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dPayDate
                        End If
                        IsPaidBySec = True

                    Case CN_BILLED_TERTIARY_26
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dPayDate
                        End If
                        IsPaidByTer = True

                    Case CN_BILLED_INDEPENDENT_27
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dPayDate
                        End If
                        IsPaidByInd = True

                    Case CN_BILLED_PATIENT_23
                        If dLastInsDt = #12/30/1899# Then
                            dLastInsDt = dPayDate
                        End If
                        IsPaidByPat = True

                End Select

            Next
        End If

        ' Payers are appended in a fixed order, so primary, when present, is index 0 and prints on
        ' a claim's first row. A missing plan row gives a "???" placeholder that still carries its
        ' amounts.
        If IsPaidByPri Then
            If rwPrimary Is Nothing Then
                arRet.AddPayer(C_ID_EMPTY, C_ID_EMPTY, "???", "???", "???/Pri")
            Else
                ' The last argument combines the trimmed plan code with a role suffix, so code
                ' "ABC" gives "ABC/Pri".
                arRet.AddPayer(rwPrimary("ID"), rwPrimary("IDINSTYPE"), rwPrimary("CODE"), rwPrimary("NAME").ToString.Trim, rwPrimary("CODE").ToString.Trim + "/Pri")
            End If

            ' ItemLast is the payer just added, so the four bucket totals land on the matching
            ' entry.
            arRet.ItemLast.Paid_01_29 = Pri_1_paid
            arRet.ItemLast.Paid_30_59 = Pri_2_paid
            arRet.ItemLast.Paid_60_89 = Pri_3_paid
            arRet.ItemLast.Paid_90_XX = Pri_4_paid

        End If


        If IsPaidBySec Then
            If rwSecondary Is Nothing Then
                arRet.AddPayer(C_ID_EMPTY, C_ID_EMPTY, "???", "???", "???/Sec")
            Else
                arRet.AddPayer(rwSecondary("ID"), rwSecondary("IDINSTYPE"), rwSecondary("CODE"), rwSecondary("NAME").ToString.Trim, rwSecondary("CODE").ToString.Trim + "/Sec")
            End If

            arRet.ItemLast.Paid_01_29 = Sec_1_paid
            arRet.ItemLast.Paid_30_59 = Sec_2_paid
            arRet.ItemLast.Paid_60_89 = Sec_3_paid
            arRet.ItemLast.Paid_90_XX = Sec_4_paid

        End If

        If IsPaidByTer Then
            If rwTertiary Is Nothing Then
                arRet.AddPayer(C_ID_EMPTY, C_ID_EMPTY, "???", "???", "???/Ter")
            Else
                arRet.AddPayer(rwTertiary("ID"), rwTertiary("IDINSTYPE"), rwTertiary("CODE"), rwTertiary("NAME").ToString.Trim, rwTertiary("CODE").ToString.Trim + "/Ter")
            End If

            arRet.ItemLast.Paid_01_29 = Ter_1_paid
            arRet.ItemLast.Paid_30_59 = Ter_2_paid
            arRet.ItemLast.Paid_60_89 = Ter_3_paid
            arRet.ItemLast.Paid_90_XX = Ter_4_paid

        End If

        If IsPaidByInd Then
            If rwIndep Is Nothing Then
                arRet.AddPayer(C_ID_EMPTY, C_ID_EMPTY, "???", "???", "???/Ind")
            Else
                arRet.AddPayer(rwIndep("ID"), rwIndep("IDINSTYPE"), rwIndep("CODE"), rwIndep("NAME").ToString.Trim, rwIndep("CODE").ToString.Trim + "/Ind")
            End If

            arRet.ItemLast.Paid_01_29 = Ind_1_paid
            arRet.ItemLast.Paid_30_59 = Ind_2_paid
            arRet.ItemLast.Paid_60_89 = Ind_3_paid
            arRet.ItemLast.Paid_90_XX = Ind_4_paid

        End If

        If IsPaidByPat Then
            ' No insurance row is looked up for the patient; the entry uses C_ID_EMPTY ids and is
            ' flagged IsPatient.
            arRet.AddPayer(C_ID_EMPTY, C_ID_EMPTY, "PAT", "Patient", "Patient")
            arRet.ItemLast.IsPatient = True
            arRet.ItemLast.Paid_01_29 = Pat_1_paid
            arRet.ItemLast.Paid_30_59 = Pat_2_paid
            arRet.ItemLast.Paid_60_89 = Pat_3_paid
            arRet.ItemLast.Paid_90_XX = Pat_4_paid

        End If

        vData.Dispose()
        vData = Nothing


        Return arRet

    End Function

    ''' <summary>
    ''' Returns DM.GetClaimAdjustment for the claim, which is shown in the Adj cell of the claim's
    ''' second row.
    ''' </summary>
    Private Function GetClaimAdj(IdClaim As Integer) As Decimal

        Return DM.GetClaimAdjustment(IdClaim)

    End Function

    ''' <summary>
    ''' Standard dispose pattern: runs the overridable Dispose(True), then suppresses finalization.
    ''' RunReport calls it after the preview.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    ''' <summary>
    ''' Overridable hook for derived classes to release their own resources.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)


    End Sub

    ''' <summary>
    ''' Report options. The defaults select all providers and the current month and year, so
    ''' IdProvider is used only after IsAllProviders is set to False.
    ''' </summary>
    Public Class RptParams : Implements IDisposable

        Public RepType As String = "AGINGPAYMENTS"

        Public Providers As arProviders

        Public IdProvider As Integer = 0
        Public IsAllProviders As Boolean = True

        Public Month As Integer = Today.Month
        Public Year As Integer = Today.Year

        ''' <summary>
        ''' Same dispose pattern as the outer class.
        ''' </summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose

            Dispose(True)
            GC.SuppressFinalize(Me)

        End Sub

        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)


        End Sub

    End Class

End Class
