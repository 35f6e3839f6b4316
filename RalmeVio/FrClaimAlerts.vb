''' <summary>
''' A form for editing non-payment alert day counts: one per insurer row in a grid, plus a single
''' patient value. Each change is written back as soon as it is committed. The constructor loads the
''' data and binds the grid to a DataView with fixed columns. In the DAYS column, CellValidating
''' rejects bad input, and CellEndEdit then saves the row. Return, Down and Tab move to the next
''' row's DAYS cell, while Up and Shift+Tab move back; both ProcessCmdKey and the editing TextBox's
''' KeyDown handle these keys, and both call MoveToDaysCell.
''' </summary>
Public Class FrClaimAlerts

  Private dvAlerts As DataView
  ''' <summary>
  ''' Stays False until LoadData has set the patient value, so that first assignment does not
  ''' trigger a save in TxPatientAlertDays_ValueChanged.
  ''' </summary>
  Private IsFormLoaded As Boolean = False

  Public Sub New()
    InitializeComponent()
    LoadData()
  End Sub

  Private Sub LoadData()
    Me.TxPatientAlertDays.Value = Main.SI.NonPaymentPatientAlertDays
    ' IFNULL turns a missing value into 0, so SaveAlertDays can always convert the DAYS cell to
    ' Integer.
    Me.dvAlerts = Main.DM.GetData("SELECT ID,CODE,TRIM(NAME) AS NAME, IFNULL(NONPAYMENTALERTDAYS,0) AS DAYS FROM INSUR ORDER BY CODE")
    Me.GridInit()
    Me.IsFormLoaded = True

    ' The guard is needed because Rows(0) would throw on an empty grid.
    If Me.GridAlerts.Rows.Count > 0 Then
      Me.GridAlerts.CurrentCell = Me.GridAlerts.Rows(0).Cells("DAYS")
    End If
  End Sub

  Private Sub GridInit()
    ' Only the four columns below are shown, and their Name values must match the "ID" and "DAYS"
    ' lookups used elsewhere in the form.
    Me.GridAlerts.AutoGenerateColumns = False
    Me.GridAlerts.Columns.Clear()
    Dim gcID As New DataGridViewTextBoxColumn()
    gcID.DataPropertyName = "ID"
    gcID.Name = "ID"
    ' This column is hidden but kept bound so SaveAlertDays can read each row's key.
    gcID.Visible = False
    Me.GridAlerts.Columns.Add(gcID)

    Dim gcCode As New DataGridViewTextBoxColumn()
    gcCode.DataPropertyName = "CODE"
    gcCode.HeaderText = "Code"
    gcCode.Name = "CODE"
    gcCode.ReadOnly = True
    gcCode.Width = 90
    Me.GridAlerts.Columns.Add(gcCode)

    Dim gcName As New DataGridViewTextBoxColumn()
    gcName.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    gcName.DataPropertyName = "NAME"
    gcName.HeaderText = "Name"
    gcName.Name = "NAME"
    gcName.ReadOnly = True
    Me.GridAlerts.Columns.Add(gcName)

    ' DAYS is the only column left editable.
    Dim gcDays As New DataGridViewTextBoxColumn()
    gcDays.DataPropertyName = "DAYS"
    gcDays.HeaderText = "Alert Days"
    gcDays.Name = "DAYS"
    gcDays.Width = 90
    Me.GridAlerts.Columns.Add(gcDays)

    Me.GridAlerts.DataSource = Me.dvAlerts
  End Sub

  Private Sub SaveAlertDays(ByVal rowIndex As Integer)
    ' An out-of-range index does nothing.
    If rowIndex >= 0 AndAlso rowIndex < Me.GridAlerts.Rows.Count Then
      Dim insurId As Integer = CType(Me.GridAlerts.Rows(rowIndex).Cells("ID").Value, Integer)
      Dim days As Integer = CType(Me.GridAlerts.Rows(rowIndex).Cells("DAYS").Value, Integer)

      ' By the time this runs, CellValidating has already accepted the value as a non-negative
      ' integer.
      Main.DM.Execute("UPDATE INSUR SET NONPAYMENTALERTDAYS = " & days & " WHERE ID = " & insurId)
    End If
  End Sub

  Private Sub MoveToDaysCell(ByVal rowIndex As Integer)
    ' Moving past either end does nothing. For example, Down on row 4 of 5 rows gives index 5,
    ' which fails this check, so the edit ends and the current cell stays where it was.
    If rowIndex >= 0 AndAlso rowIndex < Me.GridAlerts.Rows.Count Then
      Me.GridAlerts.ClearSelection()
      Me.GridAlerts.CurrentCell = Me.GridAlerts.Rows(rowIndex).Cells("DAYS")
      Me.GridAlerts.CurrentCell.Selected = True
      Me.GridAlerts.Focus()
      ' BeginEdit is deferred until the current key message has been fully processed, so editing
      ' starts on the new cell rather than being undone by the grid's own handling.
      Me.BeginInvoke(New MethodInvoker(AddressOf Me.BeginEditCurrentCell))
    End If
  End Sub

  Private Sub BeginEditCurrentCell()
    If Me.GridAlerts.CurrentCell IsNot Nothing Then
      Me.GridAlerts.BeginEdit(True)
      Dim txt As TextBox = TryCast(Me.GridAlerts.EditingControl, TextBox)
      If txt IsNot Nothing Then
        ' Selecting the text means typing replaces the old number instead of appending to it.
        txt.SelectAll()
      End If
    End If
  End Sub

  Private Sub FrClaimAlerts_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' Editing starts in Shown because focus and the editor need a visible form.
    Me.MoveToDaysCell(0)
  End Sub

  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
    ' This covers the case where the grid has focus but no cell is being edited.
    If Me.GridAlerts.Focused OrElse Me.GridAlerts.IsCurrentCellInEditMode Then
      If Me.GridAlerts.CurrentCell IsNot Nothing Then
        Select Case keyData
          Case Keys.Return, Keys.Down, Keys.Tab
            Dim currentRowIndex As Integer = Me.GridAlerts.CurrentCell.RowIndex
            ' EndEdit returns False when CellValidating cancels, so the key is swallowed and the
            ' bad entry stays open for correction.
            If Not Me.GridAlerts.EndEdit() Then Return True
            Me.MoveToDaysCell(currentRowIndex + 1)
            Return True
          Case Keys.Up, Keys.Shift Or Keys.Tab
            Dim currentRowIndex As Integer = Me.GridAlerts.CurrentCell.RowIndex
            If Not Me.GridAlerts.EndEdit() Then Return True
            Me.MoveToDaysCell(currentRowIndex - 1)
            Return True
        End Select
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  Private Sub GridAlerts_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles GridAlerts.EditingControlShowing
    Dim txt As TextBox = TryCast(e.Control, TextBox)
    If txt IsNot Nothing Then
      ' The editing TextBox can be reused across cells. Removing the handlers before adding them
      ' stops them from stacking, so one keypress moves exactly one row.
      RemoveHandler txt.PreviewKeyDown, AddressOf Me.GridAlertsEditingControl_PreviewKeyDown
      RemoveHandler txt.KeyDown, AddressOf Me.GridAlertsEditingControl_KeyDown
      AddHandler txt.PreviewKeyDown, AddressOf Me.GridAlertsEditingControl_PreviewKeyDown
      AddHandler txt.KeyDown, AddressOf Me.GridAlertsEditingControl_KeyDown
    End If
  End Sub

  Private Sub GridAlertsEditingControl_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
    If e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up Then
      ' Marking these keys as input keys makes them reach the TextBox's KeyDown instead of being
      ' consumed as dialog navigation.
      e.IsInputKey = True
    End If
  End Sub

  Private Sub GridAlertsEditingControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    If Me.GridAlerts.CurrentCell IsNot Nothing Then
      If (e.KeyCode = Keys.Tab AndAlso Not e.Shift) OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Down Then
        Dim currentRowIndex As Integer = Me.GridAlerts.CurrentCell.RowIndex
        e.Handled = True
        ' SuppressKeyPress also stops the key from producing a character in the editor.
        e.SuppressKeyPress = True
        If Me.GridAlerts.EndEdit() Then
          Me.MoveToDaysCell(currentRowIndex + 1)
        End If
      End If

      If (e.KeyCode = Keys.Tab AndAlso e.Shift) OrElse e.KeyCode = Keys.Up Then
        Dim currentRowIndex As Integer = Me.GridAlerts.CurrentCell.RowIndex
        e.Handled = True
        e.SuppressKeyPress = True
        If Me.GridAlerts.EndEdit() Then
          Me.MoveToDaysCell(currentRowIndex - 1)
        End If
      End If
    End If
  End Sub

  Private Sub GridAlerts_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GridAlerts.CellEndEdit
    ' RowIndex >= 0 excludes the header row.
    If e.RowIndex >= 0 AndAlso Me.GridAlerts.Columns(e.ColumnIndex).Name = "DAYS" Then
      Me.SaveAlertDays(e.RowIndex)
    End If
  End Sub

  Private Sub GridAlerts_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles GridAlerts.CellValidating
    If e.RowIndex >= 0 AndAlso Me.GridAlerts.Columns(e.ColumnIndex).Name = "DAYS" Then
      Dim days As Integer = 0
      ' " 7 " trims to 7 and is accepted, while "", "2.5" and "-1" are rejected. Cancel keeps the
      ' editor open.
      If Not Integer.TryParse(e.FormattedValue.ToString().Trim(), days) OrElse days < 0 Then
        MsgBox("Enter a whole number for Alert Days.", MsgBoxStyle.Information, "Non-Payment Alerts")
        e.Cancel = True
      End If
    End If
  End Sub

  Private Sub GridAlerts_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles GridAlerts.DataError
    MsgBox("Enter a whole number for Alert Days.", MsgBoxStyle.Information, "Non-Payment Alerts")
    ' This stops the grid from throwing after the message is shown.
    e.ThrowException = False
  End Sub

  Private Sub TxPatientAlertDays_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxPatientAlertDays.ValueChanged
    If Me.IsFormLoaded Then
      Main.SI.NonPaymentPatientAlertDays = CInt(Me.TxPatientAlertDays.Value)
      ' The statement has no WHERE clause, so it applies to every SYSINFO row, and it runs on each
      ' value change after loading.
      Main.DM.Execute("UPDATE SYSINFO SET NONPAYMENTALERTDAYS = " & Main.SI.NonPaymentPatientAlertDays)
    End If
  End Sub

  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
    Me.Close()
  End Sub
End Class
