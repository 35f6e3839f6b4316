Partial Class ImportedPatientsReport
    Inherits ReportBase

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.
    Private Sub InitializeComponent()
        Me.PageHeaderSection2 = New Telerik.Reporting.PageHeaderSection()
        Me.TxHPAN = New Telerik.Reporting.TextBox()
        Me.TxHLASTNAME = New Telerik.Reporting.TextBox()
        Me.TxHFIRSTNAME = New Telerik.Reporting.TextBox()
        Me.TxHDOB = New Telerik.Reporting.TextBox()
        Me.TxHSTATUS = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxPAN = New Telerik.Reporting.TextBox()
        Me.TxLASTNAME = New Telerik.Reporting.TextBox()
        Me.TxFIRSTNAME = New Telerik.Reporting.TextBox()
        Me.TxDOB = New Telerik.Reporting.TextBox()
        Me.TxSTATUS = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeaderSection2
        '
        Me.PageHeaderSection2.Height = Telerik.Reporting.Drawing.Unit.Inch(0.25R)
        Me.PageHeaderSection2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxHPAN, Me.TxHLASTNAME, Me.TxHFIRSTNAME, Me.TxHDOB, Me.TxHSTATUS})
        Me.PageHeaderSection2.Name = "PageHeaderSection2"
        '
        'TxHPAN
        '
        Me.TxHPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHPAN.Name = "TxHPAN"
        Me.TxHPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPAN.Style.Font.Bold = True
        Me.TxHPAN.Value = "PAN"
        '
        'TxHLASTNAME
        '
        Me.TxHLASTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHLASTNAME.Name = "TxHLASTNAME"
        Me.TxHLASTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHLASTNAME.Style.Font.Bold = True
        Me.TxHLASTNAME.Value = "Last Name"
        '
        'TxHFIRSTNAME
        '
        Me.TxHFIRSTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHFIRSTNAME.Name = "TxHFIRSTNAME"
        Me.TxHFIRSTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHFIRSTNAME.Style.Font.Bold = True
        Me.TxHFIRSTNAME.Value = "First Name"
        '
        'TxHDOB
        '
        Me.TxHDOB.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHDOB.Name = "TxHDOB"
        Me.TxHDOB.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDOB.Style.Font.Bold = True
        Me.TxHDOB.Value = "DOB"
        '
        'TxHSTATUS
        '
        Me.TxHSTATUS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHSTATUS.Name = "TxHSTATUS"
        Me.TxHSTATUS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHSTATUS.Style.Font.Bold = True
        Me.TxHSTATUS.Value = "Status"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPAN, Me.TxLASTNAME, Me.TxFIRSTNAME, Me.TxDOB, Me.TxSTATUS})
        Me.detail.Name = "detail"
        '
        'TxPAN
        '
        Me.TxPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPAN.Value = "=Fields.PAN"
        '
        'TxLASTNAME
        '
        Me.TxLASTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxLASTNAME.Name = "TxLASTNAME"
        Me.TxLASTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxLASTNAME.Value = "=Fields.LASTNAME"
        '
        'TxFIRSTNAME
        '
        Me.TxFIRSTNAME.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxFIRSTNAME.Name = "TxFIRSTNAME"
        Me.TxFIRSTNAME.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.0R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxFIRSTNAME.Value = "=Fields.FIRSTNAME"
        '
        'TxDOB
        '
        Me.TxDOB.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDOB.Name = "TxDOB"
        Me.TxDOB.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDOB.Value = "=Fields.DOB"
        '
        'TxSTATUS
        '
        Me.TxSTATUS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxSTATUS.Name = "TxSTATUS"
        Me.TxSTATUS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSTATUS.Value = "=Fields.STATUS"
        '
        'ImportedPatientsReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PageHeaderSection2, Me.detail})
        Me.Name = "ImportedPatientsReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.6R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents PageHeaderSection2 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents TxHPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxHLASTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxHFIRSTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxHDOB As Telerik.Reporting.TextBox
    Friend WithEvents TxHSTATUS As Telerik.Reporting.TextBox
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TxPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxLASTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxFIRSTNAME As Telerik.Reporting.TextBox
    Friend WithEvents TxDOB As Telerik.Reporting.TextBox
    Friend WithEvents TxSTATUS As Telerik.Reporting.TextBox
End Class
