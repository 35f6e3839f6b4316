Partial Class ImportedClaimsReport
    Inherits ReportBase

    'NOTE: The following procedure is required by the telerik Reporting Designer
    'It can be modified using the telerik Reporting Designer.
    Private Sub InitializeComponent()
        Me.PageHeaderSection2 = New Telerik.Reporting.PageHeaderSection()
        Me.TxHPAN = New Telerik.Reporting.TextBox()
        Me.TxHDATE = New Telerik.Reporting.TextBox()
        Me.TxHFACILITYCODE = New Telerik.Reporting.TextBox()
        Me.TxHRENDERINGCODE = New Telerik.Reporting.TextBox()
        Me.TxHINSURANCECODE = New Telerik.Reporting.TextBox()
        Me.TxHDIAG1 = New Telerik.Reporting.TextBox()
        Me.TxHDIAG2 = New Telerik.Reporting.TextBox()
        Me.TxHDIAG3 = New Telerik.Reporting.TextBox()
        Me.TxHDIAG4 = New Telerik.Reporting.TextBox()
        Me.TxHMILES = New Telerik.Reporting.TextBox()
        Me.TxHCHARGE = New Telerik.Reporting.TextBox()
        Me.TxHSTATUS = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TxPAN = New Telerik.Reporting.TextBox()
        Me.TxDATE = New Telerik.Reporting.TextBox()
        Me.TxFACILITYCODE = New Telerik.Reporting.TextBox()
        Me.TxRENDERINGCODE = New Telerik.Reporting.TextBox()
        Me.TxINSURANCECODE = New Telerik.Reporting.TextBox()
        Me.TxDIAG1 = New Telerik.Reporting.TextBox()
        Me.TxDIAG2 = New Telerik.Reporting.TextBox()
        Me.TxDIAG3 = New Telerik.Reporting.TextBox()
        Me.TxDIAG4 = New Telerik.Reporting.TextBox()
        Me.TxMILES = New Telerik.Reporting.TextBox()
        Me.TxCHARGE = New Telerik.Reporting.TextBox()
        Me.TxSTATUS = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeaderSection2
        '
        Me.PageHeaderSection2.Height = Telerik.Reporting.Drawing.Unit.Inch(0.25R)
        Me.PageHeaderSection2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxHPAN, Me.TxHDATE, Me.TxHFACILITYCODE, Me.TxHRENDERINGCODE, Me.TxHINSURANCECODE, Me.TxHDIAG1, Me.TxHDIAG2, Me.TxHDIAG3, Me.TxHDIAG4, Me.TxHMILES, Me.TxHCHARGE, Me.TxHSTATUS})
        Me.PageHeaderSection2.Name = "PageHeaderSection2"
        '
        'TxHPAN
        '
        Me.TxHPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHPAN.Name = "TxHPAN"
        Me.TxHPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHPAN.Style.Font.Bold = True
        Me.TxHPAN.Value = "PAN"
        '
        'TxHDATE
        '
        Me.TxHDATE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHDATE.Name = "TxHDATE"
        Me.TxHDATE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDATE.Style.Font.Bold = True
        Me.TxHDATE.Value = "Date"
        '
        'TxHFACILITYCODE
        '
        Me.TxHFACILITYCODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHFACILITYCODE.Name = "TxHFACILITYCODE"
        Me.TxHFACILITYCODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHFACILITYCODE.Style.Font.Bold = True
        Me.TxHFACILITYCODE.Value = "Facility"
        '
        'TxHRENDERINGCODE
        '
        Me.TxHRENDERINGCODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHRENDERINGCODE.Name = "TxHRENDERINGCODE"
        Me.TxHRENDERINGCODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHRENDERINGCODE.Style.Font.Bold = True
        Me.TxHRENDERINGCODE.Value = "Provider"
        '
        'TxHINSURANCECODE
        '
        Me.TxHINSURANCECODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHINSURANCECODE.Name = "TxHINSURANCECODE"
        Me.TxHINSURANCECODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHINSURANCECODE.Style.Font.Bold = True
        Me.TxHINSURANCECODE.Value = "Insur."
        '
        'TxHDIAG1
        '
        Me.TxHDIAG1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHDIAG1.Name = "TxHDIAG1"
        Me.TxHDIAG1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDIAG1.Style.Font.Bold = True
        Me.TxHDIAG1.Value = "Diag 1"
        '
        'TxHDIAG2
        '
        Me.TxHDIAG2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHDIAG2.Name = "TxHDIAG2"
        Me.TxHDIAG2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDIAG2.Style.Font.Bold = True
        Me.TxHDIAG2.Value = "Diag 2"
        '
        'TxHDIAG3
        '
        Me.TxHDIAG3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.5R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHDIAG3.Name = "TxHDIAG3"
        Me.TxHDIAG3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDIAG3.Style.Font.Bold = True
        Me.TxHDIAG3.Value = "Diag 3"
        '
        'TxHDIAG4
        '
        Me.TxHDIAG4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHDIAG4.Name = "TxHDIAG4"
        Me.TxHDIAG4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHDIAG4.Style.Font.Bold = True
        Me.TxHDIAG4.Value = "Diag 4"
        '
        'TxHMILES
        '
        Me.TxHMILES.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHMILES.Name = "TxHMILES"
        Me.TxHMILES.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHMILES.Style.Font.Bold = True
        Me.TxHMILES.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHMILES.Value = "Miles"
        '
        'TxHCHARGE
        '
        Me.TxHCHARGE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHCHARGE.Name = "TxHCHARGE"
        Me.TxHCHARGE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHCHARGE.Style.Font.Bold = True
        Me.TxHCHARGE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxHCHARGE.Value = "Charge"
        '
        'TxHSTATUS
        '
        Me.TxHSTATUS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxHSTATUS.Name = "TxHSTATUS"
        Me.TxHSTATUS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxHSTATUS.Style.Font.Bold = True
        Me.TxHSTATUS.Value = "Status"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxPAN, Me.TxDATE, Me.TxFACILITYCODE, Me.TxRENDERINGCODE, Me.TxINSURANCECODE, Me.TxDIAG1, Me.TxDIAG2, Me.TxDIAG3, Me.TxDIAG4, Me.TxMILES, Me.TxCHARGE, Me.TxSTATUS})
        Me.detail.Name = "detail"
        '
        'TxPAN
        '
        Me.TxPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxPAN.Value = "=Fields.PAN"
        '
        'TxDATE
        '
        Me.TxDATE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDATE.Name = "TxDATE"
        Me.TxDATE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDATE.Value = "=Fields.DATE"
        '
        'TxFACILITYCODE
        '
        Me.TxFACILITYCODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.5R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxFACILITYCODE.Name = "TxFACILITYCODE"
        Me.TxFACILITYCODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxFACILITYCODE.Value = "=Fields.FACILITYCODE"
        '
        'TxRENDERINGCODE
        '
        Me.TxRENDERINGCODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxRENDERINGCODE.Name = "TxRENDERINGCODE"
        Me.TxRENDERINGCODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxRENDERINGCODE.Value = "=Fields.RENDERINGCODE"
        '
        'TxINSURANCECODE
        '
        Me.TxINSURANCECODE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxINSURANCECODE.Name = "TxINSURANCECODE"
        Me.TxINSURANCECODE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxINSURANCECODE.Value = "=Fields.INSURANCECODE"
        '
        'TxDIAG1
        '
        Me.TxDIAG1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDIAG1.Name = "TxDIAG1"
        Me.TxDIAG1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDIAG1.Value = "=Fields.DIAG1"
        '
        'TxDIAG2
        '
        Me.TxDIAG2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.9R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDIAG2.Name = "TxDIAG2"
        Me.TxDIAG2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDIAG2.Value = "=Fields.DIAG2"
        '
        'TxDIAG3
        '
        Me.TxDIAG3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.5R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDIAG3.Name = "TxDIAG3"
        Me.TxDIAG3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDIAG3.Value = "=Fields.DIAG3"
        '
        'TxDIAG4
        '
        Me.TxDIAG4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxDIAG4.Name = "TxDIAG4"
        Me.TxDIAG4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxDIAG4.Value = "=Fields.DIAG4"
        '
        'TxMILES
        '
        Me.TxMILES.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.7R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxMILES.Name = "TxMILES"
        Me.TxMILES.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.4R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxMILES.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxMILES.Value = "=Fields.MILES"
        '
        'TxCHARGE
        '
        Me.TxCHARGE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.1R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxCHARGE.Name = "TxCHARGE"
        Me.TxCHARGE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.7R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxCHARGE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxCHARGE.Value = "=Fields.CHARGE"
        '
        'TxSTATUS
        '
        Me.TxSTATUS.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.8R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TxSTATUS.Name = "TxSTATUS"
        Me.TxSTATUS.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.8R), Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.TxSTATUS.Value = "=Fields.STATUS"
        '
        'ImportedClaimsReport
        '
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PageHeaderSection2, Me.detail})
        Me.Name = "ImportedClaimsReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.6R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents PageHeaderSection2 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents TxHPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxHDATE As Telerik.Reporting.TextBox
    Friend WithEvents TxHFACILITYCODE As Telerik.Reporting.TextBox
    Friend WithEvents TxHRENDERINGCODE As Telerik.Reporting.TextBox
    Friend WithEvents TxHINSURANCECODE As Telerik.Reporting.TextBox
    Friend WithEvents TxHDIAG1 As Telerik.Reporting.TextBox
    Friend WithEvents TxHDIAG2 As Telerik.Reporting.TextBox
    Friend WithEvents TxHDIAG3 As Telerik.Reporting.TextBox
    Friend WithEvents TxHDIAG4 As Telerik.Reporting.TextBox
    Friend WithEvents TxHMILES As Telerik.Reporting.TextBox
    Friend WithEvents TxHCHARGE As Telerik.Reporting.TextBox
    Friend WithEvents TxHSTATUS As Telerik.Reporting.TextBox
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TxPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxDATE As Telerik.Reporting.TextBox
    Friend WithEvents TxFACILITYCODE As Telerik.Reporting.TextBox
    Friend WithEvents TxRENDERINGCODE As Telerik.Reporting.TextBox
    Friend WithEvents TxINSURANCECODE As Telerik.Reporting.TextBox
    Friend WithEvents TxDIAG1 As Telerik.Reporting.TextBox
    Friend WithEvents TxDIAG2 As Telerik.Reporting.TextBox
    Friend WithEvents TxDIAG3 As Telerik.Reporting.TextBox
    Friend WithEvents TxDIAG4 As Telerik.Reporting.TextBox
    Friend WithEvents TxMILES As Telerik.Reporting.TextBox
    Friend WithEvents TxCHARGE As Telerik.Reporting.TextBox
    Friend WithEvents TxSTATUS As Telerik.Reporting.TextBox
End Class
