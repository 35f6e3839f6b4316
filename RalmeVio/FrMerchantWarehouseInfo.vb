Public Class FrMerchantWarehouseInfo

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtSignUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSignUp.Click
        ' Opens the sign-up link in the web browser.
        Process.Start("IExplore.exe", C_MerchantWareHouseLink)
    End Sub

    Private Sub BtEditCredentials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEditCredentials.Click
        Dim form As New FrMWEditCredentials
        form.ShowDialog()
        ' This form closes once the credentials dialog returns, whatever its result.
        Me.Close()
    End Sub
End Class
