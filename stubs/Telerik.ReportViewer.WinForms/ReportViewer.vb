' Stand-in for the Telerik report viewer control (Telerik.ReportViewer.WinForms.dll), with only the
' members the project's forms use. Written from the project's callers, not a renderer: RefreshReport
' processes the report of its ReportSource through the Telerik.Reporting stand-in (NeedDataSource,
' ItemDataBinding, the items' values) and shows it as plain text lines, a line for each row of items
' in each section, with the data source rows in a grid below. Print raises PrintBegin and prints
' those lines on the printer chosen in a print dialog.
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Telerik.ReportViewer.WinForms

    Public Enum ViewMode
        PrintPreview
    End Enum

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly LbReport As New ListBox
        Private ReadOnly GrRows As New DataGridView
        Private ReadOnly TsTools As New ToolStrip
        Private mZoomPercent As Integer = 100
        Private mLines As New List(Of String)
        Private mPrintLine As Integer

        Public Property ReportSource As Telerik.Reporting.ReportSource
        Public Property ViewMode As ViewMode

        ''' <summary>Raised before printing; setting Cancel stops the print.</summary>
        Public Event PrintBegin As CancelEventHandler

        Public Sub New()
            LbReport.IntegralHeight = False
            LbReport.HorizontalScrollbar = True
            LbReport.SelectionMode = SelectionMode.None
            LbReport.Dock = DockStyle.Fill
            LbReport.Font = New System.Drawing.Font(FontFamily.GenericMonospace, 9)
            GrRows.Dock = DockStyle.Bottom
            GrRows.Height = 160
            GrRows.ReadOnly = True
            GrRows.AllowUserToAddRows = False
            TsTools.Items.Add("Refresh", Nothing, Sub(s, e) RefreshReport())
            TsTools.Items.Add("Print", Nothing, Sub(s, e) PrintReport())
            Controls.Add(LbReport)
            Controls.Add(GrRows)
            Controls.Add(TsTools)
        End Sub

        Public Property ZoomPercent As Integer
            Get
                Return mZoomPercent
            End Get
            Set(value As Integer)
                mZoomPercent = value
                LbReport.Font = New System.Drawing.Font(FontFamily.GenericMonospace, CSng(9 * value / 100))
            End Set
        End Property

        ''' <summary>Processes the report again and shows its lines and data rows.</summary>
        Public Sub RefreshReport()
            Dim src = TryCast(ReportSource, Telerik.Reporting.InstanceReportSource)
            If src Is Nothing OrElse src.ReportDocument Is Nothing Then
                mLines = New List(Of String)
                GrRows.DataSource = Nothing
            Else
                Try
                    Dim processed As New Telerik.Reporting.Processing.Report(src.ReportDocument)
                    mLines = processed.Lines
                    GrRows.DataSource = If(TypeOf src.ReportDocument.DataSource Is DataTable OrElse TypeOf src.ReportDocument.DataSource Is DataView,
                                           src.ReportDocument.DataSource,
                                           processed.Rows.Select(Function(r) r.RawData).ToList)
                Catch ex As Exception
                    ' Like a report viewer, the error is shown in place of the report.
                    mLines = New List(Of String) From {"An error has occurred while processing the report:", ex.Message}
                    GrRows.DataSource = Nothing
                End Try
            End If
            LbReport.Items.Clear()
            LbReport.Items.AddRange(mLines.ToArray)
        End Sub

        ''' <summary>After PrintBegin, prints the shown lines on the printer chosen in the print dialog.</summary>
        Private Sub PrintReport()
            Dim e As New CancelEventArgs
            RaiseEvent PrintBegin(Me, e)
            If e.Cancel Then Return
            Using doc As New PrintDocument, dlg As New PrintDialog With {.UseEXDialog = True}
                doc.DocumentName = "Report"
                dlg.Document = doc
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                mPrintLine = 0
                AddHandler doc.PrintPage, AddressOf PrintPage
                doc.Print()
            End Using
        End Sub

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            Dim y As Single = e.MarginBounds.Top
            Dim h As Single = LbReport.Font.GetHeight(e.Graphics)
            While mPrintLine < mLines.Count AndAlso y + h <= e.MarginBounds.Bottom
                e.Graphics.DrawString(mLines(mPrintLine), LbReport.Font, Brushes.Black, e.MarginBounds.Left, y)
                y += h
                mPrintLine += 1
            End While
            e.HasMorePages = mPrintLine < mLines.Count
        End Sub
    End Class

End Namespace
