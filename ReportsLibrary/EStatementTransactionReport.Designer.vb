Partial Class EStatementTransactionReport
    Inherits Telerik.Reporting.Report

    'NOTE: The following procedure is required by the telerik Reporting Designer
    Private Sub InitializeComponent()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxServFrom = New Telerik.Reporting.TextBox()
        Me.TxServTo = New Telerik.Reporting.TextBox()
        Me.TxCode = New Telerik.Reporting.TextBox()
        Me.TxName = New Telerik.Reporting.TextBox()
        Me.TxCharge = New Telerik.Reporting.TextBox()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TxTotal = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'detail
        '
        Me.detail.Height = New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxServFrom, Me.TxServTo, Me.TxCode, Me.TxName, Me.TxCharge})
        Me.detail.Name = "detail"
        '
        'TxServFrom
        '
        Me.TxServFrom.Format = "{0:MM/dd/yyyy}"
        Me.TxServFrom.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxServFrom.Name = "TxServFrom"
        Me.TxServFrom.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(22.86R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxServFrom.Value = "=Fields.SERVFROM"
        '
        'TxServTo
        '
        Me.TxServTo.Format = "{0:MM/dd/yyyy}"
        Me.TxServTo.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(22.86R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxServTo.Name = "TxServTo"
        Me.TxServTo.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(22.86R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxServTo.Value = "=Fields.SERVTO"
        '
        'TxCode
        '
        Me.TxCode.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(45.72R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(20.32R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxCode.Value = "=Fields.CODE"
        '
        'TxName
        '
        Me.TxName.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(66.04R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(81.28R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxName.TextWrap = False
        Me.TxName.Value = "=Fields.NAME"
        '
        'TxCharge
        '
        Me.TxCharge.Format = "{0:C2}"
        Me.TxCharge.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(147.32R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxCharge.Name = "TxCharge"
        Me.TxCharge.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(25.4R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxCharge.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxCharge.Value = "=Fields.UNITSCHARG"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox1, Me.TxTotal})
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
        Me.TextBox1.Value = "Total Charges:"
        '
        'TxTotal
        '
        Me.TxTotal.Format = "{0:C2}"
        Me.TxTotal.Location = New Telerik.Reporting.Drawing.PointU(New Telerik.Reporting.Drawing.Unit(147.32R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(0R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxTotal.Name = "TxTotal"
        Me.TxTotal.Size = New Telerik.Reporting.Drawing.SizeU(New Telerik.Reporting.Drawing.Unit(25.4R, Telerik.Reporting.Drawing.UnitType.Mm), New Telerik.Reporting.Drawing.Unit(5.08R, Telerik.Reporting.Drawing.UnitType.Mm))
        Me.TxTotal.Style.Font.Bold = True
        Me.TxTotal.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxTotal.Value = "=Sum(Fields.UNITSCHARG)"
        '
        'EStatementTransactionReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.detail, Me.ReportFooterSection1})
        Me.Name = "EStatementTransactionReport"
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = New Telerik.Reporting.Drawing.Unit(172.72R, Telerik.Reporting.Drawing.UnitType.Mm)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TxServFrom As Telerik.Reporting.TextBox
    Friend WithEvents TxServTo As Telerik.Reporting.TextBox
    Friend WithEvents TxCode As Telerik.Reporting.TextBox
    Friend WithEvents TxName As Telerik.Reporting.TextBox
    Friend WithEvents TxCharge As Telerik.Reporting.TextBox
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TxTotal As Telerik.Reporting.TextBox
End Class
