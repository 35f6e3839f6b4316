''' <summary>
''' Builds a printable patient ledger: for each patient id in the parameters it starts a new page,
''' prints a header and a block of account totals, then every claim with its service lines followed
''' by a grid of that claim's payments and adjustments. RunReport shows the wait indicator, creates
''' the RepSys document, renders every patient in list order and then opens a preview. All drawing
''' shares the CurY vertical cursor and the CurPage counter. Print_CheckNewPage is called between
''' blocks to break pages. The LnX/DnX columns line up the header, rows and totals of the payment
''' grid.
''' </summary>
Public Class RptPatientLedger : Implements IDisposable

    Private Params As RptParams
    Dim RepSys As RepSys
    ''' <summary>
    ''' Running page number across all patients; it is never reset, so patient two's first page
    ''' follows patient one's last page number.
    ''' </summary>
    Dim CurPage As Integer = 0
    ''' <summary>
    ''' Vertical drawing cursor shared by every Print_ method; each one draws at CurY and most
    ''' advance it, and Print_CheckNewPage compares it against 950.
    ''' </summary>
    Dim CurY As Integer


    ''' <summary>
    ''' LnX1..LnX7 are the x positions of the vertical rules of the payment grid, from the left edge
    ''' (50) to the right edge (800).
    ''' </summary>
    Private LnX1 As Integer
    Private LnX2 As Integer
    Private LnX3 As Integer
    Private LnX4 As Integer
    Private LnX5 As Integer
    Private LnX6 As Integer
    Private LnX7 As Integer
    ''' <summary>
    ''' DnX1..DnX6 are the text start positions, each 5 units right of the matching rule so cell
    ''' text does not touch the line.
    ''' </summary>
    Private DnX1 As Integer
    Private DnX2 As Integer
    Private DnX3 As Integer
    Private DnX4 As Integer
    Private DnX5 As Integer
    Private DnX6 As Integer

    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
        LnX1 = 50
        LnX2 = 130
        LnX3 = 240
        LnX4 = 320
        LnX5 = 450
        LnX6 = 550
        LnX7 = 800

        ' Derived from the rule positions, so moving a rule in the lines above also moves its
        ' text; for example LnX3 = 240 gives DnX3 = 245.
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
    End Sub
    ''' <summary>
    ''' Public entry point; the report is previewed only when image creation reports success, which
    ''' the current builder always does.
    ''' </summary>
    Public Sub RunReport()

        If CreateReportImage() Then
            ShowReport()
        End If

    End Sub

    ''' <summary>
    ''' Print_Init must run before any page is added, because it is what creates RepSys; patients
    ''' are rendered in the order they appear in Params.IdPatients.
    ''' </summary>
    Private Function CreateReportImage() As Boolean
        Dim IdPatient As Integer

        ' Shows the wait indicator that ShowReport later removes with WaitDelete.
        Main.WaitShow()

        Print_Init()
        ' Params.IdPatients must be assigned by the caller, because RptParams does not create the
        ' list; an empty list produces a document with no pages.
        For i As Integer = 0 To Params.IdPatients.Count - 1
            IdPatient = CInt(Params.IdPatients(i))
            Print_OnePatient(IdPatient)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Renders one patient: loads both patient rows and the claim list, which is limited to the
    ''' date-of-service range when IsServDate is set, and starts a new page. For each claim it
    ''' prints the service lines, then the payment grid, checking for a page break before and after
    ''' each block.
    ''' </summary>
    Private Sub Print_OnePatient(ByVal nIdPatient As Integer)
        Dim rwPatient1 As DataRow = Main.DM.Patient.GetRowById1(nIdPatient)
        Dim rwPatient2 As DataRow = Main.DM.Patient.GetRowById2(nIdPatient)
        Dim tblClaims As DataView
        If Params.IsServDate Then
            tblClaims = Main.DM.GetData("select * from CLAIMS where IDPATIENT = " + nIdPatient.ToString() + " and DOS>=" + Main.DtoC(Params.ReportFrom) + " and DOS<=" + Main.DtoC(Params.ReportTo) + " order by DOS ")
        Else
            tblClaims = Main.DM.GetData("select * from CLAIMS where IDPATIENT = " + nIdPatient.ToString() + " order by DOS")
        End If

        ' Every patient begins on a fresh page even when the previous patient left room.
        CurPage += 1
        RepSys.AddPage()


        Print_PageHeader(rwPatient1, rwPatient2, CurPage)
        ' Print_PageHeader already sets CurY to 160; setting it again here keeps the totals block
        ' anchored at 160 whatever the header does.
        CurY = 160
        Print_PatientTotal(nIdPatient) 'Patient compact table and balance info

        For Each rwClaim As DataRowView In tblClaims
            ' A 30-unit gap separates claims; the 10-unit steps below separate the service lines,
            ' the payment grid and the next claim.
            CurY += 30
            Print_CheckNewPage(rwPatient1, rwPatient2)
            Print_PatientClaim(nIdPatient, rwPatient1, rwPatient2, rwClaim)
            CurY += 10
            Print_CheckNewPage(rwPatient1, rwPatient2)
            Print_PatientPaynAdj(nIdPatient, rwPatient1, rwPatient2, rwClaim)
            CurY += 10
            Print_CheckNewPage(rwPatient1, rwPatient2)
        Next
    End Sub

    ''' <summary>
    ''' Removes the wait indicator before the preview opens.
    ''' </summary>
    Private Function ShowReport() As Boolean
        Main.WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    ''' <summary>
    ''' Draws the page frame, page number, print date, title, provider name and patient line; when
    ''' IsServDate is set it also prints the date range. It resets CurY to 160, so any caller that
    ''' adds a page resumes drawing below the header.
    ''' </summary>
    Private Sub Print_PageHeader(ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow, ByVal nPage As Integer)
        Dim sPhysName As String = ""

        ' The provider is found through the patient's IDPHYSPROV column and formatted with the
        ' same full-name helper used for the patient row.
        sPhysName = Main.DM.Patient.GetFullName(Main.DM.Phys.GetRowById2(CInt(rwPatient2.Item("IDPHYSPROV"))))

        RepSys.AddRectangle(50, 800, 25, 150, "1")
        RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 120, Main.PrintDate(), "L", "3")
        RepSys.AddText(50, 800, 30, "Patient Ledger", "C", "1")
        RepSys.AddText(50, 800, 55, "Provider: " + sPhysName, "C", "2")

        If Params.IsServDate Then
            RepSys.AddText(50, 800, 75, "PAN: " + CStr(rwPatient1("PAN")).Trim + " / Patient: " + Main.DM.Patient.GetFullName(rwPatient1), "C", "2")
            RepSys.AddText(50, 800, 100, "Date Range: " + Main.GetDateAsString224(Params.ReportFrom) + " - " + Main.GetDateAsString224(Params.ReportTo), "C", "2")
        Else
            RepSys.AddText(50, 800, 75, "PAN: " + CStr(rwPatient1("PAN")).Trim + " / Patient: " + Main.DM.Patient.GetFullName(rwPatient1), "C", "2")
        End If

        CurY = 160
    End Sub

    ''' <summary>
    ''' Computes and prints the patient summary block: distinct visit dates, total charges, payment
    ''' sums by payer, total payments, total adjustments and several balances. It uses the same
    ''' date-range filter as the claim list. It prints three rows starting at CurY, moving down 15
    ''' units per row.
    ''' </summary>
    Private Sub Print_PatientTotal(ByVal IdPatient As Integer)
        Dim tblClaims, tblPayments, tblVisits As DataView
        Dim decPriChargPayn As Decimal = 0
        Dim decPatChargPayn As Decimal = 0
        Dim decTotalCharg As Decimal = 0
        Dim decPaymentAmount As Decimal = 0
        Dim decAdjAmount As Decimal = 0
        Dim decLawyerAmount As Decimal = 0
        Dim decSecChargPayn As Decimal = 0
        Dim decRefund As Decimal = 0
        Dim decTotalAdj As Decimal = 0
        Dim nTotalVisits As Decimal = 0
        ' Starts one day before the zero date, so the first SERVFROM read nearly always differs
        ' from it and is counted as a visit.
        Dim dtVisit As Date = #12/30/1899#.AddDays(-1)

        If Params.IsServDate Then
            tblClaims = Main.DM.GetData("select ID,TOTALCHARG from CLAIMS where IDPATIENT=" + IdPatient.ToString + " and DOS>=" + Main.DtoC(Params.ReportFrom) + " and DOS<=" + Main.DtoC(Params.ReportTo))
            tblPayments = Main.DM.GetData("select ID,PNBTYPE,PNBTYPE2,AMOUNT from PAYNADJ where IDCLAIMS in (select ID from CLAIMS where IDPATIENT=" + IdPatient.ToString + " and DOS>=" + Main.DtoC(Params.ReportFrom) + " and DOS<=" + Main.DtoC(Params.ReportTo) + ")")
            tblVisits = Main.DM.GetData("select ID,SERVFROM from TRANSACT where IDCLAIMS in (select ID from CLAIMS where IDPATIENT=" + IdPatient.ToString + " and DOS>=" + Main.DtoC(Params.ReportFrom) + " and DOS<=" + Main.DtoC(Params.ReportTo) + ") order by SERVFROM")
        Else
            tblClaims = Main.DM.GetData("select ID,TOTALCHARG from CLAIMS where IDPATIENT=" + IdPatient.ToString)
            tblPayments = Main.DM.GetData("select ID,PNBTYPE,PNBTYPE2,AMOUNT from PAYNADJ where IDCLAIMS in (select ID from CLAIMS where IDPATIENT=" + IdPatient.ToString + ")")
            tblVisits = Main.DM.GetData("select ID,SERVFROM from TRANSACT where IDCLAIMS in (select ID from CLAIMS where IDPATIENT=" + IdPatient.ToString + ") order by SERVFROM")
        End If

        Dim decCoPayBalance As Decimal = Main.DM.GetDataFieldDec("SELECT ifnull((SELECT SUM(COPAY) FROM CLAIMS WHERE IDPATIENT = " & IdPatient & ")-(SELECT SUM(AMOUNT) FROM PAYNADJ P INNER JOIN CLAIMS C ON C.ID = P.IDCLAIMS WHERE P.IDPATIENT = " & IdPatient & " AND P.PNBTYPE = " & Main.CN_COPAY_5 & " AND C.BALANCE <> 0 AND C.IDINSUR > 0),0)")

        ' Rows are ordered by SERVFROM, so comparing each row with the previous date counts
        ' distinct dates; for example dates 1/2, 1/2, 1/5 give 2 visits.
        For i As Integer = 0 To tblVisits.Count - 1
            If dtVisit <> CDate(tblVisits(i).Item("SERVFROM")) Then
                dtVisit = CDate(tblVisits(i).Item("SERVFROM"))
                nTotalVisits += 1
            End If
        Next

        For i As Integer = 0 To tblClaims.Count - 1
            decTotalCharg += CDec(tblClaims(i).Item("TOTALCHARG"))
        Next

        ' Payment and refund rows are split by payer (PNBTYPE2) into separate sums, with the
        ' tertiary sum kept in decRefund and the independent sum in decAdjAmount. Only payment
        ' rows feed Total Pmt, and only adjustment rows feed Total Adj.
        For i As Integer = 0 To tblPayments.Count - 1
            Dim rw As DataRowView = tblPayments(i)
            Select Case CInt(rw.Item("PNBTYPE"))
                Case Main.CN_PAYMENT_1, Main.CN_REFUND_4
                    Select Case CInt(rw.Item("PNBTYPE2"))
                        Case Main.CN_PRIMARY_1
                            decPriChargPayn += CDec(rw.Item("AMOUNT"))
                        Case Main.CN_SECONDARY_2
                            decSecChargPayn += CDec(rw.Item("AMOUNT"))
                        Case Main.CN_TERTIARY_6
                            decRefund += CDec(rw.Item("AMOUNT"))
                        Case Main.CN_INDEPENDENT_7
                            decAdjAmount += CDec(rw.Item("AMOUNT"))
                        Case Main.CN_PATIENT_3
                            decPatChargPayn += CDec(rw.Item("AMOUNT"))
                        Case Main.CN_LAWYER_4
                            decLawyerAmount += CDec(rw.Item("AMOUNT"))
                        Case Main.CN_DOCS_5

                    End Select
                    ' Refunds are included in the per-payer sums above but left out of this total;
                    ' for example a primary payment of 100 and a primary refund of 20 give Primary
                    ' 120 and Total Pmt 100.
                    If CInt(rw.Item("PNBTYPE")) = Main.CN_PAYMENT_1 Then
                        decPaymentAmount += CDec(rw.Item("AMOUNT"))
                    End If
            End Select
            If CInt(rw.Item("PNBTYPE")) = Main.CN_ADJUSTMENTS_3 Then
                decTotalAdj += CDec(rw.Item("AMOUNT"))
            End If
        Next
        ' Printed at the fixed height 125, in the header area above the totals rows and not at
        ' CurY.
        RepSys.AddText(50, 800, 125, "Total Visits: " + nTotalVisits.ToString, "C", "2")
        RepSys.AddText(LnX1, 130, CurY, "Primary :", "R", "4")
        RepSys.AddText(140, 200, CurY, Main.GetMoneyString(decPriChargPayn), "L", "5")
        RepSys.AddText(200, 270, CurY, "Tertiary :", "R", "4")
        RepSys.AddText(280, 350, CurY, Main.GetMoneyString(decRefund), "L", "5")
        RepSys.AddText(360, 430, CurY, "Lawyer :", "R", "4")
        RepSys.AddText(440, 510, CurY, Main.GetMoneyString(decLawyerAmount), "L", "5")
        RepSys.AddText(500, 590, CurY, "Total Charges:", "R", "4")
        RepSys.AddText(600, 670, CurY, Main.GetMoneyString(decTotalCharg), "L", "5")
        RepSys.AddText(680, 750, CurY, "Pat. Bal :", "R", "4")
        ' This value and the copay values below are printed with ToString rather than
        ' GetMoneyString, so their format can differ from the money columns.
        RepSys.AddText(760, 850, CurY, Main.DM.GetPatientPortionByPatient(IdPatient).ToString, "L", "5")
        CurY += 15
        RepSys.AddText(LnX1, 130, CurY, "Secondary :", "R", "4")
        RepSys.AddText(140, 200, CurY, Main.GetMoneyString(decSecChargPayn), "L", "5")
        RepSys.AddText(190, 270, CurY, "Independent :", "R", "4")
        RepSys.AddText(280, 350, CurY, Main.GetMoneyString(decAdjAmount), "L", "5")
        RepSys.AddText(350, 430, CurY, "Patient :", "R", "4")
        RepSys.AddText(440, 510, CurY, Main.GetMoneyString(decPatChargPayn), "L", "5")
        RepSys.AddText(520, 590, CurY, "Total Pmt :", "R", "4")
        RepSys.AddText(600, 670, CurY, Main.GetMoneyString(decPaymentAmount), "L", "5")
        RepSys.AddText(680, 750, CurY, "Copay Bal :", "R", "4")
        RepSys.AddText(760, 850, CurY, Main.DM.GetPatientCoPayDue(IdPatient).ToString, "L", "5")
        CurY += 15
        RepSys.AddText(350, 430, CurY, "Pat. Copay :", "R", "4")
        ' Passing the zero date as both bounds of the range is how this call asks for collected
        ' copay; what the helper does with those bounds is not shown.
        RepSys.AddText(440, 510, CurY, Main.DM.GetPatientCollectedCoPay(IdPatient, #12/30/1899#, #12/30/1899#).ToString, "L", "5")
        RepSys.AddText(520, 590, CurY, "Total Adj. :", "R", "4")
        RepSys.AddText(600, 670, CurY, Main.GetMoneyString(decTotalAdj), "L", "5")
        RepSys.AddText(680, 750, CurY, "Ins. Bal :", "R", "4")
        Dim BalanceInsur As Decimal = GetInsurBalance(IdPatient)
        RepSys.AddText(760, 850, CurY, Main.GetMoneyString(BalanceInsur), "L", "5")

        ' The three views are cleared and disposed before leaving, because a patient with many
        ' claims would otherwise keep the loaded tables in memory until collection.
        tblClaims.Table.Clear()
        tblClaims.Dispose()
        tblClaims = Nothing
        tblPayments.Table.Clear()
        tblPayments.Dispose()
        tblPayments = Nothing
        tblVisits.Table.Clear()
        tblVisits.Dispose()
        tblVisits = Nothing
    End Sub

    ''' <summary>
    ''' Prints one claim's service lines. Before the first line it prints the diagnosis list, claim
    ''' total, primary and secondary insurance codes and the column headings with an underline. Each
    ''' later transaction adds one row of date range, procedure, modifiers, optional anesthesia
    ''' time, units and charge.
    ''' </summary>
    Private Sub Print_PatientClaim(ByVal nIdPatient As Integer, ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow, ByVal rwClaim As DataRowView)
        Dim X As Integer = 50
        Dim nIdClaim As Integer = rwClaim.Item("ID")

        Dim tblTrans1 As DataView = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" + nIdClaim.ToString)
        ' Primary and secondary insurance are taken from the claim's IdInsurDet and IdInsurSec
        ' links; a claim without a secondary returns no rows and its code is left blank.
        Dim tblInsur1 As DataView = Main.DM.GetData("select Insur.NAME, Insur.CODE, I.IDNO, I.GROUPNO from CLAIMS C inner join InsurDetails I on C.IdInsurDet = I.ID inner join Insur on I.IdInsur = Insur.ID where C.ID=" + nIdClaim.ToString)
        Dim tblInsur2 As DataView = Main.DM.GetData("select Insur.NAME, Insur.CODE, I.IDNO, I.GROUPNO from CLAIMS C inner join InsurDetails I on C.IdInsurSec = I.ID inner join Insur on I.IdInsur = Insur.ID where C.ID=" + nIdClaim.ToString)

        Dim nCount As Integer
        Dim sDiagnos1 As String
        Dim sDiagnos2 As String
        Dim sDiagnos3 As String
        Dim sDiagnos4 As String
        Dim sDiagnos As String
        Dim sServDate1 As String
        Dim sServDate2 As String
        Dim sProcCode As String
        Dim sUnits As String
        Dim sTotalCharg As String
        Dim sFromToDate As String
        Dim sFromToTime As String
        Dim sModifier As String
        Dim sModifier2 As String
        Dim sModifier3 As String
        Dim sModifier4 As String


        If (tblTrans1.Count > 0) Then

            For nCount = 0 To tblTrans1.Count - 1
                ' Checked before every service line, so a long claim can break across pages; on a
                ' new page the payment-grid header is redrawn above the remaining service lines.
                Print_CheckNewPage(rwPatient1, rwPatient2)
                Dim rwTrans As DataRowView = tblTrans1(nCount)

                sDiagnos1 = ""
                sDiagnos2 = ""
                sDiagnos3 = ""
                sDiagnos4 = ""
                sDiagnos = ""
                sServDate1 = ""
                sServDate2 = ""
                sProcCode = ""
                sUnits = ""
                sTotalCharg = "0.00"
                sFromToDate = "???"
                sFromToTime = "????"
                sModifier = ""
                sModifier2 = ""
                sModifier3 = ""
                sModifier4 = ""


                sDiagnos1 = Main.DM.Diagnos.GetCodeById(rwTrans.Item("IDDIAGNOS")).Trim

                sDiagnos2 = Main.DM.Diagnos.GetCodeById(rwTrans.Item("IDDIAGNOS2")).Trim
                sDiagnos3 = Main.DM.Diagnos.GetCodeById(rwTrans.Item("IDDIAGNOS3")).Trim
                sDiagnos4 = Main.DM.Diagnos.GetCodeById(rwTrans.Item("IDDIAGNOS4")).Trim

                ' Up to four diagnosis codes are joined with ", " and empty ones are skipped; for
                ' example A, blank, C and blank give "A, C".
                If (sDiagnos2.Length > 0) Then sDiagnos2 = ", " + sDiagnos2
                If (sDiagnos3.Length > 0) Then sDiagnos3 = ", " + sDiagnos3
                If (sDiagnos4.Length > 0) Then sDiagnos4 = ", " + sDiagnos4

                sDiagnos = (sDiagnos1 + sDiagnos2 + sDiagnos3 + sDiagnos4).Trim
                If (sDiagnos.Length > 0) Then
                    ' Removes a leading comma when the first code is empty; for example blank then
                    ' B gives ", B", which becomes " B".
                    If (sDiagnos.Substring(0, 1) = ",") Then sDiagnos = sDiagnos.Substring(1)
                End If

                sServDate1 = CDate(rwTrans.Item("SERVFROM")).ToShortDateString
                sServDate2 = CDate(rwTrans.Item("SERVTO")).ToShortDateString

                sProcCode = Main.DM.ProcCode.GetCodeById(rwTrans.Item("IDPROCCODE")).Trim

                sModifier = Main.DM.Modifier.GetCodeById(rwTrans.Item("IDMODIF1")).Trim
                sModifier2 = Main.DM.Modifier.GetCodeById(rwTrans.Item("IDMODIF2")).Trim
                sModifier3 = Main.DM.Modifier.GetCodeById(rwTrans.Item("IDMODIF3")).Trim
                sModifier4 = Main.DM.Modifier.GetCodeById(rwTrans.Item("IDMODIF4")).Trim

                ' Modifiers are joined with a bare comma; for example blank, 25 and 59 give
                ' ",25,59", which the check below turns into "25,59".
                If sModifier2.Length > 0 Then sModifier2 = "," + sModifier2
                If sModifier3.Length > 0 Then sModifier3 = "," + sModifier3
                If sModifier4.Length > 0 Then sModifier4 = "," + sModifier4
                sModifier = (sModifier + sModifier2 + sModifier3 + sModifier4).Trim
                If (sModifier.Length > 0) Then
                    If (sModifier.Substring(0, 1) = ",") Then sModifier = sModifier.Substring(1)
                End If


                ' The claim's anesthesia minute units and minute charge are added to the first
                ' service line only; for example MININUNITS 2 plus UNITSDAYS 1 prints 3 units, and
                ' later lines print only their own UNITSDAYS.
                If (nCount = 0) Then
                    sUnits = (CDec(rwClaim.Item("MININUNITS")) + CDec(rwTrans.Item("UNITSDAYS"))).ToString.Trim
                Else
                    sUnits = CDec(rwTrans.Item("UNITSDAYS")).ToString.Trim
                End If

                If (nCount = 0) Then
                    sTotalCharg = (CDec(rwClaim.Item("MINUTCHARG")) + CDec(rwTrans.Item("UNITSCHARG"))).ToString.Trim
                Else
                    sTotalCharg = CDec(rwTrans.Item("UNITSCHARG")).ToString.Trim
                End If

                sFromToDate = sServDate1 + " -> " + sServDate2
                ' The time comes from the claim and not the transaction, so every line of a claim
                ' shows the same ANESFROM-ANESTO range.
                sFromToTime = (Main.GetTimeMilString(rwClaim.Item("ANESFROM")) + "-" + Main.GetTimeMilString(rwClaim.Item("ANESTO"))).Trim
                ' When both times format as empty the joined text is just "-", and it is cleared
                ' so the column stays blank.
                If (sFromToTime = "-") Then sFromToTime = ""

                If (nCount = 0) Then
                    RepSys.AddText(X, 500, CurY, "Diagnosis:", "L", "4")
                    RepSys.AddText(X + 80, 500, CurY, sDiagnos, "L", "5")


                    RepSys.AddText(X + 270, 400, CurY, "Total:", "L", "4")
                    RepSys.AddText(X + 320, 500, CurY, CDec(rwClaim.Item("TOTALCHARG")).ToString, "L", "5")

                    RepSys.AddText(X + 400, 450, CurY, "Primary:", "L", "4")
                    If (nCount = 0) Then
                        If (tblInsur1 IsNot Nothing) Then
                            If (tblInsur1.Count > 0) Then
                                RepSys.AddText(X + 450, X + 590, CurY, CStr(tblInsur1(0).Item("CODE")).Trim, "L", "5")
                            End If
                        End If
                    End If


                    RepSys.AddText(X + 600, 730, CurY, "Secondary:", "L", "4")
                    If (nCount = 0) Then
                        If (tblInsur2 IsNot Nothing) Then
                            If (tblInsur2.Count > 0) Then
                                RepSys.AddText(X + 670, 850, CurY, CStr(tblInsur2(0).Item("CODE")).Trim, "L", "5")
                            End If
                        End If
                    End If

                    CurY += 20
                    RepSys.AddText(X, 500, CurY, "Date of Service", "L", "4")
                    RepSys.AddText(X + 170, 900, CurY, "Procedure", "L", "4")
                    RepSys.AddText(X + 310, 900, CurY, "Modifier", "L", "4")
                    ' The Time heading and column appear only when LC_AnesthesiaMinutes is set,
                    ' and both checks must agree or the heading and values will not line up.
                    If Main.LC_AnesthesiaMinutes = True Then
                        RepSys.AddText(X + 440, 900, CurY, "Time", "L", "4")
                    End If
                    RepSys.AddText(X + 540, 675, CurY, "Units", "R", "4")
                    RepSys.AddText(X + 640, 800, CurY, "Amount", "R", "4")

                    ' The underline is drawn 20 units below the heading row, and CurY moves down
                    ' by the same 20 so the first data row sits under the line.
                    RepSys.AddLineHor(X, 800, CurY + 20, "1")

                    CurY += 20
                End If

                RepSys.AddText(X, 900, CurY, sFromToDate, "L", "5")
                RepSys.AddText(X + 170, 900, CurY, sProcCode, "L", "5")
                RepSys.AddText(X + 310, 900, CurY, sModifier, "L", "5")
                If Main.LC_AnesthesiaMinutes = True Then
                    RepSys.AddText(X + 440, 675, CurY, sFromToTime, "L", "5")
                End If
                RepSys.AddText(X + 540, 675, CurY, sUnits, "R", "5")
                RepSys.AddText(X + 640, 800, CurY, sTotalCharg, "R", "5")

                CurY += 20

            Next
        End If


    End Sub

    ''' <summary>
    ''' Prints one claim's payment grid in a fixed order: header row, one row per payment or
    ''' adjustment, then the Amount Due row. Each step reads and advances the shared CurY.
    ''' </summary>
    Private Sub Print_PatientPaynAdj(ByVal nIdPatient As Integer, ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow, ByVal rwClaim As DataRowView)
        Print_TableHeader()
        Print_TableDetails(rwClaim.Item("ID"), rwPatient1, rwPatient2)
        Print_TableTotal(rwClaim)
    End Sub
    ''' <summary>
    ''' Draws the 30-unit boxed heading row of the payment grid with a rule at each column boundary.
    ''' It is also redrawn by Print_CheckNewPage on every new page.
    ''' </summary>
    Private Sub Print_TableHeader()
        Dim nLineH As Integer = 30

        RepSys.AddRectangle(LnX1, LnX7, CurY, CurY + nLineH, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nLineH, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nLineH, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nLineH, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + nLineH, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + nLineH, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + nLineH, "1")

        RepSys.AddText(DnX1, DnX1 + 80, CurY + 5, "Date", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 70, CurY + 5, "Payer", "L", "4")
        RepSys.AddText(DnX3, DnX3 + 80, CurY + 5, "Transaction", "L", "4")
        RepSys.AddText(DnX4, DnX4 + 130, CurY + 5, "Type", "L", "4")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, "Amount", "R", "4")
        RepSys.AddText(DnX6, LnX7, CurY + 5, "Check", "L", "4")

        CurY += nLineH
    End Sub
    ''' <summary>
    ''' Rows are ordered by PNBDATE; a claim without payments leaves only the header followed by
    ''' Amount Due.
    ''' </summary>
    Private Sub Print_TableDetails(ByVal nIdClaim As Integer, ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow)
        Dim tblPaynAdj As DataView = Main.DM.GetData("select * from PAYNADJ where IDCLAIMS=" + nIdClaim.ToString + " order by PNBDATE ")

        If (tblPaynAdj.Count > 0) Then
            For i As Integer = 0 To tblPaynAdj.Count - 1
                Dim rwPaynAdj As DataRowView = tblPaynAdj(i)

                Print_TableDetailsOneLine(i, rwPaynAdj, rwPatient1, rwPatient2)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws one 20-unit grid row. PNBTYPE is mapped to a transaction label and PNBTYPE2 to a payer
    ''' label; insurance payers are named from the claim's insurance links. Unknown codes print "?".
    ''' </summary>
    Private Sub Print_TableDetailsOneLine(ByVal nLine As Integer, ByVal rwPaynAdj As DataRowView, ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow)
        Dim sDate As String
        Dim sPayer As String
        Dim sXaction As String
        Dim sType As String
        Dim sAmount As String
        Dim sCheckNo As String
        Dim nPayer As Integer
        Dim nIdClaim As Integer = 0
        Dim rwName As DataRow


        ' The page check runs before the row is drawn, so a row never starts below 950.
        Print_CheckNewPage(rwPatient1, rwPatient2)
        Dim nHeightLn As Integer = 20

        RepSys.AddLine(LnX1, LnX1, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + nHeightLn, "1")
        ' The bottom rule sits at CurY + 20, matching nHeightLn, so consecutive rows share
        ' borders.
        RepSys.AddLine(LnX1, LnX7, CurY + 20, CurY + 20, "1")


        sDate = CDate(rwPaynAdj.Item("PNBDATE")).ToShortDateString
        sPayer = ""
        sXaction = ""
        sType = ""
        sAmount = CDec(rwPaynAdj.Item("AMOUNT")).ToString
        sCheckNo = CStr(rwPaynAdj.Item("CHECKNO"))
        Dim nPaynAdjType As Integer = rwPaynAdj.Item("PNBTYPE")
        nPayer = rwPaynAdj.Item("PNBTYPE2")
        nIdClaim = rwPaynAdj.Item("IDCLAIMS")

        Select Case nPaynAdjType
            Case Main.CN_PAYMENT_1
                sXaction = "Payment"
            Case Main.CN_BILLED_2
                sXaction = "Billed"
            Case Main.CN_ADJUSTMENTS_3
                sXaction = "Adjustments"
            Case Main.CN_REFUND_4
                sXaction = "Refund"
            Case Main.CN_COPAY_5
                sXaction = "Co-Pay"
            Case Main.CN_DEDUCTIBLE_BILLED_6
                sXaction = "Deduc-Bill"
            Case Main.CN_DOCUMENT_7
                sXaction = "Document"
            Case Main.CN_REASSIGN_8
                sXaction = "Reassign"
            Case Main.CN_DEDUCTIBLE_PAYMENT_9
                sXaction = "Deduc-Pay"
            Case Main.CN_PAT_RESPONSIBILITY_10
                sXaction = "Pat Response"
            Case Main.CN_INTEREST_RATE_11
                sXaction = "Int. Rate"
            Case Main.CN_FILING_FEE_12
                sXaction = "Filing Fee"
            Case Else
                sXaction = "?"
        End Select

        ' Looks up all four payer names for the row's claim in one query. The LEFT JOINs with
        ' IFNULL turn a missing link into an empty name instead of a missing row. The independent
        ' name is filled only when the claim has no primary (IDINSURPRI = 0).
        rwName = Main.DM.GetDataRow("SELECT IFNULL(PRI.NAME,'') AS PRINAME, IFNULL(SEC.NAME,'') AS SECNAME, IFNULL(TER.NAME,'') AS TERNAME, IFNULL(IND.NAME,'') AS INDNAME FROM CLAIMS C " &
            " LEFT JOIN INSURDETAILS IDETPRI ON IDETPRI.ID = C.IDINSURPRI" &
            " LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC" &
            " LEFT JOIN INSURDETAILS IDETTER ON IDETTER.ID = C.IDINSURTER" &
            " LEFT JOIN INSURDETAILS IDETIND ON IDETIND.ID = C.IDINSURDET AND C.IDINSURPRI = 0" &
            " LEFT JOIN INSUR PRI ON PRI.ID = IDETPRI.IDINSUR" &
            " LEFT JOIN INSUR SEC ON SEC.ID = IDETSEC.IDINSUR" &
            " LEFT JOIN INSUR TER ON TER.ID = IDETTER.IDINSUR" &
            " LEFT JOIN INSUR IND ON IND.ID = IDETIND.IDINSUR" &
            " WHERE C.ID = " & nIdClaim.ToString)
        ' A pay type id of 0 or less leaves the Type cell empty.
        If CInt(rwPaynAdj.Item("IDPAYTYPE")) > 0 Then
            sType = Main.DM.PayType.GetNameById(CInt(rwPaynAdj.Item("IDPAYTYPE")))
        End If

        Select Case nPayer
            Case Main.CN_PRIMARY_1
                ' If the claim row is not found rwName is Nothing, and the payer cell for
                ' insurance payers stays empty.
                If rwName IsNot Nothing Then
                    sPayer = rwName.Item("PRINAME").ToString.Trim
                End If
            Case Main.CN_SECONDARY_2
                If rwName IsNot Nothing Then
                    sPayer = rwName.Item("SECNAME").ToString.Trim
                End If
            Case Main.CN_PATIENT_3
                sPayer = "Patient"
            Case Main.CN_LAWYER_4
                sPayer = "Lawyer"
            Case Main.CN_INDEPENDENT_7
                If rwName IsNot Nothing Then
                    sPayer = rwName.Item("INDNAME").ToString.Trim
                End If
            Case Main.CN_TERTIARY_6
                If rwName IsNot Nothing Then
                    sPayer = rwName.Item("TERNAME").ToString.Trim
                End If

            Case Else
                sPayer = "?"
        End Select


        RepSys.AddText(DnX1, 900, CurY, sDate, "L", "5")
        ' The payer text is bounded by the next rule (LnX3) so long insurer names stay inside the
        ' column.
        RepSys.AddText(DnX2, LnX3, CurY, sPayer, "L", "5")
        RepSys.AddText(DnX3, 900, CurY, sXaction, "L", "5")
        RepSys.AddText(DnX4, 900, CurY, sType, "L", "5")
        RepSys.AddText(DnX5, LnX6 - 5, CurY, sAmount, "R", "5")
        RepSys.AddText(DnX6, 795, CurY, sCheckNo, "L", "5")


        CurY += nHeightLn
    End Sub
    ''' <summary>
    ''' Draws the Amount Due row from the claim's BALANCE column, boxed under the first two columns.
    ''' It does not advance CurY; the caller's 10-unit step and the next claim's 30-unit gap leave
    ''' room for it.
    ''' </summary>
    Private Sub Print_TableTotal(ByVal rwClaim As DataRowView)
        Dim nHeightLn As Integer = 20
        Dim sClaimBalance As String = CDec(rwClaim.Item("BALANCE")).ToString

        RepSys.AddLineHor(LnX1, LnX3, CurY + nHeightLn, "1")
        RepSys.AddLineVer(LnX1, CurY, CurY + nHeightLn, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + nHeightLn, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + nHeightLn, "1")

        RepSys.AddText(DnX1, 1000, CurY, "Amount Due:", "L", "4")
        RepSys.AddText(DnX2, 1000, CurY, sClaimBalance, "L", "5")
    End Sub
    ''' <summary>
    ''' Breaks the page once CurY passes 950. It advances the page number, redraws the page header,
    ''' which resets CurY to 160, and then the payment-grid header, which leaves CurY at 190.
    ''' </summary>
    Private Sub Print_CheckNewPage(ByVal rwPatient1 As DataRow, ByVal rwPatient2 As DataRow)
        If (CurY > 950) Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(rwPatient1, rwPatient2, CurPage)
            Print_TableHeader()

        End If
    End Sub
    ''' <summary>
    ''' Creates the report document titled "Patient Ledger"; every RepSys call in this class depends
    ''' on it having run first.
    ''' </summary>
    Private Sub Print_Init()
        RepSys = New RepSys("Patient Ledger")
    End Sub

    ''' <summary>
    ''' Insurance balance over the patient's open, unpaid claims: charges plus interest and filing
    ''' fees, less the listed payment and adjustment types and less the patient portion. For example
    ''' charges 500, interest 10, payments 300 and patient portion 50 give 160.
    ''' </summary>
    Public Function GetInsurBalance(ByVal IdPatient As Integer) As Decimal
        Dim tblClaims, tblPayn As DataView
        Dim rw As DataRow
        Dim decTotalBalance As Decimal = 0
        Dim decPayn As Decimal = 0
        Dim decPlan As Decimal = 0
        Dim decInterestRate As Decimal = 0

        tblClaims = Main.DM.GetData("select ID as IDCLAIMS, TOTALCHARG from CLAIMS where IDPATIENT=" + IdPatient.ToString + " and CLAIMS.BALANCE<>0 and !PAID ")
        ' Payments are grouped per claim and restricted to the same open, unpaid claims as the
        ' charges, so settled claims affect neither side.
        tblPayn = Main.DM.GetData("SELECT IDCLAIMS, SUM(AMOUNT) AS AMOUNT FROM PAYNADJ LEFT JOIN CLAIMS ON CLAIMS.ID = PAYNADJ.IDCLAIMS WHERE PAYNADJ.IDPATIENT = " + IdPatient.ToString + " AND CLAIMS.BALANCE <> 0 AND !PAID AND PNBTYPE IN (1,3,4,5,6,7) GROUP BY 1")
        For Each rw In tblClaims.Table.Rows
            decTotalBalance += CDec(rw.Item("TOTALCHARG"))
        Next
        For Each rw In tblPayn.Table.Rows
            decPayn += CDec(rw.Item("AMOUNT"))
        Next
        ' Interest and filing fees raise the amount owed, while the patient portion is taken off
        ' as the part not owed by insurance.
        decInterestRate = Main.DM.GetInterestRatePatientAndFilingFeePatient(IdPatient)
        decPlan = Main.DM.GetPatientPortionByPatient(IdPatient)
        decTotalBalance += decInterestRate
        Return decTotalBalance - (decPayn + decPlan)
    End Function

#Region "  IDisposable Support"

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

#End Region

    ''' <summary>
    ''' Report settings handed to the constructor. The defaults select the ledger type and a
    ''' date-of-service filter for today only. IdPatients is left unset and must be filled before
    ''' RunReport.
    ''' </summary>
    Public Class RptParams : Implements IDisposable
        Public RepType As String
        Public ReportFrom As Date
        Public ReportTo As Date
        Public IsServDate As Boolean
        Public IdPatients As ArrayList

        Public Sub New()
            RepType = "PATLEDGER"
            ' Both bounds default to the current moment, including its time, so callers normally
            ' replace them.
            ReportFrom = Now
            ReportTo = Now
            IsServDate = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class

End Class
