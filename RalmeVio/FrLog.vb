''' <summary>
''' Button handlers: BtClose closes this window, and BtClear removes every item from LsLog.
''' </summary>
Public Class FrLog

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
    Private Sub BtClear_Click(sender As Object, e As EventArgs) Handles BtClear.Click
        LsLog.Items.Clear()
    End Sub
End Class
