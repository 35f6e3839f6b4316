' Builds the lines of a patient statement report from one claim, and supplies the claim query,
' payer names and patient notes used around it. GetRepStatmentDataByIdClaim returns one summary
' row per claim with patient, provider and insurance columns. FillClaim takes a claim row and a
' patient row, reads that claim's transactions and payments, and appends lines to the report, with
' GetPayer resolving who paid or was billed. Lines come in this order: a diagnosis line that also
' serves as the first procedure line, then procedures, then payments and adjustments, then an
' optional amount-due line. Notes are read and updated through the first PatNotes row matching the
' patient.
Partial Friend Class DataManager



#Region "Biling/Patient Statement"
    'Claim is claim or part of claim in accordance with grouping and split by page
    Private Sub FillClaim(ByVal IdClaim As Integer, ByVal rwClaim As DataRowView, ByVal ret As RepStatement, ByVal rwPatient As DataRowView, ByVal IsSumDue As Boolean, ByVal SumDue As Decimal, ByVal IsUB04 As Boolean)
        ' Lines are always appended to ret.arLines and ItemLast is the line being filled, so each
        ' AddLine must come before the property sets for its line. rwClaim supplies claim-level
        ' values and rwPatient supplies the insurer ids and patient ID. SumDue is used only when
        ' IsSumDue is True and the claim is not reassigned to the patient.
        Dim rwClaim2 As DataRowView
        ' ISPATREASS and PATPORT are read once here; in both layouts they decide the amount on the
        ' closing due line.
        Dim IsPatReass As Boolean = rwClaim("ISPATREASS")
        Dim PatPort As Decimal = rwClaim("PATPORT")

        'get transactions
        Dim dv As DataView = DM.GetData("select TRANSACT.* from TRANSACT where IDCLAIMS=" & IdClaim.ToString & " order by SERVFROM " & IIf(SI.IsPrintOldToNew = True, " ASC ", " DESC "))

        'get payments...
        Dim dvPNB As DataView = DM.GetData("select PAYNADJ.* from PAYNADJ where IDCLAIMS=" & IdClaim.ToString & " order by PAYNADJ.PNBDATE")
        ' Transactions arrive sorted by service date, ascending or descending according to
        ' SI.IsPrintOldToNew, and payments arrive sorted by PNBDATE; the lines below keep those
        ' orders.
        Dim rwPNB As DataRowView


        ' This is the only line added before the loops. It gathers diagnoses, and when the claim
        ' has at least one transaction it is reused as the first procedure line, because the
        ' procedure loops skip AddLine at index 0. With no transactions it stays a diagnosis-only
        ' line.
        ret.arLines.AddLine()

        ret.arLines.ItemLast.IsDiag = True

        For i As Integer = 0 To dv.Count - 1
            rwClaim2 = dv(i)
            ' Diagnosis ids from all six columns of every transaction are offered to this single
            ' line's diagnosis list.
            If US.LsStatIsDiagnosis Then
                ret.arLines.ItemLast.Diagnosis.CheckAddDiagnosis(rwClaim2("IDDIAGNOS"))
                ret.arLines.ItemLast.Diagnosis.CheckAddDiagnosis(rwClaim2("IDDIAGNOS2"))
                ret.arLines.ItemLast.Diagnosis.CheckAddDiagnosis(rwClaim2("IDDIAGNOS3"))
                ret.arLines.ItemLast.Diagnosis.CheckAddDiagnosis(rwClaim2("IDDIAGNOS4"))
                ret.arLines.ItemLast.Diagnosis.CheckAddDiagnosis(rwClaim2("IDDIAGNOS5"))
                ret.arLines.ItemLast.Diagnosis.CheckAddDiagnosis(rwClaim2("IDDIAGNOS6"))
            End If
        Next

        ret.IsUB04 = IsUB04

        ret.IdPrincipalDiag = rwClaim("IDPRINDIAG")

        Dim rwUBCode As DataRow
        ' The summary and DoS-only layouts share this branch. It differs from the detailed branch
        ' in three ways: UB-04 descriptions, the payer on patient-responsibility lines, and the
        ' patient credit balance, which only the detailed branch fills.
        If US.LsStatIsSummary Or US.LsStatIsDoSOnly Then 'in summary - all in one line
            'summary version

            For i As Integer = 0 To dv.Count - 1

                If i <> 0 Then ret.arLines.AddLine()
                ret.arLines.ItemLast.IsProc = True

                rwClaim2 = dv(i)

                ret.arLines.ItemLast.IsProc = True
                ret.arLines.ItemLast.DateLine = rwClaim2("SERVFROM")

                ret.arLines.ItemLast.UnitsCharg = rwClaim2("UNITSCHARG")
                ' Claim-level MINUTCHARG is added only to the first procedure line, and later
                ' lines get IsHideAmount. For example, UNITSCHARG 100 and 50 with MINUTCHARG 20
                ' give 120 on the first line and a hidden 50 on the second.
                If i = 0 Then
                    ret.arLines.ItemLast.UnitsCharg += rwClaim("MINUTCHARG")
                Else
                    ret.arLines.ItemLast.IsHideAmount = True
                End If

                ' UB-04 claims look codes up in UBCodesDBF by IDUBCODE and others in ProcCode by
                ' IDPROCCODE. A missing code row blanks the code, description and summary instead
                ' of failing.
                If IsUB04 Then
                    rwUBCode = DM.UBCodesDBF.GetRowById(rwClaim2("IDUBCODE"))
                    If rwUBCode Is Nothing Then
                        ret.arLines.ItemLast.Code = ""
                        ret.arLines.ItemLast.Description = ""
                        ret.arLines.ItemLast.Summary = ""
                    Else
                        ' In this layout a UB-04 line carries only the code; the detailed branch
                        ' also shows NAME.
                        ret.arLines.ItemLast.Code = CType(rwUBCode("CODE"), String).Trim
                        ret.arLines.ItemLast.Description = ""
                        ret.arLines.ItemLast.Summary = ""
                    End If
                Else
                    rwUBCode = DM.ProcCode.GetRowById(rwClaim2("IDPROCCODE"))
                    If rwUBCode Is Nothing Then
                        ret.arLines.ItemLast.Code = ""
                        ret.arLines.ItemLast.Description = ""
                        ret.arLines.ItemLast.Summary = ""
                    Else
                        ret.arLines.ItemLast.Code = CType(rwUBCode("CODE"), String).Trim
                        ' Trimming after the join drops the separating space when NAME2 is empty,
                        ' so NAME "Office visit" with a blank NAME2 gives "Office visit".
                        ret.arLines.ItemLast.Description = (CType(rwUBCode("NAME"), String).Trim & " " & rwUBCode("NAME2")).Trim
                        ret.arLines.ItemLast.Summary = rwUBCode("SUMMARY").ToString.Trim
                    End If
                End If

            Next

            'get pay/nadj
            For i As Integer = 0 To dvPNB.Count - 1
                rwPNB = dvPNB(i)


                ' Each payment or adjustment row gets its own new line after all procedure lines,
                ' flagged IsPaynAdj plus one type flag chosen below.
                ret.arLines.AddLine()

                ret.arLines.ItemLast.IsPaynAdj = True

                ret.arLines.ItemLast.DateLine = rwPNB("PNBDATE")
                ret.arLines.ItemLast.Amount = rwPNB("AMOUNT")

                Dim PbnType As Integer = rwPNB("PNBTYPE")
                Dim PbnType2 As Integer = rwPNB("PNBTYPE2")

                ret.arLines.ItemLast.Note = CType(rwPNB("NOTE"), String).Trim
                ret.arLines.ItemLast.IsPrnNote = rwPNB("ISPRNNOTE")
                ret.arLines.ItemLast.IdPaynAdj = rwPNB("ID")
                'Payment
                Select Case PbnType
                    Case CN_PAYMENT_1
                        ret.arLines.ItemLast.IsPayment = True
                        ' PNBTYPE2 names the payer source: CN_LAWYER_4 prints Lawyer, and any
                        ' other value goes to GetPayer, which maps it to one of the patient's
                        ' insurers or to Patient.
                        If PbnType2 = CN_LAWYER_4 Then ret.arLines.ItemLast.Payer = "Lawyer" Else _
                            ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                        'Billed
                    Case CN_BILLED_2
                        ret.arLines.ItemLast.IsBilled = True
                        ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                    Case CN_ADJUSTMENTS_3
                        ret.arLines.ItemLast.IsAdjustment = True
                    Case CN_REFUND_4
                        ret.arLines.ItemLast.IsRefund = True
                    Case CN_COPAY_5
                        ret.arLines.ItemLast.IsCoPay = True
                    Case CN_DEDUCTIBLE_BILLED_6
                        ret.arLines.ItemLast.IsDeductible = True
                    Case CN_DOCUMENT_7
                        ret.arLines.ItemLast.IsDocument = True
                    Case CN_REASSIGN_8
                        ret.arLines.ItemLast.IsReassign = True
                    Case CN_DEDUCTIBLE_PAYMENT_9
                        ret.arLines.ItemLast.IsPayment = True
                        If PbnType2 = CN_LAWYER_4 Then ret.arLines.ItemLast.Payer = "Lawyer" Else _
                            ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                    ' In this layout patient-responsibility lines get no payer, unlike in the
                    ' detailed branch.
                    Case CN_PAT_RESPONSIBILITY_10
                        ret.arLines.ItemLast.IsPatResponsibility = True
                    Case CN_INTEREST_RATE_11
                        ret.arLines.ItemLast.IsIntRate = True
                        ret.arLines.ItemLast.Payer = "Patient"
                    Case CN_FILING_FEE_12
                        ret.arLines.ItemLast.IsFilingFee = True
                        ret.arLines.ItemLast.Payer = "Patient"
                    ' An unrecognised PNBTYPE passes Er325 to mse, but the line is kept with only
                    ' IsPaynAdj, date, amount, note and id set.
                    Case Else
                        mse("Er325")
                End Select
            Next

            ' The closing due line shows PATPORT when the claim is reassigned to the patient and
            ' the passed SumDue otherwise. Its DateLine is a fixed constant, not a payment date.
            If IsSumDue Then
                ret.arLines.AddLine()
                ret.arLines.ItemLast.IsDue = True
                ret.arLines.ItemLast.DateLine = New DateTime(1899, 12, 30)
                ret.arLines.ItemLast.Payer = ""
                If IsPatReass Then
                    ret.arLines.ItemLast.Amount = PatPort
                Else
                    ret.arLines.ItemLast.Amount = SumDue
                End If
            End If


        Else
            For i As Integer = 0 To dv.Count - 1
                rwClaim2 = dv(i)

                If i <> 0 Then ret.arLines.AddLine()
                ret.arLines.ItemLast.IsProc = True

                ret.arLines.ItemLast.DateLine = rwClaim2("SERVFROM")

                ret.arLines.ItemLast.UnitsCharg = rwClaim2("UNITSCHARG")

                If i = 0 Then
                    ret.arLines.ItemLast.UnitsCharg += rwClaim("MINUTCHARG")
                Else
                    ret.arLines.ItemLast.IsHideAmount = True
                End If

                If IsUB04 Then
                    rwUBCode = DM.UBCodesDBF.GetRowById(rwClaim2("IDUBCODE"))
                    If rwUBCode Is Nothing Then
                        ret.arLines.ItemLast.Code = ""
                        ret.arLines.ItemLast.Description = ""
                        ret.arLines.ItemLast.Summary = ""
                    Else
                        ret.arLines.ItemLast.Code = CType(rwUBCode("CODE"), String).Trim
                        ' Unlike the summary layout, UB-04 lines here also show the trimmed NAME
                        ' as the description.
                        ret.arLines.ItemLast.Description = CType(rwUBCode("NAME"), String).Trim
                        ret.arLines.ItemLast.Summary = ""
                    End If
                Else
                    rwUBCode = DM.ProcCode.GetRowById(rwClaim2("IDPROCCODE"))
                    If rwUBCode Is Nothing Then
                        ret.arLines.ItemLast.Code = ""
                        ret.arLines.ItemLast.Description = ""
                        ret.arLines.ItemLast.Summary = ""
                    Else
                        ret.arLines.ItemLast.Code = CType(rwUBCode("CODE"), String).Trim
                        ret.arLines.ItemLast.Description = (CType(rwUBCode("NAME"), String).Trim & " " & rwUBCode("NAME2")).Trim
                        ret.arLines.ItemLast.Summary = rwUBCode("SUMMARY").ToString.Trim
                    End If
                End If

            Next

            'get pay/nadj
            For i As Integer = 0 To dvPNB.Count - 1
                rwPNB = dvPNB(i)


                ret.arLines.AddLine()

                ret.arLines.ItemLast.IsPaynAdj = True

                ret.arLines.ItemLast.DateLine = rwPNB("PNBDATE")
                ret.arLines.ItemLast.Amount = rwPNB("AMOUNT")

                ret.arLines.ItemLast.Note = CType(rwPNB("NOTE"), String).Trim
                ret.arLines.ItemLast.IsPrnNote = rwPNB("ISPRNNOTE")

                Dim PbnType As Integer = rwPNB("PNBTYPE")
                Dim PbnType2 As Integer = rwPNB("PNBTYPE2")

                ret.arLines.ItemLast.IdPaynAdj = rwPNB("ID")
                'Payment
                Select Case PbnType
                    Case CN_PAYMENT_1
                        ret.arLines.ItemLast.IsPayment = True
                        ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                        If PbnType2 = CN_LAWYER_4 Then ret.arLines.ItemLast.Payer = "Lawyer" Else _
                            ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                        'Billed
                    Case CN_BILLED_2
                        ret.arLines.ItemLast.IsBilled = True
                        ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                    Case CN_ADJUSTMENTS_3
                        ret.arLines.ItemLast.IsAdjustment = True
                    Case CN_REFUND_4
                        ret.arLines.ItemLast.IsRefund = True
                    Case CN_COPAY_5
                        ret.arLines.ItemLast.IsCoPay = True
                    Case CN_DEDUCTIBLE_BILLED_6
                        ret.arLines.ItemLast.IsDeductible = True
                    Case CN_DOCUMENT_7
                        ret.arLines.ItemLast.IsDocument = True
                    Case CN_REASSIGN_8
                        ret.arLines.ItemLast.IsReassign = True
                    Case CN_DEDUCTIBLE_PAYMENT_9
                        ret.arLines.ItemLast.IsPayment = True
                        ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                        If PbnType2 = CN_LAWYER_4 Then ret.arLines.ItemLast.Payer = "Lawyer" Else _
                            ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                    Case CN_PAT_RESPONSIBILITY_10
                        ret.arLines.ItemLast.IsPatResponsibility = True
                        ' In this layout patient-responsibility lines also resolve a payer through
                        ' GetPayer.
                        ret.arLines.ItemLast.Payer = GetPayer(PbnType2, rwPatient("PIIDINSUR"), rwPatient("SIIDINSUR"), rwPatient("TIIDINSUR"), rwPatient("IIIDINSUR"))
                    Case CN_INTEREST_RATE_11
                        ret.arLines.ItemLast.IsIntRate = True
                        ret.arLines.ItemLast.Payer = "Patient"
                    Case CN_FILING_FEE_12
                        ret.arLines.ItemLast.IsFilingFee = True
                        ret.arLines.ItemLast.Payer = "Patient"
                    Case Else
                        mse("Er325")
                End Select
            Next

            ' Only the detailed layout looks up the patient credit balance. Its date is fetched
            ' only when the balance is nonzero, so a zero balance leaves IsPatientCreditBalance
            ' and the date unset.
            ret.PatientCreditBalance = DM.GetPatientCopay(rwPatient("ID"))
            If ret.PatientCreditBalance <> 0 Then
                ret.IsPatientCreditBalance = True
                ret.PatientCreditBalanceDate = DM.GetPatientCopayLastDate(rwPatient("ID"))
            End If

            If IsSumDue Then
                ret.arLines.AddLine()
                ret.arLines.ItemLast.IsDue = True
                ret.arLines.ItemLast.DateLine = New DateTime(1899, 12, 30)
                ret.arLines.ItemLast.Payer = ""
                If IsPatReass Then
                    ret.arLines.ItemLast.Amount = PatPort
                Else
                    ret.arLines.ItemLast.Amount = SumDue
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Maps PNBTYPE2 to one of the four insurer ids and returns the trimmed NAME from that INSUR
    ''' row. For example, CN_SECONDARY_2 looks up IdInsurSec. CN_PATIENT_3 returns Patient, and any
    ''' other code, or an id with no INSUR row, returns an empty string.
    ''' </summary>
    Private Function GetPayer(ByVal PbnType2 As Integer, ByVal IdInsurPri As Integer, ByVal IdInsurSec As Integer, ByVal IdInsurTer As Integer, ByVal IdInsurInd As Integer) As String
        Dim ret As String = ""
        Dim rw As DataRow

        Select Case PbnType2
            Case CN_PRIMARY_1
                rw = DM.Insur.GetRowById(IdInsurPri)
            Case CN_SECONDARY_2
                rw = DM.Insur.GetRowById(IdInsurSec)
            Case CN_TERTIARY_6
                rw = DM.Insur.GetRowById(IdInsurTer)
            Case CN_INDEPENDENT_7
                rw = DM.Insur.GetRowById(IdInsurInd)
            Case CN_PATIENT_3
                rw = Nothing
                ret = "Patient"
            Case Else
                rw = Nothing
        End Select
        If Not rw Is Nothing Then
            ret = CType(rw("NAME"), String).Trim
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Returns at most one row for the claim, and no row when the claim has no TRANSACT rows,
    ''' because TRANSACT is an inner join used for min(SERVFROM). The claim must also pass
    ''' SC.GetUserFilterIn on its rendering provider. The aliases ID and PIIDINSUR through IIIDINSUR
    ''' are the names FillClaim reads from its patient row.
    ''' </summary>
    Friend Function GetRepStatmentDataByIdClaim(ByVal IdClaim As Integer) As DataView
        Dim ret As DataView

        ' The independent-insurance join leaves out the primary insurer's detail row, so when
        ' IDINSURDET equals IDINSURPRI, IICODE comes back empty and IIIDINSUR is null.
        Dim SQL As String = ""

        ' The group by names select columns by position: 1 is CLAIMSID and 42 is DATEPROC. That
        ' leaves 43, min(SERVFROM), and 44, the constant _SELECT, ungrouped, so adding or moving a
        ' column before SERVFROM means extending this list.
        SQL &= "select" & _
        " CLAIMS.ID as CLAIMSID," &
        "CLAIMS.ISPRIBILL," &
        "CLAIMS.ISSECBILL," &
        "CLAIMS.ISTERBILL," &
        "CLAIMS.ISINDBILL," &
        "CLAIMS.ISPATBILL," &
        "CLAIMS.ISPRIPAID," &
        "CLAIMS.ISSECPAID," &
        "CLAIMS.ISTERPAID," &
        "CLAIMS.ISINDPAID," &
        "CLAIMS.ISPATPAID," &
        "CLAIMS.ISPRIADJ," &
        "CLAIMS.ISSECADJ," &
        "CLAIMS.ISTERADJ," &
        "CLAIMS.ISINDADJ," &
        "CLAIMS.ISPATREASS," &
        "CLAIMS.ISPAYNREC," &
        "CLAIMS.ISPATRESP," &
        "PATIENT1.ID," &
        " PATIENT1.PAN," &
        " PATIENT1.PAN as PANNUM," &
        " PATIENT1.LASTNAME," &
        " CLAIMS.IDINSURDET," &
        " PATIENT1.FIRSTNAME," &
        " PATIENT2.DOB," &
        " PHYS.LASTNAME as PHYSLN," &
        " PHYS.FIRSTNAME as PHYSFN," &
        " CLAIMS.DOS," &
        " IFNULL(PIN.CODE,'') AS PICODE," &
        " IFNULL(SIN.CODE,'') AS SICODE," &
        " IFNULL(TIN.CODE,'') AS TICODE ," &
        " IFNULL(IIN.CODE,'') AS IICODE," &
        " PATIENT2.NOINSUR," &
        " PINS.IDINSUR AS PIIDINSUR," &
        " SINS.IDINSUR AS SIIDINSUR," &
        "TINS.IDINSUR AS TIIDINSUR," &
        "IINS.IDINSUR AS IIIDINSUR," &
        " CLAIMS.STATSHOW," &
        " CLAIMS.BALANCE," &
        " CLAIMS.PATPORT," &
        " CLAIMS.ISNOTBILL," &
        " CLAIMS.DATEPROC," &
        " min(TRANSACT.SERVFROM) as SERVFROM," &
        " 1 as _SELECT" &
        " from CLAIMS" &
        " join PATIENT1 on PATIENT1.ID=CLAIMS.IDPATIENT" &
        " join PATIENT2 on PATIENT2.ID=CLAIMS.IDPATIENT" &
        " join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID" &
        " left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID" &
        " left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID" &
        " left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID" &
        " left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID and IINS.ID <> CLAIMS.IDINSURPRI" &
        " left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID" &
        " left join INSUR as PIN on PIN.ID=PINS.IDINSUR" &
        " left join INSUR as SIN on SIN.ID=SINS.IDINSUR" &
        " left join INSUR as TIN on TIN.ID=TINS.IDINSUR" &
        " left join INSUR as IIN on IIN.ID=IINS.IDINSUR " &
        " where CLAIMS.IDRENDPROV" & SC.GetUserFilterIn() & "and CLAIMS.ID= " & IdClaim.ToString() &
        " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,31,32,33,34,35,36,37,38,39,40,41,42 " &
        " order by PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN "

        ret = DM.GetData(SQL)

        Return ret
    End Function


    ''' <summary>
    ''' Reads the first PatNotes row found through the IdPatient foreign key and returns its trimmed
    ''' NOTE, or an empty string when there is no row.
    ''' </summary>
    Friend Function GetPatientNotes(ByVal IdPatient As Integer) As String
        Dim ret As String
        Dim rw As DataRow = DM.PatNotes.GetRowByForeignId("IdPatient", IdPatient)
        If rw Is Nothing Then
            ret = ""
        Else
            ret = rw("NOTE").ToString.Trim
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Updates the patient's existing PatNotes row, or creates one when none is found, and stamps
    ''' DATE with the current time. Returns True whenever SaveRow returns without throwing.
    ''' </summary>
    Friend Function SavePatientNotes(ByVal IdPatient As Integer, ByVal sNote As String) As Boolean
        Dim rw As DataRow
        rw = DM.PatNotes.GetRowByForeignId("IdPatient", IdPatient)
        If rw Is Nothing Then
            rw = DM.PatNotes.GetNewRow()
        End If
        rw("IDPATIENT") = IdPatient
        rw("NOTE") = sNote
        rw("DATE") = Now

        DM.PatNotes.SaveRow(rw)
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Members have explicit integer values, so inserting or reordering members does not change the
    ''' number of an existing one.
    ''' </summary>
    Public Enum AuditTrailModule As Integer
        General = 0
        PaynAdj = 1
        Schedules = 2
        PatientData = 3
        Claims = 4
        ElectronicBill = 5
        PaperBill = 6
        Security = 7
    End Enum

    ''' <summary>
    ''' Values run from 0 to 5 in declaration order and are fixed explicitly.
    ''' </summary>
    Public Enum InsurIds As Integer
        CODE33 = 0
        CODE24K = 1
        CODEEREF = 2
        CODE31 = 3
        CODE33ANPI = 4
        TAXID = 5
    End Enum

End Class
