Partial Class EStatementReport
    Inherits Telerik.Reporting.Report
    Friend WithEvents pageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents pageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents SubRepTransactions As Telerik.Reporting.SubReport
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents SubRepPaynadj As Telerik.Reporting.SubReport
    Friend WithEvents TxDiagnosis As Telerik.Reporting.TextBox
    Friend WithEvents EStatementTransactionReport1 As ReportsLibrary.EStatementTransactionReport
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents EStatementPaynAdjReport1 As ReportsLibrary.EStatementPaynAdjReport
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TxProvider As Telerik.Reporting.TextBox
    Private Sub InitializeComponent()
        Dim InstanceReportSource1 As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
        Dim InstanceReportSource2 As Telerik.Reporting.InstanceReportSource = New Telerik.Reporting.InstanceReportSource()
        Me.pageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxDiagnosis = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.pageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TxProvider = New Telerik.Reporting.TextBox()
        Me.SubRepTransactions = New Telerik.Reporting.SubReport()
        Me.EStatementTransactionReport1 = New ReportsLibrary.EStatementTransactionReport()
        Me.SubRepPaynadj = New Telerik.Reporting.SubReport()
        Me.EStatementPaynAdjReport1 = New ReportsLibrary.EStatementPaynAdjReport()
        CType(Me.EStatementTransactionReport1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EStatementPaynAdjReport1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'pageHeaderSection1
        '
        Me.pageHeaderSection1.Height = New Telerik.Reporting.Drawing.Unit(0.5R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.pageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox1, Me.TextBox3})
        Me.pageHeaderSection1.Name = "pageHeaderSection1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0.0010012307902798057R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0.0009992122650146484R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(20.320003509521484R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.080000877380371R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox1.Value = "Header"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(180.33798217773438R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(20.320003509521484R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.080000877380371R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox3.Value = "Header"
        '
        'detail
        '
        Me.detail.Height = New Telerik.Reporting.Drawing.Unit(1.600000262260437R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.SubRepTransactions, Me.SubRepPaynadj, Me.TxDiagnosis, Me.TextBox2, Me.TextBox4, Me.TxProvider})
        Me.detail.Name = "detail"
        Me.detail.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.detail.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'TxDiagnosis
        '
        Me.TxDiagnosis.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(22.862003326416016R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(10.160000801086426R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxDiagnosis.Name = "TxDiagnosis"
        Me.TxDiagnosis.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(175.2580108642578R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.079998970031738R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxDiagnosis.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxDiagnosis.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxDiagnosis.Value = ""
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(2.5399999618530273R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(10.160000801086426R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(20.32000160217285R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.080000400543213R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox2.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox2.Value = "Diagnosis:"
        '
        'pageFooterSection1
        '
        Me.pageFooterSection1.Height = New Telerik.Reporting.Drawing.Unit(0.19999997317790985R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.pageFooterSection1.Name = "pageFooterSection1"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(2.5400002002716064R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(2.540001630783081R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(20.32000160217285R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.080000400543213R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox4.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox4.Style.Font.Bold = True
        Me.TextBox4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox4.Value = "Provider:"
        '
        'TxProvider
        '
        Me.TxProvider.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(22.862003326416016R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(2.540001630783081R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxProvider.Name = "TxProvider"
        Me.TxProvider.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(81.27799987792969R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.080000877380371R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxProvider.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxProvider.Value = "= Fields.PHYSNAME"
        '
        'SubRepTransactions
        '
        Me.SubRepTransactions.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(5.082021713256836R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(15.24200439453125R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.SubRepTransactions.Name = "SubRepTransactions"
        InstanceReportSource1.ReportDocument = Me.EStatementTransactionReport1
        Me.SubRepTransactions.ReportSource = InstanceReportSource1
        Me.SubRepTransactions.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(172.7179718017578R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.077994346618652R, Telerik.Reporting.Drawing.UnitType.Mm))
        '
        'EStatementTransactionReport1
        '
        Me.EStatementTransactionReport1.Name = "EStatementTransactionReport1"
        '
        'SubRepPaynadj
        '
        Me.SubRepPaynadj.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(5.082020282745361R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(20.32200050354004R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.SubRepPaynadj.Name = "SubRepPaynadj"
        InstanceReportSource2.ReportDocument = Me.EStatementPaynAdjReport1
        Me.SubRepPaynadj.ReportSource = InstanceReportSource2
        Me.SubRepPaynadj.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(172.7179718017578R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.078997611999512R, Telerik.Reporting.Drawing.UnitType.Mm))
        '
        'EStatementPaynAdjReport1
        '
        Me.EStatementPaynAdjReport1.Name = "EStatementPaynAdjReport1"
        '
        'EStatementReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pageHeaderSection1, Me.detail, Me.pageFooterSection1})
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = New Telerik.Reporting.Drawing.Unit(0.30000001192092896R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.PageSettings.Margins.Left = New Telerik.Reporting.Drawing.Unit(0.30000001192092896R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.PageSettings.Margins.Right = New Telerik.Reporting.Drawing.Unit(0.30000001192092896R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.PageSettings.Margins.Top = New Telerik.Reporting.Drawing.Unit(0.30000001192092896R, Telerik.Reporting.Drawing.UnitType.Inch)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Style.BorderWidth.Default = New Telerik.Reporting.Drawing.Unit(1.0R, Telerik.Reporting.Drawing.UnitType.Point)
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = New Telerik.Reporting.Drawing.Unit(7.899960994720459R, Telerik.Reporting.Drawing.UnitType.Inch)
        CType(Me.EStatementTransactionReport1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EStatementPaynAdjReport1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
