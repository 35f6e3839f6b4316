''' <summary>
''' Lists procedure-code fees in an editable grid so the user can select codes, apply one amount to
''' all of them at once, optionally as an S-Cut/modifier variation, and save the result. LoadData
''' adds tracking columns to the fee table: SELECTED mirrors the grid selection, SOURCE_ID and
''' BULK_IS_NEW mark rows created in memory, and the ORIG_* columns hold the baseline that the save
''' compares against. Apply either updates the matching fee row for each selected code or adds a new
''' row with a temporary negative ID, and it records snapshots so the last apply can be undone. Save
''' then writes only the rows that differ from their baseline through Main.DM.ProcCode and closes
''' the form.
''' </summary>
Public Class FrProcCodeBulkFees
    Inherits bsFormRf

    ''' <summary>
    ''' Snapshot of one row's fee fields taken before an apply changes that row; IsNewRow means the
    ''' apply created the row, so undo deletes it instead of restoring values.
    ''' </summary>
    Private Class BulkFeeUndoState
        Public RowId As Integer
        Public Dollars As Decimal
        Public SCut As String
        Public IdModif1 As Integer
        Public IdModif2 As Integer
        Public IsNewRow As Boolean
    End Class

    Private dvProcCode As DataView
    Private dtModifiers As DataTable
    ''' <summary>
    ''' Stays False until FormNew finishes, so TextChanged raised during construction does not
    ''' filter a view that is not built yet.
    ''' </summary>
    Private IsLoaded2 As Boolean = False
    ''' <summary>
    ''' While True, SelectionChanged skips copying the grid selection into the SELECTED flags, so a
    ''' programmatic ClearSelection cannot wipe them.
    ''' </summary>
    Private IsSyncingSelection As Boolean = False
    Private IsDataChangedLocal As Boolean = False
    ''' <summary>
    ''' Keyed by row ID. It is Nothing before the first apply and after an undo, and each apply
    ''' replaces it, so only the latest apply can be undone.
    ''' </summary>
    Private LastApplyUndo As Dictionary(Of Integer, BulkFeeUndoState)
    ''' <summary>
    ''' Temporary IDs for created rows count down from -1 (-1, -2, ...) so they stay distinct from
    ''' each other and fall into the save's ID &lt;= 0 insert path.
    ''' </summary>
    Private NextTempBulkId As Integer = -1

    Public Sub New()
        InitializeComponent()

        Call FormNew()
    End Sub

    ''' <summary>
    ''' True only when the last save pass wrote at least one row; False until a save runs.
    ''' </summary>
    Public ReadOnly Property IsDataChanged2() As Boolean
        Get
            Return IsDataChangedLocal
        End Get
    End Property

    ''' <summary>
    ''' Modifiers must load before the combos and the grid because both bind dtModifiers, and the
    ''' fee view must exist before GridInit binds it.
    ''' </summary>
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor

        Call LoadModifierData()
        Call InitApplyModifierCombos()
        Call LoadData()
        Call GridInit()
        Call UpdateSelectedCount()
        Call UpdateUndoButton()

        IsLoaded2 = True
        Cursor = Cursors.Default
    End Sub

    Private Sub LoadModifierData()
        Dim dvModifiers As DataView = Main.DM.Modifier.GetDataView()

        ' The copy lets the blank row be inserted without touching the table behind the shared
        ' modifier view.
        dtModifiers = dvModifiers.Table.Copy()

        ' The blank row with ID 0 stands for "no modifier", matching the 0 that GetRowInt returns
        ' for a null IDMODIF and the 0 the apply combos start on.
        If dtModifiers.Columns.Contains("ID") Then
            Dim rwModifierNone As DataRow = dtModifiers.NewRow
            rwModifierNone("ID") = 0
            rwModifierNone("CODE") = ""
            rwModifierNone("NAME") = ""
            dtModifiers.Rows.InsertAt(rwModifierNone, 0)
        End If
    End Sub

    Private Sub InitApplyModifierCombos()
        If dtModifiers IsNot Nothing Then
            ' Each combo gets its own copy so that the two controls do not share one binding
            ' position and move together.
            CmApplyModifier1.DataSource = dtModifiers.Copy()
            CmApplyModifier1.DisplayMember = "CODE"
            CmApplyModifier1.ValueMember = "ID"
            CmApplyModifier1.SelectedValue = 0

            CmApplyModifier2.DataSource = dtModifiers.Copy()
            CmApplyModifier2.DisplayMember = "CODE"
            CmApplyModifier2.ValueMember = "ID"
            CmApplyModifier2.SelectedValue = 0
        End If
    End Sub

    Private Sub LoadData()
        ' Rows are ordered by trimmed S-Cut followed by trimmed code.
        dvProcCode = Main.DM.GetData("SELECT ID, CODE, NAME, SCUT, IDMODIF, IDMODIF2, DOLLARS, ISDOLLARS FROM PROCCODE ORDER BY CONCAT(TRIM(SCUT),TRIM(CODE))")
        dvProcCode.Table.TableName = "PROCCODEBULKFEES"

        ' Adds the tracking columns only if they are absent, so they are created once per table.
        If Not dvProcCode.Table.Columns.Contains("SELECTED") Then
            dvProcCode.Table.Columns.Add("SELECTED", GetType(Boolean))
            dvProcCode.Table.Columns.Add("SOURCE_ID", GetType(Integer))
            dvProcCode.Table.Columns.Add("BULK_IS_NEW", GetType(Boolean))
            dvProcCode.Table.Columns.Add("ORIG_SCUT", GetType(String))
            dvProcCode.Table.Columns.Add("ORIG_IDMODIF", GetType(Integer))
            dvProcCode.Table.Columns.Add("ORIG_IDMODIF2", GetType(Integer))
            dvProcCode.Table.Columns.Add("ORIG_DOLLARS", GetType(Decimal))
        End If

        ' Baselines go through the same null-to-0/"" helpers the save uses, so a null DOLLARS
        ' loaded as 0 is not later counted as a change.
        For Each rw As DataRow In dvProcCode.Table.Rows
            rw("SELECTED") = False
            rw("SOURCE_ID") = CInt(rw("ID"))
            rw("BULK_IS_NEW") = False
            rw("ORIG_SCUT") = GetRowString(rw, "SCUT")
            rw("ORIG_IDMODIF") = GetRowInt(rw, "IDMODIF")
            rw("ORIG_IDMODIF2") = GetRowInt(rw, "IDMODIF2")
            rw("ORIG_DOLLARS") = GetRowDecimal(rw, "DOLLARS")
        Next
    End Sub

    Private Sub GridInit()
        Dim colSelect As New DataGridViewCheckBoxColumn
        Dim colCode As New DataGridViewTextBoxColumn
        Dim colDescription As New DataGridViewTextBoxColumn
        Dim colSCut As New DataGridViewTextBoxColumn
        Dim colModifier1 As New DataGridViewComboBoxColumn
        Dim colModifier2 As New DataGridViewComboBoxColumn
        Dim colDollars As New DataGridViewTextBoxColumn

        ' Columns are built by hand so the ID, ISDOLLARS and tracking columns stay out of the
        ' grid.
        GridFees.AutoGenerateColumns = False
        GridFees.Columns.Clear()

        colSelect.DataPropertyName = "SELECTED"
        colSelect.HeaderText = ""
        colSelect.Name = "colSelect"
        ' The checkbox cannot be clicked; it shows the SELECTED flag, which follows row selection
        ' through SelectionChanged.
        colSelect.ReadOnly = True
        colSelect.Width = 35
        colSelect.Resizable = DataGridViewTriState.False

        colCode.DataPropertyName = "CODE"
        colCode.HeaderText = "Code"
        colCode.Name = "colCode"
        colCode.ReadOnly = True
        colCode.Width = 90

        colDescription.DataPropertyName = "NAME"
        colDescription.HeaderText = "Description"
        colDescription.Name = "colDescription"
        colDescription.ReadOnly = True
        colDescription.Width = 300
        colDescription.DefaultCellStyle.ForeColor = Color.FromArgb(90, 90, 90)

        colSCut.DataPropertyName = "SCUT"
        colSCut.HeaderText = "S-Cut"
        colSCut.Name = "colSCut"
        colSCut.Width = 90

        ' Both modifier columns store the ID and display CODE, so a value of 0 shows as the blank
        ' row.
        colModifier1.DataPropertyName = "IDMODIF"
        colModifier1.HeaderText = "Modifier 1"
        colModifier1.Name = "colModifier1"
        colModifier1.Width = 110
        colModifier1.DataSource = dtModifiers
        colModifier1.DisplayMember = "CODE"
        colModifier1.ValueMember = "ID"
        colModifier1.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        colModifier1.FlatStyle = FlatStyle.Flat

        colModifier2.DataPropertyName = "IDMODIF2"
        colModifier2.HeaderText = "Modifier 2"
        colModifier2.Name = "colModifier2"
        colModifier2.Width = 110
        colModifier2.DataSource = dtModifiers.Copy()
        colModifier2.DisplayMember = "CODE"
        colModifier2.ValueMember = "ID"
        colModifier2.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        colModifier2.FlatStyle = FlatStyle.Flat

        colDollars.DataPropertyName = "DOLLARS"
        colDollars.HeaderText = "$ Per Unit"
        colDollars.Name = "colDollars"
        colDollars.Width = 110
        colDollars.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Shows two decimals, for example 12.5 displays as 12.50.
        colDollars.DefaultCellStyle.Format = "N2"

        GridFees.Columns.Add(colSelect)
        GridFees.Columns.Add(colCode)
        GridFees.Columns.Add(colDescription)
        GridFees.Columns.Add(colSCut)
        GridFees.Columns.Add(colModifier1)
        GridFees.Columns.Add(colModifier2)
        GridFees.Columns.Add(colDollars)
        GridFees.DataSource = dvProcCode
        GridFees.ClearSelection()
    End Sub

    ''' <summary>
    ''' A null becomes 0 so that comparisons and snapshots never meet DBNull.
    ''' </summary>
    Private Function GetRowInt(ByVal rw As DataRow, ByVal columnName As String) As Integer
        If rw.IsNull(columnName) Then
            Return 0
        End If

        Return CInt(rw(columnName))
    End Function

    Private Function GetRowDecimal(ByVal rw As DataRow, ByVal columnName As String) As Decimal
        If rw.IsNull(columnName) Then
            Return 0
        End If

        Return CDec(rw(columnName))
    End Function

    ''' <summary>
    ''' A null becomes "" and values are trimmed, so padded stored text compares equal to typed
    ''' text.
    ''' </summary>
    Private Function GetRowString(ByVal rw As DataRow, ByVal columnName As String) As String
        If rw.IsNull(columnName) Then
            Return ""
        End If

        Return CStr(rw(columnName)).Trim()
    End Function

    ''' <summary>
    ''' Counts across the whole table, so rows hidden by the search filter still count when their
    ''' flag is set.
    ''' </summary>
    Private Function GetSelectedRowCount() As Integer
        Dim cnt As Integer = 0

        For Each rw As DataRow In dvProcCode.Table.Rows
            If CBool(rw("SELECTED")) Then
                cnt += 1
            End If
        Next

        Return cnt
    End Function

    Private Sub UpdateSelectedCount()
        LbSelectedCount.Text = GetSelectedRowCount().ToString() & " rows selected"
    End Sub

    ''' <summary>
    ''' Re-selects the visible grid rows whose SELECTED flag is set. Rows hidden by the filter are
    ''' not in GridFees.Rows, so their flags are left alone.
    ''' </summary>
    Private Sub RestoreGridSelectionFromFlags()
        IsSyncingSelection = True
        GridFees.ClearSelection()

        For Each row As DataGridViewRow In GridFees.Rows
            If TypeOf row.DataBoundItem Is DataRowView Then
                row.Selected = CBool(CType(row.DataBoundItem, DataRowView).Row("SELECTED"))
            End If
        Next

        IsSyncingSelection = False
        UpdateSelectedCount()
    End Sub

    Private Sub UpdateUndoButton()
        BtUndoLastApply.Enabled = LastApplyUndo IsNot Nothing AndAlso LastApplyUndo.Count > 0
    End Sub

    ''' <summary>
    ''' Filters the view to rows whose code, description or S-Cut contains the search text, then
    ''' restores the selection from the flags.
    ''' </summary>
    Private Sub ApplySearchFilter()
        ' Quotes are doubled for the RowFilter string literal, and "[", "]", "%" and "*" are
        ' bracketed so LIKE reads them literally.
        Dim searchText As String = System.Text.RegularExpressions.Regex.Replace(TxSearch.Text.Trim(), "[\[\]%*]", "[$0]").Replace("'", "''")

        ' Rebinding raises SelectionChanged; the flags are kept until the selection is restored.
        IsSyncingSelection = True

        ' Empty search text shows every row again.
        If searchText = "" Then
            dvProcCode.RowFilter = ""
        Else
            ' Convert turns each column into a string so LIKE also works if the column is not
            ' text; for example "992" matches any code, name or S-Cut containing it.
            dvProcCode.RowFilter =
                "Convert(CODE, 'System.String') LIKE '%" & searchText & "%'" &
                " OR Convert(NAME, 'System.String') LIKE '%" & searchText & "%'" &
                " OR Convert(SCUT, 'System.String') LIKE '%" & searchText & "%'"
        End If

        Call RestoreGridSelectionFromFlags()
    End Sub

    ''' <summary>
    ''' A null fee counts as 0, which feeds undo snapshots and the save's change check.
    ''' </summary>
    Private Function GetCurrentFeeValue(ByVal row As DataRow) As Decimal
        If row.IsNull("DOLLARS") Then
            Return 0D
        End If

        Return CDec(row("DOLLARS"))
    End Function

    ''' <summary>
    ''' Returns 0 (no modifier) when nothing is chosen or when SelectedValue is still the bound row
    ''' object rather than an ID.
    ''' </summary>
    Private Function GetComboSelectedId(ByVal combo As ComboBox) As Integer
        If combo Is Nothing OrElse combo.SelectedValue Is Nothing Then Return 0
        If TypeOf combo.SelectedValue Is DataRowView Then Return 0
        Return CInt(combo.SelectedValue)
    End Function

    ''' <summary>
    ''' Returns the first non-deleted row whose trimmed code and S-Cut match ignoring case and whose
    ''' modifier IDs match exactly, or Nothing. For example, ("99213", "", 0, 0) finds the plain
    ''' 99213 row that has no variation.
    ''' </summary>
    Private Function FindProcCodeFeeRow(ByVal code As String, ByVal sCut As String, ByVal idModif1 As Integer, ByVal idModif2 As Integer) As DataRow
        For Each rw As DataRow In dvProcCode.Table.Rows
            If rw.RowState = DataRowState.Deleted Then Continue For
            If String.Compare(GetRowString(rw, "CODE"), code.Trim(), True) <> 0 Then Continue For
            If String.Compare(GetRowString(rw, "SCUT"), sCut.Trim(), True) <> 0 Then Continue For
            If GetRowInt(rw, "IDMODIF") <> idModif1 Then Continue For
            If GetRowInt(rw, "IDMODIF2") <> idModif2 Then Continue For
            Return rw
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds an in-memory row that copies code and name from the source. The ORIG_* columns are
    ''' set to the new values, but BULK_IS_NEW True still makes the save insert it.
    ''' </summary>
    Private Function AddBulkFeeRow(ByVal sourceRow As DataRow, ByVal sCut As String, ByVal idModif1 As Integer, ByVal idModif2 As Integer, ByVal amount As Decimal) As DataRow
        Dim newRow As DataRow = dvProcCode.Table.NewRow()
        Dim sourceId As Integer = CInt(sourceRow("SOURCE_ID"))

        newRow("ID") = NextTempBulkId
        NextTempBulkId -= 1

        newRow("CODE") = GetRowString(sourceRow, "CODE")
        newRow("NAME") = GetRowString(sourceRow, "NAME")
        newRow("SCUT") = sCut
        newRow("IDMODIF") = idModif1
        newRow("IDMODIF2") = idModif2
        newRow("DOLLARS") = amount
        ' ISDOLLARS is True only for a positive amount, so an amount of 0 gives False.
        newRow("ISDOLLARS") = (amount > 0)
        newRow("SELECTED") = False
        newRow("SOURCE_ID") = sourceId
        newRow("BULK_IS_NEW") = True
        newRow("ORIG_SCUT") = sCut
        newRow("ORIG_IDMODIF") = idModif1
        newRow("ORIG_IDMODIF2") = idModif2
        newRow("ORIG_DOLLARS") = amount

        dvProcCode.Table.Rows.Add(newRow)

        Return newRow
    End Function

    ''' <summary>
    ''' Only the first snapshot per row ID is kept. If two selected sources share a code and hit the
    ''' same target, undo still restores the state from before the apply, and a row created then hit
    ''' again keeps IsNewRow True.
    ''' </summary>
    Private Sub AddUndoState(ByVal rw As DataRow, ByVal isNewRow As Boolean)
        Dim rowId As Integer = CType(rw("ID"), Integer)
        If LastApplyUndo.ContainsKey(rowId) Then Return

        Dim state As New BulkFeeUndoState()
        state.RowId = rowId
        state.Dollars = GetCurrentFeeValue(rw)
        state.SCut = GetRowString(rw, "SCUT")
        state.IdModif1 = GetRowInt(rw, "IDMODIF")
        state.IdModif2 = GetRowInt(rw, "IDMODIF2")
        state.IsNewRow = isNewRow
        LastApplyUndo.Add(rowId, state)
    End Sub

    ''' <summary>
    ''' For example, counts 3, 1, 2 give "3 selected codes updated.  1 new fee variations created.
    ''' 2 existing fee rows updated."; zero counts for created or updated rows are left out.
    ''' </summary>
    Private Sub SetResultFeedback(ByVal selectedCount As Integer, ByVal createdCount As Integer, ByVal updatedCount As Integer)
        Dim messageParts As New List(Of String)()
        messageParts.Add(selectedCount.ToString() & " selected codes updated.")
        If createdCount > 0 Then
            messageParts.Add(createdCount.ToString() & " new fee variations created.")
        End If
        If updatedCount > 0 Then
            messageParts.Add(updatedCount.ToString() & " existing fee rows updated.")
        End If
        LbHint.Text = String.Join("  ", messageParts.ToArray())
    End Sub

    ''' <summary>
    ''' Moves to the fee cell of the next or previous row and opens it for editing; nothing happens
    ''' past the first or last row.
    ''' </summary>
    Private Sub MoveFeeEdit(ByVal moveDown As Boolean)
        Dim rowIndex As Integer = GridFees.CurrentCell.RowIndex
        Dim colIndex As Integer = GridFees.Columns("colDollars").Index

        If moveDown Then
            rowIndex += 1
        Else
            rowIndex -= 1
        End If

        If rowIndex >= 0 AndAlso rowIndex < GridFees.Rows.Count Then
            GridFees.CurrentCell = GridFees.Rows(rowIndex).Cells(colIndex)
            GridFees.BeginEdit(True)
        End If
    End Sub

    Private Sub TxSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxSearch.TextChanged
        If IsLoaded2 Then Call ApplySearchFilter()
    End Sub

    Private Sub GridFees_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridFees.SelectionChanged
        If IsSyncingSelection Then Return

        ' Only visible rows are written, so selections on rows hidden by the filter survive a
        ' search change.
        For Each row As DataGridViewRow In GridFees.Rows
            If TypeOf row.DataBoundItem Is DataRowView Then
                CType(row.DataBoundItem, DataRowView).Row("SELECTED") = row.Selected
            End If
        Next

        UpdateSelectedCount()
    End Sub

    ''' <summary>
    ''' Only the fee column is checked. Blank input is stored as 0, and unparsable text cancels
    ''' validation, which keeps the user in the cell.
    ''' </summary>
    Private Sub GridFees_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles GridFees.CellValidating
        Dim columnName As String = GridFees.Columns(e.ColumnIndex).Name
        Dim newValue As String = CStr(e.FormattedValue).Trim()
        Dim dollarsValue As Decimal

        If columnName = "colDollars" Then
            If newValue = "" Then
                GridFees.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0D
            ElseIf Decimal.TryParse(newValue, dollarsValue) = False Then
                MsgBox("Please enter a valid fee amount.", Main.CStl(48), "Bulk Procedure Fees")
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' In the fee column, Enter commits the edit and moves down, Tab moves down, and Shift+Tab
    ''' moves up. The key is suppressed so the grid's own navigation does not also run.
    ''' </summary>
    Private Sub GridFees_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridFees.KeyDown
        If GridFees.CurrentCell Is Nothing Then Return
        If GridFees.Columns(GridFees.CurrentCell.ColumnIndex).Name <> "colDollars" Then Return

        If e.KeyCode = Keys.Enter Then
            GridFees.EndEdit()
            e.SuppressKeyPress = True
            e.Handled = True
            Call MoveFeeEdit(True)
        ElseIf e.KeyCode = Keys.Tab Then
            GridFees.EndEdit()
            e.SuppressKeyPress = True
            e.Handled = True
            Call MoveFeeEdit(Not e.Shift)
        End If
    End Sub

    Private Sub BtApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtApply.Click
        Dim selectedRows As New List(Of DataRow)
        Dim rw As DataRow
        Dim targetRow As DataRow
        Dim applyAmount As Decimal
        Dim applySCut As String
        Dim idModif1 As Integer
        Dim idModif2 As Integer
        Dim selectedRowCount As Integer
        Dim createdRowCount As Integer = 0
        Dim updatedRowCount As Integer = 0

        applySCut = TxApplySCut.Text.Trim()
        idModif1 = GetComboSelectedId(CmApplyModifier1)
        idModif2 = GetComboSelectedId(CmApplyModifier2)

        ' The amount is validated before the selection check, so an invalid amount is reported
        ' first.
        If Decimal.TryParse(TxApplyAmount.Text.Trim(), applyAmount) = False Then
            MsgBox("Please enter a valid amount.", Main.CStl(48), "Bulk Procedure Fees")
            Return
        End If

        If GetSelectedRowCount() = 0 Then
            MsgBox("Please select one or more procedure codes.", Main.CStl(48), "Bulk Procedure Fees")
            Return
        End If

        ' Commits any pending cell edit so that lookups and snapshots see the values the user just
        ' typed.
        GridFees.EndEdit()
        Me.BindingContext(dvProcCode).EndCurrentEdit()

        For Each rw In dvProcCode.Table.Rows
            If rw.RowState <> DataRowState.Deleted AndAlso CBool(rw("SELECTED")) Then
                selectedRows.Add(rw)
            End If
        Next

        selectedRowCount = selectedRows.Count
        ' Any S-Cut or a non-zero modifier makes the target a variation row; otherwise the target
        ' is the code's plain row with blank S-Cut and no modifiers.
        Dim hasVariationTarget As Boolean = (applySCut.Length > 0 OrElse idModif1 > 0 OrElse idModif2 > 0)

        ' A fresh dictionary for each apply discards the previous apply's undo data.
        LastApplyUndo = New Dictionary(Of Integer, BulkFeeUndoState)()

        For Each sourceRow As DataRow In selectedRows
            If hasVariationTarget Then
                ' The target is searched by code rather than being the selected row itself. For
                ' example, selecting the S-Cut "A" row of 99213 and applying with nothing else set
                ' updates the plain 99213 row, or creates one if none exists.
                targetRow = FindProcCodeFeeRow(GetRowString(sourceRow, "CODE"), applySCut, idModif1, idModif2)
            Else
                targetRow = FindProcCodeFeeRow(GetRowString(sourceRow, "CODE"), "", 0, 0)
            End If

            If targetRow Is Nothing Then
                targetRow = AddBulkFeeRow(sourceRow, If(hasVariationTarget, applySCut, ""), If(hasVariationTarget, idModif1, 0), If(hasVariationTarget, idModif2, 0), applyAmount)
                AddUndoState(targetRow, True)
                createdRowCount += 1
            Else
                ' The snapshot is taken before any field is overwritten.
                AddUndoState(targetRow, False)
                ' The lookup already matched these values ignoring case and nulls, so these writes
                ' only normalize letter case or replace null with "" or 0.
                targetRow("SCUT") = If(hasVariationTarget, applySCut, "")
                targetRow("IDMODIF") = If(hasVariationTarget, idModif1, 0)
                targetRow("IDMODIF2") = If(hasVariationTarget, idModif2, 0)
                targetRow("DOLLARS") = applyAmount
                targetRow("ISDOLLARS") = (applyAmount > 0)
                ' Each selected source either creates or updates exactly one row, so created plus
                ' updated always equals the selected count.
                updatedRowCount += 1
            End If
        Next

        UpdateUndoButton()
        SetResultFeedback(selectedRowCount, createdRowCount, updatedRowCount)
        GridFees.Refresh()
    End Sub

    Private Sub BtUndoLastApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtUndoLastApply.Click
        If LastApplyUndo Is Nothing OrElse LastApplyUndo.Count = 0 Then Return

        ' Select() returns an array of current rows, so deleting rows inside the loop does not
        ' disturb the enumeration.
        For Each rw As DataRow In dvProcCode.Table.Select()
            Dim rowId As Integer = CInt(rw("ID"))

            If LastApplyUndo.ContainsKey(rowId) Then
                Dim state As BulkFeeUndoState = LastApplyUndo(rowId)
                If state.IsNewRow Then
                    ' Rows added by the apply were never accepted, so Delete removes them from the
                    ' table entirely.
                    rw.Delete()
                Else
                    rw("SCUT") = state.SCut
                    rw("IDMODIF") = state.IdModif1
                    rw("IDMODIF2") = state.IdModif2
                    rw("DOLLARS") = state.Dollars
                    rw("ISDOLLARS") = (state.Dollars > 0)
                End If
            End If
        Next

        ' Undo is single-level: after it runs, the button stays disabled until the next apply.
        LastApplyUndo = Nothing
        UpdateUndoButton()
        LbHint.Text = "Last apply undone."
        GridFees.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the fee to 0 on every flagged row, including rows hidden by the filter. It records no
    ''' undo snapshot and leaves ISDOLLARS as it is, but the save recomputes ISDOLLARS from the fee.
    ''' </summary>
    Private Sub BtClearSelectedFee_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClearSelectedFee.Click
        If GetSelectedRowCount() = 0 Then Return

        For Each rw As DataRow In dvProcCode.Table.Rows
            If CBool(rw("SELECTED")) Then
                rw("DOLLARS") = 0D
            End If
        Next

        GridFees.Refresh()
    End Sub

    Private Sub BtSaveChanges_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtSaveChanges.Click
        Dim rw As DataRow
        Dim rwOrig As DataRow
        Dim recordId As Integer
        Dim currentSCut As String
        Dim currentIdModif1 As Integer
        Dim currentIdModif2 As Integer
        Dim currentDollars As Decimal
        Dim dataChanged As Boolean = False
        Dim rowChanged As Boolean
        Dim isNewRow As Boolean
        Dim sourceId As Integer
        Dim createdRowCount As Integer = 0
        Dim updatedRowCount As Integer = 0

        GridFees.EndEdit()
        Me.BindingContext(dvProcCode).EndCurrentEdit()

        ' Each row that is not deleted is compared with its baseline; rows that still match their
        ' baseline are skipped.
        For Each rw In dvProcCode.Table.Rows
            If rw.RowState <> DataRowState.Deleted Then
                recordId = CInt(rw("ID"))
                currentSCut = GetRowString(rw, "SCUT")
                currentIdModif1 = GetRowInt(rw, "IDMODIF")
                currentIdModif2 = GetRowInt(rw, "IDMODIF2")
                currentDollars = GetCurrentFeeValue(rw)
                isNewRow = CBool(rw("BULK_IS_NEW"))
                ' A created row always counts as changed. Otherwise any difference in S-Cut,
                ' either modifier or fee against the ORIG_* baseline triggers a write.
                rowChanged = isNewRow _
                    OrElse currentSCut <> GetRowString(rw, "ORIG_SCUT") _
                    OrElse currentIdModif1 <> CInt(rw("ORIG_IDMODIF")) _
                    OrElse currentIdModif2 <> CInt(rw("ORIG_IDMODIF2")) _
                    OrElse currentDollars <> CDec(rw("ORIG_DOLLARS"))

                If rowChanged Then
                    ' New rows are inserted by copying the stored row named by SOURCE_ID into a
                    ' row from GetRowAddById(0) and then overriding the variation fields. If
                    ' either lookup returns Nothing, the row is skipped without a message.
                    If isNewRow OrElse recordId <= 0 Then
                        sourceId = GetRowInt(rw, "SOURCE_ID")
                        Dim rwSource As DataRow = Main.DM.ProcCode.GetRowById2(sourceId)
                        rwOrig = Main.DM.ProcCode.GetRowAddById(0)
                        If rwOrig Is Nothing OrElse rwSource Is Nothing Then
                            Continue For
                        End If

                        Main.DM.CopyRowData(rwSource, rwOrig)
                        ' An ID of 0 tells SaveRowById to insert a record, and its returned ID
                        ' replaces the temporary negative one.
                        recordId = 0
                    Else
                        ' An existing row is updated in place by its stored ID; if that lookup
                        ' returns Nothing, the row is skipped.
                        rwOrig = Main.DM.ProcCode.GetRowById(recordId)
                        If rwOrig Is Nothing Then
                            Continue For
                        End If
                    End If

                    rwOrig("SCUT") = currentSCut
                    rwOrig("IDMODIF") = currentIdModif1
                    rwOrig("IDMODIF2") = currentIdModif2
                    rwOrig("DOLLARS") = currentDollars
                    rwOrig("ISDOLLARS") = (currentDollars > 0)

                    recordId = Main.DM.ProcCode.SaveRowById(rwOrig, recordId)
                    ' The grid row is rebased onto the stored record and its new baseline, so it
                    ' would not be written again by another pass.
                    rw("ID") = recordId
                    rw("SOURCE_ID") = recordId
                    rw("BULK_IS_NEW") = False
                    rw("ORIG_SCUT") = currentSCut
                    rw("ORIG_IDMODIF") = currentIdModif1
                    rw("ORIG_IDMODIF2") = currentIdModif2
                    rw("ORIG_DOLLARS") = currentDollars
                    dataChanged = True

                    If isNewRow Then
                        createdRowCount += 1
                    Else
                        updatedRowCount += 1
                    End If
                End If
            End If
        Next

        IsDataChangedLocal = dataChanged

        If dataChanged Then
            MsgBox(createdRowCount.ToString() & " new fee variations created." & vbCr &
                updatedRowCount.ToString() & " existing fee rows updated.",
                Main.CStl(64), "Bulk Procedure Fees")
        Else
            MsgBox("No fee changes to save.", Main.CStl(64), "Bulk Procedure Fees")
        End If

        ' The dialog closes with OK even when nothing was saved; callers learn whether rows were
        ' written from IsDataChanged2.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

End Class
