' Works out per-claim and per-patient money figures from the CLAIMS, PAYNADJ and PATIENT2 tables,
' and records bill-sent entries in PAYNADJ. GetClaimInsurBalance reads a claim's PAYNADJ rows in
' date order and turns each row's two type columns into flags. It ranks those flags into one
' state, and that state decides whether the result is zero, the claim balance or a stored
' responsibility amount. The per-patient totals call it, or GetClaimPatPortion, once per unpaid
' claim. The bill-sent overloads all lead into one private routine per claim, which writes or
' updates a PNBTYPE 2 row and then marks the claim.
Imports MySql.Data.MySqlClient

Partial Friend Class DataManager

    ''' <summary>
    ''' Returns zero, the claim balance or one stored row amount, depending on the state derived
    ''' below; the result is never a running sum of the PAYNADJ amounts.
    ''' </summary>
    Friend Function GetClaimInsurBalance(ByVal IdClaim As Integer, ByVal IdPatient As Integer) As Decimal
        Dim nBillSent As Integer
        ' Any of the four coverage rows may be Nothing, and a missing row leaves its coverage flag
        ' False.
        Dim rwInsurDet1 As DataRow = GetInsDetRowByType(IdPatient, PRIMARY)
        Dim rwInsurDet2 As DataRow = GetInsDetRowByType(IdPatient, SECONDARY)
        Dim rwInsurDet3 As DataRow = GetInsDetRowByType(IdPatient, INDEPENDENT)
        Dim rwInsurDet4 As DataRow = GetInsDetRowByType(IdPatient, TERTIARY)
        Dim lsIsPrimaryCovered As Boolean = False
        Dim lsIsSecondaryCovered As Boolean = False
        Dim lsIsTertiaryCovered As Boolean = False
        Dim lsIsIndependentCovered As Boolean = False
        Dim dtPat As DataView
        dtPat = DM.GetData("select * from PATIENT2 where ID=" & IdPatient.ToString)
        ' Coverage flags are set only when exactly one PATIENT2 row matches, and an IDINSUR above
        ' zero counts as covered.
        If dtPat IsNot Nothing AndAlso dtPat.Count = 1 Then
            If rwInsurDet1 IsNot Nothing Then
                lsIsPrimaryCovered = CInt(rwInsurDet1.Item("IDINSUR")) > 0
            End If
            If rwInsurDet2 IsNot Nothing Then
                lsIsSecondaryCovered = CInt(rwInsurDet2.Item("IDINSUR")) > 0
            End If
            If rwInsurDet3 IsNot Nothing Then
                lsIsTertiaryCovered = CInt(rwInsurDet3.Item("IDINSUR")) > 0
            End If
            If rwInsurDet4 IsNot Nothing Then
                lsIsIndependentCovered = CInt(rwInsurDet4.Item("IDINSUR")) > 0
            End If
        End If
        Dim dtPaymentList As DataView
        ' Rows come in PNBDATE then ID order, so wherever a later row overwrites a flag or amount,
        ' the newest entry wins.
        dtPaymentList = DM.GetData("select ID,PNBDATE,AMOUNT,PNBTYPE,PNBTYPE2 from PAYNADJ where IDCLAIMS=" & IdClaim.ToString & " order by PNBDATE,ID")
        Dim rww As DataRowView
        Dim lsBilling1 As Boolean
        Dim lsBilling2 As Boolean
        Dim lsBilling3 As Boolean
        Dim lsBilling4 As Boolean
        Dim lsPatBilling As Boolean
        Dim csType As String
        Dim lsIsPatPortionPaid As Boolean
        Dim lsIsPrimaryBilled As Boolean
        Dim lsIsSecondaryBilled As Boolean
        Dim lsIsPatientBilled As Boolean
        Dim lsIsTertiaryBilled As Boolean
        Dim lsIsIndependentBilled As Boolean
        Dim lsIsLawyerBilled As Boolean
        Dim dbPrimaryResponsibility As Decimal
        Dim lsIsPatRespSet As Boolean
        Dim lsIsPatResponsibility As Boolean
        Dim lsIsInterestRate As Boolean
        Dim lsIsFilingFee As Boolean
        Dim i As Integer
        lsBilling1 = False
        lsBilling2 = False
        lsBilling3 = False
        lsBilling4 = False
        lsPatBilling = False
        lsIsInterestRate = False
        lsIsFilingFee = False
        dbPrimaryResponsibility = 0
        For i = 0 To dtPaymentList.Count - 1
            rww = dtPaymentList.Item(i)
            ' The key is the two type numbers joined as text, for example PNBTYPE 10 and PNBTYPE2
            ' 3 give "103". It is compared with the CN_ string constants below.
            csType = CInt(rww.Item("PNBTYPE")).ToString & CInt(rww.Item("PNBTYPE2")).ToString
            ' These six flags are cleared for every row, so after the loop they reflect only the
            ' last row. The lsBilling, lsPatBilling, responsibility, interest, filing fee and
            ' lawyer flags instead stay True once any row sets them.
            lsIsPatPortionPaid = False
            lsIsPrimaryBilled = False
            lsIsSecondaryBilled = False
            lsIsPatientBilled = False
            lsIsTertiaryBilled = False
            lsIsIndependentBilled = False
            Select Case csType
                ' Cases with no body accept a known type without changing any flag; without them
                ' such keys would fall to Case Else and raise the Er453 message.
                Case CN_PAYMENT_PRIMARY_11
                    lsBilling1 = True
                Case CN_PAYMENT_SECONDARY_12
                    lsBilling2 = True
                Case CN_PAYMENT_TERTIARY_16
                    lsBilling3 = True
                Case CN_PAYMENT_INDEPENDENT_17
                    lsBilling4 = True
                Case CN_PAYMENT_PATIENT_13
                    lsPatBilling = True
                Case CN_PAYMENT_LAWYER_14
                Case CN_PAYMENT_DOCS_15
                Case CN_BILLED_PRIMARY_21
                    lsIsPrimaryBilled = True
                Case CN_BILLED_SECONDARY_22
                    lsIsSecondaryBilled = True
                Case CN_BILLED_TERTIARY_26
                    lsIsTertiaryBilled = True
                Case CN_BILLED_INDEPENDENT_27
                    lsIsIndependentBilled = True
                Case CN_BILLED_PATIENT_23
                    lsIsPatientBilled = True
                Case CN_BILLED_LAWYER_24
                    lsIsLawyerBilled = True
                Case CN_BILLED_DOCS_25
                Case CN_ADJUSTMENTS_PRIMARY_31
                Case CN_ADJUSTMENTS_SECONDARY_32
                Case CN_ADJUSTMENTS_TERTIARY_36
                Case CN_ADJUSTMENTS_INDEPENDENT_37
                Case CN_ADJUSTMENTS_PATIENT_33
                Case CN_ADJUSTMENTS_LAWYER_34
                Case CN_ADJUSTMENTS_DOCS_35
                Case CN_REFUND_PRIMARY_41
                Case CN_REFUND_SECONDARY_42
                Case CN_REFUND_TERTIARY_46
                Case CN_REFUND_INDEPENDENT_47
                Case CN_REFUND_PATIENT_43
                Case CN_REFUND_LAWYER_44
                Case CN_REFUND_DOCS_45
                Case CN_COPAY_PRIMARY_51
                    lsBilling1 = True
                Case CN_COPAY_SECONDARY_52
                Case CN_COPAY_TERTAIRY_56
                Case CN_COPAY_INDEPENDENT_57
                Case CN_COPAY_PATIENT_53
                Case CN_COPAY_LAWYER_54
                Case CN_COPAY_DOCS_55
                Case CN_DEDUCTIBLE_PRIMARY_61
                    lsBilling1 = True
                Case CN_DEDUCTIBLE_SECONDARY_62
                Case CN_DEDUCTIBLE_TERTIARY_66
                Case CN_DEDUCTIBLE_INDEPENDENT_67
                Case CN_DEDUCTIBLE_PATIENT_63
                Case CN_DEDUCTIBLE_LAWYER_64
                Case CN_DEDUCTIBLE_DOCS_65
                Case CN_DOCUMENT_PRIMARY_71
                Case CN_DOCUMENT_SECONDARY_72
                Case CN_DOCUMENT_TERTIARY_76
                Case CN_DOCUMENT_INDEPENDENT_77
                Case CN_DOCUMENT_PATIENT_73
                    lsPatBilling = True
                Case CN_DOCUMENT_LAWYER_74
                Case CN_DOCUMENT_DOCS_75
                Case CN_REASSIGN_PRIMARY_81
                Case CN_REASSIGN_SECONDARY_82
                Case CN_REASSIGN_TERTIARY_86
                Case CN_REASSIGN_INDEPENDENT_87
                Case CN_REASSIGN_PATIENT_83
                    ' A reassignment to the patient stores the row's amount, which is what the
                    ' function returns when the final state is 9.
                    lsIsPatPortionPaid = True
                    lsIsPatRespSet = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_REASSIGN_LAWYER_84
                Case CN_REASSIGN_DOCS_85
                Case CN_DEDUCTIBLE_PAYMENT_PRIMARY_91
                    lsBilling1 = True
                Case CN_DEDUCTIBLE_PAYMENT_SECONDARY_92
                    lsBilling2 = True
                Case CN_DEDUCTIBLE_PAYMENT_TERTIARY_96
                    lsBilling3 = True
                Case CN_DEDUCTIBLE_PAYMENT_INDEPENDENT_97
                    lsBilling4 = True
                Case CN_DEDUCTIBLE_PAYMENT_PATIENT_93
                    lsPatBilling = True
                Case CN_DEDUCTIBLE_PAYMENT_LAWYER_94
                Case CN_DEDUCTIBLE_PAYMENT_DOCS_95
                ' Every patient-responsibility variant writes its row's amount to the same
                ' variable, so the last such row by date sets the value returned for state 14.
                Case CN_PAT_RESPONSIBILITY_PRIMARY_101
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_SECONDARY_102
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_TERTIARY_106
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_INDEPENDENT_107
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_PATIENT_103
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_LAWYER_104
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_RESPONSIBILITY_DOCS_105
                    lsIsPatResponsibility = True
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_INTEREST_RATE_113
                    lsIsInterestRate = True
                    ' The interest row also overwrites dbPrimaryResponsibility, but any interest
                    ' or filing-fee row forces state 15, which returns the claim balance instead.
                    dbPrimaryResponsibility = CDec(rww.Item("AMOUNT"))
                Case CN_PAT_FILING_FEE_123
                    lsIsFilingFee = True
                Case Else
                    ' Unknown type keys do not stop the loop. The message names the payment ID,
                    ' the key, and the patient's full name when the patient row was found,
                    ' otherwise the patient ID.
                    ShowError("Er453 - Check Payment Id : " & dtPaymentList.Item(i).Item("ID").ToString & ", Type:" & csType & ", Patient : " & If(dtPat IsNot Nothing AndAlso dtPat.Count > 0, DM.Patient.GetFullName(CInt(dtPat.Item(0).Item("ID"))), IdPatient.ToString))
            End Select
        Next i
        ' Later assignments override earlier ones, so the checks run from lowest to highest
        ' precedence, and a lawyer billing always ends as 16. Example: a primary payment row
        ' followed by a patient responsibility row of 40, with no interest, filing fee or lawyer
        ' rows, ends at 14, and the function returns 40.
        nBillSent = 0
        If lsIsPatientBilled Then nBillSent = 3
        If lsBilling1 And Not lsIsSecondaryCovered Then nBillSent = 1
        ' With neither primary nor secondary coverage the state becomes 4 even when no PAYNADJ
        ' rows exist, so such a claim returns the claim balance. This also applies when the
        ' patient row was not found, since the coverage flags then stay False.
        If Not lsIsPrimaryCovered And Not lsIsSecondaryCovered Then nBillSent = 4
        If lsBilling2 Then nBillSent = 2
        If lsBilling3 Then nBillSent = 10
        If lsBilling4 Then nBillSent = 11
        If lsIsTertiaryBilled Then nBillSent = 12
        If lsIsIndependentBilled Then nBillSent = 13
        If lsIsSecondaryBilled Then nBillSent = 6
        If lsIsPrimaryBilled Then nBillSent = 17
        If lsIsPatPortionPaid Then nBillSent = 7
        ' The 8/9 split depends on whether any primary-side row was seen. Both need a patient
        ' reassignment without a patient-side billing row, and only 9 returns the stored amount.
        If lsBilling1 Then
            If lsIsPatRespSet And Not lsPatBilling Then nBillSent = 8
        Else
            If lsIsPatRespSet And Not lsPatBilling Then nBillSent = 9
        End If
        If lsIsPatResponsibility Then nBillSent = 14
        If lsIsInterestRate Or lsIsFilingFee Then nBillSent = 15
        If lsIsLawyerBilled Then nBillSent = 16
        ' States 3, 7, 8 and 16 have empty cases, so, like unknown states, they return the Decimal
        ' default of zero.
        Select Case nBillSent
            Case 0
                GetClaimInsurBalance = 0
            Case 1, 2, 4, 6, 10, 11, 12, 13, 15, 17
                GetClaimInsurBalance = GetClaimBalance(IdClaim, True)
            Case 9, 14
                GetClaimInsurBalance = dbPrimaryResponsibility
            Case 3
            Case 7
            Case 8
            Case 16
            Case Else
                GetClaimInsurBalance = 0
        End Select
        ' Both views are cleared and disposed before returning; callers receive only the Decimal.
        dtPaymentList.Table.Clear()
        dtPaymentList.Dispose()
        dtPaymentList = Nothing
        dtPat.Table.Clear()
        dtPat.Dispose()
        dtPat = Nothing
    End Function

    Friend Function GetPatientPortionByPatient(ByVal IdPatient As Integer) As Decimal
        Dim i As Integer
        Dim dt As DataView
        Dim sum As Decimal

        ' Patient IDs below 1 return zero without touching the database.
        If IdPatient < 1 Then
            Return 0
        Else
            ' Only unpaid claims count. Claims flagged ISNOTBILL contribute their stored BALANCE
            ' directly, and every other claim's share comes from GetClaimPatPortion. Example: an
            ' ISNOTBILL claim with balance 25 and a billable claim whose portion is 15 total 40.
            dt = GetData("select ID, ISNOTBILL, TOTALCHARG, BALANCE from CLAIMS where !PAID and IDPATIENT=" & IdPatient.ToString)
            For i = 0 To dt.Count - 1
                If CBool(dt.Item(i).Item("ISNOTBILL")) Then
                    sum += CDec(dt.Item(i).Item("balance"))
                Else
                    sum += GetClaimPatPortion(CInt(dt.Item(i).Item("ID")), IdPatient)
                End If
            Next i
            dt.Table.Clear()
            dt.Dispose()
            dt = Nothing
            Return sum
        End If

    End Function

    Friend Function GetPatientCollectedCoPay(ByVal IdPatient As Integer, Optional ByVal DateFrom As Date = #12/30/1899#, Optional ByVal DateTo As Date = #12/30/1899#) As Decimal
        GetPatientCollectedCoPay = 0
        ' The date #12/30/1899# marks an omitted range, and only DateFrom is tested. A caller
        ' passing DateFrom must also pass DateTo, or the default DateTo becomes the upper bound.
        ' Rows with IDCOPAY above zero count as copay collections.
        If DateFrom = #12/30/1899# Then
            GetPatientCollectedCoPay = DM.GetDataFieldDec("select sum(amount) from paynadj  where IDPATIENT =  " & IdPatient.ToString & " and IDCOPAY> 0 ")
        Else
            GetPatientCollectedCoPay = DM.GetDataFieldDec("select sum(amount) from paynadj  where IDPATIENT =  " & IdPatient.ToString & " and IDCOPAY> 0 " _
                                          & " and pnbdate >= " & Main.DtoC(DateFrom) & " and PNBDATE <= " & Main.DtoC(DateTo))
        End If

    End Function

    Friend Function GetPatientCoPayDue(IdPatient As Integer) As Decimal
        Dim dbDue As Decimal

        ' Due copay is the copay on claims with a positive balance, minus PAYNADJ amounts of type
        ' CN_COPAY_5 on claims that have copay, a positive balance and are not paid. Example:
        ' copays of 20 and 30 with 20 already posted give 30. ifnull turns empty sums into zero.
        dbDue = Main.DM.GetDataFieldDec("select ifnull(sum(copay),0) from claims where CLAIMS.BALANCE>0 AND IDPATIENT = " & IdPatient.ToString)
        dbDue -= Main.DM.GetDataFieldDec(String.Format("SELECT ifnull(SUM(P.AMOUNT),0) FROM PAYNADJ P INNER JOIN CLAIMS C ON C.ID = P.IDCLAIMS WHERE P.IDPATIENT = {0} AND C.COPAY > 0 AND C.BALANCE >0 AND NOT C.PAID AND P.PNBTYPE ={1}", IdPatient.ToString, CN_COPAY_5))
        Return dbDue
    End Function

    Friend Function GetInsurBalanceByPatient(ByVal IdPatient As Integer) As Decimal
        Dim i As Integer
        Dim dt As DataView
        Dim psum As Decimal

        If IdPatient < 1 Then
            Return 0
        Else
            ' ISNOTBILL claims are skipped. Each remaining unpaid claim costs a full
            ' GetClaimInsurBalance run, with its own PATIENT2 and PAYNADJ queries.
            dt = GetData("select ID, ISNOTBILL, TOTALCHARG from CLAIMS where !PAID and IDPATIENT=" & IdPatient.ToString)
            For i = 0 To dt.Count - 1
                If Not CBool(dt.Item(i).Item("ISNOTBILL")) Then
                    psum += GetClaimInsurBalance(CInt(dt.Item(i).Item("ID")), IdPatient)
                End If
            Next i
            dt.Table.Clear()
            dt.Dispose()
            dt = Nothing
            Return psum
        End If

    End Function

    Friend Function GetInterestRatePatient(ByVal IdPatient As Integer) As Decimal
        ' The left join keeps PAYNADJ rows, but the conditions on CLAIMS columns drop rows with no
        ' matching claim. GROUP BY gives one summed row per claim, and GetDataSum turns that
        ' result into the returned figure.
        Return Main.DM.GetDataSum("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ LEFT JOIN CLAIMS ON CLAIMS.ID = PAYNADJ.IDCLAIMS WHERE PAYNADJ.IDPATIENT = " _
                                  & IdPatient.ToString & " AND CLAIMS.BALANCE <> 0 AND !PAID AND PNBTYPE = " & Main.CN_INTEREST_RATE_11.ToString & " GROUP BY IDCLAIMS")
    End Function

    Friend Function GetFilingFeePatient(ByVal IdPatient As Integer) As Decimal
        ' Same query as the interest version, filtered on CN_FILING_FEE_12 instead.
        Return Main.DM.GetDataSum("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ LEFT JOIN CLAIMS ON CLAIMS.ID = PAYNADJ.IDCLAIMS WHERE PAYNADJ.IDPATIENT = " _
                                  & IdPatient.ToString & " AND CLAIMS.BALANCE <> 0 AND !PAID AND PNBTYPE = " & Main.CN_FILING_FEE_12.ToString & " GROUP BY IDCLAIMS")
    End Function

    Friend Function GetInterestRatePatientAndFilingFeePatient(ByVal IdPatient As Integer) As Decimal
        ' Takes PNBTYPE values 11 and 12 in one query with no grouping, so the result is a single
        ' total row.
        Return Main.DM.GetDataSum("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ LEFT JOIN CLAIMS ON CLAIMS.ID = PAYNADJ.IDCLAIMS WHERE PAYNADJ.IDPATIENT = " _
                                  & IdPatient.ToString & " AND CLAIMS.BALANCE <> 0 AND !PAID AND PNBTYPE in (11,12)")
    End Function

    ''' <summary>
    ''' The public entry points pass different IsTotalSum values to the shared routine: False here
    ''' and for a single claim, True for the arPat1500 batch.
    ''' </summary>
    Friend Sub AddBillSentRest(ByRef Ids As ArrayList, ByVal dDate As Date, ByVal PNBType2 As Integer)
        _AddBillSent(Ids, dDate, PNBType2, False)
    End Sub

    Friend Sub AddBillSent(ByRef Id As Integer, ByVal dDate As Date, ByVal PNBType2 As Integer)
        _AddBillSent(Id, dDate, PNBType2, False, False)
    End Sub
    ''' <summary>
    ''' Walks every patient in the batch and each of its claims, sending one bill-sent entry per
    ''' claim ID.
    ''' </summary>
    Friend Sub AddBillSent(ByRef arPats As arPat1500, ByVal dDate As Date, ByVal PnbType2 As Integer)
        Dim i As Integer, s As Integer, vid As Integer
        Dim lsIsTotalSum As Boolean = True
        For i = 0 To arPats.Count - 1
            For s = 0 To arPats.Item(i).Claims.Count - 1
                vid = arPats.Item(i).Claims.Item(s).Id
                _AddBillSent(vid, dDate, PnbType2, lsIsTotalSum, False)
            Next s
        Next i
    End Sub

    ''' <summary>
    ''' Converts each ArrayList item to an Integer claim ID and forwards it with IsIgnorePatPortion
    ''' False.
    ''' </summary>
    Private Sub _AddBillSent(ByRef Ids As ArrayList, ByVal dDate As Date, ByVal PnbType2 As Integer, ByVal IsTotalSum As Boolean)
        Dim i As Integer, Id As Integer
        For i = 0 To Ids.Count - 1
            Id = CInt(Ids.Item(i))
            _AddBillSent(Id, dDate, PnbType2, IsTotalSum, False)
        Next i
    End Sub

    Private Sub _AddBillSent(ByRef IdClaim As Integer, ByVal dDate As Date, ByVal PnbType2 As Integer, ByVal IsTotalSum As Boolean, ByVal IsIgnorePatPortion As Boolean)
        Dim Id As Integer
        Dim dt As DataView, dt1 As DataView
        Dim cs As String
        Dim IdPatient As Integer
        Dim n1 As Integer
        Dim dbTotalCharg As Decimal, dbBalance As Decimal, dbPatPortion As Decimal
        Dim dbPaymentsWw As Decimal, dbClaimBalance As Decimal
        Dim dbAdjustmentsIns As Decimal
        Dim lsIsPatPortionPaid As Boolean = False
        Try
            ' A claim ID with no row makes dt.Item(0) throw; the Catch reports it and nothing is
            ' written.
            dt = GetData("select * from CLAIMS where ID=" & IdClaim.ToString)
            If dt IsNot Nothing Then
                IdPatient = CInt(dt.Item(0).Item("IDPATIENT"))

                dbTotalCharg = CDec(dt.Item(0).Item("TOTALCHARG"))
                dbBalance = CDec(dt.Item(0).Item("BALANCE"))
                dbPatPortion = CDec(dt.Item(0).Item("PATPORT"))
                dbPaymentsWw = DM.GetDataFieldDec("SELECT SUM(AMOUNT) FROM PAYNADJ WHERE PNBTYPE = 1 AND PNBTYPE2 = 1 AND IDCLAIMS = " & IdClaim)
                dbAdjustmentsIns = DM.GetDataFieldDec("SELECT SUM(AMOUNT) FROM PAYNADJ WHERE ((PNBTYPE = 10 AND PNBTYPE2 = 3) OR (PNBTYPE = 8 AND PNBTYPE2 = 3)) AND IDCLAIMS = " & IdClaim)
                dbClaimBalance = DM.GetDataFieldDec("SELECT SUM(AMOUNT) FROM PAYNADJ WHERE PNBTYPE = 3 AND PNBTYPE2 = 1 AND IDCLAIMS = " & IdClaim)
                dbClaimBalance = DM.GetClaimBalance(IdClaim, True)

                ' lsIsPatPortionPaid is True when PATPORT is positive and the caller did not ask
                ' to ignore the patient portion; it chooses between the paired statements below.
                If Not IsIgnorePatPortion Then
                    If dbPatPortion > 0D Then
                        lsIsPatPortionPaid = True
                    End If
                End If

                ' Looks for an existing bill-sent row (PNBTYPE 2) for this claim, date and
                ' PnbType2. Repeating a send on the same day therefore rewrites that row instead
                ' of adding a second one.
                dt1 = GetData("select ID, IDCLAIMS from PAYNADJ " _
                            & "where PNBDATE=" & DtoC(dDate) & " and PNBTYPE=2 and PNBTYPE2=" & PnbType2.ToString & " and IDCLAIMS=" & _
                            IdClaim.ToString & " order by PNBDATE")
                If dt1 IsNot Nothing Then
                    Id = -1
                    ' Id stays -1 when nothing matches, which leads to an insert.
                    If dt1.Count > 0 Then Id = CInt(dt1.Item(dt1.Count - 1).Item("ID"))
                    If Id > 0 Then
                        If lsIsPatPortionPaid Then
                            ' The entry's amount is the claim's stored BALANCE column, replacing
                            ' whatever amount the row held.
                            cs = "update PAYNADJ set AMOUNT=" & dbBalance.ToString & ",PNBTYPE=2,PNBTYPE2=" & PnbType2.ToString & ",IDPAYTYPE=0 where ID=" & Id.ToString
                        Else
                            cs = "update PAYNADJ set AMOUNT=" & dbBalance.ToString & ",PNBTYPE=2,PNBTYPE2=" & PnbType2.ToString & ",IDPAYTYPE=0 where ID=" & Id.ToString
                        End If
                    Else
                        ' The new key comes from PK.GetNewId. IDINSURDET is filled from
                        ' GetInsurDetId for this PnbType2 and claim, and the remaining columns get
                        ' zero or empty defaults.
                        n1 = PK.GetNewId
                        If lsIsPatPortionPaid Then
                            cs = "insert into PAYNADJ (ID, IDPATIENT, PNBDATE, IDCLAIMS, AMOUNT, PNBTYPE, PNBTYPE2, IDPAYTYPE, CHECKNO,REFUND,ISDETAILS,IDCOPAY,COPAYAMO,IDPMTYPE,ISPRNNOTE,NOTE,ISEPAID,IDINSURDET) values (" _
                            & n1.ToString & "," & IdPatient.ToString & "," & DtoC(dDate) & "," & IdClaim.ToString & "," & _
                            dbBalance.ToString & ",2," & PnbType2.ToString & ",0,'',0,0,0,0,0,0,'',0, " & GetInsurDetId(PnbType2, IdClaim) & ")"
                        Else
                            cs = "insert into PAYNADJ (ID, IDPATIENT, PNBDATE, IDCLAIMS, AMOUNT, PNBTYPE, PNBTYPE2, IDPAYTYPE, CHECKNO,REFUND,ISDETAILS,IDCOPAY,COPAYAMO,IDPMTYPE,ISPRNNOTE,NOTE,ISEPAID,IDINSURDET) values (" _
                            & n1.ToString & "," & IdPatient.ToString & "," & DtoC(dDate) & "," & IdClaim.ToString & "," & _
                            dbBalance.ToString & ",2," & PnbType2.ToString & ",0,'',0,0,0,0,0,0,'',0, " & GetInsurDetId(PnbType2, IdClaim) & ")"
                        End If

                    End If
                    Dim cmd As New MySqlCommand(cs, GetConnection)
                    cmd.ExecuteNonQuery()
                    ' The bill flag and processed date are set only once the entry is written.
                    SetClaimPaynAdjBillFlag(IdClaim, PnbType2)
                    SetClaimProcessedDate(IdClaim)
                End If
            End If
        Catch ex As Exception
            ' Any failure, including one from the two claim updates, is reported through Main.mse
            ' and swallowed. The batch loops therefore carry on with the next claim.
            Main.mse(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Interest applies only when monthly interest is enabled and the patient has been billed on
    ''' this claim at least once and at least SI.BillCycles times; otherwise the result is zero.
    ''' Example: a balance of 200 with an interest value of 1.5 gives 3.
    ''' </summary>
    Friend Function GetCalcInterestRate(ByVal IdClaim As Integer) As Decimal
        Dim lsMonth As Integer
        Dim sta As PaynAdjStatus
        GetCalcInterestRate = 0
        If US.LsStatIsMonthlyInterest Then
            lsMonth = SI.BillCycles
            sta = DM.GetPaynAdjStatus(IdClaim)
            If sta.n_BILLED_PATIENT_COUNT > 0 Then
                If sta.n_BILLED_PATIENT_COUNT >= lsMonth Then
                    GetCalcInterestRate = Main.DM.GetClaimBalance(IdClaim, True) * (US.LsStatInterestRateValue / 100)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The first copy's result is discarded; only the second pair's success is returned.
    ''' </summary>
    Friend Function CopyRowData(ByRef rwOrig1 As DataRow, ByRef rwOrig2 As DataRow, ByRef rwCopy1 As DataRow, ByRef rwCopy2 As DataRow) As Boolean
        CopyRowData(rwOrig1, rwCopy1)
        Return CopyRowData(rwOrig2, rwCopy2)
    End Function

    ''' <summary>
    ''' Copies column by column using the copy's schema, reading the same-named column from the
    ''' original. A column missing from the original, or a null row, raises an exception that yields
    ''' False. Columns copied before the failure stay copied.
    ''' </summary>
    Friend Function CopyRowData(ByRef rwOrig As DataRow, ByRef rwCopy As DataRow) As Boolean
        Dim i As Integer, cs As String
        Try
            For i = 0 To rwCopy.Table.Columns.Count - 1
                cs = rwCopy.Table.Columns(i).ColumnName
                rwCopy.Item(i) = rwOrig.Item(cs)
            Next i
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
