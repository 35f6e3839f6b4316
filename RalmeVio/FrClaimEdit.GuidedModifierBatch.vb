' Carries a modifier change made on the open claim over to similar claims and then steps the user
' through those claims one at a time. Similar claims are unpaid claims of the same patient and
' insurance detail whose service line at the same position has the same procedure and the old
' modifier. After the user confirms a preview, the modifier column is rewritten and claims are
' marked ready to rebill, with a resolution row in CLAIMRESPONSEEVENTS. Navigation shares
' GuidedModifierTargets, GuidedModifierIndex and the reviewed and updated counters with the rest
' of the form. Small DataRow readers turn missing columns and nulls into defaults, and two checks
' validate the location date and the facility's hospitalization dates.
Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Moves to the target after GuidedModifierIndex. A missing or used-up list ends the batch, and
    ''' the summary appears only when showComplete is True. With 3 targets and index 2, nextIndex
    ''' becomes 3, so the batch ends.
    ''' </summary>
    Private Sub OpenNextGuidedModifierClaim(ByVal showComplete As Boolean)
        If GuidedModifierTargets Is Nothing Then
            ExitGuidedModifierBatch()
            Return
        End If

        Dim nextIndex As Integer = GuidedModifierIndex + 1
        If nextIndex >= GuidedModifierTargets.Count Then
            If showComplete Then ShowGuidedModifierBatchComplete()
            ExitGuidedModifierBatch()
            Return
        End If

        OpenGuidedModifierClaim(GuidedModifierTargets, nextIndex)
    End Sub

    ''' <summary>
    ''' A skipped claim still counts as reviewed, so the summary's reviewed figure includes skips.
    ''' It then advances with the summary enabled.
    ''' </summary>
    Private Sub BtGuidedSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GuidedModifierReviewedCount += 1
        OpenNextGuidedModifierClaim(True)
    End Sub

    ''' <summary>
    ''' Leaves the batch at once, without the completion summary.
    ''' </summary>
    Private Sub BtGuidedExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExitGuidedModifierBatch()
    End Sub

    Private Sub ShowGuidedModifierBatchComplete()
        Dim message As String

        ' With no updates, only the short message is shown, however many claims were reviewed.
        If GuidedModifierUpdatedCount <= 0 Then
            message = "Batch review complete. No changes applied."
        Else
            message = "Batch review complete." & vbCrLf & vbCrLf & _
                GuidedModifierReviewedCount.ToString() & " claims reviewed." & vbCrLf & _
                GuidedModifierUpdatedCount.ToString() & " claims updated and moved to Ready to Rebill." & vbCrLf & vbCrLf & _
                "You can now rebill them from the Ready to Rebill queue."
        End If

        MessageBox.Show(message, "Apply Fix to Similar Claims", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' When no list is passed, GuidedBillingChanges supplies the reason text. Open revenue-cycle
    ''' windows are refreshed only after a successful mark.
    ''' </summary>
    Private Function MarkGuidedClaimReadyToRebuild(Optional ByVal changes As List(Of ClaimBillingChange) = Nothing) As Boolean
        Dim effectiveChanges As List(Of ClaimBillingChange) = changes
        If effectiveChanges Is Nothing Then effectiveChanges = GuidedBillingChanges

        Dim marked As Boolean = MarkClaimReadyToRebuild(IdClaim, IdPatient, GetReadyToRebillReasonText(effectiveChanges))
        If marked Then RefreshOpenActionCentersAfterSimilarClaimWorkflow()
        Return marked
    End Function

    Private Sub RefreshOpenActionCentersAfterSimilarClaimWorkflow()
        ' The open forms are copied into a separate list first, so a refresh that opens or closes
        ' forms does not alter the collection being walked.
        Dim centers As New List(Of Form)
        For i As Integer = 0 To Application.OpenForms.Count - 1
            centers.Add(Application.OpenForms(i))
        Next

        For Each frm As Form In centers
            ' Only FrRevenueCycle windows that are not disposed get refreshed; other forms are
            ' skipped.
            Dim revenueCycle As FrRevenueCycle = TryCast(frm, FrRevenueCycle)
            If revenueCycle IsNot Nothing AndAlso Not revenueCycle.IsDisposed Then
                revenueCycle.RefreshAfterSimilarClaimWorkflow()
            End If
        Next
    End Sub

    Private Function MarkClaimReadyToRebuild(ByVal claimId As Integer, ByVal patientId As Integer, ByVal note As String) As Boolean
        ' A blank or whitespace note becomes "Claim corrected". An id of zero or less then returns
        ' False before anything is written.
        If note Is Nothing OrElse note.Trim().Length = 0 Then note = "Claim corrected"
        If claimId <= 0 Then Return False
        ClaimRebillWorkflow.MarkClaimNeedsRebilled(claimId, note)
        ' If the events table is absent or cannot be checked, the rebill mark alone counts as
        ' success.
        If Not ClaimResponseEventsTableExistsForGuidedBatch() Then Return True

        ' Adds any of the three resolution columns that the table lacks, so the queries below can
        ' reference them.
        EnsureGuidedClaimResponseColumn("RESOLUTIONSTATUS", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN RESOLUTIONSTATUS VARCHAR(25) NULL")
        EnsureGuidedClaimResponseColumn("RESOLUTIONNOTE", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN RESOLUTIONNOTE VARCHAR(255) NULL")
        EnsureGuidedClaimResponseColumn("REBUILTDATE", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN REBUILTDATE DATETIME NULL")

        ' Takes the newest event for the claim that is not already REBUILT. If one exists, it is
        ' resolved in place and no new row is inserted.
        Dim responseRow As DataRow = Main.DM.GetDataRow("SELECT ID FROM CLAIMRESPONSEEVENTS WHERE IDCLAIMINTERNAL = " & claimId.ToString() & " AND IFNULL(RESOLUTIONSTATUS,'') <> 'REBUILT' ORDER BY ID DESC LIMIT 1")
        If responseRow IsNot Nothing Then
            Main.DM.Execute("UPDATE CLAIMRESPONSEEVENTS SET ISRESOLVED = 1, RESOLVEDDATE = NOW(), RESOLUTIONSTATUS = 'READY_TO_REBUILD', RESOLUTIONNOTE = '" & SqlText(note) & "' WHERE ID = " & CInt(responseRow("ID")).ToString())
            Return True
        End If

        ' Otherwise a new event row is built from the claim, patient and payer. The LEFT JOINs and
        ' IFNULLs turn a missing patient or payer into empty text.
        Dim claimRow As DataRow = Main.DM.GetDataRow("SELECT IFNULL(C.BALANCE,0) AS BALANCE, IFNULL(TRIM(P1.PAN),'') AS PAN, IFNULL(TRIM(P1.LASTNAME),'') AS PATLASTNAME, IFNULL(TRIM(P1.FIRSTNAME),'') AS PATFIRSTNAME, IFNULL(TRIM(I.CODE),'') AS INSURCODE, IFNULL(TRIM(I.NAME),'') AS INSURNAME FROM CLAIMS C LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT LEFT JOIN INSUR I ON I.ID = C.IDINSUR WHERE C.ID = " & claimId.ToString())
        Dim claimBalance As Decimal = 0D
        Dim patientAccount As String = ""
        Dim patientName As String = ""
        Dim payerCode As String = ""
        Dim payerName As String = ""
        If claimRow IsNot Nothing Then
            claimBalance = GetDataRowDecimal(claimRow, "BALANCE")
            patientAccount = GetDataRowString(claimRow, "PAN")
            ' Trimming spaces and commas keeps the name tidy when a part is empty. Last name "Doe"
            ' with a blank first name gives "Doe, ", which trims to "Doe". Both blank gives "".
            patientName = (GetDataRowString(claimRow, "PATLASTNAME") & ", " & GetDataRowString(claimRow, "PATFIRSTNAME")).Trim(" "c, ","c)
            payerCode = GetDataRowString(claimRow, "INSURCODE")
            payerName = GetDataRowString(claimRow, "INSURNAME")
        End If

        ' The balance is formatted with the invariant culture and two decimals, so the literal
        ' always uses a period: 1234.5 becomes 1234.50. The same escaped note fills RESPONSETEXT,
        ' CLEANREASON and RESOLUTIONNOTE.
        Main.DM.Execute("INSERT INTO CLAIMRESPONSEEVENTS (IDCLAIMINTERNAL, IDPATIENT, CLAIMID, PATIENTACCOUNTNUMBER, PATIENTNAME, AMOUNT, PAYERID, PAYERNAME, STATUS, SOURCETYPE, RESPONSETEXT, CLEANREASON, DATERECEIVED, ISMATCHED, ISRESOLVED, RESOLVEDDATE, RESOLUTIONSTATUS, RESOLUTIONNOTE) VALUES (" & claimId.ToString() & ", " & patientId.ToString() & ", '" & SqlText(claimId.ToString()) & "', '" & SqlText(patientAccount) & "', '" & SqlText(patientName) & "', " & claimBalance.ToString("0.00", Globalization.CultureInfo.InvariantCulture) & ", '" & SqlText(payerCode) & "', '" & SqlText(payerName) & "', 'CORRECTED', 'GUIDED_FIX', '" & SqlText(note) & "', '" & SqlText(note) & "', NOW(), 1, 1, NOW(), 'READY_TO_REBUILD', '" & SqlText(note) & "')")
        Return True
    End Function

    Private Function ClaimResponseEventsTableExistsForGuidedBatch() As Boolean
        ' Any error while listing tables is treated as the table not existing.
        Try
            Dim view = Main.DM.GetData("SHOW TABLES LIKE 'CLAIMRESPONSEEVENTS'", True)
            Return view IsNot Nothing AndAlso view.Count > 0
        Catch
            Return False
        End Try
    End Function

    Private Sub EnsureGuidedClaimResponseColumn(ByVal columnName As String, ByVal alterSql As String)
        ' The ALTER runs only when SHOW COLUMNS returns no match. Errors from it are not caught
        ' here.
        Dim view = Main.DM.GetData("SHOW COLUMNS FROM CLAIMRESPONSEEVENTS LIKE '" & columnName & "'", True)
        If view Is Nothing OrElse view.Count = 0 Then Main.DM.Execute(alterSql)
    End Sub

    ''' <summary>
    ''' Escapes text for a single-quoted SQL literal by doubling backslashes and then single quotes.
    ''' O'Brien becomes O''Brien, and a\b becomes a\\b. Nothing yields "".
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the confirmation text: old and new modifier codes, the target count, up to five
    ''' preview lines and a remainder line. With 8 targets, 5 are listed, followed by "+ 3 more...".
    ''' </summary>
    Private Function BuildSimilarModifierPrompt(ByVal change As SimilarModifierChange, ByVal targets As List(Of SimilarModifierTarget)) As String
        Dim oldCode As String = GetModifierCode(change.OldModifierId)
        Dim newCode As String = GetModifierCode(change.NewModifierId)
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine("Modifier changed " & oldCode & " -> " & newCode & ".")
        sb.AppendLine(targets.Count.ToString() & " similar claims found.")
        sb.AppendLine("same patient, payer, and procedure")
        sb.AppendLine("")

        Dim previewCount = Math.Min(5, targets.Count)
        For i As Integer = 0 To previewCount - 1
            Dim target = targets(i)
            ' The amount uses the current culture's currency format with two decimals.
            sb.AppendLine(target.ServiceDate.ToString("MM/dd/yyyy") & " | " & target.ProcedureCode & " | " & target.Amount.ToString("C2"))
        Next
        If targets.Count > previewCount Then
            sb.AppendLine("+ " & (targets.Count - previewCount).ToString() & " more...")
        End If
        sb.AppendLine("")
        sb.Append("Apply to all?")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Builds the dialog in code. AcceptButton and CancelButton map Enter to Apply and Esc to
    ''' Cancel. Only OK returns True, so closing the window counts as a refusal. Using disposes the
    ''' dialog after it is shown modally over this form.
    ''' </summary>
    Private Function ConfirmApplyModifierFix(ByVal prompt As String) As Boolean
        Using dlg As New Form()
            dlg.Text = "Apply Fix to Similar Claims"
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ClientSize = New Size(420, 260)

            Dim lb As New Label()
            lb.AutoSize = False
            lb.Text = prompt
            lb.SetBounds(16, 16, 388, 178)
            dlg.Controls.Add(lb)

            Dim btApply As New Button()
            btApply.Text = "Apply to all"
            btApply.DialogResult = DialogResult.OK
            btApply.SetBounds(216, 214, 92, 28)
            dlg.Controls.Add(btApply)

            Dim btCancel As New Button()
            btCancel.Text = "Cancel"
            btCancel.DialogResult = DialogResult.Cancel
            btCancel.SetBounds(316, 214, 88, 28)
            dlg.Controls.Add(btCancel)

            dlg.AcceptButton = btApply
            dlg.CancelButton = btCancel

            Return dlg.ShowDialog(Me) = DialogResult.OK
        End Using
    End Function

    Private Function GetSimilarClaimModifierTargets(ByVal change As SimilarModifierChange) As List(Of SimilarModifierTarget)
        Dim targets As New List(Of SimilarModifierTarget)
        ' Prefers the insurance detail selected in billing and falls back to the claim row's
        ' IDINSURDET. If neither is positive, no targets are returned.
        Dim selectedInsurDetailsId As Integer = GetSelectedBillingInsurDetailsId()
        If selectedInsurDetailsId <= 0 Then selectedInsurDetailsId = GetDataRowInt(rwClaims, "IDINSURDET")
        If selectedInsurDetailsId <= 0 Then Return targets

        ' Candidates exclude the open claim and must share its patient and insurance detail, have
        ' nothing paid and have a non-zero balance.
        Dim claimsView = Main.DM.GetData("SELECT ID, BALANCE FROM CLAIMS WHERE ID <> " & IdClaim.ToString() & " AND IDPATIENT = " & IdPatient.ToString() & " AND IFNULL(IDINSURDET,0) = " & selectedInsurDetailsId.ToString() & " AND IFNULL(PAID,0) = 0 AND IFNULL(BALANCE,0) <> 0", True)
        If claimsView Is Nothing Then Return targets

        For i As Integer = 0 To claimsView.Count - 1
            Dim claimId As Integer = GetDataRowInt(claimsView(i).Row, "ID")
            If claimId <= 0 Then Continue For

            Dim tranView = Main.DM.GetData("SELECT T.ID, T.IDPROCCODE, T.IDMODIF1, T.IDMODIF2, T.IDMODIF3, T.IDMODIF4, T.SERVFROM, T.UNITSCHARG, IFNULL(P.CODE,'') AS PROCCODE FROM TRANSACT T LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE WHERE T.IDCLAIMS = " & claimId.ToString() & " ORDER BY T.ID", True)
            ' Lines are matched by position: LineIndex indexes the candidate's lines ordered by
            ' ID, so a claim with fewer lines is skipped. LineIndex 2 needs at least three lines.
            If tranView Is Nothing OrElse change.LineIndex >= tranView.Count Then Continue For

            Dim lineView = tranView(change.LineIndex)
            If GetDataRowInt(lineView.Row, "IDPROCCODE") <> change.ProcCodeId Then Continue For
            ' FieldName picks which modifier column of the line is compared, and that column must
            ' hold OldModifierId. A column not in the query reads as 0.
            If GetDataRowInt(lineView.Row, change.FieldName) <> change.OldModifierId Then Continue For

            Dim transactId As Integer = GetDataRowInt(lineView.Row, "ID")
            If transactId <= 0 Then Continue For

            Dim target As New SimilarModifierTarget()
            target.ClaimId = claimId
            ' PatientId is the open claim's patient, which the candidate query already required.
            target.PatientId = IdPatient
            target.TransactId = transactId
            target.ServiceDate = GetDataRowDate(lineView.Row, "SERVFROM")
            target.ProcedureCode = GetDataRowString(lineView.Row, "PROCCODE")
            target.Amount = GetDataRowDecimal(lineView.Row, "UNITSCHARG")
            ' Amount comes from the line's UNITSCHARG, while Balance is the whole candidate
            ' claim's balance.
            target.Balance = GetDataRowDecimal(claimsView(i).Row, "BALANCE")
            targets.Add(target)
        Next

        Return targets
    End Function

    ''' <summary>
    ''' Returns the number of UPDATE statements issued, one per target, not rows actually changed. A
    ''' null or empty list gives 0.
    ''' </summary>
    Private Function ApplyModifierFixToTargets(ByVal change As SimilarModifierChange, ByVal targets As List(Of SimilarModifierTarget)) As Integer
        If targets Is Nothing OrElse targets.Count = 0 Then Return 0
        Dim updated As Integer = 0
        For Each target As SimilarModifierTarget In targets
            Main.DM.Execute("UPDATE TRANSACT SET " & change.FieldName & " = " & change.NewModifierId.ToString() & " WHERE ID = " & target.TransactId.ToString())
            updated += 1
        Next
        Return updated
    End Function

    ''' <summary>
    ''' Ids of zero or less show "(blank)". A modifier without a code falls back to its numeric id.
    ''' </summary>
    Private Function GetModifierCode(ByVal idModifier As Integer) As String
        If idModifier <= 0 Then Return "(blank)"
        Dim code As String = Main.DM.GetDataFieldString("SELECT IFNULL(CODE,'') FROM MODIFIER WHERE ID = " & idModifier.ToString())
        If code.Trim().Length = 0 Then Return idModifier.ToString()
        Return code.Trim()
    End Function

    ''' <summary>
    ''' A missing row, an absent column or DBNull all give 0, which the id checks above treat as "no
    ''' value".
    ''' </summary>
    Private Function GetDataRowInt(ByVal row As DataRow, ByVal fieldName As String) As Integer
        If row Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row(fieldName)) Then Return 0
        Return CInt(row(fieldName))
    End Function

    ''' <summary>
    ''' Returns trimmed text, or "" for a missing row, an absent column or DBNull.
    ''' </summary>
    Private Function GetDataRowString(ByVal row As DataRow, ByVal fieldName As String) As String
        If row Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row(fieldName)) Then Return ""
        Return CStr(row(fieldName)).Trim()
    End Function

    ''' <summary>
    ''' Returns 0 for a missing row, an absent column or DBNull, which is why an absent claim row
    ''' gives a zero balance.
    ''' </summary>
    Private Function GetDataRowDecimal(ByVal row As DataRow, ByVal fieldName As String) As Decimal
        If row Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row(fieldName)) Then Return 0D
        Return CDec(row(fieldName))
    End Function

    Private Function GetDataRowDate(ByVal row As DataRow, ByVal fieldName As String) As Date
        ' The claim's own dates (rwClaims) are checked on this form against #1/1/1900#: a missing
        ' value or the new row's and database's empty 12/30/1899 loads as that. Other rows (service
        ' lines, similar claims) keep #12/30/1899#, the empty date their checks compare against.
        If row Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row(fieldName)) Then Return If(row Is rwClaims, #1/1/1900#, #12/30/1899#)
        If row Is rwClaims AndAlso CDate(row(fieldName)) = #12/30/1899# Then Return #1/1/1900#
        Return CDate(row(fieldName))
    End Function

    ''' <summary>
    ''' An empty location date passes. Otherwise the date must not be later than the value from
    ''' GetMinServFrom, when that value is set, and must not be later than today. Each failure shows
    ''' a yellow tooltip for five seconds, clears the field and focuses it.
    ''' </summary>
    Private Function CheckLocDate() As Boolean
        If TxLocDate.Value = #12/30/1899# Then Return True

        Dim maxDateLOC = GetMinServFrom()
        If TxLocDate.Value > maxDateLOC And maxDateLOC <> #12/30/1899# Then
            ToolTip.Show(Space(38) & "Warning!! " & _
                         vbCrLf & vbCrLf & "Date selected must be less than or equal the date of service. " _
                         & vbCrLf & vbCrLf & Space(33) & "Please try again", _
                        Me, 400, 190, 5000)
            ToolTip.BackColor = System.Drawing.Color.Yellow
            TxLocDate.Value = #12/30/1899#
            TxLocDate.Focus()
            Return False
        End If
        ' This is checked only after the service-date rule passes, so at most one warning appears
        ' per call.
        If TxLocDate.Value > Today Then
            ToolTip.Show(Space(33) & "Warning!! " & _
                         vbCrLf & vbCrLf & "Date selected must be less than or equal today's date. " _
                         & vbCrLf & vbCrLf & Space(27) & "Please try again", _
                     Me, 400, 190, 5000)
            ToolTip.BackColor = System.Drawing.Color.Yellow
            TxLocDate.Value = #12/30/1899#
            TxLocDate.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Loads the selected facility and its service place. If the place has ISHSPDTMND set and both
    ''' hospitalization dates convert to empty text, it warns, focuses the from-date and fails. A
    ''' facility or place that is not found passes.
    ''' </summary>
    Private Function CheckFacility() As Boolean
        rwFacility = Main.DM.Facility.GetRowById2(CmFacility.Value, False)
        If Not IsNothing(rwFacility) Then
            rwServPl = Main.DM.ServPl.GetRowById2(CInt(rwFacility("IDSERVPL")), False)
            If Not IsNothing(rwServPl) Then
                If CBool(rwServPl("ISHSPDTMND")) And DateToEmptyString(TxHospFrom.Value) = "" And DateToEmptyString(TxHospTo.Value) = "" Then
                    MessageBox.Show(String.Format("Facility's Type of Service is {0}, please enter Hospitalized dates", CStr(rwServPl("NAME")).Trim()), Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TxHospFrom.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function
End Class
