Partial Class RptAging
    Inherits Telerik.Reporting.Report

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.
    Private Sub InitializeComponent()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        Me.TxReportName = New Telerik.Reporting.TextBox()
        Me.TxPeriod = New Telerik.Reporting.TextBox()
        Me.TxHPAN = New Telerik.Reporting.TextBox()
        Me.TxHPATIENTNAME = New Telerik.Reporting.TextBox()
        Me.TxHDOS = New Telerik.Reporting.TextBox()
        Me.TxHBALANCE = New Telerik.Reporting.TextBox()
        Me.TxHAGING1 = New Telerik.Reporting.TextBox()
        Me.TxHAGING2 = New Telerik.Reporting.TextBox()
        Me.TxHAGING3 = New Telerik.Reporting.TextBox()
        Me.TxHAGING4 = New Telerik.Reporting.TextBox()
        Me.GroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.TxInsurName = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxPAN = New Telerik.Reporting.TextBox()
        Me.TxPATIENTNAME = New Telerik.Reporting.TextBox()
        Me.TxDOS = New Telerik.Reporting.TextBox()
        Me.TxBALANCE = New Telerik.Reporting.TextBox()
        Me.TxAGING1 = New Telerik.Reporting.TextBox()
        Me.TxAGING2 = New Telerik.Reporting.TextBox()
        Me.TxAGING3 = New Telerik.Reporting.TextBox()
        Me.TxAGING4 = New Telerik.Reporting.TextBox()
        Me.GroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.TxGroupTotal = New Telerik.Reporting.TextBox()
        Me.TxGBALANCE = New Telerik.Reporting.TextBox()
        Me.TxGAGING1 = New Telerik.Reporting.TextBox()
        Me.TxGAGING2 = New Telerik.Reporting.TextBox()
        Me.TxGAGING3 = New Telerik.Reporting.TextBox()
        Me.TxGAGING4 = New Telerik.Reporting.TextBox()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TxGrandTotal = New Telerik.Reporting.TextBox()
        Me.TxRBALANCE = New Telerik.Reporting.TextBox()
        Me.TxRAGING1 = New Telerik.Reporting.TextBox()
        Me.TxRAGING2 = New Telerik.Reporting.TextBox()
        Me.TxRAGING3 = New Telerik.Reporting.TextBox()
        Me.TxRAGING4 = New Telerik.Reporting.TextBox()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.TxPage = New Telerik.Reporting.TextBox()
        Me.Group1 = New Telerik.Reporting.Group()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.9R)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxReportName, Me.TxPeriod, Me.TxHPAN, Me.TxHPATIENTNAME, Me.TxHDOS, Me.TxHBALANCE, Me.TxHAGING1, Me.TxHAGING2, Me.TxHAGING3, Me.TxHAGING4})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        '
        'TxReportName
        '
        Me.TxReportName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxReportName.Name = "TxReportName"
        Me.TxReportName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxReportName.Style.Font.Bold = True
        Me.TxReportName.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxReportName.Value = "Aging Report by Insurance"
        '
        'TxPeriod
        '
        Me.TxPeriod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.3R))
        Me.TxPeriod.Name = "TxPeriod"
        Me.TxPeriod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPeriod.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxPeriod.Value = ""
        '
        'TxHPAN
        '
        Me.TxHPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHPAN.Name = "TxHPAN"
        Me.TxHPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPAN.Style.Font.Bold = True
        Me.TxHPAN.Value = "PAN"
        '
        'TxHPATIENTNAME
        '
        Me.TxHPATIENTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHPATIENTNAME.Name = "TxHPATIENTNAME"
        Me.TxHPATIENTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPATIENTNAME.Style.Font.Bold = True
        Me.TxHPATIENTNAME.Value = "Patient"
        '
        'TxHDOS
        '
        Me.TxHDOS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.5R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHDOS.Name = "TxHDOS"
        Me.TxHDOS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDOS.Style.Font.Bold = True
        Me.TxHDOS.Value = "DoS"
        '
        'TxHBALANCE
        '
        Me.TxHBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHBALANCE.Name = "TxHBALANCE"
        Me.TxHBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHBALANCE.Style.Font.Bold = True
        Me.TxHBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHBALANCE.Value = "Balance"
        '
        'TxHAGING1
        '
        Me.TxHAGING1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.15R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHAGING1.Name = "TxHAGING1"
        Me.TxHAGING1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHAGING1.Style.Font.Bold = True
        Me.TxHAGING1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHAGING1.Value = "0-29"
        '
        'TxHAGING2
        '
        Me.TxHAGING2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.0R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHAGING2.Name = "TxHAGING2"
        Me.TxHAGING2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHAGING2.Style.Font.Bold = True
        Me.TxHAGING2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHAGING2.Value = "30-59"
        '
        'TxHAGING3
        '
        Me.TxHAGING3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.85R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHAGING3.Name = "TxHAGING3"
        Me.TxHAGING3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHAGING3.Style.Font.Bold = True
        Me.TxHAGING3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHAGING3.Value = "60-89"
        '
        'TxHAGING4
        '
        Me.TxHAGING4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.7R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHAGING4.Name = "TxHAGING4"
        Me.TxHAGING4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHAGING4.Style.Font.Bold = True
        Me.TxHAGING4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHAGING4.Value = "90+"
        '
        'GroupHeaderSection1
        '
        Me.GroupHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.3R)
        Me.GroupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxInsurName})
        Me.GroupHeaderSection1.Name = "GroupHeaderSection1"
        '
        'TxInsurName
        '
        Me.TxInsurName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxInsurName.Name = "TxInsurName"
        Me.TxInsurName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxInsurName.Style.Font.Bold = True
        Me.TxInsurName.Value = "=Fields.INSURNAME"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPAN, Me.TxPATIENTNAME, Me.TxDOS, Me.TxBALANCE, Me.TxAGING1, Me.TxAGING2, Me.TxAGING3, Me.TxAGING4})
        Me.detail.Name = "detail"
        '
        'TxPAN
        '
        Me.TxPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPAN.Value = "=Fields.PAN"
        '
        'TxPATIENTNAME
        '
        Me.TxPATIENTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPATIENTNAME.Name = "TxPATIENTNAME"
        Me.TxPATIENTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPATIENTNAME.Value = "=Fields.PATIENTNAME"
        '
        'TxDOS
        '
        Me.TxDOS.Format = "{0:MM/dd/yyyy}"
        Me.TxDOS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.5R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDOS.Name = "TxDOS"
        Me.TxDOS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDOS.Value = "=Fields.DOS"
        '
        'TxBALANCE
        '
        Me.TxBALANCE.Format = "{0:C2}"
        Me.TxBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxBALANCE.Name = "TxBALANCE"
        Me.TxBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxBALANCE.Value = "=Fields.BALANCE"
        '
        'TxAGING1
        '
        Me.TxAGING1.Format = "{0:C2}"
        Me.TxAGING1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.15R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxAGING1.Name = "TxAGING1"
        Me.TxAGING1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxAGING1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAGING1.Value = "=Fields.AGING1"
        '
        'TxAGING2
        '
        Me.TxAGING2.Format = "{0:C2}"
        Me.TxAGING2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxAGING2.Name = "TxAGING2"
        Me.TxAGING2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxAGING2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAGING2.Value = "=Fields.AGING2"
        '
        'TxAGING3
        '
        Me.TxAGING3.Format = "{0:C2}"
        Me.TxAGING3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.85R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxAGING3.Name = "TxAGING3"
        Me.TxAGING3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxAGING3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAGING3.Value = "=Fields.AGING3"
        '
        'TxAGING4
        '
        Me.TxAGING4.Format = "{0:C2}"
        Me.TxAGING4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxAGING4.Name = "TxAGING4"
        Me.TxAGING4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxAGING4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAGING4.Value = "=Fields.AGING4"
        '
        'GroupFooterSection1
        '
        Me.GroupFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.25R)
        Me.GroupFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxGroupTotal, Me.TxGBALANCE, Me.TxGAGING1, Me.TxGAGING2, Me.TxGAGING3, Me.TxGAGING4})
        Me.GroupFooterSection1.Name = "GroupFooterSection1"
        '
        'TxGroupTotal
        '
        Me.TxGroupTotal.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxGroupTotal.Name = "TxGroupTotal"
        Me.TxGroupTotal.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGroupTotal.Style.Font.Bold = True
        Me.TxGroupTotal.Value = "Insurance Totals:"
        '
        'TxGBALANCE
        '
        Me.TxGBALANCE.Format = "{0:C2}"
        Me.TxGBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxGBALANCE.Name = "TxGBALANCE"
        Me.TxGBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGBALANCE.Style.Font.Bold = True
        Me.TxGBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxGBALANCE.Value = "=Sum(Fields.BALANCE)"
        '
        'TxGAGING1
        '
        Me.TxGAGING1.Format = "{0:C2}"
        Me.TxGAGING1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.15R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxGAGING1.Name = "TxGAGING1"
        Me.TxGAGING1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGAGING1.Style.Font.Bold = True
        Me.TxGAGING1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxGAGING1.Value = "=Sum(Fields.AGING1)"
        '
        'TxGAGING2
        '
        Me.TxGAGING2.Format = "{0:C2}"
        Me.TxGAGING2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxGAGING2.Name = "TxGAGING2"
        Me.TxGAGING2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGAGING2.Style.Font.Bold = True
        Me.TxGAGING2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxGAGING2.Value = "=Sum(Fields.AGING2)"
        '
        'TxGAGING3
        '
        Me.TxGAGING3.Format = "{0:C2}"
        Me.TxGAGING3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.85R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxGAGING3.Name = "TxGAGING3"
        Me.TxGAGING3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGAGING3.Style.Font.Bold = True
        Me.TxGAGING3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxGAGING3.Value = "=Sum(Fields.AGING3)"
        '
        'TxGAGING4
        '
        Me.TxGAGING4.Format = "{0:C2}"
        Me.TxGAGING4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxGAGING4.Name = "TxGAGING4"
        Me.TxGAGING4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGAGING4.Style.Font.Bold = True
        Me.TxGAGING4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxGAGING4.Value = "=Sum(Fields.AGING4)"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.3R)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxGrandTotal, Me.TxRBALANCE, Me.TxRAGING1, Me.TxRAGING2, Me.TxRAGING3, Me.TxRAGING4})
        Me.ReportFooterSection1.Name = "ReportFooterSection1"
        '
        'TxGrandTotal
        '
        Me.TxGrandTotal.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxGrandTotal.Name = "TxGrandTotal"
        Me.TxGrandTotal.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxGrandTotal.Style.Font.Bold = True
        Me.TxGrandTotal.Value = "Grand Totals:"
        '
        'TxRBALANCE
        '
        Me.TxRBALANCE.Format = "{0:C2}"
        Me.TxRBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxRBALANCE.Name = "TxRBALANCE"
        Me.TxRBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxRBALANCE.Style.Font.Bold = True
        Me.TxRBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxRBALANCE.Value = "=Sum(Fields.BALANCE)"
        '
        'TxRAGING1
        '
        Me.TxRAGING1.Format = "{0:C2}"
        Me.TxRAGING1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.15R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxRAGING1.Name = "TxRAGING1"
        Me.TxRAGING1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxRAGING1.Style.Font.Bold = True
        Me.TxRAGING1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxRAGING1.Value = "=Sum(Fields.AGING1)"
        '
        'TxRAGING2
        '
        Me.TxRAGING2.Format = "{0:C2}"
        Me.TxRAGING2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.0R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxRAGING2.Name = "TxRAGING2"
        Me.TxRAGING2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxRAGING2.Style.Font.Bold = True
        Me.TxRAGING2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxRAGING2.Value = "=Sum(Fields.AGING2)"
        '
        'TxRAGING3
        '
        Me.TxRAGING3.Format = "{0:C2}"
        Me.TxRAGING3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.85R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxRAGING3.Name = "TxRAGING3"
        Me.TxRAGING3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxRAGING3.Style.Font.Bold = True
        Me.TxRAGING3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxRAGING3.Value = "=Sum(Fields.AGING3)"
        '
        'TxRAGING4
        '
        Me.TxRAGING4.Format = "{0:C2}"
        Me.TxRAGING4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.7R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxRAGING4.Name = "TxRAGING4"
        Me.TxRAGING4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.85R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxRAGING4.Style.Font.Bold = True
        Me.TxRAGING4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxRAGING4.Value = "=Sum(Fields.AGING4)"
        '
        'PageFooterSection1
        '
        Me.PageFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.3R)
        Me.PageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPage})
        Me.PageFooterSection1.Name = "PageFooterSection1"
        '
        'TxPage
        '
        Me.TxPage.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.0R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxPage.Name = "TxPage"
        Me.TxPage.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPage.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxPage.Value = "= ""Page "" + PageNumber + "" of "" + PageCount"
        '
        'Group1
        '
        Me.Group1.GroupFooter = Me.GroupFooterSection1
        Me.Group1.GroupHeader = Me.GroupHeaderSection1
        Me.Group1.Groupings.AddRange(New Telerik.Reporting.Grouping() {New Telerik.Reporting.Grouping("INSURNAME")})
        Me.Group1.Name = "Group1"
        '
        'RptAging
        '
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Me.Group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.ReportHeaderSection1, Me.GroupHeaderSection1, Me.detail, Me.GroupFooterSection1, Me.ReportFooterSection1, Me.PageFooterSection1})
        Me.Name = "RptAging"
        Me.PageSettings.Landscape = False
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.6R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents TxReportName As Telerik.Reporting.TextBox
    Friend WithEvents TxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TxHPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxHPATIENTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxHDOS As Telerik.Reporting.TextBox
    Friend WithEvents TxHBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents TxHAGING1 As Telerik.Reporting.TextBox
    Friend WithEvents TxHAGING2 As Telerik.Reporting.TextBox
    Friend WithEvents TxHAGING3 As Telerik.Reporting.TextBox
    Friend WithEvents TxHAGING4 As Telerik.Reporting.TextBox
    Friend WithEvents GroupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents TxInsurName As Telerik.Reporting.TextBox
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TxPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxPATIENTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxDOS As Telerik.Reporting.TextBox
    Friend WithEvents TxBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents TxAGING1 As Telerik.Reporting.TextBox
    Friend WithEvents TxAGING2 As Telerik.Reporting.TextBox
    Friend WithEvents TxAGING3 As Telerik.Reporting.TextBox
    Friend WithEvents TxAGING4 As Telerik.Reporting.TextBox
    Friend WithEvents GroupFooterSection1 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents TxGroupTotal As Telerik.Reporting.TextBox
    Friend WithEvents TxGBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents TxGAGING1 As Telerik.Reporting.TextBox
    Friend WithEvents TxGAGING2 As Telerik.Reporting.TextBox
    Friend WithEvents TxGAGING3 As Telerik.Reporting.TextBox
    Friend WithEvents TxGAGING4 As Telerik.Reporting.TextBox
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents TxGrandTotal As Telerik.Reporting.TextBox
    Friend WithEvents TxRBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents TxRAGING1 As Telerik.Reporting.TextBox
    Friend WithEvents TxRAGING2 As Telerik.Reporting.TextBox
    Friend WithEvents TxRAGING3 As Telerik.Reporting.TextBox
    Friend WithEvents TxRAGING4 As Telerik.Reporting.TextBox
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TxPage As Telerik.Reporting.TextBox
    Friend WithEvents Group1 As Telerik.Reporting.Group
End Class
