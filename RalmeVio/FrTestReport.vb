Imports Telerik.Reporting
''' <summary>
''' Displays a Telerik report passed to the constructor, wrapped in an InstanceReportSource; the
''' viewer renders it only once the form is first shown.
''' </summary>
Public Class FrTestReport

    Public Sub New(ByVal r As Telerik.Reporting.Report)

        ' This call is required by the designer.
        InitializeComponent()
        Dim reportSource As New InstanceReportSource
        reportSource.ReportDocument = r
        ReportViewer1.ReportSource = reportSource

    End Sub

    Private Sub FrTestReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ReportViewer1.RefreshReport()
    End Sub
End Class
