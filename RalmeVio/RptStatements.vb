''' <summary>
''' Produces patient statements or invoices as report pages, with an optional charge posting that is
''' undone when nothing gets printed. RunReport runs GetData, then CreateReportImage, then
''' ShowReport, and each step relies on the state the previous one left in the fields. GetData
''' collects claim and patient ids and can post interest and filing-fee PAYNADJ rows, keeping their
''' new ids. CreateReportImage loops over distinct patients and, for each one, fills the per-patient
''' fields (claim list, balance, account number, statement data) before drawing the header, claim
''' lines and footer into one shared RepSys document, then resets them. ShowReport previews the
''' document: if it was printed it can record the bill as sent; if not, it deletes the posted charge
''' rows again.
''' </summary>
Public Class RptStatements
    Implements IDisposable

    ''' <summary>
    ''' Input holder for the report; the code reads the dvData columns CLAIMSID, ID, _SELECT,
    ''' SERVFROM and IDFACILITY.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "Statements"
        ''' <summary>
        ''' One row per claim; GetData reads it through whatever RowFilter it carries at that
        ''' moment, and CreateReportImage later replaces that filter per patient.
        ''' </summary>
        Public dvData As DataView
        ''' <summary>
        ''' Overwritten by GetData with the distinct ID values of dvData, so any value a caller sets
        ''' here is discarded.
        ''' </summary>
        Public dvIdPatients As DataView
        ''' <summary>
        ''' Only takes effect in ShowReport, and only when the preview reports that it was printed.
        ''' </summary>
        Public IsRecodTransaction As Boolean = False
        Public IsInterestRate As Boolean = False
        Public IsFilingFees As Boolean = False
#Region " IDisposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Private disposedValue As Boolean
        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        ''' <summary>
        ''' Only marks the instance disposed; the DataViews it references are not disposed here.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Set by one of the constructors; when it is Nothing, RunReport returns False before touching
    ''' anything else.
    ''' </summary>
    Private Params As RptParams
    ''' <summary>
    ''' Created by Print_Init at the start of CreateReportImage; every drawing call and the preview
    ''' go through this single instance, so all patients end up in one document.
    ''' </summary>
    Private RepSys As RepSys

    ''' <summary>
    ''' Page counter within the current patient's statement: CreateReportImage sets it to 1 and
    ''' CheckNewPage increments it. Print_OneClaim's footer rule only applies while it is 1.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical drawing cursor. Details start at 350, continuation pages restart at 100, the page-1
    ''' footer triggers above 600 and a new page above 950.
    ''' </summary>
    Private CurY As Integer = 0

    Dim LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7, LnX8, LnX9, LnX10 As Integer
    Dim DnX1, DnX2, DnX3, DnX4, DnX5, DnX6, DnX7, DnX8, DnX9 As Integer
    Private IsOnePage As Boolean = True ' Если все строки счета влазат на 1 страницу.

    ''' <summary>
    ''' RepStatement objects for the current patient's claims in print order; cleared after each
    ''' patient.
    ''' </summary>
    Private arrData As New ArrayList

    ''' <summary>
    ''' Comma-separated claim ids for the current patient, e.g. claims 12 and 15 give "12,15";
    ''' Print_StatementFooter inserts it into an IN clause.
    ''' </summary>
    Private sClaims As String = "" ' Список всех счетов пчатаемых для пациента.
    ''' <summary>
    ''' Keeps the footer to one draw per patient: set when Print_OneClaim draws it on page-1
    ''' overflow, tested by Print_StatementDetails, reset per patient.
    ''' </summary>
    Private IsFooterPrinted As Boolean = False
    ''' <summary>
    ''' Read just before the header is drawn and used by the footer's remittance section; cleared
    ''' per patient.
    ''' </summary>
    Private PAN As String = ""

    ''' <summary>
    ''' Must be summed before Print_StatementHeader, which prints it along with the footer; e.g.
    ''' claim balances 40 and 10 give 50.00.
    ''' </summary>
    Private Balance As Decimal = 0D ' Баланс по всем счетам пациента.

    ''' <summary>
    ''' Filled from every row visible in dvData when GetData runs. It is used for interest posting
    ''' and, after printing, for recording bill-sent and processed flags.
    ''' </summary>
    Private IdClaims As New ArrayList ' in order to recod bill sent restriction
    ''' <summary>
    ''' One entry per claim row, so a patient with three claims appears three times; AddFilingFee
    ''' removes the repeats.
    ''' </summary>
    Private IdPatients As New ArrayList
    ''' <summary>
    ''' Ids of PAYNADJ rows posted in this run; ShowReport deletes them (and their INTPERCENT rows)
    ''' when the report is not printed.
    ''' </summary>
    Private arIdsInterstRate As New ArrayList
    ''' <summary>
    ''' Ids of filing-fee PAYNADJ rows posted in this run; ShowReport deletes them when the report
    ''' is not printed.
    ''' </summary>
    Private arIdsFilingFees As New ArrayList

    ''' <summary>
    ''' Set per patient in CreateReportImage; read by the continuation-page header and the
    ''' remittance section of the footer.
    ''' </summary>
    Private PatientFullName As String = ""

    ''' <summary>
    ''' The caller supplies ready-made parameters, including dvData and the charge and recording
    ''' flags.
    ''' </summary>
    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub

    ''' <summary>
    ''' Builds parameters for a single claim. When the lookup returns Nothing or no rows, Params
    ''' stays Nothing, so RunReport returns False and posts nothing.
    ''' </summary>
    Public Sub New(IdClaim As Integer, IsRecTransaction As Boolean, IsIntRate As Boolean, IsFilingFees As Boolean)
        Dim dv = Main.DM.GetRepStatmentDataByIdClaim(IdClaim)
        If (dv IsNot Nothing) AndAlso (dv.Count > 0) Then
            Params = New RptParams()
            Params.dvData = dv
            Params.IsFilingFees = IsFilingFees
            Params.IsInterestRate = IsIntRate
            Params.IsRecodTransaction = IsRecTransaction
        End If
    End Sub

    ''' <summary>
    ''' The order is required: GetData posts charges before CreateReportImage reads statement data,
    ''' so the new rows show up in lines and balances, and ShowReport needs the ids GetData kept. As
    ''' shown, the three steps each return True, so False comes only from a missing Params.
    ''' </summary>
    Public Function RunReport() As Boolean
        If Params Is Nothing Then Return False
        If GetData() = False Then Return False
        If CreateReportImage() = False Then Return False
        If ShowReport() = False Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Gathers ids from the rows dvData shows at this point, then posts interest and filing-fee
    ''' charges if the parameters ask for them.
    ''' </summary>
    Private Function GetData() As Boolean
        For i = 0 To Params.dvData.Count - 1
            IdClaims.Add(CInt(Params.dvData(i)("CLAIMSID")))
            IdPatients.Add(CInt(Params.dvData(i)("ID")))
        Next
        ' ToTable with distinct=True leaves one row per patient ID, so each patient gets exactly
        ' one statement in CreateReportImage.
        Params.dvIdPatients = Params.dvData.ToTable(True, "ID").DefaultView
        If Params.IsInterestRate Then
            arIdsInterstRate.Clear()
            ' The returned list replaces the field, so only ids posted in this run are rolled back
            ' later.
            arIdsInterstRate = AddInterestRate(IdClaims)
        End If
        If Params.IsFilingFees Then
            arIdsFilingFees.Clear()
            ' dvData is passed so AddFilingFee can scan its table for each patient's claims.
            arIdsFilingFees = AddFilingFee(IdPatients, Params.dvData)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Posts at most one filing fee per distinct patient who is not flagged IsNotChargeFilingFee.
    ''' It finds the earliest last-billed-to-patient date among the patient's claims and posts the
    ''' fee when that date is 30 or more days ago and the chosen claim has no filing-fee row yet.
    ''' Returns the new PAYNADJ ids.
    ''' </summary>
    Private Shared Function AddFilingFee(IdPatients As ArrayList, dvPatients As DataView) As ArrayList
        Dim arPatients = New ArrayList
        Dim arIds = New ArrayList
        Dim k As Integer
        For k = 0 To IdPatients.Count - 1
            arPatients.Add(IdPatients(k))
        Next
        ' Ids repeat once per claim row; RemoveDuplicates is applied so the loop below handles
        ' each patient once.
        arPatients = Main.RemoveDuplicates(arPatients)
        For k = 0 To arPatients.Count - 1
            Dim rPatient = Main.DM.GetPatientDefData(arPatients(k))
            If rPatient.IsNotChargeFilingFee = False Then
                ' The loop below walks dvPatients.Table.Rows, which ignores this RowFilter, so the
                ' ID comparison inside picks the patient's rows, including rows outside the view's
                ' filter.
                dvPatients.RowFilter = "Id = " + arPatients(k).ToString()
                Dim IdClaim As Integer = 0
                ' 1900-01-01 serves as the "no date yet" marker here and in the checks below.
                Dim SeviceDate As Date = New DateTime(1900, 1, 1)

                Dim row As DataRow
                ' IdClaim ends up as the CLAIMSID of the last matching row, whatever its date;
                ' that claim gets the fee. Example: claims billed 40 and 10 days ago give
                ' SeviceDate 40 days ago, so the fee is posted to whichever claim came last.
                For Each row In dvPatients.Table.Rows
                    If row.Item("ID").ToString = arPatients(k).ToString Then

                        IdClaim = row.Item("CLAIMSID")
                        Dim PaynAdjStatus As New PaynAdjStatus
                        PaynAdjStatus = Main.DM.GetPaynAdjStatus(IdClaim)
                        If PaynAdjStatus.IsLast_BILLED_PATIENT_23 Then
                            ' The first real date is taken as is; after that only an earlier date
                            ' replaces it, so the minimum is kept.
                            If SeviceDate = New DateTime(1900, 1, 1) And PaynAdjStatus.d_BILLED_PATIENT_LAST <> New DateTime(1900, 1, 1) Then
                                SeviceDate = PaynAdjStatus.d_BILLED_PATIENT_LAST
                            ElseIf SeviceDate > PaynAdjStatus.d_BILLED_PATIENT_LAST Then
                                SeviceDate = PaynAdjStatus.d_BILLED_PATIENT_LAST
                            End If
                        End If

                    End If
                Next

                ' A patient with no patient-billed date on any claim gets no fee.
                If SeviceDate <> New DateTime(1900, 1, 1) Then

                    ' A fee is posted at exactly 30 days (>=), and only when the lookup for an
                    ' existing CN_FILING_FEE_12 row on IdClaim returns 0.
                    If (Today.Subtract(SeviceDate).Days >= 30) AndAlso (Main.DM.GetDataFieldInt("SELECT ID FROM PAYNADJ WHERE IDCLAIMS = " + IdClaim.ToString + " AND PNBTYPE = " + CN_FILING_FEE_12.ToString) = 0) Then
                        Dim dtRow As DataRow
                        Dim NewID As Integer = 0

                        ' The new PAYNADJ row is a patient-side (CN_PATIENT_3) filing-fee charge
                        ' dated today; its amount comes from LsStatFillingFeeValue.
                        dtRow = Main.DM.PaynAdj.GetNewRow
                        dtRow("IDPATIENT") = arPatients(k)
                        dtRow("PNBDATE") = Today
                        dtRow("IDCLAIMS") = IdClaim
                        dtRow("AMOUNT") = Main.US.LsStatFillingFeeValue
                        dtRow("PNBTYPE") = CN_FILING_FEE_12
                        dtRow("PNBTYPE2") = CN_PATIENT_3
                        dtRow("IDPAYTYPE") = 0

                        ' Saved with id 0 as a new row; a positive return is treated as success
                        ' and recorded for rollback.
                        NewID = Main.DM.PaynAdj.SaveRowById(dtRow, 0)
                        If NewID > 0 Then
                            Main.tr("Filing Fee added for Patient id : " + arPatients(k).ToString + " , for Claim id : " + IdClaim.ToString)
                            arIds.Add(NewID)
                            ' After the insert the claim's paid flag, balances, display flag,
                            ' patient balance and PAYNADJ flags are recalculated in this order; a
                            ' zero claim balance also hides the claim via SetClaimsStatShow.
                            Main.DM.UpdateClaimPaidFlag(IdClaim)
                            Dim claimBalance As Decimal = Main.DM.GetClaimBalance(IdClaim, True)
                            Dim claimPatBalance As Decimal = Main.DM.GetClaimPatPortion(IdClaim, arPatients(k))
                            Main.DM.SaveClaimBalances(IdClaim, claimBalance, claimPatBalance)
                            If claimBalance = 0 Then Main.DM.SetClaimsStatShow(IdClaim, False)
                            Main.DM.UpdatePatientBalance(arPatients(k))
                            Main.DM.CalcClaimPaynAdjFlags(IdClaim)
                        Else
                            Main.tr("Filing Fee could not be added.")
                        End If
                    End If
                End If

                dvPatients.RowFilter = ""

            End If
        Next
        Return arIds
    End Function

    ''' <summary>
    ''' Posts one patient-side interest charge per claim id, skipping zero ids, patients flagged
    ''' IsNotChargeIntRate and claims whose calculated interest is zero or negative. Each post adds
    ''' a linked INTPERCENT row and refreshes balances. Returns the new PAYNADJ ids.
    ''' </summary>
    Private Shared Function AddInterestRate(Ids As ArrayList) As ArrayList
        Dim arIds As New ArrayList
        For i = 0 To Ids.Count - 1

            Dim IdClaim As Integer = Ids(i)
            Dim IdPatient As Integer = Main.DM.Patient.GetIdByIdClaim(IdClaim)

            ' In VB the comparisons bind before Or, so this skips when either id is zero.
            If (IdPatient = 0) Or (IdClaim = 0) = True Then Continue For
            Dim rPatient = Main.DM.GetPatientDefData(IdPatient)
            If rPatient.IsNotChargeIntRate Then Continue For

            Dim InterestRateValue As Decimal = Main.DM.GetCalcInterestRate(IdClaim)
            ' GetCalcInterestRate supplies the amount; e.g. 0 or -1.50 posts nothing for this
            ' claim.
            If InterestRateValue <= 0 Then Continue For

            Dim qwe = Main.DM.GetData("select Id, IdClaims, MAX(PNBDATE) as PDATE from PAYNADJ " & _
                    "WHERE PNBTYPE=11 and PNBTYPE2=3 and IDCLAIMS=" + IdClaim.ToString & _
                    " group by IdClaims, Id")
            Dim NewID As Integer = 0
            Dim dtRow As DataRow

            ' Same field layout as the filing fee, with type CN_INTEREST_RATE_11 and the
            ' calculated amount.
            dtRow = Main.DM.PaynAdj.GetNewRow
            dtRow("IDPATIENT") = IdPatient
            dtRow("PNBDATE") = Today
            dtRow("IDCLAIMS") = IdClaim
            dtRow("AMOUNT") = InterestRateValue
            dtRow("PNBTYPE") = CN_INTEREST_RATE_11
            dtRow("PNBTYPE2") = CN_PATIENT_3
            dtRow("IDPAYTYPE") = 0

            NewID = Main.DM.PaynAdj.SaveRowById(dtRow, 0)
            If NewID > 0 Then
                ' Log line only; with the "###.##" format, 0.5 logs as "$.5".
                Main.tr("Interest Rate added : $" + InterestRateValue.ToString("###.##") + " for Patient id : " & IdPatient & " , for Claim id : " + IdClaim.ToString)
                arIds.Add(NewID)
                ' Links the configured rate (LsStatInterestRateValue) to the new PAYNADJ id;
                ' ShowReport deletes this row by IdPaynAdj on rollback.
                Main.DM.Execute(String.Format("INSERT INTO INTPERCENT (Id, IdPaynAdj, Peramount) VALUES ({0},{1},{2})", PK.GetNewId, NewID, US.LsStatInterestRateValue))
                Main.DM.UpdateClaimPaidFlag(IdClaim)
                Dim claimBalance As Decimal = Main.DM.GetClaimBalance(IdClaim, True)
                Dim claimPatBalance As Decimal = Main.DM.GetClaimPatPortion(IdClaim, IdPatient)
                Main.DM.SaveClaimBalances(IdClaim, claimBalance, claimPatBalance)
                If claimBalance = 0 Then Main.DM.SetClaimsStatShow(IdClaim, False)
                Main.DM.UpdatePatientBalance(IdPatient)
                Main.DM.CalcClaimPaynAdjFlags(IdClaim)
            Else
                Main.tr("Interest Rate could not be added.")
            End If
        Next
        Return arIds
    End Function

    ''' <summary>
    ''' Draws every patient's statement into the one RepSys document. Each patient starts a new page
    ''' 1, and the per-patient fields are filled before drawing and reset afterwards.
    ''' </summary>
    Private Function CreateReportImage() As Boolean
        Main.WaitShow()
        ' Must come first because it creates RepSys, which the drawing calls below use.
        Print_Init()
        Dim IdPatient As Integer = 0
        Dim IdClaim As Integer = 0
        For nP As Integer = 0 To Params.dvIdPatients.Count - 1

            ' Clears the view before the per-patient filter is applied.
            Params.dvData.RowFilter = ""

            IdPatient = Params.dvIdPatients.Item(nP)("ID")

            ' Default filter to print
            Params.dvData.RowFilter = "_SELECT = 1 AND ID = " + IdPatient.ToString

            ' старые счета сначала.

            If Main.SI.IsPrintOldToNew = True Then
                ' Ascending SERVFROM puts the oldest claims first; arrData, and so the printed
                ' claim order, follow this sort.
                Params.dvData.Sort = "SERVFROM ASC"
            Else
                Params.dvData.Sort = "SERVFROM DESC"
            End If

            ' Balance restarts at zero for each patient.
            Balance = 0D
            Me.PatientFullName = Main.DM.Patient.GetFullName(IdPatient)
            Dim MyReport = New Reports
            ' One pass over the patient's selected claims builds sClaims, sums Balance and loads
            ' arrData, e.g. claims 12 and 15 with balances 40 and 10 give "12,15" and 50.
            For nC As Integer = 0 To Params.dvData.Count - 1

                IdClaim = Params.dvData(nC)("CLAIMSID")
                If nC = 0 Then
                    sClaims = IdClaim.ToString
                Else
                    sClaims = sClaims + "," + IdClaim.ToString
                End If

                Balance += Main.DM.GetClaimBalance(IdClaim, True)

                Me.arrData.Add(Main.DM.GetRepStatementByIdClaim(IdClaim, IdPatient))
            Next
            ' Each patient begins on a fresh page numbered 1, which the page-1 footer rule in
            ' Print_OneClaim depends on.
            CurPage = 1
            RepSys.AddPage()

            PAN = Main.DM.Patient.GetRowById1(IdPatient)("PAN").ToString.Trim

            ' The header goes first because it prints Balance and fills the footer text fields;
            ' the details then draw the claims and the footer.
            Print_StatementHeader(IdPatient, Params.dvData)
            Print_StatementDetails(arrData, IdPatient)

            ' Resets the per-patient state so the next patient's claim list, footer flag and
            ' totals start empty.
            arrData.Clear()
            sClaims = ""
            IsFooterPrinted = False
            PAN = ""
            Balance = 0D

        Next nP
        ' Closes the wait indicator before ShowReport opens the preview.
        Main.WaitDelete()
        Return True
    End Function

    ''' <summary>
    ''' Shows the preview; RepSys.IsPrinted decides whether this run's postings are kept (and
    ''' optionally recorded) or deleted again.
    ''' </summary>
    Private Function ShowReport() As Boolean
        Main.WaitDelete()

        RepSys.PreviewReport(True)


        If RepSys.IsPrinted Then
            Main.WaitShow()
            If Params.IsRecodTransaction Then ' not with Preview
                ' Marks every claim id collected in GetData as billed to the patient now and sets
                ' their processed flag.
                Main.DM.AddBillSentRest(IdClaims, Now, CN_PATIENT_3)
                Main.DM.UpdateClaimsProcessedFlag(IdClaims, True)
            End If
            Main.WaitDelete()
        Else
            ' Rolls back this run's postings. Each row's claim and patient are read first because
            ' the row is gone after the DELETE, and balances are then recalculated for that pair.
            Main.WaitShow()
            For i = 0 To arIdsInterstRate.Count - 1
                Dim dRow As DataRow = Main.DM.GetDataRow("SELECT IDCLAIMS , IDPATIENT FROM PAYNADJ WHERE ID = " + arIdsInterstRate(i).ToString)
                Main.DM.Execute("DELETE FROM PAYNADJ WHERE ID = " + arIdsInterstRate(i).ToString)
                Main.DM.Execute("DELETE FROM intpercent WHERE IDPAYNADJ = " + arIdsInterstRate(i).ToString)
                Main.DM.UpdateClaimBalances(dRow.Item("IDCLAIMS"), dRow.Item("IDPATIENT"))
                dRow = Nothing
            Next i
            For i = 0 To arIdsFilingFees.Count - 1
                Dim dRow As DataRow = Main.DM.GetDataRow("SELECT IDCLAIMS , IDPATIENT FROM PAYNADJ WHERE ID = " + arIdsFilingFees(i).ToString)
                Main.DM.Execute("DELETE FROM PAYNADJ WHERE ID = " + arIdsFilingFees(i).ToString)
                Main.DM.UpdateClaimBalances(dRow.Item("IDCLAIMS"), dRow.Item("IDPATIENT"))
                dRow = Nothing
            Next
            Main.WaitDelete()
        End If

        Return True

    End Function

    Private Sub Print_Init()
        ' "Statements" is passed to the RepSys constructor; everything drawn later goes into this
        ' object.
        RepSys = New RepSys("Statements")
    End Sub

    ''' <summary>
    ''' Draws the top of page 1: watermark, logo or rule, title and dates, sender blocks, mailing
    ''' address, and a right-hand patient block. It also stores the footer texts in RepSys, so it
    ''' must run before Print_StatementFooter.
    ''' </summary>
    Private Sub Print_StatementHeader(IdPatient As Integer, dvData As DataView)
        If IsStudentVersion Then RepSys.DrawWatermark(New Bitmap(RM.GetImage("studentonly.tiff")), 20, 20)
        Dim rPatient1 As DataRow = Main.DM.Patient.GetRowById1(IdPatient)
        Dim rPatient2 As DataRow = Main.DM.Patient.GetRowById2(IdPatient)

        ' One provider row serves both the rendering and the billing provider blocks below.
        Dim rPROV As DataRow = DM.Phys.GetRowById(rPatient2("IDPHYSPROV"))
        Dim nY As Integer
        Dim font = RepSys.GetFont("2")
        ' Each configured footer text is split by Get3StringsFromOne for a 645-unit width into
        ' RepSys's A/B/C fields; Print_StatementFooter chooses one set by aging.
        RepSys.Get3StringsFromOne(SI.STMNTFTR, font, 645, RepSys.FootDefA, RepSys.FootDefB, RepSys.FootDefC)
        RepSys.Get3StringsFromOne(SI.STMNTFTR30, font, 645, RepSys.Foot30DaysA, RepSys.Foot30DaysB, RepSys.Foot30DaysC)
        RepSys.Get3StringsFromOne(SI.STMNTFTR60, font, 645, RepSys.Foot60DaysA, RepSys.Foot60DaysB, RepSys.Foot60DaysC)
        RepSys.Get3StringsFromOne(SI.STMNTFTR90, font, 645, RepSys.Foot90DaysA, RepSys.Foot90DaysB, RepSys.Foot90DaysC)
        Dim CnX0 As Integer = 30, CnY0 As Integer = 100
        RepSys.SetFont("2", New Font("Trebuchet MS", 9, FontStyle.Bold))

        Dim nLogoX0 As Integer
        ' The logo sits at x 95 only for a logo-only header on the left; every other case uses
        ' 340.
        If US.LsStatIsLogoOnly Then
            If US.LsStatIsLogoLeft Then
                nLogoX0 = 95
            Else
                nLogoX0 = 340
            End If
        Else
            nLogoX0 = 340
        End If
        ' Left column x 95 for the sender blocks; these blocks start at y 60 and step 20 per line.
        CnX0 = 95 : CnY0 = 95
        nY = 60
        ' Fixed y for the mailing address block, independent of how far the sender blocks advanced
        ' nY.
        Dim n0Y As Integer = 240
        ' A blank header skips logo, title, dates and sender blocks; the page keeps only the
        ' address and patient blocks.
        If US.LsStatIsBlankHeader Then
            nY += 80
        Else
            Dim logoBMP As Bitmap

            ' Without a logo path configured, a horizontal rule at y 45 is drawn instead.
            If US.Logo.Trim.Length = 0 Then
                RepSys.AddLineHor(30, 810, 45, "1")
                nY += 20
            Else
                If IsFileExist(US.Logo) Then
                    ' An unreadable image shows a message and falls back to the rule, and the
                    ' statement still gets drawn.
                    Try
                        logoBMP = New Bitmap(US.Logo)
                        RepSys.AddImageScaled(nLogoX0, nLogoX0 + 160, 20, 170, logoBMP)
                    Catch
                        MsgBox("Invalid Logo file. An unintelligible format ignored.", MsgBoxStyle.Information, C_ZENTEVEL)
                        RepSys.AddLineHor(30, 810, 45, "1")
                    End Try
                Else
                    RepSys.AddLineHor(30, 810, 45, "1")
                End If
                logoBMP = Nothing
            End If

            RepSys.SetFont("1", New Font("Trebuchet MS", 20, FontStyle.Bold))
            If US.LsIsInvoice Then
                RepSys.AddText(200, 750, nY, "Invoice", "R", "1")
                RepSys.SetFont("1", New Font("Trebuchet MS", 9, FontStyle.Bold))
                RepSys.AddText(550, 670, nY + 30, "Invoice Date: ", "R", "1")
            Else
                RepSys.AddText(200, 750, nY, "Statement", "R", "1")
                RepSys.SetFont("1", New Font("Trebuchet MS", 9, FontStyle.Bold))
                RepSys.AddText(550, 670, nY + 30, "Statement Date: ", "R", "1")
            End If
            RepSys.AddText(550, 670, nY + 50, "Due Date: ", "R", "1")
            RepSys.SetFont("1", New Font("Trebuchet MS", 9, FontStyle.Regular))
            RepSys.AddText(675, 750, nY + 30, Today.ToString("MM/dd/yyyy"), "R", "1")
            ' "Upon Receipt" takes precedence; otherwise LsStatDueDateDays of 15 prints today plus
            ' 15 days, and 0 leaves the due date blank.
            If Main.SI.IsUponReceipt Then
                RepSys.AddText(675, 750, nY + 50, "Upon Receipt", "R", "1")
            ElseIf Main.US.LsStatDueDateDays <> 0 Then
                RepSys.AddText(675, 750, nY + 50, Today.AddDays(Main.US.LsStatDueDateDays).ToString("MM/dd/yyyy"), "R", "1")
            End If
            RepSys.SetFont("1", New Font("Trebuchet MS", 9, FontStyle.Regular))
            If US.LsStatIsCompanyInfo Then
                RepSys.AddText(CnX0, 810, nY, SI.Company.Trim(), "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, SI.Address1.Trim(), "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, SI.City.Trim & ", " & SI.State & " " & SI.Zip & " " & SI.ZipExt.Trim, "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, GetPhoneForReport(SI.Phone.Trim), "L", "1") : nY += 20
            End If

            If US.LsStatIsRenderingProviderInfo Then
                RepSys.AddText(CnX0, 810, nY, rPROV("FIRSTNAME").ToString.Trim & " " & rPROV("LASTNAME").ToString.Trim & " " & rPROV("TITLE").ToString.Trim, "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, rPROV("ADDRESS1").ToString.Trim, "L", "1") : nY += 20
                If rPROV("ADDRESS2").ToString.Trim.Length > 0 Then
                    RepSys.AddText(CnX0, 810, nY, rPROV("ADDRESS2").ToString.Trim, "L", "1") : nY += 20
                End If
                RepSys.AddText(CnX0, 810, nY, rPROV("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rPROV("IDSTATE")) & " " & rPROV("ZIP").ToString.Trim, "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, GetPhoneForReport(rPROV("PHONE").ToString.Trim), "L", "1") : nY += 20
            End If
            If US.LsStatIsBillingProviderInfo Then
                RepSys.AddText(CnX0, 810, nY, rPROV("NAME33").ToString.Trim, "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, rPROV("ADDRESS1").ToString.Trim, "L", "1") : nY += 20
                If rPROV("ADDRESS2").ToString.Trim.Length > 0 Then
                    RepSys.AddText(CnX0, 810, nY, rPROV("ADDRESS2").ToString.Trim, "L", "1") : nY += 20
                End If
                RepSys.AddText(CnX0, 810, nY, rPROV("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rPROV("IDSTATE")) & " " & rPROV("ZIP").ToString.Trim, "L", "1") : nY += 20
                RepSys.AddText(CnX0, 810, nY, GetPhoneForReport(rPROV("PHONE").ToString.Trim), "L", "1") : nY += 20
            End If

            If US.LsStatIsFacilityInfo Then
                ' Distinct facilities of the patient's filtered claims; only the first one is
                ' printed.
                Dim dvFacilities As DataView = dvData.ToTable(True, "IDFACILITY").DefaultView
                If dvFacilities IsNot Nothing AndAlso dvFacilities.Count > 0 Then
                    Dim rFacility As DataRow = Main.DM.Facility.GetRowById(dvFacilities(0)("IDFACILITY"))
                    If rFacility IsNot Nothing Then
                        RepSys.AddText(CnX0, 810, nY, rFacility("FACILITY").ToString.Trim, "L", "1") : nY += 20
                        RepSys.AddText(CnX0, 810, nY, rFacility("ADDRESS").ToString.Trim, "L", "1") : nY += 20
                        RepSys.AddText(CnX0, 810, nY, rFacility("CITY").ToString.Trim & ", " & DM.States.GetNameById(rFacility("IDSTATE")).Trim & " " & rFacility("ZIP").ToString.Trim, "L", "1") : nY += 20
                        RepSys.AddText(CnX0, 810, nY, GetPhoneForReport(rFacility("PHONE").ToString.Trim), "L", "1") : nY += 20
                    End If
                End If

            End If

        End If

        RepSys.SetFont("1", New Font("Trebuchet MS", 9, FontStyle.Regular))

        If US.LsStatIsLogoOnly Then
            nY += 80
        End If

        If Not Main.US.LsIsInvoice Then
            ' Statements address the guarantor when ISGRN is set, otherwise the patient. An empty
            ' second address line moves city and country up by 20.
            If rPatient2("ISGRN") Then
                RepSys.AddText(CnX0, 810, n0Y, rPatient2("GRFIRSTNAM").ToString.Trim & " " & rPatient2("GRLASTNAME").ToString.Trim, "L", "1")
                RepSys.AddText(CnX0, 810, n0Y + 20, rPatient2("GRADDRESS1").ToString.Trim, "L", "1")
                If rPatient2("GRADDRESS2").ToString.Trim = "" Then
                    RepSys.AddText(CnX0, 810, n0Y + 40, rPatient2("GRCITY").ToString.Trim & ", " & DM.States.GetCodeById(rPatient2("GRIDSTATE")) & " " & rPatient2("GRZIPCODE").ToString.Trim, "L", "1")
                    RepSys.AddText(CnX0, 810, n0Y + 60, rPatient2("GRCOUNTRY").ToString.Trim, "L", "1")
                Else
                    RepSys.AddText(CnX0, 810, n0Y + 40, rPatient2("GRADDRESS2").ToString.Trim, "L", "1")
                    RepSys.AddText(CnX0, 810, n0Y + 60, rPatient2("GRCITY").ToString.Trim & ", " & DM.States.GetCodeById(rPatient2("GRIDSTATE")) & " " & rPatient2("GRZIPCODE").ToString.Trim, "L", "1")
                    RepSys.AddText(CnX0, 810, n0Y + 80, rPatient2("GRCOUNTRY").ToString.Trim, "L", "1")
                End If
            Else
                RepSys.AddText(CnX0, 810, n0Y, rPatient1("FIRSTNAME").ToString.Trim & " " & rPatient1("LASTNAME").ToString.Trim, "L", "1")
                RepSys.AddText(CnX0, 810, n0Y + 20, rPatient2("ADDRESS1").ToString.Trim, "L", "1")
                If rPatient2("ADDRESS2").ToString.Trim = "" Then
                    RepSys.AddText(CnX0, 810, n0Y + 40, rPatient2("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rPatient2("IDSTATE")) & " " & rPatient2("ZIPCODE").ToString.Trim, "L", "1")
                    RepSys.AddText(CnX0, 810, n0Y + 60, rPatient2("COUNTRY").ToString.Trim, "L", "1")
                Else
                    RepSys.AddText(CnX0, 810, n0Y + 40, rPatient2("ADDRESS2").ToString.Trim, "L", "1")
                    RepSys.AddText(CnX0, 810, n0Y + 60, rPatient2("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rPatient2("IDSTATE")) & " " & rPatient2("ZIPCODE").ToString.Trim, "L", "1")
                    RepSys.AddText(CnX0, 810, n0Y + 80, rPatient2("COUNTRY").ToString.Trim, "L", "1")
                End If
            End If
        End If

        ' The right-hand patient block always restarts at y 220, whatever the sender blocks used.
        nY = 220
        If US.LsIsInvoice Then

            ' Invoice layout: a patient block at x 380 from y 200. nY -= 60 then backs up so SSN
            ' and account number sit to its right, at y 220, or 240 when a second address line was
            ' printed.
            nY -= 20

            RepSys.AddText(380, 580, nY, "Patient: ", "L", "2")
            nY += 20

            RepSys.AddText(380, 580, nY, rPatient1("FIRSTNAME").ToString.Trim & " " & rPatient1("LASTNAME").ToString.Trim, "L", "1")
            nY += 20

            RepSys.AddText(380, 580, nY, rPatient2("ADDRESS1").ToString.Trim, "L", "1")
            nY += 20

            If rPatient2("ADDRESS2").ToString.Trim <> "" Then
                RepSys.AddText(380, 580, nY, rPatient2("ADDRESS2").ToString.Trim, "L", "1")
                nY += 20
            End If

            RepSys.AddText(380, 580, nY, rPatient2("CITY").ToString.Trim & ", " & DM.States.GetCodeById(rPatient2("IDSTATE")) & " " & rPatient2("ZIPCODE").ToString.Trim, "L", "1")
            nY += 20

            RepSys.AddText(380, 580, nY, rPatient2("COUNTRY").ToString.Trim, "L", "1")
            nY -= 60

            RepSys.AddText(570, 640, nY, "SSN:", "R", "2")
            RepSys.AddText(650, 750, nY, " " + FieldSSNToString(rPatient2("SSN").ToString.Trim), "L", "1")
            nY += 20

            RepSys.AddText(570, 640, nY, "Account #:", "R", "2")
            RepSys.AddText(650, 750, nY, "  " + rPatient1("PAN").ToString.Trim, "L", "1")
            nY += 20

            nY += 30

        Else
            ' Statement layout: name at y 240, account at 260 and Balance Due at 280, so Balance
            ' must already hold the patient's total.
            nY += 20
            RepSys.AddText(470, 750, nY, "Patient: " & rPatient1("FIRSTNAME").ToString.Trim & " " & rPatient1("LASTNAME").ToString.Trim, "L", "1")
            nY += 20
            RepSys.AddText(470, 750, nY, "PAN: " & rPatient1("PAN").ToString.Trim, "L", "1")
            nY += 20
            RepSys.AddText(470, 750, nY, "Balance Due : $" & Balance.ToString("###,##0.00"), "L", "1")
            nY += 50
        End If

    End Sub

    ''' <summary>
    ''' Header for continuation pages: patient name at the left, page number at the right, and a
    ''' rule at y 45.
    ''' </summary>
    Private Sub Print_StatementSecondaryHeader(ByVal sPatientName As String, ByVal nPagesNumber As Integer)

        RepSys.SetFont("6", New System.Drawing.Font("Trebuchet MS", 8, System.Drawing.FontStyle.Bold))

        RepSys.AddText(50, 200, 20, "Patient : " & sPatientName.Trim, "L", "6")
        RepSys.AddText(700, 800, 20, "Page : " & nPagesNumber.ToString, "R", "6")
        RepSys.AddLineHor(30, 810, 45, "1")
    End Sub

    ''' <summary>
    ''' Draws each claim from y 350 with a 20-unit gap between claims, unless the balance-only
    ''' setting is on. The footer is drawn here only if Print_OneClaim did not already draw it on
    ''' page-1 overflow.
    ''' </summary>
    Private Sub Print_StatementDetails(ByVal arrData As ArrayList, ByVal IdPatient As Integer)

        If SI.IsBalanceOnly = False Then

            CurY = 350

            For i As Integer = 0 To arrData.Count - 1
                Dim rSng As RepStatement = arrData.Item(i)
                Print_OneClaim(rSng, IdPatient, rSng.IsUB04)
                CurY += 20
            Next

        End If

        If Me.IsFooterPrinted = False Then
            Print_StatementFooter(IdPatient)
        End If

    End Sub

    ''' <summary>
    ''' Picks an aging bucket (default, 30, 60 or 90 days) from the PAYNADJ history of all the
    ''' patient's claims and prints that bucket's footer lines from y 620. It then draws the
    ''' detachable remittance section below.
    ''' </summary>
    Private Sub Print_StatementFooter(ByVal IdPatient As Integer)
        Dim IsDebug As Boolean = False                  'если =True пишем Tr

        '-------------------------  then find FooterText
        Dim nY As Integer = 610
        Dim IsToday As Boolean
        Dim IS30 As Boolean
        Dim IS60 As Boolean
        Dim IS90 As Boolean
        Dim sFooterText0, sFooterText1, sFooterText2 As String
        sFooterText0 = ""
        sFooterText1 = ""
        sFooterText2 = ""

        ' Uses sClaims, so CreateReportImage must have built it; rows are sorted by PNBDATE before
        ' GetPaynAdjStatus reads them.
        Dim dvPayAdjAfterServ As DataView = Main.DM.GetData("select * from PAYNADJ where IDCLAIMS in (" & sClaims & ") order by PNBDATE")
        Dim PaynAdjStatus As PaynAdjStatus = Main.DM.GetPaynAdjStatus(dvPayAdjAfterServ)
        Dim nSpentDays As Integer = 0
        Dim LastDate As Date = Date.Today
        ' Baseline is the last payment date, or today when there are no records.
        If PaynAdjStatus.IsAnyRecord Then
            LastDate = PaynAdjStatus.d_PAYMENT_LAST
        Else
            LastDate = Today
        End If

        ' When the last billing went to the patient, the reference date is the last patient-billed
        ' date if secondary billing exists, otherwise the later of last payment and first patient
        ' bill.
        If PaynAdjStatus.IsLast_BILLED_PATIENT_23 Then
            If PaynAdjStatus.Is_BILLED_SECONDARY_22 Then
                If PaynAdjStatus.IsLast_BILLED_PATIENT_23 Then
                    LastDate = PaynAdjStatus.d_BILLED_PATIENT_LAST
                    If IsDebug Then tr("01A:" & LastDate.ToString)
                Else
                    LastDate = PaynAdjStatus.d_BILLED_SECONDARY_LAST
                    If IsDebug Then tr("01B:" & LastDate.ToString)
                End If
            Else
                If PaynAdjStatus.d_PAYMENT_LAST > PaynAdjStatus.d_BILLED_PATIENT_FIRST Then
                    LastDate = PaynAdjStatus.d_PAYMENT_LAST
                    If IsDebug Then tr("02A:" & LastDate.ToString)
                Else
                    LastDate = PaynAdjStatus.d_BILLED_PATIENT_FIRST
                    If IsDebug Then tr("02B:" & LastDate.ToString)
                End If
            End If
        Else
            ' When the last billing went to the secondary payer, today is used, giving 0 days and
            ' the default footer. Otherwise the first-billed date applies when any primary or
            ' secondary billing exists.
            If PaynAdjStatus.IsLast_BILLED_SECONDARY_22 Then
                LastDate = Today
                If IsDebug Then tr("03A:" & LastDate.ToString)
            Else
                If PaynAdjStatus.Is_BILLED_SECONDARY_22 Then
                    LastDate = PaynAdjStatus.d_BILLED_FIRST
                    If IsDebug Then tr("03B:" & LastDate.ToString)
                End If
                If PaynAdjStatus.Is_BILLED_PRIMARY_21 Then
                    LastDate = PaynAdjStatus.d_BILLED_FIRST
                    If IsDebug Then tr("04:" & LastDate.ToString)
                End If
                If PaynAdjStatus.Is_BILLED_PRIMARY_21 And PaynAdjStatus.Is_BILLED_SECONDARY_22 = False Then
                    If IsDebug Then tr("05:" & LastDate.ToString)
                End If
            End If
        End If

        Dim tsSpentDays As TimeSpan = Date.Today.Subtract(LastDate)
        nSpentDays = tsSpentDays.Days
        ' A reference date in the future is clamped to 0 days.
        If nSpentDays < 0 Then nSpentDays = 0
        IsToday = True
        IS30 = False
        IS60 = False
        IS90 = False
        If IsDebug Then tr("06: nSpentDays=" & nSpentDays.ToString)
        ' The checks run in ascending order and each one overwrites the last, so the highest
        ' enabled bucket wins. Example: 75 days with 30 and 60 enabled picks 60; with 60 disabled
        ' it picks 30. Exactly 30 days stays default because the test is >.
        If nSpentDays > 30 AndAlso SI.IS30DAYS Then

            IsToday = False : IS30 = True : IS60 = False : IS90 = False
        End If
        If nSpentDays > 60 AndAlso SI.IS60DAYS Then

            IsToday = False : IS30 = False : IS60 = True : IS90 = False
        End If
        If nSpentDays > 90 AndAlso SI.IS90DAYS Then

            IsToday = False : IS30 = False : IS60 = False : IS90 = True
        End If

        ' A blank statement always uses the default footer; if no bucket was set, the default
        ' applies too.
        If US.LsStatIsBlank Then IsToday = True : IS30 = False : IS60 = False : IS90 = False
        If IS30 = False And IS60 = False And IS90 = False Then IsToday = True
        If IsToday = True Then sFooterText0 = RepSys.FootDefA : sFooterText1 = RepSys.FootDefB : sFooterText2 = RepSys.FootDefC
        If IS30 = True Then sFooterText0 = RepSys.Foot30DaysA : sFooterText1 = RepSys.Foot30DaysB : sFooterText2 = RepSys.Foot30DaysC
        If IS60 = True Then sFooterText0 = RepSys.Foot60DaysA : sFooterText1 = RepSys.Foot60DaysB : sFooterText2 = RepSys.Foot60DaysC
        If IS90 = True Then sFooterText0 = RepSys.Foot90DaysA : sFooterText1 = RepSys.Foot90DaysB : sFooterText2 = RepSys.Foot90DaysC
        '-------------------------  then print FooterText
        nY += 10
        ' Each non-empty line moves down 15 and gets a 20-tall box, so up to three lines stack
        ' from y 635.
        If sFooterText0.Length > 0 Then
            nY += 15
            RepSys.AddText(95, 750, nY, sFooterText0, "C", "2")
            RepSys.AddBox(95, 750, nY, nY + 20, "3")
        End If
        If sFooterText1.Trim.Length > 0 Then
            nY += 15
            RepSys.AddText(95, 750, nY, sFooterText1, "C", "2")
            RepSys.AddBox(95, 750, nY, nY + 20, "3")
        End If
        If sFooterText2.Trim.Length > 0 Then
            nY += 15
            RepSys.AddText(95, 750, nY, sFooterText2, "C", "2")
            RepSys.AddBox(95, 750, nY, nY + 20, "3")
        End If
        '-------------------------  then Add Details to Statement
        nY = 650
        ' The detach line sits at y 675; the remittance fields start 20 below it.
        nY += 25
        If SI.DetMess Then
            AddDotedLine(60, 300, nY)
            RepSys.AddText(320, 520, nY - 10, "Detach and Send With Payment", "C", "1")
            AddDotedLine(520, 780, nY)
        End If
        nY = nY + 20
        ' Remembers the top of the remittance block so the Return To column on the right lines up
        ' with the left fields.
        Dim nYDet As Integer = nY
        RepSys.AddText(100, 300, nY + 15, "Statement Date : " & Today.ToString("MM/dd/yyyy"), "L", "3")

        nY += 20
        RepSys.AddText(100, 300, nY + 15, "Balance Due : $" + Balance.ToString("###,##0.00"), "L", "3")

        nY += 20
        RepSys.AddText(100, 300, nY + 15, "Account# : " & PAN, "L", "3")
        nY += 20
        RepSys.AddText(100, 300, nY + 15, "Patient : " & Me.PatientFullName.Trim, "L", "3")

        nY += 20
        RepSys.AddText(100, 350, nY + 15, "Amount Paid :  $___________ ", "L", "3")
        nY += 30

        ' Adds two blank credit-card lines when the setting is on.
        If SI.STMISCREDIT Then
            RepSys.AddText(100, 400, nY + 15, "AMEX/DC/VS/MC # _________________", "L", "3")
            nY += 20
            RepSys.AddText(100, 400, nY + 15, "Exp: __/__/__ CRV ____ AMT $______", "L", "3")
            nY += 20
        End If

        Dim rPTN As DataRow = DM.Phys.GetRowById(IdPatient)

        Dim nrX As Integer = 550
        Dim sRetTo As String = SI.STMRETADDR.Trim()

        ' The return address is split on line feeds and printed one line per 20 units, starting 30
        ' below its label.
        If sRetTo.Length > 0 Then
            Dim asRetTo() = Split(sRetTo, vbLf)
            RepSys.AddText(nrX - 20, 750, nYDet, "Return To : ", "L", "3")
            nYDet += 30
            For i = 0 To asRetTo.Length - 1
                RepSys.AddText(nrX, 810, nYDet, asRetTo(i).Trim, "L", "1")
                nYDet += 20
            Next
        End If

    End Sub

    ''' <summary>
    ''' Вернет количество пикселей от линии Y до конца страницы.
    ''' </summary>
    Private Function GetPageFreeHeight(ByVal lY As Integer) As Integer
        Return RepSys.PageHeight - lY
    End Function

    ''' <summary>
    ''' Walks a claim's lines in order and draws each kind, adding a new page when CheckNewPage asks
    ''' for one. Procedures are grouped under a date row with optional diagnoses. When the cursor
    ''' passes 600 on page 1, the footer is drawn there and the remaining lines continue on a new
    ''' page.
    ''' </summary>
    Private Sub Print_OneClaim(ByVal loCurStat As RepStatement, ByVal IdPatient As Integer, ByVal IsUB04 As Boolean)
        Dim LsDate As Boolean
        Dim LastServFromDate As Date
        ' The measuring font for wrapping descriptions to 600 units.
        Dim infoFont As New Font("COURIER NEW", 10, FontStyle.Regular)

        For i As Integer = 0 To loCurStat.arLines.Count - 1
            Dim drRptStmLine As arRptStmLines.drRptStmLine = loCurStat.arLines.Item(i)

            ' Select Case True takes the first Case whose flag is True, so the Case order decides
            ' how a line with several flags set is drawn.
            Select Case True
                Case drRptStmLine.IsProc
                    Dim aText As New ArrayList
                    If Main.US.LsStatIsSummary Then
                        aText.Add(drRptStmLine.Code.Trim + " " + drRptStmLine.Summary.Trim)
                    Else
                        aText = Main.GetArrayStringForPrint(drRptStmLine.Code.Trim + " " + drRptStmLine.Description.Trim, infoFont, 600)
                    End If

                    ' Blank statements keep one empty text line, so date rows and boxes still
                    ' appear without descriptions.
                    If US.LsStatIsBlank Then aText = New ArrayList(New String() {""})

                    CheckNewPage()
                    For ln = 0 To aText.Count - 1
                        If ln = 0 Then
                            ' A date row is drawn only when the date differs from the previous
                            ' procedure's date; LastServFromDate starts as the default Date, so
                            ' the first procedure always gets one.
                            If drRptStmLine.DateLine <> LastServFromDate Then
                                If Main.US.LsStatIsDiagnosis Then
                                    Dim yMinusDiag As Integer
                                    ' On the claim's first line the diagnosis goes 20 up, into the
                                    ' gap left after the previous claim.
                                    If i = 0 Then
                                        yMinusDiag = 20
                                    Else
                                        yMinusDiag = 0
                                    End If
                                    RepSys.AddText(95, 155, CurY - yMinusDiag, "Diagnosis: ", "L", "2")
                                    Dim xDiagAdd2X As Integer
                                    Dim xDiagX As Integer = 157
                                    If IsUB04 Then
                                        RepSys.AddText(155, 255, CurY - yMinusDiag, DM.Diagnos.GetCodeById(loCurStat.IdPrincipalDiag), "L", "1")
                                    Else
                                        ' Code widths are estimated from character counts: 7 per
                                        ' character for the first code and 8 per character plus 4
                                        ' for later ones, which carry ", ". Example: "J20" spans
                                        ' 157 to 178, and the next code then runs from 180 to 208.
                                        For nD = 0 To drRptStmLine.Diagnosis.Count - 1
                                            If drRptStmLine.Diagnosis(nD).Code <> "" Then
                                                If nD = 0 Then
                                                    xDiagAdd2X = xDiagX + drRptStmLine.Diagnosis(nD).Code.Length * 7
                                                    RepSys.AddText(xDiagX, xDiagAdd2X, CurY - yMinusDiag, drRptStmLine.Diagnosis(nD).Code, "L", "1")
                                                Else
                                                    xDiagAdd2X = xDiagX + drRptStmLine.Diagnosis(nD).Code.Length * 8 + 4
                                                    RepSys.AddText(xDiagX, xDiagAdd2X, CurY - yMinusDiag, ", " + drRptStmLine.Diagnosis(nD).Code, "L", "1")
                                                End If
                                                xDiagX = xDiagAdd2X + 2

                                            End If
                                        Next

                                    End If
                                End If

                                CurY += 20
                                LsDate = True
                                RepSys.AddText(95, 175, CurY, drRptStmLine.DateLine.ToShortDateString.Trim, "L", "1")
                                LastServFromDate = drRptStmLine.DateLine
                            End If
                            If US.LsStatIsDoSOnly = False Then
                                RepSys.AddText(175, 685, CurY, aText(ln), "L", "1")
                            End If
                            If US.LsStatIsDoSOnly = False Then
                                RepSys.AddText(600, 750, CurY, RemoveZero(drRptStmLine.UnitsCharg.ToString.Trim), "R", "1")
                            End If
                        Else
                            If US.LsStatIsDoSOnly = False Then
                                RepSys.AddText(185, 685, CurY, aText(ln), "L", "1")
                            End If
                        End If
                        ' LsDate is set when a date row prints and flipped after each procedure,
                        ' so a new date always starts boxed and further procedures on the same
                        ' date alternate between boxed and unboxed.
                        If LsDate Then
                            RepSys.AddBox(90, 755, CurY, CurY + 20, "3")
                        End If
                        CurY += 20

                    Next ln
                    LsDate = Not LsDate

                Case drRptStmLine.IsPayment
                    ' Payments, adjustments and billed lines depend on user settings; the other
                    ' kinds below always print. Each line takes 20 units, plus 20 more when
                    ' PrintLine also drew a note.
                    If US.LsStatIsPayment Then
                        CheckNewPage()
                        PrintLine(CurY, "Pmnt", drRptStmLine, "-")
                        If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                        CurY += 20
                    End If

                Case drRptStmLine.IsAdjustment
                    If US.LsStatIsAdjustments Then
                        CheckNewPage()
                        PrintLine(CurY, "Adj", drRptStmLine, "-")
                        If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                        CurY += 20
                    End If

                Case drRptStmLine.IsBilled
                    If US.LsStatIsBilled Then
                        CheckNewPage()
                        PrintLine(CurY, "Billed", drRptStmLine, "")
                        If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                        CurY += 20
                    End If

                Case drRptStmLine.IsCoPay
                    CheckNewPage()
                    PrintLine(CurY, "Co-Pay", drRptStmLine, "-")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsRefund
                    CheckNewPage()
                    PrintLine(CurY, "Refund", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsDeductible
                    CheckNewPage()
                    PrintLine(CurY, "Deduct", drRptStmLine, "-")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsDocument
                    CheckNewPage()
                    PrintLine(CurY, "Doc", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsReassign
                    CheckNewPage()
                    PrintLine(CurY, "Reassign", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsDue
                    CheckNewPage()
                    PrintLine(CurY, "Due", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsIntRate
                    CheckNewPage()
                    ' The label's prefix comes from GetInterestRateStatement for this PAYNADJ id.
                    PrintLine(CurY, DM.GetInterestRateStatement(drRptStmLine.IdPaynAdj) & " Interest", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsFilingFee
                    CheckNewPage()
                    PrintLine(CurY, "Filing Fee", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case drRptStmLine.IsPatResponsibility
                    CheckNewPage()
                    PrintLine(CurY, "Patient Responsibilty", drRptStmLine, "")
                    If drRptStmLine.IsPrnNote And drRptStmLine.Note.Trim <> "" Then CurY += 20
                    CurY += 20

                Case Else
                    ' A line whose flags match no case draws nothing and calls mse with code
                    ' "Er891".
                    mse("Er891")
            End Select
            ' The footer has fixed y positions from 610, so once page-1 content passes 600 it is
            ' drawn once and a page break is forced. Later lines then go to page 2 at y 100.
            If CurPage = 1 Then
                If CurY > 600 Then
                    If IsFooterPrinted Then Continue For
                    Print_StatementFooter(IdPatient)
                    CheckNewPage(True)
                    IsFooterPrinted = True
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Starts a new page when the cursor is past 950 or when forced: it bumps CurPage, resets CurY
    ''' to 100 and draws the continuation header.
    ''' </summary>
    Private Sub CheckNewPage(Optional ByVal IsAddPage As Boolean = False)

        If CurY > 950 Or IsAddPage Then
            CurPage += 1
            RepSys.AddPage()

            CurY = 100
            Print_StatementSecondaryHeader(PatientFullName, CurPage)
        End If
        If CurPage > 1 Then IsOnePage = False
    End Sub

    Private Sub AddDotedLine(ByVal nLy As Integer)
        Dim i As Integer = 60

        Do
            RepSys.AddLine(i, i + 10, nLy, nLy, "1")
            RepSys.AddLine((i + 14), (i + 16), nLy, nLy, "1")
            i += 20
        Loop Until i > 780
    End Sub

    ''' <summary>
    ''' Each 20-unit step draws a 10-long dash and then a 2-long dot at +14. From 60 to 300 that is
    ''' 13 steps, and the last dash ends at 310.
    ''' </summary>
    Private Sub AddDotedLine(ByVal FromXPoint As Integer, ByVal ToXPoint As Integer, ByVal nLy As Integer)
        For i As Integer = FromXPoint To ToXPoint Step 20
            RepSys.AddLine(i, i + 10, nLy, nLy, "1")
            RepSys.AddLine((i + 14), (i + 16), nLy, nLy, "1")
        Next i
    End Sub

    ''' <summary>
    ''' Draws one non-procedure line at lY: a right-aligned type label, the payer and date if
    ''' present, the signed amount, and an optional note line below. Positions are measured back
    ''' from x 670 by the payer's printed width.
    ''' </summary>
    Private Sub PrintLine(ByVal lY As Integer, ByVal sType As String, ByVal l As arRptStmLines.drRptStmLine, ByVal sSign As String)
        Dim nPayerLength As Integer = 0

        If l.Payer.Length > 0 Then nPayerLength = GetStringLengthForPrint(l.Payer, RepSys.GetFont("1"))
        If l.Payer.Length > 0 Then
            ' 1900-01-01 means "no date", so the date text is left out.
            If l.DateLine = New Date(1900, 1, 1) Then
                ' With a payer 100 units wide, the label ends at 470 and the payer text runs from
                ' 520 to 670. When a date is present it starts at 480.
                RepSys.AddText(100, 670 - nPayerLength - 20 - 70 - 10, lY, sType, "R", "2")
                RepSys.AddText(670 - nPayerLength - 50, 670, lY, l.Payer, "R", "1")
            Else
                RepSys.AddText(100, 670 - nPayerLength - 20 - 70 - 10, lY, sType, "R", "2")
                RepSys.AddText(670 - nPayerLength - 50, 670, lY, l.Payer, "R", "1")
                RepSys.AddText(670 - nPayerLength - 20 - 70, 670, lY, GetDateAsString224(l.DateLine), "L", "1")
            End If
        Else
            If l.DateLine = New Date(1900, 1, 1) Then
                RepSys.AddText(100, 670, lY, sType, "R", "2")
            Else
                RepSys.AddText(100, 670 - nPayerLength - 20 - 70 - 5, lY, sType, "R", "2")
                RepSys.AddText(670 - nPayerLength - 20 - 65, 670, lY, GetDateAsString224(l.DateLine), "L", "1")
            End If
        End If

        ' sSign is placed in front of the amount text, e.g. "-" and 25.00 give "-25.00".
        If l.IsHideAmount = False Then RepSys.AddText(600, 750, lY, sSign & l.Amount.ToString, "R", "1")

        ' The note goes 20 below the line; callers add the matching 20 to CurY themselves, since
        ' lY is a local copy.
        If l.IsPrnNote AndAlso l.Note.Trim <> "" Then
            lY += 20
            nPayerLength = GetStringLengthForPrint(l.Note.Trim, RepSys.GetFont("1"))
            RepSys.AddText(50, 750 - nPayerLength - 10, lY, "Note:", "R", "2")
            RepSys.AddText(50, 750, lY, l.Note.Trim, "R", "1")
        End If

    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Private disposedValue As Boolean
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only marks the instance disposed; RepSys and the lists are left as they are.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
#End Region


End Class
