' Drives the claims grid and action buttons of a revenue-cycle form. Selection changes keep a
' one-claim workspace in step with the grid. Filter controls re-run the claim list, and buttons
' post adjustment or reassignment rows through DM or open the billing and alert dialogs. The
' selection handler depends on the flags IsApplyingFilter, IsSyncingBulkSelection,
' IsRestoringWorkspaceSelection and IsLoadingWorkspace, which are raised around programmatic grid
' or workspace changes so the handler skips or mutes its own reactions. Small nested types hold
' alert-day settings, load timings, patient groupings and a queue position.
Imports Renci.SshNet.Common
Partial Public Class FrRevenueCycle : Inherits bsFormRf

    ''' <summary>
    ''' Pairs an alert day count with the insurance and insurance-detail ids it applies to.
    ''' </summary>
    Public Structure InsurAlertDays
        Public AlertDays As Integer
        Public IdInsur As Integer
        Public IdInsurDet As Integer
    End Structure
    Public Delegate Sub LearnCompleteEventHandler()

    Private Sub GridClaims_SelectionChanged(sender As Object, e As EventArgs) Handles GridClaims.SelectionChanged
        ' Selection changes made by filtering or by bulk-selection syncing are ignored, so the
        ' handler does not react to the code's own grid updates.
        If IsApplyingFilter OrElse IsSyncingBulkSelection Then
            Return
        End If
        ' In bulk mode only the bulk buttons are refreshed; the workspace, payments grid and
        ' single-claim buttons are left as they are.
        If IsBulkModeActive Then
            UpdateBulkSelectionButtonStates()
            Return
        End If

        If Me.IsLoaded Then
            DeselectPatientGroupRows()

            ' The workspace follows the grid only when exactly one row is selected, and never
            ' while RestoreWorkspaceSelection is reselecting, which would otherwise re-enter this
            ' path.
            If IsWorkspaceOpen AndAlso Not IsRestoringWorkspaceSelection AndAlso GridClaims.SelectedRows.Count = 1 Then
                Dim SelectedClaimId As Integer = GridClaims.GetSelectedId()

                ' Ids of zero or less mean no claim, and reselecting the claim already in the
                ' workspace causes no reload.
                If WorkspaceClaimId > 0 AndAlso SelectedClaimId > 0 AndAlso SelectedClaimId <> WorkspaceClaimId Then
                    ' Ask about dirty state before switching
                    If WorkspaceIsDirty Then
                        If Not ConfirmWorkspaceSwitch() Then
                            ' Declining the switch puts the grid back on the workspace claim;
                            ' WorkspaceClaimId has not been changed yet, because it is assigned
                            ' only after confirmation.
                            RestoreWorkspaceSelection()
                            Exit Sub
                        End If
                    End If

                    ' Update workspace tracking to the new claim
                    WorkspaceClaimId = SelectedClaimId

                    ' Load the newly selected claim into the workspace
                    ' Suppress dirty tracking during programmatic population
                    IsLoadingWorkspace = True
                    ' Finally clears IsLoadingWorkspace even if a load throws; otherwise dirty
                    ' tracking would stay muted for later edits.
                    Try
                        LoadDataGridPaynadj(SelectedClaimId)
                        GetClaimContactInfo(SelectedClaimId)
                        WorkspaceIsDirty = False
                    Finally
                        IsLoadingWorkspace = False
                    End Try
                    LbStatus.Text = "Workspace switched"
                End If
            End If

            BtPaynAdj.Enabled = (GridClaims.SelectedRows.Count = 1)
            BtPatient.Enabled = (GridClaims.SelectedRows.Count = 1)
            BtOpenClaim.Enabled = (GridClaims.SelectedRows.Count = 1)

            ' The payments grid shows one claim, so it is emptied when several claims are
            ' selected.
            If GridClaims.SelectedRows.Count > 1 Then GridPaynadj.DataSource = Nothing
        End If

        If Me.IsLoaded Then
            ' Billing accepts any non-empty selection, unlike the three single-claim buttons
            ' above.
            BtBill.Enabled = GridClaims.IsSomeSelected

            UpdateSelectedClaimContext()
        End If

    End Sub

    ''' <summary>
    ''' Scans the grid for the workspace claim and selects the first match. If none is found, the
    ''' grid is left with nothing selected after ClearSelection. The flag is reset in Finally so a
    ''' failure cannot leave selection handling suppressed.
    ''' </summary>
    Private Sub RestoreWorkspaceSelection()

        ' Force the grid to show the workspace claim again
        If WorkspaceClaimId > 0 Then
            Try
                IsRestoringWorkspaceSelection = True
                GridClaims.ClearSelection()
                For Each Row As DataGridViewRow In GridClaims.Rows
                    ' Column 0 is treated as the claim id.
                    If CInt(Row.Cells(0).Value) = WorkspaceClaimId Then
                        Row.Selected = True
                        SetCurrentCellToFirstVisibleColumn(Row)
                        Exit For
                    End If
                Next
            Finally
                IsRestoringWorkspaceSelection = False
            End Try
        End If
    End Sub

    Private Sub BtWorkClaim_Click(sender As Object, e As EventArgs) Handles BtWorkClaim.Click
        ShowWorkspaceMode()
    End Sub

    Private Sub BtCloseWorkspace_Click(sender As Object, e As EventArgs) Handles BtCloseWorkspace.Click
        ShowSummaryMode()
    End Sub

    ''' <summary>
    ''' Any filter change re-runs the claim list. Changes before the first load completes (the
    ''' combos are filled while the form is built) are left to that load.
    ''' </summary>
    Private Sub Filter_Changed(sender As Object, e As EventArgs) Handles ChPatientPay.CheckedChanged, CmFacility.SelectedIndexChanged, CmInsur.SelectedIndexChanged, CmOwes.SelectedIndexChanged, CmProvider.SelectedIndexChanged, CmStatus.SelectedIndexChanged, CmTypeOfClaim.SelectedIndexChanged
        If Not Me.IsLoaded Then Exit Sub
        ApplyFilter()
    End Sub

    ''' <summary>
    ''' Moving through the claims with the keyboard loads the claim's payments and contacts, as a
    ''' click on a row does.
    ''' </summary>
    Private Sub GridClaims_KeyUp(sender As Object, e As KeyEventArgs) Handles GridClaims.KeyUp
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                ' Nothing is loaded in bulk mode, with other than one row selected, or when no
                ' claim view is available.
                If IsBulkModeActive OrElse GridClaims.SelectedRows.Count <> 1 OrElse GetSelectedClaimView() Is Nothing Then Exit Sub
                LoadDataGridPaynadj(GridClaims.GetSelectedId())
                GetClaimContactInfo(GridClaims.GetSelectedId())
                UpdateSelectedClaimContext()
        End Select
    End Sub

    ''' <summary>
    ''' Each of these controls raises Filter_Changed when its value actually changes, so a reset
    ''' after load can refilter the list once per changed control.
    ''' </summary>
    Private Sub BtReset_Click(sender As Object, e As EventArgs) Handles BtReset.Click
        CmFacility.Value = 0
        CmInsur.Value = 0
        CmOwes.SelectedIndex = 0
        CmStatus.SelectedIndex = 0
        CmTypeOfClaim.SelectedIndex = 0
        ChPatientPay.Checked = False
        BtReassign.Enabled = True

    End Sub

    Private Sub StatusStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked
        If IsDev Then
            Ms(dv)
        End If
    End Sub

    Private Sub BtAdjust_Click(sender As Object, e As EventArgs) Handles BtAdjust.Click
        'Adjust and Close all selected codes

        Dim dv As DataView
        Dim dr As DataRow
        Dim id As Integer
        Dim idpat As Integer
        Dim bal As Decimal
        Dim patportion As Decimal
        Dim cleared As Integer
        Dim row As DataGridViewRow
        Dim selectedCount As Integer
        Dim batchAmount As Decimal

        ' An adjustment type is required; without one, focus moves to the type combo and nothing
        ' is posted.
        If CmType.Value <= 0 Then
            CmType.Focus()
            Exit Sub
        End If

        If GridClaims.IsSomeSelected Then
            selectedCount = GridClaims.SelectedRows.Count
            If MsgBox("Action Center will adjust and CLOSE " & GridClaims.SelectedRows.Count.ToString & " Claim(s), are you sure you want to continue?", vbYesNo, "Adjustment Warning") = vbYes Then
                dv = GridClaims.DataSource
                cleared = 0
                batchAmount = 0
                Try
                    ' Progress is shown only for more than one claim. Finally closes it even if a
                    ' save throws, and then the session counters and refresh below are skipped.
                    If selectedCount > 1 Then
                        BeginBulkProgress("Updating " & selectedCount.ToString() & " claims...")
                    End If
                    For Each row In GridClaims.SelectedRows
                        cleared = cleared + 1
                        If selectedCount > 1 Then
                            UpdateBulkProgress("Updating claim " & cleared.ToString() & " of " & selectedCount.ToString() & "...")
                        End If
                        ' Rows are read from the bound view by grid row index, so the grid's row
                        ' order must match the DataView's order.
                        id = dv(row.Index)("ID")
                        idpat = dv(row.Index)("IDPATIENT")

                        dr = DM.PaynAdj.GetNewRow
                        ' A null balance counts as 0. The absolute value is summed, so balances of
                        ' 120.50 and -30 add 150.50 to batchAmount. patportion is reused below for
                        ' the recomputed patient portion.
                        patportion = If(IsDBNull(dv(row.Index)("BALANCE")), 0D, CDec(dv(row.Index)("BALANCE")))
                        batchAmount += Math.Abs(patportion)
                        dr("AMOUNT") = dv(row.Index)("BALANCE")
                        dr("IDPATIENT") = idpat
                        dr("IDPAYTYPE") = CmType.Value
                        dr("IDCLAIMS") = id
                        dr("PNBDATE") = Today
                        dr("PNBTYPE") = CN_ADJUSTMENTS_3
                        ' A claim with an insurance detail id above zero is posted as a primary
                        ' adjustment, otherwise as a patient adjustment.
                        If CInt(dv.Item(row.Index)("IDINSURDET")) > 0 Then
                            dr("PNBTYPE2") = CN_PRIMARY_1
                        Else
                            dr("PNBTYPE2") = CN_PATIENT_3
                        End If
                        dr("IDINSURDET") = dv(row.Index)("IDINSURDET")


                        DM.PaynAdj.SaveRow(dr)

                        ' The balance is recomputed after the adjustment row is saved, so it
                        ' includes that row; the patient balance and flags are then updated from
                        ' it.
                        bal = DM.GetClaimBalance(id, True)
                        patportion = DM.GetClaimPatPortion(id, idpat)
                        DM.SaveClaimBalances(id, bal, patportion)
                        DM.UpdateClaimPaidFlag(id)
                        DM.SetClaimsStatShow(id, False)
                        DM.UpdatePatientBalance(idpat)
                        DM.CalcClaimPaynAdjFlags(id)
                    Next
                Finally
                    If selectedCount > 1 Then
                        EndBulkProgress("Ready")
                    End If
                End Try
                ' Session totals advance by the claims processed in this batch and feed the
                ' progress line.
                SessionClaimsCleared += cleared
                SessionAmountMoved += batchAmount
                UpdateRcmProgressLine()
                RefreshData()
            End If

        End If

    End Sub

    Private Sub BtBill_Click(sender As Object, e As EventArgs) Handles BtBill.Click
        Dim BillDv As DataView
        Dim BillTable As DataTable
        Dim Fr As FrRevenueCycleBill

        ' The bill table copies only the columns of dv. AddClaimRowForRebuild then adds one row
        ' per selected claim id.
        BillTable = dv.ToTable.Clone()

        For Each Row As DataGridViewRow In GridClaims.SelectedRows
            ' Grid rows not bound to a DataRowView are skipped; if none load, billing stops with a
            ' message.
            If TypeOf Row.DataBoundItem Is DataRowView Then
                Dim RowView As DataRowView = DirectCast(Row.DataBoundItem, DataRowView)

                AddClaimRowForRebuild(BillTable, CInt(RowView("ID")))
            End If
        Next

        If BillTable.Rows.Count = 0 Then
            MsgBox("No selected claims could be loaded for billing.", vbInformation, "Bill Claims")
            Exit Sub
        End If

        BillDv = BillTable.DefaultView

        Fr = New FrRevenueCycleBill(BillDv, ChRecordTransaction.Checked)
        Fr.ShowDialog()

        ' A refresh runs only when the dialog processed claims; in the REBUILD queue their
        ' ready-to-rebill events are completed first.
        If Fr.ProcessedClaimIds.Count > 0 Then
            If CurrentQueueKey = "REBUILD" Then
                CompleteReadyToRebillEventsForProcessedClaims(Fr.ProcessedClaimIds)
            End If
            RefreshAfterCompletedAction()
        End If
        Fr.Dispose()

    End Sub

    ''' <summary>
    ''' Each alert button carries its DataView in Tag. The primary, secondary and tertiary alerts
    ''' re-enable Reassign, while the patient alert disables it.
    ''' </summary>
    Private Sub TxAlert_Click(sender As Object, e As EventArgs) Handles TxPriAlert.Click, TxTerAlert.Click, TxSecAlert.Click
        DoReassign(CType(CType(sender, Button).Tag, DataView))

        BtReassign.Enabled = True
    End Sub


    Private Sub BtReassign_Click(sender As Object, e As EventArgs) Handles BtReassign.Click
        Dim dr As DataRow
        Dim row As DataGridViewRow

        If GridClaims.IsSomeSelected Then
            ' Cells are read by position: 0 is the claim id, 6 is passed to GetIdByPAN to find the
            ' patient, and 13 is the amount. Unlike adjusting, only the pay-and-adjust flags are
            ' recalculated here, not balances.
            If MsgBox("Action Center will Reassign " & GridClaims.SelectedRows.Count.ToString & " Claim(s) to PATIENT, are you sure you want to continue?", vbYesNo, "Reassign Warning") = vbYes Then


                For Each row In GridClaims.SelectedRows

                    dr = DM.PaynAdj.GetNewRow

                    dr("IDCLAIMS") = row.Cells(0).Value
                    dr("IDPATIENT") = DM.Patient.GetIdByPAN(row.Cells(6).Value.ToString)
                    dr("AMOUNT") = row.Cells(13).Value
                    dr("PNBDATE") = Today
                    dr("PNBTYPE") = CN_REASSIGN_8
                    dr("PNBTYPE2") = CN_PATIENT_3
                    DM.PaynAdj.SaveRow(dr)

                    DM.CalcClaimPaynAdjFlags(CInt(row.Cells(0).Value))

                Next

                RefreshData()

            End If

        End If
    End Sub

    Private Sub TxPatAlert_Click(sender As Object, e As EventArgs) Handles TxPatAlert.Click
        DoReassign(CType(CType(sender, Button).Tag, DataView))
        BtReassign.Enabled = False
    End Sub

    Private Sub LnkSetupAlerts_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkSetupAlerts.LinkClicked
        Dim Fr As New FrClaimAlerts
        Fr.ShowDialog()
    End Sub

    ''' <summary>
    ''' Holds millisecond durations for each stage of opening the form, with the row count loaded.
    ''' </summary>
    Private Class RcOpenTiming
        Public FormOpenStart As String
        Public LoadDataMs As Long
        Public RowCount As Integer
        Public LearnMs As Long
        Public SetDataAlertsMs As Long
        Public ApplyFilterMs As Long
        Public GridBindMs As Long
        Public SummaryCardsMs As Long
        Public CalculateGrandTotalsMs As Long
        Public CalculateSubTotalsMs As Long
        Public BackgroundMs As Long
        Public UiFinalizeMs As Long
        Public TotalUntilUsableMs As Long
    End Class

    ''' <summary>
    ''' Holds the elapsed milliseconds recorded against one claim id.
    ''' </summary>
    Private Class RcSlowClaimTiming
        Public IdClaim As Integer
        Public ElapsedMs As Long
    End Class

    ''' <summary>
    ''' Groups claim rows under a key, with the patient name and the summed balance of those rows.
    ''' </summary>
    Private Class RcmPatientGroup
        Public Key As String
        Public PatientName As String
        Public TotalBalance As Decimal
        Public Rows As New List(Of DataRowView)
    End Class

    ''' <summary>
    ''' Records where work stands in a queue: claim, patient, sort column and direction, and row
    ''' index. It defaults to no sort field, ascending order and row 0.
    ''' </summary>
    Private Class QueueWorkPosition
        Public ClaimId As Integer
        Public PatientId As Integer
        Public SortField As String = ""
        Public SortAscending As Boolean = True
        Public RowIndex As Integer = 0
    End Class

    Private Enum ActionCenterLayoutMode
        GroupedByPatient
        FlatBulk
    End Enum

End Class
