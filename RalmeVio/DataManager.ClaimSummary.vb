' Builds a drFin summary for one claim from three queries run in a fixed order: CLAIMS supplies
' the charge and balance, PAYNADJ rows sorted by PNBDATE are tallied into totals and
' last-payer/last-billed details, and TRANSACT rows sorted by SERVFROM give the visit count and
' the first and last visit dates. The amount due from each party comes from one of three paths.
' With no PAYNADJ rows, the whole balance is due from primary. When DM.GetPaynAdjStatus reports
' Is_PAYMENT_1, per-party payment and refund rows are summed. Otherwise the balance goes to one
' party chosen by status flags. Each DataView's table is cleared and disposed before the row is
' returned.
Imports RalmeVio.Utilities
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Partial Friend Class DataManager

#Region "   Patient"

    ''' <summary>
    ''' Returns a new, default drFin when the claim id matches no CLAIMS row. Otherwise only the
    ''' first CLAIMS row is read, and the later queries filter on the same id.
    ''' </summary>
    Friend Function GetClaimSummary(ByVal IdClaim As Integer) As drFin
        Dim row As New drFin
        Dim i As Integer
        Dim dv As DataView = DM.GetData("select * from CLAIMS where ID=" & IdClaim.ToString)
        ' Returns early before PAYNADJ or TRANSACT are queried, so Visits, dates and every due
        ' field keep the default values of a fresh drFin.
        If dv.Count = 0 Then
            dv.Table.Clear()
            dv.Dispose()
            dv = Nothing
            Return row
        End If
        ' CDec throws on a DBNull, so a claim whose TOTALCHARG or BALANCE is null stops the whole
        ' summary here.
        row.Charge = CDec(dv(0).Item("TOTALCHARG"))
        row.Balance = CDec(dv(0).Item("BALANCE"))

        ' The PNBDATE ordering matters: each "last" field below is overwritten row by row, so the
        ' last row in date order supplies the final value.
        Dim dsP As DataView = DM.GetData("select * from PAYNADJ where IDCLAIMS=" & IdClaim.ToString & " order by PNBDATE")
        Dim rowP As DataRowView
        Dim dvT As DataView
        Dim newAmount As Decimal
        ' Set when a last-billed status flag has already placed the balance with a party, so the
        ' payment-status fallback chain is skipped.
        Dim noFin As Boolean = False
        If Not dsP Is Nothing Then
            ' First pass: PNBTYPE picks the kind of entry and PNBTYPE2 picks the party. It fills
            ' totals and last-entry details no matter which due-calculation path runs afterwards.
            For i = 0 To dsP.Count - 1
                Dim pnbType As Integer = CInt(dsP(i).Item("PNBTYPE"))
                Dim pType As Integer = CInt(dsP(i).Item("PNBTYPE2"))
                Select Case pnbType
                    Case CN_PAYMENT_1
                        ' Stores the AMOUNT of the payment row. The
                        ' inner Select has no Case Else, so an unlisted code leaves
                        ' LastPayerName from an earlier row while this field and LastPaidDate
                        ' move on.
                        row.LastPayerAmount = CDec(dsP(i).Item("AMOUNT"))
                        ' Paid sums every payment row, whatever the party. For example, payments
                        ' of 100 and then 50 give Paid = 150 and LastPayerAmount = 50.
                        row.Paid += CDec(dsP(i).Item("AMOUNT"))
                        Select Case pType
                            Case CN_PRIMARY_1
                                row.LastPayerName = "Primary"
                            Case CN_SECONDARY_2
                                row.LastPayerName = "Secondary"
                            Case CN_TERTIARY_6
                                row.LastPayerName = "Tertiary"
                            Case CN_INDEPENDENT_7
                                row.LastPayerName = "Independent"
                            Case CN_PATIENT_3
                                row.LastPayerName = "Patient"
                        End Select
                        ' Overwritten on each payment row, so after the sorted loop this holds the
                        ' date of the latest-dated payment.
                        row.LastPaidDate = CDate(dsP(i).Item("PNBDATE"))
                    ' Billed rows add to no total; they only record the amount, party and date of
                    ' the latest billing.
                    Case CN_BILLED_2
                        ' Same as for payments: this holds the row's AMOUNT, and an unlisted
                        ' code keeps the previous LastBilledName.
                        row.LastBilledAmount = CDec(dsP(i).Item("AMOUNT"))
                        Select Case pType
                            Case CN_PRIMARY_1
                                row.LastBilledName = "Primary"
                            Case CN_SECONDARY_2
                                row.LastBilledName = "Secondary"
                            Case CN_TERTIARY_6
                                row.LastBilledName = "Tertiary"
                            Case CN_INDEPENDENT_7
                                row.LastBilledName = "Independent"
                            Case CN_PATIENT_3
                                row.LastBilledName = "Patient"
                        End Select
                        row.LastBilledDate = CDate(dsP(i).Item("PNBDATE"))
                    Case CN_ADJUSTMENTS_3
                        ' Adjustments and refunds are accumulated as stored, whatever their sign
                        ' and whatever the party.
                        row.Adjustment += CDec(dsP(i).Item("AMOUNT"))
                    Case CN_REFUND_4
                        row.Refund += CDec(dsP(i).Item("AMOUNT"))
                End Select
            Next

            ' No payment or adjustment history at all: the full CLAIMS balance is treated as due
            ' from primary.
            If dsP.Count = 0 Then
                row.DuePrimary = row.Balance
            Else
                ' The status is computed over the whole sorted view and decides which of the two
                ' branches below sets the due fields.
                Dim pntStatus As PaynAdjStatus = DM.GetPaynAdjStatus(dsP)
                ' Payment branch: each Due field starts at its default and becomes that party's
                ' payments minus its refunds. For example, a primary payment of 80 and a primary
                ' refund of 20 give DuePrimary = 60.
                If pntStatus.Is_PAYMENT_1 Then
                    For i = 0 To dsP.Count - 1
                        rowP = dsP(i)
                        ' Builds the code by joining the two numbers as text with no separator.
                        ' PNBTYPE 1 with PNBTYPE2 1 gives "11", and 10 with 3 gives "103". The
                        ' Case values are compared as strings.
                        Dim pnbCode As String = CInt(rowP.Item("PNBTYPE")).ToString & CInt(rowP.Item("PNBTYPE2")).ToString
                        newAmount = CDec(rowP.Item("AMOUNT"))
                        ' Most Case lines are deliberately empty. A recognised code does nothing,
                        ' and only a code missing from this list reaches Case Else.
                        Select Case pnbCode
                            Case CN_PAYMENT_PRIMARY_11
                                row.DuePrimary += newAmount
                            Case CN_PAYMENT_SECONDARY_12
                                row.DueSecondary += newAmount
                            Case CN_PAYMENT_TERTIARY_16
                                row.DueTeriary += newAmount
                            Case CN_PAYMENT_INDEPENDENT_17
                                row.DueIndependent += newAmount
                            Case CN_PAYMENT_PATIENT_13
                                row.DuePatient += newAmount
                            Case CN_PAYMENT_LAWYER_14
                            Case CN_PAYMENT_DOCS_15
                            Case CN_BILLED_PRIMARY_21
                            Case CN_BILLED_SECONDARY_22
                            Case CN_BILLED_TERTIARY_26
                            Case CN_BILLED_INDEPENDENT_27
                            Case CN_BILLED_PATIENT_23
                                ' Assigned rather than added, so with several patient-billed rows
                                ' the latest-dated one sets BilledPatient.
                                row.BilledPatient = newAmount
                            Case CN_BILLED_LAWYER_24
                            Case CN_BILLED_DOCS_25
                            Case CN_ADJUSTMENTS_PRIMARY_31
                            Case CN_ADJUSTMENTS_SECONDARY_32
                            Case CN_ADJUSTMENTS_TERTIARY_36
                            Case CN_ADJUSTMENTS_INDEPENDENT_37
                            Case CN_ADJUSTMENTS_PATIENT_33
                            Case CN_ADJUSTMENTS_LAWYER_34
                            Case CN_ADJUSTMENTS_DOCS_35
                            Case CN_REFUND_PRIMARY_41
                                row.DuePrimary -= newAmount
                            Case CN_REFUND_SECONDARY_42
                                row.DueSecondary -= newAmount
                            Case CN_REFUND_TERTIARY_46
                                row.DueTeriary -= newAmount
                            Case CN_REFUND_INDEPENDENT_47
                                row.DueIndependent -= newAmount
                            Case CN_REFUND_PATIENT_43
                                row.DuePatient -= newAmount
                            Case CN_REFUND_LAWYER_44
                            Case CN_REFUND_DOCS_45
                            Case CN_COPAY_PRIMARY_51
                            Case CN_COPAY_SECONDARY_52
                            Case CN_COPAY_TERTAIRY_56
                            Case CN_COPAY_INDEPENDENT_57
                            Case CN_COPAY_PATIENT_53
                                ' PatientCredit sums every patient copay row. The same rule is
                                ' repeated in the second pass, so it holds on both paths.
                                row.PatientCredit += newAmount
                            Case CN_COPAY_LAWYER_54
                            Case CN_COPAY_DOCS_55
                            Case CN_DEDUCTIBLE_PRIMARY_61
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
                            Case CN_DOCUMENT_LAWYER_74
                            Case CN_DOCUMENT_DOCS_75
                            Case CN_REASSIGN_PRIMARY_81
                            Case CN_REASSIGN_SECONDARY_82
                            Case CN_REASSIGN_TERTIARY_86
                            Case CN_REASSIGN_INDEPENDENT_87
                            Case CN_REASSIGN_PATIENT_83
                            Case CN_REASSIGN_LAWYER_84
                            Case CN_REASSIGN_DOCS_85
                            Case CN_DEDUCTIBLE_PAYMENT_PRIMARY_91
                            Case CN_DEDUCTIBLE_PAYMENT_SECONDARY_92
                            Case CN_DEDUCTIBLE_PAYMENT_PATIENT_93
                            Case CN_DEDUCTIBLE_PAYMENT_LAWYER_94
                            Case CN_DEDUCTIBLE_PAYMENT_DOCS_95
                            Case CN_DEDUCTIBLE_PAYMENT_TERTIARY_96
                            Case CN_DEDUCTIBLE_PAYMENT_INDEPENDENT_97
                            Case CN_PAT_RESPONSIBILITY_PRIMARY_101
                            Case CN_PAT_RESPONSIBILITY_SECONDARY_102
                            Case CN_PAT_RESPONSIBILITY_TERTIARY_106
                            Case CN_PAT_RESPONSIBILITY_INDEPENDENT_107
                            Case CN_PAT_RESPONSIBILITY_PATIENT_103
                            Case CN_PAT_RESPONSIBILITY_LAWYER_104
                            Case CN_PAT_RESPONSIBILITY_DOCS_105
                            Case CN_PAT_INTEREST_RATE_113
                            Case CN_PAT_FILING_FEE_123
                            Case Else
                                ' An unknown code is reported through mse, and the loop then goes
                                ' on with the next row, so one odd row does not stop the summary.
                                mse("Er669")
                        End Select
                    Next i
                Else
                    ' Status branch: each last-billed flag is tested on its own. If several are
                    ' true, each matching Due field receives the full balance and noFin is set.
                    If pntStatus.IsLast_BILLED_PRIMARY_21 Then
                        row.DuePrimary = row.Balance
                        noFin = True
                    End If
                    If pntStatus.IsLast_BILLED_SECONDARY_22 Then
                        row.DueSecondary = row.Balance
                        noFin = True
                    End If
                    If pntStatus.IsLast_BILLED_TERTIARY_25 Then
                        row.DueTeriary = row.Balance
                        noFin = True
                    End If
                    If pntStatus.IsLast_BILLED_INDEPENDENT_26 Then
                        row.DueIndependent = row.Balance
                        noFin = True
                    End If
                    If pntStatus.IsLast_BILLED_PATIENT_23 Then
                        row.DuePatient = row.Balance
                        noFin = True
                    End If
                    ' Runs only when no last-billed flag matched. The ElseIf chain takes the first
                    ' true flag in the order written. All the billed flags in this chain put the
                    ' balance on DuePatient, not on the billed party.
                    If Not noFin Then
                        If pntStatus.Is_PAYMENT_PRIMARY_11 Then
                            row.DuePrimary = row.Balance
                        ElseIf pntStatus.Is_PAYMENT_SECONDARY_12 Then
                            row.DueSecondary = row.Balance
                        ElseIf pntStatus.Is_PAYMENT_TERTIARY_15 Then
                            row.DueTeriary = row.Balance
                        ElseIf pntStatus.Is_PAYMENT_INDEPENDENT_16 Then
                            row.DueIndependent = row.Balance
                        ElseIf pntStatus.Is_PAYMENT_PATIENT_13 Then
                            row.DuePatient = row.Balance
                        ElseIf pntStatus.Is_BILLED_PRIMARY_21 Then
                            row.DuePatient = row.Balance
                        ElseIf pntStatus.Is_BILLED_SECONDARY_22 Then
                            row.DuePatient = row.Balance
                        ElseIf pntStatus.Is_BILLED_TERTIARY_25 Then
                            row.DuePatient = row.Balance
                        ElseIf pntStatus.Is_BILLED_INDEPENDENT_26 Then
                            row.DuePatient = row.Balance
                        ElseIf pntStatus.Is_BILLED_PATIENT_23 Then
                            row.DuePatient = row.Balance
                        End If
                    End If

                    ' Second pass on the status path: the Due fields are already set from the
                    ' balance, so only BilledPatient and PatientCredit are taken from the rows
                    ' here.
                    For i = 0 To dsP.Count - 1
                        rowP = dsP(i)
                        Dim pnbCode As String = CInt(rowP.Item("PNBTYPE")).ToString & CInt(rowP.Item("PNBTYPE2")).ToString
                        newAmount = CDec(rowP.Item("AMOUNT"))
                        Select Case pnbCode
                            Case CN_PAYMENT_PRIMARY_11
                            Case CN_PAYMENT_SECONDARY_12
                            Case CN_PAYMENT_TERTIARY_16
                            Case CN_PAYMENT_INDEPENDENT_17
                            Case CN_PAYMENT_PATIENT_13
                            Case CN_PAYMENT_LAWYER_14
                            Case CN_PAYMENT_DOCS_15
                            Case CN_BILLED_PRIMARY_21
                            Case CN_BILLED_SECONDARY_22
                            Case CN_BILLED_TERTIARY_26
                            Case CN_BILLED_INDEPENDENT_27
                            Case CN_BILLED_PATIENT_23
                                ' Same rule as the first pass: the latest-dated patient-billed row
                                ' wins.
                                row.BilledPatient = newAmount
                            Case CN_BILLED_LAWYER_24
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
                            Case CN_COPAY_SECONDARY_52
                            Case CN_COPAY_TERTAIRY_56
                            Case CN_COPAY_INDEPENDENT_57
                            Case CN_COPAY_PATIENT_53
                                row.PatientCredit += newAmount
                            Case CN_COPAY_LAWYER_54
                            Case CN_COPAY_DOCS_55
                            Case CN_DEDUCTIBLE_PRIMARY_61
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
                            Case CN_DOCUMENT_LAWYER_74
                            Case CN_DOCUMENT_DOCS_75
                            Case CN_REASSIGN_PRIMARY_81
                            Case CN_REASSIGN_SECONDARY_82
                            Case CN_REASSIGN_TERTIARY_86
                            Case CN_REASSIGN_INDEPENDENT_87
                            Case CN_REASSIGN_PATIENT_83
                            Case CN_REASSIGN_LAWYER_84
                            Case CN_REASSIGN_DOCS_85
                            Case CN_DEDUCTIBLE_PAYMENT_PRIMARY_91
                            Case CN_DEDUCTIBLE_PAYMENT_SECONDARY_92
                            Case CN_DEDUCTIBLE_PAYMENT_PATIENT_93
                            Case CN_DEDUCTIBLE_PAYMENT_LAWYER_94
                            Case CN_DEDUCTIBLE_PAYMENT_DOCS_95
                            Case CN_DEDUCTIBLE_PAYMENT_TERTIARY_96
                            Case CN_DEDUCTIBLE_PAYMENT_INDEPENDENT_97
                            Case CN_PAT_RESPONSIBILITY_PRIMARY_101
                            Case CN_PAT_RESPONSIBILITY_SECONDARY_102
                            Case CN_PAT_RESPONSIBILITY_TERTIARY_106
                            Case CN_PAT_RESPONSIBILITY_INDEPENDENT_107
                            Case CN_PAT_RESPONSIBILITY_PATIENT_103
                            Case CN_PAT_RESPONSIBILITY_LAWYER_104
                            Case CN_PAT_RESPONSIBILITY_DOCS_105
                            Case CN_PAT_INTEREST_RATE_113
                            Case CN_PAT_FILING_FEE_123
                            Case Else
                                ' The same Er669 report as the payment branch, so both passes
                                ' reject exactly the same set of unknown codes.
                                mse("Er669")
                        End Select
                    Next i
                End If
            End If

        End If
        ' Runs for every claim found, whether or not PAYNADJ returned rows. Sorting by SERVFROM
        ' puts equal service dates next to each other, which the visit count below depends on.
        dvT = DM.GetData("select * from TRANSACT where IDCLAIMS=" & IdClaim.ToString & " order by SERVFROM")
        ' Start value for the comparison. A first SERVFROM equal to this date would not be counted
        ' as a visit.
        Dim lastServfrom As Date = New Date(1899, 12, 30)
        For i = 0 To dvT.Count - 1
            ' Counts a visit each time the service date changes from the previous row. For
            ' example, rows dated the 1st, the 1st and the 5th give Visits = 2.
            If lastServfrom <> CDate(dvT(i).Item("SERVFROM")) Then
                lastServfrom = CDate(dvT(i).Item("SERVFROM"))
                row.Visits += 1
            End If
        Next
        ' Guards the index reads: with no transactions, FirstVisit and LastVisit keep their
        ' defaults. Because of the sort, row 0 holds the earliest date and the final row holds the
        ' latest.
        If dvT.Count > 0 Then
            row.FirstVisit = CDate(dvT(0).Item("SERVFROM"))
            row.LastVisit = CDate(dvT(dvT.Count - 1).Item("SERVFROM"))
        End If

        ' Each view's table is cleared before the view is disposed and released, in the same order
        ' the views were created.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        dsP.Table.Clear()
        dsP.Dispose()
        dsP = Nothing
        dvT.Table.Clear()
        dvT.Dispose()
        dvT = Nothing

        ' The row carries whatever the chosen path filled in, and any field that no rule touched
        ' keeps its default.
        Return row
    End Function

#End Region


End Class
