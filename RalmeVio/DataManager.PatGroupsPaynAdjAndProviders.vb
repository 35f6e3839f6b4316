' Reads the practice database to build patient, claim, deductible, group and provider figures,
' each by running SQL through Main.DM.GetData or GetDataFieldDec and folding the rows into result
' objects. GetPatientSummary adds up per-claim totals from GetClaimSummary and then calls
' GetCanceledCodes and GetPatientCopay. GetPaynAdjStatus replays a claim's payment and adjustment
' rows in date order to set flags, dates and running amounts, so the row order decides every
' "last" flag. The deductible methods pick a policy, work out its yearly period, and then sum
' deductible payments inside it. Group and provider lookups fill arPatGroups and arProviders
' through shared private loaders.
Imports MySql.Data.MySqlClient
Imports System.Xml.Serialization
Imports CL = RalmeVio.Utilities


Partial Friend Class DataManager

#Region " Variables "

#End Region

    ''' <summary>
    ''' Counts the distinct procedure codes used in the patient's transactions whose PROCCODE row is
    ''' flagged ISCANCELVS. The query groups by code and flag, so a code used on many visits is
    ''' counted once. A patient with no transactions gives 0.
    ''' </summary>
    Friend Function GetCanceledCodes(IdPatient As Int32) As Int32
        Dim dv As DataView = Main.DM.GetData("select IDPROCCODE,PROCCODE.ISCANCELVS from TRANSACT,PROCCODE " &
                                     "where IDPATIENT=" & IdPatient.ToString & " and TRANSACT.IDPROCCODE=PROCCODE.ID " &
                                     "group by 1,2")
        ' cntAll starts at 0 by VB default and is raised once per flagged grouped row.
        Dim cntAll, i As Int32
        For i = 0 To dv.Count - 1
            If CBool(dv(i)("ISCANCELVS")) Then cntAll += 1
        Next
        ' Clearing the table drops the fetched rows before the view is released. No row from dv
        ' may be read after these lines.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        Return cntAll
    End Function

    ''' <summary>
    ''' Builds a one-patient arPatsSummary by adding each claim's GetClaimSummary totals, in DOS
    ''' order, into one drFin. It then adds the floating credit, the canceled-code count and the
    ''' copay still due on open insured claims.
    ''' </summary>
    Friend Function GetPatientSummary(IdPatient As Int32, nCoPay As Decimal) As arPatsSummary

        Dim result As New arPatsSummary
        ' adding the patient with ID
        result.AddPatient(IdPatient)

        ' The summary must exist before the loop, because every claim adds into these fields.
        result.ItemLast.Summary = New drFin()
        ' IFNULL turns a missing copay or insurer into 0, so the CDec and CInt reads below never
        ' meet DBNull.
        Dim dv As DataView = Main.DM.GetData("select CLAIMS.*, IFNULL(COPAY,0) AS _COPAY, IFNULL(IDINSUR,0) AS _IDINSUR from CLAIMS " &
                                             "where IDPATIENT=" & IdPatient.ToString & " " &
                                             "order by DOS")
        Dim ClaimsWithBalance As Int32 = 0
        Dim CopaySum As Decimal = 0
        For i As Int32 = 0 To dv.Count - 1
            Dim idClaim As Int32 = dv(i)("ID")
            Dim drSum As drFin = Main.DM.GetClaimSummary(idClaim)
            result.ItemLast.Summary.Charge = result.ItemLast.Summary.Charge + drSum.Charge
            result.ItemLast.Summary.BilledPatient = result.ItemLast.Summary.BilledPatient + drSum.BilledPatient
            result.ItemLast.Summary.DuePatient = result.ItemLast.Summary.DuePatient + drSum.DuePatient
            result.ItemLast.Summary.DuePrimary = result.ItemLast.Summary.DuePrimary + drSum.DuePrimary
            result.ItemLast.Summary.DueSecondary = result.ItemLast.Summary.DueSecondary + drSum.DueSecondary
            result.ItemLast.Summary.DueTeriary = result.ItemLast.Summary.DueTeriary + drSum.DueTeriary
            result.ItemLast.Summary.DueIndependent = result.ItemLast.Summary.DueIndependent + drSum.DueIndependent
            result.ItemLast.Summary.Visits = result.ItemLast.Summary.Visits + drSum.Visits

            ' 1/1/1900 is treated as "no date yet", so the first claim always sets FirstVisit, and
            ' later claims only move it earlier.
            If result.ItemLast.Summary.FirstVisit = #1/1/1900# Or result.ItemLast.Summary.FirstVisit > drSum.FirstVisit Then
                result.ItemLast.Summary.FirstVisit = drSum.FirstVisit
            End If
            ' Same sentinel rule as FirstVisit: the first claim sets LastVisit, and later claims
            ' only move it later.
            If result.ItemLast.Summary.LastVisit = #1/1/1900# Or result.ItemLast.Summary.LastVisit < drSum.LastVisit Then
                result.ItemLast.Summary.LastVisit = drSum.LastVisit
            End If

            ' Only claims that still carry a balance and have an insurer (IDINSUR > 0) count
            ' toward the expected copay. Self-pay claims and settled claims are left out.
            If drSum.Balance <> 0 AndAlso CInt(dv(i)("_IDINSUR")) > 0 Then
                ClaimsWithBalance += 1
                CopaySum += CDec(dv(i)("_COPAY"))
            End If

        Next

        ' These two figures come from whole-patient queries and do not depend on the claim loop.
        result.ItemLast.Summary.FloatingCredit = Main.DM.GetPatientCopay(IdPatient)
        result.ItemLast.Summary.CanceledCodes = Main.DM.GetCanceledCodes(IdPatient)

        ' DueCredit is the copay expected on open insured claims minus the copay payments (PNBTYPE
        ' CN_COPAY_5) already posted to that same set of claims. Example: copays of 20 and 30 on
        ' two open insured claims with 35 paid gives 50 - 35 = 15.
        result.ItemLast.Summary.DueCredit = CopaySum - Main.DM.GetDataFieldDec($"SELECT IFNULL(SUM(AMOUNT),0) AS COPAYPAID FROM PAYNADJ P INNER JOIN CLAIMS C ON C.ID = P.IDCLAIMS" &
                            $" WHERE P.IDPATIENT = {IdPatient} AND P.PNBTYPE = {Main.CN_COPAY_5} AND C.BALANCE <> 0 AND C.IDINSUR > 0")

        ' Overpaid copay is not shown as a negative due. Example: 50 expected and 60 paid gives
        ' -10, which is clamped to 0.
        If result.ItemLast.Summary.DueCredit < 0 Then result.ItemLast.Summary.DueCredit = 0


        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        Return result

    End Function

#Region " PatGroup functions "

    ''' <summary>
    ''' Returns an arPatGroups holding the PATGROUP row with this ID. The collection is empty when
    ''' no row matches.
    ''' </summary>
    Friend Function GetPatGroup(IdPatGroup As Int32) As arPatGroups
        Dim result As New arPatGroups
        _GetPatGroup(IdPatGroup, result)
        Return result

    End Function

    ''' <summary>
    ''' Loads every PATGROUP row, ordered by CODE when that sort is asked for and by NAME for any
    ''' other SortFields value. The arPatGroups is filled in that order.
    ''' </summary>
    Friend Function GetPatGroups(SortField As arPatGroups.SortFields) As arPatGroups

        Dim PatGroups As New arPatGroups
        Dim sort As String
        Select Case SortField
            Case arPatGroups.SortFields.CODE : sort = "CODE"
            Case Else : sort = "NAME"
        End Select

        Dim dv As DataView = Main.DM.GetData("select ID, CODE, NAME from PATGROUP " &
                                     "order by " & sort)

        For i As Int32 = 0 To dv.Count - 1
            Dim drv As DataRowView = dv(i)

            Dim ID As Int32 = CInt(drv.Item("ID"))
            ' CODE and NAME are trimmed, and the CType assumes neither column is DBNull.
            Dim Code As String = CType(drv.Item("CODE"), String).Trim
            Dim Name As String = CType(drv.Item("NAME"), String).Trim

            PatGroups.AddPatGroup(ID, Code, Name)

        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        Return PatGroups

    End Function

    ''' <summary>
    ''' Shared loader that appends the matching PATGROUP row(s) to the caller's collection rather
    ''' than replacing it. This lets GetPatGroup start from an empty collection.
    ''' </summary>
    Private Sub _GetPatGroup(IdPatGroup As Int32, ByRef PatGroups As arPatGroups)

        Dim drv As DataRowView
        Dim dv As DataView = Main.DM.GetData("select ID, CODE, NAME from PATGROUP " &
            "where ID=" & IdPatGroup.ToString)

        For i As Int32 = 0 To dv.Count - 1
            drv = dv(i)

            Dim ID As Int32 = CInt(drv.Item("ID"))
            Dim Code As String = CType(drv.Item("CODE"), String).Trim
            Dim Name As String = CType(drv.Item("NAME"), String).Trim

            PatGroups.AddPatGroup(ID, Code, Name)

        Next

        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        drv = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Loads the claim's PAYNADJ rows ordered by PNBDATE and evaluates them. The date order is what
    ''' makes the "last" flags and LastTransactionType in the overload refer to the most recent
    ''' entry.
    ''' </summary>
    Friend Function GetPaynAdjStatus(IdClaim As Int32) As PaynAdjStatus

        Dim dv As DataView = Main.DM.GetData("select * from PAYNADJ where IDCLAIMS=" & IdClaim.ToString & " " &
                                     "order by PNBDATE")

        Return GetPaynAdjStatus(dv)
    End Function

    ''' <summary>
    ''' Walks the rows in view order and turns each PNBTYPE/PNBTYPE2 pair into flags, saved dates
    ''' and running totals on a PaynAdjStatus. Later rows overwrite the IsLast_* flags, so the
    ''' result reflects the final row of each kind. An empty view leaves every flag at its default
    ''' and sets LastTransactionType to -9999.
    ''' </summary>
    Friend Function GetPaynAdjStatus(dvPaynAdj As DataView) As PaynAdjStatus

        Dim rez As New PaynAdjStatus
        Dim drPaynAdj As DataRowView
        ' Holds the PNBTYPE of the row being processed. After the loop it holds the final row's
        ' type, which becomes LastTransactionType.
        Dim LastRalmeVioTransacType As Int32
        For i As Int32 = 0 To dvPaynAdj.Count - 1
            rez.IsAnyRecord = True

            drPaynAdj = dvPaynAdj(i)
            LastRalmeVioTransacType = drPaynAdj("PNBTYPE")
            Dim RalmeVioTransType2 As Int32 = drPaynAdj("PNBTYPE2")
            Dim PaynDate As Date = drPaynAdj("PNBDATE")

            ' PNBTYPE picks the kind of entry, and PNBTYPE2 picks the payer level (primary,
            ' secondary, tertiary, independent, patient, lawyer). An unknown value in either is
            ' reported through ms or mse with an error code.
            Select Case LastRalmeVioTransacType
                ' A payment adds its AMOUNT to n_PaidAmount. It clears only the secondary and
                ' patient "last billed" flags, so IsLast_BILLED_PRIMARY_21, tertiary, independent
                ' and lawyer survive it.
                Case CN_PAYMENT_1
                    rez.Is_PAYMENT_1 = True
                    rez.SaveDate_PAYMENT(PaynDate)
                    rez.IsLast_BILLED_SECONDARY_22 = False
                    rez.IsLast_BILLED_PATIENT_23 = False

                    rez.n_PaidAmount += CDec(drPaynAdj("AMOUNT"))

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1 : rez.Is_PAYMENT_PRIMARY_11 = True
                        Case CN_SECONDARY_2 : rez.Is_PAYMENT_SECONDARY_12 = True
                        Case CN_TERTIARY_6 : rez.Is_PAYMENT_TERTIARY_15 = True
                        Case CN_INDEPENDENT_7 : rez.Is_PAYMENT_INDEPENDENT_16 = True
                        Case CN_PATIENT_3 : rez.Is_PAYMENT_PATIENT_13 = True
                        Case CN_LAWYER_4 : rez.Is_PAYMENT_LAWYER_14 = True
                        Case Else : ms("Er031")
                    End Select

                ' Each billing row makes its payer the only IsLast_BILLED_* flag set. Example:
                ' billed primary, then billed secondary, leaves only IsLast_BILLED_SECONDARY_22
                ' true.
                Case CN_BILLED_2
                    rez.Is_BILLED_2 = True
                    rez.SaveDate_BILLED(PaynDate)

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1
                            rez.Is_BILLED_PRIMARY_21 = True

                            rez.IsLast_BILLED_PRIMARY_21 = True
                            rez.IsLast_BILLED_SECONDARY_22 = False
                            rez.IsLast_BILLED_TERTIARY_25 = False
                            rez.IsLast_BILLED_INDEPENDENT_26 = False
                            rez.IsLast_BILLED_PATIENT_23 = False
                            rez.IsLast_BILLED_LAWYER_24 = False

                        Case CN_SECONDARY_2
                            rez.Is_BILLED_SECONDARY_22 = True

                            rez.IsLast_BILLED_PRIMARY_21 = False
                            rez.IsLast_BILLED_SECONDARY_22 = True
                            rez.IsLast_BILLED_TERTIARY_25 = False
                            rez.IsLast_BILLED_INDEPENDENT_26 = False
                            rez.IsLast_BILLED_PATIENT_23 = False
                            rez.IsLast_BILLED_LAWYER_24 = False

                            rez.SaveDate_BILLED_SECONDARY(PaynDate)

                        Case CN_TERTIARY_6
                            rez.Is_BILLED_TERTIARY_25 = True

                            rez.IsLast_BILLED_PRIMARY_21 = False
                            rez.IsLast_BILLED_SECONDARY_22 = False
                            rez.IsLast_BILLED_TERTIARY_25 = True
                            rez.IsLast_BILLED_INDEPENDENT_26 = False
                            rez.IsLast_BILLED_PATIENT_23 = False
                            rez.IsLast_BILLED_LAWYER_24 = False
                            rez.SaveDate_BILLED_TERTIARY(PaynDate)

                        Case CN_INDEPENDENT_7
                            rez.Is_BILLED_INDEPENDENT_26 = True

                            rez.IsLast_BILLED_PRIMARY_21 = False
                            rez.IsLast_BILLED_SECONDARY_22 = False
                            rez.IsLast_BILLED_TERTIARY_25 = False
                            rez.IsLast_BILLED_INDEPENDENT_26 = True
                            rez.IsLast_BILLED_PATIENT_23 = False
                            rez.IsLast_BILLED_LAWYER_24 = False
                            rez.SaveDate_BILLED_INDEPENDENT(PaynDate)

                        Case CN_PATIENT_3
                            rez.Is_BILLED_PATIENT_23 = True

                            rez.IsLast_BILLED_PRIMARY_21 = False
                            rez.IsLast_BILLED_SECONDARY_22 = False
                            rez.IsLast_BILLED_TERTIARY_25 = False
                            rez.IsLast_BILLED_INDEPENDENT_26 = False
                            rez.IsLast_BILLED_PATIENT_23 = True
                            rez.IsLast_BILLED_LAWYER_24 = False

                            ' Patient billings are also counted and each date is kept in
                            ' ar_BILLED_PATIENT, so repeated patient statements stay visible, not
                            ' just the latest.
                            rez.n_BILLED_PATIENT_COUNT += 1
                            rez.ar_BILLED_PATIENT.Add(PaynDate)
                            rez.SaveDate_BILLED_PATIENT(PaynDate)


                        Case CN_LAWYER_4
                            rez.Is_BILLED_LAWYER_24 = True

                            rez.IsLast_BILLED_PRIMARY_21 = False
                            rez.IsLast_BILLED_SECONDARY_22 = False
                            rez.IsLast_BILLED_TERTIARY_25 = False
                            rez.IsLast_BILLED_INDEPENDENT_26 = False
                            rez.IsLast_BILLED_PATIENT_23 = False
                            rez.IsLast_BILLED_LAWYER_24 = True
                            rez.SaveDate_BILLED_LAWYER(PaynDate)

                        Case Else
                            mse("Er032")
                    End Select

                ' An adjustment adds its AMOUNT to n_AdjAmount and clears every "last billed" flag
                ' except the lawyer one.
                Case CN_ADJUSTMENTS_3
                    rez.Is_ADJUSTMENTS_3 = True

                    rez.IsLast_BILLED_PRIMARY_21 = False
                    rez.IsLast_BILLED_SECONDARY_22 = False
                    rez.IsLast_BILLED_TERTIARY_25 = False
                    rez.IsLast_BILLED_INDEPENDENT_26 = False
                    rez.IsLast_BILLED_PATIENT_23 = False

                    rez.n_AdjAmount += CDec(drPaynAdj("AMOUNT"))

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1 : rez.Is_ADJUSTMENTS_PRIMARY_31 = True
                        Case CN_SECONDARY_2 : rez.Is_ADJUSTMENTS_SECONDARY_32 = True
                        Case CN_TERTIARY_6 : rez.Is_ADJUSTMENTS_TERTIARY_35 = True
                        Case CN_INDEPENDENT_7 : rez.Is_ADJUSTMENTS_INDEPENDENT_36 = True
                        Case CN_PATIENT_3 : rez.Is_ADJUSTMENTS_PATIENT_33 = True
                        Case CN_LAWYER_4 : rez.Is_ADJUSTMENTS_LAWYER_34 = True
                        Case Else
                            mse("Er033")
                    End Select

                ' A refund adds its AMOUNT to n_RefundAmount and clears every "last billed" flag
                ' except the lawyer one.
                Case CN_REFUND_4
                    rez.Is_REFUND_4 = True

                    rez.IsLast_BILLED_PRIMARY_21 = False
                    rez.IsLast_BILLED_SECONDARY_22 = False
                    rez.IsLast_BILLED_TERTIARY_25 = False
                    rez.IsLast_BILLED_INDEPENDENT_26 = False
                    rez.IsLast_BILLED_PATIENT_23 = False

                    rez.n_RefundAmount += CDec(drPaynAdj("AMOUNT"))

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1 : rez.Is_REFUND_PRIMARY_41 = True
                        Case CN_SECONDARY_2 : rez.Is_REFUND_SECONDARY_42 = True
                        Case CN_TERTIARY_6 : rez.Is_REFUND_TERTIARY_45 = True
                        Case CN_INDEPENDENT_7 : rez.Is_REFUND_INDEPENDENT_46 = True
                        Case CN_PATIENT_3 : rez.Is_REFUND_PATIENT_43 = True
                        Case CN_LAWYER_4 : rez.Is_REFUND_LAWYER_44 = True
                        Case Else
                            mse("Er034")
                    End Select

                ' A copay sets its flags and date but adds nothing to the running amounts. It
                ' clears every "last billed" flag except the lawyer one.
                Case CN_COPAY_5
                    rez.Is_COPAY_5 = True
                    rez.SaveDate_COPAY(PaynDate)

                    rez.IsLast_BILLED_PRIMARY_21 = False
                    rez.IsLast_BILLED_SECONDARY_22 = False
                    rez.IsLast_BILLED_TERTIARY_25 = False
                    rez.IsLast_BILLED_INDEPENDENT_26 = False
                    rez.IsLast_BILLED_PATIENT_23 = False

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1 : rez.Is_COPAY_PRIMARY_51 = True
                        Case CN_SECONDARY_2 : rez.Is_COPAY_SECONDARY_52 = True
                        Case CN_TERTIARY_6 : rez.Is_COPAY_TERTIARY_55 = True
                        Case CN_INDEPENDENT_7 : rez.Is_COPAY_INDEPENDENT_56 = True
                        Case CN_PATIENT_3 : rez.Is_COPAY_PATIENT_53 = True
                        Case CN_LAWYER_4 : rez.Is_COPAY_LAWYER_54 = True
                        Case Else : mse("Er035")
                    End Select

                ' A deductible billing only sets flags and clears the same "last billed" flags. It
                ' stores no date or amount.
                Case CN_DEDUCTIBLE_BILLED_6
                    rez.Is_DEDUCTIBLE_6 = True

                    rez.IsLast_BILLED_PRIMARY_21 = False
                    rez.IsLast_BILLED_SECONDARY_22 = False
                    rez.IsLast_BILLED_TERTIARY_25 = False
                    rez.IsLast_BILLED_INDEPENDENT_26 = False
                    rez.IsLast_BILLED_PATIENT_23 = False

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1 : rez.Is_DEDUCTIBLE_PRIMARY_61 = True
                        Case CN_SECONDARY_2 : rez.Is_DEDUCTIBLE_SECONDARY_62 = True
                        Case CN_TERTIARY_6 : rez.Is_DEDUCTIBLE_TERTIARY_65 = True
                        Case CN_INDEPENDENT_7 : rez.Is_DEDUCTIBLE_INDEPENDENT_66 = True
                        Case CN_PATIENT_3 : rez.Is_DEDUCTIBLE_PATIENT_63 = True
                        Case CN_LAWYER_4 : rez.Is_DEDUCTIBLE_LAWYER_64 = True
                        Case Else : mse("Er036")
                    End Select

                ' Document and reassign rows leave every IsLast_BILLED_* flag as it was.
                Case CN_DOCUMENT_7
                    rez.Is_DOCUMENT_7 = True

                Case CN_REASSIGN_8
                    rez.Is_REASSIGN_8 = True


                    ' A reassign flag is set only when this reassign row is the final row of the
                    ' view. An earlier reassign followed by any other entry leaves all
                    ' IsLast_REASSING_* flags false.
                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1
                            If i = dvPaynAdj.Count - 1 Then
                                rez.IsLast_REASSING_PRIMARY_81 = True
                            End If

                        Case CN_SECONDARY_2
                            If i = dvPaynAdj.Count - 1 Then
                                rez.IsLast_REASSING_SECONDARY_82 = True
                            End If

                        Case CN_TERTIARY_6
                            If i = dvPaynAdj.Count - 1 Then
                                rez.IsLast_REASSING_TERTIARY_86 = True
                            End If

                        Case CN_INDEPENDENT_7
                            If i = dvPaynAdj.Count - 1 Then
                                rez.IsLast_REASSING_INDEPENDENT_87 = True
                            End If

                        Case CN_PATIENT_3
                            If i = dvPaynAdj.Count - 1 Then
                                rez.IsLast_REASSING_PATIENT_83 = True
                            End If

                        Case CN_LAWYER_4
                            If i = dvPaynAdj.Count - 1 Then
                                rez.IsLast_REASSING_LAWYER_84 = True
                            End If

                        Case Else : mse("Er036")
                    End Select

                ' A deductible payment marks the claim as paid for the same payer flags as a
                ' normal payment and saves the payment date. It does not add to n_PaidAmount, and
                ' it also clears the tertiary and independent "last billed" flags.
                Case CN_DEDUCTIBLE_PAYMENT_9
                    rez.Is_PAYMENT_1 = True
                    rez.SaveDate_PAYMENT(PaynDate)
                    rez.IsLast_BILLED_SECONDARY_22 = False
                    rez.IsLast_BILLED_TERTIARY_25 = False
                    rez.IsLast_BILLED_INDEPENDENT_26 = False
                    rez.IsLast_BILLED_PATIENT_23 = False

                    Select Case RalmeVioTransType2

                        Case CN_PRIMARY_1 : rez.Is_PAYMENT_PRIMARY_11 = True
                        Case CN_SECONDARY_2 : rez.Is_PAYMENT_SECONDARY_12 = True
                        Case CN_TERTIARY_6 : rez.Is_PAYMENT_TERTIARY_15 = True
                        Case CN_INDEPENDENT_7 : rez.Is_PAYMENT_INDEPENDENT_16 = True
                        Case CN_PATIENT_3 : rez.Is_PAYMENT_PATIENT_13 = True
                        Case CN_LAWYER_4 : rez.Is_PAYMENT_LAWYER_14 = True
                        Case Else : mse("Er031")
                    End Select

                ' Patient-responsibility and filing-fee rows are accepted without changing any
                ' status. They still count as records and can still be the final
                ' LastTransactionType.
                Case CN_PAT_RESPONSIBILITY_10

                Case CN_INTEREST_RATE_11

                    ' Interest-rate rows only record their dates, in order, in
                    ' ar_BILLED_INTEREST_RATE.
                    rez.ar_BILLED_INTEREST_RATE.Add(PaynDate)

                Case CN_FILING_FEE_12

                Case Else
                    mse("Er030")
            End Select

        Next

        ' -9999 marks "no entries" so callers can tell an empty claim apart from any real PNBTYPE.
        If rez.IsAnyRecord Then
            rez.LastTransactionType = LastRalmeVioTransacType
        Else
            rez.LastTransactionType = -9999
        End If

        Return rez

    End Function

    ''' <summary>
    ''' Sums AMOUNT for one claim and one exact PNBTYPE/PNBTYPE2 pair. IFNULL makes the result 0
    ''' when no rows match.
    ''' </summary>
    Friend Function GetPaynAdjAmount(IdClaim As Int32, pnbtype As Int32, pnbtype2 As Int32) As Decimal
        Dim tmpAmount As Decimal = Main.DM.GetDataFieldDec($"SELECT IFNULL(SUM(AMOUNT),0) FROM PAYNADJ WHERE IDCLAIMS = {IdClaim} AND PNBTYPE = {pnbtype} AND PNBTYPE2 = {pnbtype2} ")
        Return tmpAmount
    End Function

    Friend Function GetInterestRateStatement(IdPaynAdj As Int32) As String
        Dim InterestRate As String = ""
        Dim Paynadj As Int32 = IdPaynAdj
        ' The "##.##" format drops trailing zeros and leading zeros. Example: 7.25 reads as
        ' "7.25", so the statement is "% 7.25", and 7.5 gives "% 7.5".
        Dim tmpAmount As String = Main.DM.GetDataFieldDec($"select PERAMOUNT from intpercent where idpaynadj = {Paynadj} ").ToString("##.##")
        InterestRate = "% " & tmpAmount
        Return InterestRate
    End Function

    ''' <summary>
    ''' Returns (deductible met, deductible amount) for the patient's current policy. It returns (0,
    ''' 0) when the ID is 0 or the patient has no active policy.
    ''' </summary>
    Friend Function GetDeductible(IdPatient As Int32) As Tuple(Of Decimal, Decimal)
        If IdPatient = 0 Then Return New Tuple(Of Decimal, Decimal)(0D, 0D)
        Dim rwInsurance As DataRow = GetCurrentDeductiblePolicyRow(IdPatient)
        If rwInsurance Is Nothing Then Return New Tuple(Of Decimal, Decimal)(0D, 0D)
        Return GetDeductibleForPolicy(rwInsurance)
    End Function

    ''' <summary>
    ''' Works out the policy's deductible period, then sums the deductible payments tied to this
    ''' INSURDETAILS row within it. The DEDUCTIBLE column is read with a 0 default when it is
    ''' missing or null.
    ''' </summary>
    Friend Function GetDeductibleForPolicy(rwInsurance As DataRow) As Tuple(Of Decimal, Decimal)
        If rwInsurance Is Nothing Then Return New Tuple(Of Decimal, Decimal)(0D, 0D)

        Dim nIdPatient As Int32 = CType(rwInsurance!IDPATIENT, Int32)
        Dim nIdInsurDet As Int32 = CType(rwInsurance!ID, Int32)
        Dim dPeriodStart As Date
        Dim dPeriodEnd As Date
        GetDeductiblePeriod(rwInsurance, dPeriodStart, dPeriodEnd)

        Dim dDeductibleMet As Decimal = GetDeductibleMetForPolicy(nIdPatient, nIdInsurDet, dPeriodStart, dPeriodEnd)
        Dim dDeductible As Decimal = GetSafeDecimal(rwInsurance, "DEDUCTIBLE")
        Return New Tuple(Of Decimal, Decimal)(dDeductibleMet, dDeductible)
    End Function

    ''' <summary>
    ''' Picks one active policy per patient: primary before secondary before tertiary before any
    ''' other INSTYPE, with the lowest ID breaking ties. The INSTYPE comparison ignores case and
    ''' surrounding spaces. It returns Nothing when no active policy exists.
    ''' </summary>
    Private Function GetCurrentDeductiblePolicyRow(nIdPatient As Int32) As DataRow
        Dim dv As DataView = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ISACTIVE AND IDPATIENT = " & nIdPatient.ToString &
                                     " ORDER BY CASE UPPER(TRIM(INSTYPE)) WHEN 'PRIMARY' THEN 1 WHEN 'SECONDARY' THEN 2 WHEN 'TERTIARY' THEN 3 ELSE 4 END, ID")
        If dv Is Nothing OrElse dv.Count = 0 Then Return Nothing
        Return dv.Table.Rows(0)
    End Function

    ''' <summary>
    ''' Fills the deductible period from DEDPERSTART/DEDPEREND, using 1/1/1900 (from GetSafeDate) as
    ''' "not set". A missing start falls back to the current yearly period anchored on STDATE, or
    ''' else January 1 of this year. A missing end, or one before the start, becomes one year after
    ''' the start less a day.
    ''' </summary>
    Friend Sub GetDeductiblePeriod(rwInsurance As DataRow, ByRef dPeriodStart As Date, ByRef dPeriodEnd As Date)
        dPeriodStart = GetSafeDate(rwInsurance, "DEDPERSTART")
        dPeriodEnd = GetSafeDate(rwInsurance, "DEDPEREND")

        If dPeriodStart = #1/1/1900# Then
            dPeriodStart = GetSafeDate(rwInsurance, "STDATE")
            If dPeriodStart <> #1/1/1900# Then
                dPeriodStart = GetAnnualPeriodStart(dPeriodStart, Date.Today)
            Else
                dPeriodStart = New Date(Date.Today.Year, 1, 1)
            End If
        End If

        ' Example: anchor March 15 with today February 10 gives a start of March 15 last year, so
        ' the end becomes March 14 this year.
        If dPeriodEnd = #1/1/1900# OrElse dPeriodEnd < dPeriodStart Then
            dPeriodEnd = dPeriodStart.AddYears(1).AddDays(-1)
        End If
    End Sub

    ''' <summary>
    ''' Sums deductible payments (PNBTYPE CN_DEDUCTIBLE_PAYMENT_9) for the patient whose PNBDATE
    ''' falls inside the period, both ends inclusive. It returns 0 for non-positive IDs or sentinel
    ''' dates.
    ''' </summary>
    Friend Function GetDeductibleMetForPolicy(nIdPatient As Int32, nIdInsurDet As Int32, dPeriodStart As Date, dPeriodEnd As Date) As Decimal
        If nIdPatient <= 0 OrElse nIdInsurDet <= 0 OrElse dPeriodStart = #1/1/1900# OrElse dPeriodEnd = #1/1/1900# Then Return 0D

        ' A payment belongs to this policy when its IDINSURDET matches directly. When that is
        ' unset, it belongs when its payer level matches the claim's insurer column for that
        ' level: primary, secondary and tertiary use IDINSURPRI/SEC/TER, and independent uses the
        ' claim's IDINSURDET only when it differs from the primary. The LEFT JOIN keeps payments
        ' without a claim, which can only match through the direct IDINSURDET test.
        Return Main.DM.GetDataFieldDec("SELECT IFNULL(SUM(P.AMOUNT),0) AS PAID FROM PAYNADJ P LEFT JOIN CLAIMS C ON C.ID = P.IDCLAIMS" &
                               " WHERE P.PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 &
                               " AND P.IDPATIENT = " & nIdPatient.ToString &
                               " AND P.PNBDATE >= " & DtoC(dPeriodStart) &
                               " AND P.PNBDATE <= " & DtoC(dPeriodEnd) &
                               " AND (P.IDINSURDET = " & nIdInsurDet.ToString &
                               " OR (IFNULL(P.IDINSURDET,0) = 0 AND ((P.PNBTYPE2 = " & CN_PRIMARY_1.ToString &
                               " AND IFNULL(C.IDINSURPRI,0) = " & nIdInsurDet.ToString &
                               ") OR (P.PNBTYPE2 = " & CN_SECONDARY_2.ToString &
                               " AND IFNULL(C.IDINSURSEC,0) = " & nIdInsurDet.ToString &
                               ") OR (P.PNBTYPE2 = " & CN_TERTIARY_6.ToString &
                               " AND IFNULL(C.IDINSURTER,0) = " & nIdInsurDet.ToString &
                               ") OR (P.PNBTYPE2 = " & CN_INDEPENDENT_7.ToString &
                               " AND IFNULL(C.IDINSURDET,0) = " & nIdInsurDet.ToString &
                               " AND IFNULL(C.IDINSURDET,0) <> IFNULL(C.IDINSURPRI,0)))))")
    End Function

    ''' <summary>
    ''' Returns the most recent anniversary of the anchor's month and day that is not after dToday.
    ''' The day is clamped to the month's length, so a February 29 anchor becomes February 28 in a
    ''' non-leap year.
    ''' </summary>
    Private Function GetAnnualPeriodStart(dAnchor As Date, dToday As Date) As Date
        Dim dStart As Date = New Date(dToday.Year, dAnchor.Month, Math.Min(dAnchor.Day, Date.DaysInMonth(dToday.Year, dAnchor.Month)))
        ' If this year's anniversary is still ahead, the period began on last year's anniversary.
        If dToday < dStart Then dStart = dStart.AddYears(-1)
        Return dStart
    End Function

    ''' <summary>
    ''' Returns 0 when the row is Nothing, the column is absent or the value is DBNull. Otherwise it
    ''' converts the value with CType, which can still throw on a value that is not numeric.
    ''' </summary>
    Private Function GetSafeDecimal(rw As DataRow, sColumn As String) As Decimal
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(sColumn) OrElse IsDBNull(rw(sColumn)) Then Return 0D
        Return CType(rw(sColumn), Decimal)
    End Function

    ''' <summary>
    ''' Returns the 1/1/1900 sentinel for a missing row, a missing column, DBNull or any value that
    ''' fails conversion. Callers test for that sentinel to mean "no date".
    ''' </summary>
    Private Function GetSafeDate(rw As DataRow, sColumn As String) As Date
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(sColumn) OrElse IsDBNull(rw(sColumn)) Then Return #1/1/1900#
        Try
            Return CType(rw(sColumn), Date)
        Catch ex As Exception
            Return #1/1/1900#
        End Try
    End Function

    ''' <summary>
    ''' Formats the patient's deductible as "met/amount" with two decimals, for example 150 met of
    ''' 500 gives "150.00/500.00". Non-positive IDs give an empty string without querying.
    ''' </summary>
    Friend Function GetDeductibleString(idPatient As Int32) As String
        If idPatient <= 0 Then Return ""
        Dim rez As Tuple(Of Decimal, Decimal) = Main.DM.GetDeductible(idPatient)
        Return $"{rez.Item1:#0.00}/{rez.Item2:#0.00}"
    End Function

#Region " Provider functions "

    ''' <summary>
    ''' Returns an arProviders filled by _GetProvider for this one ID.
    ''' </summary>
    Friend Function GetProvider(IdProvider As Int32) As arProviders
        Dim result As New arProviders
        _GetProvider(IdProvider, result)
        Return result

    End Function

    ''' <summary>
    ''' Return PayType name by its ID
    ''' </summary>
    Friend Function GetPayType(nIdPayType As Int32) As String
        ' Looks the ID up in the cached PayType table and returns the trimmed NAME. An unknown ID
        ' gives an empty string.
        Dim row As DataRow = Main.DM.PayType.GetRowById(nIdPayType)
        If row Is Nothing Then Return ""
        Return row.Item("NAME").ToString.Trim
    End Function

    ''' <summary>
    ''' The ID is a 1-based position in a freshly built arPMTypes. For example, nId 2 returns the
    ''' trimmed name at index 1, and 0 or any ID above the count returns an empty string.
    ''' </summary>
    Friend Function GetPmType(nId As Int32) As String
        Dim o As New arPMTypes
        If nId = 0 Then Return ""
        If nId > o.Count Then Return ""
        Return o(nId - 1).Name.Trim
    End Function


    ''' <summary>
    ''' Lists PHYS rows flagged PROVIDER, ordered by CODE or by "LASTNAME, FIRSTNAME" for any other
    ''' SortFields value. Each ID is then reloaded through _GetProvider, so the result keeps the
    ''' query's order.
    ''' </summary>
    Friend Function GetProviders(SortField As arProviders.SortFields) As arProviders

        Dim result As New arProviders

        Dim sort As String
        Select Case SortField
            Case arProviders.SortFields.CODE : sort = "CODE"
            Case Else : sort = "FULLNAME"
        End Select

        ' FULLNAME is built only to sort by. The loop reads just ID, and the provider details come
        ' from _GetProvider.
        Dim dv As DataView = Main.DM.GetData("select ID, CODE, CONCAT(TRIM(LASTNAME), ', ' , TRIM(FIRSTNAME)) as FULLNAME from PHYS " &
                                     "where PROVIDER " &
                                     "order by " & sort)

        For i As Int32 = 0 To dv.Count - 1
            Dim IdProvider As Int32 = CInt(dv(i)("ID"))

            _GetProvider(IdProvider, result)
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        Return result

    End Function


#End Region

End Class
