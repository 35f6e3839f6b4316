' Records one payment, adjustment, refund or other transaction across a patient's unpaid claims
' whose dates of service fall in a chosen range, splitting the entered amount evenly among them.
' Both date lists are filled from the same claim view, sorted by date, so list indexes match rows
' of dvClaims. CalcTotalCharge sums the balance of the range, and CheckData caps the amount at
' that sum. SaveData writes one row per claim, then recomputes claim and patient balances. Save
' closes the form; Save Adj saves, reloads the remaining unpaid claims and sets up an adjustment
' over the same range.
Imports RalmeVio.BsConst

Public Class FrPaynAdjBatch
    Inherits RalmeVio.bsFormEdit


    ''' <summary>
    ''' Patient whose claims are loaded; only the second constructor sets it, so the parameterless
    ''' one leaves it 0 for the query in LoadData.
    ''' </summary>
    Private IdPatient As Integer    ' ID Patient

    Private TotalCharge As Decimal
    ''' <summary>
    ''' Sum of BALANCE over claims in the selected date range, set by CalcTotalCharge; CheckData
    ''' rejects any amount above it.
    ''' </summary>
    Private TotalBalance As Decimal


    ''' <summary>
    ''' Set after a Save Adj so SetControls hides that button; SetControls never shows it again, so
    ''' it stays hidden even after BtSave clears the flag.
    ''' </summary>
    Private IsPressedSaveAdj As Boolean = False

    ''' <summary>
    ''' Unpaid claims of the patient ordered by DOS; item i of CmFrom and CmTo holds the DOS of row
    ''' i, which CheckDates and the range loops rely on.
    ''' </summary>
    Private dvClaims As DataView

    Private PatDef As arPatDefaults.drPatDefault

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        FormNew()

    End Sub

    Public Sub New(ByVal nIdPatient As Integer)
        MyBase.New()

        IdPatient = nIdPatient
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        FormNew()

    End Sub

#End Region

    ''' <summary>
    ''' Order matters: lookups reload first so SetControls can read the transaction, LoadData fills
    ''' the date lists, CalcTotalCharge sets TotalBalance for CheckData, and IsLoaded is set last so
    ''' selection changes made while loading don't run the handlers.
    ''' </summary>
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor

        CmTransaction.ReloadData()
        CmPayer.ReloadData()

        CmType.ReloadData()
        CmPMType.ReloadData()

        LoadData()

        SetControls()
        RePos()

        ' Replaces the all-claims total that LoadData put in the amount boxes with the balance of
        ' the default range, first to last date.
        CalcTotalCharge()

        IsLoaded = True

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Main.WaitDelete()
        ' Restores the cursor set to waiting in FormNew once the form is on screen.
        Cursor = Cursors.Default

        CmFrom.Focus()
    End Sub

    ''' <summary>
    ''' Enables the inputs that apply to the chosen transaction: payment, copay and deductible
    ''' payment allow a credit from CmCoPay and a payment method; deductible billed allows only the
    ''' payment method; only adjustments enable the type list and keep its value, every other code
    ''' resets it to 0. The check box is enabled in every case.
    ''' </summary>
    Private Sub SetControls()
        Dim nCode As Integer = CmTransaction.Value

        If nCode = Main.CN_PAYMENT_1 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = True
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = True
        ElseIf nCode = Main.CN_BILLED_2 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = False
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = False
        ElseIf nCode = Main.CN_ADJUSTMENTS_3 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = False
            CmType.Enabled = True
            CmPMType.Enabled = False
        ElseIf nCode = Main.CN_REFUND_4 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = False
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = False
        ElseIf nCode = Main.CN_COPAY_5 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = True
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = True
        ElseIf nCode = Main.CN_DEDUCTIBLE_BILLED_6 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = False
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = True
        ElseIf nCode = Main.CN_DEDUCTIBLE_PAYMENT_9 Then
            TxCheck.Enabled = True
            CmCoPay.Enabled = True
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = True
        Else
            TxCheck.Enabled = True
            CmCoPay.Enabled = False
            CmType.Enabled = False
            CmType.Value = 0
            CmPMType.Enabled = False
        End If

        TxAmount.ReadOnly = False
        TxAmount.TabStop = True

        If IsPressedSaveAdj Then
            BtSaveAdj.Visible = False
        End If

        ' Without edit rights on ENPAYNADJ both save buttons are disabled, whatever the
        ' transaction.
        If Not Main.SC.GetRight("ENPAYNADJ").CanEdit Then
            BtSave.Enabled = False
            BtSaveAdj.Enabled = False
        End If

        BtSaveAdj.Top = BtCancel.Top
    End Sub

    Private Sub CmFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmFrom.SelectedIndexChanged
        ' IsLoaded is false while LoadData or BtSaveAdj_Click refill the lists, so the totals are
        ' computed once at the end instead of on every change.
        If IsLoaded Then
            CalcTotalCharge()
            SetControls()
        End If

    End Sub

    ''' <summary>
    ''' Because the lists are in date order, comparing indexes compares dates, and a reversed range
    ''' is swapped. Setting SelectedIndex here raises the SelectedIndexChanged handlers, which call
    ''' CalcTotalCharge again, but the range is then ordered so no further swap happens.
    ''' </summary>
    Private Sub CheckDates()
        Dim nIndex As Integer

        If CmFrom.SelectedIndex > CmTo.SelectedIndex Then
            nIndex = CmFrom.SelectedIndex
            CmFrom.SelectedIndex = CmTo.SelectedIndex
            CmTo.SelectedIndex = nIndex
        End If
    End Sub

    Private Sub CmTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmTo.SelectedIndexChanged
        If IsLoaded Then
            CalcTotalCharge()
            SetControls()
        End If
    End Sub

    ''' <summary>
    ''' Saves like BtSave but keeps the form open: the claim list is reloaded, so claims now marked
    ''' paid drop out, the previous dates and payer are selected again, and the transaction switches
    ''' to adjustments so a follow-up adjustment can be entered over the same range.
    ''' </summary>
    Private Sub BtSaveAdj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSaveAdj.Click
        Dim dDateFrom, dDateTo As Date
        Dim nIndex As Integer
        Dim nItemsCount As Integer
        Dim nIdPayer As Integer, nIdPayType As Integer

        Cursor = Cursors.WaitCursor

        If Not CheckData() Then
            Cursor = Cursors.Default
            Return
        End If

        ' Captured before SaveData and LoadData, because LoadData clears and refills the lists.
        dDateFrom = CType(CmFrom.SelectedItem, Date)
        dDateTo = CType(CmTo.SelectedItem, Date)
        nIdPayer = CmPayer.Value

        nIdPayType = CmTransaction.Value

        If Not SaveData() Then
            Cursor = Cursors.Default
            Return
        End If

        IsPressedSaveAdj = True

        IsLoaded = False
        LoadData()
        nItemsCount = CmFrom.Items.Count
        nIndex = 0
        ' If the old date no longer exists because its claims are now paid, the selection stays at
        ' what LoadData chose, the first or last remaining date. With repeated dates the first
        ' matching entry is picked; the range filters by date, so every claim of that date is
        ' still covered.
        Do While nIndex < nItemsCount
            If CType(CmFrom.Items(nIndex), Date) = dDateFrom Then
                CmFrom.SelectedIndex = nIndex
                Exit Do
            End If
            nIndex = nIndex + 1
        Loop

        nItemsCount = CmTo.Items.Count
        nIndex = 0
        Do While nIndex < nItemsCount
            If CType(CmTo.Items(nIndex), Date) = dDateTo Then
                CmTo.SelectedIndex = nIndex
                Exit Do
            End If
            nIndex = nIndex + 1
        Loop

        CmPayer.Value = nIdPayer
        ' Setting this raises CmTransaction_ValueChanged, which also runs SetControls.
        CmTransaction.Value = Main.CN_ADJUSTMENTS_3
        CmPMType.Value = Nothing
        SetControls()
        CalcTotalCharge()

        IsLoaded = True
        Cursor = Cursors.Default
        CmType.Focus()
    End Sub

    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
        IsPressedSaveAdj = False
        If Not CheckData() Then Return


        If SaveData() Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub


    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub CmPayer_ValueChanged() Handles CmPayer.ValueChanged
        SetControls()
    End Sub

    Private Sub CmTransaction_ValueChanged() Handles CmTransaction.ValueChanged
        If CmTransaction.Value = Main.CN_REFUND_4 Then
            ' Clears the type for a refund; SetControls then sets it to 0, as for every code
            ' except adjustments.
            CmType.Value = Nothing
        End If
        SetControls()
    End Sub

    Private Sub ChDetails_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsLoaded Then
        End If
    End Sub

    Private Sub CmCoPay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmCoPay.SelectedIndexChanged
        Dim dPort As Decimal

        If Not CmCoPay.ItemsCol3(CmCoPay.SelectedIndex) Is Nothing Then
            ' Column 3 reads "Balance $ 12.50"; Val reads the number after its nine-character
            ' prefix, as the payment window does, and gives 0 when there is none.
            dPort = Val(CType(CmCoPay.ItemsCol3(CmCoPay.SelectedIndex), String).Substring(9))

            TxAmount.Value = dPort
        End If

        SetControls()
    End Sub

    ''' <summary>
    ''' Fills both date lists with one entry per unpaid claim, even when dates repeat, selects the
    ''' full range, reloads the credit list for the patient and blanks the check number. Returns
    ''' True in every case.
    ''' </summary>
    Private Function LoadData() As Boolean
        Dim iCount As Integer

        dvClaims = Main.DM.GetData("select * from CLAIMS where !CLAIMS.PAID and CLAIMS.IDPATIENT=" + IdPatient.ToString.Trim + " order by DOS")

        CmFrom.Items.Clear()
        CmTo.Items.Clear()

        TotalCharge = 0 'Not really used

        For iCount = 0 To dvClaims.Count - 1
            CmFrom.Items.Add(CType(dvClaims(iCount)("DOS"), Date))
            CmTo.Items.Add(CType(dvClaims(iCount)("DOS"), Date))
            TotalCharge = TotalCharge + CType(dvClaims(iCount)("TOTALCHARG"), Decimal) 'Not really used
        Next

        ' With no unpaid claims nothing is selected, so CalcTotalCharge skips its loop and the
        ' totals stay 0.
        If dvClaims.Count > 0 Then
            CmFrom.SelectedIndex = 0
            CmTo.SelectedIndex = dvClaims.Count - 1
        End If

        TxTotalCharge.Value = TotalCharge
        TxAmountDue.Value = TotalCharge
        TxAmount.Value = TotalCharge

        CmCoPay.SetIdPatient(IdPatient)
        CmCoPay.ReloadData()

        PatDef = Main.DM.GetPatientDefData(IdPatient)
        TxCheck.Text = ""

        Return True

    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, focusing the control concerned. Example:
    ''' a range with balances 40 and 60 gives TotalBalance 100, so 100 passes and 100.01 is
    ''' rejected. Passing the last two checks means TotalBalance is above 0, so at least one claim
    ''' lies in the range.
    ''' </summary>
    Private Function CheckData() As Boolean
        If CmPayer.Value = 0 Then
            MsgBox("Select Payer!", MsgBoxStyle.Exclamation, Main.C_MED)
            CmPayer.Focus()
            Return False
        End If

        If CmTransaction.Value = 0 Then
            MsgBox("Select Transaction!", MsgBoxStyle.Exclamation, Main.C_MED)
            CmTransaction.Focus()
            Return False
        End If

        If TxAmount.Value <= 0 Then
            MsgBox("Amount is empty!", MsgBoxStyle.Exclamation, Main.C_MED)
            TxAmount.Focus()
            Return False
        End If

        If TxAmount.Value > TotalBalance Then
            MsgBox("Amount is too big!", MsgBoxStyle.OkOnly, Main.C_ZENTEVEL)
            TxAmount.Focus()
            Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' Writes one PaynAdj row per claim whose DOS is within the selected range, each with an equal
    ''' share of the amount, then refreshes the derived data of each claim and finally of the
    ''' patient.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim drNew As DataRow
        Dim dvNew As DataRowView
        Dim nIdClaim, nIdPayer, nIdCoPay As Integer
        Dim nIndex As Integer
        Dim dAdj As Decimal
        Dim dAmount As Decimal
        Dim dCoPayAmo As Decimal
        Dim dBalance As Decimal
        Dim dDateFrom, dDateTo As Date
        Dim nPaysCount As Integer
        Dim nIdPayType As Integer
        Dim bHasCoPay As Boolean

        nIdPayer = 0
        bHasCoPay = False
        dCoPayAmo = 0

        ' Only these three codes take a credit; its id comes from CmCoPay and its amount is parsed
        ' from column 3 as in CmCoPay_SelectedIndexChanged. A value below 1 means no credit is
        ' chosen.
        If CmTransaction.Value = Main.CN_PAYMENT_1 Or _
                CmTransaction.Value = Main.CN_COPAY_5 Or _
                CmTransaction.Value = Main.CN_DEDUCTIBLE_PAYMENT_9 Then

            nIdPayer = CmCoPay.Value()

            If nIdPayer < 1 Then
                bHasCoPay = False
                dCoPayAmo = 0
            Else
                bHasCoPay = True
                dCoPayAmo = Val(CType(CmCoPay.ItemsCol3(CmCoPay.SelectedIndex), String).Substring(9))
            End If
        End If

        dAmount = TxAmount.Value

        dAdj = 0
        dBalance = 0
        dDateFrom = CType(CmFrom.SelectedItem, Date)
        dDateTo = CType(CmTo.SelectedItem, Date)

        ' Counts claims with the same range test as the write loop below and as CalcTotalCharge,
        ' so the shares cover exactly the claims whose balance was validated.
        nPaysCount = 0
        For nIndex = 0 To dvClaims.Count - 1
            If CType(dvClaims(nIndex)("DOS"), Date) >= dDateFrom And CType(dvClaims(nIndex)("DOS"), Date) <= dDateTo Then
                nPaysCount = nPaysCount + 1
            End If
        Next

        ' Example: 90 over three claims gives 30 per row; 100 over three gives 100/3 in Decimal,
        ' with no rounding in this code. After CheckData the count is at least 1.
        If nPaysCount > 0 Then
            dAdj = dAmount / nPaysCount
        End If

        For nIndex = 0 To dvClaims.Count - 1

            If CType(dvClaims(nIndex)("DOS"), Date) >= dDateFrom And CType(dvClaims(nIndex)("DOS"), Date) <= dDateTo Then

                dvNew = dvClaims(nIndex)

                drNew = Main.DM.PaynAdj.GetNewRow

                nIdClaim = CType(dvNew("ID"), Integer)
                dBalance = CType(dvNew("BALANCE"), Decimal)

                drNew("IDCLAIMS") = nIdClaim
                drNew("IDPATIENT") = IdPatient

                ' The credit id and amount are written only for a payment, copay or deductible
                ' payment with a credit chosen. The same credit amount goes on every row of the batch.
                If bHasCoPay Then
                    drNew("IDCOPAY") = nIdPayer
                    drNew("COPAYAMO") = dCoPayAmo
                Else
                    drNew("IDCOPAY") = 0
                    drNew("COPAYAMO") = 0
                End If

                drNew("PNBTYPE") = CmTransaction.Value

                drNew("PNBTYPE2") = CmPayer.Value

                ' The insurance detail is looked up per claim for the chosen payer.
                drNew("IDINSURDET") = Main.GetInsurDetId(CmPayer.Value, nIdClaim)

                drNew("PNBDATE") = Date.Today

                drNew("IDPMTYPE") = CmPMType.Value

                drNew("CHECKNO") = TxCheck.Text

                If CmTransaction.Value = Main.CN_REFUND_4 Then
                    drNew("REFUND") = True
                Else
                    drNew("REFUND") = False
                End If

                ' A refund stores the share as a negative amount, so a share of 30 is written as
                ' -30.
                If CmTransaction.Value = Main.CN_REFUND_4 Then
                    drNew("AMOUNT") = -dAdj
                Else
                    drNew("AMOUNT") = dAdj
                End If

                drNew("IDPAYTYPE") = CmType.Value

                drNew("ISDETAILS") = False

                Main.DM.PaynAdj.SaveRow(drNew)

                ' Read back from the row just saved; only rows carrying a credit update that
                ' credit's balance.
                nIdCoPay = CType(drNew("IDCOPAY"), Integer)
                If nIdCoPay > 0 Then
                    Main.DM.UpdateCoPayBalance(nIdCoPay)
                End If

                Main.DM.UpdateClaimPaidFlag(nIdClaim)

                Dim ClaimBalance As Decimal
                Dim ClaimPatPortion As Decimal

                ' Balance and patient portion are recomputed after the row is saved and stored on
                ' the claim; a zero balance turns off the claim's status-show flag.
                ClaimBalance = Main.DM.GetClaimBalance(nIdClaim, True)
                ClaimPatPortion = Main.DM.GetClaimPatPortion(nIdClaim, IdPatient)

                Main.DM.SaveClaimBalances(nIdClaim, ClaimBalance, ClaimPatPortion)

                If ClaimBalance = 0 Then
                    Main.DM.SetClaimsStatShow(nIdClaim, False)
                End If

                Main.DM.CalcClaimPaynAdjFlags(nIdClaim)

            End If
        Next

        ' Patient balance and the claim and payment views are refreshed once, after all rows are
        ' written.
        Main.DM.UpdatePatientBalance(IdPatient)

        Main.RF.RefreshData(Main.RF.C_Claims, 1)
        Main.RF.RefreshData(Main.RF.C_PaynAdj, 1)
        Return True

    End Function

    ''' <summary>
    ''' Sums BALANCE and TOTALCHARG over claims whose DOS is within the range and puts the balance
    ''' in both the due and amount boxes, so the default amount covers the whole range.
    ''' </summary>
    Private Sub CalcTotalCharge()
        Dim nIndex As Integer
        Dim dDateFrom, dDateTo As Date

        CheckDates()

        TotalBalance = 0
        TotalCharge = 0
        If CmFrom.Items.Count > 0 Then
            dDateFrom = CType(CmFrom.SelectedItem, Date)
            dDateTo = CType(CmTo.SelectedItem, Date)

            For nIndex = 0 To dvClaims.Count - 1
                If CType(dvClaims(nIndex)("DOS"), Date) >= dDateFrom And CType(dvClaims(nIndex)("DOS"), Date) <= dDateTo Then
                    TotalBalance = TotalBalance + CType(dvClaims(nIndex)("BALANCE"), Decimal)
                    TotalCharge = TotalCharge + CType(dvClaims(nIndex)("TOTALCHARG"), Decimal)
                End If
            Next
        End If

        TxTotalCharge.Value = TotalCharge
        TxAmountDue.Value = TotalBalance
        TxAmount.Value = TotalBalance
    End Sub


    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Clears the claim rows and releases the view when the window handle is destroyed.
        dvClaims.Table.Clear()
        dvClaims.Dispose()
        dvClaims = Nothing
    End Sub

End Class
