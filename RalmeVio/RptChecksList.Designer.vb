Partial Class RptChecksList
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Me.pageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.reportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.pageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.TxLine1 = New Telerik.Reporting.TextBox()
        Me.TxLine2 = New Telerik.Reporting.TextBox()
        Me.TxHdDate = New Telerik.Reporting.TextBox()
        Me.TxHdName = New Telerik.Reporting.TextBox()
        Me.TxHdType = New Telerik.Reporting.TextBox()
        Me.TxHdAmount = New Telerik.Reporting.TextBox()
        Me.TxHdBalance = New Telerik.Reporting.TextBox()
        Me.TxDate = New Telerik.Reporting.TextBox()
        Me.TxName = New Telerik.Reporting.TextBox()
        Me.TxType = New Telerik.Reporting.TextBox()
        Me.TxAmount = New Telerik.Reporting.TextBox()
        Me.TxBalance = New Telerik.Reporting.TextBox()
        Me.TxTotalLabel = New Telerik.Reporting.TextBox()
        Me.TxTotalAmount = New Telerik.Reporting.TextBox()
        Me.TxTotalBalance = New Telerik.Reporting.TextBox()
        Me.TxPrintDate = New Telerik.Reporting.TextBox()
        Me.TxPage = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'pageHeaderSection1
        '
        Me.pageHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.95R)
        Me.pageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxLine1, Me.TxLine2, Me.TxHdDate, Me.TxHdName, Me.TxHdType, Me.TxHdAmount, Me.TxHdBalance})
        Me.pageHeaderSection1.Name = "pageHeaderSection1"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxDate, Me.TxName, Me.TxType, Me.TxAmount, Me.TxBalance})
        Me.detail.Name = "detail"
        '
        'reportFooterSection1
        '
        Me.reportFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.3R)
        Me.reportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxTotalLabel, Me.TxTotalAmount, Me.TxTotalBalance})
        Me.reportFooterSection1.Name = "reportFooterSection1"
        '
        'pageFooterSection1
        '
        Me.pageFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.pageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPrintDate, Me.TxPage})
        Me.pageFooterSection1.Name = "pageFooterSection1"
        '
        'TxLine1
        '
        Me.TxLine1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxLine1.Name = "TxLine1"
        Me.TxLine1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.3R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxLine1.Style.Font.Bold = True
        Me.TxLine1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(15R)
        Me.TxLine1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxLine1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxLine1.Value = "Checks List"
        '
        'TxLine2
        '
        Me.TxLine2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.3R))
        Me.TxLine2.Name = "TxLine2"
        Me.TxLine2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.3R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxLine2.Style.Font.Bold = True
        Me.TxLine2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9R)
        Me.TxLine2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxLine2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxLine2.Value = ""
        '
        'TxHdDate
        '
        Me.TxHdDate.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.7R))
        Me.TxHdDate.Name = "TxHdDate"
        Me.TxHdDate.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHdDate.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxHdDate.Style.Font.Bold = True
        Me.TxHdDate.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHdDate.Value = "Date"
        '
        'TxHdName
        '
        Me.TxHdName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.7R))
        Me.TxHdName.Name = "TxHdName"
        Me.TxHdName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHdName.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxHdName.Style.Font.Bold = True
        Me.TxHdName.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHdName.Value = "Check#"
        '
        'TxHdType
        '
        Me.TxHdType.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.0R), Telerik.Reporting.Drawing.Unit.Inch(0.7R))
        Me.TxHdType.Name = "TxHdType"
        Me.TxHdType.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHdType.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxHdType.Style.Font.Bold = True
        Me.TxHdType.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHdType.Value = "Type"
        '
        'TxHdAmount
        '
        Me.TxHdAmount.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.5R), Telerik.Reporting.Drawing.Unit.Inch(0.7R))
        Me.TxHdAmount.Name = "TxHdAmount"
        Me.TxHdAmount.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHdAmount.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxHdAmount.Style.Font.Bold = True
        Me.TxHdAmount.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHdAmount.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHdAmount.Value = "Amount"
        '
        'TxHdBalance
        '
        Me.TxHdBalance.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.0R), Telerik.Reporting.Drawing.Unit.Inch(0.7R))
        Me.TxHdBalance.Name = "TxHdBalance"
        Me.TxHdBalance.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHdBalance.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxHdBalance.Style.Font.Bold = True
        Me.TxHdBalance.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHdBalance.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHdBalance.Value = "Balance"
        '
        'TxDate
        '
        Me.TxDate.Format = "{0:MM/dd/yyyy}"
        Me.TxDate.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDate.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxDate.Value = "=Fields.DATE"
        '
        'TxName
        '
        Me.TxName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxName.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxName.Value = "=Fields.NAME"
        '
        'TxType
        '
        Me.TxType.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxType.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxType.Value = "=Fields.PAYTYPE"
        '
        'TxAmount
        '
        Me.TxAmount.Format = "{0:C2}"
        Me.TxAmount.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.5R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxAmount.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAmount.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxAmount.Value = "=Fields.AMOUNT"
        '
        'TxBalance
        '
        Me.TxBalance.Format = "{0:C2}"
        Me.TxBalance.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxBalance.Name = "TxBalance"
        Me.TxBalance.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxBalance.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxBalance.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxBalance.Value = "=Fields.BALANCE"
        '
        'TxTotalLabel
        '
        Me.TxTotalLabel.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.0R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxTotalLabel.Name = "TxTotalLabel"
        Me.TxTotalLabel.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxTotalLabel.Style.Font.Bold = True
        Me.TxTotalLabel.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxTotalLabel.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxTotalLabel.Value = "Total :"
        '
        'TxTotalAmount
        '
        Me.TxTotalAmount.Format = "{0:C2}"
        Me.TxTotalAmount.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.5R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxTotalAmount.Name = "TxTotalAmount"
        Me.TxTotalAmount.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxTotalAmount.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxTotalAmount.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxTotalAmount.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxTotalAmount.Value = "= Sum(Fields.AMOUNT)"
        '
        'TxTotalBalance
        '
        Me.TxTotalBalance.Format = "{0:C2}"
        Me.TxTotalBalance.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.0R), Telerik.Reporting.Drawing.Unit.Inch(0.05R))
        Me.TxTotalBalance.Name = "TxTotalBalance"
        Me.TxTotalBalance.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxTotalBalance.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.TxTotalBalance.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxTotalBalance.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxTotalBalance.Value = "= Sum(Fields.BALANCE)"
        '
        'TxPrintDate
        '
        Me.TxPrintDate.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPrintDate.Name = "TxPrintDate"
        Me.TxPrintDate.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPrintDate.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPrintDate.Value = ""
        '
        'TxPage
        '
        Me.TxPage.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPage.Name = "TxPage"
        Me.TxPage.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPage.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxPage.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPage.Value = "= ""Page "" + PageNumber + "" of "" + PageCount"
        '
        'RptChecksList
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pageHeaderSection1, Me.detail, Me.reportFooterSection1, Me.pageFooterSection1})
        Me.Name = "RptChecksList"
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.5R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Friend WithEvents pageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents reportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents pageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TxLine1 As Telerik.Reporting.TextBox
    Friend WithEvents TxLine2 As Telerik.Reporting.TextBox
    Friend WithEvents TxHdDate As Telerik.Reporting.TextBox
    Friend WithEvents TxHdName As Telerik.Reporting.TextBox
    Friend WithEvents TxHdType As Telerik.Reporting.TextBox
    Friend WithEvents TxHdAmount As Telerik.Reporting.TextBox
    Friend WithEvents TxHdBalance As Telerik.Reporting.TextBox
    Friend WithEvents TxDate As Telerik.Reporting.TextBox
    Friend WithEvents TxName As Telerik.Reporting.TextBox
    Friend WithEvents TxType As Telerik.Reporting.TextBox
    Friend WithEvents TxAmount As Telerik.Reporting.TextBox
    Friend WithEvents TxBalance As Telerik.Reporting.TextBox
    Friend WithEvents TxTotalLabel As Telerik.Reporting.TextBox
    Friend WithEvents TxTotalAmount As Telerik.Reporting.TextBox
    Friend WithEvents TxTotalBalance As Telerik.Reporting.TextBox
    Friend WithEvents TxPrintDate As Telerik.Reporting.TextBox
    Friend WithEvents TxPage As Telerik.Reporting.TextBox
End Class
