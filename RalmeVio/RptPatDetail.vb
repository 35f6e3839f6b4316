''' <summary>
''' Builds a patient detail report in which the user picks patients in a modal dialog, each chosen
''' patient gets a page of header, demographics, visit summary, financial totals and insurance, and
''' the result is previewed. RunReport drives GetPatients, CreateReportImage and ShowReport in that
''' order, and each stage runs only when the one before returned True. The chosen ids live in
''' IdPatients, a list shared with the dialog, and the RepSys instance created in Print_Init
''' collects everything drawn. CurPage carries the page number and CurY the running vertical
''' position across the Print_ methods. Each section starts at CurY and leaves it past what it drew,
''' so the section calls must keep their order.
''' </summary>
Public Class RptPatDetail
    Implements IDisposable
    ''' <summary>
    ''' Holds only a report-type tag and follows the standard dispose pattern with an empty
    ''' Dispose(Boolean), which a derived class can override to release its own resources.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "PATDETAIL"
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub
    End Class

    ''' <summary>
    ''' Created fresh in GetPatients and filled by the selection dialog, then read in order by
    ''' CreateReportImage; its elements are converted to Integer implicitly when read.
    ''' </summary>
    Private IdPatients As ArrayList
    Private RepSys As RepSys
    ''' <summary>
    ''' Incremented once per patient before the page is added, so three selected patients give pages
    ''' numbered 1, 2 and 3.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Passed as the third argument of RepSys.AddText; Print_PageHeader resets it to 110 on each
    ''' page and every section moves it down.
    ''' </summary>
    Private CurY As Integer


    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Clearing IdPatients needs the list to exist, and it is only created in GetPatients.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            IdPatients.Clear()
            IdPatients = Nothing
        End If
    End Sub


    ''' <summary>
    ''' A non-OK dialog result ends the run before any RepSys is created or shown.
    ''' </summary>
    Public Sub RunReport()
        If GetPatients() Then
            If CreateReportImage() Then
                ShowReport()
            End If
        End If
    End Sub

    Private Function GetPatients() As Boolean
        ' A new list on each run, so ids from an earlier run are never carried over.
        IdPatients = New ArrayList
        WaitShow()
        Dim Fr As New FrRptPatDetailSelectPat
        ' The dialog receives this same ArrayList instance, so whatever ids it adds are exactly
        ' what CreateReportImage later iterates.
        Fr.IdPatients = IdPatients
        Dim Result As DialogResult = Fr.ShowDialog()
        ' The dialog result is already captured in Result, so the form can be disposed right after
        ' it closes.
        Fr.Dispose()
        ' Only OK continues; any other result calls WaitDelete to undo the earlier WaitShow and
        ' stops the report.
        If Result = DialogResult.OK Then
            Return True
        Else
            WaitDelete()
            Return False
        End If
    End Function


    ''' <summary>
    ''' Prints every selected patient in list order; it always returns True, so even an empty list
    ''' goes on to preview a document with no patient pages.
    ''' </summary>
    Private Function CreateReportImage() As Boolean
        Dim I, IdPat As Integer
        ' The matching WaitDelete is called in ShowReport once all pages are built.
        WaitShow()
        Print_Init()
        For I = 0 To IdPatients.Count - 1
            IdPat = IdPatients(I)
            Print_OnePatient(IdPat)
        Next
        Return True
    End Function

    Private Sub Print_Init()
        RepSys = New RepSys("Patient Detail")
    End Sub


    ''' <summary>
    ''' Fetches the two patient rows and the provider row, adds a page, draws the header (which
    ''' resets CurY to 110), then the four sections with 50-unit gaps between them.
    ''' </summary>
    Private Sub Print_OnePatient(nIdPatient As Integer)
        Dim rwPatient1, rwPatient2, rwProvider As DataRow

        rwPatient1 = DM.Patient.GetRowById1(nIdPatient)
        rwPatient2 = DM.Patient.GetRowById2(nIdPatient)
        ' The provider row can be Nothing; the header and patient-data code check for that before
        ' reading its columns.
        rwProvider = DM.Phys.GetRowById(rwPatient2("IDPHYSPROV"))
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(rwPatient1, CurPage, rwProvider)
        Print_PatientData(nIdPatient, rwPatient1, rwPatient2, rwProvider)
        CurY += 50
        Print_Visits(nIdPatient, rwPatient1, rwPatient2, rwProvider)
        CurY += 50
        Print_Financial(nIdPatient, rwPatient1, rwPatient2, rwProvider)
        CurY += 50
        Print_Insurance(nIdPatient, rwPatient1, rwPatient2, rwProvider)
    End Sub

    ''' <summary>
    ''' WaitDelete runs before the preview is opened; the method always returns True.
    ''' </summary>
    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    ''' <summary>
    ''' Draws the title block at fixed positions and the provider block only when a provider row
    ''' exists, then sets CurY to 110 so the first section starts at the same height on every page.
    ''' </summary>
    Private Sub Print_PageHeader(rwPatient1 As DataRow, nPage As Integer, rwProvider As DataRow)
        '***************************** Header *************************************
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
        RepSys.AddText(700, 795, 75, PrintDate(), "R", "3")
        RepSys.AddText(200, 700, 30, "Patient Detail Report", "C", "1")
        RepSys.AddText(200, 700, 56, "For", "C", "2")
        RepSys.AddText(200, 700, 75, DM.Patient.GetFullName(rwPatient1), "C", "2")

        If Not rwProvider Is Nothing Then
            RepSys.AddText(75, 300, 25, rwProvider("LASTNAME").ToString.Trim & ", " & rwProvider("FIRSTNAME").ToString.Trim, "L", "2")
            RepSys.AddText(75, 300, 42, rwProvider("ADDRESS1").ToString.Trim, "L", "3")
            ' City line joins City, the state code looked up from IDSTATE, and ZIP, as in "City,
            ' ST 12345".
            RepSys.AddText(75, 300, 59, rwProvider("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rwProvider("IDSTATE")) & " " & rwProvider("ZIP"), "L", "3")
            RepSys.AddText(75, 300, 76, rwProvider("PHONE").ToString.Trim, "L", "3")
        End If
        CurY = 110
    End Sub

    ''' <summary>
    ''' Each row holds two label/value pairs, labels at LEFT1 and LEFT3 and values at LEFT2 and
    ''' LEFT4, 20 units below the previous row after a 5-unit gap under the section title; the Cell
    ''' Phone row has only the right-hand pair.
    ''' </summary>
    Private Sub Print_PatientData(nIdPatient As Integer, rwPatient1 As DataRow, rwPatient2 As DataRow, rwProvider As DataRow)
        Const LEFT1 As Integer = 50
        Const LEFT2 As Integer = 150
        Const LEFT3 As Integer = 350
        Const LEFT4 As Integer = 500

        RepSys.AddText(LEFT1, 800, CurY, "Patient Data", "L", "2", True)
        CurY += 5                                                ' Line Space

        '***************************** PAN *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "PAN", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, rwPatient1("PAN"), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "SSN", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, FieldSSNToString(rwPatient2("SSN")), "L", "5")

        '***************************** Patient Name *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Name", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, DM.Patient.GetFullName(rwPatient1), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "D.O.B.", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, rwPatient2("DOB"), "L", "5")

        '***************************** Address 1 *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Address 1", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, rwPatient2("ADDRESS1"), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "Sex", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, rwPatient2("SEX"), "L", "5")

        '***************************** Address 2 *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Address 2", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, rwPatient2("ADDRESS2"), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "Employment Status", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, DM.EmplStat.GetNameById(rwPatient2("IDEMPLSTAT")), "L", "5")

        '***************************** City ***************************************** 
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "City", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, rwPatient2("CITY"), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "Marital Status", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, DM.Marital.GetNameById(rwPatient2("IDMARITAL")), "L", "5")


        '***************************** State *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "State", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, DM.States.GetCodeById(rwPatient2("IDSTATE")), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "Home Phone", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, rwPatient2("HOMEPHONE"), "L", "5")

        '***************************** Zip *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Zip", "L", "4")
        ' The extension is appended only when it is non-blank after trimming: code 12345 with
        ' extension 6789 prints "12345 - 6789", a blank extension prints the code alone.
        If rwPatient2("ZIPEXT").ToString.Trim.Length > 0 Then
            RepSys.AddText(LEFT2, 500, CurY, rwPatient2("ZIPCODE").ToString.Trim & " - " & rwPatient2("ZIPEXT"), "L", "5")
        Else
            RepSys.AddText(LEFT2, 500, CurY, rwPatient2("ZIPCODE"), "L", "5")
        End If
        RepSys.AddText(LEFT3, 500, CurY, "Work Phone", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, rwPatient2("WORKPHONE"), "L", "5")

        '***************************** Cell Phone *************************************
        CurY += 20
        RepSys.AddText(LEFT3, 500, CurY, "Cell Phone", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, rwPatient2("CONPHONE"), "L", "5")


        '***************************** Emer *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Emgc. Contact", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, rwPatient2("EMERGENCYCONTACT"), "L", "5")
        RepSys.AddText(LEFT3, 500, CurY, "Emergency Contact Phone", "L", "4")
        RepSys.AddText(LEFT4, 500, CurY, rwPatient2("EMERGENCYPHONE"), "L", "5")

        '***************************** Provider *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Provider", "L", "4")
        If Not rwProvider Is Nothing Then
            ' These mixed-case column names still resolve, because DataRow column lookup falls
            ' back to a case-insensitive match.
            RepSys.AddText(LEFT2, 500, CurY, rwProvider("LastName").ToString.Trim & ", " & rwProvider("FirstName").ToString.Trim, "L", "5")
        End If

        '***************************** Referring *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Referring", "L", "4")
        ' The referring physician row is fetched by IDPHYSREF and its name is built with the same
        ' full-name helper used for patients.
        RepSys.AddText(LEFT2, 500, CurY, DM.Patient.GetFullName(DM.Phys.GetRowById2(rwPatient2("IDPHYSREF"))), "L", "5")

    End Sub

    ''' <summary>
    ''' Summarises the patient's TRANSACT rows as first service date, last service date and the
    ''' number of distinct SERVFROM dates.
    ''' </summary>
    Private Sub Print_Visits(nIdPatient As Integer, rwPatient1 As DataRow, rwPatient2 As DataRow, rwProvider As DataRow)
        Const LEFT1 As Integer = 50

        Dim dv As DataView
        Dim dFirst, dLast, dd As Date
        Dim I, cntVisits As Integer

        '************************* Visits ***************************************
        dv = DM.GetData("select SERVFROM, SERVTO from TRANSACT where IDPATIENT=" + nIdPatient.ToString + " order by SERVFROM")
        ' With no transactions both dates print as 1900-01-01 and the count is 0.
        If dv.Count = 0 Then
            dFirst = #01/01/1900#
            dLast = #01/01/1900#
            cntVisits = 0
        Else
            ' Start values any real date will replace: every date is below 9999-12-31 and above
            ' 0001-01-02.
            dFirst = #12/31/9999#
            dLast = #01/02/0001#
            cntVisits = 0
            ' Counts a visit on the first row and on each row whose date differs from dd, the last
            ' new date; dates 03/01, 03/01, 03/05 give 2.
            For I = 0 To dv.Count - 1
                If I = 0 Then
                    cntVisits += 1
                    dd = dv(I)("SERVFROM")
                Else
                    If dd <> CDate(dv(I)("SERVFROM")) Then
                        cntVisits += 1
                        dd = dv(I)("SERVFROM")
                    End If
                End If

                ' Rows dated 1900-01-01 still count as visits above but are kept out of first and
                ' last; if every row has that date, dFirst and dLast keep their start values.
                If CDate(dv(I)("SERVFROM")) <> #01/01/1900# Then
                    If dFirst > CDate(dv(I)("SERVFROM")) Then dFirst = dv(I)("SERVFROM")
                    If dLast < CDate(dv(I)("SERVFROM")) Then dLast = dv(I)("SERVFROM")
                End If
            Next
        End If
        RepSys.AddText(LEFT1, 800, CurY, "Visits", "L", "2", True)
        CurY += 5                                                ' Line Space

        '***************************** Visit Summary *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 350, CurY, "First Visit : " + FieldDateToString(dFirst), "L", "4")
        RepSys.AddText(351, 650, CurY, "Last Visit : " + FieldDateToString(dLast), "L", "4")
        RepSys.AddText(651, 850, CurY, "Total Visits : " + cntVisits.ToString.Trim, "L", "4")

    End Sub

    ''' <summary>
    ''' Builds totals from CLAIMS, PAYNADJ and COPAY rows and prints them as a grid of three
    ''' label/value pairs per row, four rows deep.
    ''' </summary>
    Private Sub Print_Financial(nIdPatient As Integer, rwPatient1 As DataRow, rwPatient2 As DataRow, rwProvider As DataRow)
        Const LEFT1 As Integer = 50
        Const LEFT2 As Integer = 240
        Const LEFT3 As Integer = 320
        Const LEFT4 As Integer = 480
        Const LEFT5 As Integer = 560
        Const LEFT6 As Integer = 740

        Dim dv, dvCop As DataView
        Dim sumTotalCharg, sumBal, PatCostResp, curPatBalance, patBilled, patResp As Decimal
        Dim sumPayFirst, sumPaySec, sumPayPat, SumAdj, CopaySum, curClaimBal As Decimal
        Dim row As DataRowView
        Dim stTypes As String
        Dim I, cntOpenClaims, LastIdClm As Integer

        ' SUM over no matching rows yields one row holding NULL, which the DBNull checks turn into
        ' 0; the Count = 0 branch covers a view with no rows at all.
        dv = DM.GetData("select sum(TOTALCHARG) as SUMTOTAL, sum(BALANCE) as SUMBAL from CLAIMS where IDPATIENT=" + nIdPatient.ToString)
        If dv.Count = 0 Then
            sumTotalCharg = 0
            sumBal = 0
        Else
            If TypeOf (dv(0)("SUMTOTAL")) Is DBNull Then
                sumTotalCharg = 0
            Else
                sumTotalCharg = dv(0)("SUMTOTAL")
            End If
            If TypeOf (dv(0)("SUMBAL")) Is DBNull Then
                sumBal = 0
            Else
                sumBal = dv(0)("SUMBAL")
            End If
        End If

        ' Ordering by IDCLAIMS then PNBDATE keeps each claim's rows together and in date order,
        ' which the type "23" handling depends on.
        dv = DM.GetData("select PAYNADJ.* , CLAIMS.PAID from PAYNADJ,CLAIMS where PAYNADJ.IDCLAIMS=CLAIMS.ID and CLAIMS.IDPATIENT=" + nIdPatient.ToString + " order by IDCLAIMS,PNBDATE")
        sumPayFirst = 0
        sumPaySec = 0
        sumPayPat = 0
        patBilled = 0
        SumAdj = 0
        PatCostResp = 0
        curPatBalance = 0
        cntOpenClaims = 0
        patResp = 0
        ' Open claims are those with a non-zero BALANCE that are not flagged PAID.
        cntOpenClaims = DM.GetDataFieldInt("select COUNT(ID) from CLAIMS where IDPATIENT=" + nIdPatient.ToString + " and CLAIMS.BALANCE<>0 and !PAID ")

        ' Compute Patient Copay Summary
        CopaySum = 0
        ' Sums AMOUNT over every COPAY row of the patient; no rows leaves the sum at 0.
        dvCop = DM.GetData("select AMOUNT from COPAY where IDPATIENT=" + nIdPatient.ToString)
        For I = 0 To dvCop.Count - 1
            CopaySum += CDec(dvCop(I)("AMOUNT"))
        Next
        ' LastIdClm remembers the claim of the last type "23" row; starting at 0 makes the first
        ' claim seen count as new.
        LastIdClm = 0
        curClaimBal = 0
        For I = 0 To dv.Count - 1
            row = dv(I)
            ' The two type codes are joined as text, so PNBTYPE 1 with PNBTYPE2 3 gives "13", a
            ' patient payment; unlisted pairs and the empty "21" and "22" cases add nothing.
            stTypes = CInt(row("PNBTYPE")).ToString.Trim + CInt(row("PNBTYPE2")).ToString.Trim
            Select Case stTypes
                Case "11" ' Primary
                    sumPayFirst += CDec(row("AMOUNT"))
                Case "12" ' Secondary
                    sumPaySec += CDec(row("AMOUNT"))
                Case "13" ' Patient
                    sumPayPat += CDec(row("AMOUNT"))
                Case "53" ' AssignedRespPatLiab
                    patResp += CDec(row("AMOUNT"))
                Case "21" ' Adjustments
                Case "22" ' Adjustments for Assignment
                Case "23" ' Container for Patient Responsibility
                    ' The first type "23" row of a claim adds to PatCostResp and, for an unpaid
                    ' claim, moves the amount held for the previous claim into curPatBalance and
                    ' holds this one. Later type "23" rows of the same unpaid claim replace the
                    ' held amount, so amounts 40 then 25 on one claim leave 25 held.
                    If LastIdClm <> CInt(row("IDCLAIMS")) Then
                        PatCostResp += CDec(row("AMOUNT"))
                        LastIdClm = row("IDCLAIMS")
                        If Not CBool(row("PAID")) Then
                            curPatBalance += curClaimBal
                            curClaimBal = row("AMOUNT")
                        End If
                    Else
                        If Not CBool(row("PAID")) Then
                            curClaimBal = row("AMOUNT")
                        End If
                    End If
                ' Withhold, overpayment and short-pay rows all add into SumAdj, printed as Total
                ' Adjustments.
                Case "31" ' Withhold
                    SumAdj += CDec(row("AMOUNT"))
                Case "32" ' Overpayment
                    SumAdj += CDec(row("AMOUNT"))
                Case "33" ' Short Pay
                    SumAdj += CDec(row("AMOUNT"))
            End Select
        Next
        sumPayPat = sumPayPat
        ' The printed patient balance is the value returned here, replacing the total built in the
        ' loop.
        curPatBalance = DM.GetPatientPortionByPatient(nIdPatient)

        RepSys.AddText(LEFT1, 800, CurY, "Financial", "L", "2", True)
        CurY += 5                                                ' Line Space

        '***************************** Claims and Charges *************************************
        CurY += 20
        ' Pairs sit at LEFT1/LEFT2, LEFT3/LEFT4 and LEFT5/LEFT6; Decimal values use plain
        ' ToString, so the current culture decides separators and decimals.
        RepSys.AddText(LEFT1, 500, CurY, "Total Open Claims", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, cntOpenClaims.ToString, "L", "5")
        RepSys.AddText(LEFT3, 700, CurY, "Total Charges", "L", "4")
        RepSys.AddText(LEFT4, 700, CurY, sumTotalCharg.ToString, "L", "5")
        RepSys.AddText(LEFT5, 900, CurY, "Total Primary Payments", "L", "4")
        RepSys.AddText(LEFT6, 900, CurY, sumPayFirst.ToString, "L", "5")

        '***************************** Secondary and Adjustments *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Total Secondary Payments", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, sumPaySec.ToString, "L", "5")
        RepSys.AddText(LEFT3, 700, CurY, "Total Adjustments", "L", "4")
        RepSys.AddText(LEFT4, 700, CurY, SumAdj.ToString, "L", "5")
        RepSys.AddText(LEFT5, 900, CurY, "Total Balance Due", "L", "4")
        RepSys.AddText(LEFT6, 900, CurY, sumBal.ToString, "L", "5")

        '***************************** Patient Totals *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Total Patient Billed", "L", "4")
        RepSys.AddText(LEFT2, 500, CurY, patBilled.ToString, "L", "5")
        RepSys.AddText(LEFT3, 700, CurY, "Total Patient Payments", "L", "4")
        RepSys.AddText(LEFT4, 700, CurY, sumPayPat.ToString, "L", "5")
        RepSys.AddText(LEFT5, 900, CurY, "Total Patient Balance Due", "L", "4")
        RepSys.AddText(LEFT6, 900, CurY, curPatBalance.ToString, "L", "5")

        '***************************** Credit and Co-Pay *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Total Floating Credit", "L", "4")
        ' The Floating Credit cell shows GetPatientCopay for the patient, while the Co-Pay cell
        ' shows patResp, the sum of the "53" rows.
        RepSys.AddText(LEFT2, 500, CurY, DM.GetPatientCopay(nIdPatient).ToString, "L", "5")
        RepSys.AddText(LEFT3, 700, CurY, "Total Patient Co-Pay", "L", "4")
        RepSys.AddText(LEFT4, 700, CurY, patResp.ToString, "L", "5")

    End Sub

    ''' <summary>
    ''' Prints primary then secondary insurance, each as a left column of carrier and policy fields
    ''' driven by CurY and a right column of insured-party fields driven by nStartY.
    ''' </summary>
    Private Sub Print_Insurance(nIdPatient As Integer, rwPatient1 As DataRow, rwPatient2 As DataRow, rwProvider As DataRow)
        Const LEFT1 As Integer = 50
        Const LEFT2 As Integer = 140
        Const LEFT3 As Integer = 440
        Const LEFT4 As Integer = 640

        Dim rwIns1, rwIns2, rwInsDetPri, rwInsDetSec As DataRow
        Dim mPrisameaspat, mSecsameaspat As Boolean
        Dim nStartY As Integer

        ' nStartY is taken at the section title, so the primary right column starts 20 below it, 5
        ' units above the "Primary" row, which lands 25 below.
        nStartY = CurY
        ' Each lookup gives the patient's insurance detail row for that type, or Nothing when
        ' there is none.
        rwInsDetPri = DM.GetInsDetRowByType(nIdPatient, PRIMARY)
        rwInsDetSec = DM.GetInsDetRowByType(nIdPatient, SECONDARY)

        If Not rwInsDetPri Is Nothing Then
            rwIns1 = DM.Insur.GetRowById2(rwInsDetPri("IDINSUR"))
            mPrisameaspat = rwInsDetPri("ASSAME")
        Else
            rwIns1 = DM.Insur.GetRowById2(0)
            mPrisameaspat = True
        End If
        If Not rwInsDetSec Is Nothing Then
            rwIns2 = DM.Insur.GetRowById2(rwInsDetSec("IDINSUR"))
            mSecsameaspat = rwInsDetSec("ASSAME")
        Else
            rwIns2 = DM.Insur.GetRowById2(0)
            mSecsameaspat = True
        End If
        '****************************** Insurance Header *************************************
        RepSys.AddText(LEFT1, 800, CurY, "Insurance", "L", "2", True)
        CurY += 5                                                ' Line Space

        '***************************** Insurance Name *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Primary", "L", "4")
        ' The carrier block takes four rows, name, address, city line and phone, from CurY to
        ' CurY+60; CurY then moves 60 so the ID row falls below it, while without a carrier row ID
        ' follows "Primary" directly.
        If Not rwIns1 Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwStr(rwIns1, "NAME"), "L", "5")
            RepSys.AddText(LEFT2, 500, CurY + 20, rwIns1("Address").ToString.Trim, "L", "5")
            RepSys.AddText(LEFT2, 500, CurY + 40, rwIns1("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rwIns1("IDSTATE")) & " " & rwIns1("ZIP"), "L", "5")

            RepSys.AddText(LEFT2, 500, CurY + 60, rwIns1("Phone").ToString, "L", "5")
            CurY += 60
        End If
        ' Print Primary Ins Data
        '***************************** ID*************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "ID", "L", "4")
        If Not rwInsDetPri Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwInsDetPri("IDNO"), "L", "5")
        End If


        '***************************** Group# *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Group#", "L", "4")
        If Not rwInsDetPri Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwInsDetPri("GROUPNO"), "L", "5")
        End If


        '***************************** Employer *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Employer", "L", "4")
        If Not rwInsDetPri Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwInsDetPri("EMPLOYER"), "L", "5")
        End If

        '***************************** Insurance Exp *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Exp", "L", "4")
        If Not rwInsDetPri Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, FieldDateToString(CDate(rwInsDetPri("EXPDATE"))), "L", "5")
        End If

        '***************************** Insurance Start *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Start", "L", "4")
        If Not rwInsDetPri Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, FieldDateToString(CDate(rwInsDetPri("STDATE"))), "L", "5")
        End If

        '***************************** Co-Pay *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Co-Pay", "L", "4")
        If Not rwInsDetPri Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, CDec(rwInsDetPri("COPAYDOL")).ToString, "L", "5")
        End If

        '***************************** Insured Same as Patient *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Insured Same as Patient", "L", "4")
        ' Yes or No appears only when a detail row exists; the label is printed either way.
        If Not rwInsDetPri Is Nothing Then
            If mPrisameaspat Then
                RepSys.AddText(LEFT4, 900, nStartY, "Yes", "L", "5")
            Else
                RepSys.AddText(LEFT4, 900, nStartY, "No", "L", "5")
            End If
        End If

        '***************************** Insured Name *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Name", "L", "4")
        ' mPrisameaspat can be False only when a detail row exists, so rwInsDetPri is set whenever
        ' these insured fields are read.
        If Not mPrisameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwStr(rwIns1, "NAME"), "L", "5")
        End If

        '***************************** Insured Address 1 *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Address 1", "L", "4")
        If Not mPrisameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwInsDetPri("ADDRESS"), "L", "5")
        End If

        '***************************** City *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "City", "L", "4")
        If Not mPrisameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwInsDetPri("CITY"), "L", "5")
        End If

        '***************************** State *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "State", "L", "4")
        If Not mPrisameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, DM.States.GetCodeById(rwInsDetPri("IDSTATE")), "L", "5")
        End If

        '***************************** Zip *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Zip", "L", "4")
        If Not mPrisameaspat Then
            ' Same ZIP rule as for the patient: the extension is added after " - " only when
            ' non-blank.
            If rwInsDetPri("ZIPEXT").ToString.Trim.Length > 0 Then
                RepSys.AddText(LEFT4, 900, nStartY, rwInsDetPri("ZIPCODE").ToString.Trim & " - " & rwInsDetPri("ZIPEXT"), "L", "5")
            Else
                RepSys.AddText(LEFT4, 900, nStartY, rwInsDetPri("ZIPCODE"), "L", "5")
            End If
        End If

        '***************************** Sex *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Sex", "L", "4")
        If Not mPrisameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwInsDetPri("SEX"), "L", "5")
        End If

        '***************************** Insured Relation *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Relation", "L", "4")
        If Not mPrisameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, DM.PatIns.GetNameById(rwInsDetPri("IDPATINS")), "L", "5")
        End If

        '****************************** Secondary Insurance *************************************
        CurY += 20
        CurY += 20
        nStartY = CurY
        RepSys.AddText(LEFT1, 500, CurY, "Secondary", "L", "4")
        ' Carrier block as for primary: four rows, then CurY moves 60 so the ID row follows it.
        If Not rwIns2 Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwStr(rwIns2, "NAME"), "L", "5")
            RepSys.AddText(LEFT2, 500, CurY + 20, rwIns2("Address").ToString.Trim, "L", "5")
            RepSys.AddText(LEFT2, 500, CurY + 40, rwIns2("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rwIns2("IDSTATE")) & " " & rwIns2("ZIP"), "L", "5")
            RepSys.AddText(LEFT2, 500, CurY + 60, rwIns2("Phone").ToString, "L", "5")
            CurY += 60
        End If
        ' Print Sec Ins Data
        '***************************** ID*************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "ID", "L", "4")
        If Not rwInsDetSec Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwInsDetSec("IDNO"), "L", "5")
        End If


        '***************************** Group# *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Group#", "L", "4")
        If Not rwInsDetSec Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwInsDetSec("GROUPNO"), "L", "5")
        End If


        '***************************** Employer *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Employer", "L", "4")
        If Not rwInsDetSec Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, rwInsDetSec("EMPLOYER"), "L", "5")
        End If

        '***************************** Insurance Exp *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Exp", "L", "4")
        If Not rwInsDetSec Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, FieldDateToString(CDate(rwInsDetSec("EXPDATE"))), "L", "5")
        End If

        '***************************** Insurance Start *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Start", "L", "4")
        If Not rwInsDetSec Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, FieldDateToString(CDate(rwInsDetSec("STDATE"))), "L", "5")
        End If

        '***************************** Co-Pay *************************************
        CurY += 20
        RepSys.AddText(LEFT1, 500, CurY, "Co-Pay", "L", "4")
        If Not rwInsDetSec Is Nothing Then
            RepSys.AddText(LEFT2, 500, CurY, CDec(rwInsDetSec("COPAYDOL")).ToString, "L", "5")
        End If

        '***************************** Insured Same as Patient *************************************
        RepSys.AddText(LEFT3, 800, nStartY, "Insured Same as Patient", "L", "4")
        ' As for primary, Yes or No prints only when the secondary detail row exists.
        If Not rwInsDetSec Is Nothing Then
            If mSecsameaspat Then
                RepSys.AddText(LEFT4, 900, nStartY, "Yes", "L", "5")
            Else
                RepSys.AddText(LEFT4, 900, nStartY, "No", "L", "5")
            End If
        End If

        '***************************** Insured Name *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Name", "L", "4")
        ' mSecsameaspat is False only when the secondary detail row exists, so rwInsDetSec is set
        ' whenever these fields are read.
        If Not mSecsameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwStr(rwIns2, "NAME"), "L", "5")
        End If

        '***************************** Insured Address 1 *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Address 1", "L", "4")
        If Not mSecsameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwInsDetSec("ADDRESS"), "L", "5")
        End If

        '***************************** City *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "City", "L", "4")
        If Not mSecsameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwInsDetSec("CITY"), "L", "5")
        End If

        '***************************** State *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "State", "L", "4")
        If Not mSecsameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, DM.States.GetCodeById(rwInsDetSec("IDSTATE")), "L", "5")
        End If

        '***************************** Zip *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Zip", "L", "4")
        If Not mSecsameaspat Then
            ' The extension is appended only when non-blank after trimming, as in the other ZIP
            ' lines.
            If rwInsDetSec("ZIPEXT").ToString.Trim.Length > 0 Then
                RepSys.AddText(LEFT4, 900, nStartY, rwInsDetSec("ZIPCODE").ToString.Trim & " - " & rwInsDetSec("ZIPEXT"), "L", "5")
            Else
                RepSys.AddText(LEFT4, 900, nStartY, rwInsDetSec("ZIPCODE"), "L", "5")
            End If
        End If

        '***************************** Sex *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Sex", "L", "4")
        If Not mSecsameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, rwInsDetSec("SEX"), "L", "5")
        End If

        '***************************** Insured Relation *************************************
        nStartY += 20
        RepSys.AddText(LEFT3, 800, nStartY, "Relation", "L", "4")
        If Not mSecsameaspat Then
            RepSys.AddText(LEFT4, 900, nStartY, DM.PatIns.GetNameById(rwInsDetSec("IDPATINS")), "L", "5")
        End If
    End Sub

End Class
