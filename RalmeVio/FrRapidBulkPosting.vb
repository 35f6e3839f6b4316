' Loads open claims for a chosen payer and workflow into an in-memory staging table, lets the user
' type or bulk-apply payment, patient responsibility and adjustment amounts per visit or per
' procedure, and saves them only when posting is confirmed. LoadOpenBalances queries claims,
' filters them by workflow and fills a DataTable that the grid shows through a DataView. Grid
' edits flow into RecalcRow, which derives the adjustment, remaining balance and next step, and
' into UpdateTotals, which redraws the check totals. Only selected rows of the current mode's kind
' are totalled and posted. PostAll validates, saves records, recalculates each touched claim once
' and reloads.
Imports System.Globalization

Public Class FrRapidBulkPosting
    Inherits bsFormRf

    ''' <summary>
    ''' Column names shared by the DataTable schema and the grid columns' DataPropertyName. Several
    ''' of them (IDPATIENT, IDINSURDET, PNBTYPE2, HASSECONDARY, HASTERTIARY, DOSDISPLAY) are also
    ''' read by name from the query result, and IDPATIENT, IDINSURDET, PNBTYPE2 and IDTRANSACT are
    ''' used as field names when saving. Renaming a constant changes every one of these uses.
    ''' </summary>
    Private Const COL_PATIENT As String = "PATIENT"
    Private Const COL_SELECTED As String = "SELECTED"
    Private Const COL_ACCOUNT As String = "ACCOUNTNO"
    Private Const COL_DOS As String = "DOSDISPLAY"
    Private Const COL_CURBAL As String = "CURBAL"
    Private Const COL_PAYMENT As String = "PAYMENT"
    Private Const COL_PATRESP As String = "PATRESP"
    Private Const COL_ADJUSTMENT As String = "ADJUSTMENT"
    Private Const COL_NEWBAL As String = "NEWBAL"
    Private Const COL_NEXTSTEP As String = "NEXTSTEP"
    ''' <summary>
    ''' The columns from IDPATIENT down live only in the table. They have no grid column because
    ''' ConfigureGridColumns adds only the visible ones and AutoGenerateColumns is off.
    ''' </summary>
    Private Const COL_IDPATIENT As String = "IDPATIENT"
    Private Const COL_IDCLAIM As String = "IDCLAIM"
    Private Const COL_IDINSURDET As String = "IDINSURDET"
    Private Const COL_PNBTYPE2 As String = "PNBTYPE2"
    Private Const COL_HASSECONDARY As String = "HASSECONDARY"
    Private Const COL_HASTERTIARY As String = "HASTERTIARY"
    Private Const COL_ADJMANUAL As String = "ADJMANUAL"
    Private Const COL_IDTRANSACT As String = "IDTRANSACT"
    Private Const COL_ISPROCEDURE As String = "ISPROCEDURE"
    Private Const COL_PARENTCLAIM As String = "PARENTCLAIM"

    ''' <summary>
    ''' Combo item pairing a database id with display text. ToString returns the text, so combo
    ''' boxes show it and SelectedItem.ToString() yields it for the preview, while callers cast
    ''' SelectedItem back to read Id.
    ''' </summary>
    Private Class LookupItem
        Public ReadOnly Id As Integer
        Private ReadOnly display As String

        Public Sub New(idValue As Integer, displayValue As String)
            Id = idValue
            display = displayValue
        End Sub

        Public Overrides Function ToString() As String
            Return display
        End Function
    End Class

    ''' <summary>
    ''' Totals over selected working rows that carry at least one positive amount, built by
    ''' GetPostingSummary for the close prompt, the preview and posting. VisitCount is the number of
    ''' distinct claim ids, while StagedCount is the number of rows. In procedure mode, three staged
    ''' procedures of one claim give StagedCount 3 and VisitCount 1.
    ''' </summary>
    Private Class PostingSummary
        Public CheckAmount As Decimal
        Public Applied As Decimal
        Public Adjusted As Decimal
        Public Remaining As Decimal
        Public StagedCount As Integer
        Public WarningCount As Integer
        Public PatientCount As Integer
        Public VisitCount As Integer
    End Class

    Private ReadOnly grid As New DataGridView()
    Private ReadOnly cmbPayer As New ComboBox()
    Private ReadOnly cmbWorkflowSource As New ComboBox()
    Private ReadOnly cmbTransactionType As New ComboBox()
    Private ReadOnly cmbPaymentType As New ComboBox()
    Private ReadOnly txtCheckNo As New TextBox()
    Private ReadOnly txtCheckAmount As New TextBox()
    Private ReadOnly txtFilter As New TextBox()
    Private ReadOnly dtPaymentDate As New DateTimePicker()
    Private ReadOnly chkAutoAdvance As New CheckBox()
    Private ReadOnly rbVisitLevel As New RadioButton()
    Private ReadOnly rbProcedureLevel As New RadioButton()
    Private ReadOnly lblLoadedCount As New Label()
    Private ReadOnly lblCheckAmount As New Label()
    Private ReadOnly lblApplied As New Label()
    Private ReadOnly lblAdjusted As New Label()
    Private ReadOnly lblRemaining As New Label()
    Private ReadOnly pnlRemaining As New Panel()
    Private ReadOnly lblSession As New Label()
    Private ReadOnly lblFooter As New Label()

    Private ReadOnly btOpenStandard As New Button()
    Private ReadOnly btClearRow As New Button()
    Private ReadOnly btClearAll As New Button()
    Private ReadOnly btPattern As New Button()
    Private ReadOnly btSelectAll As New Button()
    Private ReadOnly btClearSelection As New Button()
    Private ReadOnly btPreview As New Button()
    Private ReadOnly btPostAll As New Button()

    ''' <summary>
    ''' table holds every loaded row, and view is the filtered window the grid is bound to. Rows
    ''' hidden by the filter stay in table, and totals and posting iterate table.Rows, so hidden
    ''' rows still count.
    ''' </summary>
    Private table As DataTable
    Private view As DataView
    ''' <summary>
    ''' Amounts of the last row whose entry fit within its balance, written by RecalcRow.
    ''' </summary>
    Private lastPatternPayment As Decimal = 0
    Private lastPatternPatientResponsibility As Decimal = 0
    Private lastPatternAdjustment As Decimal = 0
    ''' <summary>
    ''' Grid row indices, meaning positions in the filtered view rather than table positions; -1
    ''' means none. lastSelectionAnchorRow is the last row selected by a click or edit.
    ''' shiftSelectionAnchorRow holds that anchor from a shift mouse-down until the range is
    ''' applied.
    ''' </summary>
    Private lastSelectionAnchorRow As Integer = -1
    Private shiftSelectionAnchorRow As Integer = -1
    ''' <summary>
    ''' True while a loop sets many selection flags, so any CellValueChanged raised during the loop
    ''' leaves lastSelectionAnchorRow alone.
    ''' </summary>
    Private suppressSelectionUpdate As Boolean = False
    ''' <summary>
    ''' Cached id of the write-off adjustment type. It is only trusted once
    ''' GetContractualWriteOffPayTypeId has stored a positive id.
    ''' </summary>
    Private contractualWriteOffPayTypeId As Integer = -1
    ''' <summary>
    ''' Set while LoadOpenBalances fills the table, so GridCellValueChanged ignores changes made by
    ''' loading.
    ''' </summary>
    Private isLoading As Boolean = False

    Public Sub New()
        Me.Text = "Rapid Bulk Posting"
        Me.MinimumSize = New Size(1120, 580)
        Me.Size = New Size(1280, 700)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.BackColor = Color.FromArgb(247, 249, 252)
        Me.Font = New Font("Segoe UI", 9.0F, FontStyle.Regular)

        ' The order matters. BuildUi wires HeaderChanged to the payer combo, ResetStagingTable
        ' creates and binds an empty table and view, and then LoadLookups selects the first payer.
        ' That selection raises the first LoadOpenBalances. If no payer exists, the grid still has
        ' a bound empty table.
        BuildUi()
        ResetStagingTable()
        LoadLookups()
    End Sub


    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' The base call runs first, so a close already cancelled elsewhere is respected and no
        ' prompt appears for it.
        MyBase.OnFormClosing(e)
        If e.Cancel Then Return

        If Not ConfirmCloseWithStagedWork() Then
            e.Cancel = True
        End If
    End Sub

    Private Function ConfirmCloseWithStagedWork() As Boolean
        ' Pending cell edits are committed first so an amount still being typed counts as staged.
        ' If the grid rejects the value, the close is cancelled.
        If Not CommitCurrentGridEdit() Then Return False

        Dim summary = GetPostingSummary()
        ' Only rows with a positive amount count here, so rows that are merely selected close
        ' without a prompt.
        If summary.StagedCount = 0 Then Return True

        Return MessageBox.Show(
            "You have " & summary.StagedCount.ToString(CultureInfo.InvariantCulture) & " " & Pluralize(summary.StagedCount, "claim", "claims") & " staged." & Environment.NewLine & Environment.NewLine &
            "Closing Rapid Bulk Posting will discard the staged payments and adjustments." & Environment.NewLine & Environment.NewLine &
            "Are you sure you want to exit?",
            "Exit Rapid Bulk Posting?",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Warning) = DialogResult.Yes
    End Function

    Private Sub BuildUi()
        Dim primaryColor = Color.FromArgb(0, 120, 215)
        Dim textColor = Color.FromArgb(20, 36, 56)
        Dim mutedColor = Color.FromArgb(112, 127, 149)

        Dim header As New Panel()
        ' Docking is resolved by z-order. BringToFront on the filter bar and later on the grid
        ' makes each dock after the panels added before it. As a result the filter bar sits under
        ' the header beside the totals panel, and the Fill grid takes whatever space remains.
        header.Dock = DockStyle.Top
        header.Height = 206
        header.BackColor = Color.White
        Me.Controls.Add(header)

        Dim title As New Label()
        title.Text = "Rapid Bulk Posting"
        title.Font = New Font("Segoe UI", 14.0F, FontStyle.Bold)
        title.ForeColor = textColor
        title.AutoSize = True
        title.Location = New Point(16, 10)
        header.Controls.Add(title)

        Dim subtitle As New Label()
        subtitle.Text = "Quickly post payments and adjustments across multiple visits and multiple patients."
        subtitle.ForeColor = mutedColor
        subtitle.SetBounds(16, 46, 600, 20)
        header.Controls.Add(subtitle)

        AddHeaderLabel(header, "WORKFLOW", 16, 82)
        cmbWorkflowSource.DropDownStyle = ComboBoxStyle.DropDownList
        cmbWorkflowSource.Items.Add("Primary Insurance")
        cmbWorkflowSource.Items.Add("Secondary Insurance")
        cmbWorkflowSource.Items.Add("Tertiary Insurance")
        cmbWorkflowSource.Items.Add("Patient Payments")
        cmbWorkflowSource.Items.Add("Attorney")
        cmbWorkflowSource.Items.Add("Workers' Comp")
        cmbWorkflowSource.Items.Add("All Open Balances")
        ' SelectedIndex is set before the handler is attached, so building the UI does not start a
        ' load.
        cmbWorkflowSource.SelectedIndex = 0
        cmbWorkflowSource.SetBounds(16, 102, 210, 28)
        AddHandler cmbWorkflowSource.SelectedIndexChanged, AddressOf HeaderChanged
        header.Controls.Add(cmbWorkflowSource)

        AddHeaderLabel(header, "PAYER", 244, 82)
        ' DropDown style with list autocomplete lets the user type to find a payer. Loads happen
        ' through SelectedIndexChanged, and LoadOpenBalances reads SelectedItem, so typed text
        ' with no selected item loads nothing.
        cmbPayer.DropDownStyle = ComboBoxStyle.DropDown
        cmbPayer.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        cmbPayer.AutoCompleteSource = AutoCompleteSource.ListItems
        cmbPayer.SetBounds(244, 102, 330, 28)
        AddHandler cmbPayer.SelectedIndexChanged, AddressOf HeaderChanged
        header.Controls.Add(cmbPayer)

        AddHeaderLabel(header, "TRANSACTION TYPE", 592, 82)
        cmbTransactionType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTransactionType.SetBounds(592, 102, 175, 28)
        cmbTransactionType.Items.Add(New LookupItem(Main.CN_PAYMENT_1, "Payment"))
        cmbTransactionType.Items.Add(New LookupItem(Main.CN_ADJUSTMENTS_3, "Adjustment"))
        cmbTransactionType.SelectedIndex = 0
        header.Controls.Add(cmbTransactionType)

        AddHeaderLabel(header, "POSTING MODE", 786, 82)
        Dim modePanel As New Panel()
        modePanel.BorderStyle = BorderStyle.FixedSingle
        modePanel.BackColor = Color.FromArgb(246, 248, 251)
        modePanel.SetBounds(786, 102, 236, 28)

        rbVisitLevel.Text = "Visit-Level"
        rbVisitLevel.Checked = True
        rbVisitLevel.SetBounds(8, 2, 96, 23)
        rbProcedureLevel.Text = "Procedure-Level"
        rbProcedureLevel.SetBounds(112, 2, 116, 23)
        ' Only rbVisitLevel's CheckedChanged is wired. Both buttons share modePanel, so checking
        ' either one flips rbVisitLevel, and each mode switch raises the event once and reloads.
        AddHandler rbVisitLevel.CheckedChanged, AddressOf PostingModeChanged
        modePanel.Controls.Add(rbVisitLevel)
        modePanel.Controls.Add(rbProcedureLevel)
        header.Controls.Add(modePanel)

        ' Read by ProcessCmdKey and GridKeyDown to decide whether Enter moves to the next amount
        ' cell.
        chkAutoAdvance.Text = "Auto-advance after Enter"
        chkAutoAdvance.Checked = True
        chkAutoAdvance.ForeColor = Color.FromArgb(73, 88, 112)
        chkAutoAdvance.SetBounds(790, 132, 205, 22)
        header.Controls.Add(chkAutoAdvance)

        AddHeaderLabel(header, "PAYMENT TYPE", 16, 148)
        cmbPaymentType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbPaymentType.SetBounds(16, 168, 150, 28)
        ' The selected item's Id is written as the payment method of every record posted in a run.
        cmbPaymentType.Items.Add(New LookupItem(Main.CN_CHECK_2, "Check"))
        cmbPaymentType.Items.Add(New LookupItem(Main.CN_EFT_4, "EFT"))
        cmbPaymentType.Items.Add(New LookupItem(Main.CN_CASH_1, "Cash"))
        cmbPaymentType.Items.Add(New LookupItem(Main.CN_CREDITCARD_3, "Credit Card"))
        cmbPaymentType.SelectedIndex = 0
        header.Controls.Add(cmbPaymentType)

        AddHeaderLabel(header, "CHECK NUMBER / EFT #", 184, 148)
        txtCheckNo.SetBounds(184, 168, 250, 28)
        header.Controls.Add(txtCheckNo)

        AddHeaderLabel(header, "PAYMENT DATE", 456, 148)
        dtPaymentDate.Format = DateTimePickerFormat.Short
        dtPaymentDate.SetBounds(456, 168, 150, 28)
        header.Controls.Add(dtPaymentDate)

        Dim staged As New Label()
        staged.Text = "  Changes are staged - nothing posts until Post All Payments is clicked."
        staged.ForeColor = Color.FromArgb(0, 105, 52)
        staged.BackColor = Color.FromArgb(235, 252, 242)
        staged.BorderStyle = BorderStyle.FixedSingle
        staged.TextAlign = ContentAlignment.MiddleLeft
        staged.SetBounds(608, 165, 470, 34)
        header.Controls.Add(staged)

        Dim sideTotals As New Panel()
        sideTotals.Dock = DockStyle.Right
        sideTotals.Width = 235
        sideTotals.BackColor = Color.White
        sideTotals.Padding = New Padding(14, 14, 14, 14)
        Me.Controls.Add(sideTotals)

        Dim totalsTitle = SideTitle("CHECK TOTALS")
        totalsTitle.Top = 16
        sideTotals.Controls.Add(totalsTitle)

        Dim labelAmount As New Label()
        labelAmount.Text = "CHECK AMOUNT"
        labelAmount.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
        labelAmount.ForeColor = Color.FromArgb(54, 93, 153)
        labelAmount.SetBounds(14, 42, 205, 18)
        sideTotals.Controls.Add(labelAmount)

        txtCheckAmount.TextAlign = HorizontalAlignment.Right
        txtCheckAmount.Font = New Font("Segoe UI", 12.0F, FontStyle.Bold)
        txtCheckAmount.ForeColor = Color.FromArgb(20, 36, 56)
        txtCheckAmount.SetBounds(14, 62, 205, 30)
        ' Editing the check amount only recalculates the totals panel; rows are untouched.
        AddHandler txtCheckAmount.TextChanged, AddressOf AmountChanged
        sideTotals.Controls.Add(txtCheckAmount)

        lblApplied.SetBounds(14, 110, 205, 22)
        lblAdjusted.SetBounds(14, 138, 205, 22)
        sideTotals.Controls.Add(lblApplied)
        sideTotals.Controls.Add(lblAdjusted)

        pnlRemaining.Name = "RemainingBox"
        pnlRemaining.BackColor = Color.FromArgb(232, 243, 255)
        pnlRemaining.BorderStyle = BorderStyle.FixedSingle
        pnlRemaining.SetBounds(14, 172, 205, 96)
        sideTotals.Controls.Add(pnlRemaining)

        Dim remainingTitle As New Label()
        remainingTitle.Text = "REMAINING"
        remainingTitle.ForeColor = Color.FromArgb(54, 93, 153)
        remainingTitle.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
        remainingTitle.SetBounds(12, 10, 150, 16)
        pnlRemaining.Controls.Add(remainingTitle)

        lblRemaining.Font = New Font("Segoe UI", 20.0F, FontStyle.Bold)
        lblRemaining.ForeColor = Color.FromArgb(30, 93, 170)
        lblRemaining.TextAlign = ContentAlignment.MiddleLeft
        lblRemaining.SetBounds(12, 30, 180, 38)
        pnlRemaining.Controls.Add(lblRemaining)

        lblSession.ForeColor = mutedColor
        lblSession.Font = New Font("Consolas", 8.2F, FontStyle.Regular)
        lblSession.SetBounds(14, 290, 205, 90)
        sideTotals.Controls.Add(lblSession)

        Dim keyboardTitle = SideTitle("KEYBOARD")
        keyboardTitle.Top = 400
        sideTotals.Controls.Add(keyboardTitle)

        Dim keyboard As New Label()
        keyboard.ForeColor = mutedColor
        keyboard.Text = "Tab = next field" & Environment.NewLine &
                        "Enter = confirm/advance" & Environment.NewLine &
                        "Esc = clear field" & Environment.NewLine &
                        "F5 = preview posting" & Environment.NewLine &
                        "F9 = post all payments"
        keyboard.SetBounds(14, 426, 205, 100)
        sideTotals.Controls.Add(keyboard)

        Dim leftFilterPanel As New Panel()
        leftFilterPanel.Dock = DockStyle.Top
        leftFilterPanel.Height = 36
        leftFilterPanel.BackColor = Color.FromArgb(246, 248, 251)
        Me.Controls.Add(leftFilterPanel)
        leftFilterPanel.BringToFront()

        Dim openLabel As New Label()
        openLabel.Text = "OPEN CLAIMS"
        openLabel.Font = New Font("Segoe UI", 8.5F, FontStyle.Bold)
        openLabel.ForeColor = Color.FromArgb(73, 88, 112)
        openLabel.SetBounds(14, 10, 120, 18)
        leftFilterPanel.Controls.Add(openLabel)

        txtFilter.SetBounds(140, 6, 230, 24)
        txtFilter.ForeColor = mutedColor
        AddHandler txtFilter.TextChanged, AddressOf FilterChanged
        leftFilterPanel.Controls.Add(txtFilter)

        Dim tipLabel As New Label()
        tipLabel.Text = "Double-click any row for full P&A detail"
        tipLabel.ForeColor = Color.FromArgb(169, 177, 190)
        tipLabel.Font = New Font("Segoe UI", 8.0F, FontStyle.Italic)
        tipLabel.SetBounds(382, 10, 260, 18)
        leftFilterPanel.Controls.Add(tipLabel)

        lblLoadedCount.TextAlign = ContentAlignment.MiddleRight
        lblLoadedCount.ForeColor = mutedColor
        lblLoadedCount.SetBounds(770, 10, 220, 18)
        leftFilterPanel.Controls.Add(lblLoadedCount)

        ' AddTipIcon may return Nothing, hence the check. Its position is computed from the panel
        ' width at build time, so the right anchor keeps it at the right edge as the bar resizes.
        Dim gridTipLabel = WorkflowTipHelper.AddTipIcon(
            leftFilterPanel,
            "TipRapidBulkPosting",
            New Point(leftFilterPanel.Width - 29, 8),
            "• Select the records you want to work with. Tabbing through payments will skip unselected rows and move only through the selected records.",
            Nothing)
        If gridTipLabel IsNot Nothing Then
            gridTipLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        End If

        Dim footer As New Panel()
        footer.Dock = DockStyle.Bottom
        footer.Height = 56
        footer.BackColor = Color.White
        Me.Controls.Add(footer)

        btOpenStandard.Text = "Open Standard Payments"
        btOpenStandard.SetBounds(208, 14, 170, 30)
        AddHandler btOpenStandard.Click, AddressOf OpenStandardPaymentsClicked
        footer.Controls.Add(btOpenStandard)

        btClearRow.Text = "Clear Row"
        btClearRow.SetBounds(386, 14, 86, 30)
        AddHandler btClearRow.Click, AddressOf ClearRowClicked
        footer.Controls.Add(btClearRow)

        btClearAll.Text = "Clear Values"
        btClearAll.ForeColor = Color.FromArgb(196, 25, 36)
        btClearAll.SetBounds(480, 14, 92, 30)
        AddHandler btClearAll.Click, AddressOf ClearAllClicked
        footer.Controls.Add(btClearAll)

        btPattern.Text = "Bulk Payments"
        btPattern.ForeColor = primaryColor
        btPattern.SetBounds(580, 14, 120, 30)
        AddHandler btPattern.Click, AddressOf BulkPaymentsClicked
        footer.Controls.Add(btPattern)

        btSelectAll.Text = "Select All"
        btSelectAll.SetBounds(16, 14, 86, 30)
        AddHandler btSelectAll.Click, AddressOf SelectAllClicked
        footer.Controls.Add(btSelectAll)

        btClearSelection.Text = "Clear All"
        btClearSelection.SetBounds(110, 14, 86, 30)
        AddHandler btClearSelection.Click, AddressOf ClearSelectionClicked
        footer.Controls.Add(btClearSelection)

        lblFooter.ForeColor = mutedColor
        lblFooter.TextAlign = ContentAlignment.MiddleCenter
        lblFooter.SetBounds(720, 14, 230, 30)
        footer.Controls.Add(lblFooter)

        btPreview.Text = "Preview Posting"
        btPreview.SetBounds(970, 14, 130, 30)
        AddHandler btPreview.Click, AddressOf PreviewClicked
        footer.Controls.Add(btPreview)

        btPostAll.Text = "Post All Payments"
        btPostAll.BackColor = primaryColor
        btPostAll.ForeColor = Color.White
        btPostAll.FlatStyle = FlatStyle.Flat
        btPostAll.SetBounds(1110, 14, 150, 30)
        AddHandler btPostAll.Click, AddressOf PostAllClicked
        footer.Controls.Add(btPostAll)

        grid.Dock = DockStyle.Fill
        grid.BackgroundColor = Color.White
        grid.BorderStyle = BorderStyle.None
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        ' With AutoGenerateColumns off, the hidden id and flag columns of the table stay out of
        ' the grid. MultiSelect is off because the check box column, not grid selection, marks the
        ' rows to work on.
        grid.AutoGenerateColumns = False
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.MultiSelect = False
        grid.RowHeadersVisible = False
        grid.EnableHeadersVisualStyles = False
        grid.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(241, 244, 248)
        grid.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(91, 107, 132)
        grid.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
        grid.ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(241, 244, 248)
        grid.ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.FromArgb(20, 36, 56)
        grid.DefaultCellStyle.SelectionBackColor = Color.FromArgb(219, 236, 255)
        grid.DefaultCellStyle.SelectionForeColor = Color.Black
        grid.RowTemplate.Height = 32
        ' Value changes drive recalculation. Dirty-state commits make check box toggles take
        ' effect at once. Mouse-down and click together implement shift-range selection, and
        ' DataError suppresses conversion exceptions.
        AddHandler grid.CellValueChanged, AddressOf GridCellValueChanged
        AddHandler grid.CurrentCellDirtyStateChanged, AddressOf GridDirtyStateChanged
        AddHandler grid.CellFormatting, AddressOf GridCellFormatting
        AddHandler grid.CellBeginEdit, AddressOf GridCellBeginEdit
        AddHandler grid.CellMouseDown, AddressOf GridCellMouseDown
        AddHandler grid.CellClick, AddressOf GridCellClick
        AddHandler grid.CellDoubleClick, AddressOf GridCellDoubleClick
        AddHandler grid.KeyDown, AddressOf GridKeyDown
        AddHandler grid.DataError, AddressOf GridDataError
        Me.Controls.Add(grid)
        grid.BringToFront()

        ConfigureGridColumns()
    End Sub

    Private Sub AddHeaderLabel(parent As Control, text As String, x As Integer, y As Integer)
        Dim label As New Label()
        label.Text = text
        label.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
        label.ForeColor = Color.FromArgb(70, 86, 112)
        label.BackColor = Color.White
        label.TextAlign = ContentAlignment.MiddleLeft
        label.SetBounds(x, y, 240, 16)
        parent.Controls.Add(label)
        ' Labels are 240 wide, which is wider than the gap to the next label. BringToFront keeps
        ' each newly added label drawn above the earlier one it overlaps.
        label.BringToFront()
    End Sub

    Private Function SideTitle(text As String) As Label
        Dim label As New Label() With {
            .Text = text,
            .Font = New Font("Segoe UI", 8.0F, FontStyle.Bold),
            .ForeColor = Color.FromArgb(119, 132, 155)
        }
        label.SetBounds(14, 0, 205, 18)
        Return label
    End Function

    Private Sub ConfigureGridColumns()
        ' Columns are cleared first, so calling this again rebuilds them instead of adding
        ' duplicates. The check box column comes first with an empty header.
        grid.Columns.Clear()

        Dim selected As New DataGridViewCheckBoxColumn()
        selected.Name = COL_SELECTED
        selected.DataPropertyName = COL_SELECTED
        selected.HeaderText = ""
        selected.Width = 34
        grid.Columns.Add(selected)

        AddTextColumn(COL_PATIENT, "Patient", 220, True)
        AddTextColumn(COL_ACCOUNT, "Account #", 92, True)
        AddTextColumn(COL_DOS, "DOS", 92, True)
        ' Money columns render with "C2", the current culture's currency format with two decimals.
        ' Current and Remaining Balance are read-only because loading sets the first and RecalcRow
        ' computes the second.
        AddMoneyColumn(COL_CURBAL, "Current Balance", 120, True)
        AddMoneyColumn(COL_PAYMENT, "Payment", 120, False)
        AddMoneyColumn(COL_PATRESP, "Patient Responsibility", 150, False)
        AddMoneyColumn(COL_ADJUSTMENT, "Adjustment", 120, False)
        AddMoneyColumn(COL_NEWBAL, "Remaining Balance", 130, True)
        AddTextColumn(COL_NEXTSTEP, "Next Step", 100, True)
    End Sub

    Private Sub AddTextColumn(name As String, header As String, width As Integer, readOnlyCol As Boolean)
        Dim column As New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = name
        column.HeaderText = header
        column.Width = width
        column.ReadOnly = readOnlyCol
        grid.Columns.Add(column)
    End Sub

    Private Sub AddMoneyColumn(name As String, header As String, width As Integer, readOnlyCol As Boolean)
        Dim column As New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = name
        column.HeaderText = header
        column.Width = width
        column.ReadOnly = readOnlyCol
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        column.DefaultCellStyle.Format = "C2"
        grid.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' Fills the payer combo from INSUR ordered by name. Selecting index 0 at the end raises
    ''' SelectedIndexChanged, which loads open balances for that payer. With no rows, the combo
    ''' stays empty and LoadOpenBalances returns at its first check.
    ''' </summary>
    Private Sub LoadLookups()
        cmbPayer.Items.Clear()

        Dim insur = Main.DM.GetData("SELECT ID, TRIM(CODE) AS CODE, TRIM(NAME) AS NAME FROM INSUR ORDER BY NAME")
        If insur IsNot Nothing Then
            For Each rw As DataRowView In insur
                cmbPayer.Items.Add(New LookupItem(CInt(rw("ID")), FormatPayerName(rw)))
            Next
        End If

        If cmbPayer.Items.Count > 0 Then cmbPayer.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns "CODE - NAME" when both parts are present, otherwise whichever part is non-empty.
    ''' For example, code "P01" with name "Blue Plan" gives "P01 - Blue Plan", and an empty code
    ''' gives "Blue Plan".
    ''' </summary>
    Private Function FormatPayerName(rw As DataRowView) As String
        Dim payerCode = CStr(rw("CODE")).Trim()
        Dim payerName = CStr(rw("NAME")).Trim()

        If payerCode.Length > 0 AndAlso payerName.Length > 0 Then
            Return payerCode & " - " & payerName
        End If

        If payerName.Length > 0 Then Return payerName
        Return payerCode
    End Function

    ''' <summary>
    ''' Replaces table and view with a fresh empty schema. Passing bindGrid False lets
    ''' LoadOpenBalances fill the new table while the grid keeps showing the old view, then bind
    ''' once at the end. UpdateTotals runs against the new empty table, so the totals reset
    ''' immediately.
    ''' </summary>
    Private Sub ResetStagingTable(Optional bindGrid As Boolean = True)
        table = New DataTable()
        table.Columns.Add(COL_SELECTED, GetType(Boolean))
        table.Columns.Add(COL_PATIENT, GetType(String))
        table.Columns.Add(COL_ACCOUNT, GetType(String))
        table.Columns.Add(COL_DOS, GetType(String))
        table.Columns.Add(COL_CURBAL, GetType(Decimal))
        table.Columns.Add(COL_PAYMENT, GetType(Decimal))
        table.Columns.Add(COL_PATRESP, GetType(Decimal))
        table.Columns.Add(COL_ADJUSTMENT, GetType(Decimal))
        table.Columns.Add(COL_NEWBAL, GetType(Decimal))
        table.Columns.Add(COL_NEXTSTEP, GetType(String))
        table.Columns.Add(COL_IDPATIENT, GetType(Integer))
        table.Columns.Add(COL_IDCLAIM, GetType(Integer))
        table.Columns.Add(COL_IDINSURDET, GetType(Integer))
        table.Columns.Add(COL_PNBTYPE2, GetType(Integer))
        ' HASSECONDARY and HASTERTIARY feed HasAdditionalInsurance and GetNextStep. ADJMANUAL
        ' marks a typed adjustment that RecalcRow must not overwrite.
        table.Columns.Add(COL_HASSECONDARY, GetType(Boolean))
        table.Columns.Add(COL_HASTERTIARY, GetType(Boolean))
        table.Columns.Add(COL_ADJMANUAL, GetType(Boolean))
        ' IDTRANSACT is 0 on visit rows and holds the transaction id on procedure rows.
        ' PARENTCLAIM holds the claim id on both kinds.
        table.Columns.Add(COL_IDTRANSACT, GetType(Integer))
        table.Columns.Add(COL_ISPROCEDURE, GetType(Boolean))
        table.Columns.Add(COL_PARENTCLAIM, GetType(Integer))
        view = New DataView(table)
        If bindGrid Then
            grid.DataSource = view
        End If
        UpdateTotals()
    End Sub

    Private Sub HeaderChanged(sender As Object, e As EventArgs)
        ' Reloads on a payer or workflow change, discarding any staged amounts without a prompt.
        LoadOpenBalances()
    End Sub

    Private Sub PostingModeChanged(sender As Object, e As EventArgs)
        If rbVisitLevel.Checked OrElse rbProcedureLevel.Checked Then
            LoadOpenBalances()
        End If
    End Sub

    Private Sub LoadOpenBalances()
        ' Without a selected payer there is nothing to query, and the current table stays as it
        ' is.
        If cmbPayer.SelectedItem Is Nothing Then Return

        ' Disables the grid and pumps messages once so the wait state shows before the long query
        ' starts.
        BeginOpenBalanceLoad()
        Try
            isLoading = True
            ' table now points to a new empty table. loadTable keeps this call's own reference, so
            ' the loop can tell whether another reload replaced table while messages were pumped.
            ResetStagingTable(False)
            Dim loadTable = table

            Dim idPayer = DirectCast(cmbPayer.SelectedItem, LookupItem).Id
            Dim workflowWhere = BuildWorkflowWhere(idPayer)

            ' The CASE assigns the payer role of the claim's current insurance, and the first
            ' matching WHEN wins. It tests the primary, secondary and tertiary slots against the
            ' chosen payer, then no insurance (patient), and otherwise independent. A null DOS, or
            ' the date the IF tests, shows as "Not available". Rows need a positive balance and
            ' PAID 0. At most 1000 rows return, and workflow eligibility may drop more of them.
            Dim sql = "SELECT C.ID, " &
                      "C.IDPATIENT, " &
                      "IFNULL(C.IDINSURDET,0) AS IDINSURDET, " &
                      "CASE " &
                      "WHEN IFNULL(C.IDINSURDET,0) = IFNULL(C.IDINSURPRI,0) AND IFNULL(IPRI.IDINSUR,0) = " & idPayer.ToString(CultureInfo.InvariantCulture) & " THEN " & Main.CN_PRIMARY_1.ToString(CultureInfo.InvariantCulture) & " " &
                      "WHEN IFNULL(C.IDINSURDET,0) = IFNULL(C.IDINSURSEC,0) AND IFNULL(ISEC.IDINSUR,0) = " & idPayer.ToString(CultureInfo.InvariantCulture) & " THEN " & Main.CN_SECONDARY_2.ToString(CultureInfo.InvariantCulture) & " " &
                      "WHEN IFNULL(C.IDINSURDET,0) = IFNULL(C.IDINSURTER,0) AND IFNULL(ITER.IDINSUR,0) = " & idPayer.ToString(CultureInfo.InvariantCulture) & " THEN " & Main.CN_TERTIARY_6.ToString(CultureInfo.InvariantCulture) & " " &
                      "WHEN IFNULL(C.IDINSURDET,0) = 0 THEN " & Main.CN_PATIENT_3.ToString(CultureInfo.InvariantCulture) & " " &
                      "ELSE " & Main.CN_INDEPENDENT_7.ToString(CultureInfo.InvariantCulture) & " END AS PNBTYPE2, " &
                      "IF(IFNULL(C.IDINSURSEC,0) > 0, 1, 0) AS HASSECONDARY, " &
                      "IF(IFNULL(C.IDINSURTER,0) > 0, 1, 0) AS HASTERTIARY, " &
                      "IFNULL(TRIM(P1.PAN),'') AS PAN, " &
                      "IFNULL(TRIM(P1.LASTNAME),'') AS LASTNAME, " &
                      "IFNULL(TRIM(P1.FIRSTNAME),'') AS FIRSTNAME, " &
                      "IF(C.DOS IS NULL OR C.DOS = '1899-12-30', 'Not available', DATE_FORMAT(C.DOS, '%m/%d/%Y')) AS DOSDISPLAY, " &
                      "IFNULL(C.BALANCE,0) AS BALANCE " &
                      "FROM CLAIMS C " &
                      "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
                      "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
                      "LEFT JOIN INSURDETAILS IPRI ON IPRI.ID = C.IDINSURPRI " &
                      "LEFT JOIN INSURDETAILS ISEC ON ISEC.ID = C.IDINSURSEC " &
                      "LEFT JOIN INSURDETAILS ITER ON ITER.ID = C.IDINSURTER " &
                      "WHERE IFNULL(C.BALANCE,0) > 0 AND IFNULL(C.PAID,0) = 0 " & workflowWhere &
                      "ORDER BY P1.LASTNAME, P1.FIRSTNAME, C.DOS LIMIT 1000"

            Dim dv = Main.DM.GetData(sql)
            ' A null result still binds the new empty table, so the previous payer's claims
            ' disappear. The outer Finally still runs.
            If dv Is Nothing Then
                view = New DataView(table)
                grid.DataSource = view
                Return
            End If

            ' BeginLoadData suspends notifications during the bulk add. EndLoadData runs on
            ' loadTable in the Finally, even when the loop returns early.
            table.BeginLoadData()
            Try
                For i = 0 To dv.Count - 1
                    Dim rw = dv(i)
                    ' Every 100 rows the counter label updates and messages are pumped to keep the
                    ' window responsive. With 450 rows, for example, this happens at i = 100, 200,
                    ' 300 and 400.
                    If i > 0 AndAlso i Mod 100 = 0 Then
                        lblLoadedCount.Text = "Loading " & i.ToString(CultureInfo.InvariantCulture) & " of " & dv.Count.ToString(CultureInfo.InvariantCulture) & "..."
                        Application.DoEvents()
                        ' A reload started while messages were pumped has already built and bound
                        ' its own table, so this load stops here.
                        If table IsNot loadTable Then Return
                    End If

                    ' Each claim costs a patient-portion lookup here, plus a transaction query per
                    ' claim in procedure mode.
                    Dim patientOnlyBalance = IsPatientOnlyBalance(CInt(rw("ID")), CInt(rw(COL_IDPATIENT)), SafeDec(rw("BALANCE")))
                    If Not IsWorkflowEligible(patientOnlyBalance) Then Continue For

                    Dim pnbType2 = CInt(rw(COL_PNBTYPE2))
                    ' A claim whose whole balance is patient portion is treated as patient-owed,
                    ' whatever slot the SQL matched. This changes the next step shown and the
                    ' payer role saved with its posted records.
                    If patientOnlyBalance Then pnbType2 = Main.CN_PATIENT_3

                    AddVisitRow(rw, pnbType2)
                    ' In procedure mode each visit row is followed by its procedure rows. The
                    ' visit row stays as a read-only header, because IsWorkingRow then accepts
                    ' only procedure rows.
                    If rbProcedureLevel.Checked Then
                        AddProcedureRows(CInt(rw("ID")), CInt(rw(COL_IDPATIENT)), CStr(rw("PAN")).Trim(), CInt(rw(COL_IDINSURDET)), pnbType2, CBool(rw(COL_HASSECONDARY)), CBool(rw(COL_HASTERTIARY)))
                    End If
                Next
            Finally
                loadTable.EndLoadData()
            End Try

            ' Binding happens once, after the fill. On the early return it is skipped, leaving the
            ' newer load's binding in place.
            view = New DataView(table)
            grid.DataSource = view
        Finally
            ' Runs even on an early return or a failure. It clears isLoading, reapplies the
            ' current filter text to whichever view is bound, refreshes the totals and re-enables
            ' the grid.
            isLoading = False
            ApplyFilter()
            UpdateTotals()
            EndOpenBalanceLoad()
        End Try
    End Sub

    Private Sub BeginOpenBalanceLoad()
        ' UseWaitCursor and the disabled grid block input during the load. Refresh plus DoEvents
        ' paint the label before the query blocks the UI thread.
        UseWaitCursor = True
        grid.Enabled = False
        lblLoadedCount.Text = "Loading open claims..."
        lblLoadedCount.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub EndOpenBalanceLoad()
        grid.Enabled = True
        UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Returns the fragment appended to the WHERE clause, chosen by matching the combo's item text
    ''' exactly. It uses the join aliases from LoadOpenBalances. Insurance workflows require the
    ''' claim's current insurance to be that slot, with the slot's payer equal to the chosen one.
    ''' Attorney ignores the payer. All Open Balances and any unknown text fall to Case Else, which
    ''' accepts the payer on any slot.
    ''' </summary>
    Private Function BuildWorkflowWhere(payerId As Integer) As String
        Dim payerText = payerId.ToString(CultureInfo.InvariantCulture)
        Dim workflow = If(cmbWorkflowSource.SelectedItem Is Nothing, "Primary Insurance", cmbWorkflowSource.SelectedItem.ToString())

        Select Case workflow
            Case "Primary Insurance"
                Return "AND IFNULL(C.IDINSURDET,0) = IFNULL(C.IDINSURPRI,0) AND IFNULL(IPRI.IDINSUR,0) = " & payerText & " "
            Case "Secondary Insurance"
                Return "AND IFNULL(C.IDINSURDET,0) = IFNULL(C.IDINSURSEC,0) AND IFNULL(ISEC.IDINSUR,0) = " & payerText & " "
            Case "Tertiary Insurance"
                Return "AND IFNULL(C.IDINSURDET,0) = IFNULL(C.IDINSURTER,0) AND IFNULL(ITER.IDINSUR,0) = " & payerText & " "
            Case "Patient Payments"
                ' Patient Payments also takes claims with no current insurance. IsWorkflowEligible
                ' then keeps only those whose balance is entirely patient portion.
                Return "AND (IFNULL(C.IDINSURDET,0) = 0 OR IFNULL(IDET.IDINSUR,0) = " & payerText & " OR IFNULL(IPRI.IDINSUR,0) = " & payerText & " OR IFNULL(ISEC.IDINSUR,0) = " & payerText & " OR IFNULL(ITER.IDINSUR,0) = " & payerText & " OR IFNULL(C.IDINSUR,0) = " & payerText & ") "
            Case "Attorney"
                Return "AND IFNULL(C.ISLAWBILL,0) <> 0 "
            Case "Workers' Comp"
                Return "AND (IFNULL(IDET.IDINSUR,0) = " & payerText & " OR IFNULL(C.IDINSUR,0) = " & payerText & ") "
            Case Else
                Return "AND (IFNULL(IDET.IDINSUR,0) = " & payerText & " OR IFNULL(IPRI.IDINSUR,0) = " & payerText & " OR IFNULL(ISEC.IDINSUR,0) = " & payerText & " OR IFNULL(ITER.IDINSUR,0) = " & payerText & " OR IFNULL(C.IDINSUR,0) = " & payerText & ") "
        End Select
    End Function

    ''' <summary>
    ''' Applied row by row after the SQL filter. Attorney, Workers' Comp and All Open Balances
    ''' accept both patient-only and insurance balances.
    ''' </summary>
    Private Function IsWorkflowEligible(patientOnlyBalance As Boolean) As Boolean
        Dim workflow = If(cmbWorkflowSource.SelectedItem Is Nothing, "Primary Insurance", cmbWorkflowSource.SelectedItem.ToString())

        Select Case workflow
            Case "Primary Insurance", "Secondary Insurance", "Tertiary Insurance"
                ' Insurance workflows start with insurance responsibility. Claims where only the
                ' patient portion remains belong in Patient Payments until the balance moves there.
                Return Not patientOnlyBalance
            Case "Patient Payments"
                Return patientOnlyBalance
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' A claim is patient-only when its patient portion is positive and equals the balance after
    ''' rounding both to two decimals. A balance of 45.00 with a portion of 45.00 qualifies; with a
    ''' portion of 20.00 it does not. A zero or negative balance returns False without a lookup.
    ''' </summary>
    Private Function IsPatientOnlyBalance(idClaim As Integer, idPatient As Integer, balance As Decimal) As Boolean
        If balance <= 0D Then Return False

        Dim patientPortion = Main.DM.GetClaimPatPortion(idClaim, idPatient)
        Return patientPortion > 0D AndAlso Math.Round(balance, 2) = Math.Round(patientPortion, 2)
    End Function

    ''' <summary>
    ''' Builds one visit row with all amounts zero, so Remaining Balance starts equal to Current
    ''' Balance and the next step reflects only the payer role.
    ''' </summary>
    Private Sub AddVisitRow(rw As DataRowView, pnbType2 As Integer)
        Dim balance = SafeDec(rw("BALANCE"))
        Dim row = table.NewRow()
        row(COL_SELECTED) = False
        ' CStr on these fields relies on the query's IFNULL defaults for the name and account
        ' columns.
        row(COL_PATIENT) = BuildPatientName(CStr(rw("LASTNAME")), CStr(rw("FIRSTNAME")))
        row(COL_ACCOUNT) = CStr(rw("PAN")).Trim()
        row(COL_DOS) = CStr(rw(COL_DOS))
        row(COL_CURBAL) = balance
        row(COL_PAYMENT) = 0D
        row(COL_PATRESP) = 0D
        row(COL_ADJUSTMENT) = 0D
        row(COL_NEWBAL) = balance
        row(COL_IDPATIENT) = CInt(rw(COL_IDPATIENT))
        row(COL_IDCLAIM) = CInt(rw("ID"))
        row(COL_IDINSURDET) = CInt(rw(COL_IDINSURDET))
        row(COL_PNBTYPE2) = pnbType2
        row(COL_HASSECONDARY) = CBool(rw(COL_HASSECONDARY))
        row(COL_HASTERTIARY) = CBool(rw(COL_HASTERTIARY))
        row(COL_ADJMANUAL) = False
        row(COL_IDTRANSACT) = 0
        row(COL_ISPROCEDURE) = False
        row(COL_PARENTCLAIM) = CInt(rw("ID"))
        row(COL_NEXTSTEP) = GetNextStep(row)
        table.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Adds one row per transaction of the claim, in transaction id order. Each row's balance comes
    ''' from ClaimBalance for that transaction, or from the transaction's charge if constructing
    ''' ClaimBalance throws. Claim-level fields are copied from the visit so posting can group the
    ''' rows by claim.
    ''' </summary>
    Private Sub AddProcedureRows(idClaim As Integer, idPatient As Integer, pan As String, idInsurDet As Integer, pnbType2 As Integer, hasSecondary As Boolean, hasTertiary As Boolean)
        Dim balances As ClaimBalance = Nothing
        Try
            balances = New ClaimBalance(idClaim, True)
        Catch
            balances = Nothing
        End Try

        Dim sql = "SELECT T.ID, IFNULL(T.UNITSCHARG,0) AS CHARGE, IFNULL(CONCAT(TRIM(P.SCUT),TRIM(P.CODE)),'') AS CPT " &
                  "FROM TRANSACT T " &
                  "LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE " &
                  "WHERE T.IDCLAIMS = " & idClaim.ToString(CultureInfo.InvariantCulture) & " ORDER BY T.ID"
        Dim dv = Main.DM.GetData(sql)
        If dv Is Nothing Then Return

        For Each rw As DataRowView In dv
            Dim balance = SafeDec(rw("CHARGE"))
            If balances IsNot Nothing Then
                balance = balances.GetBalance(CInt(rw("ID")))
            End If

            Dim row = table.NewRow()
            row(COL_SELECTED) = False
            ' The three leading spaces indent the procedure code under its visit in the Patient
            ' column.
            row(COL_PATIENT) = "   " & CStr(rw("CPT")).Trim()
            ' The account number is copied onto procedure rows, so an account filter still matches
            ' them.
            row(COL_ACCOUNT) = pan
            row(COL_DOS) = ""
            row(COL_CURBAL) = balance
            row(COL_PAYMENT) = 0D
            row(COL_PATRESP) = 0D
            row(COL_ADJUSTMENT) = 0D
            row(COL_NEWBAL) = balance
            row(COL_IDPATIENT) = idPatient
            row(COL_IDCLAIM) = idClaim
            row(COL_IDINSURDET) = idInsurDet
            row(COL_PNBTYPE2) = pnbType2
            row(COL_HASSECONDARY) = hasSecondary
            row(COL_HASTERTIARY) = hasTertiary
            row(COL_ADJMANUAL) = False
            row(COL_IDTRANSACT) = CInt(rw("ID"))
            row(COL_ISPROCEDURE) = True
            row(COL_PARENTCLAIM) = idClaim
            row(COL_NEXTSTEP) = GetNextStep(row)
            table.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Both parts present give "Last, First". With one part missing, the other is returned trimmed,
    ''' and both empty give an empty string.
    ''' </summary>
    Private Function BuildPatientName(lastName As String, firstName As String) As String
        lastName = lastName.Trim()
        firstName = firstName.Trim()
        If lastName.Length > 0 AndAlso firstName.Length > 0 Then Return lastName & ", " & firstName
        Return (lastName & " " & firstName).Trim()
    End Function

    Private Sub FilterChanged(sender As Object, e As EventArgs)
        ApplyFilter()
    End Sub

    ''' <summary>
    ''' Filters the view, not the table, on patient or account text; the text passes through
    ''' LikeFilterText before entering the LIKE pattern. Procedure rows show their code in the
    ''' Patient column, so a name filter matches only visit rows, while an account filter keeps both
    ''' kinds. Hidden rows keep their selection and amounts.
    ''' </summary>
    Private Sub ApplyFilter()
        If view Is Nothing Then Return

        Dim text = LikeFilterText(txtFilter.Text.Trim())
        If text.Length = 0 Then
            view.RowFilter = ""
        Else
            view.RowFilter = COL_PATIENT & " LIKE '%" & text & "%' OR " & COL_ACCOUNT & " LIKE '%" & text & "%'"
        End If
        UpdateLoadedCount()
    End Sub

    ''' <summary>
    ''' Counts the visit rows visible in the view and the distinct patient ids among them; procedure
    ''' rows never count. Three visits for two patients, for example, read "3 visits - 2 patients".
    ''' </summary>
    Private Sub UpdateLoadedCount()
        If table Is Nothing OrElse view Is Nothing Then
            lblLoadedCount.Text = ""
            Return
        End If

        Dim patientIds As New Dictionary(Of Integer, Boolean)()
        Dim visitCount As Integer = 0
        For Each rowView As DataRowView In view
            If CBool(rowView(COL_ISPROCEDURE)) Then Continue For

            visitCount += 1
            Dim patientId = CInt(rowView(COL_IDPATIENT))
            If Not patientIds.ContainsKey(patientId) Then patientIds.Add(patientId, True)
        Next

        lblLoadedCount.Text = visitCount.ToString(CultureInfo.InvariantCulture) & " visits - " & patientIds.Count.ToString(CultureInfo.InvariantCulture) & " patients"
    End Sub

    ''' <summary>
    ''' Committing as soon as the cell turns dirty makes a check box toggle raise CellValueChanged
    ''' immediately, rather than when the cell loses focus.
    ''' </summary>
    Private Sub GridDirtyStateChanged(sender As Object, e As EventArgs)
        If grid.IsCurrentCellDirty Then
            grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Handles committed cell values. Selection changes update the anchor and totals, or apply a
    ''' pending shift range. Amount changes go through RecalcRow with the column name, so it knows
    ''' whether the adjustment was typed or must be derived.
    ''' </summary>
    Private Sub GridCellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If isLoading OrElse e.RowIndex < 0 Then Return

        Dim columnName = grid.Columns(e.ColumnIndex).Name
        If columnName = COL_SELECTED Then
            ' Handles a shift-click on a check box. The range from the stored anchor to this row
            ' is selected, this row becomes the new anchor, and the pending anchor is cleared so
            ' GridCellClick doesn't apply it again.
            If shiftSelectionAnchorRow >= 0 Then
                SetSelectionRange(shiftSelectionAnchorRow, e.RowIndex, True)
                lastSelectionAnchorRow = e.RowIndex
                shiftSelectionAnchorRow = -1
                Return
            End If

            If Not suppressSelectionUpdate Then
                lastSelectionAnchorRow = e.RowIndex
            End If
            UpdateTotals()
            grid.Invalidate()
            Return
        End If

        If columnName <> COL_PAYMENT AndAlso columnName <> COL_PATRESP AndAlso columnName <> COL_ADJUSTMENT Then Return

        Dim rowView = TryCast(grid.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If rowView Is Nothing Then Return

        ' updateNextStep is True, so the Next Step column follows the new amounts.
        RecalcRow(rowView.Row, columnName, True)
        UpdateTotals()
        grid.InvalidateRow(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Only the three amount columns and the check box can be edited. In procedure mode, visit rows
    ''' are locked so amounts are entered per procedure. Starting to edit an amount marks the row
    ''' selected, which puts it into totals and posting.
    ''' </summary>
    Private Sub GridCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.RowIndex < 0 Then Return

        Dim columnName = grid.Columns(e.ColumnIndex).Name
        If columnName = COL_SELECTED Then Return

        If columnName <> COL_PAYMENT AndAlso columnName <> COL_PATRESP AndAlso columnName <> COL_ADJUSTMENT Then
            e.Cancel = True
            Return
        End If

        Dim rowView = TryCast(grid.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If rowView IsNot Nothing AndAlso rbProcedureLevel.Checked AndAlso Not CBool(rowView(COL_ISPROCEDURE)) Then
            e.Cancel = True
            Return
        End If

        If rowView IsNot Nothing AndAlso Not SafeBool(rowView.Row(COL_SELECTED)) Then
            rowView.Row(COL_SELECTED) = True
            lastSelectionAnchorRow = e.RowIndex
            UpdateTotals()
        End If
    End Sub

    ''' <summary>
    ''' Stores the anchor only when Shift is held and an earlier anchor exists. Any other click
    ''' clears a pending range.
    ''' </summary>
    Private Sub GridCellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs)
        If e.RowIndex < 0 Then Return

        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift AndAlso lastSelectionAnchorRow >= 0 Then
            shiftSelectionAnchorRow = lastSelectionAnchorRow
        Else
            shiftSelectionAnchorRow = -1
        End If
    End Sub

    ''' <summary>
    ''' A plain click on a read-only column of a working row selects it and never deselects it.
    ''' Clicks on the check box and amount columns are left to their own handlers.
    ''' </summary>
    Private Sub GridCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Return

        Dim columnName = grid.Columns(e.ColumnIndex).Name
        ' Shift-clicks on the check box are left to GridCellValueChanged, which applies the range
        ' once the toggle commits.
        If shiftSelectionAnchorRow >= 0 AndAlso columnName = COL_SELECTED Then Return

        If shiftSelectionAnchorRow >= 0 Then
            SetSelectionRange(shiftSelectionAnchorRow, e.RowIndex, True)
            lastSelectionAnchorRow = e.RowIndex
            shiftSelectionAnchorRow = -1
            Return
        End If

        If columnName = COL_SELECTED OrElse columnName = COL_PAYMENT OrElse columnName = COL_PATRESP OrElse columnName = COL_ADJUSTMENT Then Return

        Dim rowView = TryCast(grid.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If rowView Is Nothing OrElse Not IsWorkingRow(rowView.Row) Then Return

        rowView.Row(COL_SELECTED) = True
        lastSelectionAnchorRow = e.RowIndex
        UpdateTotals()
        grid.Invalidate()
    End Sub

    ''' <summary>
    ''' Indices are grid positions, so the range follows the filtered order on screen. Indices
    ''' outside the grid are skipped, and non-working rows keep their flag. An anchor of 7 with a
    ''' click on 3, for example, selects rows 3 through 7.
    ''' </summary>
    Private Sub SetSelectionRange(startRow As Integer, endRow As Integer, selected As Boolean)
        If view Is Nothing Then Return

        Dim firstRow = Math.Min(startRow, endRow)
        Dim lastRow = Math.Max(startRow, endRow)

        suppressSelectionUpdate = True
        Try
            For rowIndex = firstRow To lastRow
                If rowIndex < 0 OrElse rowIndex >= grid.Rows.Count Then Continue For

                Dim rowView = TryCast(grid.Rows(rowIndex).DataBoundItem, DataRowView)
                If rowView IsNot Nothing AndAlso IsWorkingRow(rowView.Row) Then rowView.Row(COL_SELECTED) = selected
            Next
        Finally
            suppressSelectionUpdate = False
        End Try

        UpdateTotals()
        grid.Invalidate()
    End Sub

    ''' <summary>
    ''' Row background precedence is as follows. Unselected rows are grey with greyed text, then
    ''' come selected procedure rows, then rows with any positive amount, then amber Review rows,
    ''' and otherwise white. The row's DefaultCellStyle colours the whole row, and e.CellStyle adds
    ''' per-cell colours.
    ''' </summary>
    Private Sub GridCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
        If e.RowIndex < 0 Then Return

        Dim rowView = TryCast(grid.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If rowView Is Nothing Then Return

        If Not SafeBool(rowView.Row(COL_SELECTED)) Then
            grid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(248, 250, 252)
            e.CellStyle.ForeColor = Color.FromArgb(150, 160, 176)
        ElseIf CBool(rowView(COL_ISPROCEDURE)) Then
            grid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(246, 250, 255)
        ElseIf SafeDec(rowView(COL_PAYMENT)) > 0 OrElse SafeDec(rowView(COL_PATRESP)) > 0 OrElse SafeDec(rowView(COL_ADJUSTMENT)) > 0 Then
            grid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(242, 248, 255)
        ElseIf CStr(rowView(COL_NEXTSTEP)) = "Review" Then
            grid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(255, 248, 232)
        Else
            grid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
        End If

        ' The Next Step cell gets a colour per status and skips the financial styling below.
        If grid.Columns(e.ColumnIndex).Name = COL_NEXTSTEP Then
            Select Case CStr(rowView(COL_NEXTSTEP))
                Case "Closed"
                    e.CellStyle.ForeColor = Color.FromArgb(0, 130, 82)
                    e.CellStyle.Font = New Font(grid.Font, FontStyle.Bold)
                Case "Patient"
                    e.CellStyle.ForeColor = Color.FromArgb(124, 88, 0)
                Case "Secondary", "Tertiary", "Primary"
                    e.CellStyle.ForeColor = Color.FromArgb(0, 92, 185)
                Case "Review"
                    e.CellStyle.ForeColor = Color.FromArgb(204, 80, 0)
                    e.CellStyle.Font = New Font(grid.Font, FontStyle.Bold)
                Case Else
                    e.CellStyle.ForeColor = Color.FromArgb(95, 108, 128)
            End Select
            Return
        End If

        If SafeBool(rowView.Row(COL_SELECTED)) Then ApplyFinancialCellStyle(e, rowView.Row)
    End Sub

    ''' <summary>
    ''' Tints only non-zero cells of selected rows: payment and patient responsibility green,
    ''' adjustment red, remaining balance blue.
    ''' </summary>
    Private Sub ApplyFinancialCellStyle(e As DataGridViewCellFormattingEventArgs, row As DataRow)
        Select Case grid.Columns(e.ColumnIndex).Name
            Case COL_PAYMENT
                If SafeDec(row(COL_PAYMENT)) <> 0 Then
                    e.CellStyle.BackColor = Color.FromArgb(232, 249, 238)
                    e.CellStyle.ForeColor = Color.FromArgb(0, 106, 68)
                End If
            Case COL_PATRESP
                If SafeDec(row(COL_PATRESP)) <> 0 Then
                    e.CellStyle.BackColor = Color.FromArgb(232, 249, 238)
                    e.CellStyle.ForeColor = Color.FromArgb(0, 106, 68)
                End If
            Case COL_ADJUSTMENT
                If SafeDec(row(COL_ADJUSTMENT)) <> 0 Then
                    e.CellStyle.BackColor = Color.FromArgb(255, 239, 239)
                    e.CellStyle.ForeColor = Color.FromArgb(170, 45, 45)
                End If
            Case COL_NEWBAL
                If SafeDec(row(COL_NEWBAL)) <> 0 Then
                    e.CellStyle.BackColor = Color.FromArgb(232, 243, 255)
                    e.CellStyle.ForeColor = Color.FromArgb(30, 93, 170)
                End If
        End Select
    End Sub

    Private Sub GridCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Return
        OpenStandardPaymentsForCurrentRow()
    End Sub

    ''' <summary>
    ''' Escape clears all three amounts of the current row, F5 shows the preview and F9 starts
    ''' posting. The Enter branch only matters when auto-advance is checked, and ProcessCmdKey
    ''' already tries the same move first.
    ''' </summary>
    Private Sub GridKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter AndAlso chkAutoAdvance.Checked Then
            e.Handled = MoveToNextEditableCell(False)
        ElseIf e.KeyCode = Keys.Escape Then
            ClearCurrentRow()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F5 Then
            ShowPreview()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F9 Then
            PostAll()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the grid from throwing when typed text can't be converted to the column's Decimal
    ''' type.
    ''' </summary>
    Private Sub GridDataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    Private Sub MoveToNextEditableRow()
        MoveToNextEditableCell(False)
    End Sub

    ''' <summary>
    ''' Moves the current cell through the Payment, Patient Responsibility and Adjustment columns in
    ''' reading order, forward or backward, skipping rows that aren't navigation targets. Returns
    ''' False when there is no current cell, the pending edit can't be committed, or no target
    ''' exists before the grid's end. In those cases the key falls back to default handling.
    ''' </summary>
    Private Function MoveToNextEditableCell(moveBackward As Boolean) As Boolean
        If grid.CurrentCell Is Nothing Then Return False
        If Not CommitCurrentGridEdit() Then Return False

        Dim targetColumns = {COL_PAYMENT, COL_PATRESP, COL_ADJUSTMENT}
        Dim rowIndex = grid.CurrentCell.RowIndex
        Dim currentColumnName = grid.Columns(grid.CurrentCell.ColumnIndex).Name
        ' If any row other than the current one is selected and working, navigation visits only
        ' selected rows. With none selected, every working row is a target.
        Dim hasSelectedRows = HasSelectedWorkingRows(rowIndex)

        Dim columnIndex = Array.IndexOf(targetColumns, currentColumnName)
        ' From a non-amount column, the index starts just outside the list, so one step lands on
        ' Payment going forward or Adjustment going backward. From Patient Responsibility (index
        ' 1), forward gives Adjustment on the same row. From Adjustment (2), forward gives 3,
        ' which wraps to Payment on the next row.
        If columnIndex < 0 Then columnIndex = If(moveBackward, targetColumns.Length, -1)
        columnIndex += If(moveBackward, -1, 1)

        While rowIndex >= 0 AndAlso rowIndex < grid.Rows.Count
            If columnIndex >= targetColumns.Length Then
                columnIndex = 0
                rowIndex += 1
                Continue While
            ElseIf columnIndex < 0 Then
                columnIndex = targetColumns.Length - 1
                rowIndex -= 1
                Continue While
            End If

            Dim rowView = TryCast(grid.Rows(rowIndex).DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso IsEditableNavigationTarget(rowView.Row, hasSelectedRows) Then
                ' Moving forward into Adjustment on the same row first recalculates as if patient
                ' responsibility had just changed. This lets an automatic adjustment reflect both
                ' amounts before the user edits it.
                If Not moveBackward AndAlso rowIndex = grid.CurrentCell.RowIndex AndAlso targetColumns(columnIndex) = COL_ADJUSTMENT Then
                    RecalcRow(rowView.Row, COL_PATRESP, True)
                    UpdateTotals()
                End If

                grid.CurrentCell = grid.Rows(rowIndex).Cells(targetColumns(columnIndex))
                ' BeginEdit(True) selects the cell's text, so typing replaces it.
                grid.BeginEdit(True)
                Return True
            End If

            ' After a row that isn't a target, the next row starts at its first column going
            ' forward, or its last column going backward.
            rowIndex += If(moveBackward, -1, 1)
            columnIndex = If(moveBackward, targetColumns.Length - 1, 0)
        End While

        Return False
    End Function

    ''' <summary>
    ''' True when any grid row other than exceptGridRowIndex is selected and working. It decides
    ''' whether Tab and Enter skip unselected rows.
    ''' </summary>
    Private Function HasSelectedWorkingRows(exceptGridRowIndex As Integer) As Boolean
        If grid Is Nothing Then Return False

        For rowIndex = 0 To grid.Rows.Count - 1
            If rowIndex = exceptGridRowIndex Then Continue For

            Dim gridRow = grid.Rows(rowIndex)
            If gridRow.IsNewRow Then Continue For

            Dim rowView = TryCast(gridRow.DataBoundItem, DataRowView)
            If rowView IsNot Nothing AndAlso IsPostableRow(rowView.Row) Then Return True
        Next

        Return False
    End Function


    Private Function IsEditableNavigationTarget(row As DataRow, restrictToSelectedRows As Boolean) As Boolean
        If restrictToSelectedRows Then Return IsPostableRow(row)
        Return IsWorkingRow(row)
    End Function

    ''' <summary>
    ''' Returns EndEdit's result when a cell is being edited, where False means the value was
    ''' rejected. A dirty cell not in edit mode is committed and counted as success.
    ''' </summary>
    Private Function CommitCurrentGridEdit() As Boolean
        If grid.IsCurrentCellInEditMode Then
            Return grid.EndEdit(DataGridViewDataErrorContexts.Commit)
        End If

        If grid.IsCurrentCellDirty Then grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Return True
    End Function

    ''' <summary>
    ''' Intercepts Tab, Shift+Tab and Enter while focus is in the grid or its editing control,
    ''' before the grid's own handling. The key is consumed only when a target cell was found.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If grid.ContainsFocus Then
            If keyData = Keys.Tab AndAlso MoveToNextEditableCell(False) Then Return True
            If keyData = (Keys.Shift Or Keys.Tab) AndAlso MoveToNextEditableCell(True) Then Return True
            If keyData = Keys.Enter AndAlso chkAutoAdvance.Checked AndAlso MoveToNextEditableCell(False) Then Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub RecalcRow(row As DataRow)
        RecalcRow(row, "", True)
    End Sub

    Private Sub RecalcRow(row As DataRow, changedColumn As String)
        RecalcRow(row, changedColumn, True)
    End Sub

    ''' <summary>
    ''' Derives the adjustment, remaining balance and next step from current balance, payment and
    ''' patient responsibility. Typing an adjustment sets ADJMANUAL; while it is set, payment or
    ''' patient changes leave the adjustment alone, until ClearCurrentRow or ClearAllClicked resets
    ''' it. An empty changedColumn only recomputes the balance and the next step.
    ''' </summary>
    Private Sub RecalcRow(row As DataRow, changedColumn As String, updateNextStep As Boolean)
        Dim balance = SafeDec(row(COL_CURBAL))
        Dim payment = SafeDec(row(COL_PAYMENT))
        Dim patientResp = SafeDec(row(COL_PATRESP))
        Dim adjustment = SafeDec(row(COL_ADJUSTMENT))
        Dim adjustmentManual = SafeBool(row(COL_ADJMANUAL))

        If changedColumn = COL_ADJUSTMENT Then
            row(COL_ADJMANUAL) = True
            adjustmentManual = True
        ElseIf changedColumn = COL_PAYMENT OrElse changedColumn = COL_PATRESP Then
            If Not adjustmentManual Then
                ' With another insurance still to bill, no write-off is taken. Otherwise the
                ' adjustment writes off whatever the two amounts don't cover, floored at zero.
                ' With a balance of 100, payment 60 and patient 20 give adjustment 20 and new
                ' balance 0; payment 120 gives adjustment 0 and new balance -20.
                If HasAdditionalInsurance(row) Then
                    adjustment = 0D
                ElseIf payment > 0D OrElse patientResp > 0D Then
                    adjustment = balance - payment - patientResp
                    If adjustment < 0D Then adjustment = 0D
                Else
                    adjustment = 0D
                End If
                row(COL_ADJUSTMENT) = adjustment
            End If
        End If

        Dim newBal = balance - payment - patientResp - adjustment
        row(COL_NEWBAL) = newBal

        ' Only entries that fit within the balance and contain a positive amount are remembered as
        ' the last pattern.
        If payment + patientResp + adjustment <= balance Then
            If payment > 0 OrElse patientResp > 0 OrElse adjustment > 0 Then
                lastPatternPayment = payment
                lastPatternPatientResponsibility = patientResp
                lastPatternAdjustment = adjustment
            End If
        End If

        If updateNextStep Then row(COL_NEXTSTEP) = GetNextStep(row)
    End Sub

    ''' <summary>
    ''' Chooses the status that drives warnings, row colours and the Next Step column. A total above
    ''' the balance is Review, and any Review row blocks posting.
    ''' </summary>
    Private Function GetNextStep(row As DataRow) As String
        If row Is Nothing Then Return "Review"

        Dim balance = SafeDec(row(COL_CURBAL))
        Dim payment = SafeDec(row(COL_PAYMENT))
        Dim patientResp = SafeDec(row(COL_PATRESP))
        Dim adjustment = SafeDec(row(COL_ADJUSTMENT))
        Dim newBal = SafeDec(row(COL_NEWBAL))

        If payment + patientResp + adjustment > balance Then Return "Review"

        ' With no amounts, the status names the current payer role, and independent counts as
        ' Primary. An unlisted role falls through and, with a positive balance, reaches Patient
        ' below.
        Dim currentPayer = SafeInt(row(COL_PNBTYPE2))
        If patientResp = 0D AndAlso payment = 0D AndAlso adjustment = 0D Then
            Select Case currentPayer
                Case Main.CN_PRIMARY_1, Main.CN_INDEPENDENT_7
                    Return "Primary"
                Case Main.CN_SECONDARY_2
                    Return "Secondary"
                Case Main.CN_TERTIARY_6
                    Return "Tertiary"
                Case Main.CN_PATIENT_3
                    Return "Patient"
            End Select
        End If

        ' Take a balance of 100 with primary role and no secondary. Payment 100 gives new balance
        ' 0 and Closed. Payment 60 with patient 40 gives Patient. With a secondary on file,
        ' payment 60 alone leaves adjustment 0 and 40 owing, which gives Secondary.
        If newBal = 0D AndAlso patientResp = 0D Then
            Return "Closed"
        ElseIf patientResp > 0D AndAlso newBal = 0D AndAlso Not HasAdditionalInsurance(row) Then
            Return "Patient"
        End If

        Dim hasSecondary = SafeBool(row(COL_HASSECONDARY))
        Dim hasTertiary = SafeBool(row(COL_HASTERTIARY))
        If currentPayer = Main.CN_PRIMARY_1 AndAlso hasSecondary AndAlso newBal > 0D Then
            Return "Secondary"
        ElseIf currentPayer = Main.CN_SECONDARY_2 AndAlso hasTertiary AndAlso newBal > 0D Then
            Return "Tertiary"
        ElseIf newBal > 0D Then
            Return "Patient"
        End If

        Return "Review"
    End Function

    ''' <summary>
    ''' True when the current role is primary with a secondary or tertiary on file, or secondary
    ''' with a tertiary. Patient, tertiary and independent roles return False.
    ''' </summary>
    Private Function HasAdditionalInsurance(row As DataRow) As Boolean
        Dim currentPayer = SafeInt(row(COL_PNBTYPE2))
        If currentPayer = Main.CN_PRIMARY_1 Then
            Return SafeBool(row(COL_HASSECONDARY)) OrElse SafeBool(row(COL_HASTERTIARY))
        End If

        If currentPayer = Main.CN_SECONDARY_2 Then
            Return SafeBool(row(COL_HASTERTIARY))
        End If

        Return False
    End Function

    ''' <summary>
    ''' Pads the label to 15 characters and right-aligns the count in 3. "Warnings" with 2, for
    ''' example, becomes "Warnings", seven spaces, then "  2". The fixed-width Consolas label keeps
    ''' the columns aligned, and counts over 999 widen the line.
    ''' </summary>
    Private Function PadSessionLine(label As String, count As Integer) As String
        Return label.PadRight(15) & count.ToString(CultureInfo.InvariantCulture).PadLeft(3)
    End Function

    Private Sub AmountChanged(sender As Object, e As EventArgs)
        UpdateTotals()
    End Sub

    ''' <summary>
    ''' Recomputes the side panel and footer from every selected working row in the table, including
    ''' rows hidden by the filter. Remaining is the check amount minus payments only, because
    ''' adjustments and patient responsibility don't draw on the check. A check of 500.00 with
    ''' payments of 320.00 and adjustments of 80.00, for example, shows 180.00 remaining.
    ''' </summary>
    Private Sub UpdateTotals()
        If table Is Nothing Then Return

        Dim checkAmount = ParseCurrency(txtCheckAmount.Text)
        Dim applied = 0D
        Dim adjusted = 0D
        Dim remaining = 0D
        Dim warnings = 0
        Dim selectedCount = 0
        Dim visitsStaged = 0

        For Each row As DataRow In table.Rows
            ' selectedCount counts selected working rows even when they have no amounts.
            ' visitsStaged counts only rows with a positive amount, which are procedure rows in
            ' procedure mode.
            If Not IsPostableRow(row) Then Continue For

            selectedCount += 1
            Dim rowPayment = SafeDec(row(COL_PAYMENT))
            Dim rowPatientResp = SafeDec(row(COL_PATRESP))
            Dim rowAdjustment = SafeDec(row(COL_ADJUSTMENT))

            applied += rowPayment
            adjusted += rowAdjustment

            If rowPayment > 0 OrElse rowPatientResp > 0 OrElse rowAdjustment > 0 Then
                visitsStaged += 1
            End If

            If CStr(row(COL_NEXTSTEP)) = "Review" Then warnings += 1
        Next

        remaining = checkAmount - applied

        lblApplied.Text = "Applied          " & applied.ToString("C2")
        lblAdjusted.Text = "Adjusted         " & adjusted.ToString("C2")
        lblRemaining.Text = remaining.ToString("C2")

        ' Green at exactly zero, orange when payments exceed the check, blue while money is left.
        If remaining = 0D Then
            pnlRemaining.BackColor = Color.FromArgb(230, 249, 238)
            lblRemaining.ForeColor = Color.FromArgb(0, 130, 82)
        ElseIf remaining < 0D Then
            pnlRemaining.BackColor = Color.FromArgb(255, 242, 232)
            lblRemaining.ForeColor = Color.FromArgb(204, 80, 0)
        Else
            pnlRemaining.BackColor = Color.FromArgb(232, 243, 255)
            lblRemaining.ForeColor = Color.FromArgb(30, 93, 170)
        End If

        lblSession.Text = "SESSION" & Environment.NewLine &
                          PadSessionLine("Selected", selectedCount) & Environment.NewLine &
                          PadSessionLine("Visits staged", visitsStaged) & Environment.NewLine &
                          PadSessionLine("Warnings", warnings)

        lblFooter.Text = visitsStaged.ToString(CultureInfo.InvariantCulture) & " visits staged - " & warnings.ToString(CultureInfo.InvariantCulture) & " warning - nothing posted"
        ' Bulk Payments needs at least one selected working row.
        btPattern.Enabled = selectedCount > 0
    End Sub

    ''' <summary>
    ''' A row is postable when it is selected and of the current mode's kind. Totals, bulk apply and
    ''' posting all use this test.
    ''' </summary>
    Private Function IsPostableRow(row As DataRow) As Boolean
        If Not SafeBool(row(COL_SELECTED)) Then Return False

        Return IsWorkingRow(row)
    End Function

    ''' <summary>
    ''' Procedure mode works only on procedure rows and visit mode only on visit rows. Visit rows
    ''' remain in procedure mode as headers.
    ''' </summary>
    Private Function IsWorkingRow(row As DataRow) As Boolean
        If rbProcedureLevel.Checked Then Return CBool(row(COL_ISPROCEDURE))
        Return Not CBool(row(COL_ISPROCEDURE))
    End Function

    Private Sub OpenStandardPaymentsClicked(sender As Object, e As EventArgs)
        OpenStandardPaymentsForCurrentRow()
    End Sub

    ''' <summary>
    ''' Opens the standard payment form modally for the current row's claim and patient. Afterwards
    ''' only totals and painting refresh; the staged table and its balances are not reloaded.
    ''' </summary>
    Private Sub OpenStandardPaymentsForCurrentRow()
        Dim row = CurrentDataRow()
        If row Is Nothing Then Return
        If Not CommitCurrentGridEdit() Then Return

        Dim form As New FrPatPaynAdj(CInt(row(COL_IDCLAIM)), CInt(row(COL_IDPATIENT)))
        Main.RF.RunModal(form)
        UpdateTotals()
        grid.Invalidate()
    End Sub

    Private Sub ClearRowClicked(sender As Object, e As EventArgs)
        ClearCurrentRow()
    End Sub

    ''' <summary>
    ''' Selects only working rows visible through the filter. Rows hidden by the filter keep their
    ''' flag.
    ''' </summary>
    Private Sub SelectAllClicked(sender As Object, e As EventArgs)
        If view Is Nothing Then Return

        suppressSelectionUpdate = True
        Try
            For Each rowView As DataRowView In view
                If IsWorkingRow(rowView.Row) Then rowView.Row(COL_SELECTED) = True
            Next
        Finally
            suppressSelectionUpdate = False
        End Try

        UpdateTotals()
        grid.Invalidate()
    End Sub

    ''' <summary>
    ''' Clears the flag on every row in the table, including filtered-out rows, and forgets the
    ''' shift anchor.
    ''' </summary>
    Private Sub ClearSelectionClicked(sender As Object, e As EventArgs)
        If table Is Nothing Then Return

        suppressSelectionUpdate = True
        Try
            For Each row As DataRow In table.Rows
                row(COL_SELECTED) = False
            Next
        Finally
            suppressSelectionUpdate = False
        End Try

        lastSelectionAnchorRow = -1
        UpdateTotals()
        grid.Invalidate()
    End Sub

    ''' <summary>
    ''' Zeroes all three amounts and the manual flag, then runs RecalcRow with no changed column.
    ''' This returns the row to its loaded state: new balance equals current balance and the next
    ''' step names the payer role. The row stays selected.
    ''' </summary>
    Private Sub ClearCurrentRow()
        Dim row = CurrentDataRow()
        If row Is Nothing Then Return

        row(COL_PAYMENT) = 0D
        row(COL_PATRESP) = 0D
        row(COL_ADJUSTMENT) = 0D
        row(COL_ADJMANUAL) = False
        RecalcRow(row)
        UpdateTotals()
    End Sub

    ''' <summary>
    ''' After confirmation, zeroes the amounts on every row in the table, whether selected or
    ''' hidden; selection flags are kept.
    ''' </summary>
    Private Sub ClearAllClicked(sender As Object, e As EventArgs)
        If MessageBox.Show("Clear all staged payments and adjustments?", "Rapid Bulk Posting", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        For Each row As DataRow In table.Rows
            row(COL_PAYMENT) = 0D
            row(COL_PATRESP) = 0D
            row(COL_ADJUSTMENT) = 0D
            row(COL_ADJMANUAL) = False
            RecalcRow(row)
        Next
        UpdateTotals()
    End Sub

    ''' <summary>
    ''' Applies the same payment and patient responsibility to each selected working row. With
    ''' write-off on, each row's adjustment becomes its own leftover, floored at zero, or zero when
    ''' more insurance remains, and it stays automatic. A balance of 150 with payment 100 and
    ''' patient 20, for example, writes off 30. With write-off off, the typed adjustment goes on
    ''' every row, marked manual.
    ''' </summary>
    Private Sub BulkPaymentsClicked(sender As Object, e As EventArgs)
        Dim selectedRows = GetSelectedPostableRows()
        If selectedRows.Count = 0 Then
            MessageBox.Show("Select one or more visits first.", "Bulk Payments", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim payment As Decimal
        Dim patientResponsibility As Decimal
        Dim adjustment As Decimal
        Dim writeOffRemaining As Boolean
        If Not ShowBulkPaymentsDialog(selectedRows.Count, payment, patientResponsibility, adjustment, writeOffRemaining) Then Return

        For Each row In selectedRows
            row(COL_PAYMENT) = payment
            row(COL_PATRESP) = patientResponsibility
            If writeOffRemaining Then
                If HasAdditionalInsurance(row) Then
                    row(COL_ADJUSTMENT) = 0D
                Else
                    Dim remainingBalance = SafeDec(row(COL_CURBAL)) - payment - patientResponsibility
                    If remainingBalance < 0D Then remainingBalance = 0D
                    row(COL_ADJUSTMENT) = remainingBalance
                End If
                row(COL_ADJMANUAL) = False
            Else
                row(COL_ADJUSTMENT) = adjustment
                row(COL_ADJMANUAL) = True
            End If
            ' RecalcRow without a changed column keeps the adjustment just set and only recomputes
            ' the balance and next step. Rows whose amounts exceed the balance become Review.
            RecalcRow(row)
        Next

        UpdateTotals()
    End Sub

    ''' <summary>
    ''' Walks the whole table, so rows hidden by the filter are included.
    ''' </summary>
    Private Function GetSelectedPostableRows() As List(Of DataRow)
        Dim rows As New List(Of DataRow)()
        If table Is Nothing Then Return rows

        For Each row As DataRow In table.Rows
            If IsPostableRow(row) Then rows.Add(row)
        Next

        Return rows
    End Function

    ''' <summary>
    ''' Builds a modal dialog in code. The ByRef outputs are set only when Apply is pressed, and
    ''' blank or unparseable boxes become 0 through ParseCurrency. The adjustment box starts
    ''' disabled because write-off starts checked, and the handler toggles it with the check box.
    ''' AcceptButton and CancelButton map Enter and Escape.
    ''' </summary>
    Private Function ShowBulkPaymentsDialog(selectedCount As Integer, ByRef payment As Decimal, ByRef patientResponsibility As Decimal, ByRef adjustment As Decimal, ByRef writeOffRemaining As Boolean) As Boolean
        Using dialog As New Form()
            Dim primaryColor = Color.FromArgb(0, 120, 215)
            Dim textColor = Color.FromArgb(20, 36, 56)
            Dim mutedColor = Color.FromArgb(112, 127, 149)

            dialog.Text = "Bulk Payments"
            dialog.FormBorderStyle = FormBorderStyle.FixedDialog
            dialog.StartPosition = FormStartPosition.CenterParent
            dialog.ClientSize = New Size(390, 360)
            dialog.MaximizeBox = False
            dialog.MinimizeBox = False
            dialog.ShowInTaskbar = False
            dialog.BackColor = Color.White
            dialog.Font = New Font("Segoe UI", 9.0F, FontStyle.Regular)

            Dim title As New Label()
            title.Text = "Bulk Payments"
            title.Font = New Font("Segoe UI", 14.0F, FontStyle.Bold)
            title.ForeColor = textColor
            title.SetBounds(22, 18, 220, 26)
            dialog.Controls.Add(title)

            Dim subtitle As New Label()
            subtitle.Text = "Apply the following to selected visits."
            subtitle.ForeColor = mutedColor
            subtitle.SetBounds(22, 48, 300, 22)
            dialog.Controls.Add(subtitle)

            Dim paymentLabel As Label = BulkDialogLabel("Payment", 22, 84)
            dialog.Controls.Add(paymentLabel)

            Dim txtPayment As New TextBox()
            txtPayment.TextAlign = HorizontalAlignment.Right
            txtPayment.Font = New Font("Segoe UI", 10.0F, FontStyle.Regular)
            txtPayment.SetBounds(22, 104, 150, 28)
            dialog.Controls.Add(txtPayment)

            Dim patientLabel As Label = BulkDialogLabel("Patient Responsibility", 202, 84)
            dialog.Controls.Add(patientLabel)

            Dim txtPatientResponsibility As New TextBox()
            txtPatientResponsibility.TextAlign = HorizontalAlignment.Right
            txtPatientResponsibility.Font = New Font("Segoe UI", 10.0F, FontStyle.Regular)
            txtPatientResponsibility.SetBounds(202, 104, 150, 28)
            dialog.Controls.Add(txtPatientResponsibility)

            Dim chkWriteOff As New CheckBox()
            chkWriteOff.Text = "Write Off Remaining Balance"
            chkWriteOff.Checked = True
            chkWriteOff.ForeColor = textColor
            chkWriteOff.SetBounds(22, 158, 240, 24)
            dialog.Controls.Add(chkWriteOff)

            Dim writeOffHelp As New Label()
            writeOffHelp.Text = "Uncheck to manually enter an adjustment."
            writeOffHelp.ForeColor = mutedColor
            writeOffHelp.SetBounds(44, 182, 300, 20)
            dialog.Controls.Add(writeOffHelp)

            Dim adjustmentLabel As Label = BulkDialogLabel("Adjustment", 22, 218)
            dialog.Controls.Add(adjustmentLabel)

            Dim txtAdjustment As New TextBox()
            txtAdjustment.TextAlign = HorizontalAlignment.Right
            txtAdjustment.Font = New Font("Segoe UI", 10.0F, FontStyle.Regular)
            txtAdjustment.Enabled = False
            txtAdjustment.BackColor = Color.FromArgb(244, 247, 250)
            txtAdjustment.SetBounds(22, 238, 150, 28)
            dialog.Controls.Add(txtAdjustment)

            AddHandler chkWriteOff.CheckedChanged, Sub()
                                                      txtAdjustment.Enabled = Not chkWriteOff.Checked
                                                      txtAdjustment.BackColor = If(txtAdjustment.Enabled, Color.White, Color.FromArgb(244, 247, 250))
                                                  End Sub

            Dim count As New Label()
            count.Text = selectedCount.ToString(CultureInfo.InvariantCulture) & " selected " & Pluralize(selectedCount, "visit", "visits")
            count.ForeColor = mutedColor
            count.SetBounds(22, 294, 150, 24)
            dialog.Controls.Add(count)

            Dim btApply As New Button()
            btApply.Text = "Apply Payments"
            btApply.DialogResult = DialogResult.OK
            btApply.BackColor = primaryColor
            btApply.ForeColor = Color.White
            btApply.FlatStyle = FlatStyle.Flat
            btApply.SetBounds(172, 292, 118, 34)
            dialog.Controls.Add(btApply)

            Dim btCancel As New Button()
            btCancel.Text = "Cancel"
            btCancel.DialogResult = DialogResult.Cancel
            btCancel.FlatStyle = FlatStyle.Flat
            btCancel.SetBounds(300, 292, 72, 34)
            dialog.Controls.Add(btCancel)

            dialog.AcceptButton = btApply
            dialog.CancelButton = btCancel

            ' The text values are read before Using disposes the dialog, which happens on both
            ' return paths.
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return False

            payment = ParseCurrency(txtPayment.Text)
            patientResponsibility = ParseCurrency(txtPatientResponsibility.Text)
            adjustment = ParseCurrency(txtAdjustment.Text)
            writeOffRemaining = chkWriteOff.Checked
            Return True
        End Using
    End Function

    Private Function BulkDialogLabel(text As String, x As Integer, y As Integer) As Label
        Dim label As New Label() With {
            .Text = text,
            .Font = New Font("Segoe UI", 8.0F, FontStyle.Bold),
            .ForeColor = Color.FromArgb(73, 88, 112)
        }
        label.SetBounds(x, y, 170, 18)
        Return label
    End Function

    Private Sub PreviewClicked(sender As Object, e As EventArgs)
        ShowPreview()
    End Sub

    ''' <summary>
    ''' Reads only GetPostingSummary and the header fields; it posts nothing and changes no rows.
    ''' </summary>
    Private Sub ShowPreview()
        Dim summary = GetPostingSummary()
        Dim payer = If(cmbPayer.SelectedItem Is Nothing, "", cmbPayer.SelectedItem.ToString())
        MessageBox.Show(
            "Payer: " & payer & Environment.NewLine &
            "Check/EFT #: " & txtCheckNo.Text.Trim() & Environment.NewLine &
            "Payment Date: " & dtPaymentDate.Value.ToShortDateString() & Environment.NewLine &
            "Check Amount: " & summary.CheckAmount.ToString("C2") & Environment.NewLine &
            "Total Applied: " & summary.Applied.ToString("C2") & Environment.NewLine &
            "Total Adjusted: " & summary.Adjusted.ToString("C2") & Environment.NewLine &
            "Remaining: " & summary.Remaining.ToString("C2") & Environment.NewLine &
            "Patients: " & summary.PatientCount.ToString(CultureInfo.InvariantCulture) & Environment.NewLine &
            "Visits: " & summary.VisitCount.ToString(CultureInfo.InvariantCulture) & Environment.NewLine &
            "Warnings: " & summary.WarningCount.ToString(CultureInfo.InvariantCulture),
            "Preview Posting",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub

    Private Sub PostAllClicked(sender As Object, e As EventArgs)
        PostAll()
    End Sub

    ''' <summary>
    ''' Posting stops if nothing is staged or any Review row exists. Otherwise the user confirms,
    ''' and if any postable row has a positive adjustment, the write-off type must exist, which may
    ''' prompt to create it. Only then are records saved. Success reloads the open claims and
    ''' discards the staged table. An exception shows a message and leaves the staged grid as it
    ''' was.
    ''' </summary>
    Private Sub PostAll()
        Dim summary = GetPostingSummary()
        If summary.StagedCount = 0 Then
            MessageBox.Show("No staged payments or adjustments to post.", "Rapid Bulk Posting", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If summary.WarningCount > 0 Then
            MessageBox.Show("Resolve warning rows before posting.", "Rapid Bulk Posting", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        If Not ConfirmPostPayments(summary) Then Return
        If GetSelectedPostableRows().Exists(Function(r) SafeDec(r(COL_ADJUSTMENT)) > 0D) AndAlso GetContractualWriteOffPayTypeId() <= 0 Then
            MessageBox.Show("Contractual Write Off adjustment type is required before posting adjustments.", "Rapid Bulk Posting", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Shared across the whole run, so each claim is recalculated once even when several of its
        ' rows post.
        Dim postedClaims As New Dictionary(Of Integer, Boolean)()
        Try
            If rbProcedureLevel.Checked Then
                PostProcedureRows(postedClaims)
            Else
                PostVisitRows(postedClaims)
            End If

            ' These two refresh calls run after every row is saved and before the success message.
            Main.RF.RefreshData(Main.RF.C_PaynAdj, 1)
            Main.RF.RefreshData(Main.RF.C_Checks, 1)

            ' The count is the summary's staged rows, which are procedure rows in procedure mode.
            MessageBox.Show(summary.StagedCount.ToString(CultureInfo.InvariantCulture) & " payments posted successfully.", "Rapid Bulk Posting", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LoadOpenBalances()
        Catch ex As Exception
            MessageBox.Show("Posting failed: " & ex.Message, "Rapid Bulk Posting", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a warning line when payments exceed the check or leave part of it unapplied. Either way
    ''' posting can still go ahead. Returns True only when Post Payments is clicked.
    ''' </summary>
    Private Function ConfirmPostPayments(summary As PostingSummary) As Boolean
        Dim warning As String = ""
        If summary.Remaining < 0D Then
            warning = Environment.NewLine & Environment.NewLine & "Warning: payments exceed the check amount."
        ElseIf summary.Remaining <> 0D Then
            warning = Environment.NewLine & Environment.NewLine & "Warning: the check is not fully balanced."
        End If

        Dim confirmationText = "You are about to post:" & Environment.NewLine & Environment.NewLine &
            summary.VisitCount.ToString(CultureInfo.InvariantCulture) & " " & Pluralize(summary.VisitCount, "visit", "visits") & Environment.NewLine &
            summary.PatientCount.ToString(CultureInfo.InvariantCulture) & " " & Pluralize(summary.PatientCount, "patient", "patients") & Environment.NewLine &
            Environment.NewLine &
            "Check Amount: " & summary.CheckAmount.ToString("C2") & Environment.NewLine &
            "Applied: " & summary.Applied.ToString("C2") & Environment.NewLine &
            "Adjusted: " & summary.Adjusted.ToString("C2") & Environment.NewLine &
            "Remaining: " & summary.Remaining.ToString("C2") & Environment.NewLine &
            Environment.NewLine &
            "This will save the staged payments and adjustments." & warning

        Using dialog As New Form()
            dialog.Text = "Post Payments?"
            dialog.FormBorderStyle = FormBorderStyle.FixedDialog
            dialog.StartPosition = FormStartPosition.CenterParent
            dialog.ClientSize = New Size(420, 300)
            dialog.MaximizeBox = False
            dialog.MinimizeBox = False
            dialog.ShowInTaskbar = False

            Dim label As New Label()
            label.Text = confirmationText
            label.AutoSize = False
            label.SetBounds(20, 18, 380, 220)
            label.Font = New Font(Me.Font.FontFamily, 9.0F, FontStyle.Regular)
            dialog.Controls.Add(label)

            Dim btPost As New Button()
            btPost.Text = "Post Payments"
            btPost.DialogResult = DialogResult.OK
            btPost.SetBounds(176, 252, 110, 28)
            dialog.Controls.Add(btPost)

            Dim btCancel As New Button()
            btCancel.Text = "Cancel"
            btCancel.DialogResult = DialogResult.Cancel
            btCancel.SetBounds(296, 252, 90, 28)
            dialog.Controls.Add(btCancel)

            dialog.AcceptButton = btPost
            dialog.CancelButton = btCancel

            Return dialog.ShowDialog(Me) = DialogResult.OK
        End Using
    End Function

    ''' <summary>
    ''' Singular only for exactly 1, so a count of 0 reads as plural.
    ''' </summary>
    Private Function Pluralize(count As Integer, singular As String, plural As String) As String
        If count = 1 Then Return singular
        Return plural
    End Function

    ''' <summary>
    ''' Saves one payment record and one adjustment record per staged visit, each only when its
    ''' amount is positive. Patient responsibility gets no record of its own; it only makes the row
    ''' count as posted, so its claim is recalculated.
    ''' </summary>
    Private Sub PostVisitRows(postedClaims As Dictionary(Of Integer, Boolean))
        For Each row As DataRow In table.Rows
            If Not IsPostableRow(row) Then Continue For

            Dim payment = SafeDec(row(COL_PAYMENT))
            Dim patientResp = SafeDec(row(COL_PATRESP))
            Dim adjustment = SafeDec(row(COL_ADJUSTMENT))

            If payment > 0D Then SavePaynAdj(row, Main.CN_PAYMENT_1, payment, False, Nothing)
            ' PostAll confirms the write-off type exists before any row is saved, so this save
            ' finds it in place.
            If adjustment > 0D Then SavePaynAdj(row, Main.CN_ADJUSTMENTS_3, adjustment, False, Nothing)

            If payment > 0D OrElse patientResp > 0D OrElse adjustment > 0D Then
                UpdateClaimAfterPost(CInt(row(COL_IDCLAIM)), CInt(row(COL_IDPATIENT)), postedClaims)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works in two passes. The first gathers the claims with any positive amount on a selected
    ''' procedure row. The second saves, per claim, one payment and one adjustment record with
    ''' per-transaction details. For example, transaction 11 with payment 50 and adjustment 10, plus
    ''' transaction 12 with payment 30, give a payment of 80 detailed 50 and 30 and an adjustment of
    ''' 10.
    ''' </summary>
    Private Sub PostProcedureRows(postedClaims As Dictionary(Of Integer, Boolean))
        Dim claimIds As New Dictionary(Of Integer, Boolean)()
        For Each row As DataRow In table.Rows
            If Not CBool(row(COL_ISPROCEDURE)) OrElse Not SafeBool(row(COL_SELECTED)) Then Continue For
            Dim payment = SafeDec(row(COL_PAYMENT))
            Dim patientResp = SafeDec(row(COL_PATRESP))
            Dim adjustment = SafeDec(row(COL_ADJUSTMENT))
            If payment > 0 OrElse patientResp > 0 OrElse adjustment > 0 Then
                Dim claimId = CInt(row(COL_IDCLAIM))
                If Not claimIds.ContainsKey(claimId) Then claimIds.Add(claimId, True)
            End If
        Next

        For Each claimId In claimIds.Keys
            Dim paymentDetails As New Dictionary(Of Integer, Decimal)()
            Dim adjustmentDetails As New Dictionary(Of Integer, Decimal)()
            Dim parentRow As DataRow = Nothing

            For Each row As DataRow In table.Rows
                If CInt(row(COL_IDCLAIM)) <> claimId OrElse Not CBool(row(COL_ISPROCEDURE)) OrElse Not SafeBool(row(COL_SELECTED)) Then Continue For
                ' parentRow ends as the last matching procedure row. Its claim, patient and
                ' payer-role values match every procedure row of the claim, because
                ' AddProcedureRows copies them.
                parentRow = row
                Dim idTransact = CInt(row(COL_IDTRANSACT))
                If SafeDec(row(COL_PAYMENT)) > 0 Then paymentDetails(idTransact) = SafeDec(row(COL_PAYMENT))
                If SafeDec(row(COL_ADJUSTMENT)) > 0 Then adjustmentDetails(idTransact) = SafeDec(row(COL_ADJUSTMENT))
            Next

            If parentRow Is Nothing Then Continue For
            If paymentDetails.Count > 0 Then SavePaynAdj(parentRow, Main.CN_PAYMENT_1, SumDetails(paymentDetails), True, paymentDetails)
            If adjustmentDetails.Count > 0 Then SavePaynAdj(parentRow, Main.CN_ADJUSTMENTS_3, SumDetails(adjustmentDetails), True, adjustmentDetails)
            ' The claim is recalculated even when only patient responsibility was staged.
            UpdateClaimAfterPost(CInt(parentRow(COL_IDCLAIM)), CInt(parentRow(COL_IDPATIENT)), postedClaims)
        Next
    End Sub

    ''' <summary>
    ''' Writes one payment or adjustment record and returns its saved id. The record takes claim,
    ''' patient and payer role from the row, and date, payment method and check number from the
    ''' header. With isDetails, one detail row per transaction is saved against that id, so the
    ''' record must be saved before its details.
    ''' </summary>
    Private Function SavePaynAdj(row As DataRow, pnbType As Integer, amount As Decimal, isDetails As Boolean, details As Dictionary(Of Integer, Decimal)) As Integer
        Dim rw = Main.DM.PaynAdj.GetNewRow()
        rw("ID") = 0
        rw("IDCLAIMS") = CInt(row(COL_IDCLAIM))
        rw(COL_IDPATIENT) = CInt(row(COL_IDPATIENT))
        rw("PNBTYPE") = pnbType
        Dim pnbType2 = CInt(row(COL_PNBTYPE2))
        rw(COL_PNBTYPE2) = pnbType2
        ' The insurance detail id is fetched again through Main.GetInsurDetId from the payer role,
        ' not copied from the row.
        rw(COL_IDINSURDET) = Main.GetInsurDetId(pnbType2, CInt(row(COL_IDCLAIM)))
        ' Only the date part of the picker is stored.
        rw("PNBDATE") = dtPaymentDate.Value.Date
        rw("IDPMTYPE") = DirectCast(cmbPaymentType.SelectedItem, LookupItem).Id
        ' Adjustments carry the write-off type id. PostAll already ensured the type exists; the
        ' throw here aborts the run if it is still missing.
        If pnbType = Main.CN_ADJUSTMENTS_3 Then
            Dim writeOffPayType = GetContractualWriteOffPayTypeId()
            If writeOffPayType <= 0 Then Throw New InvalidOperationException("Contractual Write Off adjustment type is required before posting adjustments.")
            rw("IDPAYTYPE") = writeOffPayType
        Else
            rw("IDPAYTYPE") = 0
        End If
        rw("REFUND") = False
        rw("CHECKNO") = txtCheckNo.Text.Trim()
        rw("AMOUNT") = amount
        rw("NOTE") = "Rapid Bulk Posting"
        rw("ISPRNNOTE") = False
        rw("ISDETAILS") = isDetails
        rw("IDCOPAY") = 0
        rw("COPAYAMO") = 0D

        Dim idPaynAdj = Main.DM.PaynAdj.SaveRow(rw)
        If isDetails AndAlso details IsNot Nothing Then
            For Each idTransact In details.Keys
                Dim detail = Main.DM.PaynAdjDetails.GetNewRow()
                detail("IDPAYNADJ") = idPaynAdj
                detail(COL_IDTRANSACT) = idTransact
                detail("AMOUNT") = details(idTransact)
                Main.DM.PaynAdjDetails.SaveRowById(detail, 0)
            Next
        End If

        Return idPaynAdj
    End Function

    ''' <summary>
    ''' Returns the cached id once it is positive. Otherwise it scans PAYTYPE for a name matching
    ''' "Contractual Write Off" after normalisation. If none matches, it asks whether to create the
    ''' type; declining returns 0, which callers treat as missing. A newly created type's id is
    ''' cached.
    ''' </summary>
    Private Function GetContractualWriteOffPayTypeId() As Integer
        If contractualWriteOffPayTypeId > 0 Then Return contractualWriteOffPayTypeId

        Dim dv = Main.DM.GetData("select ID, NAME from PAYTYPE")
        If dv IsNot Nothing Then
            For Each rw As DataRow In dv.Table.Rows
                If NormalizePayTypeName(CStr(rw("NAME"))) = NormalizePayTypeName("Contractual Write Off") Then
                    contractualWriteOffPayTypeId = CInt(rw("ID"))
                    Return contractualWriteOffPayTypeId
                End If
            Next
        End If

        If MessageBox.Show("A ""Contractual Write Off"" adjustment type is required to post adjustments. Would you like to create it now?", "Missing Adjustment Type", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return 0

        Dim rowPayType = Main.DM.PayType.GetRowAddById(0)
        rowPayType("NAME") = "Contractual Write Off"
        contractualWriteOffPayTypeId = Main.DM.PayType.SaveRowById(rowPayType, 0)
        Return contractualWriteOffPayTypeId
    End Function

    ''' <summary>
    ''' Trims, turns hyphens into spaces and upper-cases, so "contractual write-off" matches
    ''' "Contractual Write Off". Null gives "".
    ''' </summary>
    Private Function NormalizePayTypeName(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Trim().Replace("-", " ").ToUpperInvariant()
    End Function

    ''' <summary>
    ''' Runs at most once per claim per posting run, guarded by postedClaims. It reads the claim's
    ''' balance and patient portion after the new records are saved, stores them, and refreshes the
    ''' paid flag. It calls SetClaimsStatShow with False when the balance is zero, then updates the
    ''' patient's balance and the claim's flags.
    ''' </summary>
    Private Sub UpdateClaimAfterPost(idClaim As Integer, idPatient As Integer, postedClaims As Dictionary(Of Integer, Boolean))
        If postedClaims.ContainsKey(idClaim) Then Return

        Dim balance = Main.DM.GetClaimBalance(idClaim, True)
        Dim patientPortion = Main.DM.GetClaimPatPortion(idClaim, idPatient)
        Main.DM.SaveClaimBalances(idClaim, balance, patientPortion)
        Main.DM.UpdateClaimPaidFlag(idClaim)
        If balance = 0D Then Main.DM.SetClaimsStatShow(idClaim, False)
        Main.DM.UpdatePatientBalance(idPatient)
        Main.DM.CalcClaimPaynAdjFlags(idClaim)
        postedClaims.Add(idClaim, True)
    End Sub

    ''' <summary>
    ''' Sums the detail amounts, giving the record total for procedure posting.
    ''' </summary>
    Private Function SumDetails(details As Dictionary(Of Integer, Decimal)) As Decimal
        Dim total As Decimal = 0D
        For Each amount In details.Values
            total += amount
        Next
        Return total
    End Function

    ''' <summary>
    ''' Walks the whole table like UpdateTotals, but counts only postable rows with a positive
    ''' amount. Warnings are the Review rows among those, and visits are distinct claim ids.
    ''' Remaining is again the check amount minus payments.
    ''' </summary>
    Private Function GetPostingSummary() As PostingSummary
        Dim summary As New PostingSummary()
        summary.CheckAmount = ParseCurrency(txtCheckAmount.Text)

        Dim patients As New Dictionary(Of Integer, Boolean)()
        Dim claims As New Dictionary(Of Integer, Boolean)()

        For Each row As DataRow In table.Rows
            If Not IsPostableRow(row) Then Continue For

            Dim payment = SafeDec(row(COL_PAYMENT))
            Dim patientResp = SafeDec(row(COL_PATRESP))
            Dim adjustment = SafeDec(row(COL_ADJUSTMENT))

            If payment > 0D OrElse patientResp > 0D OrElse adjustment > 0D Then
                summary.StagedCount += 1
                summary.Applied += payment
                summary.Adjusted += adjustment
                If CStr(row(COL_NEXTSTEP)) = "Review" Then summary.WarningCount += 1
                If Not patients.ContainsKey(CInt(row(COL_IDPATIENT))) Then patients.Add(CInt(row(COL_IDPATIENT)), True)
                If Not claims.ContainsKey(CInt(row(COL_IDCLAIM))) Then claims.Add(CInt(row(COL_IDCLAIM)), True)
            End If
        Next

        summary.Remaining = summary.CheckAmount - summary.Applied
        summary.PatientCount = patients.Count
        summary.VisitCount = claims.Count
        Return summary
    End Function

    ''' <summary>
    ''' Returns the table row behind the grid's current row, or Nothing when there is none.
    ''' </summary>
    Private Function CurrentDataRow() As DataRow
        If grid.CurrentRow Is Nothing Then Return Nothing
        Dim rowView = TryCast(grid.CurrentRow.DataBoundItem, DataRowView)
        If rowView Is Nothing Then Return Nothing
        Return rowView.Row
    End Function

    ''' <summary>
    ''' Decimal values pass through, and null or DBNull give 0. Anything else is parsed as currency
    ''' text, so unreadable text also gives 0.
    ''' </summary>
    Private Function SafeDec(value As Object) As Decimal
        If value Is Nothing OrElse value Is DBNull.Value Then Return 0D
        If TypeOf value Is Decimal Then Return CDec(value)
        Return ParseCurrency(value.ToString())
    End Function

    ''' <summary>
    ''' Null and DBNull give 0. Other values go through CInt and throw if they can't be converted.
    ''' </summary>
    Private Function SafeInt(value As Object) As Integer
        If value Is Nothing OrElse value Is DBNull.Value Then Return 0
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Null and DBNull give False. Other values go through CBool and throw if they can't be
    ''' converted.
    ''' </summary>
    Private Function SafeBool(value As Object) As Boolean
        If value Is Nothing OrElse value Is DBNull.Value Then Return False
        Return CBool(value)
    End Function

    ''' <summary>
    ''' Strips dollar signs and commas, then parses with NumberStyles.Any in the current culture. A
    ''' failed parse leaves result at 0, so bad input counts as zero. For example, "$1,234.50" gives
    ''' 1234.50, and "(12.00)" gives -12.00 because NumberStyles.Any allows parentheses.
    ''' </summary>
    Private Function ParseCurrency(text As String) As Decimal
        Dim result As Decimal = 0D
        If String.IsNullOrWhiteSpace(text) Then Return 0D
        Decimal.TryParse(text.Replace("$", "").Replace(",", "").Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, result)
        Return result
    End Function
End Class
