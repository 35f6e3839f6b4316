' Prepares and binds the claim grid for the revenue-cycle form. EnsureRcmDisplayColumns adds
' display columns to the shared dv table and fills them. BindGroupedClaimView then builds a
' separate table with one header row per patient, plus child rows for expanded patients.
' BindBulkClaimView instead binds dv directly and restores grid selection from ISELECT. The two
' sync methods copy selection between grid rows and ISELECT, with IsSyncingBulkSelection
' preventing re-entry. CaptureQueueSnapshot must run before a queue change and
' RecordSessionProgress after it, so that the session counters shown by UpdateRcmProgressLine grow
' by whatever vanished.
Imports System.Windows.Forms

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    '<summary> PRIVATE ZONE --------------------------------------------------- </summary>

    ' ─── Bulk-mode state: bulk view / queue stays flat (no patient grouping),
    '     with a checkbox selection column and a minimal bulk mode strip.

    ' ─── Grouped claim view state: all queues except Claim Responses group claims by patient.

    ' ─── Session-progress counters: claims cleared and amount moved forward
    '     during this session.

    Private Sub EnsureRcmDisplayColumns()
        ' With no view or table there is nothing to extend, so the method returns quietly instead
        ' of throwing.
        If dv Is Nothing OrElse dv.Table Is Nothing Then Exit Sub

        ' Each column is added only when missing, because adding an existing column name to a
        ' DataTable throws; this makes the method safe to call on every rebind.
        If Not dv.Table.Columns.Contains("RCMPATIENT") Then dv.Table.Columns.Add("RCMPATIENT", GetType(String))
        If Not dv.Table.Columns.Contains("RCMPAYER") Then dv.Table.Columns.Add("RCMPAYER", GetType(String))
        If Not dv.Table.Columns.Contains("RCMSERVDATE") Then dv.Table.Columns.Add("RCMSERVDATE", GetType(String))
        If Not dv.Table.Columns.Contains("RCMBALANCE") Then dv.Table.Columns.Add("RCMBALANCE", GetType(String))
        If Not dv.Table.Columns.Contains("RCMSTATUS") Then dv.Table.Columns.Add("RCMSTATUS", GetType(String))
        If Not dv.Table.Columns.Contains("RCMLASTACTIVITY") Then dv.Table.Columns.Add("RCMLASTACTIVITY", GetType(String))
        If Not dv.Table.Columns.Contains("RCMNEXTSTEP") Then dv.Table.Columns.Add("RCMNEXTSTEP", GetType(String))
        If Not dv.Table.Columns.Contains("RCMFOLLOWUPTYPE") Then dv.Table.Columns.Add("RCMFOLLOWUPTYPE", GetType(String))
        If Not dv.Table.Columns.Contains("RCMFOLLOWUPSTAGE") Then dv.Table.Columns.Add("RCMFOLLOWUPSTAGE", GetType(String))
        If Not dv.Table.Columns.Contains("RCMISGROUP") Then dv.Table.Columns.Add("RCMISGROUP", GetType(Boolean))
        If Not dv.Table.Columns.Contains("RCMPATIENTGROUPKEY") Then dv.Table.Columns.Add("RCMPATIENTGROUPKEY", GetType(String))
        If Not dv.Table.Columns.Contains("RCMPATIENTCLAIMCOUNT") Then dv.Table.Columns.Add("RCMPATIENTCLAIMCOUNT", GetType(Integer))
        If Not dv.Table.Columns.Contains("RCMFOLLOWACTION") Then dv.Table.Columns.Add("RCMFOLLOWACTION", GetType(String))
        If Not dv.Table.Columns.Contains("RCMMOREACTION") Then dv.Table.Columns.Add("RCMMOREACTION", GetType(String))

        ' Walks every row of the underlying table, not just the rows that pass dv's filter, so
        ' hidden rows also get display values.
        For Each r As DataRow In dv.Table.Rows
            r("RCMPATIENT") = GetRcmPatientText(r)
            r("RCMPAYER") = GetRcmFieldText(r, "INSURCODE")
            r("RCMSERVDATE") = GetRcmDateText(r, "SERVFROM")
            r("RCMBALANCE") = GetRcmCurrencyText(r, "BALANCE")
            r("RCMSTATUS") = GetRcmGridStatusText(r)
            ' A DBNull value prints as an empty string, so a null or blank value here ends up as a
            ' real empty string rather than DBNull.
            If r("RCMFOLLOWUPTYPE").ToString.Trim.Length = 0 Then r("RCMFOLLOWUPTYPE") = ""
            If r.Table.Columns.Contains("RCMFOLLOWUPSTAGE") AndAlso r("RCMFOLLOWUPSTAGE").ToString.Trim.Length = 0 Then r("RCMFOLLOWUPSTAGE") = ""
            If r("RCMLASTACTIVITY").ToString.Trim.Length = 0 Then r("RCMLASTACTIVITY") = "No activity"
            ' The next line overwrites RCMNEXTSTEP unconditionally, so the basic text written here
            ' only survives if GetRcmShortNextStepText reads it.
            If r("RCMNEXTSTEP").ToString.Trim.Length = 0 Then r("RCMNEXTSTEP") = GetRcmBasicNextStepText(r)
            r("RCMNEXTSTEP") = GetRcmShortNextStepText(r)
            ' Every source row starts as a single, non-group claim; grouping only happens in the
            ' separate table built by BindGroupedClaimView.
            r("RCMISGROUP") = False
            r("RCMPATIENTGROUPKEY") = GetRcmPatientText(r).Trim.ToUpper
            r("RCMPATIENTCLAIMCOUNT") = 1
            r("RCMFOLLOWACTION") = "Follow Up"
            r("RCMMOREACTION") = "..."
        Next
    End Sub

    Private Sub BindGroupedClaimView()
        ' The Claim Responses queue is never grouped; clearing GroupedClaimsView tells other code
        ' that no grouped table is bound.
        If IsClaimResponseQueue() OrElse dv Is Nothing OrElse dv.Table Is Nothing Then
            GroupedClaimsView = Nothing
            Exit Sub
        End If

        ' Bulk mode keeps the queue flat (no patient grouping); bind the plain
        ' bulk table instead so per-row Selected works for multi-select.
        If IsBulkModeActive Then
            BindBulkClaimView()
            Exit Sub
        End If

        ' Must run before Clone so the cloned table carries the RCM display columns that header
        ' and child rows write to.
        EnsureRcmDisplayColumns()
        GridClaims.ReadOnly = True

        ' Clone copies the schema but no rows. Constraints are cleared because header rows all get
        ' 0 and "" defaults, and child rows repeat source IDs, which would break any unique key
        ' copied from the source table.
        Dim groupedTable As DataTable = dv.Table.Clone()
        groupedTable.Constraints.Clear()

        ' RCMISGROUP, RCMPATIENTGROUPKEY, RCMPATIENTCLAIMCOUNT, RCMFOLLOWACTION
        ' and RCMMOREACTION already exist because EnsureRcmDisplayColumns() ran
        ' above -- Table.Clone() copies that shared schema in, so grouping only
        ' needs to group rows here rather than defining the columns themselves.
        Dim groups As New List(Of String)
        ' The dictionary gives fast lookup by key, while the groups list keeps patients in the
        ' order they first appear in dv, which respects its sort and filter.
        Dim byPatient As New Dictionary(Of String, RcmPatientGroup)

        ' Iterates the view rather than the table, so only visible rows are grouped, in their
        ' sorted order.
        For i As Integer = 0 To dv.Count - 1
            Dim rowView As DataRowView = dv(i)
            Dim patientName As String = GetPatientDisplayName(rowView)
            If patientName.Trim.Length = 0 Then patientName = "Unknown patient"
            ' The key is trimmed and uppercased, so "doe, jane" and "DOE, JANE " fall into one
            ' group; the displayed name comes from the first row seen.
            Dim key As String = patientName.Trim.ToUpper

            If Not byPatient.ContainsKey(key) Then
                Dim grp As New RcmPatientGroup()
                grp.Key = key
                grp.PatientName = patientName
                byPatient(key) = grp
                groups.Add(key)
            End If

            byPatient(key).Rows.Add(rowView)
            ' Missing or null balances are skipped rather than counted as zero; any non-null value
            ' is converted with CDec.
            If rowView.Row.Table.Columns.Contains("BALANCE") AndAlso
               Not IsDBNull(rowView("BALANCE")) Then
                byPatient(key).TotalBalance += CDec(rowView("BALANCE"))
            End If
        Next

        ' Each header row is added first, and its children follow directly beneath it, so the grid
        ' reads as a collapsible tree.
        For Each groupKey In groups
            Dim grp = byPatient(groupKey)
            Dim groupRow As DataRow = groupedTable.NewRow()
            ' Fills every column with a type default first, so the header row has no DBNull in
            ' string, boolean or numeric columns.
            SetDefaultGroupedRowValues(groupRow)
            groupRow("RCMISGROUP") = True
            groupRow("RCMPATIENTGROUPKEY") = grp.Key
            groupRow("RCMPATIENTCLAIMCOUNT") = grp.Rows.Count
            ' For an expanded group named "Doe, Jane" with 3 rows this yields "-    Doe, Jane    3
            ' claims"; the word stays plural even for a single claim.
            groupRow("RCMPATIENT") = GetGroupExpandText(grp.Key) & "    " & grp.PatientName & "    " & grp.Rows.Count.ToString & " claims"
            ' Payer, follow-up type, status, last activity and next step on the header are all
            ' taken from the group's first claim only.
            groupRow("RCMPAYER") = ClaimField(grp.Rows(0), "INSURCODE")
            ' The "c" format follows the current culture, for example 1234.5 becomes $1,234.50
            ' under en-US.
            groupRow("RCMBALANCE") = grp.TotalBalance.ToString("c")
            groupRow("RCMFOLLOWUPTYPE") = ClaimField(grp.Rows(0), "RCMFOLLOWUPTYPE")
            groupRow("RCMSTATUS") = GetRcmGridStatusText(grp.Rows(0))
            groupRow("RCMLASTACTIVITY") = ClaimField(grp.Rows(0), "RCMLASTACTIVITY")
            groupRow("RCMNEXTSTEP") = GetRcmShortNextStepText(grp.Rows(0).Row)
            groupRow("RCMFOLLOWACTION") = "Follow Up"
            groupRow("RCMMOREACTION") = "..."
            groupedTable.Rows.Add(groupRow)

            ' ExpandedPatientKeys holds the same uppercased keys built above, so a toggle from
            ' TogglePatientGroup matches here.
            If ExpandedPatientKeys.Contains(grp.Key) Then
                For Each childRow As DataRowView In grp.Rows
                    Dim childTableRow As DataRow = groupedTable.NewRow()
                    ' Copies every column that the source row also has; because the table is a
                    ' clone, that normally covers all of them.
                    For Each col As DataColumn In groupedTable.Columns
                        If childRow.Row.Table.Columns.Contains(col.ColumnName) Then
                            childTableRow(col.ColumnName) = childRow(col.ColumnName)
                        End If
                    Next
                    childTableRow("RCMISGROUP") = False
                    childTableRow("RCMPATIENTGROUPKEY") = grp.Key
                    ' A child row shows its indented service date in the patient column, so it
                    ' sits visually under its header.
                    childTableRow("RCMPATIENT") = "    " & GetClaimDateText(childRow, "SERVFROM", "MM/dd/yyyy")
                    childTableRow("RCMNEXTSTEP") = GetRcmShortNextStepText(childRow.Row)
                    ' Only header rows offer the Follow Up action; child rows leave it blank.
                    childTableRow("RCMFOLLOWACTION") = ""
                    childTableRow("RCMMOREACTION") = "..."
                    groupedTable.Rows.Add(childTableRow)
                Next
            End If
        Next

        ' The grid's DataSource is replaced with a new view on every rebind, which is how expand
        ' and collapse take effect.
        GroupedClaimsView = groupedTable.DefaultView
        GridClaims.DataSource = GroupedClaimsView

        ' Heights are set after binding because the grid creates its rows only when DataSource is
        ' assigned: header rows use RCM_ACTION_HEIGHT and all other rows use 44.
        For Each grow As DataGridViewRow In GridClaims.Rows
            Dim rowView As DataRowView = TryCast(grow.DataBoundItem, DataRowView)
            grow.Height = If(rowView IsNot Nothing AndAlso IsPatientGroupRow(rowView), RCM_ACTION_HEIGHT, 44)
        Next

        UpdateRcmProgressLine()
    End Sub

    ''' <summary>
    ''' With clearSelectionValues True, every visible row's ISELECT is forced to 0 and no grid row
    ''' is reselected.
    ''' </summary>
    Private Sub BindBulkClaimView(Optional clearSelectionValues As Boolean = False)
        If dv Is Nothing OrElse dv.Table Is Nothing Then Exit Sub
        ' Clears the grouped view so no code keeps working against a stale grouped table while the
        ' flat view is bound.
        GroupedClaimsView = Nothing

        ' Invariant: when bulk mode is active, ISELECT must always mirror true
        ' selection state. Reset deleted/stale values away from DBNull before
        ' binding so nothing downstream has to guard against dirty checkbox
        ' state. Clearing is intentional for an empty post-bulk view.
        If dv.Table.Columns.Contains("ISELECT") Then
            ' Normalises only rows visible in dv. Any value other than 1, including DBNull or 2,
            ' becomes 0; a 1 survives unless clearing.
            For i As Integer = 0 To dv.Count - 1
                If clearSelectionValues Then
                    dv(i)("ISELECT") = 0
                ElseIf IsDBNull(dv(i)("ISELECT")) OrElse CInt(dv(i)("ISELECT")) <> 1 Then
                    dv(i)("ISELECT") = 0
                End If
            Next
        End If

        ' Binding dv itself, not a copy, means ISELECT writes from the sync methods land in the
        ' source table.
        GridClaims.DataSource = dv
        GridClaims.ReadOnly = True
        GridClaims.MultiSelect = True
        GridClaims.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' All columns are then forced read-only after configuration, so ISELECT changes only
        ' through code and never through direct cell edits.
        ConfigureRcmGridColumns()

        For Each c As DataGridViewColumn In GridClaims.Columns
            c.ReadOnly = True
        Next

        ' Drops the grid's default selection so that only rows whose ISELECT is 1 end up selected.
        GridClaims.ClearSelection()
        If clearSelectionValues Then
            Try
                ' Clearing the current cell can throw depending on grid state; failure is
                ' swallowed because it affects only focus.
                GridClaims.CurrentCell = Nothing
            Catch ex As Exception
                ' Ignore focus-only state if the grid cannot clear it right now.
            End Try
        End If
        For Each grow As DataGridViewRow In GridClaims.Rows
            grow.Height = 44
            If Not clearSelectionValues Then
                Dim rowView = TryCast(grow.DataBoundItem, DataRowView)
                If rowView IsNot Nothing Then
                    If rowView.Row.Table.Columns.Contains("ISELECT") AndAlso Not IsDBNull(rowView("ISELECT")) AndAlso CInt(rowView("ISELECT")) = 1 Then
                        grow.Selected = True
                    End If
                End If
            End If
        Next

        ' The progress line is refreshed before the bulk strip, both from the newly bound data.
        UpdateRcmProgressLine()
        UpdateBulkModeStrip()
    End Sub

    ''' <summary>
    ''' Strings get "", booleans False, and integer or floating types 0. Any other type, such as a
    ''' date, stays DBNull when the column allows it, and otherwise takes the column's DefaultValue.
    ''' </summary>
    Private Sub SetDefaultGroupedRowValues(row As DataRow)
        For Each col As DataColumn In row.Table.Columns
            If col.DataType Is GetType(String) Then
                row(col) = ""
            ElseIf col.DataType Is GetType(Boolean) Then
                row(col) = False
            ElseIf col.DataType Is GetType(Integer) OrElse col.DataType Is GetType(Long) OrElse col.DataType Is GetType(Short) Then
                row(col) = 0
            ElseIf col.DataType Is GetType(Decimal) OrElse col.DataType Is GetType(Double) OrElse col.DataType Is GetType(Single) Then
                row(col) = 0D
            ElseIf Not col.AllowDBNull Then
                row(col) = col.DefaultValue
            End If
        Next
    End Sub

    Private Function GetGroupExpandText(key As String) As String
        ' Returns "-" for an expanded group and "+" for a collapsed one.
        Return If(ExpandedPatientKeys.Contains(key), "-", "+")
    End Function

    Private Function IsPatientGroupRow(row As DataRowView) As Boolean
        ' A missing RCMISGROUP column or a DBNull value counts as not a header, so flat bulk rows
        ' are always treated as claims.
        Return row IsNot Nothing AndAlso
               row.Row.Table.Columns.Contains("RCMISGROUP") AndAlso
               Not IsDBNull(row("RCMISGROUP")) AndAlso
               CBool(row("RCMISGROUP"))
    End Function

    Private Sub TogglePatientGroup(row As DataRowView)
        If Not IsPatientGroupRow(row) Then Exit Sub
        ' The key is read from the header row itself, so it is already in the trimmed, uppercased
        ' form that BindGroupedClaimView checks.
        Dim key As String = ClaimField(row, "RCMPATIENTGROUPKEY")
        If key.Trim.Length = 0 Then Exit Sub

        If ExpandedPatientKeys.Contains(key) Then
            ExpandedPatientKeys.Remove(key)
        Else
            ExpandedPatientKeys.Add(key)
        End If

        ' Toggling causes a full rebuild of the grouped table rather than inserting or removing
        ' child rows in place.
        BindGroupedClaimView()
    End Sub

    Private Function GetSelectableClaimRowCount() As Integer
        Dim ct As Integer = 0
        ' Counts selected grid rows, leaving out patient header rows, since only claim rows are
        ' actionable.
        For Each row As DataGridViewRow In GridClaims.SelectedRows
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) Then ct += 1
        Next
        Return ct
    End Function

    ' Visible, bulk-bound claim rows only. Patient group header rows are not
    ' valid bulk targets.
    Private Function GetVisibleSelectableClaimRowCount() As Integer
        If GridClaims Is Nothing Then Return 0

        Dim ct As Integer = 0
        For Each row As DataGridViewRow In GridClaims.Rows
            ' The placeholder new row has no bound claim, so it is skipped.
            If row.IsNewRow Then Continue For
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) Then ct += 1
        Next
        Return ct
    End Function

    Private Sub DeselectPatientGroupRows()
        If GridClaims Is Nothing Then Exit Sub
        For Each row As DataGridViewRow In GridClaims.SelectedRows
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            ' Deselects header rows so that later counts and actions see only claim rows.
            If IsPatientGroupRow(rowView) Then row.Selected = False
        Next

    End Sub

    Private Sub SyncBulkSelectionToCheckboxes()
        ' IsSyncingBulkSelection blocks re-entry, because writing ISELECT or changing Selected can
        ' raise events that call the opposite sync method.
        If Not IsBulkModeActive OrElse GridClaims Is Nothing OrElse IsSyncingBulkSelection Then Exit Sub

        IsSyncingBulkSelection = True
        Try
            ' Layout is suspended while many rows are written, and resumed in Finally.
            GridClaims.SuspendLayout()
            For Each row As DataGridViewRow In GridClaims.Rows
                If row.IsNewRow Then Continue For
                Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
                If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) AndAlso rowView.Row.Table.Columns.Contains("ISELECT") Then
                    ' Writes 1 for a selected row and 0 otherwise, so after this runs ISELECT
                    ' matches the grid exactly.
                    rowView("ISELECT") = If(row.Selected, 1, 0)
                End If
            Next
        Finally
            GridClaims.ResumeLayout()
            ' Reset in Finally so that a failed write cannot leave both sync methods permanently
            ' disabled.
            IsSyncingBulkSelection = False
        End Try
    End Sub

    Private Sub SyncBulkCheckboxesToSelection()
        If Not IsBulkModeActive OrElse GridClaims Is Nothing OrElse IsSyncingBulkSelection Then Exit Sub

        IsSyncingBulkSelection = True
        Try
            ' Clears selection first, so rows whose ISELECT is not 1 end up unselected.
            GridClaims.ClearSelection()
            For Each row As DataGridViewRow In GridClaims.Rows
                If row.IsNewRow Then Continue For
                Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
                If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) AndAlso
                   rowView.Row.Table.Columns.Contains("ISELECT") AndAlso
                   Not IsDBNull(rowView("ISELECT")) AndAlso
                   CInt(rowView("ISELECT")) = 1 Then
                    row.Selected = True
                End If
            Next
        Finally
            IsSyncingBulkSelection = False
        End Try
    End Sub

    ' Post-bulk-move cleanup: force the underlying bound table back to
    ' ISELECT = 0 so a future refresh cannot resurrect checks.
    Private Sub ClearBulkSelectionValues()
        ' Resets every row of the table, including rows hidden by dv's filter, unlike the
        ' visible-only loop in BindBulkClaimView.
        If dv Is Nothing OrElse dv.Table Is Nothing OrElse Not dv.Table.Columns.Contains("ISELECT") Then Exit Sub
        For Each row As DataRow In dv.Table.Rows
            row("ISELECT") = 0
        Next
    End Sub

    Private Function GetBulkSelectedClaimCount() As Integer
        ' Counts from ISELECT values rather than grid selection, and returns 0 whenever bulk mode
        ' is off.
        If Not IsBulkModeActive OrElse GridClaims Is Nothing Then Return 0

        Dim ct As Integer = 0
        For Each row As DataGridViewRow In GridClaims.Rows
            Dim rowView As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            Dim selected As Boolean = rowView IsNot Nothing AndAlso
                                      Not IsPatientGroupRow(rowView) AndAlso
                                      rowView.Row.Table.Columns.Contains("ISELECT") AndAlso
                                      Not IsDBNull(rowView("ISELECT")) AndAlso
                                      CInt(rowView("ISELECT")) = 1
            If selected Then ct += 1
        Next
        Return ct
    End Function

    ' Snapshot the current visible queue -- one BALANCE entry per claim row
    ' keyed by ID. Anything in a "before" snapshot that is no longer present
    ' in the "after" view has been cleared/moved; its balance is what just
    ' got moved forward.
    Private Function CaptureQueueSnapshot() As Dictionary(Of Integer, Decimal)
        Dim snapshot As New Dictionary(Of Integer, Decimal)
        If dv Is Nothing Then Return snapshot
        For Each r As DataRowView In dv
            Dim id As Integer = 0
            If r.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(r("ID")) Then
                id = CInt(r("ID"))
            End If
            ' Rows with no ID, a null ID, or an ID of 0 or less cannot be tracked, so they are
            ' left out; a repeated ID keeps its last balance.
            If id <= 0 Then Continue For
            Dim bal As Decimal = 0D
            If r.Row.Table.Columns.Contains("BALANCE") AndAlso Not IsDBNull(r("BALANCE")) Then
                bal = CDec(r("BALANCE"))
            End If
            snapshot(id) = bal
        Next
        Return snapshot
    End Function

    ' Compare a before-snapshot to the current `dv` and add to the session
    ' counters any claim that vanished.
    Private Sub RecordSessionProgress(preSnapshot As Dictionary(Of Integer, Decimal))
        ' An empty or missing snapshot changes nothing, so calling this without a prior capture is
        ' harmless.
        If preSnapshot Is Nothing OrElse preSnapshot.Count = 0 Then Exit Sub
        Dim afterIds As New HashSet(Of Integer)
        If dv IsNot Nothing Then
            ' Matches IDs against the current view, so a claim that is merely filtered out of dv
            ' also counts as cleared.
            For Each r As DataRowView In dv
                If r.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(r("ID")) Then
                    afterIds.Add(CInt(r("ID")))
                End If
            Next
        End If
        For Each kv As KeyValuePair(Of Integer, Decimal) In preSnapshot
            If afterIds.Contains(kv.Key) Then Continue For
            ' Example: the snapshot holds {10: 150, 11: -40} and afterwards only ID 10 remains, so
            ' cleared grows by 1 and the amount moved grows by 40, because Abs makes credit
            ' balances add.
            SessionClaimsCleared += 1
            SessionAmountMoved += Math.Abs(kv.Value)
        Next
    End Sub

    ' Compact one-liner above the grid summarising cumulative session work and
    ' the rows remaining in the current queue.
    Private Sub UpdateRcmProgressLine()
        If LbProgressLine Is Nothing Then Exit Sub
        Dim totalRows As Integer = 0
        If dv IsNot Nothing Then totalRows = dv.Count

        ' N0 rounds to whole units with culture group separators, so 1234.56 shows as "$1,235";
        ' the dollar sign is fixed text.
        Dim movedStr As String = "$" & SessionAmountMoved.ToString("N0") & " moved forward"
        LbProgressLine.Text = "✓   Session: " & SessionClaimsCleared.ToString & " claims cleared  ·  " & movedStr & "  ·  " & totalRows.ToString & " remaining"
        ' Hidden only when the queue is empty and nothing has been cleared in this session.
        LbProgressLine.Visible = (totalRows > 0 OrElse SessionClaimsCleared > 0)
    End Sub

    ''' <summary>
    ''' Yields "Doe, Jane" when both names exist, only "Doe" or only "Jane" when one is present, and
    ''' "" when neither is.
    ''' </summary>
    Private Function GetRcmPatientText(rw As DataRow) As String
        Dim lastName As String = ""
        Dim firstName As String = ""
        If rw.Table.Columns.Contains("PATLASTNAME") AndAlso Not IsDBNull(rw("PATLASTNAME")) Then lastName = rw("PATLASTNAME").ToString.Trim
        If rw.Table.Columns.Contains("PATFIRSTNAME") AndAlso Not IsDBNull(rw("PATFIRSTNAME")) Then firstName = rw("PATFIRSTNAME").ToString.Trim
        If lastName.Length > 0 AndAlso firstName.Length > 0 Then Return lastName & ", " & firstName
        Return (lastName & " " & firstName).Trim
    End Function

    Private Function GetRcmFieldText(rw As DataRow, fieldName As String) As String
        If rw.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(rw(fieldName)) Then
            Return rw(fieldName).ToString.Trim
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Any value that CDate cannot convert is swallowed and returned as "".
    ''' </summary>
    Private Function GetRcmDateText(rw As DataRow, fieldName As String) As String
        Try
            If rw.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(rw(fieldName)) Then
                Return CDate(rw(fieldName)).ToString("MM/dd/yyyy")
            End If
        Catch
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' A missing column, a null value or a failed conversion all return "$0.00"; successful values
    ''' use the culture's currency format.
    ''' </summary>
    Private Function GetRcmCurrencyText(rw As DataRow, fieldName As String) As String
        Try
            If rw.Table.Columns.Contains(fieldName) AndAlso Not IsDBNull(rw(fieldName)) Then
                Return CDec(rw(fieldName)).ToString("c")
            End If
        Catch
        End Try
        Return "$0.00"
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and the first match wins. Follow-up stage comes first, then
    ''' patient-billing readiness, then owner, then a denied status, and lastly the day counts.
    ''' </summary>
    Private Function GetRcmStatusText(rw As DataRow) As String
        Dim owner As String = ""
        Dim claimStatus As String = ""
        If rw.Table.Columns.Contains("OWNER") AndAlso Not IsDBNull(rw("OWNER")) Then owner = rw("OWNER").ToString.Trim.ToUpper
        If rw.Table.Columns.Contains("STATUS") AndAlso Not IsDBNull(rw("STATUS")) Then claimStatus = rw("STATUS").ToString.Trim.ToUpper

        ' Stage comparisons are exact and case-sensitive after trimming, so "aging" does not
        ' match.
        If GetRcmFieldText(rw, "RCMFOLLOWUPSTAGE").Trim = "Aging" Then Return "Aging"
        If GetRcmFieldText(rw, "RCMFOLLOWUPSTAGE").Trim = "Callback Scheduled" Then Return "Callback Scheduled"
        If GetRcmFieldText(rw, "RCMFOLLOWUPSTAGE").Trim = "Watch" Then Return "Watch"
        If GetRcmInt(rw, "RCMREADYPATIENTBILLING") = 1 Then Return "Ready to bill patient"
        If owner = "SECONDARY" Then Return "Ready to Bill"
        If owner = "PATIENT" Then Return "Patient Balance"
        ' Any status containing DEN or REJ, for example "DENIED" or "REJECTED", is shown as
        ' Denied.
        If claimStatus.Contains("DEN") OrElse claimStatus.Contains("REJ") Then Return "Denied"

        Dim followupDays As Integer = 0
        Dim billedDays As Integer = 0
        If rw.Table.Columns.Contains("ALERTDAYS") AndAlso Not IsDBNull(rw("ALERTDAYS")) Then followupDays = CInt(rw("ALERTDAYS"))
        If rw.Table.Columns.Contains("DAYSSINCELASTBILLED") AndAlso Not IsDBNull(rw("DAYSSINCELASTBILLED")) Then billedDays = CInt(rw("DAYSSINCELASTBILLED"))
        ' With ALERTDAYS 30 and DAYSSINCELASTBILLED 45 the claim is Likely Stuck, while 30 days
        ' gives No Response; an ALERTDAYS of 0 or less never yields Likely Stuck.
        If followupDays > 0 AndAlso billedDays > followupDays Then Return "Likely Stuck"
        Return "No Response"
    End Function

    '<summary> END of PRIVATE ZONE: CLASSES --------------------------------------------------- </summary>
End Class
