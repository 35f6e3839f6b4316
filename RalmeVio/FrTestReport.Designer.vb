Partial Class FrTestReport
    Inherits RalmeVio.bsForm

    Friend WithEvents ReportViewer1 As Telerik.ReportViewer.WinForms.ReportViewer
    Private Sub InitializeComponent()
        Me.ReportViewer1 = New Telerik.ReportViewer.WinForms.ReportViewer()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(862, 543)
        Me.ReportViewer1.TabIndex = 0
        '
        'FrTestReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(862, 543)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Name = "FrTestReport"
        Me.ResumeLayout(False)

    End Sub

End Class
