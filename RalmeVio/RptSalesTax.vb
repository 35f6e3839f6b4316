''' <summary>
''' Draws a paged sales-tax report through RepSys from the parameters the form collected. RunReport
''' calls CreateReportImage, which sets the column positions, opens the first page and prints one
''' block per provider; ShowReport then previews the result. Each block queries that provider's
''' taxable transactions in the date range. It prints a table header, then one row per transaction,
''' then the provider's charge and tax totals. CurY, the vertical position, is shared by all print
''' routines, and CheckNewPage starts a new page when it passes 950. TotalCharge and TotalSalesTax
''' are reset before each provider and summed row by row.
''' </summary>
Public Class RptSalesTax
    Implements IDisposable

    ''' <summary>
    ''' Report settings that are loaded, edited and saved by the form. By default the range is the
    ''' current date and time at both ends, the provider id is invalid, and the date basis follows
    ''' the stored user setting.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "SALESTAX"
        Public ReportFrom As DateTime = DateTime.Now
        Public ReportTo As DateTime = DateTime.Now
        Public IsAllProviders As Boolean = False
        Public IdProvider As Integer = Main.C_ID_INVALID
        Public RptTitleDates As String = ""
        Public Providers As arProviders
        Public IsFileDate As Boolean = Main.US.LsIsFileDate

#Region " Dispose "
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        End Sub

#End Region

    End Class

    Private Params As RptParams
    Private RepSys As RepSys
    ''' <summary>
    ''' Incremented before every AddPage, so the first page is numbered 1.
    ''' </summary>
    Private CurPage As Integer = 0
    Private CurY As Integer
    Private TotalSalesTax As Decimal
    Private TotalCharge As Decimal

    ''' <summary>
    ''' LnX are the x positions of the column borders; DnX are the text start positions, 5 units to
    ''' the right of each border.
    ''' </summary>
    Private LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7 As Integer
    Private DnX1, DnX2, DnX3, DnX4, DnX5, DnX6 As Integer

    Public Sub New(ByVal oParams As RptParams)
        '===========================================================================================
        Params = oParams

    End Sub

#Region " Dispose "
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    End Sub

#End Region

    Public Sub RunReport()
        '===========================================================================================
        If CreateReportImage() Then
            ShowReport()
        End If

    End Sub

    Private Function CreateReportImage() As Boolean
        '===========================================================================================

        Main.WaitShow()

        ' Worked example: the borders fall at 50, 150, 250, 450, 560, 680 and 800. That gives
        ' column widths of 100, 100, 200, 110, 120 and 120.
        LnX1 = 50
        LnX2 = LnX1 + 100
        LnX3 = LnX2 + 100
        LnX4 = LnX3 + 200
        LnX5 = LnX4 + 110
        LnX6 = LnX5 + 120
        LnX7 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5

        ' RepSys must exist before AddPage. The first page header is drawn before any provider, so
        ' even an empty report has one page.
        Print_Init()
        CurPage = CurPage + 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)

        If Params.IsAllProviders Then
            For i As Integer = 0 To Params.Providers.Count - 1
                'Providers Loop
                TotalCharge = 0
                TotalSalesTax = 0
                Print_OneProvider(Params.Providers(i))
            Next
        Else
            TotalCharge = 0
            TotalSalesTax = 0
            ' In single-provider mode, SaveData leaves exactly one entry, so ItemLast is that
            ' provider.
            Print_OneProvider(Params.Providers.ItemLast)
        End If

        ' There is no failure path, so RunReport always goes on to ShowReport, where the wait
        ' display opened above is closed.
        Return True

    End Function

    Private Sub Print_Init()

        RepSys = New RepSys("SalesTax")

    End Sub

    Private Function ShowReport() As Boolean
        '====================================================================================================
        Main.WaitDelete()
        RepSys.PreviewReport()

        Return True

    End Function

    ''' <summary>
    ''' A new page resets CurY to 110 through Print_PageHeader. When the call does not come from the
    ''' table header, the header is reprinted for the same provider, so rows that run onto the next
    ''' page keep their column titles. The check runs before drawing, so an item may start at up to
    ''' 950 and extend below it.
    ''' </summary>
    Private Sub CheckNewPage(ByVal IsTabLeHeader As Boolean, ByVal Provider As arProviders.drProvider)
        '===========================================================================================
        If CurY > 950 Then
            CurPage = CurPage + 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            If Not IsTabLeHeader Then
                Print_TableHeader(Provider)
            End If
        End If

    End Sub

    Private Sub Print_OneProvider(ByVal Provider As arProviders.drProvider)
        '===========================================================================================
        Dim dvData As DataView
        ' The two queries differ only in whether the date range filters claims.filedate or
        ' claims.dos. The provider id and both dates are concatenated into the SQL text.
        If Params.IsFileDate Then
            dvData = Main.DM.GetData("SELECT patient1.pan,patient1.lastname,patient1.firstname,claims.filedate,claims.dos,claims.idrendprov,transact.unitscharg,proccode.tax " +
                                     "FROM patient1 LEFT JOIN claims ON patient1.id=claims.idpatient LEFT JOIN transact ON transact.idclaims=claims.id " +
                                     "LEFT JOIN proccode ON transact.idproccode=proccode.id " +
                                     "where claims.idrendprov=" + Provider.Id.ToString + " and proccode.istax and claims.filedate between" + Main.DtoC(Params.ReportFrom) + " and " + Main.DtoC(Params.ReportTo))
        Else
            dvData = Main.DM.GetData("SELECT patient1.pan,patient1.lastname,patient1.firstname,claims.filedate,claims.dos,claims.idrendprov,transact.unitscharg,proccode.tax " +
                                     "FROM patient1 LEFT JOIN claims ON patient1.id=claims.idpatient LEFT JOIN transact ON transact.idclaims=claims.id " +
                                     "LEFT JOIN proccode ON transact.idproccode=proccode.id " +
                                     "where claims.idrendprov=" + Provider.Id.ToString + " and proccode.istax and claims.dos between" + Main.DtoC(Params.ReportFrom) + " and " + Main.DtoC(Params.ReportTo))
        End If

        ' A provider with no matching rows prints nothing at all, not even a header or totals.
        If dvData Is Nothing OrElse dvData.Count = 0 Then Exit Sub

        Dim drData As DataRow

        Print_TableHeader(Provider)
        For i As Integer = 0 To dvData.Count - 1
            ' Rows are read from the underlying table by index, not through the view.
            drData = dvData.Table.Rows(i)
            Print_TableDetails(drData, Provider)
        Next
        Print_Totals(Provider)

    End Sub
#Region " NewReport "

    Private Sub Print_PageHeader(ByVal nPage As Integer)
        '===========================================================================================
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 35, "Page: " + nPage.ToString(), "R", "2")

        RepSys.AddText(60, 200, 75, Main.PrintDate(), "L", "3")

        ' In all-providers mode, each provider's name is printed instead above its own table.
        RepSys.AddText(200, 700, 30, "Sales Tax", "C", "1")
        RepSys.AddText(200, 700, 55, Main.GetDateAsString224(Params.ReportFrom) + " - " + Main.GetDateAsString224(Params.ReportTo), "C", "2")
        If Params.IsAllProviders Then
            RepSys.AddText(200, 700, 75, "All Providers", "C", "2")
        Else
            RepSys.AddText(200, 700, 75, Params.Providers.ItemLast.LastName + ", " + Params.Providers.ItemLast.FirstName + " (" + Params.Providers.ItemLast.Code + ")", "C", "2")
        End If
        CurY = 110

    End Sub

    Private Sub Print_TableHeader(ByVal Provider As arProviders.drProvider)
        '===========================================================================================
        Dim Heigh As Integer = 30
        ' Passing True keeps CheckNewPage from drawing this header a second time.
        CheckNewPage(True, Provider)

        If Params.IsAllProviders Then
            RepSys.AddText(50, 700, CurY, Provider.LastName + ", " + Provider.FirstName + " (" + Provider.Code + ")", "L", "4")
            CurY = CurY + 20
        End If


        RepSys.AddRectangle(LnX1, LnX7, CurY, CurY + Heigh, "1")

        RepSys.AddLine(LnX2, LnX2, CurY, CurY + Heigh, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + Heigh, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + Heigh, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + Heigh, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + Heigh, "1")

        RepSys.AddText(DnX1, LnX2, CurY + 5, "File Date", "L", "4")
        RepSys.AddText(DnX2, LnX3, CurY + 5, "PAN", "L", "4")
        RepSys.AddText(DnX3, LnX4, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX4, LnX5, CurY + 5, "Date of Service", "L", "4")
        RepSys.AddText(DnX5, LnX6, CurY + 5, "Charged Amount", "L", "4")
        RepSys.AddText(DnX6, LnX7, CurY + 5, "Tax Amount", "L", "4")

        CurY = CurY + Heigh

    End Sub

    Private Sub Print_TableDetails(ByVal rw As DataRow, ByVal Provider As arProviders.drProvider)
        CheckNewPage(False, Provider)
        Dim heigth As Integer = 20
        Dim Sales, Charge, Tax As Decimal
        ' TAX is a percentage, and the charged amount already includes the tax, so the tax is
        ' taken out as charge - charge / (1 + rate). Worked example: TAX 8 and a charge of 108.00
        ' give 108 - 108 / 1.08 = 8.00. TAX 0 gives 0.
        Tax = CDec(rw("TAX")) / 100
        charge = CDec(rw("UNITSCHARG"))
        Sales = charge - charge / (1 + tax)


        RepSys.AddRectangle(LnX1, LnX7, CurY, CurY + heigth, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + heigth, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + heigth, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + heigth, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + heigth, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + heigth, "1")

        RepSys.AddText(DnX1, 500, CurY + 1, Main.GetDateAsString224(CDate(rw("FILEDATE"))), "L", "5")
        RepSys.AddText(DnX2, 500, CurY + 1, CStr(rw("PAN")), "L", "5")
        RepSys.AddText(DnX3, 500, CurY + 1, CStr(rw("LASTNAME")).Trim + ", " + CStr(rw("FIRSTNAME")), "L", "5")
        RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, Main.GetDateAsString224(CDate(rw("DOS"))), "L", "5")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, Charge.ToString("#0.00"), "R", "5")
        RepSys.AddText(DnX6, 795, CurY + 1, Sales.ToString("#0.00"), "R", "4")

        ' These running sums are what Print_Totals prints for the current provider.
        TotalCharge = TotalCharge + Charge
        TotalSalesTax = TotalSalesTax + Sales

        CurY = CurY + heigth


    End Sub


    Private Sub Print_Totals(ByVal Provider As arProviders.drProvider)
        CheckNewPage(False, Provider)
        ' The totals box is two rows of 20, split at x = 150, with values right-aligned to 245.
        ' CurY then advances by 50, which leaves a gap of 10 before the next provider.
        RepSys.AddRectangle(50, 250, CurY, CurY + 40, "1")
        RepSys.AddLine(50, 250, CurY + 20, CurY + 20, "1")
        RepSys.AddLine(150, 150, CurY, CurY + 40, "1")


        RepSys.AddText(55, 200, CurY + 2, "Total Charge", "L", "4")
        RepSys.AddText(55, 200, CurY + 22, "Total Sales Tax", "L", "4")

        RepSys.AddText(50, 245, CurY + 2, TotalCharge.ToString("#0.00"), "R", "5")
        RepSys.AddText(50, 245, CurY + 22, TotalSalesTax.ToString("#0.00"), "R", "5")

        CurY = CurY + 50
    End Sub

#End Region
End Class
