' Shows one patient's payments, adjustments and billing rows, for all claims or for one claim when
' the two-argument constructor sets IsOneClaim, and lets the user view, add, edit, delete, batch
' and print receipts for them. Both constructors store the ids and then run FormNew, which reloads
' the combo lists, fills Grid1 and Grid2, loads bill data and builds the modern shell layout.
' Selecting a Grid1 row rebuilds Grid2 through Grid2Init, and moving in Grid2 shows that entry
' through Grid2ShowItem. FormMode is the shared state. SetControls turns FormMode, the transaction
' and payer combos, the details checkbox and the current row into enabled, read-only and tab-stop
' settings, so every handler that changes the mode or one of those inputs calls it again
' afterwards.
Partial Public Class FrPatPaynAdj
	Inherits bsFormRf

#Region " Windows Form Designer generated code "

#End Region

	''' <summary>
	''' Opens the form for every claim of the patient. IdPatient is set before InitializeComponent
	''' because FormNew uses it to build the title; this constructor leaves IdClaim and IsOneClaim
	''' unassigned.
	''' </summary>
	Public Sub New(nIdPatient As Integer)
		IdPatient = nIdPatient

		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' FormNew must come after InitializeComponent because it reads and configures the
		' designer's controls.
		FormNew()

	End Sub

    ''' <summary>
    ''' Opens the form for a single claim. IsOneClaim is set before FormNew runs, so everything
    ''' FormNew loads already sees the one-claim setting.
    ''' </summary>
    Public Sub New(nIdClaim As Integer, nIdPatient As Integer)
        IdPatient = nIdPatient
        IdClaim = nIdClaim
        IsOneClaim = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()

    End Sub

    Private Sub FormNew()
        ' The wait cursor set here is not reset in this method; FormShown restores the default
        ' cursor once the form appears.
        Me.Cursor = Cursors.WaitCursor

        ' Layout stays suspended through all the control changes below and resumes once, at the
        ' end of this method.
        Me.SuspendLayout()

        Me.Left += GetRandPos()
        Me.Top += GetRandPos()

        IsUseDataPaynAdj = True
        IsUseDataClaims = True

        ' Starting in view mode means the SetControls call below takes the read-only branch, where
        ' inputs are locked and only the grids and the rights-based buttons are active.
        FormMode = C_VIEW

        Me.Text = "Payments and Adjustments for " + DM.Patient.GetFullName(IdPatient)

        ' The lists are reloaded before SetControls because SetControls reads CmTransaction.Value
        ' and CmPayer.Value and may reload CmPMType again after changing AllowEmptyValue.
        CmTransaction.ReloadData()
        CmPayer.ReloadData()
        CmType.ReloadData()
        CmPMType.ReloadData()

        ' AndAlso short-circuits, so if Grid1Init returns False, Grid2Init and LoadDataBill are
        ' both skipped, and the form still opens with its controls set up.
        If Grid1Init() AndAlso Grid2Init() Then
            LoadDataBill()
            Me.IsLoaded = True
        End If

		' Controls are configured before the shell is built, so the shell starts from the
		' view-mode state.
		SetControls()
		BuildModernShell()
		ApplyModernShellLayout()
        RefreshModernShell()
        WaitDelete()

        ' IsLoaded gates ChDetails_CheckedChanged, so checkbox changes made while the form is
        ' being built do not overwrite US.LsPaynAdjDetails or reset the amount.
        Me.IsLoaded = True

        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Restores the cursor set in FormNew and reapplies the shell layout now that the form is on
    ''' screen, then puts focus in Grid1 so the user can move through the rows.
    ''' </summary>
    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
		ApplyModernShellLayout()
		RefreshModernShell()
		Grid1.Focus()

    End Sub

    ''' <summary>
    ''' Resize can fire before BuildModernShell has run, so the layout is applied only once
    ''' IsModernShellBuilt is True.
    ''' </summary>
    Private Sub FormResize(sender As Object, e As EventArgs) Handles MyBase.Resize
		If IsModernShellBuilt Then
			ApplyModernShellLayout()
			RefreshModernShell()
		End If

	End Sub

	''' <summary>
	''' Rebuilds every control's state from FormMode and the current inputs. It is called after each
	''' mode change, save, cancel and combo change, so every branch sets its flags again instead of
	''' relying on an earlier call. It assigns values to CmType, CmPMType and CmCoPay but never to
	''' CmTransaction or CmPayer, so it does not re-enter itself through the two ValueChanged
	''' handlers in this class that call it.
	''' </summary>
	Private Sub SetControls()
		If IsDev Then
			BtDiag.Visible = True
		Else
			BtDiag.Visible = False
		End If

        Select Case FormMode

            ' View mode locks all inputs and leaves both grids active for navigation. Edit, Add
            ' and Batch need the CanEdit right on ENPAYNADJ, and Delete needs CanDelete.
            Case C_VIEW		' View

                TxDate.ReadOnly = True
                TxDate.TabStop = False

                BtEdit.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtAdd.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtDelete.Enabled = SC.GetRight("ENPAYNADJ").CanDelete

                BtSaveAdj.Enabled = False
                BtReceipt.Enabled = False
                BtBatch.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtSave.Enabled = False
                BtClose.Text = "&Close"

                CmCoPay.Enabled = False
                CmPayer.Enabled = False
                CmPMType.Enabled = False
                CmTransaction.Enabled = False
                CmType.Enabled = False

                CmCoPay.TabStop = False
                CmPayer.TabStop = False
                CmPMType.TabStop = False
                CmTransaction.TabStop = False
                CmType.TabStop = False

                CmCheck.Enabled = False
                TxNote.ReadOnly = True

                CmCheck.TabStop = False
                TxNote.TabStop = False

                ChDetails.Enabled = False
                ChDetails.TabStop = False

                Grid1.Enabled = True
                Grid2.Enabled = True

                TxAmount.ReadOnly = True
                TxAmount.TabStop = False

                ChIsPrnNote.Enabled = False

                FlowLayoutPaynadj.Enabled = False

            ' Edit mode unlocks the entry fields and disables both grids, so the row being edited
            ' cannot change while the user types. Unlike new mode, CmCoPay stays disabled here.
            Case C_EDIT		' Edit

                TxDate.ReadOnly = False
                TxDate.TabStop = True

                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False

                BtSaveAdj.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtReceipt.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtBatch.Enabled = False
                BtSave.Enabled = True
                BtClose.Text = "&Cancel"

                CmCoPay.Enabled = False
                CmPayer.Enabled = True
                CmPMType.Enabled = True
                CmTransaction.Enabled = True
                CmType.Enabled = True

                CmCoPay.TabStop = True
                CmPayer.TabStop = True
                CmPMType.TabStop = True
                CmTransaction.TabStop = True
                CmType.TabStop = True

                CmCheck.Enabled = True
                TxNote.ReadOnly = False

                CmCheck.TabStop = True
                TxNote.TabStop = True

                ChDetails.Enabled = True
                ChDetails.TabStop = True

                Grid1.Enabled = False
                Grid2.Enabled = False

                CmCoPay.Enabled = False

                FlowLayoutPaynadj.Enabled = True

                ' Per-transaction rules for editing. Before a new Value is assigned, CmPMType is
                ' reloaded after each AllowEmptyValue change, so types that allow an empty payment
                ' method can be cleared to 0, and types that do not allow one keep a real choice.
                Select Case CmTransaction.Value

                    Case CN_PAYMENT_1   ' Payment
                        CmCheck.Enabled = True
                        CmType.Enabled = True
                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True
                        ' An edited payment keeps the payment method stored on the row (IDPMTYPE),
                        ' whereas a new payment defaults to CN_CHECK_2.
                        CmPMType.Value = rwPaynAdj.Item("IDPMTYPE")

                    Case CN_BILLED_2   ' Billed
                        CmCheck.Enabled = True

                        CmCoPay.Enabled = False
                        CmType.Enabled = False
                        CmPMType.Enabled = False

                        CmType.Value = 0
                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()

                        CmPMType.Value = 0
                        CmCoPay.Value = 0

                    Case CN_ADJUSTMENTS_3   ' Adjustments

                        CmCheck.Enabled = True

                        CmCoPay.Enabled = False
                        CmType.Enabled = True

                        CmPMType.Enabled = False

                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Value = 0
                        CmCoPay.Value = 0

                    Case CN_REFUND_4   ' Refund
                        CmCheck.Enabled = True

                        CmCoPay.Enabled = False
                        CmType.Enabled = False

                        CmPMType.Enabled = False

                        CmType.Value = 0
                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Value = 0
                        CmCoPay.Value = 0

                    ' Reassign changes only CmType; every other control keeps the state set
                    ' earlier in the edit branch.
                    Case CN_REASSIGN_8   ' Reassign

                        CmType.Enabled = True

                    Case CN_COPAY_5     ' Copayment

                        CmCheck.Enabled = True
                        CmType.Enabled = False
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True

                    Case CN_DEDUCTIBLE_BILLED_6     ' Deductible Billed

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = False
                        CmType.Enabled = False

                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True
                        CmType.Value = 0
                        CmCoPay.Value = 0

                    Case CN_DEDUCTIBLE_PAYMENT_9     ' Deductible Payment
                        CmCheck.Enabled = True
                        CmType.Enabled = False

                        CmType.Value = 0
                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True

                    Case Else   'all others
                        CmCheck.Enabled = True

                        CmCoPay.Enabled = False
                        CmType.Enabled = False

                        CmType.Value = 0
                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Enabled = False

                        CmPMType.Value = 0
                        CmCoPay.Value = 0
                End Select

                ' The payer decides the Receipt button: it is on only for CN_PATIENT_3 or
                ' CN_LAWYER_4. This replaces the rights-based value set at the top of the branch,
                ' so another payer disables it even for a user who has CanEdit.
                Select Case CmPayer.Value

                    Case CN_PATIENT_3
                        BtReceipt.Enabled = True

                    Case CN_LAWYER_4
                        BtReceipt.Enabled = True

                    Case Else
                        BtReceipt.Enabled = False

                End Select

                ' With details checked, the amount is read-only and is entered through
                ' FlowLayoutPaynadj. Unchecked, the amount is typed directly and the panel is
                ' disabled, replacing the Enabled = True set earlier in this branch.
                If ChDetails.Checked Then
                    TxAmount.ReadOnly = True
                    TxAmount.TabStop = False
                    FlowLayoutPaynadj.Enabled = True
                Else
                    TxAmount.ReadOnly = False
                    TxAmount.TabStop = True
                    FlowLayoutPaynadj.Enabled = False
                End If

                ' A row whose PNBTYPE2 equals CN_DOCS_5 cannot be saved from this form.
                If rwPaynAdj.Item("PNBTYPE2") = CN_DOCS_5 Then
                    BtSave.Enabled = False
                End If

                ' In edit mode BtSaveAdj always ends disabled, whatever the rights check above
                ' gave.
                BtSaveAdj.Enabled = False

                ChIsPrnNote.Enabled = True

            ' New mode mirrors edit mode, except that CmCoPay is enabled and the transaction
            ' branch below assigns default values instead of restoring stored ones.
            Case C_NEW 	' New

                TxDate.ReadOnly = False
                TxDate.TabStop = True

                BtEdit.Enabled = False
                BtAdd.Enabled = False
                BtDelete.Enabled = False

                BtSaveAdj.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtReceipt.Enabled = SC.GetRight("ENPAYNADJ").CanEdit
                BtBatch.Enabled = False
                BtSave.Enabled = True
                BtClose.Text = "&Cancel"

                CmCoPay.Enabled = True
                CmPayer.Enabled = True
                CmPMType.Enabled = True
                CmTransaction.Enabled = True
                CmType.Enabled = True

                CmCoPay.TabStop = True
                CmPayer.TabStop = True
                CmPMType.TabStop = True
                CmTransaction.TabStop = True
                CmType.TabStop = True

                CmCheck.Enabled = True
                TxNote.ReadOnly = False

                CmCheck.TabStop = True
                TxNote.TabStop = True

                ChDetails.Enabled = True
                ChDetails.TabStop = True

                Grid1.Enabled = False
                Grid2.Enabled = False

                FlowLayoutPaynadj.Enabled = True

                ' Defaults for a new entry. Payment and any unlisted transaction type set the
                ' payment method to CN_CHECK_2, while Billed, Adjustments and Refund clear it to 0
                ' and disable it.
                Select Case CmTransaction.Value

                    Case CN_PAYMENT_1   ' Payment

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = True
                        CmType.Enabled = True
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True
                        CmPMType.Value = CN_CHECK_2

                    Case CN_BILLED_2   ' Billed

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = False
                        CmType.Enabled = False
                        CmType.Value = 0
                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Enabled = False
                        CmPMType.Value = 0
                        CmCoPay.Value = 0

                    Case CN_ADJUSTMENTS_3   ' Adjustments

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = False
                        CmType.Enabled = True

                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Enabled = False

                        CmPMType.Value = 0
                        CmCoPay.Value = 0

                    Case CN_REFUND_4   ' Refund

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = False
                        CmType.Enabled = False
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Enabled = False

                        CmPMType.Value = 0
                        CmCoPay.Value = 0

                    Case CN_COPAY_5     ' Copayment

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = True
                        CmType.Enabled = False
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True

                    Case CN_DEDUCTIBLE_BILLED_6     ' Deductible Billed

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = False
                        CmType.Enabled = False
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True
                        CmCoPay.Value = 0

                    Case CN_REASSIGN_8   ' Reassign

                        CmType.Enabled = True

                    Case CN_DEDUCTIBLE_PAYMENT_9     ' Deductible Payment

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = True
                        CmType.Enabled = False
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = False
                        CmPMType.ReloadData()
                        CmPMType.Enabled = True

                    Case Else    'all others

                        CmCheck.Enabled = True
                        CmCoPay.Enabled = False
                        CmType.Enabled = False
                        CmType.Value = 0

                        CmPMType.AllowEmptyValue = True
                        CmPMType.ReloadData()
                        CmPMType.Enabled = False

                        CmPMType.Value = CN_CHECK_2
                        CmCoPay.Value = 0

                End Select

                Select Case CmPayer.Value

                    Case CN_PATIENT_3
                        BtReceipt.Enabled = True

                    Case CN_LAWYER_4
                        BtReceipt.Enabled = True

                    Case Else
                        BtReceipt.Enabled = False

                End Select

                If ChDetails.Checked Then
                    TxAmount.ReadOnly = True
                    TxAmount.TabStop = False
                    FlowLayoutPaynadj.Enabled = True
                Else
                    TxAmount.ReadOnly = False
                    TxAmount.TabStop = True
                    FlowLayoutPaynadj.Enabled = False
                End If
                ' IsPressedSaveAdj is True while BtSaveAdj_Click is running, and it stays True
                ' after BtSave's not-billed "save and continue" path, so Save-and-Adjust stays
                ' disabled in both cases.
                If IsPressedSaveAdj Then
                    BtSaveAdj.Enabled = False
                Else
                    BtSaveAdj.Enabled = True
                End If
                ' For a CN_DOCS_5 row, both save buttons are disabled, overriding the
                ' IsPressedSaveAdj result just above.
                If rwPaynAdj.Item("PNBTYPE2") = CN_DOCS_5 Then
                    BtSave.Enabled = False
                    BtSaveAdj.Enabled = False
                End If

                ChIsPrnNote.Enabled = True

        End Select

        ' This runs after every mode branch. With no Grid1 row selected (CurrentRowIndex is -1,
        ' for example a patient with no bill rows), Add, Batch, Delete and Edit are all turned
        ' off, whatever the mode set.
        If Grid1.CurrentRowIndex < 0 Then
            BtAdd.Enabled = False
            BtBatch.Enabled = False
            BtDelete.Enabled = False
            BtEdit.Enabled = False
        End If
    End Sub

    Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        ' The two type fields are compared as joined text, so PNBTYPE "1" with PNBTYPE2 "13" and
        ' PNBTYPE "11" with PNBTYPE2 "3" both give "113" and are refused. When Grid2 has no
        ' current row, the check is skipped and Grid2EditItem is still called.
        If (Grid2.CurrentRowIndex >= 0) AndAlso dvGrid2PaynAdj.Item(Grid2.CurrentRowIndex).Item("PNBTYPE").ToString() & dvGrid2PaynAdj.Item(Grid2.CurrentRowIndex).Item("PNBTYPE2").ToString() = "113" Then
            MsgBox("You cannot edit an interest rate row")
            Exit Sub
        End If
        Grid2EditItem()
    End Sub

    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        ' Delete acts only when a Grid2 row is selected. A CurrentRowIndex of -1 means Grid2 has
        ' no current row, and nothing happens.
        If Grid2.CurrentRowIndex <> -1 Then
            Me.Cursor = Cursors.WaitCursor
            Grid2DeleteItem()
            Me.Cursor = Cursors.Default

            ' The patient balance is recomputed after each delete, so it reflects the removed row.
            DM.UpdatePatientBalance(IdPatient)

            Grid2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current entry and stays ready to enter the next adjustment. IsPressedSaveAdj is
    ''' True for the duration and is reset to False on each exit path, whether validation fails,
    ''' SaveData fails or the save succeeds.
    ''' </summary>
    Private Sub BtSaveAdj_Click(sender As System.Object, e As System.EventArgs) Handles BtSaveAdj.Click

        Dim vPNBTYPE2 As Integer

        vPNBTYPE2 = FormMode

        Me.Cursor = Cursors.WaitCursor

        IsPressedSaveAdj = True

        ' A validation failure leaves the form unchanged: the flag and cursor are restored, and
        ' nothing is saved.
        If Not CheckData() Then
            IsPressedSaveAdj = False
            Me.Cursor = Cursors.Default
            Return
        End If

        ' The payer and date of this entry are recorded before SaveData runs.
        SaveAdjPrevPnbType2 = CmPayer.Value
        SaveAdjPnbDate = TxDate.Value

        ' Val reads the leading number of the text: "25.00" gives 25, which is greater than 0, so
        ' SaveData gets C_VIEW. An empty field, "0" or "abc" gives 0, and the save uses C_NEW.
        Dim SaveMode As Integer = C_NEW
        If (CDec(Val(TxPatientResponsibility.Text)) > 0) Then
            SaveMode = C_VIEW

        End If
        If Not SaveData(SaveMode) Then
            IsPressedSaveAdj = False
            Me.Cursor = Cursors.Default
            Return
        End If

        ' After a successful save, the bill data and totals are reloaded before SetControls, so
        ' the grid and totals include the new row. Focus then goes to CmType for the next entry.
        Me.IsLoaded = True

        LoadDataBill()
        CalcTotals()

        IsPressedSaveAdj = False

        SetControls()
        Cursor = Cursors.Default

        CmType.Focus()

    End Sub

    ''' <summary>
    ''' Saves the entry and usually returns to view mode. For a not-billed patient, a dialog can
    ''' instead keep the form in new mode for a follow-up entry.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
        Dim f As FrSaveNotBillPat
        Dim bRet As Boolean
        Dim vRes As DialogResult

        Me.Cursor = Cursors.WaitCursor

        ' The flag is cleared first, so only the patient-responsibility prompt or the not-billed
        ' path below can set it again.
        IsPressedSaveAdj = False

        If Not CheckData() Then
            Me.Cursor = Cursors.Default
            Return
        End If
        ' For a payment from CN_PRIMARY_1 with a patient responsibility above 0 (for example
        ' "10.00"), the user is asked whether to create the adjustment. Yes sets IsPressedSaveAdj
        ' and records the payer and date; No leaves the flag False.
        If CmTransaction.Value = CN_PAYMENT_1 AndAlso CmPayer.Value = CN_PRIMARY_1 Then
            If CDec(Val(TxPatientResponsibility.Text)) > 0 Then
                vRes = MessageBox.Show("Patient Responsibility was entered. Do you want to create the adjustment now?", "Add Adjustment", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If vRes = System.Windows.Forms.DialogResult.Yes Then
                    IsPressedSaveAdj = True
                    SaveAdjPrevPnbType2 = CmPayer.Value
                    SaveAdjPnbDate = TxDate.Value

                End If
            End If
        End If

        ' Adjustments skip the not-billed dialog and go straight to the plain save in the last
        ' branch.
        If NotBillPat And CmTransaction.Value <> CN_ADJUSTMENTS_3 Then
            f = New FrSaveNotBillPat()
            RF.RunModal(f)
            ' Only a Yes result counts as confirmation. Any other result of the dialog takes the
            ' "save and continue" path.
            bRet = (f.result = System.Windows.Forms.DialogResult.Yes)

            If bRet Then
                If Not SaveData(C_VIEW) Then
                    Me.Cursor = Cursors.Default
                    Return
                End If

                IsPressedSaveAdj = False
                SetControls()

                Grid1.Focus()
                Me.Cursor = Cursors.Default
            Else
                ' This path saves with C_NEW and leaves IsPressedSaveAdj True, so SetControls
                ' keeps BtSaveAdj disabled and focus moves to CmType for the next entry.
                Dim SaveMode As Integer = C_NEW
                IsPressedSaveAdj = True
                SaveAdjPrevPnbType2 = CmPayer.Value
                SaveAdjPnbDate = TxDate.Value
                If Not SaveData(SaveMode) Then
                    Me.Cursor = Cursors.Default
                    Return
                End If

                Me.IsLoaded = True
                CalcTotals()

                SetControls()

                Me.Cursor = Cursors.Default

                CmType.Focus()
            End If
        Else
            ' The ordinary save returns to view mode, clears the flag and puts focus back in
            ' Grid1.
            If Not SaveData(C_VIEW) Then
                Me.Cursor = Cursors.Default
                Return
            End If
            IsPressedSaveAdj = False
            SetControls()

            Grid1.Focus()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Prints a receipt from the values currently on screen, without saving them. The single
    ''' payment gets Id 0, and IdClaim is whatever the constructor set; the patient-only constructor
    ''' does not assign it.
    ''' </summary>
    Private Sub BtReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtReceipt.Click
        Dim Payments As arPayments = New arPayments
        Payments.AddPayment()
        Payments.ItemLast.Id = 0
        Payments.ItemLast.IdClaim = IdClaim
        Payments.ItemLast.IdPatient = IdPatient
        Payments.ItemLast.IdPayer = CmPayer.Value
        Payments.ItemLast.IdTransaction = CmTransaction.Value
        Payments.ItemLast.IdPmType = CmPMType.Value
        ' The printed payment method name comes from GetPMTypeName for the selected CmPMType
        ' value. The check number is taken from CmCheck's text.
        Payments.ItemLast.PmTypeName = GetPMTypeName(CmPMType.Value)
        Payments.ItemLast.PmTypeCheckNo = CmCheck.Text
        Payments.ItemLast.PaymDate = TxDate.Value
        Payments.ItemLast.Amount = TxAmount.Value

        Dim RD As RptReceiptPayment
        RD = New RptReceiptPayment(Payments)
        RD.RunReport()
    End Sub

    Private Sub BtDiagClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDiag.Click
        BtDiag.ShowPatientInfo(IdPatient)

    End Sub

    ''' <summary>
    ''' In view mode, Close closes the form and returns before SetControls. In edit or new mode it
    ''' acts as Cancel: it returns to view mode, discards the inputs and reloads CmCheck for the
    ''' current row's ID and CHECKNO.
    ''' </summary>
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click

        ' Clearing the flag means a later new mode starts with Save-and-Adjust available again.
        IsPressedSaveAdj = False

        Select Case FormMode
            Case C_VIEW
                Me.Close()
                Return

            Case C_EDIT

                FormMode = C_VIEW
                CmCheckReLoad(rwPaynAdj.Item("ID"), rwPaynAdj.Item("CHECKNO"))


            Case C_NEW
                FormMode = C_VIEW
                CmCheckReLoad(rwPaynAdj.Item("ID"), rwPaynAdj.Item("CHECKNO"))

        End Select

        SetControls()
        Grid1.Focus()
    End Sub

    Private Sub BtBatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtBatch.Click
        ' Batch entry opens only when a Grid1 row is selected. WaitShow runs before FrPaynAdjBatch
        ' is created for this patient, and focus returns to Grid1 afterwards.
        If Grid1.CurrentRowIndex >= 0 Then
            WaitShow()
            Dim rfrm As New FrPaynAdjBatch(IdPatient)
            RF.Run(rfrm)
            rfrm = Nothing
            Grid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Moving to another Grid1 row rebuilds Grid2 for that row.
    ''' </summary>
    Private Sub Grid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.CurrentCellChanged
        Grid2Init()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Grid2Init()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Enter in Grid1 also rebuilds Grid2 here, in addition to the ProcessDialogKey override
        ' below.
        If e.KeyChar = ChrW(Keys.Return) Then
            Grid2Init()
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True consumes Enter so it does not reach the base dialog-key handling. On
        ' Grid1 it rebuilds Grid2, and on Grid2 it opens the edit only when a Grid1 row is
        ' selected.
        If Me.ActiveControl Is Grid1 AndAlso ((keyData = Keys.Return) Or (keyData = Keys.Return)) Then
            Grid2Init()
            Return True
        ElseIf Me.ActiveControl Is Grid2 AndAlso ((keyData = Keys.Return) Or (keyData = Keys.Return)) AndAlso Grid1.CurrentRowIndex <> -1 Then
            Grid2EditItem()

            Return True

        Else
            ' Any other key, or Enter on another control, goes to the normal dialog-key handling.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Each Grid2 cell move shows the selected entry through Grid2ShowItem.
    ''' </summary>
    Private Sub Grid2_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.CurrentCellChanged
        Grid2ShowItem()
    End Sub

    Private Sub Grid2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.DoubleClick
        ' Double-clicking Grid2 edits only when Grid1 has a selected row.
        If Grid1.CurrentRowIndex <> -1 Then
            Grid2EditItem()
        End If
    End Sub

    Private Sub Grid2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid2.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            Grid2EditItem()
        End If
    End Sub

	''' <summary>
	''' Each amount change recomputes the totals at once.
	''' </summary>
	Private Sub TxAmount_ValueChanged() Handles TxAmount.ValueChanged
		CalcTotals()
    End Sub
    Private Sub CmPayer_ValueChanged() Handles CmPayer.ValueChanged
        ' If a CmCheck item is selected and the payer value is 1, the transaction is forced to 1
        ' and the payment method to 2. Assigning CmTransaction.Value can raise
        ' CmTransaction_ValueChanged, which also runs CalcTotals and SetControls before this
        ' handler's own SetControls.
        If CmCheck.SelectedIndex > -1 And CmPayer.Value = 1 Then
            CmTransaction.Value = 1
            CmPMType.Value = 2

        End If
        SetControls()

    End Sub

    Private Sub CmTransaction_ValueChanged() Handles CmTransaction.ValueChanged
        ' nPrevTypeValue receives the transaction value just selected.
        nPrevTypeValue = CmTransaction.Value
        ' Choosing Refund clears CmType before the totals are recomputed; SetControls also clears
        ' it for Refund.
        If CmTransaction.Value = CN_REFUND_4 Then
            CmType.Value = 0
        End If
        CalcTotals()
        SetControls()

    End Sub

    Private Sub ChDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChDetails.CheckedChanged
        ' Skipped until IsLoaded is True, so the initial checkbox state does not overwrite the
        ' saved preference or the amount.
        If IsLoaded Then
            US.LsPaynAdjDetails = ChDetails.Checked
            ' Checking details zeroes the amount and moves focus to the details panel. Unchecking
            ' restores the amount from Grid2Balance and moves focus back to TxAmount.
            If ChDetails.Checked Then
                TxAmount.Value = 0
                SetControls()
                CalcTotals()
                FlowLayoutPaynadj.Focus()
            Else
                TxAmount.Value = Grid2Balance
                SetControls()
                CalcTotals()
                TxAmount.Focus()
            End If

            ' This runs after SetControls, so the panel's enabled state and IsDetails always end
            ' up matching the checkbox.
            FlowLayoutPaynadj.Enabled = ChDetails.Checked
            FlowLayoutPaynadj.IsDetails = ChDetails.Checked
        End If


    End Sub

End Class
