''' <summary>
''' Builds the tables behind a payments-and-adjustments report for one provider, one patient group
''' or one facility over a date range. Each Load*Data method queries the payment/adjustment rows and
''' the copay credits for its entity, turns each into a detail row in DATA, adds running sums into
''' the entity's Fin buckets, fills the single CAPTION row, and appends one TOTALS row and one YTD
''' row. CreateTables, run by the constructor, must have built the four tables first, because the
''' loaders write into CAPTION's existing row and add rows to the others by table name. Range-wide
''' figures such as refunds, adjustments, deductibles and credits received come from CalcTotals.
''' CalcTotals picks its SQL by Params.ReportSelectBy, so each loader stores its parameters in
''' Params before calling it.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class RptPaymentsData
    Inherits DataSet

#Region " Public Variables "

    Dim PmtTypes As New arPMTypes
    ''' <summary>
    ''' Shared between the loaders and CalcTotals: every loader assigns it on entry, and CalcTotals
    ''' reads ReportSelectBy and YTD from it, so CalcTotals only gives meaningful results after a
    ''' loader has set this field for the current run.
    ''' </summary>
    Public Params As RptPayments.RptParams

#End Region

    ''' <summary>
    ''' Builds the four empty report tables at construction time; every loader relies on them, in
    ''' particular on CAPTION's single row, whose fields the loaders overwrite in place rather than
    ''' adding a row. Loaders only add rows and never clear them, so calling a loader twice on one
    ''' instance appends a second set of DATA, TOTALS and YTD rows.
    ''' </summary>
    Public Sub New()
        CreateTables()
    End Sub

#Region " Objects "

#Region " Dataset Loader "

    ''' <summary>
    ''' Fills the report for one rendering provider and returns True on success. It returns False
    ''' when the main query gives Nothing, when a single-provider run finds neither payment nor
    ''' copay rows (after a message), or when any exception is caught (after showing it).
    ''' Provider.Fin and Provider.FinYTD are replaced and filled as a side effect. CalcTotals
    ''' chooses its filter by Params.ReportSelectBy, so that must be Providers for the ProviderId
    ''' passed down to be the one used in the totals.
    ''' </summary>
    Public Function LoadProviderData(ByRef oParams As RptPayments.RptParams, ByVal Provider As arProviders.drProvider) As Boolean
        ' Stored before anything else, because CalcTotals, called further down for the period and
        ' YTD totals, reads the selection mode and the YTD start date from this field, not from
        ' oParams.
        Params = oParams
        Dim dvPaymentsProv, dvCopay, dvInsur, dvClaimsDet As DataView
        Dim dvPatient1, dr, drPatient, drIns, drDetail As DataRow
        Dim dvA As DataRowView
        ' These locals collect the run's sums. Credit holds payments applied from a copay credit.
        ' CoPayRefund holds copay-type rows applied from a credit, and PaidAmountCreditApplied
        ' holds copay-type rows paid directly. PaidAmount holds every amount counted as received,
        ' and CreditRecvd the copay credits taken in. They feed the TOTALS row and Provider.Fin at
        ' the end.
        Dim CoPayRefund As Decimal
        Dim Credit As Decimal
        Dim CreditRecvd As Decimal
        Dim ProviderId As Integer
        Dim temp, SubTotal As Decimal
        Dim PaidAmount, PaidAmountCreditApplied As Decimal
        CoPayRefund = 0 : ProviderId = Provider.Id
        PaidAmountCreditApplied = 0 : Credit = 0 : PaidAmount = 0 : CreditRecvd = 0
        ' New drFin objects, so the payment-method buckets incremented with += below build only on
        ' this run's rows and not on sums left from an earlier load of the same provider.
        Provider.Fin = New drFin
        Provider.FinYTD = New drFin
        Try
            ' IsFileDate sets which date the range applies to: the posting date PAYNADJ.PNBDATE
            ' when True, the claim's date of service CLAIMS.DOS otherwise. The tax query in each
            ' branch applies the same choice and filters, so it covers the claims of the same
            ' payment rows.
            If oParams.IsFileDate Then
                ' One row per qualifying PAYNADJ record on claims this provider rendered. Each row
                ' carries the patient name and account number, the claim's four insurer ids, the
                ' pay-type name, the copay link and the check number. The insurer slots are left
                ' joins, so an empty slot is DBNull; the fourth is also DBNull when IDINSURDET
                ' equals the primary. Only refund-flagged rows and PNBTYPE codes 1,3,5,6,9 pass.
                ' Ordering by positions 19,18,9 means FILEDATE, DOS, then PAN descending, but DATA
                ' is re-sorted on SORT afterwards.
                dvPaymentsProv = Main.DM.GetData("select PAYNADJ.REFUND, PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, " & _
                                                 "PATIENT1.LASTNAME, PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.PNBTYPE2, " & _
                                                 "PAYNADJ.IDPMTYPE, PATIENT1.PAN, PAYNADJ.IDCLAIMS, PAYNADJ.AMOUNT, " & _
                                                 "PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR, " & _
                                                 "TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR, " & _
                                                 "PAYTYPE.NAME as TYPE, PAYNADJ.IDCOPAY, CLAIMS.DOS, " & _
                                                 "CLAIMS.FILEDATE, PAYNADJ.IDPAYTYPE, PAYNADJ.CHECKNO " & _
                                                 "from PAYNADJ join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS " & _
                                                 "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                                 "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                 "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID " & _
                                                 "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID " & _
                                                 "left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID " & _
                                                 "left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID " & _
                                                 "and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                                 "left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE " & _
                                                 "where CLAIMS.IDRENDPROV=" & ProviderId.ToString & " and " & _
                                                 "PAYNADJ.PNBDATE between " & Main.DtoC(oParams.ReportFrom) & _
                                                 " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                                 "(PAYNADJ.REFUND or PAYNADJ.PNBTYPE in " & _
                                                 "(1,3,5,6,9)) " & _
                                                 " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19, 20" & _
                                                 " order by 19,18,9 desc ")


                'Query to get total tax
                dvClaimsDet = Main.DM.GetData("SELECT TRANSACT.IDPROCCODE, TRANSACT.UNITSCHARG,TRANSACT.UNITSDAYS, PROCCODE.CODE, PROCCODE.ISTAX, PROCCODE.TAX FROM TRANSACT INNER JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE INNER JOIN ( " & _
                                                    "select PAYNADJ.IDCLAIMS from CLAIMS  INNER JOIN PAYNADJ ON PAYNADJ.IDCLAIMS = CLAIMS.ID WHERE CLAIMS.IDRENDPROV=" & ProviderId.ToString & " AND (PAYNADJ.REFUND OR PAYNADJ.PNBTYPE IN (1,3,5,6,9)) AND PAYNADJ.PNBDATE BETWEEN " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & "group  by PAYNADJ.IDCLAIMS )" & _
                                                    " C ON C.IDCLAIMS = TRANSACT.IDCLAIMS ")

            Else
                ' Same columns, joins and type filter as the posting-date query above. The range
                ' is tested against CLAIMS.DOS instead, so a payment posted outside the range
                ' still appears when its claim's date of service falls inside it, and the other
                ' way round.
                dvPaymentsProv = Main.DM.GetData("select PAYNADJ.REFUND, PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, " & _
                                                 "PATIENT1.LASTNAME, PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.PNBTYPE2, " & _
                                                 "PAYNADJ.IDPMTYPE, PATIENT1.PAN, PAYNADJ.IDCLAIMS, PAYNADJ.AMOUNT, " & _
                                                 "PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR, " & _
                                                 "TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR, " & _
                                                 "PAYTYPE.NAME as TYPE, PAYNADJ.IDCOPAY, CLAIMS.DOS, " & _
                                                 "CLAIMS.FILEDATE, PAYNADJ.IDPAYTYPE, PAYNADJ.CHECKNO " & _
                                                 "from PAYNADJ join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS " & _
                                                 "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                                 "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                 "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID " & _
                                                 "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID " & _
                                                 "left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID " & _
                                                 "left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID " & _
                                                 "and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                                 "left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE " & _
                                                 "where CLAIMS.IDRENDPROV=" & ProviderId.ToString & " " & _
                                                 "and CLAIMS.DOS between " & Main.DtoC(oParams.ReportFrom) & _
                                                 " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                                 "(PAYNADJ.REFUND or PAYNADJ.PNBTYPE in " & _
                                                 "(1,3,5,6,9)) " & _
                                                 " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20" & _
                                                 " order by 19,18,9 desc ")

                'Query to get total tax
                dvClaimsDet = Main.DM.GetData("SELECT TRANSACT.IDPROCCODE, TRANSACT.UNITSCHARG,TRANSACT.UNITSDAYS, PROCCODE.CODE, PROCCODE.ISTAX, PROCCODE.TAX FROM TRANSACT INNER JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE INNER JOIN ( " & _
                                                    "select PAYNADJ.IDCLAIMS from CLAIMS  INNER JOIN PAYNADJ ON PAYNADJ.IDCLAIMS = CLAIMS.ID WHERE CLAIMS.IDRENDPROV=" & ProviderId.ToString & " AND (PAYNADJ.REFUND OR PAYNADJ.PNBTYPE IN (1,3,5,6,9)) AND CLAIMS.DOS BETWEEN " & Main.DtoC(oParams.ReportFrom) & " AND " & Main.DtoC(oParams.ReportTo) & "group  by PAYNADJ.IDCLAIMS )" & _
                                                    " C ON C.IDCLAIMS = TRANSACT.IDCLAIMS ")

            End If

            ' A missing main view ends the run with False and no message; failures in later steps
            ' are reported by the Catch at the end instead.
            If dvPaymentsProv Is Nothing Then Return False
            ' Copay credits dated in the range for patients whose PATIENT2.IDPHYSPROV is this
            ' provider. That link comes from the patient record, not from the claim's rendering
            ' provider used in the main query. PAID is derived as AMOUNT − BALANCE (80 − 20 = 60),
            ' but the loop below sums AMOUNT.
            dvCopay = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, " & _
                                      "COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID, COPAY.IDPMTYPE, COPAY.CHECKNO " & _
                                      "from COPAY, PATIENT2 " & _
                                      "where COPAY.DATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                      "PATIENT2.IDPHYSPROV=" & ProviderId.ToString & " and " & _
                                      "PATIENT2.ID=COPAY.IDPATIENT " & _
                                      "order by COPAY.IDPATIENT ")


            ' The whole INSUR table is loaded once per run; GetCode scans it to turn an insurer id
            ' from the claim into that insurer's CODE for the PAYER column.
            dvInsur = Main.DM.GetData("select * from INSUR")

            ' A single-provider run with no payment rows and no copay rows stops here with a
            ' message. When IsAllProviders is set, an empty provider goes on and still gets
            ' caption, TOTALS and YTD rows, with zero local sums. The non-short-circuit And
            ' evaluates both counts.
            If Not oParams.IsAllProviders AndAlso (dvPaymentsProv.Count = 0 And dvCopay.Count = 0) Then
                Main.WaitDelete()
                MsgBox("There is no data to print for provider: " & Provider.FullName)
                Return False
            End If
            'Calculate Tax
            SubTotal = 0
            ' Sales tax: each TRANSACT line of the qualifying claims whose procedure code has
            ' ISTAX set adds UNITSCHARG × TAX/100. UNITSCHARG 250 with TAX 8 adds 20, and a TAX of
            ' 0 adds nothing. The subquery groups by claim, so a claim with several qualifying
            ' payments counts its lines once. The result goes only to Provider.Fin.SalesTax, not
            ' to any table row.
            For Each drDetail In dvClaimsDet.Table.Rows
                If CBool(drDetail("ISTAX")) Then
                    temp = CDec(drDetail("TAX")) / 100
                    If Not temp = 0 Then
                        SubTotal += CDec(drDetail("UNITSCHARG")) * temp
                    End If
                End If
            Next
            'Calculates the payments that are not files yet 
            For Each dvPatient1 In dvPaymentsProv.Table.Rows
                ' True for rows linked to a copay credit (IDCOPAY > 0); in the type switch below
                ' it sends their amounts to the credit sums instead of PaidAmount and the method
                ' buckets.
                Dim bCopay As Boolean = False
                ' Each PAYNADJ row becomes exactly one DATA row, which is added after the type
                ' switch whatever branch it took, including the error branches.
                dr = Tables("DATA").NewRow
                ' The FILEDATE column shows the posting date PNBDATE, not CLAIMS.FILEDATE, in both
                ' date modes. Dates and amounts are stored as formatted text because DATA's
                ' columns are untyped strings.
                dr("FILEDATE") = CDate(dvPatient1("PNBDATE")).ToString("MM/dd/yy")
                dr("PAN") = dvPatient1("PAN")
                ' PATIENT and SORT get the same trimmed "LASTNAME, FIRSTNAME" text; SORT is the
                ' key DATA is re-sorted on after both loops, which brings a patient's rows
                ' together.
                dr("PATIENT") = CStr(dvPatient1("LASTNAME")).Trim & ", " & CStr(dvPatient1("FIRSTNAME")).Trim
                dr("SORT") = CStr(dvPatient1("LASTNAME")).Trim & ", " & CStr(dvPatient1("FIRSTNAME")).Trim
                If CInt(dvPatient1("IDCOPAY")) > 0 Then
                    dr("DOS") = CDate(dvPatient1("DOS")).ToString("MM/dd/yy")
                Else
                    dr("DOS") = CDate(dvPatient1("DOS")).ToString("MM/dd/yy")
                End If
                ' Temp1 is never assigned, so it keeps Integer's default of 0. The DBNull
                ' fallbacks below therefore look up insurer id 0, which gives "" unless INSUR has
                ' a row with ID 0.
                Dim Temp1 As Integer
                ' PNBTYPE2 names the paying party. For the four insurer slots, the claim's insurer
                ' id in that slot is turned into a code, and the patient and lawyer cases print
                ' fixed text. Any other value reports Er094 through Main.mse and leaves PAYER
                ' unset, but the row is still typed, summed and added.
                Select Case CInt(dvPatient1("PNBTYPE2"))
                    Case Main.CN_PRIMARY_1
                        ' The slot comes from a left join, so a claim without that insurer gives
                        ' DBNull, and CInt on DBNull would throw; the test sends such rows to the
                        ' id-0 lookup instead.
                        If Not TypeOf dvPatient1("PIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("PIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_SECONDARY_2
                        If Not TypeOf dvPatient1("SIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("SIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_TERTIARY_6
                        If Not TypeOf dvPatient1("TIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("TIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    ' Besides an empty slot, IIIDINSUR is DBNull whenever the claim's IDINSURDET
                    ' equals its primary, because of the extra join condition. That case also
                    ' falls back to the id-0 lookup, not to the primary's code.
                    Case Main.CN_INDEPENDENT_7
                        If Not TypeOf dvPatient1("IIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("IIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_PATIENT_3
                        dr("PAYER") = "Patient"
                    Case Main.CN_LAWYER_4
                        dr("PAYER") = "Lawyer"
                    Case Else
                        Main.mse("Er094")
                End Select
                ' The zero is only a placeholder: every recognised PNBTYPE branch below overwrites
                ' AMOUNT, so it survives only on credit-linked rows that reach Case Else.
                If CInt(dvPatient1("IDCOPAY")) > 0 Then
                    dr("AMOUNT") = 0
                    bCopay = True
                End If
                ' PNBTYPE picks the TRANSACTION label, the TYPE text and the sums a row feeds.
                ' Only the payment, copay, deductible-billed and deductible-payment branches
                ' change local sums; the rest are display-only. Their range figures, such as
                ' adjustments and refunds, come from CalcTotals.
                Select Case CInt(dvPatient1("PNBTYPE"))
                    Case Main.CN_PAYMENT_1
                        dr("TRANSACTION") = "Payment"
                        ' The whole row is passed to Main.GetPMTypeName here, whereas the facility
                        ' loader and every copay-credit loop pass the IDPMTYPE integer.
                        dr("TYPE") = Main.GetPMTypeName(dvPatient1)
                        ' A check number is appended only when the payment method is check, the
                        ' resolved type name is not "CREDIT APPLIED" (compared trimmed and
                        ' upper-cased), and CHECKNO is not blank. CHECKNO 1045 turns TYPE into the
                        ' name plus " #" and the text Main.GetCheckNo returns for the row.
                        If CInt(dvPatient1("IDPMTYPE")) = Main.CN_CHECK_2 Then
                            If Not dr("TYPE").ToString.Trim.ToUpper = "CREDIT APPLIED" Then
                                If Not dvPatient1("CHECKNO").ToString.Trim = "" Then
                                    dr("TYPE") = dr("TYPE").ToString & " #" & Main.GetCheckNo(dvPatient1)
                                End If
                            End If
                        End If
                        ' Shown as text with two decimals (12.5 becomes "12.50"), while the sums
                        ' below stay in Decimal, so the report's totals are not rebuilt from the
                        ' displayed strings.
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Credit-linked payments count as credit applied rather than money
                        ' received, so they stay out of PaidAmount and out of the payment-method
                        ' buckets.
                        If bCopay Then
                            Credit += CDec(dvPatient1("AMOUNT"))
                        Else
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            ' Splits the received amount by payment method: cash, check, credit
                            ' card and EFT each have a bucket, and any other IDPMTYPE is also
                            ' counted as EFT. A payment of 75 by check adds 75 to PaidAmount and
                            ' to PaidPMCheck.
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    Provider.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    Provider.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    Provider.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    Provider.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    Provider.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    ' Billed rows get blank TRANSACTION and TYPE and change no sum; only their
                    ' amount is shown.
                    Case Main.CN_BILLED_2
                        dr("TRANSACTION") = ""
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_ADJUSTMENTS_3
                        dr("TRANSACTION") = "Adjustment"
                        ' When the left join to PAYTYPE matched nothing, TYPE is DBNull, and the
                        ' adjustment's name is fetched by IDPAYTYPE through Main.DM.GetPayType and
                        ' trimmed.
                        If TypeOf dvPatient1("TYPE") Is DBNull Then
                            dr("TYPE") = Main.DM.GetPayType(CInt(dvPatient1("IDPAYTYPE"))).Trim
                        Else
                            dr("TYPE") = CStr(dvPatient1("TYPE"))
                        End If
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_REFUND_4
                        dr("TRANSACTION") = "Refund"
                        dr("TYPE") = ""
                        ' Refunds are shown negated (AMOUNT 40 prints "-40.00") and touch no local
                        ' sum; the TOTALS refund figure comes from CalcTotals.
                        dr("AMOUNT") = (-CDec(dvPatient1("AMOUNT"))).ToString("#0.00")

                    Case Main.CN_COPAY_5
                        dr("TRANSACTION") = "Co-Pay"
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        dr("TYPE") = Main.GetPMTypeName(dvPatient1)
                        ' Credit-linked copay rows go to CoPayRefund only. A direct copay counts
                        ' in PaidAmountCreditApplied (the PAIDCOPAY column) and in PaidAmount, and
                        ' is bucketed by method. A direct copay of 25 in cash adds 25 to both sums
                        ' and to PaidPMCash.
                        If bCopay Then
                            CoPayRefund += CDec(dvPatient1("AMOUNT"))
                        Else
                            PaidAmountCreditApplied += CDec(dvPatient1("AMOUNT"))
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    Provider.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    Provider.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    Provider.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    Provider.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    Provider.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    ' Added to PaidAmount whether credit-linked or not, and with no payment-method
                    ' bucket, so these amounts raise PAID without appearing in any of the four
                    ' method sums.
                    Case Main.CN_DEDUCTIBLE_BILLED_6
                        dr("TRANSACTION") = ""
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        PaidAmount += CDec(dvPatient1("AMOUNT"))
                    Case Main.CN_DOCUMENT_7
                        dr("TRANSACTION") = "Documents"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_REASSIGN_8
                        dr("TRANSACTION") = "Reassign"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    ' Deductible payments count as received, with method bucketing, only when not
                    ' credit-linked; credit-linked ones are shown but summed nowhere in this
                    ' method.
                    Case Main.CN_DEDUCTIBLE_PAYMENT_9
                        dr("TRANSACTION") = "Deduc-Pay"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        If Not bCopay Then
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    Provider.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    Provider.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    Provider.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    Provider.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    Provider.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    ' Patient-responsibility, interest and filing-fee rows, like documents and
                    ' reassignments, are listed with their amount but change no sum here.
                    Case Main.CN_PAT_RESPONSIBILITY_10
                        dr("TRANSACTION") = "Pat Response"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_INTEREST_RATE_11
                        dr("TRANSACTION") = "Int. Rate"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_FILING_FEE_12
                        dr("TRANSACTION") = "Filing Fee"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    ' An unknown PNBTYPE reports Er209; the row is still added, with TRANSACTION
                    ' unset and AMOUNT either the placeholder 0 (credit-linked) or unset.
                    Case Else
                        Main.mse("Er209")
                End Select
                ' Every row of every table in this class gets the same ID of 1.
                dr("ID") = 1
                Tables("DATA").Rows.Add(dr)
                dr = Nothing
            Next

            'Calculates the copayments
            For iCounter As Integer = 0 To dvCopay.Count - 1
                ' Each copay credit in the view, in its IDPATIENT order, becomes one "Credit" row
                ' with DOS shown as "Floating" and PAYER "Patient".
                dvA = dvCopay.Item(iCounter)
                Dim IdPatient As Integer = CInt(dvA("IDPATIENT"))
                ' Name and account number come from Main.DM.Patient lookups by id, because the
                ' copay query returns only COPAY columns.
                drPatient = Main.DM.Patient.GetRowById1(IdPatient)
                drIns = Main.DM.Patient.GetRowById2(IdPatient)

                dr = Tables("DATA").NewRow
                dr("FILEDATE") = CDate(dvA("DATE")).ToString("MM/dd/yy")
                dr("PAN") = drPatient("PAN")
                dr("PATIENT") = Main.DM.Patient.GetFullName(drPatient)
                dr("DOS") = "Floating"
                dr("PAYER") = "Patient"
                dr("TRANSACTION") = "Credit"
                dr("AMOUNT") = CDec(dvA("AMOUNT")).ToString("#0.00")
                ' This SORT key is built differently from the payment rows' key. The names are not
                ' trimmed, there is no space after the comma, and the MM/dd/yy date is appended,
                ' so one patient's credits order by that date text, month first.
                dr("SORT") = CStr(drPatient("LASTNAME")) & "," & CStr(drPatient("FIRSTNAME")) & CDate(dvA("DATE")).ToString("MM/dd/yy")
                ' For checks, CHECKNO is appended straight from the copay row, trimmed, without
                ' the "CREDIT APPLIED" test used for payments.
                dr("TYPE") = Main.GetPMTypeName(CInt(dvA("IDPMTYPE")))
                If CInt(dvA("IDPMTYPE")) = Main.CN_CHECK_2 Then
                    If Not dvA("CHECKNO").ToString.Trim = "" Then
                        dr("TYPE") = dr("TYPE").ToString & " #" & dvA("CHECKNO").ToString.Trim
                    End If
                End If
                ' Credits raise CreditRecvd, which enters GRANDTOTAL, and the payment-method
                ' buckets below, but never PaidAmount.
                CreditRecvd += CDec(dvA("AMOUNT"))

                dr("ID") = 1
                Tables("DATA").Rows.Add(dr)
                Select Case CInt(dvA("IDPMTYPE"))
                    Case Main.CN_CASH_1
                        Provider.Fin.PaidPMCash += CDec(dvA("AMOUNT"))
                    Case Main.CN_CHECK_2
                        Provider.Fin.PaidPMCheck += CDec(dvA("AMOUNT"))
                    Case Main.CN_CREDITCARD_3
                        Provider.Fin.PaidPMCreditCard += CDec(dvA("AMOUNT"))
                    Case Main.CN_EFT_4
                        Provider.Fin.PaidPMEFT += CDec(dvA("AMOUNT"))
                    Case Else
                        Provider.Fin.PaidPMEFT += CDec(dvA("AMOUNT"))
                End Select
            Next

            ' DATA is replaced by the copy Main.DM.GetSortedDataTable returns for the SORT key.
            ' The old table is removed first, so the collection no longer holds it when the new
            ' table is added.
            Dim dt As DataTable = Tables("DATA")
            Tables.Remove("DATA")
            Tables.Add(Main.DM.GetSortedDataTable(dt, "[SORT]"))

            ' CAPTION has the single row made in CreateTables, so Rows(0) exists and is
            ' overwritten in place; PRINTDATE is not set by this method.
            Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
            Tables("CAPTION").Rows(0)("TITLE") = "Payments and Adjustments"
            ' The period is shown as MM/dd/yyyy - MM/dd/yyyy from ReportFrom and ReportTo, the
            ' same text in both date modes.
            Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")
            ' A provider id equal to C_ID_EMPTY labels the report for all providers. Otherwise the
            ' first, middle, last name and title are joined by single spaces, and the middle name
            ' is left out when empty so no double space appears.
            If ProviderId = Main.C_ID_EMPTY Then
                Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Providers"
            Else
                If Provider.MiddleName.Length > 0 Then
                    Tables("CAPTION").Rows(0)("SUBTITLE2") = Provider.FirstName & " " & Provider.MiddleName & _
                        " " & Provider.LastName & " " & Provider.Title
                Else
                    Tables("CAPTION").Rows(0)("SUBTITLE2") = Provider.FirstName & " " & Provider.LastName & " " & Provider.Title
                End If
            End If
            Tables("CAPTION").Rows(0)("ID") = 1

            'Calculates totals
            PaidAmount = PaidAmount
            ' Period totals straight from the database for this provider, with group and facility
            ' ids passed as 0. CalcTotals returns Nothing when its first query fails, and reading
            ' tot's fields then throws into the Catch.
            Dim tot As Totals = CalcTotals(oParams.ReportFrom, oParams.ReportTo, _
                                           ProviderId, 0, 0, oParams.IsFileDate)

            ' The TOTALS row mixes two sources. PAID, PAIDCOPAY, PAIDCREDIT and PAIDCREDITCOPAY
            ' are this method's own sums over the listed rows. Deductible, adjustment, refund and
            ' credit received come from CalcTotals, which applies no REFUND/PNBTYPE filter and
            ' skips credit-linked rows.
            dr = Tables("TOTALS").NewRow
            dr("PAID") = PaidAmount
            dr("PAIDCOPAY") = PaidAmountCreditApplied
            dr("PAIDCREDIT") = Credit
            dr("PAIDCREDITCOPAY") = CoPayRefund
            dr("PAIDDEDUCTIBLE") = tot.PaidDeductible
            dr("ADJUSTMENT") = tot.Adjusted
            dr("REFUND") = tot.Refund
            dr("CREDITRCVD") = tot.CreditReceived
            ' GRANDTOTAL = PaidAmount + CreditRecvd − tot.Refund. CalcTotals subtracts refund
            ' amounts, so with no copay refunds, a refund AMOUNT of 50 makes tot.Refund −50 and
            ' gives 500 + 100 − (−50) = 650. CreditRecvd and tot.CreditReceived both sum
            ' COPAY.AMOUNT under the same provider filter and range.
            dr("GRANDTOTAL") = (PaidAmount + CreditRecvd) - tot.Refund
            dr("ID") = 1

            ' Provider.Fin gets the same figures as the TOTALS row plus SalesTax. CoPayRefund is
            ' written to both PaidCreditCopay and CreditAppliedCoPay, and Credit to
            ' CreditAppliedPayments.
            Provider.Fin.Paid = PaidAmount
            Provider.Fin.PaidCredit = PaidAmountCreditApplied
            Provider.Fin.CreditReceived = tot.CreditReceived
            Provider.Fin.PaidCreditCopay = CoPayRefund
            Provider.Fin.PaidDeductible = tot.PaidDeductible
            Provider.Fin.Adjustment = tot.Adjusted
            Provider.Fin.Refund = tot.Refund
            Provider.Fin.SalesTax = SubTotal
            Provider.Fin.CreditAppliedPayments = Credit
            Provider.Fin.CreditAppliedCoPay = CoPayRefund
            Tables("TOTALS").Rows.Add(dr)
            dr = Nothing
            ' A YTD row is created and added on every run. When IsIncludeYTD is False only ISYTD
            ' and ID are set, and ISYTD records whether the other columns were filled.
            dr = Tables("YTD").NewRow

            If oParams.IsIncludeYTD Then
                ' Year-to-date figures run from Params.YTD to the report's end date through the
                ' same CalcTotals path, so they keep the period's date mode and entity filter.
                ' Unlike the TOTALS row, every YTD column comes from CalcTotals. PAIDCOPAY and
                ' PAIDCREDITCOPAY both receive totYTD.PaidCoPay.
                Dim totYTD As Totals = CalcTotals(Params.YTD, oParams.ReportTo, ProviderId, 0, 0, oParams.IsFileDate)
                dr("PAID") = totYTD.Paid
                dr("PAIDCOPAY") = totYTD.PaidCoPay
                dr("PAIDCREDIT") = totYTD.PaidCredit
                dr("PAIDCREDITCOPAY") = totYTD.PaidCoPay
                dr("PAIDDEDUCTIBLE") = totYTD.PaidDeductible
                dr("ADJUSTMENT") = totYTD.Adjusted
                dr("REFUND") = totYTD.Refund
                dr("CREDITRCVD") = totYTD.CreditReceived
                dr("GRANDTOTAL") = totYTD.GrandTotal
                Provider.FinYTD.Paid = totYTD.Paid
                ' FinYTD.PaidCredit takes totYTD.PaidCoPay. The method buckets, SalesTax and
                ' PaidCreditCopay of FinYTD are not assigned here and keep what the new drFin
                ' held.
                Provider.FinYTD.PaidCredit = totYTD.PaidCoPay
                Provider.FinYTD.CreditReceived = totYTD.CreditReceived
                Provider.FinYTD.PaidDeductible = totYTD.PaidDeductible
                Provider.FinYTD.Adjustment = totYTD.Adjusted
                Provider.FinYTD.Refund = totYTD.Refund
                Provider.FinYTD.GrandTotal = totYTD.GrandTotal
                Provider.FinYTD.CreditAppliedCoPay = totYTD.CreditAppliedCoPay
                Provider.FinYTD.CreditAppliedPayments = totYTD.CreditAppliedPayments

            End If
            ' Stored as Boolean in the one typed column of YTD; the row is added even when the YTD
            ' figures were skipped.
            dr("ISYTD") = oParams.IsIncludeYTD
            dr("ID") = 1
            Tables("YTD").Rows.Add(dr)
            dr = Nothing
            Return True
        Catch ex As Exception
            ' Any exception in the steps above ends here. The full exception text is shown and
            ' False returned, and the tables keep whatever rows were added before the failure.
            Main.WaitDelete()
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow as LoadProviderData, but it selects by the patient's group (PATIENT2.IDPATGROUP)
    ''' instead of the claim's rendering provider and fills PatGroup.Fin and FinYTD.
    ''' Params.ReportSelectBy must be PatGroups for CalcTotals to filter by the group id passed to
    ''' it. It returns False on a Nothing main query, on an empty single-group run, or after showing
    ''' a caught exception.
    ''' </summary>
    Public Function LoadPatGroupData(ByRef oParams As RptPayments.RptParams, ByVal PatGroup As arPatGroups.drPatGroup) As Boolean
        ' Set before CalcTotals is reached, since that method reads ReportSelectBy and YTD only
        ' from this field.
        Params = oParams
        Dim dvPaymentsGroup, dvCopay, dvInsur, dvClaimsDet As DataView
        Dim dvPatient1, dr, drPatient, drIns, drDetail As DataRow
        Dim dvA As DataRowView
        Dim CoPayRefund As Decimal
        Dim Credit As Decimal
        Dim CreditRecvd As Decimal
        Dim PatGroupId As Integer
        Dim temp, SubTotal As Decimal
        Dim PaidAmount, PaidAmountCreditApplied As Decimal
        CoPayRefund = 0 : PatGroupId = PatGroup.Id
        PaidAmountCreditApplied = 0 : Credit = 0 : PaidAmount = 0 : CreditRecvd = 0
        ' New drFin objects so the group's method buckets hold only this run's sums.
        PatGroup.Fin = New drFin
        PatGroup.FinYTD = New drFin
        Try
            ' Group membership is read from the patient record joined to each claim, so claims
            ' follow the group the patient belongs to at the time the report runs.
            If oParams.IsFileDate Then
                ' Ordering by positions 2,4,3,15 desc means PNBDATE, LASTNAME, FIRSTNAME, then
                ' IIIDINSUR descending. It only sets the order rows are added in, because DATA is
                ' re-sorted on SORT later.
                dvPaymentsGroup = Main.DM.GetData("select PAYNADJ.REFUND, PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, " & _
                                                 "PATIENT1.LASTNAME, PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.PNBTYPE2, " & _
                                                 "PAYNADJ.IDPMTYPE, PATIENT1.PAN, PAYNADJ.IDCLAIMS, PAYNADJ.AMOUNT, " & _
                                                 "PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR," & _
                                                 "TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR, " & _
                                                 "PAYTYPE.NAME as TYPE, PAYNADJ.IDCOPAY, CLAIMS.DOS, " & _
                                                 "CLAIMS.FILEDATE, PAYNADJ.IDPAYTYPE, PAYNADJ.CHECKNO " & _
                                                 "from PAYNADJ join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS " & _
                                                 "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                                 "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                 "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID " & _
                                                 "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID " & _
                                                 "left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID " & _
                                                 "left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID " & _
                                                 "and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                                 "left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE " & _
                                                 "where PATIENT2.IDPATGROUP=" & PatGroupId.ToString & _
                                                 " and PAYNADJ.PNBDATE between " & Main.DtoC(oParams.ReportFrom) & _
                                                 " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                                 "(PAYNADJ.REFUND or PAYNADJ.PNBTYPE in " & _
                                                 "(1,3,5,6,9)) " & _
                                                 " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20 " & _
                                                 " order by 2,4,3, 15 desc ")

                'Query to get total tax
                dvClaimsDet = Main.DM.GetData("SELECT TRANSACT.IDPROCCODE, TRANSACT.UNITSCHARG,TRANSACT.UNITSDAYS, PROCCODE.CODE, PROCCODE.ISTAX, PROCCODE.TAX FROM TRANSACT INNER JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE INNER JOIN ( " & _
                                                    "select PAYNADJ.IDCLAIMS from PATIENT2 INNER JOIN PAYNADJ ON PAYNADJ.IDPATIENT=PATIENT2.ID WHERE PATIENT2.IDPATGROUP=" & PatGroupId.ToString & " AND (PAYNADJ.REFUND OR PAYNADJ.PNBTYPE IN (1,3,5,6,9)) AND PAYNADJ.PNBDATE BETWEEN " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & "group  by PAYNADJ.IDCLAIMS )" & _
                                                    " C ON C.IDCLAIMS = TRANSACT.IDCLAIMS ")
            Else
                ' Date-of-service form of the group query above: identical apart from testing the
                ' range against CLAIMS.DOS.
                dvPaymentsGroup = Main.DM.GetData("select PAYNADJ.REFUND, PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, " & _
                                                 "PATIENT1.LASTNAME, PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.PNBTYPE2, " & _
                                                 "PAYNADJ.IDPMTYPE, PATIENT1.PAN, PAYNADJ.IDCLAIMS, PAYNADJ.AMOUNT, " & _
                                                 "PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR," & _
                                                 "TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR, " & _
                                                 "PAYTYPE.NAME as TYPE, PAYNADJ.IDCOPAY, CLAIMS.DOS, " & _
                                                 "CLAIMS.FILEDATE, PAYNADJ.IDPAYTYPE, PAYNADJ.CHECKNO " & _
                                                 "from PAYNADJ join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS " & _
                                                 "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                                 "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                 "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID " & _
                                                 "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID " & _
                                                 "left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID " & _
                                                 "left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID " & _
                                                 "and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                                 "left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE " & _
                                                 "where PATIENT2.IDPATGROUP=" & PatGroupId.ToString & _
                                                 " and CLAIMS.DOS between " & Main.DtoC(oParams.ReportFrom) & _
                                                 " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                                 "(PAYNADJ.REFUND or PAYNADJ.PNBTYPE in " & _
                                                 "(1,3,5,6,9)) " & _
                                                 " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20" & _
                                                 " order by 2,4,3, 15 desc ")

                'Query to get total tax
                dvClaimsDet = Main.DM.GetData("SELECT TRANSACT.IDPROCCODE, TRANSACT.UNITSCHARG,TRANSACT.UNITSDAYS, PROCCODE.CODE, PROCCODE.ISTAX, PROCCODE.TAX FROM TRANSACT INNER JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE INNER JOIN ( " & _
                                                    "select PAYNADJ.IDCLAIMS from PATIENT2  INNER JOIN PAYNADJ ON PAYNADJ.IDPATIENT=PATIENT2.ID  INNER JOIN CLAIMS ON CLAIMS.ID=PAYNADJ.IDCLAIMS WHERE PATIENT2.IDPATGROUP=" & PatGroupId.ToString & " AND (PAYNADJ.REFUND OR PAYNADJ.PNBTYPE IN (1,3,5,6,9)) AND CLAIMS.DOS BETWEEN " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & "group  by PAYNADJ.IDCLAIMS )" & _
                                                    " C ON C.IDCLAIMS = TRANSACT.IDCLAIMS ")
            End If

            ' As in the provider loader, only a missing main view returns False without a message.
            If dvPaymentsGroup Is Nothing Then Return False
            ' Copay credits dated in the range for patients whose PATIENT2.IDPATGROUP is this
            ' group, the same patient link the main query uses.
            dvCopay = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, " & _
                                      "COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID, COPAY.IDPMTYPE , COPAY.CHECKNO " & _
                                      "from COPAY, PATIENT2 " & _
                                      "where COPAY.DATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & "  and " & _
                                      "PATIENT2.IDPATGROUP=" & PatGroupId.ToString & " and " & _
                                      "PATIENT2.ID=COPAY.IDPATIENT " & _
                                      "order by COPAY.IDPATIENT ")

            ' Loaded once per run for GetCode's insurer id to CODE lookups in the loop below.
            dvInsur = Main.DM.GetData("select * from INSUR")

            ' With IsAllPatGroups set, an empty group is not stopped and still gets caption,
            ' TOTALS and YTD rows with zero local sums.
            If Not oParams.IsAllPatGroups AndAlso (dvPaymentsGroup.Count = 0 And dvCopay.Count = 0) Then
                Main.WaitDelete()
                MsgBox("There is no data to print for Patients Group: " & PatGroup.FullName)
                Return False
            End If

            'Calculate Tax
            SubTotal = 0
            ' Same tax rule as the provider loader: UNITSCHARG × TAX/100 for taxable lines. Here,
            ' though, the claims are found through PAYNADJ.IDPATIENT joined to PATIENT2, not
            ' through the claim's own patient.
            For Each drDetail In dvClaimsDet.Table.Rows
                If CBool(drDetail("ISTAX")) Then
                    temp = CDec(drDetail("TAX")) / 100
                    If Not temp = 0 Then
                        SubTotal += CDec(drDetail("UNITSCHARG")) * temp
                    End If
                End If
            Next

            'Calculates the payments that are not files yet 
            For Each dvPatient1 In dvPaymentsGroup.Table.Rows
                ' Marks credit-linked rows (IDCOPAY > 0), which feed Credit or CoPayRefund rather
                ' than the received sums.
                Dim bCopay As Boolean = False
                dr = Tables("DATA").NewRow
                ' Detail rows are built exactly as in LoadProviderData; only the Fin object that
                ' receives the method buckets differs.
                dr("FILEDATE") = CDate(dvPatient1("PNBDATE")).ToString("MM/dd/yy")
                dr("PAN") = dvPatient1("PAN")
                dr("PATIENT") = CStr(dvPatient1("LASTNAME")).Trim & ", " & CStr(dvPatient1("FIRSTNAME")).Trim
                dr("SORT") = CStr(dvPatient1("LASTNAME")).Trim & ", " & CStr(dvPatient1("FIRSTNAME")).Trim
                If CInt(dvPatient1("IDCOPAY")) > 0 Then
                    dr("DOS") = CDate(dvPatient1("DOS")).ToString("MM/dd/yy")
                Else
                    dr("DOS") = CDate(dvPatient1("DOS")).ToString("MM/dd/yy")
                End If
                Dim Temp1 As Integer
                ' Payer text by PNBTYPE2, with Er094 reported and PAYER left unset for any code
                ' outside the six handled.
                Select Case CInt(dvPatient1("PNBTYPE2"))
                    Case Main.CN_PRIMARY_1
                        If Not TypeOf dvPatient1("PIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("PIIDINSUR")))
                        Else
                            ' Temp1 is 0 here as well, so a missing insurer slot gives the code of
                            ' INSUR id 0, or "".
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_SECONDARY_2
                        If Not TypeOf dvPatient1("SIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("SIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_TERTIARY_6
                        If Not TypeOf dvPatient1("TIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("TIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_INDEPENDENT_7
                        If Not TypeOf dvPatient1("IIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("IIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_PATIENT_3
                        dr("PAYER") = "Patient"
                    Case Main.CN_LAWYER_4
                        dr("PAYER") = "Lawyer"
                    Case Else
                        Main.mse("Er094")
                End Select
                ' Placeholder zero, kept only if the row falls into Case Else below.
                If CInt(dvPatient1("IDCOPAY")) > 0 Then
                    dr("AMOUNT") = 0
                    bCopay = True
                End If
                ' The same type switch as the provider loader; only the payment, copay,
                ' deductible-billed and deductible-payment branches add to sums.
                Select Case CInt(dvPatient1("PNBTYPE"))
                    Case Main.CN_PAYMENT_1
                        dr("TRANSACTION") = "Payment"
                        dr("TYPE") = Main.GetPMTypeName(dvPatient1)
                        If CInt(dvPatient1("IDPMTYPE")) = Main.CN_CHECK_2 Then
                            If Not dr("TYPE").ToString.Trim.ToUpper = "CREDIT APPLIED" Then
                                If Not dvPatient1("CHECKNO").ToString.Trim = "" Then
                                    dr("TYPE") = dr("TYPE").ToString & " #" & Main.GetCheckNo(dvPatient1)
                                End If
                            End If
                        End If
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Credit-linked payments go to Credit; the others go to PaidAmount and the
                        ' group's method bucket, with unknown methods counted as EFT.
                        If bCopay Then
                            Credit += CDec(dvPatient1("AMOUNT"))
                        Else
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    PatGroup.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    PatGroup.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    PatGroup.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    PatGroup.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    PatGroup.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    Case Main.CN_BILLED_2
                        dr("TRANSACTION") = ""
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_ADJUSTMENTS_3
                        dr("TRANSACTION") = "Adjustment"
                        ' Falls back to Main.DM.GetPayType by IDPAYTYPE when the PAYTYPE join left
                        ' TYPE empty.
                        If TypeOf dvPatient1("TYPE") Is DBNull Then
                            dr("TYPE") = Main.DM.GetPayType(CInt(dvPatient1("IDPAYTYPE"))).Trim
                        Else
                            dr("TYPE") = CStr(dvPatient1("TYPE"))
                        End If
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_REFUND_4
                        dr("TRANSACTION") = "Refund"
                        dr("TYPE") = ""
                        ' Negated for display only; refund totals for the group come from
                        ' CalcTotals.
                        dr("AMOUNT") = (-CDec(dvPatient1("AMOUNT"))).ToString("#0.00")

                    Case Main.CN_COPAY_5
                        dr("TRANSACTION") = "Co-Pay"
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        dr("TYPE") = Main.GetPMTypeName(dvPatient1)
                        ' Direct copays count in both PaidAmountCreditApplied and PaidAmount;
                        ' credit-linked ones only in CoPayRefund.
                        If bCopay Then
                            CoPayRefund += CDec(dvPatient1("AMOUNT"))
                        Else
                            PaidAmountCreditApplied += CDec(dvPatient1("AMOUNT"))
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    PatGroup.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    PatGroup.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    PatGroup.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    PatGroup.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    PatGroup.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    Case Main.CN_DEDUCTIBLE_BILLED_6
                        dr("TRANSACTION") = ""
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Counted as received with no method bucket, credit-linked or not.
                        PaidAmount += CDec(dvPatient1("AMOUNT"))
                    Case Main.CN_DOCUMENT_7
                        dr("TRANSACTION") = "Documents"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_REASSIGN_8
                        dr("TRANSACTION") = "Reassign"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_DEDUCTIBLE_PAYMENT_9
                        dr("TRANSACTION") = "Deduc-Pay"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Deductible payments count toward PaidAmount and buckets only when not
                        ' credit-linked.
                        If Not bCopay Then
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    PatGroup.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    PatGroup.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    PatGroup.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    PatGroup.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    PatGroup.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    Case Main.CN_PAT_RESPONSIBILITY_10
                        dr("TRANSACTION") = "Pat Response"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_INTEREST_RATE_11
                        dr("TRANSACTION") = "Int. Rate"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_FILING_FEE_12
                        dr("TRANSACTION") = "Filing Fee"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Else
                        ' Unknown type reports Er209; the row is added anyway.
                        Main.mse("Er209")
                End Select
                dr("ID") = 1
                Tables("DATA").Rows.Add(dr)
                dr = Nothing
            Next

            'Calculates the copayments
            For iCounter As Integer = 0 To dvCopay.Count - 1
                ' Each group copay credit becomes a "Credit" row dated by the copay date and shown
                ' with a "Floating" DOS.
                dvA = dvCopay.Item(iCounter)
                Dim IdPatient As Integer = CInt(dvA("IDPATIENT"))
                drPatient = Main.DM.Patient.GetRowById1(IdPatient)
                drIns = Main.DM.Patient.GetRowById2(IdPatient)

                dr = Tables("DATA").NewRow
                dr("FILEDATE") = CDate(dvA("DATE")).ToString("MM/dd/yy")
                dr("PAN") = drPatient("PAN")
                dr("PATIENT") = Main.DM.Patient.GetFullName(drPatient)
                dr("DOS") = "Floating"
                dr("PAYER") = "Patient"
                dr("TRANSACTION") = "Credit"
                dr("AMOUNT") = CDec(dvA("AMOUNT")).ToString("#0.00")
                ' Same untrimmed "LAST,FIRST" plus date key as in the provider loader, which
                ' differs in form from the payment rows' key.
                dr("SORT") = CStr(drPatient("LASTNAME")) & "," & CStr(drPatient("FIRSTNAME")) & CDate(dvA("DATE")).ToString("MM/dd/yy")
                dr("TYPE") = Main.GetPMTypeName(CInt(dvA("IDPMTYPE")))
                If CInt(dvA("IDPMTYPE")) = Main.CN_CHECK_2 Then
                    If Not dvA("CHECKNO").ToString.Trim = "" Then
                        dr("TYPE") = dr("TYPE").ToString & " #" & dvA("CHECKNO").ToString.Trim
                    End If
                End If
                ' Credits raise CreditRecvd and the method buckets, never PaidAmount.
                CreditRecvd += CDec(dvA("AMOUNT"))

                dr("ID") = 1
                Tables("DATA").Rows.Add(dr)
                Select Case CInt(dvA("IDPMTYPE"))
                    Case Main.CN_CASH_1
                        PatGroup.Fin.PaidPMCash += CDec(dvA("AMOUNT"))
                    Case Main.CN_CHECK_2
                        PatGroup.Fin.PaidPMCheck += CDec(dvA("AMOUNT"))
                    Case Main.CN_CREDITCARD_3
                        PatGroup.Fin.PaidPMCreditCard += CDec(dvA("AMOUNT"))
                    Case Main.CN_EFT_4
                        PatGroup.Fin.PaidPMEFT += CDec(dvA("AMOUNT"))
                    Case Else
                        PatGroup.Fin.PaidPMEFT += CDec(dvA("AMOUNT"))
                End Select
            Next

            ' Swaps DATA for its copy sorted on SORT, removing the old table first so it is out of
            ' the collection when the result is added.
            Dim dt As DataTable = Tables("DATA")
            Tables.Remove("DATA")
            Tables.Add(Main.DM.GetSortedDataTable(dt, "[SORT]"))

            Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
            Tables("CAPTION").Rows(0)("TITLE") = "Payments and Adjustments"
            Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")
            ' C_ID_EMPTY as group id labels the report for all groups; otherwise the group's
            ' FullName is printed.
            If PatGroupId = Main.C_ID_EMPTY Then
                Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Patient Groups"
            Else
                Tables("CAPTION").Rows(0)("SUBTITLE2") = PatGroup.FullName
            End If
            Tables("CAPTION").Rows(0)("ID") = 1

            'Calculates totals
            PaidAmount = PaidAmount
            ' Totals for the group: provider and facility ids are 0, and the group id is used only
            ' when ReportSelectBy is PatGroups.
            Dim tot As Totals = CalcTotals(oParams.ReportFrom, oParams.ReportTo, _
                                           0, PatGroupId, 0, oParams.IsFileDate)

            dr = Tables("TOTALS").NewRow
            dr("PAID") = PaidAmount
            dr("PAIDCOPAY") = PaidAmountCreditApplied
            dr("PAIDCREDIT") = Credit
            dr("PAIDCREDITCOPAY") = CoPayRefund
            dr("PAIDDEDUCTIBLE") = tot.PaidDeductible
            dr("ADJUSTMENT") = tot.Adjusted
            dr("REFUND") = tot.Refund
            dr("CREDITRCVD") = tot.CreditReceived
            ' Same formula as the provider loader: received amounts plus credits taken, minus
            ' CalcTotals's signed refund sum.
            dr("GRANDTOTAL") = (PaidAmount + CreditRecvd) - tot.Refund
            dr("ID") = 1

            ' PatGroup.Fin gets the TOTALS figures plus SalesTax from the tax loop.
            PatGroup.Fin.Paid = PaidAmount
            PatGroup.Fin.PaidCredit = PaidAmountCreditApplied
            PatGroup.Fin.CreditReceived = tot.CreditReceived
            PatGroup.Fin.PaidCreditCopay = CoPayRefund
            PatGroup.Fin.PaidDeductible = tot.PaidDeductible
            PatGroup.Fin.Adjustment = tot.Adjusted
            PatGroup.Fin.Refund = tot.Refund
            PatGroup.Fin.SalesTax = SubTotal
            PatGroup.Fin.CreditAppliedPayments = Credit
            PatGroup.Fin.CreditAppliedCoPay = CoPayRefund

            Tables("TOTALS").Rows.Add(dr)
            dr = Nothing
            ' The YTD row is added whether or not YTD figures are included; ISYTD says which.
            dr = Tables("YTD").NewRow

            If oParams.IsIncludeYTD Then
                ' YTD totals from Params.YTD to ReportTo with the same group filter and date mode.
                Dim totYTD As Totals = CalcTotals(Params.YTD, oParams.ReportTo, 0, PatGroupId, 0, oParams.IsFileDate)
                dr("PAID") = totYTD.Paid
                dr("PAIDCOPAY") = totYTD.PaidCoPay
                dr("PAIDCREDIT") = totYTD.PaidCredit
                dr("PAIDCREDITCOPAY") = totYTD.PaidCoPay
                dr("PAIDDEDUCTIBLE") = totYTD.PaidDeductible
                dr("ADJUSTMENT") = totYTD.Adjusted
                dr("REFUND") = totYTD.Refund
                dr("CREDITRCVD") = totYTD.CreditReceived
                dr("GRANDTOTAL") = totYTD.GrandTotal
                PatGroup.FinYTD.Paid = totYTD.Paid
                ' As for providers, FinYTD.PaidCredit takes totYTD.PaidCoPay.
                PatGroup.FinYTD.PaidCredit = totYTD.PaidCoPay
                PatGroup.FinYTD.CreditReceived = totYTD.CreditReceived
                PatGroup.FinYTD.PaidDeductible = totYTD.PaidDeductible
                PatGroup.FinYTD.Adjustment = totYTD.Adjusted
                PatGroup.FinYTD.Refund = totYTD.Refund
                PatGroup.FinYTD.GrandTotal = totYTD.GrandTotal
                PatGroup.FinYTD.CreditAppliedCoPay = totYTD.CreditAppliedCoPay
                PatGroup.FinYTD.CreditAppliedPayments = totYTD.CreditAppliedPayments
            End If
            dr("ISYTD") = oParams.IsIncludeYTD
            dr("ID") = 1
            Tables("YTD").Rows.Add(dr)
            dr = Nothing
            Return True
        Catch ex As Exception
            ' Shows the caught exception and returns False; rows added before the failure stay in
            ' the tables.
            Main.WaitDelete()
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the other two loaders for claims whose CLAIMS.IDFACILITY is this facility,
    ''' filling Facility.Fin and FinYTD. Params.ReportSelectBy must be something other than
    ''' Providers or PatGroups for CalcTotals to use the facility id. Unlike the others, its TOTALS
    ''' row and Fin take credit received from the local copay sum.
    ''' </summary>
    Public Function LoadFacilityData(ByRef oParams As RptPayments.RptParams, ByVal Facility As arFacilities.drFacility) As Boolean
        ' Needed before CalcTotals, which reads the selection mode and YTD start from Params.
        Params = oParams
        Dim dvPaymentsFacility, dvCopay, dvInsur, dvClaimsDet As DataView
        Dim dvPatient1, dr, drPatient, drIns, drDetail As DataRow
        Dim dvA As DataRowView
        Dim CoPayRefund As Decimal
        Dim Credit As Decimal
        Dim CreditRecvd As Decimal
        Dim FacilityId As Integer
        Dim temp, SubTotal As Decimal
        Dim PaidAmount, PaidAmountCreditApplied As Decimal
        CoPayRefund = 0 : FacilityId = Facility.Id
        PaidAmountCreditApplied = 0 : Credit = 0 : PaidAmount = 0 : CreditRecvd = 0
        ' Fresh drFin objects for this run's facility sums.
        Facility.Fin = New drFin
        Facility.FinYTD = New drFin
        Try
            ' Posting date when IsFileDate is True, date of service otherwise, applied to both the
            ' main and the tax query.
            If oParams.IsFileDate Then
                ' One row per qualifying PAYNADJ record on claims at this facility, with the same
                ' columns and type filter as the other loaders and the same 2,4,3,15 desc ordering
                ' before the re-sort.
                dvPaymentsFacility = Main.DM.GetData("select PAYNADJ.REFUND, PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, " & _
                                                 "PATIENT1.LASTNAME, PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.PNBTYPE2, " & _
                                                 "PAYNADJ.IDPMTYPE, PATIENT1.PAN, PAYNADJ.IDCLAIMS, PAYNADJ.AMOUNT, " & _
                                                 "PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR," & _
                                                 "TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR, " & _
                                                 "PAYTYPE.NAME as TYPE, PAYNADJ.IDCOPAY, CLAIMS.DOS, " & _
                                                 "CLAIMS.FILEDATE, PAYNADJ.IDPAYTYPE, PAYNADJ.CHECKNO " & _
                                                 "from PAYNADJ join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS " & _
                                                 "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                                 "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                 "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID " & _
                                                 "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID " & _
                                                 "left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID " & _
                                                 "left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID " & _
                                                 "and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                                 "left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE " & _
                                                 "where CLAIMS.IDFACILITY=" & FacilityId.ToString & _
                                                 " and PAYNADJ.PNBDATE between " & Main.DtoC(oParams.ReportFrom) & _
                                                 " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                                 "(PAYNADJ.REFUND or PAYNADJ.PNBTYPE in " & _
                                                 "(1,3,5,6,9)) " & _
                                                 " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20" & _
                                                 " order by 2,4,3, 15 desc ")


                'Query to get total tax
                dvClaimsDet = Main.DM.GetData("SELECT TRANSACT.IDPROCCODE, TRANSACT.UNITSCHARG,TRANSACT.UNITSDAYS, PROCCODE.CODE, PROCCODE.ISTAX, PROCCODE.TAX FROM TRANSACT INNER JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE INNER JOIN ( " & _
                                                    "select PAYNADJ.IDCLAIMS from CLAIMS  INNER JOIN PAYNADJ ON PAYNADJ.IDCLAIMS = CLAIMS.ID  WHERE CLAIMS.IDFACILITY=" & FacilityId.ToString & " AND (PAYNADJ.REFUND OR PAYNADJ.PNBTYPE IN (1,3,5,6,9)) AND PAYNADJ.PNBDATE BETWEEN " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & "group  by PAYNADJ.IDCLAIMS )" & _
                                                    " C ON C.IDCLAIMS = TRANSACT.IDCLAIMS ")
            Else
                ' Date-of-service form of the facility query, with the range tested against
                ' CLAIMS.DOS.
                dvPaymentsFacility = Main.DM.GetData("select PAYNADJ.REFUND, PAYNADJ.PNBDATE, PATIENT1.FIRSTNAME, " & _
                                                 "PATIENT1.LASTNAME, PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.PNBTYPE2, " & _
                                                 "PAYNADJ.IDPMTYPE, PATIENT1.PAN, PAYNADJ.IDCLAIMS, PAYNADJ.AMOUNT, " & _
                                                 "PINS.IDINSUR AS PIIDINSUR, SINS.IDINSUR AS SIIDINSUR," & _
                                                 "TINS.IDINSUR AS TIIDINSUR, IINS.IDINSUR AS IIIDINSUR, " & _
                                                 "PAYTYPE.NAME as TYPE, PAYNADJ.IDCOPAY, CLAIMS.DOS, " & _
                                                 "CLAIMS.FILEDATE, PAYNADJ.IDPAYTYPE, PAYNADJ.CHECKNO " & _
                                                 "from PAYNADJ join CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS " & _
                                                 "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                                 "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                 "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID " & _
                                                 "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID " & _
                                                 "left join INSURDETAILS TINS on CLAIMS.IDINSURTER=TINS.ID " & _
                                                 "left join INSURDETAILS IINS on CLAIMS.IDINSURDET=IINS.ID " & _
                                                 "and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                                 "left join PAYTYPE on PAYTYPE.ID=PAYNADJ.IDPAYTYPE " & _
                                                 "where CLAIMS.IDFACILITY=" & FacilityId.ToString & _
                                                 " and CLAIMS.DOS between " & Main.DtoC(oParams.ReportFrom) & _
                                                 " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                                 "(PAYNADJ.REFUND or PAYNADJ.PNBTYPE in " & _
                                                 "(1,3,5,6,9)) " & _
                                                 " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20" & _
                                                 " order by 2,4,3, 15 desc ")

                'Query to get total tax
                dvClaimsDet = Main.DM.GetData("SELECT TRANSACT.IDPROCCODE, TRANSACT.UNITSCHARG,TRANSACT.UNITSDAYS, PROCCODE.CODE, PROCCODE.ISTAX, PROCCODE.TAX FROM TRANSACT INNER JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE INNER JOIN ( " & _
                                                    "select PAYNADJ.IDCLAIMS from CLAIMS  INNER JOIN PAYNADJ ON PAYNADJ.IDCLAIMS = CLAIMS.ID WHERE CLAIMS.IDFACILITY=" & FacilityId.ToString & " AND (PAYNADJ.REFUND OR PAYNADJ.PNBTYPE IN (1,3,5,6,9)) AND CLAIMS.DOS BETWEEN " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & "group  by PAYNADJ.IDCLAIMS )" & _
                                                    " C ON C.IDCLAIMS = TRANSACT.IDCLAIMS ")

            End If

            ' A missing main view ends the run with False and no message.
            If dvPaymentsFacility Is Nothing Then Return False
            ' Copay credits in the range for any patient who has at least one claim at this
            ' facility, whatever that claim's date. The IN subquery means a patient with many such
            ' claims still contributes each credit once.
            dvCopay = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, " & _
                                      "COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID, COPAY.IDPMTYPE, COPAY.CHECKNO " & _
                                      "from COPAY " & _
                                      "where COPAY.DATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & " and " & _
                                      "COPAY.IDPATIENT in ( select CLAIMS.IDPATIENT from CLAIMS WHERE CLAIMS.IDFACILITY=" & FacilityId.ToString & ") order by COPAY.IDPATIENT ")


            dvInsur = Main.DM.GetData("select * from INSUR")

            ' With IsAllFacilities set, an empty facility still gets caption, TOTALS and YTD rows.
            If Not oParams.IsAllFacilities AndAlso (dvPaymentsFacility.Count = 0 And dvCopay.Count = 0) Then
                Main.WaitDelete()
                MsgBox("There is no data to print for Facility: " & Facility.FullName)
                Return False
            End If

            'Calculates Tax
            SubTotal = 0
            ' Taxable lines add UNITSCHARG × TAX/100 to SubTotal (100 at TAX 6 adds 6), which ends
            ' up only in Facility.Fin.SalesTax.
            For Each drDetail In dvClaimsDet.Table.Rows
                If CBool(drDetail("ISTAX")) Then
                    temp = CDec(drDetail("TAX")) / 100
                    If Not temp = 0 Then
                        SubTotal += CDec(drDetail("UNITSCHARG")) * temp
                    End If
                End If
            Next

            'Calculates the payments that are not files yet 
            For Each dvPatient1 In dvPaymentsFacility.Table.Rows
                ' Credit-linked flag (IDCOPAY > 0), steering amounts to Credit or CoPayRefund
                ' instead of the received sums.
                Dim bCopay As Boolean = False
                dr = Tables("DATA").NewRow
                dr("FILEDATE") = CDate(dvPatient1("PNBDATE")).ToString("MM/dd/yy")
                dr("PAN") = dvPatient1("PAN")
                dr("PATIENT") = CStr(dvPatient1("LASTNAME")).Trim & ", " & CStr(dvPatient1("FIRSTNAME")).Trim
                dr("SORT") = CStr(dvPatient1("LASTNAME")).Trim & ", " & CStr(dvPatient1("FIRSTNAME")).Trim
                If CInt(dvPatient1("IDCOPAY")) > 0 Then
                    dr("DOS") = CDate(dvPatient1("DOS")).ToString("MM/dd/yy")
                Else
                    dr("DOS") = CDate(dvPatient1("DOS")).ToString("MM/dd/yy")
                End If
                Dim Temp1 As Integer
                ' Payer text by PNBTYPE2; Temp1 is 0, so a missing insurer slot looks up id 0.
                Select Case CInt(dvPatient1("PNBTYPE2"))
                    Case Main.CN_PRIMARY_1
                        If Not TypeOf dvPatient1("PIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("PIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_SECONDARY_2
                        If Not TypeOf dvPatient1("SIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("SIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_TERTIARY_6
                        If Not TypeOf dvPatient1("TIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("TIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_INDEPENDENT_7
                        If Not TypeOf dvPatient1("IIIDINSUR") Is DBNull Then
                            dr("PAYER") = GetCode(dvInsur, CInt(dvPatient1("IIIDINSUR")))
                        Else
                            dr("PAYER") = GetCode(dvInsur, Temp1)
                        End If
                    Case Main.CN_PATIENT_3
                        dr("PAYER") = "Patient"
                    Case Main.CN_LAWYER_4
                        dr("PAYER") = "Lawyer"
                    Case Else
                        Main.mse("Er094")
                End Select
                ' Placeholder zero that only Case Else rows keep.
                If CInt(dvPatient1("IDCOPAY")) > 0 Then
                    dr("AMOUNT") = 0
                    bCopay = True
                End If
                ' Same type switch and summing rules as the other loaders, with Facility.Fin
                ' receiving the method buckets.
                Select Case CInt(dvPatient1("PNBTYPE"))
                    Case Main.CN_PAYMENT_1
                        dr("TRANSACTION") = "Payment"
                        ' Here Main.GetPMTypeName gets the IDPMTYPE integer rather than the whole
                        ' row; the check-number suffix still comes from Main.GetCheckNo on the
                        ' row.
                        dr("TYPE") = Main.GetPMTypeName(CInt(dvPatient1("IDPMTYPE")))
                        If CInt(dvPatient1("IDPMTYPE")) = Main.CN_CHECK_2 Then
                            If Not dr("TYPE").ToString.Trim.ToUpper = "CREDIT APPLIED" Then
                                If Not dvPatient1("CHECKNO").ToString.Trim = "" Then
                                    dr("TYPE") = dr("TYPE").ToString & " #" & Main.GetCheckNo(dvPatient1)
                                End If
                            End If
                        End If
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Credit-linked payments go to Credit only; direct ones go to PaidAmount
                        ' and a method bucket, with unknown methods counted as EFT.
                        If bCopay Then
                            Credit += CDec(dvPatient1("AMOUNT"))
                        Else
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    Facility.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    Facility.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    Facility.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    Facility.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    Facility.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    Case Main.CN_BILLED_2
                        dr("TRANSACTION") = ""
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_ADJUSTMENTS_3
                        dr("TRANSACTION") = "Adjustment"
                        If TypeOf dvPatient1("TYPE") Is DBNull Then
                            dr("TYPE") = Main.DM.GetPayType(CInt(dvPatient1("IDPAYTYPE"))).Trim
                        Else
                            dr("TYPE") = CStr(dvPatient1("TYPE"))
                        End If
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_REFUND_4
                        dr("TRANSACTION") = "Refund"
                        dr("TYPE") = ""
                        ' Shown negated; no local sum changes.
                        dr("AMOUNT") = (-CDec(dvPatient1("AMOUNT"))).ToString("#0.00")

                    Case Main.CN_COPAY_5
                        dr("TRANSACTION") = "Co-Pay"
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Type name from the IDPMTYPE integer, as for payments in this loader.
                        dr("TYPE") = Main.GetPMTypeName(CInt(dvPatient1("IDPMTYPE")))
                        If bCopay Then
                            CoPayRefund += CDec(dvPatient1("AMOUNT"))
                        Else
                            PaidAmountCreditApplied += CDec(dvPatient1("AMOUNT"))
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    Facility.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    Facility.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    Facility.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    Facility.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    Facility.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    Case Main.CN_DEDUCTIBLE_BILLED_6
                        dr("TRANSACTION") = ""
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Counted in PaidAmount without a method bucket, whether credit-linked or
                        ' not.
                        PaidAmount += CDec(dvPatient1("AMOUNT"))
                    Case Main.CN_DOCUMENT_7
                        dr("TRANSACTION") = "Documents"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                    Case Main.CN_REASSIGN_8
                        dr("TRANSACTION") = "Reassign"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_DEDUCTIBLE_PAYMENT_9
                        dr("TRANSACTION") = "Deduc-Pay"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")
                        ' Received and bucketed only when not credit-linked.
                        If Not bCopay Then
                            PaidAmount += CDec(dvPatient1("AMOUNT"))
                            Select Case CInt(dvPatient1("IDPMTYPE"))
                                Case Main.CN_CASH_1
                                    Facility.Fin.PaidPMCash += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CHECK_2
                                    Facility.Fin.PaidPMCheck += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_CREDITCARD_3
                                    Facility.Fin.PaidPMCreditCard += CDec(dvPatient1("AMOUNT"))
                                Case Main.CN_EFT_4
                                    Facility.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                                Case Else
                                    Facility.Fin.PaidPMEFT += CDec(dvPatient1("AMOUNT"))
                            End Select
                        End If
                    Case Main.CN_PAT_RESPONSIBILITY_10
                        dr("TRANSACTION") = "Pat Response"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_INTEREST_RATE_11
                        dr("TRANSACTION") = "Int. Rate"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Main.CN_FILING_FEE_12
                        dr("TRANSACTION") = "Filing Fee"
                        dr("TYPE") = ""
                        dr("AMOUNT") = CDec(dvPatient1("AMOUNT")).ToString("#0.00")

                    Case Else
                        ' Reports Er209 and still adds the row.
                        Main.mse("Er209")
                End Select
                dr("ID") = 1
                Tables("DATA").Rows.Add(dr)
                dr = Nothing
            Next

            'Calculates the copayments
            For iCounter As Integer = 0 To dvCopay.Count - 1
                ' Each facility copay credit becomes a "Credit" row paid by the patient with a
                ' "Floating" DOS.
                dvA = dvCopay.Item(iCounter)
                Dim IdPatient As Integer = CInt(dvA("IDPATIENT"))
                drPatient = Main.DM.Patient.GetRowById1(IdPatient)
                drIns = Main.DM.Patient.GetRowById2(IdPatient)

                dr = Tables("DATA").NewRow
                dr("FILEDATE") = CDate(dvA("DATE")).ToString("MM/dd/yy")
                dr("PAN") = drPatient("PAN")
                dr("PATIENT") = Main.DM.Patient.GetFullName(drPatient)
                dr("DOS") = "Floating"
                dr("PAYER") = "Patient"
                dr("TRANSACTION") = "Credit"
                ' DataTable column lookup falls back to a case-insensitive match, so "Amount"
                ' reads the AMOUNT column.
                dr("AMOUNT") = CDec(dvA("Amount")).ToString("#0.00")
                ' Untrimmed "LAST,FIRST" followed by the MM/dd/yy date, the same key form as the
                ' credit rows in the other loaders.
                dr("SORT") = CStr(drPatient("LASTNAME")) & "," & CStr(drPatient("FIRSTNAME")) & CDate(dvA("DATE")).ToString("MM/dd/yy")
                dr("TYPE") = Main.GetPMTypeName(CInt(dvA("IDPMTYPE")))
                If CInt(dvA("IDPMTYPE")) = Main.CN_CHECK_2 Then
                    If Not dvA("CHECKNO").ToString.Trim = "" Then
                        dr("TYPE") = dr("TYPE").ToString & " #" & dvA("CHECKNO").ToString.Trim
                    End If
                End If
                ' This sum is what the facility TOTALS row and Fin use as credit received, in
                ' place of CalcTotals's figure.
                CreditRecvd += CDec(dvA("AMOUNT"))

                dr("ID") = 1
                Tables("DATA").Rows.Add(dr)

                Select Case CInt(dvA("IDPMTYPE"))
                    Case Main.CN_CASH_1
                        Facility.Fin.PaidPMCash += CDec(dvA("AMOUNT"))
                    Case Main.CN_CHECK_2
                        Facility.Fin.PaidPMCheck += CDec(dvA("AMOUNT"))
                    Case Main.CN_CREDITCARD_3
                        Facility.Fin.PaidPMCreditCard += CDec(dvA("AMOUNT"))
                    Case Main.CN_EFT_4
                        Facility.Fin.PaidPMEFT += CDec(dvA("AMOUNT"))
                    Case Else
                        Facility.Fin.PaidPMEFT += CDec(dvA("AMOUNT"))
                End Select

            Next

            ' DATA is swapped for the copy sorted on SORT, the old table removed first.
            Dim dt As DataTable = Tables("DATA")
            Tables.Remove("DATA")
            Tables.Add(Main.DM.GetSortedDataTable(dt, "[SORT]"))

            Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
            Tables("CAPTION").Rows(0)("TITLE") = "Payments and Adjustments"
            Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")
            ' C_ID_EMPTY as facility id labels the report for all facilities; otherwise the
            ' facility's FullName is printed.
            If FacilityId = Main.C_ID_EMPTY Then
                Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Facilities"
            Else
                Tables("CAPTION").Rows(0)("SUBTITLE2") = Facility.FullName
            End If
            Tables("CAPTION").Rows(0)("ID") = 1

            'Calculates totals
            PaidAmount = PaidAmount
            ' Totals for the facility with provider and group ids 0. CalcTotals's facility branch
            ' is its Case Else, reached for any mode other than Providers and PatGroups.
            Dim tot As Totals = CalcTotals(oParams.ReportFrom, oParams.ReportTo, _
                                           0, 0, FacilityId, oParams.IsFileDate)


            dr = Tables("TOTALS").NewRow
            dr("PAID") = PaidAmount
            dr("PAIDCOPAY") = PaidAmountCreditApplied
            dr("PAIDCREDIT") = Credit
            dr("PAIDCREDITCOPAY") = CoPayRefund
            dr("PAIDDEDUCTIBLE") = tot.PaidDeductible
            dr("ADJUSTMENT") = tot.Adjusted
            dr("REFUND") = tot.Refund
            ' CREDITRCVD comes from the local CreditRecvd here, while the provider and group
            ' loaders take tot.CreditReceived. Both sum COPAY.AMOUNT under the same facility
            ' filter and range, so GRANDTOTAL and CREDITRCVD use one source.
            dr("CREDITRCVD") = CreditRecvd
            dr("GRANDTOTAL") = (PaidAmount + CreditRecvd) - tot.Refund
            dr("ID") = 1

            Facility.Fin.Paid = PaidAmount
            Facility.Fin.PaidCredit = PaidAmountCreditApplied
            ' Fin.CreditReceived likewise takes the local copay sum.
            Facility.Fin.CreditReceived = CreditRecvd
            Facility.Fin.PaidCreditCopay = CoPayRefund
            Facility.Fin.PaidDeductible = tot.PaidDeductible
            Facility.Fin.Adjustment = tot.Adjusted
            Facility.Fin.Refund = tot.Refund
            Facility.Fin.SalesTax = SubTotal
            Facility.Fin.CreditAppliedPayments = Credit
            Facility.Fin.CreditAppliedCoPay = CoPayRefund

            Tables("TOTALS").Rows.Add(dr)
            dr = Nothing
            ' The YTD row is added on every run, filled only when IsIncludeYTD is True.
            dr = Tables("YTD").NewRow

            If oParams.IsIncludeYTD Then
                ' YTD totals from Params.YTD to ReportTo with the facility filter and the period's
                ' date mode.
                Dim totYTD As Totals = CalcTotals(Params.YTD, oParams.ReportTo, 0, 0, FacilityId, oParams.IsFileDate)
                dr("PAID") = totYTD.Paid
                dr("PAIDCOPAY") = totYTD.PaidCoPay
                dr("PAIDCREDIT") = totYTD.PaidCredit
                dr("PAIDCREDITCOPAY") = totYTD.PaidCoPay
                dr("PAIDDEDUCTIBLE") = totYTD.PaidDeductible
                dr("ADJUSTMENT") = totYTD.Adjusted
                dr("REFUND") = totYTD.Refund
                dr("CREDITRCVD") = totYTD.CreditReceived
                dr("GRANDTOTAL") = totYTD.GrandTotal
                Facility.FinYTD.Paid = totYTD.Paid
                Facility.FinYTD.PaidCredit = totYTD.PaidCoPay
                Facility.FinYTD.CreditReceived = totYTD.CreditReceived
                ' Only this loader copies PaidCreditCopay into FinYTD. CalcTotals never assigns
                ' that field, so the value copied is the Totals default of 0.
                Facility.FinYTD.PaidCreditCopay = totYTD.PaidCreditCopay
                Facility.FinYTD.PaidDeductible = totYTD.PaidDeductible
                Facility.FinYTD.Adjustment = totYTD.Adjusted
                Facility.FinYTD.Refund = totYTD.Refund
                Facility.FinYTD.GrandTotal = totYTD.GrandTotal
                Facility.FinYTD.CreditAppliedCoPay = totYTD.CreditAppliedCoPay
                Facility.FinYTD.CreditAppliedPayments = totYTD.CreditAppliedPayments
            End If
            dr("ISYTD") = oParams.IsIncludeYTD
            dr("ID") = 1
            Tables("YTD").Rows.Add(dr)
            dr = Nothing
            Return True
        Catch ex As Exception
            ' Shows the caught exception and returns False, leaving any rows already added.
            Main.WaitDelete()
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Builds the four report tables: CAPTION with one pre-cleared row, DATA for detail lines, and
    ''' TOTALS and YTD for their single summary rows. Columns.Add with only a name makes a String
    ''' column, so every column except YTD.ISYTD holds text, and the Decimal sums assigned by the
    ''' loaders are stored as their string form.
    ''' </summary>
    Private Function CreateTables() As Boolean
        'Create caption table
        Dim dt As New DataTable("CAPTION")
        dt.Columns.Add("PRINTDATE")
        dt.Columns.Add("COMPANY")
        dt.Columns.Add("TITLE")
        dt.Columns.Add("SUBTITLE1")
        dt.Columns.Add("SUBTITLE2")
        dt.Columns.Add("ID")
        Dim dr As DataRow = dt.NewRow
        ' Main.DM.ClearFieldsInNewRow is applied before the row joins the table; the loaders later
        ' overwrite CAPTION's fields on this same row rather than adding one.
        Main.DM.ClearFieldsInNewRow(dr)
        dt.Rows.Add(dr)


        'Create data table
        Dim dtData As New DataTable("DATA")
        dtData.Columns.Add("FILEDATE")
        dtData.Columns.Add("PAN")
        dtData.Columns.Add("PATIENT")
        dtData.Columns.Add("DOS")
        dtData.Columns.Add("AMOUNT")
        dtData.Columns.Add("ID")
        dtData.Columns.Add("TRANSACTION")
        dtData.Columns.Add("TYPE")
        dtData.Columns.Add("PAYER")
        dtData.Columns.Add("SORT")

        'Create totals table
        Dim dtTot As New DataTable("TOTALS")
        dtTot.Columns.Add("PAID")
        dtTot.Columns.Add("PAIDCOPAY")
        dtTot.Columns.Add("PAIDCREDIT")
        dtTot.Columns.Add("PAIDCREDITCOPAY")
        dtTot.Columns.Add("PAIDDEDUCTIBLE")
        dtTot.Columns.Add("ADJUSTMENT")
        dtTot.Columns.Add("REFUND")
        dtTot.Columns.Add("ID")
        dtTot.Columns.Add("CREDITRCVD")
        dtTot.Columns.Add("GRANDTOTAL")

        'Create ytd table
        Dim dtYTD As New DataTable("YTD")
        dtYTD.Columns.Add("PAID")
        dtYTD.Columns.Add("PAIDCOPAY")
        dtYTD.Columns.Add("PAIDCREDIT")
        dtYTD.Columns.Add("PAIDCREDITCOPAY")
        dtYTD.Columns.Add("PAIDDEDUCTIBLE")
        dtYTD.Columns.Add("ADJUSTMENT")
        dtYTD.Columns.Add("REFUND")
        dtYTD.Columns.Add("ID")
        ' The only typed column, Boolean, holding oParams.IsIncludeYTD so the report can tell
        ' whether the YTD figures were filled.
        dtYTD.Columns.Add("ISYTD", GetType(Boolean))
        dtYTD.Columns.Add("CREDITRCVD")
        dtYTD.Columns.Add("GRANDTOTAL")


        ' Tables are added only after they are fully defined; every later access is by name, so
        ' the order here doesn't matter to the loaders.
        Tables.Add(dt)
        Tables.Add(dtData)
        Tables.Add(dtTot)
        Tables.Add(dtYTD)


    End Function

    'Gets the Payer Code by and id
    Private Function GetCode(ByRef dv As DataView, ByRef id As Integer) As String

        ' Linear scan of the INSUR rows, one pass per call, returning the first row whose ID
        ' matches. It reads dv.Table.Rows, so any filter or sort on the view is ignored. Both
        ' parameters are ByRef, but neither is changed.
        For Each dr As DataRow In dv.Table.Rows
            If CInt(dr("ID")) = id Then
                Return CStr(dr("CODE"))
            End If
        Next
        ' No row with this id gives "", as happens for the id 0 passed for empty insurer slots
        ' unless INSUR has a row with ID 0.
        Return ""

    End Function

    ''' <summary>
    ''' Computes period totals for one entity straight from the database, independent of the rows
    ''' the loaders listed. The filter is chosen by Params.ReportSelectBy, not by which id is
    ''' non-zero: Providers uses IdProvider, PatGroups uses IdGroup, and anything else uses
    ''' IdFacility. Three query passes fill a Totals: PAYNADJ sums by type, claim charges and units,
    ''' and copay credits. IsFileDate switches the date column used for the range.
    ''' </summary>
    Private Function CalcTotals(ByVal dFrom As Date, ByVal dTo As Date, ByVal IdProvider As Integer, ByVal IdGroup As Integer, ByVal IdFacility As Integer, ByVal IsFileDate As Boolean) As Totals
        Dim dvTotals1, dvTotals2, dvCopay As DataView
        Dim drTot As DataRow
        Dim dTot As Totals
        Dim nCoPay, CoPayRcvd As Decimal
        ' nCoPay sums copay-type PAYNADJ amounts; CoPayRcvd sums the used part (PAID) of copay
        ' credits.
        nCoPay = 0 : CoPayRcvd = 0


        ' First pass: every PAYNADJ record not linked to a copay credit (IDCOPAY = 0), of any type
        ' and refund flag. PAYNADJ.ID is among the grouped columns, so each record stays its own
        ' row and sum(AMOUNT) is just its amount.
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers
                ' Posting-date mode tests PAYNADJ.PNBDATE; otherwise the claim's DOS, as in the
                ' loaders.
                If IsFileDate Then
                    dvTotals1 = Main.DM.GetData("select PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.REFUND, PAYNADJ.PNBTYPE2, " & _
                                                "PAYNADJ.IDPAYTYPE, sum(PAYNADJ.AMOUNT) as AMOUNT from PAYNADJ join " & _
                                                "CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS where CLAIMS.IDRENDPROV=" & IdProvider.ToString & _
                                                " and PAYNADJ.IDCOPAY = 0 and PAYNADJ.PNBDATE between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4,5")
                Else

                    dvTotals1 = Main.DM.GetData("select PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.REFUND, PAYNADJ.PNBTYPE2, " & _
                                                "PAYNADJ.IDPAYTYPE, sum(PAYNADJ.AMOUNT) as AMOUNT from PAYNADJ join " & _
                                                "CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS where CLAIMS.IDRENDPROV=" & IdProvider.ToString & _
                                                " and PAYNADJ.IDCOPAY = 0 and CLAIMS.DOS between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4,5")

                End If

            Case Reports.ReportSelectBy.PatGroups


                ' Group selection joins PATIENT2 to reach IDPATGROUP through the claim's patient.
                If IsFileDate Then
                    dvTotals1 = Main.DM.GetData("select PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.REFUND, PAYNADJ.PNBTYPE2, " & _
                                   "PAYNADJ.IDPAYTYPE, sum(PAYNADJ.AMOUNT) as AMOUNT from PAYNADJ join CLAIMS " & _
                                   "on CLAIMS.ID=PAYNADJ.IDCLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                   "where PATIENT2.IDPATGROUP=" & IdGroup.ToString & " and " & _
                                   "PAYNADJ.IDCOPAY = 0 and PAYNADJ.PNBDATE between " & _
                                   Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                   " group by 1,2,3,4,5")
                Else

                    dvTotals1 = Main.DM.GetData("select PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.REFUND, PAYNADJ.PNBTYPE2, " & _
                                   "PAYNADJ.IDPAYTYPE, sum(PAYNADJ.AMOUNT) as AMOUNT from PAYNADJ join CLAIMS " & _
                                   "on CLAIMS.ID=PAYNADJ.IDCLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                   "where PATIENT2.IDPATGROUP=" & IdGroup.ToString & " and " & _
                                   "PAYNADJ.IDCOPAY = 0 and CLAIMS.DOS between " & _
                                   Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                   " group by 1,2,3,4,5")


                End If

            Case Else


                ' The posting-date facility query inner-joins PATIENT2, so only claims whose
                ' patient has a PATIENT2 row count; the DOS variant below has no such join.
                If IsFileDate Then
                    dvTotals1 = Main.DM.GetData("select PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.REFUND, PAYNADJ.PNBTYPE2, " & _
                                                "PAYNADJ.IDPAYTYPE, sum(PAYNADJ.AMOUNT) as AMOUNT from PAYNADJ join " & _
                                                "CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                "where CLAIMS.IDFACILITY=" & IdFacility.ToString & " and " & _
                                                "PAYNADJ.IDCOPAY = 0 and PAYNADJ.PNBDATE between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4,5")
                Else
                    dvTotals1 = Main.DM.GetData("select PAYNADJ.ID, PAYNADJ.PNBTYPE, PAYNADJ.REFUND, PAYNADJ.PNBTYPE2, " & _
                                                "PAYNADJ.IDPAYTYPE, sum(PAYNADJ.AMOUNT) as AMOUNT from PAYNADJ join " & _
                                                "CLAIMS on CLAIMS.ID=PAYNADJ.IDCLAIMS where CLAIMS.IDFACILITY=" & IdFacility.ToString & " and " & _
                                                "PAYNADJ.IDCOPAY = 0 and CLAIMS.DOS between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4,5")
                End If

        End Select

        ' Callers read fields of the result without testing for Nothing.
        If dvTotals1 Is Nothing Then Return Nothing
        dTot = New Totals
        ' Sums by PNBTYPE. Payment, copay, deductible-billed, reassign and deductible-payment rows
        ' raise Paid; deductible payments also raise PaidDeductible, and copays nCoPay.
        ' Adjustments go to Adjusted, and refunds are subtracted. Billed, document,
        ' patient-responsibility, interest and filing-fee rows are counted nowhere.
        For Each drTot In dvTotals1.Table.Rows
            Select Case CInt(drTot("PNBTYPE"))
                Case Main.CN_PAYMENT_1
                    dTot.Paid += CDec(drTot("AMOUNT"))
                Case Main.CN_BILLED_2

                Case Main.CN_ADJUSTMENTS_3
                    dTot.Adjusted += CDec(drTot("AMOUNT"))
                Case Main.CN_REFUND_4
                    ' Refunds are subtracted, so a refund row of 30 makes Refund and
                    ' PaymentsRefund −30. Balance later adds PaymentsRefund, and GrandTotal
                    ' subtracts Refund.
                    dTot.Refund -= CDec(drTot("AMOUNT"))
                    dTot.PaymentsRefund -= CDec(drTot("AMOUNT"))
                Case Main.CN_COPAY_5
                    dTot.Paid += CDec(drTot("AMOUNT"))
                    nCoPay += CDec(drTot("AMOUNT"))
                Case Main.CN_DEDUCTIBLE_BILLED_6
                    dTot.Paid += CDec(drTot("AMOUNT"))
                Case Main.CN_DOCUMENT_7

                Case Main.CN_REASSIGN_8
                    dTot.Paid += CDec(drTot("AMOUNT"))
                Case Main.CN_DEDUCTIBLE_PAYMENT_9
                    dTot.Paid += CDec(drTot("AMOUNT"))
                    dTot.PaidDeductible += CDec(drTot("AMOUNT"))
                Case Main.CN_PAT_RESPONSIBILITY_10

                Case Main.CN_INTEREST_RATE_11

                Case Main.CN_FILING_FEE_12

                Case Else
                    ' An unknown PNBTYPE reports Er731 and the row adds nothing.
                    Main.mse("Er731")
            End Select
        Next
        ' The rows aren't needed once summed, so the table is cleared and the view disposed before
        ' the next query.
        dvTotals1.Table.Clear()
        dvTotals1.Dispose()
        dvTotals1 = Nothing

        ' Second pass: claims in the range with their TRANSACT units summed per claim.
        ' Posting-date mode filters these claim rows on CLAIMS.FILEDATE, not PAYNADJ.PNBDATE, and
        ' the inner join drops claims with no TRANSACT lines.
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers


                If IsFileDate Then
                    dvTotals2 = Main.DM.GetData("select CLAIMS.ID, CLAIMS.IDPATIENT, CLAIMS.MININUNITS, " & _
                                                "CLAIMS.TOTALCHARG, sum(TRANSACT.UNITSDAYS) as UNITSDAYS from " & _
                                                "CLAIMS join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID where " & _
                                                "CLAIMS.IDRENDPROV=" & IdProvider.ToString & " and CLAIMS.FILEDATE between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4")
                Else
                    dvTotals2 = Main.DM.GetData("select CLAIMS.ID, CLAIMS.IDPATIENT, CLAIMS.MININUNITS, " & _
                                                        "CLAIMS.TOTALCHARG, sum(TRANSACT.UNITSDAYS) as UNITSDAYS from " & _
                                                        "CLAIMS join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID where " & _
                                                        "CLAIMS.IDRENDPROV=" & IdProvider.ToString & " and CLAIMS.DOS between " & _
                                                        Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                        " group by 1,2,3,4")
                End If

            Case Reports.ReportSelectBy.PatGroups

                If IsFileDate Then
                    dvTotals2 = Main.DM.GetData("select CLAIMS.ID, CLAIMS.IDPATIENT, CLAIMS.MININUNITS, " & _
                                                     "CLAIMS.TOTALCHARG, sum(TRANSACT.UNITSDAYS) as UNITSDAYS from " & _
                                                     "CLAIMS join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID " & _
                                                     "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                     "where PATIENT2.IDPATGROUP=" & IdGroup.ToString & " and " & _
                                                     "CLAIMS.FILEDATE between " & Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                     " group by 1,2,3,4")
                Else


                    dvTotals2 = Main.DM.GetData("select CLAIMS.ID, CLAIMS.IDPATIENT, CLAIMS.MININUNITS, " & _
                                                "CLAIMS.TOTALCHARG, sum(TRANSACT.UNITSDAYS) as UNITSDAYS from " & _
                                                "CLAIMS join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID " & _
                                                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                                "where PATIENT2.IDPATGROUP=" & IdGroup.ToString & " and " & _
                                                "CLAIMS.DOS between " & Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4")
                End If

            Case Else


                If IsFileDate Then
                    dvTotals2 = Main.DM.GetData("select CLAIMS.ID, CLAIMS.IDPATIENT, CLAIMS.MININUNITS, " & _
                                                "CLAIMS.TOTALCHARG, sum(TRANSACT.UNITSDAYS) as UNITSDAYS from " & _
                                                "CLAIMS join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID where " & _
                                                "CLAIMS.IDFACILITY=" & IdFacility.ToString & " and " & _
                                                "CLAIMS.FILEDATE between " & Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                " group by 1,2,3,4")
                Else
                    dvTotals2 = Main.DM.GetData("select CLAIMS.ID, CLAIMS.IDPATIENT, CLAIMS.MININUNITS, " & _
                                                    "CLAIMS.TOTALCHARG, sum(TRANSACT.UNITSDAYS) as UNITSDAYS from " & _
                                                    "CLAIMS join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID where " & _
                                                    "CLAIMS.IDFACILITY=" & IdFacility.ToString & " and " & _
                                                    "CLAIMS.DOS between " & Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " " & _
                                                    " group by 1,2,3,4")
                End If


        End Select

        ' Charged adds TOTALCHARG once per claim, since the grouping is per claim. Units adds the
        ' summed UNITSDAYS plus the claim's MININUNITS: lines of 2 and 3 days with MININUNITS 1
        ' add 6.
        dTot.Charged = 0
        For Each drTot In dvTotals2.Table.Rows
            dTot.Charged += CDec(drTot("TOTALCHARG"))
            dTot.Units += CDec(drTot("UNITSDAYS")) + CDec(drTot("MININUNITS"))
        Next
        dvTotals2.Table.Clear()
        dvTotals2.Dispose()
        dvTotals2 = Nothing
        ' Third pass: copay credits dated in the range, with the same patient filters the loaders
        ' use for their credit rows. Providers use PATIENT2.IDPHYSPROV, groups use
        ' PATIENT2.IDPATGROUP, and facilities use patients with any claim at the facility.
        Select Case Params.ReportSelectBy
            Case Reports.ReportSelectBy.Providers

                dvCopay = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, " & _
                                                "COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as " & _
                                                "PAID from COPAY, PATIENT2 where COPAY.DATE between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " and " & _
                                                "PATIENT2.IDPHYSPROV=" & IdProvider.ToString & " and " & _
                                                "PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
            Case Reports.ReportSelectBy.PatGroups

                dvCopay = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, " & _
                                                "COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as " & _
                                                "PAID from COPAY, PATIENT2 where COPAY.DATE between " & _
                                                Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " and " & _
                                                "PATIENT2.IDPATGROUP=" & IdGroup.ToString & " and " & _
                                                "PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")

            Case Else

                dvCopay = Main.DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, " & _
                                               "COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as " & _
                                               "PAID from COPAY where COPAY.DATE between " & _
                                               Main.DtoC(dFrom) & " and " & Main.DtoC(dTo) & " and " & _
                                               "COPAY.IDPATIENT in ( select CLAIMS.IDPATIENT from CLAIMS WHERE CLAIMS.IDFACILITY=" & IdFacility.ToString & " ) order by COPAY.IDPATIENT ")


        End Select
        ' CreditReceived sums each credit's full AMOUNT and CoPayRcvd only its PAID part: a credit
        ' of 100 with BALANCE 30 adds 100 and 70. The bound comes from the table's row count while
        ' rows are read through the view, which match while the view has no filter.
        For iCounter As Integer = 0 To dvCopay.Table.Rows.Count - 1
            CoPayRcvd += CDec(dvCopay(iCounter)("PAID"))
            dTot.CreditReceived += CDec(dvCopay(iCounter)("AMOUNT"))
        Next
        dvCopay.Table.Clear()
        dvCopay.Dispose()
        dvCopay = Nothing

        ' Adds the copay refunds from Main.DM.GetCoPayRefund to the refund sum, passing all three
        ' ids and both dates but not the selection mode.
        dTot.Refund = dTot.Refund + Main.DM.GetCoPayRefund(IdProvider, dFrom, dTo, IdGroup, IdFacility)
        dTot.Paid = dTot.Paid
        ' PaidCredit and PaidCoPay expose the copay-credit and copay-row sums gathered above.
        dTot.PaidCredit = CoPayRcvd
        dTot.PaidCoPay = nCoPay
        ' Balance = Charged − Paid − Adjusted + PaymentsRefund. With Charged 1000, Paid 600,
        ' Adjusted 100 and PaymentsRefund −30, it gives 270.
        dTot.Balance = dTot.Charged - dTot.Paid - dTot.Adjusted + dTot.PaymentsRefund
        ' GrandTotal = Paid + CreditReceived − Refund. With Paid 600, CreditReceived 100 and
        ' Refund −30, it gives 730.
        dTot.GrandTotal = (dTot.Paid + dTot.CreditReceived) - dTot.Refund
        ' These two repeat nCoPay and CoPayRcvd, the same values as PaidCoPay and PaidCredit.
        dTot.CreditAppliedPayments = nCoPay
        dTot.CreditAppliedCoPay = CoPayRcvd
        Return dTot
    End Function

    ''' <summary>
    ''' Plain holder for CalcTotals's sums, with all fields starting at zero. PaidCreditCopay is not
    ''' assigned anywhere in CalcTotals, so it is 0 in every result it returns.
    ''' </summary>
    Private Class Totals
        Public Charged, Paid, PaidCoPay, PaidCredit, PaidCreditCopay, PaidDeductible, Adjusted, Balance As Decimal
        Public Refund, PaymentsRefund, Units As Decimal
        Public CreditReceived, GrandTotal, CreditAppliedPayments, CreditAppliedCoPay As Decimal
        Public Sub New()
            Charged = 0 : Paid = 0 : PaidCoPay = 0 : PaidCredit = 0 : PaidCreditCopay = 0 : PaidDeductible = 0
            Adjusted = 0 : Balance = 0 : Refund = 0 : PaymentsRefund = 0 : Units = 0 : CreditReceived = 0
            GrandTotal = 0 : CreditAppliedPayments = 0 : CreditAppliedCoPay = 0
        End Sub
    End Class


#End Region

End Class
