''' <summary>
''' Builds a paginated credit report for one patient and previews it. The constructor loads the
''' patient rows, the provider row, a states view and that patient's COPAY rows ordered by DATE.
''' RunReport first checks that printers are installed, then lays out text through RepSys, then
''' previews it. For each COPAY row, a block describing the payment is drawn, followed by the
''' PAYNADJ payments and copayrefund refunds tied to it. CurY tracks the vertical position, and a
''' new page with its header starts whenever CurY is past 950. RepSys exists only after Print_Init,
''' so CreateReportImage must run before ShowReport.
''' </summary>
Public Class RptCreditView : Implements IDisposable
    Public Class RptParams : Implements IDisposable
        Public RepType As String = "CREDIT"

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class

    Private IdPatient As Integer
    Private RepSys As RepSys

    ''' <summary>
    ''' CurPage is incremented before each AddPage, so the first page prints as "Page: 1".
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' CurY is the vertical cursor. Print_PageHeader resets it to 110, and every drawn line
    ''' advances it.
    ''' </summary>
    Private CurY As Integer

    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer

    ''' <summary>
    ''' Each DnX value is its LnX value plus 5, for example DnX2 = 205.
    ''' </summary>
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer

    Private rwPatient1 As DataRow
    Private rwPatient2 As DataRow
    Private rwProvider As DataRow

    Private dvState As DataView

    Private dvData As DataView

    Public Sub New(ByVal nIdPatient As Integer)
        Me.IdPatient = nIdPatient

        Me.rwPatient1 = Main.DM.Patient.GetRowById1(Me.IdPatient)
        Me.rwPatient2 = Main.DM.Patient.GetRowById2(Me.IdPatient)

        Me.rwProvider = Main.DM.Phys.GetRowPhysByIdPatient(Me.IdPatient)
        ' Rows come back in date order, so the payment blocks print chronologically.
        Me.dvData = Main.DM.GetData("select * from COPAY where IDPATIENT=" & IdPatient.ToString & " order by DATE")

        Me.dvState = Main.DM.States.GetDataView
    End Sub

    Public Sub RunReport()
        ' When no printers are installed, nothing is built and nothing is shown.
        If (Main.IsInstalledPrinters = True) Then
            ' CreateReportImage always returns True, so the preview follows whenever the image is
            ' built.
            If (CreateReportImage() = True) Then
                ShowReport()
            End If
        End If
    End Sub

    Private Function CreateReportImage() As Boolean
        ' The wait indicator shown here is removed in ShowReport just before the preview opens.
        Main.WaitShow()
        LnX1 = 100
        LnX2 = 200
        LnX3 = 350
        LnX4 = 460
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5

        Print_Init()

        ' The first page is added even when there are no COPAY rows; the report then holds only
        ' the page header.
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)

        For i = 0 To dvData.Count - 1
            ' This check comes before each payment block. The block itself adds 220 units without
            ' a check inside it, so a block starting at CurY 940 ends at 1160.
            If (CurY > 950) Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeader(CurPage)
            End If

            Print_TableHeader(i)

            Print_TableDetails(i, IdPatient)
        Next i

        Return True
    End Function

    Private Function ShowReport() As Boolean
        Main.WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    Private Sub Print_Init()
        RepSys = New RepSys("Credit")
    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer)
        RepSys.AddRectangle(50, 800, 25, 100, "1")

        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")

        RepSys.AddText(60, 200, 75, Main.PrintDate, "L", "3")
        RepSys.AddText(200, 700, 30, "Credit", "C", "1")

        RepSys.AddText(60, 200, 30, Main.DM.Phys.GetFullName(rwProvider), "L", "3")
        RepSys.AddText(200, 700, 75, Main.DM.Patient.GetFullName(rwPatient1), "C", "2")

        ' The header occupies the area above 110, so content on every page resumes at 110.
        CurY = 110
    End Sub

    Private Sub Print_TableHeader(ByVal nRow As Integer)
        CurY += 20

        Dim drowData As DataRowView = dvData(nRow)

        RepSys.AddText(50, 150, CurY, "Provider:", "L", "4")
        RepSys.AddText(110, 700, CurY, Main.DM.Phys.GetFullName(rwProvider), "L", "5")
        CurY += 20
        RepSys.AddText(50, 150, CurY, "Patient:", "L", "4")
        RepSys.AddText(110, 700, CurY, Main.DM.Patient.GetFullName(rwPatient1), "L", "5")
        CurY += 20
        RepSys.AddText(50, 150, CurY, "PAN:", "L", "4")
        RepSys.AddText(110, 700, CurY, CType(rwPatient1("PAN"), String), "L", "5")
        CurY += 40
        RepSys.AddText(50, 150, CurY, "Date:", "L", "4")
        RepSys.AddText(110, 700, CurY, Main.GetDateAsString224(CDate(drowData("DATE"))), "L", "5")
        CurY += 20
        Dim typeString As String
        ' Payment type ids map to labels through Main constants; any other id prints an empty
        ' type.
        Select Case CType(drowData("IDPMTYPE"), Integer)
            Case Main.CN_CASH_1 : typeString = "Cash"
            Case Main.CN_CHECK_2 : typeString = "Check"
            Case Main.CN_CREDITCARD_3 : typeString = "Credit Card"
            Case Main.CN_EFT_4 : typeString = "EFT"
            Case Else : typeString = ""
        End Select
        RepSys.AddText(50, 150, CurY, "Type:", "L", "4")
        RepSys.AddText(110, 700, CurY, typeString, "L", "5")
        CurY += 20
        RepSys.AddText(50, 150, CurY, "Amount:", "L", "4")
        RepSys.AddText(110, 700, CurY, CDec(drowData("AMOUNT")).ToString, "L", "5")
        CurY += 20
        RepSys.AddText(50, 150, CurY, "Balance:", "L", "4")
        RepSys.AddText(110, 700, CurY, CDec(drowData("BALANCE")).ToString, "L", "5")
        CurY += 40
        ' The "Amount" caption sits at 290, and detail amounts are right-aligned to 334, so they
        ' line up under it.
        RepSys.AddText(50, 150, CurY, "Date", "L", "4")
        RepSys.AddText(130, 350, CurY, "Date of Service", "L", "4")
        RepSys.AddText(290, 450, CurY, "Amount", "L", "4")
        CurY += 20
        RepSys.AddLineHor(50, 350, CurY, "1")
    End Sub

    Private Sub Print_TableDetails(ByVal nRow As Integer, ByVal nIdPatient As Integer)
        If (CurY > 950) Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
        End If

        ' Each COPAY row triggers two queries keyed by its ID. That ID is converted to Integer
        ' before it is concatenated into the SQL.
        Dim dv As DataView = Main.DM.GetData("select * from PAYNADJ where IDCOPAY=" & CType(dvData(nRow)("ID"), Integer).ToString & " order by PNBDATE")
        Dim dvRefund As DataView = Main.DM.GetData("select * from copayrefund where IdCopay = " & CType(dvData(nRow)("ID"), Integer).ToString & " order by DATEREFUND")

        Dim i As Integer
        ' The page check runs before each row is drawn, so no detail row starts below 950.
        For i = 0 To dv.Count - 1
            If (CurY > 950) Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeader(CurPage)
            End If

            ' The date of service comes from the claim that each payment row references through
            ' IDCLAIMS.
            Dim dos As Date = CDate(Main.DM.Claims.GetRowById(CType(dv(i)("IDCLAIMS"), Integer))("DOS"))

            RepSys.AddText(50, 700, CurY, Main.GetDateAsString224(CDate(dv(i)("PNBDATE"))), "L", "5")
            RepSys.AddText(130, 700, CurY, Main.GetDateAsString224(dos), "L", "5")
            RepSys.AddText(50, 334, CurY, CDec(dv(i)("AMOUNT")).ToString, "R", "5")
            CurY += 20
        Next i
        For i = 0 To dvRefund.Count - 1
            If (CurY > 950) Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeader(CurPage)
            End If

            RepSys.AddText(50, 700, CurY, Main.GetDateAsString224(CDate(dvRefund(i)("DATEREFUND"))), "L", "5")
            ' Refund rows reuse the date-of-service column for the "-Refund-" marker.
            RepSys.AddText(130, 700, CurY, "-Refund-", "L", "5")
            RepSys.AddText(50, 334, CurY, CDec(dvRefund(i)("REFUND")).ToString, "R", "5")
            CurY += 20
        Next i

        ' The payment view's table is cleared and the view disposed once its rows are drawn.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub
End Class
