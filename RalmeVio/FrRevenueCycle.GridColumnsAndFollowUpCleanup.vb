' Lays out the claim grid's columns for each work queue, builds the follow-up cleanup banner and
' options panel, and works out the claim counts and balances those panels show.
' ConfigureRcmGridColumns picks the layout: it hands off to a claim-response, action-task or
' secondary-watch layout, and otherwise applies the bulk or standard RCM columns. Each layout
' first makes sure its columns exist, then hides every column, reveals a chosen set, and ends by
' making all columns sortable. UpdateFollowUpCleanupBanner drives the follow-up panels, counting
' follow-up rows in the shared DataView dv by swapping its RowFilter for a moment. Each range row
' registers its summary label in FollowUpRangeLabels under a key that UpdateFollowUpRangeSummaries
' later uses to refresh it, and its View button carries a day-range filter in Tag.
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' The three special queues get their own layouts and return early, so the bulk and standard
    ''' branches below run only for the remaining queues. Within those, bulk mode takes precedence
    ''' over the standard layout.
    ''' </summary>
    Private Sub ConfigureRcmGridColumns()
        Dim col As DataGridViewColumn

        If IsClaimResponseQueue() Then
            ConfigureClaimResponseGridColumns()
            Return
        End If

        If IsActionTasksQueue() Then
            ConfigureActionTasksGridColumns()
            Return
        End If

        If IsSecondaryWatchQueue() Then
            ConfigureSecondaryWatchGridColumns()
            Return
        End If

        ' Only this default path stops when the grid has no columns yet; the special-queue layouts
        ' above create their columns regardless.
        If GridClaims.Columns.Count = 0 Then Return

        EnsureRcmDisplayColumns()

        If IsBulkModeActive Then
            ' The selection column is ensured first as a checkbox column, which replaces any
            ' same-named column of another type.
            EnsureGridCheckboxColumn("ISELECT", "", 42)
            EnsureGridDisplayColumn("RCMPATIENT", "Patient", 170)
            EnsureGridDisplayColumn("RCMSERVDATE", "DOS", 112)
            EnsureGridDisplayColumn("ID", "Claim #", 76)
            EnsureGridDisplayColumn("RCMPAYER", "Insurance", 110)
            EnsureGridDisplayColumn("RCMBALANCE", "Balance", 88)
            EnsureGridDisplayColumn("RCMSTATUS", "Status / Reason", 136)
            EnsureGridDisplayColumn("RCMLASTACTIVITY", "Last worked / follow-up", 160)

            ' Every column is hidden and made read-only before the chosen ones are revealed, so
            ' any column not listed below stays out of view.
            GridClaims.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            For Each col In GridClaims.Columns
                col.Visible = False
                col.ReadOnly = True
            Next

            ' These widths differ from the creation widths above, because EnsureGridDisplayColumn
            ' uses its width only when it first adds a column and reapplies just MinimumWidth
            ' afterwards.
            ShowGridColumn("ISELECT", "", 42, 0)
            ShowGridColumn("RCMPATIENT", "Patient", 190, 1)
            ShowGridColumn("RCMSERVDATE", "DOS", 112, 2)
            ShowGridColumn("ID", "Claim #", 76, 3)
            ShowGridColumn("RCMPAYER", "Insurance", 118, 4)
            ShowGridColumn("RCMBALANCE", "Balance", 92, 5)
            ShowGridColumn("RCMSTATUS", "Status / Reason", 132, 6)
            ShowGridColumn("RCMLASTACTIVITY", "Last worked / follow-up", 166, 7)

            ' The checkbox column stays read-only, so the user cannot edit its cells directly
            ' through the grid.
            Dim selectColumn As DataGridViewColumn = FindGridColumn("ISELECT")
            If selectColumn IsNot Nothing Then
                selectColumn.ReadOnly = True
                selectColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If

            EnableGridColumnSorting()
            Return
        End If

        ' The standard layout ensures ten columns, two of them buttons; Follow-Up Type is created
        ' for every queue but shown only for FOLLOWUP.
        EnsureGridDisplayColumn("RCMPATIENT", "Patient", 130)
        EnsureGridDisplayColumn("RCMPAYER", "Payer", 65)
        EnsureGridDisplayColumn("RCMSERVDATE", "Service Date", 112)
        EnsureGridDisplayColumn("RCMBALANCE", "Balance", 80)
        EnsureGridDisplayColumn("RCMSTATUS", "Status", 105)
        EnsureGridDisplayColumn("RCMFOLLOWUPTYPE", "Follow-Up Type", 115)
        EnsureGridDisplayColumn("RCMLASTACTIVITY", "Last Activity", 115)
        EnsureGridDisplayColumn("RCMNEXTSTEP", "Next Step", 155)
        EnsureGridButtonColumn("RCMFOLLOWACTION", "Action", 96)
        EnsureGridButtonColumn("RCMMOREACTION", "", 42)

        GridClaims.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        ' This layout allows multi-row full-row selection, while the action-task and
        ' secondary-watch layouts allow a single row.
        GridClaims.MultiSelect = True
        GridClaims.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        For Each col In GridClaims.Columns
            col.Visible = False
        Next

        ShowGridColumn("RCMPATIENT", "Patient", 232, 0)
        ShowGridColumn("RCMPAYER", "Payer", 78, 1)
        ShowGridColumn("RCMBALANCE", "Balance", 96, 2)
        ' FOLLOWUP inserts Follow-Up Type at position 3, which pushes Status through the
        ' more-action button one slot right (ending at 8 instead of 7), with narrower Status, Last
        ' Activity, Next Step and more-action widths.
        If CurrentQueueKey = "FOLLOWUP" Then
            ShowGridColumn("RCMFOLLOWUPTYPE", "Follow-Up Type", 148, 3)
            ShowGridColumn("RCMSTATUS", "Status", 96, 4)
            ShowGridColumn("RCMLASTACTIVITY", "Last Activity", 124, 5)
            ShowGridColumn("RCMNEXTSTEP", "Next Step", 110, 6)
            ShowGridColumn("RCMFOLLOWACTION", "Action", 96, 7)
            ShowGridColumn("RCMMOREACTION", "", 38, 8)
        Else
            ShowGridColumn("RCMSTATUS", "Status", 112, 3)
            ShowGridColumn("RCMLASTACTIVITY", "Last Activity", 150, 4)
            ShowGridColumn("RCMNEXTSTEP", "Next Step", 118, 5)
            ShowGridColumn("RCMFOLLOWACTION", "Action", 96, 6)
            ShowGridColumn("RCMMOREACTION", "", 42, 7)
        End If
        ' If nothing ended up visible, every column is shown except the one bound to ID, comparing
        ' the trimmed, upper-cased DataPropertyName so "id" or " Id " is also hidden.
        If GetVisibleGridColumnCount() = 0 Then
            For Each col In GridClaims.Columns
                col.Visible = col.DataPropertyName.Trim().ToUpper() <> "ID"
            Next
        End If
        ' Runs last, so the NotSortable mode the button columns were created with does not
        ' survive.
        EnableGridColumnSorting()
    End Sub

    ''' <summary>
    ''' Creates the two follow-up cleanup panels on PnlRcmRoot, both hidden at first: a banner with
    ''' a count, a message and two buttons, and an options panel with four date-range rows plus
    ''' write-off text and snooze controls.
    ''' </summary>
    Private Sub BuildFollowUpCleanupPanels()
        PnlFollowUpCleanupBanner = New Panel()
        PnlFollowUpCleanupBanner.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PnlFollowUpCleanupBanner.BackColor = Color.FromArgb(255, 246, 247)
        PnlFollowUpCleanupBanner.BorderStyle = BorderStyle.None
        ' Radius 8 is used both for the painted border and for the region, which is reapplied on
        ' every Resize.
        AddHandler PnlFollowUpCleanupBanner.Paint, Sub(sender As Object, e As PaintEventArgs) PaintRoundedPanel(CType(sender, Control), e.Graphics, Color.FromArgb(255, 220, 225), 8)
        AddHandler PnlFollowUpCleanupBanner.Resize, Sub(sender As Object, e As EventArgs) SetRoundedRegion(CType(sender, Control), 8)
        PnlFollowUpCleanupBanner.Visible = False
        PnlRcmRoot.Controls.Add(PnlFollowUpCleanupBanner)

        Dim warningStripe As New Panel()
        warningStripe.BackColor = PnlFollowUpCleanupBanner.BackColor
        warningStripe.Dock = DockStyle.Left
        warningStripe.Width = 0
        PnlFollowUpCleanupBanner.Controls.Add(warningStripe)

        ' The count label (x 18) and the message label (x 94) sit side by side and take the
        ' banner's background colour; UpdateFollowUpCleanupBanner fills in their text.
        LbFollowUpCleanupCount = CreateShellLabel("", 18, 9, 78, 24, True)
        LbFollowUpCleanupCount.BackColor = PnlFollowUpCleanupBanner.BackColor
        LbFollowUpCleanupCount.ForeColor = Color.FromArgb(220, 38, 38)
        PnlFollowUpCleanupBanner.Controls.Add(LbFollowUpCleanupCount)

        LbFollowUpCleanupBanner = CreateShellLabel("", 94, 9, 520, 24, False)
        LbFollowUpCleanupBanner.BackColor = PnlFollowUpCleanupBanner.BackColor
        LbFollowUpCleanupBanner.ForeColor = Color.FromArgb(72, 85, 105)
        PnlFollowUpCleanupBanner.Controls.Add(LbFollowUpCleanupBanner)
        SetRoundedRegion(PnlFollowUpCleanupBanner, 8)

        BtFollowUpCleanupOpen = CreateShellButton("Work Claims", 0, 8, 108, 24)
        BtFollowUpCleanupOpen.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtFollowUpCleanupOpen.BackColor = Color.FromArgb(36, 125, 210)
        BtFollowUpCleanupOpen.ForeColor = Color.White
        AddHandler BtFollowUpCleanupOpen.Click, AddressOf BtFollowUpCleanupOpen_Click
        PnlFollowUpCleanupBanner.Controls.Add(BtFollowUpCleanupOpen)

        BtFollowUpCleanupViewList = CreateShellButton("View Claims", 0, 8, 84, 24)
        BtFollowUpCleanupViewList.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AddHandler BtFollowUpCleanupViewList.Click, AddressOf BtFollowUpCleanupViewList_Click
        PnlFollowUpCleanupBanner.Controls.Add(BtFollowUpCleanupViewList)

        PnlFollowUpCleanupOptions = New Panel()
        PnlFollowUpCleanupOptions.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PnlFollowUpCleanupOptions.BackColor = Color.White
        PnlFollowUpCleanupOptions.BorderStyle = BorderStyle.None
        AddHandler PnlFollowUpCleanupOptions.Paint, Sub(sender As Object, e As PaintEventArgs) PaintRoundedPanel(CType(sender, Control), e.Graphics, Color.FromArgb(226, 232, 240), 8)
        AddHandler PnlFollowUpCleanupOptions.Resize, Sub(sender As Object, e As EventArgs) SetRoundedRegion(CType(sender, Control), 8)
        PnlFollowUpCleanupOptions.Visible = False
        PnlRcmRoot.Controls.Add(PnlFollowUpCleanupOptions)

        Dim title As Label = CreateShellLabel("Clean up follow-up claims", 10, 8, RCM_DETAIL_WIDTH, 20, True)
        title.ForeColor = Color.FromArgb(20, 71, 132)
        PnlFollowUpCleanupOptions.Controls.Add(title)

        LbFollowUpCleanupSubtitle = CreateShellLabel("Choose how you want to work these claims.", 10, 30, 420, 18, False)
        PnlFollowUpCleanupOptions.Controls.Add(LbFollowUpCleanupSubtitle)

        BtFollowUpExitCleanup = CreateShellButton("Exit cleanup", 0, 8, 92, 24)
        BtFollowUpExitCleanup.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AddHandler BtFollowUpExitCleanup.Click, AddressOf BtFollowUpExitCleanup_Click
        PnlFollowUpCleanupOptions.Controls.Add(BtFollowUpExitCleanup)

        Dim lbDates As Label = CreateShellLabel("Review by Date Range", 10, 58, 180, 18, True)
        PnlFollowUpCleanupOptions.Controls.Add(lbDates)

        ' Rows are stacked 28 pixels apart starting at top 82. The last row passes 366 as its
        ' exclusive upper bound, which GetFollowUpRangeFilter turns into an inclusive 365. These
        ' keys and bounds must match those in UpdateFollowUpRangeSummaries.
        AddFollowUpRangeRow("0_60", "0-60 days", 0, 60, 82)
        AddFollowUpRangeRow("60_90", "60-90 days", 60, 90, 110)
        AddFollowUpRangeRow("90_180", "90-180 days", 90, 180, 138)
        AddFollowUpRangeRow("180_365", "180-365 days", 180, 366, 166)

        ' The write-off and snooze controls form a second column at x 390, beside the range rows.
        Dim rightX As Integer = 390
        Dim lbWrite As Label = CreateShellLabel("Close / Write-Off a Group", rightX, 58, 220, 18, True)
        PnlFollowUpCleanupOptions.Controls.Add(lbWrite)

        Dim lbWriteText As Label = CreateShellLabel("Use a date-range View, review the grid, then use the normal bulk action area. Claims are closed, not deleted. They can be reopened later if needed.", rightX, 82, 330, 44, False)
        PnlFollowUpCleanupOptions.Controls.Add(lbWriteText)

        Dim lbSnooze As Label = CreateShellLabel("Snooze Alerts", rightX, 134, 120, 18, True)
        PnlFollowUpCleanupOptions.Controls.Add(lbSnooze)

        Dim lbSnoozeFor As Label = CreateShellLabel("Snooze follow-up alerts for:", rightX, 158, 160, 20, False)
        PnlFollowUpCleanupOptions.Controls.Add(lbSnoozeFor)

        CmFollowUpSnoozeDays = New ComboBox()
        CmFollowUpSnoozeDays.DropDownStyle = ComboBoxStyle.DropDownList
        CmFollowUpSnoozeDays.Items.AddRange(New Object() {"15 days", "30 days", "45 days", "60 days"})
        ' Index 1 makes "30 days" the default snooze choice.
        CmFollowUpSnoozeDays.SelectedIndex = 1
        CmFollowUpSnoozeDays.SetBounds(rightX + 168, 156, 92, 22)
        PnlFollowUpCleanupOptions.Controls.Add(CmFollowUpSnoozeDays)

        BtFollowUpApplySnooze = CreateShellButton("Apply Snooze", rightX + 268, 154, 112, 24)
        AddHandler BtFollowUpApplySnooze.Click, AddressOf BtFollowUpApplySnooze_Click
        PnlFollowUpCleanupOptions.Controls.Add(BtFollowUpApplySnooze)
    End Sub

    ''' <summary>
    ''' Adds one date-range row: a caption, a summary label stored in FollowUpRangeLabels under key
    ''' so SetFollowUpRangeSummary can refresh it, and a View button whose Tag carries the row's
    ''' RowFilter fragment for BtFollowUpRangeView_Click.
    ''' </summary>
    Private Sub AddFollowUpRangeRow(ByVal key As String, ByVal caption As String, ByVal minDays As Integer, ByVal maxDaysExclusive As Integer, ByVal top As Integer)
        Dim lbRange As Label = CreateShellLabel(caption, 22, top, 90, 20, False)
        PnlFollowUpCleanupOptions.Controls.Add(lbRange)

        ' Starts at zero; SetFollowUpRangeSummary later writes the real figures.
        Dim lbSummary As Label = CreateShellLabel("0 claims | $0", 120, top, 150, 20, False)
        lbSummary.Name = "LbFollowUpRange_" & key
        PnlFollowUpCleanupOptions.Controls.Add(lbSummary)
        FollowUpRangeLabels(key) = lbSummary

        Dim btView As BtZentevel = CreateShellButton("View", 282, top - 2, 58, 24)
        ' The filter is fixed when the row is built; for example, 90 and 180 give
        ' "DAYSSINCELASTBILLED >= 90 AND DAYSSINCELASTBILLED < 180".
        btView.Tag = GetFollowUpRangeFilter(minDays, maxDaysExclusive)
        AddHandler btView.Click, AddressOf BtFollowUpRangeView_Click
        PnlFollowUpCleanupOptions.Controls.Add(btView)
    End Sub

    ''' <summary>
    ''' Ensures fourteen columns but shows ten, or eleven in REBUILD, where Resolved Date appears
    ''' under the header Corrected. Patient Account #, Date Received and Matched Claim ID stay
    ''' hidden. MultiSelect and SelectionMode are not set here, so they keep whatever an earlier
    ''' layout left.
    ''' </summary>
    Private Sub ConfigureClaimResponseGridColumns()
        Dim col As DataGridViewColumn

        EnsureGridDisplayColumn("PATIENTNAME", "Patient", 170)
        EnsureGridDisplayColumn("DOSDISPLAY", "DOS", 112)
        EnsureGridDisplayColumn("CLAIMID", "Claim ID", 90)
        EnsureGridDisplayColumn("CLAIMFORMAT", "Type", 76)
        EnsureGridDisplayColumn("PATIENTACCOUNTNUMBER", "Patient Account #", 120)
        EnsureGridDisplayColumn("PAYERDISPLAY", "Payer", 130)
        EnsureGridDisplayColumn("AMOUNT", "Amount", 80)
        EnsureGridDisplayColumn("CLEANREASON", "Correction", 220)
        EnsureGridDisplayColumn("RCMSTATUS", "Status", 120)
        EnsureGridDisplayColumn("RCMNEXTSTEP", "Next Step", 120)
        EnsureGridButtonColumn("RCMFOLLOWACTION", "Action", 96)
        EnsureGridDisplayColumn("DATERECEIVED", "Date Received", 110)
        EnsureGridDisplayColumn("RESOLVEDDATE", "Resolved Date", 110)
        EnsureGridDisplayColumn("MATCHEDCLAIMID", "Matched Claim ID", 105)

        GridClaims.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        For Each col In GridClaims.Columns
            col.Visible = False
        Next

        ShowGridColumn("PATIENTNAME", "Patient", 190, 0)
        ShowGridColumn("DOSDISPLAY", "DOS", 112, 1)
        ShowGridColumn("CLAIMID", "Claim ID", 90, 2)
        ShowGridColumn("CLAIMFORMAT", "Type", 76, 3)
        ShowGridColumn("PAYERDISPLAY", "Payer", 120, 4)
        ShowGridColumn("AMOUNT", "Amount", 80, 5)
        ShowGridColumn("CLEANREASON", "Correction", 220, 6)
        ShowGridColumn("RCMSTATUS", "Status", 120, 7)
        ShowGridColumn("RCMNEXTSTEP", "Next Step", 130, 8)
        ShowGridColumn("RCMFOLLOWACTION", "Action", 96, 9)
        If CurrentQueueKey = "REBUILD" Then
            ShowGridColumn("RESOLVEDDATE", "Corrected", 105, 10)
        End If

        ' Wrapping is turned off so long correction text stays on a single line within its
        ' 220-pixel column.
        Dim correctionColumn As DataGridViewColumn = FindGridColumn("CLEANREASON")
        If correctionColumn IsNot Nothing Then
            correctionColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.False
        End If

        EnableGridColumnSorting()
    End Sub

    ''' <summary>
    ''' Reuses the generic RCM fields under task headers: RCMSERVDATE shows as the due date/time and
    ''' RCMLASTACTIVITY as the task text. Only one row can be selected at a time.
    ''' </summary>
    Private Sub ConfigureActionTasksGridColumns()
        Dim col As DataGridViewColumn

        EnsureGridDisplayColumn("RCMSERVDATE", "Due Date / Time", 160)
        EnsureGridDisplayColumn("RCMSTATUS", "Status", 90)
        EnsureGridDisplayColumn("RCMPATIENT", "Patient", 220)
        EnsureGridDisplayColumn("RCMPAYER", "Payer", 110)
        EnsureGridDisplayColumn("RCMBALANCE", "Balance", 88)
        EnsureGridDisplayColumn("RCMLASTACTIVITY", "Task", 220)

        GridClaims.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        GridClaims.MultiSelect = False
        GridClaims.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        For Each col In GridClaims.Columns
            col.Visible = False
        Next

        ShowGridColumn("RCMSERVDATE", "Due Date / Time", 160, 0)
        ShowGridColumn("RCMSTATUS", "Status", 90, 1)
        ShowGridColumn("RCMPATIENT", "Patient", 220, 2)
        ShowGridColumn("RCMPAYER", "Payer", 110, 3)
        ShowGridColumn("RCMBALANCE", "Balance", 88, 4)
        ShowGridColumn("RCMLASTACTIVITY", "Task", 220, 5)

        EnableGridColumnSorting()
    End Sub

    ''' <summary>
    ''' Relabels shared fields as well: RCMSERVDATE as days since primary paid, RCMPAYER as the
    ''' secondary payer and RCMLASTACTIVITY as the primary payer. Single-row selection, as in the
    ''' action-task layout.
    ''' </summary>
    Private Sub ConfigureSecondaryWatchGridColumns()
        Dim col As DataGridViewColumn

        EnsureGridDisplayColumn("RCMSERVDATE", "Days Since Primary Paid", 160)
        EnsureGridDisplayColumn("RCMSTATUS", "Status", 108)
        EnsureGridDisplayColumn("RCMPATIENT", "Patient", 200)
        EnsureGridDisplayColumn("RCMPAYER", "Secondary Payer", 140)
        EnsureGridDisplayColumn("RCMBALANCE", "Balance", 88)
        EnsureGridDisplayColumn("RCMLASTACTIVITY", "Primary Payer", 140)
        EnsureGridButtonColumn("RCMFOLLOWACTION", "Action", 96)

        GridClaims.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        GridClaims.MultiSelect = False
        GridClaims.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        For Each col In GridClaims.Columns
            col.Visible = False
        Next

        ShowGridColumn("RCMSERVDATE", "Days Since Primary Paid", 160, 0)
        ShowGridColumn("RCMSTATUS", "Status", 108, 1)
        ' Patient width comes from the RCM_LEFT_WIDTH constant rather than a literal.
        ShowGridColumn("RCMPATIENT", "Patient", RCM_LEFT_WIDTH, 2)
        ShowGridColumn("RCMPAYER", "Secondary Payer", 148, 3)
        ShowGridColumn("RCMBALANCE", "Balance", 92, 4)
        ShowGridColumn("RCMLASTACTIVITY", "Primary Payer", 148, 5)
        ShowGridColumn("RCMFOLLOWACTION", "Action", 96, 6)

        EnableGridColumnSorting()
    End Sub

    ''' <summary>
    ''' Returns the column FindGridColumn finds for fieldName, or creates a read-only, sortable text
    ''' column. Header and width are set only on creation, so an existing column keeps its caption;
    ''' MinimumWidth and the 12/6-pixel cell padding are reapplied on every call.
    ''' </summary>
    Private Function EnsureGridDisplayColumn(ByVal fieldName As String, ByVal header As String, ByVal width As Integer) As DataGridViewColumn
        Dim col As DataGridViewColumn = FindGridColumn(fieldName)
        If col Is Nothing Then
            col = New DataGridViewTextBoxColumn()
            col.Name = fieldName
            col.DataPropertyName = fieldName
            col.HeaderText = header
            col.Width = width
            col.ReadOnly = True
            col.SortMode = DataGridViewColumnSortMode.Automatic
            GridClaims.Columns.Add(col)
        End If
        col.MinimumWidth = width
        col.DefaultCellStyle.Padding = New Padding(12, 6, 12, 6)
        Return col
    End Function

    ''' <summary>
    ''' Uses the same find-or-create pattern for a flat button column created NotSortable; for an
    ''' existing column, only MinimumWidth is reapplied.
    ''' </summary>
    Private Function EnsureGridButtonColumn(ByVal fieldName As String, ByVal header As String, ByVal width As Integer) As DataGridViewColumn
        Dim col As DataGridViewColumn = FindGridColumn(fieldName)
        If col Is Nothing Then
            Dim buttonCol As New DataGridViewButtonColumn()
            buttonCol.Name = fieldName
            buttonCol.DataPropertyName = fieldName
            buttonCol.HeaderText = header
            buttonCol.Width = width
            buttonCol.ReadOnly = True
            buttonCol.FlatStyle = FlatStyle.Flat
            buttonCol.SortMode = DataGridViewColumnSortMode.NotSortable
            GridClaims.Columns.Add(buttonCol)
            col = buttonCol
        End If
        col.MinimumWidth = width
        Return col
    End Function

    ''' <summary>
    ''' Unlike the other two helpers, this removes a same-named column of any other type and
    ''' replaces it. It also resets name, header, widths, read-only state and sort mode on every
    ''' call, not only on creation.
    ''' </summary>
    Private Function EnsureGridCheckboxColumn(ByVal fieldName As String, ByVal header As String, ByVal width As Integer) As DataGridViewColumn
        Dim col As DataGridViewColumn = FindGridColumn(fieldName)
        If col IsNot Nothing AndAlso Not TypeOf col Is DataGridViewCheckBoxColumn Then
            GridClaims.Columns.Remove(col)
            col = Nothing
        End If

        If col Is Nothing Then
            col = New DataGridViewCheckBoxColumn()
            GridClaims.Columns.Add(col)
        End If

        col.Name = fieldName
        col.DataPropertyName = fieldName
        col.HeaderText = header
        col.Width = width
        col.MinimumWidth = width
        col.ReadOnly = True
        col.SortMode = DataGridViewColumnSortMode.NotSortable

        ' Cell values are typed Boolean, with True and False as the checked and unchecked values,
        ' and IndeterminateValue also set to False.
        Dim checkCol As DataGridViewCheckBoxColumn = TryCast(col, DataGridViewCheckBoxColumn)
        If checkCol IsNot Nothing Then
            checkCol.ValueType = GetType(Boolean)
            checkCol.TrueValue = True
            checkCol.FalseValue = False
            checkCol.IndeterminateValue = False
        End If

        Return col
    End Function

    ''' <summary>
    ''' Follow-up cleanup counts always start from the FOLLOWUP queue's filter.
    ''' </summary>
    Private Function GetFollowUpBaseFilter() As String
        Return GetQueueFilter("FOLLOWUP")
    End Function

    ''' <summary>
    ''' Builds a DAYSSINCELASTBILLED filter with an inclusive lower bound and an exclusive upper
    ''' bound, so adjacent ranges never double count: a claim at 60 days falls in 60-90, not 0-60.
    ''' Any upper bound above 365 becomes an inclusive 365, so (180, 366) gives "&gt;= 180 AND &lt;=
    ''' 365", and claims past 365 days fall in no range.
    ''' </summary>
    Private Function GetFollowUpRangeFilter(ByVal minDays As Integer, ByVal maxDaysExclusive As Integer) As String
        Dim filter As String = "DAYSSINCELASTBILLED >= " & minDays.ToString()
        If maxDaysExclusive <= 365 Then
            filter &= " AND DAYSSINCELASTBILLED < " & maxDaysExclusive.ToString()
        Else
            filter &= " AND DAYSSINCELASTBILLED <= 365"
        End If
        Return filter
    End Function

    ''' <summary>
    ''' Joins two RowFilter expressions with AND, wrapping each side in parentheses so an OR inside
    ''' either keeps its meaning. A blank side returns the other unchanged, so ("", "X &gt; 1")
    ''' gives "X &gt; 1". Neither argument may be Nothing, since Trim is called on both.
    ''' </summary>
    Private Function CombineRowFilters(ByVal leftFilter As String, ByVal rightFilter As String) As String
        If leftFilter.Trim().Length = 0 Then Return rightFilter
        If rightFilter.Trim().Length = 0 Then Return leftFilter
        Return "(" & leftFilter & ") AND (" & rightFilter & ")"
    End Function

    ''' <summary>
    ''' Counts and totals the rows of dv that match the follow-up base filter plus extraFilter,
    ''' returning the results through the ByRef parameters. Both are zeroed first, so a missing dv
    ''' leaves 0 and 0.
    ''' </summary>
    Private Sub GetFollowUpSummary(ByVal extraFilter As String, ByRef count As Integer, ByRef total As Decimal)
        Dim oldFilter As String
        count = 0
        total = 0D

        If dv Is Nothing Then Return
        ' The current filter is saved and restored in Finally, so dv ends with the filter it had
        ' even when the temporary one throws.
        oldFilter = dv.RowFilter
        Try
            dv.RowFilter = CombineRowFilters(GetFollowUpBaseFilter(), extraFilter)
            count = dv.Count
            total = GetViewBalanceTotal(dv)
        Catch
            count = 0
            total = 0D
        Finally
            dv.RowFilter = oldFilter
        End Try
    End Sub

    ''' <summary>
    ''' Shows the banner once at least 50 follow-up claims exist. Below that threshold it forces
    ''' cleanup mode off and hides both panels. Either way, LayoutRcmShell runs afterwards, since
    ''' panel visibility may have changed.
    ''' </summary>
    Private Sub UpdateFollowUpCleanupBanner()
        If PnlFollowUpCleanupBanner Is Nothing Then Return
        If dv Is Nothing Then Return

        Dim count As Integer = 0
        Dim total As Decimal = 0D
        ' An empty extra filter counts the whole FOLLOWUP queue.
        GetFollowUpSummary("", count, total)

        If count >= 50 Then
            If LbFollowUpCleanupCount IsNot Nothing Then LbFollowUpCleanupCount.Text = count.ToString() & " claims"
            LbFollowUpCleanupBanner.Text = " need follow-up. Start clearing them now."
            ' The banner stays hidden while cleanup mode is on.
            PnlFollowUpCleanupBanner.Visible = Not IsFollowUpCleanupMode
            ' Each of the four range summaries runs another filter pass over dv, so they are
            ' refreshed only when cleanup mode is on or the options panel is already visible.
            If IsFollowUpCleanupMode OrElse PnlFollowUpCleanupOptions.Visible Then
                UpdateFollowUpRangeSummaries()
            End If
        Else
            ' For example, a count of 49 switches cleanup mode off here even if the user had
            ' entered it.
            IsFollowUpCleanupMode = False
            PnlFollowUpCleanupBanner.Visible = False
            PnlFollowUpCleanupOptions.Visible = False
        End If

        LayoutRcmShell()
    End Sub

    ''' <summary>
    ''' These bounds must match those given to AddFollowUpRangeRow; otherwise a row's summary and
    ''' its View filter would describe different ranges.
    ''' </summary>
    Private Sub UpdateFollowUpRangeSummaries()
        SetFollowUpRangeSummary("0_60", GetFollowUpRangeFilter(0, 60))
        SetFollowUpRangeSummary("60_90", GetFollowUpRangeFilter(60, 90))
        SetFollowUpRangeSummary("90_180", GetFollowUpRangeFilter(90, 180))
        SetFollowUpRangeSummary("180_365", GetFollowUpRangeFilter(180, 366))
    End Sub

    ''' <summary>
    ''' Keys with no registered label are skipped, so this does nothing before the panels are built.
    ''' The "c0" format shows whole currency units in the current culture; for example, 12 claims
    ''' totalling 1234.56 read "12 claims | $1,235" under en-US.
    ''' </summary>
    Private Sub SetFollowUpRangeSummary(ByVal key As String, ByVal rangeFilter As String)
        If Not FollowUpRangeLabels.ContainsKey(key) Then Return
        Dim count As Integer = 0
        Dim total As Decimal = 0D
        GetFollowUpSummary(rangeFilter, count, total)
        FollowUpRangeLabels(key).Text = count.ToString() & " claims | " & total.ToString("c0")
    End Sub

    ''' <summary>
    ''' Sets every column, hidden ones included, to Automatic sorting, overriding the NotSortable
    ''' mode the button and checkbox helpers set.
    ''' </summary>
    Private Sub EnableGridColumnSorting()
        Dim col As DataGridViewColumn
        For Each col In GridClaims.Columns
            col.SortMode = DataGridViewColumnSortMode.Automatic
        Next
    End Sub

End Class
