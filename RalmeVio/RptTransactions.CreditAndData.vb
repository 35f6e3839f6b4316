' Loads payment, adjustment and credit rows for a transactions report into shared data views,
' labels them for display, and computes the totals the report shows from them. GetData and
' GetCredit fill the period views dv and dvCopay. GetData_YTD and GetCredit_YTD, run through
' LoadData_YTD, fill the year-to-date views dv_YTD and dvCopay_YTD. GetFilter and RptParams (read
' through oParams) decide which rows each query returns. The Shared total functions then aggregate
' those views with DataTable.Compute, so the matching loader must run before a total is read.
' GetTotalAR alone queries the database directly.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing

Partial Public Class RptTransactions
    Inherits Telerik.Reporting.Report
    ''' <summary>
    ''' Credit rows for the report period, built by GetCredit. This field is Shared, so every
    ''' instance of the report reads the same view. The credit totals and GetCredit(IdPatient)
    ''' dereference it without a Nothing check.
    ''' </summary>
    Private Shared dvCopay As DataView

    ''' <summary>
    ''' Returns collections for one payment type. It sums AMOUNT over dv rows that are payments,
    ''' co-pays or deductible payments with a matching IDPMTYPE, then adds credit received in that
    ''' type from dvCopay. For example, 50 in cash payments, 20 in cash co-pays and 30 in cash
    ''' credit received give 100 for CN_CASH_1. An unrecognised type yields 0 from both parts.
    ''' </summary>
    Public Shared Function GetTotalPaymentType(ByVal type As Integer) As Decimal
        Dim obj As Object
        Dim dvDetail As New DataView
        Dim dvResult As New DataView

        ' This only points at the shared view; ToTable below copies the view's visible rows into a
        ' new table, so Compute never changes dv.
        dvDetail = dv

        Select Case type
            Case CN_CASH_1
                ' GetData sets IDPMTYPE to "0" on rows with IDCOPAY > 0, which moves
                ' credit-applied rows off their original payment type in all four of these sums.
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " (PNBTYPE = " & CN_PAYMENT_1 & " OR PNBTYPE = " & CN_COPAY_5 & " OR PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 & ") AND IDPMTYPE = " & CN_CASH_1)
            Case CN_CHECK_2
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " (PNBTYPE = " & CN_PAYMENT_1 & " OR PNBTYPE = " & CN_COPAY_5 & " OR PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 & ") AND IDPMTYPE = " & CN_CHECK_2)
            Case CN_CREDITCARD_3
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " (PNBTYPE = " & CN_PAYMENT_1 & " OR PNBTYPE = " & CN_COPAY_5 & " OR PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 & ") AND IDPMTYPE = " & CN_CREDITCARD_3)
            Case CN_EFT_4
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " (PNBTYPE = " & CN_PAYMENT_1 & " OR PNBTYPE = " & CN_COPAY_5 & " OR PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 & ") AND IDPMTYPE = " & CN_EFT_4)
            Case Else
                obj = 0D
        End Select

        ' Compute returns DBNull when no row matches the filter, so the empty case becomes 0
        ' before CDec.
        If TypeOf obj Is DBNull Then
            obj = 0D
        End If
        Return CDec(obj) + GetTotalCreditReceivedByPaymentType(type)
    End Function

    ''' <summary>
    ''' Sums payment rows that were settled from a credit, meaning rows with IDCOPAY &gt; 0. It
    ''' returns 0 when there are none.
    ''' </summary>
    Public Shared Function GetTotalCreditAppliedPayments() As Decimal
        Dim dvDetail As New DataView
        Dim result As Decimal
        Dim obj As Object


        obj = dv.ToTable.Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_PAYMENT_1 & " and IDCOPAY > 0 ")
        If TypeOf obj Is DBNull Then
            result = 0
        Else
            result = CDec(obj)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as GetTotalCreditAppliedPayments but for co-pay rows (PNBTYPE = CN_COPAY_5) drawn from
    ''' a credit.
    ''' </summary>
    Public Shared Function GetTotalCreditAppliedCoPay() As Decimal
        Dim dvDetail As New DataView
        Dim result As Decimal
        Dim obj As Object


        obj = dv.ToTable.Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_COPAY_5 & " and IDCOPAY > 0 ")
        If TypeOf obj Is DBNull Then
            result = 0
        Else
            result = CDec(obj)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Sums only co-pays not drawn from a credit (IDCOPAY = 0), so no amount here is also counted
    ''' by GetTotalCreditAppliedCoPay.
    ''' </summary>
    Public Shared Function GetTotalCoPay() As Decimal
        Dim dvDetail As New DataView
        Dim result As Decimal
        Dim obj As Object


        obj = dv.ToTable.Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_COPAY_5 & " and IDCOPAY = 0 ")
        If TypeOf obj Is DBNull Then
            result = 0
        Else
            result = CDec(obj)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Credit applied in the period across both payment and co-pay rows. For example, 40 in
    ''' payments plus 15 in co-pays gives 55.
    ''' </summary>
    Public Shared Function GetCreditAppliedTotal() As Decimal
        Return GetTotalCreditAppliedPayments() + GetTotalCreditAppliedCoPay()
    End Function
    ''' <summary>
    ''' Year-to-date credit applied, taken from dv_YTD. The filter covers payment rows only, not
    ''' co-pay rows as GetCreditAppliedTotal does. It returns 0 if the year-to-date data has not
    ''' been loaded.
    ''' </summary>
    Public Shared Function GetTotalCreditApplied_YTD() As Decimal
        Return GetDataViewSum_YTD(dv_YTD, "SUM(AMOUNT)", " PNBTYPE = " & CN_PAYMENT_1 & " and IDCOPAY > 0 ")
    End Function
    ''' <summary>
    ''' Sums every deductible-payment row in dv, whatever its payment type or credit link.
    ''' </summary>
    Public Shared Function GetTotalDeductable() As Decimal
        Dim dvDetail As New DataView
        Dim result As Decimal
        Dim obj As Object


        obj = dv.ToTable.Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 & " ")
        If TypeOf obj Is DBNull Then
            result = 0
        Else
            result = CDec(obj)
        End If
        Return result
    End Function
    ''' <summary>
    ''' The empty filter sums AMOUNT over all dvCopay rows. That is the full amount of each credit
    ''' taken in the period, not the PAID column.
    ''' </summary>
    Public Shared Function GetTotalCreditReceived() As Decimal
        Dim dvDetail As New DataView
        Dim result As Decimal
        Dim obj As Object

        obj = dvCopay.ToTable.Compute("SUM(AMOUNT)", "")
        If TypeOf obj Is DBNull Then
            result = 0
        Else
            result = CDec(obj)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Credit received in one payment type, read from dvCopay by IDPMTYPE. GetTotalPaymentType adds
    ''' this to its per-type sum. An unknown type or no matching rows gives 0.
    ''' </summary>
    Public Shared Function GetTotalCreditReceivedByPaymentType(ByVal type As Integer) As Decimal
        Dim obj As Object
        Dim dvDetail As New DataView

        dvDetail = dvCopay
        Select Case type
            Case CN_CASH_1
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " IDPMTYPE = " & CN_CASH_1)
            Case CN_CHECK_2
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " IDPMTYPE = " & CN_CHECK_2)
            Case CN_CREDITCARD_3
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " IDPMTYPE = " & CN_CREDITCARD_3)
            Case CN_EFT_4
                obj = dvDetail.ToTable.Compute("SUM(AMOUNT)", " IDPMTYPE = " & CN_EFT_4)
            Case Else
                obj = 0D
        End Select
        If TypeOf obj Is DBNull Then
            Return 0D
        Else
            Return CDec(obj)
        End If
    End Function

    ''' <summary>
    ''' Year-to-date credit received over all dvCopay_YTD rows. It is 0 until GetCredit_YTD has
    ''' filled that view.
    ''' </summary>
    Public Shared Function GetTotalCreditReceived_YTD() As Decimal

        Return GetDataViewSum_YTD(dvCopay_YTD, "SUM(AMOUNT)", "")
    End Function

    ''' <summary>
    ''' Shared helper for the year-to-date totals. It returns 0 when the view, or its table, is
    ''' absent, so a report run without year-to-date data shows zeros instead of failing. Otherwise
    ''' it computes the aggregate over a copy of the view's rows and maps DBNull to 0.
    ''' </summary>
    Private Shared Function GetDataViewSum_YTD(ByVal dvData As DataView, ByVal expression As String, _
                                              ByVal filter As String) As Decimal
        Dim result As Decimal
        Dim valSum As Object

        If dvData Is Nothing Then
            Return 0D
        End If

        If dvData.Table Is Nothing Then
            Return 0D
        End If
        valSum = dvData.ToTable.Compute(expression, filter)

        If TypeOf valSum Is DBNull Then
            result = 0
        Else
            result = CDec(valSum)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Outstanding balance over all claims with a non-zero BALANCE, read straight from the
    ''' database. Only the provider filter applies here; the report dates and the other filters do
    ''' not.
    ''' </summary>
    Public Shared Function GetTotalAR() As Decimal
        If oParams.IdProvider <= 0 Then
            Return DM.GetDataFieldDec("SELECT SUM(BALANCE) FROM CLAIMS WHERE BALANCE <> 0")
        Else
            Return DM.GetDataFieldDec("SELECT SUM(BALANCE) FROM CLAIMS WHERE BALANCE <> 0 AND IDRENDPROV = " & oParams.IdProvider.ToString)
        End If
    End Function

    ''' <summary>
    ''' Builds the SQL WHERE clause shared by GetData and GetData_YTD. IsFileDate picks the date
    ''' column, P.PNBDATE or C.DOS, and IsYTD picks the start date, YTD or ReportFrom. Both bounds
    ''' are inclusive and end at ReportTo. Each id filter is appended only when its id is above 0.
    ''' For example, IsYTD False, IsFileDate True and IdProvider 7 give a PNBDATE range followed by
    ''' " AND C.IDRENDPROV = 7". The aliases C and P2 must match the joins in the calling query.
    ''' </summary>
    Private Function GetFilter(ByVal IsYTD As Boolean, ByVal YTD As Date) As String
        Dim flt As String = " WHERE "

        If IsYTD Then
            If oParams.IsFileDate Then
                flt &= " P.PNBDATE >= " & DtoC(YTD) & " AND P.PNBDATE <= " & DtoC(oParams.ReportTo)
            Else
                flt &= " DOS >= " & DtoC(YTD) & " AND DOS <= " & DtoC(oParams.ReportTo)
            End If
        Else
            If oParams.IsFileDate Then
                flt &= " P.PNBDATE >= " & DtoC(oParams.ReportFrom) & " AND P.PNBDATE <= " & DtoC(oParams.ReportTo)
            Else
                flt &= " DOS >= " & DtoC(oParams.ReportFrom) & " AND DOS <= " & DtoC(oParams.ReportTo)
            End If
        End If

        If oParams.IdProvider > 0 Then
            flt &= " AND C.IDRENDPROV = " & oParams.IdProvider.ToString
        End If
        If oParams.IdPatGroup > 0 Then
            flt &= " AND P2.IDPATGROUP = " & oParams.IdPatGroup.ToString
        End If
        If oParams.IdFacility > 0 Then
            flt &= " AND C.IDFACILITY = " & oParams.IdFacility.ToString
        End If
        If oParams.IdInsur > 0 Then
            flt &= " AND C.IDINSUR = " & oParams.IdInsur.ToString
        End If
        If oParams.IdAccident > 0 Then
            flt &= " AND C.IDCLACON  = " & oParams.IdAccident.ToString
        End If

        Return flt
    End Function
    ''' <summary>
    ''' Loads the period's transactions into dv and fills in the display columns row by row. Both
    ''' branches send the same column list and joins; the IsFileDate choice of date column is made
    ''' inside GetFilter. The empty PAYERTYPE, TRANSACTION and PAYMENTTYPE columns exist so the loop
    ''' below has columns to write into.
    ''' </summary>
    Private Function GetData() As DataView
        If oParams.IsFileDate Then
            dv = DM.GetData("SELECT 	P.ID, P.AMOUNT, P.IDCLAIMS, 	P.IDCOPAY,    P.PNBDATE, 	P.PNBTYPE, 	P.PNBTYPE2, 	P.IDPMTYPE, P.IDPAYTYPE, P.CHECKNO as CHECKNO, 	P.IDPATIENT,     P.IDINSURDET, C.DOS,C.FILEDATE,C.BALANCE, C.TOTALCHARG, C.IDRENDPROV, C.IDFACILITY, C.IDINSUR, TRIM(P1.FIRSTNAME) AS FIRSTNAME,TRIM(P1.LASTNAME) AS LASTNAME,P1.PAN,  P2.DOB, P2.IDPATGROUP,  '' as PAYERTYPE, '' as TRANSACTION, '' as PAYMENTTYPE,  IFNULL(TRIM(I.NAME),'Patient') AS INSURNAME, CONCAT_WS(', ',trim(D1.code),trim(d2.code),trim(D3.code),trim(d4.code),trim(d5.code),trim(D6.CODE)) as DIAGNOSIS, prov.CODE as PROVIDER,  f.CODE as FACILITY" _
                         & " FROM PAYNADJ P LEFT JOIN CLAIMS C ON C.ID = P.IDCLAIMS LEFT JOIN PATIENT1 P1 ON P1.ID = P.IDPATIENT LEFT JOIN PATIENT2 P2 ON P2.ID = P.IDPATIENT LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY LEFT JOIN PATGROUP PG ON PG.ID = P2.IDPATGROUP LEFT JOIN INSURDETAILS IDET ON IDET.ID = P.IDINSURDET LEFT JOIN INSUR I ON I.ID = IDET.IDINSUR " _
                         & " LEFT JOIN diagnos D1 ON D1.id = c.IDDIAGNOS1 " _
                         & " LEFT JOIN diagnos D2 ON D2.id = c.IDDIAGNOS2 " _
                         & " LEFT JOIN diagnos D3 ON D3.id = c.IDDIAGNOS3 " _
                         & " LEFT JOIN diagnos D4 ON D4.id = c.IDDIAGNOS4 " _
                         & " LEFT JOIN diagnos D5 ON D5.id = c.IDDIAGNOS5 " _
                         & " LEFT JOIN diagnos D6 ON D6.id = c.IDDIAGNOS6 " _
                         & " left join phys prov on prov.id = c.IDRENDPROV " _
                         & GetFilter(False, Nothing) & " ORDER BY LASTNAME, FIRSTNAME, DOS, PNBDATE")
        Else
            dv = DM.GetData("SELECT 	P.ID, P.AMOUNT, P.IDCLAIMS, 	P.IDCOPAY,    P.PNBDATE, 	P.PNBTYPE, 	P.PNBTYPE2, 	P.IDPMTYPE, P.IDPAYTYPE, P.CHECKNO as CHECKNO, 	P.IDPATIENT,     P.IDINSURDET, C.DOS,C.FILEDATE,C.BALANCE, C.TOTALCHARG, C.IDRENDPROV, C.IDFACILITY, C.IDINSUR, TRIM(P1.FIRSTNAME) AS FIRSTNAME,TRIM(P1.LASTNAME) AS LASTNAME,P1.PAN,  P2.DOB, P2.IDPATGROUP,  '' as PAYERTYPE, '' as TRANSACTION, '' as PAYMENTTYPE,  IFNULL(TRIM(I.NAME),'Patient') AS INSURNAME, CONCAT_WS(', ',trim(D1.code),trim(d2.code),trim(D3.code),trim(d4.code),trim(d5.code),trim(D6.CODE)) as DIAGNOSIS,  prov.CODE as PROVIDER,  f.CODE as FACILITY" _
                         & " FROM PAYNADJ P LEFT JOIN CLAIMS C ON C.ID = P.IDCLAIMS LEFT JOIN PATIENT1 P1 ON P1.ID = P.IDPATIENT LEFT JOIN PATIENT2 P2 ON P2.ID = P.IDPATIENT LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY LEFT JOIN PATGROUP PG ON PG.ID = P2.IDPATGROUP LEFT JOIN INSURDETAILS IDET ON IDET.ID = P.IDINSURDET LEFT JOIN INSUR I ON I.ID = IDET.IDINSUR " _
                         & " LEFT JOIN diagnos D1 ON D1.id = c.IDDIAGNOS1 " _
                         & " LEFT JOIN diagnos D2 ON D2.id = c.IDDIAGNOS2 " _
                         & " LEFT JOIN diagnos D3 ON D3.id = c.IDDIAGNOS3 " _
                         & " LEFT JOIN diagnos D4 ON D4.id = c.IDDIAGNOS4 " _
                         & " LEFT JOIN diagnos D5 ON D5.id = c.IDDIAGNOS5 " _
                         & " LEFT JOIN diagnos D6 ON D6.id = c.IDDIAGNOS6 " _
                         & " left join phys prov on prov.id = c.IDRENDPROV " _
                         & GetFilter(False, Nothing) & " ORDER BY LASTNAME, FIRSTNAME, DOS, PNBDATE")
        End If

        ' Each row needs non-null PNBTYPE, IDCOPAY, IDPAYTYPE, IDPMTYPE and FILEDATE. CInt and
        ' CDate are applied to them directly, and a DBNull there throws.
        For i As Integer = 0 To dv.Count - 1
            ' Payer type is the upper-cased first three letters of the insurance detail's INSTYPE.
            ' It is empty when there is no insurance detail or when the lookup fails.
            dv.Item(i).Item("PAYERTYPE") = GetPayerType(dv.Item(i).Item("IDINSURDET"))
            Select Case CInt(dv.Item(i).Item("PNBTYPE"))
                Case CN_PAYMENT_1
                    dv.Item(i).Item("TRANSACTION") = "Payment"
                Case CN_BILLED_2
                    dv.Item(i).Item("TRANSACTION") = "Billed"
                Case CN_ADJUSTMENTS_3
                    dv.Item(i).Item("TRANSACTION") = "Adjustment"
                Case CN_REFUND_4
                    dv.Item(i).Item("TRANSACTION") = "Refund"
                Case CN_COPAY_5
                    dv.Item(i).Item("TRANSACTION") = "Co-Pay"
                Case CN_DEDUCTIBLE_BILLED_6
                    dv.Item(i).Item("TRANSACTION") = "Deduct-Billed"
                Case CN_DOCUMENT_7
                    dv.Item(i).Item("TRANSACTION") = "Document"
                Case CN_REASSIGN_8
                    dv.Item(i).Item("TRANSACTION") = "Reassign"
                Case CN_DEDUCTIBLE_PAYMENT_9
                    dv.Item(i).Item("TRANSACTION") = "Deductible-Pmt"
                Case CN_PAT_RESPONSIBILITY_10
                    dv.Item(i).Item("TRANSACTION") = ""
                Case CN_INTEREST_RATE_11
                    dv.Item(i).Item("TRANSACTION") = "Int. Rate"
                Case CN_FILING_FEE_12
                    dv.Item(i).Item("TRANSACTION") = "Filing Fee"
                Case Else
                    dv.Item(i).Item("TRANSACTION") = ""
            End Select
            ' The payment-type label is chosen by precedence. A credit link wins and also clears
            ' IDPMTYPE, keeping the row out of the per-type totals. Otherwise a pay-type id is
            ' looked up by name. Otherwise the basic payment method is used.
            If CInt(dv.Item(i).Item("IDCOPAY")) > 0 Then
                dv.Item(i).Item("PAYMENTTYPE") = "Credit Applied"
                dv.Item(i).Item("IDPMTYPE") = "0"
            Else
                If CInt(dv.Item(i).Item("IDPAYTYPE")) > 0 Then
                    dv.Item(i).Item("PAYMENTTYPE") = DM.PayType.GetNameById(dv.Item(i).Item("IDPAYTYPE"))
                Else
                    Select Case CInt(dv.Item(i).Item("IDPMTYPE"))
                        Case CN_CASH_1
                            dv.Item(i).Item("PAYMENTTYPE") = "Cash"
                        Case CN_CHECK_2
                            'next line changed to include check number in the Check entry
                            dv.Item(i).Item("PAYMENTTYPE") = "Check# " & dv.Item(i).Item("CHECKNO").ToString.Trim
                        Case CN_CREDITCARD_3
                            dv.Item(i).Item("PAYMENTTYPE") = "Credit Card"
                        Case CN_EFT_4
                            dv.Item(i).Item("PAYMENTTYPE") = "EFT"
                        Case Else
                            dv.Item(i).Item("PAYMENTTYPE") = ""
                    End Select
                End If
            End If

            ' A claim filed outside ReportFrom to ReportTo gets a fixed early FILEDATE and a zero
            ' TOTALCHARG. That keeps its charges out of any charge totals for this period while
            ' its payment rows still appear. Both comparisons run because Or does not
            ' short-circuit.
            If CDate(dv.Item(i).Item("FILEDATE")) < oParams.ReportFrom Or CDate(dv.Item(i).Item("FILEDATE")) > oParams.ReportTo Then
                dv.Item(i).Item("FILEDATE") = #12/30/1899#
                dv.Item(i).Item("TOTALCHARG") = 0D
            End If
        Next

        Return dv
    End Function

    ''' <summary>
    ''' Any exception in the lookup or Substring, such as an INSTYPE shorter than three characters
    ''' or a missing row, is swallowed and leaves "". For example, an INSTYPE of "commercial" gives
    ''' "COM".
    ''' </summary>
    Private Function GetPayerType(ByVal Id As Integer) As String
        Dim PayerType As String = ""
        If Id <= 0 Then
            Return ""
        Else
            Try
                PayerType = DM.InsurDetails.GetRowById(Id)("INSTYPE").ToString.Substring(0, 3).ToUpper
            Catch ex As Exception
            End Try
            Return PayerType
        End If
    End Function

    ''' <summary>
    ''' Loads credits (COPAY rows with AMOUNT &gt; 0) dated within the report period into dvCopay,
    ''' optionally for one provider. PAID is computed as AMOUNT minus BALANCE. Each row is then
    ''' given a payment-method label from IDPMTYPE.
    ''' </summary>
    Private Sub GetCredit()
        Dim st As String = ""
        If oParams.IdProvider > 0 Then
            st &= " AND COPAY.IDPROVIDER = " & oParams.IdProvider.ToString
        End If
        st &= " AND COPAY.DATE >= " & DtoC(oParams.ReportFrom) & " AND COPAY.DATE <= " & DtoC(oParams.ReportTo)

        dvCopay = DM.GetData("SELECT 	COPAY.IDPATIENT, 	COPAY.DATE, 	COPAY.AMOUNT, 	COPAY.BALANCE, 	COPAY.AMOUNT - COPAY.BALANCE AS PAID, 	COPAY.IDPMTYPE, '' as PAYMENTTYPE FROM 	COPAY WHERE AMOUNT>0 " & st)

        For i As Integer = 0 To dvCopay.Count - 1
            Select Case CInt(dvCopay.Item(i).Item("IDPMTYPE"))
                Case CN_CASH_1
                    dvCopay.Item(i).Item("PAYMENTTYPE") = "Cash"
                Case CN_CHECK_2
                    dvCopay.Item(i).Item("PAYMENTTYPE") = "Check"
                Case CN_CREDITCARD_3
                    dvCopay.Item(i).Item("PAYMENTTYPE") = "Credit Card"
                Case CN_EFT_4
                    dvCopay.Item(i).Item("PAYMENTTYPE") = "EFT"
                Case Else
                    dvCopay.Item(i).Item("PAYMENTTYPE") = ""
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Same as GetCredit but from oParams.YTD through ReportTo, filling dvCopay_YTD.
    ''' GetTotalCreditReceived_YTD reads that view.
    ''' </summary>
    Private Sub GetCredit_YTD()
        Dim st As String = ""
        If oParams.IdProvider > 0 Then
            st &= " AND COPAY.IDPROVIDER = " & oParams.IdProvider.ToString
        End If
        st &= " AND COPAY.DATE >= " & DtoC(oParams.YTD) & " AND COPAY.DATE <= " & DtoC(oParams.ReportTo)

        dvCopay_YTD = DM.GetData("SELECT 	COPAY.IDPATIENT, 	COPAY.DATE, 	COPAY.AMOUNT, 	COPAY.BALANCE, 	COPAY.AMOUNT - COPAY.BALANCE AS PAID, 	COPAY.IDPMTYPE, '' as PAYMENTTYPE FROM 	COPAY WHERE AMOUNT>0 " & st)

        For i As Integer = 0 To dvCopay_YTD.Count - 1
            Select Case CInt(dvCopay_YTD.Item(i).Item("IDPMTYPE"))
                Case CN_CASH_1
                    dvCopay_YTD.Item(i).Item("PAYMENTTYPE") = "Cash"
                Case CN_CHECK_2
                    dvCopay_YTD.Item(i).Item("PAYMENTTYPE") = "Check"
                Case CN_CREDITCARD_3
                    dvCopay_YTD.Item(i).Item("PAYMENTTYPE") = "Credit Card"
                Case CN_EFT_4
                    dvCopay_YTD.Item(i).Item("PAYMENTTYPE") = "EFT"
                Case Else
                    dvCopay_YTD.Item(i).Item("PAYMENTTYPE") = ""
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns the period credits of one patient. The row filter is set on a fresh copy made by
    ''' ToTable, so the shared dvCopay and other callers keep seeing every row. GetCredit must have
    ''' run first.
    ''' </summary>
    Public Shared Function GetCredit(ByVal IdPatient As Integer) As DataView
        Dim dvDetail As DataView = dvCopay.ToTable.DefaultView
        dvDetail.RowFilter = " IDPATIENT = " & IdPatient.ToString

        Return dvDetail
    End Function

    ''' <summary>
    ''' Loads year-to-date transactions into dv_YTD using the same joins as GetData, but with fewer
    ''' columns and lighter labelling. It has no pay-type lookup or credit-applied handling, and it
    ''' keeps FILEDATE and TOTALCHARG as stored. The deductible types get an empty TRANSACTION here.
    ''' </summary>
    Private Function GetData_YTD() As DataView


        dv_YTD = DM.GetData("SELECT 	P.ID, P.AMOUNT, P.IDCLAIMS, 	P.IDCOPAY,    P.PNBDATE, 	P.PNBTYPE, 	P.PNBTYPE2, 	P.IDPMTYPE, 	P.IDPATIENT,     P.IDINSURDET, C.DOS,C.FILEDATE,C.BALANCE, C.TOTALCHARG, C.IDRENDPROV, C.IDFACILITY, C.IDINSUR, TRIM(P1.FIRSTNAME) AS FIRSTNAME,TRIM(P1.LASTNAME) AS LASTNAME,P1.PAN,  P2.DOB, P2.IDPATGROUP,  '' as PAYERTYPE, '' as TRANSACTION, '' as PAYMENTTYPE,  IFNULL(TRIM(I.NAME),'Patient') AS INSURNAME" _
                         & " FROM 	PAYNADJ P LEFT JOIN CLAIMS C ON C.ID = P.IDCLAIMS LEFT JOIN PATIENT1 P1 ON P1.ID = P.IDPATIENT LEFT JOIN PATIENT2 P2 ON P2.ID = P.IDPATIENT LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY LEFT JOIN PATGROUP PG ON PG.ID = P2.IDPATGROUP LEFT JOIN INSURDETAILS IDET ON IDET.ID = P.IDINSURDET LEFT JOIN INSUR I ON I.ID = IDET.IDINSUR " _
                         & GetFilter(True, oParams.YTD) & " ORDER BY LASTNAME, FIRSTNAME, DOS, PNBDATE")

        For i As Integer = 0 To dv_YTD.Count - 1
            dv_YTD.Item(i).Item("PAYERTYPE") = GetPayerType(dv_YTD.Item(i).Item("IDINSURDET"))
            Select Case CInt(dv_YTD.Item(i).Item("PNBTYPE"))
                Case CN_PAYMENT_1
                    dv_YTD.Item(i).Item("TRANSACTION") = "Payment"
                Case CN_BILLED_2
                    dv_YTD.Item(i).Item("TRANSACTION") = "Billed"
                Case CN_ADJUSTMENTS_3
                    dv_YTD.Item(i).Item("TRANSACTION") = "Adjustment"
                Case CN_REFUND_4
                    dv_YTD.Item(i).Item("TRANSACTION") = "Refund"
                Case CN_COPAY_5
                    dv_YTD.Item(i).Item("TRANSACTION") = "Co-Pay"
                Case CN_DEDUCTIBLE_BILLED_6
                    dv_YTD.Item(i).Item("TRANSACTION") = ""
                Case CN_DOCUMENT_7
                    dv_YTD.Item(i).Item("TRANSACTION") = "Document"
                Case CN_REASSIGN_8
                    dv_YTD.Item(i).Item("TRANSACTION") = "Reassign"
                Case CN_DEDUCTIBLE_PAYMENT_9
                    dv_YTD.Item(i).Item("TRANSACTION") = ""
                Case CN_PAT_RESPONSIBILITY_10
                    dv_YTD.Item(i).Item("TRANSACTION") = ""
                Case CN_INTEREST_RATE_11
                    dv_YTD.Item(i).Item("TRANSACTION") = "Int. Rate"
                Case CN_FILING_FEE_12
                    dv_YTD.Item(i).Item("TRANSACTION") = "Filing Fee"
                Case Else
                    dv_YTD.Item(i).Item("TRANSACTION") = ""
            End Select

            ' IDPMTYPE is labelled as stored. A credit-linked row keeps its original method here,
            ' unlike in GetData.
            Select Case CInt(dv_YTD.Item(i).Item("IDPMTYPE"))
                Case CN_CASH_1
                    dv_YTD.Item(i).Item("PAYMENTTYPE") = "Cash"
                Case CN_CHECK_2
                    dv_YTD.Item(i).Item("PAYMENTTYPE") = "Check"
                Case CN_CREDITCARD_3
                    dv_YTD.Item(i).Item("PAYMENTTYPE") = "Credit Card"
                Case CN_EFT_4
                    dv_YTD.Item(i).Item("PAYMENTTYPE") = "EFT"
                Case Else
                    dv_YTD.Item(i).Item("PAYMENTTYPE") = ""
            End Select
        Next



        Return dv_YTD
    End Function
    ''' <summary>
    ''' Fills both year-to-date views. The _YTD totals return 0 until this has run, through the
    ''' Nothing and Table checks in GetDataViewSum_YTD.
    ''' </summary>
    Private Sub LoadData_YTD()
        GetData_YTD()
        GetCredit_YTD()
    End Sub

    ''' <summary>
    ''' Report options read through oParams by the loaders and filters. ReportFrom and ReportTo
    ''' default to the current moment, and YTD defaults to January 1 of the current year. Each id
    ''' filter takes effect only when its id is above 0. The name fields default to "All".
    ''' IdAccident filters on C.IDCLACON in GetFilter.
    ''' </summary>
    Public Class RptParams
        Public RepType As String = "TRANSACT"
        Public ReportFrom As Date = Date.Now
        Public ReportTo As Date = Date.Now
        Public YTD As Date = New Date(Now.Year, 1, 1)
        Public ReportType As Reports.ReportType = Reports.ReportType.Detail
        Public IsIncludeChargesDetails As Boolean = False
        Public IsAllProviders As Boolean = False
        Public IsAllPatGroups As Boolean = False
        Public IsAllFacilities As Boolean = False
        Public IsFileDate As Boolean = US.LsIsFileDate
        Public IdProvider As Integer = C_ID_INVALID
        Public IdPatGroup As Integer = C_ID_INVALID
        Public IdFacility As Integer = C_ID_INVALID
        Public IdInsur As Integer = C_ID_INVALID
        Public ProviderName As String = "All"
        Public PatGroupName As String = "All"
        Public FacilityName As String = "All"
        Public InsurName As String = "All"
        Public RptTitleDates As String = ""
        Public IsIncludeYTD As Boolean = False
        Public IdAccident As Integer = C_ID_INVALID
    End Class

End Class
