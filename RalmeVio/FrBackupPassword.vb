''' <summary>
''' Collects a trimmed, non-blank backup password into Pwd; callers should check DialogResult before
''' reading it, since Cancel clears Pwd.
''' </summary>
Public Class FrBackupPassword
    Public Pwd As String = ""
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Pwd = ""
        Me.Close()
    End Sub
    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        ' Blank or whitespace-only input leaves the dialog open without a result.
        If Me.TxPwd.Text.Trim.Length = 0 Then Exit Sub
        Me.Pwd = Me.TxPwd.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
