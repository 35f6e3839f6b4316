' Handles the payment panel's total-change event and the Add button, keeping the amount field and
' form totals in step with the panel.
Partial Public Class FrPatPaynAdj
    Inherits bsFormRf

#Region " Private"

    Private Sub FlowLayoutPaynadj_UpdateTotalAmount() Handles FlowLayoutPaynadj.UpdateTotalAmount
        ' The amount is replaced only while details are checked, but totals are recalculated
        ' either way.
        If ChDetails.Checked Then TxAmount.Value = FlowLayoutPaynadj.TotalAmount
        CalcTotals()
    End Sub
    Private Sub BtAdd_Click(sender As System.Object, e As System.EventArgs) Handles BtAdd.Click
        Grid2AddItem()
    End Sub


#End Region
    Private Sub FrPatPaynAdj_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
