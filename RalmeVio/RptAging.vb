''' <summary>
''' Buckets claim balances by age and starts the aging report. RunReport chooses one of two output
''' paths from RptParams: either the shared library report in a maximized viewer, or RptAgingPrint,
''' which receives this instance. GetDays works on one claim at a time. It reads the claim's payment
''' and adjustment rows, works out how many days the balance has been aging, and puts the whole
''' balance into one of four buckets. Dispose releases the held RptParams.
''' </summary>
Public Class RptAging
    Implements IDisposable

    ''' <summary>
    ''' Filter settings for one run; when grouping by insurance, RunReport copies the DOS range,
    ''' provider choice and IsDOS flag into the library's parameters. Its Dispose has nothing to
    ''' release.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "AGING"
        Public IsGroupByInsurance As Boolean = False
        Public Providers As New arProviders
        Public IdProvider As Integer = 0
        Public IsAllProviders As Boolean = False
        Public DOSFROM As Date = #1/1/1900#
        Public DOSTO As Date = #1/1/1900#
        Public IsDOS As Boolean = False
        Public IdInsur As Integer = 0

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class

    Public Params As RptParams
    Public WithEvents RepSys As RepSys

    Public SumTotBalance As Decimal
    Public SumBal1Days As Decimal
    Public SumBal30Days As Decimal
    Public SumBal60Days As Decimal
    Public SumBal90Days As Decimal

    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub
    Public Sub RunReport()
        ' Grouped output goes to the library report, shown as an MDI child at 150% zoom; otherwise
        ' the local printer builds a page image from this instance and shows it only when that
        ' build returns True.
        If Params.IsGroupByInsurance Then
            Dim oParams As New ReportsLibrary.RptAging.Params With {
                .IsDatePeriod = Params.IsDOS,
                .IsAllProviders = Params.IsAllProviders,
                .DateFrom = Params.DOSFROM,
                .DateTo = Params.DOSTO,
                .IdProvider = Params.IdProvider}

            Dim rptLibrary As New ReportsLibrary.RptAging(Main.DM.GetConnection, oParams)
            Dim frRep As New FrReportsViewer(rptLibrary) With {
                .MdiParent = Main.oFrMain,
                .WindowState = FormWindowState.Maximized
            }
            frRep.RptViewer.ZoomPercent = 150
            frRep.Show()
        Else
            Dim rptPrint As New RptAgingPrint(Me)
            If rptPrint.CreateReportImage Then rptPrint.ShowReport()
        End If

    End Sub

    ''' <summary>
    ''' Returns six items in order: total, current (30 days or fewer), 31–60, 61–90 and over-90
    ''' balances, then the day count. Exactly one bucket receives nBalance, so the total equals
    ''' nBalance. Rows are read in PNBDATE order, which the loop below depends on.
    ''' </summary>
    Public Function GetDays(IdClaim As Integer, ClaimDOS As Date, nBalance As Decimal, IdPatient As Integer) As ArrayList
        Dim Data As New ArrayList
        ' PTYPE joins the two type codes as text, so codes 2 and 1 become "21".
        Dim dv As DataView = Main.DM.GetData("select CONCAT( CAST(PNBTYPE AS CHAR), CAST(PNBTYPE2 AS CHAR)) as PTYPE, PNBDATE from PAYNADJ where IDCLAIMS=" & IdClaim.ToString & " order by PNBDATE ")
        Dim nBal1 As Decimal = CType(0, Decimal)
        Dim nBal30 As Decimal = CType(0, Decimal)
        Dim nBal60 As Decimal = CType(0, Decimal)
        Dim nBal90 As Decimal = CType(0, Decimal)
        Dim nDays As Integer = 0
        Dim ts As TimeSpan
        Dim type As String
        Dim dt As Date
        Dim dPayment As Date = #1/1/1900#
        Dim bPaymentExists As Boolean = False
        ' nLast stays -1 until a row changes it; it ends as 1 only when the first row is "23" and
        ' no later row resets it.
        Dim nLast As Integer = -1
        Dim dLast As Date = #1/1/1900#
        Dim bDataClear As Boolean = False

        If dv.Count > 0 Then
            For i As Integer = 0 To dv.Count - 1
                Dim row As DataRowView = dv(i)
                type = row.Item("PTYPE")
                dt = CType(row.Item("PNBDATE"), Date)
                Select Case type
                    Case "11", "31"
                        bDataClear = False
                        bPaymentExists = False : dPayment = #1/1/1900# : nLast = 0
                    Case "12"
                        bDataClear = False
                        bPaymentExists = False : dPayment = #1/1/1900# : nLast = 0
                    Case "13"
                        bDataClear = False
                        bPaymentExists = False : dPayment = #1/1/1900# : nLast = 0
                    Case "21"
                        bDataClear = False
                        ' Keeps the earliest payment since the last restart; later payments do not
                        ' move the date.
                        If Not bPaymentExists Then bPaymentExists = True : dPayment = dt
                        nLast = 0
                    Case "22"
                        bDataClear = False
                        If Not bPaymentExists Then bPaymentExists = True : dPayment = dt
                        nLast = 0
                    ' "23" does not restart tracking; it marks the claim when it is the last row,
                    ' and sets dPayment if no payment has been seen.
                    Case "23"
                        bDataClear = True
                        If nLast = -1 Then nLast = 1
                        If dPayment = #1/1/1900# Then dPayment = dt
                    Case Else
                        bDataClear = False
                        nLast = 0
                End Select
            Next

            ' A claim whose rows are all "23" is aged as if paid, from the first such row's date.
            If nLast = 1 Then
                bPaymentExists = True
                bDataClear = False
            End If

            If bPaymentExists Then
                If dPayment > #1/1/1900# Then
                    ts = Date.Today.Subtract(dPayment)
                    nDays = ts.Days
                    If nDays < 0 Then nDays = 0
                Else
                    nDays = 0
                End If
            Else
                nDays = 0
            End If

            ' When the final row is "23" but not every row is, days run from dPayment, which that
            ' row set if it was still unset.
            If bDataClear Then
                ts = Date.Today.Subtract(dPayment)
                nDays = ts.Days
                If nDays < 0 Then nDays = 0
            End If

            Dim l1 As Boolean = False
            Dim l30 As Boolean = False
            Dim l60 As Boolean = False
            Dim l90 As Boolean = False
            ' Later tests override earlier ones, so 45 days lands in the 30 bucket and 95 in the
            ' 90 bucket; 30 or fewer stay current.
            If nDays > 30 Then l30 = True : l60 = False : l90 = False
            If nDays > 60 Then l30 = False : l60 = True : l90 = False
            If nDays > 90 Then l30 = False : l60 = False : l90 = True
            If Not (l30 Or l60 Or l90) Then l1 = True

            If l1 Then nBal1 = nBalance
            If l30 Then nBal30 = nBalance
            If l60 Then nBal60 = nBalance
            If l90 Then nBal90 = nBalance

            Data.Add(nBal1 + nBal30 + nBal60 + nBal90)
            Data.Add(nBal1)
            Data.Add(nBal30)
            Data.Add(nBal60)
            Data.Add(nBal90)
            Data.Add(nDays)
        Else
            ' Without payment rows the claim ages from its date of service; a future DOS gives a
            ' negative count, which falls in the current bucket.
            ts = Today.Date.Subtract(ClaimDOS)
            nDays = ts.Days
            Dim l1 As Boolean = False
            Dim l30 As Boolean = False
            Dim l60 As Boolean = False
            Dim l90 As Boolean = False
            If nDays > 30 Then l30 = True : l60 = False : l90 = False
            If nDays > 60 Then l30 = False : l60 = True : l90 = False
            If nDays > 90 Then l30 = False : l60 = False : l90 = True
            If Not (l30 Or l60 Or l90) Then l1 = True

            If l1 Then nBal1 = nBalance
            If l30 Then nBal30 = nBalance
            If l60 Then nBal60 = nBalance
            If l90 Then nBal90 = nBalance

            Data.Add(nBal1 + nBal30 + nBal60 + nBal90)
            Data.Add(nBal1)
            Data.Add(nBal30)
            Data.Add(nBal60)
            Data.Add(nBal90)
            Data.Add(nDays)
        End If

        dv.Dispose()
        dv = Nothing
        Return Data
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the owned RptParams is released; RepSys is left as is.
        If disposing AndAlso Params IsNot Nothing Then
            Params.Dispose()
            Params = Nothing
        End If
    End Sub
End Class
