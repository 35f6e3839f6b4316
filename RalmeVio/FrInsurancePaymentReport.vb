''' <summary>
''' Builds a payment report from a date range, a date basis and optional insurance and provider
''' filters, then shows it in a viewer. The constructor preselects date of service and loads both
''' lists; OK validates first, then fills the parameters.
''' </summary>
Public Class FrInsurancePaymentReport
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RbDOS.Checked = True
        FormNew()
    End Sub

    Private Sub FormNew()
        CmInsurance.ReloadData()
        CmProvider.ReloadData()
    End Sub

    Private Sub BtOK_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtOK.Click
        If IsValid() Then
            Dim prms As New RptInsurancePayment.ReportParams
            prms.FromDate = TxFrom.Value
            prms.ToDate = TxTo.Value
            prms.IsFileDate = RbFileDate.Checked
            prms.IsDoS = RbDOS.Checked
            prms.IdProvider = CmProvider.Value
            If prms.IdProvider > 0 Then prms.ProviderName = DM.Phys.GetCodeById(prms.IdProvider).Trim
            prms.IdInsur = CmInsurance.Value
            If prms.IdInsur > 0 Then prms.InsurName = DM.Insur.GetNameById(prms.IdInsur).Trim
            Dim rep As New RptInsurancePayment(prms)
            Dim frv As New FrReportsViewer(rep)
            ' Show is modeless, so this form stays open for further reports.
            frv.Show()
        End If

    End Sub
    Private Sub BtCancel_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Protected Overrides Function IsValid() As Boolean
        ' A picker still holding #12/30/1899# counts as empty, so validation fails and focus moves
        ' to it.
        If TxFrom.Value = #12/30/1899# Then
            TxFrom.Focus()
            Return False
        End If
        If TxTo.Value = #12/30/1899# Then
            TxTo.Focus()
            Return False
        End If
        Return True
    End Function

End Class
