' Loads claim and payment data into grids and text boxes, totals claim balances by aging bucket,
' reads the next follow-up back out of note text, and runs a modal call helper that logs follow-up
' calls. Every query keyed on one claim goes through GetRcmClaimData, which runs a parameterised
' MySQL query on @IDCLAIM and returns Nothing on any error; GetRcmClaimRow takes its first row.
' Grand totals and subtotals both fill five-slot arrays through AddToAgingTotals and display them
' through ShowAgingTotals; they differ only in whether the whole table or the filtered view of dv
' is walked. The call helper writes notes ending with the NEXT_FOLLOWUP_MARKER segment in the
' exact layout that GetRcmNextFollowUpPart and its siblings parse. Its saveLog and closing
' handlers share isSaved, taskId and the dialog controls through closures.
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

#Region "Grids"

    ''' <summary>
    ''' Base columns of the claims grid. ID comes first because GetSelectedId reads cell 0;
    ''' ConfigureRcmGridColumns adds the RCM display columns and picks what is shown.
    ''' </summary>
    Private Sub Grid1Init()
        GridClaims.AddColumnId("ID")
        GridClaims.AddColumnText("PATLASTNAME", "Last Name", 110)
        GridClaims.AddColumnText("PATFIRSTNAME", "First Name", 100)
        GridClaims.AddColumnText("SERVFROM", "DOS", 80)
        GridClaims.AddColumnText("INSURCODE", "Insurance", 80)
        GridClaims.AddColumnText("PHYSCODE", "Provider", 70)
        GridClaims.AddColumnText("FACILITYCODE", "Facility", 70)
        ' Right-aligned so amounts of different widths line up on their last digit.
        GridClaims.AddColumnText("BALANCE", "Balance", 80, DataGridViewContentAlignment.MiddleRight)
        GridClaims.AddColumnText("STATUS", "Status", 90)
        GridClaims.AddColumnText("OWNER", "Owner", 90)
    End Sub

    ''' <summary>
    ''' Payments and adjustments of the selected claim; LoadDataGridPaynadj fills the display
    ''' columns.
    ''' </summary>
    Private Sub Grid2Init()
        GridPaynadj.AddColumnId("ID")
        ' The underscore keys are not PAYNADJ columns; they are the text columns
        ' LoadDataGridPaynadj adds to the fetched table before binding, so the grid shows
        ' formatted text instead of raw dates and codes.
        GridPaynadj.AddColumnText("_PNBDATE", "Date", 76)
        GridPaynadj.AddColumnText("_PNBTYPE", "Type", 80)
        GridPaynadj.AddColumnText("_PNBTYPE2", "Payer", 70)
        GridPaynadj.AddColumnText("AMOUNT", "Amount", 76, DataGridViewContentAlignment.MiddleRight)
        GridPaynadj.AddColumnText("NOTE", "Note")
    End Sub

    ''' <summary>
    ''' Rebinds the payments grid to one claim's PAYNADJ rows, newest date first and, within one
    ''' date, highest ID first. An id of zero or less, or a failed query, leaves the grid unbound
    ''' and empty.
    ''' </summary>
    Private Sub LoadDataGridPaynadj(idClaim As Integer)
        ' Unbinding first means every early exit leaves an empty grid instead of the rows of the
        ' previously selected claim.
        GridPaynadj.DataSource = Nothing
        If idClaim <= 0 Then Exit Sub

        ' IFNULL turns a missing note into an empty string, so the Note column never holds DBNull;
        ' the claim id travels as a parameter and is not spliced into the SQL text.
        Dim dvPaynAdj As DataView = GetRcmClaimData("SELECT ID, PNBDATE, PNBTYPE, PNBTYPE2, AMOUNT, IFNULL(NOTE,'') AS NOTE FROM PAYNADJ WHERE IDCLAIMS = @IDCLAIM ORDER BY PNBDATE DESC, ID DESC", idClaim)
        If dvPaynAdj Is Nothing Then Exit Sub

        ' The columns are added to the freshly filled table, which GetRcmClaimData builds anew on
        ' each call, so these names never already exist.
        dvPaynAdj.Table.Columns.Add("_PNBDATE")
        dvPaynAdj.Table.Columns.Add("_PNBTYPE")
        dvPaynAdj.Table.Columns.Add("_PNBTYPE2")
        For Each rowView As DataRowView In dvPaynAdj
            ' Writes go through the row view into the underlying row; the raw PNBDATE, PNBTYPE and
            ' PNBTYPE2 values stay in the table beside their text copies.
            rowView("_PNBDATE") = FormatFollowUpDate(rowView("PNBDATE"))
            rowView("_PNBTYPE") = GetFollowUpHistoryType(rowView)
            ' Any payer-level code that matches none of the five constants leaves the Payer cell
            ' empty.
            Select Case GetRcmInt(rowView.Row, "PNBTYPE2")
                Case CN_PRIMARY_1 : rowView("_PNBTYPE2") = "Primary"
                Case CN_SECONDARY_2 : rowView("_PNBTYPE2") = "Secondary"
                Case CN_PATIENT_3 : rowView("_PNBTYPE2") = "Patient"
                Case CN_TERTIARY_6 : rowView("_PNBTYPE2") = "Tertiary"
                Case CN_INDEPENDENT_7 : rowView("_PNBTYPE2") = "Independent"
                Case Else : rowView("_PNBTYPE2") = ""
            End Select
        Next
        ' Bound only after every row is converted, so the grid never shows a half-filled view.
        GridPaynadj.DataSource = dvPaynAdj
    End Sub

    ''' <summary>
    ''' Fills the patient and insurance boxes from the claim's patient and its billed insurance.
    ''' An unknown claim clears them.
    ''' </summary>
    Private Sub GetClaimContactInfo(idClaim As Integer)
        Dim row As DataRow = Nothing
        If idClaim > 0 Then
            ' The LEFT JOINs keep the claim row even when the patient, insurance details or
            ' insurance record is missing; the insurance fields and phone then come back as empty
            ' strings through IFNULL, while LASTNAME, FIRSTNAME and DOB can still be DBNull.
            row = GetRcmClaimRow("SELECT TRIM(P1.LASTNAME) AS LASTNAME, TRIM(P1.FIRSTNAME) AS FIRSTNAME, " &
                                     "IFNULL(P2.HOMEPHONE,'') AS HOMEPHONE, P2.DOB, " &
                                     "IFNULL(TRIM(I.NAME),'') AS INSURNAME, IFNULL(TRIM(I.PHONE),'') AS INSURPHONE, " &
                                     "IFNULL(TRIM(IDET.IDNO),'') AS IDNO " &
                                     "FROM CLAIMS C " &
                                     "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                                     "LEFT JOIN PATIENT2 P2 ON P2.ID = C.IDPATIENT " &
                                     "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                                     "LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
                                     "WHERE C.ID = @IDCLAIM", idClaim)
        End If

        ' Reached for an id of zero or less, an unknown claim, or a failed query, because
        ' GetRcmClaimRow returns Nothing in all three cases.
        If row Is Nothing Then
            TxPatient.Text = ""
            TxPatientPhone.Text = ""
            TxPatientDoB.Text = ""
            TxInsur.Text = ""
            TxInsurPhone.Text = ""
            TxInsurId.Text = ""
            Exit Sub
        End If

        ' Builds "Last, First" and removes a dangling comma when one part is empty: a blank first
        ' name gives "Lastname, ", which trims to "Lastname," and then to "Lastname"; a blank last
        ' name gives ", First", which ends as "First"; both blank give "".
        TxPatient.Text = (row("LASTNAME").ToString.Trim & ", " & row("FIRSTNAME").ToString.Trim).Trim.Trim(","c).Trim
        TxPatientPhone.Text = row("HOMEPHONE").ToString.Trim
        TxPatientDoB.Text = FormatFollowUpDate(row("DOB"))
        ' No further Trim is needed here because the query already trims these three fields and
        ' replaces nulls with empty strings.
        TxInsur.Text = row("INSURNAME").ToString
        TxInsurPhone.Text = row("INSURPHONE").ToString
        TxInsurId.Text = row("IDNO").ToString
    End Sub

    ''' <summary>
    ''' Runs a query whose claim id is the parameter @IDCLAIM; Nothing when it fails.
    ''' </summary>
    Private Function GetRcmClaimData(sql As String, idClaim As Integer) As DataView
        Try
            Dim table As New DataTable
            ' Using disposes only the command and the adapter; the connection from
            ' Main.DM.GetConnection is left open or closed as it was handed over.
            Using command As New MySql.Data.MySqlClient.MySqlCommand(sql, Main.DM.GetConnection())
                command.Parameters.AddWithValue("@IDCLAIM", idClaim)
                Using adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(command)
                    adapter.Fill(table)
                End Using
            End Using
            ' DefaultView is returned so callers can filter or enumerate it, and its Table
            ' property still reaches the table, which is how LoadDataGridPaynadj adds its columns.
            Return table.DefaultView
        Catch
            ' Every exception, whether from bad SQL, a lost connection or a failed Fill, surfaces
            ' only as Nothing, so each caller must test for Nothing before use.
            Return Nothing
        End Try
    End Function

    Private Function GetRcmClaimRow(sql As String, idClaim As Integer) As DataRow
        Dim data As DataView = GetRcmClaimData(sql, idClaim)
        If data Is Nothing OrElse data.Count = 0 Then Return Nothing
        Return data(0).Row
    End Function

#End Region

#Region "Totals"

    ''' <summary>
    ''' Count and balance per aging bucket (STATUSCODE 1 to 4) over every loaded claim.
    ''' </summary>
    Private Sub CalculateGrandTotals()
        ' Until claims are loaded, dv is Nothing and the total boxes keep whatever they showed
        ' before.
        If dv Is Nothing Then Exit Sub
        ' VB array bounds are upper limits, so counts(4) has five slots, indexed 0 to 4.
        Dim counts(4) As Integer
        Dim sums(4) As Decimal
        ' Walking dv.Table.Rows bypasses the view's filter, and that is the only difference from
        ' CalculateSubTotals.
        For Each row As DataRow In dv.Table.Rows
            AddToAgingTotals(row, counts, sums)
        Next
        ShowAgingTotals(counts, sums, Tx1Count, Tx1Sum, Tx30Count, Tx30Sum, Tx60Count, Tx60Sum, Tx90Count, Tx90Sum, TxCountTotal, TxSumTotal)
    End Sub

    ''' <summary>
    ''' The same totals over the claims the current filter leaves in dv.
    ''' </summary>
    Private Sub CalculateSubTotals()
        If dv Is Nothing Then Exit Sub
        Dim counts(4) As Integer
        Dim sums(4) As Decimal
        ' Enumerating the DataView itself yields only the rows its current filter and row-state
        ' settings let through.
        For Each rowView As DataRowView In dv
            AddToAgingTotals(rowView.Row, counts, sums)
        Next
        ShowAgingTotals(counts, sums, Tx1CountSub, Tx1SumSub, Tx30CountSub, Tx30SumSub, Tx60CountSub, Tx60SumSub, Tx90CountSub, Tx90SumSub, TxCountSubTotal, TxSumSubTotal)
    End Sub

    ''' <summary>
    ''' Adds one claim to the running totals. Every row counts in slot 0 whatever its STATUSCODE,
    ''' but only codes 1 to 4 also count in their own slot, so slot 0 can exceed the sum of slots 1
    ''' to 4. Example: codes 2, 2 and 7 with balances 10, 5 and 20 give counts (3,0,2,0,0) and sums
    ''' (35,0,15,0,0).
    ''' </summary>
    Private Sub AddToAgingTotals(row As DataRow, counts() As Integer, sums() As Decimal)
        Dim bucket As Integer = GetRcmInt(row, "STATUSCODE")
        Dim balance As Decimal = 0D
        ' A null balance adds 0 to the sums, but the row still adds 1 to the counts.
        If Not IsDBNull(row("BALANCE")) Then balance = CDec(row("BALANCE"))
        ' Index 0 holds the total of all rows, 1 to 4 the aging buckets.
        counts(0) += 1
        sums(0) += balance
        ' The range check also keeps an unexpected code from indexing past the five-slot arrays.
        If bucket >= 1 AndAlso bucket <= 4 Then
            counts(bucket) += 1
            sums(bucket) += balance
        End If
    End Sub

    ''' <summary>
    ''' Slot 1 goes to the boxes named 1, slot 2 to 30, slot 3 to 60, slot 4 to 90 and slot 0 to the
    ''' total pair. The same routine serves grand totals and subtotals; only the set of boxes passed
    ''' in changes.
    ''' </summary>
    Private Sub ShowAgingTotals(counts() As Integer, sums() As Decimal,
                                tx1Count As bsTextbox, tx1Sum As bsTextbox, tx30Count As bsTextbox, tx30Sum As bsTextbox,
                                tx60Count As bsTextbox, tx60Sum As bsTextbox, tx90Count As bsTextbox, tx90Sum As bsTextbox,
                                txCount As bsTextbox, txSum As bsTextbox)
        tx1Count.Text = counts(1).ToString
        ' The "c" format uses the current culture's currency symbol and decimal places.
        tx1Sum.Text = sums(1).ToString("c")
        tx30Count.Text = counts(2).ToString
        tx30Sum.Text = sums(2).ToString("c")
        tx60Count.Text = counts(3).ToString
        tx60Sum.Text = sums(3).ToString("c")
        tx90Count.Text = counts(4).ToString
        tx90Sum.Text = sums(4).ToString("c")
        txCount.Text = counts(0).ToString
        txSum.Text = sums(0).ToString("c")
    End Sub

    ''' <summary>
    ''' The aging of RptAging.GetDays, read from the claim's PAYNADJ rows already loaded in PNBDATE
    ''' order. Returns total, 0-30, 31-60, 61-90, over 90, then days; the whole balance lands in
    ''' one bucket.
    ''' </summary>
    Private Function GetAgingDaysFromPaynAdj(dvp As DataView, claimDOS As Date, nBalance As Decimal) As ArrayList
        Dim data As New ArrayList
        Dim nDays As Integer = 0
        Dim dPayment As Date = CDATE_EMPTY
        Dim bPaymentExists As Boolean = False
        ' nLast stays -1 until the first row. A type 23 row sets it to 1 only while it is still
        ' -1, and any other type sets it to 0 for good, so it ends as 1 exactly when every row is
        ' type 23.
        Dim nLast As Integer = -1
        ' Each row overwrites this flag, so after the loop it is True only when the last row
        ' processed is type 23.
        Dim bDataClear As Boolean = False

        If dvp IsNot Nothing AndAlso dvp.Count > 0 Then
            For i As Integer = 0 To dvp.Count - 1
                ' The key joins the PNBTYPE digits and then the PNBTYPE2 digits; for example,
                ' PNBTYPE 2 with PNBTYPE2 1 gives "21".
                Dim type As String = GetRcmInt(dvp(i).Row, "PNBTYPE").ToString & GetRcmInt(dvp(i).Row, "PNBTYPE2").ToString
                ' Every row needs a PNBDATE: CDate throws on DBNull, and nothing in this function
                ' catches it.
                Dim dt As Date = CDate(dvp(i)("PNBDATE"))
                Select Case type
                    ' These four keys discard any payment date found so far; aging then restarts
                    ' from a later 21, 22 or 23 row, or from no date if none follows.
                    Case "11", "31", "12", "13"
                        bDataClear = False
                        bPaymentExists = False : dPayment = CDATE_EMPTY : nLast = 0
                    Case "21", "22"
                        bDataClear = False
                        ' In a single-line If, every statement after Then is conditional, so both
                        ' the flag and the date are set only by the first 21 or 22 row after the
                        ' last reset.
                        If Not bPaymentExists Then bPaymentExists = True : dPayment = dt
                        nLast = 0
                    Case "23"
                        bDataClear = True
                        If nLast = -1 Then nLast = 1
                        ' A 23 row supplies the date only when none is held yet, so an earlier 21
                        ' or 22 date takes precedence.
                        If dPayment = CDATE_EMPTY Then dPayment = dt
                    Case Else
                        bDataClear = False
                        nLast = 0
                End Select
            Next

            ' When every row is type 23, the first 23 row's date is treated as the payment date
            ' and the payment branch below computes the days.
            If nLast = 1 Then
                bPaymentExists = True
                bDataClear = False
            End If

            If bPaymentExists AndAlso dPayment > CDATE_EMPTY Then
                ' Floored at 0, so a payment date in the future never gives negative aging. With
                ' no payment date, nDays stays 0 and the balance lands in the first bucket.
                nDays = Math.Max(0, Date.Today.Subtract(dPayment).Days)
            End If
            ' Applies when the last row is type 23 but not every row is. dPayment cannot be empty
            ' here, because a 23 row fills it whenever it is empty.
            If bDataClear Then nDays = Math.Max(0, Date.Today.Subtract(dPayment).Days)
        Else
            ' With no payment rows the claim ages from its DOS.
            nDays = Today.Date.Subtract(claimDOS).Days
        End If

        Dim nBal1 As Decimal = 0D
        Dim nBal30 As Decimal = 0D
        Dim nBal60 As Decimal = 0D
        Dim nBal90 As Decimal = 0D
        ' Each boundary belongs to the lower bucket: 30 days stays in the first, 31 moves to the
        ' second, and 91 to the last. Example: 45 days with a balance of 120.00 returns 120, 0,
        ' 120, 0, 0, 45.
        If nDays > 90 Then
            nBal90 = nBalance
        ElseIf nDays > 60 Then
            nBal60 = nBalance
        ElseIf nDays > 30 Then
            nBal30 = nBalance
        Else
            nBal1 = nBalance
        End If

        ' Only one bucket is non-zero, so the first item equals nBalance. Items are boxed Decimals
        ' followed by one boxed Integer, so callers read them by position and cast.
        data.Add(nBal1 + nBal30 + nBal60 + nBal90)
        data.Add(nBal1)
        data.Add(nBal30)
        data.Add(nBal60)
        data.Add(nBal90)
        data.Add(nDays)
        Return data
    End Function

#End Region

#Region "Next follow-up in notes"

    ' A follow-up note written by the call helper ends with ", Next F/U: MM/dd/yyyy", optionally
    ' followed by " - " and what to do then, e.g. "F/U: Called Primary, Ref# 55, Denied, Quick
    ' Note: None, Next F/U: 12/20/2026 - Call payer".
    Private Const NEXT_FOLLOWUP_MARKER As String = "Next F/U:"

    ''' <summary>
    ''' Returns the text after the first "Next F/U:", matched in any letter case and trimmed: a
    ''' date, optionally followed by " - " and an instruction. Returns empty when the note is
    ''' Nothing or has no marker.
    ''' </summary>
    Private Function GetRcmNextFollowUpPart(noteText As String) As String
        If noteText Is Nothing Then Return ""
        Dim p As Integer = noteText.IndexOf(NEXT_FOLLOWUP_MARKER, StringComparison.OrdinalIgnoreCase)
        If p < 0 Then Return ""
        Return noteText.Substring(p + NEXT_FOLLOWUP_MARKER.Length).Trim
    End Function

    ''' <summary>
    ''' Returns the parsed date in MM/dd/yyyy form, or empty both when the marker is absent and when
    ''' its date does not parse, so a caller cannot tell those two cases apart.
    ''' </summary>
    Private Function GetRcmNextFollowUpDateText(noteText As String) As String
        Dim followUpDate As Date
        If Not TryGetRcmNextFollowUpDate(noteText, followUpDate) Then Return ""
        Return followUpDate.ToString("MM/dd/yyyy")
    End Function

    ''' <summary>
    ''' Cuts the part at the first " - ", strips outer spaces and commas, then requires an exact
    ''' MM/dd/yyyy match in the invariant culture, so any trailing text makes it fail. On the early
    ''' return the caller's ByRef date is left unchanged.
    ''' </summary>
    Private Function TryGetRcmNextFollowUpDate(noteText As String, ByRef followUpDate As Date) As Boolean
        Dim part As String = GetRcmNextFollowUpPart(noteText)
        Dim p As Integer = part.IndexOf(" - ", StringComparison.Ordinal)
        If p >= 0 Then part = part.Substring(0, p)
        part = part.Trim.Trim(","c).Trim
        If part.Length = 0 Then Return False
        Return Date.TryParseExact(part, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, followUpDate)
    End Function

    ''' <summary>
    ''' Returns the text after the first " - " that follows the marker, or empty when the note has a
    ''' date but no instruction. A later " - " inside the instruction stays, because only the first
    ''' one splits.
    ''' </summary>
    Private Function GetRcmNextFollowUpNoteText(noteText As String) As String
        Dim part As String = GetRcmNextFollowUpPart(noteText)
        Dim p As Integer = part.IndexOf(" - ", StringComparison.Ordinal)
        If p < 0 Then Return ""
        Return part.Substring(p + 3).Trim
    End Function

    ''' <summary>
    ''' "Call back 12/20/2026", or what the note says to do, e.g. "Call payer 12/20/2026".
    ''' </summary>
    Private Function GetScheduledFollowUpNextStepText(followUpDate As Date, followUpNote As String) As String
        Dim dateText As String = followUpDate.ToString("MM/dd/yyyy")
        ' A note that is Nothing, blank or whitespace falls back to "Call back"; otherwise the
        ' trimmed note is followed by a space and the date.
        If followUpNote Is Nothing OrElse followUpNote.Trim.Length = 0 Then Return "Call back " & dateText
        Return followUpNote.Trim & " " & dateText
    End Function

    ''' <summary>
    ''' Shows the text in the status label when that label exists, and passes the same text to
    ''' AppendRcmLearnTimingLog under "FrRevenueCycle.History".
    ''' </summary>
    Private Sub PrintHistory(text As String)
        If LbStatus IsNot Nothing Then LbStatus.Text = text
        AppendRcmLearnTimingLog("FrRevenueCycle.History", text)
    End Sub

#End Region

#Region "Follow-Up Call Helper"

    ''' <summary>
    ''' Opens the call helper for a claim row; Nothing takes the selected claim. The call is logged
    ''' as a follow-up note on the claim ("F/U: ..., Ref# ..., result, Quick Note: ..., Next F/U:
    ''' ...") and a next follow-up date becomes an Action Center task.
    ''' </summary>
    Private Sub ShowFollowUpCallHelper(rowView As DataRowView)
        If rowView Is Nothing Then rowView = GetSelectedClaimView()
        ' A patient group row is refused with the same message as having no selection at all.
        If rowView Is Nothing OrElse IsPatientGroupRow(rowView) Then
            MsgBox("Select one claim before opening the Follow-Up Call Helper.", MsgBoxStyle.Information, "Follow Up")
            Exit Sub
        End If

        Dim idClaim As Integer = GetRcmInt(rowView.Row, "ID")
        ' Exits silently: an id of zero or less has no claim to query.
        If idClaim <= 0 Then Exit Sub
        Dim idPatient As Integer = GetRcmInt(rowView.Row, "IDPATIENT")
        ' Falls back to a lookup by claim id when the row has no usable IDPATIENT.
        If idPatient <= 0 Then idPatient = GetClaimPatientId(idClaim)

        ' Refreshes FollowUpCustomResults, the list whose count the result drop-down handler
        ' compares to detect a newly added result.
        LoadFollowUpCustomResults()
        Dim info = GetFollowUpExtraInfo(idClaim)
        Dim claimRow As DataRow = GetRcmClaimRow("SELECT C.DOS, C.BALANCE, IFNULL(TRIM(P1.LASTNAME),'') AS LASTNAME, IFNULL(TRIM(P1.FIRSTNAME),'') AS FIRSTNAME, " &
                                                     "IFNULL(TRIM(I.NAME),'') AS INSURNAME, IFNULL(TRIM(I.PHONE),'') AS INSURPHONE " &
                                                     "FROM CLAIMS C LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
                                                     "WHERE C.ID = @IDCLAIM", idClaim)
        ' If the claim row cannot be read, the dialog is never shown.
        If claimRow Is Nothing Then Exit Sub

        Dim patientName As String = (claimRow("LASTNAME").ToString & ", " & claimRow("FIRSTNAME").ToString).Trim.Trim(","c).Trim
        Dim payerName As String = claimRow("INSURNAME").ToString
        Dim payerLevel As String = GetFollowUpPayerLevelText(rowView)
        ' A null balance is shown as zero in currency format.
        Dim balanceText As String = If(IsDBNull(claimRow("BALANCE")), 0D, CDec(claimRow("BALANCE"))).ToString("c")
        Dim dosText As String = FormatFollowUpDate(claimRow("DOS"))
        Dim blue As Color = Color.FromArgb(0, 112, 192)
        Dim ink As Color = Color.FromArgb(12, 24, 38)
        ' Both variables are captured by the lambdas below. isSaved decides whether to refresh
        ' after the dialog closes, and taskId carries the Action Center task between saves within
        ' one session.
        Dim isSaved As Boolean = False
        Dim taskId As Integer = 0

        ' Using disposes the form and the controls added to it once ShowDialog returns.
        Using frm As New Form
            frm.Text = "Follow-Up Call Helper"
            frm.StartPosition = FormStartPosition.CenterParent
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            ' Fixed 900 by 620 client area; every child bound below is an absolute position inside
            ' it.
            frm.ClientSize = New Size(900, 620)
            frm.BackColor = Color.FromArgb(247, 249, 251)

            Dim pnlHeader As New Panel With {.Bounds = New Rectangle(0, 0, 900, 70), .BackColor = Color.White}
            frm.Controls.Add(pnlHeader)
            AddFollowUpHeaderMetric(pnlHeader, "PATIENT", patientName, 14, 10, 200, False)
            AddFollowUpHeaderMetric(pnlHeader, "PAYER", payerName, 222, 10, 200, False)
            AddFollowUpHeaderMetric(pnlHeader, "BALANCE", balanceText, 430, 10, 110, True)
            AddFollowUpHeaderMetric(pnlHeader, "STATUS", GetAvailableText(ClaimField(rowView, "RCMSTATUS")), 548, 10, 150, False)
            AddFollowUpHeaderMetric(pnlHeader, "NEXT STEP", GetAvailableText(ClaimField(rowView, "RCMNEXTSTEP")), 706, 10, 180, False)
            AddFollowUpDivider(frm, 0, 70, 900, 1)

            ' Claim facts the payer asks for on the call.
            Dim pnlClaim = CreateFollowUpPanel("Claim", 12, 82, 420, 250, Color.White, ink)
            frm.Controls.Add(pnlClaim)
            AddFollowUpInfoRow(pnlClaim, "Claim #", idClaim.ToString, 30)
            AddFollowUpInfoRow(pnlClaim, "DOS", GetAvailableText(dosText), 50)
            AddFollowUpInfoRow(pnlClaim, "Payer level", payerLevel, 70)
            AddFollowUpInfoRow(pnlClaim, "Payer phone", GetAvailableText(claimRow("INSURPHONE").ToString), 90, blue)
            AddFollowUpInfoRow(pnlClaim, "Policy ID", GetAvailableText(GetFollowUpValue(info, "POLICYID")), 110)
            AddFollowUpInfoRow(pnlClaim, "Group #", GetAvailableText(GetFollowUpValue(info, "GROUPNO")), 130)
            AddFollowUpInfoRow(pnlClaim, "Subscriber", GetAvailableText(GetFollowUpValue(info, "SUBSCRIBER")), 150)
            AddFollowUpInfoRow(pnlClaim, "Relationship", GetAvailableText(GetFollowUpValue(info, "RELATIONSHIP")), 170)
            AddFollowUpInfoRow(pnlClaim, "Patient DOB", GetAvailableText(GetFollowUpValue(info, "DOB")), 190)
            AddFollowUpInfoRow(pnlClaim, "Provider", GetAvailableText(GetFollowUpValue(info, "PROVIDER")), 210)
            AddFollowUpInfoRow(pnlClaim, "NPI / Tax ID", GetAvailableText(GetFollowUpValue(info, "PROVNPI")) & " / " & GetAvailableText(GetFollowUpValue(info, "TAXID")), 230)

            Dim pnlScript = CreateFollowUpPanel("Call script", 12, 340, 420, 110, Color.White, ink)
            frm.Controls.Add(pnlScript)
            AddFollowUpScriptLine(pnlScript, "I am calling about the claim for ", patientName, ", date of service ", dosText, ".", 12, 32, blue, ink)
            AddFollowUpScriptQuestion(pnlScript, "Has the claim been received, and what is its status?", 12, 54, blue)
            AddFollowUpScriptQuestion(pnlScript, "May I have a reference number for this call?", 12, 76, blue)

            ' What happened on the call.
            Dim pnlLog = CreateFollowUpPanel("Log this call", 12, 458, 420, 150, Color.White, ink)
            frm.Controls.Add(pnlLog)
            AddFollowUpModernLabel(pnlLog, "What happened?", 12, 30, 190, 16, ink, 8, False)
            Dim cmResult As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(12, 48, 190, 24)}
            LoadFollowUpResultItems(cmResult)
            ' Nothing is preselected, so saveLog refuses to save until the user picks a result.
            cmResult.SelectedIndex = -1
            pnlLog.Controls.Add(cmResult)
            AddFollowUpModernLabel(pnlLog, "Call Ref #", 214, 30, 190, 16, ink, 8, False)
            Dim txRef As New TextBox With {.Bounds = New Rectangle(214, 48, 194, 24)}
            pnlLog.Controls.Add(txRef)
            AddFollowUpModernLabel(pnlLog, "Quick Note", 12, 78, 190, 16, ink, 8, False)
            Dim txQuickNote As New TextBox With {.Bounds = New Rectangle(12, 96, 396, 24)}
            pnlLog.Controls.Add(txQuickNote)

            AddHandler cmResult.SelectedIndexChanged,
                Sub(sender, e)
                    ' Index 0 is "+ Add New Result...": the dialog adds the result and the list is
                    ' reloaded so it shows.
                    If cmResult.SelectedIndex = 0 Then
                        Dim countBefore As Integer = FollowUpCustomResults.Count
                        ShowAddFollowUpResultDialog(cmResult)
                        If FollowUpCustomResults.Count > countBefore Then
                            LoadFollowUpResultItems(cmResult)
                            ' Selects the last item of the reloaded list as the newly added
                            ' result; this fires the handler again, which then takes the
                            ' index-above-zero branch.
                            cmResult.SelectedIndex = cmResult.Items.Count - 1
                        ElseIf cmResult.SelectedIndex = 0 Then
                            ' The dialog added nothing, so the add entry is deselected and saving
                            ' still asks for a result; the resulting -1 matches neither branch
                            ' when the handler fires again.
                            cmResult.SelectedIndex = -1
                        End If
                    ElseIf cmResult.SelectedIndex > 0 Then
                        cmResult.Tag = cmResult.SelectedIndex
                    End If
                End Sub

            ' Timeline of the claim, newest first.
            Dim pnlHistory = CreateFollowUpPanel("Claim timeline", 444, 82, 444, 380, Color.White, ink)
            frm.Controls.Add(pnlHistory)
            Dim lbHistorySummary = AddFollowUpModernLabel(pnlHistory, "", 12, 28, 420, 18, ink, 8, True)
            Dim lbTimelineInsight = AddFollowUpModernLabel(pnlHistory, "", 12, 46, 420, 16, Color.FromArgb(118, 132, 155), 7.5F, False)
            Dim pnlTimeline As New Panel With {.Bounds = New Rectangle(8, 66, 428, 306), .AutoScroll = True, .BackColor = Color.White}
            pnlHistory.Controls.Add(pnlTimeline)
            ' Fills the timeline panel and both labels; saveLog calls it again so that a newly
            ' logged call appears at once.
            LoadFollowUpClaimTimeline(pnlTimeline, idClaim, lbHistorySummary, lbTimelineInsight)

            ' Next follow-up, kept as an Action Center task.
            Dim pnlNext = CreateFollowUpPanel("Next follow-up", 444, 470, 444, 100, Color.White, ink)
            frm.Controls.Add(pnlNext)
            Dim chNextFollowUp As New CheckBox With {.Text = "Follow up again on", .Bounds = New Rectangle(12, 32, 140, 22)}
            pnlNext.Controls.Add(chNextFollowUp)
            Dim dtNextFollowUp As New DateTimePicker With {.Bounds = New Rectangle(156, 32, 200, 22), .Format = DateTimePickerFormat.Custom, .CustomFormat = "MM/dd/yyyy hh:mm tt"}
            ' Defaults to 9:00 AM two weeks from today; the defaults are set before the next call
            ' receives the controls, so anything it loads replaces them.
            dtNextFollowUp.Value = Today.AddDays(14).AddHours(9)
            pnlNext.Controls.Add(dtNextFollowUp)
            Dim txNextNotes As New TextBox With {.Bounds = New Rectangle(12, 62, 420, 24)}
            pnlNext.Controls.Add(txNextNotes)
            LoadExistingActionCenterFollowUpTask(idClaim, idPatient, taskId, chNextFollowUp, dtNextFollowUp, txNextNotes)

            Dim btLog As New Button With {.Text = "Log Follow-Up", .Bounds = New Rectangle(692, 580, 110, 30)}
            frm.Controls.Add(btLog)
            Dim btClose As New Button With {.Text = "Close", .Bounds = New Rectangle(810, 580, 78, 30)}
            frm.Controls.Add(btClose)

            ' True when anything was chosen or typed in the log area; the next follow-up controls
            ' do not count.
            Dim hasUnsavedLog As Func(Of Boolean) =
                Function() cmResult.SelectedIndex > 0 OrElse txRef.Text.Trim.Length > 0 OrElse txQuickNote.Text.Trim.Length > 0

            ' Returns False whenever nothing was saved, which lets the closing handler cancel the
            ' close.
            Dim saveLog As Func(Of Boolean) =
                Function()
                    If cmResult.SelectedIndex <= 0 Then
                        MsgBox("Choose what happened on the call.", MsgBoxStyle.Information, "Follow Up")
                        Return False
                    End If
                    Dim resultText As String = cmResult.Text.Trim
                    Dim refText As String = txRef.Text.Trim
                    ' An empty reference is written as "None", so every note keeps the same field
                    ' order.
                    If refText.Length = 0 Then refText = "None"
                    Dim noteText As String = "F/U: Called " & payerLevel &
                        ", Ref# " & refText &
                        ", " & resultText &
                        ", Quick Note: " & GetFollowUpQuickNoteText(txQuickNote.Text)
                    Dim nextNote As String = txNextNotes.Text.Trim
                    If chNextFollowUp.Checked Then
                        ' Appends the marker in the exact layout the Next F/U parsers read: the
                        ' date as MM/dd/yyyy, then " - " and the instruction only when one was
                        ' typed. The time from the picker is left out of the note but kept for the
                        ' task.
                        noteText &= ", " & NEXT_FOLLOWUP_MARKER & " " & dtNextFollowUp.Value.ToString("MM/dd/yyyy") & If(nextNote.Length > 0, " - " & nextNote, "")
                    End If
                    ' Saved without the date prefix so the entry starts with "F/U:" and stays
                    ' editable in the timeline.
                    If CreatePaynAdjNoteAndReturnId(idClaim, idPatient, noteText, False) <= 0 Then Return False

                    If chNextFollowUp.Checked Then
                        ' The returned id replaces taskId, so a later save in the same dialog
                        ' passes it back.
                        taskId = SaveActionCenterFollowUpTask(taskId, idClaim, idPatient, dtNextFollowUp.Value,
                            "Action Center follow-up: " & resultText & " (Claim " & idClaim.ToString & ")" & If(nextNote.Length > 0, " - " & nextNote, ""))
                    ElseIf taskId > 0 Then
                        ' Saving with the box unchecked completes the task opened earlier and
                        ' forgets its id.
                        CompleteActionCenterTask(taskId, idClaim, idPatient)
                        taskId = 0
                    End If

                    isSaved = True
                    ' Clearing the inputs makes hasUnsavedLog False, so closing after a save asks
                    ' nothing.
                    cmResult.SelectedIndex = -1
                    txRef.Text = ""
                    txQuickNote.Text = ""
                    LoadFollowUpClaimTimeline(pnlTimeline, idClaim, lbHistorySummary, lbTimelineInsight)
                    ' Also refreshes the payments grid on the form behind the dialog.
                    LoadDataGridPaynadj(idClaim)
                    Return True
                End Function

            AddHandler btLog.Click, Sub(sender, e) saveLog()
            AddHandler btClose.Click, Sub(sender, e) frm.Close()
            AddHandler frm.FormClosing,
                Sub(sender, e)
                    ' Closing with nothing entered in the log area closes without a prompt.
                    If Not hasUnsavedLog() Then Return
                    ' Answer 0 saves first and cancels the close if the save fails; answer 1
                    ' closes and discards the input; any other answer keeps the dialog open.
                    Select Case ShowUnsavedFollowUpLogPrompt(cmResult.Text.Trim)
                        Case 0
                            If Not saveLog() Then e.Cancel = True
                        Case 1
                        Case Else
                            e.Cancel = True
                    End Select
                End Sub

            ' Modal: execution resumes here only after the form has closed.
            frm.ShowDialog(Me)
        End Using

        ' The main view is refreshed only when at least one call was logged; focus is restored
        ' either way.
        If isSaved Then RefreshAfterCompletedAction()
        RestoreFocusAfterFollowUpHelper(idClaim)
    End Sub

    ''' <summary>
    ''' Results added through "+ Add New Result..." are kept in FOLLOWUP_TYPES (ShowAddFollowUpResultDialog
    ''' inserts them with ACTION 'add'); the table is created on first use.
    ''' </summary>
    Private Sub LoadFollowUpCustomResults()
        ' Cleared first, so a failure before the loop leaves an empty list rather than stale
        ' entries.
        FollowUpCustomResults.Clear()
        Try
            ' Creates the table only if it is missing, so running this on every call is harmless.
            Main.DM.Execute("CREATE TABLE IF NOT EXISTS FOLLOWUP_TYPES (ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY, FOLLOWUP_TYPE VARCHAR(100) NOT NULL, ACTION VARCHAR(20) NOT NULL)")
            Dim dvTypes As DataView = Main.DM.GetData("SELECT FOLLOWUP_TYPE FROM FOLLOWUP_TYPES WHERE ACTION = 'add' ORDER BY ID", True)
            If dvTypes Is Nothing Then Exit Sub
            For Each typeRow As DataRowView In dvTypes
                Dim typeText As String = typeRow("FOLLOWUP_TYPE").ToString.Trim
                ' Blank names and exact repeats are skipped; the first occurrence in ID order is
                ' kept.
                If typeText.Length > 0 AndAlso Not FollowUpCustomResults.Contains(typeText) Then FollowUpCustomResults.Add(typeText)
            Next
        Catch
        End Try
    End Sub

#End Region

End Class
