Imports Telerik.Reporting.Drawing

Partial Class DiagnosisReport
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TxCode = New Telerik.Reporting.TextBox()
        Me.TxPeriod = New Telerik.Reporting.TextBox()
        Me.Group1 = New Telerik.Reporting.Group()
        Me.GroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.GroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'detail
        '
        Me.detail.Height = New Unit(0.19999997317790985R, UnitType.Inch)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.TextBox7})
        Me.detail.Name = "detail"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New PointU(New Unit(0.30000004172325134R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New SizeU(New Unit(1.1999211311340332R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox3.Value = "=Fields.PAN"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New PointU(New Unit(1.5R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New SizeU(New Unit(1.2000001668930054R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox4.Value = "=Fields.LASTNAME"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New PointU(New Unit(2.7000789642333984R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New SizeU(New Unit(1.1999212503433228R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox5.Value = "=Fields.FIRSTNAME"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New PointU(New Unit(3.9000790119171143R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New SizeU(New Unit(0.49992117285728455R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox6.Value = "=Fields.MI"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New PointU(New Unit(4.599999904632568R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New SizeU(New Unit(1.0999997854232788R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox7.Style.TextAlign = HorizontalAlign.Center
        Me.TextBox7.Value = "=Fields.VISITS"
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = New Unit(0.800000011920929R, UnitType.Inch)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox1, Me.TxCode, Me.TxPeriod})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        Me.ReportHeaderSection1.Style.BorderStyle.Default = BorderType.Double
        '
        'TextBox1
        '
        Me.TextBox1.Location = New PointU(New Unit(0.09999998658895493R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New SizeU(New Unit(6.200000762939453R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TextBox1.Style.Font.Size = New Unit(18.0R, UnitType.Point)
        Me.TextBox1.Style.TextAlign = HorizontalAlign.Center
        Me.TextBox1.Style.VerticalAlign = VerticalAlign.Middle
        Me.TextBox1.Value = "Diagnosis Report"
        '
        'TxCode
        '
        Me.TxCode.Location = New PointU(New Unit(0.1000000610947609R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New SizeU(New Unit(6.1999993324279785R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TxCode.Style.Font.Size = New Unit(11.0R, UnitType.Point)
        Me.TxCode.Style.TextAlign = HorizontalAlign.Center
        Me.TxCode.Style.VerticalAlign = VerticalAlign.Middle
        Me.TxCode.Value = "=Parameters.CODE"
        '
        'TxPeriod
        '
        Me.TxPeriod.Location = New PointU(New Unit(0.1000000610947609R, UnitType.Inch), New Unit(0.5R, UnitType.Inch))
        Me.TxPeriod.Name = "TxPeriod"
        Me.TxPeriod.Size = New SizeU(New Unit(6.19999885559082R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TxPeriod.Style.Font.Size = New Unit(11.0R, UnitType.Point)
        Me.TxPeriod.Style.TextAlign = HorizontalAlign.Center
        Me.TxPeriod.Style.VerticalAlign = VerticalAlign.Middle
        Me.TxPeriod.Value = "=Parameters.PERIOD"
        '
        'Group1
        '
        Me.Group1.GroupFooter = Me.GroupFooterSection1
        Me.Group1.GroupHeader = Me.GroupHeaderSection1
        Me.Group1.Groupings.AddRange(New Telerik.Reporting.Grouping() {New Telerik.Reporting.Grouping("NAME")})
        Me.Group1.Name = "Group1"
        '
        'GroupFooterSection1
        '
        Me.GroupFooterSection1.Height = New Unit(0.0520833320915699R, UnitType.Inch)
        Me.GroupFooterSection1.Name = "GroupFooterSection1"
        '
        'GroupHeaderSection1
        '
        Me.GroupHeaderSection1.Height = New Unit(0.5000001788139343R, UnitType.Inch)
        Me.GroupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox2, Me.TextBox8, Me.TextBox9, Me.TextBox10, Me.TextBox11, Me.TextBox12, Me.TextBox13})
        Me.GroupHeaderSection1.Name = "GroupHeaderSection1"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New PointU(New Unit(0.09999998658895493R, UnitType.Inch), New Unit(0.00003933906555175781R, UnitType.Inch))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New SizeU(New Unit(4.4999213218688965R, UnitType.Inch), New Unit(0.20000004768371582R, UnitType.Inch))
        Me.TextBox2.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.Font.Size = New Unit(11.0R, UnitType.Point)
        Me.TextBox2.Value = "=Fields.NAME"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New PointU(New Unit(0.30000004172325134R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New SizeU(New Unit(1.1999211311340332R, UnitType.Inch), New Unit(0.2000001221895218R, UnitType.Inch))
        Me.TextBox8.Style.Font.Bold = True
        Me.TextBox8.Value = "PAN"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New PointU(New Unit(1.5R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New SizeU(New Unit(1.2000001668930054R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox9.Style.Font.Bold = True
        Me.TextBox9.Value = "Last Name"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New PointU(New Unit(2.7000789642333984R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New SizeU(New Unit(1.1999212503433228R, UnitType.Inch), New Unit(0.2000001221895218R, UnitType.Inch))
        Me.TextBox10.Style.Font.Bold = True
        Me.TextBox10.Value = "First Name"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New PointU(New Unit(3.9000790119171143R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New SizeU(New Unit(0.49992117285728455R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox11.Style.Font.Bold = True
        Me.TextBox11.Value = "MI"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New PointU(New Unit(4.599999904632568R, UnitType.Inch), New Unit(0.30000004172325134R, UnitType.Inch))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New SizeU(New Unit(1.0999997854232788R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox12.Style.Font.Bold = True
        Me.TextBox12.Style.TextAlign = HorizontalAlign.Center
        Me.TextBox12.Value = "# of visits"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New PointU(New Unit(4.599999904632568R, UnitType.Inch), New Unit(0.0R, UnitType.Inch))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New SizeU(New Unit(1.6999998092651367R, UnitType.Inch), New Unit(0.1873873919248581R, UnitType.Inch))
        Me.TextBox13.Style.Font.Bold = True
        Me.TextBox13.Value = "= ""Total visits : "" + Sum(Fields.VISITS)" & vbCrLf
        '
        'TextBox15
        '
        Me.TextBox15.Location = New PointU(New Unit(3.5R, UnitType.Inch), New Unit(0.04791657254099846R, UnitType.Inch))
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New SizeU(New Unit(2.800079107284546R, UnitType.Inch), New Unit(0.19999997317790985R, UnitType.Inch))
        Me.TextBox15.Style.TextAlign = HorizontalAlign.Right
        Me.TextBox15.Value = "= ""Page "" + PageNumber + "" of "" + PageCount"
        '
        'PageFooterSection1
        '
        Me.PageFooterSection1.Height = New Unit(0.2480742186307907R, UnitType.Inch)
        Me.PageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox15})
        Me.PageFooterSection1.Name = "PageFooterSection1"
        Me.PageFooterSection1.Style.BorderStyle.Top = BorderType.Double
        '
        'DiagnosisReport
        '
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Me.Group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.GroupHeaderSection1, Me.GroupFooterSection1, Me.detail, Me.ReportHeaderSection1, Me.PageFooterSection1})
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = New Unit(1.0R, UnitType.Inch)
        Me.PageSettings.Margins.Left = New Unit(1.0R, UnitType.Inch)
        Me.PageSettings.Margins.Right = New Unit(1.0R, UnitType.Inch)
        Me.PageSettings.Margins.Top = New Unit(1.0R, UnitType.Inch)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        ReportParameter1.Name = "CODE"
        ReportParameter1.Text = "CODE"
        ReportParameter2.Name = "PERIOD"
        ReportParameter2.Text = "PERIOD"
        Me.ReportParameters.Add(ReportParameter1)
        Me.ReportParameters.Add(ReportParameter2)
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = New Unit(6.400000095367432R, UnitType.Inch)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents Group1 As Telerik.Reporting.Group
    Friend WithEvents GroupFooterSection1 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents GroupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TxCode As Telerik.Reporting.TextBox
    Friend WithEvents TxPeriod As Telerik.Reporting.TextBox
End Class
