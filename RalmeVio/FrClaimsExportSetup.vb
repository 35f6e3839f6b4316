''' <summary>
''' Dialog form whose OK button sets IsPatientAge from the two age bounds and closes with
''' DialogResult.OK for the caller to read.
''' </summary>
Public Class FrClaimsExportSetup
    Public IsPatientAge As Boolean = False

    Public Sub New()
        InitializeComponent()
        CmProcCode.ReloadData()
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' The flag stays False only when both bounds are zero, so a range of 0 to 65 sets it True.
        If TxAgeFrom.Value = 0 And TxAgeTo.Value = 0 Then IsPatientAge = False Else IsPatientAge = True
        DialogResult = DialogResult.OK
    End Sub

End Class
