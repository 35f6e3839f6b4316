' Records payments, adjustments, refunds and copay credits against a patient's claims, and
' validates and saves them. ReLoadData fills the claims grid through Grid1Init, then the payment
' grid, totals and control states. Credit-card buttons run a payment dialog, stage a copay row
' through AddCreditCopay and then call SaveData. CheckData guards the entries, and SaveData writes
' the shared rwPaynAdj row and detail panel and then recomputes copay, check, claim and patient
' balances. The Enter key moves focus along a fixed field order, and the check list is rebuilt
' from checks with a remaining balance.
Partial Public Class FrPatPaynAdj
    Inherits bsFormRf

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter on a listed field jumps to a fixed next field and consumes the key, so Enter in
        ' TxDate lands on CmTransaction rather than the next tab stop. Other keys, or Enter on an
        ' unlisted control, fall through to the base handling.
        If (keyData = Keys.Enter) And (Not Me.ActiveControl Is Nothing) Then
            Select Case Me.ActiveControl.Name
                Case "TxDate" : CmTransaction.Focus() : Return True
                Case "CmTransaction" : TxAmount.Focus() : Return True
                Case "CmType" : TxAmount.Focus() : Return True
                Case "CmPayer" : TxAmount.Focus() : Return True
                Case "TxAmountDue" : TxPatientResponsibility.Focus() : Return True
                Case "TxAmount" : TxPatientResponsibility.Focus() : Return True
                Case "CmCoPay" : CmPMType.Focus() : Return True
                Case "CmPMType" : CmCheck.Focus() : Return True
                Case "CmCheck" : TxPatientResponsibility.Focus() : Return True
                Case "TxPatientResponsibility" : BtSaveAdj.Focus() : Return True
                Case "BtSaveAdj" : BtClose.Focus() : Return True
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub CmCoPay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmCoPay.SelectedIndexChanged
        ' Only runs when a copay row is chosen and its third column holds text; reading the other
        ' columns assumes the same row also has them filled.
        If (CmCoPay.SelectedIndex > -1) AndAlso (CmCoPay.ItemsCol3(CmCoPay.SelectedIndex) IsNot Nothing) Then
            Dim sCoPayAmo As String = CType(CmCoPay.ItemsCol3(CmCoPay.SelectedIndex), String).Trim
            Dim Bal As Decimal = 0.0
            ' The amount is the text after the first nine characters when the trimmed text is at
            ' least ten long, otherwise the whole text; Val reads its leading number.
            If (sCoPayAmo.Length >= 10) Then
                Bal = Val(sCoPayAmo.Substring(9))
            Else
                Bal = Val(sCoPayAmo)
            End If
            Dim IdPayType As Integer = CType(CmCoPay.ItemsCol5(CmCoPay.SelectedIndex), Integer)
            Dim sCheckNo As String = CType(CmCoPay.ItemsCol4(CmCoPay.SelectedIndex), String).Trim()
            ' The amount is capped at the payment-grid balance, even in view mode: Bal 80 with
            ' Grid2Balance 50 gives 50. With Bal 30 the amount becomes 30, but only outside view
            ' mode.
            If (Bal > Grid2Balance) Then
                TxAmount.Value = Grid2Balance
            ElseIf (FormMode <> Main.C_VIEW) Then
                TxAmount.Value = Bal
            End If
            ChDetails.Checked = False
            ' Rebuilding the check list first, then writing the copay's check number as text and
            ' dropping the selection, leaves the number shown without tying the entry to a listed
            ' check.
            CmCheckReLoad(rwPaynAdj.Item("ID"), rwPaynAdj.Item("CHECKNO"))
            CmCheck.Text = sCheckNo
            CmCheck.SelectedIndex = -1
            ' The payment method follows the copay row's fifth column.
            CmPMType.Value = IdPayType
        End If
    End Sub

    Private Sub CmCheck_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmCheck.KeyPress
        ' Enter in the check box moves to the next control in tab order, wrapping and including
        ' nested controls.
        If e.KeyChar = Chr(Keys.Enter) Then
            SelectNextControl(CmCheck, True, True, True, True)
        End If
    End Sub

    Private Sub CmCheck_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmCheck.SelectedIndexChanged
        ' Picking a check while the payer value is 1 forces the transaction to 1 and the payment
        ' method to 2. CmCheckReLoad can raise this too when it sets an index.
        If (CmCheck.SelectedIndex > -1) And (CmPayer.Value = 1) Then
            CmTransaction.Value = 1
            CmPMType.Value = 2
        End If
    End Sub

    Private Sub BtCreditCard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCreditCard.Click
        ' Stops before anything runs if the guard refuses outbound card processing.
        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then Exit Sub
        ' Settings are reloaded on each click, so a provider change made in the setup dialog is
        ' seen the next time.
        Main.SI.LoadData()
        ' The Slyce path wins whenever it is enabled, whatever credentials are stored.
        If Main.SI.IsUseSlycePay Then
            AddCreditCopaySlyce()
            Exit Sub
        End If
        ' One non-empty credential field is enough to try the keyed card dialog. With none, only
        ' the setup dialog is shown and nothing is charged.
        If (Main.SI.CredentialName.Length > 0) Or (Main.SI.CredentialKey.Length > 0) Or (Main.SI.SiteId.Length > 0) Then
            AddCreditCopayMW()
        Else
            Dim FrSetupMW As New FrMerchantWarehouseInfo
            FrSetupMW.ShowDialog()
            FrSetupMW.Dispose()
        End If
    End Sub

    Public Overrides Sub ReLoadData()
        ' Both grids must load; if either init fails, the form is not marked loaded and totals and
        ' controls are left as they were.
        If Not Grid1Init() Then Exit Sub
        If Not Grid2Init() Then Exit Sub
        IsLoaded = True
        LoadDataBill()
        CalcTotals()
        SetControls()
    End Sub

    Private Sub AddCreditCopayMW()
        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then Exit Sub
        Dim FrMWKeyed As New FrMWKeyed
        Main.RF.RunModal(FrMWKeyed)
        ' Only an OK result counts. The card row is staged, and the entry is saved as new only if
        ' the result row gets a positive id.
        If (FrMWKeyed.DlgResult = Windows.Forms.DialogResult.OK) Then
            If (AddCreditCopay(FrMWKeyed.RefNum, FrMWKeyed.AuthCode, FrMWKeyed.Amount)) Then
                SaveData(Main.C_NEW)
            End If
        End If
    End Sub

    Private Sub AddCreditCopaySlyce()
        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then Exit Sub
        Dim FrSlyce As New FrSlycePayForm(IdPatient, LbPan.Text.Trim())
        Main.RF.RunModal(FrSlyce)
        ' Success is judged by a non-empty auth code rather than a dialog result.
        If (FrSlyce.AuthCode.ToString().Trim.Length > 0) Then
            If (AddCreditCopay(FrSlyce.RefNum, FrSlyce.AuthCode, FrSlyce.Amount)) Then
                SaveData(Main.C_NEW)
            End If
        End If
    End Sub

    Private Function AddCreditCopay(ByVal RefNum As String, ByVal AuthCode As String, ByVal amount As Decimal) As Boolean

        ' Fills a new payment line as a patient copay paid by credit card for the charged amount,
        ' then recalculates totals before the result row is written.
        Grid2AddItem()
        CmPayer.Value = Main.CN_PATIENT_3
        CmTransaction.Value = Main.CN_COPAY_5
        CmPMType.Value = Main.CN_CREDITCARD_3
        TxAmount.Value = amount

        CalcTotals()

        Dim newRw As DataRow = Main.DM.CoPayResult.GetNewRow()
        newRw("REFNUM") = RefNum
        newRw("AUTHCODE") = AuthCode
        newRw("IDPATIENT") = Me.IdPatient
        newRw("ISPAYNADJ") = True
        newRw("ISCREDIT") = False
        ' The saved result id is kept on the form, and SaveData uses it to link the result to the
        ' payment row once that row has an id.
        Me.IdCreditCardTransaction = Main.DM.CoPayResult.SaveRow(newRw)
        Return (Me.IdCreditCardTransaction > 0)
    End Function

    Private Function CheckData() As Boolean

        ' The checks run in this order and stop at the first failure, usually focusing the field
        ' to correct, so only one message appears per save attempt.
        If (CmTransaction.Value = Main.CN_ADJUSTMENTS_3) And (TxAmount.Value = 0) Then
            MessageBox.Show("An adjustment of ZERO is invalid", "Invalid Adjustment", MessageBoxButtons.OK, MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            TxAmount.Focus()
            Return False
        End If

        ' With a copay credit selected, the amount may not exceed that credit's stored balance:
        ' balance 40 and amount 50 is rejected.
        If CmCoPay.Value > 0 Then
            Dim Balance As Decimal = 0.0
            Balance = Main.DM.CoPay.GetFieldDecById(CmCoPay.Value, "BALANCE")
            If (TxAmount.Value > Balance) Then
                MsgBox("The amount you are entering is greater than the available Floating Credit. Please select a new amount and try again ")
                Return False

            End If

        End If


        ' A date before the service date is a hard stop when a copay credit is used and the date
        ' is also before the credit's date; otherwise the user may confirm it.
        If TxDate.Value < ServiceDate Then
            If (CmCoPay.Value > 0) Then
                Dim RwCoPay As DataRow = Main.DM.CoPay.GetRowById(CmCoPay.Value)
                If TxDate.Value < CType(RwCoPay.Item("DATE"), Date) Then
                    MsgBox("Transaction date cannot be before date of credit (" + CType(RwCoPay.Item("DATE"), Date).ToString("MM/dd/yyyy") + ").", MsgBoxStyle.Exclamation, Main.C_MED)
                    TxDate.Focus()
                    Return False
                End If
            Else
                If Windows.Forms.MessageBox.Show("Transaction date entered is prior to date of service (" + ServiceDate.ToString("MM/dd/yyyy") + "), proceed anyways?", "Date Error", MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                    TxDate.Focus()
                    Return False
                End If
            End If
        End If

        If CmPayer.Value = 0 Then
            MsgBox("Select Payer!", MsgBoxStyle.Exclamation, Main.C_MED)
            CmPayer.Focus()
            Return False
        End If

        If (CmTransaction.Value = 0) Then
            MsgBox("Select Transaction!", MsgBoxStyle.Exclamation, Main.C_MED)
            CmTransaction.Focus()
            Return False
        End If

        ' Insurance payer choices need a matching insurance record on the claim; a lookup of zero
        ' or less rejects the entry.
        If (CmPayer.Value = Main.CN_PRIMARY_1) Or (CmPayer.Value = Main.CN_SECONDARY_2) Or (CmPayer.Value = Main.CN_TERTIARY_6) Or (CmPayer.Value = Main.CN_INDEPENDENT_7) Then
            If Main.GetInsurDetId(CmPayer.Value, IdClaim) <= 0 Then
                MsgBox("The Payer Selected Is Not Found In the Patient Record. Please Select The Correct Payer", MsgBoxStyle.Critical, "Payer Error")
                CmPayer.Focus()
                Return False
            End If
        End If

        ' Interest transactions cannot be entered by hand. The choice is reset to 0 so the next
        ' attempt must pick another type.
        If CmTransaction.Value = Main.CN_INTEREST_RATE_11 Then
            MsgBox("You cannot add Interest Rate directly, Interest rate is added once statement is sent to the patient.", MsgBoxStyle.Information, "Adding Interest Rate")
            CmTransaction.Value = 0
            CmTransaction.Focus()
            Return False
        End If

        If (Main.CheckDateForFuture(TxDate.Value) = False) Then
            TxDate.Focus()
            Return False
        End If

        ' The back-dating limit applies only to new entries, so edits of older rows pass it; the
        ' future-date check applies to all.
        If (FormMode = Main.C_NEW) Then
            If (Main.CheckDateForBackDays(TxDate.Value) = False) Then
                TxDate.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Function SaveData(ByVal nNewFormMode As Integer) As Boolean

        Dim IdPayn As Integer = 0
        ' For a primary-payer payment saved with the save button, due minus paid minus patient
        ' responsibility must not go below zero, and this is checked before anything is written.
        ' Due 100, paid 70, responsibility 40 gives -10 and is rejected.
        If (Me.IsPressedSaveAdj) AndAlso CmTransaction.Value = Main.CN_PAYMENT_1 AndAlso
            CmPayer.Value = Main.CN_PRIMARY_1 Then
            Dim dueBefore As Decimal = Val(Me.TxAmountDue.Text)
            Dim paidBefore As Decimal = Me.TxAmount.Value
            Dim respBefore As Decimal = Val(Me.TxPatientResponsibility.Text)
            If (dueBefore - paidBefore - respBefore) < 0 Then
                MessageBox.Show(If(respBefore > 0, "Patient Responsibility exceeds remaining balance.", "Payment amount exceeds remaining balance."), "Invalid Amount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If
        ' Copay link and copay amount are rewritten only for payments and copays; other
        ' transaction types keep whatever the row already held.
        If (CmTransaction.Value = Main.CN_PAYMENT_1) Or (CmTransaction.Value = Main.CN_COPAY_5) Then
            rwPaynAdj.Item("IDCOPAY") = CmCoPay.Value
            If CmCoPay.Value > 0 Then
                Dim sCoPayAmo As String = CType(CmCoPay.ItemsCol3(CmCoPay.SelectedIndex), String).Trim
                ' Parses the copay amount the same way as CmCoPay_SelectedIndexChanged, and it
                ' relies on a selected index whenever the copay value is positive.
                If (sCoPayAmo.Length >= 10) Then
                    rwPaynAdj.Item("COPAYAMO") = Val(sCoPayAmo.Substring(9))
                Else
                    rwPaynAdj.Item("COPAYAMO") = Val(sCoPayAmo)
                End If
            Else
                rwPaynAdj.Item("COPAYAMO") = 0
            End If
        End If
        rwPaynAdj.Item("PNBTYPE") = CmTransaction.Value
        rwPaynAdj.Item("PNBTYPE2") = CmPayer.Value
        rwPaynAdj.Item("IDINSURDET") = Main.GetInsurDetId(CmPayer.Value, IdClaim)
        rwPaynAdj.Item("PNBDATE") = TxDate.Value
        rwPaynAdj.Item("IDPMTYPE") = CmPMType.Value
        ' Refunds are stored as negative amounts, so a 25 refund saves as -25 and sums over AMOUNT
        ' subtract it.
        If CmTransaction.Value = Main.CN_REFUND_4 Then
            rwPaynAdj.Item("REFUND") = True
            rwPaynAdj.Item("CHECKNO") = CmCheck.Text
            rwPaynAdj.Item("AMOUNT") = TxAmount.Value * -1
        Else
            rwPaynAdj.Item("REFUND") = False
            rwPaynAdj.Item("CHECKNO") = CmCheck.Text
            rwPaynAdj.Item("AMOUNT") = TxAmount.Value
        End If
        rwPaynAdj.Item("NOTE") = TxNote.Text.Trim()
        rwPaynAdj.Item("ISPRNNOTE") = ChIsPrnNote.Checked
        ' The print-note and details choices are also kept in shared settings, presumably as
        ' defaults for later entries.
        Main.LsIsPrnNote = ChIsPrnNote.Checked
        rwPaynAdj.Item("IDPAYTYPE") = CmType.Value
        rwPaynAdj.Item("ISDETAILS") = ChDetails.Checked
        Main.US.LsPaynAdjDetails = ChDetails.Checked

        ' The audit entry is written before the row is saved, so it is logged even if the save
        ' fails.
        SaveAuditTrailData(CmPayer.Text.Trim() + " " + CmTransaction.Text.Trim() + "Added/Edited")
        ' SaveRow returns the row id, which links the detail panel and any card result below.
        IdPayn = Main.DM.PaynAdj.SaveRow(rwPaynAdj)

        ' The detail panel saves against the id just returned, so it must follow the row save.
        FlowLayoutPaynadj.IdPaynAdj = IdPayn
        FlowLayoutPaynadj.IsDetails = ChDetails.Checked
        FlowLayoutPaynadj.SaveData()


        ' The card result is linked only when the form is flagged as a card transaction and a
        ' result row was saved.
        If (IsCreditCardTransaction) AndAlso (IdCreditCardTransaction > 0) Then
            Main.DM.Execute("UPDATE COPAYRESULT SET IDTRANS = " + IdPayn.ToString() + " WHERE ID = " + IdCreditCardTransaction.ToString())
        End If
        '- Discount of patient reponsibility 

        If (Me.IsPressedSaveAdj) AndAlso CmTransaction.Value = Main.CN_PAYMENT_1 AndAlso
            CmPayer.Value = Main.CN_PRIMARY_1 Then

            ' After the payment is saved, any positive gap between due and paid plus
            ' responsibility is written off as a separate primary adjustment. Due 100, paid 70,
            ' responsibility 20 writes a 10 adjustment; a gap of 0 writes nothing.
            Dim amountDue As Decimal = Val(Me.TxAmountDue.Text)
            Dim amountPaid As Decimal = Val(Me.TxAmount.Value)
            Dim patientResp As Decimal = Val(Me.TxPatientResponsibility.Text)
            Dim difference As Decimal = amountDue - amountPaid - patientResp

            If patientResp > 0 Then

                If difference < 0 Then
                    MessageBox.Show("Patient Responsibility exceeds remaining balance.", "Invalid Amount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False

                ElseIf difference > 0 Then
                    Dim discount As DataRow = Main.DM.PaynAdj.GetNewRow()
                    ' The write-off type is looked up by name. The check below compares with
                    ' Nothing, which for an Integer is 0, so a lookup of 0 returns False here.
                    Dim idPayType As Integer = GetPayTypeIdByName("Contractual Write Off")
                    If idPayType = Nothing Then
                        Return False
                    End If
                    ' ID 0 marks the write-off as a new row, and only the fields set here carry
                    ' values.
                    discount("ID") = 0
                    discount("IDCLAIMS") = Me.IdClaim
                    discount("IDPATIENT") = Me.IdPatient
                    discount("PNBTYPE") = Main.CN_ADJUSTMENTS_3
                    discount("PNBTYPE2") = Main.CN_PRIMARY_1
                    discount("IDINSURDET") = Main.GetInsurDetId(Main.CN_PRIMARY_1, Me.IdClaim)
                    discount("PNBDATE") = TxDate.Value
                    discount("IDPMTYPE") = 0
                    discount("IDPAYTYPE") = idPayType
                    discount("REFUND") = False
                    discount("CHECKNO") = ""
                    discount("AMOUNT") = difference
                    discount("NOTE") = ""
                    discount("ISPRNNOTE") = False
                    discount("ISDETAILS") = False
                    Main.DM.PaynAdj.SaveRow(discount)
                End If
            ElseIf difference < 0 Then
                MessageBox.Show("Payment amount exceeds remaining balance.", "Invalid Amount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        End If

        ' The check's patient amount is recorded only when a listed check is selected, not for a
        ' typed check number.
        If (CmCheck.SelectedIndex > -1) Then
            Main.DM.Checks.SavePatientAmount(Checks(CmCheck.SelectedIndex), Me.IdPatient, rwPaynAdj.Item("ID"), TxAmount.Value)
        End If

        Dim idCoPay As Integer = rwPaynAdj.Item("IDCOPAY")
        ' When the copay link changed, the old credit's balance is recomputed as well as the new
        ' one, so the amount moves from one to the other.
        If (IdCoPayOld > 0) And (IdCoPayOld <> idCoPay) Then
            Main.DM.UpdateCoPayBalance(IdCoPayOld)
        End If
        If idCoPay > 0 Then
            Main.DM.UpdateCoPayBalance(idCoPay)
        End If

        ' Claim balance and patient portion are read fresh after all writes and stored on the
        ' claim; a zero balance hides the claim from status display.
        Balance = Main.DM.GetClaimBalance(IdClaim, True)
        PatPort = Main.DM.GetClaimPatPortion(IdClaim, IdPatient)
        nTotalCharge = Balance

        Main.DM.SaveClaimBalances(IdClaim, Balance, PatPort)

        Main.DM.UpdateClaimPaidFlag(IdClaim)
        If Balance = 0 Then
            Main.DM.SetClaimsStatShow(IdClaim, False)
        End If

        ' Patient balance and claim flags are recomputed last, so they see every row written
        ' above.
        Main.DM.UpdatePatientBalance(IdPatient)
        Main.DM.CalcClaimPaynAdjFlags(IdClaim)

        ' The mode switch and field reset prepare for the next entry, and the refresh calls update
        ' any open payment and check views.
        FormMode = nNewFormMode
        TxAmountDue.Value = 0
        TxAmountDue.Text = ""
        TxPatientResponsibility.Value = 0
        Main.RF.RefreshData(Main.RF.C_PaynAdj, 1)
        Main.RF.RefreshData(Main.RF.C_Checks, 1)

        Return True

    End Function


    Private Function Grid1Init() As Boolean
        ' The flag stays False until the grid is fully bound, so code reading it mid-load sees an
        ' unfilled grid.
        IsGrid1Filled = False

        '-Remember current row Id
        Grid1.SaveCurRowId()

        Grid1.DataSource = Nothing

        'Get pat defaults data

        PatDef = Main.DM.GetPatientDefData(IdPatient)

        'Get Claims By Patient
        If (IsOneClaim) Then
            dvGrid1Claims = Main.DM.GetData("select TRANSACT.ID, TRANSACT.IDCLAIMS, TRANSACT.SERVFROM, " +
                                            "TRANSACT.IDDIAGNOS, DIAGNOS.CODE as _DIAGCODE, TRANSACT.IDPROCCODE, " +
                                            "PROCCODE.CODE as _PROCCODE, TRANSACT.UNITSDAYS as UNIT, TRIM(ubcodes.CODE) AS ub_CODE, " +
                                            "claims.ISUB04, BALANCE  from TRANSACT " +
                                            "join claims on claims.id = transact.IDCLAIMS " +
                                            "left join DIAGNOS on TRANSACT.IDDIAGNOS=DIAGNOS.ID " +
                                            "left join PROCCODE on TRANSACT.IDPROCCODE=PROCCODE.ID " +
                                            "left join ubcodes on transact.IDUBCODE = ubcodes.id " +
                                            "where CLAIMS.IDPATIENT=" + IdPatient.ToString().Trim() +
                                            " AND CLAIMS.ID = " + IdClaim.ToString.Trim() +
                                            " group by id order by 2,1")
        Else
            dvGrid1Claims = Main.DM.GetData("select TRANSACT.ID, TRANSACT.IDCLAIMS, TRANSACT.SERVFROM, " +
                                            "TRANSACT.IDDIAGNOS, DIAGNOS.CODE as _DIAGCODE, TRANSACT.IDPROCCODE, " +
                                            "PROCCODE.CODE as _PROCCODE, TRANSACT.UNITSDAYS as UNIT, TRIM(ubcodes.CODE) AS ub_CODE, " +
                                            "claims.ISUB04, BALANCE from TRANSACT " +
                                            "join claims on claims.id = transact.IDCLAIMS and claims.BALANCE <> 0 " +
                                            "left join DIAGNOS on TRANSACT.IDDIAGNOS=DIAGNOS.ID " +
                                            "left join PROCCODE on TRANSACT.IDPROCCODE=PROCCODE.ID " +
                                            "left join ubcodes on transact.IDUBCODE = ubcodes.id " +
                                            "where CLAIMS.IDPATIENT=" + IdPatient.ToString().Trim() +
                                            " group by id order by 2,1")
        End If

        ' A failed query clears the payment grid and detail panel and reports failure, so
        ' ReLoadData stops.
        If (dvGrid1Claims Is Nothing) Then
            Grid2.DataSource = Nothing
            FlowLayoutPaynadj.Controls.Clear()
            Grid1Init = False
            Exit Function
        End If

        ' The underscored columns and MDOS are filled by Grid1UpdateFields for display, and they
        ' must exist before it runs.
        dvGrid1Claims.Table.Columns.Add("_DOS")
        dvGrid1Claims.Table.Columns.Add("_DIAG")
        dvGrid1Claims.Table.Columns.Add("_PROC")
        dvGrid1Claims.Table.Columns.Add("_UNITS")
        dvGrid1Claims.Table.Columns.Add("_ISFIRSTSERV")
        dvGrid1Claims.Table.Columns.Add("_ISLASTSERV")
        dvGrid1Claims.Table.Columns.Add("_BALANCE")
        dvGrid1Claims.Table.Columns.Add("MDOS")

        Grid1UpdateFields()


        'Get total charges and paynadj amount by patient
        Dim Charges As Decimal = 0
        Dim i1 As Integer
        Grid1PatPortion = 0
        Dim dvClaims As DataView = Main.DM.GetData("select ID as IDCLAIMS, TOTALCHARG " +
                                                   "from CLAIMS where IDPATIENT=" +
                                                   IdPatient.ToString() +
                                                   " and CLAIMS.BALANCE<>0 and !PAID ")
        For i1 = 0 To dvClaims.Table.Rows.Count - 1
            Dim rw As DataRow = dvClaims.Table.Rows(i1)
            Charges += rw.Item("TOTALCHARG")
        Next

        Dim PaynAdj As Decimal = 0
        ' Payments and adjustments of transaction types 1, 3, 4, 5, 6 and 7 are summed per claim.
        ' Refunds are already negative, so they lower the sum.
        Dim dvPaynAdj As DataView = Main.DM.GetData("select IDCLAIMS, sum(AMOUNT) as AMOUNT from PAYNADJ " +
                                                    "left join claims on claims.id = paynadj.IDCLAIMS " +
                                                    "and claims.balance <> 0 and !claims.PAID " +
                                                    "and PNBTYPE in (1,3,4,5,6,7) " +
                                                    "where claims.IDPATIENT=" + IdPatient.ToString() +
                                                    " group by 1 ")
        For i1 = 0 To dvPaynAdj.Table.Rows.Count - 1
            Dim rw As DataRow = dvPaynAdj.Table.Rows(i1)
            PaynAdj += rw.Item("AMOUNT")
        Next

        Dim InterestRate As Decimal = 0.0
        Dim FilingFee As Decimal = 0.0
        InterestRate = Main.DM.GetInterestRatePatient(IdPatient)
        FilingFee = Main.DM.GetFilingFeePatient(IdPatient)

        ' The patient balance is charges minus payments plus interest and filing fees: 500 - 300 +
        ' 5 + 10 shows "$ 215.00", and the format adds thousands separators as in "1,234.50".
        TxGrid1Balance.Text = "$ " + (Charges - PaynAdj + InterestRate + FilingFee).ToString("###,##0.00")
        TxGrid1PatPortion.Text = "$ " + Grid1PatPortion.ToString("###,##0.00")

        TxDeductible.Text = Main.DM.GetDeductibleString(IdPatient)

        Dim dPatientPort As Decimal = 0.0
        ' The per-claim balance is worked out only on each claim's first service row, so it shows
        ' once per group: claim charges, minus that claim's payment sum, plus its interest and
        ' filing fee.
        For Each rw As DataRow In dvGrid1Claims.Table.Rows
            If CType(rw("_ISFIRSTSERV"), Boolean) Then
                Dim nIdClaimRow As Integer = rw.Item("IDCLAIMS")
                Dim ChargesClaim As Decimal = 0.0
                For Each rw1 As DataRow In dvClaims.Table.Rows
                    If (CType(rw1("IDCLAIMS"), Integer) = nIdClaimRow) Then
                        ChargesClaim = rw1.Item("TOTALCHARG")
                        Exit For
                    End If
                Next
                For Each rw1 As DataRow In dvPaynAdj.Table.Rows
                    If (CType(rw1("IDCLAIMS"), Integer) = nIdClaimRow) Then
                        ChargesClaim -= rw1.Item("AMOUNT")
                        Exit For
                    End If
                Next

                ChargesClaim = ChargesClaim + Main.DM.GetClaimInterestRate(nIdClaimRow) + Main.DM.GetClaimFilingFee(nIdClaimRow)

                dPatientPort = dPatientPort + Main.DM.GetClaimPatPortion(nIdClaimRow, IdPatient)
                rw.Item("_BALANCE") = ChargesClaim.ToString("$ ###,##0.00")
            End If
        Next
        ' The portion shown is the sum of per-claim portions over the listed claims and replaces
        ' the earlier text.
        TxGrid1PatPortion.Text = "$ " + dPatientPort.ToString("###,##0.00")

        Dim rwPat As DataRow = Main.DM.Patient.GetRowById1(IdPatient)
        Dim rwPat2 As DataRow = Main.DM.Patient.GetRowById2(IdPatient)

        LbPan.Text = rwPat.Item("PAN")
        LbName.Text = Main.DM.Patient.GetFullName(rwPat)
        LbDOB.Text = CType(rwPat2.Item("DOB"), Date).ToString("MM/dd/yyyy")

        Grid1.TableStyles(0).MappingName = dvGrid1Claims.Table.TableName

        ' Columns are added only on the first load, because re-adding them on each reload would
        ' duplicate them.
        If Not IsGrid1Columns Then
            Grid1.AddTextColumn("ID", "", 0)
            Grid1.AddColumnLastRowInGroup("_ISLASTSERV")
            Grid1.AddColumnFirstRowInGroup("_ISFIRSTSERV")
            Grid1.AddGroupColumn("IDCLAIMS")
            Grid1.AddTextColumn("_DOS", "DoS", 82, 82, True)
            Grid1.AddTextColumn("_DIAG", "Diag", 60, 250, True)
            Grid1.AddTextColumn("_PROC", "Proc", 60, 250, True)
            Grid1.AddTextColumn("_UNITS", "Units", 60, 250, True)
            Grid1.AddTextColumn("_BALANCE", "Balance", 65, 250, True)
            Grid1.AddTextColumn("MDOS", "", 0)
            ' Index 8 depends on the order of the add calls above, so reordering them moves the
            ' right-aligned column.
            Grid1.TableStyles(0).GridColumnStyles(8).Alignment = HorizontalAlignment.Right

        End If

        Grid1.DataSource = dvGrid1Claims
        Grid1.TableStyles(0).AllowSorting = False
        Grid1.TableStyles(0).GridLineStyle = DataGridLineStyle.None

        Grid1.HideHorizScrollBar()
        IsGrid1Columns = True

        'Set row cursor return to original postion
        Grid1.RestoreCurRowId()
        Grid1.ResizeColumns()

        IsGrid1Filled = True
        Return True
    End Function

    Private Sub CmCheckReLoad(ByVal IdPaynAdj As Integer, ByVal sCheckNo As String)
        ' Rebuilds the list from checks that still have a balance and selects the one linked to
        ' the given payment row.
        CmCheck.Text = ""
        Checks = Main.DM.Checks.GetChecksWithBalance
        Dim IdCheck As Integer = Main.DM.Checks.GetIdCheckByIdPaynAdj(IdPaynAdj)
        Dim idx As Integer = -1
        CmCheck.Items.Clear()
        ' Item positions match positions in Checks, which SaveData relies on when it reads Checks
        ' at the selected index.
        For i As Integer = 0 To Checks.Count - 1
            CmCheck.Items.Add(Checks(i).Name.Trim() + " - $" + Checks(i).Balance.ToString)
            If Checks(i).Id = IdCheck Then
                idx = CmCheck.Items.Count - 1
            End If
        Next
        CmCheck.SelectedIndex = idx
        ' With no linked check in the list, the passed check number is shown as free text with
        ' nothing selected.
        If idx = -1 Then
            CmCheck.Text = sCheckNo
        End If
    End Sub


End Class
