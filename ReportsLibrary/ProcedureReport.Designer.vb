Partial Class ProcedureReport
    Inherits Telerik.Reporting.Report

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.
    Private Sub InitializeComponent()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        Me.TxReportName = New Telerik.Reporting.TextBox()
        Me.TxPeriod = New Telerik.Reporting.TextBox()
        Me.TxHCODE = New Telerik.Reporting.TextBox()
        Me.TxHNAME = New Telerik.Reporting.TextBox()
        Me.TxHUSED = New Telerik.Reporting.TextBox()
        Me.TxHUNITS = New Telerik.Reporting.TextBox()
        Me.TxHCHARGE = New Telerik.Reporting.TextBox()
        Me.TxHPAID = New Telerik.Reporting.TextBox()
        Me.TxHADJ = New Telerik.Reporting.TextBox()
        Me.TxHBALANCE = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxCODE = New Telerik.Reporting.TextBox()
        Me.TxNAME = New Telerik.Reporting.TextBox()
        Me.TxUSED = New Telerik.Reporting.TextBox()
        Me.TxUNITS = New Telerik.Reporting.TextBox()
        Me.TxCHARGE = New Telerik.Reporting.TextBox()
        Me.TxPAID = New Telerik.Reporting.TextBox()
        Me.TxADJ = New Telerik.Reporting.TextBox()
        Me.TxBALANCE = New Telerik.Reporting.TextBox()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TxTotals = New Telerik.Reporting.TextBox()
        Me.TxSumUSED = New Telerik.Reporting.TextBox()
        Me.TxSumUNITS = New Telerik.Reporting.TextBox()
        Me.TxSumCHARGE = New Telerik.Reporting.TextBox()
        Me.TxSumPAID = New Telerik.Reporting.TextBox()
        Me.TxSumADJ = New Telerik.Reporting.TextBox()
        Me.TxSumBALANCE = New Telerik.Reporting.TextBox()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.TxPage = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.9R)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxReportName, Me.TxPeriod, Me.TxHCODE, Me.TxHNAME, Me.TxHUSED, Me.TxHUNITS, Me.TxHCHARGE, Me.TxHPAID, Me.TxHADJ, Me.TxHBALANCE})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        Me.ReportHeaderSection1.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'TxReportName
        '
        Me.TxReportName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxReportName.Name = "TxReportName"
        Me.TxReportName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.3R))
        Me.TxReportName.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TxReportName.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxReportName.Value = "Procedures Pay & Adj Report"
        '
        'TxPeriod
        '
        Me.TxPeriod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.35R))
        Me.TxPeriod.Name = "TxPeriod"
        Me.TxPeriod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPeriod.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxPeriod.Value = ""
        '
        'TxHCODE
        '
        Me.TxHCODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHCODE.Name = "TxHCODE"
        Me.TxHCODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHCODE.Style.Font.Bold = True
        Me.TxHCODE.Value = "Code"
        '
        'TxHNAME
        '
        Me.TxHNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHNAME.Name = "TxHNAME"
        Me.TxHNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHNAME.Style.Font.Bold = True
        Me.TxHNAME.Value = "Procedure"
        '
        'TxHUSED
        '
        Me.TxHUSED.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.8R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHUSED.Name = "TxHUSED"
        Me.TxHUSED.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHUSED.Style.Font.Bold = True
        Me.TxHUSED.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHUSED.Value = "Used"
        '
        'TxHUNITS
        '
        Me.TxHUNITS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHUNITS.Name = "TxHUNITS"
        Me.TxHUNITS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHUNITS.Style.Font.Bold = True
        Me.TxHUNITS.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHUNITS.Value = "Units"
        '
        'TxHCHARGE
        '
        Me.TxHCHARGE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHCHARGE.Name = "TxHCHARGE"
        Me.TxHCHARGE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHCHARGE.Style.Font.Bold = True
        Me.TxHCHARGE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHCHARGE.Value = "Charges"
        '
        'TxHPAID
        '
        Me.TxHPAID.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.8R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHPAID.Name = "TxHPAID"
        Me.TxHPAID.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPAID.Style.Font.Bold = True
        Me.TxHPAID.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHPAID.Value = "Paid"
        '
        'TxHADJ
        '
        Me.TxHADJ.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.7R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHADJ.Name = "TxHADJ"
        Me.TxHADJ.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHADJ.Style.Font.Bold = True
        Me.TxHADJ.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHADJ.Value = "Adjusted"
        '
        'TxHBALANCE
        '
        Me.TxHBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.6R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHBALANCE.Name = "TxHBALANCE"
        Me.TxHBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHBALANCE.Style.Font.Bold = True
        Me.TxHBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHBALANCE.Value = "Balance"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxCODE, Me.TxNAME, Me.TxUSED, Me.TxUNITS, Me.TxCHARGE, Me.TxPAID, Me.TxADJ, Me.TxBALANCE})
        Me.detail.Name = "detail"
        '
        'TxCODE
        '
        Me.TxCODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxCODE.Name = "TxCODE"
        Me.TxCODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxCODE.Value = "=Fields.PCODE"
        '
        'TxNAME
        '
        Me.TxNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxNAME.Name = "TxNAME"
        Me.TxNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxNAME.Value = "=Fields.PNAME"
        '
        'TxUSED
        '
        Me.TxUSED.Format = "{0:N0}"
        Me.TxUSED.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxUSED.Name = "TxUSED"
        Me.TxUSED.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxUSED.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxUSED.Value = "=Fields.USED"
        '
        'TxUNITS
        '
        Me.TxUNITS.Format = "{0:N2}"
        Me.TxUNITS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxUNITS.Name = "TxUNITS"
        Me.TxUNITS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxUNITS.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxUNITS.Value = "=Fields.UNITS"
        '
        'TxCHARGE
        '
        Me.TxCHARGE.Format = "{0:C2}"
        Me.TxCHARGE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxCHARGE.Name = "TxCHARGE"
        Me.TxCHARGE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxCHARGE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxCHARGE.Value = "=Fields.CHARGE"
        '
        'TxPAID
        '
        Me.TxPAID.Format = "{0:C2}"
        Me.TxPAID.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPAID.Name = "TxPAID"
        Me.TxPAID.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPAID.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxPAID.Value = "=Fields.PAID"
        '
        'TxADJ
        '
        Me.TxADJ.Format = "{0:C2}"
        Me.TxADJ.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxADJ.Name = "TxADJ"
        Me.TxADJ.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxADJ.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxADJ.Value = "=Fields.ADJ"
        '
        'TxBALANCE
        '
        Me.TxBALANCE.Format = "{0:C2}"
        Me.TxBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.6R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxBALANCE.Name = "TxBALANCE"
        Me.TxBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxBALANCE.Value = "=Fields.BALANCE"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.3R)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxTotals, Me.TxSumUSED, Me.TxSumUNITS, Me.TxSumCHARGE, Me.TxSumPAID, Me.TxSumADJ, Me.TxSumBALANCE})
        Me.ReportFooterSection1.Name = "ReportFooterSection1"
        Me.ReportFooterSection1.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        '
        'TxTotals
        '
        Me.TxTotals.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxTotals.Name = "TxTotals"
        Me.TxTotals.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxTotals.Style.Font.Bold = True
        Me.TxTotals.Value = "Grand Totals:"
        '
        'TxSumUSED
        '
        Me.TxSumUSED.Format = "{0:N0}"
        Me.TxSumUSED.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.8R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumUSED.Name = "TxSumUSED"
        Me.TxSumUSED.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumUSED.Style.Font.Bold = True
        Me.TxSumUSED.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumUSED.Value = "=Sum(Fields.USED)"
        '
        'TxSumUNITS
        '
        Me.TxSumUNITS.Format = "{0:N2}"
        Me.TxSumUNITS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumUNITS.Name = "TxSumUNITS"
        Me.TxSumUNITS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumUNITS.Style.Font.Bold = True
        Me.TxSumUNITS.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumUNITS.Value = "=Sum(Fields.UNITS)"
        '
        'TxSumCHARGE
        '
        Me.TxSumCHARGE.Format = "{0:C2}"
        Me.TxSumCHARGE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumCHARGE.Name = "TxSumCHARGE"
        Me.TxSumCHARGE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumCHARGE.Style.Font.Bold = True
        Me.TxSumCHARGE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumCHARGE.Value = "=Sum(Fields.CHARGE)"
        '
        'TxSumPAID
        '
        Me.TxSumPAID.Format = "{0:C2}"
        Me.TxSumPAID.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.8R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumPAID.Name = "TxSumPAID"
        Me.TxSumPAID.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumPAID.Style.Font.Bold = True
        Me.TxSumPAID.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumPAID.Value = "=Sum(Fields.PAID)"
        '
        'TxSumADJ
        '
        Me.TxSumADJ.Format = "{0:C2}"
        Me.TxSumADJ.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.7R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumADJ.Name = "TxSumADJ"
        Me.TxSumADJ.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumADJ.Style.Font.Bold = True
        Me.TxSumADJ.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumADJ.Value = "=Sum(Fields.ADJ)"
        '
        'TxSumBALANCE
        '
        Me.TxSumBALANCE.Format = "{0:C2}"
        Me.TxSumBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.6R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumBALANCE.Name = "TxSumBALANCE"
        Me.TxSumBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumBALANCE.Style.Font.Bold = True
        Me.TxSumBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumBALANCE.Value = "=Sum(Fields.BALANCE)"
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
        'ProcedureReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.ReportHeaderSection1, Me.detail, Me.ReportFooterSection1, Me.PageFooterSection1})
        Me.Name = "ProcedureReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Style.Font.Name = "Trebuchet MS"
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.6R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents TxReportName As Telerik.Reporting.TextBox
    Friend WithEvents TxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TxHCODE As Telerik.Reporting.TextBox
    Friend WithEvents TxHNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxHUSED As Telerik.Reporting.TextBox
    Friend WithEvents TxHUNITS As Telerik.Reporting.TextBox
    Friend WithEvents TxHCHARGE As Telerik.Reporting.TextBox
    Friend WithEvents TxHPAID As Telerik.Reporting.TextBox
    Friend WithEvents TxHADJ As Telerik.Reporting.TextBox
    Friend WithEvents TxHBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TxCODE As Telerik.Reporting.TextBox
    Friend WithEvents TxNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxUSED As Telerik.Reporting.TextBox
    Friend WithEvents TxUNITS As Telerik.Reporting.TextBox
    Friend WithEvents TxCHARGE As Telerik.Reporting.TextBox
    Friend WithEvents TxPAID As Telerik.Reporting.TextBox
    Friend WithEvents TxADJ As Telerik.Reporting.TextBox
    Friend WithEvents TxBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents TxTotals As Telerik.Reporting.TextBox
    Friend WithEvents TxSumUSED As Telerik.Reporting.TextBox
    Friend WithEvents TxSumUNITS As Telerik.Reporting.TextBox
    Friend WithEvents TxSumCHARGE As Telerik.Reporting.TextBox
    Friend WithEvents TxSumPAID As Telerik.Reporting.TextBox
    Friend WithEvents TxSumADJ As Telerik.Reporting.TextBox
    Friend WithEvents TxSumBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TxPage As Telerik.Reporting.TextBox
End Class
