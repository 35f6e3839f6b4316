''' <summary>
''' Lets the user choose one insurance, or the all-insurances entry set up on the combo, and opens
''' an InsurancePatientReport in a maximized FrReportsViewer through RF.Run. IsValid treats a combo
''' value of 0 as no selection. The OK handler passes the selected insurance's trimmed name and id
''' to the report. For the all-insurances entry it passes the "All Insurances" title and id 0. It
''' then closes the dialog.
''' </summary>
Public Class FrInsurancePatients
    Sub New()
        Me.InitializeComponent()
        Me.CmInsur.AllowAddItem = False
        Me.CmInsur.AllowAllProviders = True
        Me.CmInsur.AllProvidersString = "All Insurances"
        Me.CmInsur.ReloadData()
    End Sub
    Protected Overrides Function IsValid() As Boolean
        If Me.CmInsur.Value = 0 Then
            MsgBox("Please select insruance")
            Return False
        Else
            Return True
        End If
    End Function


    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        If Me.IsValid Then

            Dim allinsurances As Boolean = False
            If Me.CmInsur.Value = C_ID_ALLPROVIDERS Then allinsurances = True
            If allinsurances = False Then
                Dim rep As New ReportsLibrary.InsurancePatientReport(DM.GetConnection, "Insurance Report", DM.Insur.GetNameById(Me.CmInsur.Value).Trim, "As of " + Today.ToString("MM/dd/yyyy"), Me.CmInsur.Value)
                Dim fr As New FrReportsViewer(rep)
                fr.WindowState = FormWindowState.Maximized
                RF.Run(fr)
            Else
                Dim rep As New ReportsLibrary.InsurancePatientReport(DM.GetConnection, "Insurance Report", "All Insurances", "As of " + Today.ToString("MM/dd/yyyy"), 0)
                Dim fr As New FrReportsViewer(rep)
                fr.WindowState = FormWindowState.Maximized
                RF.Run(fr)
            End If

            ' The dialog closes only after a valid selection; an invalid one shows the message and
            ' leaves the dialog open.
            Me.Close()
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
End Class
