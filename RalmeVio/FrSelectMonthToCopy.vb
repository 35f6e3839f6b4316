Public Class FrSelectMonthToCopy

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' The picker starts on the current month.
        TxMonth.Value = New Date(Today.Year, Today.Month, 1)
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' The whole chosen month is stored on Main.SH before OK is set: its first and its last day.
        ' FrProvidersTime.CopyMonth starts from the first Monday on or after MonthToCopyStart.
        Dim FirstDay As Date = New Date(TxMonth.Value.Year, TxMonth.Value.Month, 1)
        Main.SH.MonthToCopyStart = FirstDay
        Main.SH.MonthToCopyEnd = FirstDay.AddMonths(1).AddDays(-1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
