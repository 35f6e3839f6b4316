' Handles the claim grid's clicks, header sorting, cell formatting and data errors for the
' revenue-cycle form, along with helpers that find, select and reselect a claim row by its ID.
' Claims are located either by briefly filtering the shared DataView dv or by scanning the rows
' bound to the grid. A successful selection ends in UpdateSelectedClaimContext, so the rest of the
' form follows the chosen row. Status values go through one mapping table, GetStatusPillColors,
' which feeds both the text-only and the styled pill helpers. CaptureGridRestorePosition must run
' before a reload and RestoreGridPositionAfterRefresh after it, because the two hand off through
' the PendingRestore fields.
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Tests whether a claim passes a queue's filter by narrowing the shared dv for a moment
    ''' instead of querying data. For example, claim 42 with queue filter "X" becomes "(X) AND ID =
    ''' 42", and the result is true if any row remains. It returns False for a non-positive ID, a
    ''' missing view, or any error while applying the filter.
    ''' </summary>
    Private Function IsActionCenterClaimInQueue(ByVal idClaim As Integer, ByVal queueKey As String) As Boolean
        If idClaim <= 0 OrElse dv Is Nothing Then Return False

        ' The filter is saved so Finally can put it back; otherwise whatever is bound to dv would
        ' be left showing only this one claim.
        Dim previousFilter As String = dv.RowFilter
        Try
            Dim queueFilter As String = GetQueueFilter(queueKey)
            ' The parentheses keep an OR inside the queue filter from bypassing the ID test. A
            ' blank queue filter leaves only the ID test.
            If queueFilter.Trim.Length > 0 Then
                dv.RowFilter = "(" & queueFilter & ") AND ID = " & idClaim.ToString
            Else
                dv.RowFilter = "ID = " & idClaim.ToString
            End If
            ' The count is read before Finally restores the filter, so it reflects the narrowed
            ' view.
            Return dv.Count > 0
        Catch
            Return False
        Finally
            dv.RowFilter = previousFilter
        End Try
    End Function

    ''' <summary>
    ''' Scans only the rows currently bound to the grid, so a claim hidden by the active filter or
    ''' queue gives False. The first row whose ID equals idClaim wins. Rows that are not
    ''' DataRowView, lack an ID column, or hold DBNull are skipped.
    ''' </summary>
    Private Function SelectActionCenterClaimRow(ByVal idClaim As Integer) As Boolean
        If idClaim <= 0 OrElse GridClaims Is Nothing Then Return False
        For Each gridRow As DataGridViewRow In GridClaims.Rows
            Dim drv As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
            If drv Is Nothing Then Continue For
            If Not drv.Row.Table.Columns.Contains("ID") Then Continue For
            If IsDBNull(drv("ID")) Then Continue For
            If CInt(drv("ID")) <> idClaim Then Continue For

            ' Clearing first leaves the matched row as the only selection.
            GridClaims.ClearSelection()
            gridRow.Selected = True
            SetCurrentCellToFirstVisibleColumn(gridRow)
            ' Scrolling can fail when the grid cannot show the row. The error is swallowed so the
            ' selection still counts as successful.
            Try
                GridClaims.FirstDisplayedScrollingRowIndex = gridRow.Index
            Catch
            End Try
            ' Runs after the selection so the context panels read the new row.
            UpdateSelectedClaimContext()
            Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Fallback for reaching a claim outside the current queue. It switches to the FOLLOWUP queue,
    ''' clears the follow-up range filter and filters dv to this ID alone, then selects the row. If
    ''' a step throws, it returns False, and any queue state already set stays changed.
    ''' </summary>
    Private Function SelectActionCenterClaimFromAllRows(ByVal idClaim As Integer) As Boolean
        If idClaim <= 0 OrElse dv Is Nothing OrElse GridClaims Is Nothing Then Return False

        Try
            FollowUpRangeFilter = ""
            CurrentQueueKey = "FOLLOWUP"
            CurrentQueueFilter = "ID = " & idClaim.ToString
            dv.RowFilter = CurrentQueueFilter
            ' Binding dv replaces whichever view was shown before, such as dvActionTasks. Columns
            ' are configured after binding so the settings apply to the new source.
            GridClaims.DataSource = dv
            ConfigureRcmGridColumns()
            Return SelectActionCenterClaimRow(idClaim)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the follow-up helper only while the form is alive, exactly one row is selected and no
    ''' helper window is already open, so repeated task navigation does not stack helpers. No row
    ''' view is passed.
    ''' </summary>
    Private Sub OpenSelectedFollowUpFromTaskNavigation()
        If Me.IsDisposed OrElse GridClaims Is Nothing OrElse IsFollowUpCallHelperOpen() OrElse GridClaims.SelectedRows.Count <> 1 Then Return
        ShowFollowUpCallHelper(Nothing)
    End Sub

    ''' <summary>
    ''' Detects the helper by its window caption across all open forms. If that caption changed,
    ''' this check would stop matching and duplicate helpers could open.
    ''' </summary>
    Private Function IsFollowUpCallHelperOpen() As Boolean
        For Each frm As Form In Application.OpenForms
            If frm IsNot Nothing AndAlso Not frm.IsDisposed AndAlso frm.Text = "Follow-Up Call Helper" Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The row context-menu items reuse the action buttons' handlers, passing on the same sender
    ''' and args, so menu and button do the same work.
    ''' </summary>
    Private Sub RowMenuOpenClaim_Click(sender As Object, e As EventArgs)
        BtActionPrimary_Click(sender, e)
    End Sub

    Private Sub RowMenuPayAdj_Click(sender As Object, e As EventArgs)
        BtActionPayAdj_Click(sender, e)
    End Sub

    Private Sub RowMenuAddNote_Click(sender As Object, e As EventArgs)
        BtActionAddNote_Click(sender, e)
    End Sub

    Private Sub RowMenuProofService_Click(sender As Object, e As EventArgs)
        BtActionProofService_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Routing depends on the active queue, checked in this order: claim response, then action
    ''' tasks or secondary watch, then the default grouped list. In claim response queues only
    ''' REBUILD opens the follow-up helper. Every other claim response queue opens the claim editor
    ''' without checking RowIndex, so a header double-click there also reaches BtOpenClaim_Click.
    ''' </summary>
    Private Sub GridClaims_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles GridClaims.CellDoubleClick
        If IsClaimResponseQueue() Then
            If CurrentQueueKey = "REBUILD" AndAlso e.RowIndex >= 0 AndAlso e.RowIndex < GridClaims.Rows.Count Then
                Dim drv As DataRowView = TryCast(GridClaims.Rows(e.RowIndex).DataBoundItem, DataRowView)
                If drv IsNot Nothing Then
                    ShowFollowUpCallHelper(drv)
                    Return
                End If
            Else
                BtOpenClaim_Click(sender, e)
                Return
            End If

        ElseIf IsActionTasksQueue() OrElse IsSecondaryWatchQueue() Then
            If e.RowIndex >= 0 AndAlso e.RowIndex < GridClaims.Rows.Count Then
                Dim drv As DataRowView = TryCast(GridClaims.Rows(e.RowIndex).DataBoundItem, DataRowView)
                If drv IsNot Nothing Then
                    ShowFollowUpCallHelper(drv)
                    Return
                End If
            End If

        ElseIf e.RowIndex >= 0 AndAlso e.RowIndex < GridClaims.Rows.Count Then
            Dim GridRow As DataGridViewRow = GridClaims.Rows(e.RowIndex)
            ' The new-row placeholder has no bound data, so it is ignored.
            If GridRow Is Nothing OrElse GridRow.IsNewRow Then Exit Sub

            Dim drv As DataRowView = TryCast(GridRow.DataBoundItem, DataRowView)
            If drv Is Nothing Then Exit Sub

            ' In the default list, a patient group row toggles its group instead of opening the
            ' helper.
            If IsPatientGroupRow(drv) Then
                TogglePatientGroup(drv)
                Exit Sub
            End If

            ShowFollowUpCallHelper(drv)
        End If
    End Sub

    ''' <summary>
    ''' Sorts the DataView behind the active queue rather than using the grid's built-in sort.
    ''' Clicking the same column again flips the direction, and a new column starts ascending;
    ''' clicking Balance twice gives ascending, then descending. Field names are compared ignoring
    ''' case and surrounding spaces.
    ''' </summary>
    Private Sub GridClaims_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) _
        Handles GridClaims.ColumnHeaderMouseClick
        If e.ColumnIndex < 0 OrElse e.ColumnIndex >= GridClaims.Columns.Count Then Exit Sub

        Dim column As DataGridViewColumn = GridClaims.Columns(e.ColumnIndex)
        If column Is Nothing OrElse column.DataPropertyName.Trim.Length = 0 Then Exit Sub
        ' The two action columns hold no sortable data and are skipped.
        If column.DataPropertyName.Trim.ToUpper = "RCMFOLLOWACTION" OrElse column.DataPropertyName.Trim.ToUpper = "RCMMOREACTION" Then Exit Sub

        Dim dvToSort As DataView
        ' Claim response queues sort whatever view is bound. The other queues sort their own
        ' dedicated views, and the default list sorts dv.
        If IsClaimResponseQueue() Then
            dvToSort = TryCast(GridClaims.DataSource, DataView)
        ElseIf IsActionTasksQueue() Then
            dvToSort = dvActionTasks
        ElseIf IsSecondaryWatchQueue() Then
            dvToSort = dvSecondaryWatch
        Else
            dvToSort = dv
        End If
        If dvToSort Is Nothing Then Exit Sub

        If CurrentGridSortField.Trim.ToUpper = column.DataPropertyName.Trim.ToUpper Then
            CurrentGridSortAscending = Not CurrentGridSortAscending
        Else
            CurrentGridSortField = column.DataPropertyName.Trim
            CurrentGridSortAscending = True
        End If

        ' One column may expand to several sort fields. If the expression comes back empty, the
        ' view's sort is left alone, but the field and direction state above has already been
        ' updated.
        Dim sortExpression As String = BuildGridSortExpression(dvToSort, GetGridSortFields(column.DataPropertyName), CurrentGridSortAscending)
        If sortExpression.Trim.Length = 0 Then Exit Sub

        dvToSort.Sort = sortExpression
        ' The default list is rebuilt from dv after sorting so its patient groups follow the new
        ' order.
        If Not IsClaimResponseQueue() AndAlso Not IsActionTasksQueue() AndAlso Not IsSecondaryWatchQueue() Then
            BindGroupedClaimView()
        End If
        ApplyGridSortGlyph(column)
        UpdateSelectedClaimContext()
    End Sub

    ''' <summary>
    ''' Claim response queues skip this styling entirely. For other queues, patient group rows and
    ''' claim rows get different styles, and status columns show pill labels in place of raw values.
    ''' </summary>
    Private Sub GridClaims_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
        Handles GridClaims.CellFormatting
        ' Skip formatting while a filter is being applied
        If IsApplyingFilter OrElse IsClaimResponseQueue() OrElse dv Is Nothing OrElse e.RowIndex < 0 Then Exit Sub
        Dim GridRow As DataGridViewRow = GridClaims.Rows(e.RowIndex)

        Dim rowView As DataRowView = TryCast(GridRow.DataBoundItem, DataRowView)
        If rowView Is Nothing Then Exit Sub

        If IsBulkModeActive AndAlso e.ColumnIndex >= 0 Then
            Dim propertyName As String = GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim.ToUpper
            If propertyName = "ISELECT" Then
                ' In bulk mode the ISELECT checkbox shows the row's grid selection, not the bound
                ' value, so ticks always match what is selected.
                e.Value = GridRow.Selected
                e.FormattingApplied = True
                Exit Sub
            Else
                e.CellStyle.SelectionBackColor = Color.FromArgb(219, 234, 254)
                e.CellStyle.SelectionForeColor = Color.FromArgb(12, 24, 38)
            End If
        End If

        ' Group rows show their status as pill text. The follow and more action columns keep their
        ' own colours and return before any further styling.
        If IsPatientGroupRow(rowView) Then
            e.CellStyle.BackColor = Color.White
            e.CellStyle.ForeColor = Color.FromArgb(118, 132, 155)
            e.CellStyle.Font = GetRcmGridFont(FontStyle.Regular)
            e.CellStyle.Padding = New Padding(14, 8, 14, 8)

            If e.ColumnIndex >= 0 Then
                Dim propertyName As String = GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim.ToUpper
                If propertyName = "RCMSTATUS" Then
                    e.Value = GetStatusPillDisplayText(GetRcmGridStatusText(rowView))
                    e.FormattingApplied = True
                    Exit Sub
                ElseIf propertyName = "RCMPATIENT" OrElse propertyName = "RCMBALANCE" Then
                    e.CellStyle.ForeColor = Color.FromArgb(12, 24, 38)
                    e.CellStyle.Font = GetRcmGridFont(FontStyle.Bold)
                ElseIf propertyName = "RCMFOLLOWACTION" Then
                    e.CellStyle.ForeColor = Color.FromArgb(0, 112, 192)
                    e.CellStyle.BackColor = Color.White
                    Exit Sub
                ElseIf propertyName = "RCMMOREACTION" Then
                    e.CellStyle.ForeColor = Color.FromArgb(105, 119, 140)
                    Exit Sub
                End If
            End If
        Else
            ' Claim rows use muted regular text, with patient and balance in dark bold.
            e.CellStyle.Font = GetRcmGridFont(FontStyle.Regular)
            e.CellStyle.ForeColor = Color.FromArgb(118, 132, 155)

            If e.ColumnIndex >= 0 Then
                Dim propertyName As String = GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim.ToUpper
                If propertyName = "RCMPATIENT" OrElse propertyName = "RCMBALANCE" Then
                    e.CellStyle.ForeColor = Color.FromArgb(12, 24, 38)
                    e.CellStyle.Font = GetRcmGridFont(FontStyle.Bold)
                End If
            End If

            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim cellColumnName As String = GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim.ToUpper
                ' Both RCMSTATUS and STATUS columns show the pill label, so "Needs Correction" is
                ' shown as "Denial".
                If cellColumnName = "RCMSTATUS" OrElse cellColumnName = "STATUS" Then
                    Dim statusRow As DataRowView = TryCast(GridClaims.Rows(e.RowIndex).DataBoundItem, DataRowView)
                    If statusRow IsNot Nothing Then
                        e.Value = GetStatusPillDisplayText(GetRcmGridStatusText(statusRow))
                        e.FormattingApplied = True
                        Exit Sub
                    End If
                End If
            End If

            ' Only cells that are not status cells reach this point, since status cells returned
            ' above.
            e.CellStyle.BackColor = Color.White

            If rowView.Row.Table.Columns.Contains("ISIGNORE") AndAlso Not IsDBNull(rowView("ISIGNORE")) Then
                Dim isIgnoreValue As Integer = CInt(rowView("ISIGNORE"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cached because CellFormatting runs for every painted cell. Reusing one font per style avoids
    ''' creating a new Font each time.
    ''' </summary>
    Private _rcmGridRegularFont As Drawing.Font
    Private _rcmGridBoldFont As Drawing.Font

    ''' <summary>
    ''' Creates each font on first use from the form's font family at 8 points. Any style other than
    ''' Bold gets the regular font; Italic, for example, returns regular.
    ''' </summary>
    Private Function GetRcmGridFont(ByVal style As FontStyle) As Drawing.Font
        If style = FontStyle.Bold Then
            If _rcmGridBoldFont Is Nothing Then _rcmGridBoldFont = New Drawing.Font(Me.Font.FontFamily, 8, FontStyle.Bold)
            Return _rcmGridBoldFont
        End If
        If _rcmGridRegularFont Is Nothing Then _rcmGridRegularFont = New Drawing.Font(Me.Font.FontFamily, 8, FontStyle.Regular)
        Return _rcmGridRegularFont
    End Function

    ''' <summary>
    ''' Only in bulk mode, and only for the ISELECT column, is the grid's data error suppressed.
    ''' That column's shown value comes from row selection in CellFormatting. Errors in any other
    ''' case keep the grid's default handling.
    ''' </summary>
    Private Sub GridClaims_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) _
        Handles GridClaims.DataError
        If Not IsBulkModeActive OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= GridClaims.Columns.Count Then Exit Sub
        If GridClaims.Columns(e.ColumnIndex).DataPropertyName.Trim.ToUpper <> "ISELECT" Then Exit Sub
        ' Setting ThrowException to False stops the grid's default error report for this cell.
        e.ThrowException = False
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Styled pill: sets the mapped label and colours, a 7.5-point font and centred text on the
    ''' cell.
    ''' </summary>
    Private Sub ApplyStatusPillStyle(ByVal row As DataRowView, ByVal e As DataGridViewCellFormattingEventArgs)
        Dim statusText As String = GetRcmGridStatusText(row)

        ' These defaults are passed ByRef and replaced by GetStatusPillColors.
        Dim backColor As Color = Color.White
        Dim foreColor As Color = Color.FromArgb(78, 93, 116)
        Dim displayText As String = statusText
        GetStatusPillColors(statusText, backColor, foreColor, displayText)

        e.Value = displayText
        e.CellStyle.ForeColor = foreColor
        e.CellStyle.BackColor = backColor
        e.CellStyle.Font = New Drawing.Font(Me.Font.FontFamily, 7.5, FontStyle.Regular)
        e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    End Sub

    ''' <summary>
    ''' Text-only use of the same mapping; the colours are worked out and then discarded.
    ''' </summary>
    Private Function GetStatusPillDisplayText(ByVal statusText As String) As String
        Dim backColor As Color = Color.White
        Dim foreColor As Color = Color.FromArgb(78, 93, 116)
        Dim displayText As String = statusText
        GetStatusPillColors(statusText, backColor, foreColor, displayText)
        Return displayText
    End Function

    ''' <summary>
    ''' Maps a status to a pill label and colours. Several statuses share one label: "Ready to Bill"
    ''' and "Ready to bill patient" both show "Secondary", and the three rebill spellings show
    ''' "Ready to Rebill".
    ''' </summary>
    Private Sub GetStatusPillColors(ByVal statusText As String, ByRef backColor As Color, ByRef foreColor As Color, ByRef displayText As String)
        Select Case statusText
            Case "Aging"
                displayText = "Aging"
                foreColor = Color.FromArgb(198, 86, 0)
                backColor = Color.FromArgb(255, 241, 226)
            Case "Needs Correction"
                displayText = "Denial"
                foreColor = Color.FromArgb(190, 18, 60)
                backColor = Color.FromArgb(255, 241, 242)
            Case "MC Crossover"
                displayText = "MC Crossover"
                foreColor = Color.FromArgb(146, 64, 14)
                backColor = Color.FromArgb(255, 247, 237)
            Case "Ready to Bill", "Ready to bill patient"
                displayText = "Secondary"
                foreColor = Color.FromArgb(0, 82, 204)
                backColor = Color.FromArgb(235, 243, 255)
            Case "Ready to Rebuild", "Ready to Rebilled", "Ready to Rebill"
                displayText = "Ready to Rebill"
                foreColor = Color.FromArgb(0, 82, 204)
                backColor = Color.FromArgb(235, 243, 255)
            Case "Callback Scheduled"
                displayText = "Callback Scheduled"
                foreColor = Color.FromArgb(5, 122, 85)
                backColor = Color.FromArgb(220, 252, 239)
            Case "Watch"
                displayText = "Watch"
                foreColor = Color.FromArgb(109, 40, 217)
                backColor = Color.FromArgb(245, 243, 255)
            Case "Overdue"
                displayText = "Overdue"
                foreColor = Color.FromArgb(190, 18, 60)
                backColor = Color.FromArgb(255, 241, 242)
            Case "Due Today"
                displayText = "Due Today"
                foreColor = Color.FromArgb(154, 52, 18)
                backColor = Color.FromArgb(255, 247, 237)
            Case "Upcoming"
                displayText = "Upcoming"
                foreColor = Color.FromArgb(0, 82, 204)
                backColor = Color.FromArgb(235, 243, 255)
            Case "Watching"
                displayText = "Watching"
                foreColor = Color.FromArgb(15, 118, 110)
                backColor = Color.FromArgb(240, 253, 250)
            Case "Due for Review"
                displayText = "Due for Review"
                foreColor = Color.FromArgb(154, 52, 18)
                backColor = Color.FromArgb(255, 247, 237)
            ' An unknown status keeps its own text and gets neutral colours.
            Case Else
                displayText = statusText
                foreColor = Color.FromArgb(78, 93, 116)
                backColor = Color.FromArgb(248, 250, 253)
        End Select
    End Sub

    ''' <summary>
    ''' Saves the selected claim and the grid's scroll row before an action that reloads the grid.
    ''' </summary>
    Private Sub CaptureGridRestorePosition()
        ' Cleared first, so an early exit or a missing selection leaves nothing stale to restore.
        PendingRestoreSelectedClaimId = 0
        PendingRestoreFirstDisplayedRowIndex = -1
        If GridClaims Is Nothing Then Exit Sub
        Dim rowView As DataRowView = GetSelectedClaimView()
        If rowView IsNot Nothing AndAlso rowView.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(rowView("ID")) Then
            PendingRestoreSelectedClaimId = CInt(rowView("ID"))
        End If
        ' The scroll row is saved even when no claim is selected.
        PendingRestoreFirstDisplayedRowIndex = GridClaims.FirstDisplayedScrollingRowIndex
    End Sub

    ''' <summary>
    ''' Reselects the saved claim, if the filter still shows it, then puts back the saved scroll
    ''' row. Both saved values are cleared, so a later refresh keeps its own position.
    ''' </summary>
    Private Sub RestoreGridPositionAfterRefresh()
        If GridClaims Is Nothing Then Exit Sub
        ' Selecting can scroll to the claim, so the saved scroll row is applied afterwards to
        ' return the view to where the user was.
        If PendingRestoreSelectedClaimId > 0 Then SelectActionCenterClaimRow(PendingRestoreSelectedClaimId)
        ' Checked against the new row count, since a reload can shorten the list.
        If PendingRestoreFirstDisplayedRowIndex >= 0 AndAlso PendingRestoreFirstDisplayedRowIndex < GridClaims.RowCount Then
            Try
                GridClaims.FirstDisplayedScrollingRowIndex = PendingRestoreFirstDisplayedRowIndex
            Catch
            End Try
        End If
        PendingRestoreSelectedClaimId = 0
        PendingRestoreFirstDisplayedRowIndex = -1
    End Sub

    ''' <summary>
    ''' Opens the selected claim in its own editor, UB-04 or CMS-1500, marked as opened from here.
    ''' </summary>
    Private Sub BtOpenClaim_Click(sender As Object, e As EventArgs) Handles BtOpenClaim.Click
        ' Exits quietly when no claim and patient can be read from the selection.
        Dim idClaim, idPatient As Integer
        If Not TryGetSelectedClaimAndPatient(idClaim, idPatient) Then Exit Sub
        ' The ISUB04 flag picks the editor, and the ISICD10 flag is passed only to the UB-04
        ' editor. Only the FrClaimEdit path sets IsFromActionCenter.
        If Main.DM.GetDataFieldBool("SELECT ISUB04 FROM CLAIMS WHERE ID = " & idClaim.ToString) Then
            Main.RF.Run(New FrClaimUB04Edit(idClaim, idPatient, Main.DM.GetDataFieldBool("SELECT ISICD10 FROM CLAIMS WHERE ID = " & idClaim.ToString)))
        Else
            Dim frClaim As New FrClaimEdit(idClaim, idPatient, False, 0)
            frClaim.IsFromActionCenter = True
            Main.RF.Run(frClaim)
        End If
    End Sub

    Private Sub BtPatient_Click(sender As Object, e As EventArgs) Handles BtPatient.Click
        Dim idClaim, idPatient As Integer
        If Not TryGetSelectedClaimAndPatient(idClaim, idPatient) Then Exit Sub
        ' Opens the patient of the selected claim in edit mode; the claim ID is read but not used.
        Main.RF.Run(New FrPatientEdit(Main.C_EDIT, idPatient))
    End Sub

    Private Sub BtPaynAdj_Click(sender As Object, e As EventArgs) Handles BtPaynAdj.Click
        Dim idClaim, idPatient As Integer
        If Not TryGetSelectedClaimAndPatient(idClaim, idPatient) Then Exit Sub
        ' Payments and adjustments open for the selected claim and its patient together.
        Main.RF.Run(New FrPatPaynAdj(idClaim, idPatient))
    End Sub

    ''' <summary>
    ''' Called by FrClaimEdit after it changed similar claims, so the open queues show the change.
    ''' </summary>
    Public Sub RefreshAfterSimilarClaimWorkflow()
        ' Delegates to the same refresh that runs after any completed action.
        RefreshAfterCompletedAction()
    End Sub

End Class
