' Compares each service line's modifier fields with its saved transaction row, turns the
' differences into billing changes, and after a claim edit offers to copy a list of billing
' changes to the patient's similar claims. Lines are numbered by their order among non-deleted
' CtlServiceLine controls in FlowLayoutPanelServices. GetModifierChangesForSimilarClaims and
' GetTransactIdForServiceLineIndex must count the same way, or a LineIndex would map back to the
' wrong transaction. QueueSimilarClaimBillingChangePrompt drives the flow: it finds targets and
' shows a modal dialog built in code. It then applies the changes to checked claims, hands every
' target to a guided review through shared form fields, or saves only this claim. The remaining
' functions build the dialog's change summary and the Ready to Rebill reason text.
Imports System.Globalization

Partial Public Class FrClaimEdit
Inherits bsFormRf

    ''' <summary>
    ''' Collects one SimilarModifierChange per modifier slot whose on-screen value differs from the
    ''' stored TRANSACT value, as decided by AddModifierChangeIfNeeded. A claim with no id yet has
    ''' no stored rows to compare, so the result is an empty list.
    ''' </summary>
    Private Function GetModifierChangesForSimilarClaims() As List(Of SimilarModifierChange)
        Dim ReturnList As New List(Of SimilarModifierChange)()
        If IdClaim <= 0 Then
            Return ReturnList
        End If
        ' Position among non-deleted service lines. Each line reaching the end of a branch
        ' advances it, so later lines keep their positions even when an earlier line is skipped.
        Dim CurrentLineIndex As Integer = 0
        For Each Ctrl As Control In FlowLayoutPanelServices.Controls
            If TypeOf Ctrl Is CtlServiceLine Then
                Dim ServiceLine As CtlServiceLine = DirectCast(Ctrl, CtlServiceLine)
                ' Deleted lines do not advance the index, matching
                ' GetTransactIdForServiceLineIndex. With lines A, deleted B and C, C gets index 1
                ' in both methods.
                If ServiceLine.IsDeleted Then
                    Continue For
                End If
                ' A line with no transaction yet has nothing stored to compare against, but it
                ' still takes an index slot.
                If ServiceLine.dp.IdTransact <= 0 Then
                    CurrentLineIndex += 1
                    Continue For
                End If
                Dim transactRow As DataRow = Main.DM.GetFirstRow($"TRANSACT WHERE ID = {ServiceLine.dp.IdTransact}")
                If transactRow Is Nothing Then
                    CurrentLineIndex += 1
                    Continue For
                End If
                ' The procedure id is passed with every slot so each change records which
                ' procedure the modifier belonged to.
                Dim idProc As Integer = ServiceLine.CmProcCode.Value
                AddModifierChangeIfNeeded(ReturnList, CurrentLineIndex, "IDMODIF1",
                                          GetDataRowInt(transactRow, "IDMODIF1"),
                                          ServiceLine.CmModif1.Value, idProc)
                AddModifierChangeIfNeeded(ReturnList, CurrentLineIndex, "IDMODIF2",
                                          GetDataRowInt(transactRow, "IDMODIF2"),
                                          ServiceLine.CmModif2.Value, idProc)
                AddModifierChangeIfNeeded(ReturnList, CurrentLineIndex, "IDMODIF3",
                                          GetDataRowInt(transactRow, "IDMODIF3"),
                                          ServiceLine.CmModif3.Value, idProc)
                AddModifierChangeIfNeeded(ReturnList, CurrentLineIndex, "IDMODIF4",
                                          GetDataRowInt(transactRow, "IDMODIF4"),
                                          ServiceLine.CmModif4.Value, idProc)
                CurrentLineIndex += 1
            End If
        Next
        Return ReturnList
    End Function

    ''' <summary>
    ''' Wraps each modifier change as a service-line ClaimBillingChange so modifier edits can go
    ''' through the same summary and apply path as other billing changes. A null list or null
    ''' entries produce no output.
    ''' </summary>
    Private Function ConvertModifierChangesToBillingChanges(modifierChanges As List(Of SimilarModifierChange)) As List(Of ClaimBillingChange)
        Dim BillingChanges As New List(Of ClaimBillingChange)()
        If modifierChanges Is Nothing Then
            Return BillingChanges
        End If

        For Each modifierChange As SimilarModifierChange In modifierChanges
            If modifierChange Is Nothing Then
                Continue For
            End If

            Dim billingChange As New ClaimBillingChange()
            billingChange.Scope = "ServiceLine"
            billingChange.LineIndex = modifierChange.LineIndex
            ' Resolved from the current panel order, so it must be called while the lines still
            ' match the indexes recorded by GetModifierChangesForSimilarClaims.
            billingChange.TransactId = GetTransactIdForServiceLineIndex(modifierChange.LineIndex)
            billingChange.FieldName = modifierChange.FieldName
            billingChange.DisplayName = GetBillingChangeDisplayName(modifierChange.FieldName, "ServiceLine")
            ' Ids are written with the invariant culture so FormatModifierBillingChangeValue can
            ' read them back with Integer.TryParse. For example, id 57 becomes "57".
            billingChange.OldValue = modifierChange.OldModifierId.ToString(CultureInfo.InvariantCulture)
            billingChange.NewValue = modifierChange.NewModifierId.ToString(CultureInfo.InvariantCulture)
            BillingChanges.Add(billingChange)
        Next

        Return BillingChanges
    End Function

    ''' <summary>
    ''' Walks the service lines in the same order and with the same deleted-line rule as
    ''' GetModifierChangesForSimilarClaims, and returns the IdTransact at the given position. A
    ''' negative index or an index past the last live line gives 0. A line whose IdTransact is 0
    ''' also gives 0.
    ''' </summary>
    Private Function GetTransactIdForServiceLineIndex(lineIndex As Integer) As Integer
        If lineIndex < 0 Then
            Return 0
        End If

        Dim currentLineIndex As Integer = 0
        For Each Ctrl As Control In FlowLayoutPanelServices.Controls
            If TypeOf Ctrl Is CtlServiceLine Then
                Dim ServiceLine As CtlServiceLine = DirectCast(Ctrl, CtlServiceLine)
                If ServiceLine.IsDeleted Then
                    Continue For
                End If

                If currentLineIndex = lineIndex Then
                    Return ServiceLine.dp.IdTransact
                End If

                currentLineIndex += 1
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Entry point after a claim edit. Whatever the outcome, the current claim is offered to
    ''' MarkGuidedClaimReadyToRebuild. Prior authorization usage is recalculated when that call
    ''' reports success, and is always recalculated in the apply branch.
    ''' </summary>
    Private Sub QueueSimilarClaimBillingChangePrompt(changes As List(Of ClaimBillingChange))
        ' While a guided batch is running, edits made during review must not open another prompt.
        ' Only an edited claim is marked for rebilling: a new claim never is, nor prompted.
        If IsGuidedModifierBatch OrElse Me.Mode <> Main.C_EDIT OrElse changes Is Nothing OrElse changes.Count = 0 Then
            Return
        End If

        ' With no similar claims there is nothing to prompt for, so only the current claim is
        ' handled.
        Dim similarTargets As List(Of SimilarModifierTarget) = GetSimilarClaimBillingTargets(changes)
        If similarTargets.Count = 0 Then
            If MarkGuidedClaimReadyToRebuild(changes) Then
                RecalculatePriorAuthorizationUsageForChanges(changes)
            End If
            Return
        End If

        Dim selectedTargets As New List(Of SimilarModifierTarget)()
        Dim promptResult As SimilarClaimBillingPromptResult = ShowSimilarClaimBillingPrompt(changes, similarTargets, selectedTargets)
        Select Case promptResult
            Case SimilarClaimBillingPromptResult.ApplySelected
                ' The count covers the checked target claims. It increases by one only when the
                ' current claim is also marked, which the message then reports as a single total.
                Dim updatedClaimsCount As Integer = ApplyBillingChangesToTargets(changes, selectedTargets)
                If MarkGuidedClaimReadyToRebuild(changes) Then
                    updatedClaimsCount += 1
                End If
                RecalculatePriorAuthorizationUsageForChanges(changes)

                MessageBox.Show(
                    $"{updatedClaimsCount} claims updated and moved to Ready to Rebill.",
                    "Apply Changes to Similar Claims",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
            ' No target is changed here. The full similar-target list, not a checked subset, and
            ' the changes are stored in form fields for a later guided pass to consume one claim
            ' at a time.
            Case SimilarClaimBillingPromptResult.ReviewOneByOne
                If MarkGuidedClaimReadyToRebuild(changes) Then
                    RecalculatePriorAuthorizationUsageForChanges(changes)
                End If
                GuidedBillingChanges = changes
                PendingGuidedModifierTargets = similarTargets
            ' Reached for SaveThisClaimOnly, which also covers Escape, Enter and closing the
            ' dialog from its title bar.
            Case Else
                If MarkGuidedClaimReadyToRebuild(changes) Then
                    RecalculatePriorAuthorizationUsageForChanges(changes)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds and shows a modal dialog listing the targets with a checkbox per row. It maps the
    ''' closing DialogResult to a prompt result: Yes means apply, Retry means review individually,
    ''' and anything else means save only this claim. selectedTargets is assigned only on Yes.
    ''' Otherwise the caller's list is left as it was passed.
    ''' </summary>
    Private Function ShowSimilarClaimBillingPrompt(changes As List(Of ClaimBillingChange),
                                                   targets As List(Of SimilarModifierTarget),
                                                   ByRef selectedTargets As List(Of SimilarModifierTarget)) As SimilarClaimBillingPromptResult
        Using frm As New Form()
            frm.Text = "Apply Changes to Similar Claims"
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.StartPosition = FormStartPosition.CenterParent
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            frm.ClientSize = New Size(760, 500)

            Dim lblIntro As New Label()
            lblIntro.AutoSize = False
            lblIntro.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            ' The count is of the targets passed in, so it includes every similar claim found, not
            ' just the ones later checked.
            lblIntro.Text = $"This patient has {targets.Count.ToString()} other similar claims that may require the same billing correction."
            lblIntro.SetBounds(18, 16, 724, 28)
            frm.Controls.Add(lblIntro)

            Dim lblInstructions As New Label()
            lblInstructions.AutoSize = False
            lblInstructions.Text = "Select the claims that should receive these changes. Double-click a row to open the claim for verification."
            lblInstructions.SetBounds(18, 46, 724, 34)
            frm.Controls.Add(lblInstructions)

            Dim lblChanges As New Label()
            lblChanges.AutoSize = False
            lblChanges.Text = BuildSimilarClaimBillingChangesText(changes)
            lblChanges.SetBounds(18, 88, 724, 96)
            frm.Controls.Add(lblChanges)

            Dim grid As New DataGridView()
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = False
            ' The grid must stay editable so the Apply checkbox column can change. The loop below
            ' makes every other column read-only.
            grid.ReadOnly = False
            grid.RowHeadersVisible = False
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grid.MultiSelect = False
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            grid.SetBounds(18, 196, 724, 220)
            Dim checkColumn As New DataGridViewCheckBoxColumn()
            checkColumn.Name = "Apply"
            checkColumn.HeaderText = ""
            checkColumn.Width = 36
            checkColumn.FillWeight = 20
            checkColumn.ReadOnly = False
            checkColumn.SortMode = DataGridViewColumnSortMode.Automatic
            grid.Columns.Add(checkColumn)
            grid.Columns.Add("DOS", "DOS")
            grid.Columns.Add("Claim", "Claim #")
            grid.Columns.Add("Balance", "Balance")
            grid.Columns.Add("Status", "Status")
            grid.Columns.Add("Match", "Why matched")
            For Each col As DataGridViewColumn In grid.Columns
                col.SortMode = DataGridViewColumnSortMode.Automatic
                If col.Name <> "Apply" Then
                    col.ReadOnly = True
                End If
            Next
            For Each target As SimilarModifierTarget In targets
                Dim rowIndex As Integer = grid.Rows.Add(
                    False,
                    If(target.ServiceDate = #12/30/1899#, "", target.ServiceDate.ToString("MM/dd/yyyy")),
                    target.ClaimNumber,
                    target.Balance.ToString("C2"),
                    target.Status,
                    target.MatchReason)
                ' The row keeps its target object so the selection and double-click handlers can
                ' recover it. Rows can be re-sorted by the user, so the row index alone would not
                ' be enough.
                grid.Rows(rowIndex).Tag = target
            Next
            grid.ClearSelection()
            frm.Controls.Add(grid)

            Dim btnApply As New Button()
            btnApply.Text = "Apply To Selected Claims"
            btnApply.SetBounds(18, 444, 175, 32)
            frm.Controls.Add(btnApply)

            Dim btnSelectAll As New Button()
            btnSelectAll.Text = "Select All"
            btnSelectAll.SetBounds(203, 444, 100, 32)
            frm.Controls.Add(btnSelectAll)

            Dim btnReviewOneByOne As New Button()
            btnReviewOneByOne.Text = "Review Individually"
            ' A button with a DialogResult closes the modal dialog by itself when clicked, so this
            ' button and Save This Claim Only need no handlers. Apply has none and closes only
            ' through its handler. Select All has none and never closes the dialog.
            btnReviewOneByOne.DialogResult = DialogResult.Retry
            btnReviewOneByOne.SetBounds(313, 444, 140, 32)
            frm.Controls.Add(btnReviewOneByOne)

            Dim btnSaveCurrentOnly As New Button()
            btnSaveCurrentOnly.Text = "Save This Claim Only"
            btnSaveCurrentOnly.DialogResult = DialogResult.No
            btnSaveCurrentOnly.SetBounds(582, 444, 160, 32)
            frm.Controls.Add(btnSaveCurrentOnly)

            Dim chosenTargets As New List(Of SimilarModifierTarget)()
            ' Each call resets the button caption to its fixed text.
            Dim updateApplyText As Action = Sub()
                                               btnApply.Text = "Apply To Selected Claims"
                                           End Sub
            Dim updateSelectAllText As Action = Sub()
                                                    btnSelectAll.Text = "Select All"
                                                End Sub

            ' A checkbox edit stays pending until committed. Committing as soon as the cell is
            ' dirty makes CellValueChanged fire right away and keeps the stored value current for
            ' later reads.
            AddHandler grid.CurrentCellDirtyStateChanged,
                Sub(sender As Object, e As EventArgs)
                    If grid.IsCurrentCellDirty Then
                        grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    End If
                End Sub
            AddHandler grid.CellValueChanged,
                Sub(sender As Object, e As DataGridViewCellEventArgs)
                    If e Is Nothing OrElse e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then
                        Return
                    End If
                    If grid.Columns(e.ColumnIndex).Name <> "Apply" Then
                        Return
                    End If
                    updateApplyText.Invoke()
                End Sub
            ' Clicks on the Apply column toggle the cell in code. The cell is made current first,
            ' then the value is flipped and committed. A cell with no value, or one that does not
            ' parse as a Boolean, is treated as unchecked and becomes checked.
            AddHandler grid.CellClick,
                Sub(sender As Object, e As DataGridViewCellEventArgs)
                    If e Is Nothing OrElse e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then
                        Return
                    End If
                    If grid.Columns(e.ColumnIndex).Name <> "Apply" Then
                        Return
                    End If

                    grid.CurrentCell = grid.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    Dim shouldApply As Boolean = False
                    If grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then
                        Boolean.TryParse(grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString(), shouldApply)
                    End If
                    grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not shouldApply
                    grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    updateApplyText.Invoke()
                End Sub
            ' Double-clicking any cell opens that claim in a separate claim editor so the user can
            ' verify it. The prompt remains open, and rows without a valid claim id are ignored.
            AddHandler grid.CellDoubleClick,
                Sub(sender As Object, e As DataGridViewCellEventArgs)
                    If e Is Nothing OrElse e.RowIndex < 0 Then
                        Return
                    End If
                    Dim target As SimilarModifierTarget = TryCast(grid.Rows(e.RowIndex).Tag, SimilarModifierTarget)
                    If target Is Nothing OrElse target.ClaimId <= 0 Then
                        Return
                    End If
                    Main.RF.Run(New FrClaimEdit(target.ClaimId, target.PatientId, False, 0))
                End Sub
            ' Works as a toggle. If any row is unchecked, every row becomes checked. If every row
            ' is already checked, all are cleared. With three rows and two checked, one click
            ' checks all three, and a second click clears them.
            AddHandler btnSelectAll.Click,
                Sub(sender As Object, e As EventArgs)
                    Dim shouldSelect As Boolean = False

                    For Each checkRow As DataGridViewRow In grid.Rows
                        Dim isSelected As Boolean = False
                        Boolean.TryParse(checkRow.Cells("Apply").Value?.ToString(), isSelected)
                        If Not isSelected Then
                            shouldSelect = True
                            Exit For
                        End If
                    Next

                    For Each checkRow As DataGridViewRow In grid.Rows
                        checkRow.Cells("Apply").Value = shouldSelect
                    Next
                    grid.CommitEdit(DataGridViewDataErrorContexts.Commit)

                    updateSelectAllText.Invoke()
                    updateApplyText.Invoke()
                End Sub
            ' Apply only closes the dialog when at least one row is checked. With none checked it
            ' warns the user and leaves the dialog open.
            AddHandler btnApply.Click,
                Sub(sender As Object, e As EventArgs)
                    chosenTargets = GetSelectedSimilarClaimBillingTargets(grid)
                    If chosenTargets.Count = 0 Then
                        MessageBox.Show("Select at least one claim to update or move to Review Individually.",
                                        "Apply To Selected Claims",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning)
                        Return
                    End If
                    updateApplyText.Invoke()
                    ' Setting DialogResult on a modal form ends ShowDialog. The checked list is
                    ' captured in chosenTargets first so it can be returned after the form is
                    ' gone.
                    frm.DialogResult = DialogResult.Yes
                    frm.Close()
                End Sub

            ' Enter and Escape both fall back to saving only this claim, so the dialog never
            ' applies to other claims by default.
            frm.AcceptButton = btnSaveCurrentOnly
            frm.CancelButton = btnSaveCurrentOnly
            grid.ClearSelection()
            updateApplyText.Invoke()
            Dim promptDialogResult As DialogResult = frm.ShowDialog(Me)
            If promptDialogResult = DialogResult.Yes Then
                selectedTargets = chosenTargets
                Return SimilarClaimBillingPromptResult.ApplySelected
            ElseIf promptDialogResult = DialogResult.Retry Then
                Return SimilarClaimBillingPromptResult.ReviewOneByOne
            End If

            ' Also returned when the form is closed from the title bar, since that yields Cancel.
            Return SimilarClaimBillingPromptResult.SaveThisClaimOnly
        End Using
    End Function
    ''' <summary>
    ''' Reports whether any row is checked by reusing GetSelectedSimilarClaimBillingTargets. A null
    ''' grid counts as none.
    ''' </summary>
    Private Function HasSelectedSimilarClaimBillingRows(grid As DataGridView) As Boolean
        If grid Is Nothing Then
            Return False
        End If
        Return GetSelectedSimilarClaimBillingTargets(grid).Count > 0
    End Function

    ''' <summary>
    ''' Returns the tagged targets of checked rows in current grid order, which may follow a user
    ''' sort. Checkbox values are read through ToString and Boolean.TryParse, so Nothing or text
    ''' that is not a Boolean counts as unchecked. Contains keeps a target out when an equal one is
    ''' already listed.
    ''' </summary>
    Private Function GetSelectedSimilarClaimBillingTargets(grid As DataGridView) As List(Of SimilarModifierTarget)
        Dim returnList As New List(Of SimilarModifierTarget)()
        If grid Is Nothing Then
            Return returnList
        End If

        For Each checkRow As DataGridViewRow In grid.Rows
            Dim shouldApply As Boolean = False
            If checkRow.Cells("Apply").Value IsNot Nothing Then
                Boolean.TryParse(checkRow.Cells("Apply").Value.ToString(), shouldApply)
            End If
            If Not shouldApply Then
                Continue For
            End If

            Dim target As SimilarModifierTarget = TryCast(checkRow.Tag, SimilarModifierTarget)
            If target IsNot Nothing AndAlso Not returnList.Contains(target) Then
                returnList.Add(target)
            End If
        Next

        Return returnList
    End Function

    ''' <summary>
    ''' Produces the dialog's change text as a "Detected changes:" heading followed by one " - "
    ''' line per summary entry.
    ''' </summary>
    Private Function BuildSimilarClaimBillingChangesText(changes As List(Of ClaimBillingChange)) As String
        Dim returnValue As New System.Text.StringBuilder()
        returnValue.AppendLine("Detected changes:")
        For Each changeText As String In GetSimilarClaimBillingChangeSummaryLines(changes)
            returnValue.AppendLine(" - " & changeText)
        Next
        Return returnValue.ToString()
    End Function

    ''' <summary>
    ''' Summarizes the applyable changes in two passes. The first pass finds whether any claim-level
    ''' diagnosis code changed and collects the distinct service-line indexes with pointer changes.
    ''' When a code changed, those pointer changes collapse into one count line. For example,
    ''' pointer changes on line indexes 0, 0 and 2 give "across 2 service lines". Without a code
    ''' change, pointer changes are listed one by one like any other change.
    ''' </summary>
    Private Function GetSimilarClaimBillingChangeSummaryLines(changes As List(Of ClaimBillingChange)) As List(Of String)
        Dim returnList As New List(Of String)()
        If changes Is Nothing Then
            Return returnList
        End If

        Dim hasDiagnosisCodeChange As Boolean = False
        Dim diagnosisMappingLineIndexes As New HashSet(Of Integer)()
        For Each change As ClaimBillingChange In changes
            If Not IsApplyableBillingChange(change) Then
                Continue For
            ElseIf IsDiagnosisCodeChange(change) Then
                hasDiagnosisCodeChange = True
            ElseIf IsDiagnosisPointerChange(change) Then
                diagnosisMappingLineIndexes.Add(change.LineIndex)
            End If
        Next
        If hasDiagnosisCodeChange Then
            returnList.Add("Diagnosis updated")
            If diagnosisMappingLineIndexes.Count > 0 Then
                returnList.Add("Diagnosis mappings updated across " & diagnosisMappingLineIndexes.Count.ToString() & " service line" & If(diagnosisMappingLineIndexes.Count = 1, "", "s"))
            End If
        End If

        For Each change As ClaimBillingChange In changes
            ' Diagnosis code changes are always left out here because the first pass already
            ' reported them as "Diagnosis updated".
            If Not IsApplyableBillingChange(change) OrElse IsDiagnosisCodeChange(change) OrElse (hasDiagnosisCodeChange AndAlso IsDiagnosisPointerChange(change)) Then
                Continue For
            End If

            Dim prefix As String = If(change.Scope = "ServiceLine", "Line " & (change.LineIndex + 1).ToString() & " ", "")
            returnList.Add(prefix & change.DisplayName & ": " & FormatBillingChangeSummaryValue(change, change.OldValue) & " -> " & FormatBillingChangeSummaryValue(change, change.NewValue))
        Next

        Return returnList
    End Function
    ''' <summary>
    ''' Modifier values are stored as ids and are shown as modifier codes. All other values are
    ''' shown as trimmed text.
    ''' </summary>
    Private Function FormatBillingChangeSummaryValue(change As ClaimBillingChange, value As String) As String
        If IsModifierBillingChange(change) Then
            Return FormatModifierBillingChangeValue(value)
        End If

        Return FormatDetectedChangeValue(value)
    End Function
    ''' <summary>
    ''' Field names are compared trimmed and upper-cased, so " idmodif2" still counts as a modifier.
    ''' </summary>
    Private Function IsModifierBillingChange(change As ClaimBillingChange) As Boolean
        If change Is Nothing OrElse change.Scope <> "ServiceLine" Then
            Return False
        End If

        Select Case change.FieldName.Trim().ToUpper()
            Case "IDMODIF1", "IDMODIF2", "IDMODIF3", "IDMODIF4"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Zero, a negative id, text that is not a number, and a lookup that returns empty text or the
    ''' literal "(blank)" all display as "blank". This keeps a cleared modifier from showing as "0"
    ''' or "(blank)".
    ''' </summary>
    Private Function FormatModifierBillingChangeValue(value As String) As String
        Dim modifierId As Integer = 0
        If value IsNot Nothing Then
            Integer.TryParse(value.Trim(), modifierId)
        End If
        If modifierId <= 0 Then
            Return "blank"
        End If

        Dim modifierCode As String = GetModifierCode(modifierId)
        If modifierCode Is Nothing OrElse modifierCode.Trim().Length = 0 OrElse modifierCode.Trim() = "(blank)" Then
            Return "blank"
        End If

        Return modifierCode.Trim()
    End Function
    ''' <summary>
    ''' Only changes outside service-line scope count as diagnosis code changes. The same field
    ''' names on a service line are treated as pointers by IsDiagnosisPointerChange, so Scope alone
    ''' decides which of the two a change is.
    ''' </summary>
    Private Function IsDiagnosisCodeChange(change As ClaimBillingChange) As Boolean
        If change Is Nothing OrElse change.Scope = "ServiceLine" Then
            Return False
        End If

        Select Case change.FieldName.Trim().ToUpper()
            Case "IDDIAGNOS1", "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6",
                 "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Matches service-line fields that hold diagnosis references. This list starts with IDDIAGNOS,
    ''' while the code list starts with IDDIAGNOS1.
    ''' </summary>
    Private Function IsDiagnosisPointerChange(change As ClaimBillingChange) As Boolean
        If change Is Nothing OrElse change.Scope <> "ServiceLine" Then
            Return False
        End If

        Select Case change.FieldName.Trim().ToUpper()
            Case "IDDIAGNOS", "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6",
                 "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Used for non-modifier values. Nothing or whitespace-only text is shown as "(blank)".
    ''' </summary>
    Private Function FormatDetectedChangeValue(value As String) As String
        If value Is Nothing OrElse value.Trim().Length = 0 Then
            Return "(blank)"
        End If

        Return value.Trim()
    End Function
    ''' <summary>
    ''' Builds a comma-separated reason from each change's correction label plus "added" or
    ''' "changed". It falls back to "Claim corrected" when there are no changes or no usable labels.
    ''' </summary>
    Private Function GetReadyToRebillReasonText(changes As List(Of ClaimBillingChange)) As String
        If changes Is Nothing OrElse changes.Count = 0 Then
            Return "Claim corrected"
        End If

        Dim correctionLabels As New List(Of String)()
        Dim seenLabels As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim hasDiagnosisCodeChange As Boolean = False
        ' Unlike the summary, this flag is set without checking IsApplyableBillingChange. It only
        ' controls whether pointer changes are suppressed in the loop below.
        For Each change As ClaimBillingChange In changes
            If IsDiagnosisCodeChange(change) Then
                hasDiagnosisCodeChange = True
                Exit For
            End If
        Next

        For Each change As ClaimBillingChange In changes
            If Not IsApplyableBillingChange(change) OrElse (hasDiagnosisCodeChange AndAlso IsDiagnosisPointerChange(change)) Then
                Continue For
            End If

            Dim correctionLabel As String = GetReadyToRebillCorrectionLabel(change)
            ' A change whose label is empty or whitespace adds nothing to the reason.
            If correctionLabel.Trim().Length = 0 Then
                Continue For
            End If

            Dim changeVerb As String = If(IsAddedBillingChange(change), "added", "changed")
            ' Deduplicates by label and verb, ignoring case, and keeps the order of first
            ' appearance. Two changes that both give label L with verb "changed" produce "L
            ' changed" once. A third change with the same label that counts as added still adds "L
            ' added".
            Dim labelKey As String = correctionLabel & "|" & changeVerb
            If seenLabels.Add(labelKey) Then
                correctionLabels.Add(correctionLabel & " " & changeVerb)
            End If
        Next

        If correctionLabels.Count = 0 Then
            Return "Claim corrected"
        End If

        Return String.Join(", ", correctionLabels.ToArray())
    End Function
End Class
