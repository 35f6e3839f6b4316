''' <summary>
''' Builds an aging report that prints, for each selected provider, one table per insurer and then a
''' patient-pay table. Each table lists patients with their balances split into 1-29, 30-59, 60-89
''' and over-90 day columns. CreateReportImage must run first: Print_Init creates the RepSys
''' document, each provider is printed into it in turn, and ShowReport previews it afterwards. All
''' drawing routines share CurY as the vertical cursor and CurPage as the page number, which runs on
''' across providers. The LnX/DnX fields hold column positions that are set per provider, and a new
''' page starts whenever CurY passes 950.
''' </summary>
Public Class RptAgingInsurPrint
  Private MyParent As RptAging

  ''' <summary>
  ''' Document that every drawing call writes into; Print_Init replaces it on each CreateReportImage
  ''' call.
  ''' </summary>
  Public RepSys As RepSys
  Public CurPage As Integer
  ''' <summary>
  ''' Vertical drawing cursor: each routine draws at CurY and advances it by the height it used, so
  ''' the order of calls sets the layout.
  ''' </summary>
  Public CurY As Integer

  ''' <summary>
  ''' Column borders from left to right: LnX1 and LnX9 are the outer edges of each table and LnX2
  ''' through LnX8 are the inner dividers, which gives eight columns.
  ''' </summary>
  Public LnX1 As Integer
  Public LnX2 As Integer
  Public LnX3 As Integer
  Public LnX4 As Integer
  Public LnX5 As Integer
  Public LnX6 As Integer
  Public LnX7 As Integer
  Public LnX8 As Integer
  Public LnX9 As Integer

  ''' <summary>
  ''' Text start positions, each 5 units right of the matching border; a cell's text box runs from
  ''' DnXn to LnX(n+1) - 5.
  ''' </summary>
  Public DnX1 As Integer
  Public DnX2 As Integer
  Public DnX3 As Integer
  Public DnX4 As Integer
  Public DnX5 As Integer
  Public DnX6 As Integer
  Public DnX7 As Integer
  Public DnX8 As Integer

  Private RptData As RptAgingInsurData

  Sub New(ByVal oParent As RptAging)
    MyParent = oParent
    RptData = New RptAgingInsurData(oParent)
  End Sub

  ''' <summary>
  ''' Always returns True; a provider with nothing to print is reported by a message box, not
  ''' through the return value.
  ''' </summary>
  Public Function CreateReportImage() As Boolean
    Main.WaitShow()
    Print_Init()

    If MyParent.Params.IsAllProviders Then
      ' In all-providers mode the IDs come from PHYS rows flagged PROVIDER, limited by the current
      ' user's filter clause and ordered by CODE, so provider sections appear in code order.
      Dim dv As DataView = Main.DM.GetData("select ID from PHYS where PROVIDER and ID " + Main.SC.GetUserFilterIn() + " order by CODE")
      Dim nIdProvider As Integer
      For J = 0 To dv.Count - 1
        nIdProvider = dv(J)("Id")
        Print_OneProviderByInsur(nIdProvider)
      Next
    Else
      Print_OneProviderByInsur(MyParent.Params.IdProvider)
    End If

    Return True
  End Function

  ''' <summary>
  ''' Call only after CreateReportImage, because RepSys is created there; this also closes the wait
  ''' indicator that CreateReportImage opened.
  ''' </summary>
  Public Function ShowReport() As Boolean
    Main.WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  ''' <summary>
  ''' Prints each insurer table and then the patient-pay table for one provider, with insurers in
  ''' the order GetInsurPats returns them.
  ''' </summary>
  Private Sub Print_OneProviderByInsur(ByVal IdProvider As Integer)
    Dim rwProvider As DataRow = Main.DM.Phys.GetRowById2(IdProvider)

    ' Borders for an eight-column table from x 50 to 815, the same width as the page header box.
    LnX1 = 50
    LnX2 = 100
    LnX3 = 290
    LnX4 = 400
    LnX5 = 480
    LnX6 = 570
    LnX7 = 650
    LnX8 = 730
    LnX9 = 815

    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5
    DnX4 = LnX4 + 5
    DnX5 = LnX5 + 5
    DnX6 = LnX6 + 5
    DnX7 = LnX7 + 5
    DnX8 = LnX8 + 5

    ' Setting CurY above the 950 limit makes the first printed section open a fresh page with its
    ' header, so each provider starts on its own page; a provider with nothing to print adds no
    ' page.
    CurY = 99999

    Dim arIns As arInsurs = RptData.GetInsurPats(IdProvider, MyParent.Params.IsDOS, MyParent.Params.DOSFROM, MyParent.Params.DOSTO, 0)
    ' Fills RptData.PatPay instead of returning a value; that field is read just below.
    RptData.GetClaimsPatientPay(IdProvider, MyParent.Params.IsDOS, MyParent.Params.DOSFROM, MyParent.Params.DOSTO)
    Dim PrintOK As Boolean
    PrintOK = False
    For nInsur = 0 To arIns.Count - 1
      ' Insurers with no patient list, or an empty one, get no table at all.
      If arIns(nInsur).Patients IsNot Nothing AndAlso arIns(nInsur).Patients.Count > 0 Then
        Print_OneInsur(rwProvider, arIns(nInsur))
        PrintOK = True
      End If
    Next
    ' Count is converted to Boolean here, so any nonzero count prints the patient-pay table.
    If RptData.PatPay IsNot Nothing AndAlso RptData.PatPay.Count Then
      Print_PatientPay(rwProvider, RptData.PatPay)
      PrintOK = True
    End If
    ' Shown for each provider that had neither insurer patients nor patient-pay rows, so in
    ' all-providers mode it can appear several times.
    If Not PrintOK Then
      MsgBox("No data")
      Exit Sub
    End If
  End Sub

  ''' <summary>
  ''' Draws one insurer's caption and column titles, then one 20-unit row per patient, then a totals
  ''' row for the four aging columns.
  ''' </summary>
  Private Sub Print_OneInsur(ByVal rwProvider As DataRow, ByVal Insur As arInsurs.drInsur)
    ' Checked before the titles so that caption and titles open a new page when the cursor is
    ' already past 950; a later mid-table break repeats only the page header, not the column
    ' titles.
    If CurY > 950 Then
      CurPage += 1
      RepSys.AddPage()
      Print_PageHeader(rwProvider, CurPage)
    End If
    Print_TableHeaderInsur(Insur)

    Dim nLnHig As Integer = 20
    Dim SumBal1Days As Double = 0
    Dim SumBal30Days As Double = 0
    Dim SumBal60Days As Double = 0
    Dim SumBal90Days As Double = 0
    For J = 0 To Insur.Patients.Count - 1
      ' A row starting at exactly 950 is still drawn (950 to 970); at 951 a new page starts and
      ' the row is drawn from 110.
      If CurY > 950 Then
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(rwProvider, CurPage)
      End If
      nLnHig = 20
      ' Outer box plus seven dividers; for example the 1-29 day cell spans 480 to 570, and its
      ' text is right-aligned between 485 and 565.
      RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX8, LnX8, CurY, CurY + nLnHig, "1")

      RepSys.AddText(DnX1, LnX2 - 5, CurY + 2, Insur.Patients(J).PAN, "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, Insur.Patients(J).FullName, "L", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Insur.Patients(J).InsuranceIdPri, "L", "5")
      RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, Insur.Patients(J).DOSClaim.ToString("MM/dd/yyyy"), "L", "5")
      Dim sOwn As String = ""
      ' Marks who owes the balance (primary, secondary, tertiary, independent or patient), or (U)
      ' for any other value; it is appended to every nonzero bucket on the row.
      Select Case Insur.Patients(J).Ownes
        Case Main.CN_SECONDARY_2
          sOwn = " (S)"
        Case Main.CN_TERTIARY_6
          sOwn = " (T)"
        Case Main.CN_INDEPENDENT_7
          sOwn = " (I)"
        Case Main.CN_PRIMARY_1
          sOwn = " (P)"
        Case Main.CN_PATIENT_3
          sOwn = " (PT)"
        Case Else
          sOwn = " (U)"
      End Select
      ' Zero buckets stay blank. Row cells print the plain Double text, while the totals below use
      ' fixed-point format.
      If Insur.Patients(J).Bal1Days <> 0 Then
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, Insur.Patients(J).Bal1Days.ToString + sOwn, "R", "5")
        SumBal1Days += Insur.Patients(J).Bal1Days
      End If
      If Insur.Patients(J).Bal30Days <> 0 Then
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, Insur.Patients(J).Bal30Days.ToString + sOwn, "R", "5")
        SumBal30Days += Insur.Patients(J).Bal30Days
      End If
      If Insur.Patients(J).Bal60Days <> 0 Then
        RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, Insur.Patients(J).Bal60Days.ToString + sOwn, "R", "5")
        SumBal60Days += Insur.Patients(J).Bal60Days
      End If
      If Insur.Patients(J).Bal90Days <> 0 Then
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, Insur.Patients(J).Bal90Days.ToString + sOwn, "R", "5")
        SumBal90Days += Insur.Patients(J).Bal90Days
      End If
      CurY += nLnHig
    Next

    ' The totals row covers only the last five columns and has no page check, so it sits right
    ' under the last row even past 950; a last row ending at 970 puts the totals at 970 to 990.
    RepSys.AddRectangle(LnX4, LnX9, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX7, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX8, CurY, CurY + nLnHig, "1")

    ' The label is right-aligned in the service date column, next to the sums.
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, "Totals : ", "R", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, SumBal1Days.ToString("F"), "R", "5")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, SumBal30Days.ToString("F"), "R", "5")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, SumBal60Days.ToString("F"), "R", "5")
    RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, SumBal90Days.ToString("F"), "R", "5")

    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' Same layout as Print_OneInsur but for patient-pay claims, with Home Phone instead of insurance
  ''' ID and no owner suffix on balances.
  ''' </summary>
  Private Sub Print_PatientPay(rwProvider As DataRow, Pats As arUniRecs)
    ' Rows are printed in full-name order.
    Pats.SortByFullName()

    If CurY > 950 Then
      CurPage += 1
      RepSys.AddPage()
      Print_PageHeader(rwProvider, CurPage)
    End If
    Print_TableHeaderPatientPay()

    Dim IdPhys As Integer = rwProvider("ID")
    Dim nLnHig As Integer = 20
    Dim SumBal1Days As Double = 0
    Dim SumBal30Days As Double = 0
    Dim SumBal60Days As Double = 0
    Dim SumBal90Days As Double = 0
    For J = 0 To Pats.Count - 1
      If CurY > 950 Then
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(rwProvider, CurPage)
      End If
      nLnHig = 20
      RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")
      RepSys.AddLine(LnX8, LnX8, CurY, CurY + nLnHig, "1")

      RepSys.AddText(DnX1, LnX2 - 5, CurY + 2, Pats(J).PAN, "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, Pats(J).FullName, "L", "5")
      RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, Pats(J).HomePhone, "L", "5")
      RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, Pats(J).DoS.ToString("MM/dd/yyyy"), "L", "5")
      ' Only nonzero balances are printed or added to the totals.
      If Pats(J).Bal1Days <> 0 Then
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, Pats(J).Bal1Days.ToString, "R", "5")
        SumBal1Days += Pats(J).Bal1Days
      End If
      If Pats(J).Bal30Days <> 0 Then
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, Pats(J).Bal30Days.ToString, "R", "5")
        SumBal30Days += Pats(J).Bal30Days
      End If
      If Pats(J).Bal60Days <> 0 Then
        RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, Pats(J).Bal60Days.ToString, "R", "5")
        SumBal60Days += Pats(J).Bal60Days
      End If
      If Pats(J).Bal90Days <> 0 Then
        RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, Pats(J).Bal90Days.ToString, "R", "5")
        SumBal90Days += Pats(J).Bal90Days
      End If
      CurY += nLnHig
    Next

    ' Same totals row as for insurers: last five columns only, and no page check.
    RepSys.AddRectangle(LnX4, LnX9, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX7, CurY, CurY + nLnHig, "1")
    RepSys.AddLineVer(LnX8, CurY, CurY + nLnHig, "1")

    RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, "Totals : ", "R", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, SumBal1Days.ToString("F"), "R", "5")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, SumBal30Days.ToString("F"), "R", "5")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, SumBal60Days.ToString("F"), "R", "5")
    RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, SumBal90Days.ToString("F"), "R", "5")

    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' The box spans y 25 to 100, and CurY is reset to 110, so the first table starts 10 units below
  ''' it; the second line adds the DoS range only when filtering by service date.
  ''' </summary>
  Private Sub Print_PageHeader(ByVal rwProvider As DataRow, ByVal nPage As Integer)

    RepSys.AddRectangle(50, 815, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
    RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
    RepSys.AddText(200, 700, 30, "Aging", "C", "1")
    RepSys.AddText(200, 700, 75, Main.DM.Patient.GetFullName(rwProvider) + IIf(MyParent.Params.IsDOS, " - DoS ( " + MyParent.Params.DOSFROM + " - " + MyParent.Params.DOSTO + " )", ""), "C", "2")

    CurY = 110
  End Sub

  ''' <summary>
  ''' Writes the insurer caption in a 25-unit band, adding the phone only when its formatted text is
  ''' not blank, then a 25-unit title row, so CurY advances by 50 in all.
  ''' </summary>
  Private Sub Print_TableHeaderInsur(ByVal Insur As arInsurs.drInsur)
    Dim nLnHig As Integer = 25

    If GetPhoneForReport(Insur.Phone).Trim <> "" Then
      RepSys.AddText(DnX1, 700, CurY + 5, Insur.Code.Trim + ", " + Insur.Name.Trim + " - " + GetPhoneForReport(Insur.Phone), "L", "4")
    Else
      RepSys.AddText(DnX1, 700, CurY + 5, Insur.Code.Trim + ", " + Insur.Name.Trim, "L", "4")
    End If
    CurY += 25

    RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX8, LnX8, CurY, CurY + nLnHig, "1")

    RepSys.AddText(DnX1, DnX1 + 200, CurY + 2, "PAN", "L", "4")
    RepSys.AddText(DnX2, DnX2 + 200, CurY + 2, "Patient", "L", "4")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, "Insurance ID", "L", "4")
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, "Service Date", "L", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, "1-29 days", "R", "4")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, "30-59 days", "R", "4")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, "60-89 days", "R", "4")
    RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, ">90 days", "R", "4")

    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' Same 50-unit block as Print_TableHeaderInsur, with a fixed Patient Pay caption and Home Phone
  ''' as the third column.
  ''' </summary>
  Private Sub Print_TableHeaderPatientPay()
    Dim nLnHig As Integer = 25

    RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Patient Pay", "L", "4")
    CurY += 25

    RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLnHig, "1")
    RepSys.AddLine(LnX8, LnX8, CurY, CurY + nLnHig, "1")

    RepSys.AddText(DnX1, DnX1 + 200, CurY + 2, "PAN", "L", "4")
    RepSys.AddText(DnX2, DnX2 + 200, CurY + 2, "Patient", "L", "4")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, "Home Phone", "L", "4")
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 2, "Service Date", "L", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 2, "1-29 days", "R", "4")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 2, "30-59 days", "R", "4")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 2, "60-89 days", "R", "4")
    RepSys.AddText(DnX8, LnX9 - 5, CurY + 2, ">90 days", "R", "4")

    CurY += nLnHig
  End Sub

  ''' <summary>
  ''' Starts a new document and page count; CurY is set later for each provider.
  ''' </summary>
  Private Sub Print_Init()
    RepSys = New RepSys("Aging")
    CurPage = 0
  End Sub
End Class
