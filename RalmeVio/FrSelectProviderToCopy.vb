Public Class FrSelectProviderToCopy

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        ' The wait indicator covers both list loads.
        Main.WaitShow()
        CmFromProvider.IsShowRoom = True
        CmFromProvider.IsShowActiveProviderOnly = True
        CmFromProvider.AllowAddItem = False
        CmFromProvider.AllowAllProviders = False
        CmFromProvider.AllowEmptyValue = False
        CmFromProvider.ReloadData()
        CmToProvider.IsShowRoom = True
        CmToProvider.IsShowActiveProviderOnly = True
        CmToProvider.AllowAddItem = False
        CmToProvider.AllowAllProviders = False
        CmToProvider.AllowEmptyValue = False
        CmToProvider.ReloadData()

        Main.WaitDelete()
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' A Value below 1 means no provider was chosen. Each failed check shows a message and then
        ' sets None, which keeps the modal dialog open.
        If CmFromProvider.Value < 1 Then
            MessageBox.Show("Please select provider to copy from.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        End If
        If CmToProvider.Value < 1 Then
            MessageBox.Show("Please select provider to copy into.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        End If
        ' Copying a provider into itself is rejected.
        If CmToProvider.Value = CmFromProvider.Value Then
            MessageBox.Show("Please select another provider to copy into.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        End If

        ' Both values are stored on Main.SH before OK is set, so a caller that sees OK can read
        ' them.
        Main.SH.ProviderCopyFrom = CmFromProvider.Value
        Main.SH.ProviderCopyTo = CmToProvider.Value
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
