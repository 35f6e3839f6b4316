''' <summary>
''' Builds a paged "Monthly Summary" report through RepSys for each selected provider or patient
''' group, comparing a reported month (MonthFrom/YearFrom) with a comparison month
''' (MonthFromPrev/YearFromPrev) and then charting the twelve months of YearFrom. RunReport calls
''' CreateReportImage, which sets the table column positions, creates the RepSys document and then
''' calls Print_OneProvider or Print_OnePatGroup for each entity. Each of those starts a page, draws
''' the page header and table header, fills the table in PrintItems and adds graphs in PrintGraphs,
''' after which ShowReport previews the result. The drawing methods share state through CurY,
''' CurPage, RowHeight and the column fields. Each step draws at CurY and moves it down, so they
''' must run in this order.
''' </summary>
Public Class RptMonthlySum
  Implements IDisposable

  ''' <summary>
  ''' Options supplied through the constructor. The Dispose overload disposes it along with this
  ''' report.
  ''' </summary>
  Private Params As RptParams
  ''' <summary>
  ''' Report document that every drawing call writes into. It is Nothing until Print_Init runs
  ''' inside CreateReportImage, so no Print_ method may be called before that.
  ''' </summary>
  Private RepSys As RepSys

  ''' <summary>
  ''' Running page number, incremented just before each RepSys.AddPage. It is never reset, so
  ''' numbering continues across all providers or groups and across repeated RunReport calls on the
  ''' same instance.
  ''' </summary>
  Private CurPage As Integer
  ''' <summary>
  ''' Vertical drawing cursor in report units. Print_PageHeader sets it to 110 or 130, each table
  ''' row adds RowHeight, each graph adds 440, and PrintGraphs moves or resets it before graphs are
  ''' drawn.
  ''' </summary>
  Private CurY As Integer

  ''' <summary>
  ''' Height of a data row in PrintItems. It is set to 20 on every page, while Print_TableHeader
  ''' uses its own local 30 for the heading row.
  ''' </summary>
  Private RowHeight As Integer

  ''' <summary>
  ''' X positions of the four vertical table borders: item label from LnX1 to LnX2, reported month
  ''' from LnX2 to LnX3, comparison month from LnX3 to LnX4. They are assigned in CreateReportImage.
  ''' </summary>
  Private LnX1 As Integer
  Private LnX2 As Integer
  Private LnX3 As Integer
  Private LnX4 As Integer

  ''' <summary>
  ''' Left edges for cell text, each 5 units right of the matching border. Right-aligned values end
  ''' 5 units left of the next border.
  ''' </summary>
  Private DnX1 As Integer
  Private DnX2 As Integer
  Private DnX3 As Integer

  ''' <summary>
  ''' Caller-filled settings for one run. The report reads them but never changes them.
  ''' </summary>
  Public Class RptParams
    Implements IDisposable

    Public RepType As String = "MONTHLYSUM"

    ''' <summary>
    ''' Decides every branch in the report: provider branches use Providers and provider or claim
    ''' columns, and the other branch uses PatGroups and the patient group column.
    ''' </summary>
    Public ReportSelectBy As Reports.ReportSelectBy = Reports.ReportSelectBy.Providers

    Public IsAllProviders As Boolean = False
    Public IsAllPatGroups As Boolean = False
    ''' <summary>
    ''' Only used with provider selection. When True, IdInsurance is passed to every provider page,
    ''' and PrintItems adds a CLAIMS.IDINSUR filter to charges, payments and visits only when that
    ''' id is above zero.
    ''' </summary>
    Public IsGroupByInsur As Boolean = False
    Public IdInsurance As Integer = 0

    Public IdProvider As Integer
    Public IdPatGroup As Integer

    ''' <summary>
    ''' Switches for the optional table rows. Payments, the four credit rows and Grand Total are
    ''' printed whatever these hold.
    ''' </summary>
    Public PrimaryPayments As Boolean = False
    Public SecondaryPayments As Boolean = False
    Public TertiaryPayments As Boolean = False
    Public PatientPay As Boolean = False
    Public Adjustments As Boolean = False
    Public CoPay As Boolean = False
    Public Refund As Boolean = False

    Public DeductibleBilled As Boolean = False
    Public DeductiblePaid As Boolean = False

    ''' <summary>
    ''' Beyond their table rows, these two also decide whether PrintGraphs opens an extra page and
    ''' draws the visits and new-patient graphs.
    ''' </summary>
    Public Visits As Boolean = False
    Public NewPatients As Boolean = False

    ''' <summary>
    ''' Collection iterated by index in CreateReportImage. Only the one matching ReportSelectBy is
    ''' read, so only that one needs to be set.
    ''' </summary>
    Public Providers As arProviders
    Public PatGroups As arPatGroups

    ''' <summary>
    ''' Reported month, shown in the first value column and the page header. YearFrom alone also
    ''' picks the year charted by every graph.
    ''' </summary>
    Public MonthFrom As Integer
    Public YearFrom As Integer

    ''' <summary>
    ''' Comparison month used for the right-hand value column. The constructor defaults it to the
    ''' same month as MonthFrom, so both columns match unless the caller changes it.
    ''' </summary>
    Public MonthFromPrev As Integer
    Public YearFromPrev As Integer

    Public MonthYTD As Integer = 1
    Public YearYTD As Integer = 2000

    ''' <summary>
    ''' Month numbers used only for the two column headings in Print_TableHeader. The figures
    ''' themselves come from MonthFrom and MonthFromPrev, so the caller sets these pairs together or
    ''' the headings will not match the data.
    ''' </summary>
    Public DataMonthNumber As Integer
    Public DataPrevMonthNumber As Integer

    ''' <summary>
    ''' Sets the reported, comparison and YTD periods to the current month and year. A caller that
    ''' wants other periods overwrites the fields after construction.
    ''' </summary>
    Public Sub New()
      MonthFrom = Today.Month
      YearFrom = Today.Year

      MonthFromPrev = Today.Month
      YearFromPrev = Today.Year

      MonthYTD = Today.Month
      YearYTD = Today.Year

      Dim SI = Main.SI

    End Sub

    ''' <summary>
    ''' Standard dispose pattern. The options hold no resources, so Dispose(True) does nothing
    ''' beyond suppressing finalization.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub

  End Class

  ' ==============================================================================
  ' ==============================================================================
  Public Sub New(oParams As RptParams)
    ' Only stores the options. Nothing is queried or drawn until RunReport.
    Params = oParams
  End Sub

  ' ==============================================================================
  Public Sub RunReport()

    ' CreateReportImage as written returns True after drawing every page, so the preview always
    ' follows the build.
    If CreateReportImage() Then
      ShowReport()
    End If

  End Sub

  ' ==============================================================================
  Private Function CreateReportImage() As Boolean
    Dim i As Integer

    ' Shows the wait indicator for the whole build. ShowReport removes it just before the preview
    ' appears.
    Main.WaitShow()

    ' Column layout in report units: label 50–240, reported month 240–340, comparison month
    ' 340–440. Page headers and graphs span 50–800.
    LnX1 = 50
    LnX2 = 240
    LnX3 = 340
    LnX4 = 440

    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5

    ' Must run before any page is added, because every drawing method writes into the RepSys it
    ' creates.
    Print_Init()

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      ' With grouping by insurance, every provider page is filtered by the same IdInsurance.
      ' Otherwise 0 is passed, which turns off the insurance filter and leaves the insurance name
      ' empty.
      If Params.IsGroupByInsur Then
        For i = 0 To Params.Providers.Count - 1
          Print_OneProvider(Params.Providers(i), Params.IdInsurance)
        Next
      Else
        For i = 0 To Params.Providers.Count - 1
          Print_OneProvider(Params.Providers(i), 0)
        Next
      End If

    Else
      ' Group pages get no insurance line and never filter by insurance.
      For i = 0 To Params.PatGroups.Count - 1
        Print_OnePatGroup(Params.PatGroups(i))
      Next
    End If

    Return True

  End Function

  ' ==============================================================================
  Private Sub Print_OneProvider(Provider As arProviders.drProvider, idInsurance As Integer)

    ' Each provider starts on its own page, and its graphs may add one more page.
    CurPage += 1
    RepSys.AddPage()
    Dim sInsurName As String = ""
    If idInsurance > 0 Then
      ' Looks up the insurance name only for a positive id. With 0 it stays empty, but the header
      ' still receives the non-empty label "Insurance: ", so provider pages always use the taller
      ' header with an insurance line.
      sInsurName = Main.DM.GetDataFieldString("SELECT TRIM(NAME) as NAME FROM INSUR WHERE ID = " & idInsurance.ToString()).Trim()
    End If
    Print_PageHeader("Provider: " & Provider.FullName, "Insurance: " & sInsurName, CurPage)

    ' Reset for every page before PrintItems draws its rows at 20 units each.
    RowHeight = 20

    ' Order matters: the page header sets CurY, the table header and PrintItems move it down, and
    ' PrintGraphs places the first graph relative to where the table ended.
    Print_TableHeader()
    PrintItems(Provider, Nothing, idInsurance)

    PrintGraphs(Provider, Nothing)

  End Sub

  ' ==============================================================================
  Private Sub Print_OnePatGroup(Group As arPatGroups.drPatGroup)

    ' Same page sequence as Print_OneProvider, but the group is passed in place of the provider
    ' and the short header without an insurance line is used.
    CurPage += 1
    RepSys.AddPage()
    Print_PageHeader("Patient Group: " & Group.FullName, "", CurPage)

    RowHeight = 20

    Print_TableHeader()
    PrintItems(Nothing, Group, 0)

    PrintGraphs(Nothing, Group)

  End Sub

  ' ==============================================================================
  Private Sub PrintItems(Provider As arProviders.drProvider, Group As arPatGroups.drPatGroup, idInsur As Integer)

    ' Charges sums TRANSACT.UNITSCHARG for transactions whose SERVFROM falls in the reported
    ' month. Charges2 does the same for the comparison month. The provider branches join CLAIMS on
    ' the rendering provider, and the group branch also joins PATIENT2 to match the patient's
    ' group.
    Dim Charges As Decimal
    Dim Charges2 As Decimal

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then

      ' A positive insurance id narrows both charge sums to claims filed with that insurance. With
      ' 0 all of the provider's claims count.
      If idInsur > 0 Then

        Charges = Main.DM.GetDataSum("select sum(TRANSACT.UNITSCHARG) from TRANSACT JOIN CLAIMS ON CLAIMS.ID=TRANSACT.IDCLAIMS " & _
                                   "where CLAIMS.IDINSUR = " & idInsur.ToString() & " AND CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(transact.SERVFROM)=" & _
                                      Params.MonthFrom.ToString() & " and year(transact.SERVFROM)=" & Params.YearFrom.ToString())

        Charges2 = Main.DM.GetDataSum("select sum(TRANSACT.UNITSCHARG) from TRANSACT JOIN CLAIMS ON CLAIMS.ID=TRANSACT.IDCLAIMS " & _
                                      "where CLAIMS.IDINSUR = " & idInsur.ToString() & " AND CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(transact.SERVFROM)=" & _
                                      Params.MonthFromPrev.ToString() & " and year(transact.SERVFROM)=" & Params.YearFromPrev.ToString())

      Else

        Charges = Main.DM.GetDataSum("select sum(TRANSACT.UNITSCHARG) from TRANSACT JOIN CLAIMS ON CLAIMS.ID=TRANSACT.IDCLAIMS " & _
                                     "where CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(transact.SERVFROM)=" & _
                                     Params.MonthFrom.ToString() & " and year(transact.SERVFROM)=" & Params.YearFrom.ToString())

        Charges2 = Main.DM.GetDataSum("select sum(TRANSACT.UNITSCHARG) from TRANSACT JOIN CLAIMS ON CLAIMS.ID=TRANSACT.IDCLAIMS " & _
                                      "where CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(transact.SERVFROM)=" & _
                                      Params.MonthFromPrev.ToString() & " and year(transact.SERVFROM)=" & Params.YearFromPrev.ToString())

      End If


    Else
      Charges = Main.DM.GetDataSum("select sum(TRANSACT.UNITSCHARG) from TRANSACT JOIN CLAIMS ON CLAIMS.ID=TRANSACT.IDCLAIMS JOIN PATIENT2 on patient2.id=claims.IDPATIENT " & _
                                   "where PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(transact.SERVFROM)=" & _
                                    Params.MonthFrom.ToString() & " and year(transact.SERVFROM)=" & Params.YearFrom.ToString())

      Charges2 = Main.DM.GetDataSum("select sum(TRANSACT.UNITSCHARG) from TRANSACT JOIN CLAIMS ON CLAIMS.ID=TRANSACT.IDCLAIMS JOIN PATIENT2 on patient2.id=claims.IDPATIENT " & _
                                    "where PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(transact.SERVFROM)=" & _
                                     Params.MonthFromPrev.ToString() & " and year(transact.SERVFROM)=" & Params.YearFromPrev.ToString())

    End If

    ' Payment and adjustment rows from PAYNADJ dated in each month, picked the same way as the
    ' charges. The comparison query fetches only the four columns the classification loop reads.
    Dim PNB As DataView
    Dim PNBPrev As DataView

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then

      If idInsur > 0 Then
        PNB = Main.DM.GetData("select AMOUNT,PNBTYPE,PAYNADJ.IDPATIENT,PNBTYPE2,PNBDATE,IDCOPAY from PAYNADJ,CLAIMS " & _
                                "where CLAIMS.IDINSUR = " & idInsur.ToString() & " AND PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDRENDPROV=" & _
                                Provider.Id.ToString() & " and month(PAYNADJ.PNBDATE)=" & Params.MonthFrom.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                                Params.YearFrom.ToString() & " order by PAYNADJ.IDPATIENT")


        PNBPrev = Main.DM.GetData("select AMOUNT,PNBTYPE,PNBTYPE2,IDCOPAY from PAYNADJ,CLAIMS " & _
                                  "where CLAIMS.IDINSUR = " & idInsur.ToString() & " AND PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDRENDPROV=" & _
                                  Provider.Id.ToString() & " and month(PAYNADJ.PNBDATE)=" & Params.MonthFromPrev.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                                  Params.YearFromPrev.ToString() & " order by PAYNADJ.IDPATIENT")
      Else
        PNB = Main.DM.GetData("select AMOUNT,PNBTYPE,PAYNADJ.IDPATIENT,PNBTYPE2,PNBDATE,IDCOPAY from PAYNADJ,CLAIMS where " & _
                              "PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDRENDPROV=" & _
                              Provider.Id.ToString() & " and month(PAYNADJ.PNBDATE)=" & Params.MonthFrom.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                              Params.YearFrom.ToString() & " order by PAYNADJ.IDPATIENT")

        PNBPrev = Main.DM.GetData("select AMOUNT,PNBTYPE,PNBTYPE2,IDCOPAY from PAYNADJ,CLAIMS where " & _
                                  "PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDRENDPROV=" & _
                                  Provider.Id.ToString() & " and month(PAYNADJ.PNBDATE)=" & Params.MonthFromPrev.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                                  Params.YearFromPrev.ToString() & " order by PAYNADJ.IDPATIENT")
      End If

    Else

      ' Group pages match PAYNADJ rows through their own IDPATIENT to the patient's group, not
      ' through a claim, so rows without a claim can count here too.
      PNB = Main.DM.GetData("select AMOUNT,PNBTYPE,IDPATIENT,PNBTYPE2,PNBDATE,IDCOPAY from PAYNADJ,PATIENT2 where " & _
                               "PAYNADJ.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & _
                               Group.Id.ToString() & " and month(PAYNADJ.PNBDATE)=" & Params.MonthFrom.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                               Params.YearFrom.ToString() & " order by PAYNADJ.IDPATIENT")

      PNBPrev = Main.DM.GetData("select AMOUNT,PNBTYPE,PNBTYPE2,IDCOPAY from PAYNADJ,PATIENT2 where " & _
                                "PAYNADJ.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & _
                                Group.Id.ToString() & " and month(PAYNADJ.PNBDATE)=" & Params.MonthFromPrev.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                                Params.YearFromPrev.ToString() & " order by PAYNADJ.IDPATIENT")
    End If

    ' Each figure gets a pair of accumulators: the first for the reported month, the second,
    ' ending in Prev, for the comparison month. The two loops below fill them by transaction type.
    Dim PaymentData As Decimal = 0
    Dim PaymentDataPrev As Decimal = 0

    Dim PaymentPrimary As Decimal = 0
    Dim PaymentPrimaryPrev As Decimal = 0

    Dim PaymentSecondary As Decimal = 0
    Dim PaymentSecondaryPrev As Decimal = 0

    Dim PaymentTertiary As Decimal = 0
    Dim PaymentTertiaryPrev As Decimal = 0

    Dim PaymentIndependent As Decimal = 0
    Dim PaymentIndependentPrev As Decimal = 0

    Dim PatPay As Decimal = 0
    Dim PatPayPrev As Decimal = 0

    Dim Adjustments As Decimal = 0
    Dim AdjustmentsPrev As Decimal = 0

    Dim CoPay As Decimal = 0
    Dim CoPayPrev As Decimal = 0

    Dim CoPayBilled As Decimal = 0
    Dim CoPayBilledPrev As Decimal = 0

    Dim CoPayToNowBilled As Decimal = 0
    Dim CoPayToNowBilledPrev As Decimal = 0
    Dim CoPayToNowPaid As Decimal = 0
    Dim CoPayToNowPaidPrev As Decimal = 0

    Dim Refund As Decimal = 0
    Dim RefundPrev As Decimal = 0

    Dim DeductibleBilled As Decimal = 0
    Dim DeductibleBilledPrev As Decimal = 0
    Dim DeductiblePaid As Decimal = 0
    Dim DeductiblePaidPrev As Decimal = 0

    Dim rPNB As DataRowView

    ' Sorts each row of the reported month by PNBTYPE and, for payments, by PNBTYPE2. For example,
    ' a payment of 50 with patient PNBTYPE2 and IDCOPAY 7 adds 50 to both credit-applied totals
    ' and nothing to PatPay. A CN_COPAY_5 row of 20 with IDCOPAY 7 adds 20 to CoPayBilled and to
    ' CoPayToNowBilled, so Credit Applied Total becomes 70.
    For i = 0 To PNB.Count - 1

      rPNB = PNB.Item(i)

      Select Case CInt(rPNB("PNBTYPE"))

        Case Main.CN_PAYMENT_1
          PaymentData += CDec(rPNB("AMOUNT"))
          ' Payment sources other than the six listed still count in PaymentData here but in none
          ' of the per-source totals.
          Select Case CInt(rPNB("PNBTYPE2"))
            Case Main.CN_PRIMARY_1 : PaymentPrimary += CDec(rPNB("AMOUNT"))
            Case Main.CN_SECONDARY_2 : PaymentSecondary += CDec(rPNB("AMOUNT"))
            Case Main.CN_TERTIARY_6 : PaymentTertiary += CDec(rPNB("AMOUNT"))
            Case Main.CN_INDEPENDENT_7 : PaymentIndependent += CDec(rPNB("AMOUNT"))
            Case Main.CN_PATIENT_3
              ' A patient payment tied to a copay record counts as credit applied, both billed and
              ' paid, instead of as patient pay.
              If CInt(rPNB("IDCOPAY")) > 0 Then
                CoPayToNowBilled += CDec(rPNB("AMOUNT"))
                CoPayToNowPaid += CDec(rPNB("AMOUNT"))
              Else
                PatPay += CDec(rPNB("AMOUNT"))
              End If
            Case Main.CN_LAWYER_4 : PatPay += CDec(rPNB("AMOUNT"))
          End Select

        ' Types with an empty Case are read but contribute to no total. Listing them keeps them
        ' out of the Case Else warning.
        Case Main.CN_BILLED_2

        Case Main.CN_ADJUSTMENTS_3 : Adjustments += CDec(rPNB("AMOUNT"))
        ' Refunds accumulate with a minus sign, so refund rows totalling 25 leave Refund at -25,
        ' which the Refund row prints as -25.00.
        Case Main.CN_REFUND_4 : Refund -= CDec(rPNB("AMOUNT"))

        Case Main.CN_COPAY_5

          ' Copay rows linked to a copay record feed both the billed and the total credit-applied
          ' figures. Unlinked copay rows go to the plain Co-Pay total.
          If CInt(rPNB("IDCOPAY")) > 0 Then

            CoPayBilled += CDec(rPNB("AMOUNT"))
            CoPayToNowBilled += CDec(rPNB("AMOUNT"))

          Else

            CoPay += CDec(rPNB("AMOUNT"))

          End If

        Case Main.CN_DEDUCTIBLE_BILLED_6 : DeductibleBilled += CDec(rPNB("AMOUNT"))

        Case Main.CN_DEDUCTIBLE_PAYMENT_9 : DeductiblePaid += CDec(rPNB("AMOUNT"))

        Case Main.CN_DOCUMENT_7

        ' Reassigned amounts are split by source like payments, except that patient-type rows
        ' always go to PatPay whatever IDCOPAY holds.
        Case Main.CN_REASSIGN_8
          PaymentData += CDec(rPNB("AMOUNT"))
          Select Case CInt(rPNB("PNBTYPE2"))
            Case Main.CN_PRIMARY_1 : PaymentPrimary += CDec(rPNB("AMOUNT"))
            Case Main.CN_SECONDARY_2 : PaymentSecondary += CDec(rPNB("AMOUNT"))
            Case Main.CN_TERTIARY_6 : PaymentTertiary += CDec(rPNB("AMOUNT"))
            Case Main.CN_INDEPENDENT_7 : PaymentIndependent += CDec(rPNB("AMOUNT"))
            Case Main.CN_PATIENT_3 : PatPay += CDec(rPNB("AMOUNT"))
            Case Main.CN_LAWYER_4 : PatPay += CDec(rPNB("AMOUNT"))
          End Select

        Case Main.CN_PAT_RESPONSIBILITY_10
        Case Main.CN_INTEREST_RATE_11
        Case Main.CN_FILING_FEE_12

        Case Else
          ' Reports an unknown PNBTYPE and keeps going, so the row is left out of every total and
          ' later rows are still counted.
          mse("Er509") ' Здесь ошибка. Неверный тип транзакции.
      End Select

    Next

    ' Same classification applied to the comparison month, filling the Prev accumulators. A rule
    ' changed in one loop has to be changed in the other or the two columns will stop being
    ' comparable.
    For i = 0 To PNBPrev.Count - 1

      rPNB = PNBPrev.Item(i)

      Select Case CInt(rPNB("PNBTYPE"))

        Case Main.CN_PAYMENT_1
          PaymentDataPrev += CDec(rPNB("AMOUNT"))
          Select Case CInt(rPNB("PNBTYPE2"))
            Case Main.CN_PRIMARY_1 : PaymentPrimaryPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_SECONDARY_2 : PaymentSecondaryPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_TERTIARY_6 : PaymentTertiaryPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_INDEPENDENT_7 : PaymentIndependentPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_PATIENT_3
              If CInt(rPNB("IDCOPAY")) > 0 Then
                CoPayToNowBilledPrev += CDec(rPNB("AMOUNT"))
                CoPayToNowPaidPrev += CDec(rPNB("AMOUNT"))
              Else
                PatPayPrev += CDec(rPNB("AMOUNT"))
              End If
            Case Main.CN_LAWYER_4 : PatPayPrev += CDec(rPNB("AMOUNT"))
          End Select

        Case Main.CN_BILLED_2

        Case Main.CN_ADJUSTMENTS_3 : AdjustmentsPrev += CDec(rPNB("AMOUNT"))
        Case Main.CN_REFUND_4 : RefundPrev -= CDec(rPNB("AMOUNT"))

        Case Main.CN_COPAY_5

          If CInt(rPNB("IDCOPAY")) > 0 Then
            CoPayBilledPrev += CDec(rPNB("AMOUNT"))
            CoPayToNowBilledPrev += CDec(rPNB("AMOUNT"))

          Else
            CoPayPrev += CDec(rPNB("AMOUNT"))
          End If

        Case Main.CN_DEDUCTIBLE_BILLED_6 : DeductibleBilledPrev += CDec(rPNB("AMOUNT"))

        Case Main.CN_DEDUCTIBLE_PAYMENT_9 : DeductiblePaidPrev += CDec(rPNB("AMOUNT"))

        Case Main.CN_DOCUMENT_7

        Case Main.CN_REASSIGN_8
          PaymentDataPrev += CDec(rPNB("AMOUNT"))
          Select Case CInt(rPNB("PNBTYPE2"))
            Case Main.CN_PRIMARY_1 : PaymentPrimaryPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_SECONDARY_2 : PaymentSecondaryPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_TERTIARY_6 : PaymentTertiaryPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_INDEPENDENT_7 : PaymentIndependentPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_PATIENT_3 : PatPayPrev += CDec(rPNB("AMOUNT"))
            Case Main.CN_LAWYER_4 : PatPayPrev += CDec(rPNB("AMOUNT"))
          End Select

        Case Main.CN_PAT_RESPONSIBILITY_10
        Case Main.CN_INTEREST_RATE_11
        Case Main.CN_FILING_FEE_12

        Case Else
          mse("Er509") ' Здесь ошибка. Неверный тип транзакции.
      End Select

    Next

    ' The payment views are no longer needed once totals are built, so their tables are cleared
    ' and released before the next queries.
    PNB.Table.Clear()
    PNB.Dispose()
    PNB = Nothing

    PNBPrev.Table.Clear()
    PNBPrev.Dispose()
    PNBPrev = Nothing

    ' Copay records dated in the reported month with a non-zero balance. On provider pages they
    ' are linked through the patient's IDPHYSPROV, not the claim's rendering provider used by the
    ' charge and payment queries.
    Dim CoPayData As DataView
    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      CoPayData = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where " & _
                                  "month(COPAY.DATE)=" & Params.MonthFrom.ToString() & " and year(COPAY.DATE)=" & Params.YearFrom.ToString() & _
                                " and COPAY.BALANCE<>0 and PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & _
                                " and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
    Else
      CoPayData = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where " & _
                                  "month(COPAY.DATE)=" & Params.MonthFrom.ToString() & " and year(COPAY.DATE)=" & Params.YearFrom.ToString() & _
                                " and COPAY.BALANCE<>0 and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & _
                                " and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
    End If
    For i = 0 To CoPayData.Table.Rows.Count - 1
      PaymentData += CDec(CoPayData(i)("AMOUNT"))
    Next
    CoPayData.Table.Clear()
    CoPayData.Dispose()
    CoPayData = Nothing

    ' Payments, Previous Month
    Dim CoPayDataPrev As DataView
    ' Same open-balance copay selection for the comparison month.
    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      CoPayDataPrev = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where " & _
                                      "month(COPAY.DATE)=" & Params.MonthFromPrev.ToString() & " and year(COPAY.DATE)=" & Params.YearFromPrev.ToString() & _
                                    " and COPAY.BALANCE<>0 and PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & _
                                    " and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
    Else
      CoPayDataPrev = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where " & _
                                      "month(COPAY.DATE)=" & Params.MonthFromPrev.ToString() & " and year(COPAY.DATE)=" & Params.YearFromPrev.ToString() & _
                                    " and COPAY.BALANCE<>0 and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & _
                                    " and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
    End If
    For i = 0 To CoPayDataPrev.Table.Rows.Count - 1
      PaymentDataPrev += CDec(CoPayDataPrev(i)("AMOUNT"))
    Next
    CoPayDataPrev.Table.Clear()
    CoPayDataPrev.Dispose()
    CoPayDataPrev = Nothing

    ' Visits count claims whose DOS falls in the month. The insurance filter applies only on
    ' provider pages with a positive id.
    Dim Visits As Integer
    Dim VisitsPrev As Integer

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      If idInsur > 0 Then
        Visits = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS where " & _
                                    "CLAIMS.IDINSUR = " & idInsur.ToString() & " AND CLAIMS.IDRENDPROV=" & _
                                    Provider.Id.ToString() & " and month(CLAIMS.DOS)=" & _
                                    Params.MonthFrom.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFrom.ToString())
        VisitsPrev = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS " & _
                                    "where CLAIMS.IDINSUR = " & idInsur.ToString() & " AND CLAIMS.IDRENDPROV=" & _
                                    Provider.Id.ToString() & " and month(CLAIMS.DOS)=" & _
                                    Params.MonthFromPrev.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFromPrev.ToString())
      Else
        Visits = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS where " & _
                                      "CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(CLAIMS.DOS)=" & _
                                      Params.MonthFrom.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFrom.ToString())
        VisitsPrev = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS " & _
                                          "where CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(CLAIMS.DOS)=" & _
                                          Params.MonthFromPrev.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFromPrev.ToString())
      End If

    Else
      Visits = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS,PATIENT2 where CLAIMS.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(CLAIMS.DOS)=" & Params.MonthFrom.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFrom.ToString())
      VisitsPrev = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS,PATIENT2 where CLAIMS.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(CLAIMS.DOS)=" & Params.MonthFromPrev.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFromPrev.ToString())
    End If


    ' New patients count PATIENT2 rows whose DATE falls in the month, matched by the patient's
    ' IDPHYSPROV or group. No insurance filter is applied even when the page is for one insurance.
    Dim NewPats As Integer
    Dim NewPatsPrev As Integer

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      NewPats = Main.DM.GetDataCount("select count(ID) from PATIENT2 " & _
                                     "where PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & " and month(PATIENT2.DATE)=" & _
                                     Params.MonthFrom.ToString() & " and year(PATIENT2.DATE)=" & Params.YearFrom.ToString())
      NewPatsPrev = Main.DM.GetDataCount("select count(ID) from PATIENT2 " & _
                                         "where PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & " and month(PATIENT2.DATE)=" & _
                                         Params.MonthFromPrev.ToString() & " and year(PATIENT2.DATE)=" & Params.YearFromPrev.ToString())
    Else
      NewPats = Main.DM.GetDataCount("select count(ID) from PATIENT2 " & _
                                     "where PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(PATIENT2.DATE)=" & _
                                     Params.MonthFrom.ToString() & " and year(PATIENT2.DATE)=" & Params.YearFrom.ToString())
      NewPatsPrev = Main.DM.GetDataCount("select count(ID) from PATIENT2 " & _
                                         "where PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(PATIENT2.DATE)=" & _
                                         Params.MonthFromPrev.ToString() & " and year(PATIENT2.DATE)=" & Params.YearFromPrev.ToString())
    End If

    ' CoPay2 totals every copay record dated in the reported month, whatever its balance. The SQL
    ' ifnull turns a month with no records into 0. It is printed as Credit Received and counted in
    ' Payments and Grand Total.
    Dim CoPay2 As Decimal

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      CoPay2 = Main.DM.GetDataFieldDec("select ifnull(sum(amount),0) from COPAY, PATIENT2 " & _
                                       "where month(COPAY.DATE)=" & Params.MonthFrom.ToString() & " and year(COPAY.DATE)=" & _
                                       Params.YearFrom.ToString() & " and PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & _
                                       " and PATIENT2.ID=COPAY.IDPATIENT ")
    Else
      CoPay2 = Main.DM.GetDataFieldDec("select ifnull(sum(amount),0) from COPAY, PATIENT2 " & _
                                       "where month(COPAY.DATE)=" & Params.MonthFrom.ToString() & " and year(COPAY.DATE)=" & _
                                       Params.YearFrom.ToString() & " and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & _
                                       " and PATIENT2.ID=COPAY.IDPATIENT ")
    End If


    ' Same copay total for the comparison month.
    Dim CoPay2Prev As Decimal

    If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
      CoPay2Prev = Main.DM.GetDataFieldDec("select ifnull(sum(amount),0) from COPAY, PATIENT2 " & _
                                     "where month(COPAY.DATE)=" & Params.MonthFromPrev.ToString() & " and year(COPAY.DATE)=" & _
                                     Params.YearFromPrev.ToString() & " and PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & _
                                     " and PATIENT2.ID=COPAY.IDPATIENT ")
    Else
      CoPay2Prev = Main.DM.GetDataFieldDec("select ifnull(sum(amount),0) from COPAY, PATIENT2 " & _
                                     "where month(COPAY.DATE)=" & Params.MonthFromPrev.ToString() & " and year(COPAY.DATE)=" & _
                                     Params.YearFromPrev.ToString() & " and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & _
                                     " and PATIENT2.ID=COPAY.IDPATIENT ")
    End If

    ' Every table row follows this pattern: a full-width box, two dividers at LnX2 and LnX3, a
    ' left-aligned label, two right-aligned amounts formatted with two decimals, then CurY moves
    ' down one row. With all 18 rows on, a table starting at 160 under the tall header ends at
    ' 520.
    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "Charges", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, Charges.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, Charges2.ToString("0.00"), "R", "5")
    CurY += RowHeight

    ' Payments is rebuilt from its parts: primary, secondary, tertiary, independent, patient pay,
    ' unlinked co-pay, deductible paid and copay records. For example 100 + 30 + 0 + 0 + 20 + 10 +
    ' 0 + 15 gives 175. Adjustments, refunds and credit-applied amounts are left out.
    PaymentData = PaymentPrimary + PaymentSecondary + PaymentTertiary + PaymentIndependent + PatPay +
                   CoPay + DeductiblePaid + CoPay2
    PaymentDataPrev = PaymentPrimaryPrev + PaymentSecondaryPrev + PaymentTertiaryPrev + PaymentIndependentPrev +
                       PatPayPrev + CoPayPrev + DeductiblePaidPrev + CoPay2Prev

    ' Grand Total uses the same components as Payments and then subtracts the Refund accumulator,
    ' which already holds refunds with a minus sign.
    Dim Total As Decimal = PaymentPrimary + PaymentSecondary + PaymentTertiary + PaymentIndependent + PatPay +
                           CoPay + DeductiblePaid + CoPay2 - Refund

    Dim Total2 As Decimal = PaymentPrimaryPrev + PaymentSecondaryPrev + PaymentTertiaryPrev + PaymentIndependentPrev +
                           PatPayPrev + CoPayPrev + DeductiblePaidPrev + CoPay2Prev - RefundPrev

    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "Payments", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, PaymentData.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, PaymentDataPrev.ToString("0.00"), "R", "5")
    CurY += RowHeight

    ' The optional rows print only when their switch is set. Rows that are switched off take no
    ' space, so the rows below move up.
    If Params.PrimaryPayments Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Primary", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, PaymentPrimary.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, PaymentPrimaryPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' Secondary payments come from rows whose PNBTYPE2 is CN_SECONDARY_2, from both plain payments
    ' and reassignments.
    If Params.SecondaryPayments Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Secondary", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, PaymentSecondary.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, PaymentSecondaryPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' Independent payments have no row of their own but are included in Payments and Grand Total.
    If Params.TertiaryPayments Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Tertiary", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, PaymentTertiary.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, PaymentTertiaryPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' Patient Pay includes lawyer payments and patient payments not linked to a copay record.
    If Params.PatientPay Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Patient Pay", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, PatPay.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, PatPayPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' Adjustments are shown only here. No total includes them.
    If Params.Adjustments Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Adjustments", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, Adjustments.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, AdjustmentsPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If


    ' Only copay rows with no linked copay record, meaning IDCOPAY of 0 or less, are counted here.
    If Params.CoPay Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Co-Pay", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, CoPay.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, CoPayPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' Credit Received prints the copay record totals from COPAY, not the PAYNADJ-based copay
    ' amounts.
    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "Credit Received", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, CoPay2.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, CoPay2Prev.ToString("0.00"), "R", "5")
    CurY += RowHeight

    ' Credit Applied Total adds linked patient payments and linked copay rows. The next two rows
    ' show those two parts separately.
    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "  Credit Applied Total", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, CoPayToNowBilled.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, CoPayToNowBilledPrev.ToString("0.00"), "R", "5")
    CurY += RowHeight

    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "Credit Applied Payment", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, CoPayToNowPaid.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, CoPayToNowPaidPrev.ToString("0.00"), "R", "5")
    CurY += RowHeight

    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "Credit Applied Co-Pay", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, CoPayBilled.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, CoPayBilledPrev.ToString("0.00"), "R", "5")
    CurY += RowHeight

    ' Shows the negated refund sum built in the classification loops.
    If Params.Refund Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Refund", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, Refund.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, RefundPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    If Params.DeductibleBilled Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Deductible Billed", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, DeductibleBilled.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, DeductibleBilledPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' Deductible payments are already part of Payments and Grand Total, so this row is a
    ' breakdown, not an extra amount.
    If Params.DeductiblePaid Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Deductible Paid", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, DeductiblePaid.ToString("0.00"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, DeductiblePaidPrev.ToString("0.00"), "R", "5")
      CurY += RowHeight
    End If

    ' This row is always printed and always sits below the optional payment rows, whichever of
    ' them are switched on.
    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY, "Grand Total ( Payments - Refund )", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY, Total.ToString("0.00"), "R", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY, Total2.ToString("0.00"), "R", "5")
    CurY += RowHeight


    ' Counts are formatted as whole numbers, unlike the money rows.
    If Params.Visits Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "Visits", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, Visits.ToString("0"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, VisitsPrev.ToString("0"), "R", "5")
      CurY += RowHeight
    End If

    If Params.NewPatients Then
      RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
      RepSys.AddText(DnX1, DnX1 + 200, CurY, "New Patients", "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY, NewPats.ToString("0"), "R", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY, NewPatsPrev.ToString("0"), "R", "5")
      CurY += RowHeight
    End If

  End Sub

  ' ==============================================================================
  Private Sub PrintGraphs(Provider As arProviders.drProvider, Group As arPatGroups.drPatGroup)

    ' The charges graph starts at y 500, or below the table if that ends lower. Being 400 high with
    ' 40 spacing, it leaves CurY at 940 or more.
    CurY = Math.Max(CurY, 500)

    ' Draws the charges and payments graph at the current CurY and leaves CurY below it.
    PrintGraphs_ChargesPayments(Provider, Group)

    ' Or is used here only to combine two Booleans, so both are read and no side effect depends on
    ' it.
    If Params.Visits Or Params.NewPatients Then
      ' After the charges graph CurY is at least 940, so whenever visits or new patients are wanted, their
      ' graphs start on a fresh page.
      If CurY > 650 Then
        CurPage += 1

        RepSys.AddPage()
        ' Continuation pages get the short header with no insurance line, even for a provider page
        ' that had one.
        If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
          Print_PageHeader("Provider: " & Provider.FullName, "", CurPage)
        Else
          Print_PageHeader("Patient Group: " & Group.FullName, "", CurPage)
        End If
      End If
    End If

    ' Sets the start of the next graph to 120, just under the 100-unit short header. When neither
    ' later graph is wanted, nothing uses this value.
    CurY = 120

    If Params.Visits Then
      PrintGraphs_Visits(Provider, Group)
    End If

    If Params.NewPatients Then
      PrintGraphs_NewPatients(Provider, Group)
    End If

  End Sub

  ' ==============================================================================
  Private Sub PrintGraphs_ChargesPayments(Provider As arProviders.drProvider, Group As arPatGroups.drPatGroup)

    Dim i As Integer
    Dim j As Integer

    Dim Charges As Decimal = 0
    Dim ChargesArray As ArrayList
    Dim MaxCharges As Decimal = 0

    Dim Payments As Decimal = 0
    Dim PaymentsArray As ArrayList
    Dim MaxPayments As Decimal = 0

    Dim ItemArr As DataRowView


    ' Monthly charge series for January to December of YearFrom. It sums CLAIMS.TOTALCHARG by
    ' FILEDATE, so it can differ from the table's Charges, which come from transaction service
    ' dates.
    ChargesArray = New ArrayList()

    For i = 1 To 12

      If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
        Charges = Main.DM.GetDataSum("select sum(CLAIMS.TOTALCHARG) from CLAIMS " & _
                                     "where CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(CLAIMS.FILEDATE)=" & _
                                     i.ToString() & " and year(CLAIMS.FILEDATE)=" & Params.YearFrom.ToString())
      Else
        Charges = Main.DM.GetDataSum("select sum(CLAIMS.TOTALCHARG) from CLAIMS,PATIENT2 " & _
                                     "where CLAIMS.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(CLAIMS.FILEDATE)=" & _
                                     i.ToString() & " and year(CLAIMS.FILEDATE)=" & Params.YearFrom.ToString())
      End If


      ' Keeps the largest monthly charge for scaling the shared axis.
      MaxCharges = Main.Max(MaxCharges, Charges)
      ChargesArray.Add(Charges)

    Next

    PaymentsArray = New ArrayList()

    ' Monthly payment series: one PAYNADJ query per month of YearFrom, picked the same way as the
    ' table's payment rows.
    For i = 1 To 12

      Dim AMOUNT As Decimal
      Dim DV As DataView

      If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
        DV = Main.DM.GetData("select AMOUNT,PNBTYPE,PNBTYPE2 from PAYNADJ,CLAIMS where PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & _
                             " and month(PAYNADJ.PNBDATE)=" & i.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                             Params.YearFrom.ToString() & " order by PAYNADJ.IDPATIENT")
      Else
        DV = Main.DM.GetData("select AMOUNT,PNBTYPE,PNBTYPE2 from PAYNADJ,PATIENT2 where PAYNADJ.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & _
                            " and month(PAYNADJ.PNBDATE)=" & i.ToString() & " and year(PAYNADJ.PNBDATE)=" & _
                            Params.YearFrom.ToString() & " order by PAYNADJ.IDPATIENT")
      End If

      AMOUNT = 0

      For j = 0 To DV.Count - 1

        ItemArr = DV.Item(j)

        ' Only plain payments and deductible payments add to a month's amount here. Reassignments,
        ' copays and refunds, which the table treats differently, are left out of the graph.
        Select Case CInt(ItemArr("PNBTYPE"))

          Case Main.CN_PAYMENT_1
            AMOUNT += CDec(ItemArr("AMOUNT"))

          Case Main.CN_BILLED_2

          Case Main.CN_ADJUSTMENTS_3

          Case Main.CN_REFUND_4

          Case Main.CN_COPAY_5

          Case Main.CN_DEDUCTIBLE_BILLED_6

          Case Main.CN_DOCUMENT_7

          Case Main.CN_REASSIGN_8

          Case Main.CN_DEDUCTIBLE_PAYMENT_9
            AMOUNT += CDec(ItemArr("AMOUNT"))

          Case Main.CN_PAT_RESPONSIBILITY_10
          Case Main.CN_INTEREST_RATE_11
          Case Main.CN_FILING_FEE_12

          Case Else
            mse("Er508") ' Здесь ошибка. Неверный тип транзакции.
        End Select

      Next

      ' Until the drawing loop, Payments serves as the running maximum of the monthly amounts. The
      ' loop later reuses it for each month's value.
      If AMOUNT > Payments Then Payments = AMOUNT
      PaymentsArray.Add(AMOUNT)

      DV.Table.Clear()
      DV.Dispose()
      DV = Nothing

    Next

    ' Both series share one vertical scale, so the axis maximum starts from the larger of the two
    ' peaks and is then passed through Main.GetMaxForGraph.
    Dim MaxValue As Decimal = 0
    MaxValue = Main.Max(MaxValue, MaxCharges)
    MaxValue = Main.Max(MaxValue, Payments)

    MaxValue = Main.GetMaxForGraph(MaxValue)

    ' Graph geometry: a 750×400 frame at x 50–800 with a 70-unit label margin and a 350-unit plot
    ' height. CW = CInt(350/11) = 32 is the gridline spacing, MW = CInt(680/12) = 57 is the month
    ' width, and MW2 = CInt(28.5) = 28 because CInt rounds halves to even.
    Dim GW As Integer = 750
    Dim GH As Integer = 400
    Dim GX1 As Integer = 50
    Dim GX2 As Integer = GX1 + GW
    Dim GY1 As Integer = CurY
    Dim GY2 As Integer = GY1 + GH
    Dim GLeft As Integer = 70
    Dim GHeight As Integer = GH - 50
    Dim CW As Integer = CInt(GHeight / 11)
    Dim MW As Integer = CInt((GW - GLeft) / 12)
    Dim MW2 As Integer = CInt(MW / 2)
    ' Units of height per unit of value, chosen so the axis maximum lands on the tenth gridline,
    ' 320 units up. With a maximum of 8000 this is 0.04, so a month of 4000 plots 160 up, at
    ' offset 190 from the graph top.
    Dim MaxLevel As Decimal = (CW * 10) / MaxValue

    ' Same scale as MaxLevel, used for the payment series.
    Dim PLevel As Decimal = CW * 10 / MaxValue

    RepSys.AddRectangle(GX1, GX2, GY1, GY2, "1")

    ' The vertical axis runs at x 120 and the horizontal axis lies 350 below the graph top. Every
    ' plotted Y is an offset from GY1, so larger values give smaller offsets.
    RepSys.AddLine(GX1 + GLeft, GX1 + GLeft, GY1, GY1 + GHeight, "1")
    RepSys.AddLine(GX1 + GLeft, GX2, GY1 + GHeight, GY1 + GHeight, "1")

    For i = 1 To 12
      ' Month i is centred at x 148 + (i − 1) × 57, from 148 for January to 775 for December. Each
      ' label sits in an 80-wide box under its tick.
      RepSys.AddText(GX1 + GLeft + MW2 + (i - 1) * MW - 40, GX1 + GLeft + MW2 + (i - 1) * MW + 40, GY1 + GHeight + 10, MonthsShort(i), "C", "3")
      RepSys.AddLine(GX1 + GLeft + MW2 + (i - 1) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, GY1 + GHeight - 5, GY1 + GHeight + 5, "1")
    Next
    For i = 1 To 10
      ' Ten gridlines at 32-unit steps, each labelled MaxValue × i / 10 as a whole number. The
      ' label box ends 6 left of the axis and is raised 9 so the text sits level with its line.
      RepSys.AddText(GX1 + GLeft - 100, GX1 + GLeft - 6, GY1 + GHeight - i * CW - 9, (MaxValue / 10 * i).ToString("0").Trim(), "R", "3")
      RepSys.AddLine(GX1 + GLeft - 5, GX1 + GLeft + 5, GY1 + GHeight - i * CW, GY1 + GHeight - i * CW, "1")
      RepSys.AddLine(GX1 + GLeft + 5, GX2, GY1 + GHeight - i * CW, GY1 + GHeight - i * CW, "1")
    Next

    RepSys.AddText(GX1 + GLeft, GX2, GY1 + 3, "Charges and Payment YTD " & Params.YearFrom.ToString(), "C", "1")

    ' Legend: a label followed by a sample line drawn in the same style string as its series.
    RepSys.AddText(GX1 + GLeft, GX1 + GLeft + 100, GY2 - 20, "Charges", "L", "3")
    RepSys.AddText(GX1 + GLeft + 150, GX1 + GLeft + 250, GY2 - 20, "Payments", "L", "3")

    RepSys.AddLine(GX1 + GLeft + 64, GX1 + GLeft + 124, GY2 - 10, GY2 - 10, "3")
    RepSys.AddLine(GX1 + GLeft + 222, GX1 + GLeft + 282, GY2 - 10, GY2 - 10, "2")

    Dim Prev As Integer
    Dim Y1 As Integer
    Dim Y2 As Integer

    ' For the current year, segments are drawn only up to the current month. If Today.Month is 5,
    ' CurMonth is 6 and segments ending in February through May are drawn, so the lines stop at
    ' May. For any other year CurMonth is 0 and all 11 segments are drawn.
    Dim CurMonth As Integer = 0
    If Today.Year = Params.YearFrom Then
      CurMonth = Today.Month + 1
    End If

    For i = 1 To 12

      ' Payments
      Payments = CInt(PaymentsArray.Item(i - 1))
      If i = 1 Then
        ' January only sets the starting point. Each later month draws a segment from the previous
        ' month's centre to its own.
        Y1 = GHeight - CInt(Payments * PLevel)
      Else
        Prev = Y1
        Y1 = GHeight - CInt(Payments * PLevel)
        If CurMonth = 0 Or i < CurMonth Then
          RepSys.AddLine(GX1 + GLeft + MW2 + (i - 2) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, _
                         GY1 + Prev, GY1 + Y1, "2")
        End If
      End If

      ' Charges
      Charges = CInt(ChargesArray.Item(i - 1))
      If i = 1 Then
        Y2 = GHeight - CInt(Charges * MaxLevel)
      Else
        Prev = Y2
        Y2 = GHeight - CInt(Charges * MaxLevel)
        If CurMonth = 0 Or i < CurMonth Then
          RepSys.AddLine(GX1 + GLeft + MW2 + (i - 2) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, _
                         GY1 + Prev, GY1 + Y2, "3")
        End If
      End If

    Next

    ' Moves the cursor past the 400-unit frame plus a 40-unit gap for the next graph.
    CurY += GH + 40

  End Sub

  ' ==============================================================================
  Private Sub PrintGraphs_Visits(Provider As arProviders.drProvider, Group As arPatGroups.drPatGroup)

    Dim i As Integer

    Dim Value As Decimal = 0
    Dim ValuesArray As ArrayList
    Dim MaxValue As Decimal = 0

    ValuesArray = New ArrayList()

    ' Twelve claim counts by DOS month for YearFrom. Unlike the table, no insurance filter is
    ' applied even on an insurance-grouped page.
    For i = 1 To 12

      If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
        Value = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS where CLAIMS.IDRENDPROV=" & Provider.Id.ToString() & " and month(CLAIMS.DOS)=" & i.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFrom.ToString())
      Else
        Value = Main.DM.GetDataCount("select count(CLAIMS.ID) from CLAIMS,PATIENT2 where CLAIMS.IDPATIENT=PATIENT2.ID and PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(CLAIMS.DOS)=" & i.ToString() & " and year(CLAIMS.DOS)=" & Params.YearFrom.ToString())
      End If

      MaxValue = Main.Max(MaxValue, Value)

      ValuesArray.Add(Value)

    Next

    ' The counts are scaled by the same rule as the charges graph, so the tenth gridline stands
    ' for the adjusted maximum.
    MaxValue = Main.GetMaxForGraph(MaxValue)

    ' Same frame, margins and spacing as the charges graph, so the three graphs line up when
    ' stacked.
    Dim GW As Integer = 750
    Dim GH As Integer = 400
    Dim GX1 As Integer = 50
    Dim GX2 As Integer = GX1 + GW
    Dim GY1 As Integer = CurY
    Dim GY2 As Integer = GY1 + GH
    Dim GLeft As Integer = 70
    Dim GHeight As Integer = GH - 50
    Dim CW As Integer = CInt(GHeight / 11)
    Dim MW As Integer = CInt((GW - GLeft) / 12)
    Dim MW2 As Integer = CInt(MW / 2)

    ' Units of height per visit, chosen so the axis maximum reaches 320 units above the baseline.
    Dim PLevel As Decimal = CW * 10 / MaxValue

    RepSys.AddRectangle(GX1, GX2, GY1, GY2, "1")

    RepSys.AddLine(GX1 + GLeft, GX1 + GLeft, GY1, GY1 + GHeight, "1")
    RepSys.AddLine(GX1 + GLeft, GX2, GY1 + GHeight, GY1 + GHeight, "1")

    For i = 1 To 12
      RepSys.AddText(GX1 + GLeft + MW2 + (i - 1) * MW - 40, GX1 + GLeft + MW2 + (i - 1) * MW + 40, GY1 + GHeight + 10, MonthsShort(i), "C", "3")
      RepSys.AddLine(GX1 + GLeft + MW2 + (i - 1) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, GY1 + GHeight - 5, GY1 + GHeight + 5, "1")
    Next
    For i = 1 To 10
      RepSys.AddText(GX1 + GLeft - 100, GX1 + GLeft - 6, GY1 + GHeight - i * CW - 9, (MaxValue / 10 * i).ToString("0").Trim(), "R", "3")
      RepSys.AddLine(GX1 + GLeft - 5, GX1 + GLeft + 5, GY1 + GHeight - i * CW, GY1 + GHeight - i * CW, "1")
      RepSys.AddLine(GX1 + GLeft + 5, GX2, GY1 + GHeight - i * CW, GY1 + GHeight - i * CW, "1")
    Next

    RepSys.AddText(GX1 + GLeft, GX2, GY1 + 3, "Visits YTD " & Params.YearFrom.ToString(), "C", "1")

    RepSys.AddText(GX1 + GLeft, GX1 + GLeft + 100, GY2 - 20, "Visits", "L", "3")

    ' The sample line is shifted to sit after the shorter "Visits" label.
    RepSys.AddLine(GX1 + GLeft + 45, GX1 + GLeft + 105, GY2 - 10, GY2 - 10, "2")

    Dim i1 As Integer
    Dim Y1 As Integer

    ' Same current-year cut-off as the charges graph: the line stops at the current month.
    Dim CurMonth As Integer = 0
    If Today.Year = Params.YearFrom Then
      CurMonth = Today.Month + 1
    End If

    For i = 1 To 12

      Value = CInt(ValuesArray.Item(i - 1))

      If i = 1 Then
        Y1 = GHeight - CInt(Value * PLevel)
      Else
        ' Holds the previous month's offset so each segment joins the two neighbouring month
        ' centres.
        i1 = Y1
        Y1 = GHeight - CInt(Value * PLevel)
        If CurMonth = 0 Or i < CurMonth Then
          RepSys.AddLine(GX1 + GLeft + MW2 + (i - 2) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, _
                         GY1 + i1, GY1 + Y1, "2")
        End If
      End If

    Next

    ' Leaves room for a following graph. Starting at 120, two stacked graphs end at 1000.
    CurY += GH + 40

  End Sub

  ' ==============================================================================
  Private Sub PrintGraphs_NewPatients(Provider As arProviders.drProvider, Group As arPatGroups.drPatGroup)

    Dim i As Integer

    Dim Value As Decimal = 0
    Dim ValuesArray As ArrayList
    Dim MaxValue As Decimal = 0

    ValuesArray = New ArrayList()

    ' Twelve counts of patients whose PATIENT2.DATE falls in each month of YearFrom, matched by
    ' the patient's provider or group.
    For i = 1 To 12

      If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
        Value = Main.DM.GetDataCount("select count(ID) from PATIENT2 where PATIENT2.IDPHYSPROV=" & Provider.Id.ToString() & " and month(PATIENT2.DATE)=" & i.ToString() & " and year(PATIENT2.DATE)=" & Params.YearFrom.ToString())
      Else
        Value = Main.DM.GetDataCount("select count(ID) from PATIENT2 where PATIENT2.IDPATGROUP=" & Group.Id.ToString() & " and month(PATIENT2.DATE)=" & i.ToString() & " and year(PATIENT2.DATE)=" & Params.YearFrom.ToString())
      End If

      MaxValue = Main.Max(MaxValue, Value)

      ValuesArray.Add(Value)

    Next

    ' Axis maximum for the new-patient counts, built by the same rule as the other graphs.
    MaxValue = Main.GetMaxForGraph(MaxValue)

    Dim GW As Integer = 750
    Dim GH As Integer = 400
    Dim GX1 As Integer = 50
    Dim GX2 As Integer = GX1 + GW
    Dim GY1 As Integer = CurY
    Dim GY2 As Integer = GY1 + GH
    Dim GLeft As Integer = 70
    Dim GHeight As Integer = GH - 50
    Dim CW As Integer = CInt(GHeight / 11)
    Dim MW As Integer = CInt((GW - GLeft) / 12)
    Dim MW2 As Integer = CInt(MW / 2)

    ' Units of height per patient, chosen so the axis maximum plots on the tenth gridline.
    Dim PLevel As Decimal = CW * 10 / MaxValue

    RepSys.AddRectangle(GX1, GX2, GY1, GY2, "1")

    RepSys.AddLine(GX1 + GLeft, GX1 + GLeft, GY1, GY1 + GHeight, "1")
    RepSys.AddLine(GX1 + GLeft, GX2, GY1 + GHeight, GY1 + GHeight, "1")

    For i = 1 To 12
      RepSys.AddText(GX1 + GLeft + MW2 + (i - 1) * MW - 40, GX1 + GLeft + MW2 + (i - 1) * MW + 40, GY1 + GHeight + 10, MonthsShort(i), "C", "3")
      RepSys.AddLine(GX1 + GLeft + MW2 + (i - 1) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, GY1 + GHeight - 5, GY1 + GHeight + 5, "1")
    Next
    For i = 1 To 10
      RepSys.AddText(GX1 + GLeft - 100, GX1 + GLeft - 6, GY1 + GHeight - i * CW - 9, (MaxValue / 10 * i).ToString("0").Trim(), "R", "3")
      RepSys.AddLine(GX1 + GLeft - 5, GX1 + GLeft + 5, GY1 + GHeight - i * CW, GY1 + GHeight - i * CW, "1")
      RepSys.AddLine(GX1 + GLeft + 5, GX2, GY1 + GHeight - i * CW, GY1 + GHeight - i * CW, "1")
    Next

    RepSys.AddText(GX1 + GLeft, GX2, GY1 + 3, "New Patients YTD " & Params.YearFrom.ToString(), "C", "1")

    RepSys.AddText(GX1 + GLeft, GX1 + GLeft + 100, GY2 - 20, "New Patients", "L", "3")

    ' The sample line starts further right to clear the longer "New Patients" label.
    RepSys.AddLine(GX1 + GLeft + 95, GX1 + GLeft + 155, GY2 - 10, GY2 - 10, "2")

    Dim Prev As Integer
    Dim Y1 As Integer

    ' Same current-year cut-off: segments past the current month are not drawn.
    Dim CurMonth As Integer = 0
    If Today.Year = Params.YearFrom Then
      CurMonth = Today.Month + 1
    End If

    For i = 1 To 12

      Value = CInt(ValuesArray.Item(i - 1))

      If i = 1 Then
        Y1 = GHeight - CInt(Value * PLevel)
      Else
        ' The previous month's offset becomes the start of this month's segment.
        Prev = Y1
        Y1 = GHeight - CInt(Value * PLevel)
        If CurMonth = 0 Or i < CurMonth Then
          RepSys.AddLine(GX1 + GLeft + MW2 + (i - 2) * MW, GX1 + GLeft + MW2 + (i - 1) * MW, _
                         GY1 + Prev, GY1 + Y1, "2")
        End If
      End If

    Next

    ' Leaves CurY below this graph, though nothing after it draws on the page.
    CurY += GH + 40

  End Sub

  ' ==============================================================================
  Private Sub Print_PageHeader(ProvName As String, InsurName As String, nPage As Integer)

    ' Two layouts. With a non-blank insurance text the box spans 25–120 and adds an insurance
    ' line, and CurY is left at 130. Otherwise the box spans 25–100 and CurY is left at 110. Both
    ' leave a 10-unit gap before the table.
    If InsurName.Trim.Length > 0 Then
      RepSys.AddRectangle(50, 800, 25, 120, "1")
      RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString(), "R", "2")
      RepSys.AddText(60, 200, 95, PrintDate(), "L", "3")
      RepSys.AddText(200, 700, 30, "Monthly Summary", "C", "1")
      ' The subtitle shows the reported month from MonthFrom/YearFrom, while the table columns are
      ' labelled from DataMonthNumber and DataPrevMonthNumber.
      RepSys.AddText(200, 700, 55, GetDateShortest(Params.YearFrom, Params.MonthFrom), "C", "2")
      RepSys.AddText(200, 700, 75, InsurName, "C", "2")
      RepSys.AddText(200, 700, 95, ProvName, "C", "2")
      CurY = 130
    Else
      RepSys.AddRectangle(50, 800, 25, 100, "1")
      RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString(), "R", "2")
      RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
      RepSys.AddText(200, 700, 30, "Monthly Summary", "C", "1")
      RepSys.AddText(200, 700, 55, GetDateShortest(Params.YearFrom, Params.MonthFrom), "C", "2")
      RepSys.AddText(200, 700, 75, ProvName, "C", "2")
      CurY = 110
    End If

  End Sub

  ' ==============================================================================
  Private Sub Print_TableHeader()

    ' This local shadows the RowHeight field, so the heading row is 30 high without changing the
    ' 20 used for data rows. Text is moved down 5 to sit inside the taller box.
    Dim RowHeight As Integer = 30

    RepSys.AddRectangle(LnX1, LnX4, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + RowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + RowHeight, "1")
    RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Item", "L", "4")
    ' Column headings take a single month number, unlike the page header's year and month call.
    RepSys.AddText(DnX2, LnX3 - 5, CurY + 5, GetDateShortest(Params.DataMonthNumber), "R", "4")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 5, GetDateShortest(Params.DataPrevMonthNumber), "R", "4")
    CurY += RowHeight

  End Sub

  ' ==============================================================================
  Private Function ShowReport() As Boolean

    ' Removes the wait indicator shown in CreateReportImage before the preview opens.
    WaitDelete()
    RepSys.PreviewReport()
    Return True

  End Function

  ' ==============================================================================
  Private Sub Print_Init()

    ' A new document per run, titled "Monthly Summary". CurPage is not reset here, so a second run
    ' on the same instance continues the earlier page numbers.
    RepSys = New RepSys("Monthly Summary")

  End Sub

#Region "IDisposable Support"
  ''' <summary>
  ''' Standard dispose pattern. Disposing the report also disposes the options object it was given.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ''' <summary>
  ''' Params was supplied by the caller but is disposed here, so the caller should not reuse that
  ''' options object after disposing the report.
  ''' </summary>
  Protected Overridable Sub Dispose(disposing As Boolean)
    If disposing Then
      Params.Dispose()
    End If
  End Sub

#End Region


End Class
