''' <summary>
''' Builds and previews a paged electronic-payment report through RepSys, with one block per claim
''' in Params.Claims. RunReport calls CreateReportImage, which sets the column positions, creates
''' the RepSys and opens page one. For each claim it checks for a page break, draws the column
''' header and then the claim's rows, and ShowReport then previews the result. CurY is the shared
''' downward cursor that every drawing step reads and advances. CheckNewPage and NextAdjRow start a
''' new page once it passes 900.
''' </summary>
Public Class RptEPayments : Implements IDisposable
    ''' <summary>
    ''' This initializer runs under both constructors, so a RptParams, and its read of the reasons
    ''' XML, is created even when the second constructor then replaces it.
    ''' </summary>
    Public Params As New RptParams
    Dim RepSys As RepSys
    Dim CurPage As Integer = 0
    ''' <summary>
    ''' Print_PageHeader resets this to 110, just below the heading box that ends at 100.
    ''' </summary>
    Dim CurY As Integer
    Dim PayerName As String

    ''' <summary>
    ''' Set in CreateReportImage to 50, 120, 255, 310, 370, 430, 485, 540, 740 and 800, bounding the
    ''' PAN, patient, service date, procedure, billed, date paid, paid, reason and amount columns.
    ''' </summary>
    Dim LnX1 As Integer, LnX2 As Integer, LnX3 As Integer, LnX4 As Integer, LnX5 As Integer, LnX6 As Integer, LnX7 As Integer, LnX8 As Integer, LnX9 As Integer, Lnx10 As Integer
    Dim DnX1 As Integer, DnX2 As Integer, DnX3 As Integer, DnX4 As Integer, DnX5 As Integer, DnX6 As Integer, DnX7 As Integer, DnX8 As Integer, Dnx9 As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal oParams As RptParams, ByVal Payer As String)
        Params = oParams
        PayerName = Payer
    End Sub

    Private Sub Print_Init()
        RepSys = New RepSys("Electronic Payment")
    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal sStr1 As String)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Electronic Payment", "C", "1")
        RepSys.AddText(200, 700, 55, sStr1, "C", "2")
        CurY = 110
    End Sub
    Private Sub Print_TableHeader()
        Dim wDet As Integer = 30
        RepSys.AddRectangle(LnX1, Lnx10, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX4, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX5, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX6, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX7, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX8, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX9, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX1, LnX2, CurY + 5, "PAN", "L", "4")
        RepSys.AddText(DnX2, LnX3, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX3, LnX4, CurY, "Date of", "L", "4")
        RepSys.AddText(DnX3, LnX4, CurY + 11, "Service", "L", "4")
        RepSys.AddText(DnX4, LnX5, CurY + 5, "Proc", "L", "4")
        RepSys.AddText(DnX5, LnX6, CurY + 5, "Billed", "L", "4")
        RepSys.AddText(DnX6, LnX7, CurY, "Date", "L", "4")
        RepSys.AddText(DnX6, LnX7, CurY + 11, "Paid", "L", "4")
        RepSys.AddText(DnX7, LnX8, CurY + 5, "Paid", "L", "4")
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 5, "Reason", "L", "4")
        RepSys.AddText(Dnx9, Lnx10 - 5, CurY + 5, "Amount", "R", "4")
        CurY = CurY + wDet
    End Sub
    ''' <summary>
    ''' Draws the patient cells once, then one 20-high row per service with its adjustments stacked
    ''' in the reason and amount columns, then Totals, Claim Status and Claim Forward rows.
    ''' </summary>
    Private Sub Print_TableDetails(ByVal eClaim As epClaim.drClaim)
        Dim wDet As Integer = 20
        RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX4, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX1, LnX2, CurY + 1, eClaim.PatPAN, "L", "5")
        RepSys.AddText(DnX2, LnX3, CurY + 1, DM.Patient.GetFullName(eClaim.IdPat), "L", "5")
        RepSys.AddText(DnX3, LnX4, CurY + 1, GetDateAsString(eClaim.DOS), "L", "5")
        For nSv As Integer = 0 To eClaim.SVC.Count - 1
            Dim sRea As String
            Dim sLine As String
            ' The page break is tested before each service after the first. Adjustment rows,
            ' wrapped reason rows and the totals rows are checked as they are added.
            If nSv <> 0 Then CheckNewPage(True, eClaim)
            ' Later services box only the service columns, so the patient cells appear once per
            ' claim and page.
            If nSv <> 0 Then
                CurY = CurY + wDet
                RepSys.AddRectangle(LnX4, LnX8, CurY, CurY + wDet, "1")
            End If
            RepSys.AddLineVer(LnX5, CurY, CurY + wDet, "1")
            RepSys.AddLineVer(LnX6, CurY, CurY + wDet, "1")
            RepSys.AddLineVer(LnX7, CurY, CurY + wDet, "1")

            RepSys.AddText(DnX4, LnX5, CurY + 1, eClaim.SVC(nSv).ProcCode, "L", "5")
            RepSys.AddText(DnX5, LnX6, CurY + 1, eClaim.SVC(nSv).TotChrg.ToString("#0.00"), "R", "5")
            ' Every service row shows the single payment date from Params.
            RepSys.AddText(DnX6, LnX7, CurY + 1, GetDateAsString(Params.PaymentDate), "L", "5")
            RepSys.AddText(DnX7, LnX8 - 2, CurY + 1, eClaim.SVC(nSv).AmtPaid.ToString("#0.00"), "R", "5")

            ' Top of this service's reason/amount frame; NextAdjRow moves it when the adjustments
            ' spill onto a new page.
            Dim curLine As Integer = CurY
            For y As Integer = 0 To eClaim.SVC(nSv).AdjLine.Count - 1
                If y <> 0 Then NextAdjRow(eClaim, curLine)
                RepSys.AddText(Dnx9, Lnx10 - 2, CurY + 1, eClaim.SVC(nSv).AdjLine(y).AMT.ToString("#0.00"), "R", "5")
                ' An unknown code gives an empty string, which skips the wrap loop and prints a
                ' blank reason.
                sLine = Params.GetReasonByCode(eClaim.SVC(nSv).AdjLine(y).Reason)
                ' Wraps at 35 characters per row: an 80-character reason prints as 35, 35 and 10
                ' characters on three rows, moving CurY down 40.
                While sLine.Length > 35
                    sRea = sLine.Substring(0, 35)
                    sLine = sLine.Substring(35)
                    RepSys.AddText(DnX8, LnX9, CurY + 1, sRea, "L", "5")
                    NextAdjRow(eClaim, curLine)
                End While
                RepSys.AddText(DnX8, LnX9, CurY + 1, sLine, "L", "5")
                ' The frame spans from curLine to the current row, so it grows with each
                ' adjustment and wrapped line.
                RepSys.AddRectangle(LnX8, Lnx10, curLine, CurY + wDet, "1")
                RepSys.AddLineVer(LnX9, curLine, CurY + wDet, "1")
            Next
        Next
        CheckNewPage(False, eClaim)
        CurY = CurY + wDet
        RepSys.AddText(DnX4, LnX5 - 5, CurY, "Totals", "R", "4")
        RepSys.AddRectangle(LnX5, Lnx10, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX6, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX7, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX8, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX5, LnX6 - 2, CurY + 1, eClaim.TotChrg.ToString("#0.00"), "R", "5")
        RepSys.AddText(DnX7, LnX8 - 2, CurY + 1, eClaim.AmtPaid.ToString("#0.00"), "R", "5")
        CheckNewPage(False, eClaim)
        CurY = CurY + wDet
        RepSys.AddText(DnX4, LnX7 - 5, CurY, "Claim Status", "R", "4")
        RepSys.AddRectangle(LnX7, Lnx10, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX7, Lnx10, CurY + 1, eClaim.ClaimStatus, "C", "5")
        CheckNewPage(False, eClaim)
        CurY = CurY + wDet
        RepSys.AddText(DnX4, LnX7 - 5, CurY, "Claim Forward", "R", "4")
        RepSys.AddRectangle(LnX7, Lnx10, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX7, Lnx10, CurY + 1, eClaim.NextPayerName, "C", "5")
        CurY = CurY + wDet
    End Sub

    ''' <summary>
    ''' With IsTableHeader set, a new page also gets the column header and the claim's patient
    ''' cells. CurY is then left 20 above that row so the caller's own 20-unit advance lands beside
    ''' them: the header ends at 140, the cells are drawn at 140 and CurY is left at 120.
    ''' </summary>
    Private Sub CheckNewPage(ByVal IsTableHeader As Boolean, ByVal eClaim As epClaim.drClaim)
        If CurY > 900 Then
            CurPage = CurPage + 1
            RepSys.AddPage()
            Print_PageHeader(CurPage, PayerName)
            If IsTableHeader Then
                Print_TableHeader()
                RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + 20, "1")
                RepSys.AddLineVer(LnX2, CurY, CurY + 20, "1")
                RepSys.AddLineVer(LnX3, CurY, CurY + 20, "1")
                RepSys.AddLineVer(LnX4, CurY, CurY + 20, "1")
                RepSys.AddText(DnX1, LnX2, CurY + 1, eClaim.PatPAN, "L", "5")
                RepSys.AddText(DnX2, LnX3, CurY + 1, DM.Patient.GetFullName(eClaim.IdPat), "L", "5")
                RepSys.AddText(DnX3, LnX4, CurY + 1, GetDateAsString(eClaim.DOS), "L", "5")
                CurY = CurY - 20
            End If
        End If
    End Sub
    ''' <summary>
    ''' Before advancing, a page break first closes the open reason/amount frame on the old page.
    ''' curLine then moves to 140, the row where drawing resumes.
    ''' </summary>
    Private Sub NextAdjRow(ByVal eClaim As epClaim.drClaim, ByRef curLine As Integer)
        If CurY > 900 Then
            RepSys.AddRectangle(LnX8, Lnx10, curLine, CurY + 20, "1")
            RepSys.AddLineVer(LnX9, curLine, CurY + 20, "1")
            CheckNewPage(True, eClaim)
            curLine = CurY + 20
        End If
        CurY = CurY + 20
    End Sub
    Private Function CreateReportImage() As Boolean
        Dim eClaim As New epClaim
        LnX1 = 50
        LnX2 = LnX1 + 70
        LnX3 = LnX2 + 135
        LnX4 = LnX3 + 55
        LnX5 = LnX4 + 60
        LnX6 = LnX5 + 60
        LnX7 = LnX6 + 55
        LnX8 = LnX7 + 55
        LnX9 = LnX8 + 200
        Lnx10 = 800


        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5
        Dnx9 = LnX9 + 5


        Print_Init()
        CurPage = CurPage + 1
        RepSys.AddPage()
        Print_PageHeader(CurPage, PayerName)
        ' The column header is redrawn for every claim, and each claim is followed by a 20-unit
        ' gap.
        For x As Integer = 0 To Params.Claims.Count - 1
            Call CheckNewPage(False, Params.Claims(x))
            Print_TableHeader()
            Print_TableDetails(Params.Claims(x))
            CurY = CurY + 20
        Next

        Return True
    End Function

    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function
    Public Sub RunReport()
        If CreateReportImage() Then
            ShowReport()
        End If
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Holds the claims, the payment date shown on every service row, and the adjustment reason
    ''' table loaded from ADJREASON.XML on construction.
    ''' </summary>
    Public Class RptParams : Implements IDisposable
        Public RepType As String = "EPAYMENTS"
        Public Claims As epClaim
        Public PaymentDate As Date
        Public ClmAdjReasonsXML As New DataSet
        Sub New()
            Dim stream As IO.Stream = RM.GetFileAsStream("ADJREASON.XML")
            ClmAdjReasonsXML.ReadXml(stream)
            stream.Close()
        End Sub
#Region " IDisposable Support "
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
            End If
        End Sub
#End Region
        ''' <summary>
        ''' Scans the first table for a row whose trimmed Code equals SCode (SCode itself is not
        ''' trimmed). It returns the first match's name, or an empty string when there is no match.
        ''' </summary>
        Public Function GetReasonByCode(ByVal SCode As String) As String
            Dim rstring As String = ""
            For z As Integer = 0 To ClmAdjReasonsXML.Tables(0).Rows.Count - 1
                If CType(ClmAdjReasonsXML.Tables(0).Rows(z)("Code"), String).Trim = SCode Then
                    rstring = CType(ClmAdjReasonsXML.Tables(0).Rows(z)("name"), String)
                    Exit For
                End If
            Next

            Return rstring
        End Function
    End Class

End Class
