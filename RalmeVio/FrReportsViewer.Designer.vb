Partial Class FrReportsViewer
    Inherits bsFormRf

    Private Sub InitializeComponent()
        Me.RptViewer = New Telerik.ReportViewer.WinForms.ReportViewer()
        Me.SuspendLayout()
        '
        'RptViewer
        '
        Me.RptViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RptViewer.Location = New System.Drawing.Point(0, 0)
        Me.RptViewer.Name = "RptViewer"
        Me.RptViewer.Size = New System.Drawing.Size(862, 543)
        Me.RptViewer.TabIndex = 0
        Me.RptViewer.ViewMode = Telerik.ReportViewer.WinForms.ViewMode.PrintPreview
        '
        'FrReportsViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(862, 543)
        Me.Controls.Add(Me.RptViewer)
        Me.Name = "FrReportsViewer"
        Me.Text = "Reports Viewer"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RptViewer As Telerik.ReportViewer.WinForms.ReportViewer
End Class
