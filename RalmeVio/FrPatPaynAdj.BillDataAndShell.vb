' Loads one payments-and-adjustments row into the entry form and builds, lays out and refreshes a
' restyled layout around the form's existing controls. LoadDataBill picks or creates rwPaynAdj by
' form mode, fills the entry controls from it, then calls LoadDataBillDetails to fill
' FlowLayoutPaynadj. BuildModernShell creates the header and card panels once and sets
' IsModernShellBuilt. ApplyModernShellLayout and RefreshModernShell do nothing until that flag is
' set, and RefreshModernShell copies text from legacy labels that stay hidden. The i5Chart import
' applies only when the HIPAADB compile constant equals "i5".
Imports i5ComDef
Imports ClosedXML.Excel
#If HIPAADB = "i5" Then
Imports i5Chart
#End If

Partial Public Class FrPatPaynAdj
    Inherits bsFormRf

    ''' <summary>
    ''' Returns True on every path; the row it loads stays in rwPaynAdj and is read again by
    ''' LoadDataBillDetails.
    ''' </summary>
    Private Function LoadDataBill() As Boolean
        Dim nIdPaynAdj As Integer
        Dim nBalance As Decimal

        Select Case FormMode
            Case Main.C_VIEW
                ' In view mode with no Grid2 row selected, a blank new row is shown and nIdPaynAdj
                ' stays 0, which later skips the balance recalculation.
                If Grid2.CurrentRowIndex < 0 Then
                    nIdPaynAdj = 0
                    rwPaynAdj = Main.DM.PaynAdj.GetNewRow
                Else
                    ' Column 0 of the selected Grid2 row is taken as the row ID and converted
                    ' implicitly to Integer.
                    nIdPaynAdj = Grid2(Grid2.CurrentRowIndex, 0)
                    rwPaynAdj = Main.DM.PaynAdj.GetRowById2(nIdPaynAdj)
                End If
            ' In edit mode no row is fetched here; the rest of the method reads whatever row
            ' rwPaynAdj already holds.
            Case Main.C_EDIT
                Main.ms("Er459")
            Case Main.C_NEW
                ' New entries start from the claim balance shown in TxGrid2Balance's source value,
                ' and that balance also becomes the amount due.
                Balance = Grid2Balance
                nTotalCharge = Grid2Balance
                rwPaynAdj = Main.DM.PaynAdj.GetNewRow
                ' The Save & Adjust path pre-fills an adjustment carrying the saved date and
                ' previous payer type; otherwise the row gets today's date and leaves PNBTYPE as
                ' GetNewRow set it.
                If IsPressedSaveAdj Then
                    rwPaynAdj("ID") = 0
                    rwPaynAdj("PNBDATE") = SaveAdjPnbDate
                    rwPaynAdj("IDCLAIMS") = IdClaim
                    rwPaynAdj("IDPATIENT") = IdPatient
                    rwPaynAdj("PNBTYPE") = Main.CN_ADJUSTMENTS_3
                    rwPaynAdj("PNBTYPE2") = SaveAdjPrevPnbType2
                    rwPaynAdj("AMOUNT") = Balance
                Else
                    rwPaynAdj("ID") = 0
                    rwPaynAdj("PNBDATE") = Date.Now
                    rwPaynAdj("AMOUNT") = Balance
                    rwPaynAdj("IDCLAIMS") = IdClaim
                    rwPaynAdj("IDPATIENT") = IdPatient
                End If
        End Select

        ' Only a row loaded by ID from Grid2 reaches this branch; new rows and rows with ID 0 fall
        ' to the else branch.
        If nIdPaynAdj > 0 AndAlso Not rwPaynAdj Is Nothing Then
            ' Payments and adjustments add the stored amount back to Balance and billed amounts
            ' subtract it, e.g. Balance 100 with a payment of 30 gives 130 and with a billed 30
            ' gives 70; interest and filing fee leave nBalance at its default of zero.
            Select Case CInt(rwPaynAdj("PNBTYPE"))
                Case Main.CN_PAYMENT_1
                    nBalance = Balance + CDec(rwPaynAdj("AMOUNT"))
                Case Main.CN_BILLED_2
                    nBalance = Balance - CDec(rwPaynAdj("AMOUNT"))
                Case Main.CN_ADJUSTMENTS_3
                    nBalance = Balance + CDec(rwPaynAdj("AMOUNT"))
                Case Main.CN_REASSIGN_8
                    nBalance = Balance
                Case Main.CN_PAT_RESPONSIBILITY_10
                    nBalance = Balance
                Case Main.CN_INTEREST_RATE_11
                Case Main.CN_FILING_FEE_12
                Case Else
                    nBalance = Balance + CDec(rwPaynAdj("AMOUNT"))

            End Select

            ' For an existing row the amount due is the unadjusted Balance, not nBalance.
            nTotalCharge = Balance
        Else
            nBalance = Balance
            nTotalCharge = nBalance
        End If

        ' The patient and mode are handed to CmCoPay before ReloadData is called; any mode other
        ' than new is passed as edit, so view mode reloads the combo as edit.
        Me.CmCoPay.SetIdPatient(IdPatient)
        If FormMode = Main.C_NEW Then
            Me.CmCoPay.FormMode = Main.C_NEW
        Else
            Me.CmCoPay.FormMode = Main.C_EDIT
        End If
        Me.CmCoPay.ReloadData()

        ' Remembers the loaded transaction type before the combo is set from it.
        nPrevTypeValue = rwPaynAdj("PNBTYPE")
        TxDate.Value = rwPaynAdj("PNBDATE")
        ' ISEPAID is converted implicitly to Boolean to show or hide the e-payment label.
        If rwPaynAdj("ISEPAID") Then
            LbEPayment.Visible = True
        Else
            LbEPayment.Visible = False
        End If

        CmTransaction.Value = rwPaynAdj("PNBTYPE")
        CmPMType.Value = rwPaynAdj("IDPMTYPE")
        ' A PNBTYPE2 equal to CN_DOCS_5 is shown as payer -1 instead of its stored value.
        If CInt(rwPaynAdj("PNBTYPE2")) = Main.CN_DOCS_5 Then
            CmPayer.Value = -1
        Else
            CmPayer.Value = rwPaynAdj("PNBTYPE2")
        End If
        CmType.Value = rwPaynAdj("IDPAYTYPE")
        CmCheckReLoad(rwPaynAdj("ID"), rwPaynAdj("CHECKNO"))
        TxNote.Text = CStr(rwPaynAdj("NOTE")).Trim

        ' View mode blanks the amount due, clearing both the numeric value and the displayed text.
        If FormMode = Main.C_VIEW Then
            TxAmountDue.Value = 0
            TxAmountDue.Text = ""
        Else
            TxAmountDue.Value = nTotalCharge
        End If

        If NotBillPat Then
            LbNotBill.Visible = True
        Else
            LbNotBill.Visible = False
        End If

        ' In new mode the details checkbox follows the user setting and TxAmount starts at the
        ' amount due, which then stays only for the co-pay case.
        If FormMode = Main.C_NEW Then
            ChDetails.Checked = Main.US.LsPaynAdjDetails
            TxAmount.Value = TxAmountDue.Value

            Select Case CmTransaction.Value
                Case Main.CN_PAYMENT_1
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                Case Main.CN_BILLED_2
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                    ' Billed entries never start with details on, overriding the user setting.
                    ChDetails.Checked = False
                Case Main.CN_ADJUSTMENTS_3
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                Case Main.CN_REFUND_4
                    ' Refunds are shown with the opposite sign of the stored amount, so a stored
                    ' -25 appears as 25.
                    TxAmount.Value = -CDec(rwPaynAdj("AMOUNT"))
                Case Main.CN_COPAY_5
                    CmCoPay.Value = rwPaynAdj("IDCOPAY")
                Case Else
                    TxAmount.Value = rwPaynAdj("AMOUNT")
            End Select
            ChIsPrnNote.Checked = Main.LsIsPrnNote
        Else
            ChDetails.Checked = rwPaynAdj("ISDETAILS")
            ' For saved rows FirstAmount keeps the amount as displayed; for co-pay it is the raw
            ' stored amount, and for refunds the sign-flipped value.
            Select Case CmTransaction.Value
                Case Main.CN_PAYMENT_1
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                    FirstAmount = TxAmount.Value
                    CmCoPay.Value = rwPaynAdj("IDCOPAY")
                Case Main.CN_BILLED_2
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                    FirstAmount = TxAmount.Value
                    ChDetails.Checked = False
                Case Main.CN_ADJUSTMENTS_3
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                    FirstAmount = TxAmount.Value
                Case Main.CN_REFUND_4
                    TxAmount.Value = -CDec(rwPaynAdj("AMOUNT"))
                    FirstAmount = TxAmount.Value
                Case Main.CN_COPAY_5
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                    CmCoPay.Value = rwPaynAdj("IDCOPAY")
                    FirstAmount = rwPaynAdj("AMOUNT")
                Case Else
                    TxAmount.Value = rwPaynAdj("AMOUNT")
                    FirstAmount = TxAmount.Value
            End Select
            ChIsPrnNote.Checked = rwPaynAdj("ISPRNNOTE")
        End If

        ' Keeps the co-pay ID as loaded, before the user can change CmCoPay.
        IdCoPayOld = rwPaynAdj("IDCOPAY")
        ' Runs last so the detail panel reads the row chosen above.
        LoadDataBillDetails()

        Return True
    End Function

    ''' <summary>
    ''' Fills the detail panel for the current row; a new row passes ID 0, and the ISDETAILS flag
    ''' comes from the row, not from ChDetails.
    ''' </summary>
    Private Sub LoadDataBillDetails()
        Dim nIdPaynAdj As Integer
        nIdPaynAdj = rwPaynAdj("ID")

        ' Clears first so rows from a previously loaded entry do not remain in the panel.
        ClearTableDetails()

        FlowLayoutPaynadj.IdClaim = IdClaim
        FlowLayoutPaynadj.IdPaynAdj = nIdPaynAdj
        FlowLayoutPaynadj.IsDetails = rwPaynAdj("ISDETAILS")
        FlowLayoutPaynadj.LoadData()

    End Sub

    Private Sub ClearTableDetails()
        FlowLayoutPaynadj.Clear()
        FlowLayoutPaynadj.Refresh()
    End Sub

    ''' <summary>
    ''' When details are checked, every transaction type takes TxAmount from the sum of detail
    ''' amounts; otherwise TxAmount is left as entered, and the shell is refreshed either way.
    ''' </summary>
    Private Sub CalcTotals()


        Select Case CmTransaction.Value
            Case Main.CN_BILLED_2
                If ChDetails.Checked Then
                    TxAmount.Value = FlowLayoutPaynadj.GetSumAmount
                End If
            Case Main.CN_REFUND_4
                If ChDetails.Checked Then
                    TxAmount.Value = FlowLayoutPaynadj.GetSumAmount
                End If
            Case Else
                If ChDetails.Checked Then
                    TxAmount.Value = FlowLayoutPaynadj.GetSumAmount
                End If
        End Select
        RefreshModernShell()

    End Sub

    ''' <summary>
    ''' Runs once per form: the flag check stops a second call from adding duplicate panels, and
    ''' layout is suspended while controls are created and moved.
    ''' </summary>
    Private Sub BuildModernShell()
        If IsModernShellBuilt Then Exit Sub

        SuspendLayout()
        Me.BackColor = Color.FromArgb(238, 244, 252)
        Me.MinimumSize = New Size(1120, 760)
        ' If either dimension is too small both are reset, so a 1300x700 client becomes 1180x760
        ' and loses width.
        If Me.ClientSize.Width < 1180 OrElse Me.ClientSize.Height < 760 Then
            Me.ClientSize = New Size(1180, 760)
        End If

        PnHeader = New Panel()
        PnHeader.BackColor = Color.FromArgb(26, 95, 168)
        PnHeader.BorderStyle = BorderStyle.None

        LbHeaderTitle = New Label()
        LbHeaderTitle.AutoSize = True
        LbHeaderTitle.BackColor = Color.Transparent
        LbHeaderTitle.Font = New Font("Segoe UI", 13.0!, FontStyle.Bold)
        LbHeaderTitle.ForeColor = Color.White
        LbHeaderTitle.Text = "Payments and Adjustments"
        LbHeaderTitle.Parent = PnHeader

        LbHeaderPatient = New Label()
        LbHeaderPatient.AutoSize = True
        LbHeaderPatient.BackColor = Color.Transparent
        LbHeaderPatient.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)
        LbHeaderPatient.ForeColor = Color.White
        LbHeaderPatient.Parent = PnHeader

        LbHeaderMeta = New Label()
        LbHeaderMeta.AutoSize = True
        LbHeaderMeta.BackColor = Color.Transparent
        LbHeaderMeta.Font = New Font("Segoe UI", 8.5!, FontStyle.Regular)
        LbHeaderMeta.ForeColor = Color.FromArgb(220, 232, 246)
        LbHeaderMeta.Parent = PnHeader

        PnPatientBar = New Panel()
        PnPatientBar.BackColor = Color.White
        PnPatientBar.BorderStyle = BorderStyle.FixedSingle

        PnDeductibleCard = New Panel()
        PnDeductibleCard.BackColor = Color.FromArgb(240, 246, 254)
        PnDeductibleCard.BorderStyle = BorderStyle.FixedSingle

        PnBalanceCard = New Panel()
        PnBalanceCard.BackColor = Color.FromArgb(240, 246, 254)
        PnBalanceCard.BorderStyle = BorderStyle.FixedSingle

        PnResponsibilityCard = New Panel()
        PnResponsibilityCard.BackColor = Color.FromArgb(240, 246, 254)
        PnResponsibilityCard.BorderStyle = BorderStyle.FixedSingle

        LbCardDeductible = New Label()
        LbCardDeductible.AutoSize = False
        LbCardDeductible.BackColor = Color.Transparent
        LbCardDeductible.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        LbCardDeductible.ForeColor = Color.FromArgb(122, 147, 181)
        LbCardDeductible.Text = "DEDUCTIBLE"

        LbCardBalance = New Label()
        LbCardBalance.AutoSize = False
        LbCardBalance.BackColor = Color.Transparent
        LbCardBalance.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        LbCardBalance.ForeColor = Color.FromArgb(122, 147, 181)
        LbCardBalance.Text = "BALANCE"

        LbCardResponsibility = New Label()
        LbCardResponsibility.AutoSize = False
        LbCardResponsibility.BackColor = Color.Transparent
        LbCardResponsibility.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        LbCardResponsibility.ForeColor = Color.FromArgb(122, 147, 181)
        LbCardResponsibility.Text = "PATIENT RESPONSIBILITY"

        LbCardResponsibilityValue = New Label()
        LbCardResponsibilityValue.AutoSize = False
        LbCardResponsibilityValue.BackColor = Color.Transparent
        LbCardResponsibilityValue.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
        LbCardResponsibilityValue.ForeColor = Color.FromArgb(26, 122, 74)
        LbCardResponsibilityValue.TextAlign = ContentAlignment.MiddleRight

        LbCardCalculated = New Label()
        LbCardCalculated.AutoSize = False
        LbCardCalculated.BackColor = Color.Transparent
        LbCardCalculated.Font = New Font("Segoe UI", 7.5!, FontStyle.Regular)
        LbCardCalculated.ForeColor = Color.FromArgb(122, 147, 181)
        LbCardCalculated.Text = "calculated"

        LbNoTransactions = New Label()
        LbNoTransactions.BackColor = Color.White
        LbNoTransactions.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        LbNoTransactions.ForeColor = Color.FromArgb(122, 147, 181)
        LbNoTransactions.Text = "No transactions recorded"
        LbNoTransactions.TextAlign = ContentAlignment.MiddleCenter
        LbNoTransactions.Visible = False

        ' Only the two top panels are added to the form; the cards and labels are nested inside
        ' them below.
        Me.Controls.Add(PnHeader)
        Me.Controls.Add(PnPatientBar)

        PnHeader.Controls.Add(LbHeaderTitle)
        PnHeader.Controls.Add(LbHeaderPatient)
        PnHeader.Controls.Add(LbHeaderMeta)

        PnPatientBar.Controls.Add(PnDeductibleCard)
        PnPatientBar.Controls.Add(PnBalanceCard)
        PnPatientBar.Controls.Add(PnResponsibilityCard)

        PnDeductibleCard.Controls.Add(LbCardDeductible)
        PnBalanceCard.Controls.Add(LbCardBalance)
        PnResponsibilityCard.Controls.Add(LbCardResponsibility)
        PnResponsibilityCard.Controls.Add(LbCardResponsibilityValue)
        PnResponsibilityCard.Controls.Add(LbCardCalculated)

        ' Adding an existing control to another Controls collection moves it out of its old
        ' parent, so these designer controls now live inside the cards and GroupBox4.
        PnDeductibleCard.Controls.Add(TxDeductible)
        PnBalanceCard.Controls.Add(TxGrid1Balance)

        GroupBox1.Controls.Add(LbNoTransactions)
        GroupBox4.Controls.Add(Label2)
        GroupBox4.Controls.Add(TxPatientResponsibility)
        GroupBox4.Controls.Add(Label4)
        GroupBox4.Controls.Add(TxAmount)

        ' The legacy patient labels are hidden, but RefreshModernShell still reads LbName, LbPan,
        ' LbDOB and TxGrid1PatPortion text.
        BtCreditCard.Visible = False
        Lb1.Visible = False
        Lb2.Visible = False
        Lb3.Visible = False
        LbPan.Visible = False
        LbName.Visible = False
        LbDOB.Visible = False
        LbPatPortion.Visible = False
        TxGrid1PatPortion.Visible = False
        LbBalance.Visible = False
        BsLabel15.Visible = False

        GroupBox2.BackColor = Color.White
        GroupBox1.BackColor = Color.White
        GroupBox3.BackColor = Color.White
        GroupBox4.BackColor = Color.White
        GroupBox5.BackColor = Color.White
        Grid1.BackgroundColor = Color.White
        Grid2.BackgroundColor = Color.White
        FlowLayoutPaynadj.BackColor = Color.White

        ' A doubled ampersand shows one literal "&" instead of marking a keyboard mnemonic.
        BtSave.Text = "Save"
        BtSaveAdj.Text = "Save && Adjust"

        StyleActionButton(BtAdd, False)
        StyleActionButton(BtEdit, False)
        StyleActionButton(BtDelete, False)
        StyleActionButton(BtBatch, False)
        StyleActionButton(BtReceipt, False)
        StyleActionButton(BtSaveAdj, True)
        StyleActionButton(BtSave, True)
        StyleActionButton(BtClose, False)

        IsModernShellBuilt = True
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Primary buttons get the blue header colour with white text; others get white with dark blue
    ''' text; a new bold font is assigned on each call.
    ''' </summary>
    Private Sub StyleActionButton(bt As Control, isPrimary As Boolean)
        bt.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        If isPrimary Then
            bt.BackColor = Color.FromArgb(26, 95, 168)
            bt.ForeColor = Color.White
        Else
            bt.BackColor = Color.White
            bt.ForeColor = Color.FromArgb(61, 90, 128)
        End If
    End Sub

    ''' <summary>
    ''' Positions every control from the current ClientSize; at 1180x760 the top area starts at y
    ''' 146, buttons at y 714, the left column is CInt(1144*0.53)=606 wide and the right column
    ''' starts at 630 with width 538.
    ''' </summary>
    Private Sub ApplyModernShellLayout()
        If Not IsModernShellBuilt Then Exit Sub

        Dim nOuterMargin = 12
        Dim nGap = 12
        Dim nHeaderHeight = 76
        Dim nPatientBarHeight = 58
        Dim nTopY = nHeaderHeight + nPatientBarHeight + nGap
        Dim nActionButtonsY = ClientSize.Height - 46
        Dim nLeftColumnWidth = CInt((ClientSize.Width - nOuterMargin * 2 - nGap) * 0.53)
        Dim nRightColumnLeft = nOuterMargin + nLeftColumnWidth + nGap
        Dim nRightColumnWidth = ClientSize.Width - nRightColumnLeft - nOuterMargin
        Dim nTransactionsHeight = 214
        Dim nEntryHeight = 178
        Dim nSaveOptionsHeight = 84
        ' At 760 high the claims box gets 714-146-214-12=342 and the details box
        ' 714-146-178-84-24=282; both are floored at 230, so on a short form they can overlap the
        ' buttons.
        Dim nClaimsHeight = nActionButtonsY - nTopY - nTransactionsHeight - nGap
        Dim nDetailsHeight = nActionButtonsY - nTopY - nEntryHeight - nSaveOptionsHeight - nGap * 2
        Dim nBalanceLabelsY = 8
        Dim nBalanceCardWidth = 172
        Dim nSmallCardWidth = 120

        If nClaimsHeight < 230 Then nClaimsHeight = 230
        If nDetailsHeight < 230 Then nDetailsHeight = 230

        PnHeader.SetBounds(0, 0, ClientSize.Width, nHeaderHeight)
        PnPatientBar.SetBounds(0, nHeaderHeight, ClientSize.Width, nPatientBarHeight)

        LbHeaderTitle.Location = New Point(18, 6)
        LbHeaderPatient.Location = New Point(18, 34)
        LbHeaderMeta.Location = New Point(18, 53)

        Dim nTotalCards = nSmallCardWidth * 2 + nBalanceCardWidth + nBalanceLabelsY * 2
        ' The three cards sit 8 pixels apart: deductible at x 18, balance at 146, responsibility
        ' at 274 with width 172.
        PnDeductibleCard.SetBounds(18, 10, nSmallCardWidth, 38)
        PnBalanceCard.SetBounds(PnDeductibleCard.Right + nBalanceLabelsY, 10, nSmallCardWidth, 38)
        PnResponsibilityCard.SetBounds(PnBalanceCard.Right + nBalanceLabelsY, 10, nBalanceCardWidth, 38)

        LbCardDeductible.SetBounds(8, 4, PnDeductibleCard.Width - 16, 12)
        TxDeductible.SetBounds(8, 17, PnDeductibleCard.Width - 16, 18)
        TxDeductible.BorderStyle = BorderStyle.None
        TxDeductible.BackColor = PnDeductibleCard.BackColor
        TxDeductible.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
        LbCardBalance.SetBounds(8, 4, PnBalanceCard.Width - 16, 12)
        TxGrid1Balance.SetBounds(8, 17, PnBalanceCard.Width - 16, 18)
        TxGrid1Balance.BorderStyle = BorderStyle.None
        TxGrid1Balance.BackColor = PnBalanceCard.BackColor
        TxGrid1Balance.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
        TxGrid1Balance.ForeColor = Color.FromArgb(217, 119, 6)
        LbCardResponsibility.SetBounds(8, 3, PnResponsibilityCard.Width - 16, 12)
        ' The value label is right-anchored inside the card: 172-92 puts it at x 80 with width 84.
        LbCardResponsibilityValue.SetBounds(PnResponsibilityCard.Width - 92, 17, 84, 18)
        LbCardCalculated.Visible = False

        GroupBox2.SetBounds(nOuterMargin, nTopY, nLeftColumnWidth, nClaimsHeight)
        Grid1.SetBounds(12, 28, GroupBox2.ClientSize.Width - 24, GroupBox2.ClientSize.Height - 40)
        ' Columns are resized only once the grid has been filled.
        If IsGrid1Filled Then
            Grid1.ResizeColumns()
        End If

        GroupBox1.SetBounds(nOuterMargin, GroupBox2.Bottom + nGap, nLeftColumnWidth, nTransactionsHeight)

        BsLabel7.SetBounds(12, 22, 34, 18)
        LbDOS.SetBounds(48, 22, 110, 18)
        BsLabel2.SetBounds(GroupBox1.ClientSize.Width - 220, 22, 96, 18)
        TxGrid2PatPortion.SetBounds(GroupBox1.ClientSize.Width - 120, 22, 96, 20)

        BsLabel6.SetBounds(12, 44, 105, 18)
        ' The provider label takes the width left between the fixed-width labels, never less than
        ' 60.
        LbRendProv.SetBounds(120, 44, Math.Max(60, GroupBox1.ClientSize.Width - 344), 18)
        BsLabel3.SetBounds(GroupBox1.ClientSize.Width - 220, 44, 96, 18)
        TxGrid2Balance.SetBounds(GroupBox1.ClientSize.Width - 120, 44, 96, 20)

        Grid2.SetBounds(12, 72, GroupBox1.ClientSize.Width - 24, GroupBox1.ClientSize.Height - 84)
        If IsGrid2Filled Then
            Grid2.ResizeColumns()
        End If
        LbNoTransactions.SetBounds(12, Grid2.Top + 36, GroupBox1.ClientSize.Width - 24, 36)

        GroupBox3.SetBounds(nRightColumnLeft, nTopY, nRightColumnWidth, nEntryHeight)
        LbDate.SetBounds(12, 26, 48, 18)
        TxDate.SetBounds(12, 46, 132, 23)
        LbTransaction.SetBounds(156, 78, 76, 18)
        CmTransaction.SetBounds(156, 98, 132, 23)
        LbType.SetBounds(300, 78, 48, 18)
        CmType.SetBounds(300, 98, 132, 23)
        LbPayee.SetBounds(12, 78, 48, 18)
        CmPayer.SetBounds(12, 98, 132, 23)
        BsLabel10.SetBounds(12, 128, 50, 18)
        CmCoPay.SetBounds(12, 148, 132, 23)
        BsLabel9.SetBounds(156, 128, 60, 18)
        CmPMType.SetBounds(156, 148, 132, 23)
        BsLabel11.SetBounds(300, 128, 60, 18)
        CmCheck.SetBounds(300, 148, 132, 23)
        LbEPayment.SetBounds(12, 176, 120, 18)
        ' Places the tip icon 24 pixels from the right edge of GroupBox3; this call runs on every
        ' layout pass.
        WorkflowTipHelper.AddTipIcon(GroupBox3, "TipPaynAdjDetails", New Point(GroupBox3.ClientSize.Width - 24, 1), "• Use Tab to move to the next field." & vbCrLf & "• Use Enter to jump directly to Patient Responsibility.", Nothing)

        GroupBox5.SetBounds(nRightColumnLeft, GroupBox3.Bottom + nGap, nRightColumnWidth, nSaveOptionsHeight)
        BsLabel8.SetBounds(12, 24, 44, 18)
        TxNote.SetBounds(60, 22, GroupBox5.ClientSize.Width - 72, 22)
        ChIsPrnNote.SetBounds(12, 50, 210, 18)
        ChDetails.SetBounds(GroupBox5.ClientSize.Width - 120, 50, 100, 18)

        GroupBox4.SetBounds(nRightColumnLeft, GroupBox5.Bottom + nGap, nRightColumnWidth, nDetailsHeight)
        BsLabel1.SetBounds(12, 18, 70, 18)
        BsLabel4.SetBounds(104, 18, 90, 18)
        BsLabel12.SetBounds(210, 18, 70, 18)
        BsLabel13.SetBounds(312, 18, 70, 18)
        BsLabel14.SetBounds(414, 18, 70, 18)
        FlowLayoutPaynadj.SetBounds(12, 42, GroupBox4.ClientSize.Width - 24, GroupBox4.ClientSize.Height - 122)
        LbNotBill.SetBounds(12, GroupBox4.ClientSize.Height - 36, 180, 18)

        Dim nControlHeight = 27
        Dim nLabelHeight = 20
        Dim nRightPadding = 12
        Dim nControlWidth = 108
        Dim nControlsGap = 18
        ' The bottom controls are laid out right to left; with a client width of 538, TxAmount and
        ' TxPatientResponsibility share x 418, their labels sit at 358 and 300, and TxAmountDue
        ' lands at 174 with its label at 100.
        Dim nAmountLeft = GroupBox4.ClientSize.Width - nRightPadding - nControlWidth
        Dim nLabelAmountLeft = nAmountLeft - 60
        Dim nResponsibilityLeft = nAmountLeft
        Dim nLabelResponsibilityLeft = nResponsibilityLeft - 118
        Dim nAmountDueLeft = nLabelResponsibilityLeft - nControlsGap - nControlWidth
        Dim nLabelAmountDueLeft = nAmountDueLeft - 74
        ' TxAmount at height-68 with height 27 ends at height-41, just above the row at height-38
        ' holding TxAmountDue and TxPatientResponsibility.
        Dim nControlsY1 = GroupBox4.ClientSize.Height - 68
        Dim nControlsY2 = GroupBox4.ClientSize.Height - 64
        Dim nControlsY3 = GroupBox4.ClientSize.Height - 38
        Dim nLabelsY = GroupBox4.ClientSize.Height - 34

        Label1.SetBounds(nLabelAmountDueLeft, nLabelsY, 70, nLabelHeight)
        TxAmountDue.SetBounds(nAmountDueLeft, nControlsY3, nControlWidth, nControlHeight)
        TxAmountDue.TabStop = False
        Label2.SetBounds(nLabelResponsibilityLeft, nLabelsY, 104, nLabelHeight)
        TxPatientResponsibility.SetBounds(nResponsibilityLeft, nControlsY3, nControlWidth, nControlHeight)
        TxPatientResponsibility.BackColor = Color.White
        TxPatientResponsibility.Font = TxAmount.Font
        Label4.SetBounds(nLabelAmountLeft, nControlsY2, 56, nLabelHeight)
        TxAmount.SetBounds(nAmountLeft, nControlsY1, nControlWidth, nControlHeight)
        TxAmount.BackColor = Color.White

        ' Left buttons chain rightward from the margin; right buttons chain leftward from the
        ' edge, so at width 1180 Close, Receipt, Save and Save & Adjust start at 1072, 980, 856
        ' and 732.
        Dim nButtonY = nActionButtonsY + 8
        Dim nButtonGap = 8
        BtAdd.SetBounds(nOuterMargin, nButtonY, 84, 28)
        BtEdit.SetBounds(BtAdd.Right + nButtonGap, nButtonY, 84, 28)
        BtDelete.SetBounds(BtEdit.Right + nButtonGap, nButtonY, 84, 28)
        BtBatch.SetBounds(BtDelete.Right + nButtonGap, nButtonY, 84, 28)
        BtClose.SetBounds(ClientSize.Width - nOuterMargin - 96, nButtonY, 96, 28)
        BtReceipt.SetBounds(BtClose.Left - nButtonGap - 84, nButtonY, 84, 28)
        BtSave.SetBounds(BtReceipt.Left - nButtonGap - 116, nButtonY, 116, 28)
        BtSaveAdj.SetBounds(BtSave.Left - nButtonGap - 116, nButtonY, 116, 28)

        ' Each BringToFront puts the control on top of the z-order, so the header and patient bar,
        ' brought forward last, stay above the group boxes and buttons.
        GroupBox2.BringToFront()
        GroupBox1.BringToFront()
        GroupBox3.BringToFront()
        GroupBox5.BringToFront()
        GroupBox4.BringToFront()
        BtAdd.BringToFront()
        BtEdit.BringToFront()
        BtDelete.BringToFront()
        BtBatch.BringToFront()
        BtSaveAdj.BringToFront()
        BtSave.BringToFront()
        BtReceipt.BringToFront()
        BtClose.BringToFront()
        PnHeader.BringToFront()
        PnPatientBar.BringToFront()
    End Sub

    ''' <summary>
    ''' Copies the hidden legacy labels into the header and card and reapplies button styles; it is
    ''' called from CalcTotals and does nothing before the shell exists.
    ''' </summary>
    Private Sub RefreshModernShell()
        If Not IsModernShellBuilt Then Exit Sub

        LbHeaderPatient.Text = LbName.Text
        LbHeaderMeta.Text = "PAN: " & LbPan.Text.Trim() & "    DOB: " & LbDOB.Text.Trim()
        ' The empty-list message shows only when the transactions view exists and has zero rows;
        ' with no view it stays hidden.
        LbNoTransactions.Visible = (dvGrid2PaynAdj IsNot Nothing AndAlso dvGrid2PaynAdj.Count = 0)
        LbCardResponsibilityValue.Text = TxGrid1PatPortion.Text.Trim()

        BtSave.Text = "Save"
        BtSaveAdj.Text = "Save && Adjust"

        ' Close is styled as primary unless its text contains "Cancel", a case-sensitive match.
        If BtClose.Text.Contains("Cancel") Then
            StyleActionButton(BtClose, False)
        Else
            StyleActionButton(BtClose, True)
        End If
        StyleActionButton(BtSaveAdj, True)
        StyleActionButton(BtSave, True)
        StyleActionButton(BtReceipt, False)
        StyleActionButton(BtAdd, False)
        StyleActionButton(BtEdit, False)
        StyleActionButton(BtDelete, False)
        StyleActionButton(BtBatch, False)
    End Sub

    ''' <summary>
    ''' Copies TxGrid1PatPortion's text into the card whenever TxPatientResponsibility's text
    ''' changes; the flag check avoids touching the card label before BuildModernShell creates it.
    ''' </summary>
    Private Sub TxPatientResponsibility_TextChanged(sender As Object, e As EventArgs) Handles TxPatientResponsibility.TextChanged
        If IsModernShellBuilt Then
            LbCardResponsibilityValue.Text = TxGrid1PatPortion.Text.Trim()
        End If
    End Sub

    ''' <summary>
    ''' Records the audit entry with the trimmed DOS text and, as a string, the detail sum when
    ''' details are checked or TxAmount's value otherwise.
    ''' </summary>
    Private Sub SaveAuditTrailData(Action As String)
        ' IIf always evaluates both branches, so GetSumAmount runs even when details are unchecked.
        Main.DM.SaveAuditTrailData(
            DataManager.AuditTrailModule.PaynAdj,
            IdPatient,
            Trim(LbDOS.Text),
            IIf(ChDetails.Checked, FlowLayoutPaynadj.GetSumAmount, CStr(TxAmount.Value)).ToString,
            Action)
    End Sub

    ''' <summary>
    ''' When the window handle goes away, the grid is detached from its data and the claims view
    ''' reference dropped before the form is passed to Main.RF.Close.
    ''' </summary>
    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        Grid1.DataSource = Nothing
        dvGrid1Claims = Nothing
        Main.RF.Close(Me)

    End Sub

End Class
