Partial Class RptPatientNotes
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Me.pageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.pageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.TxCompany = New Telerik.Reporting.TextBox()
        Me.TxTitle = New Telerik.Reporting.TextBox()
        Me.TxNameLabel = New Telerik.Reporting.TextBox()
        Me.TxPatName = New Telerik.Reporting.TextBox()
        Me.TxPanLabel = New Telerik.Reporting.TextBox()
        Me.TxPan = New Telerik.Reporting.TextBox()
        Me.TxDobLabel = New Telerik.Reporting.TextBox()
        Me.TxDob = New Telerik.Reporting.TextBox()
        Me.TxNote = New Telerik.Reporting.TextBox()
        Me.TxPrintDate = New Telerik.Reporting.TextBox()
        Me.TxPage = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'pageHeaderSection1
        '
        Me.pageHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.6R)
        Me.pageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxCompany, Me.TxTitle})
        Me.pageHeaderSection1.Name = "pageHeaderSection1"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.85R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxNameLabel, Me.TxPatName, Me.TxPanLabel, Me.TxPan, Me.TxDobLabel, Me.TxDob, Me.TxNote})
        Me.detail.Name = "detail"
        '
        'pageFooterSection1
        '
        Me.pageFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.pageFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPrintDate, Me.TxPage})
        Me.pageFooterSection1.Name = "pageFooterSection1"
        '
        'TxCompany
        '
        Me.TxCompany.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxCompany.Name = "TxCompany"
        Me.TxCompany.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.3R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxCompany.Style.Font.Bold = True
        Me.TxCompany.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(13R)
        Me.TxCompany.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxCompany.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxCompany.Value = ""
        '
        'TxTitle
        '
        Me.TxTitle.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.1R), Telerik.Reporting.Drawing.Unit.Inch(0.3R))
        Me.TxTitle.Name = "TxTitle"
        Me.TxTitle.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.3R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxTitle.Style.Font.Bold = True
        Me.TxTitle.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(11R)
        Me.TxTitle.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxTitle.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxTitle.Value = "Patient Note"
        '
        'TxNameLabel
        '
        Me.TxNameLabel.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxNameLabel.Name = "TxNameLabel"
        Me.TxNameLabel.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxNameLabel.Style.Font.Bold = True
        Me.TxNameLabel.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxNameLabel.Value = "Name:"
        '
        'TxPatName
        '
        Me.TxPatName.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPatName.Name = "TxPatName"
        Me.TxPatName.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPatName.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPatName.Value = ""
        '
        'TxPanLabel
        '
        Me.TxPanLabel.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.6R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPanLabel.Name = "TxPanLabel"
        Me.TxPanLabel.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPanLabel.Style.Font.Bold = True
        Me.TxPanLabel.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPanLabel.Value = "PAN:"
        '
        'TxPan
        '
        Me.TxPan.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPan.Name = "TxPan"
        Me.TxPan.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPan.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPan.Value = ""
        '
        'TxDobLabel
        '
        Me.TxDobLabel.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.6R), Telerik.Reporting.Drawing.Unit.Inch(0.25R))
        Me.TxDobLabel.Name = "TxDobLabel"
        Me.TxDobLabel.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDobLabel.Style.Font.Bold = True
        Me.TxDobLabel.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxDobLabel.Value = "Date of Birth:"
        '
        'TxDob
        '
        Me.TxDob.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.8R), Telerik.Reporting.Drawing.Unit.Inch(0.25R))
        Me.TxDob.Name = "TxDob"
        Me.TxDob.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDob.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxDob.Value = ""
        '
        'TxNote
        '
        Me.TxNote.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.6R))
        Me.TxNote.Name = "TxNote"
        Me.TxNote.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.5R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxNote.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxNote.Value = ""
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
        'RptPatientNotes
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pageHeaderSection1, Me.detail, Me.pageFooterSection1})
        Me.Name = "RptPatientNotes"
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.5R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Friend WithEvents pageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents pageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents TxCompany As Telerik.Reporting.TextBox
    Friend WithEvents TxTitle As Telerik.Reporting.TextBox
    Friend WithEvents TxNameLabel As Telerik.Reporting.TextBox
    Friend WithEvents TxPatName As Telerik.Reporting.TextBox
    Friend WithEvents TxPanLabel As Telerik.Reporting.TextBox
    Friend WithEvents TxPan As Telerik.Reporting.TextBox
    Friend WithEvents TxDobLabel As Telerik.Reporting.TextBox
    Friend WithEvents TxDob As Telerik.Reporting.TextBox
    Friend WithEvents TxNote As Telerik.Reporting.TextBox
    Friend WithEvents TxPrintDate As Telerik.Reporting.TextBox
    Friend WithEvents TxPage As Telerik.Reporting.TextBox
End Class
