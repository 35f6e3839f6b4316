''' <summary>
''' Builds an aging report with one table per provider, listing each patient claim with its service
''' date, total balance due and balance split into 1-29, 30-59, 60-89 and over-90 day columns,
''' followed by a totals row. CreateReportImage must run before ShowReport: Print_Init creates the
''' RepSys document, and each provider is then printed into it on its own page. Print_OneProvider
''' sets the column positions, then draws the page header, column titles, detail rows and totals in
''' that order. The details step fills the Sum fields that the totals step prints, and CurY and
''' CurPage are shared across all steps and providers.
''' </summary>
Public Class RptAgingPrint
  Private MyParent As RptAging

  Public RepSys As RepSys
  Public CurPage As Integer
  Public CurY As Integer

  ''' <summary>
  ''' Tables span LnX1 to LnX8 (x 50 to 800), and LnX3a separates the DOS column from the total
  ''' balance column.
  ''' </summary>
  Public LnX1 As Integer
  Public LnX2 As Integer
  Public LnX3 As Integer
  Public LnX3a As Integer
  Public LnX4 As Integer
  Public LnX5 As Integer
  Public LnX6 As Integer
  Public LnX7 As Integer
  Public LnX8 As Integer
  Public LnX9 As Integer

  Public DnX1 As Integer
  Public DnX2 As Integer
  Public DnX3 As Integer
  Public DnX3a As Integer
  Public DnX4 As Integer
  Public DnX5 As Integer
  Public DnX6 As Integer
  Public DnX7 As Integer
  Public DnX8 As Integer

  Private RptData As RptAgingData

  ''' <summary>
  ''' Totals for one provider: Print_TableDetails resets and fills them and Print_TableTotal prints
  ''' them, so they are valid only after the details are printed.
  ''' </summary>
  Public SumTotBalance As Decimal
  Public SumBal1Days As Decimal
  Public SumBal30Days As Decimal
  Public SumBal60Days As Decimal
  Public SumBal90Days As Decimal

  Sub New(ByVal oParent As RptAging)
    MyParent = oParent
    RptData = New RptAgingData(oParent)
  End Sub

  ''' <summary>
  ''' Always returns True.
  ''' </summary>
  Public Function CreateReportImage() As Boolean
    Main.WaitShow()
    Print_Init()

    If MyParent.Params.IsAllProviders Then
      Dim dv As DataView = Main.DM.GetData("select ID from PHYS where PROVIDER and ID " + Main.SC.GetUserFilterIn() + " order by CODE")
      Dim nIdProvider As Integer
      For J = 0 To dv.Count - 1
        nIdProvider = dv(J)("Id")
        Print_OneProvider(nIdProvider)
      Next
    Else
      Print_OneProvider(MyParent.Params.IdProvider)
    End If

    Return True
  End Function

  ''' <summary>
  ''' Call only after CreateReportImage, because RepSys is created there.
  ''' </summary>
  Public Function ShowReport() As Boolean
    Main.WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  Private Sub Print_PageHeader(ByVal rwProvider As DataRow, ByVal nPage As Integer)

    ' The box's right edge of 800 matches LnX8, the table's right border.
    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
    RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
    RepSys.AddText(200, 700, 30, "Aging", "C", "1")
    RepSys.AddText(200, 700, 75, Main.DM.Patient.GetFullName(rwProvider) + IIf(MyParent.Params.IsDOS, " - DoS ( " + MyParent.Params.DOSFROM + " - " + MyParent.Params.DOSTO + " )", ""), "C", "2")

    CurY = 110
  End Sub

  ''' <summary>
  ''' 30-unit title row. Both Total Bal. Due and DOS start their text at DnX3: DOS is centered in
  ''' 295 to 355, while the balance is right-aligned against 455, which places it in the column
  ''' between LnX3a and LnX4.
  ''' </summary>
  Private Sub Print_TableHeader()
    Dim nLnHig As Integer = 30

    RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3a, LnX3a, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")

    RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "PAN", "L", "4")
    RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Patient", "L", "4")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 5, "Total Bal. Due", "R", "4")
    RepSys.AddText(DnX3, LnX3a - 5, CurY + 5, "DOS", "C", "4")
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 5, "1-29 days", "R", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, "30-59 days", "R", "4")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 5, "60-89 days", "R", "4")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, ">90 days", "R", "4")

    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' Each line is printed before it is added to the sums; Decimal keeps the totals exact.
  ''' </summary>
  Private Sub Print_TableDetails(ByVal nIdProvider As Integer, ByVal rwProvider As DataRow)
    SumTotBalance = 0
    SumBal1Days = 0
    SumBal30Days = 0
    SumBal60Days = 0
    SumBal90Days = 0
    Dim dv As arPatients = RptData.GetClaimsProvider(nIdProvider, MyParent.Params.IsDOS, MyParent.Params.DOSFROM, MyParent.Params.DOSTO, MyParent.Params.IdInsur)
    For Each pat As arPatients.drPatient In dv
      Print_TableDetailsOneLine(pat, rwProvider)
      SumTotBalance = SumTotBalance + pat.TotBalance
      SumBal1Days = SumBal1Days + pat.Bal1Days
      SumBal30Days = SumBal30Days + pat.Bal30Days
      SumBal60Days = SumBal60Days + pat.Bal60Days
      SumBal90Days = SumBal90Days + pat.Bal90Days
    Next
  End Sub

  Private Sub Print_TableDetailsOneLine(ByVal pat As arPatients.drPatient, ByVal rwProvider As DataRow)

    ' A page break here repeats the column titles as well as the page header, so rows on a
    ' continuation page start at CurY 140 (110 + 30).
    If CurY > 950 Then
      CurPage += 1
      RepSys.AddPage()
      Print_PageHeader(rwProvider, CurPage)
      Print_TableHeader()
    End If

    Dim nLnHig As Integer = 20
    RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3a, LnX3a, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")

    RepSys.AddText(DnX1, LnX2 - 5, CurY + 2, pat.PAN, "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, pat.FullName, "L", "5")
    RepSys.AddText(DnX3, LnX3a - 5, CurY + 2, pat.ClaimDOS.ToString("MM/dd/yyyy"), "C", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, pat.TotBalance.ToString(), "R", "5")
    Dim Ins As String = ""
    Select Case pat.Ownes
      Case Main.CN_PRIMARY_1
        Ins = " (P)"
      Case Main.CN_SECONDARY_2
        Ins = " (S)"
      Case Main.CN_PATIENT_3
        Ins = " (PT)"
      Case Main.CN_TERTIARY_6
        Ins = " (T)"
      Case Main.CN_INDEPENDENT_7
        Ins = " (I)"
      Case Else
        Ins = " (U)"
    End Select
    If pat.Bal1Days <> 0 Then RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, pat.Bal1Days.ToString + Ins, "R", "5")
    If pat.Bal30Days <> 0 Then RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, pat.Bal30Days.ToString + Ins, "R", "5")
    If pat.Bal60Days <> 0 Then RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, pat.Bal60Days.ToString + Ins, "R", "5")
    If pat.Bal90Days <> 0 Then RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, pat.Bal90Days.ToString + Ins, "R", "5")
    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' A page is always added, so a provider with no claims still gets a header, an empty table and a
  ''' zero totals row.
  ''' </summary>
  Private Sub Print_OneProvider(ByVal IdProvider As Integer)
    Dim rwProvider As DataRow = Main.DM.Phys.GetRowById2(IdProvider)

    LnX1 = 50
    LnX2 = 110
    LnX3 = 290
    LnX3a = 360
    LnX4 = 460
    LnX5 = 545
    LnX6 = 630
    LnX7 = 715
    LnX8 = 800

    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5
    DnX3a = LnX3a + 5
    DnX4 = LnX4 + 5
    DnX5 = LnX5 + 5
    DnX6 = LnX6 + 5
    DnX7 = LnX7 + 5
    DnX8 = LnX8 + 5

    ' CurPage is never reset between providers, so page numbers run on through the whole document.
    CurPage += 1
    RepSys.AddPage()
    Print_PageHeader(rwProvider, CurPage)
    Print_TableHeader()
    Print_TableDetails(IdProvider, rwProvider)
    Print_TableTotal(IdProvider)
  End Sub

  ''' <summary>
  ''' The totals row has no page check, so it follows the last line directly; it uses the same
  ''' dividers as a detail row but has no label, and the sums use default ToString formatting.
  ''' </summary>
  Private Sub Print_TableTotal(ByVal nIdProvider As Integer)
    Dim nLnHig As Integer = 20
    RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3a, LnX3a, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")

    RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, SumTotBalance.ToString(), "R", "4")
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, SumBal1Days.ToString(), "R", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, SumBal30Days.ToString(), "R", "4")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, SumBal60Days.ToString(), "R", "4")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, SumBal90Days.ToString(), "R", "4")

    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' CurY is set by Print_PageHeader before any row is drawn.
  ''' </summary>
  Private Sub Print_Init()
    RepSys = New RepSys("Aging")
    CurPage = 0
  End Sub

End Class
