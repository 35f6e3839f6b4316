''' <summary>
''' Builds an insurance summary report that, for each provider, lists every month in a range with
''' per-insurer claim counts, charges, payments and adjustments plus a monthly total, then previews
''' it. RunReport runs three steps in order: GetMonths turns the range into month numbers and a
''' caption, CreateReportImage draws all pages through RepSys, and ShowReport previews the result.
''' Print routines share the vertical cursor CurY, which Print_PageHeader resets to 110, and the
''' page counter CurPage, which runs on across providers. The column positions and RepSys must be
''' set up in CreateReportImage before any drawing call.
''' </summary>
Public Class RptInsurance
    Implements IDisposable
#Region "Declarations"
    ''' <summary>
    ''' Input options for the report; the From and To dates default to the current month, and
    ''' GetMonths may swap them in place.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "INSURANCE"
        Public IdProvider As Integer
        Public IsAllProviders As Boolean
        Public FromMonth As Integer = Date.Today.Month
        Public FromYear As Integer = Date.Today.Year
        Public ToMonth As Integer = Date.Today.Month
        Public ToYear As Integer = Date.Today.Year
        ''' <summary>
        ''' Each entry's Id produces one provider section, printed in list order.
        ''' </summary>
        Public Providers As arProviders
        Public dvData As DataView
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        End Sub
    End Class

    ''' <summary>
    ''' A month's label and date bounds plus totals that GetDataOneline adds into as each insurer
    ''' line is filled; Print_MonthTotal reads them afterwards.
    ''' </summary>
    Private Class OneMonth
        Public Month As Integer
        Public Year As Integer
        Public MonthFrom As Date
        Public MonthTo As Date
        Public MonthName As String = ""
        Public TotalCharges As Decimal = 0
        Public TotalPaid As Decimal = 0
        Public TotalAdjusted As Decimal = 0
        Public TotalClaims As Integer = 0
        Public Sub New(ByVal nYear As Integer, ByVal nMonth As Integer)
            Month = nMonth
            Year = nYear
            MonthName = MonthsShort(nMonth) & " " & nYear.ToString
            MonthFrom = GetFirstDayFromMonth(nYear, nMonth)
            MonthTo = GetLastDayFromMonth(nYear, nMonth)
        End Sub
    End Class

    ''' <summary>
    ''' One insurer's figures for one month; a line whose four values are all zero is not printed.
    ''' </summary>
    Private Class OneMonthLine
        Public IdInsur As Integer
        Public InsuranceId As String = ""
        Public Charges As Decimal = 0
        Public Paid As Decimal = 0
        Public Adjusted As Decimal = 0
        Public Claims As Integer = 0
    End Class

    Private Params As RptParams
    ''' <summary>
    ''' Months stored as Year*12+Month, so March 2024 is 24291.
    ''' </summary>
    Private IdMonths As ArrayList
    Private sDates As String
    Private rwProvider As DataRow
    Private Year As Integer
    Private Month As Integer
    Private RepSys As RepSys
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical drawing position on the current page; each print routine advances it by its row
    ''' height.
    ''' </summary>
    Private CurY As Integer
    ''' <summary>
    ''' X positions of the table's vertical borders; CreateReportImage sets them.
    ''' </summary>
    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    Private LnX6 As Integer
    ''' <summary>
    ''' Text start positions, 5 units right of the matching border.
    ''' </summary>
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer
    Private DnX5 As Integer
#End Region

#Region "Main"

    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub
    Public Sub RunReport()
        ' Each step runs only if the one before it returned True.
        If GetMonths() Then
            If CreateReportImage() Then
                ShowReport()
            End If
        End If
    End Sub

#End Region

#Region "Get months"

    Private Function GetMonths() As Boolean
        IdMonths = New ArrayList
        ' Encoding months as one integer makes the range a simple count: November 2023 gives 24287
        ' and February 2024 gives 24290, so four months are listed.
        Dim nFrom As Integer = Params.FromYear * 12 + Params.FromMonth
        Dim nTo As Integer = Params.ToYear * 12 + Params.ToMonth
        ' A reversed range is swapped. Params is swapped as well, so the caption reads earliest
        ' month first; the caller's RptParams object is changed.
        If nFrom > nTo Then
            swap(nFrom, nTo)
            swap(Params.FromYear, Params.ToYear)
            swap(Params.FromMonth, Params.ToMonth)
        End If
        For n As Integer = nFrom To nTo
            IdMonths.Add(n)
        Next
        ' A single month gets a one-month caption; otherwise the caption reads "From - To".
        If nFrom = nTo Then
            sDates = MonthsShort(Params.FromMonth) & " " & Params.FromYear.ToString
        Else
            sDates = MonthsShort(Params.FromMonth) & " " & Params.FromYear.ToString & " - " & MonthsShort(Params.ToMonth) & " " & Params.ToYear.ToString
        End If
        Return True
    End Function

#End Region

#Region "Create report image"

    Private Function CreateReportImage() As Boolean
        WaitShow()
        ' Borders fall at 50, 350, 470, 590, 710 and 800: a 300-wide insurer column, three
        ' 120-wide columns, and a 90-wide last column.
        LnX1 = 50
        LnX2 = LnX1 + 300
        LnX3 = LnX2 + 120
        LnX4 = LnX3 + 120
        LnX5 = LnX4 + 120
        LnX6 = 800
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        ' Creates RepSys, which every later drawing call uses.
        Print_Init()
        For n As Integer = 0 To Params.Providers.Count - 1
            Dim IdProvider As Integer = Params.Providers(n).Id
            Print_OneProvider(IdProvider)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Each provider starts on a new page. rwProvider is kept so page breaks inside this provider
    ''' can redraw its header.
    ''' </summary>
    Private Sub Print_OneProvider(ByVal IdProvider As Integer)
        CurPage += 1
        RepSys.AddPage()
        rwProvider = DM.Phys.GetRowById2(IdProvider)
        Print_PageHeader(rwProvider, CurPage)
        For n As Integer = 0 To IdMonths.Count - 1
            Dim IdMonth As Integer = CInt(IdMonths.Item(n))
            Print_OneMonth(IdMonth, IdProvider)
        Next
    End Sub

    Private Sub Print_OneMonth(ByVal IdMonth As Integer, ByVal IdProvider As Integer)
        ' Decodes Year*12+Month. December gives a multiple of 12: 24288/12 = 2024 with month 0,
        ' which is corrected to December 2023.
        Dim d As Double = IdMonth / 12
        Year = CInt(Int(d))
        Month = IdMonth - Year * 12
        If Month = 0 Then
            Month = 12
            Year -= 1
        End If
        ' Breaks the page before a month block if the cursor is past 890. This is lower than the
        ' 950 row threshold, so the month label and column header stay together with room below
        ' them.
        If CurY > 890 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(rwProvider, CurPage)
        End If
        Dim oMonth As New OneMonth(Year, Month)
        ' Must run before Print_MonthTotal, because fetching the lines is what fills the month
        ' totals.
        Dim arMonthData As ArrayList = GetMonthData(oMonth, IdProvider)
        Print_MonthHeader(oMonth)
        For n As Integer = 0 To arMonthData.Count - 1
            Dim rwMonthOneline As OneMonthLine = CType(arMonthData(n), OneMonthLine)
            Print_MonthOneLine(rwMonthOneline)
        Next
        Print_MonthTotal(oMonth)
        ' Leaves a gap before the next month block.
        CurY += 20
    End Sub

    Private Function GetMonthData(ByVal rwMonth As OneMonth, ByVal IdProvider As Integer) As ArrayList
        Dim arData As New ArrayList
        ' Lists every insurer that has any claim from this provider, with no date filter, so each
        ' month gets the same insurer list. Insurers with no activity that month are dropped when
        ' printing. The WHERE test on a CLAIMS column makes the LEFT JOIN keep only matched rows.
        ' Rows are sorted by code, then ID.
        Dim dv As DataView = DM.GetData("SELECT DISTINCT INSUR.ID,INSUR.CODE,INSUR.NAME " & _
                                        " FROM INSUR " & _
                                        " LEFT JOIN CLAIMS ON INSUR.ID = CLAIMS.IDINSUR " & _
                                        " WHERE CLAIMS.IDRENDPROV = " & IdProvider.ToString & _
                                        " ORDER BY 2,1  ")
        Dim nIdInsur As Integer
        Dim rwOneline As OneMonthLine = Nothing
        For n As Integer = 0 To dv.Count - 1
            nIdInsur = CInt(dv(n).Item("ID"))
            rwOneline = New OneMonthLine
            rwOneline.IdInsur = nIdInsur
            rwOneline.InsuranceId = CStr(dv(n).Item("CODE")).Trim & " " & CStr(dv(n).Item("NAME")).Trim
            arData.Add(rwOneline)
            ' Fills in the line's amounts and count and adds them to the month totals in rwMonth.
            GetDataOneline(nIdInsur, IdProvider, rwOneline, rwMonth)
        Next
        Return arData
    End Function

    Private Sub GetDataOneline(ByVal IdInsur As Integer, ByVal IdProvider As Integer, ByVal OneMonthLine As OneMonthLine, ByVal rwMonth As OneMonth)
        ' Charges come from the DM helper; the remaining figures come from the two queries below.
        OneMonthLine.Charges = DM.GetInsuranceChargesForMonth(IdInsur, IdProvider, rwMonth.Year, rwMonth.Month)
        rwMonth.TotalCharges += OneMonthLine.Charges
        ' Gets payment and adjustment rows for claims from this provider dated in this month where
        ' the insurer is the primary, secondary or tertiary insurer, or is on IDINSURDET when that
        ' differs from the primary.
        Dim dv As DataView = DM.GetData("SELECT PAYNADJ.PNBTYPE, PAYNADJ.AMOUNT " & _
            " FROM PAYNADJ INNER JOIN " & _
            " (select CLAIMS.ID " & _
            " from CLAIMS" & _
            " left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID" & _
            " left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID" & _
            " left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID" & _
            " left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
            " WHERE (PINS.IDINSUR=" & IdInsur.ToString & " or SINS.IDINSUR=" & IdInsur.ToString & " or TINS.IDINSUR=" & IdInsur.ToString & " or IINS.IDINSUR=" & IdInsur.ToString & ")" & _
            " and CLAIMS.IDRENDPROV =" & IdProvider.ToString & _
            " and month(CLAIMS.DOS)=" & rwMonth.Month.ToString & _
            " and year(CLAIMS.DOS)=" & rwMonth.Year.ToString & _
            " ) C on PAYNADJ.IDCLAIMS=C.ID")
        ' Types 1, 8 and 9 count as Paid and type 3 counts as Adjusted, both on the line and in
        ' the month total. Other known types are ignored. An unknown type shows message Er735, and
        ' the loop then carries on.
        For Each oRow As DataRow In dv.Table.Rows
            Select Case CInt(oRow("PNBTYPE"))
                Case CN_PAYMENT_1
                    OneMonthLine.Paid = OneMonthLine.Paid + CDec(oRow("AMOUNT"))
                    rwMonth.TotalPaid += CDec(oRow("AMOUNT"))
                Case CN_BILLED_2
                Case CN_ADJUSTMENTS_3
                    OneMonthLine.Adjusted = OneMonthLine.Adjusted + CDec(oRow("AMOUNT"))
                    rwMonth.TotalAdjusted += CDec(oRow("AMOUNT"))
                Case CN_REFUND_4, CN_COPAY_5, CN_DEDUCTIBLE_BILLED_6, CN_DOCUMENT_7
                Case CN_REASSIGN_8
                    OneMonthLine.Paid = OneMonthLine.Paid + CDec(oRow("AMOUNT"))
                    rwMonth.TotalPaid += CDec(oRow("AMOUNT"))
                Case CN_DEDUCTIBLE_PAYMENT_9
                    OneMonthLine.Paid = OneMonthLine.Paid + CDec(oRow("AMOUNT"))
                    rwMonth.TotalPaid += CDec(oRow("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_10, CN_INTEREST_RATE_11, CN_FILING_FEE_12
                Case Else
                    mse("Er735")
            End Select
        Next
        dv.Dispose() : dv = Nothing
        ' Counts the claims using the same insurer, provider and month filter as the payment
        ' query.
        Dim nCount As Integer = DM.GetDataCount("select count(CLAIMS.ID) " & _
            " from(CLAIMS)" & _
            " left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID" & _
            " left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID" & _
            " left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID" & _
            " left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
            " WHERE (PINS.IDINSUR=" & IdInsur.ToString & " or SINS.IDINSUR=" & IdInsur.ToString & " or TINS.IDINSUR=" & IdInsur.ToString & " or IINS.IDINSUR=" & IdInsur.ToString & ")" & _
            " and CLAIMS.IDRENDPROV =" & IdProvider.ToString & _
            " and month(CLAIMS.DOS)=" & rwMonth.Month.ToString & _
            " and year(CLAIMS.DOS)=" & rwMonth.Year.ToString)
        OneMonthLine.Claims = nCount
        rwMonth.TotalClaims += nCount
    End Sub

    ''' <summary>
    ''' Draws the month label, then a 25-high column header row, moving CurY down 50 in total.
    ''' </summary>
    Private Sub Print_MonthHeader(ByVal rwMonth As OneMonth)
        Dim nHH As Integer = 25
        RepSys.AddText(DnX1, DnX1 + 200, CurY + 3, rwMonth.MonthName, "L", "4")
        CurY += nHH
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + nHH, "1")
        RepSys.AddText(DnX1, DnX1 + 200, CurY + 3, "Ins. ID", "L", "4")
        RepSys.AddText(LnX2, LnX3 - 5, CurY + 3, "Claims", "R", "4")
        RepSys.AddText(LnX3, LnX4 - 5, CurY + 3, "Charges", "R", "4")
        RepSys.AddText(LnX4, LnX5 - 5, CurY + 3, "Paid", "R", "4")
        RepSys.AddText(LnX5, LnX6 - 5, CurY + 3, "Adjusted", "R", "4")
        CurY += nHH
    End Sub

    Private Sub Print_MonthOneLine(ByVal rwMonth As OneMonthLine)
        ' Skips all-zero lines; the month totals were already summed, so skipping a line does not
        ' change them.
        If rwMonth.Charges = 0 And rwMonth.Paid = 0 And rwMonth.Adjusted = 0 And rwMonth.Claims = 0 Then Return
        ' Breaks the page before a 20-high row once the cursor is past 950, then redraws the
        ' provider header, which sets CurY back to 110.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(rwProvider, CurPage)
        End If
        Dim nHH As Integer = 20
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + nHH, "1")
        RepSys.AddText(DnX1, LnX2, CurY + 2, rwMonth.InsuranceId, "L", "5")
        ' Numbers are right-aligned to end 5 units before the next border.
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, rwMonth.Claims.ToString, "R", "5")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, rwMonth.Charges.ToString("0.00"), "R", "5")
        RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, rwMonth.Paid.ToString("0.00"), "R", "5")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, rwMonth.Adjusted.ToString("0.00"), "R", "5")
        CurY += nHH
    End Sub

    ''' <summary>
    ''' Draws the total row at the current cursor; unlike data rows, it never starts a new page.
    ''' </summary>
    Private Sub Print_MonthTotal(ByVal rwMonth As OneMonth)
        Dim nHH As Integer = 20
        RepSys.AddRectangle(LnX1, LnX6, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHH, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + nHH, "1")
        RepSys.AddText(DnX1, LnX2, CurY + 2, "Total", "L", "4")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, rwMonth.TotalClaims.ToString, "R", "4")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, rwMonth.TotalCharges.ToString("0.00"), "R", "4")
        RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, rwMonth.TotalPaid.ToString("0.00"), "R", "4")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, rwMonth.TotalAdjusted.ToString("0.00"), "R", "4")
        CurY += nHH
    End Sub

#End Region

#Region "Show report"

    ''' <summary>
    ''' Closes the wait display opened in CreateReportImage before the preview appears.
    ''' </summary>
    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

#End Region

#Region "Basic functions"

    Private Sub Print_Init()
        RepSys = New RepSys("Insurance")
    End Sub

    ''' <summary>
    ''' Draws the header box from 50 to 800 across and 25 to 100 down, then sets CurY to 110 so page
    ''' content starts below the box.
    ''' </summary>
    Private Sub Print_PageHeader(ByVal rwProvider As DataRow, ByVal nPage As Integer)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Insurance", "C", "1")
        RepSys.AddText(200, 700, 55, sDates, "C", "2")
        RepSys.AddText(200, 700, 75, DM.Patient.GetFullName(rwProvider), "C", "2")
        CurY = 110
    End Sub
#End Region

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
