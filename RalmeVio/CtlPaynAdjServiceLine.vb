' A user control that shows one service line's date, procedure, charge and balance and lets the
' user enter an amount against it. The balance as loaded is kept apart, and every amount change
' recomputes the balance from that kept value. UpdateTotalAmount is raised on each change, leave
' or focus loss so the host can re-total.
Imports System.Windows.Forms

Public Class CtlPaynAdjServiceLine
    Public dp As New spFlowLayoutPaynadj.PaynAdjServiceLine
    ''' <summary>
    ''' Base for every recomputation: with 100.00 loaded, amount 30 gives 70.00, and changing it to
    ''' 50 gives 50.00, not 20.00.
    ''' </summary>
    Private BalanceOriginal As Decimal = 0D

    ''' <summary>
    ''' dp is assigned before LoadData because LoadData reads it into the controls.
    ''' </summary>
    Public Sub New(ByVal dp As spFlowLayoutPaynadj.PaynAdjServiceLine)
        Me.dp = dp
        InitializeComponent()
        LoadData()
    End Sub

    Private Function LoadData() As Boolean
        LbDoS.Text = dp.DOS.ToString("MM/dd/yyyy")
        LbProcedure.Text = dp.ProcCode.ToString
        LbCharge.Text = dp.Charge.ToString("$ #######0.00")
        LbBalance.Text = dp.Balance.ToString("$ #######0.00")
        BalanceOriginal = dp.Balance
        ' If this raises ValueChanged, BalanceOriginal is already set on the line above.
        TxAmount.Value = dp.Amount
        Return True
    End Function

    Public Function SaveData() As Boolean
        ' Uses the same formula as the ValueChanged handler.
        dp.Balance = BalanceOriginal - dp.Amount
        Return True
    End Function

    Public Event UpdateTotalAmount()

    Private Sub TxAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxAmount.Leave
        RaiseEvent UpdateTotalAmount()
    End Sub

    Private Sub TxAmount_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxAmount.LostFocus
        RaiseEvent UpdateTotalAmount()
    End Sub

    Private Sub TxAmount_ValueChanged() Handles TxAmount.ValueChanged
        ' A larger amount is kept if the user confirms; No caps it at BalanceOriginal.
        If TxAmount.Value > BalanceOriginal Then
            Dim msg = "Amount cannot be greater than $ " & BalanceOriginal.ToString("#,###,##0.00") & ", continue anyway?"
            If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                TxAmount.Value = BalanceOriginal
                TxAmount.Focus()
            End If
        End If

        ' The amount is kept whether or not it exceeds the original balance.
        dp.Amount = TxAmount.Value
        dp.Balance = BalanceOriginal - dp.Amount
        LbBalance.Text = dp.Balance.ToString("$ #,###,##0.00")

        RaiseEvent UpdateTotalAmount()
    End Sub
End Class
