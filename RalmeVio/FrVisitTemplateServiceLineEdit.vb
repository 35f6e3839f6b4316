''' <summary>
''' Collects one service line for a visit template in a modal dialog and returns it through the
''' Friend properties when the dialog closes with OK. The constructor lays out the controls and then
''' binds the procedure combo to the procedure code data. It binds the four modifier combos to
''' copies of one modifier table that starts with a blank row whose ID is 0. Choosing or typing a
''' procedure fills the description, units, charge and first two modifiers from that procedure's
''' row. Save Line resolves the combos and the place-of-service text to IDs and parses units, charge
''' and pointer letters; it stops only when no procedure can be resolved.
''' </summary>
Friend Class FrVisitTemplateServiceLineEdit
    Inherits System.Windows.Forms.Form

    Private CmProc As System.Windows.Forms.ComboBox
    Private TxDescription As System.Windows.Forms.TextBox
    Private CmMod1 As System.Windows.Forms.ComboBox
    Private CmMod2 As System.Windows.Forms.ComboBox
    Private CmMod3 As System.Windows.Forms.ComboBox
    Private CmMod4 As System.Windows.Forms.ComboBox
    Private TxUnits As System.Windows.Forms.TextBox
    Private TxCharge As System.Windows.Forms.TextBox
    Private TxPointers As System.Windows.Forms.TextBox
    Private TxPos As System.Windows.Forms.TextBox
    ''' <summary>
    ''' True while LoadDropDownData binds the combos, so CmProc_SelectedIndexChanged ignores
    ''' selection changes caused by binding.
    ''' </summary>
    Private IsLoadingDropDowns As Boolean = False
    Private BtSave As System.Windows.Forms.Button
    Private BtCancel As System.Windows.Forms.Button

    ''' <summary>
    ''' These properties are filled in BtSave_Click just before DialogResult is set to OK. After
    ''' Cancel they keep their default values.
    ''' </summary>
    Friend Property IdProcCode() As Integer
    Friend Property IdMod1() As Integer
    Friend Property IdMod2() As Integer
    Friend Property IdMod3() As Integer
    Friend Property IdMod4() As Integer
    Friend Property Units() As Decimal
    Friend Property Charge() As Decimal
    Friend Property IdPlaceOfService() As Integer
    ''' <summary>
    ''' Each flag is True when the pointer text contains that letter, in either case and in any
    ''' order.
    ''' </summary>
    Friend Property HasPointerA() As Boolean
    Friend Property HasPointerB() As Boolean
    Friend Property HasPointerC() As Boolean
    Friend Property HasPointerD() As Boolean

    Public Sub New()
        ' LoadDropDownData binds the combos that BuildForm creates, so BuildForm must run first.
        Me.BuildForm()
        Me.LoadDropDownData()
    End Sub

    Private Sub BuildForm()
        Me.Text = "Add Service Line"
        Me.ClientSize = New System.Drawing.Size(410, 265)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.BackColor = System.Drawing.Color.FromArgb(238, 242, 247)

        Dim panel As System.Windows.Forms.Panel = New System.Windows.Forms.Panel
        panel.Location = New System.Drawing.Point(13, 42)
        panel.Size = New System.Drawing.Size(385, 178)
        panel.BackColor = System.Drawing.Color.White
        panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        Dim panelHeader As System.Windows.Forms.Label = New System.Windows.Forms.Label
        panelHeader.Location = New System.Drawing.Point(0, 0)
        panelHeader.Size = New System.Drawing.Size(385, 26)
        panelHeader.BackColor = System.Drawing.Color.FromArgb(224, 232, 243)
        panelHeader.ForeColor = System.Drawing.Color.FromArgb(0, 55, 110)
        panelHeader.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        panelHeader.Text = "  SERVICE LINE DETAILS"
        panelHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        panel.Controls.Add(panelHeader)

        ' AddComboField and AddField place a caption 16 pixels above each control inside the white
        ' panel.
        Me.CmProc = Me.AddComboField(panel, "CPT / Procedure", 12, 50, 100)
        Me.TxDescription = Me.AddField(panel, "Description", 120, 50, 255)
        ' Filled only by ApplyProcedureDefaults, from the chosen procedure's NAME and NAME2.
        Me.TxDescription.ReadOnly = True

        Me.CmMod1 = Me.AddComboField(panel, "Modifier 1", 12, 96, 80)
        Me.CmMod2 = Me.AddComboField(panel, "Modifier 2", 104, 96, 80)
        Me.CmMod3 = Me.AddComboField(panel, "Modifier 3", 196, 96, 80)
        Me.CmMod4 = Me.AddComboField(panel, "Modifier 4", 288, 96, 80)

        Me.TxUnits = Me.AddField(panel, "Units / Days", 12, 142, 80)
        Me.TxCharge = Me.AddField(panel, "Charge", 104, 142, 90)
        Me.TxPointers = Me.AddField(panel, "Diag Pointers (A-F)", 208, 142, 95)
        Me.TxPos = Me.AddField(panel, "POS", 318, 142, 50)
        ' Starting values are place-of-service code 11 and one unit. Choosing a procedure later
        ' overwrites the units.
        Me.TxPos.Text = "11"
        Me.TxUnits.Text = "1"

        Me.BtSave = New System.Windows.Forms.Button
        Me.BtSave.Location = New System.Drawing.Point(253, 231)
        Me.BtSave.Size = New System.Drawing.Size(76, 25)
        Me.BtSave.Text = "Save Line"
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(31, 84, 148)
        Me.BtSave.ForeColor = System.Drawing.Color.White
        Me.BtSave.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        AddHandler Me.BtSave.Click, AddressOf Me.BtSave_Click

        Me.BtCancel = New System.Windows.Forms.Button
        Me.BtCancel.Location = New System.Drawing.Point(337, 231)
        Me.BtCancel.Size = New System.Drawing.Size(60, 25)
        Me.BtCancel.Text = "Cancel"
        AddHandler Me.BtCancel.Click, AddressOf Me.BtCancel_Click

        Me.Controls.Add(panel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
    End Sub

    Private Sub LoadDropDownData()
        Me.IsLoadingDropDowns = True

        Dim procRows As System.Data.DataView = Main.DM.ProcCode.GetDataView()
        If procRows IsNot Nothing Then
            ' Sorting the view also sets the item order shown in the combo. CmProc_Leave relies on
            ' this when it uses a view index as the combo's SelectedIndex.
            procRows.Sort = "[CODE]"
        End If
        Me.CmProc.DataSource = procRows
        Me.CmProc.DisplayMember = "CODE"
        Me.CmProc.ValueMember = "ID"

        Dim modRows As System.Data.DataTable = New System.Data.DataTable
        modRows.Columns.Add("ID", GetType(Integer))
        modRows.Columns.Add("CODE", GetType(String))
        ' The leading blank row with ID 0 lets each modifier combo select no modifier. For that
        ' row, GetComboId returns 0 and SetComboValue uses it as its fallback.
        modRows.Rows.Add(0, "")
        Dim modView As System.Data.DataView = Main.DM.Modifier.GetDataView()
        If modView IsNot Nothing Then
            modView.Sort = "[CODE]"
            For Each rw As System.Data.DataRowView In modView
                ' Codes are trimmed so the displayed and autocompleted text matches what users
                ' type.
                modRows.Rows.Add(CInt(rw("ID")), rw("CODE").ToString().Trim())
            Next
        End If
        ' Each combo gets its own copy because combos bound to one table share a single currency
        ' position, so a selection in one combo would move all the others.
        Me.BindModifierCombo(Me.CmMod1, modRows.Copy())
        Me.BindModifierCombo(Me.CmMod2, modRows.Copy())
        Me.BindModifierCombo(Me.CmMod3, modRows.Copy())
        Me.BindModifierCombo(Me.CmMod4, modRows.Copy())

        ' Clears the automatic selection of the first procedure, so the user starts with an empty
        ' procedure box.
        Me.CmProc.SelectedIndex = -1
        Me.IsLoadingDropDowns = False

        ' Handlers are attached only after binding and clearing the selection, so no loading step
        ' applies procedure defaults.
        AddHandler Me.CmProc.SelectedIndexChanged, AddressOf Me.CmProc_SelectedIndexChanged
        AddHandler Me.CmProc.Leave, AddressOf Me.CmProc_Leave
    End Sub

    Private Sub BindModifierCombo(ByVal cm As System.Windows.Forms.ComboBox, ByVal data As System.Data.DataTable)
        cm.DataSource = data
        cm.DisplayMember = "CODE"
        cm.ValueMember = "ID"
    End Sub

    Private Function AddField(ByVal parent As System.Windows.Forms.Control, ByVal caption As String, _
                              ByVal x As Integer, ByVal y As Integer, ByVal width As Integer) As System.Windows.Forms.TextBox
        Dim lb As System.Windows.Forms.Label = New System.Windows.Forms.Label
        lb.Location = New System.Drawing.Point(x, y - 16)
        lb.Size = New System.Drawing.Size(width, 14)
        lb.Text = caption
        lb.ForeColor = System.Drawing.Color.FromArgb(54, 76, 104)
        lb.Font = New System.Drawing.Font("Segoe UI", 7.0!, System.Drawing.FontStyle.Bold)
        parent.Controls.Add(lb)

        Dim txb As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
        txb.Location = New System.Drawing.Point(x, y)
        txb.Size = New System.Drawing.Size(width, 20)
        txb.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        txb.BackColor = System.Drawing.Color.FromArgb(250, 252, 255)
        parent.Controls.Add(txb)

        Return txb
    End Function

    Private Function AddComboField(ByVal parent As System.Windows.Forms.Control, ByVal caption As String, _
                                   ByVal x As Integer, ByVal y As Integer, ByVal width As Integer) As System.Windows.Forms.ComboBox
        Dim lb As System.Windows.Forms.Label = New System.Windows.Forms.Label
        lb.Location = New System.Drawing.Point(x, y - 16)
        lb.Size = New System.Drawing.Size(width, 14)
        lb.Text = caption
        lb.ForeColor = System.Drawing.Color.FromArgb(54, 76, 104)
        lb.Font = New System.Drawing.Font("Segoe UI", 7.0!, System.Drawing.FontStyle.Bold)
        parent.Controls.Add(lb)

        Dim cm As System.Windows.Forms.ComboBox = New System.Windows.Forms.ComboBox
        cm.Location = New System.Drawing.Point(x, y)
        cm.Size = New System.Drawing.Size(width, 21)
        ' The editable drop-down with list-item autocomplete lets the user type a code. Typed text
        ' that never becomes a selected item is resolved later by CmProc_Leave or GetComboId.
        cm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        cm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        cm.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        cm.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        cm.BackColor = System.Drawing.Color.FromArgb(250, 252, 255)
        parent.Controls.Add(cm)

        Return cm
    End Function

    Private Sub CmProc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsLoadingDropDowns Then
            Return
        End If

        ' SelectedItem is a DataRowView from the bound procedure view. It is Nothing when the
        ' selection is cleared, and then the fields are left as they are.
        Dim rw As System.Data.DataRowView = TryCast(Me.CmProc.SelectedItem, System.Data.DataRowView)
        If rw IsNot Nothing Then
            Me.ApplyProcedureDefaults(rw)
        End If
    End Sub

    Private Sub CmProc_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Handles a typed code that autocomplete did not turn into a selection. The view is
        ' scanned in sorted order, which matches the combo's item order, and the first
        ' case-insensitive exact match is selected. Setting SelectedIndex also raises
        ' SelectedIndexChanged, so the defaults are applied there as well as on the next line.
        If Me.CmProc.SelectedIndex < 0 AndAlso Me.CmProc.Text.Trim().Length > 0 Then
            Dim source As System.Data.DataView = TryCast(Me.CmProc.DataSource, System.Data.DataView)
            If source IsNot Nothing Then
                For i As Integer = 0 To source.Count - 1
                    If String.Equals(source(i)("CODE").ToString().Trim(), Me.CmProc.Text.Trim(), StringComparison.OrdinalIgnoreCase) Then
                        Me.CmProc.SelectedIndex = i
                        Me.ApplyProcedureDefaults(source(i))
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub ApplyProcedureDefaults(ByVal rw As System.Data.DataRowView)
        Dim name2 As String = ""
        ' NAME2 is optional: a missing column or a DBNull value leaves it empty. The final Trim
        ' then drops the joining space, so NAME "Office visit" with no NAME2 shows "Office visit".
        If rw.Row.Table.Columns.Contains("NAME2") AndAlso Not IsDBNull(rw("NAME2")) Then
            name2 = rw("NAME2").ToString().Trim()
        End If

        Me.TxDescription.Text = (rw("NAME").ToString().Trim() & " " & name2).Trim()

        Dim units As Decimal = Me.SafeDataRowDecimal(rw, "UNIT")
        ' A missing, DBNull, unconvertible or non-positive UNIT becomes one unit.
        If units <= 0 Then
            units = 1D
        End If

        Dim charge As Decimal = 0D
        ' Charge stays 0 unless ISDOLLARS is set. Example: DOLLARS 25, UNIT 2, ISTAX True and TAX
        ' 8 give 25 × 2 = 50, then 50 × 1.08 = 54.00.
        If Me.SafeDataRowBoolean(rw, "ISDOLLARS") Then
            charge = Me.SafeDataRowDecimal(rw, "DOLLARS") * units
            If Me.SafeDataRowBoolean(rw, "ISTAX") Then
                charge = charge * (1D + (Me.SafeDataRowDecimal(rw, "TAX") / 100D))
            End If
        End If

        ' Units show up to two decimals with no trailing zeros, so 2 shows as "2" and 1.5 as
        ' "1.5". Charge always shows two decimals.
        Me.TxUnits.Text = units.ToString("0.##")
        Me.TxCharge.Text = charge.ToString("0.00")

        ' Only the first two modifiers come from the procedure row. An ID of 0, including a
        ' missing or DBNull column, selects the blank row.
        Me.SetComboValue(Me.CmMod1, Me.SafeDataRowInt(rw, "IDMODIF"))
        Me.SetComboValue(Me.CmMod2, Me.SafeDataRowInt(rw, "IDMODIF2"))
    End Sub

    Private Sub SetComboValue(ByVal cm As System.Windows.Forms.ComboBox, ByVal id As Integer)
        ' If assigning SelectedValue throws, the blank first row at index 0 is selected instead.
        Try
            cm.SelectedValue = id
        Catch ex As System.Exception
            cm.SelectedIndex = 0
        End Try
    End Sub

    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The procedure is the only required field. GetComboId returns 0 when nothing is selected
        ' and the typed code is empty or cannot be resolved.
        Me.IdProcCode = Me.GetComboId(Me.CmProc)
        If Me.IdProcCode = 0 Then
            MsgBox("Procedure code not found.", MsgBoxStyle.Information)
            Me.CmProc.Focus()
            Return
        End If

        Me.IdMod1 = Me.GetComboId(Me.CmMod1)
        Me.IdMod2 = Me.GetComboId(Me.CmMod2)
        Me.IdMod3 = Me.GetComboId(Me.CmMod3)
        Me.IdMod4 = Me.GetComboId(Me.CmMod4)
        ' The place of service is looked up from the POS text. An empty or unresolved code gives 0
        ' and does not stop the save.
        Me.IdPlaceOfService = Me.GetIdByCode(Main.DM.ServPl, Me.TxPos.Text)

        Dim strValue As String = Me.TxUnits.Text.Trim()
        ' TryParse writes the parsed value back through the property. If parsing fails, units fall
        ' back to 1.
        If Decimal.TryParse(strValue, Me.Units) = False Then
            Me.Units = 1D
        End If

        ' A dollar sign is removed before parsing, so "$12.50" parses as 12.50. Text that still
        ' fails to parse becomes 0.
        strValue = Me.TxCharge.Text.Trim().Replace("$", "")
        If Decimal.TryParse(strValue, Me.Charge) = False Then
            Me.Charge = 0D
        End If

        ' Upper-casing means "ab" and "AB" both set A and B. Only A to D are recorded, and every
        ' other character is ignored.
        Dim pointers As String = Me.TxPointers.Text.ToUpper()
        Me.HasPointerA = pointers.Contains("A")
        Me.HasPointerB = pointers.Contains("B")
        Me.HasPointerC = pointers.Contains("C")
        Me.HasPointerD = pointers.Contains("D")

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Function GetComboId(ByVal cm As System.Windows.Forms.ComboBox) As Integer
        ' A bound selection takes priority; SelectedValue is Nothing when no item is selected. The
        ' conversion is wrapped so that a value that cannot be converted falls through to the
        ' typed-text lookup.
        If cm.SelectedValue IsNot Nothing Then
            Try
                Return CInt(cm.SelectedValue)
            Catch ex As System.Exception
            End Try
        End If

        Dim code As String = cm.Text.Trim()
        If code.Length = 0 Then
            Return 0
        End If

        ' The procedure combo resolves typed text against procedure codes. Every other combo is
        ' treated as a modifier.
        If cm Is Me.CmProc Then
            Return Me.GetIdByCode(Main.DM.ProcCode, code)
        End If

        Return Me.GetIdByCode(Main.DM.Modifier, code)
    End Function

    Private Function SafeDataRowDecimal(ByVal row As System.Data.DataRowView, ByVal columnName As String) As Decimal
        ' This reader and the two below it share one rule: a missing row, missing column, DBNull
        ' value or failed conversion gives the type's default, 0 or False. Procedure rows with
        ' gaps therefore still get defaults applied.
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName)) Then
            Return 0D
        End If

        Try
            Return CDec(row(columnName))
        Catch ex As System.Exception
            Return 0D
        End Try
    End Function

    Private Function SafeDataRowInt(ByVal row As System.Data.DataRowView, ByVal columnName As String) As Integer
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName)) Then
            Return 0
        End If

        Try
            Return CInt(row(columnName))
        Catch ex As System.Exception
            Return 0
        End Try
    End Function

    Private Function SafeDataRowBoolean(ByVal row As System.Data.DataRowView, ByVal columnName As String) As Boolean
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName)) Then
            Return False
        End If

        Try
            Return CBool(row(columnName))
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Trims the code before the dataset lookup. An empty code or any exception from the lookup
    ''' gives 0, which the callers treat as not found.
    ''' </summary>
    Private Function GetIdByCode(ByVal dataset As bsDbfDataset, ByVal code As String) As Integer
        If code.Trim().Length = 0 Then
            Return 0
        End If

        Try
            Return dataset.GetIdByCode(code.Trim())
        Catch ex As System.Exception
            Return 0
        End Try
    End Function

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
