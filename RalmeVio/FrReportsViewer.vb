' Shows a given Telerik report: the constructor wraps it in an InstanceReportSource, rendering
' starts once the form is shown, and IsPrintClicked records that printing began.
Imports System.ComponentModel
Imports Telerik.Reporting


Public Class FrReportsViewer

    Public Sub New(ByVal r As Telerik.Reporting.Report)
        InitializeComponent()
        Dim srcRep As New Telerik.Reporting.InstanceReportSource
        srcRep.ReportDocument = r
        RptViewer.ReportSource = srcRep
    End Sub
    Private Sub FrTestReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RptViewer.RefreshReport()
    End Sub

    Public IsPrintClicked As Boolean = False

    Private Sub RptViewer_PrintBegin(sender As Object, e As CancelEventArgs) Handles RptViewer.PrintBegin
        Me.IsPrintClicked = True
    End Sub
End Class
