''' <summary>
''' Lets the user pick patients' claims and prints statements for them. Run loads claims through
''' GetPatient4Statements and shows them in a checkbox grid dialog, reloading as many times as the
''' user asks. It then filters the same DataView down to the checked rows and hands it to one of two
''' statement reports. GetPatient4Statements runs one of two claim queries (non-zero balance or zero
''' balance), can drop reconciled claims, and adds the display columns. UpdateFields fills those
''' display columns and replaces empty dates and nulls so the grid and reports can bind to every
''' row.
''' </summary>
Friend Class Statements

#Region " Enums "

    ''' <summary>
    ''' Chooses whether GetPatient4Statements prunes the query result (FirstList) or returns every
    ''' row the query found (ToAdd).
    ''' </summary>
    Friend Enum StatementDataType As Byte
        FirstList = 0
        ToAdd = 1
    End Enum

#End Region

    ''' <summary>
    ''' Returns False when the list is cancelled or the claims can't be loaded. Retry switches between open and closed claims
    ''' and reloads; Ignore reloads the same list; any other result leaves the loop and prints the
    ''' checked rows.
    ''' </summary>
    Friend Shared Function Run(ByVal loMainForm As FrMain) As Boolean
        ' The same view is reloaded on each pass of the loop; the view from the last pass is the
        ' one filtered and printed.
        Dim ldvClaims As DataView = Nothing
        Dim lobjBrowse As bsDataGrid.bsBrowseInfo

        Dim lnSelectedCount As Integer = 0


        Dim llShowFinal As Boolean
        Dim llIsShowClaimsClosed As Boolean = False

        ' These three options keep their defaults only until the first dialog closes; after that
        ' each pass overwrites them with the dialog's checkboxes, so the last dialog shown decides
        ' them.
        Dim llIsRecodTransaction As Boolean = True
        Dim llIsInterestRate As Boolean = False
        Dim llIsFilingFees As Boolean = False

        ' Loop control: each pass reloads the claims and shows the dialog, and only Retry or
        ' Ignore sets this again to run another pass.
        llShowFinal = True
        While llShowFinal

            Main.WaitShow()

            ' The closed-claims flag picks which query runs, so toggling it on Retry swaps the
            ' whole list rather than filtering the old one.
            ldvClaims = GetPatient4Statements(Statements.StatementDataType.FirstList, llIsShowClaimsClosed)
            If ldvClaims Is Nothing Then
                Main.WaitDelete()
                Return False
            End If

            lobjBrowse = New bsDataGrid.bsBrowseInfo()
            ' The unlabeled "_SELECT" column is the checkbox the user ticks; it is created as
            ' False for every row by GetPatient4Statements.
            lobjBrowse.AddBoolColumn("_SELECT", "", 20)
            ' The PAN column is 65 wide when IsPAN2 is set; otherwise it is 60 wide and
            ' right-aligned.
            If Main.SI.IsPAN2 Then
                lobjBrowse.AddTextColumn("PAN", "PAN", 65)
            Else
                lobjBrowse.AddTextColumn("PAN", "PAN", 60)
                lobjBrowse(lobjBrowse.ColumnCount - 1).DataGridColumn.Alignment =
                    HorizontalAlignment.Right
            End If
            lobjBrowse.AddTextColumn("LASTNAME", "Last Name", 70, 1000)
            lobjBrowse.AddTextColumn("FIRSTNAME", "First Name", 70, 1000)
            lobjBrowse.AddDateColumn("DOB", "Birthday", 65)
            '--- provider
            lobjBrowse.AddTextColumn("_RENDPROV", "Rendering Provider", 110)
            lobjBrowse.AddDateColumn("SERVFROM", "DoS", 65)
            lobjBrowse.AddDateColumn("DATEPROC", "Processed", 65)
            lobjBrowse.AddTextColumn("_BALANCE", "Balance", 60)
            lobjBrowse.AddTextColumn("_PRIMARY", "Primary", 70)
            lobjBrowse.AddTextColumn("_SECONDARY", "Secondary", 70)
            lobjBrowse.AddTextColumn("_TERTIARY", "Tertiary", 70)
            lobjBrowse.AddTextColumn("_INDEPENDENT", "Independent", 70)

            ' Blocks adding rows through the grid, so the dialog shows only claims the query
            ' returned.
            ldvClaims.AllowNew = False
            ldvClaims.Sort = "LASTNAME,DOS DESC"

            ' The dialog gets the live view, so the checkboxes the user ticks are written straight
            ' into the rows read after it closes.
            Dim lfrStatements As FrStatements = New FrStatements("Statements", ldvClaims, lobjBrowse, 0, llIsShowClaimsClosed)

            lfrStatements.ShowDialog()

            ' Cleared before checking the result so that OK or any result not handled below ends
            ' the loop and goes on to printing.
            llShowFinal = False

            If lfrStatements.DialogResult = DialogResult.Cancel Then
                lfrStatements.Dispose()
                lfrStatements = Nothing
                Return False
            ElseIf lfrStatements.DialogResult = DialogResult.Retry Then
                llIsShowClaimsClosed = Not llIsShowClaimsClosed
                llShowFinal = True
            ElseIf lfrStatements.DialogResult = DialogResult.Ignore Then
                llShowFinal = True
            End If

            ' Checkbox values are read before Dispose, so they must be copied out here while the
            ' form still exists.
            llIsRecodTransaction = lfrStatements.ChRecordTransaction.Checked
            llIsFilingFees = lfrStatements.ChFilingFee.Checked
            llIsInterestRate = lfrStatements.ChInterestRate.Checked

            lfrStatements.Dispose()
            lfrStatements = Nothing

            ' The wait indicator is shown again before either the next reload or the printing work
            ' below.
            Main.WaitShow()
        End While

        ' Keeps any filter already on the view and adds the checkbox test. For example, a filter
        ' "PAN > 100" becomes "PAN > 100 AND _SELECT = 1".
        If ldvClaims.RowFilter.Trim.Length > 0 Then
            ldvClaims.RowFilter = ldvClaims.RowFilter & " AND _SELECT = 1"
        Else
            ldvClaims.RowFilter = " _SELECT = 1"
        End If

        ' Counts checked rows in the underlying table rather than the view; with none checked the
        ' user gets a message and Run still returns True.
        lnSelectedCount = 0
        For Each lDr As DataRow In ldvClaims.Table.Rows
            If CBool(lDr("_SELECT")) Then
                lnSelectedCount += 1
            End If
        Next

        If lnSelectedCount = 0 Then
            Main.WaitDelete()
            MsgBox("No statements to print.", CStl(48), C_MED)
            Return True
        End If

        ' Re-sorts the filtered view by patient so the reports receive the rows grouped by last
        ' name, first name and PAN.
        ldvClaims.Sort = "LASTNAME,FIRSTNAME,PAN DESC"

        ' The newer RptPatientStatement is offered only when IsDev, IsEssj or IsSupport is set and
        ' the user answers Yes; everyone else goes straight to RptStatements. Or evaluates all
        ' three flags before AndAlso decides whether to ask.
        If (Main.IsDev Or Main.IsEssj Or Main.IsSupport) AndAlso MsgBox("Use New Statements?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim lParams = New RptPatientStatement.Params With {
                .dvData = ldvClaims,
                .IsFilingFees = llIsFilingFees,
                .IsInterestRate = llIsInterestRate,
                .IsRecodTransaction = llIsRecodTransaction
            }
            Dim lfrRptViwer As New FrReportsViewer(New RptPatientStatement(lParams))
            lfrRptViwer.ShowDialog()
            ' Transactions are recorded only if the user printed from the viewer and the
            ' record-transaction box was checked; closing the viewer without printing writes
            ' nothing.
            If lfrRptViwer.IsPrintClicked Then
                If llIsRecodTransaction Then
                    ' Walks the filtered view, so only checked rows get a bill-sent entry stamped
                    ' with the current time and have their claim marked processed.
                    For li = 0 To ldvClaims.Count - 1
                        Main.DM.AddBillSent(CInt(ldvClaims(li)("CLAIMSID")), Now(), Main.CN_PATIENT_3)
                        Main.DM.UpdateClaimProcessedFlag(CInt(ldvClaims(li)("CLAIMSID")), True)
                    Next
                End If
            End If

        Else
            ' RptStatements receives the same options and filtered view, and its RunReport call
            ' does its own printing.
            Dim lParams As RptStatements.RptParams = New RptStatements.RptParams()
            lParams.dvData = ldvClaims
            lParams.IsFilingFees = llIsFilingFees
            lParams.IsInterestRate = llIsInterestRate
            lParams.IsRecodTransaction = llIsRecodTransaction

            Dim lRptStatements As RptStatements = New RptStatements(lParams)
            lRptStatements.RunReport()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing only when GetData returns Nothing. An empty result is still returned, after
    ''' a message, so Run then opens the dialog with an empty list.
    ''' </summary>
    Friend Shared Function GetPatient4Statements(nType As StatementDataType, lIsShowClaimsClosed As Boolean) As DataView
        Dim lcSQL As String
        ' Both queries have the same columns and joins and differ only in their WHERE clause.
        ' Closed mode takes claims with a zero balance. Open mode takes claims with a non-zero
        ' balance that are flagged ISNOTBILL, flagged STATSHOW, or not PAID.
        If lIsShowClaimsClosed Then
            ' The GROUP BY lists every position except 43, the min(TRANSACT.SERVFROM) aggregate,
            ' so each claim gives one row carrying its earliest service date over all its TRANSACT
            ' rows. Secondary and independent payers join only under extra conditions (an active
            ' secondary, an independent payer other than the primary); otherwise their code comes
            ' back empty.
            lcSQL = "select " &
                "CLAIMS.ID as CLAIMSID," &
                "CLAIMS.ISPRIBILL,CLAIMS.ISSECBILL,CLAIMS.ISTERBILL,CLAIMS.ISINDBILL,CLAIMS.ISPATBILL,CLAIMS.ISPRIPAID,CLAIMS.ISSECPAID,CLAIMS.ISTERPAID,CLAIMS.ISINDPAID,CLAIMS.ISPATPAID,CLAIMS.ISPRIADJ,CLAIMS.ISSECADJ,CLAIMS.ISTERADJ,CLAIMS.ISINDADJ,CLAIMS.ISPATREASS," &
                "CLAIMS.ISPAYNREC,CLAIMS.ISPATRESP," &
                "PATIENT1.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.LASTNAME, CLAIMS.IDINSURDET, " &
                "PATIENT1.FIRSTNAME, PATIENT2.DOB, " &
                "PHYS.LASTNAME as PHYSLN, PHYS.FIRSTNAME as PHYSFN, " &
                "CLAIMS.DOS, " &
                "IFNULL(PIN.CODE,'') AS PICODE, " &
                "IFNULL(SIN.CODE,'') AS SICODE, " &
                "IFNULL(TIN.CODE,'') AS TICODE , " &
                "IFNULL(IIN.CODE,'') AS IICODE, PATIENT2.NOINSUR, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR," &
                "TINS.IDINSUR AS TIIDINSUR," &
                "IINS.IDINSUR AS IIIDINSUR, " &
                "CLAIMS.STATSHOW, CLAIMS.BALANCE, CLAIMS.PATPORT, CLAIMS.ISNOTBILL, CLAIMS.DATEPROC, min(TRANSACT.SERVFROM) as SERVFROM, " &
                "CLAIMS.IDFACILITY, CLAIMS.IDINSUR, CLAIMS.TOTALCHARG, CLAIMS.IDRENDPROV " &
                "from CLAIMS " &
                "join PATIENT1 on PATIENT1.ID=CLAIMS.IDPATIENT " &
                "join PATIENT2 on PATIENT2.ID=CLAIMS.IDPATIENT " &
                "join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "and SINS.ISACTIVE " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID " &
                "and IINS.ID <> CLAIMS.IDINSURPRI " &
                "left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID " &
                "left join INSUR as PIN on PIN.ID=PINS.IDINSUR " &
                "left join INSUR as SIN on SIN.ID=SINS.IDINSUR " &
                "left join INSUR as TIN on TIN.ID=TINS.IDINSUR " &
                "left join INSUR as IIN on IIN.ID=IINS.IDINSUR " &
                "where CLAIMS.IDRENDPROV" & Main.SC.GetUserFilterIn() &
                "and CLAIMS.BALANCE=0  group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,31,32,33,34,35,36,37,38,39,40,41,42,44  order by PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN "
        Else
            ' The user filter string is appended right after CLAIMS.IDRENDPROV, so it must supply
            ' the comparison that limits claims to the user's rendering providers.
            lcSQL = "select " &
            "CLAIMS.ID as CLAIMSID," &
            "CLAIMS.ISPRIBILL,CLAIMS.ISSECBILL,CLAIMS.ISTERBILL,CLAIMS.ISINDBILL,CLAIMS.ISPATBILL,CLAIMS.ISPRIPAID,CLAIMS.ISSECPAID,CLAIMS.ISTERPAID,CLAIMS.ISINDPAID,CLAIMS.ISPATPAID,CLAIMS.ISPRIADJ,CLAIMS.ISSECADJ,CLAIMS.ISTERADJ,CLAIMS.ISINDADJ,CLAIMS.ISPATREASS," &
            "CLAIMS.ISPAYNREC,CLAIMS.ISPATRESP," &
            "PATIENT1.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.LASTNAME, CLAIMS.IDINSURDET, " &
            "PATIENT1.FIRSTNAME, PATIENT2.DOB, " &
            "PHYS.LASTNAME as PHYSLN, PHYS.FIRSTNAME as PHYSFN, " &
            "CLAIMS.DOS, " &
            "IFNULL(PIN.CODE,'') AS PICODE, " &
            "IFNULL(SIN.CODE,'') AS SICODE, " &
            "IFNULL(TIN.CODE,'') AS TICODE , " &
            "IFNULL(IIN.CODE,'') AS IICODE, PATIENT2.NOINSUR, " &
            "PINS.IDINSUR AS PIIDINSUR, " &
            "SINS.IDINSUR AS SIIDINSUR," &
            "TINS.IDINSUR AS TIIDINSUR," &
            "IINS.IDINSUR AS IIIDINSUR, " &
            "CLAIMS.STATSHOW, CLAIMS.BALANCE, CLAIMS.PATPORT, CLAIMS.ISNOTBILL, CLAIMS.DATEPROC, min(TRANSACT.SERVFROM) as SERVFROM, " &
            "CLAIMS.IDFACILITY, CLAIMS.IDINSUR, CLAIMS.TOTALCHARG, CLAIMS.IDRENDPROV " &
            "from CLAIMS " &
            "join PATIENT1 on PATIENT1.ID=CLAIMS.IDPATIENT " &
            "join PATIENT2 on PATIENT2.ID=CLAIMS.IDPATIENT " &
            "join TRANSACT on TRANSACT.IDCLAIMS=CLAIMS.ID " &
            "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
            "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
            "and SINS.ISACTIVE " &
            "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
            "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID " &
            "and IINS.ID <> CLAIMS.IDINSURPRI " &
            "left join PHYS on CLAIMS.IDRENDPROV=PHYS.ID " &
            "left join INSUR as PIN on PIN.ID=PINS.IDINSUR " &
            "left join INSUR as SIN on SIN.ID=SINS.IDINSUR " &
            "left join INSUR as TIN on TIN.ID=TINS.IDINSUR " &
            "left join INSUR as IIN on IIN.ID=IINS.IDINSUR " &
            "where CLAIMS.IDRENDPROV" & Main.SC.GetUserFilterIn() &
            " AND ((CLAIMS.ISNOTBILL and CLAIMS.BALANCE<>0) or (CLAIMS.BALANCE<>0 and (CLAIMS.STATSHOW or not CLAIMS.PAID)))  group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,31,32,33,34,35,36,37,38,39,40,41,42,44  order by PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.PAN "
        End If
        Dim ldvClaims As DataView = Main.DM.GetData(lcSQL)
        If ldvClaims Is Nothing Then
            Return Nothing
        End If

        ' Only FirstList prunes rows. ToAdd skips this block, so its table has no "_TODELETE" or
        ' "_DELWHY" columns.
        If nType = Statements.StatementDataType.FirstList Then
            Dim lDr As DataRow

            Dim llIsToDelete As Boolean
            Dim llIsNoSecBill As Boolean
            Dim llIsNoTerBill As Boolean
            Dim llIsNOIndBill As Boolean
            Dim llIsNoPatBill As Boolean

            Dim llIsNoSecPaidAdj As Boolean
            Dim llIsNoTerPaidAdj As Boolean
            Dim llIsNIndPaidAdj As Boolean

            Dim llIsNoTerPaid As Boolean
            Dim llIsNoIndPaid As Boolean
            Dim llIsNoPatPaid As Boolean

            Dim llIsNoPriPaid As Boolean
            Dim llIsNoPriPaidAdj As Boolean

            Dim llIsNoSecPaid As Boolean

            Dim llPriBill As Boolean
            Dim llIsNoBillAddInsur As Boolean
            Dim llIsPaynReconciliation As Boolean
            Dim llIsSHowClaimsClosed As Boolean
            Dim llIsGotPriInsur As Boolean
            Dim llIsGotSecInsur As Boolean
            Dim llIsGotTerInsur As Boolean
            Dim llIsGotIndInsur As Boolean
            Dim llIsPatReass As Boolean
            Dim lcWhy As String
            Dim llIsClaimClosed As Boolean

            ' Scratch columns for the pruning pass: "_TODELETE" marks rows to remove and "_DELWHY"
            ' holds a short code for the branch that marked them.
            ldvClaims.Table.Columns.Add("_TODELETE")
            ldvClaims.Table.Columns.Add("_DELWHY")


            For Each lDr In ldvClaims.Table.Rows
                Dim lnClaimsId As Integer = lDr("CLAIMSID")

                llIsToDelete = False

                llPriBill = CBool(lDr("ISPRIBILL"))
                llIsNoSecBill = CBool(lDr("ISSECBILL"))
                llIsNoTerBill = CBool(lDr("ISTERBILL"))
                llIsNOIndBill = CBool(lDr("ISINDBILL"))
                llIsNoPatBill = CBool(lDr("ISPATBILL"))

                llIsNoPriPaid = CBool(lDr("ISPRIPAID"))
                llIsNoSecPaid = CBool(lDr("ISSECPAID"))
                llIsNoTerPaid = CBool(lDr("ISTERPAID"))
                llIsNoIndPaid = CBool(lDr("ISINDPAID"))
                llIsNoPatPaid = CBool(lDr("ISPATPAID"))

                llIsNoPriPaidAdj = CBool(lDr("ISPRIADJ"))
                llIsNoSecPaidAdj = CBool(lDr("ISSECADJ"))
                llIsNoTerPaidAdj = CBool(lDr("ISTERADJ"))
                llIsNIndPaidAdj = CBool(lDr("ISINDADJ"))

                llIsPatReass = CBool(lDr("ISPATREASS"))

                ' A claim with no insurer (IDINSUR = 0) or flagged ISNOTBILL is kept without any
                ' payer check, as are claims flagged STATSHOW or ISPATREASS below.
                If CInt(lDr("IDINSUR")) = 0 Or CBool(lDr("ISNOTBILL")) Then
                    llIsNoBillAddInsur = True
                Else
                    llIsNoBillAddInsur = False
                End If

                llIsSHowClaimsClosed = CBool(lDr("STATSHOW"))

                llIsPaynReconciliation = CBool(lDr("ISPAYNREC"))

                llIsClaimClosed = CBool(lDr("ISNOTBILL"))

                If llIsNoBillAddInsur Or llIsSHowClaimsClosed Or llIsPatReass Then  'all other payments are reconsile
                    lDr("_TODELETE") = False
                Else
                    ' Null payer ids come from the left joins when that payer is absent; setting
                    ' them to 0 lets the "> 0" tests below treat absent payers as not present.
                    If TypeOf (lDr("PIIDINSUR")) Is DBNull Then
                        lDr("PIIDINSUR") = 0
                    End If
                    If TypeOf (lDr("SIIDINSUR")) Is DBNull Then
                        lDr("SIIDINSUR") = 0
                    End If
                    If TypeOf (lDr("SIIDINSUR")) Is DBNull Then
                        lDr("SIIDINSUR") = 0
                    End If
                    If TypeOf (lDr("TIIDINSUR")) Is DBNull Then
                        lDr("TIIDINSUR") = 0
                    End If
                    If TypeOf (lDr("IIIDINSUR")) Is DBNull Then
                        lDr("IIIDINSUR") = 0
                    End If
                    llIsGotPriInsur = CInt(lDr("PIIDINSUR")) > 0
                    llIsGotSecInsur = CInt(lDr("SIIDINSUR")) > 0
                    llIsGotTerInsur = CInt(lDr("TIIDINSUR")) > 0
                    llIsGotIndInsur = CInt(lDr("IIIDINSUR")) > 0

                    lcWhy = ""
                    If Not llIsClaimClosed AndAlso Not llIsNoBillAddInsur Then
                        ' A claim not marked ISPAYNREC is dropped with code "1". Otherwise each
                        ' payer present is checked in this order: independent, primary, secondary,
                        ' tertiary. Each present payer clears the earlier verdict, so the last one
                        ' present decides. Example: primary billed and paid, and secondary present
                        ' but not billed, gives delete with code "4". If no payer is present, the
                        ' row is kept.
                        If Not llIsPaynReconciliation Then
                            llIsToDelete = True
                            lcWhy = "1"
                        Else
                            If llIsGotIndInsur Then
                                llIsToDelete = False
                                lcWhy = ""
                                If llIsNOIndBill Then
                                    ' A billed payer keeps the claim only if it also paid or
                                    ' adjusted. Billed but neither paid nor adjusted marks the
                                    ' claim for removal, and not billed at all does too.
                                    If llIsNoIndPaid Or llIsNIndPaidAdj Then
                                        'leave
                                    Else
                                        llIsToDelete = True
                                        lcWhy = "6"
                                    End If
                                Else
                                    llIsToDelete = True
                                    lcWhy = "7"
                                End If
                            End If

                            If llIsGotPriInsur Then
                                llIsToDelete = False
                                lcWhy = ""
                                If llPriBill Then
                                    If llIsNoPriPaid Or llIsNoPriPaidAdj Then
                                        'leave
                                    Else
                                        llIsToDelete = True
                                        lcWhy = "2"
                                    End If
                                Else
                                    llIsToDelete = True
                                    lcWhy = "3"
                                End If
                            End If

                            If llIsGotSecInsur Then
                                llIsToDelete = False
                                lcWhy = ""
                                If llIsNoSecBill Then
                                    If llIsNoSecPaid Or llIsNoSecPaidAdj Then
                                        'leave
                                    Else
                                        llIsToDelete = True
                                        lcWhy = "5"
                                    End If
                                Else
                                    llIsToDelete = True
                                    lcWhy = "4"
                                End If
                            End If

                            If llIsGotTerInsur Then
                                llIsToDelete = False
                                lcWhy = ""
                                If llIsNoTerBill Then
                                    If llIsNoTerPaid Or llIsNoTerPaidAdj Then
                                        'leave
                                    Else
                                        llIsToDelete = True
                                        lcWhy = "5"
                                    End If
                                Else
                                    llIsToDelete = True
                                    lcWhy = "4"
                                End If
                            End If
                        End If
                    End If

                    If llIsToDelete Then
                        lDr("_TODELETE") = True
                        lDr("_DELWHY") = lcWhy
                    Else
                        lDr("_TODELETE") = False
                    End If
                End If
            Next

            ' Iterates backwards because Remove shifts later rows down; a forward loop would skip
            ' the row after each removal. STATSHOW rows are never removed here.
            For i = ldvClaims.Table.Rows.Count - 1 To 0 Step -1
                Dim lDrRow As DataRow = ldvClaims.Table.Rows(i)
                If Not CBool(lDrRow("STATSHOW")) AndAlso CBool(lDrRow("_TODELETE")) Then
                    ldvClaims.Table.Rows.Remove(lDrRow)
                End If
            Next

        End If

        ' The wait indicator is dropped so the message box shows, then restored because Run still
        ' continues to the dialog.
        If ldvClaims.Table.Rows.Count = 0 Then
            Main.WaitDelete()
            MsgBox("There are no opened claims.", MsgBoxStyle.Exclamation, C_MED)
            Main.WaitShow()
        End If

        ' Display and checkbox columns are added after pruning and filled by UpdateFields for
        ' every row that remains.
        ldvClaims.Table.Columns.Add("_SELECT", GetType(Boolean))
        ldvClaims.Table.Columns.Add("_RENDPROV", GetType(String))
        ldvClaims.Table.Columns.Add("_PRIMARY", GetType(String))
        ldvClaims.Table.Columns.Add("_SECONDARY", GetType(String))
        ldvClaims.Table.Columns.Add("_TERTIARY", GetType(String))
        ldvClaims.Table.Columns.Add("_INDEPENDENT", GetType(String))
        ldvClaims.Table.Columns.Add("_BALANCE", GetType(Decimal))
        UpdateFields(ldvClaims)

        Return ldvClaims

    End Function


    ''' <summary>
    ''' Runs once per load and only touches the current rows, so the columns it reads (DOB,
    ''' SERVFROM, DATEPROC, PHYSLN, PHYSFN, NOINSUR, IDINSURDET, PATPORT, BALANCE and the payer
    ''' codes) must be in the query.
    ''' </summary>
    Private Shared Sub UpdateFields(ByRef dvClaims As DataView)
        For Each lDr As DataRow In dvClaims.Table.Rows
            ' The date 12/30/1899 counts as no date and is replaced with Date's default value, so
            ' the grid and reports treat all three dates the same way.
            If CDate(lDr("DOB")) = #12/30/1899# Then
                lDr("DOB") = New Date
            End If
            If CDate(lDr("SERVFROM")) = #12/30/1899# Then
                lDr("SERVFROM") = New Date
            End If
            If CDate(lDr("DATEPROC")) = #12/30/1899# Then
                lDr("DATEPROC") = New Date
            End If
            If TypeOf (lDr("PHYSLN")) Is DBNull Then
                lDr("PHYSLN") = ""
            End If
            If TypeOf (lDr("PHYSFN")) Is DBNull Then
                lDr("PHYSFN") = ""
            End If
            ' Builds "Last, First" from the trimmed physician names; a claim with no rendering
            ' provider ends up as ", " because both parts were set to "" above.
            lDr("_RENDPROV") = String.Concat(CType(lDr("PHYSLN"), String).Trim, ", ",
                                             CType(lDr("PHYSFN"), String).Trim)

            If TypeOf (lDr("NOINSUR")) Is DBNull Then
                lDr("NOINSUR") = False
            End If

            ' An IDINSURDET of 0 labels the claim "Patient Pay" and blanks the other payer
            ' columns; otherwise each column shows the trimmed payer code from the query, which
            ' IFNULL already turned into "" when absent.
            If CInt(lDr("IDINSURDET")) = 0 Then
                lDr("_PRIMARY") = "Patient Pay"
                lDr("_SECONDARY") = ""
                lDr("_TERTIARY") = ""
                lDr("_INDEPENDENT") = ""
            Else
                lDr("_PRIMARY") = CType(lDr("PICODE"), String).Trim
                lDr("_SECONDARY") = CType(lDr("SICODE"), String).Trim
                lDr("_TERTIARY") = CType(lDr("TICODE"), String).Trim
                lDr("_INDEPENDENT") = CType(lDr("IICODE"), String).Trim
            End If

            ' Starts every row unchecked; 0 is stored as False in the Boolean column.
            lDr("_SELECT") = 0

            ' The balance shown is the patient portion (PATPORT) when the claim is reassigned to
            ' or owed by the patient. Otherwise it is the full claim BALANCE. For example, a
            ' BALANCE of 120 with a PATPORT of 20 and ISPATRESP set shows 20.
            If CBool(lDr("ISPATREASS")) Or CBool(lDr("ISPATRESP")) Then
                lDr("_BALANCE") = lDr("PATPORT")
            Else
                lDr("_BALANCE") = lDr("BALANCE")
            End If
        Next
    End Sub

End Class
