Partial Class EStatementPaynAdjReport
    Inherits Telerik.Reporting.Report

    'NOTE: The following procedure is required by the telerik Reporting Designer
    Private Sub InitializeComponent()
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxDate = New Telerik.Reporting.TextBox()
        Me.TxType = New Telerik.Reporting.TextBox()
        Me.TxInsur = New Telerik.Reporting.TextBox()
        Me.TxAmount = New Telerik.Reporting.TextBox()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TxClaimTotal = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TxPaidTotal = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'detail
        '
        Me.detail.Height = New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxDate, Me.TxType, Me.TxInsur, Me.TxAmount})
        Me.detail.Name = "detail"
        '
        'TxDate
        '
        Me.TxDate.Format = "{0:MM/dd/yyyy}"
        Me.TxDate.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(22.86R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxDate.Value = "=Fields.PDATE"
        '
        'TxType
        '
        Me.TxType.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(22.86R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(30.48R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxType.Value = "=Fields.TYPENAME"
        '
        'TxInsur
        '
        Me.TxInsur.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(53.34R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxInsur.Name = "TxInsur"
        Me.TxInsur.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(93.98R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxInsur.Value = "=Fields.INSURNAME"
        '
        'TxAmount
        '
        Me.TxAmount.Format = "{0:C2}"
        Me.TxAmount.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(147.32R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(25.4R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxAmount.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAmount.Value = "=Fields.AMOUNT"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = New Telerik.Reporting.Drawing.Unit(10.16R, Telerik.Reporting.Drawing.UnitType.Mm)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox1, Me.TxClaimTotal, Me.TextBox2, Me.TxPaidTotal})
        Me.ReportFooterSection1.Name = "ReportFooterSection1"
        Me.ReportFooterSection1.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(66.04R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(81.28R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox1.Style.Font.Bold = True
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox1.Value = "Claim Total:"
        '
        'TxClaimTotal
        '
        Me.TxClaimTotal.Format = "{0:C2}"
        Me.TxClaimTotal.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(147.32R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxClaimTotal.Name = "TxClaimTotal"
        Me.TxClaimTotal.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(25.4R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxClaimTotal.Style.Font.Bold = True
        Me.TxClaimTotal.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxClaimTotal.Value = "=Parameters.CLAIMTOTAL"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(66.04R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(81.28R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox2.Value = "Total Payments and Adjustments:"
        '
        'TxPaidTotal
        '
        Me.TxPaidTotal.Format = "{0:C2}"
        Me.TxPaidTotal.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(147.32R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxPaidTotal.Name = "TxPaidTotal"
        Me.TxPaidTotal.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(25.4R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxPaidTotal.Style.Font.Bold = True
        Me.TxPaidTotal.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxPaidTotal.Value = "=Sum(Fields.AMOUNT)"
        '
        'EStatementPaynAdjReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.detail, Me.ReportFooterSection1})
        Me.Name = "EStatementPaynAdjReport"
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        ReportParameter1.Name = "CLAIMTOTAL"
        ReportParameter1.Text = "CLAIMTOTAL"
        ReportParameter1.Type = Telerik.Reporting.ReportParameterType.Float
        Me.ReportParameters.Add(ReportParameter1)
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = New Telerik.Reporting.Drawing.Unit(172.72R, Telerik.Reporting.Drawing.UnitType.Mm)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents TxDate As Telerik.Reporting.TextBox
    Friend WithEvents TxType As Telerik.Reporting.TextBox
    Friend WithEvents TxInsur As Telerik.Reporting.TextBox
    Friend WithEvents TxAmount As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TxClaimTotal As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TxPaidTotal As Telerik.Reporting.TextBox
End Class
