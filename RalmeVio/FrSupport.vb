''' <summary>
''' Runs the SQL typed in TxSQL against Main.DM, closing the connection before and after the run,
''' and reports any exception in a message box.
''' </summary>
Public Class FrSupport

    Public Sub New()
        InitializeComponent()
    End Sub


    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtRun_Click(sender As Object, e As EventArgs) Handles BtRun.Click
        Try
            Main.WaitShow()
            Main.DM.CloseConnection()
            ' Trimmed, upper-cased text that starts with SELECT, e.g. "  select * from x", goes to
            ' GetData and then to Main.ms; any other text goes to Execute.
            If TxSQL.Text.Trim.ToUpper.StartsWith("SELECT") Then
                Main.ms(Main.DM.GetData(TxSQL.Text))
            Else
                Main.DM.Execute(TxSQL.Text.Trim)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Main.DM.CloseConnection()
            Main.WaitDelete()
        End Try

    End Sub
End Class
