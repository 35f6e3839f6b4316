Partial Class InsuredReport
    Inherits Telerik.Reporting.Report

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.
    Private Sub InitializeComponent()
        Me.ReportHeaderSection1 = New Telerik.Reporting.ReportHeaderSection()
        Me.TxReportName = New Telerik.Reporting.TextBox()
        Me.TxInsurance = New Telerik.Reporting.TextBox()
        Me.TxHPAN = New Telerik.Reporting.TextBox()
        Me.TxHPATIENTNAME = New Telerik.Reporting.TextBox()
        Me.TxHSSN = New Telerik.Reporting.TextBox()
        Me.TxHHOMEPHONE = New Telerik.Reporting.TextBox()
        Me.TxHWORKPHONE = New Telerik.Reporting.TextBox()
        Me.TxHIDNO = New Telerik.Reporting.TextBox()
        Me.TxHBALANCE = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxPAN = New Telerik.Reporting.TextBox()
        Me.TxPATIENTNAME = New Telerik.Reporting.TextBox()
        Me.TxSSN = New Telerik.Reporting.TextBox()
        Me.TxHOMEPHONE = New Telerik.Reporting.TextBox()
        Me.TxWORKPHONE = New Telerik.Reporting.TextBox()
        Me.TxIDNO = New Telerik.Reporting.TextBox()
        Me.TxBALANCE = New Telerik.Reporting.TextBox()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TxTotal = New Telerik.Reporting.TextBox()
        Me.TxSumBalance = New Telerik.Reporting.TextBox()
        Me.PageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.TxPage = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ReportHeaderSection1
        '
        Me.ReportHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.9R)
        Me.ReportHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxReportName, Me.TxInsurance, Me.TxHPAN, Me.TxHPATIENTNAME, Me.TxHSSN, Me.TxHHOMEPHONE, Me.TxHWORKPHONE, Me.TxHIDNO, Me.TxHBALANCE})
        Me.ReportHeaderSection1.Name = "ReportHeaderSection1"
        '
        'TxReportName
        '
        Me.TxReportName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxReportName.Name = "TxReportName"
        Me.TxReportName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxReportName.Style.Font.Bold = True
        Me.TxReportName.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxReportName.Value = "Insured Patients"
        '
        'TxInsurance
        '
        Me.TxInsurance.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.3R))
        Me.TxInsurance.Name = "TxInsurance"
        Me.TxInsurance.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxInsurance.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxInsurance.Value = ""
        '
        'TxHPAN
        '
        Me.TxHPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHPAN.Name = "TxHPAN"
        Me.TxHPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPAN.Style.Font.Bold = True
        Me.TxHPAN.Value = "PAN"
        '
        'TxHPATIENTNAME
        '
        Me.TxHPATIENTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHPATIENTNAME.Name = "TxHPATIENTNAME"
        Me.TxHPATIENTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPATIENTNAME.Style.Font.Bold = True
        Me.TxHPATIENTNAME.Value = "Patient"
        '
        'TxHSSN
        '
        Me.TxHSSN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.9R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHSSN.Name = "TxHSSN"
        Me.TxHSSN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHSSN.Style.Font.Bold = True
        Me.TxHSSN.Value = "SSN"
        '
        'TxHHOMEPHONE
        '
        Me.TxHHOMEPHONE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHHOMEPHONE.Name = "TxHHOMEPHONE"
        Me.TxHHOMEPHONE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHHOMEPHONE.Style.Font.Bold = True
        Me.TxHHOMEPHONE.Value = "Home Phone"
        '
        'TxHWORKPHONE
        '
        Me.TxHWORKPHONE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.9R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHWORKPHONE.Name = "TxHWORKPHONE"
        Me.TxHWORKPHONE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHWORKPHONE.Style.Font.Bold = True
        Me.TxHWORKPHONE.Value = "Work Phone"
        '
        'TxHIDNO
        '
        Me.TxHIDNO.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.9R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHIDNO.Name = "TxHIDNO"
        Me.TxHIDNO.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHIDNO.Style.Font.Bold = True
        Me.TxHIDNO.Value = "Insur.ID"
        '
        'TxHBALANCE
        '
        Me.TxHBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.8R), Telerik.Reporting.Drawing.Unit.Inch(0.65R))
        Me.TxHBALANCE.Name = "TxHBALANCE"
        Me.TxHBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHBALANCE.Style.Font.Bold = True
        Me.TxHBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHBALANCE.Value = "Balance"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPAN, Me.TxPATIENTNAME, Me.TxSSN, Me.TxHOMEPHONE, Me.TxWORKPHONE, Me.TxIDNO, Me.TxBALANCE})
        Me.detail.Name = "detail"
        '
        'TxPAN
        '
        Me.TxPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPAN.Value = "=Fields.PAN"
        '
        'TxPATIENTNAME
        '
        Me.TxPATIENTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPATIENTNAME.Name = "TxPATIENTNAME"
        Me.TxPATIENTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPATIENTNAME.Value = "=Fields.PATIENTNAME"
        '
        'TxSSN
        '
        Me.TxSSN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxSSN.Name = "TxSSN"
        Me.TxSSN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSSN.Value = "=Fields.SSN"
        '
        'TxHOMEPHONE
        '
        Me.TxHOMEPHONE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHOMEPHONE.Name = "TxHOMEPHONE"
        Me.TxHOMEPHONE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHOMEPHONE.Value = "=Fields.HOMEPHONE"
        '
        'TxWORKPHONE
        '
        Me.TxWORKPHONE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxWORKPHONE.Name = "TxWORKPHONE"
        Me.TxWORKPHONE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxWORKPHONE.Value = "=Fields.WORKPHONE"
        '
        'TxIDNO
        '
        Me.TxIDNO.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxIDNO.Name = "TxIDNO"
        Me.TxIDNO.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxIDNO.Value = "=Fields.IDNO"
        '
        'TxBALANCE
        '
        Me.TxBALANCE.Format = "{0:C2}"
        Me.TxBALANCE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxBALANCE.Name = "TxBALANCE"
        Me.TxBALANCE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxBALANCE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxBALANCE.Value = "=Fields.BALANCE"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.3R)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxTotal, Me.TxSumBalance})
        Me.ReportFooterSection1.Name = "ReportFooterSection1"
        '
        'TxTotal
        '
        Me.TxTotal.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.9R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxTotal.Name = "TxTotal"
        Me.TxTotal.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxTotal.Style.Font.Bold = True
        Me.TxTotal.Value = "= ""Patients: "" + Count(Fields.PAN)"
        '
        'TxSumBalance
        '
        Me.TxSumBalance.Format = "{0:C2}"
        Me.TxSumBalance.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.6R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxSumBalance.Name = "TxSumBalance"
        Me.TxSumBalance.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSumBalance.Style.Font.Bold = True
        Me.TxSumBalance.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSumBalance.Value = "=Sum(Fields.BALANCE)"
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
        'InsuredReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.ReportHeaderSection1, Me.detail, Me.ReportFooterSection1, Me.PageFooterSection1})
        Me.Name = "InsuredReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.6R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ReportHeaderSection1 As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents TxReportName As Telerik.Reporting.TextBox
    Friend WithEvents TxInsurance As Telerik.Reporting.TextBox
    Friend WithEvents TxHPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxHPATIENTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxHSSN As Telerik.Reporting.TextBox
    Friend WithEvents TxHHOMEPHONE As Telerik.Reporting.TextBox
    Friend WithEvents TxHWORKPHONE As Telerik.Reporting.TextBox
    Friend WithEvents TxHIDNO As Telerik.Reporting.TextBox
    Friend WithEvents TxHBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TxPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxPATIENTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxSSN As Telerik.Reporting.TextBox
    Friend WithEvents TxHOMEPHONE As Telerik.Reporting.TextBox
    Friend WithEvents TxWORKPHONE As Telerik.Reporting.TextBox
    Friend WithEvents TxIDNO As Telerik.Reporting.TextBox
    Friend WithEvents TxBALANCE As Telerik.Reporting.TextBox
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents TxTotal As Telerik.Reporting.TextBox
    Friend WithEvents TxSumBalance As Telerik.Reporting.TextBox
    Friend WithEvents PageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TxPage As Telerik.Reporting.TextBox
End Class
