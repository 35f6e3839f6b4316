''' <summary>
''' A three-way confirm dialog. The caller reads DialogResult, which is OK for the first confirm
''' button, Retry for the second and Cancel for the cancel button, and keyboard focus starts on the
''' cancel button once the form is shown.
''' </summary>
Public Class FrIsDelete
    Public Sub New()
        Me.InitializeComponent()
        Me.FormNew()
    End Sub

    Private Sub FormNew()

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        BtCancel.Focus()
    End Sub

    Private Sub BtOk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk1.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtOk2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk2.Click
        ' Retry here is only a second confirm code the caller can tell apart from OK.
        DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
