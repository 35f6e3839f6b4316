''' <summary>
''' A save-or-cancel prompt that reports the choice through the public result field, not
''' DialogResult. Cancel is preset, so any close other than the save button reads as Cancel; result
''' stays readable after Dispose.
''' </summary>
Public Class FrSaveNotBillPat
    Public result As System.Windows.Forms.DialogResult
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub
    Private Sub FormNew()
        result = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BsBtSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsBtSave1.Click
        result = Windows.Forms.DialogResult.Yes
        Me.Dispose()
    End Sub

    Private Sub BsBtCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsBtCancel1.Click
        result = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

End Class
